' Declares the designer-side part of a production-slip search form: condition controls (log-data
' include or exclude, last-change date, slip amount range, lot number and serial, memo and remarks
' text, order number, marked and unmarked checks), constants naming the screen and an entry
' program, a stored initial-condition value and a DataSet. Dispose releases the designer container
' before the base form, and Sleep pauses the calling thread.
Imports GrLibHB.ProgressRev_HB
Imports FarPoint.Win.Spread

Imports JBCls_Common.JBComLib
Imports JBCls_Common.JBFreeDialogMod
Imports JBCls_Common.JBConvLib
Imports JBCls_Common.JBFormCls
Imports JBCls_Common.JBCsvCls
Imports JBCls_Common.JBIniFileCls

''' <summary>
''' 生産伝票検索
''' </summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ProductionSearchForm
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' AndAlso skips the container when disposing is False or when the designer never created
        ' one, so a Nothing container is tolerated.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs in every case and last, so the base form is released only after its owned
        ' components.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls, and assigning a new instance moves
    ''' those handlers onto it.
    ''' </summary>
    Friend WithEvents pnlLogData As System.Windows.Forms.Panel
    Friend WithEvents radLogData_Declude As Ctl_ColorRadio
    Friend WithEvents radLogData_Include As Ctl_ColorRadio
    Friend WithEvents lblLogData_Title As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtLastChgYmd_Fr As Ctl_GcColorDate
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents radSortField_ChgYmd As Ctl_ColorRadio
    Friend WithEvents txtDenpyoKin_To As Ctl_GcColorNum
    Friend WithEvents txtDenpyoKin_Fr As Ctl_GcColorNum
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents btnJokenInit As System.Windows.Forms.Button
    Friend WithEvents pnlJoken2Line_2 As System.Windows.Forms.Panel
    Friend WithEvents pnlJoken2Line_5 As System.Windows.Forms.Panel
    Friend WithEvents txtLotRenban As Ctl_GcColorText
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtLotNo As Ctl_GcColorText
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents lblMemo_Fukumu As System.Windows.Forms.Label
    Friend WithEvents txtMemo_Like As Ctl_GcColorText
    Friend WithEvents lblMemo_Title As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents txtBikou_Like As Ctl_GcColorText
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents lblSrsrchTop As System.Windows.Forms.Label
    Friend WithEvents txtJyuNo As Ctl_GcColorText
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents pnlCheckMk As System.Windows.Forms.Panel
    Friend WithEvents chkMarkNasi As Ctl_ColorCheck
    Friend WithEvents chkMarkAri As Ctl_ColorCheck

    Private Const C_GAMEN_NAME As String = "生産伝票検索"

    ''' <summary>
    ''' 一覧列の最少幅(見出し文字列が半角スペースで表示できる最大文字数)
    ''' </summary>
    Private Const C_DISPCOL_WIDTH_MIN As Integer = 5
    '生産伝票入力を呼び出すための定数類
    Private Const C_PRDDSP_PGID As String = "D61S"
    ''' <summary>
    ''' Pairs with C_PRDDSP_PGID as the ID and executable file name of the entry program named in
    ''' the comment above them.
    ''' </summary>
    Private Const C_PRDDSP_EXENAME As String = "FkHb_D61S.exe"

    Private m_InitialCond As FK03Prd.gtypFK03PrdInitialCond

    '「抽出条件2」の[抽出オプション(あり)]表示時のサイズ
    '「抽出条件2」の[抽出オプション(非表示)]表示時のサイズ
    '抽出オプション(あり)が表示されている状態かを表す

    Private m_ds As DataSet

    Private Sub Sleep(ByVal dwMilliseconds As Integer)
        ' Blocks the calling thread, so on the UI thread the form stops repainting and taking
        ' input for the given milliseconds.
        System.Threading.Thread.Sleep(dwMilliseconds)
    End Sub

End Class
