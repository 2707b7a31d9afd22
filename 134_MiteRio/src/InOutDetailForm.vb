' Partial form class that holds the designer-declared controls and the constants and fields used
' by a screen with search inputs, a FarPoint Spread grid and a report component. Dispose releases
' the designer's component container and then hands off to the base form's Dispose. The constants
' supply style names, a program ID and executable name, and two work-file names, while the fields
' keep the mode, permission kind, an executable path, a DataSet, two sheet references and an Excel
' row counter for the rest of the class.
Imports System.Data.OleDb
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports MiteRio.Const_FKHB
Imports MiteRio.Const_FCO
Imports MiteRio.MDL_COM01
Imports MiteRio.MySTR_COM_GCD_CDNM
Imports MiteRio.MySTR_COM_BIN
Imports MiteRio.MDL_COM01.DbUtil
Imports System.Data.SqlClient
Imports System.Text
Imports VBReport.CellReport
Imports VBReport
Imports System.Runtime.InteropServices
Imports MiteRio.MovementReportModule
Imports MiteRio.MovementReportModule.MyStr


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class InOutDetailForm
    Inherits FRM_COM01_001

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit dispose (disposing True), not when
        ' called from finalization, and the check skips the call when the designer created no
        ' container.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base form's Dispose runs in every case, after the container, so the inherited form
        ' can release its own resources too.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses elsewhere in the class attach to these controls' events; the
    ''' designer code creates and assigns each instance.
    ''' </summary>
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtInYmdFr As Ctl_GcColorDate
    Friend WithEvents cboKey3 As Ctl_GcColorCombo
    Friend WithEvents cboKey2 As Ctl_GcColorCombo
    Friend WithEvents cboKey1 As Ctl_GcColorCombo
    Friend WithEvents spdMain As FarPoint.Win.Spread.FpSpread
    Friend WithEvents btnSyosai As System.Windows.Forms.Button
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents txtInYmdTo As Ctl_GcColorDate
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents spdMain_Sheet2 As FarPoint.Win.Spread.SheetView
    Friend WithEvents chkPreview As Ctl_ColorCheck
    Friend WithEvents spdMain_Sheet3 As FarPoint.Win.Spread.SheetView
    Friend WithEvents XlsxReport1 As AdvanceSoftware.VBReport.CellReport
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtHinCdFr As Ctl_GcCdBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cboSyoriKbn As Ctl_GcColorCombo
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents cboJoken As Ctl_GcColorCombo
    Friend WithEvents txtOutYmdTo As Ctl_GcColorDate
    Friend WithEvents txtOutYmdFr As Ctl_GcColorDate
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label


#Region " 定数 "
    ' コントロール定義用
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_TEXT_CNTER As String = "styTextCnter"
    Private Const C_STYLENAME_CURRENCY As String = "styCurrency"
    Private Const C_STYLENAME_TANKA As String = "styTanka"
    Private Const C_STYLENAME_SUR As String = "stySur"
    Private Const C_STYLENAME_JUR As String = "styJur"

    ' 入出庫入力
    Private Const C_NSKINP_PGID As String = "D41"
    Private Const C_NSKINP_EXENAME As String = "FkHb_D41.exe"

    ' ファイル
    Private Const C_EXP_FMT_FILE_NM As String = "\wk_入出庫明細表ExpFmt.txt"             ' 出力形式ファイル名
    ''' <summary>
    ''' Both work-file names begin with a backslash, so they can be appended directly to a directory
    ''' path with no separator added.
    ''' </summary>
    Private Const C_EXP_DATA_FILE_NM As String = "\wk_入出庫明細表ExpData.txt"            ' 出力データファイル名

    ' 検索入力コントロールのレイアウト調整用
    Private Const C_SPD_COLHD_HEIGHT As Integer = 21

#End Region

#Region " 入力 "
    Private m_mode As MyMode
    Private _permissionKind As Integer
    Private m_exePath_NskInp As String

#End Region

#Region " 明細表 "

    ''' <summary>
    ''' Stays Nothing until some method assigns it, so any code reading it must run after that
    ''' assignment.
    ''' </summary>
    Private _dataSet As DataSet

    ' セル定義

    ' 明細表シートオブジェクト
    Private _reportSheet As SheetView

    ' 集計表シートオブジェクト
    Private m_shtSum As SheetView

    ' 計算用構造体

    ' 条件文生成用

    ' エクセル出力行数計数用
    Private m_xlsOutRowCount As Integer

    ' キー列データ保持用


#End Region


End Class
