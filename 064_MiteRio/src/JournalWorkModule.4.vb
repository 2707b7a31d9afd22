' Builds and runs INSERT ... SELECT statements that fill the journal work tables WF24_SIWAKE_URI
' and WF24_SIWAKE_NYK from sales or receipt slip lines joined with the slip-type, ledger-mapping,
' customer and department masters. Insert_WF24_SIWAKE_NYK_Kuro copies current receipt slips chosen
' by the module-level output-kind and date settings. The two Aka functions copy one logged slip
' version chosen by data number and update timestamp, and stamp it with a data kind passed in by
' the caller. All three follow the same steps: build the SQL with quotes doubled inside string
' values, run it once through gcnnMain.RunSql, turn the error code into a message in PO_ErrMsg,
' and return 0 on success or -255 otherwise. Each one reads gstrKaiCd and a transfer-kind global,
' so these must be set before the call.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields
Imports FarPoint.Win
Imports FarPoint.Win.Spread

Partial Module JournalWorkModule
#Region "グローバル変数"
    '=== 更新パターン設定画面より設定
    '=== メニュー画面より設定
#End Region

#Region "内部関数"
    '==================================================================================================================
    '   関数名  :Insert_WF24_SIWAKE_URI_Aka
    '   機能    :仕訳ワーク(売上)出力用ワークテーブル(赤)への追加
    '   備考    :
    '==================================================================================================================
    Private Function Insert_WF24_SIWAKE_URI_Aka(ByVal PI_DataNo As Integer, _
                                               ByVal PI_MntYmd As String, _
                                               ByVal PI_DataKbn As enmDataKbn, _
                                               ByRef PO_ErrMsg As String, _
                                               Optional ByVal PI_MntYmd_Del As String = "") As Integer
        ' Starts as the failure code. Only the 'All End' step sets it to 0, so every early GoTo
        ' and the Catch path return -255.
        Dim RtnCd As Integer = -255
        Try
            ' Cleared first, so a caller that gets 0 never reads a message left over from an
            ' earlier call.
            PO_ErrMsg = ""
            Dim Com01Err As Com01Def.Com01Err
            '----仕訳ワーク(売上)へINSERT(赤)----
            Dim SqlCmd As String = ""
            '追加カラム
            SqlCmd = SqlCmd & "INSERT INTO WF24_SIWAKE_URI ("
            ' INSERT ... SELECT maps columns by position, not by name, so this list must match the
            ' SELECT list below one-for-one. A new column has to be added at the same spot in both
            ' lists.
            SqlCmd = SqlCmd & " DATA_KBN, "                     'データ区分
            SqlCmd = SqlCmd & " DATA_NO, "                      'データ№
            SqlCmd = SqlCmd & " MEI_SEQ,"                       '明細連番
            SqlCmd = SqlCmd & " DEN_YMD, "                      '伝票日付
            SqlCmd = SqlCmd & " DEN_NO, "                       '伝票№
            SqlCmd = SqlCmd & " TOKSK_CD, "                     '取引先コード
            SqlCmd = SqlCmd & " TAX_PROC_FL, "                  '消費税処理区分
            SqlCmd = SqlCmd & " M32_DAIJIN_HJO, "               '（明細）大臣補助科目
            SqlCmd = SqlCmd & " M28_DAIJIN_BMN, "               '（明細）大臣部門
            SqlCmd = SqlCmd & " TEKI_NM1, "                     '摘要文１
            SqlCmd = SqlCmd & " TEKI_NM2, "                     '摘要文２
            SqlCmd = SqlCmd & " KEIJO_FL, "                     '計上月
            SqlCmd = SqlCmd & " TENSO_FL, "                     '転送区分
            SqlCmd = SqlCmd & " LOG_FL, "                       'ログ区分
            SqlCmd = SqlCmd & " MNT_YMD, "                      '更新日付
            SqlCmd = SqlCmd & " DENKU_CD, "                     '伝区コード
            SqlCmd = SqlCmd & " DENKU_RM, "                     '（伝区）伝区略名
            SqlCmd = SqlCmd & " ZEIDEN_FL, "                    '対象科目(TRUE:伝票税額 FALSE:仮受消費税)
            SqlCmd = SqlCmd & " GENKAKE_FL, "                   '現金計上区分
            SqlCmd = SqlCmd & " SUR_FUGO, "                     '数量符号
            SqlCmd = SqlCmd & " TANKA_FUGO, "                   '単価符号
            SqlCmd = SqlCmd & " KNG_FUGO, "                     '金額符号
            SqlCmd = SqlCmd & " DAIJIN_ZEIKBN, "                '（伝区）課税区分
            SqlCmd = SqlCmd & " KIN, "                          '金額－勘定科目
            SqlCmd = SqlCmd & " ZEIOFF, "                       '消費税抜
            SqlCmd = SqlCmd & " ZEI, "                          '消費税
            SqlCmd = SqlCmd & " IKKATUZEI,"                     'ヘッダ一括課税計算区分
            SqlCmd = SqlCmd & " KARI_KMK, "                     '（消費税）借方勘定科目
            SqlCmd = SqlCmd & " KASI_KMK, "                     '（消費税）貸方勘定科目
            SqlCmd = SqlCmd & " KARI_ZEI_KMK, "                 '（消費税）借方消費税科目
            SqlCmd = SqlCmd & " KASI_ZEI_KMK, "                 '（消費税）貸方消費税科目
            SqlCmd = SqlCmd & " KARI_ZEI_HJO_FL, "              '（消費税）借方税補助区分
            SqlCmd = SqlCmd & " KASI_ZEI_HJO_FL "               '（消費税）貸方税補助区分
            SqlCmd = SqlCmd & ") "
            SqlCmd = SqlCmd & "SELECT "
            ' The caller's enum is written as an integer literal, so every line copied by this
            ' statement carries the same data kind.
            SqlCmd = SqlCmd & " " & CInt(PI_DataKbn) & " AS DATA_KBN, "             'データ区分
            SqlCmd = SqlCmd & " UHL.DATA_NO, "                                      'データ№
            SqlCmd = SqlCmd & " UBL.MEI_SEQ,"                                       '明細連番
            SqlCmd = SqlCmd & " UHL.DEN_YMD, "                                      '伝票日付
            SqlCmd = SqlCmd & " UHL.DEN_NO, "                                       '伝票№
            SqlCmd = SqlCmd & " UHL.TOKSK_CD, "                                     '取引先コード
            SqlCmd = SqlCmd & " UHL.TAX_PROC_FL, "                                  '消費税処理区分
            ' The auxiliary ledger code comes from the customer master and the department code
            ' from the department master, both through the INNER joins further down.
            SqlCmd = SqlCmd & " TK.DAIJIN_HJO AS M32_DAIJIN_HJO, "                  '（明細）大臣補助科目
            SqlCmd = SqlCmd & " BK.DAIJIN_BMN AS M28_DAIJIN_BMN, "                  '（明細）大臣部門
            SqlCmd = SqlCmd & " UHL.TEKI_NM1, "                                     '摘要文１
            SqlCmd = SqlCmd & " UHL.TEKI_NM2, "                                     '摘要文２
            SqlCmd = SqlCmd & " UHL.KEIJO_FL, "                                     '計上月

            ' For a deletion record, the transfer and log flags are forced to 2 and 4 (the values
            ' named in the comments), and the timestamp is replaced by PI_MntYmd_Del. The WHERE
            ' clause still finds the source rows by PI_MntYmd. Example: data number 15, logged at
            ' timestamp A and deleted at B, reads the rows saved at A and writes them with MNT_YMD
            ' B.
            If PI_DataKbn = enmDataKbn.Rireki_Del Then
                SqlCmd = SqlCmd & " " & 2 & " AS TENSO_FL, "                        '転送区分 = 2：未作成
                SqlCmd = SqlCmd & " " & 4 & " AS LOG_FL, "                          'ログ区分 = 4:自端末削除
                ' Single quotes are doubled so the timestamp stays inside its SQL string literal.
                SqlCmd = SqlCmd & " '" & Replace(PI_MntYmd_Del, "'", "''") & "' AS MNT_YMD, "           '更新日付
            Else
                ' Any other data kind keeps the log row's own transfer flag, log flag and
                ' timestamp.
                SqlCmd = SqlCmd & " UHL.TENSO_FL, "                                 '転送区分
                SqlCmd = SqlCmd & " UHL.LOG_FL, "                                   'ログ区分
                SqlCmd = SqlCmd & " UHL.MNT_YMD, "                                  '更新日付
            End If

            SqlCmd = SqlCmd & " UBL.DENKU_CD, "                                     '伝区コード
            SqlCmd = SqlCmd & " DK.DENKU_RM, "                                      '（伝区）伝区略名
            SqlCmd = SqlCmd & " DK.ZEIDEN_FL, "                                     '対象科目
            SqlCmd = SqlCmd & " DK.GENKAKE_FL, "                                    '現金計上区分
            SqlCmd = SqlCmd & " DK.SUR_FUGO, "                                      '数量符号
            SqlCmd = SqlCmd & " DK.TANKA_FUGO, "                                    '単価符号
            SqlCmd = SqlCmd & " DK.KNG_FUGO, "                                      '金額符号
            ' KH is a LEFT JOIN, so a line whose KAZEI_CD has no tax master row is still copied.
            ' Its tax kind becomes a single space instead of NULL.
            SqlCmd = SqlCmd & " ISNULL(KH.DAIJIN_ZEIKBN, ' ') AS DAIJIN_ZEIKBN, "   '（伝区）課税区分
            SqlCmd = SqlCmd & " UBL.KIN, "                                          '金額－勘定科目
            SqlCmd = SqlCmd & " UBL.ZEIOFF, "                                       '消費税抜
            SqlCmd = SqlCmd & " UBL.ZEI, "                                          '消費税
            SqlCmd = SqlCmd & " UBL.IKKATUZEI, "                                    'ヘッダ一括課税計算区分
            SqlCmd = SqlCmd & " DSM.KARI_KMK, "                                     '（消費税）借方勘定科目
            SqlCmd = SqlCmd & " DSM.KASI_KMK, "                                     '（消費税）貸方勘定科目
            ' The tax debit and credit account columns take the same DSM.KARI_KMK and DSM.KASI_KMK
            ' values as the plain account columns, so each written row holds equal values in both
            ' pairs.
            SqlCmd = SqlCmd & " DSM.KARI_KMK AS KARI_ZEI_KMK, "                     '（消費税）借方消費税科目
            SqlCmd = SqlCmd & " DSM.KASI_KMK AS KASI_ZEI_KMK, "                     '（消費税）貸方消費税科目
            ' Both tax auxiliary flags are the constant 1 on every row this statement writes.
            SqlCmd = SqlCmd & " 1 AS KARI_ZEI_HJO_FL, "                             '（消費税）借方税補助区分
            SqlCmd = SqlCmd & " 1 AS KASI_ZEI_HJO_FL "                              '（消費税）貸方税補助区分

            SqlCmd = SqlCmd & "FROM "
            ' The log header and body are joined on MNT_YMD as well as on company and data number.
            ' One saved header version therefore pairs only with the body lines saved under the
            ' same update timestamp.
            SqlCmd = SqlCmd & " DR11_URI_HD_LOG AS UHL "
            SqlCmd = SqlCmd & " INNER JOIN DR12_URI_BD_LOG AS UBL ON "
            SqlCmd = SqlCmd & "  (UHL.KAISYA_CD = UBL.KAISYA_CD AND "
            SqlCmd = SqlCmd & "   UHL.DATA_NO = UBL.DATA_NO AND "
            SqlCmd = SqlCmd & "   UHL.MNT_YMD = UBL.MNT_YMD) "
            ' The slip-type, ledger-mapping, customer and department joins are INNER. A line
            ' missing any of those master rows is left out without error instead of being copied
            ' with blanks.
            SqlCmd = SqlCmd & " INNER JOIN C06_DENKU AS DK ON "
            SqlCmd = SqlCmd & "  (UBL.KAISYA_CD = DK.KAISYA_CD AND "
            SqlCmd = SqlCmd & "   UBL.DENKU_CD = DK.DENKU_CD) "
            SqlCmd = SqlCmd & " LEFT JOIN M01_KAZEI_HD AS KH ON "
            SqlCmd = SqlCmd & "  (UBL.KAZEI_CD = KH.KAZEI) "
            ' C84_DAIJIN is matched here by company and slip type only. The TENKI_KBN condition in
            ' WHERE narrows it to one transfer kind, and if a slip type had several rows for that
            ' kind, each line would be copied once per row.
            SqlCmd = SqlCmd & " INNER JOIN C84_DAIJIN AS DSM ON "
            SqlCmd = SqlCmd & "  (DK.KAISYA_CD = DSM.KAISYA_CD AND "
            SqlCmd = SqlCmd & "   DK.DENKU_CD = DSM.DENKU_CD) "
            SqlCmd = SqlCmd & " INNER JOIN M32_TOKSK AS TK ON "
            SqlCmd = SqlCmd & "  (UHL.KAISYA_CD = TK.KAISYA_CD AND "
            SqlCmd = SqlCmd & "   UHL.TOKSK_CD = TK.TOKSK_CD) "
            SqlCmd = SqlCmd & " INNER JOIN M28_BUKA AS BK ON "
            SqlCmd = SqlCmd & "  (UHL.KAISYA_CD = BK.KAISYA_CD AND "
            SqlCmd = SqlCmd & "   UHL.BUKA_CD = BK.BUKA_CD) "

            SqlCmd = SqlCmd & "WHERE "
            ' Only slip types whose SIWAKE_FL equals 1 produce journal work lines.
            SqlCmd = SqlCmd & " DK.SIWAKE_FL = " & 1 & " AND "
            ' PI_DataNo is an Integer, so it is added as a bare number without quotes.
            SqlCmd = SqlCmd & " UHL.DATA_NO = " & PI_DataNo & " AND "               'データ№
            SqlCmd = SqlCmd & " UHL.MNT_YMD = '" & Replace(PI_MntYmd, "'", "''") & "' AND "             '更新日付
            ' g_nUriTenkiKbn picks the sales transfer kind. It is read when the function runs, so
            ' it must already be set by then.
            SqlCmd = SqlCmd & " DSM.TENKI_KBN = " & CInt(g_nUriTenkiKbn) & " AND "  '転記区分
            ' The company condition comes last and has no trailing AND, which closes the WHERE
            ' clause.
            SqlCmd = SqlCmd & " UHL.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "               '会社コード

            ' The whole copy runs as one statement. The number of rows inserted is whatever the
            ' joins and filters match, which may be none.
            Com01Err = gcnnMain.RunSql(SqlCmd, 0)

            ' Only 0 counts as success. Every other code sets a message and jumps past the RtnCd =
            ' 0 step.
            Select Case Com01Err
                Case 0
                    '切り分けOK
                Case Com01Def.Com01Err.PrKeyErr
                    '切り分けOK
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & _
                                vbCrLf & "(大臣仕訳ワーク(売上))"
                    ' GoTo leaves the Try block and goes straight to SubEnd, so RtnCd stays -255.
                    GoTo SubEnd
                ' The lock case gets its own message, which tells the user another session or this
                ' one is still processing.
                Case Com01Def.Com01Err.LockErr
                    '切り分けOK
                    '入力制御中
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & _
                                vbCrLf & "(大臣仕訳ワーク(売上))"
                    GoTo SubEnd
                ' Any other error code, including codes not named here, gets a general failure
                ' message.
                Case Else
                    '切り分けOK
                    PO_ErrMsg = "大臣仕訳ワーク(売上)の追加に失敗しました。"
                    GoTo SubEnd
            End Select

            'All End
            RtnCd = 0
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method itself. The message therefore ends with
            ' the module type and method name, which shows which insert function failed.
            Dim sf As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        End Try
' The error GoTo paths, the Catch path and normal completion all end here. Assigning to the
' function name sets the value returned.
SubEnd:
        Insert_WF24_SIWAKE_URI_Aka = RtnCd

    End Function
    '==================================================================================================================
    '   関数名  :Insert_WF24_SIWAKE_NYK_Kuro
    '   機能    :仕訳ワーク(入金)出力用ワークテーブル(黒)への追加
    '   備考    :
    '==================================================================================================================
    Private Function Insert_WF24_SIWAKE_NYK_Kuro(ByRef PO_ErrMsg As String) As Integer
        ' Same failure-first return code as the other insert functions: only a clean run replaces
        ' -255 with 0.
        Dim RtnCd As Integer = -255
        Try
            PO_ErrMsg = ""
            Dim Com01Err As Com01Def.Com01Err
            '----仕訳ワーク(入金)へINSERT(黒)----
            Dim SqlCmd As String = ""
            '追加カラム
            SqlCmd = SqlCmd & "INSERT INTO WF24_SIWAKE_NYK ("
            ' The same positional rule applies: each column here lines up with the SELECT
            ' expression in the same place.
            SqlCmd = SqlCmd & " DATA_KBN, "                     'データ区分
            SqlCmd = SqlCmd & " DATA_NO, "                      'データ№
            SqlCmd = SqlCmd & " MEI_SEQ,"                       '明細連番
            SqlCmd = SqlCmd & " DEN_YMD, "                      '伝票日付
            SqlCmd = SqlCmd & " DEN_NO, "                       '伝票№
            SqlCmd = SqlCmd & " TOKSK_CD, "                     '取引先コード
            SqlCmd = SqlCmd & " M32_DAIJIN_HJO, "               '（取引先）大臣補助科目
            SqlCmd = SqlCmd & " M32_TOKSK_RM, "                 '（取引先）取引先略名
            SqlCmd = SqlCmd & " M28_DAIJIN_BMN, "               '（明細）大臣部門
            SqlCmd = SqlCmd & " TEKI_NM1, "                     '摘要文１
            SqlCmd = SqlCmd & " TEKI_NM2, "                     '摘要文２
            SqlCmd = SqlCmd & " TENSO_FL, "                     '転送区分
            SqlCmd = SqlCmd & " LOG_FL, "                       'ログ区分
            SqlCmd = SqlCmd & " MNT_YMD, "                      '更新日付
            SqlCmd = SqlCmd & " DENKU_CD, "                     '伝区コード
            SqlCmd = SqlCmd & " DENKU_RM, "                     '（伝区）伝区略名
            SqlCmd = SqlCmd & " KNG_FUGO, "                     '金額符号
            SqlCmd = SqlCmd & " M24_DAIJIN_HJO, "               '（口座）大臣補助科目
            SqlCmd = SqlCmd & " M24_BANK_KM, "                  '（口座）銀行科目
            SqlCmd = SqlCmd & " TEG_NO, "                       '手形NO
            SqlCmd = SqlCmd & " TEG_YMD, "                      '手形日付
            SqlCmd = SqlCmd & " KIN, "                          '金額－勘定科目
            SqlCmd = SqlCmd & " ZEIOFF, "                       '消費税抜
            SqlCmd = SqlCmd & " ZEI, "                          '消費税
            SqlCmd = SqlCmd & " KARI_KMK, "                     '勘定科目 referはあるがメンテナンスはない？
            SqlCmd = SqlCmd & " KASI_KMK "                      '勘定科目 referはあるがメンテナンスはない？
            SqlCmd = SqlCmd & ") "
            SqlCmd = SqlCmd & "SELECT "
            ' Current slips are always written with data kind 0 and log kind 0. In the Aka
            ' functions, by contrast, the data kind comes from the caller and the log kind from
            ' the log row.
            SqlCmd = SqlCmd & " " & 0 & " AS DATA_KBN, "                            'データ区分
            SqlCmd = SqlCmd & " NH.DATA_NO, "                                       'データ№
            SqlCmd = SqlCmd & " NB.MEI_SEQ,"                                        '明細連番
            SqlCmd = SqlCmd & " NH.DEN_YMD, "                                       '伝票日付
            SqlCmd = SqlCmd & " NH.DEN_NO, "                                        '伝票№
            SqlCmd = SqlCmd & " NH.TOKSK_CD, "                                      '取引先コード
            SqlCmd = SqlCmd & " TK.DAIJIN_HJO AS M32_DAIJIN_HJO, "                  '（取引先）大臣補助科目
            SqlCmd = SqlCmd & " TK.TOKSK_RM AS M32_TOKSK_RM, "                      '（取引先）取引先略名
            SqlCmd = SqlCmd & " BK.DAIJIN_BMN AS M28_DAIJIN_BMN, "                  '（明細）大臣部門
            SqlCmd = SqlCmd & " NH.TEKI_NM1, "                                      '摘要文１
            SqlCmd = SqlCmd & " NH.TEKI_NM2, "                                      '摘要文２
            SqlCmd = SqlCmd & " NH.TENSO_FL, "                                      '転送区分
            SqlCmd = SqlCmd & " " & 0 & " AS LOG_FL, "                              'ログ区分 = 0:増減（入金ヘッダログなし）
            SqlCmd = SqlCmd & " NH.MNT_YMD, "                                       '更新日付
            SqlCmd = SqlCmd & " NB.DENKU_CD, "                                      '伝区コード
            SqlCmd = SqlCmd & " DK.DENKU_RM, "                                      '（伝区）伝区略名
            SqlCmd = SqlCmd & " DK.KNG_FUGO, "                                      '金額符号
            ' KZ is a LEFT JOIN, so a line with no bank account row still comes through, with
            ' blank auxiliary and bank account columns.
            SqlCmd = SqlCmd & " ISNULL(KZ.DAIJIN_HJO, '') AS M24_DAIJIN_HJO, "      '（口座）大臣補助科目
            SqlCmd = SqlCmd & " ISNULL(KZ.BANK_KM, '') AS M24_BANK_KM, "            '（口座）銀行科目
            SqlCmd = SqlCmd & " NB.TEG_NO, "                                        '手形NO
            SqlCmd = SqlCmd & " NB.TEG_YMD, "                                       '手形日付
            SqlCmd = SqlCmd & " NB.KIN, "                                           '金額－勘定科目
            SqlCmd = SqlCmd & " NB.ZEIOFF, "                                        '消費税抜
            SqlCmd = SqlCmd & " NB.ZEI, "                                           '消費税
            ' The debit account is picked per line. When DSM.KARI_BUN_FL is 1, account type 2
            ' (ordinary) gives KARI_BUN_KMK1, type 1 (current) gives KARI_BUN_KMK2, and any other
            ' type falls back to KARI_KMK. Any other flag value always gives KARI_KMK. Example:
            ' flag 1 with no matching account row makes KOZA_SYU NULL, which matches neither WHEN,
            ' so KARI_KMK is written.
            SqlCmd = SqlCmd & " CASE DSM.KARI_BUN_FL "
            SqlCmd = SqlCmd & "  WHEN 1 THEN "
            SqlCmd = SqlCmd & "   CASE KZ.KOZA_SYU "
            SqlCmd = SqlCmd & "    WHEN " & 2 & " THEN DSM.KARI_BUN_KMK1 "            '口座種類：普通
            SqlCmd = SqlCmd & "    WHEN " & 1 & " THEN DSM.KARI_BUN_KMK2 "            '口座種類：当座
            SqlCmd = SqlCmd & "    ELSE DSM.KARI_KMK "
            SqlCmd = SqlCmd & "   END "
            SqlCmd = SqlCmd & "  ELSE DSM.KARI_KMK "
            SqlCmd = SqlCmd & " END AS KARI_KMK, "                              '勘定科目 referはあるがメンテナンスはない？
            SqlCmd = SqlCmd & " DSM.KASI_KMK "                                  '勘定科目 referはあるがメンテナンスはない？

            SqlCmd = SqlCmd & "FROM "
            ' Reads the current receipt tables, not the logs, so header and body are paired by
            ' company and data number without any timestamp.
            SqlCmd = SqlCmd & " D71_NYUKN_HD AS NH "
            SqlCmd = SqlCmd & " INNER JOIN D72_NYUKN_BD AS NB ON "
            SqlCmd = SqlCmd & "  (NH.KAISYA_CD = NB.KAISYA_CD AND "
            SqlCmd = SqlCmd & "   NH.DATA_NO = NB.DATA_NO) "
            SqlCmd = SqlCmd & " INNER JOIN C06_DENKU AS DK ON "
            SqlCmd = SqlCmd & "  (NB.KAISYA_CD = DK.KAISYA_CD AND "
            SqlCmd = SqlCmd & "   NB.DENKU_CD = DK.DENKU_CD) "
            SqlCmd = SqlCmd & " INNER JOIN C84_DAIJIN AS DSM ON "
            SqlCmd = SqlCmd & "  (DK.KAISYA_CD = DSM.KAISYA_CD AND "
            SqlCmd = SqlCmd & "   DK.DENKU_CD = DSM.DENKU_CD) "
            SqlCmd = SqlCmd & " INNER JOIN M32_TOKSK AS TK ON "
            SqlCmd = SqlCmd & "  (NH.KAISYA_CD = TK.KAISYA_CD AND "
            SqlCmd = SqlCmd & "   NH.TOKSK_CD = TK.TOKSK_CD) "
            SqlCmd = SqlCmd & " INNER JOIN M28_BUKA AS BK ON "
            SqlCmd = SqlCmd & "  (NH.KAISYA_CD = BK.KAISYA_CD AND "
            SqlCmd = SqlCmd & "   NH.BUKA_CD = BK.BUKA_CD) "
            SqlCmd = SqlCmd & " LEFT JOIN M24_KOZA AS KZ ON "
            SqlCmd = SqlCmd & "  (NB.KAISYA_CD = KZ.KAISYA_CD AND "
            SqlCmd = SqlCmd & "   NB.KOZA_CD = KZ.KOZA_CD) "
            SqlCmd = SqlCmd & "WHERE "
            ' Every condition added after this ends with AND, and the transfer-kind and company
            ' conditions close the clause, so the optional parts can be left out without a
            ' dangling AND. The output kind Sumi keeps only TENSO_FL = 1; any other setting keeps
            ' TENSO_FL <> 1. A NULL TENSO_FL matches neither.
            SqlCmd = SqlCmd & " DK.SIWAKE_FL = " & 1 & " AND "
            'select条件「出力区分」
            If g_nOutKbn = genmOutKbn.Sumi Then
                '出力区分：処理済のみ出力
                SqlCmd = SqlCmd & " NH.TENSO_FL = " & 1 & " AND "          '転送区分
            Else
                '出力区分：未処理のみ出力
                SqlCmd = SqlCmd & " NH.TENSO_FL <> " & 1 & " AND "         '転送区分
            End If
            'select条件「締め日付条件」
            If g_nSyutuKjn = 0 Then
                'select条件「伝票日付 FROM～TO」
                If VoucherDateFrom.Trim <> "" Then
                    '開始日付入力済の場合
                    SqlCmd = SqlCmd & " NH.DEN_YMD >= '" & Replace(VoucherDateFrom, "'", "''") & "' AND "
                End If
                ' An end date, when given, adds an inclusive upper bound. Either bound may be
                ' blank, and with both blank no slip-date filter is applied.
                If VoucherDateTo.Trim <> "" Then
                    '終了日付入力済の場合
                    SqlCmd = SqlCmd & " NH.DEN_YMD <= '" & Replace(VoucherDateTo, "'", "''") & "' AND "
                End If
            Else
                ' When the cut-off mode is not 0, only VoucherDateFrom is used and VoucherDateTo
                ' is ignored. If VoucherDateFrom is blank, no date filter is added at all.
                If VoucherDateFrom.Trim <> "" Then
                    ' The start date is converted by Com06_DDto99 and compared for equality
                    ' against SIME_YMD, not used as a range bound.
                    SqlCmd = SqlCmd & " NH.SIME_YMD = '" & Replace(Com06_DDto99(VoucherDateFrom), "'", "''") & "' AND "         '締日付（日付部のみ）
                End If
            End If
            ' g_nNykTenkiKbn picks the receipt transfer kind and is read when the function runs.
            ' The Aka receipt function uses the same global.
            SqlCmd = SqlCmd & " DSM.TENKI_KBN = " & CInt(g_nNykTenkiKbn) & " AND "      '転記区分
            ' Quotes in the company code are doubled, and this last condition has no trailing AND.
            SqlCmd = SqlCmd & " NH.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "                    '会社コード

            ' The statement runs once, so the result is either the whole matched set copied or an
            ' error code handled below.
            Com01Err = gcnnMain.RunSql(SqlCmd, 0)

            ' Same error mapping as the sales function, except the messages name the receipt work
            ' table.
            Select Case Com01Err
                Case 0
                    '切り分けOK
                Case Com01Def.Com01Err.PrKeyErr
                    '切り分けOK
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & _
                                vbCrLf & "(大臣仕訳ワーク(入金))"
                    ' Jumps to SubEnd with RtnCd still -255.
                    GoTo SubEnd
                Case Com01Def.Com01Err.LockErr
                    '切り分けOK
                    '入力制御中
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & _
                                vbCrLf & "(大臣仕訳ワーク(入金))"
                    ' The lock case returns -255 with its own message.
                    GoTo SubEnd
                Case Else
                    '切り分けOK
                    PO_ErrMsg = "大臣仕訳ワーク(入金)の追加に失敗しました。"
                    ' Any unnamed error code also returns -255.
                    GoTo SubEnd
            End Select

            'All End
            RtnCd = 0
        Catch ex As Exception
            ' Adds the module type and method name to the exception text, as in the other insert
            ' functions.
            Dim sf As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        End Try
' All paths end here and return RtnCd.
SubEnd:
        Insert_WF24_SIWAKE_NYK_Kuro = RtnCd

    End Function
    '==================================================================================================================
    '   関数名  :Insert_WF24_SIWAKE_NYK_Aka
    '   機能    :仕訳ワーク(入金)出力用ワークテーブル(赤)への追加
    '   備考    :
    '==================================================================================================================
    Private Function Insert_WF24_SIWAKE_NYK_Aka(ByVal PI_DataNo As Integer, _
                                                ByVal PI_MntYmd As String, _
                                                ByVal PI_DataKbn As enmDataKbn, _
                                                ByRef PO_ErrMsg As String, _
                                                Optional ByVal PI_MntYmd_Del As String = "") As Integer
        ' Starts as the failure code, as in the other two insert functions.
        Dim RtnCd As Integer = -255
        Try
            PO_ErrMsg = ""
            Dim Com01Err As Com01Def.Com01Err
            '----仕訳ワーク(入金)へINSERT(赤)----
            Dim SqlCmd As String = ""
            '追加カラム
            SqlCmd = SqlCmd & "INSERT INTO WF24_SIWAKE_NYK ("
            ' These columns match the Kuro receipt insert. Both functions therefore write the same
            ' shape of row, and only the source tables and filters differ.
            SqlCmd = SqlCmd & " DATA_KBN, "                     'データ区分
            SqlCmd = SqlCmd & " DATA_NO, "                      'データ№
            SqlCmd = SqlCmd & " MEI_SEQ,"                       '明細連番
            SqlCmd = SqlCmd & " DEN_YMD, "                      '伝票日付
            SqlCmd = SqlCmd & " DEN_NO, "                       '伝票№
            SqlCmd = SqlCmd & " TOKSK_CD, "                     '取引先コード
            SqlCmd = SqlCmd & " M32_DAIJIN_HJO, "               '（取引先）大臣補助科目
            SqlCmd = SqlCmd & " M32_TOKSK_RM, "                 '（取引先）取引先略名
            SqlCmd = SqlCmd & " M28_DAIJIN_BMN, "               '（明細）大臣部門
            SqlCmd = SqlCmd & " TEKI_NM1, "                     '摘要文１
            SqlCmd = SqlCmd & " TEKI_NM2, "                     '摘要文２
            SqlCmd = SqlCmd & " TENSO_FL, "                     '転送区分
            SqlCmd = SqlCmd & " LOG_FL, "                       'ログ区分
            SqlCmd = SqlCmd & " MNT_YMD, "                      '更新日付
            SqlCmd = SqlCmd & " DENKU_CD, "                     '伝区コード
            SqlCmd = SqlCmd & " DENKU_RM, "                     '（伝区）伝区略名
            SqlCmd = SqlCmd & " KNG_FUGO, "                     '金額符号
            SqlCmd = SqlCmd & " M24_DAIJIN_HJO, "               '（口座）大臣補助科目
            SqlCmd = SqlCmd & " M24_BANK_KM, "                  '（口座）銀行科目
            SqlCmd = SqlCmd & " TEG_NO, "                       '手形NO
            SqlCmd = SqlCmd & " TEG_YMD, "                      '手形日付
            SqlCmd = SqlCmd & " KIN, "                          '金額－勘定科目
            SqlCmd = SqlCmd & " ZEIOFF, "                       '消費税抜
            SqlCmd = SqlCmd & " ZEI, "                          '消費税
            SqlCmd = SqlCmd & " KARI_KMK, "                     '勘定科目 referはあるがメンテナンスはない？
            SqlCmd = SqlCmd & " KASI_KMK "                      '勘定科目 referはあるがメンテナンスはない？
            SqlCmd = SqlCmd & ") "
            SqlCmd = SqlCmd & "SELECT "
            ' The data kind comes from the caller, unlike the fixed 0 used for current slips.
            SqlCmd = SqlCmd & " " & CInt(PI_DataKbn) & " AS DATA_KBN, "             'データ区分
            SqlCmd = SqlCmd & " NHL.DATA_NO, "                                      'データ№
            SqlCmd = SqlCmd & " NBL.MEI_SEQ,"                                       '明細連番
            SqlCmd = SqlCmd & " NHL.DEN_YMD, "                                      '伝票日付
            SqlCmd = SqlCmd & " NHL.DEN_NO, "                                       '伝票№
            SqlCmd = SqlCmd & " NHL.TOKSK_CD, "                                     '取引先コード
            SqlCmd = SqlCmd & " TK.DAIJIN_HJO AS M32_DAIJIN_HJO, "                  '（取引先）大臣補助科目
            SqlCmd = SqlCmd & " TK.TOKSK_RM AS M32_TOKSK_RM, "                      '（取引先）取引先略名
            SqlCmd = SqlCmd & " BK.DAIJIN_BMN AS M28_DAIJIN_BMN, "                  '（明細）大臣部門
            SqlCmd = SqlCmd & " NHL.TEKI_NM1, "                                     '摘要文１
            SqlCmd = SqlCmd & " NHL.TEKI_NM2, "                                     '摘要文２

            ' Same deletion stamping as the sales Aka function: flags forced to 2 and 4, and the
            ' timestamp taken from PI_MntYmd_Del. The source rows are still selected by PI_MntYmd.
            If PI_DataKbn = enmDataKbn.Rireki_Del Then
                SqlCmd = SqlCmd & " " & 2 & " AS TENSO_FL, "                        '転送区分 = 2：未作成
                SqlCmd = SqlCmd & " " & 4 & " AS LOG_FL, "                          'ログ区分 = 4:自端末削除
                SqlCmd = SqlCmd & " '" & Replace(PI_MntYmd_Del, "'", "''") & "' AS MNT_YMD, "           '更新日付
            Else
                ' For any other data kind, the log row's own flags and timestamp are copied
                ' unchanged.
                SqlCmd = SqlCmd & " NHL.TENSO_FL, "                                 '転送区分
                SqlCmd = SqlCmd & " NHL.LOG_FL, "                                   'ログ区分
                SqlCmd = SqlCmd & " NHL.MNT_YMD, "                                  '更新日付
            End If

            SqlCmd = SqlCmd & " NBL.DENKU_CD, "                                     '伝区コード
            SqlCmd = SqlCmd & " DK.DENKU_RM, "                                      '（伝区）伝区略名
            SqlCmd = SqlCmd & " DK.KNG_FUGO, "                                      '金額符号
            ' The LEFT JOIN on the account master keeps lines without an account row and fills
            ' their account columns with blanks.
            SqlCmd = SqlCmd & " ISNULL(KZ.DAIJIN_HJO, '') AS M24_DAIJIN_HJO, "      '（口座）大臣補助科目
            SqlCmd = SqlCmd & " ISNULL(KZ.BANK_KM, '') AS M24_BANK_KM, "            '（口座）銀行科目
            SqlCmd = SqlCmd & " NBL.TEG_NO, "                                       '手形№
            SqlCmd = SqlCmd & " NBL.TEG_YMD, "                                      '手形日付
            SqlCmd = SqlCmd & " NBL.KIN, "                                          '金額－勘定科目
            SqlCmd = SqlCmd & " NBL.ZEIOFF, "                                       '消費税抜
            SqlCmd = SqlCmd & " NBL.ZEI, "                                          '消費税
            ' Same debit-account choice as the Kuro insert: the split accounts are used only when
            ' KARI_BUN_FL is 1 and the account type is 2 or 1.
            SqlCmd = SqlCmd & " CASE DSM.KARI_BUN_FL "
            SqlCmd = SqlCmd & "  WHEN 1 THEN "
            SqlCmd = SqlCmd & "   CASE KZ.KOZA_SYU "
            SqlCmd = SqlCmd & "    WHEN " & 2 & " THEN DSM.KARI_BUN_KMK1 "            '口座種類：普通
            SqlCmd = SqlCmd & "    WHEN " & 1 & " THEN DSM.KARI_BUN_KMK2 "            '口座種類：当座
            SqlCmd = SqlCmd & "    ELSE DSM.KARI_KMK "
            SqlCmd = SqlCmd & "   END "
            SqlCmd = SqlCmd & "  ELSE DSM.KARI_KMK "
            SqlCmd = SqlCmd & " END AS KARI_KMK, "                              '勘定科目 referはあるがメンテナンスはない？
            SqlCmd = SqlCmd & " DSM.KASI_KMK "                                  '勘定科目 referはあるがメンテナンスはない？
            SqlCmd = SqlCmd & "FROM "
            ' Reads the receipt log tables, where header and body are also paired on MNT_YMD, so
            ' only lines saved with the same header version are copied.
            SqlCmd = SqlCmd & " DR71_NYUKN_HD_LOG AS NHL "
            SqlCmd = SqlCmd & " INNER JOIN DR72_NYUKN_BD_LOG AS NBL ON "
            SqlCmd = SqlCmd & "  (NHL.KAISYA_CD = NBL.KAISYA_CD AND "
            SqlCmd = SqlCmd & "   NHL.DATA_NO = NBL.DATA_NO AND "
            SqlCmd = SqlCmd & "   NHL.MNT_YMD = NBL.MNT_YMD) "
            SqlCmd = SqlCmd & " INNER JOIN C06_DENKU AS DK ON "
            SqlCmd = SqlCmd & "  (NBL.KAISYA_CD = DK.KAISYA_CD AND "
            SqlCmd = SqlCmd & "   NBL.DENKU_CD = DK.DENKU_CD) "
            SqlCmd = SqlCmd & " INNER JOIN C84_DAIJIN AS DSM ON "
            SqlCmd = SqlCmd & "  (DK.KAISYA_CD = DSM.KAISYA_CD AND "
            SqlCmd = SqlCmd & "   DK.DENKU_CD = DSM.DENKU_CD) "
            SqlCmd = SqlCmd & " INNER JOIN M32_TOKSK AS TK ON "
            SqlCmd = SqlCmd & "  (NHL.KAISYA_CD = TK.KAISYA_CD AND "
            SqlCmd = SqlCmd & "   NHL.TOKSK_CD = TK.TOKSK_CD) "
            SqlCmd = SqlCmd & " INNER JOIN M28_BUKA AS BK ON "
            SqlCmd = SqlCmd & "  (NHL.KAISYA_CD = BK.KAISYA_CD AND "
            SqlCmd = SqlCmd & "   NHL.BUKA_CD = BK.BUKA_CD) "
            ' The account master is matched by company and account code from the body log line,
            ' not from the header.
            SqlCmd = SqlCmd & " LEFT JOIN M24_KOZA AS KZ ON "
            SqlCmd = SqlCmd & "  (NBL.KAISYA_CD = KZ.KAISYA_CD AND "
            SqlCmd = SqlCmd & "   NBL.KOZA_CD = KZ.KOZA_CD) "
            SqlCmd = SqlCmd & "WHERE "
            SqlCmd = SqlCmd & " DK.SIWAKE_FL = " & 1 & " AND "
            ' This function does not use the output-kind and date globals. The slip is found by
            ' data number and update timestamp alone, plus the slip-type, transfer-kind and
            ' company conditions.
            SqlCmd = SqlCmd & " NHL.DATA_NO = " & PI_DataNo & " AND "               'データ№
            SqlCmd = SqlCmd & " NHL.MNT_YMD = '" & Replace(PI_MntYmd, "'", "''") & "' AND "             '更新日付
            SqlCmd = SqlCmd & " DSM.TENKI_KBN = " & CInt(g_nNykTenkiKbn) & " AND "  '転記区分
            ' The company code is quoted with doubled quotes and closes the WHERE clause.
            SqlCmd = SqlCmd & " NHL.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "               '会社コード

            ' Runs the single INSERT ... SELECT. The rows copied are those of one logged version
            ' of one receipt slip.
            Com01Err = gcnnMain.RunSql(SqlCmd, 0)

            ' Only 0 leads to the success step. All other codes set a receipt-table message and
            ' return -255.
            Select Case Com01Err
                Case 0
                    '切り分けOK
                Case Com01Def.Com01Err.PrKeyErr
                    '切り分けOK
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & _
                                vbCrLf & "(大臣仕訳ワーク(入金))"
                    ' The primary-key case jumps out of the Try block with RtnCd still -255.
                    GoTo SubEnd
                Case Com01Def.Com01Err.LockErr
                    '切り分けOK
                    '入力制御中
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & _
                                vbCrLf & "(大臣仕訳ワーク(入金))"
                    ' The lock case returns -255 with its own message.
                    GoTo SubEnd
                Case Else
                    '切り分けOK
                    PO_ErrMsg = "大臣仕訳ワーク(入金)の追加に失敗しました。"
                    ' Any other code also returns -255.
                    GoTo SubEnd
            End Select

            'All End
            RtnCd = 0
        Catch ex As Exception
            ' Frame 0 names this method, so the message shows it was the Aka receipt insert that
            ' threw.
            Dim sf As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        End Try
' Every path arrives here, and the function returns RtnCd: 0 only after a clean run.
SubEnd:
        Insert_WF24_SIWAKE_NYK_Aka = RtnCd

    End Function

#End Region

End Module
