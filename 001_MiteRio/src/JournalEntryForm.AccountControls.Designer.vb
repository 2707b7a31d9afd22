Partial Class JournalEntryForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblKariHjo_Title As System.Windows.Forms.Label
    Friend WithEvents DebitAccountCode As Ctl_GcColorText
    Friend WithEvents txtKariBunKmkCd1 As Ctl_GcColorText
    Friend WithEvents DebitSubAccountCode As Ctl_GcColorText
    Friend WithEvents txtKariBmnCd As Ctl_GcColorText
    Friend WithEvents txtKariBunKmkCd2 As Ctl_GcColorText
    Friend WithEvents txtKasiBmnCd As Ctl_GcColorText
    Friend WithEvents CreditBreakdownCode2Text As Ctl_GcColorText
    Friend WithEvents CreditBreakdownCode1Text As Ctl_GcColorText
    Friend WithEvents CreditSubAccountCode As Ctl_GcColorText
    Friend WithEvents CreditAccountCode As Ctl_GcColorText
    Friend WithEvents lblKasiBunKmk_SubTitle2 As System.Windows.Forms.Label
    Friend WithEvents lblKasiBunKmk_SubTitle1 As System.Windows.Forms.Label
    Friend WithEvents chkKasiBunFl As Ctl_ColorCheck
    Friend WithEvents chkKasiBmnFl As Ctl_ColorCheck
    Friend WithEvents chkKasiHjoFl As Ctl_ColorCheck
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents CreditBusinessCode As Ctl_GcColorText
    Friend WithEvents txtKasiZeiKbn As Ctl_GcColorText
    Friend WithEvents txtKasiGak As Ctl_GcColorText
    Friend WithEvents txtKariZeiKbn As Ctl_GcColorText
    Friend WithEvents txtKariGak As Ctl_GcColorText
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents txtDenpyoBmn As Ctl_GcColorText
    Friend WithEvents txtDensiBunsyo As Ctl_GcColorText
    Friend WithEvents Label27 As Label
End Class
