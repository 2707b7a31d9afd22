' Runs the credit control table screen. The constructor clears the header inputs and fills the
' business combo. Load applies shortcuts and display settings. Closing logs the exit and writes
' the window geometry and chosen printer to the ini file. Pressing F10 runs the print flow: check
' the printer and inputs, fetch data into the shared DataSet behind a progress form, build the
' Excel report, then preview it or print it directly. The DataSet and print info are filled during
' one F10 run and cleared in its Finally block.
Option Explicit On
Option Strict On
Imports MiteRio.LU52_Const

Partial Public Class CreditControlTableForm
    Inherits FRM_COM01_001

#Region "定数宣言"

    '' 印刷情報
    '' Excel出力用 Max行数
    '' 受け入れタイトル行
    Private mstrUketeTitle(7) As String
    ''' <summary>
    ''' Holds every working table of the screen. The field initializers below add WorkTable first,
    ''' then TokskCd, KijituChg and Toksk_Oya, so Tables(0) in SubF10Syori is WorkTable. Field
    ''' initializers run in declaration order, so this field must stay above them.
    ''' </summary>
    Private _dataSet As New DataSet
    'Excelテンプレート名

#End Region

    '' データテーブル
    Dim WorkTable As DataTable = _dataSet.Tables.Add("WorkTable")
    Dim TokskCd As DataTable = _dataSet.Tables.Add("TokskCd")
    ''' <summary>
    ''' The table is registered as "KijituChg", so any lookup by name in the DataSet must use that
    ''' name rather than the field name.
    ''' </summary>
    Dim _scheduleChanges As DataTable = _dataSet.Tables.Add("KijituChg")
    Dim Toksk_Oya As DataTable = _dataSet.Tables.Add("Toksk_Oya")

#Region " 共通関数 "

    ''=========================================================
    ''<メソッド名>  MyPrintInfo
    ''<機能>        印刷情報取得(取得は取引先ごと、作成は印刷種類ごと)
    ''<備考>   
    ''=========================================================
    Private Property MyPrintInfo As DataTable
        Get
            '' 起動時点印刷情報を返す
            If Me.printInfo Is Nothing Then
                ' The getter never hands back Nothing, so callers can read Rows without a null
                ' check. An empty table still has no row 0.
                Return New DataTable
            Else
                Return Me.printInfo
            End If
        End Get

        Set(ByVal Value As DataTable)
            '' 値をNothingクリア
            Me.printInfo = Nothing
            '' 受領あれば値を保持
            If Not Value Is Nothing Then
                ' Assigning Nothing leaves printInfo cleared, which is how the Finally block of
                ' SubF10Syori resets it between runs.
                Me.printInfo = Value
            End If
        End Set
    End Property
    ''=========================================================
    ''<メソッド名>  MyXlsDataMaxCnt
    ''<機能>        Excel出力用 Max行数 ダミー領域クリア判定用
    ''<備考>   
    ''=========================================================
    Private Property MyXlsDataMaxCnt As Integer
        Get
            '' 起動時は0扱い
            If Me.dataMaxCnt = 0 Then
                ' Both branches yield the stored count. Zero means no print run has set it yet.
                Return 0
            Else
                Return Me.dataMaxCnt
            End If
        End Get

        Set(ByVal Value As Integer)
            '' 値をクリア
            Me.dataMaxCnt = 0
            '' 受領あれば値を保持
            If Not Value = 0 Then
                ' SubF10Syori stores the fetched row count plus 2 here. Assigning zero just leaves
                ' the field cleared.
                Me.dataMaxCnt = Value
            End If
        End Set
    End Property

    ''=========================================================
    ''<メソッド名>  MyOutputName
    ''<機能>        OutPut名
    ''=========================================================
    Private Property MyOutputName As String
        Get
            If Me.OutPutName.Equals(String.Empty) Then
                Return String.Empty
            Else
                Return Me.OutPutName
            End If
        End Get
        Set(ByVal value As String)
            '' 値をクリア
            Me.OutPutName = String.Empty
            '' 受領あれば値を保持
            If Not value.Equals(String.Empty) Then
                Me.OutPutName = value
            End If
        End Set
    End Property
#End Region   '<--- Property --->

#Region "フォームロード"

    ''' <summary>
    ''' InitializeComponent must run first, because the text boxes, labels and combo used below only
    ''' exist after it.
    ''' </summary>
    Public Sub New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        '初期表示
        Dim ErrMsg As String = ""
        ' The template name joins the program ID and name. For example, ID A and name B give
        ' "FkHb_ListFmtA_B.xlsx".
        Try
            'エクセルテンプレート名設定
            m_ExcelTemplateNm = "FkHb_ListFmt" & FK01.gstrPgID & "_" & FK01.gstrPgNm & ".xlsx"

            Me.Text = lblFrmTitle.Text
            ' ************************************************************
            '　共通：ヘッダ
            ' ************************************************************
            txtDenDay.Text = ""
            txtTegDay.Text = ""
            txtSeqskCd_Fr.Text = ""
            txtSeqskCd_To.Text = ""
            ' Each range code box runs its own check on the now-empty value, right after being
            ' cleared.
            txtSeqskCd_Fr.CdCheck()
            txtSeqskCd_To.CdCheck()
            txtTokskKbn1.Text = ""
            lblTokuKbn1Nm.Text = ""
            txtTokskKbn2.Text = ""
            lblTokuKbn2Nm.Text = ""
            txtTokskKbn3.Text = ""
            lblTokuKbn3Nm.Text = ""
            txtTokskKbn4.Text = ""
            lblTokuKbn4Nm.Text = ""
            txtTokskKbn5.Text = ""
            lblTokuKbn5Nm.Text = ""
            ChkYosin_Zero.Checked = False
            ChkSai_Zero.Checked = False
            'コンボボックス設定
            FK04.FK04_SetCombo_Jigyou(True, ErrMsg, BusinessCombo)
            ' The login business is preselected only when the initial-business setting is
            ' LoginJigyou. Otherwise an empty code is passed with the same -1 and 0 arguments.
            If FK01.gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                FK04.FK04_GetComboSelectIndex(CObj(BusinessCombo), FK01.gstrInpJigyou, True, -1, 0)
            Else
                FK04.FK04_GetComboSelectIndex(CObj(BusinessCombo), "", True, -1, 0)
            End If

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ' The text combines the exception message with the class and method name taken from
            ' frame 0, this constructor.
            ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try

    End Sub
    ''=========================================================
    ''<メソッド名>  FRM_LU52_001_Load
    ''<機能>        フォームロード処理
    ''=========================================================
    Private Sub FRM_LU52_001_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                   Handles MyBase.Load

        Try
            'ショートカットキー設定
            CtlDef.SetShortcuts(Me, Me.GcShortcut1, Nothing, True)

            'フォーム設定取得（起動毎）
            Me.InitDisplay()

        Catch ex As Exception

            ' Frame 1 is the caller of this handler. It is passed with the exception so
            ' SetExceptionMsg can show where the failure came from.
            Dim st As StackFrame = New StackTrace().GetFrame(1)
            SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Error, st)
        End Try
    End Sub

    ''=========================================================
    ''<メソッド名>  FRM_LU52_001_FormClosing
    ''<機能>       終了処理
    ''=========================================================
    Private Sub FRM_LU52_001_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' The exit is logged first, then the window state, size and position are saved, so they
        ' are stored even if SaveIniData fails later.
        Try
            '==============================================
            '==  操作ログ書き込み
            '==============================================
            FK01.FK01_WriteOpeLog("終了", "")
            '==============================================
            '==  ウィンドウの状態保存等
            '==============================================
            Com05.Com05_IniSet(IniFilePath, CSTR_INI_KEY_SECTION_FRM, CSTR_INI_KEY_FORM_STATE, CStr(Me.WindowState))
            ' Width, height, top and left are saved as strings in the same form section of
            ' IniFilePath as the window state.
            Com05.Com05_IniSet(IniFilePath, CSTR_INI_KEY_SECTION_FRM, CSTR_INI_KEY_FORM_WIDTH, CStr(Me.Width))
            Com05.Com05_IniSet(IniFilePath, CSTR_INI_KEY_SECTION_FRM, CSTR_INI_KEY_FORM_HIGHT, CStr(Me.Height))
            Com05.Com05_IniSet(IniFilePath, CSTR_INI_KEY_SECTION_FRM, CSTR_INI_KEY_LOCATION_TOP, CStr(Me.Top))
            Com05.Com05_IniSet(IniFilePath, CSTR_INI_KEY_SECTION_FRM, CSTR_INI_KEY_LOCATION_LEFT, CStr(Me.Left))
            '==============================================
            '==  ini情報　更新処理
            '==============================================
            '=前回開始時
            If SaveIniData().Equals(False) Then
                ' When SaveIniData returns False, the printer is not written. Finally still clears
                ' the cached ini data, output conditions and printer.
                Exit Sub
            End If

            ' The printer name is saved only when a combo item is selected.
            If cboPrinter.SelectedItem IsNot Nothing Then
                Com05.Com05_IniSet(IniFilePath, CSTR_INI_KEY_SECTION_FIXED, _
                                         CSTR_INI_PRINTER_YOSIN, cboPrinter.SelectedItem.Text)
            End If
        Catch ex As Exception

            Dim st As StackFrame = New StackTrace().GetFrame(1)
            SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Error, st)
        Finally
            ' These run on every path out of closing, including the early exit above.
            MyIniData = Nothing
            MyOutputJyoken = Nothing
            MyPrinterYosin = Nothing
        End Try
    End Sub

#End Region

#Region "イベント関数"

    ''=========================================================
    ''<メソッド名>  btnSyosai_Click
    ''<機能>        期日設定画面を起動する
    ''=========================================================
    Private Sub btnSyosai_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnKijitu.Click

        Try

            Dim frm As New DateConversionForm
            ' ShowDialog does not dispose the form when it closes, so Dispose is called once the
            ' modal dialog returns.
            frm.ShowDialog()
            frm.Dispose()

        Catch ex As Exception

            Dim st As StackFrame = New StackTrace().GetFrame(1)
            SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Error, st)
        End Try
    End Sub


    ''=========================================================
    ''<メソッド名>  SubF10Syori : オーバーライド
    ''<機能>        ファンクションキーF10押下時の処理 
    ''<備考>         
    ''=========================================================

    Protected Overrides Sub SubF10Syori()

        ' Stays Nothing until the progress form is built, so Finally can tell whether there is
        ' anything to close.
        Dim FRM_COM09_001 As FRM_COM09_001 = Nothing  '与信金額算出画面用
        Dim iniData = MyIniData

        ' Stays 0, so only the first row of the print info drives the output name and the preview
        ' settings.
        Dim noMeisaiPtn As Integer = 0
        Dim getDataCnt As Integer = 0
        Dim sheetId As Integer = 0

        Try
            ''カーソル制御
            Me.Cursor = Cursors.WaitCursor
            ' The progress form gets this form plus the get-data and set-data titles. It is kept
            ' on top while this form is disabled.
            FRM_COM09_001 = New FRM_COM09_001(Me, True, _
                                                            New String() {CSTR_COM09_001_GETDATA_TITLE, CSTR_COM09_001_SETDATA_TITLE} _
                                                           )
            ''
            FRM_COM09_001.TopMost = True
            ' Disabled for the whole run. Finally re-enables it on every path.
            Me.Enabled = False
            ''

            '操作ログ書き込み
            FK01.FK01_WriteOpeLog("印刷", Me.cboSyutuType.Text & _
                                  ", 伝票日付: " & Me.txtDenDay.Text & "以前, " & _
                                  "手形期日: " & Me.txtTegDay.Text & "以降")

            '==============================================
            '==  印刷状態チェック  振り分けは印刷処理で行う 
            '==============================================
            Dim blnPrinter As Boolean = False
            Dim strStatus As String = ""
            Dim strDefaultPrinter As String = ""

            ' Returns a printer name. When that is empty, strStatus is used as the printer name
            ' instead.
            strDefaultPrinter = Com02.Com02_CheckWanPrinter(Me.cboPrinter.SelectedItem.Text, strStatus, blnPrinter)

            If Not strDefaultPrinter = "" Then
                MyPrinterYosin = strDefaultPrinter
            Else
                strDefaultPrinter = strStatus
                MyPrinterYosin = strDefaultPrinter
                ''13.01.04(S)
                ''印刷前プレビュー選択時は、利用可能なプリンタがない場合でも
                ''処理継続とする
                If Me.chkPrintPrev.Checked = False And strDefaultPrinter = "" Then
                    ' With preview checked, an empty printer name does not stop the run. Without
                    ' preview, the run stops here and Finally restores the default printer, closes
                    ' the progress form and re-enables this form.
                    System.Windows.Forms.MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & vbCrLf & "プリンタを設定してください", "与信管理表", _
                    MessageBoxButtons.OK)
                    Exit Sub
                End If
                ''13.01.04(E)
            End If

            '' デフォルトプリンタ設定
            FK01.FK01_SetDefaultPrinter(strDefaultPrinter)

            ' ********************************************************************************
            '　チェック：ヘッダー
            ' ********************************************************************************
            If ChkHeaderInput() = False Then
                ' The default printer has already been switched at this point. This exit, and each
                ' one below, passes through Finally, which switches back to gstrDefaultPrinterNm.
                Exit Sub
            End If
            ' ********************************************************************************
            '　チェック：出力形式
            ' ********************************************************************************
            If ChkOutputInput() = False Then
                Exit Sub
            End If
            ' ********************************************************************************
            '　与信管理表データ取得
            ' ********************************************************************************
            If GetYosinData(FRM_COM09_001, getDataCnt) = False Then
                Exit Sub
            End If

            ' Tables(0) is WorkTable. With no rows an information message is shown and the run
            ' ends. Otherwise the row count plus 2 is kept, so 25 rows give 27.
            If _dataSet.Tables(0).Rows.Count = 0 Then
                MessageBox.Show(ERROR_GETDATA, CSTR_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            ' ********************************************************************************
            '　Excel 設定：最大件数の設定（印刷区分での判定用に設定）
            ' ********************************************************************************
            MyXlsDataMaxCnt = _dataSet.Tables(0).Rows.Count + 2

            ''カーソル制御
            Me.Cursor = Cursors.Default
            ' ********************************************************************************
            '　印刷情報の取得（取得は取引先ごと、作成は印刷種類ごと）
            ' ********************************************************************************
            MyPrintInfo = GetOutputInfo()

            '１帳票出力時
            MyOutputName = MyPrintInfo.Rows(noMeisaiPtn).Item("PrintKind").ToString

            ' ********************************************************************************
            '　帳票作成
            ' ********************************************************************************
            sheetId = 0
            ' Runs after the print info is fetched and the first row's PrintKind becomes the
            ' output name. The report is built into sheet 0 from the whole DataSet. If the print
            ' info has no rows, Rows(0) throws and the Catch reports it.
            If SetReport(FRM_COM09_001, _dataSet, sheetId) = False Then
                Exit Sub
            End If

            ''13.02.01(S)機能改善
            FRM_COM09_001.Close()
            ' The progress form is closed and set to Nothing here, so the Finally cleanup skips it
            ' and the preview does not open beneath it.
            FRM_COM09_001.Dispose()
            FRM_COM09_001.TopMost = False
            FRM_COM09_001 = Nothing
            ''13.02.01(E)

            '' プレビュー実行
            Me.Cursor = Cursors.WaitCursor

            ' Brings this form's window to the front before the preview opens.
            FK01.FK01_FncToTopGamen(Me.Handle, "")
            ' The caption, save name and printer name come from the first print info row. Using
            ' disposes the preview form whether it was shown or printed directly.
            Using prev As New FRM_COM01_Preview( _
                                        MyPrintInfo.Rows(noMeisaiPtn).Item("ViewCaption").ToString, _
                                        MyPrintInfo.Rows(noMeisaiPtn).Item("ViewSaveName").ToString, _
                                        MyPrintInfo.Rows(noMeisaiPtn).Item("PrintNm").ToString)
                ' The report sheet named 与信管理表 is taken from XlsxReport1 and handed to the
                ' preview.
                prev.SetDocument(XlsxReport1.GetDocument("与信管理表"))

                'PREVIEW画面表示ﾌﾗｸﾞで表示/直接印刷を切替
                If chkPrintPrev.Checked = True Then
                    ' Preview checked shows the modal preview owned by this form. Otherwise the
                    ' document goes to the printer without being shown.
                    prev.ShowDialog(Me)
                Else
                    prev.PrintDirect()
                End If
            End Using

        Catch ex As Exception

            Dim st As StackFrame = New StackTrace().GetFrame(1)
            ' This handler reports failures with the exclamation icon, while the others on this
            ' form use the error icon.
            SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, st)
        Finally

            '' デフォルトプリンタを元に戻す
            FK01.FK01_SetDefaultPrinter(FK01.gstrDefaultPrinterNm)
            '' 終了処理を行った最中にあれば クローズ処理を行ってあげる
            If Not FRM_COM09_001 Is Nothing Then
                ' Reached when an early exit or an exception left the progress form open.
                FRM_COM09_001.Close()
                FRM_COM09_001.Dispose()
                FRM_COM09_001 = Nothing
            End If
            ' Clear removes the rows of all four tables but keeps the tables themselves, so the
            ' table fields stay valid for the next F10.
            _dataSet.Clear()
            ' Setting Nothing clears printInfo through the setter, so the next run starts with the
            ' getter's empty table.
            MyPrintInfo = Nothing
            Me.Cursor = Cursors.Default
            ' Undoes the disabling done when the run started.
            Me.Enabled = True
        End Try
    End Sub

#End Region

End Class
