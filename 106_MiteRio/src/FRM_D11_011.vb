' 伝票設定。FRM_D11_001 のその他メニュー「伝票設定」から開かれる。どこにも定義がないため呼出元から書いた最小の形。
' MDL_Main.g_Settei の表示設定・機能設定を切り替える。OK のときだけ書き戻し、表示設定は運用情報に保存する
' （ReadUnyo_Settei と同じキー：gunyHYOJI_SETTEI_TANTO が許可なら担当者、それ以外は 9999）。機能設定は呼出元が保存する。
Public Class FRM_D11_011
    Inherits System.Windows.Forms.Form

    Friend WithEvents lstHyoji As System.Windows.Forms.CheckedListBox
    Friend WithEvents lstKinou As System.Windows.Forms.CheckedListBox
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button

    Public Sub New()
        Me.lstHyoji = New System.Windows.Forms.CheckedListBox()
        Me.lstKinou = New System.Windows.Forms.CheckedListBox()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.lstHyoji.CheckOnClick = True
        Me.lstHyoji.Location = New System.Drawing.Point(12, 12)
        Me.lstHyoji.Size = New System.Drawing.Size(260, 300)
        Me.lstHyoji.TabIndex = 0
        Me.lstKinou.CheckOnClick = True
        Me.lstKinou.Location = New System.Drawing.Point(284, 12)
        Me.lstKinou.Size = New System.Drawing.Size(260, 300)
        Me.lstKinou.TabIndex = 1
        Me.btnOk.Location = New System.Drawing.Point(368, 324)
        Me.btnOk.Size = New System.Drawing.Size(85, 28)
        Me.btnOk.TabIndex = 2
        Me.btnOk.Text = "OK"
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(459, 324)
        Me.btnCancel.Size = New System.Drawing.Size(85, 28)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "キャンセル"
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(556, 364)
        Me.Controls.Add(Me.lstHyoji)
        Me.Controls.Add(Me.lstKinou)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "伝票設定"
        Me.ResumeLayout(False)
    End Sub

    Private Sub FRM_D11_011_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        With MDL_Main.g_Settei
            For i As Integer = 0 To .Hyoji_ItemName.Count - 1
                Me.lstHyoji.Items.Add(.Hyoji_ItemName(i), .Hyoji_ItemValue(i))
            Next
            For i As Integer = 0 To .Kinou_ItemName.Count - 1
                Me.lstKinou.Items.Add(.Kinou_ItemName(i), .Kinou_ItemValue(i))
            Next
        End With
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        With MDL_Main.g_Settei
            Dim strTanto As String = If(FK01.gunyHYOJI_SETTEI_TANTO = FKDef.genmKyokaKbn.Ari, FK01.gstrInpMan, "9999")
            For i As Integer = 0 To .Hyoji_ItemValue.Count - 1
                .Hyoji_ItemValue(i) = Me.lstHyoji.GetItemChecked(i)
                FK01.FK01_WriteUnyoInfo("D11", strTanto, .Hyoji_ItemName(i), If(.Hyoji_ItemValue(i), "1", "0"), "", True, True, "", "", "", "")
            Next
            For i As Integer = 0 To .Kinou_ItemValue.Count - 1
                .Kinou_ItemValue(i) = Me.lstKinou.GetItemChecked(i)
            Next
        End With
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

End Class
