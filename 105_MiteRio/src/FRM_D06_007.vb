' 船名入力(Vessel)。FRM_D06_001.btnVessel_Click から開かれる。どこにも定義がないため呼出元から書いた最小の形。
' g_sVessel を受け取って表示し、OK のときだけ入力内容を g_sVessel に戻す。
Public Class FRM_D06_007
    Inherits System.Windows.Forms.Form

    Private WithEvents txtVessel As New TextBox
    Private WithEvents btnOk As New Button
    Private WithEvents btnCancel As New Button

    Public Sub New()
        Me.AutoScaleMode = AutoScaleMode.Font
        Me.Text = "Vessel 入力"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterParent
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ClientSize = New Size(420, 200)

        txtVessel.Multiline = True
        txtVessel.ScrollBars = ScrollBars.Vertical
        txtVessel.Location = New Point(12, 12)
        txtVessel.Size = New Size(396, 140)

        btnOk.Text = "OK"
        btnOk.Location = New Point(252, 162)
        btnCancel.Text = "キャンセル"
        btnCancel.Location = New Point(333, 162)

        Me.Controls.AddRange(New Control() {txtVessel, btnOk, btnCancel})
        Me.CancelButton = btnCancel
    End Sub

    Private Sub FRM_D06_007_Load(sender As Object, e As EventArgs) Handles Me.Load
        txtVessel.Text = g_sVessel
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        g_sVessel = txtVessel.Text
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
End Class
