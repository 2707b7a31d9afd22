Partial Class FRM_D36_001
    Inherits FRM_COM01_001

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim CurrencyCellType1 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Dim CurrencyCellType2 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Dim CurrencyCellType3 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Dim DateTimeCellType1 As FarPoint.Win.Spread.CellType.DateTimeCellType = New FarPoint.Win.Spread.CellType.DateTimeCellType()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_D36_001))
        Dim DateTimeCellType2 As FarPoint.Win.Spread.CellType.DateTimeCellType = New FarPoint.Win.Spread.CellType.DateTimeCellType()
        Dim NumberCellType1 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim NumberCellType2 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Me.Ani_ProgressRev1 = New Ani_ProgressRev()
        Me.grpJoken = New System.Windows.Forms.GroupBox()
        Me.pnlJoken = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtSirYmd_To = New MiteRio.Ctl_GcColorDate()
        Me.txtSirYmd_Fr = New MiteRio.Ctl_GcColorDate()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.chkKesiZumiFukumu = New MiteRio.Ctl_ColorCheck()
        Me.lblKaisyuYmd_Between = New System.Windows.Forms.Label()
        Me.txtSimeYmd_To = New MiteRio.Ctl_GcColorDate()
        Me.txtSimeYmd_Fr = New MiteRio.Ctl_GcColorDate()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblShaSimYmd_Title = New System.Windows.Forms.Label()
        Me.lblShaSimYmd = New System.Windows.Forms.Label()
        Me.lblSirsk_Title = New System.Windows.Forms.Label()
        Me.lblTesuuryoFl = New System.Windows.Forms.Label()
        Me.lblTesuuryoFl_Title = New System.Windows.Forms.Label()
        Me.lblTegataSite = New System.Windows.Forms.Label()
        Me.lblSirskCd = New System.Windows.Forms.Label()
        Me.lblSirskNm = New System.Windows.Forms.Label()
        Me.pnlKesiKbn = New System.Windows.Forms.Panel()
        Me.chkKesiKbn_Zengaku = New MiteRio.Ctl_ColorCheck()
        Me.chkKesiKbn_Itibu = New MiteRio.Ctl_ColorCheck()
        Me.chkKesiKbn_Mi = New MiteRio.Ctl_ColorCheck()
        Me.lblTegataSite_Title = New System.Windows.Forms.Label()
        Me.lblKesiKbn_Title = New System.Windows.Forms.Label()
        Me.pnlSetumei = New System.Windows.Forms.Panel()
        Me.lblSetumei = New System.Windows.Forms.Label()
        Me.grpDenpyo = New System.Windows.Forms.GroupBox()
        Me.pnlDenpyo_Spd = New System.Windows.Forms.Panel()
        Me.btnEditor_Kesi = New System.Windows.Forms.Button()
        Me.btnEditor = New System.Windows.Forms.Button()
        Me.spd1 = New FarPoint.Win.Spread.FpSpread()
        Me.spd1_Main = New FarPoint.Win.Spread.SheetView()
        Me.pnlDenpyo_Header = New System.Windows.Forms.Panel()
        Me.btnJidouKesikomi = New System.Windows.Forms.Button()
        Me.btnKonAllClear = New System.Windows.Forms.Button()
        Me.btnAllKesikomi = New System.Windows.Forms.Button()
        Me.pnlDenpyo_Footer = New System.Windows.Forms.Panel()
        Me.lblKuriMikesiKin = New System.Windows.Forms.Label()
        Me.lblKuriMikesiKin_Title = New System.Windows.Forms.Label()
        Me.lblKonMikesiKin = New System.Windows.Forms.Label()
        Me.lblKonMikesiKin_Title = New System.Windows.Forms.Label()
        Me.lblKonKesiKin = New System.Windows.Forms.Label()
        Me.lblKonKesiKin_Title = New System.Windows.Forms.Label()
        Me.lblDenKin = New System.Windows.Forms.Label()
        Me.lblDenKin_Title = New System.Windows.Forms.Label()
        Me.lblMikesiZan = New System.Windows.Forms.Label()
        Me.lblMikesiZan_Title = New System.Windows.Forms.Label()
        Me.lblDenNo = New System.Windows.Forms.Label()
        Me.lblDenNo_Title = New System.Windows.Forms.Label()
        Me.lblDenYmd = New System.Windows.Forms.Label()
        Me.lblDenYmd_Title = New System.Windows.Forms.Label()
        Me.bgwKousin = New System.ComponentModel.BackgroundWorker()
        Me.lblMode = New System.Windows.Forms.Label()
        Me.bgwKick = New System.ComponentModel.BackgroundWorker()
        Me.components = New System.ComponentModel.Container()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.grpJoken.SuspendLayout()
        Me.pnlJoken.SuspendLayout()
        CType(Me.txtSirYmd_To, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSirYmd_Fr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSimeYmd_To, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSimeYmd_Fr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlKesiKbn.SuspendLayout()
        Me.pnlSetumei.SuspendLayout()
        Me.grpDenpyo.SuspendLayout()
        Me.pnlDenpyo_Spd.SuspendLayout()
        CType(Me.spd1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spd1_Main, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDenpyo_Header.SuspendLayout()
        Me.pnlDenpyo_Footer.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.Location = New System.Drawing.Point(0, 521)
        Me.pnlFoot.Size = New System.Drawing.Size(1016, 42)
        Me.pnlFoot.TabIndex = 4
        '
        'btnF5
        '
        Me.btnF5.Text = "更新"
        '
        'btnF7
        '
        Me.btnF7.Text = ""
        '
        'btnF11
        '
        Me.btnF11.Text = ""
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
        'pnlTitle
        '
        Me.pnlTitle.Controls.Add(Me.lblMode)
        Me.pnlTitle.Controls.Add(Me.Ani_ProgressRev1)
        Me.pnlTitle.Size = New System.Drawing.Size(1016, 34)
        Me.pnlTitle.TabIndex = 0
        Me.pnlTitle.Controls.SetChildIndex(Me.Ani_ProgressRev1, 0)
        Me.pnlTitle.Controls.SetChildIndex(Me.lblFrmTitle, 0)
        Me.pnlTitle.Controls.SetChildIndex(Me.lblMode, 0)
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.TabIndex = 0
        Me.lblFrmTitle.Text = C_GAMEN_NAME
        '
        'pnl1
        '
        Me.pnl1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl1.Controls.Add(Me.grpDenpyo)
        Me.pnl1.Controls.Add(Me.grpJoken)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(1016, 460)
        Me.pnl1.TabIndex = 1
        '
        'Ani_ProgressRev1
        '
        Me.Ani_ProgressRev1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Ani_ProgressRev1.BackColor = System.Drawing.Color.Transparent
        Me.Ani_ProgressRev1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Ani_ProgressRev1.Location = New System.Drawing.Point(904, 12)
        Me.Ani_ProgressRev1.Name = "Ani_ProgressRev1"
        Me.Ani_ProgressRev1.Size = New System.Drawing.Size(100, 15)
        Me.Ani_ProgressRev1.StepInterval = 100
        Me.Ani_ProgressRev1.TabIndex = 1
        Me.Ani_ProgressRev1.TopDotColor = System.Drawing.Color.OrangeRed
        Me.Ani_ProgressRev1.Visible = False
        '
        'grpJoken
        '
        Me.grpJoken.BackColor = System.Drawing.Color.Transparent
        Me.grpJoken.Controls.Add(Me.pnlJoken)
        Me.grpJoken.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpJoken.Location = New System.Drawing.Point(0, 0)
        Me.grpJoken.Name = "grpJoken"
        Me.grpJoken.Size = New System.Drawing.Size(1014, 108)
        Me.grpJoken.TabIndex = 0
        Me.grpJoken.TabStop = False
        Me.grpJoken.Text = "検索条件"
        '
        'pnlJoken
        '
        Me.pnlJoken.Controls.Add(Me.Label2)
        Me.pnlJoken.Controls.Add(Me.txtSirYmd_To)
        Me.pnlJoken.Controls.Add(Me.txtSirYmd_Fr)
        Me.pnlJoken.Controls.Add(Me.Label3)
        Me.pnlJoken.Controls.Add(Me.btnSearch)
        Me.pnlJoken.Controls.Add(Me.chkKesiZumiFukumu)
        Me.pnlJoken.Controls.Add(Me.lblKaisyuYmd_Between)
        Me.pnlJoken.Controls.Add(Me.txtSimeYmd_To)
        Me.pnlJoken.Controls.Add(Me.txtSimeYmd_Fr)
        Me.pnlJoken.Controls.Add(Me.Label1)
        Me.pnlJoken.Controls.Add(Me.lblShaSimYmd_Title)
        Me.pnlJoken.Controls.Add(Me.lblShaSimYmd)
        Me.pnlJoken.Controls.Add(Me.lblSirsk_Title)
        Me.pnlJoken.Controls.Add(Me.lblTesuuryoFl)
        Me.pnlJoken.Controls.Add(Me.lblTesuuryoFl_Title)
        Me.pnlJoken.Controls.Add(Me.lblTegataSite)
        Me.pnlJoken.Controls.Add(Me.lblSirskCd)
        Me.pnlJoken.Controls.Add(Me.lblSirskNm)
        Me.pnlJoken.Controls.Add(Me.pnlKesiKbn)
        Me.pnlJoken.Controls.Add(Me.lblTegataSite_Title)
        Me.pnlJoken.Controls.Add(Me.lblKesiKbn_Title)
        Me.pnlJoken.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlJoken.Location = New System.Drawing.Point(3, 16)
        Me.pnlJoken.Name = "pnlJoken"
        Me.pnlJoken.Size = New System.Drawing.Size(1008, 89)
        Me.pnlJoken.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(176, 64)
        Me.Label2.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(20, 19)
        Me.Label2.TabIndex = 19
        Me.Label2.Text = "～"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSirYmd_To
        '
        Me.txtSirYmd_To.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtSirYmd_To.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSirYmd_To.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtSirYmd_To.DisabledForeColor = System.Drawing.Color.Black
        Me.txtSirYmd_To.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.System
        Me.txtSirYmd_To.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtSirYmd_To.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSirYmd_To.Location = New System.Drawing.Point(200, 64)
        Me.txtSirYmd_To.Name = "txtSirYmd_To"
        Me.txtSirYmd_To.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.UseDefaultValue
        Me.txtSirYmd_To.orgMaxValue = "9999/12/31"
        Me.txtSirYmd_To.orgMinValue = "0001/01/01"
        Me.txtSirYmd_To.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtSirYmd_To.Size = New System.Drawing.Size(94, 19)
        Me.txtSirYmd_To.TabIndex = 20
        Me.txtSirYmd_To.Value = New Date(2010, 6, 11, 12, 0, 0, 0)
        '
        'txtSirYmd_Fr
        '
        Me.txtSirYmd_Fr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtSirYmd_Fr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSirYmd_Fr.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtSirYmd_Fr.DisabledForeColor = System.Drawing.Color.Black
        Me.txtSirYmd_Fr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.System
        Me.txtSirYmd_Fr.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtSirYmd_Fr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSirYmd_Fr.Location = New System.Drawing.Point(80, 64)
        Me.txtSirYmd_Fr.Name = "txtSirYmd_Fr"
        Me.txtSirYmd_Fr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.UseDefaultValue
        Me.txtSirYmd_Fr.orgMaxValue = "9999/12/31"
        Me.txtSirYmd_Fr.orgMinValue = "0001/01/01"
        Me.txtSirYmd_Fr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtSirYmd_Fr.Size = New System.Drawing.Size(94, 19)
        Me.txtSirYmd_Fr.TabIndex = 18
        Me.txtSirYmd_Fr.Value = New Date(2010, 6, 11, 12, 0, 0, 0)
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(0, 64)
        Me.Label3.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 19)
        Me.Label3.TabIndex = 17
        Me.Label3.Text = "仕入日"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnSearch
        '
        Me.btnSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSearch.ForeColor = System.Drawing.Color.White
        Me.btnSearch.Location = New System.Drawing.Point(670, 63)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(100, 22)
        Me.btnSearch.TabIndex = 25
        Me.btnSearch.Text = "検索(F1)"
        Me.btnSearch.UseVisualStyleBackColor = False
        '
        'chkKesiZumiFukumu
        '
        Me.chkKesiZumiFukumu.AutoSize = True
        Me.chkKesiZumiFukumu.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.chkKesiZumiFukumu.Checked = True
        Me.chkKesiZumiFukumu.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkKesiZumiFukumu.Enabled = False
        Me.chkKesiZumiFukumu.Location = New System.Drawing.Point(280, 45)
        Me.chkKesiZumiFukumu.Name = "chkKesiZumiFukumu"
        Me.chkKesiZumiFukumu.Size = New System.Drawing.Size(278, 17)
        Me.chkKesiZumiFukumu.TabIndex = 9
        Me.chkKesiZumiFukumu.Text = "支払伝票No=999999999で消込済みを含む"
        Me.chkKesiZumiFukumu.UseVisualStyleBackColor = False
        '
        'lblKaisyuYmd_Between
        '
        Me.lblKaisyuYmd_Between.BackColor = System.Drawing.Color.Transparent
        Me.lblKaisyuYmd_Between.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKaisyuYmd_Between.ForeColor = System.Drawing.Color.Black
        Me.lblKaisyuYmd_Between.Location = New System.Drawing.Point(503, 64)
        Me.lblKaisyuYmd_Between.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKaisyuYmd_Between.Name = "lblKaisyuYmd_Between"
        Me.lblKaisyuYmd_Between.Size = New System.Drawing.Size(20, 19)
        Me.lblKaisyuYmd_Between.TabIndex = 23
        Me.lblKaisyuYmd_Between.Text = "～"
        Me.lblKaisyuYmd_Between.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSimeYmd_To
        '
        Me.txtSimeYmd_To.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtSimeYmd_To.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSimeYmd_To.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtSimeYmd_To.DisabledForeColor = System.Drawing.Color.Black
        Me.txtSimeYmd_To.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.System
        Me.txtSimeYmd_To.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtSimeYmd_To.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSimeYmd_To.Location = New System.Drawing.Point(527, 64)
        Me.txtSimeYmd_To.Name = "txtSimeYmd_To"
        Me.txtSimeYmd_To.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.UseDefaultValue
        Me.txtSimeYmd_To.orgMaxValue = "9999/12/31"
        Me.txtSimeYmd_To.orgMinValue = "0001/01/01"
        Me.txtSimeYmd_To.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtSimeYmd_To.Size = New System.Drawing.Size(94, 19)
        Me.txtSimeYmd_To.TabIndex = 24
        Me.txtSimeYmd_To.Value = New Date(2010, 6, 11, 12, 0, 0, 0)
        '
        'txtSimeYmd_Fr
        '
        Me.txtSimeYmd_Fr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtSimeYmd_Fr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSimeYmd_Fr.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtSimeYmd_Fr.DisabledForeColor = System.Drawing.Color.Black
        Me.txtSimeYmd_Fr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.System
        Me.txtSimeYmd_Fr.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtSimeYmd_Fr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSimeYmd_Fr.Location = New System.Drawing.Point(407, 64)
        Me.txtSimeYmd_Fr.Name = "txtSimeYmd_Fr"
        Me.txtSimeYmd_Fr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.UseDefaultValue
        Me.txtSimeYmd_Fr.orgMaxValue = "9999/12/31"
        Me.txtSimeYmd_Fr.orgMinValue = "0001/01/01"
        Me.txtSimeYmd_Fr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtSimeYmd_Fr.Size = New System.Drawing.Size(94, 19)
        Me.txtSimeYmd_Fr.TabIndex = 22
        Me.txtSimeYmd_Fr.Value = New Date(2010, 6, 11, 12, 0, 0, 0)
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(327, 64)
        Me.Label1.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 19)
        Me.Label1.TabIndex = 21
        Me.Label1.Text = "支払締日"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblShaSimYmd_Title
        '
        Me.lblShaSimYmd_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblShaSimYmd_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblShaSimYmd_Title.ForeColor = System.Drawing.Color.Black
        Me.lblShaSimYmd_Title.Location = New System.Drawing.Point(582, 43)
        Me.lblShaSimYmd_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblShaSimYmd_Title.Name = "lblShaSimYmd_Title"
        Me.lblShaSimYmd_Title.Size = New System.Drawing.Size(100, 19)
        Me.lblShaSimYmd_Title.TabIndex = 15
        Me.lblShaSimYmd_Title.Text = "最終支払締日"
        Me.lblShaSimYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblShaSimYmd
        '
        Me.lblShaSimYmd.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblShaSimYmd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblShaSimYmd.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblShaSimYmd.ForeColor = System.Drawing.Color.Black
        Me.lblShaSimYmd.Location = New System.Drawing.Point(682, 43)
        Me.lblShaSimYmd.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblShaSimYmd.Name = "lblShaSimYmd"
        Me.lblShaSimYmd.Size = New System.Drawing.Size(90, 19)
        Me.lblShaSimYmd.TabIndex = 16
        Me.lblShaSimYmd.Text = "YYYY/MM/DD"
        Me.lblShaSimYmd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSirsk_Title
        '
        Me.lblSirsk_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblSirsk_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSirsk_Title.ForeColor = System.Drawing.Color.Black
        Me.lblSirsk_Title.Location = New System.Drawing.Point(0, 22)
        Me.lblSirsk_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSirsk_Title.Name = "lblSirsk_Title"
        Me.lblSirsk_Title.Size = New System.Drawing.Size(80, 19)
        Me.lblSirsk_Title.TabIndex = 2
        Me.lblSirsk_Title.Text = "支払先"
        Me.lblSirsk_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTesuuryoFl
        '
        Me.lblTesuuryoFl.BackColor = System.Drawing.Color.Transparent
        Me.lblTesuuryoFl.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTesuuryoFl.ForeColor = System.Drawing.Color.Black
        Me.lblTesuuryoFl.Location = New System.Drawing.Point(190, 43)
        Me.lblTesuuryoFl.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTesuuryoFl.Name = "lblTesuuryoFl"
        Me.lblTesuuryoFl.Size = New System.Drawing.Size(65, 19)
        Me.lblTesuuryoFl.TabIndex = 8
        Me.lblTesuuryoFl.Text = "ＫＫ負担"
        Me.lblTesuuryoFl.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTesuuryoFl_Title
        '
        Me.lblTesuuryoFl_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTesuuryoFl_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTesuuryoFl_Title.ForeColor = System.Drawing.Color.Black
        Me.lblTesuuryoFl_Title.Location = New System.Drawing.Point(135, 43)
        Me.lblTesuuryoFl_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTesuuryoFl_Title.Name = "lblTesuuryoFl_Title"
        Me.lblTesuuryoFl_Title.Size = New System.Drawing.Size(55, 19)
        Me.lblTesuuryoFl_Title.TabIndex = 7
        Me.lblTesuuryoFl_Title.Text = "手数料"
        Me.lblTesuuryoFl_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTegataSite
        '
        Me.lblTegataSite.BackColor = System.Drawing.Color.Transparent
        Me.lblTegataSite.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTegataSite.ForeColor = System.Drawing.Color.Black
        Me.lblTegataSite.Location = New System.Drawing.Point(80, 43)
        Me.lblTegataSite.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTegataSite.Name = "lblTegataSite"
        Me.lblTegataSite.Size = New System.Drawing.Size(45, 19)
        Me.lblTegataSite.TabIndex = 6
        Me.lblTegataSite.Text = "999日"
        Me.lblTegataSite.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSirskCd
        '
        Me.lblSirskCd.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblSirskCd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSirskCd.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSirskCd.ForeColor = System.Drawing.Color.Black
        Me.lblSirskCd.Location = New System.Drawing.Point(80, 22)
        Me.lblSirskCd.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblSirskCd.Name = "lblSirskCd"
        Me.lblSirskCd.Size = New System.Drawing.Size(110, 19)
        Me.lblSirskCd.TabIndex = 3
        Me.lblSirskCd.Text = "XXXXQXXXXQXXXX"
        Me.lblSirskCd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSirskNm
        '
        Me.lblSirskNm.ForeColor = System.Drawing.Color.Black
        Me.lblSirskNm.Location = New System.Drawing.Point(190, 22)
        Me.lblSirskNm.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSirskNm.Name = "lblSirskNm"
        Me.lblSirskNm.Size = New System.Drawing.Size(575, 19)
        Me.lblSirskNm.TabIndex = 4
        Me.lblSirskNm.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.lblSirskNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlKesiKbn
        '
        Me.pnlKesiKbn.BackColor = System.Drawing.Color.Transparent
        Me.pnlKesiKbn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlKesiKbn.Controls.Add(Me.chkKesiKbn_Zengaku)
        Me.pnlKesiKbn.Controls.Add(Me.chkKesiKbn_Itibu)
        Me.pnlKesiKbn.Controls.Add(Me.chkKesiKbn_Mi)
        Me.pnlKesiKbn.Location = New System.Drawing.Point(80, 1)
        Me.pnlKesiKbn.Name = "pnlKesiKbn"
        Me.pnlKesiKbn.Size = New System.Drawing.Size(250, 19)
        Me.pnlKesiKbn.TabIndex = 1
        '
        'chkKesiKbn_Zengaku
        '
        Me.chkKesiKbn_Zengaku.AutoSize = True
        Me.chkKesiKbn_Zengaku.Location = New System.Drawing.Point(163, 1)
        Me.chkKesiKbn_Zengaku.Name = "chkKesiKbn_Zengaku"
        Me.chkKesiKbn_Zengaku.Size = New System.Drawing.Size(82, 17)
        Me.chkKesiKbn_Zengaku.TabIndex = 2
        Me.chkKesiKbn_Zengaku.Text = "全額消込"
        Me.chkKesiKbn_Zengaku.UseVisualStyleBackColor = True
        '
        'chkKesiKbn_Itibu
        '
        Me.chkKesiKbn_Itibu.AutoSize = True
        Me.chkKesiKbn_Itibu.Checked = True
        Me.chkKesiKbn_Itibu.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkKesiKbn_Itibu.Location = New System.Drawing.Point(76, 1)
        Me.chkKesiKbn_Itibu.Name = "chkKesiKbn_Itibu"
        Me.chkKesiKbn_Itibu.Size = New System.Drawing.Size(82, 17)
        Me.chkKesiKbn_Itibu.TabIndex = 1
        Me.chkKesiKbn_Itibu.Text = "一部消込"
        Me.chkKesiKbn_Itibu.UseVisualStyleBackColor = True
        '
        'chkKesiKbn_Mi
        '
        Me.chkKesiKbn_Mi.AutoSize = True
        Me.chkKesiKbn_Mi.Checked = True
        Me.chkKesiKbn_Mi.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkKesiKbn_Mi.Location = New System.Drawing.Point(3, 1)
        Me.chkKesiKbn_Mi.Name = "chkKesiKbn_Mi"
        Me.chkKesiKbn_Mi.Size = New System.Drawing.Size(68, 17)
        Me.chkKesiKbn_Mi.TabIndex = 0
        Me.chkKesiKbn_Mi.Text = "未消込"
        Me.chkKesiKbn_Mi.UseVisualStyleBackColor = True
        '
        'lblTegataSite_Title
        '
        Me.lblTegataSite_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTegataSite_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTegataSite_Title.ForeColor = System.Drawing.Color.Black
        Me.lblTegataSite_Title.Location = New System.Drawing.Point(0, 43)
        Me.lblTegataSite_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTegataSite_Title.Name = "lblTegataSite_Title"
        Me.lblTegataSite_Title.Size = New System.Drawing.Size(80, 19)
        Me.lblTegataSite_Title.TabIndex = 5
        Me.lblTegataSite_Title.Text = "手形サイト"
        Me.lblTegataSite_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKesiKbn_Title
        '
        Me.lblKesiKbn_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblKesiKbn_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKesiKbn_Title.ForeColor = System.Drawing.Color.Black
        Me.lblKesiKbn_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblKesiKbn_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKesiKbn_Title.Name = "lblKesiKbn_Title"
        Me.lblKesiKbn_Title.Size = New System.Drawing.Size(80, 19)
        Me.lblKesiKbn_Title.TabIndex = 0
        Me.lblKesiKbn_Title.Text = "消込区分"
        Me.lblKesiKbn_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlSetumei
        '
        Me.pnlSetumei.BackColor = System.Drawing.Color.Transparent
        Me.pnlSetumei.Controls.Add(Me.lblSetumei)
        Me.pnlSetumei.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlSetumei.Location = New System.Drawing.Point(0, 494)
        Me.pnlSetumei.Name = "pnlSetumei"
        Me.pnlSetumei.Size = New System.Drawing.Size(1016, 27)
        Me.pnlSetumei.TabIndex = 3
        '
        'lblSetumei
        '
        Me.lblSetumei.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblSetumei.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSetumei.Location = New System.Drawing.Point(0, 0)
        Me.lblSetumei.Name = "lblSetumei"
        Me.lblSetumei.Size = New System.Drawing.Size(1016, 27)
        Me.lblSetumei.TabIndex = 0
        Me.lblSetumei.Text = "項目説明文"
        Me.lblSetumei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpDenpyo
        '
        Me.grpDenpyo.BackColor = System.Drawing.Color.Transparent
        Me.grpDenpyo.Controls.Add(Me.pnlDenpyo_Spd)
        Me.grpDenpyo.Controls.Add(Me.pnlDenpyo_Header)
        Me.grpDenpyo.Controls.Add(Me.pnlDenpyo_Footer)
        Me.grpDenpyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpDenpyo.Location = New System.Drawing.Point(0, 108)
        Me.grpDenpyo.Name = "grpDenpyo"
        Me.grpDenpyo.Size = New System.Drawing.Size(1014, 350)
        Me.grpDenpyo.TabIndex = 1
        Me.grpDenpyo.TabStop = False
        Me.grpDenpyo.Text = "伝票情報"
        '
        'pnlDenpyo_Spd
        '
        Me.pnlDenpyo_Spd.Controls.Add(Me.btnEditor_Kesi)
        Me.pnlDenpyo_Spd.Controls.Add(Me.btnEditor)
        Me.pnlDenpyo_Spd.Controls.Add(Me.spd1)
        Me.pnlDenpyo_Spd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlDenpyo_Spd.Location = New System.Drawing.Point(3, 40)
        Me.pnlDenpyo_Spd.Name = "pnlDenpyo_Spd"
        Me.pnlDenpyo_Spd.Size = New System.Drawing.Size(1008, 267)
        Me.pnlDenpyo_Spd.TabIndex = 1
        '
        'btnEditor_Kesi
        '
        Me.btnEditor_Kesi.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnEditor_Kesi.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnEditor_Kesi.ForeColor = System.Drawing.Color.White
        Me.btnEditor_Kesi.Location = New System.Drawing.Point(116, 98)
        Me.btnEditor_Kesi.Name = "btnEditor_Kesi"
        Me.btnEditor_Kesi.Size = New System.Drawing.Size(80, 22)
        Me.btnEditor_Kesi.TabIndex = 1
        Me.btnEditor_Kesi.Text = "明細呼出"
        Me.btnEditor_Kesi.UseVisualStyleBackColor = False
        Me.btnEditor_Kesi.Visible = False
        '
        'btnEditor
        '
        Me.btnEditor.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnEditor.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnEditor.ForeColor = System.Drawing.Color.White
        Me.btnEditor.Location = New System.Drawing.Point(103, 70)
        Me.btnEditor.Name = "btnEditor"
        Me.btnEditor.Size = New System.Drawing.Size(80, 22)
        Me.btnEditor.TabIndex = 1
        Me.btnEditor.Text = "明細呼出"
        Me.btnEditor.UseVisualStyleBackColor = False
        Me.btnEditor.Visible = False
        '
        'spd1
        '
        Me.spd1.AccessibleDescription = "spd1, Main, Row 0, Column 0, "
        Me.spd1.AllowUserZoom = False
        Me.spd1.AutoClipboard = False
        Me.spd1.BackColor = System.Drawing.Color.LightSkyBlue
        Me.spd1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.spd1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spd1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spd1.Location = New System.Drawing.Point(0, 0)
        Me.spd1.Name = "spd1"
        Me.spd1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spd1.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None
        Me.spd1.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spd1_Main})
        Me.spd1.Size = New System.Drawing.Size(1008, 267)
        Me.spd1.TabIndex = 8
        Me.spd1.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1.SetViewportLeftColumn(0, 0, 5)
        Me.spd1.SetActiveViewport(0, 0, -1)
        '
        'spd1_Main
        '
        Me.spd1_Main.Reset()
        Me.spd1_Main.SheetName = "Main"
        Me.spd1_Main.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spd1_Main.ColumnCount = 49
        Me.spd1_Main.RowCount = 50
        Me.spd1_Main.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKMultiLineSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.LightGray, FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spd1_Main.Cells.Get(0, 0).BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 0).Value = "全額"
        Me.spd1_Main.Cells.Get(0, 1).Value = "明細呼出"
        Me.spd1_Main.Cells.Get(0, 2).BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 2).Value = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.spd1_Main.Cells.Get(0, 3).BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 3).Value = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.spd1_Main.Cells.Get(0, 4).BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 4).Value = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.spd1_Main.Cells.Get(0, 5).BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 5).Value = New Date(2009, 10, 31, 0, 0, 0, 0)
        Me.spd1_Main.Cells.Get(0, 6).BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 6).Value = New Date(2009, 10, 31, 0, 0, 0, 0)
        Me.spd1_Main.Cells.Get(0, 7).BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 7).Value = 999999999
        Me.spd1_Main.Cells.Get(0, 8).BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 8).Value = 999999999
        Me.spd1_Main.Cells.Get(0, 9).BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 9).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spd1_Main.Cells.Get(0, 10).BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 10).Value = "ＫＫＫＫＱ"
        Me.spd1_Main.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.ColumnFooter.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Main.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.ColumnFooterSheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).Value = "消込"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).Value = "明細消込"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 2).BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 2).Value = "伝票金額計"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 3).BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 3).Value = "今回消込額"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 4).BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 4).Value = "消込累計"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 5).Value = "支払締切日"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 6).Value = "仕入日"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 7).Value = "伝票No"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 8).Value = "発注No"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 8).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 9).Value = "仕入先略名"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 9).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 10).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 10).Value = "担当略名"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 10).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Main.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Main.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Main.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Main.ColumnHeader.Rows.Get(0).Height = 21.0!
        Me.spd1_Main.Columns.Get(0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(0).Label = "消込"
        Me.spd1_Main.Columns.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(0).Width = 45.0!
        Me.spd1_Main.Columns.Get(1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(1).Label = "明細消込"
        Me.spd1_Main.Columns.Get(1).Locked = False
        Me.spd1_Main.Columns.Get(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(1).Width = 80.0!
        CurrencyCellType1.DecimalPlaces = 0
        CurrencyCellType1.MaximumValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        CurrencyCellType1.MinimumValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        CurrencyCellType1.Separator = ","
        CurrencyCellType1.ShowCurrencySymbol = False
        CurrencyCellType1.ShowSeparator = True
        Me.spd1_Main.Columns.Get(2).CellType = CurrencyCellType1
        Me.spd1_Main.Columns.Get(2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Columns.Get(2).Label = "伝票金額計"
        Me.spd1_Main.Columns.Get(2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(2).Width = 100.0!
        CurrencyCellType2.DecimalPlaces = 0
        CurrencyCellType2.MaximumValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        CurrencyCellType2.MinimumValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        CurrencyCellType2.Separator = ","
        CurrencyCellType2.ShowCurrencySymbol = False
        CurrencyCellType2.ShowSeparator = True
        Me.spd1_Main.Columns.Get(3).CellType = CurrencyCellType2
        Me.spd1_Main.Columns.Get(3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Columns.Get(3).Label = "今回消込額"
        Me.spd1_Main.Columns.Get(3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(3).Width = 100.0!
        CurrencyCellType3.DecimalPlaces = 0
        CurrencyCellType3.MaximumValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        CurrencyCellType3.MinimumValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        CurrencyCellType3.Separator = ","
        CurrencyCellType3.ShowCurrencySymbol = False
        CurrencyCellType3.ShowSeparator = True
        Me.spd1_Main.Columns.Get(4).CellType = CurrencyCellType3
        Me.spd1_Main.Columns.Get(4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Columns.Get(4).Label = "消込累計"
        Me.spd1_Main.Columns.Get(4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(4).Width = 100.0!
        DateTimeCellType1.Calendar = New System.Globalization.GregorianCalendar(System.Globalization.GregorianCalendarTypes.Localized)
        DateTimeCellType1.CalendarSurroundingDaysColor = System.Drawing.SystemColors.GrayText
        DateTimeCellType1.DateDefault = New Date(2009, 10, 19, 3, 21, 24, 0)
        DateTimeCellType1.MaximumTime = System.TimeSpan.Parse("23:59:59.9999999")
        DateTimeCellType1.TimeDefault = New Date(2009, 10, 19, 3, 21, 24, 0)
        DateTimeCellType1.UserDefinedFormat = "yyyy/MM/dd"
        Me.spd1_Main.Columns.Get(5).CellType = DateTimeCellType1
        Me.spd1_Main.Columns.Get(5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(5).Label = "支払締切日"
        Me.spd1_Main.Columns.Get(5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(5).Width = 80.0!
        DateTimeCellType2.Calendar = New System.Globalization.GregorianCalendar(System.Globalization.GregorianCalendarTypes.Localized)
        DateTimeCellType2.CalendarSurroundingDaysColor = System.Drawing.SystemColors.GrayText
        DateTimeCellType2.DateDefault = New Date(2009, 10, 19, 3, 21, 24, 0)
        DateTimeCellType2.MaximumTime = System.TimeSpan.Parse("23:59:59.9999999")
        DateTimeCellType2.TimeDefault = New Date(2009, 10, 19, 3, 21, 24, 0)
        DateTimeCellType2.UserDefinedFormat = "yyyy/MM/dd"
        Me.spd1_Main.Columns.Get(6).CellType = DateTimeCellType2
        Me.spd1_Main.Columns.Get(6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(6).Label = "仕入日"
        Me.spd1_Main.Columns.Get(6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(6).Width = 80.0!
        NumberCellType1.DecimalPlaces = 0
        NumberCellType1.MaximumValue = 999999999.0R
        NumberCellType1.MinimumValue = -999999999.0R
        Me.spd1_Main.Columns.Get(7).CellType = NumberCellType1
        Me.spd1_Main.Columns.Get(7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Columns.Get(7).Label = "伝票No"
        Me.spd1_Main.Columns.Get(7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(7).Width = 75.0!
        NumberCellType2.DecimalPlaces = 0
        NumberCellType2.MaximumValue = 999999999.0R
        NumberCellType2.MinimumValue = -999999999.0R
        Me.spd1_Main.Columns.Get(8).CellType = NumberCellType2
        Me.spd1_Main.Columns.Get(8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Columns.Get(8).Label = "発注No"
        Me.spd1_Main.Columns.Get(8).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(8).Width = 75.0!
        Me.spd1_Main.Columns.Get(9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Columns.Get(9).Label = "仕入先略名"
        Me.spd1_Main.Columns.Get(9).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(9).Width = 145.0!
        Me.spd1_Main.Columns.Get(10).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Columns.Get(10).Label = "担当略名"
        Me.spd1_Main.Columns.Get(10).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(10).Width = 75.0!
        Me.spd1_Main.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spd1_Main.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.DefaultStyle.Parent = "DataAreaDefault"
        Me.spd1_Main.FilterBar.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spd1_Main.FilterBarHeaderStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spd1_Main.FrozenColumnCount = 5
        Me.spd1_Main.RowHeader.Columns.Default.Resizable = True
        Me.spd1_Main.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Main.RowHeader.Columns.Get(0).Width = 36.0!
        Me.spd1_Main.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.RowHeader.DefaultStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.RowHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Main.RowHeader.DefaultStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Main.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Main.SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
        Me.spd1_Main.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.SheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Main.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        '
        'pnlDenpyo_Header
        '
        Me.pnlDenpyo_Header.BackColor = System.Drawing.Color.Transparent
        Me.pnlDenpyo_Header.Controls.Add(Me.btnJidouKesikomi)
        Me.pnlDenpyo_Header.Controls.Add(Me.btnKonAllClear)
        Me.pnlDenpyo_Header.Controls.Add(Me.btnAllKesikomi)
        Me.pnlDenpyo_Header.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlDenpyo_Header.Location = New System.Drawing.Point(3, 16)
        Me.pnlDenpyo_Header.Name = "pnlDenpyo_Header"
        Me.pnlDenpyo_Header.Size = New System.Drawing.Size(1008, 24)
        Me.pnlDenpyo_Header.TabIndex = 0
        '
        'btnJidouKesikomi
        '
        Me.btnJidouKesikomi.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnJidouKesikomi.ForeColor = System.Drawing.Color.White
        Me.btnJidouKesikomi.Location = New System.Drawing.Point(114, 1)
        Me.btnJidouKesikomi.Name = "btnJidouKesikomi"
        Me.btnJidouKesikomi.Size = New System.Drawing.Size(140, 22)
        Me.btnJidouKesikomi.TabIndex = 0
        Me.btnJidouKesikomi.Text = "自動消込(&J)"
        Me.btnJidouKesikomi.UseVisualStyleBackColor = False
        '
        'btnKonAllClear
        '
        Me.btnKonAllClear.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnKonAllClear.ForeColor = System.Drawing.Color.White
        Me.btnKonAllClear.Location = New System.Drawing.Point(405, 1)
        Me.btnKonAllClear.Name = "btnKonAllClear"
        Me.btnKonAllClear.Size = New System.Drawing.Size(140, 22)
        Me.btnKonAllClear.TabIndex = 2
        Me.btnKonAllClear.Text = "今回全ｸﾘｱ(&C)"
        Me.btnKonAllClear.UseVisualStyleBackColor = False
        '
        'btnAllKesikomi
        '
        Me.btnAllKesikomi.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAllKesikomi.ForeColor = System.Drawing.Color.White
        Me.btnAllKesikomi.Location = New System.Drawing.Point(260, 1)
        Me.btnAllKesikomi.Name = "btnAllKesikomi"
        Me.btnAllKesikomi.Size = New System.Drawing.Size(140, 22)
        Me.btnAllKesikomi.TabIndex = 1
        Me.btnAllKesikomi.Text = "全て消込(&A)"
        Me.btnAllKesikomi.UseVisualStyleBackColor = False
        '
        'pnlDenpyo_Footer
        '
        Me.pnlDenpyo_Footer.BackColor = System.Drawing.Color.Transparent
        Me.pnlDenpyo_Footer.Controls.Add(Me.lblKuriMikesiKin)
        Me.pnlDenpyo_Footer.Controls.Add(Me.lblKuriMikesiKin_Title)
        Me.pnlDenpyo_Footer.Controls.Add(Me.lblKonMikesiKin)
        Me.pnlDenpyo_Footer.Controls.Add(Me.lblKonMikesiKin_Title)
        Me.pnlDenpyo_Footer.Controls.Add(Me.lblKonKesiKin)
        Me.pnlDenpyo_Footer.Controls.Add(Me.lblKonKesiKin_Title)
        Me.pnlDenpyo_Footer.Controls.Add(Me.lblDenKin)
        Me.pnlDenpyo_Footer.Controls.Add(Me.lblDenKin_Title)
        Me.pnlDenpyo_Footer.Controls.Add(Me.lblMikesiZan)
        Me.pnlDenpyo_Footer.Controls.Add(Me.lblMikesiZan_Title)
        Me.pnlDenpyo_Footer.Controls.Add(Me.lblDenNo)
        Me.pnlDenpyo_Footer.Controls.Add(Me.lblDenNo_Title)
        Me.pnlDenpyo_Footer.Controls.Add(Me.lblDenYmd)
        Me.pnlDenpyo_Footer.Controls.Add(Me.lblDenYmd_Title)
        Me.pnlDenpyo_Footer.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlDenpyo_Footer.Location = New System.Drawing.Point(3, 307)
        Me.pnlDenpyo_Footer.Name = "pnlDenpyo_Footer"
        Me.pnlDenpyo_Footer.Size = New System.Drawing.Size(1008, 40)
        Me.pnlDenpyo_Footer.TabIndex = 2
        '
        'lblKuriMikesiKin
        '
        Me.lblKuriMikesiKin.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblKuriMikesiKin.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKuriMikesiKin.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKuriMikesiKin.ForeColor = System.Drawing.Color.Black
        Me.lblKuriMikesiKin.Location = New System.Drawing.Point(661, 20)
        Me.lblKuriMikesiKin.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblKuriMikesiKin.Name = "lblKuriMikesiKin"
        Me.lblKuriMikesiKin.Size = New System.Drawing.Size(110, 19)
        Me.lblKuriMikesiKin.TabIndex = 13
        Me.lblKuriMikesiKin.Text = "9,999,999,999"
        Me.lblKuriMikesiKin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblKuriMikesiKin_Title
        '
        Me.lblKuriMikesiKin_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblKuriMikesiKin_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKuriMikesiKin_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKuriMikesiKin_Title.ForeColor = System.Drawing.Color.Black
        Me.lblKuriMikesiKin_Title.Location = New System.Drawing.Point(661, 1)
        Me.lblKuriMikesiKin_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblKuriMikesiKin_Title.Name = "lblKuriMikesiKin_Title"
        Me.lblKuriMikesiKin_Title.Size = New System.Drawing.Size(110, 19)
        Me.lblKuriMikesiKin_Title.TabIndex = 12
        Me.lblKuriMikesiKin_Title.Text = "繰越未消込額"
        Me.lblKuriMikesiKin_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKonMikesiKin
        '
        Me.lblKonMikesiKin.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblKonMikesiKin.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKonMikesiKin.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKonMikesiKin.ForeColor = System.Drawing.Color.Black
        Me.lblKonMikesiKin.Location = New System.Drawing.Point(550, 20)
        Me.lblKonMikesiKin.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblKonMikesiKin.Name = "lblKonMikesiKin"
        Me.lblKonMikesiKin.Size = New System.Drawing.Size(110, 19)
        Me.lblKonMikesiKin.TabIndex = 11
        Me.lblKonMikesiKin.Text = "9,999,999,999"
        Me.lblKonMikesiKin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblKonMikesiKin_Title
        '
        Me.lblKonMikesiKin_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblKonMikesiKin_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKonMikesiKin_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKonMikesiKin_Title.ForeColor = System.Drawing.Color.Black
        Me.lblKonMikesiKin_Title.Location = New System.Drawing.Point(550, 1)
        Me.lblKonMikesiKin_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblKonMikesiKin_Title.Name = "lblKonMikesiKin_Title"
        Me.lblKonMikesiKin_Title.Size = New System.Drawing.Size(110, 19)
        Me.lblKonMikesiKin_Title.TabIndex = 10
        Me.lblKonMikesiKin_Title.Text = "今回未消込額"
        Me.lblKonMikesiKin_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKonKesiKin
        '
        Me.lblKonKesiKin.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblKonKesiKin.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKonKesiKin.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKonKesiKin.ForeColor = System.Drawing.Color.Black
        Me.lblKonKesiKin.Location = New System.Drawing.Point(440, 20)
        Me.lblKonKesiKin.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblKonKesiKin.Name = "lblKonKesiKin"
        Me.lblKonKesiKin.Size = New System.Drawing.Size(110, 19)
        Me.lblKonKesiKin.TabIndex = 9
        Me.lblKonKesiKin.Text = "9,999,999,999"
        Me.lblKonKesiKin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblKonKesiKin_Title
        '
        Me.lblKonKesiKin_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblKonKesiKin_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKonKesiKin_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKonKesiKin_Title.ForeColor = System.Drawing.Color.Black
        Me.lblKonKesiKin_Title.Location = New System.Drawing.Point(440, 1)
        Me.lblKonKesiKin_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblKonKesiKin_Title.Name = "lblKonKesiKin_Title"
        Me.lblKonKesiKin_Title.Size = New System.Drawing.Size(110, 19)
        Me.lblKonKesiKin_Title.TabIndex = 8
        Me.lblKonKesiKin_Title.Text = "今回消込額"
        Me.lblKonKesiKin_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDenKin
        '
        Me.lblDenKin.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblDenKin.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDenKin.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDenKin.ForeColor = System.Drawing.Color.Black
        Me.lblDenKin.Location = New System.Drawing.Point(180, 20)
        Me.lblDenKin.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblDenKin.Name = "lblDenKin"
        Me.lblDenKin.Size = New System.Drawing.Size(110, 19)
        Me.lblDenKin.TabIndex = 5
        Me.lblDenKin.Text = "9,999,999,999"
        Me.lblDenKin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblDenKin_Title
        '
        Me.lblDenKin_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblDenKin_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDenKin_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDenKin_Title.ForeColor = System.Drawing.Color.Black
        Me.lblDenKin_Title.Location = New System.Drawing.Point(180, 1)
        Me.lblDenKin_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblDenKin_Title.Name = "lblDenKin_Title"
        Me.lblDenKin_Title.Size = New System.Drawing.Size(110, 19)
        Me.lblDenKin_Title.TabIndex = 4
        Me.lblDenKin_Title.Text = "支払額"
        Me.lblDenKin_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMikesiZan
        '
        Me.lblMikesiZan.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblMikesiZan.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMikesiZan.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMikesiZan.ForeColor = System.Drawing.Color.Black
        Me.lblMikesiZan.Location = New System.Drawing.Point(330, 20)
        Me.lblMikesiZan.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblMikesiZan.Name = "lblMikesiZan"
        Me.lblMikesiZan.Size = New System.Drawing.Size(110, 19)
        Me.lblMikesiZan.TabIndex = 7
        Me.lblMikesiZan.Text = "9,999,999,999"
        Me.lblMikesiZan.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblMikesiZan_Title
        '
        Me.lblMikesiZan_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblMikesiZan_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMikesiZan_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMikesiZan_Title.ForeColor = System.Drawing.Color.Black
        Me.lblMikesiZan_Title.Location = New System.Drawing.Point(330, 1)
        Me.lblMikesiZan_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblMikesiZan_Title.Name = "lblMikesiZan_Title"
        Me.lblMikesiZan_Title.Size = New System.Drawing.Size(110, 19)
        Me.lblMikesiZan_Title.TabIndex = 6
        Me.lblMikesiZan_Title.Text = "未消込残高"
        Me.lblMikesiZan_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDenNo
        '
        Me.lblDenNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblDenNo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDenNo.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDenNo.ForeColor = System.Drawing.Color.Black
        Me.lblDenNo.Location = New System.Drawing.Point(0, 20)
        Me.lblDenNo.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblDenNo.Name = "lblDenNo"
        Me.lblDenNo.Size = New System.Drawing.Size(90, 19)
        Me.lblDenNo.TabIndex = 1
        Me.lblDenNo.Text = "999999999"
        Me.lblDenNo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblDenNo_Title
        '
        Me.lblDenNo_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblDenNo_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDenNo_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDenNo_Title.ForeColor = System.Drawing.Color.Black
        Me.lblDenNo_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblDenNo_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblDenNo_Title.Name = "lblDenNo_Title"
        Me.lblDenNo_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblDenNo_Title.TabIndex = 0
        Me.lblDenNo_Title.Text = "支払伝票No"
        Me.lblDenNo_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDenYmd
        '
        Me.lblDenYmd.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblDenYmd.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDenYmd.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDenYmd.ForeColor = System.Drawing.Color.Black
        Me.lblDenYmd.Location = New System.Drawing.Point(90, 20)
        Me.lblDenYmd.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblDenYmd.Name = "lblDenYmd"
        Me.lblDenYmd.Size = New System.Drawing.Size(90, 19)
        Me.lblDenYmd.TabIndex = 3
        Me.lblDenYmd.Text = "YYYY/MM/DD"
        Me.lblDenYmd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDenYmd_Title
        '
        Me.lblDenYmd_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblDenYmd_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDenYmd_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDenYmd_Title.ForeColor = System.Drawing.Color.Black
        Me.lblDenYmd_Title.Location = New System.Drawing.Point(90, 1)
        Me.lblDenYmd_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblDenYmd_Title.Name = "lblDenYmd_Title"
        Me.lblDenYmd_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblDenYmd_Title.TabIndex = 2
        Me.lblDenYmd_Title.Text = "支払日"
        Me.lblDenYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMode
        '
        Me.lblMode.BackColor = System.Drawing.Color.MediumSeaGreen
        Me.lblMode.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMode.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMode.ForeColor = System.Drawing.Color.White
        Me.lblMode.Location = New System.Drawing.Point(457, 8)
        Me.lblMode.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblMode.Name = "lblMode"
        Me.lblMode.Size = New System.Drawing.Size(200, 19)
        Me.lblMode.TabIndex = 2
        Me.lblMode.Text = "支払伝票登録時の同時消込"
        Me.lblMode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FRM_D36_001
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(1016, 563)
        Me.Controls.Add(Me.pnlSetumei)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(800, 420)
        Me.Name = "FRM_D36_001"
        Me.Text = C_GAMEN_NAME
        Me.Controls.SetChildIndex(Me.pnlTitle, 0)
        Me.Controls.SetChildIndex(Me.pnlFoot, 0)
        Me.Controls.SetChildIndex(Me.pnlSetumei, 0)
        Me.Controls.SetChildIndex(Me.pnl1, 0)
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.grpJoken.ResumeLayout(False)
        Me.pnlJoken.ResumeLayout(False)
        Me.pnlJoken.PerformLayout()
        CType(Me.txtSirYmd_To, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSirYmd_Fr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSimeYmd_To, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSimeYmd_Fr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlKesiKbn.ResumeLayout(False)
        Me.pnlKesiKbn.PerformLayout()
        Me.pnlSetumei.ResumeLayout(False)
        Me.grpDenpyo.ResumeLayout(False)
        Me.pnlDenpyo_Spd.ResumeLayout(False)
        CType(Me.spd1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spd1_Main.FilterBarHeaderStyle.Locked = False
        Me.spd1_Main.FilterBar.DefaultStyle.Locked = False
        Me.spd1_Main.ColumnFooterSheetCornerStyle.Locked = False
        Me.spd1_Main.SheetCornerStyle.Locked = False
        Me.spd1_Main.ColumnFooter.DefaultStyle.Locked = False
        Me.spd1_Main.RowHeader.DefaultStyle.Locked = False
        Me.spd1_Main.ColumnHeader.DefaultStyle.Locked = False
        Me.spd1_Main.DefaultStyle.Locked = False
        Me.spd1_Main.Protect = True
        CType(Me.spd1_Main, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDenpyo_Header.ResumeLayout(False)
        Me.pnlDenpyo_Footer.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
