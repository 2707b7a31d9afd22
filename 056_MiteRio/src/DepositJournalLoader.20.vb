' Reads the aggregated journal work table for payments, joined to the department master, and
' appends one journal entry per aggregated row to the shared g_ShaSiwake array. Rows come back
' ordered by slip date and, when journal departments are enabled, by department, and each change
' of that pair starts a new group whose first entry is flagged with "*". At each group end, and
' once more after the last row, the group's summed unpaid amount becomes one extra entry built by
' SetMiharaiSiwake_Sha_2_DayGrp, when that sum is nonzero and the unpaid option is on. Progress
' and cancellation run through the passed form, and the step values in m_Step_ReadWk always
' advance by 100 in Finally, even on failure.
Partial Module DepositJournalLoader

    '---------------------------------------------------------------------------
    ' 変数宣言
    '---------------------------------------------------------------------------

    ' 各処理開始、終了行数を定義

#Region "奉行仕訳ワーク読み込み"
    ''' <summary>
    ''' 奉行仕訳ワーク読み込み（仇計算機使用の場合に使用します。）
    ''' </summary>
    ''' <param name="PI_frmSyori">進捗表示フォーム</param>
    ''' <param name="PI_IsAkaTenki">True：赤・転記済，False：赤・未転記(通常処理)</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>
    '''  0正常
    ''' -100ユーザーキャンセル
    ''' 15該当データ無し
    ''' 上記外エラー(処理中断)
    ''' </returns>
    ''' <remarks></remarks>
    Private Function ReadWkData_Sha_2_DayGrp(ByRef PI_frmSyori As FRM_COM09_001,
                                             ByVal PI_IsAkaTenki As Boolean,
                                             ByRef PO_ErrMsg As String,
                                             Optional PI_MiharaiKariKmk As String = "",
                                             Optional PI_MiharaiKasiKmk As String = "") As Integer

        ' Stays -255 when the read fails or an exception is caught, so any return other than 0, 15
        ' or -100 means the process stopped.
        Dim lngRtn As Integer = -255
        Dim lngSqlRtn As Com01Def.Com01Err
        Dim strSQL As String
        Dim dstWk As DataSet = Nothing
        ' New entries go after whatever g_ShaSiwake already holds. For an empty array this is -1,
        ' so the first append lands at index 0.
        Dim intShaSiwake_Idx As Integer = g_ShaSiwake.Length - 1                       '最終インデックス
        ' Counts the entries added for the current group, including its unpaid line. The group-end
        ' logic tests this count for 0, 1 or more.
        Dim intWk_Idx As Integer = 0
        ' Running sum of MIHA_KIN over the current group. It is reset at each group break.
        Dim decMihaKin As Decimal = 0                                   '未払計金額
        ' True only while the first row after a group break is being written, so that row alone
        ' gets DENPYO_FL "*".
        Dim blnBrkFirst As Boolean      '初回改行経路通過ワーク
        Dim udtGrpKey As typGrpKey      'グループキー保存用
        ' Set per row from KNG_FUGO = -1. It decides whether GyakuSiwake is applied to the entry
        ' just built.
        Dim blnIsGyakuHuriKariNegative As Boolean   'カード支払で未払金額マイナス時、売上logの借方がマイナスになるケース

        Try
            '----読込SQL文作成
            'SQL文
            PO_ErrMsg = ""
            strSQL = ""
            ' The inner query aggregates per date, department and master settings. The outer query
            ' then drops groups whose totals are all zero, which a HAVING clause cannot do through
            ' the aliases.
            strSQL = strSQL & "SELECT "
            strSQL = strSQL & " WK.* "
            strSQL = strSQL & "FROM "
            strSQL = strSQL & " ("
            strSQL = strSQL & "SELECT "
            strSQL = strSQL & " SW.DEN_YMD, "                       '伝票日付
            '各項目とも、固定桁数にセットする。
            If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then    '請求仕訳・支払仕訳部門(あり)
                strSQL = strSQL & " SW.M28_BUGYO_BMN, "                   '仕訳部門  (ＡＳ= SIWAKE_BMN)
            Else                                                    '請求仕訳・支払仕訳部門(なし)
                ' Without journal departments the column is four spaces, which trims to "". The
                ' group break then depends on the date alone.
                strSQL = strSQL & " SPACE(4) AS M28_BUGYO_BMN, "                   '仕訳部門  (ＡＳ= SIWAKE_BMN)
            End If
            strSQL = strSQL & " SW.DENKU_CD, "                      '伝区コード
            strSQL = strSQL & " SW.DENKU_RM, "                      '伝区略
            strSQL = strSQL & " SW.KNG_FUGO, "                      '金額符号
            strSQL = strSQL & " SW.M24_BUGYO_HJO, "                 '部課補助コード
            ' TEG_NO and TEG_YMD are not grouping columns, so MAX picks one value per group.
            strSQL = strSQL & " MAX(SW.TEG_NO) AS TEG_NO, "          '手形番号
            strSQL = strSQL & " MAX(SW.TEG_YMD) AS TEG_YMD, "          '手形期日
            strSQL = strSQL & " SW.KARI_KMK, "                      '借方科目  (ＡＳ= KARI_KMK)
            strSQL = strSQL & " SW.KASI_KMK, "                      '貸方科目  (ＡＳ= KASI_KMK)
            strSQL = strSQL & " BSM.KARI_BMN_FL AS C83_KARI_BMN_FL, "                       '部課部門フラグ（借方）
            strSQL = strSQL & " BSM.KARI_BMN AS C83_KARI_BMN, "                       '部課部門コード（借方）
            strSQL = strSQL & " BSM.KARI_HJO_FL AS C83_KARI_HJO_FL, "                       '部課補助フラグ（借方）
            strSQL = strSQL & " BSM.KARI_TORISK_KBN AS C83_KARI_TORISK_KBN, "                       '部課取引先区分（借方）
            strSQL = strSQL & " BSM.KASI_BMN_FL AS C83_KASI_BMN_FL, "                       '部課部門フラグ（貸方）
            strSQL = strSQL & " BSM.KASI_BMN AS C83_KASI_BMN, "                       '部課部門コード（貸方）
            strSQL = strSQL & " BSM.KASI_HJO_FL AS C83_KASI_HJO_FL, "                       '部課補助フラグ（貸方）
            strSQL = strSQL & " BSM.KASI_TORISK_KBN AS C83_KASI_TORISK_KBN, "                       '部課取引先区分（貸方）
            strSQL = strSQL & " BSM.TEKIYOU AS C83_TEKIYOU, "                       '部課摘要
            strSQL = strSQL & " BSM.FUSEN_COLOR AS C83_FUSEN_COLOR, "                       '部課付箋色
            strSQL = strSQL & " BSM.FUSEN_MOJI AS C83_FUSEN_MOJI, "                       '部課付箋文字列
            ' For red (already posted) processing every summed amount is negated. For example, a
            ' KIN sum of 1000 is read as -1000, so the entries built below reverse the earlier
            ' posting.
            If PI_IsAkaTenki = True Then    ' 赤・転記済の場合
                strSQL = strSQL & " SUM(SW.KIN) * -1 AS KIN, "            '金額
                strSQL = strSQL & " SUM(SW.ZEIOFF) * -1 AS ZEIOFF, "       '消費税額
                strSQL = strSQL & " SUM(SW.ZEI) * -1 AS ZEI, "            '消費税
                strSQL = strSQL & " SUM(SW.MIHA_KIN) * -1 AS MIHA_KIN "    '未払金額
            Else
                strSQL = strSQL & " SUM(SW.KIN) AS KIN, "            '金額
                strSQL = strSQL & " SUM(SW.ZEIOFF) AS ZEIOFF, "       '消費税額
                strSQL = strSQL & " SUM(SW.ZEI) AS ZEI, "            '消費税
                strSQL = strSQL & " SUM(SW.MIHA_KIN) AS MIHA_KIN "    '未払金額
            End If
            strSQL = strSQL & "FROM "                               '--------------------------
            strSQL = strSQL & " WF23_SIWAKE_SHA AS SW "             '--- 奉行仕訳ワーク
            strSQL = strSQL & " INNER JOIN C83_BUGYO AS BSM ON "                        '--- 部課マスタ
            strSQL = strSQL & "  (SW.DENKU_CD = BSM.DENKU_CD AND "
            ' Single quotes in the company code are doubled so the value stays inside its SQL
            ' literal.
            strSQL = strSQL & "   BSM.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' AND "
            strSQL = strSQL & "   BSM.TENKI_KBN = " & CStr(2) & ") "        '     支払
            strSQL = strSQL & "WHERE "                              '-------------- 抽出条件
            ' Red processing reads the non-summary rows (DATA_KBN other than 0), and normal
            ' processing reads only the summary rows (DATA_KBN 0).
            If PI_IsAkaTenki = True Then    ' 赤・転記済の場合
                strSQL = strSQL & " SW.DATA_KBN <> " & CStr(0) & " "     ' 集計欄以外
            Else
                strSQL = strSQL & " SW.DATA_KBN = " & CStr(0) & " "      ' 集計欄
            End If
            strSQL = strSQL & "GROUP BY "                           '----------- グルーピング
            strSQL = strSQL & " SW.DEN_YMD, "
            If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then    '請求仕訳・支払仕訳部門(あり)
                strSQL = strSQL & " SW.M28_BUGYO_BMN, "
            End If
            strSQL = strSQL & " SW.DENKU_CD, "                      '伝区コード
            strSQL = strSQL & " SW.DENKU_RM, "                      '伝区略
            strSQL = strSQL & " SW.KNG_FUGO, "                      '金額符号
            strSQL = strSQL & " SW.M24_BUGYO_HJO, "                 '部課補助コード
            strSQL = strSQL & " SW.KARI_KMK, "                      '借方科目  (ＡＳ= KARI_KMK)
            strSQL = strSQL & " SW.KASI_KMK, "                      '貸方科目  (ＡＳ= KASI_KMK)
            strSQL = strSQL & " BSM.KARI_BMN_FL, "                  '部課部門フラグ（借方）
            strSQL = strSQL & " BSM.KARI_BMN, "                     '部課部門コード（借方）
            strSQL = strSQL & " BSM.KARI_HJO_FL, "                  '部課補助フラグ（借方）
            strSQL = strSQL & " BSM.KARI_TORISK_KBN, "              '部課取引先区分（借方）
            strSQL = strSQL & " BSM.KASI_BMN_FL, "                  '部課部門フラグ（貸方）
            strSQL = strSQL & " BSM.KASI_BMN, "                     '部課部門コード（貸方）
            strSQL = strSQL & " BSM.KASI_HJO_FL, "                  '部課補助フラグ（貸方）
            strSQL = strSQL & " BSM.KASI_TORISK_KBN, "              '部課取引先区分（貸方）
            strSQL = strSQL & " BSM.TEKIYOU, "                      '部課摘要
            strSQL = strSQL & " BSM.FUSEN_COLOR, "                  '部課付箋色
            strSQL = strSQL & " BSM.FUSEN_MOJI "                    '部課付箋文字列
            strSQL = strSQL & ") AS WK "
            strSQL = strSQL & "WHERE "
            ' A group is kept if any one of KIN, ZEIOFF or ZEI is nonzero. MIHA_KIN is not tested,
            ' so a group with only an unpaid amount is dropped.
            strSQL = strSQL & " NOT (WK.KIN = 0 AND WK.ZEIOFF = 0 AND WK.ZEI = 0) "         '   0円除外
            strSQL = strSQL & "ORDER BY "
            ' This ordering must match the group break on DEN_YMD and department below. Otherwise
            ' one group would be split into several.
            If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then    '請求仕訳・支払仕訳部門(あり)
                strSQL = strSQL & " WK.DEN_YMD, WK.M28_BUGYO_BMN, WK.KARI_KMK, WK.DENKU_CD "
            Else
                strSQL = strSQL & " WK.DEN_YMD, WK.KARI_KMK, WK.DENKU_CD "
            End If

            '----データセット取得
            dstWk = New DataSet
            lngSqlRtn = FK01.gcnnMain.ExecuteAdapter(strSQL, dstWk, "")
            If lngSqlRtn <> 0 Then
                ' The Inv result is treated as "no matching data" and returns 15 without an error
                ' message.
                If lngSqlRtn = Com01Def.Com01Err.Inv Then
                    lngRtn = 15
                    Exit Try
                End If
                ' Any other SQL failure leaves lngRtn at -255 with this message.
                PO_ErrMsg = "奉行仕訳ワーク(支払)の読み込みに失敗しました。"
                Exit Try
            End If

            '借方結合項目取得解除用必須項目初期化
            udtGrpKey.DEN_YMD = "*---Dummy---*"
            ' The dummy values cannot match a trimmed column value, so the first row always
            ' triggers a group break.
            udtGrpKey.BUKA_BUGYO_BMN = "*---Dummy---*"
            blnBrkFirst = False

            '----データ書き込み
            For intRow_Idx As Integer = 0 To dstWk.Tables(0).Rows.Count - 1
                ' A change in DEN_YMD or trimmed department closes the previous group. If that
                ' group has entries, it either gets an unpaid line or has its last entry's
                ' DENPYO_FL rewritten, and then the key is reloaded from this row.
                Dim drWk As DataRow = dstWk.Tables(0).Rows(intRow_Idx)

                '未払計確認
                '   グループキー情報が変わったら
                '        精算日付
                '         部課部門コード
                '   未払集約対象が1レコードで、未払計が0
                '   　精算日付かつ部課部門コード
                If CStr(drWk.Item("DEN_YMD")).Trim() <> udtGrpKey.DEN_YMD OrElse
                CStr(drWk.Item("M28_BUGYO_BMN")).Trim() <> udtGrpKey.BUKA_BUGYO_BMN Then
                    '   未払金額計が0以外の場合（上の処理により1レコードの場合この方法で未払金額をセットする）
                    If intWk_Idx > 0 Then
                        '   表示形態が無しの場合、未払データを仕訳ワークへ書き込む
                        If decMihaKin <> 0 AndAlso FK01.gunyMIHARAI_OPTION = FKDef.genmMiharaiOption.Ari Then
                            ' Example: rows with MIHA_KIN 500 and -200 on the same date and
                            ' department give decMihaKin 300. When the date changes, one more
                            ' entry with 300 on both sides is appended for them.
                            intShaSiwake_Idx = intShaSiwake_Idx + 1
                            ReDim Preserve g_ShaSiwake(intShaSiwake_Idx)
                            intWk_Idx = intWk_Idx + 1

                            'ログへの未払データセット
                            SetMiharaiSiwake_Sha_2_DayGrp(g_ShaSiwake(intShaSiwake_Idx), udtGrpKey, PI_MiharaiKariKmk, _
                            "", PI_MiharaiKasiKmk, "", decMihaKin)

                        ElseIf intWk_Idx = 1 Then       ' カード支払でカード明細が1件のみ計算で金額が０になる場合の処理
                            ' A one-entry group with no unpaid line keeps DENPYO_FL "*" on its
                            ' only entry.
                            g_ShaSiwake(intShaSiwake_Idx).DENPYO_FL = "*"
                        Else
                            ' This also runs for a single entry when the sum is nonzero but the
                            ' unpaid option is off. In that case the group's first entry loses its
                            ' "*" flag.
                            g_ShaSiwake(intShaSiwake_Idx).DENPYO_FL = " "
                        End If

                    End If


                    '   グループキーを初期化
                    blnBrkFirst = True      'BrkKeyを読み込んだ
                    ' DATA_NO and DEN_NO are fixed per group and copied into every entry of it,
                    ' including the unpaid line.
                    udtGrpKey.DATA_NO = 0
                    udtGrpKey.DEN_NO = C_DEN_NO_TOTAL
                    udtGrpKey.DEN_YMD = CStr(drWk.Item("DEN_YMD")).Trim()
                    udtGrpKey.TORISK_CD = ""
                    udtGrpKey.TORISK_RM = ""
                    udtGrpKey.TOKSK_BUGYO_TORISK = ""
                    udtGrpKey.SIRSK_BUGYO_TORISK = ""
                    ' The department is stored trimmed so the comparison with the next row's
                    ' trimmed value is consistent.
                    udtGrpKey.BUKA_BUGYO_BMN = CStr(drWk.Item("M28_BUGYO_BMN")).Trim()

                    '初期化
                    intWk_Idx = 0
                    decMihaKin = 0

                End If


                'カード支払で当該伝票所計で未払計が負数の場合、売上ログの貸方・借方が反対となる
                If CInt(drWk.Item("KNG_FUGO")) = -1 Then
                    ' A negative amount sign marks this row for a reversed journal, where debit
                    ' and credit are swapped by GyakuSiwake after the entry is filled.
                    blnIsGyakuHuriKariNegative = True
                Else
                    blnIsGyakuHuriKariNegative = False
                End If

                'レコードを追加
                intShaSiwake_Idx = intShaSiwake_Idx + 1
                ' The array grows by one element per row. ReDim Preserve keeps the entries written
                ' before this call and earlier in the loop.
                ReDim Preserve g_ShaSiwake(intShaSiwake_Idx)
                intWk_Idx = intWk_Idx + 1
                ' MIHA_KIN is summed here for the group-end unpaid line, and it is never written
                ' into this row's own entry.
                decMihaKin = decMihaKin + CDec(drWk.Item("MIHA_KIN"))

                '借方・貸方設定
                With g_ShaSiwake(intShaSiwake_Idx)
                    'キー項目
                    If blnBrkFirst = True Then                          'Brk先頭レコード判定
                        .DENPYO_FL = "*"                                '  伝票FL
                    Else
                        .DENPYO_FL = " "                                '  伝票FL
                    End If
                    .DATA_NO = udtGrpKey.DATA_NO
                    .DENPYO_YMD = udtGrpKey.DEN_YMD
                    .DENPYO_NO = udtGrpKey.DEN_NO
                    ' Debit and credit both get KIN as their amount. Only the credit side may
                    ' carry tax, depending on DENKU_CD below.
                    .KARI_KMK = CStr(drWk.Item("KARI_KMK")).Trim()       '主項目の借方科目をセット
                    '借方
                    If CInt(drWk.Item("C83_KARI_HJO_FL")) = 1 Then
                        '補助がマスタ固定の場合
                        .KARI_HJO = CStr(drWk.Item("M24_BUGYO_HJO")).Trim()          'マスタの固定値をセット
                    Else
                        .KARI_HJO = ""
                    End If
                    If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then    '請求仕訳・支払仕訳部門(あり)
                        ' Flag 1 takes the department from the group key (the data's journal
                        ' department), and any other value takes the master's fixed department.
                        If CInt(drWk.Item("C83_KARI_BMN_FL")) = 1 Then
                            '部課部門の転記元区分が支払データ(支払明細.仕訳部門)の場合
                            .KARI_BMN = udtGrpKey.BUKA_BUGYO_BMN
                        Else
                            '部課部門の転記元区分がマスタ固定の場合
                            .KARI_BMN = CStr(drWk.Item("C83_KARI_BMN")).Trim()
                        End If
                    Else
                        .KARI_BMN = ""
                    End If
                    .KARI_GAK = drWk.Item("KIN")                                    '金額
                    .KARI_ZEI = 0                                                   '消費税額
                    .KARI_ZEIKEISAN = "1"                                           '計算method
                    .KARI_ZEIKBN = "    "                                           '税区分
                    .KARI_ZEISYUBETSU = ""                                          '税種別
                    .KARI_ZEIRIT = ""                                               '税率
                    .KARI_TORISK = ""

                    '貸方
                    .KASI_KMK = CStr(drWk.Item("KASI_KMK")).Trim()
                    ' Both sides read the same M24_BUGYO_HJO when their own helper flag is 1.
                    If CInt(drWk.Item("C83_KASI_HJO_FL")) = 1 Then
                        '補助がマスタ固定の場合
                        .KASI_HJO = CStr(drWk.Item("M24_BUGYO_HJO")).Trim()          'マスタの固定値をセット
                    Else
                        .KASI_HJO = ""
                    End If
                    If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then    '請求仕訳・支払仕訳部門(あり)
                        If CInt(drWk.Item("C83_KASI_BMN_FL")) = 1 Then
                            '部課部門の転記元区分が支払データ(支払明細.仕訳部門)の場合
                            .KASI_BMN = udtGrpKey.BUKA_BUGYO_BMN
                        Else
                            '部課部門の転記元区分がマスタ固定の場合
                            .KASI_BMN = CStr(drWk.Item("C83_KASI_BMN")).Trim()
                        End If
                    Else
                        .KASI_BMN = ""
                    End If
                    .KASI_GAK = drWk.Item("KIN")                                    '金額
                    '伝区コードが311、317、318、381、387の場合のみ消費税額を設定する
                    Select Case CStr(drWk.Item("DENKU_CD")).Trim()
                        ' Only these slip category codes carry the credit tax amount, with
                        ' calculation method "2". All others get zero tax and method "1".
                        Case "311", "317", "318", "381", "387"
                            .KASI_ZEI = drWk.Item("ZEI")
                            .KASI_ZEIKEISAN = "2"                                        '計算method
                        Case Else
                            .KASI_ZEI = 0
                            .KASI_ZEIKEISAN = "1"
                    End Select
                    .KASI_ZEIKBN = "    "                                           '税区分
                    .KASI_ZEISYUBETSU = ""                                          '税種別
                    .KASI_ZEIRIT = ""                                               '税率
                    .KASI_TORISK = ""
                    .TEKIYOU = CStr(drWk.Item("C83_TEKIYOU")).Trim()             '摘要
                    If .TEKIYOU = "" Then
                        ' An empty master description falls back to the group date as Y/M/D with a
                        ' slash, followed by the slip category short name.
                        .TEKIYOU = Com06.ToYMDFormat(udtGrpKey.DEN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & " " & CStr(drWk.Item("DENKU_RM")).Trim()
                    End If

                    .FUSEN_COLOR = drWk.Item("C83_FUSEN_COLOR")                     '付箋色
                    .FUSEN_MOJI = CStr(drWk.Item("C83_FUSEN_MOJI")).Trim()       '付箋文字列

                    '逆仕訳FLG
                    .GyakuSiwakeFlg = blnIsGyakuHuriKariNegative

                End With

                '逆仕訳の場合
                If g_ShaSiwake(intShaSiwake_Idx).GyakuSiwakeFlg = True Then
                    ' The entry is passed by reference, so the swap is made in the array element
                    ' itself.
                    GyakuSiwake(g_ShaSiwake(intShaSiwake_Idx))
                End If

                blnBrkFirst = False

                ' Progress adds the percentage of rows done to the step's base value. For example,
                ' with base 200 and 4 rows, after the second row it shows 200 + CInt(200 / 4) =
                ' 250.
                PI_frmSyori.ShowProgress( _
                                            m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal + CInt(((intRow_Idx + 1) * 100) / dstWk.Tables(0).Rows.Count), _
                                            m_Step_ReadWk.PbrMax _
                                        )

                'クリック判定
                Application.DoEvents()
                ' DoEvents lets the cancel button's click be handled between rows. After a cancel,
                ' the entries already appended stay in g_ShaSiwake.
                If PI_frmSyori.CancelClicked = True Then
                    lngRtn = -100
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If

            Next
            '   表示形態が無しの場合、未払データを仕訳ワークへ書き込む
            If intWk_Idx > 0 Then
                ' 未払計が0円ではなく、支払時の未払オプションが"あり"の場合
                If decMihaKin <> 0 AndAlso FK01.gunyMIHARAI_OPTION = FKDef.genmMiharaiOption.Ari Then
                    ' The last group has no following row to trigger a break, so its closing is
                    ' repeated here with the same rules as in the loop.
                    intShaSiwake_Idx = intShaSiwake_Idx + 1
                    ReDim Preserve g_ShaSiwake(intShaSiwake_Idx)
                    intWk_Idx = intWk_Idx + 1

                    'ログへの未払データセット
                    SetMiharaiSiwake_Sha_2_DayGrp(g_ShaSiwake(intShaSiwake_Idx), udtGrpKey, PI_MiharaiKariKmk, _
                    "", PI_MiharaiKasiKmk, "", decMihaKin)

                ElseIf intWk_Idx = 1 Then       ' カード支払でカード明細が1件のみ計算で金額が０になる場合の処理
                    g_ShaSiwake(intShaSiwake_Idx).DENPYO_FL = "*"
                Else
                    g_ShaSiwake(intShaSiwake_Idx).DENPYO_FL = " "

                End If
            End If

            ' Reached only when every row was processed without cancellation.
            lngRtn = 0

        Catch ex As Exception
            'エラー
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            ' Frame 0 of a new StackTrace is this method, so the message names its declaring type
            ' and method.
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine _
                        & sf.GetMethod.ReflectedType.ToString() & vbNewLine _
                        & sf.GetMethod.Name
        Finally
            Try
                ' Disposal errors are swallowed so they cannot replace the result or message
                ' already set.
                If dstWk IsNot Nothing Then
                    dstWk.Dispose()                                             'データセット開放
                    dstWk = Nothing
                End If
            Catch ex As Exception
                'エラーは無視
            End Try
            ' The step's base value grows by 100 whatever the outcome, so the next step's progress
            ' starts after this one.
            m_Step_ReadWk.PbrVal = m_Step_ReadWk.PbrVal + 100
            PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal, m_Step_ReadWk.PbrMax)

        End Try

        '終了処理,エラー表示
        Return lngRtn

    End Function
#End Region

#Region "未払仕訳をセットする"
    ''' <summary>
    ''' 未払仕訳をセットする(将来未払計が2行になった場合を想定)
    ''' </summary>
    ''' <param name="P_ShaSiwake">照合仕訳情報</param>
    ''' <param name="PI_GrpKey"></param>
    ''' <remarks></remarks>
    Private Sub SetMiharaiSiwake_Sha_2_DayGrp(ByRef P_ShaSiwake As gtypSiwakeRec,
                                        ByRef PI_GrpKey As typGrpKey,
                                        ByVal PI_MiharaiKariKmk As String,
                                        ByVal PI_MiharaiKariTorisk As String,
                                        ByVal PI_MiharaiKasiKmk As String,
                                        ByVal PI_MiharaiKasiTorisk As String,
                                        ByVal PI_MihaKin As Decimal)
        ' P_ShaSiwake is passed ByRef, and the caller passes an array element, so every field is
        ' written into g_ShaSiwake directly.
        With P_ShaSiwake
            'ユーザテーブル未設定項目初期化
            .DENPYO_FL = " "                    '伝票FL
            ' Date, slip number and DATA_NO come from the group key, so the unpaid line sits in
            ' the same slip as the group it closes.
            .DATA_NO = PI_GrpKey.DATA_NO
            .DENPYO_YMD = PI_GrpKey.DEN_YMD     '伝票年月日
            .DENPYO_NO = PI_GrpKey.DEN_NO       '伝票番号

            '借方項目
            .KARI_KMK = PI_MiharaiKariKmk       '借方科目コード
            .KARI_HJO = ""                      '借方補助コード
            .KARI_BMN = ""                      '部門入力
            ' The same amount goes on both sides, with no helper code, department or tax. The
            ' caller passes "" for both business-partner arguments.
            .KARI_GAK = PI_MihaKin              '未払額
            .KARI_ZEI = 0                       '消費税
            .KARI_ZEIKEISAN = "1"               '消費税計算方法
            .KARI_ZEIKBN = "    "               '消費税区分
            .KARI_ZEISYUBETSU = ""              '消費税名
            .KARI_ZEIRIT = ""                   '消費税率
            .KARI_TORISK = PI_MiharaiKariTorisk   '取引先名
            '貸方項目
            .KASI_KMK = PI_MiharaiKasiKmk       '貸方科目コード
            .KASI_HJO = ""                      '貸方補助コード
            .KASI_BMN = ""                      '貸方部門コード
            .KASI_GAK = PI_MihaKin              '額
            .KASI_ZEI = 0                       '消費税
            .KASI_ZEIKEISAN = "1"               '消費税計算方法
            .KASI_ZEIKBN = "    "               '消費税区分
            .KASI_ZEISYUBETSU = ""              '消費税名
            .KASI_ZEIRIT = ""                   '消費税率
            .KASI_TORISK = PI_MiharaiKasiTorisk   '貸方取引先名

            ' The description is only the formatted group date, unlike the data rows, which use
            ' the master description.
            .TEKIYOU = Com06.ToYMDFormat(PI_GrpKey.DEN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD)                   '摘要
            .FUSEN_COLOR = 0                    '付箋色
            .FUSEN_MOJI = ""                    '付箋文字列

        End With

    End Sub
#End Region


End Module
