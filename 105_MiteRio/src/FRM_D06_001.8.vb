' Handles the keyboard, mouse, scroll and menu events of the detail spread spd1 and the F5 to F11
' function keys of the form. A single floating editor follows the current cell: ShowEditor and
' HideEditor place and remove it, and ResizeEditor keeps it on its cell while the grid scrolls.
' The handlers share m_curRow, m_curCol, m_curEditor, m_SpdMouseDownFlg and m_SpdInfo, where
' DanSuu grid rows form one record and Fld(n) gives a field's row offset (Dan) and column (Retu)
' inside it. Anything that changes the rows hides the editor, renumbers, shows the editor again
' and enables the update button, in that order.
Imports MiteRio.GlobalCom01
Imports MiteRio.GlobalCom
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Partial Public Class FRM_D06_001
    Inherits FRM_COM01_001

    '固定値

#Region "Spd1のイベント"

    ''' <summary>
    ''' Runs before the shared grid key handling for the numeric cell editor. Its Tag picks the
    ''' behaviour: Delete, Backspace and plus clear a forced sign on some tags, and F4, Space and F3
    ''' open unit price dialogs on tags 20 and 24. A key that sets e.Handled is consumed here, and
    ''' every other key falls through to FncItiranKeyDown at the end. Any exception becomes a
    ''' message box instead of escaping the event.
    ''' </summary>
    Private Sub txtEditorNum_KeyDown(sender As Object, e As KeyEventArgs) Handles txtEditorNum.KeyDown, txtEditorNum.KeyDownArrow

        Const ProcName As String = "txtEditorNum_KeyDown"

        Dim errMsg As String = ""

        ' First grid row of the current record. Every cell read below adds a field's Dan offset to
        ' it.
        Dim dan As Integer
        Dim value_Denku As String = ""
        Dim idx_Denku As Integer = 0
        Dim value_Hinmei As String = ""

        Dim value_Irisu As Decimal = 0
        Dim value_UriTnk As Decimal = 0
        Dim value_UriTnk_Fg As Decimal = 0

        Dim value_TaniCd As String = "P"
        Dim UriTnk2 As Decimal

        ' Worked example: with DanSuu = 2 and m_curRow = 7, 7 Mod 2 = 1, so dan = 6, and field
        ' offsets are added to row 6.
        Try
            'ヘッダを考慮した行位置を求める。
            dan = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)

            Select Case e.KeyCode
                Case Keys.Delete, Keys.Back

                    With txtEditorNum
                        ' The sign is reset only when the whole text is selected, that is when the
                        ' key is about to clear the value. An empty editor also matches, because
                        ' "" = "". e.Handled is left False, so the key still reaches
                        ' FncItiranKeyDown.
                        If .SelectedText = .Text Then
                            Select Case CInt(txtEditorNum.Tag)

                                ' Tag 14 is listed only so that it leaves ValueSign unchanged.
                                Case 14 '商品以外

                                Case 15, 16, 17, 22, 23, 24, 25
                                    If .ValueSign <> ValueSignControl.None Then
                                        .ValueSign = ValueSignControl.None
                                    End If

                                Case 20 '売単価
                                    If .ValueSign <> ValueSignControl.None Then
                                        .ValueSign = ValueSignControl.None
                                    End If

                                Case 21 '外貨売単価
                                    If .ValueSign <> ValueSignControl.None Then
                                        .ValueSign = ValueSignControl.None
                                    End If
                            End Select
                        End If
                    End With

                ' Plus also resets a forced negative sign for the listed tags, but whether or not
                ' text is selected.
                Case Keys.Add, Keys.Oemplus

                    With txtEditorNum

                        Select Case CInt(txtEditorNum.Tag)

                            Case 15, 16, 17, 22, 23, 24, 25 '数値商品
                                If .ValueSign <> ValueSignControl.None Then
                                    .ValueSign = ValueSignControl.None
                                End If

                            Case 20, 21 '売単価 外貨商品のみ
                                If .ValueSign <> ValueSignControl.None Then
                                    .ValueSign = ValueSignControl.None
                                End If

                            Case 14 '商品以外

                        End Select
                    End With

                Case Keys.F4, Keys.Space
                    Select Case CInt(txtEditorNum.Tag)

                        Case 20

                            ' With the side button hidden, nothing happens and e.Handled stays
                            ' False, so F4 or Space goes on to the shared grid handling.
                            If txtEditorNum.SideButtons(0).Visible = ButtonVisibility.NotShown Then
                            Else
                                ' Marked handled before the dialog so that the key is not also
                                ' processed by FncItiranKeyDown.
                                e.Handled = True
                                With m_SpdInfo
                                    '売上単価検索お呼び出し
                                    value_Denku = SpdComm.GetCellValue_String(spd1_Main, dan + .Fld(38).Dan, .Fld(38).Retu)
                                    ' The field 38 value is turned into an index into m_Denku.
                                    ' That entry's TANKA_FUGO later sets the sign of the price
                                    ' returned by the dialog.
                                    idx_Denku = FK07.FK07_GetDenkuIdx(m_Denku, value_Denku)

                                    '品名取得
                                    value_Hinmei = SpdComm.GetCellValue_String(spd1_Main, dan + .Fld(3).Dan, .Fld(3).Retu)

                                    '入数取得
                                    value_Irisu = SpdComm.GetCellValue_Decimal(spd1_Main, dan + .Fld(16).Dan, .Fld(16).Retu)

                                    '単位コード取得
                                    value_TaniCd = SpdComm.GetCellValue_String(spd1_Main, dan + .Fld(13).Dan, .Fld(13).Retu)

                                    '単価取得
                                    value_UriTnk = SpdComm.GetCellValue_Decimal(spd1_Main, dan + .Fld(17).Dan, .Fld(17).Retu)
                                    ' Field 15 is read only when gunyUSE_IRISU_CASE is Ari;
                                    ' otherwise value_UriTnk_Fg stays 0 for the dialog.
                                    If FK01.gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Ari Then
                                        value_UriTnk_Fg = SpdComm.GetCellValue_Decimal(spd1_Main, dan + .Fld(15).Dan, .Fld(15).Retu)
                                    End If

                                    ' Tag 20 passes the currency code and decimal places of
                                    ' m_Target, with field 17 as value_UriTnk. A return of 0 is
                                    ' the only result that writes a price back. UriTnk2 is read
                                    ' after the call as the chosen price.
                                    If FK08.ShowUriTnkBox_Gai(Me, m_FK08UriTnkArg, value_Hinmei, value_TaniCd, m_Target.TUKA_CD, m_Target.GAI_TANKA_KETA, value_Irisu, value_UriTnk_Fg, value_UriTnk, UriTnk2) = 0 Then
                                        '表示単価
                                        UriTnk2 = System.Math.Abs(UriTnk2) * m_Denku(idx_Denku).TANKA_FUGO
                                        '戻り値の単価をセットする。
                                        If Not txtEditorNum.Value.HasValue OrElse txtEditorNum.Value.Value <> UriTnk2 Then
                                            With txtEditorNum
                                                .Value = UriTnk2
                                                ' Modified is raised just for the
                                                ' CellUpdateFromEditor call and lowered right after
                                                ' it, so it is up only while the new value is passed
                                                ' to the cell.
                                                .Modified = True
                                            End With
                                            CellUpdateFromEditor(Nothing)
                                            txtEditorNum.Modified = False
                                        End If
                                    End If
                                End With
                            End If

                        ' Same flow as tag 20, but the two price fields swap roles. Field 15 goes
                        ' into value_UriTnk only when gunyUSE_IRISU_CASE is Ari, and field 17 goes
                        ' into value_UriTnk_Fg. ShowUriTnkBox receives txtNounyuCd.Text instead of
                        ' the currency settings.
                        Case 24

                            If txtEditorNum.SideButtons(0).Visible = ButtonVisibility.NotShown Then
                            Else
                                e.Handled = True
                                With m_SpdInfo
                                    '売上単価検索お呼び出し
                                    value_Denku = SpdComm.GetCellValue_String(spd1_Main, dan + .Fld(38).Dan, .Fld(38).Retu)
                                    idx_Denku = FK07.FK07_GetDenkuIdx(m_Denku, value_Denku)

                                    '品名取得
                                    value_Hinmei = SpdComm.GetCellValue_String(spd1_Main, dan + .Fld(3).Dan, .Fld(3).Retu)

                                    '入数取得＆換算理由取得
                                    value_Irisu = SpdComm.GetCellValue_Decimal(spd1_Main, dan + .Fld(16).Dan, .Fld(16).Retu)
                                    If FK01.gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Ari Then
                                        value_UriTnk = SpdComm.GetCellValue_Decimal(spd1_Main, dan + .Fld(15).Dan, .Fld(15).Retu)
                                    End If

                                    '外貨単価取得
                                    value_UriTnk_Fg = SpdComm.GetCellValue_Decimal(spd1_Main, dan + .Fld(17).Dan, .Fld(17).Retu)

                                    '単位コード取得
                                    value_TaniCd = SpdComm.GetCellValue_String(spd1_Main, dan + .Fld(13).Dan, .Fld(13).Retu)

                                    If FK08.ShowUriTnkBox(Me, m_FK08UriTnkArg, txtNounyuCd.Text, value_Hinmei, value_TaniCd, value_Irisu, value_UriTnk_Fg, value_UriTnk, UriTnk2) = 0 Then
                                        '表示単価
                                        UriTnk2 = System.Math.Abs(UriTnk2) * m_Denku(idx_Denku).TANKA_FUGO
                                        '戻り値の単価をセットする。
                                        If Not txtEditorNum.Value.HasValue OrElse txtEditorNum.Value.Value <> UriTnk2 Then
                                            With txtEditorNum
                                                .Value = UriTnk2
                                                .Modified = True
                                            End With
                                            CellUpdateFromEditor(Nothing)
                                            txtEditorNum.Modified = False
                                        End If
                                    End If
                                End With
                            End If
                    End Select

                ' F3 opens ShowSansyo for tags 20 and 24 whether or not the side button is shown.
                ' Unit and price are not read from the grid first: value_UriTnk_Fg starts at 0 and
                ' value_TaniCd at "P" when passed.
                Case Keys.F3
                    Select Case CInt(txtEditorNum.Tag)

                        Case 20
                            e.Handled = True
                            With m_SpdInfo
                                '売上単価検索お呼び出し
                                value_Denku = SpdComm.GetCellValue_String(spd1_Main, dan + .Fld(38).Dan, .Fld(38).Retu)
                                idx_Denku = FK07.FK07_GetDenkuIdx(m_Denku, value_Denku)

                                '品名取得
                                value_Hinmei = SpdComm.GetCellValue_String(spd1_Main, dan + .Fld(3).Dan, .Fld(3).Retu)

                                ' On a 0 result, the values held in value_UriTnk_Fg and
                                ' value_TaniCd after the call are used. The price gets the sign of
                                ' the m_Denku entry, and the unit code is written to field 13.
                                If FK18Uri.ShowSansyo(Me, m_Toksk.CD.Trim, value_Hinmei, m_Target.TUKA_CD, value_UriTnk_Fg, value_TaniCd) = 0 Then
                                    value_UriTnk_Fg = System.Math.Abs(value_UriTnk_Fg) * m_Denku(idx_Denku).TANKA_FUGO
                                    '戻り値の単価をセットする。
                                    If Not txtEditorNum.Value.HasValue OrElse txtEditorNum.Value.Value <> value_UriTnk_Fg Then
                                        With txtEditorNum
                                            .Value = value_UriTnk_Fg
                                            .Modified = True
                                        End With
                                        CellUpdateFromEditor(Nothing)
                                        txtEditorNum.Modified = False
                                    End If
                                    ' The unit code is written even when the price was unchanged.
                                    ' SpdInput_On_TankaFl then runs for the record starting at
                                    ' dan.
                                    SpdComm.SetCellValue_String(spd1_Main, dan + .Fld(13).Dan, .Fld(13).Retu, value_TaniCd, False)
                                    SpdInput_On_TankaFl(dan, m_MeisaiInput_Hin, False, False)
                                End If
                            End With

                        Case 24
                            e.Handled = True
                            With m_SpdInfo
                                '売上単価検索お呼び出し
                                value_Denku = SpdComm.GetCellValue_String(spd1_Main, dan + .Fld(38).Dan, .Fld(38).Retu)
                                idx_Denku = FK07.FK07_GetDenkuIdx(m_Denku, value_Denku)

                                '品名取得
                                value_Hinmei = SpdComm.GetCellValue_String(spd1_Main, dan + .Fld(3).Dan, .Fld(3).Retu)

                                ' Identical to the tag 20 branch above. Both tags take the same
                                ' path for F3.
                                If FK18Uri.ShowSansyo(Me, m_Toksk.CD.Trim, value_Hinmei, m_Target.TUKA_CD, value_UriTnk_Fg, value_TaniCd) = 0 Then
                                    value_UriTnk_Fg = System.Math.Abs(value_UriTnk_Fg) * m_Denku(idx_Denku).TANKA_FUGO
                                    '戻り値の単価をセットする。
                                    If Not txtEditorNum.Value.HasValue OrElse txtEditorNum.Value.Value <> value_UriTnk_Fg Then
                                        With txtEditorNum
                                            .Value = value_UriTnk_Fg
                                            .Modified = True
                                        End With
                                        CellUpdateFromEditor(Nothing)
                                        txtEditorNum.Modified = False
                                    End If
                                    SpdComm.SetCellValue_String(spd1_Main, dan + .Fld(13).Dan, .Fld(13).Retu, value_TaniCd, False)
                                    SpdInput_On_TankaFl(dan, m_MeisaiInput_Hin, False, False)
                                End If
                            End With
                    End Select
            End Select

            ' Only keys not consumed above go to the shared grid key handling, which keeps
            ' navigation keys working inside the editor.
            If e.Handled = False Then
                'スプレッドのキー操作は共通処理を行う。
                FncItiranKeyDown(sender, e)
            End If

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this handler, so the message names the class and
            ' method where the exception was caught.
            errMsg = ex.Message & vbCrLf & vbCrLf &
                     New StackTrace(0).GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                     New StackTrace(0).GetFrame(0).GetMethod.Name
        Finally
            ' The message is shown in Finally, so it also appears for errors raised after
            ' e.Handled was set.
            If errMsg <> "" Then
                MessageBox.Show(errMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' A full-width space (U+3000) opens or closes the unit combo's drop-down and is swallowed. An
    ''' ordinary space is not caught here.
    ''' </summary>
    Private Sub cboEditableType_KeyPress(sender As Object, e As KeyPressEventArgs) Handles cboEditor_Tani.KeyPress

        If CStr(e.KeyChar) = "　" Then
            e.Handled = True
            'ドロップダウン展開
            With CType(sender, Ctl_GcColorCombo)
                .DroppedDown = Not .DroppedDown
            End With
        End If

    End Sub

    ''' <summary>
    ''' GetSpdFldIdx maps the clicked grid row and column to a field number (CSFld) and a record row
    ''' (CSDan). Only buttons in fields 0 and 30 react, and both of them mark the data as editable
    ''' for update.
    ''' </summary>
    Private Sub spd1_ButtonClicked(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.EditorNotifyEventArgs) Handles spd1.ButtonClicked
        Dim CSFld As Integer
        Dim CSDan As Integer
        Call SpdComm2.GetSpdFldIdx(m_SpdInfo, e.Row, e.Column, CSFld, CSDan)
        Select Case CSFld

            Case 0 '削除チェック
                ' The delete check is handled for the record at CSDan before the update button is
                ' enabled.
                Call SpdInput_On_DelChk(CSDan)
                ChangeKosinBtnStateToCanUse()

            Case 30 '納期
                ChangeKosinBtnStateToCanUse()

        End Select
    End Sub

    ''' <summary>
    ''' A right click on a row header opens the row menu, but only when m_GamenKyoka.EditValue
    ''' allows editing. Clicks on cells or with other buttons do nothing here.
    ''' </summary>
    Private Sub spd1_CellClick(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles spd1.CellClick

        Const ProcName As String = "spd1_CellClick"

        Dim errMsg As String = ""

        Try

            If e.RowHeader Then
                If e.Button = MouseButtons.Right Then
                    'ヘッダ列に対する右クリックでさらにメニューを表示
                    If m_GamenKyoka.EditValue Then
                        'メニュー項目のEnabled再設定

                        If ChangeMenuEnabled(e.Row, errMsg) = 0 Then '再設定結果正常？
                            '正常
                        Else
                            ' A nonzero result from ChangeMenuEnabled leaves without showing the
                            ' menu. Exit Sub still runs Finally, so any text left in errMsg is
                            ' shown.
                            Exit Sub
                        End If

                        'メニュー表示
                        Me.mnuSpd.Show(Me.spd1, e.X, e.Y)
                    End If
                End If
            End If

        Catch ex As Exception
            errMsg = ex.Message & vbCrLf & vbCrLf &
                     New StackTrace(0).GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                     New StackTrace(0).GetFrame(0).GetMethod.Name

        Finally
            'エラーメッセージがある？
            If errMsg <> "" Then
                'ある
                MessageBox.Show(errMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Empty handler; enabling or disabling the grid triggers nothing here.
    ''' </summary>
    Private Sub spd1_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles spd1.EnabledChanged
    End Sub

    ''' <summary>
    ''' When the grid gains focus by keyboard or by a direct call, focus moves on to the current
    ''' editor if it is visible and enabled. After a mouse down the grid keeps focus, so the click
    ''' can select its own cell.
    ''' </summary>
    Private Sub spd1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles spd1.Enter


        If Not m_SpdMouseDownFlg Then
            'フォーカス再設定
            If Not Me.m_curEditor Is Nothing Then
                If Me.m_curEditor.Visible = True Then
                    If Me.m_curEditor.Enabled Then
                        Me.m_curEditor.Focus()
                    End If
                End If
            End If
        End If
        ' Always cleared, so one mouse down affects only the next Enter.
        m_SpdMouseDownFlg = False

    End Sub

    Private Sub spd1_EnterCell(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.EnterCellEventArgs) Handles spd1.EnterCell

        ' The cell change clears the mouse flag, then the editor is placed on the new row and
        ' column.
        m_SpdMouseDownFlg = False
        '行・列の再設定
        Me.ShowEditor(e.Row, e.Column, True, False)

    End Sub

    Private Sub spd1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles spd1.KeyDown

        'スプレッドのキー操作は共通処理を行う。
        Call FncItiranKeyDown(sender, e)

    End Sub

    ''' <summary>
    ''' The editor is hidden on every cell exit; EnterCell shows it again on the next cell.
    ''' </summary>
    Private Sub spd1_LeaveCell(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.LeaveCellEventArgs) Handles spd1.LeaveCell
        m_SpdMouseDownFlg = False
        Me.HideEditor(True)
    End Sub

    ''' <summary>
    ''' Frozen columns do not scroll, so the editor is moved only when its column is at or right of
    ''' FrozenColumnCount.
    ''' </summary>
    Private Sub spd1_LeftChange(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.LeftChangeEventArgs) Handles spd1.LeftChange
        'スクロールに合わせてEditorも移動
        If m_curEditor IsNot Nothing Then
            If m_curCol >= spd1_Main.FrozenColumnCount Then
                ResizeEditor()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Tells spd1_Enter that focus arrived by mouse, so it should not move focus to the editor.
    ''' </summary>
    Private Sub spd1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles spd1.MouseDown

        m_SpdMouseDownFlg = True

    End Sub

    ''' <summary>
    ''' Same rule for vertical scrolling: only rows at or below FrozenRowCount move with the scroll.
    ''' </summary>
    Private Sub spd1_TopChange(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.TopChangeEventArgs) Handles spd1.TopChange
        'スクロールに合わせてEditorも移動
        If m_curEditor IsNot Nothing Then
            If m_curRow >= spd1_Main.FrozenRowCount Then
                ResizeEditor()
            End If
        End If
    End Sub

    ''' <summary>
    ''' When focus leaves the grid panel, the editor's content is passed on with the control that
    ''' now has focus.
    ''' </summary>
    Private Sub pnlBd_Spd_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlBd_Spd.Leave
        CellUpdateFromEditor(Me.ActiveControl)
    End Sub

    ''' <summary>
    ''' Inserts a new record at the current record's first row, renumbers, and opens the editor on
    ''' field 3 of the new record. RefreshTotal(-1) runs afterwards so totals follow the new row
    ''' count.
    ''' </summary>
    Private Sub mnuRowIns_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuRowIns.Click

        Const ProcName As String = "mnuRowIns_Click"

        Dim errMsg As String = ""

        Try
            'ヘッダを考慮した行位置を求める。
            Dim dan As Integer = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)

            ' dan is the record start, so the insert keeps whole records aligned to multiples of
            ' DanSuu.
            SpdAddNewRow(dan)

            '行No再採番よろしく。
            SpdReNumber()

            '一旦HIDE
            Me.HideEditor(True)

            '新しくできた行の品名にフォーカス。
            With m_SpdInfo.Fld(3)
                ' HideEditor must come before this, so the editor is not left on the cell that has
                ' shifted down.
                ShowEditor(dan + .Dan, .Retu, True, False)
            End With

            Call RefreshTotal(-1)

            '2019/11 クラウド化改造
            Call ChangeKosinBtnStateToCanUse()

        Catch ex As Exception
            errMsg = ex.Message & vbCrLf & vbCrLf &
                     New StackTrace(0).GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                     New StackTrace(0).GetFrame(0).GetMethod.Name
        Finally
            If errMsg <> "" Then
                MessageBox.Show(errMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Moves the current record up one place by swapping whole record blocks. dan - DanSuu must be
    ''' the start of an existing record.
    ''' </summary>
    Private Sub mnuRowUp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuRowUp.Click

        Const ProcName As String = "mnuRowUp_Click"

        Dim errMsg As String = ""

        Try
            'ヘッダを考慮した行位置を求める。
            Dim dan As Integer = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)

            ' Swaps DanSuu rows starting at dan with the same number just above them, and -1 takes
            ' all columns. Worked example: DanSuu = 2, m_curRow = 7 gives dan = 6, so rows 6 and 7
            ' swap with rows 4 and 5.
            spd1_Main.SwapRange(dan, -1, dan - m_SpdInfo.DanSuu, -1, m_SpdInfo.DanSuu, -1, False)

            '行No再採番よろしく。
            SpdReNumber()

            '一旦HIDE
            Me.HideEditor(True)

            ' The editor follows the moved record: in that example it reopens at row 5 in the same
            ' column.
            Me.ShowEditor(m_curRow - m_SpdInfo.DanSuu, m_curCol, True, False)

            '2019/11 クラウド化改造
            Call ChangeKosinBtnStateToCanUse()

        Catch ex As Exception
            errMsg = ex.Message & vbCrLf & vbCrLf &
                     New StackTrace(0).GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                     New StackTrace(0).GetFrame(0).GetMethod.Name
        Finally
            If errMsg <> "" Then
                MessageBox.Show(errMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Moves the current record down one place. dan + DanSuu must be the start of an existing
    ''' record.
    ''' </summary>
    Private Sub mnuRowDown_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuRowDown.Click

        Const ProcName As String = "mnuRowDown_Click"

        Dim errMsg As String = ""

        Try
            'ヘッダを考慮した行位置を求める。
            Dim dan As Integer = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)

            ' Worked example: DanSuu = 2, m_curRow = 7 gives dan = 6, so rows 6 and 7 swap with
            ' rows 8 and 9.
            spd1_Main.SwapRange(dan, -1, dan + m_SpdInfo.DanSuu, -1, m_SpdInfo.DanSuu, -1, False)

            '行No再採番よろしく。
            SpdReNumber()

            '一旦HIDE
            Me.HideEditor(True)

            ' The editor follows the record to m_curRow + DanSuu, row 9 in that example.
            Me.ShowEditor(m_curRow + m_SpdInfo.DanSuu, m_curCol, True, False)

            '2019/11 クラウド化改造
            Call ChangeKosinBtnStateToCanUse()

        Catch ex As Exception
            errMsg = ex.Message & vbCrLf & vbCrLf &
                     New StackTrace(0).GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                     New StackTrace(0).GetFrame(0).GetMethod.Name
        Finally
            If errMsg <> "" Then
                MessageBox.Show(errMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Shows fixed help text on the supplier cell, copying the previous row, and inserting and
    ''' moving rows. It reads no grid state.
    ''' </summary>
    Private Sub mnuHint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuHint.Click
        'ヒント
        MessageBox.Show(
            "【仕入先】" & vbCrLf &
            "  ・直接手入力はできません。" & vbCrLf &
            "  ・商品入力時に商品マスタで登録している仕入先が自動セットされますので、" & vbCrLf &
            "  　変更したい場合は Space もしくは F4 キーで仕入先参照画面から選択して" & vbCrLf &
            "    下さい。" & vbCrLf &
            "  ・クリアしたい場合は Delete キーを押して下さい。" & vbCrLf &
            vbCrLf &
            "【前行コピー】" & vbCrLf &
            "  ・品名、備考、仕入先のセルで、Ctrl＋F キーを押すと、一つ上の行の内容を" & vbCrLf &
            "  　コピー入力できます。" & vbCrLf &
            vbCrLf &
            "【行の挿入】" & vbCrLf &
            "  ・最終行以外のセルで、Ctrl＋I キーを押すか、もしくは、" & vbCrLf &
            "  　行ヘッダを右クリック→行の挿入 で、新規入力行を挿入します。" & vbCrLf &
            vbCrLf &
            "【行を上に移動】" & vbCrLf &
            "  ・先頭行以外のセルで、Ctrl＋U キーを押すか、もしくは、" & vbCrLf &
            "  　行ヘッダを右クリック→行を上に移動 で、行ごと上に移動できます。" & vbCrLf &
            vbCrLf &
            "【行を下に移動】" & vbCrLf &
            "  ・最終行以外のセルで、Ctrl＋D キーを押すか、もしくは、" & vbCrLf &
            "  　行ヘッダを右クリック→行を下に移動 で、行ごと下に移動できます。",
            "明細の入力ヒント", MessageBoxButtons.OK, MessageBoxIcon.None)
    End Sub
#End Region

#Region "ファンクションキー"

    ''' <summary>
    ''' F5 commits according to the current mode: insert, update or delete. Any other mode does
    ''' nothing.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()

        Select Case m_Mode
            Case MyMode.Add_2
                SubDataInsert()

            Case MyMode.Edit_2
                SubDataUpdate()

            Case MyMode.Delete_2
                SubDataDelete()
        End Select
    End Sub

    ''' <summary>
    ''' F6 cancels the current add or edit by returning to the initial mode.
    ''' </summary>
    Protected Overrides Sub SubF6Syori()
        'F6:新規モードの取消 、編集モードの取消呼び出し
        SubModeInit()
    End Sub

    Protected Overrides Sub SubF7Syori()
        '新規モードへの移行
        SubModeAdd_1()
    End Sub

    ''' <summary>
    ''' F8 and F9 share SubModeEdit_1 and differ only in the mode passed: Edit_1 or Delete_1.
    ''' </summary>
    Protected Overrides Sub SubF8Syori()
        SubModeEdit_1(MyMode.Edit_1)
    End Sub

    Protected Overrides Sub SubF9Syori()
        SubModeEdit_1(MyMode.Delete_1)
    End Sub

    ''' <summary>
    ''' F10 stores the old order data and the current customer in g_CopySetting, then opens
    ''' FRM_D06_004. Only a result of OK goes on to SubModeCopyAdd_2.
    ''' </summary>
    Protected Overrides Sub SubF10Syori()
        'F10:仕掛受注呼出し
        Const ProcName As String = "SubF10Syori"
        Dim errmsg As String = ""

        Dim frm As FRM_D06_004 = Nothing
        Try
            ' g_CopySetting is filled before the dialog opens. Values from m_Toksk are trimmed,
            ' while values from m_JyuOld are copied unchanged.
            With g_CopySetting
                .Old_JDATA_NO = m_JyuOld.JDATA_NO
                .Old_TOKSK_CD = m_JyuOld.TOKSK_CD
                .Old_TOKSK_NM1 = m_JyuOld.TOKSK_NM1
                .Old_TOKSK_NM2 = m_JyuOld.TOKSK_NM2
                .Old_TAX_PROC_FL = m_JyuOld.TAX_PROC_FL
                .Old_GENKAKE_FL = m_JyuOld.GENKAKE_FL

                .New_TOKSK_CD = m_Toksk.CD.Trim
                .New_TOKSK_NM1 = m_Toksk.NM1.Trim
                .New_TOKSK_NM2 = m_Toksk.NM2.Trim
                .New_TAX_PROC_FL = m_Toksk.TAX_PROC_FL
                .New_GENKAKE_FL = m_Toksk.GENKAKE_FL
            End With

            ' FRM_D06_004 is built with m_clsToksk and shown modally, so this method waits for it
            ' to close.
            frm = New FRM_D06_004(m_clsToksk)
            frm.ShowDialog(Me)
            If frm.DialogResult <> System.Windows.Forms.DialogResult.OK Then
                ' On a result other than OK, Exit Sub still reaches Finally, which disposes the
                ' dialog.
                Exit Sub
            End If
            ' Disposed and set to Nothing before the copy, so Finally does not dispose it a second
            ' time.
            frm.Dispose()
            frm = Nothing

            SubModeCopyAdd_2()

        Catch ex As Exception
            errmsg = ex.Message & vbCrLf & vbCrLf &
                     New StackTrace(0).GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                     New StackTrace(0).GetFrame(0).GetMethod.Name

        Finally
            ' Cleanup for the cancel and error paths. An exception during Dispose is ignored so it
            ' cannot hide errmsg.
            If frm IsNot Nothing Then
                Try
                    frm.Dispose()
                    frm = Nothing
                Catch ex As Exception
                    '無視
                End Try
            End If

            If errmsg <> "" Then
                MessageBox.Show(errmsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' F11 shows or hides the header group grpHd. When it becomes visible, the shrunk header text
    ''' is refreshed in the Add_2, Edit_2 and Delete_2 modes, and focus is sent back toward the grid
    ''' editor.
    ''' </summary>
    Protected Overrides Sub SubF11Syori()
        Const ProcName As String = "SubF11Syori"
        Dim errmsg As String = ""

        Try

            ' Toggles the current state, so pressing F11 twice restores the original layout.
            grpHd.Visible = Not grpHd.Visible
            If grpHd.Visible Then
                Select Case m_Mode
                    Case MyMode.Add_2, MyMode.Delete_2, MyMode.Edit_2
                        '縮めた見出し欄の文字列設定
                        Call ShrinkHeaderPanel(errmsg)
                End Select

                ' Called directly to move focus to the current editor. If a mouse down is still
                ' flagged, the editor is not focused, and the flag is cleared.
                Call spd1_Enter(Nothing, Nothing)
            End If

        Catch ex As Exception
            errmsg = ex.Message & vbCrLf & vbCrLf &
                     New StackTrace(0).GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                     New StackTrace(0).GetFrame(0).GetMethod.Name

        Finally
            If errmsg <> "" Then
                MessageBox.Show(errmsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

#End Region

End Class
