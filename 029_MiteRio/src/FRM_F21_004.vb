''' <summary>
''' Edits the shared g_sComment in a text box and stores it back only on OK, which the caller can
''' tell from DialogResult.
''' </summary>
Public Class FRM_F21_004
    Private Sub FRM_F21_004_Load(sender As Object, e As EventArgs) Handles Me.Load
        txtComment.Text = g_sComment
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        ' RTrim removes only trailing spaces, so leading spaces the user types are kept.
        g_sComment = RTrim(txtComment.Text)

        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
End Class
