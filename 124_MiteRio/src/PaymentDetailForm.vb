' Declares the designer-held controls and private state of a payment detail screen form that
' inherits a common base form. Dispose releases the component container and then hands off to the
' base class. Constants fix the Excel style names, the program ID and executable name of the
' deposit/payment entry screen, and the export format and data file names. Fields hold the screen
' mode, whether that entry screen may be launched and its path, a data set with sheet views, and a
' row counter used while writing Excel output.
Option Explicit On

Imports AdvanceSoftware.VBFind
Imports AdvanceSoftware.VBReport
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors

Imports MiteRio.CmnCst
Imports MiteRio.CmnFkhbFsys
Imports MiteRio.CmnFkhbUtil
Imports MiteRio.CmnFkhbVb
Imports MiteRio.CmnVbFsys
Imports MiteRio.CmnVbName
Imports MiteRio.CmnVbUtil
Imports MiteRio.CmnVb
Imports MiteRio.CmnVbcheck
Imports MiteRio.CmnRiyohsk

''' <summary>
''' PaymentDetailForm
''' 支払明細表(LS04)画面クラス
''' </summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class PaymentDetailForm
    Inherits FRM_COM01_001

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is Nothing when the designer added no components, so it is checked first;
        ' managed components are released only when disposing is True.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Base disposal runs in every case, so the inherited form always releases its own
        ' resources.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtDenYmdFr As Ctl_GcColorDate
    Friend WithEvents cboKey3 As Ctl_GcColorCombo
    Friend WithEvents cboKey2 As Ctl_GcColorCombo
    Friend WithEvents cboKey1 As Ctl_GcColorCombo
    Friend WithEvents spdMain As FarPoint.Win.Spread.FpSpread
    Friend WithEvents btnSyosai As System.Windows.Forms.Button
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents txtDenYmdTo As Ctl_GcColorDate
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents spdMain_Sheet2 As FarPoint.Win.Spread.SheetView
    Friend WithEvents chkPreview As Ctl_ColorCheck
    Friend WithEvents spdMain_Sheet3 As FarPoint.Win.Spread.SheetView
    Friend WithEvents XlsxReport1 As AdvanceSoftware.VBReport.CellReport
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cboJoken As Ctl_GcColorCombo
    Friend WithEvents Label5 As System.Windows.Forms.Label

#Region "定数"
    '   Excel専用
    Private Const C_STYLENAME_TEXT As String = "styText"                '   文字
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"     '   文字（右詰め）
    Private Const C_STYLENAME_TEXT_CNTER As String = "styTextCnter"     '   文字（中詰め）
    Private Const C_STYLENAME_CURRENCY As String = "styCurrency"        '   通貨
    Private Const C_STYLENAME_GAI_TANKA As String = "styGaiTanka"       '   外貨単価

    ' 入金支払入力(D81)画面関連
    Private Const C_NKNINP_PGID As String = "D81"
    Private Const C_NKNINP_EXENAME As String = "FkHb_D81.exe"

    '   Export関連はフォーマットファイル上定義されている名称(ファイル名も含めて)でないといけないため固定とする
    Private Const C_EXP_FMT_FILE_NM As String = "\wk_支払明細表ExpFmt.txt"   ';出力フォーマットファイル

    ''' <summary>
    ''' Both export file names start with a backslash, so they are meant to be appended to a
    ''' directory path that has no trailing separator.
    ''' </summary>
    Private Const C_EXP_DATA_FILE_NM As String = "\wk_支払明細表ExpData.txt"   ';出力データファイル

    Private Const C_SPD_COLHD_HEIGHT As Integer = 21 '列ヘッダー高さ(FpSpread)
#End Region

#Region "変数"
    Private m_mode As MyMode ' 画面モード

    ''' <summary>
    ''' An Integer flag rather than a Boolean; only the value 1 permits the launch.
    ''' </summary>
    Private _permissionKindNknInp As Integer '入金支払入力(D81)起動可能(1：可)
    Private m_exePath_NknInp As String '入金支払入力(D81)のパス

    Private _dataSet As DataSet

    Private _tableSheet As SheetView

    Private m_shtSum As SheetView

    ''' <summary>
    ''' Kept apart from the data row index because output rows can run ahead of data rows when
    ''' grouping lines are written between them.
    ''' </summary>
    Private m_xlsOutRowCount As Integer  'Excel時、カーソル移動用(分類項目が含まれるため)

#End Region
End Class
