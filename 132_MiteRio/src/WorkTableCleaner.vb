' Deletes the work-table rows whose TANID equals FK01.gstrTanmatu, returning 0 on success or -255
' with a message in PO_ErrMsg.
Option Strict Off
Option Explicit On

Imports System.Drawing

Public Module WorkTableCleaner
    Private Const C_MODULE_NAME As String = "MDL_FK06"

    Public Const GC_COLOR_SYUK_KEI As Long = &HC0C0C0 '薄いグレー
    Public Const GC_COLOR_SYUK As Long = &HE0E0E0 'グレー


#Region "88 WK_FKTOKUTEI_REPORTワークテーブルレイアウト"
    '''<summary>
    '''ワークテーブルのクリア処理
    '''</summary>
    '''<param name="PI_TblNm"></param>
    '''<param name="PO_ErrMsg"></param>
    '''<returns>=0:OK、-255：NG</returns>
    Public Function FK06_ClearWkTbl(ByVal PI_TblNm As String, ByRef PO_ErrMsg As String) As Integer

        ' Stays -255 unless the delete succeeds, so both the Exit Try path and any exception
        ' return -255.
        FK06_ClearWkTbl = -255
        Try

            Dim strSQL As String
            ' Single quotes in the TANID value are doubled so the literal stays closed, e.g. A'B
            ' becomes 'A''B'.
            strSQL = "DELETE FROM " & PI_TblNm & " WHERE TANID = '" & Replace(FK01.gstrTanmatu, "'", "''") & "'"
            If gcnnMain.RunSql(strSQL, 0) <> 0 Then
                PO_ErrMsg = "ワークテーブルのクリアに失敗しました。" & vbCrLf & "（" & PI_TblNm & "）"
                Exit Try
            End If

            FK06_ClearWkTbl = 0

        Catch ex As Exception
            ' Frame 0 is this function, so its signature follows the exception text.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod.ToString
        End Try

    End Function

#End Region


End Module
