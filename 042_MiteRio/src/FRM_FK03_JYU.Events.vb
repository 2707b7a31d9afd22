' Drives a search-and-select form with these steps. On its first load it builds an ini section
' name from the form and its owner, restores column widths and window placement from that section,
' collapses empty condition panels and runs a search. Function keys and buttons route to the same
' search, panel toggle, select-all/none, select and close routines. Closing normally hides the
' form and records the selected row, so the instance and its data are kept. On dispose the dataset
' is released and column widths and placement are written back to the same section.
' ShrinkJoken2Panel must run before DispJoken2, because DispJoken2 reads the height that
' ShrinkJoken2Panel stores.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports GrapeCity.Win.Editors

Partial Public Class FRM_FK03_JYU
    Inherits System.Windows.Forms.Form

#Region "定数"
#End Region

#Region "変数"

#End Region

#Region "コントロール"
#End Region

#Region "フォーム関連処理"
    Private Sub FRM_FK03_JYU_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim sErrMsg As String = ""
        Dim sVal As String = ""

        ' Only the first load sets m_sIniSectionNm, and RestoreColWidth and the placement reads
        ' depend on it. Later loads skip all restoring and only search again: with True when a
        ' query and dataset are already held, otherwise with False.
        If m_IsFirstCall = True Then
            ' 初回起動時
            m_sIniSectionNm = Me.Name & " <= " & Me.Owner.Name

            ' 列幅を復元
            RestoreColWidth()

            ' 検索条件の2番目のパネル以降を無効にして、明細検索ボタンの位置に関するパラメータを設定
            If ShrinkJoken2Panel(sErrMsg) <> 0 Then
                ' A failure here is only reported. Loading goes on and DispJoken2 uses whatever
                ' m_nGrpJoken2Height_Disp already holds.
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            DispJoken2(m_IsDispJoken2)

            ' The stored state is used only when the read returns 0 and the text is numeric.
            ' Otherwise the form is placed at the right and top, as it is on first use.
            If Com05.Com05_IniGet(gstrMyPgIniFullPath, m_sIniSectionNm, "WindowState", sVal) = 0 AndAlso IsNumeric(sVal) Then
                Select Case CInt(sVal)
                    ' A form saved while minimized is not reopened minimized. It is placed like a
                    ' new form instead.
                    Case FormWindowState.Minimized
                        Call COM09_LocateForm(Me, Com09.Com09_PosH.Right, Com09.Com09_PosV.Top)
                    Case FormWindowState.Maximized
                        ' 帳票設置のための大きさ復元は不要
                        Me.WindowState = FormWindowState.Maximized
                    ' Each of the four values is applied on its own. A missing or non-numeric
                    ' entry leaves that one property at its designer value.
                    Case Else
                        If Com05.Com05_IniGet(gstrMyPgIniFullPath, m_sIniSectionNm, "GamenLeft", sVal) = 0 AndAlso IsNumeric(sVal) Then
                            Me.Left = CInt(sVal)
                        End If
                        If Com05.Com05_IniGet(gstrMyPgIniFullPath, m_sIniSectionNm, "GamenTop", sVal) = 0 AndAlso IsNumeric(sVal) Then
                            Me.Top = CInt(sVal)
                        End If
                        If Com05.Com05_IniGet(gstrMyPgIniFullPath, m_sIniSectionNm, "GamenWidth", sVal) = 0 AndAlso IsNumeric(sVal) Then
                            Me.Width = CInt(sVal)
                        End If
                        If Com05.Com05_IniGet(gstrMyPgIniFullPath, m_sIniSectionNm, "GamenHeight", sVal) = 0 AndAlso IsNumeric(sVal) Then
                            Me.Height = CInt(sVal)
                        End If
                End Select
            Else
                Call COM09_LocateForm(Me, Com09.Com09_PosH.Right, Com09.Com09_PosV.Top)
            End If

            SearchData(False)
        Else
            ' 既に開いている場合
            If m_sSql <> "" AndAlso m_ds IsNot Nothing Then
                SearchData(True)
            Else
                SearchData(False)
            End If
        End If

        ' Cleared only after the search, so the restore branch above runs exactly once per
        ' instance.
        m_IsFirstCall = False
    End Sub

    ''' <summary>
    ''' The cursor and the progress animation follow Enabled. Disabling the form during long work is
    ''' enough to show the wait state, and re-enabling it ends that state.
    ''' </summary>
    Private Sub FRM_FK03_JYU_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.EnabledChanged
        If Me.Enabled Then
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
        Else
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()
        End If
    End Sub

    Private Sub FRM_FK03_JYU_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Each shortcut acts only when its button is enabled, so a key can never do what a
        ' disabled button would block. Focus moves to the button first, as a mouse click would.
        Select Case e.KeyCode

            Case Keys.F1    ' 検索
                If btnSearch.Enabled = False Then Exit Select
                e.Handled = True
                btnSearch.Focus()
                SearchData(False)

            Case Keys.F8    ' 条件パネルの開閉
                If btnSyousai.Enabled = False Then Exit Select
                e.Handled = True
                btnSyousai.Focus()
                DispJoken2(Not m_IsDispJoken2)

            Case Keys.F10   ' 伝票表示
                If btnDenpyo.Enabled = False Then Exit Select
                e.Handled = True
                btnDenpyo.Focus()
                DenpyoHyouji()

            Case Keys.A    ' すべて選択
                ' Alt+A and Alt+C need the Alt modifier, so plain A and C typed into text fields
                ' pass through untouched.
                If e.Alt = True And btnAll.Enabled Then
                    e.Handled = True
                    btnAll.Focus()
                    SelectRowsAllOrNone(True)
                End If

            Case Keys.C    ' すべて解除
                If e.Alt = True And btnNone.Enabled Then
                    e.Handled = True
                    btnNone.Focus()
                    SelectRowsAllOrNone(False)
                End If

            Case Keys.F5    ' 選択
                If btnSelect.Enabled = False Then Exit Select
                e.Handled = True
                btnSelect.Focus()
                SelectData()

            Case Keys.Escape ' 閉じる
                If btnCancel.Enabled = False Then Exit Select
                e.Handled = True
                btnCancel.Focus()
                Me.Close()

        End Select
    End Sub

    Private Sub FRM_FK03_JYU_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closes started by Windows shutdown, an MDI parent, Task Manager or the owner form, and
        ' any close while FK03Jyu.m_SansyoInfo.LetFormClose is True, are allowed to proceed. Every
        ' other close is turned into a hide below.
        Select Case e.CloseReason
            Case CloseReason.WindowsShutDown, CloseReason.MdiFormClosing, CloseReason.TaskManagerClosing, CloseReason.FormOwnerClosing
                Exit Sub
            Case Else
                If FK03Jyu.m_SansyoInfo.LetFormClose = True Then
                    Exit Sub
                End If
        End Select

        With spd1_Main
            ' 閉じる前に選択行のインデックスを記憶
            If m_InitialCond.CanMultiSelect Then
                If .SelectionCount > 0 Then
                    m_nSelectRowIdx = .GetSelection(0).Row
                Else
                    m_nSelectRowIdx = -1
                End If
            Else
                If .ActiveRowIndex >= 0 Then
                    m_nSelectRowIdx = .ActiveRowIndex
                Else
                    m_nSelectRowIdx = -1
                End If
            End If
        End With

        ' Cancelling and hiding keeps the form, its grid and m_ds alive for the next time it is
        ' shown.
        e.Cancel = True
        Me.Hide()
    End Sub

    Private Sub FRM_FK03_JYU_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' m_sIniSectionNm is non-empty only if the first load ran, so a form that never loaded
        ' writes no settings. Any exception is swallowed because disposal cannot report it
        ' usefully.
        Try
            If m_ds IsNot Nothing Then
                m_ds.Dispose()
                m_ds = Nothing
            End If

            If m_sIniSectionNm <> "" Then
                SaveColWidth()
                Com05.Com05_IniSet(gstrMyPgIniFullPath, m_sIniSectionNm, "WindowState", CStr(Me.WindowState))
                Com05.Com05_IniSet(gstrMyPgIniFullPath, m_sIniSectionNm, "GamenLeft", CStr(Me.Left))
                Com05.Com05_IniSet(gstrMyPgIniFullPath, m_sIniSectionNm, "GamenTop", CStr(Me.Top))
                Com05.Com05_IniSet(gstrMyPgIniFullPath, m_sIniSectionNm, "GamenWidth", CStr(Me.Width))
                Com05.Com05_IniSet(gstrMyPgIniFullPath, m_sIniSectionNm, "GamenHeight", CStr(Me.Height))
            End If
        Catch ex As Exception
            'どうしようもない
        End Try
    End Sub

    Private Sub NrmCtl_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles txtJyuYmd_Fr.GotFocus, txtJyuYmd_To.GotFocus, txtNoukiYmd_To.GotFocus, txtNoukiYmd_Fr.GotFocus, txtLastChgYmd_Fr.GotFocus

        ' Handlers are matched by TypeName, so only controls of exactly Ctl_GcColorDate get the
        ' selection change. It is also skipped when the value is Nothing, leaving an empty field's
        ' caret alone.
        Select Case TypeName(sender)
            Case "Ctl_GcColorDate"
                Dim oControl As Ctl_GcColorDate = CType(sender, Ctl_GcColorDate)
                If IsNothing(oControl.Value) = False Then
                    'カーソル位置を「月」にする。
                    oControl.SelectionStart = 4
                    oControl.SelectionLength = 2
                End If
        End Select
    End Sub
#End Region

#Region "コントロール関連処理"
    ' 編集不可拡張コンボボックスで空白を付加した場合のカーソルキーの挙動
    Private Sub cboUnEditableFirstBlank_KeyDown(sender As Object, e As KeyEventArgs) _
        Handles cboJigyou.KeyDown

        ' While the list is dropped down, keys belong to the list and are not intercepted.
        If CtlDef.GetCustomControlIsDroppedDown(sender) = True Then
            Exit Sub
        End If

        Select Case e.KeyCode
            ' Delete and Backspace are always consumed, even on a disabled or read-only combo. The
            ' selection moves to index 0, the blank entry, and Modified is set only when the index
            ' actually changes.
            Case Keys.Delete, Keys.Back
                e.Handled = True
                Dim oControl As Ctl_GcColorCombo = CType(sender, Ctl_GcColorCombo)
                If oControl.Enabled Then
                    If oControl.ReadOnly = False Then
                        If oControl.SelectedIndex <> 0 Then
                            oControl.SelectedIndex = 0
                            oControl.Modified = True
                        End If
                    End If
                End If
        End Select
    End Sub
#End Region

#Region "ボタンクリック"
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        SearchData(False)
    End Sub

    Private Sub btnSyousai_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSyousai.Click
        DispJoken2(Not m_IsDispJoken2)
    End Sub

    Private Sub btnJokenInit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnJokenInit.Click
        InitJoken()
    End Sub
#End Region

#Region "コントロールフォーカス・キーイベント処理"
    Private Sub txtInpmanCd_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtInpmanCd.KeyDown
        If CtlDef.GetCustomControlIsDroppedDown(sender) = True Then
            Exit Sub
        End If

        ' Enter jumps straight to the search button. Shift+Enter moves to the previous tab stop,
        ' searching nested controls and wrapping around.
        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                If e.Shift = True Then
                    SelectNextControl(CType(sender, Control), False, True, True, True)
                Else
                    btnSearch.Focus()
                End If
        End Select
    End Sub

    Private Sub spd1_CellDoubleClick(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles spd1.CellDoubleClick
        If btnSelect.Enabled Then
            SelectData()
        End If
    End Sub

    Private Sub spd1_ColumnWidthChanged(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.ColumnWidthChangedEventArgs) Handles spd1.ColumnWidthChanged
        ' Every visible column in each changed range is held to at least 5 units, so a column
        ' cannot be dragged to nothing. RestoreColWidth applies the same floor when loading
        ' widths.
        With spd1_Main
            Dim extents As ColumnWidthChangeExtents
            For Each extents In e.ColumnList
                For ix As Integer = extents.FirstColumn To extents.LastColumn
                    With .Columns.Item(ix)
                        If .Visible AndAlso .Width < 5.0 Then
                            .Width = 5.0
                        End If
                    End With
                Next
            Next
        End With
    End Sub

    Private Sub spd1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles spd1.KeyDown
        ' Enter selects only when btnSelect is enabled. Marking it handled then stops the grid
        ' from also acting on the key.
        If e.KeyCode = Keys.Enter Then
            If btnSelect.Enabled Then
                e.Handled = True
                SelectData()
            End If
        End If
    End Sub
#End Region

#Region "コントロールイベント処理"
    Private Sub btnDenpyo_Click(sender As Object, e As EventArgs) Handles btnDenpyo.Click
        DenpyoHyouji()
    End Sub

    Private Sub btnAll_Click(sender As Object, e As EventArgs) Handles btnAll.Click
        SelectRowsAllOrNone(True)
    End Sub

    Private Sub btnNone_Click(sender As Object, e As EventArgs) Handles btnNone.Click
        SelectRowsAllOrNone(False)
    End Sub

    Private Sub btnSelect_Click(sender As Object, e As EventArgs) Handles btnSelect.Click
        SelectData()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
#End Region

#Region "サブルーチン"
    Private Sub SetNrmCtlProperty()
        ' The four number ranges share one format and IME setting and accept at most 9 characters.
        With CType(txtMitNo_Fr, Ctl_GcColorText)
            .Format = gusrEditerCharSet_DenNo.Format
            .ImeMode = gusrEditerCharSet_DenNo.ImeMode
            .MaxLength = 9
        End With

        With CType(txtMitNo_To, Ctl_GcColorText)
            .Format = gusrEditerCharSet_DenNo.Format
            .ImeMode = gusrEditerCharSet_DenNo.ImeMode
            .MaxLength = 9
        End With

        With CType(txtJyuNo_Fr, Ctl_GcColorText)
            .Format = gusrEditerCharSet_DenNo.Format
            .ImeMode = gusrEditerCharSet_DenNo.ImeMode
            .MaxLength = 9
        End With
        With CType(txtJyuNo_To, Ctl_GcColorText)
            .Format = gusrEditerCharSet_DenNo.Format
            .ImeMode = gusrEditerCharSet_DenNo.ImeMode
            .MaxLength = 9
        End With

        ' Every date condition field gets the same range of 1901/01/01 to 2999/12/31.
        With CType(txtJyuYmd_Fr, Ctl_GcColorDate)
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With
        With CType(txtJyuYmd_To, Ctl_GcColorDate)
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With

        With CType(txtLastChgYmd_Fr, Ctl_GcColorDate)
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With

        With CType(txtNoukiYmd_Fr, Ctl_GcColorDate)
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With
        With CType(txtNoukiYmd_To, Ctl_GcColorDate)
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With

        ' Both amount bounds are the largest eleven-digit value of either sign. AllowDeleteToNull
        ' lets Delete clear the field to no value instead of zero.
        With CType(txtDenpyoKin_Fr, Ctl_GcColorNum)
            .orgMinValue = -99999999999D
            .orgMaxValue = 99999999999D
            .SetDisplayFields(0, ",")
            .AllowDeleteToNull = True
            .SetInputFields(11, 0, "")
        End With

        With CType(txtDenpyoKin_To, Ctl_GcColorNum)
            .orgMinValue = -99999999999D
            .orgMaxValue = 99999999999D
            .SetDisplayFields(0, ",")
            .AllowDeleteToNull = True
            .SetInputFields(11, 0, "")
        End With

    End Sub

    ''' <summary>
    ''' Returns -255 unless every step finishes, then 0. On an exception the message is filled with
    ''' the exception text plus the class and method name read from the current stack frame.
    ''' </summary>
    Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer
        Dim ssqlParam As New List(Of String)
        SetShortcutsAll = -255

        Try
            PO_ErrMsg = ""
            ssqlParam.Clear()
            ssqlParam.Add(txtInpmanCd.Name)

            ' txtInpmanCd gets its own shortcut setup first, and is then named in the array passed
            ' to the form-wide SetShortcuts call.
            CtlDef.SetShortcuts_Control(Me.txtInpmanCd, Me.GcShortcut1, Nothing, False)

            CtlDef.SetShortcuts(Me, Me.GcShortcut1, ssqlParam.ToArray, True)

            SetShortcutsAll = 0
        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
        End Try
    End Function

    Private Sub RestoreColWidth()
        Dim sErrMsg As String = ""
        Dim sVal As String = ""

        Try
            ' Columns 0 to 15 map to keys named after FK03Jyu.colIdx_FK03Jyu. For example, column
            ' 3 reads "ColWidth_" plus the enum member name whose value is 3. Hidden columns are
            ' skipped, and stored widths below 5 are ignored, so they keep their designer width.
            For ix As Integer = 0 To 15
                With spd1_Main.Columns(ix)
                    If .Visible Then
                        If (Com05.Com05_IniGet(gstrMyPgIniFullPath, m_sIniSectionNm, "ColWidth_" & CType(ix, FK03Jyu.colIdx_FK03Jyu).ToString, sVal) = 0) AndAlso IsNumeric(sVal) Then
                            If CInt(sVal) >= 5 Then
                                .Width = CInt(CInt(sVal))
                            End If
                        End If
                    End If
                End With
            Next ix

        Catch ex As Exception
            sErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name

        Finally
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' All 16 widths are written, hidden columns included, even though RestoreColWidth only reads
    ''' back widths for visible ones.
    ''' </summary>
    Private Sub SaveColWidth()
        For ix As Integer = 0 To 15
            Com05.Com05_IniSet(gstrMyPgIniFullPath, m_sIniSectionNm, "ColWidth_" & CType(ix, FK03Jyu.colIdx_FK03Jyu).ToString, CStr(spd1_Main.Columns(ix).Width))
        Next ix
    End Sub

    Private Sub DispJoken2(PI_IsDisp As Boolean)
        ' The button caption shows the action the next press will take: "－" while the panel is
        ' open, "＋" while it is collapsed. m_IsDispJoken2 records the state for the F8 and button
        ' toggles.
        If PI_IsDisp Then
            With pnlJoken2
                .Enabled = True
                .Visible = True
            End With
            grpJoken2.Height = m_nGrpJoken2Height_Disp
            btnSyousai.Text = "－(F8)"
            m_IsDispJoken2 = True
        Else
            With pnlJoken2
                .Enabled = False
                .Visible = False
            End With
            grpJoken2.Height = m_nGrpJoken2Height_Hide
            btnSyousai.Text = "＋(F8)"
            m_IsDispJoken2 = False
        End If
    End Sub

    Private Sub InitJoken()
        Dim sErrMsg As String = ""

        Try
            ' Each code field is emptied and then CdCheck is run on the empty value.
            With txtTokskCd
                .Text = ""
                .CdCheck()
            End With
            txtTokskNm_Like.Text = ""
            txtMitNo_Fr.Text = ""
            txtMitNo_To.Text = ""
            txtJyuNo_Fr.Text = ""
            txtJyuNo_To.Text = ""
            ' Radio defaults come from m_InitialCond. Any shipping setting other than Mi or All
            ' falls back to the Any option.
            Select Case m_InitialCond.Default_SyukkaFl
                Case FK03Jyu.genmFK03InitialCond_SyukkaFl.Mi
                    radSyukkaFl_Mi.Checked = True
                Case FK03Jyu.genmFK03InitialCond_SyukkaFl.All
                    radSyukkaFl_All.Checked = True
                Case Else
                    radSyukkaFl_Any.Checked = True
            End Select
            txtJyuYmd_Fr.Text = m_sSearchYmd_1_Def
            txtJyuYmd_To.Text = m_sSearchYmd_2_Def
            txtLastChgYmd_Fr.Text = ""
            If m_InitialCond.Default_LogData = FK03Jyu.genmFK03JyuInitialCond_LogData.Include Then
                radLogData_Include.Checked = True
            Else
                radLogData_Declude.Checked = True
            End If

            txtNoukiYmd_Fr.Text = ""
            txtNoukiYmd_To.Text = ""
            With txtNounyuCd
                .Text = ""
                .CdCheck()
            End With
            txtGotantou_Like.Text = ""
            ' The business-unit combo returns to the login user's unit only under the LoginJigyou
            ' setting. Otherwise it returns to index 0.
            If gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                FK04_GetComboSelectIndex(cboJigyou, gstrInpJigyou, True, 0, 0)
            Else
                cboJigyou.SelectedIndex = 0
            End If
            With txtBukaCd
                .Text = ""
                .CdCheck()
            End With
            With txtTanCd
                .Text = ""
                .CdCheck()
            End With
            txtTekiNm_Like.Text = ""
            txtTokskTno.Text = ""
            With txtHinCd
                .Text = ""
                .CdCheck()
            End With
            txtKenmei_Like.Text = ""
            txtHinNm_Like.Text = ""
            txtBikou_Like.Text = ""
            txtDenpyoKin_Fr.Text = ""
            txtDenpyoKin_To.Text = ""
            ' Both mark checkboxes start checked, and sorting defaults to the change-date field in
            ' descending order.
            chkMarkAri.Checked = True
            chkMarkNasi.Checked = True
            With txtInpmanCd
                .Text = ""
                .CdCheck()
            End With
            radSortField_ChgYmd.Checked = True
            radSortOrder_Desc.Checked = True

        Catch ex As Exception
            sErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name

        Finally
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    Private Function ShrinkJoken2Panel(ByRef PO_ErrMsg As String) As Integer
        Dim ctl As Control = New Control
        Dim ctlP As Control = New Control
        Dim bVisible As Boolean
        ShrinkJoken2Panel = -255

        Dim nGrpJoken2Height_Disp As Integer = 0
        Try
            PO_ErrMsg = ""

            ' 検索条件の2番目のパネル以降を無効にして、明細検索ボタンの位置に関するパラメータを設定
            For Each ctl In pnlJoken2.Controls
                ' The match is on the exact type name "Panel", so controls of a derived or other
                ' type are neither collapsed nor measured.
                If ctl.GetType.Name = "Panel" Then
                    bVisible = False
                    For Each ctlP In ctl.Controls
                        If ctlP.Visible = True Then
                            bVisible = True
                            Exit For
                        End If
                    Next ctlP
                    ' A panel with no visible child is disabled and set to height 0. It still
                    ' counts in the second pass, but only through its Top.
                    If bVisible = False Then
                        ctl.Enabled = False
                        ctl.Height = 0
                    End If
                End If
            Next ctl

            For Each ctl In pnlJoken2.Controls
                If ctl.GetType.Name = "Panel" Then
                    With ctl
                        ' The open height is the lowest bottom edge of any panel. For example,
                        ' panels at Top 0 Height 30 and Top 30 Height 30, plus a collapsed one at
                        ' Top 60 Height 0, give 60, and adding 24 gives 84.
                        If .Top + .Height > nGrpJoken2Height_Disp Then
                            nGrpJoken2Height_Disp = .Top + .Height
                        End If
                    End With
                End If
            Next

            ' Stored only on success. After an exception the function returns -255 and
            ' m_nGrpJoken2Height_Disp keeps its previous value.
            m_nGrpJoken2Height_Disp = nGrpJoken2Height_Disp + 24

            ShrinkJoken2Panel = 0
        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
        End Try

    End Function
#End Region
End Class
