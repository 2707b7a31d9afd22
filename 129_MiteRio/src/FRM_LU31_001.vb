' Holds the designer half of a form derived from FRM_COM01_001: its controls, the designer
' component container, and constants and fields for building a spreadsheet report. Dispose
' releases the component container before handing off to the base form. The constants fix two
' executable names, four worksheet names, a macro workbook and macro name, and the row and column
' counts of the report design. The m_Design_* fields keep one design's start row, row count,
' column count, page rows and sheet name, and the m_ds and m_dsZan data sets hold report data, all
' for use by the rest of the class.
Imports System.Text

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class FRM_LU31_001
    Inherits MiteRio.FRM_COM01_001

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only when disposing is True; a finalizer-driven call
        ' skips them, and components stays Nothing if the designer added none.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base form is disposed on both paths, and only after this class's own components.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    '注意: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label1 As Label
    Friend WithEvents spdMain As FarPoint.Win.Spread.FpSpread
    Friend WithEvents btnSyosai As Button
    Friend WithEvents btnSearch As Button
    Friend WithEvents chkPreview As Ctl_ColorCheck
    Friend WithEvents Label2 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents lblTokskRmFr As Label
    Friend WithEvents txtTokskCdFr As Ctl_GcCdBox
    Friend WithEvents txtKikanFr As Ctl_GcColorDate
    Friend WithEvents Label3 As Label
    Friend WithEvents lblTokskRmTo As Label
    Friend WithEvents txtTokskCdTo As Ctl_GcCdBox
    Friend WithEvents txtKikanTo As Ctl_GcColorDate
    Friend WithEvents Label7 As Label
    Friend WithEvents spdMain_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents XlsxReport1 As AdvanceSoftware.VBReport.CellReport
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents Label4 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents chkToksk_Out As Ctl_ColorCheck
    Friend WithEvents Label10 As Label
    Friend WithEvents lblSeqskRmTo As Label
    Friend WithEvents txtSeqskCdTo As Ctl_GcCdBox
    Friend WithEvents lblSeqskRmFr As Label
    Friend WithEvents txtSeqskCdFr As Ctl_GcCdBox
    Friend WithEvents chkGenkin As Ctl_ColorCheck
    Friend WithEvents chkMaeUke As Ctl_ColorCheck
    Friend WithEvents chkUriKake As Ctl_ColorCheck
    Friend WithEvents Label6 As Label
    Friend WithEvents cboTokJigyou As Ctl_GcColorCombo
    Friend WithEvents Label9 As Label
    Friend WithEvents cboZeiSyutuHou As Ctl_GcColorCombo

    Const C_SPD_ROWS As Integer = 2

    Const C_URIINP_EXENAME As String = "FkHb_D11.exe"
    Const C_NYKINP_EXENAME As String = "FkHb_D71.exe"

    ''' <summary>
    ''' The four sheet names pair two variants (消込なし and 消込あり) with an optional 残高非表示 form, giving
    ''' four layouts.
    ''' </summary>
    Const C_XLS_SHEET_NM_KESINASI As String = "得意先元帳_消込なし"
    Const C_XLS_SHEET_NM_KESIARI As String = "得意先元帳_消込あり"
    Const C_XLS_SHEET_NM_KESINASI_ZANNASI As String = "得意先元帳_消込なし_残高非表示"
    Const C_XLS_SHEET_NM_KESIARI_ZANNASI As String = "得意先元帳_消込あり_残高非表示"

    Const C_DSN_START_ROW As Integer = 9        '書式設定の開始行
    Const C_DSN_ROWS As Integer = 2       '書式設定時の行数（2行分くっつけて書式設定してあるため、毎回２ずつ増やしながら行をコピーしていく　※消込あり）


    '※２行1セットなのでページ当たりの行は２で割り切れる数にすること！
    Const C_DSN_PAGEROW_KESIARI As Integer = 61      '消込あり:縦方向１ページあたりに何行収まるか（部分印刷、ページ設定等で見えない行は除外）★XLS設定（列非表示、行非表示、印刷範囲）換えたらここを直す！
    ''' <summary>
    ''' Both column constants are 14, so these two layouts have the same width.
    ''' </summary>
    Const C_DSN_COLS_KESINASI As Integer = 14   '消込なし:横方向の列数(消込あり)
    Const C_DSN_COLS_KESIARI_ZANNASI As Integer = 14   '消込あり・残高なし:横方向の列数

    Public Const C_XLS_CONVERT_FILENM As String = "\FkHb_HenkanMacro.xlsm"
    Public Const C_XLS_CONVERT_MACRONM As String = "gSubConvert_FromVBReport"

    Dim m_mode As MyMode

    Dim m_ds As DataSet
    Dim m_dsZan As DataSet      '残高サブレポート

    '小計・計定義クラス
    Dim m_denKei As KeiStruct   '計
    ''' <summary>
    ''' m_denKei and m_tokKei are separate KeiStruct fields, so the total and the subtotal are held
    ''' apart.
    ''' </summary>
    Dim m_tokKei As KeiStruct   '小計

    '権限
    Private m_nKyokaKbn_UriInp As Integer
    ''' <summary>
    ''' Both permission values are Integer fields and read as 0 until assigned.
    ''' </summary>
    Private m_nKyokaKbn_NykInp As Integer

    '連携exeパス
    Private m_exePath_UriInp As String
    ''' <summary>
    ''' Both paths are Nothing until assigned, so any use before then must tolerate a missing value.
    ''' </summary>
    Private m_exePath_NykInp As String

    ''' <summary>１シートに出力されるページ数</summary>
    ''' <remarks></remarks>
    Private m_outPageCount As Integer

    ''' <summary>実際にExcelに出力された行数（EXCEL行挿入のため、CellPosition.D_ROWSにはカウントしない）</summary>
    ''' <remarks></remarks>
    Private m_xlsOutRowCount As Integer

    ''' <summary>エクセルに渡すテンプレート</summary>
    Public m_ExcelTemplateNm As String

    ''' <summary>デザイン開始行</summary>
    ''' <remarks></remarks>
    Private m_Design_StartRow As Integer

    ''' <summary>デザイン明細行数</summary>
    ''' <remarks></remarks>
    Private m_Design_Rows As Integer

    ''' <summary>デザイン列数</summary>
    ''' <remarks></remarks>
    Private m_Design_Cols As Integer

    ''' <summary>デザイン</summary>
    ''' <remarks></remarks>
    Private m_Design_PageRow As Integer

    ''' <summary>デザインシート名</summary>
    ''' <remarks></remarks>
    Private m_Design_ShtNm As String


End Class
