<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_M55_002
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
Me.components = New System.ComponentModel.Container()
Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_M55_002))
Me.btnOK = New System.Windows.Forms.Button()
Me.btnPreview = New System.Windows.Forms.Button()
Me.TabControl1 = New System.Windows.Forms.TabControl()
Me.TabPage1 = New System.Windows.Forms.TabPage()
Me.pnlMojiCode = New System.Windows.Forms.Panel()
Me.lblMojiCode_Title = New System.Windows.Forms.Label()
Me.Label6 = New System.Windows.Forms.Label()
Me.Label4 = New System.Windows.Forms.Label()
Me.Label1 = New System.Windows.Forms.Label()
Me.lblSirskRm = New System.Windows.Forms.Label()
Me.Label7 = New System.Windows.Forms.Label()
Me.Label2 = New System.Windows.Forms.Label()
Me.lblRm2 = New System.Windows.Forms.Label()
Me.lbｌRm1 = New System.Windows.Forms.Label()
Me.btnPrint = New System.Windows.Forms.Button()
Me.btnExcel = New System.Windows.Forms.Button()
Me.btnText = New System.Windows.Forms.Button()
Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
Me.radShift_JIS = New Ctl_ColorRadio()
Me.radUTF8 = New Ctl_ColorRadio()
Me.cboTnkFl = New Ctl_GcColorCombo(Me.components)
Me.chkUseKakeRate = New Ctl_ColorCheck()
Me.txtSirskCd = New Ctl_GcCdBox(Me.components)
Me.txtCd2 = New Ctl_GcCdBox(Me.components)
Me.txtCd1 = New Ctl_GcCdBox(Me.components)
Me.TabControl1.SuspendLayout()
Me.TabPage1.SuspendLayout()
Me.pnlMojiCode.SuspendLayout()
CType(Me.cboTnkFl, System.ComponentModel.ISupportInitialize).BeginInit()
CType(Me.txtSirskCd, System.ComponentModel.ISupportInitialize).BeginInit()
CType(Me.txtCd2, System.ComponentModel.ISupportInitialize).BeginInit()
CType(Me.txtCd1, System.ComponentModel.ISupportInitialize).BeginInit()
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
Me.TabPage1.Controls.Add(Me.cboTnkFl)
Me.TabPage1.Controls.Add(Me.Label6)
Me.TabPage1.Controls.Add(Me.chkUseKakeRate)
Me.TabPage1.Controls.Add(Me.Label4)
Me.TabPage1.Controls.Add(Me.Label1)
Me.TabPage1.Controls.Add(Me.lblSirskRm)
Me.TabPage1.Controls.Add(Me.txtSirskCd)
Me.TabPage1.Controls.Add(Me.Label7)
Me.TabPage1.Controls.Add(Me.Label2)
Me.TabPage1.Controls.Add(Me.lblRm2)
Me.TabPage1.Controls.Add(Me.lbｌRm1)
Me.TabPage1.Controls.Add(Me.txtCd2)
Me.TabPage1.Controls.Add(Me.txtCd1)
Me.TabPage1.Location = New System.Drawing.Point(4, 23)
Me.TabPage1.Name = "TabPage1"
Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
Me.TabPage1.Size = New System.Drawing.Size(512, 201)
Me.TabPage1.TabIndex = 0
Me.TabPage1.Text = "検索条件"
'
'pnlMojiCode
'
Me.pnlMojiCode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
Me.pnlMojiCode.Controls.Add(Me.radShift_JIS)
Me.pnlMojiCode.Controls.Add(Me.radUTF8)
Me.pnlMojiCode.Location = New System.Drawing.Point(214, 177)
Me.pnlMojiCode.Name = "pnlMojiCode"
Me.pnlMojiCode.Size = New System.Drawing.Size(220, 19)
Me.pnlMojiCode.TabIndex = 5
'
'lblMojiCode_Title
'
Me.lblMojiCode_Title.AutoSize = True
Me.lblMojiCode_Title.Location = New System.Drawing.Point(19, 180)
Me.lblMojiCode_Title.Name = "lblMojiCode_Title"
Me.lblMojiCode_Title.Size = New System.Drawing.Size(189, 13)
Me.lblMojiCode_Title.TabIndex = 32
Me.lblMojiCode_Title.Text = "テキスト出力時の文字コード"
'
'Label6
'
Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
Me.Label6.ForeColor = System.Drawing.Color.Black
Me.Label6.Location = New System.Drawing.Point(19, 96)
Me.Label6.Name = "Label6"
Me.Label6.Size = New System.Drawing.Size(71, 19)
Me.Label6.TabIndex = 30
Me.Label6.Text = "単価区分"
Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
'
'Label4
'
Me.Label4.AutoSize = True
Me.Label4.Location = New System.Drawing.Point(31, 148)
Me.Label4.Name = "Label4"
Me.Label4.Size = New System.Drawing.Size(357, 13)
Me.Label4.TabIndex = 27
Me.Label4.Text = "※仕入先別単価が登録されている商品のみ出力されます"
'
'Label1
'
Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
Me.Label1.Location = New System.Drawing.Point(19, 14)
Me.Label1.Name = "Label1"
Me.Label1.Size = New System.Drawing.Size(71, 19)
Me.Label1.TabIndex = 26
Me.Label1.Text = "仕入先"
Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
'
'lblSirskRm
'
Me.lblSirskRm.AutoSize = True
Me.lblSirskRm.Location = New System.Drawing.Point(225, 17)
Me.lblSirskRm.Name = "lblSirskRm"
Me.lblSirskRm.Size = New System.Drawing.Size(105, 13)
Me.lblSirskRm.TabIndex = 25
Me.lblSirskRm.Text = "仕入先略名From"
'
'Label7
'
Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
Me.Label7.Location = New System.Drawing.Point(19, 42)
Me.Label7.Name = "Label7"
Me.Label7.Size = New System.Drawing.Size(71, 19)
Me.Label7.TabIndex = 23
Me.Label7.Text = "商品"
Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
'
'Label2
'
Me.Label2.AutoSize = True
Me.Label2.Location = New System.Drawing.Point(89, 72)
Me.Label2.Name = "Label2"
Me.Label2.Size = New System.Drawing.Size(21, 13)
Me.Label2.TabIndex = 15
Me.Label2.Text = "～"
'
'lblRm2
'
Me.lblRm2.AutoSize = True
Me.lblRm2.Location = New System.Drawing.Point(253, 72)
Me.lblRm2.Name = "lblRm2"
Me.lblRm2.Size = New System.Drawing.Size(77, 13)
Me.lblRm2.TabIndex = 14
Me.lblRm2.Text = "商品略名To"
'
'lbｌRm1
'
Me.lbｌRm1.AutoSize = True
Me.lbｌRm1.Location = New System.Drawing.Point(225, 45)
Me.lbｌRm1.Name = "lbｌRm1"
Me.lbｌRm1.Size = New System.Drawing.Size(91, 13)
Me.lbｌRm1.TabIndex = 13
Me.lbｌRm1.Text = "商品略名From"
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
'cboTnkFl
'
Me.cboTnkFl.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
Me.cboTnkFl.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
Me.cboTnkFl.DropDown.AllowResize = False
Me.cboTnkFl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
Me.cboTnkFl.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
Me.cboTnkFl.ImeMode = System.Windows.Forms.ImeMode.Disable
Me.cboTnkFl.ListHeaderPane.Visible = False
Me.cboTnkFl.Location = New System.Drawing.Point(91, 96)
Me.cboTnkFl.Name = "cboTnkFl"
Me.cboTnkFl.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
Me.cboTnkFl.Size = New System.Drawing.Size(66, 19)
Me.cboTnkFl.TabIndex = 3
'
'chkUseKakeRate
'
Me.chkUseKakeRate.AutoSize = True
Me.chkUseKakeRate.Location = New System.Drawing.Point(34, 121)
Me.chkUseKakeRate.Name = "chkUseKakeRate"
Me.chkUseKakeRate.Size = New System.Drawing.Size(292, 17)
Me.chkUseKakeRate.TabIndex = 4
Me.chkUseKakeRate.Tag = "Enter移動する"
Me.chkUseKakeRate.Text = "商品ﾏｽﾀｰ単価×仕入先単価掛率で表示する"
Me.chkUseKakeRate.UseVisualStyleBackColor = True
'
'txtSirskCd
'
Me.txtSirskCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
Me.txtSirskCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
Me.txtSirskCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
Me.txtSirskCd.BackColor = System.Drawing.Color.White
Me.txtSirskCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
Me.txtSirskCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
Me.txtSirskCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
Me.txtSirskCd.ForeColor = System.Drawing.Color.Black
Me.txtSirskCd.Format = "Aa9#"
Me.txtSirskCd.HighlightText = True
Me.txtSirskCd.ImeMode = System.Windows.Forms.ImeMode.Disable
Me.txtSirskCd.Location = New System.Drawing.Point(91, 14)
Me.txtSirskCd.MaxLength = 14
Me.txtSirskCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
Me.txtSirskCd.Name = "txtSirskCd"
Me.txtSirskCd.orgInvalidCdClear = True
Me.txtSirskCd.orgLabelNm1 = Nothing
Me.txtSirskCd.orgLabelNm2 = Nothing
Me.txtSirskCd.orgLabelRm = Me.lblSirskRm
Me.txtSirskCd.orgNeedKeyDownSansyo = True
Me.txtSirskCd.orgNeedValidCheck = True
Me.txtSirskCd.orgNeedZaikoYou = False
Me.txtSirskCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
Me.txtSirskCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Sirsk
Me.txtSirskCd.Size = New System.Drawing.Size(128, 19)
Me.txtSirskCd.TabIndex = 0
Me.txtSirskCd.Text = "12345678901234"
'
'txtCd2
'
Me.txtCd2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
Me.txtCd2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
Me.txtCd2.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
Me.txtCd2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
Me.txtCd2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
Me.txtCd2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
Me.txtCd2.Format = "Aa9#"
Me.txtCd2.HighlightText = True
Me.txtCd2.ImeMode = System.Windows.Forms.ImeMode.Disable
Me.txtCd2.Location = New System.Drawing.Point(114, 69)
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
Me.txtCd2.orgSiyoFlg = FK02.FK02Siyokbn.SiyoOn
Me.txtCd2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin
Me.txtCd2.Size = New System.Drawing.Size(128, 19)
Me.txtCd2.TabIndex = 2
'
'txtCd1
'
Me.txtCd1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
Me.txtCd1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
Me.txtCd1.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
Me.txtCd1.BackColor = System.Drawing.Color.White
Me.txtCd1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
Me.txtCd1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
Me.txtCd1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
Me.txtCd1.ForeColor = System.Drawing.Color.Black
Me.txtCd1.Format = "Aa9#"
Me.txtCd1.HighlightText = True
Me.txtCd1.ImeMode = System.Windows.Forms.ImeMode.Disable
Me.txtCd1.Location = New System.Drawing.Point(91, 42)
Me.txtCd1.MaxLength = 14
Me.txtCd1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
Me.txtCd1.Name = "txtCd1"
Me.txtCd1.orgInvalidCdClear = False
Me.txtCd1.orgLabelNm1 = Nothing
Me.txtCd1.orgLabelNm2 = Nothing
Me.txtCd1.orgLabelRm = Me.lbｌRm1
Me.txtCd1.orgNeedKeyDownSansyo = True
Me.txtCd1.orgNeedValidCheck = True
Me.txtCd1.orgNeedZaikoYou = False
Me.txtCd1.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
Me.txtCd1.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin
Me.txtCd1.Size = New System.Drawing.Size(128, 19)
Me.txtCd1.TabIndex = 1
'
'FRM_M55_002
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
Me.Name = "FRM_M55_002"
Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
Me.Text = "印刷・出力設定"
Me.TabControl1.ResumeLayout(False)
Me.TabPage1.ResumeLayout(False)
Me.TabPage1.PerformLayout()
Me.pnlMojiCode.ResumeLayout(False)
Me.pnlMojiCode.PerformLayout()
CType(Me.cboTnkFl, System.ComponentModel.ISupportInitialize).EndInit()
CType(Me.txtSirskCd, System.ComponentModel.ISupportInitialize).EndInit()
CType(Me.txtCd2, System.ComponentModel.ISupportInitialize).EndInit()
CType(Me.txtCd1, System.ComponentModel.ISupportInitialize).EndInit()
Me.ResumeLayout(False)

End Sub
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnPreview As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblRm2 As System.Windows.Forms.Label
    Friend WithEvents lbｌRm1 As System.Windows.Forms.Label
    Friend WithEvents txtCd2 As MiteRio.Ctl_GcCdBox
    Friend WithEvents txtCd1 As MiteRio.Ctl_GcCdBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents btnExcel As System.Windows.Forms.Button
    Friend WithEvents btnText As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblSirskRm As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents txtSirskCd As MiteRio.Ctl_GcCdBox
    Public WithEvents chkUseKakeRate As MiteRio.Ctl_ColorCheck
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents cboTnkFl As MiteRio.Ctl_GcColorCombo
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents pnlMojiCode As System.Windows.Forms.Panel
    Friend WithEvents radShift_JIS As MiteRio.Ctl_ColorRadio
    Friend WithEvents radUTF8 As MiteRio.Ctl_ColorRadio
    Friend WithEvents lblMojiCode_Title As System.Windows.Forms.Label
End Class
