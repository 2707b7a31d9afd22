Partial Class frmSysMenu
    Inherits System.Windows.Forms.Form

    '注意: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSysMenu))
        Me.TabPageRireki.Controls.Add(Me.Button81)
        Me.TabPageRireki.Controls.Add(Me.Button82)
        Me.TabPageRireki.Controls.Add(Me.Button83)
        Me.TabPageRireki.Controls.Add(Me.Button84)
        Me.TabPageRireki.Controls.Add(Me.Button85)
        Me.TabPageRireki.Controls.Add(Me.Button86)
        Me.TabPageRireki.Controls.Add(Me.Button87)
        Me.TabPageRireki.Controls.Add(Me.Button88)
        Me.TabPageRireki.Controls.Add(Me.Button89)
        Me.TabPageRireki.Controls.Add(Me.Button90)
        Me.TabPageRireki.Location = New System.Drawing.Point(4, 4)
        Me.TabPageRireki.Name = "TabPageRireki"
        Me.TabPageRireki.Size = New System.Drawing.Size(558, 359)
        Me.TabPageRireki.TabIndex = 6
        Me.TabPageRireki.Tag = "RIREKI"
        Me.TabPageRireki.Text = "履歴"
        '
        'Button2
        '
        Me.Button2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button2.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button2.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button2.FlatAppearance.BorderSize = 0
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button2.Font = New System.Drawing.Font("Meiryo UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button2.Location = New System.Drawing.Point(321, 244)
        Me.Button2.Margin = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(99, 51)
        Me.Button2.TabIndex = 13
        Me.Button2.Tag = ""
        Me.Button2.UseVisualStyleBackColor = False
        '
        'Button78
        '
        Me.Button78.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button78.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button78.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button78.FlatAppearance.BorderSize = 0
        Me.Button78.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button78.Font = New System.Drawing.Font("Meiryo UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button78.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button78.Location = New System.Drawing.Point(321, 184)
        Me.Button78.Margin = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.Button78.Name = "Button78"
        Me.Button78.Size = New System.Drawing.Size(99, 51)
        Me.Button78.TabIndex = 12
        Me.Button78.Tag = ""
        Me.Button78.UseVisualStyleBackColor = False
        '
        'Button79
        '
        Me.Button79.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button79.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button79.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button79.FlatAppearance.BorderSize = 0
        Me.Button79.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button79.Font = New System.Drawing.Font("Meiryo UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button79.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button79.Location = New System.Drawing.Point(321, 122)
        Me.Button79.Margin = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.Button79.Name = "Button79"
        Me.Button79.Size = New System.Drawing.Size(99, 51)
        Me.Button79.TabIndex = 11
        Me.Button79.Tag = "MR52"
        Me.Button79.Text = "商品履歴"
        Me.Button79.UseVisualStyleBackColor = False
        '
        'Button80
        '
        Me.Button80.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button80.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button80.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button80.FlatAppearance.BorderSize = 0
        Me.Button80.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button80.Font = New System.Drawing.Font("Meiryo UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button80.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button80.Location = New System.Drawing.Point(321, 62)
        Me.Button80.Margin = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.Button80.Name = "Button80"
        Me.Button80.Size = New System.Drawing.Size(99, 51)
        Me.Button80.TabIndex = 10
        Me.Button80.Tag = "MR42"
        Me.Button80.Text = "仕入先履歴"
        Me.Button80.UseVisualStyleBackColor = False
        '
        'Button81
        '
        Me.Button81.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button81.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button81.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button81.FlatAppearance.BorderSize = 0
        Me.Button81.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button81.Font = New System.Drawing.Font("Meiryo UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button81.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button81.Location = New System.Drawing.Point(321, 3)
        Me.Button81.Margin = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.Button81.Name = "Button81"
        Me.Button81.Size = New System.Drawing.Size(99, 51)
        Me.Button81.TabIndex = 9
        Me.Button81.Tag = "MR32"
        Me.Button81.Text = "得意先履歴"
        Me.Button81.UseVisualStyleBackColor = False
        '
        'Button82
        '
        Me.Button82.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button82.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button82.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button82.FlatAppearance.BorderSize = 0
        Me.Button82.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button82.Font = New System.Drawing.Font("Meiryo UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button82.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button82.Location = New System.Drawing.Point(215, 62)
        Me.Button82.Margin = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.Button82.Name = "Button82"
        Me.Button82.Size = New System.Drawing.Size(99, 51)
        Me.Button82.TabIndex = 8
        Me.Button82.Tag = "DR61"
        Me.Button82.Text = "生産履歴"
        Me.Button82.UseVisualStyleBackColor = False
        '
        'Button83
        '
        Me.Button83.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button83.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button83.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button83.FlatAppearance.BorderSize = 0
        Me.Button83.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button83.Font = New System.Drawing.Font("Meiryo UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button83.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button83.Location = New System.Drawing.Point(215, 3)
        Me.Button83.Margin = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.Button83.Name = "Button83"
        Me.Button83.Size = New System.Drawing.Size(99, 51)
        Me.Button83.TabIndex = 7
        Me.Button83.Tag = "DR41"
        Me.Button83.Text = "入出庫履歴"
        Me.Button83.UseVisualStyleBackColor = False
        '
        'Button84
        '
        Me.Button84.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button84.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button84.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button84.FlatAppearance.BorderSize = 0
        Me.Button84.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button84.Font = New System.Drawing.Font("Meiryo UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button84.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button84.Location = New System.Drawing.Point(109, 122)
        Me.Button84.Margin = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.Button84.Name = "Button84"
        Me.Button84.Size = New System.Drawing.Size(99, 51)
        Me.Button84.TabIndex = 6
        Me.Button84.Tag = "DR81"
        Me.Button84.Text = "支払履歴"
        Me.Button84.UseVisualStyleBackColor = False
        '
        'Button85
        '
        Me.Button85.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button85.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button85.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button85.FlatAppearance.BorderSize = 0
        Me.Button85.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button85.Font = New System.Drawing.Font("Meiryo UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button85.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button85.Location = New System.Drawing.Point(109, 62)
        Me.Button85.Margin = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.Button85.Name = "Button85"
        Me.Button85.Size = New System.Drawing.Size(99, 51)
        Me.Button85.TabIndex = 5
        Me.Button85.Tag = "DR31"
        Me.Button85.Text = "仕入履歴"
        Me.Button85.UseVisualStyleBackColor = False
        '
        'Button86
        '
        Me.Button86.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button86.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button86.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button86.FlatAppearance.BorderSize = 0
        Me.Button86.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button86.Font = New System.Drawing.Font("Meiryo UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button86.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button86.Location = New System.Drawing.Point(109, 3)
        Me.Button86.Margin = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.Button86.Name = "Button86"
        Me.Button86.Size = New System.Drawing.Size(99, 51)
        Me.Button86.TabIndex = 4
        Me.Button86.Tag = "DR21"
        Me.Button86.Text = "発注履歴"
        Me.Button86.UseVisualStyleBackColor = False
        '
        'Button87
        '
        Me.Button87.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button87.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button87.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button87.FlatAppearance.BorderSize = 0
        Me.Button87.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button87.Font = New System.Drawing.Font("Meiryo UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button87.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button87.Location = New System.Drawing.Point(3, 184)
        Me.Button87.Margin = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.Button87.Name = "Button87"
        Me.Button87.Size = New System.Drawing.Size(99, 51)
        Me.Button87.TabIndex = 3
        Me.Button87.Tag = "DR71"
        Me.Button87.Text = "入金履歴"
        Me.Button87.UseVisualStyleBackColor = False
        '
        'Button88
        '
        Me.Button88.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button88.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button88.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button88.FlatAppearance.BorderSize = 0
        Me.Button88.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button88.Font = New System.Drawing.Font("Meiryo UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button88.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button88.Location = New System.Drawing.Point(3, 122)
        Me.Button88.Margin = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.Button88.Name = "Button88"
        Me.Button88.Size = New System.Drawing.Size(99, 51)
        Me.Button88.TabIndex = 2
        Me.Button88.Tag = "DR11"
        Me.Button88.Text = "売上履歴"
        Me.Button88.UseVisualStyleBackColor = False
        '
        'Button89
        '
        Me.Button89.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button89.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button89.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button89.FlatAppearance.BorderSize = 0
        Me.Button89.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button89.Font = New System.Drawing.Font("Meiryo UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button89.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button89.Location = New System.Drawing.Point(3, 62)
        Me.Button89.Margin = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.Button89.Name = "Button89"
        Me.Button89.Size = New System.Drawing.Size(99, 51)
        Me.Button89.TabIndex = 1
        Me.Button89.Tag = "DR06"
        Me.Button89.Text = "受注履歴"
        Me.Button89.UseVisualStyleBackColor = False
        '
        'Button90
        '
        Me.Button90.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button90.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button90.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button90.FlatAppearance.BorderSize = 0
        Me.Button90.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button90.Font = New System.Drawing.Font("Meiryo UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button90.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button90.Location = New System.Drawing.Point(3, 3)
        Me.Button90.Margin = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.Button90.Name = "Button90"
        Me.Button90.Size = New System.Drawing.Size(99, 51)
        Me.Button90.TabIndex = 0
        Me.Button90.Tag = "DR01"
        Me.Button90.Text = "見積履歴"
        Me.Button90.UseVisualStyleBackColor = False
        '
        'pnlfoot
        '
        Me.pnlfoot.Controls.Add(Me.btnEnd)
        Me.pnlfoot.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlfoot.Location = New System.Drawing.Point(127, 424)
        Me.pnlfoot.Name = "pnlfoot"
        Me.pnlfoot.Size = New System.Drawing.Size(564, 50)
        Me.pnlfoot.TabIndex = 38
        '
        'btnEnd
        '
        Me.btnEnd.BackColor = System.Drawing.Color.SteelBlue
        Me.btnEnd.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.btnEnd.FlatAppearance.BorderSize = 0
        Me.btnEnd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEnd.Font = New System.Drawing.Font("Meiryo UI", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnEnd.ForeColor = System.Drawing.Color.White
        Me.btnEnd.Location = New System.Drawing.Point(404, 3)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(152, 40)
        Me.btnEnd.TabIndex = 98
        Me.btnEnd.Text = "終了"
        Me.btnEnd.UseVisualStyleBackColor = False
        '
        'pnlMenu
        '
        Me.pnlMenu.Controls.Add(Me.pnlflowMenu)
        Me.pnlMenu.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlMenu.Location = New System.Drawing.Point(0, 39)
        Me.pnlMenu.Name = "pnlMenu"
        Me.pnlMenu.Size = New System.Drawing.Size(127, 435)
        Me.pnlMenu.TabIndex = 39
        '
        'pnlflowMenu
        '
        Me.pnlflowMenu.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.pnlflowMenu.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.pnlflowMenu.Controls.Add(Me.btnMenuUri)
        Me.pnlflowMenu.Controls.Add(Me.btnMenuSir)
        Me.pnlflowMenu.Controls.Add(Me.btnMenuGai)
        Me.pnlflowMenu.Controls.Add(Me.btnMenuZai)
        Me.pnlflowMenu.Controls.Add(Me.btnMenuKai)
        Me.pnlflowMenu.Controls.Add(Me.btnMenuMst)
        Me.pnlflowMenu.Controls.Add(Me.btnMenuRireki)
        Me.pnlflowMenu.Controls.Add(Me.btnMenuSys)
        Me.pnlflowMenu.Location = New System.Drawing.Point(0, 7)
        Me.pnlflowMenu.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlflowMenu.Name = "pnlflowMenu"
        Me.pnlflowMenu.Size = New System.Drawing.Size(127, 334)
        Me.pnlflowMenu.TabIndex = 0
        '
        'btnMenuUri
        '
        Me.btnMenuUri.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMenuUri.BackColor = System.Drawing.Color.SteelBlue
        Me.btnMenuUri.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnMenuUri.FlatAppearance.BorderSize = 0
        Me.btnMenuUri.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMenuUri.Font = New System.Drawing.Font("Meiryo UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnMenuUri.ForeColor = System.Drawing.Color.White
        Me.btnMenuUri.Location = New System.Drawing.Point(0, 0)
        Me.btnMenuUri.Margin = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.btnMenuUri.Name = "btnMenuUri"
        Me.btnMenuUri.Size = New System.Drawing.Size(124, 37)
        Me.btnMenuUri.TabIndex = 0
        Me.btnMenuUri.Tag = "URI"
        Me.btnMenuUri.Text = "売上管理"
        Me.btnMenuUri.UseVisualStyleBackColor = False
        '
        'btnMenuSir
        '
        Me.btnMenuSir.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMenuSir.BackColor = System.Drawing.Color.SteelBlue
        Me.btnMenuSir.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnMenuSir.FlatAppearance.BorderSize = 0
        Me.btnMenuSir.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMenuSir.Font = New System.Drawing.Font("Meiryo UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnMenuSir.ForeColor = System.Drawing.Color.White
        Me.btnMenuSir.Location = New System.Drawing.Point(0, 40)
        Me.btnMenuSir.Margin = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.btnMenuSir.Name = "btnMenuSir"
        Me.btnMenuSir.Size = New System.Drawing.Size(124, 37)
        Me.btnMenuSir.TabIndex = 0
        Me.btnMenuSir.Tag = "SIR"
        Me.btnMenuSir.Text = "仕入管理"
        Me.btnMenuSir.UseVisualStyleBackColor = False
        '
        'btnMenuGai
        '
        Me.btnMenuGai.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMenuGai.BackColor = System.Drawing.Color.SteelBlue
        Me.btnMenuGai.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnMenuGai.FlatAppearance.BorderSize = 0
        Me.btnMenuGai.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMenuGai.Font = New System.Drawing.Font("Meiryo UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnMenuGai.ForeColor = System.Drawing.Color.White
        Me.btnMenuGai.Location = New System.Drawing.Point(0, 80)
        Me.btnMenuGai.Margin = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.btnMenuGai.Name = "btnMenuGai"
        Me.btnMenuGai.Size = New System.Drawing.Size(124, 37)
        Me.btnMenuGai.TabIndex = 5
        Me.btnMenuGai.Tag = "GAI"
        Me.btnMenuGai.Text = "輸出入管理"
        Me.btnMenuGai.UseVisualStyleBackColor = False
        '
        'btnMenuZai
        '
        Me.btnMenuZai.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMenuZai.BackColor = System.Drawing.Color.SteelBlue
        Me.btnMenuZai.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnMenuZai.FlatAppearance.BorderSize = 0
        Me.btnMenuZai.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMenuZai.Font = New System.Drawing.Font("Meiryo UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnMenuZai.ForeColor = System.Drawing.Color.White
        Me.btnMenuZai.Location = New System.Drawing.Point(0, 120)
        Me.btnMenuZai.Margin = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.btnMenuZai.Name = "btnMenuZai"
        Me.btnMenuZai.Size = New System.Drawing.Size(124, 37)
        Me.btnMenuZai.TabIndex = 2
        Me.btnMenuZai.Tag = "ZAI"
        Me.btnMenuZai.Text = "在庫管理"
        Me.btnMenuZai.UseVisualStyleBackColor = False
        '
        'btnMenuKai
        '
        Me.btnMenuKai.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMenuKai.BackColor = System.Drawing.Color.SteelBlue
        Me.btnMenuKai.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnMenuKai.FlatAppearance.BorderSize = 0
        Me.btnMenuKai.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMenuKai.Font = New System.Drawing.Font("Meiryo UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnMenuKai.ForeColor = System.Drawing.Color.White
        Me.btnMenuKai.Location = New System.Drawing.Point(0, 160)
        Me.btnMenuKai.Margin = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.btnMenuKai.Name = "btnMenuKai"
        Me.btnMenuKai.Size = New System.Drawing.Size(124, 37)
        Me.btnMenuKai.TabIndex = 3
        Me.btnMenuKai.Tag = "KAI"
        Me.btnMenuKai.Text = "会計連動"
        Me.btnMenuKai.UseVisualStyleBackColor = False
        '
        'btnMenuMst
        '
        Me.btnMenuMst.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMenuMst.BackColor = System.Drawing.Color.SteelBlue
        Me.btnMenuMst.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnMenuMst.FlatAppearance.BorderSize = 0
        Me.btnMenuMst.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMenuMst.Font = New System.Drawing.Font("Meiryo UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnMenuMst.ForeColor = System.Drawing.Color.White
        Me.btnMenuMst.Location = New System.Drawing.Point(0, 200)
        Me.btnMenuMst.Margin = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.btnMenuMst.Name = "btnMenuMst"
        Me.btnMenuMst.Size = New System.Drawing.Size(124, 37)
        Me.btnMenuMst.TabIndex = 4
        Me.btnMenuMst.Tag = "MST"
        Me.btnMenuMst.Text = "ﾏｽﾀ管理"
        Me.btnMenuMst.UseVisualStyleBackColor = False
        '
        'btnMenuRireki
        '
        Me.btnMenuRireki.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMenuRireki.BackColor = System.Drawing.Color.SteelBlue
        Me.btnMenuRireki.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnMenuRireki.FlatAppearance.BorderSize = 0
        Me.btnMenuRireki.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMenuRireki.Font = New System.Drawing.Font("Meiryo UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnMenuRireki.ForeColor = System.Drawing.Color.White
        Me.btnMenuRireki.Location = New System.Drawing.Point(0, 240)
        Me.btnMenuRireki.Margin = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.btnMenuRireki.Name = "btnMenuRireki"
        Me.btnMenuRireki.Size = New System.Drawing.Size(124, 37)
        Me.btnMenuRireki.TabIndex = 6
        Me.btnMenuRireki.Tag = "RIREKI"
        Me.btnMenuRireki.Text = "履歴照会"
        Me.btnMenuRireki.UseVisualStyleBackColor = False
        '
        'btnMenuSys
        '
        Me.btnMenuSys.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMenuSys.BackColor = System.Drawing.Color.SteelBlue
        Me.btnMenuSys.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnMenuSys.FlatAppearance.BorderSize = 0
        Me.btnMenuSys.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMenuSys.Font = New System.Drawing.Font("Meiryo UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnMenuSys.ForeColor = System.Drawing.Color.White
        Me.btnMenuSys.Location = New System.Drawing.Point(0, 280)
        Me.btnMenuSys.Margin = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.btnMenuSys.Name = "btnMenuSys"
        Me.btnMenuSys.Size = New System.Drawing.Size(124, 37)
        Me.btnMenuSys.TabIndex = 5
        Me.btnMenuSys.Tag = "SYS"
        Me.btnMenuSys.Text = "ｼｽﾃﾑ管理"
        Me.btnMenuSys.UseVisualStyleBackColor = False
        '
        'pnlTitle
        '
        Me.pnlTitle.Controls.Add(Me.Panel2)
        Me.pnlTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTitle.Location = New System.Drawing.Point(0, 0)
        Me.pnlTitle.Name = "pnlTitle"
        Me.pnlTitle.Size = New System.Drawing.Size(691, 39)
        Me.pnlTitle.TabIndex = 37
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.lblSelfUserID)
        Me.Panel2.Controls.Add(Me.lblCloudMsg)
        Me.Panel2.Controls.Add(Me.Ani_ProgressRev1)
        Me.Panel2.Controls.Add(Me.Panel4)
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(723, 49)
        Me.Panel2.TabIndex = 33
        '
        'lblSelfUserID
        '
        Me.lblSelfUserID.AutoSize = True
        Me.lblSelfUserID.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSelfUserID.ForeColor = System.Drawing.Color.Black
        Me.lblSelfUserID.Location = New System.Drawing.Point(544, 3)
        Me.lblSelfUserID.Name = "lblSelfUserID"
        Me.lblSelfUserID.Size = New System.Drawing.Size(142, 17)
        Me.lblSelfUserID.TabIndex = 44
        Me.lblSelfUserID.Text = "ユーザID：XXXX-9999"
        '
        'lblCloudMsg
        '
        Me.lblCloudMsg.AutoSize = True
        Me.lblCloudMsg.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblCloudMsg.Location = New System.Drawing.Point(414, 4)
        Me.lblCloudMsg.Name = "lblCloudMsg"
        Me.lblCloudMsg.Size = New System.Drawing.Size(269, 36)
        Me.lblCloudMsg.TabIndex = 43
        Me.lblCloudMsg.Text = "当システムは期間限定の評価版です。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "入力データはクラウド上に保存されおり、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "毎月第１営業日に初期化される場合が" &
            "あります。"
        '
        'Ani_ProgressRev1
        '
        Me.Ani_ProgressRev1.BackColor = System.Drawing.Color.Transparent
        Me.Ani_ProgressRev1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Ani_ProgressRev1.Location = New System.Drawing.Point(269, 22)
        Me.Ani_ProgressRev1.Name = "Ani_ProgressRev1"
        Me.Ani_ProgressRev1.Size = New System.Drawing.Size(100, 15)
        Me.Ani_ProgressRev1.StepInterval = 100
        Me.Ani_ProgressRev1.TabIndex = 31
        Me.Ani_ProgressRev1.TopDotColor = System.Drawing.Color.OrangeRed
        Me.Ani_ProgressRev1.Visible = False
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.Label1)
        Me.Panel4.Location = New System.Drawing.Point(0, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(263, 40)
        Me.Panel4.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label1.Font = New System.Drawing.Font("メイリオ", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(263, 40)
        Me.Label1.TabIndex = 77
        Me.Label1.Text = C_MSGBOX_PK_TITLE
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmSysMenu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1162, 520)
        Me.Controls.Add(Me.pnlInfo)
        Me.Controls.Add(Me.pnlDoc)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.stsBottom)
        Me.Controls.Add(Me.menuMain)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.menuMain
        Me.MaximizeBox = False
        Me.Name = "frmSysMenu"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Form1"
        Me.stsBottom.ResumeLayout(False)
        Me.stsBottom.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.menuMain.ResumeLayout(False)
        Me.menuMain.PerformLayout()
        Me.pnlInfo.ResumeLayout(False)
        Me.pnlDoc.ResumeLayout(False)
        Me.TabTyouhyou.ResumeLayout(False)
        Me.TabPageTyohyoUri.ResumeLayout(False)
        Me.TabPageTyohyoUri.PerformLayout()
        Me.TabPageTyohyoSir.ResumeLayout(False)
        Me.TabPageTyohyoSir.PerformLayout()
        Me.TabPageTyohyoGai.ResumeLayout(False)
        Me.TabPageTyohyoGai.PerformLayout()
        Me.TabPageTyohyoZai.ResumeLayout(False)
        Me.TabPageTyohyoZai.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.tabMenu.ResumeLayout(False)
        Me.TabPageUri.ResumeLayout(False)
        Me.TabPageSir.ResumeLayout(False)
        Me.TabPageGai.ResumeLayout(False)
        Me.TabPageZai.ResumeLayout(False)
        Me.TabPageKaikei.ResumeLayout(False)
        Me.TabPageMst.ResumeLayout(False)
        Me.TabPageSys.ResumeLayout(False)
        Me.TabPageRireki.ResumeLayout(False)
        Me.pnlfoot.ResumeLayout(False)
        Me.pnlMenu.ResumeLayout(False)
        Me.pnlflowMenu.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
