' Declares the designer half of a partial form class derived from FRM_COM01_001. It holds the
' controls the form hosts, constants for spreadsheet cell styles, for launching two external
' detail programs and for Excel sheet layouts, and fields for data sets, running totals and layout
' values read at run time. The Dispose override releases the designer's component container, then
' hands off to the base form's cleanup.
Option Explicit On
Imports GrapeCity.Win.Editors
Imports Microsoft.VisualBasic
Imports System.Windows.Forms
Imports System.Data
Imports System.Data.SqlClient
Imports AdvanceSoftware.VBFunction
Imports AdvanceSoftware.VBReport
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FRM_LS34_001
    Inherits FRM_COM01_001

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Range inputs come in From/To pairs: code boxes for two kinds of code, each with a label
    ''' beside it, plus a From/To pair of date boxes.
    ''' </summary>
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents spdMain As FarPoint.Win.Spread.FpSpread
    Friend WithEvents btnSyosai As System.Windows.Forms.Button
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents chkPreview As Ctl_ColorCheck
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblSirskRmFr As System.Windows.Forms.Label
    Friend WithEvents txtSirskCdFr As Ctl_GcCdBox
    Friend WithEvents txtKikanFr As Ctl_GcColorDate
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblSirskRmTo As System.Windows.Forms.Label
    Friend WithEvents txtSirskCdTo As Ctl_GcCdBox
    Friend WithEvents txtKikanTo As Ctl_GcColorDate
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents spdMain_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents XlsxReport1 As AdvanceSoftware.VBReport.CellReport
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents chkSirsk_Out As Ctl_ColorCheck
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblSihskRmTo As System.Windows.Forms.Label
    Friend WithEvents txtSihskCdTo As Ctl_GcCdBox
    Friend WithEvents lblSihskRmFr As System.Windows.Forms.Label
    Friend WithEvents txtSihskCdFr As Ctl_GcCdBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cboSirJigyou As Ctl_GcColorCombo
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cboZeiSyutuHou As Ctl_GcColorCombo

#Region "定数定義"

    ' フォーマット
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_TEXT_CENTER As String = "styTextCenter"
    Private Const C_STYLENAME_CURRENCY As String = "styCurrency"
    Private Const C_STYLENAME_TANKA As String = "styTanka"
    Private Const C_STYLENAME_SUR As String = "stySur"

    ' Spreadの縦行数
    Private Const C_SPD_ROWS As Integer = 2

    '詳細画面(仕入先入力)PG起動用
    Private Const C_SIRINP_PGID As String = "D31"
    ''' <summary>
    ''' Each program ID sits next to its executable name, so the D31 pair and the D81 pair must be
    ''' changed together.
    ''' </summary>
    Private Const C_SIRINP_EXENAME As String = "FkHb_D31.exe"

    '詳細画面(社員入力)PG起動用
    Private Const C_SHAINP_PGID As String = "D81"
    Private Const C_SHAINP_EXENAME As String = "FkHb_D81.exe"

    ' Excel帳票(未払金元帳_消込なし)
    Private Const C_XLS_SHEET_NM_KESINASI As String = "未払金元帳_消込なし"
    ''' <summary>
    ''' The 消込なし and 消込あり sheet names form a pair, and the 残高非表示 pair below repeats them with that
    ''' suffix, giving four sheet names in all.
    ''' </summary>
    Private Const C_XLS_SHEET_NM_KESIARI As String = "未払金元帳_消込あり"

    'Excel帳票(未払金元帳_消込なし_残高非表示)
    Private Const C_XLS_SHEET_NM_KESINASI_ZANNASI As String = "未払金元帳_消込なし_残高非表示"
    Private Const C_XLS_SHEET_NM_KESIARI_ZANNASI As String = "未払金元帳_消込あり_残高非表示"



    ' 定数定義
    Private Const C_DSN_START_ROW As Integer = 9
    ''' <summary>
    ''' The column counts match the four sheet-name constants one for one. A 消込あり layout has one
    ''' more column than its 消込なし counterpart, and each 残高非表示 layout has one fewer than its plain
    ''' form, so the counts run 15, 14, 14 and 13. Page-row length depends only on 消込, at 61 or 57
    ''' rows.
    ''' </summary>
    Private Const C_DSN_ROWS As Integer = 2
    Private Const C_DSN_PAGEROW_KESIARI As Integer = 61
    Private Const C_DSN_PAGEROW_KESINASI As Integer = 57
    Private Const C_DSN_COLS_KESIARI As Integer = 15
    Private Const C_DSN_COLS_KESINASI As Integer = 14
    Private Const C_DSN_COLS_KESIARI_ZANNASI As Integer = 14
    Private Const C_DSN_COLS_KESINASI_ZANNASI As Integer = 13


    'DefaultのExcelテンプレートNM
    Public Const C_XLS_CONVERT_FILENM = "\FkHb_HenkanMacro.xlsm"
    Public Const C_XLS_CONVERT_MACRONM = "gSubConvert_FromVBReport"


#End Region

#Region "変数定義"
    Private m_mode As MyMode                      'モード

    ''' <summary>
    ''' The two data sets and the two KeiStruct totals are separate fields, so each can be filled or
    ''' reset on its own.
    ''' </summary>
    Private m_ds As DataSet
    Private m_dsZan As DataSet
    Private m_denKei As KeiStruct                 '伝票計
    Private m_sirKei As KeiStruct                 '仕入先計
    Private m_nKyokaKbn_SirInp As Integer          '仕入入力詳細画面用部門権限区分
    Private m_nKyokaKbn_ShaInp As Integer          '社員入力詳細画面用部門権限区分

    '検索フル出力用
    Private m_exePath_SirInp As String
    Private m_exePath_ShaInp As String
    Private m_outPageCount As Integer
    Private m_xlsOutRowCount As Integer

    Public m_ExcelTemplateNm As String


    '読込んだExcel設計データの内容を保持
    Private m_Design_StartRow As Integer    '開始行
    ''' <summary>
    ''' These fields hold the start row, row count, column count, rows per page and sheet name from
    ''' design data read at run time, the same quantities the C_DSN_ constants give.
    ''' </summary>
    Private m_Design_Rows As Integer        '行数
    Private m_Design_Cols As Integer        '列数 
    Private m_Design_PageRow As Integer     '1頁当たりの表示行数
    Private m_Design_ShtNm As String        'シート名
#End Region

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components is disposed only when it is set and when the call comes from Dispose rather
        ' than a finalizer. The base class's Dispose runs in either case.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
