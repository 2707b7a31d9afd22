<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FRM_LS33_001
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

    Friend WithEvents pnlJoken As System.Windows.Forms.Panel
    Friend WithEvents lblTyohyoTitle As System.Windows.Forms.Label
    Friend WithEvents cboTyohyo As Ctl_GcColorCombo
    Friend WithEvents lblKikanTitle As System.Windows.Forms.Label
    Friend WithEvents txtKikanFr As Ctl_GcColorDate
    Friend WithEvents lblKikanKara As System.Windows.Forms.Label
    Friend WithEvents txtKikanTo As Ctl_GcColorDate
    Friend WithEvents lblSihskTitle As System.Windows.Forms.Label
    Friend WithEvents txtSihskCdFr As Ctl_GcCdBox
    Friend WithEvents lblSihskRmFr As System.Windows.Forms.Label
    Friend WithEvents lblSihskKara As System.Windows.Forms.Label
    Friend WithEvents txtSihskCdTo As Ctl_GcCdBox
    Friend WithEvents lblSihskRmTo As System.Windows.Forms.Label
    Friend WithEvents lblJigyouTitle As System.Windows.Forms.Label
    Friend WithEvents cboJigyou As Ctl_GcColorCombo
    Friend WithEvents lblZeiTitle As System.Windows.Forms.Label
    Friend WithEvents cboZeiSyutuHou As Ctl_GcColorCombo
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents spdMain As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spdMain_Sheet1 As FarPoint.Win.Spread.SheetView

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.pnlJoken = New System.Windows.Forms.Panel()
        Me.lblTyohyoTitle = New System.Windows.Forms.Label()
        Me.cboTyohyo = New Ctl_GcColorCombo(Me.components)
        Me.lblKikanTitle = New System.Windows.Forms.Label()
        Me.txtKikanFr = New Ctl_GcColorDate(Me.components)
        Me.lblKikanKara = New System.Windows.Forms.Label()
        Me.txtKikanTo = New Ctl_GcColorDate(Me.components)
        Me.lblSihskTitle = New System.Windows.Forms.Label()
        Me.txtSihskCdFr = New Ctl_GcCdBox(Me.components)
        Me.lblSihskRmFr = New System.Windows.Forms.Label()
        Me.lblSihskKara = New System.Windows.Forms.Label()
        Me.txtSihskCdTo = New Ctl_GcCdBox(Me.components)
        Me.lblSihskRmTo = New System.Windows.Forms.Label()
        Me.lblJigyouTitle = New System.Windows.Forms.Label()
        Me.cboJigyou = New Ctl_GcColorCombo(Me.components)
        Me.lblZeiTitle = New System.Windows.Forms.Label()
        Me.cboZeiSyutuHou = New Ctl_GcColorCombo(Me.components)
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.spdMain = New FarPoint.Win.Spread.FpSpread()
        Me.spdMain_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.pnlJoken.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlJoken
        '
        Me.pnlJoken.Controls.Add(Me.lblTyohyoTitle)
        Me.pnlJoken.Controls.Add(Me.cboTyohyo)
        Me.pnlJoken.Controls.Add(Me.lblKikanTitle)
        Me.pnlJoken.Controls.Add(Me.txtKikanFr)
        Me.pnlJoken.Controls.Add(Me.lblKikanKara)
        Me.pnlJoken.Controls.Add(Me.txtKikanTo)
        Me.pnlJoken.Controls.Add(Me.lblSihskTitle)
        Me.pnlJoken.Controls.Add(Me.txtSihskCdFr)
        Me.pnlJoken.Controls.Add(Me.lblSihskRmFr)
        Me.pnlJoken.Controls.Add(Me.lblSihskKara)
        Me.pnlJoken.Controls.Add(Me.txtSihskCdTo)
        Me.pnlJoken.Controls.Add(Me.lblSihskRmTo)
        Me.pnlJoken.Controls.Add(Me.lblJigyouTitle)
        Me.pnlJoken.Controls.Add(Me.cboJigyou)
        Me.pnlJoken.Controls.Add(Me.lblZeiTitle)
        Me.pnlJoken.Controls.Add(Me.cboZeiSyutuHou)
        Me.pnlJoken.Controls.Add(Me.btnSearch)
        Me.pnlJoken.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlJoken.Name = "pnlJoken"
        Me.pnlJoken.Size = New System.Drawing.Size(900, 92)
        Me.pnlJoken.TabIndex = 0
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
        Me.cboTyohyo.Location = New System.Drawing.Point(90, 7)
        Me.cboTyohyo.Name = "cboTyohyo"
        Me.cboTyohyo.Size = New System.Drawing.Size(230, 19)
        Me.cboTyohyo.TabIndex = 0
        '
        'lblKikanTitle
        '
        Me.lblKikanTitle.AutoSize = True
        Me.lblKikanTitle.Location = New System.Drawing.Point(8, 38)
        Me.lblKikanTitle.Name = "lblKikanTitle"
        Me.lblKikanTitle.Text = "対象期間"
        '
        'txtKikanFr
        '
        Me.txtKikanFr.Location = New System.Drawing.Point(90, 35)
        Me.txtKikanFr.Name = "txtKikanFr"
        Me.txtKikanFr.Size = New System.Drawing.Size(100, 19)
        Me.txtKikanFr.TabIndex = 1
        '
        'lblKikanKara
        '
        Me.lblKikanKara.AutoSize = True
        Me.lblKikanKara.Location = New System.Drawing.Point(196, 38)
        Me.lblKikanKara.Name = "lblKikanKara"
        Me.lblKikanKara.Text = "～"
        '
        'txtKikanTo
        '
        Me.txtKikanTo.Location = New System.Drawing.Point(220, 35)
        Me.txtKikanTo.Name = "txtKikanTo"
        Me.txtKikanTo.Size = New System.Drawing.Size(100, 19)
        Me.txtKikanTo.TabIndex = 2
        '
        'lblSihskTitle
        '
        Me.lblSihskTitle.AutoSize = True
        Me.lblSihskTitle.Location = New System.Drawing.Point(8, 66)
        Me.lblSihskTitle.Name = "lblSihskTitle"
        Me.lblSihskTitle.Text = "支払先"
        '
        'txtSihskCdFr
        '
        Me.txtSihskCdFr.Location = New System.Drawing.Point(90, 63)
        Me.txtSihskCdFr.MaxLength = 14
        Me.txtSihskCdFr.Name = "txtSihskCdFr"
        Me.txtSihskCdFr.orgLabelRm = Me.lblSihskRmFr
        Me.txtSihskCdFr.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtSihskCdFr.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Sihsk
        Me.txtSihskCdFr.Size = New System.Drawing.Size(110, 19)
        Me.txtSihskCdFr.TabIndex = 3
        '
        'lblSihskRmFr
        '
        Me.lblSihskRmFr.AutoSize = True
        Me.lblSihskRmFr.Location = New System.Drawing.Point(204, 66)
        Me.lblSihskRmFr.Name = "lblSihskRmFr"
        '
        'lblSihskKara
        '
        Me.lblSihskKara.AutoSize = True
        Me.lblSihskKara.Location = New System.Drawing.Point(330, 66)
        Me.lblSihskKara.Name = "lblSihskKara"
        Me.lblSihskKara.Text = "～"
        '
        'txtSihskCdTo
        '
        Me.txtSihskCdTo.Location = New System.Drawing.Point(354, 63)
        Me.txtSihskCdTo.MaxLength = 14
        Me.txtSihskCdTo.Name = "txtSihskCdTo"
        Me.txtSihskCdTo.orgLabelRm = Me.lblSihskRmTo
        Me.txtSihskCdTo.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtSihskCdTo.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Sihsk
        Me.txtSihskCdTo.Size = New System.Drawing.Size(110, 19)
        Me.txtSihskCdTo.TabIndex = 4
        '
        'lblSihskRmTo
        '
        Me.lblSihskRmTo.AutoSize = True
        Me.lblSihskRmTo.Location = New System.Drawing.Point(468, 66)
        Me.lblSihskRmTo.Name = "lblSihskRmTo"
        '
        'lblJigyouTitle
        '
        Me.lblJigyouTitle.AutoSize = True
        Me.lblJigyouTitle.Location = New System.Drawing.Point(350, 10)
        Me.lblJigyouTitle.Name = "lblJigyouTitle"
        Me.lblJigyouTitle.Text = "支払先の事業所"
        '
        'cboJigyou
        '
        Me.cboJigyou.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJigyou.Location = New System.Drawing.Point(460, 7)
        Me.cboJigyou.Name = "cboJigyou"
        Me.cboJigyou.Size = New System.Drawing.Size(150, 19)
        Me.cboJigyou.TabIndex = 5
        '
        'lblZeiTitle
        '
        Me.lblZeiTitle.AutoSize = True
        Me.lblZeiTitle.Location = New System.Drawing.Point(350, 38)
        Me.lblZeiTitle.Name = "lblZeiTitle"
        Me.lblZeiTitle.Text = "税表示"
        '
        'cboZeiSyutuHou
        '
        Me.cboZeiSyutuHou.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboZeiSyutuHou.Location = New System.Drawing.Point(460, 35)
        Me.cboZeiSyutuHou.Name = "cboZeiSyutuHou"
        Me.cboZeiSyutuHou.Size = New System.Drawing.Size(150, 19)
        Me.cboZeiSyutuHou.TabIndex = 6
        '
        'btnSearch
        '
        Me.btnSearch.BackColor = System.Drawing.Color.FromArgb(51, 153, 153)
        Me.btnSearch.ForeColor = System.Drawing.Color.White
        Me.btnSearch.Location = New System.Drawing.Point(700, 4)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(100, 27)
        Me.btnSearch.UseVisualStyleBackColor = False
        Me.btnSearch.TabIndex = 7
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
        Me.spdMain_Sheet1.SheetName = "未払残高一覧表"
        Me.spdMain_Sheet1.RowCount = 0
        Me.spdMain_Sheet1.ColumnCount = 0
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.spdMain)
        Me.pnl1.Controls.Add(Me.pnlJoken)
        '
        'FRM_LS33_001
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1160, 640)
        Me.lblFrmTitle.Text = "未払残高一覧表"
        Me.Name = "FRM_LS33_001"
        Me.Text = "未払残高一覧表"
        Me.pnlJoken.ResumeLayout(False)
        Me.pnlJoken.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
