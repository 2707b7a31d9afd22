' Declares the designer half of a form that inherits FRM_COM01_001: filter inputs (Fr/To date
' pairs, combo boxes, code boxes, a preview check box), a FarPoint Spread grid with two sheets, a
' VBReport CellReport and a GrapeCity shortcut component. It also holds style-name constants,
' export file names and the form state that the rest of the partial class reads and writes.
' Dispose releases the designer container before the base form.
Imports AdvanceSoftware.VBReport
Imports FarPoint.Win
Imports MiteRio.ClsSeldaFenCom
Imports MiteRio.ProductionDetailReport
Imports GrapeCity.Win.Editors

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class ProductionDetailForm
    Inherits FRM_COM01_001

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets event handlers elsewhere in the class bind to these controls with Handles
    ''' clauses.
    ''' </summary>
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents txtDenYmdFr As Ctl_GcColorDate
    Friend WithEvents cboKey3 As Ctl_GcColorCombo
    Friend WithEvents cboKey2 As Ctl_GcColorCombo
    Friend WithEvents cboKey1 As Ctl_GcColorCombo
    ''' <summary>
    ''' spdMain carries both sheet fields declared here, spdMain_Sheet1 and spdMain_Sheet2.
    ''' </summary>
    Friend WithEvents spdMain As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spdMain_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents btnSyosai As Button
    Friend WithEvents btnSearch As Button
    Friend WithEvents txtDenYmdTo As Ctl_GcColorDate
    Friend WithEvents Label6 As Label
    Friend WithEvents spdMain_Sheet2 As FarPoint.Win.Spread.SheetView
    Friend WithEvents chkPreview As Ctl_ColorCheck
    Friend WithEvents XlsxReport1 As AdvanceSoftware.VBReport.CellReport
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents Label3 As Label
    Friend WithEvents txtHinCd As Ctl_GcCdBox
    Friend WithEvents txtKanseiHinCd As Ctl_GcCdBox
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents txtStartYmdTo As Ctl_GcColorDate
    Friend WithEvents txtStartYmdFr As Ctl_GcColorDate
    Friend WithEvents lblNoukiTitle As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents cboJoken As Ctl_GcColorCombo
    Friend WithEvents txtEndYmdTo As Ctl_GcColorDate
    Friend WithEvents txtEndYmdFr As Ctl_GcColorDate
    Friend WithEvents Label11 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents lblTanRm As Label
    Friend WithEvents cboJigyou As Ctl_GcColorCombo
    Friend WithEvents txtTanCd As Ctl_GcCdBox

    ''' <summary>
    ''' These strings are style keys, so each must match, character for character, the name under
    ''' which its style is registered and looked up.
    ''' </summary>
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_TEXT_CNTER As String = "styTextCnter"
    Private Const C_STYLENAME_CURRENCY As String = "styCurrency"
    Private Const C_STYLENAME_TANKA As String = "styTanka"
    Private Const C_STYLENAME_SUR As String = "stySur"
    Private Const C_STYLENAME_JUR As String = "styJur"
    Private Const C_STYLENAME_GAI_TANKA As String = "styGaiTanka"
    Private Const C_STYLENAME_GAI_KIN As String = "styGaiKin"

    ''' <summary> PRDINP_PGID </summary>
    Private Const C_PRDINP_PGID As String = "D61"

    ''' <summary> PRDINP_EXENAME </summary>
    Private Const C_PRDINP_EXENAME As String = "FkHb_D61.exe"

    ''' <summary> EXP_FMT_FILE_NM </summary>
    Private Const C_EXP_FMT_FILE_NM As String = "\wk_生産明細表ExpFmt.txt"

    ''' <summary> EXP_DATA_FILE_NM </summary>
    Private Const C_EXP_DATA_FILE_NM As String = "\wk_生産明細表ExpData.txt"

    ''' <summary>
    ''' This is a fixed height value for the grid's column header rows.
    ''' </summary>
    Private Const C_SPD_COLHD_HEIGHT As Integer = 21

    Dim m_mode As MyMode

    ''' <summary>
    ''' These two fields pair with the D61 program constants above.
    ''' </summary>
    Dim m_nKyokaKbn_PrdInp As Integer
    Dim m_exePath_PrdInp As String

    Dim m_ds As DataSet
    ''' <summary>
    ''' Sheet references are held separately from spdMain so that code can address each sheet
    ''' directly.
    ''' </summary>
    Dim m_shtHyo As FarPoint.Win.Spread.SheetView
    Dim m_shtSum As FarPoint.Win.Spread.SheetView
    Dim m_xlsOutRowCount As Integer

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container may be Nothing if no designer component was created, so it is disposed
        ' only when it exists and disposing is True.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base Dispose is always called, even when disposing is False.
        MyBase.Dispose(disposing)
    End Sub

End Class
