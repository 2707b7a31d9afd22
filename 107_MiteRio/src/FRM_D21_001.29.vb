' Recalculates the detail grid spd1_Main of FRM_D21_001: it renumbers lines, rewrites each line's
' Fld(29) code when GENKAKE_FL changes, rebuilds totals and tax per rate, and auto-calculates line
' quantity and amount. Each logical line occupies m_SpdInfo.DanSuu physical rows, and a field n
' sits at row offset .Fld(n).Dan and column .Fld(n).Retu inside that block. RefreshTotal clears
' m_BdTotal and the shared MDL_Main.g_TotalByZeirit, fills them row by row through
' AddToTotalByZeirit, and then calls CalcDenpyoZei before reading IKKATUZEI back into the
' controls. Exceptions are caught locally and mostly shown in a message box; the functions report
' 0 on success, -100 on overflow and -255 otherwise.
Option Explicit On
Imports System.Data.Common
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Partial Public Class FRM_D21_001
    Inherits FRM_COM01_001

#Region "定数定義"

#End Region

#Region "メンバー変数"

#End Region

#Region "自動計算"

    ''' <summary>
    ''' Writes a running number into the row header of the first physical row of each logical line.
    ''' Lines whose Fld(0) boolean is True get a blank header and do not use up a number.
    ''' </summary>
    Private Sub SpdReNumber()

        Const THIS_METHOD_NAME As String = C_GAMEN_NAME & "_SpdReNumber"

        Dim strErrMsg As String = ""

        Dim wkLines As Integer
        Dim wkLineNo As Integer = 0

        Try

            wkLines = spd1_Main.RowCount - 1

            '行追加(ROW_ADD)の時には下の空白行は除外する
            If m_GamenKyoka.RowAdd Then
                wkLines = wkLines - m_SpdInfo.DanSuu
            End If

            With m_SpdInfo
                ' The bound stops the loop before a partial block. Example: RowCount 6 and DanSuu
                ' 2 give wkLines 5 and a bound of 4, so rowIdx is 0, 2 and 4. With RowAdd, wkLines
                ' becomes 3 and the bound 2, so only rowIdx 0 and 2 are visited.
                For rowIdx As Integer = 0 To wkLines - (.DanSuu - 1) Step .DanSuu

                    If SpdComm.GetCellValue_Boolean(spd1_Main, rowIdx + .Fld(0).Dan, .Fld(0).Retu) Then

                        ' wkLineNo is not advanced here, so the next line continues the sequence.
                        ' For example, flags False, True, False give the headers 1, blank, 2.
                        spd1_Main.RowHeader.Cells(rowIdx, 0).Value = ""

                    Else
                        wkLineNo = wkLineNo + 1
                        spd1_Main.RowHeader.Cells(rowIdx, 0).Value = wkLineNo

                    End If

                Next

            End With

        Catch ex As Exception

            ' Frame 0 is this method, so the message carries the exception text plus the reflected
            ' type and method name. The error is shown in Finally and is not rethrown.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetMethod.ReflectedType.ToString & vbCrLf _
                        & st.GetMethod.Name

        Finally

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Moves each line's Fld(29) code into the group that matches m_Target.GENKAKE_FL while keeping
    ''' its last digit: Cash gives "02x", Mae gives "03x", and anything else gives "01x". For
    ''' example, "012" becomes "022" under Cash. It also refreshes Fld(1) from the master. Errors go
    ''' only to PO_ErrMsg with a result of -255, and no message box is shown.
    ''' </summary>
    Private Function SpdReplaceDenku_ForGenkakeFlChanging(ByRef PO_ErrMsg As String) _
                            As Integer

        Const THIS_METHOD_NAME As String = C_GAMEN_NAME & "_SpdReplaceDenku_ForGenkakeFlChanging"

        Dim intRtn As Integer = -255

        Dim wkLines As Integer
        Dim rowIdx As Integer
        Dim wkDenku As String
        Dim wkDenkuIdx As Integer

        Try

            wkLines = spd1_Main.RowCount - 1

            With m_SpdInfo
                ' Unlike SpdReNumber and RefreshTotal, this loop visits every block, including the
                ' trailing one that RowAdd excludes elsewhere, and it does not test Fld(0).
                For rowIdx = 0 To wkLines - (.DanSuu - 1) Step .DanSuu

                    wkDenku = SpdComm.GetCellValue_String(spd1_Main, rowIdx + .Fld(29).Dan, .Fld(29).Retu)
                    Select Case wkDenku
                        Case "010", "020", "030"

                            Select Case m_Target.GENKAKE_FL

                                Case FKDef.genmGenKakeFl.Cash
                                    wkDenku = "020"

                                Case FKDef.genmGenKakeFl.Mae
                                    wkDenku = "030"

                                Case Else
                                    wkDenku = "010"

                            End Select

                        Case "012", "022", "032"

                            Select Case m_Target.GENKAKE_FL

                                Case FKDef.genmGenKakeFl.Cash
                                    wkDenku = "022"

                                Case FKDef.genmGenKakeFl.Mae
                                    wkDenku = "032"

                                Case Else
                                    wkDenku = "012"

                            End Select

                        Case "013", "023", "033"

                            Select Case m_Target.GENKAKE_FL

                                Case FKDef.genmGenKakeFl.Cash
                                    wkDenku = "023"

                                Case FKDef.genmGenKakeFl.Mae
                                    wkDenku = "033"

                                Case Else
                                    wkDenku = "013"

                            End Select

                        ' These codes are left unchanged, but they still go through the master
                        ' lookup and are rewritten below.
                        Case "014", _
                            "090", _
                            "091"
                            'NOP

                        Case Else
                            'エラー
                            PO_ErrMsg = "システムエラーです。" & vbCrLf & _
                                        "表示中の伝票の明細に予期しない伝区" & "「" & wkDenku & "」" & "が設定されています。"
                            ' Exit Try skips intRtn = 0, so the function returns -255. Rows
                            ' already rewritten keep their new values, and later rows are not
                            ' touched.
                            Exit Try

                    End Select

                    ' FK07_GetDenkuIdx searches m_DenkuHtu for the code; the check below treats -1
                    ' as not found.
                    wkDenkuIdx = FK07.FK07_GetDenkuIdx(m_DenkuHtu, wkDenku)
                    If wkDenkuIdx = -1 Then
                        'エラー
                        PO_ErrMsg = "システムエラーです。" & vbCrLf & _
                                    "伝区マスタに伝区コード＝" & wkDenku & "のレコードがありません。"
                        Exit Try

                    End If

                    SpdComm.SetCellValue_String(spd1_Main, rowIdx + .Fld(29).Dan, .Fld(29).Retu, wkDenku, False)

                    ' Fld(1) receives DENKU_RM from the matched master record, so the displayed
                    ' name follows the rewritten code.
                    SpdComm.SetCellValue_String(spd1_Main, rowIdx + .Fld(1).Dan, .Fld(1).Retu, m_DenkuHtu(wkDenkuIdx).DENKU_RM, False)


                Next
            End With

            ' This is reached only when every block passed both the code check and the master
            ' lookup.
            intRtn = 0

        Catch ex As Exception

            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetMethod.ReflectedType.ToString & vbCrLf _
                        & st.GetMethod.Name

        Finally

        End Try

        SpdReplaceDenku_ForGenkakeFlChanging = intRtn

    End Function

#End Region

#Region "計算"

    ''' <summary>
    ''' Rebuilds every total from the grid on each call, using only lines whose Fld(0) is False.
    ''' When the result overflows and PI_FirstRow is at least 0, that line's numeric cells are
    ''' zeroed and the method calls itself once with the default -1, so the recursion cannot repeat.
    ''' </summary>
    Private Function RefreshTotal(Optional ByVal PI_FirstRow As Integer = -1) _
                            As Integer

        Const THIS_METHOD_NAME As String = C_GAMEN_NAME & "_RefreshTotal"

        Dim intRtn As Integer = -255
        Dim strErrMsg As String = ""

        Try
            ' Clearing both first is required because AddToTotalByZeirit merges into existing
            ' entries. Without this step, every refresh would add the grid onto the previous sums.
            m_BdTotal.Initialize()
            MDL_Main.g_TotalByZeirit.Clear()

            Dim wkLines As Integer
            Dim rowIdx As Integer
            Dim wkKin As Decimal
            Dim wkZeirit As Integer
            Dim wkZeioff As Decimal
            Dim wkLineZei As Decimal
            Dim wkGai_Kin As Decimal
            Dim blnOverFlow As Boolean
            Dim recKazeiUriCd As String
            Dim recKazeiUriRm As String

            wkLines = spd1_Main.RowCount - 1

            '行追加(ROW_ADD)の時には下の空白行は除外する
            If m_GamenKyoka.RowAdd Then
                wkLines = wkLines - m_SpdInfo.DanSuu
            End If

            With m_SpdInfo
                For rowIdx = 0 To wkLines - (.DanSuu - 1) Step .DanSuu

                    If Not SpdComm.GetCellValue_Boolean(spd1_Main, rowIdx + .Fld(0).Dan, .Fld(0).Retu) Then

                        ' Field 19 feeds KIN, 32 the tax rate, 33 ZEIOFF, 34 the line tax and 17
                        ' GAI_KIN. Field 31 is the code and field 25 the name used for grouping.
                        wkKin = SpdComm.GetCellValue_Decimal(spd1_Main, rowIdx + .Fld(19).Dan, .Fld(19).Retu)
                        wkZeirit = SpdComm.GetCellValue_Integer(spd1_Main, rowIdx + .Fld(32).Dan, .Fld(32).Retu)
                        wkZeioff = SpdComm.GetCellValue_Decimal(spd1_Main, rowIdx + .Fld(33).Dan, .Fld(33).Retu)
                        wkLineZei = SpdComm.GetCellValue_Decimal(spd1_Main, rowIdx + .Fld(34).Dan, .Fld(34).Retu)
                        wkGai_Kin = SpdComm.GetCellValue_Decimal(spd1_Main, rowIdx + .Fld(17).Dan, .Fld(17).Retu)

                        recKazeiUriCd = SpdComm.GetCellValue_String(spd1_Main, rowIdx + .Fld(31).Dan, .Fld(31).Retu)
                        recKazeiUriRm = SpdComm.GetCellValue_String(spd1_Main, rowIdx + .Fld(25).Dan, .Fld(25).Retu)

                        With m_BdTotal
                            .LineCnt += 1
                            .KIN += wkKin
                            .ZEIOFF += wkZeioff
                            .ZEI += wkLineZei
                            .GAI_KIN += wkGai_Kin
                        End With

                        AddToTotalByZeirit(recKazeiUriCd, recKazeiUriRm, wkZeirit, wkKin, wkZeioff, wkLineZei)

                    End If

                Next

            End With

            ' This must run after the loop because it derives IKKATUZEI from the finished group
            ' sums, and the lines below read IKKATUZEI.
            CalcDenpyoZei()

            With m_BdTotal
                SetNumericLabelText(Me.lblInpKinSum, .KIN)
                SetNumericLabelText(Me.lblGokeiGaika, .GAI_KIN)
            End With

            ' The tax box shows the sum of IKKATUZEI over all groups, and Modified is cleared
            ' after the value is set. The ReadOnly assignment after this block makes the box
            ' read-only on every refresh.
            With Me.txtZeiSum
                .Value = 0

                For i As Integer = 0 To g_TotalByZeirit.Count - 1
                    .Value += g_TotalByZeirit(i).IKKATUZEI
                Next

                .Modified = False
            End With
            Me.txtZeiSum.ReadOnly = True

            ' Side button 0 is enabled only in these two modes with more than one rate group; this
            ' method never disables it.
            If m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenSoto OrElse
                m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenMeisaiSoto Then
                If g_TotalByZeirit.Count > 1 Then
                    Me.txtZeiSum.ReadOnly = True
                    Me.txtZeiSum.SideButtons(0).Enabled = True
                End If
            End If

            ' In these two modes the grand total adds the group taxes to KIN. For example, KIN
            ' 10000 with IKKATUZEI 1000 shows 11000. In the other modes KIN is shown alone.
            If m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenSoto OrElse
                m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenMeisaiSoto Then
                Dim wkZeiKin As Decimal = 0
                For i As Integer = 0 To g_TotalByZeirit.Count - 1
                    wkZeiKin += g_TotalByZeirit(i).IKKATUZEI
                Next

                SetNumericLabelText(Me.lblGokeiKin, m_BdTotal.KIN + wkZeiKin)
            Else
                SetNumericLabelText(Me.lblGokeiKin, m_BdTotal.KIN)
            End If

            blnOverFlow = True
            With m_BdTotal
                ' Only KIN is range-checked, against ±99,999,999,999.
                If -99999999999D <= .KIN AndAlso .KIN <= 99999999999D Then
                    blnOverFlow = False
                End If
            End With
            If blnOverFlow Then
                intRtn = -100
            Else
                intRtn = 0
            End If

        Catch ex As OverflowException

            ' A Decimal overflow during summing or tax calculation gives the same -100 result as
            ' the range check.
            intRtn = -100

        Catch ex As Exception

            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetMethod.ReflectedType.ToString & vbCrLf _
                        & st.GetMethod.Name

        Finally

            ' The inner RefreshTotal() shows its own message if it fails, and its return value is
            ' ignored; this call still returns -100 and shows the overflow message.
            If intRtn = -100 Then
                strErrMsg = "入力した数値が大きすぎます。"

                If PI_FirstRow > -1 Then
                    ZeroClearWhenOverFlow(PI_FirstRow)
                    RefreshTotal()
                End If
            End If

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        RefreshTotal = intRtn

    End Function

    ''' <summary>
    ''' Finds the entry whose ZEIRIT and KAZEI_CD both match by a linear search, and creates it if
    ''' none exists. KAZEI_RM is taken from the first line of each group only.
    ''' </summary>
    Private Sub AddToTotalByZeirit(ByVal PI_KazeiUriCd As String, _
                                    ByVal PI_KazeiUriRm As String, _
                                    ByVal PI_Zeirit As Integer, _
                                    ByVal PI_Kin As Decimal, _
                                    ByVal PI_Zeioff As Decimal, _
                                    ByVal PI_LineZei As Decimal)

        Const THIS_METHOD_NAME As String = C_GAMEN_NAME & "_AddToTotalByZeirit"

        Dim strErrMsg As String = ""
        Dim wkIdx As Integer = -1

        Try

            If g_TotalByZeirit.Count > 0 Then
                For i As Integer = 0 To g_TotalByZeirit.Count - 1
                    If g_TotalByZeirit(i).ZEIRIT = PI_Zeirit AndAlso g_TotalByZeirit(i).KAZEI_CD = PI_KazeiUriCd Then
                        wkIdx = i
                        Exit For
                    End If
                Next
            End If

            Dim rec As typTotalByZeirit = Nothing

            If wkIdx = -1 Then
                rec.Initialize()
                rec.ZEIRIT = PI_Zeirit
                rec.KAZEI_CD = PI_KazeiUriCd
                rec.KAZEI_RM = PI_KazeiUriRm
                rec.KIN = PI_Kin
                rec.ZEIOFF = PI_Zeioff
                rec.ZEI = PI_LineZei
                g_TotalByZeirit.Add(rec)
            Else
                ' The record is copied out, updated and stored back at the same index, so the list
                ' holds the new sums.
                rec = g_TotalByZeirit(wkIdx)
                With rec
                    .KIN += PI_Kin
                    .ZEIOFF += PI_Zeioff
                    .ZEI += PI_LineZei
                End With
                g_TotalByZeirit(wkIdx) = rec
            End If


        Catch ex As Exception

            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetMethod.ReflectedType.ToString & vbCrLf _
                        & st.GetMethod.Name

        Finally

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' For each rate group, sets IKKATUZEI to the document-level tax rounded to whole units with
    ''' m_Sirsk.TAX_HSU_FL. It sets HasuuZei to IKKATUZEI minus the summed line taxes. When
    ''' blnHasuuOnly is True, the existing IKKATUZEI is kept and only re-rounded, and the difference
    ''' is refreshed.
    ''' </summary>
    Private Sub CalcDenpyoZei(Optional blnHasuuOnly As Boolean = False)

        Const THIS_METHOD_NAME As String = C_GAMEN_NAME & "_CalcDenpyoZei"

        Dim strErrMsg As String = ""

        Dim wkZeiKin As Decimal = 0
        Dim wkUsedZei As Decimal = 0
        Dim wkHasuuZei As Decimal = 0


        Try
            If g_TotalByZeirit.Count > 0 Then
                For i As Integer = 0 To g_TotalByZeirit.Count - 1
                    Dim rec As typTotalByZeirit = New typTotalByZeirit

                    rec = g_TotalByZeirit(i)

                    If blnHasuuOnly Then
                        wkZeiKin = rec.IKKATUZEI
                    Else
                        Select Case m_Target.TAX_PROC_FL
                            Case FKDef.genmTaxProcFl.DenUti
                                ' Under DenUti the tax is extracted from a tax-inclusive amount.
                                ' For example, KIN 11000 at rate 10 gives 11000 × 10 / 110 = 1000.
                                wkZeiKin = rec.KIN * rec.ZEIRIT / (100 + rec.ZEIRIT)

                            Case FKDef.genmTaxProcFl.DenMeisaiSoto
                                wkZeiKin = rec.ZEI

                            Case Else
                                ' Under the remaining modes the tax is charged on top of the
                                ' amount. For example, KIN 10500 at rate 8 gives 840, and with
                                ' line taxes summing to 838 the HasuuZei becomes 2.
                                wkZeiKin = rec.KIN * rec.ZEIRIT / 100

                        End Select

                    End If

                    wkUsedZei = rec.ZEI

                    wkZeiKin = COM07_RoundDecimal(wkZeiKin, 0, m_Sirsk.TAX_HSU_FL, False)
                    wkHasuuZei = wkZeiKin - wkUsedZei

                    rec.IKKATUZEI = wkZeiKin
                    rec.HasuuZei = wkHasuuZei

                    ' Writing the record back is what makes IKKATUZEI and HasuuZei visible to
                    ' RefreshTotal.
                    g_TotalByZeirit(i) = rec
                Next
            End If


        Catch ex As Exception

            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetMethod.ReflectedType.ToString & vbCrLf _
                        & st.GetMethod.Name

        Finally

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Zeroes the numeric fields of the line whose block starts at PI_FirstRow. Fields 10 and 11
    ''' are zeroed only when FK01.gunyUSE_IRISU_CASE is Ari. Fields 19 and 17 are the ones
    ''' RefreshTotal adds into KIN and GAI_KIN, so the following recalculation drops this line's
    ''' contribution. No exceptions are caught here.
    ''' </summary>
    Private Sub ZeroClearWhenOverFlow(ByVal PI_FirstRow As Integer)

        With m_SpdInfo

            If FK01.gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Ari Then
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(10).Dan, .Fld(10).Retu, 0, False)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(11).Dan, .Fld(11).Retu, 0, False)
            End If

            ' The Dan offsets are added to PI_FirstRow, so the argument must be the first physical
            ' row of a block.
            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(13).Dan, .Fld(13).Retu, 0, False)

            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(12).Dan, .Fld(12).Retu, 0, False)

            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(18).Dan, .Fld(18).Retu, 0, False)

            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(19).Dan, .Fld(19).Retu, 0, False)

            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(16).Dan, .Fld(16).Retu, 0, False)

            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(17).Dan, .Fld(17).Retu, 0, False)

        End With

    End Sub

    ''' <summary>
    ''' Returns the product of IriSur and CaseSur in PO_Sur, rounded with UpDown to
    ''' FK01.gKetaSUR_SYOSU_CALC decimals; for example, 12 × 3 gives 36. A result outside
    ''' ±9,999,999, or an overflow, sets PO_Sur to 0 and shows a re-entry message.
    ''' </summary>
    Private Sub AutoCalc_Sur(ByVal PI_IriSur As Decimal, ByVal PI_CaseSur As Decimal, _
                                ByRef PO_Sur As Decimal)

        Const THIS_METHOD_NAME As String = C_GAMEN_NAME & "_AutoCalc_Sur"

        Dim strErrMsg As String = ""
        Dim blnOverFlowError As Boolean = False

        Dim wkSur As Decimal = 0

        Try

            wkSur = COM07_RoundDecimal(PI_IriSur * PI_CaseSur, FK01.gKetaSUR_SYOSU_CALC, COM07_RoundKbn.UpDown, False)

            If -9999999D > wkSur OrElse wkSur > 9999999D Then
                blnOverFlowError = True
            End If

        Catch ex As OverflowException

            blnOverFlowError = True

        Catch ex As Exception

            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetMethod.ReflectedType.ToString & vbCrLf _
                        & st.GetMethod.Name

        Finally

            ' Overflow replaces any message set in the general catch and forces the output to 0.
            ' After a different exception, PO_Sur gets whatever wkSur held, which is 0 if rounding
            ' never completed.
            If blnOverFlowError Then
                wkSur = 0
                strErrMsg = "数量の自動計算でオーバーフローしました。" & vbCrLf & _
                            "入数、ケース数を再入力して下さい。"
            End If

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        PO_Sur = wkSur

    End Sub

    ''' <summary>
    ''' Returns in PO_Kin an amount rounded to whole units with PI_KngHsuFl. For example, quantity 3
    ''' at price 1250 gives 3750. When PI_G_TankaFl is "K", PI_Jur is multiplied by the price
    ''' instead of PI_Sur.
    ''' </summary>
    Private Sub AutoCalc_Kin(ByVal PI_Jur As Decimal, _
                                ByVal PI_G_TankaFl As String, _
                                ByVal PI_Sur As Decimal, ByVal PI_Tanka As Decimal, _
                                ByVal PI_KngHsuFl As FKDef.genmKngHsuFl, _
                                ByRef PO_Kin As Decimal)

        Const THIS_METHOD_NAME As String = C_GAMEN_NAME & "_AutoCalc_Kin"

        Dim strErrMsg As String = ""
        Dim blnOverFlowError As Boolean = False

        Dim wkKin As Decimal = 0

        Try

            wkKin = COM07_RoundDecimal(PI_Sur * PI_Tanka, 0, PI_KngHsuFl, True)

            If PI_G_TankaFl = "K" Then
                wkKin = COM07_RoundDecimal(PI_Jur * PI_Tanka, 0, PI_KngHsuFl, True)
            Else
                wkKin = COM07_RoundDecimal(PI_Sur * PI_Tanka, 0, PI_KngHsuFl, True)
            End If


            ' The limit of ±99,999,999,999 is the same one RefreshTotal applies to the document
            ' total KIN.
            If -99999999999D > wkKin OrElse wkKin > 99999999999D Then
                blnOverFlowError = True
            End If

        Catch ex As OverflowException

            blnOverFlowError = True

        Catch ex As Exception

            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetMethod.ReflectedType.ToString & vbCrLf _
                        & st.GetMethod.Name

        Finally

            ' On overflow the amount becomes 0 and the user is asked to re-enter the quantity and
            ' price. The caller still receives PO_Kin and must not treat 0 as a valid computed
            ' amount.
            If blnOverFlowError Then
                wkKin = 0
                strErrMsg = "金額の自動計算でオーバーフローしました。" & vbCrLf & _
                            "数量、単価を再入力して下さい。"
            End If

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        PO_Kin = wkKin

    End Sub

#End Region

End Class
