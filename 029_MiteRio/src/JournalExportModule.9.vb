' Reads the sales journal work table, totals it per customer, tax-processing flag and (when
' department output is on) department together with the voucher class and accounts, and appends
' one export record per remaining total to the shared g_UriSiwake array.
' ReadWkData_Uri_3_ToriskGrp builds one SQL query, walks its sorted rows, and uses a running group
' key to mark each record as first, middle, last or alone within its customer group. It reads
' module-level settings (company code, department switch, output basis, voucher date range) and
' advances the m_Step_ReadWk progress step shown on the processing form. g_UriSiwake must already
' be allocated before the call, since new records go after its current last element.
Option Strict Off
Option Explicit On

Partial Module JournalExportModule

    '*==============================================================================
    '   機能：　売上より仕訳ワークへデータを読み込む処理（得意先・消費税区分・部門単位）
    '   関数：　ReadWkData_Uri_3_ToriskGrp(ByRef PI_frmSyori As ProcessingForm,
    '                                      ByVal PI_IsAkaTenki As Boolean,
    '                                      ByRef PO_ErrMsg As String) As Integer
    '           引数：ByRef PI_frmSyori :「処理中」画面
    '                 ByVal PI_IsAkaTenki : True=赤転票，False=成可票
    '                 ByRef PO_ErrMsg As String : エラーメッセージ返却
    '           戻値：-255　：例外エラー
    '                 -100　：中止
    '                 0     ：正常
    '                 上記以外：SQLエラー
    '==============================================================================
    Private Function ReadWkData_Uri_3_ToriskGrp(ByRef PI_frmSyori As FRM_COM09_001,
                                                ByVal PI_IsAkaTenki As Boolean,
                                                ByRef PO_ErrMsg As String) As Integer

        ' The capacity only presizes the buffer; the query text can grow past it.
        Dim sbSQL As New System.Text.StringBuilder(1500)

        Dim ret As Com01Def.Com01Err
        Dim OutMsg As String
        Dim dsWK As DataSet = Nothing
        Dim lngRecCnt As Integer
        ' Index of the last filled slot of g_UriSiwake; it is raised before each write, so it
        ' always points at the record just written.
        Dim lngWkRec As Integer

        ' Number of records written so far for the current customer group; at the group's end it
        ' decides whether the last record is marked alone (1) or last (2 or more).
        Dim intCntMissData As Integer
        ' Key of the group being filled (customer, tax-processing flag, department) plus the
        ' voucher number, date and customer sub-account copied into each of its records.
        Dim wkToriskGrp As New typGrpKey
        Dim wkZeiGakNoZero As Boolean
        ' True only while the first record of a new group is being written; it is cleared after
        ' each row.
        Dim wkIsFirstDataOfToriskGrp As Boolean

        Try

            ' Stays -255 unless a later step sets another code, so an exception or a read failure
            ' other than Inv returns -255.
            ReadWkData_Uri_3_ToriskGrp = -255

            PO_ErrMsg = ""
            OutMsg = ""

            sbSQL.Append("SELECT ")
            sbSQL.Append(" WK.* ")

            sbSQL.Append("FROM ")
            sbSQL.Append(" (")
            sbSQL.Append("SELECT ")
            sbSQL.Append(" SW.TOKSK_CD, ")
            sbSQL.Append(" SW.TAX_PROC_FL, ")
            sbSQL.Append(" SW.M32_YAYOI_HJO, ")

            ' With department output off, a constant blank column keeps the same column name so
            ' the loop can read M28_YAYOI_BMN either way; after Trim it is an empty string, so the
            ' department never splits a group.
            If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                sbSQL.Append(" SW.M28_YAYOI_BMN, ")
            Else
                sbSQL.Append(" SPACE(24) AS M28_YAYOI_BMN, ")
            End If

            sbSQL.Append(" SW.DENKU_CD, ")
            sbSQL.Append(" SW.DENKU_RM, ")
            sbSQL.Append(" SW.ZEIDEN_FL, ")
            sbSQL.Append(" SW.GENKAKE_FL, ")
            sbSQL.Append(" SW.SUR_FUGO, ")
            sbSQL.Append(" SW.TANKA_FUGO, ")
            sbSQL.Append(" SW.KNG_FUGO, ")
            sbSQL.Append(" SW.KAZEI_CD, ")
            sbSQL.Append(" SW.ZEIRIT, ")
            sbSQL.Append(" SW.KARI_KMK, ")
            sbSQL.Append(" SW.KASI_KMK, ")
            sbSQL.Append(" ISNULL(M01H.ZEIRIT_KBN,0) AS ZEIRIT_KBN, ")
            sbSQL.Append(" YSM.KARI_HJO_FL AS C81_KARI_HJO_FL, ")
            sbSQL.Append(" YSM.KARI_HJO AS C81_KARI_HJO, ")
            sbSQL.Append(" YSM.KARI_BMN_FL AS C81_KARI_BMN_FL, ")
            sbSQL.Append(" YSM.KARI_BMN AS C81_KARI_BMN, ")
            sbSQL.Append(" YSM.KARI_ZEIKBN AS C81_KARI_ZEIKBN, ")
            sbSQL.Append(" YSM.KASI_HJO_FL AS C81_KASI_HJO_FL, ")
            sbSQL.Append(" YSM.KASI_HJO AS C81_KASI_HJO, ")
            sbSQL.Append(" YSM.KASI_BMN_FL AS C81_KASI_BMN_FL, ")
            sbSQL.Append(" YSM.KASI_BMN AS C81_KASI_BMN, ")
            sbSQL.Append(" YSM.KASI_ZEIKBN AS C81_KASI_ZEIKBN, ")
            sbSQL.Append(" YSM.TEKIYOU AS C81_TEKIYOU, ")
            sbSQL.Append(" YSM.TORI_TYPE AS C81_TORI_TYPE, ")
            sbSQL.Append(" YSM.SEISEIMOTO AS C81_SEISEIMOTO, ")
            sbSQL.Append(" YSM.MEMO AS C81_MEMO, ")
            sbSQL.Append(" YSM.FUSEN1 AS C81_FUSEN1, ")
            sbSQL.Append(" YSM.FUSEN2 AS C81_FUSEN2, ")
            sbSQL.Append(" YSM.TYOUSEI AS C81_TYOUSEI, ")
            sbSQL.Append(" YSM.KARI_ZEI_ZERO_FL AS C81_KARI_ZEI_ZERO_FL, ")
            sbSQL.Append(" YSM.KASI_ZEI_ZERO_FL AS C81_KASI_ZEI_ZERO_FL, ")

            ' For a reversal run every total is negated, so for example a summed KIN of 1000 comes
            ' back as -1000.
            If PI_IsAkaTenki = True Then
                sbSQL.Append(" SUM(SW.KIN) * -1 AS KIN, ")
                sbSQL.Append(" SUM(SW.ZEIOFF) * -1 AS ZEIOFF, ")
                sbSQL.Append(" SUM(SW.ZEI) * -1 AS ZEI, ")
                sbSQL.Append(" SUM(SW.IKKATUZEI) * -1 AS IKKATUZEI, ")
                sbSQL.Append(" SUM(SW.KARI_GAK) * -1 AS KARI_GAK, ")
                sbSQL.Append(" SUM(SW.KARI_ZEI) * -1 AS KARI_ZEI, ")
                sbSQL.Append(" SUM(SW.KASI_GAK) * -1 AS KASI_GAK, ")
                sbSQL.Append(" SUM(SW.KASI_ZEI) * -1 AS KASI_ZEI ")
            Else
                sbSQL.Append(" SUM(SW.KIN) AS KIN, ")
                sbSQL.Append(" SUM(SW.ZEIOFF) AS ZEIOFF, ")
                sbSQL.Append(" SUM(SW.ZEI) AS ZEI, ")
                sbSQL.Append(" SUM(SW.IKKATUZEI) AS IKKATUZEI, ")
                sbSQL.Append(" SUM(SW.KARI_GAK) AS KARI_GAK, ")
                sbSQL.Append(" SUM(SW.KARI_ZEI) AS KARI_ZEI, ")
                sbSQL.Append(" SUM(SW.KASI_GAK) AS KASI_GAK, ")
                sbSQL.Append(" SUM(SW.KASI_ZEI) AS KASI_ZEI ")
            End If

            sbSQL.Append("FROM ")
            sbSQL.Append(" WF21_SIWAKE_URI AS SW ")
            ' The inner join keeps only voucher classes that have a C81_YAYOI setting for this
            ' company and the ToriskGrp posting type; single quotes in the company code are
            ' doubled so it stays one SQL literal.
            sbSQL.Append(" INNER JOIN C81_YAYOI AS YSM ON ")
            sbSQL.Append("  (SW.DENKU_CD = YSM.DENKU_CD AND ")
            sbSQL.Append("   YSM.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' AND ")
            sbSQL.Append("   YSM.TENKI_KBN = " & genmTenkiKbn.ToriskGrp & ") ")
            ' A left join, so rows whose tax code is absent from M01_KAZEI_HD stay in, with
            ' ZEIRIT_KBN read as 0 through ISNULL.
            sbSQL.Append(" LEFT JOIN M01_KAZEI_HD AS M01H ON ")
            sbSQL.Append("  (SW.KAZEI_CD = M01H.KAZEI ) ")

            sbSQL.Append("WHERE ")
            sbSQL.Append(" SW.KEIJO_FL = " & genmKeijoFl.Sumi & " AND ")
            ' Drops rows whose ZEIDEN_FL is ZeiLine when TAX_PROC_FL is DenSoto or DenMeisaiSoto;
            ' ZeiLine rows with any other flag stay in.
            sbSQL.Append(" NOT (SW.TAX_PROC_FL IN ( " & FKDef.genmTaxProcFl.DenSoto & ", " & FKDef.genmTaxProcFl.DenMeisaiSoto & ") AND SW.ZEIDEN_FL = " & FKDef.genmZeidenFl.ZeiLine & ") AND ")

            ' A reversal run reads only rows whose DATA_KBN is not Real, a normal run only Real
            ' rows.
            If PI_IsAkaTenki = True Then
                sbSQL.Append(" SW.DATA_KBN <> " & enmDataKbn.Real & " ")
            Else
                sbSQL.Append(" SW.DATA_KBN = " & enmDataKbn.Real & " ")
            End If

            ' Every non-aggregated column is grouped; the department column is grouped only when
            ' it is selected from SW.
            sbSQL.Append("GROUP BY ")
            sbSQL.Append(" SW.TOKSK_CD, ")
            sbSQL.Append(" SW.TAX_PROC_FL, ")
            sbSQL.Append(" SW.M32_YAYOI_HJO, ")

            If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                sbSQL.Append(" SW.M28_YAYOI_BMN, ")
            End If

            sbSQL.Append(" SW.DENKU_CD, ")
            sbSQL.Append(" SW.DENKU_RM, ")
            sbSQL.Append(" SW.ZEIDEN_FL, ")
            sbSQL.Append(" SW.GENKAKE_FL, ")
            sbSQL.Append(" SW.SUR_FUGO, ")
            sbSQL.Append(" SW.TANKA_FUGO, ")
            sbSQL.Append(" SW.KNG_FUGO, ")
            sbSQL.Append(" SW.KAZEI_CD, ")
            sbSQL.Append(" SW.ZEIRIT, ")
            sbSQL.Append(" SW.KARI_KMK, ")
            sbSQL.Append(" SW.KASI_KMK, ")
            sbSQL.Append(" M01H.ZEIRIT_KBN, ")
            sbSQL.Append(" YSM.KARI_ZEI_ZERO_FL, ")
            sbSQL.Append(" YSM.KASI_ZEI_ZERO_FL, ")
            sbSQL.Append(" YSM.KARI_HJO_FL, ")
            sbSQL.Append(" YSM.KARI_HJO, ")
            sbSQL.Append(" YSM.KARI_BMN_FL, ")
            sbSQL.Append(" YSM.KARI_BMN, ")
            sbSQL.Append(" YSM.KARI_ZEIKBN, ")
            sbSQL.Append(" YSM.KASI_HJO_FL, ")
            sbSQL.Append(" YSM.KASI_HJO, ")
            sbSQL.Append(" YSM.KASI_BMN_FL, ")
            sbSQL.Append(" YSM.KASI_BMN, ")
            sbSQL.Append(" YSM.KASI_ZEIKBN, ")
            sbSQL.Append(" YSM.TEKIYOU, ")
            sbSQL.Append(" YSM.TORI_TYPE, ")
            sbSQL.Append(" YSM.SEISEIMOTO, ")
            sbSQL.Append(" YSM.MEMO, ")
            sbSQL.Append(" YSM.FUSEN1, ")
            sbSQL.Append(" YSM.FUSEN2, ")
            sbSQL.Append(" YSM.TYOUSEI ")
            sbSQL.Append(") AS WK ")

            sbSQL.Append("WHERE ")
            ' Totals whose four debit and credit amounts are all zero produce no record.
            sbSQL.Append(" NOT (WK.KARI_GAK = 0 AND WK.KARI_ZEI = 0 AND WK.KASI_GAK = 0 AND WK.KASI_ZEI = 0) ")

            ' The sort starts with the group key, which the loop relies on: rows of one customer,
            ' tax flag and department must be adjacent, otherwise a group would be split and
            ' marked first or alone more than once.
            sbSQL.Append("ORDER BY ")
            If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                sbSQL.Append(" WK.TOKSK_CD, WK.TAX_PROC_FL, WK.M28_YAYOI_BMN, WK.KARI_KMK, WK.DENKU_CD ")
            Else
                sbSQL.Append(" WK.TOKSK_CD, WK.TAX_PROC_FL, WK.KARI_KMK, WK.DENKU_CD ")
            End If
            'SQL実行
            dsWK = New System.Data.DataSet
            ret = FK01.gcnnMain.ExecuteAdapter(sbSQL.ToString, dsWK, "")

            ' Inv maps to the SQL exception code with no message; any other failure keeps -255 and
            ' sets a message. Leaving through GoTo still runs the Finally block.
            If ret = Com01Def.Com01Err.Inv Then
                ReadWkData_Uri_3_ToriskGrp = Com07.Com07Err.eModeFix_SQLException
                GoTo SubExit
            ElseIf ret <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "弥生仕訳ワーク(売上)の読み込みに失敗しました。"
                GoTo SubExit
            End If

            lngRecCnt = dsWK.Tables(0).Rows.Count
            ' Example: with 3 records already present (indices 0 to 2) and 5 rows read, lngWkRec
            ' is 2 and the array is resized to indices 0 to 7, leaving slots 3 to 7 for this call.
            lngWkRec = g_UriSiwake.Length - 1

            ' Preserve keeps the records of earlier reads; exactly one slot per row is added, so
            ' each row below fills one slot.
            ReDim Preserve g_UriSiwake(lngWkRec + lngRecCnt)

            ' Sentinel key values that a real first row is not expected to match, so the first row
            ' opens a group.
            wkToriskGrp.TORISK_CD = "*---Dummy---*"
            wkToriskGrp.TAX_PROC_FL = CType(-1, FKDef.genmTaxProcFl)
            wkToriskGrp.BUKA_YAYOI_BMN = "*---Dummy---*"
            intCntMissData = 0
            wkIsFirstDataOfToriskGrp = False

            For intLp As Integer = 0 To dsWK.Tables(0).Rows.Count - 1

                Dim drWk As DataRow = dsWK.Tables(0).Rows(intLp)

                ' A change in any part of the key starts a new group; the department part is
                ' always empty when department output is off.
                If CStr(drWk("TOKSK_CD")).Trim() <> wkToriskGrp.TORISK_CD _
                   OrElse CInt(drWk("TAX_PROC_FL")) <> CInt(wkToriskGrp.TAX_PROC_FL) _
                   OrElse CStr(drWk("M28_YAYOI_BMN")).Trim() <> wkToriskGrp.BUKA_YAYOI_BMN Then

                    wkIsFirstDataOfToriskGrp = True

                    ' All records of a group share data number 0, voucher number C_DEN_NO_TOTAL
                    ' and one voucher date.
                    wkToriskGrp.DATA_NO = 0
                    wkToriskGrp.DEN_NO = C_DEN_NO_TOTAL
                    ' A voucher-date run dates every line with the end date; otherwise the start
                    ' date is passed through Com06_99toDD.
                    If g_nSyutuKjn = genmSyutuKjn.Den Then
                        wkToriskGrp.DEN_YMD = VoucherDateTo.Trim
                    Else
                        wkToriskGrp.DEN_YMD = Com06.Com06_99toDD(VoucherDateFrom.Trim)
                    End If

                    wkToriskGrp.TORISK_CD = CStr(drWk("TOKSK_CD")).Trim()
                    wkToriskGrp.TAX_PROC_FL = CType(drWk("TAX_PROC_FL"), FKDef.genmTaxProcFl)
                    wkToriskGrp.TORISK_YAYOI_HJO = CStr(drWk("M32_YAYOI_HJO")).Trim()
                    wkToriskGrp.BUKA_YAYOI_BMN = CStr(drWk("M28_YAYOI_BMN")).Trim()

                    ' Closes the previous group by relabelling its last written record: a single
                    ' record becomes alone (replacing first), more records make it last.
                    ' intCntMissData is 0 only before the first group, so nothing is touched then.
                    If intCntMissData > 0 Then
                        If intCntMissData = 1 Then
                            g_UriSiwake(lngWkRec).SIKIBETU_FL = C_SIKIBETU_FL_ALONE
                        Else
                            g_UriSiwake(lngWkRec).SIKIBETU_FL = C_SIKIBETU_FL_LAST
                        End If
                    End If

                    intCntMissData = 0

                End If

                ' Reverse-entry case: the quantity and unit-price signs multiply to -1 (for
                ' example 1 and -1), or both are 0 and the amount sign is -1. Equal signs such as
                ' -1 and -1 give 1 and leave it False.
                If CInt(drWk("SUR_FUGO")) * CInt(drWk("TANKA_FUGO")) = -1 Then
                    wkZeiGakNoZero = True
                ElseIf CInt(drWk("SUR_FUGO")) = 0 AndAlso
                       CInt(drWk("TANKA_FUGO")) = 0 AndAlso
                       CInt(drWk("KNG_FUGO")) = -1 Then
                    wkZeiGakNoZero = True
                Else
                    wkZeiGakNoZero = False
                End If

                lngWkRec = lngWkRec + 1
                intCntMissData += 1

                With g_UriSiwake(lngWkRec)

                    ' Example: a group of three rows is written as first, middle, middle, and the
                    ' third becomes last when the group closes.
                    If wkIsFirstDataOfToriskGrp = True Then
                        .SIKIBETU_FL = C_SIKIBETU_FL_FIRST
                    Else
                        .SIKIBETU_FL = C_SIKIBETU_FL_MIDDLE
                    End If
                    .DATA_NO = wkToriskGrp.DATA_NO
                    .DENPYO_NO = CStr(wkToriskGrp.DEN_NO)
                    .KESSAN = Space(4)
                    .DENPYO_YMD = wkToriskGrp.DEN_YMD

                    .KARI_KMK = CStr(drWk("KARI_KMK")).Trim
                    ' Flag 1 takes the customer's sub-account from the group; any other value uses
                    ' the fixed sub-account from C81_YAYOI. The credit side below follows the same
                    ' rule.
                    If CInt(drWk("C81_KARI_HJO_FL")) = 1 Then
                        .KARI_HJO = Trim(wkToriskGrp.TORISK_YAYOI_HJO)
                    Else
                        .KARI_HJO = CStr(drWk("C81_KARI_HJO")).Trim
                    End If

                    ' Departments are filled only with department output on, from the group's
                    ' department when the C81 flag is 1, otherwise from the fixed C81 department.
                    If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                        If CInt(drWk("C81_KARI_BMN_FL")) = 1 Then
                            .KARI_BMN = Trim(wkToriskGrp.BUKA_YAYOI_BMN)
                        Else
                            .KARI_BMN = CStr(drWk("C81_KARI_BMN")).Trim
                        End If
                    Else
                        .KARI_BMN = ""
                    End If

                    ' The debit side always gets this fixed tax class; only the credit side's
                    ' class is worked out from the tax data.
                    .KARI_ZEIKBN = "対象外"
                    .KARI_GAK = CDec(drWk("KARI_GAK"))
                    .KARI_ZEI = CDec(drWk("KARI_ZEI"))

                    .KASI_KMK = CStr(drWk("KASI_KMK")).Trim
                    If CInt(drWk("C81_KASI_HJO_FL")) = 1 Then
                        .KASI_HJO = Trim(wkToriskGrp.TORISK_YAYOI_HJO)
                    Else
                        .KASI_HJO = CStr(drWk("C81_KASI_HJO")).Trim
                    End If

                    If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                        If CInt(drWk("C81_KASI_BMN_FL")) = 1 Then
                            .KASI_BMN = Trim(wkToriskGrp.BUKA_YAYOI_BMN)
                        Else
                            .KASI_BMN = CStr(drWk("C81_KASI_BMN")).Trim
                        End If
                    Else
                        .KASI_BMN = ""
                    End If

                    ' The credit tax class depends on the sales posting type, the group's
                    ' tax-processing flag, the rate class, the rate, whether the row is a tax
                    ' line, and the reverse-entry flag computed above.
                    .KASI_ZEIKBN = GetKasiZeiKbn(g_nUriTenkiKbn,
                                                 wkToriskGrp.TAX_PROC_FL,
                                                 CType(drWk("ZEIRIT_KBN"), FKDef.genmZeiRitKbn),
                                                 CInt(drWk("ZEIRIT")),
                                                 CType(drWk("ZEIDEN_FL"), FKDef.genmZeidenFl),
                                                 wkZeiGakNoZero)

                    .KASI_GAK = CDec(drWk("KASI_GAK"))
                    ' A nonzero zero-tax flag in C81_YAYOI blanks the credit tax amount while
                    ' keeping the credit amount.
                    If CInt(drWk("C81_KASI_ZEI_ZERO_FL")) <> 0 Then
                        .KASI_ZEI = 0
                    Else
                        .KASI_ZEI = CDec(drWk("KASI_ZEI"))
                    End If

                    .TEKIYOU = CStr(drWk("C81_TEKIYOU")).Trim
                    ' With no fixed summary, one is built from the last four characters of the
                    ' date strings, the customer code and its sub-account; a voucher-date run
                    ' shows the from–to range, any other run the converted start date.
                    If .TEKIYOU = "" Then
                        If g_nSyutuKjn = genmSyutuKjn.Den Then
                            .TEKIYOU = Microsoft.VisualBasic.Right(VoucherDateFrom, 4) & "～" & Microsoft.VisualBasic.Right(VoucherDateTo, 4) & " " & Trim(wkToriskGrp.TORISK_CD) & " " & Trim(wkToriskGrp.TORISK_YAYOI_HJO)
                        Else
                            .TEKIYOU = Microsoft.VisualBasic.Right(Com06.Com06_99toDD(VoucherDateFrom), 4) & " " & Trim(wkToriskGrp.TORISK_CD) & " " & Trim(wkToriskGrp.TORISK_YAYOI_HJO)
                        End If
                    End If

                    ' Number and due date are fixed-width blank fields; the remaining fields are
                    ' copied from the C81_YAYOI setting.
                    .BANGOU = Space(10)
                    .KIJITU = Space(10)
                    .TORI_TYPE = CInt(drWk("C81_TORI_TYPE"))
                    .SEISEIMOTO = CStr(drWk("C81_SEISEIMOTO")).Trim
                    .MEMO = CStr(drWk("C81_MEMO")).Trim
                    .FUSEN1 = CInt(drWk("C81_FUSEN1"))
                    .FUSEN2 = CInt(drWk("C81_FUSEN2"))
                    .TYOUSEI = CStr(drWk("C81_TYOUSEI")).Trim
                    .GyakuSiwakeFlg = wkZeiGakNoZero

                    ' Reverse-entry records are handed to GyakuSiwake only after every field is
                    ' set, so it receives the complete record.
                    If g_UriSiwake(lngWkRec).GyakuSiwakeFlg Then
                        GyakuSiwake(g_UriSiwake(lngWkRec))
                    End If

                End With

                ' Clearing the flag makes every later row of the group a middle record until the
                ' key changes. The bar then moves by row share: with 4 rows, row 2 adds CInt(2 *
                ' 100 / 4) = 50 to the step's base.
                wkIsFirstDataOfToriskGrp = False

                'ｲﾝｼﾞｹｰｸ回転
                PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo,
                                         m_Step_ReadWk.PbrVal + CInt((intLp + 1) * 100 / dsWK.Tables(0).Rows.Count),
                                         m_Step_ReadWk.PbrMax)
                'CPUに処理を一旦与える
                System.Windows.Forms.Application.DoEvents()

                '中止がクリックされたか判定する
                If PI_frmSyori.CancelClicked Then
                    '中止のためのリターンコードをセット
                    ReadWkData_Uri_3_ToriskGrp = -100
                    ' Cancel leaves the records written so far in g_UriSiwake, the unused slots at
                    ' their defaults, and the current group not relabelled, since the closing step
                    ' after the loop is skipped.
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo SubExit
                End If

            Next intLp

            ' Closes the final group the same way a key change closes the previous one.
            If intCntMissData > 0 Then
                If intCntMissData = 1 Then
                    g_UriSiwake(lngWkRec).SIKIBETU_FL = C_SIKIBETU_FL_ALONE
                Else
                    g_UriSiwake(lngWkRec).SIKIBETU_FL = C_SIKIBETU_FL_LAST
                End If
            End If

            ' Zero is returned only when every row has been written and the last group closed.
            ReadWkData_Uri_3_ToriskGrp = 0

        Catch ex As Exception

            ' Frame 0 of a new StackTrace is this method, so the message names its declaring type
            ' and method; the return value stays -255.
            Dim stkTrc As New System.Diagnostics.StackTrace
            Dim stkFrm As System.Diagnostics.StackFrame = stkTrc.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stkFrm.GetMethod.ReflectedType.ToString & vbCrLf & stkFrm.GetMethod.Name

        Finally

            Try
                ' Disposal errors are swallowed so they cannot replace the result or message
                ' already set.
                If dsWK IsNot Nothing Then
                    dsWK.Dispose()
                    dsWK = Nothing
                End If
            Catch ex As Exception

            End Try

            '読込作業状況の表示
            m_Step_ReadWk.PbrVal += 100
            ' PbrVal rises by 100 on every exit path (success, read failure, exception or cancel),
            ' so the next step starts from the same base whatever happened here.
            PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo,
                                     m_Step_ReadWk.PbrVal,
                                     m_Step_ReadWk.PbrMax)

        End Try

' Every early exit jumps here after the Finally block has run; the function returns whatever code
' was last set.
SubExit:

    End Function

End Module
