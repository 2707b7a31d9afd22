<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_COM01_001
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_COM01_001))
        Me.lblFrmTitle = New System.Windows.Forms.Label()
        Me.pnlTitle = New System.Windows.Forms.Panel()
        Me.picFormLogo = New System.Windows.Forms.PictureBox()
        Me.titleMenu = New System.Windows.Forms.MenuStrip()
        Me.メニューバーToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.pnlFoot = New System.Windows.Forms.Panel()
        Me.btnF5 = New System.Windows.Forms.Button()
        Me.btnF6 = New System.Windows.Forms.Button()
        Me.btnF12 = New System.Windows.Forms.Button()
        Me.btnF7 = New System.Windows.Forms.Button()
        Me.btnF11 = New System.Windows.Forms.Button()
        Me.btnF8 = New System.Windows.Forms.Button()
        Me.btnF10 = New System.Windows.Forms.Button()
        Me.btnF9 = New System.Windows.Forms.Button()
        Me.lblF5 = New System.Windows.Forms.Label()
        Me.lblF12 = New System.Windows.Forms.Label()
        Me.lblF11 = New System.Windows.Forms.Label()
        Me.lblF10 = New System.Windows.Forms.Label()
        Me.lblF9 = New System.Windows.Forms.Label()
        Me.lblF8 = New System.Windows.Forms.Label()
        Me.lblF7 = New System.Windows.Forms.Label()
        Me.lblF6 = New System.Windows.Forms.Label()
        Me.pnl1 = New System.Windows.Forms.Panel()
        Me.lblDBMark = New System.Windows.Forms.Label()
        Me.pnlTitle.SuspendLayout()
        CType(Me.picFormLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.titleMenu.SuspendLayout()
        Me.pnlFoot.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.BackColor = System.Drawing.Color.Navy
        Me.lblFrmTitle.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblFrmTitle.Font = New System.Drawing.Font("ＭＳ ゴシック", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblFrmTitle.ForeColor = System.Drawing.Color.White
        Me.lblFrmTitle.Location = New System.Drawing.Point(45, 0)
        Me.lblFrmTitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblFrmTitle.Name = "lblFrmTitle"
        Me.lblFrmTitle.Size = New System.Drawing.Size(407, 34)
        Me.lblFrmTitle.TabIndex = 8
        Me.lblFrmTitle.Text = "得意先納入先商品単価登録"
        Me.lblFrmTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlTitle
        '
        Me.pnlTitle.Controls.Add(Me.titleMenu)
        Me.pnlTitle.Controls.Add(Me.lblFrmTitle)
        Me.pnlTitle.Controls.Add(Me.lblDBMark)
        Me.pnlTitle.Controls.Add(Me.picFormLogo)
        Me.pnlTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTitle.Location = New System.Drawing.Point(0, 0)
        Me.pnlTitle.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.pnlTitle.Name = "pnlTitle"
        Me.pnlTitle.Size = New System.Drawing.Size(792, 34)
        Me.pnlTitle.TabIndex = 9
        '
        'picFormLogo
        '
        Me.picFormLogo.Dock = System.Windows.Forms.DockStyle.Left
        Me.picFormLogo.Location = New System.Drawing.Point(0, 0)
        Me.picFormLogo.Name = "picFormLogo"
        Me.picFormLogo.Size = New System.Drawing.Size(45, 34)
        Me.picFormLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picFormLogo.TabIndex = 10
        Me.picFormLogo.TabStop = False
        '
        'titleMenu
        '
        Me.titleMenu.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.titleMenu.Dock = System.Windows.Forms.DockStyle.None
        Me.titleMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.メニューバーToolStripMenuItem})
        Me.titleMenu.Location = New System.Drawing.Point(546, 6)
        Me.titleMenu.Name = "titleMenu"
        Me.titleMenu.Size = New System.Drawing.Size(78, 24)
        Me.titleMenu.TabIndex = 9
        Me.titleMenu.Text = "MenuStrip1"
        Me.titleMenu.Visible = False
        '
        'メニューバーToolStripMenuItem
        '
        Me.メニューバーToolStripMenuItem.Name = "メニューバーToolStripMenuItem"
        Me.メニューバーToolStripMenuItem.Size = New System.Drawing.Size(70, 20)
        Me.メニューバーToolStripMenuItem.Text = "メニューバー"
        '
        'pnlFoot
        '
        Me.pnlFoot.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlFoot.Controls.Add(Me.btnF5)
        Me.pnlFoot.Controls.Add(Me.btnF6)
        Me.pnlFoot.Controls.Add(Me.btnF12)
        Me.pnlFoot.Controls.Add(Me.btnF7)
        Me.pnlFoot.Controls.Add(Me.btnF11)
        Me.pnlFoot.Controls.Add(Me.btnF8)
        Me.pnlFoot.Controls.Add(Me.btnF10)
        Me.pnlFoot.Controls.Add(Me.btnF9)
        Me.pnlFoot.Controls.Add(Me.lblF5)
        Me.pnlFoot.Controls.Add(Me.lblF12)
        Me.pnlFoot.Controls.Add(Me.lblF11)
        Me.pnlFoot.Controls.Add(Me.lblF10)
        Me.pnlFoot.Controls.Add(Me.lblF9)
        Me.pnlFoot.Controls.Add(Me.lblF8)
        Me.pnlFoot.Controls.Add(Me.lblF7)
        Me.pnlFoot.Controls.Add(Me.lblF6)
        Me.pnlFoot.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlFoot.Location = New System.Drawing.Point(0, 524)
        Me.pnlFoot.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.pnlFoot.Name = "pnlFoot"
        Me.pnlFoot.Size = New System.Drawing.Size(792, 42)
        Me.pnlFoot.TabIndex = 44
        '
        'btnF5
        '
        Me.btnF5.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnF5.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnF5.ForeColor = System.Drawing.Color.White
        Me.btnF5.Location = New System.Drawing.Point(12, 3)
        Me.btnF5.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnF5.Name = "btnF5"
        Me.btnF5.Size = New System.Drawing.Size(93, 24)
        Me.btnF5.TabIndex = 43
        Me.btnF5.Text = "登録"
        Me.btnF5.UseVisualStyleBackColor = False
        '
        'btnF6
        '
        Me.btnF6.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnF6.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnF6.ForeColor = System.Drawing.Color.White
        Me.btnF6.Location = New System.Drawing.Point(105, 3)
        Me.btnF6.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnF6.Name = "btnF6"
        Me.btnF6.Size = New System.Drawing.Size(93, 24)
        Me.btnF6.TabIndex = 44
        Me.btnF6.Text = "取消"
        Me.btnF6.UseVisualStyleBackColor = False
        '
        'btnF12
        '
        Me.btnF12.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnF12.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnF12.ForeColor = System.Drawing.Color.White
        Me.btnF12.Location = New System.Drawing.Point(684, 3)
        Me.btnF12.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnF12.Name = "btnF12"
        Me.btnF12.Size = New System.Drawing.Size(93, 24)
        Me.btnF12.TabIndex = 50
        Me.btnF12.Text = "終了"
        Me.btnF12.UseVisualStyleBackColor = False
        '
        'btnF7
        '
        Me.btnF7.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnF7.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnF7.ForeColor = System.Drawing.Color.White
        Me.btnF7.Location = New System.Drawing.Point(198, 3)
        Me.btnF7.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnF7.Name = "btnF7"
        Me.btnF7.Size = New System.Drawing.Size(93, 24)
        Me.btnF7.TabIndex = 45
        Me.btnF7.Text = "新規"
        Me.btnF7.UseVisualStyleBackColor = False
        '
        'btnF11
        '
        Me.btnF11.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnF11.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnF11.ForeColor = System.Drawing.Color.White
        Me.btnF11.Location = New System.Drawing.Point(591, 3)
        Me.btnF11.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnF11.Name = "btnF11"
        Me.btnF11.Size = New System.Drawing.Size(93, 24)
        Me.btnF11.TabIndex = 49
        Me.btnF11.Text = "設定"
        Me.btnF11.UseVisualStyleBackColor = False
        '
        'btnF8
        '
        Me.btnF8.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnF8.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnF8.ForeColor = System.Drawing.Color.White
        Me.btnF8.Location = New System.Drawing.Point(291, 3)
        Me.btnF8.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnF8.Name = "btnF8"
        Me.btnF8.Size = New System.Drawing.Size(93, 24)
        Me.btnF8.TabIndex = 46
        Me.btnF8.Text = "修正"
        Me.btnF8.UseVisualStyleBackColor = False
        '
        'btnF10
        '
        Me.btnF10.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnF10.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnF10.ForeColor = System.Drawing.Color.White
        Me.btnF10.Location = New System.Drawing.Point(498, 3)
        Me.btnF10.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnF10.Name = "btnF10"
        Me.btnF10.Size = New System.Drawing.Size(93, 24)
        Me.btnF10.TabIndex = 48
        Me.btnF10.Text = "参照"
        Me.btnF10.UseVisualStyleBackColor = False
        '
        'btnF9
        '
        Me.btnF9.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnF9.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnF9.ForeColor = System.Drawing.Color.White
        Me.btnF9.Location = New System.Drawing.Point(405, 3)
        Me.btnF9.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnF9.Name = "btnF9"
        Me.btnF9.Size = New System.Drawing.Size(93, 24)
        Me.btnF9.TabIndex = 47
        Me.btnF9.Text = "削除"
        Me.btnF9.UseVisualStyleBackColor = False
        '
        'lblF5
        '
        Me.lblF5.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblF5.Location = New System.Drawing.Point(12, 27)
        Me.lblF5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblF5.Name = "lblF5"
        Me.lblF5.Size = New System.Drawing.Size(93, 17)
        Me.lblF5.TabIndex = 51
        Me.lblF5.Text = "F5"
        Me.lblF5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblF12
        '
        Me.lblF12.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblF12.Location = New System.Drawing.Point(684, 27)
        Me.lblF12.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblF12.Name = "lblF12"
        Me.lblF12.Size = New System.Drawing.Size(93, 17)
        Me.lblF12.TabIndex = 58
        Me.lblF12.Text = "F12"
        Me.lblF12.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblF11
        '
        Me.lblF11.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblF11.Location = New System.Drawing.Point(591, 27)
        Me.lblF11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblF11.Name = "lblF11"
        Me.lblF11.Size = New System.Drawing.Size(93, 17)
        Me.lblF11.TabIndex = 57
        Me.lblF11.Text = "F11"
        Me.lblF11.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblF10
        '
        Me.lblF10.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblF10.Location = New System.Drawing.Point(498, 27)
        Me.lblF10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblF10.Name = "lblF10"
        Me.lblF10.Size = New System.Drawing.Size(93, 17)
        Me.lblF10.TabIndex = 56
        Me.lblF10.Text = "F10"
        Me.lblF10.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblF9
        '
        Me.lblF9.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblF9.Location = New System.Drawing.Point(405, 27)
        Me.lblF9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblF9.Name = "lblF9"
        Me.lblF9.Size = New System.Drawing.Size(93, 17)
        Me.lblF9.TabIndex = 55
        Me.lblF9.Text = "F9"
        Me.lblF9.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblF8
        '
        Me.lblF8.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblF8.Location = New System.Drawing.Point(291, 27)
        Me.lblF8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblF8.Name = "lblF8"
        Me.lblF8.Size = New System.Drawing.Size(93, 17)
        Me.lblF8.TabIndex = 54
        Me.lblF8.Text = "F8"
        Me.lblF8.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblF7
        '
        Me.lblF7.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblF7.Location = New System.Drawing.Point(198, 27)
        Me.lblF7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblF7.Name = "lblF7"
        Me.lblF7.Size = New System.Drawing.Size(93, 17)
        Me.lblF7.TabIndex = 53
        Me.lblF7.Text = "F7"
        Me.lblF7.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblF6
        '
        Me.lblF6.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblF6.Location = New System.Drawing.Point(105, 27)
        Me.lblF6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblF6.Name = "lblF6"
        Me.lblF6.Size = New System.Drawing.Size(93, 17)
        Me.lblF6.TabIndex = 52
        Me.lblF6.Text = "F6"
        Me.lblF6.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'pnl1
        '
        Me.pnl1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnl1.Location = New System.Drawing.Point(0, 74)
        Me.pnl1.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.pnl1.Name = "pnl1"
        Me.pnl1.Size = New System.Drawing.Size(924, 378)
        Me.pnl1.TabIndex = 10
        '
        'lblDBMark
        '
        Me.lblDBMark.BackColor = System.Drawing.Color.Aquamarine
        Me.lblDBMark.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblDBMark.Location = New System.Drawing.Point(452, 0)
        Me.lblDBMark.Name = "lblDBMark"
        Me.lblDBMark.Size = New System.Drawing.Size(5, 34)
        Me.lblDBMark.TabIndex = 17
        '
        'FRM_COM01_001
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(792, 566)
        Me.Controls.Add(Me.pnl1)
        Me.Controls.Add(Me.pnlFoot)
        Me.Controls.Add(Me.pnlTitle)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.titleMenu
        Me.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Name = "FRM_COM01_001"
        Me.Text = "FRM_FK01_001"
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        CType(Me.picFormLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.titleMenu.ResumeLayout(False)
        Me.titleMenu.PerformLayout()
        Me.pnlFoot.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents pnlFoot As System.Windows.Forms.Panel
    Public WithEvents btnF5 As System.Windows.Forms.Button
    Public WithEvents btnF6 As System.Windows.Forms.Button
    Public WithEvents btnF12 As System.Windows.Forms.Button
    Public WithEvents btnF7 As System.Windows.Forms.Button
    Public WithEvents btnF11 As System.Windows.Forms.Button
    Public WithEvents btnF8 As System.Windows.Forms.Button
    Public WithEvents btnF10 As System.Windows.Forms.Button
    Public WithEvents btnF9 As System.Windows.Forms.Button
    Public WithEvents pnlTitle As System.Windows.Forms.Panel
    Public WithEvents lblF5 As System.Windows.Forms.Label
    Public WithEvents lblF12 As System.Windows.Forms.Label
    Public WithEvents lblF11 As System.Windows.Forms.Label
    Public WithEvents lblF10 As System.Windows.Forms.Label
    Public WithEvents lblF9 As System.Windows.Forms.Label
    Public WithEvents lblF8 As System.Windows.Forms.Label
    Public WithEvents lblF7 As System.Windows.Forms.Label
    Public WithEvents lblF6 As System.Windows.Forms.Label
    Public WithEvents lblFrmTitle As System.Windows.Forms.Label
    Public WithEvents pnl1 As System.Windows.Forms.Panel
    Friend WithEvents titleMenu As MenuStrip
    Friend WithEvents メニューバーToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents picFormLogo As PictureBox
    Friend WithEvents lblDBMark As Label
End Class
