''' <summary>
''' Dialog that shows the memo text the caller stored in g_sMemo before opening it; closing returns
''' DialogResult.Cancel.
''' </summary>
Public Class FRM_DR11_002

    Private Sub FRM_DR11_002_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = "売上参照－メモ"

        lblMemo.Text = g_sMemo
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        '閉じる
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
