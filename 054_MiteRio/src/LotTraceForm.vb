' Declares the designer-managed part of a form that derives from FRM_COM01_001: its controls,
' fixed settings and instance state. Dispose releases the designer's component container before
' handing off to the base class. The constants pair four program IDs with executable names and
' give the Excel sheet names and row and column layout. The fields hold per-area permission flags
' and launch paths, paging counters, the layout in use and the lists and node used while building
' tree views.
Imports LornefenCommonFunction
Imports LornefenCommonLibrary.Pro_LibCom01
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors
Imports AdvanceSoftware.VBReport
Imports LornefenCommonLibrary
Imports VBReport.Document

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class LotTraceForm
    Inherits FRM_COM01_001

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' AndAlso short-circuits, so components.Dispose is skipped when the container was never
        ' created, and also when Dispose is reached through the finalizer with disposing set to
        ' False.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs in every case, after the container is released, so the base class cleanup is never
        ' skipped.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label1 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents spdMain As FarPoint.Win.Spread.FpSpread
    Friend WithEvents btnSearch As Button
    Friend WithEvents lblTitle_Kikan As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents lblHinRm As Label
    Friend WithEvents txtHinCd As Ctl_GcCdBox
    Friend WithEvents txtKikanFr As Ctl_GcColorDate
    Friend WithEvents lblTitle_Hin As Label
    Friend WithEvents txtKikanTo As Ctl_GcColorDate
    ''' <summary>
    ''' spdMain holds two sheet views, this one and spdMain_Sheet2 declared further down.
    ''' </summary>
    Friend WithEvents spdMain_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents XlsxReport1 As AdvanceSoftware.VBReport.CellReport
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents lblTitle_Souko As Label
    Friend WithEvents lblSoukoNm As Label
    Friend WithEvents txtSoukoCd As Ctl_GcCdBox
    Friend WithEvents txtLotNo As Ctl_GcColorText
    Friend WithEvents lblTitle_Lot As Label
    Friend WithEvents Panel2 As Panel
    ''' <summary>
    ''' radTrace_B, radTrace_FE, radTrace_F and radTrace_Tree are four radio options. The FE suffix
    ''' also appears on the second Excel sheet name and its column count.
    ''' </summary>
    Friend WithEvents radTrace_B As Ctl_ColorRadio
    Friend WithEvents radTrace_FE As Ctl_ColorRadio
    Friend WithEvents radTrace_F As Ctl_ColorRadio
    Friend WithEvents lblTorihikiRm As Label
    Friend WithEvents txtTorihikiCd As Ctl_GcCdBox
    Friend WithEvents lblTitle_Torihiki As Label
    Friend WithEvents lblFukumu As Label
    Friend WithEvents cboDenpyo As Ctl_GcColorCombo
    Friend WithEvents lblTitleDenBnr As Label
    Friend WithEvents spdMain_Sheet2 As FarPoint.Win.Spread.SheetView
    Friend WithEvents btnspdSheetDel As Button
    Friend WithEvents pnlTree As Panel
    Friend WithEvents Label2 As Label
    Friend WithEvents lblTreeviewInfo As Label
    Friend WithEvents radTrace_Tree As Ctl_ColorRadio
    Friend WithEvents lblOrgLotKensuu As Label
    Friend WithEvents cboOrgLotNo As Ctl_GcColorCombo
    Friend WithEvents lblTitleOrgLot As Label

    ''' <summary>
    ''' Names of the spreadsheet cell styles. Each name is a string key, so a style must be
    ''' registered under exactly this text before it is looked up.
    ''' </summary>
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_COLOR As String = "styTextColor"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_TEXT_CENTER As String = "styTextCenter"
    Private Const C_STYLENAME_SUR As String = "stySur"
    Private Const C_STYLENAME_JUR As String = "styJur"
    Private Const C_STYLENAME_TANKA As String = "styTanka"
    Private Const C_STYLENAME_INTEGER As String = "styInteger"

    ''' <summary>
    ''' Four ID and executable pairs share the suffixes Uri, Sir, Nsk and Prd. They line up with the
    ''' four m_nKyokaKbn_ flags and the four m_exePath_ paths below.
    ''' </summary>
    Private Const C_URI_PGID As String = "D11"
    Private Const C_URI_EXENAME As String = "FkHb_D11.exe"
    Private Const C_SIR_PGID As String = "D31"
    Private Const C_SIR_EXENAME As String = "FkHb_D31.exe"
    Private Const C_NSK_PGID As String = "D41"
    Private Const C_NSK_EXENAME As String = "FkHb_D41.exe"
    Private Const C_PRD_PGID As String = "D61"
    Private Const C_PRD_EXENAME As String = "FkHb_D61.exe"

    'シート名
    Private Const C_XLS_SHEET_NM As String = "トレーサビリティ"
    ''' <summary>
    ''' Used together with C_DSN_COLS_FE, which is 11 columns against the 16 of the general layout.
    ''' </summary>
    Private Const C_XLS_SHEET_NM_FE As String = "トレースフォワート゛最終売上先"

    '開始行
    Private Const C_DSN_START_ROW As Integer = 9
    '行数
    Private Const C_DSN_ROWS As Integer = 1
    '列数
    Private Const C_DSN_COLS As Integer = 16
    Private Const C_DSN_COLS_FE As Integer = 11
    '改頁行数
    Private Const C_DSN_PAGEROW As Integer = 65


    ' 帳票印刷不具合(Excel分離するよう修正)
    '\で始めること
    Public Const C_XLS_CONVERT_FILENM As String = "\FkHb_HenkanMacro.xlsm"
    Public Const C_XLS_CONVERT_MACRONM As String = "gSubConvert_FromVBReport"

    'Mode
    Private m_mode As MyMode

    '内部変数
    Private m_ds As DataSet
    ''' <summary>
    ''' Has no initializer, so it stays Nothing until it is assigned.
    ''' </summary>
    Private m_dt As DataTable
    '許可Table用
    '許可有無
    Private m_nKyokaKbn_Uri As Integer
    ''' <summary>
    ''' The values are Integer rather than Boolean, so they can hold more than two states.
    ''' </summary>
    Private m_nKyokaKbn_Sir As Integer
    Private m_nKyokaKbn_Nsk As Integer
    Private m_nKyokaKbn_Prd As Integer
    '起動呼出用
    Private m_exePath_Uri As String
    Private m_exePath_Sir As String
    Private m_exePath_Nsk As String
    Private m_exePath_Prd As String


    ''' <summary>
    ''' Instance counters for output pages and written Excel rows. Both start at 0 when the form is
    ''' created.
    ''' </summary>
    Private m_outPageCount As Integer
    Private m_xlsOutRowCount As Integer
    Public m_ExcelTemplateNm As String
    ''' <summary>
    ''' Start row, rows, columns, page row and sheet name: the same five settings the constants give
    ''' fixed values for, held here so they can vary per run.
    ''' </summary>
    Private m_Design_StartRow As Integer
    Private m_Design_Rows As Integer
    Private m_Design_Cols As Integer
    Private m_Design_PageRow As Integer
    Private m_Design_ShtNm As String

    'ツリー作製用
    Private LotTreeView() As TreeView
    Private m_dtMain As DataTable

    '同じレベルでのノード数をカウント
    Private m_TempLotRenban As Integer
    Private m_TempBnrDataNo As String
    Private m_TempDenkuCd As String

    'lotnoの配列　ノードテキスト＆連番をここで保持して、すべてのノードにノードテキストや連番を登録する
    Private m_ListNodeText As List(Of String)
    Private m_ListLotRenban As List(Of Integer)

    'bnrdatanoのリスト trValueが入る　ノードテキストに成形した際に整合性を取る
    Private m_ListbnrDataNo As List(Of String)

    ''' <summary>
    ''' Holds a single TreeNode reference and is Nothing until it is assigned.
    ''' </summary>
    Private m_Node As TreeNode


End Class
