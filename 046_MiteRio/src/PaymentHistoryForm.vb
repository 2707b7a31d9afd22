' Declares the designer half of a partial form derived from FRM_COM01_001: its header and
' file-path controls, style-name constants for an SPD grid, per-form state fields, an event, and a
' Dispose override that releases the designer's component container before the base form's own
' cleanup.
Option Strict On

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class PaymentHistoryForm
    Inherits FRM_COM01_001

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handler methods elsewhere in the class bind to these controls with Handles
    ''' clauses.
    ''' </summary>
    Friend WithEvents MaintenancePcNameLabel As Label
    Friend WithEvents FbFlagCheck As Ctl_ColorCheck
    Friend WithEvents Label3 As Label
    Friend WithEvents pnlHdLine_FilePath As Panel
    Friend WithEvents lblFilePath As LinkLabel
    Friend WithEvents lblFilePath_Title As Label

    '===============================================================================
    '　　　定数
    '===============================================================================
    Private Const C_SPD_DANSUU_ONELINE As Integer = 2

    'SPDスタイル用
    Private Const C_STYLENAME_CHK As String = "styChk"        'ボタン
    Private Const C_STYLENAME_TEXT As String = "styText"      'テキスト（左寄せ）
    Private Const C_STYLENAME_TEXT_MID As String = "styTextMid" 'テキスト（中央）
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight" 'テキスト（右寄せ）
    Private Const C_STYLENAME_YMD As String = "styYmd"            '和暦
    Private Const C_STYLENAME_KIN As String = "styKin"            '３桁カンマ有り
    Private Const C_STYLENAME_INTEGER As String = "styNum"        '整数
    Private Const C_STYLENAME_SUR As String = "stySur"            'レート
    Private Const C_STYLENAME_JUR As String = "styJur"            '重量
    Private Const C_STYLENAME_TANKA As String = "styTanka"        '単価

    '===============================================================================
    '　　　変数
    '===============================================================================

    Private m_SpdInfo As SpdComm2.gtypSpdInfo

    Private m_Mode As MyMode

    Private m_clsSirsk As CLS_M42_Sirsk
    Private m_Sirsk As CLS_M42_Sirsk.gtypSirsk
    Private m_nRirekiPos As Integer

    Private m_fntBold As Font
    Private m_fntUnBold As Font

    Public Event AfterBgwKick As AfterBgwKickEventHandler

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components is Nothing when the designer added no container-managed components, and
        ' disposing is False on the finalizer path, where managed objects must be left alone.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs on both paths so the inherited form always releases its own
        ' resources.
        MyBase.Dispose(disposing)
    End Sub

End Class
