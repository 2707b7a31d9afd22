<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_DL43_001
    Inherits MiteRio.FRM_COM01_001

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_DL43_001))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txtDenNoTo = New Ctl_GcColorText(Me.components)
        Me.txtDenNoFr = New Ctl_GcColorText(Me.components)
        Me.lblNoUsed03 = New System.Windows.Forms.Label()
        Me.lblTokskNm = New System.Windows.Forms.Label()
        Me.txtTokskCd = New Ctl_GcCdBox(Me.components)
        Me.lblEstNo = New System.Windows.Forms.Label()
        Me.lblToksk = New System.Windows.Forms.Label()
        Me.lblEstDate = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtChgYmdTo = New Ctl_GcColorDate(Me.components)
        Me.txtChgYmdFr = New Ctl_GcColorDate(Me.components)
        Me.chkPreview = New Ctl_ColorCheck()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.pnlTax = New System.Windows.Forms.Panel()
        Me.chkFormat_Packing = New Ctl_ColorCheck()
        Me.chkFormat_Invoice = New Ctl_ColorCheck()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.radKeijoAll = New Ctl_ColorRadio()
        Me.radKeijoOn = New Ctl_ColorRadio()
        Me.radKeijoOff = New Ctl_ColorRadio()
        Me.pnlHakkoKbn = New System.Windows.Forms.Panel()
        Me.chkHakkoSumi_Packing = New Ctl_ColorCheck()
        Me.chkHakkoSumi_Invoice = New Ctl_ColorCheck()
        Me.chkHakkoMi_Packing = New Ctl_ColorCheck()
        Me.chkHakkoMi_Invoice = New Ctl_ColorCheck()
        Me.rdoHakkoAll = New Ctl_ColorRadio()
        Me.rdoHakkoYet = New Ctl_ColorRadio()
        Me.rdoHakkoAlready = New Ctl_ColorRadio()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblHakkoKbn = New System.Windows.Forms.Label()
        Me.btnSyosai = New System.Windows.Forms.Button()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.XlsxReport1 = New AdvanceSoftware.VBReport.CellReport(Me.components)
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.lblNoUsed02 = New System.Windows.Forms.Label()
        Me.lblDataCnt = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btnAllChoose = New System.Windows.Forms.Button()
        Me.btnAllCancel = New System.Windows.Forms.Button()
        Me.spdBody = New FarPoint.Win.Spread.FpSpread()
        Me.spdBody_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.cboJigyou = New Ctl_GcColorCombo(Me.components)
        Me.lblJigyo = New System.Windows.Forms.Label()
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.txtDenNoTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDenNoFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtChgYmdTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtChgYmdFr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTax.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.pnlHakkoKbn.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.spdBody, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdBody_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboJigyou, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnF5
        '
        Me.btnF5.Text = ""
        '
        'btnF6
        '
        Me.btnF6.Text = ""
        '
        'btnF7
        '
        Me.btnF7.Text = ""
        '
        'btnF11
        '
        Me.btnF11.Text = "エクセル"
        '
        'btnF8
        '
        Me.btnF8.Text = ""
        '
        'btnF10
        '
        Me.btnF10.Text = ""
        '
        'btnF9
        '
        Me.btnF9.Text = ""
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.Text = "海外文書(売上)"
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.spdBody)
        Me.pnl1.Controls.Add(Me.Panel2)
        Me.pnl1.Controls.Add(Me.Panel1)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(792, 490)
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.cboJigyou)
        Me.Panel1.Controls.Add(Me.lblJigyo)
        Me.Panel1.Controls.Add(Me.txtDenNoTo)
        Me.Panel1.Controls.Add(Me.txtDenNoFr)
        Me.Panel1.Controls.Add(Me.lblNoUsed03)
        Me.Panel1.Controls.Add(Me.lblTokskNm)
        Me.Panel1.Controls.Add(Me.txtTokskCd)
        Me.Panel1.Controls.Add(Me.lblEstNo)
        Me.Panel1.Controls.Add(Me.lblToksk)
        Me.Panel1.Controls.Add(Me.lblEstDate)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.txtChgYmdTo)
        Me.Panel1.Controls.Add(Me.txtChgYmdFr)
        Me.Panel1.Controls.Add(Me.chkPreview)
        Me.Panel1.Controls.Add(Me.lblStatus)
        Me.Panel1.Controls.Add(Me.pnlTax)
        Me.Panel1.Controls.Add(Me.Panel3)
        Me.Panel1.Controls.Add(Me.pnlHakkoKbn)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.lblHakkoKbn)
        Me.Panel1.Controls.Add(Me.btnSyosai)
        Me.Panel1.Controls.Add(Me.btnSearch)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(788, 160)
        Me.Panel1.TabIndex = 0
        '
        'txtDenNoTo
        '
        Me.txtDenNoTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtDenNoTo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtDenNoTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtDenNoTo.DropDown.AllowDrop = False
        Me.txtDenNoTo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtDenNoTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtDenNoTo.HighlightText = True
        Me.txtDenNoTo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtDenNoTo.Location = New System.Drawing.Point(674, 67)
        Me.txtDenNoTo.MaxLength = 9
        Me.txtDenNoTo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtDenNoTo.Name = "txtDenNoTo"
        Me.txtDenNoTo.Size = New System.Drawing.Size(77, 19)
        Me.txtDenNoTo.TabIndex = 5
        Me.txtDenNoTo.Text = "XXXXXXXXQ"
        '
        'txtDenNoFr
        '
        Me.txtDenNoFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtDenNoFr.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtDenNoFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtDenNoFr.DropDown.AllowDrop = False
        Me.txtDenNoFr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtDenNoFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtDenNoFr.HighlightText = True
        Me.txtDenNoFr.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtDenNoFr.Location = New System.Drawing.Point(553, 67)
        Me.txtDenNoFr.MaxLength = 9
        Me.txtDenNoFr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtDenNoFr.Name = "txtDenNoFr"
        Me.txtDenNoFr.Size = New System.Drawing.Size(77, 19)
        Me.txtDenNoFr.TabIndex = 4
        Me.txtDenNoFr.Text = "XXXXXXXXQ"
        '
        'lblNoUsed03
        '
        Me.lblNoUsed03.AutoSize = True
        Me.lblNoUsed03.Location = New System.Drawing.Point(650, 70)
        Me.lblNoUsed03.Name = "lblNoUsed03"
        Me.lblNoUsed03.Size = New System.Drawing.Size(21, 13)
        Me.lblNoUsed03.TabIndex = 40
        Me.lblNoUsed03.Text = "～"
        '
        'lblTokskNm
        '
        Me.lblTokskNm.Location = New System.Drawing.Point(682, 89)
        Me.lblTokskNm.Name = "lblTokskNm"
        Me.lblTokskNm.Size = New System.Drawing.Size(147, 19)
        Me.lblTokskNm.TabIndex = 41
        Me.lblTokskNm.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.lblTokskNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTokskCd
        '
        Me.txtTokskCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtTokskCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtTokskCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Narrow
        Me.txtTokskCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokskCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTokskCd.Format = "Aa9#"
        Me.txtTokskCd.HighlightText = True
        Me.txtTokskCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokskCd.Location = New System.Drawing.Point(553, 89)
        Me.txtTokskCd.MaxLength = 14
        Me.txtTokskCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskCd.Name = "txtTokskCd"
        Me.txtTokskCd.orgInvalidCdClear = True
        Me.txtTokskCd.orgLabelNm1 = Nothing
        Me.txtTokskCd.orgLabelNm2 = Nothing
        Me.txtTokskCd.orgLabelRm = Me.lblTokskNm
        Me.txtTokskCd.orgNeedKeyDownSansyo = True
        Me.txtTokskCd.orgNeedValidCheck = True
        Me.txtTokskCd.orgNeedZaikoYou = False
        Me.txtTokskCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoOn
        Me.txtTokskCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
        Me.txtTokskCd.Size = New System.Drawing.Size(127, 19)
        Me.txtTokskCd.TabIndex = 7
        Me.txtTokskCd.Text = "XXXXXXXXXXXXXQ"
        '
        'lblEstNo
        '
        Me.lblEstNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblEstNo.ForeColor = System.Drawing.Color.Black
        Me.lblEstNo.Location = New System.Drawing.Point(464, 67)
        Me.lblEstNo.Name = "lblEstNo"
        Me.lblEstNo.Size = New System.Drawing.Size(88, 19)
        Me.lblEstNo.TabIndex = 42
        Me.lblEstNo.Text = "売上No"
        Me.lblEstNo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblToksk
        '
        Me.lblToksk.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblToksk.ForeColor = System.Drawing.Color.Black
        Me.lblToksk.Location = New System.Drawing.Point(464, 89)
        Me.lblToksk.Name = "lblToksk"
        Me.lblToksk.Size = New System.Drawing.Size(88, 19)
        Me.lblToksk.TabIndex = 43
        Me.lblToksk.Text = "得意先"
        Me.lblToksk.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblEstDate
        '
        Me.lblEstDate.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblEstDate.ForeColor = System.Drawing.Color.Black
        Me.lblEstDate.Location = New System.Drawing.Point(464, 45)
        Me.lblEstDate.Name = "lblEstDate"
        Me.lblEstDate.Size = New System.Drawing.Size(88, 19)
        Me.lblEstDate.TabIndex = 36
        Me.lblEstDate.Text = "更新日"
        Me.lblEstDate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(650, 49)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(21, 13)
        Me.Label3.TabIndex = 35
        Me.Label3.Text = "～"
        '
        'txtChgYmdTo
        '
        Me.txtChgYmdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtChgYmdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtChgYmdTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtChgYmdTo.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtChgYmdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtChgYmdTo.Location = New System.Drawing.Point(674, 45)
        Me.txtChgYmdTo.Name = "txtChgYmdTo"
        Me.txtChgYmdTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.RejectValue
        Me.txtChgYmdTo.orgMaxValue = "9999/12/31"
        Me.txtChgYmdTo.orgMinValue = "0001/01/01"
        Me.txtChgYmdTo.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtChgYmdTo.Size = New System.Drawing.Size(95, 19)
        Me.txtChgYmdTo.Spin.AllowSpin = False
        Me.txtChgYmdTo.TabIndex = 3
        Me.txtChgYmdTo.Value = New Date(2010, 7, 5, 16, 45, 59, 0)
        '
        'txtChgYmdFr
        '
        Me.txtChgYmdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtChgYmdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtChgYmdFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtChgYmdFr.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtChgYmdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtChgYmdFr.Location = New System.Drawing.Point(553, 45)
        Me.txtChgYmdFr.Name = "txtChgYmdFr"
        Me.txtChgYmdFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.RejectValue
        Me.txtChgYmdFr.orgMaxValue = "9999/12/31"
        Me.txtChgYmdFr.orgMinValue = "0001/01/01"
        Me.txtChgYmdFr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtChgYmdFr.Size = New System.Drawing.Size(95, 19)
        Me.txtChgYmdFr.Spin.AllowSpin = False
        Me.txtChgYmdFr.TabIndex = 2
        Me.txtChgYmdFr.Value = New Date(2010, 7, 5, 16, 45, 59, 0)
        '
        'chkPreview
        '
        Me.chkPreview.AutoSize = True
        Me.chkPreview.Location = New System.Drawing.Point(40, 137)
        Me.chkPreview.Name = "chkPreview"
        Me.chkPreview.Size = New System.Drawing.Size(180, 17)
        Me.chkPreview.TabIndex = 9
        Me.chkPreview.Text = "出力後にファイルを開く"
        Me.chkPreview.UseVisualStyleBackColor = True
        '
        'lblStatus
        '
        Me.lblStatus.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblStatus.ForeColor = System.Drawing.Color.Black
        Me.lblStatus.Location = New System.Drawing.Point(17, 80)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(88, 19)
        Me.lblStatus.TabIndex = 34
        Me.lblStatus.Text = "帳票種類"
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlTax
        '
        Me.pnlTax.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlTax.Controls.Add(Me.chkFormat_Packing)
        Me.pnlTax.Controls.Add(Me.chkFormat_Invoice)
        Me.pnlTax.Location = New System.Drawing.Point(106, 79)
        Me.pnlTax.Name = "pnlTax"
        Me.pnlTax.Size = New System.Drawing.Size(217, 20)
        Me.pnlTax.TabIndex = 6
        '
        'chkFormat_Packing
        '
        Me.chkFormat_Packing.AutoSize = True
        Me.chkFormat_Packing.Location = New System.Drawing.Point(3, 2)
        Me.chkFormat_Packing.Name = "chkFormat_Packing"
        Me.chkFormat_Packing.Size = New System.Drawing.Size(110, 17)
        Me.chkFormat_Packing.TabIndex = 0
        Me.chkFormat_Packing.Text = "PACKING LIST"
        Me.chkFormat_Packing.UseVisualStyleBackColor = True
        '
        'chkFormat_Invoice
        '
        Me.chkFormat_Invoice.AutoSize = True
        Me.chkFormat_Invoice.Location = New System.Drawing.Point(133, 2)
        Me.chkFormat_Invoice.Name = "chkFormat_Invoice"
        Me.chkFormat_Invoice.Size = New System.Drawing.Size(75, 17)
        Me.chkFormat_Invoice.TabIndex = 1
        Me.chkFormat_Invoice.Text = "INVOICE"
        Me.chkFormat_Invoice.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.radKeijoAll)
        Me.Panel3.Controls.Add(Me.radKeijoOn)
        Me.Panel3.Controls.Add(Me.radKeijoOff)
        Me.Panel3.Location = New System.Drawing.Point(553, 23)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(217, 19)
        Me.Panel3.TabIndex = 1
        '
        'radKeijoAll
        '
        Me.radKeijoAll.Location = New System.Drawing.Point(3, 0)
        Me.radKeijoAll.Name = "radKeijoAll"
        Me.radKeijoAll.Size = New System.Drawing.Size(53, 17)
        Me.radKeijoAll.TabIndex = 0
        Me.radKeijoAll.Text = "全て"
        Me.radKeijoAll.UseVisualStyleBackColor = True
        '
        'radKeijoOn
        '
        Me.radKeijoOn.Checked = True
        Me.radKeijoOn.Location = New System.Drawing.Point(69, 0)
        Me.radKeijoOn.Name = "radKeijoOn"
        Me.radKeijoOn.Size = New System.Drawing.Size(60, 17)
        Me.radKeijoOn.TabIndex = 1
        Me.radKeijoOn.TabStop = True
        Me.radKeijoOn.Text = "計上"
        Me.radKeijoOn.UseVisualStyleBackColor = True
        '
        'radKeijoOff
        '
        Me.radKeijoOff.Location = New System.Drawing.Point(133, 0)
        Me.radKeijoOff.Name = "radKeijoOff"
        Me.radKeijoOff.Size = New System.Drawing.Size(67, 17)
        Me.radKeijoOff.TabIndex = 2
        Me.radKeijoOff.Text = "未計上"
        Me.radKeijoOff.UseVisualStyleBackColor = True
        '
        'pnlHakkoKbn
        '
        Me.pnlHakkoKbn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlHakkoKbn.Controls.Add(Me.chkHakkoSumi_Packing)
        Me.pnlHakkoKbn.Controls.Add(Me.chkHakkoSumi_Invoice)
        Me.pnlHakkoKbn.Controls.Add(Me.chkHakkoMi_Packing)
        Me.pnlHakkoKbn.Controls.Add(Me.chkHakkoMi_Invoice)
        Me.pnlHakkoKbn.Controls.Add(Me.rdoHakkoAll)
        Me.pnlHakkoKbn.Controls.Add(Me.rdoHakkoYet)
        Me.pnlHakkoKbn.Controls.Add(Me.rdoHakkoAlready)
        Me.pnlHakkoKbn.Location = New System.Drawing.Point(106, 22)
        Me.pnlHakkoKbn.Name = "pnlHakkoKbn"
        Me.pnlHakkoKbn.Size = New System.Drawing.Size(330, 51)
        Me.pnlHakkoKbn.TabIndex = 0
        '
        'chkHakkoSumi_Packing
        '
        Me.chkHakkoSumi_Packing.AutoSize = True
        Me.chkHakkoSumi_Packing.Location = New System.Drawing.Point(210, 15)
        Me.chkHakkoSumi_Packing.Name = "chkHakkoSumi_Packing"
        Me.chkHakkoSumi_Packing.Size = New System.Drawing.Size(110, 17)
        Me.chkHakkoSumi_Packing.TabIndex = 5
        Me.chkHakkoSumi_Packing.Text = "PACKING LIST"
        Me.chkHakkoSumi_Packing.UseVisualStyleBackColor = True
        '
        'chkHakkoSumi_Invoice
        '
        Me.chkHakkoSumi_Invoice.AutoSize = True
        Me.chkHakkoSumi_Invoice.Location = New System.Drawing.Point(210, 32)
        Me.chkHakkoSumi_Invoice.Name = "chkHakkoSumi_Invoice"
        Me.chkHakkoSumi_Invoice.Size = New System.Drawing.Size(75, 17)
        Me.chkHakkoSumi_Invoice.TabIndex = 6
        Me.chkHakkoSumi_Invoice.Text = "INVOICE"
        Me.chkHakkoSumi_Invoice.UseVisualStyleBackColor = True
        '
        'chkHakkoMi_Packing
        '
        Me.chkHakkoMi_Packing.AutoSize = True
        Me.chkHakkoMi_Packing.Location = New System.Drawing.Point(78, 15)
        Me.chkHakkoMi_Packing.Name = "chkHakkoMi_Packing"
        Me.chkHakkoMi_Packing.Size = New System.Drawing.Size(110, 17)
        Me.chkHakkoMi_Packing.TabIndex = 3
        Me.chkHakkoMi_Packing.Text = "PACKING LIST"
        Me.chkHakkoMi_Packing.UseVisualStyleBackColor = True
        '
        'chkHakkoMi_Invoice
        '
        Me.chkHakkoMi_Invoice.AutoSize = True
        Me.chkHakkoMi_Invoice.Location = New System.Drawing.Point(78, 32)
        Me.chkHakkoMi_Invoice.Name = "chkHakkoMi_Invoice"
        Me.chkHakkoMi_Invoice.Size = New System.Drawing.Size(75, 17)
        Me.chkHakkoMi_Invoice.TabIndex = 4
        Me.chkHakkoMi_Invoice.Text = "INVOICE"
        Me.chkHakkoMi_Invoice.UseVisualStyleBackColor = True
        '
        'rdoHakkoAll
        '
        Me.rdoHakkoAll.Location = New System.Drawing.Point(3, 0)
        Me.rdoHakkoAll.Name = "rdoHakkoAll"
        Me.rdoHakkoAll.Size = New System.Drawing.Size(53, 17)
        Me.rdoHakkoAll.TabIndex = 0
        Me.rdoHakkoAll.Text = "全て"
        Me.rdoHakkoAll.UseVisualStyleBackColor = True
        '
        'rdoHakkoYet
        '
        Me.rdoHakkoYet.Checked = True
        Me.rdoHakkoYet.Location = New System.Drawing.Point(62, 0)
        Me.rdoHakkoYet.Name = "rdoHakkoYet"
        Me.rdoHakkoYet.Size = New System.Drawing.Size(67, 17)
        Me.rdoHakkoYet.TabIndex = 1
        Me.rdoHakkoYet.TabStop = True
        Me.rdoHakkoYet.Text = "未発行"
        Me.rdoHakkoYet.UseVisualStyleBackColor = True
        '
        'rdoHakkoAlready
        '
        Me.rdoHakkoAlready.Location = New System.Drawing.Point(194, 0)
        Me.rdoHakkoAlready.Name = "rdoHakkoAlready"
        Me.rdoHakkoAlready.Size = New System.Drawing.Size(67, 17)
        Me.rdoHakkoAlready.TabIndex = 2
        Me.rdoHakkoAlready.Text = "発行済"
        Me.rdoHakkoAlready.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(464, 23)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(88, 19)
        Me.Label2.TabIndex = 33
        Me.Label2.Text = "計上"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHakkoKbn
        '
        Me.lblHakkoKbn.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHakkoKbn.ForeColor = System.Drawing.Color.Black
        Me.lblHakkoKbn.Location = New System.Drawing.Point(17, 23)
        Me.lblHakkoKbn.Name = "lblHakkoKbn"
        Me.lblHakkoKbn.Size = New System.Drawing.Size(88, 19)
        Me.lblHakkoKbn.TabIndex = 33
        Me.lblHakkoKbn.Text = "発行区分"
        Me.lblHakkoKbn.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnSyosai
        '
        Me.btnSyosai.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSyosai.ForeColor = System.Drawing.Color.White
        Me.btnSyosai.Location = New System.Drawing.Point(677, 127)
        Me.btnSyosai.Name = "btnSyosai"
        Me.btnSyosai.Size = New System.Drawing.Size(100, 27)
        Me.btnSyosai.TabIndex = 11
        Me.btnSyosai.Text = "詳細設定(&S)"
        Me.btnSyosai.UseVisualStyleBackColor = False
        '
        'btnSearch
        '
        Me.btnSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSearch.ForeColor = System.Drawing.Color.White
        Me.btnSearch.Location = New System.Drawing.Point(571, 127)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(100, 27)
        Me.btnSearch.TabIndex = 10
        Me.btnSearch.Text = "検索(F1)"
        Me.btnSearch.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(63, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "出力条件"
        '
        'XlsxReport1
        '
        Me.XlsxReport1.TemporaryPath = Nothing
        '
        'lblNoUsed02
        '
        Me.lblNoUsed02.AutoSize = True
        Me.lblNoUsed02.Location = New System.Drawing.Point(23, 5)
        Me.lblNoUsed02.Name = "lblNoUsed02"
        Me.lblNoUsed02.Size = New System.Drawing.Size(63, 13)
        Me.lblNoUsed02.TabIndex = 36
        Me.lblNoUsed02.Text = "伝票一覧"
        '
        'lblDataCnt
        '
        Me.lblDataCnt.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblDataCnt.Location = New System.Drawing.Point(37, 20)
        Me.lblDataCnt.Name = "lblDataCnt"
        Me.lblDataCnt.Size = New System.Drawing.Size(108, 19)
        Me.lblDataCnt.TabIndex = 35
        Me.lblDataCnt.Text = "999,999,999 件"
        Me.lblDataCnt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.lblNoUsed02)
        Me.Panel2.Controls.Add(Me.lblDataCnt)
        Me.Panel2.Controls.Add(Me.btnAllChoose)
        Me.Panel2.Controls.Add(Me.btnAllCancel)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 160)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(788, 41)
        Me.Panel2.TabIndex = 1
        '
        'btnAllChoose
        '
        Me.btnAllChoose.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAllChoose.ForeColor = System.Drawing.Color.White
        Me.btnAllChoose.Location = New System.Drawing.Point(571, 9)
        Me.btnAllChoose.Name = "btnAllChoose"
        Me.btnAllChoose.Size = New System.Drawing.Size(100, 27)
        Me.btnAllChoose.TabIndex = 0
        Me.btnAllChoose.Text = "全て選択(&A)"
        Me.btnAllChoose.UseVisualStyleBackColor = False
        '
        'btnAllCancel
        '
        Me.btnAllCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAllCancel.ForeColor = System.Drawing.Color.White
        Me.btnAllCancel.Location = New System.Drawing.Point(677, 9)
        Me.btnAllCancel.Name = "btnAllCancel"
        Me.btnAllCancel.Size = New System.Drawing.Size(100, 27)
        Me.btnAllCancel.TabIndex = 1
        Me.btnAllCancel.Text = "全て解除(&C)"
        Me.btnAllCancel.UseVisualStyleBackColor = False
        '
        'spdBody
        '
        Me.spdBody.AccessibleDescription = "spdBody, Bnr, Row 0, Column 0, YYYY/MM/DD"
        Me.spdBody.BackColor = System.Drawing.Color.LightSkyBlue
        Me.spdBody.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spdBody.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spdBody.Location = New System.Drawing.Point(0, 201)
        Me.spdBody.Name = "spdBody"
        Me.spdBody.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spdBody.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spdBody_Sheet1})
        Me.spdBody.Size = New System.Drawing.Size(788, 285)
        Me.spdBody.TabIndex = 2
        '
        'spdBody_Sheet1
        '
        Me.spdBody_Sheet1.Reset()
        Me.spdBody_Sheet1.SheetName = "Bnr"
        Me.spdBody_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spdBody_Sheet1.ColumnCount = 8
        Me.spdBody_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spdBody_Sheet1.Cells.Get(0, 0).Value = "YYYY/MM/DD"
        Me.spdBody_Sheet1.Cells.Get(0, 1).Value = "ZZZZZZZZZ"
        Me.spdBody_Sheet1.Cells.Get(0, 2).Value = "ＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫＫＫＫＫＱ"
        Me.spdBody_Sheet1.Cells.Get(0, 3).Value = "ＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫＫＫＫＫＱ"
        Me.spdBody_Sheet1.Cells.Get(0, 4).Value = "ＫＫＫＫＫＫＫＫＫＱ"
        Me.spdBody_Sheet1.Cells.Get(0, 5).Value = "ＫＫＫＫＱ"
        Me.spdBody_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdBody_Sheet1.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdBody_Sheet1.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdBody_Sheet1.ColumnFooter.DefaultStyle.Locked = False
        Me.spdBody_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spdBody_Sheet1.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdBody_Sheet1.ColumnFooter.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdBody_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdBody_Sheet1.ColumnFooter.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdBody_Sheet1.ColumnFooterSheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdBody_Sheet1.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spdBody_Sheet1.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdBody_Sheet1.ColumnFooterSheetCornerStyle.Locked = False
        Me.spdBody_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spdBody_Sheet1.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdBody_Sheet1.ColumnFooterSheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 0).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "売上日"
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 1).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "伝票No"
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 2).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "得意先名１"
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 3).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "納入先名１"
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 4).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "営業担当者名"
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 5).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "入力担当者"
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "Packing List"
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "Invoice"
        Me.spdBody_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdBody_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdBody_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdBody_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.spdBody_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdBody_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdBody_Sheet1.ColumnHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdBody_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdBody_Sheet1.ColumnHeader.Rows.Get(0).Height = 29.0!
        Me.spdBody_Sheet1.ColumnHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdBody_Sheet1.Columns.Get(0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spdBody_Sheet1.Columns.Get(0).Label = "売上日"
        Me.spdBody_Sheet1.Columns.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdBody_Sheet1.Columns.Get(0).Width = 76.0!
        Me.spdBody_Sheet1.Columns.Get(1).Label = "伝票No"
        Me.spdBody_Sheet1.Columns.Get(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdBody_Sheet1.Columns.Get(1).Width = 70.0!
        Me.spdBody_Sheet1.Columns.Get(2).Label = "得意先名１"
        Me.spdBody_Sheet1.Columns.Get(2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdBody_Sheet1.Columns.Get(2).Width = 285.0!
        Me.spdBody_Sheet1.Columns.Get(3).Label = "納入先名１"
        Me.spdBody_Sheet1.Columns.Get(3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdBody_Sheet1.Columns.Get(3).Width = 285.0!
        Me.spdBody_Sheet1.Columns.Get(4).Label = "営業担当者名"
        Me.spdBody_Sheet1.Columns.Get(4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdBody_Sheet1.Columns.Get(4).Width = 145.0!
        Me.spdBody_Sheet1.Columns.Get(5).Label = "入力担当者"
        Me.spdBody_Sheet1.Columns.Get(5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdBody_Sheet1.Columns.Get(5).Width = 87.0!
        Me.spdBody_Sheet1.Columns.Get(6).Label = "Packing List"
        Me.spdBody_Sheet1.Columns.Get(6).Width = 78.0!
        Me.spdBody_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spdBody_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdBody_Sheet1.DefaultStyle.Locked = False
        Me.spdBody_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.spdBody_Sheet1.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdBody_Sheet1.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdBody_Sheet1.FilterBar.DefaultStyle.Locked = False
        Me.spdBody_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spdBody_Sheet1.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdBody_Sheet1.FilterBar.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdBody_Sheet1.FilterBar.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdBody_Sheet1.FilterBarHeaderHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdBody_Sheet1.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty
        Me.spdBody_Sheet1.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdBody_Sheet1.FilterBarHeaderStyle.Locked = False
        Me.spdBody_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spdBody_Sheet1.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdBody_Sheet1.FilterBarHeaderVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdBody_Sheet1.GrayAreaBackColor = System.Drawing.SystemColors.AppWorkspace
        Me.spdBody_Sheet1.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdBody_Sheet1.OperationMode = FarPoint.Win.Spread.OperationMode.RowMode
        Me.spdBody_Sheet1.Protect = True
        Me.spdBody_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.spdBody_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdBody_Sheet1.RowHeader.Columns.Get(0).Width = 42.0!
        Me.spdBody_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdBody_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdBody_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.spdBody_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdBody_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdBody_Sheet1.RowHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdBody_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdBody_Sheet1.RowHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdBody_Sheet1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        Me.spdBody_Sheet1.SelectionForeColor = System.Drawing.Color.White
        Me.spdBody_Sheet1.SheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdBody_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdBody_Sheet1.SheetCornerStyle.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.spdBody_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spdBody_Sheet1.SheetCornerStyle.Locked = False
        Me.spdBody_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spdBody_Sheet1.SheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdBody_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdBody_Sheet1.SheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdBody_Sheet1.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdBody_Sheet1.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdBody_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'cboJigyou
        '
        Me.cboJigyou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.cboJigyou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboJigyou.DropDown.AllowResize = False
        Me.cboJigyou.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJigyou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboJigyou.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboJigyou.ListHeaderPane.Visible = False
        Me.cboJigyou.Location = New System.Drawing.Point(106, 102)
        Me.cboJigyou.Name = "cboJigyou"
        Me.cboJigyou.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboJigyou.Size = New System.Drawing.Size(114, 19)
        Me.cboJigyou.TabIndex = 8
        '
        'lblJigyo
        '
        Me.lblJigyo.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblJigyo.ForeColor = System.Drawing.Color.Black
        Me.lblJigyo.Location = New System.Drawing.Point(17, 102)
        Me.lblJigyo.Name = "lblJigyo"
        Me.lblJigyo.Size = New System.Drawing.Size(88, 19)
        Me.lblJigyo.TabIndex = 44
        Me.lblJigyo.Text = "事業所"
        Me.lblJigyo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FRM_DL43_001
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(792, 566)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FRM_DL43_001"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.txtDenNoTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDenNoFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtChgYmdTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtChgYmdFr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTax.ResumeLayout(False)
        Me.pnlTax.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.pnlHakkoKbn.ResumeLayout(False)
        Me.pnlHakkoKbn.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.spdBody, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdBody_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboJigyou, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnSyosai As System.Windows.Forms.Button
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents XlsxReport1 As AdvanceSoftware.VBReport.CellReport
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents pnlTax As System.Windows.Forms.Panel
    Friend WithEvents chkFormat_Packing As Ctl_ColorCheck
    Friend WithEvents chkFormat_Invoice As Ctl_ColorCheck
    Friend WithEvents pnlHakkoKbn As System.Windows.Forms.Panel
    Friend WithEvents rdoHakkoAll As Ctl_ColorRadio
    Friend WithEvents rdoHakkoYet As Ctl_ColorRadio
    Friend WithEvents rdoHakkoAlready As Ctl_ColorRadio
    Friend WithEvents lblHakkoKbn As System.Windows.Forms.Label
    Friend WithEvents lblNoUsed02 As System.Windows.Forms.Label
    Friend WithEvents lblDataCnt As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnAllChoose As System.Windows.Forms.Button
    Friend WithEvents btnAllCancel As System.Windows.Forms.Button
    Friend WithEvents spdBody As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spdBody_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents chkPreview As Ctl_ColorCheck
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents radKeijoAll As Ctl_ColorRadio
    Friend WithEvents radKeijoOn As Ctl_ColorRadio
    Friend WithEvents radKeijoOff As Ctl_ColorRadio
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkHakkoSumi_Packing As Ctl_ColorCheck
    Friend WithEvents chkHakkoSumi_Invoice As Ctl_ColorCheck
    Friend WithEvents chkHakkoMi_Packing As Ctl_ColorCheck
    Friend WithEvents chkHakkoMi_Invoice As Ctl_ColorCheck
    Friend WithEvents lblEstDate As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtChgYmdTo As Ctl_GcColorDate
    Friend WithEvents txtChgYmdFr As Ctl_GcColorDate
    Friend WithEvents txtDenNoTo As Ctl_GcColorText
    Friend WithEvents txtDenNoFr As Ctl_GcColorText
    Friend WithEvents lblNoUsed03 As System.Windows.Forms.Label
    Friend WithEvents lblTokskNm As System.Windows.Forms.Label
    Friend WithEvents txtTokskCd As Ctl_GcCdBox
    Friend WithEvents lblEstNo As System.Windows.Forms.Label
    Friend WithEvents lblToksk As System.Windows.Forms.Label
    Friend WithEvents cboJigyou As Ctl_GcColorCombo
    Friend WithEvents lblJigyo As System.Windows.Forms.Label
End Class
