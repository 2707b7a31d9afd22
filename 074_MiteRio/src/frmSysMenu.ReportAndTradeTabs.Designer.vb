Partial Class frmSysMenu
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart2()
        '
        'lblUriDoc_7
        '
        Me.lblUriDoc_7.VisitedLinkColor = System.Drawing.Color.MidnightBlue
        '
        'lblUriDoc_6
        '
        Me.lblUriDoc_6.ActiveLinkColor = System.Drawing.Color.MidnightBlue
        Me.lblUriDoc_6.AutoSize = True
        Me.lblUriDoc_6.DisabledLinkColor = System.Drawing.Color.MidnightBlue
        Me.lblUriDoc_6.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblUriDoc_6.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblUriDoc_6.LinkColor = System.Drawing.Color.MidnightBlue
        Me.lblUriDoc_6.Location = New System.Drawing.Point(4, 322)
        Me.lblUriDoc_6.Name = "lblUriDoc_6"
        Me.lblUriDoc_6.Size = New System.Drawing.Size(77, 13)
        Me.lblUriDoc_6.TabIndex = 11
        Me.lblUriDoc_6.TabStop = True
        Me.lblUriDoc_6.Tag = "LU31"
        Me.lblUriDoc_6.Text = "得意先元帳"
        Me.lblUriDoc_6.VisitedLinkColor = System.Drawing.Color.MidnightBlue
        '
        'lblUriDoc_5
        '
        Me.lblUriDoc_5.ActiveLinkColor = System.Drawing.Color.MidnightBlue
        Me.lblUriDoc_5.AutoSize = True
        Me.lblUriDoc_5.DisabledLinkColor = System.Drawing.Color.MidnightBlue
        Me.lblUriDoc_5.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblUriDoc_5.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblUriDoc_5.LinkColor = System.Drawing.Color.MidnightBlue
        Me.lblUriDoc_5.Location = New System.Drawing.Point(4, 297)
        Me.lblUriDoc_5.Name = "lblUriDoc_5"
        Me.lblUriDoc_5.Size = New System.Drawing.Size(105, 13)
        Me.lblUriDoc_5.TabIndex = 10
        Me.lblUriDoc_5.TabStop = True
        Me.lblUriDoc_5.Tag = "LU30"
        Me.lblUriDoc_5.Text = "売掛残高一覧表"
        Me.lblUriDoc_5.VisitedLinkColor = System.Drawing.Color.MidnightBlue
        '
        'lblUriDoc_4
        '
        Me.lblUriDoc_4.ActiveLinkColor = System.Drawing.Color.MidnightBlue
        Me.lblUriDoc_4.AutoSize = True
        Me.lblUriDoc_4.DisabledLinkColor = System.Drawing.Color.MidnightBlue
        Me.lblUriDoc_4.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblUriDoc_4.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblUriDoc_4.LinkColor = System.Drawing.Color.MidnightBlue
        Me.lblUriDoc_4.Location = New System.Drawing.Point(3, 81)
        Me.lblUriDoc_4.Name = "lblUriDoc_4"
        Me.lblUriDoc_4.Size = New System.Drawing.Size(77, 13)
        Me.lblUriDoc_4.TabIndex = 3
        Me.lblUriDoc_4.TabStop = True
        Me.lblUriDoc_4.Tag = "LU02"
        Me.lblUriDoc_4.Text = "入金明細表"
        Me.lblUriDoc_4.VisitedLinkColor = System.Drawing.Color.MidnightBlue
        '
        'lblUriDoc_3
        '
        Me.lblUriDoc_3.ActiveLinkColor = System.Drawing.Color.MidnightBlue
        Me.lblUriDoc_3.AutoSize = True
        Me.lblUriDoc_3.DisabledLinkColor = System.Drawing.Color.MidnightBlue
        Me.lblUriDoc_3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblUriDoc_3.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblUriDoc_3.LinkColor = System.Drawing.Color.MidnightBlue
        Me.lblUriDoc_3.Location = New System.Drawing.Point(3, 56)
        Me.lblUriDoc_3.Name = "lblUriDoc_3"
        Me.lblUriDoc_3.Size = New System.Drawing.Size(77, 13)
        Me.lblUriDoc_3.TabIndex = 2
        Me.lblUriDoc_3.TabStop = True
        Me.lblUriDoc_3.Tag = "LU01"
        Me.lblUriDoc_3.Text = "売上明細表"
        Me.lblUriDoc_3.VisitedLinkColor = System.Drawing.Color.MidnightBlue
        '
        'LinkLabel1
        '
        Me.LinkLabel1.ActiveLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.DisabledLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LinkLabel1.ForeColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel1.LinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel1.Location = New System.Drawing.Point(3, 8)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(77, 13)
        Me.LinkLabel1.TabIndex = 0
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Tag = "LU03"
        Me.LinkLabel1.Text = "見積明細表"
        Me.LinkLabel1.VisitedLinkColor = System.Drawing.Color.MidnightBlue
        '
        'lblUriDoc_2
        '
        Me.lblUriDoc_2.ActiveLinkColor = System.Drawing.Color.MidnightBlue
        Me.lblUriDoc_2.AutoSize = True
        Me.lblUriDoc_2.DisabledLinkColor = System.Drawing.Color.MidnightBlue
        Me.lblUriDoc_2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblUriDoc_2.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblUriDoc_2.LinkColor = System.Drawing.Color.MidnightBlue
        Me.lblUriDoc_2.Location = New System.Drawing.Point(3, 31)
        Me.lblUriDoc_2.Name = "lblUriDoc_2"
        Me.lblUriDoc_2.Size = New System.Drawing.Size(77, 13)
        Me.lblUriDoc_2.TabIndex = 1
        Me.lblUriDoc_2.TabStop = True
        Me.lblUriDoc_2.Tag = "LU06"
        Me.lblUriDoc_2.Text = "受注明細表"
        Me.lblUriDoc_2.VisitedLinkColor = System.Drawing.Color.MidnightBlue
        '
        'TabPageTyohyoSir
        '
        Me.TabPageTyohyoSir.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.TabPageTyohyoSir.Controls.Add(Me.SirDocLink10)
        Me.TabPageTyohyoSir.Controls.Add(Me.SirDocLink9)
        Me.TabPageTyohyoSir.Controls.Add(Me.lblSirDoc_7)
        Me.TabPageTyohyoSir.Controls.Add(Me.LinkLabel5)
        Me.TabPageTyohyoSir.Controls.Add(Me.lblSirDoc_8)
        Me.TabPageTyohyoSir.Controls.Add(Me.LinkLabel4)
        Me.TabPageTyohyoSir.Controls.Add(Me.LinkLabel3)
        Me.TabPageTyohyoSir.Controls.Add(Me.lblSirDoc_6)
        Me.TabPageTyohyoSir.Controls.Add(Me.lblSirDoc_5)
        Me.TabPageTyohyoSir.Controls.Add(Me.lblSirDoc_4)
        Me.TabPageTyohyoSir.Controls.Add(Me.lblSirDoc_3)
        Me.TabPageTyohyoSir.Controls.Add(Me.lblSirDoc_2)
        Me.TabPageTyohyoSir.Controls.Add(Me.lblSirDoc_1)
        Me.TabPageTyohyoSir.Location = New System.Drawing.Point(4, 4)
        Me.TabPageTyohyoSir.Name = "TabPageTyohyoSir"
        Me.TabPageTyohyoSir.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageTyohyoSir.Size = New System.Drawing.Size(241, 409)
        Me.TabPageTyohyoSir.TabIndex = 1
        Me.TabPageTyohyoSir.Tag = "SIR"
        Me.TabPageTyohyoSir.Text = "仕入"
        '
        'SirDocLink10
        '
        Me.SirDocLink10.ActiveLinkColor = System.Drawing.Color.MidnightBlue
        Me.SirDocLink10.AutoSize = True
        Me.SirDocLink10.DisabledLinkColor = System.Drawing.Color.MidnightBlue
        Me.SirDocLink10.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SirDocLink10.ForeColor = System.Drawing.Color.MidnightBlue
        Me.SirDocLink10.LinkColor = System.Drawing.Color.MidnightBlue
        Me.SirDocLink10.Location = New System.Drawing.Point(133, 33)
        Me.SirDocLink10.Name = "SirDocLink10"
        Me.SirDocLink10.Size = New System.Drawing.Size(77, 13)
        Me.SirDocLink10.TabIndex = 12
        Me.SirDocLink10.TabStop = True
        Me.SirDocLink10.Tag = "LS41"
        Me.SirDocLink10.Text = "仕入分析表"
        Me.SirDocLink10.VisitedLinkColor = System.Drawing.Color.MidnightBlue
        '
        'SirDocLink9
        '
        Me.SirDocLink9.ActiveLinkColor = System.Drawing.Color.MidnightBlue
        Me.SirDocLink9.AutoSize = True
        Me.SirDocLink9.DisabledLinkColor = System.Drawing.Color.MidnightBlue
        Me.SirDocLink9.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SirDocLink9.ForeColor = System.Drawing.Color.MidnightBlue
        Me.SirDocLink9.LinkColor = System.Drawing.Color.MidnightBlue
        Me.SirDocLink9.Location = New System.Drawing.Point(133, 8)
        Me.SirDocLink9.Name = "SirDocLink9"
        Me.SirDocLink9.Size = New System.Drawing.Size(77, 13)
        Me.SirDocLink9.TabIndex = 11
        Me.SirDocLink9.TabStop = True
        Me.SirDocLink9.Tag = "LS43"
        Me.SirDocLink9.Text = "仕入実績表"
        Me.SirDocLink9.VisitedLinkColor = System.Drawing.Color.MidnightBlue
        '
        'lblSirDoc_7
        '
        Me.lblSirDoc_7.ActiveLinkColor = System.Drawing.Color.MidnightBlue
        Me.lblSirDoc_7.AutoSize = True
        Me.lblSirDoc_7.DisabledLinkColor = System.Drawing.Color.MidnightBlue
        Me.lblSirDoc_7.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSirDoc_7.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblSirDoc_7.LinkColor = System.Drawing.Color.MidnightBlue
        Me.lblSirDoc_7.Location = New System.Drawing.Point(3, 308)
        Me.lblSirDoc_7.Name = "lblSirDoc_7"
        Me.lblSirDoc_7.Size = New System.Drawing.Size(105, 13)
        Me.lblSirDoc_7.TabIndex = 8
        Me.lblSirDoc_7.TabStop = True
        Me.lblSirDoc_7.Tag = "LS33"
        Me.lblSirDoc_7.Text = "未払残高一覧表"
        Me.lblSirDoc_7.VisitedLinkColor = System.Drawing.Color.MidnightBlue
        '
        'LinkLabel5
        '
        Me.LinkLabel5.ActiveLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel5.AutoSize = True
        Me.LinkLabel5.DisabledLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel5.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LinkLabel5.ForeColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel5.LinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel5.Location = New System.Drawing.Point(3, 358)
        Me.LinkLabel5.Name = "LinkLabel5"
        Me.LinkLabel5.Size = New System.Drawing.Size(91, 13)
        Me.LinkLabel5.TabIndex = 10
        Me.LinkLabel5.TabStop = True
        Me.LinkLabel5.Tag = "F51"
        Me.LinkLabel5.Text = "FBデータ作成"
        Me.LinkLabel5.VisitedLinkColor = System.Drawing.Color.MidnightBlue
        '
        'lblSirDoc_8
        '
        Me.lblSirDoc_8.ActiveLinkColor = System.Drawing.Color.MidnightBlue
        Me.lblSirDoc_8.AutoSize = True
        Me.lblSirDoc_8.DisabledLinkColor = System.Drawing.Color.MidnightBlue
        Me.lblSirDoc_8.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSirDoc_8.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblSirDoc_8.LinkColor = System.Drawing.Color.MidnightBlue
        Me.lblSirDoc_8.Location = New System.Drawing.Point(3, 333)
        Me.lblSirDoc_8.Name = "lblSirDoc_8"
        Me.lblSirDoc_8.Size = New System.Drawing.Size(77, 13)
        Me.lblSirDoc_8.TabIndex = 9
        Me.lblSirDoc_8.TabStop = True
        Me.lblSirDoc_8.Tag = "LS34"
        Me.lblSirDoc_8.Text = "未払金元帳"
        Me.lblSirDoc_8.VisitedLinkColor = System.Drawing.Color.MidnightBlue
        '
        'LinkLabel4
        '
        Me.LinkLabel4.ActiveLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel4.AutoSize = True
        Me.LinkLabel4.DisabledLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel4.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LinkLabel4.ForeColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel4.LinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel4.Location = New System.Drawing.Point(3, 158)
        Me.LinkLabel4.Name = "LinkLabel4"
        Me.LinkLabel4.Size = New System.Drawing.Size(105, 13)
        Me.LinkLabel4.TabIndex = 5
        Me.LinkLabel4.TabStop = True
        Me.LinkLabel4.Tag = "LS21"
        Me.LinkLabel4.Text = "支払状況一覧表"
        Me.LinkLabel4.VisitedLinkColor = System.Drawing.Color.MidnightBlue
        '
        'LinkLabel3
        '
        Me.LinkLabel3.ActiveLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel3.AutoSize = True
        Me.LinkLabel3.DisabledLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LinkLabel3.ForeColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel3.LinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel3.Location = New System.Drawing.Point(3, 133)
        Me.LinkLabel3.Name = "LinkLabel3"
        Me.LinkLabel3.Size = New System.Drawing.Size(77, 13)
        Me.LinkLabel3.TabIndex = 4
        Me.LinkLabel3.TabStop = True
        Me.LinkLabel3.Tag = "LS20"
        Me.LinkLabel3.Text = "支払予定表"
        Me.LinkLabel3.VisitedLinkColor = System.Drawing.Color.MidnightBlue
        '
        'lblSirDoc_6
        '
        Me.lblSirDoc_6.ActiveLinkColor = System.Drawing.Color.MidnightBlue
        Me.lblSirDoc_6.AutoSize = True
        Me.lblSirDoc_6.DisabledLinkColor = System.Drawing.Color.MidnightBlue
        Me.lblSirDoc_6.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSirDoc_6.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblSirDoc_6.LinkColor = System.Drawing.Color.MidnightBlue
        Me.lblSirDoc_6.Location = New System.Drawing.Point(3, 108)
        Me.lblSirDoc_6.Name = "lblSirDoc_6"
        Me.lblSirDoc_6.Size = New System.Drawing.Size(77, 13)
        Me.lblSirDoc_6.TabIndex = 3
        Me.lblSirDoc_6.TabStop = True
        Me.lblSirDoc_6.Tag = "LS11"
        Me.lblSirDoc_6.Text = "支払一覧表"
        Me.lblSirDoc_6.VisitedLinkColor = System.Drawing.Color.MidnightBlue
        '
        'lblSirDoc_5
        '
        Me.lblSirDoc_5.ActiveLinkColor = System.Drawing.Color.MidnightBlue
        Me.lblSirDoc_5.AutoSize = True
        Me.lblSirDoc_5.DisabledLinkColor = System.Drawing.Color.MidnightBlue
        Me.lblSirDoc_5.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSirDoc_5.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblSirDoc_5.LinkColor = System.Drawing.Color.MidnightBlue
        Me.lblSirDoc_5.Location = New System.Drawing.Point(3, 233)
        Me.lblSirDoc_5.Name = "lblSirDoc_5"
        Me.lblSirDoc_5.Size = New System.Drawing.Size(77, 13)
        Me.lblSirDoc_5.TabIndex = 7
        Me.lblSirDoc_5.TabStop = True
        Me.lblSirDoc_5.Tag = "LS31"
        Me.lblSirDoc_5.Text = "仕入先元帳"
        Me.lblSirDoc_5.VisitedLinkColor = System.Drawing.Color.MidnightBlue
        '
        'lblSirDoc_4
        '
        Me.lblSirDoc_4.ActiveLinkColor = System.Drawing.Color.MidnightBlue
        Me.lblSirDoc_4.AutoSize = True
        Me.lblSirDoc_4.DisabledLinkColor = System.Drawing.Color.MidnightBlue
        Me.lblSirDoc_4.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSirDoc_4.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblSirDoc_4.LinkColor = System.Drawing.Color.MidnightBlue
        Me.lblSirDoc_4.Location = New System.Drawing.Point(3, 208)
        Me.lblSirDoc_4.Name = "lblSirDoc_4"
        Me.lblSirDoc_4.Size = New System.Drawing.Size(105, 13)
        Me.lblSirDoc_4.TabIndex = 6
        Me.lblSirDoc_4.TabStop = True
        Me.lblSirDoc_4.Tag = "LS30"
        Me.lblSirDoc_4.Text = "買掛残高一覧表"
        Me.lblSirDoc_4.VisitedLinkColor = System.Drawing.Color.MidnightBlue
        '
        'lblSirDoc_3
        '
        Me.lblSirDoc_3.ActiveLinkColor = System.Drawing.Color.MidnightBlue
        Me.lblSirDoc_3.AutoSize = True
        Me.lblSirDoc_3.DisabledLinkColor = System.Drawing.Color.MidnightBlue
        Me.lblSirDoc_3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSirDoc_3.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblSirDoc_3.LinkColor = System.Drawing.Color.MidnightBlue
        Me.lblSirDoc_3.Location = New System.Drawing.Point(3, 58)
        Me.lblSirDoc_3.Name = "lblSirDoc_3"
        Me.lblSirDoc_3.Size = New System.Drawing.Size(77, 13)
        Me.lblSirDoc_3.TabIndex = 2
        Me.lblSirDoc_3.TabStop = True
        Me.lblSirDoc_3.Tag = "LS04"
        Me.lblSirDoc_3.Text = "支払明細表"
        Me.lblSirDoc_3.VisitedLinkColor = System.Drawing.Color.MidnightBlue
        '
        'lblSirDoc_2
        '
        Me.lblSirDoc_2.ActiveLinkColor = System.Drawing.Color.MidnightBlue
        Me.lblSirDoc_2.AutoSize = True
        Me.lblSirDoc_2.DisabledLinkColor = System.Drawing.Color.MidnightBlue
        Me.lblSirDoc_2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSirDoc_2.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblSirDoc_2.LinkColor = System.Drawing.Color.MidnightBlue
        Me.lblSirDoc_2.Location = New System.Drawing.Point(3, 33)
        Me.lblSirDoc_2.Name = "lblSirDoc_2"
        Me.lblSirDoc_2.Size = New System.Drawing.Size(77, 13)
        Me.lblSirDoc_2.TabIndex = 1
        Me.lblSirDoc_2.TabStop = True
        Me.lblSirDoc_2.Tag = "LS03"
        Me.lblSirDoc_2.Text = "仕入明細表"
        Me.lblSirDoc_2.VisitedLinkColor = System.Drawing.Color.MidnightBlue
        '
        'lblSirDoc_1
        '
        Me.lblSirDoc_1.ActiveLinkColor = System.Drawing.Color.MidnightBlue
        Me.lblSirDoc_1.AutoSize = True
        Me.lblSirDoc_1.DisabledLinkColor = System.Drawing.Color.MidnightBlue
        Me.lblSirDoc_1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSirDoc_1.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblSirDoc_1.LinkColor = System.Drawing.Color.MidnightBlue
        Me.lblSirDoc_1.Location = New System.Drawing.Point(3, 8)
        Me.lblSirDoc_1.Name = "lblSirDoc_1"
        Me.lblSirDoc_1.Size = New System.Drawing.Size(77, 13)
        Me.lblSirDoc_1.TabIndex = 0
        Me.lblSirDoc_1.TabStop = True
        Me.lblSirDoc_1.Tag = "LS01"
        Me.lblSirDoc_1.Text = "発注明細表"
        Me.lblSirDoc_1.VisitedLinkColor = System.Drawing.Color.MidnightBlue
        '
        'TabPageTyohyoGai
        '
        Me.TabPageTyohyoGai.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.TabPageTyohyoGai.Controls.Add(Me.lblGaiDoc_5)
        Me.TabPageTyohyoGai.Controls.Add(Me.lblGaiDoc_4)
        Me.TabPageTyohyoGai.Location = New System.Drawing.Point(4, 4)
        Me.TabPageTyohyoGai.Name = "TabPageTyohyoGai"
        Me.TabPageTyohyoGai.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageTyohyoGai.Size = New System.Drawing.Size(241, 409)
        Me.TabPageTyohyoGai.TabIndex = 4
        Me.TabPageTyohyoGai.Tag = "GAI"
        Me.TabPageTyohyoGai.Text = "海外"
        '
        'lblGaiDoc_5
        '
        Me.lblGaiDoc_5.ActiveLinkColor = System.Drawing.Color.MidnightBlue
        Me.lblGaiDoc_5.AutoSize = True
        Me.lblGaiDoc_5.DisabledLinkColor = System.Drawing.Color.MidnightBlue
        Me.lblGaiDoc_5.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblGaiDoc_5.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblGaiDoc_5.LinkColor = System.Drawing.Color.MidnightBlue
        Me.lblGaiDoc_5.Location = New System.Drawing.Point(3, 33)
        Me.lblGaiDoc_5.Name = "lblGaiDoc_5"
        Me.lblGaiDoc_5.Size = New System.Drawing.Size(105, 13)
        Me.lblGaiDoc_5.TabIndex = 4
        Me.lblGaiDoc_5.TabStop = True
        Me.lblGaiDoc_5.Tag = "LS45"
        Me.lblGaiDoc_5.Text = "輸出経費リスト"
        Me.lblGaiDoc_5.VisitedLinkColor = System.Drawing.Color.MidnightBlue
        '
        'lblGaiDoc_4
        '
        Me.lblGaiDoc_4.ActiveLinkColor = System.Drawing.Color.MidnightBlue
        Me.lblGaiDoc_4.AutoSize = True
        Me.lblGaiDoc_4.DisabledLinkColor = System.Drawing.Color.MidnightBlue
        Me.lblGaiDoc_4.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblGaiDoc_4.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblGaiDoc_4.LinkColor = System.Drawing.Color.MidnightBlue
        Me.lblGaiDoc_4.Location = New System.Drawing.Point(3, 8)
        Me.lblGaiDoc_4.Name = "lblGaiDoc_4"
        Me.lblGaiDoc_4.Size = New System.Drawing.Size(105, 13)
        Me.lblGaiDoc_4.TabIndex = 4
        Me.lblGaiDoc_4.TabStop = True
        Me.lblGaiDoc_4.Tag = "LS44"
        Me.lblGaiDoc_4.Text = "輸入経費リスト"
        Me.lblGaiDoc_4.VisitedLinkColor = System.Drawing.Color.MidnightBlue
        '
        'TabPageTyohyoZai
        '
        Me.TabPageTyohyoZai.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.TabPageTyohyoZai.Controls.Add(Me.lblZaiDoc_8)
        Me.TabPageTyohyoZai.Controls.Add(Me.lblZaiDoc_7)
        Me.TabPageTyohyoZai.Controls.Add(Me.ZaiDocLink6)
        Me.TabPageTyohyoZai.Controls.Add(Me.lblZaiDoc_5)
        Me.TabPageTyohyoZai.Controls.Add(Me.lblZaiDoc_4)
        Me.TabPageTyohyoZai.Controls.Add(Me.lblZaiDoc_3)
        Me.TabPageTyohyoZai.Controls.Add(Me.lblZaiDoc_2)
        Me.TabPageTyohyoZai.Controls.Add(Me.lblZaiDoc_1)
        Me.TabPageTyohyoZai.Location = New System.Drawing.Point(4, 4)
        Me.TabPageTyohyoZai.Name = "TabPageTyohyoZai"
        Me.TabPageTyohyoZai.Size = New System.Drawing.Size(241, 409)
        Me.TabPageTyohyoZai.TabIndex = 2
        Me.TabPageTyohyoZai.Tag = "ZAI"
        Me.TabPageTyohyoZai.Text = "在庫"
        '
        'lblZaiDoc_8
        '
        Me.lblZaiDoc_8.ActiveLinkColor = System.Drawing.Color.MidnightBlue
        Me.lblZaiDoc_8.AutoSize = True
        Me.lblZaiDoc_8.DisabledLinkColor = System.Drawing.Color.MidnightBlue
        Me.lblZaiDoc_8.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblZaiDoc_8.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblZaiDoc_8.LinkColor = System.Drawing.Color.MidnightBlue
        Me.lblZaiDoc_8.Location = New System.Drawing.Point(4, 157)
        Me.lblZaiDoc_8.Name = "lblZaiDoc_8"
        Me.lblZaiDoc_8.Size = New System.Drawing.Size(105, 13)
        Me.lblZaiDoc_8.TabIndex = 5
        Me.lblZaiDoc_8.TabStop = True
        Me.lblZaiDoc_8.Tag = "LZ16"
        Me.lblZaiDoc_8.Text = "予定在庫一覧表"
        Me.lblZaiDoc_8.VisitedLinkColor = System.Drawing.Color.MidnightBlue
        '
        'lblZaiDoc_7
        '
        Me.lblZaiDoc_7.ActiveLinkColor = System.Drawing.Color.MidnightBlue
        Me.lblZaiDoc_7.AutoSize = True
        Me.lblZaiDoc_7.DisabledLinkColor = System.Drawing.Color.MidnightBlue
        Me.lblZaiDoc_7.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblZaiDoc_7.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblZaiDoc_7.LinkColor = System.Drawing.Color.MidnightBlue
        Me.lblZaiDoc_7.Location = New System.Drawing.Point(4, 234)
        Me.lblZaiDoc_7.Name = "lblZaiDoc_7"
        Me.lblZaiDoc_7.Size = New System.Drawing.Size(119, 13)
        Me.lblZaiDoc_7.TabIndex = 7
        Me.lblZaiDoc_7.TabStop = True
        Me.lblZaiDoc_7.Tag = "LZ15"
        Me.lblZaiDoc_7.Text = "トレーサビリティ"
        Me.lblZaiDoc_7.VisitedLinkColor = System.Drawing.Color.MidnightBlue
        '
        'ZaiDocLink6
        '
        Me.ZaiDocLink6.ActiveLinkColor = System.Drawing.Color.MidnightBlue
        Me.ZaiDocLink6.AutoSize = True
        Me.ZaiDocLink6.DisabledLinkColor = System.Drawing.Color.MidnightBlue
        Me.ZaiDocLink6.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ZaiDocLink6.ForeColor = System.Drawing.Color.MidnightBlue
        Me.ZaiDocLink6.LinkColor = System.Drawing.Color.MidnightBlue
        Me.ZaiDocLink6.Location = New System.Drawing.Point(4, 33)
        Me.ZaiDocLink6.Name = "ZaiDocLink6"
        Me.ZaiDocLink6.Size = New System.Drawing.Size(77, 13)
        Me.ZaiDocLink6.TabIndex = 1
        Me.ZaiDocLink6.TabStop = True
        Me.ZaiDocLink6.Tag = "LZ62"
        Me.ZaiDocLink6.Text = "生産明細表"
        Me.ZaiDocLink6.VisitedLinkColor = System.Drawing.Color.MidnightBlue
        '
        'lblZaiDoc_5
        '
        Me.lblZaiDoc_5.ActiveLinkColor = System.Drawing.Color.MidnightBlue
        Me.lblZaiDoc_5.AutoSize = True
        Me.lblZaiDoc_5.DisabledLinkColor = System.Drawing.Color.MidnightBlue
        Me.lblZaiDoc_5.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblZaiDoc_5.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblZaiDoc_5.LinkColor = System.Drawing.Color.MidnightBlue
        Me.lblZaiDoc_5.Location = New System.Drawing.Point(4, 209)
        Me.lblZaiDoc_5.Name = "lblZaiDoc_5"
        Me.lblZaiDoc_5.Size = New System.Drawing.Size(98, 13)
        Me.lblZaiDoc_5.TabIndex = 6
        Me.lblZaiDoc_5.TabStop = True
        Me.lblZaiDoc_5.Tag = "LZ14"
        Me.lblZaiDoc_5.Text = "商品ﾛｯﾄ別台帳"
        Me.lblZaiDoc_5.VisitedLinkColor = System.Drawing.Color.MidnightBlue
        '
        'lblZaiDoc_4
        '
        Me.lblZaiDoc_4.ActiveLinkColor = System.Drawing.Color.MidnightBlue
        Me.lblZaiDoc_4.AutoSize = True
        Me.lblZaiDoc_4.DisabledLinkColor = System.Drawing.Color.MidnightBlue
        Me.lblZaiDoc_4.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblZaiDoc_4.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblZaiDoc_4.LinkColor = System.Drawing.Color.MidnightBlue
        Me.lblZaiDoc_4.Location = New System.Drawing.Point(4, 133)
        Me.lblZaiDoc_4.Name = "lblZaiDoc_4"
        Me.lblZaiDoc_4.Size = New System.Drawing.Size(105, 13)
        Me.lblZaiDoc_4.TabIndex = 4
        Me.lblZaiDoc_4.TabStop = True
        Me.lblZaiDoc_4.Tag = "LZ21"
        Me.lblZaiDoc_4.Text = "商品損益一覧表"
        Me.lblZaiDoc_4.VisitedLinkColor = System.Drawing.Color.MidnightBlue
        '
        'lblZaiDoc_3
        '
        Me.lblZaiDoc_3.ActiveLinkColor = System.Drawing.Color.MidnightBlue
        Me.lblZaiDoc_3.AutoSize = True
        Me.lblZaiDoc_3.DisabledLinkColor = System.Drawing.Color.MidnightBlue
        Me.lblZaiDoc_3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblZaiDoc_3.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblZaiDoc_3.LinkColor = System.Drawing.Color.MidnightBlue
        Me.lblZaiDoc_3.Location = New System.Drawing.Point(4, 108)
        Me.lblZaiDoc_3.Name = "lblZaiDoc_3"
        Me.lblZaiDoc_3.Size = New System.Drawing.Size(63, 13)
        Me.lblZaiDoc_3.TabIndex = 3
        Me.lblZaiDoc_3.TabStop = True
        Me.lblZaiDoc_3.Tag = "LZ12"
        Me.lblZaiDoc_3.Text = "商品台帳"
        Me.lblZaiDoc_3.VisitedLinkColor = System.Drawing.Color.MidnightBlue
        '
        'lblZaiDoc_2
        '
        Me.lblZaiDoc_2.ActiveLinkColor = System.Drawing.Color.MidnightBlue
        Me.lblZaiDoc_2.AutoSize = True
        Me.lblZaiDoc_2.DisabledLinkColor = System.Drawing.Color.MidnightBlue
        Me.lblZaiDoc_2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblZaiDoc_2.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblZaiDoc_2.LinkColor = System.Drawing.Color.MidnightBlue
        Me.lblZaiDoc_2.Location = New System.Drawing.Point(4, 83)
        Me.lblZaiDoc_2.Name = "lblZaiDoc_2"
        Me.lblZaiDoc_2.Size = New System.Drawing.Size(105, 13)
        Me.lblZaiDoc_2.TabIndex = 2
        Me.lblZaiDoc_2.TabStop = True
        Me.lblZaiDoc_2.Tag = "LZ11"
        Me.lblZaiDoc_2.Text = "商品在庫一覧表"
        Me.lblZaiDoc_2.VisitedLinkColor = System.Drawing.Color.MidnightBlue
        '
        'lblZaiDoc_1
        '
        Me.lblZaiDoc_1.ActiveLinkColor = System.Drawing.Color.MidnightBlue
        Me.lblZaiDoc_1.AutoSize = True
        Me.lblZaiDoc_1.DisabledLinkColor = System.Drawing.Color.MidnightBlue
        Me.lblZaiDoc_1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblZaiDoc_1.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblZaiDoc_1.LinkColor = System.Drawing.Color.MidnightBlue
        Me.lblZaiDoc_1.Location = New System.Drawing.Point(4, 8)
        Me.lblZaiDoc_1.Name = "lblZaiDoc_1"
        Me.lblZaiDoc_1.Size = New System.Drawing.Size(91, 13)
        Me.lblZaiDoc_1.TabIndex = 0
        Me.lblZaiDoc_1.TabStop = True
        Me.lblZaiDoc_1.Tag = "LZ01"
        Me.lblZaiDoc_1.Text = "入出庫明細表"
        Me.lblZaiDoc_1.VisitedLinkColor = System.Drawing.Color.MidnightBlue
        '
        'TabPageTyohyoNone
        '
        Me.TabPageTyohyoNone.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.TabPageTyohyoNone.Location = New System.Drawing.Point(4, 4)
        Me.TabPageTyohyoNone.Name = "TabPageTyohyoNone"
        Me.TabPageTyohyoNone.Size = New System.Drawing.Size(241, 409)
        Me.TabPageTyohyoNone.TabIndex = 3
        Me.TabPageTyohyoNone.Tag = "None"
        Me.TabPageTyohyoNone.Text = "空白"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label2.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(3, 14)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(240, 24)
        Me.Label2.TabIndex = 22
        Me.Label2.Text = "帳 票"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Panel3)
        Me.Panel1.Controls.Add(Me.pnlfoot)
        Me.Panel1.Controls.Add(Me.pnlMenu)
        Me.Panel1.Controls.Add(Me.pnlTitle)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel1.Location = New System.Drawing.Point(0, 24)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(691, 474)
        Me.Panel1.TabIndex = 32
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.tabMenu)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(127, 39)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(564, 385)
        Me.Panel3.TabIndex = 40
        '
        'tabMenu
        '
        Me.tabMenu.Alignment = System.Windows.Forms.TabAlignment.Bottom
        Me.tabMenu.Controls.Add(Me.TabPageUri)
        Me.tabMenu.Controls.Add(Me.TabPageSir)
        Me.tabMenu.Controls.Add(Me.TabPageGai)
        Me.tabMenu.Controls.Add(Me.TabPageZai)
        Me.tabMenu.Controls.Add(Me.TabPageKaikei)
        Me.tabMenu.Controls.Add(Me.TabPageMst)
        Me.tabMenu.Controls.Add(Me.TabPageSys)
        Me.tabMenu.Controls.Add(Me.TabPageRireki)
        Me.tabMenu.Location = New System.Drawing.Point(0, 0)
        Me.tabMenu.Name = "tabMenu"
        Me.tabMenu.SelectedIndex = 0
        Me.tabMenu.Size = New System.Drawing.Size(566, 385)
        Me.tabMenu.TabIndex = 0
        Me.tabMenu.Tag = ""
        '
        'TabPageUri
        '
        Me.TabPageUri.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.TabPageUri.Controls.Add(Me.Button25)
        Me.TabPageUri.Controls.Add(Me.Button8)
        Me.TabPageUri.Controls.Add(Me.Button11)
        Me.TabPageUri.Controls.Add(Me.Button14)
        Me.TabPageUri.Controls.Add(Me.Button39)
        Me.TabPageUri.Controls.Add(Me.Button6)
        Me.TabPageUri.Controls.Add(Me.Button10)
        Me.TabPageUri.Controls.Add(Me.Button42)
        Me.TabPageUri.Controls.Add(Me.Button12)
        Me.TabPageUri.Controls.Add(Me.btnUriDoc)
        Me.TabPageUri.Controls.Add(Me.Button23)
        Me.TabPageUri.Controls.Add(Me.Button7)
        Me.TabPageUri.Controls.Add(Me.Button9)
        Me.TabPageUri.Controls.Add(Me.Button18)
        Me.TabPageUri.Location = New System.Drawing.Point(4, 4)
        Me.TabPageUri.Name = "TabPageUri"
        Me.TabPageUri.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageUri.Size = New System.Drawing.Size(558, 359)
        Me.TabPageUri.TabIndex = 0
        Me.TabPageUri.Tag = "URI"
        Me.TabPageUri.Text = "売上"
        '
        'Button25
        '
        Me.Button25.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button25.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.Button25.FlatAppearance.BorderSize = 4
        Me.Button25.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button25.Font = New System.Drawing.Font("Meiryo UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button25.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button25.Location = New System.Drawing.Point(319, 43)
        Me.Button25.Name = "Button25"
        Me.Button25.Size = New System.Drawing.Size(110, 48)
        Me.Button25.TabIndex = 8
        Me.Button25.Tag = "DL18"
        Me.Button25.Text = "請求書"
        Me.Button25.UseVisualStyleBackColor = False
        '
        'Button8
        '
        Me.Button8.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button8.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.Button8.FlatAppearance.BorderSize = 4
        Me.Button8.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button8.Font = New System.Drawing.Font("Meiryo UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button8.Location = New System.Drawing.Point(105, 232)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(106, 48)
        Me.Button8.TabIndex = 5
        Me.Button8.Tag = "DL11"
        Me.Button8.Text = "納品書"
        Me.Button8.UseVisualStyleBackColor = False
        '
        'Button11
        '
        Me.Button11.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button11.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.Button11.FlatAppearance.BorderSize = 0
        Me.Button11.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button11.Font = New System.Drawing.Font("Meiryo UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button11.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button11.Location = New System.Drawing.Point(435, 3)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(117, 84)
        Me.Button11.TabIndex = 9
        Me.Button11.Tag = "LU13"
        Me.Button11.Text = "請求確定"
        Me.Button11.UseVisualStyleBackColor = False
        '
        'Button14
        '
        Me.Button14.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button14.FlatAppearance.BorderSize = 0
        Me.Button14.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button14.Font = New System.Drawing.Font("Meiryo UI", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button14.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button14.Location = New System.Drawing.Point(219, 97)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(206, 84)
        Me.Button14.TabIndex = 10
        Me.Button14.Tag = "D71"
        Me.Button14.Text = "入金" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "入力"
        Me.Button14.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Button14.UseVisualStyleBackColor = False
        '
        'Button39
        '
        Me.Button39.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button39.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.Button39.FlatAppearance.BorderSize = 4
        Me.Button39.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button39.Font = New System.Drawing.Font("Meiryo UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button39.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button39.Location = New System.Drawing.Point(105, 43)
        Me.Button39.Name = "Button39"
        Me.Button39.Size = New System.Drawing.Size(107, 48)
        Me.Button39.TabIndex = 1
        Me.Button39.Tag = "DL01"
        Me.Button39.Text = "見積書"
        Me.Button39.UseVisualStyleBackColor = False
        '
        'Button6
        '
        Me.Button6.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button6.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.Button6.FlatAppearance.BorderSize = 4
        Me.Button6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button6.Font = New System.Drawing.Font("Meiryo UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button6.Location = New System.Drawing.Point(105, 137)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(107, 48)
        Me.Button6.TabIndex = 3
        Me.Button6.Tag = "DL02"
        Me.Button6.Text = "出荷指示書"
        Me.Button6.UseVisualStyleBackColor = False
        '
        'Button10
        '
        Me.Button10.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button10.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.Button10.FlatAppearance.BorderSize = 0
        Me.Button10.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button10.Font = New System.Drawing.Font("Meiryo UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button10.Location = New System.Drawing.Point(435, 142)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(117, 39)
        Me.Button10.TabIndex = 12
        Me.Button10.Tag = "D16"
        Me.Button10.Text = "個別消込"
        Me.Button10.UseVisualStyleBackColor = False
        '
        'Button42
        '
        Me.Button42.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button42.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.Button42.FlatAppearance.BorderSize = 0
        Me.Button42.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button42.Font = New System.Drawing.Font("Meiryo UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button42.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button42.Location = New System.Drawing.Point(2, 289)
        Me.Button42.Name = "Button42"
        Me.Button42.Size = New System.Drawing.Size(102, 48)
        Me.Button42.TabIndex = 6
        Me.Button42.Tag = "D73"
        Me.Button42.Text = "FB入金" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "インポート"
        Me.Button42.UseVisualStyleBackColor = False
        '
        'Button12
        '
        Me.Button12.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button12.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.Button12.FlatAppearance.BorderSize = 0
        Me.Button12.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button12.Font = New System.Drawing.Font("Meiryo UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button12.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button12.Location = New System.Drawing.Point(435, 97)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(117, 39)
        Me.Button12.TabIndex = 11
        Me.Button12.Tag = "D72"
        Me.Button12.Text = "入金振替"
        Me.Button12.UseVisualStyleBackColor = False
        '
        'btnUriDoc
        '
        Me.btnUriDoc.BackColor = System.Drawing.Color.White
        Me.btnUriDoc.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnUriDoc.FlatAppearance.BorderSize = 5
        Me.btnUriDoc.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btnUriDoc.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnUriDoc.Font = New System.Drawing.Font("Meiryo UI", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnUriDoc.ForeColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnUriDoc.Location = New System.Drawing.Point(218, 192)
        Me.btnUriDoc.Name = "btnUriDoc"
        Me.btnUriDoc.Size = New System.Drawing.Size(334, 84)
        Me.btnUriDoc.TabIndex = 13
        Me.btnUriDoc.Text = "管理帳票" & Global.Microsoft.VisualBasic.ChrW(12288) & "》"
        Me.btnUriDoc.UseVisualStyleBackColor = False
        '
        'Button23
        '
        Me.Button23.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button23.FlatAppearance.BorderSize = 0
        Me.Button23.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button23.Font = New System.Drawing.Font("Meiryo UI", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button23.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button23.Location = New System.Drawing.Point(2, 3)
        Me.Button23.Name = "Button23"
        Me.Button23.Size = New System.Drawing.Size(206, 84)
        Me.Button23.TabIndex = 0
        Me.Button23.Tag = "D01"
        Me.Button23.Text = "見積" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "入力"
        Me.Button23.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Button23.UseVisualStyleBackColor = False
        '
        'Button7
        '
        Me.Button7.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button7.FlatAppearance.BorderSize = 0
        Me.Button7.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button7.Font = New System.Drawing.Font("Meiryo UI", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button7.Location = New System.Drawing.Point(2, 97)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(206, 84)
        Me.Button7.TabIndex = 2
        Me.Button7.Tag = "D06"
        Me.Button7.Text = "受注" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "入力"
        Me.Button7.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Button7.UseVisualStyleBackColor = False
        '
        'Button9
        '
        Me.Button9.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button9.FlatAppearance.BorderSize = 0
        Me.Button9.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button9.Font = New System.Drawing.Font("Meiryo UI", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button9.Location = New System.Drawing.Point(2, 192)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(206, 85)
        Me.Button9.TabIndex = 4
        Me.Button9.Tag = "D11"
        Me.Button9.Text = "売上" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "入力"
        Me.Button9.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Button9.UseVisualStyleBackColor = False
        '
        'Button18
        '
        Me.Button18.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button18.FlatAppearance.BorderSize = 0
        Me.Button18.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button18.Font = New System.Drawing.Font("Meiryo UI", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button18.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button18.Location = New System.Drawing.Point(219, 3)
        Me.Button18.Name = "Button18"
        Me.Button18.Size = New System.Drawing.Size(206, 84)
        Me.Button18.TabIndex = 7
        Me.Button18.Tag = "LU10"
        Me.Button18.Text = "請求" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "締切"
        Me.Button18.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Button18.UseVisualStyleBackColor = False
        '
        'TabPageSir
        '
        Me.TabPageSir.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.TabPageSir.Controls.Add(Me.btnSirDoc)
        Me.TabPageSir.Controls.Add(Me.Button1)
        Me.TabPageSir.Controls.Add(Me.Button19)
        Me.TabPageSir.Controls.Add(Me.Button3)
        Me.TabPageSir.Controls.Add(Me.Button4)
        Me.TabPageSir.Controls.Add(Me.Button5)
        Me.TabPageSir.Location = New System.Drawing.Point(4, 4)
        Me.TabPageSir.Name = "TabPageSir"
        Me.TabPageSir.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageSir.Size = New System.Drawing.Size(558, 359)
        Me.TabPageSir.TabIndex = 1
        Me.TabPageSir.Tag = "SIR"
        Me.TabPageSir.Text = "仕入"
        '
        'btnSirDoc
        '
        Me.btnSirDoc.BackColor = System.Drawing.Color.White
        Me.btnSirDoc.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSirDoc.FlatAppearance.BorderSize = 5
        Me.btnSirDoc.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btnSirDoc.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSirDoc.Font = New System.Drawing.Font("Meiryo UI", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSirDoc.ForeColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSirDoc.Location = New System.Drawing.Point(218, 192)
        Me.btnSirDoc.Name = "btnSirDoc"
        Me.btnSirDoc.Size = New System.Drawing.Size(334, 84)
        Me.btnSirDoc.TabIndex = 7
        Me.btnSirDoc.Text = "管理帳票" & Global.Microsoft.VisualBasic.ChrW(12288) & "》"
        Me.btnSirDoc.UseVisualStyleBackColor = False
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button1.FlatAppearance.BorderSize = 0
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Font = New System.Drawing.Font("Meiryo UI", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button1.Location = New System.Drawing.Point(219, 97)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(206, 84)
        Me.Button1.TabIndex = 6
        Me.Button1.Tag = "D81"
        Me.Button1.Text = "支払" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "入力"
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Button19
        '
        Me.Button19.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button19.FlatAppearance.BorderSize = 0
        Me.Button19.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button19.Font = New System.Drawing.Font("Meiryo UI", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button19.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button19.Location = New System.Drawing.Point(2, 97)
        Me.Button19.Name = "Button19"
        Me.Button19.Size = New System.Drawing.Size(206, 84)
        Me.Button19.TabIndex = 2
        Me.Button19.Tag = "D31"
        Me.Button19.Text = "仕入" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "入力"
        Me.Button19.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Button19.UseVisualStyleBackColor = False
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button3.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.Button3.FlatAppearance.BorderSize = 4
        Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button3.Font = New System.Drawing.Font("Meiryo UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button3.Location = New System.Drawing.Point(105, 43)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(107, 48)
        Me.Button3.TabIndex = 1
        Me.Button3.Tag = "DL21"
        Me.Button3.Text = "注文書"
        Me.Button3.UseVisualStyleBackColor = False
        Me.Button3.Visible = False
        '
        'Button4
        '
        Me.Button4.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button4.FlatAppearance.BorderSize = 0
        Me.Button4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button4.Font = New System.Drawing.Font("Meiryo UI", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button4.Location = New System.Drawing.Point(2, 3)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(206, 84)
        Me.Button4.TabIndex = 0
        Me.Button4.Tag = "D21"
        Me.Button4.Text = "発注" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "入力"
        Me.Button4.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Button4.UseVisualStyleBackColor = False
        '
        'Button5
        '
        Me.Button5.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button5.FlatAppearance.BorderSize = 0
        Me.Button5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button5.Font = New System.Drawing.Font("Meiryo UI", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button5.Location = New System.Drawing.Point(219, 3)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(206, 84)
        Me.Button5.TabIndex = 5
        Me.Button5.Tag = "LS10"
        Me.Button5.Text = "支払" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "締切"
        Me.Button5.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Button5.UseVisualStyleBackColor = False
        '
        'TabPageGai
        '
        Me.TabPageGai.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.TabPageGai.Controls.Add(Me.btnGaiDoc)
        Me.TabPageGai.Controls.Add(Me.Button44)
        Me.TabPageGai.Controls.Add(Me.Button66)
        Me.TabPageGai.Controls.Add(Me.Button68)
        Me.TabPageGai.Controls.Add(Me.Button91)
        Me.TabPageGai.Controls.Add(Me.Button67)
        Me.TabPageGai.Controls.Add(Me.Button65)
        Me.TabPageGai.Controls.Add(Me.Button48)
        Me.TabPageGai.Controls.Add(Me.Button47)
        Me.TabPageGai.Location = New System.Drawing.Point(4, 4)
        Me.TabPageGai.Name = "TabPageGai"
        Me.TabPageGai.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageGai.Size = New System.Drawing.Size(558, 359)
        Me.TabPageGai.TabIndex = 7
        Me.TabPageGai.Tag = "GAI"
        Me.TabPageGai.Text = "海外"
        '
        'btnGaiDoc
        '
        Me.btnGaiDoc.BackColor = System.Drawing.Color.White
        Me.btnGaiDoc.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnGaiDoc.FlatAppearance.BorderSize = 5
        Me.btnGaiDoc.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btnGaiDoc.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnGaiDoc.Font = New System.Drawing.Font("Meiryo UI", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnGaiDoc.ForeColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnGaiDoc.Location = New System.Drawing.Point(218, 192)
        Me.btnGaiDoc.Name = "btnGaiDoc"
        Me.btnGaiDoc.Size = New System.Drawing.Size(334, 84)
        Me.btnGaiDoc.TabIndex = 13
        Me.btnGaiDoc.Text = "管理帳票" & Global.Microsoft.VisualBasic.ChrW(12288) & "》"
        Me.btnGaiDoc.UseVisualStyleBackColor = False
        '
        'Button44
        '
        Me.Button44.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button44.FlatAppearance.BorderSize = 0
        Me.Button44.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button44.Font = New System.Drawing.Font("Meiryo UI", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button44.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button44.Location = New System.Drawing.Point(219, 3)
        Me.Button44.Name = "Button44"
        Me.Button44.Size = New System.Drawing.Size(206, 85)
        Me.Button44.TabIndex = 7
        Me.Button44.Tag = "D33"
        Me.Button44.Text = "輸出入経費" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "入力"
        Me.Button44.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Button44.UseVisualStyleBackColor = False
        '
        'Button66
        '
        Me.Button66.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button66.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.Button66.FlatAppearance.BorderSize = 0
        Me.Button66.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button66.Font = New System.Drawing.Font("Meiryo UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button66.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button66.Location = New System.Drawing.Point(113, 3)
        Me.Button66.Name = "Button66"
        Me.Button66.Size = New System.Drawing.Size(102, 48)
        Me.Button66.TabIndex = 5
        Me.Button66.Tag = "DL46"
        Me.Button66.Text = "海外文書" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(発注)"
        Me.Button66.UseVisualStyleBackColor = False
        '
        'Button68
        '
        Me.Button68.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button68.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.Button68.FlatAppearance.BorderSize = 0
        Me.Button68.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button68.Font = New System.Drawing.Font("Meiryo UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button68.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button68.Location = New System.Drawing.Point(6, 248)
        Me.Button68.Name = "Button68"
        Me.Button68.Size = New System.Drawing.Size(102, 48)
        Me.Button68.TabIndex = 4
        Me.Button68.Tag = "M67"
        Me.Button68.Text = "通貨別" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "単価登録"
        Me.Button68.UseVisualStyleBackColor = False
        '
        'Button91
        '
        Me.Button91.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button91.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.Button91.FlatAppearance.BorderSize = 0
        Me.Button91.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button91.Font = New System.Drawing.Font("Meiryo UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button91.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button91.Location = New System.Drawing.Point(113, 192)
        Me.Button91.Name = "Button91"
        Me.Button91.Size = New System.Drawing.Size(102, 48)
        Me.Button91.TabIndex = 6
        Me.Button91.Tag = "M66"
        Me.Button91.Text = "月別レート" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "登録"
        Me.Button91.UseVisualStyleBackColor = False
        '
        'Button67
        '
        Me.Button67.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button67.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.Button67.FlatAppearance.BorderSize = 0
        Me.Button67.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button67.Font = New System.Drawing.Font("Meiryo UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button67.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button67.Location = New System.Drawing.Point(6, 192)
        Me.Button67.Name = "Button67"
        Me.Button67.Size = New System.Drawing.Size(102, 48)
        Me.Button67.TabIndex = 3
        Me.Button67.Tag = "M65"
        Me.Button67.Text = "通貨登録"
        Me.Button67.UseVisualStyleBackColor = False
        '
        'Button65
        '
        Me.Button65.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button65.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.Button65.FlatAppearance.BorderSize = 0
        Me.Button65.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button65.Font = New System.Drawing.Font("Meiryo UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button65.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button65.Location = New System.Drawing.Point(6, 111)
        Me.Button65.Name = "Button65"
        Me.Button65.Size = New System.Drawing.Size(102, 48)
        Me.Button65.TabIndex = 2
        Me.Button65.Tag = "DL43"
        Me.Button65.Text = "海外文書" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(売上)"
    End Sub

End Class
