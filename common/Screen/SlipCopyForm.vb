' Dialog for choosing the partner a slip is copied to. The constructor stores the caller's texts
' and lookup delegate and lays out the controls in code, and Load puts the values into them. The
' OK handler checks the entered code and passes it to the delegate, which alone decides whether
' the dialog may close. Cancel, Esc and the window's close box leave with DialogResult.Cancel and
' never call the delegate.
Option Explicit On

''' <summary>
''' 伝票複写の複写先指定ダイアログ。伝票入力の F10 複写から各部の FRM_Dxx_004 / CopyForm（この型を継ぐ）で開かれる。
''' どこにも定義がなかったため、各部の呼出元から書いた形を一つにしたもの。
''' 複写元（PI_OldText）と既定の複写先（PI_NewCd / PI_NewNm）を表示し、複写先の相手先コードを変えられる。
''' OK のとき PI_Find（相手先マスタを読み、見つかれば部の g_CopySetting の New_ 項目に入れる）を呼び、
''' 0 が返れば DialogResult.OK で閉じる。0 以外ならそのエラーメッセージを出して入力に戻る。
''' </summary>
Public Class SlipCopyForm
    Inherits Form

    ''' <summary>相手先マスタを読む。見つかれば 0 を返し、複写先を受け渡し領域に入れる。</summary>
    Public Delegate Function FindPartner(ByVal PI_Cd As String, ByRef PO_ErrMsg As String) As Integer

    ''' <summary>
    ''' Caller's wording for the partner kind, reused in the label text and in both error messages.
    ''' </summary>
    Private ReadOnly m_Aite As String
    Private ReadOnly m_Find As FindPartner
    Private ReadOnly m_OldText As String
    Private ReadOnly m_NewCd As String
    Private ReadOnly m_NewNm As String

    Private lblOld As New Label
    Private lblNew As New Label
    ''' <summary>
    ''' txtCd and btnOk are Protected WithEvents so a derived form can handle their events as well.
    ''' </summary>
    Protected WithEvents txtCd As New TextBox
    Private lblNm As New Label
    Protected WithEvents btnOk As New Button
    Private WithEvents btnCancel As New Button

    ''' <param name="PI_Title">画面タイトル</param>
    ''' <param name="PI_Aite">相手先の呼び名（得意先／仕入先）</param>
    ''' <param name="PI_OldText">複写元の表示文字列</param>
    ''' <param name="PI_NewCd">既定の複写先コード</param>
    ''' <param name="PI_NewNm">既定の複写先名の表示文字列</param>
    ''' <param name="PI_Find">OK のとき入力コードで呼ぶマスタ読込</param>
    Public Sub New(ByVal PI_Title As String, ByVal PI_Aite As String, ByVal PI_OldText As String,
                   ByVal PI_NewCd As String, ByVal PI_NewNm As String, ByVal PI_Find As FindPartner)
        m_Aite = PI_Aite
        m_Find = PI_Find
        m_OldText = PI_OldText
        m_NewCd = PI_NewCd
        m_NewNm = PI_NewNm

        Me.AutoScaleMode = AutoScaleMode.Font
        Me.Text = PI_Title
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterParent
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.ClientSize = New Size(460, 130)

        lblOld.AutoSize = True
        lblOld.Location = New Point(12, 15)
        lblNew.AutoSize = True
        lblNew.Text = "複写先" & PI_Aite
        lblNew.Location = New Point(12, 48)
        txtCd.Location = New Point(110, 45)
        txtCd.Size = New Size(110, 20)
        lblNm.AutoSize = True
        lblNm.Location = New Point(230, 48)

        btnOk.Text = "OK"
        btnOk.Location = New Point(292, 92)
        btnCancel.Text = "キャンセル"
        btnCancel.Location = New Point(373, 92)

        Me.Controls.AddRange(New Control() {lblOld, lblNew, txtCd, lblNm, btnOk, btnCancel})
        ' Esc presses Cancel; no AcceptButton is set, so Enter does not press OK.
        Me.CancelButton = btnCancel
    End Sub

    Private Sub SlipCopyForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        lblOld.Text = m_OldText
        txtCd.Text = m_NewCd
        lblNm.Text = m_NewNm
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Dim strErrMsg As String = ""

        ' A blank or whitespace-only code is refused before the delegate is called, so the
        ' delegate always receives a non-empty trimmed code.
        If txtCd.Text.Trim = "" Then
            MessageBox.Show("複写先の" & m_Aite & "コードを入力して下さい。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtCd.Focus()
            Exit Sub
        End If
        If m_Find(txtCd.Text.Trim, strErrMsg) <> 0 Then
            ' When the delegate gives no message, a generic one is built; for code A01 it reads
            ' the partner kind followed by 「コード[A01]は登録されていません。」.
            If strErrMsg = "" Then strErrMsg = m_Aite & "コード[" & txtCd.Text.Trim & "]は登録されていません。"
            MessageBox.Show(strErrMsg, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtCd.Focus()
            Exit Sub
        End If

        ' Reached only when the delegate returned 0.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

End Class
