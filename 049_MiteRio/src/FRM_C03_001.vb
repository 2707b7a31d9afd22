' Holds the controls, style-name constants and member state for a form derived from FRM_COM01_001.
' The form has a key group, a header group and a body group, and the body panel holds a Spread
' grid with one sheet view. Editor controls, two combo boxes, a background worker and a shortcut
' component sit alongside them. Fields keep the screen mode, permission info, info granted by the
' launching screen, and two CLS_C03_Saiban.gtypSaibanOya snapshots next to a CLS_C03_Saiban
' instance.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win
Imports GrapeCity.Win.Editors
Imports System.Data.SqlTypes
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FRM_C03_001
    Inherits FRM_COM01_001

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Ani_ProgressRev1 As Ani_ProgressRev
    Friend WithEvents grpKey As System.Windows.Forms.GroupBox
    Friend WithEvents pnlKey As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents grpHd As System.Windows.Forms.GroupBox
    Friend WithEvents pnlHd As System.Windows.Forms.Panel
    Friend WithEvents pnlSetumei As System.Windows.Forms.Panel
    Friend WithEvents lblSetumei As System.Windows.Forms.Label
    Friend WithEvents grpBd As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Declared WithEvents, so the form's own methods can bind to this worker's events through
    ''' Handles clauses.
    ''' </summary>
    Friend WithEvents bgwKousin As System.ComponentModel.BackgroundWorker
    Friend WithEvents pnlBd_Spd As System.Windows.Forms.Panel
    ''' <summary>
    ''' These text, date and number editors use the same Ctl_GcColor control families as the header
    ''' inputs.
    ''' </summary>
    Friend WithEvents txtEditorStr_Cd As Ctl_GcColorText
    Friend WithEvents txtEditorYmd As Ctl_GcColorDate
    Friend WithEvents txtEditorNum As Ctl_GcColorNum
    Friend WithEvents txtEditorStr_Nm As Ctl_GcColorText
    ''' <summary>
    ''' spd1 is the grid control and spd1_Main is the sheet view it displays.
    ''' </summary>
    Friend WithEvents spd1 As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spd1_Main As FarPoint.Win.Spread.SheetView
    Friend WithEvents cboDenBnr As Ctl_GcColorCombo
    Friend WithEvents txtEiqNo As Ctl_GcColorNum
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cboSaibanhou As Ctl_GcColorCombo
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblMaxNo As System.Windows.Forms.Label
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut

#Region """ メンバー定数 """

    '画面名
    Private Const C_GAMEN_NAME As String = "採番管理登録"

    '明細スプレッド関連
    Private Const C_SPD_DANSUU_ONELINE As Integer = 1

    '---------------------------------------------------------------------------------------------
    'StyleNameの[-CHK]の後ろは入力形式(画面定義上の属性_入力形式と同一)
    '---------------------------------------------------------------------------------------------
    Private Const C_STYLENAME_CHK As String = "styChk"

    '文字列（前・中央・後ろ）
    Private Const C_STYLENAME_TEXT As String = "styText"
    ''' <summary>
    ''' The Mid and Right variants keep the plain text style's name as a prefix.
    ''' </summary>
    Private Const C_STYLENAME_TEXT_MID As String = "styTextMid"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"

    '日付
    Private Const C_STYLENAME_YMD As String = "styYmd"

    '金額(整数部・小数部設定)
    Private Const C_STYLENAME_KIN As String = "styKin"

    '金額（小数部= 0）
    Private Const C_STYLENAME_INTEGER As String = "styNum"

#End Region

#Region """ メンバー変数 """

#Region """ スプレッド操作関連 """

    Private m_SpdInfo As SpdComm2.gtypSpdInfo   'スプレッド共用クラス用

    Private m_curEditor As Control   'ｽﾌﾟﾚｯﾄﾞへのキー入力でｾﾙｴﾃﾞｨﾀ移行時に入力値をｵﾘｼﾞﾅﾙ値にｾｯﾄ用

#End Region

#Region """ スプレッド以外を操作関連 """

    Private m_Mode As MyMode    '画面モード

    Private m_Kengen As typKengen  '権限情報

    '---------------------------------------------------------------------------------------------
    '起動元画面情報
    '---------------------------------------------------------------------------------------------
    Private m_GamenKyoka As typGamenKyoka       '起動された画面から許可された情報

    '---------------------------------------------------------------------------------------------
    'Add Start 2010/09/15
    '起動元の画面ハンドル取得用
    '---------------------------------------------------------------------------------------------
    'Add End   2010/09/15

    '採番管理情報（前月）
    Private m_clsSaiban As CLS_C03_Saiban
    ''' <summary>
    ''' m_SaiOld and m_SaiNew share the gtypSaibanOya structure, so the form holds two separate
    ''' snapshots of the same shape.
    ''' </summary>
    Private m_SaiOld As CLS_C03_Saiban.gtypSaibanOya
    '採番管理情報（すべて）
    Private m_SaiNew As CLS_C03_Saiban.gtypSaibanOya

#End Region


#Region """ FORM内共通 """

#Region """.NET標準です(INIファイルについてのアクセス権限移動)"""

    ''' <summary>
    ''' This is the form-level state for the background update, typed as typBgKousinInfo.
    ''' </summary>
    Private m_BgKousin As typBgKousinInfo

#End Region

#End Region


#End Region


#Region """ バックグラウンドワーカー関連 """

    ''' <summary>
    ''' The event is Public, so code outside the form can attach handlers, and the delegate type
    ''' fixes their signature.
    ''' </summary>
    Public Event AfterBgwKousin As AfterBgwKousinEventHandler

#End Region

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is released only on an explicit Dispose call, and only when the designer
        ' created one; skipping it when Nothing avoids a null dereference.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' This base call runs whatever disposing is, so the base form always releases its own
        ' resources.
        MyBase.Dispose(disposing)
    End Sub
End Class
