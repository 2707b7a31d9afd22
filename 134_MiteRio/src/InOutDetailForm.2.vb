' Sets up and tears down the in/out movement detail report form. The constructor restores the
' saved window state, size and preview flag from the program's ini file. It then prepares the
' spread, loads the user's permission and the sort combos, lists five report condition names, and
' applies the last-used condition. It also fills in default In and Out date ranges and the
' processing category combo. Load registers the window handle and switches to Init mode.
' FormClosing disposes the data set and writes back the condition name, window settings and
' preview flag that the constructor reads on the next open.
Partial Public Class InOutDetailForm

    Inherits FRM_COM01_001

    Private m_cellList As New List(Of MovementReportModule.CellDef)

    ''' <summary>
    ''' The bound 4 gives five elements, indexes 0 to 4.
    ''' </summary>
    Private _subtotals(4) As KeiStruct

    Private m_prtJoken As New Text.StringBuilder
    Private m_preKey() As String = {"", "", "", ""}
    Private m_curKey() As String = {"", "", "", ""}
    ''' <summary>
    ''' All three key arrays hold four entries; only m_keyNm(0) starts non-empty, taken from
    ''' FK01.gstrKaiRyk.
    ''' </summary>
    Private m_keyNm() As String = {FK01.gstrKaiRyk, "", "", ""}

    Public Sub New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        Dim strErr As String = ""
        Dim strBuf As String = ""

        Try
            Me.Text = lblFrmTitle.Text

            pnl1.Visible = False
            pnl1.Dock = DockStyle.Fill

            ' A stored value is used only when the read returns 0 and the buffer is non-empty;
            ' VB's And evaluates both sides either way.
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", strBuf) = 0 And strBuf <> "" Then
                If (strBuf = CStr(System.Windows.Forms.FormWindowState.Maximized)) Then
                    Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
                ElseIf (strBuf <> CStr(System.Windows.Forms.FormWindowState.Minimized)) Then
                    ' Each dimension is applied on its own, so a missing key leaves just that
                    ' dimension at its default.
                    If (Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", strBuf) = 0 And strBuf <> "") Then Me.Width = CInt(strBuf)
                    If (Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", strBuf) = 0 And strBuf <> "") Then Me.Height = CInt(strBuf)
                    If (Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", strBuf) = 0 And strBuf <> "") Then Me.Top = CInt(strBuf)
                    If (Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", strBuf) = 0 And strBuf <> "") Then Me.Left = CInt(strBuf)
                End If
            End If

            'プレビュー表示
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", strBuf) = 0 And strBuf = "0" Then
                ' Preview is switched off only when the stored value is exactly "0"; a failed read
                ' or any other value leaves it checked.
                chkPreview.Checked = False
            Else
                chkPreview.Checked = True
            End If

            ' The Excel template file name is built from the program ID and program name.
            MDL_LZ01_Main.m_ExcelTemplateNm = "FkHb_ListFmt" & FK01.gstrPgID & "_" & FK01.gstrPgNm & ".xlsx"

            '2011/04/20 ADD T02 バックグランド表示
            Me.pnl1.SendToBack()
            Me.pnlFoot.SendToBack()
            Me.pnlTitle.SendToBack()
            spdMain.Visible = False
            spdMain.Dock = DockStyle.Fill

            'FpSpd初期処理
            If SetSpdDefine() <> 0 Then Exit Sub

            ' If this call fails and fills strErr, the Finally block shows that text and sets
            ' DialogResult to Abort.
            If FK01.FK01_GetKengen(C_NSKINP_PGID, FK01.gstrInpMan, _permissionKind, strErr) <> 0 Then Exit Sub

            Com05.Com05_PathBuild(FK01.gstrExeDirNm, C_NSKINP_EXENAME, m_exePath_NskInp)

            '20220614 並び順処理追加 子画面 添付ファイル No.1 start
            Dim cbo1 = Me.cboKey1
            Dim cbo2 = Me.cboKey2
            Dim cbo3 = Me.cboKey3
            ' The combos go through locals and are then assigned back, so the form's fields end up
            ' holding whatever the locals hold after the call.
            MovementReportModule.SetSortCombo(cbo1, cbo2, cbo3)
            Me.cboKey3 = cbo3
            Me.cboKey2 = cbo2
            Me.cboKey1 = cbo1
            '20220614 並び順処理追加 子画面 添付ファイル No.1 End


            Call MDL_LZ01_Main.m_defaultJoken.Clear()

            ' The order matters: index 0 is the name passed to ReadZenkaiNm below.
            MDL_LZ01_Main.m_defaultJoken.Add("処理別入出庫明細表")
            MDL_LZ01_Main.m_defaultJoken.Add("商品別入出庫明細表")
            MDL_LZ01_Main.m_defaultJoken.Add("商品別出庫明細表")
            MDL_LZ01_Main.m_defaultJoken.Add("商品別入庫明細表")
            MDL_LZ01_Main.m_defaultJoken.Add("入出庫合計表")

            Dim strzen As String = ""
            ' A negative result ends setup before the condition is applied and before the date
            ' defaults are set.
            If FK12_Joken.ReadZenkaiNm(strzen, MDL_LZ01_Main.m_defaultJoken(0), strErr) < 0 Then Exit Sub

            JokenSelectChanged(strzen)

            ' Both From dates are the current month's yyyyMM text followed by "01", the first day
            ' of that month.
            txtInYmdFr.Text = Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "01"
            ' The To date is the current yyyyMM followed by "99", passed through
            ' Com06.Com06_99toDD.
            txtInYmdTo.Text = Com06.Com06_99toDD(Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "99")

            txtOutYmdFr.Text = Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "01"
            txtOutYmdTo.Text = Com06.Com06_99toDD(Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "99")

            With cboSyoriKbn
                .Items.Clear()
                ' The blank first entry comes before the four coded processing categories 711,
                ' 712, 714 and 713.
                .AddList("", "")
                .AddList("入庫処理", "711")
                .AddList("出庫処理", "712")
                .AddList("在庫振替", "714")
                .AddList("棚卸処理", "713")
                ' The combo's selection is chosen from the processing category stored in m_Joken.
                FK04.FK04_GetComboSelectIndex(cboSyoriKbn, MDL_LZ01_Main.m_Joken.SyoriKbn, True, 0, 0)

                txtHinCdFr.Text = MDL_LZ01_Main.m_Joken.HinCdFr
                ' After the product code is copied from the saved condition, CdCheck is run on the
                ' new text.
                txtHinCdFr.CdCheck()

            End With

        Catch ex As Exception
            ' Frame 0 of a new stack trace is this constructor, not the frame that threw, so the
            ' message names this method.
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strErr = ex.Message & vbNewLine & vbNewLine & st.GetMethod.ReflectedType.ToString & vbNewLine & st.GetMethod.Name
        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, "入出庫明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

    Private Sub FRM_LZ01_001_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim strErr As String = ""

        Try

            ''同一プロセス判定用に使うハンドルとpgidを紐づけてDBに保存。起動中PGは「Z01」に登録
            ''(DB登録後、同一プロセス制御が働く)
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, strErr) < 0 Then Exit Sub

            Call CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            SubChangeMode(MyMode.Init)

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strErr = ex.Message & vbNewLine & vbNewLine & st.GetMethod.ReflectedType.ToString & vbNewLine & st.GetMethod.Name

        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, "入出庫明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                SubChangeMode(MyMode.InitErr)
            End If
        End Try
    End Sub

    Private Sub FRM_M32_001_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim strErr As String = ""

        Try
            ' Any exception from disposing is swallowed, so the condition name and window settings
            ' below are still saved.
            If Not _dataSet Is Nothing Then
                _dataSet.Dispose()
                _dataSet = Nothing
            End If
        Catch ex As Exception

        End Try

        '前回条件名を書き込む
        Call FK01.FK01_WriteUnyoInfo("LZ01", FK01.gstrInpMan, "ZenkaiJokenNm", cboJoken.SelectedItem.Text, strErr, True, True, "", "", "", "")

        'ウィンドウサイズを記憶
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", Me.WindowState)

        'last size and location
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", Me.Width)
        ' These values are read back by the constructor unless the saved state was Maximized or
        ' Minimized.
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", Me.Height)
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", Me.Top)
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", Me.Left)

        ' The flag is written as "1" or "0"; on the next open, only "0" unchecks the preview box.
        If Me.chkPreview.Checked Then
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If
    End Sub

    Private Sub FRM_LZ01_001_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' F1 is ignored while a custom dropdown is open or the form is disabled.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) Then Exit Sub
        If Me.Enabled = False Then Exit Sub

        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.F1
                ' Handled is set before the search runs, and btnSearch_Click receives Nothing for
                ' both its sender and its arguments.
                e.Handled = True
                Call btnSearch_Click(Nothing, Nothing)

        End Select
    End Sub

End Class
