Imports GrapeCity.Win.Editors
Partial Class PublicationSettingsForm
    Inherits FRM_COM01_001

    Friend WithEvents pnlItiranBd As Panel
    Friend WithEvents ImeComp As GcIme
    Friend WithEvents spdMain As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spdMain_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents lblSetumei As Label
    Friend WithEvents bgWorkerKousin As System.ComponentModel.BackgroundWorker
    Friend WithEvents pnlSetumei As System.Windows.Forms.Panel
    Friend WithEvents Ani_ProgressRev1 As Ani_ProgressRev
    Friend WithEvents bgWorkerHyoji As System.ComponentModel.BackgroundWorker
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents pnlKensaku As System.Windows.Forms.Panel
    Friend WithEvents pnlItiranJoken As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents radStatus_All As Ctl_ColorRadio
    Friend WithEvents radStatus_Yuko As Ctl_ColorRadio
    Friend WithEvents radStatus_Muko As Ctl_ColorRadio
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents PageNameText As Ctl_GcColorText
    Friend WithEvents txtFileNm As Ctl_GcColorText
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents radKokaiKbn_All As Ctl_ColorRadio
    Friend WithEvents KokaiKbnPublicRadio As Ctl_ColorRadio
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtTorihikiskNm As Ctl_GcColorText
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label68 As System.Windows.Forms.Label
    Friend WithEvents txtTorihikiYmd_To As Ctl_GcColorDate
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtTorihikiYmd_Fr As Ctl_GcColorDate
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtHakkoYmd_To As Ctl_GcColorDate
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtHakkoYmd_Fr As Ctl_GcColorDate
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents KokaiKbnPrivateRadio As Ctl_ColorRadio
    Friend WithEvents GroupBox1 As Windows.Forms.GroupBox
    Friend WithEvents pnlItiranHd As Panel
    Friend WithEvents txtTokskCd As Ctl_GcCdBox
    Friend WithEvents lblTokskRm As Label
    Friend WithEvents Panel2 As Windows.Forms.Panel
    Friend WithEvents radTorihikiKbn_All As Ctl_ColorRadio
    Friend WithEvents radTorihikiKbn_tk As Ctl_ColorRadio
    Friend WithEvents radTorihikiKbn_in As Ctl_ColorRadio
    Friend WithEvents Label1 As Label
    Friend WithEvents Label11 As Label
End Class
