<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FRM_LU02_001
    Inherits JokenListFormBase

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

    Friend WithEvents pnlJoken As System.Windows.Forms.Panel
    Friend WithEvents lblJokenTitle As System.Windows.Forms.Label
    Friend WithEvents cboJoken As Ctl_GcColorCombo
    Friend WithEvents lblDenYmdTitle As System.Windows.Forms.Label
    Friend WithEvents txtDenYmdFr As Ctl_GcColorDate
    Friend WithEvents lblDenYmdKara As System.Windows.Forms.Label
    Friend WithEvents txtDenYmdTo As Ctl_GcColorDate
    Friend WithEvents lblSeqskTitle As System.Windows.Forms.Label
    Friend WithEvents txtSeqskCd As Ctl_GcCdBox
    Friend WithEvents lblSeqskRm As System.Windows.Forms.Label
    Friend WithEvents btnHozonNamae As System.Windows.Forms.Button
    Friend WithEvents btnHozonUwagaki As System.Windows.Forms.Button
    Friend WithEvents btnHozonSakujo As System.Windows.Forms.Button
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents spdMain As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spdMain_Sheet1 As FarPoint.Win.Spread.SheetView

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.pnlJoken = New System.Windows.Forms.Panel()
        Me.lblJokenTitle = New System.Windows.Forms.Label()
        Me.cboJoken = New Ctl_GcColorCombo(Me.components)
        Me.lblDenYmdTitle = New System.Windows.Forms.Label()
        Me.txtDenYmdFr = New Ctl_GcColorDate(Me.components)
        Me.lblDenYmdKara = New System.Windows.Forms.Label()
        Me.txtDenYmdTo = New Ctl_GcColorDate(Me.components)
        Me.lblSeqskTitle = New System.Windows.Forms.Label()
        Me.txtSeqskCd = New Ctl_GcCdBox(Me.components)
        Me.lblSeqskRm = New System.Windows.Forms.Label()
        Me.btnHozonNamae = New System.Windows.Forms.Button()
        Me.btnHozonUwagaki = New System.Windows.Forms.Button()
        Me.btnHozonSakujo = New System.Windows.Forms.Button()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.spdMain = New FarPoint.Win.Spread.FpSpread()
        Me.spdMain_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.pnlJoken.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlJoken
        '
        Me.pnlJoken.Controls.Add(Me.lblJokenTitle)
        Me.pnlJoken.Controls.Add(Me.cboJoken)
        Me.pnlJoken.Controls.Add(Me.lblDenYmdTitle)
        Me.pnlJoken.Controls.Add(Me.txtDenYmdFr)
        Me.pnlJoken.Controls.Add(Me.lblDenYmdKara)
        Me.pnlJoken.Controls.Add(Me.txtDenYmdTo)
        Me.pnlJoken.Controls.Add(Me.lblSeqskTitle)
        Me.pnlJoken.Controls.Add(Me.txtSeqskCd)
        Me.pnlJoken.Controls.Add(Me.lblSeqskRm)
        Me.pnlJoken.Controls.Add(Me.btnHozonNamae)
        Me.pnlJoken.Controls.Add(Me.btnHozonUwagaki)
        Me.pnlJoken.Controls.Add(Me.btnHozonSakujo)
        Me.pnlJoken.Controls.Add(Me.btnSearch)
        Me.pnlJoken.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlJoken.Name = "pnlJoken"
        Me.pnlJoken.Size = New System.Drawing.Size(900, 64)
        Me.pnlJoken.TabIndex = 0
        '
        'lblJokenTitle
        '
        Me.lblJokenTitle.AutoSize = True
        Me.lblJokenTitle.Location = New System.Drawing.Point(8, 10)
        Me.lblJokenTitle.Name = "lblJokenTitle"
        Me.lblJokenTitle.Text = "条件名"
        '
        'cboJoken
        '
        Me.cboJoken.Location = New System.Drawing.Point(80, 7)
        Me.cboJoken.Name = "cboJoken"
        Me.cboJoken.Size = New System.Drawing.Size(260, 19)
        Me.cboJoken.TabIndex = 0
        '
        'lblDenYmdTitle
        '
        Me.lblDenYmdTitle.AutoSize = True
        Me.lblDenYmdTitle.Location = New System.Drawing.Point(8, 38)
        Me.lblDenYmdTitle.Name = "lblDenYmdTitle"
        Me.lblDenYmdTitle.Text = "入金日"
        '
        'txtDenYmdFr
        '
        Me.txtDenYmdFr.Location = New System.Drawing.Point(80, 35)
        Me.txtDenYmdFr.Name = "txtDenYmdFr"
        Me.txtDenYmdFr.Size = New System.Drawing.Size(100, 19)
        Me.txtDenYmdFr.TabIndex = 1
        '
        'lblDenYmdKara
        '
        Me.lblDenYmdKara.AutoSize = True
        Me.lblDenYmdKara.Location = New System.Drawing.Point(184, 38)
        Me.lblDenYmdKara.Name = "lblDenYmdKara"
        Me.lblDenYmdKara.Text = "～"
        '
        'txtDenYmdTo
        '
        Me.txtDenYmdTo.Location = New System.Drawing.Point(204, 35)
        Me.txtDenYmdTo.Name = "txtDenYmdTo"
        Me.txtDenYmdTo.Size = New System.Drawing.Size(100, 19)
        Me.txtDenYmdTo.TabIndex = 2
        '
        'lblSeqskTitle
        '
        Me.lblSeqskTitle.AutoSize = True
        Me.lblSeqskTitle.Location = New System.Drawing.Point(330, 38)
        Me.lblSeqskTitle.Name = "lblSeqskTitle"
        Me.lblSeqskTitle.Text = "請求先"
        '
        'txtSeqskCd
        '
        Me.txtSeqskCd.Location = New System.Drawing.Point(390, 35)
        Me.txtSeqskCd.MaxLength = 14
        Me.txtSeqskCd.Name = "txtSeqskCd"
        Me.txtSeqskCd.orgLabelRm = Me.lblSeqskRm
        Me.txtSeqskCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Seqsk
        Me.txtSeqskCd.Size = New System.Drawing.Size(110, 19)
        Me.txtSeqskCd.TabIndex = 3
        '
        'lblSeqskRm
        '
        Me.lblSeqskRm.AutoSize = True
        Me.lblSeqskRm.Location = New System.Drawing.Point(506, 38)
        Me.lblSeqskRm.Name = "lblSeqskRm"
        '
        'btnHozonNamae
        '
        Me.btnHozonNamae.BackColor = System.Drawing.Color.FromArgb(51, 153, 153)
        Me.btnHozonNamae.ForeColor = System.Drawing.Color.White
        Me.btnHozonNamae.Location = New System.Drawing.Point(346, 4)
        Me.btnHozonNamae.Name = "btnHozonNamae"
        Me.btnHozonNamae.Size = New System.Drawing.Size(150, 27)
        Me.btnHozonNamae.UseVisualStyleBackColor = False
        Me.btnHozonNamae.TabIndex = 5
        Me.btnHozonNamae.Text = "名前を付けて保存(&A)"
        '
        'btnHozonUwagaki
        '
        Me.btnHozonUwagaki.BackColor = System.Drawing.Color.FromArgb(51, 153, 153)
        Me.btnHozonUwagaki.ForeColor = System.Drawing.Color.White
        Me.btnHozonUwagaki.Location = New System.Drawing.Point(500, 4)
        Me.btnHozonUwagaki.Name = "btnHozonUwagaki"
        Me.btnHozonUwagaki.Size = New System.Drawing.Size(95, 27)
        Me.btnHozonUwagaki.UseVisualStyleBackColor = False
        Me.btnHozonUwagaki.TabIndex = 6
        Me.btnHozonUwagaki.Text = "上書保存(&S)"
        '
        'btnHozonSakujo
        '
        Me.btnHozonSakujo.BackColor = System.Drawing.Color.FromArgb(51, 153, 153)
        Me.btnHozonSakujo.ForeColor = System.Drawing.Color.White
        Me.btnHozonSakujo.Location = New System.Drawing.Point(599, 4)
        Me.btnHozonSakujo.Name = "btnHozonSakujo"
        Me.btnHozonSakujo.Size = New System.Drawing.Size(95, 27)
        Me.btnHozonSakujo.UseVisualStyleBackColor = False
        Me.btnHozonSakujo.TabIndex = 7
        Me.btnHozonSakujo.Text = "削除(&D)"
        '
        'btnSearch
        '
        Me.btnSearch.BackColor = System.Drawing.Color.FromArgb(51, 153, 153)
        Me.btnSearch.ForeColor = System.Drawing.Color.White
        Me.btnSearch.Location = New System.Drawing.Point(700, 4)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(100, 27)
        Me.btnSearch.UseVisualStyleBackColor = False
        Me.btnSearch.TabIndex = 4
        Me.btnSearch.Text = "集計(F1)"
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
        Me.spdMain_Sheet1.RowCount = 0
        Me.spdMain_Sheet1.ColumnCount = 0
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.spdMain)
        Me.pnl1.Controls.Add(Me.pnlJoken)
        '
        'FRM_LU02_001
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(920, 640)
        Me.lblFrmTitle.Text = "入金明細表"
        Me.Name = "FRM_LU02_001"
        Me.Text = "入金明細表"
        Me.pnlJoken.ResumeLayout(False)
        Me.pnlJoken.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
