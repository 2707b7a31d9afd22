Imports GrapeCity.Win.Editors

Partial Class CustomerEntryForm
    Inherits FRM_COM01_001

    Friend WithEvents pnlItiran As System.Windows.Forms.Panel
    Friend WithEvents _detailPanel As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblInpman As System.Windows.Forms.Label
    Friend WithEvents txtNm1 As Ctl_GcColorText
    Friend WithEvents txtFaxno As Ctl_GcColorText
    Friend WithEvents txtTelno As Ctl_GcColorText
    Friend WithEvents txtAdr2 As Ctl_GcColorText
    Friend WithEvents txtAdr1 As Ctl_GcColorText
    Friend WithEvents txtPostNo As Ctl_GcColorText
    Friend WithEvents _kanaTextBox As Ctl_GcColorText
    Friend WithEvents txtRm As Ctl_GcColorText
    Friend WithEvents txtNm2 As Ctl_GcColorText
    Friend WithEvents lblTanRm As System.Windows.Forms.Label
    Friend WithEvents DistrictRemarkLabel As System.Windows.Forms.Label
    Friend WithEvents txtUrl As Ctl_GcColorText
    Friend WithEvents txtMail As Ctl_GcColorText
    Friend WithEvents txtEigTntCd As Ctl_GcCdBox
    Friend WithEvents txtTikuCd As Ctl_GcCdBox
    Friend WithEvents lblMode As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents MaintenanceDateLabel As System.Windows.Forms.Label
    Friend WithEvents ImeComp As GrapeCity.Win.Editors.GcIme
    Friend WithEvents txtCd As Ctl_GcCdBox
    Friend WithEvents pnlKobetuBody As Panel
    Friend WithEvents Label25 As Label
    Friend WithEvents txtItiranMstCd As Ctl_GcCdBox
    Friend WithEvents spdMaster As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spdMaster_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents txtItiranStr As Ctl_GcColorText
    Friend WithEvents txtItiranCd As Ctl_GcColorText
    Friend WithEvents lblSetumei As Label
    Friend WithEvents pnlItiranHead As Panel
    Friend WithEvents Label17 As Label
    Friend WithEvents txtJoken As Ctl_GcColorText
    Friend WithEvents Label19 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents _displayButton As Button
End Class
