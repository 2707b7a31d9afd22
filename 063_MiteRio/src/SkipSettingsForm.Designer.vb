<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SkipSettingsForm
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
        Dim ListViewItem2 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("111")
        Dim ListViewItem3 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("222")
        Dim ListViewItem4 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("333")
        Dim ListViewItem5 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("444")
        Dim ListViewItem6 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("555")
        Dim ListViewItem7 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("666")
        Me.btnAllCheck = New System.Windows.Forms.Button()
        Me.btnAllClear = New System.Windows.Forms.Button()
        Me.radBunruiHtu = New System.Windows.Forms.RadioButton()
        Me.radBunruiSir = New System.Windows.Forms.RadioButton()
        Me.radBunruiSha = New System.Windows.Forms.RadioButton()
        Me.radBunruiJyu = New System.Windows.Forms.RadioButton()
        Me.radBunruiUri = New System.Windows.Forms.RadioButton()
        Me.radBunruiNyk = New System.Windows.Forms.RadioButton()
        Me.radBunruiNsk = New System.Windows.Forms.RadioButton()
        Me.pnlBunrui = New System.Windows.Forms.Panel()
        Me.radBunruiMit = New System.Windows.Forms.RadioButton()
        Me.radBunruiPrd = New System.Windows.Forms.RadioButton()
        Me.lstView = New System.Windows.Forms.ListView()
        Me.Ani_ProgressRev1 = New MiteRio.Ani_ProgressRev()
        Me.pnlSentaku = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.bgWorkerKousin = New System.ComponentModel.BackgroundWorker()
        Me.pnlTanto = New System.Windows.Forms.Panel()
        Me.lblTanRm = New System.Windows.Forms.Label()
        Me.lblSetumei = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtTanCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.pnlSkip = New System.Windows.Forms.Panel()
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.pnlBunrui.SuspendLayout()
        Me.pnlSentaku.SuspendLayout()
        Me.pnlTanto.SuspendLayout()
        CType(Me.txtTanCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSkip.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnF5
        '
        Me.btnF5.TabIndex = 8
        Me.btnF5.Text = "更新"
        '
        'btnF6
        '
        Me.btnF6.TabIndex = 9
        '
        'btnF12
        '
        Me.btnF12.TabIndex = 15
        '
        'btnF7
        '
        Me.btnF7.TabIndex = 10
        Me.btnF7.Text = ""
        '
        'btnF11
        '
        Me.btnF11.TabIndex = 14
        Me.btnF11.Text = ""
        '
        'btnF8
        '
        Me.btnF8.TabIndex = 11
        Me.btnF8.Text = ""
        '
        'btnF10
        '
        Me.btnF10.TabIndex = 13
        Me.btnF10.Text = ""
        '
        'btnF9
        '
        Me.btnF9.TabIndex = 12
        '
        'pnlTitle
        '
        Me.pnlTitle.Controls.Add(Me.Ani_ProgressRev1)
        Me.pnlTitle.Controls.SetChildIndex(Me.Ani_ProgressRev1, 0)
        Me.pnlTitle.Controls.SetChildIndex(Me.lblFrmTitle, 0)
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.Text = "項目スキップ設定"
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.pnlSkip)
        Me.pnl1.Controls.Add(Me.pnlTanto)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(792, 490)
        '
        'btnAllCheck
        '
        Me.btnAllCheck.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAllCheck.ForeColor = System.Drawing.Color.White
        Me.btnAllCheck.Location = New System.Drawing.Point(518, 4)
        Me.btnAllCheck.Name = "btnAllCheck"
        Me.btnAllCheck.Size = New System.Drawing.Size(100, 30)
        Me.btnAllCheck.TabIndex = 16
        Me.btnAllCheck.Text = "全て選択(&A)"
        Me.btnAllCheck.UseVisualStyleBackColor = False
        '
        'btnAllClear
        '
        Me.btnAllClear.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAllClear.ForeColor = System.Drawing.Color.White
        Me.btnAllClear.Location = New System.Drawing.Point(624, 4)
        Me.btnAllClear.Name = "btnAllClear"
        Me.btnAllClear.Size = New System.Drawing.Size(100, 30)
        Me.btnAllClear.TabIndex = 17
        Me.btnAllClear.Text = "全て解除(&C)"
        Me.btnAllClear.UseVisualStyleBackColor = False
        '
        'radBunruiHtu
        '
        Me.radBunruiHtu.Appearance = System.Windows.Forms.Appearance.Button
        Me.radBunruiHtu.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.radBunruiHtu.ForeColor = System.Drawing.Color.White
        Me.radBunruiHtu.Location = New System.Drawing.Point(10, 15)
        Me.radBunruiHtu.Name = "radBunruiHtu"
        Me.radBunruiHtu.Size = New System.Drawing.Size(138, 32)
        Me.radBunruiHtu.TabIndex = 0
        Me.radBunruiHtu.TabStop = True
        Me.radBunruiHtu.Tag = "0"
        Me.radBunruiHtu.Text = "発注"
        Me.radBunruiHtu.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.radBunruiHtu.UseVisualStyleBackColor = False
        '
        'radBunruiSir
        '
        Me.radBunruiSir.Appearance = System.Windows.Forms.Appearance.Button
        Me.radBunruiSir.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.radBunruiSir.ForeColor = System.Drawing.Color.White
        Me.radBunruiSir.Location = New System.Drawing.Point(10, 54)
        Me.radBunruiSir.Name = "radBunruiSir"
        Me.radBunruiSir.Size = New System.Drawing.Size(138, 32)
        Me.radBunruiSir.TabIndex = 1
        Me.radBunruiSir.TabStop = True
        Me.radBunruiSir.Text = "仕入"
        Me.radBunruiSir.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.radBunruiSir.UseVisualStyleBackColor = False
        '
        'radBunruiSha
        '
        Me.radBunruiSha.Appearance = System.Windows.Forms.Appearance.Button
        Me.radBunruiSha.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.radBunruiSha.ForeColor = System.Drawing.Color.White
        Me.radBunruiSha.Location = New System.Drawing.Point(10, 93)
        Me.radBunruiSha.Name = "radBunruiSha"
        Me.radBunruiSha.Size = New System.Drawing.Size(138, 32)
        Me.radBunruiSha.TabIndex = 2
        Me.radBunruiSha.TabStop = True
        Me.radBunruiSha.Text = "支払"
        Me.radBunruiSha.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.radBunruiSha.UseVisualStyleBackColor = False
        '
        'radBunruiJyu
        '
        Me.radBunruiJyu.Appearance = System.Windows.Forms.Appearance.Button
        Me.radBunruiJyu.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.radBunruiJyu.ForeColor = System.Drawing.Color.White
        Me.radBunruiJyu.Location = New System.Drawing.Point(10, 171)
        Me.radBunruiJyu.Name = "radBunruiJyu"
        Me.radBunruiJyu.Size = New System.Drawing.Size(138, 32)
        Me.radBunruiJyu.TabIndex = 4
        Me.radBunruiJyu.TabStop = True
        Me.radBunruiJyu.Text = "受注"
        Me.radBunruiJyu.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.radBunruiJyu.UseVisualStyleBackColor = False
        '
        'radBunruiUri
        '
        Me.radBunruiUri.Appearance = System.Windows.Forms.Appearance.Button
        Me.radBunruiUri.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.radBunruiUri.ForeColor = System.Drawing.Color.White
        Me.radBunruiUri.Location = New System.Drawing.Point(10, 210)
        Me.radBunruiUri.Name = "radBunruiUri"
        Me.radBunruiUri.Size = New System.Drawing.Size(138, 32)
        Me.radBunruiUri.TabIndex = 5
        Me.radBunruiUri.TabStop = True
        Me.radBunruiUri.Text = "売上"
        Me.radBunruiUri.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.radBunruiUri.UseVisualStyleBackColor = False
        '
        'radBunruiNyk
        '
        Me.radBunruiNyk.Appearance = System.Windows.Forms.Appearance.Button
        Me.radBunruiNyk.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.radBunruiNyk.ForeColor = System.Drawing.Color.White
        Me.radBunruiNyk.Location = New System.Drawing.Point(10, 249)
        Me.radBunruiNyk.Name = "radBunruiNyk"
        Me.radBunruiNyk.Size = New System.Drawing.Size(138, 32)
        Me.radBunruiNyk.TabIndex = 6
        Me.radBunruiNyk.TabStop = True
        Me.radBunruiNyk.Text = "入金"
        Me.radBunruiNyk.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.radBunruiNyk.UseVisualStyleBackColor = False
        '
        'radBunruiNsk
        '
        Me.radBunruiNsk.Appearance = System.Windows.Forms.Appearance.Button
        Me.radBunruiNsk.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.radBunruiNsk.ForeColor = System.Drawing.Color.White
        Me.radBunruiNsk.Location = New System.Drawing.Point(10, 287)
        Me.radBunruiNsk.Name = "radBunruiNsk"
        Me.radBunruiNsk.Size = New System.Drawing.Size(138, 32)
        Me.radBunruiNsk.TabIndex = 7
        Me.radBunruiNsk.TabStop = True
        Me.radBunruiNsk.Text = "入出庫"
        Me.radBunruiNsk.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.radBunruiNsk.UseVisualStyleBackColor = False
        '
        'pnlBunrui
        '
        Me.pnlBunrui.Controls.Add(Me.radBunruiHtu)
        Me.pnlBunrui.Controls.Add(Me.radBunruiSir)
        Me.pnlBunrui.Controls.Add(Me.radBunruiMit)
        Me.pnlBunrui.Controls.Add(Me.radBunruiSha)
        Me.pnlBunrui.Controls.Add(Me.radBunruiPrd)
        Me.pnlBunrui.Controls.Add(Me.radBunruiNsk)
        Me.pnlBunrui.Controls.Add(Me.radBunruiJyu)
        Me.pnlBunrui.Controls.Add(Me.radBunruiNyk)
        Me.pnlBunrui.Controls.Add(Me.radBunruiUri)
        Me.pnlBunrui.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlBunrui.Location = New System.Drawing.Point(0, 41)
        Me.pnlBunrui.Name = "pnlBunrui"
        Me.pnlBunrui.Size = New System.Drawing.Size(164, 395)
        Me.pnlBunrui.TabIndex = 0
        '
        'radBunruiMit
        '
        Me.radBunruiMit.Appearance = System.Windows.Forms.Appearance.Button
        Me.radBunruiMit.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.radBunruiMit.ForeColor = System.Drawing.Color.White
        Me.radBunruiMit.Location = New System.Drawing.Point(10, 132)
        Me.radBunruiMit.Name = "radBunruiMit"
        Me.radBunruiMit.Size = New System.Drawing.Size(138, 32)
        Me.radBunruiMit.TabIndex = 3
        Me.radBunruiMit.TabStop = True
        Me.radBunruiMit.Text = "見積"
        Me.radBunruiMit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.radBunruiMit.UseVisualStyleBackColor = False
        '
        'radBunruiPrd
        '
        Me.radBunruiPrd.Appearance = System.Windows.Forms.Appearance.Button
        Me.radBunruiPrd.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.radBunruiPrd.ForeColor = System.Drawing.Color.White
        Me.radBunruiPrd.Location = New System.Drawing.Point(10, 326)
        Me.radBunruiPrd.Name = "radBunruiPrd"
        Me.radBunruiPrd.Size = New System.Drawing.Size(138, 32)
        Me.radBunruiPrd.TabIndex = 8
        Me.radBunruiPrd.TabStop = True
        Me.radBunruiPrd.Text = "生産"
        Me.radBunruiPrd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.radBunruiPrd.UseVisualStyleBackColor = False
        '
        'lstView
        '
        Me.lstView.CheckBoxes = True
        Me.lstView.Dock = System.Windows.Forms.DockStyle.Fill
        ListViewItem2.Checked = True
        ListViewItem2.StateImageIndex = 1
        ListViewItem3.Checked = True
        ListViewItem3.StateImageIndex = 1
        ListViewItem4.StateImageIndex = 0
        ListViewItem5.StateImageIndex = 0
        ListViewItem6.StateImageIndex = 0
        ListViewItem7.StateImageIndex = 0
        Me.lstView.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem2, ListViewItem3, ListViewItem4, ListViewItem5, ListViewItem6, ListViewItem7})
        Me.lstView.Location = New System.Drawing.Point(164, 41)
        Me.lstView.Name = "lstView"
        Me.lstView.Size = New System.Drawing.Size(624, 395)
        Me.lstView.TabIndex = 2
        Me.lstView.UseCompatibleStateImageBehavior = False
        Me.lstView.View = System.Windows.Forms.View.List
        '
        'Ani_ProgressRev1
        '
        Me.Ani_ProgressRev1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Ani_ProgressRev1.BackColor = System.Drawing.Color.Transparent
        Me.Ani_ProgressRev1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Ani_ProgressRev1.Location = New System.Drawing.Point(680, 12)
        Me.Ani_ProgressRev1.Name = "Ani_ProgressRev1"
        Me.Ani_ProgressRev1.Size = New System.Drawing.Size(100, 15)
        Me.Ani_ProgressRev1.StepInterval = 100
        Me.Ani_ProgressRev1.TabIndex = 9
        Me.Ani_ProgressRev1.TopDotColor = System.Drawing.Color.OrangeRed
        Me.Ani_ProgressRev1.Visible = False
        '
        'pnlSentaku
        '
        Me.pnlSentaku.Controls.Add(Me.Label1)
        Me.pnlSentaku.Controls.Add(Me.btnAllCheck)
        Me.pnlSentaku.Controls.Add(Me.btnAllClear)
        Me.pnlSentaku.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlSentaku.Location = New System.Drawing.Point(0, 0)
        Me.pnlSentaku.Name = "pnlSentaku"
        Me.pnlSentaku.Size = New System.Drawing.Size(788, 41)
        Me.pnlSentaku.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(75, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(409, 30)
        Me.Label1.TabIndex = 18
        Me.Label1.Text = "チェックをONにした項目はEnterキーで進む場合にスキップされます(マウスでクリックすれば" & _
    "入力可能です）"
        '
        'bgWorkerKousin
        '
        '
        'pnlTanto
        '
        Me.pnlTanto.Controls.Add(Me.lblTanRm)
        Me.pnlTanto.Controls.Add(Me.lblSetumei)
        Me.pnlTanto.Controls.Add(Me.Label3)
        Me.pnlTanto.Controls.Add(Me.Label2)
        Me.pnlTanto.Controls.Add(Me.txtTanCd)
        Me.pnlTanto.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTanto.Location = New System.Drawing.Point(0, 0)
        Me.pnlTanto.Name = "pnlTanto"
        Me.pnlTanto.Size = New System.Drawing.Size(788, 50)
        Me.pnlTanto.TabIndex = 45
        '
        'lblTanRm
        '
        Me.lblTanRm.ForeColor = System.Drawing.Color.Black
        Me.lblTanRm.Location = New System.Drawing.Point(181, 26)
        Me.lblTanRm.Name = "lblTanRm"
        Me.lblTanRm.Size = New System.Drawing.Size(86, 19)
        Me.lblTanRm.TabIndex = 18
        Me.lblTanRm.Text = "ＫＫＫＫＱ"
        Me.lblTanRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSetumei
        '
        Me.lblSetumei.AutoSize = True
        Me.lblSetumei.Location = New System.Drawing.Point(303, 29)
        Me.lblSetumei.Name = "lblSetumei"
        Me.lblSetumei.Size = New System.Drawing.Size(49, 13)
        Me.lblSetumei.TabIndex = 17
        Me.lblSetumei.Text = "未設定"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(77, 13)
        Me.Label3.TabIndex = 16
        Me.Label3.Text = "担当者指定"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(31, 26)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 19)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "担当者"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTanCd
        '
        Me.txtTanCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Delete
        Me.txtTanCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Move
        Me.txtTanCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTanCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTanCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.CutOffCharacter
        Me.txtTanCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTanCd.Format = "Aa9#"
        Me.txtTanCd.HighlightText = True
        Me.txtTanCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTanCd.Location = New System.Drawing.Point(112, 26)
        Me.txtTanCd.MaxLength = 4
        Me.txtTanCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtTanCd.Name = "txtTanCd"
        Me.txtTanCd.orgInvalidCdClear = True
        Me.txtTanCd.orgLabelNm1 = Nothing
        Me.txtTanCd.orgLabelNm2 = Nothing
        Me.txtTanCd.orgLabelRm = Me.lblTanRm
        Me.txtTanCd.orgNeedKeyDownSansyo = True
        Me.txtTanCd.orgNeedValidCheck = True
        Me.txtTanCd.orgNeedZaikoYou = False
        Me.txtTanCd.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtTanCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Tanto
        Me.txtTanCd.Size = New System.Drawing.Size(67, 19)
        Me.txtTanCd.TabIndex = 0
        '
        'pnlSkip
        '
        Me.pnlSkip.Controls.Add(Me.lstView)
        Me.pnlSkip.Controls.Add(Me.pnlBunrui)
        Me.pnlSkip.Controls.Add(Me.pnlSentaku)
        Me.pnlSkip.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlSkip.Location = New System.Drawing.Point(0, 50)
        Me.pnlSkip.Name = "pnlSkip"
        Me.pnlSkip.Size = New System.Drawing.Size(788, 436)
        Me.pnlSkip.TabIndex = 46
        '
        'SkipSettingsForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(792, 566)
        Me.Name = "FRM_C11_001"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.pnlBunrui.ResumeLayout(False)
        Me.pnlSentaku.ResumeLayout(False)
        Me.pnlTanto.ResumeLayout(False)
        Me.pnlTanto.PerformLayout()
        CType(Me.txtTanCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSkip.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnAllClear As System.Windows.Forms.Button
    Friend WithEvents btnAllCheck As System.Windows.Forms.Button
    Friend WithEvents radBunruiNsk As System.Windows.Forms.RadioButton
    Friend WithEvents radBunruiNyk As System.Windows.Forms.RadioButton
    Friend WithEvents radBunruiUri As System.Windows.Forms.RadioButton
    Friend WithEvents radBunruiJyu As System.Windows.Forms.RadioButton
    Friend WithEvents radBunruiSha As System.Windows.Forms.RadioButton
    Friend WithEvents radBunruiSir As System.Windows.Forms.RadioButton
    Friend WithEvents radBunruiHtu As System.Windows.Forms.RadioButton
    Friend WithEvents pnlBunrui As System.Windows.Forms.Panel
    Friend WithEvents Ani_ProgressRev1 As MiteRio.Ani_ProgressRev
    Friend WithEvents pnlSentaku As System.Windows.Forms.Panel
    Friend WithEvents bgWorkerKousin As System.ComponentModel.BackgroundWorker
    Friend WithEvents lstView As System.Windows.Forms.ListView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents radBunruiPrd As System.Windows.Forms.RadioButton
    Friend WithEvents pnlTanto As System.Windows.Forms.Panel
    Friend WithEvents lblTanRm As System.Windows.Forms.Label
    Friend WithEvents lblSetumei As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtTanCd As Ctl_GcCdBox
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents pnlSkip As System.Windows.Forms.Panel
    Friend WithEvents radBunruiMit As System.Windows.Forms.RadioButton
End Class
