' Reads the payment journal work table joined with the per-category posting settings for the
' current company, and appends journal lines to the shared g_ShaSiwake buffer.
' ReadWkData_Sha_1_Denpyo treats each run of consecutive rows with the same DATA_NO as one voucher
' and gives it the next number from the module counter _journalSlipNo. It writes one line per
' aggregated row. When a voucher ends with a nonzero payment total, it calls
' SetMiharaiSiwake_Sha_1_Denpyo to add one closing payment line. g_ShaSiwake must already be an
' array, possibly empty, before the call. Voucher numbers continue from earlier calls because the
' counter is never reset here.
Partial Module JournalWorkModule
    '------------------------------------------------------------------------------------
    ' 定数定義
    '------------------------------------------------------------------------------------

    '------------------------------------------------------------------------------------
    ' 変数宣言
    '------------------------------------------------------------------------------------

    '----------------------------------------------------------------------------------------
    ' 32:仕訳伝票出力条件の内容を保持する構造体
    '----------------------------------------------------------------------------------------

    '----------------------------------------------------------------------------------------
    ' 32:処理ステップを保持する構造体のインスタンス
    '----------------------------------------------------------------------------------------

    '----------------------------------------------------------------------------------------
    ' 支払仕訳の摘要の編集方法
    '----------------------------------------------------------------------------------------

    '---------------------------------------------------------------------------------------------------
    ' 001.仕訳伝票出力条件の取得(支払)
    ' 機能：大臣仕訳ワーク(支払)を読み込み、データNO単位で集約した仕訳を仕訳伝票出力バッファに設定する
    ' 引数：PI_frmSyori          :処理中画面
    '       PI_IsAkaTenki        :赤字データを転記する場合 True（金額に -1 を掛ける）
    '       PO_ErrMsg            :エラーメッセージ
    '       PI_MiharaiKariKmk    :支払時の借方科目
    '       PI_MiharaiKasiKmk    :支払時の貸方科目
    '
    ' 戻値：0     = 正常
    '       15    = 該当データなし
    '       -100  = 処理を中止した場合
    '       -255  = 異常
    '---------------------------------------------------------------------------------------------------
    Private Function ReadWkData_Sha_1_Denpyo(
                            ByRef PI_frmSyori As FRM_COM09_001,
                            PI_IsAkaTenki As Boolean,
                            ByRef PO_ErrMsg As String,
                            Optional PI_MiharaiKariKmk As String = "",
                            Optional PI_MiharaiKasiKmk As String = ""
                             ) As Integer

        ' Every failure path that returns without assigning a code returns this -255. That
        ' includes a read error other than "no data".
        Dim intRtn As Integer = -255
        Dim com01d_BASE_Err As Com01Def.Com01Err
        Dim bytMsg As String
        Dim sqlAdp As DataSet = Nothing
        ' Starts at the current last index, so new lines are appended after whatever the buffer
        ' already holds. For example, with 3 existing entries the first new line goes to index 3;
        ' with an empty array it goes to index 0.
        Dim nShaSiwkIdx As Integer = g_ShaSiwake.Length - 1    '仕訳伝票出力バッファ index
        Dim nSiwkGyouCnt As Integer = 0                     '1グループに含まれる仕訳数
        Dim decTotalMihaiGaku As Decimal = 0                '支払額合計
        Dim grpkey As typGrpKey                             '集約したキー情報
        Dim bGyaku As Boolean
        Dim strMiharaiKariHjo As String = ""                '支払時の補助科目

        '------------------------------
        ' 初期処理
        '------------------------------
        Try

            '------------------------------
            ' 初期値設定
            '------------------------------
            PO_ErrMsg = ""

            '------------------------------
            ' 仕訳伝票ワーク読込 SQL文編集
            '------------------------------
            bytMsg = ""

            bytMsg += "SELECT "
            bytMsg += " WK.* "
            bytMsg += "FROM "
            bytMsg += " ("
            bytMsg += "SELECT "
            bytMsg += " SW.DATA_NO, "
            bytMsg += " SW.DEN_YMD, "
            bytMsg += " SW.TEKI_NM1, "
            bytMsg += " SW.TEKI_NM2, "
            bytMsg += " SW.DEN_NO, "
            bytMsg += " SW.SIRSK_CD, "
            bytMsg += " SW.M42_DAIJIN_HJO, "
            bytMsg += " SW.M42_SIRSK_RM, "
            bytMsg += " SW.M28_DAIJIN_BMN, "
            bytMsg += " SW.DENKU_CD, "
            bytMsg += " SW.DENKU_RM, "
            bytMsg += " SW.KNG_FUGO, "
            bytMsg += " SW.M24_DAIJIN_HJO, "
            bytMsg += " SW.M24_BANK_KM, "
            bytMsg += " MAX(SW.TEG_NO) AS TEG_NO, "
            bytMsg += " MAX(SW.TEG_YMD) AS TEG_YMD, "
            bytMsg += " SW.KARI_KMK, "
            bytMsg += " SW.KASI_KMK, "
            bytMsg += " DSM.KARI_BMN_FL AS C84_KARI_BMN_FL, "
            bytMsg += " DSM.KARI_BMN AS C84_KARI_BMN, "
            bytMsg += " DSM.KARI_HJO_FL AS C84_KARI_HJO_FL, "
            bytMsg += " DSM.KARI_HJO AS C84_KARI_HJO, "
            bytMsg += " DSM.KASI_BMN_FL AS C84_KASI_BMN_FL, "
            bytMsg += " DSM.KASI_BMN AS C84_KASI_BMN, "
            bytMsg += " DSM.KASI_HJO_FL AS C84_KASI_HJO_FL, "
            bytMsg += " DSM.KASI_HJO AS C84_KASI_HJO, "
            bytMsg += " DSM.TEKIYOU AS C84_TEKIYOU, "
            bytMsg += " DSM.FUSEN AS C84_FUSEN, "
            bytMsg += " DSM.DENSI_BUNSYO AS C84_DENSI_BUNSYO, "
            ' In red-transfer mode every summed amount is negated in SQL. All lines built below,
            ' and the payment total, therefore carry the opposite sign to the stored work rows.
            If PI_IsAkaTenki = True Then
                bytMsg += " SUM(SW.KIN) * -1 AS KIN, "
                bytMsg += " SUM(SW.ZEIOFF) * -1 AS ZEIOFF, "
                bytMsg += " SUM(SW.ZEI) * -1 AS ZEI, "
                bytMsg += " SUM(SW.MIHA_KIN) * -1 AS MIHA_KIN "
            Else
                bytMsg += " SUM(SW.KIN) AS KIN, "
                bytMsg += " SUM(SW.ZEIOFF) AS ZEIOFF, "
                bytMsg += " SUM(SW.ZEI) AS ZEI, "
                bytMsg += " SUM(SW.MIHA_KIN) AS MIHA_KIN "
            End If
            bytMsg += "FROM "
            bytMsg += " WF24_SIWAKE_SHA AS SW "
            bytMsg += " INNER JOIN C84_DAIJIN AS DSM ON "
            bytMsg += "  (SW.DENKU_CD = DSM.DENKU_CD AND "
            ' The company code is embedded as a literal, so single quotes are doubled to keep the
            ' string literal intact.
            bytMsg += "   DSM.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' AND "
            bytMsg += "   DSM.TENKI_KBN = " & CInt(1) & ") "
            bytMsg += "WHERE "
            ' Red-transfer mode reads only rows whose DATA_KBN is nonzero, and normal mode reads
            ' only rows where it is zero, so one call never mixes the two.
            If PI_IsAkaTenki = True Then
                bytMsg += " SW.DATA_KBN <> " & CInt(0) & " "
            Else
                bytMsg += " SW.DATA_KBN = " & CInt(0) & " "
            End If
            ' All ledger rows sharing every key column below collapse into one line with summed
            ' amounts. Bill number and bill date are not in the key, so the largest value within
            ' the group is taken.
            bytMsg += "GROUP BY "
            bytMsg += " SW.DATA_NO, "
            bytMsg += " SW.DEN_YMD, "
            bytMsg += " SW.TEKI_NM1, "
            bytMsg += " SW.TEKI_NM2, "
            bytMsg += " SW.DEN_NO, "
            bytMsg += " SW.SIRSK_CD, "
            bytMsg += " SW.M42_DAIJIN_HJO, "
            bytMsg += " SW.M42_SIRSK_RM, "
            bytMsg += " SW.M28_DAIJIN_BMN, "
            bytMsg += " SW.DENKU_CD, "
            bytMsg += " SW.DENKU_RM, "
            bytMsg += " SW.KNG_FUGO, "
            bytMsg += " SW.M24_DAIJIN_HJO, "
            bytMsg += " SW.M24_BANK_KM, "
            bytMsg += " SW.KARI_KMK, "
            bytMsg += " SW.KASI_KMK, "
            bytMsg += " DSM.KARI_BMN_FL, "
            bytMsg += " DSM.KARI_BMN, "
            bytMsg += " DSM.KARI_HJO_FL, "
            bytMsg += " DSM.KARI_HJO, "
            bytMsg += " DSM.KASI_BMN_FL, "
            bytMsg += " DSM.KASI_BMN, "
            bytMsg += " DSM.KASI_HJO_FL, "
            bytMsg += " DSM.KASI_HJO, "
            bytMsg += " DSM.TEKIYOU, "
            bytMsg += " DSM.FUSEN, "
            bytMsg += " DSM.DENSI_BUNSYO "
            bytMsg += ") AS WK "
            bytMsg += "WHERE "
            ' Drops aggregated lines whose amount, tax-excluded amount and tax are all zero.
            ' MIHA_KIN is not tested, so a line carrying only a payment amount is dropped as well.
            bytMsg += " NOT (WK.KIN = 0 AND WK.ZEIOFF = 0 AND WK.ZEI = 0) "
            bytMsg += "ORDER BY "
            ' Grouping in the loop depends on this order. Rows of one DATA_NO are consecutive only
            ' when they share DEN_YMD; a DATA_NO spread over two dates forms two runs, and so two
            ' vouchers.
            bytMsg += " WK.DEN_YMD, WK.DATA_NO, WK.KARI_KMK, WK.DENKU_CD "

            'テーブル取得
            sqlAdp = New DataSet()
            ' The result set is filled into sqlAdp. Table 0 is the only table read below.
            com01d_BASE_Err = FK01.gcnnMain.ExecuteAdapter(bytMsg, sqlAdp, "")
            If com01d_BASE_Err <> 0 Then
                ' The Inv status is reported as "no matching data" (15) with no message. Every
                ' other nonzero status returns -255 with a message.
                If com01d_BASE_Err = Com01Def.Com01Err.Inv Then
                    intRtn = 15
                    Return intRtn
                Else
                    PO_ErrMsg = "大臣仕訳ワーク(支払)の読み込みに失敗しました。"
                    Return intRtn
                End If
            End If

            '------------------------------
            ' 仕訳伝票ワーク読込
            '------------------------------
            grpkey.DATA_NO = -32768  '集約キー DATA_NO

            '支払額が発生するたびに1組の仕訳を行う処理
            '複数件の元帳データが1仕訳伝票内の仕訳となる
            For i = 0 To sqlAdp.Tables(0).Rows.Count - 1
                Dim rowSqlRec As DataRow = sqlAdp.Tables(0).Rows(i)

                ' A change of DATA_NO closes the previous voucher and opens a new one. The closing
                ' payment line of the previous voucher must be written before the key is
                ' overwritten, because it reads grpkey.
                If CInt(rowSqlRec.Item("DATA_NO")) <> grpkey.DATA_NO Then
                    '初回を除き、特殊仕訳が必要なら生成する
                    If nSiwkGyouCnt > 0 Then
                        ' The closing line is written only when the payment amounts of the
                        ' finished group do not cancel to zero. For example, payment amounts +500
                        ' and -500 give 0, so no closing line is added.
                        If Not decTotalMihaiGaku = 0 Then
                            ' The closing line lands directly after the group's own lines, before
                            ' any line of the next voucher.
                            nShaSiwkIdx += 1
                            ReDim Preserve g_ShaSiwake(nShaSiwkIdx)

                            '-----------------------------------------------
                            ' 支払時のデータ仕訳を生成
                            '-----------------------------------------------
                            nSiwkGyouCnt += 1
                            ' The same subaccount is passed for both the debit and the credit
                            ' side. It holds the value from the latest row of this group that
                            ' set it, or the group's supplier subaccount set at group start.
                            SetMiharaiSiwake_Sha_1_Denpyo(g_ShaSiwake(nShaSiwkIdx), grpkey,
                                                          PI_MiharaiKariKmk, strMiharaiKariHjo, PI_MiharaiKasiKmk, strMiharaiKariHjo, decTotalMihaiGaku)
                        End If
                    End If

                    ' The voucher header is taken from the first row of the run; later rows of the
                    ' same DATA_NO reuse it even if their text fields differ.
                    grpkey.DATA_NO = rowSqlRec.Item("DATA_NO")
                    ' Each new group increments the module-level counter, so voucher numbers are
                    ' sequential within this call and continue across calls.
                    _journalSlipNo += 1
                    grpkey.VoucherNo = _journalSlipNo
                    grpkey.VoucherDate = CStr(rowSqlRec.Item("DEN_YMD")).Trim
                    grpkey.TEKI_NM1 = CStr(rowSqlRec.Item("TEKI_NM1")).Trim
                    grpkey.TEKI_NM2 = CStr(rowSqlRec.Item("TEKI_NM2")).Trim
                    grpkey.TORISK_CD = CStr(rowSqlRec.Item("SIRSK_CD")).Trim
                    grpkey.TORISK_DAIJIN_HJO = CStr(rowSqlRec.Item("M42_DAIJIN_HJO")).Trim
                    grpkey.BUKA_DAIJIN_BMN = CStr(rowSqlRec.Item("M28_DAIJIN_BMN")).Trim
                    ' Default subaccount for the closing line, padded on the left to 4 characters.
                    ' Rows processed below may replace it.
                    strMiharaiKariHjo = grpkey.TORISK_DAIJIN_HJO.Trim.PadLeft(4)

                    '初期化
                    nSiwkGyouCnt = 0
                    ' Resets the per-voucher line count and payment total so the next closing-line
                    ' check sees only this group.
                    decTotalMihaiGaku = 0

                End If
                '-----------------------------------------------
                ' 仕訳伝票出力バッファ設定
                '  ・マージした元帳データを元に作成
                '-----------------------------------------------
                If CInt(rowSqlRec.Item("KNG_FUGO")) = -1 Then
                    bGyaku = True
                Else
                    bGyaku = False
                End If


                ' 通常の場合
                nShaSiwkIdx += 1
                ReDim Preserve g_ShaSiwake(nShaSiwkIdx)
                nSiwkGyouCnt += 1

                '累計の支払額の更新
                decTotalMihaiGaku = decTotalMihaiGaku + CDec(rowSqlRec.Item("MIHA_KIN"))

                ' The line is written in place in the buffer slot just added, so index and array
                ' growth must stay in step.
                With g_ShaSiwake(nShaSiwkIdx)
                    ' データNO、伝票日付、伝票番号
                    .DATA_NO = grpkey.DATA_NO
                    .DENPYO_YMD = grpkey.VoucherDate
                    .DENPYO_NO = grpkey.VoucherNo

                    ' 借方
                    .KARI_KMK = rowSqlRec.Item("KARI_KMK")
                    ' Flag 1 means the subaccount comes from the data, not from a fixed setting.
                    ' Categories 311 and 381 take the bank subaccount; every other category takes
                    ' the supplier subaccount and also becomes the closing-line subaccount.
                    If CInt(rowSqlRec.Item("C84_KARI_HJO_FL")) = 1 Then
                        Select Case CStr(rowSqlRec.Item("DENKU_CD")).Trim
                            Case "311", "381"
                                .KARI_HJO = CStr(rowSqlRec.Item("M24_DAIJIN_HJO")).Trim.PadLeft(4)
                            Case Else
                                .KARI_HJO = grpkey.TORISK_DAIJIN_HJO.Trim.PadLeft(4)
                                strMiharaiKariHjo = .KARI_HJO
                        End Select
                    Else
                        .KARI_HJO = rowSqlRec.Item("C84_KARI_HJO")
                        ' When the subaccount comes from the fixed setting, categories 311
                        ' and 381 are kept out of the closing-line subaccount, as above.
                        If Not (CStr(rowSqlRec.Item("DENKU_CD")).Trim = "311" OrElse CStr(rowSqlRec.Item("DENKU_CD")).Trim = "381") Then
                            strMiharaiKariHjo = .KARI_HJO
                        End If
                    End If
                    ' 仮払消費税勘定科目及び仮払消費税補助科目
                    .KARI_ZEI_KMK = rowSqlRec.Item("KARI_KMK")
                    ' The tax account and tax subaccount mirror the main debit account and
                    ' subaccount.
                    .KARI_ZEI_HJO = .KARI_HJO
                    ' 借方部門（大臣部門を設定）
                    If CInt(rowSqlRec.Item("C84_KARI_BMN_FL")) = 1 Then
                        ' Flag 1 takes the department from the group key, padded to 4 characters;
                        ' otherwise the fixed department from the settings row is used.
                        .KARI_BMN = grpkey.BUKA_DAIJIN_BMN.Trim.PadLeft(4)
                    Else
                        .KARI_BMN = rowSqlRec.Item("C84_KARI_BMN")
                    End If
                    .KARI_ZEIKBN = C_ZEIKBN_BLANK
                    ' Debit and credit both carry the same summed KIN. No tax is ever set on the
                    ' debit side.
                    .KARI_GAK = rowSqlRec.Item("KIN")
                    .KARI_ZEI = 0
                    .KARI_ZEI_FL = JournalTaxFlag.Exclude

                    ' 貸方
                    .KASI_KMK = rowSqlRec.Item("KASI_KMK")
                    If CInt(rowSqlRec.Item("C84_KASI_HJO_FL")) = 1 Then
                        Select Case CStr(rowSqlRec.Item("DENKU_CD")).Trim
                            ' On the credit side these categories take the bank subaccount instead
                            ' of the supplier subaccount. This choice never affects the
                            ' closing-line subaccount.
                            Case "313", "310", "314", "383", "380", "384"
                                .KASI_HJO = CStr(rowSqlRec.Item("M24_DAIJIN_HJO")).Trim.PadLeft(4)
                            Case Else
                                .KASI_HJO = grpkey.TORISK_DAIJIN_HJO.Trim.PadLeft(4)
                        End Select
                    Else
                        .KASI_HJO = rowSqlRec.Item("C84_KASI_HJO")
                    End If
                    ' 仮受消費税勘定科目及び仮受消費税補助科目
                    .KASI_ZEI_KMK = rowSqlRec.Item("KASI_KMK")
                    .KASI_ZEI_HJO = .KASI_HJO
                    ' 貸方部門（大臣部門を設定）
                    If CInt(rowSqlRec.Item("C84_KASI_BMN_FL")) = 1 Then
                        .KASI_BMN = grpkey.BUKA_DAIJIN_BMN.Trim.PadLeft(4)
                    Else
                        .KASI_BMN = rowSqlRec.Item("C84_KASI_BMN")
                    End If
                    .KASI_ZEIKBN = C_ZEIKBN_BLANK
                    .KASI_GAK = rowSqlRec.Item("KIN")

                    ' Only these categories carry tax, on the credit side, with the Komi flag. All
                    ' others are written with zero tax and the Exclude flag.
                    Select Case CStr(rowSqlRec.Item("DENKU_CD")).Trim
                        Case "311", "317", "318", "381", "387"
                            .KASI_ZEI = rowSqlRec.Item("ZEI")
                            .KASI_ZEI_FL = JournalTaxFlag.Komi
                        Case Else
                            .KASI_ZEI = 0
                            .KASI_ZEI_FL = JournalTaxFlag.Exclude
                    End Select

                    '-----------------------------
                    ' 摘要
                    '-----------------------------
                    .Summary = CStr(rowSqlRec.Item("C84_TEKIYOU")).Trim
                    ' A remark configured for the category wins. Only when it is blank is the
                    ' remark built according to PayableRemark. For example, supplier A01,
                    ' subaccount 12, voucher 5, DATA_NO 1001 gives "A01 12 5(1001)".
                    If .Summary = "" Then
                        Select Case PayableRemark
                            Case genmTekiyou.DataNo  'データNo設定
                                .Summary = Trim(grpkey.TORISK_CD) & " " & Trim(grpkey.TORISK_DAIJIN_HJO) & " " & CStr(grpkey.VoucherNo) & "(" & CStr(grpkey.DATA_NO) & ")"
                            Case genmTekiyou.TekiNm  '摘要nm編集
                                .Summary = Trim(grpkey.TEKI_NM1) & Trim(grpkey.TEKI_NM2)
                            Case Else  '未設定
                                .Summary = ""
                        End Select
                    End If

                    '-----------------------------
                    ' 付箋番号、電子帳簿区分
                    '-----------------------------
                    .FUSEN = rowSqlRec.Item("C84_FUSEN")
                    ' The sticky-note number and electronic-document class are copied from the
                    ' category settings.
                    .DENSI_BUNSYO = CStr(rowSqlRec.Item("C84_DENSI_BUNSYO")).Trim

                    '-----------------------------
                    ' 手形番号、手形種別、手形期日
                    ' 取引先、銀行名
                    '-----------------------------
                    If CStr(rowSqlRec.Item("DENKU_CD")).Trim = "314" OrElse CStr(rowSqlRec.Item("DENKU_CD")).Trim = "384" Then
                        .BillNo = CStr(rowSqlRec.Item("TEG_NO")).Trim
                        .TEG_SYUBETU = genmDjnTegSyubetu.PromissoryNote
                        .BillDate = CStr(rowSqlRec.Item("TEG_YMD")).Trim

                        '-----------------------------------------------------------------------------------------------
                        ' 001.大臣手引き取引先名称、銀行名称への取込：2011.11.15
                        '-----------------------------------------------------------------------------------------------
                        .TORISK_NM = CStr(rowSqlRec.Item("M42_SIRSK_RM")).Trim
                        .BANK_NM = CStr(rowSqlRec.Item("M24_BANK_KM")).Trim
                    Else
                        .BillNo = ""
                        .TEG_SYUBETU = genmDjnTegSyubetu.None
                        .BillDate = ""
                        .TORISK_NM = ""
                        .BANK_NM = ""
                    End If

                    '-----------------------------
                    '赤黒区分設定
                    '-----------------------------
                    .GyakuSiwakeFlg = bGyaku

                End With

                '-----------------------------------------------
                '赤黒処理
                '-----------------------------------------------
                If g_ShaSiwake(nShaSiwkIdx).GyakuSiwakeFlg = True Then
                    Call GyakuSiwake(g_ShaSiwake(nShaSiwkIdx))
                End If

                ' プログレスバーの表示
                Call PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo,            '処理ステップNO
                                              m_Step_ReadWk.PbrVal + CInt(((i + 1) * 100) / sqlAdp.Tables(0).Rows.Count),     'プログレスバー用カウンタ値
                                              m_Step_ReadWk.PbrMax)            'プログレスバーMAX値

                'プログレスバーの値を更新
                Application.DoEvents()

                'キャンセル時 （Escキーが押されキャンセルボタンが動作可能の場合のみ処理する）
                If PI_frmSyori.CancelClicked = True Then
                    ReadWkData_Sha_1_Denpyo = -100
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Function
                End If

            Next

            '最後のグループについて、特殊仕訳が必要なら生成する
            If nSiwkGyouCnt > 0 Then
                If Not decTotalMihaiGaku = 0 Then
                    nShaSiwkIdx += 1
                    ReDim Preserve g_ShaSiwake(nShaSiwkIdx)

                    '-----------------------------------------------
                    ' 支払時のデータ仕訳を生成
                    '-----------------------------------------------
                    nSiwkGyouCnt += 1
                    SetMiharaiSiwake_Sha_1_Denpyo(g_ShaSiwake(nShaSiwkIdx), grpkey,
                                                      PI_MiharaiKariKmk, strMiharaiKariHjo, PI_MiharaiKasiKmk, strMiharaiKariHjo, decTotalMihaiGaku)
                End If
            End If

            '------------------------------
            ' 正常終了
            '------------------------------
            Return 0

            '------------------------------
            ' エラーハンドラ
            '------------------------------
        Catch ex As Exception
            ' Frame 0 of a fresh stack trace is this method, so the message names this module and
            ' method after the exception text.
            Dim stTrace As New StackTrace()
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & stFrame.GetMethod.ReflectedType.ToString & vbNewLine & stFrame.GetMethod.Name
            ReadWkData_Sha_1_Denpyo = -255
            Exit Function

            '------------------------------
            ' 後処理
            '------------------------------
        Finally

            'SQL用テーブル用データセットのクローズ
            Try
                ' Any error while disposing is swallowed so it cannot replace the return code
                ' already chosen.
                If Not sqlAdp Is Nothing Then
                    sqlAdp.Dispose()
                    sqlAdp = Nothing
                End If
            Catch ex As Exception
            End Try

            ' プログレスバー用カウンタ値を処理ステップ分進める
            m_Step_ReadWk.PbrVal += 100

            ' プログレスバーの表示
            Call PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo,            '処理ステップNO
                                            m_Step_ReadWk.PbrVal,          'プログレスバー用カウンタ値
                                            m_Step_ReadWk.PbrMax)            'プログレスバーMAX値

        End Try
    End Function

    '-----------------------------------------------------------------------------------------------
    ' 001.支払時のデータ仕訳生成：2011.12.08
    '-----------------------------------------------------------------------------------------------
    Private Sub SetMiharaiSiwake_Sha_1_Denpyo(ByRef P_ShaSiwake As gtypSiwakeRec, ByRef PI_GrpKey As typGrpKey, PI_MiharaiKariKmk As String, PI_MiharaiKariHjo As String, PI_MiharaiKasiKmk As String, PI_MiharaiKasiHjo As String, PI_MihaKin As Decimal)

        ' データNO、伝票日付、伝票番号
        P_ShaSiwake.DATA_NO = PI_GrpKey.DATA_NO
        ' Builds the closing payment line of one voucher from the group key and the given
        ' accounts. Both sides carry the whole payment total, with no tax and blank departments.
        ' The line shares the voucher's number and date so it posts inside the same voucher.
        P_ShaSiwake.DENPYO_YMD = PI_GrpKey.VoucherDate
        P_ShaSiwake.DENPYO_NO = PI_GrpKey.VoucherNo
        ' 借方
        P_ShaSiwake.KARI_KMK = PI_MiharaiKariKmk
        ' The caller passes the same subaccount for both sides, so debit and credit subaccounts
        ' match.
        P_ShaSiwake.KARI_HJO = PI_MiharaiKariHjo
        ' 仮払消費税勘定科目及び仮払消費税補助科目
        P_ShaSiwake.KARI_ZEI_KMK = P_ShaSiwake.KARI_KMK
        P_ShaSiwake.KARI_ZEI_HJO = P_ShaSiwake.KARI_HJO
        ' 借方部門（空白）
        P_ShaSiwake.KARI_BMN = Space(4)
        P_ShaSiwake.KARI_ZEIKBN = C_ZEIKBN_BLANK
        ' The amount is the sum of the group's MIHA_KIN, which is negative when the group's
        ' amounts were negated in red-transfer mode.
        P_ShaSiwake.KARI_GAK = PI_MihaKin
        P_ShaSiwake.KARI_ZEI = 0
        P_ShaSiwake.KARI_ZEI_FL = JournalTaxFlag.Exclude

        ' 貸方
        P_ShaSiwake.KASI_KMK = PI_MiharaiKasiKmk
        P_ShaSiwake.KASI_HJO = PI_MiharaiKasiHjo
        ' 仮受消費税勘定科目及び仮受消費税補助科目
        P_ShaSiwake.KASI_ZEI_KMK = P_ShaSiwake.KASI_KMK
        P_ShaSiwake.KASI_ZEI_HJO = P_ShaSiwake.KASI_HJO
        ' 貸方部門（空白）
        P_ShaSiwake.KASI_BMN = Space(4)
        P_ShaSiwake.KASI_ZEIKBN = C_ZEIKBN_BLANK
        P_ShaSiwake.KASI_GAK = PI_MihaKin
        P_ShaSiwake.KASI_ZEI = 0
        P_ShaSiwake.KASI_ZEI_FL = JournalTaxFlag.Exclude

        '-----------------------------
        ' 摘要
        '-----------------------------
        Select Case PayableRemark
            Case genmTekiyou.DataNo  'データNo設定
                P_ShaSiwake.Summary = Trim(PI_GrpKey.TORISK_CD) & " " & Trim(PI_GrpKey.TORISK_DAIJIN_HJO) & " " & CStr(PI_GrpKey.VoucherNo) & "(" & CStr(PI_GrpKey.DATA_NO) & ")"
            Case genmTekiyou.TekiNm  '摘要nm編集
                P_ShaSiwake.Summary = Trim(PI_GrpKey.TEKI_NM1) & Trim(PI_GrpKey.TEKI_NM2)
            Case Else  '未設定
                P_ShaSiwake.Summary = ""
        End Select

        '-----------------------------
        ' 付箋番号、電子帳簿区分
        '-----------------------------
        P_ShaSiwake.FUSEN = 0
        P_ShaSiwake.DENSI_BUNSYO = ""

        '-----------------------------
        ' 手形番号、手形種別、手形期日
        ' 取引先、銀行名
        '-----------------------------
        P_ShaSiwake.BillNo = ""
        P_ShaSiwake.TEG_SYUBETU = genmDjnTegSyubetu.None
        P_ShaSiwake.BillDate = ""
        P_ShaSiwake.TORISK_NM = ""
        P_ShaSiwake.BANK_NM = ""

    End Sub

End Module
