<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_LU08_002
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_LU08_002))
        Me.pnlPrinter = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cboPrinter = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.pnlButton = New System.Windows.Forms.Panel()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.lblPrinter = New System.Windows.Forms.Label()
        Me.pnlKotei = New System.Windows.Forms.Panel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.chkZero = New MiteRio.Ctl_ColorCheck()
        Me.chkGroup = New MiteRio.Ctl_ColorCheck()
        Me.pnlGroupKey = New System.Windows.Forms.Panel()
        Me.rdoTanto = New MiteRio.Ctl_ColorRadio()
        Me.rdoBuka = New MiteRio.Ctl_ColorRadio()
        Me.rdoTiku = New MiteRio.Ctl_ColorRadio()
        Me.rdoToksk = New MiteRio.Ctl_ColorRadio()
        Me.pnlTudo = New System.Windows.Forms.Panel()
        Me.pnlTorihiki = New System.Windows.Forms.Panel()
        Me.radTorihikiMae = New MiteRio.Ctl_ColorRadio()
        Me.radTorihikiAll = New MiteRio.Ctl_ColorRadio()
        Me.radTorihikiKake = New MiteRio.Ctl_ColorRadio()
        Me.radTorihikiCash = New MiteRio.Ctl_ColorRadio()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblTikuNm = New System.Windows.Forms.Label()
        Me.lblDenTiku = New System.Windows.Forms.Label()
        Me.txtDenTiku = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.cboJigyou = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.lblDenJigyo = New System.Windows.Forms.Label()
        Me.lblTanRm = New System.Windows.Forms.Label()
        Me.lblDenTanto = New System.Windows.Forms.Label()
        Me.txtDenTanto = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblShohinNm = New System.Windows.Forms.Label()
        Me.lblBukaNm = New System.Windows.Forms.Label()
        Me.txtHinNm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtHinCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtDenBuka = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblHinNm = New System.Windows.Forms.Label()
        Me.lblShohin = New System.Windows.Forms.Label()
        Me.lblDenBuka = New System.Windows.Forms.Label()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.pnlPrinter.SuspendLayout()
        CType(Me.cboPrinter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlButton.SuspendLayout()
        Me.pnlKotei.SuspendLayout()
        Me.pnlGroupKey.SuspendLayout()
        Me.pnlTudo.SuspendLayout()
        Me.pnlTorihiki.SuspendLayout()
        CType(Me.txtDenTiku, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboJigyou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDenTanto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinNm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDenBuka, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlPrinter
        '
        Me.pnlPrinter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlPrinter.Controls.Add(Me.Label3)
        Me.pnlPrinter.Controls.Add(Me.cboPrinter)
        Me.pnlPrinter.Controls.Add(Me.pnlButton)
        Me.pnlPrinter.Controls.Add(Me.lblPrinter)
        Me.pnlPrinter.Location = New System.Drawing.Point(1, 304)
        Me.pnlPrinter.Name = "pnlPrinter"
        Me.pnlPrinter.Size = New System.Drawing.Size(687, 92)
        Me.pnlPrinter.TabIndex = 16
        Me.pnlPrinter.TabStop = True
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(6, 10)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(77, 19)
        Me.Label3.TabIndex = 18
        Me.Label3.Text = "印刷設定"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboPrinter
        '
        Me.cboPrinter.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.[Return]
        Me.cboPrinter.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboPrinter.DropDown.AllowResize = False
        Me.cboPrinter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPrinter.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboPrinter.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboPrinter.ListHeaderPane.Visible = False
        Me.cboPrinter.Location = New System.Drawing.Point(106, 33)
        Me.cboPrinter.Name = "cboPrinter"
        Me.cboPrinter.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboPrinter.Size = New System.Drawing.Size(472, 19)
        Me.cboPrinter.TabIndex = 17
        '
        'pnlButton
        '
        Me.pnlButton.Controls.Add(Me.btnCancel)
        Me.pnlButton.Controls.Add(Me.btnOk)
        Me.pnlButton.Location = New System.Drawing.Point(0, 58)
        Me.pnlButton.Name = "pnlButton"
        Me.pnlButton.Size = New System.Drawing.Size(682, 29)
        Me.pnlButton.TabIndex = 17
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnCancel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.Location = New System.Drawing.Point(579, 1)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(100, 27)
        Me.btnCancel.TabIndex = 19
        Me.btnCancel.Text = "ｷｬﾝｾﾙ(Esc)"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnOk
        '
        Me.btnOk.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnOk.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnOk.ForeColor = System.Drawing.Color.White
        Me.btnOk.Location = New System.Drawing.Point(478, 1)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(100, 27)
        Me.btnOk.TabIndex = 18
        Me.btnOk.Text = "OK(F5)"
        Me.btnOk.UseVisualStyleBackColor = False
        '
        'lblPrinter
        '
        Me.lblPrinter.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblPrinter.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPrinter.ForeColor = System.Drawing.Color.Black
        Me.lblPrinter.Location = New System.Drawing.Point(22, 33)
        Me.lblPrinter.Name = "lblPrinter"
        Me.lblPrinter.Size = New System.Drawing.Size(84, 19)
        Me.lblPrinter.TabIndex = 0
        Me.lblPrinter.Text = "プリンタ"
        Me.lblPrinter.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlKotei
        '
        Me.pnlKotei.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlKotei.Controls.Add(Me.Label5)
        Me.pnlKotei.Controls.Add(Me.chkZero)
        Me.pnlKotei.Controls.Add(Me.chkGroup)
        Me.pnlKotei.Controls.Add(Me.pnlGroupKey)
        Me.pnlKotei.Location = New System.Drawing.Point(1, 183)
        Me.pnlKotei.Name = "pnlKotei"
        Me.pnlKotei.Size = New System.Drawing.Size(687, 113)
        Me.pnlKotei.TabIndex = 17
        Me.pnlKotei.TabStop = True
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(3, 5)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(77, 19)
        Me.Label5.TabIndex = 19
        Me.Label5.Text = "固定条件"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkZero
        '
        Me.chkZero.Location = New System.Drawing.Point(20, 79)
        Me.chkZero.Name = "chkZero"
        Me.chkZero.Size = New System.Drawing.Size(255, 19)
        Me.chkZero.TabIndex = 15
        Me.chkZero.Text = "全て０円の日は除外する"
        Me.chkZero.UseVisualStyleBackColor = True
        '
        'chkGroup
        '
        Me.chkGroup.Location = New System.Drawing.Point(20, 27)
        Me.chkGroup.Name = "chkGroup"
        Me.chkGroup.Size = New System.Drawing.Size(320, 19)
        Me.chkGroup.TabIndex = 9
        Me.chkGroup.Text = "以下のグループごとに集計・改ページを行う"
        Me.chkGroup.UseVisualStyleBackColor = True
        '
        'pnlGroupKey
        '
        Me.pnlGroupKey.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlGroupKey.Controls.Add(Me.rdoTanto)
        Me.pnlGroupKey.Controls.Add(Me.rdoBuka)
        Me.pnlGroupKey.Controls.Add(Me.rdoTiku)
        Me.pnlGroupKey.Controls.Add(Me.rdoToksk)
        Me.pnlGroupKey.Location = New System.Drawing.Point(20, 51)
        Me.pnlGroupKey.Name = "pnlGroupKey"
        Me.pnlGroupKey.Size = New System.Drawing.Size(305, 22)
        Me.pnlGroupKey.TabIndex = 10
        '
        'rdoTanto
        '
        Me.rdoTanto.Location = New System.Drawing.Point(222, 0)
        Me.rdoTanto.Name = "rdoTanto"
        Me.rdoTanto.Size = New System.Drawing.Size(78, 19)
        Me.rdoTanto.TabIndex = 14
        Me.rdoTanto.Text = "担当者"
        Me.rdoTanto.UseVisualStyleBackColor = True
        '
        'rdoBuka
        '
        Me.rdoBuka.Location = New System.Drawing.Point(154, 0)
        Me.rdoBuka.Name = "rdoBuka"
        Me.rdoBuka.Size = New System.Drawing.Size(53, 19)
        Me.rdoBuka.TabIndex = 13
        Me.rdoBuka.Text = "部課"
        Me.rdoBuka.UseVisualStyleBackColor = True
        '
        'rdoTiku
        '
        Me.rdoTiku.Location = New System.Drawing.Point(80, 0)
        Me.rdoTiku.Name = "rdoTiku"
        Me.rdoTiku.Size = New System.Drawing.Size(53, 19)
        Me.rdoTiku.TabIndex = 12
        Me.rdoTiku.Text = "地区"
        Me.rdoTiku.UseVisualStyleBackColor = True
        '
        'rdoToksk
        '
        Me.rdoToksk.Checked = True
        Me.rdoToksk.Location = New System.Drawing.Point(2, 0)
        Me.rdoToksk.Name = "rdoToksk"
        Me.rdoToksk.Size = New System.Drawing.Size(72, 19)
        Me.rdoToksk.TabIndex = 11
        Me.rdoToksk.TabStop = True
        Me.rdoToksk.Text = "得意先"
        Me.rdoToksk.UseVisualStyleBackColor = True
        '
        'pnlTudo
        '
        Me.pnlTudo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlTudo.Controls.Add(Me.pnlTorihiki)
        Me.pnlTudo.Controls.Add(Me.Label6)
        Me.pnlTudo.Controls.Add(Me.Label4)
        Me.pnlTudo.Controls.Add(Me.Label2)
        Me.pnlTudo.Controls.Add(Me.Label1)
        Me.pnlTudo.Controls.Add(Me.lblTikuNm)
        Me.pnlTudo.Controls.Add(Me.lblDenTiku)
        Me.pnlTudo.Controls.Add(Me.txtDenTiku)
        Me.pnlTudo.Controls.Add(Me.cboJigyou)
        Me.pnlTudo.Controls.Add(Me.lblDenJigyo)
        Me.pnlTudo.Controls.Add(Me.lblTanRm)
        Me.pnlTudo.Controls.Add(Me.lblDenTanto)
        Me.pnlTudo.Controls.Add(Me.txtDenTanto)
        Me.pnlTudo.Controls.Add(Me.lblShohinNm)
        Me.pnlTudo.Controls.Add(Me.lblBukaNm)
        Me.pnlTudo.Controls.Add(Me.txtHinNm)
        Me.pnlTudo.Controls.Add(Me.txtHinCd)
        Me.pnlTudo.Controls.Add(Me.txtDenBuka)
        Me.pnlTudo.Controls.Add(Me.lblHinNm)
        Me.pnlTudo.Controls.Add(Me.lblShohin)
        Me.pnlTudo.Controls.Add(Me.lblDenBuka)
        Me.pnlTudo.Location = New System.Drawing.Point(1, 2)
        Me.pnlTudo.Name = "pnlTudo"
        Me.pnlTudo.Size = New System.Drawing.Size(687, 175)
        Me.pnlTudo.TabIndex = 16
        Me.pnlTudo.TabStop = True
        Me.pnlTudo.Tag = ""
        '
        'pnlTorihiki
        '
        Me.pnlTorihiki.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlTorihiki.Controls.Add(Me.radTorihikiMae)
        Me.pnlTorihiki.Controls.Add(Me.radTorihikiAll)
        Me.pnlTorihiki.Controls.Add(Me.radTorihikiKake)
        Me.pnlTorihiki.Controls.Add(Me.radTorihikiCash)
        Me.pnlTorihiki.Location = New System.Drawing.Point(119, 147)
        Me.pnlTorihiki.Name = "pnlTorihiki"
        Me.pnlTorihiki.Size = New System.Drawing.Size(264, 19)
        Me.pnlTorihiki.TabIndex = 6
        '
        'radTorihikiMae
        '
        Me.radTorihikiMae.AutoSize = True
        Me.radTorihikiMae.ForeColor = System.Drawing.Color.Black
        Me.radTorihikiMae.Location = New System.Drawing.Point(195, 1)
        Me.radTorihikiMae.Name = "radTorihikiMae"
        Me.radTorihikiMae.Size = New System.Drawing.Size(53, 17)
        Me.radTorihikiMae.TabIndex = 3
        Me.radTorihikiMae.TabStop = True
        Me.radTorihikiMae.Text = "前受"
        Me.radTorihikiMae.UseVisualStyleBackColor = False
        '
        'radTorihikiAll
        '
        Me.radTorihikiAll.AutoSize = True
        Me.radTorihikiAll.Location = New System.Drawing.Point(11, 1)
        Me.radTorihikiAll.Name = "radTorihikiAll"
        Me.radTorihikiAll.Size = New System.Drawing.Size(53, 17)
        Me.radTorihikiAll.TabIndex = 0
        Me.radTorihikiAll.TabStop = True
        Me.radTorihikiAll.Text = "全て"
        Me.radTorihikiAll.UseVisualStyleBackColor = True
        '
        'radTorihikiKake
        '
        Me.radTorihikiKake.AutoSize = True
        Me.radTorihikiKake.Location = New System.Drawing.Point(77, 1)
        Me.radTorihikiKake.Name = "radTorihikiKake"
        Me.radTorihikiKake.Size = New System.Drawing.Size(39, 17)
        Me.radTorihikiKake.TabIndex = 1
        Me.radTorihikiKake.TabStop = True
        Me.radTorihikiKake.Text = "掛"
        Me.radTorihikiKake.UseVisualStyleBackColor = True
        '
        'radTorihikiCash
        '
        Me.radTorihikiCash.AutoSize = True
        Me.radTorihikiCash.ForeColor = System.Drawing.Color.Black
        Me.radTorihikiCash.Location = New System.Drawing.Point(129, 1)
        Me.radTorihikiCash.Name = "radTorihikiCash"
        Me.radTorihikiCash.Size = New System.Drawing.Size(53, 17)
        Me.radTorihikiCash.TabIndex = 2
        Me.radTorihikiCash.TabStop = True
        Me.radTorihikiCash.Text = "現金"
        Me.radTorihikiCash.UseVisualStyleBackColor = False
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(22, 147)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(96, 19)
        Me.Label6.TabIndex = 37
        Me.Label6.Text = "取引対象"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(6, 9)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(77, 19)
        Me.Label4.TabIndex = 19
        Me.Label4.Text = "都度指定"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(368, 107)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 19)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "を含む"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(139, 130)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(343, 13)
        Me.Label1.TabIndex = 16
        Me.Label1.Text = "※入金ﾃﾞｰﾀは商品と品名で絞り込むことはできません"
        '
        'lblTikuNm
        '
        Me.lblTikuNm.Location = New System.Drawing.Point(540, 38)
        Me.lblTikuNm.Name = "lblTikuNm"
        Me.lblTikuNm.Size = New System.Drawing.Size(77, 19)
        Me.lblTikuNm.TabIndex = 14
        Me.lblTikuNm.Text = "ＫＫＫＫＱ"
        Me.lblTikuNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDenTiku
        '
        Me.lblDenTiku.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblDenTiku.ForeColor = System.Drawing.Color.Black
        Me.lblDenTiku.Location = New System.Drawing.Point(381, 38)
        Me.lblDenTiku.Name = "lblDenTiku"
        Me.lblDenTiku.Size = New System.Drawing.Size(96, 19)
        Me.lblDenTiku.TabIndex = 13
        Me.lblDenTiku.Text = "伝票の地区"
        Me.lblDenTiku.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtDenTiku
        '
        Me.txtDenTiku.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.[Return]
        Me.txtDenTiku.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtDenTiku.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtDenTiku.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Left
        Me.txtDenTiku.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtDenTiku.Format = "Aa9#"
        Me.txtDenTiku.HighlightText = True
        Me.txtDenTiku.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDenTiku.Location = New System.Drawing.Point(478, 38)
        Me.txtDenTiku.MaxLength = 4
        Me.txtDenTiku.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtDenTiku.Name = "txtDenTiku"
        Me.txtDenTiku.orgInvalidCdClear = False
        Me.txtDenTiku.orgLabelNm1 = Nothing
        Me.txtDenTiku.orgLabelNm2 = Nothing
        Me.txtDenTiku.orgLabelRm = Me.lblTikuNm
        Me.txtDenTiku.orgNeedKeyDownSansyo = True
        Me.txtDenTiku.orgNeedValidCheck = True
        Me.txtDenTiku.orgNeedZaikoYou = False
        Me.txtDenTiku.orgSiyoFlg = FK02.FK02Siyokbn.SiyoOn
        Me.txtDenTiku.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Tiku
        Me.txtDenTiku.Size = New System.Drawing.Size(56, 19)
        Me.txtDenTiku.TabIndex = 2
        Me.txtDenTiku.Text = "XXXQ"
        '
        'cboJigyou
        '
        Me.cboJigyou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.[Return]
        Me.cboJigyou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboJigyou.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboJigyou.DisabledForeColor = System.Drawing.Color.Black
        Me.cboJigyou.DropDown.AllowResize = False
        Me.cboJigyou.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJigyou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboJigyou.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboJigyou.ListDisabledItemStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboJigyou.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboJigyou.ListHeaderPane.Visible = False
        Me.cboJigyou.Location = New System.Drawing.Point(118, 38)
        Me.cboJigyou.Name = "cboJigyou"
        Me.cboJigyou.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboJigyou.Size = New System.Drawing.Size(95, 19)
        Me.cboJigyou.TabIndex = 0
        '
        'lblDenJigyo
        '
        Me.lblDenJigyo.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblDenJigyo.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDenJigyo.ForeColor = System.Drawing.Color.Black
        Me.lblDenJigyo.Location = New System.Drawing.Point(22, 38)
        Me.lblDenJigyo.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblDenJigyo.Name = "lblDenJigyo"
        Me.lblDenJigyo.Size = New System.Drawing.Size(96, 19)
        Me.lblDenJigyo.TabIndex = 11
        Me.lblDenJigyo.Text = "伝票の事業所"
        Me.lblDenJigyo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTanRm
        '
        Me.lblTanRm.Location = New System.Drawing.Point(540, 61)
        Me.lblTanRm.Name = "lblTanRm"
        Me.lblTanRm.Size = New System.Drawing.Size(77, 19)
        Me.lblTanRm.TabIndex = 0
        Me.lblTanRm.Text = "ＫＫＫＫＱ"
        Me.lblTanRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDenTanto
        '
        Me.lblDenTanto.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblDenTanto.ForeColor = System.Drawing.Color.Black
        Me.lblDenTanto.Location = New System.Drawing.Point(381, 61)
        Me.lblDenTanto.Name = "lblDenTanto"
        Me.lblDenTanto.Size = New System.Drawing.Size(96, 19)
        Me.lblDenTanto.TabIndex = 0
        Me.lblDenTanto.Text = "伝票の担当者"
        Me.lblDenTanto.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtDenTanto
        '
        Me.txtDenTanto.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.[Return]
        Me.txtDenTanto.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtDenTanto.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtDenTanto.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Left
        Me.txtDenTanto.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtDenTanto.Format = "Aa9#"
        Me.txtDenTanto.HighlightText = True
        Me.txtDenTanto.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDenTanto.Location = New System.Drawing.Point(478, 61)
        Me.txtDenTanto.MaxLength = 4
        Me.txtDenTanto.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtDenTanto.Name = "txtDenTanto"
        Me.txtDenTanto.orgInvalidCdClear = False
        Me.txtDenTanto.orgLabelNm1 = Nothing
        Me.txtDenTanto.orgLabelNm2 = Nothing
        Me.txtDenTanto.orgLabelRm = Me.lblTanRm
        Me.txtDenTanto.orgNeedKeyDownSansyo = True
        Me.txtDenTanto.orgNeedValidCheck = True
        Me.txtDenTanto.orgNeedZaikoYou = False
        Me.txtDenTanto.orgSiyoFlg = FK02.FK02Siyokbn.SiyoOn
        Me.txtDenTanto.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Tanto
        Me.txtDenTanto.Size = New System.Drawing.Size(56, 19)
        Me.txtDenTanto.TabIndex = 3
        Me.txtDenTanto.Text = "XXXQ"
        '
        'lblShohinNm
        '
        Me.lblShohinNm.Location = New System.Drawing.Point(252, 84)
        Me.lblShohinNm.Name = "lblShohinNm"
        Me.lblShohinNm.Size = New System.Drawing.Size(147, 19)
        Me.lblShohinNm.TabIndex = 0
        Me.lblShohinNm.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.lblShohinNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblBukaNm
        '
        Me.lblBukaNm.Location = New System.Drawing.Point(181, 61)
        Me.lblBukaNm.Name = "lblBukaNm"
        Me.lblBukaNm.Size = New System.Drawing.Size(77, 19)
        Me.lblBukaNm.TabIndex = 0
        Me.lblBukaNm.Text = "ＫＫＫＫＱ"
        Me.lblBukaNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtHinNm
        '
        Me.txtHinNm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.[Return]
        Me.txtHinNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinNm.DropDown.AllowDrop = False
        Me.txtHinNm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Left
        Me.txtHinNm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinNm.HighlightText = True
        Me.txtHinNm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtHinNm.Location = New System.Drawing.Point(118, 107)
        Me.txtHinNm.MaxLength = 40
        Me.txtHinNm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtHinNm.Name = "txtHinNm"
        Me.txtHinNm.Size = New System.Drawing.Size(220, 19)
        Me.txtHinNm.TabIndex = 5
        Me.txtHinNm.Text = "ＫＫＫＫＫＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtHinCd
        '
        Me.txtHinCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.[Return]
        Me.txtHinCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Left
        Me.txtHinCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinCd.Format = "Aa9#"
        Me.txtHinCd.HighlightText = True
        Me.txtHinCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinCd.Location = New System.Drawing.Point(118, 84)
        Me.txtHinCd.MaxLength = 14
        Me.txtHinCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtHinCd.Name = "txtHinCd"
        Me.txtHinCd.orgInvalidCdClear = False
        Me.txtHinCd.orgLabelNm1 = Nothing
        Me.txtHinCd.orgLabelNm2 = Nothing
        Me.txtHinCd.orgLabelRm = Me.lblShohinNm
        Me.txtHinCd.orgNeedKeyDownSansyo = True
        Me.txtHinCd.orgNeedValidCheck = True
        Me.txtHinCd.orgNeedZaikoYou = False
        Me.txtHinCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoOn
        Me.txtHinCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Hin
        Me.txtHinCd.Size = New System.Drawing.Size(127, 19)
        Me.txtHinCd.TabIndex = 4
        Me.txtHinCd.Text = "XXXXXXXXXXXXXQ"
        '
        'txtDenBuka
        '
        Me.txtDenBuka.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.[Return]
        Me.txtDenBuka.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtDenBuka.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtDenBuka.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Left
        Me.txtDenBuka.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtDenBuka.Format = "Aa9#"
        Me.txtDenBuka.HighlightText = True
        Me.txtDenBuka.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDenBuka.Location = New System.Drawing.Point(118, 61)
        Me.txtDenBuka.MaxLength = 4
        Me.txtDenBuka.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtDenBuka.Name = "txtDenBuka"
        Me.txtDenBuka.orgInvalidCdClear = False
        Me.txtDenBuka.orgLabelNm1 = Nothing
        Me.txtDenBuka.orgLabelNm2 = Nothing
        Me.txtDenBuka.orgLabelRm = Me.lblBukaNm
        Me.txtDenBuka.orgNeedKeyDownSansyo = True
        Me.txtDenBuka.orgNeedValidCheck = True
        Me.txtDenBuka.orgNeedZaikoYou = False
        Me.txtDenBuka.orgSiyoFlg = FK02.FK02Siyokbn.SiyoOn
        Me.txtDenBuka.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Buka
        Me.txtDenBuka.Size = New System.Drawing.Size(56, 19)
        Me.txtDenBuka.TabIndex = 1
        Me.txtDenBuka.Text = "XXXQ"
        '
        'lblHinNm
        '
        Me.lblHinNm.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHinNm.ForeColor = System.Drawing.Color.Black
        Me.lblHinNm.Location = New System.Drawing.Point(22, 107)
        Me.lblHinNm.Name = "lblHinNm"
        Me.lblHinNm.Size = New System.Drawing.Size(96, 19)
        Me.lblHinNm.TabIndex = 0
        Me.lblHinNm.Text = "商品名"
        Me.lblHinNm.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblShohin
        '
        Me.lblShohin.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblShohin.ForeColor = System.Drawing.Color.Black
        Me.lblShohin.Location = New System.Drawing.Point(22, 84)
        Me.lblShohin.Name = "lblShohin"
        Me.lblShohin.Size = New System.Drawing.Size(96, 19)
        Me.lblShohin.TabIndex = 0
        Me.lblShohin.Text = "商品"
        Me.lblShohin.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDenBuka
        '
        Me.lblDenBuka.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblDenBuka.ForeColor = System.Drawing.Color.Black
        Me.lblDenBuka.Location = New System.Drawing.Point(22, 61)
        Me.lblDenBuka.Name = "lblDenBuka"
        Me.lblDenBuka.Size = New System.Drawing.Size(96, 19)
        Me.lblDenBuka.TabIndex = 0
        Me.lblDenBuka.Text = "伝票の部課"
        Me.lblDenBuka.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FRM_LU08_002
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(689, 398)
        Me.Controls.Add(Me.pnlPrinter)
        Me.Controls.Add(Me.pnlKotei)
        Me.Controls.Add(Me.pnlTudo)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_LU08_002"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "売上入金日計表　詳細設定"
        Me.pnlPrinter.ResumeLayout(False)
        CType(Me.cboPrinter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlButton.ResumeLayout(False)
        Me.pnlKotei.ResumeLayout(False)
        Me.pnlGroupKey.ResumeLayout(False)
        Me.pnlTudo.ResumeLayout(False)
        Me.pnlTudo.PerformLayout()
        Me.pnlTorihiki.ResumeLayout(False)
        Me.pnlTorihiki.PerformLayout()
        CType(Me.txtDenTiku, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboJigyou, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDenTanto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinNm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDenBuka, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlPrinter As System.Windows.Forms.Panel
    Friend WithEvents cboPrinter As MiteRio.Ctl_GcColorCombo
    Friend WithEvents pnlButton As System.Windows.Forms.Panel
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents lblPrinter As System.Windows.Forms.Label
    Friend WithEvents pnlKotei As System.Windows.Forms.Panel
    Friend WithEvents chkGroup As Ctl_ColorCheck
    Friend WithEvents pnlGroupKey As System.Windows.Forms.Panel
    Friend WithEvents rdoBuka As Ctl_ColorRadio
    Friend WithEvents rdoTiku As Ctl_ColorRadio
    Friend WithEvents rdoToksk As Ctl_ColorRadio
    Friend WithEvents pnlTudo As System.Windows.Forms.Panel
    Friend WithEvents lblTanRm As System.Windows.Forms.Label
    Friend WithEvents lblDenTanto As System.Windows.Forms.Label
    Friend WithEvents txtDenTanto As Ctl_GcCdBox
    Friend WithEvents lblShohinNm As System.Windows.Forms.Label
    Friend WithEvents lblBukaNm As System.Windows.Forms.Label
    Friend WithEvents txtHinNm As MiteRio.Ctl_GcColorText
    Friend WithEvents txtHinCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents txtDenBuka As MiteRio.Ctl_GcCdBox
    Friend WithEvents lblHinNm As System.Windows.Forms.Label
    Friend WithEvents lblShohin As System.Windows.Forms.Label
    Friend WithEvents lblDenBuka As System.Windows.Forms.Label
    Friend WithEvents lblTikuNm As System.Windows.Forms.Label
    Friend WithEvents lblDenTiku As System.Windows.Forms.Label
    Friend WithEvents txtDenTiku As Ctl_GcCdBox
    Friend WithEvents cboJigyou As Ctl_GcColorCombo
    Friend WithEvents lblDenJigyo As System.Windows.Forms.Label
    Friend WithEvents rdoTanto As Ctl_ColorRadio
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkZero As Ctl_ColorCheck
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents pnlTorihiki As Panel
    Friend WithEvents radTorihikiMae As Ctl_ColorRadio
    Friend WithEvents radTorihikiAll As Ctl_ColorRadio
    Friend WithEvents radTorihikiKake As Ctl_ColorRadio
    Friend WithEvents radTorihikiCash As Ctl_ColorRadio
    Friend WithEvents Label6 As Label
End Class
