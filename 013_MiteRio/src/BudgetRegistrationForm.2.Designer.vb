Partial Class BudgetRegistrationForm
    Inherits FRM_COM01_001

    Friend WithEvents pnlItiran As System.Windows.Forms.Panel
    Friend WithEvents spdMaster As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spdMaster_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents pnlItiranHead As System.Windows.Forms.Panel
    Friend WithEvents lblTaisyoNm As System.Windows.Forms.Label
    Friend WithEvents btnKakutei As System.Windows.Forms.Button
    Friend WithEvents bgWorkerKousin As System.ComponentModel.BackgroundWorker
    Friend WithEvents DropDownButton2 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents txtItiranNum As Ctl_GcColorNum
    Friend WithEvents Ani_ProgressRev1 As MiteRio.Ani_ProgressRev
    Friend WithEvents bgWorkerHyoji As System.ComponentModel.BackgroundWorker
    Friend WithEvents txtTaisyoCdTo As Ctl_GcCdBox
    Friend WithEvents txtTaisyoCdFr As MiteRio.Ctl_GcCdBox
    Friend WithEvents lblTaisyoRmFr As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblTaisyoRmTo As System.Windows.Forms.Label
    Friend WithEvents txtDummy As Ctl_GcColorText
    Friend WithEvents lblSetumei As System.Windows.Forms.Label
    Friend WithEvents pnlBack As System.Windows.Forms.Panel
    Friend WithEvents DropDownButton1 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents cboSetlYmd As Ctl_GcColorCombo
    Friend WithEvents pnlTaisyo As System.Windows.Forms.Panel
    Friend WithEvents radYosanToksk As Ctl_ColorRadio
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents radYosanTanto As Ctl_ColorRadio
    Friend WithEvents radYosanHin As Ctl_ColorRadio
    Friend WithEvents chkJogaiAllZero As Ctl_ColorCheck
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chkSiyoOn As Ctl_ColorCheck
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblCurrentName As System.Windows.Forms.Label
    Friend WithEvents btnZenCopy As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents pnlUriAra As System.Windows.Forms.Panel
    Friend WithEvents radAra As Ctl_ColorRadio
    Friend WithEvents radUri As Ctl_ColorRadio
    Friend WithEvents XlsxReport1 As AdvanceSoftware.VBReport.CellReport
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents cboJigyo As Ctl_GcColorCombo
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cboJigyo_Yosan As Ctl_GcColorCombo
    Friend WithEvents lblTitle_Jigyo_Yosan As System.Windows.Forms.Label
End Class
