<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_D06_011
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
        Dim TextCellType2 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType3 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType4 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType5 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType6 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType7 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType8 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType9 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType10 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_D06_011))
        Me.tlpFoot = New System.Windows.Forms.TableLayoutPanel()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.grpOld = New System.Windows.Forms.GroupBox()
        Me.pnlSettei = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblUnyoHyojiSettei = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.spdKinou = New FarPoint.Win.Spread.FpSpread()
        Me.spdKinou_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.spdHyoji = New FarPoint.Win.Spread.FpSpread()
        Me.spdHyoji_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblJyuNo_Title = New System.Windows.Forms.Label()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.tlpFoot.SuspendLayout()
        Me.grpOld.SuspendLayout()
        Me.pnlSettei.SuspendLayout()
        CType(Me.spdKinou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdKinou_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdHyoji, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdHyoji_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tlpFoot
        '
        Me.tlpFoot.BackColor = System.Drawing.Color.Transparent
        Me.tlpFoot.ColumnCount = 3
        Me.tlpFoot.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpFoot.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 124.0!))
        Me.tlpFoot.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 124.0!))
        Me.tlpFoot.Controls.Add(Me.btnOk, 1, 0)
        Me.tlpFoot.Controls.Add(Me.btnCancel, 2, 0)
        Me.tlpFoot.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tlpFoot.Location = New System.Drawing.Point(0, 427)
        Me.tlpFoot.Name = "tlpFoot"
        Me.tlpFoot.RowCount = 1
        Me.tlpFoot.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpFoot.Size = New System.Drawing.Size(697, 34)
        Me.tlpFoot.TabIndex = 3
        '
        'btnOk
        '
        Me.btnOk.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnOk.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnOk.ForeColor = System.Drawing.Color.White
        Me.btnOk.Location = New System.Drawing.Point(452, 3)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(117, 27)
        Me.btnOk.TabIndex = 0
        Me.btnOk.Text = "OK(F5)"
        Me.btnOk.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.Location = New System.Drawing.Point(576, 3)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(117, 27)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "ｷｬﾝｾﾙ(Esc)"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'grpOld
        '
        Me.grpOld.Controls.Add(Me.pnlSettei)
        Me.grpOld.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpOld.Location = New System.Drawing.Point(0, 0)
        Me.grpOld.Name = "grpOld"
        Me.grpOld.Size = New System.Drawing.Size(697, 427)
        Me.grpOld.TabIndex = 0
        Me.grpOld.TabStop = False
        '
        'pnlSettei
        '
        Me.pnlSettei.Controls.Add(Me.Label6)
        Me.pnlSettei.Controls.Add(Me.lblUnyoHyojiSettei)
        Me.pnlSettei.Controls.Add(Me.Label5)
        Me.pnlSettei.Controls.Add(Me.spdKinou)
        Me.pnlSettei.Controls.Add(Me.spdHyoji)
        Me.pnlSettei.Controls.Add(Me.Label4)
        Me.pnlSettei.Controls.Add(Me.Label3)
        Me.pnlSettei.Controls.Add(Me.Label2)
        Me.pnlSettei.Controls.Add(Me.Label1)
        Me.pnlSettei.Controls.Add(Me.lblJyuNo_Title)
        Me.pnlSettei.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlSettei.Location = New System.Drawing.Point(3, 16)
        Me.pnlSettei.Name = "pnlSettei"
        Me.pnlSettei.Size = New System.Drawing.Size(691, 408)
        Me.pnlSettei.TabIndex = 0
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(117, 264)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(161, 13)
        Me.Label6.TabIndex = 23
        Me.Label6.Text = "担当者別に設定されます"
        '
        'lblUnyoHyojiSettei
        '
        Me.lblUnyoHyojiSettei.AutoSize = True
        Me.lblUnyoHyojiSettei.Location = New System.Drawing.Point(117, 29)
        Me.lblUnyoHyojiSettei.Name = "lblUnyoHyojiSettei"
        Me.lblUnyoHyojiSettei.Size = New System.Drawing.Size(161, 13)
        Me.lblUnyoHyojiSettei.TabIndex = 22
        Me.lblUnyoHyojiSettei.Text = "全社一律に設定されます"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(117, 247)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(434, 13)
        Me.Label5.TabIndex = 21
        Me.Label5.Text = "〇×をクリックして機能ON（〇）機能OFF（×）を指定してください"
        '
        'spdKinou
        '
        Me.spdKinou.AccessibleDescription = "FpSpread1, Sheet1, Row 0, Column 0, 〇"
        Me.spdKinou.ColumnSplitBoxPolicy = FarPoint.Win.Spread.SplitBoxPolicy.Always
        Me.spdKinou.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        Me.spdKinou.Location = New System.Drawing.Point(10, 280)
        Me.spdKinou.Name = "spdKinou"
        Me.spdKinou.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spdKinou.RowSplitBoxPolicy = FarPoint.Win.Spread.SplitBoxPolicy.Always
        Me.spdKinou.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spdKinou_Sheet1})
        Me.spdKinou.Size = New System.Drawing.Size(487, 115)
        Me.spdKinou.TabIndex = 19
        Me.spdKinou.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always
        Me.spdKinou.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        '
        'spdKinou_Sheet1
        '
        Me.spdKinou_Sheet1.Reset()
        Me.spdKinou_Sheet1.SheetName = "Sheet1"
        Me.spdKinou_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spdKinou_Sheet1.ColumnCount = 2
        Me.spdKinou_Sheet1.RowCount = 8
        Me.spdKinou_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spdKinou_Sheet1.Cells.Get(0, 0).Value = "〇"
        Me.spdKinou_Sheet1.Cells.Get(0, 1).Value = "先方注文No"
        Me.spdKinou_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdKinou_Sheet1.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdKinou_Sheet1.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdKinou_Sheet1.ColumnFooter.DefaultStyle.Locked = False
        Me.spdKinou_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spdKinou_Sheet1.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdKinou_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdKinou_Sheet1.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spdKinou_Sheet1.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdKinou_Sheet1.ColumnFooterSheetCornerStyle.Locked = False
        Me.spdKinou_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spdKinou_Sheet1.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdKinou_Sheet1.ColumnHeader.Cells.Get(0, 0).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.spdKinou_Sheet1.ColumnHeader.Cells.Get(0, 1).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.spdKinou_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdKinou_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdKinou_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdKinou_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.spdKinou_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdKinou_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdKinou_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdKinou_Sheet1.ColumnHeader.Rows.Get(0).Height = 22.0!
        Me.spdKinou_Sheet1.ColumnHeader.Visible = False
        Me.spdKinou_Sheet1.Columns.Get(0).CellType = TextCellType1
        Me.spdKinou_Sheet1.Columns.Get(0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spdKinou_Sheet1.Columns.Get(0).Locked = True
        Me.spdKinou_Sheet1.Columns.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdKinou_Sheet1.Columns.Get(0).Width = 26.0!
        Me.spdKinou_Sheet1.Columns.Get(1).CellType = TextCellType2
        Me.spdKinou_Sheet1.Columns.Get(1).Locked = True
        Me.spdKinou_Sheet1.Columns.Get(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdKinou_Sheet1.Columns.Get(1).Width = 430.0!
        Me.spdKinou_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spdKinou_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdKinou_Sheet1.DefaultStyle.Locked = False
        Me.spdKinou_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.spdKinou_Sheet1.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdKinou_Sheet1.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdKinou_Sheet1.FilterBar.DefaultStyle.Locked = False
        Me.spdKinou_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spdKinou_Sheet1.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdKinou_Sheet1.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty
        Me.spdKinou_Sheet1.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdKinou_Sheet1.FilterBarHeaderStyle.Locked = False
        Me.spdKinou_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spdKinou_Sheet1.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdKinou_Sheet1.Protect = True
        Me.spdKinou_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.spdKinou_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdKinou_Sheet1.RowHeader.Columns.Get(0).Width = 42.0!
        Me.spdKinou_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdKinou_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdKinou_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.spdKinou_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdKinou_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdKinou_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdKinou_Sheet1.RowHeader.Visible = False
        Me.spdKinou_Sheet1.Rows.Default.Height = 18.0!
        Me.spdKinou_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdKinou_Sheet1.SheetCornerStyle.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.spdKinou_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spdKinou_Sheet1.SheetCornerStyle.Locked = False
        Me.spdKinou_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spdKinou_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdKinou_Sheet1.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdKinou_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'spdHyoji
        '
        Me.spdHyoji.AccessibleDescription = "spdHyoji, Sheet1, Row 0, Column 0"
        Me.spdHyoji.ColumnSplitBoxPolicy = FarPoint.Win.Spread.SplitBoxPolicy.Always
        Me.spdHyoji.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        Me.spdHyoji.Location = New System.Drawing.Point(10, 68)
        Me.spdHyoji.Name = "spdHyoji"
        Me.spdHyoji.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spdHyoji.RowSplitBoxPolicy = FarPoint.Win.Spread.SplitBoxPolicy.Always
        Me.spdHyoji.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spdHyoji_Sheet1})
        Me.spdHyoji.Size = New System.Drawing.Size(646, 149)
        Me.spdHyoji.TabIndex = 18
        Me.spdHyoji.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always
        Me.spdHyoji.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        '
        'spdHyoji_Sheet1
        '
        Me.spdHyoji_Sheet1.Reset()
        Me.spdHyoji_Sheet1.SheetName = "Sheet1"
        Me.spdHyoji_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spdHyoji_Sheet1.ColumnCount = 8
        Me.spdHyoji_Sheet1.RowCount = 8
        Me.spdHyoji_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spdHyoji_Sheet1.Cells.Get(0, 0).Value = "〇"
        Me.spdHyoji_Sheet1.Cells.Get(0, 1).Value = "先方注文No"
        Me.spdHyoji_Sheet1.Cells.Get(0, 2).Value = "〇"
        Me.spdHyoji_Sheet1.Cells.Get(0, 3).Value = "返却予定日"
        Me.spdHyoji_Sheet1.Cells.Get(0, 4).Value = "〇"
        Me.spdHyoji_Sheet1.Cells.Get(0, 5).Value = "課税区分"
        Me.spdHyoji_Sheet1.Cells.Get(0, 6).Value = "〇"
        Me.spdHyoji_Sheet1.Cells.Get(0, 7).Value = "課税区分"
        Me.spdHyoji_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdHyoji_Sheet1.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdHyoji_Sheet1.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdHyoji_Sheet1.ColumnFooter.DefaultStyle.Locked = False
        Me.spdHyoji_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spdHyoji_Sheet1.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdHyoji_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdHyoji_Sheet1.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spdHyoji_Sheet1.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdHyoji_Sheet1.ColumnFooterSheetCornerStyle.Locked = False
        Me.spdHyoji_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spdHyoji_Sheet1.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdHyoji_Sheet1.ColumnHeader.Cells.Get(0, 0).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.spdHyoji_Sheet1.ColumnHeader.Cells.Get(0, 1).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.spdHyoji_Sheet1.ColumnHeader.Cells.Get(0, 2).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!)
        Me.spdHyoji_Sheet1.ColumnHeader.Cells.Get(0, 3).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!)
        Me.spdHyoji_Sheet1.ColumnHeader.Cells.Get(0, 4).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!)
        Me.spdHyoji_Sheet1.ColumnHeader.Cells.Get(0, 5).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!)
        Me.spdHyoji_Sheet1.ColumnHeader.Cells.Get(0, 6).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!)
        Me.spdHyoji_Sheet1.ColumnHeader.Cells.Get(0, 7).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!)
        Me.spdHyoji_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdHyoji_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdHyoji_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdHyoji_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.spdHyoji_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdHyoji_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdHyoji_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdHyoji_Sheet1.ColumnHeader.Rows.Get(0).Height = 22.0!
        Me.spdHyoji_Sheet1.ColumnHeader.Visible = False
        Me.spdHyoji_Sheet1.Columns.Get(0).CellType = TextCellType3
        Me.spdHyoji_Sheet1.Columns.Get(0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spdHyoji_Sheet1.Columns.Get(0).Locked = True
        Me.spdHyoji_Sheet1.Columns.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdHyoji_Sheet1.Columns.Get(0).Width = 26.0!
        Me.spdHyoji_Sheet1.Columns.Get(1).CellType = TextCellType4
        Me.spdHyoji_Sheet1.Columns.Get(1).Locked = True
        Me.spdHyoji_Sheet1.Columns.Get(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdHyoji_Sheet1.Columns.Get(1).Width = 126.0!
        Me.spdHyoji_Sheet1.Columns.Get(2).CellType = TextCellType5
        Me.spdHyoji_Sheet1.Columns.Get(2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spdHyoji_Sheet1.Columns.Get(2).Locked = True
        Me.spdHyoji_Sheet1.Columns.Get(2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdHyoji_Sheet1.Columns.Get(2).Width = 26.0!
        Me.spdHyoji_Sheet1.Columns.Get(3).CellType = TextCellType6
        Me.spdHyoji_Sheet1.Columns.Get(3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spdHyoji_Sheet1.Columns.Get(3).Locked = True
        Me.spdHyoji_Sheet1.Columns.Get(3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdHyoji_Sheet1.Columns.Get(3).Width = 126.0!
        Me.spdHyoji_Sheet1.Columns.Get(4).CellType = TextCellType7
        Me.spdHyoji_Sheet1.Columns.Get(4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spdHyoji_Sheet1.Columns.Get(4).Locked = True
        Me.spdHyoji_Sheet1.Columns.Get(4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdHyoji_Sheet1.Columns.Get(4).Width = 26.0!
        Me.spdHyoji_Sheet1.Columns.Get(5).CellType = TextCellType8
        Me.spdHyoji_Sheet1.Columns.Get(5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spdHyoji_Sheet1.Columns.Get(5).Locked = True
        Me.spdHyoji_Sheet1.Columns.Get(5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdHyoji_Sheet1.Columns.Get(5).Width = 126.0!
        Me.spdHyoji_Sheet1.Columns.Get(6).CellType = TextCellType9
        Me.spdHyoji_Sheet1.Columns.Get(6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spdHyoji_Sheet1.Columns.Get(6).Locked = True
        Me.spdHyoji_Sheet1.Columns.Get(6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdHyoji_Sheet1.Columns.Get(6).Width = 26.0!
        Me.spdHyoji_Sheet1.Columns.Get(7).CellType = TextCellType10
        Me.spdHyoji_Sheet1.Columns.Get(7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spdHyoji_Sheet1.Columns.Get(7).Locked = True
        Me.spdHyoji_Sheet1.Columns.Get(7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdHyoji_Sheet1.Columns.Get(7).Width = 126.0!
        Me.spdHyoji_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spdHyoji_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdHyoji_Sheet1.DefaultStyle.Locked = False
        Me.spdHyoji_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.spdHyoji_Sheet1.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdHyoji_Sheet1.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdHyoji_Sheet1.FilterBar.DefaultStyle.Locked = False
        Me.spdHyoji_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spdHyoji_Sheet1.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdHyoji_Sheet1.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty
        Me.spdHyoji_Sheet1.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdHyoji_Sheet1.FilterBarHeaderStyle.Locked = False
        Me.spdHyoji_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spdHyoji_Sheet1.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdHyoji_Sheet1.Protect = True
        Me.spdHyoji_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.spdHyoji_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdHyoji_Sheet1.RowHeader.Columns.Get(0).Width = 42.0!
        Me.spdHyoji_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdHyoji_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdHyoji_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.spdHyoji_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdHyoji_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdHyoji_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdHyoji_Sheet1.RowHeader.Visible = False
        Me.spdHyoji_Sheet1.Rows.Default.Height = 18.0!
        Me.spdHyoji_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdHyoji_Sheet1.SheetCornerStyle.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.spdHyoji_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spdHyoji_Sheet1.SheetCornerStyle.Locked = False
        Me.spdHyoji_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spdHyoji_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdHyoji_Sheet1.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdHyoji_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label4.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(4, 244)
        Me.Label4.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(110, 19)
        Me.Label4.TabIndex = 20
        Me.Label4.Text = "機能設定"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(320, 52)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(63, 13)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "明細情報"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(7, 52)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(63, 13)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "基本情報"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(117, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(413, 13)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "〇×をクリックして表示（〇）非表示（×）を指定してください"
        '
        'lblJyuNo_Title
        '
        Me.lblJyuNo_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblJyuNo_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblJyuNo_Title.ForeColor = System.Drawing.Color.Black
        Me.lblJyuNo_Title.Location = New System.Drawing.Point(4, 10)
        Me.lblJyuNo_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblJyuNo_Title.Name = "lblJyuNo_Title"
        Me.lblJyuNo_Title.Size = New System.Drawing.Size(110, 19)
        Me.lblJyuNo_Title.TabIndex = 9
        Me.lblJyuNo_Title.Text = "表示/非表示"
        Me.lblJyuNo_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FRM_D06_011
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(697, 461)
        Me.Controls.Add(Me.grpOld)
        Me.Controls.Add(Me.tlpFoot)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_D06_011"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "受注入力－伝票設定"
        Me.tlpFoot.ResumeLayout(False)
        Me.grpOld.ResumeLayout(False)
        Me.pnlSettei.ResumeLayout(False)
        Me.pnlSettei.PerformLayout()
        CType(Me.spdKinou, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdKinou_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdHyoji, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdHyoji_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents tlpFoot As TableLayoutPanel
    Friend WithEvents btnOk As Button
    Friend WithEvents btnCancel As Button
    Friend WithEvents grpOld As GroupBox
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents pnlSettei As Panel
    Friend WithEvents spdHyoji_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents lblJyuNo_Title As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents spdKinou As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spdKinou_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents Label4 As Label
    Friend WithEvents spdHyoji As FarPoint.Win.Spread.FpSpread
    Friend WithEvents Label6 As Label
    Friend WithEvents lblUnyoHyojiSettei As Label
End Class
