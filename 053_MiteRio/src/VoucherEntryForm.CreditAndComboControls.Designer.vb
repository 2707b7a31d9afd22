Partial Class VoucherEntryForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents txtBangou As Ctl_GcColorText
    Friend WithEvents DescriptionText As Ctl_GcColorText
    Friend WithEvents txtKariZei As Ctl_GcColorText
    Friend WithEvents txtKariGak As Ctl_GcColorText
    Friend WithEvents txtMemo As Ctl_GcColorText
    Friend WithEvents txtKasiZei As Ctl_GcColorText
    Friend WithEvents txtKasiGak As Ctl_GcColorText
    Friend WithEvents txtKasiZeiKbn As Ctl_GcColorText
    Friend WithEvents txtKasiBmn As Ctl_GcColorText
    Friend WithEvents chkKasiBmnFl As Ctl_ColorCheck
    Friend WithEvents CreditAuxiliaryText As Ctl_GcColorText
    Friend WithEvents chkKasiHjoFl As Ctl_ColorCheck
    Friend WithEvents CreditAccountCode As Ctl_GcColorText
    Friend WithEvents Label21 As Label
    Friend WithEvents Label22 As Label
    Friend WithEvents Label23 As Label
    Friend WithEvents Label24 As Label
    Friend WithEvents lblKasiHjo_Title As Label
    Friend WithEvents Label26 As Label
    Friend WithEvents txtKijitu As Ctl_GcColorText
    Friend WithEvents Label27 As Label
    Friend WithEvents cboToriType As Ctl_GcColorCombo
    Friend WithEvents Label28 As Label
    Friend WithEvents cboFusen1 As Ctl_GcColorCombo
    Friend WithEvents cboSeiseimoto As Ctl_GcColorCombo
    Friend WithEvents Label29 As Label
    Friend WithEvents cboTyousei As Ctl_GcColorCombo
    Friend WithEvents Label31 As Label
    Friend WithEvents cboFusen2 As Ctl_GcColorCombo
    Friend WithEvents Label30 As Label
    Friend WithEvents pnlSetumei As Panel
    Friend WithEvents lblSetumei As Label
    Friend WithEvents lblKasiBunKmk_SubTitle2 As Label
    Friend WithEvents lblKasiBunKmk_SubTitle1 As Label
    Friend WithEvents lblKariBunKmk_SubTitle2 As Label
End Class
