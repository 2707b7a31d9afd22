' Dialog that shows the current tax-summing choice from the shared m_Joken and writes it back only
' from the OK button, so Cancel or Esc leaves m_Joken unchanged.
Imports MiteRio.MDL_LU44_Main

''' <summary>
''' 詳細設定（取引日計表）
''' 消費税を明細行の消費税（ZEI）で集計するか、一括税（IKKATUZEI）で集計するかを m_Joken.LineTax に設定する。
''' OK で閉じた時だけ設定を反映する（INI への保存は DailyTransactionForm の終了時に行う）。
''' </summary>
Public Class DetailSettingsForm
    Inherits System.Windows.Forms.Form

    Private WithEvents grpZei As System.Windows.Forms.GroupBox
    Private WithEvents radZeiDenpyo As System.Windows.Forms.RadioButton
    Private WithEvents radZeiGyo As System.Windows.Forms.RadioButton
    Private WithEvents btnOk As System.Windows.Forms.Button
    Private WithEvents btnCancel As System.Windows.Forms.Button

    Public Sub New()
        InitializeComponent()
        '現在の設定を表示
        radZeiGyo.Checked = m_Joken.LineTax
        ' Both radios sit in one group, so exactly one of them reflects LineTax.
        radZeiDenpyo.Checked = Not m_Joken.LineTax
    End Sub

    Private Sub InitializeComponent()
        grpZei = New System.Windows.Forms.GroupBox()
        radZeiDenpyo = New System.Windows.Forms.RadioButton()
        radZeiGyo = New System.Windows.Forms.RadioButton()
        btnOk = New System.Windows.Forms.Button()
        btnCancel = New System.Windows.Forms.Button()

        grpZei.Text = "消費税"
        grpZei.Location = New System.Drawing.Point(12, 12)
        grpZei.Size = New System.Drawing.Size(296, 80)
        radZeiDenpyo.Text = "伝票単位の消費税（一括税）"
        radZeiDenpyo.Location = New System.Drawing.Point(16, 22)
        radZeiDenpyo.AutoSize = True
        radZeiGyo.Text = "明細行の消費税"
        radZeiGyo.Location = New System.Drawing.Point(16, 48)
        radZeiGyo.AutoSize = True
        grpZei.Controls.Add(radZeiDenpyo)
        grpZei.Controls.Add(radZeiGyo)

        btnOk.Text = "OK"
        btnOk.Location = New System.Drawing.Point(132, 104)
        btnOk.Size = New System.Drawing.Size(84, 28)
        btnCancel.Text = "キャンセル"
        btnCancel.Location = New System.Drawing.Point(224, 104)
        btnCancel.Size = New System.Drawing.Size(84, 28)
        btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel

        Me.Text = "詳細設定"
        Me.ClientSize = New System.Drawing.Size(320, 144)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.AcceptButton = btnOk
        Me.CancelButton = btnCancel
        Me.Controls.Add(grpZei)
        Me.Controls.Add(btnOk)
        Me.Controls.Add(btnCancel)
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        m_Joken.LineTax = radZeiGyo.Checked
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
End Class
