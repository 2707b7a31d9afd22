<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FRM_LU51_001
    Inherits MiteRio.FRM_COM01_001

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label1 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents spdMain As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spdMain_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents btnSyosai As Button
    Friend WithEvents btnSearch As Button
    Friend WithEvents chkPreview As Ctl_ColorCheck
    Friend WithEvents lblTokskRm As Label
    Friend WithEvents txtTokskCd As Ctl_GcCdBox
    Friend WithEvents Label3 As Label
    Friend WithEvents spdMain_Sheet2 As FarPoint.Win.Spread.SheetView
    Friend WithEvents XlsxReport1 As AdvanceSoftware.VBReport.CellReport
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents Panel2 As Panel
    Friend WithEvents radJyuLineNoMeisai As Ctl_ColorRadio
    Friend WithEvents radJyuLineNoGokei As Ctl_ColorRadio
    Friend WithEvents radJyuNoMeisai As Ctl_ColorRadio
    Friend WithEvents radJyuNoGokei As Ctl_ColorRadio
    Friend WithEvents Label6 As Label
    Friend WithEvents Label71 As Label
    Friend WithEvents txtJyuNoFr As Ctl_GcColorText
    Friend WithEvents DropDownButton11 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents txtJyuNoTo As Ctl_GcColorText
    Friend WithEvents DropDownButton12 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents txtJyuYmdTo As Ctl_GcColorDate
    Friend WithEvents txtJyuYmdFr As Ctl_GcColorDate
    Friend WithEvents Label60 As Label
    Friend WithEvents Label61 As Label
    Friend WithEvents lblHinRm As Label
    Friend WithEvents txtHinCd As Ctl_GcCdBox
    Friend WithEvents Label2 As Label
    Friend WithEvents cboJigyou As Ctl_GcColorCombo
    Friend WithEvents lblDenJigyo As Label
End Class
