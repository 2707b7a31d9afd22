''' <summary>
''' 複写：複写先の仕入先を指定する。
''' 指定された仕入先は MDL_Main.g_CopySetting.New_SIRSK_CD / NM1 / NM2 に返す。
''' </summary>
Public Class FRM_D81_004
    Inherits System.Windows.Forms.Form

    Private Const C_GAMEN_NAME As String = "支払入力－複写"

    Private m_clsSirsk As CLS_M42_Sirsk

    Private lblMoto As System.Windows.Forms.Label
    Private lblSakiTitle As System.Windows.Forms.Label
    Private WithEvents txtSirskCd As System.Windows.Forms.TextBox
    Private lblSirskNm As System.Windows.Forms.Label
    Private WithEvents btnOk As System.Windows.Forms.Button
    Private WithEvents btnCancel As System.Windows.Forms.Button

    Public Sub New(ByVal PI_clsSirsk As CLS_M42_Sirsk)
        m_clsSirsk = PI_clsSirsk

        lblMoto = New System.Windows.Forms.Label With {.Location = New Point(12, 12), .Size = New Size(420, 20)}
        lblSakiTitle = New System.Windows.Forms.Label With {.Text = "複写先 仕入先", .Location = New Point(12, 44), .Size = New Size(90, 20)}
        txtSirskCd = New System.Windows.Forms.TextBox With {.Location = New Point(104, 41), .Size = New Size(90, 20)}
        lblSirskNm = New System.Windows.Forms.Label With {.Location = New Point(200, 44), .Size = New Size(232, 20)}
        btnOk = New System.Windows.Forms.Button With {.Text = "OK(F5)", .Location = New Point(256, 80), .Size = New Size(85, 28)}
        btnCancel = New System.Windows.Forms.Button With {.Text = "キャンセル", .Location = New Point(347, 80), .Size = New Size(85, 28), .DialogResult = DialogResult.Cancel}
        Me.Controls.AddRange(New Control() {lblMoto, lblSakiTitle, txtSirskCd, lblSirskNm, btnOk, btnCancel})
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New Size(444, 120)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.KeyPreview = True
        Me.CancelButton = btnCancel
        Me.Text = C_GAMEN_NAME

        With MDL_Main.g_CopySetting
            lblMoto.Text = "複写元 仕入先：" & Trim(.Old_SIRSK_CD) & " " & Trim(.Old_SIRSK_NM1) & " " & Trim(.Old_SIRSK_NM2)
            txtSirskCd.Text = Trim(.New_SIRSK_CD)
            lblSirskNm.Text = Trim(.New_SIRSK_NM1) & " " & Trim(.New_SIRSK_NM2)
        End With
    End Sub

    Private Sub FRM_D81_004_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F5 Then
            e.Handled = True
            btnOk.PerformClick()
        End If
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Dim strErrMsg As String = ""
        Dim wSirsk As CLS_M42_Sirsk.gtypSirsk = Nothing

        Dim nRet As Integer = m_clsSirsk.GetOneSirsk_Imp(Trim(txtSirskCd.Text), wSirsk, strErrMsg, MstDef.defFindSiyoKbn.SiyoOnTeisi)
        If nRet <> 0 Then
            If strErrMsg = "" Then strErrMsg = "指定された仕入先は存在しません。"
            MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtSirskCd.Focus()
            Exit Sub
        End If

        With MDL_Main.g_CopySetting
            .New_SIRSK_CD = Trim(wSirsk.CD)
            .New_SIRSK_NM1 = Trim(wSirsk.NM1)
            .New_SIRSK_NM2 = Trim(wSirsk.NM2)
        End With

        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

End Class
