Partial Class FRM_D06_001
    Inherits FRM_COM01_001

    Friend WithEvents txtTikuCd As Ctl_GcCdBox
    Friend WithEvents lblTiku_Title As Label
    Friend WithEvents lblTikuNm As Label
    Friend WithEvents txtTokskTno As Ctl_GcColorText
    Friend WithEvents lblTokskTno_Title As Label
    Friend WithEvents pnlHdLine_9 As Panel
    Friend WithEvents pnlHdLine_6 As Panel
    Friend WithEvents lblTekiyou_Title As Label
    Friend WithEvents txtTekiCd As Ctl_GcColorText
    Friend WithEvents btnMemo As Button
    Friend WithEvents pnlSetumei As Panel
    Friend WithEvents lblSetumei As Label
    Friend WithEvents grpBd As GroupBox
    Friend WithEvents pnlBd_Total As Panel
    Friend WithEvents lblArariRitu As Label
    Friend WithEvents lblArariRitu_Title As Label
    Friend WithEvents lblArariGak As Label
    Friend WithEvents lblArariGak_Title As Label
    Friend WithEvents lblInpKinSum As Label
    Friend WithEvents lblInpKinSum_Title As Label
    Friend WithEvents lblZeiSum_Title As Label
    Friend WithEvents txtZeiSum As Ctl_GcColorNum
    Friend WithEvents lblGokeiKin As Label
    Friend WithEvents lblGokeiKin_Title As Label
    Friend WithEvents bgwKousin As System.ComponentModel.BackgroundWorker
    Friend WithEvents lblKenmei_Title As Label
    Friend WithEvents txtKenmei As Ctl_GcColorText
    Friend WithEvents lblMode As Label
    Friend WithEvents mnuSpd As ContextMenuStrip
    Friend WithEvents mnuRowIns As ToolStripMenuItem
    Friend WithEvents mnuRowUp As ToolStripMenuItem
    Friend WithEvents mnuRowDown As ToolStripMenuItem
    Friend WithEvents mnuHint As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents pnlBd_Spd As Panel
    Friend WithEvents txtEditorStr_Cd As Ctl_GcColorText
    Friend WithEvents cboEditor_Tani As Ctl_GcColorCombo
    Friend WithEvents cboEditor_Hinsyu As Ctl_GcColorCombo
    Friend WithEvents cboEditor_Denku As Ctl_GcColorCombo
End Class
