' Reads the payment-side journal work table, summed per supplier, department and account pattern,
' and appends journal records to the shared array g_ShaSiwake. ReadWkData_Sha_3_ToriskGrp builds
' and runs one aggregated SQL query. It walks the sorted rows with a control break on supplier
' code and department, filling one record per row. Each group can be closed with an unpaid-total
' record built by SetMiharaiSiwake_Sha_3_ToriskGrp. The read also relies on module state it does
' not own: VoucherDateFrom, VoucherDateTo, g_nSyutuKjn and the progress step m_Step_ReadWk, plus
' the FK01 company, department and unpaid-option settings.
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors
Imports GrapeCity.Framework.Windows.Input
Imports GrapeCity.Win.Editors.Fields

Partial Module DepositJournalLoader
    '------------------------------------------------------------------
    'Module       : 掛増情報区分設定(FkHb_F23)
    'Name         : DepositJournalLoader
    '機能         : 開始処理等の機能を定義する
    '------------------------------------------------------------------


#Region "型定義"
    '仕訳データ・レコード
#End Region


#Region "ＤＢアクセスコマンド用テキスト"

#End Region


#Region "検索系メソッド"

#Region "奉行仕訳ワークの読込み（掛払い：支払い）ＤＢ"

    ''' <summary>
    ''' 奉行仕訳ワークの読込み（掛払い：支払い）
    ''' 　―　取先工事グループ単位(在格11)
    ''' </summary>
    ''' <param name="PI_frmSyori"><メイン画面クラス>         ProgressForm   |I</param>
    ''' <param name="PI_IsAkaTenki"><赤転区分>              Boolean        |I</param>
    ''' <param name="PO_ErrMsg"><Ａ.エラーメッセージ>        String         |O</param>
    ''' <param name="PI_MiharaiKariKmk"><未払科目借方>                      |I</param>
    ''' <param name="PI_MiharaiKasiKmk"><未払科目貸方>                      |I</param>
    ''' <returns>ReadWkData_Sha_3_ToriskGrp = <リターンコード></returns>
    Private Function ReadWkData_Sha_3_ToriskGrp(ByRef PI_frmSyori As FRM_COM09_001, ByVal PI_IsAkaTenki As Boolean,
                                                ByRef PO_ErrMsg As String,
                                                Optional PI_MiharaiKariKmk As String = "",
                                                Optional PI_MiharaiKasiKmk As String = "") As Integer

        Dim r As Com01Def.Com01Err     'リターン値
        Dim strSQL As String                    'SQL文
        Dim dsMain As DataSet = Nothing
        ' Starts at the current last index, so new records are appended after whatever g_ShaSiwake
        ' already holds; an empty array gives -1 and the first record lands at index 0.
        Dim i_intGyo As Integer = g_ShaSiwake.Length - 1    '出力行
        Dim i As Integer
        Dim iDenGyoCount As Integer             '伝票内行数
        Dim decMihaKinTotal As Decimal          '未払額合計(合計行：借方・貸方の金額)
        ' True only while writing the first detail row of a group, so that row alone gets the "*"
        ' voucher flag.
        Dim bGrpFlg As Boolean                  '合計行出力フラグ(同一ｸﾞﾙｰﾌﾟかのチェック )
        Dim Key As typGrpKey                    'グループキー
        Dim bGyakuFlg As Boolean                '逆仕訳フラグ
        ' Receives the group's bracket-attached supplier code and is passed as both the debit and
        ' credit supplier of the unpaid-total record.
        Dim sMiharaiToriskSirsk As String = ""

        Try
            PO_ErrMsg = ""
            ' Stays -255 unless a later step overwrites it, so an exception or a non-Inv query
            ' failure returns -255 together with a message.
            ReadWkData_Sha_3_ToriskGrp = -255
            strSQL = ""

            strSQL &= "SELECT "
            '検索カラム

            If (True) Then
                ' The outer SELECT wraps the grouped query so that rows whose sums are all zero
                ' can be dropped after aggregation.
                strSQL &= " WK.* "
                strSQL &= "FROM "
                strSQL &= " ("

                'SELECT句
                strSQL &= "SELECT "
                strSQL &= " SW.SIRSK_CD, "
                strSQL &= " SW.M42_SIRSK_RM, "
                strSQL &= " SW.M42_BUGYO_TORISK, "        '取引先 & 部項 s
                ' With department journaling off, a constant four-space column is selected
                ' instead. It trims to "", so the break in the loop then depends on the supplier
                ' code alone.
                If (FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari) Then
                    strSQL &= " SW.M28_BUGYO_BMN, "       '部門 s
                Else
                    strSQL &= " SPACE(4) AS M28_BUGYO_BMN, "       '部門 s
                End If
                strSQL &= " SW.DENKU_CD, "
                strSQL &= " SW.DENKU_RM, "
                strSQL &= " SW.KNG_FUGO, "
                strSQL &= " SW.M24_BUGYO_HJO, "
                ' TEG_NO and TEG_YMD are not grouping columns, so MAX picks one value per group.
                strSQL &= " MAX(SW.TEG_NO) AS TEG_NO, "             '手形NO_2
                strSQL &= " MAX(SW.TEG_YMD) AS TEG_YMD, "           '手形決済日_2

                strSQL &= " SW.KARI_KMK, "
                strSQL &= " SW.KASI_KMK, "

                strSQL &= " BSM.KARI_BMN_FL AS C83_KARI_BMN_FL, "
                strSQL &= " BSM.KARI_BMN AS C83_KARI_BMN, "
                strSQL &= " BSM.KARI_HJO_FL AS C83_KARI_HJO_FL, "
                strSQL &= " BSM.KARI_TORISK_KBN AS C83_KARI_TORISK_KBN, "
                strSQL &= " BSM.KASI_BMN_FL AS C83_KASI_BMN_FL, "
                strSQL &= " BSM.KASI_BMN AS C83_KASI_BMN, "
                strSQL &= " BSM.KASI_HJO_FL AS C83_KASI_HJO_FL, "
                strSQL &= " BSM.KASI_TORISK_KBN AS C83_KASI_TORISK_KBN, "

                strSQL &= " BSM.TEKIYOU AS C83_TEKIYOU, "
                strSQL &= " BSM.FUSEN_COLOR AS C83_FUSEN_COLOR, "
                strSQL &= " BSM.FUSEN_MOJI AS C83_FUSEN_MOJI, "

                ' For a red transfer every sum is negated, e.g. detail amounts 1000 and 500 give
                ' KIN = -1500, so the produced entries reverse the originals.
                If (PI_IsAkaTenki) Then
                    strSQL &= " SUM(SW.KIN) * -1 AS KIN, "
                    strSQL &= " SUM(SW.ZEIOFF) * -1 AS ZEIOFF, "
                    strSQL &= " SUM(SW.ZEI) * -1 AS ZEI, "
                    strSQL &= " SUM(SW.MIHA_KIN) * -1 AS MIHA_KIN "
                Else
                    strSQL &= " SUM(SW.KIN) AS KIN, "
                    strSQL &= " SUM(SW.ZEIOFF) AS ZEIOFF, "
                    strSQL &= " SUM(SW.ZEI) AS ZEI, "
                    strSQL &= " SUM(SW.MIHA_KIN) AS MIHA_KIN "
                End If

                'FROM句＆JOIN句
                strSQL &= "FROM "
                strSQL &= " WF23_SIWAKE_SHA AS SW "
                ' Only pattern rows for the current company with transfer kind 3 are joined. A
                ' work row whose DENKU_CD has no such pattern produces no output.
                strSQL &= " INNER JOIN C83_BUGYO AS BSM ON "
                strSQL &= "  (SW.DENKU_CD = BSM.DENKU_CD AND "
                ' Single quotes in the company code are doubled so the literal stays well formed
                ' inside the SQL.
                strSQL &= "   BSM.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' AND "
                strSQL &= "   BSM.TENKI_KBN = " & 3 & ") "

                'WHERE句
                strSQL &= "WHERE "
                ' Red transfer reads only rows with a nonzero DATA_KBN; the normal run reads only
                ' rows with DATA_KBN = 0.
                If (PI_IsAkaTenki) Then
                    strSQL &= " SW.DATA_KBN <> " & 0 & " "
                Else
                    strSQL &= " SW.DATA_KBN = " & 0 & " "
                End If

                'GROUP BY句
                strSQL &= "GROUP BY "
                strSQL &= " SW.SIRSK_CD, "
                strSQL &= " SW.M42_SIRSK_RM, "
                strSQL &= " SW.M42_BUGYO_TORISK, "

                If (FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari) Then
                    strSQL &= " SW.M28_BUGYO_BMN, "       '部門 s
                End If

                strSQL &= " SW.DENKU_CD, "
                strSQL &= " SW.DENKU_RM, "
                strSQL &= " SW.KNG_FUGO, "
                strSQL &= " SW.M24_BUGYO_HJO, "

                strSQL &= " SW.KARI_KMK, "
                strSQL &= " SW.KASI_KMK, "

                strSQL &= " BSM.KARI_BMN_FL, "
                strSQL &= " BSM.KARI_BMN, "
                strSQL &= " BSM.KARI_HJO_FL, "
                strSQL &= " BSM.KARI_TORISK_KBN, "
                strSQL &= " BSM.KASI_BMN_FL, "
                strSQL &= " BSM.KASI_BMN, "
                strSQL &= " BSM.KASI_HJO_FL, "
                strSQL &= " BSM.KASI_TORISK_KBN, "

                strSQL &= " BSM.TEKIYOU, "
                strSQL &= " BSM.FUSEN_COLOR, "
                strSQL &= " BSM.FUSEN_MOJI "

                strSQL &= ") AS WK "

                strSQL &= "WHERE "
                ' Drops groups whose amount, tax-excluded amount and tax all sum to zero. MIHA_KIN
                ' is not tested, so an unpaid-only group is still kept.
                strSQL &= " NOT (WK.KIN = 0 AND WK.ZEIOFF = 0 AND WK.ZEI = 0) "

                'ORDER BY句 
                strSQL &= "ORDER BY "
                ' The sort must lead with the break keys (supplier, then department when enabled)
                ' so each group arrives contiguously; a different order would split one supplier
                ' into several vouchers.
                If (FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari) Then
                    strSQL &= " WK.SIRSK_CD, WK.M28_BUGYO_BMN, WK.KARI_KMK, WK.DENKU_CD "
                Else
                    strSQL &= " WK.SIRSK_CD, WK.KARI_KMK, WK.DENKU_CD "
                End If
            End If

            'SQL文の実行
            dsMain = New DataSet

            ' Any nonzero result ends the read. Inv returns 15 with no message, and other errors
            ' keep -255 with a read-failure message.
            r = FK01.gcnnMain.ExecuteAdapter(strSQL, dsMain, "")
            If (r <> 0) Then
                If (r = Com01Def.Com01Err.Inv) Then
                    ReadWkData_Sha_3_ToriskGrp = 15
                Else
                    PO_ErrMsg = "奉行仕訳ワーク(支払)の読み込みに失敗しました。"
                End If
                Exit Function
            End If

            'データの取得
            Key.TORISK_CD = "*---Dummy---*"             'グループ判定用キー(取先コード)
            ' Dummy values cannot equal a trimmed code, so the first row always triggers a group
            ' break.
            Key.BUKA_BUGYO_BMN = "*---Dummy---*"        'グループ判定用キー(科目部門)

            bGrpFlg = False

            ' With zero rows the loop body never runs, so nothing is appended and the division in
            ' the progress update is never reached.
            For i = 0 To dsMain.Tables(0).Rows.Count - 1
                '取引先・部門コードでブレイク
                If (CStr(dsMain.Tables(0).Rows(i)("SIRSK_CD")).Trim <> Key.TORISK_CD OrElse
                    CStr(dsMain.Tables(0).Rows(i)("M28_BUGYO_BMN")).Trim <> Key.BUKA_BUGYO_BMN) Then
                    '未払額の集計
                    '（未払額と部項付取引先はブレイクキーの同じグループ内で１つのはず...）
                    If (iDenGyoCount > 0) Then
                        ' Closes the previous group. An unpaid-total record is appended only when
                        ' the group's MIHA_KIN total is nonzero and the unpaid option is on;
                        ' otherwise the group's last record gets its voucher flag set again.
                        If (decMihaKinTotal <> 0 AndAlso FK01.gunyMIHARAI_OPTION = FKDef.genmMiharaiOption.Ari) Then
                            '未払額合計行の出力
                            i_intGyo = i_intGyo + 1
                            ' The array grows by one element per record, keeping earlier records
                            ' in place.
                            ReDim Preserve g_ShaSiwake(i_intGyo)

                            iDenGyoCount += 1

                            sMiharaiToriskSirsk = Key.SIRSK_BUGYO_TORISK

                            ' Key still holds the previous group's values here, because it is
                            ' reloaded only after this block, so the total record gets that
                            ' group's supplier, date and voucher number.
                            Call SetMiharaiSiwake_Sha_3_ToriskGrp(g_ShaSiwake(i_intGyo), Key, PI_MiharaiKariKmk, sMiharaiToriskSirsk,
                                                                  PI_MiharaiKasiKmk, sMiharaiToriskSirsk, decMihaKinTotal)

                        ElseIf (iDenGyoCount = 1) Then
                            ' A one-row group's last record is also its first, so it keeps "*".
                            g_ShaSiwake(i_intGyo).DENPYO_FL = "*"
                        Else
                            g_ShaSiwake(i_intGyo).DENPYO_FL = " "
                        End If
                    End If

                    ' Marks that the next detail row written is the first of a new group.
                    bGrpFlg = True

                    '未払額合計行出力用キー項目の設定
                    Key.DATA_NO = 0                                                '一連処理
                    ' Every record of the group shares this voucher number and DATA_NO 0; the
                    ' unpaid-total record takes the same values through Key.
                    Key.DEN_NO = C_DEN_NO_TOTAL                             '伝票NO
                    ' With g_nSyutuKjn = 0 (period output) the voucher date is the period end;
                    ' otherwise it is derived from the start value through Com06_99toDD.
                    If g_nSyutuKjn = 0 Then
                        Key.DEN_YMD = VoucherDateTo.Trim()                        '伝票日付（合計行は期間中の伝票は無いため期間終了日を表示させる）
                    Else
                        Key.DEN_YMD = Com06.Com06_99toDD(VoucherDateFrom.Trim())          '伝票日付（指定年月の年＋指定月＋01 ）
                    End If

                    Key.TORISK_CD = CStr(dsMain.Tables(0).Rows(i)("SIRSK_CD")).Trim          '取引先コード
                    Key.TORISK_RM = CStr(dsMain.Tables(0).Rows(i)("M42_SIRSK_RM")).Trim      '取引先名
                    Key.TOKSK_BUGYO_TORISK = ""                                              '(未使用)
                    Key.SIRSK_BUGYO_TORISK = CStr(dsMain.Tables(0).Rows(i)("M42_BUGYO_TORISK")).Trim        '取先工事コード（部項付取引先コード）
                    Key.BUKA_BUGYO_BMN = CStr(dsMain.Tables(0).Rows(i)("M28_BUGYO_BMN")).Trim

                    ' Row count and unpaid total restart for the new group; both are read only at
                    ' the next break or after the loop.
                    iDenGyoCount = 0
                    decMihaKinTotal = 0
                End If

                'KNG_FUGO ：金額符号
                '0:符号なし（正常）
                '-1:符号あり（逆仕訳）
                If CInt(dsMain.Tables(0).Rows(i)("KNG_FUGO")) = -1 Then
                    ' KNG_FUGO = -1 marks a reversed entry; the flag is stored on the record and
                    ' GyakuSiwake is applied once all fields are filled.
                    bGyakuFlg = True
                Else
                    bGyakuFlg = False
                End If

                'データの出力
                i_intGyo = i_intGyo + 1
                ReDim Preserve g_ShaSiwake(i_intGyo)

                iDenGyoCount += 1
                ' Sums the unpaid amount per group for the optional total record; with a red
                ' transfer these values are already negated by the query.
                decMihaKinTotal += CDec(dsMain.Tables(0).Rows(i)("MIHA_KIN"))

                With g_ShaSiwake(i_intGyo)
                    '伝票フラグ
                    If (bGrpFlg = True) Then
                        ' Only the first record of each group is flagged "*"; every later record,
                        ' including an unpaid-total record, gets " ".
                        .DENPYO_FL = "*"
                    Else
                        .DENPYO_FL = " "
                    End If
                    .DATA_NO = Key.DATA_NO
                    '伝票日付
                    .DENPYO_YMD = Key.DEN_YMD
                    '伝票NO
                    .DENPYO_NO = Key.DEN_NO
                    '仕訳条件＆仕訳パターン
                    '借方
                    .KARI_KMK = CStr(dsMain.Tables(0).Rows(i)("KARI_KMK")).Trim
                    Dim Denku As String     '標準科目コード
                    '仕入先、部項付取引先コードorデフォルト部門
                    If CInt(dsMain.Tables(0).Rows(i)("C83_KARI_HJO_FL")) = 1 Then
                        ' With the debit sub-account flag set, pattern code "311" takes the
                        ' sub-account from M24_BUGYO_HJO and any other code takes the group's
                        ' bracket-attached supplier code.
                        Denku = CStr(dsMain.Tables(0).Rows(i)("DENKU_CD")).Trim
                        If Denku = "311" Then   '機械の標準科目
                            .KARI_HJO = CStr(dsMain.Tables(0).Rows(i)("M24_BUGYO_HJO")).Trim '部項＆部門付取引先が補助科目(金額の物)
                        Else
                            .KARI_HJO = Trim(Key.SIRSK_BUGYO_TORISK)                         '部項＆部門付の取引先が補助科目(取引先の物)
                        End If
                    Else
                        .KARI_HJO = ""
                    End If
                    '仕入先、部項付取引先コードorデフォルト部門
                    If (FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari) Then
                        ' Department flag 1 copies the group's department from the break key;
                        ' otherwise the fixed department from the pattern table is used.
                        If CInt(dsMain.Tables(0).Rows(i)("C83_KARI_BMN_FL")) = 1 Then
                            .KARI_BMN = Key.BUKA_BUGYO_BMN
                        Else
                            .KARI_BMN = CStr(dsMain.Tables(0).Rows(i)("C83_KARI_BMN")).Trim
                        End If
                    Else
                        .KARI_BMN = ""
                    End If
                    ' Debit carries the amount with no tax and calculation kind "1".
                    .KARI_GAK = CDec(dsMain.Tables(0).Rows(i)("KIN"))       ' 借方金額
                    .KARI_ZEI = 0
                    .KARI_ZEIKEISAN = "1"
                    .KARI_ZEIKBN = "    "
                    .KARI_ZEISYUBETSU = ""
                    .KARI_ZEIRIT = ""
                    '仕入先、部項付取引先コードorデフォルト部門
                    Select Case CInt(dsMain.Tables(0).Rows(i)("C83_KARI_TORISK_KBN"))
                        ' Only when the pattern's supplier kind is Sirsk does the record carry the
                        ' bracket-attached supplier code; any other kind leaves it blank.
                        Case FKDef.genmBubyoIToriskKbn.Sirsk     '仕入先の時は部項付取引先コードを設定する
                            .KARI_TORISK = Key.SIRSK_BUGYO_TORISK       '取引先（部項付）
                        Case Else
                            .KARI_TORISK = ""
                    End Select

                    ' 貸方
                    .KASI_KMK = CStr(dsMain.Tables(0).Rows(i)("KASI_KMK")).Trim
                    ' Unlike the debit side, the credit sub-account always comes from
                    ' M24_BUGYO_HJO when the flag is set, whatever the pattern code.
                    If CInt(dsMain.Tables(0).Rows(i)("C83_KASI_HJO_FL")) = 1 Then
                        .KASI_HJO = CStr(dsMain.Tables(0).Rows(i)("M24_BUGYO_HJO")).Trim '部項＆部門付取引先が補助科目(金額の物)
                    Else
                        .KASI_HJO = ""
                    End If
                    If (FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari) Then
                        If CInt(dsMain.Tables(0).Rows(i)("C83_KASI_BMN_FL")) = 1 Then
                            .KASI_BMN = Key.BUKA_BUGYO_BMN
                        Else
                            .KASI_BMN = CStr(dsMain.Tables(0).Rows(i)("C83_KASI_BMN")).Trim
                        End If
                    Else
                        .KASI_BMN = ""
                    End If
                    ' Debit and credit get the same KIN, so each record balances on its own.
                    .KASI_GAK = CDec(dsMain.Tables(0).Rows(i)("KIN"))             ' 貸方金額
                    '標準科目により消費税を設定
                    Select Case CStr(dsMain.Tables(0).Rows(i)("DENKU_CD")).Trim
                        ' Only these five pattern codes put the summed tax on the credit side with
                        ' calculation kind "2"; all others get zero tax and kind "1".
                        Case "311", "317", "318", "381", "387"
                            .KASI_ZEI = CDec(dsMain.Tables(0).Rows(i)("ZEI"))           ' 貸方消費税
                            .KASI_ZEIKEISAN = "2"
                        Case Else
                            .KASI_ZEI = 0
                            .KASI_ZEIKEISAN = "1"
                    End Select
                    .KASI_ZEIKBN = "    "
                    .KASI_ZEISYUBETSU = ""
                    .KASI_ZEIRIT = ""
                    '取引先部分のみ部項付き取引先関連の設定
                    Select Case CInt(dsMain.Tables(0).Rows(i)("C83_KASI_TORISK_KBN"))
                        Case FKDef.genmBubyoIToriskKbn.Sirsk     '仕入先の時は部項付取引先コードを設定する
                            .KASI_TORISK = Key.SIRSK_BUGYO_TORISK       '取引先(部項付)
                        Case Else
                            .KASI_TORISK = ""
                    End Select
                    .TEKIYOU = CStr(dsMain.Tables(0).Rows(i)("C83_TEKIYOU")).Trim
                    ' An empty pattern description is replaced by a built text: the last four
                    ' characters of the period bounds (both for period output, only the start
                    ' otherwise), then the supplier code and the bracket-attached supplier code.
                    If .TEKIYOU = "" Then
                        If g_nSyutuKjn = 0 Then   '指定期間からの出力だった場合
                            .TEKIYOU = Right(VoucherDateFrom, 4) & "～" &
                                       Right(VoucherDateTo, 4) & " " &
                                       Trim(Key.TORISK_CD) & " " &
                                       Trim(Key.SIRSK_BUGYO_TORISK)
                        Else            '年月指定の場合
                            .TEKIYOU = Right(VoucherDateFrom, 4) & " " &
                                   Trim(Key.TORISK_CD) & " " &
                                   Trim(Key.SIRSK_BUGYO_TORISK)
                        End If
                    End If
                    .FUSEN_COLOR = CInt(dsMain.Tables(0).Rows(i)("C83_FUSEN_COLOR"))
                    .FUSEN_MOJI = CStr(dsMain.Tables(0).Rows(i)("C83_FUSEN_MOJI")).Trim

                    .GyakuSiwakeFlg = bGyakuFlg

                    '逆仕訳処理
                    If g_ShaSiwake(i_intGyo).GyakuSiwakeFlg = True Then
                        ' Runs after every field is set, so GyakuSiwake receives a fully filled
                        ' record.
                        Call GyakuSiwake(g_ShaSiwake(i_intGyo))
                    End If
                End With
                ' Reset so the remaining records of this group get " ".
                bGrpFlg = False

                'プログレスバーの更新
                PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal + CInt(((i + 1) * 100) / dsMain.Tables(0).Rows.Count), m_Step_ReadWk.PbrMax)
                ' The progress added within this step is (i+1)*100/Count rounded, e.g. with 4 rows
                ' 25, 50, 75, 100. DoEvents lets the form handle the cancel button, which is
                ' checked right after.
                Application.DoEvents()

                '中断判定
                If PI_frmSyori.CancelClicked Then
                    ' On cancel, records already appended stay in g_ShaSiwake, and the current
                    ' group is not closed with a total record.
                    ReadWkData_Sha_3_ToriskGrp = -100
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Function
                End If
            Next

            '最終の明細のグループについての処理
            If (iDenGyoCount > 0) Then
                '未払額の集計
                '（未払額と部項付取引先はブレイクキーの同じグループ内で１つのはず...）
                If (decMihaKinTotal <> 0 AndAlso FK01.gunyMIHARAI_OPTION = FKDef.genmMiharaiOption.Ari) Then
                    '未払額合計行の出力
                    i_intGyo = i_intGyo + 1
                    ' The last group never meets a break inside the loop, so it is closed here
                    ' with the same rules as at a break, using the Key values still held from that
                    ' group.
                    ReDim Preserve g_ShaSiwake(i_intGyo)

                    iDenGyoCount += 1
                    sMiharaiToriskSirsk = Key.SIRSK_BUGYO_TORISK

                    Call SetMiharaiSiwake_Sha_3_ToriskGrp(g_ShaSiwake(i_intGyo), Key, PI_MiharaiKariKmk, sMiharaiToriskSirsk,
                                                          PI_MiharaiKasiKmk, sMiharaiToriskSirsk, decMihaKinTotal)

                ElseIf (iDenGyoCount = 1) Then
                    g_ShaSiwake(i_intGyo).DENPYO_FL = "*"
                Else
                    g_ShaSiwake(i_intGyo).DENPYO_FL = " "
                End If
            End If


            ' Reached only when every row was processed without cancel or exception.
            ReadWkData_Sha_3_ToriskGrp = 0

        Catch ex As Exception
            ' The message adds the type and name from the current stack frame to the exception
            ' text; the return value keeps its earlier value.
            Dim stFr As StackFrame = (New StackTrace()).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        stFr.GetMethod().ReflectedType.ToString & vbCrLf &
                        stFr.GetMethod().Name
        Finally
            ' The DataSet is released on every exit path, and any error while disposing is
            ' ignored.
            Try
                If (Not dsMain Is Nothing) Then
                    dsMain.Dispose()
                    dsMain = Nothing
                End If
            Catch ex As Exception

            End Try
            ' Runs on success, failure and cancel alike, advancing the step's base progress by 100
            ' for whatever step comes next.
            m_Step_ReadWk.PbrVal += 100
            PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal, m_Step_ReadWk.PbrMax)

        End Try
    End Function


#End Region

#End Region


#Region "更新系メソッド"

#Region "データ更新（未払行←→明細行）更新メソッド"

    ''' <summary>
    ''' 未払データのセット（支払・部項付取引先単位）
    ''' </summary>
    ''' <param name="P_ShaSiwake">未払データセット先</param>
    ''' <param name="PI_GrpKey">未払データセット元(SET)</param>
    ''' <param name="PI_MiharaiKariKmk">未払科目(借方)</param>
    ''' <param name="PI_MiharaiKariTorisk">未払科目(借方取引先)</param>
    ''' <param name="PI_MiharaiKasiKmk">未払科目(貸方)</param>
    ''' <param name="PI_MiharaiKasiTorisk">未払科目(貸方取引先)</param>
    ''' <param name="PI_MihaKin">未払データセット元(値)</param>
    Private Sub SetMiharaiSiwake_Sha_3_ToriskGrp(ByRef P_ShaSiwake As gtypSiwakeRec,
                                        ByRef PI_GrpKey As typGrpKey, ByVal PI_MiharaiKariKmk As String,
                                        ByVal PI_MiharaiKariTorisk As String, ByVal PI_MiharaiKasiKmk As String,
                                        ByVal PI_MiharaiKasiTorisk As String, ByVal PI_MihaKin As Decimal)

        ' Fills one record that books the group's unpaid total on the given debit and credit
        ' accounts. It has no sub-account, department, tax or sticky note, and gets the " " flag
        ' so it continues the group's voucher.
        With P_ShaSiwake
            .DENPYO_FL = " "                                 '伝票フラグ
            .DATA_NO = PI_GrpKey.DATA_NO                     '連番
            .DENPYO_YMD = PI_GrpKey.DEN_YMD                  '伝票日付
            .DENPYO_NO = PI_GrpKey.DEN_NO                    '伝票NO
            ' The account codes come from the caller's optional parameters, which default to ""
            ' when omitted.
            .KARI_KMK = PI_MiharaiKariKmk                    '借方科目
            .KARI_HJO = ""                                   '借方補助科目
            .KARI_BMN = ""                                   '借方部門
            .KARI_GAK = PI_MihaKin                           '借方金額
            .KARI_ZEI = 0                                    '借方消費税額
            .KARI_ZEIKEISAN = "1"                            '借方消費税計算区分
            .KARI_ZEIKBN = "    "                            '借方消費税区分
            .KARI_ZEISYUBETSU = ""                           '借方消費税種別
            .KARI_ZEIRIT = ""                                '借方消費税率

            ' The reader passes the same bracket-attached supplier code for both sides.
            .KARI_TORISK = PI_MiharaiKariTorisk              '借方取引先(部項付き取引先)
            .KASI_KMK = PI_MiharaiKasiKmk                    '貸方科目
            .KASI_HJO = ""                                   '貸方補助科目
            .KASI_BMN = ""                                   '貸方部門
            .KASI_GAK = PI_MihaKin                           '貸方金額
            .KASI_ZEI = 0                                    '貸方消費税額
            .KASI_ZEIKEISAN = "1"                            '貸方消費税計算区分
            .KASI_ZEIKBN = "    "                            '貸方消費税区分
            .KASI_ZEISYUBETSU = ""                           '貸方消費税種別
            .KASI_ZEIRIT = ""                                '貸方消費税率
            .KASI_TORISK = PI_MiharaiKasiTorisk              '貸方取引先(部項付き取引先)
            ' Unlike the detail records, this description always uses the from–to period format,
            ' whatever g_nSyutuKjn holds.
            .TEKIYOU = Right(VoucherDateFrom, 4) & "～" &
                                       Right(VoucherDateTo, 4) &
                                        " " & Trim(PI_GrpKey.TORISK_CD) &
                                        " " & Trim(PI_GrpKey.SIRSK_BUGYO_TORISK)
            .FUSEN_COLOR = 0                                 '付箋色
            .FUSEN_MOJI = ""                                 '付箋文字
        End With
    End Sub

#End Region

#End Region

End Module
