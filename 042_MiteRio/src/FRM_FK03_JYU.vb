' Declares the designer-side half of a search form: text, code, date and numeric input boxes,
' radio buttons, check boxes, two background workers and a keyboard-shortcut component. It also
' holds the display constants and the fields for the initial conditions and the result data set.
' Handlers elsewhere in the partial class attach to these controls through WithEvents. Dispose
' releases the components container and then hands the rest of the cleanup to the base form.
Option Explicit On 

Imports FarPoint.Win.Spread.CellType                'タイプ定義
Imports GrapeCity.Win.Editors

Imports MiteRio.FkDataAccess
Imports MiteRio.FkComFunction
Imports MiteRio.FkComConstClass

''' <summary>
''' 受注伝票検索メニュー
''' </summary>
''' <remarks></remarks>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FRM_FK03_JYU
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Container owned by the form; anything registered in it is released together in Dispose
    ''' below, which first checks that it is not Nothing.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    Friend WithEvents txtHinNm_Like As MiteRio.Ctl_GcColorText
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents pnlJoken2Line_5 As System.Windows.Forms.Panel
    Friend WithEvents lblKenmei_Fukumu As System.Windows.Forms.Label
    Friend WithEvents txtKenmei_Like As MiteRio.Ctl_GcColorText
    Friend WithEvents lblKenmei_Title As System.Windows.Forms.Label
    Friend WithEvents lblHinRm As System.Windows.Forms.Label
    Friend WithEvents txtHinCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents txtTokskTno As MiteRio.Ctl_GcColorText
    Friend WithEvents lblTokskTno_Title As System.Windows.Forms.Label
    Friend WithEvents lblTekiNm_Fukumu As System.Windows.Forms.Label
    Friend WithEvents txtTekiNm_Like As MiteRio.Ctl_GcColorText
    Friend WithEvents lblTekiNm_Title As System.Windows.Forms.Label
    Friend WithEvents radSyukkaFl_Any As MiteRio.Ctl_ColorRadio
    Friend WithEvents radSyukkaFl_All As MiteRio.Ctl_ColorRadio
    Friend WithEvents radSyukkaFl_Mi As MiteRio.Ctl_ColorRadio
    Friend WithEvents radSortOrder_Desc As MiteRio.Ctl_ColorRadio
    Friend WithEvents radSortField_DenNo As MiteRio.Ctl_ColorRadio
    Friend WithEvents radSortField_DenYmd As MiteRio.Ctl_ColorRadio
    Friend WithEvents radSortOrder_Asc As MiteRio.Ctl_ColorRadio
    ''' <summary>
    ''' A BackgroundWorker runs its DoWork handler on a thread-pool thread, so that handler must not
    ''' touch these controls directly; progress and completion events come back on the UI thread
    ''' when RunWorkerAsync was called from it.
    ''' </summary>
    Friend WithEvents bgwKnsk As System.ComponentModel.BackgroundWorker
    Friend WithEvents bgwKick As System.ComponentModel.BackgroundWorker
    Friend WithEvents pnlLogData As System.Windows.Forms.Panel
    Friend WithEvents radLogData_Declude As MiteRio.Ctl_ColorRadio
    Friend WithEvents radLogData_Include As MiteRio.Ctl_ColorRadio
    Friend WithEvents lblLogData_Title As System.Windows.Forms.Label
    ''' <summary>
    ''' GrapeCity component for assigning keyboard shortcuts to the form's controls.
    ''' </summary>
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtTokskNm_Like As MiteRio.Ctl_GcColorText
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtLastChgYmd_Fr As MiteRio.Ctl_GcColorDate
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents radSortField_ChgYmd As MiteRio.Ctl_ColorRadio
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txtGotantou_Like As MiteRio.Ctl_GcColorText
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents btnJokenInit As System.Windows.Forms.Button
    Friend WithEvents txtDenpyoKin_To As MiteRio.Ctl_GcColorNum
    Friend WithEvents txtDenpyoKin_Fr As MiteRio.Ctl_GcColorNum
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents pnlCheckMk As System.Windows.Forms.Panel
    ''' <summary>
    ''' These are two separate check boxes rather than radio buttons, so both, either or neither can
    ''' be ticked at once.
    ''' </summary>
    Friend WithEvents chkMarkNasi As MiteRio.Ctl_ColorCheck
    Friend WithEvents chkMarkAri As MiteRio.Ctl_ColorCheck
    Friend WithEvents txtMitNo_To As MiteRio.Ctl_GcColorText
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtMitNo_Fr As MiteRio.Ctl_GcColorText
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblSrsrchTop As System.Windows.Forms.Label

#Region "定数"
    ''' <summary>
    ''' 画面タイトル（表示用）
    ''' </summary>
    Private Const C_GAMEN_NAME As String = "受注伝票検索"

    ''' <summary>
    ''' 列幅の最小値
    ''' </summary>
    Private Const C_DISPCOL_WIDTH_MIN As Integer = 5

    ''' <summary>
    ''' 呼出先のプログラムID、実行ファイル名
    ''' </summary>
    Private Const C_JYUDSP_PGID As String = "D06S"
    ''' <summary>
    ''' This holds a file name only, with no path, and is paired with the program ID constant
    ''' directly above.
    ''' </summary>
    Private Const C_JYUDSP_EXENAME As String = "FkHb_D06S.exe"

#End Region

#Region "メンバー変数"
    ''' <summary>
    ''' INIファイルからの初期条件
    ''' </summary>
    ''' <remarks></remarks>
    Private m_InitialCond As FK03Jyu.gtypFK03JyuInitialCond

    ''' <summary>
    ''' データセット（検索結果を保持）
    ''' </summary>
    Private m_ds As DataSet


#End Region

#Region "メソッド（ＷindowsAPI）"
    ''' <summary>
    ''' Blocks whichever thread calls it; on the UI thread, the form neither repaints nor responds
    ''' to input for the whole interval.
    ''' </summary>
    Private Sub Sleep(ByVal dwMilliseconds As Integer)
        ' Zero gives up the rest of the time slice, -1 waits forever, and any other negative value
        ' throws ArgumentOutOfRangeException.
        System.Threading.Thread.Sleep(dwMilliseconds)
    End Sub
#End Region

#Region "Dispose"
    ''' <summary>
    ''' リソースを解放します。
    ''' </summary>
    ''' <param name="disposing">マネージ リソースが破棄される場合 true、破棄されない場合は false です。</param>
    ''' <remarks></remarks>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Checking disposing means managed components are released only on an explicit Dispose,
        ' not from a finalizer, where they may already be collected.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs whether or not the container existed, so the base class still releases the form's
        ' window handle and child controls.
        MyBase.Dispose(disposing)
    End Sub
#End Region

End Class
