' Builds journal work rows for a payment log entry, and then runs a fixed series of sales work
' updates with a progress report after each group. Insert_WF24_SIWAKE_SHA_Aka does one
' INSERT…SELECT that reads the payment log header and body for a given data number and change
' date, joins them to master tables and writes one WF24_SIWAKE_SHA row per body line.
' UpdateWkData_Uri first reads credit accounts for g_nUriTenkiKbn. It then calls
' Update_WF24_SIWAKE_URI in an order chosen by g_nUriTenkiKbn and gunyZEI_SANSYUTU, adding to the
' shared m_Step_SetKin counter and redrawing the form's progress after each group. Both functions
' start at -255, return 0 only after the last step succeeds, and report problems through
' PO_ErrMsg.
Option Strict Off

Imports System.Data.SqlClient
Imports MiteRio.FKDef
Imports MiteRio.FK01

Partial Module JournalWorkModule

    'ステップ情報構造体

    ''' <summary>
    ''' 大臣仕訳ワーク(支払)にレコードを追加する（赤伝）
    ''' </summary>
    ''' <param name="PI_DataNo">(INP)データ№</param>
    ''' <param name="PI_MntYmd">(INP)変更年月日</param>
    ''' <param name="PI_DataKbn">(INP)データ区分（２：支払）</param>
    ''' <param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
    ''' <returns>0:正常 0以外:異常</returns>
    ''' <remarks></remarks>
    Private Function Insert_WF24_SIWAKE_SHA_Aka( _
                ByVal PI_DataNo As Integer, _
                ByVal PI_MntYmd As String, _
                ByVal PI_DataKbn As enmDataKbn, _
                ByRef PO_ErrMsg As String, _
                Optional ByVal PI_MntYmd_Del As String = "" _
            ) As Integer

        ' The statement is built as one literal string with no parameters. Numbers go in through
        ' CStr, and each text value has its single quotes doubled, so a quote in a company code or
        ' date cannot end the literal early.
        Dim strSQL As String

        Dim RtnSts As Long
        Dim intRtn As Integer
        Dim lngIdx As Integer

        ' Starts at -255 so that every early exit returns nonzero, whether it goes through GoTo
        ' ExitPath or through the Catch block. The result becomes 0 only on the line after all
        ' status checks pass.
        Insert_WF24_SIWAKE_SHA_Aka = -255

        Try

            ' Cleared first so that a successful call hands back an empty message instead of text
            ' left over from an earlier call.
            PO_ErrMsg = ""

            strSQL = ""
            ' INSERT…SELECT matches columns by position, not by name. This column list and the
            ' SELECT list below must keep the same order and count; adding a column means adding
            ' it at the same position in both lists.
            strSQL = strSQL & "INSERT INTO WF24_SIWAKE_SHA ("
            strSQL = strSQL & " DATA_KBN, "
            strSQL = strSQL & " DATA_NO, "
            strSQL = strSQL & " MEI_SEQ,"
            strSQL = strSQL & " DEN_YMD, "
            strSQL = strSQL & " DEN_NO, "
            strSQL = strSQL & " SIRSK_CD, "
            strSQL = strSQL & " M42_DAIJIN_HJO, "
            strSQL = strSQL & " M42_SIRSK_RM, "
            strSQL = strSQL & " M28_DAIJIN_BMN, "
            strSQL = strSQL & " TEKI_NM1, "
            strSQL = strSQL & " TEKI_NM2, "
            strSQL = strSQL & " TENSO_FL, "
            strSQL = strSQL & " LOG_FL, "
            strSQL = strSQL & " MNT_YMD, "
            strSQL = strSQL & " DENKU_CD, "
            strSQL = strSQL & " DENKU_RM, "
            strSQL = strSQL & " KNG_FUGO, "
            strSQL = strSQL & " M24_DAIJIN_HJO, "
            strSQL = strSQL & " M24_BANK_KM, "
            strSQL = strSQL & " TEG_NO, "
            strSQL = strSQL & " TEG_YMD, "
            strSQL = strSQL & " KIN, "
            strSQL = strSQL & " ZEIOFF, "
            strSQL = strSQL & " ZEI, "
            strSQL = strSQL & " MIHA_KIN, "
            strSQL = strSQL & " KARI_KMK, "
            strSQL = strSQL & " KASI_KMK "
            strSQL = strSQL & ") "
            strSQL = strSQL & "SELECT "
            ' The enum value is written in as a numeric literal. As a result, every row this call
            ' inserts gets DATA_KBN equal to PI_DataKbn, whatever the log holds.
            strSQL = strSQL & " " & CStr(PI_DataKbn) & " AS DATA_KBN, "    '赤伝の場合２（支払）
            strSQL = strSQL & " SHL.DATA_NO, "
            strSQL = strSQL & " SBL.MEI_SEQ,"
            strSQL = strSQL & " SHL.DEN_YMD, "
            strSQL = strSQL & " SHL.DEN_NO, "
            strSQL = strSQL & " SHL.SIRSK_CD, "
            strSQL = strSQL & " SR.DAIJIN_HJO AS M42_DAIJIN_HJO, "
            strSQL = strSQL & " SR.SIRSK_RM AS M42_SIRSK_RM, "
            strSQL = strSQL & " BK.DAIJIN_BMN AS M28_DAIJIN_BMN, "
            strSQL = strSQL & " SHL.TEKI_NM1, "
            strSQL = strSQL & " SHL.TEKI_NM2, "
            ' For Rireki_Del the row gets fixed flags (TENSO_FL 2, LOG_FL 4) and takes its MNT_YMD
            ' from PI_MntYmd_Del. In every other case all three values are copied from the log
            ' header. The header is still selected by PI_MntYmd, so a deletion call needs both
            ' dates.
            If PI_DataKbn = enmDataKbn.Rireki_Del Then
                strSQL = strSQL & " " & CStr(2) & " AS TENSO_FL, "
                strSQL = strSQL & " " & CStr(4) & " AS LOG_FL, "
                strSQL = strSQL & " '" & Replace(PI_MntYmd_Del, "'", "''") & "' AS MNT_YMD, "
            Else
                strSQL = strSQL & " SHL.TENSO_FL, "
                strSQL = strSQL & " SHL.LOG_FL, "
                strSQL = strSQL & " SHL.MNT_YMD, "
            End If
            strSQL = strSQL & " SBL.DENKU_CD, "
            strSQL = strSQL & " DK.DENKU_RM, "
            strSQL = strSQL & " DK.KNG_FUGO, "
            ' KZ comes from a LEFT JOIN, so a body line whose KOZA_CD has no M24_KOZA row is still
            ' inserted. ISNULL stores empty strings in the two account columns instead of NULL.
            strSQL = strSQL & " ISNULL(KZ.DAIJIN_HJO, '') AS M24_DAIJIN_HJO, "
            strSQL = strSQL & " ISNULL(KZ.BANK_KM, '') AS M24_BANK_KM, "
            strSQL = strSQL & " SBL.TEG_NO, "
            strSQL = strSQL & " SBL.TEG_YMD, "
            strSQL = strSQL & " SBL.KIN, "
            strSQL = strSQL & " SBL.ZEIOFF, "
            strSQL = strSQL & " SBL.ZEI, "
            strSQL = strSQL & " SBL.MIHA_KIN, "
            strSQL = strSQL & " DSM.KARI_KMK, "
            ' Picks the credit account. When KASI_BUN_FL is 1, account type 2 gives KASI_BUN_KMK1,
            ' type 1 gives KASI_BUN_KMK2, and any other type gives KASI_KMK. A missing account
            ' also gives KASI_KMK, because its NULL KOZA_SYU matches no WHEN. Example: KASI_BUN_FL
            ' 1 with KOZA_SYU 1 gives KMK2; KASI_BUN_FL 0 always gives KASI_KMK.
            strSQL = strSQL & " CASE DSM.KASI_BUN_FL "
            strSQL = strSQL & "  WHEN 1 THEN "
            strSQL = strSQL & "   CASE KZ.KOZA_SYU "
            strSQL = strSQL & "    WHEN " & CStr(2) & " THEN DSM.KASI_BUN_KMK1 "
            strSQL = strSQL & "    WHEN " & CStr(1) & " THEN DSM.KASI_BUN_KMK2 "
            strSQL = strSQL & "    ELSE DSM.KASI_KMK "
            strSQL = strSQL & "   END "
            strSQL = strSQL & "  ELSE DSM.KASI_KMK "
            strSQL = strSQL & " END AS KASI_KMK "
            strSQL = strSQL & "FROM "
            ' Header and body are matched on company, data number and change date. Only body lines
            ' from the same change snapshot as the header are taken, and each such line becomes
            ' one row keyed by MEI_SEQ.
            strSQL = strSQL & " DR81_SHA_HD_LOG AS SHL "
            strSQL = strSQL & " INNER JOIN DR82_SHA_BD_LOG AS SBL ON "
            strSQL = strSQL & "  (SHL.KAISYA_CD = SBL.KAISYA_CD AND "
            strSQL = strSQL & "   SHL.DATA_NO = SBL.DATA_NO AND "
            strSQL = strSQL & "   SHL.MNT_YMD = SBL.MNT_YMD) "
            ' These are inner joins. A line whose slip category has no C06_DENKU or C84_DAIJIN
            ' row, or whose header supplier or department has no master row, produces no row at
            ' all rather than an error.
            strSQL = strSQL & " INNER JOIN C06_DENKU AS DK ON "
            strSQL = strSQL & "  (SBL.KAISYA_CD = DK.KAISYA_CD AND "
            strSQL = strSQL & "   SBL.DENKU_CD = DK.DENKU_CD) "
            strSQL = strSQL & " INNER JOIN C84_DAIJIN AS DSM ON "
            strSQL = strSQL & "  (DK.KAISYA_CD = DSM.KAISYA_CD AND "
            strSQL = strSQL & "   DK.DENKU_CD = DSM.DENKU_CD) "
            strSQL = strSQL & " INNER JOIN M42_SIRSK AS SR ON "
            strSQL = strSQL & "  (SHL.KAISYA_CD = SR.KAISYA_CD AND "
            strSQL = strSQL & "   SHL.SIRSK_CD = SR.SIRSK_CD) "
            strSQL = strSQL & " INNER JOIN M28_BUKA AS BK ON "
            strSQL = strSQL & "  (SHL.KAISYA_CD = BK.KAISYA_CD AND "
            strSQL = strSQL & "   SHL.BUKA_CD = BK.BUKA_CD) "
            strSQL = strSQL & " LEFT JOIN M24_KOZA AS KZ ON "
            strSQL = strSQL & "  (SBL.KAISYA_CD = KZ.KAISYA_CD AND "
            strSQL = strSQL & "   SBL.KOZA_CD = KZ.KOZA_CD) "
            strSQL = strSQL & "WHERE "
            ' Keeps only slip categories with SIWAKE_FL 1, the requested data number and change
            ' date, C84_DAIJIN rows for the payment posting unit g_nShaTenkiKbn, and the current
            ' company gstrKaiCd.
            strSQL = strSQL & " DK.SIWAKE_FL = " & CStr(1) & " AND "
            strSQL = strSQL & " SHL.DATA_NO = " & CStr(PI_DataNo) & " AND "
            strSQL = strSQL & " SHL.MNT_YMD = '" & Replace(PI_MntYmd, "'", "''") & "' AND "
            strSQL = strSQL & " DSM.TENKI_KBN = " & CStr(g_nShaTenkiKbn) & " AND "
            strSQL = strSQL & " SHL.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            ' The RunSql status is mapped to a message in order: duplicate key, lock, then any
            ' other nonzero value. Only 0 lets the function reach success.
            RtnSts = gcnnMain.RunSql(strSQL, 0)

            ' A duplicate key here means WF24_SIWAKE_SHA already holds a row with the same key.
            ' For example, the same data number and change date could have been inserted twice
            ' before the work table was cleared.
            If RtnSts = Com01Def.Com01Err.PrKeyErr Then
                '主キー重複エラー
                PO_ErrMsg = _
                            "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbCrLf & _
                            "(大臣仕訳ワーク(支払))"
                GoTo ExitPath
            ElseIf RtnSts = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = _
                        "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbCrLf & _
                        "(大臣仕訳ワーク(支払))"
                GoTo ExitPath
            ElseIf RtnSts <> 0 Then
                PO_ErrMsg = "大臣仕訳ワーク(支払)の追加に失敗しました。"
                GoTo ExitPath
            End If

            ' Reached only when RunSql returned 0.
            Insert_WF24_SIWAKE_SHA_Aka = 0

        Catch ex As Exception

            ' Frame 0 of a StackTrace created inside this method is this method itself. The
            ' message therefore ends with the declaring type and this function's name, after the
            ' exception text.
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name

        End Try

' The GoTo exits land here with the return value still at -255 and PO_ErrMsg already set.
ExitPath:

    End Function

#Region "税抜きに消費税を加算する処理"

    ''' <summary>
    ''' 売掛金　出力設定（金額セット）
    ''' </summary>
    ''' <param name="PI_frmSyori">(INP)フォーム情報</param>
    ''' <param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
    ''' <returns>0:正常 0以外:異常</returns>
    ''' <remarks></remarks>
    Private Function UpdateWkData_Uri( _
                ByRef PI_frmSyori As FRM_COM09_001, _
                ByRef PO_ErrMsg As String _
            ) As Integer

        ' Three credit account codes for the sales posting unit. They are set to empty strings
        ' before the Try, then handed to the read on the first step and passed unchanged to every
        ' five-argument update call.
        Dim TENKI_KMK As String             '定項目（貸方科目)
        Dim TENKI_KMK_KOZA_SYU_1 As String  '定項目（貸方科目）
        Dim TENKI_KMK_KOZA_SYU_2 As String  '定項目（貸方科目）

        Dim intRtn As Integer

        UpdateWkData_Uri = -255

        TENKI_KMK = ""
        TENKI_KMK_KOZA_SYU_1 = ""
        TENKI_KMK_KOZA_SYU_2 = ""

        Try

            PO_ErrMsg = ""

            ' Runs before any update. If it fails, the function leaves before touching the work
            ' table, so the account-based update calls never run with unread codes.
            intRtn = Read_C84_DAIJIN_KasiZeiKmk(g_nUriTenkiKbn, TENKI_KMK, TENKI_KMK_KOZA_SYU_1, TENKI_KMK_KOZA_SYU_2, PO_ErrMsg)
            If intRtn <> 0 Then
                GoTo ExitPath
            End If

            ''***************************************************************
            ''       請求側
            ''***************************************************************
            ''---税抜部分(用紙一括、一行、伝票計ＴＢ)
            Select Case g_nUriTenkiKbn
                ' Branch for slip category and supplier group units. For each tax-exclusive flag
                ' (DenSoto, DenMeisaiSoto, and SeiqSoto when tax is per line) a six-argument call
                ' with amount expressions is followed by a five-argument call with the three
                ' accounts. If g_nUriTenkiKbn matches neither Case, no update runs and the
                ' function still returns 0.
                Case genmTenkiKbn.Denpyo, genmTenkiKbn.ToriskGrp   ''---伝票区分 or 取引先グループ区分
                    ' In this branch DenSoto and DenMeisaiSoto pass "ZEIOFF","ZEI" as the fifth
                    ' and sixth arguments. DenUti passes "(ZEIOFF + ZEI)","ZEI". Only the first
                    ' pair, "(ZEIOFF + ZEI)","0", is shared by all three.
                    If Update_WF24_SIWAKE_URI( _
                                      genmTaxProcFl.DenSoto, genmZeidenFl.NrmLine, _
                                      "(ZEIOFF + ZEI)", "0", _
                                      "ZEIOFF", "ZEI", _
                                      PO_ErrMsg) <> 0 Then

                        GoTo ExitPath

                    End If

                    ' Uses the same tax flag as the call just before it. Keeping this order means
                    ' each flag's amount call finishes before its account call starts.
                    If Update_WF24_SIWAKE_URI( _
                                        genmTaxProcFl.DenSoto, _
                                        TENKI_KMK, _
                                        TENKI_KMK_KOZA_SYU_1, _
                                        TENKI_KMK_KOZA_SYU_2, _
                                        PO_ErrMsg) <> 0 Then

                        ' The following progress step adds 100 to m_Step_SetKin.PbrVal. This
                        ' function never resets the counter, so the caller must set PbrVal and
                        ' PbrMax first. Either branch adds 500 in all (100+100+100+50+50+100),
                        ' whichever tax method is used.
                        GoTo ExitPath

                    End If

                    '---処理件数保持
                    m_Step_SetKin.PbrVal += 100
                    '進捗状況を更新
                    PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)


                    ''---税込部分(用紙一括、一行、伝票計)
                    If Update_WF24_SIWAKE_URI( _
                                        genmTaxProcFl.DenMeisaiSoto, genmZeidenFl.NrmLine, _
                                        "(ZEIOFF + ZEI)", "0", _
                                        "ZEIOFF", "ZEI", _
                                        PO_ErrMsg) <> 0 Then

                        GoTo ExitPath

                    End If

                    If Update_WF24_SIWAKE_URI( _
                                       genmTaxProcFl.DenMeisaiSoto, _
                                       TENKI_KMK, _
                                       TENKI_KMK_KOZA_SYU_1, _
                                       TENKI_KMK_KOZA_SYU_2, _
                                       PO_ErrMsg) <> 0 Then

                        GoTo ExitPath

                    End If

                    '---処理件数保持
                    m_Step_SetKin.PbrVal += 100
                    '進捗状況を更新
                    PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)

                    '---消費税(用紙一括)
                    If Update_WF24_SIWAKE_URI( _
                                          genmTaxProcFl.DenUti, genmZeidenFl.NrmLine, _
                                          "(ZEIOFF + ZEI)", "0", _
                                          "(ZEIOFF + ZEI)", "ZEI", _
                                          PO_ErrMsg) <> 0 Then

                        ' DenUti gets only the amount call, with no account call after it, in both
                        ' branches.
                        GoTo ExitPath

                    End If

                    '---処理件数保持
                    m_Step_SetKin.PbrVal += 100
                    '進捗状況を更新
                    PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)

                    ' Per-line tax (Gyou) updates SeiqSoto normal lines with "(ZEIOFF + ZEI)" and
                    ' then tax lines with ZEI. Any other method updates normal lines with ZEIOFF
                    ' only and tax lines with the IKKATUZEI column. Both paths add 50+50 to
                    ' progress, so PbrVal ends the same.
                    If gunyZEI_SANSYUTU = genmZeiSansyutu.Gyou Then
                        '---消費税(一行の場合有)
                        If Update_WF24_SIWAKE_URI( _
                                          genmTaxProcFl.SeiqSoto, genmZeidenFl.NrmLine, _
                                          "(ZEIOFF + ZEI)", "0", _
                                          "ZEIOFF", "ZEI", _
                                          PO_ErrMsg) <> 0 Then

                            GoTo ExitPath

                        End If

                        If Update_WF24_SIWAKE_URI( _
                                            genmTaxProcFl.SeiqSoto, _
                                            TENKI_KMK, _
                                            TENKI_KMK_KOZA_SYU_1, _
                                            TENKI_KMK_KOZA_SYU_2, _
                                            PO_ErrMsg) <> 0 Then

                            GoTo ExitPath

                        End If

                        '---処理件数保持
                        m_Step_SetKin.PbrVal += 50
                        '進捗状況を更新
                        PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)

                        ' Tax-line rows (ZeiLine) take ZEI for every amount argument except the
                        ' second, which stays "0".
                        If Update_WF24_SIWAKE_URI( _
                                          genmTaxProcFl.SeiqSoto, genmZeidenFl.ZeiLine, _
                                          "ZEI", "0", _
                                          "ZEI", "ZEI", _
                                          PO_ErrMsg) <> 0 Then

                            GoTo ExitPath

                        End If

                        '---処理件数保持
                        m_Step_SetKin.PbrVal += 50
                        '進捗状況を更新
                        PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)

                    Else
                        '---消費税(一括の場合有)
                        If Update_WF24_SIWAKE_URI( _
                                          genmTaxProcFl.SeiqSoto, genmZeidenFl.NrmLine, _
                                          "ZEIOFF", "0", _
                                          "ZEIOFF", "0", _
                                          PO_ErrMsg) <> 0 Then

                            ' Under lump-sum tax, normal lines carry no tax amount: both
                            ' sixth-position values are "0" and only ZEIOFF is used.
                            GoTo ExitPath

                        End If

                        '---処理件数保持
                        m_Step_SetKin.PbrVal += 50
                        '進捗状況を更新
                        PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)

                        ' The lump-sum tax line draws all its amounts from IKKATUZEI instead of
                        ' ZEI.
                        If Update_WF24_SIWAKE_URI( _
                                          genmTaxProcFl.SeiqSoto, genmZeidenFl.ZeiLine, _
                                          "IKKATUZEI", "0", _
                                          "IKKATUZEI", "IKKATUZEI", _
                                          PO_ErrMsg) <> 0 Then

                            GoTo ExitPath

                        End If

                        '---処理件数保持
                        m_Step_SetKin.PbrVal += 50
                        '進捗状況を更新
                        PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)

                    End If

                    '---非課税部分(用紙一括、一行、伝票計)
                    If Update_WF24_SIWAKE_URI( _
                                      genmTaxProcFl.Nasi, genmZeidenFl.NrmLine, _
                                      "ZEIOFF", "0", _
                                      "ZEIOFF", "0", _
                                      PO_ErrMsg) <> 0 Then

                        ' Untaxed (Nasi) lines use ZEIOFF with "0" in the tax positions, and they
                        ' are updated last in both branches.
                        GoTo ExitPath

                    End If

                    '---処理件数保持
                    m_Step_SetKin.PbrVal += 100
                    '進捗状況を更新
                    PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)
                ' Branch for date-group and total units. Every six-argument call passes "(ZEIOFF +
                ' ZEI)","ZEI" as the fifth and sixth arguments, including DenSoto and
                ' DenMeisaiSoto, and no five-argument account call is made. The accounts read at
                ' the start therefore go unused on this path.
                Case genmTenkiKbn.DayGrp, genmTenkiKbn.Total ''---日付別 or 計
                    ''---(一行時)
                    If Update_WF24_SIWAKE_URI( _
                                      genmTaxProcFl.DenSoto, genmZeidenFl.NrmLine, _
                                      "(ZEIOFF + ZEI)", "0", _
                                      "(ZEIOFF + ZEI)", "ZEI", _
                                      PO_ErrMsg) <> 0 Then

                        GoTo ExitPath

                    End If
                    '---処理件数保持
                    m_Step_SetKin.PbrVal += 100
                    '進捗状況を更新
                    PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)

                    ''---税込部分(用紙一括、一行、伝票計)
                    If Update_WF24_SIWAKE_URI( _
                                      genmTaxProcFl.DenMeisaiSoto, genmZeidenFl.NrmLine, _
                                      "(ZEIOFF + ZEI)", "0", _
                                      "(ZEIOFF + ZEI)", "ZEI", _
                                      PO_ErrMsg) <> 0 Then

                        GoTo ExitPath

                    End If

                    '---処理件数保持
                    m_Step_SetKin.PbrVal += 100
                    '進捗状況を更新
                    PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)

                    '---消費税(用紙一括)
                    If Update_WF24_SIWAKE_URI( _
                                      genmTaxProcFl.DenUti, genmZeidenFl.NrmLine, _
                                      "(ZEIOFF + ZEI)", "0", _
                                      "(ZEIOFF + ZEI)", "ZEI", _
                                      PO_ErrMsg) <> 0 Then

                        GoTo ExitPath

                    End If

                    '---処理件数保持
                    m_Step_SetKin.PbrVal += 100
                    '進捗状況を更新
                    PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)

                    ' Same per-line versus lump-sum split as the first branch. Here the per-line
                    ' SeiqSoto normal-line call passes "(ZEIOFF + ZEI)" as its fifth argument, and
                    ' no account call follows it.
                    If gunyZEI_SANSYUTU = genmZeiSansyutu.Gyou Then
                        '---消費税(一行時)
                        If Update_WF24_SIWAKE_URI( _
                                          genmTaxProcFl.SeiqSoto, genmZeidenFl.NrmLine, _
                                          "(ZEIOFF + ZEI)", "0", _
                                          "(ZEIOFF + ZEI)", "ZEI", _
                                          PO_ErrMsg) <> 0 Then

                            GoTo ExitPath

                        End If

                        '---処理件数保持
                        m_Step_SetKin.PbrVal += 50
                        '進捗状況を更新
                        PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)

                        If Update_WF24_SIWAKE_URI( _
                                          genmTaxProcFl.SeiqSoto, genmZeidenFl.ZeiLine, _
                                          "ZEI", "0", _
                                          "ZEI", "ZEI", _
                                          PO_ErrMsg) <> 0 Then

                            GoTo ExitPath

                        End If

                        '---処理件数保持
                        m_Step_SetKin.PbrVal += 50
                        '進捗状況を更新
                        PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)

                    Else
                        '---消費税(一括の場合有)
                        If Update_WF24_SIWAKE_URI( _
                                          genmTaxProcFl.SeiqSoto, genmZeidenFl.NrmLine, _
                                          "ZEIOFF", "0", _
                                          "ZEIOFF", "0", _
                                          PO_ErrMsg) <> 0 Then

                            GoTo ExitPath

                        End If

                        '---処理件数保持
                        m_Step_SetKin.PbrVal += 50
                        '進捗状況を更新
                        PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)

                        ' This lump-sum tax-line call matches the one in the first branch,
                        ' argument for argument.
                        If Update_WF24_SIWAKE_URI( _
                                          genmTaxProcFl.SeiqSoto, genmZeidenFl.ZeiLine, _
                                          "IKKATUZEI", "0", _
                                          "IKKATUZEI", "IKKATUZEI", _
                                          PO_ErrMsg) <> 0 Then

                            GoTo ExitPath

                        End If

                        '---処理件数保持
                        m_Step_SetKin.PbrVal += 50
                        '進捗状況を更新
                        PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)

                    End If

                    '---非課税部分(用紙一括、一行、伝票計)
                    If Update_WF24_SIWAKE_URI( _
                                      genmTaxProcFl.Nasi, genmZeidenFl.NrmLine, _
                                      "ZEIOFF", "0", _
                                      "ZEIOFF", "0", _
                                      PO_ErrMsg) <> 0 Then

                        ' A failure here leaves PbrVal already raised by the earlier steps of this
                        ' run, because progress is not rolled back on error.
                        GoTo ExitPath

                    End If

                    '---処理件数保持
                    m_Step_SetKin.PbrVal += 100
                    '進捗状況を更新
                    PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)

            End Select

            ' Reached when every update call returned 0, or when no Case matched.
            UpdateWkData_Uri = 0

        Catch ex As Exception

            ' Builds the same diagnostic as the insert: exception text, then this module's type
            ' and this function's name from frame 0.
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name

        End Try

' The shared exit for the GoTo failures. The result stays -255, and the message is whatever the
' failing call placed in PO_ErrMsg.
ExitPath:

    End Function

#End Region

End Module
