<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_LS11_001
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim TextCellType1 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim CurrencyCellType3 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Dim CurrencyCellType4 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Dim CurrencyCellType5 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Dim CurrencyCellType6 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Dim CurrencyCellType7 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Dim CurrencyCellType8 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Dim CurrencyCellType9 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblJigyo = New System.Windows.Forms.Label()
        Me.cboJigyou = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.lblSimeDate = New System.Windows.Forms.Label()
        Me.txtSimeDate = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.chkOnlyPreSimeSirsk = New MiteRio.Ctl_ColorCheck()
        Me.lblSihsk = New System.Windows.Forms.Label()
        Me.txtSihskCdFr = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblSihskRmFr = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtSihskCdTo = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblSihskRmTo = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboTyohyo = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.chkPreview = New MiteRio.Ctl_ColorCheck()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.btnSyosai = New System.Windows.Forms.Button()
        Me.XlsxReport1 = New AdvanceSoftware.VBReport.CellReport(Me.components)
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.spdBody = New FarPoint.Win.Spread.FpSpread()
        Me.spdBody_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.cboJigyou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSimeDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSihskCdFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSihskCdTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTyohyo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdBody, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdBody_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        Me.btnF5.Text = ""
        Me.btnF6.Text = "支払明細"
        Me.btnF7.Text = ""
        Me.btnF8.Text = ""
        Me.btnF9.Text = ""
        Me.btnF10.Text = "印刷"
        Me.btnF11.Text = "エクセル"
        Me.lblFrmTitle.Text = "支払一覧表"
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.spdBody)
        Me.pnl1.Controls.Add(Me.Panel1)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(792, 490)
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.lblJigyo)
        Me.Panel1.Controls.Add(Me.cboJigyou)
        Me.Panel1.Controls.Add(Me.lblSimeDate)
        Me.Panel1.Controls.Add(Me.txtSimeDate)
        Me.Panel1.Controls.Add(Me.chkOnlyPreSimeSirsk)
        Me.Panel1.Controls.Add(Me.lblSihsk)
        Me.Panel1.Controls.Add(Me.txtSihskCdFr)
        Me.Panel1.Controls.Add(Me.lblSihskRmFr)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.txtSihskCdTo)
        Me.Panel1.Controls.Add(Me.lblSihskRmTo)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.cboTyohyo)
        Me.Panel1.Controls.Add(Me.chkPreview)
        Me.Panel1.Controls.Add(Me.btnSearch)
        Me.Panel1.Controls.Add(Me.btnSyosai)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(788, 146)
        Me.Panel1.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "出力条件"
        '
        'lblJigyo
        '
        Me.lblJigyo.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblJigyo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblJigyo.Location = New System.Drawing.Point(24, 23)
        Me.lblJigyo.Name = "lblJigyo"
        Me.lblJigyo.Size = New System.Drawing.Size(93, 19)
        Me.lblJigyo.Text = "支払先事業所"
        '
        'cboJigyou
        '
        Me.cboJigyou.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJigyou.ListHeaderPane.Visible = False
        Me.cboJigyou.Location = New System.Drawing.Point(117, 23)
        Me.cboJigyou.Name = "cboJigyou"
        Me.cboJigyou.Size = New System.Drawing.Size(136, 19)
        Me.cboJigyou.TabIndex = 0
        '
        'lblSimeDate
        '
        Me.lblSimeDate.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblSimeDate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblSimeDate.Location = New System.Drawing.Point(24, 45)
        Me.lblSimeDate.Name = "lblSimeDate"
        Me.lblSimeDate.Size = New System.Drawing.Size(93, 19)
        Me.lblSimeDate.Text = "締切日"
        '
        'txtSimeDate
        '
        Me.txtSimeDate.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSimeDate.Location = New System.Drawing.Point(117, 45)
        Me.txtSimeDate.Name = "txtSimeDate"
        Me.txtSimeDate.orgMaxValue = "9999/12/31"
        Me.txtSimeDate.orgMinValue = "0001/01/01"
        Me.txtSimeDate.Size = New System.Drawing.Size(105, 19)
        Me.txtSimeDate.TabIndex = 2
        '
        'chkOnlyPreSimeSirsk
        '
        Me.chkOnlyPreSimeSirsk.Location = New System.Drawing.Point(235, 47)
        Me.chkOnlyPreSimeSirsk.Name = "chkOnlyPreSimeSirsk"
        Me.chkOnlyPreSimeSirsk.Size = New System.Drawing.Size(180, 19)
        Me.chkOnlyPreSimeSirsk.TabIndex = 3
        Me.chkOnlyPreSimeSirsk.Text = "前回締切した仕入先のみ"
        Me.chkOnlyPreSimeSirsk.Visible = False
        '
        'lblSihsk
        '
        Me.lblSihsk.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblSihsk.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblSihsk.Location = New System.Drawing.Point(24, 67)
        Me.lblSihsk.Name = "lblSihsk"
        Me.lblSihsk.Size = New System.Drawing.Size(93, 19)
        Me.lblSihsk.Text = "支払先"
        '
        'txtSihskCdFr
        '
        Me.txtSihskCdFr.Format = "Aa9#"
        Me.txtSihskCdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSihskCdFr.Location = New System.Drawing.Point(117, 67)
        Me.txtSihskCdFr.MaxLength = 14
        Me.txtSihskCdFr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSihskCdFr.Name = "txtSihskCdFr"
        Me.txtSihskCdFr.orgInvalidCdClear = False
        Me.txtSihskCdFr.orgLabelRm = Me.lblSihskRmFr
        Me.txtSihskCdFr.orgNeedKeyDownSansyo = True
        Me.txtSihskCdFr.orgNeedValidCheck = True
        Me.txtSihskCdFr.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtSihskCdFr.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Sihsk
        Me.txtSihskCdFr.Size = New System.Drawing.Size(127, 19)
        Me.txtSihskCdFr.TabIndex = 4
        '
        'lblSihskRmFr
        '
        Me.lblSihskRmFr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblSihskRmFr.Location = New System.Drawing.Point(244, 67)
        Me.lblSihskRmFr.Name = "lblSihskRmFr"
        Me.lblSihskRmFr.Size = New System.Drawing.Size(147, 19)
        Me.lblSihskRmFr.Text = ""
        '
        'Label4
        '
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label4.Location = New System.Drawing.Point(391, 67)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(21, 19)
        Me.Label4.Text = "～"
        '
        'txtSihskCdTo
        '
        Me.txtSihskCdTo.Format = "Aa9#"
        Me.txtSihskCdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSihskCdTo.Location = New System.Drawing.Point(412, 67)
        Me.txtSihskCdTo.MaxLength = 14
        Me.txtSihskCdTo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSihskCdTo.Name = "txtSihskCdTo"
        Me.txtSihskCdTo.orgInvalidCdClear = False
        Me.txtSihskCdTo.orgLabelRm = Me.lblSihskRmTo
        Me.txtSihskCdTo.orgNeedKeyDownSansyo = True
        Me.txtSihskCdTo.orgNeedValidCheck = True
        Me.txtSihskCdTo.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtSihskCdTo.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Sihsk
        Me.txtSihskCdTo.Size = New System.Drawing.Size(127, 19)
        Me.txtSihskCdTo.TabIndex = 5
        '
        'lblSihskRmTo
        '
        Me.lblSihskRmTo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblSihskRmTo.Location = New System.Drawing.Point(539, 67)
        Me.lblSihskRmTo.Name = "lblSihskRmTo"
        Me.lblSihskRmTo.Size = New System.Drawing.Size(147, 19)
        Me.lblSihskRmTo.Text = ""
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label2.Location = New System.Drawing.Point(24, 89)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(93, 19)
        Me.Label2.Text = "帳票選択"
        '
        'cboTyohyo
        '
        Me.cboTyohyo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTyohyo.ListHeaderPane.Visible = False
        Me.cboTyohyo.Location = New System.Drawing.Point(117, 89)
        Me.cboTyohyo.Name = "cboTyohyo"
        Me.cboTyohyo.Size = New System.Drawing.Size(288, 19)
        Me.cboTyohyo.TabIndex = 6
        '
        'chkPreview
        '
        Me.chkPreview.AutoSize = True
        Me.chkPreview.Location = New System.Drawing.Point(27, 121)
        Me.chkPreview.Name = "chkPreview"
        Me.chkPreview.TabIndex = 7
        Me.chkPreview.Text = "印刷プレビューあり"
        '
        'btnSearch
        '
        Me.btnSearch.Location = New System.Drawing.Point(571, 114)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(100, 27)
        Me.btnSearch.TabIndex = 8
        Me.btnSearch.Text = "検索(F1)"
        '
        'btnSyosai
        '
        Me.btnSyosai.Location = New System.Drawing.Point(677, 114)
        Me.btnSyosai.Name = "btnSyosai"
        Me.btnSyosai.Size = New System.Drawing.Size(100, 27)
        Me.btnSyosai.TabIndex = 9
        Me.btnSyosai.Text = "詳細設定(&S)"
        '
        'XlsxReport1
        '
        Me.XlsxReport1.TemporaryPath = Nothing
        '
        'spdBody
        '
        Me.spdBody.Location = New System.Drawing.Point(3, 173)
        Me.spdBody.Name = "spdBody"
        Me.spdBody.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spdBody_Sheet1})
        Me.spdBody.Size = New System.Drawing.Size(771, 252)
        Me.spdBody.TabIndex = 2
        '
        'spdBody_Sheet1
        '
        Me.spdBody_Sheet1.Reset()
        Me.spdBody_Sheet1.SheetName = "Sheet1"
        Me.spdBody_Sheet1.ColumnCount = 10
        Me.spdBody_Sheet1.Columns.Get(0).CellType = TextCellType1
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "仕入先ｺｰﾄﾞ"
        Me.spdBody_Sheet1.Columns.Get(0).Label = "仕入先ｺｰﾄﾞ"
        Me.spdBody_Sheet1.Columns.Get(0).Locked = True
        Me.spdBody_Sheet1.Columns.Get(0).Width = 109.0!
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "仕入先名１"
        Me.spdBody_Sheet1.Columns.Get(1).Label = "仕入先名１"
        Me.spdBody_Sheet1.Columns.Get(1).Locked = True
        Me.spdBody_Sheet1.Columns.Get(1).Width = 285.0!
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "仕入先名２"
        Me.spdBody_Sheet1.Columns.Get(2).Label = "仕入先名２"
        Me.spdBody_Sheet1.Columns.Get(2).Locked = True
        Me.spdBody_Sheet1.Columns.Get(2).Width = 140.0!
        CurrencyCellType3.DecimalPlaces = 0
        CurrencyCellType3.Separator = ","
        CurrencyCellType3.ShowCurrencySymbol = False
        CurrencyCellType3.ShowSeparator = True
        Me.spdBody_Sheet1.Columns.Get(3).CellType = CurrencyCellType3
        Me.spdBody_Sheet1.Columns.Get(3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "前回支払残"
        Me.spdBody_Sheet1.Columns.Get(3).Label = "前回支払残"
        Me.spdBody_Sheet1.Columns.Get(3).Locked = True
        Me.spdBody_Sheet1.Columns.Get(3).Width = 109.0!
        CurrencyCellType4.DecimalPlaces = 0
        CurrencyCellType4.Separator = ","
        CurrencyCellType4.ShowCurrencySymbol = False
        CurrencyCellType4.ShowSeparator = True
        Me.spdBody_Sheet1.Columns.Get(4).CellType = CurrencyCellType4
        Me.spdBody_Sheet1.Columns.Get(4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "今回支払額"
        Me.spdBody_Sheet1.Columns.Get(4).Label = "今回支払額"
        Me.spdBody_Sheet1.Columns.Get(4).Locked = True
        Me.spdBody_Sheet1.Columns.Get(4).Width = 109.0!
        CurrencyCellType5.DecimalPlaces = 0
        CurrencyCellType5.Separator = ","
        CurrencyCellType5.ShowCurrencySymbol = False
        CurrencyCellType5.ShowSeparator = True
        Me.spdBody_Sheet1.Columns.Get(5).CellType = CurrencyCellType5
        Me.spdBody_Sheet1.Columns.Get(5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "繰越金額"
        Me.spdBody_Sheet1.Columns.Get(5).Label = "繰越金額"
        Me.spdBody_Sheet1.Columns.Get(5).Locked = True
        Me.spdBody_Sheet1.Columns.Get(5).Width = 109.0!
        CurrencyCellType6.DecimalPlaces = 0
        CurrencyCellType6.Separator = ","
        CurrencyCellType6.ShowCurrencySymbol = False
        CurrencyCellType6.ShowSeparator = True
        Me.spdBody_Sheet1.Columns.Get(6).CellType = CurrencyCellType6
        Me.spdBody_Sheet1.Columns.Get(6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "仕入額(税抜)"
        Me.spdBody_Sheet1.Columns.Get(6).Label = "仕入額(税抜)"
        Me.spdBody_Sheet1.Columns.Get(6).Locked = True
        Me.spdBody_Sheet1.Columns.Get(6).Width = 109.0!
        CurrencyCellType7.DecimalPlaces = 0
        CurrencyCellType7.Separator = ","
        CurrencyCellType7.ShowCurrencySymbol = False
        CurrencyCellType7.ShowSeparator = True
        Me.spdBody_Sheet1.Columns.Get(7).CellType = CurrencyCellType7
        Me.spdBody_Sheet1.Columns.Get(7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "消費税額"
        Me.spdBody_Sheet1.Columns.Get(7).Label = "消費税額"
        Me.spdBody_Sheet1.Columns.Get(7).Locked = True
        Me.spdBody_Sheet1.Columns.Get(7).Width = 92.0!
        CurrencyCellType8.DecimalPlaces = 0
        CurrencyCellType8.Separator = ","
        CurrencyCellType8.ShowCurrencySymbol = False
        CurrencyCellType8.ShowSeparator = True
        Me.spdBody_Sheet1.Columns.Get(8).CellType = CurrencyCellType8
        Me.spdBody_Sheet1.Columns.Get(8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 8).Value = "今回仕入額"
        Me.spdBody_Sheet1.Columns.Get(8).Label = "今回仕入額"
        Me.spdBody_Sheet1.Columns.Get(8).Locked = True
        Me.spdBody_Sheet1.Columns.Get(8).Width = 109.0!
        CurrencyCellType9.DecimalPlaces = 0
        CurrencyCellType9.Separator = ","
        CurrencyCellType9.ShowCurrencySymbol = False
        CurrencyCellType9.ShowSeparator = True
        Me.spdBody_Sheet1.Columns.Get(9).CellType = CurrencyCellType9
        Me.spdBody_Sheet1.Columns.Get(9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 9).Value = "今回支払残"
        Me.spdBody_Sheet1.Columns.Get(9).Label = "今回支払残"
        Me.spdBody_Sheet1.Columns.Get(9).Locked = True
        Me.spdBody_Sheet1.Columns.Get(9).Width = 109.0!
        Me.spdBody_Sheet1.OperationMode = FarPoint.Win.Spread.OperationMode.RowMode
        Me.spdBody_Sheet1.Protect = True
        Me.spdBody_Sheet1.Rows.Default.Height = 18.0!
        '
        'FRM_LS11_001
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(792, 566)
        Me.Name = "FRM_LS11_001"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.cboJigyou, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSimeDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSihskCdFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSihskCdTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTyohyo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdBody, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdBody_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblJigyo As System.Windows.Forms.Label
    Friend WithEvents cboJigyou As Ctl_GcColorCombo
    Friend WithEvents lblSimeDate As System.Windows.Forms.Label
    Friend WithEvents txtSimeDate As Ctl_GcColorDate
    Friend WithEvents chkOnlyPreSimeSirsk As Ctl_ColorCheck
    Friend WithEvents lblSihsk As System.Windows.Forms.Label
    Friend WithEvents txtSihskCdFr As Ctl_GcCdBox
    Friend WithEvents lblSihskRmFr As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtSihskCdTo As Ctl_GcCdBox
    Friend WithEvents lblSihskRmTo As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboTyohyo As Ctl_GcColorCombo
    Friend WithEvents chkPreview As Ctl_ColorCheck
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents btnSyosai As System.Windows.Forms.Button
    Friend WithEvents XlsxReport1 As AdvanceSoftware.VBReport.CellReport
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents spdBody As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spdBody_Sheet1 As FarPoint.Win.Spread.SheetView
End Class
