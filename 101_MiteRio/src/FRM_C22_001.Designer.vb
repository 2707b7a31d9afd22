<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_C22_001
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_C22_001))
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.txtTorikomiYmdFr = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.txtTorikomiYmdTo = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.btnImport = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnSansyo = New System.Windows.Forms.Button()
        Me.txtFilePath = New MiteRio.Ctl_GcColorText(Me.components)
        Me.pnlDelete = New System.Windows.Forms.Panel()
        Me.radSha = New MiteRio.Ctl_ColorRadio()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.radNyk = New MiteRio.Ctl_ColorRadio()
        Me.radImp_Prd = New MiteRio.Ctl_ColorRadio()
        Me.radEst = New MiteRio.Ctl_ColorRadio()
        Me.radImp_Sha = New MiteRio.Ctl_ColorRadio()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtDenNo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton2 = New GrapeCity.Win.Editors.DropDownButton()
        Me.radImp_Mit = New MiteRio.Ctl_ColorRadio()
        Me.lblDenNo_Title = New System.Windows.Forms.Label()
        Me.radImp_Nsk = New MiteRio.Ctl_ColorRadio()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.radImp_Nyk = New MiteRio.Ctl_ColorRadio()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.radDelete_Uri = New MiteRio.Ctl_ColorRadio()
        Me.radDelete_Jyu = New MiteRio.Ctl_ColorRadio()
        Me.radDelete_Htu = New MiteRio.Ctl_ColorRadio()
        Me.radDelete_Sir = New MiteRio.Ctl_ColorRadio()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.pnlSetumei = New System.Windows.Forms.Panel()
        Me.btnImportantPoints = New System.Windows.Forms.Button()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.pnlImport = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.radKugiri_Comma = New MiteRio.Ctl_ColorRadio()
        Me.radKugiri_Tab = New MiteRio.Ctl_ColorRadio()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.radMoji_UTF8 = New MiteRio.Ctl_ColorRadio()
        Me.radMoji_ShiftJIS = New MiteRio.Ctl_ColorRadio()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnSettei = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.radImp_Htu = New MiteRio.Ctl_ColorRadio()
        Me.radImp_Uri = New MiteRio.Ctl_ColorRadio()
        Me.radImp_Sir = New MiteRio.Ctl_ColorRadio()
        Me.radImp_Jyu = New MiteRio.Ctl_ColorRadio()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.radAllErr = New MiteRio.Ctl_ColorRadio()
        Me.radSeijoOnly = New MiteRio.Ctl_ColorRadio()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.chkKoumokuId = New MiteRio.Ctl_ColorCheck()
        Me.bgWorkerKousin = New System.ComponentModel.BackgroundWorker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        CType(Me.txtTorikomiYmdFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTorikomiYmdTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFilePath, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDelete.SuspendLayout()
        CType(Me.txtDenNo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        Me.pnlSetumei.SuspendLayout()
        Me.pnlImport.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.Location = New System.Drawing.Point(0, 440)
        Me.pnlFoot.Size = New System.Drawing.Size(874, 42)
        Me.pnlFoot.TabIndex = 1
        '
        'btnF5
        '
        Me.btnF5.TabIndex = 0
        Me.btnF5.Text = ""
        '
        'btnF6
        '
        Me.btnF6.TabIndex = 1
        Me.btnF6.Text = ""
        '
        'btnF12
        '
        Me.btnF12.TabIndex = 7
        '
        'btnF7
        '
        Me.btnF7.TabIndex = 2
        Me.btnF7.Text = ""
        '
        'btnF11
        '
        Me.btnF11.TabIndex = 6
        Me.btnF11.Text = ""
        '
        'btnF8
        '
        Me.btnF8.TabIndex = 3
        Me.btnF8.Text = ""
        '
        'btnF10
        '
        Me.btnF10.TabIndex = 5
        Me.btnF10.Text = ""
        '
        'btnF9
        '
        Me.btnF9.TabIndex = 4
        Me.btnF9.Text = ""
        '
        'pnlTitle
        '
        Me.pnlTitle.Size = New System.Drawing.Size(874, 34)
        Me.lblFrmTitle.Text = "伝票インポート"
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.pnlImport)
        Me.pnl1.Controls.Add(Me.pnlSetumei)
        Me.pnl1.Controls.Add(Me.pnlDelete)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(874, 406)
        Me.pnl1.TabIndex = 0
        '
        'txtTorikomiYmdFr
        '
        Me.txtTorikomiYmdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTorikomiYmdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTorikomiYmdFr.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTorikomiYmdFr.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTorikomiYmdFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTorikomiYmdFr.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtTorikomiYmdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTorikomiYmdFr.Location = New System.Drawing.Point(114, 111)
        Me.txtTorikomiYmdFr.Name = "txtTorikomiYmdFr"
        Me.txtTorikomiYmdFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Nullify
        Me.txtTorikomiYmdFr.orgMaxValue = "9999/12/31"
        Me.txtTorikomiYmdFr.orgMinValue = "0001/01/01"
        Me.txtTorikomiYmdFr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.GcShortcut1.SetShortcuts(Me.txtTorikomiYmdFr, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.F2, System.Windows.Forms.Keys.F5, CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Enter), System.Windows.Forms.Keys)}, New Object() {Me.txtTorikomiYmdFr, Me.txtTorikomiYmdFr, Me.txtTorikomiYmdFr}, New String() {"ShortcutClear", "SetNow", "ApplyRecommendedValue"}))
        Me.txtTorikomiYmdFr.Size = New System.Drawing.Size(120, 19)
        Me.txtTorikomiYmdFr.TabIndex = 2
        Me.txtTorikomiYmdFr.Value = New Date(2014, 6, 13, 9, 16, 39, 0)
        '
        'txtTorikomiYmdTo
        '
        Me.txtTorikomiYmdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTorikomiYmdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTorikomiYmdTo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTorikomiYmdTo.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTorikomiYmdTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTorikomiYmdTo.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtTorikomiYmdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTorikomiYmdTo.Location = New System.Drawing.Point(266, 111)
        Me.txtTorikomiYmdTo.Name = "txtTorikomiYmdTo"
        Me.txtTorikomiYmdTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Nullify
        Me.txtTorikomiYmdTo.orgMaxValue = "9999/12/31"
        Me.txtTorikomiYmdTo.orgMinValue = "0001/01/01"
        Me.txtTorikomiYmdTo.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.GcShortcut1.SetShortcuts(Me.txtTorikomiYmdTo, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.F2, System.Windows.Forms.Keys.F5, CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Enter), System.Windows.Forms.Keys)}, New Object() {Me.txtTorikomiYmdTo, Me.txtTorikomiYmdTo, Me.txtTorikomiYmdTo}, New String() {"ShortcutClear", "SetNow", "ApplyRecommendedValue"}))
        Me.txtTorikomiYmdTo.Size = New System.Drawing.Size(120, 19)
        Me.txtTorikomiYmdTo.TabIndex = 3
        Me.txtTorikomiYmdTo.Value = New Date(2014, 6, 13, 9, 16, 39, 0)
        '
        'btnImport
        '
        Me.btnImport.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnImport.ForeColor = System.Drawing.Color.White
        Me.btnImport.Location = New System.Drawing.Point(690, 100)
        Me.btnImport.Name = "btnImport"
        Me.btnImport.Size = New System.Drawing.Size(170, 48)
        Me.btnImport.TabIndex = 6
        Me.btnImport.Text = "インポート(&I)"
        Me.btnImport.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 86)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(105, 13)
        Me.Label4.TabIndex = 17
        Me.Label4.Text = "データファイル"
        '
        'btnSansyo
        '
        Me.btnSansyo.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSansyo.ForeColor = System.Drawing.Color.White
        Me.btnSansyo.Location = New System.Drawing.Point(581, 100)
        Me.btnSansyo.Name = "btnSansyo"
        Me.btnSansyo.Size = New System.Drawing.Size(103, 23)
        Me.btnSansyo.TabIndex = 4
        Me.btnSansyo.Text = "参照(&S)"
        Me.btnSansyo.UseVisualStyleBackColor = False
        '
        'txtFilePath
        '
        Me.txtFilePath.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtFilePath.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtFilePath.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtFilePath.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtFilePath.DisabledForeColor = System.Drawing.Color.Black
        Me.txtFilePath.DropDown.AllowDrop = False
        Me.txtFilePath.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtFilePath.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtFilePath.HighlightText = True
        Me.txtFilePath.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtFilePath.Location = New System.Drawing.Point(15, 102)
        Me.txtFilePath.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtFilePath.Name = "txtFilePath"
        Me.txtFilePath.Size = New System.Drawing.Size(561, 19)
        Me.txtFilePath.TabIndex = 3
        '
        'pnlDelete
        '
        Me.pnlDelete.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlDelete.Controls.Add(Me.Label1)
        Me.pnlDelete.Controls.Add(Me.radSha)
        Me.pnlDelete.Controls.Add(Me.Label13)
        Me.pnlDelete.Controls.Add(Me.radNyk)
        Me.pnlDelete.Controls.Add(Me.txtTorikomiYmdTo)
        Me.pnlDelete.Controls.Add(Me.radImp_Prd)
        Me.pnlDelete.Controls.Add(Me.radEst)
        Me.pnlDelete.Controls.Add(Me.txtTorikomiYmdFr)
        Me.pnlDelete.Controls.Add(Me.radImp_Sha)
        Me.pnlDelete.Controls.Add(Me.Label12)
        Me.pnlDelete.Controls.Add(Me.txtDenNo)
        Me.pnlDelete.Controls.Add(Me.radImp_Mit)
        Me.pnlDelete.Controls.Add(Me.lblDenNo_Title)
        Me.pnlDelete.Controls.Add(Me.radImp_Nsk)
        Me.pnlDelete.Controls.Add(Me.Label19)
        Me.pnlDelete.Controls.Add(Me.radImp_Nyk)
        Me.pnlDelete.Controls.Add(Me.btnDelete)
        Me.pnlDelete.Controls.Add(Me.Panel4)
        Me.pnlDelete.Controls.Add(Me.Label9)
        Me.pnlDelete.Controls.Add(Me.Label8)
        Me.pnlDelete.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlDelete.Location = New System.Drawing.Point(0, 238)
        Me.pnlDelete.Name = "pnlDelete"
        Me.pnlDelete.Size = New System.Drawing.Size(870, 164)
        Me.pnlDelete.TabIndex = 4
        '
        'radSha
        '
        Me.radSha.AutoSize = True
        Me.radSha.Location = New System.Drawing.Point(750, 91)
        Me.radSha.Name = "radSha"
        Me.radSha.Size = New System.Drawing.Size(53, 17)
        Me.radSha.TabIndex = 7
        Me.radSha.Text = "支払"
        Me.radSha.UseVisualStyleBackColor = True
        Me.radSha.Visible = False
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(238, 114)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(21, 13)
        Me.Label13.TabIndex = 10
        Me.Label13.Text = "～"
        '
        'radNyk
        '
        Me.radNyk.AutoSize = True
        Me.radNyk.Location = New System.Drawing.Point(691, 91)
        Me.radNyk.Name = "radNyk"
        Me.radNyk.Size = New System.Drawing.Size(53, 17)
        Me.radNyk.TabIndex = 6
        Me.radNyk.Text = "入金"
        Me.radNyk.UseVisualStyleBackColor = True
        Me.radNyk.Visible = False
        '
        'radImp_Prd
        '
        Me.radImp_Prd.AutoSize = True
        Me.radImp_Prd.Location = New System.Drawing.Point(783, 28)
        Me.radImp_Prd.Name = "radImp_Prd"
        Me.radImp_Prd.Size = New System.Drawing.Size(53, 17)
        Me.radImp_Prd.TabIndex = 1
        Me.radImp_Prd.Text = "生産"
        Me.radImp_Prd.UseVisualStyleBackColor = True
        Me.radImp_Prd.Visible = False
        '
        'radEst
        '
        Me.radEst.AutoSize = True
        Me.radEst.Location = New System.Drawing.Point(741, 64)
        Me.radEst.Name = "radEst"
        Me.radEst.Size = New System.Drawing.Size(53, 17)
        Me.radEst.TabIndex = 1
        Me.radEst.Text = "見積"
        Me.radEst.UseVisualStyleBackColor = True
        Me.radEst.Visible = False
        '
        'radImp_Sha
        '
        Me.radImp_Sha.AutoSize = True
        Me.radImp_Sha.Location = New System.Drawing.Point(639, 28)
        Me.radImp_Sha.Name = "radImp_Sha"
        Me.radImp_Sha.Size = New System.Drawing.Size(53, 17)
        Me.radImp_Sha.TabIndex = 1
        Me.radImp_Sha.Text = "支払"
        Me.radImp_Sha.UseVisualStyleBackColor = True
        Me.radImp_Sha.Visible = False
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label12.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Location = New System.Drawing.Point(21, 111)
        Me.Label12.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(91, 19)
        Me.Label12.TabIndex = 7
        Me.Label12.Text = "取込日"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        Me.txtDenNo.Format = "Aa9"
        Me.txtDenNo.HighlightText = True
        Me.txtDenNo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDenNo.Location = New System.Drawing.Point(114, 132)
        Me.txtDenNo.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtDenNo.MaxLength = 9
        Me.txtDenNo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtDenNo.Name = "txtDenNo"
        Me.txtDenNo.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton2})
        Me.txtDenNo.Size = New System.Drawing.Size(90, 19)
        Me.txtDenNo.TabIndex = 4
        Me.txtDenNo.Text = "XXXXQXXXX"
        '
        'DropDownButton2
        '
        Me.DropDownButton2.Name = "DropDownButton2"
        '
        'radImp_Mit
        '
        Me.radImp_Mit.AutoSize = True
        Me.radImp_Mit.Location = New System.Drawing.Point(647, 5)
        Me.radImp_Mit.Name = "radImp_Mit"
        Me.radImp_Mit.Size = New System.Drawing.Size(53, 17)
        Me.radImp_Mit.TabIndex = 1
        Me.radImp_Mit.Text = "見積"
        Me.radImp_Mit.UseVisualStyleBackColor = True
        Me.radImp_Mit.Visible = False
        '
        'lblDenNo_Title
        '
        Me.lblDenNo_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblDenNo_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDenNo_Title.ForeColor = System.Drawing.Color.Black
        Me.lblDenNo_Title.Location = New System.Drawing.Point(21, 132)
        Me.lblDenNo_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblDenNo_Title.Name = "lblDenNo_Title"
        Me.lblDenNo_Title.Size = New System.Drawing.Size(92, 19)
        Me.lblDenNo_Title.TabIndex = 6
        Me.lblDenNo_Title.Text = "受注No"
        Me.lblDenNo_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'radImp_Nsk
        '
        Me.radImp_Nsk.AutoSize = True
        Me.radImp_Nsk.Location = New System.Drawing.Point(711, 28)
        Me.radImp_Nsk.Name = "radImp_Nsk"
        Me.radImp_Nsk.Size = New System.Drawing.Size(67, 17)
        Me.radImp_Nsk.TabIndex = 1
        Me.radImp_Nsk.Text = "入出庫"
        Me.radImp_Nsk.UseVisualStyleBackColor = True
        Me.radImp_Nsk.Visible = False
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(59, 45)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(413, 13)
        Me.Label19.TabIndex = 3
        Me.Label19.Text = "・　出荷済みの受注伝票、入荷済みの発注伝票は削除されません"
        '
        'radImp_Nyk
        '
        Me.radImp_Nyk.AutoSize = True
        Me.radImp_Nyk.Location = New System.Drawing.Point(567, 28)
        Me.radImp_Nyk.Name = "radImp_Nyk"
        Me.radImp_Nyk.Size = New System.Drawing.Size(53, 17)
        Me.radImp_Nyk.TabIndex = 1
        Me.radImp_Nyk.Text = "入金"
        Me.radImp_Nyk.UseVisualStyleBackColor = True
        Me.radImp_Nyk.Visible = False
        '
        'btnDelete
        '
        Me.btnDelete.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnDelete.ForeColor = System.Drawing.Color.White
        Me.btnDelete.Location = New System.Drawing.Point(392, 110)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(150, 41)
        Me.btnDelete.TabIndex = 5
        Me.btnDelete.Text = "削除実行(&D)"
        Me.btnDelete.UseVisualStyleBackColor = False
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.radDelete_Uri)
        Me.Panel4.Controls.Add(Me.radDelete_Jyu)
        Me.Panel4.Controls.Add(Me.radDelete_Htu)
        Me.Panel4.Controls.Add(Me.radDelete_Sir)
        Me.Panel4.Location = New System.Drawing.Point(24, 83)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(324, 19)
        Me.Panel4.TabIndex = 1
        '
        'radDelete_Uri
        '
        Me.radDelete_Uri.AutoSize = True
        Me.radDelete_Uri.Location = New System.Drawing.Point(75, 0)
        Me.radDelete_Uri.Name = "radDelete_Uri"
        Me.radDelete_Uri.Size = New System.Drawing.Size(53, 17)
        Me.radDelete_Uri.TabIndex = 3
        Me.radDelete_Uri.Text = "売上"
        Me.radDelete_Uri.UseVisualStyleBackColor = True
        '
        'radDelete_Jyu
        '
        Me.radDelete_Jyu.AutoSize = True
        Me.radDelete_Jyu.Checked = True
        Me.radDelete_Jyu.Location = New System.Drawing.Point(3, 0)
        Me.radDelete_Jyu.Name = "radDelete_Jyu"
        Me.radDelete_Jyu.Size = New System.Drawing.Size(53, 17)
        Me.radDelete_Jyu.TabIndex = 2
        Me.radDelete_Jyu.TabStop = True
        Me.radDelete_Jyu.Text = "受注"
        Me.radDelete_Jyu.UseVisualStyleBackColor = True
        '
        'radDelete_Htu
        '
        Me.radDelete_Htu.AutoSize = True
        Me.radDelete_Htu.Location = New System.Drawing.Point(147, 0)
        Me.radDelete_Htu.Name = "radDelete_Htu"
        Me.radDelete_Htu.Size = New System.Drawing.Size(53, 17)
        Me.radDelete_Htu.TabIndex = 4
        Me.radDelete_Htu.Text = "発注"
        Me.radDelete_Htu.UseVisualStyleBackColor = True
        '
        'radDelete_Sir
        '
        Me.radDelete_Sir.AutoSize = True
        Me.radDelete_Sir.Location = New System.Drawing.Point(219, 0)
        Me.radDelete_Sir.Name = "radDelete_Sir"
        Me.radDelete_Sir.Size = New System.Drawing.Size(53, 17)
        Me.radDelete_Sir.TabIndex = 5
        Me.radDelete_Sir.Text = "仕入"
        Me.radDelete_Sir.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(13, 28)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(343, 13)
        Me.Label9.TabIndex = 1
        Me.Label9.Text = "データインポートで作成した伝票を一括削除します。"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(2, 4)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(147, 13)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "インポートデータ削除"
        '
        'pnlSetumei
        '
        Me.pnlSetumei.Controls.Add(Me.btnImportantPoints)
        Me.pnlSetumei.Controls.Add(Me.Label18)
        Me.pnlSetumei.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlSetumei.Location = New System.Drawing.Point(0, 0)
        Me.pnlSetumei.Name = "pnlSetumei"
        Me.pnlSetumei.Size = New System.Drawing.Size(870, 42)
        Me.pnlSetumei.TabIndex = 1
        '
        'btnImportantPoints
        '
        Me.btnImportantPoints.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnImportantPoints.ForeColor = System.Drawing.Color.White
        Me.btnImportantPoints.Location = New System.Drawing.Point(322, 9)
        Me.btnImportantPoints.Name = "btnImportantPoints"
        Me.btnImportantPoints.Size = New System.Drawing.Size(274, 22)
        Me.btnImportantPoints.TabIndex = 1
        Me.btnImportantPoints.Text = "注意事項の表示"
        Me.btnImportantPoints.UseVisualStyleBackColor = False
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(14, 14)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(287, 13)
        Me.Label18.TabIndex = 22
        Me.Label18.Text = "実行前には必ず注意事項を確認してください"
        '
        'pnlImport
        '
        Me.pnlImport.Controls.Add(Me.Panel5)
        Me.pnlImport.Controls.Add(Me.Label2)
        Me.pnlImport.Controls.Add(Me.Panel3)
        Me.pnlImport.Controls.Add(Me.Label5)
        Me.pnlImport.Controls.Add(Me.btnSettei)
        Me.pnlImport.Controls.Add(Me.Panel2)
        Me.pnlImport.Controls.Add(Me.Panel1)
        Me.pnlImport.Controls.Add(Me.Label3)
        Me.pnlImport.Controls.Add(Me.Label11)
        Me.pnlImport.Controls.Add(Me.chkKoumokuId)
        Me.pnlImport.Controls.Add(Me.Label4)
        Me.pnlImport.Controls.Add(Me.txtFilePath)
        Me.pnlImport.Controls.Add(Me.btnSansyo)
        Me.pnlImport.Controls.Add(Me.btnImport)
        Me.pnlImport.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlImport.Location = New System.Drawing.Point(0, 42)
        Me.pnlImport.Name = "pnlImport"
        Me.pnlImport.Size = New System.Drawing.Size(870, 196)
        Me.pnlImport.TabIndex = 2
        '
        'Panel5
        '
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.radKugiri_Comma)
        Me.Panel5.Controls.Add(Me.radKugiri_Tab)
        Me.Panel5.Location = New System.Drawing.Point(105, 169)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(210, 19)
        Me.Panel5.TabIndex = 8
        '
        'radKugiri_Comma
        '
        Me.radKugiri_Comma.AutoSize = True
        Me.radKugiri_Comma.Location = New System.Drawing.Point(102, 0)
        Me.radKugiri_Comma.Name = "radKugiri_Comma"
        Me.radKugiri_Comma.Size = New System.Drawing.Size(88, 17)
        Me.radKugiri_Comma.TabIndex = 1
        Me.radKugiri_Comma.Text = ",(カンマ)"
        Me.radKugiri_Comma.UseVisualStyleBackColor = True
        '
        'radKugiri_Tab
        '
        Me.radKugiri_Tab.AutoSize = True
        Me.radKugiri_Tab.Checked = True
        Me.radKugiri_Tab.Location = New System.Drawing.Point(3, 0)
        Me.radKugiri_Tab.Name = "radKugiri_Tab"
        Me.radKugiri_Tab.Size = New System.Drawing.Size(53, 17)
        Me.radKugiri_Tab.TabIndex = 0
        Me.radKugiri_Tab.TabStop = True
        Me.radKugiri_Tab.Text = "タブ"
        Me.radKugiri_Tab.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(22, 173)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 13)
        Me.Label2.TabIndex = 36
        Me.Label2.Text = "区切り文字"
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.radMoji_UTF8)
        Me.Panel3.Controls.Add(Me.radMoji_ShiftJIS)
        Me.Panel3.Location = New System.Drawing.Point(105, 144)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(210, 19)
        Me.Panel3.TabIndex = 7
        '
        'radMoji_UTF8
        '
        Me.radMoji_UTF8.AutoSize = True
        Me.radMoji_UTF8.Location = New System.Drawing.Point(102, 0)
        Me.radMoji_UTF8.Name = "radMoji_UTF8"
        Me.radMoji_UTF8.Size = New System.Drawing.Size(60, 17)
        Me.radMoji_UTF8.TabIndex = 1
        Me.radMoji_UTF8.Text = "UTF-8"
        Me.radMoji_UTF8.UseVisualStyleBackColor = True
        '
        'radMoji_ShiftJIS
        '
        Me.radMoji_ShiftJIS.AutoSize = True
        Me.radMoji_ShiftJIS.Checked = True
        Me.radMoji_ShiftJIS.Location = New System.Drawing.Point(3, 0)
        Me.radMoji_ShiftJIS.Name = "radMoji_ShiftJIS"
        Me.radMoji_ShiftJIS.Size = New System.Drawing.Size(88, 17)
        Me.radMoji_ShiftJIS.TabIndex = 0
        Me.radMoji_ShiftJIS.TabStop = True
        Me.radMoji_ShiftJIS.Text = "シフトJIS"
        Me.radMoji_ShiftJIS.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(22, 149)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(63, 13)
        Me.Label5.TabIndex = 22
        Me.Label5.Text = "文字ｺｰﾄﾞ"
        '
        'btnSettei
        '
        Me.btnSettei.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSettei.ForeColor = System.Drawing.Color.White
        Me.btnSettei.Location = New System.Drawing.Point(581, 125)
        Me.btnSettei.Name = "btnSettei"
        Me.btnSettei.Size = New System.Drawing.Size(103, 23)
        Me.btnSettei.TabIndex = 5
        Me.btnSettei.Text = "項目設定(&K)"
        Me.btnSettei.UseVisualStyleBackColor = False
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.radImp_Htu)
        Me.Panel2.Controls.Add(Me.radImp_Uri)
        Me.Panel2.Controls.Add(Me.radImp_Sir)
        Me.Panel2.Controls.Add(Me.radImp_Jyu)
        Me.Panel2.Location = New System.Drawing.Point(105, 49)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(397, 19)
        Me.Panel2.TabIndex = 2
        '
        'radImp_Htu
        '
        Me.radImp_Htu.AutoSize = True
        Me.radImp_Htu.Location = New System.Drawing.Point(147, 0)
        Me.radImp_Htu.Name = "radImp_Htu"
        Me.radImp_Htu.Size = New System.Drawing.Size(53, 17)
        Me.radImp_Htu.TabIndex = 3
        Me.radImp_Htu.TabStop = True
        Me.radImp_Htu.Text = "発注"
        Me.radImp_Htu.UseVisualStyleBackColor = True
        '
        'radImp_Uri
        '
        Me.radImp_Uri.AutoSize = True
        Me.radImp_Uri.Location = New System.Drawing.Point(75, 0)
        Me.radImp_Uri.Name = "radImp_Uri"
        Me.radImp_Uri.Size = New System.Drawing.Size(53, 17)
        Me.radImp_Uri.TabIndex = 2
        Me.radImp_Uri.TabStop = True
        Me.radImp_Uri.Text = "売上"
        Me.radImp_Uri.UseVisualStyleBackColor = True
        '
        'radImp_Sir
        '
        Me.radImp_Sir.AutoSize = True
        Me.radImp_Sir.Location = New System.Drawing.Point(219, 0)
        Me.radImp_Sir.Name = "radImp_Sir"
        Me.radImp_Sir.Size = New System.Drawing.Size(53, 17)
        Me.radImp_Sir.TabIndex = 4
        Me.radImp_Sir.TabStop = True
        Me.radImp_Sir.Text = "仕入"
        Me.radImp_Sir.UseVisualStyleBackColor = True
        '
        'radImp_Jyu
        '
        Me.radImp_Jyu.AutoSize = True
        Me.radImp_Jyu.Location = New System.Drawing.Point(3, 0)
        Me.radImp_Jyu.Name = "radImp_Jyu"
        Me.radImp_Jyu.Size = New System.Drawing.Size(53, 17)
        Me.radImp_Jyu.TabIndex = 1
        Me.radImp_Jyu.TabStop = True
        Me.radImp_Jyu.Text = "受注"
        Me.radImp_Jyu.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.radAllErr)
        Me.Panel1.Controls.Add(Me.radSeijoOnly)
        Me.Panel1.Location = New System.Drawing.Point(105, 7)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(397, 19)
        Me.Panel1.TabIndex = 0
        '
        'radAllErr
        '
        Me.radAllErr.AutoSize = True
        Me.radAllErr.Location = New System.Drawing.Point(160, 0)
        Me.radAllErr.Name = "radAllErr"
        Me.radAllErr.Size = New System.Drawing.Size(207, 17)
        Me.radAllErr.TabIndex = 2
        Me.radAllErr.Text = "全てのデータを取り込まない"
        Me.radAllErr.UseVisualStyleBackColor = True
        '
        'radSeijoOnly
        '
        Me.radSeijoOnly.AutoSize = True
        Me.radSeijoOnly.Checked = True
        Me.radSeijoOnly.Location = New System.Drawing.Point(3, 0)
        Me.radSeijoOnly.Name = "radSeijoOnly"
        Me.radSeijoOnly.Size = New System.Drawing.Size(151, 17)
        Me.radSeijoOnly.TabIndex = 1
        Me.radSeijoOnly.TabStop = True
        Me.radSeijoOnly.Text = "正常データのみ取込"
        Me.radSeijoOnly.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(14, 49)
        Me.Label3.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(91, 19)
        Me.Label3.TabIndex = 34
        Me.Label3.Text = "対象データ"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label11.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(14, 7)
        Me.Label11.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(91, 19)
        Me.Label11.TabIndex = 34
        Me.Label11.Text = "エラー発生時"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkKoumokuId
        '
        Me.chkKoumokuId.AutoSize = True
        Me.chkKoumokuId.Location = New System.Drawing.Point(508, 9)
        Me.chkKoumokuId.Name = "chkKoumokuId"
        Me.chkKoumokuId.Size = New System.Drawing.Size(152, 17)
        Me.chkKoumokuId.TabIndex = 1
        Me.chkKoumokuId.Text = "２行目から読み込む"
        Me.chkKoumokuId.UseVisualStyleBackColor = True
        '
        'bgWorkerKousin
        '
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(59, 64)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(343, 13)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "・　請求確定済み期間の売上伝票は削除できません。"
        '
        'FRM_C22_001
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(874, 482)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(890, 630)
        Me.MinimizeBox = False
        Me.Name = "FRM_C22_001"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        CType(Me.txtTorikomiYmdFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTorikomiYmdTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFilePath, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDelete.ResumeLayout(False)
        Me.pnlDelete.PerformLayout()
        CType(Me.txtDenNo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.pnlSetumei.ResumeLayout(False)
        Me.pnlSetumei.PerformLayout()
        Me.pnlImport.ResumeLayout(False)
        Me.pnlImport.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents pnlDelete As System.Windows.Forms.Panel
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents radDelete_Sir As MiteRio.Ctl_ColorRadio
    Friend WithEvents radDelete_Htu As MiteRio.Ctl_ColorRadio
    Friend WithEvents radDelete_Uri As MiteRio.Ctl_ColorRadio
    Friend WithEvents radDelete_Jyu As MiteRio.Ctl_ColorRadio
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents btnImport As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnSansyo As System.Windows.Forms.Button
    Friend WithEvents txtFilePath As MiteRio.Ctl_GcColorText
    Friend WithEvents pnlSetumei As System.Windows.Forms.Panel
    Friend WithEvents pnlImport As System.Windows.Forms.Panel
    Friend WithEvents bgWorkerKousin As System.ComponentModel.BackgroundWorker
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents lblDenNo_Title As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txtDenNo As MiteRio.Ctl_GcColorText
    Friend WithEvents DropDownButton2 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents btnImportantPoints As System.Windows.Forms.Button
    Friend WithEvents radEst As MiteRio.Ctl_ColorRadio
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents radAllErr As MiteRio.Ctl_ColorRadio
    Friend WithEvents radSeijoOnly As MiteRio.Ctl_ColorRadio
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtTorikomiYmdTo As MiteRio.Ctl_GcColorDate
    Friend WithEvents txtTorikomiYmdFr As MiteRio.Ctl_GcColorDate
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents chkKoumokuId As MiteRio.Ctl_ColorCheck
    Friend WithEvents btnSettei As System.Windows.Forms.Button
    Friend WithEvents radSha As MiteRio.Ctl_ColorRadio
    Friend WithEvents radNyk As MiteRio.Ctl_ColorRadio
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents radImp_Prd As MiteRio.Ctl_ColorRadio
    Friend WithEvents radImp_Sha As MiteRio.Ctl_ColorRadio
    Friend WithEvents radImp_Htu As MiteRio.Ctl_ColorRadio
    Friend WithEvents radImp_Nsk As MiteRio.Ctl_ColorRadio
    Friend WithEvents radImp_Nyk As MiteRio.Ctl_ColorRadio
    Friend WithEvents radImp_Uri As MiteRio.Ctl_ColorRadio
    Friend WithEvents radImp_Sir As MiteRio.Ctl_ColorRadio
    Friend WithEvents radImp_Jyu As MiteRio.Ctl_ColorRadio
    Friend WithEvents radImp_Mit As MiteRio.Ctl_ColorRadio

    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents radMoji_UTF8 As MiteRio.Ctl_ColorRadio
    Friend WithEvents radMoji_ShiftJIS As MiteRio.Ctl_ColorRadio
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents radKugiri_Comma As MiteRio.Ctl_ColorRadio
    Friend WithEvents radKugiri_Tab As MiteRio.Ctl_ColorRadio
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
