Partial Class FRM_D01_001
    Inherits MiteRio.FRM_COM01_001

    Friend WithEvents txtTorihikiCd As MiteRio.Ctl_GcColorText
    Friend WithEvents DropDownButton15 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents lblTorihiki_Title As Label
    Friend WithEvents txtNounyuBasyoNm As MiteRio.Ctl_GcColorText
    Friend WithEvents txtNounyuBasyoCd As MiteRio.Ctl_GcColorText
    Friend WithEvents DropDownButton14 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents lblNounyuBasyo_Title As Label
    Friend WithEvents txtNounyuKigenNm As MiteRio.Ctl_GcColorText
    Friend WithEvents txtNounyuKigenCd As MiteRio.Ctl_GcColorText
    Friend WithEvents DropDownButton13 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents lblNounyuKigen_Title As Label
    Friend WithEvents btnEditor As Button
    Friend WithEvents lblGotantou_Sama As Label
    Friend WithEvents txtGotantou As MiteRio.Ctl_GcColorText
    Friend WithEvents lblGotantou_Title As Label
    Friend WithEvents pnlHdLine_5 As Panel
    Friend WithEvents pnlHdLine_6 As Panel
    Friend WithEvents lblGotantou_In_KeyPanel As Label
    Friend WithEvents lblBusyoNm_In_KeyPanel As Label
    Friend WithEvents mnuMultiRowIns As ToolStripMenuItem
    Friend WithEvents mnuAllRowDel As ToolStripMenuItem
    Friend WithEvents pnlSokuden As Panel
    Friend WithEvents chkSokuden_Mit As MiteRio.Ctl_ColorCheck
    Friend WithEvents mnuAnotherDenMeisaiCopy As ToolStripMenuItem
    Friend WithEvents pnlHdLine_11 As Panel
    Friend WithEvents pnlHdLine_10 As Panel
    Friend WithEvents lblDenpyoInfo As Label
    Friend WithEvents lblMemo As Label
    Friend WithEvents lblZeiOffGokeiKin As Label
    Friend WithEvents lblZeiOffGokeiKin_Title As Label
    Friend WithEvents txtNebiki As MiteRio.Ctl_GcColorNum
    Friend WithEvents DropDownButton2 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents lblNebiki_Title As Label
    Friend WithEvents cboEditor_Bikou As MiteRio.Ctl_GcColorCombo
    Friend WithEvents lblTikuNm As Label
    Friend WithEvents txtTikuCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents lblTiku_Title As Label
    Friend WithEvents lblVessel As Label
    Friend WithEvents lblShipVia_Title As Label
    Friend WithEvents lblShipVia As Label
End Class
