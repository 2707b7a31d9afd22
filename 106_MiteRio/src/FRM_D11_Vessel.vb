' Vessel。FRM_D11_001 から開かれる。どこにも定義がないため呼出元から書いた最小の形。
' 呼出元（売上入力）とは MDL_Main.g_sVessel で受け渡し、OK のときだけ書き戻す。
Public Class FRM_D11_Vessel
    Inherits System.Windows.Forms.Form

    Friend WithEvents txtValue As System.Windows.Forms.TextBox
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button

    Public Sub New()
        Me.txtValue = New System.Windows.Forms.TextBox()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.txtValue.Location = New System.Drawing.Point(12, 12)
        Me.txtValue.Multiline = True
        Me.txtValue.Size = New System.Drawing.Size(460, 80)
        Me.txtValue.TabIndex = 0
        Me.btnOk.Location = New System.Drawing.Point(296, 104)
        Me.btnOk.Size = New System.Drawing.Size(85, 28)
        Me.btnOk.TabIndex = 1
        Me.btnOk.Text = "OK"
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(387, 104)
        Me.btnCancel.Size = New System.Drawing.Size(85, 28)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "キャンセル"
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(484, 144)
        Me.Controls.Add(Me.txtValue)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Vessel"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Private Sub FRM_D11_Vessel_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.txtValue.Text = MDL_Main.g_sVessel
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        MDL_Main.g_sVessel = Me.txtValue.Text
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

End Class
