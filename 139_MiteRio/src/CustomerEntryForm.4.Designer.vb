Partial Class CustomerEntryForm
    Inherits FRM_COM01_001

    Friend WithEvents radSearchKm As MiteRio.Ctl_ColorRadio
    Friend WithEvents radSearchCd As MiteRio.Ctl_ColorRadio
    Friend WithEvents radSearchNm As MiteRio.Ctl_ColorRadio
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents bgWorkerHyoji As System.ComponentModel.BackgroundWorker
    Friend WithEvents cboKeisyoNm As MiteRio.Ctl_GcColorCombo
    Friend WithEvents cboItiranKeisyoNm As MiteRio.Ctl_GcColorCombo
    Friend WithEvents lblCnter As Label
    Friend WithEvents cboChuketM As Ctl_GcColorCombo
    Friend WithEvents Label35 As Label
    Friend WithEvents Label37 As Label
    Friend WithEvents cboChuketD As Ctl_GcColorCombo
    Friend WithEvents cboHonketD As Ctl_GcColorCombo
    Friend WithEvents Label77 As Label
    Friend WithEvents Label78 As Label
    Friend WithEvents cboHonketM As Ctl_GcColorCombo
    Friend WithEvents Label79 As Label
    Friend WithEvents txtItiranYayoiHjo As Ctl_GcColorText
    Friend WithEvents txtBugyoTorisk As Ctl_GcColorText
    Friend WithEvents lblBugyoTorisk As Label
    Friend WithEvents txtItiranBugyoTorisk As Ctl_GcColorText
    Friend WithEvents txtKaisyuCd1 As Ctl_GcCdBox
    Friend WithEvents Label80 As Label
    Friend WithEvents txtSousaiSirskCd As Ctl_GcCdBox
    Friend WithEvents lblSousaiSirskRm As Label
    Friend WithEvents txtKaisyuCd3 As Ctl_GcCdBox
    Friend WithEvents txtKaisyuCd2 As Ctl_GcCdBox
    Friend WithEvents Label47 As Label
    Friend WithEvents Label46 As Label
    Friend WithEvents Label54 As Label
    Friend WithEvents Label48 As Label
    Friend WithEvents txtHonketKaisyuCd As Ctl_GcCdBox
    Friend WithEvents txtChuketKaisyuCd As Ctl_GcCdBox
    Friend WithEvents btnYoteiKakunin As Button
    Friend WithEvents txtYsn_t_gak As Ctl_GcColorNum
    Friend WithEvents txtYsn_r_gak As Ctl_GcColorNum
    Friend WithEvents Label31 As Label
End Class
