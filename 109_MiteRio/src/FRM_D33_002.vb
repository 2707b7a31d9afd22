''' <summary>
''' Edits the shared memo text: loading copies g_sMemo into the text box, OK writes the box back to
''' g_sMemo and closes with OK, and Cancel closes leaving g_sMemo unchanged.
''' </summary>
Public Class FRM_D33_002

    Private Sub FRM_D31_002_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.txtMemo.ContentAlignment = Drawing.ContentAlignment.TopLeft
        Me.txtMemo.Text = g_sMemo
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        g_sMemo = Me.txtMemo.Text
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
End Class
