' Computes the figures a stock inquiry needs for one warehouse and item, querying through
' FK01.gcnnMain with every value bound as a parameter. Read_M53_SOUKO_HIN returns the opening
' stock, its date and the stock-required flag. The three GetRuikeiSum* wrappers feed SumR31, which
' totals movement rows dated after a start date and leaves out the carry-forward row, so the
' opening quantity comes only from the master. The GetHtuZanSur and GetJyuZanSur overloads feed
' CalcZan, which totals open order balances. All public functions reset their outputs first and
' report failure as -255 with PO_ErrMsg filled.
Option Explicit On

' FK11：在庫数量の共通処理（受注・発注・売上・仕入・棚卸・製造の各入力画面が在庫照会に使う）。
' SQL の値はすべてパラメータ（SqlParameter）で渡す：Com01.ExecuteAdapter(sql, ds, tableName, ParamArray prms()) を使う。

Imports System.Data.SqlClient
Imports System.Text

''' <summary>
''' 在庫数量の共通処理。
''' ・倉庫品目マスタ（M53_SOUKO_HIN）の期首在庫（ST_KAZN_*）と最低／最大在庫、商品マスタ（M52_HIN）の在庫要否
''' ・倉庫商品累計（R31_SOUKO_HIN）の入出庫累計：期首在庫日の翌日から基準日まで（繰越行 DEN_BNR_CD = '' は期首在庫なので数えない）。
'''   日付は運用設定の在庫計上基準（gunyZAIKO_KJN）で、伝票日付（DEN_YMD）か入出庫日付（INOUT_YMD）。
''' ・発注残：発注明細（D22_HTU_BD、入荷済でないもの）の数量から入荷実績（D23_HTU_NYUUKA）を引いたもの
''' ・受注残：受注明細（D07_JYU_BD、出荷済でないもの）の数量から出荷実績（D08_JYU_SYUKKA）を引いたもの
''' 戻り値：0 = 正常、15 = 該当なし（Read_M53_SOUKO_HIN のみ）、-255 = 異常（PO_ErrMsg にメッセージ）。
''' </summary>
Public Module FK11

    ''' <summary>
    ''' Put after the exception message together with the procedure name, so an error text shows
    ''' which module and routine failed.
    ''' </summary>
    Private Const C_MODULE_NAME As String = "FK11"

    ''' <summary>売上伝票の伝票分類（R31_SOUKO_HIN.DEN_BNR_CD）：出荷済数の集計に使う</summary>
    Private Const C_DEN_BNR_URI As String = "5"

#Region "構造体"

    ''' <summary>倉庫品目マスタ（在庫マスタ）の在庫計算に使う項目</summary>
    Public Structure gtypFK11ZaikoM
        ''' <summary>期首在庫年月日（yyyyMMdd）</summary>
        Public ST_KAZN_YMD As String
        ''' <summary>期首在庫数量</summary>
        Public ST_KAZN_SUR As Decimal
        ''' <summary>期首在庫重量</summary>
        Public ST_KAZN_JUR As Decimal
        ''' <summary>最低在庫数</summary>
        Public SAITEI_ZAI As Decimal
        ''' <summary>最大在庫数</summary>
        Public SAIDAI_ZAI As Decimal

        ''' <summary>
        ''' Resets to an empty date and zero amounts; Read_M53_SOUKO_HIN calls it first, so a failed
        ''' read never leaves values from an earlier call in a reused ByRef variable.
        ''' </summary>
        Public Sub Initialize()
            ST_KAZN_YMD = ""
            ST_KAZN_SUR = 0D
            ST_KAZN_JUR = 0D
            SAITEI_ZAI = 0D
            SAIDAI_ZAI = 0D
        End Sub
    End Structure

    ''' <summary>累計合計（数量・重量の増減の合計。出荷済は売上の出庫分を正の数で）</summary>
    Public Structure gtypFK11RuikeiSum
        ''' <summary>数量累計</summary>
        Public SUR As Decimal
        ''' <summary>重量累計</summary>
        Public JUR As Decimal
        ''' <summary>出荷済数量（GetRuikeiSum_Moto のみ）</summary>
        Public SYUKKA_SUR As Decimal
        ''' <summary>出荷済重量（GetRuikeiSum_Moto のみ）</summary>
        Public SYUKKA_JUR As Decimal

        ''' <summary>
        ''' SumR31 calls this before querying, so SYUKKA_* stays zero for wrappers that pass
        ''' withSyukka = False, and every total is zero when the query returns no row.
        ''' </summary>
        Public Sub Initialize()
            SUR = 0D
            JUR = 0D
            SYUKKA_SUR = 0D
            SYUKKA_JUR = 0D
        End Sub
    End Structure

    ''' <summary>残数の計算から除く明細（画面側で計算する明細）：DATA_NO = 発注／受注のデータNo、MEI_SEQ = その明細SEQ</summary>
    Public Structure gtypFK11JogaiMeisai
        ''' <summary>
        ''' CalcZan compares DATA_NO with HDATA_NO or JDATA_NO and MEI_SEQ with HMEI_SEQ or
        ''' JMEI_SEQ, depending on the side; a detail row is excluded only when both match.
        ''' </summary>
        Public DATA_NO As Integer
        Public MEI_SEQ As Integer

        Public Sub Initialize()
            DATA_NO = 0
            MEI_SEQ = 0
        End Sub
    End Structure

#End Region

#Region "倉庫品目マスタ"

    ''' <summary>
    ''' 倉庫品目マスタ（M53_SOUKO_HIN）と商品マスタの在庫要否（M52_HIN.ZAIKO_YOUHI）を読む。
    ''' 倉庫品目マスタがなければ既定値（期首在庫 0、期首在庫日 = 運用の在庫開始年月日）で 15 を返す。
    ''' 期首在庫日が空のときも在庫開始年月日とする。
    ''' </summary>
    ''' <param name="PI_Yobi">予備（呼出し側は 0 を渡す。使わない）</param>
    Public Function Read_M53_SOUKO_HIN(ByVal PI_SoukoCd As String, ByVal PI_HinCd As String,
                                       ByRef PO_ZaikoM As gtypFK11ZaikoM, ByRef PO_ZaikoYouhi As FKDef.genmZaikoYouhi,
                                       ByRef PO_ErrMsg As String, Optional ByVal PI_Yobi As Decimal = 0D) As Integer
        ' Starts as the error code, so each early Return inside the Select blocks reports failure
        ' without setting ret again.
        Dim ret As Integer = -255
        PO_ErrMsg = ""
        PO_ZaikoM.Initialize()
        ' Default kept when the item master has no row: the item is treated as not needing stock.
        PO_ZaikoYouhi = FKDef.genmZaikoYouhi.NotNeed
        Try
            Dim ds As New DataSet
            ' A result of Inv means no matching row; here it is not an error, and the flag keeps
            ' the NotNeed default.
            Dim rtn As Com01Def.Com01Err = FK01.gcnnMain.ExecuteAdapter(
                "SELECT ZAIKO_YOUHI FROM M52_HIN WHERE KAISYA_CD = @KAISYA_CD AND HIN_CD = @HIN_CD",
                ds, "M52", P("@KAISYA_CD", FK01.gstrKaiCd), P("@HIN_CD", Trim(PI_HinCd)))
            Select Case rtn
                Case Com01Def.Com01Err.Ok
                    ' Dec maps NULL to 0 before the cast, so a NULL flag becomes enum value 0.
                    PO_ZaikoYouhi = CType(Dec(ds.Tables("M52").Rows(0)("ZAIKO_YOUHI")), FKDef.genmZaikoYouhi)
                Case Com01Def.Com01Err.Inv
                Case Else
                    PO_ErrMsg = "商品マスタの読み込みに失敗しました。"
                    Return ret
            End Select

            ' The same DataSet is reused, but the result goes into its own table M53, so the M52
            ' table read above stays untouched.
            rtn = FK01.gcnnMain.ExecuteAdapter(
                "SELECT ST_KAZN_YMD, ST_KAZN_SUR, ST_KAZN_JUR, SAITEI_ZAI, SAIDAI_ZAI FROM M53_SOUKO_HIN " &
                "WHERE KAISYA_CD = @KAISYA_CD AND SOUKO_CD = @SOUKO_CD AND HIN_CD = @HIN_CD",
                ds, "M53", P("@KAISYA_CD", FK01.gstrKaiCd), P("@SOUKO_CD", Trim(PI_SoukoCd)), P("@HIN_CD", Trim(PI_HinCd)))
            Select Case rtn
                Case Com01Def.Com01Err.Ok
                    Dim dr As DataRow = ds.Tables("M53").Rows(0)
                    ' A NULL date becomes an empty string, so the fallback after the Select can
                    ' replace it.
                    PO_ZaikoM.ST_KAZN_YMD = Trim(If(IsDBNull(dr("ST_KAZN_YMD")), "", CStr(dr("ST_KAZN_YMD"))))
                    PO_ZaikoM.ST_KAZN_SUR = Dec(dr("ST_KAZN_SUR"))
                    PO_ZaikoM.ST_KAZN_JUR = Dec(dr("ST_KAZN_JUR"))
                    PO_ZaikoM.SAITEI_ZAI = Dec(dr("SAITEI_ZAI"))
                    PO_ZaikoM.SAIDAI_ZAI = Dec(dr("SAIDAI_ZAI"))
                    ret = 0
                Case Com01Def.Com01Err.Inv
                    ' No master row: the amounts keep the Initialize zeros and only the date is
                    ' filled below, so callers still get a start date with zero opening stock.
                    ret = 15
                Case Else
                    PO_ErrMsg = "倉庫品目マスタの読み込みに失敗しました。"
                    Return ret
            End Select
            ' Runs for both the found and not-found cases, so the start date handed on is empty
            ' only if the operational stock start date itself is empty.
            If PO_ZaikoM.ST_KAZN_YMD = "" Then PO_ZaikoM.ST_KAZN_YMD = Trim(FK01.gunyZAIKO_KAISI_YMD)
        Catch ex As Exception
            ' Exception text followed by module and routine name, the same format SumR31 and
            ' CalcZan use.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & C_MODULE_NAME & vbCrLf & "Read_M53_SOUKO_HIN"
            ret = -255
        End Try
        Return ret
    End Function

#End Region

#Region "累計（R31_SOUKO_HIN）"

    ''' <summary>
    ''' 入出庫累計（実在庫用）：R31_SOUKO_HIN の伝票行（繰越行を除く）の数量・重量の合計。
    ''' 日付は在庫計上基準（伝票日付／入出庫日付）で、PI_StYmd より後、PI_KjnYmd まで（PI_KjnYmdFukumu = False なら前日まで）。
    ''' 日付が空ならその側の条件なし。PI_DataNo（≠0）の伝票分類 PI_DenBnrCd の伝票（修正中の自伝票）は除く。
    ''' </summary>
    Public Function GetRuikeiSum(ByVal PI_SoukoCd As String, ByVal PI_HinCd As String,
                                 ByVal PI_StYmd As String, ByVal PI_KjnYmd As String,
                                 ByRef PO_RuikeiSum As gtypFK11RuikeiSum, ByRef PO_ErrMsg As String,
                                 ByVal PI_DenBnrCd As String, ByVal PI_DataNo As Integer,
                                 ByVal PI_KjnYmdFukumu As Boolean,
                                 ByVal PI_DenBnrCd2 As String, ByVal PI_DataNo2 As Integer) As Integer
        ' byInoutYmd is True whenever the posting basis is anything other than voucher date, so
        ' real stock is then counted by INOUT_YMD; SYUKKA_* is not filled.
        Return SumR31("GetRuikeiSum", PI_SoukoCd, PI_HinCd, 0, PI_StYmd, PI_KjnYmd, FK01.gunyZAIKO_KJN <> FKDef.genmZaikoKjn.DenYmd, False,
                      PO_RuikeiSum, PO_ErrMsg, PI_DenBnrCd, PI_DataNo, PI_KjnYmdFukumu, PI_DenBnrCd2, PI_DataNo2)
    End Function

    ''' <summary>
    ''' 入出庫累計（有効在庫用、元伝票の日付で）：GetRuikeiSum と同じ行を、在庫計上基準によらず伝票日付（DEN_YMD）で数える。
    ''' 受注残は売上伝票の入力で減るので、有効在庫の側も伝票の日付で出庫を数える。
    ''' SYUKKA_SUR/JUR には期間内の売上伝票の出庫数量・重量（正の数）を入れる。
    ''' </summary>
    Public Function GetRuikeiSum_Moto(ByVal PI_SoukoCd As String, ByVal PI_HinCd As String,
                                      ByVal PI_StYmd As String, ByVal PI_KjnYmd As String,
                                      ByRef PO_RuikeiSum As gtypFK11RuikeiSum, ByRef PO_ErrMsg As String,
                                      ByVal PI_DenBnrCd As String, ByVal PI_DataNo As Integer) As Integer
        ' Always DEN_YMD, always including the base date, with only one exclusion slot; withSyukka
        ' = True so the sales outflow columns are copied.
        Return SumR31("GetRuikeiSum_Moto", PI_SoukoCd, PI_HinCd, 0, PI_StYmd, PI_KjnYmd, False, True,
                      PO_RuikeiSum, PO_ErrMsg, PI_DenBnrCd, PI_DataNo, True, "", 0)
    End Function

    ''' <summary>ロット別の入出庫累計：GetRuikeiSum をロット連番 PI_LotRen の行に限ったもの</summary>
    Public Function GetRuikeiSumLot(ByVal PI_SoukoCd As String, ByVal PI_HinCd As String, ByVal PI_LotRen As Integer,
                                    ByVal PI_StYmd As String, ByVal PI_KjnYmd As String,
                                    ByRef PO_RuikeiSum As gtypFK11RuikeiSum, ByRef PO_ErrMsg As String,
                                    ByVal PI_DenBnrCd As String, ByVal PI_DataNo As Integer,
                                    ByVal PI_KjnYmdFukumu As Boolean) As Integer
        ' Same date rule as GetRuikeiSum but without the second exclusion; SumR31 treats lot 0 as
        ' no lot filter, so passing 0 sums every lot.
        Return SumR31("GetRuikeiSumLot", PI_SoukoCd, PI_HinCd, PI_LotRen, PI_StYmd, PI_KjnYmd, FK01.gunyZAIKO_KJN <> FKDef.genmZaikoKjn.DenYmd, False,
                      PO_RuikeiSum, PO_ErrMsg, PI_DenBnrCd, PI_DataNo, PI_KjnYmdFukumu, "", 0)
    End Function

    ''' <summary>
    ''' Builds one aggregate SELECT over R31_SOUKO_HIN, adding a condition only for each optional
    ''' filter that is given, and copies the single result row into PO_RuikeiSum. Returns 0 also
    ''' when the adapter reports Inv, with every total left at zero; any other adapter result or an
    ''' exception gives -255.
    ''' </summary>
    Private Function SumR31(ByVal procName As String, ByVal soukoCd As String, ByVal hinCd As String, ByVal lotRen As Integer,
                            ByVal stYmd As String, ByVal kjnYmd As String, ByVal byInoutYmd As Boolean, ByVal withSyukka As Boolean,
                            ByRef PO_RuikeiSum As gtypFK11RuikeiSum, ByRef PO_ErrMsg As String,
                            ByVal denBnrCd As String, ByVal dataNo As Integer, ByVal kjnYmdFukumu As Boolean,
                            ByVal denBnrCd2 As String, ByVal dataNo2 As Integer) As Integer
        PO_ErrMsg = ""
        PO_RuikeiSum.Initialize()
        Try
            ' The date column comes from two fixed literals; every other value reaches the SQL as
            ' a parameter.
            Dim ymdCol As String = If(byInoutYmd, "R31.INOUT_YMD", "R31.DEN_YMD")
            ' @DEN_BNR_URI is bound on every call because the SELECT list always refers to it,
            ' even when the SYUKKA columns are not copied.
            Dim prms As New List(Of SqlParameter) From {
                P("@KAISYA_CD", FK01.gstrKaiCd), P("@SOUKO_CD", Trim(soukoCd)), P("@HIN_CD", Trim(hinCd)),
                P("@DEN_BNR_URI", C_DEN_BNR_URI)}
            Dim sql As New StringBuilder
            sql.AppendLine("SELECT ISNULL(SUM(R31.SUR), 0) AS SUR, ISNULL(SUM(R31.JUR), 0) AS JUR, ")
            ' Sales rows hold outflows as negative quantities, so negating them yields shipped
            ' amounts as positive numbers: a sales row with SUR = -3 lowers SUR by 3 and raises
            ' SYUKKA_SUR by 3.
            sql.AppendLine(" ISNULL(SUM(CASE WHEN R31.DEN_BNR_CD = @DEN_BNR_URI THEN -R31.SUR ELSE 0 END), 0) AS SYUKKA_SUR, ")
            sql.AppendLine(" ISNULL(SUM(CASE WHEN R31.DEN_BNR_CD = @DEN_BNR_URI THEN -R31.JUR ELSE 0 END), 0) AS SYUKKA_JUR ")
            sql.AppendLine("FROM R31_SOUKO_HIN AS R31 ")
            sql.AppendLine("WHERE R31.KAISYA_CD = @KAISYA_CD AND R31.SOUKO_CD = @SOUKO_CD AND R31.HIN_CD = @HIN_CD ")
            ' 繰越行（DEN_BNR_CD = ''、DATA_NO = 0）は期首在庫で、呼出し側が ST_KAZN_* として足す
            sql.AppendLine(" AND R31.DEN_BNR_CD <> '' ")
            ' Lot 0 means no lot filter; any other value keeps only that lot's rows.
            If lotRen <> 0 Then
                sql.AppendLine(" AND R31.LOT_RENBAN = @LOT_RENBAN ")
                prms.Add(P("@LOT_RENBAN", lotRen))
            End If
            ' Strict greater-than: movements dated on the start date itself belong to the opening
            ' stock and are skipped. With start day D and an inclusive base day E, rows dated
            ' after D up to E are counted.
            If Trim(stYmd) <> "" Then
                sql.AppendLine(" AND " & ymdCol & " > @ST_YMD ")
                prms.Add(P("@ST_YMD", Trim(stYmd)))
            End If
            If Trim(kjnYmd) <> "" Then
                ' With kjnYmdFukumu = False the comparison is <, so the base date's own movements
                ' are left out and the result is stock as of the day before.
                sql.AppendLine(" AND " & ymdCol & If(kjnYmdFukumu, " <= ", " < ") & "@KJN_YMD ")
                prms.Add(P("@KJN_YMD", Trim(kjnYmd)))
            End If
            ' Drops every R31 row of one voucher (classification plus number), so the voucher
            ' being edited is not counted. A dataNo of 0 means no exclusion, and denBnrCd is then
            ' ignored.
            If dataNo <> 0 Then
                sql.AppendLine(" AND NOT (R31.DEN_BNR_CD = @DEN_BNR_CD AND R31.DATA_NO = @DATA_NO) ")
                prms.Add(P("@DEN_BNR_CD", Trim(denBnrCd)))
                prms.Add(P("@DATA_NO", dataNo))
            End If
            ' Second, independent exclusion with the same rule; only GetRuikeiSum can pass a
            ' non-zero value here.
            If dataNo2 <> 0 Then
                sql.AppendLine(" AND NOT (R31.DEN_BNR_CD = @DEN_BNR_CD2 AND R31.DATA_NO = @DATA_NO2) ")
                prms.Add(P("@DEN_BNR_CD2", Trim(denBnrCd2)))
                prms.Add(P("@DATA_NO2", dataNo2))
            End If

            Dim ds As New DataSet
            Dim rtn As Com01Def.Com01Err = FK01.gcnnMain.ExecuteAdapter(sql.ToString, ds, "R31", prms.ToArray)
            ' Inv counts as success and leaves the outputs at their Initialize values.
            If rtn <> Com01Def.Com01Err.Ok AndAlso rtn <> Com01Def.Com01Err.Inv Then
                PO_ErrMsg = "倉庫商品累計の読み込みに失敗しました。"
                Return -255
            End If
            If rtn = Com01Def.Com01Err.Ok Then
                Dim dr As DataRow = ds.Tables("R31").Rows(0)
                PO_RuikeiSum.SUR = Dec(dr("SUR"))
                PO_RuikeiSum.JUR = Dec(dr("JUR"))
                ' 出荷済は有効在庫側（元伝票の日付で数える累計）だけが返す
                If withSyukka Then
                    PO_RuikeiSum.SYUKKA_SUR = Dec(dr("SYUKKA_SUR"))
                    PO_RuikeiSum.SYUKKA_JUR = Dec(dr("SYUKKA_JUR"))
                End If
            End If
            Return 0
        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & C_MODULE_NAME & vbCrLf & procName
            Return -255
        End Try
    End Function

#End Region

#Region "発注残"

    ''' <summary>
    ''' 発注残（倉庫・商品）：入荷済（NYUUKA_FL = 全数）でない発注明細の数量・重量から入荷実績を引いた合計。
    ''' PI_NoukiYmd があれば納期（D22.NOUKI_YMD）がその日までの明細、PI_NyuukaYmd があれば入荷（仕入伝票 D31.DEN_YMD）がその日までの実績。
    ''' PI_HDataNo（≠0）の発注（PI_HMeiSeq ≠ 0 ならその明細）は除く（修正中の自伝票）。PI_SirDataNo（≠0）の仕入による入荷実績は引かない。
    ''' </summary>
    Public Function GetHtuZanSur(ByVal PI_SoukoCd As String, ByVal PI_HinCd As String,
                                 ByVal PI_NoukiYmd As String, ByVal PI_NyuukaYmd As String,
                                 ByRef PO_HtuZanSur As Decimal, ByRef PO_HtuZanJur As Decimal, ByRef PO_ErrMsg As String,
                                 ByVal PI_HDataNo As Integer, ByVal PI_HMeiSeq As Integer, ByVal PI_SirDataNo As Integer) As Integer
        ' isHtu = True selects the D22/D23 tables and enables both date filters; the exclusion
        ' list is Nothing.
        Return CalcZan(True, PI_SoukoCd, PI_HinCd, PI_NoukiYmd, PI_NyuukaYmd, PO_HtuZanSur, PO_HtuZanJur, PO_ErrMsg,
                       PI_HDataNo, PI_HMeiSeq, Nothing, PI_SirDataNo, 0)
    End Function

    ''' <summary>発注残：画面で計算する明細（PI_Jogai の DATA_NO = HDATA_NO、MEI_SEQ = HMEI_SEQ）を除いて求める</summary>
    Public Function GetHtuZanSur(ByVal PI_SoukoCd As String, ByVal PI_HinCd As String,
                                 ByVal PI_NoukiYmd As String, ByVal PI_NyuukaYmd As String,
                                 ByRef PO_HtuZanSur As Decimal, ByRef PO_HtuZanJur As Decimal, ByRef PO_ErrMsg As String,
                                 ByVal PI_Jogai As List(Of gtypFK11JogaiMeisai), ByVal PI_HMeiSeq As Integer, ByVal PI_SirDataNo As Integer) As Integer
        ' dataNo is passed as 0, and CalcZan reads meiSeq only when dataNo is non-zero, so in this
        ' overload only the PI_Jogai pairs exclude rows.
        Return CalcZan(True, PI_SoukoCd, PI_HinCd, PI_NoukiYmd, PI_NyuukaYmd, PO_HtuZanSur, PO_HtuZanJur, PO_ErrMsg,
                       0, PI_HMeiSeq, PI_Jogai, PI_SirDataNo, 0)
    End Function

#End Region

#Region "受注残"

    ''' <summary>
    ''' 受注残（倉庫・商品）：出荷済（SYUKKA_FL = 全数）でない受注明細の数量・重量から出荷実績を引いた合計。
    ''' PI_JDataNo（≠0）の受注（PI_JMeiSeq ≠ 0 ならその明細）は除く（修正中の自伝票）。PI_UriDataNo（≠0）の売上による出荷実績は引かない。
    ''' PI_LotRen ≠ 0 ならそのロットの明細だけ。
    ''' </summary>
    Public Function GetJyuZanSur(ByVal PI_SoukoCd As String, ByVal PI_HinCd As String,
                                 ByRef PO_JyuZanSur As Decimal, ByRef PO_JyuZanJur As Decimal, ByRef PO_ErrMsg As String,
                                 ByVal PI_JDataNo As Integer, ByVal PI_JMeiSeq As Integer, ByVal PI_UriDataNo As Integer,
                                 ByVal PI_LotRen As Integer) As Integer
        ' Empty date strings: the due-date and actual-date filters exist only on the order side.
        Return CalcZan(False, PI_SoukoCd, PI_HinCd, "", "", PO_JyuZanSur, PO_JyuZanJur, PO_ErrMsg,
                       PI_JDataNo, PI_JMeiSeq, Nothing, PI_UriDataNo, PI_LotRen)
    End Function

    ''' <summary>受注残：画面で計算する明細（PI_Jogai の DATA_NO = JDATA_NO、MEI_SEQ = JMEI_SEQ）を除いて求める</summary>
    Public Function GetJyuZanSur(ByVal PI_SoukoCd As String, ByVal PI_HinCd As String,
                                 ByRef PO_JyuZanSur As Decimal, ByRef PO_JyuZanJur As Decimal, ByRef PO_ErrMsg As String,
                                 ByVal PI_Jogai As List(Of gtypFK11JogaiMeisai), ByVal PI_JMeiSeq As Integer, ByVal PI_UriDataNo As Integer,
                                 ByVal PI_LotRen As Integer) As Integer
        ' As in the order overload, dataNo = 0 leaves only the PI_Jogai pairs to exclude rows.
        Return CalcZan(False, PI_SoukoCd, PI_HinCd, "", "", PO_JyuZanSur, PO_JyuZanJur, PO_ErrMsg,
                       0, PI_JMeiSeq, PI_Jogai, PI_UriDataNo, PI_LotRen)
    End Function

#End Region

    ''' <summary>発注残（isHtu = True：D22/D23/D31）と受注残（False：D07/D08）の共通の集計</summary>
    Private Function CalcZan(ByVal isHtu As Boolean, ByVal soukoCd As String, ByVal hinCd As String,
                             ByVal noukiYmd As String, ByVal jissekiYmd As String,
                             ByRef PO_ZanSur As Decimal, ByRef PO_ZanJur As Decimal, ByRef PO_ErrMsg As String,
                             ByVal dataNo As Integer, ByVal meiSeq As Integer, ByVal jogai As List(Of gtypFK11JogaiMeisai),
                             ByVal jissekiDataNo As Integer, ByVal lotRen As Integer) As Integer
        ' Exception messages carry the public function name, since callers never see CalcZan.
        Dim procName As String = If(isHtu, "GetHtuZanSur", "GetJyuZanSur")
        PO_ErrMsg = ""
        PO_ZanSur = 0D
        PO_ZanJur = 0D
        Try
            ' 表と列：明細（B）と実績（J）
            Dim bdTbl As String = If(isHtu, "D22_HTU_BD", "D07_JYU_BD")
            Dim noCol As String = If(isHtu, "HDATA_NO", "JDATA_NO")
            Dim seqCol As String = If(isHtu, "HMEI_SEQ", "JMEI_SEQ")
            Dim flCol As String = If(isHtu, "NYUUKA_FL", "SYUKKA_FL")
            Dim jTbl As String = If(isHtu, "D23_HTU_NYUUKA", "D08_JYU_SYUKKA")
            Dim jDataCol As String = If(isHtu, "SIR_DATA_NO", "URI_DATA_NO")
            Dim jSur As String = If(isHtu, "SIR_SUR", "URI_SUR")
            Dim jJur As String = If(isHtu, "SIR_JUR", "URI_JUR")
            ' Rows whose flag equals this "all" value are fully received or shipped and drop out;
            ' a NULL flag counts as 0 through ISNULL, so such rows stay open.
            Dim allFl As Integer = If(isHtu, CInt(FKDef.genmNyuukaFl.All), CInt(FKDef.genmSyukkaFl.All))

            Dim prms As New List(Of SqlParameter) From {
                P("@KAISYA_CD", FK01.gstrKaiCd), P("@SOUKO_CD", Trim(soukoCd)), P("@HIN_CD", Trim(hinCd)), P("@ALL_FL", allFl)}
            Dim sql As New StringBuilder
            ' Each detail line contributes its quantity minus the actuals recorded for it, and 0
            ' through ISNULL when it has none. Example: ordered 10, received 4 and 3 on two slips
            ' gives 10 - 7 = 3.
            sql.AppendLine("SELECT ISNULL(SUM(B.SUR - ISNULL(J.SUMI_SUR, 0)), 0) AS ZAN_SUR, ")
            sql.AppendLine(" ISNULL(SUM(B.JUR - ISNULL(J.SUMI_JUR, 0)), 0) AS ZAN_JUR ")
            sql.AppendLine("FROM " & bdTbl & " AS B ")
            ' 実績（入荷／出荷）は明細ごとに合計してから結ぶ
            sql.AppendLine("LEFT JOIN (SELECT J1." & noCol & ", J1." & seqCol & ", SUM(J1." & jSur & ") AS SUMI_SUR, SUM(J1." & jJur & ") AS SUMI_JUR ")
            sql.AppendLine(" FROM " & jTbl & " AS J1 ")
            ' Order side only: receipts whose purchase slip is dated after jissekiYmd are not
            ' subtracted, so those quantities still count as outstanding.
            If isHtu AndAlso Trim(jissekiYmd) <> "" Then
                sql.AppendLine(" INNER JOIN D31_SIR_HD AS D31 ON D31.KAISYA_CD = J1.KAISYA_CD AND D31.DATA_NO = J1.SIR_DATA_NO AND D31.DEN_YMD <= @JISSEKI_YMD ")
                prms.Add(P("@JISSEKI_YMD", Trim(jissekiYmd)))
            End If
            sql.AppendLine(" WHERE J1.KAISYA_CD = @KAISYA_CD ")
            ' Leaves out the actuals of the purchase or sales slip being edited, so its quantities
            ' are not subtracted from the balance.
            If jissekiDataNo <> 0 Then
                sql.AppendLine(" AND J1." & jDataCol & " <> @JISSEKI_DATA_NO ")
                prms.Add(P("@JISSEKI_DATA_NO", jissekiDataNo))
            End If
            ' Grouping by document number and line gives at most one J row per detail line, so the
            ' LEFT JOIN does not multiply B rows.
            sql.AppendLine(" GROUP BY J1." & noCol & ", J1." & seqCol & ") AS J ")
            sql.AppendLine(" ON J." & noCol & " = B." & noCol & " AND J." & seqCol & " = B." & seqCol & " ")
            sql.AppendLine("WHERE B.KAISYA_CD = @KAISYA_CD AND B.SOUKO_CD = @SOUKO_CD AND B.HIN_CD = @HIN_CD ")
            sql.AppendLine(" AND ISNULL(B." & flCol & ", 0) <> @ALL_FL ")
            ' Due-date filter, order side only: lines due on or before noukiYmd.
            If isHtu AndAlso Trim(noukiYmd) <> "" Then
                sql.AppendLine(" AND B.NOUKI_YMD <= @NOUKI_YMD ")
                prms.Add(P("@NOUKI_YMD", Trim(noukiYmd)))
            End If
            If lotRen <> 0 Then
                sql.AppendLine(" AND B.LOT_RENBAN = @LOT_RENBAN ")
                prms.Add(P("@LOT_RENBAN", lotRen))
            End If
            ' With meiSeq ≠ 0 only that one line of document dataNo is excluded; with meiSeq = 0
            ' every line of that document is. @DATA_NO is added after the branch because both
            ' texts use it.
            If dataNo <> 0 Then
                If meiSeq <> 0 Then
                    sql.AppendLine(" AND NOT (B." & noCol & " = @DATA_NO AND B." & seqCol & " = @MEI_SEQ) ")
                    prms.Add(P("@MEI_SEQ", meiSeq))
                Else
                    sql.AppendLine(" AND B." & noCol & " <> @DATA_NO ")
                End If
                prms.Add(P("@DATA_NO", dataNo))
            End If
            ' Each pair gets numbered parameter names (@JOGAI_NO0, @JOGAI_SEQ0, and so on), so any
            ' number of pairs can be bound; an empty list adds nothing.
            If jogai IsNot Nothing Then
                For i As Integer = 0 To jogai.Count - 1
                    sql.AppendLine(" AND NOT (B." & noCol & " = @JOGAI_NO" & i & " AND B." & seqCol & " = @JOGAI_SEQ" & i & ") ")
                    prms.Add(P("@JOGAI_NO" & i, jogai(i).DATA_NO))
                    prms.Add(P("@JOGAI_SEQ" & i, jogai(i).MEI_SEQ))
                Next
            End If

            Dim ds As New DataSet
            Dim rtn As Com01Def.Com01Err = FK01.gcnnMain.ExecuteAdapter(sql.ToString, ds, "ZAN", prms.ToArray)
            If rtn <> Com01Def.Com01Err.Ok AndAlso rtn <> Com01Def.Com01Err.Inv Then
                PO_ErrMsg = If(isHtu, "発注残数の読み込みに失敗しました。", "受注残数の読み込みに失敗しました。")
                Return -255
            End If
            ' Inv leaves both balances at zero.
            If rtn = Com01Def.Com01Err.Ok Then
                PO_ZanSur = Dec(ds.Tables("ZAN").Rows(0)("ZAN_SUR"))
                PO_ZanJur = Dec(ds.Tables("ZAN").Rows(0)("ZAN_JUR"))
            End If
            Return 0
        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & C_MODULE_NAME & vbCrLf & procName
            Return -255
        End Try
    End Function

    ''' <summary>
    ''' Turns Nothing into DBNull.Value so the parameter is sent as SQL NULL.
    ''' </summary>
    Private Function P(ByVal name As String, ByVal value As Object) As SqlParameter
        Return New SqlParameter(name, If(value, CObj(DBNull.Value)))
    End Function

    ''' <summary>
    ''' NULL columns become 0, so the aggregates and master amounts never fail on a missing value;
    ''' other values go through CDec and may still throw, which every caller catches.
    ''' </summary>
    Private Function Dec(ByVal v As Object) As Decimal
        If v Is Nothing OrElse IsDBNull(v) Then Return 0D
        Return CDec(v)
    End Function

End Module
