Partial Class ProductMasterForm
    Inherits FRM_COM01_001

    Friend WithEvents txtJurUriTnk3_Nuki As MiteRio.Ctl_GcColorNum
    Friend WithEvents txtJurUriTnk2_Nuki As MiteRio.Ctl_GcColorNum
    Friend WithEvents txtJurUriTnk1_Nuki As MiteRio.Ctl_GcColorNum
    Friend WithEvents txtJurHsirTnkKomi As MiteRio.Ctl_GcColorNum
    Friend WithEvents txtJurHuriTnkKomi As MiteRio.Ctl_GcColorNum
    Friend WithEvents txtJurHsirTnkNuki As MiteRio.Ctl_GcColorNum
    Friend WithEvents txtJurHuriTnkNuki As MiteRio.Ctl_GcColorNum
    Friend WithEvents txtJurHgenTnkNuki As MiteRio.Ctl_GcColorNum
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents lblJurTanka As System.Windows.Forms.Label
    Friend WithEvents pnlKobetu8 As System.Windows.Forms.Panel
    Friend WithEvents pnlKobetu7 As System.Windows.Forms.Panel
    Friend WithEvents pnlKobetu6 As System.Windows.Forms.Panel
    Friend WithEvents pnlKobetu5 As System.Windows.Forms.Panel
    Friend WithEvents pnlKobetu4_Kamoku As System.Windows.Forms.Panel
    Friend WithEvents txtBugyoKariHjo As MiteRio.Ctl_GcColorText
    Friend WithEvents txtYayoiKariHjo As MiteRio.Ctl_GcColorText
    Friend WithEvents txtBugyoKariKmk As MiteRio.Ctl_GcColorText
    Friend WithEvents txtYayoiKariKmk As MiteRio.Ctl_GcColorText
    Friend WithEvents chkKariHjoFl As MiteRio.Ctl_ColorCheck
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents txtDaijinKariKmk As MiteRio.Ctl_GcColorText
    Friend WithEvents txtDaijinKariHjo As MiteRio.Ctl_GcColorText
    Friend WithEvents pnlKobetu3 As System.Windows.Forms.Panel
    Friend WithEvents pnlKobetu2 As System.Windows.Forms.Panel
    Friend WithEvents pnlKobetu1 As System.Windows.Forms.Panel
    Friend WithEvents txtItiranDaijinHjo As MiteRio.Ctl_GcColorText
    Friend WithEvents txtItiranDaijinKmk As MiteRio.Ctl_GcColorText
    Friend WithEvents txtItiranYayoiHjo As MiteRio.Ctl_GcColorText
    Friend WithEvents txtItiranBugyoHjo As MiteRio.Ctl_GcColorText
    Friend WithEvents txtItiranBugyoKmk As MiteRio.Ctl_GcColorText
    Friend WithEvents chkSyokeihiFl As MiteRio.Ctl_ColorCheck
    Friend WithEvents lblSyokeihiTitle As System.Windows.Forms.Label
End Class
