' Designer-side part of a form built on FRM_COM01_001 that declares its labels, grid style-name
' constants, display state and an event, and releases the designer's component container when the
' form is disposed.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class LotSlipEntryForm
    Inherits FRM_COM01_001

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declared WithEvents so that Handles clauses elsewhere in the class can attach to these
    ''' labels' events.
    ''' </summary>
    Friend WithEvents lblJurTani As Label
    Friend WithEvents lblJurTani_Title As Label
    Friend WithEvents lblTani As Label
    Friend WithEvents lblTaniNm_Title As Label
    Friend WithEvents lblJyuNo_Hd As Label
    Friend WithEvents lblJyuNo_Title_Hd As Label
    Friend WithEvents lblJLineNo_Hd As Label
    Friend WithEvents lblMntPgId As Label
    Friend WithEvents lblMntPcNm As Label
    Friend WithEvents lblGTankaFl_Title As Label
    Friend WithEvents lblGTankaFl As Label

#Region "定数・変数・列挙"

    '定数
    '定数宣言
    '***********************************************************************************
    'ｸﾞﾘｯﾄﾞ用
    Private Const C_SPD_DANSUU_ONELINE As Integer = 2

    ''' <summary>
    ''' Each constant is a distinct grid style key, so no two style names collide.
    ''' </summary>
    Private Const C_STYLENAME_CHK As String = "styChk"
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_MID As String = "styTextMid"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_YMD As String = "styYmd"
    Private Const C_STYLENAME_KIN As String = "styKin"
    Private Const C_STYLENAME_INTEGER As String = "styNum"
    Private Const C_STYLENAME_INTEGER_HIDE_ZERO As String = "styNum_HideZero"
    Private Const C_STYLENAME_SUR As String = "stySur"
    Private Const C_STYLENAME_JUR As String = "styJur"
    Private Const C_STYLENAME_TANKA As String = "styTanka"

    'Spdの各種情報
    Private m_SpdInfo As SpdComm2.gtypSpdInfo

    '請求伝票は４行がまとまっているので、背景色を２種類に

    '列挙
    '条件行のﾓｰﾄﾞ
    Private m_Mode As MyMode

    'メニュー画面に戻るときに、どの画面から呼ばれたのか

    Private m_nRirekiPos As Integer

    Private m_fntBold As Drawing.Font
    Private m_fntUnBold As Drawing.Font


#End Region

    ''' <summary>
    ''' Listeners attach with AddHandler or a Handles clause and receive the arguments defined by
    ''' AfterBgwKickEventHandler.
    ''' </summary>
    Public Event AfterBgwKick As AfterBgwKickEventHandler

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is Nothing when the designer added no components, and it is released only
        ' on the managed path where disposing is True.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base dispose runs on both paths, whether or not components existed.
        MyBase.Dispose(disposing)
    End Sub
End Class
