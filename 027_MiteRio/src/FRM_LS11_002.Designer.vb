<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_LS11_002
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_LS11_002))
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.grpJoken2 = New System.Windows.Forms.GroupBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lblTanRm = New System.Windows.Forms.Label()
        Me.txtTanCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtSirskKbn1 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtSirskKbn2 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtSirskKbn3 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblSirskKbnNm5 = New System.Windows.Forms.Label()
        Me.txtSirskKbn4 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblSirskKbnNm4 = New System.Windows.Forms.Label()
        Me.txtSirskKbn5 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblSirskKbnNm3 = New System.Windows.Forms.Label()
        Me.lblSirskKbnNm2 = New System.Windows.Forms.Label()
        Me.lblSirskKbnNm1 = New System.Windows.Forms.Label()
        Me.txtSirskBnr = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblSirskBnrNm = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblTanto = New System.Windows.Forms.Label()
        Me.grpJoken4 = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cboPrinter = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.grpJoken3 = New System.Windows.Forms.GroupBox()
        Me.gbxDataSelect = New System.Windows.Forms.GroupBox()
        Me.radJogai_Sir_Zero = New MiteRio.Ctl_ColorRadio()
        Me.radJogai_Zan_Zero = New MiteRio.Ctl_ColorRadio()
        Me.radJogai_None = New MiteRio.Ctl_ColorRadio()
        Me.radJogai_Sir_Zan_Zero = New MiteRio.Ctl_ColorRadio()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.radJogai_Sir_Syk_Zan_Zero = New MiteRio.Ctl_ColorRadio()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.grpJoken2.SuspendLayout()
        CType(Me.txtTanCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSirskKbn1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSirskKbn2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSirskKbn3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSirskKbn4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSirskKbn5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSirskBnr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpJoken4.SuspendLayout()
        CType(Me.cboPrinter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpJoken3.SuspendLayout()
        Me.gbxDataSelect.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnCancel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.Location = New System.Drawing.Point(621, 2)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(100, 27)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "ｷｬﾝｾﾙ(Esc)"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnOk
        '
        Me.btnOk.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnOk.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnOk.ForeColor = System.Drawing.Color.White
        Me.btnOk.Location = New System.Drawing.Point(516, 2)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(100, 27)
        Me.btnOk.TabIndex = 0
        Me.btnOk.Text = "OK(F5)"
        Me.btnOk.UseVisualStyleBackColor = False
        '
        'grpJoken2
        '
        Me.grpJoken2.Controls.Add(Me.Label15)
        Me.grpJoken2.Controls.Add(Me.lblTanRm)
        Me.grpJoken2.Controls.Add(Me.txtTanCd)
        Me.grpJoken2.Controls.Add(Me.txtSirskKbn1)
        Me.grpJoken2.Controls.Add(Me.txtSirskKbn2)
        Me.grpJoken2.Controls.Add(Me.txtSirskKbn3)
        Me.grpJoken2.Controls.Add(Me.lblSirskKbnNm5)
        Me.grpJoken2.Controls.Add(Me.txtSirskKbn4)
        Me.grpJoken2.Controls.Add(Me.lblSirskKbnNm4)
        Me.grpJoken2.Controls.Add(Me.txtSirskKbn5)
        Me.grpJoken2.Controls.Add(Me.lblSirskKbnNm3)
        Me.grpJoken2.Controls.Add(Me.lblSirskKbnNm2)
        Me.grpJoken2.Controls.Add(Me.lblSirskKbnNm1)
        Me.grpJoken2.Controls.Add(Me.txtSirskBnr)
        Me.grpJoken2.Controls.Add(Me.Label1)
        Me.grpJoken2.Controls.Add(Me.lblTanto)
        Me.grpJoken2.Controls.Add(Me.lblSirskBnrNm)
        Me.grpJoken2.Location = New System.Drawing.Point(7, 3)
        Me.grpJoken2.Name = "grpJoken2"
        Me.grpJoken2.Size = New System.Drawing.Size(725, 77)
        Me.grpJoken2.TabIndex = 2
        Me.grpJoken2.TabStop = False
        Me.grpJoken2.Text = "都度指定"
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label15.Location = New System.Drawing.Point(426, 25)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(125, 19)
        Me.Label15.TabIndex = 58
        Me.Label15.Text = "支払先の担当者"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTanRm
        '
        Me.lblTanRm.AutoSize = True
        Me.lblTanRm.Location = New System.Drawing.Point(613, 28)
        Me.lblTanRm.Name = "lblTanRm"
        Me.lblTanRm.Size = New System.Drawing.Size(63, 13)
        Me.lblTanRm.TabIndex = 59
        Me.lblTanRm.Text = "担当略名"
        '
        'txtTanCd
        '
        Me.txtTanCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTanCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTanCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTanCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTanCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTanCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Dialog
        Me.txtTanCd.Format = "Aa9#"
        Me.txtTanCd.HighlightText = True
        Me.txtTanCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTanCd.Location = New System.Drawing.Point(552, 25)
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
        Me.txtTanCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Tanto
        Me.txtTanCd.Size = New System.Drawing.Size(55, 19)
        Me.txtTanCd.TabIndex = 3
        Me.txtTanCd.Text = "1234"
        '
        'txtSirskKbn1
        '
        Me.txtSirskKbn1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSirskKbn1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtSirskKbn1.BackColor = System.Drawing.Color.White
        Me.txtSirskKbn1.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtSirskKbn1.DropDown.AllowDrop = False
        Me.txtSirskKbn1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSirskKbn1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Dialog
        Me.txtSirskKbn1.ForeColor = System.Drawing.Color.Black
        Me.txtSirskKbn1.Format = "H"
        Me.txtSirskKbn1.HighlightText = True
        Me.txtSirskKbn1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtSirskKbn1.Location = New System.Drawing.Point(209, 47)
        Me.txtSirskKbn1.MaxLength = 1
        Me.txtSirskKbn1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSirskKbn1.Name = "txtSirskKbn1"
        Me.txtSirskKbn1.Size = New System.Drawing.Size(20, 19)
        Me.txtSirskKbn1.TabIndex = 4
        '
        'txtSirskKbn2
        '
        Me.txtSirskKbn2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSirskKbn2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtSirskKbn2.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtSirskKbn2.DropDown.AllowDrop = False
        Me.txtSirskKbn2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSirskKbn2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Dialog
        Me.txtSirskKbn2.Format = "H"
        Me.txtSirskKbn2.HighlightText = True
        Me.txtSirskKbn2.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtSirskKbn2.Location = New System.Drawing.Point(319, 47)
        Me.txtSirskKbn2.MaxLength = 1
        Me.txtSirskKbn2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSirskKbn2.Name = "txtSirskKbn2"
        Me.txtSirskKbn2.Size = New System.Drawing.Size(20, 19)
        Me.txtSirskKbn2.TabIndex = 5
        '
        'txtSirskKbn3
        '
        Me.txtSirskKbn3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSirskKbn3.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtSirskKbn3.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtSirskKbn3.DropDown.AllowDrop = False
        Me.txtSirskKbn3.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSirskKbn3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Dialog
        Me.txtSirskKbn3.Format = "H"
        Me.txtSirskKbn3.HighlightText = True
        Me.txtSirskKbn3.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtSirskKbn3.Location = New System.Drawing.Point(433, 47)
        Me.txtSirskKbn3.MaxLength = 1
        Me.txtSirskKbn3.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSirskKbn3.Name = "txtSirskKbn3"
        Me.txtSirskKbn3.Size = New System.Drawing.Size(20, 19)
        Me.txtSirskKbn3.TabIndex = 6
        '
        'lblSirskKbnNm5
        '
        Me.lblSirskKbnNm5.AutoSize = True
        Me.lblSirskKbnNm5.Location = New System.Drawing.Point(591, 50)
        Me.lblSirskKbnNm5.Name = "lblSirskKbnNm5"
        Me.lblSirskKbnNm5.Size = New System.Drawing.Size(77, 13)
        Me.lblSirskKbnNm5.TabIndex = 53
        Me.lblSirskKbnNm5.Text = "ＫＫＫＫＱ"
        '
        'txtSirskKbn4
        '
        Me.txtSirskKbn4.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSirskKbn4.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtSirskKbn4.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtSirskKbn4.DropDown.AllowDrop = False
        Me.txtSirskKbn4.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSirskKbn4.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Dialog
        Me.txtSirskKbn4.Format = "H"
        Me.txtSirskKbn4.HighlightText = True
        Me.txtSirskKbn4.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtSirskKbn4.Location = New System.Drawing.Point(552, 47)
        Me.txtSirskKbn4.MaxLength = 1
        Me.txtSirskKbn4.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSirskKbn4.Name = "txtSirskKbn4"
        Me.txtSirskKbn4.Size = New System.Drawing.Size(20, 19)
        Me.txtSirskKbn4.TabIndex = 7
        '
        'lblSirskKbnNm4
        '
        Me.lblSirskKbnNm4.AutoSize = True
        Me.lblSirskKbnNm4.Location = New System.Drawing.Point(469, 50)
        Me.lblSirskKbnNm4.Name = "lblSirskKbnNm4"
        Me.lblSirskKbnNm4.Size = New System.Drawing.Size(77, 13)
        Me.lblSirskKbnNm4.TabIndex = 55
        Me.lblSirskKbnNm4.Text = "ＫＫＫＫＱ"
        '
        'txtSirskKbn5
        '
        Me.txtSirskKbn5.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSirskKbn5.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtSirskKbn5.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtSirskKbn5.DropDown.AllowDrop = False
        Me.txtSirskKbn5.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSirskKbn5.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Dialog
        Me.txtSirskKbn5.Format = "H"
        Me.txtSirskKbn5.HighlightText = True
        Me.txtSirskKbn5.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtSirskKbn5.Location = New System.Drawing.Point(674, 47)
        Me.txtSirskKbn5.MaxLength = 1
        Me.txtSirskKbn5.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSirskKbn5.Name = "txtSirskKbn5"
        Me.txtSirskKbn5.Size = New System.Drawing.Size(20, 19)
        Me.txtSirskKbn5.TabIndex = 8
        '
        'lblSirskKbnNm3
        '
        Me.lblSirskKbnNm3.AutoSize = True
        Me.lblSirskKbnNm3.Location = New System.Drawing.Point(354, 50)
        Me.lblSirskKbnNm3.Name = "lblSirskKbnNm3"
        Me.lblSirskKbnNm3.Size = New System.Drawing.Size(77, 13)
        Me.lblSirskKbnNm3.TabIndex = 56
        Me.lblSirskKbnNm3.Text = "ＫＫＫＫＱ"
        '
        'lblSirskKbnNm2
        '
        Me.lblSirskKbnNm2.AutoSize = True
        Me.lblSirskKbnNm2.Location = New System.Drawing.Point(239, 50)
        Me.lblSirskKbnNm2.Name = "lblSirskKbnNm2"
        Me.lblSirskKbnNm2.Size = New System.Drawing.Size(77, 13)
        Me.lblSirskKbnNm2.TabIndex = 54
        Me.lblSirskKbnNm2.Text = "ＫＫＫＫＱ"
        '
        'lblSirskKbnNm1
        '
        Me.lblSirskKbnNm1.AutoSize = True
        Me.lblSirskKbnNm1.Location = New System.Drawing.Point(131, 50)
        Me.lblSirskKbnNm1.Name = "lblSirskKbnNm1"
        Me.lblSirskKbnNm1.Size = New System.Drawing.Size(77, 13)
        Me.lblSirskKbnNm1.TabIndex = 52
        Me.lblSirskKbnNm1.Text = "ＫＫＫＫＱ"
        '
        'txtSirskBnr
        '
        Me.txtSirskBnr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSirskBnr.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtSirskBnr.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSirskBnr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSirskBnr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSirskBnr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Dialog
        Me.txtSirskBnr.Format = "Aa9#"
        Me.txtSirskBnr.HighlightText = True
        Me.txtSirskBnr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSirskBnr.Location = New System.Drawing.Point(125, 25)
        Me.txtSirskBnr.MaxLength = 4
        Me.txtSirskBnr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSirskBnr.Name = "txtSirskBnr"
        Me.txtSirskBnr.orgInvalidCdClear = False
        Me.txtSirskBnr.orgLabelNm1 = Nothing
        Me.txtSirskBnr.orgLabelNm2 = Nothing
        Me.txtSirskBnr.orgLabelRm = Me.lblSirskBnrNm
        Me.txtSirskBnr.orgNeedKeyDownSansyo = True
        Me.txtSirskBnr.orgNeedValidCheck = True
        Me.txtSirskBnr.orgNeedZaikoYou = False
        Me.txtSirskBnr.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtSirskBnr.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.SirskBnr1
        Me.txtSirskBnr.Size = New System.Drawing.Size(56, 19)
        Me.txtSirskBnr.TabIndex = 2
        Me.txtSirskBnr.Text = "XXXQ"
        '
        'lblSirskBnrNm
        '
        Me.lblSirskBnrNm.AutoSize = True
        Me.lblSirskBnrNm.Location = New System.Drawing.Point(184, 28)
        Me.lblSirskBnrNm.Name = "lblSirskBnrNm"
        Me.lblSirskBnrNm.Size = New System.Drawing.Size(147, 13)
        Me.lblSirskBnrNm.TabIndex = 0
        Me.lblSirskBnrNm.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.lblSirskBnrNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(8, 47)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(117, 19)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "仕入先区分"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTanto
        '
        Me.lblTanto.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTanto.ForeColor = System.Drawing.Color.Black
        Me.lblTanto.Location = New System.Drawing.Point(8, 25)
        Me.lblTanto.Name = "lblTanto"
        Me.lblTanto.Size = New System.Drawing.Size(117, 19)
        Me.lblTanto.TabIndex = 0
        Me.lblTanto.Text = "仕入先分類１"
        Me.lblTanto.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpJoken4
        '
        Me.grpJoken4.Controls.Add(Me.Label5)
        Me.grpJoken4.Controls.Add(Me.cboPrinter)
        Me.grpJoken4.Location = New System.Drawing.Point(7, 275)
        Me.grpJoken4.Name = "grpJoken4"
        Me.grpJoken4.Size = New System.Drawing.Size(725, 54)
        Me.grpJoken4.TabIndex = 4
        Me.grpJoken4.TabStop = False
        Me.grpJoken4.Text = "印刷設定"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label5.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(23, 18)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(88, 19)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "プリンタ"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboPrinter
        '
        Me.cboPrinter.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboPrinter.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboPrinter.DropDown.AllowResize = False
        Me.cboPrinter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPrinter.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Dialog
        Me.cboPrinter.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboPrinter.ListHeaderPane.Visible = False
        Me.cboPrinter.Location = New System.Drawing.Point(111, 18)
        Me.cboPrinter.Name = "cboPrinter"
        Me.cboPrinter.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboPrinter.Size = New System.Drawing.Size(480, 19)
        Me.cboPrinter.TabIndex = 4
        '
        'grpJoken3
        '
        Me.grpJoken3.Controls.Add(Me.gbxDataSelect)
        Me.grpJoken3.Location = New System.Drawing.Point(7, 86)
        Me.grpJoken3.Name = "grpJoken3"
        Me.grpJoken3.Size = New System.Drawing.Size(725, 183)
        Me.grpJoken3.TabIndex = 3
        Me.grpJoken3.TabStop = False
        Me.grpJoken3.Text = "固定条件"
        '
        'gbxDataSelect
        '
        Me.gbxDataSelect.Controls.Add(Me.radJogai_Sir_Zero)
        Me.gbxDataSelect.Controls.Add(Me.radJogai_Zan_Zero)
        Me.gbxDataSelect.Controls.Add(Me.radJogai_None)
        Me.gbxDataSelect.Controls.Add(Me.radJogai_Sir_Zan_Zero)
        Me.gbxDataSelect.Controls.Add(Me.Label8)
        Me.gbxDataSelect.Controls.Add(Me.radJogai_Sir_Syk_Zan_Zero)
        Me.gbxDataSelect.Location = New System.Drawing.Point(11, 19)
        Me.gbxDataSelect.Name = "gbxDataSelect"
        Me.gbxDataSelect.Size = New System.Drawing.Size(338, 155)
        Me.gbxDataSelect.TabIndex = 1
        Me.gbxDataSelect.TabStop = False
        Me.gbxDataSelect.Text = "抽出条件"
        '
        'radJogai_Sir_Zero
        '
        Me.radJogai_Sir_Zero.AutoSize = True
        Me.radJogai_Sir_Zero.Location = New System.Drawing.Point(34, 82)
        Me.radJogai_Sir_Zero.Name = "radJogai_Sir_Zero"
        Me.radJogai_Sir_Zero.Size = New System.Drawing.Size(137, 17)
        Me.radJogai_Sir_Zero.TabIndex = 4
        Me.radJogai_Sir_Zero.TabStop = True
        Me.radJogai_Sir_Zero.Text = "今回仕入額が０円"
        Me.radJogai_Sir_Zero.UseVisualStyleBackColor = True
        '
        'radJogai_Zan_Zero
        '
        Me.radJogai_Zan_Zero.AutoSize = True
        Me.radJogai_Zan_Zero.Location = New System.Drawing.Point(34, 101)
        Me.radJogai_Zan_Zero.Name = "radJogai_Zan_Zero"
        Me.radJogai_Zan_Zero.Size = New System.Drawing.Size(137, 17)
        Me.radJogai_Zan_Zero.TabIndex = 5
        Me.radJogai_Zan_Zero.TabStop = True
        Me.radJogai_Zan_Zero.Text = "今回支払残が０円"
        Me.radJogai_Zan_Zero.UseVisualStyleBackColor = True
        '
        'radJogai_None
        '
        Me.radJogai_None.AutoSize = True
        Me.radJogai_None.Location = New System.Drawing.Point(34, 119)
        Me.radJogai_None.Name = "radJogai_None"
        Me.radJogai_None.Size = New System.Drawing.Size(81, 17)
        Me.radJogai_None.TabIndex = 6
        Me.radJogai_None.TabStop = True
        Me.radJogai_None.Text = "全て出力"
        Me.radJogai_None.UseVisualStyleBackColor = True
        '
        'radJogai_Sir_Zan_Zero
        '
        Me.radJogai_Sir_Zan_Zero.AutoSize = True
        Me.radJogai_Sir_Zan_Zero.Location = New System.Drawing.Point(34, 63)
        Me.radJogai_Sir_Zan_Zero.Name = "radJogai_Sir_Zan_Zero"
        Me.radJogai_Sir_Zan_Zero.Size = New System.Drawing.Size(207, 17)
        Me.radJogai_Sir_Zan_Zero.TabIndex = 3
        Me.radJogai_Sir_Zan_Zero.TabStop = True
        Me.radJogai_Sir_Zan_Zero.Text = "今回仕入・支払残が全て０円"
        Me.radJogai_Sir_Zan_Zero.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(21, 24)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(63, 19)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "除外項目"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'radJogai_Sir_Syk_Zan_Zero
        '
        Me.radJogai_Sir_Syk_Zan_Zero.AutoSize = True
        Me.radJogai_Sir_Syk_Zan_Zero.Location = New System.Drawing.Point(34, 45)
        Me.radJogai_Sir_Syk_Zan_Zero.Name = "radJogai_Sir_Syk_Zan_Zero"
        Me.radJogai_Sir_Syk_Zan_Zero.Size = New System.Drawing.Size(249, 17)
        Me.radJogai_Sir_Syk_Zan_Zero.TabIndex = 2
        Me.radJogai_Sir_Syk_Zan_Zero.TabStop = True
        Me.radJogai_Sir_Syk_Zan_Zero.Text = "今回仕入・出金・支払残が全て０円"
        Me.radJogai_Sir_Syk_Zan_Zero.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnOk)
        Me.Panel1.Controls.Add(Me.btnCancel)
        Me.Panel1.Location = New System.Drawing.Point(7, 335)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(725, 30)
        Me.Panel1.TabIndex = 5
        '
        'FRM_LS11_002
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(739, 378)
        Me.Controls.Add(Me.grpJoken4)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.grpJoken3)
        Me.Controls.Add(Me.grpJoken2)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_LS11_002"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "支払一覧表　詳細設定"
        Me.grpJoken2.ResumeLayout(False)
        Me.grpJoken2.PerformLayout()
        CType(Me.txtTanCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSirskKbn1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSirskKbn2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSirskKbn3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSirskKbn4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSirskKbn5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSirskBnr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpJoken4.ResumeLayout(False)
        CType(Me.cboPrinter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpJoken3.ResumeLayout(False)
        Me.gbxDataSelect.ResumeLayout(False)
        Me.gbxDataSelect.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnCancel As Button
    Friend WithEvents btnOk As Button
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents grpJoken2 As GroupBox
    Friend WithEvents txtSirskBnr As Ctl_GcCdBox
    Friend WithEvents lblSirskBnrNm As Label
    Friend WithEvents lblTanto As Label
    Friend WithEvents grpJoken3 As GroupBox
    Friend WithEvents Panel1 As Panel
    Friend WithEvents grpJoken4 As GroupBox
    Friend WithEvents gbxDataSelect As GroupBox
    Friend WithEvents radJogai_Sir_Zero As Ctl_ColorRadio
    Friend WithEvents radJogai_Zan_Zero As Ctl_ColorRadio
    Friend WithEvents radJogai_None As Ctl_ColorRadio
    Friend WithEvents radJogai_Sir_Zan_Zero As Ctl_ColorRadio
    Friend WithEvents Label8 As Label
    Friend WithEvents radJogai_Sir_Syk_Zan_Zero As Ctl_ColorRadio
    Friend WithEvents Label5 As Label
    Friend WithEvents cboPrinter As Ctl_GcColorCombo
    Friend WithEvents Label1 As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents lblTanRm As Label
    Friend WithEvents txtTanCd As Ctl_GcCdBox
    Friend WithEvents txtSirskKbn1 As Ctl_GcColorText
    Friend WithEvents txtSirskKbn2 As Ctl_GcColorText
    Friend WithEvents txtSirskKbn3 As Ctl_GcColorText
    Friend WithEvents lblSirskKbnNm5 As Label
    Friend WithEvents txtSirskKbn4 As Ctl_GcColorText
    Friend WithEvents lblSirskKbnNm4 As Label
    Friend WithEvents txtSirskKbn5 As Ctl_GcColorText
    Friend WithEvents lblSirskKbnNm3 As Label
    Friend WithEvents lblSirskKbnNm2 As Label
    Friend WithEvents lblSirskKbnNm1 As Label
End Class
