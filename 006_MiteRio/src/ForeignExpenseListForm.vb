' Declares the designer-held controls, layout constants and state fields for
' ForeignExpenseListForm, a form derived from FRM_COM01_001. Its controls are search inputs (code
' ranges, a supplier code, a warehouse code, a date range, check boxes and combos), a three-sheet
' result spread and a report component. The constants name the spread cell styles, a related
' executable, the report sheet names and the template layout. Dispose releases the component
' container and then hands off to the base form.
Imports FarPoint.Win.Spread.CellType
Imports System.Windows.Forms
Imports AdvanceSoftware.VBReport
Imports System.Text
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ForeignExpenseListForm
    Inherits FRM_COM01_001

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label1 As Label
    Friend WithEvents btnSyosai As Button
    Friend WithEvents btnSearch As Button
    Friend WithEvents XlsxReport1 As AdvanceSoftware.VBReport.CellReport
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    ''' <summary>
    ''' The result grid owns three sheet views (spd1_Sheet1, spd1_Sheet2 and spd1_Sheet3), so any
    ''' code that addresses a sheet by index must keep to that count.
    ''' </summary>
    Friend WithEvents ResultSpread As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spd1_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents chkPreview As Ctl_ColorCheck
    Friend WithEvents ReportTypeCombo As Ctl_GcColorCombo
    Friend WithEvents Label2 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents txtHinCdTo As Ctl_GcCdBox
    Friend WithEvents txtHinCdFr As Ctl_GcCdBox
    Friend WithEvents Label7 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents txtSirskCd As Ctl_GcCdBox
    Friend WithEvents lblSirskRm As Label
    Friend WithEvents txtKikanTo As Ctl_GcColorDate
    Friend WithEvents txtKikanFr As Ctl_GcColorDate
    Friend WithEvents Label3 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents txtSoukoCd As Ctl_GcCdBox
    Friend WithEvents lblSoukoNm As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents ItemNameTo As Label
    Friend WithEvents ItemNameFrom As Label
    Friend WithEvents chkHaifu_Mi As Ctl_ColorCheck
    Friend WithEvents chkHaifu_Sumi As Ctl_ColorCheck
    Friend WithEvents spd1_Sheet2 As FarPoint.Win.Spread.SheetView
    Friend WithEvents spd1_Sheet3 As FarPoint.Win.Spread.SheetView
    Friend WithEvents BusinessCombo As Ctl_GcColorCombo
    Friend WithEvents SlipBusinessLabel As Label

#Region "{ 定数 }"
    'スプレットシートスタイル名
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_TEXT_CENTER As String = "styTextCenter"
    Private Const C_STYLENAME_CURRENCY As String = "styCurrency"
    Private Const C_STYLENAME_SUR As String = "stySur"
    Private Const C_STYLENAME_JUR As String = "styJur"
    Private Const C_STYLENAME_TANKA As String = "styTanka"

    '実行可能なアプリケーションパス
    Private Const C_SIRINP_PGID As String = "D31" ' 仕入入力　(プログラムID)
    ''' <summary>
    ''' This executable file name goes with the program ID above.
    ''' </summary>
    Private Const C_SIRINP_EXENAME As String = "FkHb_D31.exe" ' 仕入入力　(実行ファイル名)

    Private Const C_XLS_SHEET_NM As String = "輸入経費リスト"                   '帳票シート名
    ''' <summary>
    ''' The two variant sheet names differ from the base name only by their ordering suffix:
    ''' supplier order and slip No order.
    ''' </summary>
    Private Const C_XLS_SHEET_NM_SIRSK_CD As String = "輸入経費リスト(仕入先順)"   '帳票シート名
    Private Const C_XLS_SHEET_NM_DEN_NO As String = "輸入経費リスト(伝票No順)"   '帳票シート名

    'テンプレートファイルでのデータ開始行
    Private Const C_DSN_START_ROW As Integer = 8

    'テンプレートファイルでのデータ列数
    Private Const C_DSN_COLS As Integer = 17
    ''' <summary>
    ''' A page prints 30 rows, of which 23 are detail rows, so 30 − 23 = 7 rows per page are not
    ''' detail lines.
    ''' </summary>
    Private Const C_DSN_PAGEROW As Integer = 30   '帳票印字行数
    Private Const C_DSN_MEI_CNT As Integer = 23   '明細表示行数

    'Excel連携マクロ定数(Excel→VBReport)
    Public Const C_XLS_CONVERT_FILENM As String = "\FkHb_HenkanMacro.xlsm"
    Public Const C_XLS_CONVERT_MACRONM As String = "gSubConvert_FromVBReport"

#End Region
#Region "{ 変数 }"
    '処理モード
    Private m_mode As MyMode
    Private _entryPermissionClass As Integer    'プログラム許可区分
    Private m_exePath_SirInp As String       'プログラムパス

    '帳票関連プロパティ
    Private m_xlsOutRowCount As Integer
    Public m_ExcelTemplateNm As String

    Private m_Design_StartRow As Integer       'テンプレートファイル開始行
    Private m_Design_Cols As Integer           'テンプレートファイル出力列数
    Private m_Design_PageRow As Integer        '帳票印字行数
    Private m_Design_MeiCnt As Integer         '明細表示行数
    Private m_Design_ShtNm As String           'テンプレート設計シート名

#End Region

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' AndAlso skips the container when Dispose runs with disposing False, and also when no
        ' components were ever created.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base form is disposed on every call, whatever the value of disposing.
        MyBase.Dispose(disposing)
    End Sub

End Class
