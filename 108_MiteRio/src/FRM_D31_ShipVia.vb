' Dialog for editing the shared ship-via text: loading copies g_sShipVia into txtMemo, OK writes
' the text back and returns DialogResult.OK, and Cancel closes with g_sShipVia unchanged.
Imports System.Windows.Forms
Imports System.Drawing

Public Class FRM_D31_ShipVia

    Private Sub FRM_D31_ShipVia_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtMemo.ContentAlignment = ContentAlignment.TopLeft
        txtMemo.Text = g_sShipVia
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        g_sShipVia = txtMemo.Text
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

End Class
