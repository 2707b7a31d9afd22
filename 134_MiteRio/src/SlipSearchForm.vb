' Declares the controls and constants of a Windows form for searching goods-in and goods-out
' slips, titled by C_GAMEN_NAME. The search conditions are entered through code boxes with name
' labels, From/To date pairs, radio buttons and check boxes. A background worker is declared for
' running work off the UI thread. Dispose releases the designer's component container before the
' base form.
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors
Imports GrapeCity.Spreadsheet

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class SlipSearchForm
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components stays Nothing when the designer added no non-visual components, so the check
        ' avoids a null call; disposing is False when running from a finalizer, where managed
        ' objects must not be touched.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs in every case, so the base form always releases its window handle and child
        ' controls.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to the worker's DoWork and RunWorkerCompleted events,
    ''' whose handlers run off and on the UI thread respectively.
    ''' </summary>
    Friend WithEvents bgwKick As System.ComponentModel.BackgroundWorker
    Friend WithEvents cboNskKbn As Ctl_GcColorCombo
    Friend WithEvents lblSyuSoukoRm As Label
    Friend WithEvents txtSyuSoukoCd As Ctl_GcCdBox
    Friend WithEvents Label5 As Label
    Friend WithEvents lblNyuSoukoRm As Label
    Friend WithEvents txtNyuSoukoCd As Ctl_GcCdBox
    Friend WithEvents Label7 As Label
    Friend WithEvents pnlLogData As Panel
    Friend WithEvents radLogData_Declude As Ctl_ColorRadio
    Friend WithEvents radLogData_Include As Ctl_ColorRadio
    Friend WithEvents lblLogData_Title As Label
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents Label17 As Label
    ''' <summary>
    ''' Only a From date exists for the last-change date, so that condition is open-ended, unlike
    ''' the paired ship and receipt dates.
    ''' </summary>
    Friend WithEvents txtLastChgYmd_Fr As Ctl_GcColorDate
    Friend WithEvents Label16 As Label
    Friend WithEvents radSortField_ChgYmd As Ctl_ColorRadio
    Friend WithEvents txtOutYmd_To As Ctl_GcColorDate
    Friend WithEvents Label4 As Label
    Friend WithEvents txtOutYmd_Fr As Ctl_GcColorDate
    Friend WithEvents Label8 As Label
    Friend WithEvents lblHinBnrNm1 As Label
    Friend WithEvents txtHinBnrCd1 As Ctl_GcCdBox
    Friend WithEvents Label10 As Label
    Friend WithEvents Label23 As Label
    Friend WithEvents txtBikou_Like As Ctl_GcColorText
    Friend WithEvents Label24 As Label
    Friend WithEvents pnlJoken2Line_5 As Panel
    Friend WithEvents txtLotRenban As Ctl_GcColorText
    Friend WithEvents Label13 As Label
    Friend WithEvents txtLotNo As Ctl_GcColorText
    Friend WithEvents Label19 As Label
    Friend WithEvents lblSrsrchTop As Label
    Friend WithEvents pnlCheckMk As Panel
    Friend WithEvents chkMarkNasi As Ctl_ColorCheck
    Friend WithEvents chkMarkAri As Ctl_ColorCheck
    Friend WithEvents txtNshYmd_To As Ctl_GcColorDate
    Friend WithEvents Label15 As Label
    Friend WithEvents txtNshYmd_Fr As Ctl_GcColorDate
    Friend WithEvents Label22 As Label

    Private Const C_GAMEN_NAME As String = "入出庫伝票検索"

    '明細列の最小幅(5px)
    '  ※0にすると列が見えるようになってしまう。１だと列選択時に枠が太くなる。
    Private Const C_DISPCOL_WIDTH_MIN As Integer = 5

    '日報のプログラムID
    Private Const C_NSKDSP_PGID As String = "D41S"
    '日報の実行ファイル名
    Private Const C_NSKDSP_EXENAME As String = "FkHb_D41S.exe"

    '条件から呼ばれたかをセットしておく、初期条件（変数）
    Private m_InitialCond As FK03Nsk.gtypFK03NskInitialCond


    ''' <summary>
    ''' Nothing until a search fills it, so readers must check it before use.
    ''' </summary>
    Private m_ds As DataSet

    ''' <summary>
    ''' Blocks whichever thread calls it; on the UI thread, a value of 500 freezes painting and
    ''' input for half a second.
    ''' </summary>
    Private Sub Sleep(ByVal dwMilliseconds As Integer)
        System.Threading.Thread.Sleep(dwMilliseconds)
    End Sub

End Class
