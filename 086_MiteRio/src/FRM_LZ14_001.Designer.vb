<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_LZ14_001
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
        Dim TipAppearance1 As FarPoint.Win.Spread.TipAppearance = New FarPoint.Win.Spread.TipAppearance()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txtLotNo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label39 = New System.Windows.Forms.Label()
        Me.lblTikuTitle = New System.Windows.Forms.Label()
        Me.lblSoukoNm = New System.Windows.Forms.Label()
        Me.txtSoukoCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblHinRm = New System.Windows.Forms.Label()
        Me.txtHinCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtKikanTo = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.txtKikanFr = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.btnSyosai = New System.Windows.Forms.Button()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.chkPreview = New MiteRio.Ctl_ColorCheck()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.spdMain = New FarPoint.Win.Spread.FpSpread()
        Me.spdMain_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.XlsxReport1 = New AdvanceSoftware.VBReport.CellReport(Me.components)
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.txtLotNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSoukoCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKikanTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKikanFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMain_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'pnlTitle
        '
        Me.pnlTitle.Margin = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.pnlTitle.Size = New System.Drawing.Size(905, 43)
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.lblFrmTitle.Size = New System.Drawing.Size(465, 43)
        Me.lblFrmTitle.Text = "商品ロット別台帳"
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.spdMain)
        Me.pnl1.Controls.Add(Me.Panel1)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 43)
        Me.pnl1.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.pnl1.Size = New System.Drawing.Size(905, 596)
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.txtLotNo)
        Me.Panel1.Controls.Add(Me.Label39)
        Me.Panel1.Controls.Add(Me.lblTikuTitle)
        Me.Panel1.Controls.Add(Me.lblSoukoNm)
        Me.Panel1.Controls.Add(Me.txtSoukoCd)
        Me.Panel1.Controls.Add(Me.lblHinRm)
        Me.Panel1.Controls.Add(Me.txtHinCd)
        Me.Panel1.Controls.Add(Me.txtKikanTo)
        Me.Panel1.Controls.Add(Me.txtKikanFr)
        Me.Panel1.Controls.Add(Me.btnSyosai)
        Me.Panel1.Controls.Add(Me.btnSearch)
        Me.Panel1.Controls.Add(Me.chkPreview)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(901, 148)
        Me.Panel1.TabIndex = 0
        '
        'txtLotNo
        '
        Me.txtLotNo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtLotNo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
        Me.txtLotNo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Disallow
        Me.txtLotNo.BackColor = System.Drawing.Color.White
        Me.txtLotNo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtLotNo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Format
        Me.txtLotNo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtLotNo.ForeColor = System.Drawing.Color.Black
        Me.txtLotNo.Format = "H"
        Me.txtLotNo.HighlightText = True
        Me.txtLotNo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtLotNo.Location = New System.Drawing.Point(535, 55)
        Me.txtLotNo.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtLotNo.MaxLength = 12
        Me.txtLotNo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtLotNo.Name = "txtLotNo"
        Me.txtLotNo.Size = New System.Drawing.Size(113, 23)
        Me.txtLotNo.TabIndex = 5
        Me.txtLotNo.Text = "123456789012"
        '
        'Label39
        '
        Me.Label39.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label39.Location = New System.Drawing.Point(447, 55)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(88, 23)
        Me.Label39.TabIndex = 35
        Me.Label39.Text = "LotNo"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTikuTitle
        '
        Me.lblTikuTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTikuTitle.Location = New System.Drawing.Point(447, 25)
        Me.lblTikuTitle.Name = "lblTikuTitle"
        Me.lblTikuTitle.Size = New System.Drawing.Size(88, 23)
        Me.lblTikuTitle.TabIndex = 32
        Me.lblTikuTitle.Text = "倉庫"
        Me.lblTikuTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSoukoNm
        '
        Me.lblSoukoNm.AutoSize = True
        Me.lblSoukoNm.Location = New System.Drawing.Point(600, 28)
        Me.lblSoukoNm.Name = "lblSoukoNm"
        Me.lblSoukoNm.Size = New System.Drawing.Size(80, 17)
        Me.lblSoukoNm.TabIndex = 33
        Me.lblSoukoNm.Text = "倉庫略名"
        '
        'txtSoukoCd
        '
        Me.txtSoukoCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtSoukoCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
        Me.txtSoukoCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Disallow
        Me.txtSoukoCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSoukoCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Format
        Me.txtSoukoCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtSoukoCd.Format = "Aa9#"
        Me.txtSoukoCd.HighlightText = True
        Me.txtSoukoCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSoukoCd.Location = New System.Drawing.Point(535, 25)
        Me.txtSoukoCd.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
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
        Me.txtSoukoCd.Size = New System.Drawing.Size(63, 23)
        Me.txtSoukoCd.TabIndex = 2
        Me.txtSoukoCd.Text = "1234"
        '
        'lblHinRm
        '
        Me.lblHinRm.AutoSize = True
        Me.lblHinRm.Location = New System.Drawing.Point(272, 59)
        Me.lblHinRm.Name = "lblHinRm"
        Me.lblHinRm.Size = New System.Drawing.Size(170, 17)
        Me.lblHinRm.TabIndex = 18
        Me.lblHinRm.Text = "商品略名ＫＫＫＫＱ"
        '
        'txtHinCd
        '
        Me.txtHinCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtHinCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
        Me.txtHinCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Disallow
        Me.txtHinCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Format
        Me.txtHinCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHinCd.Format = "Aa9#"
        Me.txtHinCd.HighlightText = True
        Me.txtHinCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinCd.Location = New System.Drawing.Point(120, 55)
        Me.txtHinCd.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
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
        Me.txtHinCd.Size = New System.Drawing.Size(144, 23)
        Me.txtHinCd.TabIndex = 3
        Me.txtHinCd.Text = "12345678901234"
        '
        'txtKikanTo
        '
        Me.txtKikanTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtKikanTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKikanTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtKikanTo.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtKikanTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKikanTo.Location = New System.Drawing.Point(269, 28)
        Me.txtKikanTo.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtKikanTo.Name = "txtKikanTo"
        Me.txtKikanTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.ShowAndSelect
        Me.txtKikanTo.orgMaxValue = "9999/12/31"
        Me.txtKikanTo.orgMinValue = "0001/01/01"
        Me.txtKikanTo.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtKikanTo.Size = New System.Drawing.Size(113, 23)
        Me.txtKikanTo.TabIndex = 1
        Me.txtKikanTo.Value = New Date(2010, 7, 1, 19, 25, 48, 0)
        '
        'txtKikanFr
        '
        Me.txtKikanFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtKikanFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKikanFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtKikanFr.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtKikanFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKikanFr.Location = New System.Drawing.Point(120, 28)
        Me.txtKikanFr.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtKikanFr.Name = "txtKikanFr"
        Me.txtKikanFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.ShowAndSelect
        Me.txtKikanFr.orgMaxValue = "9999/12/31"
        Me.txtKikanFr.orgMinValue = "0001/01/01"
        Me.txtKikanFr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtKikanFr.Size = New System.Drawing.Size(113, 23)
        Me.txtKikanFr.TabIndex = 0
        Me.txtKikanFr.Value = New Date(2010, 7, 1, 19, 25, 49, 0)
        '
        'btnSyosai
        '
        Me.btnSyosai.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSyosai.ForeColor = System.Drawing.Color.White
        Me.btnSyosai.Location = New System.Drawing.Point(774, 106)
        Me.btnSyosai.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnSyosai.Name = "btnSyosai"
        Me.btnSyosai.Size = New System.Drawing.Size(114, 33)
        Me.btnSyosai.TabIndex = 8
        Me.btnSyosai.Text = "詳細設定(&S)"
        Me.btnSyosai.UseVisualStyleBackColor = False
        '
        'btnSearch
        '
        Me.btnSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSearch.ForeColor = System.Drawing.Color.White
        Me.btnSearch.Location = New System.Drawing.Point(653, 106)
        Me.btnSearch.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(114, 33)
        Me.btnSearch.TabIndex = 7
        Me.btnSearch.Text = "集計(F1)"
        Me.btnSearch.UseVisualStyleBackColor = False
        '
        'chkPreview
        '
        Me.chkPreview.AutoSize = True
        Me.chkPreview.Location = New System.Drawing.Point(35, 113)
        Me.chkPreview.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkPreview.Name = "chkPreview"
        Me.chkPreview.Size = New System.Drawing.Size(192, 21)
        Me.chkPreview.TabIndex = 6
        Me.chkPreview.Text = "印刷プレビューあり"
        Me.chkPreview.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(240, 32)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(26, 17)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "～"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(32, 55)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(88, 23)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "商品"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(32, 28)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(88, 23)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "期間"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(14, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 17)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "出力条件"
        '
        'spdMain
        '
        Me.spdMain.AccessibleDescription = "spdMain, Sheet1, Row 0, Column 0"
        Me.spdMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spdMain.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spdMain.Location = New System.Drawing.Point(0, 148)
        Me.spdMain.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.spdMain.Name = "spdMain"
        Me.spdMain.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spdMain.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spdMain_Sheet1})
        Me.spdMain.Size = New System.Drawing.Size(901, 444)
        Me.spdMain.TabIndex = 0
        TipAppearance1.BackColor = System.Drawing.SystemColors.Info
        TipAppearance1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.6!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        TipAppearance1.ForeColor = System.Drawing.SystemColors.InfoText
        Me.spdMain.TextTipAppearance = TipAppearance1
        Me.spdMain.SetViewportLeftColumn(0, 0, 5)
        Me.spdMain.SetActiveViewport(0, 0, -1)
        '
        'spdMain_Sheet1
        '
        Me.spdMain_Sheet1.Reset()
        Me.spdMain_Sheet1.SheetName = "Sheet1"
        Me.spdMain_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spdMain_Sheet1.ColumnCount = 16
        Me.spdMain_Sheet1.ColumnHeader.RowCount = 5
        Me.spdMain_Sheet1.RowCount = 3
        Me.spdMain_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKHyoSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.White, FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spdMain_Sheet1.Cells.Get(0, 1).Value = "123456789X12"
        Me.spdMain_Sheet1.Cells.Get(0, 2).Value = "仕入数量"
        Me.spdMain_Sheet1.Cells.Get(0, 3).Value = 123456789
        Me.spdMain_Sheet1.Cells.Get(1, 6).Value = "Ｋ"
        Me.spdMain_Sheet1.Cells.Get(2, 0).Value = "9999/99/99"
        Me.spdMain_Sheet1.Cells.Get(2, 1).Value = "99999999X"
        Me.spdMain_Sheet1.Cells.Get(2, 2).Value = "ＫＫＫ"
        Me.spdMain_Sheet1.Cells.Get(2, 3).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spdMain_Sheet1.Cells.Get(2, 4).Value = CType(99999999999, Long)
        Me.spdMain_Sheet1.Cells.Get(2, 5).Value = CType(99999999999, Long)
        Me.spdMain_Sheet1.Cells.Get(2, 6).Value = "Ｋ"
        Me.spdMain_Sheet1.Cells.Get(2, 7).Value = CType(99999999999, Long)
        Me.spdMain_Sheet1.Cells.Get(2, 8).Value = 99999999999.0R
        Me.spdMain_Sheet1.Cells.Get(2, 9).Value = CType(99999999999, Long)
        Me.spdMain_Sheet1.Cells.Get(2, 10).Value = CType(99999999999, Long)
        Me.spdMain_Sheet1.Cells.Get(2, 11).Value = CType(99999999999, Long)
        Me.spdMain_Sheet1.Cells.Get(2, 12).Value = CType(99999999999, Long)
        Me.spdMain_Sheet1.Cells.Get(2, 13).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spdMain_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.Locked = False
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 0).BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "倉庫"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 1).BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "商品ｺｰﾄﾞ"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 2).BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 2).ColumnSpan = 3
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "品名"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 3).BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "単価"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 5).BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 6).BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 7).BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 8).BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 8).Value = "　"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 9).BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 9).Value = "　"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 10).BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 10).Value = "　"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 11).BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 11).Value = "　"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 12).BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 12).Value = "　"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 13).BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 13).Value = "　"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 14).Value = "DATA_TYPE"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 15).Value = "DATA_NO"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 0).BackColor = System.Drawing.Color.White
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 0).Value = "　"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 1).BackColor = System.Drawing.Color.White
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 1).Value = "仕入先ｺｰﾄﾞ"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 2).BackColor = System.Drawing.Color.White
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 2).ColumnSpan = 3
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 2).Value = "仕入先名"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 5).BackColor = System.Drawing.Color.White
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 6).BackColor = System.Drawing.Color.White
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 7).BackColor = System.Drawing.Color.White
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 8).BackColor = System.Drawing.Color.White
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 9).BackColor = System.Drawing.Color.White
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 10).BackColor = System.Drawing.Color.White
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 11).BackColor = System.Drawing.Color.White
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 12).BackColor = System.Drawing.Color.White
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 13).BackColor = System.Drawing.Color.White
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(2, 0).BackColor = System.Drawing.Color.Gray
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(2, 0).ColumnSpan = 14
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(2, 0).Value = "　"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(3, 0).Value = "LotNo"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(3, 1).Value = "Lot連番"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(3, 2).ColumnSpan = 3
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(3, 2).Value = "仕入先名"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(3, 5).Value = "仕入先ｺｰﾄﾞ"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(3, 6).Value = "原"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(3, 7).Value = "仕入単価"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(3, 8).Value = "仕入日"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(3, 11).Value = "仕入数量"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(3, 12).Value = "仕入重量"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(3, 13).Value = "賞味期限"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(4, 0).Value = "日付"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(4, 1).Value = "伝票No"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(4, 2).Value = "伝区"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(4, 3).Value = "入出庫先"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(4, 4).Value = "単価"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(4, 5).Value = "金額"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(4, 6).Value = "単"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(4, 7).Value = "入庫数量"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(4, 8).Value = "入庫重量"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(4, 9).Value = "出庫数量"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(4, 10).Value = "出庫重量"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(4, 11).Value = "残高数量"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(4, 12).Value = "残高重量"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(4, 13).Value = "備考"
        Me.spdMain_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.ColumnHeader.Rows.Get(0).Height = 19.0!
        Me.spdMain_Sheet1.ColumnHeader.Rows.Get(2).Height = 8.0!
        Me.spdMain_Sheet1.Columns.Get(0).Label = "日付"
        Me.spdMain_Sheet1.Columns.Get(0).Locked = True
        Me.spdMain_Sheet1.Columns.Get(0).Width = 90.0!
        Me.spdMain_Sheet1.Columns.Get(1).Label = "伝票No"
        Me.spdMain_Sheet1.Columns.Get(1).Locked = True
        Me.spdMain_Sheet1.Columns.Get(1).Width = 89.0!
        Me.spdMain_Sheet1.Columns.Get(2).Label = "伝区"
        Me.spdMain_Sheet1.Columns.Get(2).Locked = True
        Me.spdMain_Sheet1.Columns.Get(2).Width = 65.0!
        Me.spdMain_Sheet1.Columns.Get(3).Label = "入出庫先"
        Me.spdMain_Sheet1.Columns.Get(3).Locked = True
        Me.spdMain_Sheet1.Columns.Get(3).Width = 161.0!
        Me.spdMain_Sheet1.Columns.Get(4).Label = "単価"
        Me.spdMain_Sheet1.Columns.Get(4).Locked = True
        Me.spdMain_Sheet1.Columns.Get(4).Width = 100.0!
        Me.spdMain_Sheet1.Columns.Get(5).Label = "金額"
        Me.spdMain_Sheet1.Columns.Get(5).Locked = True
        Me.spdMain_Sheet1.Columns.Get(5).Width = 100.0!
        Me.spdMain_Sheet1.Columns.Get(6).Label = "単"
        Me.spdMain_Sheet1.Columns.Get(6).Locked = True
        Me.spdMain_Sheet1.Columns.Get(6).Width = 50.0!
        Me.spdMain_Sheet1.Columns.Get(7).Label = "入庫数量"
        Me.spdMain_Sheet1.Columns.Get(7).Locked = True
        Me.spdMain_Sheet1.Columns.Get(7).Width = 90.0!
        Me.spdMain_Sheet1.Columns.Get(8).Label = "入庫重量"
        Me.spdMain_Sheet1.Columns.Get(8).Locked = True
        Me.spdMain_Sheet1.Columns.Get(8).Width = 90.0!
        Me.spdMain_Sheet1.Columns.Get(9).Label = "出庫数量"
        Me.spdMain_Sheet1.Columns.Get(9).Locked = True
        Me.spdMain_Sheet1.Columns.Get(9).Width = 107.0!
        Me.spdMain_Sheet1.Columns.Get(10).Label = "出庫重量"
        Me.spdMain_Sheet1.Columns.Get(10).Locked = True
        Me.spdMain_Sheet1.Columns.Get(10).Width = 107.0!
        Me.spdMain_Sheet1.Columns.Get(11).Label = "残高数量"
        Me.spdMain_Sheet1.Columns.Get(11).Locked = True
        Me.spdMain_Sheet1.Columns.Get(11).Width = 107.0!
        Me.spdMain_Sheet1.Columns.Get(12).Label = "残高重量"
        Me.spdMain_Sheet1.Columns.Get(12).Locked = True
        Me.spdMain_Sheet1.Columns.Get(12).Width = 107.0!
        Me.spdMain_Sheet1.Columns.Get(13).Label = "備考"
        Me.spdMain_Sheet1.Columns.Get(13).Width = 155.0!
        Me.spdMain_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spdMain_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.FilterBarHeaderStyle.Locked = False
        Me.spdMain_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spdMain_Sheet1.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.FrozenColumnCount = 5
        Me.spdMain_Sheet1.Protect = True
        Me.spdMain_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.spdMain_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.Rows.Default.Height = 19.0!
        Me.spdMain_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.SheetCornerStyle.Locked = False
        Me.spdMain_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'XlsxReport1
        '
        Me.XlsxReport1.TemporaryPath = Nothing
        '
        'FRM_LZ14_001
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.ClientSize = New System.Drawing.Size(905, 697)
        Me.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.Name = "FRM_LZ14_001"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.txtLotNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSoukoCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKikanTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKikanFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdMain_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label1 As Label
    Friend WithEvents spdMain As FarPoint.Win.Spread.FpSpread
    Friend WithEvents btnSyosai As Button
    Friend WithEvents btnSearch As Button
    Friend WithEvents chkPreview As Ctl_ColorCheck
    Friend WithEvents Label2 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents lblHinRm As Label
    Friend WithEvents txtHinCd As Ctl_GcCdBox
    Friend WithEvents txtKikanFr As Ctl_GcColorDate
    Friend WithEvents Label3 As Label
    Friend WithEvents txtKikanTo As Ctl_GcColorDate
    Friend WithEvents spdMain_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents lblTikuTitle As Label
    Friend WithEvents lblSoukoNm As Label
    Friend WithEvents txtSoukoCd As Ctl_GcCdBox
    Friend WithEvents XlsxReport1 As AdvanceSoftware.VBReport.CellReport
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents txtLotNo As Ctl_GcColorText
    Friend WithEvents Label39 As Label
End Class
