' Designer-managed part of a form built on FRM_COM01_001 that declares its labels, constants and
' per-form state. Dispose releases the components container before handing teardown to the base
' form. The constants hold the return codes, the spread style names and the sequence-book
' identifiers. The fields hold spread info, the current editor, the mode, the target, permission
' and tax data, and the state of two background jobs. Two private events report back to the form's
' own thread when those jobs are interrupted.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class DepositTransferForm

    Inherits FRM_COM01_001

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are disposed only during an explicit Dispose (disposing True) and only if the
        ' designer created a container; a finalizer call skips this step.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base form is disposed on every call and only after the child components, so its
        ' cleanup never sees half-released children.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblTotalFuriZanKin As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblDenSimeYmd As System.Windows.Forms.Label
    Friend WithEvents lblDenYmd As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label

    '------------------------------------------------------------
    '定数
    '------------------------------------------------------------
    'スプレッドの明細行数
    Private Const C_SPD_DANSUU_ONELINE As Integer = 1

    'シーケンス帳のID
    Private Const C_SEQSUI_PGID As String = "LU14"
    Private Const C_SEQSUI_EXENAME As String = "FkHb_LU14.exe"

    '戻り値
    Private Const RTN_USEDBYOTHER As Integer = -100      '他端末で更新済み（ロック時のカウンタ不一致）
    Private Const RTN_WARN As Integer = -150             '対象データなし（割込みで削除済み）
    Private Const RTN_USINGOTHERPG As Integer = 15       '参照先の画面が表示中／起動待ち

    'スプレッドのスタイル名
    Private Const C_STYLENAME_CHK As String = "styChk"
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_MID As String = "styTextMid"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_YMD As String = "styYmd"
    Private Const C_STYLENAME_KIN As String = "styKin"
    Private Const C_STYLENAME_INTEGER As String = "styNum"

    '------------------------------------------------------------
    'クラス変数
    '------------------------------------------------------------
#Region "  Windows API  "
    ''' <summary>
    ''' Thread.Sleep blocks the calling thread, so a call from the UI thread freezes the form for
    ''' dwMilliseconds.
    ''' </summary>
    Private Sub Sleep(ByVal dwMilliseconds As Integer)
        System.Threading.Thread.Sleep(dwMilliseconds)
    End Sub
#End Region

#Region "  コントロール関連変数  "
    Private m_SpdInfo As SpdComm2.gtypSpdInfo
    Private m_curEditor As System.Windows.Forms.Control

#End Region

#Region "  画面レイアウト関連変数  "
    Private m_Mode As MyMode

    Private m_Target As typTarget

    Private m_nKyokaKbn_SeqSui As Integer

#End Region

#Region "  入力チェック関連変数  "
    Private _taxes() As MDL_FK14.gtypFK14Kazei

#End Region

#Region "  関連データ  "
    Private m_DenkuNyk_KakeFuri() As FK07.gtypFK07Denku    '掛計上時の振替預金科目情報
#End Region

#Region "  バックグラウンド処理関連 (bgwKousin)  "
    Private m_BgKousin As typBgKousinInfo   '別スレッドからの処理中断通知時に使用
#End Region

#Region "  バックグラウンド処理関連 (bgwKick_NoWait)  "
    Private m_BgKick_NoWait As typBgKickInfo

    '処理中断時に自スレッドへ通知時に使用
    Private Event AfterBgwKousin As AfterBgwKousinEventHandler
    Private Event AfterBgwKick As AfterBgwKickEventHandler

#End Region

End Class
