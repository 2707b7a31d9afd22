' Designer-side part of a Windows form that holds its constants, its per-instance state fields and
' the Dispose override, which releases the designer's component container before the base form's
' own cleanup.
Imports FarPoint.Win.Spread

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class FRM_FK02_001
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Private Const C_MSGBOX_TITLE As String = "マスタデータ参照"
    Private Const C_MODULE_NAME As String = "FRM_FK02_001"
    Private Const C_STYLENAME_TEXT As String = "styText"

    ''' <summary>
    ''' These Integer widths are compile-time constants shared by every instance of the form.
    ''' </summary>
    Private Const C_CD14_WIDTH As Integer = 110
    Private Const C_CD4_WIDTH As Integer = 80
    Private Const C_NM_WIDTH As Integer = 290
    Private Const C_RM_WIDTH As Integer = 150
    Private Const C_OTHER_WIDTH As Integer = 70

    Private m_TopWiidCard As String

    Private m_Aimai As enmAimai

    Private m_iniFK02Mode As FK02.FK02Mode
    Private m_iniSql As String

    '初期表示時のチェック状態(条件検索) 2011.09 追加
    Private m_init_KOUSEI_FL_CheckOn As Integer
    Private m_init_LOT_FL_CheckOn As Integer
    Private m_init_SYOKEIHI_FL_CheckOn As Integer
    Private m_init_GAIKOKU_FL_CheckOn As Integer

    Private m_dtHinMulti As DataTable

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' AndAlso stops the container from being touched when disposing is False or when no
        ' container was created.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Base disposal runs on both paths, after the container.
        MyBase.Dispose(disposing)
    End Sub

End Class
