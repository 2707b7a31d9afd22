' Declares the designer half of a form derived from FRM_COM01_001: it releases its designer
' component container on disposal, declares event-bound controls and string constants, and holds
' the screen mode, two data-access objects, a result array and a processing-form reference as
' per-instance state.
Option Explicit On
Option Strict On

Imports MiteRio.FKDef
Imports FarPoint.Win.Spread

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FRM_LU10_001
    Inherits FRM_COM01_001

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on explicit disposal, and only if the container was ever
        ' created.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs even when disposing is False, so the inherited form's own cleanup
        ' always happens.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Being WithEvents, any Handles clauses on these controls attach automatically whenever the
    ''' field is assigned.
    ''' </summary>
    Friend WithEvents cboNyukinGrpKbn As Ctl_GcColorCombo
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblWarning As System.Windows.Forms.Label
    Friend WithEvents chkKaisyuOnly As Ctl_ColorCheck
    Friend WithEvents chkNotRecalc_IkkatuZei As Ctl_ColorCheck
    Friend WithEvents lblNotRecalc_IkkatuZei_Title As System.Windows.Forms.Label

#Region "定数"
    Private Const C_GAMEN_NAME As String = "請求締切処理"
    Private Const C_IKKATUZEI_TEKI_NM1 As String = "消費税請求時自動計算"
    Private Const C_URI_DENPYOUZEI_HINMEI As String = "消費税"
    Private Const C_DISPCOL_WIDTH_MIN As Integer = 5
#End Region

#Region "列挙体"
    ' 画面モード
    Private m_Mode As MyMode
#End Region

#Region "メンバー変数定義"

    Private m_clsUri As CLS_D11_Uri                 'アクセスクラス(売上)
    Private m_clsKaisyu As CLS_M23_Kaisyu           'アクセスクラス(回収取引先マスタ)

    ''' <summary>
    ''' Stays Nothing until an array is assigned, so readers must check before indexing.
    ''' </summary>
    Private m_Result() As typResult                 '処理結果()

    Private m_frmSyori As FRM_COM09_001             '処理実行クラスのフォームクラス
#End Region

End Class
