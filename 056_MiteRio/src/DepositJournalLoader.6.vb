' Builds and runs SQL that fills and adjusts the journal work tables for sales and payment
' entries. Insert_WF23_SIWAKE_SHA_Aka copies one payment slip into WF23_SIWAKE_SHA with a single
' INSERT ... SELECT. The slip is picked by data number and maintenance date from the header and
' body log tables, joined with master data, and each line gets its own debit and credit accounts.
' UpdateWkData_Uri and UpdateWkData_Sir each run a fixed, ordered series of Update_WF23_SIWAKE_URI
' or Update_WF23_SIWAKE_SIR calls, chosen by a transfer unit value and by gunyZEI_SANSYUTU. After
' every call they advance the shared m_Step_SetKin progress counters on the passed form. All three
' functions return -255 with a message in PO_ErrMsg on failure and stop at the first failing step;
' they return 0 only when every step succeeded.
Option Strict Off
Option Explicit On

Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports FarPoint.CalcEngine
Imports VBReport.Viewer
Imports VBReport.CellReport

Partial Module DepositJournalLoader

    '//***********************************************************************************
    '//  変数定義
    '//2017/06/28 支払貸借対照表の修正 START

    '//2017/06/28 支払貸借対照表の修正 END


#Region "売上支払関連処理"

    '***************************************************************************************
    '*  関連Ｆ名  :
    '*  機能      : 集計ワーク(支払)に１レコード追加する
    '*  Prcｸﾞﾙｰﾌﾟ :
    '*  説明      :
    '**************************************************************************************/
    Private Function Insert_WF23_SIWAKE_SHA_Aka(ByVal PI_DataNo As Integer, ByVal PI_MntYmd As String, ByVal PI_DataKbn As enmDataKbn, ByRef PO_ErrMsg As String, Optional ByVal PI_MntYmd_Del As String = "") As Integer
        ' Starts at -255 so that every exit through Exit Try or the Catch block reports failure;
        ' only the assignment after the RunSql check sets 0.
        Insert_WF23_SIWAKE_SHA_Aka = -255

        Try
            ' Cleared first so the caller sees an empty message on success; each failure path
            ' below overwrites it.
            PO_ErrMsg = ""

            Dim iRet As Com01Def.Com01Err
            Dim sSql As String = ""

            ' This column list and the SELECT list that follows are matched by position, not by
            ' name, so adding, removing or reordering a column means changing both lists the same
            ' way.
            sSql = sSql & "INSERT INTO WF23_SIWAKE_SHA ("       '-- 集計ワーク(支払)
            sSql = sSql & " DATA_KBN, "               '‐ﾃﾞｰﾀ区分
            sSql = sSql & " DATA_NO, "                '-- ﾃﾞｰﾀNo
            sSql = sSql & " MEI_SEQ,"                 '-- 明細SEQ
            sSql = sSql & " LINE_NO, "                '-- 行No
            sSql = sSql & " DEN_YMD, "                '-- 伝票日付
            sSql = sSql & " DEN_NO, "                 '-- 伝票No
            sSql = sSql & " SIRSK_CD, "               '-- 仕入先CD
            sSql = sSql & " M42_SIRSK_RM, "           '-- M42_仕入先略
            sSql = sSql & " M42_BUGYO_TORISK, "       '-- M42_奉行取引先
            sSql = sSql & " M28_BUGYO_BMN, "          '-- M28_奉行部門
            sSql = sSql & " TEKI_NM1, "               '-- 摘要名1
            sSql = sSql & " TEKI_NM2, "                '-- 摘要名2
            sSql = sSql & " TENSO_FL, "               '-- 転送FL
            sSql = sSql & " LOG_FL, "                 '-- LOG_FL
            sSql = sSql & " MNT_YMD, "                '-- 保守日付
            sSql = sSql & " DENKU_CD, "               '-- 伝区CD
            sSql = sSql & " DENKU_RM, "               '-- 伝区略
            sSql = sSql & " KNG_FUGO, "               '-- 科目付記
            sSql = sSql & " M24_BUGYO_HJO, "          '-- M24_奉行補助
            sSql = sSql & " TEG_NO, "                 '-- 手形NO
            sSql = sSql & " TEG_YMD, "                '-- 手形期日
            sSql = sSql & " KIN, "                    '-- 金額
            sSql = sSql & " ZEIOFF, "                 '-- 税抜き額
            sSql = sSql & " ZEI, "                    '-- 税額
            sSql = sSql & " MIHA_KIN, "               '-- 未払金額
            sSql = sSql & " KARI_KMK, "               '-- 借方科目
            sSql = sSql & " KASI_KMK "                '-- 貸方科目
            sSql = sSql & ") "
            sSql = sSql & "SELECT "

            ' The data kind is not read from any table: CStr turns the enum argument into its
            ' numeric text, and every inserted row gets the same constant.
            sSql = sSql & " " & CStr(PI_DataKbn) & " AS DATA_KBN, "                          '-- ﾃﾞｰﾀ区分
            ' Slip-level fields come from the header log (SHL), line-level fields from the body
            ' log (SBL).
            sSql = sSql & " SHL.DATA_NO, "                 '-- ﾃﾞｰﾀNo
            sSql = sSql & " SBL.MEI_SEQ,"                  '-- 明細SEQ
            sSql = sSql & " SBL.LINE_NO, "                 '-- 行No
            sSql = sSql & " SHL.DEN_YMD, "                 '-- 伝票日付
            sSql = sSql & " SHL.DEN_NO, "                  '-- 伝票No
            sSql = sSql & " SHL.SIRSK_CD, "                '-- 仕入先CD
            ' Supplier fields come from M42_SIRSK through an inner join, so a slip whose supplier
            ' code has no master row inserts nothing.
            sSql = sSql & " SR.SIRSK_RM AS M42_SIRSK_RM, "       '-- M42_仕入先略
            sSql = sSql & " SR.BUGYO_TORISK AS M42_BUGYO_TORISK, "   '-- M42_奉行取引先
            ' The department is looked up through the header's BUKA_CD, with the same inner-join
            ' rule: no M28_BUKA row means no rows inserted.
            sSql = sSql & " BK.BUGYO_BMN AS M28_BUGYO_BMN, "      '-- M28_奉行部門
            sSql = sSql & " SHL.TEKI_NM1, "                '-- 摘要名1
            sSql = sSql & " SHL.TEKI_NM2, "                '-- 摘要名2
            ' Deletion history rows take TENSO_FL Henko (2) and LOG_FL Delete (4) and the deletion date from
            ' PI_MntYmd_Del. The log row is still found by PI_MntYmd further down, so only the
            ' stored date differs from the lookup date.
            If PI_DataKbn = enmDataKbn.Rireki_Del Then
                ' These three literals must stay in the order TENSO_FL, LOG_FL, MNT_YMD, matching
                ' the column list, because the Else branch supplies the same three columns from
                ' the header log.
                sSql = sSql & " " & CStr(FKDef.genmTensoFl.Henko) & " AS TENSO_FL, "           '-- 転送FL
                sSql = sSql & " " & CStr(FKDef.genmLogKbn.Delete) & " AS LOG_FL, "             '-- LOG_FL
                ' Single quotes are doubled so that a date string containing one still forms one
                ' SQL literal.
                sSql = sSql & " '" & Replace(PI_MntYmd_Del, "'", "''") & "' AS MNT_YMD, "                      '-- 保守日付
            Else
                ' Outside deletion history, the transfer flag, log flag and maintenance date are
                ' copied from the header log as saved.
                sSql = sSql & " SHL.TENSO_FL, "                '-- 転送FL
                sSql = sSql & " SHL.LOG_FL, "                      '-- LOG_FL
                sSql = sSql & " SHL.MNT_YMD, "                '-- 保守日付
            End If
            ' The slip kind code comes from the body row, so different lines of one slip can
            ' resolve to different account rules through C06_DENKU and C83_BUGYO.
            sSql = sSql & " SBL.DENKU_CD, "                '-- 伝票区分ｺｰﾄﾞ
            sSql = sSql & " DK.DENKU_RM, "                 '-- 伝区略
            sSql = sSql & " DK.KNG_FUGO, "                 '-- 科目付記
            ' KZ comes from a LEFT JOIN, so a line with no matching account gets an empty string
            ' here instead of NULL. The CASE expressions below still see NULL for KOZA_SYU.
            sSql = sSql & " ISNULL(KZ.BUGYO_HJO, '') AS M24_BUGYO_HJO, "                 '// 科目付記(奉行補助)
            sSql = sSql & " SBL.TEG_NO, "                  '-- 手形NO
            sSql = sSql & " SBL.TEG_YMD, "                 '-- 手形期日
            sSql = sSql & " SBL.KIN, "                     '-- 金額
            sSql = sSql & " SBL.ZEIOFF, "                  '-- 税抜き額
            sSql = sSql & " SBL.ZEI, "                     '-- 税額
            sSql = sSql & " SBL.MIHA_KIN, "                '-- 未払金額
            ' With KARI_BUN_FL = 1 the debit account follows the account kind: Toza (2) takes KMK1
            ' and Futu (1) takes KMK2. Any other kind falls back to KARI_KMK. So does a line with no
            ' account row, because a NULL KOZA_SYU matches no WHEN.
            sSql = sSql & " CASE BSM.KARI_BUN_FL "
            ' Any KARI_BUN_FL other than 1, NULL included, goes to the outer ELSE, so only the
            ' value 1 turns on the split by account kind.
            sSql = sSql & "  WHEN 1 THEN "
            sSql = sSql & "   CASE KZ.KOZA_SYU "
            sSql = sSql & "    WHEN " & CStr(genmKozaSyu.Toza) & " THEN BSM.KARI_BUN_KMK1 "
            sSql = sSql & "    WHEN " & CStr(genmKozaSyu.Futu) & " THEN BSM.KARI_BUN_KMK2 "
            sSql = sSql & "    ELSE BSM.KARI_KMK "
            sSql = sSql & "   END "
            sSql = sSql & "  ELSE BSM.KARI_KMK "
            sSql = sSql & " END AS KARI_KMK, "            '-- 借方科目
            ' The credit account follows the same rule using the KASI_ columns. It is decided
            ' independently of the debit side, so a line can be split on one side only.
            sSql = sSql & " CASE BSM.KASI_BUN_FL "
            sSql = sSql & "  WHEN 1 THEN "
            sSql = sSql & "   CASE KZ.KOZA_SYU "
            sSql = sSql & "    WHEN " & CStr(genmKozaSyu.Toza) & " THEN BSM.KASI_BUN_KMK1 "
            sSql = sSql & "    WHEN " & CStr(genmKozaSyu.Futu) & " THEN BSM.KASI_BUN_KMK2 "
            sSql = sSql & "    ELSE BSM.KASI_KMK "
            sSql = sSql & "   END "
            sSql = sSql & "  ELSE BSM.KASI_KMK "
            sSql = sSql & " END AS KASI_KMK "            '-- 貸方科目

            sSql = sSql & "FROM "
            ' The header log drives the query: every other table joins to it or to its body rows,
            ' and the WHERE clause narrows it to one saved version of one slip.
            sSql = sSql & " DR81_SHA_HD_LOG AS SHL "            '-- 支払伝票明細(ヘッダログ)
            ' Header and body rows are paired on company, data number and maintenance date, so
            ' only body rows saved with the header's maintenance date are copied.
            sSql = sSql & " INNER JOIN DR82_SHA_BD_LOG AS SBL ON "
            sSql = sSql & "  (SHL.KAISYA_CD = SBL.KAISYA_CD AND "  '-- 会社CD
            sSql = sSql & "   SHL.DATA_NO = SBL.DATA_NO AND "    '-- ﾃﾞｰﾀNo
            sSql = sSql & "   SHL.MNT_YMD = SBL.MNT_YMD) "       '-- 保守日付
            ' Inner join: a body line whose slip kind has no C06_DENKU row is left out.
            sSql = sSql & " INNER JOIN C06_DENKU AS DK ON "       '-- 伝区マスタ
            sSql = sSql & "  (SBL.KAISYA_CD = DK.KAISYA_CD AND "  '-- 会社CD
            sSql = sSql & "   SBL.DENKU_CD = DK.DENKU_CD) "      '-- 伝区ｺｰﾄﾞ
            ' C83_BUGYO is matched only on company and slip kind, with TENKI_KBN filtered in
            ' WHERE. If several rows still matched one kind, each body line would be inserted once
            ' per matching row; a kind with no row drops the line.
            sSql = sSql & " INNER JOIN C83_BUGYO AS BSM ON "      '-- 奉行マスタ
            sSql = sSql & "  (DK.KAISYA_CD = BSM.KAISYA_CD AND "  '-- 会社CD
            sSql = sSql & "   DK.DENKU_CD = BSM.DENKU_CD) "      '-- 伝区ｺｰﾄﾞ
            sSql = sSql & " INNER JOIN M42_SIRSK AS SR ON "      '-- 仕入先マスタ
            sSql = sSql & "  (SHL.KAISYA_CD = SR.KAISYA_CD AND "  '-- 会社CD
            sSql = sSql & "   SHL.SIRSK_CD = SR.SIRSK_CD) "      '-- 仕入先ｺｰﾄﾞ
            sSql = sSql & " INNER JOIN M28_BUKA AS BK ON "      '-- 部課マスタ
            sSql = sSql & "  (SHL.KAISYA_CD = BK.KAISYA_CD AND "  '-- 会社CD
            sSql = sSql & "   SHL.BUKA_CD = BK.BUKA_CD) "      '-- 部課ｺｰﾄﾞ
            ' LEFT JOIN: a line whose KOZA_CD has no M24_KOZA row is still copied, with the
            ' account columns NULL.
            sSql = sSql & " LEFT JOIN M24_KOZA AS KZ ON "        '-- 口座マスタ
            sSql = sSql & "  (SBL.KAISYA_CD = KZ.KAISYA_CD AND " '-- 会社CD
            sSql = sSql & "   SBL.KOZA_CD = KZ.KOZA_CD) "   '-- 口座CD
            sSql = sSql & "WHERE "
            ' Only lines whose slip kind is flagged for journal output are copied. Lines of other
            ' kinds in the same slip are dropped.
            sSql = sSql & " DK.SIWAKE_FL = " & CStr(FKDef.genmSiwakeFl.Ari) & " AND "  ''' 支払の仕訳のみ
            ' PI_DataNo is an Integer, so its text needs no quoting.
            sSql = sSql & " SHL.DATA_NO = " & CStr(PI_DataNo) & " AND "
            ' Together with DATA_NO, this picks one saved version of the slip; the quote doubling
            ' keeps the literal intact.
            sSql = sSql & " SHL.MNT_YMD = '" & Replace(PI_MntYmd, "'", "''") & "' AND "
            ' The module-level g_nShaTenkiKbn is read when the SQL is built, so which C83_BUGYO
            ' rows apply depends on its value at call time.
            sSql = sSql & " BSM.TENKI_KBN = " & CStr(g_nShaTenkiKbn) & " AND "
            ' The company code also comes from module state (gstrKaiCd), so the copy is limited to
            ' that one company.
            sSql = sSql & " SHL.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "               '-- 会社

            ' The whole copy is one statement. Success means only that RunSql returned Ok; no row
            ' count is checked.
            iRet = gcnnMain.RunSql(sSql, 0)
            Select Case iRet
                ' A primary key clash in WF23_SIWAKE_SHA ends here, and Exit Try leaves the result
                ' at -255.
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbCrLf
                    PO_ErrMsg = PO_ErrMsg & "(奉行仕訳ワーク(支払))"
                    Exit Try
                ' A lock conflict gets its own message, also ending with the result at -255.
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbCrLf
                    PO_ErrMsg = PO_ErrMsg & "(奉行仕訳ワーク(支払))"
                    Exit Try
                ' Ok falls through to the success assignment. Case Else catches every other code,
                ' so no unexpected result counts as success.
                Case Com01Def.Com01Err.Ok
                Case Else
                    PO_ErrMsg = "奉行仕訳ワーク(支払)の追加に失敗しました。"
                    Exit Try
            End Select

            Insert_WF23_SIWAKE_SHA_Aka = 0

        Catch ex As Exception
            ' GetFrame(0) of a trace created here is this function itself. The message therefore
            ' adds this module and method name after the exception text, and the return value
            ' stays -255.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
        End Try
    End Function

    '***************************************************************************************
    '*  関連Ｆ名  :
    '*  機能      : HBデータを元に　集計ワーク(売上)　を更新する
    '*  Prcｸﾞﾙｰﾌﾟ :
    '*  説明      :
    '**************************************************************************************/
    Private Function UpdateWkData_Uri(ByRef PI_frmSyori As FRM_COM09_001, ByRef PO_ErrMsg As String) As Integer

        ' Same -255/0 contract: 0 is set only after every call in the chosen branch has returned
        ' 0.
        UpdateWkData_Uri = -255

        Try
            PO_ErrMsg = ""


            ' g_nUriTenkiKbn selects one of two call sequences. A value matching neither Case runs
            ' no update and still returns 0.
            Select Case CInt(g_nUriTenkiKbn)
                ' Denpyo and ToriskGrp share this sequence. Each call passes a tax processing
                ' flag, a line kind (NrmLine or ZeiLine) and four SQL expression strings over
                ' ZEIOFF, ZEI or IKKATUZEI; in every call the second expression is the literal 0.
                Case genmTenkiKbn.Denpyo, genmTenkiKbn.ToriskGrp

                    '// 伝票単位
                    If Update_WF23_SIWAKE_URI(genmTaxProcFl.DenSoto, genmZeidenFl.NrmLine, "(ZEIOFF + ZEI)", "0", "ZEIOFF", "ZEI", PO_ErrMsg) <> 0 Then Exit Try
                    ' Progress adds up on the shared m_Step_SetKin: three steps of 100, two of 50
                    ' and a final 100, so PbrVal rises by 500 in either branch.
                    m_Step_SetKin.PbrVal += 100
                    PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)

                    '// 伝票明細単位
                    If Update_WF23_SIWAKE_URI(genmTaxProcFl.DenMeisaiSoto, genmZeidenFl.NrmLine, "(ZEIOFF + ZEI)", "0", "ZEIOFF", "ZEI", PO_ErrMsg) <> 0 Then Exit Try
                    m_Step_SetKin.PbrVal += 100
                    PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)

                    '// 伝票内訳単位
                    If Update_WF23_SIWAKE_URI(genmTaxProcFl.DenUti, genmZeidenFl.NrmLine, "(ZEIOFF + ZEI)", "0", "(ZEIOFF + ZEI)", "ZEI", PO_ErrMsg) <> 0 Then Exit Try
                    ' The per-breakdown step passes (ZEIOFF + ZEI) as its third expression, where
                    ' the two calls above pass ZEIOFF.
                    m_Step_SetKin.PbrVal += 100
                    PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)

                    '// 請求金額相殺処理
                    If gunyZEI_SANSYUTU = genmZeiSansyutu.Gyou Then
                        '// 行ごと
                        If Update_WF23_SIWAKE_URI(genmTaxProcFl.SeiqSoto, genmZeidenFl.NrmLine, "(ZEIOFF + ZEI)", "0", "ZEIOFF", "ZEI", PO_ErrMsg) <> 0 Then Exit Try
                        ' In line-by-line mode the invoice offset runs twice, once for normal
                        ' lines and once for tax lines; the tax-line call uses ZEI for its amount
                        ' expressions.
                        m_Step_SetKin.PbrVal += 50
                        PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)

                        If Update_WF23_SIWAKE_URI(genmTaxProcFl.SeiqSoto, genmZeidenFl.ZeiLine, "ZEI", "0", "ZEI", "ZEI", PO_ErrMsg) <> 0 Then Exit Try
                        m_Step_SetKin.PbrVal += 50
                        PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)
                    Else
                        '// 一括
                        If Update_WF23_SIWAKE_URI(genmTaxProcFl.SeiqSoto, genmZeidenFl.NrmLine, "ZEIOFF", "0", "ZEIOFF", "0", PO_ErrMsg) <> 0 Then Exit Try
                        ' In lump-sum mode the normal line uses ZEIOFF with 0 as the last
                        ' expression. The tax line then takes IKKATUZEI in place of ZEI.
                        m_Step_SetKin.PbrVal += 50
                        PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)

                        If Update_WF23_SIWAKE_URI(genmTaxProcFl.SeiqSoto, genmZeidenFl.ZeiLine, "IKKATUZEI", "0", "IKKATUZEI", "IKKATUZEI", PO_ErrMsg) <> 0 Then Exit Try
                        m_Step_SetKin.PbrVal += 50
                        PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)
                    End If

                    '// 税抜き額=0で、保存されているデータは０にする
                    If Update_WF23_SIWAKE_URI(genmTaxProcFl.Nasi, genmZeidenFl.NrmLine, "ZEIOFF", "0", "ZEIOFF", "0", PO_ErrMsg) <> 0 Then Exit Try
                    ' Runs last in both branches, with the Nasi flag and the same expressions as
                    ' the lump-sum normal line call.
                    m_Step_SetKin.PbrVal += 100
                    PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)

                ' DayGrp and Gokei run the same steps in the same order. Only the DenSoto,
                ' DenMeisaiSoto and line-by-line SeiqSoto normal line calls differ: they pass
                ' (ZEIOFF + ZEI) instead of ZEIOFF as the third expression.
                Case genmTenkiKbn.DayGrp, genmTenkiKbn.Gokei

                    '// 伝票単位
                    If Update_WF23_SIWAKE_URI(genmTaxProcFl.DenSoto, genmZeidenFl.NrmLine, "(ZEIOFF + ZEI)", "0", "(ZEIOFF + ZEI)", "ZEI", PO_ErrMsg) <> 0 Then Exit Try
                    m_Step_SetKin.PbrVal += 100
                    PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)

                    '// 伝票明細単位
                    If Update_WF23_SIWAKE_URI(genmTaxProcFl.DenMeisaiSoto, genmZeidenFl.NrmLine, "(ZEIOFF + ZEI)", "0", "(ZEIOFF + ZEI)", "ZEI", PO_ErrMsg) <> 0 Then Exit Try
                    m_Step_SetKin.PbrVal += 100
                    PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)

                    '// 伝票内訳単位
                    If Update_WF23_SIWAKE_URI(genmTaxProcFl.DenUti, genmZeidenFl.NrmLine, "(ZEIOFF + ZEI)", "0", "(ZEIOFF + ZEI)", "ZEI", PO_ErrMsg) <> 0 Then Exit Try
                    m_Step_SetKin.PbrVal += 100
                    PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)

                    '// 請求金額相殺処理
                    If gunyZEI_SANSYUTU = genmZeiSansyutu.Gyou Then
                        '// 行ごと
                        If Update_WF23_SIWAKE_URI(genmTaxProcFl.SeiqSoto, genmZeidenFl.NrmLine, "(ZEIOFF + ZEI)", "0", "(ZEIOFF + ZEI)", "ZEI", PO_ErrMsg) <> 0 Then Exit Try
                        m_Step_SetKin.PbrVal += 50
                        PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)

                        If Update_WF23_SIWAKE_URI(genmTaxProcFl.SeiqSoto, genmZeidenFl.ZeiLine, "ZEI", "0", "ZEI", "ZEI", PO_ErrMsg) <> 0 Then Exit Try
                        m_Step_SetKin.PbrVal += 50
                        PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)
                    Else
                        '// 一括
                        If Update_WF23_SIWAKE_URI(genmTaxProcFl.SeiqSoto, genmZeidenFl.NrmLine, "ZEIOFF", "0", "ZEIOFF", "0", PO_ErrMsg) <> 0 Then Exit Try
                        m_Step_SetKin.PbrVal += 50
                        PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)

                        If Update_WF23_SIWAKE_URI(genmTaxProcFl.SeiqSoto, genmZeidenFl.ZeiLine, "IKKATUZEI", "0", "IKKATUZEI", "IKKATUZEI", PO_ErrMsg) <> 0 Then Exit Try
                        m_Step_SetKin.PbrVal += 50
                        PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)
                    End If

                    '// 税抜き額=0で、保存されているデータは０にする
                    If Update_WF23_SIWAKE_URI(genmTaxProcFl.Nasi, genmZeidenFl.NrmLine, "ZEIOFF", "0", "ZEIOFF", "0", PO_ErrMsg) <> 0 Then Exit Try
                    m_Step_SetKin.PbrVal += 100
                    PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)
            End Select

            ' Reached only when the chosen branch finished every call, or when no branch matched.
            UpdateWkData_Uri = 0

        Catch ex As Exception
            ' Same error text as the insert function; the result stays -255.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
        End Try

    End Function

    '***************************************************************************************
    '*  関連Ｆ名  :
    '*  機能      : HBデータを元に　集計ワーク(支払)　を更新する
    '*  Prcｸﾞﾙｰﾌﾟ :
    '*  説明      :
    '**************************************************************************************/
    Private Function UpdateWkData_Sir(ByRef PI_frmSyori As FRM_COM09_001, ByRef PO_ErrMsg As String) As Integer

        ' Same -255/0 contract as the sales version.
        UpdateWkData_Sir = -255

        Try
            PO_ErrMsg = ""


            ' The purchase side reads g_nSirTenkiKbn, a separate variable from the sales side, so
            ' the two functions can follow different sequences in one run. Unmatched values return
            ' 0 with no updates.
            Select Case CInt(g_nSirTenkiKbn)
                ' In every Update_WF23_SIWAKE_SIR call the fourth expression is 0, where the sales
                ' side has 0 as the second expression instead.
                Case genmTenkiKbn.Denpyo, genmTenkiKbn.ToriskGrp

                    '// 伝票単位　常に通常消費税
                    If Update_WF23_SIWAKE_SIR(genmTaxProcFl.DenSoto, genmZeidenFl.NrmLine, "ZEIOFF", "ZEI", "(ZEIOFF + ZEI)", "0", PO_ErrMsg) <> 0 Then Exit Try
                    ' Unlike sales, the per-slip step is split into a normal line call and a tax
                    ' line call of 50 each. With the 100, 100, 50, 50 and 100 steps after them,
                    ' PbrVal again rises by 500.
                    m_Step_SetKin.PbrVal += 50
                    PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)

                    '// 伝票単位　常に通常消費税
                    If Update_WF23_SIWAKE_SIR(genmTaxProcFl.DenSoto, genmZeidenFl.ZeiLine, "ZEI", "ZEI", "ZEI", "0", PO_ErrMsg) <> 0 Then Exit Try
                    m_Step_SetKin.PbrVal += 50
                    PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)

                    '// 伝票明細単位　常に通常消費税
                    If Update_WF23_SIWAKE_SIR(genmTaxProcFl.DenMeisaiSoto, genmZeidenFl.NrmLine, "ZEIOFF", "ZEI", "(ZEIOFF + ZEI)", "0", PO_ErrMsg) <> 0 Then Exit Try
                    ' The per-detail step has only a normal line call, worth 100.
                    m_Step_SetKin.PbrVal += 100
                    PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)

                    '// 伝票内訳単位　常に通常消費税
                    If Update_WF23_SIWAKE_SIR(genmTaxProcFl.DenUti, genmZeidenFl.NrmLine, "(ZEIOFF + ZEI)", "ZEI", "(ZEIOFF + ZEI)", "0", PO_ErrMsg) <> 0 Then Exit Try
                    ' The per-breakdown step uses (ZEIOFF + ZEI) as the first expression, where
                    ' the DenSoto and DenMeisaiSoto normal line calls in this branch use ZEIOFF.
                    m_Step_SetKin.PbrVal += 100
                    PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)

                    '// 請求金額相殺処理
                    If gunyZEI_SANSYUTU = genmZeiSansyutu.Gyou Then
                        '// 行ごと
                        If Update_WF23_SIWAKE_SIR(genmTaxProcFl.SeiqSoto, genmZeidenFl.NrmLine, "ZEIOFF", "ZEI", "(ZEIOFF + ZEI)", "0", PO_ErrMsg) <> 0 Then Exit Try
                        ' Line-by-line offset: the normal line passes ZEIOFF, ZEI, (ZEIOFF + ZEI),
                        ' the same as the per-slip normal line call.
                        m_Step_SetKin.PbrVal += 50
                        PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)

                        If Update_WF23_SIWAKE_SIR(genmTaxProcFl.SeiqSoto, genmZeidenFl.ZeiLine, "ZEI", "ZEI", "ZEI", "0", PO_ErrMsg) <> 0 Then Exit Try
                        m_Step_SetKin.PbrVal += 50
                        PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)
                    Else
                        '// 一括
                        If Update_WF23_SIWAKE_SIR(genmTaxProcFl.SeiqSoto, genmZeidenFl.NrmLine, "ZEIOFF", "0", "ZEIOFF", "0", PO_ErrMsg) <> 0 Then Exit Try
                        ' Lump-sum offset: the normal line drops tax (ZEIOFF, 0, ZEIOFF). The tax
                        ' line below takes IKKATUZEI for its first three expressions.
                        m_Step_SetKin.PbrVal += 50
                        PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)

                        If Update_WF23_SIWAKE_SIR(genmTaxProcFl.SeiqSoto, genmZeidenFl.ZeiLine, "IKKATUZEI", "IKKATUZEI", "IKKATUZEI", "0", PO_ErrMsg) <> 0 Then Exit Try
                        m_Step_SetKin.PbrVal += 50
                        PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)
                    End If

                    '// 税抜き額=0で、保存されているデータは０にする
                    If Update_WF23_SIWAKE_SIR(genmTaxProcFl.Nasi, genmZeidenFl.NrmLine, "ZEIOFF", "0", "ZEIOFF", "0", PO_ErrMsg) <> 0 Then Exit Try
                    ' Runs last in both branches, with the Nasi flag and the same expressions as
                    ' the lump-sum normal line call.
                    m_Step_SetKin.PbrVal += 100
                    PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)

                ' DayGrp and Gokei differ from the branch above only in the DenSoto, DenMeisaiSoto
                ' and line-by-line SeiqSoto normal line calls. Their first expression becomes
                ' (ZEIOFF + ZEI) instead of ZEIOFF; the order and progress steps are the same.
                Case genmTenkiKbn.DayGrp, genmTenkiKbn.Gokei

                    '// 伝票単位　常に通常消費税
                    If Update_WF23_SIWAKE_SIR(genmTaxProcFl.DenSoto, genmZeidenFl.NrmLine, "(ZEIOFF + ZEI)", "ZEI", "(ZEIOFF + ZEI)", "0", PO_ErrMsg) <> 0 Then Exit Try
                    m_Step_SetKin.PbrVal += 50
                    PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)

                    '// 伝票単位　常に通常消費税
                    If Update_WF23_SIWAKE_SIR(genmTaxProcFl.DenSoto, genmZeidenFl.ZeiLine, "ZEI", "ZEI", "ZEI", "0", PO_ErrMsg) <> 0 Then Exit Try
                    m_Step_SetKin.PbrVal += 50
                    PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)

                    '// 伝票明細単位　常に通常消費税
                    If Update_WF23_SIWAKE_SIR(genmTaxProcFl.DenMeisaiSoto, genmZeidenFl.NrmLine, "(ZEIOFF + ZEI)", "ZEI", "(ZEIOFF + ZEI)", "0", PO_ErrMsg) <> 0 Then Exit Try
                    m_Step_SetKin.PbrVal += 100
                    PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)

                    '// 伝票内訳単位　常に通常消費税
                    If Update_WF23_SIWAKE_SIR(genmTaxProcFl.DenUti, genmZeidenFl.NrmLine, "(ZEIOFF + ZEI)", "ZEI", "(ZEIOFF + ZEI)", "0", PO_ErrMsg) <> 0 Then Exit Try
                    m_Step_SetKin.PbrVal += 100
                    PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)

                    '// 請求金額相殺処理
                    If gunyZEI_SANSYUTU = genmZeiSansyutu.Gyou Then
                        '// 行ごと
                        If Update_WF23_SIWAKE_SIR(genmTaxProcFl.SeiqSoto, genmZeidenFl.NrmLine, "(ZEIOFF + ZEI)", "ZEI", "(ZEIOFF + ZEI)", "0", PO_ErrMsg) <> 0 Then Exit Try
                        m_Step_SetKin.PbrVal += 50
                        PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)

                        If Update_WF23_SIWAKE_SIR(genmTaxProcFl.SeiqSoto, genmZeidenFl.ZeiLine, "ZEI", "ZEI", "ZEI", "0", PO_ErrMsg) <> 0 Then Exit Try
                        m_Step_SetKin.PbrVal += 50
                        PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)
                    Else
                        '// 一括
                        If Update_WF23_SIWAKE_SIR(genmTaxProcFl.SeiqSoto, genmZeidenFl.NrmLine, "ZEIOFF", "0", "ZEIOFF", "0", PO_ErrMsg) <> 0 Then Exit Try
                        m_Step_SetKin.PbrVal += 50
                        PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)

                        If Update_WF23_SIWAKE_SIR(genmTaxProcFl.SeiqSoto, genmZeidenFl.ZeiLine, "IKKATUZEI", "IKKATUZEI", "IKKATUZEI", "0", PO_ErrMsg) <> 0 Then Exit Try
                        m_Step_SetKin.PbrVal += 50
                        PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)
                    End If

                    '// 税抜き額=0で、保存されているデータは０にする
                    If Update_WF23_SIWAKE_SIR(genmTaxProcFl.Nasi, genmZeidenFl.NrmLine, "ZEIOFF", "0", "ZEIOFF", "0", PO_ErrMsg) <> 0 Then Exit Try
                    m_Step_SetKin.PbrVal += 100
                    PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)
            End Select

            ' Reached only when the chosen branch finished every call, or when no branch matched.
            UpdateWkData_Sir = 0

        Catch ex As Exception
            ' Same error text as the other functions here; the result stays -255.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
        End Try

    End Function
#End Region


End Module
