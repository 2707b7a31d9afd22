Partial Class FRM_M42_001
    Inherits MiteRio.FRM_COM01_001

    Friend WithEvents bgWorkerHyoji As ComponentModel.BackgroundWorker
    Friend WithEvents cboItiranKeisyoNm As Ctl_GcColorCombo
    Friend WithEvents cboKeisyoNm As Ctl_GcColorCombo
    Friend WithEvents Label77 As Label
    Friend WithEvents txtItiranYayoiHjo As Ctl_GcColorText
    Friend WithEvents lblBugyoTorisk As Label
    Friend WithEvents txtBugyoTorisk As Ctl_GcColorText
    Friend WithEvents txtItiranBugyoTorisk As Ctl_GcColorText
    Friend WithEvents txtKaisyuCd3 As Ctl_GcCdBox
    Friend WithEvents txtKaisyuCd2 As Ctl_GcCdBox
    Friend WithEvents txtKaisyuCd1 As Ctl_GcCdBox
    Friend WithEvents Label47 As Label
    Friend WithEvents Label46 As Label
    Friend WithEvents btnYoteiKakunin As Button
    Friend WithEvents Label80 As Label
    Friend WithEvents txtSousaiTokskCd As Ctl_GcCdBox
    Friend WithEvents lblSousaiTokskRm As Label
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents chkOyaFl As Ctl_ColorCheck
    Friend WithEvents txtKaisyuCdTudo As Ctl_GcCdBox
    Friend WithEvents lblKaisyuTudo As Label
    Friend WithEvents lblDaijinHjo As Label
    Friend WithEvents txtDaijinHjo As Ctl_GcColorText
    Friend WithEvents txtItiranDaijinHjo As Ctl_GcColorText
    Friend WithEvents Label31 As Label
    Friend WithEvents txtGotantou As Ctl_GcColorText
    Friend WithEvents txtAdr3 As Ctl_GcColorText
    Friend WithEvents txtAdr4 As Ctl_GcColorText
    Friend WithEvents pnlGaikoku As Panel
    Friend WithEvents radGaikoku_No As Ctl_ColorRadio
    Friend WithEvents radGaikoku_Yes As Ctl_ColorRadio
    Friend WithEvents lblTukaCd_Title As Label
    Friend WithEvents lblGaikoku_Title As Label
    Friend WithEvents txtTukaCd As Ctl_GcCdBox
    Friend WithEvents txtSirskBnrCd5 As Ctl_GcCdBox
    Friend WithEvents lblSirskBnrNm5 As Label
    Friend WithEvents txtSirskBnrCd4 As Ctl_GcCdBox
    Friend WithEvents lblSirskBnrNm4 As Label
End Class
