<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_M09_002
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_M09_002))
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnPreview = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblToksk = New System.Windows.Forms.Label()
        Me.lblTokskRm = New System.Windows.Forms.Label()
        Me.txtTokskCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblRm2 = New System.Windows.Forms.Label()
        Me.lblRm1 = New System.Windows.Forms.Label()
        Me.txtCd2 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtCd1 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.btnPrint = New System.Windows.Forms.Button()
        Me.btnExcel = New System.Windows.Forms.Button()
        Me.btnText = New System.Windows.Forms.Button()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.pnlMojiCode = New System.Windows.Forms.Panel()
        Me.radShift_JIS = New MiteRio.Ctl_ColorRadio()
        Me.radUTF8 = New MiteRio.Ctl_ColorRadio()
        Me.lblMojiCode_Title = New System.Windows.Forms.Label()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.txtTokskCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCd2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCd1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMojiCode.SuspendLayout()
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
        Me.TabPage1.Controls.Add(Me.pnlMojiCode)
        Me.TabPage1.Controls.Add(Me.lblMojiCode_Title)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Controls.Add(Me.lblToksk)
        Me.TabPage1.Controls.Add(Me.lblTokskRm)
        Me.TabPage1.Controls.Add(Me.txtTokskCd)
        Me.TabPage1.Controls.Add(Me.Label7)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.lblRm2)
        Me.TabPage1.Controls.Add(Me.lblRm1)
        Me.TabPage1.Controls.Add(Me.txtCd2)
        Me.TabPage1.Controls.Add(Me.txtCd1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 23)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(512, 201)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "検索条件"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(20, 134)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(420, 13)
        Me.Label4.TabIndex = 27
        Me.Label4.Text = "※印刷用コード/専用品名が登録されている商品のみ出力されます"
        '
        'lblToksk
        '
        Me.lblToksk.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblToksk.Location = New System.Drawing.Point(19, 26)
        Me.lblToksk.Name = "lblToksk"
        Me.lblToksk.Size = New System.Drawing.Size(71, 19)
        Me.lblToksk.TabIndex = 26
        Me.lblToksk.Text = "得意先"
        Me.lblToksk.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTokskRm
        '
        Me.lblTokskRm.AutoSize = True
        Me.lblTokskRm.Location = New System.Drawing.Point(225, 29)
        Me.lblTokskRm.Name = "lblTokskRm"
        Me.lblTokskRm.Size = New System.Drawing.Size(105, 13)
        Me.lblTokskRm.TabIndex = 25
        Me.lblTokskRm.Text = "得意先略名From"
        '
        'txtTokskCd
        '
        Me.txtTokskCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.[Default]
        Me.txtTokskCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.[Default]
        Me.txtTokskCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Both
        Me.txtTokskCd.BackColor = System.Drawing.Color.White
        Me.txtTokskCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokskCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EndEllipsis
        Me.txtTokskCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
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
        Me.txtTokskCd.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtTokskCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Toksk
        Me.txtTokskCd.Size = New System.Drawing.Size(128, 19)
        Me.txtTokskCd.TabIndex = 0
        Me.txtTokskCd.Text = "12345678901234"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(19, 54)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(71, 19)
        Me.Label7.TabIndex = 23
        Me.Label7.Text = "商品"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(89, 84)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(21, 13)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = "～"
        '
        'lblRm2
        '
        Me.lblRm2.AutoSize = True
        Me.lblRm2.Location = New System.Drawing.Point(253, 84)
        Me.lblRm2.Name = "lblRm2"
        Me.lblRm2.Size = New System.Drawing.Size(77, 13)
        Me.lblRm2.TabIndex = 14
        Me.lblRm2.Text = "商品略名To"
        '
        'lblRm1
        '
        Me.lblRm1.AutoSize = True
        Me.lblRm1.Location = New System.Drawing.Point(225, 57)
        Me.lblRm1.Name = "lblRm1"
        Me.lblRm1.Size = New System.Drawing.Size(91, 13)
        Me.lblRm1.TabIndex = 13
        Me.lblRm1.Text = "商品略名From"
        '
        'txtCd2
        '
        Me.txtCd2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.[Default]
        Me.txtCd2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.[Default]
        Me.txtCd2.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Both
        Me.txtCd2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtCd2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EndEllipsis
        Me.txtCd2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtCd2.Format = "Aa9#"
        Me.txtCd2.HighlightText = True
        Me.txtCd2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtCd2.Location = New System.Drawing.Point(114, 81)
        Me.txtCd2.MaxLength = 14
        Me.txtCd2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtCd2.Name = "txtCd2"
        Me.txtCd2.orgInvalidCdClear = False
        Me.txtCd2.orgLabelNm1 = Nothing
        Me.txtCd2.orgLabelNm2 = Nothing
        Me.txtCd2.orgLabelRm = Me.lblRm2
        Me.txtCd2.orgNeedKeyDownSansyo = True
        Me.txtCd2.orgNeedValidCheck = True
        Me.txtCd2.orgNeedZaikoYou = False
        Me.txtCd2.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoOn
        Me.txtCd2.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Hin
        Me.txtCd2.Size = New System.Drawing.Size(128, 19)
        Me.txtCd2.TabIndex = 2
        '
        'txtCd1
        '
        Me.txtCd1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.[Default]
        Me.txtCd1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.[Default]
        Me.txtCd1.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Both
        Me.txtCd1.BackColor = System.Drawing.Color.White
        Me.txtCd1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtCd1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EndEllipsis
        Me.txtCd1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtCd1.ForeColor = System.Drawing.Color.Black
        Me.txtCd1.Format = "Aa9#"
        Me.txtCd1.HighlightText = True
        Me.txtCd1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtCd1.Location = New System.Drawing.Point(91, 54)
        Me.txtCd1.MaxLength = 14
        Me.txtCd1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtCd1.Name = "txtCd1"
        Me.txtCd1.orgInvalidCdClear = False
        Me.txtCd1.orgLabelNm1 = Nothing
        Me.txtCd1.orgLabelNm2 = Nothing
        Me.txtCd1.orgLabelRm = Me.lblRm1
        Me.txtCd1.orgNeedKeyDownSansyo = True
        Me.txtCd1.orgNeedValidCheck = True
        Me.txtCd1.orgNeedZaikoYou = False
        Me.txtCd1.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtCd1.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Hin
        Me.txtCd1.Size = New System.Drawing.Size(128, 19)
        Me.txtCd1.TabIndex = 1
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
        'pnlMojiCode
        '
        Me.pnlMojiCode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlMojiCode.Controls.Add(Me.radShift_JIS)
        Me.pnlMojiCode.Controls.Add(Me.radUTF8)
        Me.pnlMojiCode.Location = New System.Drawing.Point(215, 165)
        Me.pnlMojiCode.Name = "pnlMojiCode"
        Me.pnlMojiCode.Size = New System.Drawing.Size(220, 19)
        Me.pnlMojiCode.TabIndex = 4
        '
        'radShift_JIS
        '
        Me.radShift_JIS.AutoSize = True
        Me.radShift_JIS.Checked = True
        Me.radShift_JIS.Location = New System.Drawing.Point(9, 0)
        Me.radShift_JIS.Name = "radShift_JIS"
        Me.radShift_JIS.Size = New System.Drawing.Size(88, 17)
        Me.radShift_JIS.TabIndex = 19
        Me.radShift_JIS.TabStop = True
        Me.radShift_JIS.Text = "シフトJIS"
        Me.radShift_JIS.UseVisualStyleBackColor = True
        '
        'radUTF8
        '
        Me.radUTF8.AutoSize = True
        Me.radUTF8.Location = New System.Drawing.Point(113, 0)
        Me.radUTF8.Name = "radUTF8"
        Me.radUTF8.Size = New System.Drawing.Size(60, 17)
        Me.radUTF8.TabIndex = 20
        Me.radUTF8.Text = "UTF-8"
        Me.radUTF8.UseVisualStyleBackColor = True
        '
        'lblMojiCode_Title
        '
        Me.lblMojiCode_Title.AutoSize = True
        Me.lblMojiCode_Title.Location = New System.Drawing.Point(20, 168)
        Me.lblMojiCode_Title.Name = "lblMojiCode_Title"
        Me.lblMojiCode_Title.Size = New System.Drawing.Size(189, 13)
        Me.lblMojiCode_Title.TabIndex = 3
        Me.lblMojiCode_Title.Text = "テキスト出力時の文字コード"
        '
        'FRM_M09_002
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
        Me.Name = "FRM_M09_002"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "印刷・出力設定"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.txtTokskCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCd2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCd1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMojiCode.ResumeLayout(False)
        Me.pnlMojiCode.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnPreview As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblRm2 As System.Windows.Forms.Label
    Friend WithEvents lblRm1 As System.Windows.Forms.Label
    Friend WithEvents txtCd2 As MiteRio.Ctl_GcCdBox
    Friend WithEvents txtCd1 As MiteRio.Ctl_GcCdBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents btnExcel As System.Windows.Forms.Button
    Friend WithEvents btnText As System.Windows.Forms.Button
    Friend WithEvents lblToksk As System.Windows.Forms.Label
    Friend WithEvents lblTokskRm As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents txtTokskCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents pnlMojiCode As System.Windows.Forms.Panel
    Friend WithEvents radShift_JIS As Ctl_ColorRadio
    Friend WithEvents radUTF8 As Ctl_ColorRadio
    Friend WithEvents lblMojiCode_Title As Label
End Class
