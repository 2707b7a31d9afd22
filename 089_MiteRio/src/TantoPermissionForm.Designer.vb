<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TantoPermissionForm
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
        Dim ListViewItem1 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"aaa", "222"}, -1)
        Dim ListViewItem2 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("bbbb")
        Dim ListViewItem3 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("cccc")
        Me.btnAllCheck = New System.Windows.Forms.Button()
        Me.btnAllClear = New System.Windows.Forms.Button()
        Me.txtTanCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblTanRm = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblSetumei = New System.Windows.Forms.Label()
        Me.lstView = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.radBunrui0 = New System.Windows.Forms.RadioButton()
        Me.radBunrui1 = New System.Windows.Forms.RadioButton()
        Me.radBunrui2 = New System.Windows.Forms.RadioButton()
        Me.radBunrui3 = New System.Windows.Forms.RadioButton()
        Me.radBunrui4 = New System.Windows.Forms.RadioButton()
        Me.radBunrui5 = New System.Windows.Forms.RadioButton()
        Me.radBunrui6 = New System.Windows.Forms.RadioButton()
        Me.radBunrui7 = New System.Windows.Forms.RadioButton()
        Me.pnlTanto = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.pnlKengen = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.bgWorker = New System.ComponentModel.BackgroundWorker()
        Me.Ani_ProgressRev1 = New MiteRio.Ani_ProgressRev()
        Me.radBunrui8 = New System.Windows.Forms.RadioButton()
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        CType(Me.txtTanCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTanto.SuspendLayout()
        Me.pnlKengen.SuspendLayout()
        Me.SuspendLayout()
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
        Me.btnF11.Text = "複写"
        '
        'btnF8
        '
        Me.btnF8.Text = ""
        '
        'btnF10
        '
        Me.btnF10.Text = ""
        '
        'pnlTitle
        '
        Me.pnlTitle.Controls.Add(Me.Ani_ProgressRev1)
        Me.pnlTitle.Controls.SetChildIndex(Me.Ani_ProgressRev1, 0)
        Me.pnlTitle.Controls.SetChildIndex(Me.lblFrmTitle, 0)
        Me.lblFrmTitle.Text = "担当者機能制限"
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.pnlKengen)
        Me.pnl1.Controls.Add(Me.pnlTanto)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(792, 490)
        '
        'btnAllCheck
        '
        Me.btnAllCheck.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAllCheck.ForeColor = System.Drawing.Color.White
        Me.btnAllCheck.Location = New System.Drawing.Point(513, 3)
        Me.btnAllCheck.Name = "btnAllCheck"
        Me.btnAllCheck.Size = New System.Drawing.Size(100, 30)
        Me.btnAllCheck.TabIndex = 9
        Me.btnAllCheck.Text = "全て選択(&A)"
        Me.btnAllCheck.UseVisualStyleBackColor = False
        '
        'btnAllClear
        '
        Me.btnAllClear.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAllClear.ForeColor = System.Drawing.Color.White
        Me.btnAllClear.Location = New System.Drawing.Point(619, 3)
        Me.btnAllClear.Name = "btnAllClear"
        Me.btnAllClear.Size = New System.Drawing.Size(100, 30)
        Me.btnAllClear.TabIndex = 10
        Me.btnAllClear.Text = "全て解除(&C)"
        Me.btnAllClear.UseVisualStyleBackColor = False
        '
        'txtTanCd
        '
        Me.txtTanCd.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtTanCd.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtTanCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTanCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTanCd.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtTanCd.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtTanCd.Format = "Aa9#"
        Me.txtTanCd.HighlightText = True
        Me.txtTanCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTanCd.Location = New System.Drawing.Point(107, 26)
        Me.txtTanCd.MaxLength = 4
        Me.txtTanCd.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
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
        Me.txtTanCd.Text = "1234"
        '
        'lblTanRm
        '
        Me.lblTanRm.ForeColor = System.Drawing.Color.Black
        Me.lblTanRm.Location = New System.Drawing.Point(180, 26)
        Me.lblTanRm.Name = "lblTanRm"
        Me.lblTanRm.Size = New System.Drawing.Size(86, 19)
        Me.lblTanRm.TabIndex = 14
        Me.lblTanRm.Text = "ＫＫＫＫＱ"
        Me.lblTanRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(31, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 19)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "担当者"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSetumei
        '
        Me.lblSetumei.AutoSize = True
        Me.lblSetumei.Location = New System.Drawing.Point(303, 29)
        Me.lblSetumei.Name = "lblSetumei"
        Me.lblSetumei.Size = New System.Drawing.Size(49, 13)
        Me.lblSetumei.TabIndex = 13
        Me.lblSetumei.Text = "未設定"
        '
        'lstView
        '
        Me.lstView.CheckBoxes = True
        Me.lstView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.lstView.HideSelection = False
        ListViewItem1.StateImageIndex = 0
        ListViewItem2.StateImageIndex = 0
        ListViewItem3.StateImageIndex = 0
        Me.lstView.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem1, ListViewItem2, ListViewItem3})
        Me.lstView.Location = New System.Drawing.Point(150, 39)
        Me.lstView.Name = "lstView"
        Me.lstView.Size = New System.Drawing.Size(574, 368)
        Me.lstView.TabIndex = 8
        Me.lstView.UseCompatibleStateImageBehavior = False
        Me.lstView.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "画面"
        Me.ColumnHeader1.Width = 221
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "権限"
        Me.ColumnHeader2.Width = 102
        '
        'radBunrui0
        '
        Me.radBunrui0.Appearance = System.Windows.Forms.Appearance.Button
        Me.radBunrui0.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.radBunrui0.ForeColor = System.Drawing.Color.White
        Me.radBunrui0.Location = New System.Drawing.Point(6, 47)
        Me.radBunrui0.Name = "radBunrui0"
        Me.radBunrui0.Size = New System.Drawing.Size(138, 32)
        Me.radBunrui0.TabIndex = 0
        Me.radBunrui0.TabStop = True
        Me.radBunrui0.Text = "システム管理"
        Me.radBunrui0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.radBunrui0.UseVisualStyleBackColor = False
        '
        'radBunrui1
        '
        Me.radBunrui1.Appearance = System.Windows.Forms.Appearance.Button
        Me.radBunrui1.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.radBunrui1.ForeColor = System.Drawing.Color.White
        Me.radBunrui1.Location = New System.Drawing.Point(6, 86)
        Me.radBunrui1.Name = "radBunrui1"
        Me.radBunrui1.Size = New System.Drawing.Size(138, 32)
        Me.radBunrui1.TabIndex = 1
        Me.radBunrui1.TabStop = True
        Me.radBunrui1.Text = "RadioButton1"
        Me.radBunrui1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.radBunrui1.UseVisualStyleBackColor = False
        '
        'radBunrui2
        '
        Me.radBunrui2.Appearance = System.Windows.Forms.Appearance.Button
        Me.radBunrui2.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.radBunrui2.ForeColor = System.Drawing.Color.White
        Me.radBunrui2.Location = New System.Drawing.Point(6, 125)
        Me.radBunrui2.Name = "radBunrui2"
        Me.radBunrui2.Size = New System.Drawing.Size(138, 32)
        Me.radBunrui2.TabIndex = 2
        Me.radBunrui2.TabStop = True
        Me.radBunrui2.Text = "RadioButton1"
        Me.radBunrui2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.radBunrui2.UseVisualStyleBackColor = False
        '
        'radBunrui3
        '
        Me.radBunrui3.Appearance = System.Windows.Forms.Appearance.Button
        Me.radBunrui3.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.radBunrui3.ForeColor = System.Drawing.Color.White
        Me.radBunrui3.Location = New System.Drawing.Point(6, 164)
        Me.radBunrui3.Name = "radBunrui3"
        Me.radBunrui3.Size = New System.Drawing.Size(138, 32)
        Me.radBunrui3.TabIndex = 3
        Me.radBunrui3.TabStop = True
        Me.radBunrui3.Text = "RadioButton1"
        Me.radBunrui3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.radBunrui3.UseVisualStyleBackColor = False
        '
        'radBunrui4
        '
        Me.radBunrui4.Appearance = System.Windows.Forms.Appearance.Button
        Me.radBunrui4.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.radBunrui4.ForeColor = System.Drawing.Color.White
        Me.radBunrui4.Location = New System.Drawing.Point(6, 203)
        Me.radBunrui4.Name = "radBunrui4"
        Me.radBunrui4.Size = New System.Drawing.Size(138, 32)
        Me.radBunrui4.TabIndex = 4
        Me.radBunrui4.TabStop = True
        Me.radBunrui4.Text = "RadioButton1"
        Me.radBunrui4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.radBunrui4.UseVisualStyleBackColor = False
        '
        'radBunrui5
        '
        Me.radBunrui5.Appearance = System.Windows.Forms.Appearance.Button
        Me.radBunrui5.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.radBunrui5.ForeColor = System.Drawing.Color.White
        Me.radBunrui5.Location = New System.Drawing.Point(6, 242)
        Me.radBunrui5.Name = "radBunrui5"
        Me.radBunrui5.Size = New System.Drawing.Size(138, 32)
        Me.radBunrui5.TabIndex = 5
        Me.radBunrui5.TabStop = True
        Me.radBunrui5.Text = "RadioButton1"
        Me.radBunrui5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.radBunrui5.UseVisualStyleBackColor = False
        '
        'radBunrui6
        '
        Me.radBunrui6.Appearance = System.Windows.Forms.Appearance.Button
        Me.radBunrui6.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.radBunrui6.ForeColor = System.Drawing.Color.White
        Me.radBunrui6.Location = New System.Drawing.Point(6, 281)
        Me.radBunrui6.Name = "radBunrui6"
        Me.radBunrui6.Size = New System.Drawing.Size(138, 32)
        Me.radBunrui6.TabIndex = 6
        Me.radBunrui6.TabStop = True
        Me.radBunrui6.Text = "RadioButton1"
        Me.radBunrui6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.radBunrui6.UseVisualStyleBackColor = False
        '
        'radBunrui7
        '
        Me.radBunrui7.Appearance = System.Windows.Forms.Appearance.Button
        Me.radBunrui7.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.radBunrui7.ForeColor = System.Drawing.Color.White
        Me.radBunrui7.Location = New System.Drawing.Point(6, 320)
        Me.radBunrui7.Name = "radBunrui7"
        Me.radBunrui7.Size = New System.Drawing.Size(138, 32)
        Me.radBunrui7.TabIndex = 7
        Me.radBunrui7.TabStop = True
        Me.radBunrui7.Text = "RadioButton1"
        Me.radBunrui7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.radBunrui7.UseVisualStyleBackColor = False
        '
        'pnlTanto
        '
        Me.pnlTanto.Controls.Add(Me.txtTanCd)
        Me.pnlTanto.Controls.Add(Me.Label2)
        Me.pnlTanto.Controls.Add(Me.Label1)
        Me.pnlTanto.Controls.Add(Me.lblSetumei)
        Me.pnlTanto.Controls.Add(Me.lblTanRm)
        Me.pnlTanto.Location = New System.Drawing.Point(15, 4)
        Me.pnlTanto.Name = "pnlTanto"
        Me.pnlTanto.Size = New System.Drawing.Size(724, 50)
        Me.pnlTanto.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 13)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = "担当者指定"
        '
        'pnlKengen
        '
        Me.pnlKengen.Controls.Add(Me.radBunrui8)
        Me.pnlKengen.Controls.Add(Me.radBunrui0)
        Me.pnlKengen.Controls.Add(Me.radBunrui1)
        Me.pnlKengen.Controls.Add(Me.btnAllClear)
        Me.pnlKengen.Controls.Add(Me.Label3)
        Me.pnlKengen.Controls.Add(Me.lstView)
        Me.pnlKengen.Controls.Add(Me.btnAllCheck)
        Me.pnlKengen.Controls.Add(Me.radBunrui7)
        Me.pnlKengen.Controls.Add(Me.radBunrui2)
        Me.pnlKengen.Controls.Add(Me.radBunrui6)
        Me.pnlKengen.Controls.Add(Me.radBunrui3)
        Me.pnlKengen.Controls.Add(Me.radBunrui5)
        Me.pnlKengen.Controls.Add(Me.radBunrui4)
        Me.pnlKengen.Location = New System.Drawing.Point(15, 60)
        Me.pnlKengen.Name = "pnlKengen"
        Me.pnlKengen.Size = New System.Drawing.Size(763, 410)
        Me.pnlKengen.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(170, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(337, 30)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "更新、新規、修正、削除を許可した場合は「表示」も許可で更新します"
        '
        'bgWorker
        '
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
        'radBunrui8
        '
        Me.radBunrui8.Appearance = System.Windows.Forms.Appearance.Button
        Me.radBunrui8.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.radBunrui8.ForeColor = System.Drawing.Color.White
        Me.radBunrui8.Location = New System.Drawing.Point(6, 358)
        Me.radBunrui8.Name = "radBunrui8"
        Me.radBunrui8.Size = New System.Drawing.Size(138, 32)
        Me.radBunrui8.TabIndex = 8
        Me.radBunrui8.TabStop = True
        Me.radBunrui8.Text = "RadioButton1"
        Me.radBunrui8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.radBunrui8.UseVisualStyleBackColor = False
        '
        'TantoPermissionForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(792, 566)
        Me.Name = "FRM_M30_001"
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        CType(Me.txtTanCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTanto.ResumeLayout(False)
        Me.pnlTanto.PerformLayout()
        Me.pnlKengen.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnAllClear As System.Windows.Forms.Button
    Friend WithEvents btnAllCheck As System.Windows.Forms.Button
    Friend WithEvents txtTanCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblSetumei As System.Windows.Forms.Label
    Friend WithEvents lblTanRm As System.Windows.Forms.Label
    Friend WithEvents lstView As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents radBunrui7 As System.Windows.Forms.RadioButton
    Friend WithEvents radBunrui6 As System.Windows.Forms.RadioButton
    Friend WithEvents radBunrui5 As System.Windows.Forms.RadioButton
    Friend WithEvents radBunrui4 As System.Windows.Forms.RadioButton
    Friend WithEvents radBunrui3 As System.Windows.Forms.RadioButton
    Friend WithEvents radBunrui2 As System.Windows.Forms.RadioButton
    Friend WithEvents radBunrui1 As System.Windows.Forms.RadioButton
    Friend WithEvents radBunrui0 As System.Windows.Forms.RadioButton
    Friend WithEvents pnlTanto As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents pnlKengen As System.Windows.Forms.Panel
    Friend WithEvents bgWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents Ani_ProgressRev1 As MiteRio.Ani_ProgressRev
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents radBunrui8 As System.Windows.Forms.RadioButton

End Class
