''' <summary>
''' Named search conditions stored in C15_UNYO under the running program's PG_ID (gstrPgID) with keys of the form
''' "Joken&lt;n&gt;_...", where n is the condition number.
''' </summary>
Module FK12_Joken

    ''' <summary>
    ''' 運用定義マスタより条件名を取得
    ''' </summary>
    ''' <param name="PO_JokenNm">条件名リスト</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0=OK,-255=NG</returns>
    Public Function ReadJokenNm(ByRef PO_JokenNm As List(Of String), _
                                 ByRef PO_ErrMsg As String _
                                 ) As Integer
        Dim RtnCode As Integer = -255

        Dim ds As DataSet = Nothing
        Dim SQLSb As New System.Text.StringBuilder()

        Try
            ' The list is cleared before querying, so a failed read returns it empty.
            PO_JokenNm.Clear()
            PO_ErrMsg = ""
            'SQL生成
            SQLSb.AppendLine("SELECT UNYO_KEY, UNYO_VAL FROM C15_UNYO WHERE ")
            ' Keys ending in JokenNm include the export rows (such as Exp_Edit3_JokenNm) and the
            ' last-selected record, so those are excluded here to leave only the Joken<n>_JokenNm
            ' name rows.
            SQLSb.AppendLine(" UNYO_KEY LIKE '%JokenNm' AND ")
            SQLSb.AppendLine(" PG_ID = @PG_ID AND ")
            SQLSb.AppendLine(" NOT (UNYO_KEY LIKE 'Exp_Edit%') AND ")
            SQLSb.AppendLine(" NOT (UNYO_KEY LIKE 'Exp_Pivt%') AND ")
            SQLSb.AppendLine(" NOT (UNYO_KEY = 'ZenkaiJokenNm') AND ")
            SQLSb.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")
            SQLSb.AppendLine(" ORDER BY UNYO_KEY")

            ds = New DataSet()

            'SQL発行
            If gcnnMain.ExecuteAdapter(SQLSb.ToString(), ds, "", New System.Data.SqlClient.SqlParameter("@PG_ID", gstrPgID)) < 0 Then
                PO_ErrMsg = "運用設定マスタから条件名の取得に失敗しました。"
                GoTo exit_function
            End If

            'データ取得
            Dim dr As DataRow = Nothing
            ' The rows are re-sorted by name, so the list is alphabetical by condition name rather
            ' than by key.
            For Each dr In ds.Tables(0).Select("", "UNYO_VAL ASC")
                PO_JokenNm.Add(dr("UNYO_VAL").ToString())
            Next

            RtnCode = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If ds IsNot Nothing Then ds.Dispose()
        End Try

exit_function:
        Return RtnCode
    End Function

    ''' <summary>
    ''' 指定された条件名の条件番号を返す
    ''' </summary>
    ''' <param name="PI_JokenNm">条件名</param>
    ''' <param name="PO_JokenNo">条件番号</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0=OK,15=該当なし,-255=NG</returns>
    Public Function GetJokenNo(ByVal PI_JokenNm As String, _
                               ByRef PO_JokenNo As Integer, _
                               ByRef PO_ErrMsg As String) As Integer

        Dim RtnCode As Integer = -255
        Dim ds As DataSet = Nothing
        Dim rc As Com01Def.Com01Err
        Dim sb As New System.Text.StringBuilder

        Try
            PO_ErrMsg = ""
            ' PO_JokenNo is reset to 0 so that it holds no stale value when the function does not
            ' find a number.
            PO_JokenNo = 0

            'SQL生成
            sb.AppendLine("SELECT UNYO_KEY FROM C15_UNYO WHERE ")
            sb.AppendLine(" UNYO_KEY <> 'ZenkaiJokenNm' AND ")
            sb.AppendLine(" UNYO_KEY LIKE '%JokenNm' AND ")
            ' Together these filters match only rows whose key starts with "Joken" and ends with
            ' "JokenNm" and whose value equals the given name.
            sb.AppendLine(" UNYO_KEY LIKE 'Joken%' AND ")
            sb.AppendLine(" UNYO_VAL = N'" & Replace(PI_JokenNm, "'", "''") & "' AND ")
            sb.AppendLine(" PG_ID = @PG_ID AND ")
            sb.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")
            sb.AppendLine("ORDER BY KEY_NM ")

            ds = New DataSet()

            'SQL発行
            rc = gcnnMain.ExecuteAdapter(sb.ToString(), ds, "", New System.Data.SqlClient.SqlParameter("@PG_ID", gstrPgID))

            If rc < 0 Then
                PO_ErrMsg = "条件存在チェックに失敗しました"
                GoTo exit_function

            ElseIf rc = Com01Def.Com01Err.Inv Then
                RtnCode = 15
                GoTo exit_function

            End If

            Dim str As String
            ' If several rows carry the same name, the first one in KEY_NM order is used.
            str = ds.Tables(0).Rows(0)("UNYO_KEY")
            ' The number is recovered by stripping text from the key. For example,
            ' "Joken12_JokenNm" becomes "Joken12" and then "12", which passes IsNumeric and is
            ' returned as 12.
            str = str.Replace("_JokenNm", "")
            str = str.Replace("Joken", "")
            If IsNumeric(str) Then
                PO_JokenNo = str
            Else
                PO_ErrMsg = "条件Noを取得できませんでした   " & str
                GoTo exit_function
            End If

            RtnCode = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

exit_function:
        Return RtnCode

    End Function

    ''' <summary>
    ''' 条件データを削除
    ''' </summary>
    ''' <param name="PI_JokenNm">条件名称</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0=OK,-255=NG</returns>
    Public Function DeleteJokenFromDB(ByVal PI_JokenNm As String, _
                                      ByRef PO_ErrMsg As String) As Integer

        Dim RtnCode As Integer = -255
        Dim sb As New System.Text.StringBuilder
        Dim intJokenNo As Integer

        Try
            PO_ErrMsg = ""

            If GetJokenNo(PI_JokenNm, intJokenNo, PO_ErrMsg) < 0 Then
                GoTo exit_function
            End If

            sb.AppendLine("DELETE FROM C15_UNYO WHERE ")
            ' [_] makes the underscore literal, so number 1 matches Joken1_JokenNm and
            ' Joken1_SelCol but not Joken12_ keys.
            sb.AppendLine(" UNYO_KEY LIKE 'Joken" & intJokenNo & "[_]%' AND ")
            sb.AppendLine(" PG_ID = @PG_ID AND ")
            sb.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")

            If gcnnMain.RunSql(sb.ToString, 0, New System.Data.SqlClient.SqlParameter("@PG_ID", gstrPgID)) <> 0 Then
                PO_ErrMsg = "条件の削除に失敗しました。"
                GoTo exit_function
            End If

            RtnCode = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

exit_function:
        Return RtnCode

    End Function

    ''' <summary>
    ''' 新しい条件番号を取得する
    ''' </summary>
    ''' <param name="PO_No">新しい条件番号</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0=OK,-255=NG</returns>
    Public Function GetNewJokenNo(ByRef PO_No As Integer, _
                                  ByRef PO_ErrMsg As String) As Integer
        Dim sb As New System.Text.StringBuilder
        Dim ds As DataSet = Nothing
        Dim RtnCode As Integer = -255

        Try
            PO_ErrMsg = ""
            PO_No = -1

            ds = New DataSet()

            'SQL生成
            sb.AppendLine("SELECT UNYO_KEY FROM C15_UNYO WHERE ")
            ' Only rows labelled 条件名 in KEY_NM are read; these are the name rows whose keys are
            ' checked below.
            sb.AppendLine(" KEY_NM = '条件名' AND ")
            sb.AppendLine(" PG_ID = @PG_ID AND ")
            sb.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")
            sb.AppendLine("ORDER BY KEY_NM ")

            'SQL発行
            If gcnnMain.ExecuteAdapter(sb.ToString(), ds, "", New System.Data.SqlClient.SqlParameter("@PG_ID", gstrPgID)) < 0 Then
                PO_ErrMsg = "運用設定マスタから条件名取得に失敗しました。"
                GoTo exit_function
            End If

            ' The new number is the lowest free slot from 1 to 20. For example, existing keys
            ' Joken1, Joken2 and Joken4 give 3, and no rows at all gives 1. When 1 to 20 are all
            ' taken, PO_No ends at 21 and -255 is returned.
            PO_No = 1
            If ds.Tables(0).Rows.Count > 0 Then
                Do While PO_No <= 20
                    If ds.Tables(0).Select("UNYO_KEY = 'Joken" & PO_No & "_JokenNm'").Length = 0 Then
                        Exit Do
                    End If
                    PO_No += 1
                    If PO_No > 20 Then
                        PO_ErrMsg = "条件番号を採番できませんでした"
                        GoTo exit_function
                    End If
                Loop
            End If

            RtnCode = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            ' Disposal errors are ignored so that they cannot replace the result already decided.
            Try
                If ds IsNot Nothing Then ds.Dispose()
            Catch ex As Exception
            End Try
        End Try
exit_function:
        Return RtnCode
    End Function

    ''' <summary>
    ''' 初期提供の条件かチェック
    ''' </summary>
    ''' <param name="PI_JokenNm">条件名称</param>
    ''' <param name="PI_DefaultList">初期提供条件リスト</param>
    ''' <returns>True=初期提供条件、False=ユーザー作成条件</returns>
    Public Function CheckIsDefaultJoken(ByVal PI_JokenNm As String, _
                                        ByRef PI_DefaultList As List(Of String)) As Boolean
        Dim RtnCode As Boolean = False

        For i As Integer = 0 To PI_DefaultList.Count - 1
            ' Both names are trimmed before an exact, case-sensitive comparison; an empty list
            ' returns False.
            If PI_DefaultList(i).Trim = PI_JokenNm.Trim Then
                RtnCode = True
                Exit For
            End If
        Next

        Return RtnCode

    End Function

    ''' <summary>
    ''' 運用定義マスタより、UNYO_KEYが『ZenkaiJokenNm』のレコードの
    ''' UNYO_VALをPO_JokenNmに返す。レコードがない場合は、引数PI_InitJokenNmをPO_JokenNmに返す
    ''' </summary>
    ''' <param name="PO_JokenNm">前回選択一覧条件</param>
    ''' <param name="PI_InitJokenNm">初期値条件</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0=OK,-255=NG</returns>
    Public Function ReadZenkaiNm(ByRef PO_JokenNm As String, _
                                 ByVal PI_InitJokenNm As String, _
                                 ByRef PO_ErrMsg As String _
                                 ) As Integer
        Dim RtnCode As Integer = -255

        Dim ds As DataSet = Nothing
        Dim SQLSb As New System.Text.StringBuilder()

        Try
            ' The default is assigned first, so a failed query or a missing row both leave
            ' PI_InitJokenNm in PO_JokenNm.
            PO_JokenNm = PI_InitJokenNm
            PO_ErrMsg = ""
            'SQL生成
            SQLSb.AppendLine("SELECT UNYO_VAL FROM C15_UNYO WHERE ")
            SQLSb.AppendLine(" UNYO_KEY = 'ZenkaiJokenNm' AND ")
            SQLSb.AppendLine(" PG_ID = @PG_ID AND ")
            ' Unlike the other reads, this one is also limited to the current user through TAN_CD.
            SQLSb.AppendLine(" TAN_CD = '" & gstrInpMan & "' AND ")
            SQLSb.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")
            SQLSb.AppendLine(" ORDER BY UNYO_KEY")

            ds = New DataSet()

            'SQL発行
            If gcnnMain.ExecuteAdapter(SQLSb.ToString(), ds, "", New System.Data.SqlClient.SqlParameter("@PG_ID", gstrPgID)) < 0 Then
                PO_ErrMsg = "運用設定マスタから前回選択条件名の取得に失敗しました。"
                GoTo exit_function
            End If

            'データ取得
            If ds.Tables(0).Rows.Count > 0 Then
                ' Only the first row's value is used.
                PO_JokenNm = ds.Tables(0).Rows(0)("UNYO_VAL")
            End If

            RtnCode = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If ds IsNot Nothing Then ds.Dispose()
        End Try

exit_function:
        Return RtnCode
    End Function

    ''' <summary>
    ''' 条件回収
    ''' </summary>
    ''' <param name="PI_Prefix">収得先プレフィックス</param>
    ''' <param name="PO_ds">読み込みデータセット</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0=OK,15=該当なし,-255=NG</returns>
    Public Function ReadUserJoken(ByVal PI_Prefix As String, _
                                  ByRef PO_ds As DataSet, _
                                  ByRef PO_ErrMsg As String) As Integer

        ' Loads into PO_ds every row whose key starts with PI_Prefix for the running program and the
        ' current company.
        Dim RtnCode As Integer = -255
        Dim sb As New System.Text.StringBuilder

        Try
            'SQL生成
            sb.AppendLine("SELECT * FROM C15_UNYO WHERE ")
            ' Quotes in the prefix are doubled and underscores escaped so the prefix matches
            ' literally. For example, "Joken3_" becomes 'Joken3[_]%', which excludes Joken30_
            ' keys.
            sb.AppendLine(" UNYO_KEY LIKE '" & Replace(Replace(PI_Prefix, "'", "''"), "_", "[_]") & "%' AND ")
            sb.AppendLine(" PG_ID = @PG_ID AND ")
            sb.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")

            Dim rc As Com01Def.Com01Err = gcnnMain.ExecuteAdapter(sb.ToString(), PO_ds, "", New System.Data.SqlClient.SqlParameter("@PG_ID", gstrPgID))
            If rc < 0 Then
                PO_ErrMsg = "運用設定マスタから条件取得に失敗しました。"
                GoTo exit_function
            ElseIf rc = Com01Def.Com01Err.Inv Then
                PO_ErrMsg = "指定された条件は既に削除されています"
                RtnCode = 15
                GoTo exit_function
            End If

            RtnCode = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

exit_function:
        Return RtnCode

    End Function

End Module
