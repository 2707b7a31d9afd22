' Builds and runs the sales detail query and saves and restores named conditions. Joken holds
' every filter and layout setting, the screens read and write the shared m_Joken, and
' SetDefaultJoken, SetUserJoken and the detail dialog replace or fill it. GetData turns m_Joken
' into a single parameterized SELECT. In it, m_Keys maps each sort level's display name to the
' code and name expressions returned as KEYn_CD and KEYn_NM and used in ORDER BY, and JokenWriter
' appends an AND clause only for values that are not empty. SaveUserJoken and SetUserJoken store
' and restore a Joken in C15_UNYO by reflecting over its public fields, one row per field or array
' element, so a new public field is saved and loaded without extra code.
Imports System.Data.SqlClient

''' <summary>
''' 売上明細表（LU01）の条件と抽出。部品に無かったため、同じ系列の明細表（受注明細表 LU06、仕入明細表 LS03）
''' の抜粋条件を売上（D11_URI_HD/D12_URI_BD）に当てて、詳細設定（FRM_LU01_002）のコントロールが持つ条件だけで書いたもの。
''' 値はすべてパラメータで渡す。
''' </summary>
Module MDL_LU01_001

    ''' <summary>取引区分（H.GENKAKE_FL：掛売=1、現金=2、前受金相殺=3）</summary>
    Public Enum enmJokenTorihiki As Integer
        ''' <summary>
        ''' GetData compares the integer value directly with H.GENKAKE_FL, and All (0) adds no
        ''' condition.
        ''' </summary>
        All = 0
        Kake = 1
        Cash = 2
        Mae = 3
    End Enum

    ''' <summary>並べ替えキー：表示名、コードの式、名前の式、日付か</summary>
    Private ReadOnly m_Keys(,) As String = {
        {"得意先", "H.TOKSK_CD", "TK.TOKSK_RM", "0"},
        {"商品", "B.HIN_CD", "B.HIN_NM1", "0"},
        {"担当者", "H.TAN_CD", "TN.TAN_RM", "0"},
        {"売上日", "H.DEN_YMD", "H.DEN_YMD", "1"},
        {"売上No", "H.DEN_NO", "H.DEN_NO", "0"},
        {"部課", "H.BUKA_CD", "BK.BUKA_RM", "0"},
        {"事業所", "H.JIGYOU_CD", "JG.JIGYOU_RM", "0"}}

    ''' <summary>一覧の列：見出し、列名、幅、種類（0 = 文字、1 = 日付、2 = 数量、3 = 単価、4 = 金額）</summary>
    Public ReadOnly m_Cols(,) As String = {
        {"売上日", "DEN_YMD", "80", "1"},
        {"売上No", "DEN_NO", "70", "0"},
        {"得意先", "TOKSK_CD", "90", "0"},
        {"得意先略名", "TOKSK_RM", "130", "0"},
        {"担当者", "TAN_RM", "80", "0"},
        {"伝区", "DENKU_RM", "70", "0"},
        {"商品", "HIN_CD", "90", "0"},
        {"品名", "HIN_NM1", "150", "0"},
        {"数量", "SUR", "70", "2"},
        {"単位", "TANI_NM", "40", "0"},
        {"単価", "TANKA", "80", "3"},
        {"金額", "KIN", "90", "4"},
        {"消費税", "ZEI", "80", "4"},
        {"LotNo", "LOT_NO", "80", "0"},
        {"備考", "BIKOU", "120", "0"}}

    ''' <summary>抽出条件（詳細設定の各タブと、メイン画面の売上日・得意先）</summary>
    Public Class Joken
        ''' <summary>
        ''' Every public field is saved and loaded by name through reflection, so renaming a field
        ''' strands the rows saved under the old name; each field's type must also be one that
        ''' JokenValue can convert back from text.
        ''' </summary>
        Public JokenNm As String = ""
        ''' <summary>並べ替え１～３の表示名（m_Keys の表示名）</summary>
        Public Key(3) As String
        ''' <summary>0 = 総合計、1～3 = 並べ替え１～３の合計表示</summary>
        Public GokeiOn(3) As Boolean
        ''' <summary>
        ''' ZeiSyutuHou is the tax output combo's index, and GetData compares it with
        ''' FKDef.genmZeiSansyutu.Gyou.
        ''' </summary>
        Public ZeiKomi As Boolean
        Public ZeiSyutuHou As Integer
        Public MeisaiMemo As Boolean
        ''' <summary>
        ''' With both KesiZan and KesiAll True (the default), or both False, no settlement filter is
        ''' added. KesiAll alone keeps lines whose remaining amount is 0, and KesiZan alone keeps
        ''' lines whose remaining amount is not 0.
        ''' </summary>
        Public KesiZan As Boolean = True
        Public KesiAll As Boolean = True
        Public DenYmdFr As String = ""
        Public DenYmdTo As String = ""
        '基本情報
        Public DenNoFr As String = ""
        Public DenNoTo As String = ""
        ''' <summary>
        ''' KeijoOn/KeijoOff, GaikokuFl_Uti/GaikokuFl_Soto and LotFl_Normal/LotFl_Lot work as pairs:
        ''' both True or both False add no filter, and only one True filters to that side.
        ''' </summary>
        Public KeijoOn As Boolean = True
        Public KeijoOff As Boolean = True
        Public JigyouCd As String = ""
        Public BukaCd As String = ""
        Public TanCd As String = ""
        Public TokskCd As String = ""
        Public NounyuCd As String = ""
        Public SimeYmd As String = ""
        Public Gotantou_Like As String = ""
        Public TokskTno_Like As String = ""
        Public Kenmei_Like As String = ""
        Public Tekiyou_Like As String = ""
        Public Memo_Like As String = ""
        Public ShipVia_Like As String = ""
        Public VesselName_Like As String = ""
        Public TikuCd As String = ""
        Public TukaCd As String = ""
        ''' <summary>
        ''' Numeric bounds are Decimal?, and Nothing means no bound; they are saved as "" and read
        ''' back as Nothing.
        ''' </summary>
        Public RateFr As Decimal? = Nothing
        Public RateTo As Decimal? = Nothing
        Public Torihiki As enmJokenTorihiki = enmJokenTorihiki.All
        Public InpmanCd As String = ""
        Public ChgYmdFr As String = ""
        Public ChgYmdTo As String = ""
        '明細情報
        Public JyuNoFr As String = ""
        Public JyuNoTo As String = ""
        Public DenkuCd As String = ""
        Public SoukoCd As String = ""
        Public HinCdFr As String = ""
        Public HinCdTo As String = ""
        Public Hinmei_Like As String = ""
        Public HinNm2_Like As String = ""
        Public HinSyuCd As String = ""
        Public IriSurFr, IriSurTo, CaseSurFr, CaseSurTo, JurFr, JurTo, SurFr, SurTo As Decimal?
        Public TankaFr, TankaTo, KinFr, KinTo, GaiTankaFr, GaiTankaTo, GaiKinFr, GaiKinTo As Decimal?
        Public LotNoFr As String = ""
        Public LotNoTo As String = ""
        Public LotRenbanFr As String = ""
        Public LotRenbanTo As String = ""
        Public SellByYmdFr As String = ""
        Public SellByYmdTo As String = ""
        Public SirskCd As String = ""
        Public Bikou_Like As String = ""
        ''' <summary>"" = 全て、"1" = あり、"0" = なし</summary>
        Public Mark As String = ""
        'その他（マスタ条件）
        Public TokskKbn(5) As String
        Public TokskBnrCd(5) As String
        Public TokskSime As String = ""
        Public TokJigyouCd As String = ""
        Public TokBukaCd As String = ""
        Public TokTanCd As String = ""
        Public NyukinGrpKbn As String = ""
        Public GaikokuFl_Uti As Boolean = True
        Public GaikokuFl_Soto As Boolean = True
        Public LotFl_Normal As Boolean = True
        Public LotFl_Lot As Boolean = True
        Public HinKbn(5) As String
        Public HinBnrCd(6) As String
        '帳票設定
        Public KaiPage As Boolean

        ''' <summary>
        ''' New array elements start as Nothing, and this loop sets each of them to "". The single 0
        ''' to 6 loop covers Key (0 to 3), the three arrays with indexes 0 to 5, and HinBnrCd (0 to
        ''' 6).
        ''' </summary>
        Public Sub New()
            For i As Integer = 0 To 6
                If i <= 3 Then Key(i) = ""
                If i <= 5 Then
                    TokskKbn(i) = ""
                    TokskBnrCd(i) = ""
                    HinKbn(i) = ""
                End If
                HinBnrCd(i) = ""
            Next
        End Sub
    End Class

    ''' <summary>並べ替えコンボに m_Keys の表示名を入れる（先頭は空）</summary>
    Public Sub SetSortCombo(ByVal ParamArray PI_Cbo() As Ctl_GcColorCombo)
        ' Each combo gets a blank first item, meaning no key, followed by the m_Keys display names
        ' in table order, each used as both text and value.
        For Each cbo As Ctl_GcColorCombo In PI_Cbo
            cbo.Items.Clear()
            cbo.AddList("", "")
            For i As Integer = 0 To m_Keys.GetLength(0) - 1
                cbo.AddList(m_Keys(i, 0), m_Keys(i, 0))
            Next
        Next
    End Sub

    ''' <summary>既定の条件名の並べ替えと合計表示。売上日・得意先の条件は引き継ぐ。</summary>
    Public Sub SetDefaultJoken(ByVal PI_JokenNm As String)
        ' The previous object is kept only to carry over the date range; every other field,
        ' including the customer code, returns to the Joken defaults.
        Dim old As Joken = m_Joken
        m_Joken = New Joken
        m_Joken.JokenNm = PI_JokenNm
        If old IsNot Nothing Then
            m_Joken.DenYmdFr = old.DenYmdFr
            m_Joken.DenYmdTo = old.DenYmdTo
        End If
        ' Any name other than the three constants falls into Case Else and sorts by customer,
        ' sales date and sales number.
        Select Case PI_JokenNm
            Case C_DEFAULT_JOKEN_HIN
                m_Joken.Key(1) = "商品" : m_Joken.Key(2) = "売上日" : m_Joken.Key(3) = "売上No"
            Case C_DEFAULT_JOKEN_TAN
                m_Joken.Key(1) = "担当者" : m_Joken.Key(2) = "得意先" : m_Joken.Key(3) = "売上日"
                m_Joken.GokeiOn(2) = True
            Case C_DEFAULT_JOKEN_DAY
                ' Key(3) stays "" here, so only two sort levels are used.
                m_Joken.Key(1) = "売上日" : m_Joken.Key(2) = "売上No"
            Case Else
                m_Joken.Key(1) = "得意先" : m_Joken.Key(2) = "売上日" : m_Joken.Key(3) = "売上No"
        End Select
        ' The grand total and level-1 totals are on for every default; level 2 is on only for
        ' C_DEFAULT_JOKEN_TAN, and level 3 never is.
        m_Joken.GokeiOn(0) = True
        m_Joken.GokeiOn(1) = True
    End Sub

    ''' <summary>並べ替え PI_Lvl のキー（コード・名前の列名 KEYn_CD / KEYn_NM）を使うか、日付か</summary>
    Public Function KeyIndex(ByVal PI_Lvl As Integer) As Integer
        ' Performs a linear search by display name and returns the m_Keys row, or -1 when the
        ' level is blank or unknown; m_Joken must not be Nothing.
        For i As Integer = 0 To m_Keys.GetLength(0) - 1
            If m_Keys(i, 0) = m_Joken.Key(PI_Lvl) Then Return i
        Next
        Return -1
    End Function

    Public Function KeyIsDate(ByVal PI_Lvl As Integer) As Boolean
        Dim i As Integer = KeyIndex(PI_Lvl)
        ' In m_Keys, only 売上日 carries the date flag.
        Return i >= 0 AndAlso m_Keys(i, 3) = "1"
    End Function

    ''' <summary>条件で売上明細を抽出する（PO_ds.Tables(0)）。0 = 正常、-1 = 異常（PO_ErrMsg）</summary>
    Public Function GetData(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim prms As New List(Of SqlParameter)
        Dim sb As New Text.StringBuilder
        ' @KAI is added first, so JokenWriter's generated names start at @P1: the first filter
        ' clause gets @P1, the next @P2, and so on.
        prms.Add(New SqlParameter("@KAI", gstrKaiCd))

        sb.AppendLine("SELECT H.DEN_YMD, H.DEN_NO, H.TOKSK_CD, TK.TOKSK_RM, TN.TAN_RM, DN.DENKU_RM, B.HIN_CD, B.HIN_NM1,")
        sb.AppendLine(" B.SUR, B.TANI_NM, B.TANKA, B.KIN, B.ZEI, B.LOT_NO, B.BIKOU")
        ' The sort keys come first in ORDER BY, followed by date, number, line and sequence, so
        ' rows inside a key group stay in document order. For example, keys 得意先 and 売上日 give
        ' H.TOKSK_CD, H.DEN_YMD, H.DEN_YMD, H.DEN_NO, B.LINE_NO, B.MEI_SEQ.
        Dim order As New List(Of String)
        For lvl As Integer = 1 To 3
            Dim i As Integer = KeyIndex(lvl)
            If i < 0 Then
                ' Unused levels still return empty KEYn_CD and KEYn_NM columns, so the result
                ' always has the same columns for ShowList.
                sb.AppendLine(", '' AS KEY" & lvl & "_CD, '' AS KEY" & lvl & "_NM")
            Else
                ' The expressions come from the fixed m_Keys table, looked up by the saved display
                ' name, so a saved key name never enters the SQL text itself.
                sb.AppendLine(", " & m_Keys(i, 1) & " AS KEY" & lvl & "_CD, " & m_Keys(i, 2) & " AS KEY" & lvl & "_NM")
                order.Add(m_Keys(i, 1))
            End If
        Next
        order.Add("H.DEN_YMD") : order.Add("H.DEN_NO") : order.Add("B.LINE_NO") : order.Add("B.MEI_SEQ")

        sb.AppendLine("FROM D11_URI_HD AS H")
        sb.AppendLine("INNER JOIN D12_URI_BD AS B ON B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = H.KAISYA_CD")
        ' TK and DN are inner joins, so a line whose customer or DENKU_CD has no master row is not
        ' listed; the other joins are left joins and return NULL names instead.
        sb.AppendLine("INNER JOIN M32_TOKSK AS TK ON TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = H.KAISYA_CD")
        sb.AppendLine("INNER JOIN C06_DENKU AS DN ON DN.DENKU_CD = B.DENKU_CD AND DN.KAISYA_CD = H.KAISYA_CD")
        sb.AppendLine("LEFT JOIN M29_TANTO AS TN ON TN.TAN_CD = H.TAN_CD AND TN.KAISYA_CD = H.KAISYA_CD")
        ' TOKTN is the M29_TANTO row for the customer's EIG_TNT_CD, joined so that TokBukaCd can
        ' filter on its BUKA_CD.
        sb.AppendLine("LEFT JOIN M29_TANTO AS TOKTN ON TOKTN.TAN_CD = TK.EIG_TNT_CD AND TOKTN.KAISYA_CD = H.KAISYA_CD")
        sb.AppendLine("LEFT JOIN M28_BUKA AS BK ON BK.BUKA_CD = H.BUKA_CD AND BK.KAISYA_CD = H.KAISYA_CD")
        sb.AppendLine("LEFT JOIN M20_JIGYOUSYO AS JG ON JG.JIGYOU_CD = H.JIGYOU_CD AND JG.KAISYA_CD = H.KAISYA_CD")
        sb.AppendLine("LEFT JOIN M52_HIN AS HN ON HN.HIN_CD = B.HIN_CD AND HN.KAISYA_CD = H.KAISYA_CD")
        ' useKesi is True only when exactly one of KesiAll and KesiZan is set; both the KS join
        ' and the remaining-amount filter depend on it.
        Dim useKesi As Boolean = Not (m_Joken.KesiAll AndAlso m_Joken.KesiZan) AndAlso (m_Joken.KesiAll OrElse m_Joken.KesiZan)
        If useKesi Then
            '消込額（明細ごと）
            sb.AppendLine("LEFT JOIN (SELECT DATA_NO, MEI_SEQ, SUM(KESI_KIN) AS KESI_KIN FROM D16_URI_KESI WHERE KAISYA_CD = @KAI GROUP BY DATA_NO, MEI_SEQ) AS KS")
            sb.AppendLine(" ON KS.DATA_NO = B.DATA_NO AND KS.MEI_SEQ = B.MEI_SEQ")
        End If
        ' Lines with DENKU_CD 590 never appear, whatever the conditions.
        sb.AppendLine("WHERE H.KAISYA_CD = @KAI AND B.DENKU_CD <> '590'")

        Dim w As New JokenWriter(sb, prms)
        With m_Joken
            ' DENKU_CD 591 lines are kept only when MeisaiMemo is set.
            If Not .MeisaiMemo Then sb.AppendLine(" AND B.DENKU_CD <> '591'")
            '税込み：消費税の伝区も出す（行ごとの税出力では税額の無い税行を出さない）
            If Not .ZeiKomi Then
                sb.AppendLine(" AND NOT DN.ZEIDEN_FL = 1")
            ElseIf .ZeiSyutuHou = FKDef.genmZeiSansyutu.Gyou Then
                sb.AppendLine(" AND NOT (DN.ZEIDEN_FL = 1 AND B.ZEIOFF = 0 AND B.ZEI = 0)")
            End If
            If useKesi Then
                '未消込額 = 税抜額＋一括税（税込み処理の伝票は金額）－ 消込額
                Dim mikesi As String = "(CASE H.TAX_PROC_FL WHEN 2 THEN B.KIN ELSE B.ZEIOFF + B.IKKATUZEI END - COALESCE(KS.KESI_KIN, 0))"
                sb.AppendLine(If(.KesiAll, " AND " & mikesi & " = 0", " AND " & mikesi & " <> 0"))
            End If
            ' When only KeijoOn is set, the filter is KEIJO_FL = 1; when only KeijoOff is set, it
            ' is 0.
            If .KeijoOn <> .KeijoOff Then w.Eq("H.KEIJO_FL", If(.KeijoOn, 1, 0))
            w.Range("H.DEN_YMD", .DenYmdFr, .DenYmdTo)
            ' DenNo text goes through IntOrNothing, so H.DEN_NO is compared as a number;
            ' non-numeric text makes CInt throw, and GetData has no handler of its own.
            w.Range("H.DEN_NO", IntOrNothing(.DenNoFr), IntOrNothing(.DenNoTo))
            ' JyuNo bounds stay strings, unlike DenNo.
            w.Range("H.JYU_NO", .JyuNoFr, .JyuNoTo)
            w.Eq("H.JIGYOU_CD", .JigyouCd)
            w.Eq("H.BUKA_CD", .BukaCd)
            w.Eq("H.TAN_CD", .TanCd)
            w.Eq("H.TOKSK_CD", .TokskCd)
            w.Eq("H.NOUNYU_CD", .NounyuCd)
            w.Eq("H.SIME_YMD", Com06_DDto99(.SimeYmd))
            w.Like(.Gotantou_Like, "H.GOTANTOU")
            w.Like(.TokskTno_Like, "H.TOKSK_TNO")
            w.Like(.Kenmei_Like, "H.KENMEI")
            ' The condition matches when either TEKI_NM1 or TEKI_NM2 contains the text.
            w.Like(.Tekiyou_Like, "H.TEKI_NM1", "H.TEKI_NM2")
            w.Like(.Memo_Like, "H.MEMO")
            w.Like(.ShipVia_Like, "H.SHIP_VIA")
            w.Like(.VesselName_Like, "H.VESSEL_NAME")
            w.Eq("H.TIKU_CD", .TikuCd)
            w.Eq("H.TUKA_CD", .TukaCd)
            w.Range("H.RATE", .RateFr, .RateTo)
            ' For example, Cash gives H.GENKAKE_FL = 2.
            If .Torihiki <> enmJokenTorihiki.All Then w.Eq("H.GENKAKE_FL", CInt(.Torihiki))
            w.Eq("H.INPMAN", .InpmanCd)
            ' CHG_YMD is compared as a DateTime: the From test is >= midnight of that day and the
            ' To test is < midnight of the next day, so the whole To day is included even when the
            ' column holds a time. ParseExact throws on text that is not yyyyMMdd.
            If .ChgYmdFr <> "" Then w.Op("H.CHG_YMD", ">=", Date.ParseExact(.ChgYmdFr, "yyyyMMdd", Nothing))
            If .ChgYmdTo <> "" Then w.Op("H.CHG_YMD", "<", Date.ParseExact(.ChgYmdTo, "yyyyMMdd", Nothing).AddDays(1))

            w.Eq("B.DENKU_CD", .DenkuCd)
            w.Eq("B.SOUKO_CD", .SoukoCd)
            w.Range("B.HIN_CD", .HinCdFr, .HinCdTo)
            w.Like(.Hinmei_Like, "B.HIN_NM1")
            w.Like(.HinNm2_Like, "B.KIKAKU")
            w.Eq("B.HIN_SYU_CD", .HinSyuCd)
            w.Range("B.IRI_SUR", .IriSurFr, .IriSurTo)
            w.Range("B.CASE_SUR", .CaseSurFr, .CaseSurTo)
            w.Range("B.JUR", .JurFr, .JurTo)
            w.Range("B.SUR", .SurFr, .SurTo)
            w.Range("B.TANKA", .TankaFr, .TankaTo)
            w.Range("B.KIN", .KinFr, .KinTo)
            w.Range("B.GAI_TANKA", .GaiTankaFr, .GaiTankaTo)
            w.Range("B.GAI_KIN", .GaiKinFr, .GaiKinTo)
            w.Range("B.LOT_NO", .LotNoFr, .LotNoTo)
            w.Range("B.LOT_RENBAN", IntOrNothing(.LotRenbanFr), IntOrNothing(.LotRenbanTo))
            w.Range("B.SELL_BY_YMD", .SellByYmdFr, .SellByYmdTo)
            '仕入先（売上明細には無いので商品マスタの仕入先）
            w.Eq("HN.SIRSK_CD", .SirskCd)
            w.Like(.Bikou_Like, "B.BIKOU", "B.BIKOU2")
            ' Mark is "1" or "0" here, and CInt turns it into the number compared with B.CHECK_MK.
            If .Mark <> "" Then w.Eq("B.CHECK_MK", CInt(.Mark))

            ' Each element of the index-aligned arrays gives its own equality clause, and blank
            ' elements add nothing.
            For i As Integer = 1 To 5
                w.Eq("TK.TOKSK_KBN" & i, .TokskKbn(i))
                w.Eq("TK.TOKSK_BNR_CD" & i, .TokskBnrCd(i))
                w.Eq("HN.HIN_KBN" & i, .HinKbn(i))
            Next
            For i As Integer = 1 To 6
                w.Eq("HN.HIN_BNR_CD" & i, .HinBnrCd(i))
            Next
            ' The value "00" is compared as "0", and an empty TokskSime adds no clause.
            If .TokskSime = "00" Then w.Eq("TK.SIME_YMD1", "0") Else w.Eq("TK.SIME_YMD1", .TokskSime)
            w.Eq("TK.JIGYOU_CD", .TokJigyouCd)
            w.Eq("TOKTN.BUKA_CD", .TokBukaCd)
            w.Eq("TK.EIG_TNT_CD", .TokTanCd)
            w.Eq("TK.NYUKIN_GRP_KBN", .NyukinGrpKbn)
            ' Only GaikokuFl_Uti set gives GAIKOKU_FL = 0, and only GaikokuFl_Soto set gives 1;
            ' LotFl_Normal and LotFl_Lot map to LOT_FL the same way.
            If .GaikokuFl_Uti <> .GaikokuFl_Soto Then w.Eq("TK.GAIKOKU_FL", If(.GaikokuFl_Uti, 0, 1))
            If .LotFl_Normal <> .LotFl_Lot Then w.Eq("HN.LOT_FL", If(.LotFl_Normal, 0, 1))
        End With
        sb.AppendLine("ORDER BY " & String.Join(", ", order))

        ' A caller may pass Nothing, in which case a new DataSet is created and handed back
        ' through ByRef.
        If PO_ds Is Nothing Then PO_ds = New DataSet
        ' A negative result from ExecuteAdapter is the only failure path, and the message returned
        ' is gcnnMain.ErrorMessage, not the SQL text.
        If gcnnMain.ExecuteAdapter(sb.ToString, PO_ds, "", prms.ToArray) < 0 Then
            PO_ErrMsg = "売上明細の抽出に失敗しました。" & vbCrLf & gcnnMain.ErrorMessage
            Return -1
        End If
        Return 0
    End Function

#Region "ユーザー条件の保存・復元"
    ''' <summary>既定の条件を m_Joken に（JokenListFormBase・詳細設定の条件の読み方の形）</summary>
    Public Function SetDefaultJoken(ByVal PI_JokenNm As String, ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        ' This always returns 0; it has the (name, ByRef message) As Integer shape that
        ' SetJokenSource and LoadDefaultJoken use.
        SetDefaultJoken(PI_JokenNm)
        Return 0
    End Function

    ''' <summary>条件の項目ごとのキー（配列は添え字を付ける）と値</summary>
    Private Iterator Function JokenItems(ByVal PI_Joken As Joken) As IEnumerable(Of KeyValuePair(Of String, Object))
        ' GetFields does not promise any field order, which is harmless because every row is keyed
        ' by name. Array fields yield one key per element; for example, Key yields Key0 to Key3.
        For Each fi As Reflection.FieldInfo In GetType(Joken).GetFields()
            Dim v As Object = fi.GetValue(PI_Joken)
            If fi.FieldType.IsArray Then
                Dim arr As Array = CType(v, Array)
                For i As Integer = 0 To arr.Length - 1
                    Yield New KeyValuePair(Of String, Object)(fi.Name & i, arr.GetValue(i))
                Next
            Else
                Yield New KeyValuePair(Of String, Object)(fi.Name, v)
            End If
        Next
    End Function

    ''' <summary>運用設定に書く値（空・チェックは 1/0・数値は区切りなし）</summary>
    Private Function JokenText(ByVal PI_Val As Object) As String
        ' Nothing, such as an unset Decimal?, is written as "".
        If PI_Val Is Nothing Then Return ""
        If TypeOf PI_Val Is Boolean Then Return If(CBool(PI_Val), "1", "0")
        ' Enums are written as their integer value; for example, enmJokenTorihiki.Mae is written
        ' as "3".
        If TypeOf PI_Val Is [Enum] Then Return CInt(PI_Val).ToString
        ' The invariant culture always writes "." as the decimal point; for example, 1.5 stays
        ' "1.5" on any locale.
        Return Convert.ToString(PI_Val, Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>運用設定の値を条件の項目の型に</summary>
    Private Function JokenValue(ByVal PI_Text As String, ByVal PI_Type As Type) As Object
        ' Nullable types are converted through their underlying type, so Decimal? is handled as
        ' Decimal.
        Dim t As Type = If(Nullable.GetUnderlyingType(PI_Type), PI_Type)
        If t Is GetType(String) Then Return PI_Text
        If t Is GetType(Boolean) Then Return PI_Text = "1"
        ' Empty text gives Nothing for a Nullable field, and the type's default for a non-nullable
        ' one, such as 0 for ZeiSyutuHou or All for Torihiki.
        If PI_Text = "" Then Return If(t Is PI_Type, Activator.CreateInstance(t), Nothing)
        ' The enum text is the integer that JokenText wrote.
        If t.IsEnum Then Return [Enum].ToObject(t, CInt(PI_Text))
        ' The value is parsed with the invariant culture to match how JokenText wrote it.
        Return Convert.ChangeType(PI_Text, t, Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' 条件 PI_Joken を PI_JokenNm の名前で運用設定マスタ（C15_UNYO、この PG の ID）に項目ごとに 1 行ずつ保存する
    ''' （キーは Joken&lt;条件番号&gt;_&lt;項目&gt;）。呼び出し側のトランザクションの中で呼ぶ。0 = 正常、-255 = 異常（PO_ErrMsg）
    ''' </summary>
    Public Function SaveUserJoken(ByRef PI_JokenNm As String, ByRef PI_Joken As Joken, ByRef PO_ErrMsg As String) As Integer
        ' -255 stays the result unless every row has been written.
        Dim intRtn As Integer = -255
        Try
            PO_ErrMsg = ""
            Dim intNo As Integer
            ' A negative return is an error. A return of 15 gets a fresh number from
            ' GetNewJokenNo; any other non-negative return keeps the number from GetJokenNo, and
            ' that number's rows are overwritten.
            Dim intRet As Integer = FK12_Joken.GetJokenNo(PI_JokenNm, intNo, PO_ErrMsg)
            If intRet < 0 Then Exit Try
            If intRet = 15 AndAlso FK12_Joken.GetNewJokenNo(intNo, PO_ErrMsg) < 0 Then Exit Try

            ' The name is set on the object before iterating, so the JokenNm row holds PI_JokenNm.
            PI_Joken.JokenNm = PI_JokenNm
            ' All rows share one server time, used for both TRK_YMD and MNT_YMD.
            Dim strNow As String = gcnnMain.GetSvrTime
            For Each item As KeyValuePair(Of String, Object) In JokenItems(PI_Joken)
                Dim prms() As SqlParameter = {New SqlParameter("@KAI", gstrKaiCd), New SqlParameter("@PG", gstrPgID),
                                              New SqlParameter("@KEY", "Joken" & intNo & "_" & item.Key),
                                              New SqlParameter("@NM", If(item.Key = "JokenNm", "条件名", item.Key)),
                                              New SqlParameter("@VAL", JokenText(item.Value)), New SqlParameter("@YMD", strNow),
                                              New SqlParameter("@INP", gstrInpMan)}
                ' Each item is written as a delete followed by an insert on the same UNYO_KEY,
                ' with TAN_CD always ''. The first failing row stops the loop, and rows written
                ' before it are left to the caller's transaction.
                If gcnnMain.RunSql("DELETE FROM C15_UNYO WHERE KAISYA_CD = @KAI AND PG_ID = @PG AND TAN_CD = '' AND UNYO_KEY = @KEY", 0, prms) <> Com01Def.Com01Err.Ok _
                    OrElse gcnnMain.RunSql("INSERT INTO C15_UNYO (KAISYA_CD, PG_ID, TAN_CD, UNYO_KEY, KEY_NM, UNYO_VAL, TRK_YMD, MNT_YMD, INPMAN)" &
                                           " VALUES (@KAI, @PG, '', @KEY, @NM, @VAL, @YMD, @YMD, @INP)", 0, prms) <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "運用設定マスタの更新に失敗しました。"
                    Exit Try
                End If
            Next
            intRtn = 0
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        End Try
        Return intRtn
    End Function

    ''' <summary>保存した条件 PI_JokenNm を m_Joken に読む。0 = 正常、-255 = 異常（PO_ErrMsg、削除された条件も）</summary>
    Public Function SetUserJoken(ByVal PI_JokenNm As String, ByRef PO_ErrMsg As String) As Integer
        Dim intRtn As Integer = -255
        Try
            PO_ErrMsg = ""
            Dim intNo As Integer
            Dim intRet As Integer = FK12_Joken.GetJokenNo(PI_JokenNm, intNo, PO_ErrMsg)
            If intRet < 0 Then Exit Try
            If intRet = 15 Then
                PO_ErrMsg = "指定した条件は削除されています"
                Exit Try
            End If
            ' Keys carry the prefix Joken<number>_; for example, number 3 gives Joken3_Key1 for
            ' Key(1).
            Dim strHead As String = "Joken" & intNo & "_"
            Dim ds As New DataSet
            If FK12_Joken.ReadUserJoken(strHead, ds, PO_ErrMsg) <> 0 Then Exit Try
            Dim vals As New Dictionary(Of String, String)
            For Each dr As DataRow In ds.Tables(0).Rows
                ' UNYO_KEY is trimmed before it is stored as a lookup key, but values are not
                ' trimmed; if a key appears twice, the last row read wins.
                vals(dr("UNYO_KEY").ToString.Trim) = dr("UNYO_VAL").ToString
            Next

            ' The restored object starts from the Joken defaults, so a field with no saved row
            ' keeps its default value.
            Dim jk As New Joken
            For Each fi As Reflection.FieldInfo In GetType(Joken).GetFields()
                If fi.FieldType.IsArray Then
                    Dim arr As Array = CType(fi.GetValue(jk), Array)
                    For i As Integer = 0 To arr.Length - 1
                        ' Elements are set in place on the array that jk owns, and elements with
                        ' no saved row keep their "" or default value.
                        If vals.ContainsKey(strHead & fi.Name & i) Then arr.SetValue(JokenValue(vals(strHead & fi.Name & i), fi.FieldType.GetElementType()), i)
                    Next
                ElseIf vals.ContainsKey(strHead & fi.Name) Then
                    fi.SetValue(jk, JokenValue(vals(strHead & fi.Name), fi.FieldType))
                End If
            Next
            ' m_Joken is replaced only after every field has converted; a conversion error leaves
            ' the previous m_Joken in place and returns -255.
            m_Joken = jk
            intRtn = 0
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        End Try
        Return intRtn
    End Function
#End Region

    Private Function IntOrNothing(ByVal PI_Val As String) As Object
        ' Blank text gives Nothing, which JokenWriter skips; other text goes through CInt, which
        ' throws on text that is not numeric.
        If Trim(PI_Val) = "" Then Return Nothing
        Return CInt(PI_Val)
    End Function

    ''' <summary>空でない条件だけを AND でつなぎ、値はパラメータにする</summary>
    Private Class JokenWriter
        Private ReadOnly m_sb As Text.StringBuilder
        Private ReadOnly m_prms As List(Of SqlParameter)

        Public Sub New(ByVal PI_Sb As Text.StringBuilder, ByVal PI_Prms As List(Of SqlParameter))
            m_sb = PI_Sb
            m_prms = PI_Prms
        End Sub

        ''' <summary>
        ''' Names follow the list's count, so every call gets a new name as long as parameters are
        ''' only appended.
        ''' </summary>
        Private Function P(ByVal PI_Val As Object) As String
            Dim nm As String = "@P" & m_prms.Count
            m_prms.Add(New SqlParameter(nm, PI_Val))
            Return nm
        End Function

        Private Shared Function IsEmpty(ByVal PI_Val As Object) As Boolean
            ' Only Nothing and blank strings count as empty; a numeric 0 or False is a real value
            ' and still produces a clause.
            Return PI_Val Is Nothing OrElse (TypeOf PI_Val Is String AndAlso Trim(CStr(PI_Val)) = "")
        End Function

        Public Sub Op(ByVal PI_Col As String, ByVal PI_Op As String, ByVal PI_Val As Object)
            If IsEmpty(PI_Val) Then Exit Sub
            ' The column and operator go into the SQL text as given, and only the value is passed
            ' as a parameter.
            m_sb.AppendLine(" AND " & PI_Col & " " & PI_Op & " " & P(PI_Val))
        End Sub

        Public Sub Eq(ByVal PI_Col As String, ByVal PI_Val As Object)
            Op(PI_Col, "=", PI_Val)
        End Sub

        Public Sub Range(ByVal PI_Col As String, ByVal PI_Fr As Object, ByVal PI_To As Object)
            ' Each bound is checked separately, so a single filled side gives an open-ended range.
            Op(PI_Col, ">=", PI_Fr)
            Op(PI_Col, "<=", PI_To)
        End Sub

        ''' <summary>PI_Cols のどれかに PI_Val を含む（大文字小文字を区別しない）</summary>
        Public Sub [Like](ByVal PI_Val As String, ByVal ParamArray PI_Cols() As String)
            If IsEmpty(PI_Val) Then Exit Sub
            ' The trimmed text is wrapped in % on both sides, and % or _ typed by the user keep
            ' their LIKE meaning. One parameter is shared by all the columns.
            Dim nm As String = P("%" & Trim(PI_Val) & "%")
            Dim ors As New List(Of String)
            For Each c As String In PI_Cols
                ' Applying LOWER to both sides makes the match ignore case whatever the column's
                ' collation.
                ors.Add("LOWER(" & c & ") LIKE LOWER(" & nm & ")")
            Next
            m_sb.AppendLine(" AND (" & String.Join(" OR ", ors) & ")")
        End Sub
    End Class

End Module
