' Helps the payment slip search screen work with other programs: it reports how a background
' worker ended, checks whether a target program's screen is already open, and queries the
' active-program table for a program's window handle. CheckHyojiPG and ReadPgHandle return 0 on
' success and pass any error text back through PO_ErrMsg. The worker-completion handler shows a
' dialog when the worker's result is nonzero, preferring the text in m_sBgErrMsg.
Imports System.ComponentModel

Partial Public Class PaymentSlipSearchForm
    Inherits System.Windows.Forms.Form


#Region "定数定義"
    ''' <summary>
    ''' Used as the caption of every message box shown in this file.
    ''' </summary>
    Const C_GAMEN_NAME As String = "支払伝票検索"
#End Region

    'エラーメッセージ(BGWORK側)

#Region "バックグラウンド処理実行終了イベント"
    ''' <summary>
    ''' バックグラウンド処理実行終了時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub bgwKick_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bgwKick.RunWorkerCompleted
        Dim sMsg As String = ""

        Try

            Dim iRet As Integer
            ' Reading e.Result rethrows, wrapped, any exception raised in the worker, and throws
            ' if the run was cancelled, so those cases end up in the Catch below with their
            ' message shown.
            iRet = CInt(e.Result)
            If iRet <> 0 Then
                ' Any nonzero result produces a dialog; the worker's own text is preferred over
                ' the generic wording.
                If m_sBgErrMsg <> "" Then
                    sMsg = m_sBgErrMsg
                Else
                    sMsg = "バックグラウンド処理でエラーが発生しました。"
                End If
            Else
                '処理なし
            End If

        Catch exExcept As Exception
            Dim objStack As New StackTrace()
            Dim objFrame As StackFrame
            ' Frame 0 of a trace built here is this handler itself, so the message names this
            ' class and method.
            objFrame = objStack.GetFrame(0)
            sMsg = exExcept.Message & vbCrLf & vbCrLf & _
                objFrame.GetMethod.ReflectedType.ToString & vbCrLf & objFrame.GetMethod.Name
        Finally
            ' Runs on every path, so the form is enabled again even when the result could not be
            ' read.
            Me.Enabled = True
            If sMsg <> "" Then
                MessageBox.Show(sMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
#End Region


#Region "表示中PG確認処理"
    ''' <summary>
    ''' 表示中PG確認処理
    ''' </summary>
    ''' <param name="PI_TargetPgId">確認対象PGID</param>
    ''' <param name="PI_TargetPgNm">確認対象PG名</param>
    ''' <param name="PI_SyoriNm">処理名</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:正常   0以外:エラー</returns>
    ''' <remarks></remarks>
    Private Function CheckHyojiPG(PI_TargetPgId As String, PI_TargetPgNm As String, PI_SyoriNm As String, ByRef PO_ErrMsg As String) As Integer
        Dim iHwnd As IntPtr
        Dim iFuncRet As Integer
        ' Stays -255 unless the check returns 0, so a cancel, a failed bring-to-front or an
        ' unknown code all return -255, possibly with an empty PO_ErrMsg.
        Dim iRtn As Integer = -255

        Dim sMsg As String

        Try

            PO_ErrMsg = ""

            ' Repeats the check after each OK click; for example the check returns 15, the user
            ' closes that screen and clicks OK, the next pass gets 0 and the function returns 0.
            Do
                iFuncRet = FK01_FncCheckHyojiPG(PI_TargetPgId, iHwnd, PO_ErrMsg)

                Select Case iFuncRet
                    Case 0
                        iRtn = 0
                        Exit Do

                    Case 15
                        ' Brings the open screen, identified by the handle the check just filled
                        ' in, to the front before asking; a negative result ends the loop.
                        If FK01_FncToTopGamen(iHwnd, PO_ErrMsg) < 0 Then
                            Exit Do
                        End If
                        sMsg = PI_TargetPgNm & "画面は表示中です。" & PI_TargetPgNm & _
                            "画面を閉じてからOKボタンをクリックしてください。" & vbCrLf & _
                            PI_SyoriNm & "をしない場合は「キャンセル」をクリックしてください"
                        If MessageBox.Show(sMsg, C_GAMEN_NAME, MessageBoxButtons.OKCancel, _
                            MessageBoxIcon.Exclamation) = DialogResult.Cancel Then
                            Exit Do
                        End If

                    Case Else
                        Exit Do
                End Select
            Loop

        Catch ex As Exception
            Dim objStack As New StackTrace()
            Dim objFrame As StackFrame
            objFrame = objStack.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                objFrame.GetMethod.ReflectedType.ToString & vbCrLf & objFrame.GetMethod.Name
        End Try

        Return iRtn

    End Function
#End Region

#Region "起動PGテーブル読込処理"
    ''' <summary>
    ''' 起動PGテーブル読込処理
    ''' </summary>
    ''' <param name="PI_PgId">確認対象PGID</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:正常   0以外:エラー</returns>
    ''' <remarks></remarks>
    Private Function ReadPgHandle(PI_PgId As String, ByRef PO_ErrMsg As String) As Integer
        Dim iRtn As Integer = -255
        Dim iFuncRet As Com01Def.Com01Err
        Dim sSql As String
        Dim dsSubSet As DataSet = Nothing

        Try

            PO_ErrMsg = ""

            ' The trimmed id is used both for the empty check and in the query; an empty id
            ' returns -255 with a message.
            PI_PgId = Trim(PI_PgId)
            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Exit Try
            End If

            sSql = ""
            sSql = sSql & "SELECT HWND "
            sSql = sSql & "FROM C14_ACTIVE_PG "
            sSql = sSql & "WHERE "
            sSql = sSql & " HWND <> 0 AND "
            ' Single quotes are doubled so each value stays inside its SQL string literal.
            sSql = sSql & " PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            sSql = sSql & " TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND "
            sSql = sSql & " KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            dsSubSet = New DataSet
            iFuncRet = gcnnMain.ExecuteAdapter(sSql, dsSubSet, "")
            If iFuncRet <> 0 Then
                ' An Inv result returns 15 with no message; any other failure returns -255 with a
                ' message.
                If iFuncRet = Com01Def.Com01Err.Inv Then
                    iRtn = 15
                Else
                    PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                End If
                Exit Try
            End If

            ' Reached only when the query ran without error.
            iRtn = 0

        Catch ex As Exception
            Dim objStack As New StackTrace()
            Dim objFrame As StackFrame
            objFrame = objStack.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                objFrame.GetMethod.ReflectedType.ToString & vbCrLf & objFrame.GetMethod.Name
        Finally
            Try
                ' Disposal errors are swallowed so they cannot replace the return value or message
                ' already set.
                If dsSubSet IsNot Nothing Then
                    dsSubSet.Dispose()
                    dsSubSet = Nothing
                End If
            Catch ex2 As Exception
            End Try
        End Try

        Return iRtn

    End Function
#End Region

End Class
