Partial Class FRM_DR21_001
    Inherits FRM_COM01_001

#Region "Windows フォーム デザイナーで必要です。"

    Friend WithEvents Ani_ProgressRev1 As Ani_ProgressRev
    Friend WithEvents grpKey As GroupBox
    Friend WithEvents pnlKey As Panel
    Friend WithEvents lblHtuNo_Title As Label
    Friend WithEvents txtHtuNo As Ctl_GcColorText
    Friend WithEvents lblSirsk_Title As Label
    Friend WithEvents lblZeiKbn As Label
    Friend WithEvents lblZeiKbn_Title As Label
    Friend WithEvents grpHd As GroupBox
    Friend WithEvents pnlHd As Panel
    Friend WithEvents lblDenYmd_Title As Label
    Friend WithEvents lblNoukiYmd_Title As Label
    Friend WithEvents pnlHdLine_2 As Panel
    Friend WithEvents lblTanRm As Label
    Friend WithEvents lblTanto_Title As Label
    Friend WithEvents lblJigyouRm As Label
    Friend WithEvents lblJigyou_Title As Label
    Friend WithEvents pnlHdLine_3 As Panel
    Friend WithEvents lblChokuso_Title As Label
    Friend WithEvents pnlHdLine_4 As Panel
    Friend WithEvents lblAdr_Title As Label
    Friend WithEvents lblTelFaxNo_Title As Label
    Friend WithEvents lblTiku_Title As Label
    Friend WithEvents lblTikuNm As Label
    Friend WithEvents lblTekiyou_Title As Label
    Friend WithEvents btnMemo As Button
    Friend WithEvents pnlSetumei As Panel
    Friend WithEvents lblSetumei As Label
    Friend WithEvents grpBd As GroupBox
    Friend WithEvents pnlBd_Total As Panel
    Friend WithEvents lblInpKinSum As Label
    Friend WithEvents lblInpKinSum_Title As Label
    Friend WithEvents lblZeiSum_Title As Label
    Friend WithEvents lblGokeiKin As Label
    Friend WithEvents lblGokeiKin_Title As Label
    Friend WithEvents lblKenmei_Title As Label
    Friend WithEvents pnlBd_Spd As Panel
    Friend WithEvents spd1 As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spd1_Main As FarPoint.Win.Spread.SheetView
    Friend WithEvents pnlRireki As Panel
    Friend WithEvents btnMoveFirst As Button
    Friend WithEvents btnMovePrevious As Button
    Friend WithEvents Label2 As Label
    Friend WithEvents lblRirekiPos As Label
    Friend WithEvents lblInpManRm As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents lblRirekiCnt As Label
    Friend WithEvents lblLogFl As Label
    Friend WithEvents lblMntYmd As Label
    Friend WithEvents btnMoveLast As Button
    Friend WithEvents btnMoveNext As Button
    Friend WithEvents lblZeiSum As Label
    Friend WithEvents lblSirskCd As Label
    Friend WithEvents lblDenYmd As Label
    Friend WithEvents lblNoukiYmd As Label
    Friend WithEvents lblTanCd As Label
    Friend WithEvents lblChokusoNm2 As Label
    Friend WithEvents lblChokusoNm1 As Label
    Friend WithEvents lblChokusoCd As Label
    Friend WithEvents lblTelNo As Label
    Friend WithEvents lblAdr2 As Label
    Friend WithEvents lblAdr1 As Label
    Friend WithEvents lblPostNo As Label
    Friend WithEvents lblKenmei As Label
#End Region

End Class
