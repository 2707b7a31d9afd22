Partial Class AccountDetailForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents chkKariBunFl As Ctl_ColorCheck
    Friend WithEvents lblKariHjo_Title As System.Windows.Forms.Label
    Friend WithEvents DebitAccountCodeText As Ctl_GcColorText
    Friend WithEvents txtKariBunKmkCd1 As Ctl_GcColorText
    Friend WithEvents txtKariBmnCd As Ctl_GcColorText
    Friend WithEvents txtKariBunKmkCd2 As Ctl_GcColorText
    Friend WithEvents txtKasiBmnCd As Ctl_GcColorText
    Friend WithEvents CreditSubAccountCode2Text As Ctl_GcColorText
    Friend WithEvents CreditSubAccountCode1Text As Ctl_GcColorText
    Friend WithEvents CreditAccountCodeText As Ctl_GcColorText
    Friend WithEvents lblKasiBunKmk_SubTitle2 As System.Windows.Forms.Label
    Friend WithEvents lblKasiBunKmk_SubTitle1 As System.Windows.Forms.Label
    Friend WithEvents chkKasiBunFl As Ctl_ColorCheck
    Friend WithEvents chkKasiBmnFl As Ctl_ColorCheck
    Friend WithEvents chkKasiHjoFl As Ctl_ColorCheck

    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents CreditBusinessText As Ctl_GcColorText
    Friend WithEvents txtKasiZeiKbn As Ctl_GcColorText
    Friend WithEvents txtKasiGak As Ctl_GcColorText
    Friend WithEvents txtKariZeiKbn As Ctl_GcColorText
    Friend WithEvents txtKariGak As Ctl_GcColorText
    Friend WithEvents txtBmnType As Ctl_GcColorText
    Friend WithEvents lblKasiTorisk_Title As System.Windows.Forms.Label
    Friend WithEvents cboKasiToriskKbn As Ctl_GcColorCombo
    Friend WithEvents lblKariTorisk_Title As System.Windows.Forms.Label
    Friend WithEvents cboFusenColor As Ctl_GcColorCombo
    Friend WithEvents Label25 As Label
End Class
