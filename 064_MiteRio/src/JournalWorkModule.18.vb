' Reads the purchase journal work table, totals it per supplier, tax processing flag, department
' and the journal master entry for its slip type, and appends one journal entry per total to the
' shared array g_SirSiwake. Rows come back sorted so that each supplier, tax flag and department
' combination is contiguous, and the loop starts a new voucher from the module-level counter
' _journalSlipNo each time that combination changes. When PI_IsAkaTenki is set, only rows whose
' DATA_KBN is not 0 are read, and all amounts are negated in SQL. Progress goes to the form after
' each row, and a cancel click stops the loop. The function returns 0 on success, 15 on an Inv
' read result, -100 on cancel and -255 on any other failure.
Option Strict Off
Option Explicit On

Imports GrapeCity.Win.Editors

Partial Module JournalWorkModule

    '*---------------------------------------------------
    '* Dimステートメントコメント
    '*---------------------------------------------------
    ''''---< Module Level Work Area >---

    '**********************************************************************
    '*      関数名           : ReadWkData_Sir_3_ToriskGrp
    '*      機能             : 仕入勘定ワークデータを大臣仕訳に展開する
    '*                         (取引先・大臣補助コード・売上仕入区分・資金区分)
    '*      返り値           : Integer
    '*                              0 : 正常終了
    '*      機能説明         :　仕入勘定ワークを読み込み一時ファイル（大臣仕訳)
    '*      備考             :
    '*---------------------------------------------------------------------
    '*      履歴             :
    '**********************************************************************
    Private Function ReadWkData_Sir_3_ToriskGrp(ByRef PI_frmSyori As FRM_COM09_001, ByVal PI_IsAkaTenki As Boolean, ByRef PO_ErrMsg As String) As Integer

        '*---------------------------------------------------
        '* ローカル定数定義
        '*---------------------------------------------------

        '*---------------------------------------------------
        '* Dimステートメントコメント
        '*---------------------------------------------------
        Dim nRet As Integer = -255
        Dim r As Com01Def.Com01Err
        Dim sSql As String
        Dim rs As DataSet = Nothing
        Dim di As Integer
        Dim rowcnt As Integer

        ' Break key of the previous row, also carrying the current voucher number, voucher date
        ' and the supplier's sub code and department code used when filling entries.
        Dim key As typGrpKey
        ' Index of the last filled element of g_SirSiwake; it starts at the array's last index and
        ' is incremented before each write.
        Dim iDataCnt As Integer         '登録用明細番号

        '***********************************************************************
        '*  処理の概要
        '*      1.仕入勘定ワークの読み込み
        '*      2.大臣仕訳ワークへの書き込み
        '*      3.進捗管理情報をセット
        '***********************************************************************
        Try
            '--------------------------------------------------------
            '   領域初期化
            '--------------------------------------------------------
            PO_ErrMsg = ""

            ' A fresh key per call, so no break state carries over from an earlier call.
            key = New typGrpKey

            '***********************************************************************
            '*  【処理内容】仕入勘定ワークの読み込み
            '***********************************************************************
            sSql = ""
            ' The inner query sums amounts per group and the outer query then filters out all-zero
            ' groups, which a plain WHERE could not do on the aggregated values.
            sSql = sSql & "SELECT "
            sSql = sSql & " WK.* "
            sSql = sSql & "FROM "
            sSql = sSql & " ("
            sSql = sSql & "SELECT "
            sSql = sSql & " SW.SIRSK_CD, "
            sSql = sSql & " SW.TAX_PROC_FL, "
            sSql = sSql & " SW.M42_DAIJIN_HJO, "
            ' Without department journaling, a constant of four spaces is selected so that
            ' M28_DAIJIN_BMN still exists for the break check and the ORDER BY.
            If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                sSql = sSql & " SW.M28_DAIJIN_BMN, "
            Else
                sSql = sSql & " SPACE(4) AS M28_DAIJIN_BMN, "
            End If
            sSql = sSql & " SW.DENKU_CD, "
            sSql = sSql & " SW.DENKU_RM, "
            sSql = sSql & " SW.ZEIDEN_FL, "
            sSql = sSql & " SW.GENKAKE_FL, "
            sSql = sSql & " SW.SUR_FUGO, "
            sSql = sSql & " SW.TANKA_FUGO, "
            sSql = sSql & " SW.KNG_FUGO, "
            sSql = sSql & " SW.DAIJIN_ZEIKBN, "
            sSql = sSql & " SW.M52_KARI_KMK, "
            sSql = sSql & " SW.M52_KARI_HJO_FL, "
            sSql = sSql & " SW.M52_KARI_HJO, "
            sSql = sSql & " SW.KARI_KMK, "
            sSql = sSql & " SW.KARI_ZEI_KMK, "
            sSql = sSql & " SW.KARI_ZEI_HJO_FL, "
            sSql = sSql & " SW.KASI_KMK, "
            sSql = sSql & " SW.KASI_ZEI_KMK, "
            sSql = sSql & " SW.KASI_ZEI_HJO_FL, "
            sSql = sSql & " DSM.KARI_BMN_FL AS C84_KARI_BMN_FL, "
            sSql = sSql & " DSM.KARI_BMN AS C84_KARI_BMN, "
            sSql = sSql & " DSM.KARI_HJO_FL AS C84_KARI_HJO_FL, "
            sSql = sSql & " DSM.KARI_HJO AS C84_KARI_HJO, "
            sSql = sSql & " DSM.KASI_BMN_FL AS C84_KASI_BMN_FL, "
            sSql = sSql & " DSM.KASI_BMN AS C84_KASI_BMN, "
            sSql = sSql & " DSM.KASI_HJO_FL AS C84_KASI_HJO_FL, "
            sSql = sSql & " DSM.KASI_HJO AS C84_KASI_HJO, "
            sSql = sSql & " DSM.TEKIYOU AS C84_TEKIYOU, "
            sSql = sSql & " DSM.FUSEN AS C84_FUSEN, "
            sSql = sSql & " DSM.DENSI_BUNSYO AS C84_DENSI_BUNSYO, "
            ' For a reversal run every summed amount is multiplied by -1, so the entries carry
            ' opposite signs to the originals.
            If PI_IsAkaTenki Then
                sSql = sSql & " SUM(SW.KIN) * -1 AS KIN, "
                sSql = sSql & " SUM(SW.ZEIOFF) * -1 AS ZEIOFF, "
                sSql = sSql & " SUM(SW.ZEI) * -1 AS ZEI, "
                sSql = sSql & " SUM(SW.IKKATUZEI) * -1 AS IKKATUZEI, "
                sSql = sSql & " SUM(SW.KARI_GAK) * -1 AS KARI_GAK, "
                sSql = sSql & " SUM(SW.KARI_ZEI) * -1 AS KARI_ZEI, "
                sSql = sSql & " SUM(SW.KASI_GAK) * -1 AS KASI_GAK, "
                sSql = sSql & " SUM(SW.KASI_ZEI) * -1 AS KASI_ZEI "
            Else
                sSql = sSql & " SUM(SW.KIN) AS KIN, "
                sSql = sSql & " SUM(SW.ZEIOFF) AS ZEIOFF, "
                sSql = sSql & " SUM(SW.ZEI) AS ZEI, "
                sSql = sSql & " SUM(SW.IKKATUZEI) AS IKKATUZEI, "
                sSql = sSql & " SUM(SW.KARI_GAK) AS KARI_GAK, "
                sSql = sSql & " SUM(SW.KARI_ZEI) AS KARI_ZEI, "
                sSql = sSql & " SUM(SW.KASI_GAK) AS KASI_GAK, "
                sSql = sSql & " SUM(SW.KASI_ZEI) AS KASI_ZEI "
            End If
            sSql = sSql & "FROM "
            sSql = sSql & " WF24_SIWAKE_SIR AS SW "

            ' Inner join: a work row whose DENKU_CD has no C84_DAIJIN row for this company with
            ' TENKI_KBN 3 is dropped. Single quotes in the company code are doubled so the literal
            ' stays intact.
            sSql = sSql & " INNER JOIN C84_DAIJIN AS DSM ON "
            sSql = sSql & "  (SW.DENKU_CD = DSM.DENKU_CD AND "
            sSql = sSql & "   DSM.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' AND "
            sSql = sSql & "   DSM.TENKI_KBN = " & 3 & ") "

            sSql = sSql & "WHERE "
            ' Only rows with KEIJO_FL 1 are read. A row is excluded when its TAX_PROC_FL is 1 or
            ' 3, its ZEI is 0 and its ZEIDEN_FL is 1.
            sSql = sSql & " SW.KEIJO_FL = " & 1 & " AND "
            sSql = sSql & " NOT (SW.TAX_PROC_FL IN ( " & 1 & ", " & 3 & ") AND  SW.ZEI = 0 AND SW.ZEIDEN_FL = " & 1 & ") AND "
            ' Reversal runs read rows with DATA_KBN other than 0, and normal runs read only
            ' DATA_KBN 0, so the two modes never read the same rows.
            If PI_IsAkaTenki Then
                sSql = sSql & " SW.DATA_KBN <> " & 0 & " "
            Else
                sSql = sSql & " SW.DATA_KBN = " & 0 & " "
            End If
            ' Every non-summed column of the select list must appear here. M28_DAIJIN_BMN is
            ' grouped only when it is a real column, because otherwise it is the constant.
            sSql = sSql & "GROUP BY "
            sSql = sSql & " SW.SIRSK_CD, "
            sSql = sSql & " SW.TAX_PROC_FL, "
            sSql = sSql & " SW.M42_DAIJIN_HJO, "
            If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                sSql = sSql & " SW.M28_DAIJIN_BMN, "
            End If
            sSql = sSql & " SW.DENKU_CD, "
            sSql = sSql & " SW.DENKU_RM, "
            sSql = sSql & " SW.ZEIDEN_FL, "
            sSql = sSql & " SW.GENKAKE_FL, "
            sSql = sSql & " SW.SUR_FUGO, "
            sSql = sSql & " SW.TANKA_FUGO, "
            sSql = sSql & " SW.KNG_FUGO, "
            sSql = sSql & " SW.DAIJIN_ZEIKBN, "
            sSql = sSql & " SW.M52_KARI_KMK, "
            sSql = sSql & " SW.M52_KARI_HJO_FL, "
            sSql = sSql & " SW.M52_KARI_HJO, "
            sSql = sSql & " SW.KARI_KMK, "
            sSql = sSql & " SW.KARI_ZEI_KMK, "
            sSql = sSql & " SW.KARI_ZEI_HJO_FL, "
            sSql = sSql & " SW.KASI_KMK, "
            sSql = sSql & " SW.KASI_ZEI_KMK, "
            sSql = sSql & " SW.KASI_ZEI_HJO_FL, "
            sSql = sSql & " DSM.KARI_BMN_FL, "
            sSql = sSql & " DSM.KARI_BMN, "
            sSql = sSql & " DSM.KARI_HJO_FL, "
            sSql = sSql & " DSM.KARI_HJO, "
            sSql = sSql & " DSM.KASI_BMN_FL, "
            sSql = sSql & " DSM.KASI_BMN, "
            sSql = sSql & " DSM.KASI_HJO_FL, "
            sSql = sSql & " DSM.KASI_HJO, "
            sSql = sSql & " DSM.TEKIYOU, "
            sSql = sSql & " DSM.FUSEN, "
            sSql = sSql & " DSM.DENSI_BUNSYO "
            sSql = sSql & ") AS WK "
            sSql = sSql & "WHERE "
            ' A group survives unless all four debit and credit amounts are zero. Negation in
            ' reversal mode does not change which groups are zero.
            sSql = sSql & " NOT (WK.KARI_GAK = 0 AND WK.KARI_ZEI = 0 AND WK.KASI_GAK = 0 AND WK.KASI_ZEI = 0) "
            sSql = sSql & "ORDER BY "
            ' The first keys match the break check in the loop. If this order changed, one
            ' combination could be split and get several voucher numbers.
            If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                sSql = sSql & " WK.SIRSK_CD, WK.TAX_PROC_FL, WK.M28_DAIJIN_BMN, WK.KASI_KMK, WK.DENKU_CD "
            Else
                sSql = sSql & " WK.SIRSK_CD, WK.TAX_PROC_FL, WK.KASI_KMK, WK.DENKU_CD "
            End If

            rs = New DataSet
            ' An Inv result returns 15 with no message. Any other nonzero result sets a message
            ' and leaves nRet at -255.
            r = FK01.gcnnMain.ExecuteAdapter(sSql, rs, "")
            If r <> 0 Then
                If r = Com01Def.Com01Err.Inv Then
                    nRet = 15
                    Exit Try
                Else
                    PO_ErrMsg = "大臣仕訳ワーク(仕入)の読み込みに失敗しました。"
                    Exit Try
                End If
            End If

            ' The array grows by the row count, keeping earlier entries. Example: with a length of
            ' 5 (indices 0 to 4) and 3 rows, iDataCnt is 4 and the new upper bound is 7, so
            ' entries 5 to 7 are filled. With no rows, the size is unchanged.
            iDataCnt = g_SirSiwake.Length - 1
            ReDim Preserve g_SirSiwake(iDataCnt + rs.Tables(0).Rows.Count)
            ' These values cannot match a real trimmed code or a tax flag from the table, so the
            ' first row always starts a voucher.
            key.TORISK_CD = "*---Dummy---*"
            key.TAX_PROC_FL = -1
            key.BUKA_DAIJIN_BMN = "*---Dummy---*"
            rowcnt = 0

            For di = 0 To rs.Tables(0).Rows.Count - 1
                Dim objRow As DataRow = rs.Tables(0).Rows(di)

                ' Values are compared trimmed. Without department journaling the four spaces trim
                ' to an empty string, so only supplier and tax flag decide the break.
                If CStr(objRow("SIRSK_CD")).Trim <> key.TORISK_CD OrElse
                CInt(objRow("TAX_PROC_FL")) <> key.TAX_PROC_FL OrElse CStr(objRow("M28_DAIJIN_BMN")).Trim <> key.BUKA_DAIJIN_BMN Then
                    '取引先コード、課税区分、大臣部門補助が前レコードのものと違っていれば伝票番号再付番

                    key.DATA_NO = 0
                    ' The counter lives at module level, so voucher numbers continue from those
                    ' issued before this call.
                    _journalSlipNo = _journalSlipNo + 1
                    key.VoucherNo = _journalSlipNo            '内部指定伝票番号

                    ' When g_nSyutuKjn is 0 the voucher gets the end date of the range; otherwise
                    ' it gets the start date converted by Com06_99toDD.
                    If g_nSyutuKjn = 0 Then
                        key.VoucherDate = VoucherDateTo.Trim      '伝票日付
                    Else
                        key.VoucherDate = Com06.Com06_99toDD(VoucherDateFrom.Trim)     '伝票日付
                    End If
                    '-----取引先コード、課税区分が前レコードのものと違っていればそれも保管
                    key.TORISK_CD = CStr(objRow("SIRSK_CD")).Trim                    '取引先コード
                    ' With Option Strict Off, Object values from DataRow fields are converted
                    ' implicitly on assignment here and in the field assignments below.
                    key.TAX_PROC_FL = objRow("TAX_PROC_FL")                     '課税区分
                    key.TORISK_DAIJIN_HJO = CStr(objRow("M42_DAIJIN_HJO")).Trim      '取引先大臣補助
                    key.BUKA_DAIJIN_BMN = CStr(objRow("M28_DAIJIN_BMN")).Trim        '部課大臣部門
                    ' rowcnt counts entries within the current voucher and restarts at each break.
                    rowcnt = 0
                End If

                Dim IsGyakuSiwake As Boolean
                ' The row is a reverse entry when quantity and unit price signs differ (for
                ' example -1 × 1 = -1), or when both are 0 and the amount sign is -1.
                If CInt(objRow("SUR_FUGO")) * CInt(objRow("TANKA_FUGO")) = -1 Then
                    IsGyakuSiwake = True
                ElseIf CInt(objRow("SUR_FUGO")) = 0 AndAlso
                    CInt(objRow("TANKA_FUGO")) = 0 AndAlso
                    CInt(objRow("KNG_FUGO")) = -1 Then
                    IsGyakuSiwake = True
                Else
                    IsGyakuSiwake = False
                End If

                ' The index is incremented before writing, so the first entry lands at the array's
                ' old length.
                iDataCnt = iDataCnt + 1
                rowcnt = rowcnt + 1

                With g_SirSiwake(iDataCnt)

                    .DATA_NO = key.DATA_NO                      'データ番号
                    .DENPYO_YMD = key.VoucherDate                   '伝票日付
                    .DENPYO_NO = key.VoucherNo                     '伝票番号

                    ' For slip type "114" the debit account and sub code come from the M52
                    ' columns, and the tax-side debit account and sub code simply copy them.
                    If CStr(objRow("DENKU_CD")).Trim = "114" Then
                        .KARI_KMK = CStr(objRow("M52_KARI_KMK")).Trim                                               '借方勘定科目（相手）
                        If CInt(objRow("M52_KARI_HJO_FL")) = 1 Then
                            .KARI_HJO = CStr(objRow("M52_KARI_HJO")).Trim                                           '借方補助コード
                        Else
                            .KARI_HJO = ""
                        End If
                        .KARI_ZEI_KMK = .KARI_KMK
                        .KARI_ZEI_HJO = .KARI_HJO
                    Else
                        .KARI_KMK = objRow("KARI_KMK")                                               '借方勘定科目（相手）
                        ' With the C84 flag at 1 the supplier's sub code is used, trimmed and
                        ' left-padded to 4 (for example "12" becomes "  12"). Otherwise the
                        ' master's fixed sub code is used.
                        If CInt(objRow("C84_KARI_HJO_FL")) = 1 Then
                            .KARI_HJO = key.TORISK_DAIJIN_HJO.Trim.PadLeft(4)                                    '借方補助コード
                        Else
                            .KARI_HJO = objRow("C84_KARI_HJO")                                               '借方補助コード
                        End If
                        .KARI_ZEI_KMK = objRow("KARI_ZEI_KMK")                                               '借方勘定科目（対象）
                        ' The tax-side sub code repeats the debit sub code only when
                        ' KARI_ZEI_HJO_FL is 1; otherwise it is four spaces.
                        If CInt(objRow("KARI_ZEI_HJO_FL")) = 1 Then
                            .KARI_ZEI_HJO = .KARI_HJO                                                       '借方補助コード（対象）
                        Else
                            .KARI_ZEI_HJO = Space(4)                                                        '借方補助コード（対象）
                        End If
                    End If

                    ' Departments follow the same rule as sub codes, with the flag 1 case taking
                    ' the group's department. Without department journaling they are always four
                    ' spaces.
                    If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                        If CInt(objRow("C84_KARI_BMN_FL")) = 1 Then
                            .KARI_BMN = key.BUKA_DAIJIN_BMN.Trim.PadLeft(4)                                      '借方部門コード
                        Else
                            .KARI_BMN = objRow("C84_KARI_BMN")                                               '借方部門コード
                        End If
                    Else
                        .KARI_BMN = Space(4)                                                            '借方部門コード
                    End If
                    .KARI_ZEIKBN = objRow("DAIJIN_ZEIKBN")                                              '借方税区分
                    .KARI_GAK = objRow("KARI_GAK")                                                      '借方金額
                    .KARI_ZEI = objRow("KARI_ZEI")                                                      '借方消費税額
                    ' The debit tax flag depends on the purchase transfer kind, the group's tax
                    ' flag, ZEIDEN_FL and the reverse flag. The credit side always gets a blank
                    ' tax class and the Exclude flag.
                    .KARI_ZEI_FL = GetKariZeiFl(g_nSirTenkiKbn, key.TAX_PROC_FL, objRow("ZEIDEN_FL"), IsGyakuSiwake)           '借方消費税仕訳フラグ
                    .KASI_KMK = objRow("KASI_KMK")                                              '貸方勘定科目（相手）
                    If CInt(objRow("C84_KASI_HJO_FL")) = 1 Then
                        .KASI_HJO = key.TORISK_DAIJIN_HJO.Trim.PadLeft(4)                                    '貸方補助コード
                    Else
                        .KASI_HJO = objRow("C84_KASI_HJO")                                              '貸方補助コード
                    End If
                    .KASI_ZEI_KMK = objRow("KASI_ZEI_KMK")                                              '貸方勘定科目（対象）

                    If CInt(objRow("KASI_ZEI_HJO_FL")) = 1 Then
                        .KASI_ZEI_HJO = .KASI_HJO                                                       '貸方補助コード（対象）
                    Else
                        .KASI_ZEI_HJO = Space(4)                                                        '貸方補助コード（対象）
                    End If
                    If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                        If CInt(objRow("C84_KASI_BMN_FL")) = 1 Then
                            .KASI_BMN = key.BUKA_DAIJIN_BMN.Trim.PadLeft(4)                                      '貸方部門コード
                        Else
                            .KASI_BMN = objRow("C84_KASI_BMN")                                           '貸方部門コード
                        End If
                    Else
                        .KASI_BMN = Space(4)                                                            '貸方部門コード
                    End If
                    .KASI_ZEIKBN = C_ZEIKBN_BLANK                                                   '貸方税区分
                    .KASI_GAK = objRow("KASI_GAK")                                                      '貸方金額
                    .KASI_ZEI = objRow("KASI_ZEI")                                                      '貸方消費税額
                    .KASI_ZEI_FL = JournalTaxFlag.Exclude                                                '貸方消費税仕訳フラグ
                    ' An empty master summary is replaced by the last four characters of the start
                    ' and end range values, or of the start value only when g_nSyutuKjn is not 0,
                    ' followed by the supplier code and sub code.
                    .Summary = CStr(objRow("C84_TEKIYOU")).Trim                       '摘 要
                    If .Summary = "" Then
                        If g_nSyutuKjn = 0 Then
                            .Summary = Right(VoucherDateFrom, 4) & "～" & Right(VoucherDateTo, 4) & " " & Trim(key.TORISK_CD) & " " & Trim(key.TORISK_DAIJIN_HJO)
                        Else
                            '指定された伝票のみの場合
                            .Summary = Right(VoucherDateFrom, 4) & " " & Trim(key.TORISK_CD) & " " & Trim(key.TORISK_DAIJIN_HJO)
                        End If
                    End If
                    .FUSEN = objRow("C84_FUSEN")                                                        '付箋コード
                    .DENSI_BUNSYO = CStr(objRow("C84_DENSI_BUNSYO")).Trim                 '電子帳簿文書

                    ' Bill and name fields are reset explicitly so that no values from an earlier
                    ' entry in this slot remain.
                    .BillNo = ""                                                                    '手形NO
                    .TEG_SYUBETU = genmDjnTegSyubetu.None                                           '手形種類
                    .BillDate = ""                                                                               '手形期日
                    .TORISK_NM = ""                                                                             '取引先名称
                    .BANK_NM = ""                                                                               '銀行支店名称
                    .GyakuSiwakeFlg = IsGyakuSiwake
                    ' The completed element is passed to GyakuSiwake only when it was marked as a
                    ' reverse entry.
                    If g_SirSiwake(iDataCnt).GyakuSiwakeFlg Then
                        GyakuSiwake(g_SirSiwake(iDataCnt))
                    End If
                End With

                ' Progress is the step's base value plus the percentage of rows done. Example: 50
                ' rows with di at 24 gives 25 × 100 / 50 = 50. The row count cannot be zero inside
                ' the loop.
                PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, _
                                         m_Step_ReadWk.PbrVal + CInt(((di + 1) * 100) / rs.Tables(0).Rows.Count), _
                                         m_Step_ReadWk.PbrMax)
                ' DoEvents lets the form handle a cancel click, which is then checked once per
                ' row. Entries already written stay in g_SirSiwake after a cancel.
                System.Windows.Forms.Application.DoEvents()
                If PI_frmSyori.CancelClicked = True Then
                    nRet = -100
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If
            Next

            nRet = 0                          '正常終了
        Catch ex As System.Exception
            ' Frame 0 is this method, so the message names its type and name. nRet stays -255.
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & st.GetMethod().ReflectedType.ToString() & ControlChars.CrLf & st.GetMethod().Name
        Finally
            'エラーが発生しても残りの処理は行う
            Try
                ' Cleanup errors are swallowed so the progress update below still runs.
                If Not rs Is Nothing Then
                    rs.Dispose()
                    rs = Nothing
                End If
            Catch ex2 As System.Exception
                '無視
            End Try
            'テーブル関連の進捗状況更新
            m_Step_ReadWk.PbrVal = m_Step_ReadWk.PbrVal + 100
            ' The step base advances by 100 on every exit (success, cancel or error), so the next
            ' step's progress starts from a consistent value.
            PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal, m_Step_ReadWk.PbrMax)
        End Try
        Return nRet
    End Function

End Module
