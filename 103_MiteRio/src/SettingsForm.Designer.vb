<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class SettingsForm
    Inherits FRM_COM01_001

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SettingsForm))
        Me.grpKey = New System.Windows.Forms.GroupBox()
        Me.lblTenkiKbn_Title = New System.Windows.Forms.Label()
        Me.cboTenkiKbn = New System.Windows.Forms.ComboBox()
        Me.grpKmk = New System.Windows.Forms.GroupBox()
        Me.SpreadControl = New FarPoint.Win.Spread.FpSpread()
        Me.pnlKmkBtn = New System.Windows.Forms.Panel()
        Me.btnEditor = New System.Windows.Forms.Button()
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.grpKey.SuspendLayout()
        Me.grpKmk.SuspendLayout()
        Me.pnlKmkBtn.SuspendLayout()
        CType(Me.SpreadControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnF5
        '
        Me.btnF5.Text = "更新"
        '
        'btnF6 - btnF11
        '
        Me.btnF6.Enabled = False
        Me.btnF6.Text = ""
        Me.btnF6.Visible = False
        Me.btnF7.Enabled = False
        Me.btnF7.Text = ""
        Me.btnF7.Visible = False
        Me.btnF8.Enabled = False
        Me.btnF8.Text = ""
        Me.btnF8.Visible = False
        Me.btnF9.Enabled = False
        Me.btnF9.Text = ""
        Me.btnF9.Visible = False
        Me.btnF10.Enabled = False
        Me.btnF10.Text = ""
        Me.btnF10.Visible = False
        Me.btnF11.Enabled = False
        Me.btnF11.Text = ""
        Me.btnF11.Visible = False
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.Text = "奉行仕訳科目設定"
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.grpKmk)
        Me.pnl1.Controls.Add(Me.grpKey)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        '
        'grpKey
        '
        Me.grpKey.Controls.Add(Me.cboTenkiKbn)
        Me.grpKey.Controls.Add(Me.lblTenkiKbn_Title)
        Me.grpKey.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpKey.Name = "grpKey"
        Me.grpKey.Size = New System.Drawing.Size(924, 48)
        Me.grpKey.TabIndex = 0
        Me.grpKey.TabStop = False
        '
        'lblTenkiKbn_Title
        '
        Me.lblTenkiKbn_Title.Location = New System.Drawing.Point(12, 18)
        Me.lblTenkiKbn_Title.Name = "lblTenkiKbn_Title"
        Me.lblTenkiKbn_Title.Size = New System.Drawing.Size(90, 20)
        Me.lblTenkiKbn_Title.Text = "転記種類"
        Me.lblTenkiKbn_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboTenkiKbn
        '
        Me.cboTenkiKbn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTenkiKbn.Items.AddRange(New Object() {"伝票転記", "日別転記", "取引先別転記", "合計転記"})
        Me.cboTenkiKbn.Location = New System.Drawing.Point(108, 18)
        Me.cboTenkiKbn.Name = "cboTenkiKbn"
        Me.cboTenkiKbn.Size = New System.Drawing.Size(160, 20)
        Me.cboTenkiKbn.TabIndex = 0
        '
        'grpKmk
        '
        Me.grpKmk.Controls.Add(Me.SpreadControl)
        Me.grpKmk.Controls.Add(Me.pnlKmkBtn)
        Me.grpKmk.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpKmk.Name = "grpKmk"
        Me.grpKmk.TabIndex = 1
        Me.grpKmk.TabStop = False
        Me.grpKmk.Text = "科目情報"
        '
        'SpreadControl
        '
        Me.SpreadControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SpreadControl.Name = "spd1"
        Me.SpreadControl.TabIndex = 0
        Me.SpreadControl.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always
        Me.SpreadControl.TabStripPlacement = FarPoint.Win.Spread.TabStripPlacement.Top
        '
        'pnlKmkBtn
        '
        Me.pnlKmkBtn.Controls.Add(Me.btnEditor)
        Me.pnlKmkBtn.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlKmkBtn.Name = "pnlKmkBtn"
        Me.pnlKmkBtn.Size = New System.Drawing.Size(918, 30)
        Me.pnlKmkBtn.TabIndex = 1
        '
        'btnEditor
        '
        Me.btnEditor.Location = New System.Drawing.Point(4, 3)
        Me.btnEditor.Name = "btnEditor"
        Me.btnEditor.Size = New System.Drawing.Size(80, 24)
        Me.btnEditor.TabIndex = 0
        Me.btnEditor.Text = "編集"
        Me.btnEditor.UseVisualStyleBackColor = True
        '
        'SettingsForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(924, 563)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "SettingsForm"
        Me.Text = "奉行仕訳科目設定"
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnl1.ResumeLayout(False)
        Me.grpKey.ResumeLayout(False)
        Me.grpKmk.ResumeLayout(False)
        Me.pnlKmkBtn.ResumeLayout(False)
        CType(Me.SpreadControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents grpKey As System.Windows.Forms.GroupBox
    Friend WithEvents lblTenkiKbn_Title As System.Windows.Forms.Label
    Friend WithEvents cboTenkiKbn As System.Windows.Forms.ComboBox
    Friend WithEvents grpKmk As System.Windows.Forms.GroupBox
    Friend WithEvents SpreadControl As FarPoint.Win.Spread.FpSpread
    Friend WithEvents pnlKmkBtn As System.Windows.Forms.Panel
    Friend WithEvents btnEditor As System.Windows.Forms.Button
End Class
