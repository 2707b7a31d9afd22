Option Strict Off
Option Explicit On

''' <summary>
''' 伝票設定（個人）：表示項目と機能の使用有無を g_Settei に設定する（OK で DialogResult.OK）。
''' 呼出元が ChangeFromSettei_Hyoji / ChangeFromSettei_Kinou で画面に反映し、運用情報へ書き込む。
''' </summary>
Public Class FRM_D41_011
    Inherits System.Windows.Forms.Form

    Private Const C_GAMEN_NAME As String = "伝票設定"

    Private WithEvents lstHyoji As New CheckedListBox
    Private WithEvents lstKinou As New CheckedListBox
    Private WithEvents btnOk As New Button
    Private WithEvents btnCancel As New Button

    Public Sub New()
        Me.AutoScaleMode = AutoScaleMode.Font
        Me.Text = C_GAMEN_NAME
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ClientSize = New Size(360, 300)

        Dim lblHyoji As New Label With {.Text = "表示項目", .Location = New Point(12, 9), .AutoSize = True}
        lstHyoji.Location = New Point(12, 27)
        lstHyoji.Size = New Size(336, 110)
        lstHyoji.CheckOnClick = True

        Dim lblKinou As New Label With {.Text = "機能設定", .Location = New Point(12, 145), .AutoSize = True}
        lstKinou.Location = New Point(12, 163)
        lstKinou.Size = New Size(336, 80)
        lstKinou.CheckOnClick = True

        btnOk.Text = "OK"
        btnOk.Location = New Point(192, 256)
        btnOk.Size = New Size(75, 28)
        btnCancel.Text = "キャンセル"
        btnCancel.Location = New Point(273, 256)
        btnCancel.Size = New Size(75, 28)

        Me.Controls.AddRange(New Control() {lblHyoji, lstHyoji, lblKinou, lstKinou, btnOk, btnCancel})
        Me.AcceptButton = btnOk
        Me.CancelButton = btnCancel
    End Sub

    Private Sub FRM_D41_011_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With MDL_Main.g_Settei
            For i As Integer = 0 To .Hyoji_ItemName.Count - 1
                lstHyoji.Items.Add(HyojiText(i), .Hyoji_ItemValue(i))
            Next
            For i As Integer = 0 To .Kinou_ItemName.Count - 1
                lstKinou.Items.Add(KinouText(i), .Kinou_ItemValue(i))
            Next
        End With
    End Sub

    '表示項目の一覧テキスト（enmSettei_Hyoji の順）
    Private Function HyojiText(ByVal PI_Idx As Integer) As String
        Select Case PI_Idx
            Case MDL_Main.enmSettei_Hyoji.Hyoji_TEKIYOU : Return "摘要"
            Case MDL_Main.enmSettei_Hyoji.Hyoji_SELL_BY_YMD : Return "賞味期限"
            Case MDL_Main.enmSettei_Hyoji.Hyoji_IRI_CASE : Return "入数/ｹｰｽ"
            Case MDL_Main.enmSettei_Hyoji.Hyoji_JUR : Return "重量"
        End Select
        Return ""
    End Function

    '機能設定の一覧テキスト（enmSettei_Kinou の順）
    Private Function KinouText(ByVal PI_Idx As Integer) As String
        Select Case PI_Idx
            Case MDL_Main.enmSettei_Kinou.Kinou_USE_DENNO_POPUP_HYOJI : Return "伝票No入力時に伝票参照を表示する"
        End Select
        Return ""
    End Function

    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOk.Click
        With MDL_Main.g_Settei
            For i As Integer = 0 To .Hyoji_ItemName.Count - 1
                .Hyoji_ItemValue(i) = lstHyoji.GetItemChecked(i)
            Next
            For i As Integer = 0 To .Kinou_ItemName.Count - 1
                .Kinou_ItemValue(i) = lstKinou.GetItemChecked(i)
            Next
        End With
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

End Class
