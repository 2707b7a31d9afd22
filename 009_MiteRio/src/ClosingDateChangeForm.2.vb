' Sets up and tears down the form that changes a master's closing-date settings. The constructor
' checks execute permission, prepares the controls and combo lists, and creates the data-access
' objects on the shared connection gcnnMain. The Load handler then registers the program, restores
' the saved window placement, and resets the target, customer and supplier state before entering
' key-input mode. A failure in either step becomes a message in sRtn that the Finally block shows;
' the constructor also sets DialogResult to Abort, while Load switches to the InitErr mode.
' Closing asks for confirmation in detail-input mode, then logs, saves the placement to the ini
' keys Load reads, and brings the caller's window to the front.
Imports GrapeCity.Win.Editors


Partial Public Class ClosingDateChangeForm
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Window handle of the calling screen, kept as an Integer; while it is 0, no window is brought
    ''' to the front when this form closes.
    ''' </summary>
    Private m_Yobidasimoto_Handle As Integer = 0
    ''' <summary>
    ''' Stays empty unless the initial-business setting is LoginJigyou, in which case Load copies
    ''' the login business code gstrInpJigyou into it.
    ''' </summary>
    Private m_sKnskInitJigyouCd As String = ""

    Public Sub New()
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        '初期処理
        Dim sRtn As String = ""

        ' Every Exit Sub below still runs the Finally block, so setting sRtn before exiting is
        ' what makes the message appear and the dialog result become Abort.
        Try
            Me.Text = lblFrmTitle.Text
            lblSetumei.Text = ""

            ' Permission is checked before any control or data object is set up, so a denied user
            ' gets no further initialisation.
            If FK01_Kengen_CanExecute(-1) = False Then
                sRtn = "マスタ締日変更の実行権限がありません。"
                Exit Sub
            End If

            SetNrmCtlProperty()

            ' A non-zero result stops initialisation; any text left in sRtn is shown by the
            ' Finally block.
            If SetStaticCombo(sRtn) <> 0 Then Exit Sub

            '//請求先マスタクラスインスタンス生成
            g_clsToksk = New CLS_M32_Toksk(gcnnMain)
            '//支払先マスタクラスインスタンス生成
            g_clsSirsk = New CLS_M42_Sirsk(gcnnMain)
            '//売上データクラスインスタンス生成
            g_clsUri = New CLS_D11_Uri(gcnnMain)
            '//仕入データクラスインスタンス生成
            PurchaseDataServiceInstance = New CLS_D31_Sir(gcnnMain)
            '//入金データクラスインスタンス生成
            ReceiptHeaderAccess = New ReceiptDataAccess(gcnnMain)
            '//出金データクラスインスタンス生成
            PaymentDataServiceInstance = New CLS_D81_Sha(gcnnMain)

        Catch ex As Exception
            ' Frame 0 is the current method, so the message names this class and the constructor
            ' after the exception text.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            sRtn = ex.Message & vbCrLf & vbCrLf & _
                   st.GetMethod.ReflectedType.ToString & vbCrLf & _
                   st.GetMethod.Name

        Finally
            If sRtn <> "" Then
                MessageBox.Show(sRtn, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Abort is left on the form as the marker of a failed initialisation.
                Me.DialogResult = DialogResult.Abort
            End If
        End Try

    End Sub

    Private Sub FRM_M21_001_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim sRtn As String = ""
        Dim sRet As String = ""
        ' bResult becomes True only after every step succeeds, so an early Exit Sub and an
        ' exception both end in the InitErr mode.
        Dim bResult As Boolean = False

        Try
            Dim sPGID As String = gstrPgID
            ' The program is registered with its window handle, and its shortcuts are set, before
            ' any screen state is touched; a failure in either stops the rest of Load.
            If FK01_UpdateActivePG(sPGID, Me.Handle, sRtn) < 0 Then Exit Sub

            If SetShortcutsAll(sRtn) <> 0 Then Exit Sub

            '初期処理

            If gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                'ログイン事業を初期表示
                m_sKnskInitJigyouCd = gstrInpJigyou
            End If

            ' The saved WindowState is the FormWindowState number written on close. A value of 2
            ' (Maximized) overrides the designer state, and 1 (Minimized) is ignored, so the form
            ' opens as designed. A value of 0, or any other number, restores the saved bounds.
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", sRet) = 0 AndAlso IsNumeric(sRet) Then
                Select Case CInt(sRet)
                    Case 1

                    Case 2
                        '最大表示の上書き
                        Me.WindowState = FormWindowState.Maximized

                    ' Each bound is restored separately, and only when its key is read and is
                    ' numeric, so a missing GamenWidth still leaves the saved Left and Top
                    ' applied.
                    Case Else
                        '通常表示時は前回の位置とサイズで表示を行う
                        If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", sRet) = 0 AndAlso IsNumeric(sRet) Then Me.Left = CInt(sRet)
                        If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", sRet) = 0 AndAlso IsNumeric(sRet) Then Me.Top = CInt(sRet)
                        If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", sRet) = 0 AndAlso IsNumeric(sRet) Then Me.Width = CInt(sRet)
                        If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", sRet) = 0 AndAlso IsNumeric(sRet) Then Me.Height = CInt(sRet)

                End Select
            End If

            ' The radio buttons follow the target's initial master type, and Modified is reset
            ' after the code is cleared, so the empty value starts out unmodified.
            g_Target.Initialize()
            Set_radMstType(g_Target.MstType)
            txtTargetCd.Text = ""
            txtTargetCd.Modified = False
            lblTargetRm.Text = ""

            Set_lblSimeType(FKDef.genmSimeType.Tuki)

            ' Customer and supplier records and their closing-date check arguments are both
            ' cleared, whichever master type is selected.
            g_Toksk.Initialize(False)
            g_TokskSimeYmdChkArgs.Initialize()

            g_Sirsk.Initialize(False)
            g_SirskSimeYmdChkArgs.Initialize()

            '対象コードを入力状態にする
            SubModeKeyInp()
            bResult = True

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            sRtn = ex.Message & vbCrLf & vbCrLf & _
                   st.GetMethod.ReflectedType.ToString & vbCrLf & _
                   st.GetMethod.Name

        Finally
            If bResult = False Then
                SubChangeMode(MyMode.InitErr)
            End If
            If sRtn <> "" Then
                ' Load runs before the form is first shown, so Show is called first to put the
                ' form behind the message box.
                Me.Show()
                MessageBox.Show(sRtn, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Disabling the form acts as the busy signal: it switches to the wait cursor and starts the
    ''' progress animation, and re-enabling restores both.
    ''' </summary>
    Private Sub FRM_F71_001_EnabledChanged(sender As Object, e As EventArgs) Handles MyBase.EnabledChanged
        If Me.Enabled = True Then
            Me.Cursor = Cursors.Default
            Me.Ani_ProgressRev1.EndDsp()
        Else
            Me.Cursor = Cursors.WaitCursor
            Me.Ani_ProgressRev1.StartDsp()
        End If
    End Sub

    Private Sub FRM_F71_001_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing

        ' Only detail-input mode with F5 enabled asks for confirmation; any answer but Yes cancels
        ' the close and skips the log and the saved placement below.
        Select Case m_Mode
            Case MyMode.SyousaiInp
                If btnF5.Enabled Then
                    If MessageBox.Show("入力内容を破棄して、終了してもよろしいですか？", _
                                       C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                        e.Cancel = True
                        Exit Sub
                    End If
                End If
        End Select

        FK01_WriteOpeLog("終了", "")

        ' Errors while saving the placement or raising the caller's window are swallowed, so they
        ' never block the close.
        Try
            'ウィンドウの位置・サイズを保存
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CInt(Me.WindowState))
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", Me.Left)
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", Me.Top)
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", Me.Width)
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", Me.Height)

            If m_Yobidasimoto_Handle <> 0 Then
                FK01_FncToTopGamenEx(CType(m_Yobidasimoto_Handle, IntPtr), "")
            End If

        Catch ex As Exception

        End Try

    End Sub

    Private Sub NrmCtrl_DropDownOpening(ByVal sender As Object, ByVal e As DropDownOpeningEventArgs) Handles txtTargetCd.DropDownOpening

        ' The editor's own dropdown is cancelled and an F4 key press is built instead, so the
        ' dropdown button runs the same handling as pressing F4 in txtTargetCd.
        e.Cancel = True

        Dim eKey As KeyEventArgs = New KeyEventArgs(Keys.F4)

        ' Matching on the sender's name lets more controls share this handler by adding a Case.
        Select Case CType(sender, Control).Name
            Case txtTargetCd.Name
                txtTargetCd_KeyDown(sender, eKey)
        End Select

    End Sub

    Private Sub NrmCtl_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles cboChuketDD_New.GotFocus, _
                                                                                     cboChuketMM_New.GotFocus, _
                                                                                     cboHonketDD_New.GotFocus, _
                                                                                     cboHonketMM_New.GotFocus, _
                                                                                     cboSimeYmd1_New.GotFocus, _
                                                                                     cboSimeYmd2_New.GotFocus, _
                                                                                     cboSimeYmd3_New.GotFocus, _
                                                                                     pnlMstType.Enter, _
                                                                                     txtNewSimeYmd_1st.GotFocus, _
                                                                                     txtTargetCd.GotFocus, _
                                                                                     txtKaisyuCd1_New.GotFocus, _
                                                                                     txtKaisyuCd2_New.GotFocus, _
                                                                                     txtKaisyuCd3_New.GotFocus, _
                                                                                     txtHonketKaisyuCd_New.GotFocus, _
                                                                                     txtChuketKaisyuCd_New.GotFocus, _
                                                                                     btnF5.GotFocus, _
                                                                                     btnF6.GotFocus, _
                                                                                     btnF7.GotFocus, _
                                                                                     btnF8.GotFocus, _
                                                                                     btnF9.GotFocus, _
                                                                                     btnF10.GotFocus, _
                                                                                     btnF11.GotFocus, _
                                                                                     btnF12.GotFocus

        ' The focused control's name is passed to ShowSetumei, so every listed control, including
        ' the function buttons and the master-type panel, updates the explanation on entry.
        ShowSetumei(CType(sender, Control).Name)

        ' TypeName compares the runtime class name, so only Ctl_GcColorDate itself matches; when
        ' it holds a value, the two characters starting at index 4 are pre-selected.
        If TypeName(sender) = "Ctl_GcColorDate" Then
            Dim CTL As Ctl_GcColorDate = sender

            If IsNothing(CTL.Value) = False Then
                CTL.SelectionStart = 4
                CTL.SelectionLength = 2
            End If

            CTL = Nothing
        End If

    End Sub

    Private Sub NrmCtl_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles cboChuketDD_New.KeyDown, _
                                                                                        cboChuketMM_New.KeyDown, _
                                                                                        cboHonketDD_New.KeyDown, _
                                                                                        cboHonketMM_New.KeyDown, _
                                                                                        cboSimeYmd1_New.KeyDown, _
                                                                                        cboSimeYmd2_New.KeyDown, _
                                                                                        cboSimeYmd3_New.KeyDown, _
                                                                                        radMstType_Seiq.KeyDown, _
                                                                                        radMstType_Siha.KeyDown, _
                                                                                        txtNewSimeYmd_1st.KeyDown

        ' While a dropdown list is open, its keys are left to the list, so Enter acts on the list
        ' instead of moving focus.
        If GetCustomControlIsDroppedDown(sender) Then Exit Sub

        Select Case e.KeyCode
            Case Keys.Enter
                ' Enter is marked handled and moves focus forward, or backward when Shift is held;
                ' other keys pass through unchanged.
                e.Handled = True
                SetFocusToNextControl(Me, CType(sender, Control), Not e.Shift, CType(sender, Control).TabStop, True)
                Exit Sub
        End Select

    End Sub


End Class
