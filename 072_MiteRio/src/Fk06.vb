Public Module Fk06

    Public Const GC_COLOR_SYUK_KEI As Long = &HC0C0C0
    Public Const GC_COLOR_SYUK As Long = &HE0E0E0

    Private Const C_MODULE_NAME As String = "MDL_FK06"

    '=========================================================================================
    '= 処 理 概 要 : ワークテーブルのクリアを行なう
    '= 関 数 名 等 : FK06_ClearWkTbl
    '= 戻 り 値 　: 0=正常, 0以外=異常
    '= 引 数 　 　: ARG1 - (Input)   Dim PI_TblNm As String テーブル名
    '=             : ARG2 - (Output)  Dim PO_ErrMsg As String   エラーメッセージ
    '= 機 能 　 　:
    '= 備 考 　 　:
    '=========================================================================================
    Public Function FK06_ClearWkTbl(PI_TblNm As String, ByRef PO_ErrMsg As String) As Integer

        ' Stays -255 unless the delete succeeds, so both an exception and a nonzero RunSql result
        ' return nonzero.
        FK06_ClearWkTbl = -255

        Try

            ' Doubling single quotes keeps a quote in the terminal ID inside the SQL literal.
            Dim strSQL As String = "DELETE FROM " & PI_TblNm & " WHERE TANID = '" & Replace(gstrTanmatu, "'", "''") & "'"

            If gcnnMain.RunSql(strSQL, 0) <> 0 Then
                PO_ErrMsg = "ワークテーブルのクリアに失敗しました。" & vbCrLf & "（" & PI_TblNm & "）"
                Exit Function
            End If

            FK06_ClearWkTbl = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            ' Frame 0 is this function itself, so the message names it.
            Dim f As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + f.GetMethod.ToString
        End Try

    End Function

End Module
