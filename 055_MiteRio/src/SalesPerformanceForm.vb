' Declares the designer-managed parts of a form that derives from FRM_COM01_001. It holds two date
' range pairs, two code range pairs with their name labels, selection combos, check boxes,
' buttons, a FarPoint spread grid and a CellReport component. It also holds the constants and
' fields for laying out Excel report output. Dispose releases the designer's component container
' and then defers to the base form.
Option Strict On
Option Explicit On

Imports GrapeCity.Win.Editors

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class SalesPerformanceForm
    Inherits FRM_COM01_001

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers in other parts of this partial class attach through Handles
    ''' clauses.
    ''' </summary>
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label2 As Label
    Friend WithEvents txtKikanFr As Ctl_GcColorDate
    Friend WithEvents Label3 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents txtKikanTo As Ctl_GcColorDate
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    ''' <summary>
    ''' A second date range mirrors txtKikanFr/txtKikanTo, and the code range boxes below repeat the
    ''' same pattern with a "2" suffix.
    ''' </summary>
    Friend WithEvents txtKikanTo2 As Ctl_GcColorDate
    Friend WithEvents Label9 As Label
    Friend WithEvents txtKikanFr2 As Ctl_GcColorDate
    Friend WithEvents Label10 As Label
    Friend WithEvents Label42 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents txtTitleCdTo2 As Ctl_GcCdBox
    Friend WithEvents lblTitleRmTo2 As Label
    Friend WithEvents lblTitle2 As Label
    Friend WithEvents txtTitleCdFr2 As Ctl_GcCdBox
    Friend WithEvents lblTitleRmFr2 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents txtTitleCdTo As Ctl_GcCdBox
    Friend WithEvents lblTitleRmTo As Label
    Friend WithEvents lblTitle As Label
    Friend WithEvents txtTitleCdFr As Ctl_GcCdBox
    Friend WithEvents lblTitleRmFr As Label
    Friend WithEvents chkKikanSiyo As Ctl_ColorCheck
    Friend WithEvents XlsxReport1 As AdvanceSoftware.VBReport.CellReport
    Friend WithEvents cboTyohyo As Ctl_GcColorCombo
    Friend WithEvents cboHinBnr As Ctl_GcColorCombo
    Friend WithEvents pnlHeader As Panel
    Friend WithEvents btnSyosai As Button
    Friend WithEvents btnSearch As Button
    Friend WithEvents chkPreview As Ctl_ColorCheck
    Friend WithEvents Label12 As Label
    Friend WithEvents SpreadView As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spd1_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents cboJigyou As Ctl_GcColorCombo
    Friend WithEvents lblDenJigyo As Label

#Region "出力帳票対応定数"
    'スタイルデータの名前を定義
    Private Const C_STYLENAME_TEXT As String = "styText"            'テキストスタイル
    ''' <summary>
    ''' These are style names that the report output refers to by string, so any rename must match
    ''' the names in the output template.
    ''' </summary>
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight" '右揃えテキストスタイル
    Private Const C_STYLENAME_CURRENCY As String = "styCurrency"    '通貨テキストスタイル
    Private Const C_STYLENAME_SUR As String = "stySur"              '数量テキストスタイル
    Private Const C_STYLENAME_RITU As String = "styRitu"            '率テキストスタイル
    Private Const C_XLS_SHEET_NM_1 As String = "売上実績表_集計１"
    Private Const C_XLS_SHEET_NM_2 As String = "売上実績表_集計２"
    '開始行
    Private Const C_DSN_START_ROW As Integer = 10
    '帳票出力定数
    Private Const C_DSN_ROWS_1 As Integer = 2
    ''' <summary>
    ''' The two page-row sizes differ, 52 and 50.
    ''' </summary>
    Private Const C_DSN_PAGEROW_1 As Integer = 52
    Private Const C_DSN_PAGEROW_2 As Integer = 50

    'ファイル名
    Public Const C_XLS_CONVERT_FILENM As String = "\FkHb_HenkanMacro.xlsm"
    'マクロ名
    Public Const C_XLS_CONVERT_MACRONM As String = "gSubConvert_FromVBReport"
#End Region


#Region "メンバー変数"

    'モード用Enum
    Dim m_mode As MyMode

    '呼出し元から入ってくる変数
    Private m_ds As DataSet

    '出力ページ数
    Dim m_outPageCount As Integer
    ''' <summary>
    ''' These layout fields match the kinds of the C_DSN_ constants and sheet names, but they are
    ''' writable. The values in use can therefore be set at run time.
    ''' </summary>
    Dim m_xlsOutRowCount As Integer
    Dim m_Design_StartRow As Integer
    Dim m_Design_Rows As Integer
    Dim m_Design_PageRow As Integer
    Dim m_Design_ShtNm As String

    'エクセル使用時の変数(PATH等)
    Public m_ExcelTemplateNm As String

#End Region

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose (disposing True), not from
        ' finalization. The Nothing check covers a form that never created the container.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base form's Dispose is called in every case, so its own cleanup always runs.
        MyBase.Dispose(disposing)
    End Sub

End Class
