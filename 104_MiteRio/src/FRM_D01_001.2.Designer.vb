Partial Class FRM_D01_001
    Inherits MiteRio.FRM_COM01_001

    Friend WithEvents txtTekiNm1 As Ctl_GcColorText
    Friend WithEvents txtTekiNm2 As Ctl_GcColorText
    Friend WithEvents btnMemo As System.Windows.Forms.Button
    Friend WithEvents pnlSetumei As System.Windows.Forms.Panel
    Friend WithEvents lblSetumei As System.Windows.Forms.Label
    Friend WithEvents grpBd As System.Windows.Forms.GroupBox
    Friend WithEvents pnlBd_Total As System.Windows.Forms.Panel
    Friend WithEvents lblArariRitu As System.Windows.Forms.Label
    Friend WithEvents lblArariRitu_Title As System.Windows.Forms.Label
    Friend WithEvents lblArariGak As System.Windows.Forms.Label
    Friend WithEvents lblArariGak_Title As System.Windows.Forms.Label
    Friend WithEvents lblInpKinSum As System.Windows.Forms.Label
    Friend WithEvents lblInpKinSum_Title As System.Windows.Forms.Label
    Friend WithEvents lblZeiSum_Title As System.Windows.Forms.Label
    Friend WithEvents txtZeiSum As Ctl_GcColorNum
    Friend WithEvents lblGokeiKin As System.Windows.Forms.Label
    Friend WithEvents lblGokeiKin_Title As System.Windows.Forms.Label
    Friend WithEvents bgwKousin As System.ComponentModel.BackgroundWorker
    Friend WithEvents lblKenmei_Title As System.Windows.Forms.Label
    Friend WithEvents txtKenmei As Ctl_GcColorText
    Friend WithEvents lblMode As System.Windows.Forms.Label
    Friend WithEvents pnlMitState As System.Windows.Forms.Panel
    Friend WithEvents radMitState_Sit As Ctl_ColorRadio
    Friend WithEvents radMitState_Mit As Ctl_ColorRadio
    Friend WithEvents lblMitState_Title As System.Windows.Forms.Label
    Friend WithEvents mnuSpd As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuRowIns As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRowUp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRowDown As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents pnlBd_Spd As System.Windows.Forms.Panel
    Friend WithEvents txtEditorStr_Cd As Ctl_GcColorText
    Friend WithEvents cboEditor_Tani As Ctl_GcColorCombo
    Friend WithEvents cboEditor_Hinsyu As Ctl_GcColorCombo
    Friend WithEvents cboEditor_Denku As Ctl_GcColorCombo
    Friend WithEvents txtEditorYmd As Ctl_GcColorDate
End Class
