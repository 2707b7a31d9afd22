' Declares the controls and settings of a search-and-list form derived from MiteRio.FRM_COM01_001.
' The controls are paired From/To code boxes and date boxes, a warehouse code box, an ordering
' combo, two price radio buttons, a preview check, a Spread grid and a VBReport CellReport.
' Constants set the grid styles, the rows per record, four external programs, and the Excel
' template layout with its conversion macro. Private fields hold the search DataSets, per-program
' access and path values, and the report layout actually in use.
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields
Imports AdvanceSoftware.VBReport10

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class FRM_LZ12_001
    Inherits MiteRio.FRM_COM01_001

    'フォームはコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The disposing flag separates an explicit Dispose from finalization, and components stays
        ' Nothing when the designer created no container, so both checks are needed before
        ' releasing it.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs on both paths so FRM_COM01_001 can release its own resources.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handler methods bind to these controls through Handles clauses.
    ''' </summary>
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label1 As Label
    Friend WithEvents spdMain As FarPoint.Win.Spread.FpSpread
    Friend WithEvents btnSyosai As Button
    Friend WithEvents btnSearch As Button
    Friend WithEvents chkPreview As Ctl_ColorCheck
    Friend WithEvents Label2 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents lblHinRmFr As Label
    Friend WithEvents txtHinCdFr As Ctl_GcCdBox
    Friend WithEvents txtKikanFr As Ctl_GcColorDate
    Friend WithEvents Label3 As Label
    Friend WithEvents lblHinRmTo As Label
    Friend WithEvents txtHinCdTo As Ctl_GcCdBox
    Friend WithEvents txtKikanTo As Ctl_GcColorDate
    Friend WithEvents Label7 As Label
    Friend WithEvents spdMain_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents lblTikuTitle As Label
    Friend WithEvents lblSoukoNm As Label
    Friend WithEvents txtSoukoCd As Ctl_GcCdBox
    Friend WithEvents Label4 As Label
    Friend WithEvents lblCase As Label
    Friend WithEvents cboHinNarabi As Ctl_GcColorCombo
    Friend WithEvents Label6 As Label
    Friend WithEvents XlsxReport1 As AdvanceSoftware.VBReport.CellReport
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents pnlMark As Panel
    Friend WithEvents radUriTnk As Ctl_ColorRadio
    Friend WithEvents radGenTnk As Ctl_ColorRadio
    Friend WithEvents Label8 As Label

#Region "定数定義"
    '各シート固有定数（背景色・罫線はデザイン定義が赤い枠のためセル属性で設定）

    Private Const C_STYLENAME_TEXT As String = "styText"
    ''' <summary>
    ''' Each style name is a String key, so the same constant must be used wherever the style is
    ''' registered and applied.
    ''' </summary>
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_TEXT_CENTER As String = "styTextCenter"
    Private Const C_STYLENAME_CURRENCY As String = "styCurrency"
    Private Const C_STYLENAME_TANKA As String = "styTanka"
    Private Const C_STYLENAME_SUR As String = "stySur"
    Private Const C_STYLENAME_JUR As String = "styJur"

    ''' <summary>
    ''' A record takes one grid row normally and two in the case layout; m_spdRows holds whichever
    ''' count is in use.
    ''' </summary>
    Private Const C_SPD_ROWS As Integer = 1                 'データ一覧の行数(通常)
    Private Const C_SPD_ROWS_USECASE As Integer = 2         'データ一覧の行数(ケース使用)

    '起動先画面情報
    Private Const C_URIINP_PGID As String = "D11"
    ''' <summary>
    ''' Program IDs and executable names come in four pairs, each matching one access-level field
    ''' and one path field below.
    ''' </summary>
    Private Const C_URIINP_EXENAME As String = "FkHb_D11.exe"
    Private Const C_SIRINP_PGID As String = "D31"
    Private Const C_SIRINP_EXENAME As String = "FkHb_D31.exe"
    Private Const C_NSKINP_PGID As String = "D41"
    Private Const C_NSKINP_EXENAME As String = "FkHb_D41.exe"
    Private Const C_PRDINP_PGID As String = "D61"
    Private Const C_PRDINP_EXENAME As String = "FkHb_D61.exe"

    '<<<<<<<<<<<<<<<<<<<<エクセル出力>>>>>>>>>>>>>>>>>>>>>>>>>>

    '(帳票個別)
    Private Const C_XLS_SHEET_NM As String = "商品台帳"
    Private Const C_XLS_SHEET_NM_USECASE As String = "商品台帳_ケース使用"

    'エクセル吐き出し用
    'デザイン行と列
    Private Const C_DSN_START_ROW As Integer = 9 '開始行
    ''' <summary>
    ''' Template layout: data starts at row 9, each record uses 2 rows across 14 columns, and a page
    ''' holds 57 rows.
    ''' </summary>
    Private Const C_DSN_ROWS As Integer = 2 '行数（共通1のテンプレ）
    Private Const C_DSN_COLS As Integer = 14 '列数
    Private Const C_DSN_PAGEROW As Integer = 57 '1ページの行数
    Private Const C_DSN_ROWS_USECASE As Integer = 2 '行数（共通のテンプレ）
    '<<<<<<<<<<<<<<<<<<<<<エクセル出力>>>>>>>>>>>>>>>>>>>>>>>>>>

    Public Const C_XLS_CONVERT_FILENM As String = "\FkHb_HenkanMacro.xlsm"
    ''' <summary>
    ''' The file-name constant starts with a backslash so it can be appended directly to a folder
    ''' path; this macro is looked up inside that workbook.
    ''' </summary>
    Public Const C_XLS_CONVERT_MACRONM As String = "gSubConvert_FromVBReport"

#End Region

#Region "入出力項目定義"
#Region "変数定義"

    '   入出力項目に関する変数定義

    '   単一画面入出力制御用変数
    Private m_mode As MyMode            '処理モード

#End Region

#Region "集合定数定義"

    '   単一画面入出力制御用集合定数定義


#End Region
#End Region

#Region "変数宣言"
    Private m_ds As DataSet             '検索データセット
    ''' <summary>
    ''' A second DataSet is kept apart from m_ds so remaining-quantity data does not mix with the
    ''' listed search results.
    ''' </summary>
    Private m_dsZan As DataSet          '検索データセット(残数計算用)

    Private m_hinKei As KeiStruct       '品名階層構造体

    '起動先画面毎のアクセス権限区分
    Private m_nKyokaKbn_UriInp As Integer           '売上入力
    ''' <summary>
    ''' Access levels are stored per launch target, so each target can be allowed or refused on its
    ''' own.
    ''' </summary>
    Private m_nKyokaKbn_SirInp As Integer           '仕入入力
    Private m_nKyokaKbn_NskInp As Integer           '入出庫入力
    Private m_nKyokaKbn_PrdInp As Integer           '商品台帳入力

    '起動先画面毎の実行ファイルパス
    Private m_exePath_UriInp As String              '売上入力
    Private m_exePath_SirInp As String              '仕入入力
    Private m_exePath_NskInp As String              '入出庫入力
    Private m_exePath_PrdInp As String              '商品台帳入力

    'データスプレッド行数
    Private m_spdRows As Integer

    '帳票出力用項目

    'xls帳票出力用項目
    Private m_xlsOutRowCount As Integer             '帳票出力行数カウンタ
    Public m_ExcelTemplateNm As String              'エクセル帳票のテンプレートファイル名
    ''' <summary>
    ''' These working copies let the normal or case layout constants be chosen at runtime, with
    ''' m_Design_ShtNm taking either sheet-name string.
    ''' </summary>
    Private m_Design_StartRow As Integer            '開始行
    Private m_Design_Rows As Integer                '行数
    Private m_Design_Cols As Integer                '列数
    Private m_Design_PageRow As Integer             '1ページの行数
    Private m_Design_ShtNm As String                'エクセル出力シート番号
#End Region

End Class
