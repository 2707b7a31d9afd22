' Designer-side part of a Windows form for setting journal account codes per category. It disposes
' the form's designer components and declares a colour combo box and a label. It also defines text
' constants for three split categories: account type, sales category and processing-cost entries.
Imports System.Data.SqlClient
Imports CASTCommon
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class JournalEntryForm
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is disposed only on an explicit Dispose call, and only if designer
        ' components were created.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs in every case, so the form's own resources are released even when
        ' there is no container.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents cboFusen As Ctl_GcColorCombo
    Friend WithEvents Label25 As System.Windows.Forms.Label

    Private Const C_GAMEN_NAME As String = "大臣仕訳科目個別設定"

    '区分の表示文言
    Private Const C_BUN_KMK_TITLE_KOZA As String = "口座使用"
    ''' <summary>
    ''' Suffix 1 and 2 pair with KMK1 and KMK2 below, for example KOZA1 (current) with the
    ''' current-deposit prompt KOZA_KMK1.
    ''' </summary>
    Private Const C_BUN_KMK_TITLE_KOZA1 As String = "(当)"
    Private Const C_BUN_KMK_TITLE_KOZA2 As String = "(普)"
    Private Const C_BUN_KMK_TITLE_URI As String = "売上分割"
    Private Const C_BUN_KMK_TITLE_URI1 As String = "(売上A)"
    Private Const C_BUN_KMK_TITLE_URI2 As String = "(売上B)"
    Private Const C_BUN_KMK_TITLE_SIR As String = "加工費仕訳"
    Private Const C_BUN_KMK_TITLE_SIR1 As String = "(仕入)"
    Private Const C_BUN_KMK_TITLE_SIR2 As String = "(加工)"

    '区分の説明文言
    Private Const C_BUN_KMK_SETUMEI_KOZA_FL As String = "口座の種類によって勘定科目を別々に設定する場合のみ、チェックをONにします"
    ''' <summary>
    ''' For each category, the FL text explains the checkbox that turns on separate accounts, and
    ''' KMK1 and KMK2 ask for the account used in each case.
    ''' </summary>
    Private Const C_BUN_KMK_SETUMEI_KOZA_KMK1 As String = "口座が当座預金の場合の大蔵大臣の科目を入力して下さい"
    Private Const C_BUN_KMK_SETUMEI_KOZA_KMK2 As String = "口座が普通預金の場合の大蔵大臣の科目を入力して下さい"
    Private Const C_BUN_KMK_SETUMEI_URI_FL As String = "売上区分によって勘定科目を別々に設定する場合のみ、チェックをONにします"
    Private Const C_BUN_KMK_SETUMEI_URI_KMK1 As String = "売上区分Ａに仕訳される場合の大蔵大臣の科目を入力して下さい"
    Private Const C_BUN_KMK_SETUMEI_URI_KMK2 As String = "売上区分Ｂに仕訳される場合の大蔵大臣の科目を入力して下さい"
    Private Const C_BUN_KMK_SETUMEI_SIR_FL As String = "仕入伝票と加工伝票の勘定科目を別々に設定する場合のみ、チェックをONにします"
    Private Const C_BUN_KMK_SETUMEI_SIR_KMK1 As String = "仕入伝票(加工伝票区分＝仕入)の場合の大蔵大臣の科目を入力して下さい"
    Private Const C_BUN_KMK_SETUMEI_SIR_KMK2 As String = "加工伝票(加工伝票区分＝加工)の場合の大蔵大臣の科目を入力して下さい"

    Private m_BunKmkSetumei As typBunKmkSetumei

End Class
