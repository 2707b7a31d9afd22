' Builds a purchase (仕入) slip from an order (発注) slip and keeps the purchase-entry screen's
' reference dates and per-line tax rates current. MakeSirData_From_HtuData copies the order header
' and selected order lines into the purchase structure. It maps each line's 伝区 code and derives
' quantity, amount, tax and allocation unit price. It adds each line to the summary through
' AddToTotalByZeirit, then calls CalcDenpyoZei once for the whole slip. ResetKjnDate moves the
' tax, rate and stock reference dates to the slip date and compares them with the m_PreVal copies,
' so only a real change triggers ResetZeirit_AllLine, rate and foreign-amount refreshes, and
' RefreshTotal. ResetZeirit_AllLine walks the spread grid one record block at a time and
' recalculates every line whose tax rate changes.
Partial Public Class FRM_D31_001
    Inherits FRM_COM01_001

    '====================================================================================================
    '   定数宣言(Const)
    '====================================================================================================

    '====================================================================================================
    '   メンバ変数宣言(m_)
    '====================================================================================================

    ''' <summary>
    ''' 発注データを仕入データの形式に変換
    ''' </summary>
    ''' <param name="PI_HtuData">(INP)発注データ</param>
    ''' <param name="PO_SirData">(OUT)仕入データ</param>
    ''' <param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
    ''' <param name="PI_HMeiSeqLst">(INP)対象とする発注明細SEQのリスト(省略可)</param>
    ''' <returns>処理結果　0：正常、それ以外：異常</returns>
    ''' <remarks></remarks>
    Private Function MakeSirData_From_HtuData(ByRef PI_HtuData As CLS_D21_Htu.gtypHtuHd _
                                            , ByRef PO_SirData As CLS_D31_Sir.gtypSirHd _
                                            , ByRef PO_ErrMsg As String _
                                            , Optional PI_HMeiSeqLst As List(Of Integer) = Nothing) As Integer

        ' The function returns 0 on success, 15 when the only lines selected are 課税/軽減 difference
        ' lines, and -255 otherwise. RtnSts starts at -255, so every GoTo Proc_Exit after an error
        ' message and every caught exception returns -255 with PO_ErrMsg filled in.
        Const P_FUNCTION_NAME As String = "MakeSirData_From_HtuData"        'この関数の名称
        Const C_RTN_NOMAL As Integer = 0
        Const C_RTN_NG As Integer = -255

        Dim WK_GAI_KIN As Decimal
        Dim RtnSts As Integer = C_RTN_NG            'リターンステータス
        Dim bTarget As Boolean
        Dim SirBd As CLS_D31_Sir.gtypSirBd = Nothing
        Dim nMsg_LineNo As Integer = 0 'メッセージ用の行番号
        Dim L As Integer
        Dim IDx As Integer
        Dim KIdx As Integer
        ' This flag is set only in the branch for ordinary lines (neither 190 nor 191). It decides
        ' the return value of 15 after the loop.
        Dim bNyg2OtherExist As Boolean = False '課税・軽減以外の明細がひとつでもあればTrue

        Try

            '仕入データの初期化
            PO_ErrMsg = ""
            ' The header is reset before the fields are copied, so values left over from a
            ' previous call never leak into this slip.
            PO_SirData.Initialize()

            '仕入伝票の個別情報を設定。
            PO_SirData.KAISYA_CD = PI_HtuData.KAISYA_CD  '会社コード
            ' Both the slip date and the delivery date come from the screen's default slip date,
            ' not from the order. The exchange rate below is looked up for this date.
            PO_SirData.DEN_YMD = m_KjnDate.DefaultDenYmd '伝票日付
            PO_SirData.HAIT_YMD = m_KjnDate.DefaultDenYmd '配送日付
            PO_SirData.TIKU_CD = PI_HtuData.TIKU_CD  '地区コード
            PO_SirData.SIRSK_CD = PI_HtuData.SIRSK_CD '仕入先コード
            PO_SirData.SIRSK_NM1 = PI_HtuData.SIRSK_NM1  '仕入先名１
            PO_SirData.SIRSK_NM2 = PI_HtuData.SIRSK_NM2  '仕入先名２
            PO_SirData.GOTANTOU = PI_HtuData.GOTANTOU  'ご担当
            PO_SirData.GENKAKE_FL = m_Target.GENKAKE_FL '現金掛区分
            PO_SirData.TAX_PROC_FL = m_Target.TAX_PROC_FL '消費税計算方式区分
            PO_SirData.JDATA_NO = PI_HtuData.JDATA_NO '受注データNo
            PO_SirData.JYU_NO = PI_HtuData.JYU_NO '受注No
            PO_SirData.HDATA_NO = PI_HtuData.HDATA_NO '発注データNo
            PO_SirData.HTU_NO = PI_HtuData.HTU_NO '発注No
            PO_SirData.TAN_CD = PI_HtuData.TAN_CD '担当コード
            PO_SirData.BUKA_CD = PI_HtuData.BUKA_CD '部課コード
            PO_SirData.JIGYOU_CD = PI_HtuData.JIGYOU_CD '事業所コード
            PO_SirData.KENMEI = PI_HtuData.KENMEI '件名
            PO_SirData.CHOKUSO_CD = PI_HtuData.CHOKUSO_CD '直送先コード
            PO_SirData.CHOKUSO_NM1 = PI_HtuData.CHOKUSO_NM1 '直送先名１
            PO_SirData.CHOKUSO_NM2 = PI_HtuData.CHOKUSO_NM2 '直送先名２
            PO_SirData.POST_NO = PI_HtuData.POST_NO '郵便番号
            PO_SirData.ADR1 = PI_HtuData.ADR1 '住所１
            PO_SirData.ADR2 = PI_HtuData.ADR2 '住所２
            PO_SirData.ADR3 = PI_HtuData.ADR3 '住所３
            PO_SirData.ADR4 = PI_HtuData.ADR4 '住所４
            PO_SirData.TELNO = PI_HtuData.TELNO '電話番号
            PO_SirData.FAXNO = PI_HtuData.FAXNO 'ＦＡＸ番号
            PO_SirData.KEIJO_FL = genmKeijoFl.Sumi '計上区分
            PO_SirData.TEKI_CD = PI_HtuData.TEKI_CD '摘要コード
            PO_SirData.TEKI_NM1 = PI_HtuData.TEKI_NM1  '摘要名１
            PO_SirData.TEKI_NM2 = PI_HtuData.TEKI_NM2  '摘要名２
            PO_SirData.TUKA_CD = PI_HtuData.TUKA_CD  '通貨コード
            '画面状態に通貨コードを反映し、小数点桁数を取得
            m_Target.TUKA_CD = PO_SirData.TUKA_CD
            m_Target.GAI_TANKA_KETA = m_TukaLst(MDL_FK25.FK25_GetTukaIdx(m_TukaLst, PO_SirData.TUKA_CD)).TANKA_KETA
            m_Target.GAI_KIN_KETA = m_TukaLst(MDL_FK25.FK25_GetTukaIdx(m_TukaLst, PO_SirData.TUKA_CD)).KIN_KETA
            PO_SirData.RATE = MDL_FK25.FK25_GetRate(PO_SirData.TUKA_CD, PO_SirData.DEN_YMD)  '為替レート
            PO_SirData.SHIP_VIA = PI_HtuData.SHIP_VIA '輸送方法
            PO_SirData.MEMO = PI_HtuData.MEMO 'ＭＥＭＯ
            PO_SirData.CNTER_Htu = PI_HtuData.CNTER 'カウンター
            PO_SirData.CNTER_Jyu = PI_HtuData.CNTER_Jyu 'カウンター
            PO_SirData.KNG_HSU_FL = PI_HtuData.KNG_HSU_FL  '金額端数処理区分
            PO_SirData.TAX_HSU_FL = PI_HtuData.TAX_HSU_FL  '消費税端数処理区分
            PO_SirData.CNTER_Sir = PI_HtuData.CNTER_Sir '仕入カウンター
            PO_SirData.TIKU_NM = PI_HtuData.TIKU_NM '地区名称
            PO_SirData.SIRSK_RM = PI_HtuData.SIRSK_RM '仕入先略名
            PO_SirData.TAN_RM = PI_HtuData.TAN_RM '担当名
            PO_SirData.JIGYOU_RM = PI_HtuData.JIGYOU_RM '事業所略名

            '発注データのボディを仕入データのボディに変換(発注データのボディの並び順のまま変換)

            For L = 0 To PI_HtuData.Bd.Count - 1
                ' Each order line is judged on its own. The flag must be reset here, or a line
                ' that is not selected would inherit the previous line's True.
                bTarget = False '対象行か?

                With PI_HtuData.Bd(L)

                    ' With a non-empty HMEI_SEQ list, lines with 伝区 090/091 are always taken and
                    ' other lines are taken only if their HMEI_SEQ appears in the list. A Nothing
                    ' or empty list falls back to the rule below: the line number is below
                    ' gunyTAX_LAST_LINE_NO and the line is not already fully received.
                    If Not PI_HMeiSeqLst Is Nothing AndAlso PI_HMeiSeqLst.Count > 0 Then
                        If (.DENKU_CD = "090" Or .DENKU_CD = "091") Then
                            ' インヴォイス差額行は常に対象
                            bTarget = True
                        Else
                            For KIdx = 0 To PI_HMeiSeqLst.Count - 1
                                If .HMEI_SEQ = PI_HMeiSeqLst(KIdx) Then
                                    bTarget = True
                                    Exit For
                                End If
                            Next
                        End If
                    Else
                        If .LINE_NO < FK01.gunyTAX_LAST_LINE_NO AndAlso .NYUUKA_FL <> genmNyuukaFl.All Then
                            bTarget = True
                        End If
                    End If

                    '仕入データのボディを設定。
                    If bTarget Then
                        nMsg_LineNo += 1
                        ' SirBd is reused for every selected line. Initialize clears it so fields
                        ' set only in one branch, such as the item data of an ordinary line, do
                        ' not carry over into a 190/191 line.
                        SirBd.Initialize()
                        SirBd.LINE_NO = nMsg_LineNo '行№

                        Select Case PI_HtuData.Bd(L).DENKU_CD '伝区コード
                            ' Order 伝区 codes are grouped by their last digit: 0 is the main item,
                            ' 2 is shipping and 3 is sundry costs. Each group maps to a purchase
                            ' code by payment type: 12x for cash, 13x for Mae and 11x for anything
                            ' else. For example, order 022 on a cash slip becomes 122.
                            Case "010", "020", "030" '本体
                                '現金掛区分から仕入の本体部の伝区を設定
                                Select Case PO_SirData.GENKAKE_FL
                                    Case genmGenKakeFl.Cash
                                        SirBd.DENKU_CD = "120"
                                    Case genmGenKakeFl.Mae
                                        SirBd.DENKU_CD = "130"
                                    Case Else
                                        SirBd.DENKU_CD = "110"
                                End Select
                            Case "012", "022", "032" '送費
                                '現金掛区分から仕入の送費部の伝区を設定
                                Select Case PO_SirData.GENKAKE_FL
                                    Case genmGenKakeFl.Cash
                                        SirBd.DENKU_CD = "122"
                                    Case genmGenKakeFl.Mae
                                        SirBd.DENKU_CD = "132"
                                    Case Else
                                        SirBd.DENKU_CD = "112"
                                End Select
                            Case "013", "023", "033" '雑費
                                '現金掛区分から仕入雑費部の伝区を設定
                                Select Case PO_SirData.GENKAKE_FL
                                    Case genmGenKakeFl.Cash
                                        SirBd.DENKU_CD = "123"
                                    Case genmGenKakeFl.Mae
                                        SirBd.DENKU_CD = "133"
                                    Case Else
                                        SirBd.DENKU_CD = "113"
                                End Select
                            Case "014"
                                SirBd.DENKU_CD = "114"
                            Case "090" '課税(インヴォイス制度対応時の本体差額行)
                                SirBd.DENKU_CD = "190"      '課税
                            Case "091" '軽減(インヴォイス制度対応時の本体差額行)
                                SirBd.DENKU_CD = "191"      '軽減
                            ' Any other order 伝区 stops the whole conversion. The message lists the
                            ' order and line keys, and the caller gets -255 with a partly filled
                            ' PO_SirData.
                            Case Else
                                PO_ErrMsg = "システムエラーです。" & vbCrLf &
                                            "仕入対象の発注明細に予期しない伝区が入力されています。" & vbCrLf &
                                            "（発注No＝" & PI_HtuData.HTU_NO & vbCrLf &
                                            "  発注データNo＝" & PI_HtuData.HDATA_NO & vbCrLf &
                                            "　発注明細SEQ＝" & PI_HtuData.Bd(L).HMEI_SEQ & vbCrLf &
                                            "　発注行No＝" & PI_HtuData.Bd(L).LINE_NO & vbCrLf &
                                            "　伝区コード＝" & PI_HtuData.Bd(L).DENKU_CD & vbCrLf &
                                            "　伝区略称＝" & PI_HtuData.Bd(L).DENKU_RM & "）"
                                GoTo Proc_Exit
                        End Select

                        ' The mapped code must exist in the purchase 伝区 list, because its short
                        ' name and unit-price update flag are copied from that entry. A missing
                        ' entry (-1) ends the conversion with an error.
                        IDx = FK07.FK07_GetDenkuIdx(m_DenkuSir, SirBd.DENKU_CD)
                        If IDx = -1 Then
                            PO_ErrMsg = "システムエラーです。" & vbCrLf &
                                      "伝区マスタに伝区コード＝" & SirBd.DENKU_CD & "のレコードがありません。"
                            GoTo Proc_Exit
                        End If

                        SirBd.DENKU_RM = m_DenkuSir(IDx).DENKU_RM '伝区略称
                        SirBd.TANKA_UPD_FL = m_DenkuSir(IDx).TANKA_UPD_FL '単価更新区分

                        ' Tax-difference lines (190/191) carry only descriptive text. They get no
                        ' quantities or amounts and do not set bNyg2OtherExist.
                        If SirBd.DENKU_CD = "190" OrElse SirBd.DENKU_CD = "191" Then
                            ' 課税、軽減の場合は品名等のみ設定
                            SirBd.HIN_NM1 = PI_HtuData.Bd(L).HIN_NM1    '品名１
                            SirBd.KIKAKU = PI_HtuData.Bd(L).KIKAKU  '規格
                            SirBd.BIKOU = PI_HtuData.Bd(L).BIKOU    '備考
                            SirBd.BIKOU2 = PI_HtuData.Bd(L).BIKOU2    '備考２
                            SirBd.CHECK_MK = PI_HtuData.Bd(L).CHECK_MK    'チェックマーク

                        Else
                            ' Every ordinary line is marked as fully received, so the purchase
                            ' records the whole remaining quantity.
                            bNyg2OtherExist = True
                            SirBd.NYUUKA_FL = genmNyuukaFl.All '入荷区分
                            SirBd.HDATA_NO = PI_HtuData.HDATA_NO '発注データNo
                            SirBd.HTU_NO = PI_HtuData.HTU_NO '発注No
                            SirBd.CNTER_Htu = PI_HtuData.CNTER '入荷カウンター
                            SirBd.HMEI_SEQ = PI_HtuData.Bd(L).HMEI_SEQ '発注明細SEQ
                            SirBd.HLINE_NO = PI_HtuData.Bd(L).LINE_NO '発注行№
                            SirBd.JDATA_NO = PI_HtuData.Bd(L).JDATA_NO '受注データNo
                            SirBd.JYU_NO = PI_HtuData.Bd(L).JYU_NO '受注No
                            SirBd.JMEI_SEQ = PI_HtuData.Bd(L).JMEI_SEQ '受注明細SEQ
                            SirBd.JLINE_NO = PI_HtuData.Bd(L).JLINE_NO '受注行№
                            SirBd.SOUKO_CD = PI_HtuData.Bd(L).SOUKO_CD '倉庫コード
                            SirBd.SOUKO_RM = PI_HtuData.Bd(L).SOUKO_RM '倉庫略名
                            SirBd.Sou_JIGYOU_CD = PI_HtuData.Bd(L).Sou_JIGYOU_CD '倉庫用事業所コード
                            SirBd.HIN_CD = PI_HtuData.Bd(L).HIN_CD '品名コード
                            SirBd.HIN_NM1 = PI_HtuData.Bd(L).HIN_NM1    '品名１
                            SirBd.KIKAKU = PI_HtuData.Bd(L).KIKAKU  '規格
                            SirBd.Hin_LOT_FL = PI_HtuData.Bd(L).Hin_LOT_FL '品名ロット管理区分
                            SirBd.Hin_JIGYOU_CD = PI_HtuData.Bd(L).Hin_JIGYOU_CD '品名事業所
                            SirBd.Hin_SYOKEIHI_FL = PI_HtuData.Bd(L).Hin_SYOKEIHI_FL '商品・経費区分
                            SirBd.Hin_KAZEI_SIRCD = PI_HtuData.Bd(L).Hin_KAZEI_SIRCD '品名課税仕入先コード
                            SirBd.Hin_TANI_JUR = PI_HtuData.Bd(L).Hin_TANI_JUR '品名単位重量
                            SirBd.Hin_HIRI_SUR = PI_HtuData.Bd(L).Hin_HIRI_SUR '品名端数処理値
                            SirBd.Hin_ZAIKO_YOUHI = PI_HtuData.Bd(L).Hin_ZAIKO_YOUHI '品名在庫不要区分
                            SirBd.HIN_SYU_CD = PI_HtuData.Bd(L).HIN_SYU_CD  '品種コード
                            SirBd.HIN_SYU_RM = PI_HtuData.Bd(L).HIN_SYU_RM    '品種略名
                            SirBd.HIN_SYU_BNR = PI_HtuData.Bd(L).HIN_SYU_BNR    '品種分析項目番号
                            SirBd.IRI_SUR = PI_HtuData.Bd(L).IRI_SUR    '入数
                            SirBd.TANI_JUR = PI_HtuData.Bd(L).Hin_TANI_JUR '単位重量
                            SirBd.TANI_NM = PI_HtuData.Bd(L).TANI_NM    '単位名
                            SirBd.Hin_JUR_TANI_NM = PI_HtuData.Bd(L).Hin_JUR_TANI_NM  '品名重量単位名
                            SirBd.BIKOU = PI_HtuData.Bd(L).BIKOU    '備考
                            SirBd.BIKOU2 = PI_HtuData.Bd(L).BIKOU2    '備考２
                            SirBd.CHECK_MK = PI_HtuData.Bd(L).CHECK_MK    'チェックマーク

                            SirBd.KAZEI_CD = PI_HtuData.Bd(L).KAZEI_CD  '課税区分コード
                            ' KIdx, the loop index of the HMEI_SEQ search above, is reused here as
                            ' the index into the purchase tax-class list.
                            KIdx = FK07.FK07_GetKazeiIdx(m_KazeiSir, SirBd.KAZEI_CD)
                            SirBd.KAZEI_RM = m_KazeiSir(KIdx).KAZEI_RM  '課税区分略称
                            ' The tax rate is looked up for the tax reference date in m_KjnDate,
                            ' not for the slip date set on the header.
                            SirBd.ZEIRIT = MDL_FK14.FK14_GetZeirit(m_KazeiAll, SirBd.KAZEI_CD, m_KjnDate.TaxKjnYmd) '税率
                            SirBd.G_TANKA_FL = PI_HtuData.Bd(L).G_TANKA_FL  '合計分単価フラグ
                            SirBd.NyuukaCnt_Other = PI_HtuData.Bd(L).NyuukaCnt  '入荷カウンター（入No.2と入No.3用）
                            SirBd.NyuukaSur_Other = PI_HtuData.Bd(L).NyuukaSur  '入荷数（入No.2と入No.3用）
                            SirBd.NyuukaJur_Other = PI_HtuData.Bd(L).NyuukaJur  '入荷重量（入No.2と入No.3用）
                            SirBd.NyuukaKin_Other = PI_HtuData.Bd(L).NyuukaKin  '入荷金額（入No.2と入No.3用）
                            SirBd.HMeiNoukiYmd = PI_HtuData.Bd(L).NOUKI_YMD '納期日

                            SirBd.HtuSur = PI_HtuData.Bd(L).SUR '発注数
                            SirBd.HtuJur = PI_HtuData.Bd(L).JUR '発注重量
                            SirBd.HtuKin = PI_HtuData.Bd(L).KIN '発注金額

                            ' Quantity and weight are what is still outstanding: the ordered
                            ' amount minus what other receipts (入No.2/3) have already taken. For
                            ' example, ordering 10 with 4 already received gives 6.
                            SirBd.SUR = SirBd.HtuSur - SirBd.NyuukaSur_Other  '数量
                            SirBd.CASE_SUR = PI_HtuData.Bd(L).CASE_SUR 'Case数量
                            SirBd.JUR = SirBd.HtuJur - SirBd.NyuukaJur_Other  '重量

                            If m_Target.TUKA_CD = "JPY" Then
                                '(コピー元が)国内取引の場合
                                SirBd.TANKA = PI_HtuData.Bd(L).TANKA '単価
                                ' If no other receipt exists, the ordered amount is taken as it
                                ' is, which avoids recalculation and rounding differences.
                                ' Otherwise AutoCalc_Kin recomputes the amount from the remaining
                                ' weight or quantity, the unit price and the supplier's rounding
                                ' setting.
                                If SirBd.NyuukaCnt_Other = 0 Then
                                    SirBd.KIN = SirBd.HtuKin '金額　'【入２,３が1つも無い】なら発注金額＝仕入金額
                                Else
                                    AutoCalc_Kin(SirBd.JUR, SirBd.G_TANKA_FL, SirBd.SUR, SirBd.TANKA, m_Sirsk.KNG_HSU_FL, SirBd.KIN)
                                End If
                                ' For yen, the foreign-currency fields mirror the yen values, so
                                ' later code can read GAI_* fields no matter which currency
                                ' applies.
                                SirBd.GAI_TANKA = SirBd.TANKA '外貨単価
                                SirBd.GAI_KIN = SirBd.KIN '外貨金額
                            Else
                                '(コピー元が)外国取引の場合
                                SirBd.GAI_TANKA = PI_HtuData.Bd(L).GAI_TANKA '外貨単価

                                If SirBd.NyuukaCnt_Other = 0 Then
                                    SirBd.GAI_KIN = PI_HtuData.Bd(L).GAI_KIN '外貨金額 '【入２,３が1つも無い】なら発注金額＝仕入金額
                                Else
                                    ' With partial receipts, the foreign amount is recomputed from
                                    ' the remaining quantities. It is then rounded to the
                                    ' currency's decimal places using the slip's amount rounding
                                    ' type.
                                    AutoCalc_GaiKin(SirBd.JUR, SirBd.G_TANKA_FL, SirBd.SUR, SirBd.GAI_TANKA, m_Sirsk.KNG_HSU_FL, m_Target.GAI_KIN_KETA, WK_GAI_KIN)
                                    SirBd.GAI_KIN = CDec(Com07.COM07_RoundDecimal(WK_GAI_KIN, m_Target.GAI_KIN_KETA, CType(PO_SirData.KNG_HSU_FL, Com07.Com07_RoundKbn), True))
                                End If
                                ' Yen unit price and amount are derived from the foreign values
                                ' times the slip rate. The amount is rounded to whole yen. For
                                ' example, a foreign amount of 12.34 at rate 150 gives 1851.
                                SirBd.TANKA = CDec(Com07.COM07_RoundDecimal(SirBd.GAI_TANKA * PO_SirData.RATE, FK01.gKetaTANKA_SYOSU_DISP, CType(m_Sirsk.KNG_HSU_FL, Com07.Com07_RoundKbn), False)) '単価
                                SirBd.KIN = CDec(Com07.COM07_RoundDecimal(SirBd.GAI_KIN * PO_SirData.RATE, 0, CType(m_Sirsk.KNG_HSU_FL, Com07.Com07_RoundKbn), False)) '金額(小数0桁)

                            End If

                            SirBd.IKKATUZEI = 0     '一括税

                            '税計算
                            AutoCalc_LineZei(SirBd.KIN, m_Target.TAX_PROC_FL, PO_SirData.TAX_HSU_FL, SirBd.ZEIRIT, SirBd.ZEIOFF, SirBd.ZEI)

                            '配賦単価再計算
                            If SirBd.G_TANKA_FL = "P" Then
                                '個数毎単価の場合
                                If SirBd.SUR <> 0 Then
                                    SirBd.HAIFU_TANKA = CDec(Com07.COM07_RoundDecimal(SirBd.ZEIOFF / SirBd.SUR, FK01.gKetaTANKA_SYOSU_DISP, CType(m_Sirsk.KNG_HSU_FL, Com07.Com07_RoundKbn), False)) '配賦単価
                                Else
                                    SirBd.HAIFU_TANKA = 0 '配賦単価
                                End If
                            Else
                                '重量毎単価の場合
                                If SirBd.JUR <> 0 Then
                                    SirBd.JUR_HAIFU_TANKA = CDec(Com07.COM07_RoundDecimal(SirBd.ZEIOFF / SirBd.JUR, FK01.gKetaTANKA_SYOSU_DISP, CType(m_Sirsk.KNG_HSU_FL, Com07.Com07_RoundKbn), False)) '配賦単価
                                Else
                                    SirBd.JUR_HAIFU_TANKA = 0 '配賦単価
                                End If
                            End If

                        End If

                        '入力サマリ情報にデータを集計
                        AddToTotalByZeirit(SirBd.DENKU_CD, SirBd.KAZEI_CD, SirBd.KAZEI_RM, SirBd.ZEIRIT, SirBd.KIN, SirBd.ZEIOFF, SirBd.ZEI)
                        PO_SirData.Bd.Add(SirBd)
                    End If
                End With
            Next

            ' When every selected line is a tax-difference line, 15 is returned without the slip
            ' tax calculation. The 190/191 lines already added remain in PO_SirData.Bd.
            If Not bNyg2OtherExist Then
                ' 課税・軽減以外の明細がひとつもない場合
                RtnSts = 15
                GoTo Proc_Exit
            End If

            ' 伝票内の消費税を計算
            CalcDenpyoZei(False)

            RtnSts = C_RTN_NOMAL               'リターンステータス


        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message names this class
            ' and function after the exception text. RtnSts stays -255.
            Dim st As New System.Diagnostics.StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf &
                        st.GetFrame(0).GetMethod().Name
        End Try

Proc_Exit:
        Return RtnSts

    End Function


    ''' <summary>
    ''' 基準日を更新
    ''' </summary>
    ''' <param name="PI_DenYmd">伝票日付に入力された値｡未入力時ブランク(システム日付)｡</param>
    ''' <param name="PI_ResetZeirit_AllLine">(省略可)True:消費税率を見直す FALSE:消費税率を見直さない｡省略時True｡</param>
    ''' <param name="PI_ResetGaiTankaAndGaiKin_AllLine">(省略可)True:レートに連動する外貨単価、外貨金額を見直す FALSE:見直さない｡省略時True｡</param>
    ''' <remarks></remarks>
    Private Sub ResetKjnDate(ByVal PI_DenYmd As String, Optional ByVal PI_ResetZeirit_AllLine As Boolean = True, Optional ByVal PI_ResetGaiTankaAndGaiKin_AllLine As Boolean = True)

        ' Errors are collected in WK_ErrMsg and shown once in Finally, so this Sub never passes an
        ' exception to the caller.
        Dim WK_Rate As Decimal
        Dim WK_ErrMsg As String = ""
        Dim WK_TaxKjnYmd_Pre As String = ""
        Dim bTaxKjnChange As Boolean = False

        Try
            PI_DenYmd = PI_DenYmd.Trim
            '基準日を更新
            With m_KjnDate
                ' A blank slip date falls back to the system date recorded at startup, and this
                ' applies to all three reference dates together.
                If PI_DenYmd <> "" Then
                    .TaxKjnYmd = PI_DenYmd
                Else
                    .TaxKjnYmd = .StartUpSysYmd
                End If

                If PI_DenYmd <> "" Then
                    .RateKjnYmd = PI_DenYmd
                Else
                    .RateKjnYmd = .StartUpSysYmd
                End If

                If PI_DenYmd <> "" Then
                    .ZaikoKjnYmd = PI_DenYmd
                Else
                    .ZaikoKjnYmd = .StartUpSysYmd
                End If
            End With

            ' The tax date is compared with its previous value and the saved copy is updated even
            ' when PI_ResetZeirit_AllLine is False. A later call with the same date then will not
            ' recalculate rates, even if it asks to.
            If m_PreVal.TaxKjnYmd <> m_KjnDate.TaxKjnYmd Then
                m_PreVal.TaxKjnYmd = m_KjnDate.TaxKjnYmd
                If PI_ResetZeirit_AllLine Then
                    WK_TaxKjnYmd_Pre = m_KjnDate.TaxKjnYmd
                End If
            End If
            ' A non-empty WK_TaxKjnYmd_Pre means both that the date changed and that rate
            ' resetting was requested. A total refresh is needed only if at least one counted row
            ' actually changed.
            If WK_TaxKjnYmd_Pre <> "" Then
                If ResetZeirit_AllLine(WK_TaxKjnYmd_Pre) > 0 Then
                    bTaxKjnChange = True
                End If
            End If

            'Rate変更がある場合
            If m_PreVal.RateKjnYmd <> m_KjnDate.RateKjnYmd Then
                m_PreVal.RateKjnYmd = m_KjnDate.RateKjnYmd
                If m_Target.TUKA_CD <> "JPY" Then
                    WK_Rate = FK25_GetRate(m_Target.TUKA_CD, m_KjnDate.RateKjnYmd)
                    If txtRate.Value <> WK_Rate Then
                        '為替レート
                        txtRate.Value = WK_Rate
                        txtRate.Modified = False
                        '外貨単価、外貨金額の更新
                        If PI_ResetGaiTankaAndGaiKin_AllLine Then
                            ' Foreign unit prices and amounts are recalculated with the new rate
                            ' only when the caller allows it. The textbox rate is updated either
                            ' way.
                            ResetGaiTankaAndGaiKin_AllLine(WK_Rate, False)
                        End If
                    End If
                End If
            End If

            ' The total is rebuilt once after all row changes, instead of once per row.
            If bTaxKjnChange Then
                '合計再計算を行い、サマリを更新
                RefreshTotal(-1)
            End If


        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            WK_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf &
                        st.GetFrame(0).GetMethod().Name
        Finally
            If WK_ErrMsg <> "" Then
                MessageBox.Show(WK_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' 税率の再設定 (消費税率変更時用)
    ''' </summary>
    ''' <param name="PI_TaxKjnYmd">消費税の基準日</param>
    ''' <returns>更新件数</returns>
    ''' <remarks></remarks>
    Private Function ResetZeirit_AllLine(ByVal PI_TaxKjnYmd As String) As Integer

        Dim WK_KazeiCd As String = ""
        Dim WK_ZeiRit As Integer = 0
        Dim WK_ErrMsg As String = ""
        Dim UpdKensu As Integer = 0
        Dim EndRow As Integer
        Dim RowIdx As Integer
        Dim EndZokuRow As Integer
        Dim bUpd As Boolean
        Dim bIsRowFilter As Boolean


        Try

            ' The grid stores each record as DanSuu consecutive rows. When row adding is allowed,
            ' the trailing blank entry block is removed from the range.
            EndRow = Me.spd1_Main.RowCount - 1
            If m_GamenKyoka.RowAdd Then
                EndRow = EndRow - m_SpdInfo.DanSuu     '追加行を除く
            End If

            With Me.m_SpdInfo
                ' EndZokuRow is the first row of the last record block. For example, with 12 rows,
                ' DanSuu 2 and row adding on: EndRow = 11 - 2 = 9 and EndZokuRow = 8. Blocks then
                ' start at rows 0, 2, 4, 6 and 8, which is five records.
                EndZokuRow = EndRow - .DanSuu + 1
                For RowIdx = 0 To EndZokuRow Step .DanSuu

                    'bIsRowFilterがOFFの行のみ更新件数に数える
                    bIsRowFilter = SpdComm.GetCellValue_Boolean(Me.spd1_Main, RowIdx + .Fld(0).Dan, .Fld(0).Retu)
                    WK_KazeiCd = SpdComm.GetCellValue_String(Me.spd1_Main, RowIdx + .Fld(40).Dan, .Fld(40).Retu)    '課税区分コードを取得
                    WK_ZeiRit = FK14_GetZeirit(m_KazeiAll, WK_KazeiCd, PI_TaxKjnYmd)      '消費税率の再設定
                    ' The tax rate is written back, and bUpd comes back from the setter. Only when
                    ' it is True are the line's tax and tax-included amount recalculated.
                    SpdComm.SetCellValue_Integer(Me.spd1_Main, RowIdx + .Fld(41).Dan, .Fld(41).Retu, WK_ZeiRit, bUpd)
                    If bUpd Then
                        SpdInput_On_Kin(RowIdx, False)                 '消費税額,消費税込金額再計算
                    End If

                    ' Filtered rows are still recalculated but are not counted. So a return value
                    ' of 0 can hide changed rows, and ResetKjnDate then skips RefreshTotal.
                    If bIsRowFilter = False Then
                        If bUpd Then
                            UpdKensu += 1
                        End If
                    End If
                Next RowIdx
            End With

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            WK_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf &
                        st.GetFrame(0).GetMethod().Name
        Finally
            If WK_ErrMsg <> "" Then
                MessageBox.Show(WK_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        ' After an exception, the message is shown and the count of rows changed before the
        ' failure is returned.
        Return UpdKensu

    End Function

End Class
