' Maintains the detail grid's automatic lines: a yen-conversion line plus a rounding-difference
' line for a foreign-currency total, and a fee line directly below a transfer line. It also
' updates the footer payment amounts and applies a record's delete checkbox to its cells. Each
' record spans m_SpdInfo.DanSuu consecutive sheet rows, and each cell is addressed as the record's
' first row plus a field's Dan offset, in that field's Retu column. Searches for reusable lines
' skip records whose Fld(0) delete box is checked. When row adding is permitted, the last DanSuu
' rows form the blank entry record and are left out of searches. Failures become a message naming
' the failing method, which is either shown in a dialog or passed back through an error-message
' argument.
Imports System.Text

Imports FarPoint.Win.Spread

Imports MiteRio.CtlDef
Imports MiteRio.FKDef
Imports MiteRio.FK01
Imports MiteRio.FK05Main
Imports MiteRio.FK07

Partial Public Class FRM_D81_001
    Inherits FRM_COM01_001

    '=====================================================================
    'Form内共通変数
    '=====================================================================

    Private Sub SpdAutoAdd_GaikaMeisai(ByVal PI_SirGokei_Yen As Decimal, ByVal PI_SirGokei_Gaika As Decimal, ByVal PI_Rate As Decimal)
        ' Writes the converted amount to the first live record coded 310, adding one at the end if
        ' none exists. It then writes the yen total minus that amount to the first live 31A/31B
        ' record, adding one only when the difference is nonzero.
        Dim strErrMsg As String = ""

        Try
            ' The cell editor stays hidden while cells are written by code; ShowEditor near the
            ' end restores it at m_curRow/m_curCol.
            HideEditor(False)

            ' Rounds to zero decimals using the rounding mode from the supplier's KNG_HSU_FL.
            ' Example: 100.50 × 110 = 11055, and a yen total of 11060 gives a difference of 5, so
            ' code 31B.
            Dim nKansanKin As Decimal = CDec(Com07.COM07_RoundDecimal(PI_SirGokei_Gaika * PI_Rate, 0, CType(m_Sirsk.KNG_HSU_FL, Com07.Com07_RoundKbn), False))
            Dim nSagaku As Decimal = PI_SirGokei_Yen - nKansanKin
            ' A positive difference maps to 31B and a negative one to 31A; zero leaves the code
            ' empty and no new row is created.
            Dim strSagakuDenku As String
            If nSagaku = 0 Then
                strSagakuDenku = ""
            ElseIf nSagaku > 0 Then
                strSagakuDenku = "31B"
            Else
                strSagakuDenku = "31A"
            End If

            With m_SpdInfo
                Dim nLastRow As Integer
                Dim nDenkuIdx As Integer
                Dim strDenkuCd As String
                Dim nTargetRow As Integer = -1

                nDenkuIdx = FK07.FK07_GetDenkuIdx(m_DenkuSha, "310")
                nLastRow = spd1_Main.RowCount - 1
                ' With row adding allowed, the trailing blank entry record is excluded, so new
                ' lines go where that blank record starts.
                If m_GamenKyoka.RowAdd Then
                    nLastRow = nLastRow - m_SpdInfo.DanSuu
                End If
                ' Steps one record at a time. Example: RowCount 8, DanSuu 2, RowAdd on gives
                ' nLastRow 5, so records start at rows 0, 2 and 4, and an added record starts at
                ' row 6.
                For nRow As Integer = 0 To nLastRow - .DanSuu + 1 Step .DanSuu
                    Dim bDel As Boolean
                    With .Fld(0)
                        bDel = SpdComm.GetCellValue_Boolean(spd1_Main, nRow + .Dan, .Retu)
                    End With
                    With .Fld(13)
                        strDenkuCd = SpdComm.GetCellValue_String(spd1_Main, nRow + .Dan, .Retu)
                    End With
                    If Not bDel AndAlso strDenkuCd = "310" Then
                        nTargetRow = nRow
                        Exit For
                    End If
                Next
                If nTargetRow = -1 Then
                    ' SpdAddNewRow is expected to create the record at this position with the 310
                    ' code and name already filled in.
                    nTargetRow = nLastRow + 1
                    With m_DenkuSha(nDenkuIdx)
                        SpdAddNewRow(nTargetRow, .DENKU_CD, .DENKU_RM)
                    End With
                End If
                With .Fld(7)
                    SpdComm.SetCellValue_Decimal(spd1_Main, nTargetRow + .Dan, .Retu, nKansanKin, False)
                End With
            End With

            With m_SpdInfo
                Dim nLastRow As Integer
                Dim nDenkuIdx As Integer
                Dim strDenkuCd As String
                Dim nTargetRow As Integer = -1

                nDenkuIdx = FK07.FK07_GetDenkuIdx(m_DenkuSha, strSagakuDenku)
                nLastRow = spd1_Main.RowCount - 1
                If m_GamenKyoka.RowAdd Then
                    nLastRow = nLastRow - m_SpdInfo.DanSuu
                End If
                For nRow As Integer = 0 To nLastRow - .DanSuu + 1 Step .DanSuu
                    Dim bDel As Boolean
                    With .Fld(0)
                        bDel = SpdComm.GetCellValue_Boolean(spd1_Main, nRow + .Dan, .Retu)
                    End With
                    With .Fld(13)
                        strDenkuCd = SpdComm.GetCellValue_String(spd1_Main, nRow + .Dan, .Retu)
                    End With
                    If Not bDel Then
                        ' Either difference code matches, so when the sign changes the existing
                        ' line is reused and re-coded instead of a second line being added.
                        If strDenkuCd = "31A" OrElse strDenkuCd = "31B" Then
                            nTargetRow = nRow
                            Exit For
                        End If
                    End If
                Next
                If nTargetRow = -1 AndAlso nSagaku <> 0 Then
                    nTargetRow = nLastRow + 1
                    With m_DenkuSha(nDenkuIdx)
                        SpdAddNewRow(nTargetRow, .DENKU_CD, .DENKU_RM)
                    End With
                End If
                If nTargetRow <> -1 Then
                    ' With a zero difference, an existing difference line keeps its old code and
                    ' name, but its amount is overwritten with 0.
                    If strSagakuDenku <> "" Then
                        With .Fld(13)
                            SpdComm.SetCellValue_String(spd1_Main, nTargetRow + .Dan, .Retu, m_DenkuSha(nDenkuIdx).DENKU_CD, False)
                        End With
                        With .Fld(1)
                            SpdComm.SetCellValue_String(spd1_Main, nTargetRow + .Dan, .Retu, m_DenkuSha(nDenkuIdx).DENKU_RM, False)
                        End With
                    End If
                    With .Fld(7)
                        SpdComm.SetCellValue_Decimal(spd1_Main, nTargetRow + .Dan, .Retu, nSagaku, False)
                    End With
                End If
            End With

            ' Renumbering and totals run after both lines are written, so the footer reflects the
            ' new amounts.
            ShowEditor(m_curRow, m_curCol, False, False)
            SpdReNumber()
            RefreshTotal(-1)

        Catch ex As Exception
            ' Frame 0 is this method, so the message ends with the class and method name.
            Dim objFrame As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & objFrame.GetMethod().ReflectedType.ToString() & vbCrLf & objFrame.GetMethod().Name
        Finally
            ' The dialog is shown from Finally, so any message set before leaving the Try is
            ' displayed exactly once.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Computes the fee for the transfer record starting at PI_FirstRow_of_FuriKin, then writes it
    ''' to a fee record placed immediately after that record. The fee record also receives copies of
    ''' the transfer record's account (Fld 14) and its Fld 2 and Fld 6 values.
    ''' </summary>
    Private Sub SpdAutoAdd_TesuuryoMeisai(ByVal PI_FirstRow_of_FuriKin As Integer)
        Dim nTesuryo1 As Decimal, nTesuryo2 As Decimal, nTesuryo3 As Decimal, nTesuryo4 As Decimal
        Dim strErrMsg As String = ""
        Dim intRet As Integer
        Dim strKozaCd As String, strFld2Val As String, strFld6Val As String
        Dim nFuriKin As Decimal
        Dim nDenkuIdx As Integer
        Dim nTesuryo As Decimal
        nTesuryo = 0

        Try
            With m_SpdInfo
                With .Fld(14)
                    strKozaCd = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow_of_FuriKin + .Dan, .Retu)
                End With
                With .Fld(2)
                    strFld2Val = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow_of_FuriKin + .Dan, .Retu)
                End With
                With .Fld(6)
                    strFld6Val = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow_of_FuriKin + .Dan, .Retu)
                End With
                With .Fld(7)
                    nFuriKin = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow_of_FuriKin + .Dan, .Retu)
                End With
            End With

            ' The fee line uses code 381 when the slip type is Maeuke, otherwise 311; this code
            ' also decides whether the following record can be reused.
            If m_Target.SHADEN_SYU_FL = FKDef.genmNyuShaDenSyuFl.Maeuke Then
                nDenkuIdx = FK07.FK07_GetDenkuIdx(m_DenkuSha, "381")
            Else
                nDenkuIdx = FK07.FK07_GetDenkuIdx(m_DenkuSha, "311")
            End If

            ' A zero transfer amount leaves the fee at 0, and so does a blank account code when
            ' the fee is not fixed.
            If nFuriKin <> 0 Then
                If m_Sirsk.FB_TESURYO_FL = FKDef.genmFbTesuryoFl.Kotei Then
                    nTesuryo = m_Sirsk.FB_TESURYO
                ElseIf strKozaCd.Trim() <> "" Then
                    Dim typKoza As New CLS_M24_Koza.gtypKoza
                    intRet = m_clsKoza.GetOneKoza(strKozaCd, typKoza, strErrMsg)
                    ' Code 15 replaces GetOneKoza's message with a not-found message. Other
                    ' failures keep GetOneKoza's message. Exit Sub still runs Finally, so the
                    ' message is shown.
                    If intRet <> 0 Then
                        If intRet = 15 Then
                            strErrMsg = "システムエラーです。" & vbCrLf & "口座マスタから該当データを取得できませんでした。" & vbCrLf & "（口座マスタ　口座コード[" & strKozaCd & "]）"
                        End If
                        Exit Sub
                    End If

                    ' Only a negative return ends the method. A return of 15 leaves all four tiers
                    ' at 0, so the fee becomes 0.
                    intRet = Read_M25_FURI_TESURYO(strKozaCd, nFuriKin, nTesuryo1, nTesuryo2, nTesuryo3, nTesuryo4, strErrMsg)
                    If intRet < 0 Then
                        Exit Sub
                    End If

                    ' DokoDoten selects tier 1 and DokoTaten selects tier 2. Any other setting
                    ' selects tier 3 when the transfer method is Bunsyo, and tier 4 otherwise.
                    Select Case m_Sirsk.FB_TAKO_FL
                        Case FKDef.genmFbTakoFl.DokoDoten
                            nTesuryo = nTesuryo1
                        Case FKDef.genmFbTakoFl.DokoTaten
                            nTesuryo = nTesuryo2
                        Case Else
                            If m_Sirsk.FB_FURI_HOU_FL = FKDef.genmFbFuriHouFl.Bunsyo Then
                                nTesuryo = nTesuryo3
                            Else
                                nTesuryo = nTesuryo4
                            End If
                    End Select
                End If
            End If

            With m_SpdInfo
                Dim nLastRow As Integer
                Dim strDenkuCd As String
                Dim nTargetRow As Integer = -1

                nLastRow = spd1_Main.RowCount - 1
                If m_GamenKyoka.RowAdd Then
                    nLastRow = nLastRow - m_SpdInfo.DanSuu
                End If
                ' Only the record directly after the transfer record is examined; a matching fee
                ' line anywhere else is not found.
                Dim nRow As Integer = PI_FirstRow_of_FuriKin + .DanSuu
                If nRow <= nLastRow - .DanSuu + 1 Then
                    Dim bDel As Boolean
                    With .Fld(0)
                        bDel = SpdComm.GetCellValue_Boolean(spd1_Main, nRow + .Dan, .Retu)
                    End With
                    With .Fld(13)
                        strDenkuCd = SpdComm.GetCellValue_String(spd1_Main, nRow + .Dan, .Retu)
                    End With
                    If Not bDel AndAlso strDenkuCd = m_DenkuSha(nDenkuIdx).DENKU_CD Then
                        nTargetRow = nRow
                    End If
                End If

                ' With no existing fee line and a zero fee, nothing is written. An existing fee
                ' line is always rewritten, even with a 0 fee.
                If nTargetRow <> -1 OrElse nTesuryo <> 0 Then
                    If nTargetRow = -1 Then
                        ' The new record is inserted directly below the transfer record, which
                        ' keeps fee and transfer lines adjacent.
                        nTargetRow = PI_FirstRow_of_FuriKin + m_SpdInfo.DanSuu
                        With m_DenkuSha(nDenkuIdx)
                            SpdAddNewRow(nTargetRow, .DENKU_CD, .DENKU_RM)
                        End With
                    End If
                    With .Fld(14)
                        SpdComm.SetCellValue_String(spd1_Main, nTargetRow + .Dan, .Retu, strKozaCd, False)
                    End With
                    With .Fld(2)
                        SpdComm.SetCellValue_String(spd1_Main, nTargetRow + .Dan, .Retu, strFld2Val, False)
                    End With
                    With .Fld(6)
                        SpdComm.SetCellValue_String(spd1_Main, nTargetRow + .Dan, .Retu, strFld6Val, False)
                    End With
                    With .Fld(7)
                        SpdComm.SetCellValue_Decimal(spd1_Main, nTargetRow + .Dan, .Retu, nTesuryo, False)
                    End With
                End If
            End With

            ' Only renumbering is done here; totals are not refreshed by this method.
            SpdReNumber()

        Catch ex As Exception
            Dim objFrame As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & objFrame.GetMethod().ReflectedType.ToString() & vbCrLf & objFrame.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Reads the four fee tiers for an account and amount from M25_FURI_TESURYO into the ByRef
    ''' outputs. It returns 0 on success and 15 when the query reports Com01Err.Inv; otherwise it
    ''' returns -255 with PO_ErrMsg set.
    ''' </summary>
    Private Function Read_M25_FURI_TESURYO(ByVal PI_KozaCd As String, ByVal PI_Kin As Decimal, ByRef PO_Tesuryo1 As Decimal, ByRef PO_Tesuryo2 As Decimal, ByRef PO_Tesuryo3 As Decimal, ByRef PO_Tesuryo4 As Decimal, ByRef PO_ErrMsg As String) As Integer
        Dim intRet As Integer = -255
        Dim errRet As Com01Def.Com01Err
        Dim sbSql As New StringBuilder
        Dim ds As DataSet = Nothing

        Try
            PO_Tesuryo1 = 0
            PO_Tesuryo2 = 0
            PO_Tesuryo3 = 0
            PO_Tesuryo4 = 0
            PO_ErrMsg = ""

            sbSql.Length = 0
            ' Rows are ordered by TO_KIN ascending, and TOP 1 picks the smallest upper bound at or
            ' above the amount. Example: bounds 30000 and 9999999 with an amount of 50000 select
            ' the 9999999 row.
            sbSql.AppendLine("SELECT TOP 1 ")
            sbSql.AppendLine(" M25.TESURYO_1, M25.TESURYO_2, M25.TESURYO_3, M25.TESURYO_4 ")
            sbSql.AppendLine("FROM ")
            sbSql.AppendLine(" M25_FURI_TESURYO AS M25 ")
            sbSql.AppendLine("WHERE ")
            ' Doubling single quotes keeps the account and company codes inside their SQL string
            ' literals.
            sbSql.AppendLine(" M25.KOZA_CD = '" & Replace(PI_KozaCd, "'", "''") & "' AND ")
            sbSql.AppendLine(" M25.TO_KIN >= " & CStr(PI_Kin) & " AND ")
            sbSql.AppendLine(" M25.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' ")
            sbSql.AppendLine("ORDER BY ")
            sbSql.AppendLine(" M25.TO_KIN ASC ")

            ds = New DataSet
            errRet = FK01.gcnnMain.ExecuteAdapter(sbSql.ToString(), ds, "")
            If errRet <> 0 Then
                If errRet = Com01Def.Com01Err.Inv Then
                    ' An Inv result sets no message, leaving the caller to word the not-found
                    ' case.
                    intRet = 15
                    Exit Try
                End If
                PO_ErrMsg = "振込料マスタの読み込みに失敗しました。"
                Exit Try
            End If

            ' If the query succeeds but returns no row, Rows(0) throws, and the Catch returns -255
            ' with the exception message.
            Dim dr As DataRow = ds.Tables(0).Rows(0)
            PO_Tesuryo1 = CDec(dr("TESURYO_1"))
            PO_Tesuryo2 = CDec(dr("TESURYO_2"))
            PO_Tesuryo3 = CDec(dr("TESURYO_3"))
            PO_Tesuryo4 = CDec(dr("TESURYO_4"))

            intRet = 0

        Catch ex As Exception
            Dim objFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objFrame.GetMethod().ReflectedType.ToString() & vbCrLf & objFrame.GetMethod().Name
        Finally
            ' Disposal errors are swallowed so they cannot replace the return value or message.
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        Return intRet
    End Function

    ''' <summary>
    ''' Calculates this month's payment (passing the current slip's DATA_NO) and the scheduled
    ''' payment, both keyed on the slip date text. Only the scheduled amount is shown on a label
    ''' here. Returns 0 on success or -255 with a message naming the failed step.
    ''' </summary>
    Private Function SetFooterPropaties(ByRef PO_ErrMsg As String) As Integer
        Dim intRet As Integer = -255

        Try
            PO_ErrMsg = ""

            ' If this fails, the scheduled-payment calculation is skipped and the label is left
            ' unchanged.
            If GetTougetuSiharaiGak(m_Sirsk.CD, txtDenYmd.Text, m_nTougetuSiharai, PO_ErrMsg, m_Target.DATA_NO) <> 0 Then
                PO_ErrMsg = "当月支払額の算出に失敗しました。" & vbCrLf & vbCrLf & PO_ErrMsg
                Exit Try
            End If

            If GetSiharaiYoteiGak(m_Sirsk.SIHSK_CD, txtDenYmd.Text, m_nSiharaiYotei, PO_ErrMsg) <> 0 Then
                PO_ErrMsg = "支払予定額の算出に失敗しました。" & vbCrLf & vbCrLf & PO_ErrMsg
                Exit Try
            End If

            ' m_nTougetuSiharai is only stored here; this method does not display it.
            SetNumericLabelText(lblSiharaiYotei, m_nSiharaiYotei)

            intRet = 0

        Catch ex As Exception
            Dim objFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objFrame.GetMethod().ReflectedType.ToString() & vbCrLf & objFrame.GetMethod().Name
        End Try

        Return intRet
    End Function

    ''' <summary>
    ''' Applies the delete checkbox of the record starting at PI_FirstRow. Checked records become
    ''' read-only and take the deleted-row colour; unchecked ones get their normal cell state back.
    ''' Totals are then recalculated for that record.
    ''' </summary>
    Private Sub SpdInput_On_DelChk(ByVal PI_FirstRow As Integer)
        Dim strErrMsg As String = ""

        Try
            With m_SpdInfo
                Dim bDel As Boolean
                With .Fld(0)
                    bDel = SpdComm.GetCellValue_Boolean(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With

                If bDel Then
                    For nRow As Integer = PI_FirstRow To PI_FirstRow + .DanSuu - 1
                        ' Columns start just right of the checkbox, so the checkbox stays editable
                        ' and the deletion can be undone.
                        For nCol As Integer = .Fld(0).Retu + 1 To .ColCnt_Dsp - 1
                            SpdComm.SetCellState_Editable(spd1_Main, nRow, nCol, False)
                        Next
                    Next
                    With m_SpdInfo.Fld(11)
                        ' Fld 11 is locked explicitly as well as made non-editable by the loop
                        ' above.
                        spd1_Main.Cells(PI_FirstRow + .Dan, .Retu).Locked = True
                    End With
                    spd1_Main.Cells(PI_FirstRow, .Fld(0).Retu + 1, PI_FirstRow + .DanSuu - 1, .ColCnt_Dsp - 1).BackColor = SpdComm.spdDeathRowBackColor
                Else
                    ' The whole range is reset to the locked colour first; SpdSetCellState_OneLine
                    ' then reapplies each cell's own state on top of it.
                    spd1_Main.Cells(PI_FirstRow, .Fld(0).Retu + 1, PI_FirstRow + .DanSuu - 1, .ColCnt_Dsp - 1).BackColor = CtlDef.lockedBackColor
                    SpdSetCellState_OneLine(PI_FirstRow, False)
                End If
            End With

            SpdReNumber()
            ' Deleted records are skipped by the automatic-line searches, so unchecking a line can
            ' make it eligible for reuse again.
            RefreshTotal(PI_FirstRow)

        Catch ex As Exception
            Dim objFrame As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & objFrame.GetMethod().ReflectedType.ToString() & vbCrLf & objFrame.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

End Class
