Partial Class TaxRateRegistrationForm
    Inherits FRM_COM01_001

    Friend WithEvents Ani_ProgressRev1 As Ani_ProgressRev
    Friend WithEvents grpKey As System.Windows.Forms.GroupBox
    Friend WithEvents pnlKey As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents grpHd As System.Windows.Forms.GroupBox
    Friend WithEvents pnlHd As System.Windows.Forms.Panel
    Friend WithEvents pnlSetumei As System.Windows.Forms.Panel
    Friend WithEvents lblSetumei As System.Windows.Forms.Label
    Friend WithEvents grpBd As System.Windows.Forms.GroupBox
    Friend WithEvents bgwKousin As System.ComponentModel.BackgroundWorker
    Friend WithEvents pnlBd_Spd As System.Windows.Forms.Panel
    Friend WithEvents txtEditorStr_Cd As Ctl_GcColorText
    Friend WithEvents txtEditorYmd As Ctl_GcColorDate
    Friend WithEvents txtEditorNum As Ctl_GcColorNum
    Friend WithEvents txtEditorStr_Nm As Ctl_GcColorText
    Friend WithEvents MainSpread As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spd1_Main As FarPoint.Win.Spread.SheetView
    Friend WithEvents KazeiCombo As Ctl_GcColorCombo
    Friend WithEvents cboZeibun As Ctl_GcColorCombo
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents KazeiShortNameText As Ctl_GcColorText
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtKazeiNm As Ctl_GcColorText
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents PaymentKindCombo As Ctl_GcColorCombo
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtBikou As Ctl_GcColorText
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents btnKazeiDel As System.Windows.Forms.Button
    Friend WithEvents btnKazeiAdd As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents MinisterTaxKindText As Ctl_GcColorText
    Friend WithEvents CommissionerTaxKindText As Ctl_GcColorText
    Friend WithEvents lblTitle_DaijinZeikbn As System.Windows.Forms.Label
    Friend WithEvents lblTitle_BugyoIZeikbn As System.Windows.Forms.Label
End Class
