' Handles in-grid editing of the warehouse rows in spdMaster and the help text shown in
' lblSetumei. SetEditor picks a floating editor control for the current cell (m_curRow, m_curCol)
' and stores it in m_curEditor. CellUpdateFromEditor writes the editor's value back to the sheet,
' flags the row as changed and may append a row through SpdAddRow. HideEditor runs that
' write-back, then hides the editor and clears m_curEditor, so it does nothing unless SetEditor
' has chosen an editor first. SetLineBackColor locks and colours rows whose column 1 check is on,
' and the Enter handlers route focus changes to ShowSetumei or to fixed help texts. Most methods
' catch errors and show them in a message box instead of throwing.
Partial Public Class WarehouseMasterForm
    Inherits FRM_COM01_001

    Private Sub SetEditor()
        ' A locked cell gets no editor, so a later HideEditor or CellUpdateFromEditor finds
        ' m_curEditor empty and does nothing.
        If Not SpdComm.GetCellState_Editable(spdMaster.ActiveSheet, m_curRow, m_curCol) Then
            m_curEditor = Nothing
            Exit Sub
        End If

        ' Text columns share the single txtItiranStr editor. Each case first copies the input
        ' rules (spaces, length, IME, format) from the matching detail-entry control, so grid
        ' input obeys the same limits as the detail form.
        Select Case m_curCol
            Case 2
                ' The code column is editable only while column 22 is blank. ShowSetumei describes
                ' column 22 as the registration timestamp, which matches the help text saying a
                ' code can only be set on new entry.
                If spdMaster.ActiveSheet.Cells(m_curRow, 22).Text = "" Then
                    m_curEditor = txtItiranCd
                Else
                    m_curEditor = Nothing
                End If
            Case 3
                With txtNm1
                    txtItiranStr.AllowSpace = .AllowSpace
                    txtItiranStr.MaxLength = .MaxLength
                    txtItiranStr.ImeMode = .ImeMode
                    txtItiranStr.Format = .Format
                End With
                m_curEditor = txtItiranStr
                ' The reading buffer is cleared before IME reading output is wired to it.
                ' CellUpdateFromEditor later appends txtItiranKm to column 5 when the name column
                ' changes.
                txtItiranKm.Text = ""
                ImeComp.SetReadingStringOutput(txtItiranStr, New GrapeCity.Win.Editors.ReadingStringOutput(txtItiranKm, CType(0, GrapeCity.Win.Editors.ReadingStringOutputMode)))
            Case 4
                With txtRm
                    txtItiranStr.AllowSpace = .AllowSpace
                    txtItiranStr.MaxLength = .MaxLength
                    txtItiranStr.ImeMode = .ImeMode
                    txtItiranStr.Format = .Format
                End With
                m_curEditor = txtItiranStr
            Case 5
                With KanaNameInput
                    txtItiranStr.AllowSpace = .AllowSpace
                    txtItiranStr.MaxLength = .MaxLength
                    txtItiranStr.ImeMode = .ImeMode
                    txtItiranStr.Format = .Format
                End With
                m_curEditor = txtItiranStr
            Case 6
                With txtPostNo
                    txtItiranStr.AllowSpace = .AllowSpace
                    txtItiranStr.MaxLength = .MaxLength
                    txtItiranStr.ImeMode = .ImeMode
                    txtItiranStr.Format = .Format
                End With
                m_curEditor = txtItiranStr
            Case 7
                With txtAdr1
                    txtItiranStr.AllowSpace = .AllowSpace
                    txtItiranStr.MaxLength = .MaxLength
                    txtItiranStr.ImeMode = .ImeMode
                    txtItiranStr.Format = .Format
                End With
                m_curEditor = txtItiranStr
            Case 8
                With txtAdr2
                    txtItiranStr.AllowSpace = .AllowSpace
                    txtItiranStr.MaxLength = .MaxLength
                    txtItiranStr.ImeMode = .ImeMode
                    txtItiranStr.Format = .Format
                End With
                m_curEditor = txtItiranStr
            Case 9
                With txtTelno
                    txtItiranStr.AllowSpace = .AllowSpace
                    txtItiranStr.MaxLength = .MaxLength
                    txtItiranStr.ImeMode = .ImeMode
                    txtItiranStr.Format = .Format
                End With
                m_curEditor = txtItiranStr
            Case 10
                With txtFaxno
                    txtItiranStr.AllowSpace = .AllowSpace
                    txtItiranStr.MaxLength = .MaxLength
                    txtItiranStr.ImeMode = .ImeMode
                    txtItiranStr.Format = .Format
                End With
                m_curEditor = txtItiranStr
            Case 11
                With txtMail
                    txtItiranStr.AllowSpace = .AllowSpace
                    txtItiranStr.MaxLength = .MaxLength
                    txtItiranStr.ImeMode = .ImeMode
                    txtItiranStr.Format = .Format
                End With
                m_curEditor = txtItiranStr
            Case 12
                ' Columns 12 and 16 share txtItiranMstCd, retargeted to a different master each
                ' time. On write-back, its m_Rm goes into the next column: 13 or 17.
                txtItiranMstCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.SoukoBnr
                m_curEditor = txtItiranMstCd
            Case 15
                ' Combo columns hold display text, and the column to their left holds the code.
                ' SetItiranCboList fills cboItiranCombo for this row and column before it is
                ' shown.
                SetItiranCboList(m_curRow, m_curCol)
                m_curEditor = cboItiranCombo
            Case 16
                txtItiranMstCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto
                m_curEditor = txtItiranMstCd
            Case 19
                SetItiranCboList(m_curRow, m_curCol)
                m_curEditor = cboItiranCombo
            Case 21
                SetItiranCboList(m_curRow, m_curCol)
                m_curEditor = cboItiranCombo
            Case Else
                m_curEditor = Nothing
        End Select
    End Sub

    Private Sub HideEditor(Optional ByVal PI_SpdFocus As Boolean = True)
        Dim msg As String = ""
        Try
            If m_curEditor Is Nothing Then Exit Sub

            '値をセルに入れる
            CellUpdateFromEditor()

            ' Focus moves to the grid before Hide, so the editor no longer holds focus when it
            ' disappears.
            Me.ActiveControl = spdMaster
            m_curEditor.Hide()

            ' Passing False skips only this second focus assignment; the one above has already
            ' run.
            If PI_SpdFocus Then
                Me.ActiveControl = spdMaster
            End If
            m_curEditor = Nothing
        Catch ex As Exception
            ' Frame 0 of a fresh StackTrace is the current method, so the message names the class
            ' and method that failed.
            Dim objFrame As StackFrame = New StackTrace().GetFrame(0)
            msg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & objFrame.GetMethod().ReflectedType.ToString & ControlChars.CrLf & objFrame.GetMethod().Name
        Finally
            If msg <> "" Then
                MessageBox.Show(msg, "倉庫登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub CellUpdateFromEditor()
        Dim strMsg As String = ""
        Dim blnUpdate As Boolean = False
        Try
            If m_curEditor Is Nothing Then Exit Sub

            'テキストが変わった時だけ反映
            Me.ActiveControl = txtPostNo
            Me.ActiveControl = m_curEditor

            With spdMaster.ActiveSheet
                If TypeOf m_curEditor Is GrapeCity.Win.Editors.GcComboBox Then
                    Dim cboBuf As GrapeCity.Win.Editors.GcComboBox = CType(m_curEditor, GrapeCity.Win.Editors.GcComboBox)
                    ' The code is compared through the selected item's Tag. For example, editing
                    ' column 19 compares against column 18, and on change writes the item text to
                    ' 19 and the Tag code to 18.
                    If .Cells(m_curRow, m_curCol - 1).Text <> CStr(cboBuf.SelectedItem.Tag) Then
                        blnUpdate = True
                        .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                        .Cells(m_curRow, m_curCol - 1).Text = CStr(cboBuf.SelectedItem.Tag)
                    End If
                Else
                    ' CdCheck runs before the comparison so that m_Rm is current when it is copied
                    ' to the neighbouring column.
                    If m_curEditor.Name = "txtItiranMstCd" Then
                        txtItiranMstCd.CdCheck()
                    End If
                    ' The untrimmed editor text is compared, but the trimmed text is stored. Text
                    ' differing only by surrounding spaces therefore still counts as an update.
                    If .Cells(m_curRow, m_curCol).Text <> m_curEditor.Text Then
                        blnUpdate = True
                        .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                        If m_curCol = m_nmCol Then
                            '略名が空の場合、略名に代入
                            If Trim(m_curEditor.Text) <> "" And Trim(.Cells(m_curRow, m_rmCol).Text) = "" Then
                                txtRm.Text = Trim(m_curEditor.Text)
                                .Cells(m_curRow, m_rmCol).Text = txtRm.Text
                            End If
                            ' The IME reading collected in txtItiranKm is appended to the existing
                            ' column 5 text rather than replacing it.
                            txtItiranKm.Text = .Cells(m_curRow, 5).Text & txtItiranKm.Text
                            .Cells(m_curRow, 5).Text = txtItiranKm.Text
                        End If
                        If m_curEditor.Name = "txtItiranMstCd" Then
                            .Cells(m_curRow, m_curCol + 1).Value = txtItiranMstCd.m_Rm
                        End If
                    End If
                End If

                ' The shared change handling (flag, header colour, extra row, name refresh, mode
                ' change) runs only when one of the branches above reported a real change.
                If blnUpdate Then
                    .Cells(m_curRow, m_chgCol).Value = "1"             '変更フラグを立てる
                    .RowHeader.Rows(m_curRow).BackColor = FK01.gcolorChangeRow
                    ' Editing the bottom row appends a fresh row through SpdAddRow, so new entries
                    ' can continue below.
                    If m_curRow = .RowCount() - 1 Then                  '最終行の場合は行を追加
                        SpdAddRow()
                    End If
                    ' Changes to the code or name column refresh the current-name display through
                    ' SetCurrentName.
                    If m_curCol = 2 Or m_curCol = 3 Then
                        SetCurrentName(m_curRow)
                    End If
                    SubChangeMode(MyMode.ItiranChanged)
                End If
            End With
        Catch ex As Exception
            Dim objFrame As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & objFrame.GetMethod().ReflectedType.ToString & ControlChars.CrLf & objFrame.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "倉庫登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub


    Private Sub SetLineBackColor(ByVal PI_Row As Integer)
        Dim strMsg As String = ""
        Try
            With spdMaster.ActiveSheet
                ' Column 1 is the delete check box per ShowSetumei. Its value is cast to Boolean
                ' to choose between locking the row and restoring normal locks.
                If CType(.Cells(PI_Row, 1).Value, Boolean) Then
                    '------------------------------------------------------------------------
                    '  セルロック
                    '   　削除フラグをＴｒｕｅにした時にロック
                    '------------------------------------------------------------------------

                    SpdComm.SetCellState(spdMaster.ActiveSheet, PI_Row, 2, PI_Row, .ColumnCount - 1, SpdComm.genmCellState.UnEditable_Skip)
                    .Cells(PI_Row, 2, PI_Row, .ColumnCount - 1).BackColor = SpdComm.spdDeathRowBackColor        ' 行の背景色
                    .RowHeader.Rows(PI_Row).BackColor = FK01.gcolorChangeRow

                Else
                    ' Exit Sub inside Try still runs Finally, so an error text returned by
                    ' SetSpdCellLock is shown.
                    If SetSpdCellLock(PI_Row, PI_Row, strMsg) < 0 Then Exit Sub
                End If
            End With
        Catch ex As Exception
            Dim objFrame As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & objFrame.GetMethod().ReflectedType.ToString & ControlChars.CrLf & objFrame.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "倉庫登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns 0 on success, and also 0 when m_kengenAdd is False, in which case no row is added.
    ''' The result stays -255 if an exception occurs or SetSpdCellLock fails.
    ''' </summary>
    Private Function SpdAddRow() As Integer
        Dim strMsg As String = ""
        Dim ret As Integer = -255

        Try
            If m_kengenAdd = False Then
                ret = 0
                Exit Try
            End If

            With spdMaster.ActiveSheet
                ' The row is appended at index RowCount, so rowIdx below is the new last row.
                .AddRows(.RowCount, 1)
                Dim rowIdx As Integer = .RowCount - 1
                '初期状態の時に背景色を白くする
                .Cells(rowIdx, 1).StyleName = C_STYLENAME_DELCHK
                .Cells(rowIdx, 2, rowIdx, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                .Cells(rowIdx, 25).StyleName = C_STYLENAME_INTEGER
                '事業所
                .Cells(rowIdx, 14).Text = cboItiranJigyou.SelectedItem.Tag
                .Cells(rowIdx, 15).Text = cboItiranJigyou.SelectedItem.Text
                '倉庫区分
                Dim cd As String = CStr(1)               '*初期値入れる
                ' Columns 18/19 and 20/21 follow the code-left, text-right pair used by
                ' CellUpdateFromEditor. Each gets code "1" and the name found for it in
                ' m_listSoukoKbn or m_listSiyoKbn.
                .SetValue(rowIdx, 18, cd)
                .SetValue(rowIdx, 19, MstDef.GetValListNm(m_listSoukoKbn, cd))
                cd = CStr(1)                '*初期値入れる
                .Cells(rowIdx, 20).Text = cd
                .Cells(rowIdx, 21).Text = MstDef.GetValListNm(m_listSiyoKbn, cd)
                '更新回数
                .Cells(rowIdx, 25).Text = "0"

                'ロックの設定
                If SetSpdCellLock(rowIdx, rowIdx, strMsg) < 0 Then Exit Try

            End With
            ret = 0
        Catch ex As Exception
            Dim objFrame As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & objFrame.GetMethod().ReflectedType.ToString & ControlChars.CrLf & objFrame.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "倉庫登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Sets lblSetumei from a grid column number only; the detail-control handlers below reuse it
    ''' with the matching column numbers.
    ''' </summary>
    Private Sub ShowSetumei(ByVal PI_Row As Integer, ByVal PI_Col As Integer)
        Select Case PI_Col
            Case 1                          '削除
                lblSetumei.Text = "【削除】この行を削除する場合はチェックをつけてください"
            Case 2
                ' Limits are read live from the detail controls, so changing a MaxLength changes
                ' the help text too.
                lblSetumei.Text = "【ｺｰﾄﾞ】新規登録時のみ" & _
                                  "半角英数字" & txtCd.MaxLength & _
                                  "文字まで指定できます。登録後の変更はできません"
            Case 3
                lblSetumei.Text = "【名称】必須入力です。" & _
                                  "全角" & txtNm1.MaxLength / 2 & "文字、半角" & txtNm1.MaxLength & "文字まで指定できます"
            Case 4
                lblSetumei.Text = "【略名】" & _
                                  "全角" & txtRm.MaxLength / 2 & "文字、半角" & txtRm.MaxLength & "文字まで指定できます"
            Case 6
                lblSetumei.Text = "【郵便番号】数字と記号を" & txtPostNo.MaxLength & "文字まで指定できます"
            Case 7
                lblSetumei.Text = "【住所１】" & _
                                  "全角" & txtAdr1.MaxLength / 2 & "文字、半角" & txtAdr1.MaxLength & "文字まで指定できます"
            Case 8
                lblSetumei.Text = "【住所２】" & _
                                  "全角" & txtAdr2.MaxLength / 2 & "文字、半角" & txtAdr2.MaxLength & "文字まで指定できます"
            Case 5
                lblSetumei.Text = "【カナ名】" & _
                                  "全角" & KanaNameInput.MaxLength / 2 & "文字、半角" & KanaNameInput.MaxLength & "文字まで指定できます"
            Case 9
                lblSetumei.Text = "【電話番号】数字と記号を" & txtTelno.MaxLength & "文字まで指定できます"
            Case 10
                lblSetumei.Text = "【FAX】数字と記号を" & txtFaxno.MaxLength & "文字まで指定できます"
            Case 11
                lblSetumei.Text = "【メール】数字と記号を" & txtMail.MaxLength & "文字まで指定できます。倉庫の連絡先メールアドレスです"
            Case 12, 13
                lblSetumei.Text = "【倉庫分類】倉庫分類です"
            Case 15
                lblSetumei.Text = "【事業所】事業所を指定すると検索の絞込みに利用できます。帳票によっては事業所ごとに出力・集計されます"
            Case 16, 17
                lblSetumei.Text = "【営業担当】入出庫、棚卸伝票入力時に担当者に初期設定されます（運用設定による）"
            Case 19
                lblSetumei.Text = "【倉庫区分】倉庫の種類を指定します"
            Case 21
                lblSetumei.Text = "【使用区分】「使用しない」にすると伝票入力時や検索時に表示されません"
            Case 22
                lblSetumei.Text = "【登録日時】登録日時です"
            Case 23
                lblSetumei.Text = "【更新日時】最終更新日時です"
            Case 24
                lblSetumei.Text = "【登録担当者】このデータを登録した担当者のコードです"
            Case 25
                lblSetumei.Text = "【更新回数】更新された回数です"
            Case Else
                lblSetumei.Text = ""
        End Select
    End Sub

    Private Sub txtCd_Enter(sender As Object, e As EventArgs) Handles txtCd.Enter, txtNm1.Enter, txtRm.Enter, KanaNameInput.Enter, txtPostNo.Enter, txtAdr1.Enter, txtAdr2.Enter, txtTelno.Enter, txtFaxno.Enter, txtMail.Enter,
                                                                        txtEigTntCd.Enter, BusinessCombo.Enter, txtSoukoBnrCd.Enter, cboSoukoKbn.Enter, ActiveRadio.Enter, radSiyoOff.Enter
        ' Each detail-entry control is mapped to the grid column it corresponds to, so focusing it
        ' shows the same help as that grid cell.
        Select Case CType(sender, Control).Name
            Case "txtCd"
                ShowSetumei(0, 2)
            Case "txtNm1"
                ShowSetumei(0, 3)
                ' Entering txtNm1 clears the grid reading buffer and routes IME reading output
                ' into KanaNameInput instead of txtItiranKm.
                txtItiranKm.Text = ""
                ImeComp.SetReadingStringOutput(txtNm1, New GrapeCity.Win.Editors.ReadingStringOutput(KanaNameInput, CType(0, GrapeCity.Win.Editors.ReadingStringOutputMode)))
            Case "txtRm"
                ShowSetumei(0, 4)
            Case "KanaNameInput"
                ShowSetumei(0, 5)
            Case "txtPostNo"
                ShowSetumei(0, 6)
            Case "txtAdr1"
                ShowSetumei(0, 7)
            Case "txtAdr2"
                ShowSetumei(0, 8)
            Case "txtTelno"
                ShowSetumei(0, 9)
            Case "txtFaxno"
                ShowSetumei(0, 10)
            Case "txtMail"
                ShowSetumei(0, 11)
            Case "txtSoukoBnrCd"
                ShowSetumei(0, 12)
            Case "BusinessCombo"
                ShowSetumei(0, 15)
            Case "txtEigTntCd"
                ShowSetumei(0, 16)
            Case "cboSoukoKbn"
                ShowSetumei(0, 19)
            Case "ActiveRadio", "radSiyoOff"
                ShowSetumei(0, 21)
            Case Else
                lblSetumei.Text = ""

        End Select
    End Sub

    Private Sub btnF5_Enter(sender As Object, e As EventArgs) Handles btnF5.Enter,
                btnF6.Enter, btnF7.Enter, btnF8.Enter, btnF9.Enter, btnF10.Enter, btnF11.Enter, btnF12.Enter,
                DisplayButton.Enter, cboItiranJigyou.Enter, radSearchCd.Enter, radSearchNm.Enter, radSearchKm.Enter, txtJoken.Enter
        ' Handles the function keys and search controls, which have no grid column, with fixed
        ' texts.
        Select Case CType(sender, Control).Name
            Case "btnF5"
                lblSetumei.Text = "【登録】入力内容を保存します"
            Case "btnF6"
                lblSetumei.Text = "【取消】入力内容を破棄して初期表示に戻ります"
            Case "btnF7"
                lblSetumei.Text = ""
            Case "btnF8"
                ' The btnF8 text is built from its current caption. A caption X gives
                ' 【X】表示方法をXに変更します, following whatever the button currently shows.
                lblSetumei.Text = "【" & btnF8.Text & "】表示方法を" & btnF8.Text & "に変更します"
            Case "btnF9"
                lblSetumei.Text = "【削除】表示中の倉庫を削除します"
            Case "btnF10"
                lblSetumei.Text = "【エクセル】画面上のデータをエクセルに出力します"
            Case "btnF11"
                lblSetumei.Text = "【在庫設定】在庫情報を登録する設定画面を起動します"
            Case "btnF12"
                lblSetumei.Text = "【終了】入力/変更内容を破棄してこの画面を終了します"
            Case "cboItiranJigyou"
                lblSetumei.Text = "【事業所】指定した事業所で絞り込みます"
            Case "radSearchCd"
                lblSetumei.Text = "【コード】コードを指定して絞り込みます。あいまい検索します"
            Case "radSearchNm"
                lblSetumei.Text = "【名称】名称を指定して絞り込みます。名称１と２をあいまい検索します"
            Case "radSearchKm"
                lblSetumei.Text = "【カナ】カナを指定して絞り込みます。あいまい検索します"
            Case "txtJoken"
                lblSetumei.Text = "【絞込条件】絞り込む文字を入力してください"
            Case "DisplayButton"
                lblSetumei.Text = "【表示】クリックすると指定した条件で一覧表示します"
            Case Else
                lblSetumei.Text = ""
        End Select
    End Sub

End Class
