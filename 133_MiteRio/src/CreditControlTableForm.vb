' Designer half of a Windows Forms screen that extends FRM_COM01_001: it declares the form's
' labels, paired code boxes, date and text inputs, combos, check boxes, group boxes, a CellReport
' and a GcShortcut as WithEvents fields, so handlers in the other half can bind to their events.
' It also holds an Excel macro workbook name and macro name as public constants, and private
' fields for print settings, data count and output file names. Dispose frees the designer's
' component container before handing off to the base form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class CreditControlTableForm
    Inherits FRM_COM01_001

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only when disposing is True, meaning Dispose was called
        ' explicitly rather than from finalization. The null check covers a form whose designer
        ' created no container.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base form's disposal runs on both paths, whatever disposing is.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtDenDay As MiteRio.Ctl_GcColorDate
    Friend WithEvents lblSeqskRm_To As System.Windows.Forms.Label
    Friend WithEvents txtSeqskCd_To As MiteRio.Ctl_GcCdBox
    Friend WithEvents lblSeqskRm_Fr As System.Windows.Forms.Label
    Friend WithEvents txtSeqskCd_Fr As MiteRio.Ctl_GcCdBox
    Friend WithEvents lblPrinter As System.Windows.Forms.Label
    Friend WithEvents cboPrinter As Ctl_GcColorCombo
    Friend WithEvents lblJyuNo_Between As System.Windows.Forms.Label
    Friend WithEvents lblJyoken As System.Windows.Forms.Label
    Friend WithEvents chkPrintPrev As MiteRio.Ctl_ColorCheck
    Friend WithEvents txtTokskKbn5 As MiteRio.Ctl_GcColorText
    Friend WithEvents lblTokuKbn5Nm As System.Windows.Forms.Label
    Friend WithEvents txtTokskKbn4 As MiteRio.Ctl_GcColorText
    Friend WithEvents lblTokuKbn4Nm As System.Windows.Forms.Label
    Friend WithEvents txtTokskKbn3 As MiteRio.Ctl_GcColorText
    Friend WithEvents lblTokuKbn3Nm As System.Windows.Forms.Label
    Friend WithEvents txtTokskKbn2 As MiteRio.Ctl_GcColorText
    Friend WithEvents lblTokuKbn2Nm As System.Windows.Forms.Label
    Friend WithEvents txtTokskKbn1 As MiteRio.Ctl_GcColorText
    Friend WithEvents lblTokuKbn1Nm As System.Windows.Forms.Label
    Friend WithEvents btnKijitu As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cboZeiSyutuHou As MiteRio.Ctl_GcColorCombo
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents XlsxReport1 As AdvanceSoftware.VBReport.CellReport
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents ChkSai_Zero As Ctl_ColorCheck
    Friend WithEvents ChkYosin_Zero As Ctl_ColorCheck
    Friend WithEvents cboSyutuType As Ctl_GcColorCombo
    Friend WithEvents Label5 As Label
    Friend WithEvents GrpTudo As GroupBox
    Friend WithEvents txtTegDay As MiteRio.Ctl_GcColorDate
    Friend WithEvents Label7 As Label
    Friend WithEvents GrpKotei As GroupBox
    Friend WithEvents GrpPrint As GroupBox
    Friend WithEvents Label9 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents BusinessCombo As Ctl_GcColorCombo

    ''' <summary>
    ''' The value starts with a backslash, so appending it directly to a folder path that has no
    ''' trailing separator gives a full file path.
    ''' </summary>
    Public Const C_XLS_CONVERT_FILENM As String = "\FkHb_HenkanMacro.xlsm"              'ExcelマクロファイルNM
    Public Const C_XLS_CONVERT_MACRONM As String = "gSubConvert_FromVBReport"           'Excelマクロ処理名

    Private printInfo As DataTable              '印刷設定情報　DataTable
    Private dataMaxCnt As Integer               '印刷データの数
    Private OutPutName As String                'Excelファイル名称

    Private m_ExcelTemplateNm As String         'Excelテンプレート名称


End Class
