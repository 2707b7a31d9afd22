Partial Class FRM_D81_001
    Inherits MiteRio.FRM_COM01_001

    Friend WithEvents txtEditorNum As Ctl_GcColorNum
    Friend WithEvents txtEditorStr_Nm As Ctl_GcColorText
    Friend WithEvents spd1 As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spd1_Main As FarPoint.Win.Spread.SheetView
    Friend WithEvents bgwKick_WithWait As System.ComponentModel.BackgroundWorker
    Friend WithEvents lblTougetuSiharai As System.Windows.Forms.Label
    Friend WithEvents lblTougetuSiharai_Title As System.Windows.Forms.Label
    Friend WithEvents lblSiharaiYotei As System.Windows.Forms.Label
    Friend WithEvents lblSiharaiYotei_Title As System.Windows.Forms.Label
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
    Friend WithEvents pnlShaDenSyuFl As System.Windows.Forms.Panel
    Friend WithEvents radShaDenSyuFl_MaeFuri As Ctl_ColorRadio
    Friend WithEvents radShaDenSyuFl_Maeuke As Ctl_ColorRadio
    Friend WithEvents radShaDenSyuFl_Normal As Ctl_ColorRadio
    Friend WithEvents lblShaDenSyuFl_Title As System.Windows.Forms.Label
    Friend WithEvents bgwKick_NoWait As System.ComponentModel.BackgroundWorker
    Friend WithEvents pnlHdLine_SirDen As System.Windows.Forms.Panel
    Friend WithEvents lblRate_Tani As System.Windows.Forms.Label
    Friend WithEvents txtRate As Ctl_GcColorNum
    Friend WithEvents DropDownButton11 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents lblRate_Title As System.Windows.Forms.Label
    Friend WithEvents lblTuka As System.Windows.Forms.Label
    Friend WithEvents lblTuka_Title As System.Windows.Forms.Label
    Friend WithEvents lblSirGokei_Gaika As System.Windows.Forms.Label
    Friend WithEvents lblSirGokei_Gaika_Title As System.Windows.Forms.Label
End Class
