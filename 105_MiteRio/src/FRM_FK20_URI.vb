''' <summary>
''' Shows a read-only summary of one customer's credit figures, passed into the constructor, with
''' Cancel closing the form. Each amount is written through SetNumericLabelText, which shows numbers
''' with comma grouping, turns negative values red and leaves non-numeric values blank. The FK01
''' setting then either hides the order-backlog and sales-receivable labels or keeps them, and picks
''' which total is highlighted when it exceeds the credit limit.
''' </summary>
Public Class FRM_FK20_URI
	Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
		Me.Close()
	End Sub

	Public Sub New(ByVal PI_Saiken As FK20.typFK20Saiken)
		' この呼び出しは、Windows フォーム デザイナで必要です。
		InitializeComponent()

		lblSeqskCd.Text = PI_Saiken.SeqskCd.Trim
		lblSeqskNm1.Text = PI_Saiken.SeqskRm.Trim

		' These calls reset ForeColor, so the limit highlighting further down must run after them
		' or its white text would be overwritten.
		SetNumericLabelText(lblYsnLimgak, PI_Saiken.YsnLimGak)
		SetNumericLabelText(lblUrikkZan, PI_Saiken.UrikkZan)
		SetNumericLabelText(lblMiotiUkete, PI_Saiken.MiotiUkete)
		SetNumericLabelText(lblUrikkSaiken, PI_Saiken.UrikkSaiken)
		SetNumericLabelText(lblKaikkZan, PI_Saiken.KaikkZan)
        SetNumericLabelText(lblMiharaiZan, PI_Saiken.MiharaiZan)
		SetNumericLabelText(lblMiotiSite, PI_Saiken.MiotiSite)
		SetNumericLabelText(lblKaikkSaimu, PI_Saiken.KaikkSaimu)
		SetNumericLabelText(lblMukeZan, PI_Saiken.MukeZan)
		SetNumericLabelText(lblJunUrikkSaiken, PI_Saiken.JunUrikkSaiken)
        SetNumericLabelText(lblJyuZan, PI_Saiken.JyuZan)
        SetNumericLabelText(lblEigyoSaiken, PI_Saiken.EigyoSaiken)
        ' 得意先管理方式 = 客先管理
        If FK01.gunyJYU_YOSHIN_CHECK = FK01.CHECK_YOSINGAKU_KYAKUSAKI Then
            ' 受注残、営業債権を非表示にする
            lblJyuZan.Visible = False
            lblTitleJyuZan.Visible = False
            lblEigyoSaiken.Visible = False
            lblTitileEigyoSaiken.Visible = False
            lblSetumei2.Visible = False

            '
            ' 与信額を超えている場合、色指定を行う
            '
            If FK01.gunyCHECK_YOSINGAKU = FK01.YOSIN_CHECK_YES AndAlso _
                PI_Saiken.JunUrikkSaiken > PI_Saiken.YsnLimGak Then
                ' 与信額を超えている場合
                lblJunUrikkSaiken.BackColor = Color.OrangeRed
                lblJunUrikkSaiken.ForeColor = Color.White
            End If
        Else
            ' In this mode the highlight depends only on the comparison, without the FK01
            ' limit-check flag used in the other branch.
            If PI_Saiken.EigyoSaiken > PI_Saiken.YsnLimGak Then
                ' 与信額を超えている場合
                lblEigyoSaiken.BackColor = Color.OrangeRed
                lblEigyoSaiken.ForeColor = Color.White
            End If
        End If
	End Sub


	''' <summary>
	''' ラベルへの設定処理（共通）
	''' </summary>
	''' <param name="PI_Label">設定先ラベル</param>
	''' <param name="PI_Value">設定値</param>
	''' <remarks>数値の場合、３桁チェンジ処理</remarks>
	Private Sub SetNumericLabelText(ByVal PI_Label As System.Windows.Forms.Label, _
		ByVal PI_Value As Object)

		If PI_Label Is Nothing Then Exit Sub
		With PI_Label
			' 文字色（数値の場合、マイナスなら赤）
			If IsNumeric(PI_Value) AndAlso CDec(PI_Value) < 0 Then
				.ForeColor = Color.Red
			Else
				.ForeColor = Color.Black
			End If

			' 表示値（数値の場合、カンマ区切り）
			.Text = ""
			If IsNumeric(PI_Value) Then
				' 1234567 displays as "1,234,567", and -1500 as "-1,500".
				.Text = Format(CDec(PI_Value), "#,##0")
			End If
		End With
	End Sub
End Class
