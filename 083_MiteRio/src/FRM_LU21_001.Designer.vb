<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FRM_LU21_001
    Inherits DetailListFormBase

    <System.Diagnostics.DebuggerNonUserCode()>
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

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblTyohyoTitle As System.Windows.Forms.Label
    Friend WithEvents cboTyohyo As Ctl_GcColorCombo
    Friend WithEvents lblYoteiTukiTitle As System.Windows.Forms.Label
    Friend WithEvents txtYoteituki As Ctl_GcColorDate_NoFormat
    Friend WithEvents lblKikan As System.Windows.Forms.Label
    Friend WithEvents lblSeqskTitle As System.Windows.Forms.Label
    Friend WithEvents txtSeqskCdFr As Ctl_GcCdBox
    Friend WithEvents lblSeqskRmFr As System.Windows.Forms.Label
    Friend WithEvents lblSeqskKara As System.Windows.Forms.Label
    Friend WithEvents txtSeqskCdTo As Ctl_GcCdBox
    Friend WithEvents lblSeqskRmTo As System.Windows.Forms.Label
    Friend WithEvents lblNyukinGrpTitle As System.Windows.Forms.Label
    Friend WithEvents cboNyukinGrpKbn As Ctl_GcColorCombo
    Friend WithEvents lblJigyouTitle As System.Windows.Forms.Label
    Friend WithEvents cboJigyou As Ctl_GcColorCombo
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents btnSyosai As System.Windows.Forms.Button
    Friend WithEvents spdMain As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spdMain_Sheet1 As FarPoint.Win.Spread.SheetView

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DateYearDisplayField1 As New GrapeCity.Win.Editors.Fields.DateYearDisplayField()
        Dim DateLiteralDisplayField1 As New GrapeCity.Win.Editors.Fields.DateLiteralDisplayField()
        Dim DateMonthDisplayField1 As New GrapeCity.Win.Editors.Fields.DateMonthDisplayField()
        Dim DateLiteralDisplayField2 As New GrapeCity.Win.Editors.Fields.DateLiteralDisplayField()
        Dim DateYearField1 As New GrapeCity.Win.Editors.Fields.DateYearField()
        Dim DateMonthField1 As New GrapeCity.Win.Editors.Fields.DateMonthField()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblTyohyoTitle = New System.Windows.Forms.Label()
        Me.cboTyohyo = New Ctl_GcColorCombo(Me.components)
        Me.lblYoteiTukiTitle = New System.Windows.Forms.Label()
        Me.txtYoteituki = New Ctl_GcColorDate_NoFormat(Me.components)
        Me.lblKikan = New System.Windows.Forms.Label()
        Me.lblSeqskTitle = New System.Windows.Forms.Label()
        Me.txtSeqskCdFr = New Ctl_GcCdBox(Me.components)
        Me.lblSeqskRmFr = New System.Windows.Forms.Label()
        Me.lblSeqskKara = New System.Windows.Forms.Label()
        Me.txtSeqskCdTo = New Ctl_GcCdBox(Me.components)
        Me.lblSeqskRmTo = New System.Windows.Forms.Label()
        Me.lblNyukinGrpTitle = New System.Windows.Forms.Label()
        Me.cboNyukinGrpKbn = New Ctl_GcColorCombo(Me.components)
        Me.lblJigyouTitle = New System.Windows.Forms.Label()
        Me.cboJigyou = New Ctl_GcColorCombo(Me.components)
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.btnSyosai = New System.Windows.Forms.Button()
        Me.spdMain = New FarPoint.Win.Spread.FpSpread()
        Me.spdMain_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.Panel1.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lblTyohyoTitle)
        Me.Panel1.Controls.Add(Me.cboTyohyo)
        Me.Panel1.Controls.Add(Me.lblYoteiTukiTitle)
        Me.Panel1.Controls.Add(Me.txtYoteituki)
        Me.Panel1.Controls.Add(Me.lblKikan)
        Me.Panel1.Controls.Add(Me.lblSeqskTitle)
        Me.Panel1.Controls.Add(Me.txtSeqskCdFr)
        Me.Panel1.Controls.Add(Me.lblSeqskRmFr)
        Me.Panel1.Controls.Add(Me.lblSeqskKara)
        Me.Panel1.Controls.Add(Me.txtSeqskCdTo)
        Me.Panel1.Controls.Add(Me.lblSeqskRmTo)
        Me.Panel1.Controls.Add(Me.lblNyukinGrpTitle)
        Me.Panel1.Controls.Add(Me.cboNyukinGrpKbn)
        Me.Panel1.Controls.Add(Me.lblJigyouTitle)
        Me.Panel1.Controls.Add(Me.cboJigyou)
        Me.Panel1.Controls.Add(Me.btnSearch)
        Me.Panel1.Controls.Add(Me.btnSyosai)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(900, 110)
        Me.Panel1.TabIndex = 0
        '
        'lblTyohyoTitle
        '
        Me.lblTyohyoTitle.AutoSize = True
        Me.lblTyohyoTitle.Location = New System.Drawing.Point(8, 10)
        Me.lblTyohyoTitle.Name = "lblTyohyoTitle"
        Me.lblTyohyoTitle.Text = "帳票種別"
        '
        'cboTyohyo
        '
        Me.cboTyohyo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTyohyo.Location = New System.Drawing.Point(100, 7)
        Me.cboTyohyo.Name = "cboTyohyo"
        Me.cboTyohyo.Size = New System.Drawing.Size(220, 19)
        Me.cboTyohyo.TabIndex = 0
        '
        'lblYoteiTukiTitle
        '
        Me.lblYoteiTukiTitle.AutoSize = True
        Me.lblYoteiTukiTitle.Location = New System.Drawing.Point(8, 35)
        Me.lblYoteiTukiTitle.Name = "lblYoteiTukiTitle"
        Me.lblYoteiTukiTitle.Text = "回収予定月"
        '
        'txtYoteituki
        '
        DateLiteralDisplayField1.Text = "年"
        DateLiteralDisplayField2.Text = "月"
        Me.txtYoteituki.DisplayFields.AddRange(New GrapeCity.Win.Editors.Fields.DateDisplayField() {DateYearDisplayField1, DateLiteralDisplayField1, DateMonthDisplayField1, DateLiteralDisplayField2})
        Me.txtYoteituki.Fields.AddRange(New GrapeCity.Win.Editors.Fields.DateField() {DateYearField1, DateMonthField1})
        Me.txtYoteituki.Location = New System.Drawing.Point(100, 32)
        Me.txtYoteituki.Name = "txtYoteituki"
        Me.txtYoteituki.Size = New System.Drawing.Size(100, 19)
        Me.txtYoteituki.TabIndex = 1
        '
        'lblKikan
        '
        Me.lblKikan.AutoSize = True
        Me.lblKikan.Location = New System.Drawing.Point(210, 35)
        Me.lblKikan.Name = "lblKikan"
        '
        'lblSeqskTitle
        '
        Me.lblSeqskTitle.AutoSize = True
        Me.lblSeqskTitle.Location = New System.Drawing.Point(8, 60)
        Me.lblSeqskTitle.Name = "lblSeqskTitle"
        Me.lblSeqskTitle.Text = "請求先"
        '
        'txtSeqskCdFr
        '
        Me.txtSeqskCdFr.Location = New System.Drawing.Point(100, 57)
        Me.txtSeqskCdFr.MaxLength = 14
        Me.txtSeqskCdFr.Name = "txtSeqskCdFr"
        Me.txtSeqskCdFr.orgLabelRm = Me.lblSeqskRmFr
        Me.txtSeqskCdFr.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Seqsk
        Me.txtSeqskCdFr.Size = New System.Drawing.Size(110, 19)
        Me.txtSeqskCdFr.TabIndex = 2
        '
        'lblSeqskRmFr
        '
        Me.lblSeqskRmFr.AutoSize = True
        Me.lblSeqskRmFr.Location = New System.Drawing.Point(215, 60)
        Me.lblSeqskRmFr.Name = "lblSeqskRmFr"
        '
        'lblSeqskKara
        '
        Me.lblSeqskKara.AutoSize = True
        Me.lblSeqskKara.Location = New System.Drawing.Point(360, 60)
        Me.lblSeqskKara.Name = "lblSeqskKara"
        Me.lblSeqskKara.Text = "～"
        '
        'txtSeqskCdTo
        '
        Me.txtSeqskCdTo.Location = New System.Drawing.Point(385, 57)
        Me.txtSeqskCdTo.MaxLength = 14
        Me.txtSeqskCdTo.Name = "txtSeqskCdTo"
        Me.txtSeqskCdTo.orgLabelRm = Me.lblSeqskRmTo
        Me.txtSeqskCdTo.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Seqsk
        Me.txtSeqskCdTo.Size = New System.Drawing.Size(110, 19)
        Me.txtSeqskCdTo.TabIndex = 3
        '
        'lblSeqskRmTo
        '
        Me.lblSeqskRmTo.AutoSize = True
        Me.lblSeqskRmTo.Location = New System.Drawing.Point(500, 60)
        Me.lblSeqskRmTo.Name = "lblSeqskRmTo"
        '
        'lblNyukinGrpTitle
        '
        Me.lblNyukinGrpTitle.AutoSize = True
        Me.lblNyukinGrpTitle.Location = New System.Drawing.Point(8, 85)
        Me.lblNyukinGrpTitle.Name = "lblNyukinGrpTitle"
        Me.lblNyukinGrpTitle.Text = "入金グループ"
        '
        'cboNyukinGrpKbn
        '
        Me.cboNyukinGrpKbn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNyukinGrpKbn.Location = New System.Drawing.Point(100, 82)
        Me.cboNyukinGrpKbn.Name = "cboNyukinGrpKbn"
        Me.cboNyukinGrpKbn.Size = New System.Drawing.Size(110, 19)
        Me.cboNyukinGrpKbn.TabIndex = 4
        '
        'lblJigyouTitle
        '
        Me.lblJigyouTitle.AutoSize = True
        Me.lblJigyouTitle.Location = New System.Drawing.Point(230, 85)
        Me.lblJigyouTitle.Name = "lblJigyouTitle"
        Me.lblJigyouTitle.Text = "請求先の事業所"
        '
        'cboJigyou
        '
        Me.cboJigyou.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJigyou.Location = New System.Drawing.Point(340, 82)
        Me.cboJigyou.Name = "cboJigyou"
        Me.cboJigyou.Size = New System.Drawing.Size(126, 19)
        Me.cboJigyou.TabIndex = 5
        '
        'btnSearch
        '
        Me.btnSearch.BackColor = System.Drawing.Color.FromArgb(51, 153, 153)
        Me.btnSearch.ForeColor = System.Drawing.Color.White
        Me.btnSearch.Location = New System.Drawing.Point(680, 45)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(100, 27)
        Me.btnSearch.UseVisualStyleBackColor = False
        Me.btnSearch.TabIndex = 6
        Me.btnSearch.Text = "集計(F1)"
        '
        'btnSyosai
        '
        Me.btnSyosai.BackColor = System.Drawing.Color.FromArgb(51, 153, 153)
        Me.btnSyosai.ForeColor = System.Drawing.Color.White
        Me.btnSyosai.Location = New System.Drawing.Point(786, 45)
        Me.btnSyosai.Name = "btnSyosai"
        Me.btnSyosai.Size = New System.Drawing.Size(100, 27)
        Me.btnSyosai.UseVisualStyleBackColor = False
        Me.btnSyosai.TabIndex = 7
        Me.btnSyosai.Text = "詳細設定(&S)"
        '
        'spdMain
        '
        Me.spdMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spdMain.Name = "spdMain"
        Me.spdMain.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spdMain_Sheet1})
        Me.spdMain.TabIndex = 1
        '
        'spdMain_Sheet1
        '
        Me.spdMain_Sheet1.SheetName = "Sheet1"
        Me.spdMain_Sheet1.ColumnCount = 12
        Me.spdMain_Sheet1.ColumnHeader.RowCount = 2
        Me.spdMain_Sheet1.RowCount = 0
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 0).RowSpan = 2
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "請求先コード"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 1).RowSpan = 2
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "請求先略名"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 2).ColumnSpan = 3
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "X月回収実績"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 5).ColumnSpan = 4
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "滞留額"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 9).ColumnSpan = 3
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 9).Value = "回収予定"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 0).Value = "請求先コード"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 1).Value = "請求先略名"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 2).Value = "要回収額"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 3).Value = "回収額"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 4).Value = "回収率"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 5).Value = "X月以前"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 6).Value = "X月分"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 7).Value = "X月分"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 8).Value = "合計"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 9).Value = "X月以前"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 10).Value = "当月予定"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 11).Value = "翌月以降"
        Me.spdMain_Sheet1.Columns.Get(0).Width = 105.0!
        Me.spdMain_Sheet1.Columns.Get(1).Width = 155.0!
        Me.spdMain_Sheet1.Columns.Get(2).Width = 95.0!
        Me.spdMain_Sheet1.Columns.Get(3).Width = 95.0!
        Me.spdMain_Sheet1.Columns.Get(4).Width = 60.0!
        Me.spdMain_Sheet1.Columns.Get(5).Width = 95.0!
        Me.spdMain_Sheet1.Columns.Get(6).Width = 95.0!
        Me.spdMain_Sheet1.Columns.Get(7).Width = 95.0!
        Me.spdMain_Sheet1.Columns.Get(8).Width = 95.0!
        Me.spdMain_Sheet1.Columns.Get(9).Width = 95.0!
        Me.spdMain_Sheet1.Columns.Get(10).Width = 95.0!
        Me.spdMain_Sheet1.Columns.Get(11).Width = 95.0!
        Me.spdMain_Sheet1.FrozenColumnCount = 2
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.spdMain)
        Me.pnl1.Controls.Add(Me.Panel1)
        '
        'FRM_LU21_001
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1000, 640)
        Me.lblFrmTitle.Text = "回収状況一覧表"
        Me.Name = "FRM_LU21_001"
        Me.Text = "回収状況一覧表"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
