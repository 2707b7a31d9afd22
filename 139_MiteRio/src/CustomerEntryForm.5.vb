' Handles in-grid editing of the customer sheet in spdMaster: it picks an overlay editor for the
' active cell, copies the edited value back into the sheet, and locks and colors rows. SetEditor
' picks m_curEditor for m_curRow and m_curCol, setting up one of a few shared text, numeric, date,
' code-lookup or combo controls from the matching single-record field. HideEditor calls
' CellUpdateFromEditor, then hides and clears the editor. When the value has changed,
' CellUpdateFromEditor flags the row in m_chgCol, recolors its header, runs follow-up updates for
' that column, appends a row after the last one and switches the mode to ItiranChanged. The fields
' m_curEditor, m_curRow and m_curCol are shared, so SetEditor must have run for the current cell
' before the other two act; errors in the Try blocks are shown as a warning box naming the method.
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model

Partial Public Class CustomerEntryForm
    Inherits FRM_COM01_001

#Region "一覧表編集関連（セル移動系以外）Private Sub/Function"

    ''' <summary>
    ''' 通常エディタの設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetEditor()
        ' When the cell is not editable, no editor is chosen and the method returns with
        ' m_curEditor Nothing, so a later HideEditor or CellUpdateFromEditor call writes nothing.
        If SpdComm.GetCellState_Editable(spdMaster.ActiveSheet, m_curRow, m_curCol) = False Then
            m_curEditor = Nothing
            Exit Sub
        End If

        ' Most text columns share txtItiranStr, so every case sets MaxLength, ImeMode and Format
        ' again from the matching form field. Otherwise the limits left by the previous column
        ' would still apply to this grid input.
        Select Case m_curCol
            Case 2
                '連番が空欄の時のみコード変更可
                If spdMaster.ActiveSheet.Cells(m_curRow, 120).Text = "" Then
                    m_curEditor = Me.txtItiranCd
                Else
                    m_curEditor = Nothing
                End If

            Case 3
                txtItiranStr.MaxLength = txtNm1.MaxLength
                txtItiranStr.ImeMode = txtNm1.ImeMode
                txtItiranStr.Format = txtNm1.Format
                m_curEditor = Me.txtItiranStr
                txtItiranKm.Text = ""
                ' The IME reading of the typed name is appended into txtItiranKm, which was
                ' cleared just above. For column 3, CellUpdateFromEditor later prefixes it with
                ' column 7's text and stores the result in column 7; its follow-up does this only
                ' for column 3, not column 4.
                ImeComp.SetReadingStringOutput(Me.txtItiranStr, New GrapeCity.Win.Editors.ReadingStringOutput(Me.txtItiranKm, GrapeCity.Win.Editors.ReadingStringOutputMode.Append))

            Case 4
                txtItiranStr.MaxLength = txtNm2.MaxLength
                txtItiranStr.ImeMode = txtNm2.ImeMode
                txtItiranStr.Format = txtNm2.Format
                m_curEditor = Me.txtItiranStr
                txtItiranKm.Text = ""
                ImeComp.SetReadingStringOutput(Me.txtItiranStr, New GrapeCity.Win.Editors.ReadingStringOutput(Me.txtItiranKm, GrapeCity.Win.Editors.ReadingStringOutputMode.Append))

            Case 5
                m_curEditor = Me.cboItiranKeisyoNm

            Case 6
                txtItiranStr.MaxLength = txtRm.MaxLength
                txtItiranStr.ImeMode = txtRm.ImeMode
                txtItiranStr.Format = txtRm.Format
                m_curEditor = Me.txtItiranStr

            Case 7
                txtItiranStr.MaxLength = _kanaTextBox.MaxLength
                txtItiranStr.ImeMode = _kanaTextBox.ImeMode
                txtItiranStr.Format = _kanaTextBox.Format
                m_curEditor = Me.txtItiranStr

            Case 9
                ' SetItiranCboList fills cboItiranCombo for this row and column. On update, the
                ' selected item's Tag goes into the column to the left (m_curCol - 1) and the
                ' shown text goes into this column.
                SetItiranCboList(m_curRow, m_curCol)
                m_curEditor = Me.cboItiranCombo

            Case 10
                ' txtItiranMstCd is one shared code box. orgTargetMaster chooses the master it
                ' checks against, and m_SeqSansyoGamen is set False in every case except Sirsk at
                ' column 64.
                txtItiranMstCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tuka
                txtItiranMstCd.m_SeqSansyoGamen = False
                m_curEditor = Me.txtItiranMstCd

            Case 12
                txtItiranStr.MaxLength = txtPostNo.MaxLength
                txtItiranStr.ImeMode = txtPostNo.ImeMode
                txtItiranStr.Format = txtPostNo.Format
                m_curEditor = Me.txtItiranStr

            Case 13
                txtItiranStr.MaxLength = txtAdr1.MaxLength
                txtItiranStr.ImeMode = txtAdr1.ImeMode
                txtItiranStr.Format = txtAdr1.Format
                m_curEditor = Me.txtItiranStr

            Case 14
                txtItiranStr.MaxLength = txtAdr2.MaxLength
                txtItiranStr.ImeMode = txtAdr2.ImeMode
                txtItiranStr.Format = txtAdr2.Format
                m_curEditor = Me.txtItiranStr

            Case 15
                txtItiranStr.MaxLength = txtAdr3.MaxLength
                txtItiranStr.ImeMode = txtAdr3.ImeMode
                txtItiranStr.Format = txtAdr3.Format
                m_curEditor = Me.txtItiranStr

            Case 16
                txtItiranStr.MaxLength = txtAdr4.MaxLength
                txtItiranStr.ImeMode = txtAdr4.ImeMode
                txtItiranStr.Format = txtAdr4.Format
                m_curEditor = Me.txtItiranStr

            Case 17
                txtItiranStr.MaxLength = txtTelno.MaxLength
                txtItiranStr.ImeMode = txtTelno.ImeMode
                txtItiranStr.Format = txtTelno.Format
                m_curEditor = Me.txtItiranStr

            Case 18
                txtItiranStr.MaxLength = txtFaxno.MaxLength
                txtItiranStr.ImeMode = txtFaxno.ImeMode
                txtItiranStr.Format = txtFaxno.Format
                m_curEditor = Me.txtItiranStr

            Case 19
                txtItiranStr.MaxLength = txtMail.MaxLength
                txtItiranStr.ImeMode = txtMail.ImeMode
                txtItiranStr.Format = txtMail.Format
                m_curEditor = Me.txtItiranStr

            Case 20
                txtItiranStr.MaxLength = txtUrl.MaxLength
                txtItiranStr.ImeMode = txtUrl.ImeMode
                txtItiranStr.Format = txtUrl.Format
                m_curEditor = Me.txtItiranStr

            Case 21
                txtItiranStr.MaxLength = txtBikou.MaxLength
                txtItiranStr.ImeMode = txtBikou.ImeMode
                txtItiranStr.Format = txtBikou.Format
                m_curEditor = Me.txtItiranStr

            Case 22
                txtItiranStr.MaxLength = txtBikou2.MaxLength
                txtItiranStr.ImeMode = txtBikou2.ImeMode
                txtItiranStr.Format = txtBikou2.Format
                m_curEditor = Me.txtItiranStr

            Case 23
                txtItiranStr.MaxLength = txtBikou3.MaxLength
                txtItiranStr.ImeMode = txtBikou3.ImeMode
                txtItiranStr.Format = txtBikou3.Format
                m_curEditor = Me.txtItiranStr

            ' All five columns from 92 to 96 take their input limits from the same field,
            ' txtTokskKbn1.
            Case 92 To 96 '空白
                txtItiranStr.MaxLength = txtTokskKbn1.MaxLength 'txtTokskKbn1.maxlen=1に設定あり
                txtItiranStr.ImeMode = txtTokskKbn1.ImeMode
                txtItiranStr.Format = txtTokskKbn1.Format
                m_curEditor = Me.txtItiranStr

            Case 27
                SetItiranCboList(m_curRow, m_curCol)
                m_curEditor = Me.cboItiranCombo

            Case 97
                txtItiranMstCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.TokskBnr1
                txtItiranMstCd.m_SeqSansyoGamen = False
                m_curEditor = Me.txtItiranMstCd

            Case 99
                txtItiranMstCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.TokskBnr2
                txtItiranMstCd.m_SeqSansyoGamen = False
                m_curEditor = Me.txtItiranMstCd

            Case 101
                txtItiranMstCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.TokskBnr3
                txtItiranMstCd.m_SeqSansyoGamen = False
                m_curEditor = Me.txtItiranMstCd

            Case 103
                txtItiranMstCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.TokskBnr4
                txtItiranMstCd.m_SeqSansyoGamen = False
                m_curEditor = Me.txtItiranMstCd

            Case 105
                txtItiranMstCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.TokskBnr5
                txtItiranMstCd.m_SeqSansyoGamen = False
                m_curEditor = Me.txtItiranMstCd

            Case 24
                txtItiranMstCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto
                txtItiranMstCd.m_SeqSansyoGamen = False
                m_curEditor = Me.txtItiranMstCd

            Case 107
                txtItiranMstCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tiku
                txtItiranMstCd.m_SeqSansyoGamen = False
                m_curEditor = Me.txtItiranMstCd

            Case 30
                txtItiranMstCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Seqsk
                txtItiranMstCd.m_SeqSansyoGamen = False
                m_curEditor = Me.txtItiranMstCd

            Case 31
                '入金案内区分
                cboItiranNyukinGrpKbn.ImeMode = cboNyukinGrpKbn.ImeMode
                ' Unlike cboItiranCombo, this combo's value is compared and stored as trimmed text
                ' in column 31 itself, the same as column 5, with no Tag code column.
                cboItiranNyukinGrpKbn.MaxLength = cboNyukinGrpKbn.MaxLength
                m_curEditor = Me.cboItiranNyukinGrpKbn

            Case 33
                SetItiranCboList(m_curRow, m_curCol)
                m_curEditor = Me.cboItiranCombo

            Case 51
                ' For date columns 51 and 53, CellUpdateFromEditor compares the cell with its
                ' slashes removed against the editor text, and writes the value back in formatted
                ' form.
                m_curEditor = Me.txtItiranDate

            Case 52
                ' Numeric editors take their integer and decimal digit counts and their min/max
                ' range from the matching single-record field, so the grid accepts the same range
                ' as the form.
                txtItiranNum.SetInputFields(txtYsn_t_gak.orgInputIntKeta, txtYsn_t_gak.orgInputDecKeta, "")
                txtItiranNum.orgMaxValue = txtYsn_t_gak.orgMaxValue
                txtItiranNum.orgMinValue = txtYsn_t_gak.orgMinValue
                m_curEditor = Me.txtItiranNum

            Case 53
                m_curEditor = Me.txtItiranDate

            Case 54
                txtItiranNum.SetInputFields(txtYsn_r_gak.orgInputIntKeta, txtYsn_r_gak.orgInputDecKeta, "")
                txtItiranNum.orgMaxValue = txtYsn_r_gak.orgMaxValue
                txtItiranNum.orgMinValue = txtYsn_r_gak.orgMinValue
                m_curEditor = Me.txtItiranNum

            Case 56, 58, 60, 79, 81, 83, 85, 89, 91
                SetItiranCboList(m_curRow, m_curCol)
                m_curEditor = Me.cboItiranCombo

            Case 86 '1/5創業時変更（Ver1.1.1.1）
                txtItiranNum.SetInputFields(txtTkaKakeRate.orgInputIntKeta, txtTkaKakeRate.orgInputDecKeta, "")
                txtItiranNum.orgMaxValue = txtTkaKakeRate.orgMaxValue
                txtItiranNum.orgMinValue = txtTkaKakeRate.orgMinValue
                m_curEditor = Me.txtItiranNum

            Case 87  '5/23追加(Ver1.3.0.2)
                txtItiranStr.MaxLength = txtGotantou.MaxLength
                txtItiranStr.ImeMode = txtGotantou.ImeMode
                txtItiranStr.Format = txtGotantou.Format
                m_curEditor = Me.txtItiranStr

            Case 109
                txtItiranMstCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Unsou
                txtItiranMstCd.m_SeqSansyoGamen = False
                m_curEditor = Me.txtItiranMstCd

            Case 111
                txtItiranMstCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Soufu
                txtItiranMstCd.m_SeqSansyoGamen = False
                m_curEditor = Me.txtItiranMstCd

            Case 61
                txtItiranNum.SetInputFields(txtTegataSite.orgInputIntKeta, txtTegataSite.orgInputDecKeta, "")
                txtItiranNum.orgMaxValue = txtTegataSite.orgMaxValue
                txtItiranNum.orgMinValue = txtTegataSite.orgMinValue
                m_curEditor = Me.txtItiranNum

            Case 62
                txtItiranMstCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Koza
                txtItiranMstCd.m_SeqSansyoGamen = False
                m_curEditor = Me.txtItiranMstCd
            Case 64
                txtItiranMstCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Sirsk
                ' Column 64 is the only code box target set up with m_SeqSansyoGamen True.
                txtItiranMstCd.m_SeqSansyoGamen = True
                m_curEditor = Me.txtItiranMstCd

            Case 66
                ' AllowSpace is copied only in this case and in columns 70, 71, 73, 76 and 77;
                ' other txtItiranStr cases do not touch it.
                txtItiranStr.AllowSpace = txtIraininNm.AllowSpace
                txtItiranStr.MaxLength = txtIraininNm.MaxLength
                txtItiranStr.ImeMode = txtIraininNm.ImeMode
                txtItiranStr.Format = txtIraininNm.Format
                m_curEditor = Me.txtItiranStr

            Case 69
                SetItiranCboList(m_curRow, m_curCol)
                m_curEditor = Me.cboItiranCombo

            Case 70
                txtItiranStr.AllowSpace = txtJidoBankCd.AllowSpace
                txtItiranStr.MaxLength = txtJidoBankCd.MaxLength
                txtItiranStr.ImeMode = txtJidoBankCd.ImeMode
                txtItiranStr.Format = txtJidoBankCd.Format
                m_curEditor = Me.txtItiranStr

            Case 71
                txtItiranStr.AllowSpace = txtJidoBankNm.AllowSpace
                txtItiranStr.MaxLength = txtJidoBankNm.MaxLength
                txtItiranStr.ImeMode = txtJidoBankNm.ImeMode
                txtItiranStr.Format = txtJidoBankNm.Format
                m_curEditor = Me.txtItiranStr

            Case 72
                txtItiranStr.MaxLength = txtJidoSitenCd.MaxLength
                txtItiranStr.ImeMode = txtJidoSitenCd.ImeMode
                txtItiranStr.Format = txtJidoSitenCd.Format
                m_curEditor = Me.txtItiranStr

            Case 73
                txtItiranStr.AllowSpace = txtJidoSitenNm.AllowSpace
                txtItiranStr.MaxLength = txtJidoSitenNm.MaxLength
                txtItiranStr.ImeMode = txtJidoSitenNm.ImeMode
                txtItiranStr.Format = txtJidoSitenNm.Format
                m_curEditor = Me.txtItiranStr

            Case 75
                SetItiranCboList(m_curRow, m_curCol)
                m_curEditor = Me.cboItiranCombo

            Case 76
                txtItiranStr.AllowSpace = txtJidoKozaNo.AllowSpace
                txtItiranStr.MaxLength = txtJidoKozaNo.MaxLength
                txtItiranStr.ImeMode = txtJidoKozaNo.ImeMode
                txtItiranStr.Format = txtJidoKozaNo.Format
                m_curEditor = Me.txtItiranStr

            Case 77
                txtItiranStr.AllowSpace = txtJidoMeigi.AllowSpace
                txtItiranStr.MaxLength = txtJidoMeigi.MaxLength
                txtItiranStr.ImeMode = txtJidoMeigi.ImeMode
                txtItiranStr.Format = txtJidoMeigi.Format
                m_curEditor = Me.txtItiranStr

            Case 113
                m_curEditor = Me.txtItiranYayoiHjo

            Case 114
                m_curEditor = Me.txtItiranBugyoTorisk

            Case 115
                m_curEditor = Me.txtItiranDaijinHjo

            Case 29, 117
                SetItiranCboList(m_curRow, m_curCol)
                m_curEditor = Me.cboItiranCombo

            ' Column 67 assigns nothing, so m_curEditor keeps whatever value it held before this
            ' call.
            Case 67

            Case Else
                ' Any column not listed above gets no editor, so it cannot be edited through an
                ' overlay.
                m_curEditor = Nothing
        End Select

    End Sub

    ''' <summary>
    ''' m_curEditorの値をセルに格納し、エディタを隠す
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub HideEditor(Optional ByVal PI_SpdFocus As Boolean = True)
        ' Any caught exception fills W_ErrMsg, and Finally shows it once; when W_ErrMsg stays
        ' empty, no box appears.
        Dim W_ErrMsg As String = ""

        Try
            ' Without an active editor there is nothing to commit. Exit Try still runs Finally,
            ' which shows nothing because W_ErrMsg is empty.
            If m_curEditor Is Nothing Then Exit Try

            'エディタの値をセルに格納
            CellUpdateFromEditor()

            ' Focus moves to the grid before the editor is hidden, so the hidden control is never
            ' the active one. PI_SpdFocus only controls whether focus is set to the grid again
            ' after Hide.
            Me.ActiveControl = Me.spdMaster
            m_curEditor.Hide()
            If PI_SpdFocus = True Then Me.ActiveControl = Me.spdMaster
            ' Clearing the field marks that no editor is active, so a repeated HideEditor call
            ' exits at the Nothing check above.
            m_curEditor = Nothing

        Catch ex As Exception
            ' Frame 0 of a stack trace created here is this method itself, so the message names
            ' the form type and HideEditor.
            Dim ST As New System.Diagnostics.StackTrace()
            Dim SF As System.Diagnostics.StackFrame = ST.GetFrame(0)
            W_ErrMsg = ex.Message & vbCrLf & vbCrLf & SF.GetMethod.ReflectedType.ToString & vbCrLf & SF.GetMethod.Name
        Finally
            If W_ErrMsg <> "" Then
                MessageBox.Show(W_ErrMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' m_curEditorの値をセルに格納する
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CellUpdateFromEditor()
        Dim W_ErrMsg As String = ""
        ' W_Change becomes True only when the editor value differs from the cell. All later
        ' flagging, follow-up work, row appending and the mode change depend on it.
        Dim W_Change As Boolean = False

        Try
            If m_curEditor Is Nothing Then Exit Try

            Me.ActiveControl = Me.txtPostNo '各項目Leave後に発生するイベントを発生させるため
            Me.ActiveControl = m_curEditor

            With spdMaster.ActiveSheet
                If TypeOf m_curEditor Is GrapeCity.Win.Editors.GcComboBox Then
                    Dim W_cbo As GrapeCity.Win.Editors.GcComboBox = CType(m_curEditor, GrapeCity.Win.Editors.GcComboBox) '仮定義

                    If m_curCol <> 33 Then  'm_curCol=33は「表示」項目（名称表示なのでTagがない）
                        ' Columns 5 and 31 keep the combo text itself. The cell is compared
                        ' against the trimmed combo text and overwritten only when they differ.
                        If m_curCol = 5 OrElse m_curCol = 31 Then
                            If .Cells(m_curRow, m_curCol).Text <> Trim(W_cbo.Text) Then
                                W_Change = True
                                .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                            End If
                        Else  'それ以外の項目は「表示」以外Tagのみ
                            ' The other combo columns hold a code in the column to their left, and
                            ' change is detected only by comparing that code with
                            ' SelectedItem.Tag. For column 9, the Tag is compared with column 8,
                            ' so a new text with the same code is not written.
                            If .Cells(m_curRow, m_curCol - 1).Text <> CType(W_cbo.SelectedItem.Tag, String) Then
                                W_Change = True
                                .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                                .Cells(m_curRow, m_curCol - 1).Text = CType(W_cbo.SelectedItem.Tag, String)
                            End If
                        End If
                    End If
                ElseIf TypeOf m_curEditor Is GrapeCity.Win.Editors.GcDateTime Then
                    ' The cell shows a date with slashes, while the editor text has none. A cell
                    ' "yyyy/mm/dd" is therefore compared as "yyyymmdd", and a difference in
                    ' slashes alone is not counted as a change.
                    If Replace(Trim(.Cells(m_curRow, m_curCol).Text), "/", "") <> Trim(m_curEditor.Text) Then
                        W_Change = True
                        .Cells(m_curRow, m_curCol).Text = Com06.Com06_DayFmt(Trim(m_curEditor.Text))
                    End If

                ElseIf TypeOf m_curEditor Is GrapeCity.Win.Editors.GcNumber Then
                    ' Thousands separators are stripped before comparing, so a cell "1,200" and an
                    ' editor value "1200" count as unchanged.
                    If Replace(Trim(.Cells(m_curRow, m_curCol).Text), ",", "") <> Trim(m_curEditor.Text) Then
                        W_Change = True
                        .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                    End If
                Else
                    ' After CdCheck, the looked-up name goes into the next column: m_Nm1 for
                    ' column 62 and m_Rm for the other columns. Column 30 gets no name written
                    ' next to it.
                    If m_curEditor Is Me.txtItiranMstCd Then
                        ' CdCheck is skipped only for column 30 on a row with blank column 120
                        ' when the entered code equals the row's own code in column 2. All three
                        ' conditions are evaluated because the expression uses And.
                        If Not (m_curCol = 30 And .Cells(m_curRow, 120).Text = "" And .Cells(m_curRow, 2).Text = m_curEditor.Text) Then
                            Me.txtItiranMstCd.CdCheck()
                            If m_curCol <> 30 Then
                                If m_curCol = 62 Then
                                    .Cells(m_curRow, m_curCol + 1).Value = Me.txtItiranMstCd.m_Nm1
                                Else
                                    .Cells(m_curRow, m_curCol + 1).Value = Me.txtItiranMstCd.m_Rm
                                End If
                            End If
                        End If
                    End If

                    ' Both sides are trimmed before comparing, so changes only in leading or
                    ' trailing spaces do not mark the row as changed.
                    If Trim(.Cells(m_curRow, m_curCol).Text) <> Trim(m_curEditor.Text) Then
                        W_Change = True
                        ' txtItiranYayoiHjo is written untrimmed, keeping its spaces; every other
                        ' editor's text is trimmed before it is stored.
                        If m_curEditor Is txtItiranYayoiHjo Then
                            .Cells(m_curRow, m_curCol).Text = m_curEditor.Text
                        Else
                            .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                        End If
                    End If
                End If

                If W_Change = True Then
                    ' The flag "1" in m_chgCol marks the row as changed for later processing, and
                    ' the header color shows it on screen.
                    .Cells(m_curRow, m_chgCol).Value = "1"
                    .RowHeader.Rows(m_curRow).BackColor = gcolorChangeRow

                    Select Case m_curCol    '項目による個別処理
                        Case 2
                            '得意先コード
                            If CType(.Cells(m_curRow, 28).Value, Integer) = 1 Then
                                .Cells(m_curRow, 30).Text = m_curEditor.Text
                            End If

                        Case 3
                            ' The name is copied into the m_rmCol column and txtRm only when that
                            ' column is blank and the new name is not, so an existing value there
                            ' is never overwritten.
                            If Trim(m_curEditor.Text) <> "" And Trim(.Cells(m_curRow, m_rmCol).Text) = "" Then
                                txtRm.Text = Trim(m_curEditor.Text)
                                .Cells(m_curRow, m_rmCol).Text = txtRm.Text
                            End If
                            ' The collected reading is appended to column 7's current text. For
                            ' example, a column 7 of "AB" and a new reading of "CD" leave "ABCD"
                            ' in column 7.
                            txtItiranKm.Text = .Cells(m_curRow, 7).Text & txtItiranKm.Text
                            .Cells(m_curRow, 7).Text = txtItiranKm.Text
                            ' Only rows with a blank column 120 copy the name into column 113
                            ' through AccountingRemarkBox; rows with a value in column 120 keep
                            ' their column 113.
                            If .Cells(m_curRow, 120).Text = "" Then
                                AccountingRemarkBox.Text = Trim(m_curEditor.Text)
                                .Cells(m_curRow, 113).Text = AccountingRemarkBox.Text
                            End If

                        Case 29 '本支社単一
                            ' The row's lock states are recomputed from the new value. A negative
                            ' result leaves through Exit Try, which skips the row append,
                            ' SetCurrentName and the mode change, even though the row was already
                            ' flagged above.
                            If SetSpdCellLock_ByLine(m_curRow, m_curRow, W_ErrMsg) < 0 Then Exit Try

                            ' A code of 0 in column 28 clears columns 30, 64 and 65. Any other
                            ' value makes column 30 equal to the row's own code from column 2.
                            If CType(.Cells(m_curRow, 28).Value, Integer) = 0 Then
                                spdMaster.ActiveSheet.Cells(m_curRow, 30).Text = ""
                                spdMaster.ActiveSheet.Cells(m_curRow, 64).Text = ""
                                spdMaster.ActiveSheet.Cells(m_curRow, 65).Text = ""
                            Else
                                spdMaster.ActiveSheet.Cells(m_curRow, 30).Text = spdMaster.ActiveSheet.Cells(m_curRow, 2).Text
                            End If

                        Case 30
                            '上位連番 5,6
                            If .Cells(m_curRow, 30).Text <> "" Then
                                If ReadOyaIzonKoumoku(.Cells(m_curRow, 30).Text, m_curRow, W_ErrMsg) < 0 Then Exit Try
                                .Cells(m_curRow, 33).Text = CreateSimeTypeString(m_curRow)
                                If CType(.Cells(m_curRow, 8).Value, Integer) = 0 Then
                                    SpdComm.SetCellState(spdMaster_Sheet1, m_curRow, 10, SpdComm.genmCellState.UnEditable_Skip)
                                End If
                            End If

                        Case 9
                            ' Column 8 holds the code chosen in combo column 9. A code of 0 locks
                            ' column 10 and fixes it to "JPY"; any other code leaves column 10
                            ' editable.
                            If CType(spdMaster_Sheet1.Cells(m_curRow, 8).Value, Integer) = 0 Then
                                SpdComm.SetCellState(spdMaster_Sheet1, m_curRow, 10, SpdComm.genmCellState.UnEditable_Skip)
                                spdMaster_Sheet1.Cells(m_curRow, 10).Text = "JPY"
                            Else
                                SpdComm.SetCellState(spdMaster_Sheet1, m_curRow, 10, SpdComm.genmCellState.Editable_NoSkip)
                            End If

                        Case 69

                            If SetSpdCellLock_ByLine(m_curRow, m_curRow, W_ErrMsg) < 0 Then Exit Try

                            ' When the column 68 code is 0, columns 70 to 73, 76 and 77 are
                            ' blanked.
                            If CType(.Cells(m_curRow, 68).Value, Integer) = 0 Then
                                spdMaster.ActiveSheet.Cells(m_curRow, 70).Text = ""
                                spdMaster.ActiveSheet.Cells(m_curRow, 71).Text = ""
                                spdMaster.ActiveSheet.Cells(m_curRow, 72).Text = ""
                                spdMaster.ActiveSheet.Cells(m_curRow, 73).Text = ""
                                spdMaster.ActiveSheet.Cells(m_curRow, 76).Text = ""
                                spdMaster.ActiveSheet.Cells(m_curRow, 77).Text = ""
                            End If
                    End Select

                    ' A change on the last row appends a new row, so another row is ready for
                    ' entry after it.
                    If m_curRow = .RowCount - 1 Then
                        SpdAddRow()
                    End If

                    ' Only the code and the two name columns (2, 3 and 4) affect the current name,
                    ' so only they refresh it.
                    If m_curCol = 2 Or m_curCol = 3 Or m_curCol = 4 Then
                        SetCurrentName(m_curRow)
                    End If

                    SubChangeMode(MyMode.ItiranChanged)
                End If

            End With

        Catch ex As Exception
            ' Frame 0 names CellUpdateFromEditor in the message, which Finally shows together with
            ' any W_ErrMsg set by the locking or reading calls above.
            Dim ST As New System.Diagnostics.StackTrace()
            Dim SF As System.Diagnostics.StackFrame = ST.GetFrame(0)
            W_ErrMsg = ex.Message & vbCrLf & vbCrLf & SF.GetMethod.ReflectedType.ToString & vbCrLf & SF.GetMethod.Name
        Finally
            If W_ErrMsg <> "" Then
                MessageBox.Show(W_ErrMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' セル背景色変更処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetLineBackColor(ByVal PI_Row As Integer)
        Dim W_ErrMsg As String = ""

        Try
            With spdMaster.ActiveSheet
                ' Column 1 is the delete flag, read through CBool. A flagged row locks and paints
                ' every column from 2 to the last one, and its header takes the changed-row color.
                If CBool(.Cells(PI_Row, 1).Value) Then  '削除→ロック
                    SpdComm.SetCellState(spdMaster.ActiveSheet, PI_Row, 2, PI_Row, .ColumnCount - 1, SpdComm.genmCellState.UnEditable_Skip)
                    .Cells(PI_Row, 2, PI_Row, .ColumnCount - 1).BackColor = SpdComm.spdDeathRowBackColor
                    .RowHeader.Rows(PI_Row).BackColor = gcolorChangeRow
                Else
                    ' A row that is not flagged gets its normal lock states from SetSpdCellLock. A
                    ' negative result exits, and Finally shows any message it placed in W_ErrMsg.
                    If SetSpdCellLock(PI_Row, PI_Row, W_ErrMsg) < 0 Then Exit Try
                End If
            End With

        Catch ex As Exception
            ' The error text names SetLineBackColor and is shown as a warning box by Finally.
            Dim ST As New System.Diagnostics.StackTrace()
            Dim SF As System.Diagnostics.StackFrame = ST.GetFrame(0)
            W_ErrMsg = ex.Message & vbCrLf & vbCrLf & SF.GetMethod.ReflectedType.ToString & vbCrLf & SF.GetMethod.Name
        Finally
            If W_ErrMsg <> "" Then
                MessageBox.Show(W_ErrMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

#End Region

End Class
