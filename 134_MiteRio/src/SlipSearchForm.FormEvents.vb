' Handles the slip search form's keyboard shortcuts, button clicks, grid events and closing, and
' prepares its condition controls. Function keys and Alt+A/Alt+C run the same routines as the
' matching buttons, but only while that button is enabled. Closing is normally turned into hiding:
' the form records the chosen grid row in m_nSelectRowIdx and stays alive, unless
' FK03Nsk.m_SansyoInfo.LetFormClose allows a real close. Column widths and window position and
' size are written to the INI section m_sIniSectionNm on dispose, and RestoreColWidth reads the
' widths back. The detail-condition panel pnlJoken2 is shown or hidden by DispJoken2, which uses
' the open height that ShrinkJoken2Panel computes, and m_IsDispJoken2 records the current state.
Imports GrapeCity.Win.Editors

Partial Public Class SlipSearchForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each shortcut first checks that its button is enabled; Exit Sub leaves e.Handled False, so a
    ''' blocked key reaches the focused control as usual. Focus moves to the button before the
    ''' action, the same as a mouse click on it.
    ''' </summary>
    Private Sub FRM_FK03_NSK_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F1
                If Not btnSearch.Enabled Then
                    Exit Sub
                End If

                e.Handled = True
                btnSearch.Focus()
                ' Runs the same search call as btnSearch_Click.
                SearchData(False)

            Case Keys.F8  '子画面表示非表示切替ボタン
                If Not btnSyousai.Enabled Then
                    Exit Sub
                End If
                e.Handled = True
                btnSyousai.Focus()
                ' Toggles the panel by passing the opposite of the current m_IsDispJoken2 state,
                ' like btnSyousai_Click.
                Call DispJoken2(Not m_IsDispJoken2)

            Case Keys.F10
                If Not btnDenpyo.Enabled Then
                    Exit Sub
                End If
                e.Handled = True
                btnDenpyo.Focus()
                Call ShowSlipDetail()

            Case Keys.A
                ' Both operands are Boolean, so And acts as a logical AND. A plain A or C typed
                ' without Alt is never consumed here and still reaches text inputs.
                If Not (e.Alt And btnAll.Enabled) Then
                    Exit Sub
                End If
                e.Handled = True
                btnAll.Focus()
                Call SelectRowsAllOrNone(True)

            Case Keys.C
                If Not (e.Alt And btnNone.Enabled) Then
                    Exit Sub
                End If
                e.Handled = True
                btnNone.Focus()
                Call SelectRowsAllOrNone(False)

            Case Keys.F5
                If Not btnSelect.Enabled Then
                    Exit Sub
                End If
                e.Handled = True
                btnSelect.Focus()
                Call SelectData()

            Case Keys.Escape
                If btnCancel.Enabled Then
                    e.Handled = True
                    btnCancel.Focus()
                    ' Close goes through FormClosing below, so Escape usually hides the form
                    ' rather than ending it.
                    Close()
                End If

        End Select
    End Sub

    ''' <summary>
    ''' For user, code-initiated (None) and Application.Exit closes, the close is cancelled and the
    ''' form hidden unless LetFormClose is True. Other close reasons pass through uncancelled, and
    ''' in those cases m_nSelectRowIdx is not updated.
    ''' </summary>
    Private Sub FRM_FK03_NSK_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Select Case e.CloseReason
            Case CloseReason.UserClosing, CloseReason.None, CloseReason.ApplicationExitCall
                If FK03Nsk.m_SansyoInfo.LetFormClose = True Then
                    '更新した場合はそのまま閉じる
                Else
                    With spd1_Main
                        ' In multi-select mode the row comes from the first selection range.
                        ' Otherwise the active row is used, so an active row of 3 gives
                        ' m_nSelectRowIdx = 3. In both modes -1 means no row was chosen.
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

                    ' Cancelling keeps the form and its data alive, so the caller can read
                    ' m_nSelectRowIdx and show the form again.
                    e.Cancel = True
                    Hide()
                End If

        End Select
    End Sub

    ''' <summary>
    ''' Releases the dataset, then saves layout only when an INI section name was set. Any exception
    ''' is swallowed because the form is already being torn down.
    ''' </summary>
    Private Sub FRM_FK03_NSK_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        Try
            If m_ds IsNot Nothing Then
                m_ds.Dispose()
                m_ds = Nothing
            End If
            If m_sIniSectionNm <> "" Then
                Call SaveColWidth()
                ' WindowState is stored as its integer value next to the raw Left, Top, Width and
                ' Height.
                Call Com05_IniSet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "WindowState", CInt(WindowState))

                Call Com05_IniSet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "GamenLeft", Left)
                Call Com05_IniSet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "GamenTop", Top)
                Call Com05_IniSet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "GamenWidth", Width)
                Call Com05_IniSet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "GamenHeight", Height)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' When a date control with a value gets focus, two characters starting at index 4 are
    ''' selected, so typing overwrites that part of the date. Senders of any other type are ignored
    ''' by the TypeName check.
    ''' </summary>
    Private Sub NrmCtl_GotFocus(sender As Object, e As EventArgs) _
            Handles txtInYmd_Fr.GotFocus, txtInYmd_To.GotFocus, txtLastChgYmd_Fr.GotFocus _
            , txtOutYmd_To.GotFocus, txtOutYmd_Fr.GotFocus, txtNshYmd_To.GotFocus, txtNshYmd_Fr.GotFocus

        If TypeName(sender) = "Ctl_GcColorDate" Then
            With DirectCast(sender, Ctl_GcColorDate)
                If Not IsNothing(.Value) Then
                    DirectCast(sender, EditBase).SelectionStart = 4
                    DirectCast(sender, EditBase).SelectionLength = 2
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' With the list closed, Back or Delete resets the combo to index 0, the blank entry, and sets
    ''' Modified. The key is marked handled even when the combo is disabled or read-only, so it
    ''' never reaches the control.
    ''' </summary>
    Private Sub cboUnEditableFirstBlank_KeyDown(sender As Object, e As KeyEventArgs) _
            Handles cboJigyou.KeyDown, cboNskKbn.KeyDown

        If CtlDef.GetCustomControlIsDroppedDown(sender) = False Then
            '編集できない空白選択できるコンボ
            'ドロップダウンしていない場合
            Select Case e.KeyCode
                Case Keys.Back, Keys.Delete
                    '削除キー押下時は値を空にする
                    e.Handled = True
                    With DirectCast(sender, Ctl_GcColorCombo)
                        If .Enabled = True AndAlso .ReadOnly = False Then
                            If .SelectedIndex <> 0 Then
                                .SelectedIndex = 0
                                .Modified = True
                            End If
                        End If
                    End With
            End Select
        End If
    End Sub

    ''' <summary>
    ''' The cases match the Tag codes added in SetStaticCombo. Choosing 出庫処理 ("712") clears and
    ''' locks the in-date range and the in-warehouse code, and unlocks the out fields. The blank
    ''' item and "714" fall to Case Else, which unlocks everything.
    ''' </summary>
    Private Sub cboNskKbn_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboNskKbn.SelectedIndexChanged
        '伝票区分にて指定した内容により入庫日、出庫日、倉庫CDの編集・表示を変更する
        Select Case CStr(cboNskKbn.SelectedItem.Tag)
            Case "711"
                '入庫処理選択時は出庫関連無効、入庫関連有効
                txtInYmd_Fr.ReadOnly = False
                txtInYmd_To.ReadOnly = False
                txtNyuSoukoCd.ReadOnly = False

                '出庫関連無効
                With txtOutYmd_Fr
                    .Text = ""
                    .ReadOnly = True
                End With
                With txtOutYmd_To
                    .Text = ""
                    .ReadOnly = True
                End With
                With txtSyuSoukoCd
                    .Text = ""
                    ' CdCheck is called on the emptied code, as InitJoken also does after each
                    ' code reset.
                    .CdCheck()
                    .ReadOnly = True
                End With

            Case "712"
                '出庫処理選択時は入庫関連無効、出庫関連有効
                With txtInYmd_Fr
                    .Text = ""
                    .ReadOnly = True
                End With
                With txtInYmd_To
                    .Text = ""
                    .ReadOnly = True
                End With
                With txtNyuSoukoCd
                    .Text = ""
                    .CdCheck()
                    .ReadOnly = True
                End With

                '出庫関連有効
                txtOutYmd_Fr.ReadOnly = False
                txtOutYmd_To.ReadOnly = False
                txtSyuSoukoCd.ReadOnly = False

            Case "710"
                '倉庫間移動は、入出庫関連有効
                txtInYmd_Fr.ReadOnly = False
                txtInYmd_To.ReadOnly = False
                txtNyuSoukoCd.ReadOnly = False
                txtOutYmd_Fr.ReadOnly = False
                txtOutYmd_To.ReadOnly = False
                txtSyuSoukoCd.ReadOnly = False

            Case "713"
                '棚卸処理は、入庫関連無効、出庫関連有効
                With txtInYmd_Fr
                    .Text = ""
                    .ReadOnly = True
                End With
                With txtInYmd_To
                    .Text = ""
                    .ReadOnly = True
                End With
                With txtNyuSoukoCd
                    .Text = ""
                    .CdCheck()
                    .ReadOnly = True
                End With

                '出庫関連有効
                txtOutYmd_Fr.ReadOnly = False
                txtOutYmd_To.ReadOnly = False
                txtSyuSoukoCd.ReadOnly = False

            Case Else
                txtInYmd_Fr.ReadOnly = False
                txtInYmd_To.ReadOnly = False
                txtNyuSoukoCd.ReadOnly = False
                txtOutYmd_Fr.ReadOnly = False
                txtOutYmd_To.ReadOnly = False
                txtSyuSoukoCd.ReadOnly = False
        End Select
    End Sub

    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        SearchData(False)
    End Sub

    Private Sub btnSyousai_Click(sender As Object, e As EventArgs) Handles btnSyousai.Click
        Call DispJoken2(Not m_IsDispJoken2)
    End Sub

    ''' <summary>
    ''' SetShortcutsAll gives this control its own shortcut setup. Here plain Enter jumps straight
    ''' to the search button, while Shift+Enter moves to the previous tab stop.
    ''' </summary>
    Private Sub txtInpmanCd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtInpmanCd.KeyDown
        If CtlDef.GetCustomControlIsDroppedDown(sender) = False Then
            'ドロップダウンしていない場合
            Select Case e.KeyCode
                Case Keys.Enter
                    e.Handled = True
                    'Ctlコントロールの場合、SendKeys.Send(“{TAB}”)するとちょっとへんなので
                    If e.Shift Then
                        Me.SelectNextControl(DirectCast(sender, Control), False, True, True, True)
                    Else
                        btnSearch.Focus()
                    End If
            End Select
        End If
    End Sub
    ''' <summary>
    ''' セル ヘッダ以外のセルがダブル クリックされるたびに発生します。
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub spd1_CellDoubleClick(sender As Object, e As FarPoint.Win.Spread.CellClickEventArgs) Handles spd1.CellDoubleClick
        ' Double-clicking a cell confirms the selection only while the select button is enabled,
        ' the same guard as F5.
        If btnSelect.Enabled Then
            SelectData()
        End If
    End Sub

    ''' <summary>
    ''' 列の幅が変更されたときに発生します。
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub spd1_ColumnWidthChanged(sender As Object, e As FarPoint.Win.Spread.ColumnWidthChangedEventArgs) Handles spd1.ColumnWidthChanged
        ' Each changed range is walked column by column, and any visible column narrower than
        ' C_DISPCOL_WIDTH_MIN is widened back to it. Hidden columns are skipped, so their width is
        ' left as it is.
        With spd1_Main
            For Each objExtent As FarPoint.Win.Spread.ColumnWidthChangeExtents In e.ColumnList
                For nColIdx As Integer = objExtent.FirstColumn To objExtent.LastColumn
                    With .Columns(nColIdx)
                        If .Visible Then
                            If .Width < C_DISPCOL_WIDTH_MIN Then .Width = C_DISPCOL_WIDTH_MIN
                        End If
                    End With
                Next nColIdx
            Next objExtent
        End With
    End Sub

    ''' <summary>
    ''' F6以降で登録した以外のキーが押されたときに発生します。
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub spd1_KeyDown(sender As Object, e As KeyEventArgs) Handles spd1.KeyDown
        ' Enter in the grid confirms the selection. Without this, Enter would move between cells.
        If e.KeyCode = Keys.Enter AndAlso btnSelect.Enabled Then
            e.Handled = True
            Call SelectData()
        End If
    End Sub

    Private Sub btnDenpyo_Click(sender As Object, e As EventArgs) Handles btnDenpyo.Click
        Call ShowSlipDetail()
    End Sub

    Private Sub btnAll_Click(sender As Object, e As EventArgs) Handles btnAll.Click
        Call SelectRowsAllOrNone(True)
    End Sub

    Private Sub btnNone_Click(sender As Object, e As EventArgs) Handles btnNone.Click
        Call SelectRowsAllOrNone(False)
    End Sub

    Private Sub btnSelect_Click(sender As Object, e As EventArgs) Handles btnSelect.Click
        Call SelectData()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Close()
    End Sub

    ''' <summary>
    ''' 日付コントロールの上下限を設定する
    ''' </summary>
    Private Sub SetNrmCtlProperty()
        ' All date inputs in this method share the range 1901/01/01 to 2999/12/31, held in the
        ' org* properties.
        With txtInYmd_Fr
            '.minvalueを任意に変えられるように設定しておく
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With
        With txtInYmd_To
            '.minvalueを任意に変えられるように設定しておく
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With
        With txtOutYmd_Fr
            '.minvalueを任意に変えられるように設定しておく
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With
        With txtOutYmd_To
            '.minvalueを任意に変えられるように設定しておく
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With
        With txtNshYmd_Fr
            '.minvalueを任意に変えられるように設定しておく
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With
        With txtNshYmd_To
            '.minvalueを任意に変えられるように設定しておく
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With
        With txtLastChgYmd_Fr
            '.minvalueを任意に変えられるように設定しておく
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With
    End Sub

    ''' <summary>
    ''' ショートカットキー設定
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns>0: 正常, 0以外: 異常</returns>
    ''' <remarks></remarks>
    Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer
        ' The result stays -255 unless every step completes. On an exception, PO_ErrMsg receives
        ' the message plus the type and name taken from frame 0 of a new StackTrace.
        SetShortcutsAll = -255
        Dim tmpIgnoreControlNames As New List(Of String)

        Try
            PO_ErrMsg = ""

            tmpIgnoreControlNames.Clear()
            'Shortcutキーを個別にセットするコントロール
            tmpIgnoreControlNames.Add(txtInpmanCd.Name)

            Call SetShortcuts_Control(txtInpmanCd, GcShortcut1, Nothing, False)

            Call SetShortcuts(Me, GcShortcut1, tmpIgnoreControlNames.ToArray, True)

            SetShortcutsAll = 0
        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
        End Try
    End Function
    ''' <summary>
    ''' Index 0 is always the blank item, which InitJoken and the Back/Delete handler use for "no
    ''' filter". The Tag codes drive cboNskKbn_SelectedIndexChanged.
    ''' </summary>
    Private Function SetStaticCombo(ByRef PO_ErrMsg As String) As Integer
        SetStaticCombo = -255

        Try
            PO_ErrMsg = ""

            '伝票区分
            With cboNskKbn
                .Items.Clear()
                .AddList("", "")
                .AddList("入庫処理", "711")
                .AddList("出庫処理", "712")
                .AddList("倉庫間移動", "710")
                .AddList("在庫振替", "714")
                .AddList("棚卸処理", "713")
            End With

            SetStaticCombo = 0
        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
        End Try
    End Function
    ''' <summary>
    ''' Columns 0 to 11 are read from keys "ColWidth_" plus the colIdx_FK03Nsk name for that index.
    ''' A stored value is applied only when the read returns 0, the value is numeric and it is at
    ''' least C_DISPCOL_WIDTH_MIN. If the minimum were 40, a stored "80" would be applied and a
    ''' stored "10" ignored. Hidden columns keep their current width.
    ''' </summary>
    Private Sub RestoreColWidth()
        Const C_COLWIDTH = "ColWidth_"

        Dim sErrMsg As String = ""
        Dim sData As String = ""

        Try
            Dim nColIdx As Integer
            With spd1_Main
                For nColIdx = 0 To 11
                    With .Columns(nColIdx)
                        If .Visible Then
                            ' CType to the enum and ToString gives the member name when the index
                            ' is defined in the enum, and the digits otherwise. SaveColWidth
                            ' builds the same key, so save and restore match.
                            If Com05_IniGet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, C_COLWIDTH & CType(nColIdx, FK03Nsk.colIdx_FK03Nsk).ToString(), sData) = 0 _
                            AndAlso IsNumeric(sData) AndAlso CInt(sData) >= C_DISPCOL_WIDTH_MIN Then
                                .Width = CInt(sData)
                            End If
                        End If
                    End With
                Next nColIdx
            End With

        Catch ex As Exception
            sErrMsg = ex.Message _
                & ControlChars.CrLf & ControlChars.CrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString _
                & ControlChars.CrLf & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If sErrMsg <> "" Then
                ' Errors are reported in the Finally block, so the message box appears once, after
                ' the loop has been left.
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Writes all 12 widths, hidden columns included, with no error handling of its own. Its caller
    ''' in Disposed wraps it in a Try.
    ''' </summary>
    Private Sub SaveColWidth()
        Const C_COLWIDTH = "ColWidth_"

        Dim nColIdx As Integer
        With spd1_Main
            For nColIdx = 0 To 11
                Call Com05_IniSet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, C_COLWIDTH & CType(nColIdx, FK03Nsk.colIdx_FK03Nsk).ToString(), CStr(.Columns(nColIdx).Width))
            Next nColIdx
        End With
    End Sub

    ''' <summary>
    ''' Keeps four things in step: the panel's enabled and visible state, the group height, the +/−
    ''' sign on the button and m_IsDispJoken2, which the F8 key and the button toggle from.
    ''' </summary>
    Private Sub DispJoken2(PI_IsDisp As Boolean)
        With pnlJoken2
            If PI_IsDisp = True Then
                .Enabled = True
                .Visible = True
                grpJoken2.Height = m_nGrpJoken2Height_Disp
                btnSyousai.Text = "－(F8)"
                m_IsDispJoken2 = True
            Else
                .Enabled = False
                .Visible = False
                grpJoken2.Height = m_nGrpJoken2Height_Hide
                btnSyousai.Text = "＋(F8)"
                m_IsDispJoken2 = False
            End If
        End With
    End Sub

    ''' <summary>
    ''' Resets every search condition to its default. Errors are collected and shown once in
    ''' Finally.
    ''' </summary>
    Private Sub InitJoken()
        Dim sErrMsg As String = ""

        Try
            '日付可変
            txtInYmd_Fr.Text = ""
            txtInYmd_To.Text = ""
            With txtNyuSoukoCd
                .Text = ""
                .CdCheck()
            End With
            txtOutYmd_Fr.Text = ""
            txtOutYmd_To.Text = ""
            With txtSyuSoukoCd
                .Text = ""
                .CdCheck()
            End With
            ' Only the date fields that use 期間 (txtNshYmd) get non-empty defaults, taken from
            ' m_sSearchYmd_1_Def and m_sSearchYmd_2_Def.
            txtNshYmd_Fr.Text = m_sSearchYmd_1_Def
            txtNshYmd_To.Text = m_sSearchYmd_2_Def
            txtDenNo_Fr.Text = ""
            txtDenNo_To.Text = ""
            ' If this changes the index, SelectedIndexChanged fires with the blank Tag "", which
            ' reaches Case Else and unlocks all the in and out fields.
            cboNskKbn.SelectedIndex = 0
            txtLastChgYmd_Fr.Text = ""
            If m_InitialCond.Default_LogData = FK03Nsk.genmFK03NskInitialCond_LogData.Include Then
                radLogData_Include.Checked = True
            Else
                radLogData_Declude.Checked = True
            End If

            ' The business-unit combo starts either on the logged-in unit, gstrInpJigyou, or on
            ' the blank first entry, depending on gunyKNSK_INIT_JIGYOU.
            If gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                FK04_GetComboSelectIndex(cboJigyou, gstrInpJigyou, True, 0, 0)
            Else
                cboJigyou.SelectedIndex = 0 '空白
            End If

            With txtBukaCd
                .Text = ""
                .CdCheck()
            End With
            With txtTanCd
                .Text = ""
                .CdCheck()
            End With
            With txtSyuSoukoCd
                .Text = ""
                .CdCheck()
            End With
            txtTekiNm_Like.Text = ""
            txtBikou_Like.Text = ""
            With txtHinCd
                .Text = ""
                .CdCheck()
            End With
            txtHinNm_Like.Text = ""
            With txtHinBnrCd1
                .Text = ""
                .CdCheck()
            End With
            txtLotNo.Text = ""
            txtLotRenban.Text = ""
            ' Both mark checkboxes start checked, and sorting defaults to change date, descending.
            chkMarkAri.Checked = True
            chkMarkNasi.Checked = True

            With txtInpmanCd
                .Text = ""
                .CdCheck()
            End With
            radSortField_ChgYmd.Checked = True
            radSortOrder_Desc.Checked = True
        Catch ex As Exception
            sErrMsg = ex.Message _
                & ControlChars.CrLf & ControlChars.CrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString _
                & ControlChars.CrLf & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 伝票区分Ｆ１内容に応じた画面設定
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0: 正常, 0以外: 異常</returns>
    ''' <remarks></remarks>
    Private Function DispSetting_By_DenpyoKinou(ByRef PO_ErrMsg As String) As Integer
        ' Clears PO_ErrMsg and returns 0 without changing any control, following the same 0 or
        ' -255 convention as the other setup functions.
        DispSetting_By_DenpyoKinou = -255

        Try
            PO_ErrMsg = ""

            DispSetting_By_DenpyoKinou = 0
        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
        End Try
    End Function


    ''' <summary>
    ''' グループ２パネル縮小
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns>0: 正常, 0以外: 異常</returns>
    ''' <remarks></remarks>
    Private Function ShrinkJoken2Panel(ByRef PO_ErrMsg As String) As Integer
        ' The first pass collapses each direct child of pnlJoken2 whose type is exactly Panel and
        ' that has no visible child: it is disabled and its height set to 0. The second pass finds
        ' the lowest bottom edge among those panels, adds a 24-pixel margin and stores the result
        ' as the height DispJoken2 uses when the panel is open.
        ShrinkJoken2Panel = -255
        Dim objCtlPanel As New Control
        Dim objCtlEnbl As New Control
        Dim bEnbl As Boolean
        Dim nMaxPnlLwrR As Integer = 0

        Try
            PO_ErrMsg = ""
            'Panelの中に入っているコントロールが非表示の場合
            'Panelを非表示にする(Heightを0にする)

            'パネルが表示されているか判定
            For Each objCtlPanel In pnlJoken2.Controls
                ' The type name must equal "Panel" exactly, so classes derived from Panel and
                ' other containers are not inspected.
                If objCtlPanel.GetType().Name = "Panel" Then
                    'パネルの場合
                    'パネルの中に表示状態のコントロールがあるか判定
                    bEnbl = False
                    For Each objCtlEnbl In objCtlPanel.Controls
                        If objCtlEnbl.Visible Then
                            bEnbl = True
                            Exit For
                        End If
                    Next
                    If Not bEnbl Then
                        objCtlPanel.Enabled = False
                        objCtlPanel.Height = 0
                    End If
                End If
            Next

            '再度パネルを走査し、その中の最下辺を測定
            For Each objCtlPanel In pnlJoken2.Controls
                If objCtlPanel.GetType().Name = "Panel" Then
                    'パネルの場合
                    With objCtlPanel
                        ' A collapsed panel keeps its Top, so it still counts as an edge. With one
                        ' panel at Top 0 and Height 30 and a collapsed one at Top 30, the maximum
                        ' is 30 and the stored open height is 54.
                        If .Top + .Height > nMaxPnlLwrR Then
                            nMaxPnlLwrR = .Top + .Height
                        End If
                    End With
                End If
            Next

            '表示しているパネル類の下辺に少し足した座標を算出
            m_nGrpJoken2Height_Disp = nMaxPnlLwrR + 24

            ShrinkJoken2Panel = 0
        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
        End Try
    End Function

End Class
