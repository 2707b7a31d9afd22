' Loads a sales ranking: one query returns a row per group (customer, product, staff and so on,
' chosen by m_Joken.Aggregation) with this period's and the previous period's figures, and a
' second query returns the previous period's overall total. GetData_Juni runs both through
' gcnnMain, keeps only the grouped table, and passes it with the total to SetOtherValue.
' SetOtherValue cuts the list to the top N, fills rank, share, cumulative share and growth, and
' appends an "other" row and a grand-total row. Both SQL builders read the shared m_Joken
' conditions and gstrKaiCd. Progress goes to m_frmSyori, whose cancel flag is polled between
' steps.
Imports System.Text
Imports MiteRio.FK01
Imports MiteRio.Com07
Imports MiteRio.CriteriaModule
Imports MiteRio.MDL_LU41_Main

Module RankingDataLoader

    ''' <summary>
    ''' Leaves the finished ranking in PO_ds.Tables(0) and returns 0, or returns -255 with PO_ErrMsg
    ''' set after a failed query, a cancel, a failure in SetOtherValue or an exception. The later
    ''' Tables(0) and RemoveAt(1) only reach the intended tables when PO_ds starts with no tables.
    ''' </summary>
    Public Function GetData_Juni(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        ' Starting at -255 means every Exit Try path keeps the failure code; only the last
        ' statement of the Try sets 0.
        GetData_Juni = -255 '関数名をエラーで初期化(未処理対策)
        Try
            ' Cleared here because SetOtherValue's Finally block shows a message box whenever this
            ' string is non-empty and never clears it itself.
            PO_ErrMsg = ""

            m_frmSyori.SetBarValue(1, 0, 0)

            'データの取得処理
            If gcnnMain.ExecuteAdapter(SubMakeSql(), PO_ds, "") < 0 Then
                PO_ErrMsg = "順位表データの読み込みに失敗しました"
                Exit Try
            End If

            ' An aggregate without GROUP BY yields one row even when no slip matches, so the
            ' ZenNen table holds a single ZEN_ALL value.
            If gcnnMain.ExecuteAdapter(SubMakeSqlZennenAll(), PO_ds, "ZenNen") < 0 Then
                PO_ErrMsg = "前年全データの読み込みに失敗しました"
                Exit Try
            End If

            Dim TotalZen As Decimal = 0

            If PO_ds.Tables("ZenNen").Rows.Count > 0 Then
                TotalZen = CDec(PO_ds.Tables("ZenNen").Rows(0).Item("ZEN_ALL"))
            End If

            ' The grouped result was added first, so index 1 is the ZenNen table; it is dropped
            ' once its value is read, and the caller gets only the ranking table.
            PO_ds.Tables.RemoveAt(1)

            m_frmSyori.CountUp(0)

            Application.DoEvents()

            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            ' With no grouped rows SetOtherValue is skipped, so the table comes back empty,
            ' without the other and total rows.
            If PO_ds.Tables(0).Rows.Count > 0 Then
                '順位の設定、構成比、累計比、伸び率の設定
                If SetOtherValue(PO_ds.Tables(0), TotalZen, PO_ErrMsg) < 0 Then
                    Exit Try
                End If
            End If

            GetData_Juni = 0
        Catch ex1 As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex1.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try
    End Function

    '----------------------------------------------------------
    '   処理名  :   その他、合計の設定、順位の設定、構成比、累計比、伸び率の設定
    '   機能     :
    '   返り値  :   0:処理完了、-255:エラー・キャンセル
    '   備考     :
    '----------------------------------------------------------
    Private Function SetOtherValue(ByRef PO_dt As DataTable, ByVal PI_TotalZen As Decimal, ByRef PO_ErrMsg As String) As Integer

        ' Expects rows already in the ORDER BY sequence of SubMakeSql, so a row's rank is simply
        ' its position. A cancel or exception returns -255 and leaves the table partly filled,
        ' without the two summary rows.
        SetOtherValue = -255
        Dim TotalTo As Decimal = 0
        Dim TotalAra As Decimal = 0
        Dim OtherKensu As Integer = 0
        Dim SonotaTo As Decimal = 0
        Dim SonotaZen As Decimal = 0
        Dim SonotaAra As Decimal = 0
        Try
            Dim RuikeiHi As Decimal = 0
            Dim Rate As Decimal = 0

            TotalTo = 0
            TotalAra = 0

            ' The totals are taken over every row before any are cut, so shares stay relative to
            ' the full list and the total row covers all groups.
            For ii As Integer = 0 To PO_dt.Rows.Count - 1
                TotalTo = TotalTo + CDec(PO_dt.Rows(ii).Item("KOUMOKU_SEL"))
                TotalAra = TotalAra + CDec(PO_dt.Rows(ii).Item("KOUMOKU_HOJO"))
            Next

            ' A TopKensu of 0 means no cut. Example: with 12 rows and TopKensu 10, OtherKensu is
            ' 2, and the loop below visits indexes 11 and 10. It moves their values into the
            ' Sonota sums and deletes both rows.
            If m_Joken.SubJokenJuni.TopKensu <> 0 AndAlso PO_dt.Rows.Count > m_Joken.SubJokenJuni.TopKensu Then
                'トップＸから順位を取り直す
                OtherKensu = PO_dt.Rows.Count - m_Joken.SubJokenJuni.TopKensu

                ' Runs backwards so that RemoveAt never shifts a row that has not been visited
                ' yet.
                For ii As Integer = PO_dt.Rows.Count - 1 To m_Joken.SubJokenJuni.TopKensu Step -1
                    SonotaTo = SonotaTo + CDec(PO_dt.Rows(ii).Item("KOUMOKU_SEL"))
                    SonotaAra = SonotaAra + CDec(PO_dt.Rows(ii).Item("KOUMOKU_HOJO"))
                    PO_dt.Rows.RemoveAt(ii)
                Next
            End If

            ' Starts from the whole previous-period total, and each kept row's previous value is
            ' subtracted below. It ends holding everything the top rows do not show, including
            ' previous sales of groups dropped by ExcludeZero or absent from the master table.
            SonotaZen = PI_TotalZen

            m_frmSyori.SetBarValue(PO_dt.Rows.Count - 1, 0, 0)

            '構成比、累計比、伸び率の設定
            For ii As Integer = 0 To PO_dt.Rows.Count - 1
                PO_dt.Rows(ii).Item("JUNI") = ii + 1

                ' A zero grand total leaves the share blank and sets Rate to 0. That also keeps
                ' the previous row's growth rate, still held in Rate, out of the cumulative share.
                If TotalTo = 0 Then
                    Rate = 0
                    PO_dt.Rows(ii).Item("KOUSEIHI") = ""
                Else
                    ' Example: 300 out of a 1,200 total gives 25, shown as "25.0%".
                    ' COM07_RoundDecimal rounds the value to one decimal place.
                    Rate = CDec(PO_dt.Rows(ii).Item("KOUMOKU_SEL")) / TotalTo * 100
                    Rate = CDec(COM07_RoundDecimal(Rate, 1, Com07_RoundKbn.UpDown, False))
                    PO_dt.Rows(ii).Item("KOUSEIHI") = Format(Rate, "#,##0.0") & "%"
                End If

                ' Adds the rounded share. It must run before Rate is reused for the growth rate
                ' below.
                RuikeiHi = RuikeiHi + Rate

                PO_dt.Rows(ii).Item("RUIKEIHI") = RuikeiHi & "%"

                ' Growth is this period divided by the previous period, not the change: 1,100
                ' against 1,000 gives 110, shown as "110.0%". A zero previous value leaves the
                ' cell blank instead of dividing by zero.
                If CDec(PO_dt.Rows(ii).Item("KOUMOKU_ZEN")) = 0 Then
                    PO_dt.Rows(ii).Item("NOBIRITU") = ""
                Else
                    Rate = CDec(PO_dt.Rows(ii).Item("KOUMOKU_SEL")) / CDec(PO_dt.Rows(ii).Item("KOUMOKU_ZEN")) * 100
                    Rate = CDec(COM07_RoundDecimal(Rate, 1, Com07_RoundKbn.UpDown, False))
                    PO_dt.Rows(ii).Item("NOBIRITU") = Format(Rate, "#,##0.0") & "%"
                End If

                SonotaZen = SonotaZen - CDec(PO_dt.Rows(ii).Item("KOUMOKU_ZEN"))

                m_frmSyori.CountUp(1)

                Application.DoEvents()

                If m_frmSyori.CancelClicked = True Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If
            Next

            'その他行の追加
            PO_dt.Rows.Add(New Object() {Nothing, "その他", Format(OtherKensu, "#,##0") & "件", "", SonotaTo, 100 - RuikeiHi & "%", "100.0%", "", SonotaZen, SonotaAra})

            '合計行の追加
            PO_dt.Rows.Add(New Object() {Nothing, "合計", "", "", TotalTo, "", "", "", PI_TotalZen, TotalAra})

            ' The two rows just added follow the column order of SubMakeSql's SELECT, from JUNI to
            ' KOUMOKU_HOJO, so any change there must be mirrored in both arrays. The other row is
            ' added even when nothing was cut, with a count of 0. Its share is 100 minus the
            ' cumulative share, because & binds looser than -, so a cumulative 87.5 gives "12.5%".
            SetOtherValue = 0
        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            ' Any message is shown here, including the cancel notice, so PO_ErrMsg must be empty
            ' on entry; GetData_Juni clears it first.
            If PO_ErrMsg <> "" Then
                MessageBox.Show(PO_ErrMsg, "売上分析表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    'SQL文字列リテラル用に単一引用符をエスケープする
    Private Function SqlText(ByVal value As String) As String
        ' Doubling each single quote keeps a value such as ab'c inside its literal as ab''c.
        Return Replace(value, "'", "''")
    End Function

    ''' <summary>
    ''' Builds a template in which a master table is LEFT JOINed to a this-period subquery (TOUNEN)
    ''' and a previous-period one (ZENNEN), each grouping sales by one key. The ## markers are
    ''' filled at the end from m_Joken.Aggregation, so the master table, key, names and extra filter
    ''' change together.
    ''' </summary>
    Private Function SubMakeSql() As String
        Dim sql As New StringBuilder
        sql.Length = 0

        With m_Joken

            'データ取得のSQL文を作成
            sql.Append("SELECT ")
            sql.Append(" 0 AS JUNI, ")
            sql.Append(" ##コード AS GRP_CD, ")
            sql.Append(" ##略名 AS GRP_RM, ")
            sql.Append(" ##規格 AS KIKAKU, ")
            ' IsNull turns a master row with no sales in a period into 0, so the CDec calls in
            ' SetOtherValue never meet DBNull in these columns.
            sql.Append(" IsNull(TOUNEN.KOUMOKU_SEL, 0) AS KOUMOKU_SEL, ")
            sql.Append(" '' AS KOUSEIHI, ")
            sql.Append(" '' AS RUIKEIHI, ")
            sql.Append(" '' AS NOBIRITU, ")
            sql.Append(" IsNull(ZENNEN.KOUMOKU_SEL, 0) AS KOUMOKU_ZEN, ")
            sql.Append(" IsNull(TOUNEN.KOUMOKU_HOJO, 0) AS KOUMOKU_HOJO ")
            sql.AppendLine(" FROM ")
            sql.AppendLine("##メインテーブル ")
            sql.AppendLine("LEFT JOIN ")

            ' ii = 0 builds the this-period subquery and ii = 1 the previous-period one. They
            ' differ only in the date range and in the alias and join marker that close them.
            For ii As Integer = 0 To 1

                If ii = 0 Then
                    sql.Append("(SELECT ")
                Else
                    sql.Append("LEFT JOIN (SELECT ")
                End If

                sql.Append(" ##Keyコード AS GRP_CD, ")

                ' KOUMOKU_SEL is the ranked measure and KOUMOKU_HOJO sits beside it. Sales ranks
                ' SUM(ZEIOFF) beside ZEIOFF minus GEN_ZEIOFF, gross profit swaps the two, and
                ' volume ranks SUM(SUR) beside SUM(ZEIOFF).
                Select Case .SubJokenJuni.Koumoku
                    Case JuniKoumoku.Uri
                        sql.Append(" SUM(ZEIOFF) AS KOUMOKU_SEL,")
                        sql.Append(" (SUM(UB.ZEIOFF)-SUM(UB.GEN_ZEIOFF)) AS KOUMOKU_HOJO ")
                    Case JuniKoumoku.GrossProfit
                        sql.Append(" (SUM(UB.ZEIOFF)-SUM(UB.GEN_ZEIOFF)) AS KOUMOKU_SEL,")
                        sql.Append(" SUM(ZEIOFF) AS KOUMOKU_HOJO ")
                    Case JuniKoumoku.Volume
                        sql.Append(" SUM(SUR) AS KOUMOKU_SEL,")
                        sql.Append(" SUM(ZEIOFF) AS KOUMOKU_HOJO ")
                End Select

                sql.Append("FROM ")
                sql.Append(" D11_URI_HD AS UH ")
                sql.Append(" INNER JOIN D12_URI_BD AS UB ON ")
                sql.Append(" UB.DATA_NO = UH.DATA_NO AND UB.KAISYA_CD = UH.KAISYA_CD ")
                sql.Append(" INNER JOIN C06_DENKU AS DN ON ")
                sql.Append(" DN.ZEIDEN_FL <> 1 AND ")
                sql.Append(" DN.DENKU_CD = UB.DENKU_CD AND DN.KAISYA_CD = UB.KAISYA_CD ")

                ' The customer table is joined in every case, so the customer filters and the
                ' SEQSK_CD key can use alias TK. With BranchOutput = Nasi, customers whose
                ' TOKSK_SYUBETU is '1' are also left out.
                sql.Append(" INNER JOIN M32_TOKSK AS TK ON ")

                If .SubJokenJuni.BranchOutput = JisyaSyuturyoku.Nasi Then
                    sql.Append(" TK.TOKSK_SYUBETU <> '1' AND ")
                End If

                sql.Append(" TK.TOKSK_CD = UH.TOKSK_CD AND TK.KAISYA_CD = UH.KAISYA_CD ")

                ' HN is joined whenever ProductCodeFrom is set, so the Product case's filter on
                ' HN.HIN_BNR_CD1 has a table to refer to.
                If m_Joken.ProductCodeFrom <> "" Then
                    sql.Append(" INNER JOIN M52_HIN AS HN ON ")
                    sql.Append(" HN.HIN_CD = UB.HIN_CD AND HN.KAISYA_CD = UB.KAISYA_CD ")
                End If

                sql.Append(" ##売上データ追加結合テーブル")

                '--------------------------------------
                'Where
                '--------------------------------------
                sql.Append("WHERE ")
                sql.Append(" UH.KEIJO_FL = 1 AND ")

                If ii = 0 Then
                    sql.Append(" (UH.DEN_YMD BETWEEN '" & SqlText(.KikanFr) & "' AND '" & SqlText(.KikanTo) & "') AND ")
                Else
                    sql.Append(" (UH.DEN_YMD BETWEEN '" & SqlText(.SubJokenJuni.KikanFr_Zen) & "' AND '" & SqlText(.SubJokenJuni.KikanTo_Zen) & "') AND ")
                End If

                If .SubJokenJuni.SlipBusinessCode <> "" Then
                    sql.Append(" UH.JIGYOU_CD = '" & SqlText(.SubJokenJuni.SlipBusinessCode) & "' AND ")
                End If

                ' This marker becomes either empty text or a condition ending in AND, so the
                ' company condition that follows always closes the WHERE clause correctly.
                sql.Append(" ##抜粋条件")
                sql.Append(" UH.KAISYA_CD = '" & SqlText(gstrKaiCd) & "'")

                ' The grouping marker must name the same expression as the ##Keyコード column, or the
                ' key selected in the subquery would not be grouped.
                sql.Append(" GROUP BY ##グループ化コード ")

                If ii = 0 Then
                    sql.AppendLine(") AS TOUNEN ")
                    sql.AppendLine("##当年結合条件 ")
                Else
                    sql.AppendLine(") AS ZENNEN ")
                    sql.AppendLine("##前年結合条件 ")
                End If
            Next

            ' The subqueries expose only GRP_CD and the two measures, so this bare KAISYA_CD is
            ' the master table's. A master row with no this-period sales has a NULL TOUNEN value,
            ' and NULL <> 0 is not true, so ExcludeZero drops it as well.
            If .SubJokenJuni.ExcludeZero = True Then
                sql.AppendLine("WHERE TOUNEN.KOUMOKU_SEL <> 0 AND KAISYA_CD ='" & SqlText(gstrKaiCd) & "' ")
            Else
                sql.Append("WHERE KAISYA_CD ='" & SqlText(gstrKaiCd) & "' ")
            End If

            'ソート順
            Select Case .SubJokenJuni.SortCd
                ' Sorts on the IsNull'd output column. SetOtherValue numbers rows in this order
                ' and keeps the first TopKensu, so Best ranks from the largest value and Worst
                ' from the smallest.
                Case JuniSort.Best
                    sql.Append("ORDER BY KOUMOKU_SEL DESC ")
                Case JuniSort.Worst
                    sql.Append("ORDER BY KOUMOKU_SEL ASC ")
                Case JuniSort.ByCode
                    sql.Append("ORDER BY GRP_CD ASC ")
            End Select

            Select Case .Aggregation
                Case SyukeiTaisyo.Toksk
                    '取引先
                    '   得意先
                    '   仕入先
                    sql.Replace("##メインテーブル", "M32_TOKSK AS TK")
                    sql.Replace("##当年結合条件", "ON TK.TOKSK_CD = TOUNEN.GRP_CD AND TK.KAISYA_CD = '" & SqlText(gstrKaiCd) & "' ")
                    sql.Replace("##前年結合条件", "ON TK.TOKSK_CD = ZENNEN.GRP_CD AND TK.KAISYA_CD = '" & SqlText(gstrKaiCd) & "' ")
                    sql.Replace("##コード", "TK.TOKSK_CD")
                    sql.Replace("##略名", "TK.TOKSK_RM")
                    sql.Replace("##規格", "''")
                    sql.Replace("##Keyコード", "UH.TOKSK_CD")
                    sql.Replace("##売上データ追加結合テーブル", " ")
                    sql.Replace("##グループ化コード", " UH.TOKSK_CD ")
                    If m_Joken.CustomerCodeFrom <> "" Then
                        sql.Replace("##抜粋条件", " TK.TOKSK_BNR_CD1 = '" & SqlText(m_Joken.CustomerCodeFrom) & "' AND ")
                    Else
                        sql.Replace("##抜粋条件", "")
                    End If
                Case SyukeiTaisyo.Sequence
                    '最終仕入先
                    sql.Replace("##メインテーブル", "M32_TOKSK AS TK_OYA")
                    sql.Replace("##当年結合条件", "ON TK_OYA.TOKSK_CD = TOUNEN.GRP_CD AND TK_OYA.KAISYA_CD = '" & SqlText(gstrKaiCd) & "' ")
                    sql.Replace("##前年結合条件", "ON TK_OYA.TOKSK_CD = ZENNEN.GRP_CD AND TK_OYA.KAISYA_CD = '" & SqlText(gstrKaiCd) & "' ")
                    sql.Replace("##コード", "TK_OYA.TOKSK_CD")
                    sql.Replace("##略名", "TK_OYA.TOKSK_RM")
                    sql.Replace("##規格", "''")
                    ' Groups by the customer's SEQSK_CD and takes each group's name from a second
                    ' copy of the customer table, TK_OYA, matched on that code.
                    sql.Replace("##Keyコード", "TK.SEQSK_CD")
                    sql.Replace("##売上データ追加結合テーブル", " ")
                    sql.Replace("##グループ化コード", " TK.SEQSK_CD ")
                    If m_Joken.CustomerCodeFrom <> "" Then
                        sql.Replace("##抜粋条件", " TK.TOKSK_BNR_CD1 = '" & SqlText(m_Joken.CustomerCodeFrom) & "' AND ")
                    Else
                        sql.Replace("##抜粋条件", "")
                    End If
                Case SyukeiTaisyo.Product
                    '商品
                    sql.Replace("##メインテーブル", "M52_HIN AS HN")
                    sql.Replace("##当年結合条件", "ON HN.HIN_CD = TOUNEN.GRP_CD AND HN.KAISYA_CD = '" & SqlText(gstrKaiCd) & "' ")
                    sql.Replace("##前年結合条件", "ON HN.HIN_CD = ZENNEN.GRP_CD AND HN.KAISYA_CD = '" & SqlText(gstrKaiCd) & "' ")
                    sql.Replace("##コード", "HN.HIN_CD")
                    sql.Replace("##略名", "HN.HIN_RM")
                    sql.Replace("##規格", "HN.HIN_NM2")
                    sql.Replace("##Keyコード", "UB.HIN_CD")
                    sql.Replace("##売上データ追加結合テーブル", " ")
                    sql.Replace("##グループ化コード", " UB.HIN_CD ")
                    If m_Joken.ProductCodeFrom <> "" Then
                        sql.Replace("##抜粋条件", " HN.HIN_BNR_CD1 = '" & SqlText(m_Joken.ProductCodeFrom) & "' AND ")
                    Else
                        sql.Replace("##抜粋条件", "")
                    End If
                Case SyukeiTaisyo.ProductCode
                    '商品分類１
                    sql.Replace("##メインテーブル", "M51_HIN_BNR AS HBN1")
                    sql.Replace("##当年結合条件", "ON HBN1.HIN_BNR_CD = TOUNEN.GRP_CD AND HBN1.HIN_BNR_KBN = '1' AND HBN1.KAISYA_CD = '" & SqlText(gstrKaiCd) & "' ")
                    sql.Replace("##前年結合条件", "ON HBN1.HIN_BNR_CD = ZENNEN.GRP_CD AND HBN1.HIN_BNR_KBN = '1' AND HBN1.KAISYA_CD = '" & SqlText(gstrKaiCd) & "' ")
                    sql.Replace("##コード", "HBN1.HIN_BNR_CD")
                    sql.Replace("##略名", "HBN1.HIN_BNR_NM")
                    sql.Replace("##規格", "''")
                    sql.Replace("##Keyコード", "HN.HIN_BNR_CD1")
                    ' Here the subquery needs the product table to reach HIN_BNR_CD1, so that join
                    ' is supplied through the extra-join marker.
                    sql.Replace("##売上データ追加結合テーブル", " INNER JOIN M52_HIN AS HN ON " & " HN.HIN_CD = UB.HIN_CD AND HN.KAISYA_CD = UB.KAISYA_CD ")
                    sql.Replace("##グループ化コード", " HN.HIN_BNR_CD1 ")
                    sql.Replace("##抜粋条件", "")
                Case SyukeiTaisyo.Tanto
                    '担当者
                    sql.Replace("##メインテーブル", "M29_TANTO AS TN")
                    sql.Replace("##当年結合条件", "ON TN.TAN_CD = TOUNEN.GRP_CD AND TN.KAISYA_CD = '" & SqlText(gstrKaiCd) & "' ")
                    sql.Replace("##前年結合条件", "ON TN.TAN_CD = ZENNEN.GRP_CD AND TN.KAISYA_CD = '" & SqlText(gstrKaiCd) & "' ")
                    sql.Replace("##コード", "TN.TAN_CD")
                    sql.Replace("##略名", "TN.TAN_RM")
                    sql.Replace("##規格", "''")
                    sql.Replace("##Keyコード", "UH.TAN_CD")
                    sql.Replace("##売上データ追加結合テーブル", " ")
                    sql.Replace("##グループ化コード", " UH.TAN_CD ")
                    If m_Joken.BukaCd <> "" Then
                        sql.Replace("##抜粋条件", " UH.BUKA_CD= '" & SqlText(m_Joken.BukaCd) & "' AND ")
                    Else
                        sql.Replace("##抜粋条件", "")
                    End If
                Case SyukeiTaisyo.Buka
                    '部課
                    sql.Replace("##メインテーブル", "M28_BUKA AS BK")
                    sql.Replace("##当年結合条件", "ON BK.BUKA_CD = TOUNEN.GRP_CD AND BK.KAISYA_CD = '" & SqlText(gstrKaiCd) & "' ")
                    sql.Replace("##前年結合条件", "ON BK.BUKA_CD = ZENNEN.GRP_CD AND BK.KAISYA_CD = '" & SqlText(gstrKaiCd) & "' ")
                    sql.Replace("##コード", "BK.BUKA_CD")
                    sql.Replace("##略名", "BK.BUKA_RM")
                    sql.Replace("##規格", "''")
                    sql.Replace("##Keyコード", "UH.BUKA_CD")
                    sql.Replace("##売上データ追加結合テーブル", " ")
                    sql.Replace("##グループ化コード", " UH.BUKA_CD ")
                    If m_Joken.BusinessCode <> "" Then
                        sql.Replace("##抜粋条件", " UH.JIGYOU_CD = '" & SqlText(m_Joken.BusinessCode) & "' AND ")
                    Else
                        sql.Replace("##抜粋条件", "")
                    End If
                Case SyukeiTaisyo.Business
                    '事業所
                    sql.Replace("##メインテーブル", "M20_JIGYOUSYO AS JG")
                    sql.Replace("##当年結合条件", "ON JG.JIGYOU_CD = TOUNEN.GRP_CD AND JG.KAISYA_CD = '" & SqlText(gstrKaiCd) & "' ")
                    sql.Replace("##前年結合条件", "ON JG.JIGYOU_CD = ZENNEN.GRP_CD AND JG.KAISYA_CD = '" & SqlText(gstrKaiCd) & "' ")
                    sql.Replace("##コード", "JG.JIGYOU_CD")
                    sql.Replace("##略名", "JG.JIGYOU_RM")
                    sql.Replace("##規格", "''")
                    sql.Replace("##Keyコード", "UH.JIGYOU_CD")
                    sql.Replace("##売上データ追加結合テーブル", " ")
                    sql.Replace("##グループ化コード", " UH.JIGYOU_CD ")
                    sql.Replace("##抜粋条件", "")
            End Select
        End With

        Return sql.ToString
    End Function

    ''' <summary>
    ''' Produces the single previous-period total that the other row's previous-period value is
    ''' derived from. Its joins, dates and filters repeat the ii = 1 subquery of SubMakeSql without
    ''' grouping. A filter change in one query must be made in the other too.
    ''' </summary>
    Private Function SubMakeSqlZennenAll() As String
        Dim sql As New StringBuilder
        sql.Length = 0

        With m_Joken

            'データ取得のSQL文を作成
            sql.Append("SELECT ")

            Select Case .SubJokenJuni.Koumoku
                Case JuniKoumoku.Uri
                    ' IsNull around the SUM gives 0 rather than NULL when nothing matches, which
                    ' the CDec in GetData_Juni relies on.
                    sql.Append(" IsNull(SUM(ZEIOFF), 0) AS ZEN_ALL ")
                Case JuniKoumoku.GrossProfit
                    sql.Append(" IsNull((SUM(UB.ZEIOFF)-SUM(UB.GEN_ZEIOFF)), 0) AS ZEN_ALL ")
                Case JuniKoumoku.Volume
                    sql.Append(" IsNull(SUM(SUR), 0) AS ZEN_ALL ")
            End Select

            sql.Append("FROM ")
            sql.Append(" D11_URI_HD AS UH ")
            sql.Append(" INNER JOIN D12_URI_BD AS UB ON ")
            sql.Append(" UB.DATA_NO = UH.DATA_NO AND UB.KAISYA_CD = UH.KAISYA_CD ")
            sql.Append(" INNER JOIN C06_DENKU AS DN ON ")
            sql.Append(" DN.ZEIDEN_FL <> 1 AND ")
            sql.Append(" DN.DENKU_CD = UB.DENKU_CD AND DN.KAISYA_CD = UB.KAISYA_CD ")

            sql.Append(" INNER JOIN M32_TOKSK AS TK ON ")

            If .SubJokenJuni.BranchOutput = JisyaSyuturyoku.Nasi Then
                sql.Append(" TK.TOKSK_SYUBETU <> '1' AND ")
            End If

            sql.Append(" TK.TOKSK_CD = UH.TOKSK_CD AND TK.KAISYA_CD = UH.KAISYA_CD ")

            If m_Joken.ProductCodeFrom <> "" Then
                sql.Append(" INNER JOIN M52_HIN AS HN ON ")
                sql.Append(" HN.HIN_CD = UB.HIN_CD AND HN.KAISYA_CD = UB.KAISYA_CD ")
            End If

            sql.Append(" ##売上データ追加結合テーブル")

            '--------------------------------------
            'Where
            '--------------------------------------
            sql.Append("WHERE ")
            sql.Append(" UH.KEIJO_FL = 1 AND ")

            sql.Append(" (UH.DEN_YMD BETWEEN '" & SqlText(.SubJokenJuni.KikanFr_Zen) & "' AND '" & SqlText(.SubJokenJuni.KikanTo_Zen) & "') AND ")

            If .SubJokenJuni.SlipBusinessCode <> "" Then
                sql.Append(" UH.JIGYOU_CD = '" & SqlText(.SubJokenJuni.SlipBusinessCode) & "' AND ")
            End If

            sql.Append(" ##抜粋条件")
            sql.Append(" UH.KAISYA_CD = '" & SqlText(gstrKaiCd) & "'")

            ' No master table or grouping is involved, so only the extra-join and filter markers
            ' are filled, each with the same text per aggregation as in SubMakeSql.
            Select Case .Aggregation
                Case SyukeiTaisyo.Toksk
                    sql.Replace("##売上データ追加結合テーブル", " ")

                    If m_Joken.CustomerCodeFrom <> "" Then
                        sql.Replace("##抜粋条件", " TK.TOKSK_BNR_CD1 = '" & SqlText(m_Joken.CustomerCodeFrom) & "' AND ")
                    Else
                        sql.Replace("##抜粋条件", "")
                    End If
                Case SyukeiTaisyo.Sequence
                    sql.Replace("##売上データ追加結合テーブル", " ")

                    If m_Joken.CustomerCodeFrom <> "" Then
                        sql.Replace("##抜粋条件", " TK.TOKSK_BNR_CD1 = '" & SqlText(m_Joken.CustomerCodeFrom) & "' AND ")
                    Else
                        sql.Replace("##抜粋条件", "")
                    End If
                Case SyukeiTaisyo.Product
                    sql.Replace("##売上データ追加結合テーブル", " ")

                    If m_Joken.ProductCodeFrom <> "" Then
                        sql.Replace("##抜粋条件", " HN.HIN_BNR_CD1 = '" & SqlText(m_Joken.ProductCodeFrom) & "' AND ")
                    Else
                        sql.Replace("##抜粋条件", "")
                    End If
                Case SyukeiTaisyo.ProductCode
                    sql.Replace("##売上データ追加結合テーブル", " INNER JOIN M52_HIN AS HN ON " & " HN.HIN_CD = UB.HIN_CD AND HN.KAISYA_CD = UB.KAISYA_CD ")
                    sql.Replace("##抜粋条件", "")
                Case SyukeiTaisyo.Tanto
                    sql.Replace("##売上データ追加結合テーブル", " ")

                    If m_Joken.BukaCd <> "" Then
                        sql.Replace("##抜粋条件", " UH.BUKA_CD= '" & SqlText(m_Joken.BukaCd) & "' AND ")
                    Else
                        sql.Replace("##抜粋条件", "")
                    End If
                Case SyukeiTaisyo.Buka
                    sql.Replace("##売上データ追加結合テーブル", " ")

                    If m_Joken.BusinessCode <> "" Then
                        sql.Replace("##抜粋条件", " UH.JIGYOU_CD = '" & SqlText(m_Joken.BusinessCode) & "' AND ")
                    Else
                        sql.Replace("##抜粋条件", "")
                    End If
                Case SyukeiTaisyo.Business
                    sql.Replace("##売上データ追加結合テーブル", " ")

                    sql.Replace("##抜粋条件", "")
            End Select

        End With

        Return sql.ToString
    End Function

End Module
