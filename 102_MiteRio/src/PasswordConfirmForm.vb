''' <summary>
''' Password prompt dialog: it closes with OK only when FK01_ChkHosyuPassword accepts the trimmed
''' entry, and Cancel closes it with Cancel.
''' </summary>
Public Class PasswordConfirmForm

    Private Sub btnStart_Click(sender As System.Object, e As System.EventArgs) Handles btnStart.Click
        Dim strMsg As String = ""
        Try
            If Not FK01_ChkHosyuPassword(Trim(txtPassword.Text)) Then
                Me.ActiveControl = txtPassword
                strMsg = "パスワードが違います"
                ' Leaving the Try skips setting OK, so the dialog stays open with focus on the
                ' password box while Finally shows the message.
                Exit Try
            End If
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            Dim oFrame As StackFrame = New StackTrace().GetFrame(0)
            ' Frame 0 is this handler, so its type and method name follow the error text.
            strMsg = ex.Message & vbCrLf & vbCrLf & oFrame.GetMethod().ReflectedType.ToString() & vbCrLf & oFrame.GetMethod().Name
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            ' An empty message means success, so no box is shown.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "データ削除処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
