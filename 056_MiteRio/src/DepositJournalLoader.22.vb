' Builds the summary payment journal entries from the payment journal work table. One SQL query
' totals the work rows per department, voucher class and debit/credit account, and each returned
' row is appended to the shared g_ShaSiwake array. Rows are grouped by department: the first row
' of a group gets the voucher mark, and when a group ends an unpaid-balance entry holding the
' group's summed MIHA_KIN may be appended. Rows whose sign flag is -1 are turned into reverse
' entries by GyakuSiwake. Fukugou_KariKmk merges adjacent rows that share a debit account, and the
' query's ordering places such rows next to each other. Two helpers pick the tax calculation class
' for the debit and credit sides from the transfer, tax aggregation and tax-line settings.
Option Strict Off
Option Explicit On

Partial Module DepositJournalLoader

#Region "定数/変数"

    '合計仕訳の伝票番号

    '仕訳ワーク読込の進捗表示ステップ

    '出納帳出力区分（0:出金日指定、1:伝票日付指定）

#End Region

#Region "データ読込（支払）…奉行仕訳ワーク"

    ''' <summary>
    ''' 奉行仕訳ワークを読込み、出力ワークを作成します。（支払）
    ''' </summary>
    ''' <param name="PI_frmSyori">進捗表示画面オブジェクト</param>
    ''' <param name="PI_IsAkaTenki">赤伝を転記するか制御する</param>
    ''' <param name="PO_ErrMsg">エラー時：エラー内容、正常時：String.Empty</param>
    ''' <param name="PI_MiharaiKariKmk">未払仕訳の場合に設定する科目ｺｰﾄﾞ【借方】（未設定ならString.Empty）</param>
    ''' <param name="PI_MiharaiKasiKmk">未払仕訳の場合に設定する科目ｺｰﾄﾞ【貸方】（未設定ならString.Empty）</param>
    ''' <returns>0:正常、0以外:エラーコード</returns>
    Private Function ReadWkData_Sha_4_Gokei(ByRef PI_frmSyori As FRM_COM09_001, _
                    ByVal PI_IsAkaTenki As Boolean, _
                    ByRef PO_ErrMsg As String, _
                    Optional ByVal PI_MiharaiKariKmk As String = "", _
                    Optional ByVal PI_MiharaiKasiKmk As String = "") As Integer
        ' Result codes: -255 stays when an exception is caught or a non-system database error
        ' occurs, 15 marks a system error from the adapter, -100 marks a cancel, and 0 marks
        ' success.
        Dim lngSt As Integer = -255    '戻り値

        Dim rtn As Com01Def.Com01Err
        Dim strSQL As String
        Dim dst As DataSet = Nothing
        ' Starts at the current last index of g_ShaSiwake, so new records go after the ones
        ' already there; each append grows the array by one element with ReDim Preserve.
        Dim nWkNo As Integer = g_ShaSiwake.Length - 1
        ' Counts the records written for the current department; it is read when the group closes
        ' and reset when the next department starts.
        Dim nMihaNo As Integer = 0
        ' Signed sum of MIHA_KIN over the current department's rows, used as the amount of the
        ' unpaid record when the group closes.
        Dim decMihaKin As Decimal = 0D
        Dim nIsFirst_Grp As Boolean
        ' Holds the values shared by every row of the current department: the fixed data number
        ' and voucher number, the voucher date, and the department code used to detect the next
        ' change.
        Dim CurGrp As typGrpKey = New typGrpKey

        Try
            '初期処理
            PO_ErrMsg = String.Empty

            '===============
            '【 SQL文生成 】
            '===============
            strSQL = String.Empty

            strSQL += "SELECT "
            strSQL += " WK.* "
            strSQL += "FROM "
            strSQL += " ("
            strSQL += "SELECT "
            ' With department journaling on, the real department is selected and grouped on;
            ' otherwise a constant four-space value is returned, which Trim turns into an empty
            ' string for every row, so the whole result forms a single group.
            If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                strSQL += " SW.M28_BUGYO_BMN, "
            Else
                strSQL += " SPACE(4) AS M28_BUGYO_BMN, "
            End If
            strSQL += " SW.DENKU_CD, "
            strSQL += " SW.DENKU_RM, "
            strSQL += " SW.KNG_FUGO, "
            strSQL += " SW.M24_BUGYO_HJO, "
            ' TEG_NO and TEG_YMD are not grouping columns, so MAX picks one value per group; this
            ' method does not read them.
            strSQL += " MAX(SW.TEG_NO) AS TEG_NO, "
            strSQL += " MAX(SW.TEG_YMD) AS TEG_YMD, "
            strSQL += " SW.KARI_KMK, "
            strSQL += " SW.KASI_KMK, "
            strSQL += " BSM.KARI_BMN_FL AS C83_KARI_BMN_FL, "
            strSQL += " BSM.KARI_BMN AS C83_KARI_BMN, "
            strSQL += " BSM.KARI_HJO_FL AS C83_KARI_HJO_FL, "
            strSQL += " BSM.KARI_TORISK_KBN AS C83_KARI_TORISK_KBN, "
            strSQL += " BSM.KASI_BMN_FL AS C83_KASI_BMN_FL, "
            strSQL += " BSM.KASI_BMN AS C83_KASI_BMN, "
            strSQL += " BSM.KASI_HJO_FL AS C83_KASI_HJO_FL, "
            strSQL += " BSM.KASI_TORISK_KBN AS C83_KASI_TORISK_KBN, "
            strSQL += " BSM.TEKIYOU AS C83_TEKIYOU, "
            strSQL += " BSM.FUSEN_COLOR AS C83_FUSEN_COLOR, "
            strSQL += " BSM.FUSEN_MOJI AS C83_FUSEN_MOJI, "
            ' In red-slip mode all four sums are negated, so the rows carry the opposite sign to a
            ' normal transfer of the same work data.
            If PI_IsAkaTenki = True Then
                strSQL += " SUM(SW.KIN) * -1 AS KIN, "
                strSQL += " SUM(SW.ZEIOFF) * -1 AS ZEIOFF, "
                strSQL += " SUM(SW.ZEI) * -1 AS ZEI, "
                strSQL += " SUM(SW.MIHA_KIN) * -1 AS MIHA_KIN "
            Else
                strSQL += " SUM(SW.KIN) AS KIN, "
                strSQL += " SUM(SW.ZEIOFF) AS ZEIOFF, "
                strSQL += " SUM(SW.ZEI) AS ZEI, "
                strSQL += " SUM(SW.MIHA_KIN) AS MIHA_KIN "
            End If
            strSQL += "FROM "
            strSQL += " WF23_SIWAKE_SHA AS SW "
            ' The inner join keeps only work rows whose voucher class has a C83 row for the
            ' current company and transfer class 4. Single quotes in the company code are doubled
            ' before it is embedded in the SQL text.
            strSQL += " INNER JOIN C83_BUGYO AS BSM ON "
            strSQL += "  (SW.DENKU_CD = BSM.DENKU_CD AND "
            strSQL += "   BSM.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' AND "
            strSQL += "   BSM.TENKI_KBN = " & 4 & ") "
            strSQL += "WHERE "
            ' Red-slip mode reads only rows with a nonzero DATA_KBN and normal mode only rows with
            ' DATA_KBN 0, so the two modes never read the same work rows.
            If PI_IsAkaTenki = True Then
                strSQL += " SW.DATA_KBN <> " & 0 & " "
            Else
                strSQL += " SW.DATA_KBN = " & 0 & " "
            End If
            ' Every non-aggregated column of the select list, including all C83 settings, must
            ' appear here; the department is added only when it was selected as a real column.
            strSQL += "GROUP BY "
            If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                strSQL += " SW.M28_BUGYO_BMN, "
            End If
            strSQL += " SW.DENKU_CD, "
            strSQL += " SW.DENKU_RM, "
            strSQL += " SW.KNG_FUGO, "
            strSQL += " SW.M24_BUGYO_HJO, "
            strSQL += " SW.KARI_KMK, "
            strSQL += " SW.KASI_KMK, "
            strSQL += " BSM.KARI_BMN_FL, "
            strSQL += " BSM.KARI_BMN, "
            strSQL += " BSM.KARI_HJO_FL, "
            strSQL += " BSM.KARI_TORISK_KBN, "
            strSQL += " BSM.KASI_BMN_FL, "
            strSQL += " BSM.KASI_BMN, "
            strSQL += " BSM.KASI_HJO_FL, "
            strSQL += " BSM.KASI_TORISK_KBN, "
            strSQL += " BSM.TEKIYOU, "
            strSQL += " BSM.FUSEN_COLOR, "
            strSQL += " BSM.FUSEN_MOJI "
            strSQL += ") AS WK "

            ' Groups whose amount, tax-excluded amount and tax are all zero are dropped. MIHA_KIN
            ' is not checked, so a group carrying only an unpaid amount is dropped as well.
            strSQL += "WHERE "
            strSQL += " NOT (WK.KIN = 0 AND WK.ZEIOFF = 0 AND WK.ZEI = 0) "

            ' Ordering by department first lets the loop find a group end just by comparing each
            ' row with the previous department. Within a department, ordering by debit account
            ' makes equal accounts adjacent.
            strSQL += "ORDER BY "
            If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                strSQL += " WK.M28_BUGYO_BMN, WK.KARI_KMK, WK.DENKU_CD "
            Else
                strSQL += " WK.KARI_KMK, WK.DENKU_CD "
            End If

            '================
            '【 データ取得 】
            '================
            dst = New DataSet
            ' ExecuteAdapter fills dst. On failure Exit Try skips the rows, but Finally still
            ' disposes the dataset and advances the progress bar. A system error (Inv) returns 15
            ' with an empty message; any other error keeps -255 and sets a message.
            rtn = FK01.gcnnMain.ExecuteAdapter(strSQL, dst, String.Empty)
            If rtn <> 0 Then
                If rtn = Com01Def.Com01Err.Inv Then
                    'システムエラー
                    lngSt = 15
                Else
                    'その他の実行時エラー
                    PO_ErrMsg = "奉行仕訳ワーク(支払)の読み込みに失敗しました。"
                End If
                Exit Try
            End If

            ' This sentinel is compared with trimmed department codes, so the first row always
            ' triggers a department change; nMihaNo is still 0 then, so no previous group is
            ' closed.
            CurGrp.BUKA_BUGYO_BMN = "*---Dummy---*"
            nIsFirst_Grp = False

            'データの取得
            For nRow As Integer = 0 To dst.Tables(0).Rows.Count - 1

                '部門の切り替わり
                If CType(dst.Tables(0).Rows(nRow)("M28_BUGYO_BMN"), String).Trim <> CurGrp.BUKA_BUGYO_BMN Then
                    '前回部門の処理…未払仕訳の作成
                    If nMihaNo > 0 Then
                        '未払
                        If decMihaKin <> 0D AndAlso FK01.gunyMIHARAI_OPTION = FKDef.genmMiharaiOption.Ari Then
                            ' Closes the previous department while CurGrp still holds its values.
                            ' With the unpaid option on and a nonzero sum, one extra record is
                            ' appended. Example: rows with MIHA_KIN 1200 and -200 give decMihaKin
                            ' 1000, so a 1000 unpaid record follows them.
                            nWkNo += 1
                            ReDim Preserve g_ShaSiwake(nWkNo)
                            nMihaNo += 1
                            SetMiharaiSiwake_Sha_4_Gokei(g_ShaSiwake(nWkNo), CurGrp, PI_MiharaiKariKmk, String.Empty, PI_MiharaiKasiKmk, String.Empty, decMihaKin)
                        Else
                            ' No unpaid record is written. A one-row department keeps the voucher
                            ' mark on its only row; in a multi-row department the last row is set
                            ' unmarked.
                            If nMihaNo = 1 Then
                                '未払を出力しない設定かつ仕訳が１件入っている場合
                                g_ShaSiwake(nWkNo).DENPYO_FL = "*" '伝票表示
                            Else
                                g_ShaSiwake(nWkNo).DENPYO_FL = " " '伝票非表示
                            End If
                        End If
                    End If

                    ' Marks the next row as the first of the new department, so it gets the
                    ' voucher mark; the flag is cleared after each row.
                    nIsFirst_Grp = True

                    ' Every department uses data number 0 and the fixed total voucher number. The
                    ' date is VoucherDateTo when g_nSyutuKjn is 0; otherwise it is VoucherDateFrom
                    ' passed through Com06_99toDD.
                    CurGrp.DATA_NO = 0 '固定値
                    CurGrp.DEN_NO = C_DEN_NO_TOTAL '固定値
                    If g_nSyutuKjn = 0 Then
                        CurGrp.DEN_YMD = VoucherDateTo.Trim
                    Else
                        CurGrp.DEN_YMD = Com06.Com06_99toDD(VoucherDateFrom.Trim)
                    End If
                    '切り替わり項目の初期化
                    CurGrp.TORISK_CD = String.Empty
                    ' The partner fields are cleared at each department change because the summary
                    ' entries carry no partner.
                    CurGrp.TORISK_RM = String.Empty
                    CurGrp.TOKSK_BUGYO_TORISK = String.Empty
                    CurGrp.SIRSK_BUGYO_TORISK = String.Empty
                    '部門ｺｰﾄﾞ（比較条件にあるからこっちで保持しておく
                    CurGrp.BUKA_BUGYO_BMN = CType(dst.Tables(0).Rows(nRow)("M28_BUGYO_BMN"), String).Trim

                    ' The counters are reset only after the previous group was closed above;
                    ' resetting them earlier would lose that group's unpaid record.
                    nMihaNo = 0 '未払件数
                    decMihaKin = 0D '未払金額
                End If

                '逆仕訳の判断(金額がマイナスの場合は借方/貸方逆）
                Dim bGyakuSiwake As Boolean
                ' A KNG_FUGO of -1 marks a group that is written as a reverse entry. The row is
                ' first built normally, then converted after the With block.
                If CType(dst.Tables(0).Rows(nRow)("KNG_FUGO"), Integer) = -1 Then
                    '金額符号…-1：マイナスあり
                    bGyakuSiwake = True
                Else
                    bGyakuSiwake = False
                End If

                '取得レコード数のカウント
                nWkNo += 1
                ReDim Preserve g_ShaSiwake(nWkNo)

                '未払金額の加算
                nMihaNo += 1
                ' MIHA_KIN is added for every row, including rows later turned into reverse
                ' entries, so the unpaid amount is the plain signed total of the group.
                decMihaKin += CType(dst.Tables(0).Rows(nRow)("MIHA_KIN"), Decimal)

                '取得レコードのセット
                With g_ShaSiwake(nWkNo)

                    ' Only the first row of each department is marked "*". A later unpaid record
                    ' or a group close may still change the mark on the last row.
                    If nIsFirst_Grp Then
                        '部門の先頭
                        .DENPYO_FL = "*" '伝票表示
                    Else
                        .DENPYO_FL = " " '伝票非表示
                    End If

                    '---------------------------
                    'データ区分
                    '---------------------------
                    .DATA_NO = CurGrp.DATA_NO

                    '伝票種別...未設定(ゼロ固定)
                    '現金種別...未設定(ゼロ固定)

                    '伝票日付
                    .DENPYO_YMD = CurGrp.DEN_YMD

                    '伝票番号
                    .DENPYO_NO = CurGrp.DEN_NO

                    '-----
                    '借方
                    '-----
                    .KARI_KMK = CType(dst.Tables(0).Rows(nRow)("KARI_KMK"), String).Trim

                    '借方補助科目
                    If CType(dst.Tables(0).Rows(nRow)("C83_KARI_HJO_FL"), Integer) = 1 Then
                        ' The subaccount is filled only when the C83 debit flag is 1. The same
                        ' M24_BUGYO_HJO value feeds the credit side under that side's own flag.
                        .KARI_HJO = CType(dst.Tables(0).Rows(nRow)("M24_BUGYO_HJO"), String).Trim
                    Else
                        .KARI_HJO = String.Empty
                    End If

                    '借方部門
                    If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                        ' A flag of 1 takes the row's own department (CurGrp holds this row's
                        ' trimmed code); any other value takes the fixed department set in C83.
                        ' With department journaling off, the department stays empty.
                        If CType(dst.Tables(0).Rows(nRow)("C83_KARI_BMN_FL"), Integer) = 1 Then
                            .KARI_BMN = CurGrp.BUKA_BUGYO_BMN
                        Else
                            .KARI_BMN = CType(dst.Tables(0).Rows(nRow)("C83_KARI_BMN"), String).Trim
                        End If
                    Else
                        .KARI_BMN = String.Empty
                    End If

                    '借方金額
                    .KARI_GAK = CType(dst.Tables(0).Rows(nRow)("KIN"), Decimal)
                    '借方消費税
                    .KARI_ZEI = 0D
                    '借方消費税計算区分
                    .KARI_ZEIKEISAN = "1"
                    '借方消費税区分（種別）
                    .KARI_ZEIKBN = "    "
                    '借方消費税種別(廃止)
                    .KARI_ZEISYUBETSU = String.Empty
                    '借方消費税率(廃止)
                    .KARI_ZEIRIT = String.Empty

                    '借方取引先コード
                    .KARI_TORISK = String.Empty

                    '-----
                    '貸方
                    '-----
                    .KASI_KMK = CType(dst.Tables(0).Rows(nRow)("KASI_KMK"), String).Trim

                    '貸方補助科目
                    If CType(dst.Tables(0).Rows(nRow)("C83_KASI_HJO_FL"), Integer) = 1 Then
                        ' Same rule as the debit subaccount, driven by the C83 credit flag.
                        .KASI_HJO = CType(dst.Tables(0).Rows(nRow)("M24_BUGYO_HJO"), String).Trim
                    Else
                        .KASI_HJO = String.Empty
                    End If

                    '貸方部門
                    If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                        ' Same department rule as the debit side, using the C83 credit flag and
                        ' fixed credit department.
                        If CType(dst.Tables(0).Rows(nRow)("C83_KASI_BMN_FL"), Integer) = 1 Then
                            .KASI_BMN = CurGrp.BUKA_BUGYO_BMN
                        Else
                            .KASI_BMN = CType(dst.Tables(0).Rows(nRow)("C83_KASI_BMN"), String).Trim
                        End If
                    Else
                        .KASI_BMN = String.Empty
                    End If

                    '貸方金額
                    .KASI_GAK = CType(dst.Tables(0).Rows(nRow)("KIN"), Decimal)

                    '貸方消費税、貸方消費税計算区分
                    Dim sDenKCd As String = CType(dst.Tables(0).Rows(nRow)("DENKU_CD"), String).Trim
                    ' Only these five voucher classes carry tax, on the credit side: the group's
                    ' ZEI sum with class "2". For example, DENKU_CD 311 with ZEI 3000 gives
                    ' KASI_ZEI 3000 and KASI_ZEIKEISAN "2". All other classes get 0 and "1", and
                    ' the debit side always has 0 and "1".
                    Select Case sDenKCd
                        Case "311", "317", "318", "381", "387"
                            '39 311-01人材派遣料【国交】押し（人材派遣）
                            '39 317-01人材派遣料【委託】押し（人材派遣）
                            '39 318-01人材派遣料【補助】押し（人材派遣）
                            '39 381-01人材派遣料【国交】内訳（人材派遣）
                            '39 387-01人材派遣料【委託】内訳（人材派遣）
                            .KASI_ZEI = CType(dst.Tables(0).Rows(nRow)("ZEI"), Decimal)
                            .KASI_ZEIKEISAN = "2"
                        Case Else
                            .KASI_ZEI = 0D
                            .KASI_ZEIKEISAN = "1"
                    End Select
                    '貸方消費税区分（種別）
                    .KASI_ZEIKBN = "    "
                    '貸方消費税種別(廃止)
                    .KASI_ZEISYUBETSU = String.Empty
                    '貸方消費税率(廃止)
                    .KASI_ZEIRIT = String.Empty

                    '貸方取引先コード
                    .KASI_TORISK = String.Empty

                    '摘要
                    .TEKIYOU = CType(dst.Tables(0).Rows(nRow)("C83_TEKIYOU"), String).Trim
                    ' An empty C83 description is replaced. When g_nSyutuKjn is 0, the last four
                    ' characters of VoucherDateFrom and of VoucherDateTo are joined by "～" and
                    ' followed by DENKU_RM. Otherwise the last four characters of the converted
                    ' From date are followed by DENKU_RM.
                    If .TEKIYOU = String.Empty Then
                        If g_nSyutuKjn = 0 Then
                            '出金の場合
                            .TEKIYOU = Right(VoucherDateFrom, 4) & "～" & Right(VoucherDateTo, 4) & " " & CType(dst.Tables(0).Rows(nRow)("DENKU_RM"), String).Trim
                        Else
                            '伝票日付指定の場合
                            .TEKIYOU = Right(Com06.Com06_99toDD(VoucherDateFrom), 4) & " " & CType(dst.Tables(0).Rows(nRow)("DENKU_RM"), String).Trim
                        End If
                    End If
                    '付箋色、付箋文字
                    .FUSEN_COLOR = CType(dst.Tables(0).Rows(nRow)("C83_FUSEN_COLOR"), Integer)
                    .FUSEN_MOJI = CType(dst.Tables(0).Rows(nRow)("C83_FUSEN_MOJI"), String).Trim

                    '逆仕訳で出力する為の設定
                    .GyakuSiwakeFlg = bGyakuSiwake
                End With
                ' GyakuSiwake runs after every field is set, so it negates and swaps the finished
                ' amounts and tax fields. Account codes, subaccounts and departments stay on their
                ' sides.
                If g_ShaSiwake(nWkNo).GyakuSiwakeFlg = True Then
                    '逆仕訳の設定
                    Call GyakuSiwake(g_ShaSiwake(nWkNo))
                End If
                nIsFirst_Grp = False

                'メッセージ表示（処理が遅いので進捗メーターを表示している）
                PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, _
                                         m_Step_ReadWk.PbrVal + CType(((nRow + 1) * 100) / dst.Tables(0).Rows.Count, Integer), _
                                         m_Step_ReadWk.PbrMax)
                ' DoEvents lets the progress form repaint and register a Cancel click between
                ' rows. The bar shows PbrVal plus the percentage of rows done; for 3 rows,
                ' (nRow+1)*100/3 converts to 33, 67 and 100.
                Application.DoEvents()

                'キャンセルクリックチェック
                If PI_frmSyori.CancelClicked = True Then
                    ' On cancel, the records already appended stay in g_ShaSiwake, and the current
                    ' department is left without its group close.
                    lngSt = -100
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If
            Next
            '最後の部門の未払仕訳の作成
            If nMihaNo > 0 Then
                '未払
                If decMihaKin <> 0D AndAlso FK01.gunyMIHARAI_OPTION = FKDef.genmMiharaiOption.Ari Then
                    ' The last department has no following row to trigger its close, so it is
                    ' closed here in the same way. It is skipped when the query returned no rows,
                    ' because nMihaNo is then 0.
                    nWkNo += 1
                    ReDim Preserve g_ShaSiwake(nWkNo)
                    nMihaNo += 1
                    SetMiharaiSiwake_Sha_4_Gokei(g_ShaSiwake(nWkNo), CurGrp, PI_MiharaiKariKmk, String.Empty, PI_MiharaiKasiKmk, String.Empty, decMihaKin)
                Else
                    If nMihaNo = 1 Then
                        '未払を出力しない設定かつ仕訳が１件入っている場合
                        g_ShaSiwake(nWkNo).DENPYO_FL = "*" '伝票表示
                    Else
                        g_ShaSiwake(nWkNo).DENPYO_FL = " " '伝票非表示
                    End If
                End If
            End If

            lngSt = 0

        Catch ex As Exception
            ' GetFrame(0) of a stack trace built inside this method is this method itself, so the
            ' message ends with the module type and method name; lngSt stays -255.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message _
                        & vbCrLf & vbCrLf _
                        & st.GetMethod.ReflectedType.ToString _
                        & vbCrLf _
                        & st.GetMethod.Name
        Finally
            '終了処理
            Try
                ' Disposal has its own Try, so a failure there cannot replace the result code or
                ' an earlier message.
                If Not dst Is Nothing Then
                    dst.Dispose()
                    dst = Nothing
                End If
            Catch ex As Exception
            End Try

            'メッセージ表示(進捗メーター)
            m_Step_ReadWk.PbrVal += 100
            ' PbrVal grows by 100 on every exit path, including errors and cancel, so the next
            ' step's progress starts after this step's full share.
            PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, _
                                     m_Step_ReadWk.PbrVal, _
                                     m_Step_ReadWk.PbrMax)

        End Try

        Return lngSt
    End Function

    ''' <summary>
    ''' 未払仕訳をセットする．
    ''' </summary>
    ''' <param name="PI_GrpKey">大カットのキー（起票月日・番号）</param>
    Private Sub SetMiharaiSiwake_Sha_4_Gokei(ByRef P_ShaSiwake As gtypSiwakeRec, _
                                             ByRef PI_GrpKey As typGrpKey, _
                                             ByVal PI_MiharaiKariKmk As String, _
                                             ByVal PI_MiharaiKariTorisk As String, _
                                             ByVal PI_MiharaiKasiKmk As String, _
                                             ByVal PI_MiharaiKasiTorisk As String, _
                                             ByVal PI_MihaKin As Decimal)

        ' Builds the unpaid record. Both sides carry PI_MihaKin with the caller's accounts and
        ' partners, and no subaccount, department or tax. Date, number and data number come from
        ' the group key, so the record joins the department's voucher; " " keeps it from starting
        ' a new one. Unlike detail rows, the description is always the From～To form, regardless of
        ' g_nSyutuKjn.
        With P_ShaSiwake
            .DENPYO_FL = " " '伝票非表示
            '----------------------------
            'データ区分
            '----------------------------
            .DATA_NO = PI_GrpKey.DATA_NO
            '伝票種別…未設定(ゼロ固定)
            '現金種別…未設定(ゼロ固定)
            '伝票日付
            .DENPYO_YMD = PI_GrpKey.DEN_YMD
            '伝票番号
            .DENPYO_NO = PI_GrpKey.DEN_NO

            '-----
            '借方
            '-----
            '勘定科目
            .KARI_KMK = PI_MiharaiKariKmk
            '補助科目…なし
            .KARI_HJO = String.Empty
            '部門
            .KARI_BMN = String.Empty
            '金額
            .KARI_GAK = PI_MihaKin
            '消費税…なし
            .KARI_ZEI = 0D
            '計算区分・区分・種別
            .KARI_ZEIKEISAN = "1"
            ' Same tax class and blank tax code as the detail rows' debit side, since the unpaid
            ' record carries no tax.
            .KARI_ZEIKBN = "    "
            .KARI_ZEISYUBETSU = String.Empty
            '税率…なし
            .KARI_ZEIRIT = String.Empty
            '取引先
            .KARI_TORISK = PI_MiharaiKariTorisk

            '-----
            '貸方
            '-----
            '勘定科目
            .KASI_KMK = PI_MiharaiKasiKmk
            '補助科目
            .KASI_HJO = String.Empty
            '部門
            .KASI_BMN = String.Empty
            '金額
            .KASI_GAK = PI_MihaKin
            '消費税…なし
            .KASI_ZEI = 0D
            '計算区分・区分・種別
            .KASI_ZEIKEISAN = "1"
            .KASI_ZEIKBN = "    "
            .KASI_ZEISYUBETSU = String.Empty
            '税率
            .KASI_ZEIRIT = String.Empty
            '取引先
            .KASI_TORISK = PI_MiharaiKasiTorisk

            '摘要
            .TEKIYOU = Right(VoucherDateFrom, 4) & "～" & Right(VoucherDateTo, 4)

            '付箋色、付箋文字
            .FUSEN_COLOR = 0 '付箋色
            ' The unpaid record never gets a sticky note.
            .FUSEN_MOJI = String.Empty '付箋文字
        End With
    End Sub
#End Region

#Region "消費税制御"


    ''' <summary>
    ''' 貸方仕訳の消費税制御
    ''' </summary>
    ''' <param name="PI_TenkiKbn">転記区分</param>
    ''' <param name="PI_TaxProcFl">消費税集計単位設定</param>
    ''' <param name="PI_ZeidenFl">消費税・伝票契約書設定</param>
    ''' <param name="PI_IsGyakuSiwake">逆仕訳判断</param>
    ''' <returns>消費税計算区分（"1"：外税/非課税/不課税、"2"：内税）</returns>
    Private Function GetKasiZeiKeisan(ByVal PI_TenkiKbn As DepositJournalLoader.genmTenkiKbn, _
                                      ByVal PI_TaxProcFl As FKDef.genmTaxProcFl, _
                                      ByVal PI_ZeidenFl As FKDef.genmZeidenFl, _
                                      ByVal PI_IsGyakuSiwake As Boolean) As String
        ' Returns "1" or "2" for the credit side by transfer class, tax aggregation unit and
        ' tax-line setting; every path sets a value.
        Dim rtn As String = String.Empty

        Select Case PI_TenkiKbn
            Case genmTenkiKbn.Denpyo, genmTenkiKbn.ToriskGrp
                Select Case PI_TaxProcFl
                    ' Invoice unit with exclusive tax: both ZEI_SANSYUTU branches give the same
                    ' answer, "2" when the tax-line setting is ZeiLine and "1" otherwise.
                    Case FKDef.genmTaxProcFl.SeiqSoto   '請求書単位-外税基準
                        If FK01.gunyZEI_SANSYUTU = FKDef.genmZeiSansyutu.Gyou Then
                            '------------------
                            '行ごとに計算取込
                            '------------------
                            If PI_ZeidenFl = FKDef.genmZeidenFl.ZeiLine Then
                                rtn = "2" '内税
                            Else
                                If PI_IsGyakuSiwake = True Then
                                    rtn = "1" '外税/非課税/不課税
                                Else
                                    rtn = "1" '外税/非課税/不課税
                                End If
                            End If
                        Else
                            '------------------
                            '契約ごとに計算取込
                            '------------------
                            If PI_ZeidenFl = FKDef.genmZeidenFl.ZeiLine Then
                                rtn = "2" '内税
                            Else
                                If PI_IsGyakuSiwake = True Then
                                    rtn = "1" '外税/非課税/不課税
                                Else
                                    rtn = "1" '外税/非課税/不課税
                                End If
                            End If
                        End If
                    ' Voucher or breakdown unit with exclusive tax gives "1" on the credit side
                    ' even for ZeiLine; GetKariZeiKeisan differs here.
                    Case FKDef.genmTaxProcFl.DenSoto, FKDef.genmTaxProcFl.DenMeisaiSoto '伝票単位／内訳単位-外税基準
                        If PI_IsGyakuSiwake = True Then
                            rtn = "1" '外税/非課税/不課税
                        Else
                            rtn = "1" '外税/非課税/不課税
                        End If
                    ' Voucher unit with inclusive tax always gives "2".
                    Case FKDef.genmTaxProcFl.DenUti '伝票単位／内訳単位-内税基準
                        If PI_IsGyakuSiwake = True Then
                            rtn = "2" '内税
                        Else
                            rtn = "2" '内税
                        End If
                    ' Department unit, or any other aggregation setting, gives "1".
                    Case Else   '部門単位
                        If PI_IsGyakuSiwake = True Then
                            rtn = "1" '外税/非課税/不課税
                        Else
                            rtn = "1" '外税/非課税/不課税
                        End If
                End Select
            ' Transfer classes other than Denpyo and ToriskGrp always give "2", whatever the
            ' tax-line setting.
            Case Else
                If PI_ZeidenFl = FKDef.genmZeidenFl.ZeiLine Then
                    rtn = "2" '内税
                Else
                    If PI_IsGyakuSiwake = True Then
                        rtn = "2" '内税
                    Else
                        rtn = "2" '内税
                    End If

                End If
        End Select

        Return rtn
    End Function

    ''' <summary>
    ''' 借方仕訳の消費税制御 .KARI_ZEIKEISAN
    ''' </summary>
    ''' <param name="PI_TenkiKbn">転記区分</param>
    ''' <param name="PI_TaxProcFl">消費税集計単位設定</param>
    ''' <param name="PI_ZeidenFl">消費税・伝票契約書設定</param>
    ''' <param name="PI_IsGyakuSiwake">逆仕訳判断</param>
    ''' <returns>消費税計算区分（"1"：外税/非課税/不課税、"2"：内税）</returns>
    Private Function GetKariZeiKeisan(ByVal PI_TenkiKbn As DepositJournalLoader.genmTenkiKbn, _
                                      ByVal PI_TaxProcFl As FKDef.genmTaxProcFl, _
                                      ByVal PI_ZeidenFl As FKDef.genmZeidenFl, _
                                      ByVal PI_IsGyakuSiwake As Boolean) As String
        ' Follows the same decision table as GetKasiZeiKeisan except for the voucher or breakdown
        ' exclusive-tax case.
        Dim rtn As String = String.Empty

        Select Case PI_TenkiKbn
            Case genmTenkiKbn.Denpyo, genmTenkiKbn.ToriskGrp
                Select Case PI_TaxProcFl
                    Case FKDef.genmTaxProcFl.SeiqSoto   '請求書単位-外税基準
                        If FK01.gunyZEI_SANSYUTU = FKDef.genmZeiSansyutu.Gyou Then
                            '------------------
                            '行ごとに計算取込
                            '------------------
                            If PI_ZeidenFl = FKDef.genmZeidenFl.ZeiLine Then
                                rtn = "2" '内税
                            Else
                                If PI_IsGyakuSiwake = True Then
                                    rtn = "1" '外税/非課税/不課税
                                Else
                                    rtn = "1" '外税/非課税/不課税
                                End If
                            End If
                        Else
                            '------------------
                            '契約ごとに計算取込
                            '------------------
                            If PI_ZeidenFl = FKDef.genmZeidenFl.ZeiLine Then
                                rtn = "2" '内税
                            Else
                                If PI_IsGyakuSiwake = True Then
                                    rtn = "1" '外税/非課税/不課税
                                Else
                                    rtn = "1" '外税/非課税/不課税
                                End If
                            End If
                        End If
                    ' On the debit side this case gives "2" when the tax-line setting is ZeiLine
                    ' and "1" otherwise, while the credit side gives "1" in both cases.
                    Case FKDef.genmTaxProcFl.DenSoto, FKDef.genmTaxProcFl.DenMeisaiSoto '伝票単位／内訳単位-外税基準
                        If PI_ZeidenFl = FKDef.genmZeidenFl.ZeiLine Then
                            rtn = "2" '内税
                        Else
                            If PI_IsGyakuSiwake = True Then
                                rtn = "1" '外税/非課税/不課税
                            Else
                                rtn = "1" '外税/非課税/不課税
                            End If
                        End If
                    Case FKDef.genmTaxProcFl.DenUti '伝票単位／内訳単位-内税基準
                        If PI_IsGyakuSiwake = True Then
                            rtn = "2" '内税
                        Else
                            rtn = "2" '内税
                        End If
                    Case Else   '部門単位
                        If PI_IsGyakuSiwake = True Then
                            rtn = "1" '外税/非課税/不課税
                        Else
                            rtn = "1" '外税/非課税/不課税
                        End If
                End Select
            Case Else
                If PI_ZeidenFl = FKDef.genmZeidenFl.ZeiLine Then
                    rtn = "2" '内税
                Else
                    If PI_IsGyakuSiwake = True Then
                        rtn = "2" '内税
                    Else
                        rtn = "2" '内税
                    End If

                End If
        End Select

        Return rtn
    End Function

#End Region

#Region "逆仕訳"

    ''' <summary>
    ''' Negates the four amounts, then swaps debit and credit. Example: KARI_GAK -500, KASI_GAK
    ''' -500, KARI_ZEI 0, KASI_ZEI -30 become 500, 500, 0, 30, and after the swap KARI_ZEI is 30 and
    ''' KASI_ZEI 0. The "1"/"2" tax classes swap too.
    ''' </summary>
    Private Sub GyakuSiwake(ByRef P_SiwakeRec As gtypSiwakeRec)
        '金額の符号反転
        P_SiwakeRec.KARI_GAK *= -1D
        P_SiwakeRec.KASI_GAK *= -1D
        P_SiwakeRec.KARI_ZEI *= -1D
        P_SiwakeRec.KASI_ZEI *= -1D

        '金額、消費税、消費税計算区分、区分、種別、率を入れ替え
        Dim swpDEC As Decimal
        swpDEC = P_SiwakeRec.KARI_GAK
        P_SiwakeRec.KARI_GAK = P_SiwakeRec.KASI_GAK
        P_SiwakeRec.KASI_GAK = swpDEC '金額

        swpDEC = P_SiwakeRec.KARI_ZEI
        P_SiwakeRec.KARI_ZEI = P_SiwakeRec.KASI_ZEI
        P_SiwakeRec.KASI_ZEI = swpDEC '消費税

        ' Only the tax class, code, type and rate strings are swapped here; account, subaccount,
        ' department and partner fields are left in place.
        Dim swpSTR As String
        swpSTR = P_SiwakeRec.KARI_ZEIKEISAN
        P_SiwakeRec.KARI_ZEIKEISAN = P_SiwakeRec.KASI_ZEIKEISAN
        P_SiwakeRec.KASI_ZEIKEISAN = swpSTR '消費税計算区分

        swpSTR = P_SiwakeRec.KARI_ZEIKBN
        P_SiwakeRec.KARI_ZEIKBN = P_SiwakeRec.KASI_ZEIKBN
        P_SiwakeRec.KASI_ZEIKBN = swpSTR '消費税区分

        swpSTR = P_SiwakeRec.KARI_ZEISYUBETSU
        P_SiwakeRec.KARI_ZEISYUBETSU = P_SiwakeRec.KASI_ZEISYUBETSU
        P_SiwakeRec.KASI_ZEISYUBETSU = swpSTR '消費税種別

        swpSTR = P_SiwakeRec.KARI_ZEIRIT
        P_SiwakeRec.KARI_ZEIRIT = P_SiwakeRec.KASI_ZEIRIT
        P_SiwakeRec.KASI_ZEIRIT = swpSTR '消費税率
    End Sub

#End Region

#Region "【合計仕訳】部門別借方科目の集計（合計）"

    ''' <summary>
    ''' 部門別の科目「複合仕訳」への集計（合計仕訳用）
    ''' </summary>
    ''' <param name="PI_SiwakeRec">仕訳レコード</param>
    ''' <param name="PO_ErrMsg">エラー時：エラー内容、正常時：String.Empty</param>
    ''' <returns>0:正常、0以外:エラーコード</returns>
    ''' <remarks>
    ''' 「複合仕訳」にも対応
    ''' </remarks>
    Private Function Fukugou_KariKmk(ByRef PI_SiwakeRec() As gtypSiwakeRec, ByRef PO_ErrMsg As String) As Integer
        ' Works in place on the array passed ByRef. A block starts at a row with the voucher mark
        ' or a new debit account and runs until the next such row. The block's debit amount and
        ' tax are summed onto its first row, and the later rows lose their debit side. Returns 0,
        ' or -255 with a message on an exception.
        Dim lngSt As Integer = -255    '戻り値

        Try
            '初期処理
            PO_ErrMsg = String.Empty

            ' The sentinel makes the first examined row open a block, and it skips the write-back
            ' while no block exists yet.
            Dim sCurKoumoku As String = "*---Dummy---*"
            Dim nKoumokuIdx As Integer = -1
            Dim decShk As Decimal = 0D
            Dim decKzi As Decimal = 0D

            ' The last index of the array. The loop starts at index 1, so element 0 is never read
            ' or changed, and an array of one element or less is left untouched with a return of
            ' 0.
            Dim TotalCnt As Integer = PI_SiwakeRec.Length - 1

            'データの取得
            For nRow As Integer = 1 To TotalCnt
                ' A voucher-marked row always opens a new block, so a department's first row does
                ' not merge with the previous department's last row even when both have the same
                ' debit account.
                If PI_SiwakeRec(nRow).DENPYO_FL = "*" OrElse _
                   PI_SiwakeRec(nRow).DENPYO_FL = "*" OrElse _
                   PI_SiwakeRec(nRow).KARI_KMK <> sCurKoumoku Then
                    ' Before a new block opens, the running totals are written to the previous
                    ' block's first row, replacing its original amount.
                    If sCurKoumoku <> "*---Dummy---*" Then
                        'ひとつ前の項目に集計値を設定
                        With PI_SiwakeRec(nKoumokuIdx)
                            .KARI_GAK = decShk   '借方金額
                            .KARI_ZEI = decKzi   '借方消費税
                        End With
                    End If

                    ' The block's first row seeds the totals with its own amounts. Its tax class
                    ' fields are reset: the debit side for a normal row, and the credit side for a
                    ' reverse entry, which is where GyakuSiwake moved the original debit tax
                    ' fields.
                    With PI_SiwakeRec(nRow)
                        sCurKoumoku = CType(.KARI_KMK, String)
                        nKoumokuIdx = nRow
                        decShk = .KARI_GAK '借方金額
                        decKzi = .KARI_ZEI '借方消費税
                        '借方消費税計算区分
                        If .GyakuSiwakeFlg = False Then
                            '逆仕訳出力時以外は、借方消費税計算区分を初期化する
                            .KARI_ZEIKEISAN = "1"
                            .KARI_ZEIKBN = "    "
                            .KARI_ZEISYUBETSU = String.Empty
                            '借方消費税率(廃止)
                            .KARI_ZEIRIT = String.Empty
                        Else
                            '貸方消費税計算区分
                            .KASI_ZEIKEISAN = "1"
                            .KASI_ZEIKBN = "    "
                            .KASI_ZEISYUBETSU = String.Empty
                            '貸方消費税率(廃止)
                            .KASI_ZEIRIT = String.Empty
                        End If
                    End With
                Else
                    ' A following row adds its debit amount and tax to the totals and then loses
                    ' its debit side. Example: rows A 100 (marked), A 200, B 50 become A 300, a
                    ' blank row, and B 50.
                    With PI_SiwakeRec(nRow)
                        decShk += .KARI_GAK '借方金額
                        decKzi += .KARI_ZEI '借方消費税

                        .KARI_KMK = Space(4) '借方科目コードクリア
                        .KARI_HJO = Space(4) '借方補助科目クリア
                        .KARI_GAK = 0D       '借方金額クリア
                        .KARI_ZEI = 0D       '消費税額クリア
                        .KARI_ZEIKEISAN = "1"
                        .KARI_ZEIKBN = "    "
                        .KARI_ZEISYUBETSU = String.Empty
                        .KARI_ZEIRIT = String.Empty

                        ' For a reverse entry the credit tax class fields are reset as well,
                        ' matching the reset done on a block's first row.
                        If .GyakuSiwakeFlg = True Then
                            .KASI_ZEIKEISAN = "1"
                            .KASI_ZEIKBN = "    "
                            .KASI_ZEISYUBETSU = String.Empty
                            .KASI_ZEIRIT = String.Empty
                        End If
                    End With
                End If
            Next
            ' The last block has no following row to trigger its write-back, so its totals are
            ' stored here.
            If sCurKoumoku <> "*---Dummy---*" Then
                'ひとつ前の項目に集計値を設定
                With PI_SiwakeRec(nKoumokuIdx)
                    .KARI_GAK = decShk   '借方金額
                    .KARI_ZEI = decKzi   '借方消費税
                End With
            End If
            lngSt = 0

        Catch ex As Exception
            ' As in ReadWkData_Sha_4_Gokei, the message names this method; totals already written
            ' to earlier rows remain.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message _
                        & vbCrLf & vbCrLf _
                        & st.GetMethod.ReflectedType.ToString _
                        & vbCrLf _
                        & st.GetMethod.Name
        End Try

        Return lngSt
    End Function

#End Region

End Module
