''' <summary>
''' 担当者登録の対象変更（F8）ダイアログ。事業所・部課・担当者のどれを一覧に出すかを選ぶ。
''' 呼び出し側は m_Taisyo に現在の対象（0:事業所 1:部課 2:担当者）を入れて ShowDialog し、
''' OK で閉じたときの m_Taisyo を新しい対象として読む。（定義がどこにもなかったため呼び出し側から作成）
''' </summary>
Public Class TargetSelectionForm
    Inherits Form

    ''' <summary>対象（0:事業所 1:部課 2:担当者）</summary>
    Public m_Taisyo As Integer

    Private ReadOnly m_rad() As RadioButton
    Private WithEvents btnOk As Button
    Private WithEvents btnCancel As Button

    Public Sub New()
        Dim names() As String = {"事業所", "部課", "担当者"}

        Me.Text = "対象変更"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterParent
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.ClientSize = New Size(280, 90)

        ReDim m_rad(names.Length - 1)
        For i As Integer = 0 To names.Length - 1
            ' Tag stores the index, which btnOk_Click reads back as m_Taisyo; the three buttons
            ' sit 88 pixels apart in one row.
            m_rad(i) = New RadioButton With {.Text = names(i), .Tag = i, .Location = New Point(12 + i * 88, 12), .Size = New Size(84, 24)}
            Me.Controls.Add(m_rad(i))
        Next

        btnOk = New Button With {.Text = "OK", .Location = New Point(100, 52), .Size = New Size(80, 26)}
        ' Only Cancel carries a DialogResult; as CancelButton it also answers Esc, closing with
        ' Cancel and leaving m_Taisyo unchanged.
        btnCancel = New Button With {.Text = "キャンセル", .Location = New Point(188, 52), .Size = New Size(80, 26), .DialogResult = DialogResult.Cancel}
        Me.Controls.Add(btnOk)
        Me.Controls.Add(btnCancel)
        Me.AcceptButton = btnOk
        Me.CancelButton = btnCancel
    End Sub

    ''' <summary>
    ''' Load runs inside ShowDialog, after the caller has set m_Taisyo; the value is clamped to
    ''' 0..2, so 5 checks index 2 and -1 checks index 0.
    ''' </summary>
    Private Sub TargetSelectionForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' 0..2 以外は最後（担当者）とみなす（呼び出し側の Select Case と同じ）
        m_rad(Math.Max(0, Math.Min(m_Taisyo, m_rad.Length - 1))).Checked = True
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        For Each rad As RadioButton In m_rad
            ' Radio buttons in one container exclude each other, so at most one sets m_Taisyo.
            If rad.Checked Then m_Taisyo = CInt(rad.Tag)
        Next
        ' Setting DialogResult closes the modal dialog and makes ShowDialog return OK.
        Me.DialogResult = DialogResult.OK
    End Sub

End Class
