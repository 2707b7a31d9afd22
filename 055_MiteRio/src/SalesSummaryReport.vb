' Builds a sales summary report with one or two grouping keys and one or two date periods, using
' the conditions held in m_Joken. GetData is the entry point. It decides whether quantity-only
' groups are kept, runs GetData_Kikan once per period, merges the two result tables and passes the
' rows to Make_HyojiTbl. GetData_Kikan assembles one SQL statement from fragments that a single
' MakeSql_* routine fills for the chosen ReportType. Make_HyojiTbl walks the rows sorted by key,
' adds them into one display row per key pair and into SubtotalAccumulator values, and writes
' subtotal and grand-total rows through Add_HyojiKeiRow into the table that m_dtNow points at. The
' three functions return 0 on success, or -255 with PO_ErrMsg set.
Option Strict Off
Option Explicit On

Imports System.Text


Module SalesSummaryReport

    ''' <summary>
    ''' Selection conditions read by GetData and the SQL builders. TitleCdFr/TitleCdTo bound the
    ''' first grouping key and TitleCdFr2/TitleCdTo2 bound the second; a bound that is blank after
    ''' Trim adds no condition.
    ''' </summary>
    Public Structure Joken
        '帳票種別
        Public Tyohyo As ReportType
        '品別表示の有無
        Public Hyoji_HinType As Boolean
        '対象期間1
        Public KikanFr As String
        ''' <summary>
        ''' KikanFr/KikanTo bound H.DEN_YMD for period 1 and KikanFr2/KikanTo2 bound it for period
        ''' 2. An empty bound leaves that side of the range open.
        ''' </summary>
        Public KikanTo As String
        Public KikanFr2 As String
        Public KikanTo2 As String
        ''' <summary>
        ''' When True, GetData runs the second-period query and merges it in; otherwise every 2_
        ''' column and index 2 of the accumulators stay zero.
        ''' </summary>
        Public UseKikan2 As Boolean
        '品別番号
        Public HinBnrNo As Integer
        '事業場
        Public JigyouCd As String
        '特分区分
        Public TokskBnrCd As String
        Public HinBnrCd1 As String
        Public BukaCd As String
        '指定タイトル
        Public TitleCdFr As String
        Public TitleNmFr As String
        Public TitleCdTo As String
        Public TitleNmTo As String
        Public TitleCdFr2 As String
        Public TitleNmFr2 As String
        Public TitleCdTo2 As String
        Public TitleNmTo2 As String

        Public Jogai_0 As Boolean
        Public chkKikan2 As Boolean
        Public KaiSheet As Boolean

        ''' <summary>
        ''' Sets the defaults: the first report type, classification number 1, no date or title
        ''' bounds and no period 2. The Title* code fields are set to empty strings because the
        ''' builders call .Trim on them directly, and a Nothing value would throw.
        ''' </summary>
        Public Sub Initialize()
            Tyohyo = ReportType.Seqsk
            Hyoji_HinType = False
            KikanFr = ""
            KikanTo = ""
            KikanFr2 = ""
            KikanTo2 = ""
            UseKikan2 = False
            ' With 1 the classification builders read column HN.HIN_BNR_CD1 and match
            ' M1.HIN_BNR_KBN = '1'.
            HinBnrNo = 1
            ' The business-site code defaults to gstrInpJigyou only when gunyKNSK_INIT_JIGYOU
            ' equals FKDef.genmKnskInitJigyou.LoginJigyou.
            If gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                JigyouCd = gstrInpJigyou
            Else
                ' An empty JigyouCd makes GetData_Kikan add no H.JIGYOU_CD condition.
                JigyouCd = ""
            End If
            TokskBnrCd = ""
            HinBnrCd1 = ""
            BukaCd = ""
            TitleCdFr = ""
            TitleNmFr = ""
            TitleCdTo = ""
            TitleNmTo = ""
            TitleCdFr2 = ""
            TitleNmFr2 = ""
            TitleCdTo2 = ""
            TitleNmTo2 = ""
            chkKikan2 = False
            Jogai_0 = True
            KaiSheet = False
        End Sub
    End Structure

    ''' <summary>
    ''' Per-period running sums, indexed by the KIKAN_NO value 1 or 2 taken from each query row.
    ''' Add_HyojiKeiRow reads only indices 1 and 2.
    ''' </summary>
    Structure SubtotalAccumulator
        Public Uriage() As Decimal              '売上高
        Public Nebiki() As Decimal              '値引高
        Public Henhin() As Decimal              '返品高
        Public Keihi() As Decimal               '経費
        Public JunUri() As Decimal              '純売
        Public Arari() As Decimal               '粗利
        Public UriIgai() As Decimal             '売＿消費税以外
        Public UriageSur() As Decimal           '売上数量
        Public HenhinSur() As Decimal           '返品数量
        Public JunSur() As Decimal              '数量
        ''' <summary>
        ''' Must run before any += on the fields, because the arrays are Nothing until ReDim.
        ''' Calling it again replaces all ten arrays with zeroed ones, which is how Make_HyojiTbl
        ''' resets the subtotal after a key break.
        ''' </summary>
        Sub Initialize()
            ' ReDim(2) gives indices 0 to 2, so period numbers 1 and 2 can index the arrays
            ' directly.
            ReDim Uriage(2)
            ReDim Nebiki(2)
            ReDim Henhin(2)
            ReDim Keihi(2)
            ReDim JunUri(2)
            ReDim Arari(2)
            ReDim UriIgai(2)
            ReDim UriageSur(2)
            ReDim HenhinSur(2)
            ReDim JunSur(2)

            Dim i As Integer
            For i = 0 To 2
                Uriage(i) = 0
                Nebiki(i) = 0
                Henhin(i) = 0
                Keihi(i) = 0
                JunUri(i) = 0
                Arari(i) = 0
                UriIgai(i) = 0
                UriageSur(i) = 0
                HenhinSur(i) = 0
                JunSur(i) = 0
            Next
        End Sub
    End Structure

    ''' <summary>
    ''' Two parallel sets of the same ten totals, one with suffix _1 and one with suffix _2. The
    ''' local variable named Total in Make_HyojiTbl is a SubtotalAccumulator, not this structure.
    ''' </summary>
    Structure Total
        Public TotalUriage_1 As Decimal         '売上金額計
        Public TotalNebiki_1 As Decimal         '値引金額計
        Public TotalJunuri_1 As Decimal         '純売上高計
        Public TotalHenhin_1 As Decimal         '返品計
        Public TotalKeihi_1 As Decimal          '小計
        Public TotalUriagesu_1 As Decimal       '売上数量計
        Public TotalHenhinsu_1 As Decimal       '返品数量計
        Public TotalJunurisu_1 As Decimal       '純売上数量
        Public TotalArari_1 As Decimal          '粗利
        Public TotalGenka_1 As Decimal          '原価

        Public TotalUriage_2 As Decimal         '売上金額計
        Public TotalNebiki_2 As Decimal         '値引金額計
        Public TotalJunuri_2 As Decimal         '純売上高計
        Public TotalHenhin_2 As Decimal         '返品計
        Public TotalKeihi_2 As Decimal          '小計
        Public TotalUriagesu_2 As Decimal       '売上数量計
        Public TotalHenhinsu_2 As Decimal       '返品数量計
        Public TotalJunurisu_2 As Decimal       '純売上数量
        Public TotalArari_2 As Decimal          '粗利
        Public TotalGenka_2 As Decimal          '原価

        ''' <summary>
        ''' Resets all twenty fields, both the _1 set and the _2 set, to zero.
        ''' </summary>
        Public Sub Initialize()

            TotalUriage_1 = 0       '売上金額計
            TotalNebiki_1 = 0       '値引金額計
            TotalJunuri_1 = 0       '純売上高計
            TotalHenhin_1 = 0       '返品計
            TotalKeihi_1 = 0        '小計
            TotalUriagesu_1 = 0     '売上数量計
            TotalHenhinsu_1 = 0     '返品数量計
            TotalJunurisu_1 = 0     '純売上数量
            TotalArari_1 = 0        '粗利
            TotalGenka_1 = 0        '原価

            TotalUriage_2 = 0       '売上金額計
            TotalNebiki_2 = 0       '値引金額計
            TotalJunuri_2 = 0       '純売上高計
            TotalHenhin_2 = 0       '返品計
            TotalKeihi_2 = 0        '小計
            TotalUriagesu_2 = 0     '売上数量計
            TotalHenhinsu_2 = 0     '返品数量計
            TotalJunurisu_2 = 0     '純売上数量
            TotalArari_2 = 0        '粗利
            TotalGenka_2 = 0        '原価
        End Sub
    End Structure

    ''' <summary>
    ''' The order of the members matters. Make_HyojiTbl and Add_HyojiKeiRow test Tyohyo &gt; Tanto
    ''' to pick the two-key reports (TokHin = 5 through TanHin = 11), so a member inserted before or
    ''' after Tanto changes which reports get subtotal rows and per-sheet splitting.
    ''' </summary>
    Public Enum ReportType As Integer
        ''' <summary>
        ''' Starts at 0, and each later member takes the next value, so Tanto is 4.
        ''' </summary>
        Seqsk = 0        '先方→得意先
        Toksk           '得意先
        HinBnr          '品分類
        Hin             '品名
        Tanto           '担当
        TokHin          '得意先→品名
        HinBnrHin       '品分類→品名
        HinLot          '品名→ロット
        TanSeq          '担当→先方
        TanToksk        '担当→得意先
        TanHinBnr       '担当→品分類
        TanHin          '担当→品名
    End Enum

    ''' <summary>
    ''' The display table that rows are currently being added to. Make_HyojiTbl replaces it at each
    ''' sheet break, and Make_HyojiNewRow and Add_HyojiKeiRow both build and append rows against it.
    ''' Because it is module-wide, one report build must finish before another starts.
    ''' </summary>
    Private m_dtNow As DataTable

    ''' <summary>
    ''' Entry point: queries period 1, then optionally period 2, then builds the display tables into
    ''' PO_ds. A cancel clicked on m_frmSyori between steps ends the build with -255 and a message.
    ''' </summary>
    Public Function GetData(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        Dim exSql As New StringBuilder
        ' Any early Exit Try leaves this failure value in place, so only reaching the end yields
        ' 0.
        GetData = -255

        Dim ds As New DataSet

        Try

            PO_ErrMsg = ""
            ' The item-based report types keep groups whose amounts sum to zero as long as their
            ' quantity is not zero; all other types drop groups whose amounts are zero. See the
            ' HAVING clause in GetData_Kikan.
            If m_Joken.Tyohyo = ReportType.Hin OrElse m_Joken.Tyohyo = ReportType.HinBnr OrElse
                m_Joken.Tyohyo = ReportType.HinBnrHin OrElse m_Joken.Tyohyo = ReportType.TanHin OrElse
                m_Joken.Tyohyo = ReportType.TanHinBnr OrElse m_Joken.Tyohyo = ReportType.TokHin OrElse
                m_Joken.Tyohyo = ReportType.HinLot Then
                m_Joken.Hyoji_HinType = True
            Else
                m_Joken.Hyoji_HinType = False
            End If

            '① 集計データの取得
            If GetData_Kikan(1, ds, PO_ErrMsg) < 0 Then Exit Try

            ' Advances the progress count, then DoEvents lets the form process a pending click
            ' before CancelClicked is read.
            m_frmSyori.CountUp(0)
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                ' A cancel counts as a failure: GetData returns -255 with this message.
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            If m_Joken.UseKikan2 Then
                '②-2 集計データの取得
                If GetData_Kikan(2, ds, PO_ErrMsg) < 0 Then Exit Try

                m_frmSyori.CountUp(0)
                Application.DoEvents()
                If m_frmSyori.CancelClicked = True Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If

                ' Relies on the period-1 result being Tables(0) and the period-2 result being
                ' Tables(1). After the merge, the KIKAN_NO column is the only thing that tells the
                ' two periods' rows apart.
                ds.Tables(0).Merge(ds.Tables(1))

            End If

            '② 表示用データへの変換
            If Make_HyojiTbl(ds, PO_ds, PO_ErrMsg) < 0 Then Exit Try

            ' Reached only when both queries and the table build succeeded.
            GetData = 0

        Catch ex As Exception
            ' Frame 0 of a StackTrace created here is this method, so the message ends with the
            ' module's type name and GetData.
            Dim stMyt As StackTrace
            Dim stMyf As StackFrame
            stMyt = New StackTrace
            stMyf = stMyt.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & stMyf.GetMethod.ReflectedType.ToString & vbNewLine & stMyf.GetMethod.Name
        Finally
            ' The working DataSet holding the raw query rows is disposed whatever the outcome.
            ' PO_ds receives only the new tables built by Make_HyojiTbl.
            If ds IsNot Nothing Then
                Try
                    ds.Dispose()
                    ds = Nothing
                Catch ex As Exception
                End Try
            End If
        End Try

    End Function

    ''' <summary>
    ''' Runs one aggregate query for period PI_KikanNo (1 or 2) and adds its result to PO_ds.
    ''' Fragments from the MakeSql_* routine are spliced into a fixed outer and inner SELECT, and
    ''' ExecuteAdapter is given the period number as text as its third argument.
    ''' </summary>
    Private Function GetData_Kikan(ByVal PI_KikanNo As Integer, ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        Dim exSql As New StringBuilder
        GetData_Kikan = -255

        Dim strSql_Item As New StringBuilder
        Dim strSql_JoinDt As New StringBuilder
        Dim strSql_Group As New StringBuilder
        Dim strSql_JoinNm As New StringBuilder
        Dim strSql_NmCol As New StringBuilder
        Dim strSql_Joken As New StringBuilder

        Try

            PO_ErrMsg = ""
            ' Clears the fragment builders before the report-type routine appends to them.
            exSql.Length = 0
            strSql_Item.Length = 0
            strSql_JoinDt.Length = 0
            strSql_Group.Length = 0
            strSql_JoinNm.Length = 0
            strSql_Joken.Length = 0

            ' Exactly one builder runs per report type. Each one sets the key expressions, the
            ' GROUP BY columns, any detail-side join, the name joins, the name columns and the
            ' title-range conditions.
            Select Case m_Joken.Tyohyo

                Case ReportType.Seqsk
                    MakeSql_Seqsk(strSql_Item, strSql_JoinDt, strSql_Group, strSql_JoinNm, strSql_NmCol, strSql_Joken)

                Case ReportType.Toksk
                    MakeSql_Toksk(strSql_Item, strSql_JoinDt, strSql_Group, strSql_JoinNm, strSql_NmCol, strSql_Joken)

                Case ReportType.HinBnr
                    MakeSql_HinBnr(strSql_Item, strSql_JoinDt, strSql_Group, strSql_JoinNm, strSql_NmCol, strSql_Joken)

                Case ReportType.Hin
                    MakeSql_Hin(strSql_Item, strSql_JoinDt, strSql_Group, strSql_JoinNm, strSql_NmCol, strSql_Joken)

                Case ReportType.Tanto
                    MakeSql_Tanto(strSql_Item, strSql_JoinDt, strSql_Group, strSql_JoinNm, strSql_NmCol, strSql_Joken)

                Case ReportType.TokHin
                    MakeSql_TokHin(strSql_Item, strSql_JoinDt, strSql_Group, strSql_JoinNm, strSql_NmCol, strSql_Joken)

                Case ReportType.HinBnrHin
                    MakeSql_HinBnrHin(strSql_Item, strSql_JoinDt, strSql_Group, strSql_JoinNm, strSql_NmCol, strSql_Joken)

                Case ReportType.HinLot
                    MakeSql_HinLot(strSql_Item, strSql_JoinDt, strSql_Group, strSql_JoinNm, strSql_NmCol, strSql_Joken)

                Case ReportType.TanSeq
                    MakeSql_TanSeq(strSql_Item, strSql_JoinDt, strSql_Group, strSql_JoinNm, strSql_NmCol, strSql_Joken)

                Case ReportType.TanToksk
                    MakeSql_TanToksk(strSql_Item, strSql_JoinDt, strSql_Group, strSql_JoinNm, strSql_NmCol, strSql_Joken)

                Case ReportType.TanHinBnr
                    MakeSql_TanHinBnr(strSql_Item, strSql_JoinDt, strSql_Group, strSql_JoinNm, strSql_NmCol, strSql_Joken)

                Case ReportType.TanHin
                    MakeSql_TanHin(strSql_Item, strSql_JoinDt, strSql_Group, strSql_JoinNm, strSql_NmCol, strSql_Joken)

            End Select

            ' The outer query stamps each row with the period number as KIKAN_NO. Make_HyojiTbl
            ' uses that value to choose between the 1_ and 2_ columns.
            exSql.AppendLine("SELECT ")
            exSql.AppendLine(CStr(PI_KikanNo) & " AS KIKAN_NO, ")
            exSql.AppendLine("A.SYUKEI_1, ") '集計項目１
            exSql.AppendLine("A.SYUKEI_2, ") '集計項目２
            ' The name-column fragment's lines end in a comma, so the DENKU_CD line can follow
            ' directly.
            exSql.AppendLine(strSql_NmCol.ToString)
            exSql.AppendLine("A.DENKU_CD, ") '伝区
            ' IsNull turns NULL sums into 0, so the CDec calls in Make_HyojiTbl never see DBNull
            ' in these three columns.
            exSql.AppendLine("IsNull(SUR, 0) AS SUR, ") '数量
            exSql.AppendLine("IsNull(ZEIOFF, 0) AS ZEIOFF, ")
            exSql.AppendLine("IsNull(GEN_ZEIOFF, 0) AS GEN_ZEIOFF  ")

            exSql.AppendLine("FROM ")
            exSql.AppendLine("(SELECT ")
            '集計しないので、グループ化が必要な項目を並べる
            exSql.AppendLine(strSql_Item.ToString)
            exSql.AppendLine(" B.DENKU_CD, ")

            '集計の対象
            exSql.AppendLine(" SUM(B.SUR) AS SUR, ")
            exSql.AppendLine(" SUM(B.ZEIOFF) AS ZEIOFF, ")
            exSql.AppendLine(" SUM(B.GEN_ZEIOFF) AS GEN_ZEIOFF ")

            exSql.AppendLine("FROM ")

            ' Header and body are joined on DATA_NO, with the body limited to the current company.
            ' Detail-side joins such as M52_HIN for classification codes are appended right after
            ' this join.
            exSql.AppendLine(" D11_URI_HD AS H ")
            exSql.AppendLine(" INNER JOIN D12_URI_BD AS B ON B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & SqlText(gstrKaiCd) & "' ")
            exSql.AppendLine(strSql_JoinDt.ToString)

            exSql.AppendLine("WHERE ")
            ' Only headers with KEIJO_FL = 1 are summed.
            exSql.AppendLine(" H.KEIJO_FL = " & CStr(1) & " AND ")

            ' Period 1 uses KikanFr/KikanTo and period 2 uses KikanFr2/KikanTo2. Each non-empty
            ' bound adds one inclusive condition ending in AND.
            If PI_KikanNo = 1 Then
                If m_Joken.KikanFr <> "" Then
                    exSql.AppendLine(" H.DEN_YMD >= '" & SqlText(m_Joken.KikanFr) & "' AND ")
                End If
                If m_Joken.KikanTo <> "" Then
                    exSql.AppendLine(" H.DEN_YMD <= '" & SqlText(m_Joken.KikanTo) & "' AND ")
                End If
            Else
                If m_Joken.KikanFr2 <> "" Then
                    exSql.AppendLine(" H.DEN_YMD >= '" & SqlText(m_Joken.KikanFr2) & "' AND ")
                End If
                If m_Joken.KikanTo2 <> "" Then
                    exSql.AppendLine(" H.DEN_YMD <= '" & SqlText(m_Joken.KikanTo2) & "' AND ")
                End If
            End If

            ' Every condition in the builder's fragment ends with " AND "; the company condition
            ' below closes the chain.
            exSql.AppendLine(strSql_Joken.ToString)

            If m_Joken.JigyouCd <> "" Then
                exSql.AppendLine(" H.JIGYOU_CD = '" & SqlText(m_Joken.JigyouCd) & "' AND ")
            End If
            ' This must stay the last WHERE condition because every condition before it ends with
            ' a dangling AND.
            exSql.AppendLine(" H.KAISYA_CD = '" & SqlText(gstrKaiCd) & "' ")

            ' The GROUP BY lists DENKU_CD first, then the builder's key columns, matching the
            ' non-aggregated columns of the inner SELECT.
            exSql.AppendLine("GROUP BY DENKU_CD, " & strSql_Group.ToString & " ")

            ' Example: a group summing SUR 5, ZEIOFF 0 and GEN_ZEIOFF 0 is kept when Hyoji_HinType
            ' is True and dropped when it is False. A group with all three sums at 0 is dropped in
            ' both cases.
            If m_Joken.Hyoji_HinType = True Then
                exSql.AppendLine("HAVING NOT (SUM(SUR) = 0 AND SUM(ZEIOFF) = 0 AND SUM(GEN_ZEIOFF) = 0) ")
            Else
                exSql.AppendLine("HAVING NOT (SUM(ZEIOFF) = 0 AND SUM(GEN_ZEIOFF) = 0) ")
            End If
            exSql.AppendLine(") AS A ")

            ' The name joins are LEFT JOINs on A.SYUKEI_1/SYUKEI_2, so a code missing from its
            ' master still produces a row, with a blank name.
            exSql.AppendLine(strSql_JoinNm.ToString)

            ' A negative return from ExecuteAdapter is reported with a fixed message, and the
            ' function keeps -255.
            If gcnnMain.ExecuteAdapter(exSql.ToString, PO_ds, CStr(PI_KikanNo)) < 0 Then
                PO_ErrMsg = "データの読み込みに失敗しました"
                Exit Try
            End If

            GetData_Kikan = 0

        Catch ex As Exception
            Dim stMyt As StackTrace
            Dim stMyf As StackFrame
            stMyt = New StackTrace
            stMyf = stMyt.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & stMyf.GetMethod.ReflectedType.ToString & vbNewLine & stMyf.GetMethod.Name
        End Try

    End Function

    'SQL文字列リテラル用に単一引用符を二重化する
    Private Function SqlText(ByVal PI_Value As String) As String
        ' Nothing becomes an empty string, so the concatenated SQL gets an empty literal ''
        ' instead of raising an error.
        If PI_Value Is Nothing Then Return ""
        ' Doubles each single quote so the value stays inside its SQL literal; for example A'B
        ' becomes A''B.
        Return PI_Value.Replace("'", "''")
    End Function

    '先方コードによる並び順
    Private Sub MakeSql_Seqsk(ByRef PO_Col As StringBuilder, ByRef PO_JoinDt As StringBuilder, ByRef PO_Group As StringBuilder,
                              ByRef PO_JoinNm As StringBuilder, ByRef PO_NmCol As StringBuilder, ByRef PO_Joken As StringBuilder)
        ' One-key report: SYUKEI_2 is the constant '', so Make_HyojiTbl produces one display row
        ' per SEQSK_CD.
        PO_Col.AppendLine(" H.SEQSK_CD AS SYUKEI_1, ")
        PO_Col.AppendLine(" '' AS SYUKEI_2, ")
        PO_Group.Append(" H.SEQSK_CD ")
        ' Names for SEQSK_CD codes are looked up in the M32_TOKSK master through TOKSK_CD.
        PO_JoinNm.AppendLine(" LEFT JOIN M32_TOKSK AS M1 ON A.SYUKEI_1 = M1.TOKSK_CD AND M1.KAISYA_CD = '" & SqlText(gstrKaiCd) & "' ")
        ' First and second name parts are joined with a space; a code missing from the master
        ' yields a single space.
        PO_NmCol.AppendLine(" IsNull(M1.TOKSK_NM1, '') + ' ' + IsNull(M1.TOKSK_NM2, '') AS SYUKEI_NM_1, ")
        PO_NmCol.AppendLine(" '' AS SYUKEI_NM_2, ")

        ' A bound made only of spaces counts as empty; otherwise the untrimmed value goes into the
        ' SQL through SqlText.
        If m_Joken.TitleCdFr.Trim <> "" Then
            PO_Joken.Append(" H.SEQSK_CD >= '" & SqlText(m_Joken.TitleCdFr) & "' AND ")
        End If
        If m_Joken.TitleCdTo.Trim <> "" Then
            PO_Joken.Append(" H.SEQSK_CD <= '" & SqlText(m_Joken.TitleCdTo) & "' AND ")
        End If

    End Sub

    '得意先コードによる並び順
    Private Sub MakeSql_Toksk(ByRef PO_Col As StringBuilder, ByRef PO_JoinDt As StringBuilder, ByRef PO_Group As StringBuilder,
                              ByRef PO_JoinNm As StringBuilder, ByRef PO_NmCol As StringBuilder, ByRef PO_Joken As StringBuilder)
        ' Same shape as MakeSql_Seqsk, keyed on H.TOKSK_CD instead.
        PO_Col.AppendLine(" H.TOKSK_CD AS SYUKEI_1, ")
        PO_Col.AppendLine(" '' AS SYUKEI_2, ")
        PO_Group.Append(" H.TOKSK_CD ")
        PO_JoinNm.AppendLine(" LEFT JOIN M32_TOKSK AS M1 ON A.SYUKEI_1 = M1.TOKSK_CD AND M1.KAISYA_CD = '" & SqlText(gstrKaiCd) & "' ")
        PO_NmCol.AppendLine(" IsNull(M1.TOKSK_NM1, '') + ' ' + IsNull(M1.TOKSK_NM2, '') AS SYUKEI_NM_1, ")
        PO_NmCol.AppendLine(" '' AS SYUKEI_NM_2, ")

        If m_Joken.TitleCdFr.Trim <> "" Then
            PO_Joken.Append(" H.TOKSK_CD >= '" & SqlText(m_Joken.TitleCdFr) & "' AND ")
        End If
        If m_Joken.TitleCdTo.Trim <> "" Then
            PO_Joken.Append(" H.TOKSK_CD <= '" & SqlText(m_Joken.TitleCdTo) & "' AND ")
        End If

    End Sub

    'H.品分類コードによる並び順
    Private Sub MakeSql_HinBnr(ByRef PO_Col As StringBuilder, ByRef PO_JoinDt As StringBuilder, ByRef PO_Group As StringBuilder,
                               ByRef PO_JoinNm As StringBuilder, ByRef PO_NmCol As StringBuilder, ByRef PO_Joken As StringBuilder)
        ' HinBnrNo chooses the classification column by suffix; for example 2 gives
        ' HN.HIN_BNR_CD2. IsNull maps items with no classification to ''.
        PO_Col.AppendLine(" IsNull(HN.HIN_BNR_CD" & CStr(m_Joken.HinBnrNo) & ", '') AS SYUKEI_1, ")
        PO_Col.AppendLine(" '' AS SYUKEI_2, ")
        ' Goes into the inner query because the classification code sits on the item master, and
        ' the grouping happens there.
        PO_JoinDt.AppendLine(" LEFT JOIN M52_HIN AS HN ON B.HIN_CD = HN.HIN_CD AND HN.KAISYA_CD = '" & SqlText(gstrKaiCd) & "' ")
        ' Grouping uses the raw column, so all items with a NULL classification form one group,
        ' which is shown with code ''.
        PO_Group.Append(" HN.HIN_BNR_CD" & CStr(m_Joken.HinBnrNo) & " ")
        ' The classification master is matched on both the code and HIN_BNR_KBN equal to the same
        ' HinBnrNo, so names come from the chosen classification level.
        PO_JoinNm.AppendLine(" LEFT JOIN M51_HIN_BNR AS M1 ON A.SYUKEI_1 = M1.HIN_BNR_CD AND M1.HIN_BNR_KBN = '" & CStr(m_Joken.HinBnrNo) & "' AND M1.KAISYA_CD = '" & SqlText(gstrKaiCd) & "'")
        PO_NmCol.AppendLine(" IsNull(M1.HIN_BNR_NM, '') AS SYUKEI_NM_1, ")
        PO_NmCol.AppendLine(" '' AS SYUKEI_NM_2, ")
        If m_Joken.TitleCdFr.Trim <> "" Then
            PO_Joken.Append(" HN.HIN_BNR_CD" & CStr(m_Joken.HinBnrNo) & " >= '" & SqlText(m_Joken.TitleCdFr) & "' AND ")
        End If
        If m_Joken.TitleCdTo.Trim <> "" Then
            PO_Joken.Append(" HN.HIN_BNR_CD" & CStr(m_Joken.HinBnrNo) & " <= '" & SqlText(m_Joken.TitleCdTo) & "' AND ")
        End If

    End Sub

    'M.品Ｃコードによる並び順
    Private Sub MakeSql_Hin(ByRef PO_Col As StringBuilder, ByRef PO_JoinDt As StringBuilder, ByRef PO_Group As StringBuilder,
                            ByRef PO_JoinNm As StringBuilder, ByRef PO_NmCol As StringBuilder, ByRef PO_Joken As StringBuilder)
        ' Keyed on the body's item code; no detail-side join is needed.
        PO_Col.AppendLine(" B.HIN_CD AS SYUKEI_1, ")
        PO_Col.AppendLine(" '' AS SYUKEI_2, ")
        PO_Group.Append(" B.HIN_CD ")
        ' Names combine HIN_NM and HIN_NM2 with a space between them.
        PO_JoinNm.AppendLine(" LEFT JOIN M52_HIN AS M1 ON A.SYUKEI_1 = M1.HIN_CD AND M1.KAISYA_CD = '" & SqlText(gstrKaiCd) & "' ")
        PO_NmCol.AppendLine(" IsNull(M1.HIN_NM, '') + ' ' + IsNull(M1.HIN_NM2, '') AS SYUKEI_NM_1, ")
        PO_NmCol.AppendLine(" '' AS SYUKEI_NM_2, ")
        If m_Joken.TitleCdFr.Trim <> "" Then
            PO_Joken.Append(" B.HIN_CD >= '" & SqlText(m_Joken.TitleCdFr) & "' AND ")
        End If
        If m_Joken.TitleCdTo.Trim <> "" Then
            PO_Joken.Append(" B.HIN_CD <= '" & SqlText(m_Joken.TitleCdTo) & "' AND ")
        End If

    End Sub

    '担当コードによる並び順
    Private Sub MakeSql_Tanto(ByRef PO_Col As StringBuilder, ByRef PO_JoinDt As StringBuilder, ByRef PO_Group As StringBuilder,
                              ByRef PO_JoinNm As StringBuilder, ByRef PO_NmCol As StringBuilder, ByRef PO_Joken As StringBuilder)
        ' Keyed on the header's H.TAN_CD, with names from M29_TANTO.
        PO_Col.AppendLine(" H.TAN_CD AS SYUKEI_1, ")
        PO_Col.AppendLine(" '' AS SYUKEI_2, ")
        PO_Group.Append(" H.TAN_CD ")
        PO_JoinNm.AppendLine(" LEFT JOIN M29_TANTO AS M1 ON A.SYUKEI_1 = M1.TAN_CD AND M1.KAISYA_CD = '" & SqlText(gstrKaiCd) & "' ")
        PO_NmCol.AppendLine(" IsNull(M1.TAN_NM, '') AS SYUKEI_NM_1, ")
        PO_NmCol.AppendLine(" '' AS SYUKEI_NM_2, ")
        If m_Joken.TitleCdFr.Trim <> "" Then
            PO_Joken.Append(" H.TAN_CD >= '" & SqlText(m_Joken.TitleCdFr) & "' AND ")
        End If
        If m_Joken.TitleCdTo.Trim <> "" Then
            PO_Joken.Append(" H.TAN_CD <= '" & SqlText(m_Joken.TitleCdTo) & "' AND ")
        End If

    End Sub

    '得意先品名別
    Private Sub MakeSql_TokHin(ByRef PO_Col As StringBuilder, ByRef PO_JoinDt As StringBuilder, ByRef PO_Group As StringBuilder,
                              ByRef PO_JoinNm As StringBuilder, ByRef PO_NmCol As StringBuilder, ByRef PO_Joken As StringBuilder)
        ' Two-key report: customer first, item second. Make_HyojiTbl adds a subtotal row each time
        ' the customer changes.
        PO_Col.AppendLine(" H.TOKSK_CD AS SYUKEI_1, ")
        PO_Col.AppendLine(" B.HIN_CD AS SYUKEI_2, ")
        PO_Group.Append(" H.TOKSK_CD, B.HIN_CD ")
        PO_JoinNm.AppendLine(" LEFT JOIN M32_TOKSK AS M1 ON A.SYUKEI_1 = M1.TOKSK_CD AND M1.KAISYA_CD = '" & SqlText(gstrKaiCd) & "' ")
        PO_JoinNm.AppendLine(" LEFT JOIN M52_HIN AS M2 ON A.SYUKEI_2 = M2.HIN_CD AND M2.KAISYA_CD = '" & SqlText(gstrKaiCd) & "' ")
        PO_NmCol.AppendLine(" IsNull(M1.TOKSK_NM1, '') + ' ' + IsNull(M1.TOKSK_NM2, '') AS SYUKEI_NM_1, ")
        PO_NmCol.AppendLine(" IsNull(M2.HIN_NM, '') + ' ' + IsNull(M2.HIN_NM2, '') AS SYUKEI_NM_2, ")
        ' TitleCdFr/TitleCdTo bound the first key (customer).
        If m_Joken.TitleCdFr.Trim <> "" Then
            PO_Joken.Append(" H.TOKSK_CD >= '" & SqlText(m_Joken.TitleCdFr) & "' AND ")
        End If
        If m_Joken.TitleCdTo.Trim <> "" Then
            PO_Joken.Append(" H.TOKSK_CD <= '" & SqlText(m_Joken.TitleCdTo) & "' AND ")
        End If
        ' TitleCdFr2/TitleCdTo2 bound the second key (item) with the same blank-skip rule.
        If m_Joken.TitleCdFr2.Trim <> "" Then
            PO_Joken.Append(" B.HIN_CD >= '" & SqlText(m_Joken.TitleCdFr2) & "' AND ")
        End If
        If m_Joken.TitleCdTo2.Trim <> "" Then
            PO_Joken.Append(" B.HIN_CD <= '" & SqlText(m_Joken.TitleCdTo2) & "' AND ")
        End If

    End Sub

    '品分類別品名別
    Private Sub MakeSql_HinBnrHin(ByRef PO_Col As StringBuilder, ByRef PO_JoinDt As StringBuilder, ByRef PO_Group As StringBuilder,
                                  ByRef PO_JoinNm As StringBuilder, ByRef PO_NmCol As StringBuilder, ByRef PO_Joken As StringBuilder)
        ' Two-key report: classification at level HinBnrNo first, item second. Both keys need the
        ' M52_HIN join in the inner query.
        PO_Col.AppendLine(" IsNull(HN.HIN_BNR_CD" & CStr(m_Joken.HinBnrNo) & ", '') AS SYUKEI_1, ")
        PO_Col.AppendLine(" B.HIN_CD AS SYUKEI_2, ")
        PO_JoinDt.AppendLine(" LEFT JOIN M52_HIN AS HN ON B.HIN_CD = HN.HIN_CD AND HN.KAISYA_CD = '" & SqlText(gstrKaiCd) & "' ")
        PO_Group.Append(" HN.HIN_BNR_CD" & CStr(m_Joken.HinBnrNo) & ", B.HIN_CD ")
        ' M1 supplies the classification name for the chosen level and M2 supplies the item name.
        PO_JoinNm.AppendLine(" LEFT JOIN M51_HIN_BNR AS M1 ON A.SYUKEI_1 = M1.HIN_BNR_CD  AND M1.HIN_BNR_KBN = '" & CStr(m_Joken.HinBnrNo) & "' AND M1.KAISYA_CD = '" & SqlText(gstrKaiCd) & "' ")
        PO_JoinNm.AppendLine(" LEFT JOIN M52_HIN AS M2 ON A.SYUKEI_2 = M2.HIN_CD AND M2.KAISYA_CD = '" & SqlText(gstrKaiCd) & "' ")
        PO_NmCol.AppendLine(" IsNull(M1.HIN_BNR_NM, '') AS SYUKEI_NM_1, ")
        PO_NmCol.AppendLine(" IsNull(M2.HIN_NM, '') + ' ' + IsNull(M2.HIN_NM2, '') AS SYUKEI_NM_2, ")
        If m_Joken.TitleCdFr.Trim <> "" Then
            PO_Joken.Append(" HN.HIN_BNR_CD" & CStr(m_Joken.HinBnrNo) & " >= '" & SqlText(m_Joken.TitleCdFr) & "' AND ")
        End If
        If m_Joken.TitleCdTo.Trim <> "" Then
            PO_Joken.Append(" HN.HIN_BNR_CD" & CStr(m_Joken.HinBnrNo) & " <= '" & SqlText(m_Joken.TitleCdTo) & "' AND ")
        End If
        If m_Joken.TitleCdFr2.Trim <> "" Then
            PO_Joken.Append(" B.HIN_CD >= '" & SqlText(m_Joken.TitleCdFr2) & "' AND ")
        End If
        If m_Joken.TitleCdTo2.Trim <> "" Then
            PO_Joken.Append(" B.HIN_CD <= '" & SqlText(m_Joken.TitleCdTo2) & "' AND ")
        End If

    End Sub

    '品名別ロット
    Private Sub MakeSql_HinLot(ByRef PO_Col As StringBuilder, ByRef PO_JoinDt As StringBuilder, ByRef PO_Group As StringBuilder,
                              ByRef PO_JoinNm As StringBuilder, ByRef PO_NmCol As StringBuilder, ByRef PO_Joken As StringBuilder)
        ' Two-key report: item first, B.LOT_NO second. Only the item gets a name; SYUKEI_NM_2 is
        ' ''.
        PO_Col.AppendLine(" B.HIN_CD AS SYUKEI_1, ")
        PO_Col.AppendLine(" B.LOT_NO AS SYUKEI_2, ")
        PO_Group.Append(" B.HIN_CD, B.LOT_NO ")
        PO_JoinNm.AppendLine(" LEFT JOIN M52_HIN AS M1 ON A.SYUKEI_1 = M1.HIN_CD AND M1.KAISYA_CD = '" & SqlText(gstrKaiCd) & "' ")
        PO_NmCol.AppendLine(" IsNull(M1.HIN_NM, '') + ' ' + IsNull(M1.HIN_NM2, '') AS SYUKEI_NM_1, ")
        PO_NmCol.AppendLine(" '' AS SYUKEI_NM_2, ")
        If m_Joken.TitleCdFr.Trim <> "" Then
            PO_Joken.Append(" B.HIN_CD >= '" & SqlText(m_Joken.TitleCdFr) & "' AND ")
        End If
        If m_Joken.TitleCdTo.Trim <> "" Then
            PO_Joken.Append(" B.HIN_CD <= '" & SqlText(m_Joken.TitleCdTo) & "' AND ")
        End If
        If m_Joken.TitleCdFr2.Trim <> "" Then
            ' Here the second bounds filter B.LOT_NO, not an item code.
            PO_Joken.Append(" B.LOT_NO >= '" & SqlText(m_Joken.TitleCdFr2) & "' AND ")
        End If
        If m_Joken.TitleCdTo2.Trim <> "" Then
            PO_Joken.Append(" B.LOT_NO <= '" & SqlText(m_Joken.TitleCdTo2) & "' AND ")
        End If

    End Sub

    '担当者別先方別
    Private Sub MakeSql_TanSeq(ByRef PO_Col As StringBuilder, ByRef PO_JoinDt As StringBuilder, ByRef PO_Group As StringBuilder,
                              ByRef PO_JoinNm As StringBuilder, ByRef PO_NmCol As StringBuilder, ByRef PO_Joken As StringBuilder)
        ' Two-key report: H.TAN_CD first, H.SEQSK_CD second. Second-key names come from M32_TOKSK
        ' matched on TOKSK_CD.
        PO_Col.AppendLine(" H.TAN_CD AS SYUKEI_1, ")
        PO_Col.AppendLine(" H.SEQSK_CD AS SYUKEI_2, ")
        PO_Group.Append(" H.TAN_CD, H.SEQSK_CD ")
        PO_JoinNm.AppendLine(" LEFT JOIN M29_TANTO AS M1 ON A.SYUKEI_1 = M1.TAN_CD AND M1.KAISYA_CD = '" & SqlText(gstrKaiCd) & "' ")
        PO_JoinNm.AppendLine(" LEFT JOIN M32_TOKSK AS M2 ON A.SYUKEI_2 = M2.TOKSK_CD AND M2.KAISYA_CD = '" & SqlText(gstrKaiCd) & "' ")
        PO_NmCol.AppendLine(" IsNull(M1.TAN_NM, '') AS SYUKEI_NM_1, ")
        PO_NmCol.AppendLine(" IsNull(M2.TOKSK_NM1, '') + ' ' + IsNull(M2.TOKSK_NM2, '') AS SYUKEI_NM_2, ")
        If m_Joken.TitleCdFr.Trim <> "" Then
            PO_Joken.Append(" H.TAN_CD >= '" & SqlText(m_Joken.TitleCdFr) & "' AND ")
        End If
        If m_Joken.TitleCdTo.Trim <> "" Then
            PO_Joken.Append(" H.TAN_CD <= '" & SqlText(m_Joken.TitleCdTo) & "' AND ")
        End If
        If m_Joken.TitleCdFr2.Trim <> "" Then
            PO_Joken.Append(" H.SEQSK_CD >= '" & SqlText(m_Joken.TitleCdFr2) & "' AND ")
        End If
        If m_Joken.TitleCdTo2.Trim <> "" Then
            PO_Joken.Append(" H.SEQSK_CD <= '" & SqlText(m_Joken.TitleCdTo2) & "' AND ")
        End If

    End Sub

    '担当者別得意先別
    Private Sub MakeSql_TanToksk(ByRef PO_Col As StringBuilder, ByRef PO_JoinDt As StringBuilder, ByRef PO_Group As StringBuilder,
                              ByRef PO_JoinNm As StringBuilder, ByRef PO_NmCol As StringBuilder, ByRef PO_Joken As StringBuilder)
        ' Two-key report: H.TAN_CD first, H.TOKSK_CD second, with bounds applied to each key in
        ' that order.
        PO_Col.AppendLine(" H.TAN_CD AS SYUKEI_1, ")
        PO_Col.AppendLine(" H.TOKSK_CD AS SYUKEI_2, ")
        PO_Group.Append(" H.TAN_CD, H.TOKSK_CD ")
        PO_JoinNm.AppendLine(" LEFT JOIN M29_TANTO AS M1 ON A.SYUKEI_1 = M1.TAN_CD AND M1.KAISYA_CD = '" & SqlText(gstrKaiCd) & "' ")
        PO_JoinNm.AppendLine(" LEFT JOIN M32_TOKSK AS M2 ON A.SYUKEI_2 = M2.TOKSK_CD AND M2.KAISYA_CD = '" & SqlText(gstrKaiCd) & "' ")
        PO_NmCol.AppendLine(" IsNull(M1.TAN_NM, '') AS SYUKEI_NM_1, ")
        PO_NmCol.AppendLine(" IsNull(M2.TOKSK_NM1, '') + ' ' + IsNull(M2.TOKSK_NM2, '') AS SYUKEI_NM_2, ")
        If m_Joken.TitleCdFr.Trim <> "" Then
            PO_Joken.Append(" H.TAN_CD >= '" & SqlText(m_Joken.TitleCdFr) & "' AND ")
        End If
        If m_Joken.TitleCdTo.Trim <> "" Then
            PO_Joken.Append(" H.TAN_CD <= '" & SqlText(m_Joken.TitleCdTo) & "' AND ")
        End If
        If m_Joken.TitleCdFr2.Trim <> "" Then
            PO_Joken.Append(" H.TOKSK_CD >= '" & SqlText(m_Joken.TitleCdFr2) & "' AND ")
        End If
        If m_Joken.TitleCdTo2.Trim <> "" Then
            PO_Joken.Append(" H.TOKSK_CD <= '" & SqlText(m_Joken.TitleCdTo2) & "' AND ")
        End If

    End Sub

    '担当者別品分類別
    Private Sub MakeSql_TanHinBnr(ByRef PO_Col As StringBuilder, ByRef PO_JoinDt As StringBuilder, ByRef PO_Group As StringBuilder,
                              ByRef PO_JoinNm As StringBuilder, ByRef PO_NmCol As StringBuilder, ByRef PO_Joken As StringBuilder)
        ' Two-key report: H.TAN_CD first, classification at level HinBnrNo second, which needs the
        ' M52_HIN join in the inner query.
        PO_Col.AppendLine(" H.TAN_CD AS SYUKEI_1, ")
        PO_Col.AppendLine(" IsNull(HN.HIN_BNR_CD" & CStr(m_Joken.HinBnrNo) & ", '') AS SYUKEI_2, ")
        PO_JoinDt.AppendLine(" LEFT JOIN M52_HIN AS HN ON B.HIN_CD = HN.HIN_CD AND HN.KAISYA_CD = '" & SqlText(gstrKaiCd) & "' ")
        PO_Group.Append(" H.TAN_CD, HN.HIN_BNR_CD" & CStr(m_Joken.HinBnrNo) & " ")
        PO_JoinNm.AppendLine(" LEFT JOIN M29_TANTO AS M1 ON A.SYUKEI_1 = M1.TAN_CD AND M1.KAISYA_CD = '" & SqlText(gstrKaiCd) & "' ")
        PO_JoinNm.AppendLine(" LEFT JOIN M51_HIN_BNR AS M2 ON A.SYUKEI_2 = M2.HIN_BNR_CD  AND M2.HIN_BNR_KBN = '" & CStr(m_Joken.HinBnrNo) & "' AND M2.KAISYA_CD = '" & SqlText(gstrKaiCd) & "' ")
        PO_NmCol.AppendLine(" IsNull(M1.TAN_NM, '') AS SYUKEI_NM_1, ")
        PO_NmCol.AppendLine(" IsNull(M2.HIN_BNR_NM, '') AS SYUKEI_NM_2, ")
        If m_Joken.TitleCdFr.Trim <> "" Then
            PO_Joken.Append(" H.TAN_CD >= '" & SqlText(m_Joken.TitleCdFr) & "' AND ")
        End If
        If m_Joken.TitleCdTo.Trim <> "" Then
            PO_Joken.Append(" H.TAN_CD <= '" & SqlText(m_Joken.TitleCdTo) & "' AND ")
        End If
        If m_Joken.TitleCdFr2.Trim <> "" Then
            ' The second bounds compare against the classification column chosen by HinBnrNo.
            PO_Joken.Append(" HN.HIN_BNR_CD" & CStr(m_Joken.HinBnrNo) & " >= '" & SqlText(m_Joken.TitleCdFr2) & "' AND ")
        End If
        If m_Joken.TitleCdTo2.Trim <> "" Then
            PO_Joken.Append(" HN.HIN_BNR_CD" & CStr(m_Joken.HinBnrNo) & " <= '" & SqlText(m_Joken.TitleCdTo2) & "' AND ")
        End If

    End Sub

    '担当者別品名別
    Private Sub MakeSql_TanHin(ByRef PO_Col As StringBuilder, ByRef PO_JoinDt As StringBuilder, ByRef PO_Group As StringBuilder,
                              ByRef PO_JoinNm As StringBuilder, ByRef PO_NmCol As StringBuilder, ByRef PO_Joken As StringBuilder)
        ' Two-key report: H.TAN_CD first, B.HIN_CD second.
        PO_Col.AppendLine(" H.TAN_CD AS SYUKEI_1, ")
        PO_Col.AppendLine(" B.HIN_CD AS SYUKEI_2, ")
        PO_Group.Append(" H.TAN_CD, B.HIN_CD ")
        PO_JoinNm.AppendLine(" LEFT JOIN M29_TANTO AS M1 ON A.SYUKEI_1 = M1.TAN_CD AND M1.KAISYA_CD = '" & SqlText(gstrKaiCd) & "' ")
        PO_JoinNm.AppendLine(" LEFT JOIN M52_HIN AS M2 ON A.SYUKEI_2 = M2.HIN_CD AND M2.KAISYA_CD = '" & SqlText(gstrKaiCd) & "' ")
        PO_NmCol.AppendLine(" IsNull(M1.TAN_NM, '') AS SYUKEI_NM_1, ")
        PO_NmCol.AppendLine(" IsNull(M2.HIN_NM, '') + ' ' + IsNull(M2.HIN_NM2, '') AS SYUKEI_NM_2, ")
        If m_Joken.TitleCdFr.Trim <> "" Then
            PO_Joken.Append(" H.TAN_CD >= '" & SqlText(m_Joken.TitleCdFr) & "' AND ")
        End If
        If m_Joken.TitleCdTo.Trim <> "" Then
            PO_Joken.Append(" H.TAN_CD <= '" & SqlText(m_Joken.TitleCdTo) & "' AND ")
        End If
        If m_Joken.TitleCdFr2.Trim <> "" Then
            PO_Joken.Append(" B.HIN_CD >= '" & SqlText(m_Joken.TitleCdFr2) & "' AND ")
        End If
        If m_Joken.TitleCdTo2.Trim <> "" Then
            PO_Joken.Append(" B.HIN_CD <= '" & SqlText(m_Joken.TitleCdTo2) & "' AND ")
        End If
    End Sub

    ''' <summary>
    ''' Turns the merged query rows into display rows with one row per key pair and
    ''' period-1/period-2 columns side by side, plus subtotal and grand-total rows. Finished tables
    ''' are added to PO_ds.
    ''' </summary>
    Private Function Make_HyojiTbl(ByRef PI_dsTmp As DataSet, ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        Dim strPreSYUKEI_1 As String
        Dim strPreSYUKEI_2 As String
        Dim Kei As SubtotalAccumulator
        Dim Total As SubtotalAccumulator
        Dim i As Integer
        Dim Drs() As DataRow
        Dim Dr As DataRow
        Dim shtTmpKikan As Integer
        Dim decTmpNuk As Decimal
        Dim decTmpSur As Decimal
        Dim decTmpSoto As Decimal
        Dim drNow As DataRow

        Make_HyojiTbl = -255

        Try

            PO_ErrMsg = ""

            ' Kei holds the current first-key subtotal and Total holds the grand total, which is
            ' never reset.
            Kei.Initialize()
            Total.Initialize()

            ' The amount columns come in a 1_ set and a 2_ set so that CStr(KIKAN_NO) & "_URI" and
            ' similar expressions can address them.
            Dim dt As New DataTable("Hyoji")

            dt.Columns.Add("SYUKEI_1", System.Type.GetType("System.String"))
            dt.Columns.Add("SYUKEI_2", System.Type.GetType("System.String"))
            dt.Columns.Add("SYUKEI_NM_1", System.Type.GetType("System.String"))
            dt.Columns.Add("SYUKEI_NM_2", System.Type.GetType("System.String"))
            dt.Columns.Add("1_URI", System.Type.GetType("System.Decimal"))
            dt.Columns.Add("1_HEN", System.Type.GetType("System.Decimal"))
            dt.Columns.Add("1_NEB", System.Type.GetType("System.Decimal"))
            dt.Columns.Add("1_KEI", System.Type.GetType("System.Decimal"))
            dt.Columns.Add("1_URI_IGAI", System.Type.GetType("System.Decimal"))
            dt.Columns.Add("1_JUN_URI", System.Type.GetType("System.Decimal"))
            dt.Columns.Add("1_ARA", System.Type.GetType("System.Decimal"))
            dt.Columns.Add("1_SUR_URI", System.Type.GetType("System.Decimal"))
            dt.Columns.Add("1_SUR_HEN", System.Type.GetType("System.Decimal"))
            dt.Columns.Add("1_SUR_JUN", System.Type.GetType("System.Decimal"))

            dt.Columns.Add("2_URI", System.Type.GetType("System.Decimal"))
            dt.Columns.Add("2_HEN", System.Type.GetType("System.Decimal"))
            dt.Columns.Add("2_NEB", System.Type.GetType("System.Decimal"))
            dt.Columns.Add("2_KEI", System.Type.GetType("System.Decimal"))
            dt.Columns.Add("2_URI_IGAI", System.Type.GetType("System.Decimal"))
            dt.Columns.Add("2_JUN_URI", System.Type.GetType("System.Decimal"))
            dt.Columns.Add("2_ARA", System.Type.GetType("System.Decimal"))
            dt.Columns.Add("2_SUR_URI", System.Type.GetType("System.Decimal"))
            dt.Columns.Add("2_SUR_HEN", System.Type.GetType("System.Decimal"))
            dt.Columns.Add("2_SUR_JUN", System.Type.GetType("System.Decimal"))

            ' dt and m_dtNow must refer to the same table, because new rows are created from
            ' m_dtNow but added through dt.
            m_dtNow = dt

            ' The sort makes all rows of a key pair consecutive, covering both periods and every
            ' DENKU_CD, so they all add into the single display row created when the pair first
            ' appears.
            Drs = PI_dsTmp.Tables(0).Select("", "SYUKEI_1 ASC, SYUKEI_2 ASC, KIKAN_NO ASC ")

            ' Row 0 always starts a new display row because of the i = 0 test below, even when its
            ' keys are empty strings.
            strPreSYUKEI_1 = ""
            strPreSYUKEI_2 = ""

            For i = 0 To Drs.Length - 1

                ' Subtotals exist only for the two-key types (Tyohyo > Tanto). One-key reports get
                ' only the grand total.
                If i <> 0 AndAlso m_Joken.Tyohyo > ReportType.Tanto Then
                    ' When the first key changes, Drs(i - 1), the last source row of the finished
                    ' group, supplies the subtotal's code and name. CStr on a DBNull value throws
                    ' InvalidCastException, so every key column the builders emit must be
                    ' non-NULL.
                    If strPreSYUKEI_1 <> CStr(Drs(i)("SYUKEI_1")) Then
                        '集計項目１（１段目、２段目の両方)ブレイク
                        ' 集計行を表示テーブルに追加
                        Call Add_HyojiKeiRow(Drs(i - 1), Kei)

                        If m_Joken.Tyohyo > ReportType.Tanto Then
                            ' With KaiSheet set, the finished group, ending with its subtotal row,
                            ' becomes its own table in PO_ds, and later rows go to a fresh empty
                            ' table with the same columns.
                            If m_Joken.KaiSheet = True Then
                                PO_ds.Tables.Add(m_dtNow)
                                dt = dt.Clone
                                ' Named after the current table count. The count grows with each
                                ' add, so the names stay distinct from each other.
                                dt.TableName = CStr(PO_ds.Tables.Count)
                                m_dtNow = dt
                            End If
                        End If

                        ' Replaces Kei's arrays, so the next group's subtotal starts at zero while
                        ' Total keeps adding up.
                        Kei.Initialize()

                    End If
                End If

                ' A new display row starts whenever either key differs from the previous row's
                ' keys.
                If i = 0 OrElse strPreSYUKEI_1 <> CStr(Drs(i)("SYUKEI_1")) Or
                   strPreSYUKEI_2 <> CStr(Drs(i)("SYUKEI_2")) Then

                    ' The row comes with zeroed amount columns, which the CDec additions below
                    ' rely on.
                    drNow = Make_HyojiNewRow()

                    drNow("SYUKEI_1") = CStr(Drs(i)("SYUKEI_1"))
                    drNow("SYUKEI_2") = CStr(Drs(i)("SYUKEI_2"))
                    drNow("SYUKEI_NM_1") = CStr(Drs(i)("SYUKEI_NM_1"))
                    drNow("SYUKEI_NM_2") = CStr(Drs(i)("SYUKEI_NM_2"))
                    dt.Rows.Add(drNow)
                    strPreSYUKEI_1 = CStr(Drs(i)("SYUKEI_1"))
                    strPreSYUKEI_2 = CStr(Drs(i)("SYUKEI_2"))

                End If

                ' The last row in dt is always the display row for the current key pair.
                Dim j As Integer = dt.Rows.Count - 1

                ' KIKAN_NO is 1 or 2. It picks both the column prefix and the accumulator index.
                shtTmpKikan = CInt(Drs(i)("KIKAN_NO"))
                decTmpNuk = CDec(Drs(i)("ZEIOFF"))
                decTmpSur = CDec(Drs(i)("SUR"))
                ' DENKU_CD decides which amount and quantity columns receive the row; every row
                ' also adds to _JUN_URI and _ARA after the Select.
                Select Case CStr(Drs(i)("DENKU_CD"))
                    Case "510", "520", "530"
                        ' Example: a period-2 row with DENKU_CD "520", ZEIOFF 1000 and SUR 10 adds
                        ' 1000 to 2_URI and 10 to both 2_SUR_URI and 2_SUR_JUN.
                        dt.Rows(j)(CStr(shtTmpKikan) & "_URI") = CDec(dt.Rows(j)(CStr(shtTmpKikan) & "_URI")) + decTmpNuk
                        Kei.Uriage(shtTmpKikan) += decTmpNuk
                        Total.Uriage(shtTmpKikan) += decTmpNuk
                        dt.Rows(j)(CStr(shtTmpKikan) & "_SUR_URI") = CDec(dt.Rows(j)(CStr(shtTmpKikan) & "_SUR_URI")) + decTmpSur
                        Kei.UriageSur(shtTmpKikan) += decTmpSur
                        Total.UriageSur(shtTmpKikan) += decTmpSur
                        dt.Rows(j)(CStr(shtTmpKikan) & "_SUR_JUN") = CDec(dt.Rows(j)(CStr(shtTmpKikan) & "_SUR_JUN")) + decTmpSur
                        Kei.JunSur(shtTmpKikan) += decTmpSur
                        Total.JunSur(shtTmpKikan) += decTmpSur
                    ' Discount rows add their amount to _NEB and _URI_IGAI and leave the
                    ' quantities untouched.
                    Case "512", "522", "532"
                        dt.Rows(j)(CStr(shtTmpKikan) & "_NEB") = CDec(dt.Rows(j)(CStr(shtTmpKikan) & "_NEB")) + decTmpNuk
                        Kei.Nebiki(shtTmpKikan) += decTmpNuk
                        Total.Nebiki(shtTmpKikan) += decTmpNuk
                        dt.Rows(j)(CStr(shtTmpKikan) & "_URI_IGAI") = CDec(dt.Rows(j)(CStr(shtTmpKikan) & "_URI_IGAI")) + decTmpNuk
                        Kei.UriIgai(shtTmpKikan) += decTmpNuk
                        Total.UriIgai(shtTmpKikan) += decTmpNuk
                    ' Return rows add the same ZEIOFF to _HEN and _URI_IGAI, and their SUR to both
                    ' _SUR_HEN and _SUR_JUN, so _SUR_JUN is sales quantity plus return quantity as
                    ' stored.
                    Case "511", "521", "531"
                        dt.Rows(j)(CStr(shtTmpKikan) & "_HEN") = CDec(dt.Rows(j)(CStr(shtTmpKikan) & "_HEN")) + CDec(Drs(i)("ZEIOFF"))
                        Kei.Henhin(shtTmpKikan) += decTmpNuk
                        Total.Henhin(shtTmpKikan) += decTmpNuk
                        dt.Rows(j)(CStr(shtTmpKikan) & "_URI_IGAI") = CDec(dt.Rows(j)(CStr(shtTmpKikan) & "_URI_IGAI")) + decTmpNuk
                        Kei.UriIgai(shtTmpKikan) += decTmpNuk
                        Total.UriIgai(shtTmpKikan) += decTmpNuk
                        dt.Rows(j)(CStr(shtTmpKikan) & "_SUR_HEN") = CDec(dt.Rows(j)(CStr(shtTmpKikan) & "_SUR_HEN")) + decTmpSur
                        Kei.HenhinSur(shtTmpKikan) += decTmpSur
                        Total.HenhinSur(shtTmpKikan) += decTmpSur
                        dt.Rows(j)(CStr(shtTmpKikan) & "_SUR_JUN") = CDec(dt.Rows(j)(CStr(shtTmpKikan) & "_SUR_JUN")) + decTmpSur
                        Kei.JunSur(shtTmpKikan) += decTmpSur
                        Total.JunSur(shtTmpKikan) += decTmpSur
                    ' Any other slip code adds its amount to _KEI and _URI_IGAI.
                    Case Else
                        dt.Rows(j)(CStr(shtTmpKikan) & "_KEI") = CDec(dt.Rows(j)(CStr(shtTmpKikan) & "_KEI")) + decTmpNuk
                        Kei.Keihi(shtTmpKikan) += decTmpNuk
                        Total.Keihi(shtTmpKikan) += decTmpNuk
                        dt.Rows(j)(CStr(shtTmpKikan) & "_URI_IGAI") = CDec(dt.Rows(j)(CStr(shtTmpKikan) & "_URI_IGAI")) + decTmpNuk
                        Kei.UriIgai(shtTmpKikan) += decTmpNuk
                        Total.UriIgai(shtTmpKikan) += decTmpNuk
                End Select

                ' _JUN_URI sums ZEIOFF over every slip code, so it is _URI + _NEB + _HEN + _KEI as
                ' stored.
                dt.Rows(j)(CStr(shtTmpKikan) & "_JUN_URI") = CDec(dt.Rows(j)(CStr(shtTmpKikan) & "_JUN_URI")) + decTmpNuk
                Kei.JunUri(shtTmpKikan) += decTmpNuk
                Total.JunUri(shtTmpKikan) += decTmpNuk
                ' Gross profit is ZEIOFF minus GEN_ZEIOFF; for example 1000 - 700 adds 300 to
                ' _ARA.
                decTmpSoto = decTmpNuk - CDec(Drs(i)("GEN_ZEIOFF"))
                dt.Rows(j)(CStr(shtTmpKikan) & "_ARA") = CDec(dt.Rows(j)(CStr(shtTmpKikan) & "_ARA")) + decTmpSoto
                Kei.Arari(shtTmpKikan) += decTmpSoto
                Total.Arari(shtTmpKikan) += decTmpSoto

            Next

            ' Closes the last group of a two-key report. If no rows came back, there is no group
            ' and no subtotal is added.
            If m_Joken.Tyohyo > ReportType.Tanto AndAlso m_dtNow.Rows.Count <> 0 Then
                ' The last row in m_dtNow is a detail row of the final group, and its SYUKEI_1 and
                ' SYUKEI_NM_1 feed the subtotal.
                Dr = m_dtNow.Rows(m_dtNow.Rows.Count - 1)
                Call Add_HyojiKeiRow(Dr, Kei)
            End If

            ' 総合計行を追加
            Dr = Nothing
            ' A Nothing row makes Add_HyojiKeiRow write the grand-total label. With no query rows
            ' at all, this all-zero row is the only row.
            Call Add_HyojiKeiRow(Dr, Total)

            ' The current table, including the grand total, is always added last, so with KaiSheet
            ' the grand total sits on the final sheet.
            PO_ds.Tables.Add(m_dtNow)
            Make_HyojiTbl = 0

        Catch ex As Exception
            Dim stMyt As StackTrace
            Dim stMyf As StackFrame
            stMyt = New StackTrace
            stMyf = stMyt.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & stMyf.GetMethod.ReflectedType.ToString & vbNewLine & stMyf.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' Creates a row in m_dtNow's schema with empty key and name strings and 0 in every 1_ and 2_
    ''' amount column. It is not added to any table.
    ''' </summary>
    Private Function Make_HyojiNewRow() As DataRow
        Dim Dr As DataRow
        Dr = m_dtNow.NewRow
        Dr("SYUKEI_1") = ""
        Dr("SYUKEI_2") = ""
        Dr("SYUKEI_NM_1") = ""
        Dr("SYUKEI_NM_2") = ""
        ' Zeros are needed because the accumulation in Make_HyojiTbl reads each cell with CDec,
        ' which fails on DBNull.
        For k As Integer = 1 To 2
            Dr(CStr(k) & "_URI") = 0
            Dr(CStr(k) & "_NEB") = 0
            Dr(CStr(k) & "_HEN") = 0
            Dr(CStr(k) & "_KEI") = 0
            Dr(CStr(k) & "_URI_IGAI") = 0
            Dr(CStr(k) & "_JUN_URI") = 0
            Dr(CStr(k) & "_ARA") = 0

            Dr(CStr(k) & "_SUR_URI") = 0
            Dr(CStr(k) & "_SUR_HEN") = 0
            Dr(CStr(k) & "_SUR_JUN") = 0

        Next

        Return Dr
    End Function

    ''' <summary>
    ''' Appends a subtotal row (PI_dr set) or a grand-total row (PI_dr Nothing) to m_dtNow, copying
    ''' indices 1 and 2 of PI_Kei into the matching columns.
    ''' </summary>
    Private Sub Add_HyojiKeiRow(ByRef PI_dr As DataRow, ByRef PI_Kei As SubtotalAccumulator)

        Dim drNow As DataRow

        drNow = Make_HyojiNewRow()

        ' A grand-total row leaves both codes empty.
        If PI_dr Is Nothing Then
            drNow("SYUKEI_1") = ""
            drNow("SYUKEI_2") = ""
            ' For two-key reports split per sheet, the grand-total label goes in SYUKEI_NM_2, like
            ' the subtotal labels; otherwise it goes in SYUKEI_NM_1.
            If m_Joken.Tyohyo > ReportType.Tanto AndAlso m_Joken.KaiSheet Then
                drNow("SYUKEI_NM_1") = ""
                drNow("SYUKEI_NM_2") = "* 総合計 *"
            Else
                drNow("SYUKEI_NM_1") = "* 総合計 *"
                drNow("SYUKEI_NM_2") = ""
            End If
        Else
            ' A subtotal keeps the group's first-key code and puts "* name合計 *" in SYUKEI_NM_2,
            ' leaving the second key empty.
            drNow("SYUKEI_1") = CStr(PI_dr("SYUKEI_1"))
            drNow("SYUKEI_2") = ""
            drNow("SYUKEI_NM_1") = ""
            drNow("SYUKEI_NM_2") = "* " & CStr(PI_dr("SYUKEI_NM_1")) & "合計 *"
        End If

        ' Index 0 of the accumulator is skipped; only periods 1 and 2 have columns.
        For k As Integer = 1 To 2
            drNow(CStr(k) & "_URI") = PI_Kei.Uriage(k)
            drNow(CStr(k) & "_NEB") = PI_Kei.Nebiki(k)
            drNow(CStr(k) & "_HEN") = PI_Kei.Henhin(k)
            drNow(CStr(k) & "_KEI") = PI_Kei.Keihi(k)
            drNow(CStr(k) & "_JUN_URI") = PI_Kei.JunUri(k)
            drNow(CStr(k) & "_ARA") = PI_Kei.Arari(k)
            drNow(CStr(k) & "_URI_IGAI") = PI_Kei.UriIgai(k)

            drNow(CStr(k) & "_SUR_URI") = PI_Kei.UriageSur(k)
            drNow(CStr(k) & "_SUR_HEN") = PI_Kei.HenhinSur(k)
            drNow(CStr(k) & "_SUR_JUN") = PI_Kei.JunSur(k)
        Next

        ' The row goes to whichever table is current, so callers must add a subtotal before
        ' switching m_dtNow to a new sheet.
        m_dtNow.Rows.Add(drNow)

    End Sub


End Module
