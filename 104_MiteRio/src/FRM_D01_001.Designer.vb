Partial Class FRM_D01_001
    Inherits FRM_COM01_001

    Friend WithEvents Ani_ProgressRev1 As Ani_ProgressRev
    Friend WithEvents grpKey As System.Windows.Forms.GroupBox
    Friend WithEvents pnlKey As System.Windows.Forms.Panel
    Friend WithEvents lblMitNo_Title As System.Windows.Forms.Label
    Friend WithEvents txtMitNo As Ctl_GcColorText
    Friend WithEvents lblToksk_Title As System.Windows.Forms.Label
    Friend WithEvents lblZeiKbn_Title As System.Windows.Forms.Label
    Friend WithEvents grpHd As GroupBox
    Friend WithEvents pnlHd As Panel
    Friend WithEvents lblDenYmd_Title As Label
    Friend WithEvents txtDenYmd As Ctl_GcColorDate
    Friend WithEvents pnlHdLine_2 As Panel
    Friend WithEvents lblTanRm As Label
    Friend WithEvents lblTanto_Title As Label
    Friend WithEvents txtTokskCd As Ctl_GcColorText
    Friend WithEvents txtTanCd As Ctl_GcColorText
    Friend WithEvents lblJigyouRm As Label
    Friend WithEvents lblJigyou_Title As Label
    Friend WithEvents pnlHdLine_3 As Panel
    Friend WithEvents txtNounyuCd As Ctl_GcColorText
    Friend WithEvents lblNounyu_Title As Label
    Friend WithEvents pnlHdLine_4 As Panel
    Friend WithEvents txtNounyuNm1 As Ctl_GcColorText
    Friend WithEvents txtAdr2 As Ctl_GcColorText
    Friend WithEvents txtAdr1 As Ctl_GcColorText
    Friend WithEvents lblAdr_Title As Label
    Friend WithEvents txtNounyuNm2 As Ctl_GcColorText
    Friend WithEvents txtPostNo As Ctl_GcColorText
    Friend WithEvents txtTelNo As Ctl_GcColorText
    Friend WithEvents lblTelFaxNo_Title As Label
    Friend WithEvents lblTekiyou_Title As Label
    Friend WithEvents txtTekiCd As Ctl_GcColorText
End Class
