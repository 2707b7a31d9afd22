<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SalesYearForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SalesYearForm))
        Me.spdMain = New FarPoint.Win.Spread.FpSpread()
        Me.spdMain_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.pnlFoot = New System.Windows.Forms.Panel()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.pnlSetumei = New System.Windows.Forms.Panel()
        Me.lblSetumei = New System.Windows.Forms.Label()
        Me.pnl1 = New System.Windows.Forms.Panel()
        Me.BackWork = New System.ComponentModel.BackgroundWorker()
        CType(Me.spdMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMain_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlFoot.SuspendLayout()
        Me.pnlSetumei.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'spdMain
        '
        Me.spdMain.AccessibleDescription = "spdMain, Sheet1, Row 0, Column 0, "
        Me.spdMain.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.spdMain.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spdMain.Location = New System.Drawing.Point(26, 16)
        Me.spdMain.Name = "spdMain"
        Me.spdMain.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spdMain.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spdMain_Sheet1})
        Me.spdMain.Size = New System.Drawing.Size(513, 131)
        Me.spdMain.TabIndex = 0
        '
        'spdMain_Sheet1
        '
        Me.spdMain_Sheet1.Reset()
        Me.spdMain_Sheet1.SheetName = "Sheet1"
        ' Formulas and custom names must be loaded with R1C1 reference style
        Me.spdMain_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spdMain_Sheet1.ColumnHeader.RowCount = 2
        Me.spdMain_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spdMain_Sheet1.Cells.Get(0, 1).Value = "XXXXXXXX"
        Me.spdMain_Sheet1.Cells.Get(0, 3).Value = "XXXXXXXX"
        Me.spdMain_Sheet1.Cells.Get(0, 4).Value = "XXXXXXXX"
        Me.spdMain_Sheet1.Cells.Get(0, 5).Value = "XXXXXXXX"
        Me.spdMain_Sheet1.Cells.Get(0, 6).Value = "XXXXXXXX"
        Me.spdMain_Sheet1.Cells.Get(0, 7).Value = "XXXXXXXX"
        Me.spdMain_Sheet1.Cells.Get(0, 8).Value = "XXXXXXXX"
        Me.spdMain_Sheet1.Cells.Get(0, 9).Value = "XXXXXXXX"
        Me.spdMain_Sheet1.Cells.Get(0, 10).Value = "XXXXXXXX"
        Me.spdMain_Sheet1.Cells.Get(0, 11).Value = "XXXXXXXX"
        Me.spdMain_Sheet1.Cells.Get(0, 12).Value = "XXXXXXXX"
        Me.spdMain_Sheet1.Cells.Get(0, 13).Value = "XXXXXXXX"
        Me.spdMain_Sheet1.Cells.Get(0, 14).Value = "XXXXXXXX"
        Me.spdMain_Sheet1.Cells.Get(0, 15).Value = "XXXXXXXX"
        Me.spdMain_Sheet1.Cells.Get(0, 16).Value = "XXXXXXXX"
        Me.spdMain_Sheet1.Cells.Get(1, 5).Value = "XXXXXXXX"
        Me.spdMain_Sheet1.Cells.Get(1, 6).Value = "XXXXXXXX"
        Me.spdMain_Sheet1.Cells.Get(1, 7).Value = "XXXXXXXX"
        Me.spdMain_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 0).RowSpan = 2
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "削除"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 1).RowSpan = 2
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "決算年月日"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 2).RowSpan = 2
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "期数"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 3).RowSpan = 2
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "西暦自年月日"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 4).RowSpan = 2
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "西暦至年月日"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 5).ColumnSpan = 12
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "月次締切日"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 5).Value = "１月目"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 6).Value = "２月目"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 7).Value = "３月目"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 8).Value = "４月目"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 9).Value = "５月目"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 10).Value = "６月目"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 11).Value = "７月目"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 12).Value = "８月目"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 13).Value = "９月目"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 14).Value = "10月目"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 15).Value = "11月目"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 16).Value = "12月目"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 17).Value = "更新カウンタ"
        Me.spdMain_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.ColumnHeader.Rows.Get(0).Height = 19.0!
        Me.spdMain_Sheet1.Columns.Get(0).Width = 25.0!
        Me.spdMain_Sheet1.Columns.Get(1).Width = 82.0!
        Me.spdMain_Sheet1.Columns.Get(2).Width = 41.0!
        Me.spdMain_Sheet1.Columns.Get(3).Width = 96.0!
        Me.spdMain_Sheet1.Columns.Get(4).Locked = False
        Me.spdMain_Sheet1.Columns.Get(4).Width = 96.0!
        Me.spdMain_Sheet1.Columns.Get(5).Label = "１月目"
        Me.spdMain_Sheet1.Columns.Get(5).Width = 70.0!
        Me.spdMain_Sheet1.Columns.Get(6).Label = "２月目"
        Me.spdMain_Sheet1.Columns.Get(6).Width = 70.0!
        Me.spdMain_Sheet1.Columns.Get(7).Label = "３月目"
        Me.spdMain_Sheet1.Columns.Get(7).Width = 70.0!
        Me.spdMain_Sheet1.Columns.Get(8).Label = "４月目"
        Me.spdMain_Sheet1.Columns.Get(8).Width = 70.0!
        Me.spdMain_Sheet1.Columns.Get(9).Label = "５月目"
        Me.spdMain_Sheet1.Columns.Get(9).Width = 70.0!
        Me.spdMain_Sheet1.Columns.Get(10).Label = "６月目"
        Me.spdMain_Sheet1.Columns.Get(10).Width = 70.0!
        Me.spdMain_Sheet1.Columns.Get(11).Label = "７月目"
        Me.spdMain_Sheet1.Columns.Get(11).Width = 70.0!
        Me.spdMain_Sheet1.Columns.Get(12).Label = "８月目"
        Me.spdMain_Sheet1.Columns.Get(12).Width = 70.0!
        Me.spdMain_Sheet1.Columns.Get(13).Label = "９月目"
        Me.spdMain_Sheet1.Columns.Get(13).Width = 70.0!
        Me.spdMain_Sheet1.Columns.Get(14).Label = "10月目"
        Me.spdMain_Sheet1.Columns.Get(14).Width = 70.0!
        Me.spdMain_Sheet1.Columns.Get(15).Label = "11月目"
        Me.spdMain_Sheet1.Columns.Get(15).Width = 70.0!
        Me.spdMain_Sheet1.Columns.Get(16).Label = "12月目"
        Me.spdMain_Sheet1.Columns.Get(16).Width = 70.0!
        Me.spdMain_Sheet1.Columns.Get(17).Label = "更新カウンタ"
        Me.spdMain_Sheet1.Columns.Get(17).Locked = False
        Me.spdMain_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spdMain_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spdMain_Sheet1.FilterBarHeaderStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spdMain_Sheet1.RowHeader.Columns.Default.Resizable = True
        Me.spdMain_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.SheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'pnlFoot
        '
        Me.pnlFoot.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlFoot.Controls.Add(Me.btnClose)
        Me.pnlFoot.Controls.Add(Me.btnDelete)
        Me.pnlFoot.Controls.Add(Me.btnAdd)
        Me.pnlFoot.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlFoot.Location = New System.Drawing.Point(0, 256)
        Me.pnlFoot.Name = "pnlFoot"
        Me.pnlFoot.Size = New System.Drawing.Size(657, 34)
        Me.pnlFoot.TabIndex = 1
        '
        'btnClose
        '
        Me.btnClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnClose.ForeColor = System.Drawing.Color.White
        Me.btnClose.Location = New System.Drawing.Point(534, 2)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(111, 26)
        Me.btnClose.TabIndex = 4
        Me.btnClose.Text = "閉じる(Esc)"
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'btnDelete
        '
        Me.btnDelete.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnDelete.Enabled = False
        Me.btnDelete.ForeColor = System.Drawing.Color.White
        Me.btnDelete.Location = New System.Drawing.Point(140, 2)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(111, 26)
        Me.btnDelete.TabIndex = 1
        Me.btnDelete.Text = "削除(&D)"
        Me.btnDelete.UseVisualStyleBackColor = False
        '
        'btnAdd
        '
        Me.btnAdd.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAdd.Enabled = False
        Me.btnAdd.ForeColor = System.Drawing.Color.White
        Me.btnAdd.Location = New System.Drawing.Point(23, 2)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(111, 26)
        Me.btnAdd.TabIndex = 0
        Me.btnAdd.Text = "追加(&A)"
        Me.btnAdd.UseVisualStyleBackColor = False
        '
        'pnlSetumei
        '
        Me.pnlSetumei.Controls.Add(Me.lblSetumei)
        Me.pnlSetumei.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlSetumei.Location = New System.Drawing.Point(0, 228)
        Me.pnlSetumei.Name = "pnlSetumei"
        Me.pnlSetumei.Size = New System.Drawing.Size(657, 28)
        Me.pnlSetumei.TabIndex = 50
        '
        'lblSetumei
        '
        Me.lblSetumei.AutoSize = True
        Me.lblSetumei.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSetumei.Location = New System.Drawing.Point(0, 7)
        Me.lblSetumei.Name = "lblSetumei"
        Me.lblSetumei.Size = New System.Drawing.Size(77, 13)
        Me.lblSetumei.TabIndex = 46
        Me.lblSetumei.Text = "項目説明文"
        Me.lblSetumei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnl1
        '
        Me.pnl1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl1.Controls.Add(Me.spdMain)
        Me.pnl1.Location = New System.Drawing.Point(25, 43)
        Me.pnl1.Name = "pnl1"
        Me.pnl1.Size = New System.Drawing.Size(581, 156)
        Me.pnl1.TabIndex = 51
        '
        'SalesYearForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(657, 290)
        Me.Controls.Add(Me.pnl1)
        Me.Controls.Add(Me.pnlSetumei)
        Me.Controls.Add(Me.pnlFoot)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "SalesYearForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "販売年度情報"
        CType(Me.spdMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spdMain_Sheet1.FilterBarHeaderStyle.Locked = False
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.Locked = False
        Me.spdMain_Sheet1.SheetCornerStyle.Locked = False
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.Protect = True
        CType(Me.spdMain_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlSetumei.ResumeLayout(False)
        Me.pnlSetumei.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents spdMain As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spdMain_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents pnlFoot As System.Windows.Forms.Panel
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents pnlSetumei As System.Windows.Forms.Panel
    Friend WithEvents lblSetumei As System.Windows.Forms.Label
    Friend WithEvents pnl1 As System.Windows.Forms.Panel
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents BackWork As System.ComponentModel.BackgroundWorker
End Class
