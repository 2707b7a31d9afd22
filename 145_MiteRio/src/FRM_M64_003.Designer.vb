<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_M64_003
    Inherits System.Windows.Forms.Form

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_M64_003))
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnSansyo = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblKoumokuSetumei = New System.Windows.Forms.Label()
        Me.ofd = New System.Windows.Forms.OpenFileDialog()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.pnlKaznYmd = New System.Windows.Forms.Panel()
        Me.chkKaznYmd = New MiteRio.Ctl_ColorCheck()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.pnlMiznKin = New System.Windows.Forms.Panel()
        Me.chkMiznKin = New MiteRio.Ctl_ColorCheck()
        Me.pnlMaznYmd = New System.Windows.Forms.Panel()
        Me.chkMaznYmd = New MiteRio.Ctl_ColorCheck()
        Me.pnlShznKin = New System.Windows.Forms.Panel()
        Me.chkShznKin = New MiteRio.Ctl_ColorCheck()
        Me.pnlShznYmd = New System.Windows.Forms.Panel()
        Me.chkShznYmd = New MiteRio.Ctl_ColorCheck()
        Me.pnlMaznKin = New System.Windows.Forms.Panel()
        Me.chkMaznKin = New MiteRio.Ctl_ColorCheck()
        Me.pnlKaznKin = New System.Windows.Forms.Panel()
        Me.chkKaznKin = New MiteRio.Ctl_ColorCheck()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.btnKaikake = New System.Windows.Forms.Button()
        Me.btnSiharai = New System.Windows.Forms.Button()
        Me.chkFrom2 = New MiteRio.Ctl_ColorCheck()
        Me.txtFilePath = New MiteRio.Ctl_GcColorText(Me.components)
        Me.pnlKaznYmd.SuspendLayout()
        Me.pnlMiznKin.SuspendLayout()
        Me.pnlMaznYmd.SuspendLayout()
        Me.pnlShznKin.SuspendLayout()
        Me.pnlShznYmd.SuspendLayout()
        Me.pnlMaznKin.SuspendLayout()
        Me.pnlKaznKin.SuspendLayout()
        Me.Panel8.SuspendLayout()
        CType(Me.txtFilePath, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.Location = New System.Drawing.Point(573, 314)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(125, 26)
        Me.btnCancel.TabIndex = 10
        Me.btnCancel.Text = "ｷｬﾝｾﾙ(Esc)"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnOK.ForeColor = System.Drawing.Color.White
        Me.btnOK.Location = New System.Drawing.Point(442, 314)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(125, 26)
        Me.btnOK.TabIndex = 9
        Me.btnOK.Text = "実行(F5)"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'btnSansyo
        '
        Me.btnSansyo.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSansyo.ForeColor = System.Drawing.Color.White
        Me.btnSansyo.Location = New System.Drawing.Point(467, 32)
        Me.btnSansyo.Name = "btnSansyo"
        Me.btnSansyo.Size = New System.Drawing.Size(75, 23)
        Me.btnSansyo.TabIndex = 11
        Me.btnSansyo.Text = "参照"
        Me.btnSansyo.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(287, 13)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "インポートするファイルを指定してください"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(23, 157)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(637, 13)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "・チェックONにした項目をタブ区切りで左から順番に用意してください（支払先コードは必須です）"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(23, 175)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(343, 13)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "・タブ区切りのテキストファイルを指定してください"
        '
        'lblKoumokuSetumei
        '
        Me.lblKoumokuSetumei.BackColor = System.Drawing.Color.White
        Me.lblKoumokuSetumei.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblKoumokuSetumei.Location = New System.Drawing.Point(22, 195)
        Me.lblKoumokuSetumei.Name = "lblKoumokuSetumei"
        Me.lblKoumokuSetumei.Size = New System.Drawing.Size(676, 107)
        Me.lblKoumokuSetumei.TabIndex = 10
        Me.lblKoumokuSetumei.Text = "・買掛残高日は・・・"
        Me.lblKoumokuSetumei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ofd
        '
        Me.ofd.FileName = "OpenFileDialog1"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label4.Location = New System.Drawing.Point(12, 111)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(84, 19)
        Me.Label4.TabIndex = 75
        Me.Label4.Text = "支払先ｺｰﾄﾞ"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label6.Location = New System.Drawing.Point(96, 111)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(84, 19)
        Me.Label6.TabIndex = 75
        Me.Label6.Text = "買掛残高日"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label7.Location = New System.Drawing.Point(180, 111)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(84, 19)
        Me.Label7.TabIndex = 75
        Me.Label7.Text = "買掛残高"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label8.Location = New System.Drawing.Point(264, 111)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(84, 19)
        Me.Label8.TabIndex = 75
        Me.Label8.Text = "未払残高"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label9.Location = New System.Drawing.Point(348, 111)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(84, 19)
        Me.Label9.TabIndex = 75
        Me.Label9.Text = "前払残高日"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label10.Location = New System.Drawing.Point(432, 111)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(84, 19)
        Me.Label10.TabIndex = 75
        Me.Label10.Text = "前払残高"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label11.Location = New System.Drawing.Point(516, 111)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(84, 19)
        Me.Label11.TabIndex = 75
        Me.Label11.Text = "支払残高日"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label12.Location = New System.Drawing.Point(600, 111)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(84, 19)
        Me.Label12.TabIndex = 75
        Me.Label12.Text = "支払残高"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlKaznYmd
        '
        Me.pnlKaznYmd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlKaznYmd.Controls.Add(Me.chkKaznYmd)
        Me.pnlKaznYmd.Location = New System.Drawing.Point(96, 130)
        Me.pnlKaznYmd.Name = "pnlKaznYmd"
        Me.pnlKaznYmd.Size = New System.Drawing.Size(84, 20)
        Me.pnlKaznYmd.TabIndex = 2
        '
        'chkKaznYmd
        '
        Me.chkKaznYmd.AutoSize = True
        Me.chkKaznYmd.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkKaznYmd.Checked = True
        Me.chkKaznYmd.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkKaznYmd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chkKaznYmd.Location = New System.Drawing.Point(0, 0)
        Me.chkKaznYmd.Name = "chkKaznYmd"
        Me.chkKaznYmd.Size = New System.Drawing.Size(82, 18)
        Me.chkKaznYmd.TabIndex = 0
        Me.chkKaznYmd.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 94)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(329, 13)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "インポートする項目のチェックをONにしてください"
        '
        'pnlMiznKin
        '
        Me.pnlMiznKin.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlMiznKin.Controls.Add(Me.chkMiznKin)
        Me.pnlMiznKin.Location = New System.Drawing.Point(264, 130)
        Me.pnlMiznKin.Name = "pnlMiznKin"
        Me.pnlMiznKin.Size = New System.Drawing.Size(84, 20)
        Me.pnlMiznKin.TabIndex = 4
        '
        'chkMiznKin
        '
        Me.chkMiznKin.AutoSize = True
        Me.chkMiznKin.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkMiznKin.Checked = True
        Me.chkMiznKin.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkMiznKin.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chkMiznKin.Location = New System.Drawing.Point(0, 0)
        Me.chkMiznKin.Name = "chkMiznKin"
        Me.chkMiznKin.Size = New System.Drawing.Size(82, 18)
        Me.chkMiznKin.TabIndex = 0
        Me.chkMiznKin.UseVisualStyleBackColor = True
        '
        'pnlMaznYmd
        '
        Me.pnlMaznYmd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlMaznYmd.Controls.Add(Me.chkMaznYmd)
        Me.pnlMaznYmd.Location = New System.Drawing.Point(348, 130)
        Me.pnlMaznYmd.Name = "pnlMaznYmd"
        Me.pnlMaznYmd.Size = New System.Drawing.Size(84, 20)
        Me.pnlMaznYmd.TabIndex = 5
        '
        'chkMaznYmd
        '
        Me.chkMaznYmd.AutoSize = True
        Me.chkMaznYmd.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkMaznYmd.Checked = True
        Me.chkMaznYmd.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkMaznYmd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chkMaznYmd.Location = New System.Drawing.Point(0, 0)
        Me.chkMaznYmd.Name = "chkMaznYmd"
        Me.chkMaznYmd.Size = New System.Drawing.Size(82, 18)
        Me.chkMaznYmd.TabIndex = 0
        Me.chkMaznYmd.UseVisualStyleBackColor = True
        '
        'pnlShznKin
        '
        Me.pnlShznKin.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlShznKin.Controls.Add(Me.chkShznKin)
        Me.pnlShznKin.Location = New System.Drawing.Point(600, 130)
        Me.pnlShznKin.Name = "pnlShznKin"
        Me.pnlShznKin.Size = New System.Drawing.Size(84, 20)
        Me.pnlShznKin.TabIndex = 8
        '
        'chkShznKin
        '
        Me.chkShznKin.AutoSize = True
        Me.chkShznKin.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkShznKin.Checked = True
        Me.chkShznKin.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkShznKin.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chkShznKin.Location = New System.Drawing.Point(0, 0)
        Me.chkShznKin.Name = "chkShznKin"
        Me.chkShznKin.Size = New System.Drawing.Size(82, 18)
        Me.chkShznKin.TabIndex = 0
        Me.chkShznKin.UseVisualStyleBackColor = True
        '
        'pnlShznYmd
        '
        Me.pnlShznYmd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlShznYmd.Controls.Add(Me.chkShznYmd)
        Me.pnlShznYmd.Location = New System.Drawing.Point(516, 130)
        Me.pnlShznYmd.Name = "pnlShznYmd"
        Me.pnlShznYmd.Size = New System.Drawing.Size(84, 20)
        Me.pnlShznYmd.TabIndex = 7
        '
        'chkShznYmd
        '
        Me.chkShznYmd.AutoSize = True
        Me.chkShznYmd.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkShznYmd.Checked = True
        Me.chkShznYmd.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkShznYmd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chkShznYmd.Location = New System.Drawing.Point(0, 0)
        Me.chkShznYmd.Name = "chkShznYmd"
        Me.chkShznYmd.Size = New System.Drawing.Size(82, 18)
        Me.chkShznYmd.TabIndex = 0
        Me.chkShznYmd.UseVisualStyleBackColor = True
        '
        'pnlMaznKin
        '
        Me.pnlMaznKin.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlMaznKin.Controls.Add(Me.chkMaznKin)
        Me.pnlMaznKin.Location = New System.Drawing.Point(432, 130)
        Me.pnlMaznKin.Name = "pnlMaznKin"
        Me.pnlMaznKin.Size = New System.Drawing.Size(84, 20)
        Me.pnlMaznKin.TabIndex = 6
        '
        'chkMaznKin
        '
        Me.chkMaznKin.AutoSize = True
        Me.chkMaznKin.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkMaznKin.Checked = True
        Me.chkMaznKin.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkMaznKin.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chkMaznKin.Location = New System.Drawing.Point(0, 0)
        Me.chkMaznKin.Name = "chkMaznKin"
        Me.chkMaznKin.Size = New System.Drawing.Size(82, 18)
        Me.chkMaznKin.TabIndex = 0
        Me.chkMaznKin.UseVisualStyleBackColor = True
        '
        'pnlKaznKin
        '
        Me.pnlKaznKin.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlKaznKin.Controls.Add(Me.chkKaznKin)
        Me.pnlKaznKin.Location = New System.Drawing.Point(180, 130)
        Me.pnlKaznKin.Name = "pnlKaznKin"
        Me.pnlKaznKin.Size = New System.Drawing.Size(84, 20)
        Me.pnlKaznKin.TabIndex = 3
        '
        'chkKaznKin
        '
        Me.chkKaznKin.AutoSize = True
        Me.chkKaznKin.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkKaznKin.Checked = True
        Me.chkKaznKin.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkKaznKin.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chkKaznKin.Location = New System.Drawing.Point(0, 0)
        Me.chkKaznKin.Name = "chkKaznKin"
        Me.chkKaznKin.Size = New System.Drawing.Size(82, 18)
        Me.chkKaznKin.TabIndex = 0
        Me.chkKaznKin.UseVisualStyleBackColor = True
        '
        'Panel8
        '
        Me.Panel8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel8.Controls.Add(Me.Label13)
        Me.Panel8.Location = New System.Drawing.Point(12, 130)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(84, 20)
        Me.Panel8.TabIndex = 81
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(9, 3)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(63, 13)
        Me.Label13.TabIndex = 10
        Me.Label13.Text = "指定必須"
        '
        'btnKaikake
        '
        Me.btnKaikake.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnKaikake.ForeColor = System.Drawing.Color.White
        Me.btnKaikake.Location = New System.Drawing.Point(359, 81)
        Me.btnKaikake.Name = "btnKaikake"
        Me.btnKaikake.Size = New System.Drawing.Size(125, 26)
        Me.btnKaikake.TabIndex = 12
        Me.btnKaikake.Text = "買掛残高のみON"
        Me.btnKaikake.UseVisualStyleBackColor = False
        '
        'btnSiharai
        '
        Me.btnSiharai.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSiharai.ForeColor = System.Drawing.Color.White
        Me.btnSiharai.Location = New System.Drawing.Point(490, 81)
        Me.btnSiharai.Name = "btnSiharai"
        Me.btnSiharai.Size = New System.Drawing.Size(125, 26)
        Me.btnSiharai.TabIndex = 13
        Me.btnSiharai.Text = "支払残高のみON"
        Me.btnSiharai.UseVisualStyleBackColor = False
        '
        'chkFrom2
        '
        Me.chkFrom2.AutoSize = True
        Me.chkFrom2.Location = New System.Drawing.Point(26, 57)
        Me.chkFrom2.Name = "chkFrom2"
        Me.chkFrom2.Size = New System.Drawing.Size(152, 17)
        Me.chkFrom2.TabIndex = 1
        Me.chkFrom2.Text = "２行目から取得する"
        Me.chkFrom2.UseVisualStyleBackColor = True
        '
        'txtFilePath
        '
        Me.txtFilePath.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtFilePath.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtFilePath.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtFilePath.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtFilePath.HighlightText = True
        Me.txtFilePath.Location = New System.Drawing.Point(12, 34)
        Me.txtFilePath.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtFilePath.Name = "txtFilePath"
        Me.txtFilePath.Size = New System.Drawing.Size(449, 19)
        Me.txtFilePath.TabIndex = 0
        '
        'FRM_M64_003
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(711, 352)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblKoumokuSetumei)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Panel8)
        Me.Controls.Add(Me.pnlKaznKin)
        Me.Controls.Add(Me.pnlShznYmd)
        Me.Controls.Add(Me.pnlMaznKin)
        Me.Controls.Add(Me.pnlShznKin)
        Me.Controls.Add(Me.pnlMaznYmd)
        Me.Controls.Add(Me.pnlMiznKin)
        Me.Controls.Add(Me.pnlKaznYmd)
        Me.Controls.Add(Me.chkFrom2)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnSiharai)
        Me.Controls.Add(Me.btnKaikake)
        Me.Controls.Add(Me.btnSansyo)
        Me.Controls.Add(Me.txtFilePath)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label4)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_M64_003"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "インポート"
        Me.pnlKaznYmd.ResumeLayout(False)
        Me.pnlKaznYmd.PerformLayout()
        Me.pnlMiznKin.ResumeLayout(False)
        Me.pnlMiznKin.PerformLayout()
        Me.pnlMaznYmd.ResumeLayout(False)
        Me.pnlMaznYmd.PerformLayout()
        Me.pnlShznKin.ResumeLayout(False)
        Me.pnlShznKin.PerformLayout()
        Me.pnlShznYmd.ResumeLayout(False)
        Me.pnlShznYmd.PerformLayout()
        Me.pnlMaznKin.ResumeLayout(False)
        Me.pnlMaznKin.PerformLayout()
        Me.pnlKaznKin.ResumeLayout(False)
        Me.pnlKaznKin.PerformLayout()
        Me.Panel8.ResumeLayout(False)
        Me.Panel8.PerformLayout()
        CType(Me.txtFilePath, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnCancel As Button
    Friend WithEvents btnOK As Button
    Friend WithEvents txtFilePath As Ctl_GcColorText
    Friend WithEvents btnSansyo As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents chkFrom2 As Ctl_ColorCheck
    Friend WithEvents ofd As OpenFileDialog
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents Label4 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents chkKaznYmd As Ctl_ColorCheck
    Friend WithEvents pnlKaznYmd As Panel
    Friend WithEvents Label5 As Label
    Friend WithEvents pnlMiznKin As Panel
    Friend WithEvents chkMiznKin As Ctl_ColorCheck
    Friend WithEvents pnlMaznYmd As Panel
    Friend WithEvents chkMaznYmd As Ctl_ColorCheck
    Friend WithEvents pnlShznKin As Panel
    Friend WithEvents chkShznKin As Ctl_ColorCheck
    Friend WithEvents pnlShznYmd As Panel
    Friend WithEvents chkShznYmd As Ctl_ColorCheck
    Friend WithEvents pnlMaznKin As Panel
    Friend WithEvents chkMaznKin As Ctl_ColorCheck
    Friend WithEvents pnlKaznKin As Panel
    Friend WithEvents chkKaznKin As Ctl_ColorCheck
    Friend WithEvents Panel8 As Panel
    Friend WithEvents Label13 As Label
    Friend WithEvents lblKoumokuSetumei As Label
    Friend WithEvents btnKaikake As Button
    Friend WithEvents btnSiharai As Button
End Class
