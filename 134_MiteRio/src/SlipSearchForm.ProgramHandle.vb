' Looks up the running-program table for a row with a non-zero window handle that matches a
' program ID, this terminal and this company. It reports the outcome as an integer status plus a
' message. The lookup relies on the shared connection and on the terminal and company values held
' in FK01.
Option Strict On

Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields
Imports GrapeCity.Win.Editors.Fields.Behaviors
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model

Partial Public Class SlipSearchForm
    Inherits Form

#Region " //共通関数 " '// サブルーチン・関数の作成

    '-------------------------------------------------------------------------------
    '　機能：起動PGテーブル読込み/HWNDの設定
    '　引数：PI_PgId      - (  I) プログラムID
    '　　　：PO_ErrMsg    - (  O) エラーメッセージ
    '　戻値：0            - 正常終了
    '　　　：0以上        - 警告
    '　　　：0未満        - 異常終了
    '-------------------------------------------------------------------------------
    Private Function ReadPgHandle(ByVal PI_PgId As String, ByRef PO_ErrMsg As String) As Integer

        ' Starts at -255 so any early Exit Try, read failure or exception leaves a negative
        ' result; only the two explicit assignments below change it.
        ReadPgHandle = -255

        Dim e As Com01Def.Com01Err
        Dim LSQL As String
        Dim LDs As DataSet = Nothing

        Try

            PO_ErrMsg = ""
            ' Trimmed first so an ID made only of spaces counts as blank.
            PI_PgId = Trim(PI_PgId)

            'プログラムIDがブランクの場合
            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Exit Try
            End If

            LSQL = ""
            LSQL = LSQL & "SELECT HWND "
            LSQL = LSQL & "FROM C14_ACTIVE_PG "
            LSQL = LSQL & "WHERE "
            LSQL = LSQL & " HWND <> 0 AND "
            ' Single quotes are doubled so each value stays one SQL string literal, e.g. O'B
            ' becomes 'O''B'.
            LSQL = LSQL & " PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            LSQL = LSQL & " TANID = '" & Replace(FK01.gstrTanmatu, "'", "''") & "' AND "
            LSQL = LSQL & " KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            LDs = New DataSet
            e = FK01.gcnnMain.ExecuteAdapter(LSQL, LDs, "")

            If CInt(e) <> 0 Then
                ' An Inv result returns the warning code 15 with an empty message; any other
                ' non-zero result keeps -255 and sets a read-failure message.
                If e = Com01Def.Com01Err.Inv Then
                    ReadPgHandle = 15
                    Exit Try
                Else
                    PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                    Exit Try
                End If
            End If

            ReadPgHandle = 0

        Catch ex As Exception

            Dim stTrace As New StackTrace
            Dim stFrame As StackFrame
            Dim RetSourceName As String
            Dim RetMethodName As String

            ' Frame 0 is this method, so the message ends with this class and method name.
            stFrame = stTrace.GetFrame(0)
            RetSourceName = stFrame.GetMethod().ReflectedType.ToString()
            RetMethodName = stFrame.GetMethod().Name

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & RetSourceName & vbCrLf & RetMethodName

        Finally


            Try
                ' Disposal errors are swallowed so they cannot replace the status or message
                ' already set.
                If Not (LDs Is Nothing) Then
                    LDs.Dispose()
                    LDs = Nothing
                End If
            Catch eob As Exception
            End Try


        End Try

    End Function


#End Region

End Class
