Partial Class PaymentDetailForm
    Inherits FRM_COM01_001

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cboJoken = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtSihskCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblSihskRm = New System.Windows.Forms.Label()
        Me.chkPreview = New MiteRio.Ctl_ColorCheck()
        Me.btnSyosai = New System.Windows.Forms.Button()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.txtDenYmdTo = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.txtDenYmdFr = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.cboKey3 = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboKey2 = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboKey1 = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.spdMain = New FarPoint.Win.Spread.FpSpread()
        Me.spdMain_Sheet3 = New FarPoint.Win.Spread.SheetView()
        Me.spdMain_Sheet2 = New FarPoint.Win.Spread.SheetView()
        Me.XlsxReport1 = New AdvanceSoftware.VBReport.CellReport(Me.components)
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cboJigyou = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.cboJoken, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSihskCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDenYmdTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDenYmdFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboKey3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboKey2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboKey1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMain_Sheet3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMain_Sheet2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboJigyou, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        Me.btnF10.Text = "印刷"
        '
        'btnF9
        '
        Me.btnF9.Text = "ｴｸｽﾎﾟｰﾄ"
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.Text = "支払明細表"
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.spdMain)
        Me.pnl1.Controls.Add(Me.Panel1)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(792, 490)
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.cboJigyou)
        Me.Panel1.Controls.Add(Me.cboJoken)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.txtSihskCd)
        Me.Panel1.Controls.Add(Me.lblSihskRm)
        Me.Panel1.Controls.Add(Me.chkPreview)
        Me.Panel1.Controls.Add(Me.btnSyosai)
        Me.Panel1.Controls.Add(Me.btnSearch)
        Me.Panel1.Controls.Add(Me.txtDenYmdTo)
        Me.Panel1.Controls.Add(Me.txtDenYmdFr)
        Me.Panel1.Controls.Add(Me.cboKey3)
        Me.Panel1.Controls.Add(Me.cboKey2)
        Me.Panel1.Controls.Add(Me.cboKey1)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(788, 119)
        Me.Panel1.TabIndex = 0
        '
        'cboJoken
        '
        Me.cboJoken.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboJoken.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboJoken.DropDown.AllowResize = False
        Me.cboJoken.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJoken.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboJoken.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboJoken.ListHeaderPane.Visible = False
        Me.cboJoken.Location = New System.Drawing.Point(120, 28)
        Me.cboJoken.Name = "cboJoken"
        Me.cboJoken.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.GcShortcut1.SetShortcuts(Me.cboJoken, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.Space}, New Object() {Me.cboJoken}, New String() {"SwitchDropDown"}))
        Me.cboJoken.Size = New System.Drawing.Size(273, 19)
        Me.cboJoken.TabIndex = 0
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label9.Location = New System.Drawing.Point(42, 51)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(77, 19)
        Me.Label9.TabIndex = 12
        Me.Label9.Text = "支払先"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtSihskCd
        '
        Me.txtSihskCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSihskCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtSihskCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSihskCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSihskCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSihskCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtSihskCd.Format = "Aa9#"
        Me.txtSihskCd.HighlightText = True
        Me.txtSihskCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSihskCd.Location = New System.Drawing.Point(119, 51)
        Me.txtSihskCd.MaxLength = 14
        Me.txtSihskCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSihskCd.Name = "txtSihskCd"
        Me.txtSihskCd.orgInvalidCdClear = False
        Me.txtSihskCd.orgLabelNm1 = Nothing
        Me.txtSihskCd.orgLabelNm2 = Nothing
        Me.txtSihskCd.orgLabelRm = Me.lblSihskRm
        Me.txtSihskCd.orgNeedKeyDownSansyo = True
        Me.txtSihskCd.orgNeedValidCheck = True
        Me.txtSihskCd.orgNeedZaikoYou = False
        Me.txtSihskCd.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtSihskCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Sihsk
        Me.txtSihskCd.Size = New System.Drawing.Size(126, 19)
        Me.txtSihskCd.TabIndex = 3
        Me.txtSihskCd.Text = "12345678901234"
        '
        'lblSihskRm
        '
        Me.lblSihskRm.AutoSize = True
        Me.lblSihskRm.Location = New System.Drawing.Point(246, 54)
        Me.lblSihskRm.Name = "lblSihskRm"
        Me.lblSihskRm.Size = New System.Drawing.Size(147, 13)
        Me.lblSihskRm.TabIndex = 14
        Me.lblSihskRm.Text = "仕入先略名ＫＫＫＫＱ"
        '
        'chkPreview
        '
        Me.chkPreview.AutoSize = True
        Me.chkPreview.Location = New System.Drawing.Point(45, 99)
        Me.chkPreview.Name = "chkPreview"
        Me.chkPreview.Size = New System.Drawing.Size(152, 17)
        Me.chkPreview.TabIndex = 8
        Me.chkPreview.Text = "印刷プレビューあり"
        Me.chkPreview.UseVisualStyleBackColor = True
        '
        'btnSyosai
        '
        Me.btnSyosai.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSyosai.ForeColor = System.Drawing.Color.White
        Me.btnSyosai.Location = New System.Drawing.Point(618, 86)
        Me.btnSyosai.Name = "btnSyosai"
        Me.btnSyosai.Size = New System.Drawing.Size(100, 27)
        Me.btnSyosai.TabIndex = 10
        Me.btnSyosai.Text = "詳細設定(&S)"
        Me.btnSyosai.UseVisualStyleBackColor = False
        '
        'btnSearch
        '
        Me.btnSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSearch.ForeColor = System.Drawing.Color.White
        Me.btnSearch.Location = New System.Drawing.Point(512, 86)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(100, 27)
        Me.btnSearch.TabIndex = 9
        Me.btnSearch.Text = "集計(F1)"
        Me.btnSearch.UseVisualStyleBackColor = False
        '
        'txtDenYmdTo
        '
        Me.txtDenYmdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtDenYmdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtDenYmdTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtDenYmdTo.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtDenYmdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDenYmdTo.Location = New System.Drawing.Point(611, 28)
        Me.txtDenYmdTo.Name = "txtDenYmdTo"
        Me.txtDenYmdTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.SetEmpty
        Me.txtDenYmdTo.orgMaxValue = "9999/12/31"
        Me.txtDenYmdTo.orgMinValue = "0001/01/01"
        Me.txtDenYmdTo.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtDenYmdTo.Size = New System.Drawing.Size(97, 19)
        Me.txtDenYmdTo.TabIndex = 2
        Me.txtDenYmdTo.Value = New Date(2010, 7, 7, 10, 12, 15, 0)
        '
        'txtDenYmdFr
        '
        Me.txtDenYmdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtDenYmdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtDenYmdFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtDenYmdFr.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtDenYmdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDenYmdFr.Location = New System.Drawing.Point(479, 28)
        Me.txtDenYmdFr.Name = "txtDenYmdFr"
        Me.txtDenYmdFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.SetEmpty
        Me.txtDenYmdFr.orgMaxValue = "9999/12/31"
        Me.txtDenYmdFr.orgMinValue = "0001/01/01"
        Me.txtDenYmdFr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtDenYmdFr.Size = New System.Drawing.Size(99, 19)
        Me.txtDenYmdFr.TabIndex = 1
        Me.txtDenYmdFr.Value = New Date(2010, 7, 7, 10, 12, 16, 0)
        '
        'cboKey3
        '
        Me.cboKey3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboKey3.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboKey3.DropDown.AllowResize = False
        Me.cboKey3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboKey3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboKey3.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboKey3.ListHeaderPane.Visible = False
        Me.cboKey3.Location = New System.Drawing.Point(377, 74)
        Me.cboKey3.Name = "cboKey3"
        Me.cboKey3.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboKey3.Size = New System.Drawing.Size(120, 19)
        Me.cboKey3.TabIndex = 7
        '
        'cboKey2
        '
        Me.cboKey2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboKey2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboKey2.DropDown.AllowResize = False
        Me.cboKey2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboKey2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboKey2.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboKey2.ListHeaderPane.Visible = False
        Me.cboKey2.Location = New System.Drawing.Point(250, 74)
        Me.cboKey2.Name = "cboKey2"
        Me.cboKey2.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboKey2.Size = New System.Drawing.Size(120, 19)
        Me.cboKey2.TabIndex = 6
        '
        'cboKey1
        '
        Me.cboKey1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboKey1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboKey1.DropDown.AllowResize = False
        Me.cboKey1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboKey1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboKey1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboKey1.ListHeaderPane.Visible = False
        Me.cboKey1.Location = New System.Drawing.Point(119, 74)
        Me.cboKey1.Name = "cboKey1"
        Me.cboKey1.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboKey1.Size = New System.Drawing.Size(126, 19)
        Me.cboKey1.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(42, 74)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(77, 19)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "並べ替え"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(402, 28)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(77, 19)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "支払日"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(42, 28)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 19)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "帳票種類"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(584, 30)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(C_SPD_COLHD_HEIGHT, 13)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "～"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(63, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "出力条件"
        '
        'spdMain
        '
        Me.spdMain.AccessibleDescription = "spdMain, NyuryokuList, Row 0, Column 0, XXXX/XX/XX"
        Me.spdMain.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.spdMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spdMain.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spdMain.Location = New System.Drawing.Point(0, 119)
        Me.spdMain.Name = "spdMain"
        Me.spdMain.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spdMain.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spdMain_Sheet3, Me.spdMain_Sheet2})
        Me.spdMain.Size = New System.Drawing.Size(788, 367)
        Me.spdMain.TabIndex = 1
        '
        'spdMain_Sheet3
        '
        Me.spdMain_Sheet3.Reset()
        Me.spdMain_Sheet3.SheetName = "Sheet1"
        '  Formulas and custom names must be loaded with R1C1 reference style
        Me.spdMain_Sheet3.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spdMain_Sheet3.ColumnCount = 10
        Me.spdMain_Sheet3.RowCount = 2
        Me.spdMain_Sheet3.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKHyoSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.White, FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spdMain_Sheet3.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[Off]
        Me.spdMain_Sheet3.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet3.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet3.ColumnFooter.DefaultStyle.Locked = False
        Me.spdMain_Sheet3.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet3.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[Off]
        Me.spdMain_Sheet3.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[Off]
        Me.spdMain_Sheet3.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet3.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet3.ColumnFooterSheetCornerStyle.Locked = False
        Me.spdMain_Sheet3.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet3.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.[Off]
        Me.spdMain_Sheet3.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet3.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet3.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet3.ColumnHeader.DefaultStyle.Locked = False
        Me.spdMain_Sheet3.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet3.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet3.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet3.ColumnHeader.Rows.Get(0).Height = 21.0!
        Me.spdMain_Sheet3.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spdMain_Sheet3.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet3.DefaultStyle.Locked = False
        Me.spdMain_Sheet3.DefaultStyle.Parent = "DataAreaDefault"
        Me.spdMain_Sheet3.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet3.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet3.FilterBar.DefaultStyle.Locked = False
        Me.spdMain_Sheet3.FilterBar.DefaultStyle.Parent = "FilterBarDefault"
        Me.spdMain_Sheet3.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet3.FilterBarHeaderStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet3.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet3.FilterBarHeaderStyle.Locked = False
        Me.spdMain_Sheet3.FilterBarHeaderStyle.Parent = "RowHeaderDefault"
        Me.spdMain_Sheet3.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet3.Protect = True
        Me.spdMain_Sheet3.RowHeader.Columns.Default.Resizable = False
        Me.spdMain_Sheet3.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet3.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet3.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet3.RowHeader.DefaultStyle.Locked = False
        Me.spdMain_Sheet3.RowHeader.DefaultStyle.Parent = "RowHeaderDefault"
        Me.spdMain_Sheet3.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet3.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet3.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet3.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet3.SheetCornerStyle.Locked = False
        Me.spdMain_Sheet3.SheetCornerStyle.Parent = "CornerDefault"
        Me.spdMain_Sheet3.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet3.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'spdMain_Sheet2
        '
        Me.spdMain_Sheet2.Reset()
        Me.spdMain_Sheet2.SheetName = "Goukeihyou"
        '  Formulas and custom names must be loaded with R1C1 reference style
        Me.spdMain_Sheet2.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spdMain_Sheet2.ColumnCount = 501
        Me.spdMain_Sheet2.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spdMain_Sheet2.Cells.Get(0, 1).Value = "KKKKQKKKKQKKKK"
        Me.spdMain_Sheet2.Cells.Get(0, 2).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spdMain_Sheet2.Cells.Get(0, 3).Value = "KKKKQKKKKQKKKK"
        Me.spdMain_Sheet2.Cells.Get(0, 4).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spdMain_Sheet2.Cells.Get(0, 5).Value = "KKKKQKKKKQKKKK"
        Me.spdMain_Sheet2.Cells.Get(0, 6).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spdMain_Sheet2.Cells.Get(0, 7).ParseFormatString = "n"
        Me.spdMain_Sheet2.Cells.Get(0, 7).Value = 99999999999
        Me.spdMain_Sheet2.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[Off]
        Me.spdMain_Sheet2.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet2.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet2.ColumnFooter.DefaultStyle.Locked = False
        Me.spdMain_Sheet2.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet2.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[Off]
        Me.spdMain_Sheet2.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[Off]
        Me.spdMain_Sheet2.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet2.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet2.ColumnFooterSheetCornerStyle.Locked = False
        Me.spdMain_Sheet2.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet2.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.[Off]
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 0).Value = "計行フラグ"
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 1).ColumnSpan = 2
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 1).Value = "並べ替え１"
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 3).ColumnSpan = 2
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 3).Value = "並べ替え２"
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 5).ColumnSpan = 2
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 5).Value = "並べ替え３"
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 7).Value = "金額"
        Me.spdMain_Sheet2.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet2.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet2.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet2.ColumnHeader.DefaultStyle.Locked = False
        Me.spdMain_Sheet2.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet2.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet2.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet2.Columns.Get(1).Label = "並べ替え１"
        Me.spdMain_Sheet2.Columns.Get(1).Width = 110.0!
        Me.spdMain_Sheet2.Columns.Get(2).Width = 156.0!
        Me.spdMain_Sheet2.Columns.Get(3).Label = "並べ替え２"
        Me.spdMain_Sheet2.Columns.Get(3).Width = 110.0!
        Me.spdMain_Sheet2.Columns.Get(4).Width = 157.0!
        Me.spdMain_Sheet2.Columns.Get(5).Label = "並べ替え３"
        Me.spdMain_Sheet2.Columns.Get(5).Width = 110.0!
        Me.spdMain_Sheet2.Columns.Get(6).Width = 154.0!
        Me.spdMain_Sheet2.Columns.Get(7).Label = "金額"
        Me.spdMain_Sheet2.Columns.Get(7).Width = 110.0!
        Me.spdMain_Sheet2.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spdMain_Sheet2.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet2.DefaultStyle.Locked = False
        Me.spdMain_Sheet2.DefaultStyle.Parent = "DataAreaDefault"
        Me.spdMain_Sheet2.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet2.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet2.FilterBar.DefaultStyle.Locked = False
        Me.spdMain_Sheet2.FilterBar.DefaultStyle.Parent = "FilterBarDefault"
        Me.spdMain_Sheet2.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet2.FilterBarHeaderStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet2.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet2.FilterBarHeaderStyle.Locked = False
        Me.spdMain_Sheet2.FilterBarHeaderStyle.Parent = "RowHeaderDefault"
        Me.spdMain_Sheet2.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet2.Protect = True
        Me.spdMain_Sheet2.RowHeader.Columns.Default.Resizable = False
        Me.spdMain_Sheet2.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet2.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet2.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet2.RowHeader.DefaultStyle.Locked = False
        Me.spdMain_Sheet2.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet2.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet2.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet2.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet2.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet2.SheetCornerStyle.Locked = False
        Me.spdMain_Sheet2.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet2.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet2.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet2.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'XlsxReport1
        '
        Me.XlsxReport1.TemporaryPath = Nothing
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(402, 51)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(77, 19)
        Me.Label5.TabIndex = 15
        Me.Label5.Text = "事業所"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboJigyou
        '
        Me.cboJigyou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboJigyou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboJigyou.DropDown.AllowResize = False
        Me.cboJigyou.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJigyou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboJigyou.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboJigyou.ListHeaderPane.Visible = False
        Me.cboJigyou.Location = New System.Drawing.Point(479, 51)
        Me.cboJigyou.Name = "cboJigyou"
        Me.cboJigyou.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboJigyou.Size = New System.Drawing.Size(126, 19)
        Me.cboJigyou.TabIndex = 4
        '
        'PaymentDetailForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(792, 566)
        Me.Name = "FRM_LS04_001"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.cboJoken, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSihskCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDenYmdTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDenYmdFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboKey3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboKey2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboKey1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdMain_Sheet3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdMain_Sheet2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboJigyou, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
