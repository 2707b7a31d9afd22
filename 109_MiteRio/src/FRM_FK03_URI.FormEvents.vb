' Drives a search list form that can collapse a panel of extra conditions and that remembers its
' window placement and column widths in an INI section. On the first Load it names that section,
' restores column widths, shrinks empty condition sub-panels, sets how tall the panel group is,
' restores the window and can run an opening search. Closing for any reason other than an outside
' one records the selected row and hides the form instead of closing it, unless the shared
' `m_SansyoInfo.LetFormClose` flag allows a real close. On dispose the widths and placement are
' written back to the same section. Function keys, Alt shortcuts, Enter and double-click call the
' same routines as the buttons.
Option Strict Off
Option Explicit On

Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread

Partial Public Class FRM_FK03_URI
    Inherits System.Windows.Forms.Form


    Private Sub FRM_FK03_URI_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strErrMsg As String = ""
        Dim strIniVal As String = ""
        Dim nWindowState As Integer
        Dim frm As Form

        ' The block below runs only while `m_IsFirstCall` is set. Later Load events take the Else
        ' branch and leave sizes and column widths as they are.
        If m_IsFirstCall Then
            With Me
                ' The section name joins the form name and its owner's name, so the same form
                ' opened from different owners keeps separate saved settings.
                m_sIniSectionNm = .Name & " <= " & .Owner.Name
            End With

            'ワークテーブル－画面情報設定
            RestoreColWidth()

            ' This must run before `DispJoken2`, because it computes `m_nGrpJoken2Height_Disp`,
            ' which `DispJoken2` applies when the panel is shown. A failure is only reported, and
            ' the panel is still laid out.
            If ShrinkJoken2Panel(strErrMsg) <> 0 Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            Call DispJoken2(m_IsDispJoken2)

            '画面サイズ
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "WindowState", strIniVal) = 0 _
                    AndAlso IsNumeric(strIniVal) Then

                nWindowState = CInt(strIniVal)
                ' A saved minimized state is not restored. The form is placed at the right and top
                ' instead, the same as when nothing is saved.
                If nWindowState = FormWindowState.Minimized Then
                    frm = Me
                    Com09.COM09_LocateForm(frm, Com09.Com09_PosH.Right, Com09.Com09_PosV.Top)

                ElseIf nWindowState = FormWindowState.Maximized Then
                    WindowState = FormWindowState.Maximized
                Else
                    ' Each of the four keys is applied on its own. A missing or non-numeric key
                    ' leaves that one property at its current value.
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "GamenLeft", strIniVal) _
                            = 0 AndAlso IsNumeric(strIniVal) Then
                        Left = CInt(strIniVal)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "GamenTop", strIniVal) _
                            = 0 AndAlso IsNumeric(strIniVal) Then
                        Top = CInt(strIniVal)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "GamenWidth", strIniVal) _
                            = 0 AndAlso IsNumeric(strIniVal) Then
                        Width = CInt(strIniVal)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "GamenHeight", strIniVal) _
                            = 0 AndAlso IsNumeric(strIniVal) Then
                        Height = CInt(strIniVal)
                    End If
                End If

            Else
                frm = Me
                Com09.COM09_LocateForm(frm, Com09.Com09_PosH.Right, Com09.Com09_PosV.Top)
            End If

            If FK01.gunyDENPYO_KENSAKU_INIT_ON = FKDef.genmKyokaKbn.Ari Then
                'マスタ初期表示がonの場合、起動時に決められた検索を行う
                SearchData(False)
            End If

        Else
            ' A form shown again that still holds a query string and a dataset reruns with
            ' `SearchData(True)`. Otherwise it follows the same opening-search setting as the
            ' first call.
            If m_sSql <> "" AndAlso Not m_ds Is Nothing Then
                SearchData(True)

            ElseIf FK01.gunyDENPYO_KENSAKU_INIT_ON = FKDef.genmKyokaKbn.Ari Then
                'マスタ初期表示がonの場合、起動時に決められた検索を行う
                SearchData(False)
            End If
        End If

        ' Cleared after both branches, so the INI restore and panel shrinking happen only once per
        ' form instance.
        m_IsFirstCall = False

    End Sub

    ''' <summary>
    ''' Any code that disables the form during long work gets the wait cursor and progress animation
    ''' for free. Enabling the form again resets the cursor and stops the animation.
    ''' </summary>
    Private Sub FRM_FK03_URI_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.EnabledChanged

        If Me.Enabled = True Then
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
        Else
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()
        End If

    End Sub

    ''' <summary>
    ''' The form sees these keys before child controls only when `KeyPreview` is on. Each shortcut
    ''' acts only if its button is enabled, so a key cannot run an action the screen has disabled.
    ''' </summary>
    Private Sub FRM_FK03_URI_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Select Case e.KeyCode

            Case Keys.F1    '検索ボタン

                If btnSearch.Enabled = True Then
                    e.Handled = True
                    ' Moving focus to the button first takes focus away from the current input
                    ' control before the search runs, just as clicking the button would.
                    Call btnSearch.Focus()
                    SearchData(False)
                End If

            Case Keys.F8    '詳細検索ボタン
                If btnSyousai.Enabled = True Then
                    e.Handled = True
                    Call btnSyousai.Focus()
                    Call DispJoken2(Not m_IsDispJoken2)
                End If

            Case Keys.F10
                If btnDenpyo.Enabled = True Then
                    e.Handled = True
                    Call btnDenpyo.Focus()
                    Call DenpyoHyouji()
                End If

            Case Keys.A     '全選択ボタン
                ' Alt+A selects all rows and Alt+C clears the selection. A plain A or C is left to
                ' the focused control.
                If e.Alt = True And btnAll.Enabled = True Then
                    e.Handled = True
                    Call btnAll.Focus()
                    Call SelectRowsAllOrNone(True)
                End If

            Case Keys.C     '全解除ボタン
                If e.Alt = True And btnNone.Enabled = True Then
                    e.Handled = True
                    Call btnNone.Focus()
                    Call SelectRowsAllOrNone(False)
                End If

            Case Keys.F5    '選択ボタン
                If btnSelect.Enabled = True Then
                    e.Handled = True
                    Call btnSelect.Focus()
                    Call SelectData()
                End If

            Case Keys.Escape    '閉じるボタン
                If btnCancel.Enabled = True Then
                    e.Handled = True
                    Call btnCancel.Focus()
                    Call Me.Close()
                End If

        End Select

    End Sub

    ''' <summary>
    ''' A shutdown, MDI parent close, task manager close or owner close falls through and lets the
    ''' form really close. Every other close is turned into a hide unless `LetFormClose` is True, so
    ''' the caller can read the selection afterwards.
    ''' </summary>
    Private Sub FRM_FK03_URI_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        With FK03Uri.m_SansyoInfo

            Select Case e.CloseReason

                Case CloseReason.WindowsShutDown, CloseReason.MdiFormClosing,
                      CloseReason.TaskManagerClosing, CloseReason.FormOwnerClosing    'Formの外部要因によるClose

                Case Else

                    If .LetFormClose = False Then
                        With Me.spd1_Main
                            ' With multi-select the index is the row of the first selection range,
                            ' and -1 means nothing is selected. Otherwise it is the active row,
                            ' again -1 when none.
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

                        e.Cancel = True
                        Me.Hide()
                    End If

            End Select

        End With

    End Sub


    ''' <summary>
    ''' Errors are swallowed so that disposal itself never fails. Settings are saved only when
    ''' `m_sIniSectionNm` was set by a first Load, so a form disposed without ever loading writes
    ''' nothing.
    ''' </summary>
    Private Sub FRM_FK03_URI_Disposed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Disposed

        Try
            If m_ds Is Nothing = False Then
                m_ds.Dispose()
                m_ds = Nothing
            End If

            If m_sIniSectionNm <> "" Then
                SaveColWidth()
                ' The state is stored as the enum's integer value, which Load reads back with
                ' `CInt`. Left, Top, Width and Height are saved even when maximized, but Load
                ' ignores them in that case.
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "WindowState", WindowState)

                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "GamenLeft", Left)
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "GamenTop", Top)
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "GamenWidth", Width)
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "GamenHeight", Height)
            End If

        Catch ex As Exception
            '無処理
        End Try

    End Sub


    '日付入力にカーソルが来た時、自動的に"月"の場所に行く
    Private Sub NrmCtl_GotFocus(ByVal sender As Object, ByVal e As EventArgs) _
            Handles txtDenYmd_Fr.GotFocus, txtDenYmd_To.GotFocus, txtLastChgYmd_Fr.GotFocus

        ' The type is checked by name before the cast. An empty date is left alone. Otherwise the
        ' two characters starting at offset 4 of the displayed text are selected, which depends on
        ' the control's display format.
        If TypeName(sender) = "Ctl_GcColorDate" Then
            With DirectCast(sender, Ctl_GcColorDate)
                If IsNothing(.Value) = False Then
                    .SelectionStart = 4
                    .SelectionLength = 2
                End If
            End With
        End If

    End Sub

    '空白を選択値とするコンボボックスで、Delete時に選択値を空白にする
    Private Sub cboUnEditableFirstBlank_KeyDown(sender As Object, e As KeyEventArgs) Handles cboJigyou.KeyDown

        ' While the dropdown list is open, Delete and Backspace are left to the list.
        If CtlDef.GetCustomControlIsDroppedDown(sender) Then Exit Sub

        Select Case e.KeyCode

            ' The key is marked handled even when the combo is read-only, disabled or already at
            ' index 0, so it never edits the text. Index 0 is the blank entry. `Modified` is
            ' raised so the change counts as a user edit.
            Case Keys.Delete, Keys.Back
                e.Handled = True

                With DirectCast(sender, Ctl_GcColorCombo)
                    If .Enabled _
                            AndAlso .ReadOnly = False _
                            AndAlso .SelectedIndex <> 0 Then
                        .SelectedIndex = 0
                        .Modified = True
                    End If
                End With

        End Select

    End Sub

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        SearchData(False)
    End Sub

    Private Sub btnSyousai_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSyousai.Click
        Call DispJoken2(Not m_IsDispJoken2)
    End Sub

    Private Sub btnJokenInit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnJokenInit.Click
        Call InitJoken()
    End Sub


    ''' <summary>
    ''' This field is kept out of the automatic shortcut setup in `SetShortcutsAll`, so Enter is
    ''' handled here. Shift+Enter moves to the previous control in tab order, and plain Enter jumps
    ''' to the search button.
    ''' </summary>
    Private Sub txtInpmanCd_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtInpmanCd.KeyDown

        If Not CtlDef.GetCustomControlIsDroppedDown(sender) Then
            Select Case e.KeyCode
                Case Keys.Enter
                    e.Handled = True

                    If e.Shift = True Then
                        Me.SelectNextControl(DirectCast(sender, Control), False, True, True, True)
                    Else
                        Me.btnSearch.Focus()
                    End If
            End Select
        End If

    End Sub

    Private Sub spd1_CellDoubleClick(ByVal sender As System.Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles spd1.CellDoubleClick

        If btnSelect.Enabled = True Then
            Call SelectData()
        End If

    End Sub

    '列幅の最少値を設定
    Private Sub spd1_ColumnWidthChanged(ByVal sender As System.Object, ByVal e As FarPoint.Win.Spread.ColumnWidthChangedEventArgs) Handles spd1.ColumnWidthChanged

        ' `e.ColumnList` holds ranges with inclusive `FirstColumn` and `LastColumn`. A visible
        ' column dragged narrower than `C_DISPCOL_WIDTH_MIN` snaps back to that width. Hidden
        ' columns are skipped so they are not widened into view.
        With Me.spd1_Main

            For Each colWidth As FarPoint.Win.Spread.ColumnWidthChangeExtents In e.ColumnList
                For nCol As Integer = colWidth.FirstColumn To colWidth.LastColumn
                    With .Columns(nCol)
                        If .Visible = True AndAlso .Width < C_DISPCOL_WIDTH_MIN Then
                            .Width = C_DISPCOL_WIDTH_MIN
                        End If
                    End With
                Next nCol
            Next colWidth

        End With

    End Sub

    Private Sub spd1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles spd1.KeyDown
        If e.KeyCode = Keys.Enter AndAlso btnSelect.Enabled = True Then
            e.Handled = True
            Call SelectData()
        End If
    End Sub

    Private Sub btnDenpyo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDenpyo.Click
        Call DenpyoHyouji()
    End Sub

    Private Sub btnAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAll.Click
        Call SelectRowsAllOrNone(True)
    End Sub

    Private Sub btnNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNone.Click
        Call SelectRowsAllOrNone(False)
    End Sub

    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click
        Call SelectData()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Sets input limits that the designer does not hold. The three date fields share one lower and
    ''' upper bound.
    ''' </summary>
    Private Sub SetNrmCtlProperty()

        '日付項目
        With txtDenYmd_Fr
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With
        With txtDenYmd_To
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With
        With txtLastChgYmd_Fr
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With

        '受領書No.
        With txtJyuNo_Fr
            .Format = FK01.gusrEditerCharSet_DenNo.Format
            .ImeMode = FK01.gusrEditerCharSet_DenNo.ImeMode

            '2019/05/14 仕様追加 St
            .MaxLength = 9
            '2019/05/14 仕様追加 Ed
        End With
        With txtJyuNo_To
            .Format = FK01.gusrEditerCharSet_DenNo.Format
            .ImeMode = FK01.gusrEditerCharSet_DenNo.ImeMode

            '2019/05/14 仕様追加 St
            .MaxLength = 9
            '2019/05/14 仕様追加 Ed
        End With

        '伝票金額
        With txtDenpyoKin_Fr
            ' The bounds are eleven nines on either side of zero, the same digit count as the 11
            ' passed to `SetInputFields`. `AllowDeleteToNull` lets the field be cleared to empty,
            ' which `InitJoken` relies on when it sets the text to "".
            .orgMinValue = CDec(-99999999999)
            .orgMaxValue = CDec(99999999999)
            .SetDisplayFields(0, ",")
            .AllowDeleteToNull = True
            .SetInputFields(11, 0, "")
        End With
        With txtDenpyoKin_To
            .orgMinValue = CDec(-99999999999)
            .orgMaxValue = CDec(99999999999)
            .SetDisplayFields(0, ",")
            .AllowDeleteToNull = True
            .SetInputFields(11, 0, "")
        End With

    End Sub

    ''' <summary>
    ''' Returns -255 unless every step completes, 0 on success, and fills `PO_ErrMsg` on an
    ''' exception. The excluded control gets its own setup call before the form-wide `SetShortcuts`,
    ''' which is given the exclusion list.
    ''' </summary>
    Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer

        Dim lngFncRtn As Integer = -255     '無い場合、Commonモジュールが不正

        Dim lstTabControl As New List(Of String)

        Try
            PO_ErrMsg = ""

            lstTabControl.Clear()

            '自動設定から除外したいコントロールをここで指定する
            lstTabControl.Add(Me.txtInpmanCd.Name)
            Call CtlDef.SetShortcuts_Control(txtInpmanCd, Me.GcShortcut1, Nothing, False)

            Call CtlDef.SetShortcuts(Me, Me.GcShortcut1, lstTabControl.ToArray, True)

            lngFncRtn = 0

        Catch ex As Exception
            ' Frame 0 of a new `StackTrace` is the current method, so the message ends with this
            ' class and method name.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine _
                    & sf.GetMethod.ReflectedType.ToString & vbNewLine _
                    & sf.GetMethod.Name
        End Try

        Return lngFncRtn

    End Function


    ''' <summary>
    ''' Reads widths for columns 0 to 15 under keys built from `"ColWidth_"` plus the enum member
    ''' name for the index. Hidden columns are skipped. A value that is non-numeric or below
    ''' `C_DISPCOL_WIDTH_MIN` is ignored, so the designer width stays. Errors are shown once in the
    ''' Finally block.
    ''' </summary>
    Private Sub RestoreColWidth()

        Dim sErrMsg As String = ""
        Dim strValue As String = ""

        Try
            For i As Integer = 0 To 15

                With spd1_Main.Columns(i)

                    If .Visible = True Then

                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm _
                                , "ColWidth_" & CType(i, FK03Uri.colIdx_FK03Uri).ToString, strValue _
                                ) = 0 AndAlso
                                IsNumeric(strValue) AndAlso CInt(strValue) >= C_DISPCOL_WIDTH_MIN Then
                            .Width = CInt(strValue)
                        End If
                    End If

                End With
            Next i

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            sErrMsg = ex.Message & vbNewLine & vbNewLine _
                    & sf.GetMethod.ReflectedType.ToString & vbNewLine _
                    & sf.GetMethod.Name

        Finally
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub


    ''' <summary>
    ''' Writes all 16 columns, hidden ones included, under the same enum-named keys used by
    ''' `RestoreColWidth`. Renaming an enum member therefore orphans the saved width for that
    ''' column.
    ''' </summary>
    Private Sub SaveColWidth()
        For i As Integer = 0 To 15
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm _
                , "ColWidth_" & CType(i, FK03Uri.colIdx_FK03Uri).ToString _
                , Me.spd1_Main.Columns(i).Width)
        Next i
    End Sub

    ''' <summary>
    ''' The panel is disabled as well as hidden, so its controls cannot take focus while collapsed.
    ''' The button caption shows minus when expanded and plus when collapsed. `m_IsDispJoken2` holds
    ''' the state that F8 and the button toggle.
    ''' </summary>
    Private Sub DispJoken2(ByVal PI_IsDisp As Boolean)

        If PI_IsDisp Then
            '表示する
            With Me.pnlJoken2
                .Enabled = True
                .Visible = True
            End With
            Me.grpJoken2.Height = m_nGrpJoken2Height_Disp
            Me.btnSyousai.Text = "－(F8)"
            Me.m_IsDispJoken2 = True
        Else
            '非表示とする
            With Me.pnlJoken2
                .Enabled = False
                .Visible = False
            End With
            Me.grpJoken2.Height = m_nGrpJoken2Height_Hide
            Me.btnSyousai.Text = "＋(F8)"
            Me.m_IsDispJoken2 = False
        End If
    End Sub


    ''' <summary>
    ''' Puts every search condition back to its default. Date defaults come from
    ''' `m_sSearchYmd_1_Def` and `m_sSearchYmd_2_Def`. Code fields are cleared and then run
    ''' `CdCheck`. Radio defaults follow `m_InitialCond`. Errors are collected and shown once in
    ''' Finally.
    ''' </summary>
    Private Sub InitJoken()

        Dim sErrMsg As String = ""

        Try
            With Me.txtTokskCd
                .Text = "" : .CdCheck()
            End With
            With Me.txtTokskNm_Like
                .Text = ""
            End With
            Me.txtDenNo_Fr.Text = ""
            Me.txtDenNo_To.Text = ""
            Me.txtDenYmd_Fr.Text = m_sSearchYmd_1_Def
            Me.txtDenYmd_To.Text = m_sSearchYmd_2_Def

            ' Any value other than `Mi` or `Sumi`, including an unexpected one, selects the "any"
            ' option.
            Select Case m_InitialCond.Default_KeijoFl
                Case FK03Uri.genmFK03InitialCond_KeijoFl.Mi
                    Me.radKeijoFl_Mi.Checked = True

                Case FK03Uri.genmFK03InitialCond_KeijoFl.Sumi
                    Me.radKeijoFl_Sumi.Checked = True

                Case Else
                    Me.radKeijoFl_Any.Checked = True
            End Select

            Me.txtJyuNo_Fr.Text = ""
            Me.txtJyuNo_To.Text = ""
            Me.txtLastChgYmd_Fr.Text = ""

            ' Any value other than `Include` selects the exclude option.
            If m_InitialCond.Default_LogData = FK03Uri.genmFK03UriInitialCond_LogData.Include Then
                Me.radLogData_Include.Checked = True
            Else
                Me.radLogData_Declude.Checked = True
            End If

            Me.chkHaifuZumiJogai.Checked = False        '2019/07/09 配布済デフォルト「しない」に変更

            With Me.txtNounyuCd
                .Text = "" : .CdCheck()
            End With
            Me.txtGotantou_Like.Text = ""

            ' Either selects the entry matching `FK01.gstrInpJigyou` through
            ' `FK04_GetComboSelectIndex`, or index 0, the blank entry also used by the Delete key
            ' handler.
            If FK01.gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                'init時にログイン事業で非表示項目を初期表示する
                Call FK04.FK04_GetComboSelectIndex(cboJigyou, FK01.gstrInpJigyou, True, 0, 0)
            Else
                'init時に選択値なしを初期表示する
                Me.cboJigyou.SelectedIndex = 0
            End If

            With Me.txtBukaCd
                .Text = "" : .CdCheck()
            End With
            With Me.txtTanCd
                .Text = "" : .CdCheck()
            End With
            Me.txtTekiNm_Like.Text = ""
            Me.txtBikou_Like.Text = ""

            Me.txtHinCd.Text = "" : Me.txtHinCd.CdCheck()

            Me.txtKenmei_Like.Text = ""
            Me.txtHinNm_Like.Text = ""
            Me.txtTokskTno.Text = ""
            Me.txtLotNo.Text = ""
            Me.txtLotRenban.Text = ""

            Me.txtDenpyoKin_Fr.Text = ""
            Me.txtDenpyoKin_To.Text = ""
            ' Both mark boxes start checked, and sorting starts on the change date, newest first.
            Me.chkMarkAri.Checked = True
            Me.chkMarkNasi.Checked = True
            Me.txtInpmanCd.Text = "" : Me.txtInpmanCd.CdCheck()

            Me.radSortField_ChgYmd.Checked = True
            Me.radSortOrder_Desc.Checked = True

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            sErrMsg = ex.Message & vbNewLine & vbNewLine _
                    & sf.GetMethod.ReflectedType.ToString & vbNewLine _
                    & sf.GetMethod.Name

        Finally
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Makes two passes over the direct children of `pnlJoken2` whose type name is exactly "Panel";
    ''' subclasses with other names are skipped. The first pass disables any panel with no visible
    ''' child and sets its height to 0. The second finds the lowest bottom edge, and 24 is added to
    ''' it for the expanded group height. Returns 0, or -255 with `PO_ErrMsg` set.
    ''' </summary>
    Private Function ShrinkJoken2Panel(ByRef PO_ErrMsg As String) As Integer

        Dim lngFncRtn As Integer = -255
        Dim ctlWk As Control = New Control
        Dim ctlWk2 As Control = New Control
        Dim chkVisible As Boolean

        '空のパネルがないかチェックする
        '無い場合、Enabled=False,Height=0とする
        Dim intMaxBottom As Integer = 0

        Try
            PO_ErrMsg = ""

            '空のパネルチェック
            For Each ctlWk In pnlJoken2.Controls
                If ctlWk.GetType.Name = "Panel" Then
                    '子コントロールの中でVisible=Trueのものが1つでも存在するか
                    chkVisible = False
                    For Each ctlWk2 In ctlWk.Controls
                        If ctlWk2.Visible = True Then
                            chkVisible = True
                            Exit For
                        End If
                    Next ctlWk2
                    If chkVisible = False Then
                        '存在しない場合、パネルは無効とする
                        ctlWk.Enabled = False
                        ctlWk.Height = 0
                    End If
                End If
            Next ctlWk

            '全パネル中一番下にあるパネルのBottomを求める
            With Me.pnlJoken2
                For Each ctlWk In .Controls
                    If ctlWk.GetType.Name = "Panel" Then
                        With ctlWk
                            ' Collapsed panels still count here with their Top and zero Height.
                            ' For example, panels with bottoms at 30 and 60 give a maximum of 60
                            ' and an expanded height of 84.
                            If .Top + .Height > intMaxBottom Then
                                intMaxBottom = .Top + .Height
                            End If
                        End With
                    End If
                Next ctlWk
            End With

            'GroupBoxのHeight設定
            m_nGrpJoken2Height_Disp = intMaxBottom + 24

            lngFncRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine _
                    & sf.GetMethod.ReflectedType.ToString & vbNewLine _
                    & sf.GetMethod.Name
        End Try

        Return lngFncRtn

    End Function

End Class
