' Builds and tears down a data-entry form: the constructor resets member state, fills the static
' combos, defines the grid, checks report setup, reads the four permission flags and creates the
' data classes that share the main connection. Load then restores saved column widths and window
' placement from the program INI file, loads master lists, numbering, display settings and
' permission levels for linked screens, and picks the start mode from the permissions or from
' quick-edit startup parameters. Every setup step follows one convention: a non-zero or negative
' result exits early with text in w_MsgText, and the Finally block reports it. FormClosing asks
' before discarding input, writes placement and column widths back to the same INI keys, and
' returns focus to the calling window. The remaining handlers route the F4 key, the dropdown
' button and the full-width space to each control's own KeyDown handler, move focus on Enter, and
' enable the update button when a field reports a change.
Option Strict On
Option Explicit On

Imports FarPoint.Win.Spread
Imports System.ComponentModel
Imports GrapeCity.Win.Editors

Partial Public Class FRM_D31_001
    Inherits FRM_COM01_001

#Region "イベント - AfterBgwKick ＆ RaiseEvent"

    ''' <summary>
    ''' Gives outside code a way to fire AfterBgwKick with this form as the argument, because Visual
    ''' Basic only allows RaiseEvent inside the class that declares the event.
    ''' </summary>
    Public Sub RaiseEvent_AfterBgwKick()
        RaiseEvent AfterBgwKick(Me)
    End Sub
#End Region

    ''' <summary>
    ''' Member fields are reset before InitializeComponent, and the setup steps after it run in a
    ''' fixed order: combos, then grid styles, then the grid definition that uses those styles, then
    ''' the report program check. Each step returns non-zero to stop, and it leaves its reason in
    ''' w_MsgText.
    ''' </summary>
    Sub New()

        '----------------------------------------------------
        'Constで定義できない定数の初期化
        '----------------------------------------------------
        m_saveSpdWidth = True

        '----------------------------------------------------
        '変数の初期化
        '----------------------------------------------------
        m_curRow = -1
        ' -1 lies outside any valid row or column index, so no grid cell counts as current until
        ' one is entered.
        m_curCol = -1
        m_curEditor = Nothing
        m_SpdMouseDownFlg = False
        m_bCopyAddExMode = False
        m_bAutoDenpyoBox = False
        m_bEventPass = False
        m_bAutoUnload = False
        ' Zero means no calling window. Load stores the handle passed in the quick-edit
        ' parameters, and FormClosing brings that window to the front only when this value is
        ' non-zero.
        m_Yobidasimoto_Handle = 0
        m_IsSkip_GenkakeFl = False
        ' The list is created empty here, and Load fills it together with cboTuka through
        ' FK25_SetTukaLst.
        m_TukaLst = New List(Of MDL_FK25.gtypFK25Tuka) '(Add) 通貨
        m_MeisaiInput_HLineNo = Nothing '(Add) 付属 明細入力行番号
        m_MeisaiInput_JLineNo = Nothing '(Add) 従属 明細入力行番号
        m_bEventPass_cboNyuukaFl = False '(Add) 仕入フラグ(cboNyuukaFl)
        m_TaxLineOldData = New List(Of CLS_D31_Sir.gtypSirBd) '(Add) 消費税行 旧データ
        m_sZaikoSurFormat = ""
        m_sHinSyuCd_Zei = ""
        m_sKnskInitJigyouCd = ""
        m_sKaisyuCd = ""

        ' hdCtl_GotFocus copies this value back into grpHd.Height when the header is collapsed to
        ' 0. While this value is still 0, that restore changes nothing.
        m_grpHdHeight = 0 'タイトルメニュー追加
        m_WRFileChangeFl = False 'データ連携Ver1.0.4.4Add(sys)
        m_WRFileClearFl = False 'データ連携Ver1.0.4.4Add(sys)

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

        Dim w_MsgText As String = ""
        ' Exit Sub inside this Try still runs the Finally block, so every early exit that left a
        ' message ends at the message box below.
        Try

            '************************************
            '画面の初期設定
            '************************************
            '●フォームタイトル (フッダーとタイトルバー) 
            Me.Text = Me.lblFrmTitle.Text
            '●説明文設定
            Me.lblSetumei.Text = ""
            '●GcNumber、テキストボックスに適用するプロパティの設定
            SetNrmCtlProperty()

            '●COMBO、LIST の読み込み/設定
            If SetStaticCombo(w_MsgText) <> 0 Then Exit Sub
            '----------------------------------
            '明細関連の初期化
            '----------------------------------
            '●グリッドスタイルの生成
            If SpdMakeNamedStyle(w_MsgText) <> 0 Then Exit Sub
            '●グリッド初期定義
            If SetSpdInfo(w_MsgText) <> 0 Then Exit Sub

            '----------------------------------
            'クラス初期化
            '----------------------------------
            If MDL_FK30_WebReport.GetC12Program("D31", w_MsgText) <> 0 Then
                ' The report program lookup uses the fixed key "D31". A failure stops construction
                ' before the permissions and data classes are set up.
                Exit Sub
            End If

            '権限セット
            With m_Kengen
                ' All four flags are read with the same -1 argument. Load uses them to choose the
                ' start mode and to gate quick-edit.
                .Syokai = FK01.FK01_Kengen_CanSyokai(-1)
                .Add = FK01.FK01_Kengen_CanAdd(-1)
                .Edit = FK01.FK01_Kengen_CanEdit(-1)
                .Delete = FK01.FK01_Kengen_CanDelete(-1)
            End With

            ' Every data class below is built on the same gcnnMain connection.
            m_clsSir = New CLS_D31_Sir(gcnnMain)

            m_clsHtu = New CLS_D21_Htu(gcnnMain)
            m_clsJyu = New CLS_D06_Jyu(gcnnMain)

            m_clsSirsk = New CLS_M42_Sirsk(gcnnMain)
            m_clsKaisyu = New CLS_M23_Kaisyu(gcnnMain)

            titleMenu.Visible = True

            'タイトルメニュー
            Call SetMyTitleMenu()

        Catch ex As Exception

            ' Frame 0 of a StackTrace created here is this constructor. The message therefore ends
            ' with the form's type name followed by ".ctor".
            Dim oST As New StackTrace()
            Dim oSF As StackFrame = oST.GetFrame(0)
            w_MsgText = ex.Message & vbCrLf & vbCrLf & oSF.GetMethod().ReflectedType.ToString & vbCrLf & oSF.GetMethod().Name

        Finally

            ' Both failure paths end here: an exception, or a step that exited with a message.
            ' Setting DialogResult to Abort lets the code that opens the form detect the failed
            ' construction.
            If w_MsgText <> "" Then
                MessageBox.Show(w_MsgText, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If

        End Try

    End Sub

    'フォームロード (マスタ読込～各コントロールの初期化～初期モード設定)
    Private Sub FRM_D31_001_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        '----------------------------------------------------
        'スタートアップ
        '----------------------------------------------------

        Dim w_RecCnt As Integer
        Dim w_MsgText As String = ""
        Dim w_TmpStr As String = ""
        ' This flag becomes True only after the start mode is chosen. Any earlier exit leaves it
        ' False, which sends the form into InitErr in the Finally block.
        Dim w_bLoadOk As Boolean = False
        ' FK25_SetTukaLst fills this with the index of the default currency. -1 is handled below
        ' as a fatal setup error.
        Dim w_nTukaDefIndex As Integer

        Try

            '起動中プログラム情報の更新
            w_RecCnt = FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, w_MsgText)
            ' Only a negative result stops the load here, whereas the shortcut step below stops on
            ' any non-zero result.
            If w_RecCnt < 0 Then Exit Sub

            'ショートカットキーの設定
            w_RecCnt = SetShortcutsAll(w_MsgText)
            If w_RecCnt <> 0 Then Exit Sub

            'スプレッドの列幅 読込
            w_RecCnt = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "spdWidth", w_TmpStr) 'FW対応【170811】
            ' The INI value is a comma-separated list of widths in column order. For example,
            ' "80,120,," on a three-column sheet sets column 0 to 80 and column 1 to 120, and
            ' column 2 keeps its designer width because "" fails IsNumeric. Extra entries beyond
            ' ColumnCount are ignored.
            If w_RecCnt = 0 Then
                Dim w_Str() As String = w_TmpStr.Split(CChar(","))
                For lngCnt As Integer = 0 To Me.spd1.ActiveSheet.ColumnCount - 1
                    If lngCnt <= w_Str.Count - 1 AndAlso IsNumeric(w_Str(lngCnt)) = True Then
                        Me.spd1.ActiveSheet.Columns(lngCnt).Width = CInt(w_Str(lngCnt))
                    End If
                Next lngCnt
            End If

            '----------------------------------------------------
            '環境読込
            '----------------------------------------------------

            ' 課税区分情報の取得
            '-------------------------------
            w_RecCnt = MDL_FK14.FK14_SetKazeiInfo(m_KazeiAll, w_MsgText)
            ' 0 continues and 15 gets its own message. Any other result exits with the message the
            ' call left in w_MsgText.
            Select Case w_RecCnt
                Case 0
                Case 15
                    w_MsgText = "システムエラーです。" & vbCrLf & "（課税区分マスタのデータが空です。）"
                    Exit Sub
                Case Else
                    Exit Sub
            End Select

            '-------------------------------
            ' 通貨マスタのデータの取得
            '-------------------------------
            w_RecCnt = MDL_FK25.FK25_SetTukaLst(m_TukaLst, w_nTukaDefIndex, w_MsgText, cboTuka) '通貨コンボ
            Select Case w_RecCnt
                Case 0
                    ' A successful load with no default currency index is still fatal, and the
                    ' message reports the yen record as deleted.
                    If w_nTukaDefIndex = -1 Then
                        w_MsgText = "システムエラーです。" & vbCrLf & "（通貨マスタの日本円のデータが削除されています。）"
                        Exit Sub
                    End If
                Case 15
                    w_MsgText = "システムエラーです。" & vbCrLf & "（通貨マスタのデータが空です。）"
                    Exit Sub
                Case Else
                    Exit Sub
            End Select

            ' 伝区マスタのデータの取得
            '-------------------------------
            w_RecCnt = FK07.FK07_SetDenkuLst("1", m_DenkuSir, cboEditor_Denku, w_MsgText, 1, "", False)

            ' The slip-category list is filled into cboEditor_Denku, and the same 0 / 15 / other
            ' result handling applies.
            Select Case w_RecCnt
                Case 0
                Case 15
                    w_MsgText = "システムエラーです。" & vbCrLf & "（伝区マスタのデータが不足しています。）"
                    Exit Sub
                Case Else
                    Exit Sub
            End Select

            '----------------------------------------------------
            'その他初期化
            '----------------------------------------------------

            w_RecCnt = FK02.FK02_Search_Hin(FK01.gunyZEI_CD, False, FK02.FK02Siyokbn.SiyoAll, "", "", "", 0, 0, 0, "", 0, 0, 0, 0)
            ' A result of 0 stores the purchase item-type code of the tax item. A positive result
            ' leaves m_sHinSyuCd_Zei as the empty string set in the constructor, and loading
            ' continues. Only a negative result stops.
            If w_RecCnt = 0 Then
                m_sHinSyuCd_Zei = FK02.gusrFK02_Hin.HIN_SYU_CD_SIR
            ElseIf w_RecCnt < 0 Then
                Exit Sub
            End If

            ' The item-type, unit, remark and tax-category lists below stop the load only on a
            ' negative result.
            w_RecCnt = FK07.FK07_SetHinsyuLst("1", m_Hinsyu, cboEditor_Hinsyu, w_MsgText, "", True)
            If w_RecCnt < 0 Then Exit Sub

            w_RecCnt = FK07.FK07_SetTaniLst(m_Tani, cboEditor_Tani, w_MsgText, "", True)
            If w_RecCnt < 0 Then Exit Sub

            w_RecCnt = FK07.FK07_SetBikouLst(m_Bikou, cboEditor_Bikou, w_MsgText, "", True)
            If w_RecCnt < 0 Then Exit Sub

            '課税区分リストの設定
            w_RecCnt = FK07.FK07_SetKazeiLst(FKDef.genmZeibun.Sir, m_KazeiSir, cboEditor_Kazei, w_MsgText, False)
            If w_RecCnt < 0 Then Exit Sub

            '■基準日付の初期化
            With m_KjnDate
                ' The start-up date comes from the server clock rather than the client's clock,
                ' and the default slip date starts equal to it.
                .Initialize()
                '起動時のシステム日付
                .StartUpSysYmd = FK01.gcnnMain.GetSvrTime(True)
                '伝票日付のデフォルト値
                .DefaultDenYmd = .StartUpSysYmd
            End With

            'ブレイク用の変数の初期化
            m_PreVal.Initialize()

            'ファンクションキー制御用の変数の初期化
            m_GamenKyoka.Initialize()

            'ログイン事業部を初期事業部とする場合
            If gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                ' For any other setting value, m_sKnskInitJigyouCd keeps the empty string set in
                ' the constructor.
                m_sKnskInitJigyouCd = gstrInpJigyou
            End If

            '採番情報の取得
            With m_Saiban
                ' Numbering is fetched for the start-up server date, and it fills the method, data
                ' number, slip number and number range fields of m_Saiban.
                w_RecCnt = FK01.FK01_GetSaiban(False, "1", m_KjnDate.StartUpSysYmd _
                                , .SAIBANHOU, .DATA_NO, .DEN_NO, w_MsgText, .MIN_NO, .MAX_NO)
            End With

            If w_RecCnt <> 0 Then Exit Sub

            '全ファンクション用コントロールの設定(PG個別)
            '====================================
            w_RecCnt = DispSetting_By_DenpyoKinou(w_MsgText)
            If w_RecCnt <> 0 Then Exit Sub

            '表示設定によるスキップ設定
            '====================================
            w_RecCnt = SkipSetting_By_C11_KOUMOKU(w_MsgText)
            If w_RecCnt <> 0 Then Exit Sub


            '2016/02/19 追加 begin データ連携（統合開発WRの対応）
            Me.spd1_Main.RowCount = 0
            '2016/02/19 追加 end データ連携（統合開発WRの対応）

            '●運用設定から内部変数設定
            MDL_Main.g_Settei.Initialize()
            ' The order matters: g_Settei is reset, then ReadUnyo_Settei fills it, and only then
            ' are the display and font-size settings applied from it.
            Call ReadUnyo_Settei()
            Call ChangeFromSettei_Hyoji()
            Call ChangeFromSettei_FontSize(MDL_Main.g_Settei.FromFontSize)

            'コントロール配置
            '-------------------------------------------
            w_RecCnt = ShrinkHeaderPanel(w_MsgText)
            If w_RecCnt <> 0 Then Exit Sub
            ' Both panels stay hidden after the header panel is shrunk. Nothing in this file shows
            ' them again.
            grpHd.Visible = False
            grpBd.Visible = False

            'スプレッドの初期化
            '------------------------------
            w_RecCnt = SpdInitialize(w_MsgText)
            If w_RecCnt <> 0 Then Exit Sub

            '現掛区分は非表示
            lblGenkakeFl_Title.Visible = False
            ' The panel is both disabled and hidden, so neither the mouse nor Tab can reach its
            ' radio buttons.
            With pnlGenkakeFl
                .Enabled = False
                .Visible = False
            End With

            '画面位置復元
            '============
            w_RecCnt = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", w_TmpStr) 'FW対応【170811】
            ' A saved Minimized state is ignored, so the form opens with its default placement. A
            ' saved Maximized state only maximizes the form and reads no coordinates. Any other
            ' state applies Left, Top, Width and Height one at a time, each only if its key exists
            ' and is numeric. For example, "2" maximizes the form, while "0" with only
            ' "GamenLeft=100" saved moves the form to x=100 and keeps its default size.
            If w_RecCnt = 0 AndAlso IsNumeric(w_TmpStr) Then
                Dim w_WindowState As Integer = CInt(w_TmpStr)
                If w_WindowState <> FormWindowState.Minimized Then
                    If w_WindowState = FormWindowState.Maximized Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Dim w_Left As Integer = 0
                        Dim w_Top As Integer = 0
                        Dim w_Width As Integer = 0
                        Dim w_Height As Integer = 0
                        w_RecCnt = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", w_TmpStr) 'FW対応【170811】
                        If w_RecCnt = 0 AndAlso IsNumeric(w_TmpStr) Then
                            w_Left = CInt(w_TmpStr)
                            Me.Left = w_Left 'FW対応【170811】
                        End If
                        w_RecCnt = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", w_TmpStr) 'FW対応【170811】
                        If w_RecCnt = 0 AndAlso IsNumeric(w_TmpStr) Then
                            w_Top = CInt(w_TmpStr)
                            Me.Top = w_Top 'FW対応【170811】
                        End If
                        w_RecCnt = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", w_TmpStr) 'FW対応【170811】
                        If w_RecCnt = 0 AndAlso IsNumeric(w_TmpStr) Then
                            w_Width = CInt(w_TmpStr)
                            Me.Width = w_Width 'FW対応【170811】
                        End If
                        w_RecCnt = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", w_TmpStr) 'FW対応【170811】
                        If w_RecCnt = 0 AndAlso IsNumeric(w_TmpStr) Then
                            w_Height = CInt(w_TmpStr)
                            Me.Height = w_Height 'FW対応【170811】
                        End If
                    End If
                End If
            End If

            ' Permission levels are read for five related programs for the input user, and each
            ' result is stored in its own m_nKyokaKbn_ field. Any non-zero result stops the load.
            w_RecCnt = FK01.FK01_GetKengen(C_HTUDSP_PGID, FK01.gstrInpMan, m_nKyokaKbn_HtuDsp, w_MsgText)
            If w_RecCnt <> 0 Then Exit Sub
            w_RecCnt = FK01.FK01_GetKengen(C_JYUDSP_PGID, FK01.gstrInpMan, m_nKyokaKbn_JyuDsp, w_MsgText)
            If w_RecCnt <> 0 Then Exit Sub
            w_RecCnt = FK01.FK01_GetKengen(C_SIRMST_PGID, FK01.gstrInpMan, m_nKyokaKbn_SirMst, w_MsgText)
            If w_RecCnt <> 0 Then Exit Sub
            w_RecCnt = FK01.FK01_GetKengen(C_HINMST_PGID, FK01.gstrInpMan, m_nKyokaKbn_HinMst, w_MsgText)
            If w_RecCnt <> 0 Then Exit Sub
            w_RecCnt = FK01.FK01_GetKengen(C_NYULST_PGID, FK01.gstrInpMan, m_nKyokaKbn_NhnLst, w_MsgText)
            If w_RecCnt <> 0 Then Exit Sub

            '-------------------------------------------
            m_Target.Initialize()
            ' The header fields and the supplier, payee and closing-date states are reset so that
            ' no data is left over before the start mode is applied.
            txtDenNo.Text = ""
            txtHtuNo.Text = ""
            txtJyuNo.Text = ""

            txtSirskCd.Text = ""
            m_Sirsk.Initialize(False)

            ' 締日チェック用変数の初期化
            '-------------------------------
            m_SimeYmdChkArgs.Initialize()

            m_Sihsk.Initialize(False)
            m_sKaisyuCd = ""

            txtSirskNm1.Text = ""
            txtSirskNm2.Text = ""

            '(Add) 標準 2015/07/31 debug
            SetSelectedIndex_CboTaxProcFl(FKDef.genmTaxProcFl.SeiqSoto)

            'データ連携Ver1.0.4.7Add(sys)
            '***************************************************
            If FK01.gstrAddParam.Length = 4 AndAlso IsNumeric(FK01.gstrAddParam(1)) AndAlso FK01.gstrAddParam(2) = "即時修正" AndAlso IsNumeric(FK01.gstrAddParam(3)) AndAlso (m_Kengen.Edit Or m_Kengen.Syokai) Then

                ' Quick-edit starts only with exactly four parameters, where index 1 is a numeric
                ' window handle, index 2 equals the fixed mode text, index 3 is numeric, and the
                ' user has edit or view permission. The handle is kept for FormClosing, and index
                ' 3 is passed as a number to SubModeQuickEdit_2. Otherwise the first matching
                ' permission wins, in this order: add, then edit or view, then delete.
                m_Yobidasimoto_Handle = CInt(FK01.gstrAddParam(1))
                Call SubModeQuickEdit_2(CInt(FK01.gstrAddParam(3)), MyMode.Edit_2)
                'データ連携Ver1.0.4.7EndAdd(sys)
                '***************************************************

            ElseIf m_Kengen.Add Then
                Call SubModeAdd_1()
            ElseIf m_Kengen.Edit Or m_Kengen.Syokai Then
                Call SubModeEdit_1(MyMode.Edit_1)
            ElseIf m_Kengen.Delete Then
                Call SubModeEdit_1(MyMode.Delete_1)
            Else
                w_MsgText = "この画面の操作権限がありません。"
                Exit Sub
            End If

            ' This line is reached only after every step above has succeeded and a start mode has
            ' been entered.
            w_bLoadOk = True

        Catch ex As Exception

            Dim oST As New StackTrace()
            Dim oSF As StackFrame = oST.GetFrame(0)
            w_MsgText = ex.Message & vbCrLf & vbCrLf & oSF.GetMethod().ReflectedType.ToString & vbCrLf & oSF.GetMethod().Name

        Finally

            ' InitErr is set on any failed load, even when the failed call left no message.
            ' Me.Show before the message box puts the form on screen behind the message.
            If Not w_bLoadOk Then
                Call SubChangeMode(MyMode.InitErr)
            End If
            If w_MsgText <> "" Then
                Me.Show()
                MessageBox.Show(w_MsgText, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    'フォームの有効/無効切替 (カーソル・処理中表示)
    Private Sub FRM_D31_001_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.EnabledChanged

        ' Code that disables the form therefore gets a wait cursor and the progress animation for
        ' free, and re-enabling the form removes both.
        If Me.Enabled = True Then
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
        Else
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()
        End If

    End Sub

    'フォームクロージング (画面位置/幅記録～終了処理)
    Private Sub FRM_D31_001_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Dim w_MsgText As String = ""

        ' The confirmation appears only in the Add_2, Edit_2 and QuickEditWithAutoUnload modes,
        ' and only when F5 is enabled and auto-unload is off. Answering anything but Yes cancels
        ' the close before any settings are written. Closes from other modes skip the question.
        Select Case m_Mode
            Case MyMode.Add_2, MyMode.Edit_2, MyMode.QuickEditWithAutoUnload

                '入力内容を破棄して、終了するか確認する
                '------------------------------------------------
                If btnF5.Enabled = True And m_bAutoUnload = False Then  'F5(登録)が有効であり、且つ自動終了フラグがFalseの場合
                    If MessageBox.Show("入力内容を破棄して、終了してもよろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
                        e.Cancel = True
                        Exit Sub
                    End If
                End If

        End Select


        ' The empty Catch lets the form close even when logging or an INI write fails. Any writes
        ' after the failing one are skipped.
        Try

            '操作履歴の保存
            Call FK01.FK01_WriteOpeLog("終了", "")

            'データ連携Ver1.0.4.1Add(sys)-----------------------------------------
            FK03Sir.EndSansyo()
            'データ連携Ver1.0.4.1EndAdd(sys)--------------------------------------

            '画面位置の書込
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(CInt(Me.WindowState))) 'FW対応【170811】
            ' When the form is maximized, these coordinates are still written, but Load ignores
            ' them because WindowState takes priority there.
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left)) 'FW対応【170811】
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top)) 'FW対応【170811】
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width)) 'FW対応【170811】
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height)) 'FW対応【170811】

            'スプレッドの列幅 書込
            If m_saveSpdWidth Then
                ' This produces "w0,w1,...," with a trailing comma, which the split-and-IsNumeric
                ' loop in Load tolerates.
                Dim w_WriteStr As String = ""
                For i As Integer = 0 To Me.spd1.ActiveSheet.ColumnCount - 1
                    w_WriteStr += CStr(Me.spd1.ActiveSheet.Columns(i).Width) & ","
                Next i
                Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "spdWidth", w_WriteStr) 'FW対応【170811】
            End If

            If m_Yobidasimoto_Handle <> 0 Then
                ' The caller's window comes back to the front only for forms started in quick-edit
                ' mode, which is the only path that sets the handle.
                Call FK01.FK01_FncToTopGamenEx(CType(m_Yobidasimoto_Handle, IntPtr), w_MsgText) 'FW対応【170811】
            End If

        Catch ex As Exception

        End Try

    End Sub

#Region "イベント - F4 押下時処理"
    Private Sub NrmCtrl_DropDownOpening(sender As Object, e As DropDownOpeningEventArgs) _
        Handles txtTanCd.DropDownOpening _
              , txtChokusoCd.DropDownOpening, txtSirskCd.DropDownOpening _
              , txtDenNo.DropDownOpening, txtJyuNo.DropDownOpening, txtHtuNo.DropDownOpening _
              , txtTekiCd.DropDownOpening, txtZeiSum.DropDownOpening

        ' The control's own dropdown never opens. Instead, a synthetic F4 KeyDown goes to that
        ' control's handler, so the dropdown button and the F4 key share one path.
        e.Cancel = True

        Dim w_KeyEvent As KeyEventArgs = New KeyEventArgs(Keys.F4)

        ' Dispatch is by control Name. A handled control with no matching Case would do nothing
        ' beyond cancelling its dropdown.
        Select Case CType(sender, Control).Name

            Case txtDenNo.Name
                txtDenNo_KeyDown(sender, w_KeyEvent)

            Case txtSirskCd.Name
                txtSirskCd_KeyDown(sender, w_KeyEvent)

            Case txtHtuNo.Name
                txtHtuNo_KeyDown(sender, w_KeyEvent)

            Case txtJyuNo.Name
                txtJyuNo_KeyDown(sender, w_KeyEvent)

            Case txtTanCd.Name         '担当者一覧
                txtTanCd_KeyDown(sender, w_KeyEvent)

            Case txtChokusoCd.Name     '直送先検索
                txtChokusoCd_KeyDown(sender, w_KeyEvent)

            Case txtTekiCd.Name
                txtTekiCd_KeyDown(sender, w_KeyEvent)

            Case txtZeiSum.Name 'データ連携Ver1.0.4.3Add(sys)
                txtZeiSum_KeyDown(sender, w_KeyEvent)

        End Select

    End Sub
#End Region

    Private Sub NrmCtl_GotFocus(ByVal sender As Object, ByVal e As EventArgs) _
        Handles btnF5.GotFocus, btnF9.GotFocus, btnF6.GotFocus, btnF10.GotFocus, btnF12.GotFocus, btnF7.GotFocus, btnF11.GotFocus, btnF8.GotFocus, txtDenYmd.GotFocus, txtSirskCd.GotFocus _
                , txtTanCd.GotFocus, txtChokusoCd.GotFocus, txtSirskNm2.GotFocus, txtSirskNm1.GotFocus, txtChokusoNm1.GotFocus, txtAdr1.GotFocus, txtZeiSum.GotFocus _
                , txtAdr2.GotFocus, txtChokusoNm2.GotFocus, txtPostNo.GotFocus, txtTelNo.GotFocus, txtTikuCd.GotFocus _
                , txtTekiCd.GotFocus, txtTekiNm1.GotFocus, txtTekiNm2.GotFocus, btnMemo.GotFocus _
                , txtSimeYmd.GotFocus, txtKenmei.GotFocus, chkKeijoFl.GotFocus, pnlGenkakeFl.Enter _
                , cboTaxProcFl.GotFocus, txtFaxNo.GotFocus, txtGotantou.GotFocus, txtDenNo.GotFocus, txtJyuNo.GotFocus, txtHtuNo.GotFocus _
                , btnShipVia.GotFocus, cboTuka.GotFocus, txtRate.GotFocus, txtAdr3.GotFocus, txtAdr4.GotFocus _
                , lblFilePath.GotFocus, chkDenchoUpload.GotFocus

        ' The two -1 arguments pass no grid row or column, since these are non-grid controls.
        ShowSetumei(CType(sender, Control).Name, -1, -1)

        ' 日付コントロールの選択位置設定
        If TypeName(sender) = "Ctl_GcColorDate" Then
            ' When a date is present, focus selects two characters starting at index 4. An empty
            ' date keeps the control's default caret.
            With DirectCast(sender, Ctl_GcColorDate)
                If Not IsNothing(.Value) Then
                    .SelectionStart = 4
                    .SelectionLength = 2
                End If
            End With
        End If

    End Sub
    '2016/02/29 データ連携（統合開発WRの対応）
    Private Sub hdCtl_GotFocus(ByVal sender As Object, ByVal e As EventArgs) _
        Handles txtDenYmd.GotFocus, txtSimeYmd.GotFocus, txtChokusoCd.GotFocus, txtTanCd.GotFocus, txtChokusoNm1.GotFocus, txtAdr1.GotFocus _
                , txtAdr2.GotFocus, txtChokusoNm2.GotFocus, txtPostNo.GotFocus, txtTelNo.GotFocus, txtTikuCd.GotFocus _
                , txtTekiCd.GotFocus, txtTekiNm1.GotFocus, txtTekiNm2.GotFocus, btnMemo.GotFocus _
                , txtKenmei.GotFocus, chkKeijoFl.GotFocus, pnlGenkakeFl.Enter _
                , txtFaxNo.GotFocus, txtGotantou.GotFocus _
                , btnShipVia.GotFocus, cboTuka.GotFocus, txtRate.GotFocus, txtAdr3.GotFocus, txtAdr4.GotFocus _
                , chkDenchoUpload.GotFocus

        'タイトルメニュー
        If grpHd.Visible = True AndAlso grpHd.Height = 0 Then
            ' If the header was collapsed to zero height, focusing any header control expands it
            ' again to the stored height.
            grpHd.Height = m_grpHdHeight
        End If

    End Sub

#Region "イベント - 入力値チェック用 WillChange / Validating 系"
    Private Sub NrmCtl_ModifiedChanged(sender As Object, e As EventArgs) _
        Handles txtDenYmd.ModifiedChanged, txtSimeYmd.ModifiedChanged, txtTanCd.ModifiedChanged _
            , txtChokusoCd.ModifiedChanged, txtSirskCd.ModifiedChanged, txtChokusoNm1.ModifiedChanged _
            , txtAdr2.ModifiedChanged, txtAdr1.ModifiedChanged, txtChokusoNm2.ModifiedChanged _
            , txtPostNo.ModifiedChanged, txtTelNo.ModifiedChanged, txtTikuCd.ModifiedChanged _
            , txtTekiCd.ModifiedChanged, txtTekiNm1.ModifiedChanged, txtTekiNm2.ModifiedChanged _
            , txtZeiSum.ModifiedChanged, txtKenmei.ModifiedChanged, cboTaxProcFl.ModifiedChanged _
            , txtFaxNo.ModifiedChanged, txtSirskNm2.ModifiedChanged _
            , txtSirskNm1.ModifiedChanged, txtGotantou.ModifiedChanged, txtDenNo.ModifiedChanged _
            , txtJyuNo.ModifiedChanged, txtHtuNo.ModifiedChanged, cboTuka.ModifiedChanged _
            , txtRate.ModifiedChanged, txtAdr3.ModifiedChanged, txtAdr4.ModifiedChanged

        Dim w_bModified As Boolean = False

        ' Modified is read through each concrete control type. A sender type not listed here
        ' leaves the flag False, so its edits would not enable the update button.
        Select Case TypeName(sender)
            Case "Ctl_GcColorText"
                w_bModified = DirectCast(sender, Ctl_GcColorText).Modified
            Case "Ctl_GcColorNum"
                w_bModified = DirectCast(sender, Ctl_GcColorNum).Modified
            Case "Ctl_GcColorDate"
                w_bModified = DirectCast(sender, Ctl_GcColorDate).Modified
            Case "Ctl_GcColorCombo"
                w_bModified = DirectCast(sender, Ctl_GcColorCombo).Modified
            Case "Ctl_GcCdBox"
                w_bModified = DirectCast(sender, Ctl_GcCdBox).Modified
        End Select

        If w_bModified Then
            ' This handler only ever enables the update button and never turns it back off.
            ChangeKosinBtnStateToCanUse()
        End If

    End Sub

    Private Sub NrmCtl_KeyDown(sender As Object, e As KeyEventArgs) _
        Handles txtDenYmd.KeyDown, txtSimeYmd.KeyDown, txtSirskNm2.KeyDown, txtSirskNm1.KeyDown _
                  , txtChokusoNm1.KeyDown, txtAdr2.KeyDown, txtAdr1.KeyDown _
                  , txtChokusoNm2.KeyDown, txtPostNo.KeyDown, txtTelNo.KeyDown _
                  , txtTikuCd.KeyDown, txtTekiNm1.KeyDown, txtTekiNm2.KeyDown, btnMemo.KeyDown _
                  , txtZeiSum.KeyDown, txtKenmei.KeyDown, chkKeijoFl.KeyDown _
                  , radGenkakeFl_Mae.KeyDown, radGenkakeFl_Cash.KeyDown, radGenkakeFl_Kake.KeyDown _
                  , txtFaxNo.KeyDown, txtGotantou.KeyDown _
                  , btnShipVia.KeyDown, cboTuka.KeyDown, txtRate.KeyDown, txtAdr3.KeyDown, txtAdr4.KeyDown _
                  , chkDenchoUpload.KeyDown

        'F4キーでドロップダウンおよび、詳細画面が開いている場合
        If CtlDef.GetCustomControlIsDroppedDown(sender) = True Then
            ' While a dropdown or detail view is open, Enter is left to that control instead of
            ' moving focus.
            Exit Sub
        End If

        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                ' Enter moves forward through the controls and Shift+Enter moves backward. Handled
                ' stops the default Enter processing.
                Call Com09.SetFocusToNextControl(Me, CType(sender, Control), Not e.Shift, CType(sender, Control).TabStop, True)
        End Select

    End Sub

    Private Sub txtNrmCtrl_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) _
        Handles txtSirskCd.KeyPress, txtTanCd.KeyPress, txtChokusoCd.KeyPress, txtHtuNo.KeyPress, txtJyuNo.KeyPress _
                 , txtTekiCd.KeyPress, txtZeiSum.KeyPress

        ' A full-width space typed into these code boxes is swallowed and forwarded as a Space
        ' KeyDown to the control's own handler, so it triggers the same action as a half-width
        ' space.
        If CStr(e.KeyChar) = "　" Then
            e.Handled = True
            Dim w_KeyEvent As KeyEventArgs = New KeyEventArgs(Keys.Space)

            Select Case CType(sender, Control).Name
                Case txtHtuNo.Name
                    txtHtuNo_KeyDown(sender, w_KeyEvent)
                Case txtJyuNo.Name
                    txtJyuNo_KeyDown(sender, w_KeyEvent)
                Case txtSirskCd.Name
                    txtSirskCd_KeyDown(sender, w_KeyEvent)
                Case txtTanCd.Name
                    txtTanCd_KeyDown(sender, w_KeyEvent)
                Case txtChokusoCd.Name
                    txtChokusoCd_KeyDown(sender, w_KeyEvent)
                Case txtTekiCd.Name
                    txtTekiCd_KeyDown(sender, w_KeyEvent)
                Case txtZeiSum.Name 'データ連携Ver1.0.4.3Add(sys)
                    txtZeiSum_KeyDown(sender, w_KeyEvent)
            End Select
        End If

    End Sub

    'データ連携Ver1.0.3.6Add(sys)
    Private Sub txtNrmCtl_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
        Handles txtChokusoNm1.Validating, txtAdr2.Validating, txtAdr1.Validating, txtChokusoNm2.Validating _
        , txtPostNo.Validating, txtTelNo.Validating, txtTekiNm1.Validating, txtTekiNm2.Validating, txtKenmei.Validating _
        , txtFaxNo.Validating, txtSirskNm2.Validating, txtSirskNm1.Validating, txtGotantou.Validating, txtAdr3.Validating, txtAdr4.Validating
        ' Leading and trailing blanks are removed when focus leaves the box. DirectCast assumes
        ' every handled sender is a GcTextBox.
        Dim w_txt As GcTextBox = DirectCast(sender, GcTextBox)
        w_txt.Text = w_txt.Text.Trim()
    End Sub
    'データ連携Ver1.0.3.6Add(sys)

#End Region

#Region "イベント - COMBO入力参照設定"

    Private Sub cboUnEditableFirstBlank_KeyDown(sender As Object, e As KeyEventArgs) _
        Handles cboEditor_Hinsyu.KeyDown

        'F4キーでドロップダウンおよび、詳細画面が開いている場合
        If CtlDef.GetCustomControlIsDroppedDown(sender) = True Then
            Exit Sub
        End If

        Select Case e.KeyCode

            Case Keys.Back, Keys.Delete
                e.Handled = True

                With DirectCast(sender, Ctl_GcColorCombo)
                    ' The reset happens only on an enabled, editable combo that is not already at
                    ' index 0. Repeated presses therefore mark Modified only once.
                    If .Enabled = True AndAlso .ReadOnly = False AndAlso .SelectedIndex <> 0 Then
                        .SelectedIndex = 0
                        .Modified = True
                    End If
                End With

        End Select

    End Sub

#End Region
End Class
