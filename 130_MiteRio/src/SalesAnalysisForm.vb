' Partial designer half of a form derived from FRM_COM01_001, declaring its controls: combo boxes,
' two date boxes, radio buttons, check boxes, a code box, a two-sheet FarPoint spreadsheet and
' several charts on nested tab pages. It also fixes style-name keys and column widths, and holds
' per-form state (a mode, a DataSet, an Excel template name and a tab-page manager). Dispose
' releases the designer's components container before the base class cleans up.
Option Strict Off

Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Imports System.Drawing
Imports System.Data
Imports System.Data.SqlClient
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Spreadsheet.Api
Imports GrapeCity.Win.Spread.InputMan


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class SalesAnalysisForm
    Inherits FRM_COM01_001

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is released only on an explicit Dispose, not during finalization, because
        ' managed objects may already be collected then; components stays Nothing when the
        ' designer adds no container-owned components.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs in both cases, so the inherited form always releases its own
        ' resources.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handler methods bind to these controls through Handles clauses, and
    ''' assigning a new control to a field moves those handlers onto it.
    ''' </summary>
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboTyohyo As MiteRio.Ctl_GcColorCombo
    Friend WithEvents spdMain_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents btnSyosai As System.Windows.Forms.Button
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtKikanFr As MiteRio.Ctl_GcColorDate
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents spdMain_Sheet2 As FarPoint.Win.Spread.SheetView
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cboSyukei As MiteRio.Ctl_GcColorCombo
    Friend WithEvents spdMain As FarPoint.Win.Spread.FpSpread
    Friend WithEvents radSur As Ctl_ColorRadio
    Friend WithEvents radAra As Ctl_ColorRadio
    Friend WithEvents radUri As Ctl_ColorRadio
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents chkAra As Ctl_ColorCheck
    Friend WithEvents chkUri As Ctl_ColorCheck
    Friend WithEvents lblBassuiRm As System.Windows.Forms.Label
    Friend WithEvents txtBassui As Ctl_GcCdBox
    Friend WithEvents cboSort As MiteRio.Ctl_GcColorCombo
    Friend WithEvents lblSort As System.Windows.Forms.Label
    Friend WithEvents lblBassuiHjo As System.Windows.Forms.Label
    Friend WithEvents lblYmdHani As System.Windows.Forms.Label
    Friend WithEvents txtKikanTo As MiteRio.Ctl_GcColorDate
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents tabMain As TabControl
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents chrtMain As DataVisualization.Charting.Chart
    Friend WithEvents TabPage3 As TabPage
    Friend WithEvents chrtShare As DataVisualization.Charting.Chart
    Friend WithEvents TabPage4 As TabPage
    Friend WithEvents tabSuii As TabControl
    Friend WithEvents TabPage5 As TabPage
    Friend WithEvents chartSuii As DataVisualization.Charting.Chart
    Friend WithEvents Label33 As Label
    Friend WithEvents cboJigyou As Ctl_GcColorCombo

#Region "定数定義"

    ' コントロールのスタイル名
    Private Const C_STYLENAME_TEXT As String = "styText"
    ''' <summary>
    ''' These strings are lookup keys, so changing one value changes which named style it matches.
    ''' </summary>
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_CURRENCY As String = "styCurrency"
    Private Const C_STYLENAME_SUR As String = "stySur"

    ''' <summary>
    ''' Fixed widths for the ranking layout, 45 + 110 + 150 + 60 = 365 in all.
    ''' </summary>
    Private Const C_JUNI_COLWIDTH_JUNI As Integer = 45
    Private Const C_JUNI_COLWIDTH_CD As Integer = 110
    Private Const C_JUNI_COLWIDTH_RM As Integer = 150
    Private Const C_JUNI_COLWIDTH_RITU As Integer = 60

    ''' <summary>
    ''' The fixed trend columns total 110 + 150 + 40 + 70 = 370, and each amount column adds 117, so
    ''' three amount columns bring the width to 721.
    ''' </summary>
    Private Const C_SUII_COLWIDTH_CD As Integer = 110
    Private Const C_SUII_COLWIDTH_RM As Integer = 150
    Private Const C_SUII_COLWIDTH_URIARA As Integer = 40
    Private Const C_SUII_COLWIDTH_KOUMOKU As Integer = 70
    Private Const C_SUII_COLWIDTH_KIN As Integer = 117

    ''' <summary>
    ''' This has the same value as C_SUII_COLWIDTH_KIN but is a separate constant, so changing one
    ''' leaves the other alone.
    ''' </summary>
    Private Const C_COLWIDTH_GATUDO As Integer = 117


    ' 画面表示パターン
    Private m_mode As MyMode


#End Region

    'データセット
    Private _dataSet As DataSet

    'エクセルテンプレート名
    Public m_ExcelTemplateNm As String

    ''' <summary>
    ''' The field starts as Nothing, so any use of it must come after it is assigned.
    ''' </summary>
    Private m_tabPageManager As TabPageManager

End Class
