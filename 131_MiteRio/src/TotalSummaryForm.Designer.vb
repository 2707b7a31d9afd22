Partial Class TotalSummaryForm
    Inherits FRM_COM01_001
    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim ListItem1 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem1 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem2 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem2 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem3 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem3 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem4 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem4 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem5 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem5 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem6 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem6 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem7 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem7 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem8 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem8 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem9 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem9 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem10 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem10 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Me.panel1 = New System.Windows.Forms.Panel()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.BusinessUnitCombo = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboSortItem4 = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboSortType4 = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboSortItem3 = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboSortType3 = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboSortItem2 = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboSortType2 = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnJokenDel = New System.Windows.Forms.Button()
        Me.btnJokenAdd = New System.Windows.Forms.Button()
        Me.btnJokenUpd = New System.Windows.Forms.Button()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtHinCdTo = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.ItemNameTo = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txtHinCdFr = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.ItemNameFrom = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtTokskCdTo = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblTokskRmTo = New System.Windows.Forms.Label()
        Me.lblTokskTitle = New System.Windows.Forms.Label()
        Me.txtTokskCdFr = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblTokskRmFr = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtJokenNm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton1 = New GrapeCity.Win.Editors.DropDownButton()
        Me.DirectoryNameText = New MiteRio.Ctl_GcColorText(Me.components)
        Me.btnSansyo = New System.Windows.Forms.Button()
        Me.lstSelectItem = New System.Windows.Forms.ListBox()
        Me.btnAllKaijo = New System.Windows.Forms.Button()
        Me.btnAllSelect = New System.Windows.Forms.Button()
        Me.lstOutputItem = New System.Windows.Forms.CheckedListBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.cboZeiSyutuHou = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TotalOn3Check = New MiteRio.Ctl_ColorCheck()
        Me.TotalCheck2 = New MiteRio.Ctl_ColorCheck()
        Me.chkKaiSheet = New MiteRio.Ctl_ColorCheck()
        Me.TotalCheck1 = New MiteRio.Ctl_ColorCheck()
        Me.chkCodeOn2 = New MiteRio.Ctl_ColorCheck()
        Me.cboSortItem1 = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.AggregateCombo4 = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.AggregateCombo3 = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblSyukei4 = New System.Windows.Forms.Label()
        Me.lblSyukei3 = New System.Windows.Forms.Label()
        Me.AggregateCombo2 = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.lblSyukei2 = New System.Windows.Forms.Label()
        Me.AggregateCombo1 = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.lblSyukei1 = New System.Windows.Forms.Label()
        Me.ParentAggregateCombo = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboDenpyo = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cboSyosiki = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.chkCodeOn4 = New MiteRio.Ctl_ColorCheck()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.chkCodeOn3 = New MiteRio.Ctl_ColorCheck()
        Me.TaxIncludedCheck = New MiteRio.Ctl_ColorCheck()
        Me.chkCodeOn1 = New MiteRio.Ctl_ColorCheck()
        Me.btnSyosai = New System.Windows.Forms.Button()
        Me.txtDenYmdTo = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.txtDenYmdFr = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.cboSortType1 = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.panel1.SuspendLayout()
        CType(Me.BusinessUnitCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSortItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSortType4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSortItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSortType3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSortItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSortType2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinCdTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinCdFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskCdTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskCdFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtJokenNm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DirectoryNameText, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboZeiSyutuHou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSortItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AggregateCombo4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AggregateCombo3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AggregateCombo2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AggregateCombo1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ParentAggregateCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboDenpyo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSyosiki, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDenYmdTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDenYmdFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSortType1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.TabIndex = 1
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
        Me.btnF11.Text = ""
        '
        'btnF8
        '
        Me.btnF8.Text = ""
        '
        'btnF10
        '
        Me.btnF10.Text = "エクセル"
        '
        'btnF9
        '
        Me.btnF9.Text = ""
        '
        'pnlTitle
        '
        Me.pnlTitle.TabIndex = 0
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.Text = "合計集計表"
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.panel1)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(792, 490)
        Me.pnl1.TabIndex = 0
        '
        'panel1
        '
        Me.panel1.Controls.Add(Me.Label11)
        Me.panel1.Controls.Add(Me.BusinessUnitCombo)
        Me.panel1.Controls.Add(Me.cboSortItem4)
        Me.panel1.Controls.Add(Me.cboSortType4)
        Me.panel1.Controls.Add(Me.cboSortItem3)
        Me.panel1.Controls.Add(Me.cboSortType3)
        Me.panel1.Controls.Add(Me.cboSortItem2)
        Me.panel1.Controls.Add(Me.cboSortType2)
        Me.panel1.Controls.Add(Me.Panel3)
        Me.panel1.Controls.Add(Me.Label4)
        Me.panel1.Controls.Add(Me.btnJokenDel)
        Me.panel1.Controls.Add(Me.btnJokenAdd)
        Me.panel1.Controls.Add(Me.btnJokenUpd)
        Me.panel1.Controls.Add(Me.Label18)
        Me.panel1.Controls.Add(Me.txtHinCdTo)
        Me.panel1.Controls.Add(Me.ItemNameTo)
        Me.panel1.Controls.Add(Me.Label20)
        Me.panel1.Controls.Add(Me.txtHinCdFr)
        Me.panel1.Controls.Add(Me.ItemNameFrom)
        Me.panel1.Controls.Add(Me.Label7)
        Me.panel1.Controls.Add(Me.txtTokskCdTo)
        Me.panel1.Controls.Add(Me.lblTokskRmTo)
        Me.panel1.Controls.Add(Me.lblTokskTitle)
        Me.panel1.Controls.Add(Me.txtTokskCdFr)
        Me.panel1.Controls.Add(Me.lblTokskRmFr)
        Me.panel1.Controls.Add(Me.Panel2)
        Me.panel1.Controls.Add(Me.Label16)
        Me.panel1.Controls.Add(Me.txtJokenNm)
        Me.panel1.Controls.Add(Me.DirectoryNameText)
        Me.panel1.Controls.Add(Me.btnSansyo)
        Me.panel1.Controls.Add(Me.lstSelectItem)
        Me.panel1.Controls.Add(Me.btnAllKaijo)
        Me.panel1.Controls.Add(Me.btnAllSelect)
        Me.panel1.Controls.Add(Me.lstOutputItem)
        Me.panel1.Controls.Add(Me.Label14)
        Me.panel1.Controls.Add(Me.cboZeiSyutuHou)
        Me.panel1.Controls.Add(Me.Label13)
        Me.panel1.Controls.Add(Me.TotalOn3Check)
        Me.panel1.Controls.Add(Me.TotalCheck2)
        Me.panel1.Controls.Add(Me.chkKaiSheet)
        Me.panel1.Controls.Add(Me.TotalCheck1)
        Me.panel1.Controls.Add(Me.chkCodeOn2)
        Me.panel1.Controls.Add(Me.cboSortItem1)
        Me.panel1.Controls.Add(Me.AggregateCombo4)
        Me.panel1.Controls.Add(Me.AggregateCombo3)
        Me.panel1.Controls.Add(Me.Label10)
        Me.panel1.Controls.Add(Me.lblSyukei4)
        Me.panel1.Controls.Add(Me.lblSyukei3)
        Me.panel1.Controls.Add(Me.AggregateCombo2)
        Me.panel1.Controls.Add(Me.lblSyukei2)
        Me.panel1.Controls.Add(Me.AggregateCombo1)
        Me.panel1.Controls.Add(Me.lblSyukei1)
        Me.panel1.Controls.Add(Me.ParentAggregateCombo)
        Me.panel1.Controls.Add(Me.cboDenpyo)
        Me.panel1.Controls.Add(Me.Label9)
        Me.panel1.Controls.Add(Me.cboSyosiki)
        Me.panel1.Controls.Add(Me.chkCodeOn4)
        Me.panel1.Controls.Add(Me.Label8)
        Me.panel1.Controls.Add(Me.chkCodeOn3)
        Me.panel1.Controls.Add(Me.TaxIncludedCheck)
        Me.panel1.Controls.Add(Me.chkCodeOn1)
        Me.panel1.Controls.Add(Me.btnSyosai)
        Me.panel1.Controls.Add(Me.txtDenYmdTo)
        Me.panel1.Controls.Add(Me.txtDenYmdFr)
        Me.panel1.Controls.Add(Me.cboSortType1)
        Me.panel1.Controls.Add(Me.Label3)
        Me.panel1.Controls.Add(Me.Label2)
        Me.panel1.Controls.Add(Me.Label6)
        Me.panel1.Controls.Add(Me.Label5)
        Me.panel1.Controls.Add(Me.Label15)
        Me.panel1.Controls.Add(Me.Label17)
        Me.panel1.Controls.Add(Me.Label1)
        Me.panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.panel1.Location = New System.Drawing.Point(0, 0)
        Me.panel1.Name = "panel1"
        Me.panel1.Size = New System.Drawing.Size(788, 482)
        Me.panel1.TabIndex = 0
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label11.Location = New System.Drawing.Point(394, 409)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(77, 19)
        Me.Label11.TabIndex = 64
        Me.Label11.Text = "事業所"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BusinessUnitCombo
        '
        Me.BusinessUnitCombo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.BusinessUnitCombo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.BusinessUnitCombo.DropDown.AllowResize = False
        Me.BusinessUnitCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.BusinessUnitCombo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.BusinessUnitCombo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.BusinessUnitCombo.ListHeaderPane.Visible = False
        Me.BusinessUnitCombo.Location = New System.Drawing.Point(471, 409)
        Me.BusinessUnitCombo.Name = "BusinessUnitCombo"
        Me.BusinessUnitCombo.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.BusinessUnitCombo.Size = New System.Drawing.Size(126, 19)
        Me.BusinessUnitCombo.TabIndex = 37
        '
        'cboSortItem4
        '
        Me.cboSortItem4.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboSortItem4.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboSortItem4.DropDown.AllowResize = False
        Me.cboSortItem4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSortItem4.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboSortItem4.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboSortItem4.ListHeaderPane.Visible = False
        Me.cboSortItem4.Location = New System.Drawing.Point(397, 282)
        Me.cboSortItem4.Name = "cboSortItem4"
        Me.cboSortItem4.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboSortItem4.Size = New System.Drawing.Size(286, 19)
        Me.cboSortItem4.TabIndex = 31
        '
        'cboSortType4
        '
        Me.cboSortType4.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboSortType4.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboSortType4.DropDown.AllowResize = False
        Me.cboSortType4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSortType4.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboSortType4.ImeMode = System.Windows.Forms.ImeMode.Off
        SubItem1.Value = "昇順"
        ListItem1.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem1})
        SubItem2.Value = "降順"
        ListItem2.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem2})
        Me.cboSortType4.Items.AddRange(New GrapeCity.Win.Editors.ListItem() {ListItem1, ListItem2})
        Me.cboSortType4.ListHeaderPane.Visible = False
        Me.cboSortType4.Location = New System.Drawing.Point(689, 282)
        Me.cboSortType4.Name = "cboSortType4"
        Me.cboSortType4.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboSortType4.Size = New System.Drawing.Size(77, 19)
        Me.cboSortType4.TabIndex = 32
        '
        'cboSortItem3
        '
        Me.cboSortItem3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboSortItem3.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboSortItem3.DropDown.AllowResize = False
        Me.cboSortItem3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSortItem3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboSortItem3.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboSortItem3.ListHeaderPane.Visible = False
        Me.cboSortItem3.Location = New System.Drawing.Point(397, 260)
        Me.cboSortItem3.Name = "cboSortItem3"
        Me.cboSortItem3.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboSortItem3.Size = New System.Drawing.Size(286, 19)
        Me.cboSortItem3.TabIndex = 29
        '
        'cboSortType3
        '
        Me.cboSortType3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboSortType3.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboSortType3.DropDown.AllowResize = False
        Me.cboSortType3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSortType3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboSortType3.ImeMode = System.Windows.Forms.ImeMode.Off
        SubItem3.Value = "昇順"
        ListItem3.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem3})
        SubItem4.Value = "降順"
        ListItem4.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem4})
        Me.cboSortType3.Items.AddRange(New GrapeCity.Win.Editors.ListItem() {ListItem3, ListItem4})
        Me.cboSortType3.ListHeaderPane.Visible = False
        Me.cboSortType3.Location = New System.Drawing.Point(689, 260)
        Me.cboSortType3.Name = "cboSortType3"
        Me.cboSortType3.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboSortType3.Size = New System.Drawing.Size(77, 19)
        Me.cboSortType3.TabIndex = 30
        '
        'cboSortItem2
        '
        Me.cboSortItem2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboSortItem2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboSortItem2.DropDown.AllowResize = False
        Me.cboSortItem2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSortItem2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboSortItem2.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboSortItem2.ListHeaderPane.Visible = False
        Me.cboSortItem2.Location = New System.Drawing.Point(397, 238)
        Me.cboSortItem2.Name = "cboSortItem2"
        Me.cboSortItem2.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboSortItem2.Size = New System.Drawing.Size(286, 19)
        Me.cboSortItem2.TabIndex = 27
        '
        'cboSortType2
        '
        Me.cboSortType2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboSortType2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboSortType2.DropDown.AllowResize = False
        Me.cboSortType2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSortType2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboSortType2.ImeMode = System.Windows.Forms.ImeMode.Off
        SubItem5.Value = "昇順"
        ListItem5.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem5})
        SubItem6.Value = "降順"
        ListItem6.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem6})
        Me.cboSortType2.Items.AddRange(New GrapeCity.Win.Editors.ListItem() {ListItem5, ListItem6})
        Me.cboSortType2.ListHeaderPane.Visible = False
        Me.cboSortType2.Location = New System.Drawing.Point(689, 238)
        Me.cboSortType2.Name = "cboSortType2"
        Me.cboSortType2.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboSortType2.Size = New System.Drawing.Size(77, 19)
        Me.cboSortType2.TabIndex = 28
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Location = New System.Drawing.Point(34, 347)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(707, 1)
        Me.Panel3.TabIndex = 63
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(394, 168)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(101, 19)
        Me.Label4.TabIndex = 62
        Me.Label4.Text = "親子集約出力"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnJokenDel
        '
        Me.btnJokenDel.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnJokenDel.ForeColor = System.Drawing.Color.White
        Me.btnJokenDel.Location = New System.Drawing.Point(612, 25)
        Me.btnJokenDel.Name = "btnJokenDel"
        Me.btnJokenDel.Size = New System.Drawing.Size(81, 25)
        Me.btnJokenDel.TabIndex = 3
        Me.btnJokenDel.Text = "削除(&D)"
        Me.btnJokenDel.UseVisualStyleBackColor = False
        '
        'btnJokenAdd
        '
        Me.btnJokenAdd.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnJokenAdd.ForeColor = System.Drawing.Color.White
        Me.btnJokenAdd.Location = New System.Drawing.Point(446, 25)
        Me.btnJokenAdd.Name = "btnJokenAdd"
        Me.btnJokenAdd.Size = New System.Drawing.Size(81, 25)
        Me.btnJokenAdd.TabIndex = 1
        Me.btnJokenAdd.Text = "追加(&T)"
        Me.btnJokenAdd.UseVisualStyleBackColor = False
        '
        'btnJokenUpd
        '
        Me.btnJokenUpd.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnJokenUpd.ForeColor = System.Drawing.Color.White
        Me.btnJokenUpd.Location = New System.Drawing.Point(533, 25)
        Me.btnJokenUpd.Name = "btnJokenUpd"
        Me.btnJokenUpd.Size = New System.Drawing.Size(73, 25)
        Me.btnJokenUpd.TabIndex = 2
        Me.btnJokenUpd.Text = "更新(&O)"
        Me.btnJokenUpd.UseVisualStyleBackColor = False
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(401, 456)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(21, 13)
        Me.Label18.TabIndex = 61
        Me.Label18.Text = "～"
        '
        'txtHinCdTo
        '
        Me.txtHinCdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinCdTo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinCdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinCdTo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinCdTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHinCdTo.Format = "Aa9#"
        Me.txtHinCdTo.HighlightText = True
        Me.txtHinCdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinCdTo.Location = New System.Drawing.Point(428, 453)
        Me.txtHinCdTo.MaxLength = 14
        Me.txtHinCdTo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinCdTo.Name = "txtHinCdTo"
        Me.txtHinCdTo.orgInvalidCdClear = True
        Me.txtHinCdTo.orgLabelNm1 = Nothing
        Me.txtHinCdTo.orgLabelNm2 = Nothing
        Me.txtHinCdTo.orgLabelRm = Me.ItemNameTo
        Me.txtHinCdTo.orgNeedKeyDownSansyo = True
        Me.txtHinCdTo.orgNeedValidCheck = True
        Me.txtHinCdTo.orgNeedZaikoYou = False
        Me.txtHinCdTo.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtHinCdTo.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Hin
        Me.txtHinCdTo.Size = New System.Drawing.Size(126, 19)
        Me.txtHinCdTo.TabIndex = 41
        Me.txtHinCdTo.Text = "12345678901234"
        '
        'ItemNameTo
        '
        Me.ItemNameTo.AutoSize = True
        Me.ItemNameTo.Location = New System.Drawing.Point(554, 456)
        Me.ItemNameTo.Name = "ItemNameTo"
        Me.ItemNameTo.Size = New System.Drawing.Size(147, 13)
        Me.ItemNameTo.TabIndex = 60
        Me.ItemNameTo.Text = "商品略名ＱＫＫＫＫＱ"
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label20.Location = New System.Drawing.Point(34, 453)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(88, 19)
        Me.Label20.TabIndex = 56
        Me.Label20.Text = "商品"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtHinCdFr
        '
        Me.txtHinCdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinCdFr.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinCdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinCdFr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinCdFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHinCdFr.Format = "Aa9#"
        Me.txtHinCdFr.HighlightText = True
        Me.txtHinCdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinCdFr.Location = New System.Drawing.Point(122, 453)
        Me.txtHinCdFr.MaxLength = 14
        Me.txtHinCdFr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinCdFr.Name = "txtHinCdFr"
        Me.txtHinCdFr.orgInvalidCdClear = True
        Me.txtHinCdFr.orgLabelNm1 = Nothing
        Me.txtHinCdFr.orgLabelNm2 = Nothing
        Me.txtHinCdFr.orgLabelRm = Me.ItemNameFrom
        Me.txtHinCdFr.orgNeedKeyDownSansyo = True
        Me.txtHinCdFr.orgNeedValidCheck = True
        Me.txtHinCdFr.orgNeedZaikoYou = False
        Me.txtHinCdFr.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtHinCdFr.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Hin
        Me.txtHinCdFr.Size = New System.Drawing.Size(126, 19)
        Me.txtHinCdFr.TabIndex = 40
        Me.txtHinCdFr.Text = "12345678901234"
        '
        'ItemNameFrom
        '
        Me.ItemNameFrom.AutoSize = True
        Me.ItemNameFrom.Location = New System.Drawing.Point(248, 456)
        Me.ItemNameFrom.Name = "ItemNameFrom"
        Me.ItemNameFrom.Size = New System.Drawing.Size(147, 13)
        Me.ItemNameFrom.TabIndex = 58
        Me.ItemNameFrom.Text = "商品略名ＱＫＫＫＫＱ"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(401, 434)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(21, 13)
        Me.Label7.TabIndex = 55
        Me.Label7.Text = "～"
        '
        'txtTokskCdTo
        '
        Me.txtTokskCdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTokskCdTo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTokskCdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokskCdTo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskCdTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTokskCdTo.Format = "Aa9#"
        Me.txtTokskCdTo.HighlightText = True
        Me.txtTokskCdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokskCdTo.Location = New System.Drawing.Point(428, 431)
        Me.txtTokskCdTo.MaxLength = 14
        Me.txtTokskCdTo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskCdTo.Name = "txtTokskCdTo"
        Me.txtTokskCdTo.orgInvalidCdClear = True
        Me.txtTokskCdTo.orgLabelNm1 = Nothing
        Me.txtTokskCdTo.orgLabelNm2 = Nothing
        Me.txtTokskCdTo.orgLabelRm = Me.lblTokskRmTo
        Me.txtTokskCdTo.orgNeedKeyDownSansyo = True
        Me.txtTokskCdTo.orgNeedValidCheck = True
        Me.txtTokskCdTo.orgNeedZaikoYou = False
        Me.txtTokskCdTo.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtTokskCdTo.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Toksk
        Me.txtTokskCdTo.Size = New System.Drawing.Size(126, 19)
        Me.txtTokskCdTo.TabIndex = 39
        Me.txtTokskCdTo.Text = "12345678901234"
        '
        'lblTokskRmTo
        '
        Me.lblTokskRmTo.AutoSize = True
        Me.lblTokskRmTo.Location = New System.Drawing.Point(554, 434)
        Me.lblTokskRmTo.Name = "lblTokskRmTo"
        Me.lblTokskRmTo.Size = New System.Drawing.Size(147, 13)
        Me.lblTokskRmTo.TabIndex = 54
        Me.lblTokskRmTo.Text = "得意先略名ＫＫＫＫＱ"
        '
        'lblTokskTitle
        '
        Me.lblTokskTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTokskTitle.Location = New System.Drawing.Point(34, 431)
        Me.lblTokskTitle.Name = "lblTokskTitle"
        Me.lblTokskTitle.Size = New System.Drawing.Size(88, 19)
        Me.lblTokskTitle.TabIndex = 50
        Me.lblTokskTitle.Text = "得意先"
        Me.lblTokskTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTokskCdFr
        '
        Me.txtTokskCdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTokskCdFr.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTokskCdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokskCdFr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskCdFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTokskCdFr.Format = "Aa9#"
        Me.txtTokskCdFr.HighlightText = True
        Me.txtTokskCdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokskCdFr.Location = New System.Drawing.Point(122, 431)
        Me.txtTokskCdFr.MaxLength = 14
        Me.txtTokskCdFr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskCdFr.Name = "txtTokskCdFr"
        Me.txtTokskCdFr.orgInvalidCdClear = True
        Me.txtTokskCdFr.orgLabelNm1 = Nothing
        Me.txtTokskCdFr.orgLabelNm2 = Nothing
        Me.txtTokskCdFr.orgLabelRm = Me.lblTokskRmFr
        Me.txtTokskCdFr.orgNeedKeyDownSansyo = True
        Me.txtTokskCdFr.orgNeedValidCheck = True
        Me.txtTokskCdFr.orgNeedZaikoYou = False
        Me.txtTokskCdFr.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtTokskCdFr.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Toksk
        Me.txtTokskCdFr.Size = New System.Drawing.Size(126, 19)
        Me.txtTokskCdFr.TabIndex = 38
        Me.txtTokskCdFr.Text = "12345678901234"
        '
        'lblTokskRmFr
        '
        Me.lblTokskRmFr.AutoSize = True
        Me.lblTokskRmFr.Location = New System.Drawing.Point(248, 434)
        Me.lblTokskRmFr.Name = "lblTokskRmFr"
        Me.lblTokskRmFr.Size = New System.Drawing.Size(147, 13)
        Me.lblTokskRmFr.TabIndex = 52
        Me.lblTokskRmFr.Text = "得意先略名ＫＫＫＫＱ"
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Location = New System.Drawing.Point(34, 382)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(707, 1)
        Me.Panel2.TabIndex = 49
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label16.Location = New System.Drawing.Point(34, 356)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(110, 19)
        Me.Label16.TabIndex = 48
        Me.Label16.Text = "出力先フォルダ"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtJokenNm
        '
        Me.txtJokenNm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtJokenNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtJokenNm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtJokenNm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtJokenNm.HighlightText = True
        Me.txtJokenNm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtJokenNm.Location = New System.Drawing.Point(119, 28)
        Me.txtJokenNm.MaxLength = 40
        Me.txtJokenNm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtJokenNm.Name = "txtJokenNm"
        Me.txtJokenNm.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton1})
        Me.txtJokenNm.Size = New System.Drawing.Size(319, 19)
        Me.txtJokenNm.TabIndex = 0
        Me.txtJokenNm.Text = "ＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫＫＫＫＫＱ"
        '
        'DropDownButton1
        '
        Me.DropDownButton1.Name = "DropDownButton1"
        '
        'DirectoryNameText
        '
        Me.DirectoryNameText.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.DirectoryNameText.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.DirectoryNameText.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.DirectoryNameText.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.DirectoryNameText.HighlightText = True
        Me.DirectoryNameText.Location = New System.Drawing.Point(144, 356)
        Me.DirectoryNameText.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.DirectoryNameText.Name = "DirectoryNameText"
        Me.DirectoryNameText.Size = New System.Drawing.Size(494, 19)
        Me.DirectoryNameText.TabIndex = 33
        '
        'btnSansyo
        '
        Me.btnSansyo.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSansyo.ForeColor = System.Drawing.Color.White
        Me.btnSansyo.Location = New System.Drawing.Point(642, 352)
        Me.btnSansyo.Name = "btnSansyo"
        Me.btnSansyo.Size = New System.Drawing.Size(72, 26)
        Me.btnSansyo.TabIndex = 34
        Me.btnSansyo.Text = "参照(&F)"
        Me.btnSansyo.UseVisualStyleBackColor = False
        '
        'lstSelectItem
        '
        Me.lstSelectItem.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lstSelectItem.FormattingEnabled = True
        Me.lstSelectItem.ItemHeight = 15
        Me.lstSelectItem.Items.AddRange(New Object() {"純売上数量累計"})
        Me.lstSelectItem.Location = New System.Drawing.Point(230, 248)
        Me.lstSelectItem.Name = "lstSelectItem"
        Me.lstSelectItem.Size = New System.Drawing.Size(135, 94)
        Me.lstSelectItem.TabIndex = 24
        Me.lstSelectItem.TabStop = False
        '
        'btnAllKaijo
        '
        Me.btnAllKaijo.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAllKaijo.ForeColor = System.Drawing.Color.White
        Me.btnAllKaijo.Location = New System.Drawing.Point(140, 217)
        Me.btnAllKaijo.Name = "btnAllKaijo"
        Me.btnAllKaijo.Size = New System.Drawing.Size(84, 25)
        Me.btnAllKaijo.TabIndex = 22
        Me.btnAllKaijo.Text = "全解除(&C)"
        Me.btnAllKaijo.UseVisualStyleBackColor = False
        '
        'btnAllSelect
        '
        Me.btnAllSelect.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAllSelect.ForeColor = System.Drawing.Color.White
        Me.btnAllSelect.Location = New System.Drawing.Point(50, 217)
        Me.btnAllSelect.Name = "btnAllSelect"
        Me.btnAllSelect.Size = New System.Drawing.Size(84, 25)
        Me.btnAllSelect.TabIndex = 21
        Me.btnAllSelect.Text = "全選択(&A)"
        Me.btnAllSelect.UseVisualStyleBackColor = False
        '
        'lstOutputItem
        '
        Me.lstOutputItem.CheckOnClick = True
        Me.lstOutputItem.FormattingEnabled = True
        Me.lstOutputItem.Items.AddRange(New Object() {"11", "純売上数量累計"})
        Me.lstOutputItem.Location = New System.Drawing.Point(50, 248)
        Me.lstOutputItem.Name = "lstOutputItem"
        Me.lstOutputItem.Size = New System.Drawing.Size(144, 94)
        Me.lstOutputItem.TabIndex = 23
        Me.lstOutputItem.Tag = "Enter移動する"
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label14.Location = New System.Drawing.Point(31, 194)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(88, 19)
        Me.Label14.TabIndex = 30
        Me.Label14.Text = "出力項目"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboZeiSyutuHou
        '
        Me.cboZeiSyutuHou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboZeiSyutuHou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboZeiSyutuHou.DropDown.AllowResize = False
        Me.cboZeiSyutuHou.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboZeiSyutuHou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboZeiSyutuHou.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboZeiSyutuHou.ListHeaderPane.Visible = False
        Me.cboZeiSyutuHou.Location = New System.Drawing.Point(196, 168)
        Me.cboZeiSyutuHou.Name = "cboZeiSyutuHou"
        Me.cboZeiSyutuHou.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.GcShortcut1.SetShortcuts(Me.cboZeiSyutuHou, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.Space}, New Object() {CType(Me.cboZeiSyutuHou, Object)}, New String() {"SwitchDropDown"}))
        Me.cboZeiSyutuHou.Size = New System.Drawing.Size(161, 19)
        Me.cboZeiSyutuHou.TabIndex = 19
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label13.Location = New System.Drawing.Point(31, 168)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(88, 19)
        Me.Label13.TabIndex = 28
        Me.Label13.Text = "税出力"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TotalOn3Check
        '
        Me.TotalOn3Check.AutoSize = True
        Me.TotalOn3Check.Location = New System.Drawing.Point(513, 126)
        Me.TotalOn3Check.Name = "TotalOn3Check"
        Me.TotalOn3Check.Size = New System.Drawing.Size(82, 17)
        Me.TotalOn3Check.TabIndex = 15
        Me.TotalOn3Check.Text = "合計出力"
        Me.TotalOn3Check.UseVisualStyleBackColor = True
        '
        'TotalCheck2
        '
        Me.TotalCheck2.AutoSize = True
        Me.TotalCheck2.Location = New System.Drawing.Point(513, 104)
        Me.TotalCheck2.Name = "TotalCheck2"
        Me.TotalCheck2.Size = New System.Drawing.Size(82, 17)
        Me.TotalCheck2.TabIndex = 12
        Me.TotalCheck2.Text = "合計出力"
        Me.TotalCheck2.UseVisualStyleBackColor = True
        '
        'chkKaiSheet
        '
        Me.chkKaiSheet.AutoSize = True
        Me.chkKaiSheet.Location = New System.Drawing.Point(601, 83)
        Me.chkKaiSheet.Name = "chkKaiSheet"
        Me.chkKaiSheet.Size = New System.Drawing.Size(82, 17)
        Me.chkKaiSheet.TabIndex = 9
        Me.chkKaiSheet.Text = "改シート"
        Me.chkKaiSheet.UseVisualStyleBackColor = True
        '
        'TotalCheck1
        '
        Me.TotalCheck1.AutoSize = True
        Me.TotalCheck1.Location = New System.Drawing.Point(513, 83)
        Me.TotalCheck1.Name = "TotalCheck1"
        Me.TotalCheck1.Size = New System.Drawing.Size(82, 17)
        Me.TotalCheck1.TabIndex = 8
        Me.TotalCheck1.Text = "合計出力"
        Me.TotalCheck1.UseVisualStyleBackColor = True
        '
        'chkCodeOn2
        '
        Me.chkCodeOn2.AutoSize = True
        Me.chkCodeOn2.Location = New System.Drawing.Point(411, 104)
        Me.chkCodeOn2.Name = "chkCodeOn2"
        Me.chkCodeOn2.Size = New System.Drawing.Size(96, 17)
        Me.chkCodeOn2.TabIndex = 11
        Me.chkCodeOn2.Text = "コード出力"
        Me.chkCodeOn2.UseVisualStyleBackColor = True
        '
        'cboSortItem1
        '
        Me.cboSortItem1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboSortItem1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboSortItem1.DropDown.AllowResize = False
        Me.cboSortItem1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSortItem1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboSortItem1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboSortItem1.ListHeaderPane.Visible = False
        Me.cboSortItem1.Location = New System.Drawing.Point(397, 217)
        Me.cboSortItem1.Name = "cboSortItem1"
        Me.cboSortItem1.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboSortItem1.Size = New System.Drawing.Size(286, 19)
        Me.cboSortItem1.TabIndex = 25
        '
        'AggregateCombo4
        '
        Me.AggregateCombo4.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.AggregateCombo4.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.AggregateCombo4.DropDown.AllowResize = False
        Me.AggregateCombo4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.AggregateCombo4.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.AggregateCombo4.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.AggregateCombo4.ListHeaderPane.Visible = False
        Me.AggregateCombo4.Location = New System.Drawing.Point(119, 147)
        Me.AggregateCombo4.Name = "AggregateCombo4"
        Me.AggregateCombo4.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.AggregateCombo4.Size = New System.Drawing.Size(286, 19)
        Me.AggregateCombo4.TabIndex = 16
        '
        'AggregateCombo3
        '
        Me.AggregateCombo3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.AggregateCombo3.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.AggregateCombo3.DropDown.AllowResize = False
        Me.AggregateCombo3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.AggregateCombo3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.AggregateCombo3.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.AggregateCombo3.ListHeaderPane.Visible = False
        Me.AggregateCombo3.Location = New System.Drawing.Point(119, 125)
        Me.AggregateCombo3.Name = "AggregateCombo3"
        Me.AggregateCombo3.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.AggregateCombo3.Size = New System.Drawing.Size(286, 19)
        Me.AggregateCombo3.TabIndex = 13
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label10.Location = New System.Drawing.Point(394, 194)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(101, 19)
        Me.Label10.TabIndex = 19
        Me.Label10.Text = "並び順"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSyukei4
        '
        Me.lblSyukei4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblSyukei4.Location = New System.Drawing.Point(31, 147)
        Me.lblSyukei4.Name = "lblSyukei4"
        Me.lblSyukei4.Size = New System.Drawing.Size(88, 19)
        Me.lblSyukei4.TabIndex = 19
        Me.lblSyukei4.Text = "集計項目４"
        Me.lblSyukei4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSyukei3
        '
        Me.lblSyukei3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblSyukei3.Location = New System.Drawing.Point(31, 125)
        Me.lblSyukei3.Name = "lblSyukei3"
        Me.lblSyukei3.Size = New System.Drawing.Size(88, 19)
        Me.lblSyukei3.TabIndex = 19
        Me.lblSyukei3.Text = "集計項目３"
        Me.lblSyukei3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'AggregateCombo2
        '
        Me.AggregateCombo2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.AggregateCombo2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.AggregateCombo2.DropDown.AllowResize = False
        Me.AggregateCombo2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.AggregateCombo2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.AggregateCombo2.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.AggregateCombo2.ListHeaderPane.Visible = False
        Me.AggregateCombo2.Location = New System.Drawing.Point(119, 103)
        Me.AggregateCombo2.Name = "AggregateCombo2"
        Me.AggregateCombo2.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.AggregateCombo2.Size = New System.Drawing.Size(286, 19)
        Me.AggregateCombo2.TabIndex = 10
        '
        'lblSyukei2
        '
        Me.lblSyukei2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblSyukei2.Location = New System.Drawing.Point(31, 103)
        Me.lblSyukei2.Name = "lblSyukei2"
        Me.lblSyukei2.Size = New System.Drawing.Size(88, 19)
        Me.lblSyukei2.TabIndex = 17
        Me.lblSyukei2.Text = "集計項目２"
        Me.lblSyukei2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'AggregateCombo1
        '
        Me.AggregateCombo1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.AggregateCombo1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.AggregateCombo1.DropDown.AllowResize = False
        Me.AggregateCombo1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.AggregateCombo1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.AggregateCombo1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.AggregateCombo1.ListHeaderPane.Visible = False
        Me.AggregateCombo1.Location = New System.Drawing.Point(119, 81)
        Me.AggregateCombo1.Name = "AggregateCombo1"
        Me.AggregateCombo1.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.AggregateCombo1.Size = New System.Drawing.Size(286, 19)
        Me.AggregateCombo1.TabIndex = 6
        '
        'lblSyukei1
        '
        Me.lblSyukei1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblSyukei1.Location = New System.Drawing.Point(31, 81)
        Me.lblSyukei1.Name = "lblSyukei1"
        Me.lblSyukei1.Size = New System.Drawing.Size(88, 19)
        Me.lblSyukei1.TabIndex = 15
        Me.lblSyukei1.Text = "集計項目１"
        Me.lblSyukei1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ParentAggregateCombo
        '
        Me.ParentAggregateCombo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.ParentAggregateCombo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.ParentAggregateCombo.DropDown.AllowResize = False
        Me.ParentAggregateCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ParentAggregateCombo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.ParentAggregateCombo.ImeMode = System.Windows.Forms.ImeMode.Off
        SubItem7.Value = "しない"
        ListItem7.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem7})
        SubItem8.Value = "する"
        ListItem8.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem8})
        Me.ParentAggregateCombo.Items.AddRange(New GrapeCity.Win.Editors.ListItem() {ListItem7, ListItem8})
        Me.ParentAggregateCombo.ListHeaderPane.Visible = False
        Me.ParentAggregateCombo.Location = New System.Drawing.Point(495, 168)
        Me.ParentAggregateCombo.Name = "ParentAggregateCombo"
        Me.ParentAggregateCombo.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.GcShortcut1.SetShortcuts(Me.ParentAggregateCombo, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.Space}, New Object() {CType(Me.ParentAggregateCombo, Object)}, New String() {"SwitchDropDown"}))
        Me.ParentAggregateCombo.Size = New System.Drawing.Size(83, 19)
        Me.ParentAggregateCombo.TabIndex = 20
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
        Me.cboDenpyo.Location = New System.Drawing.Point(495, 59)
        Me.cboDenpyo.Name = "cboDenpyo"
        Me.cboDenpyo.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboDenpyo.Size = New System.Drawing.Size(83, 19)
        Me.cboDenpyo.TabIndex = 5
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label9.Location = New System.Drawing.Point(394, 59)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(101, 19)
        Me.Label9.TabIndex = 13
        Me.Label9.Text = "対象伝票"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboSyosiki
        '
        Me.cboSyosiki.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboSyosiki.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboSyosiki.DropDown.AllowResize = False
        Me.cboSyosiki.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSyosiki.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboSyosiki.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboSyosiki.ListHeaderPane.Visible = False
        Me.cboSyosiki.Location = New System.Drawing.Point(119, 59)
        Me.cboSyosiki.Name = "cboSyosiki"
        Me.cboSyosiki.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboSyosiki.Size = New System.Drawing.Size(238, 19)
        Me.cboSyosiki.TabIndex = 4
        '
        'chkCodeOn4
        '
        Me.chkCodeOn4.AutoSize = True
        Me.chkCodeOn4.Location = New System.Drawing.Point(411, 148)
        Me.chkCodeOn4.Name = "chkCodeOn4"
        Me.chkCodeOn4.Size = New System.Drawing.Size(96, 17)
        Me.chkCodeOn4.TabIndex = 17
        Me.chkCodeOn4.Text = "コード出力"
        Me.chkCodeOn4.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(31, 59)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(88, 19)
        Me.Label8.TabIndex = 11
        Me.Label8.Text = "出力書式"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkCodeOn3
        '
        Me.chkCodeOn3.AutoSize = True
        Me.chkCodeOn3.Location = New System.Drawing.Point(411, 126)
        Me.chkCodeOn3.Name = "chkCodeOn3"
        Me.chkCodeOn3.Size = New System.Drawing.Size(96, 17)
        Me.chkCodeOn3.TabIndex = 14
        Me.chkCodeOn3.Text = "コード出力"
        Me.chkCodeOn3.UseVisualStyleBackColor = True
        '
        'TaxIncludedCheck
        '
        Me.TaxIncludedCheck.AutoSize = True
        Me.TaxIncludedCheck.Checked = True
        Me.TaxIncludedCheck.CheckState = System.Windows.Forms.CheckState.Checked
        Me.TaxIncludedCheck.Location = New System.Drawing.Point(126, 170)
        Me.TaxIncludedCheck.Name = "TaxIncludedCheck"
        Me.TaxIncludedCheck.Size = New System.Drawing.Size(68, 17)
        Me.TaxIncludedCheck.TabIndex = 18
        Me.TaxIncludedCheck.Text = "税込み"
        Me.TaxIncludedCheck.UseVisualStyleBackColor = True
        '
        'chkCodeOn1
        '
        Me.chkCodeOn1.AutoSize = True
        Me.chkCodeOn1.Location = New System.Drawing.Point(411, 83)
        Me.chkCodeOn1.Name = "chkCodeOn1"
        Me.chkCodeOn1.Size = New System.Drawing.Size(96, 17)
        Me.chkCodeOn1.TabIndex = 7
        Me.chkCodeOn1.Text = "コード出力"
        Me.chkCodeOn1.UseVisualStyleBackColor = True
        '
        'btnSyosai
        '
        Me.btnSyosai.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSyosai.ForeColor = System.Drawing.Color.White
        Me.btnSyosai.Location = New System.Drawing.Point(641, 404)
        Me.btnSyosai.Name = "btnSyosai"
        Me.btnSyosai.Size = New System.Drawing.Size(100, 27)
        Me.btnSyosai.TabIndex = 42
        Me.btnSyosai.Text = "詳細設定(&S)"
        Me.btnSyosai.UseVisualStyleBackColor = False
        '
        'txtDenYmdTo
        '
        Me.txtDenYmdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtDenYmdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtDenYmdTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtDenYmdTo.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtDenYmdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDenYmdTo.Location = New System.Drawing.Point(254, 409)
        Me.txtDenYmdTo.Name = "txtDenYmdTo"
        Me.txtDenYmdTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Clear
        Me.txtDenYmdTo.orgMaxValue = "9999/12/31"
        Me.txtDenYmdTo.orgMinValue = "0001/01/01"
        Me.txtDenYmdTo.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtDenYmdTo.Size = New System.Drawing.Size(97, 19)
        Me.txtDenYmdTo.TabIndex = 36
        Me.txtDenYmdTo.Value = New Date(2010, 7, 9, 9, 30, 50, 0)
        '
        'txtDenYmdFr
        '
        Me.txtDenYmdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtDenYmdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtDenYmdFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtDenYmdFr.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtDenYmdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDenYmdFr.Location = New System.Drawing.Point(122, 409)
        Me.txtDenYmdFr.Name = "txtDenYmdFr"
        Me.txtDenYmdFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Clear
        Me.txtDenYmdFr.orgMaxValue = "9999/12/31"
        Me.txtDenYmdFr.orgMinValue = "0001/01/01"
        Me.txtDenYmdFr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtDenYmdFr.Size = New System.Drawing.Size(99, 19)
        Me.txtDenYmdFr.TabIndex = 35
        Me.txtDenYmdFr.Value = New Date(2010, 7, 9, 9, 30, 51, 0)
        '
        'cboSortType1
        '
        Me.cboSortType1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboSortType1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboSortType1.DropDown.AllowResize = False
        Me.cboSortType1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSortType1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboSortType1.ImeMode = System.Windows.Forms.ImeMode.Off
        SubItem9.Value = "昇順"
        ListItem9.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem9})
        SubItem10.Value = "降順"
        ListItem10.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem10})
        Me.cboSortType1.Items.AddRange(New GrapeCity.Win.Editors.ListItem() {ListItem9, ListItem10})
        Me.cboSortType1.ListHeaderPane.Visible = False
        Me.cboSortType1.Location = New System.Drawing.Point(689, 217)
        Me.cboSortType1.Name = "cboSortType1"
        Me.cboSortType1.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboSortType1.Size = New System.Drawing.Size(77, 19)
        Me.cboSortType1.TabIndex = 26
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(34, 409)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(88, 19)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "伝票日付"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(31, 28)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(88, 19)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "帳票種類"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(227, 412)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(21, 13)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "～"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(265, 234)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(49, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "表示順"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(125, 197)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(231, 13)
        Me.Label15.TabIndex = 0
        Me.Label15.Text = "出力する順にチェックしてください"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(15, 392)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(63, 13)
        Me.Label17.TabIndex = 0
        Me.Label17.Text = "範囲指定"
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
        'TotalSummaryForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(792, 566)
        Me.Name = "TotalSummaryForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnl1.ResumeLayout(False)
        Me.panel1.ResumeLayout(False)
        Me.panel1.PerformLayout()
        CType(Me.BusinessUnitCombo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSortItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSortType4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSortItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSortType3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSortItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSortType2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinCdTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinCdFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskCdTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskCdFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtJokenNm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DirectoryNameText, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboZeiSyutuHou, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSortItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AggregateCombo4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AggregateCombo3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AggregateCombo2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AggregateCombo1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ParentAggregateCombo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboDenpyo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSyosiki, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDenYmdTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDenYmdFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSortType1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
