' Declares the controls, constants and state fields of a form derived from FRM_COM01_001, and
' releases its designer components on disposal. The controls cover search inputs, an FpSpread list
' with select-all and cancel-all buttons, print options and an Excel report object. The constants
' name template sheets and cell styles and give layout row counts. The form's other members read
' and update these fields and controls.
Imports GrapeCity.Win.Editors.Triggers
Imports FarPoint.Win

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FRM_DL18_001
    Inherits FRM_COM01_001

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Every control is declared WithEvents, so handlers with Handles clauses attach to whatever
    ''' instance the field holds. Friend lets other code in the same assembly reach them.
    ''' </summary>
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnSyosai As System.Windows.Forms.Button
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnAllChoose As System.Windows.Forms.Button
    Friend WithEvents btnAllCancel As System.Windows.Forms.Button
    Friend WithEvents spdBody As FarPoint.Win.Spread.FpSpread
    ''' <summary>
    ''' spdBody_Sheet1 is the sheet object of the spdBody spread, exposed as its own field so
    ''' sheet-level events can be handled directly.
    ''' </summary>
    Friend WithEvents spdBody_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents chkPreview As Ctl_ColorCheck
    Friend WithEvents txtPreSimeDate As Ctl_GcColorText
    Friend WithEvents chkOnlyPreSimeToksk As Ctl_ColorCheck
    Friend WithEvents lblPreSimeDate As System.Windows.Forms.Label
    Friend WithEvents lblBillHakkoDate As System.Windows.Forms.Label
    Friend WithEvents lblSimeDate As System.Windows.Forms.Label
    Friend WithEvents txtHakkoYmd As Ctl_GcColorDate
    Friend WithEvents txtSimeDate As Ctl_GcColorDate
    Friend WithEvents pnlHakkoKbn As System.Windows.Forms.Panel
    Friend WithEvents rdoHakkoAll As Ctl_ColorRadio
    Friend WithEvents rdoHakkoYet As Ctl_ColorRadio
    Friend WithEvents rdoHakkoAlready As Ctl_ColorRadio
    Friend WithEvents lblHakkoKbn As System.Windows.Forms.Label
    Friend WithEvents cboSort As Ctl_GcColorCombo
    Friend WithEvents Label2 As System.Windows.Forms.Label
    ''' <summary>
    ''' XlsxReport1 is a CellReport from the VBReport library and is used for the Excel output.
    ''' </summary>
    Friend WithEvents XlsxReport1 As AdvanceSoftware.VBReport.CellReport
    Friend WithEvents lblJigyo As System.Windows.Forms.Label
    Friend WithEvents cboJigyou As Ctl_GcColorCombo
    Friend WithEvents lblSeqskRmFr As System.Windows.Forms.Label
    Friend WithEvents txtSeqskCdFr As Ctl_GcCdBox
    Friend WithEvents lblToksk As System.Windows.Forms.Label
    Friend WithEvents chkGokeiSeiqsyo As Ctl_ColorCheck
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents chkInsatuOn_Hikae As Ctl_ColorCheck
    Friend WithEvents chkInsatuOn_Sei As Ctl_ColorCheck
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cboNyukinGrpKbn As Ctl_GcColorCombo
    Friend WithEvents Label65 As System.Windows.Forms.Label
    ''' <summary>
    ''' This folder dialog lets the user pick a folder, since its result is a path rather than a
    ''' file.
    ''' </summary>
    Friend WithEvents fbd As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents chkWRRenkei As Ctl_ColorCheck

#Region "定数宣言"

    ''' <summary>
    ''' These style names are plain string keys, so each one must stay distinct from the others.
    ''' </summary>
    Private Const C_STYLENAME_TEXT As String = "styText"                    ' セルスタイル名（文字列用）
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"         ' セルスタイル名（文字列(右寄せ)用）
    Private Const C_STYLENAME_TEXT_CENTER As String = "styTextCenter"       ' セルスタイル名（文字列(中央寄せ)用）
    Private Const C_STYLENAME_CURRENCY As String = "styCurrencyTextCnter"   ' セルスタイル名（通貨用）

    ''' <summary>
    ''' The four template sheet names come in pairs, one invoice sheet and one copy sheet for each
    ''' of the two layouts.
    ''' </summary>
    Private Const C_XLS_SHEET_NM_SEI As String = "請求書"           ' テンプレートシート名(請求書)
    Private Const C_XLS_SHEET_NM_HIKAE As String = "請求書_控"      ' テンプレートシート名(請求書控)
    ' ----- ↓↓↓ 20200302.仕様変更 ----- START -----
    Private Const C_XLS_SHEET_NM_GOKEI_SEI As String = "合計請求書"         ' テンプレートシート名(合計請求書)
    Private Const C_XLS_SHEET_NM_GOKEI_HIKAE As String = "合計請求書_控"    ' テンプレートシート名(合計請求書控)
    ' ----- ↑↑↑ 20200302.仕様変更 ----- END -----

    Private Const C_DSN_PAGEROW As Integer = 81     'デザイナー上の1ページの行数
    ''' <summary>
    ''' The standard layout allows 29 detail rows against 19 for the total-invoice layout. Its
    ''' per-entry row count is 2 against 3 for the total-invoice layout.
    ''' </summary>
    Private Const C_DSN_MEISAI_CNT As Integer = 29  'デザイン上の明細出力数(仕様変更対応に伴い23→29に変更)
    ' ----- ↓↓↓ 20200302.仕様変更 ----- START -----
    Private Const C_DSN_MEISAI_CNT_GOKEI_SEQ As Integer = 19    '合計請求書用デザイン上の明細出力数
    ' ----- ↑↑↑ 20200302.仕様変更 ----- END -----
    Private Const C_GYOSU As Integer = 2   '通常請求書1ページ分の行数
    ' ----- ↓↓↓ 20200302.仕様変更 ----- START -----
    Private Const C_GYOSU_GOKEI_SEQ As Integer = 3  '通常請求書1ページ分の行数(合計請求書用)
    ' ----- ↑↑↑ 20200302.仕様変更 ----- END -----

    '▼▼▼2016/09/06 Start
    ' 訂正依頼：事業所別請求書（交通権案件）_WRアップロード用帳票追加
    Private Const C_WR_FOLDERNAME_TEMP As String = "WRUploadTemp"        ' WRアップロード用テンポラリフォルダ名
    '▲▲▲2016/09/06 End

#End Region

#Region "変数宣言"

    Private m_mode As MyMode
    Private m_nowDocNm As String
    ''' <summary>
    ''' This field holds a single DataRow and is Nothing until something assigns it.
    ''' </summary>
    Private m_drSeqsk As DataRow
    Private m_SeiqNow As typSeiqInfo

    ''' <summary>
    ''' Unlike the other fields here, the template name is Public, so code outside the class can set
    ''' or read it.
    ''' </summary>
    Public m_ExcelTemplateNm As String

    '▼▼▼2016/09/06 Start
    ' 訂正依頼：事業所別請求書（交通権案件）_WRアップロード用帳票追加
    '▲▲▲2016/09/06 End

#End Region

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components stays Nothing when the designer created no container. The check also limits
        ' disposal to explicit Dispose calls and skips it on the finalizer path.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs on both paths, so the base form releases its own resources even when
        ' this class disposes nothing.
        MyBase.Dispose(disposing)
    End Sub

End Class
