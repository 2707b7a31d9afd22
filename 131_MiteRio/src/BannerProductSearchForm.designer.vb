<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class BannerProductSearchForm
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label15 As Label
    Friend WithEvents Label42 As Label
    Friend WithEvents Label41 As Label
    Friend WithEvents Label40 As Label
    Friend WithEvents Label39 As Label
    Friend WithEvents lblTanRmFr As Label
    Friend WithEvents txtTanCdFr As Ctl_GcCdBox
    Friend WithEvents txtTokskKbn1 As Ctl_GcColorText
    Friend WithEvents lblTokskKbnNm1 As Label
    Friend WithEvents lblTokBnrNm1 As Label
    Friend WithEvents txtTokBnrCd1 As Ctl_GcCdBox
    Friend WithEvents lblTokskKbnNm5 As Label
    Friend WithEvents txtTokskKbn5 As Ctl_GcColorText
    Friend WithEvents lblTokskKbnNm4 As Label
    Friend WithEvents txtTokskKbn4 As Ctl_GcColorText
    Friend WithEvents lblTokskKbnNm3 As Label
    Friend WithEvents txtTokskKbn3 As Ctl_GcColorText
    Friend WithEvents lblTokskKbnNm2 As Label
    Friend WithEvents txtTokskKbn2 As Ctl_GcColorText
    Friend WithEvents lblHinBnrNm1 As Label
    Friend WithEvents txtHinBnrCd1 As Ctl_GcCdBox
    Friend WithEvents lblHinKbnNm5 As Label
    Friend WithEvents txtHinKbn5 As Ctl_GcColorText
    Friend WithEvents lblHinKbnNm4 As Label
    Friend WithEvents txtHinKbn4 As Ctl_GcColorText
    Friend WithEvents lblHinKbnNm3 As Label
    Friend WithEvents txtHinKbn3 As Ctl_GcColorText
    Friend WithEvents lblHinKbnNm2 As Label
    Friend WithEvents txtHinKbn2 As Ctl_GcColorText
    Friend WithEvents lblHinKbnNm1 As Label
    Friend WithEvents txtHinKbn1 As Ctl_GcColorText
    Friend WithEvents Label10 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents txtDenNoFr As Ctl_GcColorText
    Friend WithEvents txtDenNoTo As Ctl_GcColorText
    Friend WithEvents lblJyuNoKara As Label
    Friend WithEvents lblJyuNoTitle As Label
    Friend WithEvents txtJyuNoFr As Ctl_GcColorText
    Friend WithEvents txtJyuNoTo As Ctl_GcColorText
    Friend WithEvents lblHinBnrNm5 As Label
    Friend WithEvents txtHinBnrCd5 As Ctl_GcCdBox
    Friend WithEvents lblHinBnrNm3 As Label
    Friend WithEvents txtHinBnrCd3 As Ctl_GcCdBox
    Friend WithEvents pnlPrinter As Panel
    Friend WithEvents btnCancel As Button
    Friend WithEvents btnOk As Button
    Friend WithEvents pnlTudo As Panel
    Friend WithEvents Label2 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents txtHtuNoFr As Ctl_GcColorText
    Friend WithEvents txtHtuNoTo As Ctl_GcColorText
    Friend WithEvents lblTudoSitei As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents txtSirskKbn1 As Ctl_GcColorText
    Friend WithEvents txtSirskKbn2 As Ctl_GcColorText
    Friend WithEvents lblSirBnrNm1 As Label
    Friend WithEvents txtTanCdTo As Ctl_GcCdBox
    Friend WithEvents lblTanRmTo As Label
    Friend WithEvents txtSirskKbn3 As Ctl_GcColorText
    Friend WithEvents lblSirskKbnNm5 As Label
    Friend WithEvents Label27 As Label
    Friend WithEvents txtSirskKbn4 As Ctl_GcColorText
    Friend WithEvents Label26 As Label
    Friend WithEvents lblSirskKbnNm1 As Label
    Friend WithEvents lblSirskKbnNm2 As Label
    Friend WithEvents lblSirskKbnNm4 As Label
    Friend WithEvents txtSirBnrCd1 As Ctl_GcCdBox
    Friend WithEvents txtSirskKbn5 As Ctl_GcColorText
    Friend WithEvents lblSirskKbnNm3 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents lblHinBnrNm4 As Label
    Friend WithEvents txtHinBnrCd4 As Ctl_GcCdBox
    Friend WithEvents lblHinBnrNm2 As Label
    Friend WithEvents txtHinBnrCd2 As Ctl_GcCdBox
    Friend WithEvents lblHinBnrNm6 As Label
    Friend WithEvents txtHinBnrCd6 As Ctl_GcCdBox
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents DropDownButton2 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents DropDownButton6 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents DropDownButton1 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents DropDownButton5 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents DropDownButton4 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents DropDownButton3 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents lblSirBnrNm5 As Label
    Friend WithEvents lblSirBnrNm4 As Label
    Friend WithEvents lblSirBnrNm3 As Label
    Friend WithEvents lblSirBnrNm2 As Label
    Friend WithEvents lblTokBnrNm5 As Label
    Friend WithEvents lblTokBnrNm3 As Label
    Friend WithEvents lblTokBnrNm4 As Label
    Friend WithEvents lblTokBnrNm2 As Label
    Friend WithEvents txtSirBnrCd5 As Ctl_GcCdBox
    Friend WithEvents txtSirBnrCd4 As Ctl_GcCdBox
    Friend WithEvents txtSirBnrCd3 As Ctl_GcCdBox
    Friend WithEvents txtSirBnrCd2 As Ctl_GcCdBox
    Friend WithEvents txtTokBnrCd5 As Ctl_GcCdBox
    Friend WithEvents txtTokBnrCd3 As Ctl_GcCdBox
    Friend WithEvents txtTokBnrCd4 As Ctl_GcCdBox
    Friend WithEvents txtTokBnrCd2 As Ctl_GcCdBox
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents GroupBox1 As GroupBox
End Class
