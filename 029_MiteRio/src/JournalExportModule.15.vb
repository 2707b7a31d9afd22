' Reads the purchase journal work table as slip-level totals and appends one export entry per
' result row to the shared g_SirSiwake array. ReadWkData_Sir_1_Denpyo builds a grouped query that
' joins the work rows to the C81_YAYOI posting rules for the current company and runs it through
' FK01.gcnnMain. It then walks the rows in date and data-number order. Consecutive rows with the
' same DATA_NO form one slip, and each entry's SIKIBETU_FL marks its position within that slip.
' Subsidiary and department codes come either from the slip's supplier and division values or from
' fixed codes in the rule table, and sign patterns decide whether GyakuSiwake is applied.
Option Strict Off
Option Explicit On

Imports System.Math
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic
Imports GrapeCity.Win.Editors

Partial Module JournalExportModule

#Region "定義"

#End Region

#Region "仕入仕訳データの読込"
    '-------------------------------------------------------------------------------
    '   機能：仕入仕訳データの読込
    '
    '   引数：PI_frmSyori   : IN 画面クラス
    '         PI_IsAkaTenki : IN 赤処理転記の場合True
    '         PO_ErrMsg     :OUT エラーメッセージ
    '
    '   戻値：0            ：正常
    '         0以外        ：異常
    '
    '   備考：
    '-------------------------------------------------------------------------------
    Private Function ReadWkData_Sir_1_Denpyo(ByRef PI_frmSyori As FRM_COM09_001, _
                                             ByVal PI_IsAkaTenki As Boolean, _
                                             ByRef PO_ErrMsg As String) As Integer

        ' -255 stays as the result for any query error other than Inv and for any exception. Inv
        ' gives 15, a cancel gives -100 and success gives 0.
        Dim intRet As Integer = -255
        Dim cError As Com01Def.Com01Err
        Dim strSQL As String
        Dim ds As System.Data.DataSet = Nothing
        Dim dataRow As System.Data.DataRow
        Dim intSIRC As Integer
        Dim blnReadFlg As Boolean
        Dim intChishiInc As Integer
        Dim isGyakuSiwake As Boolean
        Dim intLoop As Integer

        '仕入ｸﾞﾙｰﾌﾟｷｰ
        Dim typSirGroup As New typGrpKey

        Try
            '初期化
            PO_ErrMsg = ""
            strSQL = ""

            ' The outer SELECT wraps the grouped query as the derived table WK, so that its WHERE
            ' can test the summed aliases.
            strSQL = strSQL & "SELECT "
            strSQL = strSQL & " WK.* "

            strSQL = strSQL & "FROM "
            strSQL = strSQL & " ("

            strSQL = strSQL & "SELECT "
            strSQL = strSQL & " SW.DATA_NO, "           'データNo
            strSQL = strSQL & " SW.DEN_YMD, "           '伝票日付
            strSQL = strSQL & " SW.TEKI_NM1, "          '摘要名１
            strSQL = strSQL & " SW.TEKI_NM2, "          '摘要名2
            strSQL = strSQL & " SW.DEN_NO, "            '伝票番号
            strSQL = strSQL & " SW.SIRSK_CD, "          '仕入先コード
            strSQL = strSQL & " SW.TAX_PROC_FL, "       '課税処理フラグ
            strSQL = strSQL & " SW.M42_YAYOI_HJO, "     '預り金補助
            strSQL = strSQL & " SW.M28_YAYOI_BMN, "     '預り金部門
            strSQL = strSQL & " SW.DENKU_CD, "          '伝区コード
            strSQL = strSQL & " SW.DENKU_RM, "          '伝区名
            strSQL = strSQL & " SW.ZEIDEN_FL, "         '税伝票フラグ
            strSQL = strSQL & " SW.GENKAKE_FL, "        '原価掛率フラグ
            strSQL = strSQL & " SW.SUR_FUGO, "          '数量保持符号
            strSQL = strSQL & " SW.TANKA_FUGO, "        '単価保持符号
            strSQL = strSQL & " SW.KNG_FUGO, "          '金額保持符号
            strSQL = strSQL & " SW.KAZEI_CD, "              '課税コード
            strSQL = strSQL & " SW.ZEIRIT, "                'データ税率
            strSQL = strSQL & " SW.M52_KARI_KMK, "          '借方科目コード
            strSQL = strSQL & " SW.M52_KARI_HJO_FL, "       '借方科目 補助科目コード有り無しフラグ
            strSQL = strSQL & " SW.M52_KARI_HJO, "          '借方科目 補助科目コード
            strSQL = strSQL & " SW.KARI_KMK, "          '借方科目コード
            strSQL = strSQL & " SW.KASI_KMK, "          '貸方科目コード
            '231208 税区分取得
            strSQL = strSQL & " ISNULL(M01H.ZEIRIT_KBN,0) AS ZEIRIT_KBN, "      '税率区分
            ' Rule-table columns are renamed with a C81_ prefix, and the loop below reads them
            ' only under these aliases.
            strSQL = strSQL & " YSM.KARI_HJO_FL AS C81_KARI_HJO_FL, "   '借方補助フラグ
            strSQL = strSQL & " YSM.KARI_HJO AS C81_KARI_HJO, "             '借方補助科目
            strSQL = strSQL & " YSM.KARI_BMN_FL AS C81_KARI_BMN_FL, "   '借方部門フラグ
            strSQL = strSQL & " YSM.KARI_BMN AS C81_KARI_BMN, "             '借方部門科目
            strSQL = strSQL & " YSM.KARI_ZEIKBN AS C81_KARI_ZEIKBN, "       '借方課税区分
            strSQL = strSQL & " YSM.KASI_HJO_FL AS C81_KASI_HJO_FL, "   '貸方補助フラグ
            strSQL = strSQL & " YSM.KASI_HJO AS C81_KASI_HJO, "             '貸方補助科目
            strSQL = strSQL & " YSM.KASI_BMN_FL AS C81_KASI_BMN_FL, "   '貸方部門フラグ
            strSQL = strSQL & " YSM.KASI_BMN AS C81_KASI_BMN, "             '貸方部門科目
            strSQL = strSQL & " YSM.KASI_ZEIKBN AS C81_KASI_ZEIKBN, "       '貸方課税区分
            strSQL = strSQL & " YSM.TEKIYOU AS C81_TEKIYOU, "               '摘要
            strSQL = strSQL & " YSM.TORI_TYPE AS C81_TORI_TYPE, "           '取引区分
            strSQL = strSQL & " YSM.SEISEIMOTO AS C81_SEISEIMOTO, "       '生成元
            strSQL = strSQL & " YSM.MEMO AS C81_MEMO, "         'メモ
            strSQL = strSQL & " YSM.FUSEN1 AS C81_FUSEN1, "     '付箋1
            strSQL = strSQL & " YSM.FUSEN2 AS C81_FUSEN2, "     '付箋2
            strSQL = strSQL & " YSM.TYOUSEI AS C81_TYOUSEI, "   '調整
            strSQL = strSQL & " YSM.KARI_ZEI_ZERO_FL AS C81_KARI_ZEI_ZERO_FL, "     '借方-消費税額０（ゼロ）許可
            strSQL = strSQL & " YSM.KASI_ZEI_ZERO_FL AS C81_KASI_ZEI_ZERO_FL, "     '貸方-消費税額０（ゼロ）許可

            ' MIN(LINE_NO) is not part of the grouping. It gives each grouped row the position of
            ' its earliest detail line, which serves as the third sort key.
            strSQL = strSQL & " MIN(SW.LINE_NO) AS MIN_LINE_NO, "       'ソートキーの一つであり、とりあえずの取得
            ' For a red posting every total is negated in SQL. A work row of 1,000 with tax 100
            ' comes back as -1,000 and -100, and the loop then handles it like any other amount.
            If PI_IsAkaTenki = True Then
                strSQL = strSQL & " SUM(SW.KIN) * -1 AS KIN, "              '合計額
                strSQL = strSQL & " SUM(SW.ZEIOFF) * -1 AS ZEIOFF, "        '合計-課非税額
                strSQL = strSQL & " SUM(SW.ZEI) * -1 AS ZEI, "              '合計-消費税額
                strSQL = strSQL & " SUM(SW.IKKATUZEI) * -1 AS IKKATUZEI, "  '合計-一括支払額　賃貸物件
                strSQL = strSQL & " SUM(SW.KARI_GAK) * -1 AS KARI_GAK, "    '合計-借方消費税前金額
                strSQL = strSQL & " SUM(SW.KARI_ZEI) * -1 AS KARI_ZEI, "    '合計-借方消費税額
                strSQL = strSQL & " SUM(SW.KASI_GAK) * -1 AS KASI_GAK, "    '合計-貸方消費税前金額
                strSQL = strSQL & " SUM(SW.KASI_ZEI) * -1 AS KASI_ZEI "     '合計-貸方消費税額
            Else
                strSQL = strSQL & " SUM(SW.KIN) AS KIN, "                   '合計額
                strSQL = strSQL & " SUM(SW.ZEIOFF) AS ZEIOFF, "             '合計-課非税額
                strSQL = strSQL & " SUM(SW.ZEI) AS ZEI, "                   '合計-消費税額
                strSQL = strSQL & " SUM(SW.IKKATUZEI) AS IKKATUZEI, "       '合計-一括支払額　賃貸物件
                strSQL = strSQL & " SUM(SW.KARI_GAK) AS KARI_GAK, "         '合計-借方消費税前金額
                strSQL = strSQL & " SUM(SW.KARI_ZEI) AS KARI_ZEI, "         '合計-借方消費税額
                strSQL = strSQL & " SUM(SW.KASI_GAK) AS KASI_GAK, "         '合計-貸方消費税前金額
                strSQL = strSQL & " SUM(SW.KASI_ZEI) AS KASI_ZEI "          '合計-貸方消費税額
            End If

            strSQL = strSQL & "FROM "
            strSQL = strSQL & " WF21_SIWAKE_SIR AS SW "
            strSQL = strSQL & " INNER JOIN C81_YAYOI AS YSM ON "
            strSQL = strSQL & "  (SW.DENKU_CD = YSM.DENKU_CD AND "
            ' The company code is embedded as a literal with every single quote doubled, so a code
            ' such as A'B becomes 'A''B'.
            strSQL = strSQL & "   YSM.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' AND "
            ' Posting rules are taken from the slip-by-slip (伝票) rows of the rule table.
            strSQL = strSQL & "   YSM.TENKI_KBN = " & genmTenkiKbn.Denpyo & ") "
            '231208 M01_KAZEI_HD結合
            strSQL = strSQL & " LEFT JOIN M01_KAZEI_HD AS M01H ON "
            ' The LEFT JOIN keeps work rows whose tax code has no header row. Their ZEIRIT_KBN is
            ' NULL, and the ISNULL in the select list turns it into 0 so the Integer conversion in
            ' the loop does not fail on DBNull.
            strSQL = strSQL & "  (SW.KAZEI_CD = M01H.KAZEI ) "

            strSQL = strSQL & "WHERE "
            '計上フラグ = 1
            strSQL = strSQL & " SW.KEIJO_FL = " & FKDef.genmKeijoFl.Sumi & " AND "
            '税処理フラグ = 伝票外税/伝票明細外税 かつ 消費税額ゼロ の税ラインは対象外
            strSQL = strSQL & " NOT (SW.TAX_PROC_FL IN ( " & FKDef.genmTaxProcFl.DenSoto & ", " & FKDef.genmTaxProcFl.DenMeisaiSoto & ") AND  " & _
                "SW.ZEI = 0 AND SW.ZEIDEN_FL = " & FKDef.genmZeidenFl.ZeiLine & ") AND "
            'データ区分
            If PI_IsAkaTenki = True Then
                ' Red postings read every row whose DATA_KBN differs from the real-data value,
                ' while ordinary postings read only the real rows, so the two runs never read the
                ' same rows.
                strSQL = strSQL & " SW.DATA_KBN <> " & enmDataKbn.Real & " "
            Else
                strSQL = strSQL & " SW.DATA_KBN = " & enmDataKbn.Real & " "
            End If

            ' Every non-aggregated column is listed again here. The sums therefore combine only
            ' work lines that share the slip, accounts, tax settings and rule-table values, and
            ' lines that differ in any of these stay as separate entries.
            strSQL = strSQL & "GROUP BY "
            '伝票番号単位とする
            strSQL = strSQL & " SW.DATA_NO, "           'データNo
            strSQL = strSQL & " SW.DEN_YMD, "           '伝票日付
            strSQL = strSQL & " SW.TEKI_NM1, "          '摘要名１
            strSQL = strSQL & " SW.TEKI_NM2, "          '摘要名2
            strSQL = strSQL & " SW.DEN_NO, "            '伝票番号
            strSQL = strSQL & " SW.SIRSK_CD, "          '仕入先コード
            strSQL = strSQL & " SW.TAX_PROC_FL, "       '課税処理フラグ
            strSQL = strSQL & " SW.M42_YAYOI_HJO, "     '預り金補助
            strSQL = strSQL & " SW.M28_YAYOI_BMN, "     '預り金部門
            strSQL = strSQL & " SW.DENKU_CD, "          '伝区コード
            strSQL = strSQL & " SW.DENKU_RM, "          '伝区名
            strSQL = strSQL & " SW.ZEIDEN_FL, "         '税伝票フラグ
            strSQL = strSQL & " SW.GENKAKE_FL, "        '原価掛率フラグ
            strSQL = strSQL & " SW.SUR_FUGO, "          '数量保持符号
            strSQL = strSQL & " SW.TANKA_FUGO, "        '単価保持符号
            strSQL = strSQL & " SW.KNG_FUGO, "          '金額保持符号
            strSQL = strSQL & " SW.KAZEI_CD, "              '課税コード
            strSQL = strSQL & " SW.ZEIRIT, "                'データ税率
            strSQL = strSQL & " SW.M52_KARI_KMK, "          '借方科目コード
            strSQL = strSQL & " SW.M52_KARI_HJO_FL, "       '借方科目 補助科目コード有り無しフラグ
            strSQL = strSQL & " SW.M52_KARI_HJO, "          '借方科目 補助科目コード
            strSQL = strSQL & " SW.KARI_KMK, "          '借方科目コード
            strSQL = strSQL & " SW.KASI_KMK, "          '貸方科目コード
            '231208 税区分取得
            strSQL = strSQL & " M01H.ZEIRIT_KBN, "              '税率区分
            strSQL = strSQL & " YSM.KARI_ZEI_ZERO_FL, "     '借方-消費税額０（ゼロ）許可
            strSQL = strSQL & " YSM.KASI_ZEI_ZERO_FL, "     '貸方-消費税額０（ゼロ）許可
            strSQL = strSQL & " YSM.KARI_HJO_FL, "   '借方補助フラグ
            strSQL = strSQL & " YSM.KARI_HJO, "             '借方補助科目
            strSQL = strSQL & " YSM.KARI_BMN_FL, "   '借方部門フラグ
            strSQL = strSQL & " YSM.KARI_BMN, "             '借方部門科目
            strSQL = strSQL & " YSM.KARI_ZEIKBN, "       '借方課税区分
            strSQL = strSQL & " YSM.KASI_HJO_FL, "   '貸方補助フラグ
            strSQL = strSQL & " YSM.KASI_HJO, "             '貸方補助科目
            strSQL = strSQL & " YSM.KASI_BMN_FL, "   '貸方部門フラグ
            strSQL = strSQL & " YSM.KASI_BMN, "             '貸方部門科目
            strSQL = strSQL & " YSM.KASI_ZEIKBN, "       '貸方課税区分
            strSQL = strSQL & " YSM.TEKIYOU, "               '摘要
            strSQL = strSQL & " YSM.TORI_TYPE, "           '取引区分
            strSQL = strSQL & " YSM.SEISEIMOTO, "       '生成元
            strSQL = strSQL & " YSM.MEMO, "         'メモ
            strSQL = strSQL & " YSM.FUSEN1, "     '付箋1
            strSQL = strSQL & " YSM.FUSEN2, "     '付箋2
            strSQL = strSQL & " YSM.TYOUSEI "   '調整

            strSQL = strSQL & ") AS WK "

            strSQL = strSQL & "WHERE "
            ' Groups whose four debit and credit sums are all zero produce no entry, for example
            ' lines that cancel out within a slip. KIN, ZEIOFF, ZEI and IKKATUZEI are not tested.
            strSQL = strSQL & " NOT (WK.KARI_GAK = 0 AND WK.KARI_ZEI = 0 AND WK.KASI_GAK = 0 AND WK.KASI_ZEI = 0) "
            strSQL = strSQL & "ORDER BY "
            ' The DATA_NO grouping in the loop needs the rows of one slip to be adjacent. Sorting
            ' by date and then DATA_NO gives that as long as a DATA_NO does not appear under two
            ' dates.
            strSQL = strSQL & " WK.DEN_YMD, WK.DATA_NO, WK.MIN_LINE_NO, WK.KASI_KMK, WK.DENKU_CD "

            ds = New System.Data.DataSet
            cError = FK01.gcnnMain.ExecuteAdapter(strSQL, ds, "")
            ' Inv gives 15 with an empty message, and any other failure gives a message with -255.
            ' GoTo LBL_END leaves the Try block, so Finally still disposes the DataSet and
            ' advances the progress bar.
            Select Case cError
                Case Com01Def.Com01Err.OK 'エラーなし
                Case Com01Def.Com01Err.Inv
                    intRet = 15
                    GoTo LBL_END
                Case Else
                    PO_ErrMsg = "弥生仕訳ワーク(仕入)の読み込みに失敗しました。"
                    GoTo LBL_END
            End Select

            ' intSIRC starts at the current last index, and the array grows by exactly the row
            ' count. With 5 existing entries (0 to 4) and 3 rows, the new upper bound is 4 + 3 =
            ' 7, and the loop fills 5, 6 and 7 because it increments intSIRC before each write.
            ' Preserve keeps the entries already in the array.
            intSIRC = g_SirSiwake.Length - 1
            ReDim Preserve g_SirSiwake(intSIRC + ds.Tables(0).Rows.Count)

            ' -32768 acts as a DATA_NO that no row is expected to carry, so the first row always
            ' starts a new slip.
            With typSirGroup
                '初期化
                .DATA_NO = -32768
            End With

            ' intChishiInc counts the entries written for the current slip, and blnReadFlg is True
            ' only while the first row of a slip is being written.
            intChishiInc = 0
            blnReadFlg = False
            For intLoop = 0 To ds.Tables(0).Rows.Count - 1
                dataRow = ds.Tables(0).Rows(intLoop)

                '判断
                If CType(dataRow("DATA_NO"), Integer) <> typSirGroup.DATA_NO Then

                    ' A new DATA_NO refreshes the slip header in typSirGroup. Every entry of the
                    ' slip takes its number, date, names, supplier, tax processing flag,
                    ' subsidiary and department from this header rather than from its own row.
                    blnReadFlg = True

                    With typSirGroup
                        '入れ替え
                        .DATA_NO = CType(dataRow("DATA_NO"), Integer)
                        .DEN_NO = CType(dataRow("DEN_NO"), Integer)
                        .DEN_YMD = CType(dataRow("DEN_YMD"), String).Trim
                        .TEKI_NM1 = CType(dataRow("TEKI_NM1"), String).Trim
                        .TEKI_NM2 = CType(dataRow("TEKI_NM2"), String).Trim
                        .TORISK_CD = CType(dataRow("SIRSK_CD"), String).Trim
                        .TAX_PROC_FL = CType(dataRow("TAX_PROC_FL"), Integer)
                        .TORISK_YAYOI_HJO = CType(dataRow("M42_YAYOI_HJO"), String).Trim
                        .BUKA_YAYOI_BMN = CType(dataRow("M28_YAYOI_BMN"), String).Trim
                    End With

                    '知枝番号更新（前回分）
                    If intChishiInc > 0 Then
                        ' The previous slip's last entry is still at intSIRC here, because the new
                        ' row has not been written yet. Its flag is corrected from FIRST or MIDDLE
                        ' to ALONE for a one-entry slip, or to LAST otherwise.
                        If intChishiInc = 1 Then
                            g_SirSiwake(intSIRC).SIKIBETU_FL = C_SIKIBETU_FL_ALONE ' 2111
                        Else
                            g_SirSiwake(intSIRC).SIKIBETU_FL = C_SIKIBETU_FL_LAST  ' 2101
                        End If
                    End If

                    intChishiInc = 0

                End If

                '逆処理判断（売り上げの逆仕訳）
                If CType(dataRow("SUR_FUGO"), Integer) * CType(dataRow("TANKA_FUGO"), Integer) = -1 Then
                    ' Quantity sign -1 with price sign 1 multiplies to -1 and marks a reverse
                    ' entry, while both signs at -1 give 1 and no reversal. When both signs are 0,
                    ' only an amount sign of -1 marks it.
                    isGyakuSiwake = True
                    'KNG_FUGO が-1の時は全ﾌｨｰﾙﾄﾞ処理単価がマイナスだから
                ElseIf CType(dataRow("SUR_FUGO"), Integer) = 0 _
                    AndAlso CType(dataRow("TANKA_FUGO"), Integer) = 0 _
                     AndAlso CType(dataRow("KNG_FUGO"), Integer) = -1 Then
                    isGyakuSiwake = True
                Else
                    isGyakuSiwake = False
                End If


                '知枝番号更新
                intSIRC = intSIRC + 1
                intChishiInc = intChishiInc + 1

                With g_SirSiwake(intSIRC)

                    '識別フラグ
                    If blnReadFlg = True Then
                        ' Entries start as FIRST or MIDDLE. LAST and ALONE can only be set once
                        ' the next slip or the end of the data shows where this slip ends.
                        .SIKIBETU_FL = C_SIKIBETU_FL_FIRST ' 2110
                    Else
                        .SIKIBETU_FL = C_SIKIBETU_FL_MIDDLE ' 2100
                    End If

                    'データNo
                    .DATA_NO = typSirGroup.DATA_NO

                    '伝票番号
                    .DENPYO_NO = CType(typSirGroup.DEN_NO, String)

                    '決算
                    .KESSAN = Space(4)

                    '伝票日付
                    .DENPYO_YMD = typSirGroup.DEN_YMD

                    '借方科目
                    If CType(dataRow("DENKU_CD"), String).Trim = "114" Then    '売掛金
                        ' For 伝区 code 114 the debit account and subsidiary come from the row's M52
                        ' columns, and the subsidiary is blank unless M52_KARI_HJO_FL is 1. Other
                        ' codes use KARI_KMK, with the subsidiary chosen by the rule table.
                        .KARI_KMK = CType(dataRow("M52_KARI_KMK"), String).Trim
                        If CType(dataRow("M52_KARI_HJO_FL"), Integer) = 1 Then
                            .KARI_HJO = CType(dataRow("M52_KARI_HJO"), String).Trim
                        Else
                            .KARI_HJO = ""
                        End If
                    Else
                        .KARI_KMK = CType(dataRow("KARI_KMK"), String).Trim
                        ' Rule flag 1 takes the supplier's subsidiary from the slip header, and
                        ' any other value uses the fixed code stored in the rule. The department
                        ' fields and the credit subsidiary below follow the same pattern, using
                        ' the division department code.
                        If CType(dataRow("C81_KARI_HJO_FL"), Integer) = 1 Then
                            .KARI_HJO = Trim(typSirGroup.TORISK_YAYOI_HJO)
                        Else
                            .KARI_HJO = CType(dataRow("C81_KARI_HJO"), String).Trim
                        End If
                    End If

                    '借方部門
                    If CType(dataRow("C81_KARI_BMN_FL"), Integer) = 1 Then
                        .KARI_BMN = Trim(typSirGroup.BUKA_YAYOI_BMN)
                    Else
                        .KARI_BMN = CType(dataRow("C81_KARI_BMN"), String).Trim
                    End If

                    '借方税区分
                    .KARI_ZEIKBN = GetKariZeiKbn(g_nSirTenkiKbn, typSirGroup.TAX_PROC_FL, CType(dataRow("ZEIRIT_KBN"), Integer), _
                                                 CType(dataRow("ZEIRIT"), Integer), CType(dataRow("ZEIDEN_FL"), Integer), isGyakuSiwake)

                    '借方金額
                    .KARI_GAK = CType(dataRow("KARI_GAK"), Decimal)

                    '借方消費税額
                    If CType(dataRow("C81_KARI_ZEI_ZERO_FL"), Integer) <> 0 Then
                        ' When the rule's debit zero-tax flag is nonzero, the debit tax is written
                        ' as 0 whatever KARI_ZEI sums to. The credit tax below has no such
                        ' override.
                        .KARI_ZEI = 0
                    Else
                        .KARI_ZEI = CType(dataRow("KARI_ZEI"), Decimal)
                    End If

                    '貸方科目
                    .KASI_KMK = CType(dataRow("KASI_KMK"), String).Trim

                    '貸方補助
                    If CType(dataRow("C81_KASI_HJO_FL"), Integer) = 1 Then
                        .KASI_HJO = Trim(typSirGroup.TORISK_YAYOI_HJO)
                    Else
                        .KASI_HJO = CType(dataRow("C81_KASI_HJO"), String).Trim
                    End If

                    '貸方部門
                    If CType(dataRow("C81_KASI_BMN_FL"), Integer) = 1 Then
                        .KASI_BMN = Trim(typSirGroup.BUKA_YAYOI_BMN)
                    Else
                        .KASI_BMN = CType(dataRow("C81_KASI_BMN"), String).Trim
                    End If

                    '貸方税区分
                    '仕入側は課税区分を見ない。対象外固定
                    .KASI_ZEIKBN = "対象外"

                    '貸方金額
                    .KASI_GAK = CType(dataRow("KASI_GAK"), Decimal)

                    '貸方消費税額
                    .KASI_ZEI = CType(dataRow("KASI_ZEI"), Decimal)

                    '摘要
                    .TEKIYOU = CType(dataRow("C81_TEKIYOU"), String).Trim
                    ' An empty rule description falls back to the PurchaseDescription setting.
                    ' DataNo builds supplier code, subsidiary, slip number and data number, so
                    ' S01, H1, 1200 and 35 give "S01 H1 1200(35)". TekiNm joins the two trimmed
                    ' names with no separator, and any other setting leaves the description blank.
                    If .TEKIYOU = "" Then
                        Select Case PurchaseDescription
                            Case genmTekiyou.DataNo
                                .TEKIYOU = Trim(typSirGroup.TORISK_CD) & " " & Trim(typSirGroup.TORISK_YAYOI_HJO) & " " & _
                                           CStr(typSirGroup.DEN_NO) & "(" & CStr(typSirGroup.DATA_NO) & ")"
                            Case genmTekiyou.TekiNm
                                .TEKIYOU = Trim(typSirGroup.TEKI_NM1) & Trim(typSirGroup.TEKI_NM2)
                            Case Else
                                .TEKIYOU = ""
                        End Select
                    End If

                    ' The bill number and due date are filled with spaces rather than left empty.
                    .BANGOU = Space(10)
                    .KIJITU = Space(10)

                    .TORI_TYPE = CType(dataRow("C81_TORI_TYPE"), Integer)

                    .SEISEIMOTO = CType(dataRow("C81_SEISEIMOTO"), String).Trim
                    .MEMO = CType(dataRow("C81_MEMO"), String).Trim
                    .FUSEN1 = CType(dataRow("C81_FUSEN1"), Integer)
                    .FUSEN2 = CType(dataRow("C81_FUSEN2"), Integer)
                    .TYOUSEI = CType(dataRow("C81_TYOUSEI"), String).Trim

                    .GyakuSiwakeFlg = isGyakuSiwake
                    ' GyakuSiwake receives the entry only after every field is filled, so it works
                    ' on the final account, tax and amount values.
                    If g_SirSiwake(intSIRC).GyakuSiwakeFlg Then
                        GyakuSiwake(g_SirSiwake(intSIRC))
                    End If

                End With

                '識別を初期化
                blnReadFlg = False

                'プログレスバー
                PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal + CInt((intLoop + 1) * 100 / ds.Tables(0).Rows.Count), m_Step_ReadWk.PbrMax)
                ' The progress call above adds the share of rows done to the step's base value;
                ' for example, 2 of 4 rows adds 50. DoEvents lets the form repaint and handle a
                ' cancel click. A cancel returns -100, leaves the current slip's last flag
                ' uncorrected, and leaves any reserved slots after intSIRC at their default
                ' values.
                Application.DoEvents()
                If PI_frmSyori.CancelClicked = True Then
                    '処理中止
                    intRet = -100
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo LBL_END
                End If

            Next

            '知枝番号更新（最後分）
            If intChishiInc > 0 Then

                ' After the loop, the final slip has no following row to trigger the correction,
                ' so its last entry is flagged here. With no rows, intChishiInc stays 0 and
                ' nothing changes.
                If intChishiInc = 1 Then
                    g_SirSiwake(intSIRC).SIKIBETU_FL = C_SIKIBETU_FL_ALONE ' 2111
                Else
                    g_SirSiwake(intSIRC).SIKIBETU_FL = C_SIKIBETU_FL_LAST  ' 2101
                End If

            End If

            '正常終了
            intRet = 0

LBL_END:
        Catch oExcept As Exception

            ' A StackTrace created here has the current method at frame 0. The message therefore
            ' names this module and function rather than the place where the exception was raised.
            Dim objStackTrace As New StackTrace()
            With oExcept
                PO_ErrMsg = .Message & vbCrLf & vbCrLf & _
                            objStackTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                            objStackTrace.GetFrame(0).GetMethod.Name
            End With
        Finally
            ' Errors from disposal are swallowed, so they cannot replace the result or message
            ' already set.
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch oExcept As Exception
            End Try

            '進行状況表示ステップアップ
            m_Step_ReadWk.PbrVal = m_Step_ReadWk.PbrVal + 100
            ' The step's base value rises by 100 on every exit, whether success, error or cancel,
            ' so the next step's progress starts after this one.
            PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal, m_Step_ReadWk.PbrMax)
        End Try

        ' The result is 0 only when every row was written and the final slip's flag was settled.
        Return (intRet)

    End Function
#End Region

End Module
