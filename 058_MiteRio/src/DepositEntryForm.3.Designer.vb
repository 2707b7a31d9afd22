Partial Class DepositEntryForm
    Inherits FRM_COM01_001

    Friend WithEvents txtEditorNum As Ctl_GcColorNum
    Friend WithEvents txtEditorStr_Nm As Ctl_GcColorText
    Friend WithEvents DetailSheet As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spd1_Main As FarPoint.Win.Spread.SheetView
    Friend WithEvents bgwKick_WithWait As System.ComponentModel.BackgroundWorker
    Friend WithEvents lblTougetuKaisyu As System.Windows.Forms.Label
    Friend WithEvents lblTougetuKaisyu_Title As System.Windows.Forms.Label
    Friend WithEvents lblKaisyuYotei As System.Windows.Forms.Label
    Friend WithEvents lblKaisyuYotei_Title As System.Windows.Forms.Label
    Friend WithEvents pnlHdLine_1 As System.Windows.Forms.Panel
    Friend WithEvents txtSimeYmd As Ctl_GcColorDate
    Friend WithEvents lblSimeYmd_Title As System.Windows.Forms.Label
    Friend WithEvents txtDenYmd As Ctl_GcColorDate
    Friend WithEvents lblDenYmd_Title As System.Windows.Forms.Label
    Friend WithEvents lblTesuuryoFl As System.Windows.Forms.Label
    Friend WithEvents lblTesuuryoFl_Title As System.Windows.Forms.Label
    Friend WithEvents cboEditor_Koza As Ctl_GcColorCombo
    Friend WithEvents btnYoteiItiran As System.Windows.Forms.Button
    Friend WithEvents DropDownButton5 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents DropDownButton7 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents DropDownButton6 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents DropDownButton4 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents DropDownButton3 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents DropDownButton2 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents DropDownButton1 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents DepositTypePanel As System.Windows.Forms.Panel
    Friend WithEvents radNyuDenSyuFl_MaeFuri As Ctl_ColorRadio
    Friend WithEvents DepositTypeReceipt As Ctl_ColorRadio
    Friend WithEvents radNyuDenSyuFl_Normal As Ctl_ColorRadio
    Friend WithEvents lblNyuDenSyuFl_Title As System.Windows.Forms.Label
    Friend WithEvents bgwKick_NoWait As System.ComponentModel.BackgroundWorker
    Friend WithEvents pnlHdLine_UriDen As System.Windows.Forms.Panel
    Friend WithEvents btnUriDenSelect As System.Windows.Forms.Button
    Friend WithEvents lblUriGokei_Yen_Title As System.Windows.Forms.Label
    Friend WithEvents lblUriGokei_Yen As System.Windows.Forms.Label
    Friend WithEvents lblRate_Tani As System.Windows.Forms.Label
    Friend WithEvents txtRate As Ctl_GcColorNum
    Friend WithEvents DropDownButton11 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents lblRate_Title As System.Windows.Forms.Label
    Friend WithEvents CurrencyLabel As System.Windows.Forms.Label

End Class
