Partial Class ProductionInputForm
    Inherits FRM_COM01_001

    Friend WithEvents Ani_ProgressRev1 As Ani_ProgressRev
    Friend WithEvents grpKey As GroupBox
    Friend WithEvents pnlKey As Panel
    Friend WithEvents lblDenNo_Title As Label
    Friend WithEvents txtDenNo As Ctl_GcColorText
    Friend WithEvents lblKanseihin_Title As Label
    Friend WithEvents HeaderGroup As GroupBox
    Friend WithEvents HeaderPanel As Panel
    Friend WithEvents pnlHdLine_2 As Panel
    Friend WithEvents lblTanka_Title As Label
    Friend WithEvents KinLabel As Label
    Friend WithEvents lblKin_Title As Label
    Friend WithEvents pnlHdLine_1 As Panel
    Friend WithEvents lblTanRm As Label
    Friend WithEvents lblTanto_Title As Label
    Friend WithEvents txtKanseihinCd As Ctl_GcColorText
    Friend WithEvents txtTanCd As Ctl_GcColorText
    Friend WithEvents lblJigyouRm As Label
    Friend WithEvents lblJigyou_Title As Label
    Friend WithEvents pnlSetumei As Panel
    Friend WithEvents lblSetumei As Label
    Friend WithEvents BodyGroup As GroupBox
    Friend WithEvents pnlBd_Total As Panel
    Friend WithEvents bgwKousin As System.ComponentModel.BackgroundWorker
    Friend WithEvents lblMode As Label
    Friend WithEvents mnuSpd As ContextMenuStrip
    Friend WithEvents mnuRowIns As ToolStripMenuItem
    Friend WithEvents mnuRowUp As ToolStripMenuItem
    Friend WithEvents mnuRowDown As ToolStripMenuItem
    Friend WithEvents mnuHint As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents pnlBd_Spd As Panel
    Friend WithEvents lblLineNo As Label
    Friend WithEvents txtEditorStr_Cd As Ctl_GcColorText
    Friend WithEvents cboEditor_Tani As Ctl_GcColorCombo
    Friend WithEvents cboEditor_Hinsyu As Ctl_GcColorCombo
    Friend WithEvents cboEditor_Denku As Ctl_GcColorCombo
    Friend WithEvents txtEditorYmd As Ctl_GcColorDate
    Friend WithEvents txtEditorNum As Ctl_GcColorNum
End Class
