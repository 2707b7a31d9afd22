<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CollectionScheduleForm
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim cultureInfo As System.Globalization.CultureInfo = New System.Globalization.CultureInfo("ja-JP", False)
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CollectionScheduleForm))
        Me.btnOk = New System.Windows.Forms.Button()
        Me.Spread = New FarPoint.Win.Spread.FpSpread()
        Me.spd1_Main = New FarPoint.Win.Spread.SheetView()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblNyukinGrpKbn = New System.Windows.Forms.Label()
        Me.lblTitle_NyukinGrpKbn = New System.Windows.Forms.Label()
        Me.lblSeqskCdNm = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        CType(Me.Spread, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spd1_Main, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOk
        '
        Me.btnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOk.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnOk.ForeColor = System.Drawing.Color.White
        Me.btnOk.Location = New System.Drawing.Point(649, 286)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(111, 26)
        Me.btnOk.TabIndex = 1
        Me.btnOk.Text = "閉じる(Enter)"
        Me.btnOk.UseVisualStyleBackColor = False
        '
        'Spread
        '
        Me.Spread.AccessibleDescription = "Spread, Sheet1, Row 0, Column 0, "
        Me.Spread.AllowUserZoom = False
        Me.Spread.AutoClipboard = False
        Me.Spread.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Spread.Dock = System.Windows.Forms.DockStyle.Top
        Me.Spread.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        Me.Spread.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.Spread.Location = New System.Drawing.Point(0, 65)
        Me.Spread.Name = "Spread"
        Me.Spread.RetainSelectionBlock = False
        Me.Spread.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Spread.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.Rows
        Me.Spread.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spd1_Main})
        Me.Spread.Size = New System.Drawing.Size(772, 215)
        Me.Spread.TabIndex = 0
        Me.Spread.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Never
        '
        'spd1_Main
        '
        Me.spd1_Main.Reset()
        Me.spd1_Main.SheetName = "Sheet1"
        '' Formulas and custom names must be loaded with R1C1 reference style
        Me.spd1_Main.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spd1_Main.ColumnCount = 11
        Me.spd1_Main.RowCount = 50
        Me.spd1_Main.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKLineSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Horizontal, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spd1_Main.Cells.Get(0, 2).Value = "9999/99/99"
        Me.spd1_Main.Cells.Get(0, 3).ParseFormatInfo = CType(CType(cultureInfo.NumberFormat.Clone, System.Globalization.NumberFormatInfo), System.IFormatProvider)
        CType(Me.spd1_Main.Cells.Get(0, 3).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spd1_Main.Cells.Get(0, 3).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(0, 3).Value = 123456789
        Me.spd1_Main.Cells.Get(0, 4).Value = "9999/99/99"
        Me.spd1_Main.Cells.Get(0, 7).Value = "99.999.999.999"
        Me.spd1_Main.Cells.Get(0, 8).Value = "99.999.999.999"
        Me.spd1_Main.Cells.Get(0, 9).Value = "99.999.999.999"
        Me.spd1_Main.Cells.Get(0, 10).Value = "ＫＫＫＫＫＫＫＫＱ"
        Me.spd1_Main.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Main.ColumnFooter.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Main.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Main.ColumnFooterSheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).Value = "売上データNo"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).Value = "請求締日非表示"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 2).Value = "請求締日"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 3).Value = "売上伝票No"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 4).Value = "回収予定日"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 5).Value = "回収種別フラグ"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 6).Value = "回収種別"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 7).Value = "回収予定額"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 8).Value = "内買掛金"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 9).Value = "内未払金"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 10).Value = "請求先略名"
        Me.spd1_Main.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Main.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.ColumnHeader.Rows.Get(0).Height = 19.0!
        Me.spd1_Main.Columns.Get(0).Label = "売上データNo"
        Me.spd1_Main.Columns.Get(0).Width = 95.0!
        Me.spd1_Main.Columns.Get(2).Label = "請求締日"
        Me.spd1_Main.Columns.Get(2).Width = 85.0!
        Me.spd1_Main.Columns.Get(3).Label = "売上伝票No"
        Me.spd1_Main.Columns.Get(3).Width = 90.0!
        Me.spd1_Main.Columns.Get(4).Label = "回収予定日"
        Me.spd1_Main.Columns.Get(4).Width = 85.0!
        Me.spd1_Main.Columns.Get(5).Label = "回収種別フラグ"
        Me.spd1_Main.Columns.Get(5).Width = 130.0!
        Me.spd1_Main.Columns.Get(6).Label = "回収種別"
        Me.spd1_Main.Columns.Get(6).Width = 66.0!
        Me.spd1_Main.Columns.Get(7).Label = "回収予定額"
        Me.spd1_Main.Columns.Get(7).Width = 110.0!
        Me.spd1_Main.Columns.Get(8).Label = "内買掛金"
        Me.spd1_Main.Columns.Get(8).Width = 110.0!
        Me.spd1_Main.Columns.Get(9).Label = "内未払金"
        Me.spd1_Main.Columns.Get(9).Width = 110.0!
        Me.spd1_Main.Columns.Get(10).Label = "請求先略名"
        Me.spd1_Main.Columns.Get(10).Width = 135.0!
        Me.spd1_Main.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spd1_Main.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.DefaultStyle.Parent = "DataAreaDefault"
        Me.spd1_Main.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.FilterBar.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.FilterBar.DefaultStyle.Parent = "FilterBarDefault"
        Me.spd1_Main.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.FilterBarHeaderStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.FilterBarHeaderStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.FilterBarHeaderStyle.Parent = "RowHeaderDefault"
        Me.spd1_Main.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.OperationMode = FarPoint.Win.Spread.OperationMode.RowMode
        Me.spd1_Main.RowHeader.Columns.Default.Resizable = False
        Me.spd1_Main.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.RowHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Main.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.SheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Main.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'btnDelete
        '
        Me.btnDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnDelete.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnDelete.ForeColor = System.Drawing.Color.White
        Me.btnDelete.Location = New System.Drawing.Point(12, 286)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(111, 26)
        Me.btnDelete.TabIndex = 3
        Me.btnDelete.Text = "選択行を削除"
        Me.btnDelete.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lblNyukinGrpKbn)
        Me.Panel1.Controls.Add(Me.lblTitle_NyukinGrpKbn)
        Me.Panel1.Controls.Add(Me.lblSeqskCdNm)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(772, 65)
        Me.Panel1.TabIndex = 4
        '
        'lblNyukinGrpKbn
        '
        Me.lblNyukinGrpKbn.AutoSize = True
        Me.lblNyukinGrpKbn.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNyukinGrpKbn.ForeColor = System.Drawing.Color.Black
        Me.lblNyukinGrpKbn.Location = New System.Drawing.Point(94, 46)
        Me.lblNyukinGrpKbn.Name = "lblNyukinGrpKbn"
        Me.lblNyukinGrpKbn.Size = New System.Drawing.Size(147, 13)
        Me.lblNyukinGrpKbn.TabIndex = 7
        Me.lblNyukinGrpKbn.Text = "ＫＫＫＫＫＫＫＫＫＫ"
        Me.lblNyukinGrpKbn.Visible = False
        '
        'lblTitle_NyukinGrpKbn
        '
        Me.lblTitle_NyukinGrpKbn.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTitle_NyukinGrpKbn.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTitle_NyukinGrpKbn.ForeColor = System.Drawing.Color.Black
        Me.lblTitle_NyukinGrpKbn.Location = New System.Drawing.Point(12, 43)
        Me.lblTitle_NyukinGrpKbn.Name = "lblTitle_NyukinGrpKbn"
        Me.lblTitle_NyukinGrpKbn.Size = New System.Drawing.Size(79, 19)
        Me.lblTitle_NyukinGrpKbn.TabIndex = 6
        Me.lblTitle_NyukinGrpKbn.Text = "入金ｸﾞﾙｰﾌﾟ"
        Me.lblTitle_NyukinGrpKbn.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblTitle_NyukinGrpKbn.Visible = False
        '
        'lblSeqskCdNm
        '
        Me.lblSeqskCdNm.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSeqskCdNm.ForeColor = System.Drawing.Color.Black
        Me.lblSeqskCdNm.Location = New System.Drawing.Point(94, 10)
        Me.lblSeqskCdNm.Name = "lblSeqskCdNm"
        Me.lblSeqskCdNm.Size = New System.Drawing.Size(560, 28)
        Me.lblSeqskCdNm.TabIndex = 3
        Me.lblSeqskCdNm.Text = "123456788901234　ＫＫＫＫＫＫＫＫＫＫＫＫ・・・"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(12, 6)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(79, 19)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "請求先"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CollectionScheduleForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(772, 313)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.Spread)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CollectionScheduleForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "回収予定一覧"
        CType(Me.Spread, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spd1_Main.FilterBarHeaderStyle.Locked = False
        Me.spd1_Main.FilterBar.DefaultStyle.Locked = False
        Me.spd1_Main.ColumnFooterSheetCornerStyle.Locked = False
        Me.spd1_Main.SheetCornerStyle.Locked = False
        Me.spd1_Main.ColumnFooter.DefaultStyle.Locked = False
        Me.spd1_Main.RowHeader.DefaultStyle.Locked = False
        Me.spd1_Main.ColumnHeader.DefaultStyle.Locked = False
        Me.spd1_Main.DefaultStyle.Locked = False
        Me.spd1_Main.Protect = True
        CType(Me.spd1_Main, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents Spread As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spd1_Main As FarPoint.Win.Spread.SheetView
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblSeqskCdNm As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblNyukinGrpKbn As System.Windows.Forms.Label
    Friend WithEvents lblTitle_NyukinGrpKbn As System.Windows.Forms.Label
End Class
