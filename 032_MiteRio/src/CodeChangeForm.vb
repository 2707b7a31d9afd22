''' <summary>
''' Changes an existing code to a new one for the code kind picked in cboTaisyo, either for one pair
''' typed into txtOldCd and txtNewCd or for pairs read from a file. The constructor restores window
''' placement and the last chosen kind from the program's ini file, and FormClosing writes them
''' back. Load registers the program and switches to Init mode, which enables only F5 and F10. F5
''' validates the input and asks for confirmation, then fills m_ChgList and checks it with
''' CodeChangeModule.ChangeErrCheck. It then runs the matching CodeChangeModule change routine
''' inside one gcnnMain transaction, and the Tag of the selected combo entry (an enmTaisyo value)
''' decides every target-dependent step.
''' </summary>
Public Class CodeChangeForm
    Inherits FRM_COM01_001

    Public m_TaisyoNm As String

    ''' <summary>
    ''' Holds the last mode passed to SubChangeMode; it is assigned after the Select, once the panel
    ''' and key states have been set.
    ''' </summary>
    Private m_mode As MyMode
    Private Enum MyMode
        InitErr = 0
        Init = 1
        Hyoji = 2
    End Enum

    ''' <summary>
    ''' Restore runs before InitControl fills the combo, and the saved kind is applied after it,
    ''' because the selection needs the entries to exist.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()

        Dim strMsg As String = ""
        Dim strPrm As String = ""

        Try

            Me.Text = Me.lblFrmTitle.Text

            Me.pnl1.Visible = False
            Me.pnl1.Dock = DockStyle.Fill

            'NEWサイズを取得
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", strPrm) = 0 And strPrm <> "" Then
                If strPrm = CStr(System.Windows.Forms.FormWindowState.Maximized) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf strPrm = CStr(System.Windows.Forms.FormWindowState.Minimized) Then
                    '終了時に最小化の場合に、最小化からの復帰時、
                    '前回起動時のサイズが小さい場合、InitControlで無限ループになる
                Else
                    '前回のサイズを設定
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", strPrm) = 0 And strPrm <> "" Then
                        ' CInt throws on non-numeric text; the Catch below then shows the message
                        ' and sets DialogResult to Abort.
                        Me.Width = CInt(strPrm)
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", strPrm) = 0 And strPrm <> "" Then
                        Me.Height = CInt(strPrm)
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", strPrm) = 0 And strPrm <> "" Then
                        Me.Top = CInt(strPrm)
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", strPrm) = 0 And strPrm <> "" Then
                        Me.Left = CInt(strPrm)
                    End If
                End If
            End If

            ' In WinForms, controls further back in the z-order are docked first. After these
            ' three calls pnlTitle and pnlFoot take their edges first, and the Fill-docked pnl1
            ' gets the space that is left.
            Me.pnl1.SendToBack()
            Me.pnlFoot.SendToBack()
            Me.pnlTitle.SendToBack()

            ' AddList adds entries without clearing, so a second call would list every kind twice.
            Call InitControl()

            '前回の区分を設定
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Taisyo", strPrm) = 0 And strPrm <> "" Then
                ' The stored value is the numeric Tag that FormClosing wrote, and
                ' FK04_GetComboSelectIndex receives it with the combo. With no saved value the
                ' combo keeps index 0 from InitControl.
                FK04_GetComboSelectIndex(Me.cboTaisyo, strPrm)
            End If

            ' Cleared first so the name stays empty when the lookup of gstrInpMan returns
            ' non-zero.
            m_inpmanNm = ""
            If FK02_Search_Tanto(gstrInpMan, False, FK02Siyokbn.SiyoAll) = 0 Then
                m_inpmanNm = gusrFK02_Tanto.TAN_NM
            End If

        Catch ex As Exception
            ' Frame 0 is the running method, so the message names this class and method after the
            ' exception text.
            Dim objStack As New StackTrace()
            Dim objFrm As StackFrame = objStack.GetFrame(0)

            strMsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf & _
                        objFrm.GetMethod().ReflectedType.ToString & ControlChars.CrLf & _
                        objFrm.GetMethod().Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "コード変更", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = Windows.Forms.DialogResult.Abort

            End If
        End Try
    End Sub


    Private Sub FRM_F70_001_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim strMsg As String = ""

        Try

            ' A negative return stops the load; strMsg is whatever FK01_UpdateActivePG put there,
            ' and Finally shows it and switches to InitErr.
            If FK01_UpdateActivePG(gstrPgID, Me.Handle, strMsg) < 0 Then
                Exit Try
            End If

            ' ショートカットキー設定
            CtlDef.SetShortcuts(Me, Me.GcShortcut1)

            '初期モードへ遷移
            Call SubChangeMode(MyMode.Init)

        Catch ex As Exception
            Dim objStack As New StackTrace()
            Dim objFrm As StackFrame = objStack.GetFrame(0)

            strMsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf & _
                        objFrm.GetMethod().ReflectedType.ToString & ControlChars.CrLf & _
                        objFrm.GetMethod().Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "コード変更", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Call SubChangeMode(MyMode.InitErr)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Runs on every close, so size, position and the chosen kind are kept for the next start even
    ''' after an aborted start.
    ''' </summary>
    Private Sub FRM_F70_001_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Call FK01_WriteOpeLog("終了", "")

        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", Me.WindowState)
        ' When the form closes maximized these are the maximized bounds, but the constructor reads
        ' them back only when the saved state is neither maximized nor minimized.
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", Me.Width)
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", Me.Height)
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", Me.Top)
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", Me.Left)
        ' Saved as the enmTaisyo number from the Tag, not the label text, so the constructor can
        ' match it back to an entry.
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Taisyo", CInt(Me.cboTaisyo.SelectedItem.Tag))

    End Sub

    Private Sub FRM_F70_001_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        'ドロップダウン中は本来のキー動作をさせる
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) Then
            Exit Sub
        End If

        ' The form is disabled during F5 processing, so key presses arriving then are ignored
        ' here.
        If Not Me.Enabled Then
            Exit Sub
        End If

        Select Case e.KeyCode


        End Select

    End Sub

    ''' <summary>
    ''' Sets the work panel's visibility and the state of each of the F5 to F11 keys for the given
    ''' mode. Any value without a branch only produces the invalid-parameter message.
    ''' </summary>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        Dim strMsg As String = ""

        Try

            Select Case PI_Mode

                Case MyMode.InitErr
                    Me.pnl1.Visible = False

                    'ボタン
                    'グレー
                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.Init

                    ' In Init only F5 (run the change) and F10 (history) become usable; every
                    ' other function key stays grey.
                    Me.pnl1.Visible = True

                    'ボタン
                    'グレー
                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case Else
                    strMsg = "入力パラメータが不正です。" + vbCrLf + "PI_Mode = " & PI_Mode & "  SubChangeModeプロシージャ"

            End Select

            ' Assigned on every path that reaches here, including the Case Else branch.
            m_mode = PI_Mode

        Catch ex As Exception
            Dim objStack As New StackTrace()
            Dim objFrm As StackFrame = objStack.GetFrame(0)

            strMsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf & _
                        objFrm.GetMethod().ReflectedType.ToString & ControlChars.CrLf & _
                        objFrm.GetMethod().Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "コード変更", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Each entry's Tag is its enmTaisyo value, and that value drives the master lookup, the
    ''' pre-checks and the change routine. The item-category labels come from gstrHIN_BNR1 to
    ''' gstrHIN_BNR6 rather than fixed text.
    ''' </summary>
    Private Sub InitControl()
        With Me.cboTaisyo
            .AddList("得意先コード", enmTaisyo.TokskCd)
            .AddList("仕入先コード", enmTaisyo.SirskCd)
            .AddList("商品コード", enmTaisyo.HinCd)
            .AddList("倉庫コード", enmTaisyo.SoukoCd)
            .AddList("納入先コード", enmTaisyo.NounyuCd)
            .AddList("事業所コード", enmTaisyo.JigyouCd)
            .AddList("部課コード", enmTaisyo.BukaCd)
            .AddList("担当者コード", enmTaisyo.TanCd)
            .AddList("口座コード", enmTaisyo.KozaCd)
            .AddList("得意先分類コード1", enmTaisyo.TokskBnrCd1)
            .AddList("得意先分類コード2", enmTaisyo.TokskBnrCd2)
            .AddList("得意先分類コード3", enmTaisyo.TokskBnrCd3)
            .AddList("得意先分類コード4", enmTaisyo.TokskBnrCd4)
            .AddList("得意先分類コード5", enmTaisyo.TokskBnrCd5)
            .AddList("仕入先分類コード1", enmTaisyo.SirskBnrCd1)
            .AddList("仕入先分類コード2", enmTaisyo.SirskBnrCd2)
            .AddList("仕入先分類コード3", enmTaisyo.SirskBnrCd3)
            .AddList("仕入先分類コード4", enmTaisyo.SirskBnrCd4)
            .AddList("仕入先分類コード5", enmTaisyo.SirskBnrCd5)
            .AddList(gstrHIN_BNR1, enmTaisyo.HinBnrCd1)
            .AddList(gstrHIN_BNR2, enmTaisyo.HinBnrCd2)
            .AddList(gstrHIN_BNR3, enmTaisyo.HinBnrCd3)
            .AddList(gstrHIN_BNR4, enmTaisyo.HinBnrCd4)
            .AddList(gstrHIN_BNR5, enmTaisyo.HinBnrCd5)
            .AddList(gstrHIN_BNR6, enmTaisyo.HinBnrCd6)
            .AddList("地区コード", enmTaisyo.TikuCd)
            ' Selecting the first entry gives the combo a valid SelectedItem from the start, which
            ' later code reads without a null check.
            .SelectedIndex = 0

            Me.txtOldCd.Text = ""
            Me.lblNm1.Text = ""
            Me.lblNm2.Text = ""
            Me.txtNewCd.Text = ""
        End With

    End Sub


    ''' <summary>
    ''' Runs the change. The steps are validation (hand input only), confirmation, server time,
    ''' building the change list, ChangeErrCheck, one transaction with the per-kind update, then
    ''' commit. Any step that sets strMsg or exits early skips the rest.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()
        Dim strMsg As String = ""
        Dim intRtn As Integer
        Dim blnSeigyo As Boolean = False

        ' The operation log is written before any check, so cancelled or rejected attempts are
        ' also logged.
        Call FK01_WriteOpeLog("実行", "対象: " & Me.cboTaisyo.Text)

        Try

            ' The text-box checks apply only to hand input; file import skips straight to the
            ' confirmation prompt.
            If Me.radConvHandInput.Checked Then
                If Me.txtOldCd.Text = "" Then
                    strMsg = "旧コードを入力してください"
                    Me.ActiveControl = Me.txtOldCd
                    Exit Try
                End If
                If Me.txtNewCd.Text = "" Then
                    strMsg = "新コードを入力してください"
                    Me.ActiveControl = Me.txtNewCd
                    Exit Try
                End If
                If Me.txtOldCd.Text = Me.txtNewCd.Text Then
                    strMsg = "旧コードと新コードが同じです"
                    Me.ActiveControl = Me.txtOldCd
                    Exit Try
                End If

                ' The hidden box receives the new code and the old box's master type, and CdCheck
                ' looks it up. A box still holding text afterwards is treated as a code that
                ' already exists.
                Me.txtForChkNewCd.Text = Me.txtNewCd.Text
                Me.txtForChkNewCd.orgTargetMaster = Me.txtOldCd.orgTargetMaster
                Me.txtForChkNewCd.CdCheck()
                If Me.txtForChkNewCd.Text <> "" Then
                    strMsg = "指定された新コードは既に使用されています。別のコードを指定してください"
                    Me.ActiveControl = Me.txtNewCd
                    Exit Try
                End If

                'マスタの場合、新コード存在しないかチェック（大文字小文字最大限吸収）
                If CInt(Me.cboTaisyo.SelectedItem.Tag) = enmTaisyo.TokskCd OrElse _
                    CInt(Me.cboTaisyo.SelectedItem.Tag) = enmTaisyo.SirskCd OrElse _
                    CInt(Me.cboTaisyo.SelectedItem.Tag) = enmTaisyo.HinCd Then

                    ' Codes that differ only in letter case skip this check, since the only match
                    ' would be the old record. For example, old "ab01" and new "AB01" both lower
                    ' to "ab01", so CheckCd_Lower is not called.
                    If Me.txtNewCd.Text.ToLower <> Me.txtOldCd.Text.ToLower Then
                        Select Case CInt(Me.cboTaisyo.SelectedItem.Tag)
                            Case enmTaisyo.TokskCd
                                Dim clsToksk As CLS_M32_Toksk = New CLS_M32_Toksk(gcnnMain)
                                intRtn = clsToksk.CheckCd_Lower(Me.txtNewCd.Text, strMsg)
                            Case enmTaisyo.SirskCd
                                Dim clsSirsk As CLS_M42_Sirsk = New CLS_M42_Sirsk(gcnnMain)
                                intRtn = clsSirsk.CheckCd_Lower(Me.txtNewCd.Text, strMsg)
                            Case enmTaisyo.HinCd
                                Dim clsHin As CLS_M52_Hin = New CLS_M52_Hin(gcnnMain)
                                intRtn = clsHin.CheckCd_Lower(Me.txtNewCd.Text, strMsg)
                        End Select
                        ' -100 means the case-insensitive check found the new code. -255 stops
                        ' with the message CheckCd_Lower set. Any other value lets processing go
                        ' on.
                        If intRtn = -100 Then
                            strMsg = "指定されたコードは既に使用されています。別のコードを指定してください"
                            Me.ActiveControl = Me.txtNewCd
                            Exit Try
                        ElseIf intRtn = -255 Then
                            Exit Try
                        End If
                    End If
                End If

            End If

            ' Button2 (No) is the default, so pressing Enter on the prompt cancels without an
            ' error message.
            If MessageBox.Show("実行してもよろしいですか？", "コード変更", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> System.Windows.Forms.DialogResult.Yes Then
                Exit Try
            End If

            Me.Enabled = False
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            ' Cleared on each run so pairs from an earlier run are not applied again.
            m_ChgList.Clear()

            m_chgTime = gcnnMain.GetSvrTime(False)
            ' An empty string from GetSvrTime is the only failure signal checked; the time is kept
            ' in m_chgTime for the change routines.
            If m_chgTime = "" Then
                strMsg = "サーバの日時取得に失敗しました。"
                Exit Try
            End If

            If Me.radConvHandInput.Checked Then
                'フォーム入力
                Dim objChgInfo As CodeChangeModule.ChgInfo = Nothing
                ' Hand input yields exactly one old/new pair.
                objChgInfo.Initialize(Me.txtOldCd.Text, Me.txtNewCd.Text)
                m_ChgList.Add(objChgInfo)
            Else
                'インポート
                Dim objFileInfo As System.Windows.Forms.OpenFileDialog = New OpenFileDialog()

                objFileInfo.Title = "ファイルを指定してください"
                objFileInfo.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.Desktop
                objFileInfo.Filter = "Tab区切りファイル(*.txt;*.csv)|*.txt;*.csv"
                ' Cancelling the file dialog leaves strMsg empty, so the method ends silently with
                ' the form re-enabled.
                If objFileInfo.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then
                    Exit Try
                End If

                m_frmSyori = New FRM_COM09_001(Me, True, New String() {"ファイル読み込み中"})
                ' The progress window is given a total of 1, because reading is shown as a single
                ' step.
                m_frmSyori.ShowProgress(0, 0, 1)
                ' ReadFile gets the file path and the checkbox state. A negative return stops with
                ' the message ReadFile put in strMsg.
                intRtn = CodeChangeModule.ReadFile(objFileInfo.FileName, Me.chkSkipFirst.Checked, strMsg)
                If intRtn < 0 Then
                    'エラー
                    Exit Try
                End If
                m_frmSyori.CountUp()
                ' DoEvents lets the progress window handle a pending Cancel click before
                ' CancelClicked is read. Cancel is checked only once, after the whole file is
                ' read.
                System.Windows.Forms.Application.DoEvents()
                If m_frmSyori.CancelClicked = True Then
                    strMsg = "処理を中止しました。"
                    Exit Try
                End If

                Call FK01.FK01_FncToTopGamen(Me.Handle, strMsg)
                m_frmSyori.Close()
                ' Set to Nothing so Finally does not close it again, and so a new progress window
                ' can be created for the update.
                m_frmSyori = Nothing
            End If

            'リスト
            intRtn = CodeChangeModule.ChangeErrCheck(CInt(Me.cboTaisyo.SelectedItem.Tag), strMsg)
            If intRtn < 0 Then
                'エラー有り
                Exit Try
            End If

            ' A non-zero return from BeginTrans is treated as failure.
            If gcnnMain.BeginTrans() <> 0 Then
                strMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If

            ' Marks the transaction as open, so Finally rolls it back if a message is set from
            ' here on.
            blnSeigyo = True

            m_frmSyori = New FRM_COM09_001(Me, True, New String() {"更新中"})
            ' The update progress total is the number of pairs in m_ChgList.
            m_frmSyori.ShowProgress(0, 0, m_ChgList.Count)

            '更新
            Select Case CType(CInt(Me.cboTaisyo.SelectedItem.Tag), enmTaisyo)
                Case enmTaisyo.TokskCd
                    intRtn = CodeChangeModule.ChangeTokskCd(strMsg)
                Case enmTaisyo.SirskCd
                    intRtn = CodeChangeModule.ChangeSirskCd(strMsg)
                Case enmTaisyo.HinCd
                    intRtn = CodeChangeModule.ChangeHinCd(strMsg)
                Case enmTaisyo.NounyuCd
                    intRtn = CodeChangeModule.ChangeNounyuCd(strMsg)
                Case enmTaisyo.ChokusoCd
                    intRtn = CodeChangeModule.ChangeChokusoCd(strMsg)
                Case enmTaisyo.SoukoCd
                    intRtn = CodeChangeModule.ChangeSoukoCd(strMsg)
                Case enmTaisyo.JigyouCd
                    intRtn = CodeChangeModule.ChangeJigyouCd(strMsg)
                Case enmTaisyo.BukaCd
                    intRtn = CodeChangeModule.ChangeBukaCd(strMsg)
                Case enmTaisyo.TanCd
                    intRtn = CodeChangeModule.ChangeTanCd(strMsg)
                Case enmTaisyo.KozaCd
                    intRtn = CodeChangeModule.ChangeKozaCd(strMsg)
                ' The category routines take a 1-based level as a string, counted from the first
                ' enum member of the group. For example, an entry two members above TokskBnrCd1
                ' passes "3". This assumes the group's enum members are consecutive.
                Case enmTaisyo.TokskBnrCd1, enmTaisyo.TokskBnrCd2, enmTaisyo.TokskBnrCd3, enmTaisyo.TokskBnrCd4, enmTaisyo.TokskBnrCd5
                    intRtn = CodeChangeModule.ChangeTokskBnrCd(CStr(CInt(Me.cboTaisyo.SelectedItem.Tag) - enmTaisyo.TokskBnrCd1 + 1), strMsg)
                Case enmTaisyo.SirskBnrCd1, enmTaisyo.SirskBnrCd2, enmTaisyo.SirskBnrCd3, enmTaisyo.SirskBnrCd4, enmTaisyo.SirskBnrCd5
                    intRtn = CodeChangeModule.ChangeSirskBnrCd(CStr(CInt(Me.cboTaisyo.SelectedItem.Tag) - enmTaisyo.SirskBnrCd1 + 1), strMsg)
                Case enmTaisyo.HinBnrCd1, enmTaisyo.HinBnrCd2, enmTaisyo.HinBnrCd3, enmTaisyo.HinBnrCd4, enmTaisyo.HinBnrCd5, enmTaisyo.HinBnrCd6
                    intRtn = CodeChangeModule.ChangeHinBnrCd(CStr(CInt(Me.cboTaisyo.SelectedItem.Tag) - enmTaisyo.HinBnrCd1 + 1), strMsg)
                Case enmTaisyo.TikuCd
                    intRtn = CodeChangeModule.ChangeTikuCd(strMsg)
                Case Else
                    'ありえない、車等は未対応
            End Select

            ' A negative result leaves the transaction open with blnSeigyo True, and Finally rolls
            ' it back when strMsg is set.
            If intRtn < 0 Then
                'エラー有り
                Exit Try
            End If

            gcnnMain.Commit()
            ' Cleared right after Commit, so a message raised later cannot trigger a rollback of
            ' committed work.
            blnSeigyo = False

            Call FK01.FK01_FncToTopGamen(Me.Handle, strMsg)

            m_frmSyori.Close()
            m_frmSyori = Nothing

            MessageBox.Show("変更しました", "コード変更", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            Dim objStack As New StackTrace()
            Dim objFrm As StackFrame = objStack.GetFrame(0)

            strMsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf & _
                        objFrm.GetMethod().ReflectedType.ToString & ControlChars.CrLf & _
                        objFrm.GetMethod().Name

        Finally
            ' Rollback needs both a message and an open transaction; failures before BeginTrans
            ' only show their message.
            If strMsg <> "" And blnSeigyo Then
                gcnnMain.RollBack()
                blnSeigyo = False
            End If

            ' Errors while closing the progress window are swallowed, so the form is always
            ' re-enabled and the message is still shown.
            Try
                If m_frmSyori IsNot Nothing Then
                    Call FK01.FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try

            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default

            If strMsg <> "" Then
                MessageBox.Show(strMsg, "コード変更", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Protected Overrides Sub SubF6Syori()

    End Sub

    Protected Overrides Sub SubF7Syori()

    End Sub

    Protected Overrides Sub SubF8Syori()

    End Sub

    Protected Overrides Sub SubF9Syori()

    End Sub

    ''' <summary>
    ''' Opens the history form with its target combo built from this form's labels in the same
    ''' order, after one blank entry. Index i here is therefore index i+1 there, and index 0 there
    ''' is blank.
    ''' </summary>
    Protected Overrides Sub SubF10Syori()
        Dim frmRireki As FRM_F70_002 = Nothing
        Dim strMsg As String = ""

        Call FK01_WriteOpeLog("履歴", "コード変更履歴の表示")

        Try
            frmRireki = New FRM_F70_002()
            frmRireki.cboTaisyo.Items.Clear()
            frmRireki.cboTaisyo.Items.Add("")
            For i As Integer = 0 To Me.cboTaisyo.Items.Count - 1
                frmRireki.cboTaisyo.Items.Add(cboTaisyo.Items(i).Text)
            Next
            frmRireki.cboTaisyo.SelectedIndex = 0
            frmRireki.ShowDialog()
            ' Set to Nothing after Dispose so Finally disposes the form only when an exception
            ' left it alive.
            frmRireki.Dispose()
            frmRireki = Nothing
        Catch ex As Exception
            Dim objStack As New StackTrace()
            Dim objFrm As StackFrame = objStack.GetFrame(0)

            strMsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf & _
                        objFrm.GetMethod().ReflectedType.ToString & ControlChars.CrLf & _
                        objFrm.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "コード変更", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If frmRireki IsNot Nothing Then
                Try
                    frmRireki.Dispose()
                Catch ex As Exception
                End Try
                frmRireki = Nothing
            End If
        End Try
    End Sub

    Protected Overrides Sub SubF11Syori()

    End Sub

    ''' <summary>
    ''' File import needs neither code box, so both are hidden and the old code and its name labels
    ''' are cleared. The skip checkbox becomes usable only in this mode.
    ''' </summary>
    Private Sub rdoConvImport_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radConvImport.CheckedChanged
        Dim strMsg As String = ""

        Try
            Me.txtOldCd.Visible = False
            Me.txtNewCd.Visible = False
            Me.txtOldCd.Text = ""
            Me.lblNm1.Text = ""
            Me.lblNm2.Text = ""

            Me.chkSkipFirst.Enabled = True


        Catch ex As Exception
            Dim objStack As New StackTrace()
            Dim objFrm As StackFrame = objStack.GetFrame(0)

            strMsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf & _
                        objFrm.GetMethod().ReflectedType.ToString & ControlChars.CrLf & _
                        objFrm.GetMethod().Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "コード変更", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Shows the two code boxes again and locks the skip checkbox, which only affects file reading.
    ''' </summary>
    Private Sub rdoConvHandInput_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radConvHandInput.CheckedChanged
        Dim strMsg As String = ""

        Try
            Me.txtOldCd.Visible = True
            Me.txtNewCd.Visible = True

            Me.chkSkipFirst.Enabled = False

        Catch ex As Exception
            Dim objStack As New StackTrace()
            Dim objFrm As StackFrame = objStack.GetFrame(0)

            strMsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf & _
                        objFrm.GetMethod().ReflectedType.ToString & ControlChars.CrLf & _
                        objFrm.GetMethod().Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "コード変更", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Clears every input so a code typed for the previous kind is not carried over, then points
    ''' txtOldCd at the master for the new kind. F5 copies that master type to txtForChkNewCd for
    ''' the existence check.
    ''' </summary>
    Private Sub cboTaisyo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTaisyo.SelectedIndexChanged

        Me.txtOldCd.Text = ""
        Me.lblNm1.Text = ""
        Me.lblNm2.Text = ""
        Me.txtNewCd.Text = ""
        Select Case CType(Me.cboTaisyo.SelectedItem.Tag, enmTaisyo)
            Case enmTaisyo.TokskCd
                Me.txtOldCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
            Case enmTaisyo.SirskCd
                Me.txtOldCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Sirsk
            Case enmTaisyo.HinCd
                Me.txtOldCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin
            Case enmTaisyo.NounyuCd
                Me.txtOldCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Nounyu
            Case enmTaisyo.ChokusoCd
                Me.txtOldCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Chokuso
            Case enmTaisyo.SoukoCd
                Me.txtOldCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Souko
            Case enmTaisyo.JigyouCd
                Me.txtOldCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Jigyou
            Case enmTaisyo.BukaCd
                Me.txtOldCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Buka
            Case enmTaisyo.TanCd
                Me.txtOldCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto
            Case enmTaisyo.KozaCd
                Me.txtOldCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Koza
            Case enmTaisyo.TokskBnrCd1, enmTaisyo.TokskBnrCd2, enmTaisyo.TokskBnrCd3, enmTaisyo.TokskBnrCd4, enmTaisyo.TokskBnrCd5
                Dim intTmp As Integer = CType(Me.cboTaisyo.SelectedItem.Tag, enmTaisyo) - enmTaisyo.TokskBnrCd1
                ' The category kinds map to master types by offset. If the selected member is two
                ' above TokskBnrCd1, intTmp is 2 and the master type is the value 18. The supplier
                ' and item groups below start from 21 and 26 the same way.
                Me.txtOldCd.orgTargetMaster = CType(16 + intTmp, Ctl_GcCdBox.CdBoxMstType)
            Case enmTaisyo.SirskBnrCd1, enmTaisyo.SirskBnrCd2, enmTaisyo.SirskBnrCd3, enmTaisyo.SirskBnrCd4, enmTaisyo.SirskBnrCd5
                Dim intTmp As Integer = CType(Me.cboTaisyo.SelectedItem.Tag, enmTaisyo) - enmTaisyo.SirskBnrCd1
                Me.txtOldCd.orgTargetMaster = CType(21 + intTmp, Ctl_GcCdBox.CdBoxMstType)
            Case enmTaisyo.HinBnrCd1, enmTaisyo.HinBnrCd2, enmTaisyo.HinBnrCd3, enmTaisyo.HinBnrCd4, enmTaisyo.HinBnrCd5, enmTaisyo.HinBnrCd6
                Dim intTmp As Integer = CType(Me.cboTaisyo.SelectedItem.Tag, enmTaisyo) - enmTaisyo.HinBnrCd1
                Me.txtOldCd.orgTargetMaster = CType(26 + intTmp, Ctl_GcCdBox.CdBoxMstType)
            Case enmTaisyo.TikuCd
                Me.txtOldCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tiku
        End Select
        ' txtNewCd takes the length, IME mode and format that txtOldCd has after its master type
        ' is set, so a new code is typed under the same limits as the old one.
        Me.txtNewCd.MaxLength = Me.txtOldCd.MaxLength
        Me.txtNewCd.ImeMode = Me.txtOldCd.ImeMode
        Me.txtNewCd.Format = Me.txtOldCd.Format

    End Sub
End Class
