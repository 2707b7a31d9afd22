' Looks up a nonzero window handle in the active-program table for the given program ID, the
' current terminal and the current company, and reports the outcome as a status code, with any
' error text returned through the ByRef message argument.
Option Strict Off
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports GrapeCity.Win.Editors

Partial Public Class FRM_FK03_URI
    Inherits System.Windows.Forms.Form

    'HWNDをDbから取得する
    Private Function ReadPgHandle(ByVal PI_PgId As String, ByRef PO_ErrMsg As String) As Integer
        Dim Ret1 As Com01Def.Com01Err
        Dim strSQL As String
        Dim Ds As DataSet = Nothing

        ' -255 stays the result on every early exit: a blank ID, a read failure other than Inv, or
        ' an exception.
        ReadPgHandle = -255

        Try

            PO_ErrMsg = ""
            PI_PgId = Trim$(PI_PgId)

            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Exit Try
            End If

            strSQL = ""
            strSQL = strSQL & "SELECT HWND "
            strSQL = strSQL & "FROM C14_ACTIVE_PG "
            strSQL = strSQL & "WHERE "
            strSQL = strSQL & " HWND <> 0 AND "
            ' Each value has its single quotes doubled, so O'K becomes 'O''K' inside the literal.
            strSQL = strSQL & " PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            strSQL = strSQL & " TANID = '" & Replace(FK01.gstrTanmatu, "'", "''") & "' AND "
            strSQL = strSQL & " KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "
            Ds = New DataSet

            Ret1 = FK01.gcnnMain.ExecuteAdapter(strSQL, Ds, "")

            If Ret1 <> Com01Def.Com01Err.Ok Then
                ' Inv maps to 15 with an empty message.
                If Ret1 = Com01Def.Com01Err.Inv Then
                    'No file
                    ReadPgHandle = 15
                Else
                    PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                End If
                Exit Try
            End If

            ReadPgHandle = 0

        Catch oExcept As Exception

            ' Frame 0 is this method, so the message names this class and ReadPgHandle.
            Dim s As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = oExcept.Message & vbCrLf & vbCrLf &
            s.GetMethod().ReflectedType.ToString() & vbCrLf &
            s.GetMethod().Name

        Finally

            ' The inner Try keeps a Dispose failure from replacing the result already set.
            Try
                If Ds IsNot Nothing Then
                    Ds.Dispose()
                    Ds = Nothing
                End If
            Catch ex As Exception
            End Try

        End Try

    End Function


End Class
