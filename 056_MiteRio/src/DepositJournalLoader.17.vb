' Reads the purchase journal work table, totals it into one entry per group, and appends those
' entries to the end of g_SirSiwake. The SQL groups rows by supplier, tax processing flag,
' department and journal columns. When PI_IsAkaTenki is set, it takes the other DATA_KBN rows and
' negates every total. The loop then walks the sorted rows and starts a new group whenever the
' supplier, tax flag or department changes. Each entry takes its keys and debit/credit fields from
' that group, and progress is reported to the calling form, which can cancel between rows.
Option Strict Off
Option Explicit On

Partial Module DepositJournalLoader

    'データ読み込み
    Private Function ReadWkData_Sir_3_ToriskGrp(ByRef PI_frmSyori As FRM_COM09_001, ByVal PI_IsAkaTenki As Boolean, ByRef PO_ErrMsg As String) As Integer

        ' Failure code that is returned when the query fails with anything other than Inv, or when
        ' an exception is caught; only a full pass through the loop sets it to 0.
        Dim Ret As Integer = -255
        Dim ErrCode As Com01Def.Com01Err

        Dim SQLStr As String
        Dim rs As DataSet = Nothing

        Dim DataCnt As Integer
        Dim CMENOCnt As Integer
        Dim SetSirSiwakeCnt As Integer
        Dim BI2JyuFlg As Boolean

        Dim GrpKey As typGrpKey = New typGrpKey()
        Dim IsGyakuSiwake As Boolean

        Try
            PO_ErrMsg = ""

            SQLStr = ""
            'データの読み込み
            SQLStr = SQLStr & "SELECT "
            SQLStr = SQLStr & " WK.* "
            SQLStr = SQLStr & "FROM "
            SQLStr = SQLStr & " ("
            SQLStr = SQLStr & "SELECT "
            SQLStr = SQLStr & " SW.SIRSK_CD, "                              '仕入先コード
            SQLStr = SQLStr & " SW.TAX_PROC_FL, "                           '税処理区分
            SQLStr = SQLStr & " SW.M42_SIRSK_RM, "                          '仕入先名
            SQLStr = SQLStr & " SW.M42_BUGYO_TORISK, "                      '仕入先部課コード
            SQLStr = SQLStr & " SW.M32_BUGYO_TORISK, "                      '得意先部課コード
            ' When department journaling is on, the department column is read as is. Otherwise a
            ' constant blank is selected, which trims to "", so rows group only by supplier and
            ' tax flag. The GROUP BY below leaves the column out in that case because it is a
            ' constant.
            If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                SQLStr = SQLStr & " SW.M28_BUGYO_BMN, "                     '部課部門コード
            Else
                '仕訳部門を使用しない場合は部門を空固定にする
                SQLStr = SQLStr & " SPACE(4) AS M28_BUGYO_BMN, "            '部課部門コード
            End If
            SQLStr = SQLStr & " SW.DENKU_CD, "                              '伝区コード
            SQLStr = SQLStr & " SW.DENKU_RM, "                              '伝区略称
            SQLStr = SQLStr & " SW.ZEIDEN_FL, "                             '税伝フラグ
            SQLStr = SQLStr & " SW.GENKAKE_FL, "                            '原価科目フラグ
            SQLStr = SQLStr & " SW.SUR_FUGO, "                              '数量符号
            SQLStr = SQLStr & " SW.TANKA_FUGO, "                            '単価符号
            SQLStr = SQLStr & " SW.KNG_FUGO, "                              '金額符号
            SQLStr = SQLStr & " SW.KAZEI_CD, "                              '課税コード
            SQLStr = SQLStr & " SW.ZEIRIT, "                                '税率
            SQLStr = SQLStr & " SW.BUGYO_I_ZEIKBN, "                        '部課入力税区分
            SQLStr = SQLStr & " SW.M52_KARI_KMK, "                          '科目マスタ.借方貸方科目コード
            SQLStr = SQLStr & " SW.M52_KARI_HJO_FL, "                       '科目マスタ.借方貸方補助有フラグ
            SQLStr = SQLStr & " SW.M52_KARI_HJO, "                          '科目マスタ.借方貸方補助
            SQLStr = SQLStr & " SW.KARI_KMK, "                              '科目マスタ（借方科目コード）
            SQLStr = SQLStr & " SW.KASI_KMK, "                              '科目マスタ（貸方科目コード）
            '↓2019/12/26 電子印鑑
            SQLStr = SQLStr & " ISNULL(M01H.ZEIRIT_KBN,0) AS ZEIRIT_KBN, "  '消費税コードマスタ.税率区分
            '↑2019/12/26 電子印鑑
            SQLStr = SQLStr & " BSM.KARI_BMN_FL AS C83_KARI_BMN_FL, "       '部課摘要借方部門フラグ
            SQLStr = SQLStr & " BSM.KARI_BMN AS C83_KARI_BMN, "             '部課摘要借方部門
            SQLStr = SQLStr & " BSM.KARI_HJO_FL AS C83_KARI_HJO_FL, "       '部課摘要借方補助フラグ
            SQLStr = SQLStr & " BSM.KARI_TORISK_KBN AS C83_KARI_TORISK_KBN, "       '部課摘要借方取引先区分
            SQLStr = SQLStr & " BSM.KASI_BMN_FL AS C83_KASI_BMN_FL, "       '部課摘要貸方部門フラグ
            SQLStr = SQLStr & " BSM.KASI_BMN AS C83_KASI_BMN, "             '部課摘要貸方部門
            SQLStr = SQLStr & " BSM.KASI_HJO_FL AS C83_KASI_HJO_FL, "       '部課摘要貸方補助フラグ
            SQLStr = SQLStr & " BSM.KASI_TORISK_KBN AS C83_KASI_TORISK_KBN, "       '部課摘要貸方取引先区分
            SQLStr = SQLStr & " BSM.TEKIYOU AS C83_TEKIYOU, "               '部課摘要摘要
            SQLStr = SQLStr & " BSM.FUSEN_COLOR AS C83_FUSEN_COLOR, "       '部課摘要付箋色
            SQLStr = SQLStr & " BSM.FUSEN_MOJI AS C83_FUSEN_MOJI, "         '部課摘要付箋文字
            ' For this mode every summed amount is multiplied by -1, so a group total of 5000
            ' becomes -5000. The WHERE clause below then picks the DATA_KBN <> 0 rows instead of
            ' the DATA_KBN = 0 rows.
            If PI_IsAkaTenki Then
                SQLStr = SQLStr & " SUM(SW.KIN) * -1 AS KIN, "              '本体金額
                SQLStr = SQLStr & " SUM(SW.ZEIOFF) * -1 AS ZEIOFF, "        '非課税額
                SQLStr = SQLStr & " SUM(SW.ZEI) * -1 AS ZEI, "              '外税額
                SQLStr = SQLStr & " SUM(SW.IKKATUZEI) * -1 AS IKKATUZEI, "  '一括税額
                SQLStr = SQLStr & " SUM(SW.KARI_GAK) * -1 AS KARI_GAK, "    '借方仮計金額
                SQLStr = SQLStr & " SUM(SW.KARI_ZEI) * -1 AS KARI_ZEI, "    '借方仮計消費税額
                SQLStr = SQLStr & " SUM(SW.KASI_GAK) * -1 AS KASI_GAK, "    '貸方仮計金額
                SQLStr = SQLStr & " SUM(SW.KASI_ZEI) * -1 AS KASI_ZEI "     '貸方仮計消費税額
            Else
                SQLStr = SQLStr & " SUM(SW.KIN) AS KIN, "              '本体金額
                SQLStr = SQLStr & " SUM(SW.ZEIOFF) AS ZEIOFF, "        '非課税額
                SQLStr = SQLStr & " SUM(SW.ZEI) AS ZEI, "              '外税額
                SQLStr = SQLStr & " SUM(SW.IKKATUZEI) AS IKKATUZEI, "  '一括税額
                SQLStr = SQLStr & " SUM(SW.KARI_GAK) AS KARI_GAK, "    '借方仮計金額
                SQLStr = SQLStr & " SUM(SW.KARI_ZEI) AS KARI_ZEI, "    '借方仮計消費税額
                SQLStr = SQLStr & " SUM(SW.KASI_GAK) AS KASI_GAK, "    '貸方仮計金額
                SQLStr = SQLStr & " SUM(SW.KASI_ZEI) AS KASI_ZEI "     '貸方仮計消費税額
            End If
            SQLStr = SQLStr & "FROM "
            SQLStr = SQLStr & " WF23_SIWAKE_SIR AS SW "
            SQLStr = SQLStr & " INNER JOIN C83_BUGYO AS BSM ON "
            SQLStr = SQLStr & "  (SW.DENKU_CD = BSM.DENKU_CD AND "
            ' Single quotes in the company code are doubled so the value fits inside the SQL
            ' string literal.
            SQLStr = SQLStr & "   BSM.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' AND "
            SQLStr = SQLStr & "   BSM.TENKI_KBN = " & 3 & ") "
            '↓2019/12/26 電子印鑑
            SQLStr = SQLStr & " LEFT JOIN M01_KAZEI_HD AS M01H ON "
            SQLStr = SQLStr & "  (SW.KAZEI_CD = M01H.KAZEI ) "
            '↑2019/12/26 電子印鑑
            SQLStr = SQLStr & "WHERE "
            SQLStr = SQLStr & " SW.KEIJO_FL = " & 1 & " AND "
            ' Drops detail rows that have TAX_PROC_FL 1 or 3, a zero ZEI and ZEIDEN_FL 1 all at
            ' once. A row that meets only some of these conditions is kept.
            SQLStr = SQLStr & " NOT (SW.TAX_PROC_FL IN ( " & 1 & ", " & 3 & ") AND " & " SW.ZEI = 0 AND SW.ZEIDEN_FL = " & 1 & ") AND "
            If PI_IsAkaTenki Then
                SQLStr = SQLStr & " SW.DATA_KBN <> " & 0 & " "
            Else
                SQLStr = SQLStr & " SW.DATA_KBN = " & 0 & " "
            End If
            SQLStr = SQLStr & "GROUP BY "
            SQLStr = SQLStr & " SW.SIRSK_CD, "                              '仕入先コード
            SQLStr = SQLStr & " SW.TAX_PROC_FL, "                           '税処理区分
            SQLStr = SQLStr & " SW.M42_SIRSK_RM, "                          '仕入先名
            SQLStr = SQLStr & " SW.M42_BUGYO_TORISK, "                      '仕入先部課コード
            SQLStr = SQLStr & " SW.M32_BUGYO_TORISK, "                      '得意先部課コード
            If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                SQLStr = SQLStr & " SW.M28_BUGYO_BMN, "                     '部課部門コード
            End If
            SQLStr = SQLStr & " SW.DENKU_CD, "                              '伝区コード
            SQLStr = SQLStr & " SW.DENKU_RM, "                              '伝区略称
            SQLStr = SQLStr & " SW.ZEIDEN_FL, "                             '税伝フラグ
            SQLStr = SQLStr & " SW.GENKAKE_FL, "                            '原価科目フラグ
            SQLStr = SQLStr & " SW.SUR_FUGO, "                              '数量符号
            SQLStr = SQLStr & " SW.TANKA_FUGO, "                            '単価符号
            SQLStr = SQLStr & " SW.KNG_FUGO, "                              '金額符号
            SQLStr = SQLStr & " SW.KAZEI_CD, "                              '課税コード
            SQLStr = SQLStr & " SW.ZEIRIT, "                                '税率
            SQLStr = SQLStr & " SW.BUGYO_I_ZEIKBN, "                        '部課入力税区分
            SQLStr = SQLStr & " SW.M52_KARI_KMK, "                          '科目マスタ.借方貸方科目コード
            SQLStr = SQLStr & " SW.M52_KARI_HJO_FL, "                       '科目マスタ.借方貸方補助有フラグ
            SQLStr = SQLStr & " SW.M52_KARI_HJO, "                          '科目マスタ.借方貸方補助
            SQLStr = SQLStr & " SW.KARI_KMK, "                              '科目マスタ（借方科目コード）
            SQLStr = SQLStr & " SW.KASI_KMK, "                              '科目マスタ（貸方科目コード）
            '↓2019/12/26 電子印鑑
            SQLStr = SQLStr & " M01H.ZEIRIT_KBN, "                          '消費税コードマスタ.税率区分
            '↑2019/12/26 電子印鑑
            SQLStr = SQLStr & " BSM.KARI_BMN_FL, "                          'C83_BUGYO.KARI_BMN_FL
            SQLStr = SQLStr & " BSM.KARI_BMN, "                             'C83_BUGYO.KARI_BMN
            SQLStr = SQLStr & " BSM.KARI_HJO_FL, "                          'C83_BUGYO.KARI_HJO_FL
            SQLStr = SQLStr & " BSM.KARI_TORISK_KBN, "                      'C83_BUGYO.KARI_TORISK_KBN
            SQLStr = SQLStr & " BSM.KASI_BMN_FL, "                          'C83_BUGYO.KASI_BMN_FL
            SQLStr = SQLStr & " BSM.KASI_BMN, "                             'C83_BUGYO.KASI_BMN
            SQLStr = SQLStr & " BSM.KASI_HJO_FL, "                          'C83_BUGYO.KASI_HJO_FL
            SQLStr = SQLStr & " BSM.KASI_TORISK_KBN, "                      'C83_BUGYO.KASI_TORISK_KBN
            SQLStr = SQLStr & " BSM.TEKIYOU, "                              'C83_BUGYO.TEKIYOU
            SQLStr = SQLStr & " BSM.FUSEN_COLOR, "                          'C83_BUGYO.FUSEN_COLOR
            SQLStr = SQLStr & " BSM.FUSEN_MOJI "                            'C83_BUGYO.FUSEN_MOJI
            SQLStr = SQLStr & ") AS WK "
            SQLStr = SQLStr & "WHERE "

            ' The outer query removes any group whose four debit and credit totals are all zero,
            ' so a group netting to 0/0/0/0 produces no entry.
            SQLStr = SQLStr & " NOT (WK.KARI_GAK = 0 AND WK.KARI_ZEI = 0 AND WK.KASI_GAK = 0 AND WK.KASI_ZEI = 0) "

            SQLStr = SQLStr & "ORDER BY "
            ' The sort begins with the same columns the loop uses as its group-break key. This
            ' keeps each group's rows adjacent; with any other order a supplier could be split
            ' into several groups.
            If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                SQLStr = SQLStr & " WK.SIRSK_CD, WK.TAX_PROC_FL, WK.M28_BUGYO_BMN, WK.KASI_KMK, WK.DENKU_CD "
            Else
                SQLStr = SQLStr & " WK.SIRSK_CD, WK.TAX_PROC_FL, WK.KASI_KMK, WK.DENKU_CD "
            End If
            rs = New DataSet

            ErrCode = FK01.gcnnMain.ExecuteAdapter(SQLStr, rs, "")
            If ErrCode <> 0 Then
                ' An invalid-cursor result returns 15 and leaves PO_ErrMsg empty. Every other
                ' nonzero code keeps -255 and sets the message.
                If ErrCode = Com01Def.Com01Err.Inv Then
                    '無効なカーソルの場合
                    Ret = 15
                    GoTo ExitPath
                End If

                PO_ErrMsg = "奉行仕訳ワーク(仕入)の読み込みに失敗しました。"
                GoTo ExitPath
            End If

            '既存データの最終インデックスを取得
            CMENOCnt = g_SirSiwake.Length - 1

            ' CMENOCnt is the last existing index, so the new upper bound adds exactly one slot
            ' per fetched row. For example, 10 existing entries (index 9) plus 4 rows gives an
            ' upper bound of 13, and the loop fills 10 to 13.
            ReDim Preserve g_SirSiwake(CMENOCnt + rs.Tables(0).Rows.Count)

            ' These sentinel values differ from the first fetched row's key, so the first row
            ' always opens a group.
            GrpKey.TORISK_CD = "*---Dummy---*"
            GrpKey.TAX_PROC_FL = (-1)
            GrpKey.BUKA_BUGYO_BMN = "*---Dummy---*"

            SetSirSiwakeCnt = 0
            BI2JyuFlg = False

            For DataCnt = 0 To rs.Tables(0).Rows.Count - 1
                Dim WkRow As DataRow = rs.Tables(0).Rows(DataCnt)

                ' A group break happens when the trimmed supplier code, the tax flag or the
                ' trimmed department differs from the previous row's key. Rows in between share
                ' the header values copied into GrpKey.
                If CStr(WkRow.Item("SIRSK_CD")).Trim <> GrpKey.TORISK_CD OrElse _
                      CInt(WkRow.Item("TAX_PROC_FL")) <> GrpKey.TAX_PROC_FL OrElse _
                      CStr(WkRow.Item("M28_BUGYO_BMN")).Trim <> GrpKey.BUKA_BUGYO_BMN Then
                    '伝票番号集計行を設定する。

                    BI2JyuFlg = True

                    'キー項目を設定する。
                    GrpKey.DATA_NO = 0
                    ' Every group gets data number 0 and the total voucher number. The date is the
                    ' trimmed end date when g_nSyutuKjn is 0; otherwise it is the converted start
                    ' date.
                    GrpKey.DEN_NO = C_DEN_NO_TOTAL
                    If g_nSyutuKjn = 0 Then
                        GrpKey.DEN_YMD = VoucherDateTo.Trim
                    Else
                        GrpKey.DEN_YMD = Com06.Com06_99toDD(VoucherDateFrom.Trim)
                    End If

                    GrpKey.TORISK_CD = CStr(WkRow.Item("SIRSK_CD")).Trim
                    GrpKey.TORISK_RM = CStr(WkRow.Item("M42_SIRSK_RM")).Trim
                    GrpKey.TAX_PROC_FL = CInt(WkRow.Item("TAX_PROC_FL"))
                    GrpKey.TOKSK_BUGYO_TORISK = ""
                    GrpKey.SIRSK_BUGYO_TORISK = CStr(WkRow.Item("M42_BUGYO_TORISK")).Trim
                    GrpKey.BUKA_BUGYO_BMN = CStr(WkRow.Item("M28_BUGYO_BMN")).Trim

                    ' Before the key is reset, the last entry of the group that just closed gets
                    ' its flag again: "*" if the group held one row and " " if it held more.
                    ' SetSirSiwakeCnt is 0 only on the first row, so nothing is touched before the
                    ' first group exists.
                    If SetSirSiwakeCnt > 0 Then
                        If SetSirSiwakeCnt = 1 Then
                            g_SirSiwake(CMENOCnt).DENPYO_FL = "*"
                        Else
                            g_SirSiwake(CMENOCnt).DENPYO_FL = " "
                        End If
                    End If

                    SetSirSiwakeCnt = 0

                End If

                ' The entry counts as reversed when the quantity sign times the unit price sign is
                ' -1 (for example -1 × 1). It also counts as reversed when both of those signs are
                ' 0 and the amount sign is -1. Signs of -1 × -1 give 1 and are not reversed.
                IsGyakuSiwake = If(((CInt(WkRow.Item("SUR_FUGO")) * CInt(WkRow.Item("TANKA_FUGO"))) = -1), True, If(CInt(WkRow.Item("SUR_FUGO")) = 0 AndAlso CInt(WkRow.Item("TANKA_FUGO")) = 0 AndAlso CInt(WkRow.Item("KNG_FUGO")) = -1, True, False))

                CMENOCnt = CMENOCnt + 1
                SetSirSiwakeCnt = SetSirSiwakeCnt + 1

                ' The first entry of each group is flagged "*" because BI2JyuFlg was set at the
                ' break, and later entries get " ". A group of three rows therefore yields "*", "
                ' ", " ".
                With g_SirSiwake(CMENOCnt)
                    If BI2JyuFlg Then
                        .DENPYO_FL = "*"
                    Else
                        .DENPYO_FL = " "
                    End If
                    .DATA_NO = GrpKey.DATA_NO
                    .DENPYO_YMD = GrpKey.DEN_YMD
                    .DENPYO_NO = GrpKey.DEN_NO

                    ' For voucher class "114" the debit account comes from the account master
                    ' columns, and its sub-account is used only when the master's sub-account flag
                    ' is 1. Every other class takes KARI_KMK with no sub-account.
                    If CStr(WkRow.Item("DENKU_CD")).Trim = "114" Then
                        .KARI_KMK = CStr(WkRow.Item("M52_KARI_KMK")).Trim
                        If CInt(WkRow.Item("M52_KARI_HJO_FL")) = 1 Then
                            .KARI_HJO = CStr(WkRow.Item("M52_KARI_HJO")).Trim
                        Else
                            .KARI_HJO = ""
                        End If
                    Else
                        .KARI_KMK = CStr(WkRow.Item("KARI_KMK")).Trim
                        .KARI_HJO = ""
                    End If

                    ' With department journaling on, flag 1 copies the group's department and any
                    ' other value uses the fixed department from C83_BUGYO. With journaling off,
                    ' the department stays blank.
                    If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                        If CInt(WkRow.Item("C83_KARI_BMN_FL")) = 1 Then
                            .KARI_BMN = GrpKey.BUKA_BUGYO_BMN
                        Else
                            .KARI_BMN = CStr(WkRow.Item("C83_KARI_BMN")).Trim
                        End If
                    Else
                        .KARI_BMN = ""
                    End If

                    .KARI_GAK = CDec(WkRow.Item("KARI_GAK"))
                    .KARI_ZEI = CDec(WkRow.Item("KARI_ZEI"))
                    ' The debit tax calculation value depends on the transfer class, the group's
                    ' tax flag, the tax voucher flag and whether the entry is reversed, so it is
                    ' worked out again for each row.
                    .KARI_ZEIKEISAN = GetKariZeiKeisan(g_nSirTenkiKbn, GrpKey.TAX_PROC_FL, CType(CInt(WkRow.Item("ZEIDEN_FL")), FKDef.genmZeidenFl), IsGyakuSiwake)
                    .KARI_ZEIKBN = CStr(WkRow.Item("BUGYO_I_ZEIKBN"))
                    ' The tax-rate class and the rate are filled only when the input tax class has
                    ' non-blank content after trimming; otherwise both stay empty.
                    If Trim(CStr(WkRow.Item("BUGYO_I_ZEIKBN"))) <> "" Then
                        '消費税区分がある場合
                        .KARI_ZEISYUBETSU = CStr(WkRow.Item("ZEIRIT_KBN"))
                        .KARI_ZEIRIT = CStr(WkRow.Item("ZEIRIT"))
                    Else
                        '消費税区分がない場合
                        .KARI_ZEISYUBETSU = ""
                        .KARI_ZEIRIT = ""
                    End If

                    ' The debit business partner is the supplier's department partner code or the
                    ' customer's code, depending on the partner class in C83_BUGYO. Any other
                    ' class leaves it blank.
                    Select Case CInt(WkRow.Item("C83_KARI_TORISK_KBN"))
                        Case FKDef.genmBubyoIToriskKbn.Sirsk
                            .KARI_TORISK = GrpKey.SIRSK_BUGYO_TORISK
                        Case FKDef.genmBubyoIToriskKbn.JyuToksk
                            .KARI_TORISK = CStr(WkRow.Item("M32_BUGYO_TORISK")).Trim
                        Case Else
                            .KARI_TORISK = ""
                    End Select

                    .KASI_KMK = CStr(WkRow.Item("KASI_KMK")).Trim
                    .KASI_HJO = ""
                    If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                        If CInt(WkRow.Item("C83_KASI_BMN_FL")) = 1 Then
                            .KASI_BMN = GrpKey.BUKA_BUGYO_BMN
                        Else
                            .KASI_BMN = CStr(WkRow.Item("C83_KASI_BMN")).Trim
                        End If
                    Else
                        .KASI_BMN = ""
                    End If
                    .KASI_GAK = CDec(WkRow.Item("KASI_GAK"))
                    .KASI_ZEI = CDec(WkRow.Item("KASI_ZEI"))
                    ' The credit side always carries fixed tax values: calculation "1", a
                    ' four-space tax class, and blank class and rate.
                    .KASI_ZEIKEISAN = "1"
                    .KASI_ZEIKBN = "    "
                    .KASI_ZEISYUBETSU = ""
                    .KASI_ZEIRIT = ""
                    Select Case CInt(WkRow.Item("C83_KASI_TORISK_KBN"))
                        Case FKDef.genmBubyoIToriskKbn.Sirsk
                            .KASI_TORISK = GrpKey.SIRSK_BUGYO_TORISK
                        Case FKDef.genmBubyoIToriskKbn.JyuToksk
                            .KASI_TORISK = CStr(WkRow.Item("M32_BUGYO_TORISK")).Trim
                        Case Else
                            .KASI_TORISK = ""
                    End Select
                    .TEKIYOU = CStr(WkRow.Item("C83_TEKIYOU")).Trim
                    ' When C83_BUGYO has no description, one is built from the last four
                    ' characters of the date-range strings plus the supplier code and the
                    ' supplier's department partner code. When g_nSyutuKjn is 0 both ends of the
                    ' range are used; otherwise only the start is used.
                    If .TEKIYOU = "" Then
                        If g_nSyutuKjn = 0 Then
                            .TEKIYOU = Right(VoucherDateFrom, 4) & "～" & Right(VoucherDateTo, 4) & " " & Trim(GrpKey.TORISK_CD) & " " & Trim(GrpKey.SIRSK_BUGYO_TORISK)
                        Else
                            .TEKIYOU = Right(VoucherDateFrom, 4) & " " & Trim(GrpKey.TORISK_CD) & " " & Trim(GrpKey.SIRSK_BUGYO_TORISK)
                        End If
                    End If
                    .FUSEN_COLOR = CInt(WkRow.Item("C83_FUSEN_COLOR"))
                    .FUSEN_MOJI = CStr(WkRow.Item("C83_FUSEN_MOJI")).Trim

                    .GyakuSiwakeFlg = IsGyakuSiwake
                    ' Reversed entries are passed to GyakuSiwake right after all their fields are
                    ' set, so it works on the finished entry.
                    If g_SirSiwake(CMENOCnt).GyakuSiwakeFlg Then
                        Call GyakuSiwake(g_SirSiwake(CMENOCnt))
                    End If

                    ' The flag is cleared so that only the row that opened the group is marked
                    ' "*".
                    BI2JyuFlg = False

                    ' Within this step the bar moves by (row + 1) × 100 / row count; with 4 rows,
                    ' the second row adds 50. PbrVal itself changes only in Finally.
                    PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal + CInt(((DataCnt + 1) * 100) / rs.Tables(0).Rows.Count), m_Step_ReadWk.PbrMax)

                    ' DoEvents lets the form handle a Cancel click between rows. Cancelling
                    ' returns -100, and the entries written so far stay in g_SirSiwake.
                    System.Windows.Forms.Application.DoEvents()
                    If PI_frmSyori.CancelClicked Then
                        Ret = -100
                        PO_ErrMsg = "処理を中止しました。"
                        GoTo ExitPath
                    End If
                End With

            Next

            ' After the loop the final group is closed the same way as at a group break. With no
            ' rows, SetSirSiwakeCnt is 0 and nothing changes.
            If SetSirSiwakeCnt > 0 Then
                If SetSirSiwakeCnt = 1 Then
                    g_SirSiwake(CMENOCnt).DENPYO_FL = "*"
                Else
                    g_SirSiwake(CMENOCnt).DENPYO_FL = " "
                End If
            End If

            Ret = 0

        Catch ex As Exception
            ' Frame 0 is this function, so the message holds the exception text followed by the
            ' declaring type and the method name.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
            GoTo ExitPath
        Finally
            Try
                If rs IsNot Nothing Then
                    rs.Dispose()
                    rs = Nothing
                End If
            Catch ex As Exception
                'Dispose例外は見ない（出力パラメータを設定するため　2015/06/05）
            End Try
            ' PbrVal moves forward by 100 on every exit path, whether success, error or cancel, so
            ' later steps start from the same base.
            m_Step_ReadWk.PbrVal = m_Step_ReadWk.PbrVal + 100
            PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal, m_Step_ReadWk.PbrMax)
        End Try
ExitPath:
        ReadWkData_Sir_3_ToriskGrp = Ret
    End Function

End Module
