' Lets the user import one of nine master tables from a tab- or comma-separated text file or from
' clipboard text, after arranging which columns the file holds. Two list views work as a pair:
' listViewMoto holds the optional fields still available for the chosen master, and listViewSaki
' holds the ordered import columns, whose leading red items are required keys that stay in place.
' Drag and drop, the Delete key and the master combo box move items between the lists, and most
' changes redraw a preview of up to five rows through SpdMain_RePreview. Per-master file paths,
' title-row flags, encoding, separator and window geometry are kept in the program's ini file,
' while each master's column layout goes to its own F01_Config_ file when the master changes or
' the form closes. F5 checks the layout, fills m_arrID with the item Tags in column order and
' hands the file to the matching Import_ routine behind a progress form.
Imports System.IO
Imports OfficeOpenXml
Imports MiteRio.MDL_F01_Main

Public Class FRM_F01_001
    Inherits FRM_COM01_001

#Region "定数"
    ''' <summary>
    ''' Screen modes applied by SubChangeMode: InitErr hides the work panel and disables every
    ''' function key after a failed load, and Init shows the panel with only F5 usable.
    ''' </summary>
    Private Enum MyMode As Integer
        InitErr = 0
        Init = 1
    End Enum
#End Region

#Region "パブリック変数"

#End Region

#Region "プライベート変数"
    Private m_mode As MyMode        '画面モード
    ''' <summary>
    ''' Nine slots, indexes 0 to 8, one per master in the order ReadIni fills them;
    ''' cboMaster_SelectedIndexChanged indexes the array with m_taisyoM, so the slot order has to
    ''' match the numeric values of enmTaisyo.
    ''' </summary>
    Private m_filePath(8) As String 'ファイルパス
    ''' <summary>
    ''' Per-master flag meaning the first line of the file is a title row, indexed the same way as
    ''' m_filePath; it is True only when the ini value is exactly "1".
    ''' </summary>
    Private m_chkTitlId(8) As Boolean   'タイトル行チェック
    ''' <summary>
    ''' List view on which the last mouse press happened, set by listViewSaki_MouseDown for both
    ''' lists; the drop handlers compare it with the drop target to tell a reorder inside
    ''' listViewSaki from a move between lists, and then reset it to Nothing.
    ''' </summary>
    Private m_dragSrc As ListView = Nothing
#End Region

#Region "初期処理"
    '-------------------------------------------------------------------------------
    '   起動処理
    '-------------------------------------------------------------------------------
    Public Sub New()
        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        Dim strErrMsg As String = ""
        Dim strWrkVal As String = ""

        Try
            ' InitializeComponent() 呼び出しの後で初期化を追加します。
            Me.Text = Me.lblFrmTitle.Text

            ' The work panel stays hidden until Load switches to MyMode.Init, so a form whose load
            ' fails never shows it.
            pnl1.Visible = False

            '自分自身のWidth,Heightを前回終了時の値に設定  2017/06/12
            pnl1.Dock = DockStyle.Fill
            ' FormClosing stores WindowState as the enum's number through CStr, so the comparison
            ' here uses the same form: a saved "2" equals CStr(FormWindowState.Maximized) and
            ' maximizes the form. A saved minimized state is ignored so the form never opens
            ' minimized, and only another value restores the four size and position keys; a
            ' missing key or failed read leaves the designer values.
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", strWrkVal) = 0 And strWrkVal <> "" Then
                If strWrkVal = CStr(FormWindowState.Maximized) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf strWrkVal = CStr(FormWindowState.Minimized) Then
                    '初期状態のままとする
                Else
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", strWrkVal) = 0 And strWrkVal <> "" Then
                        ' CInt throws on a non-numeric stored value; the exception reaches the
                        ' Catch below, which shows the message and sets DialogResult to Abort.
                        Me.Width = CInt(strWrkVal)
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", strWrkVal) = 0 And strWrkVal <> "" Then
                        Me.Height = CInt(strWrkVal)
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", strWrkVal) = 0 And strWrkVal <> "" Then
                        Me.Top = CInt(strWrkVal)
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", strWrkVal) = 0 And strWrkVal <> "" Then
                        Me.Left = CInt(strWrkVal)
                    End If
                End If
            End If

            'iniファイルから設定を読込
            Call ReadIni()

            ' WinForms docks controls from the back of the z-order forward, so after these three
            ' calls pnlTitle and pnlFoot take their edges before the Fill-docked pnl1 takes the
            ' space that is left.
            pnl1.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()

            'コントロール設定
            lblKoumokuSetumei.Text = ""
            lblSelectSur.Text = ""
            lblImportSur.Text = ""
            txtFilePath.Text = ""

            ' ReadIni has already run, and that order matters: setting SelectedIndex below can run
            ' cboMaster_SelectedIndexChanged, which reads m_filePath and m_chkTitlId for the
            ' chosen master. The value given with each entry is the enmTaisyo member that the
            ' handler copies from the item's Tag into m_taisyoM.
            With Me.cboMaster
                .Items.Clear()
                .AddList("得意先マスタ", enmTaisyo.Toksk)
                .AddList("仕入先マスタ", enmTaisyo.Sirsk)
                .AddList("商品マスタ", enmTaisyo.Hin)
                .AddList("得意先別商品単価マスタ", enmTaisyo.TokskTnk)
                .AddList("仕入先別商品単価マスタ", enmTaisyo.SirskTnk)
                .AddList("通貨別単価マスタ", enmTaisyo.TukaTnk)
                .AddList("納入先マスタ", enmTaisyo.Nounyu)
                .AddList("構成商品マスタ", enmTaisyo.KouseiHin)
                .AddList("口座マスタ", enmTaisyo.Koza)

                ' When the selection handler runs from here, it loads the first master's required
                ' items, saved column layout and preview while the form is not yet visible, so no
                ' layout file is written for a previous target.
                .SelectedIndex = 0
            End With

            ' Both lists accept drops; whether a given drop does anything is decided in the
            ' DragEnter, DragOver and DragDrop handlers.
            Me.listViewMoto.AllowDrop = True
            Me.listViewSaki.AllowDrop = True

            ' The handler is also called directly, so the enabled state of the path box, browse
            ' button and clipboard button is set even when Checked was already True and no
            ' CheckedChanged event fired.
            radFrom_File.Checked = True
            Call radFrom_File_CheckedChanged(Nothing, Nothing)

        Catch ex As Exception
            ' GetFrame(0) is the frame of the method running this Catch, so the message names this
            ' class and method; every handler on this form uses the same pattern to turn an
            ' exception into a message box instead of letting it escape.
            Dim stHandle As Diagnostics.StackFrame = New Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & stHandle.GetMethod().ReflectedType.ToString & vbCrLf & stHandle.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "マスタインポート", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' When construction fails, Abort is reported to a caller that shows this form as a
                ' dialog.
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub
    '-------------------------------------------------------------------------------
    '   ロードイベント
    '-------------------------------------------------------------------------------
    Private Sub FRM_F01_001_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim strErrMsg As String = ""

        Try
            'ＡｃｔｉｖｅＰＧ更新
            If FK01_UpdateActivePG(gstrPgID, Me.Handle, strErrMsg) < 0 Then
                ' Exit Try skips the shortcut and mode setup; any text that FK01_UpdateActivePG
                ' left in strErrMsg is shown in Finally, which also switches the screen to
                ' InitErr.
                Exit Try
            End If

            'ショートカットキー
            CtlDef.SetShortcuts(Me, GcShortcut1, {NameOf(txtFilePath)}, True)

            '画面モードを設定
            SubChangeMode(MyMode.Init)
        Catch ex As Exception
            Dim stHandle As Diagnostics.StackFrame = New Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & stHandle.GetMethod().ReflectedType.ToString & vbCrLf & stHandle.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "マスタインポート", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                SubChangeMode(MyMode.InitErr)
            End If
        End Try
    End Sub
    '-------------------------------------------------------------------------------
    '   画面クローズ処理
    '-------------------------------------------------------------------------------
    Private Sub FRM_M32_001_FormClosing(sender As Object, e As FormClosingEventArgs) _
                                            Handles Me.FormClosing
        '操作ログ出力
        FK01_WriteOpeLog("終了", "")

        ''---------------------------------------------------------
        ''  ＧＡＭＥＮサイズ、位置の記憶Iniファイルに書き込む
        ''---------------------------------------------------------
        '自分自身のWidth,Heightを記憶  2017/06/12
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(Me.WindowState))
        ' Geometry is written on every close, including the size of a maximized window; the
        ' constructor uses the size keys only when the saved state is neither maximized nor
        ' minimized.
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))

        ' The current master's column layout is saved here and whenever another master is chosen.
        ' The file path and title-row flag are not saved on close; WriteIni stores them only when
        ' F5 passes its checks.
        Call WriteSetteiFile(m_taisyoM)
    End Sub
#End Region

#Region "キー処理"
    '-------------------------------------------------------------------------------
    '   キーイベント
    '-------------------------------------------------------------------------------
    Private Sub FRM_LU42_001_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        'コンボドロップダウン中でない　かつ　処理可能な状態であることを確認　
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) = False AndAlso Me.Enabled = True Then
            Select Case e.KeyCode
                Case Keys.Enter
                    Select Case Me.ActiveControl.Name
                        ' Enter is handled only in the file path box. A filled box moves focus to
                        ' the title-row check box, an empty one opens the browse dialog through
                        ' btnSansyo_Click, and e.Handled stops further Enter processing.
                        Case NameOf(txtFilePath)
                            e.Handled = True
                            If txtFilePath.Text.Trim <> "" Then
                                Me.ActiveControl = chkKoumokuId
                            Else
                                Call btnSansyo_Click(Nothing, Nothing)
                            End If
                    End Select
            End Select
        End If
    End Sub
#End Region

#Region "メニュー処理"
    ''' <summary>
    ''' Applies a screen mode: it sets panel visibility, sets the state of function keys F5 to F11
    ''' through SyoriBtnChg, and for Init puts the initial focus on cboMaster. An unknown mode only
    ''' produces a message box.
    ''' </summary>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        Dim strErrMsg As String = ""

        Try
            Select Case PI_Mode
                Case MyMode.InitErr                 '初期処理(必須項目取得失敗)
                    pnl1.Visible = False
                    '//-- 処理ボタン設定
                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                Case MyMode.Init                    '初期状態
                    pnl1.Visible = True
                    '//-- 処理ボタン設定
                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                    '初期フォーカス
                    Me.ActiveControl = cboMaster
                Case Else
                    strErrMsg = "入力パラメータが不正です。" & vbCrLf & _
                                "PI_Mode = " & PI_Mode & "  " & "SubChangeModeプロシージャ"
            End Select

            ' Records the mode just applied as the current screen state.
            m_mode = PI_Mode
        Catch ex As Exception
            Dim stHandle As Diagnostics.StackFrame = New Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & stHandle.GetMethod().ReflectedType.ToString & vbCrLf & stHandle.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "マスタインポート", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#Region "処理"
    '===============================================================================
    '   概　要  ： F05 取込処理
    '   備　考  ： 
    '===============================================================================
    Protected Overrides Sub SubF5Syori()
        Dim strErrMsg As String = ""
        Dim intRtn As Integer

        Try
            ' The whole form is disabled during the import. Both the success path and Finally
            ' enable it again and restore the cursor, so an Exit Try or an exception never leaves
            ' it locked.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            FK01_WriteOpeLog("インポート", "対象マスタ: " & Me.cboMaster.Text)

            ' A failed check (empty path or too few import columns) has already shown its own
            ' message, so strErrMsg stays empty and Finally only unlocks the form. FncErrCheck
            ' also rebuilds m_arrID from the current column list just before the import.
            intRtn = FncErrCheck()
            If intRtn < 0 Then Exit Try

            ' The path and title-row flag are stored for the chosen master only after the checks
            ' pass, so a rejected attempt keeps the previous ini values.
            Call WriteIni(m_taisyoM)

            Dim cnt As Integer

            ' Progress form with four labelled stages, held in the shared m_frmSyori; it is closed
            ' below on success, or by Finally if an early exit leaves it open.
            m_frmSyori = New FRM_COM09_001(Me, True,
                    {"ファイル読み込み中", "インポート準備中", "項目チェック中", "インポート中"})

            m_frmSyori.SetBarValue(1, 0, 0)
            cnt = 0
            ' cnt is the number of leading lines to skip: 1 when the title-row box is checked and
            ' 0 otherwise. The preview uses the same rule through intKoumokuId.
            If chkKoumokuId.Checked = True Then cnt = 1

            ' Dispatch on the master chosen in cboMaster; each routine receives the path, the skip
            ' count and strErrMsg. Any text in strErrMsg when Exit Try is taken is shown by
            ' Finally.
            Select Case m_taisyoM
                Case enmTaisyo.Toksk
                    intRtn = Import_Toksk(txtFilePath.Text, cnt, strErrMsg)
                Case enmTaisyo.Sirsk
                    intRtn = Import_Sirsk(txtFilePath.Text, cnt, strErrMsg)
                Case enmTaisyo.Hin
                    intRtn = Import_Hin(txtFilePath.Text, cnt, strErrMsg)
                Case enmTaisyo.TokskTnk
                    intRtn = Import_TokskTnk(txtFilePath.Text, cnt, strErrMsg)
                Case enmTaisyo.SirskTnk
                    intRtn = Import_SirskTnk(txtFilePath.Text, cnt, strErrMsg)
                Case enmTaisyo.TukaTnk
                    intRtn = Import_TukaTnk(txtFilePath.Text, cnt, strErrMsg)
                Case enmTaisyo.Nounyu
                    intRtn = Import_Nounyu(txtFilePath.Text, cnt, strErrMsg)
                Case enmTaisyo.KouseiHin
                    intRtn = Import_KouseiHin(txtFilePath.Text, cnt, strErrMsg)
                Case enmTaisyo.Koza
                    intRtn = Import_Koza(txtFilePath.Text, cnt, strErrMsg)
            End Select
            If intRtn < 0 Then Exit Try

            ' Brings this form back to the front and closes the progress form before the
            ' completion message, so the message opens over this form.
            Call FK01_FncToTopGamen(Me.Handle, strErrMsg)
            m_frmSyori.Close()
            m_frmSyori = Nothing

            ' The added and changed record totals come from the shared counters m_insCnt and
            ' m_updCnt.
            MessageBox.Show("インポートが終了しました" & vbCrLf &
                            "追加データ数 = " & m_insCnt & "件" & vbCrLf &
                            "変更データ数 = " & m_updCnt & "件",
                            "マスタインポート", MessageBoxButtons.OK, MessageBoxIcon.Information)

            Me.Enabled = True
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Dim stHandle As Diagnostics.StackFrame = New Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & stHandle.GetMethod().ReflectedType.ToString & vbCrLf & stHandle.GetMethod.Name
        Finally
            ' If m_frmSyori is still set here, the import stopped early. Errors while closing it
            ' are swallowed so the unlock and the error message below always run.
            Try
                If m_frmSyori IsNot Nothing Then
                    Call FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "マスタインポート", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' F6 and F8 to F11 have empty bodies; SubChangeMode sets those keys OutOfUse in both modes.
    ''' </summary>
    Protected Overrides Sub SubF6Syori()
    End Sub

    Protected Overrides Sub SubF8Syori()
    End Sub

    Protected Overrides Sub SubF9Syori()
    End Sub

    Protected Overrides Sub SubF10Syori()

    End Sub

    Protected Overrides Sub SubF11Syori()

    End Sub

    '===============================================================================
    '   概　要  ： iniファイル入出力処理(読込)
    '   引　数  ： なし
    '   戻り値  ： ０ ： 正常終了
    '             －１： エラー
    '   備　考  ： なし
    '===============================================================================
    Private Function ReadIni() As Integer
        Dim strErrMsg As String = ""
        Dim strWrkVal As String = ""
        Dim intRtn As Integer = -255

        Try
            ' All nine slots are reset first, so a key that is missing or fails to read leaves an
            ' empty path and an unchecked title flag.
            For i As Integer = 0 To m_filePath.Length - 1
                m_filePath(i) = ""
                m_chkTitlId(i) = False
            Next

            ' The path is taken whenever the read succeeds, even when the stored value is empty.
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "FilePath_Toksk", strWrkVal) = 0 Then
                m_filePath(0) = strWrkVal
            End If
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "FilePath_Sirsk", strWrkVal) = 0 Then
                m_filePath(1) = strWrkVal
            End If
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "FilePath_Hin", strWrkVal) = 0 Then
                m_filePath(2) = strWrkVal
            End If
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "FilePath_TokskTnk", strWrkVal) = 0 Then
                m_filePath(3) = strWrkVal
            End If
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "FilePath_SirskTnk", strWrkVal) = 0 Then
                m_filePath(4) = strWrkVal
            End If
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "FilePath_TukaTnk", strWrkVal) = 0 Then
                m_filePath(5) = strWrkVal
            End If
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "FilePath_Nounyu", strWrkVal) = 0 Then
                m_filePath(6) = strWrkVal
            End If
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "FilePath_KouseiHin", strWrkVal) = 0 Then
                m_filePath(7) = strWrkVal
            End If
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "FilePath_Koza", strWrkVal) = 0 Then
                m_filePath(8) = strWrkVal
            End If

            ' Both sides of And are evaluated. Only the exact value "1" turns the flag on, so "0",
            ' an empty value or a failed read all give False.
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "TitleId_Toksk", strWrkVal) = 0 And strWrkVal = "1" Then
                m_chkTitlId(0) = True
            Else
                m_chkTitlId(0) = False
            End If
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "TitleId_Sirsk", strWrkVal) = 0 And strWrkVal = "1" Then
                m_chkTitlId(1) = True
            Else
                m_chkTitlId(1) = False
            End If
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "TitleId_Hin", strWrkVal) = 0 And strWrkVal = "1" Then
                m_chkTitlId(2) = True
            Else
                m_chkTitlId(2) = False
            End If
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "TitleId_TokskTnk", strWrkVal) = 0 And strWrkVal = "1" Then
                m_chkTitlId(3) = True
            Else
                m_chkTitlId(3) = False
            End If
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "TitleId_SirskTnk", strWrkVal) = 0 And strWrkVal = "1" Then
                m_chkTitlId(4) = True
            Else
                m_chkTitlId(4) = False
            End If
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "TitleId_TukaTnk", strWrkVal) = 0 And strWrkVal = "1" Then
                m_chkTitlId(5) = True
            Else
                m_chkTitlId(5) = False
            End If
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "TitleId_Nounyu", strWrkVal) = 0 And strWrkVal = "1" Then
                m_chkTitlId(6) = True
            Else
                m_chkTitlId(6) = False
            End If
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "TitleId_KouseiHin", strWrkVal) = 0 And strWrkVal = "1" Then
                m_chkTitlId(7) = True
            Else
                m_chkTitlId(7) = False
            End If
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "TitleId_Koza", strWrkVal) = 0 And strWrkVal = "1" Then
                m_chkTitlId(8) = True
            Else
                m_chkTitlId(8) = False
            End If

            ' 0 means Shift_JIS and 1 UTF-8. A missing key keeps 0 without touching the radio
            ' buttons, and any stored value other than "ShiftJIS" selects UTF-8. When the
            ' Shift_JIS button's checked state flips, radMoji_ShiftJIS_CheckedChanged runs, which
            ' writes the key back and redraws the preview.
            m_txtCharactorCode = 0
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "CharactorCode", strWrkVal) = 0 Then
                If strWrkVal = "ShiftJIS" Then
                    m_txtCharactorCode = 0
                    radMoji_ShiftJIS.Checked = True
                Else
                    m_txtCharactorCode = 1
                    radMoji_UTF8.Checked = True
                End If
            End If

            ' 0 means tab and 1 comma, with the same defaulting: a missing key keeps 0, and any
            ' stored value other than "Tab" selects comma.
            m_txtSeparator = 0
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Separator", strWrkVal) = 0 Then
                If strWrkVal = "Tab" Then
                    m_txtSeparator = 0
                    radKugiri_Tab.Checked = True
                Else
                    m_txtSeparator = 1
                    radKugiri_Comma.Checked = True
                End If
            End If

            ' Returns 0 on success and stays -255 after an exception; the constructor ignores the
            ' result.
            intRtn = 0
        Catch ex As Exception
            Dim stHandle As Diagnostics.StackFrame = New Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & stHandle.GetMethod().ReflectedType.ToString & vbCrLf & stHandle.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "マスタインポート", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRtn
    End Function

    '===============================================================================
    '   概　要  ： iniファイル入出力処理(書込)
    '   引　数  ： PI_Taisyo    I   mastIn 対象マスタ
    '   戻り値  ： ０ ： 正常終了
    '             －１： エラー
    '   備　考  ： なし
    '===============================================================================
    Private Function WriteIni(ByVal PI_Taisyo As enmTaisyo) As Integer
        Dim strErrMsg As String = ""
        Dim intRtn As Integer = -255

        Try
            ' Only the chosen master's path and title flag are written, the flag as "1" or "0" to
            ' match what ReadIni accepts.
            Select Case PI_Taisyo
                Case enmTaisyo.Toksk
                    Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "FilePath_Toksk", Me.txtFilePath.Text)
                    If chkKoumokuId.Checked = True Then
                        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "TitleId_Toksk", "1")
                    Else
                        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "TitleId_Toksk", "0")
                    End If

                Case enmTaisyo.Sirsk
                    Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "FilePath_Sirsk", Me.txtFilePath.Text)
                    If chkKoumokuId.Checked = True Then
                        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "TitleId_Sirsk", "1")
                    Else
                        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "TitleId_Sirsk", "0")
                    End If

                Case enmTaisyo.Hin
                    Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "FilePath_Hin", Me.txtFilePath.Text)
                    If chkKoumokuId.Checked = True Then
                        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "TitleId_Hin", "1")
                    Else
                        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "TitleId_Hin", "0")
                    End If

                Case enmTaisyo.TokskTnk
                    Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "FilePath_TokskTnk", Me.txtFilePath.Text)
                    If chkKoumokuId.Checked = True Then
                        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "TitleId_TokskTnk", "1")
                    Else
                        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "TitleId_TokskTnk", "0")
                    End If

                Case enmTaisyo.SirskTnk
                    Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "FilePath_SirskTnk", Me.txtFilePath.Text)
                    If chkKoumokuId.Checked = True Then
                        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "TitleId_SirskTnk", "1")
                    Else
                        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "TitleId_SirskTnk", "0")
                    End If

                Case enmTaisyo.TukaTnk
                    Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "FilePath_TukaTnk", Me.txtFilePath.Text)
                    If chkKoumokuId.Checked = True Then
                        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "TitleId_TukaTnk", "1")
                    Else
                        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "TitleId_TukaTnk", "0")
                    End If

                Case enmTaisyo.Nounyu
                    Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "FilePath_Nounyu", Me.txtFilePath.Text)
                    If chkKoumokuId.Checked = True Then
                        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "TitleId_Nounyu", "1")
                    Else
                        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "TitleId_Nounyu", "0")
                    End If

                Case enmTaisyo.KouseiHin
                    Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "FilePath_KouseiHin", Me.txtFilePath.Text)
                    If chkKoumokuId.Checked = True Then
                        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "TitleId_KouseiHin", "1")
                    Else
                        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "TitleId_KouseiHin", "0")
                    End If

                Case enmTaisyo.Koza
                    Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "FilePath_Koza", Me.txtFilePath.Text)
                    If chkKoumokuId.Checked = True Then
                        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "TitleId_Koza", "1")
                    Else
                        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "TitleId_Koza", "0")
                    End If

            End Select

            '文字コード:0x->シフトJIS/1x->utf-8 
            If m_txtCharactorCode = 0 Then
                ' Encoding and separator are one shared setting rather than a per-master one, so
                ' they are written whichever master is chosen.
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "CharactorCode", "ShiftJIS")
            Else
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "CharactorCode", "UTF-8")
            End If
            '区切り文字:0x->タブ/1x->カンマ
            If m_txtSeparator = 0 Then
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Separator", "Tab")
            Else
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Separator", "Comma")
            End If

            intRtn = 0
        Catch ex As Exception
            Dim stHandle As Diagnostics.StackFrame = New Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & stHandle.GetMethod().ReflectedType.ToString & vbCrLf & stHandle.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "マスタインポート", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRtn
    End Function

    '===============================================================================
    '   概　要  ： 設定情報を設定ファイルから読込む
    '   引　数  ： PI_Taisyo    I   mastIn 対象マスタ
    '   戻り値  ： ０ ： 正常終了
    '             －１： エラー
    '   備　考  ： なし
    '===============================================================================
    Private Function ReadSetteiFile(ByVal PI_Taisyo As enmTaisyo) As Integer
        Dim strErrMsg As String = ""
        Dim intRtn As Integer = -255
        Dim objReader As StreamReader = Nothing
        Dim pathName As String = ""

        Try
            ' m_arrNm is shared state that receives the saved column names. It is cleared first,
            ' so a missing or unreadable file yields an empty list.
            m_arrNm.Clear()

            ' There is one layout file per master, named from the enum member name (for example
            ' F01_Config_Toksk) inside gstrMyRegDirNm; WriteSetteiFile builds the same name.
            Call Com05_PathBuild(gstrMyRegDirNm, "F01_Config_" & PI_Taisyo.ToString, pathName)

            Dim strLine As String     '行

            Try
                ' Failing to open the file, such as when no layout has been saved yet for this
                ' master, is not treated as an error: 0 is returned with m_arrNm empty.
                objReader = New StreamReader(pathName)
            Catch ex As Exception
                intRtn = 0
                Return intRtn
            End Try

            strLine = objReader.ReadLine
            ' ReadLine returns Nothing at the end of the file, and in VB Nothing = "" is True. The
            ' loop therefore stops at the end of the file or at the first empty line, whichever
            ' comes first.
            Do Until strLine = ""
                m_arrNm.Add(strLine)
                strLine = objReader.ReadLine
            Loop

            ' The reader is closed and set to Nothing so Finally does not close it again; Finally
            ' handles the exception path.
            objReader.Close()
            objReader.Dispose()
            objReader = Nothing

            intRtn = 0
        Catch ex As Exception
            Dim stHandle As Diagnostics.StackFrame = New Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & stHandle.GetMethod().ReflectedType.ToString & vbCrLf & stHandle.GetMethod.Name
        Finally
            If objReader IsNot Nothing Then
                objReader.Close()
                objReader.Dispose()
            End If

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "マスタインポート", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRtn
    End Function
    '===============================================================================
    '   概　要  ： 設定情報を設定ファイルに書込む
    '   引　数  ： PI_Taisyo    I   mastIn 対象マスタ
    '   戻り値  ： ０ ： 正常終了
    '             －１： エラー
    '   備　考  ： なし
    '===============================================================================
    Private Function WriteSetteiFile(ByVal PI_Taisyo As enmTaisyo) As Integer
        Dim strErrMsg As String = ""
        Dim intRtn As Integer = -255
        Dim objWriter As StreamWriter = Nothing
        Dim pathName As String = ""

        Try
            Call Com05_PathBuild(gstrMyRegDirNm, "F01_Config_" & PI_Taisyo.ToString, pathName)

            ' The False argument means overwrite, so the file always reflects the current list
            ' only.
            objWriter = New StreamWriter(pathName, False)

            ' Red items are the required keys that cboMaster_SelectedIndexChanged adds again on
            ' every switch, so only the optional columns are written, one name per line in column
            ' order. An empty list writes an empty file, which later reads back as no saved
            ' columns.
            For i As Integer = 0 To listViewSaki.Items.Count - 1
                If listViewSaki.Items(i).ForeColor <> Color.Red Then
                    objWriter.WriteLine(listViewSaki.Items(i).Text)
                End If
            Next

            objWriter.Close()
            objWriter.Dispose()
            objWriter = Nothing

            intRtn = 0
        Catch ex As Exception
            Dim stHandle As Diagnostics.StackFrame = New Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & stHandle.GetMethod().ReflectedType.ToString & vbCrLf & stHandle.GetMethod.Name
        Finally
            If objWriter IsNot Nothing Then
                objWriter.Close()
                objWriter.Dispose()
            End If

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "マスタインポート", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRtn
    End Function

    Private Sub cboMaster_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboMaster.SelectedIndexChanged
        Dim strErrMsg As String = ""

        Try
            ' Before switching, the columns of the master being left are saved under the old
            ' m_taisyoM; this is skipped while the form is still hidden during construction.
            If Me.Visible = True Then
                Call WriteSetteiFile(m_taisyoM)
            End If

            ' m_taisyoM is the shared target on which F5, the ini keys, the layout file name and
            ' the required-column checks all depend.
            m_taisyoM = Me.cboMaster.SelectedItem.Tag '対象マスタ(後続処理で参照するグローバル変数に格納)

            listViewMoto.Visible = True
            lblSetumei2.Visible = False
            lblKoumokuSetumei.Text = ""
            ' listViewSaki starts empty, and the Select below adds the required items first so
            ' they sit at the top of the list.
            listViewSaki.Items.Clear()

            ' Each case adds the master's required key columns in red with Tag equal to their
            ' position (0, 1, 2), fills listViewMoto with that master's optional fields, and sets
            ' the encoding buttons. Elsewhere on this form, red marks an item as required: it is
            ' never moved, returned or saved to the layout file.
            Select Case m_taisyoM
                Case enmTaisyo.Toksk
                    Dim item As New ListViewItem : item.Text = "得意先コード"
                    ' The tooltip starts with a line break so ShowKoumokuSetumei can place it
                    ' under the item name; the template export trims the break off.
                    item.ToolTipText = vbCrLf & "１列目に必ず指定してください"
                    item.ToolTipText &= vbCrLf & 14 & " ﾊﾞｲﾄまで"
                    item.Tag = listViewSaki.Items.Count : item.ForeColor = Color.Red : listViewSaki.Items.Add(item)

                    MDL_F01_Toksk.SetListTokskItem(listViewMoto, "")

                    radMoji_ShiftJIS.Enabled = True
                    radMoji_ShiftJIS.BackColor = Color.Transparent
                    radMoji_UTF8.Enabled = True
                    radMoji_UTF8.BackColor = Color.Transparent
                    pnlMoji.BackColor = Color.Transparent

                Case enmTaisyo.Sirsk
                    Dim item As New ListViewItem : item.Text = "仕入先コード"
                    item.ToolTipText = vbCrLf & "１列目に必ず指定してください"
                    item.ToolTipText &= vbCrLf & 14 & " ﾊﾞｲﾄまで"
                    item.Tag = listViewSaki.Items.Count : item.ForeColor = Color.Red : listViewSaki.Items.Add(item)

                    MDL_F01_Sirsk.SetListSirskItem(listViewMoto, "")

                    radMoji_ShiftJIS.Enabled = True
                    radMoji_ShiftJIS.BackColor = Color.Transparent
                    radMoji_UTF8.Enabled = True
                    radMoji_UTF8.BackColor = Color.Transparent
                    pnlMoji.BackColor = Color.Transparent

                Case enmTaisyo.Hin
                    Dim item As New ListViewItem : item.Text = "商品コード"
                    item.ToolTipText = vbCrLf & "１列目に必ず指定してください"
                    item.ToolTipText &= vbCrLf & 14 & " ﾊﾞｲﾄまで"
                    item.Tag = listViewSaki.Items.Count : item.ForeColor = Color.Red : listViewSaki.Items.Add(item)

                    MDL_F01_Hin.SetListHinItem(listViewMoto, "")

                    radMoji_ShiftJIS.Enabled = True
                    radMoji_ShiftJIS.BackColor = Color.Transparent
                    radMoji_UTF8.Enabled = True
                    radMoji_UTF8.BackColor = Color.Transparent
                    pnlMoji.BackColor = Color.Transparent

                Case enmTaisyo.TokskTnk
                    Dim item As New ListViewItem : item.Text = "得意先コード"
                    item.ToolTipText = vbCrLf & "１列目に必ず指定してください"
                    item.ToolTipText &= vbCrLf & "得意先マスタに登録済みのコードを指定"
                    item.Tag = listViewSaki.Items.Count : item.ForeColor = Color.Red : listViewSaki.Items.Add(item)

                    item = New ListViewItem : item.Text = "商品コード"
                    item.ToolTipText = vbCrLf & "２列目に必ず指定してください"
                    item.ToolTipText &= vbCrLf & "商品マスタに登録済みのコードを指定"
                    item.Tag = listViewSaki.Items.Count : item.ForeColor = Color.Red : listViewSaki.Items.Add(item)

                    item = New ListViewItem : item.Text = "単価区分"
                    item.ToolTipText = vbCrLf & "３列目に必ず指定してください"
                    item.ToolTipText &= vbCrLf & "英大文字を指定"
                    item.ToolTipText &= vbCrLf & "P:数量　C:ケース　K:重量"
                    item.Tag = listViewSaki.Items.Count : item.ForeColor = Color.Red : listViewSaki.Items.Add(item)

                    MDL_F01_TokskTnk.SetListTokskTnkItem(listViewMoto, "")

                    ' Price masters force Shift_JIS and lock both encoding buttons with the locked
                    ' colour. Setting Checked can run radMoji_ShiftJIS_CheckedChanged, which
                    ' stores "ShiftJIS" in the ini and redraws the preview.
                    radMoji_ShiftJIS.Checked = True
                    radMoji_ShiftJIS.Enabled = False
                    radMoji_ShiftJIS.BackColor = CtlDef.lockedBackColor
                    radMoji_UTF8.Enabled = False
                    radMoji_UTF8.BackColor = CtlDef.lockedBackColor
                    pnlMoji.BackColor = CtlDef.lockedBackColor

                Case enmTaisyo.SirskTnk
                    Dim item As New ListViewItem : item.Text = "仕入先コード"
                    item.ToolTipText = vbCrLf & "１列目に必ず指定してください"
                    item.ToolTipText &= vbCrLf & "仕入先マスタに登録済みのコードを指定"
                    item.Tag = listViewSaki.Items.Count : item.ForeColor = Color.Red : listViewSaki.Items.Add(item)

                    item = New ListViewItem : item.Text = "商品コード"
                    item.ToolTipText = vbCrLf & "２列目に必ず指定してください"
                    item.ToolTipText &= vbCrLf & "商品マスタに登録済みのコードを指定"
                    item.Tag = listViewSaki.Items.Count : item.ForeColor = Color.Red : listViewSaki.Items.Add(item)

                    item = New ListViewItem : item.Text = "原単価区分"
                    item.ToolTipText = vbCrLf & "３列目に必ず指定してください"
                    item.ToolTipText &= vbCrLf & "英大文字を指定"
                    item.ToolTipText &= vbCrLf & "P:数量　K:重量"
                    item.Tag = listViewSaki.Items.Count : item.ForeColor = Color.Red : listViewSaki.Items.Add(item)

                    MDL_F01_SirskTnk.SetListSirskTnkItem(listViewMoto, "")

                    radMoji_ShiftJIS.Checked = True
                    radMoji_ShiftJIS.Enabled = False
                    radMoji_ShiftJIS.BackColor = CtlDef.lockedBackColor
                    radMoji_UTF8.Enabled = False
                    radMoji_UTF8.BackColor = CtlDef.lockedBackColor
                    pnlMoji.BackColor = CtlDef.lockedBackColor

                Case enmTaisyo.TukaTnk
                    Dim item As New ListViewItem : item.Text = "通貨コード"
                    item.ToolTipText = vbCrLf & "１列目に必ず指定してください"
                    item.ToolTipText &= vbCrLf & "通貨マスタに登録済みのコードを指定。JPYは不可"
                    item.Tag = listViewSaki.Items.Count : item.ForeColor = Color.Red : listViewSaki.Items.Add(item)

                    item = New ListViewItem : item.Text = "商品コード"
                    item.ToolTipText = vbCrLf & "２列目に必ず指定してください"
                    item.ToolTipText &= vbCrLf & "商品マスタに登録済みのコードを指定"
                    item.Tag = listViewSaki.Items.Count : item.ForeColor = Color.Red : listViewSaki.Items.Add(item)

                    MDL_F01_TukaTnk.SetListTukaTnkItem(listViewMoto, "")

                    radMoji_ShiftJIS.Checked = True
                    radMoji_ShiftJIS.Enabled = False
                    radMoji_ShiftJIS.BackColor = CtlDef.lockedBackColor
                    radMoji_UTF8.Enabled = False
                    radMoji_UTF8.BackColor = CtlDef.lockedBackColor
                    pnlMoji.BackColor = CtlDef.lockedBackColor

                Case enmTaisyo.Nounyu
                    Dim item As New ListViewItem : item.Text = "納入先コード "
                    item.ToolTipText = vbCrLf & "１列目に必ず指定してください"
                    item.ToolTipText &= vbCrLf & 14 & " ﾊﾞｲﾄまで"
                    item.Tag = listViewSaki.Items.Count : item.ForeColor = Color.Red : listViewSaki.Items.Add(item)

                    MDL_F01_Nounyu.SetListNounyuItem(listViewMoto, "")

                    radMoji_ShiftJIS.Enabled = True
                    radMoji_ShiftJIS.BackColor = Color.Transparent
                    radMoji_UTF8.Enabled = True
                    radMoji_UTF8.BackColor = Color.Transparent
                    pnlMoji.BackColor = Color.Transparent

                Case enmTaisyo.KouseiHin
                    Dim item As New ListViewItem : item.Text = "完成品コード "
                    item.ToolTipText = vbCrLf & "１列目に必ず指定してください"
                    item.ToolTipText &= vbCrLf & 14 & " ﾊﾞｲﾄまで"
                    item.Tag = listViewSaki.Items.Count : item.ForeColor = Color.Red : listViewSaki.Items.Add(item)

                    item = New ListViewItem : item.Text = "材料商品コード"
                    item.ToolTipText = vbCrLf & "２列目に必ず指定してください"
                    item.ToolTipText &= vbCrLf & 14 & " ﾊﾞｲﾄまで"
                    item.Tag = listViewSaki.Items.Count : item.ForeColor = Color.Red : listViewSaki.Items.Add(item)

                    item = New ListViewItem : item.Text = "構成数量"
                    item.ToolTipText = vbCrLf & "３列目に必ず指定してください"
                    item.ToolTipText &= vbCrLf & "0" & "～" & 9999999D
                    item.Tag = listViewSaki.Items.Count : item.ForeColor = Color.Red : listViewSaki.Items.Add(item)

                    ' The component master offers no optional fields: listViewMoto is hidden and
                    ' lblSetumei2 is shown instead, so the import list holds only the three
                    ' required columns.
                    listViewMoto.Visible = False
                    lblSetumei2.Visible = True
                    radMoji_ShiftJIS.Checked = True
                    radMoji_ShiftJIS.Enabled = False
                    radMoji_ShiftJIS.BackColor = CtlDef.lockedBackColor
                    radMoji_UTF8.Enabled = False
                    radMoji_UTF8.BackColor = CtlDef.lockedBackColor
                    pnlMoji.BackColor = CtlDef.lockedBackColor

                Case enmTaisyo.Koza
                    Dim item As New ListViewItem : item.Text = "口座コード "
                    item.ToolTipText = vbCrLf & "１列目に必ず指定してください"
                    item.ToolTipText &= vbCrLf & 7 & " ﾊﾞｲﾄまで"
                    item.Tag = listViewSaki.Items.Count : item.ForeColor = Color.Red : listViewSaki.Items.Add(item)

                    MDL_F01_Koza.SetListKozaItem(listViewMoto, "")

                    radMoji_ShiftJIS.Enabled = True
                    radMoji_ShiftJIS.BackColor = Color.Transparent
                    radMoji_UTF8.Enabled = True
                    radMoji_UTF8.BackColor = Color.Transparent
                    pnlMoji.BackColor = Color.Transparent
            End Select

            lblImportSur.Text = "インポート項目数: " & listViewSaki.Items.Count

            'ファイルパス格納
            txtFilePath.Text = m_filePath(m_taisyoM)
            ' Both lookups use the enum value in m_taisyoM as the index into the slots that
            ' ReadIni filled.
            chkKoumokuId.Checked = m_chkTitlId(m_taisyoM)

            ' A negative result means reading the layout file threw and a message was already
            ' shown; Exit Sub skips the restore and the preview.
            If ReadSetteiFile(m_taisyoM) < 0 Then Exit Sub

            ' Restores the saved order. For each saved name, the first listViewMoto item with that
            ' text is cloned to the end of listViewSaki and removed from listViewMoto. Names no
            ' longer offered are skipped, and a repeated name finds nothing the second time.
            ' Example: saved lines B and A with listViewMoto holding A, B, C give the required
            ' items followed by B and A, leaving C on the left.
            For i As Integer = 0 To m_arrNm.Count - 1
                For j As Integer = 0 To listViewMoto.Items.Count - 1
                    If m_arrNm(i) = listViewMoto.Items.Item(j).Text Then
                        listViewSaki.Items.Add(CType(listViewMoto.Items.Item(j).Clone, ListViewItem))
                        listViewMoto.Items.Remove(listViewMoto.Items.Item(j))
                        Exit For
                    End If
                Next
            Next

            SpdMain_RePreview()
        Catch ex As Exception
            Dim stHandle As Diagnostics.StackFrame = New Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & stHandle.GetMethod().ReflectedType.ToString & vbCrLf & stHandle.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "マスタインポート", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region
#Region "参照ボタンクリック"
    Private Sub btnSansyo_Click(sender As Object, e As EventArgs) Handles btnSansyo.Click
        Dim strErrMsg As String = ""
        Try
            'ファイルオープンダイアログを開く
            Dim fileDlg As New OpenFileDialog()

            ' A stored path fills in the dialog's file name and folder; if either split call
            ' throws, the dialog falls back to the desktop with no file name.
            If Trim(txtFilePath.Text) <> "" Then
                Try
                    fileDlg.FileName = FileIO.FileSystem.GetName(Trim(txtFilePath.Text))
                    fileDlg.InitialDirectory = FileIO.FileSystem.GetParentPath(Trim(txtFilePath.Text))
                Catch ex As Exception
                    '指定したファイルが存在しない場合
                    fileDlg.FileName = ""
                    fileDlg.InitialDirectory = System.Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
                End Try

            Else
                fileDlg.FileName = ""
                fileDlg.InitialDirectory = System.Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
            End If

            ' The text file filter is the default, with all files as the second choice.
            fileDlg.Filter = "テキストファイル(*.txt)|*.txt|すべてのファイル(*.*)|*.*"
            fileDlg.FilterIndex = 1
            fileDlg.Title = "インポートするファイルを指定してください"

            'ダイアログを表示し、戻り値が[OK]の場合は、選択したファイルを表示
            If fileDlg.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                'OKボタンがクリックされたとき、選択されたファイル名を表示する
                txtFilePath.Text = fileDlg.FileName
                txtFilePath.Focus()
            End If

            ' The preview is redrawn even when the dialog was cancelled.
            SpdMain_RePreview()
        Catch ex As Exception
            Dim stHandle As Diagnostics.StackFrame = New Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & stHandle.GetMethod().ReflectedType.ToString & vbCrLf & stHandle.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "マスタインポート", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region
#Region "リストビュー処理"
    ''' <summary>
    ''' Handles both lists and remembers which one the mouse went down on; the drop handlers compare
    ''' it with the list being dropped on.
    ''' </summary>
    Private Sub listViewSaki_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) _
        Handles listViewMoto.MouseDown, listViewSaki.MouseDown

        'ドラッグ元のListViewを記憶する
        m_dragSrc = CType(sender, ListView)
    End Sub

    ''' <summary>
    ''' Any item dragged from listViewMoto starts a move. The drop handlers then transfer the
    ''' selected items, not only e.Item.
    ''' </summary>
    Private Sub listViewMoto_ItemDrag(sender As Object, e As ItemDragEventArgs) _
        Handles listViewMoto.ItemDrag

        'ドラッグアンドドロップを開始する
        Me.listViewMoto.DoDragDrop(e.Item, DragDropEffects.Move)
    End Sub

    ''' <summary>
    ''' Only ListViewItem data is accepted, so anything else dragged in shows the no-drop cursor.
    ''' </summary>
    Private Sub listViewMoto_DragEnter(sender As Object, e As DragEventArgs) _
        Handles listViewMoto.DragEnter

        'ListViewItem型のデータを受け入れる
        If e.Data.GetDataPresent(GetType(ListViewItem)) Then
            e.Effect = DragDropEffects.Move
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub listViewMoto_DragDrop(sender As Object, e As DragEventArgs) _
        Handles listViewMoto.DragDrop
        Dim strErrMsg As String = ""

        Try
            ' Acts only on a drag that began in listViewSaki, sending its selected optional
            ' columns back; a drop that started in listViewMoto itself does nothing.
            If (Not m_dragSrc Is Nothing) AndAlso (m_dragSrc IsNot CType(sender, ListView)) Then
                Call MoveToKoumokuList()
            End If
        Catch ex As Exception
            Dim stHandle As Diagnostics.StackFrame = New Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & stHandle.GetMethod().ReflectedType.ToString & vbCrLf & stHandle.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "マスタインポート", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        m_dragSrc = Nothing
    End Sub


    ''' <summary>
    ''' A drag starts only when the selection contains at least one non-red item, so a selection of
    ''' required items alone cannot be dragged.
    ''' </summary>
    Private Sub listViewSaki_ItemDrag(sender As Object, e As ItemDragEventArgs) _
        Handles listViewSaki.ItemDrag

        '必須項目以外が選択されている場合、ドラッグアンドドロップを開始する
        If IsSelectedCanMoveItem() = True Then
            Me.listViewSaki.DoDragDrop(e.Item, DragDropEffects.Move)
        End If
    End Sub

    Private Sub listViewSaki_DragEnter(sender As Object, e As DragEventArgs) _
        Handles listViewSaki.DragEnter

        'ListViewItem型のデータを受け入れる
        If e.Data.GetDataPresent(GetType(ListViewItem)) Then
            e.Effect = DragDropEffects.Move
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub listViewSaki_DragOver(sender As Object, e As DragEventArgs) _
        Handles listViewSaki.DragOver

        Dim strErrMsg As String = ""
        'ドラッグ及びスクロール中に呼ばれる

        Try
            ' For a reorder inside listViewSaki, a selection made only of required items leaves
            ' the insertion mark unchanged.
            If m_dragSrc Is CType(sender, ListView) Then
                '移動する項目が必須項目のみの場合、移動不可
                If IsSelectedCanMoveItem() = False Then Exit Try
            End If

            ' e.X and e.Y are screen coordinates, so they are converted to the list's client area
            ' before hit testing.
            Dim clientPos As Point = listViewSaki.PointToClient(New Point(e.X, e.Y))
            Dim hitResult As ListViewHitTestInfo

            hitResult = Me.listViewSaki.HitTest(clientPos)

            If hitResult.Item IsNot Nothing Then
                Dim index As Integer = hitResult.Item.Index
                ' Over a required item the mark goes after it, so nothing is dropped in front of a
                ' required key. If the next item is also required, the mark is cleared, and a drop
                ' with no mark appends at the end. This keeps the red items as the leading block
                ' of the list.
                If hitResult.Item.ForeColor = Color.Red Then
                    If Me.listViewSaki.Items.Count > index + 1 Then
                        If Me.listViewSaki.Items.Item(index + 1).ForeColor = Color.Red Then
                            Me.listViewSaki.InsertionMark.Index = -1
                            Exit Try
                        End If
                    End If
                    Me.listViewSaki.InsertionMark.AppearsAfterItem = True
                    Me.listViewSaki.InsertionMark.Index = hitResult.Item.Index
                Else
                    ' Over an optional item the drop side follows the horizontal half under the
                    ' cursor. Example: an item at Left 100 with Width 80 splits at 140, so X = 150
                    ' marks after it and X = 130 marks before it.
                    Dim r As Rectangle = Me.listViewSaki.GetItemRect(index)
                    If clientPos.X > r.Left + r.Width / 2.0 Then
                        Me.listViewSaki.InsertionMark.AppearsAfterItem = True
                    Else
                        Me.listViewSaki.InsertionMark.AppearsAfterItem = False
                    End If
                    Me.listViewSaki.InsertionMark.Index = hitResult.Item.Index

                End If

            Else
                ' Over empty space the mark is cleared, which both drop routines treat as
                ' appending at the end.
                Me.listViewSaki.InsertionMark.Index = -1
            End If
        Catch ex As Exception
            Dim stHandle As Diagnostics.StackFrame = New Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & stHandle.GetMethod().ReflectedType.ToString & vbCrLf & stHandle.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "マスタインポート", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub listViewSaki_DragDrop(sender As Object, e As DragEventArgs) _
        Handles listViewSaki.DragDrop

        Dim strErrMsg As String = ""
        Try
            ' The same source list means a reorder; a drag from listViewMoto means inserting new
            ' columns.
            If m_dragSrc Is CType(sender, ListView) Then
                '項目移動
                Call ReplaceImportList()
            Else
                '項目挿入
                Call MoveToImportList()
            End If
        Catch ex As Exception
            Dim stHandle As Diagnostics.StackFrame = New Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & stHandle.GetMethod().ReflectedType.ToString & vbCrLf & stHandle.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "マスタインポート", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        m_dragSrc = Nothing
        ' The column count label is refreshed after every drop, including one that raised an
        ' error.
        lblImportSur.Text = "インポート項目数: " & listViewSaki.Items.Count
    End Sub

    Private Sub MoveToImportList()
        Dim strErrMsg As String = ""

        Try
            Me.SuspendLayout()

            ' The insertion mark left by listViewSaki_DragOver decides the position, and -1 means
            ' append.
            Dim insPoint As Integer = Me.listViewSaki.InsertionMark.Index
            Dim selectIndex As Integer = insPoint '選択される項目位置
            If insPoint = -1 Then
                '右端へドロップした場合、追加
                For i As Integer = 0 To listViewMoto.SelectedItems.Count - 1
                    Me.listViewSaki.Items.Add(CType(listViewMoto.SelectedItems(i).Clone, ListViewItem))
                    selectIndex = listViewSaki.Items.Count - 1
                Next
            Else
                '真ん中にドロップした場合、挿入
                If listViewSaki.InsertionMark.AppearsAfterItem Then insPoint += 1

                ' Inserted items keep their selection order. Example: a mark on index 2 with
                ' AppearsAfterItem gives insPoint 3, so three selected items land at 3, 4 and 5
                ' and selectIndex ends at 5.
                For i As Integer = 0 To listViewMoto.SelectedItems.Count - 1
                    Me.listViewSaki.Items.Insert(insPoint + i, CType(listViewMoto.SelectedItems(i).Clone, ListViewItem))
                    selectIndex = insPoint + i
                Next
            End If

            ' Only the last inserted item stays selected, and a result of index 0 is not selected.
            If selectIndex > 0 Then
                listViewSaki.SelectedItems.Clear()
                Me.listViewSaki.Items(selectIndex).Selected = True
            End If

            ' Items are removed from the last selected to the first, so the SelectedItems
            ' positions not yet visited stay valid.
            For i As Integer = listViewMoto.SelectedItems.Count - 1 To 0 Step -1
                Me.listViewMoto.Items.Remove(Me.listViewMoto.SelectedItems(i))
            Next

            Call ShowKoumokuSetumei(listViewSaki)

            'プレビューデータ再設定
            SpdMain_RePreview()
        Catch ex As Exception
            Dim stHandle As Diagnostics.StackFrame = New Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & stHandle.GetMethod().ReflectedType.ToString & vbCrLf & stHandle.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "マスタインポート", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Me.ResumeLayout()
        m_dragSrc = Nothing

        lblImportSur.Text = "インポート項目数: " & listViewSaki.Items.Count
    End Sub

    Private Sub ReplaceImportList()
        Dim strErrMsg As String = ""

        Try
            Me.SuspendLayout()

            ' Uses the same position rule as MoveToImportList, except that no mark means
            ' Items.Count, taken before anything is removed.
            Dim insPoint As Integer = Me.listViewSaki.InsertionMark.Index
            If insPoint = -1 Then
                '右端へドロップした場合、追加
                insPoint = listViewSaki.Items.Count
            Else
                '真ん中にドロップした場合、挿入
                If listViewSaki.InsertionMark.AppearsAfterItem Then insPoint += 1
            End If

            Dim list As New List(Of ListViewItem)

            ' Only optional items move; selected required items stay where they are.
            For i As Integer = 0 To listViewSaki.SelectedItems.Count - 1
                If Me.listViewSaki.SelectedItems(i).ForeColor <> Color.Red Then
                    list.Add(CType(Me.listViewSaki.SelectedItems(i).Clone, ListViewItem))
                End If
            Next

            ' Clones are inserted before the originals are removed, so insPoint still refers to
            ' positions in the unchanged list. Example: with A (red), B, C, D, B selected and the
            ' mark after D, insPoint is 4. The clone goes to index 4 giving A, B, C, D, B, and
            ' removing the original B leaves A, C, D, B.
            For i As Integer = 0 To list.Count - 1
                Me.listViewSaki.Items.Insert(insPoint + i, list(i))
            Next

            ' The loop runs backwards over SelectedItems so removals do not shift entries not yet
            ' visited; the red check again leaves required items in place.
            For i As Integer = listViewSaki.SelectedItems.Count - 1 To 0 Step -1
                If Me.listViewSaki.SelectedItems(i).ForeColor <> Color.Red Then
                    Me.listViewSaki.Items.Remove(Me.listViewSaki.SelectedItems(i))
                End If
            Next

            Call ShowKoumokuSetumei(listViewSaki)
            'プレビューデータ再設定
            SpdMain_RePreview()
        Catch ex As Exception
            Dim stHandle As Diagnostics.StackFrame = New Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & stHandle.GetMethod().ReflectedType.ToString & vbCrLf & stHandle.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "マスタインポート", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Me.ResumeLayout()
        m_dragSrc = Nothing
    End Sub
    Private Sub listViewSaki_KeyDown(sender As Object, e As KeyEventArgs) Handles listViewSaki.KeyDown
        Select Case e.KeyCode
            ' Delete sends the selected optional columns back to listViewMoto.
            Case Keys.Delete
                e.Handled = True
                MoveToKoumokuList()
            ' Ctrl+A selects every item by setting Selected one item at a time; plain A is left to
            ' the list.
            Case Keys.A
                '[ctrl]+[A] 全選択
                If e.Control Then
                    e.Handled = True
                    With CType(sender, ListView)
                        For c As Integer = 0 To .Items.Count - 1
                            .Items.Item(c).Selected = True
                        Next
                    End With
                End If
        End Select
    End Sub

    ''' <summary>
    ''' The same Ctrl+A select-all for the left list; it has no Delete action because its items are
    ''' not import columns.
    ''' </summary>
    Private Sub listViewMoto_KeyDown(sender As Object, e As KeyEventArgs) Handles listViewMoto.KeyDown
        Select Case e.KeyCode
            Case Keys.A
                '[ctrl]+[A] 全選択
                If e.Control Then
                    e.Handled = True
                    With CType(sender, ListView)
                        For c As Integer = 0 To .Items.Count - 1
                            .Items.Item(c).Selected = True
                        Next
                    End With
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Shared by both lists; the selection count label only tracks listViewMoto.
    ''' </summary>
    Private Sub listViewMoto_SelectedIndexChanged(sender As Object, e As EventArgs) Handles listViewMoto.SelectedIndexChanged, listViewSaki.SelectedIndexChanged
        Call ShowKoumokuSetumei(CType(sender, ListView))

        If CType(sender, ListView) Is listViewMoto Then lblSelectSur.Text = "選択数 : " & listViewMoto.SelectedItems.Count
    End Sub
    ''' <summary>
    ''' Shows the restriction text of the first selected item, built from its name and tooltip; for
    ''' listViewSaki it adds the 1-based column position, so index 2 shows 3. With no selection the
    ''' label is cleared.
    ''' </summary>
    Private Sub ShowKoumokuSetumei(ByRef PI_View As ListView)
        Dim strMsg As String = ""
        If PI_View.SelectedItems.Count > 0 Then
            strMsg = "主な制限事項" & vbCrLf & "(詳しくはマニュアルを確認してください)" & vbCrLf & vbCrLf & "【" & PI_View.SelectedItems(0).Text & "】" & vbCrLf & PI_View.SelectedItems(0).ToolTipText
            If PI_View Is listViewSaki Then strMsg &= vbCrLf & vbCrLf & vbCrLf & "(項目位置＝　" & PI_View.SelectedItems(0).Index + 1 & "　)"
        End If
        lblKoumokuSetumei.Text = strMsg
    End Sub
    '項目を左へもどす
    Private Sub MoveToKoumokuList()
        Dim strErrMsg As String = ""

        Try
            ' selectIndex ends as the index of the lowest removed item and picks the next
            ' selection; stsr is the SelectedItems position of the first optional item.
            Dim selectIndex As Integer = -1
            Dim stsr As Integer = -1

            If listViewSaki.SelectedItems.Count > 0 Then
                '必須項目を含む項目の場合、必須項目まで移動
                For i As Integer = 0 To listViewSaki.SelectedItems.Count - 1
                    If listViewSaki.SelectedItems(i).ForeColor <> Color.Red Then
                        '非必須項目から移動
                        stsr = i
                        Exit For
                    Else
                        If i = listViewSaki.SelectedItems.Count - 1 Then
                            Exit Try
                        End If
                    End If
                Next
                ' Works backwards from the last selected item down to stsr, so each removal leaves
                ' the lower SelectedItems positions valid.
                For i As Integer = listViewSaki.SelectedItems.Count - 1 To stsr Step -1
                    selectIndex = listViewSaki.SelectedItems.Item(i).Index
                    Dim item As ListViewItem = listViewSaki.SelectedItems(i)
                    listViewSaki.Items.Remove(item)

                    ' The item returns to listViewMoto at the position given by its integer Tag,
                    ' keeping that list sorted by Tag in whatever order items come back.
                    Dim tagNo As Integer = item.Tag
                    With listViewMoto
                        If .Items.Count = 0 Then
                            .Items.Insert(0, item)
                        Else
                            ' Items are placed by Tag: before the first item if the Tag is
                            ' smaller, after the last if it is larger, otherwise between the two
                            ' neighbours it falls between. Example: with Tags 1, 3, 7 and tagNo 5,
                            ' indexes 0 and 1 do not match and the item is inserted at index 2,
                            ' giving 1, 3, 5, 7. With a single item, a Tag that is not smaller is
                            ' appended.
                            For j As Integer = 0 To .Items.Count - 1
                                Select Case j
                                    Case 0
                                        If tagNo < CInt(.Items(j).Tag) Then
                                            .Items.Insert(0, item)
                                            Exit For
                                        ElseIf j = .Items.Count - 1 Then
                                            .Items.Add(item)
                                            Exit For
                                        Else
                                            Continue For
                                        End If
                                    ' A Tag that is not above the last item's Tag and matched no
                                    ' earlier gap is inserted before the last item.
                                    Case listViewMoto.Items.Count - 1
                                        If tagNo > CInt(.Items(j).Tag) Then
                                            .Items.Add(item)
                                            Exit For
                                        Else
                                            .Items.Insert(j, item)
                                            Exit For
                                        End If
                                    Case Else
                                        If CInt(.Items(j - 1).Tag) < tagNo _
                                                AndAlso tagNo < CInt(.Items(j).Tag) Then
                                            .Items.Insert(j, item)
                                            Exit For
                                        End If
                                End Select
                            Next
                        End If
                    End With
                Next

                ' Selects the item that moved into the removed position, or the new last item when
                ' the removed one was last. Example: with A (red), B, C and C removed, selectIndex
                ' 2 equals the new count 2, so B is selected.
                If listViewSaki.Items.Count > 0 Then
                    If selectIndex = 0 Then
                        listViewSaki.Items(0).Selected = True
                    ElseIf selectIndex = listViewSaki.Items.Count Then
                        listViewSaki.Items(listViewSaki.Items.Count - 1).Selected = True
                    Else
                        listViewSaki.Items(selectIndex).Selected = True
                    End If
                End If
            End If

            'プレビューデータ再設定
            SpdMain_RePreview()
        Catch ex As Exception
            Dim stHandle As Diagnostics.StackFrame = New Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & stHandle.GetMethod().ReflectedType.ToString & vbCrLf & stHandle.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "マスタインポート", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
        lblImportSur.Text = "インポート項目数: " & listViewSaki.Items.Count

        ' Clears any insertion mark left from a drag and returns focus to the import list.
        listViewSaki.InsertionMark.Index = -1
        Me.ActiveControl = listViewSaki
    End Sub

    '選択項目に必須項目以外が含まれ、移動可能であればTrueを返す
    Private Function IsSelectedCanMoveItem() As Boolean
        Dim rtn As Boolean = False

        For i As Integer = 0 To listViewSaki.SelectedItems.Count - 1
            ' An empty selection returns False, like a selection made only of red items.
            If listViewSaki.SelectedItems(i).ForeColor <> Color.Red Then
                rtn = True
                Exit For
            End If
        Next
        Return rtn
    End Function
#End Region
#Region "エラーチェック"
    Private Function FncErrCheck() As Integer
        Dim strErrMsg As String = ""
        Dim intRtn As Integer = -255

        Try
            ' A blank path focuses the box, shows its own message and returns -255; strErrMsg
            ' stays empty, so Finally adds nothing.
            If Me.txtFilePath.Text.Trim = "" Then
                Me.ActiveControl = Me.txtFilePath
                MessageBox.Show("インポートするファイルを指定してください", "マスタインポート", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Try
            End If

            '選択項目リストID作成
            m_arrID.Clear()
            ' m_arrID is shared state rebuilt on every check: the Tag of each import column
            ' converted to Integer, in column order. Required items carry Tags 0, 1 and 2 from
            ' cboMaster_SelectedIndexChanged.
            For i As Integer = 0 To listViewSaki.Items.Count - 1
                m_arrID.Add(CInt(listViewSaki.Items(i).Tag))
            Next

            '必須項目チェック
            Select Case m_taisyoM
                ' The minimum column counts include the required items, which stay in the list:
                ' two for the single-key masters and three for the two partner price masters.
                ' TukaTnk and KouseiHin have no case here, so for them only the path is checked.
                Case enmTaisyo.Toksk
                    If m_arrID.Count < 2 Then
                        MessageBox.Show("指定項目が足りません。（得意先コード、その他設定項目 が必要）", "マスタインポート", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Try
                    End If
                Case enmTaisyo.Sirsk
                    If m_arrID.Count < 2 Then
                        MessageBox.Show("指定項目が足りません。（仕入先コード、その他設定項目 が必要）", "マスタインポート", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Try
                    End If
                Case enmTaisyo.Hin
                    If m_arrID.Count < 2 Then
                        MessageBox.Show("指定項目が足りません。（商品コード、その他設定項目 が必要）", "マスタインポート", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Try
                    End If
                Case enmTaisyo.TokskTnk
                    If m_arrID.Count < 3 Then
                        MessageBox.Show("指定項目が足りません。（得意先コード、商品コード、その他設定項目 が必要）", "マスタインポート", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Try
                    End If
                Case enmTaisyo.SirskTnk
                    If m_arrID.Count < 3 Then
                        MessageBox.Show("指定項目が足りません。（仕入先コード、商品コード、その他設定項目 が必要）", "マスタインポート", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Try
                    End If
                Case enmTaisyo.Nounyu
                    If m_arrID.Count < 2 Then
                        MessageBox.Show("指定項目が足りません。（納入先コード、その他設定項目 が必要）", "マスタインポート", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Try
                    End If
                Case enmTaisyo.Koza
                    If m_arrID.Count < 2 Then
                        MessageBox.Show("指定項目が足りません。（口座コード、その他設定項目 が必要）", "マスタインポート", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Try
                    End If
            End Select

            intRtn = 0
        Catch ex As Exception
            Dim stHandle As Diagnostics.StackFrame = New Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & stHandle.GetMethod().ReflectedType.ToString & vbCrLf & stHandle.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "マスタインポート", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRtn
    End Function
#End Region
#Region "プレビュー処理"
    Private Sub SpdMain_RePreview()
        Dim strErrMsg As String = ""

        Try
            ' The sheet is emptied first, so a failure further on leaves no stale rows or columns.
            spdMain_Sheet1.RowCount = 0
            spdMain_Sheet1.ColumnCount = 0

            'spdレイアウト設定()  -----------------------------------------------------
            Dim lstColNm As New List(Of String)

            ' There is one preview column per import column, in listViewSaki order.
            For i As Integer = 0 To listViewSaki.Items.Count - 1
                lstColNm.Add(listViewSaki.Items.Item(i).Text)
            Next

            '列数セット
            spdMain_Sheet1.ColumnCount = lstColNm.Count

            '単語の途中で折り返さないようにする
            Dim eChr As New FarPoint.Win.Spread.CellType.EnhancedColumnHeaderRenderer
            eChr.WordWrap = False
            spdMain_Sheet1.ColumnHeader.DefaultStyle.Renderer = eChr

            '列幅と見出し設定
            With spdMain_Sheet1
                For i As Integer = 0 To lstColNm.Count - 1
                    ' Column header row 0 holds the 1-based column number and row 1 the item name.
                    .ColumnHeader.Cells(0, i).Text = i + 1
                    .ColumnHeader.Cells(1, i).Text = lstColNm(i)
                    .Columns(i).Width = .GetPreferredColumnWidth(i)
                Next
            End With

            ' When the file does not exist, only the headers are shown.
            If Com05_CheckFileExist(txtFilePath.Text.Trim, False) <> 0 Then Exit Try

            'UI値取得
            Dim strFilePath As String = txtFilePath.Text.Trim
            ' Number of leading lines to skip, matching cnt in SubF5Syori.
            Dim intKoumokuId As Integer = If(chkKoumokuId.Checked, 1, 0)

            ''スプレッドデータ作成 -----------------------------------------------------------------
            Const cstReadLine As Integer = 5

            '項目追加
            spdMain_Sheet1.AddRows(0, cstReadLine)

            Dim cols As IEnumerable(Of String)
            ' Code page 932 is Shift_JIS and 65001 is UTF-8, chosen by m_txtCharactorCode.
            ' File.ReadLines reads lazily, so leaving the loop early stops reading and closes the
            ' file.
            If m_txtCharactorCode = 0 Then
                cols = File.ReadLines(strFilePath, System.Text.Encoding.GetEncoding(932))
            Else
                cols = File.ReadLines(strFilePath, System.Text.Encoding.GetEncoding(65001))
            End If

            Dim intLnCnt As Integer = 0
            For Each line As String In cols
                ' A skipped title line is not tested for blankness; after it, the first blank line
                ' ends the preview.
                If intLnCnt >= intKoumokuId Then   'タイトル行を除いて取得
                    If line.Trim = "" Then Exit For

                    Dim strDatas() As String = Nothing
                    If m_txtSeparator = 0 Then
                        strDatas = line.Split(vbTab)
                    Else
                        strDatas = line.Split(",")
                    End If

                    ' Each import column takes the field at the same position. Extra fields are
                    ' ignored, and missing ones show a red error text.
                    For i As Integer = 0 To lstColNm.Count - 1
                        If i < strDatas.Length Then
                            strDatas(i) = strDatas(i).Trim()
                            Dim str2 As String = strDatas(i).Trim

                            If str2 <> "" Then

                                ' One double quote is stripped from each end of a trimmed field,
                                ' so a quoted ABC shows as ABC; quotes inside the field are kept.
                                If str2.Substring(0, 1) = """" Then str2 = str2.Substring(1)
                                If str2.Substring(str2.Length - 1, 1) = """" Then str2 = str2.Substring(0, str2.Length - 1)
                            End If

                            ' The row index is the line number minus the skipped title line, so
                            ' data starts at row 0.
                            spdMain_Sheet1.Cells(intLnCnt - intKoumokuId, i).Text = str2
                        Else
                            With spdMain_Sheet1
                                .Cells(intLnCnt - intKoumokuId, i).Text = "(ｴﾗｰ!項目が足りません)"
                                .Cells(intLnCnt - intKoumokuId, i).ForeColor = Color.Red
                            End With
                        End If
                    Next
                End If

                intLnCnt += 1
                If intLnCnt - intKoumokuId >= cstReadLine Then Exit For
            Next

            With spdMain_Sheet1
                ' Trims the five pre-added rows to the number actually read (for example 2 for a
                ' file with a title line and two data lines), and widths are recomputed now that
                ' the cells hold data.
                .RowCount = intLnCnt - intKoumokuId

                '列幅と見出し設定
                For i As Integer = 0 To lstColNm.Count - 1
                    .Columns(i).Width = .GetPreferredColumnWidth(i)
                Next
            End With
        Catch ex As Exception
            Dim stHandle As Diagnostics.StackFrame = New Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & stHandle.GetMethod().ReflectedType.ToString & vbCrLf & stHandle.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "マスタインポート", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region
#Region "プレビュー 再表示イベント"
    Private Sub txtFilePath_Validated(sender As Object, e As EventArgs) Handles txtFilePath.Validated
        ' Redraws when focus leaves the path box, because the path decides which file the preview
        ' reads.
        SpdMain_RePreview()
    End Sub
    Private Sub chkKoumokuId_CheckedChanged(sender As Object, e As EventArgs) Handles chkKoumokuId.CheckedChanged
        ' Redraws when the title-row box changes, because it shifts which line becomes the first
        ' data row.
        SpdMain_RePreview()
    End Sub

#End Region

#Region "クリップボードから読み込む"

    Private Sub btnReadClip_Click(sender As Object, e As EventArgs) Handles btnReadClip.Click
        Dim strErrMsg As String = ""
        Dim sw As StreamWriter = Nothing

        Try
            ' Declining the prompt leaves without touching the path or the temp file.
            If MessageBox.Show(
                    "エクセルでコピーした内容をそのままインポートできます。" &
                    "列の順番は下のインポート項目で指定している項目とあわせてください。" & vbCrLf & vbCrLf &
                    "インポートするデータの範囲を選択してコピーしたら「はい」をクリックしてください",
                    "マスタインポート", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then _
                    Exit Sub

            ' The clipboard text is saved in the temp folder as a file named after the selected
            ' master, and txtFilePath now points there, so F5 imports it like any other file.
            txtFilePath.Text = gstrMyTmpDirNm & "\" & Me.cboMaster.SelectedItem.Text & ".txt"

            If m_txtCharactorCode = 0 Then
                sw = New StreamWriter(txtFilePath.Text, False, System.Text.Encoding.GetEncoding(932))
            Else
                sw = New StreamWriter(txtFilePath.Text, False, System.Text.Encoding.GetEncoding(65001))
            End If

            ' Spreadsheet copies put tabs between cells, so with the comma setting, tabs become
            ' commas to match the separator that the preview and import use.
            Dim content As String = Clipboard.GetText()

            If m_txtSeparator = 1 Then
                content = content.Replace(vbTab, ",")
            End If
            sw.Write(content)

            ' Closed before the preview so the file is complete on disk; the Close in Finally then
            ' acts on an already closed writer and only matters on the error path.
            sw.Close()

            SpdMain_RePreview()
        Catch ex As Exception
            Dim stHandle As Diagnostics.StackFrame = New Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & stHandle.GetMethod().ReflectedType.ToString & vbCrLf & stHandle.GetMethod.Name
        Finally
            If sw IsNot Nothing Then
                Try
                    sw.Close()
                Catch ex As Exception
                End Try
            End If

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "マスタインポート", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#Region "読込方法　ファイル/クリップボード　選択"
    ''' <summary>
    ''' Runs on both check and uncheck, so it also covers the other source button. File mode enables
    ''' the path box and browse button and disables clipboard reading, and the other mode does the
    ''' reverse.
    ''' </summary>
    Private Sub radFrom_File_CheckedChanged(sender As Object, e As EventArgs) Handles radFrom_File.CheckedChanged
        Dim blnFile As Boolean = True
        Dim strErrMsg As String = ""

        Try
            If blnFile = radFrom_File.Checked Then
                Me.txtFilePath.Enabled = True
                btnSansyo.Enabled = True

                btnReadClip.Enabled = False
            Else
                Me.txtFilePath.Enabled = False
                btnSansyo.Enabled = False

                btnReadClip.Enabled = True
            End If
        Catch ex As Exception
            Dim stHandle As Diagnostics.StackFrame = New Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & stHandle.GetMethod().ReflectedType.ToString & vbCrLf & stHandle.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "マスタインポート", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#Region "インポート項目のエクセル（雛形）出力ボタン"

    Private Sub btnOutTemplate_Click(sender As Object, e As EventArgs) Handles btnOutTemplate.Click
        Dim strErrMsg As String = ""
        Try
            FK01_WriteOpeLog("エクセル", "雛型出力" & ", 対象マスタ: " & Me.cboMaster.Text)

            Dim intRtn As Integer
            Dim pathName As String = ""

            ' A negative result, such as from a cancelled dialog, ends the handler; Finally still
            ' shows any text passed back in strErrMsg.
            intRtn = COM08_ShowOpenFileDialog("保存先のファイルを指定してください", Me.cboMaster.SelectedItem.Text & "インポート雛形.xlsx", System.Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory),
                                              pathName, strErrMsg)
            If intRtn < 0 Then Exit Sub

            Dim objFile As FileInfo = New FileInfo(pathName)
            ' An existing file is deleted first because ExcelPackage opens an existing workbook
            ' instead of creating a new one, where adding Sheet1 could collide with a sheet
            ' already there.
            If objFile.Exists Then
                objFile.Delete()
                objFile = New FileInfo(pathName)
            End If

            Dim objHB As ExcelPackage = New ExcelPackage(objFile)
            Dim objWs As ExcelWorksheet = objHB.Workbook.Worksheets.Add("Sheet1")

            ' Row 1 gets one header per import column in listViewSaki order, each with the item's
            ' tooltip text as a cell comment.
            For i As Integer = 0 To listViewSaki.Items.Count - 1
                objWs.Cells(1, i + 1).Value = listViewSaki.Items(i).Text
                objWs.Cells(1, i + 1).AddComment(listViewSaki.Items(i).ToolTipText.Trim, "コード変更")
                objWs.Cells(1, i + 1).Comment.Font.Size = 9
                objWs.Cells(1, i + 1).Comment.AutoFit = True

                ' The text format "@" keeps spreadsheet software from turning codes into numbers,
                ' for example by dropping leading zeros.
                objWs.Column(i + 1).Style.Numberformat.Format = "@"
                objWs.Column(i + 1).Style.Font.Name = "Meiryo UI"
            Next

            objWs.Cells.AutoFitColumns()

            ' The workbook is saved before COM08_OpenFile opens it. There is no Catch, so an
            ' exception here leaves the handler without the form's usual message box.
            objHB.Save()
            COM08_OpenFile(pathName)

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "マスタインポート", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region

#Region "ラジオボタン 文字コード、区切り文字　選択時"

    ''' <summary>
    ''' Runs on both check and uncheck of the Shift_JIS button, so it also covers switching to
    ''' UTF-8. The choice goes to m_txtCharactorCode and the ini at once, and the preview is redrawn
    ''' with the new encoding.
    ''' </summary>
    Private Sub radMoji_ShiftJIS_CheckedChanged(sender As Object, e As EventArgs) Handles radMoji_ShiftJIS.CheckedChanged
        If radMoji_ShiftJIS.Checked Then
            m_txtCharactorCode = 0 'モジコード:0x->シフトJIS/1x->utf-8
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "CharactorCode", "ShiftJIS")
        Else
            m_txtCharactorCode = 1 'モジコード:0x->シフトJIS/1x->utf-8
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "CharactorCode", "UTF-8")
        End If

        SpdMain_RePreview()
    End Sub

    ''' <summary>
    ''' Same pattern for the separator: unchecking Tab means comma, the choice is stored in
    ''' m_txtSeparator and the ini, and the preview is split again with the new character.
    ''' </summary>
    Private Sub radKugiri_Tab_CheckedChanged(sender As Object, e As EventArgs) Handles radKugiri_Tab.CheckedChanged
        If radKugiri_Tab.Checked Then
            m_txtSeparator = 0 '区切り文字:0x->タブ/1x->カンマ
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Separator", "Tab")
        Else
            m_txtSeparator = 1 '区切り文字:0x->タブ/1x->カンマ
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Separator", "Comma")
        End If
        SpdMain_RePreview()
    End Sub

#End Region
End Class
