Partial Class FRM_M21_001
    Inherits FRM_COM01_001

#Region "Windows フォーム デザイナーで必要です。"

    Friend WithEvents spdMaster_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents spdMaster As FarPoint.Win.Spread.FpSpread
    Friend WithEvents txtItiranNm As Ctl_GcColorText
    Friend WithEvents pnl2 As System.Windows.Forms.Panel
    Friend WithEvents txtItiranCd As Ctl_GcColorText
    Friend WithEvents pnlSetumei As System.Windows.Forms.Panel
    Friend WithEvents lblSetumei As System.Windows.Forms.Label
    Friend WithEvents Ani_ProgressRev1 As MiteRio.Ani_ProgressRev
    Friend WithEvents bgWorkerKousin As System.ComponentModel.BackgroundWorker
    Friend WithEvents txtDummy As Ctl_GcColorText
    Friend WithEvents bgWorkerHyoji As System.ComponentModel.BackgroundWorker
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents cboTaisyo As Ctl_GcColorCombo
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnHyoji As System.Windows.Forms.Button
    Friend WithEvents lblTaisyo As System.Windows.Forms.Label
    Friend WithEvents txtItiranNm2 As Ctl_GcColorText
#End Region

    Private Enum MyMode As Integer
        Init = 0
        InitErr = 1
        Changed = 2
    End Enum

    Private Enum enmCol As Integer
        HenkoFlg = 0
        DelBtn = 1
        Cd = 2
        Nm = 3
        Nm2 = 4
        TrkYmd = 5
        MntYmd = 6
        InpmanRm = 7
        Cnter = 8
    End Enum

    Private Enum enmSht As Integer
        Bnr = 0
    End Enum

    Public Enum enmTaisyo As Integer
        TkBnr1 = 0
        TkBnr2 = 1
        TkBnr3 = 2
        TkBnr4 = 3
        TkBnr5 = 4
        SkBnr1 = 5
        SkBnr2 = 6
        SkBnr3 = 7
        SkBnr4 = 8
        SkBnr5 = 9
        HnBnr1 = 10
        HnBnr2 = 11
        HnBnr3 = 12
        HnBnr4 = 13
        HnBnr5 = 14
        HnBnr6 = 15
        Tani = 16
        Keisyo = 17
        Tiku = 18
        SoBnr = 19
        MitTekiyo = 20
        Tekiyou = 21
        Bikou = 22
        ListEnd = 23
    End Enum

End Class
