' Drives record-level behaviour of the detail grid spd1_Main and sets up the footer totals area. A
' record spans m_SpdInfo.DanSuu sheet rows. Each field is found by adding its Dan offset to the
' record's first row and using its Retu column, so the two grid methods take that first row as
' their anchor. The delete-check and new-row routines show their own failures in a message box.
' SetFooterPropaties instead hands a return code and message back to its caller.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.SubControls
Imports GrapeCity.Framework.Windows.InputMan

Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001


#Region "定数"

#End Region

    '---------------------------------------------------------------------------
    '   モジュール変数
    '---------------------------------------------------------------------------
#Region "モジュール変数"


#End Region

#Region "V06.08.00 削除チェック時、行アクティブ設定処理"
    ''' <summary>
    ''' Takes the first sheet row of a record. If the delete box is ticked, every cell to the right
    ''' of the checkbox in all DanSuu rows is made non-editable and painted spdDeathRowBackColor. If
    ''' it is unticked, the whole area first gets lockedBackColor, and then SpdSetCellState_OneLine
    ''' restores the record's cell states. Anything that call sets afterwards therefore takes
    ''' precedence over the blanket colour.
    ''' </summary>
    Private Sub SpdInput_On_DelChk(ByVal PI_FirstRow As Integer)
        Dim wMsg As String = ""
        Try
            Const FUNCTION_NAME As String = "SpdInput_On_DelChk"

            With m_SpdInfo
                If SpdComm.GetCellValue_Boolean(spd1_Main, PI_FirstRow + .Fld(fldId.DelChk).Dan, .Fld(fldId.DelChk).Retu) = True Then
                    ' Example: with a first row of 6 and DanSuu 2, rows 6 and 7 are covered, from
                    ' column DelChk.Retu+1 up to ColCnt_Dsp-1.
                    For row = PI_FirstRow To PI_FirstRow + .DanSuu - 1
                        For iCol As Integer = .Fld(fldId.DelChk).Retu + 1 To .ColCnt_Dsp - 1
                            SpdComm.SetCellState_Editable(spd1_Main, row, iCol, False)
                        Next
                    Next
                    ' For the foreign-currency price and amount cells, Locked is set on top of the
                    ' non-editable state.
                    spd1_Main.Cells(PI_FirstRow + m_SpdInfo.Fld(29).Dan, m_SpdInfo.Fld(29).Retu).Locked = True '外貨単価ロック
                    spd1_Main.Cells(PI_FirstRow + m_SpdInfo.Fld(28).Dan, m_SpdInfo.Fld(28).Retu).Locked = True '外貨金額ロック
                    spd1_Main.Cells(PI_FirstRow, .Fld(fldId.DelChk).Retu + 1,
                                    PI_FirstRow + .DanSuu - 1, .ColCnt_Dsp - 1).BackColor = spdDeathRowBackColor
                Else
                    spd1_Main.Cells(PI_FirstRow, .Fld(fldId.DelChk).Retu + 1,
                                    PI_FirstRow + .DanSuu - 1, .ColCnt_Dsp - 1).BackColor = lockedBackColor
                    SpdSetCellState_OneLine(PI_FirstRow)
                End If
            End With

            ' Renumbering and the totals refresh run whichever way the box was changed.
            SpdReNumber()
            RefreshTotal(PI_FirstRow)


        Catch ex As Exception
            ' Frame 0 of a trace built here is this method itself, so the message names this class
            ' and method. The Finally block shows a message only when the Catch filled wMsg.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            wMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name

        Finally
            If wMsg <> "" Then
                MessageBox.Show(wMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region

#Region "SpdConductNew"
    ''' <summary>
    ''' Inserts a record at PI_RowPos through SpdComm2.AddNewRow and then fills its defaults. These
    ''' are the currency decimal places from m_Target, the initial slip class code and remark taken
    ''' from m_Denku(m_nInitDenkuIdx), and the editability of the order-number cell and the delete
    ''' checkbox.
    ''' </summary>
    Private Sub SpdAddNewRow(ByVal PI_RowPos As Integer)
        Dim wMsg As String = ""

        Try
            SpdComm2.AddNewRow(m_SpdInfo, spd1_Main, PI_RowPos, SpdComm2.cellBorderType.Meisai_Top, "*")

            With m_SpdInfo

                ' The CType casts require AddNewRow to have given these cells a CurrencyCellType.
                ' Any other type throws, the message box appears, and the remaining setup steps
                ' are skipped.
                CType(spd1_Main.Cells(PI_RowPos + .Fld(fldId.GAI_TANKA).Dan, .Fld(fldId.GAI_TANKA).Retu).CellType, CurrencyCellType).DecimalPlaces = m_Target.GAI_TANKA_KETA '外貨単価小数点桁数

                CType(spd1_Main.Cells(PI_RowPos + .Fld(fldId.GAI_KIN).Dan, .Fld(fldId.GAI_KIN).Retu).CellType, CurrencyCellType).DecimalPlaces = m_Target.GAI_KIN_KETA   '外貨金額小数点桁数

                '伝区、摘要セット
                SpdComm.SetCellValue_String(spd1_Main, PI_RowPos + .Fld(fldId.DENKU_CD).Dan, .Fld(fldId.DENKU_CD).Retu, m_Denku(m_nInitDenkuIdx).DENKU_CD, False)
                SpdComm.SetCellValue_String(spd1_Main, PI_RowPos + .Fld(fldId.DENKU_RM).Dan, .Fld(fldId.DENKU_RM).Retu, m_Denku(m_nInitDenkuIdx).DENKU_RM, False)

                ' When JDATA_NO is 0, the order-number cell keeps whatever editable state
                ' AddNewRow gave it.
                If m_Target.JDATA_NO <> 0 Then
                    '受注No
                    SpdComm.SetCellState_Editable(spd1_Main, PI_RowPos + .Fld(fldId.JYU_NO).Dan, .Fld(fldId.JYU_NO).Retu, True)
                End If


                ' The checkbox is enabled only with RowDel permission and when the record is not
                ' the final block. Example: with DanSuu 2 and RowCount 10, positions 0 to 7 are
                ' below 8 and become deletable, while position 8 does not.
                If (m_GamenKyoka.RowDel = True) AndAlso (PI_RowPos < (spd1_Main.RowCount - .DanSuu)) Then
                    '削除可（フッタ以外）

                    spd1_Main.Cells(PI_RowPos + .Fld(fldId.DelChk).Dan, .Fld(fldId.DelChk).Retu).Locked = False
                    SpdComm.SetCellState_Editable(spd1_Main, PI_RowPos + .Fld(fldId.DelChk).Dan, .Fld(fldId.DelChk).Retu, True)

                Else
                    '削除不可（フッタ）
                    spd1_Main.Cells(PI_RowPos + .Fld(fldId.DelChk).Dan, .Fld(fldId.DelChk).Retu).Locked = True
                    SpdComm.SetCellState_Editable(spd1_Main, PI_RowPos + .Fld(fldId.DelChk).Dan, .Fld(fldId.DelChk).Retu, False)
                End If

            End With


        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            wMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name

        Finally
            If wMsg <> "" Then
                MessageBox.Show(wMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
#End Region

    ''' <summary>
    ''' Returns 0 on success. If any step throws, the value stays -255 and PO_ErrMsg carries the
    ''' message, class and method names.
    ''' </summary>
    Private Function SetFooterPropaties(ByRef PO_ErrMsg As String) As Integer

        SetFooterPropaties = -255   'リターンコード初期化

        Try
            PO_ErrMsg = ""

            '値引表示
            With txtNebiki
                ' The discount starts at 0 and adds KIN_Neb from every tax-rate entry, so an empty
                ' collection shows 0. ValueSign Both lets a negative total display.
                .Value = 0
                .ValueSign = ValueSignControl.Both

                For iZeirit As Integer = 0 To g_TotalByZeirit.Count - 1
                    .Value += g_TotalByZeirit(iZeirit).KIN_Neb
                Next
                ' Clearing Modified after the assignment marks this computed value as not
                ' user-edited.
                .Modified = False

            End With

            '外税額
            With txtZeiSum
                .Value = 0
                .Modified = False
            End With
            ' Both exclusive-tax modes give the 外税計 title and the inclusive mode gives 内税計. Any
            ' other mode hides the tax total, and the bShow check below can still hide it.
            Select Case m_Target.TAX_PROC_FL
                Case FKDef.genmTaxProcFl.DenSoto,
                     FKDef.genmTaxProcFl.DenMeisaiSoto

                    lblZeiSum_Title.Text = "外税計"
                    lblZeiSum_Title.Visible = True

                    With txtZeiSum
                        .ReadOnly = True
                        .SideButtons(0).Enabled = True
                        .Visible = True
                    End With


                Case FKDef.genmTaxProcFl.DenUti
                    lblZeiSum_Title.Text = "内税計"
                    lblZeiSum_Title.Visible = True

                    With txtZeiSum
                        .ReadOnly = True
                        .SideButtons(0).Enabled = True
                        .Visible = True
                    End With


                Case Else
                    lblZeiSum_Title.Text = ""
                    lblZeiSum_Title.Visible = False
                    With txtZeiSum
                        .ReadOnly = True
                        .Visible = False
                    End With

            End Select

            '粗利益
            Dim bShow As Boolean = If(m_UriOld.DEN_NO = 999999999, False, True)
            ' bShow is False only when m_UriOld.DEN_NO equals 999999999. In that case profit,
            ' profit rate, inner-amount sum, discount, tax total and pre-tax total are all hidden,
            ' overriding the Select above.
            lblArariGak_Title.Visible = bShow
            lblArariGak.Visible = bShow

            '粗利益率
            lblArariRitu_Title.Visible = bShow
            lblArariRitu.Visible = bShow

            '内数金額合計
            lblInpKinSum_Title.Visible = bShow
            lblInpKinSum.Visible = bShow

            '値引額
            If m_Toksk.GAIKOKU_FL = FKDef.genmGaikokuFl.Soto Then
                ' For a foreign (Soto) customer the discount stays hidden whatever bShow is.
                lblNebiki_Title.Visible = False
                txtNebiki.Visible = False
            Else
                lblNebiki_Title.Visible = bShow
                txtNebiki.Visible = bShow
            End If

            '外税計
            If bShow = False Then
                lblZeiSum_Title.Visible = False
                txtZeiSum.Visible = False
            End If

            '税抜金額計
            If bShow = False Then
                lblZeiOffGokeiKin_Title.Visible = False
                lblZeiOffGokeiKin.Visible = False
            Else
                ' The pre-tax total appears only when bShow holds and tax is exclusive, either per
                ' slip or per detail.
                If m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenSoto OrElse
                    m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenMeisaiSoto Then

                    lblZeiOffGokeiKin_Title.Visible = True
                    lblZeiOffGokeiKin.Visible = True
                Else
                    lblZeiOffGokeiKin_Title.Visible = False
                    lblZeiOffGokeiKin.Visible = False
                End If
            End If

            '外貨計
            If m_Toksk.GAIKOKU_FL = FKDef.genmGaikokuFl.Soto Then
                ' Foreign-currency total visibility depends only on GAIKOKU_FL, independent of
                ' bShow.
                lblGokeiGaika_Title.Visible = True
                lblGokeiGaika.Visible = True
            Else
                lblGokeiGaika_Title.Visible = False
                lblGokeiGaika.Visible = False
            End If

            ' Reached only when no earlier step threw.
            SetFooterPropaties = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name

        End Try
    End Function

End Class
