Partial Class FRM_M24_001
    Inherits FRM_COM01_001

    Friend WithEvents spdMaster_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents spdMaster As FarPoint.Win.Spread.FpSpread
    Friend WithEvents txtItiranNm As Ctl_GcColorText
    Friend WithEvents txtItiranCd As Ctl_GcColorText
    Friend WithEvents bgWorkerKousin As System.ComponentModel.BackgroundWorker
    Friend WithEvents pnlSetumei As System.Windows.Forms.Panel
    Friend WithEvents lblSetumei As System.Windows.Forms.Label
    Friend WithEvents cboItiranCombo As Ctl_GcColorCombo
    Friend WithEvents txtItiranKozaNo As Ctl_GcColorText
    Friend WithEvents txtItiranSitenCd As Ctl_GcColorText
    Friend WithEvents txtItiranBankCd As Ctl_GcColorText
    Friend WithEvents txtItiranKanameigi As Ctl_GcColorText
    Friend WithEvents txtItiranSitenKm As Ctl_GcColorText
    Friend WithEvents txtItiranYayoiHjo As Ctl_GcColorText
    Friend WithEvents txtItiranBankKm As Ctl_GcColorText
    Friend WithEvents Ani_ProgressRev1 As Ani_ProgressRev
    Friend WithEvents bgWorkerHyoji As System.ComponentModel.BackgroundWorker
    Friend WithEvents txtDummy As Ctl_GcColorText
    Friend WithEvents txtItiranBugyoHjo As Ctl_GcColorText
    Friend WithEvents txtItiranBugyoHjo_i As Ctl_GcColorText
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents txtItiranDaijinHjo As Ctl_GcColorText
    Friend WithEvents txtItiranHikiFileNm As Ctl_GcColorText
    Friend WithEvents txtItiranItakuNm As Ctl_GcColorText
    Friend WithEvents txtItiranItakuCd As Ctl_GcColorText
    Friend WithEvents Panel1 As Panel
    Friend WithEvents btnSearch As Button
    Friend WithEvents txtSearch_KozaKm As Ctl_GcColorText
    Friend WithEvents txtSearch_SitenKm As Ctl_GcColorText
    Friend WithEvents txtSearch_BankKm As Ctl_GcColorText
    Friend WithEvents txtSearch_KozaNo As Ctl_GcColorText
    Friend WithEvents txtSearch_SitenCd As Ctl_GcColorText
    Friend WithEvents txtSearch_BankCd As Ctl_GcColorText
    Friend WithEvents Label9 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents lblKozaNm As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents txtItiranFbIraiCd As Ctl_GcColorText
End Class
