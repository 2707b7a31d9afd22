''' <summary>
''' 税処理区分変更：呼出元（見積入力）とは MDL_D01_001.g_nTaxProcFl で受け渡す。OK のときだけ書き戻す。
''' </summary>
Public Class FRM_D01_009
    Inherits System.Windows.Forms.Form

    Friend WithEvents cboTaxProcFl As System.Windows.Forms.ComboBox
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button

    '一覧の順（見積入力の税処理区分コンボと同じ）
    Private ReadOnly m_Items() As FKDef.genmTaxProcFl = {FKDef.genmTaxProcFl.SeiqSoto, FKDef.genmTaxProcFl.DenSoto, FKDef.genmTaxProcFl.DenUti, FKDef.genmTaxProcFl.Nasi}
    Private ReadOnly m_Names() As String = {"請求時外税", "伝票毎外税", "伝票毎内税", "税計算なし"}

    Public Sub New()
        Me.cboTaxProcFl = New System.Windows.Forms.ComboBox()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.cboTaxProcFl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTaxProcFl.Location = New System.Drawing.Point(12, 12)
        Me.cboTaxProcFl.Size = New System.Drawing.Size(200, 24)
        Me.cboTaxProcFl.TabIndex = 0
        Me.btnOk.Location = New System.Drawing.Point(36, 48)
        Me.btnOk.Size = New System.Drawing.Size(85, 28)
        Me.btnOk.TabIndex = 1
        Me.btnOk.Text = "OK"
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(127, 48)
        Me.btnCancel.Size = New System.Drawing.Size(85, 28)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "キャンセル"
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(224, 88)
        Me.Controls.Add(Me.cboTaxProcFl)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "税処理区分変更"
        Me.ResumeLayout(False)
    End Sub

    Private Sub FRM_D01_009_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.cboTaxProcFl.Items.AddRange(m_Names)
        Me.cboTaxProcFl.SelectedIndex = Math.Max(0, Array.IndexOf(m_Items, MDL_D01_001.g_nTaxProcFl))
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Dim sel As FKDef.genmTaxProcFl = m_Items(Me.cboTaxProcFl.SelectedIndex)
        MDL_D01_001.g_nTaxProcFl = sel
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

End Class
