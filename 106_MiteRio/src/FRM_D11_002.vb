' Dialog that edits the memo value g_sMemo: the box is loaded from it on open, OK writes the text
' back and closes, Cancel closes leaving g_sMemo unchanged.
Imports GrapeCity.Win.Editors

Public Class FRM_D11_002

    Private Sub FRM_D11_002_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        txtMemo.ContentAlignment = ContentAlignment.TopLeft
        txtMemo.Text = g_sMemo

    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        g_sMemo = txtMemo.Text
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

End Class
