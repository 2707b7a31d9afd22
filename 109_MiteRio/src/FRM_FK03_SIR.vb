' Declares the designer-side part of a Windows Forms search screen whose title constant names
' purchase slip search. It holds the screen's radio, check, text, date and numeric input controls,
' labels, panels, a shortcut component and two background workers. Dispose releases the designer
' component container before handing off to the base form, and a small Sleep helper pauses the
' calling thread.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors
Imports MiteRio.CmnCD
Imports MiteRio.CmnFo

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FRM_FK03_SIR
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The designer creates components only when it needs non-control components, so the
        ' Nothing check prevents a NullReferenceException; when disposing is False the call comes
        ' from the finalizer and managed objects must not be touched.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs on every path, even when components is Nothing, so the base form always releases
        ' its child controls and window handle.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring controls WithEvents lets handlers elsewhere in the partial class bind to them with
    ''' Handles clauses, and Friend access lets other code in the assembly reach them directly.
    ''' </summary>
    Friend WithEvents radKeijoFl_Sumi As MiteRio.Ctl_ColorRadio
    Friend WithEvents radKeijoFl_Mi As MiteRio.Ctl_ColorRadio
    Friend WithEvents radKeijoFl_Any As MiteRio.Ctl_ColorRadio
    Friend WithEvents radSortOrder_Desc As MiteRio.Ctl_ColorRadio
    Friend WithEvents radSortField_DenNo As MiteRio.Ctl_ColorRadio
    Friend WithEvents radSortField_DenYmd As MiteRio.Ctl_ColorRadio
    Friend WithEvents radSortOrder_Asc As MiteRio.Ctl_ColorRadio
    ''' <summary>
    ''' Because both workers are WithEvents, their DoWork and RunWorkerCompleted events can be
    ''' handled declaratively.
    ''' </summary>
    Friend WithEvents bgwKnsk As System.ComponentModel.BackgroundWorker
    Friend WithEvents bgwKick As System.ComponentModel.BackgroundWorker
    Friend WithEvents txtDenNo_To As MiteRio.Ctl_GcColorText
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtDenNo_Fr As MiteRio.Ctl_GcColorText
    Friend WithEvents pnlLogData As Panel
    Friend WithEvents radLogData_Declude As Ctl_ColorRadio
    Friend WithEvents radLogData_Include As Ctl_ColorRadio
    Friend WithEvents lblLogData_Title As Label
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents Label13 As Label
    Friend WithEvents txtSirskNm_Like As Ctl_GcColorText
    Friend WithEvents Label15 As Label
    Friend WithEvents Label17 As Label
    Friend WithEvents txtLastChgYmd_Fr As Ctl_GcColorDate
    Friend WithEvents Label16 As Label
    Friend WithEvents radSortField_ChgYmd As Ctl_ColorRadio
    Friend WithEvents btnJokenInit As Button
    Friend WithEvents txtDenpyoKin_To As Ctl_GcColorNum
    Friend WithEvents txtDenpyoKin_Fr As Ctl_GcColorNum
    Friend WithEvents Label28 As Label
    Friend WithEvents Label29 As Label
    Friend WithEvents Label23 As Label
    Friend WithEvents txtBikou_Like As Ctl_GcColorText
    Friend WithEvents Label24 As Label
    Friend WithEvents pnlJoken2Line_6 As Panel
    Friend WithEvents txtLotRenban As Ctl_GcColorText
    Friend WithEvents Label10 As Label
    Friend WithEvents txtLotNo As Ctl_GcColorText
    Friend WithEvents Label19 As Label
    Friend WithEvents pnlSirDenType As Panel
    Friend WithEvents chkSirDenType_ImportCost As Ctl_ColorCheck
    Friend WithEvents chkSirDenType_Normal As Ctl_ColorCheck
    Friend WithEvents Label5 As Label
    Friend WithEvents chkHaifuZumiJogai As Ctl_ColorCheck
    Friend WithEvents txtHaifuSakiDenNo As Ctl_GcColorText
    Friend WithEvents lblSirDenNo As Label
    Friend WithEvents lblSrsrchTop As Label
    Friend WithEvents txtHtuNo_To As Ctl_GcColorText
    Friend WithEvents lblHtuNo_Between As Label
    Friend WithEvents txtHtuNo_Fr As Ctl_GcColorText
    Friend WithEvents lblHtuNo_Title As Label
    Friend WithEvents pnlCheckMk As Panel
    Friend WithEvents chkMarkNasi As Ctl_ColorCheck
    Friend WithEvents chkMarkAri As Ctl_ColorCheck
    Friend WithEvents chkSirDenType_ExportCost As Ctl_ColorCheck

#Region " フォーム定数定義 "
    Private Const C_GAMEN_NAME As String = "仕入伝票検索"

    Private Const C_DISPCOL_WIDTH_MIN As Integer = 5

    Private Const C_SIRDSP_PGID As String = "D31S"
    Private Const C_SIRDSP_EXENAME As String = "FkHb_D31S.exe"

#End Region

#Region " フォーム変数定義 "
    Private m_InitialCond As FK03Sir.gtypFK03SirInitialCond

    ''' <summary>
    ''' Remains Nothing until something assigns it, so any reader must check it before use.
    ''' </summary>
    Private m_ds As DataSet

#End Region

#Region " Suspend API Import "
    ''' <summary>
    ''' Despite the region title, this wraps the managed Thread.Sleep rather than a native import;
    ''' it blocks whichever thread calls it, so calling it on the UI thread freezes the form, and
    ''' negative values other than -1 raise ArgumentOutOfRangeException.
    ''' </summary>
    Private Sub Sleep(ByVal dwMilliseconds As Int32)
        System.Threading.Thread.Sleep(dwMilliseconds)
    End Sub
#End Region

End Class
