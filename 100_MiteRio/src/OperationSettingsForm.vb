' Holds the designer-generated half of a settings form derived from FRM_COM01_001. It declares the
' form's labels, numeric and text entry boxes, spin buttons, combo boxes, check boxes, group
' boxes, panels, a link label and a background worker, plus a few private fields for mode, current
' cell and editor state. Dispose releases the designer's component container before handing off to
' the base form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class OperationSettingsForm
    Inherits FRM_COM01_001

    'System.Windows.Forms.Form からの継承をオーバーライドしてコンポーネントの一覧をクリーンアップします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is released only on an explicit Dispose call, when disposing is True; on
        ' the finalizer path managed objects may already be finalized and must not be touched. The
        ' Nothing check covers a form whose designer added no non-visual components.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base Dispose runs on both paths, so the inherited form still frees its own
        ' resources, and it runs only after this form's container has been released.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring the controls WithEvents lets methods subscribe through Handles clauses; assigning
    ''' a new instance to one of these fields moves those subscriptions to the new control
    ''' automatically.
    ''' </summary>
    Friend WithEvents lblBUGYO_21_WAREKI_HOSEI As System.Windows.Forms.Label
    Friend WithEvents lblTitleBUGYO_21_WAREKI_HOSEI As System.Windows.Forms.Label
    Friend WithEvents txtBUGYO_I_KETA_DENNO As MiteRio.Ctl_GcColorNum
    Friend WithEvents SpinButton6 As GrapeCity.Win.Editors.SpinButton
    Friend WithEvents lblBUGYO_I_KETA_DENNO As System.Windows.Forms.Label
    Friend WithEvents lblTitleBUGYO_I_KETA_DENNO As System.Windows.Forms.Label
    Friend WithEvents txtBUGYO_I_KETA_TORSK_CD As MiteRio.Ctl_GcColorNum
    Friend WithEvents SpinButton5 As GrapeCity.Win.Editors.SpinButton
    Friend WithEvents lblBUGYO_I_KETA_TORSK_CD As System.Windows.Forms.Label
    Friend WithEvents lblTitleBUGYO_I_KETA_TORSK_CD As System.Windows.Forms.Label
    Friend WithEvents txtBUGYO_I_KETA_BMN_CD As MiteRio.Ctl_GcColorNum
    Friend WithEvents SpinButton4 As GrapeCity.Win.Editors.SpinButton
    Friend WithEvents lblBUGYO_I_KETA_BMN_CD As System.Windows.Forms.Label
    Friend WithEvents lblTitleBUGYO_I_KETA_BMN_CD As System.Windows.Forms.Label
    Friend WithEvents txtBUGYO_I_KETA_HJO_CD As MiteRio.Ctl_GcColorNum
    Friend WithEvents SpinButton3 As GrapeCity.Win.Editors.SpinButton
    Friend WithEvents lblBUGYO_I_KETA_HJO_CD As System.Windows.Forms.Label
    Friend WithEvents lblTitleBUGYO_I_KETA_HJO_CD As System.Windows.Forms.Label
    Friend WithEvents DepartmentIPanel As System.Windows.Forms.Panel
    Friend WithEvents Department21Panel As System.Windows.Forms.Panel
    ''' <summary>
    ''' DoWork on a BackgroundWorker runs on a thread-pool thread, so it must not touch these
    ''' controls directly; ProgressChanged and RunWorkerCompleted come back on the UI thread when
    ''' the worker is started from it.
    ''' </summary>
    Friend WithEvents bgWorkerDaijin As System.ComponentModel.BackgroundWorker
    Friend WithEvents txtItiranPass As Ctl_GcColorText
    Friend WithEvents pnlSetumei As System.Windows.Forms.Panel
    Friend WithEvents lblSetumei As System.Windows.Forms.Label
    Friend WithEvents cboMIHARAI_OPTION As Ctl_GcColorCombo
    Friend WithEvents lblMIHARAI_OPTION As Label
    Friend WithEvents lblTitleMIHARAI_OPTION As Label
    ''' <summary>
    ''' A LinkLabel only raises LinkClicked when clicked; nothing is opened unless a handler does
    ''' it.
    ''' </summary>
    Friend WithEvents lblFAQ_Url As LinkLabel
    Friend WithEvents txtFAQ_UserId As Ctl_GcColorText
    Friend WithEvents txtFAQ_VerNo As Ctl_GcColorText
    Friend WithEvents Label3 As Label
    Friend WithEvents lblTitleFAQ_UserId As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents lblTitleFAQ_VerNo As Label
    Friend WithEvents cboFB_HIKI_NYUKIN_OPTION As Ctl_GcColorCombo
    Friend WithEvents lblFB_HIKI_NYUKIN_OPTION As Label
    Friend WithEvents lblTitleFB_HIKI_NYUKIN_OPTION As Label
    Friend WithEvents pnlSonota As Panel
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents Label10 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents chkNykNebiDenku_Siyo_2 As Ctl_ColorCheck
    Friend WithEvents Label7 As Label
    Friend WithEvents chkNykNebiDenku_Siyo_1 As Ctl_ColorCheck
    Friend WithEvents txtNykNebiDenku_Rm_2 As Ctl_GcColorText
    Friend WithEvents Label5 As Label
    Friend WithEvents txtNykNebiDenku_Rm_1 As Ctl_GcColorText
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents chkNykFuriDenku_Siyo_2 As Ctl_ColorCheck
    Friend WithEvents Label6 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents txtNykFuriDenku_Rm_2 As Ctl_GcColorText
    Friend WithEvents chkNykFuriDenku_Siyo_1 As Ctl_ColorCheck
    Friend WithEvents Label12 As Label
    Friend WithEvents txtNykFuriDenku_Rm_1 As Ctl_GcColorText
    Friend WithEvents Label13 As Label
    ''' <summary>
    ''' Radio buttons that share the same parent container uncheck each other automatically, so
    ''' their grouping depends on which panel or group box they are placed in.
    ''' </summary>
    Friend WithEvents RadioButton4 As RadioButton
    Friend WithEvents lblOpelogSaveMo As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents txtOpelogSaveMo As Ctl_GcColorText
    Friend WithEvents lblTitleOpelogSaveMo As Label
    Friend WithEvents ForeignUseComboBox As Ctl_GcColorCombo
    Friend WithEvents lblTitleGAIKOKU_RIYO As Label
    Friend WithEvents lblGAIKOKU_RIYO As Label
    Friend WithEvents Label27 As Label
    Friend WithEvents lblWEB_REPORT_OP_DBUserNm As Label
    Friend WithEvents txtWEB_REPORT_OP_DBUserNm As Ctl_GcColorText
    Friend WithEvents lblTitleWEB_REPORT_OP_DBUserNm As Label
    Friend WithEvents lblWEB_REPORT_OP_DBNm As Label
    Friend WithEvents txtWEB_REPORT_OP_DBNm As Ctl_GcColorText
    Friend WithEvents lblTitleWEB_REPORT_OP_DBNm As Label
    Friend WithEvents lblWEB_REPORT_OP_ServerNm As Label
    Friend WithEvents txtWEB_REPORT_OP_ServerNm As Ctl_GcColorText
    Friend WithEvents lblTitleWEB_REPORT_OP_ServerNm As Label
    Friend WithEvents lblWEB_REPORT_OP_KeiyakuId As Label
    Friend WithEvents txtWEB_REPORT_OP_KeiyakuId As Ctl_GcColorText
    Friend WithEvents lblTitleWEB_REPORT_OP_KeiyakuId As Label
    Friend WithEvents lblWEB_REPORT_OPTION As Label
    Friend WithEvents cboWEB_REPORT_OPTION As Ctl_GcColorCombo
    Friend WithEvents lblTitleWEB_REPORT_OPTION As Label

    ' テキストボックスコントロール用「フォーマット設定」プロパティ
    Private Const C_STYLENAME_TEXT As String = "styText"

    ' パスワード文字表示コントロール用「フォーマット設定」プロパティ
    Private Const C_STYLENAME_PASSWORD As String = "styPass"

    Private Const C_DB_PWD As String = "YOUR_DB_PASSWORD"

    'card added 20150508 START
    Private m_mode As MyMode
    ''' <summary>
    ''' Both indexes start at 0, the Integer default, until they are first assigned.
    ''' </summary>
    Private m_curRow As Integer
    Private m_curCol As Integer
    ''' <summary>
    ''' Typed as the base Control, so it can reference an editing control of any concrete type; it
    ''' is Nothing until assigned, so callers must check it before use.
    ''' </summary>
    Private m_curEditor As System.Windows.Forms.Control
    'card added 20150508 END

    Private _bugyoConnection As Com01
    ''' <summary>
    ''' Starts False, the Boolean default, until it is set.
    ''' </summary>
    Private m_chkKaikeiSoft As Boolean
    ''' <summary>
    ''' A String field that is never assigned is Nothing, not an empty string, so comparisons and
    ''' method calls on it need to allow for Nothing.
    ''' </summary>
    Private m_Old_sZaikoKaisiYmd As String
End Class
