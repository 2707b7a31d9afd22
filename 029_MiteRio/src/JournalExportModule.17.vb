' Reads the purchase journal work table for the supplier-group transfer mode and sums amounts per
' supplier, tax handling, department and account keys. It then appends one export record per
' summed row to the shared g_SirSiwake array. The SQL changes with the global department switch
' gunySIWAKE_BMN and with PI_IsAkaTenki, which selects non-real rows and negates their sums. Rows
' come back sorted by the group key, so one pass can find group breaks and mark each record as
' first, middle, last or alone in its group. Debit and credit accounts, sub-accounts and
' departments come from the work row or from the C81_YAYOI settings, reversed records are passed
' to GyakuSiwake, and progress and cancel are checked on PI_frmSyori after every row.
Option Strict Off
Option Explicit On

Partial Module JournalExportModule

    '
    '［摘　要］ データ読み込み処理	SQLServer2022編
    '
    '---------------------------------------------------------------------------
    '   機能：ＤＢサーバに合わせた読込み処理
    '---------------------------------------------------------------------------
    Private Function ReadWkData_Sir_3_ToriskGrp(ByRef PI_frmSyori As FRM_COM09_001,
                                      ByVal PI_IsAkaTenki As Boolean, ByRef PO_ErrMsg As String) As Integer

        Dim strSQL As String
        Dim dsEXTR As System.Data.DataSet = Nothing
        Dim rtn As Com01Def.Com01Err
        Dim rowEXTR As System.Data.DataRow
        Dim nWrkRecCnt As Integer
        Dim nDataCnt As Integer
        Dim typGrpKeyT As typGrpKey
        Dim bBreak As Boolean
        Dim nRowCnt As Integer

        ' -255 stays as the result after an exception or a database failure other than Inv; only
        ' the later paths overwrite it, with 15, -100 or 0.
        ReadWkData_Sir_3_ToriskGrp = -255

        ' typGrpKeyT holds the key of the group being written plus the values all its records
        ' share: voucher number, voucher date and the supplier's sub-account.
        typGrpKeyT = New typGrpKey()

        ' IsGyakuSiwakeFlg is recomputed for every row before it is used, so no value carries over
        ' between rows.
        Dim IsGyakuSiwakeFlg As Boolean


        Try
            PO_ErrMsg = ""


            strSQL = ""
            strSQL = strSQL & "SELECT "
            strSQL = strSQL & " WK.* "
            strSQL = strSQL & "FROM "
            strSQL = strSQL & " ("
            strSQL = strSQL & "SELECT "
            strSQL = strSQL & " SW.SIRSK_CD, "
            strSQL = strSQL & " SW.TAX_PROC_FL, "
            strSQL = strSQL & " SW.M42_YAYOI_HJO, "
            ' When departments are off, a blank 24-character column named M28_YAYOI_BMN is
            ' selected instead. The row loop can then read that column in both modes, and once
            ' trimmed to "" it never changes between rows, so it never causes a group break.
            If gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                strSQL = strSQL & " SW.M28_YAYOI_BMN, "
            Else
                strSQL = strSQL & " SPACE(24) AS M28_YAYOI_BMN, "
            End If
            strSQL = strSQL & " SW.DENKU_CD, "
            strSQL = strSQL & " SW.DENKU_RM, "
            strSQL = strSQL & " SW.ZEIDEN_FL, "
            strSQL = strSQL & " SW.GENKAKE_FL, "
            strSQL = strSQL & " SW.SUR_FUGO, "
            strSQL = strSQL & " SW.TANKA_FUGO, "
            strSQL = strSQL & " SW.KNG_FUGO, "
            strSQL = strSQL & " SW.KAZEI_CD, "
            strSQL = strSQL & " SW.ZEIRIT, "


            strSQL = strSQL & " SW.M52_KARI_KMK, "
            strSQL = strSQL & " SW.M52_KARI_HJO_FL, "
            strSQL = strSQL & " SW.M52_KARI_HJO, "
            strSQL = strSQL & " SW.KARI_KMK, "
            strSQL = strSQL & " SW.KASI_KMK, "

            ' ISNULL turns a missing M01_KAZEI_HD match from the LEFT JOIN into tax-rate class 0,
            ' so the CInt conversion before GetKariZeiKbn does not meet DBNull.
            strSQL = strSQL & " ISNULL(M01H.ZEIRIT_KBN,0) AS ZEIRIT_KBN, "

            strSQL = strSQL & " YSM.KARI_HJO_FL AS C81_KARI_HJO_FL, "
            strSQL = strSQL & " YSM.KARI_HJO AS C81_KARI_HJO, "
            strSQL = strSQL & " YSM.KARI_BMN_FL AS C81_KARI_BMN_FL, "
            strSQL = strSQL & " YSM.KARI_BMN AS C81_KARI_BMN, "
            strSQL = strSQL & " YSM.KARI_ZEIKBN AS C81_KARI_ZEIKBN, "
            strSQL = strSQL & " YSM.KASI_HJO_FL AS C81_KASI_HJO_FL, "
            strSQL = strSQL & " YSM.KASI_HJO AS C81_KASI_HJO, "
            strSQL = strSQL & " YSM.KASI_BMN_FL AS C81_KASI_BMN_FL, "
            strSQL = strSQL & " YSM.KASI_BMN AS C81_KASI_BMN, "
            strSQL = strSQL & " YSM.KASI_ZEIKBN AS C81_KASI_ZEIKBN, "


            strSQL = strSQL & " YSM.TEKIYOU AS C81_TEKIYOU, "
            strSQL = strSQL & " YSM.TORI_TYPE AS C81_TORI_TYPE, "
            strSQL = strSQL & " YSM.SEISEIMOTO AS C81_SEISEIMOTO, "
            strSQL = strSQL & " YSM.MEMO AS C81_MEMO, "
            strSQL = strSQL & " YSM.FUSEN1 AS C81_FUSEN1, "
            strSQL = strSQL & " YSM.FUSEN2 AS C81_FUSEN2, "
            strSQL = strSQL & " YSM.TYOUSEI AS C81_TYOUSEI, "
            strSQL = strSQL & " YSM.KARI_ZEI_ZERO_FL AS C81_KARI_ZEI_ZERO_FL, "
            strSQL = strSQL & " YSM.KASI_ZEI_ZERO_FL AS C81_KASI_ZEI_ZERO_FL, "

            ' For red transfer every sum is negated, e.g. KIN rows of 100 and 50 give -150. The
            ' outer zero-amount filter works the same on negated values.
            If PI_IsAkaTenki = True Then
                strSQL = strSQL & " SUM(SW.KIN) * -1 AS KIN, "
                strSQL = strSQL & " SUM(SW.ZEIOFF) * -1 AS ZEIOFF, "
                strSQL = strSQL & " SUM(SW.ZEI) * -1 AS ZEI, "
                strSQL = strSQL & " SUM(SW.IKKATUZEI) * -1 AS IKKATUZEI, "
                strSQL = strSQL & " SUM(SW.KARI_GAK) * -1 AS KARI_GAK, "
                strSQL = strSQL & " SUM(SW.KARI_ZEI) * -1 AS KARI_ZEI, "
                strSQL = strSQL & " SUM(SW.KASI_GAK) * -1 AS KASI_GAK, "
                strSQL = strSQL & " SUM(SW.KASI_ZEI) * -1 AS KASI_ZEI "
            Else
                strSQL = strSQL & " SUM(SW.KIN) AS KIN, "
                strSQL = strSQL & " SUM(SW.ZEIOFF) AS ZEIOFF, "
                strSQL = strSQL & " SUM(SW.ZEI) AS ZEI, "
                strSQL = strSQL & " SUM(SW.IKKATUZEI) AS IKKATUZEI, "
                strSQL = strSQL & " SUM(SW.KARI_GAK) AS KARI_GAK, "
                strSQL = strSQL & " SUM(SW.KARI_ZEI) AS KARI_ZEI, "
                strSQL = strSQL & " SUM(SW.KASI_GAK) AS KASI_GAK, "
                strSQL = strSQL & " SUM(SW.KASI_ZEI) AS KASI_ZEI "
            End If


            strSQL = strSQL & "FROM "
            strSQL = strSQL & " WF21_SIWAKE_SIR AS SW "
            strSQL = strSQL & " INNER JOIN C81_YAYOI AS YSM ON "
            strSQL = strSQL & "  (SW.DENKU_CD = YSM.DENKU_CD AND "
            ' The company code is inlined with single quotes doubled so that it stays one SQL
            ' string literal.
            strSQL = strSQL & "   YSM.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' AND "
            ' Only C81 settings rows of the ToriskGrp transfer kind for this company join, and the
            ' INNER JOIN drops work rows whose DENKU_CD has no such setting.
            strSQL = strSQL & "   YSM.TENKI_KBN = " & genmTenkiKbn.ToriskGrp & ") "

            strSQL = strSQL & " LEFT JOIN M01_KAZEI_HD AS M01H ON "
            strSQL = strSQL & "  (SW.KAZEI_CD = M01H.KAZEI ) "

            strSQL = strSQL & "WHERE "
            strSQL = strSQL & " SW.KEIJO_FL = " & FKDef.genmKeijoFl.Sumi & " AND "
            ' Rows with DenSoto or DenMeisaiSoto tax handling, zero tax and a tax line ZEIDEN_FL are left out
            ' before summing.
            strSQL = strSQL & " NOT (SW.TAX_PROC_FL IN ( " & FKDef.genmTaxProcFl.DenSoto & ", " & FKDef.genmTaxProcFl.DenMeisaiSoto & ") AND " & _
                                    " SW.ZEI = 0 AND SW.ZEIDEN_FL = " & FKDef.genmZeidenFl.ZeiLine & ") AND "
            ' Red transfer reads every row whose DATA_KBN is not Real, and a normal run reads only
            ' Real rows; KEIJO_FL must be Sumi in both cases.
            If PI_IsAkaTenki = True Then
                strSQL = strSQL & " SW.DATA_KBN <> " & enmDataKbn.Real & " "
            Else
                strSQL = strSQL & " SW.DATA_KBN = " & enmDataKbn.Real & " "
            End If


            ' The grouping lists every selected non-sum column except the blank department
            ' literal. Each summed row therefore has one value for every setting the loop reads.
            strSQL = strSQL & "GROUP BY "
            strSQL = strSQL & " SW.SIRSK_CD, "

            strSQL = strSQL & " SW.TAX_PROC_FL, "

            strSQL = strSQL & " SW.M42_YAYOI_HJO, "
            If gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                strSQL = strSQL & " SW.M28_YAYOI_BMN, "
            End If
            strSQL = strSQL & " SW.DENKU_CD, "
            strSQL = strSQL & " SW.DENKU_RM, "
            strSQL = strSQL & " SW.ZEIDEN_FL, "
            strSQL = strSQL & " SW.GENKAKE_FL, "
            strSQL = strSQL & " SW.SUR_FUGO, "
            strSQL = strSQL & " SW.TANKA_FUGO, "
            strSQL = strSQL & " SW.KNG_FUGO, "
            strSQL = strSQL & " SW.KAZEI_CD, "
            strSQL = strSQL & " SW.ZEIRIT, "


            strSQL = strSQL & " SW.M52_KARI_KMK, "
            strSQL = strSQL & " SW.M52_KARI_HJO_FL, "
            strSQL = strSQL & " SW.M52_KARI_HJO, "
            strSQL = strSQL & " SW.KARI_KMK, "
            strSQL = strSQL & " SW.KASI_KMK, "

            strSQL = strSQL & " M01H.ZEIRIT_KBN, "


            strSQL = strSQL & " YSM.KARI_ZEI_ZERO_FL, "
            strSQL = strSQL & " YSM.KASI_ZEI_ZERO_FL, "

            strSQL = strSQL & " YSM.KARI_HJO_FL, "
            strSQL = strSQL & " YSM.KARI_HJO, "
            strSQL = strSQL & " YSM.KARI_BMN_FL, "
            strSQL = strSQL & " YSM.KARI_BMN, "
            strSQL = strSQL & " YSM.KARI_ZEIKBN, "
            strSQL = strSQL & " YSM.KASI_HJO_FL, "
            strSQL = strSQL & " YSM.KASI_HJO, "
            strSQL = strSQL & " YSM.KASI_BMN_FL, "
            strSQL = strSQL & " YSM.KASI_BMN, "
            strSQL = strSQL & " YSM.KASI_ZEIKBN, "

            strSQL = strSQL & " YSM.TEKIYOU, "
            strSQL = strSQL & " YSM.TORI_TYPE, "
            strSQL = strSQL & " YSM.SEISEIMOTO, "
            strSQL = strSQL & " YSM.MEMO, "
            strSQL = strSQL & " YSM.FUSEN1, "
            strSQL = strSQL & " YSM.FUSEN2, "
            strSQL = strSQL & " YSM.TYOUSEI "

            strSQL = strSQL & ") AS WK "
            strSQL = strSQL & "WHERE "
            ' Groups whose four debit and credit amounts all sum to zero produce no record.
            strSQL = strSQL & " NOT (WK.KARI_GAK = 0 AND WK.KARI_ZEI = 0 AND WK.KASI_GAK = 0 AND WK.KASI_ZEI = 0) "
            ' The sort starts with the same supplier, tax-handling and department columns the loop
            ' compares, so each group arrives as one contiguous run. A different leading order
            ' would split groups into several.
            strSQL = strSQL & "ORDER BY "
            If gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                strSQL = strSQL & " WK.SIRSK_CD, WK.TAX_PROC_FL, WK.M28_YAYOI_BMN, WK.KASI_KMK, WK.DENKU_CD "
            Else
                strSQL = strSQL & " WK.SIRSK_CD, WK.TAX_PROC_FL, WK.KASI_KMK, WK.DENKU_CD "
            End If

            dsEXTR = New DataSet()
            rtn = gcnnMain.ExecuteAdapter(strSQL, dsEXTR, "")
            ' Inv returns 15 with an empty message, and any other failure keeps -255 and sets the
            ' read-failure message. Exit Function still runs the Finally block.
            If rtn <> Com01Def.Com01Err.Ok Then
                If rtn = Com01Def.Com01Err.Inv Then
                    ReadWkData_Sir_3_ToriskGrp = 15
                Else
                    PO_ErrMsg = "弥生仕訳ワーク(仕入)の読み込みに失敗しました。"
                End If
                Exit Function
            End If

            ' g_SirSiwake must already be allocated, because Length is read before anything is
            ' written, and records from earlier reads are kept. The ReDim adds one slot per
            ' fetched row, e.g. length 5 and 3 rows gives upper bound 4 + 3 = 7, filling slots 5
            ' to 7.
            nWrkRecCnt = g_SirSiwake.Length - 1
            ReDim Preserve g_SirSiwake(nWrkRecCnt + dsEXTR.Tables(0).Rows.Count)


            ' Seeding the key with dummy text and tax flag -1 makes the first row fail the
            ' comparison and open a group.
            typGrpKeyT.TORISK_CD = "*---Dummy---*"
            typGrpKeyT.TAX_PROC_FL = CType(-1, FKDef.genmTaxProcFl)
            typGrpKeyT.BUKA_YAYOI_BMN = "*---Dummy---*"

            nDataCnt = 0
            bBreak = False

            For nRowCnt = 0 To dsEXTR.Tables(0).Rows.Count - 1
                rowEXTR = dsEXTR.Tables(0).Rows(nRowCnt)

                ' A group ends only when supplier code, tax-handling flag or department changes.
                ' Rows that differ only in accounts or DENKU_CD stay in the same group.
                If CStr(rowEXTR("SIRSK_CD")).Trim <> typGrpKeyT.TORISK_CD OrElse
                   CInt(rowEXTR("TAX_PROC_FL")) <> typGrpKeyT.TAX_PROC_FL OrElse
                   CStr(rowEXTR("M28_YAYOI_BMN")).Trim <> typGrpKeyT.BUKA_YAYOI_BMN Then
                    bBreak = True
                    'typGrpKey退避 ---
                    typGrpKeyT.DATA_NO = 0
                    ' The voucher date is the period end in voucher-date mode; otherwise Com06_99toDD is
                    ' applied to the period start.
                    typGrpKeyT.DEN_NO = C_DEN_NO_TOTAL
                    If g_nSyutuKjn = genmSyutuKjn.Den Then
                        typGrpKeyT.DEN_YMD = VoucherDateTo.Trim
                    Else
                        typGrpKeyT.DEN_YMD = Com06_99toDD(VoucherDateFrom.Trim)
                    End If
                    typGrpKeyT.TORISK_CD = CStr(rowEXTR("SIRSK_CD")).Trim
                    typGrpKeyT.TAX_PROC_FL = CInt(rowEXTR("TAX_PROC_FL"))
                    typGrpKeyT.TORISK_YAYOI_HJO = CStr(rowEXTR("M42_YAYOI_HJO")).Trim
                    typGrpKeyT.BUKA_YAYOI_BMN = CStr(rowEXTR("M28_YAYOI_BMN")).Trim

                    ' Before the key is replaced, the record last written, still at nWrkRecCnt,
                    ' closes the previous group: ALONE if the group held one record, otherwise
                    ' LAST. nDataCnt is 0 only on the first row, so nothing is marked then.
                    If nDataCnt > 0 Then
                        If nDataCnt = 1 Then
                            g_SirSiwake(nWrkRecCnt).SIKIBETU_FL = C_SIKIBETU_FL_ALONE
                        Else
                            g_SirSiwake(nWrkRecCnt).SIKIBETU_FL = C_SIKIBETU_FL_LAST
                        End If
                    End If
                    nDataCnt = 0
                End If

                ' A record is reversed when quantity and unit-price signs differ, with product -1
                ' as in 1 and -1. It is also reversed when both signs are 0 and the amount sign is
                ' -1. Any other combination leaves it normal.
                If ((CInt(rowEXTR("SUR_FUGO")) * CInt(rowEXTR("TANKA_FUGO"))) = -1) Then
                    IsGyakuSiwakeFlg = True
                Else
                    If CInt(rowEXTR("SUR_FUGO")) = 0 AndAlso CInt(rowEXTR("TANKA_FUGO")) = 0 AndAlso CInt(rowEXTR("KNG_FUGO")) = -1 Then
                        IsGyakuSiwakeFlg = True
                    Else
                        IsGyakuSiwakeFlg = False
                    End If
                End If

                ' The index and the group count advance together, so each record lands in the next
                ' slot added by the ReDim.
                nWrkRecCnt = nWrkRecCnt + 1
                nDataCnt = nDataCnt + 1

                With g_SirSiwake(nWrkRecCnt)

                    ' bBreak is true only for the first row after a key change, which makes that
                    ' record FIRST. Later records are MIDDLE until the group is closed and its
                    ' last record is re-marked.
                    If bBreak Then
                        .SIKIBETU_FL = C_SIKIBETU_FL_FIRST
                    Else
                        .SIKIBETU_FL = C_SIKIBETU_FL_MIDDLE
                    End If

                    ' All records of a group share DATA_NO 0, the total voucher number and the
                    ' date fixed at the break.
                    .DATA_NO = typGrpKeyT.DATA_NO
                    .DENPYO_NO = CStr(typGrpKeyT.DEN_NO)
                    .KESSAN = Space(4)
                    .DENPYO_YMD = typGrpKeyT.DEN_YMD

                    '借方
                    If CStr(rowEXTR("DENKU_CD")).Trim = "114" Then
                        ' For DENKU_CD "114" the debit account comes from the work row's M52
                        ' columns, and the M52 sub-account is used only when its flag is 1;
                        ' otherwise the sub-account is empty.
                        .KARI_KMK = CStr(rowEXTR("M52_KARI_KMK")).Trim
                        If CInt(rowEXTR("M52_KARI_HJO_FL")) = 1 Then
                            .KARI_HJO = CStr(rowEXTR("M52_KARI_HJO")).Trim
                        Else
                            .KARI_HJO = ""
                        End If
                    Else
                        ' Other voucher kinds take the work row's debit account. C81 flag 1 uses
                        ' the supplier sub-account saved at the break, and any other flag uses the
                        ' fixed sub-account from the settings row.
                        .KARI_KMK = CStr(rowEXTR("KARI_KMK")).Trim
                        If CInt(rowEXTR("C81_KARI_HJO_FL")) = 1 Then
                            .KARI_HJO = Trim(typGrpKeyT.TORISK_YAYOI_HJO)
                        Else
                            .KARI_HJO = CStr(rowEXTR("C81_KARI_HJO")).Trim
                        End If
                    End If

                    ' Debit and credit departments follow the same flag rule, but only in
                    ' department mode; otherwise they are empty.
                    If gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                        If CInt(rowEXTR("C81_KARI_BMN_FL")) = 1 Then
                            .KARI_BMN = Trim(typGrpKeyT.BUKA_YAYOI_BMN)
                        Else
                            .KARI_BMN = CStr(rowEXTR("C81_KARI_BMN")).Trim
                        End If
                    Else
                        .KARI_BMN = ""
                    End If

                    ' The debit tax class is derived from the transfer mode, the group's tax
                    ' handling, the rate class from M01_KAZEI_HD, the rate, the tax-line flag and
                    ' the reversal flag.
                    .KARI_ZEIKBN = GetKariZeiKbn(g_nSirTenkiKbn, typGrpKeyT.TAX_PROC_FL, CType(CInt(rowEXTR("ZEIRIT_KBN")), FKDef.genmZeiRitKbn), CInt(rowEXTR("ZEIRIT")), CType(CInt(rowEXTR("ZEIDEN_FL")), FKDef.genmZeidenFl), IsGyakuSiwakeFlg)

                    .KARI_GAK = CDec(rowEXTR("KARI_GAK"))
                    ' With Option Strict Off the integer flag is treated as a Boolean: any
                    ' non-zero value sets debit tax to 0, while the debit amount keeps its sum.
                    If CInt(rowEXTR("C81_KARI_ZEI_ZERO_FL")) Then
                        .KARI_ZEI = 0
                    Else
                        .KARI_ZEI = CDec(rowEXTR("KARI_ZEI"))
                    End If

                    '貸方
                    .KASI_KMK = CStr(rowEXTR("KASI_KMK")).Trim
                    ' The credit sub-account uses the same flag rule as the debit side. The credit
                    ' tax class below is fixed whatever the row holds.
                    If CInt(rowEXTR("C81_KASI_HJO_FL")) = 1 Then
                        .KASI_HJO = Trim(typGrpKeyT.TORISK_YAYOI_HJO)
                    Else
                        .KASI_HJO = CStr(rowEXTR("C81_KASI_HJO")).Trim
                    End If

                    If gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                        If CInt(rowEXTR("C81_KASI_BMN_FL")) = 1 Then
                            .KASI_BMN = Trim(typGrpKeyT.BUKA_YAYOI_BMN)
                        Else
                            .KASI_BMN = CStr(rowEXTR("C81_KASI_BMN")).Trim
                        End If
                    Else
                        .KASI_BMN = ""
                    End If
                    .KASI_ZEIKBN = "対象外"

                    .KASI_GAK = CDec(rowEXTR("KASI_GAK"))
                    .KASI_ZEI = CDec(rowEXTR("KASI_ZEI"))

                    .TEKIYOU = CStr(rowEXTR("C81_TEKIYOU")).Trim

                    ' An empty settings description is replaced by a generated one. For supplier
                    ' "S01" with sub-account "A" in voucher-date mode, it is the last four
                    ' characters of both date strings joined by "～", then " S01 A". Other modes
                    ' use only the start date's part.
                    If .TEKIYOU = "" Then

                        If g_nSyutuKjn = genmSyutuKjn.Den Then		'伝票日付指定の場合
                            .TEKIYOU = Right(VoucherDateFrom, 4) & "～" & Right(VoucherDateTo, 4) _
                                       & " " & Trim(typGrpKeyT.TORISK_CD) & " " & Trim(typGrpKeyT.TORISK_YAYOI_HJO)
                        Else
                            .TEKIYOU = Right(VoucherDateFrom, 4) _
                                        & " " & Trim(typGrpKeyT.TORISK_CD) & " " & Trim(typGrpKeyT.TORISK_YAYOI_HJO)
                        End If
                    End If

                    .BANGOU = Space(10)
                    .KIJITU = Space(10)

                    .TORI_TYPE = CInt(rowEXTR("C81_TORI_TYPE"))
                    .SEISEIMOTO = CStr(rowEXTR("C81_SEISEIMOTO")).Trim
                    .MEMO = CStr(rowEXTR("C81_MEMO")).Trim
                    .FUSEN1 = CInt(rowEXTR("C81_FUSEN1"))
                    .FUSEN2 = CInt(rowEXTR("C81_FUSEN2"))
                    .TYOUSEI = CStr(rowEXTR("C81_TYOUSEI")).Trim

                    .GyakuSiwakeFlg = IsGyakuSiwakeFlg

                    ' GyakuSiwake runs after every field, including amounts and tax, has been set,
                    ' so it works on the finished record.
                    If g_SirSiwake(nWrkRecCnt).GyakuSiwakeFlg = True Then
                        GyakuSiwake(g_SirSiwake(nWrkRecCnt))
                    End If

                    ' Clearing bBreak after the group's first record makes the following rows
                    ' MIDDLE until the key changes again.
                    If bBreak = True Then
                        bBreak = False
                    End If

                End With

                ' Progress adds this read's percentage to the step's PbrVal base, e.g. row 25 of
                ' 50 shows PbrVal + 50. PbrVal itself is raised only in Finally.
                PI_frmSyori.ShowProgress(
                m_Step_ReadWk.StepNo, _
                m_Step_ReadWk.PbrVal + CInt((nRowCnt + 1) * 100 / dsEXTR.Tables(0).Rows.Count), _
                m_Step_ReadWk.PbrMax _
                )

                ' DoEvents lets the form handle a cancel click before CancelClicked is read.
                System.Windows.Forms.Application.DoEvents()

                ' On cancel the result is -100. Records already written stay in g_SirSiwake, the
                ' open group's last record keeps its FIRST or MIDDLE mark, and unused slots from
                ' the ReDim keep default values.
                If PI_frmSyori.CancelClicked = True Then
                    ReadWkData_Sir_3_ToriskGrp = -100
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Function
                End If

            Next

            ' After the loop the final group is closed the same way as at a break. With no rows
            ' nDataCnt is 0 and nothing changes.
            If nDataCnt > 0 Then
                If nDataCnt = 1 Then
                    g_SirSiwake(nWrkRecCnt).SIKIBETU_FL = C_SIKIBETU_FL_ALONE
                Else
                    g_SirSiwake(nWrkRecCnt).SIKIBETU_FL = C_SIKIBETU_FL_LAST
                End If
            End If

            ' 0 is returned only after every fetched row has been written.
            ReadWkData_Sir_3_ToriskGrp = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message names the module and
            ' method that caught the exception.
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            ' Finally runs on success, failure, cancel and exception. Errors while disposing the
            ' dataset are swallowed so that the progress step is still completed.
            Try
                If dsEXTR IsNot Nothing Then
                    dsEXTR.Dispose()
                    dsEXTR = Nothing
                End If
            Catch ex2 As Exception
            End Try

            '進捗表示を工程の最後まで進める
            m_Step_ReadWk.PbrVal += 100
            ' PbrVal now includes this step's 100, so a later read starts its percentage from the
            ' new base.
            PI_frmSyori.ShowProgress( _
                  m_Step_ReadWk.StepNo, _
                  m_Step_ReadWk.PbrVal, _
                  m_Step_ReadWk.PbrMax _
                  )

        End Try

    End Function


End Module
