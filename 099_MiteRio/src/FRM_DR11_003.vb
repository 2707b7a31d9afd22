''' <summary>
''' Dialog that shows the ShipVia text held in g_sShipVia, which must be set before loading; closing
''' returns DialogResult.Cancel.
''' </summary>
Public Class FRM_DR11_003
    Private Sub FRM_DR11_003_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = "売上参照－ShipVia"

        lblMemo.Text = g_sShipVia

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        '閉じる
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
