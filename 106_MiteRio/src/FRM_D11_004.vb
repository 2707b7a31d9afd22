' 伝票複写設定。FRM_D11_001.SubF10Syori(F10 複写)から開かれる。どこにも定義がないため呼出元から書いた最小の形。
' 呼出元が g_CopySetting に入れた複写元・複写先を表示し、複写先の得意先を変えられる。
' OK のとき、入力された得意先をマスタから読み、g_CopySetting の New_ 項目に入れる。
Public Class FRM_D11_004
    Inherits System.Windows.Forms.Form

    Private ReadOnly m_clsToksk As CLS_M32_Toksk

    Private lblOld As New Label
    Private lblNew As New Label
    Private WithEvents txtTokskCd As New TextBox
    Private lblTokskNm As New Label
    Private WithEvents btnOk As New Button
    Private WithEvents btnCancel As New Button

    Public Sub New(ByVal PI_clsToksk As CLS_M32_Toksk)
        m_clsToksk = PI_clsToksk

        Me.AutoScaleMode = AutoScaleMode.Font
        Me.Text = "伝票複写"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterParent
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ClientSize = New Size(460, 130)

        lblOld.AutoSize = True
        lblOld.Location = New Point(12, 15)
        lblNew.AutoSize = True
        lblNew.Text = "複写先得意先"
        lblNew.Location = New Point(12, 48)
        txtTokskCd.Location = New Point(110, 45)
        txtTokskCd.Size = New Size(110, 20)
        lblTokskNm.AutoSize = True
        lblTokskNm.Location = New Point(230, 48)

        btnOk.Text = "OK"
        btnOk.Location = New Point(292, 92)
        btnCancel.Text = "キャンセル"
        btnCancel.Location = New Point(373, 92)

        Me.Controls.AddRange(New Control() {lblOld, lblNew, txtTokskCd, lblTokskNm, btnOk, btnCancel})
        Me.AcceptButton = btnOk
        Me.CancelButton = btnCancel
    End Sub

    Private Sub FRM_D11_004_Load(sender As Object, e As EventArgs) Handles Me.Load
        With g_CopySetting
            lblOld.Text = "複写元得意先　" & .Old_TOKSK_CD & "　" & .Old_TOKSK_NM1
            txtTokskCd.Text = .New_TOKSK_CD
            lblTokskNm.Text = .New_TOKSK_NM1
        End With
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Dim strErrMsg As String = ""
        If txtTokskCd.Text.Trim = "" Then
            MessageBox.Show("複写先の得意先コードを入力して下さい。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtTokskCd.Focus()
            Exit Sub
        End If
        If m_clsToksk.GetOneToksk(txtTokskCd.Text.Trim, strErrMsg, MstDef.defFindSiyoKbn.SiyoOn) <> 0 Then
            If strErrMsg = "" Then strErrMsg = "得意先コード[" & txtTokskCd.Text.Trim & "]は登録されていません。"
            MessageBox.Show(strErrMsg, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtTokskCd.Focus()
            Exit Sub
        End If
        With m_clsToksk.myData
            g_CopySetting.New_TOKSK_CD = .CD.Trim
            g_CopySetting.New_TOKSK_NM1 = .NM1.Trim
            g_CopySetting.New_TOKSK_NM2 = .NM2.Trim
            g_CopySetting.New_TAX_PROC_FL = .TAX_PROC_FL
            g_CopySetting.New_GENKAKE_FL = .GENKAKE_FL
        End With
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
End Class
