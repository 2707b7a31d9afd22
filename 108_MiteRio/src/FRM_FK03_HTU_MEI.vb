' Designer-generated part of a Windows Forms form that declares its search-condition inputs,
' radio-button choices, two background workers and a shortcut component. It also holds the
' style-name keys and the two grid-information fields used when building spreadsheet displays.
' Dispose releases the designer's component container before the base form, and a small Sleep
' helper pauses whichever thread calls it.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class FRM_FK03_HTU_MEI
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit Dispose, not from the finalizer, and the
        ' container stays Nothing when the designer added no components.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs last so the form's own window resources are freed after its child
        ' components; leaving it out would leak them.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend access lets other code in this assembly use these controls directly, and WithEvents
    ''' lets Handles clauses bind to their events.
    ''' </summary>
    Friend WithEvents cboHinSyu As Ctl_GcColorCombo
    Friend WithEvents Label22 As Label
    Friend WithEvents Label20 As Label
    Friend WithEvents txtHinNm_Like As Ctl_GcColorText
    Friend WithEvents Label21 As Label
    Friend WithEvents pnlJoken2Line_5 As Panel
    Friend WithEvents lblKenmei_Fukumu As Label
    Friend WithEvents txtKenmei_Like As Ctl_GcColorText
    Friend WithEvents lblKenmei_Title As Label
    Friend WithEvents lblHinRm As Label
    Friend WithEvents txtHinCd As Ctl_GcCdBox
    Friend WithEvents Label18 As Label
    Friend WithEvents lblTekiNm_Fukumu As Label
    Friend WithEvents txtTekiNm_Like As Ctl_GcColorText
    Friend WithEvents lblTekiNm_Title As Label
    Friend WithEvents radNyuukaFl_Any As Ctl_ColorRadio
    Friend WithEvents radNyuukaFl_All As Ctl_ColorRadio
    Friend WithEvents radNyuukaFl_Mi As Ctl_ColorRadio
    Friend WithEvents radSortOrder_Desc As Ctl_ColorRadio
    Friend WithEvents radSortField_DenNo As Ctl_ColorRadio
    Friend WithEvents radSortField_DenYmd As Ctl_ColorRadio
    Friend WithEvents radCheckMk_Off As Ctl_ColorRadio
    Friend WithEvents radCheckMk_On As Ctl_ColorRadio
    Friend WithEvents radCheckMk_Any As Ctl_ColorRadio
    Friend WithEvents radSortOrder_Asc As Ctl_ColorRadio
    ''' <summary>
    ''' Each worker runs its work off the UI thread.
    ''' </summary>
    Friend WithEvents bgwKnsk As System.ComponentModel.BackgroundWorker
    Friend WithEvents bgwKick As System.ComponentModel.BackgroundWorker
    Friend WithEvents Label10 As Label
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents txtSirskCd As Ctl_GcCdBox
    Friend WithEvents txtJyuNo As Ctl_GcColorText
    Friend WithEvents Label13 As Label
    Friend WithEvents txtSirskNm_Like As Ctl_GcColorText
    Friend WithEvents Label15 As Label
    Friend WithEvents btnJokenInit As Button
    Friend WithEvents lblTukaCd As Label
    Friend WithEvents lblTukaCdTitle As Label

    '***************************************************
    ' 定数群
    '***************************************************

    Const C_DISPCOL_WIDTH_MIN As Integer = 5            '表示カラム幅（最小）

    '履歴スプレッド用の定数 20170213
    Private Const C_STYLENAME_CHK As String = "styChk"
    ''' <summary>
    ''' Each constant is a lookup key for a grid style, so two constants with the same text would
    ''' resolve to one shared style.
    ''' </summary>
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_MID As String = "styTextMid"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_YMD As String = "styYmd"
    Private Const C_STYLENAME_KIN As String = "styKin"
    Private Const C_STYLENAME_INTEGER As String = "styNum"
    Private Const C_STYLENAME_INTEGER_HIDE_ZERO As String = "styNum_HideZero"
    Private Const C_STYLENAME_SUR As String = "stySur"
    Private Const C_STYLENAME_JUR As String = "styJur"
    Private Const C_STYLENAME_TANKA As String = "styTanka"
    Private Const C_STYLENAME_GAI_TANKA As String = "styGaiTanka"
    Private Const C_STYLENAME_GAI_KIN As String = "styGaiKin"


    '***************************************************
    ' メンバー変数
    '***************************************************
    Private m_SpdInfoHd As SpdComm2.gtypSpdInfo
    Private m_SpdInfoBd As SpdComm2.gtypSpdInfo

    ''' <summary>
    ''' This blocks the calling thread. On the UI thread the form stops repainting until it returns.
    ''' Zero gives up the rest of the time slice, and -1 waits forever.
    ''' </summary>
    Private Sub Sleep(ByVal dwMilliseconds As Integer)
        System.Threading.Thread.Sleep(dwMilliseconds)
    End Sub
End Class
