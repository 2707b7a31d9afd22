' Designer-generated half of a form class that builds on FRM_COM01_001 and declares its labels,
' panels, buttons, radio buttons, a link label and GrapeCity editor controls. Dispose releases the
' designer component container before handing off to the base form. The file also holds the header
' panel height, a set of spread style-name constants, and the state used by the form's other code:
' spread info, a mode value, CLS_M42_Sirsk data, a history position and two fonts. A private event
' is declared for raising work when a child screen is called.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class FRM_DR21_001
    Inherits MiteRio.FRM_COM01_001

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Both checks are needed: disposing is False on the finalizer path, where managed objects
        ' must not be touched, and components has no initializer here, so it stays Nothing unless
        ' it is assigned.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs on both paths and after the container is released, so the base form's own cleanup
        ' always happens whatever the flag is.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls, and Friend lets other code in the
    ''' same assembly reach them.
    ''' </summary>
    Friend WithEvents lblTikuCd As System.Windows.Forms.Label
    Friend WithEvents lblTekiNm2 As System.Windows.Forms.Label
    Friend WithEvents lblTekiNm1 As System.Windows.Forms.Label
    Friend WithEvents lblTekiCd As System.Windows.Forms.Label
    Friend WithEvents lblNotice As System.Windows.Forms.Label
    Friend WithEvents lblJyuNo As System.Windows.Forms.Label
    Friend WithEvents lblJyuNo_Title As System.Windows.Forms.Label
    ''' <summary>
    ''' These types come from the GrapeCity Win Editors library rather than from Windows Forms.
    ''' </summary>
    Friend WithEvents DropDownButton1 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents lblGenkakeFl_Title As System.Windows.Forms.Label
    Friend WithEvents pnlGenkakeFl As System.Windows.Forms.Panel
    Friend WithEvents radGenkakeFl_Mae As Ctl_ColorRadio
    Friend WithEvents radGenkakeFl_Cash As Ctl_ColorRadio
    Friend WithEvents radGenkakeFl_Kake As Ctl_ColorRadio
    Friend WithEvents lblSirskNm2 As System.Windows.Forms.Label
    Friend WithEvents lblSirskNm1 As System.Windows.Forms.Label
    Friend WithEvents lblFaxNo As System.Windows.Forms.Label
    Friend WithEvents pnlHdLine_7 As System.Windows.Forms.Panel
    Friend WithEvents pnlHdLine_5 As System.Windows.Forms.Panel
    Friend WithEvents lblGotantou As System.Windows.Forms.Label
    Friend WithEvents lblGotantou_Sama As System.Windows.Forms.Label
    Friend WithEvents lblGotantou_Title As System.Windows.Forms.Label
    Friend WithEvents pnlHdLine_9 As System.Windows.Forms.Panel
    Friend WithEvents lblMemo As System.Windows.Forms.Label
    Friend WithEvents lblMntPgId As System.Windows.Forms.Label
    Friend WithEvents lblMntPcNm As System.Windows.Forms.Label
    Friend WithEvents lblDenpyoSyu As System.Windows.Forms.Label
    Friend WithEvents pnlHdLine_8 As System.Windows.Forms.Panel
    Friend WithEvents lblShipVia As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents btnShipVia As System.Windows.Forms.Button
    Friend WithEvents lblRate As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents lblTukaCd As System.Windows.Forms.Label
    Friend WithEvents pnlHdLine_6 As System.Windows.Forms.Panel
    Friend WithEvents lblAdr4 As System.Windows.Forms.Label
    Friend WithEvents lblAdr3 As System.Windows.Forms.Label
    Friend WithEvents lblGokeiGaika As System.Windows.Forms.Label
    Friend WithEvents lblGokeiGaika_Title As System.Windows.Forms.Label
    Friend WithEvents pnlHdLine_10 As System.Windows.Forms.Panel
    ''' <summary>
    ''' This is a LinkLabel rather than a plain Label, so it can raise LinkClicked when the user
    ''' clicks it.
    ''' </summary>
    Friend WithEvents lblFilePath As System.Windows.Forms.LinkLabel
    Friend WithEvents Label4 As Label

    ''' <summary>
    ''' Value 21, kept in one place so every header panel can share the same height.
    ''' </summary>
    Private Const C_HD_PANEL_HEIGHT As Integer = 21         '<<ヘッダーのパネルの高さ

    Private Const C_SPD_DANSUU_ONELINE As Integer = 2      '<</SPD列のスタイル名定数(Start)/>>

    ''' <summary>
    ''' Each style constant has a distinct string, so any code that looks a style up by name gets a
    ''' different style for each constant.
    ''' </summary>
    Private Const C_STYLENAME_CHK As String = "styChk"              '<<チェックボックス用
    Private Const C_STYLENAME_TEXT As String = "styText"            '<<テキスト項目用
    Private Const C_STYLENAME_TEXT_MID As String = "styTextMid"     '<<ヘッダー用テキスト項目(中央寄せ)
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight" '<<明細行用テキスト項目(右寄せ)
    Private Const C_STYLENAME_YMD As String = "styYmd"              '<<日付用
    Private Const C_STYLENAME_KIN As String = "styKin"              '<<金額用
    Private Const C_STYLENAME_INTEGER As String = "styNum"          '<<整数

    ''' <summary>
    ''' Shares the 整数 remark with C_STYLENAME_INTEGER but has its own string, so it is a separate
    ''' style.
    ''' </summary>
    Private Const C_STYLENAME_INTEGER_HIDE_ZERO As String = "styNum_HideZero"          '<<整数

    '<<数量用
    Private Const C_STYLENAME_SUR As String = "stySur"
    '<<入数用
    Private Const C_STYLENAME_JUR As String = "styJur"
    '<<単価用
    Private Const C_STYLENAME_TANKA As String = "styTanka"

    ' ''2021/09/21 外貨対応 INS START -------------------------------->>>>>
    '<<外貨単価用
    Private Const C_STYLENAME_GAI_TANKA As String = "styGaiTanka"
    '<<外貨金額用
    Private Const C_STYLENAME_GAI_KIN As String = "styGaiKin"
    ' ''2021/09/21 外貨対応 INS  E N D -------------------------------<<<<

    Private m_SpdInfo As SpdComm2.gtypSpdInfo

    '行単位でBackColorをセットする(2行で1伝票)


    Private m_Mode As MyMode

    '一覧の行№
    '呼出し元のFORM

    Private m_clsSirsk As CLS_M42_Sirsk
    ''' <summary>
    ''' Holds a gtypSirsk value; it is kept separately from the m_clsSirsk instance declared above.
    ''' </summary>
    Private m_Sirsk As CLS_M42_Sirsk.gtypSirsk
    ''' <summary>
    ''' An Integer field starts at 0 until the form's code assigns it.
    ''' </summary>
    Private m_nRirekiPos As Integer
    ''' <summary>
    ''' Both Font fields start as Nothing and must be assigned before any code uses them.
    ''' </summary>
    Private m_fntBold As Font
    Private m_fntUnBold As Font

    '<<子画面呼出し時のイベントハンドラ追加>>
    Private Event AfterBgwKick As AfterBgwKickEventHandler

End Class
