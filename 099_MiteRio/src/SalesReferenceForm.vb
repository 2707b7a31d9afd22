' Designer-generated part of a form class built on FRM_COM01_001 that declares a FarPoint spread
' grid, a set of labels, GrapeCity editor parts, custom check and radio controls and two buttons,
' all as WithEvents fields. It also disposes the designer's component container, holds fixed
' spread style names, size values and label texts, keeps per-instance state (spread info, mode, a
' CLS_M32_Toksk object with its record, a position counter and two fonts), and exposes the
' AfterBgwKick event.
Imports System.ComponentModel
Imports FarPoint.Win.Spread
Imports grapecity.win.editors
Imports grapecity.win.spreadsheet
Imports CIXS.CL_Cmn
Imports SpdComm2.MDL_SpdComm2
Imports GrapeCity.Win.Editors.Fields


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class SalesReferenceForm
    Inherits FRM_COM01_001

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is released only on an explicit Dispose call, since during finalization
        ' its contents may already be finalized; the Nothing check covers a form whose designer
        ' created no components.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs whether disposing is True or False, so the base form's own cleanup is
        ' never skipped by the branch above.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because it is declared WithEvents, any method of this class can attach to the grid's events
    ''' with a Handles clause, and replacing the field re-binds those handlers to the new instance.
    ''' </summary>
    Friend WithEvents spd1 As FarPoint.Win.Spread.FpSpread
    Friend WithEvents lblTanCd As System.Windows.Forms.Label
    Friend WithEvents lblNounyuNm2 As System.Windows.Forms.Label
    Friend WithEvents lblNounyuNm1 As System.Windows.Forms.Label
    Friend WithEvents lblNounyuCd As System.Windows.Forms.Label
    Friend WithEvents lblTelNo As System.Windows.Forms.Label
    Friend WithEvents lblAdr2 As System.Windows.Forms.Label
    Friend WithEvents lblAdr1 As System.Windows.Forms.Label
    Friend WithEvents lblPostNo As System.Windows.Forms.Label
    Friend WithEvents lblKenmei As System.Windows.Forms.Label
    Friend WithEvents lblTokskTno As System.Windows.Forms.Label
    Friend WithEvents lblTikuCd As System.Windows.Forms.Label
    Friend WithEvents lblTekiNm1 As System.Windows.Forms.Label
    Friend WithEvents lblTekiCd As System.Windows.Forms.Label
    Friend WithEvents lblNotice As System.Windows.Forms.Label
    ''' <summary>
    ''' Ctl_ColorCheck and Ctl_ColorRadio are custom control types; they are used here the same way
    ''' as the standard WinForms controls around them.
    ''' </summary>
    Friend WithEvents chkKeijoFl As Ctl_ColorCheck
    Friend WithEvents DropDownButton1 As GrapeCity.Win.Editors.DropDownButton
    ''' <summary>
    ''' GcShortcut is a GrapeCity component that links key combinations to controls on the form
    ''' rather than a visible control itself.
    ''' </summary>
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents lblGenkakeFl_Title As System.Windows.Forms.Label
    Friend WithEvents pnlGenkakeFl As System.Windows.Forms.Panel
    ''' <summary>
    ''' The three Ctl_ColorRadio fields share the GenkakeFl prefix with pnlGenkakeFl and
    ''' lblGenkakeFl_Title, so renaming one of the group means checking the others.
    ''' </summary>
    Friend WithEvents radGenkakeFl_Mae As Ctl_ColorRadio
    Friend WithEvents radGenkakeFl_Cash As Ctl_ColorRadio
    Friend WithEvents radGenkakeFl_Kake As Ctl_ColorRadio
    Friend WithEvents lblHaitYmd As System.Windows.Forms.Label
    Friend WithEvents lblHaitYmd_Title As System.Windows.Forms.Label
    Friend WithEvents lblFaxNo As System.Windows.Forms.Label
    Friend WithEvents pnlHdLine_6 As System.Windows.Forms.Panel
    Friend WithEvents lblTokskNm2 As System.Windows.Forms.Label
    Friend WithEvents lblTokskNm1 As System.Windows.Forms.Label
    Friend WithEvents lblGotantou As System.Windows.Forms.Label
    Friend WithEvents lblGotantou_Sama As System.Windows.Forms.Label
    Friend WithEvents lblGotantou_Title As System.Windows.Forms.Label
    Friend WithEvents lblZeiOffSum As System.Windows.Forms.Label
    Friend WithEvents lblZeiOffSum_Title As System.Windows.Forms.Label
    Friend WithEvents lblNebikiSum As System.Windows.Forms.Label
    Friend WithEvents lblNebikiSum_Title As System.Windows.Forms.Label
    Friend WithEvents lblJyuNo As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblMntPgId As System.Windows.Forms.Label
    Friend WithEvents lblMntPcNm As System.Windows.Forms.Label
    Friend WithEvents lblMemo As System.Windows.Forms.Label
    Friend WithEvents lblTekiNm2 As System.Windows.Forms.Label
    Friend WithEvents lblDenpyoSyu As System.Windows.Forms.Label
    Friend WithEvents pnlHdLine_7 As System.Windows.Forms.Panel
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents lblTukaCd As System.Windows.Forms.Label
    Friend WithEvents lblVesselName As System.Windows.Forms.Label
    Friend WithEvents lblVesselNameTitle As System.Windows.Forms.Label
    Friend WithEvents lblShipVia As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents btnVessel As System.Windows.Forms.Button
    Friend WithEvents btnShipVia As System.Windows.Forms.Button
    Friend WithEvents lblRate As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents lblNounyuGotantou As System.Windows.Forms.Label
    Friend WithEvents lblAdr4 As System.Windows.Forms.Label
    Friend WithEvents lblAdr3 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblGokeiGaika As System.Windows.Forms.Label
    Friend WithEvents lblGokeiGaika_Title As System.Windows.Forms.Label

#Region "定数"
    ''' <summary>
    ''' Private constants are substituted at compile time into each place they are used, so changing
    ''' this value needs a rebuild of the class.
    ''' </summary>
    Private Const C_HD_PANEL_HEIGHT As Integer = 21
    ''' <summary>
    ''' The value is fixed at 2 and cannot be changed while the form runs.
    ''' </summary>
    Private Const C_SPD_DANSUU_ONELINE As Integer = 2
    ''' <summary>
    ''' These three strings are fixed Japanese labels meaning quantity, case and weight; any
    ''' comparison against them must match the text exactly.
    ''' </summary>
    Private Const C_TANKAFL_NM_SUR As String = "数量"
    Private Const C_TANKAFL_NM_CASE As String = "ケース"
    Private Const C_TANKAFL_NM_JUR As String = "重量"

    ''' <summary>スタイル名(チェックボックス)</summary>
    Private Const C_STYLENAME_CHK As String = "styChk"
    ''' <summary>スタイル名(input/文字列)</summary>
    Private Const C_STYLENAME_TEXT As String = "styText"
    ''' <summary>スタイル名(input/文字列)</summary>
    Private Const C_STYLENAME_TEXT_MID As String = "styTextMid"
    ''' <summary>スタイル名(input/文字列)</summary>
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    ''' <summary>スタイル名(input/年月日)</summary>
    Private Const C_STYLENAME_YMD As String = "styYmd"
    ''' <summary>スタイル名(input/金額)</summary>
    Private Const C_STYLENAME_KIN As String = "styKin"
    ''' <summary>スタイル名(input/整数)</summary>
    Private Const C_STYLENAME_INTEGER As String = "styNum"
    ''' <summary>スタイル名(input/整数、ゼロを表示しない)</summary>
    Private Const C_STYLENAME_INTEGER_HIDE_ZERO As String = "styNum_HideZero"
    ''' <summary>スタイル名(input/数量)</summary>
    Private Const C_STYLENAME_SUR As String = "stySur"
    ''' <summary>スタイル名(input/重量)</summary>
    Private Const C_STYLENAME_JUR As String = "styJur"
    ''' <summary>スタイル名(input/単価)</summary>
    Private Const C_STYLENAME_TANKA As String = "styTanka"
    ''' <summary>スタイル名(input/外貨単価)</summary>
    Private Const C_STYLENAME_GAI_TANKA As String = "styGaiTanka"
    ''' <summary>スタイル名(input/外貨金額)</summary>
    Private Const C_STYLENAME_GAI_KIN As String = "styGaiKin"

#End Region

#Region "変数"
    ''' <summary>
    ''' Because it is a class-level field, the spread information persists between method calls for
    ''' the lifetime of this form instance.
    ''' </summary>
    Private m_SpdInfo As SpdComm2.gtypSpdInfo

    ''' <summary>
    ''' Until it is assigned, this holds the default value of MyMode.
    ''' </summary>
    Private m_Mode As MyMode

    ''' <summary>
    ''' The object and the gtypToksk record nested in its type are separate fields, so code that
    ''' reloads one does not update the other.
    ''' </summary>
    Private m_clsToksk As CLS_M32_Toksk
    Private m_Toksk As CLS_M32_Toksk.gtypToksk

    ''' <summary>
    ''' m_Rirekiの上での現在位置
    ''' </summary>
    ''' <remarks></remarks>
    Private m_nRirekiPos As Integer


    ''' <summary>
    ''' 画面用太字フォント（コンストラクタで生成し終了時に開放処理入れる）
    ''' </summary>
    ''' <remarks></remarks>
    Private m_fntBold As Font

    ''' <summary>
    ''' 画面用標準（太字でない）フォント（コンストラクタで生成し終了時に開放処理入れる）
    ''' </summary>
    ''' <remarks></remarks>
    Private m_fntUnBold As Font

#End Region

#Region "デリゲート定義"
    ''' <summary>
    ''' In Visual Basic, RaiseEvent on this event does nothing when no handler is attached, so
    ''' raising it needs no null check.
    ''' </summary>
    Public Event AfterBgwKick As AfterBgwKickEventHandler
#End Region

End Class
