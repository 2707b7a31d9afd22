' Edits the shared g_sMemo text in a dialog: loading shows it in txtMemo, OK writes it back and
' returns OK, Cancel returns Cancel.
Partial Public Class FRM_D31_002

    Private Sub FRM_D31_002_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Me.txtMemo.ContentAlignment = System.Drawing.ContentAlignment.TopLeft

        Me.txtMemo.Text = g_sMemo

    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        ' Only OK writes g_sMemo, so Cancel or any other close keeps the previous memo.
        g_sMemo = Me.txtMemo.Text
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
