<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ItemSettingsForm
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim TextCellType1 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ItemSettingsForm))
        Me.spdOutputItem = New FarPoint.Win.Spread.FpSpread()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.menuItemToUp = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuItemToDown = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuItemChange = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuItemCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.spdOutputItem_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.btnMoveUp = New System.Windows.Forms.Button()
        Me.btnDelRow = New System.Windows.Forms.Button()
        Me.btnAddRow = New System.Windows.Forms.Button()
        Me.btnMoveDown = New System.Windows.Forms.Button()
        Me.btnSelectOutput = New System.Windows.Forms.Button()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        CType(Me.spdOutputItem, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.spdOutputItem_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'spdOutputItem
        '
        Me.spdOutputItem.AccessibleDescription = "spdOutputItem, Sheet1, Row 0, Column 0, ＫＫＫＫＱＫＫＫＫＱ"
        Me.spdOutputItem.ContextMenuStrip = Me.ContextMenuStrip1
        Me.spdOutputItem.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        Me.spdOutputItem.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spdOutputItem.Location = New System.Drawing.Point(12, 42)
        Me.spdOutputItem.Name = "spdOutputItem"
        Me.spdOutputItem.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spdOutputItem.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None
        Me.spdOutputItem.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spdOutputItem_Sheet1})
        Me.spdOutputItem.Size = New System.Drawing.Size(193, 403)
        Me.spdOutputItem.TabIndex = 1
        Me.spdOutputItem.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.BackColor = System.Drawing.SystemColors.Control
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuItemToUp, Me.menuItemToDown, Me.menuItemChange, Me.menuItemCopy})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(201, 92)
        '
        'menuItemToUp
        '
        Me.menuItemToUp.Name = "menuItemToUp"
        Me.menuItemToUp.Size = New System.Drawing.Size(200, 22)
        Me.menuItemToUp.Text = "項目を上に移動"
        '
        'menuItemToDown
        '
        Me.menuItemToDown.Name = "menuItemToDown"
        Me.menuItemToDown.Size = New System.Drawing.Size(200, 22)
        Me.menuItemToDown.Text = "項目を下に移動"
        '
        'menuItemChange
        '
        Me.menuItemChange.Name = "menuItemChange"
        Me.menuItemChange.Size = New System.Drawing.Size(200, 22)
        Me.menuItemChange.Text = "出力項目変更"
        '
        'menuItemCopy
        '
        Me.menuItemCopy.Name = "menuItemCopy"
        Me.menuItemCopy.Size = New System.Drawing.Size(200, 22)
        Me.menuItemCopy.Text = "項目をクリップボードへコピー"
        '
        'spdOutputItem_Sheet1
        '
        Me.spdOutputItem_Sheet1.Reset()
        Me.spdOutputItem_Sheet1.SheetName = "Sheet1"
        Me.spdOutputItem_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spdOutputItem_Sheet1.ColumnCount = 2
        Me.spdOutputItem_Sheet1.RowCount = 1
        Me.spdOutputItem_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spdOutputItem_Sheet1.Cells.Get(0, 0).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spdOutputItem_Sheet1.Cells.Get(0, 1).Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 10.0!)
        Me.spdOutputItem_Sheet1.Cells.Get(0, 1).Value = "1"
        Me.spdOutputItem_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.spdOutputItem_Sheet1.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdOutputItem_Sheet1.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdOutputItem_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spdOutputItem_Sheet1.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.spdOutputItem_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.spdOutputItem_Sheet1.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spdOutputItem_Sheet1.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdOutputItem_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spdOutputItem_Sheet1.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.spdOutputItem_Sheet1.ColumnHeader.AutoText = FarPoint.Win.Spread.HeaderAutoText.Blank
        Me.spdOutputItem_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "項目名"
        Me.spdOutputItem_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "Key"
        Me.spdOutputItem_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdOutputItem_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdOutputItem_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdOutputItem_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdOutputItem_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdOutputItem_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdOutputItem_Sheet1.Columns.Get(0).Label = "項目名"
        Me.spdOutputItem_Sheet1.Columns.Get(0).Width = 120.0!
        Me.spdOutputItem_Sheet1.Columns.Get(1).Label = "Key"
        Me.spdOutputItem_Sheet1.Columns.Get(1).Width = 42.0!
        Me.spdOutputItem_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spdOutputItem_Sheet1.DefaultStyle.CellType = TextCellType1
        Me.spdOutputItem_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdOutputItem_Sheet1.DefaultStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spdOutputItem_Sheet1.DefaultStyle.Locked = True
        Me.spdOutputItem_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.spdOutputItem_Sheet1.DefaultStyle.Renderer = TextCellType1
        Me.spdOutputItem_Sheet1.DefaultStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdOutputItem_Sheet1.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdOutputItem_Sheet1.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdOutputItem_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spdOutputItem_Sheet1.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.spdOutputItem_Sheet1.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty
        Me.spdOutputItem_Sheet1.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdOutputItem_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spdOutputItem_Sheet1.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.spdOutputItem_Sheet1.GrayAreaBackColor = System.Drawing.Color.FromArgb(CType(CType(208, Byte), Integer), CType(CType(208, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.spdOutputItem_Sheet1.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(108, Byte), Integer), CType(CType(108, Byte), Integer), CType(CType(108, Byte), Integer)))
        Me.spdOutputItem_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.spdOutputItem_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdOutputItem_Sheet1.RowHeader.Columns.Get(0).Width = 48.0!
        Me.spdOutputItem_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdOutputItem_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdOutputItem_Sheet1.RowHeader.DefaultStyle.Parent = "RowHeaderDefault"
        Me.spdOutputItem_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdOutputItem_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdOutputItem_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdOutputItem_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spdOutputItem_Sheet1.SheetCornerStyle.Parent = "CornerDefault"
        Me.spdOutputItem_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdOutputItem_Sheet1.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(108, Byte), Integer), CType(CType(108, Byte), Integer), CType(CType(108, Byte), Integer)))
        Me.spdOutputItem_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'btnMoveUp
        '
        Me.btnMoveUp.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnMoveUp.ForeColor = System.Drawing.Color.White
        Me.btnMoveUp.Location = New System.Drawing.Point(211, 88)
        Me.btnMoveUp.Name = "btnMoveUp"
        Me.btnMoveUp.Size = New System.Drawing.Size(131, 39)
        Me.btnMoveUp.TabIndex = 3
        Me.btnMoveUp.Text = "↑ 列を上へ移動(&L)"
        Me.btnMoveUp.UseVisualStyleBackColor = False
        '
        'btnDelRow
        '
        Me.btnDelRow.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnDelRow.ForeColor = System.Drawing.Color.White
        Me.btnDelRow.Location = New System.Drawing.Point(211, 224)
        Me.btnDelRow.Name = "btnDelRow"
        Me.btnDelRow.Size = New System.Drawing.Size(131, 39)
        Me.btnDelRow.TabIndex = 6
        Me.btnDelRow.Text = "項目を削除(&K)"
        Me.btnDelRow.UseVisualStyleBackColor = False
        '
        'btnAddRow
        '
        Me.btnAddRow.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAddRow.ForeColor = System.Drawing.Color.White
        Me.btnAddRow.Location = New System.Drawing.Point(211, 179)
        Me.btnAddRow.Name = "btnAddRow"
        Me.btnAddRow.Size = New System.Drawing.Size(131, 39)
        Me.btnAddRow.TabIndex = 5
        Me.btnAddRow.Text = "項目を追加(&T)"
        Me.btnAddRow.UseVisualStyleBackColor = False
        '
        'btnMoveDown
        '
        Me.btnMoveDown.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnMoveDown.ForeColor = System.Drawing.Color.White
        Me.btnMoveDown.Location = New System.Drawing.Point(211, 133)
        Me.btnMoveDown.Name = "btnMoveDown"
        Me.btnMoveDown.Size = New System.Drawing.Size(131, 39)
        Me.btnMoveDown.TabIndex = 4
        Me.btnMoveDown.Text = "↓ 列を下へ移動(&R)"
        Me.btnMoveDown.UseVisualStyleBackColor = False
        '
        'btnSelectOutput
        '
        Me.btnSelectOutput.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSelectOutput.ForeColor = System.Drawing.Color.White
        Me.btnSelectOutput.Location = New System.Drawing.Point(211, 42)
        Me.btnSelectOutput.Name = "btnSelectOutput"
        Me.btnSelectOutput.Size = New System.Drawing.Size(131, 39)
        Me.btnSelectOutput.TabIndex = 2
        Me.btnSelectOutput.Text = "項目変更(&C)"
        Me.btnSelectOutput.UseVisualStyleBackColor = False
        '
        'Label49
        '
        Me.Label49.Location = New System.Drawing.Point(12, 10)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(375, 29)
        Me.Label49.TabIndex = 11
        Me.Label49.Text = "出力項目を変更する場合は変更したい場所を選択して" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "「項目変更」ボタンをクリックしてください"
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.Location = New System.Drawing.Point(311, 416)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(84, 29)
        Me.btnCancel.TabIndex = 13
        Me.btnCancel.Text = "ｷｬﾝｾﾙ"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnOk
        '
        Me.btnOk.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnOk.ForeColor = System.Drawing.Color.White
        Me.btnOk.Location = New System.Drawing.Point(221, 416)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(84, 29)
        Me.btnOk.TabIndex = 12
        Me.btnOk.Text = "OK"
        Me.btnOk.UseVisualStyleBackColor = False
        '
        'ItemSettingsForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(400, 451)
        Me.Controls.Add(Me.spdOutputItem)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.Label49)
        Me.Controls.Add(Me.btnMoveUp)
        Me.Controls.Add(Me.btnDelRow)
        Me.Controls.Add(Me.btnAddRow)
        Me.Controls.Add(Me.btnMoveDown)
        Me.Controls.Add(Me.btnSelectOutput)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_C22_002"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "伝票データインポート 項目設定"
        CType(Me.spdOutputItem, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.spdOutputItem_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents spdOutputItem As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spdOutputItem_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents btnMoveUp As Button
    Friend WithEvents btnDelRow As Button
    Friend WithEvents btnAddRow As Button
    Friend WithEvents btnMoveDown As Button
    Friend WithEvents btnSelectOutput As Button
    Friend WithEvents Label49 As Label
    Friend WithEvents btnCancel As Button
    Friend WithEvents btnOk As Button
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents menuItemToUp As ToolStripMenuItem
    Friend WithEvents menuItemToDown As ToolStripMenuItem
    Friend WithEvents menuItemChange As ToolStripMenuItem
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents menuItemCopy As ToolStripMenuItem
End Class
