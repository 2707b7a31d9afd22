Partial Class FRM_D31_001
    Inherits FRM_COM01_001

    Friend WithEvents txtTelNo As Ctl_GcColorText
    Friend WithEvents lblTelFaxNo_Title As Label
    Friend WithEvents pnlHdLine_5 As Panel
    Friend WithEvents txtTikuCd As Ctl_GcCdBox
    Friend WithEvents lblTiku_Title As Label
    Friend WithEvents lblTikuNm As Label
    Friend WithEvents pnlHdLine_6 As Panel
    Friend WithEvents lblTekiyou_Title As Label
    Friend WithEvents txtTekiCd As Ctl_GcColorText
    Friend WithEvents txtTekiNm1 As Ctl_GcColorText
    Friend WithEvents txtTekiNm2 As Ctl_GcColorText
    Friend WithEvents btnMemo As Button
    Friend WithEvents pnlSetumei As Panel
    Friend WithEvents lblSetumei As Label
    Friend WithEvents grpBd As GroupBox
    Friend WithEvents pnlBd_Total As Panel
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
End Class
