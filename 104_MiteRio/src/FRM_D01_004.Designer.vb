<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_D01_004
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_D01_004))
        Me.tlpFoot = New System.Windows.Forms.TableLayoutPanel()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.grpOld = New System.Windows.Forms.GroupBox()
        Me.pnlOld = New System.Windows.Forms.Panel()
        Me.lblTanRm_Old = New System.Windows.Forms.Label()
        Me.lblTanCd_Old = New System.Windows.Forms.Label()
        Me.lblDenYmd_Old = New System.Windows.Forms.Label()
        Me.lblTanto_Title_Old = New System.Windows.Forms.Label()
        Me.lblDenYmd_Title_Old = New System.Windows.Forms.Label()
        Me.lblTaxProcFl_Old = New System.Windows.Forms.Label()
        Me.lblTokskCd_Old = New System.Windows.Forms.Label()
        Me.lblTaxProcFl_Title_Old = New System.Windows.Forms.Label()
        Me.lblTokskNm1_Old = New System.Windows.Forms.Label()
        Me.lblToksk_Title_Old = New System.Windows.Forms.Label()
        Me.grpNew = New System.Windows.Forms.GroupBox()
        Me.pnlNew = New System.Windows.Forms.Panel()
        Me.txtTanCd_New = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton3 = New GrapeCity.Win.Editors.DropDownButton()
        Me.lblTanRm_New = New System.Windows.Forms.Label()
        Me.lblTanto_Title_New = New System.Windows.Forms.Label()
        Me.txtDenYmd_New = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.lblDenYmd_Title_New = New System.Windows.Forms.Label()
        Me.lblTokskNm2_New = New System.Windows.Forms.Label()
        Me.txtTokskCd_New = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton1 = New GrapeCity.Win.Editors.DropDownButton()
        Me.cboTaxProcFl_New = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.lblTaxProcFl_Title_New = New System.Windows.Forms.Label()
        Me.lblTokskNm1_New = New System.Windows.Forms.Label()
        Me.lblToksk_Title_New = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.tlpFoot.SuspendLayout()
        Me.grpOld.SuspendLayout()
        Me.pnlOld.SuspendLayout()
        Me.grpNew.SuspendLayout()
        Me.pnlNew.SuspendLayout()
        CType(Me.txtTanCd_New, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDenYmd_New, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskCd_New, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTaxProcFl_New, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tlpFoot
        '
        Me.tlpFoot.BackColor = System.Drawing.Color.Transparent
        Me.tlpFoot.ColumnCount = 3
        Me.tlpFoot.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpFoot.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 124.0!))
        Me.tlpFoot.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 124.0!))
        Me.tlpFoot.Controls.Add(Me.btnOk, 1, 0)
        Me.tlpFoot.Controls.Add(Me.btnCancel, 2, 0)
        Me.tlpFoot.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tlpFoot.Location = New System.Drawing.Point(0, 290)
        Me.tlpFoot.Name = "tlpFoot"
        Me.tlpFoot.RowCount = 1
        Me.tlpFoot.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpFoot.Size = New System.Drawing.Size(514, 34)
        Me.tlpFoot.TabIndex = 3
        '
        'btnOk
        '
        Me.btnOk.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnOk.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnOk.ForeColor = System.Drawing.Color.White
        Me.btnOk.Location = New System.Drawing.Point(269, 3)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(117, 27)
        Me.btnOk.TabIndex = 0
        Me.btnOk.Text = "OK"
        Me.btnOk.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.Location = New System.Drawing.Point(393, 3)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(117, 27)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "ｷｬﾝｾﾙ(Esc)"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'grpOld
        '
        Me.grpOld.Controls.Add(Me.pnlOld)
        Me.grpOld.ForeColor = System.Drawing.Color.Blue
        Me.grpOld.Location = New System.Drawing.Point(2, 12)
        Me.grpOld.Name = "grpOld"
        Me.grpOld.Size = New System.Drawing.Size(510, 109)
        Me.grpOld.TabIndex = 0
        Me.grpOld.TabStop = False
        Me.grpOld.Text = "元伝票"
        '
        'pnlOld
        '
        Me.pnlOld.Controls.Add(Me.lblTanRm_Old)
        Me.pnlOld.Controls.Add(Me.lblTanCd_Old)
        Me.pnlOld.Controls.Add(Me.lblDenYmd_Old)
        Me.pnlOld.Controls.Add(Me.lblTanto_Title_Old)
        Me.pnlOld.Controls.Add(Me.lblDenYmd_Title_Old)
        Me.pnlOld.Controls.Add(Me.lblTaxProcFl_Old)
        Me.pnlOld.Controls.Add(Me.lblTokskCd_Old)
        Me.pnlOld.Controls.Add(Me.lblTaxProcFl_Title_Old)
        Me.pnlOld.Controls.Add(Me.lblTokskNm1_Old)
        Me.pnlOld.Controls.Add(Me.lblToksk_Title_Old)
        Me.pnlOld.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlOld.Location = New System.Drawing.Point(3, 16)
        Me.pnlOld.Name = "pnlOld"
        Me.pnlOld.Size = New System.Drawing.Size(504, 90)
        Me.pnlOld.TabIndex = 0
        '
        'lblTanRm_Old
        '
        Me.lblTanRm_Old.BackColor = System.Drawing.Color.Transparent
        Me.lblTanRm_Old.ForeColor = System.Drawing.Color.Black
        Me.lblTanRm_Old.Location = New System.Drawing.Point(345, 43)
        Me.lblTanRm_Old.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTanRm_Old.Name = "lblTanRm_Old"
        Me.lblTanRm_Old.Size = New System.Drawing.Size(80, 19)
        Me.lblTanRm_Old.TabIndex = 11
        Me.lblTanRm_Old.Text = "ＫＫＫＫＱ"
        Me.lblTanRm_Old.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTanCd_Old
        '
        Me.lblTanCd_Old.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblTanCd_Old.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTanCd_Old.ForeColor = System.Drawing.Color.Black
        Me.lblTanCd_Old.Location = New System.Drawing.Point(290, 43)
        Me.lblTanCd_Old.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTanCd_Old.Name = "lblTanCd_Old"
        Me.lblTanCd_Old.Size = New System.Drawing.Size(55, 19)
        Me.lblTanCd_Old.TabIndex = 10
        Me.lblTanCd_Old.Text = "XXXX"
        Me.lblTanCd_Old.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDenYmd_Old
        '
        Me.lblDenYmd_Old.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblDenYmd_Old.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDenYmd_Old.ForeColor = System.Drawing.Color.Black
        Me.lblDenYmd_Old.Location = New System.Drawing.Point(80, 43)
        Me.lblDenYmd_Old.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblDenYmd_Old.Name = "lblDenYmd_Old"
        Me.lblDenYmd_Old.Size = New System.Drawing.Size(125, 19)
        Me.lblDenYmd_Old.TabIndex = 8
        Me.lblDenYmd_Old.Text = "YYYY/MM/DD"
        Me.lblDenYmd_Old.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTanto_Title_Old
        '
        Me.lblTanto_Title_Old.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTanto_Title_Old.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTanto_Title_Old.ForeColor = System.Drawing.Color.Black
        Me.lblTanto_Title_Old.Location = New System.Drawing.Point(220, 43)
        Me.lblTanto_Title_Old.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTanto_Title_Old.Name = "lblTanto_Title_Old"
        Me.lblTanto_Title_Old.Size = New System.Drawing.Size(70, 19)
        Me.lblTanto_Title_Old.TabIndex = 9
        Me.lblTanto_Title_Old.Text = "担当者"
        Me.lblTanto_Title_Old.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDenYmd_Title_Old
        '
        Me.lblDenYmd_Title_Old.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblDenYmd_Title_Old.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDenYmd_Title_Old.ForeColor = System.Drawing.Color.Black
        Me.lblDenYmd_Title_Old.Location = New System.Drawing.Point(0, 43)
        Me.lblDenYmd_Title_Old.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblDenYmd_Title_Old.Name = "lblDenYmd_Title_Old"
        Me.lblDenYmd_Title_Old.Size = New System.Drawing.Size(80, 19)
        Me.lblDenYmd_Title_Old.TabIndex = 7
        Me.lblDenYmd_Title_Old.Text = "見積日"
        Me.lblDenYmd_Title_Old.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTaxProcFl_Old
        '
        Me.lblTaxProcFl_Old.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblTaxProcFl_Old.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTaxProcFl_Old.ForeColor = System.Drawing.Color.Black
        Me.lblTaxProcFl_Old.Location = New System.Drawing.Point(80, 22)
        Me.lblTaxProcFl_Old.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTaxProcFl_Old.Name = "lblTaxProcFl_Old"
        Me.lblTaxProcFl_Old.Size = New System.Drawing.Size(125, 19)
        Me.lblTaxProcFl_Old.TabIndex = 4
        Me.lblTaxProcFl_Old.Text = "ＫＫＫＫＱＫＫ"
        Me.lblTaxProcFl_Old.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTokskCd_Old
        '
        Me.lblTokskCd_Old.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblTokskCd_Old.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTokskCd_Old.ForeColor = System.Drawing.Color.Black
        Me.lblTokskCd_Old.Location = New System.Drawing.Point(80, 1)
        Me.lblTokskCd_Old.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTokskCd_Old.Name = "lblTokskCd_Old"
        Me.lblTokskCd_Old.Size = New System.Drawing.Size(125, 19)
        Me.lblTokskCd_Old.TabIndex = 1
        Me.lblTokskCd_Old.Text = "XXXXQXXXXQXXXX"
        Me.lblTokskCd_Old.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTaxProcFl_Title_Old
        '
        Me.lblTaxProcFl_Title_Old.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTaxProcFl_Title_Old.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTaxProcFl_Title_Old.ForeColor = System.Drawing.Color.Black
        Me.lblTaxProcFl_Title_Old.Location = New System.Drawing.Point(0, 22)
        Me.lblTaxProcFl_Title_Old.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTaxProcFl_Title_Old.Name = "lblTaxProcFl_Title_Old"
        Me.lblTaxProcFl_Title_Old.Size = New System.Drawing.Size(80, 19)
        Me.lblTaxProcFl_Title_Old.TabIndex = 3
        Me.lblTaxProcFl_Title_Old.Text = "税処理区分"
        Me.lblTaxProcFl_Title_Old.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTokskNm1_Old
        '
        Me.lblTokskNm1_Old.ForeColor = System.Drawing.Color.Black
        Me.lblTokskNm1_Old.Location = New System.Drawing.Point(205, 1)
        Me.lblTokskNm1_Old.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTokskNm1_Old.Name = "lblTokskNm1_Old"
        Me.lblTokskNm1_Old.Size = New System.Drawing.Size(290, 19)
        Me.lblTokskNm1_Old.TabIndex = 2
        Me.lblTokskNm1_Old.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.lblTokskNm1_Old.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblToksk_Title_Old
        '
        Me.lblToksk_Title_Old.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblToksk_Title_Old.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblToksk_Title_Old.ForeColor = System.Drawing.Color.Black
        Me.lblToksk_Title_Old.Location = New System.Drawing.Point(0, 1)
        Me.lblToksk_Title_Old.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblToksk_Title_Old.Name = "lblToksk_Title_Old"
        Me.lblToksk_Title_Old.Size = New System.Drawing.Size(80, 19)
        Me.lblToksk_Title_Old.TabIndex = 0
        Me.lblToksk_Title_Old.Text = "得意先"
        Me.lblToksk_Title_Old.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpNew
        '
        Me.grpNew.Controls.Add(Me.pnlNew)
        Me.grpNew.ForeColor = System.Drawing.Color.Blue
        Me.grpNew.Location = New System.Drawing.Point(2, 170)
        Me.grpNew.Name = "grpNew"
        Me.grpNew.Size = New System.Drawing.Size(510, 109)
        Me.grpNew.TabIndex = 2
        Me.grpNew.TabStop = False
        Me.grpNew.Text = "新伝票"
        '
        'pnlNew
        '
        Me.pnlNew.Controls.Add(Me.txtTanCd_New)
        Me.pnlNew.Controls.Add(Me.lblTanRm_New)
        Me.pnlNew.Controls.Add(Me.lblTanto_Title_New)
        Me.pnlNew.Controls.Add(Me.txtDenYmd_New)
        Me.pnlNew.Controls.Add(Me.lblDenYmd_Title_New)
        Me.pnlNew.Controls.Add(Me.lblTokskNm2_New)
        Me.pnlNew.Controls.Add(Me.txtTokskCd_New)
        Me.pnlNew.Controls.Add(Me.cboTaxProcFl_New)
        Me.pnlNew.Controls.Add(Me.lblTaxProcFl_Title_New)
        Me.pnlNew.Controls.Add(Me.lblTokskNm1_New)
        Me.pnlNew.Controls.Add(Me.lblToksk_Title_New)
        Me.pnlNew.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlNew.Location = New System.Drawing.Point(3, 16)
        Me.pnlNew.Name = "pnlNew"
        Me.pnlNew.Size = New System.Drawing.Size(504, 90)
        Me.pnlNew.TabIndex = 0
        '
        'txtTanCd_New
        '
        '
        '
        '
        Me.txtTanCd_New.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTanCd_New.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtTanCd_New.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTanCd_New.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTanCd_New.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTanCd_New.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTanCd_New.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTanCd_New.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtTanCd_New.Format = "Aa9"
        Me.txtTanCd_New.HighlightText = True
        Me.txtTanCd_New.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTanCd_New.Location = New System.Drawing.Point(290, 43)
        Me.txtTanCd_New.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtTanCd_New.MaxLength = 4
        Me.txtTanCd_New.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtTanCd_New.Name = "txtTanCd_New"
        Me.txtTanCd_New.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton3})
        Me.txtTanCd_New.Size = New System.Drawing.Size(55, 19)
        Me.txtTanCd_New.TabIndex = 11
        Me.txtTanCd_New.Text = "XXXX"
        '
        'DropDownButton3
        '
        Me.DropDownButton3.Name = "DropDownButton3"
        '
        'lblTanRm_New
        '
        Me.lblTanRm_New.ForeColor = System.Drawing.Color.Black
        Me.lblTanRm_New.Location = New System.Drawing.Point(345, 43)
        Me.lblTanRm_New.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTanRm_New.Name = "lblTanRm_New"
        Me.lblTanRm_New.Size = New System.Drawing.Size(80, 19)
        Me.lblTanRm_New.TabIndex = 12
        Me.lblTanRm_New.Text = "ＫＫＫＫＱ"
        Me.lblTanRm_New.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTanto_Title_New
        '
        Me.lblTanto_Title_New.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTanto_Title_New.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTanto_Title_New.ForeColor = System.Drawing.Color.Black
        Me.lblTanto_Title_New.Location = New System.Drawing.Point(220, 43)
        Me.lblTanto_Title_New.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTanto_Title_New.Name = "lblTanto_Title_New"
        Me.lblTanto_Title_New.Size = New System.Drawing.Size(70, 19)
        Me.lblTanto_Title_New.TabIndex = 10
        Me.lblTanto_Title_New.Text = "担当者"
        Me.lblTanto_Title_New.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtDenYmd_New
        '
        '
        '
        '
        Me.txtDenYmd_New.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtDenYmd_New.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtDenYmd_New.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtDenYmd_New.DisabledForeColor = System.Drawing.Color.Black
        Me.txtDenYmd_New.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtDenYmd_New.HighlightText = GrapeCity.Win.Editors.HighlightText.Field
        Me.txtDenYmd_New.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDenYmd_New.Location = New System.Drawing.Point(80, 43)
        Me.txtDenYmd_New.Name = "txtDenYmd_New"
        Me.txtDenYmd_New.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtDenYmd_New.orgMaxValue = "9999/12/31"
        Me.txtDenYmd_New.orgMinValue = "0001/01/01"
        Me.txtDenYmd_New.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtDenYmd_New.Size = New System.Drawing.Size(125, 19)
        Me.txtDenYmd_New.Spin.AllowSpin = False
        Me.txtDenYmd_New.TabIndex = 9
        Me.txtDenYmd_New.Value = New Date(2010, 6, 11, 12, 0, 0, 0)
        '
        'lblDenYmd_Title_New
        '
        Me.lblDenYmd_Title_New.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblDenYmd_Title_New.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDenYmd_Title_New.ForeColor = System.Drawing.Color.Black
        Me.lblDenYmd_Title_New.Location = New System.Drawing.Point(0, 43)
        Me.lblDenYmd_Title_New.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblDenYmd_Title_New.Name = "lblDenYmd_Title_New"
        Me.lblDenYmd_Title_New.Size = New System.Drawing.Size(80, 19)
        Me.lblDenYmd_Title_New.TabIndex = 8
        Me.lblDenYmd_Title_New.Text = "見積日"
        Me.lblDenYmd_Title_New.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTokskNm2_New
        '
        Me.lblTokskNm2_New.ForeColor = System.Drawing.Color.Black
        Me.lblTokskNm2_New.Location = New System.Drawing.Point(415, 22)
        Me.lblTokskNm2_New.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTokskNm2_New.Name = "lblTokskNm2_New"
        Me.lblTokskNm2_New.Size = New System.Drawing.Size(80, 19)
        Me.lblTokskNm2_New.TabIndex = 7
        Me.lblTokskNm2_New.Text = "ＫＫＫＫＱ"
        Me.lblTokskNm2_New.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblTokskNm2_New.Visible = False
        '
        'txtTokskCd_New
        '
        '
        '
        '
        Me.txtTokskCd_New.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTokskCd_New.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtTokskCd_New.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTokskCd_New.BackColor = System.Drawing.Color.White
        Me.txtTokskCd_New.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokskCd_New.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTokskCd_New.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTokskCd_New.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskCd_New.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtTokskCd_New.ForeColor = System.Drawing.Color.Black
        Me.txtTokskCd_New.Format = "Aa9"
        Me.txtTokskCd_New.HighlightText = True
        Me.txtTokskCd_New.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokskCd_New.Location = New System.Drawing.Point(80, 1)
        Me.txtTokskCd_New.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtTokskCd_New.MaxLength = 14
        Me.txtTokskCd_New.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtTokskCd_New.Name = "txtTokskCd_New"
        Me.txtTokskCd_New.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton1})
        Me.txtTokskCd_New.Size = New System.Drawing.Size(125, 19)
        Me.txtTokskCd_New.TabIndex = 1
        Me.txtTokskCd_New.Text = "XXXXQXXXXQXXXX"
        '
        'DropDownButton1
        '
        Me.DropDownButton1.Name = "DropDownButton1"
        '
        'cboTaxProcFl_New
        '
        '
        '
        '
        Me.cboTaxProcFl_New.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboTaxProcFl_New.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboTaxProcFl_New.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboTaxProcFl_New.DisabledForeColor = System.Drawing.Color.Black
        Me.cboTaxProcFl_New.DropDown.AllowResize = False
        Me.cboTaxProcFl_New.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTaxProcFl_New.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.cboTaxProcFl_New.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboTaxProcFl_New.ListDisabledItemStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboTaxProcFl_New.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboTaxProcFl_New.ListHeaderPane.Visible = False
        Me.cboTaxProcFl_New.Location = New System.Drawing.Point(80, 22)
        Me.cboTaxProcFl_New.Name = "cboTaxProcFl_New"
        Me.cboTaxProcFl_New.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboTaxProcFl_New.Size = New System.Drawing.Size(125, 19)
        Me.cboTaxProcFl_New.Spin.Wrap = False
        Me.cboTaxProcFl_New.TabIndex = 4
        '
        'lblTaxProcFl_Title_New
        '
        Me.lblTaxProcFl_Title_New.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTaxProcFl_Title_New.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTaxProcFl_Title_New.ForeColor = System.Drawing.Color.Black
        Me.lblTaxProcFl_Title_New.Location = New System.Drawing.Point(0, 22)
        Me.lblTaxProcFl_Title_New.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTaxProcFl_Title_New.Name = "lblTaxProcFl_Title_New"
        Me.lblTaxProcFl_Title_New.Size = New System.Drawing.Size(80, 19)
        Me.lblTaxProcFl_Title_New.TabIndex = 3
        Me.lblTaxProcFl_Title_New.Text = "税処理区分"
        Me.lblTaxProcFl_Title_New.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTokskNm1_New
        '
        Me.lblTokskNm1_New.ForeColor = System.Drawing.Color.Black
        Me.lblTokskNm1_New.Location = New System.Drawing.Point(205, 1)
        Me.lblTokskNm1_New.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTokskNm1_New.Name = "lblTokskNm1_New"
        Me.lblTokskNm1_New.Size = New System.Drawing.Size(290, 19)
        Me.lblTokskNm1_New.TabIndex = 2
        Me.lblTokskNm1_New.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.lblTokskNm1_New.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblToksk_Title_New
        '
        Me.lblToksk_Title_New.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblToksk_Title_New.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblToksk_Title_New.ForeColor = System.Drawing.Color.Black
        Me.lblToksk_Title_New.Location = New System.Drawing.Point(0, 1)
        Me.lblToksk_Title_New.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblToksk_Title_New.Name = "lblToksk_Title_New"
        Me.lblToksk_Title_New.Size = New System.Drawing.Size(80, 19)
        Me.lblToksk_Title_New.TabIndex = 0
        Me.lblToksk_Title_New.Text = "得意先"
        Me.lblToksk_Title_New.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 36.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(205, 124)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(69, 48)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "↓"
        '
        'FRM_D01_004
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(514, 324)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.grpNew)
        Me.Controls.Add(Me.grpOld)
        Me.Controls.Add(Me.tlpFoot)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_D01_004"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "見積入力－伝票複写設定"
        Me.tlpFoot.ResumeLayout(False)
        Me.grpOld.ResumeLayout(False)
        Me.pnlOld.ResumeLayout(False)
        Me.grpNew.ResumeLayout(False)
        Me.pnlNew.ResumeLayout(False)
        CType(Me.txtTanCd_New, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDenYmd_New, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskCd_New, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTaxProcFl_New, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tlpFoot As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents grpOld As System.Windows.Forms.GroupBox
    Friend WithEvents pnlOld As System.Windows.Forms.Panel
    Friend WithEvents lblTokskNm1_Old As System.Windows.Forms.Label
    Friend WithEvents lblToksk_Title_Old As System.Windows.Forms.Label
    Friend WithEvents lblTaxProcFl_Title_Old As System.Windows.Forms.Label
    Friend WithEvents grpNew As System.Windows.Forms.GroupBox
    Friend WithEvents pnlNew As System.Windows.Forms.Panel
    Friend WithEvents cboTaxProcFl_New As Ctl_GcColorCombo
    Friend WithEvents lblTaxProcFl_Title_New As System.Windows.Forms.Label
    Friend WithEvents lblTokskNm1_New As System.Windows.Forms.Label
    Friend WithEvents lblToksk_Title_New As System.Windows.Forms.Label
    Friend WithEvents lblTokskCd_Old As System.Windows.Forms.Label
    Friend WithEvents lblTaxProcFl_Old As System.Windows.Forms.Label
    Friend WithEvents txtTokskCd_New As Ctl_GcColorText
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblTokskNm2_New As System.Windows.Forms.Label
    Friend WithEvents DropDownButton1 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents lblTanCd_Old As System.Windows.Forms.Label
    Friend WithEvents lblDenYmd_Old As System.Windows.Forms.Label
    Friend WithEvents lblTanto_Title_Old As System.Windows.Forms.Label
    Friend WithEvents lblDenYmd_Title_Old As System.Windows.Forms.Label
    Friend WithEvents lblTanRm_Old As System.Windows.Forms.Label
    Friend WithEvents txtDenYmd_New As Ctl_GcColorDate
    Friend WithEvents lblDenYmd_Title_New As System.Windows.Forms.Label
    Friend WithEvents txtTanCd_New As Ctl_GcColorText
    Friend WithEvents DropDownButton3 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents lblTanRm_New As System.Windows.Forms.Label
    Friend WithEvents lblTanto_Title_New As System.Windows.Forms.Label
End Class
