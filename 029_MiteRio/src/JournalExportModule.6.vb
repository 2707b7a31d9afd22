' Copies payment (支払) log rows into the Yayoi journal work table, fills the amount and tax columns
' of the sales and purchase work tables, and reads the accounts-payable accounts from the Yayoi
' account master. Insert_WF21_SIWAKE_SHA_Aka is a single INSERT…SELECT that joins the payment log
' header and body to the voucher-type, account-master, supplier, department and bank-account
' tables. UpdateWkData_Uri and UpdateWkData_Sir call Update_WF21_SIWAKE_URI and
' Update_WF21_SIWAKE_SIR once per tax processing flag and line type, in a fixed order. Between
' calls they advance the shared m_Step_SetKin progress counter on the caller's form. Every
' function returns 0 on success; otherwise it keeps the initial -255 and leaves a message in
' PO_ErrMsg.
Option Strict Off
Option Explicit On

Partial Module JournalExportModule

    '''========================================================================================
    ''' <summary>	弥生仕訳ワーク(支払)への追加(赤) </summary>
    Private Function Insert_WF21_SIWAKE_SHA_Aka(ByVal PI_DataNo As Integer,
                                                ByVal PI_MntYmd As String,
                                                ByVal PI_DataKbn As enmDataKbn,
                                                ByRef PO_ErrMsg As String,
                                                Optional ByVal PI_MntYmd_Del As String = "") As Integer
        Dim strSQL As String
        Dim intRtn As Integer
        Dim ErrRtn As Com01Def.Com01Err
        ' Starts at -255 so that every early GoTo LblExit and the Catch path report failure; only
        ' the line just before LblExit sets 0.
        Insert_WF21_SIWAKE_SHA_Aka = -255
        Try
            PO_ErrMsg = ""
            strSQL = ""
            strSQL = strSQL & "INSERT INTO WF21_SIWAKE_SHA ("
            strSQL = strSQL & " DATA_KBN, "
            strSQL = strSQL & " DATA_NO, "
            strSQL = strSQL & " MEI_SEQ,"
            strSQL = strSQL & " LINE_NO, "
            strSQL = strSQL & " DEN_YMD, "
            strSQL = strSQL & " DEN_NO, "
            strSQL = strSQL & " SIRSK_CD, "
            strSQL = strSQL & " M42_YAYOI_HJO, "     '支払先
            strSQL = strSQL & " M28_YAYOI_BMN, "     '部門
            strSQL = strSQL & " TEKI_NM1, "
            strSQL = strSQL & " TEKI_NM2, "
            strSQL = strSQL & " TENSO_FL, "
            strSQL = strSQL & " LOG_FL, "
            strSQL = strSQL & " MNT_YMD, "
            strSQL = strSQL & " DENKU_CD, "
            strSQL = strSQL & " DENKU_RM, "
            strSQL = strSQL & " KNG_FUGO, "
            strSQL = strSQL & " M24_YAYOI_HJO, "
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
            ' The enum value is written as a number into each selected row, so every row inserted
            ' by one call gets the same DATA_KBN. The flag and date columns below depend on the
            ' same value.
            strSQL = strSQL & " " & PI_DataKbn & " AS DATA_KBN, "
            strSQL = strSQL & " SHL.DATA_NO, "
            strSQL = strSQL & " SBL.MEI_SEQ,"
            strSQL = strSQL & " SBL.LINE_NO, "
            strSQL = strSQL & " SHL.DEN_YMD, "
            strSQL = strSQL & " SHL.DEN_NO, "
            strSQL = strSQL & " SHL.SIRSK_CD, "
            strSQL = strSQL & " SR.YAYOI_HJO AS M42_YAYOI_HJO, "            '支払先
            strSQL = strSQL & " BK.YAYOI_BMN AS M28_YAYOI_BMN, "            '部門
            strSQL = strSQL & " SHL.TEKI_NM1, "
            strSQL = strSQL & " SHL.TEKI_NM2, "

            ' For a deletion history row the transfer flag, log flag and MNT_YMD are fixed values
            ' instead of copies from the log header. MNT_YMD takes PI_MntYmd_Del, while the WHERE
            ' clause still picks log rows by PI_MntYmd. A caller passing Rireki_Del is expected to
            ' supply PI_MntYmd_Del; it defaults to an empty string.
            If PI_DataKbn = enmDataKbn.Rireki_Del Then
                '追伝フラグは、削除フラグに変わる
                strSQL = strSQL & " " & 2 & " AS TENSO_FL, "

                'ログフラグは、修正可能になる
                strSQL = strSQL & " " & 4 & " AS LOG_FL, "     '12.06.06

                '管理年月日は、削除年月日
                strSQL = strSQL & " '" & Replace(PI_MntYmd_Del, "'", "''") & "' AS MNT_YMD, "
            Else
                ' Any other DATA_KBN copies the header's own flags and MNT_YMD unchanged.
                strSQL = strSQL & " SHL.TENSO_FL, "
                strSQL = strSQL & " SHL.LOG_FL, "        '12.06.06 コピーする
                strSQL = strSQL & " SHL.MNT_YMD, "
            End If

            strSQL = strSQL & " SBL.DENKU_CD, "
            strSQL = strSQL & " DK.DENKU_RM, "
            strSQL = strSQL & " DK.KNG_FUGO, "
            'UPD 2016/05/26 弥生対応 -------------------------------------------------_BEGIN
            strSQL = strSQL & " ISNULL(KZ.YAYOI_HJO, '') AS M24_YAYOI_HJO, "
            'UPD 2016/05/26 弥生対応 -------------------------------------------------_END
            strSQL = strSQL & " SBL.TEG_NO, "
            strSQL = strSQL & " SBL.TEG_YMD, "
            strSQL = strSQL & " SBL.KIN, "
            strSQL = strSQL & " SBL.ZEIOFF, "
            strSQL = strSQL & " SBL.ZEI, "
            strSQL = strSQL & " SBL.MIHA_KIN, "

            ' The debit account is split by bank-account type only when KARI_BUN_FL is 1. For
            ' example, with KARI_BUN_FL=1 and KOZA_SYU=2 the result is KARI_BUN_KMK1. When the
            ' body row has no M24_KOZA match, the LEFT JOIN gives a NULL KOZA_SYU, which falls to
            ' ELSE and yields KARI_KMK.
            strSQL = strSQL & " CASE YSM.KARI_BUN_FL "
            strSQL = strSQL & "  WHEN 1 THEN "
            strSQL = strSQL & "   CASE KZ.KOZA_SYU "
            strSQL = strSQL & "    WHEN " & 2 & " THEN YSM.KARI_BUN_KMK1 "     '当座
            strSQL = strSQL & "    WHEN " & 1 & " THEN YSM.KARI_BUN_KMK2 "     '普通
            strSQL = strSQL & "    ELSE YSM.KARI_KMK "
            strSQL = strSQL & "   END "
            strSQL = strSQL & "  ELSE YSM.KARI_KMK "
            strSQL = strSQL & " END AS KARI_KMK, "

            ' Same rule for the credit side, using the KASI_* columns of C81_YAYOI.
            strSQL = strSQL & " CASE YSM.KASI_BUN_FL "
            strSQL = strSQL & "  WHEN 1 THEN "
            strSQL = strSQL & "   CASE KZ.KOZA_SYU "
            strSQL = strSQL & "    WHEN " & 2 & " THEN YSM.KASI_BUN_KMK1 "     '当座
            strSQL = strSQL & "    WHEN " & 1 & " THEN YSM.KASI_BUN_KMK2 "     '普通
            strSQL = strSQL & "    ELSE YSM.KASI_KMK "
            strSQL = strSQL & "   END "
            strSQL = strSQL & "  ELSE YSM.KASI_KMK "
            strSQL = strSQL & " END AS KASI_KMK "

            strSQL = strSQL & "FROM "
            strSQL = strSQL & " DR81_SHA_HD_LOG AS SHL "

            ' The body is matched on company, data number and MNT_YMD, so only body rows from the
            ' same log snapshot as the header are taken.
            strSQL = strSQL & " INNER JOIN DR82_SHA_BD_LOG AS SBL ON "
            strSQL = strSQL & "  (SHL.KAISYA_CD = SBL.KAISYA_CD AND "
            strSQL = strSQL & "   SHL.DATA_NO = SBL.DATA_NO AND "
            strSQL = strSQL & "   SHL.MNT_YMD = SBL.MNT_YMD) "

            ' These inner joins drop a body row without any error when its voucher type has no
            ' C06_DENKU or C81_YAYOI row, or when the header's supplier or department is missing
            ' from M42_SIRSK or M28_BUKA.
            strSQL = strSQL & " INNER JOIN C06_DENKU AS DK ON "
            strSQL = strSQL & "  (SBL.KAISYA_CD = DK.KAISYA_CD AND "
            strSQL = strSQL & "   SBL.DENKU_CD = DK.DENKU_CD) "

            strSQL = strSQL & " INNER JOIN C81_YAYOI AS YSM ON "
            strSQL = strSQL & "  (DK.KAISYA_CD = YSM.KAISYA_CD AND "
            strSQL = strSQL & "   DK.DENKU_CD = YSM.DENKU_CD) "

            strSQL = strSQL & " INNER JOIN M42_SIRSK AS SR ON "
            strSQL = strSQL & "  (SHL.KAISYA_CD = SR.KAISYA_CD AND "
            strSQL = strSQL & "   SHL.SIRSK_CD = SR.SIRSK_CD) "

            strSQL = strSQL & " INNER JOIN M28_BUKA AS BK ON "
            strSQL = strSQL & "  (SHL.KAISYA_CD = BK.KAISYA_CD AND "
            strSQL = strSQL & "   SHL.BUKA_CD = BK.BUKA_CD) "

            ' This join is LEFT so that rows without a bank account are still inserted; their
            ' M24_YAYOI_HJO becomes an empty string through ISNULL.
            strSQL = strSQL & " LEFT JOIN M24_KOZA AS KZ ON "
            strSQL = strSQL & "  (SBL.KAISYA_CD = KZ.KAISYA_CD AND "
            strSQL = strSQL & "   SBL.KOZA_CD = KZ.KOZA_CD) "

            strSQL = strSQL & "WHERE "
            ' Only voucher types flagged for journal output are copied. The transfer kind comes
            ' from the module-level g_nShaTenkiKbn, so each voucher type resolves to at most the
            ' C81 rows for that one kind.
            strSQL = strSQL & " DK.SIWAKE_FL = " & 1 & " AND "
            strSQL = strSQL & " SHL.DATA_NO = " & PI_DataNo & " AND "
            strSQL = strSQL & " SHL.MNT_YMD = '" & Replace(PI_MntYmd, "'", "''") & "' AND "
            strSQL = strSQL & " YSM.TENKI_KBN = " & g_nShaTenkiKbn & " AND "
            ' The company code is quoted with doubled apostrophes, like the two dates above it.
            strSQL = strSQL & " SHL.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            ' The affected-row count returned in intRtn is not checked, so a selection that
            ' matches no rows still counts as success.
            ErrRtn = gcnnMain.RunSql(strSQL, intRtn)

            ' A primary-key clash and a lock each get their own message. Any other non-Ok result
            ' gets a generic message. All three leave the return value at -255.
            If ErrRtn = Com01Def.Com01Err.PrKeyErr Then
                PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbCrLf &
                            "(弥生仕訳ワーク(支払))"
                GoTo LblExit
            ElseIf ErrRtn = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbCrLf &
                            "(弥生仕訳ワーク(支払))"
                GoTo LblExit
            ElseIf ErrRtn <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "弥生仕訳ワーク(支払)の追加に失敗しました。"
                GoTo LblExit
            End If

            Insert_WF21_SIWAKE_SHA_Aka = 0

        Catch exExcept As Exception
            ' Frame 0 of a StackTrace created here is this method, so the message ends with the
            ' declaring type and this function's name.
            Dim stMethodInfo As New StackTrace
            Dim sfFrame As StackFrame = stMethodInfo.GetFrame(0)
            PO_ErrMsg = exExcept.Message + vbCrLf + vbCrLf + sfFrame.GetMethod.ReflectedType.ToString + vbCrLf + sfFrame.GetMethod.Name
        End Try
LblExit:
    End Function

    '''========================================================================================
    ''' <summary>	弥生仕訳ワークの データ更新 売上データ(金額項目) </summary>
    Private Function UpdateWkData_Uri(ByRef PI_frmSyori As FRM_COM09_001,
                                      ByRef PO_ErrMsg As String) As Integer
        Dim intRtn As Integer
        UpdateWkData_Uri = -255
        Try
            ' Each step updates every work row with one TAX_PROC_FL and ZEIDEN_FL pair, and
            ' processing stops at the first failure. Updates already run by earlier steps are not
            ' undone here. On sales rows the tax goes on the credit side: with ZEIOFF=1000 and
            ' ZEI=100, a header-taxed row gets KARI_GAK=1100, KARI_ZEI=0, KASI_GAK=1100 and
            ' KASI_ZEI=100.
            PO_ErrMsg = ""

            '----------------------
            '   売上管理で使う更新
            '----------------------
            '課税区分==課税(伝票ヘッダー)
            intRtn = Update_WF21_SIWAKE_URI(FKDef.genmTaxProcFl.DenSoto,           '0:伝票入力-送れ額
                                            FKDef.genmZeidenFl.NrmLine,            '0:通常ライン
                                            "(ZEIOFF + ZEI)", "0", "(ZEIOFF + ZEI)", "ZEI",
                                            PO_ErrMsg)
            If intRtn <> 0 Then
                GoTo LblExit
            End If
            ' Each step advances m_Step_SetKin.PbrVal, which this function does not reset. The
            ' increments total 100+100+100+50+50+100=500 in either invoice branch.
            m_Step_SetKin.PbrVal += 100        '進捗バーの値
            PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)

            '課税区分==課税(伝票明細)
            intRtn = Update_WF21_SIWAKE_URI(FKDef.genmTaxProcFl.DenMeisaiSoto,    '1:伝票入力-内訳送れ額
                                            FKDef.genmZeidenFl.NrmLine,            '0:通常ライン
                                            "(ZEIOFF + ZEI)", "0", "(ZEIOFF + ZEI)", "ZEI",
                                            PO_ErrMsg)
            If intRtn <> 0 Then
                GoTo LblExit
            End If
            m_Step_SetKin.PbrVal += 100        '進捗バーの値
            PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)

            '課税区分==内消費税
            intRtn = Update_WF21_SIWAKE_URI(FKDef.genmTaxProcFl.DenUti,           '2:伝票入力-内消費税
                                            FKDef.genmZeidenFl.NrmLine,            '0:通常ライン
                                            "(ZEIOFF + ZEI)", "0", "(ZEIOFF + ZEI)", "ZEI",
                                            PO_ErrMsg)
            If intRtn <> 0 Then
                GoTo LblExit
            End If
            m_Step_SetKin.PbrVal += 100        '進捗バーの値
            PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)

            '課税区分==請求書単位
            'UPD 2016/05/26 弥生対応 -------------------------------------------------_BEGIN
            If gunyZEI_SANSYUTU = FKDef.genmZeiSansyutu.Gyou Then
                ' Line-level calculation: normal invoice lines carry the gross amount with the tax
                ' on the credit side. Tax lines then carry ZEI as the amount on both sides and as
                ' the credit tax.
                intRtn = Update_WF21_SIWAKE_URI(FKDef.genmTaxProcFl.SeiqSoto,          '3:請求明細-請求額
                                                FKDef.genmZeidenFl.NrmLine,            '0:通常ライン
                                                "(ZEIOFF + ZEI)", "0", "(ZEIOFF + ZEI)", "ZEI",
                                                PO_ErrMsg)
                If intRtn <> 0 Then GoTo LblExit
                m_Step_SetKin.PbrVal += 50        '進捗バーの値
                PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)

                intRtn = Update_WF21_SIWAKE_URI(FKDef.genmTaxProcFl.SeiqSoto,          '3:請求明細-請求額
                                                FKDef.genmZeidenFl.ZeiLine,            '税ライン
                                                "ZEI", "0", "ZEI", "ZEI",
                                                PO_ErrMsg)
                If intRtn <> 0 Then GoTo LblExit
                m_Step_SetKin.PbrVal += 50        '進捗バーの値
                PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)
            Else
                ' Otherwise normal invoice lines carry only the pre-tax amount with zero tax.
                ' Using the example figures, this gives 1000/0/1000/0.
                intRtn = Update_WF21_SIWAKE_URI(FKDef.genmTaxProcFl.SeiqSoto,          '3:請求明細-請求額
                                                FKDef.genmZeidenFl.NrmLine,            '0:通常ライン
                                                "ZEIOFF", "0",
                                                "ZEIOFF", "0",
                                                PO_ErrMsg)
                ' A failure in either branch skips the remaining steps, including the tax-free
                ' update.
                If intRtn <> 0 Then GoTo LblExit
                'UPD 2016/06/13 1円ずれ対応 -------------------------------------------------_BEGIN
                '１円ずれに変更
                m_Step_SetKin.PbrVal += 50        '進捗バーの値
                ' The invoice branch splits its 100 progress points into two steps of 50.
                PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)
                'UPD 2016/06/13 1円ずれ対応 -------------------------------------------------_END

                intRtn = Update_WF21_SIWAKE_URI(FKDef.genmTaxProcFl.SeiqSoto,          '3:請求明細-請求額
                                                FKDef.genmZeidenFl.ZeiLine,            '税ライン
                                                "IKKATUZEI", "0",
                                                "IKKATUZEI", "IKKATUZEI",
                                                PO_ErrMsg)
                ' Tax lines take their amount and credit tax from IKKATUZEI instead of ZEI.
                If intRtn <> 0 Then GoTo LblExit

                'UPD 2016/06/13 1円ずれ対応 -------------------------------------------------_BEGIN
                '１円ずれに変更
                m_Step_SetKin.PbrVal += 50        '進捗バーの値
                PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)
                'UPD 2016/06/13 1円ずれ対応 -------------------------------------------------_END
            End If

            '課税区分==非課税
            intRtn = Update_WF21_SIWAKE_URI(FKDef.genmTaxProcFl.Nasi,              '9:非課税
                                            FKDef.genmZeidenFl.NrmLine,            '0:通常ライン
                                            "ZEIOFF", "0",
                                            "ZEIOFF", "0",
                                            PO_ErrMsg)
            ' Tax-free rows are set to the pre-tax amount with both tax columns at zero.
            If intRtn <> 0 Then
                GoTo LblExit
            End If
            m_Step_SetKin.PbrVal += 100        '進捗バーの値
            PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)
            'UPD 2016/05/26 弥生対応 -------------------------------------------------_END

            '正常終了 
            UpdateWkData_Uri = 0

        Catch exExcept As Exception
            Dim stMethodInfo As New StackTrace
            Dim sfFrame As StackFrame = stMethodInfo.GetFrame(0)
            PO_ErrMsg = exExcept.Message & vbCrLf & vbCrLf & sfFrame.GetMethod.ReflectedType.ToString & vbCrLf & sfFrame.GetMethod.Name
        End Try
' Both the GoTo jumps and the normal path end here. The return value is 0 only if the success
' assignment was reached.
LblExit:
    End Function

    '''========================================================================================
    ''' <summary>	弥生仕訳ワークの データ更新 仕入データ(金額項目) </summary>
    Private Function UpdateWkData_Sir(ByRef PI_frmSyori As FRM_COM09_001,
                                      ByRef PO_ErrMsg As String) As Integer
        Dim intRtn As Integer
        UpdateWkData_Sir = -255
        Try
            ' Mirrors UpdateWkData_Uri, but the tax goes on the debit side. With ZEIOFF=1000 and
            ' ZEI=100, a taxed row gets KARI_GAK=1100, KARI_ZEI=100, KASI_GAK=1100 and KASI_ZEI=0.
            PO_ErrMsg = ""

            'UPD 2016/05/26 弥生対応 -------------------------------------------------_BEGIN
            '課税区分==課税(伝票ヘッダー)
            intRtn = Update_WF21_SIWAKE_SIR(FKDef.genmTaxProcFl.DenSoto,           '0:伝票入力-送れ額
                                            FKDef.genmZeidenFl.NrmLine,            '0:通常ライン
                                            "(ZEIOFF + ZEI)", "ZEI", "(ZEIOFF + ZEI)", "0", PO_ErrMsg)
            ' Stops at the first failing step. PO_ErrMsg keeps the message set by
            ' Update_WF21_SIWAKE_SIR.
            If intRtn <> 0 Then
                GoTo LblExit
            End If
            'UPD 2016/05/26 弥生対応 -------------------------------------------------_END
            m_Step_SetKin.PbrVal += 50        '進捗バーの値
            PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)

            '課税区分==課税 & 伝票単位：ON
            intRtn = Update_WF21_SIWAKE_SIR(FKDef.genmTaxProcFl.DenSoto,           '0:伝票入力-送れ額
                                            FKDef.genmZeidenFl.ZeiLine,            '税ライン
                                            "ZEI", "ZEI", "ZEI", "0", PO_ErrMsg)
            ' Purchase tax lines for header-level tax get ZEI as amount and debit tax, with zero
            ' credit tax.
            If intRtn <> 0 Then
                GoTo LblExit
            End If
            m_Step_SetKin.PbrVal += 50        '進捗バーの値
            PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)

            '課税区分==課税(伝票明細)
            intRtn = Update_WF21_SIWAKE_SIR(FKDef.genmTaxProcFl.DenMeisaiSoto,    '1:伝票入力-内訳送れ額
                                            FKDef.genmZeidenFl.NrmLine,            '0:通常ライン
                                            "(ZEIOFF + ZEI)", "ZEI", "(ZEIOFF + ZEI)", "0", PO_ErrMsg)
            If intRtn <> 0 Then
                GoTo LblExit
            End If
            m_Step_SetKin.PbrVal += 100        '進捗バーの値
            PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)

            '課税区分==内消費税
            intRtn = Update_WF21_SIWAKE_SIR(FKDef.genmTaxProcFl.DenUti,           '2:伝票入力-内消費税
                                            FKDef.genmZeidenFl.NrmLine,            '0:通常ライン
                                            "(ZEIOFF + ZEI)", "ZEI", "(ZEIOFF + ZEI)", "0", PO_ErrMsg)
            If intRtn <> 0 Then
                GoTo LblExit
            End If
            m_Step_SetKin.PbrVal += 100        '進捗バーの値
            PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)

            '課税区分==請求書単位
            'UPD 2016/05/26 弥生対応 -------------------------------------------------_BEGIN
            If gunyZEI_SANSYUTU = FKDef.genmZeiSansyutu.Gyou Then
                ' Line-level calculation: invoice normal lines carry the gross amount with debit
                ' tax, and tax lines then carry ZEI alone.
                intRtn = Update_WF21_SIWAKE_SIR(FKDef.genmTaxProcFl.SeiqSoto,          '3:請求明細-請求額
                                                FKDef.genmZeidenFl.NrmLine,            '0:通常ライン
                                                "(ZEIOFF + ZEI)", "ZEI", "(ZEIOFF + ZEI)", "0", PO_ErrMsg)
                If intRtn <> 0 Then
                    GoTo LblExit
                End If
                m_Step_SetKin.PbrVal += 50        '進捗バーの値
                PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)

                intRtn = Update_WF21_SIWAKE_SIR(FKDef.genmTaxProcFl.SeiqSoto,          '3:請求明細-請求額
                                                FKDef.genmZeidenFl.ZeiLine,            '税ライン
                                                "ZEI", "ZEI", "ZEI", "0", PO_ErrMsg)
                If intRtn <> 0 Then
                    GoTo LblExit
                End If
                m_Step_SetKin.PbrVal += 50        '進捗バーの値
                PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)
            Else
                ' Otherwise invoice normal lines carry ZEIOFF with zero tax on both sides.
                intRtn = Update_WF21_SIWAKE_SIR(FKDef.genmTaxProcFl.SeiqSoto,          '3:請求明細-請求額
                                                FKDef.genmZeidenFl.NrmLine,            '0:通常ライン
                                                "ZEIOFF", "0",
                                                "ZEIOFF", "0", PO_ErrMsg)
                If intRtn <> 0 Then
                    GoTo LblExit
                End If
                m_Step_SetKin.PbrVal += 50        '進捗バーの値
                PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)

                ' Tax lines carry IKKATUZEI as amount and debit tax, with zero credit tax.
                intRtn = Update_WF21_SIWAKE_SIR(FKDef.genmTaxProcFl.SeiqSoto,          '3:請求明細-請求額
                                                FKDef.genmZeidenFl.ZeiLine,            '税ライン
                                                "IKKATUZEI", "IKKATUZEI", "IKKATUZEI", "0", PO_ErrMsg)
                If intRtn <> 0 Then
                    GoTo LblExit
                End If
                m_Step_SetKin.PbrVal += 50        '進捗バーの値
                PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)
            End If

            '課税区分==非課税
            intRtn = Update_WF21_SIWAKE_SIR(FKDef.genmTaxProcFl.Nasi,              '9:非課税
                                            FKDef.genmZeidenFl.NrmLine,            '0:通常ライン
                                            "ZEIOFF", "0",
                                            "ZEIOFF", "0", PO_ErrMsg)
            ' Tax-free purchase rows get the pre-tax amount and zero tax, as on the sales side.
            If intRtn <> 0 Then
                GoTo LblExit
            End If
            ' This final step brings the running total added by this function to 500.
            m_Step_SetKin.PbrVal += 100        '進捗バーの値
            PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)

            '正常終了 
            UpdateWkData_Sir = 0

        Catch exExcept As Exception
            Dim stMethodInfo As New StackTrace
            Dim sfFrame As StackFrame = stMethodInfo.GetFrame(0)
            PO_ErrMsg = exExcept.Message + vbCrLf + vbCrLf + sfFrame.GetMethod.ReflectedType.ToString + vbCrLf + sfFrame.GetMethod.Name
        End Try
LblExit:
    End Function

    '''========================================================================================
    ''' <summary>	弥生科目マスタ(C81) 未払金借方科目、未払金貸方科目 の読み込み   </summary>
    Private Function Read_C81_YAYOI_MiharaiKmk(ByVal PI_TenkiKbn As genmTenkiKbn,
                                               ByRef PO_MiharaiKariKmk As String,
                                               ByRef PO_MiharaiKasiKmk As String,
                                               ByRef PO_Fusen1 As Integer,
                                               ByRef PO_Fusen2 As Integer,
                                               ByRef PO_ErrMsg As String) As Integer
        ' Reads the Yayoi account master rows for voucher types 110 and 114 for one transfer kind
        ' and the current company.
        Dim ErrRtn As Com01Def.Com01Err
        Dim StrSQL As New System.Text.StringBuilder
        Dim ds As DataSet = Nothing
        Read_C81_YAYOI_MiharaiKmk = -255
        Try
            ' All outputs are cleared first, so a failed call never leaves values from an earlier
            ' call.
            PO_MiharaiKariKmk = ""
            PO_MiharaiKasiKmk = ""
            PO_Fusen1 = 0
            PO_Fusen2 = 0
            PO_ErrMsg = ""
            StrSQL.Length = 0
            StrSQL.AppendLine("SELECT ")
            StrSQL.AppendLine(" C81.DENKU_CD, C81.KASI_KMK, C81.FUSEN1, C81.FUSEN2 ")
            StrSQL.AppendLine("FROM ")
            StrSQL.AppendLine(" C81_YAYOI AS C81 ")
            StrSQL.AppendLine("WHERE ")
            StrSQL.AppendLine(" C81.TENKI_KBN = " & PI_TenkiKbn & " AND ")
            StrSQL.AppendLine(" C81.DENKU_CD IN ('110', '114') AND ")
            StrSQL.AppendLine(" C81.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")

            ' A result of Inv is accepted alongside Ok. In either case the blank-account check
            ' below decides whether the needed accounts were found.
            ds = New DataSet
            ErrRtn = gcnnMain.ExecuteAdapter(StrSQL.ToString, ds, "")
            Select Case ErrRtn
                Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv
                Case Else
                    PO_ErrMsg = "弥生仕訳マスタの読み込みに失敗しました。"
                    GoTo LblExit
            End Select

            ' If more than one row has the same voucher type, the last row read wins.
            For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
                Dim workDr As DataRow = ds.Tables(0).Rows(i)
                ' DENKU_CD is trimmed before the comparison so that padded codes still match. Both
                ' outputs are read from the KASI_KMK column of their own row.
                Select Case CStr(workDr("DENKU_CD")).Trim
                    Case "110"
                        '請求未収入金
                        PO_MiharaiKasiKmk = CStr(workDr("KASI_KMK"))

                    ' Only the 114 row supplies FUSEN1 and FUSEN2, so both stay 0 when that row is
                    ' absent.
                    Case "114"
                        '一般未収入金
                        PO_MiharaiKariKmk = CStr(workDr("KASI_KMK"))
                        ' CInt and CStr throw on a DBNull column value. The Catch below turns this
                        ' into a message and leaves the return at -255.
                        PO_Fusen1 = CInt(workDr("FUSEN1"))
                        PO_Fusen2 = CInt(workDr("FUSEN2"))
                End Select
            Next

            ' Both accounts must be non-blank after trimming. A missing row or a blank KASI_KMK on
            ' either voucher type fails the call with guidance for setting the accounts.
            If PO_MiharaiKariKmk.Trim = "" OrElse
                PO_MiharaiKasiKmk.Trim = "" Then
                PO_ErrMsg = "システムエラーです。" & vbCrLf &
                            "弥生仕訳マスタで伝区＝110,114の貸方科目が設定されていません。" & vbCrLf & vbCrLf &
                            "[メニュー]→[仕訳科目設定]で、全ての転記種類で上記伝区の貸方科目が設定されているか確認して下さい。"
                GoTo LblExit
            End If

            ' Reached only when both account codes are present.
            Read_C81_YAYOI_MiharaiKmk = 0

        Catch exExcept As Exception
            Dim stMethodInfo As New StackTrace
            Dim sfFrame As StackFrame = stMethodInfo.GetFrame(0)
            PO_ErrMsg = exExcept.Message & vbCrLf & vbCrLf & sfFrame.GetMethod.ReflectedType.ToString & vbCrLf & sfFrame.GetMethod.Name
        End Try
LblExit:
    End Function

    '''========================================================================================
    ''' <summary>	弥生仕訳ワークを更新(売上データ用) </summary>
    Private Function Update_WF21_SIWAKE_URI(ByVal PI_TaxProcFl As FKDef.genmTaxProcFl,
                                            ByVal PI_ZeidenFl As FKDef.genmZeidenFl,
                                            ByVal PI_KariGak_Sql As String,
                                            ByVal PI_KariZei_Sql As String,
                                            ByVal PI_KasiGak_Sql As String,
                                            ByVal PI_KasiZei_Sql As String,
                                            ByRef PO_ErrMsg As String) As Integer

        ' Sets the four amount columns of WF21_SIWAKE_URI for every row with the given tax
        ' processing flag and line type.
        Dim ErrRtn As Com01Def.Com01Err
        Dim IntRtnCod As Integer
        Dim strSQL As String
        Update_WF21_SIWAKE_URI = -255
        Try
            PO_ErrMsg = ""
            strSQL = ""
            ' The *_Sql arguments are spliced in as raw SQL expressions, not as values. Each row
            ' is therefore computed from its own columns, for example "(ZEIOFF + ZEI)" or
            ' "IKKATUZEI", and a literal such as "0" sets a constant.
            strSQL = strSQL & "UPDATE WF21_SIWAKE_URI "
            strSQL = strSQL & "SET "
            strSQL = strSQL & " KARI_GAK = " & PI_KariGak_Sql & ", "
            strSQL = strSQL & " KARI_ZEI = " & PI_KariZei_Sql & ", "
            strSQL = strSQL & " KASI_GAK = " & PI_KasiGak_Sql & ", "
            strSQL = strSQL & " KASI_ZEI = " & PI_KasiZei_Sql & " "

            ' There is no company or data-number filter, so all rows of the work table that match
            ' the two flags are updated together.
            strSQL = strSQL & "WHERE "
            strSQL = strSQL & " TAX_PROC_FL = " & PI_TaxProcFl & " AND "
            strSQL = strSQL & " ZEIDEN_FL = " & PI_ZeidenFl & " "
            ' The affected-row count is ignored, so a flag pair with no rows still returns 0.
            ErrRtn = gcnnMain.RunSql(strSQL, IntRtnCod)

            ' Only a lock gets its own message. Every other non-Ok result, including a key error,
            ' gets the generic failure message.
            If ErrRtn = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbCrLf &
                            "(弥生仕訳ワーク(売上)"
                GoTo LblExit
            ElseIf ErrRtn <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "弥生仕訳ワーク(売上)の更新に失敗しました。"
                GoTo LblExit
            End If

            ' Success means the UPDATE statement ran, not that any row changed.
            Update_WF21_SIWAKE_URI = 0

        Catch exExcept As Exception
            Dim stMethodInfo As New StackTrace
            Dim sfFrame As StackFrame = stMethodInfo.GetFrame(0)
            PO_ErrMsg = exExcept.Message & vbCrLf & vbCrLf & sfFrame.GetMethod.ReflectedType.ToString & vbCrLf & sfFrame.GetMethod.Name
        End Try
LblExit:
    End Function

    '''========================================================================================
    ''' <summary>	弥生仕訳ワークを更新(仕入データ用) </summary>
    Private Function Update_WF21_SIWAKE_SIR(ByVal PI_TaxProcFl As FKDef.genmTaxProcFl,
                                            ByVal PI_ZeidenFl As FKDef.genmZeidenFl,
                                            ByVal PI_KariGak_Sql As String,
                                            ByVal PI_KariZei_Sql As String,
                                            ByVal PI_KasiGak_Sql As String,
                                            ByVal PI_KasiZei_Sql As String,
                                            ByRef PO_ErrMsg As String) As Integer

        Dim ErrRtn As Com01Def.Com01Err
        Dim IntRtnCod As Integer
        Dim strSQL As String
        Update_WF21_SIWAKE_SIR = -255
        Try
            PO_ErrMsg = ""
            strSQL = ""
            ' Same statement shape and error handling as Update_WF21_SIWAKE_URI, applied to the
            ' purchase work table.
            strSQL = strSQL & "UPDATE WF21_SIWAKE_SIR "
            strSQL = strSQL & "SET "
            ' The expressions come from UpdateWkData_Sir and are evaluated per row inside SQL.
            strSQL = strSQL & " KARI_GAK = " & PI_KariGak_Sql & ", "
            strSQL = strSQL & " KARI_ZEI = " & PI_KariZei_Sql & ", "
            strSQL = strSQL & " KASI_GAK = " & PI_KasiGak_Sql & ", "
            strSQL = strSQL & " KASI_ZEI = " & PI_KasiZei_Sql & " "

            strSQL = strSQL & "WHERE "
            ' Rows are selected only by the two flag columns, with no company or data-number
            ' condition.
            strSQL = strSQL & " TAX_PROC_FL = " & PI_TaxProcFl & " AND "
            strSQL = strSQL & " ZEIDEN_FL = " & PI_ZeidenFl & " "
            ErrRtn = gcnnMain.RunSql(strSQL, IntRtnCod)

            ' A lock gets its own message and any other non-Ok result gets the generic one; in
            ' both cases the return value stays -255.
            If ErrRtn = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbCrLf &
                            "(弥生仕訳ワーク(仕入)"
                GoTo LblExit
            ElseIf ErrRtn <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "弥生仕訳ワーク(仕入)の更新に失敗しました。"
                GoTo LblExit
            End If

            Update_WF21_SIWAKE_SIR = 0

        Catch exExcept As Exception
            Dim stMethodInfo As New StackTrace
            Dim sfFrame As StackFrame = stMethodInfo.GetFrame(0)
            PO_ErrMsg = exExcept.Message & vbCrLf & vbCrLf & sfFrame.GetMethod.ReflectedType.ToString & vbCrLf & sfFrame.GetMethod.Name
        End Try
LblExit:
    End Function

End Module
