''' <summary>
''' Dialog for choosing a description format, stored in the shared CurrentDescription value. On load
''' it titles the group with SlipBannerName, relabels two radio buttons to match that name and
''' checks the button for the current value; OK writes the checked choice back.
''' </summary>
Public Class TekiyouSettingsForm


    Private Sub TekiyouSettingsForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        grpTekiyou.Text = SlipBannerName & "－摘要設定"
        Select Case SlipBannerName
            Case "仕入", "支払"
                ' In a WinForms label, "&&" shows as a literal ampersand rather than marking an
                ' access key.
                radTekiyou_ToriskCd.Text = "仕入先ｺｰﾄﾞ && 伝票No && データNo"
                radTekiyou_ToriskRm.Text = "仕入先略名 && 伝票No && データNo"

            Case Else
                radTekiyou_ToriskCd.Text = "得意先ｺｰﾄﾞ && 伝票No && データNo"
                radTekiyou_ToriskRm.Text = "得意先略名 && 伝票No && データNo"

        End Select
        Select Case CurrentDescription
            Case DepositJournalLoader.genmTekiyou.ToriskRm
                radTekiyou_ToriskRm.Checked = True
            Case DepositJournalLoader.genmTekiyou.TekiNm
                radTekiyou_TekiNm.Checked = True
            ' Any other value selects the ToriskCd button, so the form always opens with one
            ' option checked.
            Case Else
                radTekiyou_ToriskCd.Checked = True
        End Select


    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click

        ' Select Case True takes the first checked button; ToriskCd is the fallback.
        Select Case True
            Case radTekiyou_ToriskRm.Checked
                CurrentDescription = DepositJournalLoader.genmTekiyou.ToriskRm
            Case radTekiyou_TekiNm.Checked
                CurrentDescription = DepositJournalLoader.genmTekiyou.TekiNm
            Case Else
                CurrentDescription = DepositJournalLoader.genmTekiyou.ToriskCd
        End Select

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click

        ' Cancel skips the assignment, so CurrentDescription keeps its previous value.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

End Class
