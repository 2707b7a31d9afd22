Partial Class FRM_M42_001
    Inherits MiteRio.FRM_COM01_001

    '注意: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使用して変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_M42_001))
        Me.txtFindSirskBnrCd5.TabIndex = 10
        Me.txtFindSirskBnrCd5.Text = "1234"
        Me.Label72.AutoSize = True
        Me.Label72.Location = New System.Drawing.Point(551, 72)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(49, 13)
        Me.Label72.TabIndex = 77
        Me.Label72.Text = "を含む"
        Me.txtFindSihskCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.txtFindSihskCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Enable
        Me.txtFindSihskCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Both
        Me.txtFindSihskCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtFindSihskCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtFindSihskCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Mild
        Me.txtFindSihskCd.Format = "Aa9#"
        Me.txtFindSihskCd.HighlightText = True
        Me.txtFindSihskCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtFindSihskCd.Location = New System.Drawing.Point(402, 29)
        Me.txtFindSihskCd.MaxLength = 14
        Me.txtFindSihskCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.[Default]
        Me.txtFindSihskCd.Name = "txtFindSihskCd"
        Me.txtFindSihskCd.orgInvalidCdClear = True
        Me.txtFindSihskCd.orgLabelNm1 = Nothing
        Me.txtFindSihskCd.orgLabelNm2 = Nothing
        Me.txtFindSihskCd.orgLabelRm = Nothing
        Me.txtFindSihskCd.orgNeedKeyDownSansyo = True
        Me.txtFindSihskCd.orgNeedValidCheck = False
        Me.txtFindSihskCd.orgNeedZaikoYou = False
        Me.txtFindSihskCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoOn
        Me.txtFindSihskCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Sihsk
        Me.txtFindSihskCd.Size = New System.Drawing.Size(134, 19)
        Me.txtFindSihskCd.TabIndex = 3
        Me.txtFindSihskCd.Text = "12345678901234"
        Me.txtFindTikuCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.txtFindTikuCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Enable
        Me.txtFindTikuCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Both
        Me.txtFindTikuCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtFindTikuCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtFindTikuCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Mild
        Me.txtFindTikuCd.Format = "Aa9#"
        Me.txtFindTikuCd.HighlightText = True
        Me.txtFindTikuCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtFindTikuCd.Location = New System.Drawing.Point(836, 69)
        Me.txtFindTikuCd.MaxLength = 4
        Me.txtFindTikuCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.[Default]
        Me.txtFindTikuCd.Name = "txtFindTikuCd"
        Me.txtFindTikuCd.orgInvalidCdClear = True
        Me.txtFindTikuCd.orgLabelNm1 = Nothing
        Me.txtFindTikuCd.orgLabelNm2 = Nothing
        Me.txtFindTikuCd.orgLabelRm = Nothing
        Me.txtFindTikuCd.orgNeedKeyDownSansyo = True
        Me.txtFindTikuCd.orgNeedValidCheck = False
        Me.txtFindTikuCd.orgNeedZaikoYou = False
        Me.txtFindTikuCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoOn
        Me.txtFindTikuCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tiku
        Me.txtFindTikuCd.Size = New System.Drawing.Size(53, 19)
        Me.txtFindTikuCd.TabIndex = 11
        Me.txtFindTikuCd.Text = "1234"
        Me.txtFindSirskBnrCd4.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.txtFindSirskBnrCd4.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Enable
        Me.txtFindSirskBnrCd4.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Both
        Me.txtFindSirskBnrCd4.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtFindSirskBnrCd4.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtFindSirskBnrCd4.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Mild
        Me.txtFindSirskBnrCd4.Format = "Aa9#"
        Me.txtFindSirskBnrCd4.HighlightText = True
        Me.txtFindSirskBnrCd4.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtFindSirskBnrCd4.Location = New System.Drawing.Point(836, 29)
        Me.txtFindSirskBnrCd4.MaxLength = 4
        Me.txtFindSirskBnrCd4.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.[Default]
        Me.txtFindSirskBnrCd4.Name = "txtFindSirskBnrCd4"
        Me.txtFindSirskBnrCd4.orgInvalidCdClear = True
        Me.txtFindSirskBnrCd4.orgLabelNm1 = Nothing
        Me.txtFindSirskBnrCd4.orgLabelNm2 = Nothing
        Me.txtFindSirskBnrCd4.orgLabelRm = Nothing
        Me.txtFindSirskBnrCd4.orgNeedKeyDownSansyo = True
        Me.txtFindSirskBnrCd4.orgNeedValidCheck = False
        Me.txtFindSirskBnrCd4.orgNeedZaikoYou = False
        Me.txtFindSirskBnrCd4.orgSiyoFlg = FK02.FK02Siyokbn.SiyoOn
        Me.txtFindSirskBnrCd4.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.SirskBnr4
        Me.txtFindSirskBnrCd4.Size = New System.Drawing.Size(53, 19)
        Me.txtFindSirskBnrCd4.TabIndex = 9
        Me.txtFindSirskBnrCd4.Text = "1234"
        Me.txtFindSirskBnrCd3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.txtFindSirskBnrCd3.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Enable
        Me.txtFindSirskBnrCd3.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Both
        Me.txtFindSirskBnrCd3.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtFindSirskBnrCd3.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtFindSirskBnrCd3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Mild
        Me.txtFindSirskBnrCd3.Format = "Aa9#"
        Me.txtFindSirskBnrCd3.HighlightText = True
        Me.txtFindSirskBnrCd3.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtFindSirskBnrCd3.Location = New System.Drawing.Point(690, 69)
        Me.txtFindSirskBnrCd3.MaxLength = 4
        Me.txtFindSirskBnrCd3.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.[Default]
        Me.txtFindSirskBnrCd3.Name = "txtFindSirskBnrCd3"
        Me.txtFindSirskBnrCd3.orgInvalidCdClear = True
        Me.txtFindSirskBnrCd3.orgLabelNm1 = Nothing
        Me.txtFindSirskBnrCd3.orgLabelNm2 = Nothing
        Me.txtFindSirskBnrCd3.orgLabelRm = Nothing
        Me.txtFindSirskBnrCd3.orgNeedKeyDownSansyo = True
        Me.txtFindSirskBnrCd3.orgNeedValidCheck = False
        Me.txtFindSirskBnrCd3.orgNeedZaikoYou = False
        Me.txtFindSirskBnrCd3.orgSiyoFlg = FK02.FK02Siyokbn.SiyoOn
        Me.txtFindSirskBnrCd3.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.SirskBnr3
        Me.txtFindSirskBnrCd3.Size = New System.Drawing.Size(53, 19)
        Me.txtFindSirskBnrCd3.TabIndex = 8
        Me.txtFindSirskBnrCd3.Text = "1234"
        Me.txtFindSirskBnrCd2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.txtFindSirskBnrCd2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Enable
        Me.txtFindSirskBnrCd2.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Both
        Me.txtFindSirskBnrCd2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtFindSirskBnrCd2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtFindSirskBnrCd2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Mild
        Me.txtFindSirskBnrCd2.Format = "Aa9#"
        Me.txtFindSirskBnrCd2.HighlightText = True
        Me.txtFindSirskBnrCd2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtFindSirskBnrCd2.Location = New System.Drawing.Point(690, 49)
        Me.txtFindSirskBnrCd2.MaxLength = 4
        Me.txtFindSirskBnrCd2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.[Default]
        Me.txtFindSirskBnrCd2.Name = "txtFindSirskBnrCd2"
        Me.txtFindSirskBnrCd2.orgInvalidCdClear = True
        Me.txtFindSirskBnrCd2.orgLabelNm1 = Nothing
        Me.txtFindSirskBnrCd2.orgLabelNm2 = Nothing
        Me.txtFindSirskBnrCd2.orgLabelRm = Nothing
        Me.txtFindSirskBnrCd2.orgNeedKeyDownSansyo = True
        Me.txtFindSirskBnrCd2.orgNeedValidCheck = False
        Me.txtFindSirskBnrCd2.orgNeedZaikoYou = False
        Me.txtFindSirskBnrCd2.orgSiyoFlg = FK02.FK02Siyokbn.SiyoOn
        Me.txtFindSirskBnrCd2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.SirskBnr2
        Me.txtFindSirskBnrCd2.Size = New System.Drawing.Size(53, 19)
        Me.txtFindSirskBnrCd2.TabIndex = 7
        Me.txtFindSirskBnrCd2.Text = "1234"
        Me.txtFindSirskBnrCd1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.txtFindSirskBnrCd1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Enable
        Me.txtFindSirskBnrCd1.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Both
        Me.txtFindSirskBnrCd1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtFindSirskBnrCd1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtFindSirskBnrCd1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Mild
        Me.txtFindSirskBnrCd1.Format = "Aa9#"
        Me.txtFindSirskBnrCd1.HighlightText = True
        Me.txtFindSirskBnrCd1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtFindSirskBnrCd1.Location = New System.Drawing.Point(690, 29)
        Me.txtFindSirskBnrCd1.MaxLength = 4
        Me.txtFindSirskBnrCd1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.[Default]
        Me.txtFindSirskBnrCd1.Name = "txtFindSirskBnrCd1"
        Me.txtFindSirskBnrCd1.orgInvalidCdClear = True
        Me.txtFindSirskBnrCd1.orgLabelNm1 = Nothing
        Me.txtFindSirskBnrCd1.orgLabelNm2 = Nothing
        Me.txtFindSirskBnrCd1.orgLabelRm = Nothing
        Me.txtFindSirskBnrCd1.orgNeedKeyDownSansyo = True
        Me.txtFindSirskBnrCd1.orgNeedValidCheck = False
        Me.txtFindSirskBnrCd1.orgNeedZaikoYou = False
        Me.txtFindSirskBnrCd1.orgSiyoFlg = FK02.FK02Siyokbn.SiyoOn
        Me.txtFindSirskBnrCd1.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.SirskBnr1
        Me.txtFindSirskBnrCd1.Size = New System.Drawing.Size(53, 19)
        Me.txtFindSirskBnrCd1.TabIndex = 6
        Me.txtFindSirskBnrCd1.Text = "1234"
        Me.lblItiranHinBnr5.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblItiranHinBnr5.Location = New System.Drawing.Point(749, 49)
        Me.lblItiranHinBnr5.Name = "lblItiranHinBnr5"
        Me.lblItiranHinBnr5.Size = New System.Drawing.Size(87, 19)
        Me.lblItiranHinBnr5.TabIndex = 75
        Me.lblItiranHinBnr5.Text = "仕入先分類5"
        Me.lblItiranHinBnr5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label26.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label26.Location = New System.Drawing.Point(130, 9)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(80, 19)
        Me.Label26.TabIndex = 75
        Me.Label26.Text = "国内/海外"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label26.Visible = False
        Me.Label70.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label70.Location = New System.Drawing.Point(334, 69)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(70, 19)
        Me.Label70.TabIndex = 75
        Me.Label70.Text = "住所"
        Me.Label70.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label69.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label69.Location = New System.Drawing.Point(17, 49)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(80, 19)
        Me.Label69.TabIndex = 75
        Me.Label69.Text = "税処理区分"
        Me.Label69.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label68.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label68.Location = New System.Drawing.Point(17, 29)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(80, 19)
        Me.Label68.TabIndex = 75
        Me.Label68.Text = "締切形式"
        Me.Label68.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label67.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label67.Location = New System.Drawing.Point(439, 49)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(50, 19)
        Me.Label67.TabIndex = 75
        Me.Label67.Text = "締日"
        Me.Label67.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label62.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label62.Location = New System.Drawing.Point(334, 29)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(70, 19)
        Me.Label62.TabIndex = 75
        Me.Label62.Text = "支払先"
        Me.Label62.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label63.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label63.Location = New System.Drawing.Point(749, 69)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(87, 19)
        Me.Label63.TabIndex = 75
        Me.Label63.Text = "地区"
        Me.Label63.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblItiranHinBnr4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblItiranHinBnr4.Location = New System.Drawing.Point(749, 29)
        Me.lblItiranHinBnr4.Name = "lblItiranHinBnr4"
        Me.lblItiranHinBnr4.Size = New System.Drawing.Size(87, 19)
        Me.lblItiranHinBnr4.TabIndex = 75
        Me.lblItiranHinBnr4.Text = "仕入先分類4"
        Me.lblItiranHinBnr4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblItiranHinBnr3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblItiranHinBnr3.Location = New System.Drawing.Point(602, 69)
        Me.lblItiranHinBnr3.Name = "lblItiranHinBnr3"
        Me.lblItiranHinBnr3.Size = New System.Drawing.Size(87, 19)
        Me.lblItiranHinBnr3.TabIndex = 75
        Me.lblItiranHinBnr3.Text = "仕入先分類3"
        Me.lblItiranHinBnr3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblItiranHinBnr2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblItiranHinBnr2.Location = New System.Drawing.Point(602, 49)
        Me.lblItiranHinBnr2.Name = "lblItiranHinBnr2"
        Me.lblItiranHinBnr2.Size = New System.Drawing.Size(87, 19)
        Me.lblItiranHinBnr2.TabIndex = 75
        Me.lblItiranHinBnr2.Text = "仕入先分類2"
        Me.lblItiranHinBnr2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblItiranHinBnr1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblItiranHinBnr1.Location = New System.Drawing.Point(602, 29)
        Me.lblItiranHinBnr1.Name = "lblItiranHinBnr1"
        Me.lblItiranHinBnr1.Size = New System.Drawing.Size(87, 19)
        Me.lblItiranHinBnr1.TabIndex = 75
        Me.lblItiranHinBnr1.Text = "仕入先分類1"
        Me.lblItiranHinBnr1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cboItiranJigyou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.cboItiranJigyou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboItiranJigyou.DropDown.AllowResize = False
        Me.cboItiranJigyou.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboItiranJigyou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Mild
        Me.cboItiranJigyou.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboItiranJigyou.ListHeaderPane.Visible = False
        Me.cboItiranJigyou.Location = New System.Drawing.Point(159, 4)
        Me.cboItiranJigyou.Name = "cboItiranJigyou"
        Me.cboItiranJigyou.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboItiranJigyou.Size = New System.Drawing.Size(120, 19)
        Me.cboItiranJigyou.TabIndex = 0
        Me.radSearchCd.AutoSize = True
        Me.radSearchCd.Location = New System.Drawing.Point(90, 26)
        Me.radSearchCd.Name = "radSearchCd"
        Me.radSearchCd.Size = New System.Drawing.Size(67, 17)
        Me.radSearchCd.TabIndex = 1
        Me.radSearchCd.TabStop = True
        Me.radSearchCd.Text = "コード"
        Me.radSearchCd.UseVisualStyleBackColor = True
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(436, 28)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(49, 13)
        Me.Label17.TabIndex = 77
        Me.Label17.Text = "を含む"
        Me.radSearchKm.AutoSize = True
        Me.radSearchKm.Location = New System.Drawing.Point(231, 26)
        Me.radSearchKm.Name = "radSearchKm"
        Me.radSearchKm.Size = New System.Drawing.Size(53, 17)
        Me.radSearchKm.TabIndex = 3
        Me.radSearchKm.TabStop = True
        Me.radSearchKm.Text = "カナ"
        Me.radSearchKm.UseVisualStyleBackColor = True
        Me.txtJoken.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.txtJoken.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Enable
        Me.txtJoken.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtJoken.DropDown.AllowDrop = False
        Me.txtJoken.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtJoken.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Mild
        Me.txtJoken.Format = "Aa9"
        Me.txtJoken.HighlightText = True
        Me.txtJoken.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtJoken.Location = New System.Drawing.Point(294, 25)
        Me.txtJoken.MaxLength = 80
        Me.txtJoken.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.[Default]
        Me.txtJoken.Name = "txtJoken"
        Me.txtJoken.Size = New System.Drawing.Size(136, 19)
        Me.txtJoken.TabIndex = 4
        Me.txtJoken.Text = "9999"
        Me.radSearchNm.AutoSize = True
        Me.radSearchNm.Location = New System.Drawing.Point(167, 26)
        Me.radSearchNm.Name = "radSearchNm"
        Me.radSearchNm.Size = New System.Drawing.Size(53, 17)
        Me.radSearchNm.TabIndex = 2
        Me.radSearchNm.TabStop = True
        Me.radSearchNm.Text = "名称"
        Me.radSearchNm.UseVisualStyleBackColor = True
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(9, 7)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(63, 13)
        Me.Label19.TabIndex = 76
        Me.Label19.Text = "検索条件"
        Me.btnHyoji.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnHyoji.ForeColor = System.Drawing.Color.White
        Me.btnHyoji.Location = New System.Drawing.Point(513, 10)
        Me.btnHyoji.Name = "btnHyoji"
        Me.btnHyoji.Size = New System.Drawing.Size(100, 30)
        Me.btnHyoji.TabIndex = 5
        Me.btnHyoji.Text = "表示(F1)"
        Me.btnHyoji.UseVisualStyleBackColor = False
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(91, 4)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(70, 19)
        Me.Label3.TabIndex = 74
        Me.Label3.Text = "事業所"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.pnlSetumei.Controls.Add(Me.lblSetumei)
        Me.pnlSetumei.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlSetumei.Location = New System.Drawing.Point(0, 531)
        Me.pnlSetumei.Name = "pnlSetumei"
        Me.pnlSetumei.Size = New System.Drawing.Size(905, 35)
        Me.pnlSetumei.TabIndex = 49
        Me.Ani_ProgressRev1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Ani_ProgressRev1.BackColor = System.Drawing.Color.Transparent
        Me.Ani_ProgressRev1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Ani_ProgressRev1.Location = New System.Drawing.Point(793, 12)
        Me.Ani_ProgressRev1.Name = "Ani_ProgressRev1"
        Me.Ani_ProgressRev1.Size = New System.Drawing.Size(100, 15)
        Me.Ani_ProgressRev1.StepInterval = 100
        Me.Ani_ProgressRev1.TabIndex = 9
        Me.Ani_ProgressRev1.TopDotColor = System.Drawing.Color.OrangeRed
        Me.Ani_ProgressRev1.Visible = False
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(905, 566)
        Me.Controls.Add(Me.pnlKobetu)
        Me.Controls.Add(Me.pnlSetumei)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FRM_M42_001"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Form1"
        Me.Controls.SetChildIndex(Me.pnlSetumei, 0)
        Me.Controls.SetChildIndex(Me.pnlTitle, 0)
        Me.Controls.SetChildIndex(Me.pnlFoot, 0)
        Me.Controls.SetChildIndex(Me.pnl1, 0)
        Me.Controls.SetChildIndex(Me.pnlKobetu, 0)
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.pnlItiran.ResumeLayout(False)
        CType(Me.txtItiranBugyoTorisk, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranDaijinHjo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranYayoiHjo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboItiranKeisyoNm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboItiranCombo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranNum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranKm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranMstCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranStr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdMaster, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdMaster_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlKobetu.ResumeLayout(False)
        Me.pnlKobetuBody.ResumeLayout(False)
        Me.Panel11.ResumeLayout(False)
        Me.Panel11.PerformLayout()
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        CType(Me.txtGotantou, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTikuCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboChuPrnFl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSirskBnrCd1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSirskBnrCd2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTkaKakeRate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSirskBnrCd3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTkaSyurui, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSirskBnrCd4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSirskBnrCd5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSirskKbn1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSirskKbn2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSirskKbn3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSirskKbn5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSirskKbn4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlKobetu_Fb.ResumeLayout(False)
        Me.pnlKobetu_Fb.PerformLayout()
        CType(Me.txtFbKozaNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboFbTakoFl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboFbFuriHouFl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFbTesuryo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboFbTesuryoFl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFbKozaKn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboFbKozaSyu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFbSitenKn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFbSitenNm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFbSitenCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFbBankkn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFbBankNm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFbBankCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlKobetu_Kaikei.ResumeLayout(False)
        CType(Me.txtYayoiHjo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBugyoTorisk, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDaijinHjo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel9.ResumeLayout(False)
        Me.Panel9.PerformLayout()
        CType(Me.txtSousaiTokskCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSirskSyubetu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboKngHsuFl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTaxHsuFl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKozaCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboGenkakeFl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTaxProcFl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTesuuryoFl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTegataSite, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel8.ResumeLayout(False)
        Me.Panel8.PerformLayout()
        CType(Me.txtKaisyuCdTudo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSihskCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSime.ResumeLayout(False)
        Me.pnlSime.PerformLayout()
        CType(Me.cboSimeYmd1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKaisyuCd3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSimeYmd2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKaisyuCd2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSimeYmd3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKaisyuCd1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        CType(Me.txtBikou3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBikou2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEigTntCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSiyoKbn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTelno, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlGaikoku.ResumeLayout(False)
        Me.pnlGaikoku.PerformLayout()
        CType(Me.txtFaxno, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAdr2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAdr4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTukaCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAdr1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAdr3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUrl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNm1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKeisyoNm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNm2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPostNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboJigyou, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBikou, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboKeisyoNm, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.txtCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlItiranHead.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.pnlItiranJoken.ResumeLayout(False)
        Me.pnlItiranJoken.PerformLayout()
        Me.grpJokenSyosai.ResumeLayout(False)
        Me.grpJokenSyosai.PerformLayout()
        CType(Me.txtFindAdr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFindSimebi, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.txtFindSirskBnrCd5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFindSihskCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFindTikuCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFindSirskBnrCd4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFindSirskBnrCd3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFindSirskBnrCd2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFindSirskBnrCd1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboItiranJigyou, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtJoken, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSetumei.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
