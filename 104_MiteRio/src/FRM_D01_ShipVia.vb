''' <summary>
''' Ship Via入力：呼出元（見積入力）とは MDL_D01_001.g_sShipVia で受け渡す。OK のときだけ書き戻す。
''' </summary>
Public Class FRM_D01_ShipVia
    Inherits System.Windows.Forms.Form

    Friend WithEvents txtShipVia As System.Windows.Forms.TextBox
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button

    Public Sub New()
        Me.txtShipVia = New System.Windows.Forms.TextBox()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.txtShipVia.Location = New System.Drawing.Point(12, 12)
        Me.txtShipVia.Multiline = True
        Me.txtShipVia.Size = New System.Drawing.Size(460, 80)
        Me.txtShipVia.TabIndex = 0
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
        Me.Controls.Add(Me.txtShipVia)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Ship Via"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Private Sub FRM_D01_ShipVia_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.txtShipVia.Text = MDL_D01_001.g_sShipVia
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        MDL_D01_001.g_sShipVia = Me.txtShipVia.Text
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

End Class
