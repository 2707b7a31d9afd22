' Holds the declarations for the 発注明細表 form: the WithEvents controls for the search conditions,
' the spread with its sheets, and the report and shortcut components, plus constants and the state
' that this partial class shares with its other parts. Controls are typed WithEvents so handlers
' elsewhere in the class can bind to them with Handles clauses. The only logic here is the Dispose
' override, which releases the designer container before passing control to the base form.
Option Explicit On

Imports VB = Microsoft.VisualBasic

Imports GrapeCity.Core
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Interop
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports ACOM01.MDL_COM0
Imports ACOM01.MDL_COM01

''' <summary>
''' PurchaseDetailForm 発注明細表
''' </summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class PurchaseDetailForm
    Inherits FRM_COM01_001

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    ''' <summary>
    ''' The date, item-code and delivery-date criteria are each declared as a pair of same-typed
    ''' controls ending in Fr/To or From/To, so each pair's two bounds behave alike.
    ''' </summary>
    Friend WithEvents txtDenYmdFr As Ctl_GcColorDate
    Friend WithEvents cboKey3 As Ctl_GcColorCombo
    Friend WithEvents cboKey2 As Ctl_GcColorCombo
    Friend WithEvents cboKey1 As Ctl_GcColorCombo
    Friend WithEvents spdMain As FarPoint.Win.Spread.FpSpread
    ''' <summary>
    ''' The spread has two sheets declared as fields, spdMain_Sheet1 and spdMain_Sheet3.
    ''' </summary>
    Friend WithEvents spdMain_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents btnSyosai As System.Windows.Forms.Button
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents txtDenYmdTo As Ctl_GcColorDate
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents chkPreview As Ctl_ColorCheck
    Friend WithEvents Label8 As Label
    Friend WithEvents spdMain_Sheet3 As FarPoint.Win.Spread.SheetView
    ''' <summary>
    ''' This report component is kept as a form field, so its lifetime follows the form's.
    ''' </summary>
    Friend WithEvents XlsxReport1 As AdvanceSoftware.VBReport.CellReport
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents txtSirskCd As Ctl_GcCdBox
    Friend WithEvents lblTokskRm As Label
    Friend WithEvents txtHinCdTo As Ctl_GcCdBox
    Friend WithEvents txtHinCdFr As Ctl_GcCdBox
    Friend WithEvents Label5 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents DeliveryDateTo As Ctl_GcColorDate
    Friend WithEvents DeliveryDateFrom As Ctl_GcColorDate
    Friend WithEvents lblNoukiTitle As Label
    Friend WithEvents Label22 As Label
    Friend WithEvents cboJoken As Ctl_GcColorCombo
    Friend WithEvents Label9 As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents lblTanRm As Label
    Friend WithEvents BusinessCombo As Ctl_GcColorCombo
    Friend WithEvents txtTanCd As Ctl_GcCdBox

#Region "定数"
    '******************************************************************************
    '*　定数定義                                                                  *
    '******************************************************************************

    '明細スプレッドで使用するスタイル名
    Private Const C_STYLENAME_TEXT As String = "styText"
    ''' <summary>
    ''' These names are kept as constants so the same key string is used wherever a style is
    ''' registered and wherever it is applied to cells.
    ''' </summary>
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_TEXT_CNTER As String = "styTextCnter"
    Private Const C_STYLENAME_CURRENCY As String = "styCurrency"
    Private Const C_STYLENAME_TANKA As String = "styTanka"
    Private Const C_STYLENAME_SUR As String = "stySur"
    Private Const C_STYLENAME_JUR As String = "styJur"
    Private Const C_STYLENAME_GAI_TANKA As String = "styGaiTanka"
    Private Const C_STYLENAME_GAI_KIN As String = "styGaiKin"

    '呼び出す補助入力機能のプログラムID
    Private Const C_HTUINP_PGID As String = "D21"
    '補助入力機能の実行ファイル名
    Private Const C_HTUINP_EXENAME As String = "FkHb_D21.exe"

    '共有フォルダ上の 明細表出力連携ファイルパス
    Private Const C_EXP_FMT_FILE_NM As String = "\wk_発注明細表ExpFmt.txt"
    ''' <summary>
    ''' Both file names begin with a backslash, so they can be appended straight onto a folder path
    ''' without adding a separator.
    ''' </summary>
    Private Const C_EXP_DATA_FILE_NM As String = "\wk_発注明細表ExpData.txt"

    'スプレッド列見出し行高さ
    Private Const C_SPD_COLHD_HEIGHT As Integer = 21

#End Region

#Region "内部変数"
    '******************************************************************************
    '*　内部変数定義                                                              *
    '******************************************************************************
    Private m_mode As MyMode
    Private _permissionKind As Integer      '補助入力機能の起動権限

    ''' <summary>
    ''' This is a form-level field, so any method in the class can reach the same DataSet.
    ''' </summary>
    Private _dataSet As DataSet

    ''' <summary>
    ''' These are separate from the designer's spdMain_Sheet1 and spdMain_Sheet3 fields.
    ''' </summary>
    Private m_shtHyo As FarPoint.Win.Spread.SheetView
    Private m_shtSum As FarPoint.Win.Spread.SheetView

    Private m_xlsOutRowCount As Integer                'Excel出力時の行数カウンタ。0行目始まり。

#End Region

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Owned components are released only on an explicit Dispose, not from a finalizer, and are
        ' skipped when the designer created no container.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base form's Dispose is called on every path, so FRM_COM01_001 releases its own
        ' resources even when there is no container to dispose.
        MyBase.Dispose(disposing)
    End Sub

End Class
