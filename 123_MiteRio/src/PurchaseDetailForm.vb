' Declares, for a designer-generated partial class deriving from FRM_COM01_001, the child controls
' it keeps as fields and the Dispose override that releases them, together with private constants
' and state used elsewhere in the class. The controls are a panel, labels, two date boxes, several
' combo boxes and code boxes, a FarPoint spread with three sheet views, a preview check box, a
' VBReport cell report, a shortcut component and a tooltip. Constants fix cell style names, two
' program ID and executable name pairs, two work file names and a column header height. The
' private fields hold a mode, two integer permissions, two path strings, a DataSet, three sheet
' views and a row counter, and nothing here assigns them.
Imports System.Text
Imports AdvanceSoftware.VBReport
Imports MiteRio.CmnCalendar
Imports MiteRio.CmnConst
Imports MiteRio.CmnLogMessage
Imports MiteRio.CmnUtl
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class PurchaseDetailForm
    Inherits FRM_COM01_001

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components stays Nothing when the designer adds nothing that needs a container, so
        ' AndAlso keeps Dispose from touching it; when disposing is False, managed members are
        ' left alone.
        If disposing AndAlso components IsNot Nothing Then
            ' Disposing the container disposes every component that was added to it, so those
            ' components need no separate Dispose call here.
            components.Dispose()
        End If
        ' The base class must release its own resources on both paths, so this call stays outside
        ' the If.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handler methods in this class bind to these controls' events through Handles
    ''' clauses, and Friend makes the controls reachable from other code in the same assembly.
    ''' </summary>
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtDenYmdFr As MiteRio.Ctl_GcColorDate
    Friend WithEvents cboKey3 As MiteRio.Ctl_GcColorCombo
    Friend WithEvents cboKey2 As MiteRio.Ctl_GcColorCombo
    Friend WithEvents cboKey1 As MiteRio.Ctl_GcColorCombo
    Friend WithEvents spdMain As FarPoint.Win.Spread.FpSpread
    ''' <summary>
    ''' Each sheet view has its own WithEvents field, so sheet-level events can be handled per sheet
    ''' through Handles clauses.
    ''' </summary>
    Friend WithEvents spdMain_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents btnSyosai As System.Windows.Forms.Button
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents txtDenYmdTo As MiteRio.Ctl_GcColorDate
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents spdMain_Sheet2 As FarPoint.Win.Spread.SheetView
    Friend WithEvents chkPreview As MiteRio.Ctl_ColorCheck
    Friend WithEvents XlsxReport1 As AdvanceSoftware.VBReport.CellReport
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtSirskCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents lblSirskRm As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtHinCdTo As MiteRio.Ctl_GcCdBox
    Friend WithEvents txtHinCdFr As MiteRio.Ctl_GcCdBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents cboJoken As MiteRio.Ctl_GcColorCombo
    Friend WithEvents spdMain_Sheet3 As FarPoint.Win.Spread.SheetView
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents lblTanRm As System.Windows.Forms.Label
    Friend WithEvents _businessCombo2 As Ctl_GcColorCombo
    Friend WithEvents txtTanCd As Ctl_GcCdBox

    '-------------------------------------------------------------------------------
    '　定数宣言
    '-------------------------------------------------------------------------------
    ' スタイル名定数(セル用)
    Private Const C_STYLENAME_TEXT As String = "styText"
    ''' <summary>
    ''' Being Const, each style name is fixed at compile time, so every reference to a constant
    ''' resolves to the same literal string.
    ''' </summary>
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_TEXT_CNTER As String = "styTextCnter"
    Private Const C_STYLENAME_CURRENCY As String = "styCurrency"
    Private Const C_STYLENAME_TANKA As String = "styTanka"
    Private Const C_STYLENAME_JUR As String = "styJur"
    Private Const C_STYLENAME_SUR As String = "stySur"
    Private Const C_STYLENAME_GAI_TANKA As String = "styGaiTanka"
    Private Const C_STYLENAME_GAI_KIN As String = "styGaiKin"

    '実行FLG
    Private Const C_SIRINP_PGID As String = "D31"
    Private Const C_SIRINP_EXENAME As String = "FkHb_D31.exe"
    Private Const C_KEIINP_PGID As String = "D33"
    Private Const C_KEIINP_EXENAME As String = "FkHb_D33.exe"

    ''' <summary>
    ''' Both names start with a backslash, so a folder prefix placed before them needs no trailing
    ''' separator of its own.
    ''' </summary>
    Private Const C_EXP_FMT_FILE_NM As String = "\wk_仕入明細表ExpFmt.txt"
    Private Const C_EXP_DATA_FILE_NM As String = "\wk_仕入明細表ExpData.txt"

    Private Const C_SPD_COLHD_HEIGHT As Integer = 21

    '-------------------------------------------------------------------------------
    '　構造体宣言
    '-------------------------------------------------------------------------------


    '-------------------------------------------------------------------------------
    '　列挙定数宣言
    '-------------------------------------------------------------------------------


    '-------------------------------------------------------------------------------
    '　変数宣言
    '-------------------------------------------------------------------------------
    Private m_mode As MyMode
    ''' <summary>
    ''' Integer fields start at 0, so both permission values read as 0 until something assigns them.
    ''' </summary>
    Private _purchaseEntryPermission As Integer
    Private _importCostEntryPermission As Integer
    Private m_exePath_SirInp As String
    Private m_exePath_KeiInp As String

    ' 印刷パラメータ用
    Private _dataSet As DataSet

    ''' <summary>
    ''' Unlike the sheet views declared with the controls, these SheetView fields lack WithEvents,
    ''' so no Handles clause can bind to their events, and each holds Nothing until it is assigned.
    ''' </summary>
    Private _reportSheet As SheetView
    Private m_shtSum As SheetView       '合計用
    Private m_shtSum_Nuki As SheetView  '内訳合計用

    ''' <summary>
    ''' Like any unassigned Integer field, this counter starts at 0.
    ''' </summary>
    Private m_xlsOutRowCount As Integer

End Class
