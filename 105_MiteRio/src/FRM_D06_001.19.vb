' Turns a loaded quote into order data and maintains the detail lines and header of the order
' being edited on the form. MakeJyuData_From_MitData copies the quote header, maps each eligible
' quote line to an order line with cost, yen and foreign amounts and line tax, passes each line to
' AddToTotalByZeirit and finally calls CalcDenpyoZei. PullOutTaxInfoFromBdList and the two
' discount extractors work in place on m_JyuNew, moving tax or discount lines into
' m_TaxLineOldData or m_NebikiLineOldData. ReplaceHdFields_ForTokskChanging rewrites the m_JyuNew
' header from m_Toksk and a person lookup. All of them read shared members such as m_Target,
' m_Toksk, m_KjnDate and the master lists, and return 0 on success or -255 with a message on
' failure.
Partial Public Class FRM_D06_001
    Inherits FRM_COM01_001

    '========================================================================================
    '       M e m b e r   V a r i a b l e s
    '========================================================================================
    '処理対象パラメータ

    '画面で編集中の受注データ

    '得意先データ

    '消費税率マスタデータ

    '通貨マスタのレコード集合

    '担当者データ

    '伝票区分マスタの売上用レコード

    '課税区分マスタの売上用レコード

    '明細から抜き出した税行／値引行の退避用

    '基準日付

#Region "受注データ作成（見積データから）"
    '------------------------------------------------------------------------------------------
    '　機能：見積データを受注データに転記する
    '　引数：PI_MitData  見積データ（読込済みデータ）
    '        PO_JyuData  作成した受注データ
    '        PO_ErrMsg   エラー時メッセージ
    ' 戻値：-255  処理中にエラーが発生した
    '        0　  正常終了
    '------------------------------------------------------------------------------------------
    Private Function MakeJyuData_From_MitData(ByRef PI_MitData As CLS_D01_Mit.gtypMitHd, ByRef PO_JyuData As CLS_D06_Jyu.gtypJyuHd, ByRef PO_ErrMsg As String) As Integer

        ' The result stays -255 unless every step reaches the success assignment.
        Dim FUNCTION_RETURN As Integer = -255
        ' intBdIdx walks the quote's lines, while intDenkuIdx and intKazeiIdx hold the positions
        ' found in m_DenkuUriAll and m_KazeiUri for the line being built.
        Dim intBdIdx As Integer
        Dim intDenkuIdx As Integer
        Dim intKazeiIdx As Integer

        '作成中の行データ
        Dim TEMP_Jyubd As New CLS_D06_Jyu.gtypJyuBd

        '行№採番用
        Dim intNewLineNo As Integer = 0

        ' Any exception in this block leaves the result at -255 and fills PO_ErrMsg in the Catch
        ' handler below.
        Try
            'エラーメッセージのクリア
            PO_ErrMsg = ""

            '作成する受注データを初期化
            PO_JyuData.Initialize()

            ' Every header field below is assigned after Initialize, so a field not listed here
            ' keeps whatever value Initialize gave it.
            With PO_JyuData
#Region "見積データからの転記項目"
                '会社コード
                .KAISYA_CD = PI_MitData.KAISYA_CD

                '見積データNo
                .MDATA_NO = PI_MitData.MDATA_NO

                '見積No
                .MIT_NO = PI_MitData.MIT_NO

                '伝票日付/納期日
                .DEN_YMD = m_KjnDate.DefaultDenYmd
                ' Both dates come from m_KjnDate.DefaultDenYmd rather than from the quote, and the
                ' header RATE lookup and the sales lines' NOUKI_YMD both follow this date.
                .NOUKI_YMD = m_KjnDate.DefaultDenYmd

                '得意先コード情報
                .TIKU_CD = PI_MitData.TIKU_CD
                ' Customer code and names are taken from the quote as they were saved, not re-read
                ' from m_Toksk.
                .TOKSK_CD = PI_MitData.TOKSK_CD
                .TOKSK_NM1 = PI_MitData.TOKSK_NM1
                .TOKSK_NM2 = PI_MitData.TOKSK_NM2
                .GOTANTOU = PI_MitData.GOTANTOU

                '現掛区分
                .GENKAKE_FL = m_Target.GENKAKE_FL

                '消費税処理区分
                .TAX_PROC_FL = m_Target.TAX_PROC_FL

                '担当者/部門/事業所コード情報
                .TAN_CD = PI_MitData.TAN_CD
                .BUKA_CD = PI_MitData.BUKA_CD
                .JIGYOU_CD = PI_MitData.JIGYOU_CD

                '件名
                .KENMEI = PI_MitData.KENMEI

                '納入先情報
                .NOUNYU_CD = PI_MitData.NOUNYU_CD
                .NOUNYU_NM1 = PI_MitData.NOUNYU_NM1
                .NOUNYU_NM2 = PI_MitData.NOUNYU_NM2
                .POST_NO = PI_MitData.POST_NO
                .ADR1 = PI_MitData.ADR1
                .ADR2 = PI_MitData.ADR2
                .ADR3 = PI_MitData.ADR3
                .ADR4 = PI_MitData.ADR4
                .TELNO = PI_MitData.TELNO
                .FAXNO = PI_MitData.FAXNO
                .NOUNYU_GOTANTOU = PI_MitData.NOUNYU_GOTANTOU

                '摘要情報
                .TEKI_CD = PI_MitData.TEKI_CD
                .TEKI_NM1 = PI_MitData.TEKI_NM1
                .TEKI_NM2 = PI_MitData.TEKI_NM2

                '通貨コード
                .TUKA_CD = PI_MitData.TUKA_CD

                '処理対象の通貨コード
                m_Target.TUKA_CD = .TUKA_CD

                '通貨の小数点桁数
                m_Target.GAI_TANKA_KETA = m_TukaLst(MDL_FK25.FK25_GetTukaIdx(m_TukaLst, .TUKA_CD)).TANKA_KETA
                ' The currency index is looked up a second time with the same code, and the
                ' decimal digits for foreign unit price and amount are stored on m_Target rather
                ' than on the order header.
                m_Target.GAI_KIN_KETA = m_TukaLst(MDL_FK25.FK25_GetTukaIdx(m_TukaLst, .TUKA_CD)).KIN_KETA

                '適用レート
                .RATE = MDL_FK25.FK25_GetRate(.TUKA_CD, .DEN_YMD)

                '便名/船名、および備考
                .SHIP_VIA = PI_MitData.SHIP_VIA
                .VESSEL_NAME_TITLE = PI_MitData.VESSEL_NAME_TITLE
                .VESSEL_NAME = PI_MitData.VESSEL_NAME
                .MEMO = PI_MitData.MEMO

                '見積時点の区分
                .CNTER_Mit = PI_MitData.CNTER
                ' The quote's rounding flags are copied into the header; TAX_HSU_FL is then used
                ' for every line's tax below, while cost and yen conversion round with
                ' m_Toksk.KNG_HSU_FL instead.
                .KNG_HSU_FL = PI_MitData.KNG_HSU_FL
                .TAX_HSU_FL = PI_MitData.TAX_HSU_FL

                '得意先マスタ上の区分
                .CNTER_Tok = PI_MitData.CNTER_Tok

                '関連受注件数
                .OtherRelayCnt_as_MDATA_NO = PI_MitData.RelayJyuCnt

                '名称（見積データから受け取る）
                .TIKU_NM = PI_MitData.TIKU_NM
                ' Display names are copied from the quote rather than looked up again in the
                ' masters.
                .TOKSK_RM = PI_MitData.TOKSK_RM
                .TAN_RM = PI_MitData.TAN_RM
                .JIGYOU_RM = PI_MitData.JIGYOU_RM

#End Region

#Region "見積明細データからの転記項目"
                '見積明細データのうち、取り込み対象となる行を受注明細に転記する
                For intBdIdx = 0 To PI_MitData.Bd.Count - 1

                    ' Only quote lines below the tax line range are carried over, and only if they
                    ' are not marked lost (Sittyu) and their slip type is none of CA1 to CA4.
                    If PI_MitData.Bd(intBdIdx).LINE_NO < FK01.gunyTAX_LAST_LINE_NO AndAlso
                        PI_MitData.Bd(intBdIdx).LOSS_FL <> FKDef.genmMitLossFl.Sittyu AndAlso
                        PI_MitData.Bd(intBdIdx).DENKU_CD <> "CA1" AndAlso PI_MitData.Bd(intBdIdx).DENKU_CD <> "CA2" AndAlso
                        PI_MitData.Bd(intBdIdx).DENKU_CD <> "CA3" AndAlso PI_MitData.Bd(intBdIdx).DENKU_CD <> "CA4" Then

                        ' This runs before every accepted line. Comment lines set only a few
                        ' fields below, so their other fields rely on what Initialize leaves.
                        TEMP_Jyubd.Initialize()

                        ' Lines already ordered are still copied, but they are flagged DelChk with
                        ' LINE_NO 0 and use no number. For example, quote lines A (already
                        ' ordered), B and C give A=0, B=1 and C=2.
                        If PI_MitData.Bd(intBdIdx).JYU_SUMI_FL = FKDef.genmJyuSumiFl.JyutyuZumi Then
                            TEMP_Jyubd.DelChk = True
                            TEMP_Jyubd.LINE_NO = 0
                        Else
                            '行Noを採番する
                            TEMP_Jyubd.DelChk = False
                            intNewLineNo = intNewLineNo + 1
                            TEMP_Jyubd.LINE_NO = intNewLineNo
                        End If


                        '現掛区分に合わせて受注伝区をセットする
                        Select Case PI_MitData.Bd(intBdIdx).DENKU_CD

                            ' Sales slip types follow the header's cash or credit flag: cash gives
                            ' 42x, Mae gives 43x, anything else gives 41x. The last digit follows
                            ' the quote type, so C12 becomes x2 and C13 becomes x3.
                            Case "C10"
                                ' For example, C10 on a header with GENKAKE_FL Cash gives 420, and
                                ' on Mae it gives 430.
                                Select Case PO_JyuData.GENKAKE_FL
                                    Case FKDef.genmGenKakeFl.Cash
                                        TEMP_Jyubd.DENKU_CD = "420"
                                    Case FKDef.genmGenKakeFl.Mae
                                        TEMP_Jyubd.DENKU_CD = "430"
                                    Case Else
                                        TEMP_Jyubd.DENKU_CD = "410"
                                End Select

                            Case "C12"
                                Select Case PO_JyuData.GENKAKE_FL
                                    Case FKDef.genmGenKakeFl.Cash
                                        TEMP_Jyubd.DENKU_CD = "422"
                                    Case FKDef.genmGenKakeFl.Mae
                                        TEMP_Jyubd.DENKU_CD = "432"
                                    Case Else
                                        TEMP_Jyubd.DENKU_CD = "412"
                                End Select

                            Case "C13"
                                Select Case PO_JyuData.GENKAKE_FL
                                    Case FKDef.genmGenKakeFl.Cash
                                        TEMP_Jyubd.DENKU_CD = "423"
                                    Case FKDef.genmGenKakeFl.Mae
                                        TEMP_Jyubd.DENKU_CD = "433"
                                    Case Else
                                        TEMP_Jyubd.DENKU_CD = "413"
                                End Select

                            ' Comment slip types map the same way whatever the payment terms.
                            Case "C90"
                                TEMP_Jyubd.DENKU_CD = "490"

                            Case "C91"
                                TEMP_Jyubd.DENKU_CD = "491"

                            ' Any other quote slip type stops the whole conversion and returns
                            ' -255. Lines already added stay in PO_JyuData, and the slip tax is
                            ' not recalculated.
                            Case Else

                                '以上の組み合わせに該当しない場合、システムエラー扱いとする
                                PO_ErrMsg = "システムエラーです。" & vbCrLf &
                                    "受注対象の見積明細に予期しない伝区が入力されています。" & vbCrLf &
                                    "（見積No＝" & PI_MitData.MIT_NO & vbCrLf &
                                    "  見積データNo＝" & PI_MitData.MDATA_NO & vbCrLf &
                                    "　見積明細SEQ＝" & PI_MitData.Bd(intBdIdx).MMEI_SEQ & vbCrLf &
                                    "　見積行No＝" & PI_MitData.Bd(intBdIdx).LINE_NO & vbCrLf &
                                    "　伝区コード＝" & PI_MitData.Bd(intBdIdx).DENKU_CD & vbCrLf &
                                    "　伝区略称＝" & PI_MitData.Bd(intBdIdx).DENKU_RM & "）"
                                ' The jump leaves the Try block directly, so the Catch handler
                                ' never overwrites the message built above, and the line being
                                ' built is not added.
                                GoTo MakeJyuData_From_MitData_Exit

                        End Select

                        '伝票区分マスタのレコードを取得する
                        intDenkuIdx = FK07.FK07_GetDenkuIdx(m_DenkuUriAll, TEMP_Jyubd.DENKU_CD)
                        ' A mapped slip type missing from the sales slip master also stops the
                        ' conversion with -255.
                        If intDenkuIdx = -1 Then
                            PO_ErrMsg = "システムエラーです。" & vbCrLf &
                                        "伝区マスタに伝区コード＝" & TEMP_Jyubd.DENKU_CD & "のレコードがありません。"
                            ' This is the same exit as above, reached before the line is added or
                            ' totalled.
                            GoTo MakeJyuData_From_MitData_Exit
                        End If


                        '伝区略称
                        TEMP_Jyubd.DENKU_RM = m_DenkuUriAll(intDenkuIdx).DENKU_RM

                        'コメント行の場合
                        If TEMP_Jyubd.DENKU_CD = "490" OrElse TEMP_Jyubd.DENKU_CD = "491" Then

                            '品名、規格、備考、チェック列
                            TEMP_Jyubd.HIN_NM1 = PI_MitData.Bd(intBdIdx).HIN_NM1
                            ' Comment lines take only name, spec, remarks and check mark. Their
                            ' KIN, ZEI and KAZEI_CD stay as Initialize left them, yet they are
                            ' still passed to AddToTotalByZeirit and added to Bd below.
                            TEMP_Jyubd.KIKAKU = PI_MitData.Bd(intBdIdx).KIKAKU
                            TEMP_Jyubd.BIKOU = PI_MitData.Bd(intBdIdx).BIKOU
                            TEMP_Jyubd.CHECK_MK = PI_MitData.Bd(intBdIdx).CHECK_MK

                        Else

                            With TEMP_Jyubd

                                '見積明細の参照情報
                                .MDATA_NO = PI_MitData.MDATA_NO
                                ' These fields link the order line back to the quote.
                                ' MMEI_SEQ_for_JyuSumiFlUpd keeps the quote line's sequence, and
                                ' MLINE_NO keeps its line number, which
                                ' PullOutNebikiInfoFromBdList_Mit tests because LINE_NO has been
                                ' renumbered.
                                .MIT_NO = PI_MitData.MIT_NO
                                .MMEI_SEQ_for_JyuSumiFlUpd = PI_MitData.Bd(intBdIdx).MMEI_SEQ
                                .MLINE_NO = PI_MitData.Bd(intBdIdx).LINE_NO

                                '倉庫コード/事業所
                                .SOUKO_CD = PI_MitData.Bd(intBdIdx).SOUKO_CD
                                .SOUKO_RM = PI_MitData.Bd(intBdIdx).SOUKO_RM
                                .Sou_JIGYOU_CD = PI_MitData.Bd(intBdIdx).Sou_JIGYOU_CD

                                '品名、規格
                                .HIN_CD = PI_MitData.Bd(intBdIdx).HIN_CD
                                .HIN_NM1 = PI_MitData.Bd(intBdIdx).HIN_NM1
                                .KIKAKU = PI_MitData.Bd(intBdIdx).KIKAKU

                                '事業所コード、ロット管理区分
                                .Hin_JIGYOU_CD = PI_MitData.Bd(intBdIdx).Hin_JIGYOU_CD
                                .Hin_LOT_FL = PI_MitData.Bd(intBdIdx).Hin_LOT_FL

                                '課税区分（売上）
                                .Hin_KAZEI_URICD = PI_MitData.Bd(intBdIdx).Hin_KAZEI_URICD

                                '課税区分（仕入）
                                .Hin_KAZEI_SIRCD = PI_MitData.Bd(intBdIdx).Hin_KAZEI_SIRCD

                                '各単価
                                .Hin_HGEN_TNK_NUKI = PI_MitData.Bd(intBdIdx).Hin_HGEN_TNK_NUKI
                                .Hin_ZAIKO_TNK_NUKI = PI_MitData.Bd(intBdIdx).Hin_ZAIKO_TNK_NUKI
                                .Hin_ZAIKO_JUR_TNK_NUKI = PI_MitData.Bd(intBdIdx).Hin_ZAIKO_JUR_TNK_NUKI

                                'リードタイム/受払単位情報
                                .Hin_LEAD_TIME = PI_MitData.Bd(intBdIdx).Hin_LEAD_TIME
                                .Hin_TANI_JUR = PI_MitData.Bd(intBdIdx).Hin_TANI_JUR
                                .Hin_HIRI_SUR = PI_MitData.Bd(intBdIdx).Hin_HIRI_SUR
                                .Hin_JUR_TANI_NM = PI_MitData.Bd(intBdIdx).Hin_JUR_TANI_NM

                                '在庫要否
                                .Hin_ZAIKO_YOUHI = PI_MitData.Bd(intBdIdx).Hin_ZAIKO_YOUHI

                                '原価法
                                .Hin_GENKA_HOU = PI_MitData.Bd(intBdIdx).Hin_GENKA_HOU

                                '品種コード/品種略称/品種分類
                                .HIN_SYU_CD = PI_MitData.Bd(intBdIdx).HIN_SYU_CD
                                .HIN_SYU_RM = PI_MitData.Bd(intBdIdx).HIN_SYU_RM
                                .HIN_SYU_BNR = PI_MitData.Bd(intBdIdx).HIN_SYU_BNR
                                .KAZEI_CD = PI_MitData.Bd(intBdIdx).KAZEI_CD

                                ' The tax name comes from the sales tax master m_KazeiUri, while
                                ' the rate below is looked up in m_KazeiAll.
                                intKazeiIdx = FK07.FK07_GetKazeiIdx(m_KazeiUri, .KAZEI_CD)
                                .KAZEI_RM = m_KazeiUri(intKazeiIdx).KAZEI_RM
                                ' The tax rate is taken for the default slip date.
                                .ZEIRIT = MDL_FK14.FK14_GetZeirit(m_KazeiAll, .KAZEI_CD, m_KjnDate.DefaultDenYmd)

                                '単価区分
                                .G_TANKA_FL = PI_MitData.Bd(intBdIdx).G_TANKA_FL
                                .TANKA_FL = PI_MitData.Bd(intBdIdx).TANKA_FL

                                '入数/ケース数/単位数量、および数量/単位名
                                .IRI_SUR = PI_MitData.Bd(intBdIdx).IRI_SUR
                                .CASE_SUR = PI_MitData.Bd(intBdIdx).CASE_SUR
                                .TANI_JUR = PI_MitData.Bd(intBdIdx).TANI_JUR
                                .SUR = PI_MitData.Bd(intBdIdx).SUR
                                .TANI_NM = PI_MitData.Bd(intBdIdx).TANI_NM
                                .JUR = PI_MitData.Bd(intBdIdx).JUR

                                '売上行の場合、納期日はヘッダの値をコピー
                                If .DENKU_CD = "410" OrElse .DENKU_CD = "420" OrElse .DENKU_CD = "430" Then
                                    ' Only the plain sales types 410, 420 and 430 take the header
                                    ' delivery date; 412, 422, 432 and the x13 types keep whatever
                                    ' Initialize left in NOUKI_YMD.
                                    .NOUKI_YMD = PO_JyuData.NOUKI_YMD
                                End If

                                '仕入先コード/仕入先略称
                                .SIRSK_CD = PI_MitData.Bd(intBdIdx).SIRSK_CD
                                .SIRSK_RM = PI_MitData.Bd(intBdIdx).SIRSK_RM

                                '備考/備考２/チェック列
                                .BIKOU = PI_MitData.Bd(intBdIdx).BIKOU
                                .BIKOU2 = PI_MitData.Bd(intBdIdx).BIKOU2
                                .CHECK_MK = PI_MitData.Bd(intBdIdx).CHECK_MK

                            End With

                            '原価単価の候補をセットする
                            TEMP_Jyubd.GenTnk_Standard = TEMP_Jyubd.Hin_HGEN_TNK_NUKI
                            ' G_TANKA_FL "K" selects Hin_ZAIKO_JUR_TNK_NUKI as the stock price
                            ' candidate; any other value selects Hin_ZAIKO_TNK_NUKI.
                            If TEMP_Jyubd.G_TANKA_FL = "K" Then
                                TEMP_Jyubd.GenTnk_ZaikoTnk = TEMP_Jyubd.Hin_ZAIKO_JUR_TNK_NUKI
                            Else
                                TEMP_Jyubd.GenTnk_ZaikoTnk = TEMP_Jyubd.Hin_ZAIKO_TNK_NUKI
                            End If

                            ' Cost unit price is set only for the sales types 410, 420 and 430;
                            ' every other line costs 0. When gunyJYU_USE_MITGENKA is Ari, the
                            ' quote's GENTANKA is used for every costing method. Otherwise
                            ' LastSir, SoukoMovingAvg and MonthAvg use the stock price, and
                            ' all other methods use the standard cost.
                            If TEMP_Jyubd.DENKU_CD = "410" OrElse TEMP_Jyubd.DENKU_CD = "420" OrElse TEMP_Jyubd.DENKU_CD = "430" Then

                                Select Case TEMP_Jyubd.Hin_GENKA_HOU

                                    Case FKDef.genmGenkaHou.LastSir,
                                         FKDef.genmGenkaHou.SoukoMovingAvg, FKDef.genmGenkaHou.MonthAvg

                                        If FK01.gunyJYU_USE_MITGENKA = FKDef.genmKyokaKbn.Ari Then
                                            TEMP_Jyubd.GENTANKA = PI_MitData.Bd(intBdIdx).GENTANKA
                                        Else
                                            ' For example, a MonthAvg item with the flag not Ari
                                            ' and G_TANKA_FL "K" costs at Hin_ZAIKO_JUR_TNK_NUKI.
                                            TEMP_Jyubd.GENTANKA = TEMP_Jyubd.GenTnk_ZaikoTnk
                                        End If

                                    Case Else
                                        If FK01.gunyJYU_USE_MITGENKA = FKDef.genmKyokaKbn.Ari Then
                                            TEMP_Jyubd.GENTANKA = PI_MitData.Bd(intBdIdx).GENTANKA
                                        Else
                                            TEMP_Jyubd.GENTANKA = TEMP_Jyubd.GenTnk_Standard
                                        End If

                                End Select

                            Else
                                'その他は０
                                TEMP_Jyubd.GENTANKA = 0
                            End If

                            '原価額の計算
                            Call AutoCalc_Genka(TEMP_Jyubd.JUR, TEMP_Jyubd.TANKA_FL, TEMP_Jyubd.CASE_SUR,
                                              TEMP_Jyubd.Hin_LOT_FL, TEMP_Jyubd.SUR, TEMP_Jyubd.GENTANKA, TEMP_Jyubd.Hin_GENKA_HOU,
                                              m_Toksk.KNG_HSU_FL, TEMP_Jyubd.GEN_ZEIOFF)

                            '単価・金額をセットする
                            If m_Target.TUKA_CD = "JPY" Then
                                ' For yen, the quote's yen price and amount are copied and
                                ' mirrored into the foreign fields, so GAI_TANKA and GAI_KIN equal
                                ' TANKA and KIN.
                                TEMP_Jyubd.TANKA = PI_MitData.Bd(intBdIdx).TANKA
                                TEMP_Jyubd.KIN = PI_MitData.Bd(intBdIdx).KIN
                                TEMP_Jyubd.GAI_TANKA = TEMP_Jyubd.TANKA
                                TEMP_Jyubd.GAI_KIN = TEMP_Jyubd.KIN
                            Else
                                '外貨をベースに算出する
                                TEMP_Jyubd.GAI_TANKA = PI_MitData.Bd(intBdIdx).GAI_TANKA
                                TEMP_Jyubd.GAI_KIN = PI_MitData.Bd(intBdIdx).GAI_KIN
                                ' Yen price is foreign price times header RATE, rounded to
                                ' gKetaTANKA_SYOSU_DISP decimals; yen amount is foreign amount
                                ' times RATE, rounded to whole yen, both by m_Toksk.KNG_HSU_FL.
                                ' For example, GAI_KIN 10.25 at RATE 145.3 is 1489.325, which
                                ' gives 1489 or 1490 depending on the flag. KIN comes from
                                ' GAI_KIN, not from TANKA times quantity, so the two can differ.
                                TEMP_Jyubd.TANKA = Com07.COM07_RoundDecimal(TEMP_Jyubd.GAI_TANKA * PO_JyuData.RATE, FK01.gKetaTANKA_SYOSU_DISP, m_Toksk.KNG_HSU_FL, False) '円単価
                                TEMP_Jyubd.KIN = Com07.COM07_RoundDecimal(TEMP_Jyubd.GAI_KIN * PO_JyuData.RATE, 0, m_Toksk.KNG_HSU_FL, False)                           '円金額
                            End If

                            '行の消費税額を計算する
                            TEMP_Jyubd.IKKATUZEI = 0
                            ' Line tax is always computed from the yen amount KIN, even for a
                            ' foreign currency, using the header's TAX_HSU_FL and the line's own
                            ' rate; it fills ZEIOFF and ZEI.
                            Call AutoCalc_LineZei(TEMP_Jyubd.KIN, m_Target.TAX_PROC_FL, PO_JyuData.TAX_HSU_FL, TEMP_Jyubd.ZEIRIT,
                                                    TEMP_Jyubd.ZEIOFF, TEMP_Jyubd.ZEI)

                            TEMP_Jyubd.GEN_ZEIOFF = TEMP_Jyubd.GEN_ZEIOFF

                        End If

                        '税率別に集計する
                        Call AddToTotalByZeirit(TEMP_Jyubd.KAZEI_CD, TEMP_Jyubd.KAZEI_RM, TEMP_Jyubd.ZEIRIT,
                                        TEMP_Jyubd.KIN, TEMP_Jyubd.ZEIOFF, TEMP_Jyubd.ZEI)

                        '作成した行を受注データに追加する
                        PO_JyuData.Bd.Add(TEMP_Jyubd)

                    End If
                Next

#End Region

            End With

            '伝票の消費税を再計算する
            Call CalcDenpyoZei(False)

            ' Success is reached only when every eligible quote line mapped to a known slip type,
            ' and only after CalcDenpyoZei(False) has run.
            FUNCTION_RETURN = 0

        Catch ex As Exception
            'エラー時共通処理
            Dim SF As StackFrame = New StackTrace().GetFrame(0)
            ' The stack frame is taken inside this method, so the message ends with this form's
            ' type name and this method's name under the exception text.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        SF.GetMethod.ReflectedType.ToString & vbCrLf &
                        SF.GetMethod.Name
        End Try

' Both error branches above jump here with FUNCTION_RETURN still -255, and the normal path arrives
' here with 0.
MakeJyuData_From_MitData_Exit:

        Return FUNCTION_RETURN

    End Function
#End Region

#Region "税行抽出処理"
    '------------------------------------------------------------------------------------------
    '　機能：明細から税行を抜き出して退避し、残りの行の消費税を再計算する
    ' 引数：
    '       PO_ErrMsg   (O)エラー時メッセージ
    '       関数戻り値  (O) -255 エラー発生
    '                        0   エラーなし
    '------------------------------------------------------------------------------------------
    Private Function PullOutTaxInfoFromBdList(ByRef PO_ErrMsg As String) As Integer

        ' The result is -255 only if an exception occurs, because no check in this method fails on
        ' its own.
        Dim FUNCTION_RETURN As Integer = -255

        '行データの作業用
        Dim TEMP_Jyubd As New CLS_D06_Jyu.gtypJyuBd

        '削除する税行のSEQ
        Dim wkLst As New List(Of Integer)

        Try
            'エラーメッセージのクリア
            PO_ErrMsg = ""

            ' Works in place on m_JyuNew. Every non-tax line has its tax recomputed and is passed
            ' to AddToTotalByZeirit, and then tax lines are moved out.
            With m_JyuNew

                For intRow As Integer = 0 To .Bd.Count - 1

                    ' The row is read into the work variable, updated, and written back to the
                    ' same row at the end of the loop body, so the recalculated values reach .Bd.
                    TEMP_Jyubd = .Bd(intRow)

                    ' Lines at or above gunyTAX_LAST_LINE_NO are tax lines. Only their SEQ is
                    ' noted here, and removal waits until the loop ends so the forward indexes
                    ' stay valid.
                    If TEMP_Jyubd.LINE_NO < FK01.gunyTAX_LAST_LINE_NO Then

                        '税行でない場合、行の消費税を計算して税率別に集計する
                        TEMP_Jyubd.GenTnk_Standard = TEMP_Jyubd.Hin_HGEN_TNK_NUKI

                        ' Here the tax rounding comes from m_Toksk.TAX_HSU_FL, not from the
                        ' header's TAX_HSU_FL as in the quote conversion, and the rate is the
                        ' ZEIRIT already stored on the line.
                        Call AutoCalc_LineZei(TEMP_Jyubd.KIN, m_Target.TAX_PROC_FL, m_Toksk.TAX_HSU_FL, TEMP_Jyubd.ZEIRIT,
                        TEMP_Jyubd.ZEIOFF, TEMP_Jyubd.ZEI)

                        ' Discount lines lie below gunyTAX_LAST_LINE_NO too, so they are
                        ' recomputed and totalled along with ordinary lines.
                        Call AddToTotalByZeirit(TEMP_Jyubd.KAZEI_CD, TEMP_Jyubd.KAZEI_RM, TEMP_Jyubd.ZEIRIT,
                        TEMP_Jyubd.KIN, TEMP_Jyubd.ZEIOFF, TEMP_Jyubd.ZEI)

                    Else

                        '税行の場合、明細SEQを控えておく
                        wkLst.Add(TEMP_Jyubd.JMEI_SEQ)

                    End If

                    '計算後の行データを戻す
                    .Bd(intRow) = TEMP_Jyubd

                Next

                '控えた税行を退避して明細から削除する
                If wkLst.Count > 0 Then
                    ' For each noted SEQ the list is searched from the end, and only the first
                    ' match is saved and removed. A repeated SEQ in wkLst therefore removes one
                    ' more line. m_TaxLineOldData must exist before this call; it is appended to,
                    ' not replaced.
                    For i As Integer = 0 To wkLst.Count - 1
                        ' For example, with wkLst holding 15 and 16, the list is scanned from the
                        ' end for SEQ 15 and the first hit is saved and removed; then a fresh scan
                        ' runs for 16.
                        For j As Integer = .Bd.Count - 1 To 0 Step -1
                            Dim TEMP_TaxBd As New CLS_D06_Jyu.gtypJyuBd
                            TEMP_TaxBd = .Bd(j)
                            If TEMP_TaxBd.JMEI_SEQ = wkLst(i) Then
                                ' The tax line is saved before RemoveAt, so its values stay
                                ' available in m_TaxLineOldData after it leaves the list.
                                m_TaxLineOldData.Add(TEMP_TaxBd)
                                .Bd.RemoveAt(j)
                                Exit For
                            End If
                        Next
                    Next
                End If

                '伝票単位の消費税を再計算する
                If m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenUti Then Call CalcDenpyoZei(False)

            End With

            ' Slip-level tax is recalculated only when TAX_PROC_FL is DenUti; in other modes only
            ' the line tax computed in the loop applies.
            FUNCTION_RETURN = 0

        Catch ex As Exception
            'エラー時共通処理
            Dim SF As StackFrame = New StackTrace().GetFrame(0)
            ' Same error format as the conversion: exception text followed by this form's type
            ' name and this method's name.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        SF.GetMethod.ReflectedType.ToString & vbCrLf &
                        SF.GetMethod.Name
        End Try

        Return FUNCTION_RETURN

    End Function
#End Region

#Region "値引行抽出処理"
    '------------------------------------------------------------------------------------------
    '　機能：明細から値引行を抜き出して退避する
    ' 引数：
    '       PO_ErrMsg   (O)エラー時メッセージ
    '       関数戻り値  (O) -255 エラー発生
    '                        0   エラーなし
    '------------------------------------------------------------------------------------------
    Private Function PullOutNebikiInfoFromBdList(ByRef PO_ErrMsg As String) As Integer

        ' The result is -255 only on an exception; finding no discount lines still returns 0.
        Dim FUNCTION_RETURN As Integer = -255

        Try
            'エラーメッセージのクリア
            PO_ErrMsg = ""

            With m_JyuNew

                ' The loop runs from the end so RemoveAt does not shift rows not yet visited.
                ' Discount lines are those with LINE_NO from gunyNEBIKI_LAST_LINE_NO up to, but
                ' not including, gunyTAX_LAST_LINE_NO. They are appended to m_NebikiLineOldData in
                ' reverse order and the list is not cleared first.
                For intRow As Integer = .Bd.Count - 1 To 0 Step -1

                    Dim TEMP_Jyubd As New CLS_D06_Jyu.gtypJyuBd
                    TEMP_Jyubd = .Bd(intRow)

                    '値引行の場合、退避して明細から削除する
                    If TEMP_Jyubd.LINE_NO >= FK01.gunyNEBIKI_LAST_LINE_NO AndAlso TEMP_Jyubd.LINE_NO < FK01.gunyTAX_LAST_LINE_NO Then

                        ' For example, with N = gunyNEBIKI_LAST_LINE_NO and rows LINE_NO 3, N and
                        ' N+1 (N+1 still below the tax range), N+1 is saved first, then N, and row
                        ' 3 stays.
                        m_NebikiLineOldData.Add(TEMP_Jyubd)
                        .Bd.RemoveAt(intRow)

                    End If

                Next

            End With

            ' Success whether or not any line was moved.
            FUNCTION_RETURN = 0

        Catch ex As Exception
            'エラー時共通処理
            Dim SF As StackFrame = New StackTrace().GetFrame(0)
            ' Same error format as the other methods, naming this method.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        SF.GetMethod.ReflectedType.ToString & vbCrLf &
                        SF.GetMethod.Name
        End Try

        Return FUNCTION_RETURN

    End Function

    ''' <summary>
    ''' Same as PullOutNebikiInfoFromBdList, but it tests MLINE_NO, the quote's line number. Lines
    ''' built from a quote are renumbered from 1, so a quote's discount range can only be recognised
    ''' through MLINE_NO.
    ''' </summary>
    Private Function PullOutNebikiInfoFromBdList_Mit(ByRef PO_ErrMsg As String) As Integer

        Dim FUNCTION_RETURN As Integer = -255

        Try
            'エラーメッセージのクリア
            PO_ErrMsg = ""

            With m_JyuNew

                ' Same reverse scan and removal as PullOutNebikiInfoFromBdList; only the tested
                ' field differs.
                For intRow As Integer = .Bd.Count - 1 To 0 Step -1

                    Dim TEMP_Jyubd As New CLS_D06_Jyu.gtypJyuBd
                    TEMP_Jyubd = .Bd(intRow)

                    '見積の値引行の場合、退避して明細から削除する
                    If TEMP_Jyubd.MLINE_NO >= FK01.gunyNEBIKI_LAST_LINE_NO AndAlso TEMP_Jyubd.MLINE_NO < FK01.gunyTAX_LAST_LINE_NO Then

                        ' The saved line keeps its renumbered LINE_NO, and is appended to the same
                        ' m_NebikiLineOldData list that the LINE_NO version uses.
                        m_NebikiLineOldData.Add(TEMP_Jyubd)
                        .Bd.RemoveAt(intRow)

                    End If

                Next

            End With

            ' Success whether or not any line was moved.
            FUNCTION_RETURN = 0

        Catch ex As Exception
            'エラー時共通処理
            Dim SF As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        SF.GetMethod.ReflectedType.ToString & vbCrLf &
                        SF.GetMethod.Name
        End Try

        Return FUNCTION_RETURN

    End Function
#End Region

#Region "ヘッダデータ更新処理（得意先コード切り替え時）"
    '------------------------------------------------------------------------------------------
    '　機能：得意先の切り替え時に、得意先マスタの内容で受注ヘッダデータを置き換える
    '　引数：
    '       PO_ErrMsg   (O)エラー時メッセージ
    '       関数戻り値  (O) -255 エラー発生（担当者が見つからない場合を含む）
    '                        0   エラーなし
    '------------------------------------------------------------------------------------------

    Private Function ReplaceHdFields_ForTokskChanging(ByRef PO_ErrMsg As String) As Integer

        Dim FUNCTION_RETURN As Integer = -255

        Try
            ' m_Toksk must already hold the newly chosen customer, because every customer field
            ' below is read from it; codes and names are trimmed.
            With m_JyuNew

                '得意先コード
                .TOKSK_CD = m_Toksk.CD.Trim

                '得意先名1
                .TOKSK_NM1 = m_Toksk.NM1.Trim

                '得意先名2
                .TOKSK_NM2 = m_Toksk.NM2.Trim

                '得意先略称
                .TOKSK_RM = m_Toksk.RM.Trim

                '金額端数区分
                .KNG_HSU_FL = m_Toksk.KNG_HSU_FL

                '消費税端数区分
                .TAX_HSU_FL = m_Toksk.TAX_HSU_FL

                '得意先マスタ上の区分
                .CNTER_Tok = m_Toksk.CNTER

                '担当者コード
                If FK01.gunyINP_TAN_KBN = FKDef.genmInpTanKbn.Login Then
                    ' In login mode the person is the logged-in user; otherwise it is the
                    ' customer's sales person EIG_TNT_CD.
                    .TAN_CD = FK01.gstrInpMan
                Else
                    .TAN_CD = Trim(m_Toksk.EIG_TNT_CD)
                End If

                '担当者情報取得
                If FK02.FK02_Search_Tanto(.TAN_CD, False, FK02.FK02Siyokbn.SiyoAll, "", "") < 0 Then
                    ' A failed search jumps past the rest with -255. Customer code, names,
                    ' rounding flags and TAN_CD set above stay replaced, while the person,
                    ' delivery and other fields below keep their old values.
                    GoTo ReplaceHdFields_ForTokskChanging_Exit
                End If

                ' FK02.gusrFK02_Tanto holds the searched record only after a successful search, so
                ' this must follow it.
                m_Tanto = FK02.gusrFK02_Tanto
                ' Department and office follow the chosen person's record rather than the
                ' customer, and the shared m_Tanto is replaced as well.
                .TAN_RM = m_Tanto.TAN_RM                            '担当者略称
                .BUKA_CD = m_Tanto.BUKA_CD                          '部門コード
                .JIGYOU_CD = m_Tanto.JIGYOU_CD                      '事業所コード
                .JIGYOU_RM = m_Tanto.JIGYOU_RM                      '事業所略称

                ' The customer contact name comes from the new customer's master record.
                .GOTANTOU = m_Toksk.GOTANTOU                        '御担当名
                ' Delivery destination fields are cleared rather than carried over to the new
                ' customer.
                .NOUNYU_CD = ""                                     '納入先コード
                .NOUNYU_NM1 = ""                                    '納入先名1
                .NOUNYU_NM2 = ""                                    '納入先名2
                .POST_NO = ""                                       '〒
                .ADR1 = ""                                          '住所１
                .ADR2 = ""                                          '住所２
                .ADR3 = ""                                          '住所３
                .ADR4 = ""                                          '住所４
                .TELNO = ""                                         'TEL №
                .FAXNO = ""                                         'FAX №
                .NOUNYU_GOTANTOU = ""                               '納入先御担当名

                ' Region code and name are refreshed from the customer, and the customer slip
                ' number is cleared for the new customer.
                .TIKU_CD = Trim(m_Toksk.TIKU_CD)
                .TIKU_NM = Trim(m_Toksk.TIKU_NM)
                .TOKSK_TNO = ""                                     '得意先伝票番号
                ' Only the header currency code changes here; m_Target's currency, digit counts
                ' and the header RATE are left as they were.
                .TUKA_CD = m_Toksk.TUKA_CD                          '通貨コード
                ' Remarks and the attached file path are cleared too, so nothing typed for the
                ' previous customer remains in the header.
                .MEMO = ""                                          '備考
                .FILE_PATH = ""                                     'FILE_PATH

            End With

            ' Reached only when the person search succeeded and every header field above was
            ' replaced.
            FUNCTION_RETURN = 0

        Catch ex As Exception
            'エラー時共通処理
            Dim SF As StackFrame = New StackTrace().GetFrame(0)
            ' Same error format as the other methods, naming this method.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        SF.GetMethod.ReflectedType.ToString & vbCrLf &
                        SF.GetMethod.Name
        End Try

' The person-not-found branch jumps here with FUNCTION_RETURN still -255.
ReplaceHdFields_ForTokskChanging_Exit:

        Return FUNCTION_RETURN

    End Function
#End Region

End Class
