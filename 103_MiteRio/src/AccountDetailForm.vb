' Part of a designer-generated form that releases its component container on disposal, declares
' its event-bound editor controls, and holds fixed caption and guidance text for account columns
' that can be split in two, either by bank account kind or by sales division.
Option Explicit On

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class AccountDetailForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 必要なデザイナー変数です。
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Clean up any resources being used.
    ''' </summary>
    ''' <param name="disposing">マネージ リソースを破棄する場合は true を指定し、その他の場合は false を指定します。</param>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The components container may be Nothing, and managed objects are released only when
        ' disposing is True.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base Form call runs whether or not disposing is True.
        MyBase.Dispose(disposing)
    End Sub
    ''' <summary>
    ''' WithEvents lets handlers attach to these controls through Handles clauses.
    ''' </summary>
    Friend WithEvents txtFusenMoji As Ctl_GcColorText
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents cboKariToriskKbn As Ctl_GcColorCombo
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut

#Region "定数"

    ''' <summary>画面名称</summary>
    Private Const C_GAMEN_NAME As String = "奉行仕訳科目個別設定"

#Region "勘定科目系統列"
    ''' <summary>
    ''' Each split group pairs one title with two suffixes, one for each variant column.
    ''' </summary>
    Private Const C_BUN_KMK_TITLE_KOZA As String = "口座使用"
    Private Const C_BUN_KMK_TITLE_KOZA1 As String = "(当)"
    Private Const C_BUN_KMK_TITLE_KOZA2 As String = "(普)"
    Private Const C_BUN_KMK_TITLE_URI As String = "売上分割"
    Private Const C_BUN_KMK_TITLE_URI1 As String = "(売上A)"
    Private Const C_BUN_KMK_TITLE_URI2 As String = "(売上B)"
    ''' <summary>
    ''' Each group has three guidance texts: one for its enable checkbox, then one for each of its
    ''' two account inputs.
    ''' </summary>
    Private Const C_BUN_KMK_SETUMEI_KOZA_FL As String = "口座の種類によって勘定科目を別々に設定する場合のみ、チェックをONにします"
    Private Const C_BUN_KMK_SETUMEI_KOZA_KMK1 As String = "口座が当座預金の場合の勘定奉行の科目を入力して下さい"
    Private Const C_BUN_KMK_SETUMEI_KOZA_KMK2 As String = "口座が普通預金の場合の勘定奉行の科目を入力して下さい"
    Private Const C_BUN_KMK_SETUMEI_URI_FL As String = "売上区分によって勘定科目を別々に設定する場合のみ、チェックをONにします"
    Private Const C_BUN_KMK_SETUMEI_URI_KMK1 As String = "売上区分Ａに仕訳される場合の勘定奉行の科目を入力して下さい"
    Private Const C_BUN_KMK_SETUMEI_URI_KMK2 As String = "売上区分Ｂに仕訳される場合の勘定奉行の科目を入力して下さい"
#End Region


#End Region

#Region "メンバー変数"

    ''' <summary>
    ''' 分割勘定科目の説明文保持情報
    ''' </summary>
    Private m_BunKmkSetumei As typBunKmkSetumei


#End Region

End Class
