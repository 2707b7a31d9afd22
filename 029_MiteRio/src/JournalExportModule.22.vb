' Builds total journal rows for the payment work table, appends them to the shared g_ShaSiwake
' array, and supplies a helper that picks a credit-side tax class label. ReadWkData_Sha_4_Gokei
' runs one grouped SQL query over WF21_SIWAKE_SHA joined to C81_YAYOI and walks the result in
' department order. It fills one record per row and closes each department group in one of two
' ways: it marks the group's last row, or it appends a balancing unpaid-amount row built by
' SetMiharaiSiwake_Sha_4_Gokei. Both of those methods read the module-level voucher dates, and the
' reader also advances the m_Step_ReadWk progress step. GetKasiZeiKbn stands apart as a pure
' decision table from tax settings to a label string.
Option Strict Off
Option Explicit On

Partial Module JournalExportModule

    '枝番号

    '伝票番号(合計用)

    '売上外税
    '売上別記


#Region "弥生月次仕訳ワーク(支払)読み込み"

    'URIJU-483 VSNET#7330対応 Add Start ----------
    Private Function ReadWkData_Sha_4_Gokei(ByRef PI_frmSyori As FRM_COM09_001,
                                             ByVal PI_IsAkaTenki As Boolean,
                                             ByRef PO_ErrMsg As String,
                                             Optional ByVal PI_MiharaiKariKmk As String = "",
                                             Optional ByVal PI_MiharaiKasiKmk As String = "",
                                             Optional ByVal PI_MiharaiFusen1 As Integer = 0,
                                             Optional ByVal PI_MiharaiFusen2 As Integer = 0) As Integer

        ' Stays -255 only when an exception is caught, because the success path, the Inv SQL
        ' result and the cancel path each overwrite it before leaving the Try.
        Dim lngRet As Integer = -255

        Dim sqlRet As Com01Def.Com01Err
        Dim rdds As System.Data.DataSet = Nothing

        ' Index of the current last element of g_ShaSiwake. New records are always written at
        ' IchgSiwakeCnt + 1, so records already in the array from earlier calls are kept and this
        ' method's rows follow them.
        Dim IchgSiwakeCnt As Integer = g_ShaSiwake.Length - 1

        Try

            PO_ErrMsg = ""

            ' Number of records created for the current department group, including an appended
            ' unpaid row. It is reset to 0 at each group break.
            Dim ichgDetailCnt As Integer = 0

            ' Running sum of MIHA_KIN over the current department group, reset at each group
            ' break. It decides whether a balancing unpaid row is appended when the group closes.
            Dim ichgdMiharaiDen As Decimal = 0

            Dim tGrpKey_M As New typGrpKey

            Dim strSQL As String = ""

            '----------------------------------
            '弥生仕訳ワーク(支払)読み込み
            '----------------------------------
            strSQL = ""
            ' The grouped query is wrapped in an outer SELECT so the zero-amount filter and the
            ' ordering can refer to the aggregated aliases KIN, ZEIOFF and ZEI.
            strSQL = strSQL & "SELECT "
            strSQL = strSQL & " WK.* "
            strSQL = strSQL & "FROM "
            strSQL = strSQL & " (" 'WF21_SIWAKE_SHAをC81と組み合わせたSELECT

            strSQL = strSQL & "SELECT "
            ' When departments are not split, a blank constant keeps the column name
            ' M28_YAYOI_BMN, so the loop reads it the same way in both modes. Trimmed, it becomes
            ' "", which puts every row in a single group.
            If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                strSQL = strSQL & " SW.M28_YAYOI_BMN, "
            Else
                strSQL = strSQL & " SPACE(24) AS M28_YAYOI_BMN, "
            End If
            strSQL = strSQL & " SW.DENKU_CD, "
            strSQL = strSQL & " SW.DENKU_RM, "
            strSQL = strSQL & " SW.KNG_FUGO, "
            strSQL = strSQL & " SW.M24_YAYOI_HJO, "
            ' TEG_NO and TEG_YMD are not in the GROUP BY, so MAX picks one value per group for the
            ' number and due-date fields.
            strSQL = strSQL & " MAX(SW.TEG_NO) AS TEG_NO, "                               ' 2014.05.08 ADD
            strSQL = strSQL & " MAX(SW.TEG_YMD) AS TEG_YMD, "
            strSQL = strSQL & " SW.KARI_KMK, "
            strSQL = strSQL & " SW.KASI_KMK, "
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

            ' For a red transfer every sum is negated, so the output amounts carry the opposite
            ' sign of the stored rows. This works together with the DATA_KBN filter below.
            If PI_IsAkaTenki Then
                strSQL = strSQL & " SUM(SW.KIN) * -1 AS KIN, "                                 '金額
                strSQL = strSQL & " SUM(SW.ZEIOFF) * -1 AS ZEIOFF, "                            '非課税額
                strSQL = strSQL & " SUM(SW.ZEI) * -1 AS ZEI, "                                  '内消費税額
                strSQL = strSQL & " SUM(SW.MIHA_KIN) * -1 AS MIHA_KIN "                         '未払金額
            Else
                strSQL = strSQL & " SUM(SW.KIN) AS KIN, "                                 '金額
                strSQL = strSQL & " SUM(SW.ZEIOFF) AS ZEIOFF, "                           '非課税額
                strSQL = strSQL & " SUM(SW.ZEI) AS ZEI, "                                 '内消費税額
                strSQL = strSQL & " SUM(SW.MIHA_KIN) AS MIHA_KIN "                        '未払金額
            End If

            strSQL = strSQL & "FROM "
            strSQL = strSQL & " WF21_SIWAKE_SHA AS SW "
            ' The inner join drops any work row whose DENKU_CD has no C81_YAYOI row for this
            ' company with TENKI_KBN 4. Quotes in the company code are doubled so the literal
            ' stays well formed.
            strSQL = strSQL & " INNER JOIN C81_YAYOI AS YSM ON "
            strSQL = strSQL & "  (SW.DENKU_CD = YSM.DENKU_CD AND "
            strSQL = strSQL & "   YSM.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' AND "      ' 2014/11/17 add
            strSQL = strSQL & "   YSM.TENKI_KBN = " & CType(4, String) & ") "

            strSQL = strSQL & "WHERE "
            ' A red transfer reads only rows with DATA_KBN not 0, and a normal run reads only rows
            ' with DATA_KBN 0, so the two modes never read the same rows.
            If PI_IsAkaTenki Then
                strSQL = strSQL & " SW.DATA_KBN <> " & CType(0, String) & " "
            Else
                strSQL = strSQL & " SW.DATA_KBN = " & CType(0, String) & " "
            End If

            strSQL = strSQL & "GROUP BY "
            ' The GROUP BY lists every non-aggregated select column. The department column is
            ' grouped only when it is a real column; the blank constant needs no grouping.
            If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                strSQL = strSQL & " SW.M28_YAYOI_BMN, "
            End If
            strSQL = strSQL & " SW.DENKU_CD, "
            strSQL = strSQL & " SW.DENKU_RM, "
            strSQL = strSQL & " SW.KNG_FUGO, "
            strSQL = strSQL & " SW.M24_YAYOI_HJO, "
            strSQL = strSQL & " SW.KARI_KMK, "
            strSQL = strSQL & " SW.KASI_KMK, "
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
            ' A group is dropped when KIN, ZEIOFF and ZEI all sum to zero, even if its MIHA_KIN is
            ' not zero. Such an amount then never reaches the unpaid total.
            strSQL = strSQL & " NOT (WK.KIN = 0 AND WK.ZEIOFF = 0 AND WK.ZEI = 0) "

            strSQL = strSQL & "ORDER BY "
            ' Department must come first in the ordering because the loop detects a group break
            ' only by comparing each row with the previous department. Reordering would split one
            ' department into several groups.
            If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                strSQL = strSQL & " WK.M28_YAYOI_BMN, WK.KARI_KMK, WK.DENKU_CD "
            Else
                strSQL = strSQL & " WK.KARI_KMK, WK.DENKU_CD "
            End If

            'SQL実行
            rdds = New System.Data.DataSet()
            sqlRet = FK01.gcnnMain.ExecuteAdapter(strSQL, rdds, "")

            ' Inv returns 15 with an empty message. Any other nonzero result keeps -255 and sets a
            ' message.
            If sqlRet = Com01Def.Com01Err.Inv Then
                lngRet = 15
                Exit Try
            ElseIf sqlRet <> 0 Then
                PO_ErrMsg = "弥生仕訳ワーク(支払)の読み込みに失敗しました。"
                Exit Try
            End If

            ' This dummy key cannot equal a trimmed department value, so the first row always
            ' opens a new group.
            tGrpKey_M.BUKA_YAYOI_BMN = "*---Dummy---*"
            '取得データ分繰り返し
            Dim PrmFirstFL As Boolean = False
            For i As Integer = 0 To rdds.Tables(0).Rows.Count - 1

                Dim drRow As System.Data.DataRow = rdds.Tables(0).Rows(i)

                ' A group break happens when the trimmed department differs from the current group
                ' key. Before the new group starts, the previous group is closed.
                If CType(drRow.Item("M28_YAYOI_BMN"), String).Trim <> tGrpKey_M.BUKA_YAYOI_BMN Then
                    '部門が変わった時に、ブレイク前に未払を発生する日付と伝票番号を作成する
                    If ichgDetailCnt > 0 Then

                        ' If the group's unpaid total is nonzero and the unpaid option is on, a
                        ' balancing row is appended and marked LAST, and the group's last detail
                        ' row keeps FIRST or MIDDLE. Otherwise the last detail row itself is
                        ' re-marked. Example: departments A, A, B with no unpaid amount: the
                        ' second A row becomes LAST, then B opens with FIRST.
                        If ichgdMiharaiDen <> 0 AndAlso FK01.gunyMIHARAI_OPTION = FKDef.genmMiharaiOption.Ari Then
                            ReDim Preserve g_ShaSiwake(IchgSiwakeCnt + 1)
                            ichgDetailCnt += 1
                            SetMiharaiSiwake_Sha_4_Gokei(g_ShaSiwake(IchgSiwakeCnt + 1), tGrpKey_M, PI_MiharaiKariKmk, "", PI_MiharaiKasiKmk, "", PI_MiharaiFusen1, PI_MiharaiFusen2, ichgdMiharaiDen)
                            IchgSiwakeCnt = IchgSiwakeCnt + 1
                        Else
                            ' A group with exactly one detail row and no unpaid row is marked
                            ' ALONE in place of the FIRST it was given.
                            If ichgDetailCnt = 1 Then
                                '1件の場合は、枝番号「1」
                                g_ShaSiwake(IchgSiwakeCnt).SIKIBETU_FL = C_SIKIBETU_FL_ALONE  '2010.11.30 UPDATE START
                            Else
                                '枝番号を「1」にする
                                g_ShaSiwake(IchgSiwakeCnt).SIKIBETU_FL = C_SIKIBETU_FL_LAST   '2010.11.30 UPDATE END
                            End If

                        End If

                    End If

                    ' The next detail row written is marked FIRST. After that row, PrmFirstFL is
                    ' cleared so the rest of the group is MIDDLE.
                    PrmFirstFL = True

                    ' Every record in a group shares DATA_NO 0 and the total voucher number, so
                    ' group membership is carried by the SIKIBETU_FL sequence FIRST, MIDDLE, LAST
                    ' or ALONE.
                    tGrpKey_M.DATA_NO = 0
                    tGrpKey_M.DEN_NO = C_DEN_NO_TOTAL   '2010.11.29 UPDATE

                    ' When g_nSyutuKjn is 0, the voucher date is the trimmed end date. Otherwise
                    ' it is the start date passed through Com06_99toDD.
                    If g_nSyutuKjn = 0 Then
                        tGrpKey_M.DEN_YMD = VoucherDateTo.Trim
                    Else
                        tGrpKey_M.DEN_YMD = Com06.Com06_99toDD(VoucherDateFrom.Trim)
                    End If

                    tGrpKey_M.TORISK_CD = ""
                    tGrpKey_M.TORISK_YAYOI_HJO = ""
                    tGrpKey_M.BUKA_YAYOI_BMN = CType(drRow.Item("M28_YAYOI_BMN"), String).Trim

                    ichgDetailCnt = 0
                    ichgdMiharaiDen = 0
                End If

                '貸借区分
                Dim KNG_FUGO As Integer = CInt(drRow.Item("KNG_FUGO"))
                ' A KNG_FUGO of -1 marks the row for reversal by GyakuSiwake once all of its
                ' fields are filled.
                Dim gyakuwariFlg As Boolean
                If KNG_FUGO = -1 Then
                    gyakuwariFlg = True
                Else
                    gyakuwariFlg = False
                End If

                ' The array grows by one element so that index IchgSiwakeCnt + 1 exists before the
                ' With block writes to it.
                ReDim Preserve g_ShaSiwake(IchgSiwakeCnt + 1)
                ichgDetailCnt += 1

                ' MIHA_KIN has already been negated by the query in red-transfer mode, so the
                ' group total follows the same sign.
                ichgdMiharaiDen += CType(drRow.Item("MIHA_KIN"), Decimal)

                With g_ShaSiwake(IchgSiwakeCnt + 1)

                    '枝番号
                    If PrmFirstFL = True Then
                        .SIKIBETU_FL = C_SIKIBETU_FL_FIRST
                    Else
                        .SIKIBETU_FL = C_SIKIBETU_FL_MIDDLE
                    End If

                    .DATA_NO = tGrpKey_M.DATA_NO '2010.12.16 add

                    '伝票番号
                    .DENPYO_NO = CType(tGrpKey_M.DEN_NO, String)

                    '決算
                    .KESSAN = Space(4)

                    '伝票日付
                    .DENPYO_YMD = tGrpKey_M.DEN_YMD

                    '借方科目コード
                    .KARI_KMK = CType(drRow.Item("KARI_KMK"), String).Trim

                    '借方補助
                    If CInt(drRow.Item("C81_KARI_HJO_FL")) = 1 Then
                        ' The auxiliary code comes from the work row only when the C81 flag is 1.
                        ' Otherwise the debit auxiliary is left blank.
                        .KARI_HJO = CType(drRow.Item("M24_YAYOI_HJO"), String).Trim
                    Else
                        .KARI_HJO = ""
                    End If

                    '借方部門
                    If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                        ' Flag 1 uses the group's own department. Any other flag uses the fixed
                        ' department stored in C81. Both are blank when departments are not split.
                        If CInt(drRow.Item("C81_KARI_BMN_FL")) = 1 Then
                            .KARI_BMN = Trim(tGrpKey_M.BUKA_YAYOI_BMN)  '2010.12.16 update
                        Else
                            .KARI_BMN = CType(drRow.Item("C81_KARI_BMN"), String).Trim
                        End If
                    Else
                        .KARI_BMN = ""
                    End If

                    '借方税区分
                    Dim zeirit As Integer = 0
                    ' The rate is looked up for the group's voucher date, so every row of a group
                    ' gets the same rate on both sides.
                    zeirit = MDL_FK14.FK14_GetZeirit(m_KazeiAll, "Q2", tGrpKey_M.DEN_YMD)
                    .KARI_ZEIKBN = CType(drRow.Item("C81_KARI_ZEIKBN"), String).Trim & zeirit & "%"
                    ' An empty C81 tax class leaves only the rate and percent sign, which is
                    ' replaced by 対象外. Example: a blank class with rate 8 gives "8%", which
                    ' becomes 対象外, while a class "課対仕入" gives "課対仕入8%".
                    If (.KARI_ZEIKBN = zeirit & "%") Then
                        .KARI_ZEIKBN = "対象外"
                    End If

                    '借方金額
                    .KARI_GAK = CType(drRow.Item("KIN"), Decimal)

                    '借方消費税
                    .KARI_ZEI = 0

                    '貸方科目コード
                    .KASI_KMK = CType(drRow.Item("KASI_KMK"), String).Trim

                    '貸方補助
                    If CInt(drRow.Item("C81_KASI_HJO_FL")) = 1 Then
                        .KASI_HJO = CType(drRow.Item("M24_YAYOI_HJO"), String).Trim
                    Else
                        .KASI_HJO = ""
                    End If

                    '貸方部門
                    If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                        If CInt(drRow.Item("C81_KASI_BMN_FL")) = 1 Then
                            .KASI_BMN = Trim(tGrpKey_M.BUKA_YAYOI_BMN)  '2010.12.16 update
                        Else
                            .KASI_BMN = CType(drRow.Item("C81_KASI_BMN"), String).Trim
                        End If
                    Else
                        .KASI_BMN = ""
                    End If

                    '貸方税区分
                    zeirit = MDL_FK14.FK14_GetZeirit(m_KazeiAll, "Q2", tGrpKey_M.DEN_YMD)
                    ' The credit tax class follows the same rule as the debit side, using the C81
                    ' credit class.
                    .KASI_ZEIKBN = CType(drRow.Item("C81_KASI_ZEIKBN"), String).Trim & zeirit & "%"
                    If (.KASI_ZEIKBN = zeirit & "%") Then
                        .KASI_ZEIKBN = "対象外"
                    End If

                    '貸方金額
                    .KASI_GAK = CType(drRow.Item("KIN"), Decimal)

                    '貸方消費税
                    .KASI_ZEI = CType(drRow.Item("ZEI"), Decimal)

                    '摘要
                    .TEKIYOU = CType(drRow.Item("C81_TEKIYOU"), String).Trim
                    ' When C81 gives no description, one is built from the last four characters of
                    ' the date strings plus the trimmed DENKU_RM. When g_nSyutuKjn is 0 it shows
                    ' the from–to range; otherwise it shows only the converted start date.
                    If .TEKIYOU = "" Then
                        If g_nSyutuKjn = 0 Then
                            .TEKIYOU = CType(Right(VoucherDateFrom, 4) & "～" & Right(VoucherDateTo, 4), String) & " " & CType(drRow.Item("DENKU_RM"), String).Trim
                        Else
                            .TEKIYOU = CType(Right(Com06.Com06_99toDD(VoucherDateFrom), 4), String) & " " & CType(drRow.Item("DENKU_RM"), String).Trim
                        End If
                    End If

                    '番号
                    .BANGOU = CType(drRow.Item("TEG_NO"), String).Trim

                    '期日
                    .KIJITU = CType(drRow.Item("TEG_YMD"), String).Trim

                    '取引区分
                    .TORI_TYPE = CInt(drRow.Item("C81_TORI_TYPE"))

                    '作成元
                    .SEISEIMOTO = CType(drRow.Item("C81_SEISEIMOTO"), String).Trim

                    'メモ
                    .MEMO = CType(drRow.Item("C81_MEMO"), String).Trim

                    '付箋１
                    .FUSEN1 = CInt(drRow.Item("C81_FUSEN1"))

                    '付箋２
                    .FUSEN2 = CInt(drRow.Item("C81_FUSEN2"))

                    '調整仕訳
                    .TYOUSEI = CType(drRow.Item("C81_TYOUSEI"), String).Trim

                    ' 逆仕訳フラグ
                    .GyakuSiwakeFlg = gyakuwariFlg

                    ' Reversal runs after every field is set, so GyakuSiwake works on the complete
                    ' record.
                    If g_ShaSiwake(IchgSiwakeCnt + 1).GyakuSiwakeFlg = True Then
                        '特定の仕訳を逆転する
                        GyakuSiwake(g_ShaSiwake(IchgSiwakeCnt + 1))
                    End If

                    ' Cleared so that the remaining rows of the same group are marked MIDDLE.
                    PrmFirstFL = False

                End With
                ' The index advances only after the record is filled, so it again points at the
                ' last written element.
                IchgSiwakeCnt = IchgSiwakeCnt + 1

                ' The bar moves within this step in proportion to rows done. Example: with 4 rows,
                ' the first row adds CInt(25) to PbrVal and the last adds 100.
                PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal + CInt(((i + 1) * 100) / rdds.Tables(0).Rows.Count), m_Step_ReadWk.PbrMax)

                'プログレスバーを中止しますか? 
                System.Windows.Forms.Application.DoEvents()
                ' DoEvents lets a cancel click be processed. On cancel the method returns -100,
                ' the final group is never closed, and the records already appended stay in
                ' g_ShaSiwake.
                If PI_frmSyori.CancelClicked = True Then
                    lngRet = -100
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If

            Next i


            ' Closes the final group with the same rules as a group break. It is skipped when the
            ' query returned no rows.
            If ichgDetailCnt > 0 Then

                If ichgdMiharaiDen <> 0 AndAlso FK01.gunyMIHARAI_OPTION = FKDef.genmMiharaiOption.Ari Then
                    ReDim Preserve g_ShaSiwake(IchgSiwakeCnt + 1)
                    ichgDetailCnt += 1
                    SetMiharaiSiwake_Sha_4_Gokei(g_ShaSiwake(IchgSiwakeCnt + 1), tGrpKey_M, PI_MiharaiKariKmk, "", PI_MiharaiKasiKmk, "", PI_MiharaiFusen1, PI_MiharaiFusen2, ichgdMiharaiDen)
                    IchgSiwakeCnt = IchgSiwakeCnt + 1
                Else
                    If ichgDetailCnt = 1 Then
                        '1件の場合は、枝番号「1」
                        g_ShaSiwake(IchgSiwakeCnt).SIKIBETU_FL = C_SIKIBETU_FL_ALONE
                    Else
                        '枝番号を「1」にする
                        g_ShaSiwake(IchgSiwakeCnt).SIKIBETU_FL = C_SIKIBETU_FL_LAST
                    End If

                End If

            End If

            ' Reached only after every row is read and the final group is closed.
            lngRet = 0

        Catch ex As Exception
            ' Frame 0 of a new stack trace is this method, so the message names this method's type
            ' and name after the exception text.
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod.ReflectedType.ToString & vbNewLine & st.GetMethod.Name
        Finally
            ' Errors from Dispose are swallowed so they cannot replace the result. The step value
            ' is then raised by 100 whatever the outcome, so the bar moves to the end of this step
            ' on success, error or cancel.
            Try
                If rdds IsNot Nothing Then
                    rdds.Dispose()
                    rdds = Nothing
                End If
            Catch exDispose As Exception
            End Try

            'STEP加算Val
            m_Step_ReadWk.PbrVal += 100

            'プログレスバー表示        
            PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal, m_Step_ReadWk.PbrMax)
        End Try

        ' 0 means success, 15 means the Inv SQL result, -100 means the user cancelled, and -255
        ' means another SQL failure or an exception, with PO_ErrMsg set where a message applies.
        Return lngRet

    End Function

    ''' <summary>
    ''' Fills one balancing record for a department group. Both the debit and credit sides carry the
    ''' group's unpaid total under the given accounts, with no department, the tax class 対象外 and
    ''' zero tax. It is always marked LAST, so it closes the group.
    ''' </summary>
    Private Sub SetMiharaiSiwake_Sha_4_Gokei(ByRef P_ShaSiwake As gtypSiwakeRec,
                                 ByRef PI_GrpKey As typGrpKey,
                                 ByVal PI_MiharaiKariKmk As String,
                                 ByVal PI_MiharaiKariHjo As String,
                                 ByVal PI_MiharaiKasiKmk As String,
                                 ByVal PI_MiharaiKasiHjo As String,
                                 ByVal PI_MiharaiFusen1 As Integer,
                                 ByVal PI_MiharaiFusen2 As Integer,
                                 ByVal PI_MihaKin As Decimal)

        ' The record takes its voucher number, DATA_NO and date from the group key, so it joins
        ' the same voucher as the group's detail rows.
        With P_ShaSiwake

            '枝番号
            .SIKIBETU_FL = C_SIKIBETU_FL_LAST

            ' The description is always the from–to date range, whatever g_nSyutuKjn holds.
            ' Number, due date, creation source and memo are blank, and TYOUSEI is "no".
            .DATA_NO = PI_GrpKey.DATA_NO '2010.12.16 add

            '伝票番号
            .DENPYO_NO = CType(PI_GrpKey.DEN_NO, String)

            '決算
            .KESSAN = Space(4)

            '伝票日付
            .DENPYO_YMD = PI_GrpKey.DEN_YMD

            '借方科目コード
            .KARI_KMK = PI_MiharaiKariKmk

            '借方補助
            .KARI_HJO = PI_MiharaiKariHjo

            '借方部門
            .KARI_BMN = ""

            '借方税区分
            .KARI_ZEIKBN = "対象外"

            '借方金額
            .KARI_GAK = PI_MihaKin

            '借方消費税
            .KARI_ZEI = 0

            '貸方科目コード
            .KASI_KMK = PI_MiharaiKasiKmk

            '貸方補助
            .KASI_HJO = PI_MiharaiKasiHjo

            '貸方部門
            .KASI_BMN = ""

            '貸方税区分
            .KASI_ZEIKBN = "対象外"

            '貸方金額
            .KASI_GAK = PI_MihaKin

            '貸方消費税
            .KASI_ZEI = 0

            '摘要
            .TEKIYOU = CType(Right(VoucherDateFrom, 4) & "～" & Right(VoucherDateTo, 4), String)

            '番号
            .BANGOU = ""

            '期日
            .KIJITU = ""

            '取引区分
            .TORI_TYPE = 0

            '作成元
            .SEISEIMOTO = ""

            'メモ
            .MEMO = ""

            '付箋１
            .FUSEN1 = PI_MiharaiFusen1

            '付箋２
            .FUSEN2 = PI_MiharaiFusen2

            '調整仕訳
            .TYOUSEI = "no"

            '逆転フラグ：なし

        End With

    End Sub

    'URIJU-483 VSNET#7330対応 Add End ----------

#End Region

#Region "消費税額転記先項目を取得"
    ''' <summary>
    ''' Returns the credit-side tax class label for a transfer type, tax processing mode, rate kind,
    ''' rate, tax-line flag and reversal flag. Reversed entries get the 売返 variants, and a zero rate
    ''' gives a non-taxable label in every path except a tax line.
    ''' </summary>
    Private Function GetKasiZeiKbn(ByVal PI_TenkiKbn As genmTenkiKbn, _
                                   ByVal PI_TaxProcFl As FKDef.genmTaxProcFl, _
                                   ByVal PI_ZeiritKbn As FKDef.genmZeiRitKbn, _
                                   ByVal PI_Zeirit As Integer, _
                                   ByVal PI_ZeidenFl As FKDef.genmZeidenFl, _
                                   ByVal PI_IsGyakuSiwake As Boolean) As String
        ' Every branch of the Select below assigns strTgt, so this initial empty value is never
        ' returned.
        Dim strTgt As String = ""

        Select Case PI_TenkiKbn
            ' Voucher and customer-group transfers choose the label by tax processing mode. All
            ' other transfer types use the tax-line rules under Case Else.
            Case genmTenkiKbn.Denpyo, genmTenkiKbn.ToriskGrp

                Select Case PI_TaxProcFl

                    ' Invoice-level external tax. The label wording depends on whether tax is
                    ' calculated per line.
                    Case FKDef.genmTaxProcFl.SeiqSoto

                        ' With per-line calculation the labels are literal 課税売上内 or 課税売返内 text.
                        ' Without it, the taxable labels come from the C_URI_ZEIKBN_SEIQ
                        ' constants.
                        If FK01.gunyZEI_SANSYUTU = FKDef.genmZeiSansyutu.Gyou Then
                            ' A tax line always gets the taxable inclusive label, even at rate 0,
                            ' and it ignores the reversal flag.
                            If PI_ZeidenFl = FKDef.genmZeidenFl.ZeiLine Then
                                If PI_ZeiritKbn = FKDef.genmZeiRitKbn.Keigen Then
                                    strTgt = "課税売上内" & PI_Zeirit & "%（軽）"
                                Else
                                    strTgt = "課税売上内" & PI_Zeirit & "%"
                                End If
                            Else
                                ' Reversed and normal entries differ only in wording. Example:
                                ' rate 8, reduced, reversed gives 課税売返内8%（軽）.
                                If PI_IsGyakuSiwake = True Then
                                    If PI_Zeirit = 0 Then
                                        strTgt = "非課売返"
                                    Else
                                        If PI_ZeiritKbn = FKDef.genmZeiRitKbn.Keigen Then
                                            strTgt = "課税売返内" & PI_Zeirit & "%（軽）"
                                        Else
                                            strTgt = "課税売返内" & PI_Zeirit & "%"
                                        End If
                                    End If
                                Else
                                    If PI_Zeirit = 0 Then
                                        strTgt = "非課売上"
                                    Else
                                        If PI_ZeiritKbn = FKDef.genmZeiRitKbn.Keigen Then
                                            strTgt = "課税売上内" & PI_Zeirit & "%（軽）"
                                        Else
                                            strTgt = "課税売上内" & PI_Zeirit & "%"
                                        End If
                                    End If
                                End If
                            End If
                        Else
                            ' Same tax-line rule as the per-line branch.
                            If PI_ZeidenFl = FKDef.genmZeidenFl.ZeiLine Then
                                If PI_ZeiritKbn = FKDef.genmZeiRitKbn.Keigen Then
                                    strTgt = "課税売上内" & PI_Zeirit & "%（軽）"
                                Else
                                    strTgt = "課税売上内" & PI_Zeirit & "%"
                                End If
                            Else
                                ' Without per-line calculation, the taxable labels are built from
                                ' the request constants plus the rate. Example: normal, rate 10,
                                ' standard gives C_URI_ZEIKBN_SEIQ_NRM_KAZEI & "10%".
                                If PI_IsGyakuSiwake = True Then
                                    If PI_Zeirit = 0 Then
                                        strTgt = "非課売返"
                                    Else
                                        If PI_ZeiritKbn = FKDef.genmZeiRitKbn.Keigen Then
                                            strTgt = C_URI_ZEIKBN_SEIQ_REV_KAZEI & PI_Zeirit & "%（軽）"
                                        Else
                                            strTgt = C_URI_ZEIKBN_SEIQ_REV_KAZEI & PI_Zeirit & "%"
                                        End If
                                    End If
                                Else
                                    If PI_Zeirit = 0 Then
                                        strTgt = "非課売上"
                                    Else
                                        If PI_ZeiritKbn = FKDef.genmZeiRitKbn.Keigen Then
                                            strTgt = C_URI_ZEIKBN_SEIQ_NRM_KAZEI & PI_Zeirit & "%（軽）"
                                        Else
                                            strTgt = C_URI_ZEIKBN_SEIQ_NRM_KAZEI & PI_Zeirit & "%"
                                        End If
                                    End If
                                End If
                            End If
                        End If


                    ' Voucher and voucher-detail external tax do not look at the tax-line flag.
                    ' Taxable labels come from the C_URI_ZEIKBN_DEN_OUT constants.
                    Case FKDef.genmTaxProcFl.DenSoto, FKDef.genmTaxProcFl.DenMeisaiSoto

                        If PI_IsGyakuSiwake = True Then
                            If PI_Zeirit = 0 Then
                                strTgt = "非課売返"
                            Else
                                If PI_ZeiritKbn = FKDef.genmZeiRitKbn.Keigen Then
                                    strTgt = C_URI_ZEIKBN_DEN_OUT_REV_KAZEI & PI_Zeirit & "%（軽）"
                                Else
                                    strTgt = C_URI_ZEIKBN_DEN_OUT_REV_KAZEI & PI_Zeirit & "%"
                                End If
                            End If
                        Else
                            If PI_Zeirit = 0 Then
                                strTgt = "非課売上"
                            Else
                                If PI_ZeiritKbn = FKDef.genmZeiRitKbn.Keigen Then
                                    strTgt = C_URI_ZEIKBN_DEN_OUT_NRM_KAZEI & PI_Zeirit & "%（軽）"
                                Else
                                    strTgt = C_URI_ZEIKBN_DEN_OUT_NRM_KAZEI & PI_Zeirit & "%"
                                End If
                            End If
                        End If
                    ' Voucher internal tax uses the literal 課税売上内 and 課税売返内 wording and ignores
                    ' the tax-line flag.
                    Case FKDef.genmTaxProcFl.DenUti
                        If PI_IsGyakuSiwake = True Then
                            If PI_Zeirit = 0 Then
                                strTgt = "非課売返"
                            Else
                                If PI_ZeiritKbn = FKDef.genmZeiRitKbn.Keigen Then
                                    strTgt = "課税売返内" & PI_Zeirit & "%（軽）"
                                Else
                                    strTgt = "課税売返内" & PI_Zeirit & "%"
                                End If
                            End If
                        Else
                            If PI_Zeirit = 0 Then
                                strTgt = "非課売上"
                            Else
                                If PI_ZeiritKbn = FKDef.genmZeiRitKbn.Keigen Then
                                    strTgt = "課税売上内" & PI_Zeirit & "%（軽）"
                                Else
                                    strTgt = "課税売上内" & PI_Zeirit & "%"
                                End If
                            End If
                        End If

                    ' Any other processing mode is treated as non-taxable regardless of rate, and
                    ' only the reversal flag changes the label.
                    Case Else
                        If PI_IsGyakuSiwake = True Then
                            strTgt = "非課売返"
                        Else
                            strTgt = "非課売上"
                        End If
                End Select

            ' All other transfer types follow the same rules as the per-line invoice branch.
            Case Else

                ' A tax line is labelled taxable inclusive at the given rate, even at rate 0.
                ' Example: rate 10, standard gives 課税売上内10%.
                If PI_ZeidenFl = FKDef.genmZeidenFl.ZeiLine Then
                    If PI_ZeiritKbn = FKDef.genmZeiRitKbn.Keigen Then
                        strTgt = "課税売上内" & PI_Zeirit & "%（軽）"
                    Else
                        strTgt = "課税売上内" & PI_Zeirit & "%"
                    End If
                Else
                    If PI_IsGyakuSiwake = True Then
                        If PI_Zeirit = 0 Then
                            strTgt = "非課売返"
                        Else
                            If PI_ZeiritKbn = FKDef.genmZeiRitKbn.Keigen Then
                                strTgt = "課税売返内" & PI_Zeirit & "%（軽）"
                            Else
                                strTgt = "課税売返内" & PI_Zeirit & "%"
                            End If
                        End If
                    Else
                        If PI_Zeirit = 0 Then
                            strTgt = "非課売上"
                        Else
                            If PI_ZeiritKbn = FKDef.genmZeiRitKbn.Keigen Then
                                strTgt = "課税売上内" & PI_Zeirit & "%（軽）"
                            Else
                                strTgt = "課税売上内" & PI_Zeirit & "%"
                            End If
                        End If
                    End If
                End If
        End Select

        ' Always a non-empty label. When the kind is Keigen, the reduced-rate marker （軽） is
        ' appended to the rate.
        Return strTgt

    End Function
#End Region

End Module
