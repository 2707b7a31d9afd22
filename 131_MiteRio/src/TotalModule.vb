''' <summary>
''' Builds and runs the query for the total summary table, then turns the result into display rows.
''' GetData_Gokei assembles one SQL statement from m_joken. An inner select over order, sales or
''' purchase documents yields four aggregation keys and numbered OUTPUT_n columns, and an outer
''' select sums them per key combination, drops all-zero groups and sorts. SetOtherValue then walks
''' the returned table in order: it formats date keys, computes margin-rate and average-price
''' columns, inserts subtotal rows at key breaks and a grand-total row at the end, and chains
''' running-total columns. Both report progress to m_frmSyori and return -255 when its cancel flag
''' is set.
''' </summary>
Module TotalModule
    ''' <summary>
    ''' 明細データ取得関数（合計行作成）
    ''' </summary>
    ''' <param name="PO_ds">(OUT)取得したデータを設定するデータセット</param>
    ''' <param name="PO_ErrMsg">(OUT)エラー発生時のエラーメッセージ</param>
    ''' <returns>0=正常、0以外=エラー</returns>
    Public Function GetData_Gokei(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim strSQL As New System.Text.StringBuilder
        Dim intRtn As Integer = -255
        ' The company code is spliced into SQL string literals, so each single quote is doubled;
        ' for example, A'B becomes A''B.
        Dim strKaiCd As String = Replace(gstrKaiCd, "'", "''")

        Try
            PO_ErrMsg = ""

            ' KEI_FL 0 marks a row that came from the query. SetOtherValue's running-total pass
            ' only chains between rows whose KEI_FL is 0.
            strSQL.AppendLine("SELECT 0 AS KEI_FL, ")
            strSQL.AppendLine(" SYUKEI_CD1, SYUKEI_NM1, SYUKEI_CD2, SYUKEI_NM2, SYUKEI_CD3, SYUKEI_NM3, SYUKEI_CD4, SYUKEI_NM4 ")

            ' The summed columns follow the fixed key list, which is why each piece from
            ' MakeSql_SumOutput starts with a comma.
            strSQL.Append(MakeSql_SumOutput())

            strSQL.AppendLine("FROM ")
            strSQL.AppendLine("(SELECT ")

            '----- 集計項目
            Dim strSyukei As String = ""
            Dim strTmp As String = ""
            ' Pieces are joined with ', ' only when both sides are non-empty, so an empty piece
            ' adds nothing; for example, 'X', '', 'Y' gives 'X, Y'. The outer SELECT and GROUP BY
            ' name SYUKEI_CD1..4 and SYUKEI_NM1..4, so these pieces must supply all eight aliases.
            For ix = 0 To 3
                Select Case m_joken.TaisyoDen
                    Case enmDenpyo.Order
                        strTmp = MakeSql_SyukeiCol_Jyu(ix, True)
                    Case enmDenpyo.Uri
                        strTmp = MakeSql_SyukeiCol_Uri(ix, True)
                    Case enmDenpyo.Purchase
                        strTmp = MakeSql_SyukeiCol_Sir(ix, True)
                End Select
                If strSyukei <> "" And strTmp <> "" Then
                    strSyukei = strSyukei & ", " & strTmp
                Else
                    strSyukei = strSyukei & strTmp
                End If
            Next
            strSQL.AppendLine(strSyukei)

            '----- 出力項目
            For ix = 0 To m_joken.OutputItem.Count - 1
                ' Each output item is passed its position, matching the OUTPUT_n names that
                ' MakeSql_SumOutput and MakeSql_Having sum. The leading comma works only because
                ' the key columns come first.
                Select Case m_joken.TaisyoDen
                    Case enmDenpyo.Order
                        strSQL.AppendLine("," & MakeSql_OutputCol_Jyu(m_joken.OutputItem(ix), ix))
                    Case enmDenpyo.Uri
                        strSQL.AppendLine("," & MakeSql_OutputCol_Uri(m_joken.OutputItem(ix), ix))
                    Case enmDenpyo.Purchase
                        strSQL.AppendLine("," & MakeSql_OutputCol_Sir(m_joken.OutputItem(ix), ix))
                End Select
            Next

            strSQL.AppendLine("FROM ")
            Select Case m_joken.TaisyoDen
                Case enmDenpyo.Order
                    strSQL.AppendLine("D06_JYU_HD AS H ")
                    strSQL.AppendLine("INNER JOIN D07_JYU_BD AS B ON  B.JDATA_NO = H.JDATA_NO AND B.KAISYA_CD = '" & strKaiCd & "' ")
                    strSQL.AppendLine("LEFT JOIN M32_TOKSK AS TK ON TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & strKaiCd & "' ")
                Case enmDenpyo.Uri
                    strSQL.AppendLine("D11_URI_HD AS H ")
                    strSQL.AppendLine("INNER JOIN D12_URI_BD AS B ON  B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & strKaiCd & "' ")
                    strSQL.AppendLine("LEFT JOIN M32_TOKSK AS TK ON TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & strKaiCd & "' ")
                Case enmDenpyo.Purchase
                    strSQL.AppendLine("D31_SIR_HD AS H ")
                    strSQL.AppendLine("INNER JOIN D32_SIR_BD AS B ON  B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & strKaiCd & "' ")
                    strSQL.AppendLine("LEFT JOIN M42_SIRSK AS SK ON SK.SIRSK_CD = H.SIRSK_CD AND SK.KAISYA_CD = '" & strKaiCd & "' ")
            End Select

            ' The item master and document category are joined for every document type. The
            ' category join is INNER, so body rows without a matching DENKU_CD for this company
            ' drop out.
            strSQL.AppendLine("LEFT JOIN M52_HIN AS HN ON HN.HIN_CD = B.HIN_CD AND HN.KAISYA_CD = '" & strKaiCd & "' ")
            strSQL.AppendLine("INNER JOIN C06_DENKU AS DN ON DN.DENKU_CD = B.DENKU_CD AND DN.KAISYA_CD = '" & strKaiCd & "' ")

            Dim strJoinSTk As String = ""
            ' The join text built so far is passed into each helper and replaced by its return
            ' value, so each call returns the accumulated joins, not just its own.
            For i As Integer = 0 To 3
                Select Case m_joken.TaisyoDen
                    Case enmDenpyo.Order : strJoinSTk = MakeSql_JoinTbl_Jyu(i, strJoinSTk)
                    Case enmDenpyo.Uri : strJoinSTk = MakeSql_JoinTbl_Uri(i, strJoinSTk)
                    Case enmDenpyo.Purchase : strJoinSTk = MakeSql_JoinTbl_Sir(i, strJoinSTk)
                End Select
            Next
            strSQL.Append(strJoinSTk)

            If m_joken.TaisyoDen = enmDenpyo.Order And m_joken.ZanAri Then
                strSQL.Append(MakeSql_JoinTbl_UriSumi())
            ElseIf m_joken.TaisyoDen = enmDenpyo.Order And m_joken.ZanAri Then
                strSQL.Append(MakeSql_JoinTbl_SirSumi())
            End If

            '----- 条件
            strSQL.Append("WHERE " & MakeJokenSQL(m_joken))
            ' The text from MakeJokenSQL, appended right after WHERE, is followed directly by
            ' further conditions, so it must be empty or end with AND.
            Select Case m_joken.TaisyoDen
                Case enmDenpyo.Order
                    '「確定」条件は不要
                Case enmDenpyo.Uri, enmDenpyo.Purchase
                    ' Only sales and purchase documents are filtered on KEIJO_FL = 1; orders get
                    ' no such filter.
                    strSQL.AppendLine(" H.KEIJO_FL = " & 1 & " AND ")
            End Select
            strSQL.AppendLine(" H.KAISYA_CD = '" & strKaiCd & "' ")
            strSQL.AppendLine(") AS A ")
            strSQL.AppendLine("GROUP BY SYUKEI_CD1, SYUKEI_NM1, SYUKEI_CD2, SYUKEI_NM2, SYUKEI_CD3, SYUKEI_NM3 , SYUKEI_CD4, SYUKEI_NM4 ")
            ' The HAVING clause removes groups whose summed values are all zero.
            strSQL.AppendLine(MakeSql_Having())

            '----- ORDER BY
            Dim strOrder As New System.Text.StringBuilder()
            ' Each non-empty SortItem is added with its SortType, and a comma goes in front from
            ' the second position on. For example, items {A,'',B,''} with types {ASC,'',DESC,''}
            ' give 'A ASC , B DESC '.
            For ix As Integer = 0 To 3
                If ix <> 0 Then
                    If m_joken.SortItem(ix) <> "" Then
                        strOrder.Append(", ")
                    End If
                End If
                If m_joken.SortItem(ix) <> "" Then
                    strOrder.Append(m_joken.SortItem(ix) & " " & m_joken.SortType(ix) & " ")
                End If
            Next
            strSQL.Append("ORDER BY " & strOrder.ToString)

            ' Any negative result from ExecuteAdapter is treated as a read failure.
            If gcnnMain.ExecuteAdapter(strSQL.ToString, PO_ds, "") < 0 Then
                PO_ErrMsg = "データの読み込みに失敗しました"
                Return intRtn
            End If
            m_frmSyori.CountUp(0)
            ' DoEvents lets the processing form handle a pending Cancel click before CancelClicked
            ' is read.
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Return intRtn
            End If

            ' SetOtherValue reads the last row to seed the grand total, so it is called only when
            ' at least one row came back.
            If PO_ds.Tables(0).Rows.Count > 0 Then
                '"総合計"、"粗利率"、"平均単価"をデータテーブルにセットする
                If SetOtherValue(PO_ds.Tables(0), PO_ErrMsg) < 0 Then
                    Return intRtn
                End If

            End If

            intRtn = 0
        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            ' Frame 0 of the new stack trace is this function, so the message carries its type and
            ' name rather than the throwing site.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try

        Return intRtn
    End Function

    ''' <summary>
    ''' 計(合計)行の出力項目にSUM()を付ける
    ''' </summary>
    Private Function MakeSql_SumOutput() As String
        Dim strTmp As String = ""

        '粗利率・平均単価を除く出力項目
        For ix As Integer = 0 To m_joken.OutputItem.Count - 1
            ' Items whose name contains 粗利率 or 平均 are ratios and cannot be summed, so they are
            ' skipped here and computed per row in SetOtherValue. Indexes are kept: with items
            ' {売上, 粗利率, 数量} only OUTPUT_0 and OUTPUT_2 are summed. Each alias is the item's name
            ' with its quotes doubled.
            If m_joken.OutputItem(ix).IndexOf("粗利率") < 0 And m_joken.OutputItem(ix).IndexOf("平均") < 0 Then
                strTmp = strTmp & ", SUM(OUTPUT_" & ix & ") AS '" & Replace(m_joken.OutputItem(ix), "'", "''") & "' " & vbCrLf
            End If
        Next

        ' TARGET_KIN feeds both ratio columns, while GENKA feeds only the margin rate and SUR only
        ' the average price. These are the columns SetOtherValue passes to CalcArariRitu and
        ' CalcAvgTnk.
        If m_joken.ArariRituNm <> "" Or m_joken.AvgTnkNm <> "" Then
            '粗利率または平均単価を出力する場合のみ総額、売上高を出力する
            strTmp = strTmp & ", SUM(TARGET_KIN) AS TARGET_KIN " & vbCrLf
            If m_joken.ArariRituNm <> "" Then
                strTmp = strTmp & ", SUM(GENKA) AS GENKA " & vbCrLf
            End If
            If m_joken.AvgTnkNm <> "" Then
                strTmp = strTmp & ", SUM(SUR) AS SUR " & vbCrLf
            End If
        End If

        Return strTmp
    End Function

    ''' <summary>
    ''' 0行の削除に使うHaving句を作成する
    ''' </summary>
    Private Function MakeSql_Having() As String
        Dim strHaving As String = ""

        '粗利率・平均単価を除く出力項目
        For ix As Integer = 0 To m_joken.OutputItem.Count - 1
            ' One '= 0' test is built per summable output, and the whole AND chain is negated, so
            ' a group is kept when any of its sums is nonzero. For example, OUTPUT_0 and OUTPUT_2
            ' give 'HAVING NOT (SUM(OUTPUT_0) = 0 AND SUM(OUTPUT_2) = 0 ) '.
            If m_joken.OutputItem(ix).IndexOf("粗利率") < 0 And m_joken.OutputItem(ix).IndexOf("平均") < 0 Then
                If strHaving.Length = 0 Then
                    strHaving = strHaving & "SUM(OUTPUT_" & ix & ") = 0 "
                Else
                    strHaving = strHaving & "AND SUM(OUTPUT_" & ix & ") = 0 "
                End If
            End If
        Next

        If m_joken.ArariRituNm <> "" Or m_joken.AvgTnkNm <> "" Then
            '粗利率または平均単価を出力する場合のみ総額、売上高を条件にする
            If strHaving.Length = 0 Then
                strHaving = strHaving & "SUM(TARGET_KIN) = 0 "
            Else
                strHaving = strHaving & "AND SUM(TARGET_KIN) = 0 "
            End If

            ' The GENKA and SUR tests can start with AND unconditionally, because the TARGET_KIN
            ' test has just been added.
            If m_joken.ArariRituNm <> "" Then
                strHaving = strHaving & "AND SUM(GENKA) = 0 "
            End If
            If m_joken.AvgTnkNm <> "" Then
                strHaving = strHaving & "AND SUM(SUR) = 0 "
            End If
        End If

        strHaving = "HAVING NOT (" & strHaving & ") "

        Return strHaving
    End Function

    ''' <summary>
    ''' "総合計"、"粗利率"、"平均単価"をデータテーブルにセットする
    ''' </summary>
    Private Function SetOtherValue(ByRef PO_dt As DataTable, ByRef PO_ErrMsg As String) As Integer
        Dim intRtn As Integer = -255

        Try
            Dim KEI1 As GoukeiStruct = Nothing
            Dim KEI2 As GoukeiStruct = Nothing
            Dim KEI3 As GoukeiStruct = Nothing
            Dim KEI4 As GoukeiStruct = Nothing
            ' KEI4 collects the grand total over every query row. It is seeded from the last row's
            ' first key, with 総合計 as its label.
            KEI4.Initialize(PO_dt.Rows(PO_dt.Rows.Count - 1)("SYUKEI_CD1"), "総合計", "", "", "", "")

            If m_joken.ArariRituNm <> "" Then
                ' Ratio columns are added as Decimal under their display names, so those names
                ' must differ from the columns the query already returned.
                PO_dt.Columns.Add(m_joken.ArariRituNm, Type.GetType("System.Decimal"))
            End If
            If m_joken.AvgTnkNm <> "" Then
                PO_dt.Columns.Add(m_joken.AvgTnkNm, Type.GetType("System.Decimal"))
            End If

            Dim intRow As Integer = 0
            Dim drTmp As DataRow
            Dim strCode As String
            Dim drInsRow As DataRow
            ' A While loop is used because subtotal rows are inserted into the table being walked.
            ' Each insertion advances intRow, so the current row, now shifted down, stays at
            ' intRow.
            While intRow < PO_dt.Rows.Count
                drTmp = PO_dt.Rows(intRow)

                For ix As Integer = 0 To 3
                    strCode = "SYUKEI_CD" & ix + 1
                    ' YearMonth keys are reformatted through the digit mask, so 202403 becomes
                    ' 2024/03. Blank keys are left unchanged.
                    If m_joken.SyukeiCdFmt(ix) = enmCdFormat.YearMonth Then
                        If drTmp.Item(strCode).ToString.Trim <> "" Then
                            drTmp.Item(strCode) = Format(CInt(drTmp.Item(strCode)), "####/##")
                        End If
                    ElseIf m_joken.SyukeiCdFmt(ix) = enmCdFormat.YearMonthDay Then
                        If drTmp.Item(strCode).ToString.Trim <> "" Then
                            drTmp.Item(strCode) = Com06_DayFmt(Com06_99toDD(drTmp.Item(strCode).ToString))
                        End If
                    End If
                Next
                If m_joken.ArariRituNm <> "" Then
                    ' Ratios are computed from this row's own summed TARGET_KIN, GENKA and SUR.
                    drTmp.Item(m_joken.ArariRituNm) = CalcArariRitu(drTmp.Item("TARGET_KIN"), drTmp.Item("GENKA"))
                End If
                If m_joken.AvgTnkNm <> "" Then
                    drTmp.Item(m_joken.AvgTnkNm) = CalcAvgTnk(drTmp.Item("SUR"), drTmp.Item("TARGET_KIN"))
                End If

                '3集計キー目の小計
                If m_joken.GokeiOn(2) = True And m_joken.Syukei(3) <> 0 Then
                    ' Breaks are checked innermost first. When keys 1 to 3 all change at one row,
                    ' the key-3 subtotal is inserted, then key 2 below it, then key 1, each at
                    ' intRow. This closes inner groups before outer ones, and the new row follows
                    ' all three. This level runs only when GokeiOn(2) is set and Syukei(3) is
                    ' nonzero.
                    If CStr(drTmp.Item("SYUKEI_CD1")) <> KEI3.SyukeiCd1 Or CStr(drTmp.Item("SYUKEI_CD2")) <> KEI3.SyukeiCd2 Or CStr(drTmp.Item("SYUKEI_CD3")) <> KEI3.SyukeiCd3 Then
                        ' No subtotal is inserted before the first row, since nothing has been
                        ' gathered yet; the totals are still initialised from it.
                        If intRow <> 0 Then
                            drInsRow = PO_dt.NewRow
                            KEI3.SetDataRow(3, drInsRow)
                            PO_dt.Rows.InsertAt(drInsRow, intRow)
                            intRow = intRow + 1
                        End If
                        KEI3.Initialize(drTmp.Item("SYUKEI_CD1"), drTmp.Item("SYUKEI_NM1"), drTmp.Item("SYUKEI_CD2"), drTmp.Item("SYUKEI_NM2"), drTmp.Item("SYUKEI_CD3"), drTmp.Item("SYUKEI_NM3"))
                    End If
                    ' Only query rows reach here, because inserted subtotal rows are stepped over
                    ' by intRow before the next read.
                    KEI3.SetValueFromDataRow(drTmp)
                End If

                '2集計キー目の小計
                If m_joken.GokeiOn(1) = True And m_joken.Syukei(2) <> 0 Then
                    If CStr(drTmp.Item("SYUKEI_CD1")) <> KEI2.SyukeiCd1 Or CStr(drTmp.Item("SYUKEI_CD2")) <> KEI2.SyukeiCd2 Then
                        If intRow <> 0 Then
                            drInsRow = PO_dt.NewRow
                            KEI2.SetDataRow(2, drInsRow)
                            PO_dt.Rows.InsertAt(drInsRow, intRow)
                            intRow = intRow + 1
                        End If
                        KEI2.Initialize(drTmp.Item("SYUKEI_CD1"), drTmp.Item("SYUKEI_NM1"), drTmp.Item("SYUKEI_CD2"), drTmp.Item("SYUKEI_NM2"), "", "")
                    End If
                    KEI2.SetValueFromDataRow(drTmp)
                End If

                '1集計キー目の小計
                If m_joken.GokeiOn(0) = True And m_joken.Syukei(1) <> 0 Then
                    If CStr(drTmp.Item("SYUKEI_CD1")) <> KEI1.SyukeiCd1 Then
                        If intRow <> 0 Then
                            drInsRow = PO_dt.NewRow
                            KEI1.SetDataRow(1, drInsRow)
                            PO_dt.Rows.InsertAt(drInsRow, intRow)
                            intRow = intRow + 1
                        End If
                        KEI1.Initialize(drTmp.Item("SYUKEI_CD1"), drTmp.Item("SYUKEI_NM1"), "", "", "", "")
                    End If
                    KEI1.SetValueFromDataRow(drTmp)
                End If
                KEI4.SetValueFromDataRow(drTmp)

                intRow = intRow + 1

                ' The row count grows as subtotals are inserted, so the progress denominator
                ' changes while the loop runs.
                m_frmSyori.ShowProgress(1, intRow, PO_dt.Rows.Count)
                Application.DoEvents()
                If m_frmSyori.CancelClicked = True Then
                    PO_ErrMsg = "処理を中止しました。"
                    Return intRtn
                End If
            End While

            Dim drAdd As DataRow
            ' After the last row, the open groups are closed in the same inner-to-outer order, and
            ' then the grand total is appended with level 0.
            If m_joken.GokeiOn(2) = True And m_joken.Syukei(3) <> 0 Then
                '3集計キー目の小計
                drAdd = PO_dt.NewRow
                KEI3.SetDataRow(3, drAdd)
                PO_dt.Rows.Add(drAdd)
            End If

            If m_joken.GokeiOn(1) = True And m_joken.Syukei(2) <> 0 Then
                '2集計キー目の小計
                drAdd = PO_dt.NewRow
                KEI2.SetDataRow(2, drAdd)
                PO_dt.Rows.Add(drAdd)
            End If

            If m_joken.GokeiOn(0) = True And m_joken.Syukei(1) <> 0 Then
                '1集計キー目の小計
                drAdd = PO_dt.NewRow
                KEI1.SetDataRow(1, drAdd)
                PO_dt.Rows.Add(drAdd)
            End If

            '総合計
            drAdd = PO_dt.NewRow
            KEI4.SetDataRow(0, drAdd)
            PO_dt.Rows.Add(drAdd)

            '累計列のリストを抽出する
            Dim lstRunKei As New List(Of String)
            For ix As Integer = 0 To m_joken.OutputItem.Count - 1
                ' Columns whose name contains 累計 hold running totals across consecutive KEI_FL 0
                ' rows.
                If m_joken.OutputItem(ix).IndexOf("累計") >= 0 Then
                    lstRunKei.Add(m_joken.OutputItem(ix))
                End If
            Next

            '明細行の場合、前行の累計値＋当行の金額項目を当行にセットする
            For intRow = 1 To (PO_dt.Rows.Count - 1)
                ' Each qualifying row adds the previous row's already-updated value, so the values
                ' chain: 10, 20, 5 become 10, 30, 35. A row whose KEI_FL is not 0 breaks the
                ' chain, and the next row restarts from its own value.
                For ix As Integer = 0 To lstRunKei.Count - 1
                    If CInt(PO_dt.Rows(intRow - 1)("KEI_FL")) = 0 And CInt(PO_dt.Rows(intRow)("KEI_FL")) = 0 Then
                        PO_dt.Rows(intRow).Item(lstRunKei(ix)) = CDec(PO_dt.Rows(intRow - 1).Item(lstRunKei(ix))) + CDec(PO_dt.Rows(intRow).Item(lstRunKei(ix)))
                    End If
                Next
            Next

            intRtn = 0

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try

        Return intRtn
    End Function

End Module
