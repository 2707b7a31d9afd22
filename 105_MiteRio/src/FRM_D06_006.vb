' 値引設定。FRM_D06_001.txtNebiki_KeyDown(Space/F4)から開かれる。どこにも定義がないため呼出元から書いた最小の形。
' 税区分・税率ごとの合計(g_TotalByZeirit)を一覧にし、OK のとき入力された値引額を各行の KIN_Neb に戻す。
' 呼出元はその後 KIN_Neb を合計して伝票の値引とする。
Public Class FRM_D06_006
    Inherits System.Windows.Forms.Form

    Private WithEvents grdNeb As New DataGridView
    Private WithEvents btnOk As New Button
    Private WithEvents btnCancel As New Button

    Public Sub New(ByVal PI_TaxProcFl As FKDef.genmTaxProcFl)
        Me.AutoScaleMode = AutoScaleMode.Font
        Me.Text = "値引設定"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterParent
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ClientSize = New Size(520, 230)

        grdNeb.Location = New Point(12, 12)
        grdNeb.Size = New Size(496, 170)
        grdNeb.AllowUserToAddRows = False
        grdNeb.AllowUserToDeleteRows = False
        grdNeb.RowHeadersVisible = False
        grdNeb.Columns.Add("KAZEI_RM", "課税区分")
        grdNeb.Columns.Add("ZEIRIT", "税率")
        grdNeb.Columns.Add("KIN", "金額")
        grdNeb.Columns.Add("KIN_Neb", "値引額")
        For i As Integer = 0 To 2
            grdNeb.Columns(i).ReadOnly = True
        Next

        btnOk.Text = "OK"
        btnOk.Location = New Point(352, 192)
        btnCancel.Text = "キャンセル"
        btnCancel.Location = New Point(433, 192)

        Me.Controls.AddRange(New Control() {grdNeb, btnOk, btnCancel})
        Me.CancelButton = btnCancel
    End Sub

    Private Sub FRM_D06_006_Load(sender As Object, e As EventArgs) Handles Me.Load
        For Each rec As typTotalByZeirit In g_TotalByZeirit
            grdNeb.Rows.Add(rec.KAZEI_RM, rec.ZEIRIT, rec.KIN, rec.KIN_Neb)
        Next
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        grdNeb.EndEdit()
        For i As Integer = 0 To g_TotalByZeirit.Count - 1
            Dim dec As Decimal
            If Not Decimal.TryParse(CStr(grdNeb.Rows(i).Cells("KIN_Neb").Value), dec) Then
                MessageBox.Show("値引額を数値で入力して下さい。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            Dim rec As typTotalByZeirit = g_TotalByZeirit(i)
            rec.KIN_Neb = dec
            g_TotalByZeirit(i) = rec
        Next
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
End Class
