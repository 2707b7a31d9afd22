<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_D06_009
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_D06_009))
        Me.tlpFoot = New System.Windows.Forms.TableLayoutPanel()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.grpOld = New System.Windows.Forms.GroupBox()
        Me.pnlOld = New System.Windows.Forms.Panel()
        Me.lblTaxProcFl_Old = New System.Windows.Forms.Label()
        Me.lblTaxProcFl_Title_Old = New System.Windows.Forms.Label()
        Me.grpNew = New System.Windows.Forms.GroupBox()
        Me.pnlNew = New System.Windows.Forms.Panel()
        Me.cboTaxProcFl_New = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.lblTaxProcFl_Title_New = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.tlpFoot.SuspendLayout()
        Me.grpOld.SuspendLayout()
        Me.pnlOld.SuspendLayout()
        Me.grpNew.SuspendLayout()
        Me.pnlNew.SuspendLayout()
        CType(Me.cboTaxProcFl_New, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.tlpFoot.Location = New System.Drawing.Point(0, 175)
        Me.tlpFoot.Name = "tlpFoot"
        Me.tlpFoot.RowCount = 1
        Me.tlpFoot.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpFoot.Size = New System.Drawing.Size(252, 34)
        Me.tlpFoot.TabIndex = 3
        '
        'btnOk
        '
        Me.btnOk.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnOk.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnOk.ForeColor = System.Drawing.Color.White
        Me.btnOk.Location = New System.Drawing.Point(7, 3)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(117, 27)
        Me.btnOk.TabIndex = 0
        Me.btnOk.Text = "OK"
        Me.btnOk.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.Location = New System.Drawing.Point(131, 3)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(117, 27)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "ｷｬﾝｾﾙ(Esc)"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'grpOld
        '
        Me.grpOld.Controls.Add(Me.pnlOld)
        Me.grpOld.ForeColor = System.Drawing.Color.Blue
        Me.grpOld.Location = New System.Drawing.Point(2, 12)
        Me.grpOld.Name = "grpOld"
        Me.grpOld.Size = New System.Drawing.Size(230, 45)
        Me.grpOld.TabIndex = 0
        Me.grpOld.TabStop = False
        Me.grpOld.Text = "変更前"
        '
        'pnlOld
        '
        Me.pnlOld.Controls.Add(Me.lblTaxProcFl_Old)
        Me.pnlOld.Controls.Add(Me.lblTaxProcFl_Title_Old)
        Me.pnlOld.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlOld.Location = New System.Drawing.Point(3, 16)
        Me.pnlOld.Name = "pnlOld"
        Me.pnlOld.Size = New System.Drawing.Size(224, 26)
        Me.pnlOld.TabIndex = 0
        '
        'lblTaxProcFl_Old
        '
        Me.lblTaxProcFl_Old.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblTaxProcFl_Old.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTaxProcFl_Old.ForeColor = System.Drawing.Color.Black
        Me.lblTaxProcFl_Old.Location = New System.Drawing.Point(80, 0)
        Me.lblTaxProcFl_Old.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTaxProcFl_Old.Name = "lblTaxProcFl_Old"
        Me.lblTaxProcFl_Old.Size = New System.Drawing.Size(125, 19)
        Me.lblTaxProcFl_Old.TabIndex = 4
        Me.lblTaxProcFl_Old.Text = "ＫＫＫＫＱＫＫ"
        Me.lblTaxProcFl_Old.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTaxProcFl_Title_Old
        '
        Me.lblTaxProcFl_Title_Old.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTaxProcFl_Title_Old.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTaxProcFl_Title_Old.ForeColor = System.Drawing.Color.Black
        Me.lblTaxProcFl_Title_Old.Location = New System.Drawing.Point(0, 0)
        Me.lblTaxProcFl_Title_Old.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTaxProcFl_Title_Old.Name = "lblTaxProcFl_Title_Old"
        Me.lblTaxProcFl_Title_Old.Size = New System.Drawing.Size(80, 19)
        Me.lblTaxProcFl_Title_Old.TabIndex = 3
        Me.lblTaxProcFl_Title_Old.Text = "税処理区分"
        Me.lblTaxProcFl_Title_Old.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpNew
        '
        Me.grpNew.Controls.Add(Me.pnlNew)
        Me.grpNew.ForeColor = System.Drawing.Color.Blue
        Me.grpNew.Location = New System.Drawing.Point(2, 112)
        Me.grpNew.Name = "grpNew"
        Me.grpNew.Size = New System.Drawing.Size(230, 45)
        Me.grpNew.TabIndex = 2
        Me.grpNew.TabStop = False
        Me.grpNew.Text = "変更後"
        '
        'pnlNew
        '
        Me.pnlNew.Controls.Add(Me.cboTaxProcFl_New)
        Me.pnlNew.Controls.Add(Me.lblTaxProcFl_Title_New)
        Me.pnlNew.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlNew.Location = New System.Drawing.Point(3, 16)
        Me.pnlNew.Name = "pnlNew"
        Me.pnlNew.Size = New System.Drawing.Size(224, 26)
        Me.pnlNew.TabIndex = 0
        '
        'cboTaxProcFl_New
        '
        Me.cboTaxProcFl_New.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.cboTaxProcFl_New.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboTaxProcFl_New.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboTaxProcFl_New.DisabledForeColor = System.Drawing.Color.Black
        Me.cboTaxProcFl_New.DropDown.AllowResize = False
        Me.cboTaxProcFl_New.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTaxProcFl_New.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboTaxProcFl_New.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboTaxProcFl_New.ListDisabledItemStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboTaxProcFl_New.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboTaxProcFl_New.ListHeaderPane.Visible = False
        Me.cboTaxProcFl_New.Location = New System.Drawing.Point(80, 0)
        Me.cboTaxProcFl_New.Name = "cboTaxProcFl_New"
        Me.cboTaxProcFl_New.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboTaxProcFl_New.Size = New System.Drawing.Size(125, 19)
        Me.cboTaxProcFl_New.Spin.Wrap = False
        Me.cboTaxProcFl_New.TabIndex = 4
        '
        'lblTaxProcFl_Title_New
        '
        Me.lblTaxProcFl_Title_New.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTaxProcFl_Title_New.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTaxProcFl_Title_New.ForeColor = System.Drawing.Color.Black
        Me.lblTaxProcFl_Title_New.Location = New System.Drawing.Point(0, 0)
        Me.lblTaxProcFl_Title_New.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTaxProcFl_Title_New.Name = "lblTaxProcFl_Title_New"
        Me.lblTaxProcFl_Title_New.Size = New System.Drawing.Size(80, 19)
        Me.lblTaxProcFl_Title_New.TabIndex = 3
        Me.lblTaxProcFl_Title_New.Text = "税処理区分"
        Me.lblTaxProcFl_Title_New.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 36.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(54, 61)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(69, 48)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "↓"
        '
        'FRM_D06_009
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(252, 209)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.grpNew)
        Me.Controls.Add(Me.grpOld)
        Me.Controls.Add(Me.tlpFoot)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_D06_009"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "受注入力－税処理区分変更"
        Me.tlpFoot.ResumeLayout(False)
        Me.grpOld.ResumeLayout(False)
        Me.pnlOld.ResumeLayout(False)
        Me.grpNew.ResumeLayout(False)
        Me.pnlNew.ResumeLayout(False)
        CType(Me.cboTaxProcFl_New, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents tlpFoot As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents grpOld As System.Windows.Forms.GroupBox
    Friend WithEvents pnlOld As System.Windows.Forms.Panel
    Friend WithEvents lblTaxProcFl_Title_Old As System.Windows.Forms.Label
    Friend WithEvents grpNew As System.Windows.Forms.GroupBox
    Friend WithEvents pnlNew As System.Windows.Forms.Panel
    Friend WithEvents cboTaxProcFl_New As Ctl_GcColorCombo
    Friend WithEvents lblTaxProcFl_Title_New As System.Windows.Forms.Label
    Friend WithEvents lblTaxProcFl_Old As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
End Class
