' Builds the collection-schedule query from the filter in m_Joken, runs it into a DataSet and
' reshapes the result for output. GetData calls SubMakeSql, which calls SubMakeJokenSql to refill
' the shared m_JokenSql builder with WHERE conditions before appending it, so m_Joken must be
' filled before GetData runs. For the four EigTanto report kinds, GetData splits the single result
' table into one table per GRP_CD. Every non-empty table then gets a subtotal row, and a closing
' total row labelled with gstrKaiRyk is added. Joken carries the filter, TyohyoSyu picks column
' layout and sort order, and genmKinCol indexes the seven amount totals.
Option Strict On
Option Explicit On
Module MDL_LU20_001
    '回収予定表
    ' ''+------------------------------------------------------------------------------------------+
    ' ''|[機能]
    ' ''|   SQL文作成・データセット作成処理
    ' ''|
    ' ''|[引数]
    ' ''|   PO_ds      データセット
    ' ''|   PO_ErrMsg  エラーメッセージ
    ' ''|
    ' ''|[戻り値]
    ' ''|   　０    ：正常
    ' ''|   　０以外：エラー
    ' ''+------------------------------------------------------------------------------------------+
    Public Function GetData(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        'EXCEL出力用
        Dim sbSql As New System.Text.StringBuilder
        ' Indexed by genmKinCol, whose ListEnd value (7) equals the element count.
        Dim grpingCol() As Decimal = {0, 0, 0, 0, 0, 0, 0} '金額（01:回収金額,02:振込,03:現金,04:手形,05:小切手,06:口座振替,07:その他）

        ' Stays -255 on every early exit and on an exception; only reaching the end of the Try
        ' sets 0, and failures leave their text in PO_ErrMsg.
        GetData = -255
        Try
            PO_ErrMsg = ""

            ' SubMakeSql reports problems through PO_ErrMsg, so a non-empty message stops before
            ' any query runs.
            sbSql.Append(SubMakeSql(PO_ErrMsg))
            If PO_ErrMsg <> "" Then Exit Try

            If FK01.gcnnMain.ExecuteAdapter(sbSql.ToString, PO_ds, C_MSGBOX_TITLE) < 0 Then
                PO_ErrMsg = "回収予定表データの読み込みに失敗しました"
                Exit Try
            End If

            '帳票区分が担当者指定の場合、グルーピングを行う
            If m_Joken.Tyohyo = TyohyoSyu.EigTanto_YoteiYmd_SeqskCd Or _
                m_Joken.Tyohyo = TyohyoSyu.EigTanto_SeqskCd_YoteiYmd Or _
                    m_Joken.Tyohyo = TyohyoSyu.EigTanto_YoteiYmd_SeqskKm Or _
                        m_Joken.Tyohyo = TyohyoSyu.EigTanto_SeqskKm_YoteiYmd Then

                'テーブル追加(グループ追加)
                Dim strGRP_CD As String = "＆＆＆＆＆＆＆＆＆＆"   'データセット内0行目のGrp_Cd
                ' Splitting depends on the rows arriving sorted by GRP_CD, which each EigTanto
                ' ORDER BY ensures by listing TK.EIG_TNT_CD first; strGRP_CD starts at a fixed
                ' value so the first row is compared against it and opens the first group.
                Dim strGRP_RM As String = ""   'データセット内0行目のGrp_rm

                'データテーブルクローン
                For I As Integer = 0 To PO_ds.Tables(0).Rows.Count - 1
                    'グループ先頭データの場合、グループデータテーブル新規作成とデータテーブル名を追加
                    If strGRP_CD <> CStr(PO_ds.Tables(0).Rows(I).Item("GRP_CD")) Then

                        'グループテーブル新規作成
                        Dim dtGrpTbl As DataTable = PO_ds.Tables(0).Clone

                        'カレント行のコードを記録
                        strGRP_CD = CStr(PO_ds.Tables(0).Rows(I).Item("GRP_CD"))
                        ' GRP_RM becomes the table name, which becomes the sheet name.
                        strGRP_RM = PO_ds.Tables(0).Rows(I).Item("GRP_RM").ToString

                        While strGRP_CD = CStr(PO_ds.Tables(0).Rows(I).Item("GRP_CD"))
                            'グループテーブルにデータテーブルの行をインポート
                            dtGrpTbl.ImportRow(PO_ds.Tables(0).Rows(I))
                            I += 1   'データテーブル次行移動

                            ' Stops at the table end so Rows(I) is never read past the last row.
                            If I >= PO_ds.Tables(0).Rows.Count Then
                                Exit While
                            End If
                        End While

                        'グループテーブルに名称（GRP_RM）を追加
                        If strGRP_RM <> "" AndAlso PO_ds.Tables.Contains(strGRP_RM) Then
                            ' DataSet table names must be unique, so a repeated name gets its code
                            ' appended: two groups named X with codes 01 and 02 become tables "X"
                            ' and "X(02)".
                            strGRP_RM = strGRP_RM & "(" & strGRP_CD & ")"
                        End If
                        dtGrpTbl.TableName = strGRP_RM

                        'グループテーブルをデータセット末尾に追加
                        PO_ds.Tables.Add(dtGrpTbl)
                        I -= 1

                    End If
                Next

                '０行目削除
                PO_ds.Tables.RemoveAt(0)

            End If

            '見出し行追加
            For I As Integer = 0 To PO_ds.Tables.Count - 1
                Dim dsTbl As DataTable = PO_ds.Tables(I)
                ' Totals restart for each table, so each subtotal covers only its own group.
                grpingCol(genmKinCol.All) = 0
                grpingCol(genmKinCol.Furikomi) = 0
                grpingCol(genmKinCol.Genkin) = 0
                grpingCol(genmKinCol.Tegata) = 0
                grpingCol(genmKinCol.Kogitte) = 0
                grpingCol(genmKinCol.Koufuri) = 0
                grpingCol(genmKinCol.Sonota) = 0

                For J As Integer = 0 To dsTbl.Rows.Count - 1
                    ' Amounts are summed before the subtotal row is added, so that row never
                    ' counts itself.
                    grpingCol(genmKinCol.All) += CDec(dsTbl.Rows(J).Item("KAISYU_KIN"))
                    grpingCol(genmKinCol.Furikomi) += CDec(dsTbl.Rows(J).Item("FURIKOMI"))
                    grpingCol(genmKinCol.Genkin) += CDec(dsTbl.Rows(J).Item("GENKIN"))
                    grpingCol(genmKinCol.Tegata) += CDec(dsTbl.Rows(J).Item("TEGATA"))
                    grpingCol(genmKinCol.Kogitte) += CDec(dsTbl.Rows(J).Item("KOGITTE"))
                    grpingCol(genmKinCol.Koufuri) += CDec(dsTbl.Rows(J).Item("KOUFURI"))
                    grpingCol(genmKinCol.Sonota) += CDec(dsTbl.Rows(J).Item("SONOTA"))
                    ' The three date columns are rewritten in place through the Com06 conversion
                    ' and format helpers, once per data row.
                    dsTbl.Rows(J).Item("KAISYU_YMD1") = Com06.Com06_DayFmt(Com06.Com06_99toDD(CStr(dsTbl.Rows(J).Item("KAISYU_YMD1"))))
                    dsTbl.Rows(J).Item("KAISYU_YMD2") = Com06.Com06_DayFmt(Com06.Com06_99toDD(CStr(dsTbl.Rows(J).Item("KAISYU_YMD2"))))
                    dsTbl.Rows(J).Item("SIME_YMD") = Com06.Com06_DayFmt(Com06.Com06_99toDD(CStr(dsTbl.Rows(J).Item("SIME_YMD"))))
                Next
                ' An empty table gets no subtotal, which the later total step relies on to detect
                ' and drop it.
                If dsTbl.Rows.Count <> 0 Then
                    ' Values follow the SELECT column order (GRP_CD, GRP_RM, KAISYU_YMD1,
                    ' SEQSK_CD, SEQSK_RM, KAISYU_YMD2, seven amounts, SIME_YMD), so the "＊name計＊"
                    ' label lands in SEQSK_CD.
                    dsTbl.Rows.Add(CStr(dsTbl.Rows(0).Item("GRP_CD")), dsTbl.Rows(0).Item("GRP_RM").ToString, "", "＊" & dsTbl.Rows(0).Item("GRP_RM").ToString & "計＊", _
                        "", "", grpingCol(genmKinCol.All), grpingCol(genmKinCol.Furikomi), grpingCol(genmKinCol.Genkin) _
                        , grpingCol(genmKinCol.Tegata), grpingCol(genmKinCol.Kogitte), grpingCol(genmKinCol.Koufuri), grpingCol(genmKinCol.Sonota), "")
                End If
            Next

            ' These kinds produce a single table; an empty one is removed, so the caller gets no
            ' tables. Otherwise its last row, the subtotal just added (labelled "＊計＊" because
            ' GRP_RM is ''), is relabelled with gstrKaiRyk and serves as the total.
            If m_Joken.Tyohyo = TyohyoSyu.YoteiYmd_SeqskCd Or _
                m_Joken.Tyohyo = TyohyoSyu.SeqskCd_YoteiYmd Or _
                    m_Joken.Tyohyo = TyohyoSyu.YoteiYmd_SeqskKm Or _
                        m_Joken.Tyohyo = TyohyoSyu.SeqskKm_YoteiYmd Then

                If PO_ds.Tables(0).Rows.Count = 0 Then
                    PO_ds.Tables.RemoveAt(0)
                Else
                    '合計行追加
                    PO_ds.Tables(0).Rows(PO_ds.Tables(0).Rows.Count - 1).Item("SEQSK_CD") = "＊" & gstrKaiRyk & "計＊"
                End If
            Else
                '総合計行追加
                grpingCol(genmKinCol.All) = 0
                grpingCol(genmKinCol.Furikomi) = 0
                grpingCol(genmKinCol.Genkin) = 0
                grpingCol(genmKinCol.Tegata) = 0
                grpingCol(genmKinCol.Kogitte) = 0
                grpingCol(genmKinCol.Koufuri) = 0
                grpingCol(genmKinCol.Sonota) = 0

                ' The total adds up the last row of each table, which is that table's subtotal:
                ' subtotals of 100 and 250 give a total of 350.
                For I As Integer = 0 To PO_ds.Tables.Count - 1
                    Dim dsTbl As DataTable = PO_ds.Tables(I)
                    ' An empty table is dropped instead of contributing to the total.
                    If dsTbl.Rows.Count = 0 Then
                        PO_ds.Tables.RemoveAt(I)
                    Else
                        grpingCol(genmKinCol.All) += CDec(dsTbl.Rows(dsTbl.Rows.Count - 1).Item("KAISYU_KIN"))
                        grpingCol(genmKinCol.Furikomi) += CDec(dsTbl.Rows(dsTbl.Rows.Count - 1).Item("FURIKOMI"))
                        grpingCol(genmKinCol.Genkin) += CDec(dsTbl.Rows(dsTbl.Rows.Count - 1).Item("GENKIN"))
                        grpingCol(genmKinCol.Tegata) += CDec(dsTbl.Rows(dsTbl.Rows.Count - 1).Item("TEGATA"))
                        grpingCol(genmKinCol.Kogitte) += CDec(dsTbl.Rows(dsTbl.Rows.Count - 1).Item("KOGITTE"))
                        grpingCol(genmKinCol.Koufuri) += CDec(dsTbl.Rows(dsTbl.Rows.Count - 1).Item("KOUFURI"))
                        grpingCol(genmKinCol.Sonota) += CDec(dsTbl.Rows(dsTbl.Rows.Count - 1).Item("SONOTA"))
                    End If
                    ' The total row goes only on the last table and reuses that table's first-row
                    ' GRP_CD and GRP_RM. When the query returned nothing, the grouping step has
                    ' already removed every table, so this loop does not run.
                    If I = PO_ds.Tables.Count - 1 Then
                        dsTbl.Rows.Add(CStr(dsTbl.Rows(0).Item("GRP_CD")), dsTbl.Rows(0).Item("GRP_RM").ToString, "", "＊" & gstrKaiRyk & "計＊", _
                        "", "", grpingCol(genmKinCol.All), grpingCol(genmKinCol.Furikomi), grpingCol(genmKinCol.Genkin), _
                         grpingCol(genmKinCol.Tegata), grpingCol(genmKinCol.Kogitte), grpingCol(genmKinCol.Koufuri), grpingCol(genmKinCol.Sonota), "")
                    End If
                Next
            End If

            ' Only reached when every step above finished without Exit Try or an exception.
            GetData = 0

        Catch ex As Exception
            ' Frame 0 of a trace built here is GetData itself, so the message names this module
            ' and method.
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' Filter and layout choice read by SubMakeSql and SubMakeJokenSql through m_Joken; an empty
    ''' string field adds no condition.
    ''' </summary>
    Public Structure Joken
        Public Tyohyo As TyohyoSyu

        ''' <summary>
        ''' Fr/To pairs become inclusive &gt;= and &lt;= bounds, and either side may be left empty
        ''' to leave that end open.
        ''' </summary>
        Public YoteiYmdFr As String
        Public YoteiYmdTo As String
        Public SeqskCdFr As String
        Public SeqskCdTo As String
        Public NyukinGrpKbn As String
        Public SimeYmdFr As String
        Public SimeYmdTo As String
        Public TokBnrCd1 As String
        Public TokTanCd As String   '追加(14/05/29)
        Public TokskKbn1 As String
        Public TokskKbn2 As String
        Public TokskKbn3 As String
        Public TokskKbn4 As String
        Public TokskKbn5 As String
        Public TokJigyouCd As String
        ''' <summary>
        ''' When True, rows whose KAISYU_KIN is 0 are filtered out in SQL.
        ''' </summary>
        Public Jogai_All0 As Boolean
        ''' <summary>
        ''' Sets report kind 0, clears every filter and excludes zero amounts by default.
        ''' </summary>
        Public Sub Initialize()
            Tyohyo = TyohyoSyu.YoteiYmd_SeqskCd

            YoteiYmdFr = ""
            YoteiYmdTo = ""
            SeqskCdFr = ""
            SeqskCdTo = ""
            NyukinGrpKbn = ""
            SimeYmdFr = ""
            SimeYmdTo = ""
            TokBnrCd1 = ""
            TokTanCd = ""       '追加(14/05/29)
            TokskKbn1 = ""
            TokskKbn2 = ""
            TokskKbn3 = ""
            TokskKbn4 = ""
            TokskKbn5 = ""
            ' The business-unit filter starts as gstrInpJigyou only when gunyKNSK_INIT_JIGYOU
            ' selects LoginJigyou; otherwise it is left empty.
            If gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                TokJigyouCd = gstrInpJigyou
            Else
                TokJigyouCd = ""
            End If
            Jogai_All0 = True
        End Sub
    End Structure

    ''' <summary>
    ''' Values 2, 3, 6 and 7 (EigTanto) group the output by GRP_CD into separate tables; 0, 1, 4 and
    ''' 5 keep one table.
    ''' </summary>
    Public Enum TyohyoSyu As Integer
        YoteiYmd_SeqskCd = 0
        SeqskCd_YoteiYmd = 1
        EigTanto_YoteiYmd_SeqskCd = 2
        EigTanto_SeqskCd_YoteiYmd = 3
        YoteiYmd_SeqskKm = 4
        SeqskKm_YoteiYmd = 5
        EigTanto_YoteiYmd_SeqskKm = 6
        EigTanto_SeqskKm_YoteiYmd = 7
    End Enum

    ''' <summary>
    ''' Shared between SubMakeJokenSql, which rebuilds it, and SubMakeSql, which appends it after
    ''' WHERE.
    ''' </summary>
    Public m_JokenSql As New System.Text.StringBuilder()

    ''' <summary>
    ''' All starts at 0 and each following member counts up by one, matching the positions of
    ''' grpingCol.
    ''' </summary>
    Public Enum genmKinCol As Integer
        All = 0         '01:回収金額
        Furikomi        '02:振込
        Genkin          '03:現金
        Tegata          '04:手形
        Kogitte         '05:小切手
        Koufuri         '06:口座振替
        Sonota          '07:その他
        ListEnd
    End Enum

    ' ''+------------------------------------------------------------------------------------------+
    ' ''| [機能] SQL文作成(本体)
    ' ''|
    ' ''| [引数]
    ' ''|   PO_ErrMsg   エラーメッセージ
    ' ''|
    ' ''| [戻り値]
    ' ''|   SQL文
    ' ''| [備考]
    ' ''+------------------------------------------------------------------------------------------+
    Public Function SubMakeSql(ByRef PO_ErrMsg As String) As String
        ' Assembles SELECT, joins, the WHERE from m_JokenSql and the kind-specific GROUP BY/ORDER
        ' BY.
        Dim sbSql As New System.Text.StringBuilder
        Dim rtPos As Long

        'SQL文章作成
        sbSql.Length = 0
        sbSql.AppendLine("SELECT ")

        '帳票区分
        Select Case m_Joken.Tyohyo
            ' Every case emits the same six aliases so GetData can read columns by name.
            ' KAISYU_YMD goes to KAISYU_YMD1 when the date is the first sort key and to
            ' KAISYU_YMD2 otherwise.
            Case TyohyoSyu.YoteiYmd_SeqskCd
                sbSql.AppendLine(" '' AS GRP_CD, ")
                sbSql.AppendLine(" '' AS GRP_RM, ")
                sbSql.AppendLine(" YOT.KAISYU_YMD" & " AS KAISYU_YMD1, ")
                sbSql.AppendLine(" YOT.SEQSK_CD, ")
                sbSql.AppendLine(" TK.TOKSK_RM" & " AS SEQSK_RM, ")
                sbSql.AppendLine(" '' AS KAISYU_YMD2, ")
            Case TyohyoSyu.SeqskCd_YoteiYmd
                sbSql.AppendLine(" '' AS GRP_CD, ")
                sbSql.AppendLine(" '' AS GRP_RM, ")
                sbSql.AppendLine(" '' AS KAISYU_YMD1, ")
                sbSql.AppendLine(" YOT.SEQSK_CD, ")
                sbSql.AppendLine(" TK.TOKSK_RM" & " AS SEQSK_RM, ")
                sbSql.AppendLine(" YOT.KAISYU_YMD" & " AS KAISYU_YMD2, ")
            Case TyohyoSyu.EigTanto_YoteiYmd_SeqskCd
                ' Grouping kinds take GRP_CD from the customer's EIG_TNT_CD and its name from
                ' M29_TANTO.
                sbSql.AppendLine(" TK.EIG_TNT_CD" & " AS GRP_CD, ")
                sbSql.AppendLine(" TN.TAN_RM" & " AS GRP_RM, ")
                sbSql.AppendLine(" YOT.KAISYU_YMD" & " AS KAISYU_YMD1, ")
                sbSql.AppendLine(" YOT.SEQSK_CD, ")
                sbSql.AppendLine(" TK.TOKSK_RM" & " AS SEQSK_RM, ")
                sbSql.AppendLine(" '' AS KAISYU_YMD2, ")
            Case TyohyoSyu.EigTanto_SeqskCd_YoteiYmd
                sbSql.AppendLine(" TK.EIG_TNT_CD" & " AS GRP_CD, ")
                sbSql.AppendLine(" TN.TAN_RM" & " AS GRP_RM, ")
                sbSql.AppendLine(" '' AS KAISYU_YMD1, ")
                sbSql.AppendLine(" YOT.SEQSK_CD, ")
                sbSql.AppendLine(" TK.TOKSK_RM" & " AS SEQSK_RM, ")
                sbSql.AppendLine(" YOT.KAISYU_YMD" & " AS KAISYU_YMD2, ")
            Case TyohyoSyu.YoteiYmd_SeqskKm
                sbSql.AppendLine(" '' AS GRP_CD, ")
                sbSql.AppendLine(" '' AS GRP_RM, ")
                sbSql.AppendLine(" YOT.KAISYU_YMD" & " AS KAISYU_YMD1, ")
                ' Km variants put TOKSK_KM into the SEQSK_CD column.
                sbSql.AppendLine(" TK.TOKSK_KM" & " AS SEQSK_CD, ")
                sbSql.AppendLine(" TK.TOKSK_RM" & " AS SEQSK_RM, ")
                sbSql.AppendLine(" '' AS KAISYU_YMD2, ")
            Case TyohyoSyu.SeqskKm_YoteiYmd
                sbSql.AppendLine(" '' AS GRP_CD, ")
                sbSql.AppendLine(" '' AS GRP_RM, ")
                sbSql.AppendLine(" '' AS KAISYU_YMD1, ")
                sbSql.AppendLine(" TK.TOKSK_KM" & " AS SEQSK_CD, ")
                sbSql.AppendLine(" TK.TOKSK_RM" & " AS SEQSK_RM, ")
                sbSql.AppendLine(" YOT.KAISYU_YMD" & " AS KAISYU_YMD2, ")
            Case TyohyoSyu.EigTanto_YoteiYmd_SeqskKm
                sbSql.AppendLine(" TK.EIG_TNT_CD" & " AS GRP_CD, ")
                sbSql.AppendLine(" TN.TAN_RM" & " AS GRP_RM, ")
                sbSql.AppendLine(" YOT.KAISYU_YMD" & " AS KAISYU_YMD1, ")
                sbSql.AppendLine(" TK.TOKSK_KM" & " AS SEQSK_CD, ")
                sbSql.AppendLine(" TK.TOKSK_RM" & " AS SEQSK_RM, ")
                sbSql.AppendLine(" '' AS KAISYU_YMD2, ")
            Case TyohyoSyu.EigTanto_SeqskKm_YoteiYmd
                sbSql.AppendLine(" TK.EIG_TNT_CD" & " AS GRP_CD, ")
                sbSql.AppendLine(" TN.TAN_RM" & " AS GRP_RM, ")
                sbSql.AppendLine(" '' AS KAISYU_YMD1, ")
                sbSql.AppendLine(" TK.TOKSK_KM" & " AS SEQSK_CD, ")
                sbSql.AppendLine(" TK.TOKSK_RM" & " AS SEQSK_RM, ")
                sbSql.AppendLine(" YOT.KAISYU_YMD" & " AS KAISYU_YMD2, ")
        End Select

        ' 回収金額・種別毎の回収金額
        sbSql.AppendLine(" SUM(YOT.KAISYU_KIN) AS KAISYU_KIN, ")
        ' Each flag value routes KAISYU_KIN into one column: a row with flag 3 and amount 500 adds
        ' 500 to KAISYU_KIN and TEGATA and 0 to the others.
        sbSql.AppendLine(" SUM( CASE YOT.KAISYU_SYU_FL WHEN " & CStr(1) & " THEN YOT.KAISYU_KIN ELSE 0 END) AS FURIKOMI, ")
        sbSql.AppendLine(" SUM( CASE YOT.KAISYU_SYU_FL WHEN " & CStr(2) & " THEN YOT.KAISYU_KIN ELSE 0 END) AS GENKIN, ")
        sbSql.AppendLine(" SUM( CASE YOT.KAISYU_SYU_FL WHEN " & CStr(3) & " THEN YOT.KAISYU_KIN ELSE 0 END) AS TEGATA, ")
        sbSql.AppendLine(" SUM( CASE YOT.KAISYU_SYU_FL WHEN " & CStr(4) & " THEN YOT.KAISYU_KIN ELSE 0 END) AS KOGITTE, ")
        sbSql.AppendLine(" SUM( CASE YOT.KAISYU_SYU_FL WHEN " & CStr(5) & " THEN YOT.KAISYU_KIN ELSE 0 END) AS KOUFURI, ")
        ' Flags below 1 or above 5 go to SONOTA; under standard SQL a NULL flag matches no WHEN,
        ' so its amount counts only in KAISYU_KIN.
        sbSql.AppendLine(" SUM( CASE  WHEN YOT.KAISYU_SYU_FL < " & CStr(1) & " THEN YOT.KAISYU_KIN " & _
                                       "WHEN YOT.KAISYU_SYU_FL > " & CStr(5) & " THEN YOT.KAISYU_KIN ELSE 0 END) AS SONOTA, ")

        sbSql.AppendLine(" YOT.SIME_YMD AS SIME_YMD ")

        sbSql.AppendLine("FROM ")

        '回収予定データ
        sbSql.AppendLine(" R13_KAISYU_YOTEI AS YOT ")

        '先方マスター
        sbSql.AppendLine(" INNER JOIN M32_TOKSK AS TK ON ")
        ' The inner join drops schedule rows with no matching customer in the same company.
        sbSql.AppendLine(" TK.TOKSK_CD = YOT.SEQSK_CD AND TK.KAISYA_CD = YOT.KAISYA_CD ")

        '担当者マスター
        sbSql.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ")
        ' The left join keeps customers without a staff record, leaving TAN_RM, and so GRP_RM,
        ' NULL.
        sbSql.AppendLine(" TN.TAN_CD = TK.EIG_TNT_CD AND TN.KAISYA_CD = TK.KAISYA_CD ")

        'where文生成
        sbSql.AppendLine("WHERE ")

        ' Must run before the append to refill m_JokenSql. Each condition it writes ends in AND,
        ' and the company condition below closes the chain; with no filters the clause is just the
        ' company test.
        rtPos = SubMakeJokenSql(PO_ErrMsg)
        sbSql.Append(m_JokenSql)

        sbSql.AppendLine(" YOT.KAISYA_CD = '" & gstrKaiCd & "' ")

        'GROUP BY / ORDER BY 部分作成
        With m_Joken
            ' Every non-aggregated column, including YOT.SIME_YMD, is listed in GROUP BY, so one
            ' line is produced per distinct combination.
            Select Case m_Joken.Tyohyo
                Case TyohyoSyu.YoteiYmd_SeqskCd
                    sbSql.AppendLine("GROUP BY YOT.KAISYU_YMD, YOT.SEQSK_CD, TK.TOKSK_RM, YOT.SIME_YMD ")
                    sbSql.AppendLine("ORDER BY YOT.KAISYU_YMD, YOT.SEQSK_CD ")
                Case TyohyoSyu.SeqskCd_YoteiYmd
                    sbSql.AppendLine("GROUP BY YOT.SEQSK_CD, YOT.KAISYU_YMD, TK.TOKSK_RM, YOT.SIME_YMD ")
                    sbSql.AppendLine("ORDER BY YOT.SEQSK_CD, YOT.KAISYU_YMD ")
                Case TyohyoSyu.EigTanto_YoteiYmd_SeqskCd
                    sbSql.AppendLine("GROUP BY TK.EIG_TNT_CD, YOT.KAISYU_YMD, YOT.SEQSK_CD, TK.TOKSK_RM, TN.TAN_RM, YOT.SIME_YMD ")
                    sbSql.AppendLine("ORDER BY TK.EIG_TNT_CD, YOT.KAISYU_YMD, YOT.SEQSK_CD ")
                Case TyohyoSyu.EigTanto_SeqskCd_YoteiYmd
                    sbSql.AppendLine("GROUP BY TK.EIG_TNT_CD, YOT.SEQSK_CD, YOT.KAISYU_YMD, TK.TOKSK_RM, TN.TAN_RM, YOT.SIME_YMD ")
                    sbSql.AppendLine("ORDER BY TK.EIG_TNT_CD, YOT.SEQSK_CD, YOT.KAISYU_YMD ")
                Case TyohyoSyu.YoteiYmd_SeqskKm
                    sbSql.AppendLine("GROUP BY YOT.KAISYU_YMD, YOT.SEQSK_CD, TK.TOKSK_KM, TK.TOKSK_RM, YOT.SIME_YMD ")
                    sbSql.AppendLine("ORDER BY YOT.KAISYU_YMD, TK.TOKSK_KM ")
                Case TyohyoSyu.SeqskKm_YoteiYmd
                    sbSql.AppendLine("GROUP BY YOT.SEQSK_CD, TK.TOKSK_KM, YOT.KAISYU_YMD, TK.TOKSK_RM, YOT.SIME_YMD ")
                    sbSql.AppendLine("ORDER BY TK.TOKSK_KM, YOT.KAISYU_YMD ")
                Case TyohyoSyu.EigTanto_YoteiYmd_SeqskKm
                    sbSql.AppendLine("GROUP BY TK.EIG_TNT_CD, YOT.KAISYU_YMD, YOT.SEQSK_CD, TK.TOKSK_KM, TK.TOKSK_RM, TN.TAN_RM, YOT.SIME_YMD ")
                    sbSql.AppendLine("ORDER BY TK.EIG_TNT_CD, YOT.KAISYU_YMD, TK.TOKSK_KM ")
                Case TyohyoSyu.EigTanto_SeqskKm_YoteiYmd
                    sbSql.AppendLine("GROUP BY TK.EIG_TNT_CD, YOT.SEQSK_CD, TK.TOKSK_KM, YOT.KAISYU_YMD, TK.TOKSK_RM, TN.TAN_RM, YOT.SIME_YMD ")
                    sbSql.AppendLine("ORDER BY TK.EIG_TNT_CD, TK.TOKSK_KM, YOT.KAISYU_YMD ")
            End Select
        End With

        ' PO_ErrMsg is passed on to SubMakeJokenSql and not set here directly.
        SubMakeSql = sbSql.ToString
    End Function

    ' ''+------------------------------------------------------------------------------------------+
    ' ''| [機能] SQL文作成(条件文)
    ' ''|
    ' ''| [引数]
    ' ''|   PO_ErrMsg   エラーメッセージ
    ' ''|
    ' ''| [戻り値]
    ' ''|       0     ：正常
    ' ''|    -255     ：異常
    ' ''| [備考]
    ' ''+------------------------------------------------------------------------------------------+
    Public Function SubMakeJokenSql(ByRef PO_ErrMsg As String) As Integer
        ' Cleared first because the builder is module-level and survives from the previous call.
        m_JokenSql.Length = 0

        Dim sbStr As New System.Text.StringBuilder
        ' Set to -255 at entry and replaced by 0 at the end; no branch in between returns early.
        SubMakeJokenSql = -255

        With m_Joken
            ' Date bounds are passed through Com06_DDto99 before being compared with KAISYU_YMD.
            If .YoteiYmdFr <> "" Then
                m_JokenSql.Append(" YOT.KAISYU_YMD >= '" & Com06_DDto99(.YoteiYmdFr) & "' AND")
            End If
            If .YoteiYmdTo <> "" Then
                m_JokenSql.Append(" YOT.KAISYU_YMD <= '" & Com06_DDto99(.YoteiYmdTo) & "' AND")
            End If
            If .SeqskCdFr <> "" Then
                ' Single quotes are doubled so the value stays inside its SQL string literal.
                m_JokenSql.Append(" YOT.SEQSK_CD >= '" & Replace(.SeqskCdFr, "'", "''") & "' AND")
            End If
            If .SeqskCdTo <> "" Then
                m_JokenSql.Append(" YOT.SEQSK_CD <= '" & Replace(.SeqskCdTo, "'", "''") & "' AND")
            End If
            If .NyukinGrpKbn <> "" Then
                m_JokenSql.Append(" TK.NYUKIN_GRP_KBN = '" & Replace(.NyukinGrpKbn, "'", "''") & "' AND")
            End If
            If .SimeYmdFr <> "" Then
                m_JokenSql.Append(" YOT.SIME_YMD >= '" & Com06_DDto99(.SimeYmdFr) & "' AND")
            End If
            If .SimeYmdTo <> "" Then
                m_JokenSql.Append(" YOT.SIME_YMD <= '" & Com06_DDto99(.SimeYmdTo) & "' AND")
            End If
            If .NyukinGrpKbn <> "" Then
                m_JokenSql.Append(" TK.NYUKIN_GRP_KBN = '" & Replace(.NyukinGrpKbn, "'", "''") & "' AND")
            End If
            If .TokBnrCd1 <> "" Then
                m_JokenSql.Append(" TK.TOKSK_BNR_CD1 = '" & Replace(.TokBnrCd1, "'", "''") & "' AND")
            End If
            If .TokTanCd <> "" Then
                m_JokenSql.Append(" TK.EIG_TNT_CD = '" & Replace(.TokTanCd, "'", "''") & "' AND")
            End If
            If .TokskKbn1 <> "" Then
                ' Customer category values go through Com06_ForSql instead of the quote-doubling
                ' Replace.
                m_JokenSql.Append(" TK.TOKSK_KBN1 = '" & Com06_ForSql(.TokskKbn1, False) & "' AND")
            End If
            If .TokskKbn2 <> "" Then
                m_JokenSql.Append(" TK.TOKSK_KBN2 = '" & Com06_ForSql(.TokskKbn2, False) & "' AND")
            End If
            If .TokskKbn3 <> "" Then
                m_JokenSql.Append(" TK.TOKSK_KBN3 = '" & Com06_ForSql(.TokskKbn3, False) & "' AND")
            End If
            If .TokskKbn4 <> "" Then
                m_JokenSql.Append(" TK.TOKSK_KBN4 = '" & Com06_ForSql(.TokskKbn4, False) & "' AND")
            End If
            If .TokskKbn5 <> "" Then
                m_JokenSql.Append(" TK.TOKSK_KBN5 = '" & Com06_ForSql(.TokskKbn5, False) & "' AND")
            End If
            If .TokJigyouCd <> "" Then
                m_JokenSql.Append(" TK.JIGYOU_CD = '" & Replace(.TokJigyouCd, "'", "''") & "' AND")
            End If
            ' The trailing AND is completed by the company condition appended in SubMakeSql.
            If .Jogai_All0 = True Then
                m_JokenSql.Append(" YOT.KAISYU_KIN <> 0 AND ")
            End If
        End With

        ' Reached on every call.
        SubMakeJokenSql = 0

    End Function

End Module
