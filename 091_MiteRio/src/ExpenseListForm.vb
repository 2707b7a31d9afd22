' Declares the controls, constants and state of a designer-generated form for an export expense
' list. It takes search criteria (a date range, customer, warehouse, business, a product code
' range and two distribution-status check boxes), shows results in a three-sheet spread grid, and
' writes an Excel report through a cell-report component with an optional preview. Dispose
' releases the designer's component container before the base form cleans up.
Imports VB = Microsoft.VisualBasic

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ExpenseListForm
    Inherits FRM_COM01_001

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' AndAlso short-circuits, so the container is touched only on an explicit dispose and only
        ' when the designer actually created one; the finalizer path (disposing False) leaves
        ' managed components alone.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs whether or not the container existed, so the base form always releases its own
        ' resources.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnSyosai As System.Windows.Forms.Button
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents XlsxReport1 As AdvanceSoftware.VBReport.CellReport
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents SalesSpread As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spd1_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents chkPreview As Ctl_ColorCheck
    Friend WithEvents PrintTypeCombo As Ctl_GcColorCombo
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtHinCdTo As Ctl_GcCdBox
    Friend WithEvents txtHinCdFr As Ctl_GcCdBox
    Friend WithEvents Label7 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents txtTokskCd As Ctl_GcCdBox
    Friend WithEvents lblTokskRm As Label
    Friend WithEvents txtKikanTo As Ctl_GcColorDate
    Friend WithEvents txtKikanFr As Ctl_GcColorDate
    Friend WithEvents Label3 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents txtSoukoCd As Ctl_GcCdBox
    Friend WithEvents lblSoukoNm As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents ProductNameToLabel As Label
    Friend WithEvents ProductNameFromLabel As Label
    Friend WithEvents chkHaifu_Mi As Ctl_ColorCheck
    Friend WithEvents chkHaifu_Sumi As Ctl_ColorCheck
    Friend WithEvents spd1_Sheet2 As FarPoint.Win.Spread.SheetView
    Friend WithEvents spd1_Sheet3 As FarPoint.Win.Spread.SheetView
    Friend WithEvents BusinessCombo As Ctl_GcColorCombo
    Friend WithEvents lblDenJigyo As Label

#Region "定数"

    ''' <summary>
    ''' Named styles applied to spread cells, one each for left, right and centre text, currency,
    ''' quantity, weight and unit price.
    ''' </summary>
    Private Const C_STYLENAME_TEXT As String = "styText"                '書式(文字:左寄せ)
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"     '書式(文字:右寄せ)
    Private Const C_STYLENAME_TEXT_CENTER As String = "styTextCenter"   '書式(文字:中央寄せ)
    Private Const C_STYLENAME_CURRENCY As String = "styCurrency"        '書式(通貨)
    Private Const C_STYLENAME_SUR As String = "stySur"                  '書式(数量)
    Private Const C_STYLENAME_JUR As String = "styJur"                  '書式(重量)
    Private Const C_STYLENAME_TANKA As String = "styTanka"              '書式(単価)

    '売上入力起動時用
    Private Const C_URIINP_PGID As String = "D11"

    ''' <summary>
    ''' Worksheet names in the Excel output: a general list plus one version sorted by customer and
    ''' one sorted by slip number.
    ''' </summary>
    Private Const C_XLS_SHEET_NM As String = "輸出経費リスト"
    Private Const C_XLS_SHEET_NM_TOKSK_CD As String = "輸出経費リスト(得意先順)"
    Private Const C_XLS_SHEET_NM_DEN_NO As String = "輸出経費リスト(伝票No順)"

    ''' <summary>
    ''' Default template geometry: details start at row 8 and span 18 columns, with 30 rows per page
    ''' and 23 detail lines.
    ''' </summary>
    Private Const C_DSN_START_ROW As Integer = 8
    Private Const C_DSN_COLS As Integer = 18
    Private Const C_DSN_PAGEROW As Integer = 30
    Private Const C_DSN_MEI_CNT As Integer = 23


    ''' <summary>
    ''' The leading backslash lets the name be appended directly to a folder path that has no
    ''' trailing separator.
    ''' </summary>
    Public Const C_XLS_CONVERT_FILENM As String = "\FkHb_HenkanMacro.xlsm"          'エクセル変換マクロファイル名
    Public Const C_XLS_CONVERT_MACRONM As String = "gSubConvert_FromVBReport"       'エクセル変換マクロ名

#End Region

    '売上入力起動用
    Private m_mode As MyMode '─起動モード

    '売上入力起動用
    Private m_nKyokaKbn_UriInp As Integer
    Private m_exePath_UriInp As String

    '(エクセル)
    Private m_xlsOutRowCount As Integer     'エクセル：出力行数

    Public m_ExcelTemplateNm As String

    ''' <summary>
    ''' Layout values for the template in use, to be set when the template changes; they parallel
    ''' the C_DSN constants and the sheet name.
    ''' </summary>
    Private m_Design_StartRow As Integer    'テンプレート変更時に値を設定する
    Private m_Design_Cols As Integer        'テンプレート変更時に値を設定する
    Private m_Design_PageRow As Integer   'テンプレート変更時に値を設定する
    Private m_Design_MeiCnt As Integer      'テンプレート変更時に値を設定する
    Private m_Design_ShtNm As String     'テンプレート変更時に値を設定する
End Class
