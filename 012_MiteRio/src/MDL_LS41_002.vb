' Builds the data for a purchase ranking printout. GetData_Juni runs two generated SQL queries
' through FK01.gcnnMain.ExecuteAdapter: one gives current and prior-period figures per group, and
' the other gives the overall prior-period total. It then passes the ranking table to
' SetOtherValue. SetOtherValue numbers the rows, folds rows past the top count into an "other"
' row, and fills the share, cumulative share and year-on-year text. It then appends an "other" row
' and a total row. SubMakeSql and SubMakeSqlZennenAll read the same m_Joken settings and fill "##"
' placeholders in a SQL template. Progress and cancellation go through m_frmSyori at each stage.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.Diagnostics
Imports System.Text

Module MDL_LS41_002
#Region "変数定義"
#End Region

#Region "順位表出力用データ取得"

    ''' <summary>
    ''' 印刷対象データをテーブルに読み込み
    ''' </summary>
    ''' <param name="PO_ds">出力先テーブル</param>
    ''' <param name="PO_ErrMsg">[OUT]エラーメッセージ</param>
    ''' <returns>0:正常
    '''         -255:取得処理エラー・処理中止
    ''' </returns>
    Public Function GetData_Juni(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        ' Starts at the failure code, and only the last step of the Try sets 0. Every Exit Try and
        ' every exception therefore returns -255, with PO_ErrMsg saying why.
        Dim lf_Ret As Integer = -255

        Try
            PO_ErrMsg = ""
            'プログレスバーの初期化
            m_frmSyori.SetBarValue(1, 0, 0)

            '順位表データの抽出
            If (FK01.gcnnMain.ExecuteAdapter(SubMakeSql(), PO_ds, "") < 0) Then
                ' A negative ExecuteAdapter result counts as failure. The ranking query is loaded
                ' with an empty table name, and later steps read its rows as Tables(0).
                PO_ErrMsg = "順位表データの読み込みに失敗しました"
                Exit Try
            End If

            'その他分用の前年データを取得
            If (FK01.gcnnMain.ExecuteAdapter(SubMakeSqlZennenAll(), PO_ds, "ZenNen") < 0) Then
                ' The prior-period grand total is loaded into a table named "ZenNen" so it can be
                ' read by name just below.
                PO_ErrMsg = "前年全データの読み込みに失敗しました"
                Exit Try
            End If

            ' Stays 0 if the table has no row. The query aggregates with no GROUP BY and wraps SUM
            ' in IsNull, so it is built to return one numeric row.
            Dim lf_TotalZen As Decimal = 0
            If PO_ds.Tables("ZenNen").Rows.Count > 0 Then
                lf_TotalZen = CDec(PO_ds.Tables("ZenNen").Rows(0).Item("ZEN_ALL"))
            End If

            ' Drops the table at index 1, which assumes "ZenNen" was added second. After this the
            ' dataset holds only the ranking table that SetOtherValue finishes.
            PO_ds.Tables.RemoveAt(1)

            'プログレスバーをカウントアップ
            m_frmSyori.CountUp(0)


            '処理中断の判定
            Application.DoEvents()
            ' DoEvents lets the progress form handle a click before the flag is read. A cancel
            ' returns -255 with this message.
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            '取得データの後処理
            If 0 < PO_ds.Tables(0).Rows.Count Then
                ' An empty ranking result skips SetOtherValue, so it returns 0 with no "other" or
                ' total rows.
                If SetOtherValue(PO_ds.Tables(0), lf_TotalZen, PO_ErrMsg) < 0 Then Exit Try
            End If

            lf_Ret = 0

        Catch ex As Exception
            ' Frame 0 of a trace taken here is the method running this catch block. The message
            ' therefore names GetData_Juni and its module type under the exception text.
            Dim st As New StackTrace(0) ' エラー発生時とは別のスタックレベルを指定しないと意味が無い
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                    st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                    st.GetFrame(0).GetMethod.Name
        End Try

        Return lf_Ret
    End Function

    ''' <summary>
    ''' 印刷対象のデータテーブルにその他データ追加、金額・構成比・累積比追加
    ''' </summary>
    ''' <param name="PO_dt">処理対象データテーブル</param>
    ''' <param name="PO_ErrMsg">[OUT]エラーメッセージ</param>
    ''' <returns>0:正常
    '''          -255:処理エラー・処理中止
    ''' </returns>
    Private Function SetOtherValue(ByRef PO_dt As DataTable, ByVal PI_TotalZen As Decimal, ByRef PO_ErrMsg As String) As Integer
        Dim lf_Ret As Integer = -255

        ' Both totals are taken over every row before trimming. Shares are therefore against the
        ' full total, including rows later folded into "other".
        Dim lf_Goukei As Decimal = 0
        Dim lf_GoukeiHojo As Decimal = 0

        ' These four accumulators make up the "other" row: the folded row count, selected value,
        ' prior value and subsidiary value.
        Dim lf_OthKensu As Integer = 0
        Dim lf_OthKin As Decimal = 0
        Dim lf_OthZen As Decimal = 0
        Dim lf_OthHojo As Decimal = 0

        Try

            Dim lf_Ruikei As Decimal = 0   '金額分累計
            Dim lf_tmp As Decimal = 0

            lf_Goukei = 0
            lf_GoukeiHojo = 0

            For i As Integer = 0 To PO_dt.Rows.Count - 1
                '合計値取得
                lf_Goukei += CDec(PO_dt.Rows(i).Item("KOUMOKU_SEL"))
                lf_GoukeiHojo += CDec(PO_dt.Rows(i).Item("KOUMOKU_HOJO"))
            Next

            ' A TopKensu of 0 means no limit, so no row is folded and the "other" row gets count
            ' 0.
            If m_Joken.SubJokenJuni.TopKensu <> 0 Then
                If PO_dt.Rows.Count > m_Joken.SubJokenJuni.TopKensu Then

                    'ここまできていれば表示分が全体の件数より少ないのが確定している
                    lf_OthKensu = PO_dt.Rows.Count - m_Joken.SubJokenJuni.TopKensu

                    ' Walks backward so that RemoveAt(i) never shifts a row not yet visited. For
                    ' example, with 10 rows and TopKensu 3, indexes 9 down to 3 are summed and
                    ' removed, leaving 3 rows and 7 in "other".
                    For i As Integer = PO_dt.Rows.Count - 1 To m_Joken.SubJokenJuni.TopKensu Step -1
                        lf_OthKin += CDec(PO_dt.Rows(i).Item("KOUMOKU_SEL"))
                        lf_OthHojo += CDec(PO_dt.Rows(i).Item("KOUMOKU_HOJO"))

                        'その他にしたデータはレコードから削除しちゃう
                        PO_dt.Rows.RemoveAt(i)
                    Next
                End If
            End If

            'その他データは前年数字以外入らないから先に処理しとく
            lf_OthZen = PI_TotalZen

            'プログレスバーの初期化
            m_frmSyori.SetBarValue(PO_dt.Rows.Count - 1, 0, 0)

            ' Rows are already in the SQL ORDER BY order, so the rank is simply position plus one.
            For i As Integer = 0 To PO_dt.Rows.Count - 1

                PO_dt.Rows(i).Item("JUNI") = i + 1

                '構成比
                If 0 = CDec(lf_Goukei) Then
                    ' With a zero grand total the share is left blank, and 0 is added to the
                    ' cumulative share.
                    lf_tmp = 0
                    PO_dt.Rows(i).Item("KOUSEIHI") = ""
                Else
                    ' Example: a KOUMOKU_SEL of 250 against a total of 1000 gives 25. That is
                    ' rounded to one decimal by COM07_RoundDecimal and shown as "25.0%".
                    lf_tmp = CDec(PO_dt.Rows(i).Item("KOUMOKU_SEL")) / lf_Goukei * 100
                    lf_tmp = CDec(COM07_RoundDecimal(lf_tmp, 1, Com07_RoundKbn.UpDown, False))
                    PO_dt.Rows(i).Item("KOUSEIHI") = Format(lf_tmp, "#,##0.0") & "%"
                End If

                ' The cumulative figure adds the rounded shares, so it matches the shown column.
                ' For example, two rows of 33.3 give 66.6, not 66.7.
                lf_Ruikei += lf_tmp

                '累計比
                PO_dt.Rows(i).Item("RUIKEIHI") = CStr(lf_Ruikei) & "%"


                '昨年比
                If CDec(PO_dt.Rows(i).Item("KOUMOKU_ZEN")) = 0 Then
                    ' A zero prior value leaves the ratio blank instead of dividing by zero.
                    PO_dt.Rows(i).Item("NOBIRITU") = ""
                Else
                    ' Example: a current 120 against a prior 100 gives 120, shown as "120.0%".
                    lf_tmp = CDec(PO_dt.Rows(i).Item("KOUMOKU_SEL")) / CDec(PO_dt.Rows(i).Item("KOUMOKU_ZEN")) * 100
                    lf_tmp = CDec(COM07_RoundDecimal(lf_tmp, 1, Com07_RoundKbn.UpDown, False))
                    PO_dt.Rows(i).Item("NOBIRITU") = Format(lf_tmp, "#,##0.0") & "%"
                End If

                ' Subtracts each kept row's prior value from the overall prior total. What remains
                ' is the prior value of every group not listed, and it goes on the "other" row.
                lf_OthZen -= CDec(PO_dt.Rows(i).Item("KOUMOKU_ZEN"))

                'プログレスバーをカウントアップ
                m_frmSyori.CountUp(1)

                '処理中断の判定
                Application.DoEvents()
                ' Cancelling mid-loop leaves before the "other" and total rows are appended, and
                ' the method returns -255.
                If m_frmSyori.CancelClicked = True Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If

            Next

            'その他データ追加
            PO_dt.Rows.Add(New Object() {Nothing, "その他", Format(lf_OthKensu, "#,##0") & "件", "", lf_OthKin, CStr(100 - lf_Ruikei) & "%", "100.0%", "", lf_OthZen, lf_OthHojo})

            '合計データ追加
            PO_dt.Rows.Add(New Object() {Nothing, "合計", "", "", lf_Goukei, "", "", "", PI_TotalZen, lf_GoukeiHojo})

            ' Reached only after both summary rows are added. Their object arrays are positional
            ' and follow SubMakeSql's SELECT column order, so the labels land in GRP_CD and the
            ' folded count text in GRP_RM. The "other" share is 100 minus the cumulative share.
            ' The total row uses the pre-trim sums and the full prior total.
            lf_Ret = 0

        Catch ex As Exception
            Dim st As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                    st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                    st.GetFrame(0).GetMethod.Name
        Finally
            ' Shows the message for both errors and cancellation, and the caller still receives
            ' PO_ErrMsg as well.
            If PO_ErrMsg <> "" Then
                MessageBox.Show(PO_ErrMsg, "仕入分析表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return lf_Ret
    End Function

    ''' <summary>
    ''' SQL文字列リテラル用に値をエスケープ
    ''' </summary>
    ''' <param name="PI_Value">対象値</param>
    ''' <returns>エスケープ後の値</returns>
    Private Function SqlText(ByVal PI_Value As String) As String
        ' Nothing becomes an empty string. Doubling single quotes keeps the value inside the
        ' quoted literal it is concatenated into.
        If PI_Value Is Nothing Then Return ""
        Return PI_Value.Replace("'", "''")
    End Function

    ''' <summary>
    ''' 順位表作成用SQL生成
    ''' </summary>
    ''' <returns>作成したSQL</returns>
    Private Function SubMakeSql() As String
        Dim lf_SqlSb As StringBuilder = New StringBuilder()
        lf_SqlSb.Length = 0

        ' When Jogai_0 is set, the name master is inner-joined, so only groups with current totals
        ' remain. Otherwise RIGHT JOIN keeps every master row, and IsNull turns its missing
        ' figures into 0.
        Dim lf_InnerKbn As String

        With m_Joken

            'その他を抜いている場合、前年とのリンクは厳密じゃないといけない
            If .SubJokenJuni.Jogai_0 Then
                lf_InnerKbn = " INNER JOIN "
            Else
                lf_InnerKbn = " RIGHT JOIN "
            End If

            ' The "##" tokens are filled after the whole text is built. The empty text columns are
            ' placeholders that SetOtherValue fills later.
            lf_SqlSb.AppendLine("SELECT ")
            lf_SqlSb.AppendLine(" 0 AS JUNI, ")
            lf_SqlSb.AppendLine(" ##コード AS GRP_CD, ")
            lf_SqlSb.AppendLine(" ##略名 AS GRP_RM, ")
            lf_SqlSb.AppendLine(" ##規格 AS KIKAKU, ")
            lf_SqlSb.AppendLine(" IsNull(TOUNEN.KOUMOKU_SEL, 0) AS KOUMOKU_SEL, ")
            lf_SqlSb.AppendLine(" '' AS KOUSEIHI, ")
            lf_SqlSb.AppendLine(" '' AS RUIKEIHI, ")
            lf_SqlSb.AppendLine(" '' AS NOBIRITU, ")
            lf_SqlSb.AppendLine(" IsNull(ZENNEN.KOUMOKU_SEL, 0) AS KOUMOKU_ZEN, ")
            lf_SqlSb.AppendLine(" IsNull(TOUNEN.KOUMOKU_HOJO, 0) AS KOUMOKU_HOJO ")
            lf_SqlSb.AppendLine(" FROM ")

            ' Builds the same subquery twice: pass 0 for the current period as TOUNEN, and pass 1
            ' for the prior period as ZENNEN. ZENNEN is left-joined on GRP_CD, so a group with no
            ' prior purchases gets a prior value of 0.
            For i As Integer = 0 To 1
                If i = 0 Then
                    lf_SqlSb.AppendLine("(SELECT ")
                Else
                    lf_SqlSb.AppendLine("LEFT JOIN (SELECT ")
                End If

                lf_SqlSb.AppendLine(" ##Keyコード AS GRP_CD, ")
                ' Kin ranks by the ZEIOFF sum with subsidiary 0. Sur ranks by SUR and carries
                ' ZEIOFF as the subsidiary value used in the KOUMOKU_HOJO column.
                Select Case .SubJokenJuni.Koumoku
                    Case JuniKoumoku.Kin
                        lf_SqlSb.AppendLine(" SUM(ZEIOFF) AS KOUMOKU_SEL, ")
                        lf_SqlSb.AppendLine(" 0 AS KOUMOKU_HOJO ")
                    Case JuniKoumoku.Sur
                        lf_SqlSb.AppendLine(" SUM(SUR) AS KOUMOKU_SEL,")
                        lf_SqlSb.AppendLine(" SUM(ZEIOFF) AS KOUMOKU_HOJO ")
                End Select

                lf_SqlSb.AppendLine("FROM ")
                lf_SqlSb.AppendLine(" D31_SIR_HD AS SH ")
                lf_SqlSb.AppendLine(" INNER JOIN D32_SIR_BD AS SB ON ")
                lf_SqlSb.AppendLine(" SB.DATA_NO = SH.DATA_NO AND SB.KAISYA_CD = '" & SqlText(gstrKaiCd) & "' ")
                lf_SqlSb.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
                ' Slip types whose ZEIDEN_FL equals ZeiLine are left out of the sums.
                lf_SqlSb.AppendLine(" DN.ZEIDEN_FL <> " & CStr(FKDef.genmZeidenFl.ZeiLine) & " AND ")
                lf_SqlSb.AppendLine(" DN.DENKU_CD = SB.DENKU_CD AND DN.KAISYA_CD = '" & SqlText(gstrKaiCd) & "' ")
                lf_SqlSb.AppendLine(" INNER JOIN M42_SIRSK AS SK ON ")
                ' With Nasi, suppliers whose SIRSK_SYUBETU equals Jisya are excluded.
                If .SubJokenJuni.Jisya = JisyaSyuturyoku.Nasi Then
                    lf_SqlSb.AppendLine(" SK.SIRSK_SYUBETU <> '" & CStr(FKDef.genmSirskSyubetu.Jisya) & "' AND ")
                End If
                lf_SqlSb.AppendLine(" SK.SIRSK_CD = SH.SIRSK_CD AND SK.KAISYA_CD = '" & SqlText(gstrKaiCd) & "'")
                ' The product master is joined inside the subquery only when HinBnrCd1 is set. The
                ' filter clause for grouping by product refers to it.
                If m_Joken.HinBnrCd1 <> "" Then
                    lf_SqlSb.AppendLine(" INNER JOIN M52_HIN AS HN ON ")
                    lf_SqlSb.AppendLine(" HN.HIN_CD = SB.HIN_CD AND HN.KAISYA_CD = '" & SqlText(gstrKaiCd) & "'")
                End If
                ' This token becomes a single blank in both grouping cases.
                lf_SqlSb.AppendLine(" ##仕入データ追加結合テーブル")
                lf_SqlSb.AppendLine("WHERE ")
                lf_SqlSb.AppendLine(" SH.KEIJO_FL = " & CStr(FKDef.genmKeijoFl.Sumi) & " AND ")
                ' Pass 0 uses the main period, and pass 1 uses the prior period from SubJokenJuni.
                If i = 0 Then
                    lf_SqlSb.AppendLine(" (SH.DEN_YMD BETWEEN '" & SqlText(.KikanFr) & "' AND '" & SqlText(.KikanTo) & "') AND ")
                Else
                    lf_SqlSb.AppendLine(" (SH.DEN_YMD BETWEEN '" & SqlText(.SubJokenJuni.KikanFr_Zen) & "' AND '" & SqlText(.SubJokenJuni.KikanTo_Zen) & "') AND ")
                End If
                If .SubJokenJuni.DenJigyouCd <> "" Then
                    lf_SqlSb.AppendLine(" SH.JIGYOU_CD = '" & SqlText(.SubJokenJuni.DenJigyouCd) & "' AND ")
                End If
                ' This token becomes either a condition ending in AND or nothing. Every optional
                ' condition ends with AND so that the company code test always closes the WHERE.
                lf_SqlSb.AppendLine(" ##抜粋条件")
                lf_SqlSb.AppendLine(" SH.KAISYA_CD = '" & SqlText(FK01.gstrKaiCd) & "'")
                lf_SqlSb.AppendLine(" GROUP BY ##グループ化コード ")
                If i = 0 Then
                    lf_SqlSb.AppendLine(") AS TOUNEN ")
                Else
                    lf_SqlSb.AppendLine(") AS ZENNEN ON TOUNEN.GRP_CD = ZENNEN.GRP_CD ")
                End If
            Next

            ' Replaced by a join to the supplier or product master under the same alias (SK or
            ' HN). That lets the outer SELECT placeholders resolve against TOUNEN.GRP_CD.
            lf_SqlSb.AppendLine(" ##名称取得用マスタ結合 ")

            '順位の並び替え
            Select Case .SubJokenJuni.SortCd
                ' This order sets the ranks. SetOtherValue numbers rows in this order and folds
                ' rows from the end, so a code-order sort folds the highest codes.
                Case JuniSort.Best   '多い順
                    lf_SqlSb.AppendLine("ORDER BY KOUMOKU_SEL DESC ")
                Case JuniSort.Worst  '少ない順
                    lf_SqlSb.AppendLine("ORDER BY KOUMOKU_SEL ASC ")
                Case JuniSort.Cd     'コード順
                    lf_SqlSb.AppendLine("ORDER BY GRP_CD ASC ")
            End Select

            '集計条件によって項目入れ替え
            Select Case .Syukei
                ' StringBuilder.Replace changes every occurrence, so both subqueries receive the
                ' same key, grouping and filter text.
                Case SyukeiTaisyo.Sirsk  '仕入先別
                    lf_SqlSb.Replace("##コード", "SK.SIRSK_CD")
                    lf_SqlSb.Replace("##略名", "SK.SIRSK_RM")
                    lf_SqlSb.Replace("##規格", "''")
                    lf_SqlSb.Replace("##Keyコード", "SH.SIRSK_CD")
                    lf_SqlSb.Replace("##仕入データ追加結合テーブル", " ")
                    lf_SqlSb.Replace("##グループ化コード", " SH.SIRSK_CD ")
                    lf_SqlSb.Replace("##名称取得用マスタ結合", lf_InnerKbn & " M42_SIRSK AS SK ON " & _
                                   " SK.SIRSK_CD = TOUNEN.GRP_CD AND SK.KAISYA_CD = '" & SqlText(FK01.gstrKaiCd) & "' ")
                    ' A supplier class filter goes into both periods' subqueries, keeping current
                    ' and prior figures on the same basis.
                    If m_Joken.SirskBnrCd1 <> "" Then
                        lf_SqlSb.Replace("##抜粋条件", " SK.SIRSK_BNR_CD1 = '" & SqlText(m_Joken.SirskBnrCd1) & "' AND ")
                    Else
                        lf_SqlSb.Replace("##抜粋条件", "")
                    End If
                ' Product grouping keys on SB.HIN_CD inside the subqueries and takes names and
                ' spec from the outer HN join.
                Case SyukeiTaisyo.Hin  '品物別
                    lf_SqlSb.Replace("##コード", "HN.HIN_CD")
                    lf_SqlSb.Replace("##略名", "HN.HIN_RM")
                    lf_SqlSb.Replace("##規格", "HN.HIN_NM2")
                    lf_SqlSb.Replace("##Keyコード", "SB.HIN_CD")
                    lf_SqlSb.Replace("##仕入データ追加結合テーブル", " ")
                    lf_SqlSb.Replace("##グループ化コード", " SB.HIN_CD ")
                    lf_SqlSb.Replace("##名称取得用マスタ結合", lf_InnerKbn & " M52_HIN AS HN ON  " & _
                                     "HN.HIN_CD = TOUNEN.GRP_CD AND HN.KAISYA_CD = '" & SqlText(FK01.gstrKaiCd) & "' ")
                    If m_Joken.HinBnrCd1 <> "" Then
                        lf_SqlSb.Replace("##抜粋条件", " HN.HIN_BNR_CD1 = '" & SqlText(m_Joken.HinBnrCd1) & "' AND ")
                    Else
                        lf_SqlSb.Replace("##抜粋条件", "")
                    End If
            End Select


        End With

        Return lf_SqlSb.ToString
    End Function

    ''' <summary>
    ''' Builds one ungrouped prior-period total under the same filters as the ZENNEN subquery.
    ''' GetData_Juni reads it as ZEN_ALL, and SetOtherValue turns it into the "other" row's prior
    ''' value.
    ''' </summary>
    Private Function SubMakeSqlZennenAll() As String
        Dim lf_SqlSb As StringBuilder = New StringBuilder()
        lf_SqlSb.Length = 0

        With m_Joken

            lf_SqlSb.AppendLine("SELECT ")
            Select Case .SubJokenJuni.Koumoku
                Case JuniKoumoku.Kin
                    ' IsNull makes an empty period yield 0 rather than NULL, so CDec in
                    ' GetData_Juni gets a number.
                    lf_SqlSb.AppendLine(" IsNull(SUM(ZEIOFF), 0) AS ZEN_ALL ")
                Case JuniKoumoku.Sur
                    lf_SqlSb.AppendLine(" IsNull(SUM(SUR), 0) AS ZEN_ALL ")
            End Select

            lf_SqlSb.AppendLine("FROM ")
            lf_SqlSb.AppendLine(" D31_SIR_HD AS SH ")
            lf_SqlSb.AppendLine(" INNER JOIN D32_SIR_BD AS SB ON ")
            lf_SqlSb.AppendLine(" SB.DATA_NO = SH.DATA_NO AND SB.KAISYA_CD = '" & SqlText(gstrKaiCd) & "' ")
            lf_SqlSb.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
            lf_SqlSb.AppendLine(" DN.ZEIDEN_FL <> " & CStr(FKDef.genmZeidenFl.ZeiLine) & " AND ")
            lf_SqlSb.AppendLine(" DN.DENKU_CD = SB.DENKU_CD AND DN.KAISYA_CD = '" & SqlText(gstrKaiCd) & "' ")
            lf_SqlSb.AppendLine(" INNER JOIN M42_SIRSK AS SK ON ")
            ' The supplier-type, slip-type and company conditions repeat those in SubMakeSql, so
            ' the subtraction in SetOtherValue compares like with like.
            If .SubJokenJuni.Jisya = JisyaSyuturyoku.Nasi Then
                lf_SqlSb.AppendLine(" SK.SIRSK_SYUBETU <> '" & CStr(FKDef.genmSirskSyubetu.Jisya) & "' AND ")
            End If
            lf_SqlSb.AppendLine(" SK.SIRSK_CD = SH.SIRSK_CD AND SK.KAISYA_CD = '" & SqlText(gstrKaiCd) & "' ")
            If m_Joken.HinBnrCd1 <> "" Then
                lf_SqlSb.AppendLine(" INNER JOIN M52_HIN AS HN ON ")
                lf_SqlSb.AppendLine(" HN.HIN_CD = SB.HIN_CD AND HN.KAISYA_CD = '" & SqlText(gstrKaiCd) & "' ")
            End If

            lf_SqlSb.AppendLine(" ##仕入データ追加結合テーブル")
            lf_SqlSb.AppendLine("WHERE ")
            lf_SqlSb.AppendLine(" SH.KEIJO_FL = " & CStr(FKDef.genmKeijoFl.Sumi) & " AND ")
            lf_SqlSb.AppendLine(" (SH.DEN_YMD BETWEEN '" & SqlText(.SubJokenJuni.KikanFr_Zen) & "' AND '" & SqlText(.SubJokenJuni.KikanTo_Zen) & "') AND ")
            If .SubJokenJuni.DenJigyouCd <> "" Then
                lf_SqlSb.AppendLine(" SH.JIGYOU_CD = '" & SqlText(.SubJokenJuni.DenJigyouCd) & "' AND ")
            End If
            lf_SqlSb.AppendLine(" ##抜粋条件")
            lf_SqlSb.AppendLine(" SH.KAISYA_CD = '" & SqlText(FK01.gstrKaiCd) & "'")

            'その他を含むときの前年総額は全て取得する必要があるので条件つける
            Select Case .Syukei
                ' Only the extra-join and filter tokens appear in this text, so only those two are
                ' filled for each grouping.
                Case SyukeiTaisyo.Sirsk  '仕入先別
                    lf_SqlSb.Replace("##仕入データ追加結合テーブル", " ")
                    If m_Joken.SirskBnrCd1 <> "" Then
                        lf_SqlSb.Replace("##抜粋条件", " SK.SIRSK_BNR_CD1 = '" & SqlText(m_Joken.SirskBnrCd1) & "' AND ")
                    Else
                        lf_SqlSb.Replace("##抜粋条件", "")
                    End If
                Case SyukeiTaisyo.Hin  '品物別
                    lf_SqlSb.Replace("##仕入データ追加結合テーブル", " ")
                    If m_Joken.HinBnrCd1 <> "" Then
                        lf_SqlSb.Replace("##抜粋条件", " HN.HIN_BNR_CD1 = '" & SqlText(m_Joken.HinBnrCd1) & "' AND ")
                    Else
                        lf_SqlSb.Replace("##抜粋条件", "")
                    End If
            End Select

        End With

        Return lf_SqlSb.ToString

    End Function

#End Region

End Module
