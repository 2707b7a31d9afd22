' Prints address labels for customers, suppliers or delivery destinations onto one of two
' label-sheet layouts, by filling an Excel template through VBReport's CellReport. The F10 handler
' drives one run: it validates the inputs and checks that the template exists. It then builds SQL
' from the selected radio button and code range, loads the rows into MyDetailData, and builds a
' one-row print-info table. Next, SetReport / SetReportData place every label copy at a slot
' offset computed from the chosen start column and row, breaking pages as needed. Finally
' OutPreViewReport previews or prints the document. Window geometry, printer, preview flag, sheet
' type and start position are saved to INI files on close and restored by the constructor and
' InitDisplay.
Imports System.Text
Imports GrapeCity.Win.Editors
Imports AdvanceSoftware.VBReport8

''' <summary>
''' ラベル発行
''' </summary>
''' <remarks>ラベル発行</remarks>
Public Class LabelIssueForm

    Private _headerData As DataTable        'ヘッダーデータテーブル
    Private _detailData As DataTable        'ディテールデータテーブル
    ''' <summary>
    ''' One row per report to output, built by GetOutputInfo, read by OutPreViewReport, and reset to
    ''' Nothing in the Finally block of SubF10Syori.
    ''' </summary>
    Private _printInfo As DataTable         '印刷情報(帳票毎にファイル・データ・テーブル等必要なデータをまとめる)
    ''' <summary>
    ''' Exposed through MyXlsPageNo; SetReport sets it to 0 after each run and SetRepFooter compares
    ''' a page count against it.
    ''' </summary>
    Private _pageAllNo As Integer           '１文書の総ページ数
    Private _dataCnt As Integer             'データのカウント
    Private _dataMaxCnt As Integer          'データ数
    Private _vbReporCtrl As CellReport

    ''' <summary>
    ''' Holds the template sheet name for the chosen sheet type; SubF10Syori copies it from the
    ''' print-info PrintKind column and SetRepPageBegin picks the sheet to start from it.
    ''' </summary>
    Private _OutPutName As String           '印刷帳票情報を後工程に渡す用

    ''' <summary>
    ''' Template file name built in the constructor from the program ID and name; both
    ''' ChkOutputInput and SetReport join it to FK01.gstrXlsDirNm.
    ''' </summary>
    Private m_ExcelTemplateNm As String     'ExcelTemplate名
    Private _updDataNo As String

#Region "プロパティー"

    '=========================================================================
    '機能:伝票データテーブルデータセット用プロパティ
    '引数:NON
    '戻値:NON
    '=========================================================================
    Private Property MyDetailData() As DataTable
        Get
            ' When nothing is stored, the getter returns a new empty table on each call, so
            ' callers can read Rows.Count (0) without a null check; rows added to that temporary
            ' table are not kept.
            If _detailData Is Nothing Then
                Return New DataTable
            Else
                Return _detailData
            End If
        End Get
        Set(ByVal value As DataTable)
            ' Assigning Nothing clears the stored table, which ClearDetail and FormClosing rely on
            ' to drop the previous run's rows.
            _detailData = Nothing
            If Not value Is Nothing Then
                _detailData = value
            End If
        End Set
    End Property

    '=========================================================================
    '機能:印刷情報用プロパティ
    '引数:NON
    '戻値:NON
    '=========================================================================
    Private Property MyPrintInfo() As DataTable
        Get
            ' Same empty-table fallback as MyDetailData; after SubF10Syori's Finally block clears
            ' the field, OutPreViewReport would loop zero times.
            If _printInfo Is Nothing Then
                Return New DataTable
            Else
                Return _printInfo
            End If
        End Get
        Set(ByVal value As DataTable)
            _printInfo = Nothing
            If Not value Is Nothing Then
                _printInfo = value
            End If
        End Set
    End Property

    '=========================================================================
    '機能:EXCEL帳票出力ページ数用プロパティ
    '引数:NON
    '戻値:NON
    '=========================================================================
    Private Property MyXlsPageNo() As Integer
        Get
            ' For an Integer, Nothing means 0, so this test is a zero check and the getter returns
            ' the field's value in both branches.
            If _pageAllNo = Nothing Then
                Return 0
            Else
                Return _pageAllNo
            End If
        End Get
        Set(ByVal value As Integer)
            _pageAllNo = Nothing
            ' Comparing with Nothing is a zero test here, so setting 0 and setting any other
            ' number both end with the field holding the given value.
            If Not value = Nothing Then
                _pageAllNo = value
            End If
        End Set
    End Property

    '=========================================================================
    '機能:EXCEL帳票出力件数用プロパティ
    '引数:NON
    '戻値:NON
    '=========================================================================
    Private Property MyXlsDataCnt() As Integer
        Get
            ' Zero check, as in MyXlsPageNo; the getter yields 0 for an unset counter.
            If _dataCnt = Nothing Then
                Return 0
            Else
                Return _dataCnt
            End If
        End Get
        Set(ByVal value As Integer)
            _dataCnt = Nothing
            If Not value = Nothing Then
                _dataCnt = value
            End If
        End Set
    End Property

    '=========================================================================
    '機能:EXCEL帳票出力件数用プロパティ
    '引数:NON
    '戻値:NON
    '=========================================================================
    Private Property MyXlsDataMaxCnt() As Integer
        Get
            ' Holds the row count of MyDetailData, which SubF10Syori assigns before printing.
            If _dataMaxCnt = Nothing Then
                Return 0
            Else
                Return _dataMaxCnt
            End If
        End Get
        Set(ByVal value As Integer)
            _dataMaxCnt = Nothing
            If Not value = Nothing Then
                _dataMaxCnt = value
            End If
        End Set
    End Property

    '=========================================================================
    '機能:EXCEL帳票出力用オブジェクト用プロパティ
    '引数:NON
    '戻値:NON
    '=========================================================================
    Private Property MyXlsReportCtrl() As CellReport
        Get
            ' Returns a new CellReport on each read while none is stored, so a caller holding the
            ' returned object does not share state with later reads.
            If _vbReporCtrl Is Nothing Then
                Return New CellReport()
            Else
                Return _vbReporCtrl
            End If
        End Get
        Set(ByVal value As CellReport)
            _vbReporCtrl = Nothing
            If Not value Is Nothing Then
                _vbReporCtrl = value
            End If
        End Set
    End Property

    '=========================================================================
    '機能:帳票出力用プロパティ
    '引数:NON
    '戻値:NON
    '=========================================================================
    Private Property MyOutputName() As String
        Get
            ' The field starts as Nothing, and .Equals on Nothing throws, so this getter depends
            ' on ClearDetail (run during Load) having assigned String.Empty first.
            If _OutPutName.Equals(String.Empty) Then
                Return String.Empty
            Else
                Return _OutPutName
            End If
        End Get
        Set(ByVal value As String)
            _OutPutName = String.Empty
            ' The setter calls .Equals on the value, so callers must pass String.Empty rather than
            ' Nothing to clear it.
            If Not value.Equals(String.Empty) Then
                _OutPutName = value
            End If
        End Set
    End Property

    '=========================================================================
    '機能:更新データ・ナンバー用＆前明細受取用プロパティ
    '引数:NON
    '戻値:NON
    '=========================================================================
    Private Property UpdDataNo() As String
        Get
            Return _updDataNo
        End Get
        Set(ByVal value As String)
            _updDataNo = value
        End Set
    End Property


#End Region

    '///////////////////////////////////////////////////////////////////////////////////
    '// プロシージャ
    '///////////////////////////////////////////////////////////////////////////////////

#Region " コンストラクタ "

    '=========================================================================
    '処 理 名:新規入力コンストラクタ
    '関 数 名:New
    '引    数:なし
    '戻 り 値:なし
    '処理説明:新規入力のコンストラクタ
    '=========================================================================
    Public Sub New()

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        Dim appPath As String = ""
        Dim retStr As String = ""

        '画面項目の初期化
        Try

            '印刷帳票名の設定
            m_ExcelTemplateNm = "FkHb_ListFmt" & FK01.gstrPgID & "_" & FK01.gstrPgNm & ".xlsx"

            ' The window caption takes the text of the title label on the form.
            Me.Text = Me.lblFrmTitle.Text

            '出力条件
            '仕入先
            txtSirskCd_F.Text = ""
            txtSirskCd_T.Text = ""
            ' CdCheck runs on each emptied code box, for each of the three code ranges, so the
            ' boxes start from a checked empty state.
            txtSirskCd_F.CdCheck()
            txtSirskCd_T.CdCheck()

            '得意先
            txtTokskCd_Fr.Text = ""
            txtTokskCd_To.Text = ""
            txtTokskCd_Fr.CdCheck()
            txtTokskCd_To.CdCheck()

            '納入先
            txtNounyuCd_Fr.Text = ""
            txtNounyuCd_To.Text = ""
            txtNounyuCd_Fr.CdCheck()
            txtNounyuCd_To.CdCheck()

            ' One copy per record by default; SetReportData prints this many copies of each label.
            Me.txtMaisuu.Text = "1"

            Me.cboYousi.SelectedIndex = 0

            ' Columns 1 to 6 and rows 1 to 2 match the lists cboYousi_SelectedIndexChanged builds
            ' for sheet index 0, so the start-position lists agree with the default sheet.
            Me.cboCol.Items.Clear()
            For i As Integer = 1 To 6
                Me.cboCol.AddList(i.ToString, i)
            Next

            Me.cboRow.Items.Clear()
            Me.cboRow.AddList("1", 1)
            Me.cboRow.AddList("2", 2)
            ' Text is set to "1" so the start position is the first slot when no INI value
            ' overrides it.
            Me.cboCol.Text = "1"
            Me.cboRow.Text = "1"

            '用紙イニ読み込み
            If (Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "yousi", retStr) = 0) Then
                ' SaveIniData stores the sheet index as text, and VB converts it back to an
                ' integer here; a non-numeric value throws into the Catch below. When the index
                ' changes, cboYousi_SelectedIndexChanged rebuilds and resets both position lists,
                ' which is why the saved Col and Row values are read only after this line.
                Me.cboYousi.SelectedIndex = retStr
            Else
                Me.cboYousi.SelectedIndex = 0
            End If
            '開始位置（横）読み込み
            If (Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Col", retStr) = 0) Then
                ' FormClosing writes CStr(SelectedIndex), which is "-1" when nothing was selected,
                ' so both "-1" and an empty value fall back to the first entry.
                If retStr = "" Or retStr = "-1" Then
                    Me.cboCol.SelectedIndex = 0
                Else
                    ' The saved index must lie within the list just rebuilt for the restored
                    ' sheet; for example, index 6 is valid only for the 1-to-7 list of the second
                    ' sheet.
                    Me.cboCol.SelectedIndex = retStr
                End If
            Else
                ' If the key cannot be read at all, the start column is set by text to "2" rather
                ' than by index.
                Me.cboCol.Text = "2"
            End If
            '開始位置（縦）読み込み
            If (Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Row", retStr) = 0) Then
                If retStr = "" Or retStr = "-1" Then
                    Me.cboRow.SelectedIndex = 0
                Else
                    Me.cboRow.SelectedIndex = retStr
                End If
            Else
                ' Same fallback as the column: a failed read sets the row by text to "2".
                Me.cboRow.Text = "2"
            End If

        Catch ex As Exception
            ' Assembles the exception message, a blank line, and the reflected type and method
            ' name of the current stack frame into appPath.
            appPath = ex.Message
            appPath = appPath & vbCrLf & vbCrLf
            '呼出元情報
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            appPath = appPath & st.GetMethod.ReflectedType.ToString & vbCrLf
            appPath = appPath & st.GetMethod.Name
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' 初期処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FRM_ML61_001_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        '画面表示設定処理
        Try
            ' All display setup is delegated to InitDisplay, so an exception there is reported
            ' through SetExceptionMsg instead of aborting Load.
            Call Me.InitDisplay()

        Catch ex As Exception
            '例外catch時処理
            Call MDL_ML61_Main.SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Error, New StackTrace().GetFrame(1))
        End Try

    End Sub
    ''' <summary>
    ''' 初期表示処理
    ''' </summary>
    ''' <returns>true;成功 false;失敗</returns>
    ''' <remarks></remarks>
    Private Function InitDisplay() As Boolean

        Dim ret As Integer = 0
        Dim strWHMsg As String = String.Empty

        ' The steps run in a fixed order: active-program check, shortcuts, common-class
        ' initialisation, incoming parameters, then window geometry, header, detail, buttons and
        ' printer.
        Try
            '更新ができる状態かチェック
            ret = FK01.FK01_UpdateActivePG(MDL_ML61_Main.ProgramId, Me.Handle, strWHMsg)
            ' A return code below CINT_RET_EXIST stops initialisation before any control is set
            ' up.
            If ret < ML61_Const.CINT_RET_EXIST Then
                Return False
            End If
            'ショートカットキーの設定
            CtlDef.SetShortcuts(Me, Me.GcShortcut1, Nothing, True)

            '画面（コントロール等）の初期化
            '共通クラスの初期化
            ret = FK01.FK01_Initialize(True, strWHMsg)
            ' Any result other than exactly CINT_RET_EXIST shows the message filled into strWHMsg
            ' and abandons the rest of the setup.
            If ret.Equals(ML61_Const.CINT_RET_EXIST) = False Then
                MessageBox.Show(strWHMsg, ML61_Const.CSTR_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If

            '前画面より引き渡されてきた値があれば設定します
            If MDL_ML61_Main.PgParam.Length > 2 Then

                'ウィンドウハンドル
                If MDL_ML61_Main.PgParam(ML61_Const.CINT_PARAM_WIN_HANDLE) IsNot Nothing Then
                    ' The window handle is taken from the parameter array only when more than two
                    ' parameters arrived and that slot is not Nothing; CInt throws on a
                    ' non-numeric value.
                    ML61_Const.MyWinHandle = CInt(MDL_ML61_Main.PgParam(ML61_Const.CINT_PARAM_WIN_HANDLE))
                End If

            End If

            'フォーム情報の初期化処理
            InitFormInfo()

            'ヘッダー部の初期化
            ClearHeader()

            'DB取得情報の初期値設定
            ClearDetail()

            '実行ボタンの初期制御
            ClearButton()

            'プリンタの初期設定
            ClearPrinter()

        Catch ex As Exception
            '例外catch時処理
            Call MDL_ML61_Main.SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Error, New StackTrace().GetFrame(1))
        End Try

        Return True

    End Function


    ''' <summary>
    ''' プリンタ初期設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ClearPrinter()
        ' retc receives the label printer name saved by FormClosing under the fixed section.
        Dim retc As String = ""

        Try
            Dim strDftPrinter As String = ""
            Dim strWkPrinter As String = ""
            ' VB's And evaluates both operands, so retc has already been filled by the call when
            ' it is tested for emptiness.
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath,
              ML61_Const.CSTR_INI_KEY_SECTION_FIXED,
              ML61_Const.CSTR_INI_PRINTER_LABEL, retc) = 0 And retc <> "" Then
                strWkPrinter = CStr(Trim(retc))
            End If

            '共通関数チェック
            Dim strPrinterName As String = Com02.Com02_CheckWanPrinter(strWkPrinter, "", False)

            'デフォルトのプリンター
            Dim arrPrtName() As String = FK04.FK04_GetPrinter(strDftPrinter)

            ' The combo box is filled with every name in the returned array before any selection
            ' is attempted, so selection lookups can find the saved or default printer.
            Dim iPrtCnt As Integer
            For iPrtCnt = 0 To arrPrtName.Length - 1
                Me.cboPrinter.Items.Add(arrPrtName(iPrtCnt))
            Next

            ' When a saved printer checks out, its entry is selected; otherwise strDftPrinter,
            ' passed to FK04_GetPrinter above, is used as the name to find.
            If Not strPrinterName = "" Then
                '設定あり
                FK04.FK04_GetComboSelectIndex(cboPrinter, strPrinterName, True, 0, 1)
            Else
                '設定なし
                FK04.FK04_GetComboSelectIndex(cboPrinter, strDftPrinter, True, 0, 1)
                ' If the default name is not in the list, the first printer is selected so that
                ' the combo box is never left blank while it has entries.
                If Me.cboPrinter.SelectedIndex = -1 And Me.cboPrinter.Items.Count > 0 Then
                    Me.cboPrinter.SelectedIndex = 0
                End If
            End If

        Catch ex As Exception
            '例外catch時処理
            Call MDL_ML61_Main.SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Error, New StackTrace().GetFrame(1))
        End Try

    End Sub

    ''' <summary>
    ''' ヘッダー項目を初期値に設定(新規入力時)
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ClearHeader()
        ' MyIniData is a shared Hashtable; if it is Nothing or lacks the preview key, the lookup
        ' below throws into the Catch and the checkbox keeps its designer state.
        Dim ht As Hashtable = ML61_Const.MyIniData

        Try
            '------------------------------------------------------------------
            '
            '  以降、業務要件に沿ってパラメータ設定処理を記述する
            '
            '------------------------------------------------------------------

            If ht.Item(ML61_Const.CSTR_INI_KEY_PREVIEW).ToString.Equals("1") Then
                chkPrintPrev.Checked = True
            Else
                chkPrintPrev.Checked = False
            End If

        Catch ex As Exception
            '例外catch時処理
            Call MDL_ML61_Main.SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Error, New StackTrace().GetFrame(1))
        End Try

    End Sub

    ''' <summary>
    ''' ディテール項目を初期値に設定(新規入力時)
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ClearDetail()
        ' Resets the per-run state so that a new run starts from empty data and zero counters; it
        ' also gives MyOutputName its first non-Nothing value, which its getter needs.
        Try
            '初期値
            MyDetailData = Nothing
            MyXlsPageNo = 0
            MyXlsDataCnt = 0
            MyXlsDataMaxCnt = 0
            MyOutputName = String.Empty

            Me.lblDataCnt.Text = String.Empty
        Catch ex As Exception
            '例外catch時処理
            Call MDL_ML61_Main.SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Error, New StackTrace().GetFrame(1))
        End Try
    End Sub

    ''' <summary>
    ''' 画面下の実行ボタンを設定(初期状態)
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ClearButton()

        '画面下部のボタン設定(基底クラス(BaseMainForm)の定数を使用)
        Try
            ' Only F10 (issue, handled by SubF10Syori) and F12 stay enabled; F5 to F9 and F11 are
            ' disabled.
            SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
            SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
            SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
            SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
            SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
            SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)    '発行ボタン
            SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
            SyoriBtnChg(SyoriBtnIdxCom.F12, SyoriBtnState.CanUse)
        Catch ex As Exception
            '例外catch時処理
            Call MDL_ML61_Main.SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Error, New StackTrace().GetFrame(1))
        End Try
    End Sub

    ''' <summary>
    ''' フォーム情報の初期化
    ''' </summary>
    ''' <remarks></remarks>
    ''' <history></history>
    Private Sub InitFormInfo()
        Dim ret As Integer = 0
        Dim strRet As String = String.Empty

        Try
            '前回のウィンドウサイズをIniファイルより取得し、復元
            ret = Com05.Com05_IniGet(MDL_ML61_Main.IniFilePath,
                                          ML61_Const.CSTR_INI_KEY_SECTION_FRM,
                                          ML61_Const.CSTR_INI_KEY_FORM_STATE, strRet)

            ' The stored state is the numeric FormWindowState that FormClosing wrote with CStr.
            ' For example "2" (Maximized) only maximizes the window, "1" (Minimized) restores
            ' nothing, and "0" restores the saved width, height, top and left.
            If ret.Equals(ML61_Const.CINT_RET_EXIST) AndAlso Not strRet.Equals(String.Empty) Then
                ' CDbl on a non-numeric stored value throws, and the Catch leaves the designer
                ' size and position in place.
                If CDbl(strRet).Equals(CDbl(FormWindowState.Maximized)) Then
                    'WindowState
                    Me.WindowState = FormWindowState.Maximized

                ElseIf Not CDbl(strRet).Equals(CDbl(FormWindowState.Minimized)) Then
                    'ウィンドウサイズ(WIDTH)
                    ret = Com05.Com05_IniGet(MDL_ML61_Main.IniFilePath,
                                                  ML61_Const.CSTR_INI_KEY_SECTION_FRM,
                                                  ML61_Const.CSTR_INI_KEY_FORM_WIDTH, strRet)

                    ' Each dimension is applied only when its own key was read and is non-empty,
                    ' so a partly written INI restores just the values it has.
                    If ret.Equals(ML61_Const.CINT_RET_EXIST) AndAlso Not strRet.Equals(String.Empty) Then
                        Me.Width = CInt(strRet)
                    End If

                    'ウィンドウサイズ(HEIGHT)
                    ret = Com05.Com05_IniGet(MDL_ML61_Main.IniFilePath,
                                                  ML61_Const.CSTR_INI_KEY_SECTION_FRM,
                                                  ML61_Const.CSTR_INI_KEY_FORM_HIGHT, strRet)

                    If ret.Equals(ML61_Const.CINT_RET_EXIST) AndAlso Not strRet.Equals(String.Empty) Then
                        Me.Height = CInt(strRet)
                    End If

                    'ロケーション(TOP)
                    ret = Com05.Com05_IniGet(MDL_ML61_Main.IniFilePath,
                                                  ML61_Const.CSTR_INI_KEY_SECTION_FRM,
                                                  ML61_Const.CSTR_INI_KEY_LOCATION_TOP, strRet)

                    If ret.Equals(ML61_Const.CINT_RET_EXIST) AndAlso Not strRet.Equals(String.Empty) Then
                        Me.Top = CInt(strRet)
                    End If

                    'ロケーション(LEFT)
                    ret = Com05.Com05_IniGet(MDL_ML61_Main.IniFilePath,
                                                  ML61_Const.CSTR_INI_KEY_SECTION_FRM,
                                                  ML61_Const.CSTR_INI_KEY_LOCATION_LEFT, strRet)

                    If ret.Equals(ML61_Const.CINT_RET_EXIST) AndAlso Not strRet.Equals(String.Empty) Then
                        Me.Left = CInt(strRet)
                    End If

                End If
            End If

        Catch ex As Exception
            '例外catch時処理
            Call MDL_ML61_Main.SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Error, New StackTrace().GetFrame(1))
        End Try

    End Sub

    ''' <summary>
    ''' Iniデータの保存
    ''' </summary>
    ''' <remarks></remarks>
    ''' <history></history>
    Private Function SaveIniData() As Boolean
        Try

            ' The preview flag goes to the fixed section as "1" or "0", the same encoding
            ' ClearHeader reads back through MyIniData.
            If chkPrintPrev.Checked.Equals(True) Then
                Com05.Com05_IniSet(MDL_ML61_Main.IniFilePath, ML61_Const.CSTR_INI_KEY_SECTION_FIXED, ML61_Const.CSTR_INI_KEY_PREVIEW, "1")
            Else
                Com05.Com05_IniSet(MDL_ML61_Main.IniFilePath, ML61_Const.CSTR_INI_KEY_SECTION_FIXED, ML61_Const.CSTR_INI_KEY_PREVIEW, "0")
            End If
            '用紙イニ書き込み
            Com05.Com05_IniSet(MDL_ML61_Main.IniFilePath, Me.Name, "yousi", CStr(Me.cboYousi.SelectedIndex))
        Catch ex As Exception
            Call MDL_ML61_Main.SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, New StackTrace().GetFrame(1))
        End Try
        ' Returns True on every path, including after a caught exception.
        Return True

    End Function

    ''' <summary>
    ''' データの取得
    ''' </summary>
    ''' <param name="strSql">SQL文字列</param>
    ''' <returns>DataTable</returns>
    Private Function GetData(ByVal strSql As String) As DataTable

        Dim dsData As New DataSet
        Dim dtData As New DataTable

        Try
            '該当データ検索処理
            If Not MDL_ML61_Main.MyDbManager.ExecuteAdapter(strSql, dsData, "").Equals(Com01Def.Com01Err.Ok) Then
                ' A failed query shows an error message and returns Nothing.
                MessageBox.Show("データの取得に失敗しました", ML61_Const.CSTR_MSGBOX_TITLE,
                                 MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return Nothing
            End If

            ' Only the first table of the filled DataSet is used.
            dtData = dsData.Tables(0)

            'データなし
            If dtData.Rows.Count.Equals(0) Then
                MessageBox.Show(ML61_Const.CMSG_I_NO_DATA, ML61_Const.CSTR_MSGBOX_TITLE,
                                 MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return Nothing
            End If

        Catch ex As Exception
            '例外catch時処理
            Call MDL_ML61_Main.SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Error, New StackTrace().GetFrame(1))
            Return Nothing
        End Try

        ' A caught exception returns Nothing from the Catch above.
        Return dtData

    End Function

    ''' <summary>
    ''' 明細データ取得＆チェック
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetMeisaiData() As Boolean
        Dim dtMeisaiData As New DataTable

        Try
            '明細データ検索用SQL作成＆該当データ取得処理
            dtMeisaiData = GetData(SQL_GetBodyData)
            ' Nothing from GetData makes this return False, and SubF10Syori then stops without
            ' printing.
            If Not IsNothing(dtMeisaiData).Equals(True) Then
                'ディテールデータにデータテーブルをコピー
                MyDetailData = dtMeisaiData
                ' AcceptChanges marks all loaded rows unchanged; SetReportData later writes into
                ' T_TOKSK_CD of these same rows.
                MyDetailData.AcceptChanges()
            Else
                Return False
            End If
        Catch ex As Exception
            Call MDL_ML61_Main.SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Error, New StackTrace().GetFrame(1))
        End Try
        Return True


    End Function

    ''' <summary>
    ''' レポートコントロールにデータをセット
    ''' </summary>
    ''' <returns>True;成功　False;失敗</returns>
    ''' <remarks></remarks>
    Private Function SetReport(ByRef frmCom09_001 As FRM_COM09_001) As Boolean

        Dim dtMeisaiData As DataTable = MyDetailData
        Dim ht As Hashtable = ML61_Const.MyIniData

        Dim intLabtuNoCnt As Integer = 0

        Try
            'タイトル設定
            SetPrintName()
            '印刷時テンプレートのパスの設定
            XlsxReport1.FileName = FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm
            '帳票出力開始
            XlsxReport1.Report.Start("ラベル")
            XlsxReport1.Report.File()

            ' Starts the sheet chosen by MyOutputName, which SubF10Syori sets from the print-info
            ' PrintKind column before calling here.
            SetRepPageBegin()

            'ＥＸＣＥＬ印刷行指定のため
            If Me.cboYousi.SelectedIndex = 0 Then
                XlsxReport1.Page.Repeat(1, ML61_Const.CINT_PRINT_ROW)
            Else
                XlsxReport1.Page.Repeat(1, ML61_Const.CINT_PRINT_ROW_2)
            End If

            ' intLabtuNoCnt is still 0 here and is passed by value, so SetReportData cannot change
            ' it.
            If SetReportData(intLabtuNoCnt).Equals(False) Then
                Return False
            End If

            '印刷中Form表示
            frmCom09_001.ShowProgress(0, MyXlsDataCnt + 1, MyXlsDataCnt)
            ' DoEvents lets the progress form process a pending cancel click before CancelClicked
            ' is read.
            Application.DoEvents()

            '印刷中Formの中止ボタン押下時、出力をCancel
            If frmCom09_001.CancelClicked.Equals(True) Then
                MessageBox.Show(ML61_Const.CMSG_W_STOP_OUTPUT, ML61_Const.CSTR_MSGBOX_TITLE,
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                Return False
            End If

            '１データ終了処理
            MyXlsPageNo = 0

            Return True

        Catch ex As Exception
            Call MDL_ML61_Main.SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Error, New StackTrace().GetFrame(1))
            Return False
        Finally
            ' The Finally block ends the page and report on every exit, including the early Return
            ' False paths, so the document is closed before OutPreViewReport fetches it.
            XlsxReport1.Page.End()
            XlsxReport1.Report.End()
        End Try

    End Function

#Region "レポート設定"

    ''' <summary>
    ''' ディテール項目設定(Excel帳票)
    ''' </summary>
    ''' <param name="intLabtuNoCnt">ラベル枚数取得</param>
    ''' <returns>True;成功　False;失敗</returns>
    ''' <remarks></remarks>
    Private Function SetReportData(ByVal intLabtuNoCnt As Integer) As Boolean

        ' Slot offset measured in template rows from the top of the current page; each label copy
        ' advances it by intDenCnt rows, and SetRepMeisaiRow turns it into a cell row and column.
        Dim intXlsCol As Integer = 0
        ' Number of label slots used on the current page; reaching intCellEnd triggers a page
        ' break.
        Dim intCellCnt As Integer = 0
        Dim intRowCnt As Integer = 0

        Dim dtMeisaiData As DataTable = MyDetailData
        Dim ht As Hashtable = ML61_Const.MyIniData

        Dim intMeisCnt As Integer = 0
        Dim sbSql As New StringBuilder
        Dim drDisp() As DataRow
        Dim ii As Integer = 0
        Dim intCollCnt As Integer
        Dim intMeisaiCnt As Integer = 0
        Dim intDenCnt As Integer = 0
        Dim intCellEnd As Integer = 0

        Dim intCountMaisu As Integer

        Try
            ' Sheet index 0 and the other index use separate constant sets: labels per stack
            ' (intMeisaiCnt), rows per label (intDenCnt) and slots per page (intCellEnd).
            If Me.cboYousi.SelectedIndex = 0 Then
                intMeisaiCnt = ML61_Const.CINT_ROW_DATA
                intDenCnt = ML61_Const.CINT_DATA_ROW
                intCellEnd = ML61_Const.CINT_PAGE_MAX_ROW
            Else
                intMeisaiCnt = ML61_Const.CINT_ROW_DATA_2
                intDenCnt = ML61_Const.CINT_DATA_ROW_2
                intCellEnd = ML61_Const.CINT_PAGE_MAX_ROW_2
            End If

            sbSql = New StringBuilder()

            ' An empty filter makes Select return all rows of the detail table.
            drDisp = dtMeisaiData.Select(sbSql.ToString())

            sbSql = Nothing

            ' This pass runs only for customer labels built from the customer and
            ' delivery-destination join. SQL_GetBodyData sorts that join by customer code, then
            ' HINDO descending, so rows for one customer sit together.
            If Me.rdoToksk.Checked = True And Me.chkTokskOnly.Checked = False Then
                For intMeisCnt = 0 To drDisp.Length - 1
                    ' The first row only sets intCountMaisu to 1 and is never blanked, so the
                    ' earliest row of the result is always printed.
                    If intMeisCnt = 0 Then
                        intCountMaisu += 1
                    Else
                        ' When the compared row tests Is "" (already blanked by this loop),
                        ' intCountMaisu grows by one, so the next comparison reaches one row
                        ' further back.
                        If drDisp(intMeisCnt - intCountMaisu)("T_TOKSK_CD") Is "" Then
                            intCountMaisu += 1
                        End If
                        ' A different customer code resets the look-back distance to 1, starting a
                        ' new group.
                        If drDisp(intMeisCnt - intCountMaisu)("T_TOKSK_CD").ToString <> drDisp(intMeisCnt)("T_TOKSK_CD").ToString Then
                            intCountMaisu = 1
                        Else
                            ' Within the same customer, the HINDO values are compared as text; if
                            ' the earlier row's value is greater or equal, this row's T_TOKSK_CD
                            ' is set to "". For example, rows A/"3" then A/"1" leave only the
                            ' first A row unblanked.
                            If drDisp(intMeisCnt - intCountMaisu)("N_HINDO").ToString >= drDisp(intMeisCnt)("N_HINDO").ToString Then
                                drDisp(intMeisCnt)("T_TOKSK_CD") = ""
                            End If
                        End If
                    End If
                Next
            End If

            For intMeisCnt = 0 To drDisp.Length - 1
                ' In the joined customer mode a row blanked above is skipped; in every other mode
                ' the first two conditions short-circuit to True, so every row is printed.
                If Not Me.rdoToksk.Checked OrElse Me.chkTokskOnly.Checked OrElse drDisp(intMeisCnt)("T_TOKSK_CD") IsNot "" Then
                    ' Prints CInt(txtMaisuu.Text) copies of each row; a non-numeric count throws
                    ' into the Catch and makes the run fail with False.
                    For intCollCnt = 0 To CInt(txtMaisuu.Text) - 1
                        ' The start offset is applied once, to the first copy of the first row, so
                        ' printing begins at the chosen slot instead of the top-left slot.
                        If intCollCnt = 0 And intMeisCnt = 0 Then
                            If Not (CInt(cboRow.Text) = 1) Or Not (CInt(cboCol.Text) = 1) Then
                                ' Each start column skips a full stack of intMeisaiCnt slots and
                                ' each start row skips one slot. For example, with 2 labels per
                                ' stack, column 3 and row 2 skip 2*2+1 = 5 slots.
                                intCellCnt += intMeisaiCnt * (CInt(cboCol.Text) - 1) + (CInt(cboRow.Text) - 1)
                                ' Same skip in template rows. With 5 rows per label, that example
                                ' gives 5*2*2 + 5*1 = 25.
                                intXlsCol += intDenCnt * intMeisaiCnt * (CInt(cboCol.Text) - 1) + intDenCnt * (CInt(cboRow.Text) - 1)
                            End If
                        End If

                        ' A page break happens just before the slot that would be number
                        ' intCellEnd, so intCellEnd must equal the slot count of one page.
                        ' SetRepChangingPage resets intCellCnt and intXlsCol through ByRef to 0.
                        If Not intCellCnt.Equals(0) And intCellCnt.Equals(intCellEnd) Then
                            Call SetRepChangingPage(intCellCnt, intRowCnt, intXlsCol, intLabtuNoCnt)
                        End If

                        ' Passes the running label count ii into the parameter named intDenCnt,
                        ' and the copy index intCollCnt into the parameter named ii, which is
                        ' printed as copy number ii + 1.
                        Call SetRepMeisaiRow(drDisp, intMeisCnt, intXlsCol, ii, intCollCnt)

                        ' Advances by one label's height in rows, then counts the slot and the
                        ' label.
                        intXlsCol += intDenCnt
                        intCellCnt += 1
                        ii += 1
                    Next
                End If
            Next

            Return True
        Catch ex As Exception
            Call MDL_ML61_Main.SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Error, New StackTrace().GetFrame(1))
            Return False
        End Try
    End Function


    ''' <summary>
    ''' フッダーデータ設定(Excel帳票)
    ''' </summary>
    ''' <param name="intLabtuNoCnt"></param>
    ''' <remarks></remarks>
    Private Sub SetRepFooter(ByVal intLabtuNoCnt As Integer, ByVal intPageCnt As Integer)

        Dim ht As Hashtable = ML61_Const.MyIniData
        Dim dtMeisaiData As DataTable = MyDetailData
        Dim drDisp() As DataRow
        Dim sbSql As New StringBuilder

        Try
            '現在ページの番号が使われた枚数と同じの場合、処理を行う
            If Not intPageCnt.Equals(MyXlsPageNo) Then
                Return
            End If

            sbSql = New StringBuilder()
            ' Reads DATA_NO from row intLabtuNoCnt of the detail table; a missing column or row
            ' throws and is reported through SetExceptionMsg.
            sbSql.AppendFormat("DATA_NO = '{0}'", dtMeisaiData.Rows(intLabtuNoCnt).Item("DATA_NO").ToString)


            drDisp = dtMeisaiData.Select(sbSql.ToString())

            sbSql = Nothing

        Catch ex As Exception
            Call MDL_ML61_Main.SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Error, New StackTrace().GetFrame(1))
        End Try
    End Sub

    ''' <summary>
    ''' シート開始処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetRepPageBegin()

        ' Starts the sheet whose name equals MyOutputName; a value matching neither constant
        ' starts no page.
        Select Case MyOutputName
            Case ML61_Const.CSTR_TEMP_SHEET_NM_LABEL
                XlsxReport1.Page.Start(ML61_Const.CSTR_TEMP_SHEET_NM_LABEL, "1")

            Case ML61_Const.CSTR_TEMP_SHEET_NM_LABEL_2
                XlsxReport1.Page.Start(ML61_Const.CSTR_TEMP_SHEET_NM_LABEL_2, "1")

        End Select

    End Sub

    ''' <summary>
    ''' シート終了処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetRepPageEnd()
        XlsxReport1.Page.End()
        XlsxReport1.Report.End()
    End Sub

    ''' <summary>
    ''' ページ切り換え
    ''' </summary>
    ''' <param name="intOutCnt">出力件数</param>
    ''' <param name="intPageNo">出力ページ数</param>
    ''' <param name="intXlsCol"></param>
    ''' <remarks></remarks>
    Private Sub SetRepChangingPage(ByRef intOutCnt As Integer, ByRef intPageNo As Integer,
                            ByRef intXlsCol As Integer, ByVal intLabtuNoCnt As Integer)

        Try
            '次のページへ
            XlsxReport1.Page.Next(True)
            'EXCEL印刷行指定のため
            If Me.cboYousi.SelectedIndex = 0 Then
                ' Re-applies the repeat row count of the current sheet type so that the new page
                ' matches the first.
                XlsxReport1.Page.Repeat(1, ML61_Const.CINT_PRINT_ROW)
            Else
                XlsxReport1.Page.Repeat(1, ML61_Const.CINT_PRINT_ROW_2)
            End If


            ' These ByRef resets make the next label land in the top-left slot of the new page.
            intXlsCol = 0
            intOutCnt = 0

        Catch ex As Exception
            Call MDL_ML61_Main.SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Error, New StackTrace().GetFrame(1))
        End Try

    End Sub

    ''' <summary>
    ''' 明細情報部設定
    ''' </summary>
    ''' <param name="drDisp">出力対象データ</param>
    ''' <param name="intMeisaiCnt">明細行カウント</param>
    ''' <param name="intXlsCol">Xlsカウント</param>
    ''' <param name="intDenCnt">ラベルカウント</param>
    ''' <remarks></remarks>
    Private Sub SetRepMeisaiRow(ByVal drDisp() As DataRow, ByVal intMeisaiCnt As Integer,
                           ByVal intXlsCol As Integer, ByVal intDenCnt As Integer, ByVal ii As Integer)

        Dim ht As Hashtable = ML61_Const.MyIniData
        Dim intRowPosCnt As Integer
        Dim intColPosCnt As Integer

        Try

            ' Offset 0 is the top-left slot of a page, so both cell offsets are 0.
            If intXlsCol = 0 Then
                '１ページ目は指定があればそのまま出力
                intColPosCnt = 0
                intRowPosCnt = 0

            Else
                ' intXlsCol is split into a stack index and a row within the stack, giving colPos
                ' = floor(x / (rows per label * labels per stack)) * columns per label and rowPos
                ' = x mod (rows per label * labels per stack). For example, with 5 rows and 2
                ' labels, x = 25 gives colPos = 2 * CINT_DATA_COL and rowPos = 5.
                If Me.cboYousi.SelectedIndex = 0 Then  '6×2の時
                    If CInt(intXlsCol / ML61_Const.CINT_DATA_ROW / ML61_Const.CINT_ROW_DATA) >= 1 Then
                        intColPosCnt = Math.Floor((intXlsCol / ML61_Const.CINT_DATA_ROW / ML61_Const.CINT_ROW_DATA)) * ML61_Const.CINT_DATA_COL
                    Else
                        intColPosCnt = 0
                    End If
                    ' Offsets beyond the first stack subtract whole stacks; for the first stack,
                    ' ((x + D) / D - 1) * D is x itself, so the row offset equals intXlsCol.
                    If intXlsCol / ML61_Const.CINT_DATA_ROW >= ML61_Const.CINT_ROW_DATA Then
                        intRowPosCnt = intXlsCol - CInt(Math.Floor(intXlsCol / (ML61_Const.CINT_DATA_ROW * ML61_Const.CINT_ROW_DATA)) * (ML61_Const.CINT_DATA_ROW * ML61_Const.CINT_ROW_DATA))
                    Else
                        intRowPosCnt = (((intXlsCol + ML61_Const.CINT_DATA_ROW) / ML61_Const.CINT_DATA_ROW) - 1) * ML61_Const.CINT_DATA_ROW
                    End If
                Else  '7×3の時
                    ' Same split as above, using the constants of the second sheet type.
                    If CInt(intXlsCol / ML61_Const.CINT_DATA_ROW_2 / ML61_Const.CINT_ROW_DATA_2) >= 1 Then
                        intColPosCnt = Math.Floor((intXlsCol / ML61_Const.CINT_DATA_ROW_2 / ML61_Const.CINT_ROW_DATA_2)) * ML61_Const.CINT_DATA_COL_2
                    Else
                        intColPosCnt = 0
                    End If
                    If intXlsCol / ML61_Const.CINT_DATA_ROW_2 >= ML61_Const.CINT_ROW_DATA_2 Then
                        intRowPosCnt = intXlsCol - CInt(Math.Floor(intXlsCol / (ML61_Const.CINT_DATA_ROW_2 * ML61_Const.CINT_ROW_DATA_2)) * (ML61_Const.CINT_DATA_ROW_2 * ML61_Const.CINT_ROW_DATA_2))
                    Else
                        intRowPosCnt = (((intXlsCol + ML61_Const.CINT_DATA_ROW_2) / ML61_Const.CINT_DATA_ROW_2) - 1) * ML61_Const.CINT_DATA_ROW_2
                    End If
                End If
            End If
            ' Field sources: the customer-only query and the supplier and destination queries use
            ' L_ columns, while the joined customer query uses N_ destination columns or T_
            ' customer columns.
            If Me.rdoToksk.Checked Then
                If Me.chkTokskOnly.Checked Then

                    If Not drDisp(intMeisaiCnt)("L_NM2").ToString.Trim = "" Then
                        '宛先①二行タイプ対応
                        XlsxReport1.Cell("**宛先1_様付", intRowPosCnt, intColPosCnt).Value = drDisp(intMeisaiCnt)("L_NM1").ToString
                        XlsxReport1.Cell("**宛先2_様付", intRowPosCnt, intColPosCnt).Value = drDisp(intMeisaiCnt)("L_NM2").ToString & " 様"
                    Else
                        XlsxReport1.Cell("**宛先1_様付", intRowPosCnt, intColPosCnt).Value = drDisp(intMeisaiCnt)("L_NM1").ToString & " 様"
                        XlsxReport1.Cell("**宛先2_様付", intRowPosCnt, intColPosCnt).Value = ""
                    End If

                    '宛先①二行タイプ対応のため宛先2の後ろに" 様"を追加する。※直接Excelで追加する事
                    XlsxReport1.Cell("**宛先1", intRowPosCnt, intColPosCnt).Value = drDisp(intMeisaiCnt)("L_NM1").ToString
                    XlsxReport1.Cell("**宛先2", intRowPosCnt, intColPosCnt).Value = drDisp(intMeisaiCnt)("L_NM2").ToString
                    XlsxReport1.Cell("**コード", intRowPosCnt, intColPosCnt).Value = drDisp(intMeisaiCnt)("L_CD").ToString
                    ' The code appears twice, once plain and once wrapped as "( code )".
                    XlsxReport1.Cell("**登録番号_コード", intRowPosCnt, intColPosCnt).Value = "( " & drDisp(intMeisaiCnt)("L_CD").ToString & " )"
                    XlsxReport1.Cell("**敬称", intRowPosCnt, intColPosCnt).Value = drDisp(intMeisaiCnt)("L_KEISYO_NM").ToString
                    XlsxReport1.Cell("**郵便番号", intRowPosCnt, intColPosCnt).Value = drDisp(intMeisaiCnt)("L_POST_NO").ToString
                    XlsxReport1.Cell("**住所1", intRowPosCnt, intColPosCnt).Value = drDisp(intMeisaiCnt)("L_ADR1").ToString
                    XlsxReport1.Cell("**住所2", intRowPosCnt, intColPosCnt).Value = drDisp(intMeisaiCnt)("L_ADR2").ToString

                    ' Total copies come from the text box, and the copy number is the copy index
                    ' plus one, so copies print as 1 of 3, 2 of 3, 3 of 3.
                    XlsxReport1.Cell("**総枚数", intRowPosCnt, intColPosCnt).Value = Me.txtMaisuu.Text.ToString
                    XlsxReport1.Cell("**枚数", intRowPosCnt, intColPosCnt).Value = ii + 1

                Else
                    ' A customer with no matching destination gets DBNull from the left join,
                    ' whose ToString is empty, so that row's label uses the T_ customer columns
                    ' instead.
                    If Not drDisp(intMeisaiCnt)("N_TOKSK_CD").ToString = "" Then
                        If Not drDisp(intMeisaiCnt)("N_NM2").ToString.Trim = "" Then
                            XlsxReport1.Cell("**宛先1_様付", intRowPosCnt, intColPosCnt).Value = drDisp(intMeisaiCnt)("N_NM1").ToString
                            XlsxReport1.Cell("**宛先2_様付", intRowPosCnt, intColPosCnt).Value = drDisp(intMeisaiCnt)("N_NM2").ToString & " 様"
                        Else
                            XlsxReport1.Cell("**宛先1_様付", intRowPosCnt, intColPosCnt).Value = drDisp(intMeisaiCnt)("N_NM1").ToString & " 様"
                            XlsxReport1.Cell("**宛先2_様付", intRowPosCnt, intColPosCnt).Value = ""
                        End If
                        XlsxReport1.Cell("**宛先1", intRowPosCnt, intColPosCnt).Value = drDisp(intMeisaiCnt)("N_NM1").ToString
                        XlsxReport1.Cell("**宛先2", intRowPosCnt, intColPosCnt).Value = drDisp(intMeisaiCnt)("N_NM2").ToString
                        ' Destination labels still show the customer code from T_CD.
                        XlsxReport1.Cell("**コード", intRowPosCnt, intColPosCnt).Value = drDisp(intMeisaiCnt)("T_CD").ToString
                        XlsxReport1.Cell("**登録番号_コード", intRowPosCnt, intColPosCnt).Value = "( " & drDisp(intMeisaiCnt)("T_CD").ToString & " )"
                        XlsxReport1.Cell("**郵便番号", intRowPosCnt, intColPosCnt).Value = drDisp(intMeisaiCnt)("N_POST_NO").ToString
                        XlsxReport1.Cell("**住所1", intRowPosCnt, intColPosCnt).Value = drDisp(intMeisaiCnt)("N_ADR1").ToString
                        XlsxReport1.Cell("**住所2", intRowPosCnt, intColPosCnt).Value = drDisp(intMeisaiCnt)("N_ADR2").ToString
                        XlsxReport1.Cell("**敬称", intRowPosCnt, intColPosCnt).Value = drDisp(intMeisaiCnt)("N_KEISYO_NM").ToString
                        XlsxReport1.Cell("**総枚数", intRowPosCnt, intColPosCnt).Value = Me.txtMaisuu.Text.ToString
                        XlsxReport1.Cell("**枚数", intRowPosCnt, intColPosCnt).Value = ii + 1
                    Else
                        XlsxReport1.Cell("**宛先1", intRowPosCnt, intColPosCnt).Value = drDisp(intMeisaiCnt)("T_NM1").ToString
                        XlsxReport1.Cell("**宛先2", intRowPosCnt, intColPosCnt).Value = drDisp(intMeisaiCnt)("T_NM2").ToString
                        If Not drDisp(intMeisaiCnt)("T_NM2").ToString.Trim = "" Then
                            XlsxReport1.Cell("**宛先1_様付", intRowPosCnt, intColPosCnt).Value = drDisp(intMeisaiCnt)("T_NM1").ToString
                            XlsxReport1.Cell("**宛先2_様付", intRowPosCnt, intColPosCnt).Value = drDisp(intMeisaiCnt)("T_NM2").ToString & " 様"
                        Else
                            XlsxReport1.Cell("**宛先1_様付", intRowPosCnt, intColPosCnt).Value = drDisp(intMeisaiCnt)("T_NM1").ToString & " 様"
                            XlsxReport1.Cell("**宛先2_様付", intRowPosCnt, intColPosCnt).Value = ""
                        End If
                        XlsxReport1.Cell("**コード", intRowPosCnt, intColPosCnt).Value = drDisp(intMeisaiCnt)("T_CD").ToString
                        XlsxReport1.Cell("**登録番号_コード", intRowPosCnt, intColPosCnt).Value = "( " & drDisp(intMeisaiCnt)("T_CD").ToString & " )"
                        XlsxReport1.Cell("**郵便番号", intRowPosCnt, intColPosCnt).Value = drDisp(intMeisaiCnt)("T_POST_NO").ToString
                        XlsxReport1.Cell("**住所1", intRowPosCnt, intColPosCnt).Value = drDisp(intMeisaiCnt)("T_ADR1").ToString
                        XlsxReport1.Cell("**住所2", intRowPosCnt, intColPosCnt).Value = drDisp(intMeisaiCnt)("T_ADR2").ToString
                        XlsxReport1.Cell("**敬称", intRowPosCnt, intColPosCnt).Value = drDisp(intMeisaiCnt)("T_KEISYO_NM").ToString
                        XlsxReport1.Cell("**総枚数", intRowPosCnt, intColPosCnt).Value = Me.txtMaisuu.Text.ToString
                        XlsxReport1.Cell("**枚数", intRowPosCnt, intColPosCnt).Value = ii + 1
                    End If
                End If
            Else
                ' The supplier and destination queries both alias their columns as L_, so one
                ' block serves both modes.
                XlsxReport1.Cell("**宛先1", intRowPosCnt, intColPosCnt).Value = drDisp(intMeisaiCnt)("L_NM1").ToString
                XlsxReport1.Cell("**宛先2", intRowPosCnt, intColPosCnt).Value = drDisp(intMeisaiCnt)("L_NM2").ToString
                If Not drDisp(intMeisaiCnt)("L_NM2").ToString.Trim = "" Then
                    XlsxReport1.Cell("**宛先1_様付", intRowPosCnt, intColPosCnt).Value = drDisp(intMeisaiCnt)("L_NM1").ToString
                    XlsxReport1.Cell("**宛先2_様付", intRowPosCnt, intColPosCnt).Value = drDisp(intMeisaiCnt)("L_NM2").ToString & " 様"
                Else
                    XlsxReport1.Cell("**宛先1_様付", intRowPosCnt, intColPosCnt).Value = drDisp(intMeisaiCnt)("L_NM1").ToString & " 様"
                    XlsxReport1.Cell("**宛先2_様付", intRowPosCnt, intColPosCnt).Value = ""
                End If
                XlsxReport1.Cell("**コード", intRowPosCnt, intColPosCnt).Value = drDisp(intMeisaiCnt)("L_CD").ToString
                XlsxReport1.Cell("**登録番号_コード", intRowPosCnt, intColPosCnt).Value = "( " & drDisp(intMeisaiCnt)("L_CD").ToString & " )"
                XlsxReport1.Cell("**郵便番号", intRowPosCnt, intColPosCnt).Value = drDisp(intMeisaiCnt)("L_POST_NO").ToString
                XlsxReport1.Cell("**住所1", intRowPosCnt, intColPosCnt).Value = drDisp(intMeisaiCnt)("L_ADR1").ToString
                XlsxReport1.Cell("**住所2", intRowPosCnt, intColPosCnt).Value = drDisp(intMeisaiCnt)("L_ADR2").ToString
                XlsxReport1.Cell("**敬称", intRowPosCnt, intColPosCnt).Value = drDisp(intMeisaiCnt)("L_KEISYO_NM").ToString
                XlsxReport1.Cell("**総枚数", intRowPosCnt, intColPosCnt).Value = Me.txtMaisuu.Text.ToString
                XlsxReport1.Cell("**枚数", intRowPosCnt, intColPosCnt).Value = ii + 1
            End If

        Catch ex As Exception
            Call MDL_ML61_Main.SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Error, New StackTrace().GetFrame(1))
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' 印刷プレビュー処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub OutPreViewReport()

        Dim ht As Hashtable = ML61_Const.MyIniData
        Dim intCnt As Integer = 0

        Try
            '印刷帳票作成
            TopMost = True
            TopMost = False

            Me.Refresh()

            ' One preview or print per print-info row; GetOutputInfo creates a single row.
            For intCnt = 0 To MyPrintInfo.Rows.Count - 1
                Dim frm As FRM_COM01_Preview
                ' The preview form gets the caption, a temporary save path under
                ' FK01.gstrMyTmpDirNm, and the printer name from the PrintNm column.
                frm = New FRM_COM01_Preview("ラベル",
                                            FK01.gstrMyTmpDirNm & "\" & "ラベル",
                                            MyPrintInfo.Rows(intCnt)("PrintNm").ToString)

                Try
                    '★レポートデータを設定
                    frm.SetDocument(XlsxReport1.GetDocument("ラベル"))

                    ' Checked preview opens a modal dialog; otherwise the document goes straight
                    ' to the printer held in PrintNm.
                    If chkPrintPrev.Checked.Equals(True) Then
                        frm.ShowDialog(Me)
                    Else
                        frm.PrintDirect()
                    End If
                Finally
                    ' The preview form is disposed in Finally, so a failed print does not leave it
                    ' open.
                    frm.Dispose()
                End Try
                frm = Nothing
                Me.Refresh()

            Next intCnt

            TopMost = True
            TopMost = False

        Catch ex As Exception
            Call MDL_ML61_Main.SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Error, New StackTrace().GetFrame(1))
        End Try
    End Sub

#Region "EXCEL"

    '=========================================================================
    '機能:EXCEL印刷を行う前の、デザインファイル存在チェック
    '引数:NON
    '戻値:ブール値
    '=========================================================================
    Private Function ChkOutputInput() As Boolean

        Dim strSql As String = String.Empty
        Dim ht As Hashtable = ML61_Const.MyIniData

        'デザインファイル存在チェック
        Try
            ' A non-zero return from Com05_CheckFileExist is treated as a missing template, and
            ' the message shows the full path that was checked.
            If Com05.Com05_CheckFileExist(FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                MessageBox.Show("デザインファイルがありません" & vbCrLf & "(" & FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")", ML61_Const.CSTR_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
        Catch ex As Exception
            ' Exceptions during the check are reported, and the method still returns True.
            Call MDL_ML61_Main.SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, New StackTrace().GetFrame(0))
        End Try

        Return True
    End Function


    Private Sub SetPrintName()

        Me.XlsxReport1 = Me.XlsxReport1

    End Sub

    '=========================================================================
    '機能:印刷情報テーブルの作成
    '引数:NON
    '戻値:データテーブル
    '=========================================================================
    Private Function GetOutputInfo() As DataTable

        Dim dtOutput As New DataTable
        Dim drNew As DataRow      '行データ
        Dim intSeq As Integer = 0
        Dim ht As Hashtable = ML61_Const.MyIniData

        Try
            ' The table columns describe one report: kind (template sheet name), printer, viewer
            ' caption, save name, and the CellReport object itself.
            With dtOutput
                .Columns.Add("RowNo", GetType(Integer))                     '行インデックス
                .Columns.Add("PrintKind", GetType(String))                  '印刷種別
                .Columns.Add("PrintNm", GetType(String))                    'プリンター名
                .Columns.Add("ViewCaption", GetType(String))                'ビューアーキャプション
                .Columns.Add("ViewSaveName", GetType(String))               'ビューアー保存データ名
                .Columns.Add("RepCtrl", GetType(CellReport))                'レポートコントロール
            End With

            'データセット
            drNew = dtOutput.NewRow
            drNew("RowNo") = intSeq
            ' PrintKind receives the sheet name for the chosen sheet type; SubF10Syori copies it
            ' into MyOutputName, which drives SetRepPageBegin.
            If Me.cboYousi.SelectedIndex = 0 Then
                drNew("PrintKind") = ML61_Const.CSTR_TEMP_SHEET_NM_LABEL
            Else
                drNew("PrintKind") = ML61_Const.CSTR_TEMP_SHEET_NM_LABEL_2
            End If

            ' MyPrinterLabel must already hold the chosen printer, which is why SubF10Syori
            ' resolves the printer before calling this.
            drNew("PrintNm") = ML61_Const.MyPrinterLabel
            drNew("ViewCaption") = "ラベル"
            If Me.cboYousi.SelectedIndex = 0 Then
                drNew("ViewSaveName") = MDL_ML61_Main.TempFilePath & ML61_Const.CSTR_TEMP_SHEET_NM_LABEL
            Else
                drNew("ViewSaveName") = MDL_ML61_Main.TempFilePath & ML61_Const.CSTR_TEMP_SHEET_NM_LABEL_2
            End If

            ' Stores the form's own CellReport instance, which SubF10Syori reads back with
            ' DirectCast.
            drNew("RepCtrl") = XlsxReport1

            dtOutput.Rows.Add(drNew)
            intSeq += 1
        Catch ex As Exception
            Call MDL_ML61_Main.SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, New StackTrace().GetFrame(0))
        End Try

        ' After a caught exception, the table is returned with whatever was added; with no rows,
        ' reading Rows(0) in SubF10Syori throws into its Catch.
        Return dtOutput

    End Function

#End Region

    Private Function SQL_GetBodyData() As String
        Dim sbSql As New StringBuilder
        Dim ht As Hashtable = ML61_Const.MyIniData
        Try

            ' Select Case True takes the first checked radio button; with none checked the builder
            ' stays empty and an empty string is returned.
            Select Case True
                Case Me.rdoToksk.Checked
                    If Me.chkTokskOnly.Checked Then
                        ' Aliasing the customer columns as L_ lets SetRepMeisaiRow read the same
                        ' column names used by the supplier and destination queries.
                        sbSql.AppendFormat("SELECT" & vbCrLf)
                        sbSql.AppendFormat(" TOKSK_NM1 AS L_NM1" & vbCrLf)
                        sbSql.AppendFormat(",TOKSK_NM2 AS L_NM2" & vbCrLf)
                        sbSql.AppendFormat(",TOKSK_CD AS L_CD" & vbCrLf)
                        sbSql.AppendFormat(",POST_NO AS L_POST_NO" & vbCrLf)
                        sbSql.AppendFormat(",ADR1 AS L_ADR1" & vbCrLf)
                        sbSql.AppendFormat(",ADR2 AS L_ADR2" & vbCrLf)
                        sbSql.AppendFormat(",KEISYO_NM AS L_KEISYO_NM" & vbCrLf)
                        sbSql.AppendFormat(" FROM" & vbCrLf)
                        sbSql.AppendFormat(" M32_TOKSK " & vbCrLf)
                        sbSql.AppendFormat(" WHERE" & vbCrLf)
                        ' Rows are limited to the current company code and SIYO_KBN '1'.
                        sbSql.AppendFormat(" KAISYA_CD = '" & FK01.gstrKaiCd & "' " & vbCrLf)
                        sbSql.AppendFormat(" AND SIYO_KBN = '1' " & vbCrLf)
                        If Not txtTokskCd_Fr.Text = "" Then
                            ' Each bound is optional and inclusive, and single quotes in the
                            ' user's code are doubled before being embedded in the SQL text.
                            sbSql.AppendFormat("AND TOKSK_CD >= '" & Replace(txtTokskCd_Fr.Text, "'", "''") & "'" & vbCrLf)
                        End If
                        If Not txtTokskCd_To.Text = "" Then
                            sbSql.AppendFormat("AND TOKSK_CD <= '" & Replace(txtTokskCd_To.Text, "'", "''") & "'" & vbCrLf)
                        End If
                        sbSql.AppendFormat(" ORDER BY TOKSK_CD ASC " & vbCrLf)
                    Else
                        ' The joined query returns one row per customer and matching delivery
                        ' destination, or one row with NULL destination columns when none matches.
                        sbSql.AppendFormat("SELECT" & vbCrLf)
                        sbSql.AppendFormat(" TOK.TOKSK_CD AS T_TOKSK_CD" & vbCrLf)
                        sbSql.AppendFormat(",TOK.TOKSK_CD AS T_CD" & vbCrLf)
                        sbSql.AppendFormat(",TOK.TOKSK_NM1 AS T_NM1" & vbCrLf)
                        sbSql.AppendFormat(",TOK.TOKSK_NM2 AS T_NM2" & vbCrLf)
                        sbSql.AppendFormat(",TOK.POST_NO AS T_POST_NO" & vbCrLf)
                        sbSql.AppendFormat(",TOK.ADR1 AS T_ADR1" & vbCrLf)
                        sbSql.AppendFormat(",TOK.ADR2 AS T_ADR2" & vbCrLf)
                        sbSql.AppendFormat(",TOK.KEISYO_NM AS T_KEISYO_NM" & vbCrLf)
                        sbSql.AppendFormat(",NOU.TOKSK_CD AS N_TOKSK_CD" & vbCrLf)
                        sbSql.AppendFormat(",NOU.NOUNYU_CD AS N_CD" & vbCrLf)
                        sbSql.AppendFormat(",NOU.NOUNYU_NM1 AS N_NM1" & vbCrLf)
                        sbSql.AppendFormat(",NOU.NOUNYU_NM2 AS N_NM2" & vbCrLf)
                        sbSql.AppendFormat(",NOU.POST_NO AS N_POST_NO" & vbCrLf)
                        sbSql.AppendFormat(",NOU.ADR1 AS N_ADR1" & vbCrLf)
                        sbSql.AppendFormat(",NOU.ADR2 AS N_ADR2" & vbCrLf)
                        sbSql.AppendFormat(",NOU.KEISYO_NM AS N_KEISYO_NM" & vbCrLf)
                        sbSql.AppendFormat(",NOU.HINDO AS N_HINDO" & vbCrLf)
                        sbSql.AppendFormat(" FROM" & vbCrLf)
                        sbSql.AppendFormat(" M32_TOKSK AS TOK" & vbCrLf)
                        sbSql.AppendFormat("  LEFT OUTER JOIN M33_NOUNYUSAKI AS NOU ON" & vbCrLf)
                        sbSql.AppendFormat("       NOU.KAISYA_CD = TOK.KAISYA_CD" & vbCrLf)
                        ' Destinations whose ADR1 is 'SAME AS CONSIGNEE' are excluded from the
                        ' join.
                        sbSql.AppendFormat("   AND NOU.ADR1 <> 'SAME AS CONSIGNEE'" & vbCrLf)
                        sbSql.AppendFormat("   AND NOU.TOKSK_CD = TOK.TOKSK_CD" & vbCrLf)
                        sbSql.AppendFormat(" WHERE" & vbCrLf)
                        sbSql.AppendFormat(" TOK.KAISYA_CD = '" & FK01.gstrKaiCd & "' " & vbCrLf)
                        sbSql.AppendFormat(" AND TOK.SIYO_KBN = '1' " & vbCrLf)
                        If Not txtTokskCd_Fr.Text = "" Then
                            sbSql.AppendFormat("AND TOK.TOKSK_CD >= '" & Replace(txtTokskCd_Fr.Text, "'", "''") & "'" & vbCrLf)
                        End If
                        If Not txtTokskCd_To.Text = "" Then
                            sbSql.AppendFormat("AND TOK.TOKSK_CD <= '" & Replace(txtTokskCd_To.Text, "'", "''") & "'" & vbCrLf)
                        End If
                        ' Sorting by customer code and then HINDO descending puts each customer's
                        ' rows together with the highest HINDO first, the order the blanking pass
                        ' in SetReportData compares against.
                        sbSql.AppendFormat(" ORDER BY TOK.TOKSK_CD ASC,NOU.HINDO DESC,NOU.N_CD ASC " & vbCrLf)
                    End If

                ' The supplier query reads M42_SIRSK with the same L_ aliases, the same company
                ' and usage filters, and an optional inclusive code range.
                Case Me.rdoSirsk.Checked
                    sbSql.AppendFormat("SELECT" & vbCrLf)
                    sbSql.AppendFormat(" SIRSK_NM1 AS L_NM1" & vbCrLf)
                    sbSql.AppendFormat(",SIRSK_NM2 AS L_NM2" & vbCrLf)
                    sbSql.AppendFormat(",SIRSK_CD AS L_CD" & vbCrLf)
                    sbSql.AppendFormat(",POST_NO AS L_POST_NO" & vbCrLf)
                    sbSql.AppendFormat(",ADR1 AS L_ADR1" & vbCrLf)
                    sbSql.AppendFormat(",ADR2 AS L_ADR2" & vbCrLf)
                    sbSql.AppendFormat(",KEISYO_NM AS L_KEISYO_NM" & vbCrLf)
                    sbSql.AppendFormat(" FROM" & vbCrLf)
                    sbSql.AppendFormat(" M42_SIRSK" & vbCrLf)
                    sbSql.AppendFormat(" WHERE" & vbCrLf)
                    sbSql.AppendFormat(" KAISYA_CD = '" & FK01.gstrKaiCd & "' " & vbCrLf)
                    sbSql.AppendFormat(" AND SIYO_KBN = '1' " & vbCrLf)
                    If Not txtSirskCd_F.Text = "" Then
                        sbSql.AppendFormat("AND SIRSK_CD >= '" & Replace(txtSirskCd_F.Text, "'", "''") & "'" & vbCrLf)
                    End If
                    If Not txtSirskCd_T.Text = "" Then
                        sbSql.AppendFormat("AND SIRSK_CD <= '" & Replace(txtSirskCd_T.Text, "'", "''") & "'" & vbCrLf)
                    End If
                    sbSql.AppendFormat(" ORDER BY SIRSK_CD ASC" & vbCrLf)

                Case Me.rdoNounyu.Checked
                    sbSql.AppendFormat("SELECT" & vbCrLf)
                    sbSql.AppendFormat("NOUNYU_NM1 AS L_NM1" & vbCrLf)
                    sbSql.AppendFormat(",NOUNYU_NM2 AS L_NM2" & vbCrLf)
                    sbSql.AppendFormat(",NOUNYU_CD AS L_CD" & vbCrLf)
                    sbSql.AppendFormat(",POST_NO AS L_POST_NO" & vbCrLf)
                    ' The CASE expression yields '' when ADR1 is 'SAME AS CONSIGNEE' and ADR1
                    ' otherwise.
                    sbSql.AppendFormat(", CASE ADR1 WHEN 'SAME AS CONSIGNEE' THEN '' ELSE ADR1 END AS L_ADR1" & vbCrLf)
                    sbSql.AppendFormat(",ADR1 AS L_ADR1" & vbCrLf)
                    sbSql.AppendFormat(",ADR2 AS L_ADR2" & vbCrLf)
                    sbSql.AppendFormat(",KEISYO_NM AS L_KEISYO_NM" & vbCrLf)
                    sbSql.AppendFormat(" FROM" & vbCrLf)
                    sbSql.AppendFormat(" M33_NOUNYUSAKI" & vbCrLf)
                    sbSql.AppendFormat(" WHERE" & vbCrLf)
                    sbSql.AppendFormat(" KAISYA_CD = '" & FK01.gstrKaiCd & "' " & vbCrLf)
                    sbSql.AppendFormat(" AND SIYO_KBN = '1 ' " & vbCrLf)
                    ' The destination range uses the destination code boxes, and quotes are
                    ' doubled as in the other modes.
                    If Not txtNounyuCd_Fr.Text = "" Then
                        sbSql.AppendFormat("AND NOUNYU_CD >= '" & Replace(txtNounyuCd_Fr.Text, "'", "''") & "'" & vbCrLf)
                    End If
                    If Not txtNounyuCd_To.Text = "" Then
                        sbSql.AppendFormat("AND NOUNYU_CD <= '" & Replace(txtNounyuCd_To.Text, "'", "''") & "'" & vbCrLf)
                    End If
                    sbSql.AppendFormat(" ORDER BY NOUNYU_CD ASC" & vbCrLf)
            End Select

        Catch ex As Exception
            Call MDL_ML61_Main.SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, New StackTrace().GetFrame(1))
            Return String.Empty
        End Try

        Return sbSql.ToString

    End Function

    Private Sub rdoToksk_CheckedChanged(sender As Object, e As EventArgs) Handles rdoToksk.CheckedChanged
        ' The condition label is set to the customer caption, the supplier and destination boxes
        ' and all name labels are cleared, and only the customer code boxes and name labels stay
        ' visible. CheckedChanged is raised on both checking and unchecking, and the handler does
        ' not read rdoToksk.Checked.
        Me.lblJyoken.Text = "得意先"

        Me.txtNounyuCd_Fr.Text = ""
        Me.txtNounyuCd_To.Text = ""
        Me.txtSirskCd_F.Text = ""
        Me.txtSirskCd_T.Text = ""

        Me.lblTokskRm_Fr.Text = ""
        Me.lblTokskRm_To.Text = ""
        Me.lblNounyuSakiNm_Fr.Text = ""
        Me.lblNounyuSakiNm_To.Text = ""
        Me.lblSirskNm_F.Text = ""
        Me.lblSirskNm_T.Text = ""

        ' chkTokskOnly is hidden in each of the three radio handlers.
        Me.chkTokskOnly.Visible = False
        Me.txtNounyuCd_Fr.Visible = False
        Me.txtNounyuCd_To.Visible = False
        Me.txtSirskCd_F.Visible = False
        Me.txtSirskCd_T.Visible = False


        Me.txtTokskCd_Fr.Visible = True
        Me.txtTokskCd_To.Visible = True

        Me.lblNounyuSakiNm_Fr.Visible = False
        Me.lblNounyuSakiNm_To.Visible = False
        Me.lblSirskNm_F.Visible = False
        Me.lblSirskNm_T.Visible = False

        Me.lblTokskRm_Fr.Visible = True
        Me.lblTokskRm_To.Visible = True
    End Sub

    Private Sub rdoSirsk_CheckedChanged(sender As Object, e As EventArgs) Handles rdoSirsk.CheckedChanged
        ' Same pattern for suppliers: the other modes' codes and the name labels are cleared, and
        ' only the supplier boxes and labels are shown.
        Me.lblJyoken.Text = "仕入先"

        Me.txtNounyuCd_Fr.Text = ""
        Me.txtNounyuCd_To.Text = ""
        Me.txtTokskCd_Fr.Text = ""
        Me.txtTokskCd_To.Text = ""

        Me.lblSirskNm_F.Text = ""
        Me.lblSirskNm_T.Text = ""
        Me.lblTokskRm_Fr.Text = ""
        Me.lblTokskRm_To.Text = ""

        Me.chkTokskOnly.Visible = False
        Me.txtNounyuCd_Fr.Visible = False
        Me.txtNounyuCd_To.Visible = False
        Me.txtTokskCd_Fr.Visible = False
        Me.txtTokskCd_To.Visible = False

        Me.txtSirskCd_F.Visible = True
        Me.txtSirskCd_T.Visible = True
        Me.lblNounyuSakiNm_Fr.Visible = False
        Me.lblNounyuSakiNm_To.Visible = False

        Me.lblSirskNm_F.Visible = True
        Me.lblSirskNm_T.Visible = True

        Me.lblTokskRm_Fr.Visible = False
        Me.lblTokskRm_To.Visible = False
    End Sub

    Private Sub rdoNounyu_CheckedChanged(sender As Object, e As EventArgs) Handles rdoNounyu.CheckedChanged
        ' Same pattern for destinations: the supplier and customer codes are cleared, and only the
        ' destination boxes and labels are shown.
        Me.lblJyoken.Text = "納入先"

        Me.txtSirskCd_F.Text = ""
        Me.txtSirskCd_T.Text = ""
        Me.txtTokskCd_Fr.Text = ""
        Me.txtTokskCd_To.Text = ""

        Me.lblSirskNm_F.Text = ""
        Me.lblSirskNm_T.Text = ""
        Me.lblTokskRm_Fr.Text = ""
        Me.lblTokskRm_To.Text = ""

        Me.chkTokskOnly.Visible = False
        Me.txtSirskCd_F.Visible = False
        Me.txtSirskCd_T.Visible = False
        Me.txtTokskCd_Fr.Visible = False
        Me.txtTokskCd_To.Visible = False

        Me.txtNounyuCd_Fr.Visible = True
        Me.txtNounyuCd_To.Visible = True

        Me.lblNounyuSakiNm_Fr.Visible = True
        Me.lblNounyuSakiNm_To.Visible = True
        Me.lblSirskNm_F.Visible = False
        Me.lblSirskNm_T.Visible = False
        Me.lblTokskRm_Fr.Visible = False
        Me.lblTokskRm_To.Visible = False
    End Sub

    Private Sub txtTokskCd_Fr_Validated(sender As Object, e As EventArgs) Handles txtTokskCd_Fr.Validated
        '得意先コード（終了）が空なら必ず同じ値をセットする
        If txtTokskCd_To.Text.Trim.Equals(String.Empty) Then
            txtTokskCd_To.Text = txtTokskCd_Fr.Text
            ' A result equal to CINT_RET_EXIST means the lookup filled FK02.gusrFK02_Toksk, whose
            ' TOKSK_RM becomes the To label; any other result clears the label.
            Dim retData As Integer = FK02.FK02_Search_Toksk(txtTokskCd_To.Text, False, FK02.FK02Siyokbn.SiyoOn, "", 0, 0)
            If retData.Equals(ML61_Const.CINT_RET_EXIST) Then
                Me.lblTokskRm_To.Text = FK02.gusrFK02_Toksk.TOKSK_RM
            Else
                Me.lblTokskRm_To.Text = String.Empty
            End If
        End If
    End Sub

    Private Sub txtSirskCd_F_Validated(sender As Object, e As EventArgs) Handles txtSirskCd_F.Validated
        '仕入先コード（終了）が空なら必ず同じ値をセットする
        If txtSirskCd_T.Text.Trim.Equals(String.Empty) Then
            txtSirskCd_T.Text = txtSirskCd_F.Text
            ' Same copy-and-lookup for suppliers; the name is taken from FK02.gusrFK02_Sirsk after
            ' a successful search.
            Dim retData As Integer = FK02.FK02_Search_Sirsk(txtSirskCd_T.Text, False, FK02.FK02Siyokbn.SiyoOn, "", 0, 0)
            If retData.Equals(ML61_Const.CINT_RET_EXIST) Then
                Me.lblSirskNm_T.Text = FK02.gusrFK02_Sirsk.SIRSK_RM
            Else
                Me.lblSirskNm_T.Text = String.Empty
            End If
        End If
    End Sub

    Private Sub txtNounyuCd_F_Validated(sender As Object, e As EventArgs) Handles txtNounyuCd_Fr.Validated
        '納入先コード（終了）が空なら必ず同じ値をセットする
        If txtNounyuCd_To.Text.Trim.Equals(String.Empty) Then
            txtNounyuCd_To.Text = txtNounyuCd_Fr.Text
            ' The destination search is given the customer To code and the destination To code,
            ' and its name comes from FK02.gusrFK02_Nounyu.
            Dim retData As Integer = FK02.FK02_Search_Nounyusaki(txtTokskCd_To.Text, txtNounyuCd_To.Text, False, FK02.FK02Siyokbn.SiyoOn, "")
            If retData.Equals(ML61_Const.CINT_RET_EXIST) Then
                Me.lblNounyuSakiNm_To.Text = FK02.gusrFK02_Nounyu.NOUNYU_RM
            Else
                Me.lblNounyuSakiNm_To.Text = String.Empty
            End If
        End If
    End Sub

    ''' <summary>
    ''' 出力条件書式チェック
    ''' </summary>
    ''' <param name="OutMsg">OUTパラメータ:エラーメッセージ</param>
    ''' <remarks></remarks>
    Private Sub ChkHeaderInputFmt(ByRef OutMsg As String)
        Try

            ' Codes are compared as strings, so codes of different length compare character by
            ' character ("9" > "10"). A reversed range sets the message and focuses the From box.
            If Not Me.txtTokskCd_Fr.Text.Trim.Equals(String.Empty) AndAlso
              Not Me.txtTokskCd_To.Text.Trim.Equals(String.Empty) AndAlso
              Me.txtTokskCd_Fr.Text > Me.txtTokskCd_To.Text Then
                OutMsg = ML61_Const.CMSG_W_RANGE_DEN_T
                Me.txtTokskCd_Fr.Focus()
                Exit Sub
            End If

            If Not Me.txtSirskCd_F.Text.Trim.Equals(String.Empty) AndAlso
            Not Me.txtSirskCd_T.Text.Trim.Equals(String.Empty) AndAlso
            Me.txtSirskCd_F.Text > Me.txtSirskCd_T.Text Then
                OutMsg = ML61_Const.CMSG_W_RANGE_DEN_S
                Me.txtSirskCd_F.Focus()
                Exit Sub
            End If

            If Not Me.txtNounyuCd_Fr.Text.Trim.Equals(String.Empty) AndAlso
            Not Me.txtNounyuCd_To.Text.Trim.Equals(String.Empty) AndAlso
            Me.txtNounyuCd_Fr.Text > Me.txtNounyuCd_To.Text Then
                OutMsg = ML61_Const.CMSG_W_RANGE_DEN_N
                Me.txtNounyuCd_Fr.Focus()
                Exit Sub
            End If
            ' Only these four exact texts are rejected here as a copy count.
            Select Case txtMaisuu.Text
                Case "0" : OutMsg = ML61_Const.CMSG_W_RANGE_MAISU : Exit Sub
                Case "00" : OutMsg = ML61_Const.CMSG_W_RANGE_MAISU : Exit Sub
                Case "000" : OutMsg = ML61_Const.CMSG_W_RANGE_MAISU : Exit Sub
                Case "" : OutMsg = ML61_Const.CMSG_W_RANGE_MAISU : Exit Sub
            End Select
            ' Start positions must be non-empty and not "0", since SetReportData subtracts 1 from
            ' each to get the slot offset.
            If Me.cboRow.Text.Trim = "" Or Me.cboRow.Text.Trim = "0" Then
                OutMsg = "印刷開始位置（縦）を指定してください"
                Me.cboRow.Focus()
                Exit Sub
            End If
            If Me.cboCol.Text.Trim = "" Or Me.cboCol.Text.Trim = "0" Then
                OutMsg = "印刷開始位置（横）を指定してください"
                Me.cboCol.Focus()
                Exit Sub
            End If
        Catch ex As Exception
            Call MDL_ML61_Main.SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Error, New StackTrace().GetFrame(1))
        End Try
    End Sub

    ''' <summary>
    ''' 出力条件書式チェック
    ''' </summary>
    ''' <returns>True;正常　False;エラー</returns>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    Private Function ChkHeaderInput() As Boolean

        Dim strMsgString As String = String.Empty


        Try

            '出力条件書式チェック
            Call ChkHeaderInputFmt(strMsgString)
            ' A non-empty message means validation failed; it is shown and False stops
            ' SubF10Syori.
            If Not strMsgString.Equals(String.Empty) Then
                Call MessageBox.Show(strMsgString, ML61_Const.CSTR_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If

        Catch ex As Exception
            '例外catch時処理
            Call MDL_ML61_Main.SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Error, New StackTrace().GetFrame(1))
        End Try

        ' Returns True after a caught exception as well.
        Return True

    End Function


    ''' <summary>
    ''' 発行処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF10Syori()
        Dim frmCom09_001 As FRM_COM09_001 = Nothing
        Dim ht As Hashtable = ML61_Const.MyIniData
        Dim ii As Integer = 0
        Try
            '印刷用カーソル（砂時計）
            Me.Cursor = Cursors.WaitCursor

            '画面ロック
            Me.Enabled = False

            ' The raw combo text is recorded first; the printer check below may replace it before
            ' GetOutputInfo reads it.
            ML61_Const.MyPrinterLabel = Me.cboPrinter.Text.Trim

            '操作ログ書込み

            '取引先範囲
            Dim strMsg As String = ""
            ' The operation log text names the label type and the code range as typed, and it is
            ' written before validation, so failed attempts are logged too.
            Select Case True
                Case Me.rdoToksk.Checked
                    strMsg = strMsg & "得意先ラベル, " & Me.lblJyoken.Text & "コード : " & txtTokskCd_Fr.Text & " ～ " & txtTokskCd_To.Text

                Case Me.rdoSirsk.Checked
                    strMsg = strMsg & "仕入先ラベル, " & Me.lblJyoken.Text & "コード : " & txtSirskCd_F.Text & " ～ " & txtSirskCd_T.Text

                Case Me.rdoNounyu.Checked
                    strMsg = strMsg & "納入先ラベル, " & Me.lblJyoken.Text & "コード : " & txtNounyuCd_Fr.Text & " ～ " & txtNounyuCd_To.Text

            End Select
            Call FK01.FK01_WriteOpeLog("発行", strMsg)

            '出力条件入力書式チェック
            If ChkHeaderInput.Equals(False) Then
                Exit Sub
            End If

            'デザインファイル存在チェック
            If ChkOutputInput.Equals(False) Then
                Exit Sub
            End If

            'データがない場合メッセージ表示
            If GetMeisaiData.Equals(False) Then
                Exit Sub
            End If

            ' This path is replaced inside SetReport by the FK01.gstrXlsDirNm path before the
            ' report starts.
            XlsxReport1.FileName = MDL_ML61_Main.XlsFilePath & "\" & Me.m_ExcelTemplateNm

            MyXlsDataCnt = 0
            ' The maximum count is the number of rows loaded by GetMeisaiData, before any rows are
            ' skipped in customer mode.
            MyXlsDataMaxCnt = MyDetailData.Rows.Count

            Me.Cursor = Cursors.Default

            'ラベルプリンタ
            Dim isDefaultPrinter As Boolean = False
            Dim strDefaultPrinter As String = ""
            ' A combo box with no selected item yields an empty printer name.
            Dim strPrinterName As String = If(Me.cboPrinter.SelectedItem Is Nothing, "", Me.cboPrinter.SelectedItem.Text)
            Dim strLBLWKPrinter As String = ""

            strLBLWKPrinter = Com02.Com02_CheckWanPrinter(strPrinterName, strDefaultPrinter, isDefaultPrinter)
            ' A name returned by Com02_CheckWanPrinter becomes the label printer; otherwise
            ' strDefaultPrinter is used, and with preview off an empty name stops printing with a
            ' message.
            If Not strLBLWKPrinter = "" Then
                'プリンター設定あり
                ML61_Const.MyPrinterLabel = strLBLWKPrinter

            Else
                'プリンター設定なし
                strLBLWKPrinter = strDefaultPrinter
                ML61_Const.MyPrinterLabel = strLBLWKPrinter

                '印刷プレビュー表示=Falseの場合
                If Me.chkPrintPrev.Checked = False And strLBLWKPrinter = "" Then
                    MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & vbCrLf & "プリンタを設定してください", "ラベル", MessageBoxButtons.OK)
                    Exit Sub
                End If
            End If

            'ラベル帳票印刷処理開始
            'プログレスフォーム（中止フォーム）を開く
            frmCom09_001 = New FRM_COM09_001(Me, True, ML61_Const.CSTR_COM09_001_TITLE)
            frmCom09_001.TopMost = True

            '印刷情報テーブルを作成
            MyPrintInfo = GetOutputInfo()

            ' ii is 0, so only the first print-info row is used.
            MyOutputName = MyPrintInfo.Rows(ii).Item("PrintKind").ToString

            ' Reads back the CellReport stored in the print-info row, which is the same object
            ' GetOutputInfo took from XlsxReport1.
            Me.XlsxReport1 = DirectCast(Me.MyPrintInfo.Rows(ii)("RepCtrl"), CellReport)
            'テンプレート部をコードで設定する
            If SetReport(frmCom09_001).Equals(False) Then
                Exit Sub
            End If

            ' プログレスフォームを閉じる
            frmCom09_001.Close()
            frmCom09_001.Dispose()

            frmCom09_001.TopMost = False

            frmCom09_001 = Nothing

            '印刷用カーソル（砂時計）
            Me.Cursor = Cursors.WaitCursor

            ' Previews or prints the document that SetReport built.
            OutPreViewReport()

        Catch ex As Exception
            '例外catch時処理
            Call MDL_ML61_Main.SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Warning, New StackTrace().GetFrame(1))

        Finally
            ' Covers every early Exit Sub and exception after the progress form was created.
            If Not frmCom09_001 Is Nothing Then
                frmCom09_001.Close()
                frmCom09_001.Dispose()
                frmCom09_001 = Nothing
            End If

            ' The print-info table is dropped after each run, so the next run rebuilds it.
            MyPrintInfo = Nothing
            Me.Cursor = Cursors.Default
            '画面ロック解除
            Me.Enabled = True
        End Try

    End Sub

    Private Sub XlsxReport1_Error(sender As Object, e As ReportErrorEventArgs) Handles XlsxReport1.Error
        ' VBReport errors are handed to Com02_JudgeVBReportError together with the report control.
        Call Com02.Com02_JudgeVBReportError(XlsxReport1, e)
    End Sub

    Private Sub FRM_ML61_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            '終了ログを残す
            Call FK01.FK01_WriteOpeLog("終了", "")

            'ウィンドウサイズの保存
            Call Com05.Com05_IniSet(MDL_ML61_Main.IniFilePath,
                                         ML61_Const.CSTR_INI_KEY_SECTION_FRM,
                                                    ML61_Const.CSTR_INI_KEY_FORM_STATE, CStr(Me.WindowState))

            Call Com05.Com05_IniSet(MDL_ML61_Main.IniFilePath,
                                         ML61_Const.CSTR_INI_KEY_SECTION_FRM,
                                                    ML61_Const.CSTR_INI_KEY_FORM_WIDTH, CStr(Me.Width))

            Call Com05.Com05_IniSet(MDL_ML61_Main.IniFilePath,
                                         ML61_Const.CSTR_INI_KEY_SECTION_FRM,
                                                    ML61_Const.CSTR_INI_KEY_FORM_HIGHT, CStr(Me.Height))

            Call Com05.Com05_IniSet(MDL_ML61_Main.IniFilePath,
                                         ML61_Const.CSTR_INI_KEY_SECTION_FRM,
                                                    ML61_Const.CSTR_INI_KEY_LOCATION_TOP, CStr(Me.Top))

            Call Com05.Com05_IniSet(MDL_ML61_Main.IniFilePath,
                                         ML61_Const.CSTR_INI_KEY_SECTION_FRM,
                                                    ML61_Const.CSTR_INI_KEY_LOCATION_LEFT, CStr(Me.Left))

            ' SaveIniData returns True on every path, so the later writes always run when no
            ' exception occurs.
            If SaveIniData.Equals(False) Then
                Exit Sub
            End If

            ' SelectedIndex is stored, which is -1 when nothing is selected; the constructor maps
            ' "-1" back to the first entry.
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Col", CStr(Me.cboCol.SelectedIndex))
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Row", CStr(Me.cboRow.SelectedIndex))

            'プリンター名(ラベル)設定
            Call Com05.Com05_IniSet(MDL_ML61_Main.IniFilePath, ML61_Const.CSTR_INI_KEY_SECTION_FIXED, ML61_Const.CSTR_INI_PRINTER_LABEL, Me.cboPrinter.Text.Trim)

        Catch ex As Exception
            '例外catch時処理
            Call MDL_ML61_Main.SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Error, New StackTrace().GetFrame(1))
        Finally
            ' Shared module state is cleared even after an exception; ClearHeader reads MyIniData,
            ' so it must be assigned again before another instance of this form loads.
            ML61_Const.MyIniData = Nothing
            ML61_Const.MyOutputJyoken = Nothing
            ML61_Const.MyPrinterLabel = Nothing
            Me.MyDetailData = Nothing
        End Try
    End Sub

    Private Sub FRM_ML61_001_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        Dim strFocus As String = String.Empty

        Try
            ' Only Enter is examined, and the chkPrintPrev case has no statements, so no key leads
            ' to an action here.
            If e.KeyCode.Equals(Keys.Enter) Then
                strFocus = Me.ActiveControl.Name

                Select Case strFocus
                    Case "chkPrintPrev"

                End Select
            End If
        Catch ex As Exception
            '例外catch時処理
            Call MDL_ML61_Main.SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Error, New StackTrace().GetFrame(1))
        End Try

    End Sub

    Private Sub cboYousi_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboYousi.SelectedIndexChanged
        Dim i As Integer

        ' Sheet index 0 offers start columns 1 to 6 and rows 1 to 2; the other sheet offers 1 to 7
        ' and 1 to 3. These values feed the start-slot arithmetic in SetReportData.
        If Me.cboYousi.SelectedIndex = 0 Then
            Me.cboCol.Items.Clear()
            For i = 1 To 6
                Me.cboCol.AddList(i.ToString, i)
            Next
            Me.cboRow.Items.Clear()
            For i = 1 To 2
                Me.cboRow.AddList(i.ToString, i)
            Next

        Else
            Me.cboCol.Items.Clear()
            For i = 1 To 7
                Me.cboCol.AddList(i.ToString, i)
            Next
            Me.cboRow.Items.Clear()
            For i = 1 To 3
                Me.cboRow.AddList(i.ToString, i)
            Next
        End If
        '開始位置の初期化
        Me.cboRow.SelectedIndex = 0
        Me.cboCol.SelectedIndex = 0
    End Sub
End Class
