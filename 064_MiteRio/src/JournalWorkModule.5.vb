' Fills two journal work tables, WF24_SIWAKE_SIR for purchase slips and WF24_SIWAKE_SHA for
' payment slips, each with one server-side INSERT ... SELECT per call, joining slip body lines to
' several master tables. The two *_Kuro functions read the current slip tables and filter them
' using module-level settings: g_nOutKbn, FK01.gunyAKAKUROTENKI_KBN, g_nSyutuKjn, VoucherDateFrom,
' VoucherDateTo, the transfer-kind values and gstrKaiCd. Insert_WF24_SIWAKE_SIR_Aka reads the log
' tables instead, for one DATA_NO and MNT_YMD snapshot, and takes DATA_KBN from its caller. Each
' function starts its return value at -255 and sets it to 0 only after RunSql on gcnnMain reports
' status 0. On a failure status or an exception, PO_ErrMsg is filled and -255 is returned.
Option Strict Off
Option Explicit On

Partial Module JournalWorkModule

    ''' <summary>
    ''' Copies every qualifying purchase body line into WF24_SIWAKE_SIR in a single statement, so no
    ''' rows pass through this code. Returns 0 on success or -255 with PO_ErrMsg set. Because most
    ''' of the master joins are INNER, a line whose slip-kind, supplier, department or C84_DAIJIN
    ''' row is missing is silently left out rather than reported.
    ''' </summary>
    Private Function Insert_WF24_SIWAKE_SIR_Kuro(ByRef PO_ErrMsg As String) As Integer

        Dim strInsert As String

        Dim ErrStatus As Com01Def.Com01Err

        Insert_WF24_SIWAKE_SIR_Kuro = -255

        Try

            PO_ErrMsg = ""

            ' The INSERT column list and the SELECT list are matched by position, not by name. A
            ' column added, removed or reordered here must be changed at the same position in the
            ' SELECT list below, or values land in the wrong columns.
            strInsert = ""
            strInsert = strInsert & "INSERT INTO WF24_SIWAKE_SIR ("
            strInsert = strInsert & " DATA_KBN, "                   '1-1.データ区分
            strInsert = strInsert & " DATA_NO, "                    '1-2.データ№
            strInsert = strInsert & " MEI_SEQ,"                     '1-3.明細SEQ
            strInsert = strInsert & " DEN_YMD, "                    '3.伝票年月日
            strInsert = strInsert & " DEN_NO, "                     '4.伝票№
            strInsert = strInsert & " SIRSK_CD, "                   '10-1.仕入先
            strInsert = strInsert & " TAX_PROC_FL, "                '47.消費税処理区分
            strInsert = strInsert & " M42_DAIJIN_HJO, "             '10-4.大臣補助科目コード
            strInsert = strInsert & " M28_DAIJIN_BMN, "             '10-2.財務部門コード
            strInsert = strInsert & " TEKI_NM1, "                   '17-1.摘要
            strInsert = strInsert & " TEKI_NM2, "                   '17-2.摘要
            strInsert = strInsert & " KEIJO_FL, "                   '22.計上区分
            strInsert = strInsert & " TENSO_FL, "                   '23.転送区分
            strInsert = strInsert & " LOG_FL, "                     '1-4.ログ分類
            strInsert = strInsert & " MNT_YMD, "                    '53.最終更新日 
            strInsert = strInsert & " DENKU_CD, "                   '9.伝区コード
            strInsert = strInsert & " DENKU_RM, "                   '評価セルの時の伝区名称
            strInsert = strInsert & " ZEIDEN_FL, "
            strInsert = strInsert & " GENKAKE_FL, "
            strInsert = strInsert & " SUR_FUGO, "
            strInsert = strInsert & " TANKA_FUGO, "
            strInsert = strInsert & " KNG_FUGO, "
            strInsert = strInsert & " DAIJIN_ZEIKBN, "          'K.大臣税区分
            strInsert = strInsert & " M52_KARI_KMK, "           '12-1.借方科目
            strInsert = strInsert & " M52_KARI_HJO_FL, "        '12-2-1.補助科目出力区分(借方)
            strInsert = strInsert & " M52_KARI_HJO, "           '12-2-2.補助科目(借方)
            strInsert = strInsert & " KIN, "                        '19-1.金額
            strInsert = strInsert & " ZEIOFF, "                     '20-1.外税額
            strInsert = strInsert & " ZEI, "                        '21-1.内消費税額  
            strInsert = strInsert & " IKKATUZEI,"
            strInsert = strInsert & " KARI_KMK, "                   '置換科目コード
            strInsert = strInsert & " KASI_KMK, "                   '消トラ科目コード
            strInsert = strInsert & " KARI_ZEI_KMK, "               'K.大臣仮払消費借方科目
            strInsert = strInsert & " KASI_ZEI_KMK, "               'K.大臣仮受消費貸方科目
            strInsert = strInsert & " KARI_ZEI_HJO_FL, "           'K.大臣仮払消費補助科目出力区分
            strInsert = strInsert & " KASI_ZEI_HJO_FL "            'K.大臣仮受消費補助科目出力区分
            strInsert = strInsert & ") "

            ' Each SELECT expression lines up with the column of the same position in the list
            ' above; the AS aliases are only for readability.
            strInsert = strInsert & "SELECT "
            ' DATA_KBN and LOG_FL are both written as 0 (enmDataKbn.Real / genmLogKbn.Cur) for rows taken from current slips.
            strInsert = strInsert & " " & CInt(enmDataKbn.Real) & " AS DATA_KBN, "                 '1-1.データ区分
            ' Header fields such as slip date, number and supplier repeat on every body line of
            ' the same slip, because one row is produced per SB line.
            strInsert = strInsert & " SH.DATA_NO, "                        '1-2.データ№
            strInsert = strInsert & " SB.MEI_SEQ,"                                                  '1-3.明細SEQ
            strInsert = strInsert & " SH.DEN_YMD, "                        '3.伝票年月日
            strInsert = strInsert & " SH.DEN_NO, "                         '4.伝票№
            strInsert = strInsert & " SH.SIRSK_CD, "                       '10-1.仕入先
            strInsert = strInsert & " SH.TAX_PROC_FL, "                    '47.消費税処理区分
            ' SR and BK come from INNER joins on the header's supplier and department codes, so a
            ' slip whose codes are absent from M42_SIRSK or M28_BUKA for this company yields no
            ' rows.
            strInsert = strInsert & " SR.DAIJIN_HJO AS M42_DAIJIN_HJO, "   '10-4.大臣補助科目コード
            strInsert = strInsert & " BK.DAIJIN_BMN AS M28_DAIJIN_BMN, "   '10-2.財務部門コード
            strInsert = strInsert & " SH.TEKI_NM1, "                       '17-1.摘要
            strInsert = strInsert & " SH.TEKI_NM2, "                       '17-2.摘要
            strInsert = strInsert & " SH.KEIJO_FL, "                       '22.計上区分
            strInsert = strInsert & " SH.TENSO_FL, "                       '23.転送区分
            ' LOG_FL is a fixed constant for all rows this function writes, since they come from
            ' current tables rather than log tables.
            strInsert = strInsert & " " & CInt(FKDef.genmLogKbn.Cur) & " AS LOG_FL, "                                 '1-4.ログ分類
            strInsert = strInsert & " SH.MNT_YMD, "                        '53.最終更新日 
            strInsert = strInsert & " SB.DENKU_CD, "                       '9.伝区コード
            strInsert = strInsert & " DK.DENKU_RM, "                       '評価セルの時の伝区名称
            strInsert = strInsert & " DK.ZEIDEN_FL, "
            strInsert = strInsert & " DK.GENKAKE_FL, "
            strInsert = strInsert & " DK.SUR_FUGO, "
            strInsert = strInsert & " DK.TANKA_FUGO, "
            strInsert = strInsert & " DK.KNG_FUGO, "
            ' KH is LEFT joined, so a line whose KAZEI_CD has no M01_KAZEI_HD row gets a single
            ' space here instead of NULL.
            strInsert = strInsert & " ISNULL(KH.DAIJIN_ZEIKBN, ' ') AS DAIJIN_ZEIKBN, "        'K.大臣税区分
            ' The three CASE columns take the debit account, its auxiliary flag and its auxiliary
            ' code from the item master only for DENKU_CD '114'. For example, a line with DENKU_CD
            ' '114' and a HIN_CD present in M52_HIN gets HN's values. A '114' line whose HIN_CD is
            ' not found gets NULL, because HN is LEFT joined. Any other DENKU_CD gets '', 0 and
            ' ''.
            strInsert = strInsert & " (CASE SB.DENKU_CD "
            strInsert = strInsert & "   WHEN '114' THEN HN.DAIJIN_KARI_KMK "                           '　（商品）
            strInsert = strInsert & "   ELSE '' "
            strInsert = strInsert & "  END) AS M52_KARI_KMK, "                                         '12-1.借方科目
            strInsert = strInsert & " (CASE SB.DENKU_CD "
            strInsert = strInsert & "   WHEN '114' THEN HN.DAIJIN_KARI_HJO_FL "                        '　（商品）
            strInsert = strInsert & "   ELSE 0 "
            strInsert = strInsert & "  END) AS M52_KARI_HJO_FL, "                                      '12-2-1.補助科目出力区分(借方)
            strInsert = strInsert & " (CASE SB.DENKU_CD "
            strInsert = strInsert & "   WHEN '114' THEN HN.DAIJIN_KARI_HJO "                           '　（商品）
            strInsert = strInsert & "   ELSE '' "
            strInsert = strInsert & "  END) AS M52_KARI_HJO, "                                         '12-2-2.補助科目(借方)
            strInsert = strInsert & " SB.KIN, "                            '19-1.金額
            strInsert = strInsert & " SB.ZEIOFF, "                         '20-1.外税額
            strInsert = strInsert & " SB.ZEI, "                            '21-1.内消費税額
            ' Picks which lump-sum tax column fills IKKATUZEI. DENKU_CD '995' takes
            ' KAIK_IKKATUZEI, '997' takes MIHA_IKKATUZEI, and every other code, for example '114',
            ' takes the line's own IKKATUZEI.
            strInsert = strInsert & " (CASE SB.DENKU_CD "
            strInsert = strInsert & "   WHEN '995' THEN SB.KAIK_IKKATUZEI "                           '　(買掛一括).
            strInsert = strInsert & "   WHEN '997' THEN SB.MIHA_IKKATUZEI "                           '　(未払一括).
            strInsert = strInsert & "   ELSE SB.IKKATUZEI "
            strInsert = strInsert & "  END) AS IKKATUZEI, "
            ' The same C84_DAIJIN debit and credit codes fill both the KARI_KMK/KASI_KMK pair and
            ' the *_ZEI_KMK pair, and both tax auxiliary-output flags are the literal 1 for every
            ' row.
            strInsert = strInsert & " DSM.KARI_KMK, "
            strInsert = strInsert & " DSM.KASI_KMK, "
            strInsert = strInsert & " DSM.KARI_KMK AS KARI_ZEI_KMK, "    'K.大臣仮払消費借方科目
            strInsert = strInsert & " DSM.KASI_KMK AS KASI_ZEI_KMK, "    'K.大臣仮受消費貸方科目
            strInsert = strInsert & " 1 AS KARI_ZEI_HJO_FL, "            'K.大臣仮払消費補助科目出力区分
            strInsert = strInsert & " 1 AS KASI_ZEI_HJO_FL "             'K.大臣仮受消費補助科目出力区分

            strInsert = strInsert & "FROM "
            ' Header and body are joined on company and DATA_NO only, so a header with no body
            ' lines produces nothing.
            strInsert = strInsert & " D31_SIR_HD AS SH "
            strInsert = strInsert & " INNER JOIN D32_SIR_BD AS SB ON "
            strInsert = strInsert & "  (SH.KAISYA_CD = SB.KAISYA_CD AND "
            strInsert = strInsert & "   SH.DATA_NO = SB.DATA_NO) "
            ' The C06_DENKU join is INNER and is later filtered on SIWAKE_FL, so only slip kinds
            ' marked for journal output contribute lines.
            strInsert = strInsert & " INNER JOIN C06_DENKU AS DK ON "
            strInsert = strInsert & "  (SB.KAISYA_CD = DK.KAISYA_CD AND "
            strInsert = strInsert & "   SB.DENKU_CD = DK.DENKU_CD) "
            strInsert = strInsert & " LEFT JOIN M52_HIN AS HN ON "
            strInsert = strInsert & "  (SB.KAISYA_CD = HN.KAISYA_CD AND "
            strInsert = strInsert & "   SB.HIN_CD = HN.HIN_CD) "
            strInsert = strInsert & " LEFT JOIN M01_KAZEI_HD AS KH ON "
            ' This join matches on the tax code alone, with no company condition, unlike the other
            ' master joins.
            strInsert = strInsert & "  (SB.KAZEI_CD = KH.KAZEI) "
            strInsert = strInsert & " INNER JOIN C84_DAIJIN AS DSM ON "
            strInsert = strInsert & "  (DK.KAISYA_CD = DSM.KAISYA_CD AND "
            strInsert = strInsert & "   DK.DENKU_CD = DSM.DENKU_CD) "
            strInsert = strInsert & " INNER JOIN M42_SIRSK AS SR ON "
            strInsert = strInsert & "  (SH.KAISYA_CD = SR.KAISYA_CD AND "
            strInsert = strInsert & "   SH.SIRSK_CD = SR.SIRSK_CD) "
            strInsert = strInsert & " INNER JOIN M28_BUKA AS BK ON "
            strInsert = strInsert & "  (SH.KAISYA_CD = BK.KAISYA_CD AND "
            strInsert = strInsert & "   SH.BUKA_CD = BK.BUKA_CD) "

            strInsert = strInsert & "WHERE "
            strInsert = strInsert & " DK.SIWAKE_FL = " & CInt(FKDef.genmSiwakeFl.Ari) & " AND "
            ' Selects the transfer/posting filter. With g_nOutKbn = Sumi, only slips with both
            ' flags at Sumi are taken. Otherwise the akakuro setting decides whether
            ' changed-but-unposted slips are included as well.
            If g_nOutKbn = genmOutKbn.Sumi Then
                '済のみ
                strInsert = strInsert & " SH.TENSO_FL = " & CInt(FKDef.genmTensoFl.Sumi) & " AND "
                ' In the Sumi-only mode, KEIJO_FL must also be Sumi, so already-transferred slips
                ' are re-read only when posted.
                strInsert = strInsert & " SH.KEIJO_FL = " & CInt(FKDef.genmKeijoFl.Sumi) & " AND "
            ElseIf FK01.gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari Then
                '赤黒転記ありの場合
                strInsert = strInsert & " ("
                ' Takes either untransferred posted slips or slips whose TENSO_FL is Henko and
                ' KEIJO_FL is Mi. The outer parentheses keep the OR from splitting the surrounding
                ' AND chain. Without them, SQL would bind the company, date and transfer-kind
                ' conditions to the second group only.
                strInsert = strInsert & " ("
                strInsert = strInsert & " SH.TENSO_FL <> " & CInt(FKDef.genmTensoFl.Sumi) & " AND "
                strInsert = strInsert & " SH.KEIJO_FL = " & CInt(FKDef.genmKeijoFl.Sumi) & " "
                strInsert = strInsert & " ) OR ( "
                strInsert = strInsert & " SH.TENSO_FL = " & CInt(FKDef.genmTensoFl.Henko) & " AND "
                strInsert = strInsert & " SH.KEIJO_FL = " & CInt(FKDef.genmKeijoFl.Mi) & " "
                strInsert = strInsert & " )"
                strInsert = strInsert & " ) AND "
            Else
                '赤黒転記なしの場合
                strInsert = strInsert & " SH.TENSO_FL <> " & CInt(FKDef.genmTensoFl.Sumi) & " AND "
                ' Without akakuro posting, only posted slips not yet at TENSO_FL Sumi are taken,
                ' so Henko/Mi slips are left out.
                strInsert = strInsert & " SH.KEIJO_FL = " & CInt(FKDef.genmKeijoFl.Sumi) & " AND "
            End If
            ' In Voucher mode, DEN_YMD is bounded inclusively by VoucherDateFrom and
            ' VoucherDateTo, and a blank bound is simply omitted; with both blank there is no date
            ' limit. In the other mode, only SIME_YMD is compared, to a value derived from
            ' VoucherDateFrom, and VoucherDateTo is ignored.
            If g_nSyutuKjn = genmSyutuKjn.Voucher Then
                If VoucherDateFrom.Trim() <> "" Then
                    ' Dates are compared as string literals. Doubling any single quote keeps a
                    ' quote inside the value from ending the literal early.
                    strInsert = strInsert & " SH.DEN_YMD >= '" & Replace(VoucherDateFrom, "'", "''") & "' AND "
                End If
                If VoucherDateTo.Trim() <> "" Then
                    strInsert = strInsert & " SH.DEN_YMD <= '" & Replace(VoucherDateTo, "'", "''") & "' AND "
                End If
            Else
                If VoucherDateFrom.Trim() <> "" Then
                    ' An exact match on SIME_YMD, using Com06_DDto99's result for VoucherDateFrom;
                    ' a blank VoucherDateFrom leaves no date condition at all.
                    strInsert = strInsert & " SH.SIME_YMD = '" & Replace(Com06_DDto99(VoucherDateFrom), "'", "''") & "' AND "
                End If
            End If
            ' Uses the purchase transfer kind; the payment function uses g_nShaTenkiKbn for the
            ' same column instead.
            strInsert = strInsert & " DSM.TENKI_KBN = " & CInt(g_nSirTenkiKbn) & " AND "
            ' The only company restriction in the WHERE clause. The other tables are tied to the
            ' same company through the join conditions, except the tax master.
            strInsert = strInsert & " SH.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            '登録実行
            ErrStatus = gcnnMain.RunSql(strInsert, 0)
            ' The two specific codes are tested before Case Is <> 0, so they get their own
            ' messages. Any other nonzero status gets the generic one, and 0 matches no case and
            ' falls through to success.
            Select Case ErrStatus
                Case Com01Def.Com01Err.PrKeyErr
                    '主キーエラー
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbNewLine & "(大臣仕訳ワーク(仕入))"
                    GoTo Insert_WF24_SIWAKE_SIR_Exit
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbNewLine & "(大臣仕訳ワーク(仕入))"
                    GoTo Insert_WF24_SIWAKE_SIR_Exit
                Case Is <> 0
                    PO_ErrMsg = "大臣仕訳ワーク(仕入)の追加に失敗しました。"
                    GoTo Insert_WF24_SIWAKE_SIR_Exit
            End Select

            ' Reached only when RunSql returned 0; a statement that matched no lines still counts
            ' as success here.
            Insert_WF24_SIWAKE_SIR_Kuro = 0

        Catch ex As Exception
            ' A StackTrace created inside this Catch has this function as frame 0. The message
            ' therefore names this module and function rather than the place that threw, and the
            ' return value stays -255.
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod().ReflectedType.ToString() & vbNewLine & sf.GetMethod().Name
        End Try

' Common exit for the failure branches; execution also arrives here normally after the Try block.
Insert_WF24_SIWAKE_SIR_Exit:

    End Function

    ''' <summary>
    ''' Rebuilds the work rows for one logged purchase slip, chosen by PI_DataNo and the snapshot
    ''' time PI_MntYmd, from the log header and body tables. The caller supplies DATA_KBN.
    ''' PI_MntYmd_Del is used only when PI_DataKbn is Rireki_Del. Unlike the Kuro function, no
    ''' transfer, posting or date filter is applied.
    ''' </summary>
    Private Function Insert_WF24_SIWAKE_SIR_Aka(PI_DataNo As Integer, PI_MntYmd As String, PI_DataKbn As enmDataKbn, ByRef PO_ErrMsg As String, Optional PI_MntYmd_Del As String = "") As Integer

        Dim strInsert As String

        Dim ErrStatus As Com01Def.Com01Err

        Insert_WF24_SIWAKE_SIR_Aka = -255

        Try

            PO_ErrMsg = ""

            strInsert = ""
            strInsert = strInsert & "INSERT INTO WF24_SIWAKE_SIR ("
            strInsert = strInsert & " DATA_KBN, "                   '1-1.データ区分
            strInsert = strInsert & " DATA_NO, "                    '1-2.データ№
            strInsert = strInsert & " MEI_SEQ,"                     '1-3.明細SEQ
            strInsert = strInsert & " DEN_YMD, "                    '3.伝票年月日
            strInsert = strInsert & " DEN_NO, "                     '4.伝票№
            strInsert = strInsert & " SIRSK_CD, "                   '10-1.仕入先
            strInsert = strInsert & " TAX_PROC_FL, "                '47.消費税処理区分
            strInsert = strInsert & " M42_DAIJIN_HJO, "             '10-4.大臣補助科目コード
            strInsert = strInsert & " M28_DAIJIN_BMN, "             '10-2.財務部門コード
            strInsert = strInsert & " TEKI_NM1, "                   '17-1.摘要
            strInsert = strInsert & " TEKI_NM2, "                   '17-2.摘要
            strInsert = strInsert & " KEIJO_FL, "                   '22.計上区分
            strInsert = strInsert & " TENSO_FL, "                   '23.転送区分
            strInsert = strInsert & " LOG_FL, "                     '1-4.ログ分類
            strInsert = strInsert & " MNT_YMD, "                    '53.最終更新日 
            strInsert = strInsert & " DENKU_CD, "                   '9.伝区コード
            strInsert = strInsert & " DENKU_RM, "                   '評価セルの時の伝区名称
            strInsert = strInsert & " ZEIDEN_FL, "
            strInsert = strInsert & " GENKAKE_FL, "
            strInsert = strInsert & " SUR_FUGO, "
            strInsert = strInsert & " TANKA_FUGO, "
            strInsert = strInsert & " KNG_FUGO, "
            strInsert = strInsert & " DAIJIN_ZEIKBN, "          'K.大臣税区分
            strInsert = strInsert & " M52_KARI_KMK, "           '12-1.借方科目
            strInsert = strInsert & " M52_KARI_HJO_FL, "        '12-2-1.補助科目出力区分(借方)
            strInsert = strInsert & " M52_KARI_HJO, "           '12-2-2.補助科目(借方)
            strInsert = strInsert & " KIN, "                        '19-1.金額
            strInsert = strInsert & " ZEIOFF, "                     '20-1.外税額
            strInsert = strInsert & " ZEI, "                        '21-1.内消費税額
            strInsert = strInsert & " IKKATUZEI,"
            strInsert = strInsert & " KARI_KMK, "                   '置換科目コード
            strInsert = strInsert & " KASI_KMK, "                   '消トラ科目コード
            strInsert = strInsert & " KARI_ZEI_KMK, "               'K.大臣仮払消費借方科目
            strInsert = strInsert & " KASI_ZEI_KMK, "               'K.大臣仮受消費貸方科目
            strInsert = strInsert & " KARI_ZEI_HJO_FL, "           'K.大臣仮払消費補助科目出力区分
            strInsert = strInsert & " KASI_ZEI_HJO_FL "            'K.大臣仮受消費補助科目出力区分
            strInsert = strInsert & ") "

            strInsert = strInsert & "SELECT "
            ' DATA_KBN is whatever the caller passes, so the same statement can write rows under
            ' different data kinds for the same log snapshot.
            strInsert = strInsert & " " & CInt(PI_DataKbn) & " AS DATA_KBN, "  '1-1.データ区分
            strInsert = strInsert & " SHL.DATA_NO, "                        '1-2.データ№
            strInsert = strInsert & " SBL.MEI_SEQ,"                         '1-3.明細SEQ
            strInsert = strInsert & " SHL.DEN_YMD, "                        '3.伝票年月日
            strInsert = strInsert & " SHL.DEN_NO, "                         '4.伝票№
            strInsert = strInsert & " SHL.SIRSK_CD, "                       '10-1.仕入先
            strInsert = strInsert & " SHL.TAX_PROC_FL, "                    '47.消費税処理区分
            strInsert = strInsert & " SR.DAIJIN_HJO AS M42_DAIJIN_HJO, "   '10-4.大臣補助科目コード
            strInsert = strInsert & " BK.DAIJIN_BMN AS M28_DAIJIN_BMN, "   '10-2.財務部門コード
            strInsert = strInsert & " SHL.TEKI_NM1, "                       '17-1.摘要
            strInsert = strInsert & " SHL.TEKI_NM2, "                       '17-2.摘要
            strInsert = strInsert & " SHL.KEIJO_FL, "                       '22.計上区分
            ' For Rireki_Del, TENSO_FL is forced to Henko, LOG_FL takes the integer of
            ' enmDataKbn.Rireki_Del, and MNT_YMD takes PI_MntYmd_Del. The snapshot is still
            ' selected by PI_MntYmd in the WHERE clause, so the written MNT_YMD can differ from
            ' the one matched. Other data kinds copy all three values from the log header.
            If PI_DataKbn = enmDataKbn.Rireki_Del Then
                strInsert = strInsert & " " & CInt(FKDef.genmTensoFl.Henko) & " AS TENSO_FL, "            '23.転送区分（転送未済(削除)にする）
                strInsert = strInsert & " " & CInt(enmDataKbn.Rireki_Del) & " AS LOG_FL, "                                    '1-4.ログ分類
                strInsert = strInsert & " '" & Replace(PI_MntYmd_Del, "'", "''") & "' AS MNT_YMD, "                                     '（削除日時）
            Else
                strInsert = strInsert & " SHL.TENSO_FL, "                   '23.転送区分
                strInsert = strInsert & " SHL.LOG_FL, "                     '1-4.ログ分類
                strInsert = strInsert & " SHL.MNT_YMD, "                    '53.最終更新日 
            End If
            ' From here the column logic mirrors the Kuro function but reads SBL. The '114', '995'
            ' and '997' CASE rules therefore behave the same way on logged lines.
            strInsert = strInsert & " SBL.DENKU_CD, "                       '9.伝区コード
            strInsert = strInsert & " DK.DENKU_RM, "                       '評価セルの時の伝区名称
            strInsert = strInsert & " DK.ZEIDEN_FL, "
            strInsert = strInsert & " DK.GENKAKE_FL, "
            strInsert = strInsert & " DK.SUR_FUGO, "
            strInsert = strInsert & " DK.TANKA_FUGO, "
            strInsert = strInsert & " DK.KNG_FUGO, "
            strInsert = strInsert & " ISNULL(KH.DAIJIN_ZEIKBN, ' ') AS DAIJIN_ZEIKBN, "        'K.大臣税区分
            strInsert = strInsert & " (CASE SBL.DENKU_CD "
            strInsert = strInsert & "   WHEN '114' THEN HN.DAIJIN_KARI_KMK "                           '　（商品）
            strInsert = strInsert & "   ELSE '' "
            strInsert = strInsert & "  END) AS M52_KARI_KMK, "                                         '12-1.借方科目
            strInsert = strInsert & " (CASE SBL.DENKU_CD "
            strInsert = strInsert & "   WHEN '114' THEN HN.DAIJIN_KARI_HJO_FL "                        '　（商品）
            strInsert = strInsert & "   ELSE 0 "
            strInsert = strInsert & "  END) AS M52_KARI_HJO_FL, "                                      '12-2-1.補助科目出力区分(借方)
            strInsert = strInsert & " (CASE SBL.DENKU_CD "
            strInsert = strInsert & "   WHEN '114' THEN HN.DAIJIN_KARI_HJO "                           '　（商品）
            strInsert = strInsert & "   ELSE '' "
            strInsert = strInsert & "  END) AS M52_KARI_HJO, "                                         '12-2-2.補助科目(借方)
            strInsert = strInsert & " SBL.KIN, "                            '19-1.金額
            strInsert = strInsert & " SBL.ZEIOFF, "                         '20-1.外税額
            strInsert = strInsert & " SBL.ZEI, "                            '21-1.内消費税額
            strInsert = strInsert & " (CASE SBL.DENKU_CD "
            strInsert = strInsert & "   WHEN '995' THEN SBL.KAIK_IKKATUZEI "                           '　(買掛一括).
            strInsert = strInsert & "   WHEN '997' THEN SBL.MIHA_IKKATUZEI "                           '　(未払一括).
            strInsert = strInsert & "   ELSE SBL.IKKATUZEI "
            strInsert = strInsert & "  END) AS IKKATUZEI, "
            strInsert = strInsert & " DSM.KARI_KMK, "
            strInsert = strInsert & " DSM.KASI_KMK, "
            strInsert = strInsert & " DSM.KARI_KMK AS KARI_ZEI_KMK, "    'K.大臣仮払消費借方科目
            strInsert = strInsert & " DSM.KASI_KMK AS KASI_ZEI_KMK, "    'K.大臣仮受消費貸方科目
            strInsert = strInsert & " 1 AS KARI_ZEI_HJO_FL, "            'K.大臣仮払消費補助科目出力区分
            strInsert = strInsert & " 1 AS KASI_ZEI_HJO_FL "             'K.大臣仮受消費補助科目出力区分

            strInsert = strInsert & "FROM "
            ' Reads DR31/DR32 log tables instead of the current D31/D32 tables.
            strInsert = strInsert & " DR31_SIR_HD_LOG AS SHL "
            strInsert = strInsert & " INNER JOIN DR32_SIR_BD_LOG AS SBL ON "
            strInsert = strInsert & "  (SHL.KAISYA_CD = SBL.KAISYA_CD AND "
            strInsert = strInsert & "   SHL.DATA_NO = SBL.DATA_NO AND "
            ' Body log rows are also matched on MNT_YMD, so a header snapshot pairs only with the
            ' body lines logged at the same time. Without this, every logged version of the body
            ' lines would be copied.
            strInsert = strInsert & "   SHL.MNT_YMD = SBL.MNT_YMD) "
            strInsert = strInsert & " INNER JOIN C06_DENKU AS DK ON "
            strInsert = strInsert & "  (SBL.KAISYA_CD = DK.KAISYA_CD AND "
            strInsert = strInsert & "   SBL.DENKU_CD = DK.DENKU_CD) "
            strInsert = strInsert & " LEFT JOIN M52_HIN AS HN ON "
            strInsert = strInsert & "  (SBL.KAISYA_CD = HN.KAISYA_CD AND "
            strInsert = strInsert & "   SBL.HIN_CD = HN.HIN_CD) "
            strInsert = strInsert & " LEFT JOIN M01_KAZEI_HD AS KH ON "
            strInsert = strInsert & "  (SBL.KAZEI_CD = KH.KAZEI) "
            strInsert = strInsert & " INNER JOIN C84_DAIJIN AS DSM ON "
            strInsert = strInsert & "  (DK.KAISYA_CD = DSM.KAISYA_CD AND "
            strInsert = strInsert & "   DK.DENKU_CD = DSM.DENKU_CD) "
            strInsert = strInsert & " INNER JOIN M42_SIRSK AS SR ON "
            strInsert = strInsert & "  (SHL.KAISYA_CD = SR.KAISYA_CD AND "
            strInsert = strInsert & "   SHL.SIRSK_CD = SR.SIRSK_CD) "
            strInsert = strInsert & " INNER JOIN M28_BUKA AS BK ON "
            strInsert = strInsert & "  (SHL.KAISYA_CD = BK.KAISYA_CD AND "
            strInsert = strInsert & "   SHL.BUKA_CD = BK.BUKA_CD) "

            strInsert = strInsert & "WHERE "
            ' Only the SIWAKE_FL check is shared with the Kuro WHERE clause; the rest selects a
            ' single snapshot of one slip.
            strInsert = strInsert & " DK.SIWAKE_FL = " & CInt(FKDef.genmSiwakeFl.Ari) & " AND "

            strInsert = strInsert & " SHL.DATA_NO = " & CInt(PI_DataNo) & " AND "
            strInsert = strInsert & " SHL.MNT_YMD = '" & Replace(PI_MntYmd, "'", "''") & "' AND "
            ' As in Kuro, this must stay before the company condition, which ends the chain
            ' without " AND ".
            strInsert = strInsert & " DSM.TENKI_KBN = " & CInt(g_nSirTenkiKbn) & " AND "
            strInsert = strInsert & " SHL.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            '登録実行
            ErrStatus = gcnnMain.RunSql(strInsert, 0)
            ' Same status handling as the Kuro function. PrKeyErr, LockErr and any other nonzero
            ' code each set a message and leave through the exit label with -255.
            Select Case ErrStatus
                Case Com01Def.Com01Err.PrKeyErr
                    '主キーエラー
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbNewLine & "(大臣仕訳ワーク(仕入))"
                    GoTo Insert_WF24_SIWAKE_SIR_Aka_Exit
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbNewLine & "(大臣仕訳ワーク(仕入))"
                    GoTo Insert_WF24_SIWAKE_SIR_Aka_Exit
                Case Is <> 0
                    PO_ErrMsg = "大臣仕訳ワーク(仕入)の追加に失敗しました。"
                    GoTo Insert_WF24_SIWAKE_SIR_Aka_Exit
            End Select

            ' Success needs only a 0 status, even if the snapshot matched no lines.
            Insert_WF24_SIWAKE_SIR_Aka = 0

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            ' The message names this function, as frame 0 of a StackTrace built here is this
            ' method.
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod().ReflectedType.ToString() & vbNewLine & sf.GetMethod().Name
        End Try

Insert_WF24_SIWAKE_SIR_Aka_Exit:

    End Function

    ''' <summary>
    ''' Copies qualifying payment body lines from D81/D82 into WF24_SIWAKE_SHA in one statement,
    ''' adding the supplier name, bank-account codes, bill number and due date, and the unpaid
    ''' amount. The credit account may be swapped according to the account type. Returns 0 on
    ''' success, or -255 with PO_ErrMsg set.
    ''' </summary>
    Private Function Insert_WF24_SIWAKE_SHA_Kuro(ByRef PO_ErrMsg As String) As Integer

        Dim strInsert As String

        Dim ErrStatus As Com01Def.Com01Err

        Insert_WF24_SIWAKE_SHA_Kuro = -255

        Try

            PO_ErrMsg = ""

            strInsert = ""
            ' As with the purchase table, this column list and the SELECT list below must stay
            ' aligned position by position.
            strInsert = strInsert & "INSERT INTO WF24_SIWAKE_SHA ("
            strInsert = strInsert & " DATA_KBN, "                   '1-1.データ区分
            strInsert = strInsert & " DATA_NO, "                    '1-2.データ№
            strInsert = strInsert & " MEI_SEQ,"                     '1-3.明細SEQ
            strInsert = strInsert & " DEN_YMD, "                    '3.伝票年月日
            strInsert = strInsert & " DEN_NO, "                     '4.伝票№
            strInsert = strInsert & " SIRSK_CD, "                   '10-1.仕入先
            strInsert = strInsert & " M42_DAIJIN_HJO, "             '10-4.大臣補助科目コード
            strInsert = strInsert & " M42_SIRSK_RM, "               '10-4.支払先名称
            strInsert = strInsert & " M28_DAIJIN_BMN, "             '10-2.財務部門コード
            strInsert = strInsert & " TEKI_NM1, "                   '17-1.摘要
            strInsert = strInsert & " TEKI_NM2, "                   '17-2.摘要
            strInsert = strInsert & " TENSO_FL, "                   '23.転送区分
            strInsert = strInsert & " LOG_FL, "                     '1-4.ログ分類
            strInsert = strInsert & " MNT_YMD, "                    '53.最終更新日 
            strInsert = strInsert & " DENKU_CD, "                   '9.伝区コード
            strInsert = strInsert & " DENKU_RM, "                   '評価セルの時の伝区名称
            strInsert = strInsert & " KNG_FUGO, "
            strInsert = strInsert & " M24_DAIJIN_HJO, "             '10-5.大臣補助科目コード（銀行）
            strInsert = strInsert & " M24_BANK_KM, "                '10-6.科目コード（銀行）
            strInsert = strInsert & " TEG_NO, "                     '12.手形No
            strInsert = strInsert & " TEG_YMD, "                    '13.手形期日
            strInsert = strInsert & " KIN, "                        '19-1.金額
            strInsert = strInsert & " ZEIOFF, "                     '20-1.外税額
            strInsert = strInsert & " ZEI, "                        '21-1.内消費税額
            strInsert = strInsert & " MIHA_KIN, "                   '29-1.未払金額
            strInsert = strInsert & " KARI_KMK, "                   '置換科目コード
            strInsert = strInsert & " KASI_KMK "                    '消トラ科目コード
            strInsert = strInsert & ") "

            strInsert = strInsert & "SELECT "
            strInsert = strInsert & " " & CInt(enmDataKbn.Real) & " AS DATA_KBN, "                 '1-1.データ区分
            strInsert = strInsert & " SH.DATA_NO, "                        '1-2.データ№
            strInsert = strInsert & " SB.MEI_SEQ,"                                                  '1-3.明細SEQ
            strInsert = strInsert & " SH.DEN_YMD, "                        '3.伝票年月日
            strInsert = strInsert & " SH.DEN_NO, "                         '4.伝票№
            strInsert = strInsert & " SH.SIRSK_CD, "                       '10-1.仕入先
            strInsert = strInsert & " SR.DAIJIN_HJO AS M42_DAIJIN_HJO, "   '10-4.大臣補助科目コード
            strInsert = strInsert & " SR.SIRSK_RM AS M42_SIRSK_RM, "   '10-4.支払先名称
            strInsert = strInsert & " BK.DAIJIN_BMN AS M28_DAIJIN_BMN, "   '10-2.財務部門コード
            strInsert = strInsert & " SH.TEKI_NM1, "                       '17-1.摘要
            strInsert = strInsert & " SH.TEKI_NM2, "                       '17-2.摘要
            strInsert = strInsert & " SH.TENSO_FL, "                       '23.転送区分
            strInsert = strInsert & " " & CInt(FKDef.genmLogKbn.Cur) & " AS LOG_FL, "                                 '1-4.ログ分類
            strInsert = strInsert & " SH.MNT_YMD, "                        '53.最終更新日 
            strInsert = strInsert & " SB.DENKU_CD, "                       '9.伝区コード
            strInsert = strInsert & " DK.DENKU_RM, "                       '評価セルの時の伝区名称
            strInsert = strInsert & " DK.KNG_FUGO, "
            ' M24_KOZA is LEFT joined, so a line with no matching account keeps its row and gets
            ' '' for both bank codes rather than NULL.
            strInsert = strInsert & " ISNULL(KZ.DAIJIN_HJO, '') AS M24_DAIJIN_HJO, "  '10-5.大臣補助科目コード（銀行）
            strInsert = strInsert & " ISNULL(KZ.BANK_KM, '') AS M24_BANK_KM, "        '10-6.科目コード（銀行）
            strInsert = strInsert & " SB.TEG_NO, "                         '12.手形No
            strInsert = strInsert & " SB.TEG_YMD, "                        '13.手形期日
            strInsert = strInsert & " SB.KIN, "                            '19-1.金額
            strInsert = strInsert & " SB.ZEIOFF, "                         '20-1.外税額
            strInsert = strInsert & " SB.ZEI, "                            '21-1.内消費税額
            strInsert = strInsert & " SB.MIHA_KIN, "                       '29-1.未払金額
            strInsert = strInsert & " DSM.KARI_KMK, "
            ' Chooses the credit account. When C84_DAIJIN's KASI_BUN_FL is 1, KOZA_SYU 2 takes
            ' KASI_BUN_KMK1 and KOZA_SYU 1 takes KASI_BUN_KMK2. Any other type, or a line with no
            ' account (NULL KOZA_SYU), falls back to KASI_KMK. For example, flag 1 with account
            ' type 1 writes KASI_BUN_KMK2; flag 0 always writes KASI_KMK.
            strInsert = strInsert & " CASE DSM.KASI_BUN_FL "
            strInsert = strInsert & "  WHEN 1 THEN "
            strInsert = strInsert & "   CASE KZ.KOZA_SYU "
            strInsert = strInsert & "    WHEN " & CStr(2) & " THEN DSM.KASI_BUN_KMK1 "
            strInsert = strInsert & "    WHEN " & CStr(1) & " THEN DSM.KASI_BUN_KMK2 "
            strInsert = strInsert & "    ELSE DSM.KASI_KMK "
            strInsert = strInsert & "   END "
            strInsert = strInsert & "  ELSE DSM.KASI_KMK "
            strInsert = strInsert & " END AS KASI_KMK "

            strInsert = strInsert & "FROM "
            ' Payment headers and bodies are joined on company and DATA_NO, giving one output row
            ' per payment line.
            strInsert = strInsert & " D81_SHA_HD AS SH "
            strInsert = strInsert & " INNER JOIN D82_SHA_BD AS SB ON "
            strInsert = strInsert & "  (SH.KAISYA_CD = SB.KAISYA_CD AND "
            strInsert = strInsert & "   SH.DATA_NO = SB.DATA_NO) "
            strInsert = strInsert & " INNER JOIN C06_DENKU AS DK ON "
            strInsert = strInsert & "  (SB.KAISYA_CD = DK.KAISYA_CD AND "
            strInsert = strInsert & "   SB.DENKU_CD = DK.DENKU_CD) "
            ' The INNER joins to C84_DAIJIN, M42_SIRSK and M28_BUKA drop lines whose slip kind,
            ' supplier or department has no row for this company.
            strInsert = strInsert & " INNER JOIN C84_DAIJIN AS DSM ON "
            strInsert = strInsert & "  (DK.KAISYA_CD = DSM.KAISYA_CD AND "
            strInsert = strInsert & "   DK.DENKU_CD = DSM.DENKU_CD) "
            strInsert = strInsert & " INNER JOIN M42_SIRSK AS SR ON "
            strInsert = strInsert & "  (SH.KAISYA_CD = SR.KAISYA_CD AND "
            strInsert = strInsert & "   SH.SIRSK_CD = SR.SIRSK_CD) "
            strInsert = strInsert & " INNER JOIN M28_BUKA AS BK ON "
            strInsert = strInsert & "  (SH.KAISYA_CD = BK.KAISYA_CD AND "
            strInsert = strInsert & "   SH.BUKA_CD = BK.BUKA_CD) "
            ' Joined on the body's KOZA_CD; this join does not drop any line.
            strInsert = strInsert & " LEFT JOIN M24_KOZA AS KZ ON "
            strInsert = strInsert & "  (SB.KAISYA_CD = KZ.KAISYA_CD AND "
            strInsert = strInsert & "   SB.KOZA_CD = KZ.KOZA_CD) "

            strInsert = strInsert & "WHERE "
            strInsert = strInsert & " DK.SIWAKE_FL = " & CInt(FKDef.genmSiwakeFl.Ari) & " AND "
            ' Only TENSO_FL is tested for payments: Sumi in the Sumi-only mode, otherwise anything
            ' but Sumi. There is no KEIJO_FL or akakuro branch here.
            If g_nOutKbn = genmOutKbn.Sumi Then
                '済のみ
                strInsert = strInsert & " SH.TENSO_FL = " & CInt(FKDef.genmTensoFl.Sumi) & " AND "
            Else
                strInsert = strInsert & " SH.TENSO_FL <> " & CInt(FKDef.genmTensoFl.Sumi) & " AND "
            End If
            ' Same date logic as purchases: an inclusive DEN_YMD range with optional bounds in
            ' Voucher mode, otherwise an exact SIME_YMD match from VoucherDateFrom only.
            If g_nSyutuKjn = genmSyutuKjn.Voucher Then
                If VoucherDateFrom.Trim() <> "" Then
                    strInsert = strInsert & " SH.DEN_YMD >= '" & Replace(VoucherDateFrom, "'", "''") & "' AND "
                End If
                If VoucherDateTo.Trim() <> "" Then
                    strInsert = strInsert & " SH.DEN_YMD <= '" & Replace(VoucherDateTo, "'", "''") & "' AND "
                End If
            Else
                If VoucherDateFrom.Trim() <> "" Then
                    strInsert = strInsert & " SH.SIME_YMD = '" & Replace(Com06_DDto99(VoucherDateFrom), "'", "''") & "' AND "
                End If
            End If
            ' Payment rows use g_nShaTenkiKbn to pick the C84_DAIJIN rows, so purchases and
            ' payments can use different transfer kinds.
            strInsert = strInsert & " DSM.TENKI_KBN = " & CInt(g_nShaTenkiKbn) & " AND "
            strInsert = strInsert & " SH.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            '登録実行
            ErrStatus = gcnnMain.RunSql(strInsert, 0)
            ' Same error mapping as the purchase functions, with the payment work-table name in
            ' the messages.
            Select Case ErrStatus
                Case Com01Def.Com01Err.PrKeyErr
                    '主キーエラー
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbNewLine & "(大臣仕訳ワーク(支払))"
                    GoTo Insert_WF24_SIWAKE_SHA_Exit
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbNewLine & "(大臣仕訳ワーク(支払))"
                    GoTo Insert_WF24_SIWAKE_SHA_Exit
                Case Is <> 0
                    PO_ErrMsg = "大臣仕訳ワーク(支払)の追加に失敗しました。"
                    GoTo Insert_WF24_SIWAKE_SHA_Exit
            End Select

            ' Set only when RunSql reported 0, even if no payment line qualified.
            Insert_WF24_SIWAKE_SHA_Kuro = 0

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            ' The reported type and method are those of this function, taken from the stack at the
            ' Catch, and the return value stays -255.
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod().ReflectedType.ToString() & vbNewLine & sf.GetMethod().Name
        End Try

' Common exit for both the GoTo branches and normal completion.
Insert_WF24_SIWAKE_SHA_Exit:

    End Function

End Module
