Partial Class FRM_D73_001
    Inherits MiteRio.FRM_COM01_001

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim NamedStyle1 As FarPoint.Win.Spread.NamedStyle = New FarPoint.Win.Spread.NamedStyle("styDelBtn")
        Dim CheckBoxCellType1 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Dim NamedStyle2 As FarPoint.Win.Spread.NamedStyle = New FarPoint.Win.Spread.NamedStyle(C_STYLENAME_TEXT)
        Dim TextCellType1 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType2 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType3 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType4 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim CurrencyCellType1 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Dim CurrencyCellType2 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Dim CurrencyCellType3 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Dim CurrencyCellType4 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Dim CurrencyCellType5 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Dim CurrencyCellType6 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Dim TextCellType5 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType6 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType7 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType8 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType9 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType10 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType11 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim NamedStyle3 As FarPoint.Win.Spread.NamedStyle = New FarPoint.Win.Spread.NamedStyle("styDelBtn")
        Dim CheckBoxCellType2 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Dim NamedStyle4 As FarPoint.Win.Spread.NamedStyle = New FarPoint.Win.Spread.NamedStyle(C_STYLENAME_TEXT)
        Dim TextCellType12 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_D73_001))
        Me.pnlItiran = New System.Windows.Forms.Panel()
        Me.txtItiranCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtItiranNum = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtDummy = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtItiranDate = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.spd1 = New FarPoint.Win.Spread.FpSpread()
        Me.spd1_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.pnlItiranFoot = New System.Windows.Forms.Panel()
        Me.lblFuriInfo = New System.Windows.Forms.Label()
        Me.lblTaisyoGai_Count = New System.Windows.Forms.Label()
        Me.lblTaisyo_Count = New System.Windows.Forms.Label()
        Me.lblAll_Count = New System.Windows.Forms.Label()
        Me.lblTaisyoGai_Kin = New System.Windows.Forms.Label()
        Me.lblTaisyo_Kin = New System.Windows.Forms.Label()
        Me.lblAll_Kin = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblArariGak_Title = New System.Windows.Forms.Label()
        Me.btnSansyo_BankFileDir = New System.Windows.Forms.Button()
        Me.txtBankFileDir = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblToksk = New System.Windows.Forms.Label()
        Me.ImeComp = New GrapeCity.Win.Editors.GcIme()
        Me.pnlItiranHead = New System.Windows.Forms.Panel()
        Me.btnReadFile = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.XlsxReport1 = New AdvanceSoftware.VBReport.CellReport(Me.components)
        Me.bgWorkerKousin = New System.ComponentModel.BackgroundWorker()
        Me.Ani_ProgressRev1 = New MiteRio.Ani_ProgressRev()
        Me.bgWorkerHyoji = New System.ComponentModel.BackgroundWorker()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.GcNumberValidator1 = New GrapeCity.Win.Editors.GcNumberValidator()
        Me.pnlPrint = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.radPrint_Off = New MiteRio.Ctl_ColorRadio()
        Me.radPrint_On = New MiteRio.Ctl_ColorRadio()
        Me.radPrint_All = New MiteRio.Ctl_ColorRadio()
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.pnlItiran.SuspendLayout()
        CType(Me.txtItiranCd,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.txtItiranNum,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.txtDummy,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.txtItiranDate,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.spd1,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.spd1_Sheet1,System.ComponentModel.ISupportInitialize).BeginInit
        Me.pnlItiranFoot.SuspendLayout
        CType(Me.txtBankFileDir,System.ComponentModel.ISupportInitialize).BeginInit
        Me.pnlItiranHead.SuspendLayout
        Me.pnlPrint.SuspendLayout
        Me.Panel1.SuspendLayout
        Me.SuspendLayout
        '
        'pnlFoot
        '
        Me.pnlFoot.TabIndex = 0
        '
        'btnF5
        '
        Me.btnF5.Text = "入金作成"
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
        Me.btnF10.Text = "ﾌﾟﾚﾋﾞｭｰ"
        '
        'btnF9
        '
        Me.btnF9.Text = ""
        '
        'pnlTitle
        '
        Me.pnlTitle.Controls.Add(Me.Ani_ProgressRev1)
        Me.pnlTitle.Controls.SetChildIndex(Me.lblFrmTitle, 0)
        Me.pnlTitle.Controls.SetChildIndex(Me.Ani_ProgressRev1, 0)
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.Text = "FB入金インポート"
        '
        'pnl1
        '
        Me.pnl1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl1.Controls.Add(Me.pnlItiran)
        Me.pnl1.Controls.Add(Me.pnlPrint)
        Me.pnl1.Controls.Add(Me.pnlItiranHead)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(792, 490)
        Me.pnl1.TabIndex = 0
        '
        'pnlItiran
        '
        Me.pnlItiran.Controls.Add(Me.txtItiranCd)
        Me.pnlItiran.Controls.Add(Me.txtItiranNum)
        Me.pnlItiran.Controls.Add(Me.txtDummy)
        Me.pnlItiran.Controls.Add(Me.txtItiranDate)
        Me.pnlItiran.Controls.Add(Me.spd1)
        Me.pnlItiran.Controls.Add(Me.pnlItiranFoot)
        Me.pnlItiran.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlItiran.Location = New System.Drawing.Point(0, 95)
        Me.pnlItiran.Name = "pnlItiran"
        Me.pnlItiran.Size = New System.Drawing.Size(790, 373)
        Me.pnlItiran.TabIndex = 1
        '
        'txtItiranCd
        '
        Me.txtItiranCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.txtItiranCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtItiranCd.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtItiranCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219,Byte),Integer), CType(CType(255,Byte),Integer), CType(CType(150,Byte),Integer))
        Me.txtItiranCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtItiranCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Normal
        Me.txtItiranCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtItiranCd.Format = "Aa9#"
        Me.txtItiranCd.HighlightText = true
        Me.txtItiranCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtItiranCd.Location = New System.Drawing.Point(265, 239)
        Me.txtItiranCd.MaxLength = 14
        Me.txtItiranCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtItiranCd.Name = "txtItiranCd"
        Me.txtItiranCd.orgInvalidCdClear = true
        Me.txtItiranCd.orgLabelNm1 = Nothing
        Me.txtItiranCd.orgLabelNm2 = Nothing
        Me.txtItiranCd.orgLabelRm = Nothing
        Me.txtItiranCd.orgNeedKeyDownSansyo = true
        Me.txtItiranCd.orgNeedValidCheck = true
        Me.txtItiranCd.orgNeedZaikoYou = false
        Me.txtItiranCd.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoOn
        Me.txtItiranCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Seqsk
        Me.GcShortcut1.SetShortcuts(Me.txtItiranCd, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.F2}, New Object() {Me.txtItiranCd}, New String() {"ShortcutClear"}))
        Me.txtItiranCd.Size = New System.Drawing.Size(120, 19)
        Me.txtItiranCd.TabIndex = 10
        Me.txtItiranCd.Text = "aaa"
        Me.txtItiranCd.Visible = false
        '
        'txtItiranNum
        '
        Me.txtItiranNum.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.txtItiranNum.BackColor = System.Drawing.Color.White
        Me.txtItiranNum.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranNum.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtItiranNum.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219,Byte),Integer), CType(CType(255,Byte),Integer), CType(CType(150,Byte),Integer))
        Me.txtItiranNum.DropDown.AllowDrop = false
        Me.txtItiranNum.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtItiranNum.HighlightText = true
        Me.txtItiranNum.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtItiranNum.Location = New System.Drawing.Point(203, 163)
        Me.txtItiranNum.MaxMinBehavior = GrapeCity.Win.Editors.MaxMinBehavior.InsertAction
        Me.txtItiranNum.Name = "txtItiranNum"
        Me.txtItiranNum.orgDisableArrowKeys = true
        Me.txtItiranNum.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Clear
        Me.txtItiranNum.orgMaxValue = New Decimal(New Integer() {268435455, 1042612833, 542101086, 0})
        Me.txtItiranNum.orgMinValue = New Decimal(New Integer() {268435455, 1042612833, 542101086, -2147483648})
        Me.GcShortcut1.SetShortcuts(Me.txtItiranNum, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.Space}, New Object() {Me.txtItiranNum}, New String() {"SwitchDropDown"}))
        Me.txtItiranNum.Size = New System.Drawing.Size(56, Me.C_DSN_COLS_koza_tesu_ari)
        Me.txtItiranNum.Spin.AllowSpin = false
        Me.txtItiranNum.Spin.SpinOnKeys = false
        Me.txtItiranNum.Spin.SpinOnWheel = false
        Me.txtItiranNum.Spin.Wrap = false
        Me.txtItiranNum.TabIndex = 2
        Me.txtItiranNum.Value = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.txtItiranNum.Visible = false
        '
        'txtDummy
        '
        Me.txtDummy.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.txtDummy.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Enable
        Me.txtDummy.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtDummy.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219,Byte),Integer), CType(CType(255,Byte),Integer), CType(CType(150,Byte),Integer))
        Me.txtDummy.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Normal
        Me.txtDummy.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtDummy.HighlightText = true
        Me.txtDummy.Location = New System.Drawing.Point(389, 161)
        Me.txtDummy.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtDummy.Name = "txtDummy"
        Me.txtDummy.Size = New System.Drawing.Size(120, 20)
        Me.txtDummy.TabIndex = 9
        Me.txtDummy.Text = "ダミ－"
        Me.txtDummy.Visible = false
        '
        'txtItiranDate
        '
        Me.txtItiranDate.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.txtItiranDate.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranDate.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtItiranDate.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219,Byte),Integer), CType(CType(255,Byte),Integer), CType(CType(150,Byte),Integer))
        Me.txtItiranDate.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtItiranDate.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtItiranDate.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtItiranDate.Location = New System.Drawing.Point(287, 160)
        Me.txtItiranDate.Name = "txtItiranDate"
        Me.txtItiranDate.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Clear
        Me.txtItiranDate.orgMaxValue = "9999/12/31"
        Me.txtItiranDate.orgMinValue = "0001/01/01"
        Me.txtItiranDate.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.GcShortcut1.SetShortcuts(Me.txtItiranDate, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.F3, System.Windows.Forms.Keys.Space}, New Object() {Me.txtItiranDate, Me.txtItiranDate}, New String() {"SetNow", "SwitchDropDown"}))
        Me.txtItiranDate.Size = New System.Drawing.Size(70, 21)
        Me.txtItiranDate.Spin.AllowSpin = false
        Me.txtItiranDate.Spin.SpinOnKeys = false
        Me.txtItiranDate.TabIndex = 3
        Me.txtItiranDate.Value = New Date(2010, 6, 30, 14, 42, 48, 0)
        Me.txtItiranDate.Visible = false
        '
        'spd1
        '
        Me.spd1.AccessibleDescription = "spd1, spd1_Sheet1, Row 0, Column 0"
        Me.spd1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.spd1.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        Me.spd1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spd1.Location = New System.Drawing.Point(20, 37)
        Me.spd1.Name = "spd1"
        NamedStyle1.BackColor = System.Drawing.Color.Empty
        NamedStyle1.CellType = CheckBoxCellType1
        NamedStyle1.ForeColor = System.Drawing.Color.Empty
        NamedStyle1.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        NamedStyle1.Locked = false
        NamedStyle1.Renderer = CheckBoxCellType1
        NamedStyle2.BackColor = System.Drawing.Color.Empty
        NamedStyle2.CellType = TextCellType1
        NamedStyle2.ForeColor = System.Drawing.Color.Empty
        NamedStyle2.Locked = true
        NamedStyle2.Renderer = TextCellType1
        NamedStyle2.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1.NamedStyles.AddRange(New FarPoint.Win.Spread.NamedStyle() {NamedStyle1, NamedStyle2})
        Me.spd1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spd1.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.Cells
        Me.spd1.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spd1_Sheet1})
        Me.spd1.Size = New System.Drawing.Size(717, 305)
        Me.spd1.TabIndex = 1
        Me.spd1.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        '
        'spd1_Sheet1
        '
        Me.spd1_Sheet1.Reset
        Me.spd1_Sheet1.SheetName = "spd1_Sheet1"
        '  Formulas and custom names must be loaded with R1C1 reference style
        Me.spd1_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spd1_Sheet1.ColumnCount = 19
        Me.spd1_Sheet1.NamedStyles = New FarPoint.Win.Spread.NamedStyleCollection
        Me.spd1_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(153,Byte),Integer)), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153,Byte),Integer), CType(CType(221,Byte),Integer), CType(CType(187,Byte),Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204,Byte),Integer), CType(CType(51,Byte),Integer), CType(CType(51,Byte),Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, false, false, false, false, false, true, false, true, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spd1_Sheet1.Cells.Get(0, 0).Value = "1234567890X1234"
        Me.spd1_Sheet1.Cells.Get(0, 1).Value = "ＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫＫＫＫＫＱ　ＫＫＫＫＫＫＫＫＫＱ"
        Me.spd1_Sheet1.Cells.Get(0, 3).Value = "9999/99/99"
        Me.spd1_Sheet1.Cells.Get(0, 4).Value = New Decimal(New Integer() {-727379969, 232, 0, 0})
        Me.spd1_Sheet1.Cells.Get(0, 5).Value = New Decimal(New Integer() {-727379969, 232, 0, 0})
        Me.spd1_Sheet1.Cells.Get(0, 6).Value = New Decimal(New Integer() {-727379969, 232, 0, 0})
        Me.spd1_Sheet1.Cells.Get(0, 7).Value = New Decimal(New Integer() {-727379969, 232, 0, 0})
        Me.spd1_Sheet1.Cells.Get(0, 8).Value = New Decimal(New Integer() {-727379969, 232, 0, 0})
        Me.spd1_Sheet1.Cells.Get(0, 9).Value = New Decimal(New Integer() {-727379969, 232, 0, 0})
        Me.spd1_Sheet1.Cells.Get(0, 10).Value = "ｱｲｳｴｵｶｷｸｹｺｻｼｽｾｿﾀﾁﾂﾃﾄ"
        Me.spd1_Sheet1.Cells.Get(0, Me.C_DSN_COLS_irainin_tesu_ari).Value = "9999"
        Me.spd1_Sheet1.Cells.Get(0, Me.C_DSN_COLS_koza_tesu_nasi).Value = "ｱｲｳｴｵｶｷｸｹｺｻｼｽｾｿ"
        Me.spd1_Sheet1.Cells.Get(0, 13).Value = "999"
        Me.spd1_Sheet1.Cells.Get(0, 14).Value = "ｱｲｳｴｵｶｷｸｹｺｻｼｽｾｿ"
        Me.spd1_Sheet1.Cells.Get(0, Me.C_DSN_COLS_koza_tesu_ari).Value = "普"
        Me.spd1_Sheet1.Cells.Get(0, 16).Value = "123456X"
        Me.spd1_Sheet1.Cells.Get(3, 0).Value = "1234567890X1234"
        Me.spd1_Sheet1.Cells.Get(3, 1).Value = "ＫＫＫＫＫＫＫＫＫＱ"
        Me.spd1_Sheet1.Cells.Get(3, 4).Value = "ＫＫ"
        Me.spd1_Sheet1.Cells.Get(3, 5).Value = "ＫＫ"
        Me.spd1_Sheet1.Cells.Get(3, 6).Value = "ＫＫ"
        Me.spd1_Sheet1.Cells.Get(3, 7).Value = "ＫＫ"
        Me.spd1_Sheet1.Cells.Get(3, 8).Value = "ＫＫ"
        Me.spd1_Sheet1.Cells.Get(3, 9).Value = "ＫＫ"
        Me.spd1_Sheet1.Cells.Get(3, Me.C_DSN_COLS_irainin_tesu_ari).Value = "9999/99/99"
        Me.spd1_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[False]
        Me.spd1_Sheet1.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Sheet1.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Sheet1.ColumnFooter.DefaultStyle.Locked = false
        Me.spd1_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Sheet1.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[False]
        Me.spd1_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[False]
        Me.spd1_Sheet1.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Sheet1.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Sheet1.ColumnFooterSheetCornerStyle.Locked = false
        Me.spd1_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Sheet1.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.[False]
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "請求先コード"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "請求先名"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "対象"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "振込日"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "振込額"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "当方負担" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "振込料"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "値引額"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "入金合計"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 8).Value = "要回収額"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 9).Value = "差額"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 10).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!)
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 10).Value = "振込依頼人名"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, Me.C_DSN_COLS_irainin_tesu_ari).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!)
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, Me.C_DSN_COLS_irainin_tesu_ari).Value = "銀行"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"ｺｰﾄﾞ"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, Me.C_DSN_COLS_koza_tesu_nasi).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!)
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, Me.C_DSN_COLS_koza_tesu_nasi).Value = "銀行名"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 13).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 13).Value = "支店"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"ｺｰﾄﾞ"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 14).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!)
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 14).Value = "支店名"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, Me.C_DSN_COLS_koza_tesu_ari).ColumnSpan = 2
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, Me.C_DSN_COLS_koza_tesu_ari).Value = "口座番号"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 16).Value = " "
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 17).Value = "備考"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 18).Value = "FBﾌｧｲﾙ名"
        Me.spd1_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153,Byte),Integer), CType(CType(221,Byte),Integer), CType(CType(187,Byte),Integer))
        Me.spd1_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Sheet1.ColumnHeader.DefaultStyle.Locked = false
        Me.spd1_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Sheet1.ColumnHeader.Rows.Get(0).Height = 29!
        Me.spd1_Sheet1.Columns.Get(0).CellType = TextCellType2
        Me.spd1_Sheet1.Columns.Get(0).Label = "請求先コード"
        Me.spd1_Sheet1.Columns.Get(0).Width = 125!
        Me.spd1_Sheet1.Columns.Get(1).CellType = TextCellType3
        Me.spd1_Sheet1.Columns.Get(1).Label = "請求先名"
        Me.spd1_Sheet1.Columns.Get(1).Width = 228!
        Me.spd1_Sheet1.Columns.Get(2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(2).Label = "対象"
        Me.spd1_Sheet1.Columns.Get(2).Width = 41!
        Me.spd1_Sheet1.Columns.Get(3).CellType = TextCellType4
        Me.spd1_Sheet1.Columns.Get(3).Label = "振込日"
        Me.spd1_Sheet1.Columns.Get(3).Width = 85!
        CurrencyCellType1.MaximumValue = New Decimal(New Integer() {-727379969, 232, 0, 0})
        CurrencyCellType1.MinimumValue = New Decimal(New Integer() {-727379969, 232, 0, -2147483648})
        CurrencyCellType1.ShowCurrencySymbol = false
        CurrencyCellType1.ShowSeparator = true
        Me.spd1_Sheet1.Columns.Get(4).CellType = CurrencyCellType1
        Me.spd1_Sheet1.Columns.Get(4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Sheet1.Columns.Get(4).Label = "振込額"
        Me.spd1_Sheet1.Columns.Get(4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(4).Width = 80!
        CurrencyCellType2.MaximumValue = New Decimal(New Integer() {-727379969, 232, 0, 0})
        CurrencyCellType2.MinimumValue = New Decimal(New Integer() {-727379969, 232, 0, -2147483648})
        CurrencyCellType2.ShowCurrencySymbol = false
        CurrencyCellType2.ShowSeparator = true
        Me.spd1_Sheet1.Columns.Get(5).CellType = CurrencyCellType2
        Me.spd1_Sheet1.Columns.Get(5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Sheet1.Columns.Get(5).Label = "当方負担"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"振込料"
        Me.spd1_Sheet1.Columns.Get(5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(5).Width = 67!
        CurrencyCellType3.MaximumValue = New Decimal(New Integer() {-727379969, 232, 0, 0})
        CurrencyCellType3.MinimumValue = New Decimal(New Integer() {-727379969, 232, 0, -2147483648})
        CurrencyCellType3.ShowCurrencySymbol = false
        CurrencyCellType3.ShowSeparator = true
        Me.spd1_Sheet1.Columns.Get(6).CellType = CurrencyCellType3
        Me.spd1_Sheet1.Columns.Get(6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Sheet1.Columns.Get(6).Label = "値引額"
        Me.spd1_Sheet1.Columns.Get(6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(6).Width = 62!
        CurrencyCellType4.MaximumValue = New Decimal(New Integer() {-727379969, 232, 0, 0})
        CurrencyCellType4.MinimumValue = New Decimal(New Integer() {-727379969, 232, 0, -2147483648})
        CurrencyCellType4.ShowCurrencySymbol = false
        CurrencyCellType4.ShowSeparator = true
        Me.spd1_Sheet1.Columns.Get(7).CellType = CurrencyCellType4
        Me.spd1_Sheet1.Columns.Get(7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Sheet1.Columns.Get(7).Label = "入金合計"
        Me.spd1_Sheet1.Columns.Get(7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(7).Width = 80!
        CurrencyCellType5.MaximumValue = New Decimal(New Integer() {-727379969, 232, 0, 0})
        CurrencyCellType5.MinimumValue = New Decimal(New Integer() {-727379969, 232, 0, -2147483648})
        CurrencyCellType5.ShowCurrencySymbol = false
        CurrencyCellType5.ShowSeparator = true
        Me.spd1_Sheet1.Columns.Get(8).CellType = CurrencyCellType5
        Me.spd1_Sheet1.Columns.Get(8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Sheet1.Columns.Get(8).Label = "要回収額"
        Me.spd1_Sheet1.Columns.Get(8).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(8).Width = 80!
        CurrencyCellType6.MaximumValue = New Decimal(New Integer() {-727379969, 232, 0, 0})
        CurrencyCellType6.MinimumValue = New Decimal(New Integer() {-727379969, 232, 0, -2147483648})
        CurrencyCellType6.ShowCurrencySymbol = false
        CurrencyCellType6.ShowSeparator = true
        Me.spd1_Sheet1.Columns.Get(9).CellType = CurrencyCellType6
        Me.spd1_Sheet1.Columns.Get(9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Sheet1.Columns.Get(9).Label = "差額"
        Me.spd1_Sheet1.Columns.Get(9).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(9).Width = 62!
        Me.spd1_Sheet1.Columns.Get(10).CellType = TextCellType5
        Me.spd1_Sheet1.Columns.Get(10).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Sheet1.Columns.Get(10).Label = "振込依頼人名"
        Me.spd1_Sheet1.Columns.Get(10).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(10).Width = 275!
        Me.spd1_Sheet1.Columns.Get(Me.C_DSN_COLS_irainin_tesu_ari).CellType = TextCellType6
        Me.spd1_Sheet1.Columns.Get(Me.C_DSN_COLS_irainin_tesu_ari).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(Me.C_DSN_COLS_irainin_tesu_ari).Label = "銀行"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"ｺｰﾄﾞ"
        Me.spd1_Sheet1.Columns.Get(Me.C_DSN_COLS_irainin_tesu_ari).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(Me.C_DSN_COLS_irainin_tesu_ari).Width = 50!
        Me.spd1_Sheet1.Columns.Get(Me.C_DSN_COLS_koza_tesu_nasi).CellType = TextCellType7
        Me.spd1_Sheet1.Columns.Get(Me.C_DSN_COLS_koza_tesu_nasi).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Sheet1.Columns.Get(Me.C_DSN_COLS_koza_tesu_nasi).Label = "銀行名"
        Me.spd1_Sheet1.Columns.Get(Me.C_DSN_COLS_koza_tesu_nasi).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(Me.C_DSN_COLS_koza_tesu_nasi).Width = 109!
        Me.spd1_Sheet1.Columns.Get(13).CellType = TextCellType8
        Me.spd1_Sheet1.Columns.Get(13).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(13).Label = "支店"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"ｺｰﾄﾞ"
        Me.spd1_Sheet1.Columns.Get(13).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(13).Width = 49!
        Me.spd1_Sheet1.Columns.Get(14).CellType = TextCellType9
        Me.spd1_Sheet1.Columns.Get(14).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Sheet1.Columns.Get(14).Label = "支店名"
        Me.spd1_Sheet1.Columns.Get(14).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(14).Width = 109!
        Me.spd1_Sheet1.Columns.Get(Me.C_DSN_COLS_koza_tesu_ari).CellType = TextCellType10
        Me.spd1_Sheet1.Columns.Get(Me.C_DSN_COLS_koza_tesu_ari).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(Me.C_DSN_COLS_koza_tesu_ari).Label = "口座番号"
        Me.spd1_Sheet1.Columns.Get(Me.C_DSN_COLS_koza_tesu_ari).Width = 33!
        Me.spd1_Sheet1.Columns.Get(16).CellType = TextCellType11
        Me.spd1_Sheet1.Columns.Get(16).Label = " "
        Me.spd1_Sheet1.Columns.Get(16).Width = 80!
        Me.spd1_Sheet1.Columns.Get(17).Label = "備考"
        Me.spd1_Sheet1.Columns.Get(17).Width = 168!
        Me.spd1_Sheet1.Columns.Get(18).Label = "FBﾌｧｲﾙ名"
        Me.spd1_Sheet1.Columns.Get(18).Width = 152!
        Me.spd1_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spd1_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Sheet1.DefaultStyle.Locked = false
        Me.spd1_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.spd1_Sheet1.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Sheet1.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Sheet1.FilterBar.DefaultStyle.Locked = false
        Me.spd1_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spd1_Sheet1.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[False]
        Me.spd1_Sheet1.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Sheet1.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Sheet1.FilterBarHeaderStyle.Locked = false
        Me.spd1_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spd1_Sheet1.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.[False]
        NamedStyle3.BackColor = System.Drawing.Color.Empty
        NamedStyle3.CellType = CheckBoxCellType2
        NamedStyle3.ForeColor = System.Drawing.Color.Empty
        NamedStyle3.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        NamedStyle3.Locked = false
        NamedStyle3.Renderer = CheckBoxCellType2
        NamedStyle4.BackColor = System.Drawing.Color.Empty
        NamedStyle4.CellType = TextCellType12
        NamedStyle4.ForeColor = System.Drawing.Color.Empty
        NamedStyle4.Locked = true
        NamedStyle4.Renderer = TextCellType12
        NamedStyle4.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.NamedStyles.AddRange(New FarPoint.Win.Spread.NamedStyle() {NamedStyle3, NamedStyle4})
        Me.spd1_Sheet1.OperationMode = FarPoint.Win.Spread.OperationMode.SingleSelect
        Me.spd1_Sheet1.Protect = true
        Me.spd1_Sheet1.RowHeader.Columns.Default.Resizable = false
        Me.spd1_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Sheet1.RowHeader.Columns.Get(0).Width = 42!
        Me.spd1_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153,Byte),Integer), CType(CType(221,Byte),Integer), CType(CType(187,Byte),Integer))
        Me.spd1_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Sheet1.RowHeader.DefaultStyle.Locked = false
        Me.spd1_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153,Byte),Integer), CType(CType(221,Byte),Integer), CType(CType(187,Byte),Integer))
        Me.spd1_Sheet1.SheetCornerStyle.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.spd1_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Sheet1.SheetCornerStyle.Locked = false
        Me.spd1_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Sheet1.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'pnlItiranFoot
        '
        Me.pnlItiranFoot.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlItiranFoot.Controls.Add(Me.lblFuriInfo)
        Me.pnlItiranFoot.Controls.Add(Me.lblTaisyoGai_Count)
        Me.pnlItiranFoot.Controls.Add(Me.lblTaisyo_Count)
        Me.pnlItiranFoot.Controls.Add(Me.lblAll_Count)
        Me.pnlItiranFoot.Controls.Add(Me.lblTaisyoGai_Kin)
        Me.pnlItiranFoot.Controls.Add(Me.lblTaisyo_Kin)
        Me.pnlItiranFoot.Controls.Add(Me.lblAll_Kin)
        Me.pnlItiranFoot.Controls.Add(Me.Label1)
        Me.pnlItiranFoot.Controls.Add(Me.Label4)
        Me.pnlItiranFoot.Controls.Add(Me.Label6)
        Me.pnlItiranFoot.Controls.Add(Me.Label5)
        Me.pnlItiranFoot.Controls.Add(Me.lblArariGak_Title)
        Me.pnlItiranFoot.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlItiranFoot.Location = New System.Drawing.Point(0, 0)
        Me.pnlItiranFoot.Name = "pnlItiranFoot"
        Me.pnlItiranFoot.Size = New System.Drawing.Size(790, 31)
        Me.pnlItiranFoot.TabIndex = Me.C_DSN_COLS_irainin_tesu_ari
        '
        'lblFuriInfo
        '
        Me.lblFuriInfo.AutoSize = true
        Me.lblFuriInfo.Location = New System.Drawing.Point(Me.C_DSN_COLS_irainin_tesu_ari, 8)
        Me.lblFuriInfo.Name = "lblFuriInfo"
        Me.lblFuriInfo.Size = New System.Drawing.Size(497, 13)
        Me.lblFuriInfo.TabIndex = 57
        Me.lblFuriInfo.Text = "振込入金　9999件、振込額　99,999,999円（対象　9999件、対象外　9999件）"
        '
        'lblTaisyoGai_Count
        '
        Me.lblTaisyoGai_Count.BackColor = System.Drawing.Color.FromArgb(CType(CType(219,Byte),Integer), CType(CType(255,Byte),Integer), CType(CType(150,Byte),Integer))
        Me.lblTaisyoGai_Count.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTaisyoGai_Count.ForeColor = System.Drawing.Color.Black
        Me.lblTaisyoGai_Count.Location = New System.Drawing.Point(655, 27)
        Me.lblTaisyoGai_Count.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblTaisyoGai_Count.Name = "lblTaisyoGai_Count"
        Me.lblTaisyoGai_Count.Size = New System.Drawing.Size(110, 19)
        Me.lblTaisyoGai_Count.TabIndex = 45
        Me.lblTaisyoGai_Count.Text = "99999件"
        Me.lblTaisyoGai_Count.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblTaisyoGai_Count.Visible = false
        '
        'lblTaisyo_Count
        '
        Me.lblTaisyo_Count.BackColor = System.Drawing.Color.FromArgb(CType(CType(219,Byte),Integer), CType(CType(255,Byte),Integer), CType(CType(150,Byte),Integer))
        Me.lblTaisyo_Count.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTaisyo_Count.ForeColor = System.Drawing.Color.Black
        Me.lblTaisyo_Count.Location = New System.Drawing.Point(544, 27)
        Me.lblTaisyo_Count.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblTaisyo_Count.Name = "lblTaisyo_Count"
        Me.lblTaisyo_Count.Size = New System.Drawing.Size(110, 19)
        Me.lblTaisyo_Count.TabIndex = 45
        Me.lblTaisyo_Count.Text = "99999件"
        Me.lblTaisyo_Count.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblTaisyo_Count.Visible = false
        '
        'lblAll_Count
        '
        Me.lblAll_Count.BackColor = System.Drawing.Color.FromArgb(CType(CType(219,Byte),Integer), CType(CType(255,Byte),Integer), CType(CType(150,Byte),Integer))
        Me.lblAll_Count.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblAll_Count.ForeColor = System.Drawing.Color.Black
        Me.lblAll_Count.Location = New System.Drawing.Point(433, 27)
        Me.lblAll_Count.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblAll_Count.Name = "lblAll_Count"
        Me.lblAll_Count.Size = New System.Drawing.Size(110, 19)
        Me.lblAll_Count.TabIndex = 46
        Me.lblAll_Count.Text = "99999件"
        Me.lblAll_Count.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblAll_Count.Visible = false
        '
        'lblTaisyoGai_Kin
        '
        Me.lblTaisyoGai_Kin.BackColor = System.Drawing.Color.FromArgb(CType(CType(219,Byte),Integer), CType(CType(255,Byte),Integer), CType(CType(150,Byte),Integer))
        Me.lblTaisyoGai_Kin.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTaisyoGai_Kin.ForeColor = System.Drawing.Color.Black
        Me.lblTaisyoGai_Kin.Location = New System.Drawing.Point(655, 47)
        Me.lblTaisyoGai_Kin.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblTaisyoGai_Kin.Name = "lblTaisyoGai_Kin"
        Me.lblTaisyoGai_Kin.Size = New System.Drawing.Size(110, 19)
        Me.lblTaisyoGai_Kin.TabIndex = 47
        Me.lblTaisyoGai_Kin.Text = "999,999,999円"
        Me.lblTaisyoGai_Kin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblTaisyoGai_Kin.Visible = false
        '
        'lblTaisyo_Kin
        '
        Me.lblTaisyo_Kin.BackColor = System.Drawing.Color.FromArgb(CType(CType(219,Byte),Integer), CType(CType(255,Byte),Integer), CType(CType(150,Byte),Integer))
        Me.lblTaisyo_Kin.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTaisyo_Kin.ForeColor = System.Drawing.Color.Black
        Me.lblTaisyo_Kin.Location = New System.Drawing.Point(544, 47)
        Me.lblTaisyo_Kin.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblTaisyo_Kin.Name = "lblTaisyo_Kin"
        Me.lblTaisyo_Kin.Size = New System.Drawing.Size(110, 19)
        Me.lblTaisyo_Kin.TabIndex = 47
        Me.lblTaisyo_Kin.Text = "999,999,999円"
        Me.lblTaisyo_Kin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblTaisyo_Kin.Visible = false
        '
        'lblAll_Kin
        '
        Me.lblAll_Kin.BackColor = System.Drawing.Color.FromArgb(CType(CType(219,Byte),Integer), CType(CType(255,Byte),Integer), CType(CType(150,Byte),Integer))
        Me.lblAll_Kin.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblAll_Kin.ForeColor = System.Drawing.Color.Black
        Me.lblAll_Kin.Location = New System.Drawing.Point(433, 47)
        Me.lblAll_Kin.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblAll_Kin.Name = "lblAll_Kin"
        Me.lblAll_Kin.Size = New System.Drawing.Size(110, 19)
        Me.lblAll_Kin.TabIndex = 48
        Me.lblAll_Kin.Text = "999,999,999円"
        Me.lblAll_Kin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblAll_Kin.Visible = false
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153,Byte),Integer), CType(CType(221,Byte),Integer), CType(CType(187,Byte),Integer))
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(655, 8)
        Me.Label1.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(110, 19)
        Me.Label1.TabIndex = 43
        Me.Label1.Text = "対象外"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label1.Visible = false
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153,Byte),Integer), CType(CType(221,Byte),Integer), CType(CType(187,Byte),Integer))
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(544, 8)
        Me.Label4.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(110, 19)
        Me.Label4.TabIndex = 43
        Me.Label4.Text = "対象"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label4.Visible = false
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(153,Byte),Integer), CType(CType(221,Byte),Integer), CType(CType(187,Byte),Integer))
        Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(355, 47)
        Me.Label6.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(78, 19)
        Me.Label6.TabIndex = 44
        Me.Label6.Text = "振込額"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label6.Visible = false
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(153,Byte),Integer), CType(CType(221,Byte),Integer), CType(CType(187,Byte),Integer))
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(355, 27)
        Me.Label5.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(78, 19)
        Me.Label5.TabIndex = 44
        Me.Label5.Text = "件数"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label5.Visible = false
        '
        'lblArariGak_Title
        '
        Me.lblArariGak_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153,Byte),Integer), CType(CType(221,Byte),Integer), CType(CType(187,Byte),Integer))
        Me.lblArariGak_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblArariGak_Title.ForeColor = System.Drawing.Color.Black
        Me.lblArariGak_Title.Location = New System.Drawing.Point(433, 8)
        Me.lblArariGak_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblArariGak_Title.Name = "lblArariGak_Title"
        Me.lblArariGak_Title.Size = New System.Drawing.Size(110, 19)
        Me.lblArariGak_Title.TabIndex = 44
        Me.lblArariGak_Title.Text = "全件"
        Me.lblArariGak_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblArariGak_Title.Visible = false
        '
        'btnSansyo_BankFileDir
        '
        Me.btnSansyo_BankFileDir.BackColor = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(153,Byte),Integer))
        Me.btnSansyo_BankFileDir.ForeColor = System.Drawing.Color.White
        Me.btnSansyo_BankFileDir.Location = New System.Drawing.Point(686, 27)
        Me.btnSansyo_BankFileDir.Name = "btnSansyo_BankFileDir"
        Me.btnSansyo_BankFileDir.Size = New System.Drawing.Size(81, 25)
        Me.btnSansyo_BankFileDir.TabIndex = 2
        Me.btnSansyo_BankFileDir.Text = "参照(&H)"
        Me.btnSansyo_BankFileDir.UseVisualStyleBackColor = false
        '
        'txtBankFileDir
        '
        Me.txtBankFileDir.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.txtBankFileDir.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Enable
        Me.txtBankFileDir.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtBankFileDir.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219,Byte),Integer), CType(CType(255,Byte),Integer), CType(CType(150,Byte),Integer))
        Me.txtBankFileDir.DisabledForeColor = System.Drawing.Color.Black
        Me.txtBankFileDir.DropDown.AllowDrop = false
        Me.txtBankFileDir.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Normal
        Me.txtBankFileDir.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtBankFileDir.HighlightText = true
        Me.txtBankFileDir.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtBankFileDir.Location = New System.Drawing.Point(106, 30)
        Me.txtBankFileDir.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtBankFileDir.Name = "txtBankFileDir"
        Me.txtBankFileDir.Size = New System.Drawing.Size(579, 19)
        Me.txtBankFileDir.TabIndex = 0
        '
        'lblToksk
        '
        Me.lblToksk.BackColor = System.Drawing.Color.FromArgb(CType(CType(153,Byte),Integer), CType(CType(221,Byte),Integer), CType(CType(187,Byte),Integer))
        Me.lblToksk.ForeColor = System.Drawing.Color.Black
        Me.lblToksk.Location = New System.Drawing.Point(13, 30)
        Me.lblToksk.Name = "lblToksk"
        Me.lblToksk.Size = New System.Drawing.Size(93, 19)
        Me.lblToksk.TabIndex = 51
        Me.lblToksk.Text = "フォルダ"
        Me.lblToksk.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlItiranHead
        '
        Me.pnlItiranHead.Controls.Add(Me.btnReadFile)
        Me.pnlItiranHead.Controls.Add(Me.Label3)
        Me.pnlItiranHead.Controls.Add(Me.Label2)
        Me.pnlItiranHead.Controls.Add(Me.btnSansyo_BankFileDir)
        Me.pnlItiranHead.Controls.Add(Me.txtBankFileDir)
        Me.pnlItiranHead.Controls.Add(Me.lblToksk)
        Me.pnlItiranHead.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlItiranHead.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.pnlItiranHead.Location = New System.Drawing.Point(0, 0)
        Me.pnlItiranHead.Name = "pnlItiranHead"
        Me.pnlItiranHead.Size = New System.Drawing.Size(790, 95)
        Me.pnlItiranHead.TabIndex = 0
        '
        'btnReadFile
        '
        Me.btnReadFile.BackColor = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(153,Byte),Integer))
        Me.btnReadFile.ForeColor = System.Drawing.Color.White
        Me.btnReadFile.Location = New System.Drawing.Point(106, 55)
        Me.btnReadFile.Name = "btnReadFile"
        Me.btnReadFile.Size = New System.Drawing.Size(190, 31)
        Me.btnReadFile.TabIndex = 1
        Me.btnReadFile.Text = "読み込み(F1)"
        Me.btnReadFile.UseVisualStyleBackColor = false
        '
        'Label3
        '
        Me.Label3.AutoSize = true
        Me.Label3.Location = New System.Drawing.Point(160, Me.C_DSN_COLS_irainin_tesu_ari)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(273, 13)
        Me.Label3.TabIndex = 56
        Me.Label3.Text = "指定フォルダの全ファイルを読み込みます"
        '
        'Label2
        '
        Me.Label2.AutoSize = true
        Me.Label2.Location = New System.Drawing.Point(Me.C_DSN_COLS_irainin_tesu_ari, Me.C_DSN_COLS_irainin_tesu_ari)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(91, 13)
        Me.Label2.TabIndex = 55
        Me.Label2.Text = "フォルダ指定"
        '
        'XlsxReport1
        '
        Me.XlsxReport1.TemporaryPath = Nothing
        '
        'Ani_ProgressRev1
        '
        Me.Ani_ProgressRev1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.Ani_ProgressRev1.BackColor = System.Drawing.Color.Transparent
        Me.Ani_ProgressRev1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.Ani_ProgressRev1.Location = New System.Drawing.Point(680, Me.C_DSN_COLS_koza_tesu_nasi)
        Me.Ani_ProgressRev1.Name = "Ani_ProgressRev1"
        Me.Ani_ProgressRev1.Size = New System.Drawing.Size(100, Me.C_DSN_COLS_koza_tesu_ari)
        Me.Ani_ProgressRev1.StepInterval = 100
        Me.Ani_ProgressRev1.TabIndex = 9
        Me.Ani_ProgressRev1.TopDotColor = System.Drawing.Color.OrangeRed
        Me.Ani_ProgressRev1.Visible = false
        '
        'pnlPrint
        '
        Me.pnlPrint.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlPrint.Controls.Add(Me.Panel1)
        Me.pnlPrint.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlPrint.Location = New System.Drawing.Point(0, 468)
        Me.pnlPrint.Name = "pnlPrint"
        Me.pnlPrint.Size = New System.Drawing.Size(790, 20)
        Me.pnlPrint.TabIndex = Me.C_DSN_COLS_koza_tesu_nasi
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.radPrint_Off)
        Me.Panel1.Controls.Add(Me.radPrint_On)
        Me.Panel1.Controls.Add(Me.radPrint_All)
        Me.Panel1.Location = New System.Drawing.Point(500, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(296, 21)
        Me.Panel1.TabIndex = 0
        '
        'radPrint_Off
        '
        Me.radPrint_Off.AutoSize = true
        Me.radPrint_Off.Location = New System.Drawing.Point(175, 1)
        Me.radPrint_Off.Name = "radPrint_Off"
        Me.radPrint_Off.Size = New System.Drawing.Size(95, 17)
        Me.radPrint_Off.TabIndex = 0
        Me.radPrint_Off.Text = "対象外のみ"
        Me.radPrint_Off.UseVisualStyleBackColor = true
        '
        'radPrint_On
        '
        Me.radPrint_On.AutoSize = true
        Me.radPrint_On.Location = New System.Drawing.Point(91, 1)
        Me.radPrint_On.Name = "radPrint_On"
        Me.radPrint_On.Size = New System.Drawing.Size(81, 17)
        Me.radPrint_On.TabIndex = 0
        Me.radPrint_On.Text = "対象のみ"
        Me.radPrint_On.UseVisualStyleBackColor = true
        '
        'radPrint_All
        '
        Me.radPrint_All.AutoSize = true
        Me.radPrint_All.Checked = true
        Me.radPrint_All.Location = New System.Drawing.Point(6, 1)
        Me.radPrint_All.Name = "radPrint_All"
        Me.radPrint_All.Size = New System.Drawing.Size(81, 17)
        Me.radPrint_All.TabIndex = 0
        Me.radPrint_All.TabStop = true
        Me.radPrint_All.Text = "全て出力"
        Me.radPrint_All.UseVisualStyleBackColor = true
        '
        'FRM_D73_001
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(792, 566)
        Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
        Me.Name = "FRM_D73_001"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Form1"
        Me.pnlFoot.ResumeLayout(false)
        Me.pnlTitle.ResumeLayout(false)
        Me.pnlTitle.PerformLayout
        Me.pnl1.ResumeLayout(false)
        Me.pnlItiran.ResumeLayout(false)
        CType(Me.txtItiranCd,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.txtItiranNum,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.txtDummy,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.txtItiranDate,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.spd1,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.spd1_Sheet1,System.ComponentModel.ISupportInitialize).EndInit
        Me.pnlItiranFoot.ResumeLayout(false)
        Me.pnlItiranFoot.PerformLayout
        CType(Me.txtBankFileDir,System.ComponentModel.ISupportInitialize).EndInit
        Me.pnlItiranHead.ResumeLayout(false)
        Me.pnlItiranHead.PerformLayout
        Me.pnlPrint.ResumeLayout(false)
        Me.Panel1.ResumeLayout(false)
        Me.Panel1.PerformLayout
        Me.ResumeLayout(false)

End Sub

End Class
