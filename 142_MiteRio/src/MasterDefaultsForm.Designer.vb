<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MasterDefaultsForm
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
        components = New ComponentModel.Container()
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(MasterDefaultsForm))
        Panel2 = New Panel()
        txtSurTaniNm = New Ctl_GcColorText(components)
        pnlLotFl = New Panel()
        radLotFl_Normal = New Ctl_ColorRadio()
        radLotFl_Lot = New Ctl_ColorRadio()
        cboGenkaHou = New Ctl_GcColorCombo(components)
        cboTanaHou = New Ctl_GcColorCombo(components)
        cboKngHsuFl = New Ctl_GcColorCombo(components)
        cboGTankaKbn = New Ctl_GcColorCombo(components)
        cboTankaKbn = New Ctl_GcColorCombo(components)
        Label6 = New Label()
        Label5 = New Label()
        Label4 = New Label()
        Label3 = New Label()
        Label2 = New Label()
        Label1 = New Label()
        cboSurKanriKbn = New Ctl_GcColorCombo(components)
        cboSurTaniNm = New Ctl_GcColorCombo(components)
        Label40 = New Label()
        Label42 = New Label()
        Panel1 = New Panel()
        btnCancel = New Button()
        btnOk = New Button()
        GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(components)
        Panel2.SuspendLayout()
        CType(txtSurTaniNm, ComponentModel.ISupportInitialize).BeginInit()
        pnlLotFl.SuspendLayout()
        CType(cboGenkaHou, ComponentModel.ISupportInitialize).BeginInit()
        CType(cboTanaHou, ComponentModel.ISupportInitialize).BeginInit()
        CType(cboKngHsuFl, ComponentModel.ISupportInitialize).BeginInit()
        CType(cboGTankaKbn, ComponentModel.ISupportInitialize).BeginInit()
        CType(cboTankaKbn, ComponentModel.ISupportInitialize).BeginInit()
        CType(cboSurKanriKbn, ComponentModel.ISupportInitialize).BeginInit()
        CType(cboSurTaniNm, ComponentModel.ISupportInitialize).BeginInit()
        Panel1.SuspendLayout()
        SuspendLayout()
        ' 
        ' Panel2
        ' 
        Panel2.Controls.Add(txtSurTaniNm)
        Panel2.Controls.Add(pnlLotFl)
        Panel2.Controls.Add(cboGenkaHou)
        Panel2.Controls.Add(cboTanaHou)
        Panel2.Controls.Add(cboKngHsuFl)
        Panel2.Controls.Add(cboGTankaKbn)
        Panel2.Controls.Add(cboTankaKbn)
        Panel2.Controls.Add(Label6)
        Panel2.Controls.Add(Label5)
        Panel2.Controls.Add(Label4)
        Panel2.Controls.Add(Label3)
        Panel2.Controls.Add(Label2)
        Panel2.Controls.Add(Label1)
        Panel2.Controls.Add(cboSurKanriKbn)
        Panel2.Controls.Add(cboSurTaniNm)
        Panel2.Controls.Add(Label40)
        Panel2.Controls.Add(Label42)
        Panel2.Dock = DockStyle.Fill
        Panel2.Location = New Point(0, 0)
        Panel2.Name = "Panel2"
        Panel2.Size = New Size(390, 186)
        Panel2.TabIndex = 4
        ' 
        ' txtSurTaniNm
        ' 
        txtSurTaniNm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Filter
        txtSurTaniNm.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Input
        txtSurTaniNm.ContentAlignment = ContentAlignment.MiddleLeft
        txtSurTaniNm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        txtSurTaniNm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        txtSurTaniNm.HighlightText = True
        txtSurTaniNm.ImeMode = ImeMode.Hiragana
        txtSurTaniNm.Location = New Point(230, 10)
        txtSurTaniNm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        txtSurTaniNm.Name = "txtSurTaniNm"
        txtSurTaniNm.Size = New Size(126, 22)
        txtSurTaniNm.TabIndex = 187
        txtSurTaniNm.Text = "数量単位　長さ検証用非表示"
        txtSurTaniNm.Visible = False
        ' 
        ' pnlLotFl
        ' 
        pnlLotFl.Controls.Add(radLotFl_Normal)
        pnlLotFl.Controls.Add(radLotFl_Lot)
        pnlLotFl.Location = New Point(139, 159)
        pnlLotFl.Name = "pnlLotFl"
        pnlLotFl.Size = New Size(217, 23)
        pnlLotFl.TabIndex = 9
        ' 
        ' radLotFl_Normal
        ' 
        radLotFl_Normal.AutoSize = True
        radLotFl_Normal.Font = New Font("ＭＳ ゴシック", 9.75F)
        radLotFl_Normal.Location = New Point(3, 2)
        radLotFl_Normal.Name = "radLotFl_Normal"
        radLotFl_Normal.Size = New Size(81, 17)
        radLotFl_Normal.TabIndex = 0
        radLotFl_Normal.TabStop = True
        radLotFl_Normal.Text = "通常商品"
        radLotFl_Normal.UseVisualStyleBackColor = True
        ' 
        ' radLotFl_Lot
        ' 
        radLotFl_Lot.AutoSize = True
        radLotFl_Lot.Font = New Font("ＭＳ ゴシック", 9.75F)
        radLotFl_Lot.Location = New Point(101, 2)
        radLotFl_Lot.Name = "radLotFl_Lot"
        radLotFl_Lot.Size = New Size(74, 17)
        radLotFl_Lot.TabIndex = 1
        radLotFl_Lot.TabStop = True
        radLotFl_Lot.Text = "LOT商品"
        radLotFl_Lot.UseVisualStyleBackColor = True
        ' 
        ' cboGenkaHou
        ' 
        cboGenkaHou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Filter
        cboGenkaHou.ContentAlignment = ContentAlignment.MiddleLeft
        cboGenkaHou.DisabledBackColor = Color.FromArgb(CByte(219), CByte(255), CByte(150))
        cboGenkaHou.DropDown.AllowResize = False
        cboGenkaHou.DropDownStyle = ComboBoxStyle.DropDownList
        cboGenkaHou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        cboGenkaHou.Font = New Font("ＭＳ ゴシック", 9.75F)
        cboGenkaHou.ImeMode = ImeMode.Off
        cboGenkaHou.ListDisabledItemStyle.BackColor = Color.FromArgb(CByte(219), CByte(255), CByte(150))
        cboGenkaHou.ListHeaderPane.Visible = False
        cboGenkaHou.Location = New Point(139, 138)
        cboGenkaHou.Name = "cboGenkaHou"
        cboGenkaHou.Padding = New Padding(1, 0, 1, 1)
        cboGenkaHou.Size = New Size(143, 19)
        cboGenkaHou.TabIndex = 8
        ' 
        ' cboTanaHou
        ' 
        cboTanaHou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Filter
        cboTanaHou.ContentAlignment = ContentAlignment.MiddleLeft
        cboTanaHou.DisabledBackColor = Color.FromArgb(CByte(219), CByte(255), CByte(150))
        cboTanaHou.DropDown.AllowResize = False
        cboTanaHou.DropDownStyle = ComboBoxStyle.DropDownList
        cboTanaHou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        cboTanaHou.Font = New Font("ＭＳ ゴシック", 9.75F)
        cboTanaHou.ImeMode = ImeMode.Off
        cboTanaHou.ListDisabledItemStyle.BackColor = Color.FromArgb(CByte(219), CByte(255), CByte(150))
        cboTanaHou.ListHeaderPane.Visible = False
        cboTanaHou.Location = New Point(139, 118)
        cboTanaHou.Name = "cboTanaHou"
        cboTanaHou.Padding = New Padding(1, 0, 1, 1)
        cboTanaHou.Size = New Size(143, 19)
        cboTanaHou.TabIndex = 7
        ' 
        ' cboKngHsuFl
        ' 
        cboKngHsuFl.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Filter
        cboKngHsuFl.ContentAlignment = ContentAlignment.MiddleLeft
        cboKngHsuFl.DropDown.AllowResize = False
        cboKngHsuFl.DropDownStyle = ComboBoxStyle.DropDownList
        cboKngHsuFl.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        cboKngHsuFl.Font = New Font("ＭＳ ゴシック", 9.75F)
        cboKngHsuFl.ImeMode = ImeMode.Off
        cboKngHsuFl.ListHeaderPane.Visible = False
        cboKngHsuFl.Location = New Point(139, 96)
        cboKngHsuFl.Name = "cboKngHsuFl"
        cboKngHsuFl.Padding = New Padding(1, 0, 1, 1)
        cboKngHsuFl.Size = New Size(143, 19)
        cboKngHsuFl.TabIndex = 6
        ' 
        ' cboGTankaKbn
        ' 
        cboGTankaKbn.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Filter
        cboGTankaKbn.ContentAlignment = ContentAlignment.MiddleLeft
        cboGTankaKbn.DropDown.AllowResize = False
        cboGTankaKbn.DropDownStyle = ComboBoxStyle.DropDownList
        cboGTankaKbn.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        cboGTankaKbn.Font = New Font("ＭＳ ゴシック", 9.75F)
        cboGTankaKbn.ImeMode = ImeMode.Off
        cboGTankaKbn.ListHeaderPane.Visible = False
        cboGTankaKbn.Location = New Point(139, 75)
        cboGTankaKbn.Name = "cboGTankaKbn"
        cboGTankaKbn.Padding = New Padding(1, 0, 1, 1)
        cboGTankaKbn.Size = New Size(143, 19)
        cboGTankaKbn.TabIndex = 5
        ' 
        ' cboTankaKbn
        ' 
        cboTankaKbn.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Filter
        cboTankaKbn.ContentAlignment = ContentAlignment.MiddleLeft
        cboTankaKbn.DropDown.AllowResize = False
        cboTankaKbn.DropDownStyle = ComboBoxStyle.DropDownList
        cboTankaKbn.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        cboTankaKbn.Font = New Font("ＭＳ ゴシック", 9.75F)
        cboTankaKbn.ImeMode = ImeMode.Off
        cboTankaKbn.ListHeaderPane.Visible = False
        cboTankaKbn.Location = New Point(139, 54)
        cboTankaKbn.Name = "cboTankaKbn"
        cboTankaKbn.Padding = New Padding(1, 0, 1, 1)
        cboTankaKbn.Size = New Size(143, 19)
        cboTankaKbn.TabIndex = 4
        ' 
        ' Label6
        ' 
        Label6.BackColor = Color.FromArgb(CByte(153), CByte(221), CByte(187))
        Label6.Font = New Font("ＭＳ ゴシック", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(128))
        Label6.ForeColor = Color.Black
        Label6.Location = New Point(14, 159)
        Label6.Name = "Label6"
        Label6.Size = New Size(125, 19)
        Label6.TabIndex = 186
        Label6.Text = "ロット区分"
        Label6.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' Label5
        ' 
        Label5.BackColor = Color.FromArgb(CByte(153), CByte(221), CByte(187))
        Label5.Font = New Font("ＭＳ ゴシック", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(128))
        Label5.ForeColor = Color.Black
        Label5.Location = New Point(14, 138)
        Label5.Name = "Label5"
        Label5.Size = New Size(125, 19)
        Label5.TabIndex = 185
        Label5.Text = "売上原価計算法"
        Label5.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' Label4
        ' 
        Label4.BackColor = Color.FromArgb(CByte(153), CByte(221), CByte(187))
        Label4.Font = New Font("ＭＳ ゴシック", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(128))
        Label4.ForeColor = Color.Black
        Label4.Location = New Point(14, 117)
        Label4.Name = "Label4"
        Label4.Size = New Size(125, 19)
        Label4.TabIndex = 184
        Label4.Text = "棚卸評価法"
        Label4.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' Label3
        ' 
        Label3.BackColor = Color.FromArgb(CByte(153), CByte(221), CByte(187))
        Label3.Font = New Font("ＭＳ ゴシック", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(128))
        Label3.ForeColor = Color.Black
        Label3.Location = New Point(14, 96)
        Label3.Name = "Label3"
        Label3.Size = New Size(125, 19)
        Label3.TabIndex = 183
        Label3.Text = "金額端数区分"
        Label3.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' Label2
        ' 
        Label2.BackColor = Color.FromArgb(CByte(153), CByte(221), CByte(187))
        Label2.Font = New Font("ＭＳ ゴシック", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(128))
        Label2.ForeColor = Color.Black
        Label2.Location = New Point(14, 75)
        Label2.Name = "Label2"
        Label2.Size = New Size(125, 19)
        Label2.TabIndex = 182
        Label2.Text = "原単価区分"
        Label2.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' Label1
        ' 
        Label1.BackColor = Color.FromArgb(CByte(153), CByte(221), CByte(187))
        Label1.Font = New Font("ＭＳ ゴシック", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(128))
        Label1.ForeColor = Color.Black
        Label1.Location = New Point(14, 54)
        Label1.Name = "Label1"
        Label1.Size = New Size(125, 19)
        Label1.TabIndex = 181
        Label1.Text = "単価区分"
        Label1.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' cboSurKanriKbn
        ' 
        cboSurKanriKbn.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Filter
        cboSurKanriKbn.ContentAlignment = ContentAlignment.MiddleLeft
        cboSurKanriKbn.DropDown.AllowResize = False
        cboSurKanriKbn.DropDownStyle = ComboBoxStyle.DropDownList
        cboSurKanriKbn.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        cboSurKanriKbn.Font = New Font("ＭＳ ゴシック", 9.75F)
        cboSurKanriKbn.ImeMode = ImeMode.Off
        cboSurKanriKbn.ListHeaderPane.Visible = False
        cboSurKanriKbn.Location = New Point(139, 33)
        cboSurKanriKbn.Name = "cboSurKanriKbn"
        cboSurKanriKbn.Padding = New Padding(1, 0, 1, 1)
        cboSurKanriKbn.Size = New Size(143, 19)
        cboSurKanriKbn.TabIndex = 3
        ' 
        ' cboSurTaniNm
        ' 
        cboSurTaniNm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Filter
        cboSurTaniNm.ContentAlignment = ContentAlignment.MiddleLeft
        cboSurTaniNm.DropDown.AllowResize = False
        cboSurTaniNm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        cboSurTaniNm.Font = New Font("ＭＳ ゴシック", 9.75F)
        cboSurTaniNm.HighlightText = True
        cboSurTaniNm.ImeMode = ImeMode.Hiragana
        cboSurTaniNm.ListHeaderPane.Visible = False
        cboSurTaniNm.Location = New Point(139, 13)
        cboSurTaniNm.Name = "cboSurTaniNm"
        cboSurTaniNm.Padding = New Padding(1, 0, 1, 1)
        cboSurTaniNm.Size = New Size(64, 19)
        cboSurTaniNm.TabIndex = 0
        cboSurTaniNm.Text = "ＫＫ"
        ' 
        ' Label40
        ' 
        Label40.BackColor = Color.FromArgb(CByte(153), CByte(221), CByte(187))
        Label40.Font = New Font("ＭＳ ゴシック", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(128))
        Label40.ForeColor = Color.Black
        Label40.Location = New Point(14, 33)
        Label40.Name = "Label40"
        Label40.Size = New Size(125, 19)
        Label40.TabIndex = 175
        Label40.Text = "在庫単価区分"
        Label40.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' Label42
        ' 
        Label42.BackColor = Color.FromArgb(CByte(153), CByte(221), CByte(187))
        Label42.Font = New Font("ＭＳ ゴシック", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(128))
        Label42.ForeColor = Color.Black
        Label42.Location = New Point(14, 12)
        Label42.Name = "Label42"
        Label42.Size = New Size(125, 19)
        Label42.TabIndex = 84
        Label42.Text = "単位"
        Label42.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' Panel1
        ' 
        Panel1.Controls.Add(btnCancel)
        Panel1.Controls.Add(btnOk)
        Panel1.Dock = DockStyle.Bottom
        Panel1.Location = New Point(0, 186)
        Panel1.Name = "Panel1"
        Panel1.Size = New Size(390, 28)
        Panel1.TabIndex = 5
        ' 
        ' btnCancel
        ' 
        btnCancel.BackColor = Color.FromArgb(CByte(51), CByte(153), CByte(153))
        btnCancel.DialogResult = DialogResult.Cancel
        btnCancel.Font = New Font("ＭＳ ゴシック", 9.75F)
        btnCancel.ForeColor = Color.White
        btnCancel.Location = New Point(289, 2)
        btnCancel.Name = "btnCancel"
        btnCancel.Size = New Size(91, 26)
        btnCancel.TabIndex = 1
        btnCancel.Text = "ｷｬﾝｾﾙ"
        btnCancel.UseVisualStyleBackColor = False
        ' 
        ' btnOk
        ' 
        btnOk.BackColor = Color.FromArgb(CByte(51), CByte(153), CByte(153))
        btnOk.Font = New Font("ＭＳ ゴシック", 9.75F)
        btnOk.ForeColor = Color.White
        btnOk.Location = New Point(191, 2)
        btnOk.Name = "btnOk"
        btnOk.Size = New Size(91, 26)
        btnOk.TabIndex = 0
        btnOk.Text = "OK"
        btnOk.UseVisualStyleBackColor = False
        ' 
        ' MasterDefaultsForm
        ' 
        AutoScaleDimensions = New SizeF(7F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(390, 214)
        Controls.Add(Panel2)
        Controls.Add(Panel1)
        Font = New Font("ＭＳ ゴシック", 9.75F)
        Icon = CType(resources.GetObject("$this.Icon"), Icon)
        KeyPreview = True
        Name = "FRM_M52_005"
        StartPosition = FormStartPosition.CenterParent
        Text = "マスタ初期値設定"
        Panel2.ResumeLayout(False)
        CType(txtSurTaniNm, ComponentModel.ISupportInitialize).EndInit()
        pnlLotFl.ResumeLayout(False)
        pnlLotFl.PerformLayout()
        CType(cboGenkaHou, ComponentModel.ISupportInitialize).EndInit()
        CType(cboTanaHou, ComponentModel.ISupportInitialize).EndInit()
        CType(cboKngHsuFl, ComponentModel.ISupportInitialize).EndInit()
        CType(cboGTankaKbn, ComponentModel.ISupportInitialize).EndInit()
        CType(cboTankaKbn, ComponentModel.ISupportInitialize).EndInit()
        CType(cboSurKanriKbn, ComponentModel.ISupportInitialize).EndInit()
        CType(cboSurTaniNm, ComponentModel.ISupportInitialize).EndInit()
        Panel1.ResumeLayout(False)
        ResumeLayout(False)
    End Sub

    Friend WithEvents Panel2 As Panel
    Friend WithEvents Label40 As Label
    Friend WithEvents Label42 As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents btnCancel As Button
    Friend WithEvents btnOk As Button
    Friend WithEvents cboSurTaniNm As Ctl_GcColorCombo
    Friend WithEvents cboSurKanriKbn As Ctl_GcColorCombo
    Friend WithEvents Label6 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents cboTankaKbn As Ctl_GcColorCombo
    Friend WithEvents cboGTankaKbn As Ctl_GcColorCombo
    Friend WithEvents cboKngHsuFl As Ctl_GcColorCombo
    Friend WithEvents cboTanaHou As Ctl_GcColorCombo
    Friend WithEvents cboGenkaHou As Ctl_GcColorCombo
    Friend WithEvents pnlLotFl As Panel
    Friend WithEvents radLotFl_Normal As Ctl_ColorRadio
    Friend WithEvents radLotFl_Lot As Ctl_ColorRadio
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents txtSurTaniNm As Ctl_GcColorText
End Class
