' Checks the active-program table for a row with a non-zero window handle for the given program
' ID, the current terminal and the current company, and turns the outcome into a status code plus
' message. Only whether a row exists reaches the caller, because the dataset is disposed before
' returning.
Partial Public Class FRM_FK03_JYU
    Inherits System.Windows.Forms.Form

#Region "入力ﾊﾟﾀｰﾝ起動処理"

    ''=========================================================
    ''機能：起動PGテーブルからハンドルデータを取得する
    ''
    ''引数：PI_PgId  - (INP)入力ﾊﾟﾀｰﾝID
    ''      PO_ErrMsg - (OUT)エラーメッセージ
    ''
    ''戻値：  0-正常終了  -255-エラー
    ''       15-該当データなし
    ''=========================================================
    Private Function ReadPgHandle(ByVal PI_PgId As String, ByRef PO_ErrMsg As String) As Integer
        ' Starts at -255, so an empty ID, an exception or any unexpected result code all return
        ' the error value.
        Dim plngRet As Integer = -255
        Dim plngSysCd As Com01Def.Com01Err
        Dim psSQL As String
        Dim prAdapt As DataSet = Nothing

        Try
            PO_ErrMsg = ""
            ' Trimming comes before the empty check, so an ID of only spaces is treated as
            ' missing.
            PI_PgId = Trim(PI_PgId)
            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Exit Try
            End If

            '---C14_ACTIVE_PG読込用SQL
            psSQL = ""
            psSQL = psSQL & "SELECT HWND "
            psSQL = psSQL & "FROM C14_ACTIVE_PG "
            psSQL = psSQL & "WHERE "
            ' Rows whose handle is 0 are skipped, so a recorded but handle-less program counts as
            ' not found (15).
            psSQL = psSQL & " HWND <> 0 AND "
            ' Single quotes are doubled so each value stays inside its SQL string literal.
            psSQL = psSQL & " PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            psSQL = psSQL & " TANID = '" & Replace(FK01.gstrTanmatu, "'", "''") & "' AND "
            psSQL = psSQL & " KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            prAdapt = New DataSet

            'SQL実行
            plngSysCd = FK01.gcnnMain.ExecuteAdapter(psSQL, prAdapt, "")

            Select Case plngSysCd
                Case Com01Def.Com01Err.Inv
                    'データなし
                    plngRet = 15
                Case Com01Def.Com01Err.Ok
                    'データあり
                    '正常終了
                    plngRet = 0
                Case Else
                    'エラー
                    PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
            End Select

        Catch ex As Exception
            ' The message names the class and method of the current stack frame.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        (New StackTrace).GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                        (New StackTrace).GetFrame(0).GetMethod.Name
        Finally
            ' A separate Try keeps a failing Dispose from overriding the return value or message.
            Try
                If Not (prAdapt Is Nothing) Then
                    prAdapt.Dispose()
                    prAdapt = Nothing
                End If
            Catch ex2 As Exception
                '処理なし
            End Try
        End Try

        Return plngRet

    End Function

#End Region


End Class
