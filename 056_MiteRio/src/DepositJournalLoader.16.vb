' Reads the purchase-side journal work table summed per day, and per department when department
' splitting is on, and appends one entry per summed row to the shared g_SirSiwake array. A single
' SQL statement does the grouping and filtering; the loop then walks the rows in date and
' department order, marks where each slip group begins, and fills accounts, departments, tax
' fields, description and the reverse flag. The m_Step_ReadWk progress step is advanced in Finally
' on every exit. The result is 0 on success, 15 when the adapter reports Inv, -100 on cancel, and
' -255 with PO_ErrMsg on other failures.
Option Strict Off
Option Explicit On

Partial Module DepositJournalLoader

#Region "ʕϐ"

#End Region

#Region "ǂݍ݊֘̂ASȂɐݒ肷֐Q"

    ''' <summary>
    ''' PI_IsAkaTenki switches to the non-Real rows with every summed amount negated; otherwise only
    ''' Real rows are read with their sums as stored.
    ''' </summary>
    Private Function ReadWkData_Sir_2_DayGrp(ByRef PI_frmSyori As FRM_COM09_001, ByVal PI_IsAkaTenki As Boolean, ByRef PO_ErrMsg As String) As Integer

        Const THIS_PROCEDURE_NAME As String = "ReadWkData_Sir_2_DayGrp"

        Dim sSQL As String = ""
        Dim iRow As Integer
        Dim MySet As DataSet = Nothing

        Dim i As Integer
        Dim iMeisaiNo As Integer
        Dim GrpKey As typGrpKey = Nothing
        Dim IsKeibetu As Boolean

        ' Preset to -255 so that every early Exit Function and every caught exception reports
        ' failure; only the end of the loop sets 0.
        ReadWkData_Sir_2_DayGrp = -255

        Try

            PO_ErrMsg = ""

            sSQL = ""
            sSQL &= "SELECT "
            sSQL &= " WK.* "
            sSQL &= "FROM "
            sSQL &= " ("
            sSQL &= "SELECT "
            sSQL &= " SW.DEN_YMD, "
            If gunySIWAKE_BMN = genmSiwakeBmn.Ari Then
                sSQL &= " SW.M28_BUGYO_BMN, "
            Else
                ' Without department splitting, a four-space column keeps M28_BUGYO_BMN in the
                ' result so the loop reads it the same way either way; it is then left out of
                ' GROUP BY because it is constant.
                sSQL &= " SPACE(4) AS M28_BUGYO_BMN, "
            End If
            sSQL &= " SW.DENKU_CD, "
            sSQL &= " SW.DENKU_RM, "
            sSQL &= " SW.ZEIDEN_FL, "
            sSQL &= " SW.GENKAKE_FL, "
            sSQL &= " SW.SUR_FUGO, "
            sSQL &= " SW.TANKA_FUGO, "
            sSQL &= " SW.KNG_FUGO, "
            sSQL &= " SW.KAZEI_CD, "
            sSQL &= " SW.ZEIRIT, "
            sSQL &= " SW.BUGYO_I_ZEIKBN, "
            sSQL &= " SW.M52_KARI_KMK, "
            sSQL &= " SW.M52_KARI_HJO_FL, "
            sSQL &= " SW.M52_KARI_HJO, "
            sSQL &= " SW.KARI_KMK, "
            sSQL &= " SW.KASI_KMK, "
            sSQL &= " ISNULL(M01H.ZEIRIT_KBN,0) AS ZEIRIT_KBN, "
            sSQL &= " BSM.KARI_BMN_FL AS C83_KARI_BMN_FL, "
            sSQL &= " BSM.KARI_BMN AS C83_KARI_BMN, "
            sSQL &= " BSM.KARI_HJO_FL AS C83_KARI_HJO_FL, "
            sSQL &= " BSM.KARI_TORISK_KBN AS C83_KARI_TORISK_KBN, "
            sSQL &= " BSM.KASI_BMN_FL AS C83_KASI_BMN_FL, "
            sSQL &= " BSM.KASI_BMN AS C83_KASI_BMN, "
            sSQL &= " BSM.KASI_HJO_FL AS C83_KASI_HJO_FL, "
            sSQL &= " BSM.KASI_TORISK_KBN AS C83_KASI_TORISK_KBN, "
            sSQL &= " BSM.TEKIYOU AS C83_TEKIYOU, "
            sSQL &= " BSM.FUSEN_COLOR AS C83_FUSEN_COLOR, "
            sSQL &= " BSM.FUSEN_MOJI AS C83_FUSEN_MOJI, "
            If PI_IsAkaTenki = True Then
                ' Negation happens after summing, e.g. KARI_GAK rows of 100 and 50 in one group
                ' give -150.
                sSQL &= " SUM(SW.KIN) * -1 AS KIN, "
                sSQL &= " SUM(SW.ZEIOFF) * -1 AS ZEIOFF, "
                sSQL &= " SUM(SW.ZEI) * -1 AS ZEI, "
                sSQL &= " SUM(SW.IKKATUZEI) * -1 AS IKKATUZEI, "
                sSQL &= " SUM(SW.KARI_GAK) * -1 AS KARI_GAK, "
                sSQL &= " SUM(SW.KARI_ZEI) * -1 AS KARI_ZEI, "
                sSQL &= " SUM(SW.KASI_GAK) * -1 AS KASI_GAK, "
                sSQL &= " SUM(SW.KASI_ZEI) * -1 AS KASI_ZEI "
            Else
                sSQL &= " SUM(SW.KIN) AS KIN, "
                sSQL &= " SUM(SW.ZEIOFF) AS ZEIOFF, "
                sSQL &= " SUM(SW.ZEI) AS ZEI, "
                sSQL &= " SUM(SW.IKKATUZEI) AS IKKATUZEI, "
                sSQL &= " SUM(SW.KARI_GAK) AS KARI_GAK, "
                sSQL &= " SUM(SW.KARI_ZEI) AS KARI_ZEI, "
                sSQL &= " SUM(SW.KASI_GAK) AS KASI_GAK, "
                sSQL &= " SUM(SW.KASI_ZEI) AS KASI_ZEI "
            End If
            sSQL &= "FROM "
            sSQL &= " WF23_SIWAKE_SIR AS SW "
            sSQL &= " INNER JOIN C83_BUGYO AS BSM ON "
            sSQL &= "  (SW.DENKU_CD = BSM.DENKU_CD AND "
            ' Single quotes in the company code are doubled so the string literal stays intact.
            sSQL &= "   BSM.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' AND "
            sSQL &= "   BSM.TENKI_KBN = " & CType(genmTenkiKbn.DayGrp, Integer) & ") "
            sSQL &= " LEFT JOIN M01_KAZEI_HD AS M01H ON "
            sSQL &= "  (SW.KAZEI_CD = M01H.KAZEI ) "
            sSQL &= "WHERE "
            sSQL &= " SW.KEIJO_FL = " & CType(FKDef.genmKeijoFl.Sumi, Integer) & " AND "
            ' Drops tax-only lines (ZEIDEN_FL ZeiLine) whose tax is zero when tax processing is
            ' DenSoto or DenMeisaiSoto; zero-tax lines under other processing flags are still
            ' summed.
            sSQL &= " NOT (SW.TAX_PROC_FL IN ( " & CType(genmTaxProcFl.DenSoto, Integer) & ", " & CType(genmTaxProcFl.DenMeisaiSoto, Integer) & ") AND " & " SW.ZEI = 0 AND SW.ZEIDEN_FL = " & CType(genmZeidenFl.ZeiLine, Integer) & ") AND "
            If PI_IsAkaTenki = True Then
                sSQL &= " SW.DATA_KBN <> " & CType(enmDataKbn.Real, Integer) & " "
            Else
                sSQL &= " SW.DATA_KBN = " & CType(enmDataKbn.Real, Integer) & " "
            End If
            sSQL &= "GROUP BY "
            sSQL &= " SW.DEN_YMD, "
            If gunySIWAKE_BMN = genmSiwakeBmn.Ari Then
                sSQL &= " SW.M28_BUGYO_BMN, "
            End If
            sSQL &= " SW.DENKU_CD, "
            sSQL &= " SW.DENKU_RM, "
            sSQL &= " SW.ZEIDEN_FL, "
            sSQL &= " SW.GENKAKE_FL, "
            sSQL &= " SW.SUR_FUGO, "
            sSQL &= " SW.TANKA_FUGO, "
            sSQL &= " SW.KNG_FUGO, "
            sSQL &= " SW.KAZEI_CD, "
            sSQL &= " SW.ZEIRIT, "
            sSQL &= " SW.BUGYO_I_ZEIKBN, "
            sSQL &= " SW.M52_KARI_KMK, "
            sSQL &= " SW.M52_KARI_HJO_FL, "
            sSQL &= " SW.M52_KARI_HJO, "
            sSQL &= " SW.KARI_KMK, "
            sSQL &= " SW.KASI_KMK, "
            ' Grouped on the raw ZEIRIT_KBN while the select maps null to 0, so all null rows fall
            ' into one group and come out as 0.
            sSQL &= " M01H.ZEIRIT_KBN, "
            sSQL &= " BSM.KARI_BMN_FL, "
            sSQL &= " BSM.KARI_BMN, "
            sSQL &= " BSM.KARI_HJO_FL, "
            sSQL &= " BSM.KARI_TORISK_KBN, "
            sSQL &= " BSM.KASI_BMN_FL, "
            sSQL &= " BSM.KASI_BMN, "
            sSQL &= " BSM.KASI_HJO_FL, "
            sSQL &= " BSM.KASI_TORISK_KBN, "
            sSQL &= " BSM.TEKIYOU, "
            sSQL &= " BSM.FUSEN_COLOR, "
            sSQL &= " BSM.FUSEN_MOJI "
            sSQL &= ") AS WK "
            sSQL &= "WHERE "
            ' Groups whose four debit and credit sums are all zero are dropped, e.g. +100 and -100
            ' on the same key net to nothing and produce no entry.
            sSQL &= " NOT (WK.KARI_GAK = 0 AND WK.KARI_ZEI = 0 AND WK.KASI_GAK = 0 AND WK.KASI_ZEI = 0) "

            sSQL &= "ORDER BY "
            ' Date and department lead the ordering so rows of one slip group arrive together,
            ' which the group-change test in the loop relies on.
            If gunySIWAKE_BMN = genmSiwakeBmn.Ari Then
                sSQL &= " WK.DEN_YMD, WK.M28_BUGYO_BMN, WK.KASI_KMK, WK.DENKU_CD "
            Else
                sSQL &= " WK.DEN_YMD, WK.KASI_KMK, WK.DENKU_CD "
            End If

            MySet = New DataSet

            Select Case gcnnMain.ExecuteAdapter(sSQL, MySet, "")

                Case Com01Def.Com01Err.Ok

                Case Com01Def.Com01Err.Inv
                    ' Inv returns 15 without setting an error message.
                    Return 15

                Case Else
                    PO_ErrMsg = "奉行仕訳ワーク(仕入)の読み込みに失敗しました。"
                    Exit Function

            End Select

            ' iRow starts at the last existing index and the array grows by the row count, so the
            ' loop's iRow += 1 writes new entries after the ones already there; with an empty
            ' array iRow is -1 and the first entry lands at 0.
            iRow = g_SirSiwake.Length - 1
            ReDim Preserve g_SirSiwake(iRow + MySet.Tables(0).Rows.Count)

            With GrpKey
                ' Dummy key values that a trimmed row value will not match, so the first row
                ' always opens a group.
                .DEN_YMD = "*---Dummy---*"
                .BUKA_BUGYO_BMN = "*---Dummy---*"
            End With
            iMeisaiNo = 0
            IsKeibetu = False

            For i = 0 To MySet.Tables(0).Rows.Count - 1

                Dim MyRow As DataRow = MySet.Tables(0).Rows.Item(i)

                ' A new group starts when the date or department changes; without department
                ' splitting the department trims to "" on every row, so only the date matters.
                If CStr(MyRow.Item("DEN_YMD")).Trim <> GrpKey.DEN_YMD OrElse _
                   CStr(MyRow.Item("M28_BUGYO_BMN")).Trim <> GrpKey.BUKA_BUGYO_BMN Then

                    IsKeibetu = True

                    With GrpKey
                        .DATA_NO = 0
                        ' Each group uses DATA_NO 0 and the total slip number, and TAX_PROC_FL -1
                        ' is what GetKariZeiKeisan receives for every row.
                        .DEN_NO = C_DEN_NO_TOTAL
                        .DEN_YMD = CStr(MyRow.Item("DEN_YMD")).Trim
                        .TORISK_CD = ""
                        .TORISK_RM = ""
                        .TAX_PROC_FL = CType(-1, genmTaxProcFl)
                        .TOKSK_BUGYO_TORISK = ""
                        .SIRSK_BUGYO_TORISK = ""
                        .BUKA_BUGYO_BMN = CStr(MyRow.Item("M28_BUGYO_BMN")).Trim
                    End With

                    ' Closes the previous group: its last entry gets "*" only if it was the
                    ' group's only row, otherwise " ".
                    If iMeisaiNo > 0 Then
                        If iMeisaiNo = 1 Then
                            g_SirSiwake(iRow).DENPYO_FL = "*"
                        Else
                            g_SirSiwake(iRow).DENPYO_FL = " "
                        End If
                    End If

                    iMeisaiNo = 0

                End If

                Dim WkGyakuSiwakeFlg As Boolean
                ' Reverse when exactly one of SUR_FUGO and TANKA_FUGO is -1 and the other 1
                ' (product -1), or when both are 0 and KNG_FUGO is -1; e.g. 1 and -1 gives true,
                ' -1 and -1 gives 1 and false.
                If (CInt(MyRow.Item("SUR_FUGO")) * CInt(MyRow.Item("TANKA_FUGO"))) = -1 Then
                    WkGyakuSiwakeFlg = True
                ElseIf CInt(MyRow.Item("SUR_FUGO")) = 0 AndAlso CInt(MyRow.Item("TANKA_FUGO")) = 0 AndAlso CInt(MyRow.Item("KNG_FUGO")) = -1 Then
                    WkGyakuSiwakeFlg = True
                Else
                    WkGyakuSiwakeFlg = False
                End If

                iRow += 1
                iMeisaiNo += 1

                With g_SirSiwake(iRow)
                    If IsKeibetu Then
                        ' The first entry of each group is marked "*", the rest " ".
                        .DENPYO_FL = "*"
                    Else
                        .DENPYO_FL = " "
                    End If
                    .DATA_NO = GrpKey.DATA_NO
                    .DENPYO_YMD = GrpKey.DEN_YMD
                    .DENPYO_NO = GrpKey.DEN_NO

                    ' For DENKU_CD "114" the debit account comes from the M52 columns. Its
                    ' sub-account is set only when M52_KARI_HJO_FL is 1 (固定).
                    If CStr(MyRow.Item("DENKU_CD")).Trim = "114" Then

                        .KARI_KMK = CStr(MyRow.Item("M52_KARI_KMK")).Trim
                        If CInt(MyRow.Item("M52_KARI_HJO_FL")) = 1 Then
                            .KARI_HJO = CStr(MyRow.Item("M52_KARI_HJO")).Trim
                        Else
                            .KARI_HJO = ""
                        End If

                    Else

                        .KARI_KMK = CStr(MyRow.Item("KARI_KMK")).Trim
                        .KARI_HJO = ""

                    End If

                    If gunySIWAKE_BMN = genmSiwakeBmn.Ari Then
                        ' Flag 1 takes the group's department. Otherwise the department
                        ' set in C83_BUGYO is used.
                        If CInt(MyRow.Item("C83_KARI_BMN_FL")) = 1 Then
                            .KARI_BMN = GrpKey.BUKA_BUGYO_BMN
                        Else
                            .KARI_BMN = CStr(MyRow.Item("C83_KARI_BMN")).Trim
                        End If
                    Else
                        .KARI_BMN = ""
                    End If

                    .KARI_GAK = CDec(MyRow.Item("KARI_GAK"))
                    .KARI_ZEI = CDec(MyRow.Item("KARI_ZEI"))
                    ' The debit tax calculation code depends on the purchase posting kind, the
                    ' group's TAX_PROC_FL, the row's ZEIDEN_FL and the reverse flag.
                    .KARI_ZEIKEISAN = GetKariZeiKeisan(g_nSirTenkiKbn, GrpKey.TAX_PROC_FL, CType(MyRow.Item("ZEIDEN_FL"), genmZeidenFl), WkGyakuSiwakeFlg)
                    ' The tax category is stored untrimmed; tax type and rate are only filled when
                    ' it is not blank.
                    .KARI_ZEIKBN = CStr(MyRow.Item("BUGYO_I_ZEIKBN"))
                    If Trim(CStr(MyRow.Item("BUGYO_I_ZEIKBN"))) <> "" Then
                        .KARI_ZEISYUBETSU = CStr(MyRow.Item("ZEIRIT_KBN"))
                        .KARI_ZEIRIT = CStr(MyRow.Item("ZEIRIT"))
                    Else
                        .KARI_ZEISYUBETSU = ""
                        .KARI_ZEIRIT = ""
                    End If
                    .KARI_TORISK = ""

                    .KASI_KMK = CStr(MyRow.Item("KASI_KMK")).Trim
                    .KASI_HJO = ""

                    If gunySIWAKE_BMN = genmSiwakeBmn.Ari Then
                        If CInt(MyRow.Item("C83_KASI_BMN_FL")) = 1 Then
                            .KASI_BMN = GrpKey.BUKA_BUGYO_BMN
                        Else
                            .KASI_BMN = CStr(MyRow.Item("C83_KASI_BMN")).Trim
                        End If
                    Else
                        .KASI_BMN = ""
                    End If

                    .KASI_GAK = CDec(MyRow.Item("KASI_GAK"))
                    .KASI_ZEI = CDec(MyRow.Item("KASI_ZEI"))
                    ' Credit side always carries calculation code "1", four blank spaces as tax
                    ' category, and no tax type, rate or partner.
                    .KASI_ZEIKEISAN = "1"
                    .KASI_ZEIKBN = "    "
                    .KASI_ZEISYUBETSU = ""
                    .KASI_ZEIRIT = ""
                    .KASI_TORISK = ""
                    .TEKIYOU = CStr(MyRow.Item("C83_TEKIYOU")).Trim
                    ' With no description set in C83_BUGYO, the slash-formatted slip date plus a
                    ' space and the transaction type name is used instead.
                    If .TEKIYOU = "" Then
                        .TEKIYOU = ToYMDFormat(GrpKey.DEN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & " " & CStr(MyRow.Item("DENKU_RM")).Trim
                    End If

                    .FUSEN_COLOR = CInt(MyRow.Item("C83_FUSEN_COLOR"))
                    .FUSEN_MOJI = CStr(MyRow.Item("C83_FUSEN_MOJI")).Trim

                    .GyakuSiwakeFlg = WkGyakuSiwakeFlg
                    ' GyakuSiwake is called only after every field is filled, so it works on the
                    ' complete stored entry.
                    If g_SirSiwake(iRow).GyakuSiwakeFlg = True Then
                        Call GyakuSiwake(g_SirSiwake(iRow))
                    End If

                End With

                IsKeibetu = False

                ' Progress within the step is the step's base value plus the share of rows done,
                ' e.g. after row 2 of 4 the bar shows PbrVal + 50; PbrVal itself is only advanced
                ' in Finally.
                PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal + CInt((i + 1) * 100 / MySet.Tables(0).Rows.Count), m_Step_ReadWk.PbrMax)
                System.Windows.Forms.Application.DoEvents()
                ' On cancel the entries already written stay in g_SirSiwake, and the slots grown
                ' for the rest remain in the array.
                If PI_frmSyori.CancelClicked = True Then
                    ReadWkData_Sir_2_DayGrp = -100
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Function
                End If

            Next i

            ' The last group has no following group change, so it is closed here the same way.
            If iMeisaiNo > 0 Then
                If iMeisaiNo = 1 Then
                    g_SirSiwake(iRow).DENPYO_FL = "*"
                Else
                    g_SirSiwake(iRow).DENPYO_FL = " "
                End If
            End If

            ' With zero rows the loop does not run, the array keeps its size and the result is 0.
            ReadWkData_Sir_2_DayGrp = 0

        Catch ex As Exception

            ' Frame 0 of a stack trace taken here is this method, so the message ends with its
            ' declaring type and name.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            Try
                ' Errors from disposing are swallowed so they cannot replace the result or skip
                ' the progress update below.
                If MySet IsNot Nothing Then
                    MySet.Dispose()
                    MySet = Nothing
                End If
            Catch ex As Exception
            End Try

            ' Runs on success, failure and cancel alike, so the step always moves ahead by 100 per
            ' call.
            m_Step_ReadWk.PbrVal += 100
            PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal, m_Step_ReadWk.PbrMax)
        End Try

    End Function


#End Region

End Module
