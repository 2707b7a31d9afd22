Partial Class FRM_D01_001
    Inherits MiteRio.FRM_COM01_001

    Friend WithEvents txtEditorNum As Ctl_GcColorNum
    Friend WithEvents txtEditorStr_Nm As Ctl_GcColorText
    Friend WithEvents spd1 As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spd1_Main As FarPoint.Win.Spread.SheetView
    Friend WithEvents bgwKick_WithWait As System.ComponentModel.BackgroundWorker
    Friend WithEvents txtJyuKakudo As Ctl_GcColorText
    Friend WithEvents lblJyuKakudo_Title As Label
    Friend WithEvents lblJyuRelayFl As Label
    Friend WithEvents DropDownButton6 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents DropDownButton8 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents DropDownButton7 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents DropDownButton5 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents DropDownButton4 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents DropDownButton3 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents DropDownButton1 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents DropDownButton9 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents DropDownButton10 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents cboTaxProcFl As Ctl_GcColorCombo
    Friend WithEvents radMitState_Kari As Ctl_ColorRadio
    Friend WithEvents txtFaxNo As Ctl_GcColorText
    Friend WithEvents pnlHdLine_9 As Panel
    Friend WithEvents cboEditor_Kazei As Ctl_GcColorCombo
    Friend WithEvents txtTokskNm2 As Ctl_GcColorText
    Friend WithEvents txtTokskNm1 As Ctl_GcColorText
    Friend WithEvents bgwKick_NoWait As System.ComponentModel.BackgroundWorker
    Friend WithEvents pnlHdLine_8 As Panel
    Friend WithEvents txtYukoKigenNm As Ctl_GcColorText
    Friend WithEvents txtYukoKigenCd As Ctl_GcColorText
    Friend WithEvents DropDownButton16 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents lblYukoKigen_Title As Label
    Friend WithEvents txtTorihikiNm As Ctl_GcColorText
End Class
