Partial Class LotSlipEntryForm
    Inherits FRM_COM01_001

    '''<summary>
    '''InitializeComponent() は、デザイナーのサポートに必要です。
    '''このメソッドの内容をコード エディターで変更しないでください。
    '''</summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LotSlipEntryForm))
        Dim TipAppearance1 As FarPoint.Win.Spread.TipAppearance = New FarPoint.Win.Spread.TipAppearance
        Dim TextCellType1 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Dim TextCellType2 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Dim TextCellType3 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Dim TextCellType4 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Dim TextCellType5 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Dim TextCellType6 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Dim NumberCellType1 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType
        Dim TextCellType7 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Dim NumberCellType2 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType
        Dim TextCellType8 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Dim NumberCellType3 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType
        Dim NumberCellType4 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType
        Dim TextCellType9 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Dim CheckBoxCellType1 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType
        Dim TextCellType10 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Dim TextCellType11 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Dim TextCellType12 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Dim TextCellType13 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Dim TextCellType14 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Dim TextCellType15 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Dim TextCellType16 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Dim TextCellType17 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Dim TextCellType18 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Dim TextCellType19 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Dim TextCellType20 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Dim NumberCellType5 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType
        Me.Ani_ProgressRev1 = New MiteRio.Ani_ProgressRev
        Me.grpKey = New System.Windows.Forms.GroupBox
        Me.pnlKey = New System.Windows.Forms.Panel
        Me.lblKanseihinCd = New System.Windows.Forms.Label
        Me.lblKanseihinNm = New System.Windows.Forms.Label
        Me.lblKanseihin_Title = New System.Windows.Forms.Label
        Me.txtDenNo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton1 = New GrapeCity.Win.Editors.DropDownButton
        Me.lblDenNo_Title = New System.Windows.Forms.Label
        Me.grpHd = New System.Windows.Forms.GroupBox
        Me.pnlHd = New System.Windows.Forms.Panel
        Me.pnlHdLine_2 = New System.Windows.Forms.Panel
        Me.lblGTankaFl_Title = New System.Windows.Forms.Label
        Me.lblGTankaFl = New System.Windows.Forms.Label
        Me.lblJyuNo_Hd = New System.Windows.Forms.Label
        Me.lblJyuNo_Title_Hd = New System.Windows.Forms.Label
        Me.lblJLineNo_Hd = New System.Windows.Forms.Label
        Me.lblKikaku = New System.Windows.Forms.Label
        Me.lblKikaku_Title = New System.Windows.Forms.Label
        Me.lblJurTani = New System.Windows.Forms.Label
        Me.lblJurTani_Title = New System.Windows.Forms.Label
        Me.lblTani = New System.Windows.Forms.Label
        Me.lblTaniNm_Title = New System.Windows.Forms.Label
        Me.lblSellByYmd = New System.Windows.Forms.Label
        Me.lblSellByYmd_Title = New System.Windows.Forms.Label
        Me.JurLabel = New System.Windows.Forms.Label
        Me.lblJur_Title = New System.Windows.Forms.Label
        Me.lblLotNo = New System.Windows.Forms.Label
        Me.lblLotRenban = New System.Windows.Forms.Label
        Me.lblLotRenban_Title = New System.Windows.Forms.Label
        Me.lblLotNo_Title = New System.Windows.Forms.Label
        Me.lblBikou = New System.Windows.Forms.Label
        Me.lblBikou_Title = New System.Windows.Forms.Label
        Me.lblMemo = New System.Windows.Forms.Label
        Me.lblEndYmd = New System.Windows.Forms.Label
        Me.lblStartYmd = New System.Windows.Forms.Label
        Me.SurLabel = New System.Windows.Forms.Label
        Me.lblSoukoRm = New System.Windows.Forms.Label
        Me.lblSur_Title = New System.Windows.Forms.Label
        Me.lblSouko_Title = New System.Windows.Forms.Label
        Me.lblEndYmd_Title = New System.Windows.Forms.Label
        Me.lblStartYmd_Title = New System.Windows.Forms.Label
        Me.lblKin = New System.Windows.Forms.Label
        Me.lblKin_Title = New System.Windows.Forms.Label
        Me.lblTanka = New System.Windows.Forms.Label
        Me.lblTanka_Title = New System.Windows.Forms.Label
        Me.pnlHdLine_1 = New System.Windows.Forms.Panel
        Me.lblTanCd = New System.Windows.Forms.Label
        Me.lblJigyouRm = New System.Windows.Forms.Label
        Me.lblJigyou_Title = New System.Windows.Forms.Label
        Me.lblTanRm = New System.Windows.Forms.Label
        Me.lblTanto_Title = New System.Windows.Forms.Label
        Me.lblDenYmd = New System.Windows.Forms.Label
        Me.lblDenYmd_Title = New System.Windows.Forms.Label
        Me.lblMemo_Title = New System.Windows.Forms.Label
        Me.pnlSetumei = New System.Windows.Forms.Panel
        Me.lblSetumei = New System.Windows.Forms.Label
        Me.grpBd = New System.Windows.Forms.GroupBox
        Me.pnlBd_Spd = New System.Windows.Forms.Panel
        Me.MainSpread = New FarPoint.Win.Spread.FpSpread
        Me.spd1_Main = New FarPoint.Win.Spread.SheetView
        Me.pnlBd_Total = New System.Windows.Forms.Panel
        Me.lblNotice = New System.Windows.Forms.Label
        Me.pnlRireki = New System.Windows.Forms.Panel
        Me.btnMoveLast = New System.Windows.Forms.Button
        Me.btnMoveNext = New System.Windows.Forms.Button
        Me.lblLogFl = New System.Windows.Forms.Label
        Me.lblMntYmd = New System.Windows.Forms.Label
        Me.lblInpManRm = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblRirekiCnt = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblRirekiPos = New System.Windows.Forms.Label
        Me.btnMovePrevious = New System.Windows.Forms.Button
        Me.btnMoveFirst = New System.Windows.Forms.Button
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.lblMntPgId = New System.Windows.Forms.Label
        Me.lblMntPcNm = New System.Windows.Forms.Label
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.grpKey.SuspendLayout()
        Me.pnlKey.SuspendLayout()
        CType(Me.txtDenNo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpHd.SuspendLayout()
        Me.pnlHd.SuspendLayout()
        Me.pnlHdLine_2.SuspendLayout()
        Me.pnlHdLine_1.SuspendLayout()
        Me.pnlSetumei.SuspendLayout()
        Me.grpBd.SuspendLayout()
        Me.pnlBd_Spd.SuspendLayout()
        CType(Me.MainSpread, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spd1_Main, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBd_Total.SuspendLayout()
        Me.pnlRireki.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.Controls.Add(Me.lblMntPgId)
        Me.pnlFoot.Controls.Add(Me.lblMntPcNm)
        Me.pnlFoot.Controls.Add(Me.pnlRireki)
        Me.pnlFoot.Location = New System.Drawing.Point(0, 551)
        Me.pnlFoot.Size = New System.Drawing.Size(1338, 42)
        Me.pnlFoot.TabIndex = 3
        Me.pnlFoot.Controls.SetChildIndex(Me.lblF6, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.lblF7, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.lblF8, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.lblF9, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.lblF10, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.lblF11, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.lblF12, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.lblF5, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.btnF9, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.btnF10, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.btnF8, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.btnF11, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.btnF7, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.btnF12, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.btnF6, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.btnF5, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.pnlRireki, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.lblMntPcNm, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.lblMntPgId, 0)
        '
        'btnF5
        '
        Me.btnF5.Enabled = False
        Me.btnF5.Text = ""
        Me.btnF5.Visible = False
        '
        'btnF7
        '
        Me.btnF7.Enabled = False
        Me.btnF7.Text = ""
        Me.btnF7.Visible = False
        '
        'btnF11
        '
        Me.btnF11.Enabled = False
        Me.btnF11.Text = ""
        Me.btnF11.Visible = False
        '
        'btnF8
        '
        Me.btnF8.Enabled = False
        Me.btnF8.Text = ""
        Me.btnF8.Visible = False
        '
        'btnF10
        '
        Me.btnF10.Enabled = False
        Me.btnF10.Text = ""
        Me.btnF10.Visible = False
        '
        'btnF9
        '
        Me.btnF9.Enabled = False
        Me.btnF9.Text = ""
        Me.btnF9.Visible = False
        '
        'pnlTitle
        '
        Me.pnlTitle.Controls.Add(Me.Ani_ProgressRev1)
        Me.pnlTitle.Size = New System.Drawing.Size(1338, 34)
        Me.pnlTitle.TabIndex = 0
        Me.pnlTitle.Controls.SetChildIndex(Me.Ani_ProgressRev1, 0)
        Me.pnlTitle.Controls.SetChildIndex(Me.lblFrmTitle, 0)
        '
        'lblF5
        '
        Me.lblF5.Visible = False
        '
        'lblF11
        '
        Me.lblF11.Visible = False
        '
        'lblF10
        '
        Me.lblF10.Visible = False
        '
        'lblF9
        '
        Me.lblF9.Visible = False
        '
        'lblF8
        '
        Me.lblF8.Visible = False
        '
        'lblF7
        '
        Me.lblF7.Visible = False
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.TabIndex = 0
        Me.lblFrmTitle.Text = "生産更新履歴照会"
        Me.lblFrmTitle.UseMnemonic = False
        '
        'pnl1
        '
        Me.pnl1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl1.Controls.Add(Me.grpBd)
        Me.pnl1.Controls.Add(Me.grpHd)
        Me.pnl1.Controls.Add(Me.grpKey)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(1338, 490)
        Me.pnl1.TabIndex = 1
        '
        'Ani_ProgressRev1
        '
        Me.Ani_ProgressRev1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Ani_ProgressRev1.BackColor = System.Drawing.Color.Transparent
        Me.Ani_ProgressRev1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Ani_ProgressRev1.Location = New System.Drawing.Point(1226, 12)
        Me.Ani_ProgressRev1.Name = "Ani_ProgressRev1"
        Me.Ani_ProgressRev1.Size = New System.Drawing.Size(100, 15)
        Me.Ani_ProgressRev1.StepInterval = 100
        Me.Ani_ProgressRev1.TabIndex = 1
        Me.Ani_ProgressRev1.TopDotColor = System.Drawing.Color.OrangeRed
        Me.Ani_ProgressRev1.Visible = False
        '
        'grpKey
        '
        Me.grpKey.BackColor = System.Drawing.Color.Transparent
        Me.grpKey.Controls.Add(Me.pnlKey)
        Me.grpKey.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpKey.Location = New System.Drawing.Point(0, 0)
        Me.grpKey.Name = "grpKey"
        Me.grpKey.Size = New System.Drawing.Size(1336, 64)
        Me.grpKey.TabIndex = 1
        Me.grpKey.TabStop = False
        Me.grpKey.Text = "伝票指定"
        '
        'pnlKey
        '
        Me.pnlKey.Controls.Add(Me.lblKanseihinCd)
        Me.pnlKey.Controls.Add(Me.lblKanseihinNm)
        Me.pnlKey.Controls.Add(Me.lblKanseihin_Title)
        Me.pnlKey.Controls.Add(Me.txtDenNo)
        Me.pnlKey.Controls.Add(Me.lblDenNo_Title)
        Me.pnlKey.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlKey.Location = New System.Drawing.Point(3, 16)
        Me.pnlKey.Name = "pnlKey"
        Me.pnlKey.Size = New System.Drawing.Size(1330, 45)
        Me.pnlKey.TabIndex = 0
        '
        'lblKanseihinCd
        '
        Me.lblKanseihinCd.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblKanseihinCd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblKanseihinCd.ForeColor = System.Drawing.Color.Black
        Me.lblKanseihinCd.Location = New System.Drawing.Point(91, 22)
        Me.lblKanseihinCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKanseihinCd.Name = "lblKanseihinCd"
        Me.lblKanseihinCd.Size = New System.Drawing.Size(125, 19)
        Me.lblKanseihinCd.TabIndex = 16
        Me.lblKanseihinCd.Text = "XXXXQXXXXQXXXX"
        Me.lblKanseihinCd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblKanseihinCd.UseMnemonic = False
        '
        'lblKanseihinNm
        '
        Me.lblKanseihinNm.BackColor = System.Drawing.Color.Transparent
        Me.lblKanseihinNm.ForeColor = System.Drawing.Color.Black
        Me.lblKanseihinNm.Location = New System.Drawing.Point(228, 22)
        Me.lblKanseihinNm.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKanseihinNm.Name = "lblKanseihinNm"
        Me.lblKanseihinNm.Size = New System.Drawing.Size(570, 19)
        Me.lblKanseihinNm.TabIndex = 15
        Me.lblKanseihinNm.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ ＫＫＫＫＱＫＫＫＫＱ"
        Me.lblKanseihinNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblKanseihinNm.UseMnemonic = False
        '
        'lblKanseihin_Title
        '
        Me.lblKanseihin_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblKanseihin_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKanseihin_Title.ForeColor = System.Drawing.Color.Black
        Me.lblKanseihin_Title.Location = New System.Drawing.Point(0, 22)
        Me.lblKanseihin_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKanseihin_Title.Name = "lblKanseihin_Title"
        Me.lblKanseihin_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblKanseihin_Title.TabIndex = 13
        Me.lblKanseihin_Title.Text = "完成品"
        Me.lblKanseihin_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblKanseihin_Title.UseMnemonic = False
        '
        'txtDenNo
        '
        Me.txtDenNo.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtDenNo.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtDenNo.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtDenNo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtDenNo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtDenNo.DisabledForeColor = System.Drawing.Color.Black
        Me.txtDenNo.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtDenNo.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtDenNo.Format = "9"
        Me.txtDenNo.HighlightText = True
        Me.txtDenNo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDenNo.Location = New System.Drawing.Point(91, 1)
        Me.txtDenNo.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtDenNo.MaxLength = 9
        Me.txtDenNo.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtDenNo.Name = "txtDenNo"
        Me.txtDenNo.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton1})
        Me.txtDenNo.Size = New System.Drawing.Size(99, 19)
        Me.txtDenNo.TabIndex = 1
        Me.txtDenNo.Text = "999999999"
        '
        'DropDownButton1
        '
        Me.DropDownButton1.Name = "DropDownButton1"
        '
        'lblDenNo_Title
        '
        Me.lblDenNo_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblDenNo_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDenNo_Title.ForeColor = System.Drawing.Color.Black
        Me.lblDenNo_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblDenNo_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblDenNo_Title.Name = "lblDenNo_Title"
        Me.lblDenNo_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblDenNo_Title.TabIndex = 0
        Me.lblDenNo_Title.Text = "伝票No"
        Me.lblDenNo_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblDenNo_Title.UseMnemonic = False
        '
        'grpHd
        '
        Me.grpHd.BackColor = System.Drawing.Color.Transparent
        Me.grpHd.Controls.Add(Me.pnlHd)
        Me.grpHd.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpHd.Location = New System.Drawing.Point(0, 64)
        Me.grpHd.Name = "grpHd"
        Me.grpHd.Size = New System.Drawing.Size(1336, 159)
        Me.grpHd.TabIndex = 2
        Me.grpHd.TabStop = False
        Me.grpHd.Text = "基本情報"
        '
        'pnlHd
        '
        Me.pnlHd.AutoScroll = True
        Me.pnlHd.Controls.Add(Me.pnlHdLine_2)
        Me.pnlHd.Controls.Add(Me.pnlHdLine_1)
        Me.pnlHd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlHd.Location = New System.Drawing.Point(3, 16)
        Me.pnlHd.Name = "pnlHd"
        Me.pnlHd.Size = New System.Drawing.Size(1330, 140)
        Me.pnlHd.TabIndex = 0
        '
        'pnlHdLine_2
        '
        Me.pnlHdLine_2.Controls.Add(Me.lblGTankaFl_Title)
        Me.pnlHdLine_2.Controls.Add(Me.lblGTankaFl)
        Me.pnlHdLine_2.Controls.Add(Me.lblJyuNo_Hd)
        Me.pnlHdLine_2.Controls.Add(Me.lblJyuNo_Title_Hd)
        Me.pnlHdLine_2.Controls.Add(Me.lblJLineNo_Hd)
        Me.pnlHdLine_2.Controls.Add(Me.lblKikaku)
        Me.pnlHdLine_2.Controls.Add(Me.lblKikaku_Title)
        Me.pnlHdLine_2.Controls.Add(Me.lblJurTani)
        Me.pnlHdLine_2.Controls.Add(Me.lblJurTani_Title)
        Me.pnlHdLine_2.Controls.Add(Me.lblTani)
        Me.pnlHdLine_2.Controls.Add(Me.lblTaniNm_Title)
        Me.pnlHdLine_2.Controls.Add(Me.lblSellByYmd)
        Me.pnlHdLine_2.Controls.Add(Me.lblSellByYmd_Title)
        Me.pnlHdLine_2.Controls.Add(Me.JurLabel)
        Me.pnlHdLine_2.Controls.Add(Me.lblJur_Title)
        Me.pnlHdLine_2.Controls.Add(Me.lblLotNo)
        Me.pnlHdLine_2.Controls.Add(Me.lblLotRenban)
        Me.pnlHdLine_2.Controls.Add(Me.lblLotRenban_Title)
        Me.pnlHdLine_2.Controls.Add(Me.lblLotNo_Title)
        Me.pnlHdLine_2.Controls.Add(Me.lblBikou)
        Me.pnlHdLine_2.Controls.Add(Me.lblBikou_Title)
        Me.pnlHdLine_2.Controls.Add(Me.lblMemo)
        Me.pnlHdLine_2.Controls.Add(Me.lblEndYmd)
        Me.pnlHdLine_2.Controls.Add(Me.lblStartYmd)
        Me.pnlHdLine_2.Controls.Add(Me.SurLabel)
        Me.pnlHdLine_2.Controls.Add(Me.lblSoukoRm)
        Me.pnlHdLine_2.Controls.Add(Me.lblSur_Title)
        Me.pnlHdLine_2.Controls.Add(Me.lblSouko_Title)
        Me.pnlHdLine_2.Controls.Add(Me.lblEndYmd_Title)
        Me.pnlHdLine_2.Controls.Add(Me.lblStartYmd_Title)
        Me.pnlHdLine_2.Controls.Add(Me.lblKin)
        Me.pnlHdLine_2.Controls.Add(Me.lblKin_Title)
        Me.pnlHdLine_2.Controls.Add(Me.lblTanka)
        Me.pnlHdLine_2.Controls.Add(Me.lblTanka_Title)
        Me.pnlHdLine_2.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_2.Location = New System.Drawing.Point(0, 21)
        Me.pnlHdLine_2.Name = "pnlHdLine_2"
        Me.pnlHdLine_2.Size = New System.Drawing.Size(1330, 101)
        Me.pnlHdLine_2.TabIndex = 7
        '
        'lblGTankaFl_Title
        '
        Me.lblGTankaFl_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblGTankaFl_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblGTankaFl_Title.ForeColor = System.Drawing.Color.Black
        Me.lblGTankaFl_Title.Location = New System.Drawing.Point(715, 62)
        Me.lblGTankaFl_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblGTankaFl_Title.Name = "lblGTankaFl_Title"
        Me.lblGTankaFl_Title.Size = New System.Drawing.Size(36, 19)
        Me.lblGTankaFl_Title.TabIndex = 57
        Me.lblGTankaFl_Title.Text = "原"
        Me.lblGTankaFl_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblGTankaFl
        '
        Me.lblGTankaFl.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblGTankaFl.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblGTankaFl.ForeColor = System.Drawing.Color.Black
        Me.lblGTankaFl.Location = New System.Drawing.Point(715, 81)
        Me.lblGTankaFl.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblGTankaFl.Name = "lblGTankaFl"
        Me.lblGTankaFl.Size = New System.Drawing.Size(36, 19)
        Me.lblGTankaFl.TabIndex = 56
        Me.lblGTankaFl.Text = "Ｋ"
        Me.lblGTankaFl.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblJyuNo_Hd
        '
        Me.lblJyuNo_Hd.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblJyuNo_Hd.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblJyuNo_Hd.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblJyuNo_Hd.ForeColor = System.Drawing.Color.Black
        Me.lblJyuNo_Hd.Location = New System.Drawing.Point(248, 20)
        Me.lblJyuNo_Hd.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblJyuNo_Hd.Name = "lblJyuNo_Hd"
        Me.lblJyuNo_Hd.Size = New System.Drawing.Size(90, 19)
        Me.lblJyuNo_Hd.TabIndex = 55
        Me.lblJyuNo_Hd.Text = "99999999"
        Me.lblJyuNo_Hd.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblJyuNo_Title_Hd
        '
        Me.lblJyuNo_Title_Hd.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblJyuNo_Title_Hd.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblJyuNo_Title_Hd.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblJyuNo_Title_Hd.ForeColor = System.Drawing.Color.Black
        Me.lblJyuNo_Title_Hd.Location = New System.Drawing.Point(248, 1)
        Me.lblJyuNo_Title_Hd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblJyuNo_Title_Hd.Name = "lblJyuNo_Title_Hd"
        Me.lblJyuNo_Title_Hd.Size = New System.Drawing.Size(146, 19)
        Me.lblJyuNo_Title_Hd.TabIndex = 45
        Me.lblJyuNo_Title_Hd.Text = "受注No-行No"
        Me.lblJyuNo_Title_Hd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblJLineNo_Hd
        '
        Me.lblJLineNo_Hd.ForeColor = System.Drawing.Color.Black
        Me.lblJLineNo_Hd.Location = New System.Drawing.Point(360, 20)
        Me.lblJLineNo_Hd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblJLineNo_Hd.Name = "lblJLineNo_Hd"
        Me.lblJLineNo_Hd.Size = New System.Drawing.Size(30, 19)
        Me.lblJLineNo_Hd.TabIndex = 46
        Me.lblJLineNo_Hd.Text = "999"
        Me.lblJLineNo_Hd.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblKikaku
        '
        Me.lblKikaku.BackColor = System.Drawing.Color.White
        Me.lblKikaku.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKikaku.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKikaku.ForeColor = System.Drawing.Color.Black
        Me.lblKikaku.Location = New System.Drawing.Point(972, 81)
        Me.lblKikaku.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblKikaku.Name = "lblKikaku"
        Me.lblKikaku.Size = New System.Drawing.Size(150, 19)
        Me.lblKikaku.TabIndex = 44
        Me.lblKikaku.Text = "ＫＫＫＫＱ"
        Me.lblKikaku.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblKikaku.UseMnemonic = False
        '
        'lblKikaku_Title
        '
        Me.lblKikaku_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblKikaku_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKikaku_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKikaku_Title.ForeColor = System.Drawing.Color.Black
        Me.lblKikaku_Title.Location = New System.Drawing.Point(972, 62)
        Me.lblKikaku_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblKikaku_Title.Name = "lblKikaku_Title"
        Me.lblKikaku_Title.Size = New System.Drawing.Size(150, 19)
        Me.lblKikaku_Title.TabIndex = 43
        Me.lblKikaku_Title.Text = "型番・規格"
        Me.lblKikaku_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblJurTani
        '
        Me.lblJurTani.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblJurTani.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblJurTani.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblJurTani.ForeColor = System.Drawing.Color.Black
        Me.lblJurTani.Location = New System.Drawing.Point(664, 81)
        Me.lblJurTani.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblJurTani.Name = "lblJurTani"
        Me.lblJurTani.Size = New System.Drawing.Size(50, 19)
        Me.lblJurTani.TabIndex = 41
        Me.lblJurTani.Text = "ＫＫ"
        Me.lblJurTani.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblJurTani_Title
        '
        Me.lblJurTani_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblJurTani_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblJurTani_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblJurTani_Title.ForeColor = System.Drawing.Color.Black
        Me.lblJurTani_Title.Location = New System.Drawing.Point(664, 62)
        Me.lblJurTani_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblJurTani_Title.Name = "lblJurTani_Title"
        Me.lblJurTani_Title.Size = New System.Drawing.Size(50, 19)
        Me.lblJurTani_Title.TabIndex = 40
        Me.lblJurTani_Title.Text = "重単"
        Me.lblJurTani_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTani
        '
        Me.lblTani.BackColor = System.Drawing.Color.White
        Me.lblTani.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTani.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTani.ForeColor = System.Drawing.Color.Black
        Me.lblTani.Location = New System.Drawing.Point(500, 81)
        Me.lblTani.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblTani.Name = "lblTani"
        Me.lblTani.Size = New System.Drawing.Size(54, 19)
        Me.lblTani.TabIndex = 39
        Me.lblTani.Text = "ＫＫ"
        Me.lblTani.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblTani.UseMnemonic = False
        '
        'lblTaniNm_Title
        '
        Me.lblTaniNm_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTaniNm_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTaniNm_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTaniNm_Title.ForeColor = System.Drawing.Color.Black
        Me.lblTaniNm_Title.Location = New System.Drawing.Point(500, 62)
        Me.lblTaniNm_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblTaniNm_Title.Name = "lblTaniNm_Title"
        Me.lblTaniNm_Title.Size = New System.Drawing.Size(55, 19)
        Me.lblTaniNm_Title.TabIndex = 38
        Me.lblTaniNm_Title.Text = "単位"
        Me.lblTaniNm_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSellByYmd
        '
        Me.lblSellByYmd.BackColor = System.Drawing.Color.White
        Me.lblSellByYmd.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSellByYmd.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSellByYmd.ForeColor = System.Drawing.Color.Black
        Me.lblSellByYmd.Location = New System.Drawing.Point(295, 81)
        Me.lblSellByYmd.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblSellByYmd.Name = "lblSellByYmd"
        Me.lblSellByYmd.Size = New System.Drawing.Size(95, 19)
        Me.lblSellByYmd.TabIndex = 37
        Me.lblSellByYmd.Text = "YYYY/MM/DD"
        Me.lblSellByYmd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblSellByYmd.UseMnemonic = False
        '
        'lblSellByYmd_Title
        '
        Me.lblSellByYmd_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblSellByYmd_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSellByYmd_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSellByYmd_Title.ForeColor = System.Drawing.Color.Black
        Me.lblSellByYmd_Title.Location = New System.Drawing.Point(295, 62)
        Me.lblSellByYmd_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSellByYmd_Title.Name = "lblSellByYmd_Title"
        Me.lblSellByYmd_Title.Size = New System.Drawing.Size(95, 19)
        Me.lblSellByYmd_Title.TabIndex = 36
        Me.lblSellByYmd_Title.Text = "賞味期限"
        Me.lblSellByYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'JurLabel
        '
        Me.JurLabel.BackColor = System.Drawing.Color.White
        Me.JurLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.JurLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.JurLabel.ForeColor = System.Drawing.Color.Black
        Me.JurLabel.Location = New System.Drawing.Point(554, 81)
        Me.JurLabel.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.JurLabel.Name = "JurLabel"
        Me.JurLabel.Size = New System.Drawing.Size(110, 19)
        Me.JurLabel.TabIndex = 34
        Me.JurLabel.Text = "9,999,999.9999"
        Me.JurLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.JurLabel.UseMnemonic = False
        '
        'lblJur_Title
        '
        Me.lblJur_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblJur_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblJur_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblJur_Title.ForeColor = System.Drawing.Color.Black
        Me.lblJur_Title.Location = New System.Drawing.Point(554, 62)
        Me.lblJur_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblJur_Title.Name = "lblJur_Title"
        Me.lblJur_Title.Size = New System.Drawing.Size(110, 19)
        Me.lblJur_Title.TabIndex = 33
        Me.lblJur_Title.Text = "重量"
        Me.lblJur_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblLotNo
        '
        Me.lblLotNo.BackColor = System.Drawing.Color.White
        Me.lblLotNo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblLotNo.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblLotNo.ForeColor = System.Drawing.Color.Black
        Me.lblLotNo.Location = New System.Drawing.Point(95, 81)
        Me.lblLotNo.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblLotNo.Name = "lblLotNo"
        Me.lblLotNo.Size = New System.Drawing.Size(110, 19)
        Me.lblLotNo.TabIndex = 32
        Me.lblLotNo.Text = "999999999"
        Me.lblLotNo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblLotNo.UseMnemonic = False
        '
        'lblLotRenban
        '
        Me.lblLotRenban.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblLotRenban.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblLotRenban.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblLotRenban.ForeColor = System.Drawing.Color.Black
        Me.lblLotRenban.Location = New System.Drawing.Point(205, 81)
        Me.lblLotRenban.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblLotRenban.Name = "lblLotRenban"
        Me.lblLotRenban.Size = New System.Drawing.Size(90, 19)
        Me.lblLotRenban.TabIndex = 31
        Me.lblLotRenban.Text = "99999999"
        Me.lblLotRenban.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblLotRenban_Title
        '
        Me.lblLotRenban_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblLotRenban_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblLotRenban_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblLotRenban_Title.ForeColor = System.Drawing.Color.Black
        Me.lblLotRenban_Title.Location = New System.Drawing.Point(205, 62)
        Me.lblLotRenban_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblLotRenban_Title.Name = "lblLotRenban_Title"
        Me.lblLotRenban_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblLotRenban_Title.TabIndex = 30
        Me.lblLotRenban_Title.Text = "LOT連番"
        Me.lblLotRenban_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblLotNo_Title
        '
        Me.lblLotNo_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblLotNo_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblLotNo_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblLotNo_Title.ForeColor = System.Drawing.Color.Black
        Me.lblLotNo_Title.Location = New System.Drawing.Point(95, 62)
        Me.lblLotNo_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblLotNo_Title.Name = "lblLotNo_Title"
        Me.lblLotNo_Title.Size = New System.Drawing.Size(110, 19)
        Me.lblLotNo_Title.TabIndex = 29
        Me.lblLotNo_Title.Text = "LOTNo"
        Me.lblLotNo_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblBikou
        '
        Me.lblBikou.BackColor = System.Drawing.Color.White
        Me.lblBikou.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBikou.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblBikou.ForeColor = System.Drawing.Color.Black
        Me.lblBikou.Location = New System.Drawing.Point(1122, 81)
        Me.lblBikou.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblBikou.Name = "lblBikou"
        Me.lblBikou.Size = New System.Drawing.Size(150, 19)
        Me.lblBikou.TabIndex = 28
        Me.lblBikou.Text = "ＫＫＫＫＱ"
        Me.lblBikou.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblBikou.UseMnemonic = False
        '
        'lblBikou_Title
        '
        Me.lblBikou_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblBikou_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBikou_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblBikou_Title.ForeColor = System.Drawing.Color.Black
        Me.lblBikou_Title.Location = New System.Drawing.Point(1122, 62)
        Me.lblBikou_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblBikou_Title.Name = "lblBikou_Title"
        Me.lblBikou_Title.Size = New System.Drawing.Size(150, 19)
        Me.lblBikou_Title.TabIndex = 27
        Me.lblBikou_Title.Text = "備考"
        Me.lblBikou_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMemo
        '
        Me.lblMemo.BackColor = System.Drawing.Color.White
        Me.lblMemo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMemo.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMemo.ForeColor = System.Drawing.Color.Black
        Me.lblMemo.Location = New System.Drawing.Point(818, 1)
        Me.lblMemo.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblMemo.Name = "lblMemo"
        Me.lblMemo.Size = New System.Drawing.Size(293, 58)
        Me.lblMemo.TabIndex = 26
        Me.lblMemo.Text = resources.GetString("lblMemo.Text")
        Me.lblMemo.UseMnemonic = False
        '
        'lblEndYmd
        '
        Me.lblEndYmd.BackColor = System.Drawing.Color.White
        Me.lblEndYmd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblEndYmd.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblEndYmd.ForeColor = System.Drawing.Color.Black
        Me.lblEndYmd.Location = New System.Drawing.Point(91, 22)
        Me.lblEndYmd.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblEndYmd.Name = "lblEndYmd"
        Me.lblEndYmd.Size = New System.Drawing.Size(99, 19)
        Me.lblEndYmd.TabIndex = 25
        Me.lblEndYmd.Text = "YYYY/MM/DD"
        Me.lblEndYmd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblEndYmd.UseMnemonic = False
        '
        'lblStartYmd
        '
        Me.lblStartYmd.BackColor = System.Drawing.Color.White
        Me.lblStartYmd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblStartYmd.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblStartYmd.ForeColor = System.Drawing.Color.Black
        Me.lblStartYmd.Location = New System.Drawing.Point(91, 1)
        Me.lblStartYmd.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblStartYmd.Name = "lblStartYmd"
        Me.lblStartYmd.Size = New System.Drawing.Size(99, 19)
        Me.lblStartYmd.TabIndex = 24
        Me.lblStartYmd.Text = "YYYY/MM/DD"
        Me.lblStartYmd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblStartYmd.UseMnemonic = False
        '
        'SurLabel
        '
        Me.SurLabel.BackColor = System.Drawing.Color.White
        Me.SurLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SurLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SurLabel.ForeColor = System.Drawing.Color.Black
        Me.SurLabel.Location = New System.Drawing.Point(390, 81)
        Me.SurLabel.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.SurLabel.Name = "SurLabel"
        Me.SurLabel.Size = New System.Drawing.Size(110, 19)
        Me.SurLabel.TabIndex = 22
        Me.SurLabel.Text = "9,999,999.9999"
        Me.SurLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.SurLabel.UseMnemonic = False
        '
        'lblSoukoRm
        '
        Me.lblSoukoRm.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblSoukoRm.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSoukoRm.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSoukoRm.ForeColor = System.Drawing.Color.Black
        Me.lblSoukoRm.Location = New System.Drawing.Point(0, 81)
        Me.lblSoukoRm.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblSoukoRm.Name = "lblSoukoRm"
        Me.lblSoukoRm.Size = New System.Drawing.Size(95, 19)
        Me.lblSoukoRm.TabIndex = 21
        Me.lblSoukoRm.Text = "ＫＫＫＫＱ"
        Me.lblSoukoRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblSoukoRm.UseMnemonic = False
        '
        'lblSur_Title
        '
        Me.lblSur_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblSur_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSur_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSur_Title.ForeColor = System.Drawing.Color.Black
        Me.lblSur_Title.Location = New System.Drawing.Point(390, 62)
        Me.lblSur_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblSur_Title.Name = "lblSur_Title"
        Me.lblSur_Title.Size = New System.Drawing.Size(110, 19)
        Me.lblSur_Title.TabIndex = 12
        Me.lblSur_Title.Text = "数量"
        Me.lblSur_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblSur_Title.UseMnemonic = False
        '
        'lblSouko_Title
        '
        Me.lblSouko_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblSouko_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSouko_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSouko_Title.ForeColor = System.Drawing.Color.Black
        Me.lblSouko_Title.Location = New System.Drawing.Point(0, 62)
        Me.lblSouko_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSouko_Title.Name = "lblSouko_Title"
        Me.lblSouko_Title.Size = New System.Drawing.Size(95, 19)
        Me.lblSouko_Title.TabIndex = 10
        Me.lblSouko_Title.Text = "倉庫"
        Me.lblSouko_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblSouko_Title.UseMnemonic = False
        '
        'lblEndYmd_Title
        '
        Me.lblEndYmd_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblEndYmd_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblEndYmd_Title.ForeColor = System.Drawing.Color.Black
        Me.lblEndYmd_Title.Location = New System.Drawing.Point(0, 22)
        Me.lblEndYmd_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblEndYmd_Title.Name = "lblEndYmd_Title"
        Me.lblEndYmd_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblEndYmd_Title.TabIndex = 6
        Me.lblEndYmd_Title.Text = "入庫日"
        Me.lblEndYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblEndYmd_Title.UseMnemonic = False
        '
        'lblStartYmd_Title
        '
        Me.lblStartYmd_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblStartYmd_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblStartYmd_Title.ForeColor = System.Drawing.Color.Black
        Me.lblStartYmd_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblStartYmd_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblStartYmd_Title.Name = "lblStartYmd_Title"
        Me.lblStartYmd_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblStartYmd_Title.TabIndex = 4
        Me.lblStartYmd_Title.Text = "出庫日"
        Me.lblStartYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblStartYmd_Title.UseMnemonic = False
        '
        'lblKin
        '
        Me.lblKin.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblKin.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKin.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKin.ForeColor = System.Drawing.Color.Black
        Me.lblKin.Location = New System.Drawing.Point(862, 81)
        Me.lblKin.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblKin.Name = "lblKin"
        Me.lblKin.Size = New System.Drawing.Size(110, 19)
        Me.lblKin.TabIndex = 15
        Me.lblKin.Text = "99,999,999,999"
        Me.lblKin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblKin.UseMnemonic = False
        '
        'lblKin_Title
        '
        Me.lblKin_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblKin_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKin_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKin_Title.ForeColor = System.Drawing.Color.Black
        Me.lblKin_Title.Location = New System.Drawing.Point(862, 62)
        Me.lblKin_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblKin_Title.Name = "lblKin_Title"
        Me.lblKin_Title.Size = New System.Drawing.Size(110, 19)
        Me.lblKin_Title.TabIndex = 14
        Me.lblKin_Title.Text = "受入金額"
        Me.lblKin_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblKin_Title.UseMnemonic = False
        '
        'lblTanka
        '
        Me.lblTanka.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblTanka.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTanka.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTanka.ForeColor = System.Drawing.Color.Black
        Me.lblTanka.Location = New System.Drawing.Point(752, 81)
        Me.lblTanka.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblTanka.Name = "lblTanka"
        Me.lblTanka.Size = New System.Drawing.Size(110, 19)
        Me.lblTanka.TabIndex = 17
        Me.lblTanka.Text = "9,999,999.9999"
        Me.lblTanka.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblTanka.UseMnemonic = False
        '
        'lblTanka_Title
        '
        Me.lblTanka_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTanka_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTanka_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTanka_Title.ForeColor = System.Drawing.Color.Black
        Me.lblTanka_Title.Location = New System.Drawing.Point(752, 62)
        Me.lblTanka_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblTanka_Title.Name = "lblTanka_Title"
        Me.lblTanka_Title.Size = New System.Drawing.Size(110, 19)
        Me.lblTanka_Title.TabIndex = 16
        Me.lblTanka_Title.Text = "受入単価"
        Me.lblTanka_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblTanka_Title.UseMnemonic = False
        '
        'pnlHdLine_1
        '
        Me.pnlHdLine_1.Controls.Add(Me.lblTanCd)
        Me.pnlHdLine_1.Controls.Add(Me.lblJigyouRm)
        Me.pnlHdLine_1.Controls.Add(Me.lblJigyou_Title)
        Me.pnlHdLine_1.Controls.Add(Me.lblTanRm)
        Me.pnlHdLine_1.Controls.Add(Me.lblTanto_Title)
        Me.pnlHdLine_1.Controls.Add(Me.lblDenYmd)
        Me.pnlHdLine_1.Controls.Add(Me.lblDenYmd_Title)
        Me.pnlHdLine_1.Controls.Add(Me.lblMemo_Title)
        Me.pnlHdLine_1.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_1.Location = New System.Drawing.Point(0, 0)
        Me.pnlHdLine_1.Name = "pnlHdLine_1"
        Me.pnlHdLine_1.Size = New System.Drawing.Size(1330, 21)
        Me.pnlHdLine_1.TabIndex = 0
        '
        'lblTanCd
        '
        Me.lblTanCd.BackColor = System.Drawing.Color.White
        Me.lblTanCd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTanCd.ForeColor = System.Drawing.Color.Black
        Me.lblTanCd.Location = New System.Drawing.Point(339, 1)
        Me.lblTanCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTanCd.Name = "lblTanCd"
        Me.lblTanCd.Size = New System.Drawing.Size(55, 19)
        Me.lblTanCd.TabIndex = 19
        Me.lblTanCd.Text = "XXXQ"
        Me.lblTanCd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblTanCd.UseMnemonic = False
        '
        'lblJigyouRm
        '
        Me.lblJigyouRm.ForeColor = System.Drawing.Color.Black
        Me.lblJigyouRm.Location = New System.Drawing.Point(617, 1)
        Me.lblJigyouRm.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblJigyouRm.Name = "lblJigyouRm"
        Me.lblJigyouRm.Size = New System.Drawing.Size(80, 19)
        Me.lblJigyouRm.TabIndex = 18
        Me.lblJigyouRm.Text = "ＫＫＫＫＱ"
        Me.lblJigyouRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblJigyouRm.UseMnemonic = False
        '
        'lblJigyou_Title
        '
        Me.lblJigyou_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblJigyou_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblJigyou_Title.ForeColor = System.Drawing.Color.Black
        Me.lblJigyou_Title.Location = New System.Drawing.Point(523, 1)
        Me.lblJigyou_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblJigyou_Title.Name = "lblJigyou_Title"
        Me.lblJigyou_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblJigyou_Title.TabIndex = 17
        Me.lblJigyou_Title.Text = "事業所"
        Me.lblJigyou_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblJigyou_Title.UseMnemonic = False
        '
        'lblTanRm
        '
        Me.lblTanRm.ForeColor = System.Drawing.Color.Black
        Me.lblTanRm.Location = New System.Drawing.Point(396, 1)
        Me.lblTanRm.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTanRm.Name = "lblTanRm"
        Me.lblTanRm.Size = New System.Drawing.Size(80, 19)
        Me.lblTanRm.TabIndex = 16
        Me.lblTanRm.Text = "ＫＫＫＫＱ"
        Me.lblTanRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblTanRm.UseMnemonic = False
        '
        'lblTanto_Title
        '
        Me.lblTanto_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTanto_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTanto_Title.ForeColor = System.Drawing.Color.Black
        Me.lblTanto_Title.Location = New System.Drawing.Point(248, 1)
        Me.lblTanto_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTanto_Title.Name = "lblTanto_Title"
        Me.lblTanto_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblTanto_Title.TabIndex = 14
        Me.lblTanto_Title.Text = "担当者"
        Me.lblTanto_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblTanto_Title.UseMnemonic = False
        '
        'lblDenYmd
        '
        Me.lblDenYmd.BackColor = System.Drawing.Color.White
        Me.lblDenYmd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDenYmd.ForeColor = System.Drawing.Color.Black
        Me.lblDenYmd.Location = New System.Drawing.Point(91, 1)
        Me.lblDenYmd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblDenYmd.Name = "lblDenYmd"
        Me.lblDenYmd.Size = New System.Drawing.Size(99, 19)
        Me.lblDenYmd.TabIndex = 13
        Me.lblDenYmd.Text = "YYYY/MM/DD"
        Me.lblDenYmd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblDenYmd.UseMnemonic = False
        '
        'lblDenYmd_Title
        '
        Me.lblDenYmd_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblDenYmd_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDenYmd_Title.ForeColor = System.Drawing.Color.Black
        Me.lblDenYmd_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblDenYmd_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblDenYmd_Title.Name = "lblDenYmd_Title"
        Me.lblDenYmd_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblDenYmd_Title.TabIndex = 5
        Me.lblDenYmd_Title.Text = "伝票日付"
        Me.lblDenYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblDenYmd_Title.UseMnemonic = False
        '
        'lblMemo_Title
        '
        Me.lblMemo_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblMemo_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMemo_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMemo_Title.ForeColor = System.Drawing.Color.Black
        Me.lblMemo_Title.Location = New System.Drawing.Point(818, 1)
        Me.lblMemo_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblMemo_Title.Name = "lblMemo_Title"
        Me.lblMemo_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblMemo_Title.TabIndex = 18
        Me.lblMemo_Title.Text = "メモ"
        Me.lblMemo_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblMemo_Title.UseMnemonic = False
        '
        'pnlSetumei
        '
        Me.pnlSetumei.BackColor = System.Drawing.Color.Transparent
        Me.pnlSetumei.Controls.Add(Me.lblSetumei)
        Me.pnlSetumei.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlSetumei.Location = New System.Drawing.Point(0, 524)
        Me.pnlSetumei.Name = "pnlSetumei"
        Me.pnlSetumei.Size = New System.Drawing.Size(1338, 27)
        Me.pnlSetumei.TabIndex = 2
        '
        'lblSetumei
        '
        Me.lblSetumei.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblSetumei.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSetumei.Location = New System.Drawing.Point(0, 0)
        Me.lblSetumei.Name = "lblSetumei"
        Me.lblSetumei.Size = New System.Drawing.Size(1338, 27)
        Me.lblSetumei.TabIndex = 22
        Me.lblSetumei.Text = "項目説明文"
        Me.lblSetumei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblSetumei.UseMnemonic = False
        '
        'grpBd
        '
        Me.grpBd.BackColor = System.Drawing.Color.Transparent
        Me.grpBd.Controls.Add(Me.pnlBd_Spd)
        Me.grpBd.Controls.Add(Me.pnlBd_Total)
        Me.grpBd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpBd.Location = New System.Drawing.Point(0, 223)
        Me.grpBd.Name = "grpBd"
        Me.grpBd.Size = New System.Drawing.Size(1336, 265)
        Me.grpBd.TabIndex = 3
        Me.grpBd.TabStop = False
        Me.grpBd.Text = "明細情報"
        '
        'pnlBd_Spd
        '
        Me.pnlBd_Spd.Controls.Add(Me.MainSpread)
        Me.pnlBd_Spd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBd_Spd.Location = New System.Drawing.Point(3, 16)
        Me.pnlBd_Spd.Name = "pnlBd_Spd"
        Me.pnlBd_Spd.Size = New System.Drawing.Size(1330, 206)
        Me.pnlBd_Spd.TabIndex = 0
        '
        'MainSpread
        '
        Me.MainSpread.AccessibleDescription = "MainSpread, Main, Row 0, Column 0"
        Me.MainSpread.AllowUserZoom = False
        Me.MainSpread.AutoClipboard = False
        Me.MainSpread.BackColor = System.Drawing.Color.LightSkyBlue
        Me.MainSpread.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.MainSpread.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainSpread.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.MainSpread.Location = New System.Drawing.Point(0, 0)
        Me.MainSpread.Name = "MainSpread"
        Me.MainSpread.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MainSpread.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None
        Me.MainSpread.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spd1_Main})
        Me.MainSpread.Size = New System.Drawing.Size(1330, 206)
        Me.MainSpread.TabIndex = 8
        TipAppearance1.BackColor = System.Drawing.SystemColors.Info
        TipAppearance1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.6!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        TipAppearance1.ForeColor = System.Drawing.SystemColors.InfoText
        Me.MainSpread.TextTipAppearance = TipAppearance1
        Me.MainSpread.VisualStyles = FarPoint.Win.VisualStyles.Off
        '
        'spd1_Main
        '
        Me.MainSpread.SetViewportLeftColumn(0, 0, 2)
        Me.MainSpread.SetActiveViewport(0, 0, -1)
        Me.spd1_Main.Reset()
        Me.spd1_Main.SheetName = "Main"
        Me.spd1_Main.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spd1_Main.ColumnCount = 52
        Me.spd1_Main.ColumnHeader.RowCount = 2
        Me.spd1_Main.RowCount = 48
        Me.spd1_Main.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKMultiLineSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.LightGray, FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spd1_Main.Cells.Get(0, 0).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 0).CellType = TextCellType1
        Me.spd1_Main.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 0).Locked = True
        Me.spd1_Main.Cells.Get(0, 0).Value = "ＫＫＫ"
        Me.spd1_Main.Cells.Get(0, 1).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 1).CellType = TextCellType2
        Me.spd1_Main.Cells.Get(0, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 1).Value = "XXXXQXXXXQXXXX"
        Me.spd1_Main.Cells.Get(0, 2).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 2).CellType = TextCellType3
        Me.spd1_Main.Cells.Get(0, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 2).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spd1_Main.Cells.Get(0, 3).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 3).CellType = TextCellType4
        Me.spd1_Main.Cells.Get(0, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(0, 3).Value = "XXXX"
        Me.spd1_Main.Cells.Get(0, 4).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 4).CellType = TextCellType5
        Me.spd1_Main.Cells.Get(0, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Cells.Get(0, 4).Value = "XXXXXXXXXQXX"
        Me.spd1_Main.Cells.Get(0, 4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 5).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 5).CellType = TextCellType6
        Me.spd1_Main.Cells.Get(0, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 5).Value = "ＫＫＫＫＫ ▼"
        Me.spd1_Main.Cells.Get(0, 6).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        NumberCellType1.DecimalPlaces = 4
        NumberCellType1.ShowSeparator = True
        Me.spd1_Main.Cells.Get(0, 6).CellType = NumberCellType1
        Me.spd1_Main.Cells.Get(0, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(0, 7).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 7).CellType = TextCellType7
        Me.spd1_Main.Cells.Get(0, 7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(0, 7).Value = "9,999,999.9999"
        Me.spd1_Main.Cells.Get(0, 8).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        NumberCellType2.DecimalPlaces = 4
        NumberCellType2.ShowSeparator = True
        Me.spd1_Main.Cells.Get(0, 8).CellType = NumberCellType2
        Me.spd1_Main.Cells.Get(0, 8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(0, 9).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 9).CellType = TextCellType8
        Me.spd1_Main.Cells.Get(0, 9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(0, 9).Value = "9,999,999.9999"
        Me.spd1_Main.Cells.Get(0, 10).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        NumberCellType3.DecimalPlaces = 4
        NumberCellType3.ShowSeparator = True
        Me.spd1_Main.Cells.Get(0, 10).CellType = NumberCellType3
        Me.spd1_Main.Cells.Get(0, 10).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(0, 11).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        NumberCellType4.DecimalPlaces = 0
        NumberCellType4.ShowSeparator = True
        Me.spd1_Main.Cells.Get(0, 11).CellType = NumberCellType4
        Me.spd1_Main.Cells.Get(0, 11).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(0, 12).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 12).CellType = TextCellType9
        Me.spd1_Main.Cells.Get(0, 12).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 12).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spd1_Main.Cells.Get(0, 13).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 13).CellType = CheckBoxCellType1
        Me.spd1_Main.Cells.Get(0, 13).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 13).Value = False
        Me.spd1_Main.Cells.Get(0, 13).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(1, 0).BackColor = System.Drawing.Color.White
        Me.spd1_Main.Cells.Get(1, 0).CellType = TextCellType10
        Me.spd1_Main.Cells.Get(1, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Cells.Get(1, 0).Locked = True
        Me.spd1_Main.Cells.Get(1, 1).BackColor = System.Drawing.Color.White
        Me.spd1_Main.Cells.Get(1, 1).CellType = TextCellType11
        Me.spd1_Main.Cells.Get(1, 1).ColumnSpan = 2
        Me.spd1_Main.Cells.Get(1, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(1, 1).Value = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.spd1_Main.Cells.Get(1, 2).BackColor = System.Drawing.Color.White
        Me.spd1_Main.Cells.Get(1, 3).BackColor = System.Drawing.Color.White
        Me.spd1_Main.Cells.Get(1, 3).CellType = TextCellType12
        Me.spd1_Main.Cells.Get(1, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(1, 3).Value = "ＫＫＫＫＫ"
        Me.spd1_Main.Cells.Get(1, 4).BackColor = System.Drawing.Color.White
        Me.spd1_Main.Cells.Get(1, 4).CellType = TextCellType13
        Me.spd1_Main.Cells.Get(1, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(1, 4).Value = "9999999999"
        Me.spd1_Main.Cells.Get(1, 4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(1, 5).CellType = TextCellType14
        Me.spd1_Main.Cells.Get(1, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Cells.Get(1, 5).Value = "YYYY/MM/DD"
        Me.spd1_Main.Cells.Get(1, 6).BackColor = System.Drawing.Color.White
        Me.spd1_Main.Cells.Get(1, 6).CellType = TextCellType15
        Me.spd1_Main.Cells.Get(1, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(1, 6).Value = "ＫＫ"
        Me.spd1_Main.Cells.Get(1, 7).BackColor = System.Drawing.Color.White
        Me.spd1_Main.Cells.Get(1, 7).CellType = TextCellType16
        Me.spd1_Main.Cells.Get(1, 7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(1, 7).Value = "9,999,999.9999"
        Me.spd1_Main.Cells.Get(1, 8).BackColor = System.Drawing.Color.White
        Me.spd1_Main.Cells.Get(1, 8).CellType = TextCellType17
        Me.spd1_Main.Cells.Get(1, 8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(1, 8).Value = "ＫＫ"
        Me.spd1_Main.Cells.Get(1, 9).BackColor = System.Drawing.Color.White
        Me.spd1_Main.Cells.Get(1, 9).CellType = TextCellType18
        Me.spd1_Main.Cells.Get(1, 9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(1, 9).Value = "9,999,999.9999"
        Me.spd1_Main.Cells.Get(1, 10).BackColor = System.Drawing.Color.White
        Me.spd1_Main.Cells.Get(1, 10).CellType = TextCellType19
        Me.spd1_Main.Cells.Get(1, 10).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(1, 10).Value = "9,999,999.9999"
        Me.spd1_Main.Cells.Get(1, 11).BackColor = System.Drawing.Color.White
        NumberCellType5.DecimalPlaces = 0
        NumberCellType5.MaximumValue = 99999999999.99
        NumberCellType5.MinimumValue = -99999999999.99
        NumberCellType5.ShowSeparator = True
        Me.spd1_Main.Cells.Get(1, 11).CellType = NumberCellType5
        Me.spd1_Main.Cells.Get(1, 11).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(1, 11).Value = 99999999999.0R
        Me.spd1_Main.Cells.Get(1, 12).BackColor = System.Drawing.Color.White
        Me.spd1_Main.Cells.Get(1, 12).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spd1_Main.Cells.Get(1, 13).BackColor = System.Drawing.Color.White
        Me.spd1_Main.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Main.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Main.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Main.ColumnFooter.DefaultStyle.Locked = False
        Me.spd1_Main.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Main.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Main.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Main.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Main.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Main.ColumnFooterSheetCornerStyle.Locked = False
        Me.spd1_Main.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Main.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).Value = "伝区"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).Value = "材料商品コード"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 2).Value = "型番・規格"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 3).Value = "倉庫ｺｰﾄﾞ"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 4).Value = "LOTNo"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 6).Value = " "
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 7).Value = "構成数量"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 8).Value = " "
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 8).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 9).Value = "構成重量"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 9).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 10).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 10).Value = " "
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 10).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 11).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 11).Value = " "
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 11).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 12).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 12).Value = "備考１"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 12).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 13).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 13).Value = "ﾏｰｸ"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 13).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 0).Value = " "
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 1).ColumnSpan = 2
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 1).Value = "品名"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 3).Value = "倉庫略名"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 4).Value = "LOT連番"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 5).BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 5).Value = "賞味期限"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 6).Value = "原"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 7).Value = "所要数量"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 8).Value = "単位"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 8).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 9).Value = "所要重量"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 9).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 10).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 10).Value = "払出単価"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 10).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 11).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 11).Value = "払出金額"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 11).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 12).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 12).Value = "備考２"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 12).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 13).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 13).Value = " "
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 13).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.ColumnHeader.DefaultStyle.Locked = False
        Me.spd1_Main.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Main.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.ColumnHeader.Rows.Get(0).Height = 21.0!
        Me.spd1_Main.ColumnHeader.Rows.Get(1).Height = 21.0!
        Me.spd1_Main.Columns.Get(0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Columns.Get(0).Label = " "
        Me.spd1_Main.Columns.Get(0).Locked = False
        Me.spd1_Main.Columns.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(0).Width = 50.0!
        Me.spd1_Main.Columns.Get(1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Columns.Get(1).Label = "品名"
        Me.spd1_Main.Columns.Get(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(1).Width = 140.0!
        Me.spd1_Main.Columns.Get(2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(2).Width = 150.0!
        Me.spd1_Main.Columns.Get(3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(3).Label = "倉庫略名"
        Me.spd1_Main.Columns.Get(3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(3).Width = 85.0!
        Me.spd1_Main.Columns.Get(4).Label = "LOT連番"
        Me.spd1_Main.Columns.Get(4).Width = 90.0!
        Me.spd1_Main.Columns.Get(5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(5).Label = "賞味期限"
        Me.spd1_Main.Columns.Get(5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(5).Width = 80.0!
        Me.spd1_Main.Columns.Get(6).Label = "原"
        Me.spd1_Main.Columns.Get(6).Width = 45.0!
        Me.spd1_Main.Columns.Get(7).Label = "所要数量"
        Me.spd1_Main.Columns.Get(7).Width = 100.0!
        Me.spd1_Main.Columns.Get(8).Label = "単位"
        Me.spd1_Main.Columns.Get(8).Width = 45.0!
        Me.spd1_Main.Columns.Get(9).Label = "所要重量"
        Me.spd1_Main.Columns.Get(9).Width = 100.0!
        Me.spd1_Main.Columns.Get(10).Label = "払出単価"
        Me.spd1_Main.Columns.Get(10).Width = 110.0!
        Me.spd1_Main.Columns.Get(11).Label = "払出金額"
        Me.spd1_Main.Columns.Get(11).Width = 100.0!
        Me.spd1_Main.Columns.Get(12).Label = "備考２"
        Me.spd1_Main.Columns.Get(12).Width = 150.0!
        Me.spd1_Main.Columns.Get(13).Label = " "
        Me.spd1_Main.Columns.Get(13).Width = 35.0!
        Me.spd1_Main.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spd1_Main.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.DefaultStyle.Locked = False
        Me.spd1_Main.DefaultStyle.Parent = "DataAreaDefault"
        Me.spd1_Main.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Main.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Main.FilterBar.DefaultStyle.Locked = False
        Me.spd1_Main.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spd1_Main.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Main.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Main.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Main.FilterBarHeaderStyle.Locked = False
        Me.spd1_Main.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spd1_Main.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Main.FrozenColumnCount = 2
        Me.spd1_Main.Protect = True
        Me.spd1_Main.RowHeader.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.RowHeader.Cells.Get(0, 0).RowSpan = 2
        Me.spd1_Main.RowHeader.Columns.Default.Resizable = False
        Me.spd1_Main.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.RowHeader.Columns.Get(0).Width = 36.0!
        Me.spd1_Main.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.RowHeader.DefaultStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.RowHeader.DefaultStyle.Locked = False
        Me.spd1_Main.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Main.RowHeader.DefaultStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.Rows.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Rows.Get(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
        Me.spd1_Main.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.SheetCornerStyle.Locked = False
        Me.spd1_Main.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Main.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        '
        'pnlBd_Total
        '
        Me.pnlBd_Total.BackColor = System.Drawing.Color.Transparent
        Me.pnlBd_Total.Controls.Add(Me.lblNotice)
        Me.pnlBd_Total.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBd_Total.Location = New System.Drawing.Point(3, 222)
        Me.pnlBd_Total.Name = "pnlBd_Total"
        Me.pnlBd_Total.Size = New System.Drawing.Size(1330, 40)
        Me.pnlBd_Total.TabIndex = 1
        '
        'lblNotice
        '
        Me.lblNotice.ForeColor = System.Drawing.Color.Red
        Me.lblNotice.Location = New System.Drawing.Point(20, 1)
        Me.lblNotice.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblNotice.Name = "lblNotice"
        Me.lblNotice.Size = New System.Drawing.Size(300, 38)
        Me.lblNotice.TabIndex = 17
        Me.lblNotice.Text = "※この伝票は既に削除されています。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "　最終履歴データの内容を表示して" & _
            "います。"
        Me.lblNotice.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblNotice.UseMnemonic = False
        Me.lblNotice.Visible = False
        '
        'pnlRireki
        '
        Me.pnlRireki.Controls.Add(Me.btnMoveLast)
        Me.pnlRireki.Controls.Add(Me.btnMoveNext)
        Me.pnlRireki.Controls.Add(Me.lblLogFl)
        Me.pnlRireki.Controls.Add(Me.lblMntYmd)
        Me.pnlRireki.Controls.Add(Me.lblInpManRm)
        Me.pnlRireki.Controls.Add(Me.Label1)
        Me.pnlRireki.Controls.Add(Me.lblRirekiCnt)
        Me.pnlRireki.Controls.Add(Me.Label2)
        Me.pnlRireki.Controls.Add(Me.lblRirekiPos)
        Me.pnlRireki.Controls.Add(Me.btnMovePrevious)
        Me.pnlRireki.Controls.Add(Me.btnMoveFirst)
        Me.pnlRireki.Location = New System.Drawing.Point(244, 0)
        Me.pnlRireki.Name = "pnlRireki"
        Me.pnlRireki.Size = New System.Drawing.Size(394, 42)
        Me.pnlRireki.TabIndex = 0
        '
        'btnMoveLast
        '
        Me.btnMoveLast.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnMoveLast.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnMoveLast.ForeColor = System.Drawing.Color.White
        Me.btnMoveLast.Location = New System.Drawing.Point(350, 3)
        Me.btnMoveLast.Name = "btnMoveLast"
        Me.btnMoveLast.Size = New System.Drawing.Size(37, 35)
        Me.btnMoveLast.TabIndex = 18
        Me.btnMoveLast.Text = ">|"
        Me.btnMoveLast.UseVisualStyleBackColor = False
        '
        'btnMoveNext
        '
        Me.btnMoveNext.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnMoveNext.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnMoveNext.ForeColor = System.Drawing.Color.White
        Me.btnMoveNext.Location = New System.Drawing.Point(312, 3)
        Me.btnMoveNext.Name = "btnMoveNext"
        Me.btnMoveNext.Size = New System.Drawing.Size(37, 35)
        Me.btnMoveNext.TabIndex = 17
        Me.btnMoveNext.Text = ">"
        Me.btnMoveNext.UseVisualStyleBackColor = False
        '
        'lblLogFl
        '
        Me.lblLogFl.BackColor = System.Drawing.Color.White
        Me.lblLogFl.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblLogFl.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblLogFl.ForeColor = System.Drawing.Color.Black
        Me.lblLogFl.Location = New System.Drawing.Point(250, 21)
        Me.lblLogFl.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblLogFl.Name = "lblLogFl"
        Me.lblLogFl.Size = New System.Drawing.Size(57, 19)
        Me.lblLogFl.TabIndex = 16
        Me.lblLogFl.Text = "ＫＫＫ"
        Me.lblLogFl.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblLogFl.UseMnemonic = False
        '
        'lblMntYmd
        '
        Me.lblMntYmd.BackColor = System.Drawing.Color.White
        Me.lblMntYmd.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMntYmd.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMntYmd.ForeColor = System.Drawing.Color.Black
        Me.lblMntYmd.Location = New System.Drawing.Point(89, 21)
        Me.lblMntYmd.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblMntYmd.Name = "lblMntYmd"
        Me.lblMntYmd.Size = New System.Drawing.Size(148, 19)
        Me.lblMntYmd.TabIndex = 15
        Me.lblMntYmd.Text = "YYYY/DD/DD HH:MM:SS"
        Me.lblMntYmd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblMntYmd.UseMnemonic = False
        '
        'lblInpManRm
        '
        Me.lblInpManRm.BackColor = System.Drawing.Color.White
        Me.lblInpManRm.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblInpManRm.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblInpManRm.ForeColor = System.Drawing.Color.Black
        Me.lblInpManRm.Location = New System.Drawing.Point(227, 1)
        Me.lblInpManRm.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblInpManRm.Name = "lblInpManRm"
        Me.lblInpManRm.Size = New System.Drawing.Size(80, 19)
        Me.lblInpManRm.TabIndex = 14
        Me.lblInpManRm.Text = "ＫＫＫＫＱ"
        Me.lblInpManRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblInpManRm.UseMnemonic = False
        '
        'Label1
        '
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(189, 1)
        Me.Label1.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(36, 19)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "件中"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label1.UseMnemonic = False
        '
        'lblRirekiCnt
        '
        Me.lblRirekiCnt.BackColor = System.Drawing.Color.White
        Me.lblRirekiCnt.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRirekiCnt.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblRirekiCnt.ForeColor = System.Drawing.Color.Black
        Me.lblRirekiCnt.Location = New System.Drawing.Point(157, 1)
        Me.lblRirekiCnt.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblRirekiCnt.Name = "lblRirekiCnt"
        Me.lblRirekiCnt.Size = New System.Drawing.Size(32, 19)
        Me.lblRirekiCnt.TabIndex = 12
        Me.lblRirekiCnt.Text = "999"
        Me.lblRirekiCnt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblRirekiCnt.UseMnemonic = False
        '
        'Label2
        '
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(121, 1)
        Me.Label2.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(36, 19)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "件目"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label2.UseMnemonic = False
        '
        'lblRirekiPos
        '
        Me.lblRirekiPos.BackColor = System.Drawing.Color.White
        Me.lblRirekiPos.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRirekiPos.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblRirekiPos.ForeColor = System.Drawing.Color.Black
        Me.lblRirekiPos.Location = New System.Drawing.Point(89, 1)
        Me.lblRirekiPos.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblRirekiPos.Name = "lblRirekiPos"
        Me.lblRirekiPos.Size = New System.Drawing.Size(32, 19)
        Me.lblRirekiPos.TabIndex = 10
        Me.lblRirekiPos.Text = "999"
        Me.lblRirekiPos.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblRirekiPos.UseMnemonic = False
        '
        'btnMovePrevious
        '
        Me.btnMovePrevious.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnMovePrevious.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnMovePrevious.ForeColor = System.Drawing.Color.White
        Me.btnMovePrevious.Location = New System.Drawing.Point(46, 3)
        Me.btnMovePrevious.Name = "btnMovePrevious"
        Me.btnMovePrevious.Size = New System.Drawing.Size(37, 35)
        Me.btnMovePrevious.TabIndex = 6
        Me.btnMovePrevious.Text = "<"
        Me.btnMovePrevious.UseVisualStyleBackColor = False
        '
        'btnMoveFirst
        '
        Me.btnMoveFirst.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnMoveFirst.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnMoveFirst.ForeColor = System.Drawing.Color.White
        Me.btnMoveFirst.Location = New System.Drawing.Point(8, 3)
        Me.btnMoveFirst.Name = "btnMoveFirst"
        Me.btnMoveFirst.Size = New System.Drawing.Size(37, 35)
        Me.btnMoveFirst.TabIndex = 5
        Me.btnMoveFirst.Text = "|<"
        Me.btnMoveFirst.UseVisualStyleBackColor = False
        '
        'lblMntPgId
        '
        Me.lblMntPgId.AutoSize = True
        Me.lblMntPgId.BackColor = System.Drawing.Color.Transparent
        Me.lblMntPgId.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMntPgId.ForeColor = System.Drawing.Color.DimGray
        Me.lblMntPgId.Location = New System.Drawing.Point(840, 7)
        Me.lblMntPgId.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblMntPgId.Name = "lblMntPgId"
        Me.lblMntPgId.Size = New System.Drawing.Size(63, 13)
        Me.lblMntPgId.TabIndex = 67
        Me.lblMntPgId.Text = "更新PGID"
        Me.lblMntPgId.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMntPcNm
        '
        Me.lblMntPcNm.AutoSize = True
        Me.lblMntPcNm.BackColor = System.Drawing.Color.Transparent
        Me.lblMntPcNm.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMntPcNm.ForeColor = System.Drawing.Color.DimGray
        Me.lblMntPcNm.Location = New System.Drawing.Point(840, 24)
        Me.lblMntPcNm.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblMntPcNm.Name = "lblMntPcNm"
        Me.lblMntPcNm.Size = New System.Drawing.Size(63, 13)
        Me.lblMntPcNm.TabIndex = 68
        Me.lblMntPcNm.Text = "更新PC名"
        Me.lblMntPcNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LotSlipEntryForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(1338, 593)
        Me.Controls.Add(Me.pnlSetumei)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(500, 558)
        Me.Name = "LotSlipEntryForm"
        Me.Text = "生産更新履歴照会"
        Me.Controls.SetChildIndex(Me.pnlTitle, 0)
        Me.Controls.SetChildIndex(Me.pnlFoot, 0)
        Me.Controls.SetChildIndex(Me.pnlSetumei, 0)
        Me.Controls.SetChildIndex(Me.pnl1, 0)
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlFoot.PerformLayout()
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.grpKey.ResumeLayout(False)
        Me.pnlKey.ResumeLayout(False)
        CType(Me.txtDenNo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpHd.ResumeLayout(False)
        Me.pnlHd.ResumeLayout(False)
        Me.pnlHdLine_2.ResumeLayout(False)
        Me.pnlHdLine_1.ResumeLayout(False)
        Me.pnlSetumei.ResumeLayout(False)
        Me.grpBd.ResumeLayout(False)
        Me.pnlBd_Spd.ResumeLayout(False)
        CType(Me.MainSpread, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spd1_Main, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBd_Total.ResumeLayout(False)
        Me.pnlRireki.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
