Partial Class FRM_F92_001
    Inherits MiteRio.FRM_COM01_001


    Friend WithEvents pnlItiranBd As System.Windows.Forms.Panel
    Friend WithEvents ImeComp As GrapeCity.Win.Editors.GcIme
    Friend WithEvents spdMaster As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spdMaster_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents txtItiranTokskRm As MiteRio.Ctl_GcColorText
    Friend WithEvents lblSetumei As System.Windows.Forms.Label
    Friend WithEvents bgWorkerKousin As System.ComponentModel.BackgroundWorker
    Friend WithEvents txtItiranMailAddress As MiteRio.Ctl_GcColorText
    Friend WithEvents pnlSetumei As System.Windows.Forms.Panel
    Friend WithEvents cboItiranCombo As MiteRio.Ctl_GcColorCombo
    Friend WithEvents Ani_ProgressRev1 As MiteRio.Ani_ProgressRev
    Friend WithEvents bgWorkerHyoji As System.ComponentModel.BackgroundWorker
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents pnlKensaku As System.Windows.Forms.Panel
    Friend WithEvents pnlItiranJoken As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents radRiyoKbn_All As MiteRio.Ctl_ColorRadio
    Friend WithEvents radRiyoKbn_Riyo As MiteRio.Ctl_ColorRadio
    Friend WithEvents radRiyoKbn_Teisi As MiteRio.Ctl_ColorRadio
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtAccountNm As MiteRio.Ctl_GcColorText
    Friend WithEvents txtTokskRm As MiteRio.Ctl_GcColorText
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents radRenkeiKbn_All As MiteRio.Ctl_ColorRadio
    Friend WithEvents radRenkeiKbn_Mi As MiteRio.Ctl_ColorRadio
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtTokskNm As MiteRio.Ctl_GcColorText
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label68 As System.Windows.Forms.Label
    Friend WithEvents txtRenkeiYmd_To As MiteRio.Ctl_GcColorDate
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtRenkeiYmd_Fr As MiteRio.Ctl_GcColorDate
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtTrkYmd_To As MiteRio.Ctl_GcColorDate
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtTrkYmd_Fr As MiteRio.Ctl_GcColorDate
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtMailAddress_Main As MiteRio.Ctl_GcColorText

End Class
