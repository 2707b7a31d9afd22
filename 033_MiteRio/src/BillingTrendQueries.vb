' Builds and runs the SQL for the billing trend report, always scoped to the company code in
' FK01.gstrKaiCd. MakeSQL_SimeSyutoku turns the shared criteria in m_Joken into a query that lists
' each customer and closing date having billing rows. ReadTokskInfo loads customer master rows
' into m_tokskTbl, either for one code or for every table name held in TrendDataSet. SeqskInfoSet
' queries the parent master row of one billing customer and reports only success or failure.
Option Explicit On

Imports System.Text
Imports VBReport
Imports VBReport.Enums

Module BillingTrendQueries

    '********************************************
    ' 請求実績データから締め処理前の状態で締め処理後状態のもの
    '  を取得するSQL
    '********************************************
    Public Function MakeSQL_SimeSyutoku() As String

        Dim strSQL As New StringBuilder
        Dim strRtn As String = ""

        strSQL.Length = 0
        strSQL.AppendLine("SELECT ")
        strSQL.AppendLine(" R12.SEQSK_CD, R12.SEIQ_YMD ")
        strSQL.AppendLine("FROM ")
        strSQL.AppendLine(" R12_SEIQ AS R12 ")
        strSQL.AppendLine(" INNER JOIN M32_TOKSK AS M32 ON ")
        '入金グループ区分の指定があれば条件加える
        If m_Joken.NyukinGrpKbn <> "" Then
            ' The optional deposit-group test sits inside the ON clause and ends with AND, so the
            ' mandatory join keys follow it; for an inner join this filters rows just as a WHERE
            ' condition would.
            strSQL.AppendLine(" M32.NYUKIN_GRP_KBN = '" & Replace(m_Joken.NyukinGrpKbn, "'", "''") & "' AND ")
        End If
        strSQL.AppendLine(" M32.TOKSK_CD = R12.SEQSK_CD AND ")
        strSQL.AppendLine(" M32.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        strSQL.AppendLine(" INNER JOIN C06_DENKU AS C06 ON ")
        strSQL.AppendLine(" C06.DENKU_CD = R12.DENKU_CD AND ")
        strSQL.AppendLine(" C06.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        strSQL.AppendLine("WHERE ")
        '請求先が指定されていれば条件に加える
        If m_Joken.SeqskCd <> "" Then
            ' Optional filters come first and each ends in AND, so the mandatory conditions that
            ' follow always close the clause without a dangling AND.
            strSQL.AppendLine(" R12.SEQSK_CD = '" & Replace(m_Joken.SeqskCd, "'", "''") & "' AND ")
        End If
        '開始締め年月日
        strSQL.AppendLine(" R12.SEIQ_YMD >= '" & Replace(Com06.Com06_DDto99(m_Joken.SimeYmd_From), "'", "''") & "' AND ")
        ' Together with the From bound above, the closing-date range is inclusive at both ends;
        ' each bound goes through Com06.Com06_DDto99 and has single quotes doubled before it is
        ' quoted.
        strSQL.AppendLine(" R12.SEIQ_YMD <= '" & Replace(Com06.Com06_DDto99(m_Joken.SimeYmd_To), "'", "''") & "' AND ")
        strSQL.AppendLine(" C06.URIK_FUGO <> 0 AND ")
        strSQL.AppendLine(" R12.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        ' Grouping on both selected columns gives one row per customer and closing date; three
        ' billing rows for one customer on one date collapse into a single row.
        strSQL.AppendLine("GROUP BY R12.SEQSK_CD, R12.SEIQ_YMD ")
        strSQL.AppendLine("ORDER BY R12.SEQSK_CD, R12.SEIQ_YMD ")

        MakeSQL_SimeSyutoku = strSQL.ToString

        Exit Function
    End Function

    '********************************************
    ' 請求先マスタの読み込み処理
    '********************************************
    Public m_tokskTbl As DataTable
    ''' <summary>
    ''' ReadTokskInfo reads the table names in TrendDataSet as customer codes and writes its result
    ''' to m_tokskTbl.
    ''' </summary>
    Public TrendDataSet As New DataSet
    ''' <summary>
    ''' Returns 0 on success and -255 on any failure, with the reason in PO_ErrMsg; on success
    ''' m_tokskTbl holds the master rows ordered by customer code, or stays Nothing if the adapter
    ''' produced no table.
    ''' </summary>
    Public Function ReadTokskInfo(ByRef PI_TokskCd As String, ByRef PO_ErrMsg As String) As Integer
        Dim strSQL As New StringBuilder
        Dim ReturnCode As Integer = -255
        Dim tokskCdList As String = ""  '請求先コードのIN句用リスト
        Dim ds As DataSet = Nothing     '取得データを受けるデータセット

        Try

            PO_ErrMsg = ""
            ' Cleared first so a failed call never leaves the previous call's table in place.
            m_tokskTbl = Nothing

            '請求実績データから取得した請求先コードをIN句に設定
            If PI_TokskCd <> "" Then
                tokskCdList = "'" & Replace(PI_TokskCd, "'", "''") & "'"
            Else
                ' Each table name becomes one quoted code; tables named A1 and B2 give the list
                ' 'A1','B2', with a comma placed before every entry after the first.
                For i As Integer = 0 To TrendDataSet.Tables.Count - 1
                    If i <> 0 Then
                        tokskCdList = tokskCdList & ","
                    End If
                    tokskCdList = tokskCdList & "'" & Replace(TrendDataSet.Tables(i).TableName, "'", "''") & "'"
                Next i
            End If

            ' Reached with an empty list only when the code is empty and TrendDataSet has no
            ' tables; an empty IN list would be invalid SQL, so the method stops here and returns
            ' -255.
            If tokskCdList = "" Then
                PO_ErrMsg = "取得データがありません"
                Exit Try
            End If

            '請求先マスタの取得
            strSQL.Length = 0
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" M32.TOKSK_CD, ")
            strSQL.AppendLine(" M32.SEIQ_SIM_YMD, ")
            strSQL.AppendLine(" M32.SEIQ_KAKUTEI_YMD, ")
            strSQL.AppendLine(" M32.JIGYOU_CD, ")
            ' The LEFT JOINs keep customers that lack an office or collection-method row, and
            ' ISNULL turns the missing names into empty strings.
            strSQL.AppendLine(" ISNULL(M20.JIGYOU_RM,'') AS JIGYOU_RM, ")
            strSQL.AppendLine(" ISNULL(M23.KAISYU_NM,'') AS KAISYU_NM, ")
            strSQL.AppendLine(" M32.SIME_TYPE, ")
            strSQL.AppendLine(" M32.TOKSK_NM1, ")
            strSQL.AppendLine(" M32.TOKSK_NM2, ")
            strSQL.AppendLine(" M32.TOKSK_RM ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine("M32_TOKSK AS M32 ")
            'マスタ結合 M23_KAISYU 回収方法マスタ
            strSQL.AppendLine("LEFT JOIN M23_KAISYU AS M23 ON ")
            strSQL.AppendLine(" M23.KAISYU_CD = M32.KAISYU_CD1 AND ")
            strSQL.AppendLine(" M23.LINE_NO = 1 AND ")
            strSQL.AppendLine(" M23.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            'マスタ結合 M20_JIGYOUSYO 事業所マスタ
            strSQL.AppendLine("LEFT JOIN M20_JIGYOUSYO AS M20 ON ")
            strSQL.AppendLine(" M20.JIGYOU_CD = M32.JIGYOU_CD AND ")
            strSQL.AppendLine(" M20.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(" M32.TOKSK_CD IN (" & tokskCdList & ") AND ")
            strSQL.AppendLine(" M32.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine(" ORDER BY M32.TOKSK_CD ")


            '取得されたデータ用データセット生成処理
            ds = New DataSet

            'SQL実行
            If FK01.gcnnMain.ExecuteAdapter(strSQL.ToString, ds, "") < 0 Then
                ' Only a negative adapter result counts as failure here; zero or positive results
                ' go on to read the table.
                PO_ErrMsg = "請求先の読み込みに失敗しました"
                Exit Try
            End If

            If ds.Tables.Count > 0 Then
                m_tokskTbl = ds.Tables(0)
            End If

            ReturnCode = 0
        Catch ex As Exception
            ' A StackTrace built here has the current method as frame 0, so the message names this
            ' module and method after the exception text.
            Dim m As New System.Diagnostics.StackTrace
            Dim f As System.Diagnostics.StackFrame = m.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & f.GetMethod.ReflectedType.ToString & vbCrLf & f.GetMethod.Name
        End Try

        Return ReturnCode

    End Function

    '****************************************
    ' 請求先情報セット
    '****************************************
    Public Function SeqskInfoSet(ByVal PI_SeqskCd As String, ByRef PO_ErrMsg As String) As Integer
        Dim ReturnCode As Integer = -255
        Dim strSQL As New StringBuilder
        Dim ds As DataSet = Nothing

        Try
            PO_ErrMsg = ""

            strSQL.Length = 0
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" M32.SEIQ_SIM_YMD, ")
            strSQL.AppendLine(" M32.SEIQ_KAKUTEI_YMD, ")
            strSQL.AppendLine(" M32.JIGYOU_CD, ")
            strSQL.AppendLine(" ISNULL(M20.JIGYOU_NM,'') AS JIGYOU_NM, ")
            strSQL.AppendLine(" ISNULL(M23.KAISYU_NM,'') AS KAISYU_NM, ")
            strSQL.AppendLine(" M32.SIME_TYPE, ")
            strSQL.AppendLine(" M32.TOKSK_NM1, ")
            strSQL.AppendLine(" M32.TOKSK_NM2 ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine("M32_TOKSK AS M32 ")
            'マスタ結合 M23_KAISYU 回収方法マスタ
            strSQL.AppendLine("LEFT JOIN M23_KAISYU AS M23 ON ")
            strSQL.AppendLine(" M23.KAISYU_CD = M32.KAISYU_CD1 AND ")
            strSQL.AppendLine(" M23.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            'マスタ結合 M20_JIGYOUSYO 事業所マスタ
            strSQL.AppendLine("LEFT JOIN M20_JIGYOUSYO AS M20 ON ")
            strSQL.AppendLine(" M20.JIGYOU_CD = M32.JIGYOU_CD AND ")
            strSQL.AppendLine(" M20.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(" M32.SEQSK_CD = '" & Replace(PI_SeqskCd, "'", "''") & "' AND ")
            ' Only rows flagged as parent (OYA_FL = 1) for the given billing code are selected.
            strSQL.AppendLine(" M32.OYA_FL = " & CStr(1) & " AND ")
            strSQL.AppendLine(" M32.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

            'SQL実行
            ds = New DataSet
            ' Unlike ReadTokskInfo, success here requires the adapter to return exactly 0, and
            ' PO_ErrMsg stays empty when it does not.
            If FK01.gcnnMain.ExecuteAdapter(strSQL.ToString, ds, "") <> 0 Then
                Exit Try
            End If

            ReturnCode = 0

        Catch ex As Exception
            Dim m As New System.Diagnostics.StackTrace
            Dim f As System.Diagnostics.StackFrame = m.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & f.GetMethod.ReflectedType.ToString & vbCrLf & f.GetMethod.Name
            Exit Try
        Finally
            ' The data set is disposed on every path, and an error while disposing is swallowed so
            ' it cannot replace the return code or the message.
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                End If
            Catch ex As Exception
                '処理しない
            End Try
        End Try

        Return ReturnCode


    End Function

    '****************************************
    ' 条件構造体
    '****************************************
    Public Structure Joken
        ''' <summary>
        ''' An empty NyukinGrpKbn or SeqskCd adds no filter in MakeSQL_SimeSyutoku; fields left as
        ''' Nothing behave the same, because VB compares Nothing equal to an empty string.
        ''' </summary>
        Public NyukinGrpKbn As String
        Public SeqskCd As String
        Public SimeYmd_From As String
        Public SimeYmd_To As String

        Public Sub Initialize()
            NyukinGrpKbn = ""
            SeqskCd = ""
            SimeYmd_From = ""
            SimeYmd_To = ""
        End Sub
    End Structure

End Module
