Partial Class FRM_D11_001
    Inherits FRM_COM01_001

    Friend WithEvents cboEditor_Hinsyu As Ctl_GcColorCombo
    Friend WithEvents cboEditor_Denku As Ctl_GcColorCombo
    Friend WithEvents txtEditorYmd As Ctl_GcColorDate
    Friend WithEvents txtEditorNum As Ctl_GcColorNum
    Friend WithEvents txtEditorStr_Nm As Ctl_GcColorText
    Friend WithEvents spd1 As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spd1_Main As FarPoint.Win.Spread.SheetView
    Friend WithEvents bgwKick_WithWait As System.ComponentModel.BackgroundWorker
    Friend WithEvents chkKeijoFl As Ctl_ColorCheck
    Friend WithEvents DropDownButton7 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents DropDownButton9 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents DropDownButton8 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents DropDownButton6 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents DropDownButton5 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents DropDownButton4 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents DropDownButton3 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents DropDownButton1 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents DropDownButton10 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents pnlGenkakeFl As System.Windows.Forms.Panel
    Friend WithEvents radGenkakeFl_Mae As Ctl_ColorRadio
    Friend WithEvents radGenkakeFl_Cash As Ctl_ColorRadio
    Friend WithEvents radGenkakeFl_Kake As Ctl_ColorRadio
    Friend WithEvents lblGenkakeFl_Title As Label
    Friend WithEvents cboTaxProcFl As Ctl_GcColorCombo
    Friend WithEvents txtHaitYmd As Ctl_GcColorDate
    Friend WithEvents lblHaitYmd As Label
    Friend WithEvents txtFaxNo As Ctl_GcColorText
    Friend WithEvents pnlHdLine_8 As Panel
    Friend WithEvents txtTokskNm2 As Ctl_GcColorText
    Friend WithEvents txtTokskNm1 As Ctl_GcColorText
End Class
