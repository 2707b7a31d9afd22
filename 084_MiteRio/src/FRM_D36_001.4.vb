' Drives a search-and-display form for stock documents: one set of in-place editors over the
' spread grid, status-bar help text, and the switches between condition entry (Joken) and result
' (Kekka) modes. SubModeJokenInp reads the payment header named by startup parameter 3 into
' g_ShaHd, fills the header, footer and default search conditions, then enters Joken mode.
' SubModeResult validates those conditions with ErrCheck_Joken, reads matching rows into m_SirHd,
' loads the grid and enters Kekka mode. SubModeInit goes back to Joken mode. The grid editors
' share m_curRow, m_curCol and m_curEditor: SetEditor picks an editor for the current cell,
' ResizeEditor lays it over the cell and HideEditor clears it. ProcessDialogKey routes keys from
' an editor to FncItiranKeyDown, which moves the active cell and reopens the editor through
' ShowEditor.
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread

Partial Public Class FRM_D36_001
    Inherits FRM_COM01_001

    '------------------------------------------------------------
#Region "定数宣言"

    '画面名

#End Region

    'メンバー変数

#Region "スプレッドエディタ関連処理"

    ''' <summary>
    ''' Chooses which editor control, if any, belongs to the cell at m_curRow/m_curCol and stores it
    ''' in m_curEditor; it does not show or place the control. Any cell that is not an editable
    ''' KESI_KBN or YOBIDASI_BTN cell leaves m_curEditor as Nothing.
    ''' </summary>
    Private Sub SetEditor()

        Dim intFld As Integer
        Dim strErrMsg As String = ""

        Try
            ' A value of -1 in either index means no current cell (SubModeResult sets both to -1),
            ' so no editor is chosen.
            If m_curRow >= 0 And m_curCol >= 0 Then

                'エディタ設定
                If SpdComm.GetCellState_Editable(spd1.ActiveSheet, m_curRow, m_curCol) Then
                    ' Turns the grid row and column into a field id through m_SpdInfo so the
                    ' Select below can branch on the logical column instead of its position.
                    Call GetSpdFldIdx(m_SpdInfo, m_curRow, m_curCol, intFld, 0)

                    Select Case intFld
                        Case fldId.KESI_KBN
                            ' The KESI_KBN button shows the cell's current text, so the button
                            ' matches the value it covers.
                            btnEditor_Kesi.Text = SpdComm.GetCellValue_String(spd1_Main, m_curRow, m_curCol)
                            m_curEditor = btnEditor_Kesi

                        Case fldId.YOBIDASI_BTN
                            btnEditor.Text = "明細呼出"
                            m_curEditor = btnEditor

                        Case Else
                            m_curEditor = Nothing

                    End Select

                Else
                    m_curEditor = Nothing

                End If

            Else
                m_curEditor = Nothing

            End If

            ' intFld is assigned only on the editable path, and only that path can leave
            ' m_curEditor set, so the Tag always receives a real field id.
            If m_curEditor IsNot Nothing Then
                ' Records on the editor control which field it is editing.
                m_curEditor.Tag = intFld
            End If

        Catch ex As Exception
            ' Frame 0 of a StackTrace created here is this method, so the message shows this class
            ' and method name after the exception text; Finally displays it only when it is
            ' non-empty.
            Dim st As New StackTrace()
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Lays m_curEditor over the current cell's rectangle from SpdComm.GetCellRectangle; it does
    ''' nothing when there is no editor.
    ''' </summary>
    Private Sub ResizeEditor()

        Dim rc As Rectangle = New Rectangle

        If m_curEditor IsNot Nothing Then
            rc = SpdComm.GetCellRectangle(spd1, spd1_Main, m_curRow, m_curCol)
            ' Buttons cover the whole cell. Other editors are inset by 2 pixels on each side, so a
            ' cell at (100,50) sized 80x20 gives an editor at (102,52) sized 76x16.
            If TypeOf m_curEditor Is Button Then
                With m_curEditor
                    .Width = rc.Width
                    .Height = rc.Height
                    .Left = rc.Left
                    .Top = rc.Top
                End With
            Else
                With m_curEditor
                    .Width = rc.Width - 4
                    .Height = rc.Height - 4
                    .Left = rc.Left + 2
                    .Top = rc.Top + 2
                End With
            End If
        End If

    End Sub

    ''' <summary>
    ''' Hides and forgets the current editor. With the default PI_SpdFocus = True focus returns to
    ''' the grid; pass False when focus must stay where it is.
    ''' </summary>
    Private Sub HideEditor(Optional ByVal PI_SpdFocus As Boolean = True)

        Dim strErrMsg As String = ""

        Try
            If m_curEditor Is Nothing Then
                Return
            End If

            m_curEditor.Hide()
            If PI_SpdFocus Then spd1.Focus()
            ' Clearing the reference makes a second call a no-op and stops ResizeEditor from
            ' moving a hidden control.
            m_curEditor = Nothing

        Catch ex As Exception
            Dim st As New StackTrace()
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Catches dialog keys (Tab, Enter, arrows) before the focused control gets them, so grid
    ''' editors can move between cells.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean

        If TypeOf Me.ActiveControl Is Button Then
            ' Covers both btnEditor and btnEditor_Kesi. Keys go to FncItiranKeyDown first, and
            ' True there means the key moved the active cell and is consumed.
            If CType(Me.ActiveControl, Button).Name.StartsWith("btnEditor") Then
                Dim e As New KeyEventArgs(keyData)
                If FncItiranKeyDown(Me.btnEditor, e) Then Return True
                If keyData = Keys.Tab Then
                    ' Tab leaves the editor for the next tab stop after spd1 (forward, tab stops
                    ' only, nested controls, wrapping) instead of the next control after the
                    ' hidden editor.
                    Me.SelectNextControl(spd1, True, True, True, True)
                    Return True
                End If
                Return MyBase.ProcessDialogKey(keyData)
            Else
                Return MyBase.ProcessDialogKey(keyData)
            End If
        ElseIf Mid(Me.ActiveControl.Name, 4, 6) = "Editor" Then
            If keyData = Keys.Tab Then
                Me.SelectNextControl(spd1, True, True, True, True)
                Return True
            End If
            Return MyBase.ProcessDialogKey(keyData)
        Else
            Return MyBase.ProcessDialogKey(keyData)
        End If

    End Function

    ''' <summary>
    ''' Moves the active cell from an editor in response to Enter or an arrow key with no modifier,
    ''' and returns e.Handled. True means the cell changed and the key must not reach the editor.
    ''' </summary>
    Private Function FncItiranKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) As Boolean

        Dim ii As Integer
        Dim jj As Integer
        Dim strErrMsg As String = ""

        Try
            ' While a custom control's dropdown is open the keys belong to the list, so Exit Try
            ' skips navigation and returns e.Handled unchanged.
            If CtlDef.GetCustomControlIsDroppedDown(sender) Then Exit Try

            With e
                Select Case .KeyCode
                    Case Keys.Enter
                        If Not (.Control OrElse .Alt OrElse .Shift) Then
                            ' Looks for the next editable cell. If the result equals the current
                            ' cell, no move is possible.
                            SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, SearchDirection.NextEditableNoSkip, ii, jj)
                            If ii = m_curRow AndAlso jj = m_curCol Then
                                'フォーカスがないコントロールの場合
                                If TypeOf sender Is System.Windows.Forms.Button Then e.Handled = True
                            Else
                                ' The order matters: the old editor is hidden first (focus back to
                                ' the grid), then the active cell moves, then an editor is shown
                                ' for the new cell, so two editors never exist at once.
                                .Handled = True
                                Call HideEditor()
                                spd1_Main.SetActiveCell(ii, jj)
                                Call ShowEditor(ii, jj, True, True)
                            End If
                        End If

                    Case Keys.Up
                        If Not (.Control OrElse .Alt OrElse .Shift) Then
                            ' Row 0 has nothing above it, so no search is made and the key is left
                            ' unhandled.
                            If m_curRow = 0 Then Exit Try
                            SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, SearchDirection.Up, ii, jj)
                            If ii = m_curRow AndAlso jj = m_curCol Then Exit Try
                            .Handled = True
                            Call HideEditor()
                            spd1_Main.SetActiveCell(ii, jj)
                            Call ShowEditor(ii, jj, True, False)
                        End If

                    Case Keys.Down
                        If Not (.Control OrElse .Alt OrElse .Shift) Then
                            ' The last row cannot move down, so the key is left unhandled.
                            If m_curRow = spd1_Main.RowCount - 1 Then Exit Try
                            Call SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, SearchDirection.Down, ii, jj)
                            If ii = m_curRow AndAlso jj = m_curCol Then Exit Try
                            .Handled = True
                            Call HideEditor()
                            spd1_Main.SetActiveCell(ii, jj)
                            Call ShowEditor(ii, jj, True, False)
                        End If

                    Case Keys.Left
                        If Not (.Control OrElse .Alt OrElse .Shift) Then
                            ' Column 0 cannot move left.
                            If m_curCol = 0 Then Exit Try
                            If TypeOf sender Is GcTextBox Then
                                With CType(sender, GcTextBox)
                                    If Not .ReadOnly Then
                                        ' In an editable text box the Left key only leaves the
                                        ' cell when the caret is at position 0 with no selection;
                                        ' otherwise it moves the caret inside the text.
                                        If Not (.SelectionStart = 0 And .SelectionLength = 0) Then Exit Try
                                    End If
                                End With
                            End If
                            SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, SearchDirection.Left, ii, jj)
                            If ii = m_curRow AndAlso jj = m_curCol Then Exit Try
                            .Handled = True
                            Call HideEditor()
                            spd1_Main.SetActiveCell(ii, jj)
                            Call ShowEditor(ii, jj, True, False)
                        End If

                    Case Keys.Right
                        If Not (.Control OrElse .Alt OrElse .Shift) Then
                            ' The right edge is the last displayed column from
                            ' m_SpdInfo.ColCnt_Dsp, not the sheet's column count.
                            If m_curCol = m_SpdInfo.ColCnt_Dsp - 1 Then Exit Try
                            If TypeOf sender Is GcTextBox Then
                                With CType(sender, GcTextBox)
                                    If Not .ReadOnly Then
                                        ' The caret must be at the end with no selection. For
                                        ' "123" the caret must be at 3; at 1 the key stays in the
                                        ' text box.
                                        If Not (.SelectionStart = .Text.Length And .SelectionLength = 0) Then Exit Try
                                    End If
                                End With
                            End If
                            SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, SearchDirection.Right, ii, jj)
                            If ii = m_curRow AndAlso jj = m_curCol Then Exit Try
                            .Handled = True
                            Call HideEditor()
                            spd1_Main.SetActiveCell(ii, jj)
                            Call ShowEditor(ii, jj, True, False)
                        End If

                End Select
            End With

        Catch ex As Exception
            Dim st As New StackTrace()
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        ' A key that was not handled (no modifier match, an edge of the grid, no target cell, or
        ' an exception) returns False, and ProcessDialogKey then passes it to the base class.
        Return e.Handled
    End Function

#End Region

#Region "ステータスバー設問表示"

    ''' <summary>
    ''' Writes the help text for the named control, or for the grid field at PI_Row/PI_Col, into
    ''' lblSetumei.
    ''' </summary>
    Private Sub ShowSetumei(ByVal PI_CtrlName As String, Optional ByVal PI_Row As Integer = -1, Optional ByVal PI_Col As Integer = -1)

        Dim intFld As Integer

        ' Cleared first, so controls with no matching case (F7 to F11 and unlisted grid fields)
        ' leave the status bar blank.
        lblSetumei.Text = ""
        Select Case PI_CtrlName
            Case chkKesiKbn_Mi.Name,
                 chkKesiKbn_Itibu.Name,
                 chkKesiKbn_Zengaku.Name
                lblSetumei.Text = "【消込区分】検索する仕入伝票の消込区分を選択します。この指定は仕入明細レベルではなく、仕入伝票レベルでのものです"

            Case txtSirYmd_Fr.Name,
                 txtSirYmd_To.Name
                lblSetumei.Text = "【仕入日】検索する仕入伝票の仕入日の範囲を指定します"
            Case txtSimeYmd_Fr.Name,
                 txtSimeYmd_To.Name
                lblSetumei.Text = "【支払締日】検索する仕入伝票の支払締日の範囲を指定します"
            Case btnSearch.Name
                lblSetumei.Text = "【検索】指定された条件に該当する仕入伝票を検索し表示します"
            Case btnAllKesikomi.Name
                lblSetumei.Text = "【全て消込】表示中の仕入伝票を全て全額消込にします"
            Case btnKonAllClear.Name
                lblSetumei.Text = "【今回全クリア】今回消込額を全て0にします"
            Case btnF5.Name
                lblSetumei.Text = "【更新】入力された消込情報をシステムに反映します。最終的にこのボタンを押さない限り、システムには反映されません"
            Case btnF6.Name
                lblSetumei.Text = "【取消】入力/変更内容を破棄して検索条件指定に戻ります"

            Case btnF7.Name,
                 btnF8.Name,
                 btnF9.Name,
                 btnF10.Name,
                 btnF11.Name
            Case btnF12.Name
                lblSetumei.Text = "【終了】入力/変更内容を破棄してこの画面を終了します"

            Case Else
                ' Any name that is not a known control is treated as a grid cell. With the default
                ' -1 arguments the field lookup gets no real cell.
                Call GetSpdFldIdx(m_SpdInfo, PI_Row, PI_Col, intFld, 0)
                Select Case intFld
                    Case fldId.KESI_KBN
                        lblSetumei.Text = "【消込区分】仕入伝票の消込状況が表示されます。全額、なしのみボタンをクリックして変更できます。"
                    Case fldId.YOBIDASI_BTN
                        lblSetumei.Text = "【明細呼出】仕入明細ごとの消込状況を表示するための明細消込画面を表示します"
                    Case fldId.DEN_KIN
                        lblSetumei.Text = "【伝票金額計】仕入伝票の税込合計金額を表示しています"
                    Case fldId.KON_KESI_KIN
                        lblSetumei.Text = "【今回消込額】リレー元支払伝票からの消込額を表示しています。消込額の入力は明細消込画面で行います"
                    Case fldId.KESI_RUI
                        lblSetumei.Text = "【消込累計】仕入伝票への消込額の累計（今回消込額を含む）を表示しています"
                    Case fldId.SIME_YMD
                        lblSetumei.Text = "【支払締切日】仕入伝票の支払締切日を表示しています"
                    Case fldId.DEN_YMD
                        lblSetumei.Text = "【仕入日】仕入伝票の仕入日を表示しています"
                    Case fldId.DEN_NO
                        lblSetumei.Text = "【伝票No】仕入伝票の伝票Noを表示しています"
                    Case fldId.HTU_NO
                        lblSetumei.Text = "【発注No】仕入伝票の発注Noを表示しています"
                    Case fldId.SIRSK_RM
                        lblSetumei.Text = "【仕入先略名】仕入伝票の仕入先略名を表示しています"
                    Case fldId.TAN_RM
                        lblSetumei.Text = "【担当略名】仕入伝票の担当略名を表示しています"
                End Select

        End Select

    End Sub

#End Region

    '画面モードに応じた処理
#Region "モード別処理"

    ''' <summary>
    ''' Returns 0 on success and -255 on any failure, with the reason in PO_ErrMsg. Header, footer
    ''' and search fields are filled only after the payment data is read.
    ''' </summary>
    Private Function SubModeJokenInp(ByVal PI_ShaDataNo As Integer, ByRef PO_ErrMsg As String) As Integer

        Dim intRtn As Integer

        SubModeJokenInp = -255

        Try

            PO_ErrMsg = ""

            '起動時の支払いデータをREAD
            intRtn = Read_ShaData(CInt(gstrAddParam(3)), PO_ErrMsg)
            ' Return code 15 from Read_ShaData gets the "data deleted" message. Any other non-zero
            ' code keeps whatever message Read_ShaData set.
            If intRtn <> 0 Then
                If intRtn = 15 Then PO_ErrMsg = "処理対象の支払データが削除されているため、この画面での処理を行えません。"
                Exit Function
            End If

            'ヘッダー部に支払伝票データを設定
            lblDenNo.Text = g_ShaHd.DEN_NO
            lblDenYmd.Text = Com06.ToYMDFormat(g_ShaHd.DEN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
            Call SetNumericLabelText(lblDenKin, g_ShaHd.GOKEI_KIN)
            ' Default search covers the Mi and Itibu states and leaves out Zengaku.
            chkKesiKbn_Mi.Checked = True
            chkKesiKbn_Itibu.Checked = True
            chkKesiKbn_Zengaku.Checked = False

            'フッタ部に仕入先データを設定
            With g_ShaHd
                lblSirskCd.Text = .SIRSK_CD.Trim
                lblSirskNm.Text = .M42_SIRSK_NM1.Trim & " " & .M42_SIRSK_NM2.Trim
                lblTegataSite.Text = g_ShaHd.M42_TEGATA_SITE & "日"
                With lblTesuuryoFl
                    If g_ShaHd.M42_TESUURYO_FL = genmTesuuryoFl.Senpou Then
                        .Text = "先方負担"
                    Else
                        .Text = "当方負担"
                    End If
                End With
                ' This checkbox is always checked and disabled, so the user cannot change it. It
                ' is visible only when the startup mode is AfterEdit.
                With chkKesiZumiFukumu
                    .Text = "支払伝票No=" & g_ShaHd.DEN_NO & "で消込済みを含む"
                    .Checked = True
                    .Enabled = False
                    .Visible = (g_nStartUpMode = genmStartUpMode.AfterEdit)
                End With
                lblShaSimYmd.Text = Com06.ToYMDFormat(Com06.Com06_99toDD(g_ShaHd.M42_SHA_SIM_YMD), Com06.FORMAT_DATE_TYPE.SLASH_YMD)
            End With

            '検索条件設定
            txtSirYmd_Fr.Text = ""
            ' Modified is reset after the programmatic value, so the default does not look like a
            ' user edit.
            txtSirYmd_Fr.Modified = False
            txtSirYmd_To.Text = ""
            txtSimeYmd_Fr.Text = ""
            With txtSimeYmd_To
                ' For the Tudo close type the end of the close-date range defaults to the server
                ' time; otherwise it defaults to the supplier's close day after Com06_99toDD.
                If g_ShaHd.M42_SIME_TYPE = genmSimeType.Tudo Then
                    .Text = FK01.gcnnMain.GetSvrTime(True)
                Else
                    .Text = Com06.Com06_99toDD(g_ShaHd.M42_SHA_SIM_YMD).Trim
                End If
                .Modified = False
            End With
            ' The mode switch comes last, after all fields hold their defaults.
            Call SubChangeMode(MyMode.Joken)

            SubModeJokenInp = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' Runs the search: it clears the grid, editor and totals, validates, reads and loads rows,
    ''' then enters Kekka mode. After any early exit the grid stays empty.
    ''' </summary>
    Private Sub SubModeResult()

        Dim intSprNum As Integer
        Dim intRtn As Integer
        Dim strErrMSg As String = ""
        Dim ctlFocus As Control = Nothing
        Dim joken As gtypReadJoken

        Try
            ' The form is disabled while the search runs and re-enabled in Finally on every path.
            Me.Enabled = False
            spd1_Main.RowCount = 0
            m_curRow = -1
            m_curCol = -1
            If m_curEditor IsNot Nothing Then
                m_curEditor.Hide()
                m_curEditor = Nothing
            End If
            m_Total.Initialize()

            '-----------------------------------------------------------------
            'エラーチェック
            '   検索条件が不正であればその検索条件入力項目にフォーカスを設定し処理をキャンセル
            '-----------------------------------------------------------------

            'エラーチェック
            If ErrCheck_Joken(ctlFocus, strErrMSg) <> 0 Then Exit Sub

            ' A failure here shows its message but does not stop the search, and the label still
            ' shows whatever m_Total.MikesiZan holds.
            intRtn = GetMikesiZanGak(g_ShaHd.SIHSK_CD, g_ShaHd.DEN_YMD, m_Total.MikesiZan, strErrMSg)
            If intRtn <> 0 Then
                MessageBox.Show(strErrMSg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            Call SetNumericLabelText(lblMikesiZan, m_Total.MikesiZan)

            '-----------------------------------------------------------------
            '仕入データ読込処理
            '-----------------------------------------------------------------
            With joken
                .Initialize()
                .KesiKbn_Mi = chkKesiKbn_Mi.Checked
                .KesiKbn_Itibu = chkKesiKbn_Itibu.Checked
                .KesiKbn_All = chkKesiKbn_Zengaku.Checked
                .SirYmd_Fr = txtSirYmd_Fr.Text
                .SirYmd_To = txtSirYmd_To.Text
                .SimeYmd_Fr = txtSimeYmd_Fr.Text
                .SimeYmd_To = txtSimeYmd_To.Text
                .ShznYmd = g_ShaHd.M64_SHZN_YMD
            End With
            ' Read_SirKesiData fills m_SirHd, and SetSpdFromArray then loads the grid from it.
            ' Code 15 means no rows matched.
            intRtn = Read_SirKesiData(joken, m_SirHd, strErrMSg)
            If intRtn <> 0 Then
                If intRtn = 15 Then
                    strErrMSg = "この条件に該当する仕入データはありません。"
                End If
                Exit Sub
            End If
            intRtn = SetSpdFromArray(strErrMSg)
            If intRtn <> 0 Then
                Exit Sub
            End If
            Call RefreshTotal()
            Call SubChangeMode(MyMode.Kekka)
            ' Focus goes to the grid only on success. After a validation error ctlFocus is the bad
            ' control chosen by ErrCheck_Joken.
            ctlFocus = spd1
            Exit Sub

        Catch ex As Exception
            Dim st As New StackTrace()
            strErrMSg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            Me.Enabled = True
            ' Focus errors are swallowed here so the error message below is still shown.
            Try
                Me.Show()
                If ctlFocus IsNot Nothing AndAlso ctlFocus.Enabled Then
                    ctlFocus.Focus()
                Else
                    ' Without a usable target, focus goes to the first tab stop after pnlTitle.
                    Me.SelectNextControl(pnlTitle, True, True, True, True)
                    Me.ActiveControl.Focus()
                End If
                ctlFocus = Nothing
            Catch ex As Exception

            End Try

            If strErrMSg <> "" Then
                MessageBox.Show(strErrMSg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Returns 0 when the search conditions are valid and -255 otherwise, setting PO_FocusCtl to
    ''' the control to fix and PO_ErrMsg to the reason.
    ''' </summary>
    Private Function ErrCheck_Joken(ByRef PO_FocusCtl As Control, ByRef PO_ErrMsg As String) As Integer

        ErrCheck_Joken = -255

        Try
            PO_FocusCtl = Nothing
            PO_ErrMsg = ""

            ' At least one of the three state checkboxes must be checked.
            If chkKesiKbn_Mi.Checked = False AndAlso chkKesiKbn_Itibu.Checked = False AndAlso chkKesiKbn_Zengaku.Checked = False Then
                PO_FocusCtl = chkKesiKbn_Mi
                PO_ErrMsg = "消込区分を一つ以上選択して下さい。"
                Exit Function
            End If

            If txtSirYmd_Fr.Value.HasValue Then
                If txtSirYmd_To.Value.HasValue Then
                    ' A range is checked only when both ends have a value; an empty end means an
                    ' open range. The ends are compared as Text strings, so their order follows
                    ' the characters of the displayed text.
                    If txtSirYmd_Fr.Text > txtSirYmd_To.Text Then
                        PO_FocusCtl = txtSirYmd_To
                        PO_ErrMsg = "仕入日の範囲指定が不正です。"
                        Exit Function
                    End If
                End If
            End If

            If txtSimeYmd_Fr.Value.HasValue Then
                If txtSimeYmd_To.Value.HasValue Then
                    If txtSimeYmd_Fr.Text > txtSimeYmd_To.Text Then
                        PO_FocusCtl = txtSimeYmd_To
                        PO_ErrMsg = "支払締日の範囲指定が不正です。"
                        Exit Function
                    End If
                End If
            End If

            ErrCheck_Joken = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' Goes back to condition entry from Kekka mode. In any other mode it changes nothing except
    ''' focus.
    ''' </summary>
    Private Sub SubModeInit()

        Dim strErrMsg As String = ""
        Dim ctlfocus As Control = Nothing

        Try
            Select Case m_Mode
                Case MyMode.Kekka
                    ' While btnF5 is enabled the user must confirm before the entries are
                    ' discarded; any answer but Yes cancels.
                    If btnF5.Enabled Then
                        If MessageBox.Show("入力内容を破棄し、検索条件指定へ戻ります。よろしいですか？", C_GAMEN_NAME,
                                           MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                            Exit Sub
                        End If
                    End If
                    Call SubChangeMode(MyMode.Joken)
                    ctlfocus = chkKesiKbn_Mi
                Case Else
            End Select

        Catch ex As Exception
            Dim st As New StackTrace()
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            Try
                If ctlfocus IsNot Nothing AndAlso ctlfocus.Enabled Then
                    ctlfocus.Focus()
                Else
                    Me.SelectNextControl(pnlTitle, True, True, True, True)
                    Me.ActiveControl.Focus()
                End If
                ctlfocus = Nothing
            Catch ex As Exception

            End Try
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

#End Region

#Region "画面項目の表示制御"

    ''' <summary>
    ''' Shows PI_Value in the label with thousands separators and no decimals, in red when negative:
    ''' -1234567 shows as "-1,234,567" in red. A non-numeric value leaves the label blank and black.
    ''' </summary>
    Private Sub SetNumericLabelText(ByVal PI_Label As Label, ByVal PI_Value As Object)

        If PI_Label Is Nothing Then Exit Sub

        With PI_Label
            '金額がマイナスの場合は赤字で表示
            If IsNumeric(PI_Value) AndAlso CDec(PI_Value) < 0 Then
                .ForeColor = Color.Red
            Else
                .ForeColor = Color.Black
            End If
            'トータル金額の表示
            .Text = ""
            If IsNumeric(PI_Value) Then
                Dim tempName As String = PI_Label.Name
                .Text = Format(CDec(PI_Value), "#,##0")
            End If
        End With

    End Sub

    ''' <summary>
    ''' Locks or unlocks the whole pnlKesiKbn group. The disabled state also uses
    ''' CtlDef.lockedBackColor, so it looks like other locked controls.
    ''' </summary>
    Private Sub ChangeEnabled_KesiKbn(ByVal PI_Enabled As Boolean)

        With pnlKesiKbn
            If PI_Enabled Then
                .Enabled = True
                .BackColor = Color.Transparent
            Else
                .Enabled = False
                .BackColor = CtlDef.lockedBackColor
            End If
        End With

    End Sub

#End Region

End Class
