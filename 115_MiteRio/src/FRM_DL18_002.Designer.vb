<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_DL18_002
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_DL18_002))
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.grpJoken2 = New System.Windows.Forms.GroupBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtTokskBnr = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblTokskBnrNm = New System.Windows.Forms.Label()
        Me.txtTanCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblTikuNm = New System.Windows.Forms.Label()
        Me.lblTanto = New System.Windows.Forms.Label()
        Me.lblJigyo = New System.Windows.Forms.Label()
        Me.grpJoken4 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboPrinter_Sei = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.lblPrinterFormal = New System.Windows.Forms.Label()
        Me.cboPrinter_Hikae = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.grpJoken3 = New System.Windows.Forms.GroupBox()
        Me.cboJigyou = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.grpJoken1 = New System.Windows.Forms.GroupBox()
        Me.PanelKyoyu = New System.Windows.Forms.Panel()
        Me.chkInjiTaxInvoiceNo = New MiteRio.Ctl_ColorCheck()
        Me.chkInjiKubunKisai = New MiteRio.Ctl_ColorCheck()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.radTankaDecInjiNasi = New MiteRio.Ctl_ColorRadio()
        Me.radTankaDecInjiSpace = New MiteRio.Ctl_ColorRadio()
        Me.radTankaDecInjiZero = New MiteRio.Ctl_ColorRadio()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.radSurDecInjiNasi = New MiteRio.Ctl_ColorRadio()
        Me.radSurDecInjiSpace = New MiteRio.Ctl_ColorRadio()
        Me.radSurDecInjiZero = New MiteRio.Ctl_ColorRadio()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.gbxDataSelect = New System.Windows.Forms.GroupBox()
        Me.radJogai_Uri_Zero = New MiteRio.Ctl_ColorRadio()
        Me.radJogai_Sei_Zero = New MiteRio.Ctl_ColorRadio()
        Me.radJogai_None = New MiteRio.Ctl_ColorRadio()
        Me.radJogai_Uri_Sei_Zero = New MiteRio.Ctl_ColorRadio()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.radJogai_Uri_Nyu_Sei_Zero = New MiteRio.Ctl_ColorRadio()
        Me.chkFuyoFukumu = New MiteRio.Ctl_ColorCheck()
        Me.gbxGokei = New System.Windows.Forms.GroupBox()
        Me.chkGokeiUriOnly = New MiteRio.Ctl_ColorCheck()
        Me.gbxSort = New System.Windows.Forms.GroupBox()
        Me.chkTokuisakiBetu = New MiteRio.Ctl_ColorCheck()
        Me.radYmdToksk = New MiteRio.Ctl_ColorRadio()
        Me.radTokskYmd = New MiteRio.Ctl_ColorRadio()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.gbxInji = New System.Windows.Forms.GroupBox()
        Me.chkInjiSeqskAdd = New MiteRio.Ctl_ColorCheck()
        Me.chkInjiHakkoDate = New MiteRio.Ctl_ColorCheck()
        Me.chkInjiUriGokei = New MiteRio.Ctl_ColorCheck()
        Me.chkInjiHinNm2 = New MiteRio.Ctl_ColorCheck()
        Me.chkInjiTekiyo = New MiteRio.Ctl_ColorCheck()
        Me.chkInjiHinCd = New MiteRio.Ctl_ColorCheck()
        Me.chkInjiNyukinMeisai = New MiteRio.Ctl_ColorCheck()
        Me.btnKyouyu = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.radJurDecInjiNasi = New MiteRio.Ctl_ColorRadio()
        Me.radJurDecInjiSpace = New MiteRio.Ctl_ColorRadio()
        Me.radJurDecInjiZero = New MiteRio.Ctl_ColorRadio()
        Me.grpJoken2.SuspendLayout()
        CType(Me.txtTokskBnr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTanCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpJoken4.SuspendLayout()
        CType(Me.cboPrinter_Sei, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPrinter_Hikae, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpJoken3.SuspendLayout()
        CType(Me.cboJigyou, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpJoken1.SuspendLayout()
        Me.PanelKyoyu.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.gbxDataSelect.SuspendLayout()
        Me.gbxGokei.SuspendLayout()
        Me.gbxSort.SuspendLayout()
        Me.gbxInji.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnCancel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.Location = New System.Drawing.Point(621, 2)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(100, 27)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "ｷｬﾝｾﾙ(Esc)"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnOk
        '
        Me.btnOk.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnOk.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnOk.ForeColor = System.Drawing.Color.White
        Me.btnOk.Location = New System.Drawing.Point(516, 2)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(100, 27)
        Me.btnOk.TabIndex = 0
        Me.btnOk.Text = "OK(F5)"
        Me.btnOk.UseVisualStyleBackColor = False
        '
        'GcShortcut1
        '
        '
        'grpJoken2
        '
        Me.grpJoken2.Controls.Add(Me.Label15)
        Me.grpJoken2.Controls.Add(Me.txtTokskBnr)
        Me.grpJoken2.Controls.Add(Me.txtTanCd)
        Me.grpJoken2.Controls.Add(Me.lblTanto)
        Me.grpJoken2.Controls.Add(Me.lblTokskBnrNm)
        Me.grpJoken2.Controls.Add(Me.lblTikuNm)
        Me.grpJoken2.Location = New System.Drawing.Point(7, 339)
        Me.grpJoken2.Name = "grpJoken2"
        Me.grpJoken2.Size = New System.Drawing.Size(725, 43)
        Me.grpJoken2.TabIndex = 2
        Me.grpJoken2.TabStop = False
        Me.grpJoken2.Text = "都度指定"
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label15.Location = New System.Drawing.Point(378, 16)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(125, 19)
        Me.Label15.TabIndex = 59
        Me.Label15.Text = "請求先の担当者"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTokskBnr
        '
        Me.txtTokskBnr.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtTokskBnr.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtTokskBnr.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtTokskBnr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokskBnr.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtTokskBnr.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtTokskBnr.Format = "Aa9#"
        Me.txtTokskBnr.HighlightText = True
        Me.txtTokskBnr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokskBnr.Location = New System.Drawing.Point(108, 16)
        Me.txtTokskBnr.MaxLength = 4
        Me.txtTokskBnr.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtTokskBnr.Name = "txtTokskBnr"
        Me.txtTokskBnr.orgInvalidCdClear = False
        Me.txtTokskBnr.orgLabelNm1 = Nothing
        Me.txtTokskBnr.orgLabelNm2 = Nothing
        Me.txtTokskBnr.orgLabelRm = Me.lblTokskBnrNm
        Me.txtTokskBnr.orgNeedKeyDownSansyo = True
        Me.txtTokskBnr.orgNeedValidCheck = True
        Me.txtTokskBnr.orgNeedZaikoYou = False
        Me.txtTokskBnr.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtTokskBnr.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.TokskBnr1
        Me.txtTokskBnr.Size = New System.Drawing.Size(56, 19)
        Me.txtTokskBnr.TabIndex = 2
        Me.txtTokskBnr.Text = "XXXQ"
        '
        'lblTokskBnrNm
        '
        Me.lblTokskBnrNm.Location = New System.Drawing.Point(167, 16)
        Me.lblTokskBnrNm.Name = "lblTokskBnrNm"
        Me.lblTokskBnrNm.Size = New System.Drawing.Size(77, 19)
        Me.lblTokskBnrNm.TabIndex = 0
        Me.lblTokskBnrNm.Text = "ＫＫＫＫＱ"
        Me.lblTokskBnrNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTanCd
        '
        Me.txtTanCd.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtTanCd.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtTanCd.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtTanCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTanCd.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtTanCd.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtTanCd.Format = "Aa9#"
        Me.txtTanCd.HighlightText = True
        Me.txtTanCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTanCd.Location = New System.Drawing.Point(504, 16)
        Me.txtTanCd.MaxLength = 4
        Me.txtTanCd.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtTanCd.Name = "txtTanCd"
        Me.txtTanCd.orgInvalidCdClear = False
        Me.txtTanCd.orgLabelNm1 = Nothing
        Me.txtTanCd.orgLabelNm2 = Nothing
        Me.txtTanCd.orgLabelRm = Me.lblTikuNm
        Me.txtTanCd.orgNeedKeyDownSansyo = True
        Me.txtTanCd.orgNeedValidCheck = True
        Me.txtTanCd.orgNeedZaikoYou = False
        Me.txtTanCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoOn
        Me.txtTanCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Tanto
        Me.txtTanCd.Size = New System.Drawing.Size(56, 19)
        Me.txtTanCd.TabIndex = 3
        Me.txtTanCd.Text = "XXXQ"
        '
        'lblTikuNm
        '
        Me.lblTikuNm.Location = New System.Drawing.Point(560, 16)
        Me.lblTikuNm.Name = "lblTikuNm"
        Me.lblTikuNm.Size = New System.Drawing.Size(77, 19)
        Me.lblTikuNm.TabIndex = 0
        Me.lblTikuNm.Text = "ＫＫＫＫＱ"
        Me.lblTikuNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTanto
        '
        Me.lblTanto.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTanto.ForeColor = System.Drawing.Color.Black
        Me.lblTanto.Location = New System.Drawing.Point(12, 16)
        Me.lblTanto.Name = "lblTanto"
        Me.lblTanto.Size = New System.Drawing.Size(96, 19)
        Me.lblTanto.TabIndex = 0
        Me.lblTanto.Text = "得意先分類１"
        Me.lblTanto.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblJigyo
        '
        Me.lblJigyo.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblJigyo.ForeColor = System.Drawing.Color.Black
        Me.lblJigyo.Location = New System.Drawing.Point(12, 16)
        Me.lblJigyo.Name = "lblJigyo"
        Me.lblJigyo.Size = New System.Drawing.Size(96, 19)
        Me.lblJigyo.TabIndex = 0
        Me.lblJigyo.Text = "請求先事業所"
        Me.lblJigyo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblJigyo.Visible = False
        '
        'grpJoken4
        '
        Me.grpJoken4.Controls.Add(Me.Label1)
        Me.grpJoken4.Controls.Add(Me.cboPrinter_Sei)
        Me.grpJoken4.Controls.Add(Me.lblPrinterFormal)
        Me.grpJoken4.Controls.Add(Me.cboPrinter_Hikae)
        Me.grpJoken4.Location = New System.Drawing.Point(7, 388)
        Me.grpJoken4.Name = "grpJoken4"
        Me.grpJoken4.Size = New System.Drawing.Size(725, 68)
        Me.grpJoken4.TabIndex = 4
        Me.grpJoken4.TabStop = False
        Me.grpJoken4.Text = "印刷設定"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(12, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 19)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "請求書(正)"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboPrinter_Sei
        '
        Me.cboPrinter_Sei.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.cboPrinter_Sei.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboPrinter_Sei.DropDown.AllowResize = False
        Me.cboPrinter_Sei.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPrinter_Sei.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.cboPrinter_Sei.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboPrinter_Sei.ListHeaderPane.Visible = False
        Me.cboPrinter_Sei.Location = New System.Drawing.Point(100, 19)
        Me.cboPrinter_Sei.Name = "cboPrinter_Sei"
        Me.cboPrinter_Sei.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboPrinter_Sei.Size = New System.Drawing.Size(480, 19)
        Me.cboPrinter_Sei.TabIndex = 2
        '
        'lblPrinterFormal
        '
        Me.lblPrinterFormal.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblPrinterFormal.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPrinterFormal.ForeColor = System.Drawing.Color.Black
        Me.lblPrinterFormal.Location = New System.Drawing.Point(12, 41)
        Me.lblPrinterFormal.Name = "lblPrinterFormal"
        Me.lblPrinterFormal.Size = New System.Drawing.Size(88, 19)
        Me.lblPrinterFormal.TabIndex = 6
        Me.lblPrinterFormal.Text = "請求書(控)"
        Me.lblPrinterFormal.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboPrinter_Hikae
        '
        Me.cboPrinter_Hikae.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.cboPrinter_Hikae.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboPrinter_Hikae.DropDown.AllowResize = False
        Me.cboPrinter_Hikae.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPrinter_Hikae.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.cboPrinter_Hikae.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboPrinter_Hikae.ListHeaderPane.Visible = False
        Me.cboPrinter_Hikae.Location = New System.Drawing.Point(100, 41)
        Me.cboPrinter_Hikae.Name = "cboPrinter_Hikae"
        Me.cboPrinter_Hikae.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboPrinter_Hikae.Size = New System.Drawing.Size(480, 19)
        Me.cboPrinter_Hikae.TabIndex = 4
        '
        'grpJoken3
        '
        Me.grpJoken3.Controls.Add(Me.lblJigyo)
        Me.grpJoken3.Controls.Add(Me.cboJigyou)
        Me.grpJoken3.Location = New System.Drawing.Point(0, 236)
        Me.grpJoken3.Name = "grpJoken3"
        Me.grpJoken3.Size = New System.Drawing.Size(725, 46)
        Me.grpJoken3.TabIndex = 3
        Me.grpJoken3.TabStop = False
        Me.grpJoken3.Text = "固定条件"
        Me.grpJoken3.Visible = False
        '
        'cboJigyou
        '
        Me.cboJigyou.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.cboJigyou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboJigyou.DropDown.AllowResize = False
        Me.cboJigyou.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJigyou.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.cboJigyou.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboJigyou.ListHeaderPane.Visible = False
        Me.cboJigyou.Location = New System.Drawing.Point(109, 16)
        Me.cboJigyou.Name = "cboJigyou"
        Me.cboJigyou.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboJigyou.Size = New System.Drawing.Size(136, 19)
        Me.cboJigyou.TabIndex = 0
        Me.cboJigyou.Visible = False
        '
        'grpJoken1
        '
        Me.grpJoken1.Controls.Add(Me.PanelKyoyu)
        Me.grpJoken1.Controls.Add(Me.grpJoken3)
        Me.grpJoken1.Location = New System.Drawing.Point(7, 6)
        Me.grpJoken1.Name = "grpJoken1"
        Me.grpJoken1.Size = New System.Drawing.Size(725, 327)
        Me.grpJoken1.TabIndex = 0
        Me.grpJoken1.TabStop = False
        Me.grpJoken1.Text = "共有設定"
        '
        'PanelKyoyu
        '
        Me.PanelKyoyu.Controls.Add(Me.chkInjiTaxInvoiceNo)
        Me.PanelKyoyu.Controls.Add(Me.chkInjiKubunKisai)
        Me.PanelKyoyu.Controls.Add(Me.Label2)
        Me.PanelKyoyu.Controls.Add(Me.Panel4)
        Me.PanelKyoyu.Controls.Add(Me.Panel3)
        Me.PanelKyoyu.Controls.Add(Me.Panel2)
        Me.PanelKyoyu.Controls.Add(Me.Label4)
        Me.PanelKyoyu.Controls.Add(Me.Label5)
        Me.PanelKyoyu.Controls.Add(Me.Label6)
        Me.PanelKyoyu.Controls.Add(Me.Label13)
        Me.PanelKyoyu.Controls.Add(Me.gbxDataSelect)
        Me.PanelKyoyu.Controls.Add(Me.gbxGokei)
        Me.PanelKyoyu.Controls.Add(Me.gbxSort)
        Me.PanelKyoyu.Controls.Add(Me.gbxInji)
        Me.PanelKyoyu.Location = New System.Drawing.Point(6, 22)
        Me.PanelKyoyu.Name = "PanelKyoyu"
        Me.PanelKyoyu.Size = New System.Drawing.Size(709, 299)
        Me.PanelKyoyu.TabIndex = 1
        '
        'chkInjiTaxInvoiceNo
        '
        Me.chkInjiTaxInvoiceNo.Location = New System.Drawing.Point(394, 6)
        Me.chkInjiTaxInvoiceNo.Name = "chkInjiTaxInvoiceNo"
        Me.chkInjiTaxInvoiceNo.Size = New System.Drawing.Size(222, 17)
        Me.chkInjiTaxInvoiceNo.TabIndex = 60
        Me.chkInjiTaxInvoiceNo.Text = "登録番号を印刷する"
        Me.chkInjiTaxInvoiceNo.UseVisualStyleBackColor = True
        '
        'chkInjiKubunKisai
        '
        Me.chkInjiKubunKisai.Location = New System.Drawing.Point(81, 6)
        Me.chkInjiKubunKisai.Name = "chkInjiKubunKisai"
        Me.chkInjiKubunKisai.Size = New System.Drawing.Size(284, 17)
        Me.chkInjiKubunKisai.TabIndex = 59
        Me.chkInjiKubunKisai.Text = "区分記載請求書等保存方式で印刷する"
        Me.chkInjiKubunKisai.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(12, 4)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(63, 19)
        Me.Label2.TabIndex = 58
        Me.Label2.Text = "出力形式"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.radTankaDecInjiNasi)
        Me.Panel3.Controls.Add(Me.radTankaDecInjiSpace)
        Me.Panel3.Controls.Add(Me.radTankaDecInjiZero)
        Me.Panel3.Location = New System.Drawing.Point(332, 271)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(278, 19)
        Me.Panel3.TabIndex = 10
        '
        'radTankaDecInjiNasi
        '
        Me.radTankaDecInjiNasi.AutoSize = True
        Me.radTankaDecInjiNasi.Location = New System.Drawing.Point(185, 1)
        Me.radTankaDecInjiNasi.Name = "radTankaDecInjiNasi"
        Me.radTankaDecInjiNasi.Size = New System.Drawing.Size(53, 17)
        Me.radTankaDecInjiNasi.TabIndex = 2
        Me.radTankaDecInjiNasi.TabStop = True
        Me.radTankaDecInjiNasi.Text = "右詰"
        Me.radTankaDecInjiNasi.UseVisualStyleBackColor = True
        '
        'radTankaDecInjiSpace
        '
        Me.radTankaDecInjiSpace.AutoSize = True
        Me.radTankaDecInjiSpace.Location = New System.Drawing.Point(86, 1)
        Me.radTankaDecInjiSpace.Name = "radTankaDecInjiSpace"
        Me.radTankaDecInjiSpace.Size = New System.Drawing.Size(88, 17)
        Me.radTankaDecInjiSpace.TabIndex = 1
        Me.radTankaDecInjiSpace.TabStop = True
        Me.radTankaDecInjiSpace.Text = "ｽﾍﾟｰｽ埋め"
        Me.radTankaDecInjiSpace.UseVisualStyleBackColor = True
        '
        'radTankaDecInjiZero
        '
        Me.radTankaDecInjiZero.AutoSize = True
        Me.radTankaDecInjiZero.Location = New System.Drawing.Point(6, 1)
        Me.radTankaDecInjiZero.Name = "radTankaDecInjiZero"
        Me.radTankaDecInjiZero.Size = New System.Drawing.Size(74, 17)
        Me.radTankaDecInjiZero.TabIndex = 0
        Me.radTankaDecInjiZero.TabStop = True
        Me.radTankaDecInjiZero.Text = "0を印字"
        Me.radTankaDecInjiZero.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.radSurDecInjiNasi)
        Me.Panel2.Controls.Add(Me.radSurDecInjiSpace)
        Me.Panel2.Controls.Add(Me.radSurDecInjiZero)
        Me.Panel2.Location = New System.Drawing.Point(332, 227)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(278, 19)
        Me.Panel2.TabIndex = 8
        '
        'radSurDecInjiNasi
        '
        Me.radSurDecInjiNasi.AutoSize = True
        Me.radSurDecInjiNasi.Location = New System.Drawing.Point(185, 1)
        Me.radSurDecInjiNasi.Name = "radSurDecInjiNasi"
        Me.radSurDecInjiNasi.Size = New System.Drawing.Size(53, 17)
        Me.radSurDecInjiNasi.TabIndex = 2
        Me.radSurDecInjiNasi.TabStop = True
        Me.radSurDecInjiNasi.Text = "右詰"
        Me.radSurDecInjiNasi.UseVisualStyleBackColor = True
        '
        'radSurDecInjiSpace
        '
        Me.radSurDecInjiSpace.AutoSize = True
        Me.radSurDecInjiSpace.Location = New System.Drawing.Point(86, 1)
        Me.radSurDecInjiSpace.Name = "radSurDecInjiSpace"
        Me.radSurDecInjiSpace.Size = New System.Drawing.Size(88, 17)
        Me.radSurDecInjiSpace.TabIndex = 1
        Me.radSurDecInjiSpace.TabStop = True
        Me.radSurDecInjiSpace.Text = "ｽﾍﾟｰｽ埋め"
        Me.radSurDecInjiSpace.UseVisualStyleBackColor = True
        '
        'radSurDecInjiZero
        '
        Me.radSurDecInjiZero.AutoSize = True
        Me.radSurDecInjiZero.Location = New System.Drawing.Point(6, 1)
        Me.radSurDecInjiZero.Name = "radSurDecInjiZero"
        Me.radSurDecInjiZero.Size = New System.Drawing.Size(74, 17)
        Me.radSurDecInjiZero.TabIndex = 0
        Me.radSurDecInjiZero.TabStop = True
        Me.radSurDecInjiZero.Text = "0を印字"
        Me.radSurDecInjiZero.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(275, 249)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(56, 19)
        Me.Label5.TabIndex = 57
        Me.Label5.Text = "重量"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(275, 227)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(56, 19)
        Me.Label6.TabIndex = 56
        Me.Label6.Text = "数量"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Location = New System.Drawing.Point(12, 227)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(259, 19)
        Me.Label13.TabIndex = 55
        Me.Label13.Text = "小数点以下が全て0の場合の印字方法"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'gbxDataSelect
        '
        Me.gbxDataSelect.Controls.Add(Me.radJogai_Uri_Zero)
        Me.gbxDataSelect.Controls.Add(Me.radJogai_Sei_Zero)
        Me.gbxDataSelect.Controls.Add(Me.radJogai_None)
        Me.gbxDataSelect.Controls.Add(Me.radJogai_Uri_Sei_Zero)
        Me.gbxDataSelect.Controls.Add(Me.Label8)
        Me.gbxDataSelect.Controls.Add(Me.radJogai_Uri_Nyu_Sei_Zero)
        Me.gbxDataSelect.Controls.Add(Me.chkFuyoFukumu)
        Me.gbxDataSelect.Location = New System.Drawing.Point(371, 68)
        Me.gbxDataSelect.Name = "gbxDataSelect"
        Me.gbxDataSelect.Size = New System.Drawing.Size(324, 155)
        Me.gbxDataSelect.TabIndex = 3
        Me.gbxDataSelect.TabStop = False
        Me.gbxDataSelect.Text = "抽出条件"
        '
        'radJogai_Uri_Zero
        '
        Me.radJogai_Uri_Zero.Location = New System.Drawing.Point(34, 97)
        Me.radJogai_Uri_Zero.Name = "radJogai_Uri_Zero"
        Me.radJogai_Uri_Zero.Size = New System.Drawing.Size(137, 17)
        Me.radJogai_Uri_Zero.TabIndex = 4
        Me.radJogai_Uri_Zero.TabStop = True
        Me.radJogai_Uri_Zero.Text = "今回売上額が０円"
        Me.radJogai_Uri_Zero.UseVisualStyleBackColor = True
        '
        'radJogai_Sei_Zero
        '
        Me.radJogai_Sei_Zero.Location = New System.Drawing.Point(34, 116)
        Me.radJogai_Sei_Zero.Name = "radJogai_Sei_Zero"
        Me.radJogai_Sei_Zero.Size = New System.Drawing.Size(137, 17)
        Me.radJogai_Sei_Zero.TabIndex = 5
        Me.radJogai_Sei_Zero.TabStop = True
        Me.radJogai_Sei_Zero.Text = "今回請求額が０円"
        Me.radJogai_Sei_Zero.UseVisualStyleBackColor = True
        '
        'radJogai_None
        '
        Me.radJogai_None.Location = New System.Drawing.Point(34, 134)
        Me.radJogai_None.Name = "radJogai_None"
        Me.radJogai_None.Size = New System.Drawing.Size(81, 17)
        Me.radJogai_None.TabIndex = 6
        Me.radJogai_None.TabStop = True
        Me.radJogai_None.Text = "全て出力"
        Me.radJogai_None.UseVisualStyleBackColor = True
        '
        'radJogai_Uri_Sei_Zero
        '
        Me.radJogai_Uri_Sei_Zero.Location = New System.Drawing.Point(34, 78)
        Me.radJogai_Uri_Sei_Zero.Name = "radJogai_Uri_Sei_Zero"
        Me.radJogai_Uri_Sei_Zero.Size = New System.Drawing.Size(207, 17)
        Me.radJogai_Uri_Sei_Zero.TabIndex = 3
        Me.radJogai_Uri_Sei_Zero.TabStop = True
        Me.radJogai_Uri_Sei_Zero.Text = "今回売上・請求額が全て０円"
        Me.radJogai_Uri_Sei_Zero.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(21, 39)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(63, 19)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "除外項目"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'radJogai_Uri_Nyu_Sei_Zero
        '
        Me.radJogai_Uri_Nyu_Sei_Zero.Location = New System.Drawing.Point(34, 60)
        Me.radJogai_Uri_Nyu_Sei_Zero.Name = "radJogai_Uri_Nyu_Sei_Zero"
        Me.radJogai_Uri_Nyu_Sei_Zero.Size = New System.Drawing.Size(249, 17)
        Me.radJogai_Uri_Nyu_Sei_Zero.TabIndex = 2
        Me.radJogai_Uri_Nyu_Sei_Zero.TabStop = True
        Me.radJogai_Uri_Nyu_Sei_Zero.Text = "今回売上・入金・請求額が全て０円"
        Me.radJogai_Uri_Nyu_Sei_Zero.UseVisualStyleBackColor = True
        '
        'chkFuyoFukumu
        '
        Me.chkFuyoFukumu.Location = New System.Drawing.Point(23, 17)
        Me.chkFuyoFukumu.Name = "chkFuyoFukumu"
        Me.chkFuyoFukumu.Size = New System.Drawing.Size(264, 17)
        Me.chkFuyoFukumu.TabIndex = 1
        Me.chkFuyoFukumu.Text = "請求書印刷区分が不要の請求先を含む"
        Me.chkFuyoFukumu.UseVisualStyleBackColor = True
        '
        'gbxGokei
        '
        Me.gbxGokei.Controls.Add(Me.chkGokeiUriOnly)
        Me.gbxGokei.Location = New System.Drawing.Point(371, 26)
        Me.gbxGokei.Name = "gbxGokei"
        Me.gbxGokei.Size = New System.Drawing.Size(324, 36)
        Me.gbxGokei.TabIndex = 2
        Me.gbxGokei.TabStop = False
        Me.gbxGokei.Text = "合計"
        '
        'chkGokeiUriOnly
        '
        Me.chkGokeiUriOnly.Location = New System.Drawing.Point(23, 14)
        Me.chkGokeiUriOnly.Name = "chkGokeiUriOnly"
        Me.chkGokeiUriOnly.Size = New System.Drawing.Size(222, 17)
        Me.chkGokeiUriOnly.TabIndex = 1
        Me.chkGokeiUriOnly.Text = "今回請求額は売上のみ合計する"
        Me.chkGokeiUriOnly.UseVisualStyleBackColor = True
        '
        'gbxSort
        '
        Me.gbxSort.Controls.Add(Me.chkTokuisakiBetu)
        Me.gbxSort.Controls.Add(Me.radYmdToksk)
        Me.gbxSort.Controls.Add(Me.radTokskYmd)
        Me.gbxSort.Controls.Add(Me.Label3)
        Me.gbxSort.Location = New System.Drawing.Point(10, 143)
        Me.gbxSort.Name = "gbxSort"
        Me.gbxSort.Size = New System.Drawing.Size(355, 80)
        Me.gbxSort.TabIndex = 1
        Me.gbxSort.TabStop = False
        Me.gbxSort.Text = "出力順"
        '
        'chkTokuisakiBetu
        '
        Me.chkTokuisakiBetu.Location = New System.Drawing.Point(20, 55)
        Me.chkTokuisakiBetu.Name = "chkTokuisakiBetu"
        Me.chkTokuisakiBetu.Size = New System.Drawing.Size(208, 17)
        Me.chkTokuisakiBetu.TabIndex = 3
        Me.chkTokuisakiBetu.Text = "得意先を別ページで出力する"
        Me.chkTokuisakiBetu.UseVisualStyleBackColor = True
        '
        'radYmdToksk
        '
        Me.radYmdToksk.Location = New System.Drawing.Point(149, 33)
        Me.radYmdToksk.Name = "radYmdToksk"
        Me.radYmdToksk.Size = New System.Drawing.Size(123, 17)
        Me.radYmdToksk.TabIndex = 2
        Me.radYmdToksk.TabStop = True
        Me.radYmdToksk.Text = "日付・得意先順"
        Me.radYmdToksk.UseVisualStyleBackColor = True
        '
        'radTokskYmd
        '
        Me.radTokskYmd.Location = New System.Drawing.Point(20, 33)
        Me.radTokskYmd.Name = "radTokskYmd"
        Me.radTokskYmd.Size = New System.Drawing.Size(123, 17)
        Me.radTokskYmd.TabIndex = 1
        Me.radTokskYmd.TabStop = True
        Me.radTokskYmd.Text = "得意先・日付順"
        Me.radTokskYmd.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(17, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(287, 13)
        Me.Label3.TabIndex = 23
        Me.Label3.Text = "請求先に複数の得意先がある場合の出力方法"
        '
        'gbxInji
        '
        Me.gbxInji.Controls.Add(Me.chkInjiSeqskAdd)
        Me.gbxInji.Controls.Add(Me.chkInjiHakkoDate)
        Me.gbxInji.Controls.Add(Me.chkInjiUriGokei)
        Me.gbxInji.Controls.Add(Me.chkInjiHinNm2)
        Me.gbxInji.Controls.Add(Me.chkInjiTekiyo)
        Me.gbxInji.Controls.Add(Me.chkInjiHinCd)
        Me.gbxInji.Controls.Add(Me.chkInjiNyukinMeisai)
        Me.gbxInji.Location = New System.Drawing.Point(9, 26)
        Me.gbxInji.Name = "gbxInji"
        Me.gbxInji.Size = New System.Drawing.Size(356, 111)
        Me.gbxInji.TabIndex = 0
        Me.gbxInji.TabStop = False
        Me.gbxInji.Text = "印字する"
        '
        'chkInjiSeqskAdd
        '
        Me.chkInjiSeqskAdd.Location = New System.Drawing.Point(21, 72)
        Me.chkInjiSeqskAdd.Name = "chkInjiSeqskAdd"
        Me.chkInjiSeqskAdd.Size = New System.Drawing.Size(96, 17)
        Me.chkInjiSeqskAdd.TabIndex = 4
        Me.chkInjiSeqskAdd.Text = "請求先住所"
        Me.chkInjiSeqskAdd.UseVisualStyleBackColor = True
        '
        'chkInjiHakkoDate
        '
        Me.chkInjiHakkoDate.Location = New System.Drawing.Point(189, 53)
        Me.chkInjiHakkoDate.Name = "chkInjiHakkoDate"
        Me.chkInjiHakkoDate.Size = New System.Drawing.Size(68, 17)
        Me.chkInjiHakkoDate.TabIndex = 3
        Me.chkInjiHakkoDate.Text = "発行日"
        Me.chkInjiHakkoDate.UseVisualStyleBackColor = True
        Me.chkInjiHakkoDate.Visible = False
        '
        'chkInjiUriGokei
        '
        Me.chkInjiUriGokei.Location = New System.Drawing.Point(21, 53)
        Me.chkInjiUriGokei.Name = "chkInjiUriGokei"
        Me.chkInjiUriGokei.Size = New System.Drawing.Size(82, 17)
        Me.chkInjiUriGokei.TabIndex = 2
        Me.chkInjiUriGokei.Text = "売上合計"
        Me.chkInjiUriGokei.UseVisualStyleBackColor = True
        '
        'chkInjiHinNm2
        '
        Me.chkInjiHinNm2.Location = New System.Drawing.Point(21, 89)
        Me.chkInjiHinNm2.Name = "chkInjiHinNm2"
        Me.chkInjiHinNm2.Size = New System.Drawing.Size(101, 16)
        Me.chkInjiHinNm2.TabIndex = 6
        Me.chkInjiHinNm2.Text = "品名２"
        Me.chkInjiHinNm2.UseVisualStyleBackColor = True
        '
        'chkInjiTekiyo
        '
        Me.chkInjiTekiyo.Location = New System.Drawing.Point(21, 36)
        Me.chkInjiTekiyo.Name = "chkInjiTekiyo"
        Me.chkInjiTekiyo.Size = New System.Drawing.Size(110, 17)
        Me.chkInjiTekiyo.TabIndex = 1
        Me.chkInjiTekiyo.Text = "明細の摘要行"
        Me.chkInjiTekiyo.UseVisualStyleBackColor = True
        '
        'chkInjiHinCd
        '
        Me.chkInjiHinCd.Location = New System.Drawing.Point(189, 14)
        Me.chkInjiHinCd.Name = "chkInjiHinCd"
        Me.chkInjiHinCd.Size = New System.Drawing.Size(96, 17)
        Me.chkInjiHinCd.TabIndex = 5
        Me.chkInjiHinCd.Text = "商品コード"
        Me.chkInjiHinCd.UseVisualStyleBackColor = True
        Me.chkInjiHinCd.Visible = False
        '
        'chkInjiNyukinMeisai
        '
        Me.chkInjiNyukinMeisai.Location = New System.Drawing.Point(21, 19)
        Me.chkInjiNyukinMeisai.Name = "chkInjiNyukinMeisai"
        Me.chkInjiNyukinMeisai.Size = New System.Drawing.Size(82, 17)
        Me.chkInjiNyukinMeisai.TabIndex = 0
        Me.chkInjiNyukinMeisai.Text = "入金明細"
        Me.chkInjiNyukinMeisai.UseVisualStyleBackColor = True
        '
        'btnKyouyu
        '
        Me.btnKyouyu.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnKyouyu.ForeColor = System.Drawing.Color.White
        Me.btnKyouyu.Location = New System.Drawing.Point(83, 2)
        Me.btnKyouyu.Name = "btnKyouyu"
        Me.btnKyouyu.Size = New System.Drawing.Size(61, 22)
        Me.btnKyouyu.TabIndex = 1
        Me.btnKyouyu.Text = "表示"
        Me.btnKyouyu.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnOk)
        Me.Panel1.Controls.Add(Me.btnCancel)
        Me.Panel1.Location = New System.Drawing.Point(7, 463)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(725, 30)
        Me.Panel1.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(275, 271)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(56, 19)
        Me.Label4.TabIndex = 57
        Me.Label4.Text = "単価"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.radJurDecInjiNasi)
        Me.Panel4.Controls.Add(Me.radJurDecInjiSpace)
        Me.Panel4.Controls.Add(Me.radJurDecInjiZero)
        Me.Panel4.Location = New System.Drawing.Point(332, 249)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(278, 19)
        Me.Panel4.TabIndex = 9
        '
        'radJurDecInjiNasi
        '
        Me.radJurDecInjiNasi.AutoSize = True
        Me.radJurDecInjiNasi.Location = New System.Drawing.Point(185, 1)
        Me.radJurDecInjiNasi.Name = "radJurDecInjiNasi"
        Me.radJurDecInjiNasi.Size = New System.Drawing.Size(53, 17)
        Me.radJurDecInjiNasi.TabIndex = 2
        Me.radJurDecInjiNasi.TabStop = True
        Me.radJurDecInjiNasi.Text = "右詰"
        Me.radJurDecInjiNasi.UseVisualStyleBackColor = True
        '
        'radJurDecInjiSpace
        '
        Me.radJurDecInjiSpace.AutoSize = True
        Me.radJurDecInjiSpace.Location = New System.Drawing.Point(86, 1)
        Me.radJurDecInjiSpace.Name = "radJurDecInjiSpace"
        Me.radJurDecInjiSpace.Size = New System.Drawing.Size(88, 17)
        Me.radJurDecInjiSpace.TabIndex = 1
        Me.radJurDecInjiSpace.TabStop = True
        Me.radJurDecInjiSpace.Text = "ｽﾍﾟｰｽ埋め"
        Me.radJurDecInjiSpace.UseVisualStyleBackColor = True
        '
        'radJurDecInjiZero
        '
        Me.radJurDecInjiZero.AutoSize = True
        Me.radJurDecInjiZero.Location = New System.Drawing.Point(6, 1)
        Me.radJurDecInjiZero.Name = "radJurDecInjiZero"
        Me.radJurDecInjiZero.Size = New System.Drawing.Size(74, 17)
        Me.radJurDecInjiZero.TabIndex = 0
        Me.radJurDecInjiZero.TabStop = True
        Me.radJurDecInjiZero.Text = "0を印字"
        Me.radJurDecInjiZero.UseVisualStyleBackColor = True
        '
        'FRM_DL18_002
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(739, 498)
        Me.Controls.Add(Me.grpJoken4)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btnKyouyu)
        Me.Controls.Add(Me.grpJoken1)
        Me.Controls.Add(Me.grpJoken2)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_DL18_002"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "請求書　詳細設定"
        Me.grpJoken2.ResumeLayout(False)
        CType(Me.txtTokskBnr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTanCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpJoken4.ResumeLayout(False)
        CType(Me.cboPrinter_Sei, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPrinter_Hikae, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpJoken3.ResumeLayout(False)
        CType(Me.cboJigyou, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpJoken1.ResumeLayout(False)
        Me.PanelKyoyu.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.gbxDataSelect.ResumeLayout(False)
        Me.gbxGokei.ResumeLayout(False)
        Me.gbxSort.ResumeLayout(False)
        Me.gbxInji.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents grpJoken2 As System.Windows.Forms.GroupBox
    Friend WithEvents cboJigyou As MiteRio.Ctl_GcColorCombo
    Friend WithEvents txtTokskBnr As Ctl_GcCdBox
    Friend WithEvents lblTokskBnrNm As System.Windows.Forms.Label
    Friend WithEvents txtTanCd As Ctl_GcCdBox
    Friend WithEvents lblTikuNm As System.Windows.Forms.Label
    Friend WithEvents lblJigyo As System.Windows.Forms.Label
    Friend WithEvents lblTanto As System.Windows.Forms.Label
    Friend WithEvents grpJoken3 As System.Windows.Forms.GroupBox
    Friend WithEvents grpJoken1 As System.Windows.Forms.GroupBox
    Friend WithEvents PanelKyoyu As System.Windows.Forms.Panel
    Friend WithEvents btnKyouyu As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents grpJoken4 As System.Windows.Forms.GroupBox
    Friend WithEvents lblPrinterFormal As System.Windows.Forms.Label
    Friend WithEvents cboPrinter_Hikae As Ctl_GcColorCombo
    Friend WithEvents gbxSort As GroupBox
    Friend WithEvents chkTokuisakiBetu As Ctl_ColorCheck
    Friend WithEvents radYmdToksk As Ctl_ColorRadio
    Friend WithEvents radTokskYmd As Ctl_ColorRadio
    Friend WithEvents Label3 As Label
    Friend WithEvents gbxInji As GroupBox
    Friend WithEvents chkInjiSeqskAdd As Ctl_ColorCheck
    Friend WithEvents chkInjiHakkoDate As Ctl_ColorCheck
    Friend WithEvents chkInjiUriGokei As Ctl_ColorCheck
    Friend WithEvents chkInjiTekiyo As Ctl_ColorCheck
    Friend WithEvents chkInjiNyukinMeisai As Ctl_ColorCheck
    Friend WithEvents gbxDataSelect As GroupBox
    Friend WithEvents radJogai_Uri_Zero As Ctl_ColorRadio
    Friend WithEvents radJogai_Sei_Zero As Ctl_ColorRadio
    Friend WithEvents radJogai_None As Ctl_ColorRadio
    Friend WithEvents radJogai_Uri_Sei_Zero As Ctl_ColorRadio
    Friend WithEvents Label8 As Label
    Friend WithEvents radJogai_Uri_Nyu_Sei_Zero As Ctl_ColorRadio
    Friend WithEvents chkFuyoFukumu As Ctl_ColorCheck
    Friend WithEvents chkGokeiUriOnly As Ctl_ColorCheck
    Friend WithEvents Label1 As Label
    Friend WithEvents cboPrinter_Sei As MiteRio.Ctl_GcColorCombo
    Friend WithEvents gbxGokei As GroupBox
    Friend WithEvents Label15 As Label
    Friend WithEvents chkInjiHinNm2 As Ctl_ColorCheck
    Friend WithEvents chkInjiHinCd As Ctl_ColorCheck
    Friend WithEvents Panel3 As Panel
    Friend WithEvents radTankaDecInjiNasi As Ctl_ColorRadio
    Friend WithEvents radTankaDecInjiSpace As Ctl_ColorRadio
    Friend WithEvents radTankaDecInjiZero As Ctl_ColorRadio
    Friend WithEvents Panel2 As Panel
    Friend WithEvents radSurDecInjiNasi As Ctl_ColorRadio
    Friend WithEvents radSurDecInjiSpace As Ctl_ColorRadio
    Friend WithEvents radSurDecInjiZero As Ctl_ColorRadio
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents chkInjiTaxInvoiceNo As Ctl_ColorCheck
    Friend WithEvents chkInjiKubunKisai As Ctl_ColorCheck
    Friend WithEvents Label2 As Label
    Friend WithEvents Panel4 As Panel
    Friend WithEvents radJurDecInjiNasi As Ctl_ColorRadio
    Friend WithEvents radJurDecInjiSpace As Ctl_ColorRadio
    Friend WithEvents radJurDecInjiZero As Ctl_ColorRadio
    Friend WithEvents Label4 As Label
End Class
