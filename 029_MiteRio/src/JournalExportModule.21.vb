' Reads the payable work rows from WF21_SIWAKE_SHA, summed per supplier, department, voucher code
' and accounts and joined to the company's C81_YAYOI settings, and appends one journal record per
' row to the shared g_ShaSiwake array. Rows are grouped by the trimmed supplier code and
' department; the first record of a group is flagged FIRST and later ones MIDDLE. At each key
' break and after the loop, the group is closed in one of two ways. When the summed MIHA_KIN is
' nonzero and the MIHARAI option is on, SetMiharaiSiwake_Sha_3_ToriskGrp adds a transfer line.
' Otherwise the group's last record is re-flagged ALONE or LAST. Progress and cancellation go
' through the passed form.
Option Strict Off
Option Explicit On

Partial Module JournalExportModule

    '--------------------------------------------------------------------
    '   弥生仕訳ワーク（買掛当期）読込処理（出金伝票出力時の買掛当期転記）
    '--------------------------------------------------------------------
    Private Function ReadWkData_Sha_3_ToriskGrp(
                ByRef PI_frmSyori As FRM_COM09_001,
                ByVal PI_IsAkaTenki As Boolean,
                ByRef PO_ErrMsg As String,
                Optional ByVal PI_MiharaiKariKmk As String = "",
                Optional ByVal PI_MiharaiKasiKmk As String = "",
                Optional ByVal PI_MiharaiFusen1 As Integer = 0,
                Optional ByVal PI_MiharaiFusen2 As Integer = 0
            ) As Integer

        ' -255 is what the caller gets on an exception or on an adapter error other than Inv,
        ' because only success (0), a missing table (15) and cancel (-100) overwrite it.
        ReadWkData_Sha_3_ToriskGrp = -255

        Dim ADP As Com01Def.Com01Err
        Dim SQL As String
        Dim dsTmp1 As DataSet = Nothing

        ' Starts at the last index already in g_ShaSiwake, so records are appended after earlier
        ' steps' output. It always holds the index of the newest element; with 5 existing elements
        ' it starts at 4 and the first append lands at 5.
        Dim MAX_SW_CNT_ForTorisk As Integer = g_ShaSiwake.Length - 1
        ' Number of records written for the current group, the transfer line included; 0 means no
        ' group is open yet.
        Dim SW_CNT_ForTorisk As Integer = 0
        Dim GroupMihaKin As Decimal = 0
        ' Key of the open group; it also supplies the voucher number, date and sub-account used by
        ' every record of that group and by its transfer line.
        Dim cGrpKey As New typGrpKey
        ' True only between a key break and the first record of the new group, which is how that
        ' record gets the FIRST flag.
        Dim CmpGrpKeyExist As Boolean
        ' Sub-account later passed to both sides of the transfer line; it is reset at each key
        ' break and updated by non-listed voucher codes on the debit side.
        Dim TokubetStr As String = ""
        Dim GyakuFlg As Boolean

        Try
            PO_ErrMsg = ""

            SQL = ""
            SQL = SQL & "SELECT "
            SQL = SQL & " WK.* "
            SQL = SQL & "FROM "
            SQL = SQL & " ("
            SQL = SQL & "SELECT "
            SQL = SQL & " SW.SIRSK_CD, "
            SQL = SQL & " SW.M42_YAYOI_HJO, "
            ' With departments off, a 24-space column keeps the M28_YAYOI_BMN name readable by the
            ' loop; it trims to "", and GROUP BY omits it, so all departments of a supplier merge.
            If gunySIWAKE_BMN = genmSiwakeBmn.Ari Then
                SQL = SQL & " SW.M28_YAYOI_BMN, "
            Else
                SQL = SQL & " SPACE(24) AS M28_YAYOI_BMN, "
            End If
            SQL = SQL & " SW.DENKU_CD, "
            SQL = SQL & " SW.DENKU_RM, "
            SQL = SQL & " SW.KNG_FUGO, "
            SQL = SQL & " SW.M24_YAYOI_HJO, "
            SQL = SQL & " MAX(SW.TEG_NO) AS TEG_NO, "
            SQL = SQL & " MAX(SW.TEG_YMD) AS TEG_YMD, "
            SQL = SQL & " SW.KARI_KMK, "
            SQL = SQL & " SW.KASI_KMK, "
            SQL = SQL & " YSM.KARI_HJO_FL AS C81_KARI_HJO_FL, "
            SQL = SQL & " YSM.KARI_HJO AS C81_KARI_HJO, "
            SQL = SQL & " YSM.KARI_BMN_FL AS C81_KARI_BMN_FL, "
            SQL = SQL & " YSM.KARI_BMN AS C81_KARI_BMN, "
            SQL = SQL & " YSM.KARI_ZEIKBN AS C81_KARI_ZEIKBN, "
            SQL = SQL & " YSM.KASI_HJO_FL AS C81_KASI_HJO_FL, "
            SQL = SQL & " YSM.KASI_HJO AS C81_KASI_HJO, "
            SQL = SQL & " YSM.KASI_BMN_FL AS C81_KASI_BMN_FL, "
            SQL = SQL & " YSM.KASI_BMN AS C81_KASI_BMN, "
            SQL = SQL & " YSM.KASI_ZEIKBN AS C81_KASI_ZEIKBN, "
            SQL = SQL & " YSM.TEKIYOU AS C81_TEKIYOU, "
            SQL = SQL & " YSM.TORI_TYPE AS C81_TORI_TYPE, "
            SQL = SQL & " YSM.SEISEIMOTO AS C81_SEISEIMOTO, "
            SQL = SQL & " YSM.MEMO AS C81_MEMO, "
            SQL = SQL & " YSM.FUSEN1 AS C81_FUSEN1, "
            SQL = SQL & " YSM.FUSEN2 AS C81_FUSEN2, "
            SQL = SQL & " YSM.TYOUSEI AS C81_TYOUSEI, "
            ' One query serves both directions: the red run takes DATA_KBN <> 0 rows with negated
            ' sums, the normal run takes DATA_KBN = 0 rows as they are.
            If PI_IsAkaTenki Then
                ' 赤伝の場合の金額符号反転
                SQL = SQL & " SUM(SW.KIN) * -1 AS KIN, "
                SQL = SQL & " SUM(SW.ZEIOFF) * -1 AS ZEIOFF, "
                SQL = SQL & " SUM(SW.ZEI) * -1 AS ZEI, "
                SQL = SQL & " SUM(SW.MIHA_KIN) * -1 AS MIHA_KIN "
            Else
                SQL = SQL & " SUM(SW.KIN) AS KIN, "
                SQL = SQL & " SUM(SW.ZEIOFF) AS ZEIOFF, "
                SQL = SQL & " SUM(SW.ZEI) AS ZEI, "
                SQL = SQL & " SUM(SW.MIHA_KIN) AS MIHA_KIN "
            End If

            SQL = SQL & "FROM "
            SQL = SQL & " WF21_SIWAKE_SHA AS SW "
            SQL = SQL & " INNER JOIN C81_YAYOI AS YSM ON "
            SQL = SQL & "  (SW.DENKU_CD = YSM.DENKU_CD AND "
            ' Single quotes in the company code are doubled so the literal stays well formed.
            SQL = SQL & "   YSM.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' AND "
            SQL = SQL & "   YSM.TENKI_KBN = " & 3 & ") "
            SQL = SQL & "WHERE "
            If PI_IsAkaTenki Then
                SQL = SQL & " SW.DATA_KBN <> " & 0 & " "
            Else
                SQL = SQL & " SW.DATA_KBN = " & 0 & " "
            End If

            SQL = SQL & "GROUP BY "
            SQL = SQL & " SW.SIRSK_CD, "
            SQL = SQL & " SW.M42_YAYOI_HJO, "
            If gunySIWAKE_BMN = genmSiwakeBmn.Ari Then
                SQL = SQL & " SW.M28_YAYOI_BMN, "
            End If
            SQL = SQL & " SW.DENKU_CD, "
            SQL = SQL & " SW.DENKU_RM, "
            SQL = SQL & " SW.KNG_FUGO, "
            SQL = SQL & " SW.M24_YAYOI_HJO, "
            SQL = SQL & " SW.KARI_KMK, "
            SQL = SQL & " SW.KASI_KMK, "
            SQL = SQL & " YSM.KARI_HJO_FL, "
            SQL = SQL & " YSM.KARI_HJO, "
            SQL = SQL & " YSM.KARI_BMN_FL, "
            SQL = SQL & " YSM.KARI_BMN, "
            SQL = SQL & " YSM.KARI_ZEIKBN, "
            SQL = SQL & " YSM.KASI_HJO_FL, "
            SQL = SQL & " YSM.KASI_HJO, "
            SQL = SQL & " YSM.KASI_BMN_FL, "
            SQL = SQL & " YSM.KASI_BMN, "
            SQL = SQL & " YSM.KASI_ZEIKBN, "
            SQL = SQL & " YSM.TEKIYOU, "
            SQL = SQL & " YSM.TORI_TYPE, "
            SQL = SQL & " YSM.SEISEIMOTO, "
            SQL = SQL & " YSM.MEMO, "
            SQL = SQL & " YSM.FUSEN1, "
            SQL = SQL & " YSM.FUSEN2, "
            SQL = SQL & " YSM.TYOUSEI "
            SQL = SQL & ") AS WK "
            SQL = SQL & "WHERE "
            ' Groups whose KIN, ZEIOFF and ZEI all sum to 0 are dropped even if MIHA_KIN is not; a
            ' group with sums 0, 0, 0 and MIHA_KIN 500 yields no record and adds nothing to
            ' GroupMihaKin.
            SQL = SQL & " NOT (WK.KIN = 0 AND WK.ZEIOFF = 0 AND WK.ZEI = 0) "

            ' Supplier (and department) must lead the ordering so each key's rows are contiguous;
            ' otherwise the key-break loop would split one supplier into several groups and
            ' transfer lines.
            SQL = SQL & "ORDER BY "
            If gunySIWAKE_BMN = genmSiwakeBmn.Ari Then
                SQL = SQL & " WK.SIRSK_CD, WK.M28_YAYOI_BMN, WK.KARI_KMK, WK.DENKU_CD "
            Else
                SQL = SQL & " WK.SIRSK_CD, WK.KARI_KMK, WK.DENKU_CD "
            End If

            dsTmp1 = New DataSet
            ADP = gcnnMain.ExecuteAdapter(SQL, dsTmp1, "")
            ' On Inv the function returns 15 with an empty message; other failures set the message
            ' and keep -255. Exit Function still runs Finally, so progress advances either way.
            If ADP <> Com01Def.Com01Err.Ok Then
                If ADP = Com01Def.Com01Err.Inv Then     'テーブル未作成
                    ReadWkData_Sha_3_ToriskGrp = 15
                Else
                    PO_ErrMsg = "弥生仕訳ワーク(支払)の読み込みに失敗しました。"
                End If
                Exit Function
            End If

            ' A key no trimmed code can match forces a break on the first row; SW_CNT_ForTorisk is
            ' still 0 there, so no group is closed.
            cGrpKey.TORISK_CD = "*---Dummy---*"
            cGrpKey.BUKA_YAYOI_BMN = "*---Dummy---*"
            CmpGrpKeyExist = False
            '----------------------------------------------------------------
            '   弥生仕訳ワーク(仕入買掛[支払])のデータ数分ループする(取引先集約済)
            '----------------------------------------------------------------
            For intI As Integer = 0 To dsTmp1.Tables(0).Rows.Count - 1
                Dim drData As DataRow = dsTmp1.Tables(0).Rows(intI)
                '---------------------------------------------------------------
                '   取り先キーブレイク判断(ブレイク時、配列要素をもとめ新規クリア)
                '---------------------------------------------------------------
                If CStr(drData.Item("SIRSK_CD")).Trim <> cGrpKey.TORISK_CD _
                   OrElse CStr(drData.Item("M28_YAYOI_BMN")).Trim <> cGrpKey.BUKA_YAYOI_BMN Then
                    '仕入買掛ワークに未払データが読み込まれている場合
                    If SW_CNT_ForTorisk > 0 Then
                        '金額が０以外、かつ未払い転記オプションが「あり」のとき
                        If GroupMihaKin <> 0 AndAlso gunyMIHARAI_OPTION = genmMiharaiOption.Ari Then
                            ' The transfer line goes after the group's records and the sub flags
                            ' it LAST, so the preceding detail keeps FIRST or MIDDLE; rows with
                            ' MIHA_KIN 300 and 200 give a line of 500 on both sides.
                            MAX_SW_CNT_ForTorisk += 1
                            ReDim Preserve g_ShaSiwake(MAX_SW_CNT_ForTorisk)
                            SW_CNT_ForTorisk += 1
                            Call SetMiharaiSiwake_Sha_3_ToriskGrp(g_ShaSiwake(MAX_SW_CNT_ForTorisk), cGrpKey,
                                                                  PI_MiharaiKariKmk, TokubetStr,
                                                                  PI_MiharaiKasiKmk, TokubetStr,
                                                                  PI_MiharaiFusen1, PI_MiharaiFusen2, GroupMihaKin)
                        Else  '※2014/05/19 支払２行伝票対応
                            ' Without a transfer line, a one-record group marks that record ALONE
                            ' and a longer group marks its last record LAST.
                            If SW_CNT_ForTorisk = 1 Then
                                g_ShaSiwake(MAX_SW_CNT_ForTorisk).SIKIBETU_FL = C_SIKIBETU_FL_ALONE
                            Else
                                g_ShaSiwake(MAX_SW_CNT_ForTorisk).SIKIBETU_FL = C_SIKIBETU_FL_LAST
                            End If
                        End If
                    End If
                    CmpGrpKeyExist = True

                    ' Every record of a group shares DATA_NO 0 and the C_DEN_NO_TOTAL voucher
                    ' number.
                    cGrpKey.DATA_NO = 0
                    cGrpKey.DEN_NO = C_DEN_NO_TOTAL
                    ' The voucher date is the period end in voucher-date mode and is derived from the
                    ' period start otherwise. The tax-rate lookup below uses the same date.
                    If g_nSyutuKjn = genmSyutuKjn.Den Then '20150317 明細障害対応 add start
                        cGrpKey.DEN_YMD = VoucherDateTo.Trim
                    Else
                        cGrpKey.DEN_YMD = Com06_99toDD(VoucherDateFrom.Trim)
                    End If     'add end ------------------------------------------------------------------------------
                    cGrpKey.TORISK_CD = CStr(drData.Item("SIRSK_CD")).Trim
                    cGrpKey.TORISK_YAYOI_HJO = CStr(drData.Item("M42_YAYOI_HJO")).Trim
                    cGrpKey.BUKA_YAYOI_BMN = CStr(drData.Item("M28_YAYOI_BMN")).Trim
                    ' Starts the group's transfer sub-account at the supplier's own sub-account.
                    TokubetStr = cGrpKey.TORISK_YAYOI_HJO
                    SW_CNT_ForTorisk = 0
                    GroupMihaKin = 0
                End If

                ' KNG_FUGO of -1 marks the row for the reversing step after the record is built.
                If CInt(drData.Item("KNG_FUGO")) = -1 Then
                    GyakuFlg = True
                Else
                    GyakuFlg = False
                End If

                ' Each row grows the array by one; ReDim Preserve keeps the records already
                ' written.
                MAX_SW_CNT_ForTorisk += 1
                ReDim Preserve g_ShaSiwake(MAX_SW_CNT_ForTorisk)
                SW_CNT_ForTorisk += 1
                GroupMihaKin = GroupMihaKin + CDec(drData.Item("MIHA_KIN"))
                With g_ShaSiwake(MAX_SW_CNT_ForTorisk)
                    ' Only the first record after a key break is FIRST; CmpGrpKeyExist is cleared
                    ' at the end of each pass.
                    If CmpGrpKeyExist Then
                        .SIKIBETU_FL = C_SIKIBETU_FL_FIRST
                    Else
                        .SIKIBETU_FL = C_SIKIBETU_FL_MIDDLE
                    End If
                    .DATA_NO = cGrpKey.DATA_NO
                    .DENPYO_NO = CStr(cGrpKey.DEN_NO)
                    .KESSAN = Space(4)
                    .DENPYO_YMD = cGrpKey.DEN_YMD
                    .KARI_KMK = CStr(drData.Item("KARI_KMK")).Trim
                    ' With flag 1 the sub-account comes from the row's M24 value for the listed
                    ' codes, or from the group's supplier otherwise; with any other flag the fixed
                    ' C81 value is used.
                    If CInt(drData.Item("C81_KARI_HJO_FL")) = 1 Then
                        Select Case CStr(drData.Item("DENKU_CD")).Trim
                            Case "311", "381"    '返品
                                .KARI_HJO = CStr(drData.Item("M24_YAYOI_HJO")).Trim
                            Case Else
                                ' TokubetStr keeps the debit sub-account of the group's latest
                                ' non-return row, or the group's supplier sub-account set at the
                                ' key break. It becomes the sub-account on both sides of the
                                ' transfer line.
                                .KARI_HJO = Trim(cGrpKey.TORISK_YAYOI_HJO)
                                '部課の場合は合算しない 2012/06/18
                                TokubetStr = .KARI_HJO
                        End Select
                    Else
                        .KARI_HJO = CStr(drData.Item("C81_KARI_HJO")).Trim
                        ' The listed codes leave TokubetStr unchanged, so they never decide the
                        ' transfer line's sub-account.
                        Select Case CStr(drData.Item("DENKU_CD")).Trim
                            Case "311", "381"
                            Case Else
                                '部課の場合は合算しない 2012/06/18
                                TokubetStr = .KARI_HJO
                        End Select
                    End If
                    ' Flag 1 takes the group's department; otherwise the fixed C81 department.
                    ' With departments off the field is always empty.
                    If gunySIWAKE_BMN = genmSiwakeBmn.Ari Then
                        If CInt(drData.Item("C81_KARI_BMN_FL")) = 1 Then
                            .KARI_BMN = Trim(cGrpKey.BUKA_YAYOI_BMN)
                        Else
                            .KARI_BMN = CStr(drData.Item("C81_KARI_BMN")).Trim
                        End If
                    Else
                        .KARI_BMN = ""
                    End If
                    '------------------------------------------------------------------------
                    '   FK14_GetZeiritにて税率の取得元ファイルとして【Q2】を指定する。
                    '      転記日時ファイル l_Q2 = 1
                    '      処理年月ファイル l_Q2 = 2
                    '      伝票入力ファイル l_Q2 = 3
                    '------------------------------------------------------------------------
                    Dim intZeiRitu As Integer
                    intZeiRitu = 0
                    ' The rate comes from the group's voucher date. A category "X" with rate 10
                    ' gives "X10%", while an empty category gives just "10%", which the next test
                    ' replaces with 対象外.
                    intZeiRitu = FK14_GetZeirit(m_KazeiAll, "Q2", cGrpKey.DEN_YMD) '税率を取得
                    .KARI_ZEIKBN = CStr(drData.Item("C81_KARI_ZEIKBN")).Trim & intZeiRitu & "%" '課税区分と率の結合
                    If .KARI_ZEIKBN = (intZeiRitu & "%") Then
                        .KARI_ZEIKBN = "対象外"
                    End If
                    ' The debit carries KIN with zero tax; the credit below carries the same KIN
                    ' plus the summed ZEI.
                    .KARI_GAK = CDec(drData.Item("KIN"))
                    .KARI_ZEI = 0

                    .KASI_KMK = CStr(drData.Item("KASI_KMK")).Trim
                    ' The credit side uses its own code list for taking the row's M24 sub-account,
                    ' wider than the debit list.
                    If CInt(drData.Item("C81_KASI_HJO_FL")) = 1 Then
                        Select Case CStr(drData.Item("DENKU_CD")).Trim
                            Case "313", "310", "314", "383", "380", "384"   '返品、手形落ち
                                .KASI_HJO = CStr(drData.Item("M24_YAYOI_HJO")).Trim
                            Case Else
                                .KASI_HJO = Trim(cGrpKey.TORISK_YAYOI_HJO)
                        End Select
                    Else
                        .KASI_HJO = CStr(drData.Item("C81_KASI_HJO")).Trim
                    End If
                    ' Same department rule as the debit side, driven by the credit flag.
                    If gunySIWAKE_BMN = genmSiwakeBmn.Ari Then
                        If CInt(drData.Item("C81_KASI_BMN_FL")) = 1 Then
                            .KASI_BMN = Trim(cGrpKey.BUKA_YAYOI_BMN)
                        Else
                            .KASI_BMN = CStr(drData.Item("C81_KASI_BMN")).Trim
                        End If
                    Else
                        .KASI_BMN = ""
                    End If
                    '------------------------------------------------------------------------
                    '   FK14_GetZeiritにて税率の取得元ファイルとして【Q2】を指定する。
                    '      転記日時ファイル l_Q2 = 1
                    '      処理年月ファイル l_Q2 = 2
                    '      伝票入力ファイル l_Q2 = 3
                    '------------------------------------------------------------------------
                    intZeiRitu = FK14_GetZeirit(m_KazeiAll, "Q2", cGrpKey.DEN_YMD) '税率を取得
                    .KASI_ZEIKBN = CStr(drData.Item("C81_KASI_ZEIKBN")).Trim & intZeiRitu & "%"
                    If .KASI_ZEIKBN = (intZeiRitu & "%") Then
                        .KASI_ZEIKBN = "対象外"
                    End If
                    ' Credit amount equals the debit amount; only the credit carries tax.
                    .KASI_GAK = CDec(drData.Item("KIN"))
                    .KASI_ZEI = CDec(drData.Item("ZEI"))
                    .TEKIYOU = CStr(drData.Item("C81_TEKIYOU")).Trim
                    ' An empty C81 description is generated from the last four characters of the
                    ' period dates (both in voucher-date mode, the start only otherwise) plus
                    ' supplier code and sub-account.
                    If .TEKIYOU = "" Then
                        If g_nSyutuKjn = genmSyutuKjn.Den Then
                            .TEKIYOU = Right(VoucherDateFrom, 4) & "～" & Right(VoucherDateTo, 4) & " " & Trim(cGrpKey.TORISK_CD) & " " & Trim(cGrpKey.TORISK_YAYOI_HJO)
                        Else
                            .TEKIYOU = Right(VoucherDateFrom, 4) & " " & Trim(cGrpKey.TORISK_CD) & " " & Trim(cGrpKey.TORISK_YAYOI_HJO)
                        End If
                    End If
                    ' These are the MAX values over the rows merged by GROUP BY, not values of one
                    ' particular source row.
                    .BANGOU = CStr(drData.Item("TEG_NO")).Trim
                    .KIJITU = CStr(drData.Item("TEG_YMD")).Trim
                    .TORI_TYPE = CInt(drData.Item("C81_TORI_TYPE"))
                    .SEISEIMOTO = CStr(drData.Item("C81_SEISEIMOTO")).Trim
                    .MEMO = CStr(drData.Item("C81_MEMO")).Trim
                    .FUSEN1 = CInt(drData.Item("C81_FUSEN1"))
                    .FUSEN2 = CInt(drData.Item("C81_FUSEN2"))
                    .TYOUSEI = CStr(drData.Item("C81_TYOUSEI")).Trim
                    .GyakuSiwakeFlg = GyakuFlg
                End With
                '----------------------------------------------------------------------------
                '   逆仕訳実施
                '----------------------------------------------------------------------------
                If g_ShaSiwake(MAX_SW_CNT_ForTorisk).GyakuSiwakeFlg = True Then
                    Call GyakuSiwake(g_ShaSiwake(MAX_SW_CNT_ForTorisk))
                End If
                ' Later rows of the same group therefore get MIDDLE until the next key break.
                CmpGrpKeyExist = False

                ' The bar shows the step's base plus the share of rows done: row 50 of 200 shows
                ' base + 25. The base itself only moves in Finally.
                PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal + CInt((intI + 1) * 100 / dsTmp1.Tables(0).Rows.Count), m_Step_ReadWk.PbrMax)
                Application.DoEvents()
                ' On cancel the records already appended stay in g_ShaSiwake and the open group is
                ' not closed.
                If PI_frmSyori.CancelClicked Then
                    ReadWkData_Sha_3_ToriskGrp = -100
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Function
                End If
            Next intI

            ' Closes the last group with the same rule as a key break; with no rows nothing is
            ' added.
            If SW_CNT_ForTorisk > 0 Then
                If GroupMihaKin <> 0 AndAlso gunyMIHARAI_OPTION = genmMiharaiOption.Ari Then
                    MAX_SW_CNT_ForTorisk += 1
                    ReDim Preserve g_ShaSiwake(MAX_SW_CNT_ForTorisk)
                    SW_CNT_ForTorisk += 1
                    Call SetMiharaiSiwake_Sha_3_ToriskGrp(g_ShaSiwake(MAX_SW_CNT_ForTorisk), cGrpKey,
                                                          PI_MiharaiKariKmk, TokubetStr,
                                                          PI_MiharaiKasiKmk, TokubetStr,
                                                          PI_MiharaiFusen1, PI_MiharaiFusen2, GroupMihaKin)
                Else '※2014/05/19 支払２行伝票対応
                    If SW_CNT_ForTorisk = 1 Then
                        g_ShaSiwake(MAX_SW_CNT_ForTorisk).SIKIBETU_FL = C_SIKIBETU_FL_ALONE
                    Else
                        g_ShaSiwake(MAX_SW_CNT_ForTorisk).SIKIBETU_FL = C_SIKIBETU_FL_LAST
                    End If
                End If
            End If

            ReadWkData_Sha_3_ToriskGrp = 0

        Catch Exp As System.Exception
            ' Frame 0 of a new stack trace is this method, so the message names its type and
            ' method; the return value stays -255.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = Exp.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            Try
                ' Disposal errors are swallowed so they cannot replace the result or message
                ' already set.
                If dsTmp1 IsNot Nothing Then
                    dsTmp1.Dispose()
                    dsTmp1 = Nothing
                End If
            Catch ex As Exception
            End Try

            ' Adding 100 here moves the base past this step's share whether the read succeeded,
            ' failed or was cancelled.
            m_Step_ReadWk.PbrVal += 100
            Call PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal, m_Step_ReadWk.PbrMax)
        End Try

    End Function

    '貸借別諸口科目のセット
    Private Sub SetMiharaiSiwake_Sha_3_ToriskGrp(ByRef P_ShaSiwake As gtypSiwakeRec,
                                                 ByRef PI_GrpKey As typGrpKey,
                                                 ByVal PI_MiharaiKariKmk As String,
                                                 ByVal PI_MiharaiKariHjo As String,
                                                 ByVal PI_MiharaiKasiKmk As String,
                                                 ByVal PI_MiharaiKasiHjo As String,
                                                 ByVal PI_MiharaiFusen1 As Integer,
                                                 ByVal PI_MiharaiFusen2 As Integer,
                                                 ByVal PI_MihaKin As Decimal)
        ' Builds a group's transfer line: both sides get the same amount, zero tax, no department
        ' and 対象外, so the line balances by itself.
        P_ShaSiwake.SIKIBETU_FL = C_SIKIBETU_FL_LAST    '末尾行としておく
        P_ShaSiwake.DATA_NO = PI_GrpKey.DATA_NO
        ' Voucher number, date and DATA_NO come from the group key, so the line joins the same
        ' voucher as the group's records.
        P_ShaSiwake.DENPYO_NO = CStr(PI_GrpKey.DEN_NO)
        P_ShaSiwake.KESSAN = Space(4)
        P_ShaSiwake.DENPYO_YMD = PI_GrpKey.DEN_YMD
        P_ShaSiwake.KARI_KMK = PI_MiharaiKariKmk
        ' The caller passes the same TokubetStr for both sides, so debit and credit share one
        ' sub-account.
        P_ShaSiwake.KARI_HJO = PI_MiharaiKariHjo '相手科目の補助科目は取引先コードだったり、出身社名だったりする
        P_ShaSiwake.KARI_BMN = ""
        P_ShaSiwake.KARI_ZEIKBN = "対象外"
        P_ShaSiwake.KARI_GAK = PI_MihaKin
        P_ShaSiwake.KARI_ZEI = 0
        P_ShaSiwake.KASI_KMK = PI_MiharaiKasiKmk
        P_ShaSiwake.KASI_HJO = PI_MiharaiKasiHjo '相手科目の補助科目は取引先コードだったり、出身社名だったりする
        P_ShaSiwake.KASI_BMN = ""
        P_ShaSiwake.KASI_ZEIKBN = "対象外"
        P_ShaSiwake.KASI_GAK = PI_MihaKin
        P_ShaSiwake.KASI_ZEI = 0

        ' Unlike generated detail descriptions, this always uses the start-to-end range form,
        ' whatever the output mode.
        P_ShaSiwake.TEKIYOU = Right(VoucherDateFrom, 4) & "～" & Right(VoucherDateTo, 4) & " " &
                              Trim(PI_GrpKey.TORISK_CD) & " " & Trim(PI_GrpKey.TORISK_YAYOI_HJO)
        P_ShaSiwake.BANGOU = ""
        P_ShaSiwake.KIJITU = ""
        P_ShaSiwake.TORI_TYPE = 0
        P_ShaSiwake.SEISEIMOTO = ""
        P_ShaSiwake.MEMO = ""
        ' The markers come from the caller's parameters, not from C81 settings, so every transfer
        ' line of a run shares them.
        P_ShaSiwake.FUSEN1 = PI_MiharaiFusen1
        P_ShaSiwake.FUSEN2 = PI_MiharaiFusen2
        P_ShaSiwake.TYOUSEI = "no"
    End Sub


End Module
