<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_M56_002
    Inherits System.Windows.Forms.Form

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_M56_002))
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnPreview = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.cboTnkFl = New Ctl_GcColorCombo(Me.components)
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblTokskRm = New System.Windows.Forms.Label()
        Me.txtTokskCd = New Ctl_GcCdBox(Me.components)
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblRm2 = New System.Windows.Forms.Label()
        Me.lbｌNounyuRm = New System.Windows.Forms.Label()
        Me.txtHinCd = New Ctl_GcCdBox(Me.components)
        Me.txtNounyuCd = New Ctl_GcCdBox(Me.components)
        Me.btnPrint = New System.Windows.Forms.Button()
        Me.btnExcel = New System.Windows.Forms.Button()
        Me.btnText = New System.Windows.Forms.Button()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.cboTnkFl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNounyuCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.ForeColor = System.Drawing.Color.White
        Me.btnOK.Location = New System.Drawing.Point(409, 284)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(125, 26)
        Me.btnOK.TabIndex = 8
        Me.btnOK.Text = "閉じる(Esc)"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'btnPreview
        '
        Me.btnPreview.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnPreview.ForeColor = System.Drawing.Color.White
        Me.btnPreview.Location = New System.Drawing.Point(14, 247)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.Size = New System.Drawing.Size(125, 26)
        Me.btnPreview.TabIndex = 4
        Me.btnPreview.Text = "プレビュー(&V)"
        Me.btnPreview.UseVisualStyleBackColor = False
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Location = New System.Drawing.Point(14, 13)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(520, 228)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.TabPage1.Controls.Add(Me.cboTnkFl)
        Me.TabPage1.Controls.Add(Me.Label6)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.lblTokskRm)
        Me.TabPage1.Controls.Add(Me.txtTokskCd)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.Label7)
        Me.TabPage1.Controls.Add(Me.lblRm2)
        Me.TabPage1.Controls.Add(Me.lbｌNounyuRm)
        Me.TabPage1.Controls.Add(Me.txtHinCd)
        Me.TabPage1.Controls.Add(Me.txtNounyuCd)
        Me.TabPage1.Location = New System.Drawing.Point(4, 23)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(512, 201)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "検索条件"
        '
        'cboTnkFl
        '
        Me.cboTnkFl.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboTnkFl.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboTnkFl.DropDown.AllowResize = False
        Me.cboTnkFl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTnkFl.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.System
        Me.cboTnkFl.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboTnkFl.ListHeaderPane.Visible = False
        Me.cboTnkFl.Location = New System.Drawing.Point(91, 133)
        Me.cboTnkFl.Name = "cboTnkFl"
        Me.cboTnkFl.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboTnkFl.Size = New System.Drawing.Size(66, 19)
        Me.cboTnkFl.TabIndex = 4
        Me.cboTnkFl.Visible = False
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(19, 133)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(71, 19)
        Me.Label6.TabIndex = 30
        Me.Label6.Text = "単価区分"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label6.Visible = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(19, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(71, 19)
        Me.Label1.TabIndex = 26
        Me.Label1.Text = "得意先"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTokskRm
        '
        Me.lblTokskRm.AutoSize = True
        Me.lblTokskRm.Location = New System.Drawing.Point(222, 29)
        Me.lblTokskRm.Name = "lblTokskRm"
        Me.lblTokskRm.Size = New System.Drawing.Size(105, 13)
        Me.lblTokskRm.TabIndex = 25
        Me.lblTokskRm.Text = "得意先略名From"
        '
        'txtTokskCd
        '
        Me.txtTokskCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTokskCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTokskCd.BackColor = System.Drawing.Color.White
        Me.txtTokskCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokskCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.System
        Me.txtTokskCd.ForeColor = System.Drawing.Color.Black
        Me.txtTokskCd.Format = "Aa9#"
        Me.txtTokskCd.HighlightText = True
        Me.txtTokskCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokskCd.Location = New System.Drawing.Point(91, 26)
        Me.txtTokskCd.MaxLength = 14
        Me.txtTokskCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskCd.Name = "txtTokskCd"
        Me.txtTokskCd.orgInvalidCdClear = True
        Me.txtTokskCd.orgLabelNm1 = Nothing
        Me.txtTokskCd.orgLabelNm2 = Nothing
        Me.txtTokskCd.orgLabelRm = Me.lblTokskRm
        Me.txtTokskCd.orgNeedKeyDownSansyo = True
        Me.txtTokskCd.orgNeedValidCheck = True
        Me.txtTokskCd.orgNeedZaikoYou = False
        Me.txtTokskCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtTokskCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
        Me.txtTokskCd.Size = New System.Drawing.Size(128, 19)
        Me.txtTokskCd.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(19, 81)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(71, 19)
        Me.Label3.TabIndex = 23
        Me.Label3.Text = "商品"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(19, 54)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(71, 19)
        Me.Label7.TabIndex = 23
        Me.Label7.Text = "納入先"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblRm2
        '
        Me.lblRm2.AutoSize = True
        Me.lblRm2.Location = New System.Drawing.Point(222, 84)
        Me.lblRm2.Name = "lblRm2"
        Me.lblRm2.Size = New System.Drawing.Size(77, 13)
        Me.lblRm2.TabIndex = 14
        Me.lblRm2.Text = "商品略名To"
        '
        'lbｌNounyuRm
        '
        Me.lbｌNounyuRm.AutoSize = True
        Me.lbｌNounyuRm.Location = New System.Drawing.Point(222, 57)
        Me.lbｌNounyuRm.Name = "lbｌNounyuRm"
        Me.lbｌNounyuRm.Size = New System.Drawing.Size(77, 13)
        Me.lbｌNounyuRm.TabIndex = 13
        Me.lbｌNounyuRm.Text = "納入先略名"
        '
        'txtHinCd
        '
        Me.txtHinCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.System
        Me.txtHinCd.Format = "Aa9#"
        Me.txtHinCd.HighlightText = True
        Me.txtHinCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinCd.Location = New System.Drawing.Point(91, 81)
        Me.txtHinCd.MaxLength = 14
        Me.txtHinCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinCd.Name = "txtHinCd"
        Me.txtHinCd.orgInvalidCdClear = True
        Me.txtHinCd.orgLabelNm1 = Nothing
        Me.txtHinCd.orgLabelNm2 = Nothing
        Me.txtHinCd.orgLabelRm = Me.lblRm2
        Me.txtHinCd.orgNeedKeyDownSansyo = True
        Me.txtHinCd.orgNeedValidCheck = True
        Me.txtHinCd.orgNeedZaikoYou = False
        Me.txtHinCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtHinCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin
        Me.txtHinCd.Size = New System.Drawing.Size(128, 19)
        Me.txtHinCd.TabIndex = 2
        '
        'txtNounyuCd
        '
        Me.txtNounyuCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtNounyuCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtNounyuCd.BackColor = System.Drawing.Color.White
        Me.txtNounyuCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtNounyuCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtNounyuCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.System
        Me.txtNounyuCd.ForeColor = System.Drawing.Color.Black
        Me.txtNounyuCd.Format = "Aa9#"
        Me.txtNounyuCd.HighlightText = True
        Me.txtNounyuCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtNounyuCd.Location = New System.Drawing.Point(91, 54)
        Me.txtNounyuCd.MaxLength = 14
        Me.txtNounyuCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtNounyuCd.Name = "txtNounyuCd"
        Me.txtNounyuCd.orgInvalidCdClear = True
        Me.txtNounyuCd.orgLabelNm1 = Nothing
        Me.txtNounyuCd.orgLabelNm2 = Nothing
        Me.txtNounyuCd.orgLabelRm = Me.lbｌNounyuRm
        Me.txtNounyuCd.orgNeedKeyDownSansyo = True
        Me.txtNounyuCd.orgNeedValidCheck = True
        Me.txtNounyuCd.orgNeedZaikoYou = False
        Me.txtNounyuCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtNounyuCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Nounyu
        Me.txtNounyuCd.Size = New System.Drawing.Size(128, 19)
        Me.txtNounyuCd.TabIndex = 1
        '
        'btnPrint
        '
        Me.btnPrint.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnPrint.ForeColor = System.Drawing.Color.White
        Me.btnPrint.Location = New System.Drawing.Point(146, 247)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(125, 26)
        Me.btnPrint.TabIndex = 5
        Me.btnPrint.Text = "印刷(&P)"
        Me.btnPrint.UseVisualStyleBackColor = False
        '
        'btnExcel
        '
        Me.btnExcel.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnExcel.ForeColor = System.Drawing.Color.White
        Me.btnExcel.Location = New System.Drawing.Point(278, 247)
        Me.btnExcel.Name = "btnExcel"
        Me.btnExcel.Size = New System.Drawing.Size(125, 26)
        Me.btnExcel.TabIndex = 6
        Me.btnExcel.Text = "エクセル出力(&E)"
        Me.btnExcel.UseVisualStyleBackColor = False
        '
        'btnText
        '
        Me.btnText.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnText.ForeColor = System.Drawing.Color.White
        Me.btnText.Location = New System.Drawing.Point(409, 247)
        Me.btnText.Name = "btnText"
        Me.btnText.Size = New System.Drawing.Size(125, 26)
        Me.btnText.TabIndex = 7
        Me.btnText.Text = "テキスト出力(&T)"
        Me.btnText.UseVisualStyleBackColor = False
        '
        'FRM_M56_002
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(554, 315)
        Me.Controls.Add(Me.btnText)
        Me.Controls.Add(Me.btnExcel)
        Me.Controls.Add(Me.btnPrint)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.btnPreview)
        Me.Controls.Add(Me.btnOK)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_M56_002"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "印刷・出力設定"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.cboTnkFl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNounyuCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnPreview As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents lblRm2 As System.Windows.Forms.Label
    Friend WithEvents lbｌNounyuRm As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents btnExcel As System.Windows.Forms.Button
    Friend WithEvents btnText As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblTokskRm As System.Windows.Forms.Label
    Public WithEvents txtTokskCd As Ctl_GcCdBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents cboTnkFl As Ctl_GcColorCombo
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents txtNounyuCd As Ctl_GcCdBox
    Public WithEvents txtHinCd As Ctl_GcCdBox
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
End Class
