' Manages per-row state and helper UI for spdMaster, with m_curSht choosing among the
' SheetKind.Jigyou, Buka and Tanto variants in each dispatcher. SetLineBackColor and the SpdAddRow
' functions style a row and then hand it to the matching SetSpdCellLock routine. The ShowSetumei
' routines fill lblSetumei with help text for the focused column or button. The SetItiranCboList
' routines refill the shared cboItiranCombo and record the cell in m_curRow/m_curCol. Key handling
' sends the inline edit controls' keys to FncItiranKeyDown and moves Tab from them to the control
' after spdMaster; every Try block reports errors through strMsg in its Finally.
Option Explicit On
Imports FarPoint.Win.Spread

Partial Public Class StaffMasterForm
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Restyles one row from its delete checkbox in column m_delCol, so it must run again after
    ''' that checkbox changes.
    ''' </summary>
    Private Sub SetLineBackColor(ByVal PI_Row As Integer)
        Dim strMsg As String = ""

        Try

            With spdMaster.ActiveSheet

                ' When checked, every column right of m_delCol gets UnEditable_Skip and the
                ' deleted-row color, while the checkbox keeps its state and color so the mark can
                ' still be removed.
                If CBool(.Cells(PI_Row, m_delCol).Value) = True Then  '削除フラグON
                    'スキップ以降を非活性にする
                    Call SpdComm.SetCellState(spdMaster.ActiveSheet, PI_Row, m_delCol + 1, PI_Row, .ColumnCount - 1, SpdComm.genmCellState.UnEditable_Skip)

                    '行全体を背景色に（削除チェックボックスは白）
                    .Cells(PI_Row, m_delCol + 1, PI_Row, .ColumnCount - 1).BackColor = SpdComm.spdDeathRowBackColor
                    .RowHeader.Rows(PI_Row).BackColor = FK01.gcolorChangeRow          'カレント行は灰色ー（共通処理）
                Else
                    ' When unchecked, the sheet's own lock routine is applied to this single row,
                    ' with start and end both PI_Row; a negative result ends the Sub, but the
                    ' Finally still runs.
                    Select Case m_curSht
                        Case SheetKind.Jigyou
                            If SetSpdCellLockJigyou(PI_Row, PI_Row, strMsg) < 0 Then Exit Sub
                        Case SheetKind.Buka
                            If SetSpdCellLockBuka(PI_Row, PI_Row, strMsg) < 0 Then Exit Sub
                        Case SheetKind.Tanto
                            If SetSpdCellLockTanto(PI_Row, PI_Row, strMsg) < 0 Then Exit Sub

                            ' Only on Tanto rows, a login other than "9999" editing a row whose
                            ' column 4 differs from the login gets columns 9 and 12 locked. Both
                            ' sides are trimmed, so login "0012" on row "0012 " keeps them
                            ' editable, while on row "0030" they are locked.
                            If FK01.gstrInpMan.Trim <> "9999" Then                    'ログインが管理者ではない場合
                                If FK01.gstrInpMan.Trim <> .Cells(PI_Row, 4).Text.Trim Then     'コードが自分の担当者コードではない場合
                                    'パスワードとメールパスワードは変更できないように
                                    Call SpdComm.SetCellState(spdMaster.ActiveSheet, PI_Row, 9, PI_Row, 9, SpdComm.genmCellState.UnEditable_Skip)
                                    Call SpdComm.SetCellState(spdMaster.ActiveSheet, PI_Row, 12, PI_Row, 12, SpdComm.genmCellState.UnEditable_Skip)
                                End If
                            End If
                        ' Any other m_curSht value leaves an unchecked row untouched.
                        Case Else

                    End Select

                End If

            End With

        Catch ex As Exception
            ' Frame 0 of a StackTrace built here is this method, so the message ends with this
            ' class and method name.
            Dim st As New StackTrace()
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally
            ' The Finally shows the box only when strMsg is non-empty, which also covers an early
            ' Exit Sub after a lock routine filled the message.
            If strMsg <> "" Then MessageBox.Show(strMsg, "担当者登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub
    '---------------------------------------------------------------------------------------
    '　Module Name : 行追加処理(事業所)
    '---------------------------------------------------------------------------------------
    Private Function SpdAddRowJigyou() As Integer
        Dim strMsg As String = ""       'エラーメッセージ
        Dim intRow As Integer

        ' -255 stays the result on every path that misses the final assignment, including an
        ' exception or a failed lock call.
        SpdAddRowJigyou = -255

        Try

            ' Without add permission the function returns 0 and adds nothing, so the caller cannot
            ' tell this case from a real add by the result alone.
            If m_kengenAdd = False Then
                SpdAddRowJigyou = 0
                Exit Function
            End If

            With spdMaster.ActiveSheet

                ' Inserting at index RowCount appends after the last row, so the new row's index
                ' is RowCount - 1.
                .AddRows(spdMaster.ActiveSheet.RowCount, 1)
                intRow = .RowCount - 1

                .Cells(intRow, 1).StyleName = C_STYLENAME_DELCHK

                ' The text style covers columns 2 to the last; the integer style for column 19 is
                ' set afterwards, because doing it first would let this range assignment overwrite
                ' it.
                .Cells(intRow, 2, intRow, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                .Cells(intRow, 19).StyleName = C_STYLENAME_INTEGER

                ' The update count of a new row starts at "0".
                .Cells(intRow, 19).Text = "0"       '更新回数

                ' If the lock routine fails, the function exits with -255 and the added row stays
                ' in the sheet.
                If SetSpdCellLockJigyou(intRow, intRow, strMsg) < 0 Then Exit Function

            End With

            SpdAddRowJigyou = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally
            If strMsg <> "" Then MessageBox.Show(strMsg, "担当者登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Function

    Private Function SpdAddRowBuka() As Integer
        Dim strMsg As String = ""       'エラーメッセージ
        Dim intRow As Integer

        ' Same -255/0 result rules as SpdAddRowJigyou.
        SpdAddRowBuka = -255

        Try

            If m_kengenAdd = False Then
                SpdAddRowBuka = 0
                Exit Function
            End If

            With spdMaster.ActiveSheet

                .AddRows(spdMaster.ActiveSheet.RowCount, 1)
                intRow = .RowCount - 1

                .Cells(intRow, 1).StyleName = C_STYLENAME_DELCHK

                .Cells(intRow, 2, intRow, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                ' Columns 14 and 8 to 10 are overridden after the range-wide text style, for the
                ' same ordering reason.
                .Cells(intRow, 14).StyleName = C_STYLENAME_INTEGER
                .Cells(intRow, 8).StyleName = C_STYLENAME_TEXT_RIGHT
                .Cells(intRow, 9).StyleName = C_STYLENAME_TEXT_RIGHT
                .Cells(intRow, 10).StyleName = C_STYLENAME_TEXT_RIGHT

                ' A new row takes the Code and Remark of element 0 of m_jgData; if no element 0
                ' exists, the access throws and the row remains with the error shown and -255
                ' returned.
                .Cells(intRow, 2).Text = m_jgData(0).Code
                .Cells(intRow, 3).Text = m_jgData(0).Remark

                .Cells(intRow, 14).Text = "0"       '更新回数

                If SetSpdCellLockBuka(intRow, intRow, strMsg) < 0 Then Exit Function

            End With

            SpdAddRowBuka = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally
            If strMsg <> "" Then MessageBox.Show(strMsg, "担当者登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Function

    Private Function SpdAddRowTanto() As Integer
        Dim strMsg As String = ""       'エラーメッセージ
        Dim intRow As Integer

        SpdAddRowTanto = -255

        Try

            If m_kengenAdd = False Then
                SpdAddRowTanto = 0
                Exit Function
            End If

            With spdMaster.ActiveSheet

                ' Same append-at-end pattern as the other add routines; column 18 is the integer
                ' update count here.
                .AddRows(.RowCount, 1)
                intRow = .RowCount - 1

                .Cells(intRow, 1).StyleName = C_STYLENAME_DELCHK
                .Cells(intRow, 2, intRow, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                .Cells(intRow, 18).StyleName = C_STYLENAME_INTEGER

                ' Defaults come from element 0 of m_bkData, with the same failure case as m_jgData
                ' in SpdAddRowBuka.
                .Cells(intRow, 2).Text = m_bkData(0).Code
                .Cells(intRow, 3).Text = m_bkData(0).Remark

                ' Column 13 holds the value "1" and column 14 holds its display name from
                ' m_listSiyoKbn. SetItiranCboListTanto later fills the combo for column 14 from
                ' the same list and reads column 13 for the current value.
                Dim wk As String = CStr(1)
                .Cells(intRow, 13).Text = wk
                .Cells(intRow, 14).Text = MstDef.GetValListNm(m_listSiyoKbn, wk)

                .Cells(intRow, 18).Text = "0"       '更新回数

                If SetSpdCellLockTanto(intRow, intRow, strMsg) < 0 Then Exit Function

            End With

            SpdAddRowTanto = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally
            If strMsg <> "" Then MessageBox.Show(strMsg, "担当者登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Function

    ''' <summary>
    ''' A sheet kind outside the three cases leaves lblSetumei unchanged.
    ''' </summary>
    Private Sub ShowSetumei(ByVal PI_Row As Integer, ByVal PI_Col As Integer)
        Select Case m_curSht
            Case SheetKind.Jigyou
                Call ShowSetumeiJigyou(PI_Row, PI_Col)
            Case SheetKind.Buka
                Call ShowSetumeiBuka(PI_Row, PI_Col)
            Case SheetKind.Tanto
                Call ShowSetumeiTanto(PI_Row, PI_Col)
        End Select
    End Sub
    Private Sub ShowSetumeiJigyou(ByVal PI_Row As Integer, ByVal PI_Col As Integer)

        Select Case PI_Col
            Case 1
                lblSetumei.Text = "【削除】この行を削除する場合はチェックをつけてください"
            Case 2
                lblSetumei.Text = "【事業所ｺｰﾄﾞ】必須入力です。新規登録時のみ半角英数字" & Me.txtItiranCd.MaxLength & "文字まで指定できます。登録後の変更はできません"
            Case 3
                ' VB's / is floating division, so MaxLength 40 shows "全角20文字、半角40"; an odd value
                ' such as 41 would show "20.5".
                lblSetumei.Text = "【事業所名】必須入力です。全角" & Me.txtItiranNm.MaxLength / 2 & "文字、半角" & Me.txtItiranNm.MaxLength & "文字まで指定できます"
            Case 4
                lblSetumei.Text = "【事業所略名】必須入力です。全角" & Me.txtItiranRm.MaxLength / 2 & "文字、半角" & Me.txtItiranRm.MaxLength & "文字まで指定できます"
            Case 5, 6, 7
                lblSetumei.Text = "【文書印字】見積書、納品書などの会社住所や連絡先部分に出力します。全角" & Me.txtItiranStr.MaxLength / 2 & "文字、半角" & Me.txtItiranStr.MaxLength & "文字まで指定できます"
            ' Columns 8 through 15 inclusive share one text.
            Case 8 To 15
                lblSetumei.Text = "【請求書印字口座】請求書に印字する口座を最大４つまで指定できます。口座は口座登録から追加・変更できます"
            Case 16
                lblSetumei.Text = "【登録日時】登録日時です"
            Case 17
                lblSetumei.Text = "【更新日時】最終更新日時です"
            Case 18
                lblSetumei.Text = "【登録担当者】このデータを登録した担当者のコードです"
            Case 19
                lblSetumei.Text = "【更新回数】更新された回数です"
            Case Else
                lblSetumei.Text = ""
        End Select

    End Sub
    Private Sub ShowSetumeiBuka(ByVal PI_Row As Integer, ByVal PI_Col As Integer)

        Select Case PI_Col
            Case 1
                lblSetumei.Text = "【削除】この行を削除する場合はチェックをつけてください"
            ' Column 2 has no case here, so it falls through to Case Else and clears the label.
            Case 3
                lblSetumei.Text = "【事業所】必須入力です。部課が属する事業所を設定してください。"
            Case 4
                lblSetumei.Text = "【部課ｺｰﾄﾞ】必須入力です。新規登録時のみ半角英数字" & Me.txtItiranCd.MaxLength & "文字まで指定できます。登録後の変更はできません"
            Case 5
                lblSetumei.Text = "【部課名】必須入力です。全角" & Me.txtItiranNm.MaxLength / 2 & "文字、半角" & Me.txtItiranNm.MaxLength & "文字まで指定できます"
            Case 6
                lblSetumei.Text = "【部課y略名】必須入力です。全角" & Me.txtItiranRm.MaxLength / 2 & "文字、半角" & Me.txtItiranRm.MaxLength & "文字まで指定できます"
            Case 7
                lblSetumei.Text = "【弥生部門】弥生会計に転記する際の部門です。全角" & Me.txtItiranYayoiBmn.MaxLength / 2 & "文字、半角" & Me.txtItiranYayoiBmn.MaxLength & "文字まで指定できます"
            Case 8
                lblSetumei.Text = "【奉行部門】勘定奉行に転記する際の部門です。数字" & Me.txtItiranBugyoBmn.MaxLength & "文字まで指定できます"
            Case 9
                lblSetumei.Text = "【奉行部門】勘定奉行iに転記する際の部門です。数字" & Me.txtItiranBugyoBmn_i.MaxLength & "文字まで指定できます"
            Case 10
                lblSetumei.Text = "【大蔵大臣部門】大蔵大臣に転記する際の部門です。数字" & Me.txtItiranDaijinBmn.MaxLength & "文字まで指定できます"
            Case 11
                lblSetumei.Text = "【登録日時】登録日時です"
            Case 12
                lblSetumei.Text = "【更新日時】最終更新日時です"
            Case 13
                lblSetumei.Text = "【登録担当者】このデータを登録した担当者のコードです"
            Case 14
                lblSetumei.Text = "【更新回数】更新された回数です"
            Case Else
                lblSetumei.Text = ""
        End Select

    End Sub
    Private Sub ShowSetumeiTanto(ByVal PI_Row As Integer, ByVal PI_Col As Integer)

        Select Case PI_Col
            Case 1
                lblSetumei.Text = "【削除】この行を削除する場合はチェックをつけてください。9999（管理者）とログイン中の担当者は削除できません"
            Case 2, 3
                lblSetumei.Text = "【部課】必須入力です。担当者が属する部課を設定してください。"
            Case 4
                lblSetumei.Text = "【担当者ｺｰﾄﾞ】必須入力です。新規登録時のみ半角英数字" & Me.txtItiranCd.MaxLength & "文字まで指定できます。登録後の変更はできません"
            Case 5
                lblSetumei.Text = "【担当者名】必須入力です。全角" & Me.txtItiranNm.MaxLength / 2 & "文字、半角" & Me.txtItiranNm.MaxLength & "文字まで指定できます"
            Case 6
                lblSetumei.Text = "【担当者略名】必須入力です。全角" & Me.txtItiranRm.MaxLength / 2 & "文字、半角" & Me.txtItiranRm.MaxLength & "文字まで指定できます"
            Case 7
                lblSetumei.Text = "【英字表記】半角" & Me.txtItiranAlpha.MaxLength & "文字まで指定できます。海外向け文書に出力します。"
            Case 8
                lblSetumei.Text = "【サイン画像ファイル名】海外文書のサイン画像のファイル名を指定します。サイン画像はimgフォルダにおいてください。"
            Case 9
                lblSetumei.Text = "【パスワード】ログイン時に指定するパスワードです。半角英数字" & Me.txtItiranTanPass.MaxLength & "文字まで指定できます"
            Case 10
                lblSetumei.Text = "【ﾒｰﾙｱﾄﾞﾚｽ】半角英数字" & Me.txtItiranStr.MaxLength & "文字まで指定できます"
            Case 11
                lblSetumei.Text = "【ﾒｰﾙｱｶｳﾝﾄ】半角英数字" & Me.txtItiranStr.MaxLength & "文字まで指定できます"
            Case 12
                ' Column 12's limit is the literal 100, not a control's MaxLength; column 13 has
                ' no case and clears the label.
                lblSetumei.Text = "【ﾒｰﾙﾊﾟｽﾜｰﾄﾞ】半角英数字" & 100 & "文字まで指定できます"
            Case 14
                lblSetumei.Text = "【使用区分】「使用しない」にすると伝票入力時や検索時に表示されません"
            Case 15
                lblSetumei.Text = "【登録日時】登録日時です"
            Case 16
                lblSetumei.Text = "【更新日時】最終更新日時です"
            Case 17
                lblSetumei.Text = "【登録担当者】このデータを登録した担当者のコードです"
            Case 18
                lblSetumei.Text = "【更新回数】更新された回数です"
            Case Else
                lblSetumei.Text = ""
        End Select

    End Sub

    ''' <summary>
    ''' Dispatches on the control's Name string, so a renamed control falls into Case Else and
    ''' blanks the label.
    ''' </summary>
    Private Sub btnF5_Enter(sender As Object, e As EventArgs) Handles btnF5.Enter, btnF6.Enter, btnF7.Enter, btnF8.Enter, btnF9.Enter,
         btnF10.Enter, btnF11.Enter, btnF12.Enter, radTaisyo1.Enter, radTaisyo2.Enter, radTaisyo3.Enter
        Select Case CType(sender, Control).Name
            Case "btnF5"
                Me.lblSetumei.Text = "【登録】入力内容を保存します"
            Case "btnF6"
                Me.lblSetumei.Text = "【取消】入力内容を破棄して初期表示に戻ります"
            Case "btnF7"
                Me.lblSetumei.Text = ""
            Case "btnF8"
                Me.lblSetumei.Text = "【対象変更】表示対象を変更します"
            Case "btnF9"
                Me.lblSetumei.Text = ""
            Case "btnF10"
                Me.lblSetumei.Text = "【エクセル】画面上のデータをエクセルに出力します"
            Case "btnF11"
                Me.lblSetumei.Text = ""
            Case "btnF12"
                Me.lblSetumei.Text = "【終了】入力/変更内容を破棄してこの画面を終了します"
            Case "radTaisyo1", "radTaisyo2", "radTaisyo3"
                With CType(sender, RadioButton)
                    ' The radio button's Text is used twice; for example, Text "X" gives
                    ' "【X】Xを編集します".
                    Me.lblSetumei.Text = "【" & .Text & "】" & .Text & "を編集します"
                End With
            Case Else
                Me.lblSetumei.Text = ""
        End Select

    End Sub

    ''' <summary>
    ''' Fills cboItiranCombo for a Buka cell; only column 3 has entries, so any other column leaves
    ''' the combo empty.
    ''' </summary>
    Private Sub SetItiranCboListBuka(PI_Row As Integer, PI_Col As Integer)
        Dim strMsg As String = ""

        Dim wkData As List(Of MstDef.gtypValList) = Nothing
        Dim i As Integer

        Try

            ' The target cell is stored in the shared m_curCol/m_curRow fields, and the Select
            ' below reads m_curCol.
            m_curCol = PI_Col
            m_curRow = PI_Row

            Me.cboItiranCombo.Items.Clear()

            Select Case m_curCol
                Case 3  '事業所
                    For i = 0 To _officeCombo.Items.Count - 1
                        With cboItiranCombo
                            ' Each entry copies the text of the matching _officeCombo item, and
                            ' its Tag is stored as a string; a Nothing Tag throws and ends up in
                            ' strMsg.
                            .Items.Add(New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem(_officeCombo.Items(i).Text, "", ContentAlignment.MiddleLeft, False, True)))
                            .Items(.Items.Count - 1).Tag = _officeCombo.Items(i).Tag.ToString()
                        End With
                    Next

            End Select

            If wkData IsNot Nothing Then
                For i = 0 To wkData.Count - 1
                    Me.cboItiranCombo.Items.Add(New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem(wkData(i).nm, "", ContentAlignment.MiddleLeft, False, True)))
                    Me.cboItiranCombo.Items(Me.cboItiranCombo.Items.Count - 1).Tag = wkData(i).value
                Next i
            End If

            ' FK04_GetComboSelectIndex gets the filled combo and the text of the column just left
            ' of the clicked one, for example column 2 for column 3, which SpdAddRowBuka seeds
            ' with m_jgData(0).Code.
            Call FK04.FK04_GetComboSelectIndex(Me.cboItiranCombo, Me.spdMaster.ActiveSheet.Cells(PI_Row, PI_Col - 1).Text, True, 0, 0)

        Catch ex As Exception
            Dim st As New StackTrace()
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally
            If strMsg <> "" Then MessageBox.Show(strMsg, "担当者登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    ''' <summary>
    ''' Only column 14 gets a list, m_listSiyoKbn; other columns leave the combo empty.
    ''' </summary>
    Private Sub SetItiranCboListTanto(PI_Row As Integer, PI_Col As Integer)
        Dim strMsg As String = ""

        Dim wkData As List(Of MstDef.gtypValList) = Nothing
        Dim i As Integer

        Try

            m_curCol = PI_Col
            m_curRow = PI_Row

            Me.cboItiranCombo.Items.Clear()

            Select Case m_curCol
                Case 14 '使用区分
                    wkData = m_listSiyoKbn
            End Select

            If wkData IsNot Nothing Then
                For i = 0 To wkData.Count - 1
                    ' Each entry shows nm and keeps value in Tag, the same value-to-name pairing
                    ' that SpdAddRowTanto writes into columns 13 and 14.
                    Me.cboItiranCombo.Items.Add(New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem(wkData(i).nm, "", ContentAlignment.MiddleLeft, False, True)))
                    Me.cboItiranCombo.Items(Me.cboItiranCombo.Items.Count - 1).Tag = wkData(i).value
                Next i
            End If

            ' Column 13 holds the value matching these Tags, so it is the text passed in for
            ' column 14.
            Call FK04.FK04_GetComboSelectIndex(Me.cboItiranCombo, Me.spdMaster.ActiveSheet.Cells(PI_Row, PI_Col - 1).Text, True, 0, 0)

        Catch ex As Exception
            Dim st As New StackTrace()
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally
            If strMsg <> "" Then MessageBox.Show(strMsg, "担当者登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub
    ''' <summary>
    ''' Every inline edit control, text box or combo, shares one KeyDown path in FncItiranKeyDown.
    ''' </summary>
    Private Sub txtJigyouCd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtItiranNm.KeyDown, txtItiranRm.KeyDown, txtItiranYayoiBmn.KeyDown, txtItiranBugyoBmn.KeyDown, txtItiranCd.KeyDown, cboItiranCombo.KeyDown,
        txtItiranTanPass.KeyDown, txtItiranDaijinBmn.KeyDown, txtItiranBugyoBmn_i.KeyDown, txtItiranAlpha.KeyDown, txtItiranStr.KeyDown, txtItiranMstCd.KeyDown
        FncItiranKeyDown(sender, e)
    End Sub

    ''' <summary>
    ''' Mid returns the whole name when it is shorter than 9 characters, so the prefix test never
    ''' fails on short names.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(keyData As Keys) As Boolean
        If Mid(Me.ActiveControl.Name, 1, 9) = "txtItiran" Or Mid(Me.ActiveControl.Name, 1, 9) = "cboItiran" Then
            ' keyData equals Keys.Tab only with no modifier, so Shift+Tab goes to the base
            ' handling.
            If keyData = Keys.Tab Then
                ' The search starts from spdMaster, going forward, tab stops only, nested, with
                ' wrap, so focus lands on the control after the grid; returning True consumes the
                ' key.
                Me.SelectNextControl(spdMaster, True, True, True, True)
                Return True
            Else
                Return MyBase.ProcessDialogKey(keyData)
            End If
        Else
            Return MyBase.ProcessDialogKey(keyData)
        End If
    End Function
End Class
