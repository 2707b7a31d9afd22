' 伝票複写設定。FRM_D21_001.SubF10Syori(F10 複写)から開かれる。どこにも定義がないため呼出元から書いた最小の形。
' 呼出元が g_CopySetting に入れた複写元・複写先を表示し、複写先の仕入先を変えられる。
' OK のとき、入力された仕入先をマスタから読み、g_CopySetting の New_ 項目に入れる。
Public Class FRM_D21_004
    Inherits System.Windows.Forms.Form

    Private ReadOnly m_clsSirsk As CLS_M42_Sirsk

    Private lblOld As New Label
    Private lblNew As New Label
    Private WithEvents txtSirskCd As New TextBox
    Private lblSirskNm As New Label
    Private WithEvents btnOk As New Button
    Private WithEvents btnCancel As New Button

    Public Sub New(ByVal PI_clsSirsk As CLS_M42_Sirsk)
        m_clsSirsk = PI_clsSirsk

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
        lblNew.Text = "複写先仕入先"
        lblNew.Location = New Point(12, 48)
        txtSirskCd.Location = New Point(110, 45)
        txtSirskCd.Size = New Size(110, 20)
        lblSirskNm.AutoSize = True
        lblSirskNm.Location = New Point(230, 48)

        btnOk.Text = "OK"
        btnOk.Location = New Point(292, 92)
        btnCancel.Text = "キャンセル"
        btnCancel.Location = New Point(373, 92)

        Me.Controls.AddRange(New Control() {lblOld, lblNew, txtSirskCd, lblSirskNm, btnOk, btnCancel})
        Me.AcceptButton = btnOk
        Me.CancelButton = btnCancel
    End Sub

    Private Sub FRM_D21_004_Load(sender As Object, e As EventArgs) Handles Me.Load
        With g_CopySetting
            lblOld.Text = "複写元仕入先　" & .Old_SIRSK_CD & "　" & .Old_SIRSK_NM1
            txtSirskCd.Text = .New_SIRSK_CD
            lblSirskNm.Text = .New_SIRSK_NM1
        End With
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Dim strErrMsg As String = ""
        If txtSirskCd.Text.Trim = "" Then
            MessageBox.Show("複写先の仕入先コードを入力して下さい。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtSirskCd.Focus()
            Exit Sub
        End If
        If m_clsSirsk.GetOneSirsk(txtSirskCd.Text.Trim, strErrMsg, MstDef.defFindSiyoKbn.SiyoOn) <> 0 Then
            If strErrMsg = "" Then strErrMsg = "仕入先コード[" & txtSirskCd.Text.Trim & "]は登録されていません。"
            MessageBox.Show(strErrMsg, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtSirskCd.Focus()
            Exit Sub
        End If
        With m_clsSirsk.myData
            g_CopySetting.New_SIRSK_CD = .CD.Trim
            g_CopySetting.New_SIRSK_NM1 = .NM1.Trim
            g_CopySetting.New_SIRSK_NM2 = .NM2.Trim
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
