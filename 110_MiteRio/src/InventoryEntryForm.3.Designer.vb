Partial Class InventoryEntryForm
    Inherits FRM_COM01_001

    Friend WithEvents cboEditor_Denku As Ctl_GcColorCombo
    Friend WithEvents txtEditorYmd As Ctl_GcColorDate
    Friend WithEvents txtEditorNum As Ctl_GcColorNum
    Friend WithEvents txtEditorStr_Nm As Ctl_GcColorText
    Friend WithEvents MainSpread As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spd1_Main As FarPoint.Win.Spread.SheetView
    Friend WithEvents bgwKick_WithWait As System.ComponentModel.BackgroundWorker
    Friend WithEvents cboSyoriKbn As Ctl_GcColorCombo
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblNyuSoukoRm As System.Windows.Forms.Label
    Friend WithEvents lblNyuSouko_Title As System.Windows.Forms.Label
    Friend WithEvents lblSyuSoukoRm As System.Windows.Forms.Label
    Friend WithEvents lblSyuSouko_Title As System.Windows.Forms.Label
    Friend WithEvents txtNyuSoukoCd As Ctl_GcColorText
    Friend WithEvents txtSyuSoukoCd As Ctl_GcColorText
    Friend WithEvents StockMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DropDownButton1 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents DropDownButton7 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents DropDownButton9 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents DropDownButton8 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents DropDownButton6 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents DropDownButton5 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents DropDownButton3 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents DropDownButton2 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents bgwKick_NoWait As System.ComponentModel.BackgroundWorker
    Friend WithEvents txtIdoSoukoCd As Ctl_GcColorText
    Friend WithEvents DropDownButton4 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents lblIdoSoukoRm As System.Windows.Forms.Label
    Friend WithEvents lblIdoSouko_Title As System.Windows.Forms.Label
    Friend WithEvents txtInYmd As Ctl_GcColorDate
    Friend WithEvents lblInYmd_Title As System.Windows.Forms.Label

End Class
