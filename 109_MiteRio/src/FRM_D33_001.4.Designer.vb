Partial Class FRM_D33_001
    Inherits FRM_COM01_001

    Friend WithEvents radSyokeihi_1 As Ctl_ColorRadio
    Friend WithEvents radKanzei_1 As Ctl_ColorRadio
    Friend WithEvents txtHinCd_8 As Ctl_GcCdBox
    Friend WithEvents txtHinCd_7 As Ctl_GcCdBox
    Friend WithEvents txtKikaku_8 As Ctl_GcColorText
    Friend WithEvents txtHinCd_6 As Ctl_GcCdBox
    Friend WithEvents txtKikaku_7 As Ctl_GcColorText
    Friend WithEvents txtHinCd_5 As Ctl_GcCdBox
    Friend WithEvents txtKikaku_6 As Ctl_GcColorText
    Friend WithEvents txtHinCd_4 As Ctl_GcCdBox
    Friend WithEvents txtKikaku_5 As Ctl_GcColorText
    Friend WithEvents txtHinCd_3 As Ctl_GcCdBox
    Friend WithEvents txtHinNm1_8 As Ctl_GcColorText
    Friend WithEvents txtKikaku_4 As Ctl_GcColorText
    Friend WithEvents txtHinNm1_7 As Ctl_GcColorText
    Friend WithEvents txtHinCd_2 As Ctl_GcCdBox
    Friend WithEvents txtHinNm1_6 As Ctl_GcColorText
    Friend WithEvents txtKikaku_3 As Ctl_GcColorText
    Friend WithEvents txtHinNm1_5 As Ctl_GcColorText
    Friend WithEvents txtKin_8 As Ctl_GcColorNum
End Class
