Partial Class FRM_D33_001
    Inherits FRM_COM01_001

    Friend WithEvents Ani_ProgressRev1 As Ani_ProgressRev
    Friend WithEvents grpKey As System.Windows.Forms.GroupBox
    Friend WithEvents pnlKey As System.Windows.Forms.Panel
    Friend WithEvents lblDenNo_Title As System.Windows.Forms.Label
    Friend WithEvents txtDenNo As Ctl_GcColorText
    Friend WithEvents lblSirsk_Title As System.Windows.Forms.Label
    Friend WithEvents lblZeiKbn_Title As System.Windows.Forms.Label
    Friend WithEvents grpHd As System.Windows.Forms.GroupBox
    Friend WithEvents pnlHd As System.Windows.Forms.Panel
    Friend WithEvents pnlHdLine_1 As System.Windows.Forms.Panel
    Friend WithEvents lblDenYmd_Title As System.Windows.Forms.Label
    Friend WithEvents txtDenYmd As Ctl_GcColorDate
    Friend WithEvents txtSimeYmd As Ctl_GcColorDate
    Friend WithEvents lblSimeYmd_Title As System.Windows.Forms.Label
    Friend WithEvents pnlHdLine_2 As System.Windows.Forms.Panel
    Friend WithEvents lblTanRm As System.Windows.Forms.Label
    Friend WithEvents lblTanto_Title As System.Windows.Forms.Label
    Friend WithEvents txtSirskCd As Ctl_GcColorText
    Friend WithEvents txtTanCd As Ctl_GcColorText
    Friend WithEvents lblJigyouRm As System.Windows.Forms.Label
    Friend WithEvents lblJigyou_Title As System.Windows.Forms.Label
    Friend WithEvents pnlHdLine_3 As System.Windows.Forms.Panel
    Friend WithEvents lblTekiyou_Title As System.Windows.Forms.Label
    Friend WithEvents txtTekiCd As Ctl_GcColorText
    Friend WithEvents txtTekiNm1 As Ctl_GcColorText
    Friend WithEvents txtTekiNm2 As Ctl_GcColorText
    Friend WithEvents btnMemo As System.Windows.Forms.Button
    Friend WithEvents pnlSetumei As System.Windows.Forms.Panel
    Friend WithEvents lblSetumei As System.Windows.Forms.Label
    Friend WithEvents grpBd As System.Windows.Forms.GroupBox
    Friend WithEvents pnlBd_Total As System.Windows.Forms.Panel
    Friend WithEvents lblHaifuGap_Kanzei As System.Windows.Forms.Label
    Friend WithEvents lblHaifuGokei_Title As System.Windows.Forms.Label
    Friend WithEvents lblHaifuGokei_Kanzei As System.Windows.Forms.Label
    Friend WithEvents lblHaifuGap_Title As System.Windows.Forms.Label
    Friend WithEvents bgwKousin As System.ComponentModel.BackgroundWorker
    Friend WithEvents lblMode As System.Windows.Forms.Label
    Friend WithEvents pnlBd_Spd As System.Windows.Forms.Panel
    Friend WithEvents txtEditorNum As Ctl_GcColorNum
End Class
