<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_LS21_001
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
        Dim DateYearDisplayField1 As GrapeCity.Win.Editors.Fields.DateYearDisplayField = New GrapeCity.Win.Editors.Fields.DateYearDisplayField()
        Dim DateLiteralDisplayField1 As GrapeCity.Win.Editors.Fields.DateLiteralDisplayField = New GrapeCity.Win.Editors.Fields.DateLiteralDisplayField()
        Dim DateMonthDisplayField1 As GrapeCity.Win.Editors.Fields.DateMonthDisplayField = New GrapeCity.Win.Editors.Fields.DateMonthDisplayField()
        Dim DateLiteralDisplayField2 As GrapeCity.Win.Editors.Fields.DateLiteralDisplayField = New GrapeCity.Win.Editors.Fields.DateLiteralDisplayField()
        Dim DateYearField1 As GrapeCity.Win.Editors.Fields.DateYearField = New GrapeCity.Win.Editors.Fields.DateYearField()
        Dim DateMonthField1 As GrapeCity.Win.Editors.Fields.DateMonthField = New GrapeCity.Win.Editors.Fields.DateMonthField()
        Dim ListItem17 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem17 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem18 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem18 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem19 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem19 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem20 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem20 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_LS21_001))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txtYoteituki = New MiteRio.Ctl_GcColorDate_NoFormat(Me.components)
        Me.DropDownButton1 = New GrapeCity.Win.Editors.DropDownButton()
        Me.lblKikan = New System.Windows.Forms.Label()
        Me.lblSihskRmTo = New System.Windows.Forms.Label()
        Me.lblSihskRmFr = New System.Windows.Forms.Label()
        Me.txtSihskCdTo = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtSihskCdFr = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.btnSyosai = New System.Windows.Forms.Button()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.chkPreview = New MiteRio.Ctl_ColorCheck()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cboTyohyo = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.spdMain = New FarPoint.Win.Spread.FpSpread()
        Me.spdMain_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.XlsxReport1 = New AdvanceSoftware.VBReport.CellReport(Me.components)
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.GcDateValidator1 = New GrapeCity.Win.Editors.GcDateTimeValidator()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cboJigyou = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.txtYoteituki, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSihskCdTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSihskCdFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTyohyo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMain_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.btnF9.Text = ""
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.Text = "支払状況一覧表"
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
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.cboJigyou)
        Me.Panel1.Controls.Add(Me.txtYoteituki)
        Me.Panel1.Controls.Add(Me.lblKikan)
        Me.Panel1.Controls.Add(Me.lblSihskRmTo)
        Me.Panel1.Controls.Add(Me.lblSihskRmFr)
        Me.Panel1.Controls.Add(Me.txtSihskCdTo)
        Me.Panel1.Controls.Add(Me.txtSihskCdFr)
        Me.Panel1.Controls.Add(Me.btnSyosai)
        Me.Panel1.Controls.Add(Me.btnSearch)
        Me.Panel1.Controls.Add(Me.chkPreview)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.cboTyohyo)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(788, 149)
        Me.Panel1.TabIndex = 0
        '
        'txtYoteituki
        '
        Me.txtYoteituki.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.txtYoteituki.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        DateLiteralDisplayField1.Text = "年"
        DateLiteralDisplayField2.Text = "月"
        Me.txtYoteituki.DisplayFields.AddRange(New GrapeCity.Win.Editors.Fields.DateDisplayField() {DateYearDisplayField1, DateLiteralDisplayField1, DateMonthDisplayField1, DateLiteralDisplayField2})
        Me.txtYoteituki.DropDownCalendar.CalendarType = GrapeCity.Win.Editors.CalendarType.None
        Me.txtYoteituki.Fields.AddRange(New GrapeCity.Win.Editors.Fields.DateField() {DateYearField1, DateMonthField1})
        Me.txtYoteituki.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Standard
        Me.txtYoteituki.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtYoteituki.Location = New System.Drawing.Point(114, 47)
        Me.txtYoteituki.Name = "txtYoteituki"
        Me.txtYoteituki.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.ResetValue
        Me.txtYoteituki.orgMaxValue = "9999/12/31"
        Me.txtYoteituki.orgMinValue = "0001/01/01"
        Me.txtYoteituki.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.GcShortcut1.SetShortcuts(Me.txtYoteituki, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.F2, System.Windows.Forms.Keys.F5, CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                    Or System.Windows.Forms.Keys.Back), System.Windows.Forms.Keys)}, New Object() {Me.txtYoteituki, Me.txtYoteituki, Me.txtYoteituki}, New String() {"ShortcutClear", "SetNow", "ApplyRecommendedValue"}))
        Me.txtYoteituki.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton1})
        Me.txtYoteituki.Size = New System.Drawing.Size(99, 19)
        Me.txtYoteituki.Spin.AllowSpin = False
        Me.txtYoteituki.TabIndex = 1
        Me.txtYoteituki.Value = New Date(2010, 7, 7, 10, 14, 14, 0)
        '
        'DropDownButton1
        '
        Me.DropDownButton1.Name = "DropDownButton1"
        '
        'lblKikan
        '
        Me.lblKikan.AutoSize = True
        Me.lblKikan.Location = New System.Drawing.Point(219, 50)
        Me.lblKikan.Name = "lblKikan"
        Me.lblKikan.Size = New System.Drawing.Size(147, 13)
        Me.lblKikan.TabIndex = 19
        Me.lblKikan.Text = "支払予定月ＫＫＫＫＱ"
        '
        'lblSihskRmTo
        '
        Me.lblSihskRmTo.AutoSize = True
        Me.lblSihskRmTo.Location = New System.Drawing.Point(559, 73)
        Me.lblSihskRmTo.Name = "lblSihskRmTo"
        Me.lblSihskRmTo.Size = New System.Drawing.Size(147, 13)
        Me.lblSihskRmTo.TabIndex = 18
        Me.lblSihskRmTo.Text = "支払先略名ＫＫＫＫＱ"
        '
        'lblSihskRmFr
        '
        Me.lblSihskRmFr.AutoSize = True
        Me.lblSihskRmFr.Location = New System.Drawing.Point(247, 73)
        Me.lblSihskRmFr.Name = "lblSihskRmFr"
        Me.lblSihskRmFr.Size = New System.Drawing.Size(147, 13)
        Me.lblSihskRmFr.TabIndex = 18
        Me.lblSihskRmFr.Text = "支払先略名ＫＫＫＫＱ"
        '
        'txtSihskCdTo
        '
        Me.txtSihskCdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.txtSihskCdTo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Enable
        Me.txtSihskCdTo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.[False]
        Me.txtSihskCdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSihskCdTo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Right
        Me.txtSihskCdTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Standard
        Me.txtSihskCdTo.Format = "Aa9#"
        Me.txtSihskCdTo.HighlightText = True
        Me.txtSihskCdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSihskCdTo.Location = New System.Drawing.Point(427, 70)
        Me.txtSihskCdTo.MaxLength = 14
        Me.txtSihskCdTo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSihskCdTo.Name = "txtSihskCdTo"
        Me.txtSihskCdTo.orgInvalidCdClear = True
        Me.txtSihskCdTo.orgLabelNm1 = Nothing
        Me.txtSihskCdTo.orgLabelNm2 = Nothing
        Me.txtSihskCdTo.orgLabelRm = Me.lblSihskRmTo
        Me.txtSihskCdTo.orgNeedKeyDownSansyo = True
        Me.txtSihskCdTo.orgNeedValidCheck = True
        Me.txtSihskCdTo.orgNeedZaikoYou = False
        Me.txtSihskCdTo.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtSihskCdTo.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Sihsk
        Me.txtSihskCdTo.Size = New System.Drawing.Size(126, 19)
        Me.txtSihskCdTo.TabIndex = 3
        Me.txtSihskCdTo.Text = "12345678901234"
        '
        'txtSihskCdFr
        '
        Me.txtSihskCdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.txtSihskCdFr.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Enable
        Me.txtSihskCdFr.AllowSpace = GrapeCity.Win.Editors.AllowSpace.[False]
        Me.txtSihskCdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSihskCdFr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Right
        Me.txtSihskCdFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Standard
        Me.txtSihskCdFr.Format = "Aa9#"
        Me.txtSihskCdFr.HighlightText = True
        Me.txtSihskCdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSihskCdFr.Location = New System.Drawing.Point(114, 70)
        Me.txtSihskCdFr.MaxLength = 14
        Me.txtSihskCdFr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSihskCdFr.Name = "txtSihskCdFr"
        Me.txtSihskCdFr.orgInvalidCdClear = True
        Me.txtSihskCdFr.orgLabelNm1 = Nothing
        Me.txtSihskCdFr.orgLabelNm2 = Nothing
        Me.txtSihskCdFr.orgLabelRm = Me.lblSihskRmFr
        Me.txtSihskCdFr.orgNeedKeyDownSansyo = True
        Me.txtSihskCdFr.orgNeedValidCheck = True
        Me.txtSihskCdFr.orgNeedZaikoYou = False
        Me.txtSihskCdFr.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtSihskCdFr.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Sihsk
        Me.txtSihskCdFr.Size = New System.Drawing.Size(126, 19)
        Me.txtSihskCdFr.TabIndex = 2
        Me.txtSihskCdFr.Text = "12345678901234"
        '
        'btnSyosai
        '
        Me.btnSyosai.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSyosai.ForeColor = System.Drawing.Color.White
        Me.btnSyosai.Location = New System.Drawing.Point(677, 111)
        Me.btnSyosai.Name = "btnSyosai"
        Me.btnSyosai.Size = New System.Drawing.Size(100, 27)
        Me.btnSyosai.TabIndex = 7
        Me.btnSyosai.Text = "詳細設定(&S)"
        Me.btnSyosai.UseVisualStyleBackColor = False
        '
        'btnSearch
        '
        Me.btnSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSearch.ForeColor = System.Drawing.Color.White
        Me.btnSearch.Location = New System.Drawing.Point(571, 111)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(100, 27)
        Me.btnSearch.TabIndex = 6
        Me.btnSearch.Text = "集計(F1)"
        Me.btnSearch.UseVisualStyleBackColor = False
        '
        'chkPreview
        '
        Me.chkPreview.AutoSize = True
        Me.chkPreview.Location = New System.Drawing.Point(40, 117)
        Me.chkPreview.Name = "chkPreview"
        Me.chkPreview.Size = New System.Drawing.Size(152, 17)
        Me.chkPreview.TabIndex = 5
        Me.chkPreview.Text = "印刷プレビューあり"
        Me.chkPreview.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(400, 73)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(21, 13)
        Me.Label7.TabIndex = 8
        Me.Label7.Text = "～"
        '
        'cboTyohyo
        '
        Me.cboTyohyo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.cboTyohyo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboTyohyo.DropDown.AllowResize = False
        Me.cboTyohyo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTyohyo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Standard
        Me.cboTyohyo.ImeMode = System.Windows.Forms.ImeMode.Off
        SubItem17.Value = "支払先コード順"
        ListItem17.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem17})
        SubItem18.Value = "主担当者別支払先コード順"
        ListItem18.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem18})
        SubItem19.Value = "支払先カナ順"
        ListItem19.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem19})
        SubItem20.Value = "主担当者別支払先カナ順"
        ListItem20.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem20})
        Me.cboTyohyo.Items.AddRange(New GrapeCity.Win.Editors.ListItem() {ListItem17, ListItem18, ListItem19, ListItem20})
        Me.cboTyohyo.ListHeaderPane.Visible = False
        Me.cboTyohyo.Location = New System.Drawing.Point(114, 25)
        Me.cboTyohyo.Name = "cboTyohyo"
        Me.cboTyohyo.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboTyohyo.Size = New System.Drawing.Size(229, 19)
        Me.cboTyohyo.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(37, 70)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(77, 19)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "支払先"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(37, 47)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 19)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "支払予定月"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(37, 25)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(77, 19)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "帳票種別"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        Me.spdMain.AccessibleDescription = "spdMain, Sheet1, Row 0, Column 0, XXXXQXXXXQXXX"
        Me.spdMain.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.spdMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spdMain.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spdMain.Location = New System.Drawing.Point(0, 149)
        Me.spdMain.Name = "spdMain"
        Me.spdMain.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spdMain.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spdMain_Sheet1})
        Me.spdMain.Size = New System.Drawing.Size(788, 337)
        Me.spdMain.TabIndex = 0
        Me.spdMain.SetViewportLeftColumn(0, 0, 2)
        Me.spdMain.SetActiveViewport(0, 0, -1)
        '
        'spdMain_Sheet1
        '
        Me.spdMain_Sheet1.Reset()
        Me.spdMain_Sheet1.SheetName = "Sheet1"
        Me.spdMain_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spdMain_Sheet1.ColumnCount = 12
        Me.spdMain_Sheet1.ColumnHeader.RowCount = 2
        Me.spdMain_Sheet1.RowCount = 1
        Me.spdMain_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.[Empty], System.Drawing.Color.[Empty], False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spdMain_Sheet1.Cells.Get(0, 0).Value = "XXXXQXXXXQXXX"
        Me.spdMain_Sheet1.Cells.Get(0, 1).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spdMain_Sheet1.Cells.Get(0, 2).ParseFormatString = "n"
        Me.spdMain_Sheet1.Cells.Get(0, 2).Value = 99999999999
        Me.spdMain_Sheet1.Cells.Get(0, 3).ParseFormatString = "n"
        Me.spdMain_Sheet1.Cells.Get(0, 3).Value = 99999999999
        Me.spdMain_Sheet1.Cells.Get(0, 4).ParseFormatString = "P"
        Me.spdMain_Sheet1.Cells.Get(0, 4).Value = 9.99
        Me.spdMain_Sheet1.Cells.Get(0, 5).ParseFormatString = "n"
        Me.spdMain_Sheet1.Cells.Get(0, 5).Value = 99999999999
        Me.spdMain_Sheet1.Cells.Get(0, 6).ParseFormatString = "n"
        Me.spdMain_Sheet1.Cells.Get(0, 6).Value = 99999999999
        Me.spdMain_Sheet1.Cells.Get(0, 7).ParseFormatString = "n"
        Me.spdMain_Sheet1.Cells.Get(0, 7).Value = 99999999999
        Me.spdMain_Sheet1.Cells.Get(0, 8).ParseFormatString = "n"
        Me.spdMain_Sheet1.Cells.Get(0, 8).Value = 99999999999
        Me.spdMain_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 0).RowSpan = 2
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "支払先コード"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 1).RowSpan = 2
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "支払先略名"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 2).ColumnSpan = 3
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "X月支払実績"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 5).ColumnSpan = 4
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "滞留額"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 9).ColumnSpan = 3
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 9).Value = "支払予定"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 0).Value = "支払先コード"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 2).Value = "要支払額"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Bottom
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 3).Value = "支払額"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Bottom
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 4).Value = "支払率"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Bottom
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 5).Value = "X月以前"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Bottom
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 6).Value = "X月分"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Bottom
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 7).Value = "X月分"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Bottom
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 8).Value = "合計"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 8).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Bottom
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 9).Value = "X月以前"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 9).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Bottom
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 10).Value = "当月予定"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 10).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Bottom
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 11).Value = "翌月以降"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 11).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Bottom
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 11).VisualStyles = FarPoint.Win.VisualStyles.[Off]
        Me.spdMain_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[Off]
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[Off]
        Me.spdMain_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[Off]
        Me.spdMain_Sheet1.ColumnHeader.Rows.Get(0).Height = 21.0!
        Me.spdMain_Sheet1.Columns.Get(0).Label = "支払先コード"
        Me.spdMain_Sheet1.Columns.Get(0).Width = 105.0!
        Me.spdMain_Sheet1.Columns.Get(1).Width = 155.0!
        Me.spdMain_Sheet1.Columns.Get(2).Label = "要支払額"
        Me.spdMain_Sheet1.Columns.Get(2).Width = 105.0!
        Me.spdMain_Sheet1.Columns.Get(3).Label = "支払額"
        Me.spdMain_Sheet1.Columns.Get(3).Width = 105.0!
        Me.spdMain_Sheet1.Columns.Get(5).Label = "X月以前"
        Me.spdMain_Sheet1.Columns.Get(5).Width = 105.0!
        Me.spdMain_Sheet1.Columns.Get(6).Label = "X月分"
        Me.spdMain_Sheet1.Columns.Get(6).Width = 105.0!
        Me.spdMain_Sheet1.Columns.Get(7).Label = "X月分"
        Me.spdMain_Sheet1.Columns.Get(7).Width = 105.0!
        Me.spdMain_Sheet1.Columns.Get(8).Label = "合計"
        Me.spdMain_Sheet1.Columns.Get(8).Width = 105.0!
        Me.spdMain_Sheet1.Columns.Get(9).Label = "X月以前"
        Me.spdMain_Sheet1.Columns.Get(9).Locked = False
        Me.spdMain_Sheet1.Columns.Get(9).Width = 105.0!
        Me.spdMain_Sheet1.Columns.Get(10).Label = "当月予定"
        Me.spdMain_Sheet1.Columns.Get(10).Width = 105.0!
        Me.spdMain_Sheet1.Columns.Get(11).Label = "翌月以降"
        Me.spdMain_Sheet1.Columns.Get(11).Width = 105.0!
        Me.spdMain_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spdMain_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.[Empty]
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.[Empty]
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.FilterBarHeaderStyle.BackColor = System.Drawing.Color.[Empty]
        Me.spdMain_Sheet1.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.[Empty]
        Me.spdMain_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spdMain_Sheet1.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.FrozenColumnCount = 2
        Me.spdMain_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.spdMain_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[Off]
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[Off]
        Me.spdMain_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[Off]
        Me.spdMain_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.[Off]
        Me.spdMain_Sheet1.VisualStyles = FarPoint.Win.VisualStyles.[Off]
        Me.spdMain_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'XlsxReport1
        '
        Me.XlsxReport1.TemporaryPath = Nothing
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(37, 92)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(125, 19)
        Me.Label6.TabIndex = 20
        Me.Label6.Text = "支払先の事業所"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboJigyou
        '
        Me.cboJigyou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.cboJigyou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboJigyou.DropDown.AllowResize = False
        Me.cboJigyou.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJigyou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Standard
        Me.cboJigyou.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboJigyou.ListHeaderPane.Visible = False
        Me.cboJigyou.Location = New System.Drawing.Point(163, 92)
        Me.cboJigyou.Name = "cboJigyou"
        Me.cboJigyou.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboJigyou.Size = New System.Drawing.Size(126, 19)
        Me.cboJigyou.TabIndex = 4
        '
        'FRM_LS21_001
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(792, 566)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FRM_LS21_001"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.txtYoteituki, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSihskCdTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSihskCdFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTyohyo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdMain_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboJigyou, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cboTyohyo As Ctl_GcColorCombo
    Friend WithEvents spdMain As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spdMain_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents btnSyosai As System.Windows.Forms.Button
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents chkPreview As Ctl_ColorCheck
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblSihskRmFr As System.Windows.Forms.Label
    Friend WithEvents txtSihskCdFr As Ctl_GcCdBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblSihskRmTo As System.Windows.Forms.Label
    Friend WithEvents txtSihskCdTo As Ctl_GcCdBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblKikan As System.Windows.Forms.Label
    Friend WithEvents XlsxReport1 As AdvanceSoftware.VBReport.CellReport
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents GcDateValidator1 As GrapeCity.Win.Editors.GcDateTimeValidator
    Friend WithEvents txtYoteituki As Ctl_GcColorDate_NoFormat
    Friend WithEvents DropDownButton1 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents Label6 As Label
    Friend WithEvents cboJigyou As Ctl_GcColorCombo
End Class
