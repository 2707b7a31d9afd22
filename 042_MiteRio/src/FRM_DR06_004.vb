''' <summary>
''' On load, sets a fixed title and shows g_sVessel in a label; the cancel button closes the form
''' with DialogResult.Cancel, the only result set here.
''' </summary>
Public Class FRM_DR06_004

    Private Sub FRM_DR06_004_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'フォームタイトル作成
        Me.Text = "受注参照－船名等"

        lblMemo.Text = g_sVessel

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

End Class
