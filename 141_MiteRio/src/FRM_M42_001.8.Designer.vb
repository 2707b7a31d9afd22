Partial Class FRM_M42_001
    Inherits MiteRio.FRM_COM01_001

    Friend WithEvents txtYayoiHjo As Ctl_GcColorText
    Friend WithEvents Label73 As Label
    Friend WithEvents Label71 As Label
    Friend WithEvents cboTesuuryoFl As Ctl_GcColorCombo
    Friend WithEvents cboSimeYmd3 As Ctl_GcColorCombo
    Friend WithEvents cboSimeYmd2 As Ctl_GcColorCombo
    Friend WithEvents cboSimeYmd1 As Ctl_GcColorCombo
    Friend WithEvents Label45 As Label
    Friend WithEvents pnlSime As Panel
    Friend WithEvents cboTaxProcFl As Ctl_GcColorCombo
    Friend WithEvents cboGenkakeFl As Ctl_GcColorCombo
    Friend WithEvents cboTaxHsuFl As Ctl_GcColorCombo
    Friend WithEvents cboTkaSyurui As Ctl_GcColorCombo
    Friend WithEvents Label34 As Label
    Friend WithEvents Label38 As Label
    Friend WithEvents Label39 As Label
    Friend WithEvents Label40 As Label
    Friend WithEvents Label41 As Label
    Friend WithEvents Label20 As Label
    Friend WithEvents SpinButton2 As GrapeCity.Win.Editors.SpinButton
    Friend WithEvents txtTkaKakeRate As Ctl_GcColorNum
    Friend WithEvents Label49 As Label
    Friend WithEvents Label50 As Label
    Friend WithEvents Label51 As Label
    Friend WithEvents Label44 As Label
    Friend WithEvents cboChuPrnFl As Ctl_GcColorCombo
    Friend WithEvents Label65 As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents Label21 As Label
    Friend WithEvents cboKngHsuFl As Ctl_GcColorCombo
    Friend WithEvents Label29 As Label
    Friend WithEvents cboJigyou As Ctl_GcColorCombo
    Friend WithEvents cboItiranJigyou As Ctl_GcColorCombo
    Friend WithEvents Ani_ProgressRev1 As Ani_ProgressRev
    Friend WithEvents radSimeTuki As Ctl_ColorRadio
    Friend WithEvents radSimeSyu As Ctl_ColorRadio
    Friend WithEvents radSimeTudo As Ctl_ColorRadio
    Friend WithEvents txtKozaCd As Ctl_GcCdBox
    Friend WithEvents Label32 As Label
    Friend WithEvents lblKozaNm As Label
    Friend WithEvents radSearchCd As Ctl_ColorRadio
    Friend WithEvents radSearchNm As Ctl_ColorRadio
    Friend WithEvents radSearchKm As Ctl_ColorRadio
End Class
