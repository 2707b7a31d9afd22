' Declares the designer half of a form derived from FRM_COM01_001: a FarPoint Spread grid with its
' sheet view, two background workers, a context menu, a custom colour combo, a shortcut component
' and labels. It also holds the constants and module-level fields the form's other code works
' from. Dispose releases the designer's component container before handing off to the base form.
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class AccountItemForm
    Inherits FRM_COM01_001


#Region "定数定義"
    Private Const C_GAMEN_NAME As String = "大臣仕訳科目設定"
    'スプレッド・データ行数
    Private Const C_SPD_DANSUU_ONELINE As Integer = 2     '１明細スプレッドの段数

    'セルタイプ判別名
    Private Const C_STYLENAME_CHK As String = "styChk"
    ''' <summary>
    ''' The style names all differ from one another, which is what lets each string identify exactly
    ''' one cell style.
    ''' </summary>
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_MID As String = "styTextMid"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_YMD As String = "styYmd"
    Private Const C_STYLENAME_KIN As String = "styKin"
    Private Const C_STYLENAME_INTEGER As String = "styNum"

#End Region


    'スプレッド情報構造体
    Private m_SpdInfo As SpdComm2.gtypSpdInfo

    '編集中のセル
    Private m_curEditor As System.Windows.Forms.Control

    '----------------------------------------------------------------------
    ' モジュール内変数宣言
    '----------------------------------------------------------------------

    ' モード
    Private m_Mode As MyMode
    Private m_Kengen As typKengen
    Private m_GamenKyoka As typGamenKyoka

    Private m_clsDaijin As CLS_C84_Daijin

    '更新用リスト

    Private m_BgKousin As typBgKousinInfo

    ' 起動方法のバックグラウンドワーカー
    Private m_BgKick As typBgKickInfo

    ''' <summary>
    ''' These are Public so code outside the form can subscribe. The delegate types decide what
    ''' arguments listeners receive.
    ''' </summary>
    Public Event AfterBgwKousin As AfterBgwKousinEventHandler
    Public Event AfterBgwKick As AfterBgwKickEventHandler

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The components container may be Nothing when the designer added no components that need
        ' it. When disposing is False, the call comes from a finalizer, and managed objects must
        ' be left alone.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base form's Dispose always runs last, whether or not disposing is True.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Ani_ProgressRev1 As MiteRio.Ani_ProgressRev
    Friend WithEvents grpKey As System.Windows.Forms.GroupBox
    Friend WithEvents pnlKey As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents pnlSetumei As System.Windows.Forms.Panel
    Friend WithEvents lblSetumei As System.Windows.Forms.Label
    Friend WithEvents grpKmk As System.Windows.Forms.GroupBox
    Friend WithEvents bgwKousin As System.ComponentModel.BackgroundWorker
    Friend WithEvents mnuSpd As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuHint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pnlKmk As System.Windows.Forms.Panel
    Friend WithEvents SpreadControl As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spd1_Main As FarPoint.Win.Spread.SheetView
    Friend WithEvents bgwKick As System.ComponentModel.BackgroundWorker
    Friend WithEvents lblKaikeiSoftNm As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblBmnSiyo As System.Windows.Forms.Label
    Friend WithEvents cboTenkiKbn As Ctl_GcColorCombo
    Friend WithEvents btnEditor As System.Windows.Forms.Button
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
End Class
