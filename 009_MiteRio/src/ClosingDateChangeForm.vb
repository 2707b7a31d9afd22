' Declares the designer half of a form derived from FRM_COM01_001: how it disposes its components
' container, and the fields for its controls. Controls come in matched old and new sets. Each _Old
' item is a plain Label. Each _New item is either an editable Ctl_GcCdBox or Ctl_GcColorCombo, or
' a Label paired with one of them. It also holds a screen name constant and the m_Mode field typed
' MyMode.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports System.ComponentModel
Imports System.Data.OleDb
Imports FarPoint.Win
Imports GrapeCity.Win.Editors

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ClosingDateChangeForm
    Inherits FRM_COM01_001

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components can be Nothing when the designer created no container. disposing is False on
        ' a finalizer call, where managed objects must not be touched, so both checks guard the
        ' inner Dispose.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs in every case, so the inherited form still releases its own resources
        ' even when components is Nothing.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    REM 画面レイアウト
    Friend WithEvents lblDenYmd_Title As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    ''' <summary>
    ''' The _Old fields are all Labels, so the former codes, names and dates are display-only and
    ''' only the _New controls accept input.
    ''' </summary>
    Friend WithEvents lblHonketKaisyuNm_Old As System.Windows.Forms.Label
    Friend WithEvents lblChuketKaisyuNm_Old As System.Windows.Forms.Label
    Friend WithEvents lblKaisyuNm1_Old As System.Windows.Forms.Label
    Friend WithEvents lblKaisyuNm1_New As System.Windows.Forms.Label
    ''' <summary>
    ''' Each Ctl_GcCdBox takes a new code and has a _New Label with the same suffix beside it.
    ''' </summary>
    Friend WithEvents txtKaisyuCd1_New As Ctl_GcCdBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblHonketKaisyuNm_New As System.Windows.Forms.Label
    Friend WithEvents txtHonketKaisyuCd_New As Ctl_GcCdBox
    Friend WithEvents lblChuketKaisyuNm_New As System.Windows.Forms.Label
    Friend WithEvents txtChuketKaisyuCd_New As Ctl_GcCdBox
    Friend WithEvents lblHonketKaisyuCd_Old As System.Windows.Forms.Label
    Friend WithEvents lblChuketKaisyuCd_Old As System.Windows.Forms.Label
    Friend WithEvents lblKaisyuCd1_Old As System.Windows.Forms.Label
    Friend WithEvents lblKaisyuNm3_New As System.Windows.Forms.Label
    Friend WithEvents txtKaisyuCd3_New As Ctl_GcCdBox
    ''' <summary>
    ''' Only sets 2 and 3 declare a closing-date combo. Set 1 and the Honket and Chuket sets have
    ''' code boxes only.
    ''' </summary>
    Friend WithEvents cboSimeYmd3_New As Ctl_GcColorCombo
    Friend WithEvents lblSimeYmd3_New_Title As System.Windows.Forms.Label
    Friend WithEvents lblKaisyuNm2_New As System.Windows.Forms.Label
    Friend WithEvents txtKaisyuCd2_New As Ctl_GcCdBox
    Friend WithEvents cboSimeYmd2_New As Ctl_GcColorCombo
    Friend WithEvents lblSimeYmd2_New_Title As System.Windows.Forms.Label
    Friend WithEvents lblKaisyuCd3_Old As System.Windows.Forms.Label
    Friend WithEvents lblKaisyuNm3_Old As System.Windows.Forms.Label
    Friend WithEvents lblSimeYmd3_Old As System.Windows.Forms.Label
    Friend WithEvents lblSimeYmd3_Old_Title As System.Windows.Forms.Label
    Friend WithEvents lblKaisyuCd2_Old As System.Windows.Forms.Label
    Friend WithEvents lblKaisyuNm2_Old As System.Windows.Forms.Label
    Friend WithEvents lblSimeYmd2_Old As System.Windows.Forms.Label
    Friend WithEvents lblSimeYmd2_Old_Title As System.Windows.Forms.Label
    Friend WithEvents lblSimeTypeNm As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label

#Region "変数定義"
    Private Const C_GAMEN_NAME As String = "マスタ締日変更"

    ''' <summary>モード定数</summary>
    Private m_Mode As MyMode

#End Region
End Class
