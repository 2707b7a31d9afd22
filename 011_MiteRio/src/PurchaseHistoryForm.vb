' Declares the form's controls as Friend WithEvents fields, along with a layout constant, per-form
' state fields, a public event and a Dispose override. The controls include labels, panels, a link
' label, custom check and radio controls, and a GrapeCity drop-down button and shortcut component.
' Declaring them WithEvents lets other parts of the partial class attach handlers with Handles
' clauses. Dispose releases the designer's components container before handing off to the base
' form's cleanup.
Imports GrapeCity.Win.Editors
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class PurchaseHistoryForm

    Inherits FRM_COM01_001

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend scope exposes each control to any code in the same assembly, not only to this form.
    ''' </summary>
    Friend WithEvents lblPostNo As System.Windows.Forms.Label
    Friend WithEvents lblKenmei As System.Windows.Forms.Label
    Friend WithEvents lblTikuCd As System.Windows.Forms.Label
    Friend WithEvents lblTekiNm2 As System.Windows.Forms.Label
    Friend WithEvents lblTekiNm1 As System.Windows.Forms.Label
    Friend WithEvents lblTekiCd As System.Windows.Forms.Label
    Friend WithEvents lblNotice As System.Windows.Forms.Label
    Friend WithEvents chkKeijoFl As Ctl_ColorCheck
    Friend WithEvents pnlHdLine_2 As System.Windows.Forms.Panel
    Friend WithEvents DropDownButton1 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents lblGenkakeFl_Title As System.Windows.Forms.Label
    Friend WithEvents pnlGenkakeFl As System.Windows.Forms.Panel
    ''' <summary>
    ''' The three radio fields share a name prefix with lblGenkakeFl_Title and pnlGenkakeFl, so a
    ''' rename must keep any Handles clauses that refer to them in step.
    ''' </summary>
    Friend WithEvents radGenkakeFl_Mae As Ctl_ColorRadio
    Friend WithEvents radGenkakeFl_Cash As Ctl_ColorRadio
    Friend WithEvents radGenkakeFl_Kake As Ctl_ColorRadio
    Friend WithEvents lblFaxNo As System.Windows.Forms.Label
    Friend WithEvents lblSirskNm2 As System.Windows.Forms.Label
    Friend WithEvents lblSirskNm1 As System.Windows.Forms.Label
    Friend WithEvents lblGotantou As System.Windows.Forms.Label
    Friend WithEvents lblGotantou_Sama As System.Windows.Forms.Label
    Friend WithEvents lblGotantou_Title As System.Windows.Forms.Label
    Friend WithEvents lblSirDenNo As System.Windows.Forms.Label
    Friend WithEvents lblSirDenNo_Title As System.Windows.Forms.Label
    Friend WithEvents lblSirDenType As System.Windows.Forms.Label
    Friend WithEvents lblJyuNo As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblHtuNo As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblMemo As System.Windows.Forms.Label
    Friend WithEvents lblMntPgId As System.Windows.Forms.Label
    Friend WithEvents lblMntPcNm As System.Windows.Forms.Label
    Friend WithEvents lblDenpyoSyu As System.Windows.Forms.Label
    Friend WithEvents pnlHdLine_7 As System.Windows.Forms.Panel
    Friend WithEvents lblShipVia As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents btnShipVia As System.Windows.Forms.Button
    Friend WithEvents lblRate As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents lblTukaCd As System.Windows.Forms.Label
    Friend WithEvents pnlHdLine_5 As System.Windows.Forms.Panel
    Friend WithEvents lblAdr4 As System.Windows.Forms.Label
    Friend WithEvents lblAdr3 As System.Windows.Forms.Label
    Friend WithEvents lblGokeiGaika As System.Windows.Forms.Label
    Friend WithEvents lblGokeiGaika_Title As System.Windows.Forms.Label
    Friend WithEvents pnlHdLine_9 As System.Windows.Forms.Panel
    ''' <summary>
    ''' Because this is a LinkLabel, clicks arrive through its LinkClicked event rather than only
    ''' Click.
    ''' </summary>
    Friend WithEvents lblFilePath As System.Windows.Forms.LinkLabel
    Friend WithEvents lblFilePath_Title As System.Windows.Forms.Label

#Region "定数"

    ''' <summary>
    ''' As a Const, the value is inlined wherever it is used, so changing it requires recompiling
    ''' every caller.
    ''' </summary>
    Const C_SPD_DANSUU_ONELINE As Integer = 2    '2段組

#End Region 'Constants

#Region "Membervariavle"

    ''' <summary>
    ''' Spread control state is held per form instance, so two open copies of the form do not share
    ''' it.
    ''' </summary>
    Private m_SpdInfo As SpdComm2.gtypSpdInfo                'スプレッド制御情報

    Private m_Mode As MyMode                        'モード

    Private m_clsSirsk As CLS_M42_Sirsk                        '仕入先クラス
    Private m_Sirsk As CLS_M42_Sirsk.gtypSirsk

    Private m_nRirekiPos As Integer                 '更新履歴位置（1origin) 0なら履歴データなし

    Private m_fntBold As Drawing.Font                'ボールドフォント
    Private m_fntUnBold As Drawing.Font              'アンボールドフォント

#End Region

    ''' <summary>
    ''' The event's signature comes from the AfterBgwKickEventHandler delegate, and code outside the
    ''' form subscribes with AddHandler or a Handles clause.
    ''' </summary>
    Public Event AfterBgwKick As AfterBgwKickEventHandler

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The disposing check keeps managed objects untouched when Dispose runs from the finalizer
        ' path, and the Nothing check covers forms whose designer never created a components
        ' container.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs whether disposing is True or False, so the inherited form always gets
        ' to release its own resources.
        MyBase.Dispose(disposing)
    End Sub

End Class
