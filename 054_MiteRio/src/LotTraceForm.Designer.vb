Partial Class LotTraceForm
    Inherits FRM_COM01_001

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim TextCellType1 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType2 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType3 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType4 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblOrgLotKensuu = New System.Windows.Forms.Label()
        Me.cboOrgLotNo = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.lblTitleOrgLot = New System.Windows.Forms.Label()
        Me.lblTreeviewInfo = New System.Windows.Forms.Label()
        Me.btnspdSheetDel = New System.Windows.Forms.Button()
        Me.txtTorihikiCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblTorihikiRm = New System.Windows.Forms.Label()
        Me.cboDenpyo = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.txtKikanFr = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.txtLotNo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtSoukoCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblSoukoNm = New System.Windows.Forms.Label()
        Me.txtHinCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblHinRm = New System.Windows.Forms.Label()
        Me.lblTitle_Torihiki = New System.Windows.Forms.Label()
        Me.lblFukumu = New System.Windows.Forms.Label()
        Me.lblTitleDenBnr = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.radTrace_Tree = New MiteRio.Ctl_ColorRadio()
        Me.radTrace_B = New MiteRio.Ctl_ColorRadio()
        Me.radTrace_FE = New MiteRio.Ctl_ColorRadio()
        Me.radTrace_F = New MiteRio.Ctl_ColorRadio()
        Me.lblTitle_Lot = New System.Windows.Forms.Label()
        Me.lblTitle_Souko = New System.Windows.Forms.Label()
        Me.txtKikanTo = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblTitle_Hin = New System.Windows.Forms.Label()
        Me.lblTitle_Kikan = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.spdMain = New FarPoint.Win.Spread.FpSpread()
        Me.spdMain_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.spdMain_Sheet2 = New FarPoint.Win.Spread.SheetView()
        Me.XlsxReport1 = New AdvanceSoftware.VBReport.CellReport(Me.components)
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.pnlTree = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.cboOrgLotNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTorihikiCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboDenpyo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKikanFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLotNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSoukoCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.txtKikanTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMain_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMain_Sheet2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTree.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.Size = New System.Drawing.Size(814, 42)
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
        'pnlTitle
        '
        Me.pnlTitle.Size = New System.Drawing.Size(814, 34)
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.Text = C_XLS_SHEET_NM
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.pnlTree)
        Me.pnl1.Controls.Add(Me.spdMain)
        Me.pnl1.Controls.Add(Me.Panel1)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(814, 490)
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lblOrgLotKensuu)
        Me.Panel1.Controls.Add(Me.cboOrgLotNo)
        Me.Panel1.Controls.Add(Me.lblTitleOrgLot)
        Me.Panel1.Controls.Add(Me.lblTreeviewInfo)
        Me.Panel1.Controls.Add(Me.btnspdSheetDel)
        Me.Panel1.Controls.Add(Me.txtTorihikiCd)
        Me.Panel1.Controls.Add(Me.cboDenpyo)
        Me.Panel1.Controls.Add(Me.txtKikanFr)
        Me.Panel1.Controls.Add(Me.txtLotNo)
        Me.Panel1.Controls.Add(Me.txtSoukoCd)
        Me.Panel1.Controls.Add(Me.txtHinCd)
        Me.Panel1.Controls.Add(Me.lblTorihikiRm)
        Me.Panel1.Controls.Add(Me.lblTitle_Torihiki)
        Me.Panel1.Controls.Add(Me.lblFukumu)
        Me.Panel1.Controls.Add(Me.lblTitleDenBnr)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.lblTitle_Lot)
        Me.Panel1.Controls.Add(Me.lblTitle_Souko)
        Me.Panel1.Controls.Add(Me.lblSoukoNm)
        Me.Panel1.Controls.Add(Me.lblHinRm)
        Me.Panel1.Controls.Add(Me.txtKikanTo)
        Me.Panel1.Controls.Add(Me.btnSearch)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.lblTitle_Hin)
        Me.Panel1.Controls.Add(Me.lblTitle_Kikan)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(810, 173)
        Me.Panel1.TabIndex = 0
        '
        'lblOrgLotKensuu
        '
        Me.lblOrgLotKensuu.AutoSize = True
        Me.lblOrgLotKensuu.Location = New System.Drawing.Point(262, 109)
        Me.lblOrgLotKensuu.Name = "lblOrgLotKensuu"
        Me.lblOrgLotKensuu.Size = New System.Drawing.Size(28, 13)
        Me.lblOrgLotKensuu.TabIndex = 47
        Me.lblOrgLotKensuu.Text = "0件"
        '
        'cboOrgLotNo
        '
        Me.cboOrgLotNo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboOrgLotNo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboOrgLotNo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboOrgLotNo.DisabledForeColor = System.Drawing.Color.Black
        Me.cboOrgLotNo.DropDown.AllowResize = False
        Me.cboOrgLotNo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOrgLotNo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboOrgLotNo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboOrgLotNo.ListDisabledItemStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboOrgLotNo.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboOrgLotNo.ListHeaderPane.Visible = False
        Me.cboOrgLotNo.Location = New System.Drawing.Point(93, 106)
        Me.cboOrgLotNo.Name = "cboOrgLotNo"
        Me.cboOrgLotNo.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.GcShortcut1.SetShortcuts(Me.cboOrgLotNo, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.F2, CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Enter), System.Windows.Forms.Keys)}, New Object() {Me.cboOrgLotNo, Me.cboOrgLotNo}, New String() {"ShortcutClear", "ApplyRecommendedValue"}))
        Me.cboOrgLotNo.Size = New System.Drawing.Size(163, 19)
        Me.cboOrgLotNo.Spin.AllowSpin = False
        Me.cboOrgLotNo.Spin.SpinOnKeys = False
        Me.cboOrgLotNo.Spin.SpinOnWheel = False
        Me.cboOrgLotNo.Spin.Wrap = False
        Me.cboOrgLotNo.TabIndex = 46
        '
        'lblTitleOrgLot
        '
        Me.lblTitleOrgLot.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTitleOrgLot.Location = New System.Drawing.Point(16, 106)
        Me.lblTitleOrgLot.Name = "lblTitleOrgLot"
        Me.lblTitleOrgLot.Size = New System.Drawing.Size(77, 19)
        Me.lblTitleOrgLot.TabIndex = 45
        Me.lblTitleOrgLot.Text = "元LOT"
        Me.lblTitleOrgLot.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTreeviewInfo
        '
        Me.lblTreeviewInfo.AutoSize = True
        Me.lblTreeviewInfo.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTreeviewInfo.Location = New System.Drawing.Point(17, 128)
        Me.lblTreeviewInfo.Name = "lblTreeviewInfo"
        Me.lblTreeviewInfo.Size = New System.Drawing.Size(461, 36)
        Me.lblTreeviewInfo.TabIndex = 43
        Me.lblTreeviewInfo.Text = "★仕入、入庫、生産/加工の製品で新規にLOTを付番したときは青色で表示されます。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "★対象" & _
    "の項目を選択した状態でF3キーを押すと該当の伝票が起動します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'btnspdSheetDel
        '
        Me.btnspdSheetDel.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnspdSheetDel.ForeColor = System.Drawing.Color.White
        Me.btnspdSheetDel.Location = New System.Drawing.Point(700, 137)
        Me.btnspdSheetDel.Name = "btnspdSheetDel"
        Me.btnspdSheetDel.Size = New System.Drawing.Size(100, 27)
        Me.btnspdSheetDel.TabIndex = 39
        Me.btnspdSheetDel.Text = "ﾀﾌﾞ削除(F2)"
        Me.btnspdSheetDel.UseVisualStyleBackColor = False
        '
        'txtTorihikiCd
        '
        Me.txtTorihikiCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTorihikiCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTorihikiCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTorihikiCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTorihikiCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTorihikiCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTorihikiCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTorihikiCd.Format = "Aa9#"
        Me.txtTorihikiCd.HighlightText = True
        Me.txtTorihikiCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTorihikiCd.Location = New System.Drawing.Point(450, 85)
        Me.txtTorihikiCd.MaxLength = 14
        Me.txtTorihikiCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTorihikiCd.Name = "txtTorihikiCd"
        Me.txtTorihikiCd.orgInvalidCdClear = True
        Me.txtTorihikiCd.orgLabelNm1 = Nothing
        Me.txtTorihikiCd.orgLabelNm2 = Nothing
        Me.txtTorihikiCd.orgLabelRm = Me.lblTorihikiRm
        Me.txtTorihikiCd.orgNeedKeyDownSansyo = True
        Me.txtTorihikiCd.orgNeedValidCheck = True
        Me.txtTorihikiCd.orgNeedZaikoYou = False
        Me.txtTorihikiCd.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtTorihikiCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Sirsk
        Me.txtTorihikiCd.Size = New System.Drawing.Size(126, 19)
        Me.txtTorihikiCd.TabIndex = 9
        Me.txtTorihikiCd.Text = "12345678901234"
        '
        'lblTorihikiRm
        '
        Me.lblTorihikiRm.AutoSize = True
        Me.lblTorihikiRm.Location = New System.Drawing.Point(580, 88)
        Me.lblTorihikiRm.Name = "lblTorihikiRm"
        Me.lblTorihikiRm.Size = New System.Drawing.Size(147, 13)
        Me.lblTorihikiRm.TabIndex = 38
        Me.lblTorihikiRm.Text = "取引先略名ＫＫＫＫＱ"
        '
        'cboDenpyo
        '
        Me.cboDenpyo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboDenpyo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboDenpyo.DropDown.AllowResize = False
        Me.cboDenpyo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDenpyo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboDenpyo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboDenpyo.ListHeaderPane.Visible = False
        Me.cboDenpyo.Location = New System.Drawing.Point(450, 42)
        Me.cboDenpyo.Name = "cboDenpyo"
        Me.cboDenpyo.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.GcShortcut1.SetShortcuts(Me.cboDenpyo, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.F2, CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Enter), System.Windows.Forms.Keys)}, New Object() {Me.cboDenpyo, Me.cboDenpyo}, New String() {"ShortcutClear", "ApplyRecommendedValue"}))
        Me.cboDenpyo.Size = New System.Drawing.Size(67, 19)
        Me.cboDenpyo.TabIndex = 3
        '
        'txtKikanFr
        '
        Me.txtKikanFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKikanFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKikanFr.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKikanFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtKikanFr.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtKikanFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKikanFr.Location = New System.Drawing.Point(450, 64)
        Me.txtKikanFr.Name = "txtKikanFr"
        Me.txtKikanFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Normalize
        Me.txtKikanFr.orgMaxValue = "9999/12/31"
        Me.txtKikanFr.orgMinValue = "0001/01/01"
        Me.txtKikanFr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtKikanFr.Size = New System.Drawing.Size(99, 19)
        Me.txtKikanFr.TabIndex = 6
        Me.txtKikanFr.Value = New Date(2010, 7, 5, 14, 3, 28, 0)
        '
        'txtLotNo
        '
        Me.txtLotNo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtLotNo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtLotNo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtLotNo.BackColor = System.Drawing.Color.White
        Me.txtLotNo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtLotNo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtLotNo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtLotNo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtLotNo.ForeColor = System.Drawing.Color.Black
        Me.txtLotNo.Format = "H"
        Me.txtLotNo.HighlightText = True
        Me.txtLotNo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtLotNo.Location = New System.Drawing.Point(93, 85)
        Me.txtLotNo.MaxLength = 12
        Me.txtLotNo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtLotNo.Name = "txtLotNo"
        Me.txtLotNo.Size = New System.Drawing.Size(99, 19)
        Me.txtLotNo.TabIndex = 8
        Me.txtLotNo.Text = "123456789012"
        '
        'txtSoukoCd
        '
        Me.txtSoukoCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSoukoCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtSoukoCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSoukoCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSoukoCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtSoukoCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSoukoCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtSoukoCd.Format = "Aa9#"
        Me.txtSoukoCd.HighlightText = True
        Me.txtSoukoCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSoukoCd.Location = New System.Drawing.Point(93, 64)
        Me.txtSoukoCd.MaxLength = 4
        Me.txtSoukoCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSoukoCd.Name = "txtSoukoCd"
        Me.txtSoukoCd.orgInvalidCdClear = True
        Me.txtSoukoCd.orgLabelNm1 = Nothing
        Me.txtSoukoCd.orgLabelNm2 = Nothing
        Me.txtSoukoCd.orgLabelRm = Me.lblSoukoNm
        Me.txtSoukoCd.orgNeedKeyDownSansyo = True
        Me.txtSoukoCd.orgNeedValidCheck = True
        Me.txtSoukoCd.orgNeedZaikoYou = False
        Me.txtSoukoCd.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtSoukoCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Souko
        Me.txtSoukoCd.Size = New System.Drawing.Size(55, 19)
        Me.txtSoukoCd.TabIndex = 4
        Me.txtSoukoCd.Text = "1234"
        '
        'lblSoukoNm
        '
        Me.lblSoukoNm.AutoSize = True
        Me.lblSoukoNm.Location = New System.Drawing.Point(149, 67)
        Me.lblSoukoNm.Name = "lblSoukoNm"
        Me.lblSoukoNm.Size = New System.Drawing.Size(63, 13)
        Me.lblSoukoNm.TabIndex = 5
        Me.lblSoukoNm.Text = "倉庫略名"
        '
        'txtHinCd
        '
        Me.txtHinCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHinCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtHinCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHinCd.Format = "Aa9#"
        Me.txtHinCd.HighlightText = True
        Me.txtHinCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinCd.Location = New System.Drawing.Point(93, 43)
        Me.txtHinCd.MaxLength = 14
        Me.txtHinCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinCd.Name = "txtHinCd"
        Me.txtHinCd.orgInvalidCdClear = True
        Me.txtHinCd.orgLabelNm1 = Nothing
        Me.txtHinCd.orgLabelNm2 = Nothing
        Me.txtHinCd.orgLabelRm = Me.lblHinRm
        Me.txtHinCd.orgNeedKeyDownSansyo = True
        Me.txtHinCd.orgNeedValidCheck = True
        Me.txtHinCd.orgNeedZaikoYou = False
        Me.txtHinCd.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtHinCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Hin
        Me.txtHinCd.Size = New System.Drawing.Size(126, 19)
        Me.txtHinCd.TabIndex = 1
        Me.txtHinCd.Text = "12345678901234"
        '
        'lblHinRm
        '
        Me.lblHinRm.AutoSize = True
        Me.lblHinRm.Location = New System.Drawing.Point(223, 46)
        Me.lblHinRm.Name = "lblHinRm"
        Me.lblHinRm.Size = New System.Drawing.Size(133, 13)
        Me.lblHinRm.TabIndex = 2
        Me.lblHinRm.Text = "商品略名ＫＫＫＫＱ"
        '
        'lblTitle_Torihiki
        '
        Me.lblTitle_Torihiki.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTitle_Torihiki.Location = New System.Drawing.Point(373, 85)
        Me.lblTitle_Torihiki.Name = "lblTitle_Torihiki"
        Me.lblTitle_Torihiki.Size = New System.Drawing.Size(77, 19)
        Me.lblTitle_Torihiki.TabIndex = 36
        Me.lblTitle_Torihiki.Text = "取引先"
        Me.lblTitle_Torihiki.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblFukumu
        '
        Me.lblFukumu.AutoSize = True
        Me.lblFukumu.Location = New System.Drawing.Point(195, 88)
        Me.lblFukumu.Name = "lblFukumu"
        Me.lblFukumu.Size = New System.Drawing.Size(49, 13)
        Me.lblFukumu.TabIndex = 35
        Me.lblFukumu.Text = "を含む"
        '
        'lblTitleDenBnr
        '
        Me.lblTitleDenBnr.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTitleDenBnr.Location = New System.Drawing.Point(373, 43)
        Me.lblTitleDenBnr.Name = "lblTitleDenBnr"
        Me.lblTitleDenBnr.Size = New System.Drawing.Size(77, 19)
        Me.lblTitleDenBnr.TabIndex = 33
        Me.lblTitleDenBnr.Text = "伝票"
        Me.lblTitleDenBnr.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.radTrace_Tree)
        Me.Panel2.Controls.Add(Me.radTrace_B)
        Me.Panel2.Controls.Add(Me.radTrace_FE)
        Me.Panel2.Controls.Add(Me.radTrace_F)
        Me.Panel2.Location = New System.Drawing.Point(93, 22)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(707, 22)
        Me.Panel2.TabIndex = 0
        '
        'radTrace_Tree
        '
        Me.radTrace_Tree.AutoSize = True
        Me.radTrace_Tree.Location = New System.Drawing.Point(561, 3)
        Me.radTrace_Tree.Name = "radTrace_Tree"
        Me.radTrace_Tree.Size = New System.Drawing.Size(123, 17)
        Me.radTrace_Tree.TabIndex = 4
        Me.radTrace_Tree.Text = "トレースツリー"
        Me.radTrace_Tree.UseVisualStyleBackColor = True
        '
        'radTrace_B
        '
        Me.radTrace_B.AutoSize = True
        Me.radTrace_B.Location = New System.Drawing.Point(427, 3)
        Me.radTrace_B.Name = "radTrace_B"
        Me.radTrace_B.Size = New System.Drawing.Size(123, 17)
        Me.radTrace_B.TabIndex = 2
        Me.radTrace_B.TabStop = True
        Me.radTrace_B.Text = "トレースバック"
        Me.radTrace_B.UseVisualStyleBackColor = True
        '
        'radTrace_FE
        '
        Me.radTrace_FE.AutoSize = True
        Me.radTrace_FE.Location = New System.Drawing.Point(172, 3)
        Me.radTrace_FE.Name = "radTrace_FE"
        Me.radTrace_FE.Size = New System.Drawing.Size(249, 17)
        Me.radTrace_FE.TabIndex = 1
        Me.radTrace_FE.TabStop = True
        Me.radTrace_FE.Text = "トレースフォワード（最終売上先）"
        Me.radTrace_FE.UseVisualStyleBackColor = True
        '
        'radTrace_F
        '
        Me.radTrace_F.AutoSize = True
        Me.radTrace_F.Location = New System.Drawing.Point(3, 3)
        Me.radTrace_F.Name = "radTrace_F"
        Me.radTrace_F.Size = New System.Drawing.Size(151, 17)
        Me.radTrace_F.TabIndex = 0
        Me.radTrace_F.TabStop = True
        Me.radTrace_F.Text = "トレースフォワード"
        Me.radTrace_F.UseVisualStyleBackColor = True
        '
        'lblTitle_Lot
        '
        Me.lblTitle_Lot.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTitle_Lot.Location = New System.Drawing.Point(16, 85)
        Me.lblTitle_Lot.Name = "lblTitle_Lot"
        Me.lblTitle_Lot.Size = New System.Drawing.Size(77, 19)
        Me.lblTitle_Lot.TabIndex = 31
        Me.lblTitle_Lot.Text = "LotNo"
        Me.lblTitle_Lot.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTitle_Souko
        '
        Me.lblTitle_Souko.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTitle_Souko.Location = New System.Drawing.Point(16, 64)
        Me.lblTitle_Souko.Name = "lblTitle_Souko"
        Me.lblTitle_Souko.Size = New System.Drawing.Size(77, 19)
        Me.lblTitle_Souko.TabIndex = 28
        Me.lblTitle_Souko.Text = "倉庫"
        Me.lblTitle_Souko.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtKikanTo
        '
        Me.txtKikanTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKikanTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKikanTo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKikanTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtKikanTo.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtKikanTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKikanTo.Location = New System.Drawing.Point(580, 64)
        Me.txtKikanTo.Name = "txtKikanTo"
        Me.txtKikanTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Normalize
        Me.txtKikanTo.orgMaxValue = "9999/12/31"
        Me.txtKikanTo.orgMinValue = "0001/01/01"
        Me.txtKikanTo.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtKikanTo.Size = New System.Drawing.Size(99, 19)
        Me.txtKikanTo.TabIndex = 7
        Me.txtKikanTo.Value = New Date(2010, 7, 5, 14, 3, 27, 0)
        '
        'btnSearch
        '
        Me.btnSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSearch.ForeColor = System.Drawing.Color.White
        Me.btnSearch.Location = New System.Drawing.Point(594, 137)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(100, 27)
        Me.btnSearch.TabIndex = 10
        Me.btnSearch.Text = "集計(F1)"
        Me.btnSearch.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(554, 67)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(21, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "～"
        '
        'lblTitle_Hin
        '
        Me.lblTitle_Hin.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTitle_Hin.Location = New System.Drawing.Point(16, 43)
        Me.lblTitle_Hin.Name = "lblTitle_Hin"
        Me.lblTitle_Hin.Size = New System.Drawing.Size(77, 19)
        Me.lblTitle_Hin.TabIndex = 0
        Me.lblTitle_Hin.Text = "商品"
        Me.lblTitle_Hin.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTitle_Kikan
        '
        Me.lblTitle_Kikan.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTitle_Kikan.Location = New System.Drawing.Point(373, 64)
        Me.lblTitle_Kikan.Name = "lblTitle_Kikan"
        Me.lblTitle_Kikan.Size = New System.Drawing.Size(77, 19)
        Me.lblTitle_Kikan.TabIndex = 0
        Me.lblTitle_Kikan.Text = "仕入日"
        Me.lblTitle_Kikan.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(16, 22)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(77, 19)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "追跡"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(63, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "出力条件"
        '
        'spdMain
        '
        Me.spdMain.AccessibleDescription = "spdMain, TraceEnd, Row 0, Column 0"
        Me.spdMain.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spdMain.Location = New System.Drawing.Point(496, 285)
        Me.spdMain.Name = "spdMain"
        Me.spdMain.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spdMain.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spdMain_Sheet1, Me.spdMain_Sheet2})
        Me.spdMain.Size = New System.Drawing.Size(281, 97)
        Me.spdMain.TabIndex = 0
        Me.spdMain.SetViewportLeftColumn(0, 0, 7)
        Me.spdMain.SetActiveViewport(0, 0, -1)
        Me.spdMain.SetViewportLeftColumn(1, 0, 7)
        Me.spdMain.SetActiveViewport(1, 0, -1)
        '
        'spdMain_Sheet1
        '
        Me.spdMain_Sheet1.Reset()
        Me.spdMain_Sheet1.SheetName = "TraceEnd"
        Me.spdMain_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        '
        'Formulas
        '
        Me.spdMain_Sheet1.ColumnCount = 12
        Me.spdMain_Sheet1.RowCount = 1
        Me.spdMain_Sheet1.Cells.Get(0, 1).Value = "9999/99/99"
        Me.spdMain_Sheet1.Cells.Get(0, 2).Value = "XXXXXXXXXQXXXX"
        Me.spdMain_Sheet1.Cells.Get(0, 3).CellType = TextCellType1
        Me.spdMain_Sheet1.Cells.Get(0, 3).Value = "ＫＫＫＫＫＫＫＫＫＱ"
        Me.spdMain_Sheet1.Cells.Get(0, 4).Value = "XXXXXXXXXQXXXX"
        Me.spdMain_Sheet1.Cells.Get(0, 5).CellType = TextCellType2
        Me.spdMain_Sheet1.Cells.Get(0, 5).Value = "ＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫＫＫＫＫＱ"
        Me.spdMain_Sheet1.Cells.Get(0, 6).CellType = TextCellType3
        Me.spdMain_Sheet1.Cells.Get(0, 6).Value = 999999999
        Me.spdMain_Sheet1.Cells.Get(0, 7).Value = CType(9999999999.0R, Double)
        Me.spdMain_Sheet1.Cells.Get(0, 8).Value = CType(9999999999.0R, Double)
        Me.spdMain_Sheet1.Cells.Get(0, 9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spdMain_Sheet1.Cells.Get(0, 9).Value = "X"
        Me.spdMain_Sheet1.Cells.Get(0, 10).Value = CType(9999999999.0R, Double)
        Me.spdMain_Sheet1.Cells.Get(0, C_DSN_COLS_FE).Value = CType(9999999999.0R, Double)
        Me.spdMain_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.ColumnFooter.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.ColumnFooter.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.ColumnFooterSheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.Locked = False
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.ColumnFooterSheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "ﾃﾞｰﾀNo（非表示）"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "売上日"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "得意先コード"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "得意先略名"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "商品コード"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "品名"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "売上伝票No"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "数量"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 8).Value = "重量"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 9).Value = "単"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 10).Value = "売上単価"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, C_DSN_COLS_FE).Value = "売上金額"
        Me.spdMain_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.ColumnHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.ColumnHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.Columns.Get(0).Label = "ﾃﾞｰﾀNo（非表示）"
        Me.spdMain_Sheet1.Columns.Get(0).Width = 114.0!
        Me.spdMain_Sheet1.Columns.Get(1).Label = "売上日"
        Me.spdMain_Sheet1.Columns.Get(1).Width = 73.0!
        Me.spdMain_Sheet1.Columns.Get(2).Label = "得意先コード"
        Me.spdMain_Sheet1.Columns.Get(2).Width = 100.0!
        Me.spdMain_Sheet1.Columns.Get(3).Label = "得意先略名"
        Me.spdMain_Sheet1.Columns.Get(3).Width = 140.0!
        Me.spdMain_Sheet1.Columns.Get(4).Label = "商品コード"
        Me.spdMain_Sheet1.Columns.Get(4).Width = 100.0!
        Me.spdMain_Sheet1.Columns.Get(5).Label = "品名"
        Me.spdMain_Sheet1.Columns.Get(5).Width = 274.0!
        Me.spdMain_Sheet1.Columns.Get(6).Label = "売上伝票No"
        Me.spdMain_Sheet1.Columns.Get(6).Width = 74.0!
        Me.spdMain_Sheet1.Columns.Get(7).Label = "数量"
        Me.spdMain_Sheet1.Columns.Get(7).Width = 93.0!
        Me.spdMain_Sheet1.Columns.Get(8).Label = "重量"
        Me.spdMain_Sheet1.Columns.Get(8).Width = 93.0!
        Me.spdMain_Sheet1.Columns.Get(9).Label = "単"
        Me.spdMain_Sheet1.Columns.Get(9).Width = 20.0!
        Me.spdMain_Sheet1.Columns.Get(10).Label = "売上単価"
        Me.spdMain_Sheet1.Columns.Get(10).Width = 112.0!
        Me.spdMain_Sheet1.Columns.Get(C_DSN_COLS_FE).Label = "売上金額"
        Me.spdMain_Sheet1.Columns.Get(C_DSN_COLS_FE).Width = 112.0!
        Me.spdMain_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spdMain_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.FilterBar.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.FilterBar.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.FilterBarHeaderHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.FilterBarHeaderStyle.Locked = False
        Me.spdMain_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spdMain_Sheet1.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.FilterBarHeaderVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.FrozenColumnCount = 7
        Me.spdMain_Sheet1.GrayAreaBackColor = System.Drawing.SystemColors.AppWorkspace
        Me.spdMain_Sheet1.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.Protect = True
        Me.spdMain_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.spdMain_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.RowHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.RowHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        Me.spdMain_Sheet1.SelectionForeColor = System.Drawing.Color.White
        Me.spdMain_Sheet1.SheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.SheetCornerStyle.Locked = False
        Me.spdMain_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.SheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMain_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.SheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'spdMain_Sheet2
        '
        Me.spdMain_Sheet2.Reset()
        Me.spdMain_Sheet2.SheetName = "Trace"
        Me.spdMain_Sheet2.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        '
        'Formulas
        '
        Me.spdMain_Sheet2.ColumnCount = 22
        Me.spdMain_Sheet2.RowCount = 1
        Me.spdMain_Sheet2.ActiveColumnIndex = 4
        Me.spdMain_Sheet2.Cells.Get(0, 5).Value = "XXXXXXXXXQXX"
        Me.spdMain_Sheet2.Cells.Get(0, 6).Value = "XXXXXXXXXQXX"
        Me.spdMain_Sheet2.Cells.Get(0, 7).Value = "9999/99/99"
        Me.spdMain_Sheet2.Cells.Get(0, 8).Value = "ＫＫ"
        Me.spdMain_Sheet2.Cells.Get(0, 9).CellType = TextCellType4
        Me.spdMain_Sheet2.Cells.Get(0, 9).Value = 999999999
        Me.spdMain_Sheet2.Cells.Get(0, 10).Value = 999
        Me.spdMain_Sheet2.Cells.Get(0, C_DSN_COLS_FE).Value = "ＫＫＫ"
        Me.spdMain_Sheet2.Cells.Get(0, 12).Value = "ＫＫＫＫＱ"
        Me.spdMain_Sheet2.Cells.Get(0, 13).Value = "ＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫ"
        Me.spdMain_Sheet2.Cells.Get(0, 14).Value = CType(9999999999.0R, Double)
        Me.spdMain_Sheet2.Cells.Get(0, 15).Value = CType(9999999999.0R, Double)
        Me.spdMain_Sheet2.Cells.Get(0, 16).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spdMain_Sheet2.Cells.Get(0, 16).Value = "X"
        Me.spdMain_Sheet2.Cells.Get(0, 17).Value = CType(9999999999.0R, Double)
        Me.spdMain_Sheet2.Cells.Get(0, 18).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spdMain_Sheet2.Cells.Get(0, 18).Value = "X"
        Me.spdMain_Sheet2.Cells.Get(0, 19).Value = CType(9999999999.0R, Double)
        Me.spdMain_Sheet2.Cells.Get(0, 20).Value = "9999/99/99"
        Me.spdMain_Sheet2.Cells.Get(0, 21).Value = "ＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫＫＫＫＫＱ"
        Me.spdMain_Sheet2.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet2.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet2.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet2.ColumnFooter.DefaultStyle.Locked = False
        Me.spdMain_Sheet2.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet2.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet2.ColumnFooter.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet2.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet2.ColumnFooter.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet2.ColumnFooterSheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet2.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet2.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet2.ColumnFooterSheetCornerStyle.Locked = False
        Me.spdMain_Sheet2.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet2.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet2.ColumnFooterSheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 0).Value = "ﾃﾞｰﾀNo（非表示）"
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 1).Value = "伝票分類（非表示）"
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 2).Value = "伝区CD（非表示）"
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 3).Value = "生産完成品lot連番（非表示）"
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 4).Value = "倉庫CD（非表示）"
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 5).Value = "LOTNo"
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 6).Value = "LOT連番"
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 7).Value = "入出庫日"
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 8).Value = "伝票"
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 9).Value = "伝票No"
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 10).Value = "行No"
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, C_DSN_COLS_FE).Value = "伝区"
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 12).Value = "倉庫略名"
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 13).Value = "入出庫先・品名"
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 14).Value = "数量"
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 15).Value = "重量"
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 16).Value = "原"
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 17).Value = "原単価"
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 18).Value = "単"
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 19).Value = "売上単価"
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 20).Value = "賞味期限"
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 21).Value = "備考"
        Me.spdMain_Sheet2.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet2.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet2.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet2.ColumnHeader.DefaultStyle.Locked = False
        Me.spdMain_Sheet2.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet2.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet2.ColumnHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet2.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet2.ColumnHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet2.Columns.Get(0).Label = "ﾃﾞｰﾀNo（非表示）"
        Me.spdMain_Sheet2.Columns.Get(0).Width = 170.0!
        Me.spdMain_Sheet2.Columns.Get(1).Label = "伝票分類（非表示）"
        Me.spdMain_Sheet2.Columns.Get(1).Width = 190.0!
        Me.spdMain_Sheet2.Columns.Get(2).Label = "伝区CD（非表示）"
        Me.spdMain_Sheet2.Columns.Get(2).Width = 170.0!
        Me.spdMain_Sheet2.Columns.Get(3).Label = "生産完成品lot連番（非表示）"
        Me.spdMain_Sheet2.Columns.Get(3).Width = 280.0!
        Me.spdMain_Sheet2.Columns.Get(4).Label = "倉庫CD（非表示）"
        Me.spdMain_Sheet2.Columns.Get(4).Width = 280.0!
        Me.spdMain_Sheet2.Columns.Get(5).Label = "LOTNo"
        Me.spdMain_Sheet2.Columns.Get(5).Width = 86.0!
        Me.spdMain_Sheet2.Columns.Get(6).Label = "LOT連番"
        Me.spdMain_Sheet2.Columns.Get(6).Width = 87.0!
        Me.spdMain_Sheet2.Columns.Get(7).Label = "入出庫日"
        Me.spdMain_Sheet2.Columns.Get(7).Width = 73.0!
        Me.spdMain_Sheet2.Columns.Get(8).Label = "伝票"
        Me.spdMain_Sheet2.Columns.Get(8).Width = 52.0!
        Me.spdMain_Sheet2.Columns.Get(9).Label = "伝票No"
        Me.spdMain_Sheet2.Columns.Get(9).Width = 76.0!
        Me.spdMain_Sheet2.Columns.Get(10).Label = "行No"
        Me.spdMain_Sheet2.Columns.Get(10).Width = 43.0!
        Me.spdMain_Sheet2.Columns.Get(12).Label = "倉庫略名"
        Me.spdMain_Sheet2.Columns.Get(12).Width = 79.0!
        Me.spdMain_Sheet2.Columns.Get(13).Label = "入出庫先・品名"
        Me.spdMain_Sheet2.Columns.Get(13).Width = 207.0!
        Me.spdMain_Sheet2.Columns.Get(14).Label = "数量"
        Me.spdMain_Sheet2.Columns.Get(14).Width = 93.0!
        Me.spdMain_Sheet2.Columns.Get(15).Label = "重量"
        Me.spdMain_Sheet2.Columns.Get(15).Width = 93.0!
        Me.spdMain_Sheet2.Columns.Get(16).Label = "原"
        Me.spdMain_Sheet2.Columns.Get(16).Width = 20.0!
        Me.spdMain_Sheet2.Columns.Get(17).Label = "原単価"
        Me.spdMain_Sheet2.Columns.Get(17).Width = 93.0!
        Me.spdMain_Sheet2.Columns.Get(18).Label = "単"
        Me.spdMain_Sheet2.Columns.Get(18).Width = 20.0!
        Me.spdMain_Sheet2.Columns.Get(19).Label = "売上単価"
        Me.spdMain_Sheet2.Columns.Get(19).Width = 93.0!
        Me.spdMain_Sheet2.Columns.Get(20).Label = "賞味期限"
        Me.spdMain_Sheet2.Columns.Get(20).Width = 73.0!
        Me.spdMain_Sheet2.Columns.Get(21).Label = "備考"
        Me.spdMain_Sheet2.Columns.Get(21).Width = 274.0!
        Me.spdMain_Sheet2.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spdMain_Sheet2.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet2.DefaultStyle.Locked = False
        Me.spdMain_Sheet2.DefaultStyle.Parent = "DataAreaDefault"
        Me.spdMain_Sheet2.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet2.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet2.FilterBar.DefaultStyle.Locked = False
        Me.spdMain_Sheet2.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spdMain_Sheet2.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet2.FilterBar.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet2.FilterBar.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet2.FilterBarHeaderHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet2.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet2.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet2.FilterBarHeaderStyle.Locked = False
        Me.spdMain_Sheet2.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spdMain_Sheet2.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet2.FilterBarHeaderVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet2.FrozenColumnCount = 7
        Me.spdMain_Sheet2.GrayAreaBackColor = System.Drawing.SystemColors.AppWorkspace
        Me.spdMain_Sheet2.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet2.Protect = True
        Me.spdMain_Sheet2.RowHeader.Columns.Default.Resizable = False
        Me.spdMain_Sheet2.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet2.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet2.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet2.RowHeader.DefaultStyle.Locked = False
        Me.spdMain_Sheet2.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet2.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet2.RowHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet2.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet2.RowHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        Me.spdMain_Sheet2.SelectionForeColor = System.Drawing.Color.White
        Me.spdMain_Sheet2.SheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet2.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet2.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet2.SheetCornerStyle.Locked = False
        Me.spdMain_Sheet2.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet2.SheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMain_Sheet2.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet2.SheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet2.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet2.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet2.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'XlsxReport1
        '
        Me.XlsxReport1.TemporaryPath = Nothing
        '
        'pnlTree
        '
        Me.pnlTree.Controls.Add(Me.Label2)
        Me.pnlTree.Location = New System.Drawing.Point(47, 265)
        Me.pnlTree.Name = "pnlTree"
        Me.pnlTree.Size = New System.Drawing.Size(410, 149)
        Me.pnlTree.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(70, C_DSN_PAGEROW)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(301, 52)
        Me.Label2.TabIndex = 43
        Me.Label2.Text = "このパネル上には動的に作成した" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ツリービューが表示されます。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "他のコントロールは配置しないでください！！"
        '
        'LotTraceForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(814, 566)
        Me.Name = "FRM_LZ15_001"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.cboOrgLotNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTorihikiCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboDenpyo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKikanFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLotNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSoukoCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.txtKikanTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdMain_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdMain_Sheet2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTree.ResumeLayout(False)
        Me.pnlTree.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
