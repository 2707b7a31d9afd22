Partial Class FRM_D33_001
    Inherits FRM_COM01_001

    Friend WithEvents txtZei3 As Ctl_GcColorNum
    Friend WithEvents lblMemo As System.Windows.Forms.Label
    Friend WithEvents lblDenpyoInfo As System.Windows.Forms.Label
    Friend WithEvents txtHinCd_1 As Ctl_GcCdBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents pnlKbn_8 As System.Windows.Forms.Panel
    Friend WithEvents radSonota_8 As MiteRio.Ctl_ColorRadio
    Friend WithEvents radSyokeihi_8 As MiteRio.Ctl_ColorRadio
    Friend WithEvents radKanzei_8 As MiteRio.Ctl_ColorRadio
    Friend WithEvents pnlKbn_7 As System.Windows.Forms.Panel
    Friend WithEvents radSonota_7 As MiteRio.Ctl_ColorRadio
    Friend WithEvents radSyokeihi_7 As MiteRio.Ctl_ColorRadio
    Friend WithEvents radKanzei_7 As MiteRio.Ctl_ColorRadio
    Friend WithEvents pnlKbn_6 As System.Windows.Forms.Panel
    Friend WithEvents radSonota_6 As MiteRio.Ctl_ColorRadio
    Friend WithEvents radSyokeihi_6 As MiteRio.Ctl_ColorRadio
    Friend WithEvents radKanzei_6 As MiteRio.Ctl_ColorRadio
    Friend WithEvents pnlKbn_5 As System.Windows.Forms.Panel
    Friend WithEvents radSonota_5 As MiteRio.Ctl_ColorRadio
    Friend WithEvents radSyokeihi_5 As MiteRio.Ctl_ColorRadio
    Friend WithEvents radKanzei_5 As MiteRio.Ctl_ColorRadio
    Friend WithEvents pnlKbn_4 As System.Windows.Forms.Panel
    Friend WithEvents radSonota_4 As MiteRio.Ctl_ColorRadio
    Friend WithEvents radSyokeihi_4 As MiteRio.Ctl_ColorRadio
    Friend WithEvents radKanzei_4 As MiteRio.Ctl_ColorRadio
    Friend WithEvents pnlKbn_3 As System.Windows.Forms.Panel
    Friend WithEvents radSonota_3 As MiteRio.Ctl_ColorRadio
    Friend WithEvents radSyokeihi_3 As MiteRio.Ctl_ColorRadio
    Friend WithEvents radKanzei_3 As MiteRio.Ctl_ColorRadio
    Friend WithEvents pnlKbn_2 As System.Windows.Forms.Panel
    Friend WithEvents radSonota_2 As MiteRio.Ctl_ColorRadio
    Friend WithEvents radSyokeihi_2 As MiteRio.Ctl_ColorRadio
    Friend WithEvents radKanzei_2 As MiteRio.Ctl_ColorRadio
    Friend WithEvents pnlKbn_1 As System.Windows.Forms.Panel
    Friend WithEvents radSonota_1 As MiteRio.Ctl_ColorRadio

End Class
