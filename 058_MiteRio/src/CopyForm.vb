Option Explicit On

''' <summary>
''' 入金入力 複写先得意先指定。F10 複写が g_CopySetting に複写元（Old_*）と既定の複写先（New_*）を入れてから
''' New CopyForm(得意先クラス) で開く。複写先の得意先コードを入力し、「OK」で得意先マスタを読んで
''' g_CopySetting.New_TOKSK_CD / New_TOKSK_NM1 / New_TOKSK_NM2 を入れ、DialogResult.OK で閉じる。
''' </summary>
Public Class CopyForm
    Inherits Form

    Private ReadOnly m_clsToksk As CLS_M32_Toksk

    Private lblOld As New Label
    Private WithEvents txtTokskCd_New As New TextBox
    Private lblTokskNm_New As New Label
    Private WithEvents btnOk As New Button
    Private WithEvents btnCancel As New Button

    Public Sub New(ByVal PI_clsToksk As CLS_M32_Toksk)
        m_clsToksk = PI_clsToksk

        Me.AutoScaleMode = AutoScaleMode.Font
        Me.Text = C_MSGBOX_TITLE & " - 複写"
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ClientSize = New Size(460, 170)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MinimizeBox = False
        Me.MaximizeBox = False
        Me.ShowInTaskbar = False

        Dim lblOldTitle As New Label With {.Text = "複写元得意先", .AutoSize = True, .Location = New Point(12, 16)}
        lblOld.SetBounds(120, 16, 330, 20)
        Dim lblNewTitle As New Label With {.Text = "複写先得意先", .AutoSize = True, .Location = New Point(12, 54)}
        txtTokskCd_New.SetBounds(120, 50, 100, 24)
        txtTokskCd_New.MaxLength = 9
        lblTokskNm_New.SetBounds(120, 80, 330, 20)
        btnOk.Text = "OK"
        btnOk.SetBounds(250, 124, 95, 30)
        btnCancel.Text = "キャンセル"
        btnCancel.SetBounds(355, 124, 95, 30)

        Me.Controls.AddRange(New Control() {lblOldTitle, lblOld, lblNewTitle, txtTokskCd_New, lblTokskNm_New, btnOk, btnCancel})
        Me.AcceptButton = btnOk
        Me.CancelButton = btnCancel
    End Sub

    Private Sub CopyForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        With g_CopySetting
            lblOld.Text = .Old_TOKSK_CD.Trim & "  " & .Old_TOKSK_NM1.Trim & " " & .Old_TOKSK_NM2.Trim
            txtTokskCd_New.Text = .New_TOKSK_CD.Trim
            lblTokskNm_New.Text = .New_TOKSK_NM1.Trim & " " & .New_TOKSK_NM2.Trim
        End With
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Dim strErrMsg As String = ""
        Dim strCd As String = txtTokskCd_New.Text.Trim

        If strCd = "" Then
            MessageBox.Show("複写先の得意先を入力してください。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtTokskCd_New.Focus()
            Exit Sub
        End If

        If m_clsToksk.GetOneToksk(strCd, strErrMsg) <> 0 Then
            If strErrMsg = "" Then
                strErrMsg = "得意先が見つかりません。"
            End If
            MessageBox.Show(strErrMsg, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtTokskCd_New.Focus()
            Exit Sub
        End If

        With m_clsToksk.myData
            g_CopySetting.New_TOKSK_CD = .CD.Trim
            g_CopySetting.New_TOKSK_NM1 = .NM1.Trim
            g_CopySetting.New_TOKSK_NM2 = .NM2.Trim
        End With

        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

End Class
