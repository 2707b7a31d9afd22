Partial Class StocktakeEntryForm
    Inherits FRM_COM01_001

    Friend WithEvents Ani_ProgressRev1 As MiteRio.Ani_ProgressRev
    Friend WithEvents grpKey As System.Windows.Forms.GroupBox
    Friend WithEvents pnlKey As System.Windows.Forms.Panel
    Friend WithEvents lblSouko_Title As System.Windows.Forms.Label
    Friend WithEvents grpHd As System.Windows.Forms.GroupBox
    Friend WithEvents _headerPanel As System.Windows.Forms.Panel
    Friend WithEvents pnlHdLine_1 As System.Windows.Forms.Panel
    Friend WithEvents lblTanRm As System.Windows.Forms.Label
    Friend WithEvents lblTanto_Title As System.Windows.Forms.Label
    Friend WithEvents txtTanCd As MiteRio.Ctl_GcColorText
    Friend WithEvents _businessNameLabel As System.Windows.Forms.Label
    Friend WithEvents lblJigyou_Title As System.Windows.Forms.Label
    Friend WithEvents pnlHdLine_2 As System.Windows.Forms.Panel
    Friend WithEvents lblTekiyou_Title As System.Windows.Forms.Label
    Friend WithEvents txtTekiCd As MiteRio.Ctl_GcColorText
    Friend WithEvents txtTekiNm1 As MiteRio.Ctl_GcColorText
    Friend WithEvents txtTekiNm2 As MiteRio.Ctl_GcColorText
    Friend WithEvents pnlSetumei As System.Windows.Forms.Panel
    Friend WithEvents lblSetumei As System.Windows.Forms.Label
    Friend WithEvents grpBd As System.Windows.Forms.GroupBox
    Friend WithEvents bgwKousin As System.ComponentModel.BackgroundWorker
    Friend WithEvents mnuSpd As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuHint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _gridPanel As System.Windows.Forms.Panel
    Friend WithEvents txtEditorStr_Cd As MiteRio.Ctl_GcColorText
    Friend WithEvents cboEditor_Tani As MiteRio.Ctl_GcColorCombo
    Friend WithEvents cboEditor_Hinsyu As MiteRio.Ctl_GcColorCombo
    Friend WithEvents cboEditor_Denku As MiteRio.Ctl_GcColorCombo
    Friend WithEvents txtEditorYmd As MiteRio.Ctl_GcColorDate
    Friend WithEvents txtEditorNum As MiteRio.Ctl_GcColorNum
    Friend WithEvents txtEditorStr_Nm As MiteRio.Ctl_GcColorText
    Friend WithEvents Spread As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spd1_Main As FarPoint.Win.Spread.SheetView
    Friend WithEvents bgwKick As System.ComponentModel.BackgroundWorker
    Friend WithEvents lblSoukoRm As System.Windows.Forms.Label
End Class
