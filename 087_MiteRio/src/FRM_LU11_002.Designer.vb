<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_LU11_002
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_LU11_002))
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.grpJoken2 = New System.Windows.Forms.GroupBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lblTanRm = New System.Windows.Forms.Label()
        Me.txtTanCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtTokskKbn1 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtTokskKbn2 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtTokskKbn3 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblTokskKbnNm5 = New System.Windows.Forms.Label()
        Me.txtTokskKbn4 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblTokskKbnNm4 = New System.Windows.Forms.Label()
        Me.txtTokskKbn5 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblTokskKbnNm3 = New System.Windows.Forms.Label()
        Me.lblTokskKbnNm2 = New System.Windows.Forms.Label()
        Me.lblTokskKbnNm1 = New System.Windows.Forms.Label()
        Me.txtTokskBnr = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblTokskBnrNm = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblTanto = New System.Windows.Forms.Label()
        Me.lblSeqskRmTo = New System.Windows.Forms.Label()
        Me.lblSeqskRmFr = New System.Windows.Forms.Label()
        Me.txtSeqskCdTo = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtSeqskCdFr = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblToksk = New System.Windows.Forms.Label()
        Me.lblJigyo = New System.Windows.Forms.Label()
        Me.cboJigyou = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.grpJoken4 = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cboPrinter = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.grpJoken3 = New System.Windows.Forms.GroupBox()
        Me.gbxDataSelect = New System.Windows.Forms.GroupBox()
        Me.radJogai_Uri_Zero = New MiteRio.Ctl_ColorRadio()
        Me.radJogai_Sei_Zero = New MiteRio.Ctl_ColorRadio()
        Me.radJogai_None = New MiteRio.Ctl_ColorRadio()
        Me.radJogai_Uri_Sei_Zero = New MiteRio.Ctl_ColorRadio()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.radJogai_Uri_Nyu_Sei_Zero = New MiteRio.Ctl_ColorRadio()
        Me.chkFuyoFukumu = New MiteRio.Ctl_ColorCheck()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.grpJoken2.SuspendLayout()
        CType(Me.txtTanCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskKbn1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskKbn2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskKbn3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskKbn4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskKbn5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskBnr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSeqskCdTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSeqskCdFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboJigyou, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'GcShortcut1
        '
        '
        'grpJoken2
        '
        Me.grpJoken2.Controls.Add(Me.Label15)
        Me.grpJoken2.Controls.Add(Me.lblTanRm)
        Me.grpJoken2.Controls.Add(Me.txtTanCd)
        Me.grpJoken2.Controls.Add(Me.txtTokskKbn1)
        Me.grpJoken2.Controls.Add(Me.txtTokskKbn2)
        Me.grpJoken2.Controls.Add(Me.txtTokskKbn3)
        Me.grpJoken2.Controls.Add(Me.lblTokskKbnNm5)
        Me.grpJoken2.Controls.Add(Me.txtTokskKbn4)
        Me.grpJoken2.Controls.Add(Me.lblTokskKbnNm4)
        Me.grpJoken2.Controls.Add(Me.txtTokskKbn5)
        Me.grpJoken2.Controls.Add(Me.lblTokskKbnNm3)
        Me.grpJoken2.Controls.Add(Me.lblTokskKbnNm2)
        Me.grpJoken2.Controls.Add(Me.lblTokskKbnNm1)
        Me.grpJoken2.Controls.Add(Me.txtTokskBnr)
        Me.grpJoken2.Controls.Add(Me.Label4)
        Me.grpJoken2.Controls.Add(Me.Label1)
        Me.grpJoken2.Controls.Add(Me.lblTanto)
        Me.grpJoken2.Controls.Add(Me.lblSeqskRmTo)
        Me.grpJoken2.Controls.Add(Me.lblSeqskRmFr)
        Me.grpJoken2.Controls.Add(Me.lblTokskBnrNm)
        Me.grpJoken2.Controls.Add(Me.txtSeqskCdTo)
        Me.grpJoken2.Controls.Add(Me.txtSeqskCdFr)
        Me.grpJoken2.Controls.Add(Me.lblToksk)
        Me.grpJoken2.Controls.Add(Me.lblJigyo)
        Me.grpJoken2.Controls.Add(Me.cboJigyou)
        Me.grpJoken2.Location = New System.Drawing.Point(7, 3)
        Me.grpJoken2.Name = "grpJoken2"
        Me.grpJoken2.Size = New System.Drawing.Size(725, 65)
        Me.grpJoken2.TabIndex = 2
        Me.grpJoken2.TabStop = False
        Me.grpJoken2.Text = "都度指定"
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label15.Location = New System.Drawing.Point(430, 16)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(125, 19)
        Me.Label15.TabIndex = 58
        Me.Label15.Text = "請求先の担当者"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTanRm
        '
        Me.lblTanRm.AutoSize = True
        Me.lblTanRm.Location = New System.Drawing.Point(617, 19)
        Me.lblTanRm.Name = "lblTanRm"
        Me.lblTanRm.Size = New System.Drawing.Size(63, 13)
        Me.lblTanRm.TabIndex = 59
        Me.lblTanRm.Text = "担当略名"
        '
        'txtTanCd
        '
        Me.txtTanCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtTanCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtTanCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.No
        Me.txtTanCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTanCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTanCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTanCd.Format = "Aa9#"
        Me.txtTanCd.HighlightText = True
        Me.txtTanCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTanCd.Location = New System.Drawing.Point(556, 16)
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
        Me.txtTanCd.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtTanCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Tanto
        Me.txtTanCd.Size = New System.Drawing.Size(55, 19)
        Me.txtTanCd.TabIndex = 3
        Me.txtTanCd.Text = "1234"
        '
        'txtTokskKbn1
        '
        Me.txtTokskKbn1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtTokskKbn1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtTokskKbn1.BackColor = System.Drawing.Color.White
        Me.txtTokskKbn1.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtTokskKbn1.DropDown.AllowDrop = False
        Me.txtTokskKbn1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskKbn1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTokskKbn1.ForeColor = System.Drawing.Color.Black
        Me.txtTokskKbn1.Format = "H"
        Me.txtTokskKbn1.HighlightText = True
        Me.txtTokskKbn1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTokskKbn1.Location = New System.Drawing.Point(213, 38)
        Me.txtTokskKbn1.MaxLength = 1
        Me.txtTokskKbn1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskKbn1.Name = "txtTokskKbn1"
        Me.txtTokskKbn1.Size = New System.Drawing.Size(20, 19)
        Me.txtTokskKbn1.TabIndex = 4
        '
        'txtTokskKbn2
        '
        Me.txtTokskKbn2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtTokskKbn2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtTokskKbn2.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtTokskKbn2.DropDown.AllowDrop = False
        Me.txtTokskKbn2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskKbn2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTokskKbn2.Format = "H"
        Me.txtTokskKbn2.HighlightText = True
        Me.txtTokskKbn2.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTokskKbn2.Location = New System.Drawing.Point(323, 38)
        Me.txtTokskKbn2.MaxLength = 1
        Me.txtTokskKbn2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskKbn2.Name = "txtTokskKbn2"
        Me.txtTokskKbn2.Size = New System.Drawing.Size(20, 19)
        Me.txtTokskKbn2.TabIndex = 5
        '
        'txtTokskKbn3
        '
        Me.txtTokskKbn3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtTokskKbn3.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtTokskKbn3.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtTokskKbn3.DropDown.AllowDrop = False
        Me.txtTokskKbn3.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskKbn3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTokskKbn3.Format = "H"
        Me.txtTokskKbn3.HighlightText = True
        Me.txtTokskKbn3.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTokskKbn3.Location = New System.Drawing.Point(437, 38)
        Me.txtTokskKbn3.MaxLength = 1
        Me.txtTokskKbn3.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskKbn3.Name = "txtTokskKbn3"
        Me.txtTokskKbn3.Size = New System.Drawing.Size(20, 19)
        Me.txtTokskKbn3.TabIndex = 6
        '
        'lblTokskKbnNm5
        '
        Me.lblTokskKbnNm5.AutoSize = True
        Me.lblTokskKbnNm5.Location = New System.Drawing.Point(595, 41)
        Me.lblTokskKbnNm5.Name = "lblTokskKbnNm5"
        Me.lblTokskKbnNm5.Size = New System.Drawing.Size(77, 13)
        Me.lblTokskKbnNm5.TabIndex = 53
        Me.lblTokskKbnNm5.Text = "ＫＫＫＫＱ"
        '
        'txtTokskKbn4
        '
        Me.txtTokskKbn4.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtTokskKbn4.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtTokskKbn4.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtTokskKbn4.DropDown.AllowDrop = False
        Me.txtTokskKbn4.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskKbn4.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTokskKbn4.Format = "H"
        Me.txtTokskKbn4.HighlightText = True
        Me.txtTokskKbn4.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTokskKbn4.Location = New System.Drawing.Point(556, 38)
        Me.txtTokskKbn4.MaxLength = 1
        Me.txtTokskKbn4.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskKbn4.Name = "txtTokskKbn4"
        Me.txtTokskKbn4.Size = New System.Drawing.Size(20, 19)
        Me.txtTokskKbn4.TabIndex = 7
        '
        'lblTokskKbnNm4
        '
        Me.lblTokskKbnNm4.AutoSize = True
        Me.lblTokskKbnNm4.Location = New System.Drawing.Point(473, 41)
        Me.lblTokskKbnNm4.Name = "lblTokskKbnNm4"
        Me.lblTokskKbnNm4.Size = New System.Drawing.Size(77, 13)
        Me.lblTokskKbnNm4.TabIndex = 55
        Me.lblTokskKbnNm4.Text = "ＫＫＫＫＱ"
        '
        'txtTokskKbn5
        '
        Me.txtTokskKbn5.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtTokskKbn5.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtTokskKbn5.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtTokskKbn5.DropDown.AllowDrop = False
        Me.txtTokskKbn5.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskKbn5.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTokskKbn5.Format = "H"
        Me.txtTokskKbn5.HighlightText = True
        Me.txtTokskKbn5.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTokskKbn5.Location = New System.Drawing.Point(678, 38)
        Me.txtTokskKbn5.MaxLength = 1
        Me.txtTokskKbn5.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskKbn5.Name = "txtTokskKbn5"
        Me.txtTokskKbn5.Size = New System.Drawing.Size(20, 19)
        Me.txtTokskKbn5.TabIndex = 8
        '
        'lblTokskKbnNm3
        '
        Me.lblTokskKbnNm3.AutoSize = True
        Me.lblTokskKbnNm3.Location = New System.Drawing.Point(358, 41)
        Me.lblTokskKbnNm3.Name = "lblTokskKbnNm3"
        Me.lblTokskKbnNm3.Size = New System.Drawing.Size(77, 13)
        Me.lblTokskKbnNm3.TabIndex = 56
        Me.lblTokskKbnNm3.Text = "ＫＫＫＫＱ"
        '
        'lblTokskKbnNm2
        '
        Me.lblTokskKbnNm2.AutoSize = True
        Me.lblTokskKbnNm2.Location = New System.Drawing.Point(243, 41)
        Me.lblTokskKbnNm2.Name = "lblTokskKbnNm2"
        Me.lblTokskKbnNm2.Size = New System.Drawing.Size(77, 13)
        Me.lblTokskKbnNm2.TabIndex = 54
        Me.lblTokskKbnNm2.Text = "ＫＫＫＫＱ"
        '
        'lblTokskKbnNm1
        '
        Me.lblTokskKbnNm1.AutoSize = True
        Me.lblTokskKbnNm1.Location = New System.Drawing.Point(135, 41)
        Me.lblTokskKbnNm1.Name = "lblTokskKbnNm1"
        Me.lblTokskKbnNm1.Size = New System.Drawing.Size(77, 13)
        Me.lblTokskKbnNm1.TabIndex = 52
        Me.lblTokskKbnNm1.Text = "ＫＫＫＫＱ"
        '
        'txtTokskBnr
        '
        Me.txtTokskBnr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtTokskBnr.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtTokskBnr.AllowSpace = GrapeCity.Win.Editors.AllowSpace.No
        Me.txtTokskBnr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokskBnr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskBnr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTokskBnr.Format = "Aa9#"
        Me.txtTokskBnr.HighlightText = True
        Me.txtTokskBnr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokskBnr.Location = New System.Drawing.Point(129, 16)
        Me.txtTokskBnr.MaxLength = 4
        Me.txtTokskBnr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskBnr.Name = "txtTokskBnr"
        Me.txtTokskBnr.orgInvalidCdClear = False
        Me.txtTokskBnr.orgLabelNm1 = Nothing
        Me.txtTokskBnr.orgLabelNm2 = Nothing
        Me.txtTokskBnr.orgLabelRm = Me.lblTokskBnrNm
        Me.txtTokskBnr.orgNeedKeyDownSansyo = True
        Me.txtTokskBnr.orgNeedValidCheck = True
        Me.txtTokskBnr.orgNeedZaikoYou = False
        Me.txtTokskBnr.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtTokskBnr.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.TokskBnr1
        Me.txtTokskBnr.Size = New System.Drawing.Size(56, 19)
        Me.txtTokskBnr.TabIndex = 2
        Me.txtTokskBnr.Text = "XXXQ"
        '
        'lblTokskBnrNm
        '
        Me.lblTokskBnrNm.AutoSize = True
        Me.lblTokskBnrNm.Location = New System.Drawing.Point(191, 19)
        Me.lblTokskBnrNm.Name = "lblTokskBnrNm"
        Me.lblTokskBnrNm.Size = New System.Drawing.Size(147, 13)
        Me.lblTokskBnrNm.TabIndex = 0
        Me.lblTokskBnrNm.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.lblTokskBnrNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(407, 19)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(21, 13)
        Me.Label4.TabIndex = 45
        Me.Label4.Text = "～"
        Me.Label4.Visible = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(12, 38)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(117, 19)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "得意先区分"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTanto
        '
        Me.lblTanto.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTanto.ForeColor = System.Drawing.Color.Black
        Me.lblTanto.Location = New System.Drawing.Point(12, 16)
        Me.lblTanto.Name = "lblTanto"
        Me.lblTanto.Size = New System.Drawing.Size(117, 19)
        Me.lblTanto.TabIndex = 0
        Me.lblTanto.Text = "得意先分類１"
        Me.lblTanto.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSeqskRmTo
        '
        Me.lblSeqskRmTo.Location = New System.Drawing.Point(557, 16)
        Me.lblSeqskRmTo.Name = "lblSeqskRmTo"
        Me.lblSeqskRmTo.Size = New System.Drawing.Size(147, 19)
        Me.lblSeqskRmTo.TabIndex = 0
        Me.lblSeqskRmTo.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.lblSeqskRmTo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblSeqskRmTo.Visible = False
        '
        'lblSeqskRmFr
        '
        Me.lblSeqskRmFr.Location = New System.Drawing.Point(256, 16)
        Me.lblSeqskRmFr.Name = "lblSeqskRmFr"
        Me.lblSeqskRmFr.Size = New System.Drawing.Size(147, 19)
        Me.lblSeqskRmFr.TabIndex = 0
        Me.lblSeqskRmFr.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.lblSeqskRmFr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblSeqskRmFr.Visible = False
        '
        'txtSeqskCdTo
        '
        Me.txtSeqskCdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtSeqskCdTo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtSeqskCdTo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Narrow
        Me.txtSeqskCdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSeqskCdTo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSeqskCdTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtSeqskCdTo.Format = "Aa9#"
        Me.txtSeqskCdTo.HighlightText = True
        Me.txtSeqskCdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSeqskCdTo.Location = New System.Drawing.Point(430, 16)
        Me.txtSeqskCdTo.MaxLength = 14
        Me.txtSeqskCdTo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSeqskCdTo.Name = "txtSeqskCdTo"
        Me.txtSeqskCdTo.orgInvalidCdClear = False
        Me.txtSeqskCdTo.orgLabelNm1 = Nothing
        Me.txtSeqskCdTo.orgLabelNm2 = Nothing
        Me.txtSeqskCdTo.orgLabelRm = Me.lblSeqskRmTo
        Me.txtSeqskCdTo.orgNeedKeyDownSansyo = True
        Me.txtSeqskCdTo.orgNeedValidCheck = True
        Me.txtSeqskCdTo.orgNeedZaikoYou = False
        Me.txtSeqskCdTo.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtSeqskCdTo.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Seqsk
        Me.txtSeqskCdTo.Size = New System.Drawing.Size(127, 19)
        Me.txtSeqskCdTo.TabIndex = 1
        Me.txtSeqskCdTo.Text = "XXXXXXXXXXXXXQ"
        Me.txtSeqskCdTo.Visible = False
        '
        'txtSeqskCdFr
        '
        Me.txtSeqskCdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtSeqskCdFr.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtSeqskCdFr.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Narrow
        Me.txtSeqskCdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSeqskCdFr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSeqskCdFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtSeqskCdFr.Format = "Aa9#"
        Me.txtSeqskCdFr.HighlightText = True
        Me.txtSeqskCdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSeqskCdFr.Location = New System.Drawing.Point(129, 16)
        Me.txtSeqskCdFr.MaxLength = 14
        Me.txtSeqskCdFr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSeqskCdFr.Name = "txtSeqskCdFr"
        Me.txtSeqskCdFr.orgInvalidCdClear = False
        Me.txtSeqskCdFr.orgLabelNm1 = Nothing
        Me.txtSeqskCdFr.orgLabelNm2 = Nothing
        Me.txtSeqskCdFr.orgLabelRm = Me.lblSeqskRmFr
        Me.txtSeqskCdFr.orgNeedKeyDownSansyo = True
        Me.txtSeqskCdFr.orgNeedValidCheck = True
        Me.txtSeqskCdFr.orgNeedZaikoYou = False
        Me.txtSeqskCdFr.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtSeqskCdFr.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Seqsk
        Me.txtSeqskCdFr.Size = New System.Drawing.Size(127, 19)
        Me.txtSeqskCdFr.TabIndex = 0
        Me.txtSeqskCdFr.Text = "XXXXXXXXXXXXXQ"
        Me.txtSeqskCdFr.Visible = False
        '
        'lblToksk
        '
        Me.lblToksk.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblToksk.ForeColor = System.Drawing.Color.Black
        Me.lblToksk.Location = New System.Drawing.Point(12, 16)
        Me.lblToksk.Name = "lblToksk"
        Me.lblToksk.Size = New System.Drawing.Size(117, 19)
        Me.lblToksk.TabIndex = 0
        Me.lblToksk.Text = "請求先"
        Me.lblToksk.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblToksk.Visible = False
        '
        'lblJigyo
        '
        Me.lblJigyo.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblJigyo.ForeColor = System.Drawing.Color.Black
        Me.lblJigyo.Location = New System.Drawing.Point(12, 38)
        Me.lblJigyo.Name = "lblJigyo"
        Me.lblJigyo.Size = New System.Drawing.Size(117, 19)
        Me.lblJigyo.TabIndex = 0
        Me.lblJigyo.Text = "請求先の事業所"
        Me.lblJigyo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblJigyo.Visible = False
        '
        'cboJigyou
        '
        Me.cboJigyou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.cboJigyou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboJigyou.DropDown.AllowResize = False
        Me.cboJigyou.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJigyou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboJigyou.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboJigyou.ListHeaderPane.Visible = False
        Me.cboJigyou.Location = New System.Drawing.Point(129, 38)
        Me.cboJigyou.Name = "cboJigyou"
        Me.cboJigyou.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboJigyou.Size = New System.Drawing.Size(136, 19)
        Me.cboJigyou.TabIndex = 9
        Me.cboJigyou.Visible = False
        '
        'grpJoken4
        '
        Me.grpJoken4.Controls.Add(Me.Label5)
        Me.grpJoken4.Controls.Add(Me.cboPrinter)
        Me.grpJoken4.Location = New System.Drawing.Point(7, 256)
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
        Me.cboPrinter.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.cboPrinter.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboPrinter.DropDown.AllowResize = False
        Me.cboPrinter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPrinter.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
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
        Me.grpJoken3.Location = New System.Drawing.Point(7, 72)
        Me.grpJoken3.Name = "grpJoken3"
        Me.grpJoken3.Size = New System.Drawing.Size(725, 180)
        Me.grpJoken3.TabIndex = 3
        Me.grpJoken3.TabStop = False
        Me.grpJoken3.Text = "固定条件"
        '
        'gbxDataSelect
        '
        Me.gbxDataSelect.Controls.Add(Me.radJogai_Uri_Zero)
        Me.gbxDataSelect.Controls.Add(Me.radJogai_Sei_Zero)
        Me.gbxDataSelect.Controls.Add(Me.radJogai_None)
        Me.gbxDataSelect.Controls.Add(Me.radJogai_Uri_Sei_Zero)
        Me.gbxDataSelect.Controls.Add(Me.Label8)
        Me.gbxDataSelect.Controls.Add(Me.radJogai_Uri_Nyu_Sei_Zero)
        Me.gbxDataSelect.Controls.Add(Me.chkFuyoFukumu)
        Me.gbxDataSelect.Location = New System.Drawing.Point(10, 21)
        Me.gbxDataSelect.Name = "gbxDataSelect"
        Me.gbxDataSelect.Size = New System.Drawing.Size(338, 155)
        Me.gbxDataSelect.TabIndex = 1
        Me.gbxDataSelect.TabStop = False
        Me.gbxDataSelect.Text = "抽出条件"
        '
        'radJogai_Uri_Zero
        '
        Me.radJogai_Uri_Zero.AutoSize = True
        Me.radJogai_Uri_Zero.Location = New System.Drawing.Point(34, 97)
        Me.radJogai_Uri_Zero.Name = "radJogai_Uri_Zero"
        Me.radJogai_Uri_Zero.Size = New System.Drawing.Size(137, 17)
        Me.radJogai_Uri_Zero.TabIndex = 4
        Me.radJogai_Uri_Zero.TabStop = True
        Me.radJogai_Uri_Zero.Text = "今回売上額が０円"
        Me.radJogai_Uri_Zero.UseVisualStyleBackColor = True
        '
        'radJogai_Sei_Zero
        '
        Me.radJogai_Sei_Zero.AutoSize = True
        Me.radJogai_Sei_Zero.Location = New System.Drawing.Point(34, 116)
        Me.radJogai_Sei_Zero.Name = "radJogai_Sei_Zero"
        Me.radJogai_Sei_Zero.Size = New System.Drawing.Size(137, 17)
        Me.radJogai_Sei_Zero.TabIndex = 5
        Me.radJogai_Sei_Zero.TabStop = True
        Me.radJogai_Sei_Zero.Text = "今回請求額が０円"
        Me.radJogai_Sei_Zero.UseVisualStyleBackColor = True
        '
        'radJogai_None
        '
        Me.radJogai_None.AutoSize = True
        Me.radJogai_None.Location = New System.Drawing.Point(34, 134)
        Me.radJogai_None.Name = "radJogai_None"
        Me.radJogai_None.Size = New System.Drawing.Size(81, 17)
        Me.radJogai_None.TabIndex = 6
        Me.radJogai_None.TabStop = True
        Me.radJogai_None.Text = "全て出力"
        Me.radJogai_None.UseVisualStyleBackColor = True
        '
        'radJogai_Uri_Sei_Zero
        '
        Me.radJogai_Uri_Sei_Zero.AutoSize = True
        Me.radJogai_Uri_Sei_Zero.Location = New System.Drawing.Point(34, 78)
        Me.radJogai_Uri_Sei_Zero.Name = "radJogai_Uri_Sei_Zero"
        Me.radJogai_Uri_Sei_Zero.Size = New System.Drawing.Size(207, 17)
        Me.radJogai_Uri_Sei_Zero.TabIndex = 3
        Me.radJogai_Uri_Sei_Zero.TabStop = True
        Me.radJogai_Uri_Sei_Zero.Text = "今回売上・請求額が全て０円"
        Me.radJogai_Uri_Sei_Zero.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(21, 39)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(63, 19)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "除外項目"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'radJogai_Uri_Nyu_Sei_Zero
        '
        Me.radJogai_Uri_Nyu_Sei_Zero.AutoSize = True
        Me.radJogai_Uri_Nyu_Sei_Zero.Location = New System.Drawing.Point(34, 60)
        Me.radJogai_Uri_Nyu_Sei_Zero.Name = "radJogai_Uri_Nyu_Sei_Zero"
        Me.radJogai_Uri_Nyu_Sei_Zero.Size = New System.Drawing.Size(249, 17)
        Me.radJogai_Uri_Nyu_Sei_Zero.TabIndex = 2
        Me.radJogai_Uri_Nyu_Sei_Zero.TabStop = True
        Me.radJogai_Uri_Nyu_Sei_Zero.Text = "今回売上・入金・請求額が全て０円"
        Me.radJogai_Uri_Nyu_Sei_Zero.UseVisualStyleBackColor = True
        '
        'chkFuyoFukumu
        '
        Me.chkFuyoFukumu.AutoSize = True
        Me.chkFuyoFukumu.Location = New System.Drawing.Point(23, 17)
        Me.chkFuyoFukumu.Name = "chkFuyoFukumu"
        Me.chkFuyoFukumu.Size = New System.Drawing.Size(236, 17)
        Me.chkFuyoFukumu.TabIndex = 1
        Me.chkFuyoFukumu.Text = "請求書種類が不要の請求先を含む"
        Me.chkFuyoFukumu.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnOk)
        Me.Panel1.Controls.Add(Me.btnCancel)
        Me.Panel1.Location = New System.Drawing.Point(7, 316)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(725, 30)
        Me.Panel1.TabIndex = 5
        '
        'FRM_LU11_002
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(739, 353)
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
        Me.Name = "FRM_LU11_002"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "請求一覧表　詳細設定"
        Me.grpJoken2.ResumeLayout(False)
        Me.grpJoken2.PerformLayout()
        CType(Me.txtTanCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskKbn1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskKbn2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskKbn3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskKbn4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskKbn5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskBnr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSeqskCdTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSeqskCdFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboJigyou, System.ComponentModel.ISupportInitialize).EndInit()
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
    Friend WithEvents cboJigyou As Ctl_GcColorCombo
    Friend WithEvents txtTokskBnr As Ctl_GcCdBox
    Friend WithEvents lblTokskBnrNm As Label
    Friend WithEvents lblJigyo As Label
    Friend WithEvents lblTanto As Label
    Friend WithEvents lblSeqskRmFr As Label
    Friend WithEvents txtSeqskCdFr As Ctl_GcCdBox
    Friend WithEvents lblToksk As Label
    Friend WithEvents grpJoken3 As GroupBox
    Friend WithEvents Panel1 As Panel
    Friend WithEvents grpJoken4 As GroupBox
    Friend WithEvents gbxDataSelect As GroupBox
    Friend WithEvents radJogai_Uri_Zero As Ctl_ColorRadio
    Friend WithEvents radJogai_Sei_Zero As Ctl_ColorRadio
    Friend WithEvents radJogai_None As Ctl_ColorRadio
    Friend WithEvents radJogai_Uri_Sei_Zero As Ctl_ColorRadio
    Friend WithEvents Label8 As Label
    Friend WithEvents radJogai_Uri_Nyu_Sei_Zero As Ctl_ColorRadio
    Friend WithEvents chkFuyoFukumu As Ctl_ColorCheck
    Friend WithEvents Label4 As Label
    Friend WithEvents lblSeqskRmTo As Label
    Friend WithEvents txtSeqskCdTo As Ctl_GcCdBox
    Friend WithEvents Label5 As Label
    Friend WithEvents cboPrinter As Ctl_GcColorCombo
    Friend WithEvents Label1 As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents lblTanRm As Label
    Friend WithEvents txtTanCd As Ctl_GcCdBox
    Friend WithEvents txtTokskKbn1 As Ctl_GcColorText
    Friend WithEvents txtTokskKbn2 As Ctl_GcColorText
    Friend WithEvents txtTokskKbn3 As Ctl_GcColorText
    Friend WithEvents lblTokskKbnNm5 As Label
    Friend WithEvents txtTokskKbn4 As Ctl_GcColorText
    Friend WithEvents lblTokskKbnNm4 As Label
    Friend WithEvents txtTokskKbn5 As Ctl_GcColorText
    Friend WithEvents lblTokskKbnNm3 As Label
    Friend WithEvents lblTokskKbnNm2 As Label
    Friend WithEvents lblTokskKbnNm1 As Label
End Class
