<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_M24_003
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_M24_003))
        Me.btnOK = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblRm2 = New System.Windows.Forms.Label()
        Me.lblRm1 = New System.Windows.Forms.Label()
        Me.btnExcel = New System.Windows.Forms.Button()
        Me.btnText = New System.Windows.Forms.Button()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.chkSiyoKbn = New MiteRio.Ctl_ColorCheck()
        Me.txtCd2 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtCd1 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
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
        Me.btnOK.Size = New System.Drawing.Size(125, 27)
        Me.btnOK.TabIndex = 8
        Me.btnOK.Text = "閉じる(Esc)"
        Me.btnOK.UseVisualStyleBackColor = False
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
        Me.TabPage1.Controls.Add(Me.chkSiyoKbn)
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
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(20, 27)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(71, 19)
        Me.Label7.TabIndex = 23
        Me.Label7.Text = "口座"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(90, 57)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(21, 13)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = "～"
        '
        'lblRm2
        '
        Me.lblRm2.AutoSize = True
        Me.lblRm2.Location = New System.Drawing.Point(257, 57)
        Me.lblRm2.Name = "lblRm2"
        Me.lblRm2.Size = New System.Drawing.Size(77, 13)
        Me.lblRm2.TabIndex = 14
        Me.lblRm2.Text = "口座略名To"
        '
        'lblRm1
        '
        Me.lblRm1.AutoSize = True
        Me.lblRm1.Location = New System.Drawing.Point(233, 30)
        Me.lblRm1.Name = "lblRm1"
        Me.lblRm1.Size = New System.Drawing.Size(91, 13)
        Me.lblRm1.TabIndex = 13
        Me.lblRm1.Text = "口座略名From"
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
        'chkSiyoKbn
        '
        Me.chkSiyoKbn.AutoSize = True
        Me.chkSiyoKbn.Checked = True
        Me.chkSiyoKbn.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSiyoKbn.Location = New System.Drawing.Point(27, 120)
        Me.chkSiyoKbn.Name = "chkSiyoKbn"
        Me.chkSiyoKbn.Size = New System.Drawing.Size(166, 17)
        Me.chkSiyoKbn.TabIndex = 24
        Me.chkSiyoKbn.Tag = ""
        Me.chkSiyoKbn.Text = "「使用しない」を除く"
        Me.chkSiyoKbn.UseVisualStyleBackColor = True
        '
        'txtCd2
        '
        Me.txtCd2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtCd2.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtCd2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtCd2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtCd2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtCd2.Format = "Aa9"
        Me.txtCd2.HighlightText = True
        Me.txtCd2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtCd2.Location = New System.Drawing.Point(115, 54)
        Me.txtCd2.MaxLength = 7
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
        Me.txtCd2.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Koza
        Me.txtCd2.Size = New System.Drawing.Size(128, 19)
        Me.txtCd2.TabIndex = 2
        '
        'txtCd1
        '
        Me.txtCd1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtCd1.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtCd1.BackColor = System.Drawing.Color.White
        Me.txtCd1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtCd1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtCd1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtCd1.ForeColor = System.Drawing.Color.Black
        Me.txtCd1.Format = "Aa9"
        Me.txtCd1.HighlightText = True
        Me.txtCd1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtCd1.Location = New System.Drawing.Point(92, 27)
        Me.txtCd1.MaxLength = 7
        Me.txtCd1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtCd1.Name = "txtCd1"
        Me.txtCd1.orgInvalidCdClear = False
        Me.txtCd1.orgLabelNm1 = Nothing
        Me.txtCd1.orgLabelNm2 = Nothing
        Me.txtCd1.orgLabelRm = Me.lblRm1
        Me.txtCd1.orgNeedKeyDownSansyo = True
        Me.txtCd1.orgNeedValidCheck = True
        Me.txtCd1.orgNeedZaikoYou = False
        Me.txtCd1.orgSiyoFlg = FK02.FK02Siyokbn.SiyoOn
        Me.txtCd1.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Koza
        Me.txtCd1.Size = New System.Drawing.Size(128, 19)
        Me.txtCd1.TabIndex = 1
        '
        'FRM_M24_003
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(554, 315)
        Me.Controls.Add(Me.btnText)
        Me.Controls.Add(Me.btnExcel)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.btnOK)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_M24_003"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "出力設定"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.txtCd2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCd1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblRm2 As System.Windows.Forms.Label
    Friend WithEvents lblRm1 As System.Windows.Forms.Label
    Friend WithEvents txtCd2 As MiteRio.Ctl_GcCdBox
    Friend WithEvents txtCd1 As MiteRio.Ctl_GcCdBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents btnExcel As System.Windows.Forms.Button
    Friend WithEvents btnText As System.Windows.Forms.Button
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents chkSiyoKbn As MiteRio.Ctl_ColorCheck
End Class
