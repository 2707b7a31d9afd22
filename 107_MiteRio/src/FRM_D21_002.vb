''' <summary>
''' Memo dialog that loads g_sMemo into a top-left aligned text box. OK writes the edited text back
''' and returns DialogResult.OK. Cancel closes without writing, so g_sMemo keeps its prior value.
''' </summary>
Public Class FRM_D21_002
    Private Sub FRM_D21_002_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.txtMemo.ContentAlignment = ContentAlignment.TopLeft
        Me.txtMemo.Text = g_sMemo
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        g_sMemo = Me.txtMemo.Text
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
End Class
