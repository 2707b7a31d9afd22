' Copies purchase and payment vouchers into two journal work tables, WF23_SIWAKE_SIR and
' WF23_SIWAKE_SHA, each with one INSERT ... SELECT statement. The two Kuro methods read the live
' header and body tables. They filter by module-level state: the output mode g_nOutKbn, the date
' mode g_nSyutuKjn, VoucherDateFrom/VoucherDateTo, the transfer kinds g_nSirTenkiKbn and
' g_nShaTenkiKbn, and the company code FK01.gstrKaiCd. The Aka method reads one saved version from
' the purchase log tables, picked by data number and maintenance date, and stamps it with a data
' kind chosen by the caller. Every method runs its SQL through FK01.gcnnMain.RunSql and returns 0
' on success and -255 on any failure, with the reason in PO_ErrMsg.
Option Strict Off
Option Explicit On

Partial Module DepositJournalLoader

	'================================================================================
	'印刷定数
	'================================================================================
    ''' <summary>
    ''' 【黒】奉行仕訳ワーク(仕入)登録
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>
    '''   0:追加成功
    ''' それ以外:追加失敗
    ''' </returns>
    ''' <remarks>
    ''' </remarks>
    Private Function Insert_WF23_SIWAKE_SIR_Kuro(ByRef PO_ErrMsg As String) As Integer

        ' The result stays -255 on every failure path, including key, lock and other database
        ' errors and caught exceptions. Only the success branch sets 0, so callers must read
        ' PO_ErrMsg to tell the errors apart.
        Insert_WF23_SIWAKE_SIR_Kuro = -255  'DBロック以外のエラーをデフォルトにしておく
        Dim sSQL As String = ""

        ' The Try makes exceptions from building or running the SQL come back as a message and a
        ' -255 result instead of being thrown to the caller.
        Try
            ' Clearing the message first means a caller never sees text left over from an earlier
            ' call when this one succeeds.
            PO_ErrMsg = ""

            ' RunSql's result is compared against named Com01Err values and then against 0, so 0
            ' is the success value.
            Dim iRet As Com01Def.Com01Err

            '------------------------------
            '追加処理（INSERT）
            '------------------------------
            '========================================================================
            '黒SQL文作成
            '========================================================================
            sSQL = ""
            ' The column list is matched to the SELECT list by position, not by name. Adding,
            ' removing or reordering a column here needs the same change in the SELECT below.
            sSQL = sSQL & "INSERT INTO WF23_SIWAKE_SIR ("
            sSQL = sSQL & " DATA_KBN, "
            sSQL = sSQL & " DATA_NO, "
            sSQL = sSQL & " MEI_SEQ,"
            sSQL = sSQL & " LINE_NO, "
            sSQL = sSQL & " DEN_YMD, "
            sSQL = sSQL & " DEN_NO, "
            sSQL = sSQL & " SIRSK_CD, "
            sSQL = sSQL & " TAX_PROC_FL, "
            sSQL = sSQL & " M42_SIRSK_RM, "
            sSQL = sSQL & " M42_BUGYO_TORISK, "
            sSQL = sSQL & " M32_BUGYO_TORISK, "
            sSQL = sSQL & " M28_BUGYO_BMN, "
            sSQL = sSQL & " TEKI_NM1, "
            sSQL = sSQL & " TEKI_NM2, "
            sSQL = sSQL & " KEIJO_FL, "
            sSQL = sSQL & " TENSO_FL, "
            sSQL = sSQL & " LOG_FL, "
            sSQL = sSQL & " MNT_YMD, "
            sSQL = sSQL & " DENKU_CD, "
            sSQL = sSQL & " DENKU_RM, "
            sSQL = sSQL & " ZEIDEN_FL, "
            sSQL = sSQL & " GENKAKE_FL, "
            sSQL = sSQL & " SUR_FUGO, "
            sSQL = sSQL & " TANKA_FUGO, "
            sSQL = sSQL & " KNG_FUGO, "
            sSQL = sSQL & " M52_KARI_KMK, "
            sSQL = sSQL & " M52_KARI_HJO_FL, "
            sSQL = sSQL & " M52_KARI_HJO, "
            sSQL = sSQL & " KAZEI_CD, "
            sSQL = sSQL & " ZEIRIT, "
            sSQL = sSQL & " BUGYO_I_ZEIKBN, "
            sSQL = sSQL & " KIN, "
            sSQL = sSQL & " ZEIOFF, "
            sSQL = sSQL & " ZEI, " '端数処理方法、科目ｺｰﾄﾞ変更
            sSQL = sSQL & " IKKATUZEI,"
            sSQL = sSQL & " KARI_KMK, "
            sSQL = sSQL & " KASI_KMK "
            sSQL = sSQL & ") "
            sSQL = sSQL & "SELECT "
            ' Rows copied from the live tables get DATA_KBN 0. Rows copied from the log tables by
            ' Insert_WF23_SIWAKE_SIR_Aka carry the caller's PI_DataKbn instead.
            sSQL = sSQL & " " & 0 & " AS DATA_KBN, "
            sSQL = sSQL & " SH.DATA_NO, "
            sSQL = sSQL & " SB.MEI_SEQ," '行No
            sSQL = sSQL & " SB.LINE_NO, "
            sSQL = sSQL & " SH.DEN_YMD, "
            sSQL = sSQL & " SH.DEN_NO, "
            sSQL = sSQL & " SH.SIRSK_CD, "
            sSQL = sSQL & " SH.TAX_PROC_FL, "
            sSQL = sSQL & " SR.SIRSK_RM AS M42_SIRSK_RM, "
            sSQL = sSQL & " SR.BUGYO_TORISK AS M42_BUGYO_TORISK, "
            ' TK is reached through two LEFT JOINs (header to order header to customer). A header
            ' with no order or customer would give NULL here, and ISNULL turns that into an empty
            ' string.
            sSQL = sSQL & " ISNULL(TK.BUGYO_TORISK, '') AS M32_BUGYO_TORISK, "
            sSQL = sSQL & " BK.BUGYO_BMN AS M28_BUGYO_BMN, "
            sSQL = sSQL & " SH.TEKI_NM1, "
            sSQL = sSQL & " SH.TEKI_NM2, "
            sSQL = sSQL & " SH.KEIJO_FL, "
            sSQL = sSQL & " SH.TENSO_FL, "
            ' LOG_FL is fixed at 0 for live rows. The Aka method copies the log's own value or
            ' forces 4 instead.
            sSQL = sSQL & " " & 0 & " AS LOG_FL, "
            sSQL = sSQL & " SH.MNT_YMD, "
            sSQL = sSQL & " SB.DENKU_CD, "
            sSQL = sSQL & " DK.DENKU_RM, "
            sSQL = sSQL & " DK.ZEIDEN_FL, "
            sSQL = sSQL & " DK.GENKAKE_FL, "
            sSQL = sSQL & " DK.SUR_FUGO, "
            sSQL = sSQL & " DK.TANKA_FUGO, "
            sSQL = sSQL & " DK.KNG_FUGO, "
            ' Each of the three item columns follows the same rule. With DENKU_CD '114' the value
            ' comes from M52_HIN, and it is still NULL if the item code has no row, because HN is
            ' a LEFT JOIN. Any other code gives '' (or 0 for the flag), whatever the item master
            ' holds.
            sSQL = sSQL & " (CASE SB.DENKU_CD " '物産品でなければ、ブランクにする
            sSQL = sSQL & "   WHEN '114' THEN HN.BUGYO_KARI_KMK "
            sSQL = sSQL & "   ELSE '' "
            sSQL = sSQL & "  END) AS M52_KARI_KMK, "
            sSQL = sSQL & " (CASE SB.DENKU_CD "
            sSQL = sSQL & "   WHEN '114' THEN HN.BUGYO_KARI_HJO_FL "
            sSQL = sSQL & "   ELSE 0 "
            sSQL = sSQL & "  END) AS M52_KARI_HJO_FL, "
            sSQL = sSQL & " (CASE SB.DENKU_CD "
            sSQL = sSQL & "   WHEN '114' THEN HN.BUGYO_KARI_HJO "
            sSQL = sSQL & "   ELSE '' "
            sSQL = sSQL & "  END) AS M52_KARI_HJO, "
            sSQL = sSQL & " SB.KAZEI_CD, "
            sSQL = sSQL & " SB.ZEIRIT, "
            ' The fallback is a single space, not an empty string, and it applies when the tax
            ' code has no row in M01_KAZEI_HD.
            sSQL = sSQL & " ISNULL(KH.BUGYO_I_ZEIKBN, ' ') AS BUGYO_I_ZEIKBN, "
            sSQL = sSQL & " SB.KIN, "
            sSQL = sSQL & " SB.ZEIOFF, "
            sSQL = sSQL & " SB.ZEI, " '端数処理方法、科目ｺｰﾄﾞ変更
            ' Worked cases: DENKU_CD '995' takes KAIK_IKKATUZEI, '997' takes MIHA_IKKATUZEI, and
            ' every other code, '114' included, takes the ordinary IKKATUZEI.
            sSQL = sSQL & " (CASE SB.DENKU_CD " '買掛金詳細、未払金詳細で通常の一括税額を使わないのは、
            sSQL = sSQL & "   WHEN '995' THEN SB.KAIK_IKKATUZEI "
            sSQL = sSQL & "   WHEN '997' THEN SB.MIHA_IKKATUZEI "
            sSQL = sSQL & "   ELSE SB.IKKATUZEI "
            sSQL = sSQL & "  END) AS IKKATUZEI, " 'REV.00　ADD 2015/03/30　
            sSQL = sSQL & " BSM.KARI_KMK, "
            sSQL = sSQL & " BSM.KASI_KMK "
            sSQL = sSQL & "FROM "
            sSQL = sSQL & " D31_SIR_HD AS SH "
            ' Because these are INNER JOINs, a body line is silently left out when its voucher
            ' kind, its C83_BUGYO mapping, the header's supplier or the header's department has no
            ' matching row. The insert still succeeds, just with fewer rows.
            sSQL = sSQL & " INNER JOIN D32_SIR_BD AS SB ON "
            sSQL = sSQL & "  (SH.KAISYA_CD = SB.KAISYA_CD AND "
            sSQL = sSQL & "   SH.DATA_NO = SB.DATA_NO) "
            sSQL = sSQL & " INNER JOIN C06_DENKU AS DK ON "
            sSQL = sSQL & "  (SB.KAISYA_CD = DK.KAISYA_CD AND "
            sSQL = sSQL & "   SB.DENKU_CD = DK.DENKU_CD) "
            sSQL = sSQL & " LEFT JOIN M52_HIN AS HN ON "
            sSQL = sSQL & "  (SB.KAISYA_CD = HN.KAISYA_CD AND "
            sSQL = sSQL & "   SB.HIN_CD = HN.HIN_CD) "
            sSQL = sSQL & " LEFT JOIN M01_KAZEI_HD AS KH ON "
            ' The tax master is joined on the tax code alone, with no company key, unlike the
            ' other masters.
            sSQL = sSQL & "  (SB.KAZEI_CD = KH.KAZEI) "
            ' C83_BUGYO is keyed here by company and DENKU_CD only. The TENKI_KBN filter in the
            ' WHERE clause is what narrows it to one mapping; if more than one row still matched,
            ' each body line would be inserted once per row.
            sSQL = sSQL & " INNER JOIN C83_BUGYO AS BSM ON "
            sSQL = sSQL & "  (DK.KAISYA_CD = BSM.KAISYA_CD AND "
            sSQL = sSQL & "   DK.DENKU_CD = BSM.DENKU_CD) "
            sSQL = sSQL & " INNER JOIN M42_SIRSK AS SR ON "
            sSQL = sSQL & "  (SH.KAISYA_CD = SR.KAISYA_CD AND "
            sSQL = sSQL & "   SH.SIRSK_CD = SR.SIRSK_CD) "
            sSQL = sSQL & " INNER JOIN M28_BUKA AS BK ON "
            sSQL = sSQL & "  (SH.KAISYA_CD = BK.KAISYA_CD AND "
            sSQL = sSQL & "   SH.BUKA_CD = BK.BUKA_CD) "
            ' The order header and customer joins feed only M32_BUGYO_TORISK. Being LEFT JOINs,
            ' they never remove purchase lines.
            sSQL = sSQL & " LEFT JOIN D06_JYU_HD AS JH ON "
            sSQL = sSQL & "  (SH.KAISYA_CD = JH.KAISYA_CD AND "
            sSQL = sSQL & "   SH.JDATA_NO = JH.JDATA_NO) "
            sSQL = sSQL & " LEFT JOIN M32_TOKSK AS TK ON "
            sSQL = sSQL & "  (JH.KAISYA_CD = TK.KAISYA_CD AND "
            sSQL = sSQL & "   JH.TOKSK_CD = TK.TOKSK_CD) "
            sSQL = sSQL & "WHERE "
            ' Every WHERE clause ends in " AND ", and the company clause at the end closes the
            ' chain. Any clause added in the conditional blocks must keep a trailing AND, or the
            ' SQL breaks.
            sSQL = sSQL & " DK.SIWAKE_FL = " & 1 & " AND " '仕訳対象てん記区分
            ' There are three selection modes. Sumi takes headers already transferred (TENSO_FL 1)
            ' and posted (KEIJO_FL 1). The other two modes never take TENSO_FL 1; they take
            ' untransferred posted headers, and the red/black option adds headers with TENSO_FL 2
            ' and KEIJO_FL 0.
            If g_nOutKbn = genmOutKbn.Sumi Then
                sSQL = sSQL & " SH.TENSO_FL = " & 1 & " AND "
                sSQL = sSQL & " SH.KEIJO_FL = " & 1 & " AND "
            ElseIf FK01.gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari Then
                ' Example: a header with TENSO_FL 2 and KEIJO_FL 0 passes the second half of this
                ' OR. Without the red/black option it is dropped, because the branch below
                ' requires KEIJO_FL 1.
                sSQL = sSQL & " ("
                sSQL = sSQL & " ("
                sSQL = sSQL & " SH.TENSO_FL <> " & 1 & " AND "
                sSQL = sSQL & " SH.KEIJO_FL = " & 1 & " "
                sSQL = sSQL & " ) OR ( "
                sSQL = sSQL & " SH.TENSO_FL = " & 2 & " AND "
                sSQL = sSQL & " SH.KEIJO_FL = " & 0 & " "
                sSQL = sSQL & " )"
                sSQL = sSQL & " ) AND "
            Else
                ' Used when the output mode is not Sumi and the red/black option is off. TENSO_FL
                ' 0 or 2 passes as long as the header is posted.
                sSQL = sSQL & " SH.TENSO_FL <> " & 1 & " AND "
                sSQL = sSQL & " SH.KEIJO_FL = " & 1 & " AND "
            End If
            ' Only Den uses the range. Each bound is added only when it is non-blank, so a
            ' blank bound leaves that side open, and two blank bounds select every date. Any other
            ' g_nSyutuKjn matches SIME_YMD exactly against VoucherDateFrom converted by
            ' Com06_DDto99, and VoucherDateTo is ignored. In that mode a blank VoucherDateFrom
            ' applies no date filter at all.
            If g_nSyutuKjn = genmSyutuKjn.Den Then
                If VoucherDateFrom.Trim <> "" Then
                    sSQL = sSQL & " SH.DEN_YMD >= '" & Replace(VoucherDateFrom, "'", "''") & "' AND "
                End If
                If VoucherDateTo.Trim <> "" Then
                    sSQL = sSQL & " SH.DEN_YMD <= '" & Replace(VoucherDateTo, "'", "''") & "' AND "
                End If
            Else
                If VoucherDateFrom.Trim <> "" Then
                    sSQL = sSQL & " SH.SIME_YMD = '" & Replace(Com06.Com06_DDto99(VoucherDateFrom), "'", "''") & "' AND "
                End If
            End If
            ' The purchase transfer kind is appended as a number. It picks which C83_BUGYO
            ' mapping, and so which debit and credit accounts, the purchase rows use.
            sSQL = sSQL & " BSM.TENKI_KBN = " & g_nSirTenkiKbn & " AND "
            ' The company filter is last and has no trailing AND. Doubling single quotes keeps a
            ' quote in the code inside the SQL string literal.
            sSQL = sSQL & " SH.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            'SQL実行

            iRet = FK01.gcnnMain.RunSql(sSQL, 0)

            ' Key and lock errors get their own messages tagged with the purchase work table. Any
            ' other nonzero result gets a generic failure message, and only a 0 result counts as
            ' success.
            If iRet = Com01Def.Com01Err.PrKeyErr Then
                PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbNewLine & "(奉行仕訳ワーク(仕入))"
            ElseIf iRet = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbNewLine & "(奉行仕訳ワーク(仕入))"
            ElseIf iRet <> 0 Then
                PO_ErrMsg = "奉行仕訳ワーク(仕入)の追加に失敗しました。"
            Else
                ' This is the only assignment of 0 to the result.
                Insert_WF23_SIWAKE_SIR_Kuro = 0
            End If

        Catch ex As Exception
            ' Frame 0 of a stack trace taken inside the Catch is this method itself. The message
            ' therefore ends with the declaring type and the method name, and the result stays
            ' -255.
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod().ReflectedType.ToString & vbNewLine & sf.GetMethod().Name
        End Try

    End Function

    ''' <summary>
    ''' 【赤】奉行仕訳ワーク(仕入)登録
    ''' </summary>
    ''' <param name="PI_DataNo">データNo(0=抽出(黒)、それ以外の値=データNo、シーケンス番号)</param>
    ''' <param name="PI_MntYmd">作成日付</param>
    ''' <param name="PI_DataKbn">データ区分(1=赤、2=発行未	)</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>
    '''   0:追加成功
    ''' それ以外:追加失敗
    ''' </returns>
    ''' <remarks>
    ''' </remarks>
    Private Function Insert_WF23_SIWAKE_SIR_Aka(ByVal PI_DataNo As Integer _
                                                    , ByVal PI_MntYmd As String _
                                                    , ByVal PI_DataKbn As enmDataKbn _
                                                    , ByRef PO_ErrMsg As String _
                                                    , Optional ByVal PI_MntYmd_Del As String = "") As Integer

        ' As in the Kuro method, -255 is left for every failure path, and only a 0 result from
        ' RunSql replaces it.
        Insert_WF23_SIWAKE_SIR_Aka = -255  'DBロック以外のエラーをデフォルトにしておく
        Dim sSQL As String = ""

        Try
            PO_ErrMsg = ""

            Dim iRet As Com01Def.Com01Err

            '------------------------------
            '追加処理（INSERT）
            '------------------------------
            '========================================================================
            '赤SQL文作成
            '========================================================================
            sSQL = ""
            sSQL = sSQL & "INSERT INTO WF23_SIWAKE_SIR ("
            sSQL = sSQL & " DATA_KBN, "
            sSQL = sSQL & " DATA_NO, "
            sSQL = sSQL & " MEI_SEQ,"
            sSQL = sSQL & " LINE_NO, "
            sSQL = sSQL & " DEN_YMD, "
            sSQL = sSQL & " DEN_NO, "
            sSQL = sSQL & " SIRSK_CD, "
            sSQL = sSQL & " TAX_PROC_FL, "
            sSQL = sSQL & " M42_SIRSK_RM, "
            sSQL = sSQL & " M42_BUGYO_TORISK, "
            sSQL = sSQL & " M32_BUGYO_TORISK, "
            sSQL = sSQL & " M28_BUGYO_BMN, "
            sSQL = sSQL & " TEKI_NM1, "
            sSQL = sSQL & " TEKI_NM2, "
            sSQL = sSQL & " KEIJO_FL, "
            sSQL = sSQL & " TENSO_FL, "
            sSQL = sSQL & " LOG_FL, "
            sSQL = sSQL & " MNT_YMD, "
            sSQL = sSQL & " DENKU_CD, "
            sSQL = sSQL & " DENKU_RM, "
            sSQL = sSQL & " ZEIDEN_FL, "
            sSQL = sSQL & " GENKAKE_FL, "
            sSQL = sSQL & " SUR_FUGO, "
            sSQL = sSQL & " TANKA_FUGO, "
            sSQL = sSQL & " KNG_FUGO, "
            sSQL = sSQL & " M52_KARI_KMK, "
            sSQL = sSQL & " M52_KARI_HJO_FL, "
            sSQL = sSQL & " M52_KARI_HJO, "
            sSQL = sSQL & " KAZEI_CD, "
            sSQL = sSQL & " ZEIRIT, "
            sSQL = sSQL & " BUGYO_I_ZEIKBN, "
            sSQL = sSQL & " KIN, "
            sSQL = sSQL & " ZEIOFF, "
            sSQL = sSQL & " ZEI, " '端数処理方法、科目ｺｰﾄﾞ変更
            sSQL = sSQL & " IKKATUZEI,"
            sSQL = sSQL & " KARI_KMK, "
            sSQL = sSQL & " KASI_KMK "
            sSQL = sSQL & ") "
            sSQL = sSQL & "SELECT "
            ' The enum is concatenated into the SQL, so its underlying number becomes the DATA_KBN
            ' literal.
            sSQL = sSQL & " " & PI_DataKbn & " AS DATA_KBN, "
            sSQL = sSQL & " SHL.DATA_NO, "
            sSQL = sSQL & " SBL.MEI_SEQ," '行No
            sSQL = sSQL & " SBL.LINE_NO, "
            sSQL = sSQL & " SHL.DEN_YMD, "
            sSQL = sSQL & " SHL.DEN_NO, "
            sSQL = sSQL & " SHL.SIRSK_CD, "
            sSQL = sSQL & " SHL.TAX_PROC_FL, "
            sSQL = sSQL & " SR.SIRSK_RM AS M42_SIRSK_RM, "
            sSQL = sSQL & " SR.BUGYO_TORISK AS M42_BUGYO_TORISK, "
            sSQL = sSQL & " ISNULL(TK.BUGYO_TORISK, '') AS M32_BUGYO_TORISK, "
            sSQL = sSQL & " BK.BUGYO_BMN AS M28_BUGYO_BMN, "
            sSQL = sSQL & " SHL.TEKI_NM1, "
            sSQL = sSQL & " SHL.TEKI_NM2, "
            sSQL = sSQL & " SHL.KEIJO_FL, "
            ' For Rireki_Del, the transfer flag is forced to 2 and the log flag to 4, and the
            ' maintenance date comes from PI_MntYmd_Del rather than from the log row.
            ' PI_MntYmd_Del therefore has to be supplied for this kind; other kinds ignore it.
            If PI_DataKbn = enmDataKbn.Rireki_Del Then
                sSQL = sSQL & " " & 2 & " AS TENSO_FL, "
                sSQL = sSQL & " " & 4 & " AS LOG_FL, "
                sSQL = sSQL & " '" & Replace(PI_MntYmd_Del, "'", "''") & "' AS MNT_YMD, "    'メモリー上の作成日付を取得
            Else
                ' For every other kind, the log header's own transfer flag, log flag and
                ' maintenance date are copied unchanged.
                sSQL = sSQL & " SHL.TENSO_FL, "
                sSQL = sSQL & " SHL.LOG_FL, "
                sSQL = sSQL & " SHL.MNT_YMD, "
            End If
            sSQL = sSQL & " SBL.DENKU_CD, "
            sSQL = sSQL & " DK.DENKU_RM, "
            sSQL = sSQL & " DK.ZEIDEN_FL, "
            sSQL = sSQL & " DK.GENKAKE_FL, "
            sSQL = sSQL & " DK.SUR_FUGO, "
            sSQL = sSQL & " DK.TANKA_FUGO, "
            sSQL = sSQL & " DK.KNG_FUGO, "
            ' These three columns follow the same '114' rule as the Kuro insert: the item master's
            ' accounts for that code, blanks or 0 for all others.
            sSQL = sSQL & " (CASE SBL.DENKU_CD " '物産品でなければ、ブランクにする
            sSQL = sSQL & "   WHEN '114' THEN HN.BUGYO_KARI_KMK "
            sSQL = sSQL & "   ELSE '' "
            sSQL = sSQL & "  END) AS M52_KARI_KMK, "
            sSQL = sSQL & " (CASE SBL.DENKU_CD "
            sSQL = sSQL & "   WHEN '114' THEN HN.BUGYO_KARI_HJO_FL "
            sSQL = sSQL & "   ELSE 0 "
            sSQL = sSQL & "  END) AS M52_KARI_HJO_FL, "
            sSQL = sSQL & " (CASE SBL.DENKU_CD "
            sSQL = sSQL & "   WHEN '114' THEN HN.BUGYO_KARI_HJO "
            sSQL = sSQL & "   ELSE '' "
            sSQL = sSQL & "  END) AS M52_KARI_HJO, "
            sSQL = sSQL & " SBL.KAZEI_CD, "
            sSQL = sSQL & " SBL.ZEIRIT, "
            sSQL = sSQL & " ISNULL(KH.BUGYO_I_ZEIKBN, ' ') AS BUGYO_I_ZEIKBN, "
            sSQL = sSQL & " SBL.KIN, "
            sSQL = sSQL & " SBL.ZEIOFF, "
            sSQL = sSQL & " SBL.ZEI, " '端数処理方法、科目ｺｰﾄﾞ変更
            ' This uses the same '995'/'997' choice of bulk tax column as the Kuro insert, but
            ' read from the log body.
            sSQL = sSQL & " (CASE SBL.DENKU_CD " '買掛金詳細、未払金詳細で通常の一括税額を使わないのは、
            sSQL = sSQL & "   WHEN '995' THEN SBL.KAIK_IKKATUZEI "
            sSQL = sSQL & "   WHEN '997' THEN SBL.MIHA_IKKATUZEI "
            sSQL = sSQL & "   ELSE SBL.IKKATUZEI "
            sSQL = sSQL & "  END) AS IKKATUZEI, " 'REV.00　ADD 2015/03/30　
            sSQL = sSQL & " BSM.KARI_KMK, "
            sSQL = sSQL & " BSM.KASI_KMK "
            sSQL = sSQL & "FROM "
            ' The source here is the log header and body tables, not the live ones. Column names
            ' and derived values otherwise mirror Insert_WF23_SIWAKE_SIR_Kuro, so changes to one
            ' SELECT usually belong in both.
            sSQL = sSQL & " DR31_SIR_HD_LOG AS SHL "
            sSQL = sSQL & " INNER JOIN DR32_SIR_BD_LOG AS SBL ON "
            sSQL = sSQL & "  (SHL.KAISYA_CD = SBL.KAISYA_CD AND "
            ' MNT_YMD is part of the join, so a header version only pairs with body lines saved
            ' with the same maintenance date. Other saved versions of the same data number are not
            ' mixed in.
            sSQL = sSQL & "   SHL.DATA_NO = SBL.DATA_NO AND "
            sSQL = sSQL & "   SHL.MNT_YMD = SBL.MNT_YMD) "
            sSQL = sSQL & " INNER JOIN C06_DENKU AS DK ON "
            sSQL = sSQL & "  (SBL.KAISYA_CD = DK.KAISYA_CD AND "
            sSQL = sSQL & "   SBL.DENKU_CD = DK.DENKU_CD) "
            sSQL = sSQL & " LEFT JOIN M52_HIN AS HN ON "
            sSQL = sSQL & "  (SBL.KAISYA_CD = HN.KAISYA_CD AND "
            sSQL = sSQL & "   SBL.HIN_CD = HN.HIN_CD) "
            sSQL = sSQL & " LEFT JOIN M01_KAZEI_HD AS KH ON "
            sSQL = sSQL & "  (SBL.KAZEI_CD = KH.KAZEI) "
            sSQL = sSQL & " INNER JOIN C83_BUGYO AS BSM ON "
            sSQL = sSQL & "  (DK.KAISYA_CD = BSM.KAISYA_CD AND "
            sSQL = sSQL & "   DK.DENKU_CD = BSM.DENKU_CD) "
            sSQL = sSQL & " INNER JOIN M42_SIRSK AS SR ON "
            sSQL = sSQL & "  (SHL.KAISYA_CD = SR.KAISYA_CD AND "
            sSQL = sSQL & "   SHL.SIRSK_CD = SR.SIRSK_CD) "
            sSQL = sSQL & " INNER JOIN M28_BUKA AS BK ON "
            sSQL = sSQL & "  (SHL.KAISYA_CD = BK.KAISYA_CD AND "
            sSQL = sSQL & "   SHL.BUKA_CD = BK.BUKA_CD) "
            sSQL = sSQL & " LEFT JOIN D06_JYU_HD AS JH ON "
            sSQL = sSQL & "  (SHL.KAISYA_CD = JH.KAISYA_CD AND "
            sSQL = sSQL & "   SHL.JDATA_NO = JH.JDATA_NO) "
            sSQL = sSQL & " LEFT JOIN M32_TOKSK AS TK ON "
            sSQL = sSQL & "  (JH.KAISYA_CD = TK.KAISYA_CD AND "
            sSQL = sSQL & "   JH.TOKSK_CD = TK.TOKSK_CD) "
            sSQL = sSQL & "WHERE "
            ' There is no output-mode, transfer-flag or voucher-date filter here. The rows are
            ' chosen only by voucher kind, data number, maintenance date, transfer kind and
            ' company.
            sSQL = sSQL & " DK.SIWAKE_FL = " & 1 & " AND " '仕訳対象てん記区分
            ' PI_DataNo and PI_MntYmd together name one saved version. PI_MntYmd filters the
            ' source rows, while PI_MntYmd_Del only replaces the value written for Rireki_Del.
            sSQL = sSQL & " SHL.DATA_NO = " & PI_DataNo & " AND "
            sSQL = sSQL & " SHL.MNT_YMD = '" & Replace(PI_MntYmd, "'", "''") & "' AND "
            ' The same purchase transfer kind as the Kuro insert is used, so both inserts pick the
            ' same account mapping.
            sSQL = sSQL & " BSM.TENKI_KBN = " & g_nSirTenkiKbn & " AND "
            sSQL = sSQL & " SHL.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            'SQL実行

            iRet = FK01.gcnnMain.RunSql(sSQL, 0)

            ' The error handling mirrors the Kuro method, with messages tagged with the purchase
            ' work table.
            If iRet = Com01Def.Com01Err.PrKeyErr Then
                PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbNewLine & "(奉行仕訳ワーク(仕入))"
            ElseIf iRet = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbNewLine & "(奉行仕訳ワーク(仕入))"
            ElseIf iRet <> 0 Then
                PO_ErrMsg = "奉行仕訳ワーク(仕入)の追加に失敗しました。"
            Else
                Insert_WF23_SIWAKE_SIR_Aka = 0
            End If

        Catch ex As Exception
            ' As in the Kuro method, the caught exception becomes a message ending with this
            ' method's type and name.
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod().ReflectedType.ToString & vbNewLine & sf.GetMethod().Name
        End Try

    End Function

    ''' <summary>
    ''' 【黒】奉行仕訳ワーク(支払)登録
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>
    '''   0:追加成功
    ''' それ以外:追加失敗
    ''' </returns>
    ''' <remarks>
    ''' </remarks>
    Private Function Insert_WF23_SIWAKE_SHA_Kuro(ByRef PO_ErrMsg As String) As Integer

        ' Any failure, including key and lock errors, returns -255 with the reason in PO_ErrMsg.
        Insert_WF23_SIWAKE_SHA_Kuro = -255  'DBロック以外のエラーをデフォルトにしておく
        Dim sSQL As String = ""

        Try
            PO_ErrMsg = ""

            Dim iRet As Com01Def.Com01Err

            '------------------------------
            '追加処理（INSERT）
            '------------------------------
            '========================================================================
            '作成SQL文作成
            '========================================================================
            sSQL = ""
            ' The payment table has its own shorter column list, with no tax-rate, sign or
            ' item-account columns. It is still matched to the SELECT by position.
            sSQL = sSQL & "INSERT INTO WF23_SIWAKE_SHA ("
            sSQL = sSQL & " DATA_KBN, "
            sSQL = sSQL & " DATA_NO, "
            sSQL = sSQL & " MEI_SEQ,"
            sSQL = sSQL & " LINE_NO, "
            sSQL = sSQL & " DEN_YMD, "
            sSQL = sSQL & " DEN_NO, "
            sSQL = sSQL & " SIRSK_CD, "
            sSQL = sSQL & " M42_SIRSK_RM, "
            sSQL = sSQL & " M42_BUGYO_TORISK, "
            sSQL = sSQL & " M28_BUGYO_BMN, "
            sSQL = sSQL & " TEKI_NM1, "
            sSQL = sSQL & " TEKI_NM2, "
            sSQL = sSQL & " TENSO_FL, "
            sSQL = sSQL & " LOG_FL, "
            sSQL = sSQL & " MNT_YMD, "
            sSQL = sSQL & " DENKU_CD, "
            sSQL = sSQL & " DENKU_RM, "
            sSQL = sSQL & " KNG_FUGO, "
            sSQL = sSQL & " M24_BUGYO_HJO, "
            sSQL = sSQL & " TEG_NO, "
            sSQL = sSQL & " TEG_YMD, "
            sSQL = sSQL & " KIN, "
            sSQL = sSQL & " ZEIOFF, "
            sSQL = sSQL & " ZEI, "
            sSQL = sSQL & " MIHA_KIN, "
            sSQL = sSQL & " KARI_KMK, "
            sSQL = sSQL & " KASI_KMK "
            sSQL = sSQL & ") "
            sSQL = sSQL & "SELECT "
            ' Payment rows from the live tables always get DATA_KBN 0 and LOG_FL 0.
            sSQL = sSQL & " " & 0 & " AS DATA_KBN, "
            sSQL = sSQL & " SH.DATA_NO, "
            sSQL = sSQL & " SB.MEI_SEQ," '行No
            sSQL = sSQL & " SB.LINE_NO, "
            sSQL = sSQL & " SH.DEN_YMD, "
            sSQL = sSQL & " SH.DEN_NO, "
            sSQL = sSQL & " SH.SIRSK_CD, "
            sSQL = sSQL & " SR.SIRSK_RM AS M42_SIRSK_RM, "
            sSQL = sSQL & " SR.BUGYO_TORISK AS M42_BUGYO_TORISK, "
            sSQL = sSQL & " BK.BUGYO_BMN AS M28_BUGYO_BMN, "
            sSQL = sSQL & " SH.TEKI_NM1, "
            sSQL = sSQL & " SH.TEKI_NM2, "
            sSQL = sSQL & " SH.TENSO_FL, "
            sSQL = sSQL & " " & 0 & " AS LOG_FL, "
            sSQL = sSQL & " SH.MNT_YMD, "
            sSQL = sSQL & " SB.DENKU_CD, "
            sSQL = sSQL & " DK.DENKU_RM, "
            sSQL = sSQL & " DK.KNG_FUGO, "
            ' KZ is a LEFT JOIN, so a body line whose account code has no row gets an empty string
            ' here instead of NULL.
            sSQL = sSQL & " ISNULL(KZ.BUGYO_HJO, '') AS M24_BUGYO_HJO, "
            sSQL = sSQL & " SB.TEG_NO, "
            sSQL = sSQL & " SB.TEG_YMD, "
            sSQL = sSQL & " SB.KIN, "
            sSQL = sSQL & " SB.ZEIOFF, "
            sSQL = sSQL & " SB.ZEI, "
            sSQL = sSQL & " SB.MIHA_KIN, "
            ' The debit account depends on the split flag and the account type. With KARI_BUN_FL
            ' 1, KOZA_SYU 2 takes KARI_BUN_KMK1, KOZA_SYU 1 takes KARI_BUN_KMK2, and any other
            ' type, or a missing account row (NULL), falls back to KARI_KMK. With any other flag,
            ' KARI_KMK is always used.
            sSQL = sSQL & " CASE BSM.KARI_BUN_FL "
            sSQL = sSQL & "  WHEN 1 THEN "
            sSQL = sSQL & "   CASE KZ.KOZA_SYU "
            sSQL = sSQL & "    WHEN " & 2 & " THEN BSM.KARI_BUN_KMK1 "
            sSQL = sSQL & "    WHEN " & 1 & " THEN BSM.KARI_BUN_KMK2 "
            sSQL = sSQL & "    ELSE BSM.KARI_KMK "
            sSQL = sSQL & "   END "
            sSQL = sSQL & "  ELSE BSM.KARI_KMK "
            sSQL = sSQL & " END AS KARI_KMK, "
            ' The credit side follows the same rule, using its own flag KASI_BUN_FL. Example:
            ' KASI_BUN_FL 0 with KOZA_SYU 2 still takes KASI_KMK.
            sSQL = sSQL & " CASE BSM.KASI_BUN_FL "
            sSQL = sSQL & "  WHEN 1 THEN "
            sSQL = sSQL & "   CASE KZ.KOZA_SYU "
            sSQL = sSQL & "    WHEN " & 2 & " THEN BSM.KASI_BUN_KMK1 "
            sSQL = sSQL & "    WHEN " & 1 & " THEN BSM.KASI_BUN_KMK2 "
            sSQL = sSQL & "    ELSE BSM.KASI_KMK "
            sSQL = sSQL & "   END "
            sSQL = sSQL & "  ELSE BSM.KASI_KMK "
            sSQL = sSQL & " END AS KASI_KMK "
            sSQL = sSQL & "FROM "
            sSQL = sSQL & " D81_SHA_HD AS SH "
            sSQL = sSQL & " INNER JOIN D82_SHA_BD AS SB ON "
            sSQL = sSQL & "  (SH.KAISYA_CD = SB.KAISYA_CD AND "
            sSQL = sSQL & "   SH.DATA_NO = SB.DATA_NO) "
            sSQL = sSQL & " INNER JOIN C06_DENKU AS DK ON "
            sSQL = sSQL & "  (SB.KAISYA_CD = DK.KAISYA_CD AND "
            sSQL = sSQL & "   SB.DENKU_CD = DK.DENKU_CD) "
            sSQL = sSQL & " INNER JOIN C83_BUGYO AS BSM ON "
            sSQL = sSQL & "  (DK.KAISYA_CD = BSM.KAISYA_CD AND "
            sSQL = sSQL & "   DK.DENKU_CD = BSM.DENKU_CD) "
            sSQL = sSQL & " INNER JOIN M42_SIRSK AS SR ON "
            sSQL = sSQL & "  (SH.KAISYA_CD = SR.KAISYA_CD AND "
            sSQL = sSQL & "   SH.SIRSK_CD = SR.SIRSK_CD) "
            sSQL = sSQL & " INNER JOIN M28_BUKA AS BK ON "
            sSQL = sSQL & "  (SH.KAISYA_CD = BK.KAISYA_CD AND "
            sSQL = sSQL & "   SH.BUKA_CD = BK.BUKA_CD) "
            ' This is the only optional join in the payment insert. Lines without a matching
            ' account row are kept, falling back to default accounts and a blank sub-account.
            sSQL = sSQL & " LEFT JOIN M24_KOZA AS KZ ON "
            sSQL = sSQL & "  (SB.KAISYA_CD = KZ.KAISYA_CD AND "
            sSQL = sSQL & "   SB.KOZA_CD = KZ.KOZA_CD) "
            sSQL = sSQL & "WHERE "
            sSQL = sSQL & " DK.SIWAKE_FL = " & 1 & " AND " '仕訳対象てん記区分
            ' Payments have only two modes, transferred or not, with no posting flag and no
            ' red/black branch. TENSO_FL 0 and 2 both count as not transferred.
            If g_nOutKbn = genmOutKbn.Sumi Then
                sSQL = sSQL & " SH.TENSO_FL = " & 1 & " AND "
            Else
                sSQL = sSQL & " SH.TENSO_FL <> " & 1 & " AND "
            End If
            ' The date rule matches the purchase insert: a Den range on DEN_YMD with open blank
            ' sides, otherwise an exact SIME_YMD match on the converted start date, or no date
            ' filter if the start date is blank.
            If g_nSyutuKjn = genmSyutuKjn.Den Then
                If VoucherDateFrom.Trim <> "" Then
                    sSQL = sSQL & " SH.DEN_YMD >= '" & Replace(VoucherDateFrom, "'", "''") & "' AND "
                End If
                If VoucherDateTo.Trim <> "" Then
                    sSQL = sSQL & " SH.DEN_YMD <= '" & Replace(VoucherDateTo, "'", "''") & "' AND "
                End If
            Else
                If VoucherDateFrom.Trim <> "" Then
                    sSQL = sSQL & " SH.SIME_YMD = '" & Replace(Com06.Com06_DDto99(VoucherDateFrom), "'", "''") & "' AND "
                End If
            End If
            ' Payments use their own transfer kind, g_nShaTenkiKbn, so their account mapping is
            ' chosen independently of purchases.
            sSQL = sSQL & " BSM.TENKI_KBN = " & g_nShaTenkiKbn & " AND "
            sSQL = sSQL & " SH.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            'SQL実行

            iRet = FK01.gcnnMain.RunSql(sSQL, 0)

            ' The messages here name the payment work table; otherwise the result mapping is the
            ' same as in the purchase inserts.
            If iRet = Com01Def.Com01Err.PrKeyErr Then
                PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbNewLine & "(奉行仕訳ワーク(支払))"
            ElseIf iRet = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbNewLine & "(奉行仕訳ワーク(支払))"
            ElseIf iRet <> 0 Then
                PO_ErrMsg = "奉行仕訳ワーク(支払)の追加に失敗しました。"
            Else
                Insert_WF23_SIWAKE_SHA_Kuro = 0
            End If

        Catch ex As Exception
            ' The catch handling matches the other two methods and leaves the result at -255.
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod().ReflectedType.ToString & vbNewLine & sf.GetMethod().Name
        End Try

    End Function

End Module
