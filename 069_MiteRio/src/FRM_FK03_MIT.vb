' Partial form class that holds the designer-managed part of a search screen: disposal of its
' component container, the control fields, the screen-name, column-width and launch constants, and
' state for the startup parameters and grid data. The controls are declared WithEvents, so
' handlers in other parts of the class can bind to them with Handles clauses. Sleep is a thin
' wrapper around Thread.Sleep.
Option Infer On

Imports System
Imports System.ComponentModel
Imports System.Linq.Expressions
Imports System.Runtime.InteropServices
Imports FarPoint.Win.Spread
Imports GrapeCity.Win
Imports GrapeCity.Win.BarCode
Imports GrapeCity.Win.Editors
Imports WK = LornefenCommon.Win32API
Imports DB = LornefenCommon.DBUtility

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FRM_FK03_MIT
  Inherits System.Windows.Forms.Form

  'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    ' Managed components are released only when disposing is True, meaning the call came from
    ' Dispose rather than the finalizer. components is Nothing when the designer created no
    ' components that need the container, so the null check prevents a NullReferenceException.
    If disposing AndAlso components IsNot Nothing Then
      components.Dispose()
    End If
    ' The base call runs in both the disposing and finalizer paths, so the form's own handle and
    ' base resources are always released.
    MyBase.Dispose(disposing)
  End Sub

  'Windows フォーム デザイナーで必要です。
  Private components As System.ComponentModel.IContainer

  ''' <summary>
  ''' With WithEvents, assigning a new control to one of these fields moves any Handles-bound event
  ''' handlers from the old instance to the new one.
  ''' </summary>
  Friend WithEvents txtKenmei_Like As Ctl_GcColorText
  Friend WithEvents lblKenmei_Title As Label
  Friend WithEvents lblHinRm As Label
  Friend WithEvents txtHinCd As Ctl_GcCdBox
  Friend WithEvents Label18 As Label
  Friend WithEvents lblTekiNm_Fukumu As Label
  Friend WithEvents txtTekiNm_Like As Ctl_GcColorText
  Friend WithEvents lblTekiNm_Title As Label
  Friend WithEvents radJyuRelayFl_Any As Ctl_ColorRadio
  Friend WithEvents radJyuRelayFl_Nasi As Ctl_ColorRadio
  Friend WithEvents radJyuRelayFl_Ari As Ctl_ColorRadio
  Friend WithEvents radSortOrder_Desc As Ctl_ColorRadio
  Friend WithEvents radSortField_DenNo As Ctl_ColorRadio
  Friend WithEvents radSortField_DenYmd As Ctl_ColorRadio
  Friend WithEvents radSortOrder_Asc As Ctl_ColorRadio
  Friend WithEvents chkMitState_Mit As Ctl_ColorCheck
  Friend WithEvents chkMitState_Sit As Ctl_ColorCheck
  ''' <summary>
  ''' A BackgroundWorker's DoWork handler runs on a thread-pool thread, so it must not touch these
  ''' controls directly. Results should be passed back through RunWorkerCompleted or ReportProgress.
  ''' </summary>
  Friend WithEvents bgwKnsk As System.ComponentModel.BackgroundWorker
  Friend WithEvents bgwKick As System.ComponentModel.BackgroundWorker
  Friend WithEvents pnlLogData As Panel
  Friend WithEvents radLogData_Declude As Ctl_ColorRadio
  Friend WithEvents radLogData_Include As Ctl_ColorRadio
  Friend WithEvents lblLogData_Title As Label
  Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
  Friend WithEvents chkMitState_Kari As Ctl_ColorCheck
  Friend WithEvents Label13 As Label
  Friend WithEvents txtTokskNm_Like As Ctl_GcColorText
  Friend WithEvents Label15 As Label
  Friend WithEvents Label17 As Label
  Friend WithEvents txtLastChgYmd_Fr As Ctl_GcColorDate
  Friend WithEvents Label16 As Label
  Friend WithEvents radSortField_ChgYmd As Ctl_ColorRadio
  Friend WithEvents Label19 As Label
  Friend WithEvents txtGotantou_Like As Ctl_GcColorText
  Friend WithEvents Label26 As Label
  Friend WithEvents btnJokenInit As Button
  Friend WithEvents txtDenpyoKin_To As Ctl_GcColorNum
  Friend WithEvents txtDenpyoKin_Fr As Ctl_GcColorNum
  Friend WithEvents Label28 As Label
  Friend WithEvents Label29 As Label
  Friend WithEvents lblSrsrchTop As Label
  Friend WithEvents chkMarkNasi As Ctl_ColorCheck
  Friend WithEvents chkMarkAri As Ctl_ColorCheck

#Region "定数定義"
  ''' <summary>このフォームの画面名称取得</summary>
  Private Const C_GAMEN_NAME As String = "見積伝票検索"

  ''' <summary>各列の最小列幅</summary>
  Private Const C_DISPCOL_WIDTH_MIN As Integer = 5

  ''' <summary>見積詳細と連携して起動するためのパラメータ１：見積詳細のプログラムID</summary>
  Private Const C_MITDSP_PGID As String = "D01S"

  ''' <summary>見積詳細と連携して起動するためのパラメータ２：見積詳細の実行ファイル名</summary>
  Private Const C_MITDSP_EXENAME As String = "FkHb_D01S.exe"

#End Region

#Region "メンバ変数定義"

  ''' <summary>起動時パラメータ</summary>
  Private m_InitialCond As FK03Mit.gtypFK03MitInitialCond

  '------------------------------------------------------------------------------
  ' グループBOXの開閉状態保持用
  '------------------------------------------------------------------------------

  ''' <summary>ｸﾞﾘｯﾄﾞ情報格納変数</summary>
  Private m_ds As DataSet

#End Region

  ''' <summary>
  ''' Blocks the calling thread for the given number of milliseconds, so a value of 500 pauses for
  ''' half a second. If it is called on the UI thread, the form stops repainting for that time. A
  ''' negative value other than -1 throws ArgumentOutOfRangeException.
  ''' </summary>
  Private Sub Sleep(ByVal dwMilliseconds As Integer)
      System.Threading.Thread.Sleep(dwMilliseconds)
  End Sub

End Class
