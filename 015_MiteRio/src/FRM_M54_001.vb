' Declares the designer-managed controls and per-instance state of a form that derives from
' FRM_COM01_001. The controls include a customer code box, Spread grid, rate inputs with spin
' buttons, checkboxes, two background workers and a progress animation. Private fields hold the
' current grid cell, editor, screen mode and selected options. Dispose frees the designer
' component container before handing off to the base form.
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FRM_M54_001
    Inherits MiteRio.FRM_COM01_001

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents txtTokskCd As Ctl_GcCdBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblTokskNm1 As System.Windows.Forms.Label
    ''' <summary>
    ''' Two separate BackgroundWorker instances are declared, so each can be started and tracked
    ''' independently; WithEvents lets handlers bind to their events through Handles clauses.
    ''' </summary>
    Friend WithEvents bgWorkerKousin As System.ComponentModel.BackgroundWorker
    Friend WithEvents Ani_ProgressRev1 As Ani_ProgressRev
    Friend WithEvents grpKey As System.Windows.Forms.GroupBox
    Friend WithEvents cboSortOrder As Ctl_GcColorCombo
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblTkaKakeRate As System.Windows.Forms.Label
    Friend WithEvents lblTaxProcFl As System.Windows.Forms.Label
    Friend WithEvents lblTkaSyurui As System.Windows.Forms.Label
    Friend WithEvents cboTnkFl As Ctl_GcColorCombo
    Friend WithEvents grpMeisai As System.Windows.Forms.GroupBox
    Friend WithEvents txtItiranMstCd As Ctl_GcCdBox
    Friend WithEvents spdMeisai As FarPoint.Win.Spread.FpSpread
    ''' <summary>
    ''' The sheet view is held in its own field alongside the FpSpread control so code can reach the
    ''' grid's sheet directly.
    ''' </summary>
    Friend WithEvents spdMeisai_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents txtItiranNum As Ctl_GcColorNum
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblSetumei As System.Windows.Forms.Label
    Friend WithEvents txtItiranStr As Ctl_GcColorText
    Friend WithEvents txtDummy As Ctl_GcColorText
    Friend WithEvents bgWorkerHyoji As System.ComponentModel.BackgroundWorker
    Friend WithEvents btnKakutei As System.Windows.Forms.Button
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents chkAllHin As Ctl_ColorCheck
    Friend WithEvents chkUseKakeRate As Ctl_ColorCheck
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnSetAllRate As System.Windows.Forms.Button
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents txtTokskRate As Ctl_GcColorNum
    Friend WithEvents SpinButton2 As GrapeCity.Win.Editors.SpinButton
    Friend WithEvents txtItiranRate As Ctl_GcColorNum
    Friend WithEvents SpinButton1 As GrapeCity.Win.Editors.SpinButton
    Friend WithEvents lblTukaCd As System.Windows.Forms.Label
    Friend WithEvents lblTukaCd_Title As System.Windows.Forms.Label

#Region "定数"
    'スプレッド用スタイル定数
    Private Const C_STYLENAME_DELCHK As String = "styDelChk"          '削除チェックボックス
    ''' <summary>
    ''' Each style name is a distinct string; two constants sharing a value would resolve to the
    ''' same style name.
    ''' </summary>
    Private Const C_STYLENAME_TEXT As String = "styText"              '文字列ボックス
    Private Const C_STYLENAME_TANKA As String = "styTnk"              '単価
    Private Const C_STYLENAME_RATE As String = "styRate"              '掛率 
    Private Const C_STYLENAME_GAI_TANKA As String = "styGaiTnk"       '外税単価

#End Region

#Region "変数宣言＆プロパティ"
    '得意先・単価ファイルのレコード

    Private m_curRow As Integer
    ''' <summary>
    ''' Row and column start at 0 and the editor at Nothing until assigned, so code reading them
    ''' before any cell is entered sees those defaults.
    ''' </summary>
    Private m_curCol As Integer
    Private m_curEditor As Control

#End Region

    Private m_mode As MyMode        '画面モード

    Private m_tokskCd As String         '選択した得意先CD
    ''' <summary>
    ''' String fields start as Nothing rather than an empty string until assigned.
    ''' </summary>
    Private m_tankaFl As String         '個別単価区分
    ''' <summary>
    ''' Both flags default to False until set.
    ''' </summary>
    Private m_allHin As Boolean         '対象商品区分
    Private m_useKakeRate As Boolean    '一律掛率で設定する区分

    'レコードバッファー
    Private m_typTuka As gtypTuka_Rec

    ''' <summary>
    ''' The attribute makes the debugger step over this method.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container exists only when the designer created components, so the Nothing check
        ' prevents a NullReferenceException.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs whether or not disposing is True, so the inherited form can release
        ' its own resources in both cases.
        MyBase.Dispose(disposing)
    End Sub

End Class
