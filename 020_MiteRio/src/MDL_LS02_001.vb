' Builds a SELECT over purchase header and detail rows from the filter in m_Joken, runs it, and
' turns the single result into one DataTable per group, each with a subtotal row, plus a grand
' total row. GetData calls SubMakeSql, which calls SubMakeJokenSql to clear and refill the shared
' m_JokenSql builder before placing it after WHERE. GRP_CD is the warehouse code or the supplier
' code depending on Tyohyo. For each of the three report kinds the ORDER BY starts with that same
' column, so rows of one group arrive together, and GetData relies on this when it starts a new
' table at each change of GRP_CD. Literal values pass through EscapeSql before they enter the SQL
' text.
Option Explicit On
Imports System.Text
Module MDL_LS02_001

    ''' <summary>
    ''' Shared WHERE fragment that SubMakeJokenSql clears and refills on every call, so it only
    ''' reflects the most recent call.
    ''' </summary>
    Public m_JokenSql As New StringBuilder

#Region "構造体定義"
    ''' <summary>
    ''' 輸入経費リスト条件構造体定義
    ''' </summary>
    Public Structure Joken
        ''' <summary>
        ''' Chooses both the grouping column and the sort order used by SubMakeSql.
        ''' </summary>
        Dim Tyohyo As TyohyoSyu     '帳票種別
        Dim KikanFr As String       '期間From
        Dim KikanTo As String       '期間To
        Dim SirskCd As String       '仕入先コード
        Dim SoukoCd As String       '倉庫コード
        Dim HinCdFr As String       '品番コードFrom
        Dim HinCdTo As String       '品番コードTo
        ''' <summary>
        ''' When both flags are True there is no HAIFU_SUMI_FL filter; when either one is False,
        ''' SubMakeJokenSql keeps one side only, as traced there.
        ''' </summary>
        Dim chkHaifu_Sumi As Boolean    '済
        Dim chkHaifu_Mi As Boolean      '未
        ''' <summary>
        ''' 初期化処理
        ''' </summary>
        Public Sub Initialize()
            ' Selects the first report kind and sets every code and range to empty, which
            ' SubMakeJokenSql skips; both flags on means no HAIFU_SUMI_FL filter.
            Tyohyo = 0
            KikanFr = ""
            KikanTo = ""
            SirskCd = ""
            SoukoCd = ""
            HinCdFr = ""
            HinCdTo = ""
            chkHaifu_Sumi = True
            chkHaifu_Mi = True
        End Sub
    End Structure
#End Region

#Region "列挙体定義"
    ''' <summary>
    ''' 帳票種別
    ''' </summary>
    Public Enum TyohyoSyu
        Souko_Hin_SirYmd = 0         'ＤＢ倉庫・品番・仕入日順
        Sirsk_SirYmd_Hin = 1         'ＤＢ仕入先・仕入日・品番順
        Sirsk_SirYmd_SirDen = 2      'ＤＢ仕入先・仕入日・仕入伝票順
    End Enum
#End Region

    ''' <summary>
    ''' 輸入経費リスト帳票データ取得
    ''' </summary>
    Public Function GetData(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        ' Returns 0 on success, including when nothing matches; PO_ds then has no tables. Returns
        ' -255 on failure, with PO_ErrMsg set. On success each group is its own table named by
        ' GRP_RM (GRP_RM(GRP_CD) when that name is already taken) and ends in a subtotal row.
        ' The last table also ends in the grand total row.
        Dim strSql As New StringBuilder
        ' Stays -255 unless one of the two success paths sets 0.
        Dim RtnCode As Integer = -255

        ' Index 0 collects the current group's sums and index 1 the grand total across all groups.
        Dim D_ZeiOff(2) As Decimal
        Dim HaifuKin_Kanzei(2) As Decimal
        Dim HaifuKin_Syokeihi(2) As Decimal
        Dim Genka(2) As Decimal

        Try
            PO_ErrMsg = ""

            'SQL文の取得
            strSql.Append(SubMakeSql(PO_ErrMsg))
            ' A non-empty message from query building stops here, before the database is touched.
            If PO_ErrMsg <> "" Then
                Exit Try
            End If


            'データの取得
            If gcnnMain.ExecuteAdapter(strSql.ToString, PO_ds, "輸入経費リスト") < 0 Then
                PO_ErrMsg = "輸入経費リストデータの読み込みに失敗しました"
                Exit Try
            End If

            'テーブル分割
            Dim wDataRow As System.Data.DataRow
            ' Start key meant to differ from every GRP_CD, so the first row opens a new group.
            Dim strKey As String = "＆＆＆＆＆＆＆＆＆＆"
            Dim strSokoNm As String = ""
            Dim wDtTable As DataTable

            ' The inner loop also advances this counter. With keys A, A, B, the inner loop imports
            ' rows 0 and 1 and stops with rowCnt 2; rowCnt -= 1 makes it 1 and Next makes it 2, so
            ' B opens the next table and no row is skipped or imported twice.
            For rowCnt As Integer = 0 To PO_ds.Tables(0).Rows.Count - 1

                wDataRow = PO_ds.Tables(0).Rows(rowCnt)

                If strKey <> CStr(wDataRow("GRP_CD")) Then
                    ' Clone copies only the schema, so each group table has the query's columns,
                    ' which the total rows below fill.
                    wDtTable = PO_ds.Tables(0).Clone
                    strKey = CStr(wDataRow("GRP_CD"))
                    strSokoNm = CStr(wDataRow("GRP_RM"))

                    Do While strKey = CStr(wDataRow("GRP_CD"))

                        wDtTable.ImportRow(PO_ds.Tables(0).Rows(rowCnt))
                        rowCnt += 1
                        ' At the end of the data rowCnt equals Count; after the decrement and Next
                        ' it passes the last index and the outer loop ends.
                        If rowCnt >= PO_ds.Tables(0).Rows.Count Then Exit Do
                        wDataRow = PO_ds.Tables(0).Rows(rowCnt)

                    Loop

                    wDtTable.TableName = strSokoNm
                    ' Groups can share a GRP_RM (for example two empty names from IsNull), so the
                    ' code is added to the name to keep table names distinct.
                    If PO_ds.Tables.Contains(strSokoNm) Then
                        wDtTable.TableName = strSokoNm & "(" & strKey & ")"
                    End If
                    PO_ds.Tables.Add(wDtTable)

                    'テーブルが分割されたので一行追加されている
                    rowCnt -= 1

                End If

            Next

            'master親テーブル削除
            PO_ds.Tables.RemoveAt(0)

            '対象データ無し
            If PO_ds.Tables.Count = 0 Then
                ' With the master table removed, no tables means nothing matched, which still
                ' counts as success.
                RtnCode = 0
                Exit Try
            End If

            '総計初期化
            D_ZeiOff(1) = 0
            HaifuKin_Kanzei(1) = 0
            HaifuKin_Syokeihi(1) = 0
            Genka(1) = 0


            '倉庫テーブル合計処理
            For ctrCnt As Integer = 0 To PO_ds.Tables.Count - 1

                Dim WorkDt As DataTable = PO_ds.Tables(ctrCnt)
                D_ZeiOff(0) = 0
                HaifuKin_Kanzei(0) = 0
                HaifuKin_Syokeihi(0) = 0
                Genka(0) = 0

                For rowCnt As Integer = 0 To WorkDt.Rows.Count - 1

                    wDataRow = WorkDt.Rows(rowCnt)

                    'ここで合計処理しないとクリアされてしまうよう
                    D_ZeiOff(0) += CDec(wDataRow("ZEIOFF"))
                    HaifuKin_Kanzei(0) += CDec(wDataRow("HAIFU_KIN_KANZEI"))
                    HaifuKin_Syokeihi(0) += CDec(wDataRow("HAIFU_KIN_SYOKEIHI"))
                    Genka(0) += CDec(wDataRow("GENKA"))

                Next

                If WorkDt.Rows.Count <> 0 Then

                    '倉庫計行データ作成
                    Dim NewRow As DataRow = WorkDt.NewRow
                    ' GOKEI_ROW 1 marks total rows; detail rows carry the 0 that the SQL selects.
                    NewRow("GOKEI_ROW") = 1
                    NewRow("GRP_CD") = CStr(WorkDt.Rows(0).Item("GRP_CD"))
                    NewRow("GRP_RM") = CStr(WorkDt.Rows(0).Item("GRP_RM"))
                    NewRow("HIN_NM1") = "＊ " & CStr(WorkDt.Rows(0).Item("GRP_RM")) & " 計 ＊"
                    NewRow("ZEIOFF") = D_ZeiOff(0)
                    NewRow("HAIFU_KIN_KANZEI") = HaifuKin_Kanzei(0)
                    NewRow("HAIFU_KIN_SYOKEIHI") = HaifuKin_Syokeihi(0)
                    NewRow("GENKA") = Genka(0)
                    WorkDt.Rows.Add(NewRow)

                    '総計
                    D_ZeiOff(1) += D_ZeiOff(0)
                    HaifuKin_Kanzei(1) += HaifuKin_Kanzei(0)
                    HaifuKin_Syokeihi(1) += HaifuKin_Syokeihi(0)
                    Genka(1) += Genka(0)

                    '倉庫変数クリア
                    D_ZeiOff(0) = 0
                    HaifuKin_Kanzei(0) = 0
                    HaifuKin_Syokeihi(0) = 0
                    Genka(0) = 0
                End If

            Next

            '総計テーブルに行追加（取得したDataRowの情報をそのまま使う)
            Dim SoukeiDt As DataTable = PO_ds.Tables(PO_ds.Tables.Count - 1)
            ' The grand total goes at the end of the last table and copies that group's GRP_CD and
            ' GRP_RM. Rows(0) exists because each table received at least its first imported row.
            wDataRow = SoukeiDt.NewRow
            wDataRow("GOKEI_ROW") = 1
            wDataRow("GRP_CD") = CStr(SoukeiDt.Rows(0).Item("GRP_CD"))
            wDataRow("GRP_RM") = CStr(SoukeiDt.Rows(0).Item("GRP_RM"))
            wDataRow("HIN_NM1") = "＊ " & FK01.gstrKaiRyk & " 計 ＊"
            wDataRow("ZEIOFF") = D_ZeiOff(1)
            wDataRow("HAIFU_KIN_KANZEI") = HaifuKin_Kanzei(1)
            wDataRow("HAIFU_KIN_SYOKEIHI") = HaifuKin_Syokeihi(1)
            wDataRow("GENKA") = Genka(1)
            SoukeiDt.Rows.Add(wDataRow)

            RtnCode = 0

        Catch ex As Exception
            ' Frame 0 of a trace taken here is this method, so the message names the declaring
            ' type and GetData.
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine _
                      & sf.GetMethod().ReflectedType.ToString() & vbNewLine _
                      & sf.GetMethod().Name
        End Try

        Return RtnCode
    End Function


    ''' <summary>
    ''' 輸入経費リストSQL文作成
    ''' </summary>
    Public Function SubMakeSql(ByRef PO_ErrMsg As String) As String
        Dim strSql As New StringBuilder

        strSql.Length = 0

        '取得項目
        strSql.AppendLine("SELECT ")
        strSql.AppendLine(" 0 AS GOKEI_ROW, ")

        ' The group columns follow the report kind: warehouse for the first kind, supplier for the
        ' other two.
        Select Case m_Joken.Tyohyo

            Case MDL_LS02_001.TyohyoSyu.Souko_Hin_SirYmd
                'ＤＢ倉庫・品番・仕入日順
                strSql.AppendLine(" B.SOUKO_CD AS GRP_CD, ")
                strSql.AppendLine("IsNull(SO.SOUKO_RM, '') AS GRP_RM, ")

            Case MDL_LS02_001.TyohyoSyu.Sirsk_SirYmd_Hin, _
                 MDL_LS02_001.TyohyoSyu.Sirsk_SirYmd_SirDen
                'ＤＢ仕入先・仕入日・品番順
                'ＤＢ仕入先・仕入日・仕入伝票順
                strSql.AppendLine(" H.SIRSK_CD AS GRP_CD, ")
                strSql.AppendLine(" IsNull(SK.SIRSK_RM, '') AS GRP_RM, ")

        End Select

        strSql.AppendLine(" H.SIRSK_CD, ")
        strSql.AppendLine(" H.DEN_YMD, ")
        strSql.AppendLine(" H.DEN_NO, ")
        strSql.AppendLine(" H.DATA_NO, ")
        strSql.AppendLine(" B.HIN_CD, ")
        strSql.AppendLine(" B.HIN_NM1, ")
        strSql.AppendLine(" B.KIKAKU, ")
        strSql.AppendLine(" B.LOT_NO, ")
        strSql.AppendLine(" B.LOT_RENBAN, ")
        strSql.AppendLine(" B.SUR, ")
        strSql.AppendLine(" B.TANKA, ")
        strSql.AppendLine(" B.ZEIOFF, ")
        strSql.AppendLine(" B.HAIFU_KIN_KANZEI, ")
        strSql.AppendLine(" B.HAIFU_KIN_SYOKEIHI, ")
        strSql.AppendLine(" B.HAIFU_TANKA, ")
        strSql.AppendLine(" B.SOUKO_CD, ")
        ' GENKA is computed per detail row, for example 1000 + 50 + 30 = 1080, and GetData sums it
        ' like the three columns it adds.
        strSql.AppendLine(" (B.ZEIOFF + B.HAIFU_KIN_KANZEI + B.HAIFU_KIN_SYOKEIHI) AS GENKA, ")
        strSql.AppendLine(" IsNull(SK.SIRSK_RM, '') AS SIRSK_RM, ")
        strSql.AppendLine(" IsNull(SO.SOUKO_RM, '') AS SOUKO_RM ")

        'テーブル
        strSql.AppendLine("FROM ")
        strSql.AppendLine(" D31_SIR_HD AS H ")
        ' The inner joins drop detail rows whose supplier has no master row for the company. The
        ' LEFT JOIN keeps rows with no warehouse master, and SOUKO_RM then becomes an empty
        ' string.
        strSql.AppendLine(" INNER JOIN D32_SIR_BD AS B ON ")
        strSql.AppendLine(" B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & EscapeSql(FK01.gstrKaiCd) & "'")
        strSql.AppendLine(" INNER JOIN M42_SIRSK AS SK ON ")
        strSql.AppendLine(" SK.SIRSK_CD = H.SIRSK_CD AND SK.KAISYA_CD = '" & EscapeSql(FK01.gstrKaiCd) & "'")
        strSql.AppendLine(" LEFT JOIN M50_SOUKO AS SO ON ")
        strSql.AppendLine(" SO.SOUKO_CD = B.SOUKO_CD AND SO.KAISYA_CD = '" & EscapeSql(FK01.gstrKaiCd) & "'")

        '条件
        strSql.AppendLine("WHERE ")

        'Where作成
        SubMakeJokenSql(PO_ErrMsg)
        'Where追加
        strSql.Append(m_JokenSql)

        ' Each fragment in m_JokenSql ends with AND, so this company condition closes the WHERE
        ' clause whether or not any optional filter was added.
        strSql.AppendLine(" H.KAISYA_CD = '" & EscapeSql(FK01.gstrKaiCd) & "' ")

        'ソート順
        Select Case m_Joken.Tyohyo

            ' The first ORDER BY column always matches the GRP_CD chosen above, so GetData sees
            ' each group as one contiguous run.
            Case MDL_LS02_001.TyohyoSyu.Souko_Hin_SirYmd
                'ＤＢ倉庫・品番・仕入日順
                strSql.AppendLine("ORDER BY B.SOUKO_CD, B.HIN_CD, H.DEN_YMD, H.DATA_NO, B.LINE_NO ")

            Case MDL_LS02_001.TyohyoSyu.Sirsk_SirYmd_Hin
                'ＤＢ仕入先・仕入日・品番順
                strSql.AppendLine("ORDER BY H.SIRSK_CD, H.DEN_YMD, B.HIN_CD, B.SOUKO_CD, H.DATA_NO, B.LINE_NO ")

            Case MDL_LS02_001.TyohyoSyu.Sirsk_SirYmd_SirDen
                'ＤＢ仕入先・仕入日・仕入伝票順
                strSql.AppendLine("ORDER BY H.SIRSK_CD, H.DEN_YMD, H.DEN_NO, H.DATA_NO, B.LINE_NO ")

        End Select

        Return strSql.ToString

    End Function

    ''' <summary>
    ''' 輸入経費リストクエリー用条件部作成
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns> 0=正常
    '''          </returns>
    Public Function SubMakeJokenSql(ByRef PO_ErrMsg As String) As Integer
        '条件文クリア
        m_JokenSql.Length = 0

        ' Whatever happens, the function returns 0.
        Dim RtnCode As Integer = -255

        '条件セット
        With m_Joken

            '計上伝票のみ
            m_JokenSql.AppendLine(" H.KEIJO_FL = " & 1 & " AND ")
            '仕入伝票のみ
            m_JokenSql.AppendLine(" H.SIR_DEN_TYPE_FL = " & 0 & " AND ")
            '消費税排除
            m_JokenSql.AppendLine(" B.HIN_CD <> 'ZEIKIN' AND ")

            '期間From
            If .KikanFr <> "" Then
                ' Each optional filter is added only when its value is non-empty. From and To are
                ' independent, so either end of a range may be left open.
                m_JokenSql.Append(" H.DEN_YMD >= '" & EscapeSql(.KikanFr) & "' AND")
            End If
            '期間To
            If .KikanTo <> "" Then
                m_JokenSql.Append(" H.DEN_YMD <= '" & EscapeSql(.KikanTo) & "' AND")
            End If
            '仕入先コード
            If .SirskCd <> "" Then
                m_JokenSql.Append(" H.SIRSK_CD = '" & EscapeSql(.SirskCd) & "' AND")
            End If
            '倉庫コード
            If .SoukoCd <> "" Then
                m_JokenSql.Append(" B.SOUKO_CD = '" & EscapeSql(.SoukoCd) & "' AND")
            End If

            '品番コードFrom
            If .HinCdFr <> "" Then
                m_JokenSql.Append(" B.HIN_CD >= '" & EscapeSql(.HinCdFr) & "' AND")
            End If
            '品番コードTo
            If .HinCdTo <> "" Then
                m_JokenSql.Append(" B.HIN_CD <= '" & EscapeSql(.HinCdTo) & "' AND")
            End If

            'チェックボックスの条件
            If .chkHaifu_Sumi = False OrElse .chkHaifu_Mi = False Then
                ' Sumi only gives HAIFU_SUMI_FL = 1 and Mi only gives 0. Both off also gives 0,
                ' because Sumi is not True.
                If .chkHaifu_Sumi = True Then
                    '済のみ
                    m_JokenSql.Append(" H.HAIFU_SUMI_FL = 1 AND")
                Else
                    '未のみ
                    m_JokenSql.Append(" H.HAIFU_SUMI_FL = 0 AND")
                End If
            End If


        End With

        RtnCode = 0

        SubMakeJokenSql = RtnCode

    End Function

    ''' <summary>
    ''' SQL文字列リテラル用エスケープ
    ''' </summary>
    Private Function EscapeSql(ByVal value As String) As String
        ' Doubles each single quote, so a'b becomes a''b inside the quoted literal.
        Return Replace(value, "'", "''")
    End Function

End Module
