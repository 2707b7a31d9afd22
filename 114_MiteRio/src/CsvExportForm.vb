' Designer-generated half of a CSV export form. It declares the controls: OK and cancel buttons, a
' format combo with save, overwrite and delete buttons, row add, delete and move buttons, a
' column-title checkbox and a Spread grid. It also holds the program ID constants and the fields
' kept for saving. Dispose frees the designer's component container before the base form is
' disposed.
Imports GrapeCity.Win.Editors

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class CsvExportForm
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is only freed when disposing is True, and only if the designer created it.
        ' On the finalizer path, or when it is Nothing, this step is skipped.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs in both cases, so the base form still disposes its child controls even when there
        ' is no container.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancle As System.Windows.Forms.Button
    Friend WithEvents cboFormat As Ctl_GcColorCombo
    Friend WithEvents btnHozonDelete As System.Windows.Forms.Button
    Friend WithEvents btnHozonUwagaki As System.Windows.Forms.Button
    Friend WithEvents btnHozonNamae As System.Windows.Forms.Button
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents pnlFormat As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnMoveUp As System.Windows.Forms.Button
    Friend WithEvents btnDelRow As System.Windows.Forms.Button
    Friend WithEvents btnAddRow As System.Windows.Forms.Button
    Friend WithEvents btnMoveDown As System.Windows.Forms.Button
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents chkOutKoumokuTitle As Ctl_ColorCheck
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ItemSpread As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spd1_Sheet1 As FarPoint.Win.Spread.SheetView

    ''' <summary>
    ''' Being Const, these strings can be read from outside the form as
    ''' CsvExportForm.GC_PG_ID_FK31_Nouhin and CsvExportForm.GC_PG_ID_FK31_Seiqsyo without creating
    ''' an instance.
    ''' </summary>
    Public Const GC_PG_ID_FK31_Nouhin As String = "DL11"
    Public Const GC_PG_ID_FK31_Seiqsyo As String = "DL18"

    Private Const KOTEI_MOJI_LEN As Integer = 40            '固定部　全体サイズ（可変部を含まない

    '---------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    'フィールド宣言
    '---------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------


    '保存時用パラメータ
    Private m_targetData As genmFK31_target          '現在の選択先情報　料金請求or納品書
    ''' <summary>
    ''' Starts as Nothing, so no progress screen exists until one is assigned.
    ''' </summary>
    Private m_frmSyori As FRM_COM09_001 = Nothing    '進行状況画面

    ''' <summary>
    ''' Public fields that nothing in this part assigns, so they keep their defaults until set from
    ''' outside.
    ''' </summary>
    Public SourceTable As DataTable
    Public m_FK31_SimeYmd As String

End Class
