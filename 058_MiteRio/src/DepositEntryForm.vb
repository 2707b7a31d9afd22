' Declares the designer-side half of a partial deposit-entry form derived from FRM_COM01_001. It
' holds its labels and custom numeric and combo controls, the screen's constants, and the member
' fields for mode, permissions, master records, receipt headers, grid data and background-worker
' state that the rest of the class works with. Dispose releases the designer's component container
' before handing off to the base form. Sleep pauses the calling thread. None of these fields is
' assigned here.
Option Explicit On
Imports System.Data.SqlClient
Imports FarPoint.Win.Spread
Imports System.ComponentModel
Imports FarPoint.Win.Spread.CellType

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class DepositEntryForm
    Inherits FRM_COM01_001

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components stays Nothing when the designer created no container-owned components, so it
        ' is checked first; it is only disposed on an explicit disposing pass, not during
        ' finalization.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base form's Dispose runs on every call, whatever disposing is, so the inherited
        ' form's resources are released after this class's components.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblTuka_Title As System.Windows.Forms.Label
    Friend WithEvents lblUriGokei_Gaika As System.Windows.Forms.Label
    Friend WithEvents lblUriGokei_Gaika_Title As System.Windows.Forms.Label
    Friend WithEvents txtGaiTesuryo As Ctl_GcColorNum
    Friend WithEvents lblGaiTesuryo_Title As System.Windows.Forms.Label
    Friend WithEvents cboEditor_Bikou As Ctl_GcColorCombo
    Friend WithEvents lblGrpKaisyuYotei As System.Windows.Forms.Label
    Friend WithEvents lblGrpKaisyuYotei_Title As System.Windows.Forms.Label
    Friend WithEvents lblDenpyoInfo As System.Windows.Forms.Label
    Friend WithEvents lblDenpyoSyu As Label

#Region "定数定義"
    Private Const C_GAMEN_NAME As String = "入金入力"
    Private Const C_SPD_DANSUU_ONELINE As Integer = 2
    ''' <summary>
    ''' Each program ID constant is declared next to an executable-name constant, in three pairs.
    ''' </summary>
    Private Const C_TOKMST_PGID As String = "M32"
    Private Const C_TOKMST_EXENAME As String = "FkHb_M32.exe"
    Private Const C_SHAINP_PGID As String = "D81"
    Private Const C_SHAINP_EXENAME As String = "FkHb_D81.exe"
    Private Const C_NYKKSI_PGID As String = "D16"
    Private Const C_NYKKSI_EXENAME As String = "FkHb_D16.exe"

    'スプレッドのスタイル定数
    Private Const C_STYLENAME_CHK As String = "styChk"
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_MID As String = "styTextMid"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_YMD As String = "styYmd"
    Private Const C_STYLENAME_KIN As String = "styKin"  '金額系通貨形式用
    Private Const C_STYLENAME_INTEGER As String = "styNum"

#End Region

#Region "コントロール変数"
    Private m_SpdInfo As gtypSpdInfo

    '現在のエディタのいるセルのポインタ

    '現在、アクティブなセルのエディタ。
    Private m_curEditor As System.Windows.Forms.Control

    '右クリックメニュー用

#End Region

#Region "メンバー変数"
    Private m_Mode As MyMode

    Private m_Kengen As typKengen

    Private m_GamenKyoka As typGamenKyoka
    Private m_Target As typTarget    '自動起動の呼出元種別

    '一覧から呼び出した場合
    Private m_frmYoteiItiran As CollectionScheduleForm

    'マスタの影響
    Private m_nKyokaKbn_TokMst As Integer
    Private _shaInpPermissionKind As Integer
    Private _nykKsiPermissionKind As Integer

    'クラス変数
    Private _depositData As ReceiptDataAccess
    Private _paymentManager As CLS_D81_Sha
    Private m_clsToksk As CLS_M32_Toksk
    Private m_clsSirsk As CLS_M42_Sirsk
    Private m_clsKaisyu As CLS_M23_Kaisyu

    '入金オブジェクト
    Private m_NykOld As ReceiptDataAccess.ReceiptHeader
    ''' <summary>
    ''' Two ReceiptHeader fields of the same type are kept, so an old and a new header can be held
    ''' at once.
    ''' </summary>
    Private m_NykNew As ReceiptDataAccess.ReceiptHeader

    Private m_Toksk As CLS_M32_Toksk.gtypToksk

    'ヘッダー項目
    Private m_SimeYmdChkArgs As gtypSimeYmdChkArgs

    '課税項目
    Private _taxCategories() As MDL_FK14.gtypFK14Kazei

    '採番
    Private m_Saiban As typSaiban

    Private m_Tanto As gtypTanto_Rec
    '金種グリッド更新用
    Private m_DenkuNykAll() As gtypFK07Denku  'すべての金種
    Private m_Denku() As gtypFK07Denku
    Private m_nInitDenkuIdx As Integer
    '口座グリッド更新用
    Private _bankAccounts() As FK07.gtypFK07Koza
    '備考グリッド更新用
    Private m_Bikou() As gtypFK07Bikou
    Private m_MeisaiInput_Koza As gtypKoza_Rec
    Private m_MeisaiInput_Sirsk As gtypSirsk_Rec

    'ボトム上の合計用
    Private m_BdTotal As typBdTotal

    Private m_DoujiSousai() As typDoujiSousai
    Private _allowSimultaneousDeposit As Boolean
    Private m_nLetDoujiSousai As Boolean

    'バックグラウンドワーカー
    Private m_BgKousin As typBgKousinInfo
    ''' <summary>
    ''' Separate records are kept for the with-wait and no-wait kicks, so each keeps its own state.
    ''' </summary>
    Private m_BgKick_WithWait As typBgKickInfo
    Private m_BgKick_NoWait As typBgKickInfo

    '日付計算用
    Private m_KjnDate As typKjnDate

    ''' <summary>
    ''' Decimal keeps these amounts free of binary floating-point rounding.
    ''' </summary>
    Private m_nKaisyuYotei As Decimal
    Private m_nTougetuKaisyu As Decimal

#End Region

#Region "DLL関数定義"

    ''' <summary>
    ''' Delegates to Thread.Sleep, blocking whatever thread calls it. On the UI thread the form
    ''' stops repainting for that many milliseconds. Any negative value other than -1 raises
    ''' ArgumentOutOfRangeException, and -1 blocks indefinitely.
    ''' </summary>
    Private Sub Sleep(ByVal dwMilliseconds As Int32)
        System.Threading.Thread.Sleep(dwMilliseconds)
    End Sub

#End Region

#Region "カスタムイベント"

#End Region

End Class
