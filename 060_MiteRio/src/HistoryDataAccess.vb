''' <summary>
''' Loads one customer's change history for the current company into the caller's DataSet as two
''' tables. Table "Main" holds rows whose LOG_FL is not 2, and table "Sub" holds rows whose LOG_FL
''' equals 2. Each row is joined with two staff names and a supplier name taken from master tables
''' for the same company code, gstrKaiCd. The function returns 0 only when both queries succeed. Any
''' other outcome returns -255, with the reason in PO_ErrMsg.
''' </summary>
Module HistoryDataAccess
    '************************************************************************************************
    '*　プロジェクト名　：　FreeKAI
    '*　プログラム名　　：　HistoryDataAccess.vb
    '*　プログラム名　　：　得意先履歴照会
    '*  作　成　日　　　：　2022/03/08
    '************************************************************************************************
    Public Function GetData(PI_TokskCd As String, ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        Dim StrSql As New Text.StringBuilder

        ' -255 is the result for every early exit; only finishing both passes replaces it with 0.
        GetData = -255

        Try
            PO_ErrMsg = ""
            'データセットに結果を受ける
            PO_ds.Clear()

            'SQLに埋め込む値の引用符をエスケープする
            Dim strKaiCd As String = Replace(gstrKaiCd, "'", "''")
            Dim strTokskCd As String = Replace(PI_TokskCd, "'", "''")

            ' Pass 0 fills "Main" and pass 1 fills "Sub"; the builder is emptied at the start of
            ' each pass so the second query does not append to the first.
            For i As Integer = 0 To 1
                ''取得用SQL
                StrSql.Length = 0
                StrSql.AppendLine("SELECT R.*, ")
                StrSql.AppendLine(" TN.TAN_NM AS EIG_TNT_NM, ")
                StrSql.AppendLine(" SK.SIRSK_RM AS SIRSK_RM, ")
                StrSql.AppendLine(" INP.TAN_NM AS INP_NM ")
                StrSql.AppendLine("FROM ")
                StrSql.AppendLine(" MR32_TOKSK_LOG AS R ")
                ' Every join also matches the company code, and LEFT JOIN keeps history rows whose
                ' code has no master match, leaving that name column null.
                StrSql.AppendLine(" LEFT JOIN M29_TANTO AS TN ON TN.TAN_CD = R.EIG_TNT_CD AND TN.KAISYA_CD = '" & strKaiCd & "' ")
                StrSql.AppendLine(" LEFT JOIN M29_TANTO AS INP ON INP.TAN_CD = R.INPMAN AND INP.KAISYA_CD = '" & strKaiCd & "' ")
                StrSql.AppendLine(" LEFT JOIN M42_SIRSK AS SK ON SK.SIRSK_CD = R.SOUSAI_SIRSK_CD AND SK.KAISYA_CD = '" & strKaiCd & "' ")
                StrSql.AppendLine("WHERE ")
                '抽出条件（削除とそれ以外）
                If i = 0 Then
                    StrSql.AppendLine(" R.LOG_FL <> " & 2 & " AND ")
                Else
                    StrSql.AppendLine(" R.LOG_FL = " & 2 & " AND ")
                End If
                StrSql.AppendLine(" R.TOKSK_CD = '" & strTokskCd & "' AND ")
                StrSql.AppendLine(" R.KAISYA_CD = '" & strKaiCd & "'  ")
                StrSql.AppendLine("ORDER BY ")
                ' Ordering by LOG_CNTER, then NEW_CNTER, then LOG_FL keeps the entries of one
                ' change together in sequence.
                StrSql.AppendLine(" R.LOG_CNTER ASC , R.NEW_CNTER ASC , R.LOG_FL ASC ")

                If i = 0 Then 'メイン結果
                    ' A negative ExecuteAdapter result counts as failure; if pass 1 fails, "Main"
                    ' is already filled but the function still returns -255.
                    If gcnnMain.ExecuteAdapter(StrSql.ToString, PO_ds, "Main") < 0 Then
                        PO_ErrMsg = "得意先マスタ履歴の読み込みに失敗しました（変更後以外）"
                        Exit Function
                    End If
                Else '削除済み行 一覧
                    If gcnnMain.ExecuteAdapter(StrSql.ToString, PO_ds, "Sub") < 0 Then
                        PO_ErrMsg = "得意先マスタ履歴の読み込みに失敗しました（変更後のみ）"
                        Exit Function
                    End If
                End If
            Next

            GetData = 0
            Exit Function
        Catch ex As Exception
            ' Frame 0 of a fresh StackTrace is GetData itself, so the message names this method
            ' rather than where the exception arose.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
           & sf.GetMethod().ReflectedType.ToString() & ControlChars.CrLf & sf.GetMethod().Name
            Exit Function
        End Try
    End Function

End Module
