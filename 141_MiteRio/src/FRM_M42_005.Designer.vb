<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_M42_005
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_M42_005))
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.txtKeisyoNm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label34 = New System.Windows.Forms.Label()
        Me.cboTaxProcFl = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboTaxHsuFl = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.cboKngHsuFl = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboKeisyoNm = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.Panel2.SuspendLayout()
        CType(Me.txtKeisyoNm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTaxProcFl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTaxHsuFl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboKngHsuFl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboKeisyoNm, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.txtKeisyoNm)
        Me.Panel2.Controls.Add(Me.Label34)
        Me.Panel2.Controls.Add(Me.cboTaxProcFl)
        Me.Panel2.Controls.Add(Me.cboTaxHsuFl)
        Me.Panel2.Controls.Add(Me.Label40)
        Me.Panel2.Controls.Add(Me.Label39)
        Me.Panel2.Controls.Add(Me.cboKngHsuFl)
        Me.Panel2.Controls.Add(Me.cboKeisyoNm)
        Me.Panel2.Controls.Add(Me.Label42)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(385, 105)
        Me.Panel2.TabIndex = 2
        '
        'txtKeisyoNm
        '
        Me.txtKeisyoNm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.txtKeisyoNm.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Enable
        Me.txtKeisyoNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKeisyoNm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Auto
        Me.txtKeisyoNm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKeisyoNm.HighlightText = True
        Me.txtKeisyoNm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtKeisyoNm.Location = New System.Drawing.Point(211, 13)
        Me.txtKeisyoNm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtKeisyoNm.Name = "txtKeisyoNm"
        Me.txtKeisyoNm.Size = New System.Drawing.Size(167, 36)
        Me.txtKeisyoNm.TabIndex = 177
        Me.txtKeisyoNm.Text = "敬称　長さ検証用非表示"
        Me.txtKeisyoNm.Visible = False
        '
        'Label34
        '
        Me.Label34.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label34.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label34.ForeColor = System.Drawing.Color.Black
        Me.Label34.Location = New System.Drawing.Point(14, 34)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(111, 19)
        Me.Label34.TabIndex = 174
        Me.Label34.Text = "税処理区分"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboTaxProcFl
        '
        Me.cboTaxProcFl.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.cboTaxProcFl.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboTaxProcFl.DropDown.AllowResize = False
        Me.cboTaxProcFl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTaxProcFl.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboTaxProcFl.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!)
        Me.cboTaxProcFl.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboTaxProcFl.ListHeaderPane.Visible = False
        Me.cboTaxProcFl.Location = New System.Drawing.Point(125, 34)
        Me.cboTaxProcFl.Name = "cboTaxProcFl"
        Me.cboTaxProcFl.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboTaxProcFl.Size = New System.Drawing.Size(157, 19)
        Me.cboTaxProcFl.TabIndex = 1
        '
        'cboTaxHsuFl
        '
        Me.cboTaxHsuFl.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.cboTaxHsuFl.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboTaxHsuFl.DropDown.AllowResize = False
        Me.cboTaxHsuFl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTaxHsuFl.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboTaxHsuFl.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!)
        Me.cboTaxHsuFl.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboTaxHsuFl.ListHeaderPane.Visible = False
        Me.cboTaxHsuFl.Location = New System.Drawing.Point(125, 56)
        Me.cboTaxHsuFl.Name = "cboTaxHsuFl"
        Me.cboTaxHsuFl.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboTaxHsuFl.Size = New System.Drawing.Size(157, 19)
        Me.cboTaxHsuFl.TabIndex = 2
        '
        'Label40
        '
        Me.Label40.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label40.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label40.ForeColor = System.Drawing.Color.Black
        Me.Label40.Location = New System.Drawing.Point(14, 78)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(111, 19)
        Me.Label40.TabIndex = 175
        Me.Label40.Text = "金額端数区分"
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label39
        '
        Me.Label39.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label39.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label39.ForeColor = System.Drawing.Color.Black
        Me.Label39.Location = New System.Drawing.Point(14, 56)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(111, 19)
        Me.Label39.TabIndex = 176
        Me.Label39.Text = "税端数区分"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboKngHsuFl
        '
        Me.cboKngHsuFl.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.cboKngHsuFl.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboKngHsuFl.DropDown.AllowResize = False
        Me.cboKngHsuFl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboKngHsuFl.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboKngHsuFl.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!)
        Me.cboKngHsuFl.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboKngHsuFl.ListHeaderPane.Visible = False
        Me.cboKngHsuFl.Location = New System.Drawing.Point(125, 78)
        Me.cboKngHsuFl.Name = "cboKngHsuFl"
        Me.cboKngHsuFl.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboKngHsuFl.Size = New System.Drawing.Size(157, 19)
        Me.cboKngHsuFl.TabIndex = 3
        '
        'cboKeisyoNm
        '
        Me.cboKeisyoNm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.cboKeisyoNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboKeisyoNm.DropDown.AllowResize = False
        Me.cboKeisyoNm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboKeisyoNm.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!)
        Me.cboKeisyoNm.HighlightText = True
        Me.cboKeisyoNm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.cboKeisyoNm.ListHeaderPane.Visible = False
        Me.cboKeisyoNm.Location = New System.Drawing.Point(125, 13)
        Me.cboKeisyoNm.Name = "cboKeisyoNm"
        Me.cboKeisyoNm.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboKeisyoNm.Size = New System.Drawing.Size(71, 19)
        Me.cboKeisyoNm.TabIndex = 0
        Me.cboKeisyoNm.Text = "ＫＫ"
        '
        'Label42
        '
        Me.Label42.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label42.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label42.ForeColor = System.Drawing.Color.Black
        Me.Label42.Location = New System.Drawing.Point(14, 12)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(111, 19)
        Me.Label42.TabIndex = 84
        Me.Label42.Text = "敬称"
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnCancel)
        Me.Panel1.Controls.Add(Me.btnOk)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 105)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(385, 28)
        Me.Panel1.TabIndex = 3
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!)
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.Location = New System.Drawing.Point(289, 2)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(91, 26)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "ｷｬﾝｾﾙ"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnOk
        '
        Me.btnOk.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnOk.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!)
        Me.btnOk.ForeColor = System.Drawing.Color.White
        Me.btnOk.Location = New System.Drawing.Point(191, 2)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(91, 26)
        Me.btnOk.TabIndex = 0
        Me.btnOk.Text = "OK"
        Me.btnOk.UseVisualStyleBackColor = False
        '
        'FRM_M42_005
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(385, 133)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "FRM_M42_005"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "マスタ初期値設定"
        Me.Panel2.ResumeLayout(False)
        CType(Me.txtKeisyoNm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTaxProcFl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTaxHsuFl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboKngHsuFl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboKeisyoNm, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents cboTaxProcFl As MiteRio.Ctl_GcColorCombo
    Friend WithEvents cboTaxHsuFl As MiteRio.Ctl_GcColorCombo
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents cboKngHsuFl As MiteRio.Ctl_GcColorCombo
    Friend WithEvents cboKeisyoNm As MiteRio.Ctl_GcColorCombo
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents txtKeisyoNm As MiteRio.Ctl_GcColorText
End Class
