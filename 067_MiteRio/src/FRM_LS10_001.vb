' Designer part of a form derived from FRM_COM01_001 that declares its controls and per-form
' state: operation mode, CLS_D31_Sir and CLS_M23_Kaisyu instances, a typResult array and a linked
' FRM_COM09_001 form.
Option Explicit On

Imports MiteRio.FKDef

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class FRM_LS10_001
    Inherits FRM_COM01_001

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblNotRecalc_IkkatuZei_Title As System.Windows.Forms.Label
    Friend WithEvents chkNotRecalc_IkkatuZei As Ctl_ColorCheck

    Const C_DISPCOL_WIDTH_MIN As Integer = 5

    ''' <summary>
    ''' 操作モード格納
    ''' </summary>
    Dim m_Mode As MyMode

    ''' <summary>
    ''' 支払クラス
    ''' </summary>
    Dim m_clsSir As CLS_D31_Sir

    ''' <summary>
    ''' 回収クラス
    ''' </summary>
    Dim m_clsKaisyu As CLS_M23_Kaisyu

    ''' <summary>
    ''' 選択用(入れ物)リスト
    ''' </summary>
    Dim m_Result() As typResult

    ''' <summary>
    ''' 画面連携用のフォーム
    ''' </summary>
    Dim m_frmSyori As FRM_COM09_001

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are freed only on explicit disposal and only when a container exists; the
        ' finalizer path (disposing False) leaves managed components alone.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs in every case, so the base form still releases its own resources.
        MyBase.Dispose(disposing)
    End Sub

End Class
