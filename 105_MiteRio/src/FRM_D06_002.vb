' メモ入力。FRM_D06_001.btnMemo_Click から開かれる。どこにも定義がないため呼出元から書いた最小の形。
' g_sMemo を受け取って表示し、OK のときだけ入力内容を g_sMemo に戻す。
Public Class FRM_D06_002
    Inherits System.Windows.Forms.Form

    Private WithEvents txtMemo As New TextBox
    Private WithEvents btnOk As New Button
    Private WithEvents btnCancel As New Button

    Public Sub New()
        Me.AutoScaleMode = AutoScaleMode.Font
        Me.Text = "メモ入力"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterParent
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ClientSize = New Size(420, 200)

        txtMemo.Multiline = True
        txtMemo.ScrollBars = ScrollBars.Vertical
        txtMemo.Location = New Point(12, 12)
        txtMemo.Size = New Size(396, 140)

        btnOk.Text = "OK"
        btnOk.Location = New Point(252, 162)
        btnCancel.Text = "キャンセル"
        btnCancel.Location = New Point(333, 162)

        Me.Controls.AddRange(New Control() {txtMemo, btnOk, btnCancel})
        Me.CancelButton = btnCancel
    End Sub

    Private Sub FRM_D06_002_Load(sender As Object, e As EventArgs) Handles Me.Load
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
