' Reads the summed purchase journal work rows for one export pass and appends one Yayoi journal
' record per summed row to the shared g_SirSiwake array. A single SQL statement totals
' WF21_SIWAKE_SIR by posting date, optional department and every output attribute, with the
' C81_YAYOI settings joined in. The rows are walked in date and department order so that
' consecutive records form one group, and each record is marked first, middle, last or alone
' within its group. PI_IsAkaTenki chooses between the reversal rows, whose totals are negated, and
' the normal rows. Progress advances on the caller's form, and cancellation is checked after every
' row.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports System.Math

Partial Module JournalExportModule


    '---------------------------------------------------------------------------
    ' 定数定義
    '---------------------------------------------------------------------------
    '弥生用識別フラグ
    '伝票番号 (未処理の「計」行を取得するために大きな値をセット)

    '仕入仕訳データ
    'ワーク読込ステップ情報
    '仕入転記区分


    '=========================================================================================
    ' 弥生配列データにデータ格納（日付帯列指定・仕入）
    '=========================================================================================
    Private Function ReadWkData_Sir_2_DayGrp(ByRef PI_frmSyori As FRM_COM09_001, ByVal PI_IsAkaTenki As Boolean, ByRef PO_ErrMsg As String) As Integer

        ' Return code from ExecuteAdapter. It decides whether the read failed because of a bad SQL
        ' statement or for some other reason.
        Dim RtnCd As Com01Def.Com01Err   'DB処理結果

        Dim MyDs As DataSet = Nothing             '読み込んだデータ
        Dim sARG1 As String                       'SQL文格納

        ' Index of the last filled element of g_SirSiwake. It starts at the old upper bound and is
        ' incremented before each new record is written.
        Dim iRei As Integer                       'SirSiwakeの要素数
        Dim iCnt As Integer                       'ループカウンタ
        ' Number of records written so far in the current date/department group. At a group break
        ' it decides between ALONE (exactly one record) and LAST (two or more) for the record at
        ' iRei.
        Dim iRecCnt As Integer                    '同一グループ内の処理レコードテーブルカウント（弥生仕訳識別フラグ判定用)
        ' True only for the first row after a key change. It is cleared at the end of each
        ' iteration so that later rows of the group get MIDDLE.
        Dim bolKeyBrk As Boolean                  '主キーブレイクフラグ（弥生仕訳識別フラグ判定用)

        Dim typKey As typGrpKey                   'KEY情報

        Try

            PO_ErrMsg = ""

            ' Default result for any exit that does not set its own code: the exception path and
            ' non-Inv database errors both return -255 with PO_ErrMsg filled.
            ReadWkData_Sir_2_DayGrp = -255
            sARG1 = ""

            typKey = New typGrpKey

            'SQL文作成

            sARG1 = sARG1 + "SELECT "
            ' The totals are computed in a subquery so that the outer WHERE can test the summed
            ' amounts, which a plain WHERE on the detail rows could not do.
            sARG1 = sARG1 + " WK.* "
            sARG1 = sARG1 + "FROM "
            sARG1 = sARG1 + " ("

            '副検索
            '   摘要欄（すべて計上日付の年月日）
            sARG1 = sARG1 + "SELECT "
            sARG1 = sARG1 + " SW.DEN_YMD, "                      '計上日付

            '   借方部門
            If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                ' When department output is enabled, the real Yayoi department is selected and
                ' also grouped. This makes it part of the group key used by the loop below.
                sARG1 = sARG1 + " SW.M28_YAYOI_BMN, "                '弥生部門
            Else
                ' Department output is off, so a constant blank column keeps M28_YAYOI_BMN present
                ' for the loop. It trims to "", so every row compares equal on department and only
                ' the date can cause a break.
                sARG1 = sARG1 & " SPACE(24) AS M28_YAYOI_BMN, "      '弥生部門（ダミー）
            End If

            sARG1 = sARG1 + " SW.DENKU_CD, "                     '勘定科目コード
            sARG1 = sARG1 + " SW.DENKU_RM, "                     '相手勘定科目カナ略称
            sARG1 = sARG1 + " SW.ZEIDEN_FL, "                    '税伝フラグ（外税・内税印字フラグ)
            sARG1 = sARG1 + " SW.GENKAKE_FL, "                   '現金仮受仮払フラグ
            sARG1 = sARG1 + " SW.SUR_FUGO, "                     '数量符号
            sARG1 = sARG1 + " SW.TANKA_FUGO, "                   '単価符号
            sARG1 = sARG1 + " SW.KNG_FUGO, "                     '金額符号
            sARG1 = sARG1 + " SW.KAZEI_CD, "                     '課税コード
            sARG1 = sARG1 + " SW.ZEIRIT, "                       '税率
            sARG1 = sARG1 + " SW.M52_KARI_KMK, "                  '仮払金科目 (M52_KARI_KMK)
            sARG1 = sARG1 + " SW.M52_KARI_HJO_FL, "               '補助科目フラグ ( M52_KARI_HJO_FL )
            sARG1 = sARG1 + " SW.M52_KARI_HJO, "                  '補助科目名 ( M52_KARI_HJO )
            sARG1 = sARG1 + " SW.KARI_KMK, "                     '借方科目
            ' ZEIRIT_KBN is wrapped in ISNULL because the tax header is left-joined. Rows whose
            ' KAZEI_CD has no header get 0 instead of DBNull, which the CInt conversion in
            ' GetKariZeiKbn's argument could not handle.
            sARG1 = sARG1 + " SW.KASI_KMK," +
                            " ISNULL(M01H.ZEIRIT_KBN,0) AS ZEIRIT_KBN, " +
                            " YSM.KARI_HJO_FL AS C81_KARI_HJO_FL, " +                '借方補助科目フラグ ( KARI_HJO_FL )
                            " YSM.KARI_HJO AS C81_KARI_HJO, " +                     '借方補助科目名 ( KARI_HJO )
                            " YSM.KARI_BMN_FL AS C81_KARI_BMN_FL, " +               '借方部門フラグ ( KARI_BMN_FL )
                            " YSM.KARI_BMN AS C81_KARI_BMN, " +                     '借方部門名 ( KARI_BMN )
                            " YSM.KARI_ZEIKBN AS C81_KARI_ZEIKBN, " +               '借方税区分 ( KARI_ZEIKBN )
                            " YSM.KASI_HJO_FL AS C81_KASI_HJO_FL, " +               '貸方補助科目フラグ ( KASI_HJO_FL )
                            " YSM.KASI_HJO AS C81_KASI_HJO, " +                     '貸方補助科目名 ( KASI_HJO )
                            " YSM.KASI_BMN_FL AS C81_KASI_BMN_FL, " +               '貸方部門フラグ ( KASI_BMN_FL )
                            " YSM.KASI_BMN AS C81_KASI_BMN, " +                     '貸方部門名 ( KASI_BMN )
                            " YSM.KASI_ZEIKBN AS C81_KASI_ZEIKBN, " +               '貸方税区分 ( KASI_ZEIKBN )
                            " YSM.TEKIYOU AS C81_TEKIYOU, " +                       '摘要 ( TEKIYOU )
                            " YSM.TORI_TYPE AS C81_TORI_TYPE, " +                   '取引区分 ( TORI_TYPE )
                            " YSM.SEISEIMOTO AS C81_SEISEIMOTO, " +                 '精算元 ( SEISEIMOTO )
                            " YSM.MEMO AS C81_MEMO, " +                             'メモ ( MEMO )
                            " YSM.FUSEN1 AS C81_FUSEN1, " +                         '付箋１ ( FUSEN1 )
                            " YSM.FUSEN2 AS C81_FUSEN2, " +                         '付箋２ ( FUSEN2 )
                            " YSM.TYOUSEI AS C81_TYOUSEI, " +                       '調整 ( TYOUSEI )
                            " YSM.KARI_ZEI_ZERO_FL AS C81_KARI_ZEI_ZERO_FL, " +     '借方税額に0が入る ( KARI_ZEI_ZERO_FL )
                            " YSM.KASI_ZEI_ZERO_FL AS C81_KASI_ZEI_ZERO_FL, "       '貸方税額に0が入る ( KASI_ZEI_ZERO_FL )

            '   金額・消費税
            '       2013/07/24 赤黒ﾌﾗｸﾞの制御を追加
            If PI_IsAkaTenki = True Then
                ' For the reversal pass every total is multiplied by -1. The written records
                ' therefore carry amounts opposite to the stored ones, for example a stored 1000
                ' is read back as -1000.
                sARG1 += " SUM(SW.KIN) * -1 AS KIN, "                '金額
                sARG1 += " SUM(SW.ZEIOFF) * -1 AS ZEIOFF, "          '内税額
                sARG1 += " SUM(SW.ZEI) * -1 AS ZEI, "                '税額
                sARG1 += " SUM(SW.IKKATUZEI) * -1 AS IKKATUZEI, "    '一括変換対象消費税額
                sARG1 += " SUM(SW.KARI_GAK) * -1 AS KARI_GAK, "      '仮払金額
                sARG1 += " SUM(SW.KARI_ZEI) * -1 AS KARI_ZEI, "      '仮払消費税額
                sARG1 += " SUM(SW.KASI_GAK) * -1 AS KASI_GAK, "      '仮受金額
                sARG1 += " SUM(SW.KASI_ZEI) * -1 AS KASI_ZEI "       '仮受消費税額
            Else
                sARG1 += " SUM(SW.KIN) AS KIN, "                '金額
                sARG1 += " SUM(SW.ZEIOFF) AS ZEIOFF, "          '内税額
                sARG1 += " SUM(SW.ZEI) AS ZEI, "                '税額
                sARG1 += " SUM(SW.IKKATUZEI) AS IKKATUZEI, "    '一括変換対象消費税額
                sARG1 += " SUM(SW.KARI_GAK) AS KARI_GAK, "      '仮払金額
                sARG1 += " SUM(SW.KARI_ZEI) AS KARI_ZEI, "      '仮払消費税額
                sARG1 += " SUM(SW.KASI_GAK) AS KASI_GAK, "      '仮受金額
                sARG1 += " SUM(SW.KASI_ZEI) AS KASI_ZEI "       '仮受消費税額
            End If

            sARG1 += "FROM "
            sARG1 = sARG1 + " WF21_SIWAKE_SIR AS SW "
            sARG1 = sARG1 + " INNER JOIN C81_YAYOI AS YSM ON "
            sARG1 = sARG1 + "  (SW.DENKU_CD = YSM.DENKU_CD AND "
            ' Single quotes in the company code are doubled so the value stays one SQL string
            ' literal.
            sARG1 = sARG1 + "   YSM.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' AND "
            sARG1 = sARG1 + "   YSM.TENKI_KBN = 2) "

            ' LEFT JOIN so that work rows with an unknown tax code are still exported rather than
            ' dropped.
            sARG1 += " LEFT JOIN M01_KAZEI_HD AS M01H ON "
            sARG1 += "  (SW.KAZEI_CD = M01H.KAZEI ) "

            sARG1 += "WHERE "
            sARG1 = sARG1 + " SW.KEIJO_FL = 1 AND "
            '税処理フラグ = 反映 かつ ０％仕訳作成なし の場合は対象外にする。
            sARG1 = sARG1 + " NOT (SW.TAX_PROC_FL IN ( 1, 3) AND " _
                        & " SW.ZEI = 0 AND SW.ZEIDEN_FL = 1) AND "
            '2013/07/24 赤黒ﾌﾗｸﾞの制御を追加と伴うデータ区分の制御追加
            If PI_IsAkaTenki = True Then
                ' The reversal pass reads only rows with a nonzero DATA_KBN, and the normal pass
                ' only DATA_KBN = 0. Each work row is therefore summed in exactly one of the two
                ' passes.
                sARG1 = sARG1 & " SW.DATA_KBN <> 0 "
            Else
                sARG1 = sARG1 & " SW.DATA_KBN = 0 "
            End If

            ' Every non-aggregated column of the subquery must also appear here. If a column is
            ' added to the SELECT list above, it has to be added to this list too, or the
            ' statement fails and the function returns 15.
            sARG1 += "GROUP BY "
            sARG1 = sARG1 + " SW.DEN_YMD, "                      '計上日付

            ' The dummy SPACE(24) column is a constant, so it needs no GROUP BY entry when
            ' department output is off.
            If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                sARG1 = sARG1 + " SW.M28_YAYOI_BMN, "                '弥生部門
            End If

            sARG1 = sARG1 + " SW.DENKU_CD, "                     '勘定科目コード
            sARG1 = sARG1 + " SW.DENKU_RM, "                     '相手勘定科目カナ略称
            sARG1 = sARG1 + " SW.ZEIDEN_FL, "                    '税伝フラグ（外税・内税印字フラグ)
            sARG1 = sARG1 + " SW.GENKAKE_FL, "                   '現金仮受仮払フラグ
            sARG1 = sARG1 + " SW.SUR_FUGO, "                     '数量符号
            sARG1 = sARG1 + " SW.TANKA_FUGO, "                   '単価符号
            sARG1 = sARG1 + " SW.KNG_FUGO, "                     '金額符号
            sARG1 = sARG1 + " SW.KAZEI_CD, "                     '課税コード
            sARG1 = sARG1 + " SW.ZEIRIT, "                       '税率
            sARG1 = sARG1 + " SW.M52_KARI_KMK, "                  '仮払金科目 (M52_KARI_KMK)
            sARG1 = sARG1 + " SW.M52_KARI_HJO_FL, "               '補助科目フラグ ( M52_KARI_HJO_FL )
            sARG1 = sARG1 + " SW.M52_KARI_HJO, "                  '補助科目名 ( M52_KARI_HJO )
            sARG1 = sARG1 + " SW.KARI_KMK, "                     '借方科目
            ' The C81 columns are grouped as well so that their aliased values are single-valued
            ' per group. The join on DENKU_CD and company normally gives one master row per
            ' account code.
            sARG1 = sARG1 + " SW.KASI_KMK," +
                            " M01H.ZEIRIT_KBN, " +
                            " YSM.KARI_ZEI_ZERO_FL, " +     '借方税額に0が入る ( KARI_ZEI_ZERO_FL )
                            " YSM.KASI_ZEI_ZERO_FL, " +     '貸方税額に0が入る ( KASI_ZEI_ZERO_FL )
                            " YSM.KARI_HJO_FL, " +                '借方補助科目フラグ ( KARI_HJO_FL )
                            " YSM.KARI_HJO, " +                     '借方補助科目名 ( KARI_HJO )
                            " YSM.KARI_BMN_FL, " +               '借方部門フラグ ( KARI_BMN_FL )
                            " YSM.KARI_BMN, " +                     '借方部門名 ( KARI_BMN )
                            " YSM.KARI_ZEIKBN, " +               '借方税区分 ( KARI_ZEIKBN )
                            " YSM.KASI_HJO_FL, " +               '貸方補助科目フラグ ( KASI_HJO_FL )
                            " YSM.KASI_HJO, " +                     '貸方補助科目名 ( KASI_HJO )
                            " YSM.KASI_BMN_FL, " +               '貸方部門フラグ ( KASI_BMN_FL )
                            " YSM.KASI_BMN, " +                     '貸方部門名 ( KASI_BMN )
                            " YSM.KASI_ZEIKBN, " +               '貸方税区分 ( KASI_ZEIKBN )
                            " YSM.TEKIYOU, " +                       '摘要 ( TEKIYOU )
                            " YSM.TORI_TYPE, " +                   '取引区分 ( TORI_TYPE )
                            " YSM.SEISEIMOTO, " +                 '精算元 ( SEISEIMOTO )
                            " YSM.MEMO, " +                             'メモ ( MEMO )
                            " YSM.FUSEN1, " +                         '付箋１ ( FUSEN1 )
                            " YSM.FUSEN2, " +                         '付箋２ ( FUSEN2 )
                            " YSM.TYOUSEI "

            sARG1 = sARG1 + ") AS WK "
            sARG1 = sARG1 + "WHERE "
            ' Filters after summation. A group whose debit and credit amounts and taxes all total
            ' zero, for example +1000 and -1000 on the same date and account, yields no record.
            sARG1 = sARG1 + " NOT (WK.KARI_GAK = 0 AND WK.KARI_ZEI = 0 AND WK.KASI_GAK = 0 AND WK.KASI_ZEI = 0) "
            sARG1 = sARG1 + "ORDER BY "
            ' The sort begins with the same columns the loop uses as its break key (date, then
            ' department). This is what keeps each group contiguous; without it one date could be
            ' split into several FIRST…LAST runs.
            If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                sARG1 = sARG1 + " WK.DEN_YMD, WK.M28_YAYOI_BMN, WK.KASI_KMK, WK.DENKU_CD "
            Else
                sARG1 = sARG1 + " WK.DEN_YMD, WK.KASI_KMK, WK.DENKU_CD "
            End If

            MyDs = New DataSet
            ' Fills MyDs with the result. The rows are read from Tables(0) below.
            RtnCd = FK01.gcnnMain.ExecuteAdapter(sARG1, MyDs, "")

            ' A result of 0 continues. Inv returns 15 with no message. Any other code sets a
            ' message and leaves the default -255.
            Select Case RtnCd
                Case 0
                Case Com01Def.Com01Err.Inv
                    ReadWkData_Sir_2_DayGrp = 15      'SQL文に誤りあり
                    Exit Function
                Case Else
                    PO_ErrMsg = "弥生仕訳ワーク(仕入)の読み込みに失敗しました。"
                    Exit Function
            End Select

            '格納前の配列要素数を取得する
            iRei = g_SirSiwake.Length - 1
            '配列要素数を拡張する
            ReDim Preserve g_SirSiwake(iRei + MyDs.Tables(0).Rows.Count)

            '集計用項目の初期化
            typKey.DEN_YMD = "*---Dummy---*"
            ' Both key parts start with a value no trimmed column can equal, so the first row
            ' always causes a break. Because iRecCnt is still 0 at that point, no earlier record
            ' is closed.
            typKey.BUKA_YAYOI_BMN = "*---Dummy---*"

            '各項目の初期化
            iRecCnt = 0
            ' This flag value is set again on each row before it is used; the assignment only
            ' gives the loop a defined start.
            bolKeyBrk = False
            '各明細行ループ
            For iCnt = 0 To MyDs.Tables(0).Rows.Count - 1
                Dim MyRow As DataRow = MyDs.Tables(0).Rows(iCnt)

                ' A group is one posting date plus one Yayoi department. Both values are trimmed
                ' before comparing, and the trimmed values are what is stored in typKey.
                If CStr(MyRow.Item("DEN_YMD")).Trim <> typKey.DEN_YMD OrElse CStr(MyRow.Item("M28_YAYOI_BMN")).Trim <> typKey.BUKA_YAYOI_BMN Then
                    '前レコードと集計項目が異なっていたら第1レコードとする
                    bolKeyBrk = True

                    ' Every record of the group takes these fixed header values. DEN_NO is always
                    ' C_DEN_NO_TOTAL and DATA_NO is always 0 in this routine.
                    typKey.DATA_NO = 0
                    typKey.DEN_NO = C_DEN_NO_TOTAL
                    typKey.DEN_YMD = CStr(MyRow.Item("DEN_YMD")).Trim
                    typKey.TORISK_CD = ""
                    ' TAX_PROC_FL is reset to -1 at each break and never changed. Every call to
                    ' GetKariZeiKbn below therefore receives -1 for it.
                    typKey.TAX_PROC_FL = CType(-1, FKDef.genmTaxProcFl)
                    typKey.TORISK_YAYOI_HJO = ""

                    '弥生仕訳作成
                    typKey.BUKA_YAYOI_BMN = CStr(MyRow.Item("M28_YAYOI_BMN")).Trim

                    '同一グループの最終行に対して弥生仕訳識別フラグを設定
                    If iRecCnt > 0 Then
                        ' iRei still points at the last record written for the previous group, so
                        ' that record is the one closed here. A one-record group goes from FIRST
                        ' to ALONE.
                        If iRecCnt = 1 Then
                            g_SirSiwake(iRei).SIKIBETU_FL = C_SIKIBETU_FL_ALONE
                        Else
                            g_SirSiwake(iRei).SIKIBETU_FL = C_SIKIBETU_FL_LAST
                        End If
                    End If

                    '処理レコードカウント初期化
                    iRecCnt = 0

                End If


                '摘要欄１が金額に対して逆仕訳を行う場合
                Dim gyakuSiwakeFlg As Boolean

                '逆仕訳判定
                If (CInt(MyRow.Item("SUR_FUGO")) * CInt(MyRow.Item("TANKA_FUGO"))) = -1 Then
                    ' The entry is reversed when exactly one of the quantity and unit price signs
                    ' is negative. For example, SUR_FUGO = -1 and TANKA_FUGO = 1 give a product of
                    ' -1, while two negative signs give 1 and are not reversed.
                    gyakuSiwakeFlg = True
                ElseIf CInt(MyRow.Item("SUR_FUGO")) = 0 AndAlso
                        CInt(MyRow.Item("TANKA_FUGO")) = 0 AndAlso
                        CInt(MyRow.Item("KNG_FUGO")) = -1 Then
                    ' With no quantity or unit price sign, only a negative amount sign (KNG_FUGO =
                    ' -1) marks the entry as reversed.
                    gyakuSiwakeFlg = True
                Else
                    gyakuSiwakeFlg = False
                End If

                '出力レコード格納インデックス
                iRei = iRei + 1
                ' The record is counted before it is written so that the group-closing logic sees
                ' the correct size.
                iRecCnt = iRecCnt + 1

                '出力レコード１行分
                With g_SirSiwake(iRei)

                    '弥生仕訳識別フラグ
                    If bolKeyBrk = True Then
                        'ブレイクが発生したので第1レコード
                        .SIKIBETU_FL = C_SIKIBETU_FL_FIRST
                    Else
                        '上記以外 ⇒ブレイクしていないので第2レコード以降
                        .SIKIBETU_FL = C_SIKIBETU_FL_MIDDLE
                    End If

                    ' Date, slip number and header fields come from the current group key, not
                    ' from the row. All records of a group therefore share one slip number and
                    ' date.
                    .DATA_NO = typKey.DATA_NO                       'データ番号
                    .DENPYO_NO = CStr(typKey.DEN_NO)                '伝票番号
                    .KESSAN = Space(4)                              '決算
                    .DENPYO_YMD = typKey.DEN_YMD                    '伝票日付（デフォルト計上日付）

                    '相手科目が仮払科目の場合は明細の科目を設定
                    If CStr(MyRow.Item("DENKU_CD")).Trim = "114" Then

                        ' For account code "114" the debit account comes from the M52 settings on
                        ' the work row. A sub-account is written only when M52_KARI_HJO_FL is 1.
                        .KARI_KMK = CStr(MyRow.Item("M52_KARI_KMK")).Trim      '借方科目コード

                        If CInt(MyRow.Item("M52_KARI_HJO_FL")) = 1 Then    '補助科目フラグ ( M52_KARI_HJO_FL )=1
                            .KARI_HJO = CStr(MyRow.Item("M52_KARI_HJO")).Trim  '借方補助科目名 ( M52_KARI_HJO )
                        Else
                            .KARI_HJO = ""                                     '仮払金は補助科目分けしないため空白(M52_KARI_HJO_FL=0の場合)
                        End If

                    Else
                        ' For every other account code the debit account is read from the work
                        ' row's KARI_KMK.
                        .KARI_KMK = CStr(MyRow.Item("KARI_KMK")).Trim          '借方科目コード
                        .KARI_HJO = ""                                         '仮払金以外は補助科目分けしないため空白
                    End If

                    '運用によって借方部門が異なるため以下参照
                    If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                        ' When department output is on, a C81 flag of 1 writes the row's own Yayoi
                        ' department. Any other flag value writes the fixed department name from
                        ' C81.
                        If CInt(MyRow.Item("C81_KARI_BMN_FL")) = 1 Then    '借方部門フラグ ( C81_KARI_BMN_FL )=1
                            .KARI_BMN = Trim(typKey.BUKA_YAYOI_BMN)            '借方部門
                        Else
                            .KARI_BMN = CStr(MyRow.Item("C81_KARI_BMN")).Trim  '借方部門名(カナ弥生部門 C81_KARI_BMN)
                        End If
                    Else
                        .KARI_BMN = ""
                    End If

                    ' The debit tax class is derived from the transfer division, the fixed
                    ' TAX_PROC_FL of -1, the rate class (0 when no tax header was found), the
                    ' rate, the tax-slip flag and the reversal flag.
                    .KARI_ZEIKBN = GetKariZeiKbn(g_nSirTenkiKbn, typKey.TAX_PROC_FL, CType(CInt(MyRow.Item("ZEIRIT_KBN")), FKDef.genmZeiRitKbn), CInt(MyRow.Item("ZEIRIT")), CType(CInt(MyRow.Item("ZEIDEN_FL")), FKDef.genmZeidenFl), gyakuSiwakeFlg)
                    .KARI_GAK = CDec(MyRow.Item("KARI_GAK"))
                    ' A nonzero C81 zero-tax flag forces the debit tax to 0 whatever the summed
                    ' KARI_ZEI is.
                    If CInt(MyRow("C81_KARI_ZEI_ZERO_FL")) <> 0 Then
                        .KARI_ZEI = 0
                    Else
                        .KARI_ZEI = CDec(MyRow.Item("KARI_ZEI"))   '仮払消費税額
                    End If
                    ' The credit account never gets a sub-account, and its department follows the
                    ' same flag rule as the debit side.
                    .KASI_KMK = CStr(MyRow.Item("KASI_KMK")).Trim    '相手科目(貸方科目)
                    .KASI_HJO = ""
                    If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                        If CInt(MyRow.Item("C81_KASI_BMN_FL")) = 1 Then    '貸方部門フラグ ( C81_KASI_BMN_FL )=1
                            .KASI_BMN = Trim(typKey.BUKA_YAYOI_BMN)            '貸方部門
                        Else
                            .KASI_BMN = CStr(MyRow.Item("C81_KASI_BMN")).Trim  '貸方部門名(カナ弥生部門 C81_KASI_BMN)
                        End If
                    Else
                        .KASI_BMN = ""
                    End If
                    ' The credit tax class is the same fixed text for every record; only the debit
                    ' side gets a computed class.
                    .KASI_ZEIKBN = "対象外"                                        '貸方税区分(対象外固定)
                    .KASI_GAK = CDec(MyRow.Item("KASI_GAK"))      '仮受金額
                    .KASI_ZEI = CDec(MyRow.Item("KASI_ZEI"))      '仮受消費税額
                    .TEKIYOU = CStr(MyRow.Item("C81_TEKIYOU")).Trim()   '摘要欄１
                    ' When C81 gives no description, a default is built from the posting date in
                    ' slash form, a space and the DENKU_RM abbreviation.
                    If .TEKIYOU = "" Then
                        .TEKIYOU = Com06.ToYMDFormat(typKey.DEN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & " " & CStr(MyRow.Item("DENKU_RM")).Trim
                    End If

                    ' Number and due date are always written as fixed-width blanks.
                    .BANGOU = Space(10)                                 '番号
                    .KIJITU = Space(10)                                 '期日
                    .TORI_TYPE = CInt(MyRow.Item("C81_TORI_TYPE"))        '取引区分
                    .SEISEIMOTO = CStr(MyRow.Item("C81_SEISEIMOTO")).Trim()                  '精算元
                    .MEMO = CStr(MyRow.Item("C81_MEMO")).Trim()                          'メモ
                    .FUSEN1 = CInt(MyRow.Item("C81_FUSEN1"))          '付箋１
                    .FUSEN2 = CInt(MyRow.Item("C81_FUSEN2"))          '付箋２
                    .TYOUSEI = CStr(MyRow.Item("C81_TYOUSEI")).Trim()                      '調整

                    ' The reversal flag is stored on the record as well, and the check below reads
                    ' it back from there.
                    .GyakuSiwakeFlg = gyakuSiwakeFlg

                End With

                '逆仕訳時は貸借を変換して吐き出す
                If g_SirSiwake(iRei).GyakuSiwakeFlg = True Then
                    ' The swap runs only after every field of the record has been filled, so it
                    ' acts on the finished debit and credit values.
                    GyakuSiwake(g_SirSiwake(iRei))
                End If

                'ブレイク解除
                bolKeyBrk = False

                'プログレスバーコントロール
                PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal + CInt((iCnt + 1) * 100 / MyDs.Tables(0).Rows.Count), m_Step_ReadWk.PbrMax)
                ' DoEvents lets the form handle the cancel button. Without it CancelClicked would
                ' not change during the loop.
                System.Windows.Forms.Application.DoEvents()
                '処理を中止するか
                If PI_frmSyori.CancelClicked Then
                    ' Cancellation returns -100 at once. Records already appended stay in
                    ' g_SirSiwake, and the current group's last record keeps whatever flag it was
                    ' given when it was written.
                    ReadWkData_Sir_2_DayGrp = -100
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Function
                End If

            Next iCnt

            '同一グループの最終行に対して弥生仕訳識別フラグを設定
            If iRecCnt > 0 Then
                ' Closes the final group, which no later key break can reach. With zero rows
                ' iRecCnt is 0 and nothing is changed.
                If iRecCnt = 1 Then
                    g_SirSiwake(iRei).SIKIBETU_FL = C_SIKIBETU_FL_ALONE
                Else
                    g_SirSiwake(iRei).SIKIBETU_FL = C_SIKIBETU_FL_LAST
                End If
            End If


            ' Success is reported only after every row has been written and the last group has
            ' been closed.
            ReadWkData_Sir_2_DayGrp = 0

        Catch ex As Exception
            ' The frame at index 0 is the current method. The message gets the exception text, a
            ' blank line, then the declaring type and method name, and the return value stays
            ' -255.
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + Chr(13) + Chr(10) + Chr(13) + Chr(10) + st.GetMethod.ReflectedType.ToString + Chr(13) + Chr(10) + st.GetMethod.Name
        Finally
            ' Disposal errors are swallowed so that they cannot replace the real result or message
            ' of the function.
            Try
                If MyDs IsNot Nothing Then
                    Call MyDs.Dispose()
                    MyDs = Nothing
                End If
            Catch exDispose As Exception
            End Try

            ' This step always adds 100 to PbrVal on every exit path, including errors and
            ' cancellation. The next step then starts from a consistent base, since the in-loop
            ' progress was only PbrVal plus a running share of 100.
            m_Step_ReadWk.PbrVal = m_Step_ReadWk.PbrVal + 100
            Call PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal, m_Step_ReadWk.PbrMax)

        End Try

    End Function


End Module
