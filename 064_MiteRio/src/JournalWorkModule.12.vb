' Reads deposit journal work rows, summed per voucher and joined to the company's mapping table,
' and appends them as journal entries to the shared g_NykSiwake array. Rows sharing a DATA_NO get
' one slip number from the module-level counter _journalSlipNo, so slip numbers keep rising across
' calls. When PI_IsAkaTenki is True, the query selects the non-zero DATA_KBN rows and negates
' every amount. Progress goes through the shared m_Step_ReadWk step, and the caller's form can
' cancel between rows.
Option Strict Off
Option Explicit On

Partial Module JournalWorkModule


    ''' <summary>
    ''' Result codes: 0 on success, 15 when the adapter reports Inv, -100 on cancel, and -255 for
    ''' any other adapter failure or exception, with PO_ErrMsg set in those last cases.
    ''' </summary>
    Private Function ReadWkData_Nyk_1_Denpyo(ByRef PI_frmSyori As FRM_COM09_001, ByVal PI_IsAkaTenki As Boolean, ByRef PO_ErrMsg As String) As Integer
        ReadWkData_Nyk_1_Denpyo = -255

        Dim rtn As Com01Def.Com01Err
        Dim strSQL As String
        Dim rsWork As DataSet = Nothing
        Dim ii As Integer, idx As Integer, prv_idx As Integer
        Dim ZeihonTaisyou As Boolean
        Dim grpKey As typGrpKey = New typGrpKey

        Try
            PO_ErrMsg = ""

            strSQL = ""

            ' The inner query sums KIN, ZEIOFF and ZEI over every distinct combination of the
            ' other selected columns. TEG_NO and TEG_YMD use MAX, so differing bill numbers do not
            ' split a group.
            strSQL = strSQL & "SELECT "
            strSQL = strSQL & " WK.* "
            strSQL = strSQL & "FROM "
            strSQL = strSQL & " ("
            strSQL = strSQL & "SELECT "
            strSQL = strSQL & " SW.DATA_NO, "
            strSQL = strSQL & " SW.DEN_YMD, "
            strSQL = strSQL & " SW.TEKI_NM1, "
            strSQL = strSQL & " SW.TEKI_NM2, "
            strSQL = strSQL & " SW.DEN_NO, "
            strSQL = strSQL & " SW.TOKSK_CD, "
            strSQL = strSQL & " SW.M32_DAIJIN_HJO, "
            strSQL = strSQL & " SW.M32_TOKSK_RM, "
            strSQL = strSQL & " SW.M28_DAIJIN_BMN, "
            strSQL = strSQL & " SW.DENKU_CD, "
            strSQL = strSQL & " SW.DENKU_RM, "
            strSQL = strSQL & " SW.KNG_FUGO, "
            strSQL = strSQL & " SW.M24_DAIJIN_HJO, "
            strSQL = strSQL & " SW.M24_BANK_KM, "
            strSQL = strSQL & " MAX(SW.TEG_NO) AS TEG_NO, "
            strSQL = strSQL & " MAX(SW.TEG_YMD) AS TEG_YMD, "
            strSQL = strSQL & " SW.KARI_KMK, "
            strSQL = strSQL & " SW.KASI_KMK, "
            strSQL = strSQL & " DSM.KARI_BMN_FL AS C84_KARI_BMN_FL, "
            strSQL = strSQL & " DSM.KARI_BMN AS C84_KARI_BMN, "
            strSQL = strSQL & " DSM.KARI_HJO_FL AS C84_KARI_HJO_FL, "
            strSQL = strSQL & " DSM.KARI_HJO AS C84_KARI_HJO, "
            strSQL = strSQL & " DSM.KASI_BMN_FL AS C84_KASI_BMN_FL, "
            strSQL = strSQL & " DSM.KASI_BMN AS C84_KASI_BMN, "
            strSQL = strSQL & " DSM.KASI_HJO_FL AS C84_KASI_HJO_FL, "
            strSQL = strSQL & " DSM.KASI_HJO AS C84_KASI_HJO, "
            strSQL = strSQL & " DSM.TEKIYOU AS C84_TEKIYOU, "
            strSQL = strSQL & " DSM.FUSEN AS C84_FUSEN, "
            strSQL = strSQL & " DSM.DENSI_BUNSYO AS C84_DENSI_BUNSYO, "

            ' Negating the sums here lets the rest of the method build entries with the same code
            ' for both modes; only the signs of the amounts differ.
            If PI_IsAkaTenki Then
                strSQL = strSQL & " SUM(SW.KIN) * -1 AS KIN, "
                strSQL = strSQL & " SUM(SW.ZEIOFF) * -1 AS ZEIOFF, "
                strSQL = strSQL & " SUM(SW.ZEI) * -1 AS ZEI "
            Else
                strSQL = strSQL & " SUM(SW.KIN) AS KIN, "
                strSQL = strSQL & " SUM(SW.ZEIOFF) AS ZEIOFF, "
                strSQL = strSQL & " SUM(SW.ZEI) AS ZEI "
            End If

            strSQL = strSQL & "FROM "
            strSQL = strSQL & " WF24_SIWAKE_NYK AS SW "
            strSQL = strSQL & " INNER JOIN C84_DAIJIN AS DSM ON "
            strSQL = strSQL & "  (SW.DENKU_CD = DSM.DENKU_CD AND "
            ' Quotes in the company code are doubled so it embeds as a literal. Being an inner
            ' join, source rows with no TENKI_KBN 1 mapping for this company and DENKU_CD are
            ' dropped.
            strSQL = strSQL & "   DSM.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' AND "
            strSQL = strSQL & "   DSM.TENKI_KBN = " & 1 & ") "

            strSQL = strSQL & "WHERE "

            ' The two modes read disjoint rows: DATA_KBN 0 normally, any other DATA_KBN when
            ' PI_IsAkaTenki is True.
            If PI_IsAkaTenki Then
                strSQL = strSQL & " SW.DATA_KBN <> " & 0 & " "
            Else
                strSQL = strSQL & " SW.DATA_KBN = " & 0 & " "
            End If

            strSQL = strSQL & "GROUP BY "
            strSQL = strSQL & " SW.DATA_NO, "
            strSQL = strSQL & " SW.DEN_YMD, "
            strSQL = strSQL & " SW.TEKI_NM1, "
            strSQL = strSQL & " SW.TEKI_NM2, "
            strSQL = strSQL & " SW.DEN_NO, "
            strSQL = strSQL & " SW.TOKSK_CD, "
            strSQL = strSQL & " SW.M32_DAIJIN_HJO, "
            strSQL = strSQL & " SW.M32_TOKSK_RM, "
            strSQL = strSQL & " SW.M28_DAIJIN_BMN, "
            strSQL = strSQL & " SW.DENKU_CD, "
            strSQL = strSQL & " SW.DENKU_RM, "
            strSQL = strSQL & " SW.KNG_FUGO, "
            strSQL = strSQL & " SW.M24_DAIJIN_HJO, "
            strSQL = strSQL & " SW.M24_BANK_KM, "
            strSQL = strSQL & " SW.KARI_KMK, "
            strSQL = strSQL & " SW.KASI_KMK, "
            strSQL = strSQL & " DSM.KARI_BMN_FL, "
            strSQL = strSQL & " DSM.KARI_BMN, "
            strSQL = strSQL & " DSM.KARI_HJO_FL, "
            strSQL = strSQL & " DSM.KARI_HJO, "
            strSQL = strSQL & " DSM.KASI_BMN_FL, "
            strSQL = strSQL & " DSM.KASI_BMN, "
            strSQL = strSQL & " DSM.KASI_HJO_FL, "
            strSQL = strSQL & " DSM.KASI_HJO, "
            strSQL = strSQL & " DSM.TEKIYOU, "
            strSQL = strSQL & " DSM.FUSEN, "
            strSQL = strSQL & " DSM.DENSI_BUNSYO "
            strSQL = strSQL & ") AS WK "

            strSQL = strSQL & "WHERE "
            ' Groups whose three sums are all zero are skipped. For example, a +1000 row and a
            ' -1000 row with identical keys produce no entry.
            strSQL = strSQL & " NOT (WK.KIN = 0 AND WK.ZEIOFF = 0 AND WK.ZEI = 0) "

            strSQL = strSQL & "ORDER BY "
            ' Rows of one DATA_NO arrive together within a date, which the group-change test in
            ' the loop relies on to assign a single slip number.
            strSQL = strSQL & " WK.DEN_YMD, WK.DATA_NO, WK.KASI_KMK, WK.DENKU_CD "

            rsWork = New DataSet
            rtn = FK01.gcnnMain.ExecuteAdapter(strSQL, rsWork, "")
            ' The Inv result returns 15 without a message. Other failures keep the initial -255
            ' and set the message.
            If (rtn <> Com01Def.Com01Err.Ok) Then
                If (rtn = Com01Def.Com01Err.Inv) Then
                    ReadWkData_Nyk_1_Denpyo = 15
                Else
                    PO_ErrMsg = "大臣仕訳ワーク(入金)の読み込みに失敗しました。"
                End If
                Exit Function
            End If

            ' The new rows are appended after the existing entries. For example, with Length 5 and
            ' 3 rows, idx starts at 4, the upper bound becomes 7, and the new rows fill indexes 5
            ' to 7.
            idx = g_NykSiwake.Length - 1
            ReDim Preserve g_NykSiwake(idx + rsWork.Tables(0).Rows.Count)

            ' The sentinel makes the first row always start a new group, as long as no DATA_NO
            ' equals Short.MinValue.
            grpKey.DATA_NO = Short.MinValue
            prv_idx = 0

            For ii = 0 To rsWork.Tables(0).Rows.Count - 1

                Dim dr As DataRow = rsWork.Tables(0).Rows(ii)
                ' A new DATA_NO takes the next slip number and captures its header fields from its
                ' first row. Later rows of the same DATA_NO reuse them.
                If CInt(dr("DATA_NO")) <> grpKey.DATA_NO Then
                    grpKey.DATA_NO = CInt(dr("DATA_NO"))
                    _journalSlipNo = _journalSlipNo + 1
                    grpKey.VoucherNo = _journalSlipNo
                    grpKey.VoucherDate = CStr(dr("DEN_YMD")).Trim
                    grpKey.TEKI_NM1 = CStr(dr("TEKI_NM1")).Trim
                    grpKey.TEKI_NM2 = CStr(dr("TEKI_NM2")).Trim
                    grpKey.TORISK_CD = CStr(dr("TOKSK_CD")).Trim
                    grpKey.TORISK_DAIJIN_HJO = CStr(dr("M32_DAIJIN_HJO")).Trim
                    grpKey.BUKA_DAIJIN_BMN = CStr(dr("M28_DAIJIN_BMN")).Trim
                    prv_idx = 0
                End If


                ' A KNG_FUGO of -1 marks the entry for GyakuSiwake after it is filled.
                If (CInt(dr("KNG_FUGO")) = -1) Then
                    ZeihonTaisyou = True
                Else
                    ZeihonTaisyou = False
                End If
                idx = idx + 1
                prv_idx = prv_idx + 1
                With g_NykSiwake(idx)
                    .DATA_NO = grpKey.DATA_NO
                    .DENPYO_YMD = grpKey.VoucherDate
                    .DENPYO_NO = grpKey.VoucherNo

                    '借方勘定科目
                    .KARI_KMK = dr("KARI_KMK")


                    '借方補助()
                    If CInt(dr("C84_KARI_HJO_FL")) = 1 Then
                        ' For these codes the debit sub-account comes from the row's
                        ' M24_DAIJIN_HJO; otherwise it comes from the group's M32_DAIJIN_HJO.
                        ' Either is right-aligned to width 4, for example "12" becomes "  12".
                        Select Case CStr(dr("DENKU_CD")).Trim
                            Case "613", "610", "611", "614", "683", "680", "681", "684", "61D", "61F", "61W", "61X"
                                .KARI_HJO = CStr(dr("M24_DAIJIN_HJO")).Trim.PadLeft(4)
                            Case Else
                                .KARI_HJO = grpKey.TORISK_DAIJIN_HJO.Trim.PadLeft(4)
                        End Select
                    Else
                        .KARI_HJO = dr("C84_KARI_HJO")
                    End If

                    '★消費税
                    .KARI_ZEI_KMK = dr("KARI_KMK")  '=科目
                    ' This is set after KARI_HJO so it copies the already resolved sub-account.
                    .KARI_ZEI_HJO = .KARI_HJO       '=補助()

                    '借方部門
                    If CInt(dr("C84_KARI_BMN_FL")) = 1 Then
                        ' Flag 1 takes the department from the group's M28_DAIJIN_BMN; any other
                        ' flag uses the fixed department in the mapping row. The credit side
                        ' follows the same rule.
                        .KARI_BMN = grpKey.BUKA_DAIJIN_BMN.Trim.PadLeft(4)
                    Else
                        .KARI_BMN = dr("C84_KARI_BMN")
                    End If

                    '借方税区分
                    .KARI_ZEIKBN = C_ZEIKBN_BLANK

                    '借方金額
                    .KARI_GAK = dr("KIN")

                    '借方税金額
                    Select Case CStr(dr("DENKU_CD")).Trim
                        ' Only these codes carry tax on the debit side, using the summed ZEI with
                        ' the Komi flag. All other codes, and the credit side always, get zero tax
                        ' and Exclude.
                        Case "611", "617", "618", "681", "687", "61Y", "61Z"
                            .KARI_ZEI = CDec(dr("ZEI"))     '消費税額=消費税額
                            .KARI_ZEI_FL = JournalTaxFlag.Komi    '課税仕入区分=内税
                        Case Else
                            .KARI_ZEI = 0
                            .KARI_ZEI_FL = JournalTaxFlag.Exclude
                    End Select

                    '貸方勘定科目
                    .KASI_KMK = dr("KASI_KMK")


                    '貸方補助()
                    If CInt(dr("C84_KASI_HJO_FL")) = 1 Then
                        .KASI_HJO = grpKey.TORISK_DAIJIN_HJO.Trim.PadLeft(4)
                    Else
                        .KASI_HJO = dr("C84_KASI_HJO")
                    End If

                    '★消費税
                    .KASI_ZEI_KMK = dr("KASI_KMK")  '=科目
                    .KASI_ZEI_HJO = .KASI_HJO       '=補助()

                    '貸方部門
                    If CInt(dr("C84_KASI_BMN_FL")) = 1 Then
                        .KASI_BMN = grpKey.BUKA_DAIJIN_BMN.Trim.PadLeft(4)
                    Else
                        .KASI_BMN = dr("C84_KASI_BMN")
                    End If

                    '貸方税区分
                    .KASI_ZEIKBN = C_ZEIKBN_BLANK

                    '貸方金額
                    .KASI_GAK = dr("KIN")

                    '貸方税金額
                    .KASI_ZEI = 0
                    .KASI_ZEI_FL = JournalTaxFlag.Exclude

                    '摘要
                    .Summary = CStr(dr("C84_TEKIYOU")).Trim
                    ' A blank mapping TEKIYOU falls back to DepositDescriptionMode. In DataNo
                    ' mode, TORISK_CD "A01", sub-account "  12", slip 7 and DATA_NO 3 give "A01 12
                    ' 7(3)". In TekiNm mode the two trimmed names are joined with no separator.
                    If .Summary = "" Then
                        Select Case DepositDescriptionMode
                            Case genmTekiyou.DataNo
                                .Summary = Trim(grpKey.TORISK_CD) & " " & Trim(grpKey.TORISK_DAIJIN_HJO) & " " & CStr(grpKey.VoucherNo) & "(" & CStr(grpKey.DATA_NO) & ")"
                            Case genmTekiyou.TekiNm
                                .Summary = Trim(grpKey.TEKI_NM1) & Trim(grpKey.TEKI_NM2)
                            Case Else
                                .Summary = ""
                        End Select
                    End If

                    '付箋
                    .FUSEN = dr("C84_FUSEN")

                    .DENSI_BUNSYO = CStr(dr("C84_DENSI_BUNSYO")).Trim

                    '手形有りの場合項目設定
                    Select Case CStr(dr("DENKU_CD")).Trim
                        ' Bill fields are filled only for these codes; every other entry has them
                        ' cleared to empty and None.
                        Case "614", "684", "61D", "61F"
                            .BillNo = CStr(dr("TEG_NO")).Trim
                            .TEG_SYUBETU = genmDjnTegSyubetu.PromissoryNote
                            .BillDate = CStr(dr("TEG_YMD")).Trim
                            .TORISK_NM = CStr(dr("M32_TOKSK_RM")).Trim
                            .BANK_NM = CStr(dr("M24_BANK_KM")).Trim
                        Case Else
                            .BillNo = ""
                            .TEG_SYUBETU = genmDjnTegSyubetu.None
                            .BillDate = ""
                            .TORISK_NM = ""
                            .BANK_NM = ""
                    End Select

                    ' GyakuSiwake runs only after every field of the entry is set, so it works on
                    ' the complete entry.
                    .GyakuSiwakeFlg = ZeihonTaisyou
                    If g_NykSiwake(idx).GyakuSiwakeFlg Then
                        Call GyakuSiwake(g_NykSiwake(idx))
                    End If
                End With

                ' The bar moves from PbrVal toward PbrVal+100 as rows are processed. With 4 rows
                ' the offsets are 25, 50, 75 and 100. With no rows the loop body never runs, so
                ' there is no division by zero.
                PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal + CInt((ii + 1) * 100 / rsWork.Tables(0).Rows.Count), m_Step_ReadWk.PbrMax)
                ' DoEvents lets the form handle a cancel click. On cancel, the entries already
                ' written and the enlarged array remain.
                Application.DoEvents()
                If PI_frmSyori.CancelClicked Then
                    ReadWkData_Nyk_1_Denpyo = -100
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Function
                End If
            Next

            ReadWkData_Nyk_1_Denpyo = 0
            Exit Function

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message names this module and
            ' function after the exception text.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                    & sf.GetMethod().ReflectedType.ToString & ControlChars.NewLine _
                    & sf.GetMethod().Name
        Finally
            ' Disposal errors are swallowed so they cannot replace the result or message already
            ' set.
            Try
                If rsWork IsNot Nothing Then
                    rsWork.Dispose()
                    rsWork = Nothing
                End If
            Catch ex As Exception
            End Try

            ' This runs on every exit, including failure and cancel, so the step always advances
            ' by its full 100 and the next reader starts after this range.
            m_Step_ReadWk.PbrVal = m_Step_ReadWk.PbrVal + 100
            PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal, m_Step_ReadWk.PbrMax)
        End Try
    End Function


End Module
