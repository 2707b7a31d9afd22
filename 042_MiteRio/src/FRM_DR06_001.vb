' Partial half of a form built on the shared base form FRM_COM01_001. It declares the form's
' designer controls, owns the designer component container and releases it on dispose, and fixes
' the constants for header panels, spread detail layout, unit-price labels and spread style names.
' It also holds the form's working state (spread info, mode, the CLS_M32_Toksk instance and its
' record, a history position and two fonts) and exposes the AfterBgwKick event.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class FRM_DR06_001
    Inherits MiteRio.FRM_COM01_001

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The components container is only disposed on an explicit dispose; finalizer-driven calls
        ' pass False and skip it, and a form with no container-held components leaves it Nothing.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base form's Dispose runs on every path, whether or not the container existed, so its
        ' own cleanup is never skipped.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring the controls Friend WithEvents lets Handles clauses in the class bind their
    ''' events, and rebinds them whenever a field is assigned a new control.
    ''' </summary>
    Friend WithEvents txtJyuNo As Ctl_GcColorText
    Friend WithEvents lblJyuNo_Title As Label
    Friend WithEvents DropDownButton2 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents lblTokskNm2 As Label
    Friend WithEvents pnlHdLine_9 As Panel
    Friend WithEvents lblFaxNo As Label
    Friend WithEvents pnlHdLine_5 As Panel
    Friend WithEvents lblGotantou As Label
    Friend WithEvents lblGotantou_Sama As Label
    Friend WithEvents lblGotantou_Title As Label
    Friend WithEvents lblTekiNm2 As Label
    Friend WithEvents lblTekiNm1 As Label
    Friend WithEvents lblTekiCd As Label
    Friend WithEvents btnMemo As Button
    Friend WithEvents lblTekiyou_Title As Label
    Friend WithEvents pnlHdLine_6 As Panel
    Friend WithEvents lblKenmei As Label
    Friend WithEvents lblKenmei_Title As Label
    Friend WithEvents lblGenkakeFl_Title As Label
    Friend WithEvents pnlGenkakeFl As Panel
    ''' <summary>
    ''' The three radios share pnlGenkakeFl as their container, so checking one unchecks the others
    ''' inside that panel.
    ''' </summary>
    Friend WithEvents radGenkakeFl_Mae As Ctl_ColorRadio
    Friend WithEvents radGenkakeFl_Cash As Ctl_ColorRadio
    Friend WithEvents radGenkakeFl_Kake As Ctl_ColorRadio
    Friend WithEvents lblNebikiSum As Label
    Friend WithEvents lblNebikiSum_Title As Label
    Friend WithEvents lblZeiOffSum As Label
    Friend WithEvents lblZeiOffSum_Title As Label
    Friend WithEvents lblMntPgId As Label
    Friend WithEvents lblMntPcNm As Label
    Friend WithEvents lblMemo As Label
    Friend WithEvents lblDenpyoSyu As Label
    Friend WithEvents lblMitNo As Label
    Friend WithEvents lblMitNo_Title As Label
    Friend WithEvents pnlHdLine_8 As Panel
    Friend WithEvents lblVesselName As Label
    Friend WithEvents lblVesselNameTitle As Label
    Friend WithEvents lblShipVia As Label
    Friend WithEvents Label16 As Label
    Friend WithEvents btnVessel As Button
    Friend WithEvents btnShipVia As Button
    Friend WithEvents lblRate As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents Label19 As Label
    Friend WithEvents Label18 As Label
    Friend WithEvents Label17 As Label
    Friend WithEvents lblTukaCd As Label
    Friend WithEvents lblNounyuGotantou As Label
    Friend WithEvents lblAdr4 As Label
    Friend WithEvents lblAdr3 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents lblGokeiGaika As Label
    Friend WithEvents lblGokeiGaika_Title As Label
    Friend WithEvents pnlHdLine_10 As Panel
    ''' <summary>
    ''' The file path is a LinkLabel, so it raises LinkClicked for the class to handle, unlike the
    ''' plain labels around it.
    ''' </summary>
    Friend WithEvents lblFilePath As LinkLabel
    Friend WithEvents lblFilePath_Title As Label

    Const C_HD_PANEL_HEIGHT As Integer = 21   '１行づつのパネルの高さ
    Const C_SPD_DANSUU_ONELINE As Integer = 2  'SPD明細の１レコード当たりの行数
    ''' <summary>
    ''' Display names for the three unit-price bases, kept as constants so comparisons and displayed
    ''' text use the same string.
    ''' </summary>
    Const C_TANKAFL_NM_SUR As String = "数量"
    Const C_TANKAFL_NM_CASE As String = "ケース"
    Const C_TANKAFL_NM_JUR As String = "重量"

    ''' <summary>
    ''' Names of the spread cell styles, kept in one place so the name used when a style is defined
    ''' matches the name used when it is looked up.
    ''' </summary>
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

    '=========================================================================================
    'メンバー変数
    '=========================================================================================

    Private m_SpdInfo As SpdComm2.gtypSpdInfo

    ''' <summary>
    ''' Mode of the form, typed by the MyMode enumeration.
    ''' </summary>
    Private m_Mode As MyMode

    Private m_clsToksk As CLS_M32_Toksk
    ''' <summary>
    ''' Customer record in the structure defined by CLS_M32_Toksk, held next to the class instance
    ''' in m_clsToksk.
    ''' </summary>
    Private m_Toksk As CLS_M32_Toksk.gtypToksk
    Private m_nRirekiPos As Integer
    ''' <summary>
    ''' Bold and non-bold fonts kept as fields so one instance of each can be reused rather than
    ''' created per use.
    ''' </summary>
    Private m_fntBold As Font
    Private m_fntUnBold As Font

    ''' <summary>
    ''' Raised for listeners of type AfterBgwKickEventHandler; a handler's signature must match that
    ''' delegate.
    ''' </summary>
    Public Event AfterBgwKick As AfterBgwKickEventHandler

End Class
