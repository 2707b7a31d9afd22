' Part of a Windows Forms dialog class. It disposes the designer's component container, declares
' the controls as WithEvents fields, and defines constants and form-level state for the rest of
' the class. The WithEvents fields let the class's other parts attach event handlers with Handles
' clauses. The state fields start as Nothing, or as the default value for value types, until the
' class's other code assigns them.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors
Imports System.ComponentModel
Imports Microsoft.WindowsAzure.Storage

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FRM_FK03_JYU_MEI
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only when disposing is True, meaning an explicit Dispose call
        ' rather than finalization, and only if the designer created a container. The container
        ' stays Nothing when no non-visual component was added.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs in every case, so the form's window handle and child controls are released even
        ' when there is no component container.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents txtHinNm_Like As MiteRio.Ctl_GcColorText
    Friend WithEvents Label21 As System.Windows.Forms.Label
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
    Friend WithEvents radCheckMk_Off As MiteRio.Ctl_ColorRadio
    Friend WithEvents radCheckMk_On As MiteRio.Ctl_ColorRadio
    Friend WithEvents radCheckMk_Any As MiteRio.Ctl_ColorRadio
    Friend WithEvents radSortOrder_Asc As MiteRio.Ctl_ColorRadio
    ''' <summary>
    ''' A BackgroundWorker raises DoWork on a thread-pool thread. Handlers for that event must not
    ''' touch the form's controls directly. ProgressChanged and RunWorkerCompleted are raised back
    ''' on the thread that called RunWorkerAsync.
    ''' </summary>
    Friend WithEvents bgwKnsk As System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' A second, independent BackgroundWorker. Calling RunWorkerAsync on either worker while it is
    ''' still busy throws InvalidOperationException, so each must finish before being started again.
    ''' </summary>
    Friend WithEvents bgwKick As System.ComponentModel.BackgroundWorker
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents txtTokskCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents btnAllOpen As System.Windows.Forms.Button
    Friend WithEvents btnAllClose As System.Windows.Forms.Button
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtTokskNm_Like As MiteRio.Ctl_GcColorText
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents chkKanseiOnly As MiteRio.Ctl_ColorCheck
    Friend WithEvents btnJokenInit As System.Windows.Forms.Button
    Friend WithEvents lblTukaCd As System.Windows.Forms.Label
    Friend WithEvents lblTukaCdTitle As System.Windows.Forms.Label

    '/// 定数定義 ///*********************************************************************************
    Private Const C_GAMEN_NAME As String = "受注明細検索"

    Private Const C_DISPCOL_WIDTH_MIN As Integer = 5

    ''' <summary>
    ''' Blocks the calling thread for the given number of milliseconds. Called on the UI thread, the
    ''' form stops processing messages for that time, so it neither repaints nor responds to input.
    ''' </summary>
    Private Sub Sleep(ByVal dwMilliseconds As Integer)
        System.Threading.Thread.Sleep(dwMilliseconds)
    End Sub

#Region "受注Spread項目nBast"


    Private Const C_JYUDSP_PGID As String = "D06S"
    Private Const C_JYUDSP_EXENAME As String = "FkHb_D06S.exe"

    ' スタイル名称
    Private Const C_STYLENAME_CHK As String = "styChk"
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
#End Region

    '/// 変数宣言 ///*********************************************************************************
    Private m_SpdInfoHd As SpdComm2.gtypSpdInfo                       '内訳Spread関連情報
    ''' <summary>
    ''' Declared as a separate field from m_SpdInfoHd. The two hold different values unless code
    ''' assigns the same object to both.
    ''' </summary>
    Private m_SpdInfoBd As SpdComm2.gtypSpdInfo                       '内訳Spread関連情報

    ''' <summary>
    ''' Nothing until a SheetSkin is created and assigned, so any code applying it must do so after
    ''' that assignment.
    ''' </summary>
    Private m_MySkinBd As SheetSkin                                       'マイスキン(内訳)

    ''' <summary>
    ''' Only holds a reference to a sheet. It is Nothing until set, so code reading it has to check
    ''' for Nothing first.
    ''' </summary>
    Private m_shtActiveChild As SheetView

    '・フォームサイズ調整用 ｼｰﾄ列幅

    '初期表示用汎用データ取得情報（業員支給の汎用ボタンのみ）
    Private m_InitialCond As FK03JyuMei.gtypFK03JyuMeiInitialCond

    '検索期間の初期FromTo値

    '第二条件グループの高さ(表示・非表示)
    '第二条件グループの表示中フラグ


    Private m_ds As DataSet


    'フォーカス位置復元用

    '初回呼び出しフラグ

    '検索ボタンクリックフラグ

    'INIファイルセクション名

End Class
