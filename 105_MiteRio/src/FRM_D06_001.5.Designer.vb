Partial Class FRM_D06_001
    Inherits FRM_COM01_001

    Friend WithEvents lblGotantou_Title As System.Windows.Forms.Label
    Friend WithEvents cboEditor_Bikou As MiteRio.Ctl_GcColorCombo
    Friend WithEvents txtTekiNm1 As MiteRio.Ctl_GcColorText
    Friend WithEvents cboEditor_TankaFl As MiteRio.Ctl_GcColorCombo
    Friend WithEvents txtNebiki As MiteRio.Ctl_GcColorNum
    Friend WithEvents DropDownButton2 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents lblNebiki_Title As System.Windows.Forms.Label
    Friend WithEvents lblZeiOffGokeiKin As System.Windows.Forms.Label
    Friend WithEvents lblZeiOffGokeiKin_Title As System.Windows.Forms.Label
    Friend WithEvents pnlSokuden As System.Windows.Forms.Panel
    Friend WithEvents chkSokuden_Jyu As MiteRio.Ctl_ColorCheck
    Friend WithEvents lblDenpyoInfo As System.Windows.Forms.Label
    Friend WithEvents lblMemo As System.Windows.Forms.Label
    Friend WithEvents txtTekiNm2 As MiteRio.Ctl_GcColorText
    Friend WithEvents lblDenpyoSyu As System.Windows.Forms.Label
    Friend WithEvents txtMitNo As MiteRio.Ctl_GcColorText
    Friend WithEvents DropDownButton11 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents lblMitNo_Title As System.Windows.Forms.Label
    Friend WithEvents cboEditor_Syukka As MiteRio.Ctl_GcColorCombo
    Friend WithEvents lblNounyuGotantou_Sama As System.Windows.Forms.Label
    Friend WithEvents txtAdr3 As MiteRio.Ctl_GcColorText
    Friend WithEvents txtNounyuGotantou As MiteRio.Ctl_GcColorText
    Friend WithEvents txtAdr4 As MiteRio.Ctl_GcColorText
    Friend WithEvents lblNounyuGotantou_Title As System.Windows.Forms.Label
    Friend WithEvents lblVessel As System.Windows.Forms.Label
    Friend WithEvents lblShipVia_Title As System.Windows.Forms.Label
    Friend WithEvents lblShipVia As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnVessel As System.Windows.Forms.Button
    Friend WithEvents lblTuka_Title As System.Windows.Forms.Label
    Friend WithEvents btnShipVia As System.Windows.Forms.Button
    Friend WithEvents cboVesselNameTitle As MiteRio.Ctl_GcColorCombo
    Friend WithEvents lblRate_Tani As System.Windows.Forms.Label
End Class
