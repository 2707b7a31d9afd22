<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_F23_001
    Inherits FRM_COM01_001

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_F23_001))
        Me.Ani_ProgressRev1 = New MiteRio.Ani_ProgressRev()
        Me.grpJoken = New System.Windows.Forms.GroupBox()
        Me.pnlJoken = New System.Windows.Forms.Panel()
        Me.pnlSyutuKjn = New System.Windows.Forms.Panel()
        Me.radSyutuKjn_Den = New MiteRio.Ctl_ColorRadio()
        Me.radSyutuKjn_Sime = New MiteRio.Ctl_ColorRadio()
        Me.lblSyutuKjn_Title = New System.Windows.Forms.Label()
        Me.txtDenYmd_To = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtDenYmd_Fr = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblGaiyou = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblZeiSansyutu = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.pnlOutKbn = New System.Windows.Forms.Panel()
        Me.radOutKbn_Sumi = New MiteRio.Ctl_ColorRadio()
        Me.radOutKbn_Mi = New MiteRio.Ctl_ColorRadio()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.grpTenkiKbn = New System.Windows.Forms.GroupBox()
        Me.pnlTenkiKbn = New System.Windows.Forms.Panel()
        Me.btnShaTekiyou = New System.Windows.Forms.Button()
        Me.chkShaFukugou = New MiteRio.Ctl_ColorCheck()
        Me.pnlShaTenkiKbn = New System.Windows.Forms.Panel()
        Me.radShaTenkiKbn_None = New MiteRio.Ctl_ColorRadio()
        Me.radShaTenkiKbn_Gokei = New MiteRio.Ctl_ColorRadio()
        Me.radShaTenkiKbn_ToriskGrp = New MiteRio.Ctl_ColorRadio()
        Me.radShaTenkiKbn_DayGrp = New MiteRio.Ctl_ColorRadio()
        Me.radShaTenkiKbn_Denpyo = New MiteRio.Ctl_ColorRadio()
        Me.btnSirTekiyou = New System.Windows.Forms.Button()
        Me.chkSirFukugou = New MiteRio.Ctl_ColorCheck()
        Me.pnlSirTenkiKbn = New System.Windows.Forms.Panel()
        Me.radSirTenkiKbn_None = New MiteRio.Ctl_ColorRadio()
        Me.radSirTenkiKbn_Gokei = New MiteRio.Ctl_ColorRadio()
        Me.radSirTenkiKbn_ToriskGrp = New MiteRio.Ctl_ColorRadio()
        Me.radSirTenkiKbn_DayGrp = New MiteRio.Ctl_ColorRadio()
        Me.radSirTenkiKbn_Denpyo = New MiteRio.Ctl_ColorRadio()
        Me.btnNykTekiyou = New System.Windows.Forms.Button()
        Me.chkNykFukugou = New MiteRio.Ctl_ColorCheck()
        Me.pnlNykTenkiKbn = New System.Windows.Forms.Panel()
        Me.radNykTenkiKbn_None = New MiteRio.Ctl_ColorRadio()
        Me.radNykTenkiKbn_Gokei = New MiteRio.Ctl_ColorRadio()
        Me.radNykTenkiKbn_ToriskGrp = New MiteRio.Ctl_ColorRadio()
        Me.radNykTenkiKbn_DayGrp = New MiteRio.Ctl_ColorRadio()
        Me.radNykTenkiKbn_Denpyo = New MiteRio.Ctl_ColorRadio()
        Me.btnUriTekiyou = New System.Windows.Forms.Button()
        Me.chkUriFukugou = New MiteRio.Ctl_ColorCheck()
        Me.pnlUriTenkiKbn = New System.Windows.Forms.Panel()
        Me.radUriTenkiKbn_None = New MiteRio.Ctl_ColorRadio()
        Me.radUriTenkiKbn_Gokei = New MiteRio.Ctl_ColorRadio()
        Me.radUriTenkiKbn_ToriskGrp = New MiteRio.Ctl_ColorRadio()
        Me.radUriTenkiKbn_DayGrp = New MiteRio.Ctl_ColorRadio()
        Me.radUriTenkiKbn_Denpyo = New MiteRio.Ctl_ColorRadio()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.pnlSetumei = New System.Windows.Forms.Panel()
        Me.lblSetumei = New System.Windows.Forms.Label()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.XlsxReport1 = New AdvanceSoftware.VBReport.CellReport(Me.components)
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.grpJoken.SuspendLayout()
        Me.pnlJoken.SuspendLayout()
        Me.pnlSyutuKjn.SuspendLayout()
        CType(Me.txtDenYmd_To, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDenYmd_Fr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlOutKbn.SuspendLayout()
        Me.grpTenkiKbn.SuspendLayout()
        Me.pnlTenkiKbn.SuspendLayout()
        Me.pnlShaTenkiKbn.SuspendLayout()
        Me.pnlSirTenkiKbn.SuspendLayout()
        Me.pnlNykTenkiKbn.SuspendLayout()
        Me.pnlUriTenkiKbn.SuspendLayout()
        Me.pnlSetumei.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.Location = New System.Drawing.Point(0, 406)
        Me.pnlFoot.Size = New System.Drawing.Size(784, 42)
        Me.pnlFoot.TabIndex = 3
        '
        'btnF5
        '
        Me.btnF5.Text = "実行"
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
        Me.btnF11.Text = "印刷"
        '
        'btnF8
        '
        Me.btnF8.Text = ""
        '
        'btnF10
        '
        Me.btnF10.Text = "履歴"
        '
        'btnF9
        '
        Me.btnF9.Text = ""
        '
        'pnlTitle
        '
        Me.pnlTitle.Controls.Add(Me.Ani_ProgressRev1)
        Me.pnlTitle.Size = New System.Drawing.Size(784, 34)
        Me.pnlTitle.TabIndex = 0
        Me.pnlTitle.Controls.SetChildIndex(Me.Ani_ProgressRev1, 0)
        Me.pnlTitle.Controls.SetChildIndex(Me.lblFrmTitle, 0)
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.TabIndex = 0
        Me.lblFrmTitle.Text = "奉行i仕訳作成"
        '
        'pnl1
        '
        Me.pnl1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl1.Controls.Add(Me.grpTenkiKbn)
        Me.pnl1.Controls.Add(Me.grpJoken)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(784, 345)
        Me.pnl1.TabIndex = 1
        '
        'Ani_ProgressRev1
        '
        Me.Ani_ProgressRev1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Ani_ProgressRev1.BackColor = System.Drawing.Color.Transparent
        Me.Ani_ProgressRev1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Ani_ProgressRev1.Location = New System.Drawing.Point(672, 12)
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
        Me.grpJoken.Size = New System.Drawing.Size(782, 222)
        Me.grpJoken.TabIndex = 0
        Me.grpJoken.TabStop = False
        Me.grpJoken.Text = "出力条件"
        '
        'pnlJoken
        '
        Me.pnlJoken.Controls.Add(Me.pnlSyutuKjn)
        Me.pnlJoken.Controls.Add(Me.lblSyutuKjn_Title)
        Me.pnlJoken.Controls.Add(Me.txtDenYmd_To)
        Me.pnlJoken.Controls.Add(Me.Label10)
        Me.pnlJoken.Controls.Add(Me.txtDenYmd_Fr)
        Me.pnlJoken.Controls.Add(Me.Label5)
        Me.pnlJoken.Controls.Add(Me.lblGaiyou)
        Me.pnlJoken.Controls.Add(Me.Label4)
        Me.pnlJoken.Controls.Add(Me.lblZeiSansyutu)
        Me.pnlJoken.Controls.Add(Me.Label2)
        Me.pnlJoken.Controls.Add(Me.pnlOutKbn)
        Me.pnlJoken.Controls.Add(Me.Label1)
        Me.pnlJoken.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlJoken.Location = New System.Drawing.Point(3, 16)
        Me.pnlJoken.Name = "pnlJoken"
        Me.pnlJoken.Size = New System.Drawing.Size(776, 203)
        Me.pnlJoken.TabIndex = 0
        '
        'pnlSyutuKjn
        '
        Me.pnlSyutuKjn.BackColor = System.Drawing.Color.Transparent
        Me.pnlSyutuKjn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlSyutuKjn.Controls.Add(Me.radSyutuKjn_Den)
        Me.pnlSyutuKjn.Controls.Add(Me.radSyutuKjn_Sime)
        Me.pnlSyutuKjn.Location = New System.Drawing.Point(75, 147)
        Me.pnlSyutuKjn.Name = "pnlSyutuKjn"
        Me.pnlSyutuKjn.Size = New System.Drawing.Size(180, 19)
        Me.pnlSyutuKjn.TabIndex = 13
        '
        'radSyutuKjn_Den
        '
        Me.radSyutuKjn_Den.AutoSize = True
        Me.radSyutuKjn_Den.Checked = True
        Me.radSyutuKjn_Den.Location = New System.Drawing.Point(2, 0)
        Me.radSyutuKjn_Den.Name = "radSyutuKjn_Den"
        Me.radSyutuKjn_Den.Size = New System.Drawing.Size(81, 17)
        Me.radSyutuKjn_Den.TabIndex = 0
        Me.radSyutuKjn_Den.TabStop = True
        Me.radSyutuKjn_Den.Text = "伝票日付"
        Me.radSyutuKjn_Den.UseVisualStyleBackColor = True
        '
        'radSyutuKjn_Sime
        '
        Me.radSyutuKjn_Sime.AutoSize = True
        Me.radSyutuKjn_Sime.Location = New System.Drawing.Point(92, 0)
        Me.radSyutuKjn_Sime.Name = "radSyutuKjn_Sime"
        Me.radSyutuKjn_Sime.Size = New System.Drawing.Size(67, 17)
        Me.radSyutuKjn_Sime.TabIndex = 1
        Me.radSyutuKjn_Sime.Text = "締切日"
        Me.radSyutuKjn_Sime.UseVisualStyleBackColor = True
        '
        'lblSyutuKjn_Title
        '
        Me.lblSyutuKjn_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblSyutuKjn_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSyutuKjn_Title.ForeColor = System.Drawing.Color.Black
        Me.lblSyutuKjn_Title.Location = New System.Drawing.Point(0, 146)
        Me.lblSyutuKjn_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSyutuKjn_Title.Name = "lblSyutuKjn_Title"
        Me.lblSyutuKjn_Title.Size = New System.Drawing.Size(75, 19)
        Me.lblSyutuKjn_Title.TabIndex = 22
        Me.lblSyutuKjn_Title.Text = "出力基準"
        Me.lblSyutuKjn_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtDenYmd_To
        '
        Me.txtDenYmd_To.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtDenYmd_To.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtDenYmd_To.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtDenYmd_To.DisabledForeColor = System.Drawing.Color.Black
        Me.txtDenYmd_To.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtDenYmd_To.HighlightText = CType(2, GrapeCity.Win.Editors.HighlightText)
        Me.txtDenYmd_To.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDenYmd_To.Location = New System.Drawing.Point(200, 170)
        Me.txtDenYmd_To.Name = "txtDenYmd_To"
        Me.txtDenYmd_To.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtDenYmd_To.orgMaxValue = "9999/12/31"
        Me.txtDenYmd_To.orgMinValue = "0001/01/01"
        Me.txtDenYmd_To.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtDenYmd_To.Size = New System.Drawing.Size(95, 19)
        Me.txtDenYmd_To.TabIndex = 15
        Me.txtDenYmd_To.Value = New Date(2010, 6, 11, 12, 0, 0, 0)
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(177, 170)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(20, 21)
        Me.Label10.TabIndex = 14
        Me.Label10.Text = "～"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtDenYmd_Fr
        '
        Me.txtDenYmd_Fr.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtDenYmd_Fr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtDenYmd_Fr.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtDenYmd_Fr.DisabledForeColor = System.Drawing.Color.Black
        Me.txtDenYmd_Fr.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtDenYmd_Fr.HighlightText = CType(2, GrapeCity.Win.Editors.HighlightText)
        Me.txtDenYmd_Fr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDenYmd_Fr.Location = New System.Drawing.Point(75, 170)
        Me.txtDenYmd_Fr.Name = "txtDenYmd_Fr"
        Me.txtDenYmd_Fr.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtDenYmd_Fr.orgMaxValue = "9999/12/31"
        Me.txtDenYmd_Fr.orgMinValue = "0001/01/01"
        Me.txtDenYmd_Fr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtDenYmd_Fr.Size = New System.Drawing.Size(95, 19)
        Me.txtDenYmd_Fr.TabIndex = 14
        Me.txtDenYmd_Fr.Value = New Date(2010, 6, 11, 12, 0, 0, 0)
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label5.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(0, 170)
        Me.Label5.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(75, 19)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "出力期間"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblGaiyou
        '
        Me.lblGaiyou.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblGaiyou.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblGaiyou.ForeColor = System.Drawing.Color.Black
        Me.lblGaiyou.Location = New System.Drawing.Point(75, 24)
        Me.lblGaiyou.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblGaiyou.Name = "lblGaiyou"
        Me.lblGaiyou.Size = New System.Drawing.Size(545, 120)
        Me.lblGaiyou.TabIndex = 8
        Me.lblGaiyou.Text = resources.GetString("lblGaiyou.Text")
        Me.lblGaiyou.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label4.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(0, 24)
        Me.Label4.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(75, 19)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "処理概要"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblZeiSansyutu
        '
        Me.lblZeiSansyutu.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblZeiSansyutu.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblZeiSansyutu.ForeColor = System.Drawing.Color.Black
        Me.lblZeiSansyutu.Location = New System.Drawing.Point(475, 1)
        Me.lblZeiSansyutu.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblZeiSansyutu.Name = "lblZeiSansyutu"
        Me.lblZeiSansyutu.Size = New System.Drawing.Size(70, 19)
        Me.lblZeiSansyutu.TabIndex = 3
        Me.lblZeiSansyutu.Text = "ＫＫＫＫ"
        Me.lblZeiSansyutu.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(400, 1)
        Me.Label2.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(75, 19)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "税算出法"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlOutKbn
        '
        Me.pnlOutKbn.BackColor = System.Drawing.Color.Transparent
        Me.pnlOutKbn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlOutKbn.Controls.Add(Me.radOutKbn_Sumi)
        Me.pnlOutKbn.Controls.Add(Me.radOutKbn_Mi)
        Me.pnlOutKbn.Location = New System.Drawing.Point(75, 1)
        Me.pnlOutKbn.Name = "pnlOutKbn"
        Me.pnlOutKbn.Size = New System.Drawing.Size(180, 19)
        Me.pnlOutKbn.TabIndex = 1
        '
        'radOutKbn_Sumi
        '
        Me.radOutKbn_Sumi.AutoSize = True
        Me.radOutKbn_Sumi.Location = New System.Drawing.Point(92, 0)
        Me.radOutKbn_Sumi.Name = "radOutKbn_Sumi"
        Me.radOutKbn_Sumi.Size = New System.Drawing.Size(81, 17)
        Me.radOutKbn_Sumi.TabIndex = 1
        Me.radOutKbn_Sumi.Text = "転記済分"
        Me.radOutKbn_Sumi.UseVisualStyleBackColor = True
        '
        'radOutKbn_Mi
        '
        Me.radOutKbn_Mi.AutoSize = True
        Me.radOutKbn_Mi.Checked = True
        Me.radOutKbn_Mi.Location = New System.Drawing.Point(5, 0)
        Me.radOutKbn_Mi.Name = "radOutKbn_Mi"
        Me.radOutKbn_Mi.Size = New System.Drawing.Size(81, 17)
        Me.radOutKbn_Mi.TabIndex = 0
        Me.radOutKbn_Mi.TabStop = True
        Me.radOutKbn_Mi.Text = "未転記分"
        Me.radOutKbn_Mi.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(0, 1)
        Me.Label1.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(75, 19)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "出力区分"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpTenkiKbn
        '
        Me.grpTenkiKbn.BackColor = System.Drawing.Color.Transparent
        Me.grpTenkiKbn.Controls.Add(Me.pnlTenkiKbn)
        Me.grpTenkiKbn.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpTenkiKbn.Location = New System.Drawing.Point(0, 222)
        Me.grpTenkiKbn.Name = "grpTenkiKbn"
        Me.grpTenkiKbn.Size = New System.Drawing.Size(782, 121)
        Me.grpTenkiKbn.TabIndex = 2
        Me.grpTenkiKbn.TabStop = False
        Me.grpTenkiKbn.Text = "転記種類"
        '
        'pnlTenkiKbn
        '
        Me.pnlTenkiKbn.AutoScroll = True
        Me.pnlTenkiKbn.Controls.Add(Me.btnShaTekiyou)
        Me.pnlTenkiKbn.Controls.Add(Me.chkShaFukugou)
        Me.pnlTenkiKbn.Controls.Add(Me.pnlShaTenkiKbn)
        Me.pnlTenkiKbn.Controls.Add(Me.btnSirTekiyou)
        Me.pnlTenkiKbn.Controls.Add(Me.chkSirFukugou)
        Me.pnlTenkiKbn.Controls.Add(Me.pnlSirTenkiKbn)
        Me.pnlTenkiKbn.Controls.Add(Me.btnNykTekiyou)
        Me.pnlTenkiKbn.Controls.Add(Me.chkNykFukugou)
        Me.pnlTenkiKbn.Controls.Add(Me.pnlNykTenkiKbn)
        Me.pnlTenkiKbn.Controls.Add(Me.btnUriTekiyou)
        Me.pnlTenkiKbn.Controls.Add(Me.chkUriFukugou)
        Me.pnlTenkiKbn.Controls.Add(Me.pnlUriTenkiKbn)
        Me.pnlTenkiKbn.Controls.Add(Me.Label9)
        Me.pnlTenkiKbn.Controls.Add(Me.Label8)
        Me.pnlTenkiKbn.Controls.Add(Me.Label7)
        Me.pnlTenkiKbn.Controls.Add(Me.Label6)
        Me.pnlTenkiKbn.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTenkiKbn.Location = New System.Drawing.Point(3, 16)
        Me.pnlTenkiKbn.Name = "pnlTenkiKbn"
        Me.pnlTenkiKbn.Size = New System.Drawing.Size(776, 102)
        Me.pnlTenkiKbn.TabIndex = 0
        '
        'btnShaTekiyou
        '
        Me.btnShaTekiyou.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnShaTekiyou.ForeColor = System.Drawing.Color.White
        Me.btnShaTekiyou.Location = New System.Drawing.Point(650, 63)
        Me.btnShaTekiyou.Name = "btnShaTekiyou"
        Me.btnShaTekiyou.Size = New System.Drawing.Size(84, 21)
        Me.btnShaTekiyou.TabIndex = 25
        Me.btnShaTekiyou.Text = "摘要設定"
        Me.btnShaTekiyou.UseVisualStyleBackColor = False
        '
        'chkShaFukugou
        '
        Me.chkShaFukugou.Location = New System.Drawing.Point(560, 66)
        Me.chkShaFukugou.Name = "chkShaFukugou"
        Me.chkShaFukugou.Size = New System.Drawing.Size(85, 17)
        Me.chkShaFukugou.TabIndex = 24
        Me.chkShaFukugou.Text = "複合仕訳"
        Me.chkShaFukugou.UseVisualStyleBackColor = True
        '
        'pnlShaTenkiKbn
        '
        Me.pnlShaTenkiKbn.BackColor = System.Drawing.Color.Transparent
        Me.pnlShaTenkiKbn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlShaTenkiKbn.Controls.Add(Me.radShaTenkiKbn_None)
        Me.pnlShaTenkiKbn.Controls.Add(Me.radShaTenkiKbn_Gokei)
        Me.pnlShaTenkiKbn.Controls.Add(Me.radShaTenkiKbn_ToriskGrp)
        Me.pnlShaTenkiKbn.Controls.Add(Me.radShaTenkiKbn_DayGrp)
        Me.pnlShaTenkiKbn.Controls.Add(Me.radShaTenkiKbn_Denpyo)
        Me.pnlShaTenkiKbn.Location = New System.Drawing.Point(75, 64)
        Me.pnlShaTenkiKbn.Name = "pnlShaTenkiKbn"
        Me.pnlShaTenkiKbn.Size = New System.Drawing.Size(468, 19)
        Me.pnlShaTenkiKbn.TabIndex = 23
        '
        'radShaTenkiKbn_None
        '
        Me.radShaTenkiKbn_None.AutoSize = True
        Me.radShaTenkiKbn_None.Location = New System.Drawing.Point(381, 0)
        Me.radShaTenkiKbn_None.Name = "radShaTenkiKbn_None"
        Me.radShaTenkiKbn_None.Size = New System.Drawing.Size(81, 17)
        Me.radShaTenkiKbn_None.TabIndex = 4
        Me.radShaTenkiKbn_None.Text = "出力なし"
        Me.radShaTenkiKbn_None.UseVisualStyleBackColor = True
        '
        'radShaTenkiKbn_Gokei
        '
        Me.radShaTenkiKbn_Gokei.AutoSize = True
        Me.radShaTenkiKbn_Gokei.Location = New System.Drawing.Point(294, 0)
        Me.radShaTenkiKbn_Gokei.Name = "radShaTenkiKbn_Gokei"
        Me.radShaTenkiKbn_Gokei.Size = New System.Drawing.Size(81, 17)
        Me.radShaTenkiKbn_Gokei.TabIndex = 3
        Me.radShaTenkiKbn_Gokei.Text = "合計転記"
        Me.radShaTenkiKbn_Gokei.UseVisualStyleBackColor = True
        '
        'radShaTenkiKbn_ToriskGrp
        '
        Me.radShaTenkiKbn_ToriskGrp.AutoSize = True
        Me.radShaTenkiKbn_ToriskGrp.Location = New System.Drawing.Point(179, 0)
        Me.radShaTenkiKbn_ToriskGrp.Name = "radShaTenkiKbn_ToriskGrp"
        Me.radShaTenkiKbn_ToriskGrp.Size = New System.Drawing.Size(109, 17)
        Me.radShaTenkiKbn_ToriskGrp.TabIndex = 2
        Me.radShaTenkiKbn_ToriskGrp.Text = "仕入先別転記"
        Me.radShaTenkiKbn_ToriskGrp.UseVisualStyleBackColor = True
        '
        'radShaTenkiKbn_DayGrp
        '
        Me.radShaTenkiKbn_DayGrp.AutoSize = True
        Me.radShaTenkiKbn_DayGrp.Location = New System.Drawing.Point(92, 0)
        Me.radShaTenkiKbn_DayGrp.Name = "radShaTenkiKbn_DayGrp"
        Me.radShaTenkiKbn_DayGrp.Size = New System.Drawing.Size(81, 17)
        Me.radShaTenkiKbn_DayGrp.TabIndex = 1
        Me.radShaTenkiKbn_DayGrp.Text = "日別転記"
        Me.radShaTenkiKbn_DayGrp.UseVisualStyleBackColor = True
        '
        'radShaTenkiKbn_Denpyo
        '
        Me.radShaTenkiKbn_Denpyo.AutoSize = True
        Me.radShaTenkiKbn_Denpyo.Checked = True
        Me.radShaTenkiKbn_Denpyo.Location = New System.Drawing.Point(5, 0)
        Me.radShaTenkiKbn_Denpyo.Name = "radShaTenkiKbn_Denpyo"
        Me.radShaTenkiKbn_Denpyo.Size = New System.Drawing.Size(81, 17)
        Me.radShaTenkiKbn_Denpyo.TabIndex = 0
        Me.radShaTenkiKbn_Denpyo.TabStop = True
        Me.radShaTenkiKbn_Denpyo.Text = "伝票転記"
        Me.radShaTenkiKbn_Denpyo.UseVisualStyleBackColor = True
        '
        'btnSirTekiyou
        '
        Me.btnSirTekiyou.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSirTekiyou.ForeColor = System.Drawing.Color.White
        Me.btnSirTekiyou.Location = New System.Drawing.Point(650, 42)
        Me.btnSirTekiyou.Name = "btnSirTekiyou"
        Me.btnSirTekiyou.Size = New System.Drawing.Size(84, 21)
        Me.btnSirTekiyou.TabIndex = 22
        Me.btnSirTekiyou.Text = "摘要設定"
        Me.btnSirTekiyou.UseVisualStyleBackColor = False
        '
        'chkSirFukugou
        '
        Me.chkSirFukugou.Location = New System.Drawing.Point(560, 45)
        Me.chkSirFukugou.Name = "chkSirFukugou"
        Me.chkSirFukugou.Size = New System.Drawing.Size(85, 17)
        Me.chkSirFukugou.TabIndex = 21
        Me.chkSirFukugou.Text = "複合仕訳"
        Me.chkSirFukugou.UseVisualStyleBackColor = True
        '
        'pnlSirTenkiKbn
        '
        Me.pnlSirTenkiKbn.BackColor = System.Drawing.Color.Transparent
        Me.pnlSirTenkiKbn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlSirTenkiKbn.Controls.Add(Me.radSirTenkiKbn_None)
        Me.pnlSirTenkiKbn.Controls.Add(Me.radSirTenkiKbn_Gokei)
        Me.pnlSirTenkiKbn.Controls.Add(Me.radSirTenkiKbn_ToriskGrp)
        Me.pnlSirTenkiKbn.Controls.Add(Me.radSirTenkiKbn_DayGrp)
        Me.pnlSirTenkiKbn.Controls.Add(Me.radSirTenkiKbn_Denpyo)
        Me.pnlSirTenkiKbn.Location = New System.Drawing.Point(75, 43)
        Me.pnlSirTenkiKbn.Name = "pnlSirTenkiKbn"
        Me.pnlSirTenkiKbn.Size = New System.Drawing.Size(468, 19)
        Me.pnlSirTenkiKbn.TabIndex = 20
        '
        'radSirTenkiKbn_None
        '
        Me.radSirTenkiKbn_None.AutoSize = True
        Me.radSirTenkiKbn_None.Location = New System.Drawing.Point(381, 0)
        Me.radSirTenkiKbn_None.Name = "radSirTenkiKbn_None"
        Me.radSirTenkiKbn_None.Size = New System.Drawing.Size(81, 17)
        Me.radSirTenkiKbn_None.TabIndex = 4
        Me.radSirTenkiKbn_None.Text = "出力なし"
        Me.radSirTenkiKbn_None.UseVisualStyleBackColor = True
        '
        'radSirTenkiKbn_Gokei
        '
        Me.radSirTenkiKbn_Gokei.AutoSize = True
        Me.radSirTenkiKbn_Gokei.Location = New System.Drawing.Point(294, 0)
        Me.radSirTenkiKbn_Gokei.Name = "radSirTenkiKbn_Gokei"
        Me.radSirTenkiKbn_Gokei.Size = New System.Drawing.Size(81, 17)
        Me.radSirTenkiKbn_Gokei.TabIndex = 3
        Me.radSirTenkiKbn_Gokei.Text = "合計転記"
        Me.radSirTenkiKbn_Gokei.UseVisualStyleBackColor = True
        '
        'radSirTenkiKbn_ToriskGrp
        '
        Me.radSirTenkiKbn_ToriskGrp.AutoSize = True
        Me.radSirTenkiKbn_ToriskGrp.Location = New System.Drawing.Point(179, 0)
        Me.radSirTenkiKbn_ToriskGrp.Name = "radSirTenkiKbn_ToriskGrp"
        Me.radSirTenkiKbn_ToriskGrp.Size = New System.Drawing.Size(109, 17)
        Me.radSirTenkiKbn_ToriskGrp.TabIndex = 2
        Me.radSirTenkiKbn_ToriskGrp.Text = "仕入先別転記"
        Me.radSirTenkiKbn_ToriskGrp.UseVisualStyleBackColor = True
        '
        'radSirTenkiKbn_DayGrp
        '
        Me.radSirTenkiKbn_DayGrp.AutoSize = True
        Me.radSirTenkiKbn_DayGrp.Location = New System.Drawing.Point(92, 0)
        Me.radSirTenkiKbn_DayGrp.Name = "radSirTenkiKbn_DayGrp"
        Me.radSirTenkiKbn_DayGrp.Size = New System.Drawing.Size(81, 17)
        Me.radSirTenkiKbn_DayGrp.TabIndex = 1
        Me.radSirTenkiKbn_DayGrp.Text = "日別転記"
        Me.radSirTenkiKbn_DayGrp.UseVisualStyleBackColor = True
        '
        'radSirTenkiKbn_Denpyo
        '
        Me.radSirTenkiKbn_Denpyo.AutoSize = True
        Me.radSirTenkiKbn_Denpyo.Checked = True
        Me.radSirTenkiKbn_Denpyo.Location = New System.Drawing.Point(5, 0)
        Me.radSirTenkiKbn_Denpyo.Name = "radSirTenkiKbn_Denpyo"
        Me.radSirTenkiKbn_Denpyo.Size = New System.Drawing.Size(81, 17)
        Me.radSirTenkiKbn_Denpyo.TabIndex = 0
        Me.radSirTenkiKbn_Denpyo.TabStop = True
        Me.radSirTenkiKbn_Denpyo.Text = "伝票転記"
        Me.radSirTenkiKbn_Denpyo.UseVisualStyleBackColor = True
        '
        'btnNykTekiyou
        '
        Me.btnNykTekiyou.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnNykTekiyou.ForeColor = System.Drawing.Color.White
        Me.btnNykTekiyou.Location = New System.Drawing.Point(650, 21)
        Me.btnNykTekiyou.Name = "btnNykTekiyou"
        Me.btnNykTekiyou.Size = New System.Drawing.Size(84, 21)
        Me.btnNykTekiyou.TabIndex = 19
        Me.btnNykTekiyou.Text = "摘要設定"
        Me.btnNykTekiyou.UseVisualStyleBackColor = False
        '
        'chkNykFukugou
        '
        Me.chkNykFukugou.Location = New System.Drawing.Point(560, 24)
        Me.chkNykFukugou.Name = "chkNykFukugou"
        Me.chkNykFukugou.Size = New System.Drawing.Size(85, 17)
        Me.chkNykFukugou.TabIndex = 18
        Me.chkNykFukugou.Text = "複合仕訳"
        Me.chkNykFukugou.UseVisualStyleBackColor = True
        '
        'pnlNykTenkiKbn
        '
        Me.pnlNykTenkiKbn.BackColor = System.Drawing.Color.Transparent
        Me.pnlNykTenkiKbn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlNykTenkiKbn.Controls.Add(Me.radNykTenkiKbn_None)
        Me.pnlNykTenkiKbn.Controls.Add(Me.radNykTenkiKbn_Gokei)
        Me.pnlNykTenkiKbn.Controls.Add(Me.radNykTenkiKbn_ToriskGrp)
        Me.pnlNykTenkiKbn.Controls.Add(Me.radNykTenkiKbn_DayGrp)
        Me.pnlNykTenkiKbn.Controls.Add(Me.radNykTenkiKbn_Denpyo)
        Me.pnlNykTenkiKbn.Location = New System.Drawing.Point(75, 22)
        Me.pnlNykTenkiKbn.Name = "pnlNykTenkiKbn"
        Me.pnlNykTenkiKbn.Size = New System.Drawing.Size(468, 19)
        Me.pnlNykTenkiKbn.TabIndex = 17
        '
        'radNykTenkiKbn_None
        '
        Me.radNykTenkiKbn_None.AutoSize = True
        Me.radNykTenkiKbn_None.Location = New System.Drawing.Point(381, 0)
        Me.radNykTenkiKbn_None.Name = "radNykTenkiKbn_None"
        Me.radNykTenkiKbn_None.Size = New System.Drawing.Size(81, 17)
        Me.radNykTenkiKbn_None.TabIndex = 4
        Me.radNykTenkiKbn_None.Text = "出力なし"
        Me.radNykTenkiKbn_None.UseVisualStyleBackColor = True
        '
        'radNykTenkiKbn_Gokei
        '
        Me.radNykTenkiKbn_Gokei.AutoSize = True
        Me.radNykTenkiKbn_Gokei.Location = New System.Drawing.Point(294, 0)
        Me.radNykTenkiKbn_Gokei.Name = "radNykTenkiKbn_Gokei"
        Me.radNykTenkiKbn_Gokei.Size = New System.Drawing.Size(81, 17)
        Me.radNykTenkiKbn_Gokei.TabIndex = 3
        Me.radNykTenkiKbn_Gokei.Text = "合計転記"
        Me.radNykTenkiKbn_Gokei.UseVisualStyleBackColor = True
        '
        'radNykTenkiKbn_ToriskGrp
        '
        Me.radNykTenkiKbn_ToriskGrp.AutoSize = True
        Me.radNykTenkiKbn_ToriskGrp.Location = New System.Drawing.Point(179, 0)
        Me.radNykTenkiKbn_ToriskGrp.Name = "radNykTenkiKbn_ToriskGrp"
        Me.radNykTenkiKbn_ToriskGrp.Size = New System.Drawing.Size(109, 17)
        Me.radNykTenkiKbn_ToriskGrp.TabIndex = 2
        Me.radNykTenkiKbn_ToriskGrp.Text = "得意先別転記"
        Me.radNykTenkiKbn_ToriskGrp.UseVisualStyleBackColor = True
        '
        'radNykTenkiKbn_DayGrp
        '
        Me.radNykTenkiKbn_DayGrp.AutoSize = True
        Me.radNykTenkiKbn_DayGrp.Location = New System.Drawing.Point(92, 0)
        Me.radNykTenkiKbn_DayGrp.Name = "radNykTenkiKbn_DayGrp"
        Me.radNykTenkiKbn_DayGrp.Size = New System.Drawing.Size(81, 17)
        Me.radNykTenkiKbn_DayGrp.TabIndex = 1
        Me.radNykTenkiKbn_DayGrp.Text = "日別転記"
        Me.radNykTenkiKbn_DayGrp.UseVisualStyleBackColor = True
        '
        'radNykTenkiKbn_Denpyo
        '
        Me.radNykTenkiKbn_Denpyo.AutoSize = True
        Me.radNykTenkiKbn_Denpyo.Checked = True
        Me.radNykTenkiKbn_Denpyo.Location = New System.Drawing.Point(5, 0)
        Me.radNykTenkiKbn_Denpyo.Name = "radNykTenkiKbn_Denpyo"
        Me.radNykTenkiKbn_Denpyo.Size = New System.Drawing.Size(81, 17)
        Me.radNykTenkiKbn_Denpyo.TabIndex = 0
        Me.radNykTenkiKbn_Denpyo.TabStop = True
        Me.radNykTenkiKbn_Denpyo.Text = "伝票転記"
        Me.radNykTenkiKbn_Denpyo.UseVisualStyleBackColor = True
        '
        'btnUriTekiyou
        '
        Me.btnUriTekiyou.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnUriTekiyou.ForeColor = System.Drawing.Color.White
        Me.btnUriTekiyou.Location = New System.Drawing.Point(650, 0)
        Me.btnUriTekiyou.Name = "btnUriTekiyou"
        Me.btnUriTekiyou.Size = New System.Drawing.Size(84, 21)
        Me.btnUriTekiyou.TabIndex = 16
        Me.btnUriTekiyou.Text = "摘要設定"
        Me.btnUriTekiyou.UseVisualStyleBackColor = False
        '
        'chkUriFukugou
        '
        Me.chkUriFukugou.Location = New System.Drawing.Point(560, 3)
        Me.chkUriFukugou.Name = "chkUriFukugou"
        Me.chkUriFukugou.Size = New System.Drawing.Size(85, 17)
        Me.chkUriFukugou.TabIndex = 15
        Me.chkUriFukugou.Text = "複合仕訳"
        Me.chkUriFukugou.UseVisualStyleBackColor = True
        '
        'pnlUriTenkiKbn
        '
        Me.pnlUriTenkiKbn.BackColor = System.Drawing.Color.Transparent
        Me.pnlUriTenkiKbn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlUriTenkiKbn.Controls.Add(Me.radUriTenkiKbn_None)
        Me.pnlUriTenkiKbn.Controls.Add(Me.radUriTenkiKbn_Gokei)
        Me.pnlUriTenkiKbn.Controls.Add(Me.radUriTenkiKbn_ToriskGrp)
        Me.pnlUriTenkiKbn.Controls.Add(Me.radUriTenkiKbn_DayGrp)
        Me.pnlUriTenkiKbn.Controls.Add(Me.radUriTenkiKbn_Denpyo)
        Me.pnlUriTenkiKbn.Location = New System.Drawing.Point(75, 1)
        Me.pnlUriTenkiKbn.Name = "pnlUriTenkiKbn"
        Me.pnlUriTenkiKbn.Size = New System.Drawing.Size(468, 19)
        Me.pnlUriTenkiKbn.TabIndex = 14
        '
        'radUriTenkiKbn_None
        '
        Me.radUriTenkiKbn_None.AutoSize = True
        Me.radUriTenkiKbn_None.Location = New System.Drawing.Point(381, 0)
        Me.radUriTenkiKbn_None.Name = "radUriTenkiKbn_None"
        Me.radUriTenkiKbn_None.Size = New System.Drawing.Size(81, 17)
        Me.radUriTenkiKbn_None.TabIndex = 4
        Me.radUriTenkiKbn_None.Text = "出力なし"
        Me.radUriTenkiKbn_None.UseVisualStyleBackColor = True
        '
        'radUriTenkiKbn_Gokei
        '
        Me.radUriTenkiKbn_Gokei.AutoSize = True
        Me.radUriTenkiKbn_Gokei.Location = New System.Drawing.Point(294, 0)
        Me.radUriTenkiKbn_Gokei.Name = "radUriTenkiKbn_Gokei"
        Me.radUriTenkiKbn_Gokei.Size = New System.Drawing.Size(81, 17)
        Me.radUriTenkiKbn_Gokei.TabIndex = 3
        Me.radUriTenkiKbn_Gokei.Text = "合計転記"
        Me.radUriTenkiKbn_Gokei.UseVisualStyleBackColor = True
        '
        'radUriTenkiKbn_ToriskGrp
        '
        Me.radUriTenkiKbn_ToriskGrp.AutoSize = True
        Me.radUriTenkiKbn_ToriskGrp.Location = New System.Drawing.Point(179, 0)
        Me.radUriTenkiKbn_ToriskGrp.Name = "radUriTenkiKbn_ToriskGrp"
        Me.radUriTenkiKbn_ToriskGrp.Size = New System.Drawing.Size(109, 17)
        Me.radUriTenkiKbn_ToriskGrp.TabIndex = 2
        Me.radUriTenkiKbn_ToriskGrp.Text = "得意先別転記"
        Me.radUriTenkiKbn_ToriskGrp.UseVisualStyleBackColor = True
        '
        'radUriTenkiKbn_DayGrp
        '
        Me.radUriTenkiKbn_DayGrp.AutoSize = True
        Me.radUriTenkiKbn_DayGrp.Location = New System.Drawing.Point(92, 0)
        Me.radUriTenkiKbn_DayGrp.Name = "radUriTenkiKbn_DayGrp"
        Me.radUriTenkiKbn_DayGrp.Size = New System.Drawing.Size(81, 17)
        Me.radUriTenkiKbn_DayGrp.TabIndex = 1
        Me.radUriTenkiKbn_DayGrp.Text = "日別転記"
        Me.radUriTenkiKbn_DayGrp.UseVisualStyleBackColor = True
        '
        'radUriTenkiKbn_Denpyo
        '
        Me.radUriTenkiKbn_Denpyo.AutoSize = True
        Me.radUriTenkiKbn_Denpyo.Checked = True
        Me.radUriTenkiKbn_Denpyo.Location = New System.Drawing.Point(5, 0)
        Me.radUriTenkiKbn_Denpyo.Name = "radUriTenkiKbn_Denpyo"
        Me.radUriTenkiKbn_Denpyo.Size = New System.Drawing.Size(81, 17)
        Me.radUriTenkiKbn_Denpyo.TabIndex = 0
        Me.radUriTenkiKbn_Denpyo.TabStop = True
        Me.radUriTenkiKbn_Denpyo.Text = "伝票転記"
        Me.radUriTenkiKbn_Denpyo.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label9.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(0, 64)
        Me.Label9.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(75, 19)
        Me.Label9.TabIndex = 11
        Me.Label9.Text = "支払"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label8.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(0, 43)
        Me.Label8.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(75, 19)
        Me.Label8.TabIndex = 9
        Me.Label8.Text = "仕入"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label7.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(0, 22)
        Me.Label7.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(75, 19)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "入金"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label6.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(0, 1)
        Me.Label6.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(75, 19)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "売上"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlSetumei
        '
        Me.pnlSetumei.BackColor = System.Drawing.Color.Transparent
        Me.pnlSetumei.Controls.Add(Me.lblSetumei)
        Me.pnlSetumei.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlSetumei.Location = New System.Drawing.Point(0, 379)
        Me.pnlSetumei.Name = "pnlSetumei"
        Me.pnlSetumei.Size = New System.Drawing.Size(784, 27)
        Me.pnlSetumei.TabIndex = 2
        '
        'lblSetumei
        '
        Me.lblSetumei.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblSetumei.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSetumei.Location = New System.Drawing.Point(0, 0)
        Me.lblSetumei.Name = "lblSetumei"
        Me.lblSetumei.Size = New System.Drawing.Size(784, 27)
        Me.lblSetumei.TabIndex = 0
        Me.lblSetumei.Text = "項目説明文"
        Me.lblSetumei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'XlsxReport1
        '
        Me.XlsxReport1.TemporaryPath = Nothing
        '
        'FRM_F23_001
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(784, 448)
        Me.Controls.Add(Me.pnlSetumei)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(760, 452)
        Me.Name = "FRM_F23_001"
        Me.Text = "奉行i仕訳作成"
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
        Me.pnlSyutuKjn.ResumeLayout(False)
        Me.pnlSyutuKjn.PerformLayout()
        CType(Me.txtDenYmd_To, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDenYmd_Fr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlOutKbn.ResumeLayout(False)
        Me.pnlOutKbn.PerformLayout()
        Me.grpTenkiKbn.ResumeLayout(False)
        Me.pnlTenkiKbn.ResumeLayout(False)
        Me.pnlShaTenkiKbn.ResumeLayout(False)
        Me.pnlShaTenkiKbn.PerformLayout()
        Me.pnlSirTenkiKbn.ResumeLayout(False)
        Me.pnlSirTenkiKbn.PerformLayout()
        Me.pnlNykTenkiKbn.ResumeLayout(False)
        Me.pnlNykTenkiKbn.PerformLayout()
        Me.pnlUriTenkiKbn.ResumeLayout(False)
        Me.pnlUriTenkiKbn.PerformLayout()
        Me.pnlSetumei.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Ani_ProgressRev1 As Ani_ProgressRev
    Friend WithEvents grpJoken As System.Windows.Forms.GroupBox
    Friend WithEvents pnlJoken As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents grpTenkiKbn As System.Windows.Forms.GroupBox
    Friend WithEvents pnlTenkiKbn As System.Windows.Forms.Panel
    Friend WithEvents pnlSetumei As System.Windows.Forms.Panel
    Friend WithEvents lblSetumei As System.Windows.Forms.Label
    Friend WithEvents pnlOutKbn As System.Windows.Forms.Panel
    Friend WithEvents radOutKbn_Sumi As Ctl_ColorRadio
    Friend WithEvents radOutKbn_Mi As Ctl_ColorRadio
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lblZeiSansyutu As System.Windows.Forms.Label
    Friend WithEvents lblGaiyou As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtDenYmd_To As Ctl_GcColorDate
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtDenYmd_Fr As Ctl_GcColorDate
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents pnlUriTenkiKbn As System.Windows.Forms.Panel
    Friend WithEvents radUriTenkiKbn_DayGrp As Ctl_ColorRadio
    Friend WithEvents radUriTenkiKbn_Denpyo As Ctl_ColorRadio
    Friend WithEvents radUriTenkiKbn_None As Ctl_ColorRadio
    Friend WithEvents radUriTenkiKbn_Gokei As Ctl_ColorRadio
    Friend WithEvents radUriTenkiKbn_ToriskGrp As Ctl_ColorRadio
    Friend WithEvents chkUriFukugou As Ctl_ColorCheck
    Friend WithEvents btnUriTekiyou As System.Windows.Forms.Button
    Friend WithEvents btnNykTekiyou As System.Windows.Forms.Button
    Friend WithEvents chkNykFukugou As Ctl_ColorCheck
    Friend WithEvents pnlNykTenkiKbn As System.Windows.Forms.Panel
    Friend WithEvents radNykTenkiKbn_None As Ctl_ColorRadio
    Friend WithEvents radNykTenkiKbn_Gokei As Ctl_ColorRadio
    Friend WithEvents radNykTenkiKbn_ToriskGrp As Ctl_ColorRadio
    Friend WithEvents radNykTenkiKbn_DayGrp As Ctl_ColorRadio
    Friend WithEvents radNykTenkiKbn_Denpyo As Ctl_ColorRadio
    Friend WithEvents btnShaTekiyou As System.Windows.Forms.Button
    Friend WithEvents chkShaFukugou As Ctl_ColorCheck
    Friend WithEvents pnlShaTenkiKbn As System.Windows.Forms.Panel
    Friend WithEvents radShaTenkiKbn_None As Ctl_ColorRadio
    Friend WithEvents radShaTenkiKbn_Gokei As Ctl_ColorRadio
    Friend WithEvents radShaTenkiKbn_ToriskGrp As Ctl_ColorRadio
    Friend WithEvents radShaTenkiKbn_DayGrp As Ctl_ColorRadio
    Friend WithEvents radShaTenkiKbn_Denpyo As Ctl_ColorRadio
    Friend WithEvents btnSirTekiyou As System.Windows.Forms.Button
    Friend WithEvents chkSirFukugou As Ctl_ColorCheck
    Friend WithEvents pnlSirTenkiKbn As System.Windows.Forms.Panel
    Friend WithEvents radSirTenkiKbn_None As Ctl_ColorRadio
    Friend WithEvents radSirTenkiKbn_Gokei As Ctl_ColorRadio
    Friend WithEvents radSirTenkiKbn_ToriskGrp As Ctl_ColorRadio
    Friend WithEvents radSirTenkiKbn_DayGrp As Ctl_ColorRadio
    Friend WithEvents radSirTenkiKbn_Denpyo As Ctl_ColorRadio
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents XlsxReport1 As AdvanceSoftware.VBReport.CellReport
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents pnlSyutuKjn As System.Windows.Forms.Panel
    Friend WithEvents radSyutuKjn_Den As Ctl_ColorRadio
    Friend WithEvents radSyutuKjn_Sime As Ctl_ColorRadio
    Friend WithEvents lblSyutuKjn_Title As System.Windows.Forms.Label
End Class
