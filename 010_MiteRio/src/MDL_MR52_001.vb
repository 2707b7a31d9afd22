' Loads the change history of one item code into a caller-supplied DataSet and reports success or
' failure through its return value and an error message. GetData runs two queries against the
' history table. The first fills table "Main" with rows whose LOG_FL is not 2, and the second
' fills table "Sub" with rows whose LOG_FL is 2. Each row gets display names from the warehouse,
' staff, customer and supplier masters, all limited to the company code in gstrKaiCd. It returns 0
' on success and -255 on failure.
Option Strict Off
Option Explicit On

Module MDL_MR52_001
    ''' <summary>
    ''' データセットを取得する（検索区分による調整あり）
    ''' </summary>
    ''' <param name="PI_HinCd">[I/ ]品名コード</param>
    ''' <param name="PO_ds">[ /O]読み込んだデータセット</param>
    ''' <param name="PO_ErrMsg">[ /O]エラーメッセージ</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetData(ByVal PI_HinCd As String, _
                            ByRef PO_ds As System.Data.DataSet, _
                            ByRef PO_ErrMsg As String) As Integer

        Dim strSQL As New System.Text.StringBuilder
        Dim intRet As Integer

        ' The default of -255 makes every early Exit Function or caught exception report failure;
        ' only finishing both passes sets 0.
        GetData = -255
        Try
            'エラーメッセージの初期化
            PO_ErrMsg = ""

            ' PO_ds must already exist, and clearing its rows keeps rows from an earlier call from
            ' mixing with the new results.
            PO_ds.Clear()

            ' Pass 0 and pass 1 build the same query except for the LOG_FL filter and the target
            ' table name.
            For intCnt As Integer = 0 To 1

                ' Resetting the length lets the second pass reuse the builder without its SQL
                ' being appended to the first.
                strSQL.Length = 0
                '----  検索SQL  ---------------
                strSQL.AppendLine("SELECT R.*, ")
                strSQL.AppendLine(" SO.SOUKO_RM AS SOUKO_RM, ")
                strSQL.AppendLine(" TK.TOKSK_RM AS TOKSK_RM, ")
                strSQL.AppendLine(" SK.SIRSK_RM AS SIRSK_RM, ")
                strSQL.AppendLine(" INP.TAN_NM AS INP_NM ")
                strSQL.AppendLine("FROM ")
                strSQL.AppendLine(" MR52_HIN_LOG AS R ")
                ' Doubling single quotes keeps the company code inside one SQL literal; LEFT JOIN
                ' keeps a history row even when no master row matches, leaving that name column
                ' null.
                strSQL.AppendLine(" LEFT JOIN M50_SOUKO AS SO ON SO.SOUKO_CD = R.SOUKO_CD AND SO.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
                strSQL.AppendLine(" LEFT JOIN M29_TANTO AS INP ON INP.TAN_CD = R.INPMAN AND INP.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
                strSQL.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON TK.TOKSK_CD = R.TOKSK_CD AND TK.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
                strSQL.AppendLine(" LEFT JOIN M42_SIRSK AS SK ON SK.SIRSK_CD = R.SIRSK_CD AND SK.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
                strSQL.AppendLine("WHERE ")

                If intCnt = 0 Then
                    strSQL.AppendLine(" R.LOG_FL <> " & 2 & " AND ") '変更後データは抽出しない
                Else
                    strSQL.AppendLine(" R.LOG_FL = " & 2 & " AND ") '変更後データのみ抽出
                End If

                strSQL.AppendLine(" R.HIN_CD = '" & Replace(PI_HinCd, "'", "''") & "' AND ")
                strSQL.AppendLine(" R.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "'  ")

                strSQL.AppendLine("ORDER BY ")
                ' Rows come out in counter order, with LOG_FL breaking ties.
                strSQL.AppendLine(" R.LOG_CNTER ASC , R.NEW_CNTER ASC , R.LOG_FL ASC ")

                If intCnt = 0 Then
                    ' A negative return from ExecuteAdapter is treated as a failed read, which
                    ' stops before the second pass runs.
                    intRet = gcnnMain.ExecuteAdapter(strSQL.ToString, PO_ds, "Main")
                    If intRet < 0 Then
                        PO_ErrMsg = "商品マスタ履歴の読み込みに失敗しました（変更後以外）"
                        Exit Function
                    End If
                Else
                    intRet = gcnnMain.ExecuteAdapter(strSQL.ToString, PO_ds, "Sub")
                    If intRet < 0 Then
                        PO_ErrMsg = "商品マスタ履歴の読み込みに失敗しました（変更後のみ）"
                        Exit Function
                    End If
                End If
            Next

            GetData = 0

        Catch Excep As Exception
            Dim st As New StackTrace() ' スタックトレースオブジェクトを作成
            Dim sf As StackFrame = st.GetFrame(0) ' 最初のフレームを取得
            ' GetFrame(0) is the frame of this method, so the message gives the exception text
            ' followed by this module's type and method name.
            PO_ErrMsg = Excep.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        End Try

    End Function

End Module
