' Builds the data for a payment-schedule report from R23_KESAI_YOTEI joined with M42_SIRSK and
' M29_TANTO. SubMakeSql assembles a grouped SELECT from the m_Joken values, and SubMakeJokenSql
' supplies its WHERE conditions through the shared m_JokenSql builder. GetData runs that query
' and, for the EigTanto report kinds, splits the result into one DataTable per GRP_CD. It then
' converts the date columns, appends a total row to each table and adds an overall total row. When
' requested, it finishes with Set_AddSihaDen, which uses D81_SHA_HD totals from GetD81_SIH_HD to
' fill SIHA_SUMI. Every step reads m_Joken, so it must be filled before GetData runs; each
' function returns 0 on success and -255 with PO_ErrMsg set on failure.
Imports System.Text

Module PaymentSchedule
#Region "構造体"
    ''' <summary>
    ''' Filter and option values for one report run, read through m_Joken by every function below.
    ''' An empty string in any text field leaves that condition out of the WHERE clause.
    ''' </summary>
    Public Structure Joken
        ''' <summary>
        ''' Chooses the column sources, GROUP BY and ORDER BY in SubMakeSql, and whether GetData
        ''' splits the result into per-group tables.
        ''' </summary>
        Public Tyohyo As ReportKind
        ''' <summary>
        ''' Inclusive range on YOT.KAISYU_YMD in the main query and on D81.DEN_YMD in GetD81_SIH_HD;
        ''' either end may be empty, which leaves that side open.
        ''' </summary>
        Public YoteiYmdFr As String
        Public YoteiYmdTo As String
        ''' <summary>
        ''' Inclusive range on the supplier code; each bound is passed through Com06_ForSql before
        ''' it is quoted into the SQL.
        ''' </summary>
        Public SihskCdFr As String '支払先CD
        Public SihskCdTo As String '支払先CD
        ''' <summary>
        ''' When True, GetData ends by calling Set_AddSihaDen to fill the SIHA_SUMI column.
        ''' </summary>
        Public ShowAddShaDen As Boolean    '未決済日付誤記入指摘リスト付き出力チェックボックス
        ''' <summary>
        ''' Inclusive range on SIME_YMD, converted with Com06_DDto99 like the KAISYU_YMD range.
        ''' </summary>
        Public SimeYmdFr As String
        Public SimeYmdTo As String

        Public SirBnrCd1 As String  '支払先分類１
        ''' <summary>
        ''' Equality filter on SK.EIG_TNT_CD, the same column the EigTanto report kinds use as
        ''' GRP_CD.
        ''' </summary>
        Public SirTanCd As String                        '仕入先担当者コード

        'ラベル「仕入先属性」'
        Public SirskKbn1 As String                       '支払先属性区分１
        ''' <summary>
        ''' SirskKbn1 to SirskKbn5 are independent equality filters on SIRSK_KBN1 to SIRSK_KBN5, and
        ''' all non-empty ones are ANDed together.
        ''' </summary>
        Public SirskKbn2 As String                       '支払先属性区分２
        Public SirskKbn3 As String                       '支払先属性区分３
        Public SirskKbn4 As String                       '支払先属性区分４
        Public SirskKbn5 As String                       '支払先属性区分５

        'ラベル「受領事業所」
        Public SirJigyouCd As String                    '事業所CD     '//ADD 2019/01/16
        ''' <summary>
        ''' When True, a YOT.KAISYU_KIN &lt;&gt; 0 condition drops zero-amount schedule rows;
        ''' Initialize sets it to True.
        ''' </summary>
        Public Jogai_All0 As Boolean                    '金額０以外を出力

        ''' <summary>
        ''' Resets every text filter to empty and ShowAddShaDen to False, sets Tyohyo to the first
        ''' report kind and Jogai_All0 to True, and presets SirJigyouCd from configuration. No value
        ''' from an earlier run is kept as a filter.
        ''' </summary>
        Public Sub Initialize()
            Me.Tyohyo = ReportKind.YoteiYmd_SihskCd
            Me.YoteiYmdFr = ""
            Me.YoteiYmdTo = ""
            Me.SihskCdFr = ""
            Me.SihskCdTo = ""
            Me.ShowAddShaDen = False
            Me.SimeYmdFr = ""
            Me.SimeYmdTo = ""
            Me.SirBnrCd1 = ""
            Me.SirTanCd = ""
            'ラベル「仕入先属性」'
            Me.SirskKbn1 = ""
            Me.SirskKbn2 = ""
            Me.SirskKbn3 = ""
            Me.SirskKbn4 = ""
            Me.SirskKbn5 = ""
            '//ADD 2019/01/16 STA ----------
            If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then
                Me.SirJigyouCd = gstrInpJigyou
            Else
                Me.SirJigyouCd = ""
            End If
            '//ADD 2019/01/16 END ----------
            Me.Jogai_All0 = True

        End Sub
    End Structure
#End Region

#Region "列挙体"
    '帳票種類
    Public Enum ReportKind
        ''' <summary>
        ''' Each value fixes the column layout and sort order. Values starting with EigTanto group
        ''' by SK.EIG_TNT_CD and make GetData build one table per group. Values ending in SihskKm
        ''' place SK.SIRSK_KM in the SIHSK_CD column and sort by it. Where YoteiYmd stands in the
        ''' name decides whether the date goes to KAISYU_YMD1 (date first) or KAISYU_YMD2 (supplier
        ''' first).
        ''' </summary>
        YoteiYmd_SihskCd = 0
        SihskCd_YoteiYmd = 1
        EigTanto_YoteiYmd_SihskCd = 2
        EigTanto_SihskCd_YoteiYmd = 3
        YoteiYmd_SihskKm = 4

        SihskKm_YoteiYmd = 5
        EigTanto_YoteiYmd_SihskKm = 6
        EigTanto_SihskKm_YoteiYmd = 7
    End Enum


    ''' <summary>
    ''' Slot indices into the decGoukei array in GetData. ListEnd only sizes that array: members
    ''' number from 0, so ListEnd - 1 = 6 gives slots 0 to 6, one per amount column.
    ''' </summary>
    Public Enum genmKinCol
        All
        Furikomi
        Genkin
        Tegata
        Kogitte
        Koufuri
        Sonota
        ListEnd
    End Enum

#End Region

#Region "変数"
    ''' <summary>
    ''' Module-level buffer of WHERE fragments. SubMakeJokenSql clears and refills it, and
    ''' SubMakeSql appends it right after WHERE, so it holds only the filters of the latest build.
    ''' </summary>
    Public m_JokenSql As New StringBuilder '抽出条件作成時に使用

#End Region

#Region "関数"
    ''' <summary>
    ''' Runs the schedule query and shapes PO_ds into printable tables, each ending with a total
    ''' row. It returns 0 on success. On any failure it returns -255 with a message in PO_ErrMsg,
    ''' and PO_ds may then hold partly processed tables.
    ''' </summary>
    Public Function GetData(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        Dim strSql As New StringBuilder
        Dim i As Integer
        ' Seven slots, genmKinCol.All to Sonota, reused first for each table's own totals and then
        ' for the overall total.
        Dim decGoukei(genmKinCol.ListEnd - 1) As Decimal
        ' Stays -255 unless the code reaches intRet = 0, so every Exit Try and every caught
        ' exception yields failure.
        Dim intRet As Integer = -255

        Try
            PO_ErrMsg = ""

            '取得データのSQL

            strSql.Append(SubMakeSql(PO_ErrMsg))

            ' SubMakeSql reports problems only through PO_ErrMsg, so a non-empty message stops the
            ' run before any query is sent.
            If PO_ErrMsg <> "" Then
                Exit Try
            End If

            '該当データの取得
            If gcnnMain.ExecuteAdapter(strSql.ToString, PO_ds, "支払予定表") < 0 Then
                ' A negative result from ExecuteAdapter is treated as a failed load.
                PO_ErrMsg = "支払予定表データの読み込みに失敗しました"
                Exit Try
            End If

            ' For the four EigTanto kinds, the query orders by SK.EIG_TNT_CD first, so each
            ' group's rows are contiguous and one pass can cut them into separate tables.
            If m_Joken.Tyohyo = ReportKind.EigTanto_YoteiYmd_SihskCd Or
               m_Joken.Tyohyo = ReportKind.EigTanto_SihskCd_YoteiYmd Or
               m_Joken.Tyohyo = ReportKind.EigTanto_YoteiYmd_SihskKm Or
               m_Joken.Tyohyo = ReportKind.EigTanto_SihskKm_YoteiYmd Then
                ' A starting key that no real GRP_CD is expected to equal, so the first row always
                ' opens a new group.
                Dim strDtKey As String = "＆＆＆＆＆＆＆＆＆＆"    'データの切り替わりポイントのキー設定
                Dim strDtName As String = ""
                Dim table2 As DataTable
                With PO_ds
                    ' VB evaluates the loop bound once. Tables(0) stays the source table
                    ' throughout, because group tables are appended after it.
                    For i = 0 To .Tables(0).Rows.Count - 1
                        If strDtKey = CStr(.Tables(0).Rows(i)("GRP_CD")) Then 'グループキー
                            Continue For
                        End If
                        ' Clone copies only the schema, so each group table starts empty with the
                        ' source columns.
                        table2 = .Tables(0).Clone
                        'グループキー
                        strDtKey = .Tables(0).Rows(i)("GRP_CD")
                        'グループパス名称
                        strDtName = .Tables(0).Rows(i)("GRP_RM").ToString

                        ' Copies rows while the key matches and advances i past the group. It
                        ' stops at the first row of the next group or at Rows.Count.
                        While strDtKey = CStr(.Tables(0).Rows(i)("GRP_CD"))   'キーが等しい間はコピー
                            table2.ImportRow(.Tables(0).Rows(i))
                            i = i + 1
                            If i >= .Tables(0).Rows.Count Then
                                Exit While
                            End If
                        End While
                        ' A DataSet cannot hold two tables with the same name, so a repeated
                        ' GRP_RM gets its key appended. For example, two groups both named X with
                        ' keys 01 and 02 become tables X and X(02).
                        If strDtName <> "" AndAlso .Tables.Contains(strDtName) Then
                            strDtName = strDtName & "(" & strDtKey & ")"
                        End If
                        table2.TableName = strDtName    'グループ名称をテーブル名に設定
                        .Tables.Add(table2)
                        ' Steps back one so the loop's Next lands on the next group's first row
                        ' instead of skipping it. For example, a group in rows 0 to 2 leaves i =
                        ' 3; this line makes it 2, and Next makes it 3 again.
                        i = i - 1
                    Next
                    ' Only the per-group tables remain, in query order.
                    .Tables.RemoveAt(0) '元テーブル削除
                End With
            End If

            '集計行
            With PO_ds
                ' Each table gets its own total row: the single result table for non-EigTanto
                ' kinds, or each group table otherwise.
                For i = 0 To .Tables.Count - 1
                    With .Tables(i)
                        Dim k As Integer

                        ' Reset for each table so a total row covers only its own table.
                        decGoukei(genmKinCol.All) = 0
                        decGoukei(genmKinCol.Furikomi) = 0
                        decGoukei(genmKinCol.Genkin) = 0
                        decGoukei(genmKinCol.Tegata) = 0
                        decGoukei(genmKinCol.Kogitte) = 0
                        decGoukei(genmKinCol.Koufuri) = 0
                        decGoukei(genmKinCol.Sonota) = 0

                        ' Sums every data row; the table has no total row yet at this point.
                        For k = 0 To .Rows.Count - 1

                            decGoukei(genmKinCol.All) += CDec(.Rows(k)("KAISYU_KIN"))                 '回収額
                            decGoukei(genmKinCol.Furikomi) += CDec(.Rows(k)("FURIKOMI"))                  '振込
                            decGoukei(genmKinCol.Genkin) += CDec(.Rows(k)("GENKIN"))                  '現金
                            decGoukei(genmKinCol.Tegata) += CDec(.Rows(k)("TEGATA"))                  '手形
                            decGoukei(genmKinCol.Kogitte) += CDec(.Rows(k)("KOGITTE"))                '小切手
                            decGoukei(genmKinCol.Koufuri) += CDec(.Rows(k)("KOUFURI"))                '口振
                            decGoukei(genmKinCol.Sonota) += CDec(.Rows(k)("SONOTA"))                  'その他

                            ' The dates are rewritten before the total row is added, so the total
                            ' row's empty date fields are never converted.
                            .Rows(k)("KAISYU_YMD1") = Com06_DayFmt(Com06_99toDD(.Rows(k)("KAISYU_YMD1")))         '集計行以外は日付を昭和に変換しておく(ソートのため)
                            .Rows(k)("KAISYU_YMD2") = Com06_DayFmt(Com06_99toDD(.Rows(k)("KAISYU_YMD2")))         '集計行以外は日付を昭和に変換しておく(ソートのため)
                            .Rows(k)("SIME_YMD") = Com06_DayFmt(Com06_99toDD(.Rows(k)("SIME_YMD")))
                        Next

                        ' Empty tables get no total row; the next step deals with them.
                        If .Rows.Count <> 0 Then

                            ' The values fill columns by position in SELECT order: GRP_CD, GRP_RM,
                            ' KAISYU_YMD1, SIHSK_CD (the "＊name計＊" label), SIHSK_RM, KAISYU_YMD2,
                            ' the seven amounts and SIME_YMD. Later columns keep whatever Rows.Add
                            ' leaves.
                            .Rows.Add(CStr(.Rows(0)("GRP_CD")), .Rows(0)("GRP_RM").ToString, "", "＊" & .TableName & "計＊", "", "",
                                                 decGoukei(genmKinCol.All), decGoukei(genmKinCol.Furikomi), decGoukei(genmKinCol.Genkin),
                                                 decGoukei(genmKinCol.Tegata), decGoukei(genmKinCol.Kogitte),
                                                 decGoukei(genmKinCol.Koufuri), decGoukei(genmKinCol.Sonota), "")   'ADD 2020/01/15

                            ' Gives the total row the GAIKOKU_FL value genmGaikokuFl.Uti instead
                            ' of the value left by Rows.Add.
                            .Rows(.Rows.Count - 1).Item("GAIKOKU_FL") = genmGaikokuFl.Uti
                        End If

                    End With
                Next
            End With


            '合計行(支払先順 = 総計が存在しないので削除
            If m_Joken.Tyohyo = ReportKind.YoteiYmd_SihskCd Or
               m_Joken.Tyohyo = ReportKind.SihskCd_YoteiYmd Or
               m_Joken.Tyohyo = ReportKind.YoteiYmd_SihskKm Or
               m_Joken.Tyohyo = ReportKind.SihskKm_YoteiYmd Then

                ' Without grouping, the result is the single table at index 0. If it has no rows
                ' it is removed, leaving PO_ds without tables. Otherwise, the total row added
                ' above is relabeled with gstrKaiRyk, because that row is already the overall
                ' total.
                If PO_ds.Tables(0).Rows.Count = 0 Then
                    PO_ds.Tables.RemoveAt(0)
                Else
                    PO_ds.Tables(0).Rows(PO_ds.Tables(0).Rows.Count - 1).Item("SIHSK_CD") = "＊" & gstrKaiRyk & "計＊"
                End If
            Else

                Dim k As Integer
                Dim tableG As DataTable

                ' For the grouped kinds, the overall total is built from each table's last row,
                ' which is the group total appended above. For example, groups totalling 100 and
                ' 250 give 350.
                decGoukei(genmKinCol.All) = 0
                decGoukei(genmKinCol.Furikomi) = 0
                decGoukei(genmKinCol.Genkin) = 0
                decGoukei(genmKinCol.Tegata) = 0
                decGoukei(genmKinCol.Kogitte) = 0
                decGoukei(genmKinCol.Koufuri) = 0
                decGoukei(genmKinCol.Sonota) = 0

                For k = 0 To PO_ds.Tables.Count - 1
                    tableG = PO_ds.Tables(k)


                    If tableG.Rows.Count = 0 Then
                        PO_ds.Tables.RemoveAt(k)
                    Else
                        decGoukei(genmKinCol.All) += CDec(tableG.Rows(tableG.Rows.Count - 1)("KAISYU_KIN"))
                        decGoukei(genmKinCol.Furikomi) += CDec(tableG.Rows(tableG.Rows.Count - 1)("FURIKOMI"))
                        decGoukei(genmKinCol.Genkin) += CDec(tableG.Rows(tableG.Rows.Count - 1)("GENKIN"))
                        decGoukei(genmKinCol.Tegata) += CDec(tableG.Rows(tableG.Rows.Count - 1)("TEGATA"))
                        decGoukei(genmKinCol.Kogitte) += CDec(tableG.Rows(tableG.Rows.Count - 1)("KOGITTE"))
                        decGoukei(genmKinCol.Koufuri) += CDec(tableG.Rows(tableG.Rows.Count - 1)("KOUFURI"))
                        decGoukei(genmKinCol.Sonota) += CDec(tableG.Rows(tableG.Rows.Count - 1)("SONOTA"))
                    End If

                    ' The overall total row goes into the final table, right after that table's
                    ' own group total, so it prints last. Its GRP_CD and GRP_RM come from that
                    ' table's first row.
                    If k = PO_ds.Tables.Count - 1 Then
                        tableG.Rows.Add(CStr(tableG.Rows(0)("GRP_CD")), tableG.Rows(0)("GRP_RM").ToString, "", "＊" & gstrKaiRyk & "計＊", "", "",
                                             decGoukei(genmKinCol.All), decGoukei(genmKinCol.Furikomi), decGoukei(genmKinCol.Genkin),
                                             decGoukei(genmKinCol.Tegata), decGoukei(genmKinCol.Kogitte),
                                             decGoukei(genmKinCol.Koufuri), decGoukei(genmKinCol.Sonota), "")   'ADD 2020/01/15

                        tableG.Rows(tableG.Rows.Count - 1).Item("GAIKOKU_FL") = genmGaikokuFl.Uti
                    End If

                Next
            End If

            ' Marking runs last, so it sees the finished tables and can skip the total rows at
            ' their ends.
            If m_Joken.ShowAddShaDen Then
                If Set_AddSihaDen(PO_ds, PO_ErrMsg) <> 0 Then
                    Exit Try
                End If
            End If

            intRet = 0

        Catch ex As Exception 'キャッチした例外の内容をメッセージで表示する。
            ' StackTrace().GetFrame(0) is the frame of this method, so the message holds the
            ' exception text followed by the declaring type and the method name.
            Dim sMsg As String
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            sMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & _
                   vbCrLf & sf.GetMethod.Name

            PO_ErrMsg = sMsg

        End Try

        GetData = intRet

    End Function

    'SQL作成
    Public Function SubMakeSql(ByRef PO_ErrMsg As String) As String

        ' Builds the complete SELECT text from m_Joken.Tyohyo and the filters. PO_ErrMsg is only
        ' passed on to SubMakeJokenSql, which does not set it.
        Dim strSql As New System.Text.StringBuilder

        strSql.Length = 0           'SQLクリア
        strSql.AppendLine("SELECT ")

        ' The first six columns always keep the same names and order, because GetData adds total
        ' rows by position; only their sources vary. Kinds without grouping select '' for GRP_CD
        ' and GRP_RM, so GetData's total row still has values to copy.
        Select Case m_Joken.Tyohyo

            Case ReportKind.YoteiYmd_SihskCd
                strSql.AppendLine(" '' AS GRP_CD, ")
                strSql.AppendLine(" '' AS GRP_RM, ")

                strSql.AppendLine(" YOT.KAISYU_YMD AS KAISYU_YMD1, ")
                strSql.AppendLine(" YOT.SIHSK_CD, ")
                strSql.AppendLine(" SK.SIRSK_RM AS SIHSK_RM, ")
                strSql.AppendLine(" '' AS KAISYU_YMD2, ")

            Case ReportKind.SihskCd_YoteiYmd
                strSql.AppendLine(" '' AS GRP_CD, ")
                strSql.AppendLine(" '' AS GRP_RM, ")

                strSql.AppendLine(" '' AS KAISYU_YMD1, ")
                strSql.AppendLine(" YOT.SIHSK_CD, ")
                strSql.AppendLine(" SK.SIRSK_RM AS SIHSK_RM, ")
                strSql.AppendLine(" YOT.KAISYU_YMD AS KAISYU_YMD2, ")

            Case ReportKind.EigTanto_YoteiYmd_SihskCd
                strSql.AppendLine(" SK.EIG_TNT_CD AS GRP_CD, ")
                strSql.AppendLine(" TN.TAN_RM AS GRP_RM, ")

                strSql.AppendLine(" YOT.KAISYU_YMD AS KAISYU_YMD1, ")
                strSql.AppendLine(" YOT.SIHSK_CD, ")
                strSql.AppendLine(" SK.SIRSK_RM AS SIHSK_RM, ")
                strSql.AppendLine(" '' AS KAISYU_YMD2, ")

            Case ReportKind.EigTanto_SihskCd_YoteiYmd
                strSql.AppendLine(" SK.EIG_TNT_CD AS GRP_CD, ")
                strSql.AppendLine(" TN.TAN_RM AS GRP_RM, ")

                strSql.AppendLine(" '' AS KAISYU_YMD1, ")
                strSql.AppendLine(" YOT.SIHSK_CD, ")
                strSql.AppendLine(" SK.SIRSK_RM AS SIHSK_RM, ")
                strSql.AppendLine(" YOT.KAISYU_YMD AS KAISYU_YMD2, ")

            Case ReportKind.YoteiYmd_SihskKm
                strSql.AppendLine(" '' AS GRP_CD, ")
                strSql.AppendLine(" '' AS GRP_RM, ")

                strSql.AppendLine(" YOT.KAISYU_YMD AS KAISYU_YMD1, ")
                ' SIRSK_KM takes the place of the SIHSK_CD column, while the real code remains
                ' available in KEY_SIHSK_CD.
                strSql.AppendLine(" SK.SIRSK_KM AS SIHSK_CD, ")
                strSql.AppendLine(" SK.SIRSK_RM AS SIHSK_RM, ")
                strSql.AppendLine(" '' AS KAISYU_YMD2, ")

            Case ReportKind.SihskKm_YoteiYmd
                strSql.AppendLine(" '' AS GRP_CD, ")
                strSql.AppendLine(" '' AS GRP_RM, ")

                strSql.AppendLine(" '' AS KAISYU_YMD1, ")
                strSql.AppendLine(" SK.SIRSK_KM AS SIHSK_CD, ")
                strSql.AppendLine(" SK.SIRSK_RM AS SIHSK_RM, ")
                strSql.AppendLine(" YOT.KAISYU_YMD AS KAISYU_YMD2, ")

            Case ReportKind.EigTanto_YoteiYmd_SihskKm
                strSql.AppendLine(" SK.EIG_TNT_CD AS GRP_CD, ")
                strSql.AppendLine(" TN.TAN_RM AS GRP_RM, ")

                strSql.AppendLine(" YOT.KAISYU_YMD AS KAISYU_YMD1, ")
                strSql.AppendLine(" SK.SIRSK_KM AS SIHSK_CD, ")
                strSql.AppendLine(" SK.SIRSK_RM AS SIHSK_RM, ")
                strSql.AppendLine(" '' AS KAISYU_YMD2, ")

            Case ReportKind.EigTanto_SihskKm_YoteiYmd
                strSql.AppendLine(" SK.EIG_TNT_CD AS GRP_CD, ")
                strSql.AppendLine(" TN.TAN_RM AS GRP_RM, ")

                strSql.AppendLine(" '' AS KAISYU_YMD1, ")
                strSql.AppendLine(" SK.SIRSK_KM AS SIHSK_CD, ")
                strSql.AppendLine(" SK.SIRSK_RM AS SIHSK_RM, ")
                strSql.AppendLine(" YOT.KAISYU_YMD AS KAISYU_YMD2, ")

        End Select

        ' Each of the five payment-kind columns sums KAISYU_KIN for one KAISYU_SYU_FL value.
        strSql.AppendLine(" SUM(YOT.KAISYU_KIN) AS KAISYU_KIN, ")
        strSql.AppendLine(" SUM( CASE YOT.KAISYU_SYU_FL WHEN " & CInt(FKDef.genmKaisyuSyuFl.Furikomi) & " THEN YOT.KAISYU_KIN ELSE 0 END) AS FURIKOMI, ")
        strSql.AppendLine(" SUM( CASE YOT.KAISYU_SYU_FL WHEN " & CInt(FKDef.genmKaisyuSyuFl.Genkin) & " THEN YOT.KAISYU_KIN ELSE 0 END) AS GENKIN, ")
        strSql.AppendLine(" SUM( CASE YOT.KAISYU_SYU_FL WHEN " & CInt(FKDef.genmKaisyuSyuFl.Tegata) & " THEN YOT.KAISYU_KIN ELSE 0 END) AS TEGATA, ")
        strSql.AppendLine(" SUM( CASE YOT.KAISYU_SYU_FL WHEN " & CInt(FKDef.genmKaisyuSyuFl.Kogitte) & " THEN YOT.KAISYU_KIN ELSE 0 END) AS KOGITTE, ")
        strSql.AppendLine(" SUM( CASE YOT.KAISYU_SYU_FL WHEN " & CInt(FKDef.genmKaisyuSyuFl.Koufuri) & " THEN YOT.KAISYU_KIN ELSE 0 END) AS KOUFURI, ")
        ' SONOTA takes flags below Furikomi or above Koufuri. The six columns add up to KAISYU_KIN
        ' only when every flag between those bounds is one of the five listed values.
        strSql.AppendLine(" SUM( CASE  WHEN YOT.KAISYU_SYU_FL < " & CInt(FKDef.genmKaisyuSyuFl.Furikomi) & " THEN YOT.KAISYU_KIN WHEN YOT.KAISYU_SYU_FL > " & CInt(FKDef.genmKaisyuSyuFl.Koufuri) & " THEN YOT.KAISYU_KIN ELSE 0 END) AS SONOTA, ")
        ' SIME_YMD is also in every GROUP BY, so a date and supplier pair with two SIME_YMD values
        ' yields two rows.
        strSql.AppendLine(" YOT.SIME_YMD AS SIME_YMD ")


        ' The same per-kind split is applied to UTI_KAIK_KIN and UTI_MIHA_KIN; GetData does not
        ' sum these columns into the total rows.
        strSql.AppendLine(" , SUM( CASE YOT.KAISYU_SYU_FL WHEN " & CInt(FKDef.genmKaisyuSyuFl.Furikomi) & " THEN YOT.UTI_KAIK_KIN ELSE 0 END) AS UTI_KAIK_FURIKOMI ")               'ADD 2020/01/15
        strSql.AppendLine(" , SUM( CASE YOT.KAISYU_SYU_FL WHEN " & CInt(FKDef.genmKaisyuSyuFl.Genkin) & " THEN YOT.UTI_KAIK_KIN ELSE 0 END) AS UTI_KAIK_GENKIN ")                  'ADD 2020/01/15
        strSql.AppendLine(" , SUM( CASE YOT.KAISYU_SYU_FL WHEN " & CInt(FKDef.genmKaisyuSyuFl.Tegata) & " THEN YOT.UTI_KAIK_KIN ELSE 0 END) AS UTI_KAIK_TEGATA ")                     'ADD 2020/01/15
        strSql.AppendLine(" , SUM( CASE YOT.KAISYU_SYU_FL WHEN " & CInt(FKDef.genmKaisyuSyuFl.Kogitte) & " THEN YOT.UTI_KAIK_KIN ELSE 0 END) AS UTI_KAIK_KOGITTE ")                 'ADD 2020/01/15
        strSql.AppendLine(" , SUM( CASE YOT.KAISYU_SYU_FL WHEN " & CInt(FKDef.genmKaisyuSyuFl.Koufuri) & " THEN YOT.UTI_KAIK_KIN ELSE 0 END) AS UTI_KAIK_KOUFURI ")                'ADD 2020/01/15

        strSql.AppendLine(" , SUM( CASE YOT.KAISYU_SYU_FL WHEN " & CInt(FKDef.genmKaisyuSyuFl.Furikomi) & " THEN YOT.UTI_MIHA_KIN ELSE 0 END) AS UTI_MIHA_FURIKOMI ")                  'ADD 2020/01/15
        strSql.AppendLine(" , SUM( CASE YOT.KAISYU_SYU_FL WHEN " & CInt(FKDef.genmKaisyuSyuFl.Genkin) & " THEN YOT.UTI_MIHA_KIN ELSE 0 END) AS UTI_MIHA_GENKIN ")                     'ADD 2020/01/15
        strSql.AppendLine(" , SUM( CASE YOT.KAISYU_SYU_FL WHEN " & CInt(FKDef.genmKaisyuSyuFl.Tegata) & " THEN YOT.UTI_MIHA_KIN ELSE 0 END) AS UTI_MIHA_TEGATA ")                    'ADD 2020/01/15
        strSql.AppendLine(" , SUM( CASE YOT.KAISYU_SYU_FL WHEN " & CInt(FKDef.genmKaisyuSyuFl.Kogitte) & " THEN YOT.UTI_MIHA_KIN ELSE 0 END) AS UTI_MIHA_KOGITTE ")                'ADD 2020/01/15
        strSql.AppendLine(" , SUM( CASE YOT.KAISYU_SYU_FL WHEN " & CInt(FKDef.genmKaisyuSyuFl.Koufuri) & " THEN YOT.UTI_MIHA_KIN ELSE 0 END) AS UTI_MIHA_KOUFURI ")               'ADD 2020/01/15

        ' Placeholders: Set_AddSihaDen fills SIHA_SUMI, while ADD_SIHA_DEN stays 0 here.
        strSql.AppendLine(" , '' AS SIHA_SUMI ")
        strSql.AppendLine(" , 0 AS ADD_SIHA_DEN ")

        strSql.AppendLine(" ,SK.GAIKOKU_FL AS GAIKOKU_FL ")                                                     'ADD 2020/06/04
        ' Keeps the raw supplier code even when SIHSK_CD holds SIRSK_KM, so Set_AddSihaDen can
        ' match D81 rows and search the supplier.
        strSql.AppendLine(" ,YOT.SIHSK_CD AS KEY_SIHSK_CD ")

        strSql.AppendLine("FROM ")
        strSql.AppendLine(" R23_KESAI_YOTEI AS YOT ")
        strSql.AppendLine(" INNER JOIN M42_SIRSK AS SK ON ")
        strSql.AppendLine(" SK.SIRSK_CD = YOT.SIHSK_CD AND SK.KAISYA_CD = '" & gstrKaiCd & "'")
        ' A LEFT JOIN, so suppliers without a matching M29_TANTO row still appear, with a null
        ' TAN_RM.
        strSql.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ")
        strSql.AppendLine(" TN.TAN_CD = SK.EIG_TNT_CD AND TN.KAISYA_CD = '" & gstrKaiCd & "'")
        strSql.AppendLine("WHERE ")

        ' Refills m_JokenSql, whose fragments all end in AND. The company condition appended next
        ' closes that chain, and with no filters it is the only condition.
        SubMakeJokenSql(PO_ErrMsg)
        strSql.Append(m_JokenSql)

        strSql.AppendLine(" YOT.KAISYA_CD = '" & gstrKaiCd & "' ")


        ' GROUP BY lists each non-aggregated selected column for the kind. ORDER BY puts
        ' SK.EIG_TNT_CD first for the EigTanto kinds, which the table split in GetData relies on.
        Select Case m_Joken.Tyohyo

            Case ReportKind.YoteiYmd_SihskCd
                strSql.AppendLine("GROUP BY YOT.KAISYU_YMD, YOT.SIHSK_CD, SK.SIRSK_RM, YOT.SIME_YMD ")
                strSql.AppendLine(" ,SK.GAIKOKU_FL ")                                                             'ADD 2020/06/04
                strSql.AppendLine("ORDER BY YOT.KAISYU_YMD, YOT.SIHSK_CD ")

            Case ReportKind.SihskCd_YoteiYmd
                strSql.AppendLine("GROUP BY YOT.SIHSK_CD, YOT.KAISYU_YMD, SK.SIRSK_RM, YOT.SIME_YMD ")
                strSql.AppendLine(" ,SK.GAIKOKU_FL ")                                                             'ADD 2020/06/04
                strSql.AppendLine("ORDER BY YOT.SIHSK_CD, YOT.KAISYU_YMD ")

            Case ReportKind.EigTanto_YoteiYmd_SihskCd
                strSql.AppendLine("GROUP BY SK.EIG_TNT_CD, YOT.KAISYU_YMD, YOT.SIHSK_CD, SK.SIRSK_RM, TN.TAN_RM, YOT.SIME_YMD ")
                strSql.AppendLine(" ,SK.GAIKOKU_FL ")                                                             'ADD 2020/06/04
                strSql.AppendLine("ORDER BY SK.EIG_TNT_CD, YOT.KAISYU_YMD, YOT.SIHSK_CD ")

            Case ReportKind.EigTanto_SihskCd_YoteiYmd
                strSql.AppendLine("GROUP BY SK.EIG_TNT_CD, YOT.SIHSK_CD, YOT.KAISYU_YMD, SK.SIRSK_RM, TN.TAN_RM, YOT.SIME_YMD ")
                strSql.AppendLine(" ,SK.GAIKOKU_FL ")
                strSql.AppendLine("ORDER BY SK.EIG_TNT_CD, YOT.SIHSK_CD, YOT.KAISYU_YMD ")

            Case ReportKind.YoteiYmd_SihskKm
                strSql.AppendLine("GROUP BY YOT.KAISYU_YMD, YOT.SIHSK_CD, SK.SIRSK_KM, SK.SIRSK_RM, YOT.SIME_YMD ")
                strSql.AppendLine(" ,SK.GAIKOKU_FL ")                                                             'ADD 2020/06/04
                strSql.AppendLine("ORDER BY YOT.KAISYU_YMD, SK.SIRSK_KM ")

            Case ReportKind.SihskKm_YoteiYmd
                strSql.AppendLine("GROUP BY YOT.SIHSK_CD, SK.SIRSK_KM, YOT.KAISYU_YMD, SK.SIRSK_RM, YOT.SIME_YMD ")
                strSql.AppendLine(" ,SK.GAIKOKU_FL ")                                                             'ADD 2020/06/04
                strSql.AppendLine("ORDER BY SK.SIRSK_KM, YOT.KAISYU_YMD ")

            Case ReportKind.EigTanto_YoteiYmd_SihskKm
                strSql.AppendLine("GROUP BY SK.EIG_TNT_CD, YOT.KAISYU_YMD, YOT.SIHSK_CD, SK.SIRSK_KM, SK.SIRSK_RM, TN.TAN_RM, YOT.SIME_YMD ")
                strSql.AppendLine(" ,SK.GAIKOKU_FL ")                                                             'ADD 2020/06/04
                strSql.AppendLine("ORDER BY SK.EIG_TNT_CD, YOT.KAISYU_YMD, SK.SIRSK_KM ")

            Case ReportKind.EigTanto_SihskKm_YoteiYmd
                strSql.AppendLine("GROUP BY SK.EIG_TNT_CD, YOT.SIHSK_CD, SK.SIRSK_KM, YOT.KAISYU_YMD, SK.SIRSK_RM, TN.TAN_RM, YOT.SIME_YMD ")
                strSql.AppendLine(" ,SK.GAIKOKU_FL ")                                                             'ADD 2020/06/04
                strSql.AppendLine("ORDER BY SK.EIG_TNT_CD, SK.SIRSK_KM, YOT.KAISYU_YMD ")

        End Select

        SubMakeSql = strSql.ToString

    End Function

    '該当データの作成
    Public Function SubMakeJokenSql(ByRef PO_ErrMsg As String) As Integer
        ' Rebuilds m_JokenSql from m_Joken, where each non-empty field adds one condition followed
        ' by AND. It always returns 0 and leaves PO_ErrMsg untouched.
        Dim intRet As Integer = -255
        Dim strSql As New StringBuilder

        'StringBuilderオブジェクトClear
        m_JokenSql.Length = 0

        With m_Joken
            ' Date bounds are converted with Com06_DDto99 before quoting, while code values pass
            ' through Com06_ForSql instead.
            If .YoteiYmdFr <> "" Then
                m_JokenSql.Append(" YOT.KAISYU_YMD >= '" & Com06_DDto99(.YoteiYmdFr) & "' AND")
            End If

            If .YoteiYmdTo <> "" Then
                m_JokenSql.Append(" YOT.KAISYU_YMD <= '" & Com06_DDto99(.YoteiYmdTo) & "' AND")
            End If

            If .SihskCdFr <> "" Then
                m_JokenSql.Append(" YOT.SIHSK_CD >= '" & Com06_ForSql(.SihskCdFr, False) & "' AND")
            End If

            If .SihskCdTo <> "" Then
                m_JokenSql.Append(" YOT.SIHSK_CD <= '" & Com06_ForSql(.SihskCdTo, False) & "' AND")
            End If

            If .SimeYmdFr <> "" Then
                m_JokenSql.Append(" YOT.SIME_YMD >= '" & Com06_DDto99(.SimeYmdFr) & "' AND")
            End If

            If .SimeYmdTo <> "" Then
                m_JokenSql.Append(" YOT.SIME_YMD <= '" & Com06_DDto99(.SimeYmdTo) & "' AND")
            End If

            If .SirBnrCd1 <> "" Then
                m_JokenSql.Append(" SK.SIRSK_BNR_CD1 = '" & Com06_ForSql(.SirBnrCd1, False) & "' AND")
            End If

            If .SirTanCd <> "" Then
                m_JokenSql.Append(" SK.EIG_TNT_CD = '" & Com06_ForSql(.SirTanCd, False) & "' AND")
            End If

            '======================================================
            'ラベル「仕入先属性」
            If .SirskKbn1 <> "" Then
                m_JokenSql.Append(" SK.SIRSK_KBN1 = '" & Com06_ForSql(.SirskKbn1, False) & "' AND")
            End If
            If .SirskKbn2 <> "" Then
                m_JokenSql.Append(" SK.SIRSK_KBN2 = '" & Com06_ForSql(.SirskKbn2, False) & "' AND")
            End If
            If .SirskKbn3 <> "" Then
                m_JokenSql.Append(" SK.SIRSK_KBN3 = '" & Com06_ForSql(.SirskKbn3, False) & "' AND")
            End If
            If .SirskKbn4 <> "" Then
                m_JokenSql.Append(" SK.SIRSK_KBN4 = '" & Com06_ForSql(.SirskKbn4, False) & "' AND")
            End If
            If .SirskKbn5 <> "" Then
                m_JokenSql.Append(" SK.SIRSK_KBN5 = '" & Com06_ForSql(.SirskKbn5, False) & "' AND")
            End If
            '======================================================

            '//ADD 2019/01/16 STAT ----------
            If .SirJigyouCd <> "" Then
                m_JokenSql.Append(" SK.JIGYOU_CD = '" & Com06_ForSql(.SirJigyouCd, False) & "' AND")
            End If
            '//ADD 2019/01/16 END ----------

            If .Jogai_All0 Then
                ' Because Initialize turns this on, zero-amount schedule rows are excluded unless
                ' the option is cleared.
                m_JokenSql.Append(" YOT.KAISYU_KIN <> 0 AND ")
            End If

        End With

        intRet = 0

        SubMakeJokenSql = intRet

    End Function

    ''' <summary>
    ''' Loads D81_SHA_HD totals per DEN_YMD and SIHSK_CD into PO_ds for Set_AddSihaDen, applying
    ''' most of the m_Joken supplier filters. Returns 0, or -255 with PO_ErrMsg set.
    ''' </summary>
    Private Function GetD81_SIH_HD(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim strSql As New System.Text.StringBuilder '//ADD 2015/04/23
        Dim intRet As Integer = -255

        Try
            PO_ErrMsg = ""

            strSql.Length = 0           'SQLクリア
            strSql.AppendLine("SELECT  ")
            ' Summing TOTAL_KIN grouped by DEN_YMD, SIHSK_CD and SIRSK_RM gives one row per date
            ' and supplier, which is the key Set_AddSihaDen matches on.
            strSql.AppendLine("D81.DEN_YMD, D81.SIHSK_CD, SUM(D81.TOTAL_KIN) AS TOTAL_KIN, M42.SIRSK_RM ")         'CHG 2019/09/19
            strSql.AppendLine("FROM D81_SHA_HD D81")
            ' The LEFT JOIN keeps D81 rows without an M42 match, but any M42 equality filter below
            ' drops them, because a null never equals a value.
            strSql.AppendLine("LEFT JOIN M42_SIRSK AS M42 ON ")
            strSql.AppendLine(" M42.SIRSK_CD = D81.SIHSK_CD AND ")
            strSql.AppendLine(" M42.KAISYA_CD = '" & gstrKaiCd & "'")
            strSql.AppendLine("WHERE ")
            With m_Joken
                If .YoteiYmdFr <> "" Then
                    strSql.Append(" D81.DEN_YMD >= '" & .YoteiYmdFr & "' AND")
                End If

                If .YoteiYmdTo <> "" Then
                    strSql.Append(" D81.DEN_YMD <= '" & .YoteiYmdTo & "' AND")
                End If

                If .SihskCdFr <> "" Then
                    strSql.Append(" D81.SIHSK_CD >= '" & Com06_ForSql(.SihskCdFr, False) & "' AND")
                End If

                If .SihskCdTo <> "" Then
                    strSql.Append(" D81.SIHSK_CD <= '" & Com06_ForSql(.SihskCdTo, False) & "' AND")
                End If

                If .SimeYmdFr <> "" Then
                    m_JokenSql.Append(" D81.SIME_YMD >= '" & Com06_DDto99(.SimeYmdFr) & "' AND")
                End If

                If .SimeYmdTo <> "" Then
                    m_JokenSql.Append(" D81.SIME_YMD <= '" & Com06_DDto99(.SimeYmdTo) & "' AND")
                End If

                If .SirBnrCd1 <> "" Then
                    strSql.Append(" M42.SIRSK_BNR_CD1 = '" & Com06_ForSql(.SirBnrCd1, False) & "' AND")
                End If

                If .SirTanCd <> "" Then
                    strSql.Append(" M42.EIG_TNT_CD = '" & Com06_ForSql(.SirTanCd, False) & "' AND")
                End If

                '======================================================
                'ラベル「仕入先属性」
                If .SirskKbn1 <> "" Then
                    strSql.Append(" M42.SIRSK_KBN1 = '" & Com06_ForSql(.SirskKbn1, False) & "' AND")
                End If
                If .SirskKbn2 <> "" Then
                    strSql.Append(" M42.SIRSK_KBN2 = '" & Com06_ForSql(.SirskKbn2, False) & "' AND")
                End If
                If .SirskKbn3 <> "" Then
                    strSql.Append(" M42.SIRSK_KBN3 = '" & Com06_ForSql(.SirskKbn3, False) & "' AND")
                End If
                If .SirskKbn4 <> "" Then
                    strSql.Append(" M42.SIRSK_KBN4 = '" & Com06_ForSql(.SirskKbn4, False) & "' AND")
                End If
                If .SirskKbn5 <> "" Then
                    strSql.Append(" M42.SIRSK_KBN5 = '" & Com06_ForSql(.SirskKbn5, False) & "' AND")
                End If
                '======================================================

                '//ADD 2019/01/16 STAT ----------
                If .SirJigyouCd <> "" Then
                    strSql.Append(" M42.JIGYOU_CD = '" & Com06_ForSql(.SirJigyouCd, False) & "' AND")
                End If
                '//ADD 2019/01/16 END ----------


            End With
            ' Closes the AND chain, as in SubMakeSql.
            strSql.AppendLine(" D81.KAISYA_CD = '" & gstrKaiCd & "' ")

            strSql.AppendLine(" GROUP BY D81.DEN_YMD, D81.SIHSK_CD, M42.SIRSK_RM ")          'CHG 2019/09/19

            '---------------------------------------------------------------------------------------
            '   該当データの取得
            '---------------------------------------------------------------------------------------
            If gcnnMain.ExecuteAdapter(strSql.ToString, PO_ds, "") < 0 Then
                ' A negative result from ExecuteAdapter counts as a failed load.
                PO_ErrMsg = "支払ﾃﾞｰﾀの読み込みに失敗しました"
                Exit Try
            End If

            intRet = 0

        Catch ex As Exception 'キャッチした例外の内容をメッセージで表示する。
            Dim sMsg As String
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            sMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString &
                   vbCrLf & sf.GetMethod.Name

            PO_ErrMsg = sMsg

        End Try

        Return intRet

    End Function

    ''' <summary>
    ''' Sets SIHA_SUMI on each data row of each table in PO_ds. A row gets "締済" when the supplier's
    ''' last closing date already covers its date. Otherwise it gets "済" or "済※" when D81 has a row
    ''' for the same date and supplier, with an equal or differing TOTAL_KIN. A row with neither
    ''' keeps ''.
    ''' </summary>
    Public Function Set_AddSihaDen(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim intRet As Integer = -255 '//ADD 2015/04/23
        ' One argument block is reused for every row, and Initialize clears it before each use.
        Dim typSimeYmdChkArgs As New gtypSimeYmdChkArgs 'AppContext 「支払済み判定」用 '//ADD 2015/04/23
        Try
            PO_ErrMsg = ""

            Dim table As New DataTable
            Dim table2 As New DataTable
            Dim ds As New DataSet
            Dim strTotalKIn As String = "TOTAL_KIN"


            ' The D81 totals are loaded once and then searched in memory for each row.
            If GetD81_SIH_HD(ds, PO_ErrMsg) <> 0 Then
                Exit Try
            End If

            table = ds.Tables(0)

            For k As Integer = 0 To PO_ds.Tables.Count - 1
                table2 = PO_ds.Tables(k)

                ' Stops at Count - 2 to skip each table's last row, which is the total row GetData
                ' appended.
                For i As Integer = 0 To table2.Rows.Count - 2

                    Dim strHidukeKey As String
                    ' Only one of KAISYU_YMD1 and KAISYU_YMD2 carries the date for a given report
                    ' kind. Slashes are removed before the key is compared with DEN_YMD.
                    If Replace(table2.Rows(i).Item("KAISYU_YMD1").ToString, "/", "") <> "" Then
                        strHidukeKey = Replace(table2.Rows(i).Item("KAISYU_YMD1").ToString, "/", "")
                    Else
                        strHidukeKey = Replace(table2.Rows(i).Item("KAISYU_YMD2").ToString, "/", "")

                    End If

                    ' KEY_SIHSK_CD holds the real supplier code, even for kinds where SIHSK_CD
                    ' shows SIRSK_KM.
                    Dim strKensakuKey As String = table2.Rows(i).Item("KEY_SIHSK_CD").ToString

                    '支払処理（締め処理）をしない発注先の場合(判定しない)
                    If gunySIHAKYOKA_KBN = 0 AndAlso
                                   FK02.FK02_Search_Sihsk(strKensakuKey, False, FK02.FK02Siyokbn.SiyoAll, "", 0, 0) = 0 Then

                        '締め処理をしているか、日付を元に判定'//ADD 2015/04/23 ↓↓↓↓↓↓
                        Dim str締処理後日付 As String = ""

                        ' Reached only when gunySIHAKYOKA_KBN is 0 and FK02_Search_Sihsk returns
                        ' 0; the settings below are then read from gusrFK02_Sihsk. Closing days
                        ' are left-padded to two characters, so 5 becomes "05".
                        typSimeYmdChkArgs.Initialize()
                        typSimeYmdChkArgs.SIME_TYPE = gusrFK02_Sihsk.SIME_TYPE
                        typSimeYmdChkArgs.KAISYU_CD(0) = gusrFK02_Sihsk.KAISYU_CD_TUDO
                        typSimeYmdChkArgs.SIME_YMD(1) = gusrFK02_Sihsk.SIME_YMD1.ToString.PadLeft(2, "0"c)
                        typSimeYmdChkArgs.KAISYU_CD(1) = gusrFK02_Sihsk.KAISYU_CD1.Trim
                        typSimeYmdChkArgs.SIME_YMD(2) = gusrFK02_Sihsk.SIME_YMD2.ToString.PadLeft(2, "0"c)
                        typSimeYmdChkArgs.KAISYU_CD(2) = gusrFK02_Sihsk.KAISYU_CD2.Trim
                        typSimeYmdChkArgs.SIME_YMD(3) = gusrFK02_Sihsk.SIME_YMD3.ToString.PadLeft(2, "0"c)
                        typSimeYmdChkArgs.KAISYU_CD(3) = gusrFK02_Sihsk.KAISYU_CD3.Trim

                        ' FK01_CalcSimeYmd takes the row's date and the supplier's closing
                        ' settings and writes the resulting closing date into str締処理後日付.
                        FK01_CalcSimeYmd(strHidukeKey, typSimeYmdChkArgs.SIME_TYPE, typSimeYmdChkArgs.SIME_YMD, typSimeYmdChkArgs.KET_MD, str締処理後日付)

                        If gusrFK02_Sihsk.SHA_SIM_YMD <> "" Then
                            ' A supplier without SHA_SIM_YMD skips this check. Otherwise the two
                            ' dates are compared as strings, which orders them correctly only when
                            ' both share one fixed-width layout. A row marked "締済" skips the D81
                            ' lookup.
                            Dim str最終締め処理日付 As String = Com06_99toDD(gusrFK02_Sihsk.SHA_SIM_YMD)
                            '最終締(支払)日付＞＝締処理後日付ならContinue
                            If str最終締め処理日付 >= str締処理後日付 Then
                                table2.Rows(i)("SIHA_SUMI") = "締済"
                                Continue For

                            End If
                        End If
                        '締め処理をしているか、日付を元に判定 ↑↑↑↑↑↑↑    '//ADD 2015/04/23

                    End If

                    ' Matches on the date key and the real supplier code; only the first row,
                    ' after sorting by DEN_YMD, is used.
                    Dim MTArray() As DataRow = table.Select("DEN_YMD" & " ='" & strHidukeKey & "'" & "AND SIHSK_CD ='" & strKensakuKey & "'", "DEN_YMD ASC")

                    If MTArray.Length <> 0 Then

                        ' Equal amounts give "済" and any difference gives "済※". For example, a
                        ' TOTAL_KIN of 48000 against a KAISYU_KIN of 50000 gives "済※".
                        If CDec(MTArray(0).Item(strTotalKIn)) = CDec(table2.Rows(i).Item("KAISYU_KIN")) Then
                            table2.Rows(i).Item("SIHA_SUMI") = "済"
                        Else
                            table2.Rows(i).Item("SIHA_SUMI") = "済※"
                        End If

                    End If

                Next
            Next

            intRet = 0

        Catch ex As Exception 'キャッチした例外の内容をメッセージで表示する。
            Dim sMsg As String
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            sMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString &
                   vbCrLf & sf.GetMethod.Name

            PO_ErrMsg = sMsg

        End Try

        Return intRet

    End Function

#End Region

End Module
