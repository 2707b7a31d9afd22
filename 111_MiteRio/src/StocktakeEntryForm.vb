' Designer half of the stocktake entry screen, a form derived from FRM_COM01_001 whose screen name
' constant is 棚卸入力. It owns disposal of the designer component container. It declares the
' WithEvents controls for the header inputs, check box, radio buttons and drop-down buttons. It
' also fixes the cell style name keys and holds form-wide state: mode, permission records, the
' StockMovementSlips logic object, selected warehouse and staff records, and the background worker
' info records with their completion events.
Imports System.ComponentModel
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model
Imports GrapeCity.Win.Editors

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class StocktakeEntryForm
    Inherits FRM_COM01_001

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The components container is Nothing when the designer created no container-hosted
        ' components, so the check avoids calling Dispose on Nothing; when disposing is False,
        ' only the base call runs.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base Dispose runs on both paths and comes after the container is released.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these fields are WithEvents, methods with Handles clauses on them receive their
    ''' events, and assigning a different control to a field moves those handlers to the new
    ''' control.
    ''' </summary>
    Friend WithEvents txtSoukoCd As Ctl_GcColorText
    Friend WithEvents txtDenNo As Ctl_GcColorText
    Friend WithEvents lblDenNo_Title As System.Windows.Forms.Label
    Friend WithEvents lblHinRm_To As System.Windows.Forms.Label
    Friend WithEvents lblHinRm_Fr As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtDenYmd As Ctl_GcColorDate
    Friend WithEvents lblDenYmd_Title As System.Windows.Forms.Label
    Friend WithEvents lblHinCd_Between As System.Windows.Forms.Label
    Friend WithEvents lblZenTanaYmd_Title As System.Windows.Forms.Label
    Friend WithEvents lblZenTanaYmd As System.Windows.Forms.Label
    Friend WithEvents txtHinCd_Fr As Ctl_GcCdBox
    Friend WithEvents txtHinCd_To As Ctl_GcCdBox
    Friend WithEvents txtHinBnrCd As Ctl_GcCdBox
    Friend WithEvents lblHinBnrNm As System.Windows.Forms.Label
    Friend WithEvents lblHinBnr_Title As System.Windows.Forms.Label
    Friend WithEvents DropDownButton1 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents DropDownButton4 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents DropDownButton6 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents DropDownButton5 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents DropDownButton3 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents DropDownButton2 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents chkJogaiTyoboSurZero As Ctl_ColorCheck
    Friend WithEvents pnlLotFl As System.Windows.Forms.Panel
    Friend WithEvents LotRadio As Ctl_ColorRadio
    Friend WithEvents radLotFl_Normal As Ctl_ColorRadio
    Friend WithEvents Label11 As System.Windows.Forms.Label

    '----------------------------------------------------------------------------
    '   定数
    '----------------------------------------------------------------------------

    ''' <summary>
    ''' 画面名
    ''' </summary>
    Private Const C_GAMEN_NAME As String = "棚卸入力"

    '表示段数１行（明細グリッド用）※仮
    Private Const C_SPD_DANSUU_ONELINE As Integer = 1
    ''' <summary>
    ''' Paired result codes, 0 for success and -255 for failure, kept far apart so a failure cannot
    ''' be mistaken for success.
    ''' </summary>
    Private Const STC_OK As Integer = 0
    Private Const STC_FAIL As Integer = -255

    'セルスタイル名（一覧表スプレッド用）
    Private Const C_STYLENAME_CHK As String = "styChk"
    ''' <summary>
    ''' These strings serve as cell style names, so each must stay distinct; two constants with the
    ''' same text would refer to one style.
    ''' </summary>
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_MID As String = "styTextMid"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_YMD As String = "styYmd"
    Private Const C_STYLENAME_KIN As String = "styKin"
    Private Const C_STYLENAME_INTEGER As String = "styNum"

    ''' <summary>数値スタイル（数量）</summary>
    Private Const C_STYLENAME_SUR As String = "stySur"

    ''' <summary>数値スタイル（重量）</summary>
    Private Const C_STYLENAME_JUR As String = "styJur"

    ''' <summary>数値スタイル（単価）</summary>
    Private Const C_STYLENAME_TANKA As String = "styTanka"

    '----------------------------------------------------------------------------
    '   変数
    '----------------------------------------------------------------------------

    'スプレッドのセル基本情報
    Private m_SpdInfo As SpdComm2.gtypSpdInfo

    '列幅保存フラグ(一旦OFF[2015.08.27])

    Private m_curEditor As Control

    '値変更イベントのタイマー処理用フラグ

    ''' <summary>モード</summary>
    Private m_Mode As MyMode

    ''' <summary>権限パラメータ情報</summary>
    Private m_Kengen As typKengen

    ''' <summary>画面権限情報</summary>
    Private m_GamenKyoka As typGamenKyoka

    ''' <summary>
    ''' Every shown field in this section is Private, so this logic object and the records below are
    ''' reachable only from within this class.
    ''' </summary>
    Private _logic As StockMovementSlips

    ''' <summary>
    ''' Typed with the MovementHeader type nested in StockMovementSlips, the same class as _logic.
    ''' </summary>
    Private m_NskNew As StockMovementSlips.MovementHeader

    ''' <summary>採番番号取得用</summary>
    Private m_Saiban As FK01.typSaiban

    ''' <summary>入力時の倉庫レコード（選択・ロックされたもの）</summary>
    Private m_Souko As FK02.gtypSouko_Rec

    ''' <summary>入力時の担当レコード（選択・ロックされたもの）</summary>
    Private m_Tanto As FK02.gtypTanto_Rec

    ''' <summary>伝区コード/部分名称の配列</summary>
    Private m_DenkuNskAll() As FK07.gtypFK07Denku

    ''' <summary>backgroudworker用情報（登録）</summary>
    Private m_BgKousin As typBgKousinInfo

    ''' <summary>backgroudworker用情報(取込データの取得)</summary>
    Private m_BgKick As typBgKickInfo


    '---------------------------------------------------
    ' イベント
    '---------------------------------------------------

    Private Event AfterBgwKousin As AfterBgwKousinEventHandler

    ''' <summary>
    ''' Both events are Private, so only code inside this class can raise them or attach handlers to
    ''' them.
    ''' </summary>
    Private Event AfterBgwKick As AfterBgwKickEventHandler


End Class
