Partial Class FRM_LU01_002
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart3()
        '
        'txtSimeYmd
        '
        Me.txtSimeYmd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSimeYmd.Location = New System.Drawing.Point(510, 76)
        Me.txtSimeYmd.Name = "txtSimeYmd"
        Me.txtSimeYmd.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Ignore
        Me.txtSimeYmd.orgMaxValue = "9999/12/31"
        Me.txtSimeYmd.orgMinValue = "0001/01/01"
        Me.txtSimeYmd.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtSimeYmd.Size = New System.Drawing.Size(99, 19)
        Me.txtSimeYmd.TabIndex = 9
        Me.txtSimeYmd.Value = New Date(2010, 7, 8, 18, 9, 13, 0)
        '
        'lblTanRm
        '
        Me.lblTanRm.AutoSize = True
        Me.lblTanRm.Location = New System.Drawing.Point(571, 35)
        Me.lblTanRm.Name = "lblTanRm"
        Me.lblTanRm.Size = New System.Drawing.Size(63, 13)
        Me.lblTanRm.TabIndex = 8
        Me.lblTanRm.Text = "担当略名"
        '
        'cboJigyou
        '
        Me.cboJigyou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoReplace
        Me.cboJigyou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboJigyou.DropDown.AllowResize = False
        Me.cboJigyou.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJigyou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboJigyou.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboJigyou.ListHeaderPane.Visible = False
        Me.cboJigyou.Location = New System.Drawing.Point(86, 32)
        Me.cboJigyou.Name = "cboJigyou"
        Me.cboJigyou.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboJigyou.Size = New System.Drawing.Size(126, 19)
        Me.cboJigyou.TabIndex = 4
        '
        'txtTikuNm
        '
        Me.txtTikuNm.AutoSize = True
        Me.txtTikuNm.Location = New System.Drawing.Point(145, 167)
        Me.txtTikuNm.Name = "txtTikuNm"
        Me.txtTikuNm.Size = New System.Drawing.Size(49, 13)
        Me.txtTikuNm.TabIndex = 8
        Me.txtTikuNm.Text = "地区名"
        '
        'txtTokskCd
        '
        Me.txtTokskCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoReplace
        Me.txtTokskCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoReplace
        Me.txtTokskCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.No
        Me.txtTokskCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokskCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.OnlyMouseHover
        Me.txtTokskCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTokskCd.Format = "Aa9#"
        Me.txtTokskCd.HighlightText = True
        Me.txtTokskCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokskCd.Location = New System.Drawing.Point(86, 54)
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
        Me.txtTokskCd.TabIndex = 7
        Me.txtTokskCd.Text = "12345678901234"
        '
        'lblTokskRm
        '
        Me.lblTokskRm.AutoSize = True
        Me.lblTokskRm.Location = New System.Drawing.Point(218, 57)
        Me.lblTokskRm.Name = "lblTokskRm"
        Me.lblTokskRm.Size = New System.Drawing.Size(147, 13)
        Me.lblTokskRm.TabIndex = 8
        Me.lblTokskRm.Text = "得意先略名ＫＫＫＫＱ"
        '
        'lblBukaRm
        '
        Me.lblBukaRm.AutoSize = True
        Me.lblBukaRm.Location = New System.Drawing.Point(352, 35)
        Me.lblBukaRm.Name = "lblBukaRm"
        Me.lblBukaRm.Size = New System.Drawing.Size(63, 13)
        Me.lblBukaRm.TabIndex = 8
        Me.lblBukaRm.Text = "部課略名"
        '
        'txtNounyuCd
        '
        Me.txtNounyuCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoReplace
        Me.txtNounyuCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoReplace
        Me.txtNounyuCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.No
        Me.txtNounyuCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtNounyuCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.OnlyMouseHover
        Me.txtNounyuCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtNounyuCd.Format = "Aa9#"
        Me.txtNounyuCd.HighlightText = True
        Me.txtNounyuCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtNounyuCd.Location = New System.Drawing.Point(86, 76)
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
        Me.txtNounyuCd.TabIndex = 8
        Me.txtNounyuCd.Text = "12345678901234"
        '
        'lblNounyuRm
        '
        Me.lblNounyuRm.AutoSize = True
        Me.lblNounyuRm.Location = New System.Drawing.Point(218, 79)
        Me.lblNounyuRm.Name = "lblNounyuRm"
        Me.lblNounyuRm.Size = New System.Drawing.Size(147, 13)
        Me.lblNounyuRm.TabIndex = 8
        Me.lblNounyuRm.Text = "納入先略名ＫＫＫＫＱ"
        '
        'txtBukaCd
        '
        Me.txtBukaCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoReplace
        Me.txtBukaCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoReplace
        Me.txtBukaCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.No
        Me.txtBukaCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtBukaCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.OnlyMouseHover
        Me.txtBukaCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtBukaCd.Format = "Aa9#"
        Me.txtBukaCd.HighlightText = True
        Me.txtBukaCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtBukaCd.Location = New System.Drawing.Point(295, 32)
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
        Me.txtBukaCd.TabIndex = 5
        Me.txtBukaCd.Text = "1234"
        '
        'txtTikuCd
        '
        Me.txtTikuCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoReplace
        Me.txtTikuCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoReplace
        Me.txtTikuCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.No
        Me.txtTikuCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTikuCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.OnlyMouseHover
        Me.txtTikuCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTikuCd.Format = "Aa9#"
        Me.txtTikuCd.HighlightText = True
        Me.txtTikuCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTikuCd.Location = New System.Drawing.Point(86, 164)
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
        Me.txtTikuCd.TabIndex = 17
        Me.txtTikuCd.Text = "1234"
        '
        'txtTanCd
        '
        Me.txtTanCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoReplace
        Me.txtTanCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoReplace
        Me.txtTanCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.No
        Me.txtTanCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTanCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.OnlyMouseHover
        Me.txtTanCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTanCd.Format = "Aa9#"
        Me.txtTanCd.HighlightText = True
        Me.txtTanCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTanCd.Location = New System.Drawing.Point(510, 32)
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
        Me.txtTanCd.TabIndex = 6
        Me.txtTanCd.Text = "1234"
        '
        'TabPage4
        '
        Me.TabPage4.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.TabPage4.Controls.Add(Me.pnlTab4)
        Me.TabPage4.Location = New System.Drawing.Point(4, 23)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(803, 293)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "抜粋条件(明細情報)"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'pnlTab4
        '
        Me.pnlTab4.Controls.Add(Me.txtGaiKinTo)
        Me.pnlTab4.Controls.Add(Me.txtGaiTankaTo)
        Me.pnlTab4.Controls.Add(Me.lblGaiKin_Kara)
        Me.pnlTab4.Controls.Add(Me.lblGaiTanka_Kara)
        Me.pnlTab4.Controls.Add(Me.txtGaiTankaFr)
        Me.pnlTab4.Controls.Add(Me.txtGaiKinFr)
        Me.pnlTab4.Controls.Add(Me.lblGaiTanka_Title)
        Me.pnlTab4.Controls.Add(Me.lblGaiKin_Title)
        Me.pnlTab4.Controls.Add(Me.Label19)
        Me.pnlTab4.Controls.Add(Me.txtSellByYmdTo)
        Me.pnlTab4.Controls.Add(Me.txtSellbyYmdFr)
        Me.pnlTab4.Controls.Add(Me.Label32)
        Me.pnlTab4.Controls.Add(Me.txtCaseSurTo)
        Me.pnlTab4.Controls.Add(Me.txtIriSurTo)
        Me.pnlTab4.Controls.Add(Me.txtCaseSurFr)
        Me.pnlTab4.Controls.Add(Me.txtIriSurFr)
        Me.pnlTab4.Controls.Add(Me.Label26)
        Me.pnlTab4.Controls.Add(Me.Label27)
        Me.pnlTab4.Controls.Add(Me.Label30)
        Me.pnlTab4.Controls.Add(Me.lblIriSurTitle)
        Me.pnlTab4.Controls.Add(Me.txtLotRenbanTo)
        Me.pnlTab4.Controls.Add(Me.txtLotRenbanFr)
        Me.pnlTab4.Controls.Add(Me.txtLotNoFr)
        Me.pnlTab4.Controls.Add(Me.txtLotNoTo)
        Me.pnlTab4.Controls.Add(Me.Label22)
        Me.pnlTab4.Controls.Add(Me.Label5)
        Me.pnlTab4.Controls.Add(Me.lblCaseSurTitle)
        Me.pnlTab4.Controls.Add(Me.Label20)
        Me.pnlTab4.Controls.Add(Me.Label35)
        Me.pnlTab4.Controls.Add(Me.lblJyuNoKara)
        Me.pnlTab4.Controls.Add(Me.lblJyuNoTitle)
        Me.pnlTab4.Controls.Add(Me.txtJyuNoFr)
        Me.pnlTab4.Controls.Add(Me.txtJyuNoTo)
        Me.pnlTab4.Controls.Add(Me.Label23)
        Me.pnlTab4.Controls.Add(Me.txtKinTo)
        Me.pnlTab4.Controls.Add(Me.cboDenkuRm)
        Me.pnlTab4.Controls.Add(Me.txtTankaTo)
        Me.pnlTab4.Controls.Add(Me.txtHinCdFr)
        Me.pnlTab4.Controls.Add(Me.txtJurTo)
        Me.pnlTab4.Controls.Add(Me.txtSurTo)
        Me.pnlTab4.Controls.Add(Me.txtHinCdTo)
        Me.pnlTab4.Controls.Add(Me.txtSirskCd)
        Me.pnlTab4.Controls.Add(Me.txtSoukoCd)
        Me.pnlTab4.Controls.Add(Me.pnlMark)
        Me.pnlTab4.Controls.Add(Me.Label55)
        Me.pnlTab4.Controls.Add(Me.txtKikaku)
        Me.pnlTab4.Controls.Add(Me.Label57)
        Me.pnlTab4.Controls.Add(Me.Label33)
        Me.pnlTab4.Controls.Add(Me.cboKazeiRm)
        Me.pnlTab4.Controls.Add(Me.cboHinSyuRm)
        Me.pnlTab4.Controls.Add(Me.Label79)
        Me.pnlTab4.Controls.Add(Me.txtJurFr)
        Me.pnlTab4.Controls.Add(Me.txtSurFr)
        Me.pnlTab4.Controls.Add(Me.Label66)
        Me.pnlTab4.Controls.Add(Me.Label78)
        Me.pnlTab4.Controls.Add(Me.txtTankaFr)
        Me.pnlTab4.Controls.Add(Me.txtKinFr)
        Me.pnlTab4.Controls.Add(Me.Label73)
        Me.pnlTab4.Controls.Add(Me.txtBikou)
        Me.pnlTab4.Controls.Add(Me.Label56)
        Me.pnlTab4.Controls.Add(Me.Label24)
        Me.pnlTab4.Controls.Add(Me.lblSoukoNm)
        Me.pnlTab4.Controls.Add(Me.Label25)
        Me.pnlTab4.Controls.Add(Me.lblSirskRm)
        Me.pnlTab4.Controls.Add(Me.lblHinRmTo)
        Me.pnlTab4.Controls.Add(Me.lblHinRmFr)
        Me.pnlTab4.Controls.Add(Me.Label65)
        Me.pnlTab4.Controls.Add(Me.Label28)
        Me.pnlTab4.Controls.Add(Me.Label36)
        Me.pnlTab4.Controls.Add(Me.Label29)
        Me.pnlTab4.Controls.Add(Me.lblSirskTitle)
        Me.pnlTab4.Controls.Add(Me.Label34)
        Me.pnlTab4.Controls.Add(Me.Label82)
        Me.pnlTab4.Controls.Add(Me.Label37)
        Me.pnlTab4.Controls.Add(Me.lblSoukoTitle)
        Me.pnlTab4.Controls.Add(Me.lblHinNm2Title)
        Me.pnlTab4.Controls.Add(Me.txtHinmei)
        Me.pnlTab4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTab4.Location = New System.Drawing.Point(3, 3)
        Me.pnlTab4.Name = "pnlTab4"
        Me.pnlTab4.Size = New System.Drawing.Size(797, 287)
        Me.pnlTab4.TabIndex = 0
        '
        'txtGaiKinTo
        '
        Me.txtGaiKinTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoReplace
        Me.txtGaiKinTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtGaiKinTo.DropDown.AllowDrop = False
        Me.txtGaiKinTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtGaiKinTo.HighlightText = True
        Me.txtGaiKinTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtGaiKinTo.Location = New System.Drawing.Point(637, 205)
        Me.txtGaiKinTo.Name = "txtGaiKinTo"
        Me.txtGaiKinTo.orgDisableArrowKeys = False
        Me.txtGaiKinTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Ignore
        Me.txtGaiKinTo.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtGaiKinTo.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtGaiKinTo.Size = New System.Drawing.Size(99, 19)
        Me.txtGaiKinTo.Spin.AllowSpin = False
        Me.txtGaiKinTo.Spin.SpinOnKeys = False
        Me.txtGaiKinTo.Spin.SpinOnWheel = False
        Me.txtGaiKinTo.Spin.Wrap = False
        Me.txtGaiKinTo.TabIndex = 31
        '
        'txtGaiTankaTo
        '
        Me.txtGaiTankaTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoReplace
        Me.txtGaiTankaTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtGaiTankaTo.DropDown.AllowDrop = False
        Me.txtGaiTankaTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtGaiTankaTo.HighlightText = True
        Me.txtGaiTankaTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtGaiTankaTo.Location = New System.Drawing.Point(211, 205)
        Me.txtGaiTankaTo.Name = "txtGaiTankaTo"
        Me.txtGaiTankaTo.orgDisableArrowKeys = False
        Me.txtGaiTankaTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Ignore
        Me.txtGaiTankaTo.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtGaiTankaTo.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtGaiTankaTo.Size = New System.Drawing.Size(99, 19)
        Me.txtGaiTankaTo.Spin.AllowSpin = False
        Me.txtGaiTankaTo.Spin.SpinOnKeys = False
        Me.txtGaiTankaTo.Spin.SpinOnWheel = False
        Me.txtGaiTankaTo.Spin.Wrap = False
        Me.txtGaiTankaTo.TabIndex = 29
        '
        'lblGaiKin_Kara
        '
        Me.lblGaiKin_Kara.AutoSize = True
        Me.lblGaiKin_Kara.Location = New System.Drawing.Point(613, 208)
        Me.lblGaiKin_Kara.Name = "lblGaiKin_Kara"
        Me.lblGaiKin_Kara.Size = New System.Drawing.Size(21, 13)
        Me.lblGaiKin_Kara.TabIndex = 64
        Me.lblGaiKin_Kara.Text = "～"
        '
        'lblGaiTanka_Kara
        '
        Me.lblGaiTanka_Kara.AutoSize = True
        Me.lblGaiTanka_Kara.Location = New System.Drawing.Point(189, 208)
        Me.lblGaiTanka_Kara.Name = "lblGaiTanka_Kara"
        Me.lblGaiTanka_Kara.Size = New System.Drawing.Size(21, 13)
        Me.lblGaiTanka_Kara.TabIndex = 65
        Me.lblGaiTanka_Kara.Text = "～"
        '
        'txtGaiTankaFr
        '
        Me.txtGaiTankaFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoReplace
        Me.txtGaiTankaFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtGaiTankaFr.DropDown.AllowDrop = False
        Me.txtGaiTankaFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtGaiTankaFr.HighlightText = True
        Me.txtGaiTankaFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtGaiTankaFr.Location = New System.Drawing.Point(84, 205)
        Me.txtGaiTankaFr.Name = "txtGaiTankaFr"
        Me.txtGaiTankaFr.orgDisableArrowKeys = False
        Me.txtGaiTankaFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Ignore
        Me.txtGaiTankaFr.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtGaiTankaFr.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtGaiTankaFr.Size = New System.Drawing.Size(99, 19)
        Me.txtGaiTankaFr.Spin.AllowSpin = False
        Me.txtGaiTankaFr.Spin.SpinOnKeys = False
        Me.txtGaiTankaFr.Spin.SpinOnWheel = False
        Me.txtGaiTankaFr.Spin.Wrap = False
        Me.txtGaiTankaFr.TabIndex = 28
        '
        'txtGaiKinFr
        '
        Me.txtGaiKinFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoReplace
        Me.txtGaiKinFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtGaiKinFr.DropDown.AllowDrop = False
        Me.txtGaiKinFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtGaiKinFr.HighlightText = True
        Me.txtGaiKinFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtGaiKinFr.Location = New System.Drawing.Point(508, 205)
        Me.txtGaiKinFr.Name = "txtGaiKinFr"
        Me.txtGaiKinFr.orgDisableArrowKeys = False
        Me.txtGaiKinFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Ignore
        Me.txtGaiKinFr.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtGaiKinFr.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtGaiKinFr.Size = New System.Drawing.Size(99, 19)
        Me.txtGaiKinFr.Spin.AllowSpin = False
        Me.txtGaiKinFr.Spin.SpinOnKeys = False
        Me.txtGaiKinFr.Spin.SpinOnWheel = False
        Me.txtGaiKinFr.Spin.Wrap = False
        Me.txtGaiKinFr.TabIndex = 30
        '
        'lblGaiTanka_Title
        '
        Me.lblGaiTanka_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblGaiTanka_Title.Location = New System.Drawing.Point(7, 205)
        Me.lblGaiTanka_Title.Name = "lblGaiTanka_Title"
        Me.lblGaiTanka_Title.Size = New System.Drawing.Size(77, 19)
        Me.lblGaiTanka_Title.TabIndex = 62
        Me.lblGaiTanka_Title.Text = "外貨単価"
        Me.lblGaiTanka_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblGaiKin_Title
        '
        Me.lblGaiKin_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblGaiKin_Title.Location = New System.Drawing.Point(431, 205)
        Me.lblGaiKin_Title.Name = "lblGaiKin_Title"
        Me.lblGaiKin_Title.Size = New System.Drawing.Size(77, 19)
        Me.lblGaiKin_Title.TabIndex = 63
        Me.lblGaiKin_Title.Text = "外貨金額"
        Me.lblGaiKin_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(615, 97)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(21, 13)
        Me.Label19.TabIndex = 61
        Me.Label19.Text = "～"
        '
        'txtSellByYmdTo
        '
        Me.txtSellByYmdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoReplace
        Me.txtSellByYmdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSellByYmdTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSellByYmdTo.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtSellByYmdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSellByYmdTo.Location = New System.Drawing.Point(639, 94)
        Me.txtSellByYmdTo.Name = "txtSellByYmdTo"
        Me.txtSellByYmdTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Ignore
        Me.txtSellByYmdTo.orgMaxValue = "9999/12/31"
        Me.txtSellByYmdTo.orgMinValue = "0001/01/01"
        Me.txtSellByYmdTo.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtSellByYmdTo.Size = New System.Drawing.Size(99, 19)
        Me.txtSellByYmdTo.Spin.AllowSpin = False
        Me.txtSellByYmdTo.TabIndex = 11
        Me.txtSellByYmdTo.Value = New Date(2010, 7, 8, 18, 8, 47, 0)
        '
        'txtSellbyYmdFr
        '
        Me.txtSellbyYmdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoReplace
        Me.txtSellbyYmdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSellbyYmdFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSellbyYmdFr.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtSellbyYmdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSellbyYmdFr.Location = New System.Drawing.Point(510, 94)
        Me.txtSellbyYmdFr.Name = "txtSellbyYmdFr"
        Me.txtSellbyYmdFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Ignore
        Me.txtSellbyYmdFr.orgMaxValue = "9999/12/31"
        Me.txtSellbyYmdFr.orgMinValue = "0001/01/01"
        Me.txtSellbyYmdFr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtSellbyYmdFr.Size = New System.Drawing.Size(99, 19)
        Me.txtSellbyYmdFr.Spin.AllowSpin = False
        Me.txtSellbyYmdFr.TabIndex = 10
        Me.txtSellbyYmdFr.Value = New Date(2010, 7, 8, 18, 8, 47, 0)
        '
        'Label32
        '
        Me.Label32.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label32.Location = New System.Drawing.Point(433, 94)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(77, 19)
        Me.Label32.TabIndex = 60
        Me.Label32.Text = "賞味期限"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtCaseSurTo
        '
        Me.txtCaseSurTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoReplace
        Me.txtCaseSurTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtCaseSurTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtCaseSurTo.HighlightText = True
        Me.txtCaseSurTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtCaseSurTo.Location = New System.Drawing.Point(637, 116)
        Me.txtCaseSurTo.Name = "txtCaseSurTo"
        Me.txtCaseSurTo.orgDisableArrowKeys = False
        Me.txtCaseSurTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Ignore
        Me.txtCaseSurTo.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtCaseSurTo.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtCaseSurTo.Size = New System.Drawing.Size(99, 19)
        Me.txtCaseSurTo.TabIndex = 15
        '
        'txtIriSurTo
        '
        Me.txtIriSurTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoReplace
        Me.txtIriSurTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtIriSurTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtIriSurTo.HighlightText = True
        Me.txtIriSurTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtIriSurTo.Location = New System.Drawing.Point(211, 116)
        Me.txtIriSurTo.Name = "txtIriSurTo"
        Me.txtIriSurTo.orgDisableArrowKeys = False
        Me.txtIriSurTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Ignore
        Me.txtIriSurTo.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtIriSurTo.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtIriSurTo.Size = New System.Drawing.Size(99, 19)
        Me.txtIriSurTo.TabIndex = 13
        '
        'txtCaseSurFr
        '
        Me.txtCaseSurFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoReplace
        Me.txtCaseSurFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtCaseSurFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtCaseSurFr.HighlightText = True
        Me.txtCaseSurFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtCaseSurFr.Location = New System.Drawing.Point(509, 116)
        Me.txtCaseSurFr.Name = "txtCaseSurFr"
        Me.txtCaseSurFr.orgDisableArrowKeys = False
        Me.txtCaseSurFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Ignore
        Me.txtCaseSurFr.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtCaseSurFr.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtCaseSurFr.Size = New System.Drawing.Size(99, 19)
        Me.txtCaseSurFr.TabIndex = 14
        '
        'txtIriSurFr
        '
        Me.txtIriSurFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoReplace
        Me.txtIriSurFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtIriSurFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtIriSurFr.HighlightText = True
        Me.txtIriSurFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtIriSurFr.Location = New System.Drawing.Point(84, 116)
        Me.txtIriSurFr.Name = "txtIriSurFr"
        Me.txtIriSurFr.orgDisableArrowKeys = False
        Me.txtIriSurFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Ignore
        Me.txtIriSurFr.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtIriSurFr.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtIriSurFr.Size = New System.Drawing.Size(99, 19)
        Me.txtIriSurFr.TabIndex = 12
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(614, 119)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(21, 13)
        Me.Label26.TabIndex = 57
        Me.Label26.Text = "～"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(189, 119)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(21, 13)
        Me.Label27.TabIndex = 56
        Me.Label27.Text = "～"
        '
        'Label30
        '
        Me.Label30.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label30.Location = New System.Drawing.Point(7, 183)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(77, 19)
        Me.Label30.TabIndex = 54
        Me.Label30.Text = "LotNo"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblIriSurTitle
        '
        Me.lblIriSurTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblIriSurTitle.Location = New System.Drawing.Point(7, 116)
        Me.lblIriSurTitle.Name = "lblIriSurTitle"
        Me.lblIriSurTitle.Size = New System.Drawing.Size(77, 19)
        Me.lblIriSurTitle.TabIndex = 55
        Me.lblIriSurTitle.Text = "入数"
        Me.lblIriSurTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtLotRenbanTo
        '
        Me.txtLotRenbanTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoReplace
        Me.txtLotRenbanTo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoReplace
        Me.txtLotRenbanTo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.No
        Me.txtLotRenbanTo.BackColor = System.Drawing.Color.White
        Me.txtLotRenbanTo.ContentAlignment = System.Drawing.ContentAlignment.TopRight
        Me.txtLotRenbanTo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.OnlyMouseHover
        Me.txtLotRenbanTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtLotRenbanTo.ForeColor = System.Drawing.Color.Black
        Me.txtLotRenbanTo.Format = "9"
        Me.txtLotRenbanTo.HighlightText = True
        Me.txtLotRenbanTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtLotRenbanTo.Location = New System.Drawing.Point(637, 183)
        Me.txtLotRenbanTo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtLotRenbanTo.Name = "txtLotRenbanTo"
        Me.txtLotRenbanTo.Size = New System.Drawing.Size(99, 19)
        Me.txtLotRenbanTo.TabIndex = 27
        Me.txtLotRenbanTo.Text = "123456789"
        '
        'txtLotRenbanFr
        '
        Me.txtLotRenbanFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoReplace
        Me.txtLotRenbanFr.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoReplace
        Me.txtLotRenbanFr.AllowSpace = GrapeCity.Win.Editors.AllowSpace.No
        Me.txtLotRenbanFr.BackColor = System.Drawing.Color.White
        Me.txtLotRenbanFr.ContentAlignment = System.Drawing.ContentAlignment.TopRight
        Me.txtLotRenbanFr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.OnlyMouseHover
        Me.txtLotRenbanFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtLotRenbanFr.ForeColor = System.Drawing.Color.Black
        Me.txtLotRenbanFr.Format = "9"
        Me.txtLotRenbanFr.HighlightText = True
        Me.txtLotRenbanFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtLotRenbanFr.Location = New System.Drawing.Point(510, 183)
        Me.txtLotRenbanFr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtLotRenbanFr.Name = "txtLotRenbanFr"
        Me.txtLotRenbanFr.Size = New System.Drawing.Size(99, 19)
        Me.txtLotRenbanFr.TabIndex = 26
        Me.txtLotRenbanFr.Text = "123456789"
        '
        'txtLotNoFr
        '
        Me.txtLotNoFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoReplace
        Me.txtLotNoFr.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoReplace
        Me.txtLotNoFr.AllowSpace = GrapeCity.Win.Editors.AllowSpace.No
        Me.txtLotNoFr.BackColor = System.Drawing.Color.White
        Me.txtLotNoFr.ContentAlignment = System.Drawing.ContentAlignment.TopRight
        Me.txtLotNoFr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.OnlyMouseHover
        Me.txtLotNoFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtLotNoFr.ForeColor = System.Drawing.Color.Black
        Me.txtLotNoFr.Format = "H"
        Me.txtLotNoFr.HighlightText = True
        Me.txtLotNoFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtLotNoFr.Location = New System.Drawing.Point(83, 183)
        Me.txtLotNoFr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtLotNoFr.Name = "txtLotNoFr"
        Me.txtLotNoFr.Size = New System.Drawing.Size(99, 19)
        Me.txtLotNoFr.TabIndex = 24
        Me.txtLotNoFr.Text = "123456789"
        '
        'txtLotNoTo
        '
        Me.txtLotNoTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoReplace
        Me.txtLotNoTo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoReplace
        Me.txtLotNoTo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.No
        Me.txtLotNoTo.BackColor = System.Drawing.Color.White
        Me.txtLotNoTo.ContentAlignment = System.Drawing.ContentAlignment.TopRight
        Me.txtLotNoTo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.OnlyMouseHover
        Me.txtLotNoTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtLotNoTo.ForeColor = System.Drawing.Color.Black
        Me.txtLotNoTo.Format = "H"
        Me.txtLotNoTo.HighlightText = True
        Me.txtLotNoTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtLotNoTo.Location = New System.Drawing.Point(212, 183)
        Me.txtLotNoTo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtLotNoTo.Name = "txtLotNoTo"
        Me.txtLotNoTo.Size = New System.Drawing.Size(99, 19)
        Me.txtLotNoTo.TabIndex = 25
        Me.txtLotNoTo.Text = "123456789"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(188, 186)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(21, 13)
        Me.Label22.TabIndex = 49
        Me.Label22.Text = "～"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(615, 186)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(21, 13)
        Me.Label5.TabIndex = 48
        Me.Label5.Text = "～"
        '
        'lblCaseSurTitle
        '
        Me.lblCaseSurTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblCaseSurTitle.Location = New System.Drawing.Point(432, 116)
        Me.lblCaseSurTitle.Name = "lblCaseSurTitle"
        Me.lblCaseSurTitle.Size = New System.Drawing.Size(77, 19)
        Me.lblCaseSurTitle.TabIndex = 46
        Me.lblCaseSurTitle.Text = "ケース数"
        Me.lblCaseSurTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label20.Location = New System.Drawing.Point(433, 183)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(77, 19)
        Me.Label20.TabIndex = 47
        Me.Label20.Text = "Lot連番"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label35
        '
        Me.Label35.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label35.Location = New System.Drawing.Point(637, 139)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(70, 19)
        Me.Label35.TabIndex = 29
        Me.Label35.Text = "税区分"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblJyuNoKara
        '
        Me.lblJyuNoKara.AutoSize = True
        Me.lblJyuNoKara.Location = New System.Drawing.Point(187, 32)
        Me.lblJyuNoKara.Name = "lblJyuNoKara"
        Me.lblJyuNoKara.Size = New System.Drawing.Size(21, 13)
        Me.lblJyuNoKara.TabIndex = 26
        Me.lblJyuNoKara.Text = "～"
        '
        'lblJyuNoTitle
        '
        Me.lblJyuNoTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblJyuNoTitle.Location = New System.Drawing.Point(7, 29)
        Me.lblJyuNoTitle.Name = "lblJyuNoTitle"
        Me.lblJyuNoTitle.Size = New System.Drawing.Size(77, 19)
        Me.lblJyuNoTitle.TabIndex = 23
        Me.lblJyuNoTitle.Text = "受注No"
        Me.lblJyuNoTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtJyuNoFr
        '
        Me.txtJyuNoFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoReplace
        Me.txtJyuNoFr.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoReplace
        Me.txtJyuNoFr.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Yes
        Me.txtJyuNoFr.BackColor = System.Drawing.Color.White
        Me.txtJyuNoFr.ContentAlignment = System.Drawing.ContentAlignment.TopRight
        Me.txtJyuNoFr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.OnlyMouseHover
        Me.txtJyuNoFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtJyuNoFr.ForeColor = System.Drawing.Color.Black
        Me.txtJyuNoFr.Format = "Aa9"
        Me.txtJyuNoFr.HighlightText = True
        Me.txtJyuNoFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtJyuNoFr.Location = New System.Drawing.Point(84, 29)
        Me.txtJyuNoFr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtJyuNoFr.Name = "txtJyuNoFr"
        Me.txtJyuNoFr.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton2})
        Me.txtJyuNoFr.Size = New System.Drawing.Size(99, 19)
        Me.txtJyuNoFr.TabIndex = 2
        Me.txtJyuNoFr.Text = "123456789"
        '
        'DropDownButton2
        '
        Me.DropDownButton2.Name = "DropDownButton2"
        '
        'txtJyuNoTo
        '
        Me.txtJyuNoTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoReplace
        Me.txtJyuNoTo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoReplace
        Me.txtJyuNoTo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Yes
        Me.txtJyuNoTo.BackColor = System.Drawing.Color.White
        Me.txtJyuNoTo.ContentAlignment = System.Drawing.ContentAlignment.TopRight
        Me.txtJyuNoTo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.OnlyMouseHover
        Me.txtJyuNoTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtJyuNoTo.ForeColor = System.Drawing.Color.Black
        Me.txtJyuNoTo.Format = "Aa9"
        Me.txtJyuNoTo.HighlightText = True
        Me.txtJyuNoTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtJyuNoTo.Location = New System.Drawing.Point(211, 29)
        Me.txtJyuNoTo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtJyuNoTo.Name = "txtJyuNoTo"
        Me.txtJyuNoTo.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton13})
        Me.txtJyuNoTo.Size = New System.Drawing.Size(99, 19)
        Me.txtJyuNoTo.TabIndex = 3
        Me.txtJyuNoTo.Text = "123456789"
        '
        'DropDownButton13
        '
        Me.DropDownButton13.Name = "DropDownButton13"
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label23.Location = New System.Drawing.Point(7, 7)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(77, 19)
        Me.Label23.TabIndex = 1
        Me.Label23.Text = "伝区"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtKinTo
        '
        Me.txtKinTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoReplace
        Me.txtKinTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtKinTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKinTo.HighlightText = True
        Me.txtKinTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKinTo.Location = New System.Drawing.Point(638, 161)
        Me.txtKinTo.Name = "txtKinTo"
        Me.txtKinTo.orgDisableArrowKeys = False
        Me.txtKinTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Ignore
        Me.txtKinTo.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtKinTo.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtKinTo.Size = New System.Drawing.Size(99, 19)
        Me.txtKinTo.TabIndex = 23
        '
        'cboDenkuRm
        '
        Me.cboDenkuRm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoReplace
        Me.cboDenkuRm.BackColor = System.Drawing.Color.White
        Me.cboDenkuRm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboDenkuRm.DropDown.AllowResize = False
        Me.cboDenkuRm.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDenkuRm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboDenkuRm.ForeColor = System.Drawing.Color.Black
        Me.cboDenkuRm.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboDenkuRm.ListHeaderPane.Visible = False
        Me.cboDenkuRm.Location = New System.Drawing.Point(84, 7)
        Me.cboDenkuRm.Name = "cboDenkuRm"
        Me.cboDenkuRm.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboDenkuRm.Size = New System.Drawing.Size(126, 19)
        Me.cboDenkuRm.TabIndex = 0
        '
        'txtTankaTo
        '
        Me.txtTankaTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoReplace
        Me.txtTankaTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtTankaTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTankaTo.HighlightText = True
        Me.txtTankaTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTankaTo.Location = New System.Drawing.Point(211, 161)
        Me.txtTankaTo.Name = "txtTankaTo"
        Me.txtTankaTo.orgDisableArrowKeys = False
        Me.txtTankaTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Ignore
        Me.txtTankaTo.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtTankaTo.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtTankaTo.Size = New System.Drawing.Size(99, 19)
        Me.txtTankaTo.TabIndex = 21
        '
        'txtHinCdFr
        '
        Me.txtHinCdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoReplace
        Me.txtHinCdFr.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoReplace
        Me.txtHinCdFr.AllowSpace = GrapeCity.Win.Editors.AllowSpace.No
        Me.txtHinCdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinCdFr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.OnlyMouseHover
        Me.txtHinCdFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinCdFr.Format = "Aa9#"
        Me.txtHinCdFr.HighlightText = True
        Me.txtHinCdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinCdFr.Location = New System.Drawing.Point(84, 50)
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
        Me.txtHinCdFr.TabIndex = 4
        Me.txtHinCdFr.Text = "12345678901234"
        '
        'lblHinRmFr
        '
        Me.lblHinRmFr.AutoSize = True
        Me.lblHinRmFr.Location = New System.Drawing.Point(216, 53)
        Me.lblHinRmFr.Name = "lblHinRmFr"
        Me.lblHinRmFr.Size = New System.Drawing.Size(147, 13)
        Me.lblHinRmFr.TabIndex = 10
        Me.lblHinRmFr.Text = "商品略名ＱＫＫＫＫＱ"
        '
        'txtJurTo
        '
        Me.txtJurTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoReplace
        Me.txtJurTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtJurTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtJurTo.HighlightText = True
        Me.txtJurTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtJurTo.Location = New System.Drawing.Point(211, 94)
        Me.txtJurTo.Name = "txtJurTo"
        Me.txtJurTo.orgDisableArrowKeys = False
        Me.txtJurTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Ignore
        Me.txtJurTo.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtJurTo.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtJurTo.Size = New System.Drawing.Size(99, 19)
        Me.txtJurTo.TabIndex = 9
        '
        'txtSurTo
        '
        Me.txtSurTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoReplace
        Me.txtSurTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtSurTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSurTo.HighlightText = True
        Me.txtSurTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSurTo.Location = New System.Drawing.Point(211, 139)
        Me.txtSurTo.Name = "txtSurTo"
        Me.txtSurTo.orgDisableArrowKeys = False
        Me.txtSurTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Ignore
        Me.txtSurTo.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtSurTo.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtSurTo.Size = New System.Drawing.Size(99, 19)
        Me.txtSurTo.TabIndex = 17
        '
        'txtHinCdTo
        '
        Me.txtHinCdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoReplace
        Me.txtHinCdTo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoReplace
        Me.txtHinCdTo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.No
        Me.txtHinCdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinCdTo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.OnlyMouseHover
        Me.txtHinCdTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinCdTo.Format = "Aa9#"
        Me.txtHinCdTo.HighlightText = True
        Me.txtHinCdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinCdTo.Location = New System.Drawing.Point(432, 50)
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
        Me.txtHinCdTo.TabIndex = 5
        Me.txtHinCdTo.Text = "12345678901234"
        '
        'lblHinRmTo
        '
        Me.lblHinRmTo.AutoSize = True
        Me.lblHinRmTo.Location = New System.Drawing.Point(568, 53)
        Me.lblHinRmTo.Name = "lblHinRmTo"
        Me.lblHinRmTo.Size = New System.Drawing.Size(63, 13)
        Me.lblHinRmTo.TabIndex = 10
        Me.lblHinRmTo.Text = "商品略名"
        '
        'txtSirskCd
        '
        Me.txtSirskCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoReplace
        Me.txtSirskCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoReplace
        Me.txtSirskCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.No
        Me.txtSirskCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSirskCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.OnlyMouseHover
        Me.txtSirskCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSirskCd.Format = "Aa9#"
        Me.txtSirskCd.HighlightText = True
        Me.txtSirskCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSirskCd.Location = New System.Drawing.Point(631, 28)
        Me.txtSirskCd.MaxLength = 14
        Me.txtSirskCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
    End Sub

End Class
