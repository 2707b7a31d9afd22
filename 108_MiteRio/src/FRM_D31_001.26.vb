' Manages the detail spreadsheet and footer of a partial form class, where each record spans
' `DanSuu` spreadsheet rows. Adding a record sets the decimal places of the price and amount cells
' from `m_Target`. It fills a code and name from `m_DenkuSir` and sets whether the check and
' delete-check cells can be edited. The footer routine shows or hides the tax total and the
' foreign-currency total from the tax flag, the old slip number and the foreign flag. Confirming
' or clearing a delete check locks or restores the record's cells, then renumbers and recomputes
' totals from that record.
Option Explicit On
Option Strict Off

Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors

Partial Public Class FRM_D31_001
    Inherits FRM_COM01_001

    'データ行追加
    Private Sub SpdAddNewRow(ByVal PI_RowPos As Integer, Optional ByVal PI_DenkuCd As String = "")
        ' `strErr` stays empty unless an exception is caught, so the `Finally` block shows a
        ' warning only on failure and nothing is rethrown.
        Dim strErr As String = ""
        Try
            'スプレッドに行追加
            SpdComm2.AddNewRow(m_SpdInfo, spd1_Main, PI_RowPos, SpdComm2.cellBorderType.Meisai_Top, "*")

            '内部処理
            'スプレッド項目の属性設定
            With m_SpdInfo
                ' `.Dan` is the field's row offset inside the record and `.Retu` its column, so
                ' `PI_RowPos` must be the record's first row. The cast expects the cell type
                ' placed by `AddNewRow` to be a `CurrencyCellType`, otherwise the catch block
                ' reports it.
                With .Fld(fldId.TANKA)
                    CType(spd1_Main.Cells(PI_RowPos + .Dan, .Retu).CellType, FarPoint.Win.Spread.CellType.CurrencyCellType).DecimalPlaces = m_Target.GAI_TANKA_KETA
                End With
                With .Fld(fldId.KIN)
                    CType(spd1_Main.Cells(PI_RowPos + .Dan, .Retu).CellType, FarPoint.Win.Spread.CellType.CurrencyCellType).DecimalPlaces = m_Target.GAI_KIN_KETA
                End With
                Dim intRtn As Integer
                ' A blank or whitespace-only code falls back to the entry at `m_nInitDenkuIdx`,
                ' otherwise the entry index comes from `FK07_GetDenkuIdx`.
                If PI_DenkuCd.Trim() <> "" Then
                    intRtn = FK07.FK07_GetDenkuIdx(m_DenkuSir, PI_DenkuCd)
                    With .Fld(fldId.DENKU_CD)
                        SpdComm.SetCellValue_String(spd1_Main, PI_RowPos + .Dan, .Retu, m_DenkuSir(intRtn).DENKU_CD)
                    End With
                    With .Fld(fldId.DENKU_RM)
                        SpdComm.SetCellValue_String(spd1_Main, PI_RowPos + .Dan, .Retu, m_DenkuSir(intRtn).DENKU_RM)
                    End With
                Else
                    With .Fld(fldId.DENKU_CD)
                        SpdComm.SetCellValue_String(spd1_Main, PI_RowPos + .Dan, .Retu, m_DenkuSir(m_nInitDenkuIdx).DENKU_CD)
                    End With
                    With .Fld(fldId.DENKU_RM)
                        SpdComm.SetCellValue_String(spd1_Main, PI_RowPos + .Dan, .Retu, m_DenkuSir(m_nInitDenkuIdx).DENKU_RM)
                    End With
                End If

                '新規追加行
                If m_Target.HDATA_NO <> 0 Then                      'V1.4.2①
                    ' The check-mark cell is made editable only when `HDATA_NO` is nonzero; when
                    ' it is zero this method leaves that cell's state as `AddNewRow` set it.
                    With .Fld(fldId.CHECK_MK)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_RowPos + .Dan, .Retu, True)
                    End With
                End If

                '削除チェック可？
                If m_GamenKyoka.RowDel AndAlso PI_RowPos < spd1_Main.RowCount - .DanSuu Then
                    ' Deletion needs the `RowDel` permission and a record that does not start
                    ' inside the last `DanSuu` rows. Example: with `RowCount` 10 and `DanSuu` 2, a
                    ' record starting at row 8 fails the test and gets the locked branch.
                    With .Fld(fldId.DelChk)
                        spd1_Main.Cells(PI_RowPos + .Dan, .Retu).Locked = False
                        SpdComm.SetCellState_Editable(spd1_Main, PI_RowPos + .Dan, .Retu, True)
                    End With
                Else
                    ' Both `Locked` and the editable state are set, so the delete check cannot be
                    ' toggled.
                    With .Fld(fldId.DelChk)
                        spd1_Main.Cells(PI_RowPos + .Dan, .Retu).Locked = True
                        SpdComm.SetCellState_Editable(spd1_Main, PI_RowPos + .Dan, .Retu, False)
                    End With
                End If
            End With

        Catch ex As Exception
            ' Frame 0 is this method's own frame, so the message names this class and method, not
            ' a deeper caller where the exception may have started.
            Dim objStackFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strErr = ex.Message & vbCrLf & vbCrLf _
                   & objStackFrame.GetMethod.ReflectedType.ToString _
                   & vbCrLf & objStackFrame.GetMethod.Name
        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    'フッタにプロパティセット
    Private Function SetFooterPropaties(ByRef PO_ErrMsg As String) As Integer
        ' `-255` is returned when an exception ends the method before `lngRtn` is set to 0, with
        ' the message in `PO_ErrMsg`.
        Dim lngRtn As Integer = -255

        Try
            PO_ErrMsg = ""

            '[V1.4]------------------------------------start
            txtZeiSum.Value = 0
            ' Clears the `Modified` flag after the reset to 0, so that assignment is not left
            ' marked as a change.
            CType(txtZeiSum, GrapeCity.Win.Editors.EditBase).Modified = False 'V1.15.0②
            ' Both outside-tax kinds share the outside label; the inclusive kind gets the inside
            ' label; any other flag hides label and box. When shown, the box stays read-only but
            ' its first side button is enabled.
            Select Case m_Target.TAX_PROC_FL
                Case FKDef.genmTaxProcFl.DenSoto, FKDef.genmTaxProcFl.DenMeisaiSoto
                    With lblZeiSum_Title
                        .Text = "外税計"
                        .Visible = True
                    End With
                    With txtZeiSum
                        CType(txtZeiSum, GrapeCity.Win.Editors.EditBase).ReadOnly = True
                        .SideButtons(0).Enabled = True
                        .Visible = True
                    End With
                Case FKDef.genmTaxProcFl.DenUti
                    With lblZeiSum_Title
                        .Text = "内税計"
                        .Visible = True
                    End With
                    With txtZeiSum
                        CType(txtZeiSum, GrapeCity.Win.Editors.EditBase).ReadOnly = True
                        .SideButtons(0).Enabled = True
                        .Visible = True
                    End With
                Case Else
                    With lblZeiSum_Title
                        .Text = ""
                        .Visible = False
                    End With
                    With txtZeiSum
                        CType(txtZeiSum, GrapeCity.Win.Editors.EditBase).ReadOnly = True
                        .Visible = False
                    End With
            End Select

            '照会No:108の対応
            Dim blnZei As Boolean = True
            ' This runs after the `Select`, so an old slip number of 999999999 hides the tax label
            ' and box whatever the flag chose above.
            If m_SirOld.DEN_NO = 999999999 Then
                blnZei = False
            End If

            lblInpKinSum_Title.Visible = True
            lblInpKinSum.Visible = True
            If blnZei = False Then
                lblZeiSum_Title.Visible = False
                txtZeiSum.Visible = False
            End If
            ' The foreign-currency total is shown only when `GAIKOKU_FL` equals `Soto`.
            If m_Sirsk.GAIKOKU_FL = FKDef.genmGaikokuFl.Soto Then
                lblGokeiGaika_Title.Visible = True
                lblGokeiGaika.Visible = True
            Else
                lblGokeiGaika_Title.Visible = False
                lblGokeiGaika.Visible = False
            End If
            '[V1.4]------------------------------------end
            lngRtn = 0

        Catch ex As Exception
            Dim objStackFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                   & objStackFrame.GetMethod.ReflectedType.ToString _
                   & vbCrLf & objStackFrame.GetMethod.Name
        End Try

        SetFooterPropaties = lngRtn

    End Function

    '明細部の削除が確定されたときの処理
    Private Sub SpdInput_On_DelChk(ByVal PI_FirstRow As Integer)
        Dim strErr As String = ""
        Try
            With m_SpdInfo
                ' When the record's delete check is on, every cell right of the delete-check
                ' column on all `DanSuu` rows is made non-editable. Example: `PI_FirstRow` 4 with
                ' `DanSuu` 2 covers rows 4 and 5.
                If SpdComm.GetCellValue_Boolean(spd1_Main, PI_FirstRow + .Fld(fldId.DelChk).Dan, .Fld(fldId.DelChk).Retu) = True Then
                    For i As Integer = PI_FirstRow To PI_FirstRow + .DanSuu - 1
                        For j As Integer = .Fld(fldId.DelChk).Retu + 1 To .ColCnt_Dsp - 1
                            SpdComm.SetCellState_Editable(spd1_Main, i, j, False)
                        Next

                    Next
                    '残額再計算なし  V1.13.1.0
                    With m_SpdInfo.Fld(fldId.ZEI)
                        ' The tax cell is also locked, so no balance recalculation can be started
                        ' from the deleted record.
                        spd1_Main.Cells(PI_FirstRow + .Dan, .Retu).Locked = True
                    End With
                    '削除行は灰色表示
                    spd1_Main.Cells(PI_FirstRow, .Fld(fldId.DelChk).Retu + 1, PI_FirstRow + .DanSuu - 1, .ColCnt_Dsp - 1).BackColor = SpdComm.spdDeathRowBackColor 'V1.18.0⑤
                Else
                    ' Clearing the check resets the whole block to the locked background, then
                    ' `SpdSetCellState_OneLine` reapplies the record's per-cell states.
                    spd1_Main.Cells(PI_FirstRow, .Fld(fldId.DelChk).Retu + 1, PI_FirstRow + .DanSuu - 1, .ColCnt_Dsp - 1).BackColor = CtlDef.lockedBackColor
                    SpdSetCellState_OneLine(PI_FirstRow)
                End If

                ' Renumbering and total refresh run in both branches, so numbering and totals
                ' follow the new delete state.
                SpdReNumber()
                RefreshTotal(PI_FirstRow)
            End With

        Catch ex As Exception
            Dim objStackFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strErr = ex.Message & vbCrLf & vbCrLf _
                   & objStackFrame.GetMethod.ReflectedType.ToString _
                   & vbCrLf & objStackFrame.GetMethod.Name
        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

End Class
