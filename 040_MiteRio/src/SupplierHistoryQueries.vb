''' <summary>
''' Loads the change history of one supplier into a DataSet supplied by the caller. It runs two
''' queries that differ only in their LOG_FL filter. Rows where LOG_FL is not 2 go into table
''' "Main", and rows where LOG_FL is 2 go into table "Sub". Each history row is joined with staff
''' names and a customer field for the company in gstrKaiCd. The function returns 0 on success, and
''' otherwise returns -255 with a message in PO_ErrMsg.
''' </summary>
Module SupplierHistoryQueries
    ''' <summary>
    ''' 仕入先履歴照会データ取得
    ''' </summary>
    Public Function GetData(PI_SirskCd As String, ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        ' The builder is reused on both passes and emptied at the start of each one.
        Dim strSQL As New System.Text.StringBuilder
        Dim iRet As Integer

        ' -255 stays as the result for every failure path; only full completion sets 0.
        GetData = -255

        Try

            PO_ErrMsg = ""

            'データセットクリア
            PO_ds.Clear()


            ' Pass 0 loads table "Main" and pass 1 loads table "Sub", so both tables describe the
            ' same supplier.
            For i As Integer = 0 To 1


                'SQL文の作成
                strSQL.Length = 0
                strSQL.AppendLine("SELECT R.*, ")
                strSQL.AppendLine(" TN.TAN_NM AS EIG_TNT_NM, ")
                strSQL.AppendLine(" TK.TOKSK_RM AS TOKSK_RM, ")
                strSQL.AppendLine(" INP.TAN_NM AS INP_NM ")
                strSQL.AppendLine("FROM ")
                strSQL.AppendLine(" MR42_SIRSK_LOG AS R ")
                ' LEFT JOIN keeps a history row even when no staff or customer record matches,
                ' leaving the joined name columns null.
                strSQL.AppendLine(" LEFT JOIN M29_TANTO AS TN ON TN.TAN_CD = R.EIG_TNT_CD AND TN.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
                strSQL.AppendLine(" LEFT JOIN M29_TANTO AS INP ON INP.TAN_CD = R.INPMAN AND INP.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
                strSQL.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON TK.TOKSK_CD = R.SOUSAI_TOKSK_CD AND TK.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")

                strSQL.AppendLine("WHERE ")
                If i = 0 Then
                    '変更後以外
                    strSQL.AppendLine(" R.LOG_FL <> " & 2 & " AND ")
                Else
                    '変更後のみ
                    strSQL.AppendLine(" R.LOG_FL = " & 2 & " AND ")
                End If
                ' Apostrophes are doubled before quoting, for example A'B becomes 'A''B'.
                strSQL.AppendLine(" R.SIRSK_CD = '" & Replace(PI_SirskCd, "'", "''") & "' AND ")
                strSQL.AppendLine(" R.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "'  ")

                strSQL.AppendLine("ORDER BY ")
                strSQL.AppendLine(" R.LOG_CNTER ASC , R.NEW_CNTER ASC , R.LOG_FL ASC ")

                'SQL実行
                If i = 0 Then
                    iRet = gcnnMain.ExecuteAdapter(strSQL.ToString, PO_ds, "Main")
                    If iRet < 0 Then
                        PO_ErrMsg = "仕入先マスタ履歴の読み込みに失敗しました（変更後以外）"
                        ' Exit Function returns -255; if the second pass fails, the "Main" table
                        ' stays filled.
                        Exit Function
                    End If
                Else
                    iRet = gcnnMain.ExecuteAdapter(strSQL.ToString, PO_ds, "Sub")
                    If iRet < 0 Then
                        PO_ErrMsg = "仕入先マスタ履歴の読み込みに失敗しました（変更後のみ）"
                        Exit Function
                    End If
                End If
            Next

            GetData = 0


        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                st.GetMethod().ReflectedType.ToString & vbCrLf &
                st.GetMethod().Name
        End Try

    End Function

End Module
