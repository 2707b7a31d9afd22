' Declares the designer part of a partial Windows Forms class derived from FRM_COM01_001: the
' disposal of its component container, its label, panel, button and GrapeCity editor fields, and a
' set of constants and private form state. Dispose frees the container only on an explicit dispose
' and then hands off to the base class. The constants fix a header panel height, the number of
' sheet rows one detail spans, three unit-price texts and the named spreadsheet style keys. The
' private fields keep the run mode, customer data, an integer position and a pair of fonts. Option
' Strict Off, set here, allows late binding and implicit narrowing conversions anywhere in this
' file.
Option Strict Off
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.ComponentModel
Imports GrapeCity.Win.Spreads
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class FRM_DR01_001
    Inherits MiteRio.FRM_COM01_001

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The disposing flag is True only for an explicit Dispose call, not for finalization, so
        ' managed components are touched only then. The Nothing check covers a form whose designer
        ' never created the container.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs on both paths, so the inherited form still releases its window handle
        ' and child controls even when there is no container to free.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring these fields WithEvents lets Handles clauses bind to them. Assigning a new
    ''' instance to one of them moves those handlers to the new object and detaches them from the
    ''' old one.
    ''' </summary>
    Friend WithEvents lblKenmei As System.Windows.Forms.Label
    Friend WithEvents lblTekiNm2 As System.Windows.Forms.Label
    Friend WithEvents lblTekiNm1 As System.Windows.Forms.Label
    Friend WithEvents lblTekiCd As System.Windows.Forms.Label
    Friend WithEvents lblNotice As System.Windows.Forms.Label
    ''' <summary>
    ''' This field is typed as the project's own Ctl_GcColorText, not as a stock editor, so it has
    ''' whatever behaviour that control class adds.
    ''' </summary>
    Friend WithEvents txtMitNo As MiteRio.Ctl_GcColorText
    Friend WithEvents DropDownButton2 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents lblTokskNm2 As System.Windows.Forms.Label
    Friend WithEvents pnlHdLine_9 As System.Windows.Forms.Panel
    Friend WithEvents lblFaxNo As System.Windows.Forms.Label
    Friend WithEvents radMitState_KariMit As MiteRio.Ctl_ColorRadio
    Friend WithEvents pnlHdLine_5 As System.Windows.Forms.Panel
    Friend WithEvents lblGotantou As System.Windows.Forms.Label
    Friend WithEvents lblGotantou_Sama As System.Windows.Forms.Label
    Friend WithEvents lblGotantou_Title As System.Windows.Forms.Label
    Friend WithEvents lblJyuRelayFl As System.Windows.Forms.Label
    Friend WithEvents pnlHdLine_8 As System.Windows.Forms.Panel
    Friend WithEvents lblTorihikiCd As System.Windows.Forms.Label
    Friend WithEvents lblNounyuBasyoCd As System.Windows.Forms.Label
    Friend WithEvents lblYukoKigenCd As System.Windows.Forms.Label
    Friend WithEvents lblNounyuKigenCd As System.Windows.Forms.Label
    Friend WithEvents lblYukoKigenNm As System.Windows.Forms.Label
    Friend WithEvents lblNounyuBasyoNm As System.Windows.Forms.Label
    Friend WithEvents lblTorihikiNm As System.Windows.Forms.Label
    Friend WithEvents lblNounyuKigenNm As System.Windows.Forms.Label
    Friend WithEvents lblYukoKigen_Title As System.Windows.Forms.Label
    Friend WithEvents lblTorihiki_Title As System.Windows.Forms.Label
    Friend WithEvents lblNounyuBasyo_Title As System.Windows.Forms.Label
    Friend WithEvents lblNounyuKigen_Title As System.Windows.Forms.Label
    Friend WithEvents pnlHdLine_11 As System.Windows.Forms.Panel
    Friend WithEvents lblJyuKakudo As System.Windows.Forms.Label
    Friend WithEvents lblJyuKakudo_Title As System.Windows.Forms.Label
    Friend WithEvents lblMntPgId As System.Windows.Forms.Label
    Friend WithEvents lblMntPcNm As System.Windows.Forms.Label
    Friend WithEvents lblMemo As System.Windows.Forms.Label
    Friend WithEvents lblZeiOffSum As System.Windows.Forms.Label
    Friend WithEvents lblZeiOffSum_Title As System.Windows.Forms.Label
    Friend WithEvents lblNebikiSum As System.Windows.Forms.Label
    Friend WithEvents lblNebikiSum_Title As System.Windows.Forms.Label
    Friend WithEvents lblTikuCd As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblTikuNm As System.Windows.Forms.Label
    Friend WithEvents pnlHdLine_10 As System.Windows.Forms.Panel
    Friend WithEvents pnlHdLine_6 As System.Windows.Forms.Panel
    Friend WithEvents lblShipVia As System.Windows.Forms.Label
    Friend WithEvents btnShipVia As System.Windows.Forms.Button
    Friend WithEvents lblRate As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents lblTukaCd As System.Windows.Forms.Label
    Friend WithEvents lblAdr3 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents lblVesselName As System.Windows.Forms.Label
    Friend WithEvents lblVesselNameTitle As System.Windows.Forms.Label
    Friend WithEvents btnVessel As System.Windows.Forms.Button
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents lblNounyuGotantou As System.Windows.Forms.Label
    Friend WithEvents lblAdr4 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblGokeiGaika As System.Windows.Forms.Label
    Friend WithEvents lblGokeiGaika_Title As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label

    ''' <summary>
    ''' As a Const, this value is fixed when the code is compiled. Any code that sizes header panels
    ''' from it changes everywhere at once if the number is edited.
    ''' </summary>
    Private Const C_HD_PANEL_HEIGHT As Integer = 21            'ヘッダー行パネルの高さ(個別に指定)

    ''' <summary>
    ''' Any row arithmetic that steps from one detail to the next should use this value. If it
    ''' changes, each detail takes up that many sheet rows instead of two.
    ''' </summary>
    Private Const C_SPD_DANSUU_ONELINE As Integer = 2 'スプレッドの一明細の段数

    '********************************************************************************
    'Structure        :  一明細情報
    '********************************************************************************
    Private m_SpdInfo As SpdComm2.gtypSpdInfo

    '同一伝票の場合、次行の背景色は元に戻します
    ''' <summary>
    ''' These are literal Japanese texts for the three unit-price bases. Any code that compares
    ''' against them must change together with them.
    ''' </summary>
    Private Const C_TANKAFL_NM_SUR As String = "数量"
    Private Const C_TANKAFL_NM_CASE As String = "ケース"
    Private Const C_TANKAFL_NM_JUR As String = "重量"

#Region "実行モード"

    ''' <summary>
    ''' These strings act as style names. If two constants held the same text, cells meant to look
    ''' different would resolve to the same style, so each value must stay distinct.
    ''' </summary>
    Private Const C_STYLENAME_CHK As String = "styChk"            'チェック
    Private Const C_STYLENAME_TEXT As String = "styText"            '普通左寄せ
    Private Const C_STYLENAME_TEXT_MID As String = "styTextMid"            '普通中央寄せ
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"            '普通右寄せ
    Private Const C_STYLENAME_YMD As String = "styYmd"            '日付
    Private Const C_STYLENAME_KIN As String = "styKin"            '金額
    Private Const C_STYLENAME_INTEGER As String = "styNum"            '数値
    Private Const C_STYLENAME_SUR As String = "stySur"            '数量
    Private Const C_STYLENAME_JUR As String = "styJur"            '重量
    Private Const C_STYLENAME_TANKA As String = "styTanka"            '通貨額
    Private Const C_STYLENAME_GAI_TANKA As String = "styGaiTanka"            '外貨額
    Private Const C_STYLENAME_GAI_KIN As String = "styGaiKin"            '外貨額

    ''' <summary>
    ''' Being an enum-typed field, this starts at the member whose value is zero until code assigns
    ''' a mode.
    ''' </summary>
    Private m_Mode As MyMode

    '呼び出し情報----------------------------------------------

    Private m_clsToksk As CLS_M32_Toksk              '得意先クラス
    ''' <summary>
    ''' Kept alongside the m_clsToksk instance above, so customer data can be read from this field
    ''' without another call through that class.
    ''' </summary>
    Private m_Toksk As CLS_M32_Toksk.gtypToksk    '得意先情報


    ''' <summary>
    ''' Integer fields start at 0, so this position reads as zero until it is first set.
    ''' </summary>
    Private m_nRirekiPos As Integer

    ''' <summary>
    ''' Both font fields start as Nothing. They must be assigned before they are applied to any
    ''' control, or that assignment will fail or clear the control's font.
    ''' </summary>
    Private m_fntBold As Font
    Private m_fntUnBold As Font

    '-------------------------------
    '見積書印刷
    '-------------------------------
    '２次元バーコード印刷用
    Private Event AfterBgwKick As AfterBgwKickEventHandler

#End Region

End Class
