Partial Class PurchaseHistoryForm
    Inherits FRM_COM01_001

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim TextCellType9 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType11 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType12 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType13 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType14 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType15 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType17 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType18 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType19 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType39 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim NumberCellType6 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim TextCellType41 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim NumberCellType7 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim TextCellType44 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType45 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType46 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim NumberCellType8 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim TextCellType47 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType48 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType49 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType50 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType51 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType53 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType54 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType55 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim NumberCellType9 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim TextCellType56 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim NumberCellType10 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim TextCellType57 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim NumberCellType11 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PurchaseHistoryForm))
        Me.Ani_ProgressRev1 = New MiteRio.Ani_ProgressRev()
        Me.grpKey = New System.Windows.Forms.GroupBox()
        Me.pnlKey = New System.Windows.Forms.Panel()
        Me.lblJyuNo = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblHtuNo = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblSirskNm2 = New System.Windows.Forms.Label()
        Me.lblSirskNm1 = New System.Windows.Forms.Label()
        Me.lblSirskCd = New System.Windows.Forms.Label()
        Me.lblZeiKbn = New System.Windows.Forms.Label()
        Me.lblZeiKbn_Title = New System.Windows.Forms.Label()
        Me.lblSirsk_Title = New System.Windows.Forms.Label()
        Me.txtDenNo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton1 = New GrapeCity.Win.Editors.DropDownButton()
        Me.lblDenNo_Title = New System.Windows.Forms.Label()
        Me.lblSirDenType = New System.Windows.Forms.Label()
        Me.grpHd = New System.Windows.Forms.GroupBox()
        Me.pnlHd = New System.Windows.Forms.Panel()
        Me.pnlHdLine_8 = New System.Windows.Forms.Panel()
        Me.lblMemo = New System.Windows.Forms.Label()
        Me.lblTekiNm2 = New System.Windows.Forms.Label()
        Me.lblTekiNm1 = New System.Windows.Forms.Label()
        Me.lblTekiCd = New System.Windows.Forms.Label()
        Me.btnMemo = New System.Windows.Forms.Button()
        Me.lblTekiyou_Title = New System.Windows.Forms.Label()
        Me.pnlHdLine_7 = New System.Windows.Forms.Panel()
        Me.lblShipVia = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.btnShipVia = New System.Windows.Forms.Button()
        Me.lblRate = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.lblTukaCd = New System.Windows.Forms.Label()
        Me.pnlHdLine_6 = New System.Windows.Forms.Panel()
        Me.lblSirDenNo = New System.Windows.Forms.Label()
        Me.lblSirDenNo_Title = New System.Windows.Forms.Label()
        Me.lblKenmei = New System.Windows.Forms.Label()
        Me.lblKenmei_Title = New System.Windows.Forms.Label()
        Me.pnlHdLine_5 = New System.Windows.Forms.Panel()
        Me.lblAdr4 = New System.Windows.Forms.Label()
        Me.lblAdr3 = New System.Windows.Forms.Label()
        Me.pnlHdLine_4 = New System.Windows.Forms.Panel()
        Me.lblAdr2 = New System.Windows.Forms.Label()
        Me.lblAdr1 = New System.Windows.Forms.Label()
        Me.lblPostNo = New System.Windows.Forms.Label()
        Me.lblAdr_Title = New System.Windows.Forms.Label()
        Me.pnlHdLine_3 = New System.Windows.Forms.Panel()
        Me.lblFaxNo = New System.Windows.Forms.Label()
        Me.lblChokusoNm2 = New System.Windows.Forms.Label()
        Me.lblTelNo = New System.Windows.Forms.Label()
        Me.lblChokusoNm1 = New System.Windows.Forms.Label()
        Me.lblChokusoCd = New System.Windows.Forms.Label()
        Me.lblChokuso_Title = New System.Windows.Forms.Label()
        Me.lblTelFaxNo_Title = New System.Windows.Forms.Label()
        Me.pnlHdLine_2 = New System.Windows.Forms.Panel()
        Me.lblDenpyoSyu = New System.Windows.Forms.Label()
        Me.lblGotantou = New System.Windows.Forms.Label()
        Me.lblTanCd = New System.Windows.Forms.Label()
        Me.lblGotantou_Sama = New System.Windows.Forms.Label()
        Me.lblJigyouRm = New System.Windows.Forms.Label()
        Me.lblGotantou_Title = New System.Windows.Forms.Label()
        Me.lblJigyou_Title = New System.Windows.Forms.Label()
        Me.lblTanRm = New System.Windows.Forms.Label()
        Me.lblTanto_Title = New System.Windows.Forms.Label()
        Me.pnlHdLine_1 = New System.Windows.Forms.Panel()
        Me.chkKeijoFl = New MiteRio.Ctl_ColorCheck()
        Me.lblTikuCd = New System.Windows.Forms.Label()
        Me.lblGenkakeFl_Title = New System.Windows.Forms.Label()
        Me.lblSimeYmd = New System.Windows.Forms.Label()
        Me.pnlGenkakeFl = New System.Windows.Forms.Panel()
        Me.radGenkakeFl_Mae = New MiteRio.Ctl_ColorRadio()
        Me.radGenkakeFl_Cash = New MiteRio.Ctl_ColorRadio()
        Me.radGenkakeFl_Kake = New MiteRio.Ctl_ColorRadio()
        Me.lblDenYmd = New System.Windows.Forms.Label()
        Me.lblTikuNm = New System.Windows.Forms.Label()
        Me.lblTiku_Title = New System.Windows.Forms.Label()
        Me.lblSimeYmd_Title = New System.Windows.Forms.Label()
        Me.lblJyuYmd_Title = New System.Windows.Forms.Label()
        Me.pnlSetumei = New System.Windows.Forms.Panel()
        Me.lblSetumei = New System.Windows.Forms.Label()
        Me.grpBd = New System.Windows.Forms.GroupBox()
        Me.pnlBd_Spd = New System.Windows.Forms.Panel()
        Me.DetailSpread = New FarPoint.Win.Spread.FpSpread()
        Me.spd1_Main = New FarPoint.Win.Spread.SheetView()
        Me.pnlBd_Total = New System.Windows.Forms.Panel()
        Me.lblZeiSum = New System.Windows.Forms.Label()
        Me.lblGokeiGaika = New System.Windows.Forms.Label()
        Me.lblGokeiKin = New System.Windows.Forms.Label()
        Me.lblGokeiGaika_Title = New System.Windows.Forms.Label()
        Me.lblGokeiKin_Title = New System.Windows.Forms.Label()
        Me.lblZeiSum_Title = New System.Windows.Forms.Label()
        Me.lblInpKinSum = New System.Windows.Forms.Label()
        Me.lblInpKinSum_Title = New System.Windows.Forms.Label()
        Me.lblNotice = New System.Windows.Forms.Label()
        Me.pnlRireki = New System.Windows.Forms.Panel()
        Me.btnMoveLast = New System.Windows.Forms.Button()
        Me.btnMoveNext = New System.Windows.Forms.Button()
        Me.lblLogFl = New System.Windows.Forms.Label()
        Me.lblMntYmd = New System.Windows.Forms.Label()
        Me.lblInpManRm = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblRirekiCnt = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblRirekiPos = New System.Windows.Forms.Label()
        Me.btnMovePrevious = New System.Windows.Forms.Button()
        Me.btnMoveFirst = New System.Windows.Forms.Button()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.lblMntPgId = New System.Windows.Forms.Label()
        Me.lblMntPcNm = New System.Windows.Forms.Label()
        Me.pnlHdLine_9 = New System.Windows.Forms.Panel()
        Me.lblFilePath = New System.Windows.Forms.LinkLabel()
        Me.lblFilePath_Title = New System.Windows.Forms.Label()
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.grpKey.SuspendLayout()
        Me.pnlKey.SuspendLayout()
        CType(Me.txtDenNo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpHd.SuspendLayout()
        Me.pnlHd.SuspendLayout()
        Me.pnlHdLine_8.SuspendLayout()
        Me.pnlHdLine_7.SuspendLayout()
        Me.pnlHdLine_6.SuspendLayout()
        Me.pnlHdLine_5.SuspendLayout()
        Me.pnlHdLine_4.SuspendLayout()
        Me.pnlHdLine_3.SuspendLayout()
        Me.pnlHdLine_2.SuspendLayout()
        Me.pnlHdLine_1.SuspendLayout()
        Me.pnlGenkakeFl.SuspendLayout()
        Me.pnlSetumei.SuspendLayout()
        Me.grpBd.SuspendLayout()
        Me.pnlBd_Spd.SuspendLayout()
        CType(Me.DetailSpread, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spd1_Main, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBd_Total.SuspendLayout()
        Me.pnlRireki.SuspendLayout()
        Me.pnlHdLine_9.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.Controls.Add(Me.lblNotice)
        Me.pnlFoot.Controls.Add(Me.lblMntPgId)
        Me.pnlFoot.Controls.Add(Me.lblMntPcNm)
        Me.pnlFoot.Controls.Add(Me.pnlRireki)
        Me.pnlFoot.Location = New System.Drawing.Point(0, 551)
        Me.pnlFoot.Size = New System.Drawing.Size(1171, 42)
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
        Me.pnlFoot.Controls.SetChildIndex(Me.lblNotice, 0)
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
        Me.pnlTitle.Size = New System.Drawing.Size(1171, 34)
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
        Me.lblFrmTitle.Text = "仕入更新履歴照会"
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
        Me.pnl1.Size = New System.Drawing.Size(1171, 490)
        Me.pnl1.TabIndex = 1
        '
        'Ani_ProgressRev1
        '
        Me.Ani_ProgressRev1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Ani_ProgressRev1.BackColor = System.Drawing.Color.Transparent
        Me.Ani_ProgressRev1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Ani_ProgressRev1.Location = New System.Drawing.Point(1059, 12)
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
        Me.grpKey.Size = New System.Drawing.Size(1169, 64)
        Me.grpKey.TabIndex = 1
        Me.grpKey.TabStop = False
        Me.grpKey.Text = "伝票指定"
        '
        'pnlKey
        '
        Me.pnlKey.Controls.Add(Me.lblJyuNo)
        Me.pnlKey.Controls.Add(Me.Label6)
        Me.pnlKey.Controls.Add(Me.lblHtuNo)
        Me.pnlKey.Controls.Add(Me.Label4)
        Me.pnlKey.Controls.Add(Me.lblSirskNm2)
        Me.pnlKey.Controls.Add(Me.lblSirskNm1)
        Me.pnlKey.Controls.Add(Me.lblSirskCd)
        Me.pnlKey.Controls.Add(Me.lblZeiKbn)
        Me.pnlKey.Controls.Add(Me.lblZeiKbn_Title)
        Me.pnlKey.Controls.Add(Me.lblSirsk_Title)
        Me.pnlKey.Controls.Add(Me.txtDenNo)
        Me.pnlKey.Controls.Add(Me.lblDenNo_Title)
        Me.pnlKey.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlKey.Location = New System.Drawing.Point(3, 16)
        Me.pnlKey.Name = "pnlKey"
        Me.pnlKey.Size = New System.Drawing.Size(1163, 45)
        Me.pnlKey.TabIndex = 0
        '
        'lblJyuNo
        '
        Me.lblJyuNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblJyuNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblJyuNo.ForeColor = System.Drawing.Color.Black
        Me.lblJyuNo.Location = New System.Drawing.Point(613, 1)
        Me.lblJyuNo.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblJyuNo.Name = "lblJyuNo"
        Me.lblJyuNo.Size = New System.Drawing.Size(101, 19)
        Me.lblJyuNo.TabIndex = 18
        Me.lblJyuNo.Text = "XXXXXXXXX"
        Me.lblJyuNo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblJyuNo.UseMnemonic = False
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label6.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(523, 1)
        Me.Label6.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(90, 19)
        Me.Label6.TabIndex = 17
        Me.Label6.Text = "受注No"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label6.UseMnemonic = False
        '
        'lblHtuNo
        '
        Me.lblHtuNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblHtuNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblHtuNo.ForeColor = System.Drawing.Color.Black
        Me.lblHtuNo.Location = New System.Drawing.Point(369, 1)
        Me.lblHtuNo.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblHtuNo.Name = "lblHtuNo"
        Me.lblHtuNo.Size = New System.Drawing.Size(101, 19)
        Me.lblHtuNo.TabIndex = 16
        Me.lblHtuNo.Text = "XXXXXXXXX"
        Me.lblHtuNo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblHtuNo.UseMnemonic = False
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label4.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(278, 1)
        Me.Label4.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(90, 19)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "発注No"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label4.UseMnemonic = False
        '
        'lblSirskNm2
        '
        Me.lblSirskNm2.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblSirskNm2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSirskNm2.ForeColor = System.Drawing.Color.Black
        Me.lblSirskNm2.Location = New System.Drawing.Point(523, 22)
        Me.lblSirskNm2.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSirskNm2.Name = "lblSirskNm2"
        Me.lblSirskNm2.Size = New System.Drawing.Size(290, 19)
        Me.lblSirskNm2.TabIndex = 13
        Me.lblSirskNm2.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.lblSirskNm2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblSirskNm2.UseMnemonic = False
        '
        'lblSirskNm1
        '
        Me.lblSirskNm1.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblSirskNm1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSirskNm1.ForeColor = System.Drawing.Color.Black
        Me.lblSirskNm1.Location = New System.Drawing.Point(228, 22)
        Me.lblSirskNm1.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSirskNm1.Name = "lblSirskNm1"
        Me.lblSirskNm1.Size = New System.Drawing.Size(293, 19)
        Me.lblSirskNm1.TabIndex = 12
        Me.lblSirskNm1.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.lblSirskNm1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblSirskNm1.UseMnemonic = False
        '
        'lblSirskCd
        '
        Me.lblSirskCd.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblSirskCd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSirskCd.ForeColor = System.Drawing.Color.Black
        Me.lblSirskCd.Location = New System.Drawing.Point(91, 22)
        Me.lblSirskCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSirskCd.Name = "lblSirskCd"
        Me.lblSirskCd.Size = New System.Drawing.Size(136, 19)
        Me.lblSirskCd.TabIndex = 7
        Me.lblSirskCd.Text = "XXXXQXXXXQXXXX"
        Me.lblSirskCd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblSirskCd.UseMnemonic = False
        '
        'lblZeiKbn
        '
        Me.lblZeiKbn.AutoSize = True
        Me.lblZeiKbn.ForeColor = System.Drawing.Color.Black
        Me.lblZeiKbn.Location = New System.Drawing.Point(907, 4)
        Me.lblZeiKbn.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblZeiKbn.Name = "lblZeiKbn"
        Me.lblZeiKbn.Size = New System.Drawing.Size(147, 13)
        Me.lblZeiKbn.TabIndex = 3
        Me.lblZeiKbn.Text = "ＫＫＫ－ＫＫＫ－ＫＫ"
        Me.lblZeiKbn.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblZeiKbn.UseMnemonic = False
        '
        'lblZeiKbn_Title
        '
        Me.lblZeiKbn_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblZeiKbn_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblZeiKbn_Title.ForeColor = System.Drawing.Color.Black
        Me.lblZeiKbn_Title.Location = New System.Drawing.Point(813, 0)
        Me.lblZeiKbn_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblZeiKbn_Title.Name = "lblZeiKbn_Title"
        Me.lblZeiKbn_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblZeiKbn_Title.TabIndex = 2
        Me.lblZeiKbn_Title.Text = "税区分等"
        Me.lblZeiKbn_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblZeiKbn_Title.UseMnemonic = False
        '
        'lblSirsk_Title
        '
        Me.lblSirsk_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblSirsk_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSirsk_Title.ForeColor = System.Drawing.Color.Black
        Me.lblSirsk_Title.Location = New System.Drawing.Point(0, 22)
        Me.lblSirsk_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSirsk_Title.Name = "lblSirsk_Title"
        Me.lblSirsk_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblSirsk_Title.TabIndex = 4
        Me.lblSirsk_Title.Text = "仕入先"
        Me.lblSirsk_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblSirsk_Title.UseMnemonic = False
        '
        'txtDenNo
        '
        Me.txtDenNo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtDenNo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtDenNo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtDenNo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtDenNo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtDenNo.DisabledForeColor = System.Drawing.Color.Black
        Me.txtDenNo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtDenNo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtDenNo.Format = "9"
        Me.txtDenNo.HighlightText = True
        Me.txtDenNo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDenNo.Location = New System.Drawing.Point(91, 1)
        Me.txtDenNo.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtDenNo.MaxLength = 9
        Me.txtDenNo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtDenNo.Name = "txtDenNo"
        Me.txtDenNo.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton1})
        Me.txtDenNo.Size = New System.Drawing.Size(101, 19)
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
        'lblSirDenType
        '
        Me.lblSirDenType.AutoSize = True
        Me.lblSirDenType.BackColor = System.Drawing.Color.Transparent
        Me.lblSirDenType.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSirDenType.ForeColor = System.Drawing.Color.Blue
        Me.lblSirDenType.Location = New System.Drawing.Point(869, 3)
        Me.lblSirDenType.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSirDenType.Name = "lblSirDenType"
        Me.lblSirDenType.Size = New System.Drawing.Size(119, 13)
        Me.lblSirDenType.TabIndex = 27
        Me.lblSirDenType.Text = "【輸入経費伝票】"
        Me.lblSirDenType.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblSirDenType.UseMnemonic = False
        '
        'grpHd
        '
        Me.grpHd.BackColor = System.Drawing.Color.Transparent
        Me.grpHd.Controls.Add(Me.pnlHd)
        Me.grpHd.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpHd.Location = New System.Drawing.Point(0, 64)
        Me.grpHd.Name = "grpHd"
        Me.grpHd.Size = New System.Drawing.Size(1169, 197)
        Me.grpHd.TabIndex = 2
        Me.grpHd.TabStop = False
        Me.grpHd.Text = "基本情報"
        '
        'pnlHd
        '
        Me.pnlHd.AutoScroll = True
        Me.pnlHd.Controls.Add(Me.pnlHdLine_9)
        Me.pnlHd.Controls.Add(Me.pnlHdLine_8)
        Me.pnlHd.Controls.Add(Me.pnlHdLine_7)
        Me.pnlHd.Controls.Add(Me.pnlHdLine_6)
        Me.pnlHd.Controls.Add(Me.pnlHdLine_5)
        Me.pnlHd.Controls.Add(Me.pnlHdLine_4)
        Me.pnlHd.Controls.Add(Me.pnlHdLine_3)
        Me.pnlHd.Controls.Add(Me.pnlHdLine_2)
        Me.pnlHd.Controls.Add(Me.pnlHdLine_1)
        Me.pnlHd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlHd.Location = New System.Drawing.Point(3, 16)
        Me.pnlHd.Name = "pnlHd"
        Me.pnlHd.Size = New System.Drawing.Size(1163, 178)
        Me.pnlHd.TabIndex = 0
        '
        'pnlHdLine_8
        '
        Me.pnlHdLine_8.Controls.Add(Me.lblMemo)
        Me.pnlHdLine_8.Controls.Add(Me.lblTekiNm2)
        Me.pnlHdLine_8.Controls.Add(Me.lblTekiNm1)
        Me.pnlHdLine_8.Controls.Add(Me.lblTekiCd)
        Me.pnlHdLine_8.Controls.Add(Me.btnMemo)
        Me.pnlHdLine_8.Controls.Add(Me.lblTekiyou_Title)
        Me.pnlHdLine_8.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_8.Location = New System.Drawing.Point(0, 147)
        Me.pnlHdLine_8.Name = "pnlHdLine_8"
        Me.pnlHdLine_8.Size = New System.Drawing.Size(1146, C_HD_PANEL_HEIGHT)
        Me.pnlHdLine_8.TabIndex = 7
        '
        'lblMemo
        '
        Me.lblMemo.AutoSize = True
        Me.lblMemo.ForeColor = System.Drawing.Color.Blue
        Me.lblMemo.Location = New System.Drawing.Point(620, 4)
        Me.lblMemo.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblMemo.Name = "lblMemo"
        Me.lblMemo.Size = New System.Drawing.Size(77, 13)
        Me.lblMemo.TabIndex = 20
        Me.lblMemo.Text = "ＫＫＫＫＱ"
        Me.lblMemo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTekiNm2
        '
        Me.lblTekiNm2.BackColor = System.Drawing.Color.White
        Me.lblTekiNm2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTekiNm2.ForeColor = System.Drawing.Color.Black
        Me.lblTekiNm2.Location = New System.Drawing.Point(357, 1)
        Me.lblTekiNm2.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTekiNm2.Name = "lblTekiNm2"
        Me.lblTekiNm2.Size = New System.Drawing.Size(164, 19)
        Me.lblTekiNm2.TabIndex = 19
        Me.lblTekiNm2.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.lblTekiNm2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblTekiNm2.UseMnemonic = False
        '
        'lblTekiNm1
        '
        Me.lblTekiNm1.BackColor = System.Drawing.Color.White
        Me.lblTekiNm1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTekiNm1.ForeColor = System.Drawing.Color.Black
        Me.lblTekiNm1.Location = New System.Drawing.Point(194, 1)
        Me.lblTekiNm1.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTekiNm1.Name = "lblTekiNm1"
        Me.lblTekiNm1.Size = New System.Drawing.Size(162, 19)
        Me.lblTekiNm1.TabIndex = 18
        Me.lblTekiNm1.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.lblTekiNm1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblTekiNm1.UseMnemonic = False
        '
        'lblTekiCd
        '
        Me.lblTekiCd.BackColor = System.Drawing.Color.White
        Me.lblTekiCd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTekiCd.ForeColor = System.Drawing.Color.Black
        Me.lblTekiCd.Location = New System.Drawing.Point(91, 1)
        Me.lblTekiCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTekiCd.Name = "lblTekiCd"
        Me.lblTekiCd.Size = New System.Drawing.Size(101, 19)
        Me.lblTekiCd.TabIndex = 17
        Me.lblTekiCd.Text = "XXXXQXX"
        Me.lblTekiCd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblTekiCd.UseMnemonic = False
        '
        'btnMemo
        '
        Me.btnMemo.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnMemo.ForeColor = System.Drawing.Color.White
        Me.btnMemo.Location = New System.Drawing.Point(523, 0)
        Me.btnMemo.Name = "btnMemo"
        Me.btnMemo.Size = New System.Drawing.Size(94, C_HD_PANEL_HEIGHT)
        Me.btnMemo.TabIndex = 4
        Me.btnMemo.Text = "メモ 有"
        Me.btnMemo.UseVisualStyleBackColor = False
        '
        'lblTekiyou_Title
        '
        Me.lblTekiyou_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTekiyou_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTekiyou_Title.ForeColor = System.Drawing.Color.Black
        Me.lblTekiyou_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblTekiyou_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTekiyou_Title.Name = "lblTekiyou_Title"
        Me.lblTekiyou_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblTekiyou_Title.TabIndex = 0
        Me.lblTekiyou_Title.Text = "摘要"
        Me.lblTekiyou_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblTekiyou_Title.UseMnemonic = False
        '
        'pnlHdLine_7
        '
        Me.pnlHdLine_7.Controls.Add(Me.lblShipVia)
        Me.pnlHdLine_7.Controls.Add(Me.Label16)
        Me.pnlHdLine_7.Controls.Add(Me.btnShipVia)
        Me.pnlHdLine_7.Controls.Add(Me.lblRate)
        Me.pnlHdLine_7.Controls.Add(Me.Label19)
        Me.pnlHdLine_7.Controls.Add(Me.Label18)
        Me.pnlHdLine_7.Controls.Add(Me.Label17)
        Me.pnlHdLine_7.Controls.Add(Me.lblTukaCd)
        Me.pnlHdLine_7.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_7.Location = New System.Drawing.Point(0, 126)
        Me.pnlHdLine_7.Name = "pnlHdLine_7"
        Me.pnlHdLine_7.Size = New System.Drawing.Size(1146, C_HD_PANEL_HEIGHT)
        Me.pnlHdLine_7.TabIndex = 9
        Me.pnlHdLine_7.Tag = "海外"
        '
        'lblShipVia
        '
        Me.lblShipVia.BackColor = System.Drawing.Color.White
        Me.lblShipVia.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblShipVia.ForeColor = System.Drawing.Color.Black
        Me.lblShipVia.Location = New System.Drawing.Point(690, 1)
        Me.lblShipVia.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblShipVia.Name = "lblShipVia"
        Me.lblShipVia.Size = New System.Drawing.Size(120, 19)
        Me.lblShipVia.TabIndex = 47
        Me.lblShipVia.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.lblShipVia.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblShipVia.UseMnemonic = False
        '
        'Label16
        '
        Me.Label16.ForeColor = System.Drawing.Color.Black
        Me.Label16.Location = New System.Drawing.Point(465, 1)
        Me.Label16.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(33, 19)
        Me.Label16.TabIndex = 43
        Me.Label16.Text = "円"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label16.UseMnemonic = False
        '
        'btnShipVia
        '
        Me.btnShipVia.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnShipVia.ForeColor = System.Drawing.Color.White
        Me.btnShipVia.Location = New System.Drawing.Point(615, 0)
        Me.btnShipVia.Name = "btnShipVia"
        Me.btnShipVia.Size = New System.Drawing.Size(72, C_HD_PANEL_HEIGHT)
        Me.btnShipVia.TabIndex = 44
        Me.btnShipVia.Text = "表示"
        Me.btnShipVia.UseVisualStyleBackColor = False
        '
        'lblRate
        '
        Me.lblRate.BackColor = System.Drawing.Color.White
        Me.lblRate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblRate.ForeColor = System.Drawing.Color.Black
        Me.lblRate.Location = New System.Drawing.Point(369, 1)
        Me.lblRate.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblRate.Name = "lblRate"
        Me.lblRate.Size = New System.Drawing.Size(90, 19)
        Me.lblRate.TabIndex = 46
        Me.lblRate.Text = "9999.9999"
        Me.lblRate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblRate.UseMnemonic = False
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label19.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.Black
        Me.Label19.Location = New System.Drawing.Point(523, 1)
        Me.Label19.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(90, 19)
        Me.Label19.TabIndex = 40
        Me.Label19.Text = "Ship Via"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label19.UseMnemonic = False
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label18.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.Black
        Me.Label18.Location = New System.Drawing.Point(278, 1)
        Me.Label18.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(90, 19)
        Me.Label18.TabIndex = 41
        Me.Label18.Text = "ﾚｰﾄ"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label18.UseMnemonic = False
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label17.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Black
        Me.Label17.Location = New System.Drawing.Point(0, 1)
        Me.Label17.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(90, 19)
        Me.Label17.TabIndex = 42
        Me.Label17.Text = "通貨"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label17.UseMnemonic = False
        '
        'lblTukaCd
        '
        Me.lblTukaCd.BackColor = System.Drawing.Color.White
        Me.lblTukaCd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTukaCd.ForeColor = System.Drawing.Color.Black
        Me.lblTukaCd.Location = New System.Drawing.Point(91, 1)
        Me.lblTukaCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTukaCd.Name = "lblTukaCd"
        Me.lblTukaCd.Size = New System.Drawing.Size(55, 19)
        Me.lblTukaCd.TabIndex = 45
        Me.lblTukaCd.Text = "XXX"
        Me.lblTukaCd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblTukaCd.UseMnemonic = False
        '
        'pnlHdLine_6
        '
        Me.pnlHdLine_6.Controls.Add(Me.lblSirDenNo)
        Me.pnlHdLine_6.Controls.Add(Me.lblSirDenNo_Title)
        Me.pnlHdLine_6.Controls.Add(Me.lblKenmei)
        Me.pnlHdLine_6.Controls.Add(Me.lblKenmei_Title)
        Me.pnlHdLine_6.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_6.Location = New System.Drawing.Point(0, 105)
        Me.pnlHdLine_6.Name = "pnlHdLine_6"
        Me.pnlHdLine_6.Size = New System.Drawing.Size(1146, C_HD_PANEL_HEIGHT)
        Me.pnlHdLine_6.TabIndex = 5
        '
        'lblSirDenNo
        '
        Me.lblSirDenNo.BackColor = System.Drawing.Color.White
        Me.lblSirDenNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSirDenNo.ForeColor = System.Drawing.Color.Black
        Me.lblSirDenNo.Location = New System.Drawing.Point(690, 1)
        Me.lblSirDenNo.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSirDenNo.Name = "lblSirDenNo"
        Me.lblSirDenNo.Size = New System.Drawing.Size(85, 19)
        Me.lblSirDenNo.TabIndex = 17
        Me.lblSirDenNo.Text = "999999999"
        Me.lblSirDenNo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSirDenNo.UseMnemonic = False
        '
        'lblSirDenNo_Title
        '
        Me.lblSirDenNo_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblSirDenNo_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSirDenNo_Title.ForeColor = System.Drawing.Color.Black
        Me.lblSirDenNo_Title.Location = New System.Drawing.Point(523, 1)
        Me.lblSirDenNo_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSirDenNo_Title.Name = "lblSirDenNo_Title"
        Me.lblSirDenNo_Title.Size = New System.Drawing.Size(166, 19)
        Me.lblSirDenNo_Title.TabIndex = 16
        Me.lblSirDenNo_Title.Text = "配布先　仕入伝票No"
        Me.lblSirDenNo_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKenmei
        '
        Me.lblKenmei.BackColor = System.Drawing.Color.White
        Me.lblKenmei.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblKenmei.ForeColor = System.Drawing.Color.Black
        Me.lblKenmei.Location = New System.Drawing.Point(91, 1)
        Me.lblKenmei.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKenmei.Name = "lblKenmei"
        Me.lblKenmei.Size = New System.Drawing.Size(290, 19)
        Me.lblKenmei.TabIndex = 18
        Me.lblKenmei.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.lblKenmei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblKenmei.UseMnemonic = False
        '
        'lblKenmei_Title
        '
        Me.lblKenmei_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblKenmei_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKenmei_Title.ForeColor = System.Drawing.Color.Black
        Me.lblKenmei_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblKenmei_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKenmei_Title.Name = "lblKenmei_Title"
        Me.lblKenmei_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblKenmei_Title.TabIndex = 5
        Me.lblKenmei_Title.Text = "件名"
        Me.lblKenmei_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblKenmei_Title.UseMnemonic = False
        '
        'pnlHdLine_5
        '
        Me.pnlHdLine_5.Controls.Add(Me.lblAdr4)
        Me.pnlHdLine_5.Controls.Add(Me.lblAdr3)
        Me.pnlHdLine_5.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_5.Location = New System.Drawing.Point(0, 84)
        Me.pnlHdLine_5.Name = "pnlHdLine_5"
        Me.pnlHdLine_5.Size = New System.Drawing.Size(1146, C_HD_PANEL_HEIGHT)
        Me.pnlHdLine_5.TabIndex = 8
        Me.pnlHdLine_5.Tag = "海外"
        '
        'lblAdr4
        '
        Me.lblAdr4.BackColor = System.Drawing.Color.White
        Me.lblAdr4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblAdr4.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!)
        Me.lblAdr4.ForeColor = System.Drawing.Color.Black
        Me.lblAdr4.Location = New System.Drawing.Point(523, 1)
        Me.lblAdr4.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblAdr4.Name = "lblAdr4"
        Me.lblAdr4.Size = New System.Drawing.Size(287, 19)
        Me.lblAdr4.TabIndex = 30
        Me.lblAdr4.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.lblAdr4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblAdr4.UseMnemonic = False
        '
        'lblAdr3
        '
        Me.lblAdr3.BackColor = System.Drawing.Color.White
        Me.lblAdr3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblAdr3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!)
        Me.lblAdr3.ForeColor = System.Drawing.Color.Black
        Me.lblAdr3.Location = New System.Drawing.Point(194, 1)
        Me.lblAdr3.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblAdr3.Name = "lblAdr3"
        Me.lblAdr3.Size = New System.Drawing.Size(328, 19)
        Me.lblAdr3.TabIndex = 31
        Me.lblAdr3.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.lblAdr3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblAdr3.UseMnemonic = False
        '
        'pnlHdLine_4
        '
        Me.pnlHdLine_4.Controls.Add(Me.lblAdr2)
        Me.pnlHdLine_4.Controls.Add(Me.lblAdr1)
        Me.pnlHdLine_4.Controls.Add(Me.lblPostNo)
        Me.pnlHdLine_4.Controls.Add(Me.lblAdr_Title)
        Me.pnlHdLine_4.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_4.Location = New System.Drawing.Point(0, 63)
        Me.pnlHdLine_4.Name = "pnlHdLine_4"
        Me.pnlHdLine_4.Size = New System.Drawing.Size(1146, C_HD_PANEL_HEIGHT)
        Me.pnlHdLine_4.TabIndex = 3
        '
        'lblAdr2
        '
        Me.lblAdr2.BackColor = System.Drawing.Color.White
        Me.lblAdr2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblAdr2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblAdr2.ForeColor = System.Drawing.Color.Black
        Me.lblAdr2.Location = New System.Drawing.Point(523, 1)
        Me.lblAdr2.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblAdr2.Name = "lblAdr2"
        Me.lblAdr2.Size = New System.Drawing.Size(287, 19)
        Me.lblAdr2.TabIndex = 17
        Me.lblAdr2.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.lblAdr2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblAdr2.UseMnemonic = False
        '
        'lblAdr1
        '
        Me.lblAdr1.BackColor = System.Drawing.Color.White
        Me.lblAdr1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblAdr1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblAdr1.ForeColor = System.Drawing.Color.Black
        Me.lblAdr1.Location = New System.Drawing.Point(194, 1)
        Me.lblAdr1.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblAdr1.Name = "lblAdr1"
        Me.lblAdr1.Size = New System.Drawing.Size(326, 19)
        Me.lblAdr1.TabIndex = 16
        Me.lblAdr1.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.lblAdr1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblAdr1.UseMnemonic = False
        '
        'lblPostNo
        '
        Me.lblPostNo.BackColor = System.Drawing.Color.White
        Me.lblPostNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPostNo.ForeColor = System.Drawing.Color.Black
        Me.lblPostNo.Location = New System.Drawing.Point(91, 1)
        Me.lblPostNo.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblPostNo.Name = "lblPostNo"
        Me.lblPostNo.Size = New System.Drawing.Size(101, 19)
        Me.lblPostNo.TabIndex = 15
        Me.lblPostNo.Text = "XXXXQXXX"
        Me.lblPostNo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblPostNo.UseMnemonic = False
        '
        'lblAdr_Title
        '
        Me.lblAdr_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblAdr_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblAdr_Title.ForeColor = System.Drawing.Color.Black
        Me.lblAdr_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblAdr_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblAdr_Title.Name = "lblAdr_Title"
        Me.lblAdr_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblAdr_Title.TabIndex = 0
        Me.lblAdr_Title.Text = "住所"
        Me.lblAdr_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblAdr_Title.UseMnemonic = False
        '
        'pnlHdLine_3
        '
        Me.pnlHdLine_3.Controls.Add(Me.lblFaxNo)
        Me.pnlHdLine_3.Controls.Add(Me.lblChokusoNm2)
        Me.pnlHdLine_3.Controls.Add(Me.lblTelNo)
        Me.pnlHdLine_3.Controls.Add(Me.lblChokusoNm1)
        Me.pnlHdLine_3.Controls.Add(Me.lblChokusoCd)
        Me.pnlHdLine_3.Controls.Add(Me.lblChokuso_Title)
        Me.pnlHdLine_3.Controls.Add(Me.lblTelFaxNo_Title)
        Me.pnlHdLine_3.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_3.Location = New System.Drawing.Point(0, 42)
        Me.pnlHdLine_3.Name = "pnlHdLine_3"
        Me.pnlHdLine_3.Size = New System.Drawing.Size(1146, C_HD_PANEL_HEIGHT)
        Me.pnlHdLine_3.TabIndex = 2
        '
        'lblFaxNo
        '
        Me.lblFaxNo.BackColor = System.Drawing.Color.White
        Me.lblFaxNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblFaxNo.ForeColor = System.Drawing.Color.Black
        Me.lblFaxNo.Location = New System.Drawing.Point(1021, 1)
        Me.lblFaxNo.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblFaxNo.Name = "lblFaxNo"
        Me.lblFaxNo.Size = New System.Drawing.Size(115, 19)
        Me.lblFaxNo.TabIndex = 30
        Me.lblFaxNo.Text = "XXXXQXXXXQXXXXQ"
        Me.lblFaxNo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblFaxNo.UseMnemonic = False
        '
        'lblChokusoNm2
        '
        Me.lblChokusoNm2.BackColor = System.Drawing.Color.White
        Me.lblChokusoNm2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblChokusoNm2.ForeColor = System.Drawing.Color.Black
        Me.lblChokusoNm2.Location = New System.Drawing.Point(523, 1)
        Me.lblChokusoNm2.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblChokusoNm2.Name = "lblChokusoNm2"
        Me.lblChokusoNm2.Size = New System.Drawing.Size(287, 19)
        Me.lblChokusoNm2.TabIndex = 17
        Me.lblChokusoNm2.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.lblChokusoNm2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblChokusoNm2.UseMnemonic = False
        '
        'lblTelNo
        '
        Me.lblTelNo.BackColor = System.Drawing.Color.White
        Me.lblTelNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTelNo.ForeColor = System.Drawing.Color.Black
        Me.lblTelNo.Location = New System.Drawing.Point(905, 1)
        Me.lblTelNo.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTelNo.Name = "lblTelNo"
        Me.lblTelNo.Size = New System.Drawing.Size(115, 19)
        Me.lblTelNo.TabIndex = 18
        Me.lblTelNo.Text = "XXXXQXXXXQXXXXQ"
        Me.lblTelNo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblTelNo.UseMnemonic = False
        '
        'lblChokusoNm1
        '
        Me.lblChokusoNm1.BackColor = System.Drawing.Color.White
        Me.lblChokusoNm1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblChokusoNm1.ForeColor = System.Drawing.Color.Black
        Me.lblChokusoNm1.Location = New System.Drawing.Point(194, 1)
        Me.lblChokusoNm1.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblChokusoNm1.Name = "lblChokusoNm1"
        Me.lblChokusoNm1.Size = New System.Drawing.Size(326, 19)
        Me.lblChokusoNm1.TabIndex = 16
        Me.lblChokusoNm1.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.lblChokusoNm1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblChokusoNm1.UseMnemonic = False
        '
        'lblChokusoCd
        '
        Me.lblChokusoCd.BackColor = System.Drawing.Color.White
        Me.lblChokusoCd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblChokusoCd.ForeColor = System.Drawing.Color.Black
        Me.lblChokusoCd.Location = New System.Drawing.Point(91, 1)
        Me.lblChokusoCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblChokusoCd.Name = "lblChokusoCd"
        Me.lblChokusoCd.Size = New System.Drawing.Size(101, 19)
        Me.lblChokusoCd.TabIndex = 15
        Me.lblChokusoCd.Text = "XXXXQXXXXQXXXX"
        Me.lblChokusoCd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblChokusoCd.UseMnemonic = False
        '
        'lblChokuso_Title
        '
        Me.lblChokuso_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblChokuso_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblChokuso_Title.ForeColor = System.Drawing.Color.Black
        Me.lblChokuso_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblChokuso_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblChokuso_Title.Name = "lblChokuso_Title"
        Me.lblChokuso_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblChokuso_Title.TabIndex = 0
        Me.lblChokuso_Title.Text = "直送先"
        Me.lblChokuso_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblChokuso_Title.UseMnemonic = False
        '
        'lblTelFaxNo_Title
        '
        Me.lblTelFaxNo_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTelFaxNo_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTelFaxNo_Title.ForeColor = System.Drawing.Color.Black
        Me.lblTelFaxNo_Title.Location = New System.Drawing.Point(813, 1)
        Me.lblTelFaxNo_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTelFaxNo_Title.Name = "lblTelFaxNo_Title"
        Me.lblTelFaxNo_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblTelFaxNo_Title.TabIndex = 4
        Me.lblTelFaxNo_Title.Text = "TEL FAX"
        Me.lblTelFaxNo_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblTelFaxNo_Title.UseMnemonic = False
        '
        'pnlHdLine_2
        '
        Me.pnlHdLine_2.Controls.Add(Me.lblSirDenType)
        Me.pnlHdLine_2.Controls.Add(Me.lblDenpyoSyu)
        Me.pnlHdLine_2.Controls.Add(Me.lblGotantou)
        Me.pnlHdLine_2.Controls.Add(Me.lblTanCd)
        Me.pnlHdLine_2.Controls.Add(Me.lblGotantou_Sama)
        Me.pnlHdLine_2.Controls.Add(Me.lblJigyouRm)
        Me.pnlHdLine_2.Controls.Add(Me.lblGotantou_Title)
        Me.pnlHdLine_2.Controls.Add(Me.lblJigyou_Title)
        Me.pnlHdLine_2.Controls.Add(Me.lblTanRm)
        Me.pnlHdLine_2.Controls.Add(Me.lblTanto_Title)
        Me.pnlHdLine_2.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_2.Location = New System.Drawing.Point(0, C_HD_PANEL_HEIGHT)
        Me.pnlHdLine_2.Name = "pnlHdLine_2"
        Me.pnlHdLine_2.Size = New System.Drawing.Size(1146, C_HD_PANEL_HEIGHT)
        Me.pnlHdLine_2.TabIndex = 1
        '
        'lblDenpyoSyu
        '
        Me.lblDenpyoSyu.AutoEllipsis = True
        Me.lblDenpyoSyu.AutoSize = True
        Me.lblDenpyoSyu.ForeColor = System.Drawing.Color.Blue
        Me.lblDenpyoSyu.Location = New System.Drawing.Point(1012, 3)
        Me.lblDenpyoSyu.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblDenpyoSyu.MaximumSize = New System.Drawing.Size(430, 17)
        Me.lblDenpyoSyu.Name = "lblDenpyoSyu"
        Me.lblDenpyoSyu.Size = New System.Drawing.Size(77, 13)
        Me.lblDenpyoSyu.TabIndex = 28
        Me.lblDenpyoSyu.Text = "インポート"
        Me.lblDenpyoSyu.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblGotantou
        '
        Me.lblGotantou.BackColor = System.Drawing.Color.White
        Me.lblGotantou.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblGotantou.ForeColor = System.Drawing.Color.Black
        Me.lblGotantou.Location = New System.Drawing.Point(613, 1)
        Me.lblGotantou.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblGotantou.Name = "lblGotantou"
        Me.lblGotantou.Size = New System.Drawing.Size(200, 19)
        Me.lblGotantou.TabIndex = 27
        Me.lblGotantou.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.lblGotantou.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblGotantou.UseMnemonic = False
        '
        'lblTanCd
        '
        Me.lblTanCd.BackColor = System.Drawing.Color.White
        Me.lblTanCd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTanCd.ForeColor = System.Drawing.Color.Black
        Me.lblTanCd.Location = New System.Drawing.Point(91, 1)
        Me.lblTanCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTanCd.Name = "lblTanCd"
        Me.lblTanCd.Size = New System.Drawing.Size(66, 19)
        Me.lblTanCd.TabIndex = 14
        Me.lblTanCd.Text = "XXXX"
        Me.lblTanCd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblTanCd.UseMnemonic = False
        '
        'lblGotantou_Sama
        '
        Me.lblGotantou_Sama.BackColor = System.Drawing.Color.Transparent
        Me.lblGotantou_Sama.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblGotantou_Sama.ForeColor = System.Drawing.Color.Black
        Me.lblGotantou_Sama.Location = New System.Drawing.Point(815, 1)
        Me.lblGotantou_Sama.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblGotantou_Sama.Name = "lblGotantou_Sama"
        Me.lblGotantou_Sama.Size = New System.Drawing.Size(20, 19)
        Me.lblGotantou_Sama.TabIndex = 26
        Me.lblGotantou_Sama.Text = "様"
        Me.lblGotantou_Sama.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblGotantou_Sama.UseMnemonic = False
        '
        'lblJigyouRm
        '
        Me.lblJigyouRm.AutoSize = True
        Me.lblJigyouRm.ForeColor = System.Drawing.Color.Black
        Me.lblJigyouRm.Location = New System.Drawing.Point(375, 4)
        Me.lblJigyouRm.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblJigyouRm.Name = "lblJigyouRm"
        Me.lblJigyouRm.Size = New System.Drawing.Size(77, 13)
        Me.lblJigyouRm.TabIndex = 4
        Me.lblJigyouRm.Text = "ＫＫＫＫＱ"
        Me.lblJigyouRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblJigyouRm.UseMnemonic = False
        '
        'lblGotantou_Title
        '
        Me.lblGotantou_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblGotantou_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblGotantou_Title.ForeColor = System.Drawing.Color.Black
        Me.lblGotantou_Title.Location = New System.Drawing.Point(523, 1)
        Me.lblGotantou_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblGotantou_Title.Name = "lblGotantou_Title"
        Me.lblGotantou_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblGotantou_Title.TabIndex = 25
        Me.lblGotantou_Title.Text = "先方担当者"
        Me.lblGotantou_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblGotantou_Title.UseMnemonic = False
        '
        'lblJigyou_Title
        '
        Me.lblJigyou_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblJigyou_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblJigyou_Title.ForeColor = System.Drawing.Color.Black
        Me.lblJigyou_Title.Location = New System.Drawing.Point(278, 1)
        Me.lblJigyou_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblJigyou_Title.Name = "lblJigyou_Title"
        Me.lblJigyou_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblJigyou_Title.TabIndex = 3
        Me.lblJigyou_Title.Text = "事業所"
        Me.lblJigyou_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblJigyou_Title.UseMnemonic = False
        '
        'lblTanRm
        '
        Me.lblTanRm.AutoSize = True
        Me.lblTanRm.ForeColor = System.Drawing.Color.Black
        Me.lblTanRm.Location = New System.Drawing.Point(157, 4)
        Me.lblTanRm.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTanRm.Name = "lblTanRm"
        Me.lblTanRm.Size = New System.Drawing.Size(77, 13)
        Me.lblTanRm.TabIndex = 2
        Me.lblTanRm.Text = "ＫＫＫＫＱ"
        Me.lblTanRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblTanRm.UseMnemonic = False
        '
        'lblTanto_Title
        '
        Me.lblTanto_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTanto_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTanto_Title.ForeColor = System.Drawing.Color.Black
        Me.lblTanto_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblTanto_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTanto_Title.Name = "lblTanto_Title"
        Me.lblTanto_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblTanto_Title.TabIndex = 0
        Me.lblTanto_Title.Text = "担当者"
        Me.lblTanto_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblTanto_Title.UseMnemonic = False
        '
        'pnlHdLine_1
        '
        Me.pnlHdLine_1.Controls.Add(Me.chkKeijoFl)
        Me.pnlHdLine_1.Controls.Add(Me.lblTikuCd)
        Me.pnlHdLine_1.Controls.Add(Me.lblGenkakeFl_Title)
        Me.pnlHdLine_1.Controls.Add(Me.lblSimeYmd)
        Me.pnlHdLine_1.Controls.Add(Me.pnlGenkakeFl)
        Me.pnlHdLine_1.Controls.Add(Me.lblDenYmd)
        Me.pnlHdLine_1.Controls.Add(Me.lblTikuNm)
        Me.pnlHdLine_1.Controls.Add(Me.lblTiku_Title)
        Me.pnlHdLine_1.Controls.Add(Me.lblSimeYmd_Title)
        Me.pnlHdLine_1.Controls.Add(Me.lblJyuYmd_Title)
        Me.pnlHdLine_1.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_1.Location = New System.Drawing.Point(0, 0)
        Me.pnlHdLine_1.Name = "pnlHdLine_1"
        Me.pnlHdLine_1.Size = New System.Drawing.Size(1146, C_HD_PANEL_HEIGHT)
        Me.pnlHdLine_1.TabIndex = 0
        '
        'chkKeijoFl
        '
        Me.chkKeijoFl.Enabled = False
        Me.chkKeijoFl.Location = New System.Drawing.Point(222, 3)
        Me.chkKeijoFl.Name = "chkKeijoFl"
        Me.chkKeijoFl.Size = New System.Drawing.Size(55, 17)
        Me.chkKeijoFl.TabIndex = 15
        Me.chkKeijoFl.Text = "計上"
        Me.chkKeijoFl.UseMnemonic = False
        Me.chkKeijoFl.UseVisualStyleBackColor = True
        '
        'lblTikuCd
        '
        Me.lblTikuCd.BackColor = System.Drawing.Color.White
        Me.lblTikuCd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTikuCd.ForeColor = System.Drawing.Color.Black
        Me.lblTikuCd.Location = New System.Drawing.Point(613, 1)
        Me.lblTikuCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTikuCd.Name = "lblTikuCd"
        Me.lblTikuCd.Size = New System.Drawing.Size(75, 19)
        Me.lblTikuCd.TabIndex = 16
        Me.lblTikuCd.Text = "XXXX"
        Me.lblTikuCd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblTikuCd.UseMnemonic = False
        '
        'lblGenkakeFl_Title
        '
        Me.lblGenkakeFl_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblGenkakeFl_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblGenkakeFl_Title.ForeColor = System.Drawing.Color.Black
        Me.lblGenkakeFl_Title.Location = New System.Drawing.Point(813, 1)
        Me.lblGenkakeFl_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblGenkakeFl_Title.Name = "lblGenkakeFl_Title"
        Me.lblGenkakeFl_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblGenkakeFl_Title.TabIndex = 22
        Me.lblGenkakeFl_Title.Text = "現掛区分"
        Me.lblGenkakeFl_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblGenkakeFl_Title.UseMnemonic = False
        Me.lblGenkakeFl_Title.Visible = False
        '
        'lblSimeYmd
        '
        Me.lblSimeYmd.BackColor = System.Drawing.Color.White
        Me.lblSimeYmd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSimeYmd.ForeColor = System.Drawing.Color.Black
        Me.lblSimeYmd.Location = New System.Drawing.Point(369, 1)
        Me.lblSimeYmd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSimeYmd.Name = "lblSimeYmd"
        Me.lblSimeYmd.Size = New System.Drawing.Size(120, 19)
        Me.lblSimeYmd.TabIndex = 14
        Me.lblSimeYmd.Text = "YYYY/MM/DD(Ｋ)"
        Me.lblSimeYmd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblSimeYmd.UseMnemonic = False
        '
        'pnlGenkakeFl
        '
        Me.pnlGenkakeFl.BackColor = System.Drawing.Color.Transparent
        Me.pnlGenkakeFl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlGenkakeFl.Controls.Add(Me.radGenkakeFl_Mae)
        Me.pnlGenkakeFl.Controls.Add(Me.radGenkakeFl_Cash)
        Me.pnlGenkakeFl.Controls.Add(Me.radGenkakeFl_Kake)
        Me.pnlGenkakeFl.Enabled = False
        Me.pnlGenkakeFl.Location = New System.Drawing.Point(905, 1)
        Me.pnlGenkakeFl.Name = "pnlGenkakeFl"
        Me.pnlGenkakeFl.Size = New System.Drawing.Size(170, 19)
        Me.pnlGenkakeFl.TabIndex = 23
        Me.pnlGenkakeFl.Visible = False
        '
        'radGenkakeFl_Mae
        '
        Me.radGenkakeFl_Mae.AutoSize = True
        Me.radGenkakeFl_Mae.Location = New System.Drawing.Point(110, 0)
        Me.radGenkakeFl_Mae.Name = "radGenkakeFl_Mae"
        Me.radGenkakeFl_Mae.Size = New System.Drawing.Size(53, 17)
        Me.radGenkakeFl_Mae.TabIndex = 2
        Me.radGenkakeFl_Mae.Text = "前払"
        Me.radGenkakeFl_Mae.UseMnemonic = False
        Me.radGenkakeFl_Mae.UseVisualStyleBackColor = True
        '
        'radGenkakeFl_Cash
        '
        Me.radGenkakeFl_Cash.AutoSize = True
        Me.radGenkakeFl_Cash.Location = New System.Drawing.Point(50, 0)
        Me.radGenkakeFl_Cash.Name = "radGenkakeFl_Cash"
        Me.radGenkakeFl_Cash.Size = New System.Drawing.Size(53, 17)
        Me.radGenkakeFl_Cash.TabIndex = 1
        Me.radGenkakeFl_Cash.Text = "現金"
        Me.radGenkakeFl_Cash.UseMnemonic = False
        Me.radGenkakeFl_Cash.UseVisualStyleBackColor = True
        '
        'radGenkakeFl_Kake
        '
        Me.radGenkakeFl_Kake.AutoSize = True
        Me.radGenkakeFl_Kake.Checked = True
        Me.radGenkakeFl_Kake.Location = New System.Drawing.Point(4, 0)
        Me.radGenkakeFl_Kake.Name = "radGenkakeFl_Kake"
        Me.radGenkakeFl_Kake.Size = New System.Drawing.Size(39, 17)
        Me.radGenkakeFl_Kake.TabIndex = 0
        Me.radGenkakeFl_Kake.TabStop = True
        Me.radGenkakeFl_Kake.Text = "掛"
        Me.radGenkakeFl_Kake.UseMnemonic = False
        Me.radGenkakeFl_Kake.UseVisualStyleBackColor = True
        '
        'lblDenYmd
        '
        Me.lblDenYmd.BackColor = System.Drawing.Color.White
        Me.lblDenYmd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDenYmd.ForeColor = System.Drawing.Color.Black
        Me.lblDenYmd.Location = New System.Drawing.Point(91, 1)
        Me.lblDenYmd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblDenYmd.Name = "lblDenYmd"
        Me.lblDenYmd.Size = New System.Drawing.Size(120, 19)
        Me.lblDenYmd.TabIndex = 13
        Me.lblDenYmd.Text = "YYYY/MM/DD"
        Me.lblDenYmd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblDenYmd.UseMnemonic = False
        '
        'lblTikuNm
        '
        Me.lblTikuNm.AutoSize = True
        Me.lblTikuNm.ForeColor = System.Drawing.Color.Black
        Me.lblTikuNm.Location = New System.Drawing.Point(695, 4)
        Me.lblTikuNm.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTikuNm.Name = "lblTikuNm"
        Me.lblTikuNm.Size = New System.Drawing.Size(77, 13)
        Me.lblTikuNm.TabIndex = 2
        Me.lblTikuNm.Text = "ＫＫＫＫＱ"
        Me.lblTikuNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblTikuNm.UseMnemonic = False
        '
        'lblTiku_Title
        '
        Me.lblTiku_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTiku_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTiku_Title.ForeColor = System.Drawing.Color.Black
        Me.lblTiku_Title.Location = New System.Drawing.Point(523, 1)
        Me.lblTiku_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTiku_Title.Name = "lblTiku_Title"
        Me.lblTiku_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblTiku_Title.TabIndex = 0
        Me.lblTiku_Title.Text = "地区"
        Me.lblTiku_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblTiku_Title.UseMnemonic = False
        '
        'lblSimeYmd_Title
        '
        Me.lblSimeYmd_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblSimeYmd_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSimeYmd_Title.ForeColor = System.Drawing.Color.Black
        Me.lblSimeYmd_Title.Location = New System.Drawing.Point(278, 1)
        Me.lblSimeYmd_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSimeYmd_Title.Name = "lblSimeYmd_Title"
        Me.lblSimeYmd_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblSimeYmd_Title.TabIndex = 7
        Me.lblSimeYmd_Title.Text = "支払締日"
        Me.lblSimeYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblSimeYmd_Title.UseMnemonic = False
        '
        'lblJyuYmd_Title
        '
        Me.lblJyuYmd_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblJyuYmd_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblJyuYmd_Title.ForeColor = System.Drawing.Color.Black
        Me.lblJyuYmd_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblJyuYmd_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblJyuYmd_Title.Name = "lblJyuYmd_Title"
        Me.lblJyuYmd_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblJyuYmd_Title.TabIndex = 5
        Me.lblJyuYmd_Title.Text = "仕入日"
        Me.lblJyuYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblJyuYmd_Title.UseMnemonic = False
        '
        'pnlSetumei
        '
        Me.pnlSetumei.BackColor = System.Drawing.Color.Transparent
        Me.pnlSetumei.Controls.Add(Me.lblSetumei)
        Me.pnlSetumei.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlSetumei.Location = New System.Drawing.Point(0, 524)
        Me.pnlSetumei.Name = "pnlSetumei"
        Me.pnlSetumei.Size = New System.Drawing.Size(1171, 27)
        Me.pnlSetumei.TabIndex = 2
        '
        'lblSetumei
        '
        Me.lblSetumei.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblSetumei.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSetumei.Location = New System.Drawing.Point(0, 0)
        Me.lblSetumei.Name = "lblSetumei"
        Me.lblSetumei.Size = New System.Drawing.Size(1171, 27)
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
        Me.grpBd.Location = New System.Drawing.Point(0, 261)
        Me.grpBd.Name = "grpBd"
        Me.grpBd.Size = New System.Drawing.Size(1169, 227)
        Me.grpBd.TabIndex = 3
        Me.grpBd.TabStop = False
        Me.grpBd.Text = "明細情報"
        '
        'pnlBd_Spd
        '
        Me.pnlBd_Spd.Controls.Add(Me.DetailSpread)
        Me.pnlBd_Spd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBd_Spd.Location = New System.Drawing.Point(3, 16)
        Me.pnlBd_Spd.Name = "pnlBd_Spd"
        Me.pnlBd_Spd.Size = New System.Drawing.Size(1163, 168)
        Me.pnlBd_Spd.TabIndex = 0
        '
        'DetailSpread
        '
        Me.DetailSpread.AccessibleDescription = "DetailSpread, Main, Row 0, Column 0"
        Me.DetailSpread.AllowUserZoom = False
        Me.DetailSpread.AutoClipboard = False
        Me.DetailSpread.BackColor = System.Drawing.Color.LightSkyBlue
        Me.DetailSpread.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DetailSpread.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DetailSpread.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.DetailSpread.Location = New System.Drawing.Point(0, 0)
        Me.DetailSpread.Name = "DetailSpread"
        Me.DetailSpread.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DetailSpread.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None
        Me.DetailSpread.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spd1_Main})
        Me.DetailSpread.Size = New System.Drawing.Size(1163, 168)
        Me.DetailSpread.TabIndex = 8
        Me.DetailSpread.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.DetailSpread.SetViewportLeftColumn(0, 0, 2)
        Me.DetailSpread.SetViewportTopRow(0, 0, 14)
        Me.DetailSpread.SetActiveViewport(0, 0, -1)
        '
        'spd1_Main
        '
        Me.spd1_Main.Reset()
        Me.spd1_Main.SheetName = "Main"
        Me.spd1_Main.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spd1_Main.ColumnCount = 54
        Me.spd1_Main.ColumnHeader.RowCount = 2
        Me.spd1_Main.RowCount = 48
        Me.spd1_Main.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKMultiLineSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.LightGray, FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spd1_Main.Cells.Get(0, 0).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 0).CellType = TextCellType9
        Me.spd1_Main.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 0).Value = "XXXXXXXXX"
        Me.spd1_Main.Cells.Get(0, 1).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 1).CellType = TextCellType11
        Me.spd1_Main.Cells.Get(0, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 1).Locked = True
        Me.spd1_Main.Cells.Get(0, 1).Value = "ＫＫＫ"
        Me.spd1_Main.Cells.Get(0, 2).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 2).CellType = TextCellType12
        Me.spd1_Main.Cells.Get(0, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 2).Value = "XXXXQXXXXQXXXX"
        Me.spd1_Main.Cells.Get(0, 3).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 3).CellType = TextCellType13
        Me.spd1_Main.Cells.Get(0, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 3).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spd1_Main.Cells.Get(0, 4).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 4).CellType = TextCellType14
        Me.spd1_Main.Cells.Get(0, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 4).Value = "XXXXXXXXXQXXXX"
        Me.spd1_Main.Cells.Get(0, 5).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 5).CellType = TextCellType15
        Me.spd1_Main.Cells.Get(0, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Cells.Get(0, 5).Value = "XXXXXXXXXQXX"
        Me.spd1_Main.Cells.Get(0, 5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 6).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 6).CellType = TextCellType17
        Me.spd1_Main.Cells.Get(0, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 6).Value = "ＫＫＫＫＫ ▼"
        Me.spd1_Main.Cells.Get(0, 7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 7).Value = "X"
        Me.spd1_Main.Cells.Get(0, 7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 8).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 8).CellType = TextCellType18
        Me.spd1_Main.Cells.Get(0, 8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(0, 8).Value = "9,999,999.9999"
        Me.spd1_Main.Cells.Get(0, 9).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 9).CellType = TextCellType19
        Me.spd1_Main.Cells.Get(0, 9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(0, 9).Value = "9,999,999.9999"
        Me.spd1_Main.Cells.Get(0, 10).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 10).CellType = TextCellType39
        Me.spd1_Main.Cells.Get(0, 10).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 10).Value = "ＫＫ"
        Me.spd1_Main.Cells.Get(0, 11).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        NumberCellType6.DecimalPlaces = 0
        NumberCellType6.MaximumValue = 99999999999.99R
        NumberCellType6.MinimumValue = -99999999999.99R
        NumberCellType6.ShowSeparator = True
        Me.spd1_Main.Cells.Get(0, 11).CellType = NumberCellType6
        Me.spd1_Main.Cells.Get(0, 11).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(0, 11).Value = 99999999999.0R
        Me.spd1_Main.Cells.Get(0, 12).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 12).CellType = TextCellType41
        Me.spd1_Main.Cells.Get(0, 12).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(0, 12).Value = "9,999,999.9999"
        Me.spd1_Main.Cells.Get(0, 13).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        NumberCellType7.DecimalPlaces = 0
        NumberCellType7.MaximumValue = 99999999999.99R
        NumberCellType7.MinimumValue = -99999999999.99R
        NumberCellType7.ShowSeparator = True
        Me.spd1_Main.Cells.Get(0, 13).CellType = NumberCellType7
        Me.spd1_Main.Cells.Get(0, 13).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(0, 13).Value = 99999999999.0R
        Me.spd1_Main.Cells.Get(0, 14).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 14).CellType = TextCellType44
        Me.spd1_Main.Cells.Get(0, 14).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 14).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spd1_Main.Cells.Get(0, 15).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 15).CellType = TextCellType45
        Me.spd1_Main.Cells.Get(0, 15).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 15).Value = "XXXXQXXXX"
        Me.spd1_Main.Cells.Get(0, 16).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 16).CellType = TextCellType46
        Me.spd1_Main.Cells.Get(0, 16).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 16).Value = "ＫＫ"
        Me.spd1_Main.Cells.Get(0, 17).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        NumberCellType8.DecimalPlaces = 0
        NumberCellType8.MaximumValue = 99999999999.99R
        NumberCellType8.MinimumValue = -99999999999.99R
        NumberCellType8.ShowSeparator = True
        Me.spd1_Main.Cells.Get(0, 17).CellType = NumberCellType8
        Me.spd1_Main.Cells.Get(0, 17).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(0, 17).Value = 99999999999.0R
        Me.spd1_Main.Cells.Get(1, 1).BackColor = System.Drawing.Color.White
        Me.spd1_Main.Cells.Get(1, 1).CellType = TextCellType47
        Me.spd1_Main.Cells.Get(1, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Cells.Get(1, 1).Locked = True
        Me.spd1_Main.Cells.Get(1, 2).BackColor = System.Drawing.Color.White
        Me.spd1_Main.Cells.Get(1, 2).CellType = TextCellType48
        Me.spd1_Main.Cells.Get(1, 2).ColumnSpan = 2
        Me.spd1_Main.Cells.Get(1, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(1, 2).Value = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.spd1_Main.Cells.Get(1, 3).BackColor = System.Drawing.Color.White
        Me.spd1_Main.Cells.Get(1, 4).BackColor = System.Drawing.Color.White
        Me.spd1_Main.Cells.Get(1, 4).CellType = TextCellType49
        Me.spd1_Main.Cells.Get(1, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Cells.Get(1, 4).Locked = True
        Me.spd1_Main.Cells.Get(1, 4).Value = "ＫＫＫＫＫ"
        Me.spd1_Main.Cells.Get(1, 5).BackColor = System.Drawing.Color.White
        Me.spd1_Main.Cells.Get(1, 5).CellType = TextCellType50
        Me.spd1_Main.Cells.Get(1, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(1, 5).Value = "9999999999"
        Me.spd1_Main.Cells.Get(1, 5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(1, 6).CellType = TextCellType51
        Me.spd1_Main.Cells.Get(1, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Cells.Get(1, 6).Value = "YYYY/MM/DD"
        Me.spd1_Main.Cells.Get(1, 7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Cells.Get(1, 7).Value = "X"
        Me.spd1_Main.Cells.Get(1, 7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(1, 8).CellType = TextCellType53
        Me.spd1_Main.Cells.Get(1, 8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(1, 8).Value = "9,999,999.9999"
        Me.spd1_Main.Cells.Get(1, 9).BackColor = System.Drawing.Color.White
        Me.spd1_Main.Cells.Get(1, 9).CellType = TextCellType54
        Me.spd1_Main.Cells.Get(1, 9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(1, 9).Value = "9,999,999.9999"
        Me.spd1_Main.Cells.Get(1, 10).BackColor = System.Drawing.Color.White
        Me.spd1_Main.Cells.Get(1, 10).CellType = TextCellType55
        Me.spd1_Main.Cells.Get(1, 10).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(1, 10).Value = "ＫＫ"
        Me.spd1_Main.Cells.Get(1, 11).BackColor = System.Drawing.Color.White
        NumberCellType9.DecimalPlaces = 0
        NumberCellType9.MaximumValue = 99999999999.99R
        NumberCellType9.MinimumValue = -99999999999.99R
        NumberCellType9.ShowSeparator = True
        Me.spd1_Main.Cells.Get(1, 11).CellType = NumberCellType9
        Me.spd1_Main.Cells.Get(1, 11).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(1, 11).Value = 99999999999.0R
        Me.spd1_Main.Cells.Get(1, 12).BackColor = System.Drawing.Color.White
        Me.spd1_Main.Cells.Get(1, 12).CellType = TextCellType56
        Me.spd1_Main.Cells.Get(1, 12).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(1, 12).Value = "9,999,999.9999"
        Me.spd1_Main.Cells.Get(1, 13).BackColor = System.Drawing.Color.White
        NumberCellType10.DecimalPlaces = 0
        NumberCellType10.MaximumValue = 99999999999.99R
        NumberCellType10.MinimumValue = -99999999999.99R
        NumberCellType10.ShowSeparator = True
        Me.spd1_Main.Cells.Get(1, 13).CellType = NumberCellType10
        Me.spd1_Main.Cells.Get(1, 13).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(1, 13).Value = 99999999999.0R
        Me.spd1_Main.Cells.Get(1, 14).BackColor = System.Drawing.Color.White
        Me.spd1_Main.Cells.Get(1, 14).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spd1_Main.Cells.Get(1, 16).BackColor = System.Drawing.Color.White
        Me.spd1_Main.Cells.Get(1, 16).CellType = TextCellType57
        Me.spd1_Main.Cells.Get(1, 16).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(1, 17).BackColor = System.Drawing.Color.White
        NumberCellType11.DecimalPlaces = 0
        NumberCellType11.MaximumValue = 99999999999.99R
        NumberCellType11.MinimumValue = -99999999999.99R
        NumberCellType11.ShowSeparator = True
        Me.spd1_Main.Cells.Get(1, 17).CellType = NumberCellType11
        Me.spd1_Main.Cells.Get(1, 17).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(1, 17).Value = 99999999999.0R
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
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).Value = "発注No"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).Value = "伝区"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 2).BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 2).Value = "商品コード"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 3).Value = "型番・規格"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 4).Value = "倉庫ｺｰﾄﾞ"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 5).Value = "LOTNo"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 8).Value = "入数"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 8).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 9).Value = "仕入重量"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 9).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 10).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 10).Value = "重単"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 10).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 11).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 11).Value = "外貨単価"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 11).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 12).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 12).Value = "配賦後単価"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 12).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 13).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 13).Value = " "
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 13).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 14).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 14).Value = "備考１"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 14).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 15).Value = "受注No"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 16).Value = "ﾏｰｸ"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 17).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 17).Value = "配賦後金額"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 17).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 18).RowSpan = 2
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 18).Value = "輸出入経費区分"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 0).BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 0).Value = "発注行No"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 1).Value = " "
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 2).ColumnSpan = 2
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 2).Value = "品名"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 4).BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 4).Value = "倉庫略名"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 5).Value = "LOT連番"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 6).BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 6).Value = "賞味期限"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 7).Value = "原"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 8).Value = "ケース"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 8).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 9).Value = "仕入数量"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 9).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 10).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 10).Value = "単位"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 10).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 11).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 11).Value = "外貨金額"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 11).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 12).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 12).Value = "仕入単価"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 12).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 13).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 13).Value = "仕入金額"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 13).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 14).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 14).Value = "備考２"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 14).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 15).Value = "受注行No"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 16).Value = "税区分"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 17).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 17).Value = "配賦金額"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 17).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.ColumnHeader.DefaultStyle.Locked = False
        Me.spd1_Main.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Main.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.ColumnHeader.Rows.Get(0).Height = 21.0!
        Me.spd1_Main.ColumnHeader.Rows.Get(1).Height = 21.0!
        Me.spd1_Main.Columns.Get(0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(0).Label = "発注行No"
        Me.spd1_Main.Columns.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(0).Width = 70.0!
        Me.spd1_Main.Columns.Get(1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Columns.Get(1).Label = " "
        Me.spd1_Main.Columns.Get(1).Locked = False
        Me.spd1_Main.Columns.Get(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(1).Width = 50.0!
        Me.spd1_Main.Columns.Get(2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Columns.Get(2).Label = "品名"
        Me.spd1_Main.Columns.Get(2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(2).Width = 140.0!
        Me.spd1_Main.Columns.Get(3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(3).Width = 150.0!
        Me.spd1_Main.Columns.Get(4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(4).Label = "倉庫略名"
        Me.spd1_Main.Columns.Get(4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(4).Width = 85.0!
        Me.spd1_Main.Columns.Get(5).Label = "LOT連番"
        Me.spd1_Main.Columns.Get(5).Width = 90.0!
        Me.spd1_Main.Columns.Get(6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(6).Label = "賞味期限"
        Me.spd1_Main.Columns.Get(6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(6).Width = 80.0!
        Me.spd1_Main.Columns.Get(7).Label = "原"
        Me.spd1_Main.Columns.Get(7).Width = 28.0!
        Me.spd1_Main.Columns.Get(8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(8).Label = "ケース"
        Me.spd1_Main.Columns.Get(8).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(9).Label = "仕入数量"
        Me.spd1_Main.Columns.Get(9).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(9).Width = 100.0!
        Me.spd1_Main.Columns.Get(10).Label = "単位"
        Me.spd1_Main.Columns.Get(10).Width = 45.0!
        Me.spd1_Main.Columns.Get(11).Label = "外貨金額"
        Me.spd1_Main.Columns.Get(11).Width = 100.0!
        Me.spd1_Main.Columns.Get(12).Label = "仕入単価"
        Me.spd1_Main.Columns.Get(12).Width = 110.0!
        Me.spd1_Main.Columns.Get(13).Label = "仕入金額"
        Me.spd1_Main.Columns.Get(13).Width = 100.0!
        Me.spd1_Main.Columns.Get(14).Label = "備考２"
        Me.spd1_Main.Columns.Get(14).Width = 150.0!
        Me.spd1_Main.Columns.Get(15).Label = "受注行No"
        Me.spd1_Main.Columns.Get(15).Width = 70.0!
        Me.spd1_Main.Columns.Get(16).Label = "税区分"
        Me.spd1_Main.Columns.Get(16).Width = 50.0!
        Me.spd1_Main.Columns.Get(17).Label = "配賦金額"
        Me.spd1_Main.Columns.Get(17).Width = 100.0!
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
        Me.pnlBd_Total.Controls.Add(Me.lblZeiSum)
        Me.pnlBd_Total.Controls.Add(Me.lblGokeiGaika)
        Me.pnlBd_Total.Controls.Add(Me.lblGokeiKin)
        Me.pnlBd_Total.Controls.Add(Me.lblGokeiGaika_Title)
        Me.pnlBd_Total.Controls.Add(Me.lblGokeiKin_Title)
        Me.pnlBd_Total.Controls.Add(Me.lblZeiSum_Title)
        Me.pnlBd_Total.Controls.Add(Me.lblInpKinSum)
        Me.pnlBd_Total.Controls.Add(Me.lblInpKinSum_Title)
        Me.pnlBd_Total.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBd_Total.Location = New System.Drawing.Point(3, 184)
        Me.pnlBd_Total.Name = "pnlBd_Total"
        Me.pnlBd_Total.Size = New System.Drawing.Size(1163, 40)
        Me.pnlBd_Total.TabIndex = 1
        '
        'lblZeiSum
        '
        Me.lblZeiSum.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblZeiSum.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblZeiSum.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblZeiSum.ForeColor = System.Drawing.Color.Black
        Me.lblZeiSum.Location = New System.Drawing.Point(508, 20)
        Me.lblZeiSum.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblZeiSum.Name = "lblZeiSum"
        Me.lblZeiSum.Size = New System.Drawing.Size(110, 19)
        Me.lblZeiSum.TabIndex = 16
        Me.lblZeiSum.Text = "99,999,999"
        Me.lblZeiSum.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblZeiSum.UseMnemonic = False
        '
        'lblGokeiGaika
        '
        Me.lblGokeiGaika.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblGokeiGaika.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblGokeiGaika.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblGokeiGaika.ForeColor = System.Drawing.Color.Black
        Me.lblGokeiGaika.Location = New System.Drawing.Point(775, 20)
        Me.lblGokeiGaika.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblGokeiGaika.Name = "lblGokeiGaika"
        Me.lblGokeiGaika.Size = New System.Drawing.Size(110, 19)
        Me.lblGokeiGaika.TabIndex = 15
        Me.lblGokeiGaika.Text = "999,999,999"
        Me.lblGokeiGaika.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblGokeiGaika.UseMnemonic = False
        '
        'lblGokeiKin
        '
        Me.lblGokeiKin.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblGokeiKin.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblGokeiKin.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblGokeiKin.ForeColor = System.Drawing.Color.Black
        Me.lblGokeiKin.Location = New System.Drawing.Point(619, 20)
        Me.lblGokeiKin.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblGokeiKin.Name = "lblGokeiKin"
        Me.lblGokeiKin.Size = New System.Drawing.Size(110, 19)
        Me.lblGokeiKin.TabIndex = 15
        Me.lblGokeiKin.Text = "999,999,999"
        Me.lblGokeiKin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblGokeiKin.UseMnemonic = False
        '
        'lblGokeiGaika_Title
        '
        Me.lblGokeiGaika_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblGokeiGaika_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblGokeiGaika_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblGokeiGaika_Title.ForeColor = System.Drawing.Color.Black
        Me.lblGokeiGaika_Title.Location = New System.Drawing.Point(775, 1)
        Me.lblGokeiGaika_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblGokeiGaika_Title.Name = "lblGokeiGaika_Title"
        Me.lblGokeiGaika_Title.Size = New System.Drawing.Size(110, 19)
        Me.lblGokeiGaika_Title.TabIndex = 14
        Me.lblGokeiGaika_Title.Text = "外貨合計額"
        Me.lblGokeiGaika_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblGokeiGaika_Title.UseMnemonic = False
        '
        'lblGokeiKin_Title
        '
        Me.lblGokeiKin_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblGokeiKin_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblGokeiKin_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblGokeiKin_Title.ForeColor = System.Drawing.Color.Black
        Me.lblGokeiKin_Title.Location = New System.Drawing.Point(619, 1)
        Me.lblGokeiKin_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblGokeiKin_Title.Name = "lblGokeiKin_Title"
        Me.lblGokeiKin_Title.Size = New System.Drawing.Size(110, 19)
        Me.lblGokeiKin_Title.TabIndex = 14
        Me.lblGokeiKin_Title.Text = "合計金額"
        Me.lblGokeiKin_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblGokeiKin_Title.UseMnemonic = False
        '
        'lblZeiSum_Title
        '
        Me.lblZeiSum_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblZeiSum_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblZeiSum_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblZeiSum_Title.ForeColor = System.Drawing.Color.Black
        Me.lblZeiSum_Title.Location = New System.Drawing.Point(508, 1)
        Me.lblZeiSum_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblZeiSum_Title.Name = "lblZeiSum_Title"
        Me.lblZeiSum_Title.Size = New System.Drawing.Size(110, 19)
        Me.lblZeiSum_Title.TabIndex = 12
        Me.lblZeiSum_Title.Text = "外税計"
        Me.lblZeiSum_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblZeiSum_Title.UseMnemonic = False
        '
        'lblInpKinSum
        '
        Me.lblInpKinSum.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblInpKinSum.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblInpKinSum.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblInpKinSum.ForeColor = System.Drawing.Color.Black
        Me.lblInpKinSum.Location = New System.Drawing.Point(397, 20)
        Me.lblInpKinSum.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblInpKinSum.Name = "lblInpKinSum"
        Me.lblInpKinSum.Size = New System.Drawing.Size(110, 19)
        Me.lblInpKinSum.TabIndex = 11
        Me.lblInpKinSum.Text = "999,999,999"
        Me.lblInpKinSum.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblInpKinSum.UseMnemonic = False
        '
        'lblInpKinSum_Title
        '
        Me.lblInpKinSum_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblInpKinSum_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblInpKinSum_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblInpKinSum_Title.ForeColor = System.Drawing.Color.Black
        Me.lblInpKinSum_Title.Location = New System.Drawing.Point(397, 1)
        Me.lblInpKinSum_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblInpKinSum_Title.Name = "lblInpKinSum_Title"
        Me.lblInpKinSum_Title.Size = New System.Drawing.Size(110, 19)
        Me.lblInpKinSum_Title.TabIndex = 10
        Me.lblInpKinSum_Title.Text = "金額計"
        Me.lblInpKinSum_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblInpKinSum_Title.UseMnemonic = False
        '
        'lblNotice
        '
        Me.lblNotice.ForeColor = System.Drawing.Color.Red
        Me.lblNotice.Location = New System.Drawing.Point(791, 2)
        Me.lblNotice.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblNotice.Name = "lblNotice"
        Me.lblNotice.Size = New System.Drawing.Size(300, 38)
        Me.lblNotice.TabIndex = 17
        Me.lblNotice.Text = "※この伝票は既に削除されています。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "　最終履歴データの内容を表示しています。"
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
        Me.lblLogFl.Location = New System.Drawing.Point(250, C_HD_PANEL_HEIGHT)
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
        Me.lblMntYmd.Location = New System.Drawing.Point(89, C_HD_PANEL_HEIGHT)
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
        Me.lblMntPgId.Location = New System.Drawing.Point(1097, 7)
        Me.lblMntPgId.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblMntPgId.Name = "lblMntPgId"
        Me.lblMntPgId.Size = New System.Drawing.Size(63, 13)
        Me.lblMntPgId.TabIndex = 69
        Me.lblMntPgId.Text = "更新PGID"
        Me.lblMntPgId.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMntPcNm
        '
        Me.lblMntPcNm.AutoSize = True
        Me.lblMntPcNm.BackColor = System.Drawing.Color.Transparent
        Me.lblMntPcNm.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMntPcNm.ForeColor = System.Drawing.Color.DimGray
        Me.lblMntPcNm.Location = New System.Drawing.Point(1097, 24)
        Me.lblMntPcNm.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblMntPcNm.Name = "lblMntPcNm"
        Me.lblMntPcNm.Size = New System.Drawing.Size(63, 13)
        Me.lblMntPcNm.TabIndex = 70
        Me.lblMntPcNm.Text = "更新PC名"
        Me.lblMntPcNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlHdLine_9
        '
        Me.pnlHdLine_9.Controls.Add(Me.lblFilePath)
        Me.pnlHdLine_9.Controls.Add(Me.lblFilePath_Title)
        Me.pnlHdLine_9.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_9.Location = New System.Drawing.Point(0, 168)
        Me.pnlHdLine_9.Name = "pnlHdLine_9"
        Me.pnlHdLine_9.Size = New System.Drawing.Size(1146, C_HD_PANEL_HEIGHT)
        Me.pnlHdLine_9.TabIndex = 10
        '
        'lblFilePath
        '
        Me.lblFilePath.AutoSize = True
        Me.lblFilePath.Location = New System.Drawing.Point(93, 4)
        Me.lblFilePath.Name = "lblFilePath"
        Me.lblFilePath.Size = New System.Drawing.Size(77, 13)
        Me.lblFilePath.TabIndex = 18
        Me.lblFilePath.TabStop = True
        Me.lblFilePath.Text = "LinkLabel1"
        '
        'lblFilePath_Title
        '
        Me.lblFilePath_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblFilePath_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblFilePath_Title.ForeColor = System.Drawing.Color.Black
        Me.lblFilePath_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblFilePath_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblFilePath_Title.Name = "lblFilePath_Title"
        Me.lblFilePath_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblFilePath_Title.TabIndex = 0
        Me.lblFilePath_Title.Text = "ファイル"
        Me.lblFilePath_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblFilePath_Title.UseMnemonic = False
        '
        'PurchaseHistoryForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(1171, 593)
        Me.Controls.Add(Me.pnlSetumei)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(600, 560)
        Me.Name = "PurchaseHistoryForm"
        Me.Text = "仕入更新履歴照会"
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
        Me.pnlKey.PerformLayout()
        CType(Me.txtDenNo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpHd.ResumeLayout(False)
        Me.pnlHd.ResumeLayout(False)
        Me.pnlHdLine_8.ResumeLayout(False)
        Me.pnlHdLine_8.PerformLayout()
        Me.pnlHdLine_7.ResumeLayout(False)
        Me.pnlHdLine_6.ResumeLayout(False)
        Me.pnlHdLine_5.ResumeLayout(False)
        Me.pnlHdLine_4.ResumeLayout(False)
        Me.pnlHdLine_3.ResumeLayout(False)
        Me.pnlHdLine_2.ResumeLayout(False)
        Me.pnlHdLine_2.PerformLayout()
        Me.pnlHdLine_1.ResumeLayout(False)
        Me.pnlHdLine_1.PerformLayout()
        Me.pnlGenkakeFl.ResumeLayout(False)
        Me.pnlGenkakeFl.PerformLayout()
        Me.pnlSetumei.ResumeLayout(False)
        Me.grpBd.ResumeLayout(False)
        Me.pnlBd_Spd.ResumeLayout(False)
        CType(Me.DetailSpread, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spd1_Main, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBd_Total.ResumeLayout(False)
        Me.pnlRireki.ResumeLayout(False)
        Me.pnlHdLine_9.ResumeLayout(False)
        Me.pnlHdLine_9.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
