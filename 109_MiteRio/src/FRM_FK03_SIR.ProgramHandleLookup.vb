' Checks, from the form, whether the active-program table can be read for a nonzero window handle
' under a given program ID, the current terminal and the company, and reports a status code and
' message.
Imports System.Math
Imports GrapeCity.Win.Editors

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Imports GrapeCity.Win.Editors.Fields

Imports MiteRio.Com.ModFree
Imports MiteRio.Com.ModSQL

Partial Public Class FRM_FK03_SIR
    Inherits System.Windows.Forms.Form

#Region "初期表示時、及び、初期処理時の処理"

    Private Function ReadPgHandle(ByVal PI_PgId As String, ByRef PO_ErrMsg As String) As Integer
        ' -255 remains the result for a blank ID, a non-Inv read failure or an exception.
        Dim rtn As Integer = -255
        Dim G_Com01Err As Com01Def.Com01Err
        Dim wSQL As String
        Dim wDs As DataSet = Nothing


        Try
            PO_ErrMsg = ""

            PI_PgId = Trim(PI_PgId)

            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Exit Try
            End If

            wSQL = ""
            wSQL = wSQL & "SELECT HWND "
            wSQL = wSQL & "FROM C14_ACTIVE_PG "
            wSQL = wSQL & "WHERE "

            wSQL = wSQL & " HWND <> 0 AND "

            ' Doubling single quotes keeps each value inside its SQL literal, so O'K becomes O''K.
            wSQL = wSQL & " PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            wSQL = wSQL & " TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND "
            wSQL = wSQL & " KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            wDs = New DataSet
            G_Com01Err = gcnnMain.ExecuteAdapter(wSQL, wDs, "")

            If Not G_Com01Err = Com01Def.Com01Err.Ok Then
                '失敗
                If G_Com01Err = Com01Def.Com01Err.Inv Then
                    ' Inv yields 15 with an empty message, distinguishing it from other failures.
                    rtn = 15
                Else
                    PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                End If

                Exit Try
            End If

            ' Reached only when the query returned Ok.
            rtn = 0

        Catch ex As System.Exception
            Dim MyStack As New System.Diagnostics.StackTrace
            Dim MyStackFrame As System.Diagnostics.StackFrame
            MyStackFrame = MyStack.GetFrame(0)
            ' The message holds the exception text, a blank line, then the type and method name
            ' from stack frame 0.
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine

            PO_ErrMsg = PO_ErrMsg & _
                        MyStackFrame.GetMethod.ReflectedType.ToString & vbNewLine & _
                        MyStackFrame.GetMethod.Name

        Finally
            ' Disposal errors are swallowed so the result already set is returned unchanged.
            Try
                If wDs Is Nothing = False Then
                    wDs.Dispose()
                    wDs = Nothing
                End If
            Catch ex As System.Exception
            End Try
        End Try

        Return rtn

    End Function

#End Region

End Class
