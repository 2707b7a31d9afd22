' Builds sale slip data from an order and its detail rows, and moves tax rows and rows in the
' range gunyNEBIKI_LAST_LINE_NO to gunyTAX_LAST_LINE_NO out of the form's working detail list
' m_UriNew.Bd into holding lists. The copy sets m_Target.TUKA_CD and the currency digit counts,
' and the later yen or foreign-currency branch reads them back. For each kept row, the copy and
' the tax move-out recompute line tax and add it into the per-rate totals with AddToTotalByZeirit,
' then call CalcDenpyoZei for the slip-level tax. Every function returns 0 on success and -255 on
' failure, with the reason in PO_ErrMsg.
Option Strict Off
Option Explicit On

Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' 受注や見積からの複写売上伝票データを作成する
    ''' </summary>
    Private Function MakeUriData_From_JyuData(ByRef PI_JyuData As CLS_D06_Jyu.gtypJyuHd _
                                        , ByRef PO_UriData As CLS_D11_Uri.gtypUriHd _
                                        , ByRef PO_ErrMsg As String) As Integer

        Dim OL As CLS_D11_Uri.gtypUriBd

        ' Starts as failure, so every GoTo PROC_EXIT and any caught exception return -255. Only
        ' the end of the happy path sets 0.
        MakeUriData_From_JyuData = -255
        OL = New CLS_D11_Uri.gtypUriBd
        ' Sale lines are renumbered from 1 in the order they are kept, so skipped order rows leave
        ' no gap in LINE_NO.
        Dim seqNo As Integer = 0
        Dim IDX As Integer
        Dim IDX_Denku As Integer
        ' uriGot is set by any kept row other than 590/591. nebikiGot is set only by such a row
        ' that is also below gunyNEBIKI_LAST_LINE_NO. Both are checked after the loop.
        Dim uriGot As Boolean = False
        Dim nebikiGot As Boolean = False

        Try
            PO_ErrMsg = ""

            '売上データ初期化
            PO_UriData.Initialize()

            '明細で変わるもの（受注伝票から可変）以外
            PO_UriData.KAISYA_CD = PI_JyuData.KAISYA_CD
            ' Slip and delivery dates come from the default date, not from the order. RATE below
            ' is looked up for this DEN_YMD, so it must be set first.
            PO_UriData.DEN_YMD = Me.m_KjnDate.DefaultDenYmd
            PO_UriData.HAIT_YMD = Me.m_KjnDate.DefaultDenYmd
            PO_UriData.TIKU_CD = PI_JyuData.TIKU_CD
            PO_UriData.TOKSK_CD = PI_JyuData.TOKSK_CD
            PO_UriData.TOKSK_NM1 = PI_JyuData.TOKSK_NM1
            PO_UriData.TOKSK_NM2 = PI_JyuData.TOKSK_NM2
            PO_UriData.GOTANTOU = PI_JyuData.GOTANTOU
            ' GENKAKE_FL comes from the form target, not the order. It later decides which sale
            ' code an order code maps to.
            PO_UriData.GENKAKE_FL = Me.m_Target.GENKAKE_FL
            PO_UriData.TAX_PROC_FL = Me.m_Target.TAX_PROC_FL
            PO_UriData.JDATA_NO = PI_JyuData.JDATA_NO
            PO_UriData.JYU_NO = PI_JyuData.JYU_NO
            PO_UriData.TOKSK_TNO = PI_JyuData.TOKSK_TNO
            PO_UriData.TAN_CD = PI_JyuData.TAN_CD
            PO_UriData.BUKA_CD = PI_JyuData.BUKA_CD
            PO_UriData.JIGYOU_CD = PI_JyuData.JIGYOU_CD
            PO_UriData.KENMEI = PI_JyuData.KENMEI
            PO_UriData.NOUNYU_CD = PI_JyuData.NOUNYU_CD
            PO_UriData.NOUNYU_NM1 = PI_JyuData.NOUNYU_NM1
            PO_UriData.NOUNYU_NM2 = PI_JyuData.NOUNYU_NM2
            PO_UriData.POST_NO = PI_JyuData.POST_NO
            PO_UriData.ADR1 = PI_JyuData.ADR1
            PO_UriData.ADR2 = PI_JyuData.ADR2
            PO_UriData.ADR3 = PI_JyuData.ADR3
            PO_UriData.ADR4 = PI_JyuData.ADR4
            PO_UriData.TELNO = PI_JyuData.TELNO
            PO_UriData.FAXNO = PI_JyuData.FAXNO
            PO_UriData.NOUNYU_GOTANTOU = PI_JyuData.NOUNYU_GOTANTOU
            PO_UriData.KEIJO_FL = FKDef.genmKeijoFl.Mi
            PO_UriData.TEKI_CD = PI_JyuData.TEKI_CD
            PO_UriData.TEKI_NM1 = PI_JyuData.TEKI_NM1
            PO_UriData.TEKI_NM2 = PI_JyuData.TEKI_NM2
            PO_UriData.TUKA_CD = PI_JyuData.TUKA_CD

            ' The form target's currency is overwritten with the order's. The JPY test in the row
            ' loop reads m_Target.TUKA_CD, not the header.
            Me.m_Target.TUKA_CD = PO_UriData.TUKA_CD

            ' The currency index is looked up twice, once per digit count. GAI_KIN_KETA is the
            ' number of decimals used when a foreign amount is recomputed.
            Me.m_Target.GAI_TANKA_KETA = Me.m_TukaLst(MDL_FK25.FK25_GetTukaIdx(Me.m_TukaLst, PO_UriData.TUKA_CD)).TANKA_KETA
            Me.m_Target.GAI_KIN_KETA = Me.m_TukaLst(MDL_FK25.FK25_GetTukaIdx(Me.m_TukaLst, PO_UriData.TUKA_CD)).KIN_KETA

            PO_UriData.RATE = MDL_FK25.FK25_GetRate(PO_UriData.TUKA_CD, PO_UriData.DEN_YMD)

            PO_UriData.SHIP_VIA = PI_JyuData.SHIP_VIA
            PO_UriData.VESSEL_NAME_TITLE = PI_JyuData.VESSEL_NAME_TITLE
            PO_UriData.VESSEL_NAME = PI_JyuData.VESSEL_NAME
            PO_UriData.MEMO = PI_JyuData.MEMO
            PO_UriData.CNTER_Jyu = PI_JyuData.CNTER

            PO_UriData.KNG_HSU_FL = PI_JyuData.KNG_HSU_FL
            PO_UriData.TAX_HSU_FL = PI_JyuData.TAX_HSU_FL

            PO_UriData.CNTER_Tok = PI_JyuData.CNTER_Tok
            PO_UriData.TIKU_NM = PI_JyuData.TIKU_NM
            PO_UriData.TOKSK_RM = PI_JyuData.TOKSK_RM
            PO_UriData.TAN_RM = PI_JyuData.TAN_RM
            PO_UriData.JIGYOU_RM = PI_JyuData.JIGYOU_RM

            '受注明細データを１行ずつ走査する
            For IDX = 0 To PI_JyuData.Bd.Count - 1
                '最終消費税明細は追加しない。
                '明細は全出荷したものは除く。
                If PI_JyuData.Bd(IDX).LINE_NO < FK01.gunyTAX_LAST_LINE_NO _
                    AndAlso PI_JyuData.Bd(IDX).SYUKKA_FL <> FKDef.genmSyukkaFl.All Then
                    ' seqNo only advances for rows that pass the filter, so its final value equals
                    ' the number of rows added.
                    seqNo += 1
                    ' OL is one variable reused for every row, so it is reset before each row is
                    ' filled.
                    OL.Initialize()

                    OL.LINE_NO = seqNo


                    '15. 2次改修項目 ADD START
                    Select Case PI_JyuData.Bd(IDX).DENKU_CD
                        ' Order codes map to sale codes by the cash or credit flag. For example,
                        ' order "412" becomes "522" for Cash, "532" for Mae, and "512" for any
                        ' other flag.
                        Case "410", "420", "430"
                            Select Case PO_UriData.GENKAKE_FL
                                Case FKDef.genmGenKakeFl.Cash
                                    OL.DENKU_CD = "520"
                                Case FKDef.genmGenKakeFl.Mae
                                    OL.DENKU_CD = "530"
                                Case Else
                                    OL.DENKU_CD = "510"
                            End Select
                        Case "412", "422", "432"
                            Select Case PO_UriData.GENKAKE_FL
                                Case FKDef.genmGenKakeFl.Cash
                                    OL.DENKU_CD = "522"
                                Case FKDef.genmGenKakeFl.Mae
                                    OL.DENKU_CD = "532"
                                Case Else
                                    OL.DENKU_CD = "512"
                            End Select
                        Case "413", "423", "433"
                            Select Case PO_UriData.GENKAKE_FL
                                Case FKDef.genmGenKakeFl.Cash
                                    OL.DENKU_CD = "523"
                                Case FKDef.genmGenKakeFl.Mae
                                    OL.DENKU_CD = "533"
                                Case Else
                                    OL.DENKU_CD = "513"
                            End Select
                        ' The codes 490 and 491 map to fixed codes whatever GENKAKE_FL is.
                        Case "490"
                            OL.DENKU_CD = "590"
                        Case "491"
                            OL.DENKU_CD = "591"

                        ' An unknown code aborts the whole copy with -255. Rows already added stay
                        ' in PO_UriData.Bd.
                        Case Else
                            'エラー終了
                            PO_ErrMsg = "システムエラーです。" & vbCrLf _
                                    & "売上対象の受注明細に予期しない伝区が入力されています。" & vbCrLf _
                                    & "（受注No＝" & PI_JyuData.JYU_NO & vbCrLf _
                                    & "  受注データNo＝" & PI_JyuData.JDATA_NO & vbCrLf _
                                    & "　受注明細SEQ＝" & PI_JyuData.Bd(IDX).JMEI_SEQ & vbCrLf _
                                    & "　受注行No＝" & PI_JyuData.Bd(IDX).LINE_NO & vbCrLf _
                                    & "　伝区コード＝" & PI_JyuData.Bd(IDX).DENKU_CD & vbCrLf _
                                    & "　伝区略称＝" & PI_JyuData.Bd(IDX).DENKU_RM & "）"
                            GoTo PROC_EXIT
                    End Select

                    '再度、変換後の伝区コードで、伝区マスタのINDEXを探す
                    IDX_Denku = FK07.FK07_GetDenkuIdx(Me.m_DenkuUriAll, OL.DENKU_CD)
                    If IDX_Denku = -1 Then
                        PO_ErrMsg = "システムエラーです。" & vbCrLf & "伝区マスタに伝区コード＝" & OL.DENKU_CD & "のレコードがありません。"
                        GoTo PROC_EXIT
                    Else
                        OL.DENKU_RM = Me.m_DenkuUriAll(IDX_Denku).DENKU_RM                  '伝区略称
                        OL.TANKA_UPD_FL = Me.m_DenkuUriAll(IDX_Denku).TANKA_UPD_FL    '単価変更可否フラグ
                    End If
                    '15. 2次改修項目 ADD END

                    If OL.DENKU_CD = "590" OrElse OL.DENKU_CD = "591" Then
                        OL.HIN_NM1 = PI_JyuData.Bd(IDX).HIN_NM1
                        OL.KIKAKU = PI_JyuData.Bd(IDX).KIKAKU
                        OL.BIKOU = PI_JyuData.Bd(IDX).BIKOU '15. 2次改修項目 ADD
                        OL.BIKOU2 = PI_JyuData.Bd(IDX).BIKOU2 '006_要改修（３次改修）_№35 ADD
                        OL.CHECK_MK = PI_JyuData.Bd(IDX).CHECK_MK ' 021_要改修（令和対応）_№22 ADD
                    Else
                        uriGot = True
                        ' Example: an order row whose LINE_NO is at or above
                        ' gunyNEBIKI_LAST_LINE_NO sets uriGot but not nebikiGot. An order with
                        ' only such rows remaining therefore fails at the second check.
                        If PI_JyuData.Bd(IDX).LINE_NO < FK01.gunyNEBIKI_LAST_LINE_NO Then
                            nebikiGot = True
                        End If
                        ' The copied line is marked fully shipped. It keeps the order keys
                        ' (JDATA_NO, JMEI_SEQ, JLINE_NO) that link it back to the order row.
                        OL.SYUKKA_FL = FKDef.genmSyukkaFl.All
                        OL.JDATA_NO = PI_JyuData.JDATA_NO
                        OL.JYU_NO = PI_JyuData.JYU_NO
                        OL.CNTER_Jyu = PI_JyuData.CNTER
                        OL.JMEI_SEQ = PI_JyuData.Bd(IDX).JMEI_SEQ
                        OL.JLINE_NO = PI_JyuData.Bd(IDX).LINE_NO
                        OL.SOUKO_CD = PI_JyuData.Bd(IDX).SOUKO_CD
                        OL.SOUKO_RM = PI_JyuData.Bd(IDX).SOUKO_RM
                        OL.Sou_JIGYOU_CD = PI_JyuData.Bd(IDX).Sou_JIGYOU_CD
                        OL.HIN_CD = PI_JyuData.Bd(IDX).HIN_CD
                        OL.HIN_NM1 = PI_JyuData.Bd(IDX).HIN_NM1
                        OL.KIKAKU = PI_JyuData.Bd(IDX).KIKAKU
                        OL.LOT_NO = PI_JyuData.Bd(IDX).LOT_NO
                        OL.LOT_RENBAN = PI_JyuData.Bd(IDX).LOT_RENBAN
                        OL.SELL_BY_YMD = PI_JyuData.Bd(IDX).SELL_BY_YMD
                        OL.HIN_SYU_CD = PI_JyuData.Bd(IDX).HIN_SYU_CD
                        OL.HIN_SYU_RM = PI_JyuData.Bd(IDX).HIN_SYU_RM
                        OL.HIN_SYU_BNR = PI_JyuData.Bd(IDX).HIN_SYU_BNR
                        OL.G_TANKA_FL = PI_JyuData.Bd(IDX).G_TANKA_FL
                        OL.TANKA_FL = PI_JyuData.Bd(IDX).TANKA_FL
                        OL.IRI_SUR = PI_JyuData.Bd(IDX).IRI_SUR
                        OL.CASE_SUR = PI_JyuData.Bd(IDX).CASE_SUR
                        OL.TANI_JUR = PI_JyuData.Bd(IDX).Hin_TANI_JUR
                        OL.TANI_NM = PI_JyuData.Bd(IDX).TANI_NM
                        OL.BIKOU = PI_JyuData.Bd(IDX).BIKOU      '15. 2次改修項目 ADD Start
                        OL.BIKOU2 = PI_JyuData.Bd(IDX).BIKOU2    '006_要改修（３次改修）_№35 ADD
                        OL.CHECK_MK = PI_JyuData.Bd(IDX).CHECK_MK ' 021_要改修（令和対応）_№22 ADD
                        OL.UGSF_FL = 0                       ' 022_要改修（令和対応）_№30 ADD
                        OL.KAZEI_CD = PI_JyuData.Bd(IDX).KAZEI_CD 'KAZEI_CD
                        ' IDX_Denku is reused here to hold the index into m_KazeiUri for the
                        ' line's tax code.
                        IDX_Denku = FK07.FK07_GetKazeiIdx(Me.m_KazeiUri, OL.KAZEI_CD)           '課税CD

                        OL.KAZEI_RM = Me.m_KazeiUri(IDX_Denku).KAZEI_RM

                        ' The tax rate is looked up by tax code as of the default slip date, not
                        ' the order date.
                        OL.ZEIRIT = MDL_FK14.FK14_GetZeirit(Me.m_KazeiAll, OL.KAZEI_CD, Me.m_KjnDate.DefaultDenYmd)
                        OL.Hin_JIGYOU_CD = PI_JyuData.Bd(IDX).Hin_JIGYOU_CD
                        OL.Hin_LOT_FL = PI_JyuData.Bd(IDX).Hin_LOT_FL
                        OL.Hin_KAZEI_URICD = PI_JyuData.Bd(IDX).Hin_KAZEI_URICD
                        OL.Hin_HGEN_TNK_NUKI = PI_JyuData.Bd(IDX).Hin_HGEN_TNK_NUKI
                        OL.Hin_ZAIKO_TNK_NUKI = PI_JyuData.Bd(IDX).Hin_ZAIKO_TNK_NUKI
                        OL.Hin_ZAIKO_JUR_TNK_NUKI = PI_JyuData.Bd(IDX).Hin_ZAIKO_JUR_TNK_NUKI
                        OL.Hin_TANI_JUR = PI_JyuData.Bd(IDX).Hin_TANI_JUR
                        OL.Hin_JUR_TANI_NM = PI_JyuData.Bd(IDX).Hin_JUR_TANI_NM
                        OL.Hin_HIRI_SUR = PI_JyuData.Bd(IDX).Hin_HIRI_SUR
                        OL.Hin_ZAIKO_YOUHI = PI_JyuData.Bd(IDX).Hin_ZAIKO_YOUHI
                        OL.Hin_GENKA_HOU = PI_JyuData.Bd(IDX).Hin_GENKA_HOU
                        '15. 2次改修項目 ADD END

                        '20151021 原価（取込時従来ロジックへ戻す)
                        OL.GenTnk_Standard = OL.Hin_HGEN_TNK_NUKI

                        ' Flag "K" takes the stock price per JUR unit; any other value takes the
                        ' per-quantity stock price.
                        If OL.G_TANKA_FL = "K" Then
                            OL.GenTnk_ZaikoTnk = OL.Hin_ZAIKO_JUR_TNK_NUKI
                        Else
                            OL.GenTnk_ZaikoTnk = OL.Hin_ZAIKO_TNK_NUKI
                        End If

                        If OL.Hin_GENKA_HOU = FKDef.genmGenkaHou.SoukoMovingAvg AndAlso FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                            '処理なし
                        End If
                        ' Only codes 510/520/530/511/521/531 get a cost price; all others,
                        ' including 512 and 513, get 0. When gunyURI_USE_JYUGENKA is Ari, the
                        ' order's cost is used whatever the costing method. Otherwise the stock
                        ' price is used for LastSir, SoukoMovingAvg and MonthAvg, and the standard
                        ' price for any other method.
                        Select Case OL.DENKU_CD
                            Case "510", "520", "530", "511", "521", "531"
                                Select Case OL.Hin_GENKA_HOU
                                    Case FKDef.genmGenkaHou.LastSir, FKDef.genmGenkaHou.SoukoMovingAvg, FKDef.genmGenkaHou.MonthAvg
                                        If FK01.gunyURI_USE_JYUGENKA = FKDef.genmKyokaKbn.Ari Then
                                            OL.GENTANKA = PI_JyuData.Bd(IDX).GENTANKA
                                        Else
                                            OL.GENTANKA = OL.GenTnk_ZaikoTnk
                                        End If
                                    Case Else
                                        If FK01.gunyURI_USE_JYUGENKA = FKDef.genmKyokaKbn.Ari Then
                                            OL.GENTANKA = PI_JyuData.Bd(IDX).GENTANKA
                                        Else
                                            OL.GENTANKA = OL.GenTnk_Standard
                                        End If
                                End Select
                            Case Else
                                OL.GENTANKA = 0
                        End Select

                        ' These hold what other sales have already shipped against this order row.
                        ' They are subtracted next to get the quantity still to sell.
                        OL.SyukkaCnt_Other = PI_JyuData.Bd(IDX).SyukkaCnt
                        OL.SyukkaSur_Other = PI_JyuData.Bd(IDX).SyukkaSur
                        OL.SyukkaJur_Other = PI_JyuData.Bd(IDX).SyukkaJur
                        OL.SyukkaKin_Other = PI_JyuData.Bd(IDX).SyukkaKin         ' 103_要改修（軽減税率対応）_№28 ADD
                        OL.JyuSur = PI_JyuData.Bd(IDX).SUR
                        OL.JyuJur = PI_JyuData.Bd(IDX).JUR
                        OL.JyuKin = PI_JyuData.Bd(IDX).KIN
                        ' The remaining quantity is ordered minus shipped; for example, 10 ordered
                        ' and 4 shipped gives SUR 6.
                        OL.SUR = OL.JyuSur - OL.SyukkaSur_Other
                        OL.JUR = OL.JyuJur - OL.SyukkaJur_Other

                        '入数が０の場合の対応
                        If OL.IRI_SUR <> 0 Then
                            OL.CASE_SUR = COM07_RoundDecimal(OL.SUR / OL.IRI_SUR, 0, Com07.Com07_RoundKbn.Up, False)
                        End If
                        ' The order's tax-exclusive cost is reused only when nothing has been
                        ' shipped yet, order cost is allowed, and the method is not
                        ' SoukoMovingAvg. Otherwise it is recomputed from the remaining
                        ' quantities.
                        If OL.SyukkaCnt_Other = 0 AndAlso FK01.gunyURI_USE_JYUGENKA = FKDef.genmKyokaKbn.Ari AndAlso OL.Hin_GENKA_HOU <> FKDef.genmGenkaHou.SoukoMovingAvg Then
                            OL.GEN_ZEIOFF_MOTO = PI_JyuData.Bd(IDX).GEN_ZEIOFF
                        Else
                            AutoCalc_Genka(OL.JUR, OL.G_TANKA_FL, OL.CASE_SUR, OL.Hin_LOT_FL, OL.SUR, OL.GENTANKA, OL.Hin_GENKA_HOU, Me.m_Toksk.KNG_HSU_FL, OL.GEN_ZEIOFF_MOTO)
                        End If

                        ' For yen, an unshipped row keeps the order amount exactly; a partly
                        ' shipped row is recomputed from the remaining quantity. The
                        ' foreign-currency fields mirror the yen ones.
                        If Me.m_Target.TUKA_CD = "JPY" Then
                            OL.TANKA = PI_JyuData.Bd(IDX).TANKA
                            If OL.SyukkaCnt_Other = 0 Then
                                OL.KIN = OL.JyuKin
                            Else
                                AutoCalc_Kin(OL.JUR, OL.TANKA_FL, OL.CASE_SUR, OL.SUR, OL.TANKA, Me.m_Toksk.KNG_HSU_FL, OL.KIN)
                            End If
                            OL.GAI_TANKA = OL.TANKA
                            OL.GAI_KIN = OL.KIN
                        Else
                            OL.GAI_TANKA = PI_JyuData.Bd(IDX).GAI_TANKA
                            If OL.SyukkaCnt_Other = 0 Then
                                OL.GAI_KIN = PI_JyuData.Bd(IDX).GAI_KIN
                            Else
                                AutoCalc_GaiKin(OL.JUR, OL.TANKA_FL, OL.CASE_SUR, OL.SUR, OL.GAI_TANKA, Me.m_Toksk.KNG_HSU_FL, m_Target.GAI_KIN_KETA, OL.GAI_KIN)

                                OL.GAI_KIN = COM07_RoundDecimal(OL.GAI_KIN, Me.m_Target.GAI_KIN_KETA, CType(PO_UriData.KNG_HSU_FL, Com07.Com07_RoundKbn), True)
                            End If
                            OL.TANKA = COM07_RoundDecimal(OL.GAI_TANKA * PO_UriData.RATE, FK01.gKetaTANKA_SYOSU_DISP, CType(Me.m_Toksk.KNG_HSU_FL, Com07.Com07_RoundKbn), False)
                            OL.KIN = COM07_RoundDecimal(OL.GAI_KIN * PO_UriData.RATE, 0, CType(Me.m_Toksk.KNG_HSU_FL, Com07.Com07_RoundKbn), False)
                        End If

                        ' Line tax is computed from the final yen KIN, so it must come after both
                        ' currency branches.
                        OL.IKKATUZEI = 0
                        AutoCalc_LineZei(OL.KIN, Me.m_Target.TAX_PROC_FL, PO_UriData.TAX_HSU_FL, OL.ZEIRIT, OL.ZEIOFF, OL.ZEI)
                        OL.GEN_ZEIOFF = OL.GEN_ZEIOFF_MOTO  '15. 2次改修項目 ADD
                        OL.HAIFU_KIN = 0                    '15. 2次改修項目 ADD
                    End If

                    ' Every kept row, including 590/591 rows, is added into the per-rate totals
                    ' that CalcDenpyoZei later uses.
                    AddToTotalByZeirit(OL.KAZEI_CD, OL.KAZEI_RM, OL.ZEIRIT, OL.KIN, OL.ZEIOFF, OL.ZEI)

                    '売上データに追加
                    PO_UriData.Bd.Add(OL)
                End If

            Next

            ' Both checks run only after all rows are added. On failure the partly built
            ' PO_UriData is left as it is, and the result is -255.
            If Not uriGot Then
                PO_ErrMsg = "指定された受注伝票は全行出荷済みです。"
                GoTo PROC_EXIT
            End If

            If Not nebikiGot Then
                PO_ErrMsg = "指定された受注伝票は全行出荷済みです。"
                GoTo PROC_EXIT
            End If

            ' Slip-level tax is computed once, after every row's totals have been accumulated.
            Call CalcDenpyoZei(False)

            MakeUriData_From_JyuData = 0

        Catch ex As Exception
            ' The message names the failing method using the reflected type and name of the
            ' current frame.
            With New System.Diagnostics.StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & .GetMethod().ReflectedType.ToString & vbCrLf & .GetMethod().Name
            End With
        End Try
PROC_EXIT:

    End Function
    ''' <summary>
    ''' 税明細を明細リストから外し、一時退避リストに移す
    ''' </summary>
    '''<history>
    '''新規作成  消費税行は値に変更がない以上、引数のHD情報にあった物を
    '''          一度外して戻すだけなので、課税区分別の計算は不要として
    '''          対応年1行に1税消費税の計算処理を流用・新設する。
    '''</history>
    ''' <returns>0-成功　-255-失敗</returns>
    Private Function PullOutTaxInfoFromBdList(ByRef PO_ErrMsg As String) As Integer

        '戻り値初期化
        PullOutTaxInfoFromBdList = -255

        ' Each row is read into OL, recomputed, and written back to the same index at the end of
        ' the loop body.
        Dim OL As CLS_D11_Uri.gtypUriBd
        OL = New CLS_D11_Uri.gtypUriBd
        ' Tax rows are only recorded by MEI_SEQ here. Removing them inside the index loop above
        ' would shift the indices it still uses.
        Dim taxSeq As New List(Of Integer)

        Try

            PO_ErrMsg = ""

            For idx As Integer = 0 To Me.m_UriNew.Bd.Count - 1
                '明細行を変数にコピー
                OL = Me.m_UriNew.Bd(idx)

                ' Rows at or above gunyTAX_LAST_LINE_NO are tax rows; all other rows are
                ' recomputed and added into the per-rate totals.
                If OL.LINE_NO >= FK01.gunyTAX_LAST_LINE_NO Then
                    '消費税行は移すリストを作成するのみ
                    taxSeq.Add(OL.MEI_SEQ)
                Else
                    '最終消費税規定行以外の行は税金の積み上げ計算を行う
                    OL.GenTnk_Standard = OL.Hin_HGEN_TNK_NUKI   '標準原価単価
                    If OL.Hin_GENKA_HOU = FKDef.genmGenkaHou.SoukoMovingAvg AndAlso FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                        '処理なし
                    End If


                    '税・総額組み上げ処理(行単位で消費税を計算)
                    'サブルーチンを呼ぶ
                    AutoCalc_LineZei(OL.KIN _
                                   , Me.m_Target.TAX_PROC_FL _
                                   , Me.m_Toksk.TAX_HSU_FL _
                                   , OL.ZEIRIT _
                                   , OL.ZEIOFF _
                                   , OL.ZEI)

                    ' Unlike the order copy, the rounding flag for line tax here is the customer's
                    ' TAX_HSU_FL rather than the slip header's.
                    AddToTotalByZeirit(OL.KAZEI_CD _
                                     , OL.KAZEI_RM _
                                     , OL.ZEIRIT _
                                     , OL.KIN _
                                     , OL.ZEIOFF _
                                     , OL.ZEI)
                End If
                '明細行情報を格納し直し
                Me.m_UriNew.Bd(idx) = OL

            Next

            ' For each recorded seq, the list is searched from the end, and the first match is
            ' moved to m_TaxLineOldData and removed. Exit For makes each recorded entry move
            ' exactly one row.
            If taxSeq.Count > 0 Then
                For idx As Integer = 0 To taxSeq.Count - 1
                    For bdIdx As Integer = Me.m_UriNew.Bd.Count - 1 To 0 Step -1
                        Dim tmp As New CLS_D11_Uri.gtypUriBd
                        tmp = Me.m_UriNew.Bd(bdIdx)

                        If tmp.MEI_SEQ = taxSeq(idx) Then
                            'HDコントロールから抜き取った税行を退避リストに追加
                            Me.m_TaxLineOldData.Add(tmp)
                            'HDコントロールから余分な行を抜き取る
                            Me.m_UriNew.Bd.RemoveAt(bdIdx)
                            Exit For
                        End If
                    Next
                Next
            End If

            ' Slip-level tax is recalculated only when the tax process flag is DenUti. For other
            ' flags, only the line totals above change.
            If Me.m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenUti Then
                '伝票計消費税を計算する
                'サブルーチンを呼ぶ
                Call CalcDenpyoZei(False)
            End If

            ' Reached only when both loops finish without an exception; the tax rows then live
            ' only in m_TaxLineOldData.
            PullOutTaxInfoFromBdList = 0

        Catch ex As Exception
            ' The error text carries the exception message plus the reflected type and name of the
            ' current frame.
            With New System.Diagnostics.StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & .GetMethod().ReflectedType.ToString & vbCrLf & .GetMethod().Name
            End With
        End Try
    End Function
    ''' <summary>
    ''' 値引き雑費売上を明細リストから外し、一時退避リストに移す
    ''' </summary>
    Private Function PullOutNebikiInfoFromBdList(ByRef PO_ErrMsg As String) As Integer

        '戻り値初期化
        PullOutNebikiInfoFromBdList = -255

        Dim OL As CLS_D11_Uri.gtypUriBd
        OL = New CLS_D11_Uri.gtypUriBd

        Try

            PO_ErrMsg = ""

            ' The list is walked backwards because RemoveAt shifts later items down. A forward
            ' walk would skip the row after each removal.
            For idx As Integer = Me.m_UriNew.Bd.Count - 1 To 0 Step -1
                '明細行を変数にコピー
                OL = Me.m_UriNew.Bd(idx)

                ' Selects rows with LINE_NO from gunyNEBIKI_LAST_LINE_NO up to, but not including,
                ' gunyTAX_LAST_LINE_NO, so tax rows stay in place. Because of the backward walk,
                ' m_NebikiLineOldData receives them in reverse list order.
                If OL.LINE_NO >= FK01.gunyNEBIKI_LAST_LINE_NO AndAlso OL.LINE_NO < FK01.gunyTAX_LAST_LINE_NO Then
                    '値引き雑費行は退避リストへ移す
                    Me.m_NebikiLineOldData.Add(OL)
                    Me.m_UriNew.Bd.RemoveAt(idx)
                End If
            Next

            ' Success is returned even when no row matched and nothing was moved.
            PullOutNebikiInfoFromBdList = 0

        Catch ex As Exception
            ' Rows moved before an exception stay in m_NebikiLineOldData and out of the list.
            With New System.Diagnostics.StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & .GetMethod().ReflectedType.ToString & vbCrLf & .GetMethod().Name
            End With
        End Try
    End Function
    ''' <summary>
    ''' 値引き雑費売上（受注）を明細リストから外し、一時退避リストに移す
    ''' </summary>
    Private Function PullOutNebikiInfoFromBdList_Jyu(ByRef PO_ErrMsg As String) As Integer

        '戻り値初期化
        PullOutNebikiInfoFromBdList_Jyu = -255

        Dim OL As CLS_D11_Uri.gtypUriBd
        OL = New CLS_D11_Uri.gtypUriBd

        Try

            PO_ErrMsg = ""

            ' Same backward walk as the sale-line version, so removals do not skip rows.
            For idx As Integer = Me.m_UriNew.Bd.Count - 1 To 0 Step -1
                '明細行を変数にコピー
                OL = Me.m_UriNew.Bd(idx)

                ' Tests JLINE_NO, the order line number copied onto each line, rather than
                ' LINE_NO. Lines made from an order are renumbered by seqNo, so their own LINE_NO
                ' no longer shows the order's range.
                If OL.JLINE_NO >= FK01.gunyNEBIKI_LAST_LINE_NO AndAlso OL.JLINE_NO < FK01.gunyTAX_LAST_LINE_NO Then
                    '値引き雑費行は退避リストへ移す
                    Me.m_NebikiLineOldData.Add(OL)
                    Me.m_UriNew.Bd.RemoveAt(idx)
                End If
            Next

            ' Success is returned even when no row matched and nothing was moved.
            PullOutNebikiInfoFromBdList_Jyu = 0

        Catch ex As Exception
            ' As in the other move-out functions, rows already moved stay moved when an exception
            ' is caught.
            With New System.Diagnostics.StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & .GetMethod().ReflectedType.ToString & vbCrLf & .GetMethod().Name
            End With
        End Try
    End Function

End Class
