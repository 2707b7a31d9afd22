' 伝票税額設定。FRM_D21_001.txtZeiSum_KeyDown(Space/F4)から開かれる。どこにも定義がないため呼出元から書いた最小の形。
' 税区分・税率ごとの合計(g_TotalByZeirit)を一覧にし、OK のとき入力された一括税額を各行の IKKATUZEI に戻す。
' 呼出元はその後 IKKATUZEI を合計して伝票の消費税とする。
Public Class FRM_D21_005
    Inherits System.Windows.Forms.Form

    Private WithEvents grdZei As New DataGridView
    Private WithEvents btnOk As New Button
    Private WithEvents btnCancel As New Button

    Public Sub New(ByVal PI_TaxProcFl As FKDef.genmTaxProcFl)
        Me.AutoScaleMode = AutoScaleMode.Font
        Me.Text = "伝票税額設定"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterParent
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ClientSize = New Size(520, 230)

        grdZei.Location = New Point(12, 12)
        grdZei.Size = New Size(496, 170)
        grdZei.AllowUserToAddRows = False
        grdZei.AllowUserToDeleteRows = False
        grdZei.RowHeadersVisible = False
        grdZei.Columns.Add("KAZEI_RM", "課税区分")
        grdZei.Columns.Add("ZEIRIT", "税率")
        grdZei.Columns.Add("ZEIOFF", "税抜金額")
        grdZei.Columns.Add("IKKATUZEI", "消費税額")
        For i As Integer = 0 To 2
            grdZei.Columns(i).ReadOnly = True
        Next

        btnOk.Text = "OK"
        btnOk.Location = New Point(352, 192)
        btnCancel.Text = "キャンセル"
        btnCancel.Location = New Point(433, 192)

        Me.Controls.AddRange(New Control() {grdZei, btnOk, btnCancel})
        Me.CancelButton = btnCancel
    End Sub

    Private Sub FRM_D21_005_Load(sender As Object, e As EventArgs) Handles Me.Load
        For Each rec As typTotalByZeirit In g_TotalByZeirit
            grdZei.Rows.Add(rec.KAZEI_RM, rec.ZEIRIT, rec.ZEIOFF, rec.IKKATUZEI)
        Next
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        grdZei.EndEdit()
        For i As Integer = 0 To g_TotalByZeirit.Count - 1
            Dim dec As Decimal
            If Not Decimal.TryParse(CStr(grdZei.Rows(i).Cells("IKKATUZEI").Value), dec) Then
                MessageBox.Show("消費税額を数値で入力して下さい。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            Dim rec As typTotalByZeirit = g_TotalByZeirit(i)
            rec.IKKATUZEI = dec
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
