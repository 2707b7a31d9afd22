' Reads and updates the per-company input-date range kept as key/value rows in C15_UNYO, and lists
' purchase and sales slips not yet posted within the global period. Each function builds SQL text
' with single quotes doubled in values, runs it through the shared gcnnMain connection and filters
' by the global company code gstrKaiCd. Each returns -255 on failure, with a message in PO_ErrMsg,
' and 0 on success; GetMikeijouCheck also returns 15 when no rows are found. Callers must set
' gstrKaiCd beforehand, and also g_strKikanFrom and g_strKikanTo for the slip check.
Option Strict Off
Option Explicit On

Imports System.Text
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win

Module InputPeriodModule

    ''' <summary>
    ''' 会社情報より入力可能年月日(自)の更新
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function UpdateUnyoINP_MIN_YMD(ByVal PI_InpMinYmd As String, ByRef PO_ErrMsg As String) As Integer

        Dim strBuf As New StringBuilder
        ' Stays -255 unless every step succeeds; the Catch block and each GoTo leave it unchanged.
        Dim iRtn As Integer = -255
        Dim iCnt As Integer = 0

        Try

            PO_ErrMsg = ""

            strBuf.Length = 0
            strBuf.Append("UPDATE C15_UNYO SET ")
            ' Quotes are doubled so the value stays inside one SQL string literal; for example
            ' ab'c is written as 'ab''c'.
            strBuf.Append("UNYO_VAL ='" & Replace(PI_InpMinYmd, "'", "''") & "' ")
            strBuf.Append("WHERE UNYO_KEY ='INP_MIN_YMD' AND KAISYA_CD='" & Replace(gstrKaiCd, "'", "''") & "' ")

            ' Only a negative RunSql result counts as failure; the affected-row count in iCnt is
            ' not examined, so an update that matches no row still returns 0.
            If gcnnMain.RunSql(strBuf.ToString, iCnt) < 0 Then
                PO_ErrMsg = "入力可能年月日自の更新に失敗しました"
                GoTo PROC_EXIT
            End If


            iRtn = 0

        Catch ex As Exception
            ' Frame 0 of a new stack trace is this method itself, so the message ends with the
            ' module's type name and this method's name.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name


        End Try

PROC_EXIT:

        'パラメータ設定
        UpdateUnyoINP_MIN_YMD = iRtn

    End Function


    ''' <summary>
    ''' 運用環境入力設定値を取得
    ''' </summary>
    ''' <param name="PO_InpMinYmd">入力可能年月日(自)</param>
    ''' <param name="PO_InpMaxYmd">入力可能年月日(至)</param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GenUnyoInpYnd(ByRef PO_InpMinYmd As String, _
                                  ByRef PO_InpMaxYmd As String, _
                                  ByRef PO_ErrMsg As String) As Integer
        Dim strBuf As New StringBuilder
        Dim iRtn As Integer = -255

        Dim ds As DataSet


        Try

            PO_ErrMsg = ""
            ' Outputs are cleared first, so a key with no row comes back as an empty string rather
            ' than the caller's old value.
            PO_InpMinYmd = ""
            PO_InpMaxYmd = ""

            'SQL取得
            strBuf.Length = 0
            strBuf.AppendLine("SELECT * FROM C15_UNYO WHERE UNYO_KEY IN ('INP_MIN_YMD','INP_MAX_YMD') AND KAISYA_CD ='" & Replace(gstrKaiCd, "'", "''") & "'  ")
            ds = New DataSet
            If gcnnMain.ExecuteAdapter(strBuf.ToString, ds, "") <> 0 Then
                PO_ErrMsg = "入力可能年月日の取得に失敗しました。"
                GoTo PROC_EXIT
            End If

            ' Reads every returned row; each value is matched by UNYO_KEY, so the row order does
            ' not matter.
            For i As Integer = 0 To ds.Tables(0).Rows.Count - 1 Step 1
                If ds.Tables(0).Rows(i).Item("UNYO_KEY").ToString = "INP_MIN_YMD" Then
                    ' If several rows share a key, the last one read wins.
                    PO_InpMinYmd = ds.Tables(0).Rows(i).Item("UNYO_VAL").ToString
                End If
                If ds.Tables(0).Rows(i).Item("UNYO_KEY").ToString = "INP_MAX_YMD" Then
                    PO_InpMaxYmd = ds.Tables(0).Rows(i).Item("UNYO_VAL").ToString
                End If
            Next i

            iRtn = 0


        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name


        End Try

PROC_EXIT:

        'パラメータ設定
        GenUnyoInpYnd = iRtn

    End Function

    ''' <summary>
    ''' 未計上データの存在チェック
    ''' </summary>
    ''' <param name="PO_MikeijouList">未計上リスト</param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetMikeijouCheck(ByRef PO_MikeijouList As List(Of String), _
                                        ByRef PO_ErrMsg As String) As Integer

        Dim strBuf As New StringBuilder
        Dim iRtn As Integer = -255
        Dim strWHERE As String

        Dim rtCom01 As Com01Def.Com01Err

        Dim ds As New DataSet

        Dim strMikeijouList As String

        Try
            PO_ErrMsg = ""

            'WHERE文生成
            strBuf.Length = 0
            strBuf.AppendLine(" WHERE ")
            ' Only unposted slips (KEIJO_FL = 0) whose DEN_YMD lies in the inclusive range
            ' g_strKikanFrom to g_strKikanTo are selected.
            strBuf.AppendLine(" KEIJO_FL=" & 0 & " AND  ")
            strBuf.AppendLine(" DEN_YMD>='" & Replace(g_strKikanFrom, "'", "''") & "' AND DEN_YMD <='" & Replace(g_strKikanTo, "'", "''") & "' AND ")
            strBuf.AppendLine(" KAISYA_CD ='" & Replace(gstrKaiCd, "'", "''") & "' ")
            ' The same WHERE text is reused for both slip tables below.
            strWHERE = strBuf.ToString

            'SQL取得
            strBuf.Length = 0
            strBuf.AppendLine(" SELECT * FROM( ")
            strBuf.AppendLine(" SELECT  ")
            strBuf.AppendLine(" '仕入' AS DEN_KBN, ")
            strBuf.AppendLine(" DEN_NO AS DEN_NO ")      '伝票NO
            strBuf.AppendLine(" FROM D31_SIR_HD ")
            strBuf.AppendLine(strWHERE)
            strBuf.AppendLine(" UNION ALL ")
            strBuf.AppendLine(" SELECT  ")
            strBuf.AppendLine(" '売上' AS DEN_KBN, ")
            strBuf.AppendLine(" DEN_NO ")      '伝票NO
            strBuf.AppendLine(" FROM D11_URI_HD ")
            strBuf.AppendLine(strWHERE)
            strBuf.AppendLine(" ) AS A ")
            strBuf.AppendLine(" ORDER BY  ")
            ' Ordering by kind first keeps all purchase entries together and all sales entries
            ' together.
            strBuf.AppendLine(" A.DEN_KBN,A.DEN_NO ")


            rtCom01 = gcnnMain.ExecuteAdapter(strBuf.ToString(), ds, "")
            'ロード件数が1件も取得できないと異常終了
            If rtCom01 <> 0 Then
                ' An Inv result, meaning no rows, gives 15 with an empty message; any other
                ' nonzero result gives -255 with a message.
                If rtCom01 = Com01Def.Com01Err.Inv Then
                    '対象データなし
                    iRtn = 15
                Else
                    PO_ErrMsg = "未計上ﾃﾞｰﾀの取得に失敗しました"
                End If
                GoTo PROC_EXIT

            End If

            For i As Integer = 0 To ds.Tables(0).Rows.Count - 1 Step 1
                ' Each entry is kind and number joined by a comma, e.g. 仕入 with DEN_NO 1001 gives
                ' 仕入,1001. Entries are appended, so the caller's list must already exist and its
                ' existing items are kept.
                strMikeijouList = CStr(ds.Tables(0).Rows(i).Item("DEN_KBN")) & "," & _
                                    CStr(ds.Tables(0).Rows(i).Item("DEN_NO"))
                PO_MikeijouList.Add(strMikeijouList)
            Next

            iRtn = 0
            GoTo PROC_EXIT

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name

        Finally

            ' Errors from disposal are swallowed so they cannot replace the result already set.
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If

            Catch ex As Exception
            End Try
        End Try

PROC_EXIT:

        'パラメータ設定
        GetMikeijouCheck = iRtn

    End Function


End Module
