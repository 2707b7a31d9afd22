Option Explicit On

''' <summary>
''' 入金入力 伝票設定。タイトルメニュー「伝票設定」が New FRM_D71_011() で開く。
''' MDL_Main.g_Settei の表示設定（Hyoji_ItemValue：新規時に初期表示する電区の明細）と
''' 機能設定（Kinou_ItemValue）をチェックボックスで変え、「OK」で g_Settei に戻して DialogResult.OK で閉じる
''' （保存は呼び出し側の ChangeFromSettei_Hyoji / ChangeFromSettei_Kinou）。
''' </summary>
Public Class FRM_D71_011
    Inherits Form

    '表示設定の項目名（並びは enmSettei_Hyoji の順、新規時の初期明細の電区）
    Private Shared ReadOnly C_HYOJI_TEXT As String() = {"610:入金", "611:入金戻し", "612:領収書入金", "613:小切手入金", "614:手形入金",
                                                         "617:振込入金", "618:相殺額入金", "61D:当日分返品", "61F:当座入金"}
    '機能設定の項目名（並びは enmSettei_Kinou の順）
    Private Shared ReadOnly C_KINOU_TEXT As String() = {"入力前に伝票一覧選択を行う"}

    Private chkHyoji As New List(Of CheckBox)
    Private chkKinou As New List(Of CheckBox)
    Private WithEvents btnOk As New Button
    Private WithEvents btnCancel As New Button

    Public Sub New()
        Me.AutoScaleMode = AutoScaleMode.Font
        Me.Text = C_MSGBOX_TITLE & " - 伝票設定"
        Me.StartPosition = FormStartPosition.CenterParent
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MinimizeBox = False
        Me.MaximizeBox = False
        Me.ShowInTaskbar = False

        Dim grpHyoji As New GroupBox With {.Text = "初期表示する明細", .Location = New Point(10, 8)}
        For i As Integer = 0 To MDL_Main.enmSettei_Hyoji.ListEnd - 1
            Dim chk As New CheckBox With {.Text = C_HYOJI_TEXT(i), .AutoSize = True, .Location = New Point(16, 22 + i * 26)}
            chkHyoji.Add(chk)
            grpHyoji.Controls.Add(chk)
        Next
        grpHyoji.Size = New Size(330, 30 + chkHyoji.Count * 26)

        Dim grpKinou As New GroupBox With {.Text = "機能", .Location = New Point(10, grpHyoji.Bottom + 8)}
        For i As Integer = 0 To MDL_Main.enmSettei_Kinou.ListEnd - 1
            Dim chk As New CheckBox With {.Text = C_KINOU_TEXT(i), .AutoSize = True, .Location = New Point(16, 22 + i * 26)}
            chkKinou.Add(chk)
            grpKinou.Controls.Add(chk)
        Next
        grpKinou.Size = New Size(330, 30 + chkKinou.Count * 26)

        btnOk.Text = "OK"
        btnOk.SetBounds(140, grpKinou.Bottom + 10, 95, 30)
        btnCancel.Text = "キャンセル"
        btnCancel.SetBounds(245, grpKinou.Bottom + 10, 95, 30)

        Me.ClientSize = New Size(350, btnOk.Bottom + 10)
        Me.Controls.AddRange(New Control() {grpHyoji, grpKinou, btnOk, btnCancel})
        Me.AcceptButton = btnOk
        Me.CancelButton = btnCancel
    End Sub

    Private Sub FRM_D71_011_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        With MDL_Main.g_Settei
            For i As Integer = 0 To chkHyoji.Count - 1
                chkHyoji(i).Checked = .Hyoji_ItemValue(i)
            Next
            For i As Integer = 0 To chkKinou.Count - 1
                chkKinou(i).Checked = .Kinou_ItemValue(i)
            Next
        End With
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        With MDL_Main.g_Settei
            For i As Integer = 0 To chkHyoji.Count - 1
                .Hyoji_ItemValue(i) = chkHyoji(i).Checked
            Next
            For i As Integer = 0 To chkKinou.Count - 1
                .Kinou_ItemValue(i) = chkKinou(i).Checked
            Next
        End With
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

End Class
