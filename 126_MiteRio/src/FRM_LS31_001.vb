' Declares the designer-side part of a form class built on FRM_COM01_001. It holds the form's
' controls: a FarPoint spread sheet for the list, code boxes with name labels for from/to ranges,
' date boxes for a period, combo boxes, and check boxes. It also holds the constants and fields
' the rest of the class shares. These cover spread style names, the program ID and executable
' pairs used to open three input programs, the Excel layout values for the VBReport CellReport
' output, and the per-form state: datasets, totals, permissions, launch paths and output counters.
Imports FarPoint.Win.Spread

Imports GrapeCity.Win.Editors

Imports AdvanceSoftware.VBReport

''' <summary>
''' 仕入先元帳クラス
''' </summary>
''' <remarks></remarks>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class FRM_LS31_001
    Inherits FRM_COM01_001

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' When disposing is False the call comes from finalization, so managed objects are left
        ' alone. The Nothing check covers a form whose designer never created a components
        ' container.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base dispose runs on both paths after the container is released, so the inherited
        ' form can free its own resources.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods with Handles clauses bind to these controls' events, and it rebinds
    ''' them if a control reference is replaced.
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
    Friend WithEvents Label4 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents lblSihskRmTo As Label
    Friend WithEvents txtSihskCdTo As Ctl_GcCdBox
    Friend WithEvents lblSihskRmFr As Label
    Friend WithEvents txtSihskCdFr As Ctl_GcCdBox
    Friend WithEvents Label8 As Label
    Friend WithEvents chkKaiKake As Ctl_ColorCheck
    Friend WithEvents chkMaeHarai As Ctl_ColorCheck
    Friend WithEvents chkGenKin As Ctl_ColorCheck
    Friend WithEvents Label6 As Label
    Friend WithEvents cboSirJigyou As Ctl_GcColorCombo
    Friend WithEvents Label9 As Label
    Friend WithEvents cboZeiSyutuHou As Ctl_GcColorCombo

#Region "セル列情報"
    'スプレッド表示
    'style名
    Private Const C_STYLENAME_TEXT As String = "styText"
    ''' <summary>
    ''' Style names are plain string keys, so each one must stay unique and be spelled the same
    ''' wherever the style is registered or looked up.
    ''' </summary>
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_TEXT_CENTER As String = "styTextCenter"
    Private Const C_STYLENAME_CURRENCY As String = "styCurrency"
    Private Const C_STYLENAME_TANKA As String = "styTanka"
    Private Const C_STYLENAME_SUR As String = "stySur"
    Private Const C_STYLENAME_JUR As String = "styJur"

    '行数
    Private Const C_SPD_ROWS As Integer = 2
#End Region


#Region "内部変数"

#Region "進行モード"
#End Region

    '----------------------------------------------------------------------
    '伝票入力の呼出情報設定
    '----------------------------------------------------------------------

    '仕入情報入力の呼出情報設定
    Private Const C_SIRINP_PGID As String = "D31"
    ''' <summary>
    ''' Each called program has a matching ID and executable-name pair, and the same pattern repeats
    ''' for all three programs.
    ''' </summary>
    Private Const C_SIRINP_EXENAME As String = "FkHb_D31.exe"

    '入金情報入力の呼出情報設定
    Private Const C_KEIINP_PGID As String = "D33"
    Private Const C_KEIINP_EXENAME As String = "FkHb_D33.exe"

    '買掛管理情報入力の呼出情報設定
    Private Const C_SHAINP_PGID As String = "D81"
    Private Const C_SHAINP_EXENAME As String = "FkHb_D81.exe"

    ' Excel出力時のシート名（帳票のシート名にする）
    Private Const C_XLS_SHEET_NM_KESINASI As String = "仕入先元帳_消込なし"
    ''' <summary>
    ''' The four sheet names cover every combination of with or without reconciliation and balance
    ''' shown or hidden. These are the same four cases as the column-count constants below.
    ''' </summary>
    Private Const C_XLS_SHEET_NM_KESIARI As String = "仕入先元帳_消込あり"
    Private Const C_XLS_SHEET_NM_KESINASI_ZANNASI As String = "仕入先元帳_消込なし_残高非表示"
    Private Const C_XLS_SHEET_NM_KESIARI_ZANNASI As String = "仕入先元帳_消込あり_残高非表示"

    ' 消込ありの場合のテンプレート 
    Public m_ExcelTemplateNm As String

    ' 「Excel出力-xlsx」ボタンで設計するExcelの書式設定項目
    Private m_Design_StartRow As Integer
    ''' <summary>
    ''' These five fields together describe one output layout: first data row, rows per record,
    ''' column count, rows per page and sheet name.
    ''' </summary>
    Private m_Design_Rows As Integer
    Private m_Design_Cols As Integer
    Private m_Design_PageRow As Integer
    Private m_Design_ShtNm As String

    ' Excel出力時に設計する項目値(消込あり) -------------------------------------------------------------------------------
    ' 消込ありデータの場合  データが表示される開始行の行番号
    Private Const C_DSN_START_ROW As Integer = 9
    ' 消込ありデータの場合  1レコード(会社,科目,補助科目,部門など)のExcel出力で何行使うか。
    Private Const C_DSN_ROWS As Integer = 2
    ' 消込ありデータの場合　1ページの行数
    Private Const C_DSN_PAGEROW_KESIARI As Integer = 61
    ' 消込ありデータの場合  列数
    Private Const C_DSN_COLS_KESIARI As Integer = 15
    ' 消込なしデータの場合  列数
    Private Const C_DSN_COLS_KESINASI As Integer = 14
    ' 消込ありで残高非表示　列数
    Private Const C_DSN_COLS_KESIARI_ZANNASI As Integer = 14
    ' 消込なしで残高非表示　列数
    Private Const C_DSN_COLS_KESINASI_ZANNASI As Integer = 13

    '----------------------------------------------------------------------------------------------------------------

    ' Excel変換マクロ
    Public Const C_XLS_CONVERT_FILENM As String = "\FkHb_HenkanMacro.xlsm"
    ''' <summary>
    ''' The file name carries its own leading backslash, so it is appended to a folder path with no
    ''' extra separator.
    ''' </summary>
    Public Const C_XLS_CONVERT_MACRONM As String = "gSubConvert_FromVBReport"

    Private m_mode As MyMode            '処理モード

    Private m_ds As DataSet             'データセット
    ''' <summary>
    ''' Brought-forward balances are kept in a dataset apart from the main data, so the two are
    ''' filled and read separately.
    ''' </summary>
    Private m_dsZan As DataSet          '繰越残データセット
    Private m_denKei As KeiStruct       '伝票計
    Private m_sirKei As KeiStruct       '仕入計

    ''' <summary>
    ''' There is one permission value for each of the three called programs, in the same order as
    ''' their launch paths below.
    ''' </summary>
    Private m_nKyokaKbn_SirInp As Integer   '利用者の権限（仕入情報入力）
    Private m_nKyokaKbn_KeiInp As Integer   '利用者の権限（入金情報入力）
    Private m_nKyokaKbn_ShaInp As Integer   '利用者の権限（買掛情報入力）

    Private m_exePath_SirInp As String       '仕入情報入力起動パス
    Private m_exePath_KeiInp As String       '入金情報入力起動パス
    Private m_exePath_ShaInp As String       '買掛情報入力起動パス

    ''' <summary>
    ''' These counters live on the form, so their values persist between calls until they are reset.
    ''' </summary>
    Private m_outPageCount As Integer       'Excel出力のページカウント
    Private m_xlsOutRowCount As Integer     'Excel出力の行カウント
#End Region


End Class
