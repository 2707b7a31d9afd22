' Declares the controls and fixed settings of a Windows Forms print screen that inherits from
' FRM_COM01_001. The screen has option groups, date and number range inputs, a code box, a combo
' box, a spreadsheet grid with select-all and clear buttons, and check boxes for preview and for
' each output document. Output goes through an Excel cell report component, using named sheets for
' the delivery slip, its copy, the invoice and a three-part layout. The delivery slip and invoice
' layouts use 73-row pages with 24 detail rows. The three-part layout uses 80-row pages with 5
' detail rows.
Option Explicit On

Imports GrapeCity.Win.Editors
Imports MiteRio.FKDef

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class DeliveryInvoicePrintForm
    Inherits FRM_COM01_001

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The component container is released only when disposing is true, meaning an explicit
        ' Dispose call rather than finalization. The Nothing check covers a form built with no
        ' designer components.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs in both branches, so the inherited form frees its own resources even
        ' when there is no container.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each control field is WithEvents, so any handler with a Handles clause for it is attached
    ''' when the field is assigned and detached when it is reassigned.
    ''' </summary>
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnSyosai As System.Windows.Forms.Button
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents pnlHakkoKbn As System.Windows.Forms.Panel
    Friend WithEvents rdoHakkoAll As Ctl_ColorRadio
    Friend WithEvents rdoHakkoYet As Ctl_ColorRadio
    Friend WithEvents rdoHakkoAlready As Ctl_ColorRadio
    Friend WithEvents lblHakkoKbn As System.Windows.Forms.Label
    Friend WithEvents lblNoUsed02 As System.Windows.Forms.Label
    Friend WithEvents lblDataCnt As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnAllChoose As System.Windows.Forms.Button
    Friend WithEvents btnAllCancel As System.Windows.Forms.Button
    ''' <summary>
    ''' The grid control and its first sheet are held as separate fields, so code can work on rows
    ''' and cells through the sheet without going through the control.
    ''' </summary>
    Friend WithEvents spdBody As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spdBody_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents chkPreview As Ctl_ColorCheck
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents radKeijoAll As Ctl_ColorRadio
    Friend WithEvents AccountedOnRadio As Ctl_ColorRadio
    Friend WithEvents radKeijoOff As Ctl_ColorRadio
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblEstDate As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    ''' <summary>
    ''' The To box is declared before the From box here, but declaration order has no effect on
    ''' layout or tab order.
    ''' </summary>
    Friend WithEvents ChangeDateToBox As Ctl_GcColorDate
    Friend WithEvents ChangeDateFromBox As Ctl_GcColorDate
    ''' <summary>
    ''' The Excel cell report component that writes output into the workbook sheets named by the
    ''' sheet name constants below.
    ''' </summary>
    Friend WithEvents XlsxReport1 As AdvanceSoftware.VBReport.CellReport
    Friend WithEvents lblTokskNm As System.Windows.Forms.Label
    Friend WithEvents txtTokskCd As Ctl_GcCdBox
    Friend WithEvents lblToksk As System.Windows.Forms.Label
    Friend WithEvents txtDenNoTo As Ctl_GcColorText
    Friend WithEvents txtDenNoFr As Ctl_GcColorText
    Friend WithEvents lblNoUsed03 As System.Windows.Forms.Label
    Friend WithEvents lblEstNo As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtDenYmdTo As Ctl_GcColorDate
    Friend WithEvents txtDenYmdFr As Ctl_GcColorDate
    Friend WithEvents chkWRRenkei As Ctl_ColorCheck
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents chkInsatuOn_NouhinHikae As Ctl_ColorCheck
    Friend WithEvents chkInsatuOn_Nouhin As Ctl_ColorCheck
    Friend WithEvents chkInsatuOn_3ren As Ctl_ColorCheck
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents chkInsatuOn_Seikyu As Ctl_ColorCheck
    Friend WithEvents BusinessCombo As Ctl_GcColorCombo
    Friend WithEvents lblJigyo As System.Windows.Forms.Label

#Region " 定数宣言 "

    ''' <summary>
    ''' スタイルシート名称定数
    ''' </summary>
    Private Const C_STYLENAME_TEXT As String = "styText"
    ''' <summary>
    ''' These strings name cell styles and are looked up by name, so they must match the style names
    ''' registered where they are used.
    ''' </summary>
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_TEXT_CENTER As String = "styTextCenter"
    Private Const C_STYLENAME_CURRENCY As String = "styCurrencyTextCnter"
    ''' <summary>
    ''' 出力帳票シート名定数
    ''' </summary>
    Private Const C_XLS_SHEET_NM_NOHIN As String = "納品書"
    ''' <summary>
    ''' These are the sheet names in the output workbook: delivery slip copy, invoice and three-part
    ''' layout, with the delivery slip sheet declared just above.
    ''' </summary>
    Private Const C_XLS_SHEET_NM_NOHIN_HIKAE As String = "納品書_控"
    Private Const C_XLS_SHEET_NM_SEIKYU As String = "請求書"
    Private Const C_XLS_SHEET_NM_3REN As String = "３連形式"

    ''' <summary>
    ''' 帳票ページ行数定数(納品、請求書)
    ''' </summary>
    Private Const C_DSN_PAGEROW As Integer = 73
    ''' <summary>
    ''' 帳票明細行数定数(納品、請求書)
    ''' </summary>
    Private Const C_DSN_MEISAI_CNT As Integer = 24
    ''' <summary>
    ''' 帳票ページ行数定数(３連形式)
    ''' </summary>
    Private Const C_DSN_PAGEROW_3REN As Integer = 80
    ''' <summary>
    ''' 帳票明細行数定数(３連形式)
    ''' </summary>
    Private Const C_DSN_MEISAI_CNT_3REN As Integer = 5

    ''' <summary>
    ''' 付属行数
    ''' </summary>
    Private Const C_GYOSU As Integer = 2

    ''' <summary>
    ''' WRフォルダ名定数
    ''' </summary>
    Private Const C_WR_FOLDERNAME_TEMP As String = "WRUploadTemp"

#End Region

#Region " 変数宣言 "


    ''' <summary>出力済除外対象ClassIDフラグ（0：除外なし 1：見積、紐付受注、依頼以外を除外</summary>
    Private m_PriSkipFl As Integer
    ''' <summary>フォームのモード </summary>
    Private m_mode As MyMode
    ''' <summary>データセットクラス</summary>
    Private _dataSet As DataSet

    ''' <summary>画面上で選択された帳票タブ </summary>
    Private m_nowDocNm As String
    ''' <summary>明細行数表クラス取得カウント用 </summary>
    Private m_meisaiCnt As Integer

    ''' <summary>Excelテンプレート</summary>
    Public m_ExcelTemplateNm As String

    ' インボイス制度に沿って集約を行う


#End Region


End Class
