<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_M09_001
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
        Me.txtTokskCd = New Ctl_GcCdBox(Me.components)
        Me.lblTokskNm1 = New System.Windows.Forms.Label()
        Me.lblToksk = New System.Windows.Forms.Label()
        Me.bgWorkerKousin = New System.ComponentModel.BackgroundWorker()
        Me.Ani_ProgressRev1 = New MiteRio.Ani_ProgressRev()
        Me.TargetSelectionGroup = New System.Windows.Forms.GroupBox()
        Me.btnCopy = New System.Windows.Forms.Button()
        Me.pnlTaisyo = New System.Windows.Forms.Panel()
        Me.radTaisyoSirsk = New MiteRio.Ctl_ColorRadio()
        Me.radTaisyoToksk = New MiteRio.Ctl_ColorRadio()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.pnlSort = New System.Windows.Forms.Panel()
        Me.radSortOutHincd = New MiteRio.Ctl_ColorRadio()
        Me.radSortHinCd = New MiteRio.Ctl_ColorRadio()
        Me.chkAllHin = New MiteRio.Ctl_ColorCheck()
        Me.btnKakutei = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.grpMeisai = New System.Windows.Forms.GroupBox()
        Me.txtDummy = New Ctl_GcColorText(Me.components)
        Me.txtItiranStr = New Ctl_GcColorText(Me.components)
        Me.txtItiranMstCd = New Ctl_GcCdBox(Me.components)
        Me.spdMeisai = New FarPoint.Win.Spread.FpSpread()
        Me.spdMeisai_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblSetumei = New System.Windows.Forms.Label()
        Me.bgWorkerHyoji = New System.ComponentModel.BackgroundWorker()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        CType(Me.txtTokskCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TargetSelectionGroup.SuspendLayout()
        Me.pnlTaisyo.SuspendLayout()
        Me.pnlSort.SuspendLayout()
        Me.grpMeisai.SuspendLayout()
        CType(Me.txtDummy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranStr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranMstCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMeisai, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMeisai_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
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
        Me.btnF11.Text = ""
        '
        'btnF8
        '
        Me.btnF8.Text = ""
        '
        'btnF10
        '
        Me.btnF10.Text = "出力"
        '
        'btnF9
        '
        Me.btnF9.Text = ""
        '
        'pnlTitle
        '
        Me.pnlTitle.Controls.Add(Me.Ani_ProgressRev1)
        Me.pnlTitle.Controls.SetChildIndex(Me.Ani_ProgressRev1, 0)
        Me.pnlTitle.Controls.SetChildIndex(Me.lblFrmTitle, 0)
        Me.lblFrmTitle.Text = "印刷用商品ｺｰﾄﾞ登録"
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.grpMeisai)
        Me.pnl1.Controls.Add(Me.Panel1)
        Me.pnl1.Controls.Add(Me.TargetSelectionGroup)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(792, 490)
        '
        'txtTokskCd
        '
        Me.txtTokskCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtTokskCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtTokskCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Disable
        Me.txtTokskCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokskCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Hide
        Me.txtTokskCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.[Single]
        Me.txtTokskCd.Format = "Aa9#"
        Me.txtTokskCd.HighlightText = True
        Me.txtTokskCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokskCd.Location = New System.Drawing.Point(92, 38)
        Me.txtTokskCd.MaxLength = 14
        Me.txtTokskCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskCd.Name = "txtTokskCd"
        Me.txtTokskCd.orgInvalidCdClear = True
        Me.txtTokskCd.orgLabelNm1 = Me.lblTokskNm1
        Me.txtTokskCd.orgLabelNm2 = Nothing
        Me.txtTokskCd.orgLabelRm = Nothing
        Me.txtTokskCd.orgNeedKeyDownSansyo = True
        Me.txtTokskCd.orgNeedValidCheck = True
        Me.txtTokskCd.orgNeedZaikoYou = False
        Me.txtTokskCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtTokskCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
        Me.txtTokskCd.Size = New System.Drawing.Size(128, 19)
        Me.txtTokskCd.TabIndex = 1
        Me.txtTokskCd.Text = "12345678901234"
        '
        'lblTokskNm1
        '
        Me.lblTokskNm1.ForeColor = System.Drawing.Color.Black
        Me.lblTokskNm1.Location = New System.Drawing.Point(228, 38)
        Me.lblTokskNm1.Name = "lblTokskNm1"
        Me.lblTokskNm1.Size = New System.Drawing.Size(296, 19)
        Me.lblTokskNm1.TabIndex = 14
        Me.lblTokskNm1.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.lblTokskNm1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblToksk
        '
        Me.lblToksk.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblToksk.ForeColor = System.Drawing.Color.Black
        Me.lblToksk.Location = New System.Drawing.Point(12, 38)
        Me.lblToksk.Name = "lblToksk"
        Me.lblToksk.Size = New System.Drawing.Size(80, 19)
        Me.lblToksk.TabIndex = 12
        Me.lblToksk.Text = "得意先"
        Me.lblToksk.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'bgWorkerKousin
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
        'TargetSelectionGroup
        '
        Me.TargetSelectionGroup.Controls.Add(Me.btnCopy)
        Me.TargetSelectionGroup.Controls.Add(Me.pnlTaisyo)
        Me.TargetSelectionGroup.Controls.Add(Me.Label3)
        Me.TargetSelectionGroup.Controls.Add(Me.pnlSort)
        Me.TargetSelectionGroup.Controls.Add(Me.chkAllHin)
        Me.TargetSelectionGroup.Controls.Add(Me.btnKakutei)
        Me.TargetSelectionGroup.Controls.Add(Me.Label2)
        Me.TargetSelectionGroup.Controls.Add(Me.lblToksk)
        Me.TargetSelectionGroup.Controls.Add(Me.lblTokskNm1)
        Me.TargetSelectionGroup.Controls.Add(Me.txtTokskCd)
        Me.TargetSelectionGroup.Dock = System.Windows.Forms.DockStyle.Top
        Me.TargetSelectionGroup.Location = New System.Drawing.Point(0, 0)
        Me.TargetSelectionGroup.Name = "TargetSelectionGroup"
        Me.TargetSelectionGroup.Size = New System.Drawing.Size(788, 91)
        Me.TargetSelectionGroup.TabIndex = 2
        Me.TargetSelectionGroup.TabStop = False
        Me.TargetSelectionGroup.Text = "得意先/仕入先指定"
        '
        'btnCopy
        '
        Me.btnCopy.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnCopy.ForeColor = System.Drawing.Color.White
        Me.btnCopy.Location = New System.Drawing.Point(678, 13)
        Me.btnCopy.Name = "btnCopy"
        Me.btnCopy.Size = New System.Drawing.Size(104, 24)
        Me.btnCopy.TabIndex = 18
        Me.btnCopy.TabStop = False
        Me.btnCopy.Text = "複写(&C)"
        Me.btnCopy.UseVisualStyleBackColor = False
        '
        'pnlTaisyo
        '
        Me.pnlTaisyo.Controls.Add(Me.radTaisyoSirsk)
        Me.pnlTaisyo.Controls.Add(Me.radTaisyoToksk)
        Me.pnlTaisyo.Location = New System.Drawing.Point(92, 16)
        Me.pnlTaisyo.Name = "pnlTaisyo"
        Me.pnlTaisyo.Size = New System.Drawing.Size(292, 19)
        Me.pnlTaisyo.TabIndex = 0
        '
        'radTaisyoSirsk
        '
        Me.radTaisyoSirsk.AutoSize = True
        Me.radTaisyoSirsk.Location = New System.Drawing.Point(148, 1)
        Me.radTaisyoSirsk.Name = "radTaisyoSirsk"
        Me.radTaisyoSirsk.Size = New System.Drawing.Size(123, 17)
        Me.radTaisyoSirsk.TabIndex = 1
        Me.radTaisyoSirsk.TabStop = True
        Me.radTaisyoSirsk.Text = "仕入先別印刷用"
        Me.radTaisyoSirsk.UseVisualStyleBackColor = True
        '
        'radTaisyoToksk
        '
        Me.radTaisyoToksk.AutoSize = True
        Me.radTaisyoToksk.Location = New System.Drawing.Point(6, 1)
        Me.radTaisyoToksk.Name = "radTaisyoToksk"
        Me.radTaisyoToksk.Size = New System.Drawing.Size(123, 17)
        Me.radTaisyoToksk.TabIndex = 0
        Me.radTaisyoToksk.TabStop = True
        Me.radTaisyoToksk.Text = "得意先別印刷用"
        Me.radTaisyoToksk.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(12, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 19)
        Me.Label3.TabIndex = 17
        Me.Label3.Text = "対象"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlSort
        '
        Me.pnlSort.Controls.Add(Me.radSortOutHincd)
        Me.pnlSort.Controls.Add(Me.radSortHinCd)
        Me.pnlSort.Location = New System.Drawing.Point(93, 60)
        Me.pnlSort.Name = "pnlSort"
        Me.pnlSort.Size = New System.Drawing.Size(292, 19)
        Me.pnlSort.TabIndex = 3
        '
        'radSortOutHincd
        '
        Me.radSortOutHincd.AutoSize = True
        Me.radSortOutHincd.Location = New System.Drawing.Point(148, 1)
        Me.radSortOutHincd.Name = "radSortOutHincd"
        Me.radSortOutHincd.Size = New System.Drawing.Size(109, 17)
        Me.radSortOutHincd.TabIndex = 1
        Me.radSortOutHincd.TabStop = True
        Me.radSortOutHincd.Text = "印刷コード順"
        Me.radSortOutHincd.UseVisualStyleBackColor = True
        '
        'radSortHinCd
        '
        Me.radSortHinCd.AutoSize = True
        Me.radSortHinCd.Location = New System.Drawing.Point(6, 1)
        Me.radSortHinCd.Name = "radSortHinCd"
        Me.radSortHinCd.Size = New System.Drawing.Size(109, 17)
        Me.radSortHinCd.TabIndex = 0
        Me.radSortHinCd.TabStop = True
        Me.radSortHinCd.Text = "商品コード順"
        Me.radSortHinCd.UseVisualStyleBackColor = True
        '
        'chkAllHin
        '
        Me.chkAllHin.AutoSize = True
        Me.chkAllHin.Location = New System.Drawing.Point(532, 38)
        Me.chkAllHin.Name = "chkAllHin"
        Me.chkAllHin.Size = New System.Drawing.Size(124, 17)
        Me.chkAllHin.TabIndex = 2
        Me.chkAllHin.Text = "全商品表示する"
        Me.chkAllHin.UseVisualStyleBackColor = True
        '
        'btnKakutei
        '
        Me.btnKakutei.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnKakutei.ForeColor = System.Drawing.Color.White
        Me.btnKakutei.Location = New System.Drawing.Point(532, 60)
        Me.btnKakutei.Name = "btnKakutei"
        Me.btnKakutei.Size = New System.Drawing.Size(139, 24)
        Me.btnKakutei.TabIndex = 4
        Me.btnKakutei.Text = "入力へ進む"
        Me.btnKakutei.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(13, 60)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 19)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = "表示順"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpMeisai
        '
        Me.grpMeisai.Controls.Add(Me.txtDummy)
        Me.grpMeisai.Controls.Add(Me.txtItiranStr)
        Me.grpMeisai.Controls.Add(Me.txtItiranMstCd)
        Me.grpMeisai.Controls.Add(Me.spdMeisai)
        Me.grpMeisai.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpMeisai.Location = New System.Drawing.Point(0, 91)
        Me.grpMeisai.Name = "grpMeisai"
        Me.grpMeisai.Size = New System.Drawing.Size(788, 363)
        Me.grpMeisai.TabIndex = 3
        Me.grpMeisai.TabStop = False
        Me.grpMeisai.Text = "印刷用コード、印刷用名称情報"
        '
        'txtDummy
        '
        Me.txtDummy.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtDummy.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtDummy.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtDummy.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtDummy.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Hide
        Me.txtDummy.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.[Single]
        Me.txtDummy.HighlightText = True
        Me.txtDummy.Location = New System.Drawing.Point(426, 19)
        Me.txtDummy.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtDummy.Name = "txtDummy"
        Me.txtDummy.Size = New System.Drawing.Size(120, 20)
        Me.txtDummy.TabIndex = 3
        Me.txtDummy.Text = "ダミー"
        Me.txtDummy.Visible = False
        '
        'txtItiranStr
        '
        Me.txtItiranStr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtItiranStr.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtItiranStr.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranStr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtItiranStr.DropDown.AllowDrop = False
        Me.txtItiranStr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Hide
        Me.txtItiranStr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.[Single]
        Me.txtItiranStr.HighlightText = True
        Me.txtItiranStr.Location = New System.Drawing.Point(291, 19)
        Me.txtItiranStr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtItiranStr.Name = "txtItiranStr"
        Me.txtItiranStr.Size = New System.Drawing.Size(120, 20)
        Me.txtItiranStr.TabIndex = 2
        '
        'txtItiranMstCd
        '
        Me.txtItiranMstCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtItiranMstCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtItiranMstCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Disable
        Me.txtItiranMstCd.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranMstCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtItiranMstCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Hide
        Me.txtItiranMstCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.[Single]
        Me.txtItiranMstCd.Format = "Aa9#"
        Me.txtItiranMstCd.HighlightText = True
        Me.txtItiranMstCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtItiranMstCd.Location = New System.Drawing.Point(16, 19)
        Me.txtItiranMstCd.MaxLength = 14
        Me.txtItiranMstCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtItiranMstCd.Name = "txtItiranMstCd"
        Me.txtItiranMstCd.orgInvalidCdClear = True
        Me.txtItiranMstCd.orgLabelNm1 = Nothing
        Me.txtItiranMstCd.orgLabelNm2 = Nothing
        Me.txtItiranMstCd.orgLabelRm = Nothing
        Me.txtItiranMstCd.orgNeedKeyDownSansyo = True
        Me.txtItiranMstCd.orgNeedValidCheck = True
        Me.txtItiranMstCd.orgNeedZaikoYou = False
        Me.txtItiranMstCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtItiranMstCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin
        Me.txtItiranMstCd.Size = New System.Drawing.Size(120, 20)
        Me.txtItiranMstCd.TabIndex = 0
        '
        'spdMeisai
        '
        Me.spdMeisai.AccessibleDescription = "spdMeisai, Sheet1, Row 0, Column 0"
        Me.spdMeisai.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.spdMeisai.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spdMeisai.Location = New System.Drawing.Point(16, 77)
        Me.spdMeisai.Name = "spdMeisai"
        Me.spdMeisai.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spdMeisai.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spdMeisai_Sheet1})
        Me.spdMeisai.Size = New System.Drawing.Size(427, 128)
        Me.spdMeisai.TabIndex = 4
        Me.spdMeisai.SetViewportLeftColumn(0, 0, 4)
        Me.spdMeisai.SetActiveViewport(0, 0, -1)
        '
        'spdMeisai_Sheet1
        '
        Me.spdMeisai_Sheet1.Reset()
        Me.spdMeisai_Sheet1.SheetName = "Sheet1"
        Me.spdMeisai_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spdMeisai_Sheet1.ColumnCount = 12
        Me.spdMeisai_Sheet1.RowCount = 10
        Me.spdMeisai_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spdMeisai_Sheet1.Cells.Get(0, 2).Value = "123456789a1234"
        Me.spdMeisai_Sheet1.Cells.Get(0, 3).Value = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.spdMeisai_Sheet1.Cells.Get(0, 4).Value = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.spdMeisai_Sheet1.Cells.Get(0, 5).Value = "1234567890123456789A"
        Me.spdMeisai_Sheet1.Cells.Get(0, 6).Value = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.spdMeisai_Sheet1.Cells.Get(0, 7).Value = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.spdMeisai_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMeisai_Sheet1.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMeisai_Sheet1.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMeisai_Sheet1.ColumnFooter.DefaultStyle.Locked = False
        Me.spdMeisai_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMeisai_Sheet1.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMeisai_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMeisai_Sheet1.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMeisai_Sheet1.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMeisai_Sheet1.ColumnFooterSheetCornerStyle.Locked = False
        Me.spdMeisai_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMeisai_Sheet1.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMeisai_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "変更フラグ"
        Me.spdMeisai_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "削除"
        Me.spdMeisai_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "商品コード"
        Me.spdMeisai_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "品名"
        Me.spdMeisai_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "規格・型番"
        Me.spdMeisai_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "印刷用商品コード"
        Me.spdMeisai_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "専用品名"
        Me.spdMeisai_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "専用規格・型番"
        Me.spdMeisai_Sheet1.ColumnHeader.Cells.Get(0, 8).Value = "更新回数"
        Me.spdMeisai_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMeisai_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMeisai_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMeisai_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.spdMeisai_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMeisai_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMeisai_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMeisai_Sheet1.ColumnHeader.Rows.Get(0).Height = 19.0!
        Me.spdMeisai_Sheet1.Columns.Get(0).Label = "変更フラグ"
        Me.spdMeisai_Sheet1.Columns.Get(0).Locked = False
        Me.spdMeisai_Sheet1.Columns.Get(0).Width = 27.0!
        Me.spdMeisai_Sheet1.Columns.Get(1).Label = "削除"
        Me.spdMeisai_Sheet1.Columns.Get(1).Width = 27.0!
        Me.spdMeisai_Sheet1.Columns.Get(2).Label = "商品コード"
        Me.spdMeisai_Sheet1.Columns.Get(2).Width = 127.0!
        Me.spdMeisai_Sheet1.Columns.Get(3).Label = "品名"
        Me.spdMeisai_Sheet1.Columns.Get(3).Width = 293.0!
        Me.spdMeisai_Sheet1.Columns.Get(4).Label = "規格・型番"
        Me.spdMeisai_Sheet1.Columns.Get(4).Width = 293.0!
        Me.spdMeisai_Sheet1.Columns.Get(5).Label = "印刷用商品コード"
        Me.spdMeisai_Sheet1.Columns.Get(5).Width = 162.0!
        Me.spdMeisai_Sheet1.Columns.Get(6).Label = "専用品名"
        Me.spdMeisai_Sheet1.Columns.Get(6).Width = 293.0!
        Me.spdMeisai_Sheet1.Columns.Get(7).Label = "専用規格・型番"
        Me.spdMeisai_Sheet1.Columns.Get(7).Width = 293.0!
        Me.spdMeisai_Sheet1.Columns.Get(8).Label = "更新回数"
        Me.spdMeisai_Sheet1.Columns.Get(8).Width = 79.0!
        Me.spdMeisai_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spdMeisai_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMeisai_Sheet1.DefaultStyle.Locked = False
        Me.spdMeisai_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.spdMeisai_Sheet1.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMeisai_Sheet1.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMeisai_Sheet1.FilterBar.DefaultStyle.Locked = False
        Me.spdMeisai_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarDefault"
        Me.spdMeisai_Sheet1.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMeisai_Sheet1.FilterBarHeaderStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMeisai_Sheet1.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMeisai_Sheet1.FilterBarHeaderStyle.Locked = False
        Me.spdMeisai_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderDefault"
        Me.spdMeisai_Sheet1.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMeisai_Sheet1.FrozenColumnCount = 4
        Me.spdMeisai_Sheet1.Protect = True
        Me.spdMeisai_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.spdMeisai_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMeisai_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMeisai_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMeisai_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.spdMeisai_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMeisai_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMeisai_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMeisai_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMeisai_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMeisai_Sheet1.SheetCornerStyle.Locked = False
        Me.spdMeisai_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMeisai_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMeisai_Sheet1.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMeisai_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lblSetumei)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 454)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(788, 32)
        Me.Panel1.TabIndex = 4
        '
        'lblSetumei
        '
        Me.lblSetumei.Location = New System.Drawing.Point(0, 7)
        Me.lblSetumei.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.lblSetumei.Name = "lblSetumei"
        Me.lblSetumei.Size = New System.Drawing.Size(77, 13)
        Me.lblSetumei.TabIndex = 0
        Me.lblSetumei.Text = "項目説明文"
        '
        'bgWorkerHyoji
        '
        '
        'FRM_M09_001
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(792, 566)
        Me.Name = "FRM_M09_001"
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        CType(Me.txtTokskCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TargetSelectionGroup.ResumeLayout(False)
        Me.TargetSelectionGroup.PerformLayout()
        Me.pnlTaisyo.ResumeLayout(False)
        Me.pnlTaisyo.PerformLayout()
        Me.pnlSort.ResumeLayout(False)
        Me.pnlSort.PerformLayout()
        Me.grpMeisai.ResumeLayout(False)
        CType(Me.txtDummy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranStr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranMstCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdMeisai, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdMeisai_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents txtTokskCd As Ctl_GcCdBox
    Friend WithEvents lblToksk As Label
    Friend WithEvents lblTokskNm1 As Label
    Friend WithEvents bgWorkerKousin As System.ComponentModel.BackgroundWorker
    Friend WithEvents Ani_ProgressRev1 As Ani_ProgressRev
    Friend WithEvents TargetSelectionGroup As GroupBox
    Friend WithEvents Label2 As Label
    Friend WithEvents grpMeisai As GroupBox
    Friend WithEvents txtItiranMstCd As Ctl_GcCdBox
    Friend WithEvents spdMeisai As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spdMeisai_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents Panel1 As Panel
    Friend WithEvents lblSetumei As Label
    Friend WithEvents txtItiranStr As Ctl_GcColorText
    Friend WithEvents txtDummy As Ctl_GcColorText
    Friend WithEvents bgWorkerHyoji As System.ComponentModel.BackgroundWorker
    Friend WithEvents btnKakutei As Button
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents chkAllHin As Ctl_ColorCheck
    Friend WithEvents pnlSort As Panel
    Friend WithEvents radSortOutHincd As Ctl_ColorRadio
    Friend WithEvents radSortHinCd As Ctl_ColorRadio
    Friend WithEvents pnlTaisyo As Panel
    Friend WithEvents radTaisyoSirsk As Ctl_ColorRadio
    Friend WithEvents radTaisyoToksk As Ctl_ColorRadio
    Friend WithEvents Label3 As Label
    Friend WithEvents btnCopy As Button
End Class
