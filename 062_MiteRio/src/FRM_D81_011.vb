''' <summary>
''' 伝票設定：MDL_Main.g_Settei の表示項目（明細の初期伝区）と機能設定を切り替える。
''' OK で g_Settei に書き戻し、保存は呼出し元（ChangeFromSettei_Hyoji / _Kinou）が行う。
''' </summary>
Public Class FRM_D81_011
    Inherits System.Windows.Forms.Form

    Private Const C_GAMEN_NAME As String = "支払入力－伝票設定"

    Private lblHyoji As System.Windows.Forms.Label
    Private lstHyoji As System.Windows.Forms.CheckedListBox
    Private lblKinou As System.Windows.Forms.Label
    Private lstKinou As System.Windows.Forms.CheckedListBox
    Private lblUnyoHyojiSettei As System.Windows.Forms.Label
    Private WithEvents btnOk As System.Windows.Forms.Button
    Private WithEvents btnCancel As System.Windows.Forms.Button

    Public Sub New()
        lblHyoji = New System.Windows.Forms.Label With {.Text = "明細に初期表示する伝区", .Location = New Point(12, 9), .Size = New Size(300, 20)}
        lstHyoji = New System.Windows.Forms.CheckedListBox With {.Location = New Point(12, 30), .Size = New Size(300, 110), .CheckOnClick = True}
        lblUnyoHyojiSettei = New System.Windows.Forms.Label With {.Location = New Point(12, 143), .Size = New Size(300, 20)}
        lblKinou = New System.Windows.Forms.Label With {.Text = "機能設定", .Location = New Point(12, 168), .Size = New Size(300, 20)}
        lstKinou = New System.Windows.Forms.CheckedListBox With {.Location = New Point(12, 189), .Size = New Size(300, 50), .CheckOnClick = True}
        btnOk = New System.Windows.Forms.Button With {.Text = "OK(F5)", .Location = New Point(136, 250), .Size = New Size(85, 28)}
        btnCancel = New System.Windows.Forms.Button With {.Text = "キャンセル", .Location = New Point(227, 250), .Size = New Size(85, 28), .DialogResult = DialogResult.Cancel}
        Me.Controls.AddRange(New Control() {lblHyoji, lstHyoji, lblUnyoHyojiSettei, lblKinou, lstKinou, btnOk, btnCancel})
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New Size(324, 290)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.KeyPreview = True
        Me.CancelButton = btnCancel
        Me.Text = C_GAMEN_NAME

        Dim denku() As String = {gc_strDENKU_310, gc_strDENKU_312, gc_strDENKU_313, gc_strDENKU_314, gc_strDENKU_317, gc_strDENKU_318}
        With MDL_Main.g_Settei
            For i As Integer = 0 To .Hyoji_ItemName.Count - 1
                lstHyoji.Items.Add("伝区 " & denku(i), .Hyoji_ItemValue(i))
            Next
            For i As Integer = 0 To .Kinou_ItemName.Count - 1
                Select Case i
                    Case SteiDef_Kinou.Denno_Hyouji_u
                        lstKinou.Items.Add("登録時に伝票Noを表示する", .Kinou_ItemValue(i))
                End Select
            Next
        End With

        If FK01.gunyHYOJI_SETTEI_TANTO = FKDef.genmKyokaKbn.Ari Then
            lblUnyoHyojiSettei.Text = "担当者別に設定されます"
        Else
            lblUnyoHyojiSettei.Text = "全社一律に設定されます"
        End If
    End Sub

    Private Sub FRM_D81_011_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F5 Then
            e.Handled = True
            btnOk.PerformClick()
        End If
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        With MDL_Main.g_Settei
            For i As Integer = 0 To lstHyoji.Items.Count - 1
                .Hyoji_ItemValue(i) = lstHyoji.GetItemChecked(i)
            Next
            For i As Integer = 0 To lstKinou.Items.Count - 1
                .Kinou_ItemValue(i) = lstKinou.GetItemChecked(i)
            Next
        End With

        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

End Class
