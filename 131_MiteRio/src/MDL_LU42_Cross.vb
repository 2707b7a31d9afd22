' Builds a cross-tabulated report into a DataSet for the document type chosen in
' m_joken.TaisyoDen. It fills four tables: a detail table keyed by two aggregation codes, a total
' table for each code, and one company-wide total. GetData_Cross runs the steps in order.
' GetMeisaiData builds and runs the detail SQL and hands that text to GetKeiData, which rewrites
' it three times to get the totals. DeleteAllZeroRow then prunes rows that hold only zeros, and
' SetOtherValue formats codes, computes the rate and average columns and accumulates running
' totals. Every step reads m_joken and gstrKaiCd, reports progress and cancellation through
' m_frmSyori, and returns 0 on success or -255 with PO_ErrMsg set.
Option Strict On
Module MDL_LU42_Cross
    ''' <summary>
    ''' Names of the tables inside the output DataSet. SetOtherValue also switches on these names to
    ''' decide which code columns to format and how running totals accumulate, so renaming one
    ''' changes that behaviour.
    ''' </summary>
    Public Const C_KEI_TBL_MEISAI As String = "Meisai"
    Public Const Summary1TableName As String = "syu1_Kei"
    Public Const Summary2TableName As String = "syu2_Kei"
    Public Const CompanyTotalTableName As String = "kaisyaKei"

    ''' <summary>
    ''' データ取得（合計表）
    ''' </summary>
    ''' <param name="PO_ds">出力データセット（Call By Reference）</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ(Out)</param>
    ''' <returns>0=正常、0以外=異常</returns>
    Public Function GetData_Cross(ByRef PO_ds As DataSet, _
                                  ByRef PO_ErrMsg As String) As Integer

        '明細セットSQL
        Dim sqlText As String

        Const FUNCTION_NAME As String = "Function GetData_Cross"

        ' The result stays -255 unless every step finishes; an early GoTo ExitProc or a caught
        ' exception leaves it at that value, with PO_ErrMsg describing the cause.
        GetData_Cross = -255

        Try
            PO_ErrMsg = ""

            ' GetMeisaiData fills this with the exact detail SQL, and GetKeiData then rewrites
            ' that text for the total tables, so the two calls must run in this order.
            sqlText = ""

            '明細データセットSQL作成
            If GetMeisaiData(PO_ds, sqlText, PO_ErrMsg) < 0 Then GoTo ExitProc

            '集計データ取得
            If GetKeiData(sqlText, PO_ds, PO_ErrMsg) < 0 Then GoTo ExitProc

            '全てゼロの行を削除
            If DeleteAllZeroRow(PO_ds.Tables(C_KEI_TBL_MEISAI), PO_ds.Tables(Summary1TableName), PO_ds.Tables(Summary2TableName), PO_ErrMsg) < 0 Then GoTo ExitProc

            'テーブル数分ループ
            m_frmSyori.SetBarValue(PO_ds.Tables(C_KEI_TBL_MEISAI).Rows.Count + PO_ds.Tables(Summary1TableName).Rows.Count + PO_ds.Tables(Summary2TableName).Rows.Count + PO_ds.Tables(CompanyTotalTableName).Rows.Count, 0, 0)
            ' The loop walks every table in PO_ds, not only the four named ones. The progress
            ' maximum set just above is the sum of the four tables' row counts, which matches the
            ' one CountUp(1) per row in SetOtherValue.
            For i As Integer = 0 To PO_ds.Tables.Count - 1

                ' Empty tables are skipped, so they never receive the added rate and average
                ' columns.
                If PO_ds.Tables(i).Rows.Count > 0 Then

                    'その他の値を設定する(計算、TargetData設定)
                    If SetOtherValue(PO_ds.Tables(i), PO_ErrMsg) < 0 Then GoTo ExitProc

                End If
            Next

            GetData_Cross = 0

        Catch ex As Exception
            Dim stTrace As New StackTrace()
            ' Frame 0 is this method itself, so the message carries its declaring type and method
            ' name after the exception text.
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        End Try

' Success and failure both leave through here, so only the return value tells the caller which one
' happened.
ExitProc:


        Exit Function

    End Function

    ''' <summary>
    ''' 明細データセットSQL作成
    ''' </summary>
    ''' <param name="PO_ds">出力データセット(Call By Reference)</param>
    ''' <param name="PO_Sql">データセットしたSQL文(Call By Reference)（出力用）</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ(Call By Reference)</param>
    ''' <returns>0=正常、0以外=異常</returns>
    Private Function GetMeisaiData(ByRef PO_ds As DataSet, _
                                        ByRef PO_Sql As String, _
                                        ByRef PO_ErrMsg As String) As Integer

        Dim sqlText As New System.Text.StringBuilder
        Const FUNCTION_NAME As String = "Function GetMeisaiData"

        ' The result stays -255 until the query has filled the detail table and no cancellation
        ' was requested.
        GetMeisaiData = -255

        Try
            PO_ErrMsg = ""
            ' PO_Sql stays empty on any failure and receives the SQL only after a successful fill.
            PO_Sql = ""

            ''''''''''''''''''''
            ' 明細をセットする
            ''''''''''''''''''''
            sqlText.AppendLine("SELECT TATEYOKO.SYUKEI_CD1, TATEYOKO.SYUKEI_NM1, TATEYOKO.SYUKEI_CD2, TATEYOKO.SYUKEI_NM2 ")

            '出力項目の列を作成
            For i As Integer = 0 To m_joken.OutputItem.Count - 1
                ' Items whose name contains 粗利率 or 平均 get no summed column here, because
                ' SetOtherValue computes them later from TARGET_KIN, GENKA and SUR. Every other
                ' item is summed from ITEM.OUTPUT_i by its position i, and IsNull turns pairs with
                ' no matching rows into 0.
                If m_joken.OutputItem(i).IndexOf("粗利率") >= 0 Or m_joken.OutputItem(i).IndexOf("平均") >= 0 Then
                Else
                    sqlText.AppendLine(", IsNull(SUM(ITEM.OUTPUT_" & i & "), 0) AS '" & m_joken.OutputItem(i) & "' ")
                End If
            Next

            ' The base sums are selected only when a rate or average column is requested.
            ' TARGET_KIN serves both, GENKA only the rate and SUR only the average, and
            ' SetOtherValue reads exactly these columns.
            If m_joken.ArariRituNm <> "" Or m_joken.AvgTnkNm <> "" Then

                sqlText.AppendLine(", IsNull(SUM(TARGET_KIN), 0) AS TARGET_KIN ")

                If m_joken.ArariRituNm <> "" Then
                    sqlText.AppendLine(", IsNull(SUM(GENKA), 0) AS GENKA ")
                End If
                If m_joken.AvgTnkNm <> "" Then
                    sqlText.AppendLine(", IsNull(SUM(SUR), 0) AS SUR ")
                End If

            End If

            ' TATEYOKO comes from two DISTINCT subqueries joined on a constant flag, which gives
            ' every pairing of first-axis and second-axis codes. For example, 3 first codes and 4
            ' second codes yield 12 rows, even where no detail exists.
            sqlText.AppendLine("FROM ")
            sqlText.AppendLine("(SELECT ")
            sqlText.AppendLine(" TATE.SYUKEI_CD1, TATE.SYUKEI_NM1, ")
            sqlText.AppendLine(" YOKO.SYUKEI_CD2, YOKO.SYUKEI_NM2 ")
            sqlText.AppendLine("FROM ")
            sqlText.Append(MakeSql_SyukeiTbl(0))
            sqlText.Append(MakeSql_SyukeiTbl(1))
            sqlText.AppendLine(") AS TATEYOKO ")


            ' ITEM holds the filtered detail rows with both aggregation codes and each output
            ' column. Its source tables follow the chosen document type, the same ones
            ' MakeSql_SyukeiTbl uses.
            sqlText.AppendLine("LEFT JOIN (SELECT ")
            Select Case m_joken.TaisyoDen

                Case enmDenpyo.Order

                    sqlText.AppendLine("  " & MakeSql_SyukeiCol_Jyu(0, False) & " ")
                    sqlText.AppendLine(", " & MakeSql_SyukeiCol_Jyu(1, False) & " ")

                    For i As Integer = 0 To m_joken.OutputItem.Count - 1
                        ' The outer SELECT reads ITEM.OUTPUT_i for the item at position i, so this
                        ' loop must cover the same items in the same order as the outer loop.
                        sqlText.AppendLine("," & MakeSql_OutputCol_Jyu(m_joken.OutputItem(i), CStr(i)))
                    Next

                    sqlText.AppendLine("FROM ")
                    sqlText.AppendLine("D06_JYU_HD AS H ")
                    ' Every joined table is also restricted to the company code gstrKaiCd.
                    sqlText.AppendLine("INNER JOIN D07_JYU_BD AS B ON  B.JDATA_NO = H.JDATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")

                    '得意先
                    sqlText.AppendLine("LEFT JOIN M32_TOKSK AS TK ON TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' ")

                Case enmDenpyo.Uri

                    sqlText.AppendLine("  " & MakeSql_SyukeiCol_Uri(0, False) & " ")
                    sqlText.AppendLine(", " & MakeSql_SyukeiCol_Uri(1, False) & " ")
                    For i As Integer = 0 To m_joken.OutputItem.Count - 1
                        sqlText.AppendLine("," & MakeSql_OutputCol_Uri(m_joken.OutputItem(i), CStr(i)))
                    Next

                    sqlText.AppendLine("FROM ")
                    sqlText.AppendLine("D11_URI_HD AS H ")
                    sqlText.AppendLine("INNER JOIN D12_URI_BD AS B ON  B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")

                    '得意先
                    sqlText.AppendLine("LEFT JOIN M32_TOKSK AS TK ON TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' ")
                Case enmDenpyo.Purchase

                    sqlText.AppendLine("  " & MakeSql_SyukeiCol_Sir(0, False) & " ")
                    sqlText.AppendLine(", " & MakeSql_SyukeiCol_Sir(1, False) & " ")

                    For i As Integer = 0 To m_joken.OutputItem.Count - 1
                        sqlText.AppendLine("," & MakeSql_OutputCol_Sir(m_joken.OutputItem(i), CStr(i)))
                    Next

                    sqlText.AppendLine("FROM ")
                    sqlText.AppendLine("D31_SIR_HD AS H ")
                    sqlText.AppendLine("INNER JOIN D32_SIR_BD AS B ON  B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")

                    '仕入先
                    sqlText.AppendLine("LEFT JOIN M42_SIRSK AS SK ON SK.SIRSK_CD = H.SIRSK_CD AND SK.KAISYA_CD = '" & gstrKaiCd & "' ")

            End Select


            ' The INNER JOIN on C06_DENKU drops detail rows whose DENKU_CD has no match for this
            ' company.
            sqlText.AppendLine("LEFT JOIN M52_HIN AS HN ON HN.HIN_CD = B.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' ")
            sqlText.AppendLine("INNER JOIN C06_DENKU AS DN ON DN.DENKU_CD = B.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")

            Dim sqlJoin As String = ""

            ' Indexes 0 and 1 stand for the two aggregation axes. Each call receives the join text
            ' accumulated so far and returns the extended text.
            For i As Integer = 0 To 1

                Select Case m_joken.TaisyoDen
                    Case enmDenpyo.Order
                        sqlJoin = MakeSql_JoinTbl_Jyu(i, sqlJoin)
                    Case enmDenpyo.Uri
                        sqlJoin = MakeSql_JoinTbl_Uri(i, sqlJoin)
                    Case enmDenpyo.Purchase
                        sqlJoin = MakeSql_JoinTbl_Sir(i, sqlJoin)
                End Select
            Next

            sqlText.Append(sqlJoin)

            '入力した伝票が受注で請求済分を含める時
            If m_joken.TaisyoDen = enmDenpyo.Order And m_joken.ZanAri = True Then
                sqlText.Append(MakeSql_JoinTbl_UriSumi())
                '入力した伝票が仕入で支払済分を含める時
            ElseIf m_joken.TaisyoDen = enmDenpyo.Order And m_joken.ZanAri = True Then
                sqlText.Append(MakeSql_JoinTbl_SirSumi())
            End If

            ' The text from MakeJokenSQL is followed directly by more conditions, so it must end
            ' where another condition can be appended. The company condition always closes the
            ' WHERE.
            sqlText.Append("WHERE " & MakeJokenSQL(m_joken))

            Select Case m_joken.TaisyoDen
                Case enmDenpyo.Uri
                    ' Only sales documents are further restricted to rows with KEIJO_FL = 1.
                    sqlText.AppendLine(" H.KEIJO_FL = 1 AND ")
            End Select
            sqlText.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' The LEFT JOIN keeps every TATEYOKO pair. Pairs without detail rows sum to 0 through
            ' IsNull, and DeleteAllZeroRow removes them later.
            sqlText.AppendLine(") AS ITEM ON ITEM.SYUKEI_CD1 = TATEYOKO.SYUKEI_CD1 AND ITEM.SYUKEI_CD2 = TATEYOKO.SYUKEI_CD2 ")

            ' GetKeiData finds the SELECT, GROUP BY and ORDER BY lines of this text by exact
            ' string match, including trailing spaces and the SortType words. Any change to their
            ' wording must be mirrored there, or Replace silently leaves the text unchanged.
            sqlText.AppendLine("GROUP BY TATEYOKO.SYUKEI_CD1, TATEYOKO.SYUKEI_NM1, TATEYOKO.SYUKEI_CD2, TATEYOKO.SYUKEI_NM2 ")
            sqlText.AppendLine("ORDER BY TATEYOKO.SYUKEI_CD1 " & m_joken.SortType(0) & ", TATEYOKO.SYUKEI_CD2 " & m_joken.SortType(1))

            '明細データをセット
            If gcnnMain.ExecuteAdapter(sqlText.ToString(), PO_ds, C_KEI_TBL_MEISAI) < 0 Then
                ' ExecuteAdapter signals failure with a negative result; on success the rows land
                ' in PO_ds under C_KEI_TBL_MEISAI.
                PO_ErrMsg = "データの読み込みに失敗しました"
                GoTo ExitProc
            End If
            ' Each executed query adds one progress step. DoEvents lets the form handle a Cancel
            ' click before the check below.
            m_frmSyori.CountUp(0)
            Application.DoEvents()
            ''キャンセルボタン押下チェック 
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                GoTo ExitProc
            End If

            ' The text is handed back only after a successful fill, so GetKeiData always starts
            ' from SQL that actually ran.
            PO_Sql = sqlText.ToString()

            GetMeisaiData = 0

        Catch ex As Exception
            Dim stTrace As New StackTrace()
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        End Try

ExitProc:


        Exit Function

    End Function

    ''' <summary>
    ''' 集計データセット
    ''' </summary>
    ''' <param name="PI_Sql">明細セットに使用したSQL文</param>
    ''' <param name="PO_ds">出力データセット(Call By Reference)</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ(Call By Reference)</param>
    ''' <returns>0=正常、0以外=異常</returns>
    Private Function GetKeiData(ByVal PI_Sql As String, _
                                ByRef PO_ds As DataSet, _
                                ByRef PO_ErrMsg As String) As Integer

        Dim strSql As String
        Const FUNCTION_NAME As String = "Function GetKeiData"
        ' The three queries run in sequence. A failure or cancel stops the rest, but tables
        ' already filled stay in PO_ds.
        GetKeiData = -255

        Try
            PO_ErrMsg = ""

            ''''''''''''''''''''
            ' 集計項目１をセットする
            ''''''''''''''''''''
            strSql = PI_Sql
            ' For the first total, the second code and name are dropped from SELECT, GROUP BY and
            ' ORDER BY. The sums then collapse to one row per first code, sorted by SortType(0).
            strSql = strSql.Replace("SELECT TATEYOKO.SYUKEI_CD1, TATEYOKO.SYUKEI_NM1, TATEYOKO.SYUKEI_CD2, TATEYOKO.SYUKEI_NM2 ", "SELECT TATEYOKO.SYUKEI_CD1, TATEYOKO.SYUKEI_NM1")
            strSql = strSql.Replace("GROUP BY TATEYOKO.SYUKEI_CD1, TATEYOKO.SYUKEI_NM1, TATEYOKO.SYUKEI_CD2, TATEYOKO.SYUKEI_NM2 ", "GROUP BY TATEYOKO.SYUKEI_CD1, TATEYOKO.SYUKEI_NM1")
            strSql = strSql.Replace("ORDER BY TATEYOKO.SYUKEI_CD1 " & m_joken.SortType(0) & ", TATEYOKO.SYUKEI_CD2 " & m_joken.SortType(1), "ORDER BY TATEYOKO.SYUKEI_CD1 " & m_joken.SortType(0))

            '集計項目１データをセット
            If gcnnMain.ExecuteAdapter(strSql, PO_ds, Summary1TableName) < 0 Then
                PO_ErrMsg = "集計項目１合計の読み込みに失敗しました"
                GoTo ExitProc
            End If
            m_frmSyori.CountUp(0)
            Application.DoEvents()
            ''キャンセルボタン押下チェック 
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                GoTo ExitProc
            End If

            ''''''''''''''''''''
            ' 集計項目２をセットする
            ''''''''''''''''''''
            strSql = PI_Sql
            ' This mirrors the first total for the second code, with one row per second code
            ' sorted by SortType(1).
            strSql = strSql.Replace("SELECT TATEYOKO.SYUKEI_CD1, TATEYOKO.SYUKEI_NM1, TATEYOKO.SYUKEI_CD2, TATEYOKO.SYUKEI_NM2 ", "SELECT TATEYOKO.SYUKEI_CD2, TATEYOKO.SYUKEI_NM2")
            strSql = strSql.Replace("GROUP BY TATEYOKO.SYUKEI_CD1, TATEYOKO.SYUKEI_NM1, TATEYOKO.SYUKEI_CD2, TATEYOKO.SYUKEI_NM2 ", "GROUP BY TATEYOKO.SYUKEI_CD2, TATEYOKO.SYUKEI_NM2")
            strSql = strSql.Replace("ORDER BY TATEYOKO.SYUKEI_CD1 " & m_joken.SortType(0) & ", TATEYOKO.SYUKEI_CD2 " & m_joken.SortType(1), "ORDER BY TATEYOKO.SYUKEI_CD2 " & m_joken.SortType(1))

            '集計項目２データをセット
            If gcnnMain.ExecuteAdapter(strSql, PO_ds, Summary2TableName) < 0 Then
                PO_ErrMsg = "集計項目２合計の読み込みに失敗しました"
                GoTo ExitProc
            End If
            m_frmSyori.CountUp(0)
            Application.DoEvents()
            ''キャンセルボタン押下チェック 
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                GoTo ExitProc
            End If

            ''''''''''''''''''''
            ' 会社合計をセットする
            ''''''''''''''''''''
            strSql = PI_Sql
            ' For the company total, the key columns and the comma that starts the next selected
            ' line are removed, and GROUP BY and ORDER BY are cleared. Every sum then covers the
            ' whole query, giving a single row. The pattern expects the CRLF that AppendLine wrote
            ' after the SELECT line.
            strSql = strSql.Replace("SELECT TATEYOKO.SYUKEI_CD1, TATEYOKO.SYUKEI_NM1, TATEYOKO.SYUKEI_CD2, TATEYOKO.SYUKEI_NM2 " & vbCrLf & ", ", "SELECT ")
            strSql = strSql.Replace("GROUP BY TATEYOKO.SYUKEI_CD1, TATEYOKO.SYUKEI_NM1, TATEYOKO.SYUKEI_CD2, TATEYOKO.SYUKEI_NM2 ", "")
            strSql = strSql.Replace("ORDER BY TATEYOKO.SYUKEI_CD1 " & m_joken.SortType(0) & ", TATEYOKO.SYUKEI_CD2 " & m_joken.SortType(1), "")

            '会社合計データをセット
            If gcnnMain.ExecuteAdapter(strSql, PO_ds, CompanyTotalTableName) < 0 Then
                PO_ErrMsg = "会社合計の読み込みに失敗しました"
                GoTo ExitProc
            End If
            m_frmSyori.CountUp(0)
            Application.DoEvents()
            ''キャンセルボタン押下チェック 
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                GoTo ExitProc
            End If


            GetKeiData = 0

        Catch ex As Exception
            Dim stTrace As New StackTrace()
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        End Try

ExitProc:

        Exit Function

    End Function

    ''' <summary>
    ''' 集計テーブルの中から、集計値が全てゼロの行を削除する
    ''' </summary>
    ''' <param name="PO_MeisaiTbl">明細テーブル(Call By Reference)</param>
    ''' <param name="PO_KeiTbl1">集計項目1テーブル(Call By Reference)</param>
    ''' <param name="PO_KeiTbl2">集計項目2テーブル(Call By Reference)</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ(Call By Reference)</param>
    ''' <returns>0=正常、0以外=異常</returns>
    Private Function DeleteAllZeroRow(ByRef PO_MeisaiTbl As DataTable, _
                                      ByRef PO_KeiTbl1 As DataTable, _
                                      ByRef PO_KeiTbl2 As DataTable, _
                                      ByRef PO_ErrMsg As String) As Integer
        Dim wkRow As Integer
        Dim wkColumn As Integer

        Dim allZero As Boolean

        Const FUNCTION_NAME As String = "Function DeleteAllZeroRow"

        DeleteAllZeroRow = -255

        Try
            PO_ErrMsg = ""

            'キーを設定する
            With PO_MeisaiTbl
                ' This keys the detail table on the two codes. Assigning the key throws if a pair
                ' repeats, and the Catch reports that as an error.
                .PrimaryKey = New DataColumn() {.Columns("SYUKEI_CD1"), .Columns("SYUKEI_CD2")}
            End With

            '集計項目1
            With PO_KeiTbl1
                ' Rows are visited from the end, so RemoveAt never shifts a row that is still to
                ' be checked.
                For wkRow = .Rows.Count - 1 To 0 Step -1
                    allZero = True
                    ' Columns 0 and 1 hold the code and name, and every later column is a sum. A
                    ' row with sums 0, 0, 5 is kept; one with all zeros is removed. CDec relies on
                    ' IsNull in the SQL having replaced missing sums with 0.
                    For wkColumn = 2 To .Columns.Count - 1
                        If CDec(.Rows(wkRow).Item(wkColumn)) = 0 Then
                        Else
                            allZero = False
                            Exit For
                        End If
                    Next


                    If allZero = True Then
                        ' An all-zero first-axis total is removed only from its own table; its
                        ' detail rows stay.
                        .Rows.RemoveAt(wkRow)
                    End If
                Next
            End With

            '集計項目2
            With PO_KeiTbl2
                For wkRow = .Rows.Count - 1 To 0 Step -1
                    allZero = True
                    For wkColumn = 2 To .Columns.Count - 1
                        If CDec(.Rows(wkRow).Item(wkColumn)) = 0 Then
                        Else
                            allZero = False
                            Exit For
                        End If
                    Next

                    If allZero = True Then

                        '明細データの対応する行も削除する
                        With PO_MeisaiTbl
                            ' Every detail row that shares this second code is dropped first,
                            ' while PO_KeiTbl2.Rows(wkRow) can still be read. Removing the total
                            ' row before this loop would make the comparison read a different row.
                            For meisaiRow As Integer = .Rows.Count - 1 To 0 Step -1

                                ' The codes are compared as strings, so the match must be exact
                                ' text.
                                If CStr(.Rows(meisaiRow).Item("SYUKEI_CD2")) = CStr(PO_KeiTbl2.Rows(wkRow).Item("SYUKEI_CD2")) Then
                                    .Rows.RemoveAt(meisaiRow)
                                End If

                            Next
                        End With

                        .Rows.RemoveAt(wkRow)
                    End If
                Next
            End With

            DeleteAllZeroRow = 0

        Catch ex As Exception
            Dim stTrace As New StackTrace()
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        End Try


        Exit Function

    End Function

    ''' <summary>
    ''' SQLのSELECT文のWHERE以前を作成
    ''' </summary>
    ''' <returns>生成したSQL文</returns>
    Private Function MakeSql_SyukeiTbl(ByVal PI_SyukeiIdx As Integer) As String
        ' Returns one axis subquery. Index 0 gives the opening subquery aliased TATE, and index 1
        ' gives a LEFT JOIN subquery aliased YOKO. GetMeisaiData appends them in that order
        ' because the YOKO join refers to TATE.
        Dim sqlText As New System.Text.StringBuilder
        Dim sqlJoin As String

        If PI_SyukeiIdx = 1 Then sqlText.AppendLine("LEFT JOIN ")
        sqlText.AppendLine("(SELECT DISTINCT ")
        ' Every row of both subqueries carries JOIN_FL = 0. Joining YOKO to TATE on this flag
        ' therefore pairs each first-axis value with each second-axis value.
        sqlText.AppendLine(" 0 AS JOIN_FL, ")    '結合用の項目（０で固定）

        Select Case m_joken.TaisyoDen
            Case enmDenpyo.Order                       '受注伝票
                sqlText.AppendLine(MakeSql_SyukeiCol_Jyu(PI_SyukeiIdx, True) & " ")
                sqlText.AppendLine("FROM ")
                sqlText.AppendLine("D06_JYU_HD AS H ")
                sqlText.AppendLine("INNER JOIN D07_JYU_BD AS B ON  B.JDATA_NO = H.JDATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
                '得意先
                sqlText.AppendLine("LEFT JOIN M32_TOKSK AS TK ON TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' ")

            Case enmDenpyo.Uri                         '売上伝票
                sqlText.AppendLine(MakeSql_SyukeiCol_Uri(PI_SyukeiIdx, True) & " ")
                sqlText.AppendLine("FROM ")
                sqlText.AppendLine("D11_URI_HD AS H ")
                sqlText.AppendLine("INNER JOIN D12_URI_BD AS B ON  B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
                '得意先
                sqlText.AppendLine("LEFT JOIN M32_TOKSK AS TK ON TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' ")

            Case enmDenpyo.Purchase                         '仕入伝票
                sqlText.AppendLine(MakeSql_SyukeiCol_Sir(PI_SyukeiIdx, True) & " ")
                sqlText.AppendLine("FROM ")
                sqlText.AppendLine("D31_SIR_HD AS H ")
                sqlText.AppendLine("INNER JOIN D32_SIR_BD AS B ON  B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")

                '仕入先
                sqlText.AppendLine("LEFT JOIN M42_SIRSK AS SK ON SK.SIRSK_CD = H.SIRSK_CD AND SK.KAISYA_CD = '" & gstrKaiCd & "' ")
        End Select

        sqlText.AppendLine("LEFT JOIN M52_HIN AS HN ON HN.HIN_CD = B.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' ")
        sqlText.AppendLine("INNER JOIN C06_DENKU AS DN ON DN.DENKU_CD = B.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")

        sqlJoin = ""
        For i As Integer = 0 To 1

            Select Case m_joken.TaisyoDen
                Case enmDenpyo.Order
                    sqlJoin = MakeSql_JoinTbl_Jyu(i, sqlJoin)
                Case enmDenpyo.Uri
                    sqlJoin = MakeSql_JoinTbl_Uri(i, sqlJoin)
                Case enmDenpyo.Purchase
                    sqlJoin = MakeSql_JoinTbl_Sir(i, sqlJoin)
            End Select
        Next

        sqlText.Append(sqlJoin)

        '入力した伝票が受注で請求済分を含める時
        If m_joken.TaisyoDen = enmDenpyo.Order And m_joken.ZanAri = True Then
            sqlText.Append(MakeSql_JoinTbl_UriSumi())
            '入力した伝票が仕入で支払済分を含める時
        ElseIf m_joken.TaisyoDen = enmDenpyo.Order And m_joken.ZanAri = True Then
            sqlText.Append(MakeSql_JoinTbl_SirSumi())
        End If

        ' These are the same filters the detail subquery uses, so axis values only come from
        ' documents that pass the search conditions.
        sqlText.Append("WHERE " & MakeJokenSQL(m_joken))

        Select Case m_joken.TaisyoDen
            Case enmDenpyo.Uri
                sqlText.AppendLine(" H.KEIJO_FL = 1 AND ")
        End Select

        sqlText.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")

        ' Index 0 closes the subquery as TATE; any other index closes it as YOKO, joined on the
        ' constant flag.
        If PI_SyukeiIdx = 0 Then
            sqlText.AppendLine(") AS TATE ")
        Else
            sqlText.AppendLine(") AS YOKO ON YOKO.JOIN_FL = TATE.JOIN_FL ")
        End If

        MakeSql_SyukeiTbl = sqlText.ToString()

    End Function

    ''' <summary>
    ''' 対象以外の項目にプロパティをセットする
    ''' </summary>
    ''' <param name="PO_dt">対象テーブル</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ(Call By Reference)</param>
    ''' <returns>0=正常、0以外＝異常</returns>
    Private Function SetOtherValue(ByRef PO_dt As DataTable, _
                                   ByRef PO_ErrMsg As String) As Integer

        Dim row As DataRow
        Const FUNCTION_NAME As String = "Function SetOtherValue"

        SetOtherValue = -255

        Try
            Dim wkCol1 As Integer = 0
            Dim wkCol2 As Integer = 0
            Dim i As Integer

            ' Chooses which code columns to format. The detail table uses j = 0..1 (both codes),
            ' the first total j = 0 and the second total j = 1 only. Any other table, such as the
            ' company total, gets 0 to -1, so the loop does nothing.
            Select Case PO_dt.TableName
                Case C_KEI_TBL_MEISAI
                    wkCol1 = 0
                    wkCol2 = 1
                Case Summary1TableName
                    wkCol1 = 0
                    wkCol2 = 0
                Case Summary2TableName
                    wkCol1 = 1
                    wkCol2 = 1
                Case Else
                    wkCol1 = 0
                    wkCol2 = -1
            End Select

            '粗利・平均単価の列を作成
            If m_joken.ArariRituNm <> "" Then
                ' The added columns start empty and are filled per row below. Adding a column with
                ' the same name twice would throw, so this must run once per table.
                PO_dt.Columns.Add(m_joken.ArariRituNm, Type.GetType("System.Decimal"))
            End If

            If m_joken.AvgTnkNm <> "" Then
                PO_dt.Columns.Add(m_joken.AvgTnkNm, Type.GetType("System.Decimal"))
            End If

            '行ごとの処理
            i = 0
            ' Each row advances the progress bar by one, matching the maximum that GetData_Cross
            ' set.
            Do Until i >= PO_dt.Rows.Count

                row = PO_dt.Rows(i)

                For j As Integer = wkCol1 To wkCol2

                    ' j selects the code column by number; for example, j = 1 gives SYUKEI_CD2.
                    Dim fmtColName As String = "SYUKEI_CD" & (j + 1)

                    Dim work As String
                    If m_joken.SyukeiCdFmt(j) = enmCdFormat.YearMonth Then
                        work = row(fmtColName).ToString.Trim

                        If work <> "" Then
                            ' Year-month codes are read as integers and reformatted with a slash,
                            ' so 123456 becomes 1234/56. Blank codes are skipped because CInt
                            ' would fail on them.
                            row(fmtColName) = Format(CInt(row(fmtColName)), "####/##")
                        End If
                    ElseIf m_joken.SyukeiCdFmt(j) = enmCdFormat.YearMonthDay Then
                        work = row(fmtColName).ToString.Trim

                        If work <> "" Then
                            row(fmtColName) = Com06.Com06_DayFmt(Com06.Com06_99toDD(row(fmtColName).ToString))
                        End If
                    End If
                Next


                '粗利率
                If m_joken.ArariRituNm <> "" Then
                    ' The rate and average are computed from the summed base columns added in
                    ' GetMeisaiData. CDec relies on those sums never being null.
                    row(m_joken.ArariRituNm) = CalcArariRitu(CDec(row("TARGET_KIN")), CDec(row("GENKA")))
                End If

                '平均単価
                If m_joken.AvgTnkNm <> "" Then
                    row(m_joken.AvgTnkNm) = CalcAvgTnk(CDec(row("SUR")), CDec(row("TARGET_KIN")))
                End If


                i = i + 1
                ' A cancel here leaves the table partly formatted and returns -255.
                m_frmSyori.CountUp(1)
                Application.DoEvents()
                ''キャンセルボタン押下チェック 
                If m_frmSyori.CancelClicked = True Then
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo ExitProc
                End If
            Loop

            '累計がある時、それぞれの記号計に加算する
            Dim wkRuikei As New List(Of String)

            ' Output items whose name contains 累計 are treated as running totals. Because
            ' GetData_Cross removes zero rows first, removed rows do not take part in the
            ' accumulation.
            For i = 0 To m_joken.OutputItem.Count - 1
                If m_joken.OutputItem(i).IndexOf("累計") >= 0 Then
                    wkRuikei.Add(m_joken.OutputItem(i))
                End If
            Next

            If PO_dt.TableName = Summary2TableName Then
                ' In the second total table, each row adds the already accumulated value of the
                ' row above, so values 5, 3, 2 become 5, 8, 10. The order comes from the ORDER BY
                ' on SYUKEI_CD2.
                For i = 1 To PO_dt.Rows.Count - 1
                    For j As Integer = 0 To wkRuikei.Count - 1
                        '1行上の行に加算する
                        PO_dt.Rows(i)(wkRuikei(j)) = CDec(PO_dt.Rows(i - 1)(wkRuikei(j))) + CDec(PO_dt.Rows(i)(wkRuikei(j)))
                    Next
                Next
            ElseIf PO_dt.TableName = C_KEI_TBL_MEISAI Then
                For i = 1 To PO_dt.Rows.Count - 1

                    For j As Integer = 0 To wkRuikei.Count - 1
                        ' In the detail table, accumulation restarts at each new first code. For
                        ' codes A, A, B with values 5, 3, 2, the result is 5, 8, 2. The comparison
                        ' uses the codes after formatting, which keeps equal codes equal.
                        If CStr(PO_dt.Rows(i - 1)("SYUKEI_CD1")) = CStr(PO_dt.Rows(i)("SYUKEI_CD1")) Then
                            PO_dt.Rows(i)(wkRuikei(j)) = CDec(PO_dt.Rows(i - 1)(wkRuikei(j))) + CDec(PO_dt.Rows(i)(wkRuikei(j)))
                        End If

                    Next
                Next
            End If

            SetOtherValue = 0

        Catch ex As Exception
            Dim stTrace As New StackTrace()
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        End Try

ExitProc:

        Exit Function

    End Function


End Module
