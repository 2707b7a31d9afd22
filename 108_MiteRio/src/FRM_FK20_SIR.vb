''' <summary>
''' Shows one FK20.typFK20Saimu record read-only: the constructor puts its trimmed code and name
''' into labels and passes each amount to SetNumericLabelText for colour and formatting, while
''' Cancel just closes the form.
''' </summary>
Public Class FRM_FK20_SIR

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Public Sub New(ByVal PI_Saimu As FK20.typFK20Saimu)
        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        lblSihskCd.Text = PI_Saimu.SihskCd.Trim
        lblSihskNm1.Text = PI_Saimu.SihskRm.Trim

        SetNumericLabelText(lblUrikkZan, PI_Saimu.UrikkZan)
        SetNumericLabelText(lblMiotiUkete, PI_Saimu.MiotiUkete)
        SetNumericLabelText(lblUrikkSaiken, PI_Saimu.UrikkSaiken)
        SetNumericLabelText(lblKaikkZan, PI_Saimu.KaikkZan)
        SetNumericLabelText(lblMiharaiZan, PI_Saimu.MiharaiZan)  '20161123　未払残高追加
        SetNumericLabelText(lblMiotiSite, PI_Saimu.MiotiSite)
        SetNumericLabelText(lblKaikkSaimu, PI_Saimu.KaikkSaimu)
        SetNumericLabelText(lblMharZan, PI_Saimu.MharZan)
        SetNumericLabelText(lblJunKaikkSaimu, PI_Saimu.JunKaikkSaimu)
    End Sub
    Private Sub SetNumericLabelText(ByVal PI_Label As System.Windows.Forms.Label, ByVal PI_Value As Object)
        ' A missing label is skipped, so the value is not shown and nothing is thrown.
        If PI_Label Is Nothing Then Exit Sub
        With PI_Label
            ' Only numeric values below zero turn red; non-numeric values are shown black.
            If IsNumeric(PI_Value) AndAlso CDec(PI_Value) < 0 Then
                .ForeColor = Color.Red
            Else
                .ForeColor = Color.Black
            End If
            ' Clearing first leaves the label blank when the value is not numeric.
            .Text = ""
            If IsNumeric(PI_Value) Then
                ' For example, -1500 shows as "-1,500" in red, and 1234567 as "1,234,567".
                .Text = Format(CDec(PI_Value), "#,##0")
            End If
        End With
    End Sub
End Class
