Partial Public Class FRM_M42_001
    Inherits FRM_COM01_001

    '''<summary>
    ''' デザイナ サポートに必要なメソッドです。コード エディタで変更しないでください。
    '''</summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart2()
        Dim NumberSignDisplayField19 As GrapeCity.Win.Editors.Fields.NumberSignDisplayField = New GrapeCity.Win.Editors.Fields.NumberSignDisplayField()
        Dim NumberIntegerPartDisplayField19 As GrapeCity.Win.Editors.Fields.NumberIntegerPartDisplayField = New GrapeCity.Win.Editors.Fields.NumberIntegerPartDisplayField()
        '
        'pnlKobetu
        '
        Me.pnlKobetu.Location = New System.Drawing.Point(171, 46)
        Me.pnlKobetu.Name = "pnlKobetu"
        Me.pnlKobetu.Size = New System.Drawing.Size(839, 443)
        Me.pnlKobetu.TabIndex = 0
        '
        'pnlKobetuBody
        '
        Me.pnlKobetuBody.AutoScroll = True
        Me.pnlKobetuBody.Controls.Add(Me.Panel11)
        Me.pnlKobetuBody.Controls.Add(Me.Panel7)
        Me.pnlKobetuBody.Controls.Add(Me.pnlKobetu_Fb)
        Me.pnlKobetuBody.Controls.Add(Me.pnlKobetu_Kaikei)
        Me.pnlKobetuBody.Controls.Add(Me.Panel9)
        Me.pnlKobetuBody.Controls.Add(Me.Panel8)
        Me.pnlKobetuBody.Controls.Add(Me.Panel6)
        Me.pnlKobetuBody.Location = New System.Drawing.Point(10, 41)
        Me.pnlKobetuBody.Name = "pnlKobetuBody"
        Me.pnlKobetuBody.Size = New System.Drawing.Size(751, 397)
        Me.pnlKobetuBody.TabIndex = 0
        '
        'Panel11
        '
        Me.Panel11.Controls.Add(Me.Label18)
        Me.Panel11.Controls.Add(Me.lblCnter)
        Me.Panel11.Controls.Add(Me.lblShaSim)
        Me.Panel11.Controls.Add(Me.Label24)
        Me.Panel11.Controls.Add(Me.lblMntYmd)
        Me.Panel11.Controls.Add(Me.lblInpman)
        Me.Panel11.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel11.Location = New System.Drawing.Point(0, 1042)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(734, 47)
        Me.Panel11.TabIndex = 238
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label18.Location = New System.Drawing.Point(3, 20)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(77, 13)
        Me.Label18.TabIndex = 58
        Me.Label18.Text = "登録担当者"
        '
        'lblCnter
        '
        Me.lblCnter.AutoSize = True
        Me.lblCnter.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblCnter.Location = New System.Drawing.Point(584, 26)
        Me.lblCnter.Name = "lblCnter"
        Me.lblCnter.Size = New System.Drawing.Size(105, 13)
        Me.lblCnter.TabIndex = 88
        Me.lblCnter.Text = "更新回数非表示"
        Me.lblCnter.Visible = False
        '
        'lblShaSim
        '
        Me.lblShaSim.Location = New System.Drawing.Point(431, 20)
        Me.lblShaSim.Name = "lblShaSim"
        Me.lblShaSim.Size = New System.Drawing.Size(258, 13)
        Me.lblShaSim.TabIndex = 44
        Me.lblShaSim.Text = "最終締切　9999/99/99　支払書発行済み"
        Me.lblShaSim.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label24.Location = New System.Drawing.Point(188, 20)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(63, 13)
        Me.Label24.TabIndex = 59
        Me.Label24.Text = "更新日時"
        '
        'lblMntYmd
        '
        Me.lblMntYmd.AutoSize = True
        Me.lblMntYmd.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMntYmd.Location = New System.Drawing.Point(271, 20)
        Me.lblMntYmd.Name = "lblMntYmd"
        Me.lblMntYmd.Size = New System.Drawing.Size(140, 13)
        Me.lblMntYmd.TabIndex = 54
        Me.lblMntYmd.Text = "9999/99/99 99:99:99"
        '
        'lblInpman
        '
        Me.lblInpman.AutoSize = True
        Me.lblInpman.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblInpman.Location = New System.Drawing.Point(87, 20)
        Me.lblInpman.Name = "lblInpman"
        Me.lblInpman.Size = New System.Drawing.Size(77, 13)
        Me.lblInpman.TabIndex = 16
        Me.lblInpman.Text = "登録担当者"
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.Label36)
        Me.Panel7.Controls.Add(Me.txtGotantou)
        Me.Panel7.Controls.Add(Me.Label48)
        Me.Panel7.Controls.Add(Me.lblTikuRm)
        Me.Panel7.Controls.Add(Me.Label31)
        Me.Panel7.Controls.Add(Me.txtTikuCd)
        Me.Panel7.Controls.Add(Me.Label65)
        Me.Panel7.Controls.Add(Me.lblSirskBnrNm1)
        Me.Panel7.Controls.Add(Me.cboChuPrnFl)
        Me.Panel7.Controls.Add(Me.txtSirskBnrCd1)
        Me.Panel7.Controls.Add(Me.Label44)
        Me.Panel7.Controls.Add(Me.lblSirskBnrNm2)
        Me.Panel7.Controls.Add(Me.txtSirskBnrCd2)
        Me.Panel7.Controls.Add(Me.txtTkaKakeRate)
        Me.Panel7.Controls.Add(Me.lblSirskBnrNm3)
        Me.Panel7.Controls.Add(Me.Label41)
        Me.Panel7.Controls.Add(Me.Label20)
        Me.Panel7.Controls.Add(Me.txtSirskBnrCd3)
        Me.Panel7.Controls.Add(Me.cboTkaSyurui)
        Me.Panel7.Controls.Add(Me.lblSirskBnrNm4)
        Me.Panel7.Controls.Add(Me.txtSirskBnrCd4)
        Me.Panel7.Controls.Add(Me.lblSirskBnrNm5)
        Me.Panel7.Controls.Add(Me.txtSirskBnrCd5)
        Me.Panel7.Controls.Add(Me.Label13)
        Me.Panel7.Controls.Add(Me.Label28)
        Me.Panel7.Controls.Add(Me.txtSirskKbn1)
        Me.Panel7.Controls.Add(Me.txtSirskKbn2)
        Me.Panel7.Controls.Add(Me.txtSirskKbn3)
        Me.Panel7.Controls.Add(Me.txtSirskKbn5)
        Me.Panel7.Controls.Add(Me.txtSirskKbn4)
        Me.Panel7.Controls.Add(Me.lblSirskKbn1)
        Me.Panel7.Controls.Add(Me.lblSirskKbn2)
        Me.Panel7.Controls.Add(Me.lblSirskKbn3)
        Me.Panel7.Controls.Add(Me.lblSirskKbn4)
        Me.Panel7.Controls.Add(Me.lblSirskKbn5)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel7.Location = New System.Drawing.Point(0, 845)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(734, 197)
        Me.Panel7.TabIndex = 5
        '
        'Label36
        '
        Me.Label36.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label36.ForeColor = System.Drawing.Color.Black
        Me.Label36.Location = New System.Drawing.Point(9, 35)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(95, 19)
        Me.Label36.TabIndex = 87
        Me.Label36.Text = "仕入先区分"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtGotantou
        '
        Me.txtGotantou.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtGotantou.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtGotantou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtGotantou.DropDown.AllowDrop = False
        Me.txtGotantou.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtGotantou.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtGotantou.HighlightText = True
        Me.txtGotantou.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtGotantou.Location = New System.Drawing.Point(498, 13)
        Me.txtGotantou.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtGotantou.Name = "txtGotantou"
        Me.txtGotantou.Size = New System.Drawing.Size(155, 19)
        Me.txtGotantou.TabIndex = 55
        Me.txtGotantou.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'Label48
        '
        Me.Label48.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label48.Location = New System.Drawing.Point(0, 7)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(745, 2)
        Me.Label48.TabIndex = 260
        '
        'lblTikuRm
        '
        Me.lblTikuRm.AutoSize = True
        Me.lblTikuRm.Location = New System.Drawing.Point(170, 165)
        Me.lblTikuRm.Name = "lblTikuRm"
        Me.lblTikuRm.Size = New System.Drawing.Size(49, 13)
        Me.lblTikuRm.TabIndex = 41
        Me.lblTikuRm.Text = "地区名"
        '
        'Label31
        '
        Me.Label31.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label31.ForeColor = System.Drawing.Color.Black
        Me.Label31.Location = New System.Drawing.Point(402, 13)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(95, 19)
        Me.Label31.TabIndex = 87
        Me.Label31.Text = "先方担当者"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTikuCd
        '
        Me.txtTikuCd.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtTikuCd.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtTikuCd.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtTikuCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTikuCd.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtTikuCd.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtTikuCd.Format = "Aa9#"
        Me.txtTikuCd.HighlightText = True
        Me.txtTikuCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTikuCd.Location = New System.Drawing.Point(103, 162)
        Me.txtTikuCd.MaxLength = 4
        Me.txtTikuCd.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtTikuCd.Name = "txtTikuCd"
        Me.txtTikuCd.orgInvalidCdClear = True
        Me.txtTikuCd.orgLabelNm1 = Nothing
        Me.txtTikuCd.orgLabelNm2 = Nothing
        Me.txtTikuCd.orgLabelRm = Me.lblTikuRm
        Me.txtTikuCd.orgNeedKeyDownSansyo = True
        Me.txtTikuCd.orgNeedValidCheck = True
        Me.txtTikuCd.orgNeedZaikoYou = False
        Me.txtTikuCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtTikuCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tiku
        Me.txtTikuCd.Size = New System.Drawing.Size(60, 19)
        Me.txtTikuCd.TabIndex = 67
        Me.txtTikuCd.Text = "1234"
        '
        'Label65
        '
        Me.Label65.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label65.ForeColor = System.Drawing.Color.Black
        Me.Label65.Location = New System.Drawing.Point(470, 102)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(95, 19)
        Me.Label65.TabIndex = 145
        Me.Label65.Text = "注文書種類"
        Me.Label65.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label65.Visible = False
        '
        'lblSirskBnrNm1
        '
        Me.lblSirskBnrNm1.AutoSize = True
        Me.lblSirskBnrNm1.Location = New System.Drawing.Point(170, 60)
        Me.lblSirskBnrNm1.Name = "lblSirskBnrNm1"
        Me.lblSirskBnrNm1.Size = New System.Drawing.Size(147, 13)
        Me.lblSirskBnrNm1.TabIndex = 66
        Me.lblSirskBnrNm1.Text = "仕入先分類６７８９０"
        '
        'cboChuPrnFl
        '
        Me.cboChuPrnFl.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.cboChuPrnFl.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboChuPrnFl.DropDown.AllowResize = False
        Me.cboChuPrnFl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboChuPrnFl.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.cboChuPrnFl.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboChuPrnFl.ListHeaderPane.Visible = False
        Me.cboChuPrnFl.Location = New System.Drawing.Point(564, 102)
        Me.cboChuPrnFl.Name = "cboChuPrnFl"
        Me.cboChuPrnFl.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboChuPrnFl.Size = New System.Drawing.Size(135, 19)
        Me.cboChuPrnFl.TabIndex = 56
        Me.cboChuPrnFl.Visible = False
        '
        'txtSirskBnrCd1
        '
        Me.txtSirskBnrCd1.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtSirskBnrCd1.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtSirskBnrCd1.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtSirskBnrCd1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSirskBnrCd1.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtSirskBnrCd1.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtSirskBnrCd1.Format = "Aa9#"
        Me.txtSirskBnrCd1.HighlightText = True
        Me.txtSirskBnrCd1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSirskBnrCd1.Location = New System.Drawing.Point(103, 57)
        Me.txtSirskBnrCd1.MaxLength = 4
        Me.txtSirskBnrCd1.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtSirskBnrCd1.Name = "txtSirskBnrCd1"
        Me.txtSirskBnrCd1.orgInvalidCdClear = True
        Me.txtSirskBnrCd1.orgLabelNm1 = Nothing
        Me.txtSirskBnrCd1.orgLabelNm2 = Nothing
        Me.txtSirskBnrCd1.orgLabelRm = Me.lblSirskBnrNm1
        Me.txtSirskBnrCd1.orgNeedKeyDownSansyo = True
        Me.txtSirskBnrCd1.orgNeedValidCheck = True
        Me.txtSirskBnrCd1.orgNeedZaikoYou = False
        Me.txtSirskBnrCd1.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtSirskBnrCd1.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.SirskBnr1
        Me.txtSirskBnrCd1.Size = New System.Drawing.Size(60, 19)
        Me.txtSirskBnrCd1.TabIndex = 62
        Me.txtSirskBnrCd1.Text = "1234"
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(366, 15)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(21, 13)
        Me.Label44.TabIndex = 142
        Me.Label44.Text = "％"
        '
        'lblSirskBnrNm2
        '
        Me.lblSirskBnrNm2.AutoSize = True
        Me.lblSirskBnrNm2.Location = New System.Drawing.Point(170, 81)
        Me.lblSirskBnrNm2.Name = "lblSirskBnrNm2"
        Me.lblSirskBnrNm2.Size = New System.Drawing.Size(147, 13)
        Me.lblSirskBnrNm2.TabIndex = 66
        Me.lblSirskBnrNm2.Text = "仕入先分類６７８９０"
        '
        'txtSirskBnrCd2
        '
        Me.txtSirskBnrCd2.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtSirskBnrCd2.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtSirskBnrCd2.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtSirskBnrCd2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSirskBnrCd2.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtSirskBnrCd2.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtSirskBnrCd2.Format = "Aa9#"
        Me.txtSirskBnrCd2.HighlightText = True
        Me.txtSirskBnrCd2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSirskBnrCd2.Location = New System.Drawing.Point(103, 78)
        Me.txtSirskBnrCd2.MaxLength = 4
        Me.txtSirskBnrCd2.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtSirskBnrCd2.Name = "txtSirskBnrCd2"
        Me.txtSirskBnrCd2.orgInvalidCdClear = True
        Me.txtSirskBnrCd2.orgLabelNm1 = Nothing
        Me.txtSirskBnrCd2.orgLabelNm2 = Nothing
        Me.txtSirskBnrCd2.orgLabelRm = Me.lblSirskBnrNm2
        Me.txtSirskBnrCd2.orgNeedKeyDownSansyo = True
        Me.txtSirskBnrCd2.orgNeedValidCheck = True
        Me.txtSirskBnrCd2.orgNeedZaikoYou = False
        Me.txtSirskBnrCd2.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtSirskBnrCd2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.SirskBnr2
        Me.txtSirskBnrCd2.Size = New System.Drawing.Size(60, 19)
        Me.txtSirskBnrCd2.TabIndex = 63
        Me.txtSirskBnrCd2.Text = "1234"
        '
        'txtTkaKakeRate
        '
        Me.txtTkaKakeRate.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtTkaKakeRate.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        NumberIntegerPartDisplayField19.GroupSizes = New Integer(0) {}
        Me.txtTkaKakeRate.DisplayFields.AddRange(New GrapeCity.Win.Editors.Fields.NumberDisplayField() {NumberSignDisplayField19, NumberIntegerPartDisplayField19})
        Me.txtTkaKakeRate.DropDown.AllowDrop = False
        Me.txtTkaKakeRate.Fields.DecimalPart.MaxDigits = 0
        Me.txtTkaKakeRate.Fields.IntegerPart.GroupSizes = New Integer(0) {}
        Me.txtTkaKakeRate.Fields.IntegerPart.MaxDigits = 9
        Me.txtTkaKakeRate.Fields.IntegerPart.MinDigits = 1
        Me.txtTkaKakeRate.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtTkaKakeRate.HighlightText = True
        Me.txtTkaKakeRate.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTkaKakeRate.Location = New System.Drawing.Point(318, 13)
        Me.txtTkaKakeRate.Name = "txtTkaKakeRate"
        Me.txtTkaKakeRate.orgDisableArrowKeys = False
        Me.txtTkaKakeRate.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtTkaKakeRate.orgMaxValue = New Decimal(New Integer() {255, 0, 0, 0})
        Me.txtTkaKakeRate.orgMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtTkaKakeRate.Size = New System.Drawing.Size(48, 19)
        Me.txtTkaKakeRate.Spin.AllowSpin = False
        Me.txtTkaKakeRate.Spin.SpinOnKeys = False
        Me.txtTkaKakeRate.Spin.SpinOnWheel = False
        Me.txtTkaKakeRate.Spin.Wrap = False
        Me.txtTkaKakeRate.TabIndex = 54
        '
        'lblSirskBnrNm3
        '
        Me.lblSirskBnrNm3.AutoSize = True
        Me.lblSirskBnrNm3.Location = New System.Drawing.Point(170, 102)
        Me.lblSirskBnrNm3.Name = "lblSirskBnrNm3"
        Me.lblSirskBnrNm3.Size = New System.Drawing.Size(147, 13)
        Me.lblSirskBnrNm3.TabIndex = 66
        Me.lblSirskBnrNm3.Text = "仕入先分類６７８９０"
        '
        'Label41
        '
        Me.Label41.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label41.ForeColor = System.Drawing.Color.Black
        Me.Label41.Location = New System.Drawing.Point(9, 13)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(95, 19)
        Me.Label41.TabIndex = 128
        Me.Label41.Text = "単価種類"
        Me.Label41.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label20.ForeColor = System.Drawing.Color.Black
        Me.Label20.Location = New System.Drawing.Point(244, 13)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(75, 19)
        Me.Label20.TabIndex = 129
        Me.Label20.Text = "単価掛率"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtSirskBnrCd3
        '
        Me.txtSirskBnrCd3.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtSirskBnrCd3.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtSirskBnrCd3.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtSirskBnrCd3.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSirskBnrCd3.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtSirskBnrCd3.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtSirskBnrCd3.Format = "Aa9#"
        Me.txtSirskBnrCd3.HighlightText = True
        Me.txtSirskBnrCd3.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSirskBnrCd3.Location = New System.Drawing.Point(103, 99)
        Me.txtSirskBnrCd3.MaxLength = 4
        Me.txtSirskBnrCd3.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtSirskBnrCd3.Name = "txtSirskBnrCd3"
        Me.txtSirskBnrCd3.orgInvalidCdClear = True
        Me.txtSirskBnrCd3.orgLabelNm1 = Nothing
        Me.txtSirskBnrCd3.orgLabelNm2 = Nothing
        Me.txtSirskBnrCd3.orgLabelRm = Me.lblSirskBnrNm3
        Me.txtSirskBnrCd3.orgNeedKeyDownSansyo = True
        Me.txtSirskBnrCd3.orgNeedValidCheck = True
        Me.txtSirskBnrCd3.orgNeedZaikoYou = False
        Me.txtSirskBnrCd3.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtSirskBnrCd3.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.SirskBnr3
        Me.txtSirskBnrCd3.Size = New System.Drawing.Size(60, 19)
        Me.txtSirskBnrCd3.TabIndex = 64
        Me.txtSirskBnrCd3.Text = "1234"
        '
        'cboTkaSyurui
        '
        Me.cboTkaSyurui.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.cboTkaSyurui.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboTkaSyurui.DropDown.AllowResize = False
        Me.cboTkaSyurui.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTkaSyurui.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.cboTkaSyurui.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboTkaSyurui.ListHeaderPane.Visible = False
        Me.cboTkaSyurui.Location = New System.Drawing.Point(103, 13)
        Me.cboTkaSyurui.Name = "cboTkaSyurui"
        Me.cboTkaSyurui.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboTkaSyurui.Size = New System.Drawing.Size(135, 19)
        Me.cboTkaSyurui.TabIndex = 53
        '
        'lblSirskBnrNm4
        '
        Me.lblSirskBnrNm4.AutoSize = True
        Me.lblSirskBnrNm4.Location = New System.Drawing.Point(170, 123)
        Me.lblSirskBnrNm4.Name = "lblSirskBnrNm4"
        Me.lblSirskBnrNm4.Size = New System.Drawing.Size(147, 13)
        Me.lblSirskBnrNm4.TabIndex = 66
        Me.lblSirskBnrNm4.Text = "仕入先分類６７８９０"
        '
        'txtSirskBnrCd4
        '
        Me.txtSirskBnrCd4.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtSirskBnrCd4.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtSirskBnrCd4.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtSirskBnrCd4.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSirskBnrCd4.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtSirskBnrCd4.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtSirskBnrCd4.Format = "Aa9#"
        Me.txtSirskBnrCd4.HighlightText = True
        Me.txtSirskBnrCd4.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSirskBnrCd4.Location = New System.Drawing.Point(103, 120)
        Me.txtSirskBnrCd4.MaxLength = 4
        Me.txtSirskBnrCd4.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtSirskBnrCd4.Name = "txtSirskBnrCd4"
        Me.txtSirskBnrCd4.orgInvalidCdClear = True
        Me.txtSirskBnrCd4.orgLabelNm1 = Nothing
        Me.txtSirskBnrCd4.orgLabelNm2 = Nothing
        Me.txtSirskBnrCd4.orgLabelRm = Me.lblSirskBnrNm4
        Me.txtSirskBnrCd4.orgNeedKeyDownSansyo = True
        Me.txtSirskBnrCd4.orgNeedValidCheck = True
        Me.txtSirskBnrCd4.orgNeedZaikoYou = False
        Me.txtSirskBnrCd4.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtSirskBnrCd4.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.SirskBnr4
        Me.txtSirskBnrCd4.Size = New System.Drawing.Size(60, 19)
        Me.txtSirskBnrCd4.TabIndex = 65
        Me.txtSirskBnrCd4.Text = "1234"
        '
        'lblSirskBnrNm5
        '
        Me.lblSirskBnrNm5.AutoSize = True
        Me.lblSirskBnrNm5.Location = New System.Drawing.Point(170, 144)
        Me.lblSirskBnrNm5.Name = "lblSirskBnrNm5"
        Me.lblSirskBnrNm5.Size = New System.Drawing.Size(147, 13)
        Me.lblSirskBnrNm5.TabIndex = 66
        Me.lblSirskBnrNm5.Text = "仕入先分類６７８９０"
        '
        'txtSirskBnrCd5
        '
        Me.txtSirskBnrCd5.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtSirskBnrCd5.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtSirskBnrCd5.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtSirskBnrCd5.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSirskBnrCd5.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtSirskBnrCd5.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtSirskBnrCd5.Format = "Aa9#"
        Me.txtSirskBnrCd5.HighlightText = True
        Me.txtSirskBnrCd5.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSirskBnrCd5.Location = New System.Drawing.Point(103, 141)
        Me.txtSirskBnrCd5.MaxLength = 4
        Me.txtSirskBnrCd5.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtSirskBnrCd5.Name = "txtSirskBnrCd5"
        Me.txtSirskBnrCd5.orgInvalidCdClear = True
        Me.txtSirskBnrCd5.orgLabelNm1 = Nothing
        Me.txtSirskBnrCd5.orgLabelNm2 = Nothing
        Me.txtSirskBnrCd5.orgLabelRm = Me.lblSirskBnrNm5
        Me.txtSirskBnrCd5.orgNeedKeyDownSansyo = True
        Me.txtSirskBnrCd5.orgNeedValidCheck = True
        Me.txtSirskBnrCd5.orgNeedZaikoYou = False
        Me.txtSirskBnrCd5.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtSirskBnrCd5.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.SirskBnr5
        Me.txtSirskBnrCd5.Size = New System.Drawing.Size(60, 19)
        Me.txtSirskBnrCd5.TabIndex = 66
        Me.txtSirskBnrCd5.Text = "1234"
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Location = New System.Drawing.Point(9, 162)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(95, 19)
        Me.Label13.TabIndex = 87
        Me.Label13.Text = "地区"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label28.ForeColor = System.Drawing.Color.Black
        Me.Label28.Location = New System.Drawing.Point(9, 57)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(95, 19)
        Me.Label28.TabIndex = 87
        Me.Label28.Text = "仕入先分類"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtSirskKbn1
        '
        Me.txtSirskKbn1.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtSirskKbn1.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtSirskKbn1.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtSirskKbn1.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtSirskKbn1.DropDown.AllowDrop = False
        Me.txtSirskKbn1.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtSirskKbn1.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtSirskKbn1.Format = "H"
        Me.txtSirskKbn1.HighlightText = True
        Me.txtSirskKbn1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSirskKbn1.Location = New System.Drawing.Point(184, 35)
        Me.txtSirskKbn1.MaxLength = 1
        Me.txtSirskKbn1.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtSirskKbn1.Name = "txtSirskKbn1"
        Me.txtSirskKbn1.Size = New System.Drawing.Size(23, 19)
        Me.txtSirskKbn1.TabIndex = 57
        '
        'txtSirskKbn2
        '
        Me.txtSirskKbn2.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtSirskKbn2.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtSirskKbn2.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtSirskKbn2.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtSirskKbn2.DropDown.AllowDrop = False
        Me.txtSirskKbn2.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtSirskKbn2.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtSirskKbn2.Format = "H"
        Me.txtSirskKbn2.HighlightText = True
        Me.txtSirskKbn2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSirskKbn2.Location = New System.Drawing.Point(299, 35)
        Me.txtSirskKbn2.MaxLength = 1
        Me.txtSirskKbn2.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtSirskKbn2.Name = "txtSirskKbn2"
        Me.txtSirskKbn2.Size = New System.Drawing.Size(23, 19)
        Me.txtSirskKbn2.TabIndex = 58
        '
        'txtSirskKbn3
        '
        Me.txtSirskKbn3.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtSirskKbn3.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtSirskKbn3.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtSirskKbn3.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtSirskKbn3.DropDown.AllowDrop = False
        Me.txtSirskKbn3.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtSirskKbn3.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtSirskKbn3.Format = "H"
        Me.txtSirskKbn3.HighlightText = True
        Me.txtSirskKbn3.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSirskKbn3.Location = New System.Drawing.Point(415, 35)
        Me.txtSirskKbn3.MaxLength = 1
        Me.txtSirskKbn3.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtSirskKbn3.Name = "txtSirskKbn3"
        Me.txtSirskKbn3.Size = New System.Drawing.Size(23, 19)
        Me.txtSirskKbn3.TabIndex = 59
        '
        'txtSirskKbn5
        '
        Me.txtSirskKbn5.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtSirskKbn5.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtSirskKbn5.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtSirskKbn5.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtSirskKbn5.DropDown.AllowDrop = False
        Me.txtSirskKbn5.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtSirskKbn5.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtSirskKbn5.Format = "H"
        Me.txtSirskKbn5.HighlightText = True
        Me.txtSirskKbn5.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSirskKbn5.Location = New System.Drawing.Point(646, 35)
        Me.txtSirskKbn5.MaxLength = 1
        Me.txtSirskKbn5.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtSirskKbn5.Name = "txtSirskKbn5"
        Me.txtSirskKbn5.Size = New System.Drawing.Size(23, 19)
        Me.txtSirskKbn5.TabIndex = 61
        '
        'txtSirskKbn4
        '
        Me.txtSirskKbn4.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtSirskKbn4.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtSirskKbn4.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtSirskKbn4.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtSirskKbn4.DropDown.AllowDrop = False
        Me.txtSirskKbn4.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtSirskKbn4.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtSirskKbn4.Format = "H"
        Me.txtSirskKbn4.HighlightText = True
        Me.txtSirskKbn4.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSirskKbn4.Location = New System.Drawing.Point(530, 35)
        Me.txtSirskKbn4.MaxLength = 1
        Me.txtSirskKbn4.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtSirskKbn4.Name = "txtSirskKbn4"
        Me.txtSirskKbn4.Size = New System.Drawing.Size(23, 19)
        Me.txtSirskKbn4.TabIndex = 60
        '
        'lblSirskKbn1
        '
        Me.lblSirskKbn1.BackColor = System.Drawing.Color.Transparent
        Me.lblSirskKbn1.ForeColor = System.Drawing.Color.Black
        Me.lblSirskKbn1.Location = New System.Drawing.Point(105, 34)
        Me.lblSirskKbn1.Name = "lblSirskKbn1"
        Me.lblSirskKbn1.Size = New System.Drawing.Size(101, 20)
        Me.lblSirskKbn1.TabIndex = 87
        Me.lblSirskKbn1.Text = "名称未設定"
        Me.lblSirskKbn1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSirskKbn2
        '
        Me.lblSirskKbn2.BackColor = System.Drawing.Color.Transparent
        Me.lblSirskKbn2.ForeColor = System.Drawing.Color.Black
        Me.lblSirskKbn2.Location = New System.Drawing.Point(220, 34)
        Me.lblSirskKbn2.Name = "lblSirskKbn2"
        Me.lblSirskKbn2.Size = New System.Drawing.Size(101, 20)
        Me.lblSirskKbn2.TabIndex = 87
        Me.lblSirskKbn2.Text = "名称未設定"
        Me.lblSirskKbn2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSirskKbn3
        '
        Me.lblSirskKbn3.BackColor = System.Drawing.Color.Transparent
        Me.lblSirskKbn3.ForeColor = System.Drawing.Color.Black
        Me.lblSirskKbn3.Location = New System.Drawing.Point(334, 34)
        Me.lblSirskKbn3.Name = "lblSirskKbn3"
        Me.lblSirskKbn3.Size = New System.Drawing.Size(101, 20)
        Me.lblSirskKbn3.TabIndex = 87
        Me.lblSirskKbn3.Text = "名称未設定"
        Me.lblSirskKbn3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSirskKbn4
        '
        Me.lblSirskKbn4.BackColor = System.Drawing.Color.Transparent
        Me.lblSirskKbn4.ForeColor = System.Drawing.Color.Black
        Me.lblSirskKbn4.Location = New System.Drawing.Point(449, 34)
        Me.lblSirskKbn4.Name = "lblSirskKbn4"
        Me.lblSirskKbn4.Size = New System.Drawing.Size(101, 20)
        Me.lblSirskKbn4.TabIndex = 87
        Me.lblSirskKbn4.Text = "名称未設定"
        Me.lblSirskKbn4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSirskKbn5
        '
        Me.lblSirskKbn5.BackColor = System.Drawing.Color.Transparent
        Me.lblSirskKbn5.ForeColor = System.Drawing.Color.Black
        Me.lblSirskKbn5.Location = New System.Drawing.Point(564, 34)
        Me.lblSirskKbn5.Name = "lblSirskKbn5"
        Me.lblSirskKbn5.Size = New System.Drawing.Size(101, 20)
        Me.lblSirskKbn5.TabIndex = 87
        Me.lblSirskKbn5.Text = "名称未設定"
        Me.lblSirskKbn5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlKobetu_Fb
        '
        Me.pnlKobetu_Fb.Controls.Add(Me.Label33)
        Me.pnlKobetu_Fb.Controls.Add(Me.txtFbKozaNo)
        Me.pnlKobetu_Fb.Controls.Add(Me.lblFbfl)
        Me.pnlKobetu_Fb.Controls.Add(Me.cboFbTakoFl)
        Me.pnlKobetu_Fb.Controls.Add(Me.cboFbFuriHouFl)
        Me.pnlKobetu_Fb.Controls.Add(Me.lblFbTesuryo)
        Me.pnlKobetu_Fb.Controls.Add(Me.txtFbTesuryo)
        Me.pnlKobetu_Fb.Controls.Add(Me.cboFbTesuryoFl)
        Me.pnlKobetu_Fb.Controls.Add(Me.txtFbKozaKn)
        Me.pnlKobetu_Fb.Controls.Add(Me.lblFbBankCd)
        Me.pnlKobetu_Fb.Controls.Add(Me.cboFbKozaSyu)
        Me.pnlKobetu_Fb.Controls.Add(Me.lblFbBankNm)
        Me.pnlKobetu_Fb.Controls.Add(Me.txtFbSitenKn)
        Me.pnlKobetu_Fb.Controls.Add(Me.lblFbSitenCd)
        Me.pnlKobetu_Fb.Controls.Add(Me.txtFbSitenNm)
        Me.pnlKobetu_Fb.Controls.Add(Me.lblFbSitenNm)
        Me.pnlKobetu_Fb.Controls.Add(Me.txtFbSitenCd)
        Me.pnlKobetu_Fb.Controls.Add(Me.lblFbKozaNo)
        Me.pnlKobetu_Fb.Controls.Add(Me.txtFbBankkn)
        Me.pnlKobetu_Fb.Controls.Add(Me.lblFbKozaKn)
        Me.pnlKobetu_Fb.Controls.Add(Me.txtFbBankNm)
        Me.pnlKobetu_Fb.Controls.Add(Me.lblFbTesuryoFl)
        Me.pnlKobetu_Fb.Controls.Add(Me.txtFbBankCd)
        Me.pnlKobetu_Fb.Controls.Add(Me.chkFbFl)
        Me.pnlKobetu_Fb.Controls.Add(Me.Label52)
        Me.pnlKobetu_Fb.Controls.Add(Me.lblFbBankkn)
        Me.pnlKobetu_Fb.Controls.Add(Me.lblFbFuriHouFl)
        Me.pnlKobetu_Fb.Controls.Add(Me.lblFbSitenKn)
        Me.pnlKobetu_Fb.Controls.Add(Me.lblFbKozaSyu)
        Me.pnlKobetu_Fb.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlKobetu_Fb.Location = New System.Drawing.Point(0, 651)
        Me.pnlKobetu_Fb.Name = "pnlKobetu_Fb"
        Me.pnlKobetu_Fb.Size = New System.Drawing.Size(734, 194)
        Me.pnlKobetu_Fb.TabIndex = 4
        '
        'Label33
        '
        Me.Label33.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label33.Location = New System.Drawing.Point(0, 4)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(745, 2)
        Me.Label33.TabIndex = 193
        '
        'txtFbKozaNo
        '
        Me.txtFbKozaNo.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtFbKozaNo.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtFbKozaNo.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtFbKozaNo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtFbKozaNo.DropDown.AllowDrop = False
        Me.txtFbKozaNo.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtFbKozaNo.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtFbKozaNo.Format = "9"
        Me.txtFbKozaNo.HighlightText = True
        Me.txtFbKozaNo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtFbKozaNo.Location = New System.Drawing.Point(132, 115)
        Me.txtFbKozaNo.MaxLength = 4
        Me.txtFbKozaNo.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtFbKozaNo.Name = "txtFbKozaNo"
        Me.txtFbKozaNo.Size = New System.Drawing.Size(63, 19)
        Me.txtFbKozaNo.TabIndex = 77
        Me.txtFbKozaNo.Text = "1234"
        '
        'lblFbfl
        '
        Me.lblFbfl.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblFbfl.ForeColor = System.Drawing.Color.Black
        Me.lblFbfl.Location = New System.Drawing.Point(9, 10)
        Me.lblFbfl.Name = "lblFbfl"
        Me.lblFbfl.Size = New System.Drawing.Size(123, 19)
        Me.lblFbfl.TabIndex = 235
        Me.lblFbfl.Text = "FB作成区分"
        Me.lblFbfl.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboFbTakoFl
        '
        Me.cboFbTakoFl.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.cboFbTakoFl.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboFbTakoFl.DropDown.AllowResize = False
        Me.cboFbTakoFl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFbTakoFl.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.cboFbTakoFl.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboFbTakoFl.ListHeaderPane.Visible = False
        Me.cboFbTakoFl.Location = New System.Drawing.Point(525, 134)
        Me.cboFbTakoFl.Name = "cboFbTakoFl"
        Me.cboFbTakoFl.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboFbTakoFl.Size = New System.Drawing.Size(115, 19)
        Me.cboFbTakoFl.TabIndex = 80
        '
        'cboFbFuriHouFl
        '
        Me.cboFbFuriHouFl.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.cboFbFuriHouFl.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboFbFuriHouFl.DropDown.AllowResize = False
        Me.cboFbFuriHouFl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFbFuriHouFl.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.cboFbFuriHouFl.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboFbFuriHouFl.ListHeaderPane.Visible = False
        Me.cboFbFuriHouFl.Location = New System.Drawing.Point(525, 156)
        Me.cboFbFuriHouFl.Name = "cboFbFuriHouFl"
        Me.cboFbFuriHouFl.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboFbFuriHouFl.Size = New System.Drawing.Size(76, 19)
        Me.cboFbFuriHouFl.TabIndex = 83
        '
        'lblFbTesuryo
        '
        Me.lblFbTesuryo.AutoSize = True
        Me.lblFbTesuryo.Location = New System.Drawing.Point(334, 159)
        Me.lblFbTesuryo.Name = "lblFbTesuryo"
        Me.lblFbTesuryo.Size = New System.Drawing.Size(21, 13)
        Me.lblFbTesuryo.TabIndex = 259
        Me.lblFbTesuryo.Text = "円"
        '
        'txtFbTesuryo
        '
        Me.txtFbTesuryo.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtFbTesuryo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtFbTesuryo.Fields.DecimalPart.MaxDigits = 0
        Me.txtFbTesuryo.Fields.IntegerPart.GroupSizes = New Integer(0) {}
        Me.txtFbTesuryo.Fields.IntegerPart.MaxDigits = 6
        Me.txtFbTesuryo.Fields.IntegerPart.MinDigits = 1
        Me.txtFbTesuryo.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtFbTesuryo.HighlightText = True
        Me.txtFbTesuryo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtFbTesuryo.Location = New System.Drawing.Point(205, 157)
        Me.txtFbTesuryo.Name = "txtFbTesuryo"
        Me.txtFbTesuryo.orgDisableArrowKeys = False
        Me.txtFbTesuryo.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtFbTesuryo.orgMaxValue = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.txtFbTesuryo.orgMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtFbTesuryo.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton1})
        Me.txtFbTesuryo.Size = New System.Drawing.Size(128, 19)
        Me.txtFbTesuryo.TabIndex = 82
        Me.txtFbTesuryo.Value = New Decimal(New Integer() {999999, 0, 0, 0})
        '
        'DropDownButton1
        '
        Me.DropDownButton1.Name = "DropDownButton1"
        '
        'cboFbTesuryoFl
        '
        Me.cboFbTesuryoFl.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.cboFbTesuryoFl.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboFbTesuryoFl.DropDown.AllowResize = False
        Me.cboFbTesuryoFl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFbTesuryoFl.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.cboFbTesuryoFl.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboFbTesuryoFl.ListHeaderPane.Visible = False
        Me.cboFbTesuryoFl.Location = New System.Drawing.Point(132, 157)
        Me.cboFbTesuryoFl.Name = "cboFbTesuryoFl"
        Me.cboFbTesuryoFl.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboFbTesuryoFl.Size = New System.Drawing.Size(76, 19)
        Me.cboFbTesuryoFl.TabIndex = 81
        '
        'txtFbKozaKn
        '
        Me.txtFbKozaKn.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtFbKozaKn.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtFbKozaKn.AllowSpace = CType(1, GrapeCity.Win.Editors.AllowSpace)
        Me.txtFbKozaKn.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtFbKozaKn.DropDown.AllowDrop = False
        Me.txtFbKozaKn.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtFbKozaKn.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtFbKozaKn.Format = "H"
        Me.txtFbKozaKn.HighlightText = True
        Me.txtFbKozaKn.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.txtFbKozaKn.Location = New System.Drawing.Point(132, 136)
        Me.txtFbKozaKn.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtFbKozaKn.Name = "txtFbKozaKn"
        Me.txtFbKozaKn.Size = New System.Drawing.Size(231, 19)
        Me.txtFbKozaKn.TabIndex = 79
        '
        'lblFbBankCd
        '
        Me.lblFbBankCd.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblFbBankCd.ForeColor = System.Drawing.Color.Black
        Me.lblFbBankCd.Location = New System.Drawing.Point(9, 31)
        Me.lblFbBankCd.Name = "lblFbBankCd"
        Me.lblFbBankCd.Size = New System.Drawing.Size(123, 19)
        Me.lblFbBankCd.TabIndex = 236
        Me.lblFbBankCd.Text = "FB取引銀行番号"
        Me.lblFbBankCd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboFbKozaSyu
        '
        Me.cboFbKozaSyu.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.cboFbKozaSyu.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboFbKozaSyu.DropDown.AllowResize = False
        Me.cboFbKozaSyu.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFbKozaSyu.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.cboFbKozaSyu.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboFbKozaSyu.ListHeaderPane.Visible = False
        Me.cboFbKozaSyu.Location = New System.Drawing.Point(287, 115)
        Me.cboFbKozaSyu.Name = "cboFbKozaSyu"
        Me.cboFbKozaSyu.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboFbKozaSyu.Size = New System.Drawing.Size(76, 19)
        Me.cboFbKozaSyu.TabIndex = 78
        '
        'lblFbBankNm
        '
        Me.lblFbBankNm.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblFbBankNm.ForeColor = System.Drawing.Color.Black
        Me.lblFbBankNm.Location = New System.Drawing.Point(9, 52)
        Me.lblFbBankNm.Name = "lblFbBankNm"
        Me.lblFbBankNm.Size = New System.Drawing.Size(123, 19)
        Me.lblFbBankNm.TabIndex = 237
        Me.lblFbBankNm.Text = "FB銀行名"
        Me.lblFbBankNm.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtFbSitenKn
        '
        Me.txtFbSitenKn.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtFbSitenKn.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtFbSitenKn.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtFbSitenKn.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtFbSitenKn.DropDown.AllowDrop = False
        Me.txtFbSitenKn.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtFbSitenKn.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtFbSitenKn.Format = "H"
        Me.txtFbSitenKn.HighlightText = True
        Me.txtFbSitenKn.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.txtFbSitenKn.Location = New System.Drawing.Point(525, 92)
        Me.txtFbSitenKn.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtFbSitenKn.Name = "txtFbSitenKn"
        Me.txtFbSitenKn.Size = New System.Drawing.Size(115, 19)
        Me.txtFbSitenKn.TabIndex = 76
        '
        'lblFbSitenCd
        '
        Me.lblFbSitenCd.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblFbSitenCd.ForeColor = System.Drawing.Color.Black
        Me.lblFbSitenCd.Location = New System.Drawing.Point(9, 73)
        Me.lblFbSitenCd.Name = "lblFbSitenCd"
        Me.lblFbSitenCd.Size = New System.Drawing.Size(123, 19)
        Me.lblFbSitenCd.TabIndex = 238
        Me.lblFbSitenCd.Text = "FB銀行支店番号"
        Me.lblFbSitenCd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtFbSitenNm
        '
        Me.txtFbSitenNm.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtFbSitenNm.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtFbSitenNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtFbSitenNm.DropDown.AllowDrop = False
        Me.txtFbSitenNm.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtFbSitenNm.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtFbSitenNm.HighlightText = True
        Me.txtFbSitenNm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtFbSitenNm.Location = New System.Drawing.Point(132, 94)
        Me.txtFbSitenNm.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtFbSitenNm.Name = "txtFbSitenNm"
        Me.txtFbSitenNm.Size = New System.Drawing.Size(231, 19)
        Me.txtFbSitenNm.TabIndex = 75
        Me.txtFbSitenNm.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'lblFbSitenNm
        '
        Me.lblFbSitenNm.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblFbSitenNm.ForeColor = System.Drawing.Color.Black
        Me.lblFbSitenNm.Location = New System.Drawing.Point(9, 94)
        Me.lblFbSitenNm.Name = "lblFbSitenNm"
        Me.lblFbSitenNm.Size = New System.Drawing.Size(123, 19)
        Me.lblFbSitenNm.TabIndex = 239
        Me.lblFbSitenNm.Text = "FB銀行支店名"
        Me.lblFbSitenNm.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtFbSitenCd
        '
        Me.txtFbSitenCd.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtFbSitenCd.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtFbSitenCd.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtFbSitenCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtFbSitenCd.DropDown.AllowDrop = False
        Me.txtFbSitenCd.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtFbSitenCd.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtFbSitenCd.Format = "9"
        Me.txtFbSitenCd.HighlightText = True
        Me.txtFbSitenCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtFbSitenCd.Location = New System.Drawing.Point(132, 74)
        Me.txtFbSitenCd.MaxLength = 3
        Me.txtFbSitenCd.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtFbSitenCd.Name = "txtFbSitenCd"
        Me.txtFbSitenCd.Size = New System.Drawing.Size(41, 19)
        Me.txtFbSitenCd.TabIndex = 74
        Me.txtFbSitenCd.Text = "123"
        '
        'lblFbKozaNo
        '
        Me.lblFbKozaNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblFbKozaNo.ForeColor = System.Drawing.Color.Black
        Me.lblFbKozaNo.Location = New System.Drawing.Point(9, 115)
        Me.lblFbKozaNo.Name = "lblFbKozaNo"
        Me.lblFbKozaNo.Size = New System.Drawing.Size(123, 19)
        Me.lblFbKozaNo.TabIndex = 240
        Me.lblFbKozaNo.Text = "FB口座番号"
        Me.lblFbKozaNo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtFbBankkn
        '
        Me.txtFbBankkn.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtFbBankkn.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtFbBankkn.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtFbBankkn.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtFbBankkn.DropDown.AllowDrop = False
        Me.txtFbBankkn.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtFbBankkn.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtFbBankkn.Format = "H"
        Me.txtFbBankkn.HighlightText = True
        Me.txtFbBankkn.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
    End Sub

End Class
