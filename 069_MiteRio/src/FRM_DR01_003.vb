''' <summary>
''' Shows the shared g_sShipVia text in a label when loaded; the cancel button closes the form with
''' a Cancel dialog result.
''' </summary>
Public Class FRM_DR01_003

    Private Sub FRM_DR01_003_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.lblMemo.Text = g_sShipVia
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
