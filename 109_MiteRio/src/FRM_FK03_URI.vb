' Holds the constants, shared fields and cleanup of a Windows Forms search screen. Its text, date,
' number, radio and check-box inputs and its sort choices are declared WithEvents, so Handles
' clauses in the class can bind to their events. Two BackgroundWorker fields let work run off the
' UI thread. The initial-condition structure and the DataSet are state that the class's other
' members share. Dispose releases the component container before the base form.
Imports System.Math

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class FRM_FK03_URI
    Inherits System.Windows.Forms.Form

#Region " 定数 "
    ''' <summary>
    ''' Fixed screen name; changing it changes the text wherever the class refers to this constant.
    ''' </summary>
    Private Const C_GAMEN_NAME As String = "売上伝票検索"
    ''' <summary>スプレッド列幅の最小値</summary>
    Private Const C_DISPCOL_WIDTH_MIN As Integer = 5 '(仮)

    Private Const C_URIDSP_PGID As String = "D11S"
    ''' <summary>
    ''' The target EXE name is built from the program ID. With "D11S" it becomes
    ''' "FkHb_D11S.exe", so changing C_URIDSP_PGID also changes which file is looked for.
    ''' </summary>
    Private Const C_URIDSP_EXENAME As String = "FkHb_" & C_URIDSP_PGID & ".exe" 'ターゲットEXE名

#End Region

#Region " member 変数 "
    ''' <summary>呼び出し元から受け取る初期条件</summary>
    Private m_InitialCond As FK03Uri.gtypFK03UriInitialCond

    ''' <summary>データセット</summary>
    Private m_ds As DataSet

    'Form起動後の初検索を支障なく実行するためのフラグ

    '更新ボタンでの抽出処理時は更新のみで再度検索をかけない

#End Region

#Region " Windows フォーム デザイナで必要です。 "
    ''' <summary>
    ''' Container for designer-added components; it can be Nothing when none were added, which
    ''' Dispose checks before releasing it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
#End Region

    ''' <summary>
    ''' Pauses only the calling thread for the given number of milliseconds; if called on the UI
    ''' thread, the form stops handling messages for that time.
    ''' </summary>
    Private Sub Sleep(ByVal dwMilliseconds As Integer)
        System.Threading.Thread.Sleep(dwMilliseconds)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only when disposing is True, meaning an explicit Dispose call
        ' rather than finalization; the base Dispose runs in both cases.
        If disposing Then
            If Not (components Is Nothing) Then components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents lblTekiNm_Title As Label
    Friend WithEvents radKeijoFl_Sumi As Ctl_ColorRadio
    Friend WithEvents radKeijoFl_Mi As Ctl_ColorRadio
    Friend WithEvents radKeijoFl_Any As Ctl_ColorRadio
    Friend WithEvents radSortOrder_Desc As Ctl_ColorRadio
    Friend WithEvents radSortField_DenNo As Ctl_ColorRadio
    Friend WithEvents radSortField_DenYmd As Ctl_ColorRadio
    Friend WithEvents radSortOrder_Asc As Ctl_ColorRadio
    ''' <summary>
    ''' Two workers are kept because a BackgroundWorker raises an error if RunWorkerAsync is called
    ''' while it is still busy, so two jobs that may overlap cannot share one.
    ''' </summary>
    Friend WithEvents bgwKnsk As System.ComponentModel.BackgroundWorker
    Friend WithEvents bgwKick As System.ComponentModel.BackgroundWorker
    Friend WithEvents txtDenNo_To As Ctl_GcColorText
    Friend WithEvents Label7 As Label
    Friend WithEvents txtDenNo_Fr As Ctl_GcColorText
    Friend WithEvents pnlLogData As Panel
    Friend WithEvents radLogData_Declude As Ctl_ColorRadio
    Friend WithEvents radLogData_Include As Ctl_ColorRadio
    Friend WithEvents lblLogData_Title As Label
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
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
    Friend WithEvents Label5 As Label
    Friend WithEvents txtDenpyoKin_To As Ctl_GcColorNum
    Friend WithEvents txtDenpyoKin_Fr As Ctl_GcColorNum
    Friend WithEvents Label8 As Label
    Friend WithEvents Label23 As Label
    Friend WithEvents txtBikou_Like As Ctl_GcColorText
    Friend WithEvents Label24 As Label
    Friend WithEvents pnlJoken2Line_6 As Panel
    Friend WithEvents txtLotRenban As Ctl_GcColorText
    Friend WithEvents Label12 As Label
    Friend WithEvents txtLotNo As Ctl_GcColorText
    Friend WithEvents Label22 As Label
    Friend WithEvents lblSrsrchTop As Label
    Friend WithEvents lblJyuNo_Title As Label
    Friend WithEvents txtJyuNo_To As Ctl_GcColorText
    Friend WithEvents lblJyuNo_Between As Label
    Friend WithEvents txtJyuNo_Fr As Ctl_GcColorText
    Friend WithEvents pnlCheckMk As Panel
    Friend WithEvents chkMarkNasi As Ctl_ColorCheck
    Friend WithEvents chkMarkAri As Ctl_ColorCheck
    Friend WithEvents txtTokskTno As Ctl_GcColorText
    Friend WithEvents lblTokskTno_Title As Label
    Friend WithEvents chkHaifuZumiJogai As Ctl_ColorCheck
End Class
