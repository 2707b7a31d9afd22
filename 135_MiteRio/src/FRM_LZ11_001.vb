' Declares the designer-built controls and private state of a product stock list form that
' inherits FRM_COM01_001. Filter inputs cover two date ranges, a warehouse code, a product code
' range, a lot number text, and a lot flag checkbox, and results are shown in the spdMain grid. A
' report viewer and a cell report component sit beside constants for an Excel template. The
' by-product and by-lot layouts share one template file but differ in sheet name and column count.
' Dispose releases the designer container before the base form cleans up.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FRM_LZ11_001
    Inherits FRM_COM01_001

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components stays Nothing when the designer added no container-owned component, and when
        ' disposing is False (the finalizer path) managed members must not be touched, so both
        ' conditions guard the call.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs whether or not the container was disposed, so the inherited form's cleanup always
        ' happens.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cboTyohyo As Ctl_GcColorCombo
    Friend WithEvents spdMain As FarPoint.Win.Spread.FpSpread
    Friend WithEvents btnSyosai As System.Windows.Forms.Button
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents chkPreview As Ctl_ColorCheck
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtYmdFr As Ctl_GcColorDate
    Friend WithEvents Label3 As System.Windows.Forms.Label
    ''' <summary>
    ''' Sheet view belonging to the spdMain grid.
    ''' </summary>
    Friend WithEvents spdMain_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents ViewerControl1 As AdvanceSoftware.VBReport.ViewerControl
    Friend WithEvents XlsxReport1 As AdvanceSoftware.VBReport.CellReport
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents txtLotNo_Aimai As Ctl_GcColorText
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents lblTikuTitle As System.Windows.Forms.Label
    Friend WithEvents lblTitleLotFl As System.Windows.Forms.Label
    Friend WithEvents chkLotFl_Fukumu As Ctl_ColorCheck
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblSoukoNm As System.Windows.Forms.Label
    Friend WithEvents txtSoukoCd As Ctl_GcCdBox
    Friend WithEvents lblHinRmTo As System.Windows.Forms.Label
    Friend WithEvents lblHinRmFr As System.Windows.Forms.Label
    Friend WithEvents txtHinCdTo As Ctl_GcCdBox
    Friend WithEvents txtHinCdFr As Ctl_GcCdBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtYmdTo As Ctl_GcColorDate
    Friend WithEvents lblSellByYmdKugiri As System.Windows.Forms.Label
    Friend WithEvents txtSellByYmd_To As Ctl_GcColorDate
    Friend WithEvents txtSellByYmd_Fr As Ctl_GcColorDate
    Friend WithEvents lblSellByYmdTitle As System.Windows.Forms.Label

    '===================================================
    ' 定数
    '===================================================
    Private Const C_TYOHYO_HIN As String = "商品別"
    ''' <summary>
    ''' Display text for the two report kinds; these are character-for-character the same as
    ''' C_XLS_SHEET_NM_HIN and C_XLS_SHEET_NM_LOT.
    ''' </summary>
    Private Const C_TYOHYO_LOT As String = "ロット別"

#Region "FP定数"

#End Region

#Region "帳票関連定数"
    ''' <summary>
    ''' Style names are plain strings, so renaming one means changing every place that registers or
    ''' looks up that same name.
    ''' </summary>
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_SUR As String = "stySur"
    Private Const C_STYLENAME_JUR As String = "styJur"
    Private Const C_STYLENAME_NAGASA As String = "styNagasa"
    Private Const C_STYLENAME_TANKA As String = "styTanka"
    Private Const C_STYLENAME_INTEGER As String = "styInteger"
#End Region

#Region "表示列幅"
    ''' <summary>金額欄の標準列幅</summary>
    Private Const C_COLWIDTH_KIN As Integer = 110
#End Region

    ''' <summary>
    ''' C_URIDAI_PGID and C_URIDAI_EXENAME identify one separate program by its id and its
    ''' executable file name.
    ''' </summary>
    Private Const C_URIDAI_PGID As String = "LZ12"
    Private Const C_URIDAI_EXENAME As String = "FkHb_LZ12.exe"

#Region "Excel帳票出力用に追加"
    ''' <summary>
    ''' The leading backslash lets this name be appended directly to a folder path that has no
    ''' trailing separator; both report kinds use this one file and differ only by sheet name.
    ''' </summary>
    Private Const C_XLS_FMT_FILENM As String = "\FkHb_ListFmtLZ11_商品在庫一覧表.xlsx"
    Private Const C_XLS_SHEET_NM_HIN As String = "商品別"
    Private Const C_XLS_SHEET_NM_LOT As String = "ロット別"

    ''' <summary>
    ''' Template layout: records start at row 7 and take 2 rows each, and a page spans 45 rows, so
    ''' 45 / 2 gives 22 whole records with one row spare.
    ''' </summary>
    Private Const C_DSN_START_ROW As Integer = 7
    Private Const C_DSN_ROWS As Integer = 2
    Private Const C_DSN_PAGEROW As Integer = 45
    ''' <summary>
    ''' Column counts differ by report kind: 14 for the by-product sheet, 10 for the by-lot sheet.
    ''' </summary>
    Private Const C_DSN_COLS_HIN As Integer = 14
    Private Const C_DSN_COLS_LOT As Integer = 10

#End Region


    Private m_mode As MyMode        'メイン処理モード

    ''' <summary> データセット </summary>
    Private m_ds As DataSet

    ''' <summary> グループマスタデータセット </summary>
    Private m_dsGroup As DataSet

    ''' <summary> 倉庫マスタデータセット </summary>
    Private m_dsSouko As DataSet

    ''' <summary>在庫一覧権限区分 　1:許可　2:禁止</summary>
    '''<remarks>0:権限なし(初期変数値)</remarks>
    Private m_nKyokaKbn_Zaidai As Integer

    Private m_exePath_Zaidai As String

#Region "Excel帳票出力用に追加"
    ''' <summary>発生順 出力件数用カウント</summary>
    Private m_outPageCount As Integer
    ''' <summary>実際に行が出力されるロジック上のカウント</summary>
    Private m_xlsOutRowCount As Integer
    ''' <summary>帳票フォーマットのシート名</summary>
    Private m_Design_SheetNm As String
    ''' <summary>帳票フォーマットの1行目の行数</summary>
    Private m_Design_StartRow As Integer
    ''' <summary>帳票フォーマット行単位 1レコードの行数</summary>
    Private m_Design_Rows As Integer
    ''' <summary>帳票フォーマット設定でワイドに指定された列数</summary>
    Private m_Design_Cols As Integer
    ''' <summary>帳票フォーマット設定の1ページの設定行数</summary>
    Private m_Design_PageRow As Integer

#End Region

End Class
