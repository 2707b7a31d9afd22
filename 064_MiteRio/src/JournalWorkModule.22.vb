' Reads the payment journal work table, totals its rows per supplier, department and journal
' setting, and appends one journal record per total to the shared g_ShaSiwake array after any
' records already in it. ReadWkData_Sha_3_ToriskGrp walks the sorted query result and starts a new
' voucher number from the module counter _journalSlipNo whenever the supplier or department
' changes. At each such break, and once after the last row, it calls
' SetMiharaiSiwake_Sha_3_ToriskGrp to append a balancing entry that carries the group's summed
' MIHA_KIN. The caller must have allocated g_ShaSiwake before the call, and progress is reported
' through m_Step_ReadWk and the passed form.
Option Strict Off
Option Explicit On

Imports MiteRio.Com01Def
Imports MiteRio.FKDef

Partial Module JournalWorkModule

#Region "定数定義"
#End Region

#Region "モジュール変数定義"

#End Region

#Region "支払データ読込"
    '------------------------------------------------------------------
    '   ワークから社員分仕訳ファイル(支払)を作成する
    '       (PI_IsAkaTenki : 赤で計上されくる科目はマイナスで作る)
    '------------------------------------------------------------------
    Private Function ReadWkData_Sha_3_ToriskGrp(ByRef PI_frmSyori As FRM_COM09_001, _
                                   ByVal PI_IsAkaTenki As Boolean, _
                                   ByRef PO_ErrMsg As String, _
                                   Optional ByVal PI_MiharaiKariKmk As String = "", _
                                   Optional ByVal PI_MiharaiKasiKmk As String = "") As Integer

        ' Stays -255 if an exception is caught or if the query fails with any code other than
        ' Com01Err.Inv. Other results are 15 for Inv, -100 when cancelled and 0 on success.
        ReadWkData_Sha_3_ToriskGrp = -255
        Dim rds As DataSet = Nothing
        ' Starts at the last existing index, so new records follow whatever is already in
        ' g_ShaSiwake. If the array is Nothing, reading Length throws and the Catch leaves the
        ' result at -255.
        Dim nCrtRecord As Integer = g_ShaSiwake.Length - 1
        Dim nGrpRows As Integer = 0
        Dim nGrpMihaKin As Decimal = 0
        ' Holds the current group's supplier, department, voucher number and date. Every detail
        ' record and the balancing entry copy these values.
        Dim tGrpKey As New typGrpKey
        Dim GyakuSiwakeFlg As Boolean
        ' The auxiliary code given to the group's balancing entry. It is reset at each group break
        ' and may be overwritten by detail rows.
        Dim sGrpMihaKariHjo As String = ""

        Try
            PO_ErrMsg = ""

            Dim sSQL As String
            Dim nRet As Com01Err

            sSQL = ""
            sSQL = sSQL & "SELECT "
            sSQL = sSQL & " WK.* "
            sSQL = sSQL & "FROM "
            sSQL = sSQL & " ("
            sSQL = sSQL & "SELECT "
            sSQL = sSQL & " SW.SIRSK_CD, "
            sSQL = sSQL & " SW.M42_DAIJIN_HJO, "
            sSQL = sSQL & " SW.M42_SIRSK_RM, "
            '振区による部門補正なし（ヘッダ部門で取得した部門を明細の部門にも使用する）運用対応 2018/1/26
            If gunySIWAKE_BMN = genmSiwakeBmn.Ari Then
                ' Without department mode the column is four spaces, so later code can still read
                ' M28_DAIJIN_BMN. After trimming it is always empty, so only a supplier change
                ' starts a new group.
                sSQL = sSQL & " SW.M28_DAIJIN_BMN, "
            Else
                sSQL = sSQL & " SPACE(4) AS M28_DAIJIN_BMN, "
            End If
            sSQL = sSQL & " SW.DENKU_CD, "
            sSQL = sSQL & " SW.DENKU_RM, "
            sSQL = sSQL & " SW.KNG_FUGO, "
            sSQL = sSQL & " SW.M24_DAIJIN_HJO, "
            sSQL = sSQL & " SW.M24_BANK_KM, "
            ' Bill number and date are not grouped, so MAX keeps one value per group. Rows whose
            ' bill numbers differ collapse to the largest one.
            sSQL = sSQL & " MAX(SW.TEG_NO) AS TEG_NO, "
            sSQL = sSQL & " MAX(SW.TEG_YMD) AS TEG_YMD, "
            sSQL = sSQL & " SW.KARI_KMK, "
            sSQL = sSQL & " SW.KASI_KMK, "
            sSQL = sSQL & " DSM.KARI_BMN_FL AS C84_KARI_BMN_FL, "
            sSQL = sSQL & " DSM.KARI_BMN AS C84_KARI_BMN, "
            sSQL = sSQL & " DSM.KARI_HJO_FL AS C84_KARI_HJO_FL, "
            sSQL = sSQL & " DSM.KARI_HJO AS C84_KARI_HJO, "
            sSQL = sSQL & " DSM.KASI_BMN_FL AS C84_KASI_BMN_FL, "
            sSQL = sSQL & " DSM.KASI_BMN AS C84_KASI_BMN, "
            sSQL = sSQL & " DSM.KASI_HJO_FL AS C84_KASI_HJO_FL, "
            sSQL = sSQL & " DSM.KASI_HJO AS C84_KASI_HJO, "
            sSQL = sSQL & " DSM.TEKIYOU AS C84_TEKIYOU, "
            sSQL = sSQL & " DSM.FUSEN AS C84_FUSEN, "
            sSQL = sSQL & " DSM.DENSI_BUNSYO AS C84_DENSI_BUNSYO, "
            If PI_IsAkaTenki = True Then
                ' In red mode every sum is negated, so red rows that total KIN 5000 come out as
                ' -5000 and flow through the same record-building code.
                sSQL = sSQL & " SUM(SW.KIN) * -1 AS KIN, "
                sSQL = sSQL & " SUM(SW.ZEIOFF) * -1 AS ZEIOFF, "
                sSQL = sSQL & " SUM(SW.ZEI) * -1 AS ZEI, "
                sSQL = sSQL & " SUM(SW.MIHA_KIN) * -1 AS MIHA_KIN "
            Else
                sSQL = sSQL & " SUM(SW.KIN) AS KIN, "
                sSQL = sSQL & " SUM(SW.ZEIOFF) AS ZEIOFF, "
                sSQL = sSQL & " SUM(SW.ZEI) AS ZEI, "
                sSQL = sSQL & " SUM(SW.MIHA_KIN) AS MIHA_KIN "
            End If
            sSQL = sSQL & "FROM "
            sSQL = sSQL & " WF24_SIWAKE_SHA AS SW "
            sSQL = sSQL & " INNER JOIN C84_DAIJIN AS DSM ON "
            sSQL = sSQL & "  (SW.DENKU_CD = DSM.DENKU_CD AND "
            ' Doubling single quotes keeps the company code a valid SQL literal.
            sSQL = sSQL & "   DSM.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' AND "
            sSQL = sSQL & "   DSM.TENKI_KBN = " & genmTenkiKbn.ToriskGrp & ") "
            sSQL = sSQL & "WHERE "
            If PI_IsAkaTenki = True Then
                ' Red mode reads only non-Real rows. Normal mode reads only Real rows, so the two
                ' modes never read the same rows.
                sSQL = sSQL & " SW.DATA_KBN <> " & enmDataKbn.Real & " "
            Else
                sSQL = sSQL & " SW.DATA_KBN = " & enmDataKbn.Real & " "
            End If
            sSQL = sSQL & "GROUP BY "
            sSQL = sSQL & " SW.SIRSK_CD, "
            sSQL = sSQL & " SW.M42_DAIJIN_HJO, "
            sSQL = sSQL & " SW.M42_SIRSK_RM, "
            '振区による部門補正なし（ヘッダ部門で取得した部門を明細の部門にも使用する）運用対応 2018/1/26
            If gunySIWAKE_BMN = genmSiwakeBmn.Ari Then
                sSQL = sSQL & " SW.M28_DAIJIN_BMN, "
            End If
            sSQL = sSQL & " SW.DENKU_CD, "
            sSQL = sSQL & " SW.DENKU_RM, "
            sSQL = sSQL & " SW.KNG_FUGO, "
            sSQL = sSQL & " SW.M24_DAIJIN_HJO, "
            sSQL = sSQL & " SW.M24_BANK_KM, "
            sSQL = sSQL & " SW.KARI_KMK, "
            sSQL = sSQL & " SW.KASI_KMK, "
            sSQL = sSQL & " DSM.KARI_BMN_FL, "
            sSQL = sSQL & " DSM.KARI_BMN, "
            sSQL = sSQL & " DSM.KARI_HJO_FL, "
            sSQL = sSQL & " DSM.KARI_HJO, "
            sSQL = sSQL & " DSM.KASI_BMN_FL, "
            sSQL = sSQL & " DSM.KASI_BMN, "
            sSQL = sSQL & " DSM.KASI_HJO_FL, "
            sSQL = sSQL & " DSM.KASI_HJO, "
            sSQL = sSQL & " DSM.TEKIYOU, "
            sSQL = sSQL & " DSM.FUSEN, "
            sSQL = sSQL & " DSM.DENSI_BUNSYO "
            sSQL = sSQL & ") AS WK "
            '0円仕訳を除く
            sSQL = sSQL & "WHERE "
            ' Drops totals whose KIN, ZEIOFF and ZEI are all zero. MIHA_KIN is not tested, so its
            ' amount is lost for such a total.
            sSQL = sSQL & " NOT (WK.KIN = 0 AND WK.ZEIOFF = 0 AND WK.ZEI = 0) "

            sSQL = sSQL & "ORDER BY "
            If gunySIWAKE_BMN = genmSiwakeBmn.Ari Then
                ' Rows of one supplier and department must be adjacent for the group-break loop.
                ' Changing this order would split a group into several vouchers, each with its own
                ' balancing entry.
                sSQL = sSQL & " WK.SIRSK_CD, WK.M28_DAIJIN_BMN, WK.KARI_KMK, WK.DENKU_CD "
            Else
                sSQL = sSQL & " WK.SIRSK_CD, WK.KARI_KMK, WK.DENKU_CD "
            End If

            rds = New DataSet
            nRet = gcnnMain.ExecuteAdapter(sSQL, rds, "")
            ' Any non-zero code counts as failure. Inv returns 15 with no message, and all other
            ' codes keep -255 and set PO_ErrMsg.
            If nRet <> 0 Then
                If nRet = Com01Err.Inv Then
                    ReadWkData_Sha_3_ToriskGrp = 15
                    Exit Function
                End If
                PO_ErrMsg = "大臣仕訳ワーク(支払)の読み込みに失敗しました。"
                Exit Function
            End If

            '---------- 仕訳ファイルの作成 ----------

            '発生時取引先、大臣部勘コードでグルーピング 見出し
            tGrpKey.TORISK_CD = "*---Dummy---*"
            ' The dummy key matches no real code, so the first row always starts a group. nGrpRows
            ' is still 0 at that point, so no balancing entry is emitted.
            tGrpKey.BUKA_DAIJIN_BMN = "*---Dummy---*"
            For i As Integer = 0 To rds.Tables(0).Rows.Count - 1

                Dim row As DataRow = rds.Tables(0).Rows(i)
                '>>>取引先と大臣部勘コードのグループが変わった場合
                If CStr(row.Item("SIRSK_CD")).Trim <> tGrpKey.TORISK_CD OrElse _
                   CStr(row.Item("M28_DAIJIN_BMN")).Trim <> tGrpKey.BUKA_DAIJIN_BMN Then
                    'ミハライ仕訳追加
                    If nGrpRows > 0 AndAlso nGrpMihaKin <> 0 Then
                        '仕訳レコード追加()
                        nCrtRecord = nCrtRecord + 1
                        ' The array grows by one element per record, and the existing contents are
                        ' kept.
                        ReDim Preserve g_ShaSiwake(nCrtRecord)
                        'ミハライ仕訳セット
                        nGrpRows = nGrpRows + 1
                        ' This runs before tGrpKey is overwritten below, so the balancing entry
                        ' gets the previous group's voucher number, date and supplier. The same
                        ' stored auxiliary code is passed for both sides.
                        SetMiharaiSiwake_Sha_3_ToriskGrp(g_ShaSiwake(nCrtRecord), tGrpKey, PI_MiharaiKariKmk, sGrpMihaKariHjo, PI_MiharaiKasiKmk, sGrpMihaKariHjo, nGrpMihaKin)
                    End If

                    '仕訳データ番号の採番管理
                    tGrpKey.DATA_NO = 0
                    '枝番の採番管理
                    _journalSlipNo = _journalSlipNo + 1
                    ' _journalSlipNo is module state and is never reset here, so voucher numbers
                    ' carry on across calls. Each group, not each row, takes a new number.
                    tGrpKey.VoucherNo = _journalSlipNo

                    '伝票日付
                    If g_nSyutuKjn = genmSyutuKjn.Voucher Then
                        ' Voucher output uses the end of the period as the date. Other output
                        ' converts the start date with Com06_99toDD.
                        tGrpKey.VoucherDate = VoucherDateTo.Trim
                    Else
                        tGrpKey.VoucherDate = Com06_99toDD(VoucherDateFrom.Trim)
                    End If
                    tGrpKey.TORISK_CD = CStr(row.Item("SIRSK_CD")).Trim
                    tGrpKey.TORISK_DAIJIN_HJO = CStr(row.Item("M42_DAIJIN_HJO")).Trim
                    tGrpKey.BUKA_DAIJIN_BMN = CStr(row.Item("M28_DAIJIN_BMN")).Trim
                    ' Default balancing code is the supplier's auxiliary code, left-padded to four
                    ' characters: "12" becomes "  12".
                    sGrpMihaKariHjo = tGrpKey.TORISK_DAIJIN_HJO.Trim.PadLeft(4)
                    nGrpRows = 0
                    nGrpMihaKin = 0

                End If

                '逆仕訳かどうかのチェック
                If CInt(row.Item("KNG_FUGO")) = -1 Then
                    ' A KNG_FUGO of -1 marks the row for reversal once all its fields are set.
                    GyakuSiwakeFlg = True
                Else
                    GyakuSiwakeFlg = False
                End If

                '>>>仕訳1データ目はここに来る
                '仕訳レコードを追加
                nCrtRecord = nCrtRecord + 1
                ReDim Preserve g_ShaSiwake(nCrtRecord)

                'グループ明細件数とミハライ金額を加算
                nGrpRows = nGrpRows + 1
                ' MIHA_KIN has already been negated in red mode, so the group total keeps the same
                ' sign as the details.
                nGrpMihaKin = nGrpMihaKin + CDec(row.Item("MIHA_KIN"))

                '仕訳情報を設定
                With g_ShaSiwake(nCrtRecord)
                    ' DATA_NO is set to 0 at every group break and never incremented in this
                    ' function, so every record gets 0.
                    .DATA_NO = tGrpKey.DATA_NO
                    '伝票日付
                    .DENPYO_YMD = tGrpKey.VoucherDate
                    '伝票枝番
                    .DENPYO_NO = tGrpKey.VoucherNo
                    '借方科目
                    .KARI_KMK = CStr(row.Item("KARI_KMK"))
                    '>＞借方補助科目('勘定科目毎のフラグ、補助科目に1仮払金の場合は部門を入れる)
                    If CInt(row.Item("C84_KARI_HJO_FL")) = 1 Then
                        ' When the setting flag is 1, codes 311 and 381 take the row's M24
                        ' auxiliary code and all other codes take the supplier's. Only the
                        ' supplier case updates the balancing code.
                        Dim sDENKU_CD As String = CStr(row.Item("DENKU_CD")).Trim

                        If sDENKU_CD = "311" OrElse sDENKU_CD = "381" Then   '×13/8/6  仮払未払配賦消費税（合算）・経理消費税返戻
                            .KARI_HJO = CStr(row.Item("M24_DAIJIN_HJO")).Trim.PadLeft(4)
                        Else
                            .KARI_HJO = tGrpKey.TORISK_DAIJIN_HJO.Trim.PadLeft(4)
                            ' The balancing entry uses the auxiliary code last stored by a row
                            ' of its group, or the group's supplier code set at the group break.
                            sGrpMihaKariHjo = .KARI_HJO
                        End If
                    Else
                        ' When the flag is not 1, the fixed auxiliary code comes from the setting
                        ' table. It still replaces the balancing code unless the code is 311 or
                        ' 381, so the last qualifying row in a group decides it.
                        .KARI_HJO = CStr(row.Item("C84_KARI_HJO"))

                        'ミハライ補助科目に仮払、未払消費税合算、消費税返戻があったら切り替える
                        If CStr(row.Item("DENKU_CD")).Trim <> "311" AndAlso CStr(row.Item("DENKU_CD")).Trim <> "381" Then
                            sGrpMihaKariHjo = .KARI_HJO
                        End If

                    End If
                    .KARI_ZEI_KMK = CStr(row.Item("KARI_KMK"))
                    ' The tax subject and auxiliary code mirror the debit side, so they must be
                    ' assigned after KARI_HJO is final.
                    .KARI_ZEI_HJO = .KARI_HJO

                    'MOD START 2018/11/8 RSV2対応（部門桁数）
                    If gunySIWAKE_BMN = genmSiwakeBmn.Ari Then
                        ' Flag 1 takes the group's department, padded to four characters.
                        ' Otherwise the department comes from the setting table. With department
                        ' mode off, both cases are replaced by four spaces.
                        If CInt(row.Item("C84_KARI_BMN_FL")) = 1 Then
                            .KARI_BMN = tGrpKey.BUKA_DAIJIN_BMN.Trim.PadLeft(4)
                        Else
                            .KARI_BMN = CStr(row.Item("C84_KARI_BMN"))
                        End If
                    Else
                        .KARI_BMN = Space(4)
                    End If
                    'MOD END 2018/11/8 RSV2対応（部門桁数）
                    .KARI_ZEIKBN = C_ZEIKBN_BLANK
                    'ミハライは発生時に消費税分離後の金額で取り込まれている為、SW.KINを設定する
                    .KARI_GAK = CDec(row.Item("KIN"))
                    '借方消費税額 2013/08/06
                    .KARI_ZEI = 0
                    .KARI_ZEI_FL = JournalTaxFlag.Exclude   '2013/05/08

                    '貸方科目
                    .KASI_KMK = CStr(row.Item("KASI_KMK"))
                    '>＞貸方補助科目('勘定科目毎のフラグ、補助科目に16:未払金(2の支払費用分)の場合は部門を入れる)
                    If CInt(row.Item("C84_KASI_HJO_FL")) = 1 Then
                        Select Case CStr(row.Item("DENKU_CD")).Trim
                            ' For these codes the credit auxiliary code comes from the row's M24
                            ' code. All other codes with flag 1 take the supplier's code.
                            Case "313", "310", "314", "383", "380", "384"     '×13/8/6   未払金・未払消費税合算

                                .KASI_HJO = CStr(row.Item("M24_DAIJIN_HJO")).Trim.PadLeft(4)
                            Case Else
                                .KASI_HJO = tGrpKey.TORISK_DAIJIN_HJO.Trim.PadLeft(4)
                        End Select
                    Else
                        .KASI_HJO = CStr(row.Item("C84_KASI_HJO"))
                    End If
                    .KASI_ZEI_KMK = CStr(row.Item("KASI_KMK"))
                    .KASI_ZEI_HJO = .KASI_HJO

                    'MOD START 2018/11/8 RSV2対応（部門桁数）
                    If gunySIWAKE_BMN = genmSiwakeBmn.Ari Then
                        If CInt(row.Item("C84_KASI_BMN_FL")) = 1 Then
                            .KASI_BMN = tGrpKey.BUKA_DAIJIN_BMN.Trim.PadLeft(4)
                        Else
                            .KASI_BMN = CStr(row.Item("C84_KASI_BMN"))
                        End If
                    Else
                        .KASI_BMN = Space(4)
                    End If
                    'MOD END 2018/11/8 RSV2対応（部門桁数）

                    .KASI_ZEIKBN = C_ZEIKBN_BLANK
                    'ミハライは発生時に消費税分離後の金額で取り込まれている為、SW.KINを設定する
                    .KASI_GAK = CDec(row.Item("KIN"))

                    'これより下は全てミハライの仕訳が毎回異なるので個別処理となる
                    Select Case CStr(row.Item("DENKU_CD")).Trim
                        Case "311", "317", "318", "381", "387"      '×13/8/6   仮払消費税・未払消費税、経理消費税 -> 貸方が仮払未払配賦消費税（合算）・経理消費税返戻・経理消費税未収
                            ' Only these codes carry the ZEI amount on the credit side with the
                            ' Komi flag. Every other code sets the credit tax to zero.
                            .KASI_ZEI = CDec(row.Item("ZEI"))
                            .KASI_ZEI_FL = JournalTaxFlag.Komi   '2013/05/08
                        Case Else
                            '貸方がミハライ計上科目または消費税が非計上の場合の借方・貸方消費税額は入れない
                            .KASI_ZEI = 0
                            .KASI_ZEI_FL = JournalTaxFlag.Exclude   '2013/05/08
                    End Select

                    '摘要
                    .Summary = CStr(row.Item("C84_TEKIYOU")).Trim
                    ' An empty setting summary falls back to the last four characters of each
                    ' period bound, then the supplier and auxiliary codes. Non-voucher output
                    ' shows only the start bound.
                    If .Summary = "" Then
                        '----------------------------------------------------------------------------
                        '   摘要フォーマット：0107～0110 取引先コード 補助コード
                        '----------------------------------------------------------------------------
                        If g_nSyutuKjn = genmSyutuKjn.Voucher Then
                            .Summary = Right(VoucherDateFrom, 4) & "～" & Right(VoucherDateTo, 4) & " " & _
                                       Trim(tGrpKey.TORISK_CD) & " " & _
                                       Trim(tGrpKey.TORISK_DAIJIN_HJO)
                        Else
                            .Summary = Right(VoucherDateFrom, 4) & " " & _
                                       Trim(tGrpKey.TORISK_CD) & " " & _
                                       Trim(tGrpKey.TORISK_DAIJIN_HJO)
                        End If
                    End If

                    '付箋ＮＯ
                    .FUSEN = CInt(row.Item("C84_FUSEN"))

                    '電子文書ID
                    .DENSI_BUNSYO = CStr(row.Item("C84_DENSI_BUNSYO")).Trim

                    '手形NO()
                    Select Case CStr(row.Item("DENKU_CD")).Trim
                        Case "314", "384"  '×13/8/6 手形支払（合算）、経理手形支払
                            ' Bill fields are filled only for codes 314 and 384 and left blank for
                            ' all others.
                            .BillNo = CStr(row.Item("TEG_NO")).Trim
                            .TEG_SYUBETU = genmDjnTegSyubetu.PromissoryNote
                            .BillDate = CStr(row.Item("TEG_YMD")).Trim
                            .TORISK_NM = CStr(row.Item("M42_SIRSK_RM")).Trim
                            .BANK_NM = CStr(row.Item("M24_BANK_KM")).Trim
                        Case Else
                            .BillNo = ""
                            .TEG_SYUBETU = genmDjnTegSyubetu.None
                            .BillDate = ""
                            .TORISK_NM = ""
                            .BANK_NM = ""
                    End Select

                    '逆仕訳かどうか
                    .GyakuSiwakeFlg = GyakuSiwakeFlg

                End With

                '逆仕訳なら反転
                If g_ShaSiwake(nCrtRecord).GyakuSiwakeFlg = True Then
                    ' The reversal is applied after the With block, so GyakuSiwake sees the record
                    ' with all its fields set.
                    GyakuSiwake(g_ShaSiwake(nCrtRecord))
                End If

                ' Adds the share of rows done to the step's base value. With 4 rows, the added
                ' amounts are 25, 50, 75 and 100. An empty result never enters the loop, so the
                ' division by zero cannot happen.
                PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, _
                            m_Step_ReadWk.PbrVal + CInt((i + 1) * 100 / rds.Tables(0).Rows.Count), _
                            m_Step_ReadWk.PbrMax)
                ' Lets the form handle the cancel click before the flag below is read.
                Application.DoEvents()

                ' 操作キャンセルチェック
                If PI_frmSyori.CancelClicked = True Then
                    '処理を中断しますか？
                    ReadWkData_Sha_3_ToriskGrp = -100
                    ' Records appended so far stay in g_ShaSiwake, the open group gets no
                    ' balancing entry, and the Finally block still runs.
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Function
                End If
            Next i

            'ミハライ最終仕訳追加
            If nGrpRows > 0 AndAlso nGrpMihaKin <> 0 Then
                '仕訳レコード追加()
                nCrtRecord = nCrtRecord + 1
                ' The loop emits balancing entries only at a group break, so the last group is
                ' flushed here.
                ReDim Preserve g_ShaSiwake(nCrtRecord)
                'ミハライ仕訳セット
                nGrpRows = nGrpRows + 1
                SetMiharaiSiwake_Sha_3_ToriskGrp(g_ShaSiwake(nCrtRecord), tGrpKey, PI_MiharaiKariKmk, sGrpMihaKariHjo, PI_MiharaiKasiKmk, sGrpMihaKariHjo, nGrpMihaKin)
            End If

            ' Reached only after every row and the final balancing entry are appended.
            ReadWkData_Sha_3_ToriskGrp = 0

        Catch ex As Exception
            '異常終了
            Dim st As StackTrace = New StackTrace
            ' Frame 0 of a new StackTrace is this method, so the message names this function
            ' rather than the method that threw.
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & "" & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name
        Finally
            ' Errors from Dispose are swallowed so that the progress update below still runs.
            Try
                If Not rds Is Nothing Then
                    rds.Dispose()
                    rds = Nothing
                End If
            Catch ex As Exception
            End Try

            ' Runs on every exit path, including failure and cancel, so the step always advances
            ' by its full 100.
            m_Step_ReadWk.PbrVal = m_Step_ReadWk.PbrVal + 100
            PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal, m_Step_ReadWk.PbrMax)

        End Try

    End Function

    '------------------------------------------------------------------
    '   ミハライ仕訳を設定する
    '   UPD 2013.05.22 消費税分離方式に対応
    '------------------------------------------------------------------
    Private Sub SetMiharaiSiwake_Sha_3_ToriskGrp(ByRef P_ShaSiwake As gtypSiwakeRec, ByRef PI_GrpKey As typGrpKey, _
                                  ByVal PI_MiharaiKariKmk As String, _
                                  ByVal PI_MiharaiKariHjo As String, _
                                  ByVal PI_MiharaiKasiKmk As String, _
                                  ByVal PI_MiharaiKasiHjo As String, _
                                  ByVal PI_MihaKin As Decimal)

        ' Fills every field of the balancing record, so no values are left from an earlier use of
        ' the element. The same PI_MihaKin is used as both debit and credit amount, tax is zero on
        ' both sides, and the departments are always blank.
        With P_ShaSiwake
            '仕訳データ番号の採番管理
            .DATA_NO = PI_GrpKey.DATA_NO
            '伝票日付
            .DENPYO_YMD = PI_GrpKey.VoucherDate
            '伝票枝番
            .DENPYO_NO = PI_GrpKey.VoucherNo
            '借方科目
            .KARI_KMK = PI_MiharaiKariKmk
            ' The auxiliary codes are used as passed, with no padding, so the caller supplies
            ' already padded values.
            .KARI_HJO = PI_MiharaiKariHjo
            .KARI_ZEI_KMK = .KARI_KMK
            .KARI_ZEI_HJO = .KARI_HJO
            'MOD START 2018/11/8 RSV2対応（部門桁数）
            .KARI_BMN = Space(4)
            'MOD END 2018/11/8 RSV2対応（部門桁数）
            .KARI_ZEIKBN = C_ZEIKBN_BLANK
            'ミハライは発生時に消費税分離後の金額で取り込まれている為、SW.KINを設定する
            .KARI_GAK = PI_MihaKin
            '借方消費税額
            .KARI_ZEI = 0
            .KARI_ZEI_FL = JournalTaxFlag.Exclude   '2013/05/08

            '貸方科目
            .KASI_KMK = PI_MiharaiKasiKmk
            .KASI_HJO = PI_MiharaiKasiHjo
            .KASI_ZEI_KMK = .KASI_KMK
            .KASI_ZEI_HJO = .KASI_HJO

            'MOD START 2018/11/8 RSV2対応（部門桁数）
            .KASI_BMN = Space(4)
            'MOD END 2018/11/8 RSV2対応（部門桁数）

            .KASI_ZEIKBN = C_ZEIKBN_BLANK
            'ミハライは発生時に消費税分離後の金額で取り込まれている為、SW.KINを設定する
            .KASI_GAK = PI_MihaKin

            '消費税額
            '貸方がミハライ計上科目の時は貸方・借方消費税額は入れない
            .KASI_ZEI = 0
            .KASI_ZEI_FL = JournalTaxFlag.Exclude   '2013/05/08

            '摘要
            '----------------------------------------------------------------------------
            '   摘要フォーマット：0107～0110 取引先コード 補助コード
            '----------------------------------------------------------------------------
            .Summary = Right(VoucherDateFrom, 4) & "～" & Right(VoucherDateTo, 4) & " " & _
                          Trim(PI_GrpKey.TORISK_CD) & " " & _
                          Trim(PI_GrpKey.TORISK_DAIJIN_HJO)

            '付箋ＮＯ
            .FUSEN = 0

            '電子文書ID
            .DENSI_BUNSYO = ""

            '手形NO()
            .BillNo = ""
            ' There are no bill, supplier name or bank name values, so these fields are left
            ' blank.
            .TEG_SYUBETU = genmDjnTegSyubetu.None
            .BillDate = ""
            .TORISK_NM = ""
            .BANK_NM = ""
        End With

    End Sub
#End Region

End Module
