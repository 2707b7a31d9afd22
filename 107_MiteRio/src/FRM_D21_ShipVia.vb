' 運送方法入力(Ship Via)。FRM_D21_001.btnShipVia_Click から開かれる。どこにも定義がないため呼出元から書いた最小の形。
' g_sShipVia を受け取って表示し、OK のときだけ入力内容を g_sShipVia に戻す。
Public Class FRM_D21_ShipVia
    Inherits System.Windows.Forms.Form

    Private WithEvents txtShipVia As New TextBox
    Private WithEvents btnOk As New Button
    Private WithEvents btnCancel As New Button

    Public Sub New()
        Me.AutoScaleMode = AutoScaleMode.Font
        Me.Text = "運送方法入力"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterParent
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ClientSize = New Size(420, 200)

        txtShipVia.Multiline = True
        txtShipVia.ScrollBars = ScrollBars.Vertical
        txtShipVia.Location = New Point(12, 12)
        txtShipVia.Size = New Size(396, 140)

        btnOk.Text = "OK"
        btnOk.Location = New Point(252, 162)
        btnCancel.Text = "キャンセル"
        btnCancel.Location = New Point(333, 162)

        Me.Controls.AddRange(New Control() {txtShipVia, btnOk, btnCancel})
        Me.CancelButton = btnCancel
    End Sub

    Private Sub FRM_D21_ShipVia_Load(sender As Object, e As EventArgs) Handles Me.Load
        txtShipVia.Text = g_sShipVia
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        g_sShipVia = txtShipVia.Text
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
End Class
