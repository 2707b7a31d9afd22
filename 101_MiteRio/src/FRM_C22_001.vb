''' <summary>
''' Imports delimited text files of four slip kinds (受注, 売上, 発注, 仕入) through per-kind modules, and
''' deletes earlier imported slips of a chosen kind by import-date range and optional slip number.
''' The constructor checks permission and creates the shared SlipImportHelpers data classes; Load
''' restores window layout, loads item definitions and reads saved options from the ini file. Import
''' and delete handlers validate input, disable the form, call the matching module and map its
''' return code into m_TorikomiResult. They then end in SubAfterImportBtn, which re-enables the form
''' and shows logs and messages. Options and one file path per kind are saved on closing.
''' </summary>
Public Class FRM_C22_001

    Private Const C_ERRLOG_FILENAME As String = "伝票インポートエラー"
    Private Const C_ERRLOG_FILENAME_DELETE As String = "インポートデータ削除エラー"
    Private Const C_JIKKOLOG_FILENAME As String = "データインポート実行ログ"

    ''' <summary>
    ''' Current screen mode. It starts at the enum default 0, which is MyMode.InitErr, until Load
    ''' reaches SubChangeMode(MyMode.Init), and FormClosing saves ini options only in Init mode.
    ''' </summary>
    Private m_mode As MyMode
    ''' <summary>
    ''' Outcome of the latest import or delete. Each run resets it with Initialize, the run fills
    ''' Result, counts and ErrMsg, and SubAfterImportBtn reads it to decide which log and messages
    ''' to show.
    ''' </summary>
    Private m_TorikomiResult As typTorikomiResult
    ''' <summary>
    ''' Reset before each module call; SubAfterImportBtn shows its ErrMsg when that text is not
    ''' empty.
    ''' </summary>
    Private m_BgKick As typBgKickInfo
    ''' <summary>
    ''' Error log path for the latest run: beside the input file for imports, under
    ''' FK01.gstrMyLogDirNm for deletes. SubAfterImportBtn opens it in Notepad when the result is
    ''' DataErr or OkWarning.
    ''' </summary>
    Private m_sErrLogFullPath As String = ""
    ''' <summary>
    ''' Path of the 未処理伝票 file, built beside the input file in btnImport_Click and passed to the
    ''' import modules.
    ''' </summary>
    Private m_sErrImportFullPath As String = ""
    ''' <summary>
    ''' The import radio selected last, whose Tag indexes m_filePath. It is used to save the text
    ''' box path before switching kinds or closing.
    ''' </summary>
    Private m_prevRad As System.Windows.Forms.RadioButton = Nothing
    ''' <summary>
    ''' One remembered input path per import kind, indexed by the radio's Tag (0 to 3). ReadIni
    ''' loads it and WriteIni saves it under FilePath_Jyu, FilePath_Uri, FilePath_Htu and
    ''' FilePath_Sir.
    ''' </summary>
    Private m_filePath(enmTaisyo.EndList - 1) As String
    ''' <summary>
    ''' Import-kind radio buttons. The position in this array is the value GetSelectedTaisyo casts
    ''' to enmTaisyo and WriteIni saves as SelectedDenpyo.
    ''' </summary>
    Private m_RadSyori(enmTaisyo.EndList - 1) As System.Windows.Forms.RadioButton

    ''' <summary>
    ''' Builds the form and prepares shared state before Load runs. Any failure, including a refused
    ''' permission check, is reported by the Finally block, which shows the message and sets
    ''' DialogResult to Abort. On a permission refusal the data-class and radio setup below is
    ''' skipped.
    ''' </summary>
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化処理を追加します。
        Dim strErrMsg As String = ""

        Try
            ' The title label's text is reused as the window caption.
            Me.Text = lblFrmTitle.Text
            '----------------------------------------------------------------
            'キーデータ有効・無効コントロール抽出し、ドラッグアンドドロップ許可プロパティを設定
            '----------------------------------------------------------------
            InitChildCtrlAllowDrop(Me.pnlImport)
            ' Both panels are walked recursively, so side-button editors inside nested Panels or
            ' GroupBoxes also accept drops.
            InitChildCtrlAllowDrop(Me.pnlDelete)

            '権限チェック
            If FK01.FK01_Kengen_CanExecute(-1) = False Then
                strErrMsg = "伝票インポートの実行権限がありません。"
                Exit Try
            End If

            ' Each data class is built on the shared FK01.gcnnMain connection and stored in
            ' SlipImportHelpers. The import modules and the delete procedures below (through
            ' g_clsJyu.m_Joken and the like) reach them there, so they must exist before any
            ' button handler runs.
            SlipImportHelpers.g_clsToksk = New CLS_M32_Toksk(FK01.gcnnMain)   '取引先クラス初期処理
            SlipImportHelpers.g_clsSirsk = New CLS_M42_Sirsk(FK01.gcnnMain)   '仕入先クラス初期処理
            SlipImportHelpers.g_clsTan = New CLS_M29_Tanto(FK01.gcnnMain)   '担当者クラス初期処理
            SlipImportHelpers.g_clsHin = New CLS_M52_Hin(FK01.gcnnMain)     '品種マスタクラス初期処理
            SlipImportHelpers.g_clsJyu = New CLS_D06_Jyu(FK01.gcnnMain)     '受注クラス初期処理
            SlipImportHelpers.g_clsUri = New CLS_D11_Uri(FK01.gcnnMain)     '売上クラス初期処理
            SlipImportHelpers.g_clsHtu = New CLS_D21_Htu(FK01.gcnnMain)     '発注クラス初期処理
            SlipImportHelpers.g_clsSir = New CLS_D31_Sir(FK01.gcnnMain)     '仕入クラス初期処理
            SlipImportHelpers.g_clsKaisyu = New CLS_M23_Kaisyu(FK01.gcnnMain)     '回収条件クラス初期処理
            SlipImportHelpers.g_clsKazei = New CLS_M01_Kazei(FK01.gcnnMain)     '課税区分クラス初期処理
            SlipImportHelpers.g_clsHinSyu = New ProductTypeRepository(FK01.gcnnMain)   '品種種別クラス初期処理

            ' Every remembered path starts as an empty string, so a key that ReadIni cannot read
            ' leaves an empty path rather than Nothing in the text box.
            For iLoop As Integer = 0 To m_filePath.Length - 1
                m_filePath(iLoop) = ""
            Next

            ' The fixed order here (受注, 売上, 発注, 仕入 at positions 0 to 3) must match the FilePath_
            ' keys in ReadIni and WriteIni and the m_SyoriNm names set below.
            m_RadSyori(0) = radImp_Jyu
            m_RadSyori(1) = radImp_Uri
            m_RadSyori(2) = radImp_Htu
            m_RadSyori(3) = radImp_Sir
            For iLoop As Integer = 0 To m_RadSyori.Length - 1
                ' The Tag holds the array position, which radImp_Jyu_CheckedChanged uses to pick
                ' the m_filePath slot.
                m_RadSyori(iLoop).Tag = iLoop
                ' m_SyoriNm gets the display name for each position; SubMainProc appends it to the
                ' run-log file name.
                Select Case iLoop
                    Case 0
                        m_SyoriNm(iLoop) = "受注"
                    Case 1
                        m_SyoriNm(iLoop) = "売上"
                    Case 2
                        m_SyoriNm(iLoop) = "発注"
                    Case 3
                        m_SyoriNm(iLoop) = "仕入"
                End Select
            Next

        Catch ex As Exception
            ' GetFrame(0) is the frame of the method running this Catch, so the message ends with
            ' that method's type and name after the exception text. The handlers below repeat the
            ' same pattern.
            Dim objStack As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf _
                      + objStack.GetMethod.ReflectedType.ToString() + ControlChars.CrLf _
                      + objStack.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                System.Windows.Forms.MessageBox.Show(strErrMsg, "伝票インポート", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
                ' Abort is left as the dialog result so whoever opened the form can read that it
                ' could not start.
                Me.DialogResult = DialogResult.Abort
            End If
        End Try


    End Sub

    '=========================================================================================
    '
    ' 機能説明  : 開く
    '
    '=========================================================================================
    Private Sub FRM_C22_001_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Startup steps run in order and stop at the first failure: register the active program,
        ' set shortcuts and default inputs, restore window layout, then load tax classes,
        ' numbering, item lists and item definitions. After that it resets lookup caches, reads
        ' saved options and enters Init mode. When a step fails with a message, Finally shows it
        ' and switches to InitErr, which hides all panels.
        Dim iRtn As Integer
        Dim strErrMsg As String = ""
        Dim strWindowState As String = ""
        Dim enmPreviousDenpyoNo As enmTaisyo

        Try
            iRtn = FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, strErrMsg)
            ' A negative result stops startup. Only a message set by the callee is shown, and
            ' m_mode stays at its InitErr default because SubChangeMode(Init) is never reached.
            If iRtn < 0 Then
                Exit Try
            End If

            CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            Me.ActiveControl = txtFilePath

            ' Defaults set here are overwritten by ReadIni wherever the ini file holds values. The
            ' import-date range defaults to today in both boxes as yyyyMMdd text.
            radEst.Checked = True
            txtDenNo.Text = ""

            radAllErr.Checked = True
            txtTorikomiYmdFr.Text = Format(Today(), "yyyyMMdd")
            txtTorikomiYmdTo.Text = Format(Today(), "yyyyMMdd")
            ' m_joken is reset here and again on each import or delete click.
            m_joken.Initialize()

            'ウィンドウサイズを復元
            iRtn = Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", strWindowState)

            If iRtn = 0 And strWindowState <> "" Then
                If strWindowState = CStr(System.Windows.Forms.FormWindowState.Maximized) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf strWindowState <> CStr(System.Windows.Forms.FormWindowState.Minimized) Then
                    iRtn = Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", strWindowState)
                    If iRtn = 0 And strWindowState <> "" Then
                        ' CInt throws on non-numeric text; the Catch then reports it and startup
                        ' ends in InitErr mode.
                        Me.Width = CInt(strWindowState)
                    End If
                    iRtn = Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", strWindowState)
                    If iRtn = 0 And strWindowState <> "" Then
                        Me.Height = CInt(strWindowState)
                    End If
                    iRtn = Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", strWindowState)
                    If iRtn = 0 And strWindowState <> "" Then
                        Me.Top = CInt(strWindowState)
                    End If
                    iRtn = Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", strWindowState)
                    If iRtn = 0 And strWindowState <> "" Then
                        Me.Left = CInt(strWindowState)
                    End If
                End If
            End If

            ' Fills SlipImportHelpers.g_KazeiAll with tax-class data. Return 15 is replaced by a
            ' fixed empty-master message, while any other non-zero result keeps the message the
            ' callee wrote.
            iRtn = FK14_SetKazeiInfo(SlipImportHelpers.g_KazeiAll, strErrMsg)
            If iRtn <> 0 Then
                If iRtn = 15 Then
                    strErrMsg = "システムエラーです。" & ControlChars.CrLf & "（課税区分マスタのデータが空です。）"
                End If
                Exit Try
            End If

            ' This step and the next two each stop startup on a non-zero result, in this order:
            ' numbering method, item list IDs, then item information.
            iRtn = SlipImportHelpers.GetSaibanHou(strErrMsg)
            If iRtn <> 0 Then
                Exit Try
            End If

            '項目リストに定数ID値をセット
            iRtn = SlipImportHelpers.MakeKoumokuList(strErrMsg)
            If iRtn <> 0 Then
                Exit Try
            End If

            '項目情報取得
            iRtn = SlipImportHelpers.GetKoumoku(strErrMsg)
            If iRtn <> 0 Then
                Exit Try
            End If

            ' Every lookup cache in SlipImportHelpers is replaced by a fresh empty list on each
            ' load, so entries cached by an earlier opening of this screen are not reused.
            SlipImportHelpers.g_HinLst = New List(Of SlipImportHelpers.ProductEntry)
            SlipImportHelpers.g_TokskLst = New List(Of SlipImportHelpers.ClientEntry)
            SlipImportHelpers.g_SirskLst = New List(Of SlipImportHelpers.SupplierEntry)
            SlipImportHelpers.g_TanLst = New List(Of SlipImportHelpers.typTan)
            SlipImportHelpers.g_JigyouLst = New List(Of SlipImportHelpers.OfficeEntry)
            SlipImportHelpers.g_NounyuLst = New List(Of SlipImportHelpers.DeliveryEntry)
            SlipImportHelpers.g_ChokusoLst = New List(Of SlipImportHelpers.typChokuso)
            SlipImportHelpers.g_SoukoLst = New List(Of SlipImportHelpers.typSouko)
            SlipImportHelpers.g_TukaLst = New List(Of SlipImportHelpers.CurrencyEntry)
            SlipImportHelpers.g_TikuLst = New List(Of SlipImportHelpers.RegionEntry)
            SlipImportHelpers.g_TekiyouLst = New List(Of SlipImportHelpers.MemoEntry)
            SlipImportHelpers.g_KozaLst = New List(Of SlipImportHelpers.AccountEntry)
            SlipImportHelpers.g_HinSyuLst = New List(Of SlipImportHelpers.ProductTypeEntry)
            SlipImportHelpers.g_KazeiLst = New List(Of SlipImportHelpers.TaxClassEntry)
            SlipImportHelpers.g_HinLst.Clear()
            SlipImportHelpers.g_TokskLst.Clear()
            SlipImportHelpers.g_SirskLst.Clear()
            SlipImportHelpers.g_TanLst.Clear()
            SlipImportHelpers.g_JigyouLst.Clear()
            SlipImportHelpers.g_NounyuLst.Clear()
            SlipImportHelpers.g_ChokusoLst.Clear()
            SlipImportHelpers.g_SoukoLst.Clear()
            SlipImportHelpers.g_TukaLst.Clear()
            SlipImportHelpers.g_TikuLst.Clear()
            SlipImportHelpers.g_TekiyouLst.Clear()
            SlipImportHelpers.g_KozaLst.Clear()
            SlipImportHelpers.g_HinSyuLst.Clear()
            SlipImportHelpers.g_KazeiLst.Clear()

            'インポートするデータセット初期処理
            ReadIni(enmPreviousDenpyoNo)

            ' ReadIni sets the kind to enmTaisyo.Uri, or to a saved match, before it reads the
            ' paths, so a radio is checked here.
            If enmPreviousDenpyoNo <> CType(-1, enmTaisyo) Then
                m_RadSyori(enmPreviousDenpyoNo).Checked = True
            End If

            '画面モード設定（キー入力項目表示モード）
            SubChangeMode(MyMode.Init)

        Catch ex As Exception
            Dim objStack As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf _
                      + objStack.GetMethod.ReflectedType.ToString() + ControlChars.CrLf _
                      + objStack.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                System.Windows.Forms.MessageBox.Show(strErrMsg, "伝票インポート", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
                SubChangeMode(MyMode.InitErr)
            End If
        End Try
    End Sub

    '=========================================================================================
    '
    ' 機能説明  : ｳｨﾝﾄﾞｳが閉じられる時の処理、ｳｨﾝﾄﾞｳの閉じる「X」ｸﾘｯｸ、[Alt]+[F4]なども含む
    '
    ' 返り値    : なし
    '
    '=========================================================================================
    Private Sub FRM_C22_001_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Saves window layout every time and writes a close entry to the operation log. Options
        ' and paths are saved only when the screen finished loading (m_mode is Init), so a form
        ' that failed at startup does not overwrite the saved options.
        Dim iRtn As Integer

        'ウィンドウサイズを保存
        iRtn = Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CInt(Me.WindowState))
        iRtn = Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
        iRtn = Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))
        iRtn = Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
        iRtn = Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))

        Call FK01_WriteOpeLog("終了", "")

        ' The text box holds the path for the current kind, which reaches m_filePath only through
        ' this copy; without it, an edited path would not be written by WriteIni.
        If Not m_prevRad Is Nothing Then
            m_filePath(m_prevRad.Tag) = txtFilePath.Text
        End If
        If m_mode = MyMode.Init Then
            WriteIni()
        End If
    End Sub

    '=========================================================================================
    '
    ' 機能説明  : ファンクションキー押下処理（本フォームに来る場合が２種類あり）
    '             1.Form.KeyPreview = Trueのため、Formが先に処理
    '             2.フォーカスを持ったコントロールから先に処理。
    '               このコントロールでイベントが検知された場合、Formには来ない
    '
    ' 返り値    : なし
    '
    '=========================================================================================
    Private Sub FRM_C22_001_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Returns early while the active control reports an open drop-down, so keys go to that
        ' list, or while the form is disabled during an import or delete. No key codes are acted
        ' on after these checks.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) = True Then
            Exit Sub
        End If
        If Me.Enabled = False Then
            Exit Sub
        End If

        Select Case e.KeyCode
            Case Else
        End Select

    End Sub

    '******************************************************************************
    '機能：画面上のモード（状態）を変更する
    '******************************************************************************
    Private Sub SubChangeMode(PI_Mode As MyMode)
        ' Both known modes set function keys F5 to F11 out of use. InitErr also hides the
        ' explanation, import and delete panels so nothing can run after a failed start, while
        ' Init shows them. An unknown mode only builds a message, and m_mode is still set to the
        ' value passed.
        Dim strErrMsg As String = ""

        Try
            Select Case PI_Mode
                Case MyMode.InitErr
                    pnlSetumei.Visible = False
                    pnlImport.Visible = False
                    pnlDelete.Visible = False
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.Init
                    pnlSetumei.Visible = True
                    pnlImport.Visible = True
                    pnlDelete.Visible = True
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case Else
                    strErrMsg = "入力パラメータが不正です。" & ControlChars.CrLf _
                            & "PI_Mode = " & CStr(PI_Mode) & "  SubChangeModeプロシージャ"

            End Select

            m_mode = PI_Mode

        Catch ex As Exception
            Dim objStack As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf _
                      + objStack.GetMethod.ReflectedType.ToString() + ControlChars.CrLf _
                      + objStack.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                System.Windows.Forms.MessageBox.Show(strErrMsg, "伝票インポート", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    '******************************************************************************
    '機能：F5キー押下処理
    '******************************************************************************
    Protected Overrides Sub SubF5Syori()

    End Sub
    '******************************************************************************
    '機能：F6キー押下処理 
    '******************************************************************************
    Protected Overrides Sub SubF6Syori()
    End Sub
    '******************************************************************************
    '機能：F8キー押下処理
    '******************************************************************************
    Protected Overrides Sub SubF8Syori()
    End Sub
    '******************************************************************************
    '機能：F9キー押下処理
    '******************************************************************************
    Protected Overrides Sub SubF9Syori()

    End Sub
    '******************************************************************************
    '機能：F10キー押下処理
    '******************************************************************************
    Protected Overrides Sub SubF10Syori()
    End Sub
    '******************************************************************************
    '機能：F11キー押下処理
    '******************************************************************************
    Protected Overrides Sub SubF11Syori()
    End Sub

    '******************************************************************************
    '機能：初期処理で実施する画面コントロールの初期化処理
    '
    '戻値：0：成功、－255：失敗
    '******************************************************************************
    Private Function ReadIni(ByRef PO_SelectedDenpyoNo As enmTaisyo) As Integer
        ' Restores the option controls and per-kind paths from this form's ini section, falling
        ' back to defaults when a key cannot be read. The saved kind comes back through
        ' PO_SelectedDenpyoNo. Returns 0 on success, or -255 after showing an exception message;
        ' Load does not check the result.
        Dim strErrMsg As String = ""
        Dim strVal As String = ""
        Dim iRtn As Integer = -255

        Try

            ' radErr "1" selects all errors, and any other stored value selects radSeijoOnly. An
            ' unreadable key falls back to radAllErr; WriteIni writes only "1" or "0".
            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "radErr", strVal) = 0 Then
                If strVal = "1" Then
                    radAllErr.Checked = True
                Else
                    radSeijoOnly.Checked = True
                End If
            Else
                radAllErr.Checked = True
            End If

            ' chkKoumokuId stays checked unless the stored value is exactly "0", and a missing key
            ' also leaves it checked.
            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "chkKoumokuId", strVal) = 0 Then
                If strVal = "0" Then
                    chkKoumokuId.Checked = False
                Else
                    chkKoumokuId.Checked = True
                End If
            Else
                chkKoumokuId.Checked = True
            End If

            ' Any stored value other than ShiftJIS, including the UTF-8 that WriteIni writes,
            ' selects UTF-8. A missing key selects Shift_JIS.
            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "CharactorCode", strVal) = 0 Then
                If strVal = "ShiftJIS" Then
                    radMoji_ShiftJIS.Checked = True
                Else
                    radMoji_UTF8.Checked = True
                End If
            Else
                radMoji_ShiftJIS.Checked = True
            End If

            ' Only a stored value other than Tab selects comma. A missing key gives Tab, and
            ' WriteIni writes Tab or Comma.
            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Separator", strVal) = 0 Then
                If strVal = "Tab" Then
                    radKugiri_Tab.Checked = True
                Else
                    radKugiri_Comma.Checked = True
                End If
            Else
                radKugiri_Tab.Checked = True
            End If
            ' The default kind is enmTaisyo.Uri. A stored name is matched against the names of
            ' enum values 0 to 3, the same text WriteIni produces with ToString, and an unmatched
            ' name keeps the default.
            PO_SelectedDenpyoNo = enmTaisyo.Uri
            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "SelectedDenpyo", strVal) = 0 Then
                If strVal <> "" Then
                    For iLoop As Integer = 0 To 3
                        If strVal = CType(iLoop, enmTaisyo).ToString Then
                            PO_SelectedDenpyoNo = iLoop
                            Exit For
                        End If
                    Next
                End If
            End If

            ' A key that cannot be read leaves the slot as the empty string the constructor set.
            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "FilePath_Jyu", strVal) = 0 Then
                m_filePath(0) = strVal
            End If

            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "FilePath_Uri", strVal) = 0 Then
                m_filePath(1) = strVal
            End If

            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "FilePath_Htu", strVal) = 0 Then
                m_filePath(2) = strVal
            End If

            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "FilePath_Sir", strVal) = 0 Then
                m_filePath(3) = strVal
            End If

            iRtn = 0

        Catch ex As Exception
            Dim objStack As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf _
                      + objStack.GetMethod.ReflectedType.ToString() + ControlChars.CrLf _
                      + objStack.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                System.Windows.Forms.MessageBox.Show(strErrMsg, "伝票インポート", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
            End If
        End Try
        Return iRtn

    End Function
    ''' <summary>
    ''' Writes the same keys ReadIni reads, in forms ReadIni maps back to the same control states.
    ''' Only the first checked kind radio is saved; with none checked, SelectedDenpyo is not written
    ''' at all. Returns 0, or -255 after showing an exception message.
    ''' </summary>
    Private Function WriteIni() As Integer
        Dim strErrMsg As String = ""
        Dim iRtn As Integer = -255

        Try
            If radAllErr.Checked = True Then
                Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "radErr", "1")
            Else
                Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "radErr", "0")
            End If

            If chkKoumokuId.Checked = True Then
                Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "chkKoumokuId", "1")
            Else
                Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "chkKoumokuId", "0")
            End If

            If radMoji_ShiftJIS.Checked = True Then
                Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "CharactorCode", "ShiftJIS")
            Else
                Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "CharactorCode", "UTF-8")
            End If

            If radKugiri_Tab.Checked = True Then
                Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Separator", "Tab")
            Else
                Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Separator", "Comma")
            End If

            For iLoop As Integer = 0 To m_RadSyori.Length - 1
                If m_RadSyori(iLoop).Checked Then
                    Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "SelectedDenpyo", CType(iLoop, enmTaisyo).ToString())
                    Exit For
                End If
            Next

            ' m_filePath holds the current text box path only because FormClosing copied it in
            ' just before this call.
            Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "FilePath_Jyu", m_filePath(0))
            Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "FilePath_Uri", m_filePath(1))
            Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "FilePath_Htu", m_filePath(2))
            Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "FilePath_Sir", m_filePath(3))

            iRtn = 0

        Catch ex As Exception
            Dim objStack As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf _
                      + objStack.GetMethod.ReflectedType.ToString() + ControlChars.CrLf _
                      + objStack.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                System.Windows.Forms.MessageBox.Show(strErrMsg, "伝票インポート", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
            End If
        End Try
        Return iRtn

    End Function

    ''' <summary>
    ''' Shows the import notes dialog modally with this form passed in. The dialog is disposed in
    ''' Finally whether or not ShowDialog threw.
    ''' </summary>
    Private Sub btnImportantPoints_Click(sender As Object, e As EventArgs) Handles btnImportantPoints.Click
        Dim strErrMsg As String = ""
        Dim frm As ImportNoticeForm = Nothing
        Try
            frm = New ImportNoticeForm(Me)
            frm.ShowDialog()
        Catch ex As Exception
            Dim objStack As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message & ControlChars.CrLf _
                      & ControlChars.CrLf _
                      & objStack.GetMethod.ReflectedType.ToString() & ControlChars.CrLf _
                      & objStack.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "伝票インポート", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If frm IsNot Nothing Then
                frm.Dispose()
                frm = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Validates the chosen kind and the input file, builds the two error file paths beside the
    ''' input file, then runs SubMainProc. The operation log entry is written before validation, so
    ''' a click that fails a check is still logged, and with no kind checked GetSelectedTaisyo
    ''' reports 売上.
    ''' </summary>
    Private Sub btnImport_Click(sender As Object, e As EventArgs) Handles btnImport.Click
        Dim strErrMsg As String = ""
        Dim bIsSelected As Boolean

        Try
            ' m_joken is reset on each click and carries the chosen error handling: SeijoOnly when
            ' radSeijoOnly is checked, otherwise AllErr.
            With m_joken
                .Initialize()
                If radSeijoOnly.Checked Then
                    .TorikomiErrType = enmTorikomiErrType.SeijoOnly
                Else
                    .TorikomiErrType = enmTorikomiErrType.AllErr
                End If
            End With

            Select Case GetSelectedTaisyo()
                Case enmTaisyo.PurchaseOrder
                    Call FK01_WriteOpeLog("インポート", "対象データ:発注")
                Case enmTaisyo.Order
                    Call FK01_WriteOpeLog("インポート", "対象データ:受注")
                Case enmTaisyo.Purchase
                    Call FK01_WriteOpeLog("インポート", "対象データ:仕入")
                Case enmTaisyo.Uri
                    Call FK01_WriteOpeLog("インポート", "対象データ:売上")
            End Select

            bIsSelected = False
            For iLoop As Integer = 0 To m_RadSyori.Length - 1
                If m_RadSyori(iLoop).Checked Then
                    bIsSelected = True
                    Exit For
                End If
            Next
            If Not bIsSelected Then
                strErrMsg = "対象データを選択してください"
                Exit Try
            End If

            ' The trimmed path is written back to the box, so SubMainProc and the later save both
            ' see the trimmed text.
            txtFilePath.Text = txtFilePath.Text.Trim()
            If txtFilePath.Text = "" Then
                strErrMsg = "ファイル名を入力して下さい。"
                ActiveControl = txtFilePath
                Exit Try
            End If

            ' File.Exists returns False both for a missing file and for one that cannot be
            ' accessed, and the message covers both cases.
            If Not System.IO.File.Exists(txtFilePath.Text) Then
                strErrMsg = "指定されたファイルは存在しないか、もしくはアクセス権限がありません。"
                ActiveControl = txtFilePath
                Exit Try
            End If

            Try
                Dim sDir As String = ""
                Dim sFName As String = ""
                Dim sExt As String
                ' Both files go in the input file's folder. The error log is 伝票インポートエラー_ plus a
                ' yyyyMMddHHmmss stamp and .txt. The unprocessed-slip file is the input name
                ' without its extension plus _未処理伝票.txt, so slip.csv gives slip_未処理伝票.txt. sExt
                ' holds that name without extension, not the extension.
                Call Com05_PathSeparate(txtFilePath.Text, sDir, sFName)
                sExt = System.IO.Path.GetFileNameWithoutExtension(txtFilePath.Text)
                ' InvariantInfo makes the stamp format independent of the user's culture settings.
                Call Com05_PathBuild(sDir, "伝票インポートエラー_" & Now.ToString("yyyyMMddHHmmss", System.Globalization.DateTimeFormatInfo.InvariantInfo) & ".txt", m_sErrLogFullPath)
                Call Com05_PathBuild(sDir, sExt & "_未処理伝票.txt", m_sErrImportFullPath)
            Catch ex As Exception
                Dim objStack As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
                strErrMsg = "エラーログのファイルのフルパスの作成に失敗しました。" & ControlChars.CrLf _
                                  & ControlChars.CrLf _
                                  & ex.Message & ControlChars.CrLf _
                                  & ControlChars.CrLf _
                                  & objStack.GetMethod.ReflectedType.ToString() & ControlChars.CrLf _
                                  & objStack.GetMethod.Name
                ActiveControl = txtFilePath
                ' Exit Sub from this inner Catch still runs the outer Finally, which shows
                ' strErrMsg.
                Exit Sub
            End Try

            SubMainProc()

        Catch ex As Exception
            Dim objStack As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message & ControlChars.CrLf _
                      & ControlChars.CrLf _
                      & objStack.GetMethod.ReflectedType.ToString() & ControlChars.CrLf _
                      & objStack.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "伝票インポート", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        Dim strErrMsg As String = ""

        Try
            ' True Or Not True is True, so each Case compares a radio's Checked with True and the
            ' first checked radio wins. With none checked, nothing is logged.
            Select Case True Or
                         Not True
                Case radDelete_Jyu.Checked
                    Call FK01_WriteOpeLog("削除", "期間: " & txtTorikomiYmdFr.Text.Trim() & " ～ " & txtTorikomiYmdTo.Text.Trim() & ", 対象: 受注")
                Case radDelete_Uri.Checked
                    Call FK01_WriteOpeLog("削除", "期間: " & txtTorikomiYmdFr.Text.Trim() & " ～ " & txtTorikomiYmdTo.Text.Trim() & ", 対象: 売上")
                Case radDelete_Htu.Checked
                    Call FK01_WriteOpeLog("削除", "期間: " & txtTorikomiYmdFr.Text.Trim() & " ～ " & txtTorikomiYmdTo.Text.Trim() & ", 対象: 発注")
                Case radDelete_Sir.Checked
                    Call FK01_WriteOpeLog("削除", "期間: " & txtTorikomiYmdFr.Text.Trim() & " ～ " & txtTorikomiYmdTo.Text.Trim() & ", 対象: 仕入")
            End Select

            ' m_joken is reset here, while the delete filters themselves are set on the shared
            ' data class inside each delete procedure.
            m_joken.Initialize()
            If txtTorikomiYmdFr.Text.Trim() = "" Then
                strErrMsg = "取込日を指定してください"
                ActiveControl = txtTorikomiYmdFr
                Exit Try
            End If
            If txtTorikomiYmdTo.Text.Trim() = "" Then
                strErrMsg = "取込日を指定してください"
                ActiveControl = txtTorikomiYmdTo
                Exit Try
            End If
            If Not txtTorikomiYmdFr.Text.Trim() = "" Then
                If Not txtTorikomiYmdTo.Text.Trim() = "" Then
                    ' The dates are compared as strings. For equal-length yyyyMMdd text this
                    ' ordering matches calendar order, so a From later than To is rejected.
                    If txtTorikomiYmdFr.Text.Trim() > txtTorikomiYmdTo.Text.Trim() Then
                        strErrMsg = "取込日の範囲指定が不正です。From <= Toとなるように指定して下さい。"
                        ActiveControl = txtTorikomiYmdFr
                        Exit Try
                    End If
                End If
            End If

            ' Same first-checked dispatch as above; with no delete radio checked, no procedure
            ' runs and no message is shown.
            Select Case True Or
                         Not True
                Case radDelete_Jyu.Checked
                    Call SubMainProc_Jyu_Delete()
                Case radDelete_Uri.Checked
                    Call SubMainProc_Uri_Delete()
                Case radDelete_Htu.Checked
                    Call SubMainProc_Htu_Delete()
                Case radDelete_Sir.Checked
                    Call SubMainProc_Sir_Delete()
            End Select

        Catch ex As Exception
            Dim objStack As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message & ControlChars.CrLf _
                      & ControlChars.CrLf _
                      & objStack.GetMethod.ReflectedType.ToString() & ControlChars.CrLf _
                      & objStack.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "伝票インポート", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Opens a file chooser seeded from the current path and copies the chosen file into
    ''' txtFilePath.
    ''' </summary>
    Private Sub btnSansyo_Jyu_Click(sender As Object, e As EventArgs) Handles btnSansyo.Click
        Dim strErrMsg As String = ""

        Try
            Dim dialog As OpenFileDialog = New OpenFileDialog

            ' An existing folder in the box opens the chooser there; other text is split into a
            ' file name and its parent folder. If the FileIO helpers throw on the text, the Catch
            ' falls back to the Desktop with no file name.
            If Not Trim(txtFilePath.Text) = "" Then
                Try
                    If FileIO.FileSystem.DirectoryExists(Trim(txtFilePath.Text)) Then
                        dialog.InitialDirectory = Trim(txtFilePath.Text)
                    Else
                        dialog.FileName = FileIO.FileSystem.GetName(Trim(txtFilePath.Text))
                        dialog.InitialDirectory = FileIO.FileSystem.GetParentPath(Trim(txtFilePath.Text))
                    End If
                Catch ex As Exception
                    dialog.FileName = ""
                    dialog.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
                End Try
            Else
                dialog.FileName = ""
                dialog.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
            End If
            ' FilterIndex is 1-based, so the chooser starts on the *.txt filter until the user
            ' picks all files.
            dialog.Filter = "テキストファイル(*.txt)|*.txt|すべてのファイル(*.*)|*.*"
            dialog.FilterIndex = 1
            dialog.Title = "インポートするファイルを指定してください"

            If dialog.ShowDialog() = DialogResult.OK Then
                txtFilePath.Text = dialog.FileName
                txtFilePath.Focus()
            End If

        Catch ex As Exception
            Dim objStack As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message & ControlChars.CrLf _
                      & ControlChars.CrLf _
                      & objStack.GetMethod.ReflectedType.ToString() & ControlChars.CrLf _
                      & objStack.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "伝票インポート", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Stores the selected kind in m_taisyo, then shows the item settings dialog modally with this
    ''' form as owner. Finally re-enables the form, resets the cursor and disposes the dialog
    ''' however the dialog ends.
    ''' </summary>
    Private Sub btnSettei_Jyu_Click(sender As Object, e As EventArgs) Handles btnSettei.Click
        Dim strErrMsg As String = ""
        Dim frm As ItemSettingsForm = Nothing
        Dim intArgs As Integer

        Try
            m_taisyo = GetSelectedTaisyo()

            frm = New ItemSettingsForm
            intArgs = frm.ShowDialog(Me)
        Catch ex As Exception
            Dim objStack As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message & ControlChars.CrLf _
                      & ControlChars.CrLf _
                      & objStack.GetMethod.ReflectedType.ToString() & ControlChars.CrLf _
                      & objStack.GetMethod.Name
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "伝票インポート", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If frm IsNot Nothing Then
                frm.Dispose()
                frm = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Cancels the editor's own drop-down and forwards an F4 key to txtDenNo_KeyDown, so the
    ''' drop-down button opens the slip lookup instead.
    ''' </summary>
    Private Sub NrmCtrl_DropDownOpening(sender As Object, e As GrapeCity.Win.Editors.DropDownOpeningEventArgs) Handles txtDenNo.DropDownOpening
        Dim iArgs As KeyEventArgs

        e.Cancel = True
        iArgs = New KeyEventArgs(Keys.F4)

        If CType(sender, Control).Name = txtDenNo.Name Then
            txtDenNo_KeyDown(sender, iArgs)
        End If
    End Sub
    ''' <summary>
    ''' A typed full-width space is swallowed and treated as a Space key press, which opens the same
    ''' lookup as a half-width Space.
    ''' </summary>
    Private Sub txtNrmCtrl_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDenNo.KeyPress
        Dim iArgs As KeyEventArgs

        If CStr(e.KeyChar) = "　" Then
            e.Handled = True

            iArgs = New KeyEventArgs(Keys.Space)
            If CType(sender, Control).Name = txtDenNo.Name Then
                txtDenNo_KeyDown(sender, iArgs)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Space or F4 opens the lookup form for the kind chosen among the delete radios. When the
    ''' lookup returns 0, the first selected slip number goes into txtDenNo, and Modified is cleared
    ''' so the value does not count as typed.
    ''' </summary>
    Private Sub txtDenNo_KeyDown(sender As Object, e As KeyEventArgs) Handles txtDenNo.KeyDown
        Select Case e.KeyCode
            Case Keys.Space, Keys.F4
                e.Handled = True

                Dim iRtn As Integer
                Dim typFK03Jyu As List(Of FK03Jyu.gtypFK03Jyu)
                Dim typFK03Uri As List(Of FK03Uri.gtypFK03Uri)
                Dim typFK03Htu As List(Of FK03Htu.HtuRecord)
                Dim typFK03Sir As List(Of FK03Sir.gtypFK03Sir)
                ' The Case True pattern runs the branch for the first checked delete radio. With
                ' none checked, the key is still marked handled and no lookup opens.
                Select Case True Or
                         Not True
                    Case radDelete_Jyu.Checked
                        ' A lookup form kept by the module from an earlier call is disposed and
                        ' cleared before ShowSansyo is called again.
                        If FK03Jyu.m_SansyoForm IsNot Nothing Then
                            Call FK03Jyu.m_SansyoForm.Dispose()
                            FK03Jyu.m_SansyoForm = Nothing
                        End If
                        typFK03Jyu = New List(Of FK03Jyu.gtypFK03Jyu)
                        iRtn = FK03Jyu.ShowSansyo(Me, typFK03Jyu, FK03Jyu.genmFK03InitialCond_SyukkaFl.Mi, False, False, FK03Jyu.genmFK03JyuInitialCond_LogData.OutOfUse)
                        ' This is called after every lookup, whether or not a slip was chosen,
                        ' before the result is read.
                        Call FK01_FncToTopGamen(Me.Handle, "")
                        If iRtn = 0 Then
                            ' Only the first record of the returned list is used.
                            txtDenNo.Text = typFK03Jyu(0).JYU_NO
                            txtDenNo.Modified = False
                            With typFK03Jyu(0)
                                txtDenNo.Text = .JYU_NO
                            End With
                            Exit Sub
                        End If

                    Case radDelete_Uri.Checked
                        If FK03Uri.m_SansyoForm IsNot Nothing Then
                            Call FK03Uri.m_SansyoForm.Dispose()
                            FK03Uri.m_SansyoForm = Nothing
                        End If
                        typFK03Uri = New List(Of FK03Uri.gtypFK03Uri)
                        iRtn = FK03Uri.ShowSansyo(Me, typFK03Uri, FK03Uri.genmFK03InitialCond_KeijoFl.Any, False, False, FK03Uri.genmFK03UriInitialCond_LogData.OutOfUse)
                        Call FK01_FncToTopGamen(Me.Handle, "")
                        If iRtn = 0 Then
                            txtDenNo.Text = CStr(typFK03Uri(0).DEN_NO)
                            txtDenNo.Modified = False
                            With typFK03Uri(0)
                                txtDenNo.Text = CStr(.DEN_NO)
                            End With
                            Exit Sub
                        End If

                    Case radDelete_Htu.Checked
                        If FK03Htu.m_SansyoForm IsNot Nothing Then
                            Call FK03Htu.m_SansyoForm.Dispose()
                            FK03Htu.m_SansyoForm = Nothing
                        End If
                        typFK03Htu = New List(Of FK03Htu.HtuRecord)
                        iRtn = FK03Htu.ShowSansyo(Me, typFK03Htu, FK03Htu.genmFK03InitialCond_NyuukaFl.Mi, False, False, FK03Htu.genmFK03HtuInitialCond_LogData.OutOfUse)
                        Call FK01_FncToTopGamen(Me.Handle, "")
                        If iRtn = 0 Then
                            txtDenNo.Text = typFK03Htu(0).HTU_NO
                            txtDenNo.Modified = False
                            With typFK03Htu(0)
                                txtDenNo.Text = .HTU_NO
                            End With
                            Exit Sub
                        End If

                    Case radDelete_Sir.Checked
                        If FK03Sir.m_SansyoForm IsNot Nothing Then
                            Call FK03Sir.m_SansyoForm.Dispose()
                            FK03Sir.m_SansyoForm = Nothing
                        End If
                        typFK03Sir = New List(Of FK03Sir.gtypFK03Sir)
                        iRtn = FK03Sir.ShowSansyo(Me, typFK03Sir, 3, 0, FK03Sir.genmFK03InitialCond_KeijoFl.Any, False, False, FK03Sir.genmFK03SirInitialCond_LogData.OutOfUse)
                        Call FK01_FncToTopGamen(Me.Handle, "")
                        If iRtn = 0 Then
                            txtDenNo.Text = CStr(typFK03Sir(0).DEN_NO)
                            txtDenNo.Modified = False
                            With typFK03Sir(0)
                                txtDenNo.Text = CStr(.DEN_NO)
                            End With
                        End If

                End Select

        End Select
    End Sub

    Private Sub txtDenNo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtDenNo.Validating
        ' Clears the Modified flag on every validation, so each later change is seen from a clean
        ' state.
        If txtDenNo.Modified = True Then
            txtDenNo.Modified = False
        End If
    End Sub
    Private Sub radDelete_Click(sender As Object, e As EventArgs) Handles radDelete_Jyu.Click _
                                                                      , radDelete_Uri.Click _
                                                                      , radDelete_Htu.Click _
                                                                      , radDelete_Sir.Click _
                                                                      , radSha.Click _
                                                                      , radNyk.Click _
                                                                      , radEst.Click

        ' Updates the slip-number caption to match the clicked delete kind. radSha, radNyk and
        ' radEst also route here, but their names match no Case, so the caption keeps its last
        ' text.
        Dim strErrMsg As String = ""

        Try
            Select Case CType(sender, Control).Name
                Case radDelete_Jyu.Name
                    lblDenNo_Title.Text = "受注伝票No"
                Case radDelete_Uri.Name
                    lblDenNo_Title.Text = "売上伝票No"
                Case radDelete_Htu.Name
                    lblDenNo_Title.Text = "発注伝票No"
                Case radDelete_Sir.Name
                    lblDenNo_Title.Text = "仕入伝票No"
            End Select

        Catch ex As Exception
            Dim objStack As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message & ControlChars.CrLf _
                      & ControlChars.CrLf _
                      & objStack.GetMethod.ReflectedType.ToString() & ControlChars.CrLf _
                      & objStack.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "伝票インポート", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '******************************************************************************
    '機能：インポート処理
    '******************************************************************************
    Private Sub SubMainProc()
        ' Runs one import for the selected kind with the form disabled. It resets the result and
        ' the shared error list, builds the run-log path, picks encoding and separator, calls the
        ' kind's DataImport function and maps its return code into m_TorikomiResult. Only codes 0
        ' and 10 go on to the count message and the file rename. bIsBgKick stays False here, so
        ' Finally always calls SubAfterImportBtn.
        Dim iRtn As Integer
        Dim strJikkoLogPath As String = ""
        Dim bIsBgKick As Boolean = False
        Dim strWarnMsg As String = ""

        Try
            ' m_taisyo is read again here, so it reflects the radio checked when the import
            ' starts.
            m_taisyo = GetSelectedTaisyo()
            ' The form stays disabled until SubAfterImportBtn re-enables it, which happens in
            ' every outcome.
            Me.Enabled = False
            With m_TorikomiResult
                .Initialize()
                .SyoriType = m_taisyo
            End With
            ' g_Errmsg collects messages during the run, and SubAfterImportBtn shows each one
            ' afterwards.
            g_Errmsg.Clear()
            m_BgKick.Initialize()
            ' The run log goes under FK01.gstrMyLogDirNm with no extension, named データインポート実行ログ
            ' followed by the kind name, e.g. データインポート実行ログ売上 for a 売上 import.
            Call Com05_PathBuild(FK01.gstrMyLogDirNm, C_JIKKOLOG_FILENAME & m_SyoriNm(m_taisyo), strJikkoLogPath)

            Dim chrKugiri As Char
            Dim enmMojiCode As enmCharactorCode
            ' Encoding (Shift_JIS or UTF-8) and separator (tab or comma) come from the radios, the
            ' same choices WriteIni saves.
            If radMoji_ShiftJIS.Checked Then
                enmMojiCode = enmCharactorCode.shift_JIS
            Else
                enmMojiCode = enmCharactorCode.Utf8
            End If
            If radKugiri_Tab.Checked Then
                chrKugiri = ControlChars.Tab
            Else
                chrKugiri = ","c
            End If

            ' Each kind has its own module, and all four get the same arguments. These are this
            ' form, the path, the chkKoumokuId setting, both error paths, the run log, encoding,
            ' separator, the count record and message in m_TorikomiResult, and the warning text.
            Select Case m_taisyo
                Case enmTaisyo.Order
                    iRtn = OrderImportModule.DataImport_Jyu(Me, txtFilePath.Text, chkKoumokuId.Checked, m_sErrLogFullPath, m_sErrImportFullPath, strJikkoLogPath, enmMojiCode, chrKugiri, m_TorikomiResult.SyoriCnt, m_TorikomiResult.ErrMsg, strWarnMsg)
                Case enmTaisyo.Uri
                    iRtn = MDL_C22_004_Uri.DataImport_Uri(Me, txtFilePath.Text, chkKoumokuId.Checked, m_sErrLogFullPath, m_sErrImportFullPath, strJikkoLogPath, enmMojiCode, chrKugiri, m_TorikomiResult.SyoriCnt, m_TorikomiResult.ErrMsg, strWarnMsg)
                Case enmTaisyo.PurchaseOrder
                    iRtn = HtuBodyImport.DataImport_Htu(Me, txtFilePath.Text, chkKoumokuId.Checked, m_sErrLogFullPath, m_sErrImportFullPath, strJikkoLogPath, enmMojiCode, chrKugiri, m_TorikomiResult.SyoriCnt, m_TorikomiResult.ErrMsg, strWarnMsg)
                Case enmTaisyo.Purchase
                    iRtn = ImportDataMapper.DataImport_Sir(Me, txtFilePath.Text, chkKoumokuId.Checked, m_sErrLogFullPath, m_sErrImportFullPath, strJikkoLogPath, enmMojiCode, chrKugiri, m_TorikomiResult.SyoriCnt, m_TorikomiResult.ErrMsg, strWarnMsg)
            End Select

            ' 0 gives Ok and 10 gives OkWarning, and both continue. 100 (Cancel), -50 (DataErr),
            ' -100 or -150 (Warikomi, with a press-import-again hint appended) and any other code
            ' (Err) skip the count and rename. For example, -50 leaves Result at DataErr, so
            ' SubAfterImportBtn opens the error log in Notepad.
            Select Case iRtn
                Case 0
                    m_TorikomiResult.Result = enmImportResult.Ok
                Case 10
                    m_TorikomiResult.Result = enmImportResult.OkWarning
                Case 100
                    m_TorikomiResult.Result = enmImportResult.Cancel
                    Exit Try
                Case -50
                    m_TorikomiResult.Result = enmImportResult.DataErr
                    Exit Try
                Case -100, -150
                    m_TorikomiResult.Result = enmImportResult.Warikomi
                    m_TorikomiResult.ErrMsg &= ControlChars.CrLf & ControlChars.CrLf & "再度インポートボタンを押して下さい。"
                    Exit Try
                Case Else
                    m_TorikomiResult.Result = enmImportResult.Err
                    Exit Try
            End Select

            ' Warnings from the module are shown before the count, so they appear even on a
            ' successful run.
            If strWarnMsg <> "" Then
                MessageBox.Show(strWarnMsg, "伝票インポート", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' Reports read and written record counts: 100 rows read and 98 written show
            ' 100件中98件を取込みました.
            With m_TorikomiResult.SyoriCnt
                MessageBox.Show(CStr(.ReadCnt) & "件中" & CStr(.WriteCnt) & "件を取込みました。", "伝票インポート", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End With

            '取り込み済みファイル名の変更
            Try
                ' The input file is renamed to its base name plus _bak.txt in the same folder,
                ' after deleting any older backup of that name, so slip.csv becomes slip_bak.txt.
                ' The box still holds the old path afterwards, so importing again without choosing
                ' a file stops at the existence check.
                Dim strFileNm As String = System.IO.Path.GetFileNameWithoutExtension(txtFilePath.Text)
                Dim fInfo As New System.IO.FileInfo(txtFilePath.Text)
                Dim strBakPath As String = fInfo.Directory.FullName & "\" & strFileNm & "_bak.txt"
                If System.IO.File.Exists(strBakPath) Then
                    System.IO.File.Delete(strBakPath)
                End If
                System.IO.File.Move(txtFilePath.Text, strBakPath)
            Catch ex As Exception
                MessageBox.Show("取込処理は正常に完了しましたが、取り込み済みファイル名を変更できませんでした。" & ControlChars.CrLf & ControlChars.CrLf _
                                & "<エラーの詳細>" & ControlChars.CrLf & ex.Message & ControlChars.CrLf _
                                & ControlChars.CrLf & "【重要！】" & ControlChars.CrLf _
                                & "2重取込を防ぐため、必ず手作業でファイル名を変更しておいて下さい。", "伝票インポート", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try

        Catch ex As Exception
            ' An exception replaces ErrMsg, while Result keeps its last value, which is Err if the
            ' code mapping was not reached.
            Dim objStack As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            m_TorikomiResult.ErrMsg = ex.Message & ControlChars.CrLf _
                      & ControlChars.CrLf _
                      & objStack.GetMethod.ReflectedType.ToString() & ControlChars.CrLf _
                      & objStack.GetMethod.Name
        Finally
            If Not bIsBgKick Then
                SubAfterImportBtn()
            End If
        End Try
    End Sub

    '******************************************************************************
    '機能：インポートした受注データの削除処理
    '******************************************************************************
    Private Sub SubMainProc_Jyu_Delete()
        ' Deletes imported 受注 slips after a Yes/No confirmation that defaults to No. It filters
        ' through the shared g_clsJyu condition by import flag, slip number and import-time range,
        ' then maps DataDeleteJyu's return code the same way SubMainProc does. Every exit,
        ' including a No answer, ends in SubAfterImportBtn; a No leaves Result at its Initialize
        ' value Err with ErrMsg empty, so only the form is re-enabled.
        Dim iRtn As Integer
        Dim bIsBgKick As Boolean = False

        Try
            Me.Enabled = False
            With m_TorikomiResult
                .Initialize()
                .SyoriType = enmTaisyo.Order
            End With
            g_Errmsg.Clear()

            If MessageBox.Show("指定した条件のインポートした受注データを削除してもよろしいですか？", "伝票インポート", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then
                Exit Try
            End If

            ' The condition object lives in SlipImportHelpers and is reset first, so filters from
            ' an earlier delete do not carry over. The same txtDenNo text is used as both ends of
            ' the number range.
            With SlipImportHelpers.g_clsJyu.m_Joken
                .Initialize()
                .ImportFl = 1
                .JyuNo_Fr = txtDenNo.Text
                .JyuNo_To = txtDenNo.Text
                ' The dates become whole-day bounds: From gets 00:00:00 and To gets 23:59:59, so a
                ' one-day range covers every import time on that day.
                .Trk_Ymd_Fr = txtTorikomiYmdFr.Text.Trim() & " 00:00:00"
                .Trk_Ymd_To = txtTorikomiYmdTo.Text.Trim() & " 23:59:59"
                .OrderBy = "JH.DEN_YMD DESC, JH.JDATA_NO DESC"
            End With

            Try
                ' Delete error logs go under the program log folder rather than beside an input
                ' file, named with the kind and a yyyyMMddHHmmss stamp.
                Call Com05_PathBuild(FK01.gstrMyLogDirNm, "インポートデータ削除エラー（受注）_" & Now.ToString("yyyyMMddHHmmss", System.Globalization.DateTimeFormatInfo.InvariantInfo) & ".txt", m_sErrLogFullPath)
            Catch ex As Exception
                Dim objStack As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
                m_TorikomiResult.ErrMsg = "エラーログのファイルのフルパスの作成に失敗しました。" & ControlChars.CrLf _
                                  & ControlChars.CrLf _
                                  & ex.Message & ControlChars.CrLf _
                                  & ControlChars.CrLf _
                                  & objStack.GetMethod.ReflectedType.ToString() & ControlChars.CrLf _
                                  & objStack.GetMethod.Name
                ' FocusCtl makes SubAfterImportBtn focus the delete button. Exit Sub still runs
                ' the outer Finally, so the message is shown.
                m_TorikomiResult.FocusCtl = btnDelete
                Exit Sub
            End Try

            m_BgKick.Initialize()
            ' Called only after the condition above and the log path are both set.
            iRtn = OrderImportModule.DataDeleteJyu(Me, m_sErrLogFullPath, m_TorikomiResult.ErrMsg)

            ' Same code mapping as SubMainProc, with the retry hint naming the delete button
            ' instead of the import button.
            Select Case iRtn
                Case 0
                    m_TorikomiResult.Result = enmImportResult.Ok
                Case 10
                    m_TorikomiResult.Result = enmImportResult.OkWarning
                Case 100
                    m_TorikomiResult.Result = enmImportResult.Cancel
                    Exit Try
                Case -50
                    m_TorikomiResult.Result = enmImportResult.DataErr
                    Exit Try
                Case -100, -150
                    m_TorikomiResult.Result = enmImportResult.Warikomi
                    m_TorikomiResult.ErrMsg &= ControlChars.CrLf & ControlChars.CrLf & "再度削除実行ボタンを押して下さい。"
                    Exit Try
                Case Else
                    m_TorikomiResult.Result = enmImportResult.Err
                    Exit Try
            End Select

            MessageBox.Show("受注データの削除が完了しました。", "伝票インポート", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            Dim objStack As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            m_TorikomiResult.ErrMsg = ex.Message & ControlChars.CrLf _
                      & ControlChars.CrLf _
                      & objStack.GetMethod.ReflectedType.ToString() & ControlChars.CrLf _
                      & objStack.GetMethod.Name
        Finally
            If Not bIsBgKick Then
                SubAfterImportBtn()
            End If
        End Try
    End Sub

    '******************************************************************************
    '機能：インポートした売上データの削除処理
    '******************************************************************************
    Private Sub SubMainProc_Uri_Delete()
        ' Same flow as SubMainProc_Jyu_Delete, for 売上 slips: the number range uses DenNo_Fr and
        ' DenNo_To on g_clsUri, and the call is MDL_C22_004_Uri.DataDeleteUri.
        Dim iRtn As Integer
        Dim bIsBgKick As Boolean = False

        Try
            Me.Enabled = False
            With m_TorikomiResult
                .Initialize()
                .SyoriType = enmTaisyo.Uri
            End With
            g_Errmsg.Clear()

            If MessageBox.Show("指定した条件のインポートした売上データを削除してもよろしいですか？", "伝票インポート", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then
                Exit Try
            End If

            ' The condition sorts by UH.DEN_YMD and then UH.DATA_NO, both descending.
            With SlipImportHelpers.g_clsUri.m_Joken
                .Initialize()
                .ImportFl = 1
                .DenNo_Fr = txtDenNo.Text
                .DenNo_To = txtDenNo.Text
                .Trk_Ymd_Fr = txtTorikomiYmdFr.Text.Trim() & " 00:00:00"
                .Trk_Ymd_To = txtTorikomiYmdTo.Text.Trim() & " 23:59:59"
                .OrderBy = "UH.DEN_YMD DESC, UH.DATA_NO DESC"
            End With

            Try
                Call Com05_PathBuild(FK01.gstrMyLogDirNm, "インポートデータ削除エラー（売上）_" & Format(Now, "yyyyMMddHHmmss") & ".txt", m_sErrLogFullPath)
            Catch ex As Exception
                Dim objStack As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
                m_TorikomiResult.ErrMsg = "エラーログのファイルのフルパスの作成に失敗しました。" & ControlChars.CrLf _
                                  & ControlChars.CrLf _
                                  & ex.Message & ControlChars.CrLf _
                                  & ControlChars.CrLf _
                                  & objStack.GetMethod.ReflectedType.ToString() & ControlChars.CrLf _
                                  & objStack.GetMethod.Name
                ' As in the 受注 delete, focus returns to the delete button after the path error is
                ' shown.
                m_TorikomiResult.FocusCtl = btnDelete
                Exit Sub
            End Try

            m_BgKick.Initialize()
            iRtn = MDL_C22_004_Uri.DataDeleteUri(Me, m_sErrLogFullPath, m_TorikomiResult.ErrMsg)

            ' A return of 10 gives OkWarning, which makes SubAfterImportBtn open the delete error
            ' log built above.
            Select Case iRtn
                Case 0
                    m_TorikomiResult.Result = enmImportResult.Ok
                Case 10
                    m_TorikomiResult.Result = enmImportResult.OkWarning
                Case 100
                    m_TorikomiResult.Result = enmImportResult.Cancel
                    Exit Try
                Case -50
                    m_TorikomiResult.Result = enmImportResult.DataErr
                    Exit Try
                Case -100, -150
                    m_TorikomiResult.Result = enmImportResult.Warikomi
                    m_TorikomiResult.ErrMsg &= ControlChars.CrLf & ControlChars.CrLf & "再度削除実行ボタンを押して下さい。"
                    Exit Try
                Case Else
                    m_TorikomiResult.Result = enmImportResult.Err
                    Exit Try
            End Select

            MessageBox.Show("売上データの削除が完了しました。", "伝票インポート", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            Dim objStack As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            m_TorikomiResult.ErrMsg = ex.Message & ControlChars.CrLf _
                      & ControlChars.CrLf _
                      & objStack.GetMethod.ReflectedType.ToString() & ControlChars.CrLf _
                      & objStack.GetMethod.Name
        Finally
            If Not bIsBgKick Then
                SubAfterImportBtn()
            End If
        End Try
    End Sub

    '******************************************************************************
    '機能：インポートした発注データの削除処理
    '******************************************************************************
    Private Sub SubMainProc_Htu_Delete()
        ' Same flow as SubMainProc_Jyu_Delete, for 発注 slips: g_clsHtu is filtered by HtuNo_Fr and
        ' HtuNo_To, and the call is HtuBodyImport.DataDeleteHtu.
        Dim iRtn As Integer
        Dim bIsBgKick As Boolean = False

        Try
            Me.Enabled = False
            With m_TorikomiResult
                .Initialize()
                .SyoriType = enmTaisyo.PurchaseOrder
            End With
            g_Errmsg.Clear()

            If MessageBox.Show("指定した条件のインポートした発注データを削除してもよろしいですか？", "伝票インポート", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then
                Exit Try
            End If

            With SlipImportHelpers.g_clsHtu.m_Joken
                .Initialize()
                .ImportFl = 1
                .HtuNo_Fr = txtDenNo.Text
                .HtuNo_To = txtDenNo.Text
                .Trk_Ymd_Fr = txtTorikomiYmdFr.Text.Trim() & " 00:00:00"
                .Trk_Ymd_To = txtTorikomiYmdTo.Text.Trim() & " 23:59:59"
                ' The sort is HH.DEN_YMD and then HH.HDATA_NO, both descending.
                .OrderBy = "HH.DEN_YMD DESC, HH.HDATA_NO DESC"
            End With

            Try
                Call Com05_PathBuild(FK01.gstrMyLogDirNm, "インポートデータ削除エラー（発注）_" & Format(Now, "yyyyMMddHHmmss") & ".txt", m_sErrLogFullPath)
            Catch ex As Exception
                Dim objStack As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
                m_TorikomiResult.ErrMsg = "エラーログのファイルのフルパスの作成に失敗しました。" & ControlChars.CrLf _
                                  & ControlChars.CrLf _
                                  & ex.Message & ControlChars.CrLf _
                                  & ControlChars.CrLf _
                                  & objStack.GetMethod.ReflectedType.ToString() & ControlChars.CrLf _
                                  & objStack.GetMethod.Name
                m_TorikomiResult.FocusCtl = btnDelete
                Exit Sub
            End Try

            m_BgKick.Initialize()
            iRtn = HtuBodyImport.DataDeleteHtu(Me, m_sErrLogFullPath, m_TorikomiResult.ErrMsg)

            Select Case iRtn
                Case 0
                    m_TorikomiResult.Result = enmImportResult.Ok
                Case 10
                    m_TorikomiResult.Result = enmImportResult.OkWarning
                Case 100
                    m_TorikomiResult.Result = enmImportResult.Cancel
                    Exit Try
                Case -50
                    m_TorikomiResult.Result = enmImportResult.DataErr
                    Exit Try
                Case -100, -150
                    m_TorikomiResult.Result = enmImportResult.Warikomi
                    m_TorikomiResult.ErrMsg &= ControlChars.CrLf & ControlChars.CrLf & "再度削除実行ボタンを押して下さい。"
                    Exit Try
                Case Else
                    m_TorikomiResult.Result = enmImportResult.Err
                    Exit Try
            End Select

            MessageBox.Show("発注データの削除が完了しました。", "伝票インポート", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            Dim objStack As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            m_TorikomiResult.ErrMsg = ex.Message & ControlChars.CrLf _
                      & ControlChars.CrLf _
                      & objStack.GetMethod.ReflectedType.ToString() & ControlChars.CrLf _
                      & objStack.GetMethod.Name
        Finally
            If Not bIsBgKick Then
                SubAfterImportBtn()
            End If
        End Try
    End Sub

    '******************************************************************************
    '機能：インポートした仕入データの削除処理
    '******************************************************************************
    Private Sub SubMainProc_Sir_Delete()
        ' Same flow as SubMainProc_Jyu_Delete, for 仕入 slips: g_clsSir is filtered by DenNo_Fr and
        ' DenNo_To, and the call is ImportDataMapper.DataDeleteSir.
        Dim iRtn As Integer
        Dim bIsBgKick As Boolean = False

        Try
            Me.Enabled = False
            With m_TorikomiResult
                .Initialize()
                .SyoriType = enmTaisyo.Purchase
            End With
            g_Errmsg.Clear()

            If MessageBox.Show("指定した条件のインポートした仕入データを削除してもよろしいですか？", "伝票インポート", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then
                Exit Try
            End If

            With SlipImportHelpers.g_clsSir.m_Joken
                .Initialize()
                .ImportFl = 1
                .DenNo_Fr = txtDenNo.Text
                .DenNo_To = txtDenNo.Text
                .Trk_Ymd_Fr = txtTorikomiYmdFr.Text.Trim() & " 00:00:00"
                .Trk_Ymd_To = txtTorikomiYmdTo.Text.Trim() & " 23:59:59"
                ' The sort is SH.DEN_YMD and then SH.DATA_NO, both descending.
                .OrderBy = "SH.DEN_YMD DESC, SH.DATA_NO DESC"
            End With

            Try
                Call Com05_PathBuild(FK01.gstrMyLogDirNm, "インポートデータ削除エラー（仕入）_" & Format(Now, "yyyyMMddHHmmss") & ".txt", m_sErrLogFullPath)
            Catch ex As Exception
                Dim objStack As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
                m_TorikomiResult.ErrMsg = "エラーログのファイルのフルパスの作成に失敗しました。" & ControlChars.CrLf _
                                  & ControlChars.CrLf _
                                  & ex.Message & ControlChars.CrLf _
                                  & ControlChars.CrLf _
                                  & objStack.GetMethod.ReflectedType.ToString() & ControlChars.CrLf _
                                  & objStack.GetMethod.Name
                m_TorikomiResult.FocusCtl = btnDelete
                Exit Sub
            End Try

            m_BgKick.Initialize()
            iRtn = ImportDataMapper.DataDeleteSir(Me, m_sErrLogFullPath, m_TorikomiResult.ErrMsg)

            Select Case iRtn
                Case 0
                    m_TorikomiResult.Result = enmImportResult.Ok
                Case 10
                    m_TorikomiResult.Result = enmImportResult.OkWarning
                Case 100
                    m_TorikomiResult.Result = enmImportResult.Cancel
                    Exit Try
                Case -50
                    m_TorikomiResult.Result = enmImportResult.DataErr
                    Exit Try
                Case -100, -150
                    m_TorikomiResult.Result = enmImportResult.Warikomi
                    m_TorikomiResult.ErrMsg &= ControlChars.CrLf & ControlChars.CrLf & "再度削除実行ボタンを押して下さい。"
                    Exit Try
                Case Else
                    m_TorikomiResult.Result = enmImportResult.Err
                    Exit Try
            End Select

            MessageBox.Show("仕入データの削除が完了しました。", "伝票インポート", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            Dim objStack As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            m_TorikomiResult.ErrMsg = ex.Message & ControlChars.CrLf _
                      & ControlChars.CrLf _
                      & objStack.GetMethod.ReflectedType.ToString() & ControlChars.CrLf _
                      & objStack.GetMethod.Name
        Finally
            If Not bIsBgKick Then
                SubAfterImportBtn()
            End If
        End Try
    End Sub

    '******************************************************************************
    '機能：インポート・削除処理後の後処理
    '******************************************************************************
    Private Sub SubAfterImportBtn()
        ' Restores the screen after any import or delete and reports the outcome in a fixed order.
        ' It brings the form to the front and re-enables it, moves focus, and opens the error log
        ' for DataErr or OkWarning. It then shows each g_Errmsg entry, then
        ' m_TorikomiResult.ErrMsg, then m_BgKick.ErrMsg. The work sits in Finally behind an empty
        ' Try, and the focus and Notepad steps swallow their own exceptions so the later messages
        ' still appear.
        Dim strErrMsg As String = ""

        Try
        Finally
            Call FK01_FncToTopGamen(Me.Handle, "")
            MyBase.Show()
            Me.Enabled = True

            Try
                ' Focus is set only on an enabled control, and FocusCtl is cleared afterwards so
                ' it does not carry into the next run.
                If m_TorikomiResult.FocusCtl IsNot Nothing AndAlso m_TorikomiResult.FocusCtl.Enabled Then
                    m_TorikomiResult.FocusCtl.Focus()
                End If
                m_TorikomiResult.FocusCtl = Nothing
            Catch ex As Exception
            End Try

            ' Notepad opens the log only when a path has been built. A run ending in Ok, Err,
            ' Cancel or Warikomi opens nothing.
            If m_TorikomiResult.Result = enmImportResult.DataErr OrElse m_TorikomiResult.Result = enmImportResult.OkWarning Then
                If m_sErrLogFullPath <> "" Then
                    Try
                        System.Diagnostics.Process.Start("notepad.exe", m_sErrLogFullPath)
                    Catch ex As Exception
                    End Try
                End If
            End If

            ' Messages collected in g_Errmsg during the run are shown one box at a time, in the
            ' order they were added.
            If g_Errmsg.Count <> 0 Then
                For iLoop As Integer = 0 To g_Errmsg.Count - 1
                    MessageBox.Show(g_Errmsg(iLoop).strErrMsg, "伝票インポート", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Next
            End If

            If m_TorikomiResult.ErrMsg <> "" Then
                MessageBox.Show(m_TorikomiResult.ErrMsg, "伝票インポート", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' strErrMsg is still empty at this point, so this takes m_BgKick.ErrMsg, which is
            ' empty after Initialize unless something sets it.
            If strErrMsg = "" Then
                strErrMsg = m_BgKick.ErrMsg
            ElseIf m_BgKick.ErrMsg <> "" Then
                strErrMsg = m_BgKick.ErrMsg & ControlChars.CrLf & ControlChars.CrLf & strErrMsg
            End If

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "伝票インポート", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '******************************************************************************
    '機能：サイドボタンを持つ入力コントロールのドラッグアンドドロップを許可する
    '******************************************************************************
    Private Sub InitChildCtrlAllowDrop(ParamArray PI_Container() As Control)
        ' Walks each container's direct children. A Ctl_GcColorText whose first side button is
        ' shown gets AllowDrop on its DropDown, and a Panel or GroupBox with children is walked by
        ' calling this method with that one control. Other container types are not entered.
        For iLoop As Integer = 0 To PI_Container.Length - 1
            For Each ctl As Control In PI_Container(iLoop).Controls
                Select Case True
                    Case TypeOf ctl Is Ctl_GcColorText
                        ' The Count check comes first, so SideButtons(0) is never read on an
                        ' editor with no side buttons.
                        If CType(ctl, Ctl_GcColorText).SideButtons.Count > 0 AndAlso CType(ctl, Ctl_GcColorText).SideButtons(0).Visible <> GrapeCity.Win.Editors.ButtonVisibility.NotShown Then
                            CType(ctl, Ctl_GcColorText).DropDown.AllowDrop = True
                        End If
                    Case TypeOf ctl Is Panel, TypeOf ctl Is GroupBox
                        If ctl.HasChildren Then
                            InitChildCtrlAllowDrop(ctl)
                        End If
                End Select
            Next
        Next
    End Sub

    Private Sub radImp_Jyu_CheckedChanged(sender As Object, e As EventArgs) Handles radImp_Jyu.CheckedChanged _
                                                                                , radImp_Uri.CheckedChanged _
                                                                                , radImp_Htu.CheckedChanged _
                                                                                , radImp_Sir.CheckedChanged
        ' Handles both halves of a radio switch, and the unchecking event exits at once. On the
        ' checking event, the box path is saved into the previous kind's slot and the new kind's
        ' path is loaded. For example, moving from 受注 (Tag 0) to 売上 (Tag 1) stores the box in
        ' m_filePath(0) and shows m_filePath(1).
        Dim strErrMsg As String = ""

        Try
            If Not CType(sender, RadioButton).Checked Then
                Exit Try
            End If

            ' Import becomes available once any kind is chosen.
            btnImport.Enabled = True

            ' m_prevRad is Nothing on the first selection during Load, so nothing overwrites the
            ' paths ReadIni just loaded.
            If m_prevRad IsNot Nothing Then
                m_filePath(CInt(m_prevRad.Tag)) = txtFilePath.Text
            End If
            txtFilePath.Text = m_filePath(CInt(CType(sender, RadioButton).Tag))
            m_prevRad = CType(sender, RadioButton)

        Catch ex As Exception
            Dim objStack As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message & ControlChars.CrLf _
                      & ControlChars.CrLf _
                      & objStack.GetMethod.ReflectedType.ToString() & ControlChars.CrLf _
                      & objStack.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "伝票インポート", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns the array position of the first checked import radio as enmTaisyo, or enmTaisyo.Uri
    ''' when none is checked, so callers get the same value for no selection as for 売上.
    ''' </summary>
    Private Function GetSelectedTaisyo() As enmTaisyo
        Dim enmRtn As enmTaisyo = enmTaisyo.Uri

        For iLoop As Integer = 0 To m_RadSyori.Length - 1
            If m_RadSyori(iLoop).Checked Then
                enmRtn = CType(iLoop, enmTaisyo)
                Exit For
            End If
        Next
        Return enmRtn
    End Function

    ''' <summary>
    ''' Result of one import or delete run. Being a structure held in a field, its members are
    ''' updated in place through m_TorikomiResult.
    ''' </summary>
    Private Structure typTorikomiResult
        Public SyoriType As enmTaisyo
        Public Result As enmImportResult
        Public SyoriCnt As gtypSyoriCnt
        Public ErrMsg As String
        Public FocusCtl As Control

        ''' <summary>
        ''' Result starts as Err, so a run that exits before setting it, such as a No at the delete
        ''' confirmation, is treated as Err and opens no log.
        ''' </summary>
        Public Sub Initialize()
            SyoriType = enmTaisyo.Uri
            Result = enmImportResult.Err
            SyoriCnt.Initialize()
            ErrMsg = ""
            FocusCtl = Nothing
        End Sub
    End Structure

    ''' <summary>
    ''' Only Initialize and ErrMsg are used in this class; SubAfterImportBtn shows ErrMsg when it is
    ''' set.
    ''' </summary>
    Private Structure typBgKickInfo
        Public TaskType As bgKickType
        Public TagerPdId As String
        Public ExeFullPath As String
        Public ExeCmdLine As String
        Public IsEntryOk As Boolean
        Public IsKickOk As Boolean
        Public ErrMsg As String

        Public Sub Initialize()
            TaskType = bgKickType.Empty
            TagerPdId = ""
            ExeFullPath = ""
            ExeCmdLine = ""
            IsEntryOk = False
            IsKickOk = False
            ErrMsg = ""
        End Sub
    End Structure

    ''' <summary>
    ''' InitErr is 0, the default value of an unassigned MyMode field, so m_mode counts as InitErr
    ''' until Load completes.
    ''' </summary>
    Private Enum MyMode As Integer
        InitErr = 0
        Init = 1
    End Enum

    Private Enum bgKickResult As Integer
        Ok = 0
        Err = 1
    End Enum

    Private Enum bgKickType As Integer
        Empty = 0
        KickChu = 1
    End Enum

    Private Enum enmDeleteFl As Integer
        Jyu = 0
        Uri = 1
        Htu = 2
        Sir = 3
    End Enum

    ''' <summary>
    ''' Set in SubMainProc and the delete procedures from module return codes: 0 Ok, 10 OkWarning,
    ''' 100 Cancel, -50 DataErr, -100 or -150 Warikomi, anything else Err. DataErr and OkWarning are
    ''' the two results that open the error log.
    ''' </summary>
    Private Enum enmImportResult As Integer
        Ok = 0
        OkWarning = 1
        Cancel = 2
        DataErr = 3
        Warikomi = 4
        Err = 5
    End Enum
End Class
