Partial Class ProductionInputForm
    Inherits FRM_COM01_001

    Friend WithEvents txtEditorStr_Nm As MiteRio.Ctl_GcColorText
    Friend WithEvents bgwKick_WithWait As System.ComponentModel.BackgroundWorker
    Friend WithEvents DropDownButton6 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents DropDownButton7 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents DropDownButton3 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents DropDownButton1 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents DropDownButton10 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents bgwKick_NoWait As System.ComponentModel.BackgroundWorker
    Friend WithEvents lblKanseihinNm As System.Windows.Forms.Label
    Friend WithEvents txtDenYmd As Ctl_GcColorDate
    Friend WithEvents lblDenYmd_Title As Label
    Friend WithEvents txtEndYmd As Ctl_GcColorDate
    Friend WithEvents lblEndYmd_Title As Label
    Friend WithEvents txtStartYmd As Ctl_GcColorDate
    Friend WithEvents lblStartYmd_Title As Label
    Friend WithEvents txtSoukoRm As Ctl_GcColorText
    Friend WithEvents DropDownButton4 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents lblSouko_Title As Label
    Friend WithEvents txtSur As Ctl_GcColorNum
    Friend WithEvents lblSur_Title As Label
    Friend WithEvents txtMemo As Ctl_GcColorText
    Friend WithEvents Label1 As Label
    Friend WithEvents lblMemo_Title As Label
    Friend WithEvents lblBikou_Title As Label
    Friend WithEvents lblLotRenban As Label
    Friend WithEvents lblLotRenban_Title As Label
    Friend WithEvents lblLotNo_Title As Label
    Friend WithEvents txtLotNo As Ctl_GcColorText
    Friend WithEvents DropDownButton2 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents txtJur As Ctl_GcColorNum
End Class
