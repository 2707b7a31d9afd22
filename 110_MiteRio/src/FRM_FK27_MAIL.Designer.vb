<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_FK27_MAIL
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_FK27_MAIL))
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.txtBody = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtKenmei = New MiteRio.Ctl_GcColorText(Me.components)
        Me.cboAtesaki = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblPrinterFormal = New System.Windows.Forms.Label()
        Me.grpMail = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        CType(Me.txtBody, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKenmei, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboAtesaki, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.grpMail.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnCancel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.Location = New System.Drawing.Point(575, 2)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(100, 27)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "ｷｬﾝｾﾙ(Esc)"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnOk
        '
        Me.btnOk.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnOk.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnOk.ForeColor = System.Drawing.Color.White
        Me.btnOk.Location = New System.Drawing.Point(470, 2)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(100, 27)
        Me.btnOk.TabIndex = 0
        Me.btnOk.Text = "OK(F5)"
        Me.btnOk.UseVisualStyleBackColor = False
        '
        'txtBody
        '
        Me.txtBody.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtBody.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtBody.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtBody.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtBody.HighlightText = True
        Me.txtBody.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtBody.Location = New System.Drawing.Point(103, 96)
        Me.txtBody.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtBody.Multiline = True
        Me.txtBody.Name = "txtBody"
        Me.txtBody.ScrollBarMode = CType(1, GrapeCity.Win.Editors.ScrollBarMode)
        Me.txtBody.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.GcShortcut1.SetShortcuts(Me.txtBody, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.F2}, New Object() {Me.txtBody}, New String() {"ShortcutClear"}))
        Me.txtBody.Size = New System.Drawing.Size(560, 382)
        Me.txtBody.TabIndex = 2
        '
        'txtKenmei
        '
        Me.txtKenmei.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtKenmei.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKenmei.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtKenmei.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtKenmei.HighlightText = True
        Me.txtKenmei.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtKenmei.Location = New System.Drawing.Point(103, 60)
        Me.txtKenmei.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKenmei.Name = "txtKenmei"
        Me.GcShortcut1.SetShortcuts(Me.txtKenmei, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.F2}, New Object() {Me.txtKenmei}, New String() {"ShortcutClear"}))
        Me.txtKenmei.Size = New System.Drawing.Size(560, 22)
        Me.txtKenmei.TabIndex = 1
        '
        'cboAtesaki
        '
        Me.cboAtesaki.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.cboAtesaki.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboAtesaki.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.cboAtesaki.HighlightText = True
        Me.cboAtesaki.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboAtesaki.ListHeaderPane.Visible = False
        Me.cboAtesaki.Location = New System.Drawing.Point(103, 24)
        Me.cboAtesaki.Name = "cboAtesaki"
        Me.cboAtesaki.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.GcShortcut1.SetShortcuts(Me.cboAtesaki, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.F2, CType((((System.Windows.Forms.Keys.LButton Or System.Windows.Forms.Keys.MButton) _
            Or System.Windows.Forms.Keys.Back) Or System.Windows.Forms.Keys.Control), System.Windows.Forms.Keys)}, New Object() {Me.cboAtesaki, Me.cboAtesaki}, New String() {"ShortcutClear", "ApplyRecommendedValue"}))
        Me.cboAtesaki.Size = New System.Drawing.Size(560, 22)
        Me.cboAtesaki.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnOk)
        Me.Panel1.Controls.Add(Me.btnCancel)
        Me.Panel1.Location = New System.Drawing.Point(7, 499)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(686, 30)
        Me.Panel1.TabIndex = 5
        '
        'lblPrinterFormal
        '
        Me.lblPrinterFormal.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblPrinterFormal.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPrinterFormal.ForeColor = System.Drawing.Color.Black
        Me.lblPrinterFormal.Location = New System.Drawing.Point(15, 24)
        Me.lblPrinterFormal.Name = "lblPrinterFormal"
        Me.lblPrinterFormal.Size = New System.Drawing.Size(88, 19)
        Me.lblPrinterFormal.TabIndex = 6
        Me.lblPrinterFormal.Text = "宛先"
        Me.lblPrinterFormal.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpMail
        '
        Me.grpMail.Controls.Add(Me.cboAtesaki)
        Me.grpMail.Controls.Add(Me.txtBody)
        Me.grpMail.Controls.Add(Me.txtKenmei)
        Me.grpMail.Controls.Add(Me.Label3)
        Me.grpMail.Controls.Add(Me.Label2)
        Me.grpMail.Controls.Add(Me.lblPrinterFormal)
        Me.grpMail.Location = New System.Drawing.Point(7, 12)
        Me.grpMail.Name = "grpMail"
        Me.grpMail.Size = New System.Drawing.Size(686, 483)
        Me.grpMail.TabIndex = 4
        Me.grpMail.TabStop = False
        Me.grpMail.Text = "メール設定"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(15, 60)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(88, 19)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "件名"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(15, 96)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(88, 19)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "本文"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FRM_FK27_MAIL
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(703, 535)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.grpMail)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_FK27_MAIL"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "メールフォーム"
        CType(Me.txtBody, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKenmei, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboAtesaki, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.grpMail.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnCancel As Button
    Friend WithEvents btnOk As Button
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents Panel1 As Panel
    Friend WithEvents lblPrinterFormal As Label
    Friend WithEvents grpMail As GroupBox
    Friend WithEvents txtBody As Ctl_GcColorText
    Friend WithEvents txtKenmei As Ctl_GcColorText
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents cboAtesaki As Ctl_GcColorCombo
End Class
