Partial Class LookupConditionForm
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使用して変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        Me.txtTokskCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtTokskCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtTokskCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.No
        Me.txtTokskCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokskCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Visible
        Me.txtTokskCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTokskCd.Format = "Aa9#"
        Me.txtTokskCd.HighlightText = True
        Me.txtTokskCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokskCd.Location = New System.Drawing.Point(85, 80)
        Me.txtTokskCd.MaxLength = 14
        Me.txtTokskCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskCd.Name = "txtTokskCd"
        Me.txtTokskCd.orgInvalidCdClear = True
        Me.txtTokskCd.orgLabelNm1 = Nothing
        Me.txtTokskCd.orgLabelNm2 = Nothing
        Me.txtTokskCd.orgLabelRm = Me.lblTokskRm
        Me.txtTokskCd.orgNeedKeyDownSansyo = True
        Me.txtTokskCd.orgNeedValidCheck = True
        Me.txtTokskCd.orgNeedZaikoYou = False
        Me.txtTokskCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtTokskCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
        Me.txtTokskCd.Size = New System.Drawing.Size(126, 19)
        Me.txtTokskCd.TabIndex = 5
        Me.txtTokskCd.Text = "12345678901234"
        '
        'lblTokskRm
        '
        Me.lblTokskRm.AutoSize = True
        Me.lblTokskRm.Location = New System.Drawing.Point(215, 83)
        Me.lblTokskRm.Name = "lblTokskRm"
        Me.lblTokskRm.Size = New System.Drawing.Size(147, 13)
        Me.lblTokskRm.TabIndex = 8
        Me.lblTokskRm.Text = "得意先略名ＫＫＫＫＱ"
        '
        'lblBukaRm
        '
        Me.lblBukaRm.AutoSize = True
        Me.lblBukaRm.Location = New System.Drawing.Point(343, 39)
        Me.lblBukaRm.Name = "lblBukaRm"
        Me.lblBukaRm.Size = New System.Drawing.Size(63, 13)
        Me.lblBukaRm.TabIndex = 8
        Me.lblBukaRm.Text = "部課略名"
        '
        'txtNounyuCd
        '
        Me.txtNounyuCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtNounyuCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtNounyuCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.No
        Me.txtNounyuCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtNounyuCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Visible
        Me.txtNounyuCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtNounyuCd.Format = "Aa9#"
        Me.txtNounyuCd.HighlightText = True
        Me.txtNounyuCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtNounyuCd.Location = New System.Drawing.Point(85, 102)
        Me.txtNounyuCd.MaxLength = 14
        Me.txtNounyuCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtNounyuCd.Name = "txtNounyuCd"
        Me.txtNounyuCd.orgInvalidCdClear = True
        Me.txtNounyuCd.orgLabelNm1 = Nothing
        Me.txtNounyuCd.orgLabelNm2 = Nothing
        Me.txtNounyuCd.orgLabelRm = Me.lblNounyuRm
        Me.txtNounyuCd.orgNeedKeyDownSansyo = True
        Me.txtNounyuCd.orgNeedValidCheck = True
        Me.txtNounyuCd.orgNeedZaikoYou = False
        Me.txtNounyuCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtNounyuCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Nounyu
        Me.txtNounyuCd.Size = New System.Drawing.Size(126, 19)
        Me.txtNounyuCd.TabIndex = 6
        Me.txtNounyuCd.Text = "12345678901234"
        '
        'lblNounyuRm
        '
        Me.lblNounyuRm.AutoSize = True
        Me.lblNounyuRm.Location = New System.Drawing.Point(215, 105)
        Me.lblNounyuRm.Name = "lblNounyuRm"
        Me.lblNounyuRm.Size = New System.Drawing.Size(147, 13)
        Me.lblNounyuRm.TabIndex = 8
        Me.lblNounyuRm.Text = "納入先略名ＫＫＫＫＱ"
        '
        'txtBukaCd
        '
        Me.txtBukaCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtBukaCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtBukaCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.No
        Me.txtBukaCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtBukaCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Visible
        Me.txtBukaCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtBukaCd.Format = "Aa9#"
        Me.txtBukaCd.HighlightText = True
        Me.txtBukaCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtBukaCd.Location = New System.Drawing.Point(291, 36)
        Me.txtBukaCd.MaxLength = 4
        Me.txtBukaCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtBukaCd.Name = "txtBukaCd"
        Me.txtBukaCd.orgInvalidCdClear = True
        Me.txtBukaCd.orgLabelNm1 = Nothing
        Me.txtBukaCd.orgLabelNm2 = Nothing
        Me.txtBukaCd.orgLabelRm = Me.lblBukaRm
        Me.txtBukaCd.orgNeedKeyDownSansyo = True
        Me.txtBukaCd.orgNeedValidCheck = True
        Me.txtBukaCd.orgNeedZaikoYou = False
        Me.txtBukaCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtBukaCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Buka
        Me.txtBukaCd.Size = New System.Drawing.Size(55, 19)
        Me.txtBukaCd.TabIndex = 3
        Me.txtBukaCd.Text = "1234"
        '
        'txtTikuCd
        '
        Me.txtTikuCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtTikuCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtTikuCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.No
        Me.txtTikuCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTikuCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Visible
        Me.txtTikuCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTikuCd.Format = "Aa9#"
        Me.txtTikuCd.HighlightText = True
        Me.txtTikuCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTikuCd.Location = New System.Drawing.Point(85, 190)
        Me.txtTikuCd.MaxLength = 4
        Me.txtTikuCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTikuCd.Name = "txtTikuCd"
        Me.txtTikuCd.orgInvalidCdClear = True
        Me.txtTikuCd.orgLabelNm1 = Nothing
        Me.txtTikuCd.orgLabelNm2 = Nothing
        Me.txtTikuCd.orgLabelRm = Me.txtTikuNm
        Me.txtTikuCd.orgNeedKeyDownSansyo = True
        Me.txtTikuCd.orgNeedValidCheck = True
        Me.txtTikuCd.orgNeedZaikoYou = False
        Me.txtTikuCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtTikuCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tiku
        Me.txtTikuCd.Size = New System.Drawing.Size(55, 19)
        Me.txtTikuCd.TabIndex = 14
        Me.txtTikuCd.Text = "1234"
        '
        'txtTanCd
        '
        Me.txtTanCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtTanCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtTanCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.No
        Me.txtTanCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTanCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Visible
        Me.txtTanCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTanCd.Format = "Aa9#"
        Me.txtTanCd.HighlightText = True
        Me.txtTanCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTanCd.Location = New System.Drawing.Point(510, 36)
        Me.txtTanCd.MaxLength = 4
        Me.txtTanCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTanCd.Name = "txtTanCd"
        Me.txtTanCd.orgInvalidCdClear = True
        Me.txtTanCd.orgLabelNm1 = Nothing
        Me.txtTanCd.orgLabelNm2 = Nothing
        Me.txtTanCd.orgLabelRm = Me.lblTanRm
        Me.txtTanCd.orgNeedKeyDownSansyo = True
        Me.txtTanCd.orgNeedValidCheck = True
        Me.txtTanCd.orgNeedZaikoYou = False
        Me.txtTanCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtTanCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto
        Me.txtTanCd.Size = New System.Drawing.Size(55, 19)
        Me.txtTanCd.TabIndex = 4
        Me.txtTanCd.Text = "1234"
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.TabPage2.Controls.Add(Me.pnlTab2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 23)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(803, 310)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "抜粋条件(明細情報)"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'pnlTab2
        '
        Me.pnlTab2.Controls.Add(Me.txtGaiKinTo)
        Me.pnlTab2.Controls.Add(Me.txtGaiTankaTo)
        Me.pnlTab2.Controls.Add(Me.lblGaiKin_Kin)
        Me.pnlTab2.Controls.Add(Me.lblGaiTanka_Kara)
        Me.pnlTab2.Controls.Add(Me.txtGaiTankaFr)
        Me.pnlTab2.Controls.Add(Me.txtGaiKinFr)
        Me.pnlTab2.Controls.Add(Me.lblGaiTanka_Title)
        Me.pnlTab2.Controls.Add(Me.lblGaiKin_Title)
        Me.pnlTab2.Controls.Add(Me.Label30)
        Me.pnlTab2.Controls.Add(Me.txtLotNoFr)
        Me.pnlTab2.Controls.Add(Me.txtLotNoTo)
        Me.pnlTab2.Controls.Add(Me.Label13)
        Me.pnlTab2.Controls.Add(Me.txtLotRenbanTo)
        Me.pnlTab2.Controls.Add(Me.txtLotRenbanFr)
        Me.pnlTab2.Controls.Add(Me.Label11)
        Me.pnlTab2.Controls.Add(Me.Label20)
        Me.pnlTab2.Controls.Add(Me.Label10)
        Me.pnlTab2.Controls.Add(Me.txtSellByYmdTo)
        Me.pnlTab2.Controls.Add(Me.txtSellbyYmdFr)
        Me.pnlTab2.Controls.Add(Me.Label32)
        Me.pnlTab2.Controls.Add(Me.txtJurTo)
        Me.pnlTab2.Controls.Add(Me.txtJurFr)
        Me.pnlTab2.Controls.Add(Me.Label4)
        Me.pnlTab2.Controls.Add(Me.Label8)
        Me.pnlTab2.Controls.Add(Me.Label35)
        Me.pnlTab2.Controls.Add(Me.cboKazeiRm)
        Me.pnlTab2.Controls.Add(Me.txtCaseSurTo)
        Me.pnlTab2.Controls.Add(Me.txtIriSurTo)
        Me.pnlTab2.Controls.Add(Me.txtCaseSurFr)
        Me.pnlTab2.Controls.Add(Me.txtIriSurFr)
        Me.pnlTab2.Controls.Add(Me.Label22)
        Me.pnlTab2.Controls.Add(Me.Label19)
        Me.pnlTab2.Controls.Add(Me.lblCaseSurTitle)
        Me.pnlTab2.Controls.Add(Me.lblIriSurTitle)
        Me.pnlTab2.Controls.Add(Me.Label23)
        Me.pnlTab2.Controls.Add(Me.txtKinTo)
        Me.pnlTab2.Controls.Add(Me.cboDenkuRm)
        Me.pnlTab2.Controls.Add(Me.txtTankaTo)
        Me.pnlTab2.Controls.Add(Me.txtHinCdFr)
        Me.pnlTab2.Controls.Add(Me.txtSurTo)
        Me.pnlTab2.Controls.Add(Me.txtHinCdTo)
        Me.pnlTab2.Controls.Add(Me.txtSirskCd)
        Me.pnlTab2.Controls.Add(Me.txtSoukoCd)
        Me.pnlTab2.Controls.Add(Me.pnlMark)
        Me.pnlTab2.Controls.Add(Me.txtHinmei)
        Me.pnlTab2.Controls.Add(Me.Label55)
        Me.pnlTab2.Controls.Add(Me.txtKikaku)
        Me.pnlTab2.Controls.Add(Me.Label57)
        Me.pnlTab2.Controls.Add(Me.Label33)
        Me.pnlTab2.Controls.Add(Me.cboHinSyuRm)
        Me.pnlTab2.Controls.Add(Me.Label79)
        Me.pnlTab2.Controls.Add(Me.txtSurFr)
        Me.pnlTab2.Controls.Add(Me.Label78)
        Me.pnlTab2.Controls.Add(Me.txtTankaFr)
        Me.pnlTab2.Controls.Add(Me.txtKinFr)
        Me.pnlTab2.Controls.Add(Me.Label73)
        Me.pnlTab2.Controls.Add(Me.txtBikou)
        Me.pnlTab2.Controls.Add(Me.Label56)
        Me.pnlTab2.Controls.Add(Me.Label24)
        Me.pnlTab2.Controls.Add(Me.lblSoukoNm)
        Me.pnlTab2.Controls.Add(Me.Label25)
        Me.pnlTab2.Controls.Add(Me.lblSirskRm)
        Me.pnlTab2.Controls.Add(Me.lblHinRmTo)
        Me.pnlTab2.Controls.Add(Me.lblHinRmFr)
        Me.pnlTab2.Controls.Add(Me.Label28)
        Me.pnlTab2.Controls.Add(Me.Label36)
        Me.pnlTab2.Controls.Add(Me.Label29)
        Me.pnlTab2.Controls.Add(Me.lblSirskTitle)
        Me.pnlTab2.Controls.Add(Me.Label34)
        Me.pnlTab2.Controls.Add(Me.Label82)
        Me.pnlTab2.Controls.Add(Me.Label37)
        Me.pnlTab2.Controls.Add(Me.lblSoukoTitle)
        Me.pnlTab2.Controls.Add(Me.lblHinNm2Title)
        Me.pnlTab2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTab2.Location = New System.Drawing.Point(3, 3)
        Me.pnlTab2.Name = "pnlTab2"
        Me.pnlTab2.Size = New System.Drawing.Size(797, 304)
        Me.pnlTab2.TabIndex = 32
        '
        'txtGaiKinTo
        '
        Me.txtGaiKinTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtGaiKinTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtGaiKinTo.DropDown.AllowDrop = False
        Me.txtGaiKinTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtGaiKinTo.HighlightText = True
        Me.txtGaiKinTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtGaiKinTo.Location = New System.Drawing.Point(636, 190)
        Me.txtGaiKinTo.Name = "txtGaiKinTo"
        Me.txtGaiKinTo.orgDisableArrowKeys = False
        Me.txtGaiKinTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.KeepNull
        Me.txtGaiKinTo.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtGaiKinTo.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtGaiKinTo.Size = New System.Drawing.Size(99, 19)
        Me.txtGaiKinTo.Spin.AllowSpin = False
        Me.txtGaiKinTo.Spin.SpinOnKeys = False
        Me.txtGaiKinTo.Spin.SpinOnWheel = False
        Me.txtGaiKinTo.Spin.Wrap = False
        Me.txtGaiKinTo.TabIndex = 29
        '
        'txtGaiTankaTo
        '
        Me.txtGaiTankaTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtGaiTankaTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtGaiTankaTo.DropDown.AllowDrop = False
        Me.txtGaiTankaTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtGaiTankaTo.HighlightText = True
        Me.txtGaiTankaTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtGaiTankaTo.Location = New System.Drawing.Point(211, 190)
        Me.txtGaiTankaTo.Name = "txtGaiTankaTo"
        Me.txtGaiTankaTo.orgDisableArrowKeys = False
        Me.txtGaiTankaTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.KeepNull
        Me.txtGaiTankaTo.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtGaiTankaTo.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtGaiTankaTo.Size = New System.Drawing.Size(99, 19)
        Me.txtGaiTankaTo.Spin.AllowSpin = False
        Me.txtGaiTankaTo.Spin.SpinOnKeys = False
        Me.txtGaiTankaTo.Spin.SpinOnWheel = False
        Me.txtGaiTankaTo.Spin.Wrap = False
        Me.txtGaiTankaTo.TabIndex = 27
        '
        'lblGaiKin_Kin
        '
        Me.lblGaiKin_Kin.AutoSize = True
        Me.lblGaiKin_Kin.Location = New System.Drawing.Point(614, 193)
        Me.lblGaiKin_Kin.Name = "lblGaiKin_Kin"
        Me.lblGaiKin_Kin.Size = New System.Drawing.Size(21, 13)
        Me.lblGaiKin_Kin.TabIndex = 97
        Me.lblGaiKin_Kin.Text = "～"
        '
        'lblGaiTanka_Kara
        '
        Me.lblGaiTanka_Kara.AutoSize = True
        Me.lblGaiTanka_Kara.Location = New System.Drawing.Point(188, 193)
        Me.lblGaiTanka_Kara.Name = "lblGaiTanka_Kara"
        Me.lblGaiTanka_Kara.Size = New System.Drawing.Size(21, 13)
        Me.lblGaiTanka_Kara.TabIndex = 98
        Me.lblGaiTanka_Kara.Text = "～"
        '
        'txtGaiTankaFr
        '
        Me.txtGaiTankaFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtGaiTankaFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtGaiTankaFr.DropDown.AllowDrop = False
        Me.txtGaiTankaFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtGaiTankaFr.HighlightText = True
        Me.txtGaiTankaFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtGaiTankaFr.Location = New System.Drawing.Point(83, 190)
        Me.txtGaiTankaFr.Name = "txtGaiTankaFr"
        Me.txtGaiTankaFr.orgDisableArrowKeys = False
        Me.txtGaiTankaFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.KeepNull
        Me.txtGaiTankaFr.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtGaiTankaFr.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtGaiTankaFr.Size = New System.Drawing.Size(99, 19)
        Me.txtGaiTankaFr.Spin.AllowSpin = False
        Me.txtGaiTankaFr.Spin.SpinOnKeys = False
        Me.txtGaiTankaFr.Spin.SpinOnWheel = False
        Me.txtGaiTankaFr.Spin.Wrap = False
        Me.txtGaiTankaFr.TabIndex = 26
        '
        'txtGaiKinFr
        '
        Me.txtGaiKinFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtGaiKinFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtGaiKinFr.DropDown.AllowDrop = False
        Me.txtGaiKinFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtGaiKinFr.HighlightText = True
        Me.txtGaiKinFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtGaiKinFr.Location = New System.Drawing.Point(510, 190)
        Me.txtGaiKinFr.Name = "txtGaiKinFr"
        Me.txtGaiKinFr.orgDisableArrowKeys = False
        Me.txtGaiKinFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.KeepNull
        Me.txtGaiKinFr.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtGaiKinFr.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtGaiKinFr.Size = New System.Drawing.Size(99, 19)
        Me.txtGaiKinFr.Spin.AllowSpin = False
        Me.txtGaiKinFr.Spin.SpinOnKeys = False
        Me.txtGaiKinFr.Spin.SpinOnWheel = False
        Me.txtGaiKinFr.Spin.Wrap = False
        Me.txtGaiKinFr.TabIndex = 28
        '
        'lblGaiTanka_Title
        '
        Me.lblGaiTanka_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblGaiTanka_Title.Location = New System.Drawing.Point(7, 190)
        Me.lblGaiTanka_Title.Name = "lblGaiTanka_Title"
        Me.lblGaiTanka_Title.Size = New System.Drawing.Size(77, 19)
        Me.lblGaiTanka_Title.TabIndex = 95
        Me.lblGaiTanka_Title.Text = "外貨単価"
        Me.lblGaiTanka_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblGaiKin_Title
        '
        Me.lblGaiKin_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblGaiKin_Title.Location = New System.Drawing.Point(432, 190)
        Me.lblGaiKin_Title.Name = "lblGaiKin_Title"
        Me.lblGaiKin_Title.Size = New System.Drawing.Size(77, 19)
        Me.lblGaiKin_Title.TabIndex = 96
        Me.lblGaiKin_Title.Text = "外貨金額"
        Me.lblGaiKin_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label30
        '
        Me.Label30.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label30.Location = New System.Drawing.Point(7, 168)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(77, 19)
        Me.Label30.TabIndex = 94
        Me.Label30.Text = "LotNo"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtLotNoFr
        '
        Me.txtLotNoFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtLotNoFr.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtLotNoFr.AllowSpace = GrapeCity.Win.Editors.AllowSpace.No
        Me.txtLotNoFr.BackColor = System.Drawing.Color.White
        Me.txtLotNoFr.ContentAlignment = System.Drawing.ContentAlignment.TopRight
        Me.txtLotNoFr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Visible
        Me.txtLotNoFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtLotNoFr.ForeColor = System.Drawing.Color.Black
        Me.txtLotNoFr.Format = "H"
        Me.txtLotNoFr.HighlightText = True
        Me.txtLotNoFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtLotNoFr.Location = New System.Drawing.Point(83, 168)
        Me.txtLotNoFr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtLotNoFr.Name = "txtLotNoFr"
        Me.txtLotNoFr.Size = New System.Drawing.Size(99, 19)
        Me.txtLotNoFr.TabIndex = 22
        Me.txtLotNoFr.Text = "123456789"
        '
        'txtLotNoTo
        '
        Me.txtLotNoTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtLotNoTo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtLotNoTo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.No
        Me.txtLotNoTo.BackColor = System.Drawing.Color.White
        Me.txtLotNoTo.ContentAlignment = System.Drawing.ContentAlignment.TopRight
        Me.txtLotNoTo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Visible
        Me.txtLotNoTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtLotNoTo.ForeColor = System.Drawing.Color.Black
        Me.txtLotNoTo.Format = "H"
        Me.txtLotNoTo.HighlightText = True
        Me.txtLotNoTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtLotNoTo.Location = New System.Drawing.Point(211, 168)
        Me.txtLotNoTo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtLotNoTo.Name = "txtLotNoTo"
        Me.txtLotNoTo.Size = New System.Drawing.Size(99, 19)
        Me.txtLotNoTo.TabIndex = 23
        Me.txtLotNoTo.Text = "123456789"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(188, 171)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(21, 13)
        Me.Label13.TabIndex = 93
        Me.Label13.Text = "～"
        '
        'txtLotRenbanTo
        '
        Me.txtLotRenbanTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtLotRenbanTo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtLotRenbanTo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.No
        Me.txtLotRenbanTo.BackColor = System.Drawing.Color.White
        Me.txtLotRenbanTo.ContentAlignment = System.Drawing.ContentAlignment.TopRight
        Me.txtLotRenbanTo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Visible
        Me.txtLotRenbanTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtLotRenbanTo.ForeColor = System.Drawing.Color.Black
        Me.txtLotRenbanTo.Format = "9"
        Me.txtLotRenbanTo.HighlightText = True
        Me.txtLotRenbanTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtLotRenbanTo.Location = New System.Drawing.Point(636, 168)
        Me.txtLotRenbanTo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtLotRenbanTo.Name = "txtLotRenbanTo"
        Me.txtLotRenbanTo.Size = New System.Drawing.Size(99, 19)
        Me.txtLotRenbanTo.TabIndex = 25
        Me.txtLotRenbanTo.Text = "123456789"
        '
        'txtLotRenbanFr
        '
        Me.txtLotRenbanFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtLotRenbanFr.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtLotRenbanFr.AllowSpace = GrapeCity.Win.Editors.AllowSpace.No
        Me.txtLotRenbanFr.BackColor = System.Drawing.Color.White
        Me.txtLotRenbanFr.ContentAlignment = System.Drawing.ContentAlignment.TopRight
        Me.txtLotRenbanFr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Visible
        Me.txtLotRenbanFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtLotRenbanFr.ForeColor = System.Drawing.Color.Black
        Me.txtLotRenbanFr.Format = "9"
        Me.txtLotRenbanFr.HighlightText = True
        Me.txtLotRenbanFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtLotRenbanFr.Location = New System.Drawing.Point(510, 168)
        Me.txtLotRenbanFr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtLotRenbanFr.Name = "txtLotRenbanFr"
        Me.txtLotRenbanFr.Size = New System.Drawing.Size(99, 19)
        Me.txtLotRenbanFr.TabIndex = 24
        Me.txtLotRenbanFr.Text = "123456789"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(614, 171)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(21, 13)
        Me.Label11.TabIndex = 90
        Me.Label11.Text = "～"
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label20.Location = New System.Drawing.Point(432, 168)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(77, 19)
        Me.Label20.TabIndex = 89
        Me.Label20.Text = "Lot連番"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(614, 83)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(21, 13)
        Me.Label10.TabIndex = 86
        Me.Label10.Text = "～"
        '
        'txtSellByYmdTo
        '
        Me.txtSellByYmdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtSellByYmdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSellByYmdTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSellByYmdTo.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtSellByYmdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSellByYmdTo.Location = New System.Drawing.Point(636, 80)
        Me.txtSellByYmdTo.Name = "txtSellByYmdTo"
        Me.txtSellByYmdTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.KeepNull
        Me.txtSellByYmdTo.orgMaxValue = "9999/12/31"
        Me.txtSellByYmdTo.orgMinValue = "0001/01/01"
        Me.txtSellByYmdTo.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtSellByYmdTo.Size = New System.Drawing.Size(99, 19)
        Me.txtSellByYmdTo.Spin.AllowSpin = False
        Me.txtSellByYmdTo.TabIndex = 9
        Me.txtSellByYmdTo.Value = New Date(2010, 7, 8, 18, 8, 47, 0)
        '
        'txtSellbyYmdFr
        '
        Me.txtSellbyYmdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtSellbyYmdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSellbyYmdFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSellbyYmdFr.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtSellbyYmdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSellbyYmdFr.Location = New System.Drawing.Point(510, 80)
        Me.txtSellbyYmdFr.Name = "txtSellbyYmdFr"
        Me.txtSellbyYmdFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.KeepNull
        Me.txtSellbyYmdFr.orgMaxValue = "9999/12/31"
        Me.txtSellbyYmdFr.orgMinValue = "0001/01/01"
        Me.txtSellbyYmdFr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtSellbyYmdFr.Size = New System.Drawing.Size(99, 19)
        Me.txtSellbyYmdFr.Spin.AllowSpin = False
        Me.txtSellbyYmdFr.TabIndex = 8
        Me.txtSellbyYmdFr.Value = New Date(2010, 7, 8, 18, 8, 47, 0)
        '
        'Label32
        '
        Me.Label32.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label32.Location = New System.Drawing.Point(432, 80)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(77, 19)
        Me.Label32.TabIndex = 85
        Me.Label32.Text = "賞味期限"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtJurTo
        '
        Me.txtJurTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtJurTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtJurTo.DropDown.AllowDrop = False
        Me.txtJurTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtJurTo.HighlightText = True
        Me.txtJurTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtJurTo.Location = New System.Drawing.Point(211, 80)
        Me.txtJurTo.Name = "txtJurTo"
        Me.txtJurTo.orgDisableArrowKeys = False
        Me.txtJurTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.KeepNull
        Me.txtJurTo.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtJurTo.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtJurTo.Size = New System.Drawing.Size(99, 19)
        Me.txtJurTo.Spin.AllowSpin = False
        Me.txtJurTo.Spin.SpinOnKeys = False
        Me.txtJurTo.Spin.SpinOnWheel = False
        Me.txtJurTo.Spin.Wrap = False
        Me.txtJurTo.TabIndex = 7
        '
        'txtJurFr
        '
        Me.txtJurFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtJurFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtJurFr.DropDown.AllowDrop = False
        Me.txtJurFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtJurFr.HighlightText = True
        Me.txtJurFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtJurFr.Location = New System.Drawing.Point(83, 80)
        Me.txtJurFr.Name = "txtJurFr"
        Me.txtJurFr.orgDisableArrowKeys = False
        Me.txtJurFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.KeepNull
        Me.txtJurFr.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtJurFr.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtJurFr.Size = New System.Drawing.Size(99, 19)
        Me.txtJurFr.Spin.AllowSpin = False
        Me.txtJurFr.Spin.SpinOnKeys = False
        Me.txtJurFr.Spin.SpinOnWheel = False
        Me.txtJurFr.Spin.Wrap = False
        Me.txtJurFr.TabIndex = 6
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(188, 83)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(21, 13)
        Me.Label4.TabIndex = 82
        Me.Label4.Text = "～"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(7, 80)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(77, 19)
        Me.Label8.TabIndex = 79
        Me.Label8.Text = "重量"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label35
        '
        Me.Label35.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label35.Location = New System.Drawing.Point(633, 124)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(70, 19)
        Me.Label35.TabIndex = 78
        Me.Label35.Text = "税区分"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboKazeiRm
        '
        Me.cboKazeiRm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.cboKazeiRm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboKazeiRm.DropDown.AllowResize = False
        Me.cboKazeiRm.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboKazeiRm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboKazeiRm.ForeColor = System.Drawing.Color.Black
        Me.cboKazeiRm.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboKazeiRm.ListHeaderPane.Visible = False
        Me.cboKazeiRm.Location = New System.Drawing.Point(704, 124)
        Me.cboKazeiRm.Name = "cboKazeiRm"
        Me.cboKazeiRm.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboKazeiRm.Size = New System.Drawing.Size(71, 19)
        Me.cboKazeiRm.Spin.AllowSpin = False
        Me.cboKazeiRm.Spin.SpinOnKeys = False
        Me.cboKazeiRm.Spin.SpinOnWheel = False
        Me.cboKazeiRm.Spin.Wrap = False
        Me.cboKazeiRm.TabIndex = 17
        '
        'txtCaseSurTo
        '
        Me.txtCaseSurTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtCaseSurTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtCaseSurTo.DropDown.AllowDrop = False
        Me.txtCaseSurTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtCaseSurTo.HighlightText = True
        Me.txtCaseSurTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtCaseSurTo.Location = New System.Drawing.Point(636, 102)
        Me.txtCaseSurTo.Name = "txtCaseSurTo"
        Me.txtCaseSurTo.orgDisableArrowKeys = False
        Me.txtCaseSurTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.KeepNull
        Me.txtCaseSurTo.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtCaseSurTo.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtCaseSurTo.Size = New System.Drawing.Size(99, 19)
        Me.txtCaseSurTo.Spin.AllowSpin = False
        Me.txtCaseSurTo.Spin.SpinOnKeys = False
        Me.txtCaseSurTo.Spin.SpinOnWheel = False
        Me.txtCaseSurTo.Spin.Wrap = False
        Me.txtCaseSurTo.TabIndex = 13
        '
        'txtIriSurTo
        '
        Me.txtIriSurTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtIriSurTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtIriSurTo.DropDown.AllowDrop = False
        Me.txtIriSurTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtIriSurTo.HighlightText = True
        Me.txtIriSurTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtIriSurTo.Location = New System.Drawing.Point(211, 102)
        Me.txtIriSurTo.Name = "txtIriSurTo"
        Me.txtIriSurTo.orgDisableArrowKeys = False
        Me.txtIriSurTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.KeepNull
        Me.txtIriSurTo.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtIriSurTo.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtIriSurTo.Size = New System.Drawing.Size(99, 19)
        Me.txtIriSurTo.Spin.AllowSpin = False
        Me.txtIriSurTo.Spin.SpinOnKeys = False
        Me.txtIriSurTo.Spin.SpinOnWheel = False
        Me.txtIriSurTo.Spin.Wrap = False
        Me.txtIriSurTo.TabIndex = 11
        '
        'txtCaseSurFr
        '
        Me.txtCaseSurFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtCaseSurFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtCaseSurFr.DropDown.AllowDrop = False
        Me.txtCaseSurFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtCaseSurFr.HighlightText = True
        Me.txtCaseSurFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtCaseSurFr.Location = New System.Drawing.Point(510, 102)
        Me.txtCaseSurFr.Name = "txtCaseSurFr"
        Me.txtCaseSurFr.orgDisableArrowKeys = False
        Me.txtCaseSurFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.KeepNull
        Me.txtCaseSurFr.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtCaseSurFr.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtCaseSurFr.Size = New System.Drawing.Size(99, 19)
        Me.txtCaseSurFr.Spin.AllowSpin = False
        Me.txtCaseSurFr.Spin.SpinOnKeys = False
        Me.txtCaseSurFr.Spin.SpinOnWheel = False
        Me.txtCaseSurFr.Spin.Wrap = False
        Me.txtCaseSurFr.TabIndex = 12
        '
        'txtIriSurFr
        '
        Me.txtIriSurFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtIriSurFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtIriSurFr.DropDown.AllowDrop = False
        Me.txtIriSurFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtIriSurFr.HighlightText = True
        Me.txtIriSurFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtIriSurFr.Location = New System.Drawing.Point(83, 102)
        Me.txtIriSurFr.Name = "txtIriSurFr"
        Me.txtIriSurFr.orgDisableArrowKeys = False
        Me.txtIriSurFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.KeepNull
        Me.txtIriSurFr.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtIriSurFr.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtIriSurFr.Size = New System.Drawing.Size(99, 19)
        Me.txtIriSurFr.Spin.AllowSpin = False
        Me.txtIriSurFr.Spin.SpinOnKeys = False
        Me.txtIriSurFr.Spin.SpinOnWheel = False
        Me.txtIriSurFr.Spin.Wrap = False
        Me.txtIriSurFr.TabIndex = 10
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(614, 105)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(21, 13)
        Me.Label22.TabIndex = 76
        Me.Label22.Text = "～"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(188, 105)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(21, 13)
        Me.Label19.TabIndex = 75
        Me.Label19.Text = "～"
        '
        'lblCaseSurTitle
        '
        Me.lblCaseSurTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblCaseSurTitle.Location = New System.Drawing.Point(432, 102)
        Me.lblCaseSurTitle.Name = "lblCaseSurTitle"
        Me.lblCaseSurTitle.Size = New System.Drawing.Size(77, 19)
        Me.lblCaseSurTitle.TabIndex = 69
        Me.lblCaseSurTitle.Text = "ケース数"
        Me.lblCaseSurTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblIriSurTitle
        '
        Me.lblIriSurTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblIriSurTitle.Location = New System.Drawing.Point(7, 102)
        Me.lblIriSurTitle.Name = "lblIriSurTitle"
        Me.lblIriSurTitle.Size = New System.Drawing.Size(77, 19)
        Me.lblIriSurTitle.TabIndex = 70
        Me.lblIriSurTitle.Text = "入数"
        Me.lblIriSurTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label23.Location = New System.Drawing.Point(7, 14)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(77, 19)
        Me.Label23.TabIndex = 1
        Me.Label23.Text = "伝区"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtKinTo
        '
        Me.txtKinTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtKinTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtKinTo.DropDown.AllowDrop = False
        Me.txtKinTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKinTo.HighlightText = True
        Me.txtKinTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKinTo.Location = New System.Drawing.Point(636, 146)
        Me.txtKinTo.Name = "txtKinTo"
        Me.txtKinTo.orgDisableArrowKeys = False
        Me.txtKinTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.KeepNull
        Me.txtKinTo.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtKinTo.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtKinTo.Size = New System.Drawing.Size(99, 19)
        Me.txtKinTo.Spin.AllowSpin = False
        Me.txtKinTo.Spin.SpinOnKeys = False
        Me.txtKinTo.Spin.SpinOnWheel = False
        Me.txtKinTo.Spin.Wrap = False
        Me.txtKinTo.TabIndex = 21
        '
        'cboDenkuRm
        '
        Me.cboDenkuRm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.cboDenkuRm.BackColor = System.Drawing.Color.White
        Me.cboDenkuRm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboDenkuRm.DropDown.AllowResize = False
        Me.cboDenkuRm.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDenkuRm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboDenkuRm.ForeColor = System.Drawing.Color.Black
        Me.cboDenkuRm.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboDenkuRm.ListHeaderPane.Visible = False
        Me.cboDenkuRm.Location = New System.Drawing.Point(84, 14)
        Me.cboDenkuRm.Name = "cboDenkuRm"
        Me.cboDenkuRm.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboDenkuRm.Size = New System.Drawing.Size(126, 19)
        Me.cboDenkuRm.Spin.AllowSpin = False
        Me.cboDenkuRm.Spin.SpinOnKeys = False
        Me.cboDenkuRm.Spin.SpinOnWheel = False
        Me.cboDenkuRm.Spin.Wrap = False
        Me.cboDenkuRm.TabIndex = 0
        '
        'txtTankaTo
        '
        Me.txtTankaTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtTankaTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtTankaTo.DropDown.AllowDrop = False
        Me.txtTankaTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTankaTo.HighlightText = True
        Me.txtTankaTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTankaTo.Location = New System.Drawing.Point(211, 146)
        Me.txtTankaTo.Name = "txtTankaTo"
        Me.txtTankaTo.orgDisableArrowKeys = False
        Me.txtTankaTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.KeepNull
        Me.txtTankaTo.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtTankaTo.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtTankaTo.Size = New System.Drawing.Size(99, 19)
        Me.txtTankaTo.Spin.AllowSpin = False
        Me.txtTankaTo.Spin.SpinOnKeys = False
        Me.txtTankaTo.Spin.SpinOnWheel = False
        Me.txtTankaTo.Spin.Wrap = False
        Me.txtTankaTo.TabIndex = 19
        '
        'txtHinCdFr
        '
        Me.txtHinCdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtHinCdFr.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtHinCdFr.AllowSpace = GrapeCity.Win.Editors.AllowSpace.No
        Me.txtHinCdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinCdFr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Visible
        Me.txtHinCdFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinCdFr.Format = "Aa9#"
        Me.txtHinCdFr.HighlightText = True
        Me.txtHinCdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinCdFr.Location = New System.Drawing.Point(84, 36)
        Me.txtHinCdFr.MaxLength = 14
        Me.txtHinCdFr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinCdFr.Name = "txtHinCdFr"
        Me.txtHinCdFr.orgInvalidCdClear = True
        Me.txtHinCdFr.orgLabelNm1 = Nothing
        Me.txtHinCdFr.orgLabelNm2 = Nothing
        Me.txtHinCdFr.orgLabelRm = Me.lblHinRmFr
        Me.txtHinCdFr.orgNeedKeyDownSansyo = True
        Me.txtHinCdFr.orgNeedValidCheck = True
        Me.txtHinCdFr.orgNeedZaikoYou = False
        Me.txtHinCdFr.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtHinCdFr.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin
        Me.txtHinCdFr.Size = New System.Drawing.Size(126, 19)
        Me.txtHinCdFr.TabIndex = 2
        Me.txtHinCdFr.Text = "12345678901234"
        '
        'lblHinRmFr
        '
        Me.lblHinRmFr.AutoSize = True
        Me.lblHinRmFr.Location = New System.Drawing.Point(214, 39)
        Me.lblHinRmFr.Name = "lblHinRmFr"
        Me.lblHinRmFr.Size = New System.Drawing.Size(147, 13)
        Me.lblHinRmFr.TabIndex = 10
        Me.lblHinRmFr.Text = "商品略名ＱＫＫＫＫＱ"
        '
        'txtSurTo
        '
        Me.txtSurTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtSurTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtSurTo.DropDown.AllowDrop = False
        Me.txtSurTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSurTo.HighlightText = True
        Me.txtSurTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSurTo.Location = New System.Drawing.Point(211, 124)
        Me.txtSurTo.Name = "txtSurTo"
        Me.txtSurTo.orgDisableArrowKeys = False
        Me.txtSurTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.KeepNull
        Me.txtSurTo.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtSurTo.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtSurTo.Size = New System.Drawing.Size(99, 19)
        Me.txtSurTo.Spin.AllowSpin = False
        Me.txtSurTo.Spin.SpinOnKeys = False
        Me.txtSurTo.Spin.SpinOnWheel = False
        Me.txtSurTo.Spin.Wrap = False
        Me.txtSurTo.TabIndex = 15
        '
        'txtHinCdTo
        '
        Me.txtHinCdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtHinCdTo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtHinCdTo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.No
        Me.txtHinCdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinCdTo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Visible
        Me.txtHinCdTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinCdTo.Format = "Aa9#"
        Me.txtHinCdTo.HighlightText = True
        Me.txtHinCdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinCdTo.Location = New System.Drawing.Point(435, 36)
        Me.txtHinCdTo.MaxLength = 14
        Me.txtHinCdTo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinCdTo.Name = "txtHinCdTo"
        Me.txtHinCdTo.orgInvalidCdClear = True
        Me.txtHinCdTo.orgLabelNm1 = Nothing
        Me.txtHinCdTo.orgLabelNm2 = Nothing
        Me.txtHinCdTo.orgLabelRm = Me.lblHinRmTo
        Me.txtHinCdTo.orgNeedKeyDownSansyo = True
        Me.txtHinCdTo.orgNeedValidCheck = True
        Me.txtHinCdTo.orgNeedZaikoYou = False
        Me.txtHinCdTo.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtHinCdTo.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin
        Me.txtHinCdTo.Size = New System.Drawing.Size(126, 19)
        Me.txtHinCdTo.TabIndex = 3
        Me.txtHinCdTo.Text = "12345678901234"
        '
        'lblHinRmTo
        '
        Me.lblHinRmTo.AutoSize = True
        Me.lblHinRmTo.Location = New System.Drawing.Point(567, 39)
        Me.lblHinRmTo.Name = "lblHinRmTo"
        Me.lblHinRmTo.Size = New System.Drawing.Size(63, 13)
        Me.lblHinRmTo.TabIndex = 10
        Me.lblHinRmTo.Text = "商品略名"
        '
        'txtSirskCd
        '
        Me.txtSirskCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtSirskCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtSirskCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.No
        Me.txtSirskCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSirskCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Visible
        Me.txtSirskCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSirskCd.Format = "Aa9#"
        Me.txtSirskCd.HighlightText = True
        Me.txtSirskCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSirskCd.Location = New System.Drawing.Point(510, 213)
        Me.txtSirskCd.MaxLength = 14
        Me.txtSirskCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSirskCd.Name = "txtSirskCd"
    End Sub

End Class
