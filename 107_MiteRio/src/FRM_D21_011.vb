' 伝票設定。FRM_D21_001 のその他メニュー「伝票設定(&D)」から開かれる。どこにも定義がないため呼出元から書いた最小の形。
' g_Settei の表示設定・機能設定をチェック一覧で示し、OK のときその値を g_Settei に戻す
' (保存と画面への反映は呼出元の ChangeFromSettei_Hyoji / ChangeFromSettei_Kinou が行う)。
Public Class FRM_D21_011
    Inherits System.Windows.Forms.Form

    Private lblHyoji As New Label
    Private lblKinou As New Label
    Private lstHyoji As New CheckedListBox
    Private lstKinou As New CheckedListBox
    Private WithEvents btnOk As New Button
    Private WithEvents btnCancel As New Button

    Public Sub New()
        Me.AutoScaleMode = AutoScaleMode.Font
        Me.Text = "伝票設定"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterParent
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ClientSize = New Size(460, 330)

        lblHyoji.Text = "表示設定"
        lblHyoji.Location = New Point(12, 9)
        lblHyoji.AutoSize = True
        lstHyoji.Location = New Point(12, 28)
        lstHyoji.Size = New Size(210, 250)
        lstHyoji.CheckOnClick = True
        lblKinou.Text = "機能設定"
        lblKinou.Location = New Point(238, 9)
        lblKinou.AutoSize = True
        lstKinou.Location = New Point(238, 28)
        lstKinou.Size = New Size(210, 250)
        lstKinou.CheckOnClick = True

        btnOk.Text = "OK"
        btnOk.Location = New Point(292, 292)
        btnCancel.Text = "キャンセル"
        btnCancel.Location = New Point(373, 292)

        Me.Controls.AddRange(New Control() {lblHyoji, lstHyoji, lblKinou, lstKinou, btnOk, btnCancel})
        Me.CancelButton = btnCancel
    End Sub

    Private Sub FRM_D21_011_Load(sender As Object, e As EventArgs) Handles Me.Load
        With g_Settei
            For i As Integer = 0 To .Hyoji_ItemName.Count - 1
                lstHyoji.Items.Add(.Hyoji_ItemName(i), .Hyoji_ItemValue(i))
            Next
            For i As Integer = 0 To .Kinou_ItemName.Count - 1
                lstKinou.Items.Add(.Kinou_ItemName(i), .Kinou_ItemValue(i))
            Next
        End With
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        With g_Settei
            For i As Integer = 0 To .Hyoji_ItemValue.Count - 1
                .Hyoji_ItemValue(i) = lstHyoji.GetItemChecked(i)
            Next
            For i As Integer = 0 To .Kinou_ItemValue.Count - 1
                .Kinou_ItemValue(i) = lstKinou.GetItemChecked(i)
            Next
        End With
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
End Class
