<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_FK03_NYK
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.pnlJoken = New System.Windows.Forms.Panel()
        Me.lblDenNo_Title = New System.Windows.Forms.Label()
        Me.txtDenNo_Fr = New MiteRio.Ctl_GcColorText()
        Me.lblDenNo_Between = New System.Windows.Forms.Label()
        Me.txtDenNo_To = New MiteRio.Ctl_GcColorText()
        Me.lblDenYmd_Title = New System.Windows.Forms.Label()
        Me.txtDenYmd_Fr = New MiteRio.Ctl_GcColorText()
        Me.lblDenYmd_Between = New System.Windows.Forms.Label()
        Me.txtDenYmd_To = New MiteRio.Ctl_GcColorText()
        Me.lblTokskCd_Title = New System.Windows.Forms.Label()
        Me.txtTokskCd = New MiteRio.Ctl_GcColorText()
        Me.chkLogData_Include = New MiteRio.Ctl_ColorCheck()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.spd1 = New FarPoint.Win.Spread.FpSpread()
        Me.spd1_Main = New FarPoint.Win.Spread.SheetView()
        Me.pnlFoot = New System.Windows.Forms.Panel()
        Me.btnSelect = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.pnlJoken.SuspendLayout()
        Me.pnlFoot.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlJoken
        '
        Me.pnlJoken.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlJoken.Controls.Add(Me.lblDenNo_Title)
        Me.pnlJoken.Controls.Add(Me.txtDenNo_Fr)
        Me.pnlJoken.Controls.Add(Me.lblDenNo_Between)
        Me.pnlJoken.Controls.Add(Me.txtDenNo_To)
        Me.pnlJoken.Controls.Add(Me.lblDenYmd_Title)
        Me.pnlJoken.Controls.Add(Me.txtDenYmd_Fr)
        Me.pnlJoken.Controls.Add(Me.lblDenYmd_Between)
        Me.pnlJoken.Controls.Add(Me.txtDenYmd_To)
        Me.pnlJoken.Controls.Add(Me.lblTokskCd_Title)
        Me.pnlJoken.Controls.Add(Me.txtTokskCd)
        Me.pnlJoken.Controls.Add(Me.chkLogData_Include)
        Me.pnlJoken.Controls.Add(Me.btnSearch)
        Me.pnlJoken.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlJoken.Location = New System.Drawing.Point(0, 0)
        Me.pnlJoken.Name = "pnlJoken"
        Me.pnlJoken.Size = New System.Drawing.Size(860, 62)
        Me.pnlJoken.TabIndex = 0
        '
        'lblDenNo_Title
        '
        Me.lblDenNo_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblDenNo_Title.Location = New System.Drawing.Point(8, 6)
        Me.lblDenNo_Title.Name = "lblDenNo_Title"
        Me.lblDenNo_Title.Size = New System.Drawing.Size(84, 19)
        Me.lblDenNo_Title.Text = "伝票No"
        Me.lblDenNo_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtDenNo_Fr
        '
        Me.txtDenNo_Fr.Location = New System.Drawing.Point(92, 6)
        Me.txtDenNo_Fr.MaxLength = 9
        Me.txtDenNo_Fr.Name = "txtDenNo_Fr"
        Me.txtDenNo_Fr.Size = New System.Drawing.Size(80, 19)
        Me.txtDenNo_Fr.TabIndex = 0
        '
        'lblDenNo_Between
        '
        Me.lblDenNo_Between.Location = New System.Drawing.Point(174, 6)
        Me.lblDenNo_Between.Name = "lblDenNo_Between"
        Me.lblDenNo_Between.Size = New System.Drawing.Size(20, 19)
        Me.lblDenNo_Between.Text = "～"
        Me.lblDenNo_Between.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtDenNo_To
        '
        Me.txtDenNo_To.Location = New System.Drawing.Point(196, 6)
        Me.txtDenNo_To.MaxLength = 9
        Me.txtDenNo_To.Name = "txtDenNo_To"
        Me.txtDenNo_To.Size = New System.Drawing.Size(80, 19)
        Me.txtDenNo_To.TabIndex = 1
        '
        'lblDenYmd_Title
        '
        Me.lblDenYmd_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblDenYmd_Title.Location = New System.Drawing.Point(292, 6)
        Me.lblDenYmd_Title.Name = "lblDenYmd_Title"
        Me.lblDenYmd_Title.Size = New System.Drawing.Size(84, 19)
        Me.lblDenYmd_Title.Text = "伝票日付"
        Me.lblDenYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtDenYmd_Fr
        '
        Me.txtDenYmd_Fr.Location = New System.Drawing.Point(376, 6)
        Me.txtDenYmd_Fr.MaxLength = 10
        Me.txtDenYmd_Fr.Name = "txtDenYmd_Fr"
        Me.txtDenYmd_Fr.Size = New System.Drawing.Size(90, 19)
        Me.txtDenYmd_Fr.TabIndex = 2
        '
        'lblDenYmd_Between
        '
        Me.lblDenYmd_Between.Location = New System.Drawing.Point(468, 6)
        Me.lblDenYmd_Between.Name = "lblDenYmd_Between"
        Me.lblDenYmd_Between.Size = New System.Drawing.Size(20, 19)
        Me.lblDenYmd_Between.Text = "～"
        Me.lblDenYmd_Between.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtDenYmd_To
        '
        Me.txtDenYmd_To.Location = New System.Drawing.Point(490, 6)
        Me.txtDenYmd_To.MaxLength = 10
        Me.txtDenYmd_To.Name = "txtDenYmd_To"
        Me.txtDenYmd_To.Size = New System.Drawing.Size(90, 19)
        Me.txtDenYmd_To.TabIndex = 3
        '
        'lblTokskCd_Title
        '
        Me.lblTokskCd_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTokskCd_Title.Location = New System.Drawing.Point(8, 32)
        Me.lblTokskCd_Title.Name = "lblTokskCd_Title"
        Me.lblTokskCd_Title.Size = New System.Drawing.Size(84, 19)
        Me.lblTokskCd_Title.Text = "得意先"
        Me.lblTokskCd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTokskCd
        '
        Me.txtTokskCd.Location = New System.Drawing.Point(92, 32)
        Me.txtTokskCd.MaxLength = 20
        Me.txtTokskCd.Name = "txtTokskCd"
        Me.txtTokskCd.Size = New System.Drawing.Size(120, 19)
        Me.txtTokskCd.TabIndex = 4
        '
        'chkLogData_Include
        '
        Me.chkLogData_Include.Location = New System.Drawing.Point(292, 32)
        Me.chkLogData_Include.Name = "chkLogData_Include"
        Me.chkLogData_Include.Size = New System.Drawing.Size(160, 19)
        Me.chkLogData_Include.TabIndex = 5
        Me.chkLogData_Include.Text = "削除した伝票も含む"
        '
        'btnSearch
        '
        Me.btnSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSearch.ForeColor = System.Drawing.Color.White
        Me.btnSearch.Location = New System.Drawing.Point(740, 28)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(110, 27)
        Me.btnSearch.TabIndex = 6
        Me.btnSearch.Text = "検索(F1)"
        Me.btnSearch.UseVisualStyleBackColor = False
        '
        'spd1
        '
        Me.spd1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spd1.Name = "spd1"
        Me.spd1.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spd1_Main})
        Me.spd1.TabIndex = 1
        '
        'spd1_Main
        '
        Me.spd1_Main.SheetName = "Main"
        '
        'pnlFoot
        '
        Me.pnlFoot.Controls.Add(Me.btnSelect)
        Me.pnlFoot.Controls.Add(Me.btnCancel)
        Me.pnlFoot.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlFoot.Name = "pnlFoot"
        Me.pnlFoot.Size = New System.Drawing.Size(860, 36)
        Me.pnlFoot.TabIndex = 2
        '
        'btnSelect
        '
        Me.btnSelect.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSelect.ForeColor = System.Drawing.Color.White
        Me.btnSelect.Location = New System.Drawing.Point(628, 4)
        Me.btnSelect.Name = "btnSelect"
        Me.btnSelect.Size = New System.Drawing.Size(110, 27)
        Me.btnSelect.TabIndex = 0
        Me.btnSelect.Text = "選択(F5)"
        Me.btnSelect.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.Location = New System.Drawing.Point(740, 4)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(110, 27)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "終了(Esc)"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'FRM_FK03_NYK
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(860, 420)
        Me.Controls.Add(Me.spd1)
        Me.Controls.Add(Me.pnlFoot)
        Me.Controls.Add(Me.pnlJoken)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_FK03_NYK"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "入金伝票検索"
        Me.pnlJoken.ResumeLayout(False)
        Me.pnlFoot.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents pnlJoken As System.Windows.Forms.Panel
    Friend WithEvents lblDenNo_Title As System.Windows.Forms.Label
    Friend WithEvents txtDenNo_Fr As MiteRio.Ctl_GcColorText
    Friend WithEvents lblDenNo_Between As System.Windows.Forms.Label
    Friend WithEvents txtDenNo_To As MiteRio.Ctl_GcColorText
    Friend WithEvents lblDenYmd_Title As System.Windows.Forms.Label
    Friend WithEvents txtDenYmd_Fr As MiteRio.Ctl_GcColorText
    Friend WithEvents lblDenYmd_Between As System.Windows.Forms.Label
    Friend WithEvents txtDenYmd_To As MiteRio.Ctl_GcColorText
    Friend WithEvents lblTokskCd_Title As System.Windows.Forms.Label
    Friend WithEvents txtTokskCd As MiteRio.Ctl_GcColorText
    Friend WithEvents chkLogData_Include As MiteRio.Ctl_ColorCheck
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents spd1 As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spd1_Main As FarPoint.Win.Spread.SheetView
    Friend WithEvents pnlFoot As System.Windows.Forms.Panel
    Friend WithEvents btnSelect As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
