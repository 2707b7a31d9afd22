' Declares the controls and text constants of a form for setting journal accounts individually.
' Each of two sides, Kari and Kasi, has a split checkbox, two account text boxes and a zero-tax
' checkbox. The constants give two caption sets, one splitting by deposit account type and one by
' sales category, each with guidance for the checkbox and each account box.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class VoucherEntryForm
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components stays Nothing unless the designer adds non-control components, and disposing
        ' is False on a finalizer call, when managed objects must not be touched.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs on every path, so the form's own controls and handle are still released.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblKariBunKmk_SubTitle1 As System.Windows.Forms.Label
    Friend WithEvents txtKasiBunKmk2 As Ctl_GcColorText
    Friend WithEvents txtKariBunKmk2 As Ctl_GcColorText
    Friend WithEvents txtKasiBunKmk1 As Ctl_GcColorText
    Friend WithEvents chkKasiBunFl As Ctl_ColorCheck
    Friend WithEvents lblKasiBunKmk_Title As System.Windows.Forms.Label
    Friend WithEvents txtKariBunKmk1 As Ctl_GcColorText
    Friend WithEvents chkKariBunFl As Ctl_ColorCheck
    Friend WithEvents lblKariBunKmk_Title As System.Windows.Forms.Label
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents chkKasiZeiZero As Ctl_ColorCheck
    Friend WithEvents chkKariZeiZero As Ctl_ColorCheck

    ''' <summary>C81_002　弥生仕訳科目個別設定</summary>
#Region " 定数定義 "

    Private Const C_GAMEN_NAME As String = "弥生仕訳科目個別設定"

    ''' <summary>
    ''' Suffix 1 pairs with account box 1 and suffix 2 with box 2: KOZA1 "(当)" matches the
    ''' current-deposit message KMK1, and URI1 "(売上A)" matches sales category A.
    ''' </summary>
    Private Const C_BUN_KMK_TITLE_KOZA As String = "口座使用"
    Private Const C_BUN_KMK_TITLE_KOZA1 As String = "(当)"
    Private Const C_BUN_KMK_TITLE_KOZA2 As String = "(普)"
    Private Const C_BUN_KMK_TITLE_URI As String = "売上分割"
    Private Const C_BUN_KMK_TITLE_URI1 As String = "(売上A)"
    Private Const C_BUN_KMK_TITLE_URI2 As String = "(売上B)"

    Private Const C_BUN_KMK_SETUMEI_KOZA_FL As String = "口座の種類によって勘定科目を別々に設定する場合のみ、チェックをONにします"
    Private Const C_BUN_KMK_SETUMEI_KOZA_KMK1 As String = "口座が当座預金の場合の弥生会計の科目を入力して下さい"
    Private Const C_BUN_KMK_SETUMEI_KOZA_KMK2 As String = "口座が普通預金の場合の弥生会計の科目を入力して下さい"

    Private Const C_BUN_KMK_SETUMEI_URI_FL As String = "売上区分によって勘定科目を別々に設定する場合のみ、チェックをONにします"
    Private Const C_BUN_KMK_SETUMEI_URI_KMK1 As String = "売上区分Ａに仕訳される場合の弥生会計の科目を入力して下さい"
    Private Const C_BUN_KMK_SETUMEI_URI_KMK2 As String = "売上区分Ｂに仕訳される場合の弥生会計の科目を入力して下さい"

#End Region

#Region " 変数定義 "

    Private m_BunKmkSetumei As typBunKmkSetumei     '説明関連

#End Region

End Class
