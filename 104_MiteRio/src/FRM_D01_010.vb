''' <summary>
''' 消費税入力（税率別）：税率別集計 MDL_Main.g_TotalByZeirit の IKKATUZEI を税率ごとに入力する。OK のときだけ書き戻す。
''' </summary>
Public Class FRM_D01_010
    Inherits System.Windows.Forms.Form

    Friend WithEvents grdZeirit As System.Windows.Forms.DataGridView
    Friend WithEvents lblTaxProcFl As System.Windows.Forms.Label
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button

    Private ReadOnly m_TaxProcFl As FKDef.genmTaxProcFl

    Public Sub New(ByVal PI_TaxProcFl As FKDef.genmTaxProcFl)
        m_TaxProcFl = PI_TaxProcFl
        Me.grdZeirit = New System.Windows.Forms.DataGridView()
        Me.lblTaxProcFl = New System.Windows.Forms.Label()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.lblTaxProcFl.Location = New System.Drawing.Point(12, 9)
        Me.lblTaxProcFl.Size = New System.Drawing.Size(400, 20)
        Me.grdZeirit.AllowUserToAddRows = False
        Me.grdZeirit.AllowUserToDeleteRows = False
        Me.grdZeirit.Location = New System.Drawing.Point(12, 32)
        Me.grdZeirit.RowHeadersVisible = False
        Me.grdZeirit.Size = New System.Drawing.Size(460, 150)
        Me.grdZeirit.TabIndex = 0
        Me.grdZeirit.Columns.Add("KAZEI_RM", "課税区分")
        Me.grdZeirit.Columns.Add("ZEIRIT", "税率")
        Me.grdZeirit.Columns.Add("KIN", "金額")
        Me.grdZeirit.Columns.Add("IKKATUZEI", "消費税額")
        For Each col As System.Windows.Forms.DataGridViewColumn In Me.grdZeirit.Columns
            col.ReadOnly = (col.Name <> "IKKATUZEI")
        Next
        Me.btnOk.Location = New System.Drawing.Point(296, 192)
        Me.btnOk.Size = New System.Drawing.Size(85, 28)
        Me.btnOk.TabIndex = 1
        Me.btnOk.Text = "OK"
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(387, 192)
        Me.btnCancel.Size = New System.Drawing.Size(85, 28)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "キャンセル"
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(484, 232)
        Me.Controls.Add(Me.lblTaxProcFl)
        Me.Controls.Add(Me.grdZeirit)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "消費税入力（税率別）"
        Me.ResumeLayout(False)
    End Sub

    Private Sub FRM_D01_010_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.lblTaxProcFl.Text = "税処理区分：" & m_TaxProcFl.ToString
        For Each tot As MDL_Main.typTotalByZeirit In MDL_Main.g_TotalByZeirit
            Me.grdZeirit.Rows.Add(tot.KAZEI_RM, tot.ZEIRIT, tot.KIN, tot.IKKATUZEI)
        Next
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Dim vals As New List(Of Decimal)
        For i As Integer = 0 To Me.grdZeirit.Rows.Count - 1
            Dim v As Decimal
            If Not Decimal.TryParse(CStr(Me.grdZeirit.Rows(i).Cells("IKKATUZEI").Value), v) Then
                MessageBox.Show("消費税額を数値で入力してください。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            vals.Add(v)
        Next
        For i As Integer = 0 To vals.Count - 1
            Dim tot As MDL_Main.typTotalByZeirit = MDL_Main.g_TotalByZeirit(i)
            tot.IKKATUZEI = vals(i)
            MDL_Main.g_TotalByZeirit(i) = tot
        Next
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

End Class
