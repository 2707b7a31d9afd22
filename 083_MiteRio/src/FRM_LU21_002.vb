''' <summary>
''' 回収状況一覧表の詳細設定（得意先の絞込み・除外条件・自社商事分出力）。FRM_LU21_001 と同じく、
''' 支払状況一覧表（LS21）の詳細設定に倣って最も簡素な形で書いたもの。OK で m_Joken に書き戻す。
''' </summary>
Public Class FRM_LU21_002

    ''' <summary>
    ''' Loads the current m_Joken into the controls, so reopening shows the values last confirmed
    ''' with OK, and labels the five customer classification boxes from FK01 globals.
    ''' </summary>
    Public Sub New()
        InitializeComponent()

        lblTokskKbnNm1.Text = FK01.gstrTOKSK_KBN1
        lblTokskKbnNm2.Text = FK01.gstrTOKSK_KBN2
        lblTokskKbnNm3.Text = FK01.gstrTOKSK_KBN3
        lblTokskKbnNm4.Text = FK01.gstrTOKSK_KBN4
        lblTokskKbnNm5.Text = FK01.gstrTOKSK_KBN5

        With MDL_LU21_Main.m_Joken
            txtTanCd.Text = .TokTanCd
            txtTanCd.CdCheck()
            txtTokskBnrCd.Text = .TokBnrCd1
            txtTokskBnrCd.CdCheck()

            txtTokskKbn1.Text = .TokskKbn1
            txtTokskKbn2.Text = .TokskKbn2
            txtTokskKbn3.Text = .TokskKbn3
            txtTokskKbn4.Text = .TokskKbn4
            txtTokskKbn5.Text = .TokskKbn5

            chkJogai_Yotei0.Checked = .Jogai_YouKaisyu0
            chkJogai_Kaisyu0.Checked = .Jogai_Kaisyu0
            chkJogai_All0.Checked = .Jogai_All0
            chkJogai_100per.Checked = .Jogai_100per

            ' Case Else selects radJisyaNomi for Nomi and for any value other than Ari or Nasi.
            Select Case .Jisya
                Case MDL_LU21_001.JisyaSyuturyoku.Ari
                    radJisyaKomi.Checked = True
                Case MDL_LU21_001.JisyaSyuturyoku.Nasi
                    radJisyaNasi.Checked = True
                Case Else
                    radJisyaNomi.Checked = True
            End Select
        End With

        Me.ActiveControl = txtTanCd
    End Sub

    Private Sub FRM_LU21_002_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                e.Handled = True
                btnCancel_Click(Nothing, Nothing)
            ' F5 confirms like the OK button and Escape cancels; both mark the key as handled.
            Case Keys.F5
                e.Handled = True
                btnOk_Click(Nothing, Nothing)
        End Select
    End Sub

    ''' <summary>
    ''' Copies every control back into the shared m_Joken, trimming the text codes. Because the
    ''' result is OK, the main form then aggregates again, and it saves the exclusion flags and
    ''' Jisya to the INI when it closes.
    ''' </summary>
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        With MDL_LU21_Main.m_Joken
            .TokTanCd = Trim(txtTanCd.Text)
            .TokBnrCd1 = Trim(txtTokskBnrCd.Text)

            .TokskKbn1 = Trim(txtTokskKbn1.Text)
            .TokskKbn2 = Trim(txtTokskKbn2.Text)
            .TokskKbn3 = Trim(txtTokskKbn3.Text)
            .TokskKbn4 = Trim(txtTokskKbn4.Text)
            .TokskKbn5 = Trim(txtTokskKbn5.Text)

            .Jogai_YouKaisyu0 = chkJogai_Yotei0.Checked
            .Jogai_Kaisyu0 = chkJogai_Kaisyu0.Checked
            .Jogai_All0 = chkJogai_All0.Checked
            .Jogai_100per = chkJogai_100per.Checked

            If radJisyaKomi.Checked Then
                .Jisya = MDL_LU21_001.JisyaSyuturyoku.Ari
            ElseIf radJisyaNasi.Checked Then
                .Jisya = MDL_LU21_001.JisyaSyuturyoku.Nasi
            Else
                ' With neither of the first two radios checked, the choice is Nomi.
                .Jisya = MDL_LU21_001.JisyaSyuturyoku.Nomi
            End If
        End With

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Closing a modal dialog without setting DialogResult returns Cancel to ShowDialog, so
        ' m_Joken stays unchanged and no aggregation runs.
        Me.Close()
    End Sub

End Class
