''' <summary>
''' Dialog that shows the current summary format from the shared g_nTekiyou, and on OK writes the
''' selected format back to it.
''' </summary>
Public Class TekiyouSettingsForm

    Private Sub TekiyouSettingsForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        SummaryGroup.Text = g_sDenBnrNm & "－摘要設定"
        Select Case g_sDenBnrNm
            Case "仕入", "支払"
                ' In a radio-button caption, "&&" displays a single ampersand instead of marking a
                ' shortcut key.
                radTekiyou_DataNo.Text = "仕入先ｺｰﾄﾞ && 弥生補助 && 伝票No && データNo"

            Case Else
                radTekiyou_DataNo.Text = "得意先ｺｰﾄﾞ && 弥生補助 && 伝票No && データNo"
        End Select

        Select Case g_nTekiyou
            Case JournalExportModule.genmTekiyou.TekiNm
                radTekiyou_TekiNm.Checked = True

            ' Any stored value other than TekiNm, even an unexpected one, selects the DataNo
            ' option.
            Case Else
                radTekiyou_DataNo.Checked = True

        End Select
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Select Case True
            Case radTekiyou_TekiNm.Checked
                g_nTekiyou = JournalExportModule.genmTekiyou.TekiNm

            ' If neither button is checked, DataNo is saved.
            Case Else
                g_nTekiyou = JournalExportModule.genmTekiyou.DataNo

        End Select
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Cancel leaves g_nTekiyou unchanged, and the caller can see from DialogResult that
        ' nothing was saved.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
