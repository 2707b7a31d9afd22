' Fills the journal work tables WF23_SIWAKE_URI and WF23_SIWAKE_NYK by running INSERT ... SELECT
' statements that join voucher header and body rows to the voucher-kind (C06_DENKU), posting map
' (C83_BUGYO), customer (M32_TOKSK) and department (M28_BUKA) tables. Insert_WF23_SIWAKE_URI_Aka
' and Insert_WF23_SIWAKE_NYK_Aka each copy one logged snapshot, chosen by data number and
' maintenance date, and tag its rows with the caller's data kind. Insert_WF23_SIWAKE_NYK_Kuro
' copies current deposit vouchers, chosen by module-level settings instead of parameters. All
' three build a single SQL string, filter on gstrKaiCd and a posting-kind global, and run it
' through gcnnMain.RunSql. Each returns 0 on success and -255 otherwise, with the reason in
' PO_ErrMsg.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors
Imports VBReport.ReportDocument
Imports VBReport.Viewer

Partial Module DepositJournalLoader

    '----------------------------------------------------------------------
    '  変数定義
    '----------------------------------------------------------------------



    ''' <summary>
    ''' 奉行仕訳ワーク(売上)に取込む(赤黒一致データ、赤データ)
    ''' </summary>
    ''' <param name="PI_DataNo"></param>
    ''' <param name="PI_MntYmd"></param>
    ''' <param name="PI_DataKbn"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    Private Function Insert_WF23_SIWAKE_URI_Aka(ByVal PI_DataNo As Integer,
                                           ByVal PI_MntYmd As String,
                                           ByVal PI_DataKbn As enmDataKbn,
                                           ByRef PO_ErrMsg As String,
                                           Optional ByVal PI_MntYmd_Del As String = "") As Integer

        ' Stays at -255 on every failure path, including exceptions and the GoTo exits; only the
        ' step after a successful RunSql sets 0, so 0 is the only success signal.
        Dim nRtn As Integer = -255            'First Set Error

        Try

            Dim udt_Com01Err As Com01Err

            ' Cleared up front so a successful call leaves an empty message; each failure branch
            ' below overwrites it.
            PO_ErrMsg = ""

            Dim strSQL As String = ""
            ' INSERT ... SELECT maps columns by position, not by name, so this list must match the
            ' SELECT list below one for one; a new column has to be added at the same position in
            ' both.
            strSQL &= "INSERT INTO WF23_SIWAKE_URI ("
            strSQL &= " DATA_KBN, "
            strSQL &= " DATA_NO, "
            strSQL &= " MEI_SEQ,"
            strSQL &= " LINE_NO, "
            strSQL &= " DEN_YMD, "
            strSQL &= " DEN_NO, "
            strSQL &= " TOKSK_CD, "
            strSQL &= " TAX_PROC_FL, "
            strSQL &= " M32_TOKSK_RM, "
            strSQL &= " M32_BUGYO_TORISK, "
            strSQL &= " M28_BUGYO_BMN, "
            strSQL &= " TEKI_NM1, "
            strSQL &= " TEKI_NM2, "
            strSQL &= " KEIJO_FL, "
            strSQL &= " TENSO_FL, "
            strSQL &= " LOG_FL, "
            strSQL &= " MNT_YMD, "
            strSQL &= " DENKU_CD, "
            strSQL &= " DENKU_RM, "
            strSQL &= " ZEIDEN_FL, "
            strSQL &= " GENKAKE_FL, "
            strSQL &= " SUR_FUGO, "
            strSQL &= " TANKA_FUGO, "
            strSQL &= " KNG_FUGO, "
            strSQL &= " KAZEI_CD, "
            strSQL &= " ZEIRIT, "
            strSQL &= " BUGYO_I_ZEIKBN, "
            strSQL &= " KIN, "
            strSQL &= " ZEIOFF, "
            strSQL &= " ZEI, "
            strSQL &= " IKKATUZEI,"
            strSQL &= " KARI_KMK, "
            strSQL &= " KASI_KMK "
            strSQL &= ") "
            strSQL &= "SELECT "
            ' The enum is concatenated as its numeric value, so every inserted row carries the
            ' caller's data kind as a constant rather than a value read from the log.
            strSQL &= " " & CStr(PI_DataKbn) & " AS DATA_KBN, "
            strSQL &= " UHL.DATA_NO, "
            strSQL &= " UBL.MEI_SEQ,"
            strSQL &= " UBL.LINE_NO, "
            strSQL &= " UHL.DEN_YMD, "
            strSQL &= " UHL.DEN_NO, "
            strSQL &= " UHL.TOKSK_CD, "
            strSQL &= " UHL.TAX_PROC_FL, "
            strSQL &= " TK.TOKSK_RM AS M32_TOKSK_RM, "
            strSQL &= " TK.BUGYO_TORISK AS M32_BUGYO_TORISK, "
            strSQL &= " BK.BUGYO_BMN AS M28_BUGYO_BMN, "
            strSQL &= " UHL.TEKI_NM1, "
            strSQL &= " UHL.TEKI_NM2, "
            strSQL &= " UHL.KEIJO_FL, "
            ' For deletion history, the transfer flag, log flag and maintenance date are replaced
            ' by constants and by PI_MntYmd_Del, while the WHERE clause still selects source rows
            ' by PI_MntYmd; the copied lines come from one snapshot but are stamped with another
            ' date. If PI_MntYmd_Del keeps its default, MNT_YMD is written as an empty string.
            If PI_DataKbn = enmDataKbn.Rireki_Del Then
                ''履歴番号に送信済み(=2)を設定
                strSQL &= " " & FKDef.genmTensoFl.Henko & " AS TENSO_FL, "
                ''履歴番号に入力データ削除(=4)を設定
                strSQL &= " " & FKDef.genmLogKbn.Delete & " AS LOG_FL, "
                ''管理年月日に削除対象のデータの管理年月日を設定
                strSQL &= " '" & Replace(PI_MntYmd_Del, "'", "''") & "' AS MNT_YMD, "
            Else
                ' Every other data kind copies all three values straight from the log header.
                strSQL &= " UHL.TENSO_FL, "
                strSQL &= " UHL.LOG_FL, "
                strSQL &= " UHL.MNT_YMD, "
            End If
            ' Sign and flag columns come from the voucher-kind row matched by each body line's own
            ' DENKU_CD, so lines of one voucher can differ.
            strSQL &= " UBL.DENKU_CD, "
            strSQL &= " DK.DENKU_RM, "
            strSQL &= " DK.ZEIDEN_FL, "
            strSQL &= " DK.GENKAKE_FL, "
            strSQL &= " DK.SUR_FUGO, "
            strSQL &= " DK.TANKA_FUGO, "
            strSQL &= " DK.KNG_FUGO, "
            strSQL &= " UBL.KAZEI_CD, "
            strSQL &= " UBL.ZEIRIT, "
            ' The tax master is LEFT JOINed, so a line whose tax code has no match is still
            ' inserted, with a single space as its tax class instead of NULL.
            strSQL &= " ISNULL(KH.BUGYO_I_ZEIKBN, ' ') AS BUGYO_I_ZEIKBN, "
            strSQL &= " UBL.KIN, "
            strSQL &= " UBL.ZEIOFF, "
            strSQL &= " UBL.ZEI, "
            strSQL &= " UBL.IKKATUZEI, "
            strSQL &= " BSM.KARI_KMK, "
            strSQL &= " BSM.KASI_KMK "
            ' Every other master is an INNER JOIN: a body line whose voucher kind, posting map,
            ' customer or department has no matching row is dropped without any error, so a short
            ' result can mean missing master data.
            strSQL &= "FROM "
            strSQL &= " DR11_URI_HD_LOG AS UHL "
            ' Header and body pair on company, data number and maintenance date, so only lines of
            ' the same logged snapshot are joined; e.g. data number 100 logged under two dates
            ' forms two separate groups, and only the one for PI_MntYmd passes the WHERE clause.
            strSQL &= " INNER JOIN DR12_URI_BD_LOG AS UBL ON "
            strSQL &= "  (UHL.KAISYA_CD = UBL.KAISYA_CD AND "
            strSQL &= "   UHL.DATA_NO = UBL.DATA_NO AND "
            strSQL &= "   UHL.MNT_YMD = UBL.MNT_YMD) "
            strSQL &= " INNER JOIN C06_DENKU AS DK ON "
            strSQL &= "  (UBL.KAISYA_CD = DK.KAISYA_CD AND "
            strSQL &= "   UBL.DENKU_CD = DK.DENKU_CD) "
            strSQL &= " LEFT JOIN M01_KAZEI_HD AS KH ON "
            strSQL &= "  (UBL.KAZEI_CD = KH.KAZEI) "
            strSQL &= " INNER JOIN C83_BUGYO AS BSM ON "
            strSQL &= "  (DK.KAISYA_CD = BSM.KAISYA_CD AND "
            strSQL &= "   DK.DENKU_CD = BSM.DENKU_CD) "
            strSQL &= " INNER JOIN M32_TOKSK AS TK ON "
            strSQL &= "  (UHL.KAISYA_CD = TK.KAISYA_CD AND "
            strSQL &= "   UHL.TOKSK_CD = TK.TOKSK_CD) "
            strSQL &= " INNER JOIN M28_BUKA AS BK ON "
            strSQL &= "  (UHL.KAISYA_CD = BK.KAISYA_CD AND "
            strSQL &= "   UHL.BUKA_CD = BK.BUKA_CD) "
            strSQL &= "WHERE "
            ' Only voucher kinds flagged for journal output are copied; each condition ends in AND
            ' so the next one can follow.
            strSQL &= " DK.SIWAKE_FL = " & CInt(FKDef.genmSiwakeFl.Ari) & " AND "
            ''データ指定されたデータ番号のデータ
            strSQL &= " UHL.DATA_NO = " & CStr(PI_DataNo) & " AND "
            ''データ指定された管理年月日のデータ
            strSQL &= " UHL.MNT_YMD = '" & Replace(PI_MntYmd, "'", "''") & "' AND "
            ''売上転記区分
            strSQL &= " BSM.TENKI_KBN = " & CStr(g_nUriTenkiKbn) & " AND "
            ' The company condition has no trailing AND, so it must stay last; like the other
            ' string literals it has single quotes doubled, e.g. A'1 becomes 'A''1'.
            strSQL &= " UHL.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            ' Runs the whole copy as one statement; only the Com01Err result is checked, and the
            ' number of inserted rows is not read here.
            udt_Com01Err = gcnnMain.RunSql(strSQL, 0)

            ' Primary-key clashes and lock failures get their own messages naming the work table;
            ' any other non-Ok code falls to a generic message. All three leave nRtn at -255.
            If udt_Com01Err = Com01Err.PrKeyErr Then
                PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" + vbCrLf +
                            "(奉行仕訳ワーク(売上))"
                ' GoTo leaves the Try block directly, so the Catch is not involved and nRtn is
                ' still -255.
                GoTo ProcErrRtn
            ElseIf udt_Com01Err = Com01Err.LockErr Then
                PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" + vbCrLf +
                            "(奉行仕訳ワーク(売上))"
                GoTo ProcErrRtn
            ElseIf udt_Com01Err <> Com01Err.Ok Then   '問題があればこれ以上処理を続けられない
                PO_ErrMsg = "奉行仕訳ワーク(売上)の追加に失敗しました。"
                GoTo ProcErrRtn
            End If

            ' Reached only when RunSql returned Ok.
            nRtn = 0

        Catch ex As Exception
            ' GetFrame(0) of a newly built StackTrace is this method's own frame, so the message
            ' ends with the module type and this function's name; nRtn stays -255.
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name

        End Try

' Shared exit for the GoTo branches, the normal path and the Catch.
ProcErrRtn:
        Return nRtn

    End Function


    ''' <summary>
    ''' 奉行仕訳ワーク(入金)に取込む(赤黒一致データ、赤データ)
    ''' </summary>
    ''' <param name="PI_DataNo"></param>
    ''' <param name="PI_MntYmd"></param>
    ''' <param name="PI_DataKbn"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    Private Function Insert_WF23_SIWAKE_NYK_Aka(ByVal PI_DataNo As Integer,
                                           ByVal PI_MntYmd As String,
                                           ByVal PI_DataKbn As enmDataKbn,
                                           ByRef PO_ErrMsg As String,
                                           Optional ByVal PI_MntYmd_Del As String = "") As Integer

        ' Same result contract as the sales insert: -255 until the insert succeeds.
        Dim nRtn As Integer = -255            'First Set Error

        Try

            Dim udt_Com01Err As Com01Err

            PO_ErrMsg = ""

            Dim strSQL As String = ""
            ' This list differs from the sales one: it drops TAX_PROC_FL, KEIJO_FL, the tax and
            ' sign columns except KNG_FUGO, and adds M24_BUGYO_HJO, M42_BUGYO_TORISK, TEG_NO and
            ' TEG_YMD, so the SELECT below must track this list, not the sales query.
            strSQL &= "INSERT INTO WF23_SIWAKE_NYK ("
            strSQL &= " DATA_KBN, "
            strSQL &= " DATA_NO, "
            strSQL &= " MEI_SEQ,"
            strSQL &= " LINE_NO, "
            strSQL &= " DEN_YMD, "
            strSQL &= " DEN_NO, "
            strSQL &= " TOKSK_CD, "
            strSQL &= " M32_TOKSK_RM, "
            strSQL &= " M32_BUGYO_TORISK, "
            strSQL &= " M28_BUGYO_BMN, "
            strSQL &= " TEKI_NM1, "
            strSQL &= " TEKI_NM2, "
            strSQL &= " TENSO_FL, "
            strSQL &= " LOG_FL, "
            strSQL &= " MNT_YMD, "
            strSQL &= " DENKU_CD, "
            strSQL &= " DENKU_RM, "
            strSQL &= " KNG_FUGO, "
            strSQL &= " M24_BUGYO_HJO, "
            strSQL &= " M42_BUGYO_TORISK, "
            strSQL &= " TEG_NO, "
            strSQL &= " TEG_YMD, "
            strSQL &= " KIN, "
            strSQL &= " ZEIOFF, "
            strSQL &= " ZEI, "
            strSQL &= " KARI_KMK, "
            strSQL &= " KASI_KMK "
            strSQL &= ") "
            strSQL &= "SELECT "
            strSQL &= " " & CStr(PI_DataKbn) & " AS DATA_KBN, "
            strSQL &= " NHL.DATA_NO, "
            strSQL &= " NBL.MEI_SEQ,"
            strSQL &= " NBL.LINE_NO, "
            strSQL &= " NHL.DEN_YMD, "
            strSQL &= " NHL.DEN_NO, "
            strSQL &= " NHL.TOKSK_CD, "
            strSQL &= " TK.TOKSK_RM AS M32_TOKSK_RM, "
            strSQL &= " TK.BUGYO_TORISK AS M32_BUGYO_TORISK, "
            strSQL &= " BK.BUGYO_BMN AS M28_BUGYO_BMN, "
            strSQL &= " NHL.TEKI_NM1, "
            strSQL &= " NHL.TEKI_NM2, "
            ' Same deletion-history override as the sales insert: constants replace the flags and
            ' PI_MntYmd_Del replaces the date, while rows are still selected by PI_MntYmd.
            If PI_DataKbn = enmDataKbn.Rireki_Del Then
                ''履歴番号に送信済み(=2)を設定
                strSQL &= " " & FKDef.genmTensoFl.Henko & " AS TENSO_FL, "
                ''履歴番号に入力データ削除(=4)を設定
                strSQL &= " " & FKDef.genmLogKbn.Delete & " AS LOG_FL, "
                ''管理年月日に削除対象のデータの管理年月日を設定
                strSQL &= " '" & Replace(PI_MntYmd_Del, "'", "''") & "' AS MNT_YMD, "
            Else
                strSQL &= " NHL.TENSO_FL, "
                strSQL &= " NHL.LOG_FL, "
                strSQL &= " NHL.MNT_YMD, "
            End If
            strSQL &= " NBL.DENKU_CD, "
            strSQL &= " DK.DENKU_RM, "
            strSQL &= " DK.KNG_FUGO, "
            ' Account and supplier masters are LEFT JOINed, so a line with no matching account or
            ' supplier is still inserted, with empty strings instead of NULL in these two columns.
            strSQL &= " ISNULL(KZ.BUGYO_HJO, '') AS M24_BUGYO_HJO, "
            strSQL &= " ISNULL(SR.BUGYO_TORISK, '') AS M42_BUGYO_TORISK, "
            strSQL &= " NBL.TEG_NO, "
            strSQL &= " NBL.TEG_YMD, "
            strSQL &= " NBL.KIN, "
            strSQL &= " NBL.ZEIOFF, "
            strSQL &= " NBL.ZEI, "
            ''仮分区分=1かつ座種=2:カード の場合、KARI_BUN_KMK1を設定
            strSQL &= " CASE BSM.KARI_BUN_FL "
            ' Debit account choice: with KARI_BUN_FL = 1, Toza picks KARI_BUN_KMK1 and Futu picks
            ' KARI_BUN_KMK2; any other account type, or no account row (a NULL KOZA_SYU never
            ' equals a WHEN value), falls back to KARI_KMK, as does any flag other than 1. E.g.
            ' flag 1 with a Futu account gives KARI_BUN_KMK2; flag 0 gives KARI_KMK whatever the
            ' account.
            strSQL &= "  WHEN 1 THEN "
            strSQL &= "   CASE KZ.KOZA_SYU "
            strSQL &= "    WHEN " & CInt(FKDef.genmKozaSyu.Toza) & " THEN BSM.KARI_BUN_KMK1 "
            strSQL &= "    WHEN " & CInt(FKDef.genmKozaSyu.Futu) & " THEN BSM.KARI_BUN_KMK2 "
            strSQL &= "    ELSE BSM.KARI_KMK "
            strSQL &= "   END "
            strSQL &= "  ELSE BSM.KARI_KMK "
            strSQL &= " END AS KARI_KMK, "
            strSQL &= " BSM.KASI_KMK "
            strSQL &= "FROM "
            ' The log header and body pair on company, data number and maintenance date, as in the
            ' sales query, so one snapshot is read at a time.
            strSQL &= " DR71_NYUKN_HD_LOG AS NHL "
            strSQL &= " INNER JOIN DR72_NYUKN_BD_LOG AS NBL ON "
            strSQL &= "  (NHL.KAISYA_CD = NBL.KAISYA_CD AND "
            strSQL &= "   NHL.DATA_NO = NBL.DATA_NO AND "
            strSQL &= "   NHL.MNT_YMD = NBL.MNT_YMD) "
            strSQL &= " INNER JOIN C06_DENKU AS DK ON "
            strSQL &= "  (NBL.KAISYA_CD = DK.KAISYA_CD AND "
            strSQL &= "   NBL.DENKU_CD = DK.DENKU_CD) "
            strSQL &= " INNER JOIN C83_BUGYO AS BSM ON "
            strSQL &= "  (DK.KAISYA_CD = BSM.KAISYA_CD AND "
            strSQL &= "   DK.DENKU_CD = BSM.DENKU_CD) "
            strSQL &= " INNER JOIN M32_TOKSK AS TK ON "
            strSQL &= "  (NHL.KAISYA_CD = TK.KAISYA_CD AND "
            strSQL &= "   NHL.TOKSK_CD = TK.TOKSK_CD) "
            strSQL &= " INNER JOIN M28_BUKA AS BK ON "
            strSQL &= "  (NHL.KAISYA_CD = BK.KAISYA_CD AND "
            strSQL &= "   NHL.BUKA_CD = BK.BUKA_CD) "
            strSQL &= " LEFT JOIN M24_KOZA AS KZ ON "
            strSQL &= "  (NBL.KAISYA_CD = KZ.KAISYA_CD AND "
            strSQL &= "   NBL.KOZA_CD = KZ.KOZA_CD) "
            strSQL &= " LEFT JOIN M42_SIRSK AS SR ON "
            strSQL &= "  (NBL.KAISYA_CD = SR.KAISYA_CD AND "
            strSQL &= "   NBL.SIRSK_CD = SR.SIRSK_CD) "
            strSQL &= "WHERE "
            ' Same filters as the sales insert, except that the posting map is limited to the
            ' deposit posting kind g_nNykTenkiKbn.
            strSQL &= " DK.SIWAKE_FL = " & CInt(FKDef.genmSiwakeFl.Ari) & " AND "
            ''データ指定されたデータ番号のデータ
            strSQL &= " NHL.DATA_NO = " & CStr(PI_DataNo) & " AND "
            ''データ指定された管理年月日のデータ
            strSQL &= " NHL.MNT_YMD = '" & Replace(PI_MntYmd, "'", "''") & "' AND "
            ''入金転記区分
            strSQL &= " BSM.TENKI_KBN = " & CStr(g_nNykTenkiKbn) & " AND "
            ' Must stay the last condition because it carries no trailing AND.
            strSQL &= " NHL.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            ' The error classification below matches the sales insert, with messages naming the
            ' deposit work table.
            udt_Com01Err = gcnnMain.RunSql(strSQL, 0)

            If udt_Com01Err = Com01Err.PrKeyErr Then
                PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" + vbCrLf +
                            "(奉行仕訳ワーク(入金))"
                GoTo ProcErrRtn
            ElseIf udt_Com01Err = Com01Err.LockErr Then
                PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" + vbCrLf +
                            "(奉行仕訳ワーク(入金))"
                GoTo ProcErrRtn
            ElseIf udt_Com01Err <> Com01Err.Ok Then   '問題があればこれ以上処理を続けられない
                PO_ErrMsg = "奉行仕訳ワーク(入金)の追加に失敗しました。"
                GoTo ProcErrRtn
            End If

            ' Reached only when RunSql returned Ok.
            nRtn = 0

        Catch ex As Exception
            ' Reports the exception with this function's own type and name; nRtn stays -255.
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name

        End Try

ProcErrRtn:
        Return nRtn

    End Function


    ''' <summary>
    ''' 奉行仕訳ワーク(入金)に取込む(黒データ)
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    Private Function Insert_WF23_SIWAKE_NYK_Kuro(ByRef PO_ErrMsg As String) As Integer

        ' Same result contract as the two inserts above: -255 until RunSql succeeds.
        Dim nRtn As Integer = -255            'First Set Error

        Try

            Dim udt_Com01Err As Com01Err

            PO_ErrMsg = ""

            Dim strSQL As String = ""
            ' Writes the same table and column list as Insert_WF23_SIWAKE_NYK_Aka, so a change to
            ' WF23_SIWAKE_NYK needs matching edits to both SELECT lists.
            strSQL &= "INSERT INTO WF23_SIWAKE_NYK ("
            strSQL &= " DATA_KBN, "
            strSQL &= " DATA_NO, "
            strSQL &= " MEI_SEQ,"
            strSQL &= " LINE_NO, "
            strSQL &= " DEN_YMD, "
            strSQL &= " DEN_NO, "
            strSQL &= " TOKSK_CD, "
            strSQL &= " M32_TOKSK_RM, "
            strSQL &= " M32_BUGYO_TORISK, "
            strSQL &= " M28_BUGYO_BMN, "
            strSQL &= " TEKI_NM1, "
            strSQL &= " TEKI_NM2, "
            strSQL &= " TENSO_FL, "
            strSQL &= " LOG_FL, "
            strSQL &= " MNT_YMD, "
            strSQL &= " DENKU_CD, "
            strSQL &= " DENKU_RM, "
            strSQL &= " KNG_FUGO, "
            strSQL &= " M24_BUGYO_HJO, "
            strSQL &= " M42_BUGYO_TORISK, "
            strSQL &= " TEG_NO, "
            strSQL &= " TEG_YMD, "
            strSQL &= " KIN, "
            strSQL &= " ZEIOFF, "
            strSQL &= " ZEI, "
            strSQL &= " KARI_KMK, "
            strSQL &= " KASI_KMK "
            strSQL &= ") "
            strSQL &= "SELECT "
            ' Every current deposit row is written as Real (0) with LOG_FL forced to Cur. TENSO_FL
            ' and MNT_YMD are copied from the header.
            strSQL &= " " & CStr(enmDataKbn.Real) & " AS DATA_KBN, "
            strSQL &= " NH.DATA_NO, "
            strSQL &= " NB.MEI_SEQ,"
            strSQL &= " NB.LINE_NO, "
            strSQL &= " NH.DEN_YMD, "
            strSQL &= " NH.DEN_NO, "
            strSQL &= " NH.TOKSK_CD, "
            strSQL &= " TK.TOKSK_RM AS M32_TOKSK_RM, "
            strSQL &= " TK.BUGYO_TORISK AS M32_BUGYO_TORISK, "
            strSQL &= " BK.BUGYO_BMN AS M28_BUGYO_BMN, "
            strSQL &= " NH.TEKI_NM1, "
            strSQL &= " NH.TEKI_NM2, "
            ' Transfer flag and maintenance date are always taken from the current header here;
            ' there is no deletion override as in the log-based insert.
            strSQL &= " NH.TENSO_FL, "
            strSQL &= " " & CStr(FKDef.genmLogKbn.Cur) & " AS LOG_FL, "
            strSQL &= " NH.MNT_YMD, "
            strSQL &= " NB.DENKU_CD, "
            strSQL &= " DK.DENKU_RM, "
            strSQL &= " DK.KNG_FUGO, "
            ' As in the log-based insert, missing account or supplier rows give empty strings, not
            ' NULL.
            strSQL &= " ISNULL(KZ.BUGYO_HJO, '') AS M24_BUGYO_HJO, "
            strSQL &= " ISNULL(SR.BUGYO_TORISK, '') AS M42_BUGYO_TORISK, "
            strSQL &= " NB.TEG_NO, "
            strSQL &= " NB.TEG_YMD, "
            strSQL &= " NB.KIN, "
            strSQL &= " NB.ZEIOFF, "
            strSQL &= " NB.ZEI, "
            ''仮分区分=1かつ座種=2:カード の場合、KARI_BUN_KMK1を設定
            strSQL &= " CASE BSM.KARI_BUN_FL "
            ' Same debit-account choice as the log-based deposit insert, from KARI_BUN_FL and the
            ' account type.
            strSQL &= "  WHEN 1 THEN "
            strSQL &= "   CASE KZ.KOZA_SYU "
            strSQL &= "    WHEN " & CInt(FKDef.genmKozaSyu.Toza) & " THEN BSM.KARI_BUN_KMK1 "
            strSQL &= "    WHEN " & CInt(FKDef.genmKozaSyu.Futu) & " THEN BSM.KARI_BUN_KMK2 "
            strSQL &= "    ELSE BSM.KARI_KMK "
            strSQL &= "   END "
            strSQL &= "  ELSE BSM.KARI_KMK "
            strSQL &= " END AS KARI_KMK, "
            strSQL &= " BSM.KASI_KMK "
            strSQL &= "FROM "
            ' Reads the current deposit tables, not the log tables; header and body join on
            ' company and data number only, so every body line of each selected voucher is
            ' included.
            strSQL &= " D71_NYUKN_HD AS NH "
            strSQL &= " INNER JOIN D72_NYUKN_BD AS NB ON "
            strSQL &= "  (NH.KAISYA_CD = NB.KAISYA_CD AND "
            strSQL &= "   NH.DATA_NO = NB.DATA_NO) "
            strSQL &= " INNER JOIN C06_DENKU AS DK ON "
            strSQL &= "  (NB.KAISYA_CD = DK.KAISYA_CD AND "
            strSQL &= "   NB.DENKU_CD = DK.DENKU_CD) "
            strSQL &= " INNER JOIN C83_BUGYO AS BSM ON "
            strSQL &= "  (DK.KAISYA_CD = BSM.KAISYA_CD AND "
            strSQL &= "   DK.DENKU_CD = BSM.DENKU_CD) "
            strSQL &= " INNER JOIN M32_TOKSK AS TK ON "
            strSQL &= "  (NH.KAISYA_CD = TK.KAISYA_CD AND "
            strSQL &= "   NH.TOKSK_CD = TK.TOKSK_CD) "
            strSQL &= " INNER JOIN M28_BUKA AS BK ON "
            strSQL &= "  (NH.KAISYA_CD = BK.KAISYA_CD AND "
            strSQL &= "   NH.BUKA_CD = BK.BUKA_CD) "
            strSQL &= " LEFT JOIN M24_KOZA AS KZ ON "
            strSQL &= "  (NB.KAISYA_CD = KZ.KAISYA_CD AND "
            strSQL &= "   NB.KOZA_CD = KZ.KOZA_CD) "
            strSQL &= " LEFT JOIN M42_SIRSK AS SR ON "
            strSQL &= "  (NB.KAISYA_CD = SR.KAISYA_CD AND "
            strSQL &= "   NB.SIRSK_CD = SR.SIRSK_CD) "
            strSQL &= "WHERE "
            ' The filters after this come from module state: g_nOutKbn equal to Sumi keeps headers
            ' with TENSO_FL = 1, otherwise those with TENSO_FL <> 1, and a NULL TENSO_FL matches
            ' neither. With g_nSyutuKjn = Den, VoucherDateFrom and VoucherDateTo each add an
            ' inclusive DEN_YMD bound only when non-blank, so two blanks mean no date limit.
            ' Otherwise only VoucherDateFrom is used: it is passed through Com06_DDto99 and
            ' compared for equality with SIME_YMD, and VoucherDateTo is ignored.
            strSQL &= " DK.SIWAKE_FL = " & CInt(FKDef.genmSiwakeFl.Ari) & " AND "

            ''出力区分が送信済みデータ
            If g_nOutKbn = genmOutKbn.Sumi Then
                ''入金データ．送信済みフラグ = 1
                strSQL &= " NH.TENSO_FL = " & CStr(1) & " AND "
            Else
                ''入金データ．送信済みフラグ <> 1
                strSQL &= " NH.TENSO_FL <> " & CStr(1) & " AND "
            End If

            ''伝票or終了日付がFrontに入力されていた場合
            If g_nSyutuKjn = genmSyutuKjn.Den Then
                ''伝票日付による出力
                ''伝票日付開始入力済みの場合
                If VoucherDateFrom.Trim() <> "" Then
                    ''入金データ．伝票年月日 >= Front．伝票年月日(開始)
                    strSQL &= " NH.DEN_YMD >= '" & Replace(VoucherDateFrom, "'", "''") & "' AND "
                End If

                ''伝票日付終了入力済みの場合
                If VoucherDateTo.Trim() <> "" Then
                    ''入金データ．伝票年月日 <= Front．伝票年月日(終了)
                    strSQL &= " NH.DEN_YMD <= '" & Replace(VoucherDateTo, "'", "''") & "' AND "
                End If

            Else
                ''計上年月指定による出力
                ''締年月日開始入力済みの場合
                If VoucherDateFrom.Trim() <> "" Then
                    ''入金データ．締年月日 = Front．伝票日付(開始)→99日形式変換
                    strSQL &= " NH.SIME_YMD = '" & Replace(Com06_DDto99(VoucherDateFrom), "'", "''") & "' AND "
                End If
            End If

            ''入金転記区分
            strSQL &= " BSM.TENKI_KBN = " & CStr(g_nNykTenkiKbn) & " AND "
            ' Every optional fragment above ends with AND, so this unconditional company condition
            ' must stay last; that keeps the WHERE clause valid even when all date bounds are
            ' skipped.
            strSQL &= " NH.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            ' Copies every matching voucher in one statement; only the Com01Err result is
            ' examined.
            udt_Com01Err = gcnnMain.RunSql(strSQL, 0)

            ' Same three-way classification as the other inserts; every branch leaves nRtn at
            ' -255.
            If udt_Com01Err = Com01Err.PrKeyErr Then
                PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" + vbCrLf +
                            "(奉行仕訳ワーク(入金))"
                GoTo ProcErrRtn
            ElseIf udt_Com01Err = Com01Err.LockErr Then
                PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" + vbCrLf +
                            "(奉行仕訳ワーク(入金))"
                GoTo ProcErrRtn
            ElseIf udt_Com01Err <> Com01Err.Ok Then   '問題があればこれ以上処理を続けられない
                PO_ErrMsg = "奉行仕訳ワーク(入金)の追加に失敗しました。"
                GoTo ProcErrRtn
            End If

            ' Reached only when RunSql returned Ok.
            nRtn = 0

        Catch ex As Exception
            ' Reports the exception with this function's own type and name; nRtn stays -255.
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name

        End Try

' Shared exit for the normal path, the GoTo branches and the Catch.
ProcErrRtn:
        Return nRtn

    End Function


End Module
