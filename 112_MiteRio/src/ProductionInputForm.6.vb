' Runs the function-key commands, sets up the controls, and handles the detail grid of an input
' form that has a key area (grpKey), a header panel (HeaderGroup) and a multi-row FarPoint Spread
' grid. Each F-key handler hands its work to a mode routine chosen by the shared m_Mode value.
' Grid cells are not edited in place. Floating editor controls are placed over the active cell
' with ShowEditor and HideEditor, and their values are written back with CellUpdateFromEditor. One
' record spans m_SpdInfo.DanSuu sheet rows, so most handlers first work out the top row of the
' current block from m_curRow. Errors are caught and shown in a warning box titled C_GAMEN_NAME.
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Partial Public Class ProductionInputForm
    Inherits FRM_COM01_001

#Region "ファンクションキー制御"
    '----------------------------------------------------------
    ' F5：更新(ボタンクリックは親クラスから)
    '----------------------------------------------------------
    Protected Overrides Sub SubF5Syori()

        ' 画面モードごとの更新処理
        Select Case m_Mode
            ' Only the three detail-input modes save anything. In any other mode, such as the
            ' key-input modes, F5 falls through the Select and does nothing.
            Case MyMode.AddDetailInput
                SubDataInsert()
            Case MyMode.EditDetailInput
                SubDataUpdate()
            Case MyMode.DeleteDetailInput
                SubDataDelete()
        End Select

    End Sub

    '----------------------------------------------------------
    ' F6：入力Clear(ボタンクリックは親クラスから)
    '----------------------------------------------------------
    Protected Overrides Sub SubF6Syori()

        ' Clearing input is a full reset through SubModeInit, not a field-by-field clear.
        SubModeInit()

    End Sub
    '----------------------------------------------------------
    ' F7：新規登録(ボタンクリックは親クラスから)
    '----------------------------------------------------------
    Protected Overrides Sub SubF7Syori()

        SetAddHeaderMode()

    End Sub
    '----------------------------------------------------------
    ' F8：修正(ボタンクリックは親クラスから)
    '----------------------------------------------------------
    Protected Overrides Sub SubF8Syori()

        ' F8 and F9 share SetEditHeaderMode and differ only in the key-input mode they pass in.
        SetEditHeaderMode(MyMode.EditKeyInput)

    End Sub
    '----------------------------------------------------------
    ' F9：削除(ボタンクリックは親クラスから)
    '----------------------------------------------------------
    Protected Overrides Sub SubF9Syori()

        SetEditHeaderMode(MyMode.DeleteKeyInput)

    End Sub
    '----------------------------------------------------------
    ' F10：複写(ボタンクリックは親クラスから)
    '----------------------------------------------------------
    Protected Overrides Sub SubF10Syori()

        ' Copying goes straight into an add-detail mode through SetCopyAddDetailMode.
        SetCopyAddDetailMode()

    End Sub
    '----------------------------------------------------------
    ' F11：ヘッダ表示切替(ボタンクリックは親クラスから)
    '----------------------------------------------------------
    Protected Overrides Sub SubF11Syori()
        ' An empty P_ErrMsg means no error; the Finally block shows a message only when the Catch
        ' has filled it.
        Dim P_ErrMsg As String = ""

        Try
            ' ヘッダパネルの表示状態をトグルする。
            HeaderGroup.Visible = Not HeaderGroup.Visible

            '-----------------------------------------------------------------------------------------------
            ' Hdパネルが表示された場合
            '-----------------------------------------------------------------------------------------------
            If HeaderGroup.Visible Then
                Select Case m_Mode
                    ' Mode 0 (not set) and the three key-input modes keep the header at full size.
                    ' Every other mode shrinks it each time it is shown again.
                    Case 0, MyMode.AddKeyInput, MyMode.EditKeyInput, MyMode.DeleteKeyInput   ' 未設定、新規、修正、削除
                        '' 何もしない
                    Case Else
                        ' Hdを縮小する。
                        ShrinkHeaderPanel(P_ErrMsg)
                End Select
                ' Both arguments are Nothing because spd1_Enter reads neither of them. The call
                ' only returns focus to the current cell editor, unless the mouse-down flag is
                ' set.
                spd1_Enter(Nothing, Nothing)
            End If

        Catch ex As Exception
            ' Frame 0 is the currently running method, so the message ends with this handler's
            ' class and method name, under the exception text.
            Dim objStackFrame As StackFrame = New StackTrace().GetFrame(0)
            P_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                       objStackFrame.GetMethod.ReflectedType().ToString & vbCrLf & _
                       objStackFrame.GetMethod.Name
        Finally
            If P_ErrMsg <> "" Then
                MessageBox.Show(P_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

#End Region

#Region "各コントロールのプロパティセット"
    '-----------------------------------------------------------------------------------------------
    ' 機能      : 各コントロールのプロパティセットを行う
    '
    ' 機能説明  : 
    '
    ' 備考      : 
    '-----------------------------------------------------------------------------------------------
    Private Sub SetNrmCtlProperty()

        '伝票番号
        With OrderNoBox
            .Format = gusrEditerCharSet_DenNo.Format
            .ImeMode = gusrEditerCharSet_DenNo.ImeMode
            ' The nine-character limit works together with the format and IME mode copied from the
            ' shared slip-number editor settings.
            .MaxLength = 9              ' 最大桁数
        End With

        '完成品コード
        With txtKanseihinCd
            .Format = gusrEditerCharSet_MstCd.Format
            .ImeMode = gusrEditerCharSet_MstCd.ImeMode
            .MaxLength = 14              ' 最大桁数

        End With

        '納品日
        With txtDenYmd
            '入力可能範囲
            .orgMinValue = "1901/01/01"
            ' Every date box on this form uses the same 1901/01/01 to 2999/12/31 input range.
            .orgMaxValue = "2999/12/31"

        End With

        '担当者
        txtTanCd.MaxLength = 4              ' 最大桁数

        '製造日
        With txtStartYmd
            '入力可能範囲
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With

        '消費期限
        With txtEndYmd
            '入力可能範囲
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With

        'Lot_No
        With txtLotNo
            .Format = gusrEditerCharSet_MstCd.Format
            .ImeMode = gusrEditerCharSet_MstCd.ImeMode
            .MaxLength = 12              ' 最大桁
        End With

        '賞味期限
        With txtSellByYmd
            '入力可能範囲
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"

        End With

        ' 数量
        With txtSur
            .orgMinValue = 0
            .orgMaxValue = 9999999
            ' The 7 passed here matches the seven digits of the 9999999 maximum. The decimal
            ' places come from the global quantity setting, which is also used for the display
            ' format.
            .SetInputFields(7, gKetaSUR_SYOSU_DISP, "")
            Call .SetDisplayFields(gKetaSUR_SYOSU_DISP, ",")
        End With

        ' 重量
        With txtJur
            .orgMinValue = 0.0
            .orgMaxValue = 9999999.0
            ' The weight box mirrors the quantity box: the same 0 to 9999999 range, but decimals
            ' taken from the global weight setting.
            .SetInputFields(7, gKetaJUR_SYOSU_DISP, "")
            .SetDisplayFields(gKetaJUR_SYOSU_DISP, ",")

        End With

        ' 単価
        With txtTanka
            .orgMinValue = 0
            .orgMaxValue = 999999999
            ' The 9 here matches the nine digits of the 999999999 maximum.
            .SetInputFields(9, gKetaTANKA_SYOSU_DISP, "")
            .SetDisplayFields(gKetaTANKA_SYOSU_DISP, ",")

        End With

        txtBikou.MaxLength = 20             ' 最大桁数


        ' The spec label's caption comes from a global value, not from a fixed string.
        lblKikaku_Title.Text = gstrKIKAKU_TITLE
        txtKikaku.MaxLength = 40             ' 最大桁数

        With txtMemo
            .MaxLength = 500             ' 最大桁
            ' Top-left alignment keeps the start of a long memo (up to 500 characters) visible at
            ' the top of the box.
            .ContentAlignment = System.Drawing.ContentAlignment.TopLeft
        End With


        '作業日
        With txtEditorYmd
            '入力可能範囲
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"

        End With

        '-----------------------------------------------------------------------------------------------
        ' DragDropプロパティをTrueに設定
        '-----------------------------------------------------------------------------------------------
        Call InitChildCtrlAllowDrop(New Control() {grpKey})
        ' Drag-and-drop is enabled for the child controls of both the key area and the header
        ' panel, one call for each container.
        Call InitChildCtrlAllowDrop(New Control() {HeaderGroup})

    End Sub

#End Region

#Region "スプレッドの定型設定"
    '-----------------------------------------------------------------------------------------------
    ' 機能      : スプレッドの名前付きスタイル設定
    '
    ' 返り値    :   0   OK
    '             非0   エラー
    '
    ' 機能説明  :
    '
    ' 備考      :
    '-----------------------------------------------------------------------------------------------
    Private Function SpdMakeNamedStyle(ByRef PO_ErrMsg As String) As Integer
        Dim LI_ans As Integer

        ' The result stays -255 unless every style below is registered. Callers therefore get
        ' either 0 or -255, never a per-style code.
        SpdMakeNamedStyle = -255

        Try
            PO_ErrMsg = ""

            'チェックボックスの標準設定
            LI_ans = SpdComm.AddNamedStyle_CheckBox(Spread, C_STYLENAME_CHK, PO_ErrMsg, False, CellHorizontalAlignment.Center, CellVerticalAlignment.Center)
            ' The first failed registration stops the method. Later styles are not created, and
            ' PO_ErrMsg is left as that call set it.
            If LI_ans <> 0 Then Exit Function

            '文字列の標準設定
            LI_ans = SpdComm.AddNamedStyle_Text(Spread, C_STYLENAME_TEXT, PO_ErrMsg, 255, True, CellHorizontalAlignment.Left, CellVerticalAlignment.Center)
            If LI_ans <> 0 Then Exit Function

            '中央揃えの文字列の標準設定
            LI_ans = SpdComm.AddNamedStyle_Text(Spread, C_STYLENAME_TEXT_MID, PO_ErrMsg, 255, True, CellHorizontalAlignment.Center, CellVerticalAlignment.Center)
            If LI_ans <> 0 Then Exit Function


            '右寄せの文字列の標準設定
            LI_ans = SpdComm.AddNamedStyle_Text(Spread, C_STYLENAME_TEXT_RIGHT, PO_ErrMsg, 255, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center)
            If LI_ans <> 0 Then Exit Function

            '日付の標準設定
            LI_ans = SpdComm.AddNamedStyle_DateTime(Spread, C_STYLENAME_YMD, PO_ErrMsg, DateTimeFormat.LongDate, True, CellHorizontalAlignment.Center, CellVerticalAlignment.Center)
            If LI_ans <> 0 Then Exit Function

            '金額の標準設定
            LI_ans = SpdComm.AddNamedStyle_Currency(Spread, C_STYLENAME_KIN, 0, -99999999999.0#, 99999999999.0#, True, PO_ErrMsg, True, True, True _
                                                   , CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.Yes)
            ' The amount style above allows plus or minus 99999999999 with zero decimal places.
            ' The integer styles that follow allow plus or minus 999999999.
            If LI_ans <> 0 Then Exit Function

            '整数の標準設定
            LI_ans = SpdComm.AddNamedStyle_Currency(Spread, C_STYLENAME_INTEGER, 0, -999999999, 999999999, False, PO_ErrMsg, True, True, True _
                                                   , CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.Yes)
            If LI_ans <> 0 Then Exit Function


            '整数(ゼロ非表示)の標準設定
            LI_ans = SpdComm.AddNamedStyle_Currency(Spread, C_STYLENAME_INTEGER_HIDE_ZERO, 0, -999999999, 999999999, False, PO_ErrMsg, False, True, True _
                                                   , CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.No)
            ' The zero-hiding integer style differs from the plain integer style only in the
            ' boolean argument before the alignments and in LeadingZero.No.
            If LI_ans <> 0 Then Exit Function

            '数量の標準設定
            LI_ans = SpdComm.AddNamedStyle_Currency(Spread, C_STYLENAME_SUR, gKetaSUR_SYOSU_DISP, -9999999.0#, 9999999.0#, True, PO_ErrMsg, True, True, True _
                                                    , CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.Yes)
            ' The quantity, weight and price styles take their decimal places from the same
            ' globals as the header boxes, so grid and header show numbers the same way.
            If LI_ans <> 0 Then Exit Function

            '重量の標準設定
            LI_ans = SpdComm.AddNamedStyle_Currency(Spread, C_STYLENAME_JUR, gKetaJUR_SYOSU_DISP, -9999999.0#, 9999999.0#, True, PO_ErrMsg, True, True, True _
                                                     , CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.Yes)
            If LI_ans <> 0 Then Exit Function

            '単価の標準設定
            LI_ans = SpdComm.AddNamedStyle_Currency(Spread, C_STYLENAME_TANKA, gKetaTANKA_SYOSU_DISP, -999999999.0#, 999999999.0#, True, PO_ErrMsg, True, True, True _
                                                     , CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.Yes)
            If LI_ans <> 0 Then Exit Function

            ' This line is reached only when all eleven named styles (checkbox, three text, date,
            ' six numeric) have been added.
            SpdMakeNamedStyle = 0

        Catch ex As Exception
            ' An exception leaves the return value at -255, and the caller receives the built
            ' message in PO_ErrMsg.
            Dim objStackFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        objStackFrame.GetMethod.ReflectedType().ToString & vbCrLf & _
                        objStackFrame.GetMethod.Name
        End Try

    End Function

#End Region

    ''' <summary>
    ''' Handles keys in the floating text editor: F4 opens the description search, Ctrl+F copies a
    ''' field from the record above, and every key left unhandled is passed on to the shared grid
    ''' key handler.
    ''' </summary>
    Private Sub txtEditorStr_Nm_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtEditorStr_Nm.KeyDown
        Dim P_ErrMsg As String = ""
        Dim LI_NewRow As Integer, LI_NewCol As Integer
        Dim LI_ItemIndex As Integer
        Dim LI_NewRowTop As Integer
        Dim LS_muki As String = ""
        Dim LS_hinnm As String = ""
        Dim LS_teki As String = ""

        Try
            ' Finds the first sheet row of the current record block. For example, with DanSuu 2
            ' and m_curRow 5, 5 - (5 Mod 2) = 4.
            LI_NewRowTop = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)

            ' The editor's Tag holds the field index of the cell it is covering. Fld maps that
            ' index to a row offset (Dan) inside the block and a column (Retu).
            Dim wI_Fld = m_SpdInfo.Fld(DirectCast(Me.txtEditorStr_Nm, Control).Tag)
            Dim wB_ReadOnly As Boolean = SpdComm.GetCellState_Editable(spd1_Main, LI_NewRowTop + wI_Fld.Dan, wI_Fld.Retu)

            Select Case e.KeyCode
                Case System.Windows.Forms.Keys.F4
                    ' =============================================
                    ' 【摘要】 : 摘要検索
                    ' 【備考】 : 検索画面でデータ選択された場合にスプレッドの値を変更
                    ' =============================================
                    Select Case CInt(DirectCast(Me.txtEditorStr_Nm, Control).Tag)
                        Case 3
                            ' F4 on field 3 acts only when field 22 of the same record holds
                            ' "A90". Otherwise nothing is done here, and the key goes on to
                            ' FncItiranKeyDown.
                            If SpdComm.GetCellValue_String(spd1_Main, LI_NewRowTop + m_SpdInfo.Fld(22).Dan, m_SpdInfo.Fld(22).Retu) = "A90" Then

                                ' A result of 0 means a row was chosen in the search screen. The
                                ' update button is enabled only when the chosen code differs from
                                ' the one already shown.
                                If FK02.FK02_Search_Tekiyou(Me.txtTekiCd.Text, True) = 0 Then
                                    ' 摘要CDが変わる場合
                                    If txtTekiCd.Text <> FK02.gusrFK02_Tekiyou.TEKI_CD Then
                                        ' 更新ボタン状態セット
                                        ChangeKosinBtnStateToCanUse()
                                    End If

                                    ' The editor is refreshed from the cell first. After that, the
                                    ' two name parts from the search result are joined and written
                                    ' directly into field 3's cell.
                                    EditorUpdateFromCell()
                                    SpdComm.SetCellValue_String(spd1_Main, LI_NewRowTop + m_SpdInfo.Fld(3).Dan, m_SpdInfo.Fld(3).Retu, FK02.gusrFK02_Tekiyou.TEKI_NM1 & FK02.gusrFK02_Tekiyou.TEKI_NM2, True)
                                End If
                                ' The move to the next cell happens even when the search was
                                ' cancelled, as long as no Ctrl, Alt or Shift is held.
                                If Not e.Control AndAlso Not e.Alt AndAlso Not e.Shift Then
                                    ' SENDKEYS入力では不可のための代替
                                    Call CellUpdateFromEditor(Nothing)
                                    SpdComm2.SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, SpdComm2.SearchDirection.NextEditableNoSkip, LI_NewRow, LI_NewCol)

                                    ' When no other editable cell is found, the method exits
                                    ' before FncItiranKeyDown. The Finally block still runs but
                                    ' shows nothing.
                                    If LI_NewRow = m_curRow AndAlso LI_NewCol = m_curCol Then
                                        Exit Sub    ' セル移動なし
                                    End If

                                    ' Marking the key handled stops the grid key handler below
                                    ' from acting on the same F4.
                                    e.Handled = True
                                    Call HideEditor(True)
                                    spd1_Main.SetActiveCell(LI_NewRow, LI_NewCol)
                                    Call ShowEditor(LI_NewRow, LI_NewCol, True, True)
                                End If
                            End If

                    End Select

                Case System.Windows.Forms.Keys.Delete, System.Windows.Forms.Keys.Back
                    LI_ItemIndex = DirectCast(Me.txtEditorStr_Nm, Control).Tag

                Case System.Windows.Forms.Keys.F
                    ' =============================================
                    ' 【摘要】 : ひとつ上の行の転記
                    ' =============================================
                    If e.Control AndAlso Not e.Alt AndAlso Not e.Shift = True AndAlso LI_NewRowTop >= m_SpdInfo.DanSuu Then
                        LI_ItemIndex = DirectCast(Me.txtEditorStr_Nm, Control).Tag
                        Select Case LI_ItemIndex
                            Case 3  '　摘要
                                e.Handled = True

                                Dim wI_Fld_Teki = m_SpdInfo.Fld(3)
                                ' The same field one record up is at top - DanSuu + Dan. For
                                ' example, top 4, DanSuu 2 and Dan 1 read sheet row 3.
                                LS_teki = SpdComm.GetCellValue_String(spd1_Main, LI_NewRowTop - m_SpdInfo.DanSuu + wI_Fld_Teki.Dan, wI_Fld_Teki.Retu)

                                txtEditorStr_Nm.Text = LS_teki
                                ' The editor is flagged as modified only around the write-back and
                                ' is cleared again right after, so the copied text is committed to
                                ' the cell.
                                txtEditorStr_Nm.Modified = True
                                Call CellUpdateFromEditor(Nothing)

                                txtEditorStr_Nm.Modified = False
                            Case 4
                                e.Handled = True

                                Dim wI_Fld_Muki = m_SpdInfo.Fld(4)
                                LS_muki = SpdComm.GetCellValue_String(spd1_Main, LI_NewRowTop - m_SpdInfo.DanSuu + wI_Fld_Muki.Dan, wI_Fld_Muki.Retu)

                                txtEditorStr_Nm.Text = LS_muki
                                txtEditorStr_Nm.Modified = True
                                Call CellUpdateFromEditor(Nothing)

                                txtEditorStr_Nm.Modified = False
                            ' Fields 18 and 19 use the same copy-from-above steps as fields 3 and
                            ' 4.
                            Case 18

                                e.Handled = True

                                Dim wI_Fld_Muki = m_SpdInfo.Fld(18)
                                LS_hinnm = SpdComm.GetCellValue_String(spd1_Main, LI_NewRowTop - m_SpdInfo.DanSuu + wI_Fld_Muki.Dan, wI_Fld_Muki.Retu)

                                txtEditorStr_Nm.Text = LS_hinnm
                                txtEditorStr_Nm.Modified = True
                                Call CellUpdateFromEditor(Nothing)

                                txtEditorStr_Nm.Modified = False

                            Case 19

                                e.Handled = True

                                Dim wI_Fld_Muki = m_SpdInfo.Fld(19)
                                LS_hinnm = SpdComm.GetCellValue_String(spd1_Main, LI_NewRowTop - m_SpdInfo.DanSuu + wI_Fld_Muki.Dan, wI_Fld_Muki.Retu)

                                txtEditorStr_Nm.Text = LS_hinnm
                                txtEditorStr_Nm.Modified = True
                                Call CellUpdateFromEditor(Nothing)

                                txtEditorStr_Nm.Modified = False

                        End Select

                    End If

            End Select

            ' Keys not consumed above, including F4 on other fields and plain F, go to
            ' FncItiranKeyDown, the same handler spd1_KeyDown uses.
            If e.Handled = False Then
                ' 用件(スプレッド)キー処理
                Call FncItiranKeyDown(sender, e)
            End If

        Catch ex As Exception
            Dim objStackFrame As StackFrame = New StackTrace().GetFrame(0)
            P_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                       objStackFrame.GetMethod.ReflectedType().ToString & vbCrLf & _
                       objStackFrame.GetMethod.Name
        Finally
            If P_ErrMsg <> "" Then
                MessageBox.Show(P_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Handles both KeyDown and KeyDownArrow of the numeric editor. It adjusts the sign setting for
    ''' some fields and then passes the key on to the shared grid key handler.
    ''' </summary>
    Private Sub txtEditorNum_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtEditorNum.KeyDown, txtEditorNum.KeyDownArrow
        Dim P_ErrMsg As String = ""
        Dim LI_ItemIndex As Integer
        Dim LI_NewRowTop As Integer

        Try

            LI_NewRowTop = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)
            Select Case e.KeyCode
                Case System.Windows.Forms.Keys.Back, System.Windows.Forms.Keys.Delete
                    With txtEditorNum
                        ' 全選択状態の場合
                        If .SelectedText = .Text Then
                            LI_ItemIndex = DirectCast(Me.txtEditorNum, Control).Tag
                            Select Case LI_ItemIndex
                                Case 11 '数量
                                    'nop
                                Case 12, 15, 16, 17  '重量,単価、消費税、金額
                                    ' Clearing a weight, price, tax or amount field resets its
                                    ' sign to Unsigned. Quantity (11) and all other fields keep
                                    ' their current sign setting.
                                    If .ValueSign <> ValueSignControl.Unsigned Then .ValueSign = ValueSignControl.Unsigned
                                Case Else
                                    'nop
                            End Select
                        End If

                    End With

                Case System.Windows.Forms.Keys.Add, System.Windows.Forms.Keys.Oemplus
                    With txtEditorNum

                        Dim wI_ItemIndex As Integer = DirectCast(Me.txtEditorNum, Control).Tag
                        Select Case wI_ItemIndex
                            Case 12, 15, 16, 17  ' 重量,単価、消費税、金額
                                ' A plus key sets the same fields back to Unsigned. The key is not
                                ' marked handled, so it still reaches FncItiranKeyDown.
                                If .ValueSign <> ValueSignControl.Unsigned Then .ValueSign = ValueSignControl.Unsigned
                            Case 11
                                '数量 何もしない
                        End Select
                    End With

                Case System.Windows.Forms.Keys.F4, System.Windows.Forms.Keys.Space
                    LI_ItemIndex = DirectCast(Me.txtEditorNum, Control).Tag
            End Select

            ' Nothing in this method sets e.Handled, so every key also goes on to the shared grid
            ' handler.
            If e.Handled = False Then
                ' 用件(スプレッド)キー処理
                Call FncItiranKeyDown(sender, e)
            End If

        Catch ex As Exception
            Dim objStackFrame As StackFrame = New StackTrace().GetFrame(0)
            P_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                       objStackFrame.GetMethod.ReflectedType().ToString & vbCrLf & _
                       objStackFrame.GetMethod.Name

        Finally
            If P_ErrMsg <> "" Then
                MessageBox.Show(P_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' A full-width space toggles the unit combo's drop-down instead of being typed. Only
    ''' cboEditor_Tani is wired to this handler, and the sender is cast to Ctl_GcColorCombo.
    ''' </summary>
    Private Sub cboEditableType_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles cboEditor_Tani.KeyPress
        If CStr(e.KeyChar) = CStr("　") Then
            e.Handled = True
            With DirectCast(sender, Ctl_GcColorCombo)
                .DroppedDown = Not .DroppedDown
            End With
        End If
    End Sub

    Private Sub spd1_ButtonClicked(sender As Object, e As EditorNotifyEventArgs) Handles Spread.ButtonClicked
        Dim LI_Dan As Integer
        Dim LI_Retu As Integer

        ' GetSpdFldIdx turns the clicked sheet row and column into the two field indexes that the
        ' Select below tests.
        Call SpdComm2.GetSpdFldIdx(m_SpdInfo, e.Row, e.Column, LI_Dan, LI_Retu)

        Select Case LI_Dan
            Case 0
                ' =============================================
                ' 【摘要】 : 削除チェックボックス
                ' =============================================
                Call SpdInput_On_DelChk(LI_Retu)

                ' 更新ボタン状態セット
                ChangeKosinBtnStateToCanUse()

            ' A button in field 20 only enables the update button. Buttons in other fields are
            ' ignored.
            Case 20
                ChangeKosinBtnStateToCanUse()

        End Select

    End Sub

    Private Sub spd1_CellClick(sender As Object, e As CellClickEventArgs) Handles Spread.CellClick
        Dim P_ErrMsg As String = ""
        Dim LI_retu As Integer

        Try
            ' The row menu opens only for a right-click on a row header while the screen permits
            ' editing.
            If e.RowHeader AndAlso e.Button = System.Windows.Forms.MouseButtons.Right AndAlso m_GamenKyoka.EditValue = True Then
                ' 右クリック時
                LI_retu = ChangeMenuEnabled(e.Row, P_ErrMsg)
                ' A nonzero result from ChangeMenuEnabled stops the menu from opening. Any message
                ' it put in P_ErrMsg is still shown by the Finally block.
                If LI_retu <> 0 Then
                    Exit Sub    ' 何もしない
                End If
                ' The menu opens at the click point, using coordinates relative to the Spread
                ' control.
                mnuSpd.Show(Me.Spread, e.X, e.Y)
            End If

        Catch ex As Exception
            Dim objStackFrame As StackFrame = New StackTrace().GetFrame(0)
            P_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                       objStackFrame.GetMethod.ReflectedType().ToString & vbCrLf &
                       objStackFrame.GetMethod.Name
        Finally
            If P_ErrMsg <> "" Then
                MessageBox.Show(P_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    Private Sub spd1_EnabledChanged(sender As Object, e As EventArgs) Handles Spread.EnabledChanged
        '行番号ラベル色
        With lblLineNo
            If Spread.Enabled Then
                .BackColor = gcolorLabelBack
            Else
                ' While the grid is disabled, the row-number label takes the column header's
                ' color, so it looks inactive together with the grid.
                .BackColor = spd1_Main.ColumnHeader.Cells(0, 0).BackColor
            End If
        End With

    End Sub

    Private Sub spd1_Enter(sender As Object, e As EventArgs) Handles Spread.Enter
        ' Focus is moved to the floating editor only when it is visible and enabled, and only if
        ' the mouse-down flag is not set.
        If Not m_SpdMouseDownFlg AndAlso m_curEditor IsNot Nothing Then
            If m_curEditor.Visible AndAlso m_curEditor.Enabled Then
                m_curEditor.Focus()
            End If
        End If
        ' The flag is cleared after every Enter, so only the Enter that comes right after a mouse
        ' press skips the focus move.
        m_SpdMouseDownFlg = False
    End Sub

    Private Sub spd1_EnterCell(sender As Object, e As EnterCellEventArgs) Handles Spread.EnterCell
        m_SpdMouseDownFlg = False
        ' The floating editor follows the active cell: it is shown again on every cell entry and
        ' hidden on every cell exit.
        Call ShowEditor(e.Row, e.Column, True, False)
    End Sub

    Private Sub spd1_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Spread.KeyDown
        FncItiranKeyDown(sender, e)
    End Sub

    Private Sub spd1_LeaveCell(sender As Object, e As LeaveCellEventArgs) Handles Spread.LeaveCell
        m_SpdMouseDownFlg = False
        ' Passing True to HideEditor on each cell exit matches the pattern used in the F4 and
        ' row-menu handlers.
        Call HideEditor(True)
    End Sub

    Private Sub spd1_LeftChange(sender As Object, e As LeftChangeEventArgs) Handles Spread.LeftChange
        ' Cells in frozen columns do not scroll sideways, so the editor is resized only when the
        ' current column is outside the frozen area.
        If m_curEditor IsNot Nothing AndAlso Not m_curCol < spd1_Main.FrozenColumnCount Then
            Call ResizeEditor()
        End If
    End Sub

    Private Sub spd1_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Spread.MouseDown
        m_SpdMouseDownFlg = True
    End Sub

    Private Sub spd1_TopChange(sender As Object, e As TopChangeEventArgs) Handles Spread.TopChange
        ' The vertical version of the same rule: frozen rows stay in place while scrolling, so
        ' their editor is left as it is.
        If m_curEditor IsNot Nothing AndAlso Not m_curRow < spd1_Main.FrozenRowCount Then
            Call ResizeEditor()
        End If
    End Sub

    Private Sub pnlBd_Spd_Leave(sender As Object, e As System.EventArgs) Handles pnlBd_Spd.Leave
        ' The active control is passed in when focus leaves the grid panel, so the editor's
        ' pending value is written back to its cell.
        Call CellUpdateFromEditor(Me.ActiveControl)
    End Sub

    Private Sub mnuRowIns_Click(sender As Object, e As EventArgs) Handles mnuRowIns.Click
        Dim P_ErrMsg As String = ""
        Dim LI_SpdTop As Integer

        Try
            ' Inserts at the top of the current block, so the new record appears above the current
            ' one, not between its sheet rows.
            LI_SpdTop = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)

            Call SpdAddNewRow(LI_SpdTop)
            ' Rows are renumbered after the insert so the row numbers stay in sequence.
            Call SpdReNumber()

            Call HideEditor(True)
            With m_SpdInfo.Fld(2)
                ' The editor reopens on field 2 of the newly inserted block.
                Call ShowEditor(LI_SpdTop + .Dan, .Retu, True, False)
            End With
            ' Totals are recomputed with -1 because a whole record was added.
            Call RefreshTotal(-1)
            ' 更新ボタン状態セット
            ChangeKosinBtnStateToCanUse()

        Catch ex As Exception
            Dim objStackFrame As StackFrame = New StackTrace().GetFrame(0)
            P_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                       objStackFrame.GetMethod.ReflectedType().ToString & vbCrLf &
                       objStackFrame.GetMethod.Name
        Finally
            If P_ErrMsg <> "" Then
                MessageBox.Show(P_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    Private Sub mnuRowUp_Click(sender As Object, e As EventArgs) Handles mnuRowUp.Click
        Dim P_ErrMsg As String = ""
        Dim LI_SpdTop As Integer

        Try
            LI_SpdTop = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)
            ' Swaps the DanSuu sheet rows of the current block with those of the block above. For
            ' example, with DanSuu 2 and m_curRow 5, rows 4 and 5 are exchanged with rows 2 and 3.
            spd1_Main.SwapRange(LI_SpdTop, -1, LI_SpdTop - m_SpdInfo.DanSuu, -1, m_SpdInfo.DanSuu, -1, False)
            Call SpdReNumber()

            Call HideEditor(True)
            ' The editor reopens DanSuu rows higher in the same column, so it follows the moved
            ' record: row 5 becomes row 3.
            Call ShowEditor(m_curRow - m_SpdInfo.DanSuu, m_curCol, True, False)
            ' 更新ボタン状態セット
            ChangeKosinBtnStateToCanUse()

        Catch ex As Exception
            Dim objStackFrame As StackFrame = New StackTrace().GetFrame(0)
            P_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                       objStackFrame.GetMethod.ReflectedType().ToString & vbCrLf &
                       objStackFrame.GetMethod.Name
        Finally
            If P_ErrMsg <> "" Then
                MessageBox.Show(P_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    Private Sub mnuRowDown_Click(sender As Object, e As EventArgs) Handles mnuRowDown.Click
        Dim P_ErrMsg As String = ""
        Dim LI_SpdTop As Integer

        Try
            LI_SpdTop = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)
            ' Mirrors the move up. With DanSuu 2 and m_curRow 5, rows 4 and 5 are exchanged with
            ' rows 6 and 7, and the editor then follows to row 7.
            spd1_Main.SwapRange(LI_SpdTop, -1, LI_SpdTop + m_SpdInfo.DanSuu, -1, m_SpdInfo.DanSuu, -1, False)
            Call SpdReNumber()

            Call HideEditor(True)
            Call ShowEditor(m_curRow + m_SpdInfo.DanSuu, m_curCol, True, False)
            ' 更新ボタン状態セット
            ChangeKosinBtnStateToCanUse()

        Catch ex As Exception
            Dim objStackFrame As StackFrame = New StackTrace().GetFrame(0)
            P_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                       objStackFrame.GetMethod.ReflectedType().ToString & vbCrLf &
                       objStackFrame.GetMethod.Name
        Finally
            If P_ErrMsg <> "" Then
                MessageBox.Show(P_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    Private Sub mnuHint_Click(sender As Object, e As EventArgs) Handles mnuHint.Click
        ' Only shows help text for the detail grid and changes nothing on the form.
        MessageBox.Show(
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
            "  　行ヘッダを右クリック→行を下に移動 で、行ごと下に移動できます。", "明細の入力ヒント", MessageBoxButtons.OK, MessageBoxIcon.None)

    End Sub

End Class
