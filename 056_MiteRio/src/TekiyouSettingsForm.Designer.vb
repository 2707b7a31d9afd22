<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TekiyouSettingsForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TekiyouSettingsForm))
        Me.tlpFoot = New System.Windows.Forms.TableLayoutPanel()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.grpTekiyou = New System.Windows.Forms.GroupBox()
        Me.pnlTekiyou = New System.Windows.Forms.Panel()
        Me.radTekiyou_TekiNm = New MiteRio.Ctl_ColorRadio()
        Me.radTekiyou_ToriskRm = New MiteRio.Ctl_ColorRadio()
        Me.radTekiyou_ToriskCd = New MiteRio.Ctl_ColorRadio()
        Me.tlpFoot.SuspendLayout()
        Me.grpTekiyou.SuspendLayout()
        Me.pnlTekiyou.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpFoot
        '
        Me.tlpFoot.BackColor = System.Drawing.Color.Transparent
        Me.tlpFoot.ColumnCount = 3
        Me.tlpFoot.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpFoot.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 124.0!))
        Me.tlpFoot.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 124.0!))
        Me.tlpFoot.Controls.Add(Me.btnOk, 1, 0)
        Me.tlpFoot.Controls.Add(Me.btnCancel, 2, 0)
        Me.tlpFoot.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tlpFoot.Location = New System.Drawing.Point(0, 109)
        Me.tlpFoot.Name = "tlpFoot"
        Me.tlpFoot.RowCount = 1
        Me.tlpFoot.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpFoot.Size = New System.Drawing.Size(384, 34)
        Me.tlpFoot.TabIndex = 3
        '
        'btnOk
        '
        Me.btnOk.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnOk.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnOk.ForeColor = System.Drawing.Color.White
        Me.btnOk.Location = New System.Drawing.Point(139, 3)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(117, 27)
        Me.btnOk.TabIndex = 0
        Me.btnOk.Text = "OK(Enter)"
        Me.btnOk.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.Location = New System.Drawing.Point(263, 3)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(117, 27)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "ｷｬﾝｾﾙ(Esc)"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'grpTekiyou
        '
        Me.grpTekiyou.BackColor = System.Drawing.Color.Transparent
        Me.grpTekiyou.Controls.Add(Me.pnlTekiyou)
        Me.grpTekiyou.Location = New System.Drawing.Point(12, 12)
        Me.grpTekiyou.Name = "grpTekiyou"
        Me.grpTekiyou.Size = New System.Drawing.Size(360, 90)
        Me.grpTekiyou.TabIndex = 0
        Me.grpTekiyou.TabStop = False
        Me.grpTekiyou.Text = "売上－摘要設定"
        '
        'pnlTekiyou
        '
        Me.pnlTekiyou.Controls.Add(Me.radTekiyou_TekiNm)
        Me.pnlTekiyou.Controls.Add(Me.radTekiyou_ToriskRm)
        Me.pnlTekiyou.Controls.Add(Me.radTekiyou_ToriskCd)
        Me.pnlTekiyou.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTekiyou.Location = New System.Drawing.Point(3, 16)
        Me.pnlTekiyou.Name = "pnlTekiyou"
        Me.pnlTekiyou.Size = New System.Drawing.Size(354, 71)
        Me.pnlTekiyou.TabIndex = 0
        '
        'radTekiyou_TekiNm
        '
        Me.radTekiyou_TekiNm.AutoSize = True
        Me.radTekiyou_TekiNm.Location = New System.Drawing.Point(10, 49)
        Me.radTekiyou_TekiNm.Name = "radTekiyou_TekiNm"
        Me.radTekiyou_TekiNm.Size = New System.Drawing.Size(116, 17)
        Me.radTekiyou_TekiNm.TabIndex = 3
        Me.radTekiyou_TekiNm.Text = "摘要1 && 摘要2"
        Me.radTekiyou_TekiNm.UseVisualStyleBackColor = True
        '
        'radTekiyou_ToriskRm
        '
        Me.radTekiyou_ToriskRm.AutoSize = True
        Me.radTekiyou_ToriskRm.Location = New System.Drawing.Point(10, 26)
        Me.radTekiyou_ToriskRm.Name = "radTekiyou_ToriskRm"
        Me.radTekiyou_ToriskRm.Size = New System.Drawing.Size(235, 17)
        Me.radTekiyou_ToriskRm.TabIndex = 2
        Me.radTekiyou_ToriskRm.Text = "取引先略名 && 伝票No && データNo"
        Me.radTekiyou_ToriskRm.UseVisualStyleBackColor = True
        '
        'radTekiyou_ToriskCd
        '
        Me.radTekiyou_ToriskCd.AutoSize = True
        Me.radTekiyou_ToriskCd.Location = New System.Drawing.Point(10, 3)
        Me.radTekiyou_ToriskCd.Name = "radTekiyou_ToriskCd"
        Me.radTekiyou_ToriskCd.Size = New System.Drawing.Size(235, 17)
        Me.radTekiyou_ToriskCd.TabIndex = 0
        Me.radTekiyou_ToriskCd.Text = "取引先ｺｰﾄﾞ && 伝票No && データNo"
        Me.radTekiyou_ToriskCd.UseVisualStyleBackColor = True
        '
        'TekiyouSettingsForm
        '
        Me.AcceptButton = Me.btnOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(384, 143)
        Me.Controls.Add(Me.grpTekiyou)
        Me.Controls.Add(Me.tlpFoot)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "TekiyouSettingsForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "奉行仕訳作成－摘要設定"
        Me.tlpFoot.ResumeLayout(False)
        Me.grpTekiyou.ResumeLayout(False)
        Me.pnlTekiyou.ResumeLayout(False)
        Me.pnlTekiyou.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents tlpFoot As TableLayoutPanel
    Friend WithEvents btnOk As Button
    Friend WithEvents btnCancel As Button
    Friend WithEvents grpTekiyou As GroupBox
    Friend WithEvents pnlTekiyou As Panel
    Friend WithEvents radTekiyou_ToriskCd As Ctl_ColorRadio
    Friend WithEvents radTekiyou_ToriskRm As Ctl_ColorRadio
    Friend WithEvents radTekiyou_TekiNm As Ctl_ColorRadio
End Class
