<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_D31_004
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_D31_004))
        Me.tlpFoot = New System.Windows.Forms.TableLayoutPanel()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.grpOld = New System.Windows.Forms.GroupBox()
        Me.pnlOld = New System.Windows.Forms.Panel()
        Me.lblGenkakeFl_Old = New System.Windows.Forms.Label()
        Me.lblTaxProcFl_Old = New System.Windows.Forms.Label()
        Me.lblSirskCd_Old = New System.Windows.Forms.Label()
        Me.lblGenkakeFl_Title_Old = New System.Windows.Forms.Label()
        Me.lblTaxProcFl_Title_Old = New System.Windows.Forms.Label()
        Me.lblSirskNm1_Old = New System.Windows.Forms.Label()
        Me.lblSirsk_Title_Old = New System.Windows.Forms.Label()
        Me.grpNew = New System.Windows.Forms.GroupBox()
        Me.pnlNew = New System.Windows.Forms.Panel()
        Me.lblSirskNm2_New = New System.Windows.Forms.Label()
        Me.txtSirskCd_New = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton1 = New GrapeCity.Win.Editors.DropDownButton()
        Me.cboGenkakeFl_New = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.lblGenkakeFl_Title_New = New System.Windows.Forms.Label()
        Me.cboTaxProcFl_New = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.lblTaxProcFl_Title_New = New System.Windows.Forms.Label()
        Me.lblSirskNm1_New = New System.Windows.Forms.Label()
        Me.lblSirsk_Title_New = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.tlpFoot.SuspendLayout()
        Me.grpOld.SuspendLayout()
        Me.pnlOld.SuspendLayout()
        Me.grpNew.SuspendLayout()
        Me.pnlNew.SuspendLayout()
        CType(Me.txtSirskCd_New, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboGenkakeFl_New, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.tlpFoot.Location = New System.Drawing.Point(0, 209)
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
        Me.grpOld.Size = New System.Drawing.Size(510, 67)
        Me.grpOld.TabIndex = 0
        Me.grpOld.TabStop = False
        Me.grpOld.Text = "元伝票"
        '
        'pnlOld
        '
        Me.pnlOld.Controls.Add(Me.lblGenkakeFl_Old)
        Me.pnlOld.Controls.Add(Me.lblTaxProcFl_Old)
        Me.pnlOld.Controls.Add(Me.lblSirskCd_Old)
        Me.pnlOld.Controls.Add(Me.lblGenkakeFl_Title_Old)
        Me.pnlOld.Controls.Add(Me.lblTaxProcFl_Title_Old)
        Me.pnlOld.Controls.Add(Me.lblSirskNm1_Old)
        Me.pnlOld.Controls.Add(Me.lblSirsk_Title_Old)
        Me.pnlOld.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlOld.Location = New System.Drawing.Point(3, 16)
        Me.pnlOld.Name = "pnlOld"
        Me.pnlOld.Size = New System.Drawing.Size(504, 48)
        Me.pnlOld.TabIndex = 0
        '
        'lblGenkakeFl_Old
        '
        Me.lblGenkakeFl_Old.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblGenkakeFl_Old.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblGenkakeFl_Old.ForeColor = System.Drawing.Color.Black
        Me.lblGenkakeFl_Old.Location = New System.Drawing.Point(290, 22)
        Me.lblGenkakeFl_Old.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblGenkakeFl_Old.Name = "lblGenkakeFl_Old"
        Me.lblGenkakeFl_Old.Size = New System.Drawing.Size(80, 19)
        Me.lblGenkakeFl_Old.TabIndex = 6
        Me.lblGenkakeFl_Old.Text = "ＫＫＫＫ"
        Me.lblGenkakeFl_Old.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblGenkakeFl_Old.Visible = False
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
        'lblSirskCd_Old
        '
        Me.lblSirskCd_Old.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblSirskCd_Old.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSirskCd_Old.ForeColor = System.Drawing.Color.Black
        Me.lblSirskCd_Old.Location = New System.Drawing.Point(80, 1)
        Me.lblSirskCd_Old.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSirskCd_Old.Name = "lblSirskCd_Old"
        Me.lblSirskCd_Old.Size = New System.Drawing.Size(125, 19)
        Me.lblSirskCd_Old.TabIndex = 1
        Me.lblSirskCd_Old.Text = "XXXXQXXXXQXXXX"
        Me.lblSirskCd_Old.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblGenkakeFl_Title_Old
        '
        Me.lblGenkakeFl_Title_Old.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblGenkakeFl_Title_Old.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblGenkakeFl_Title_Old.ForeColor = System.Drawing.Color.Black
        Me.lblGenkakeFl_Title_Old.Location = New System.Drawing.Point(220, 22)
        Me.lblGenkakeFl_Title_Old.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblGenkakeFl_Title_Old.Name = "lblGenkakeFl_Title_Old"
        Me.lblGenkakeFl_Title_Old.Size = New System.Drawing.Size(70, 19)
        Me.lblGenkakeFl_Title_Old.TabIndex = 5
        Me.lblGenkakeFl_Title_Old.Text = "現掛区分"
        Me.lblGenkakeFl_Title_Old.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblGenkakeFl_Title_Old.Visible = False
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
        'lblSirskNm1_Old
        '
        Me.lblSirskNm1_Old.ForeColor = System.Drawing.Color.Black
        Me.lblSirskNm1_Old.Location = New System.Drawing.Point(205, 1)
        Me.lblSirskNm1_Old.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSirskNm1_Old.Name = "lblSirskNm1_Old"
        Me.lblSirskNm1_Old.Size = New System.Drawing.Size(290, 19)
        Me.lblSirskNm1_Old.TabIndex = 2
        Me.lblSirskNm1_Old.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.lblSirskNm1_Old.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSirsk_Title_Old
        '
        Me.lblSirsk_Title_Old.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblSirsk_Title_Old.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSirsk_Title_Old.ForeColor = System.Drawing.Color.Black
        Me.lblSirsk_Title_Old.Location = New System.Drawing.Point(0, 1)
        Me.lblSirsk_Title_Old.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSirsk_Title_Old.Name = "lblSirsk_Title_Old"
        Me.lblSirsk_Title_Old.Size = New System.Drawing.Size(80, 19)
        Me.lblSirsk_Title_Old.TabIndex = 0
        Me.lblSirsk_Title_Old.Text = "仕入先"
        Me.lblSirsk_Title_Old.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpNew
        '
        Me.grpNew.Controls.Add(Me.pnlNew)
        Me.grpNew.ForeColor = System.Drawing.Color.Blue
        Me.grpNew.Location = New System.Drawing.Point(2, 128)
        Me.grpNew.Name = "grpNew"
        Me.grpNew.Size = New System.Drawing.Size(510, 67)
        Me.grpNew.TabIndex = 2
        Me.grpNew.TabStop = False
        Me.grpNew.Text = "新伝票"
        '
        'pnlNew
        '
        Me.pnlNew.Controls.Add(Me.lblSirskNm2_New)
        Me.pnlNew.Controls.Add(Me.txtSirskCd_New)
        Me.pnlNew.Controls.Add(Me.cboGenkakeFl_New)
        Me.pnlNew.Controls.Add(Me.lblGenkakeFl_Title_New)
        Me.pnlNew.Controls.Add(Me.cboTaxProcFl_New)
        Me.pnlNew.Controls.Add(Me.lblTaxProcFl_Title_New)
        Me.pnlNew.Controls.Add(Me.lblSirskNm1_New)
        Me.pnlNew.Controls.Add(Me.lblSirsk_Title_New)
        Me.pnlNew.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlNew.Location = New System.Drawing.Point(3, 16)
        Me.pnlNew.Name = "pnlNew"
        Me.pnlNew.Size = New System.Drawing.Size(504, 48)
        Me.pnlNew.TabIndex = 0
        '
        'lblSirskNm2_New
        '
        Me.lblSirskNm2_New.ForeColor = System.Drawing.Color.Black
        Me.lblSirskNm2_New.Location = New System.Drawing.Point(415, 22)
        Me.lblSirskNm2_New.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSirskNm2_New.Name = "lblSirskNm2_New"
        Me.lblSirskNm2_New.Size = New System.Drawing.Size(80, 19)
        Me.lblSirskNm2_New.TabIndex = 7
        Me.lblSirskNm2_New.Text = "ＫＫＫＫＱ"
        Me.lblSirskNm2_New.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblSirskNm2_New.Visible = False
        '
        'txtSirskCd_New
        '
        Me.txtSirskCd_New.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSirskCd_New.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtSirskCd_New.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSirskCd_New.BackColor = System.Drawing.Color.White
        Me.txtSirskCd_New.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSirskCd_New.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtSirskCd_New.DisabledForeColor = System.Drawing.Color.Black
        Me.txtSirskCd_New.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSirskCd_New.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtSirskCd_New.ForeColor = System.Drawing.Color.Black
        Me.txtSirskCd_New.Format = "Aa9"
        Me.txtSirskCd_New.HighlightText = True
        Me.txtSirskCd_New.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSirskCd_New.Location = New System.Drawing.Point(80, 1)
        Me.txtSirskCd_New.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtSirskCd_New.MaxLength = 14
        Me.txtSirskCd_New.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSirskCd_New.Name = "txtSirskCd_New"
        Me.txtSirskCd_New.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton1})
        Me.txtSirskCd_New.Size = New System.Drawing.Size(125, 19)
        Me.txtSirskCd_New.TabIndex = 1
        Me.txtSirskCd_New.Text = "XXXXQXXXXQXXXX"
        '
        'DropDownButton1
        '
        Me.DropDownButton1.Name = "DropDownButton1"
        '
        'cboGenkakeFl_New
        '
        Me.cboGenkakeFl_New.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboGenkakeFl_New.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboGenkakeFl_New.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboGenkakeFl_New.DisabledForeColor = System.Drawing.Color.Black
        Me.cboGenkakeFl_New.DropDown.AllowResize = False
        Me.cboGenkakeFl_New.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboGenkakeFl_New.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.cboGenkakeFl_New.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboGenkakeFl_New.ListDisabledItemStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboGenkakeFl_New.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboGenkakeFl_New.ListHeaderPane.Visible = False
        Me.cboGenkakeFl_New.Location = New System.Drawing.Point(290, 22)
        Me.cboGenkakeFl_New.Name = "cboGenkakeFl_New"
        Me.cboGenkakeFl_New.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboGenkakeFl_New.Size = New System.Drawing.Size(80, 19)
        Me.cboGenkakeFl_New.Spin.Wrap = False
        Me.cboGenkakeFl_New.TabIndex = 6
        Me.cboGenkakeFl_New.Visible = False
        '
        'lblGenkakeFl_Title_New
        '
        Me.lblGenkakeFl_Title_New.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblGenkakeFl_Title_New.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblGenkakeFl_Title_New.ForeColor = System.Drawing.Color.Black
        Me.lblGenkakeFl_Title_New.Location = New System.Drawing.Point(220, 22)
        Me.lblGenkakeFl_Title_New.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblGenkakeFl_Title_New.Name = "lblGenkakeFl_Title_New"
        Me.lblGenkakeFl_Title_New.Size = New System.Drawing.Size(70, 19)
        Me.lblGenkakeFl_Title_New.TabIndex = 5
        Me.lblGenkakeFl_Title_New.Text = "現掛区分"
        Me.lblGenkakeFl_Title_New.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblGenkakeFl_Title_New.Visible = False
        '
        'cboTaxProcFl_New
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
        'lblSirskNm1_New
        '
        Me.lblSirskNm1_New.ForeColor = System.Drawing.Color.Black
        Me.lblSirskNm1_New.Location = New System.Drawing.Point(205, 1)
        Me.lblSirskNm1_New.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSirskNm1_New.Name = "lblSirskNm1_New"
        Me.lblSirskNm1_New.Size = New System.Drawing.Size(290, 19)
        Me.lblSirskNm1_New.TabIndex = 2
        Me.lblSirskNm1_New.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.lblSirskNm1_New.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSirsk_Title_New
        '
        Me.lblSirsk_Title_New.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblSirsk_Title_New.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSirsk_Title_New.ForeColor = System.Drawing.Color.Black
        Me.lblSirsk_Title_New.Location = New System.Drawing.Point(0, 1)
        Me.lblSirsk_Title_New.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSirsk_Title_New.Name = "lblSirsk_Title_New"
        Me.lblSirsk_Title_New.Size = New System.Drawing.Size(80, 19)
        Me.lblSirsk_Title_New.TabIndex = 0
        Me.lblSirsk_Title_New.Text = "仕入先"
        Me.lblSirsk_Title_New.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 36.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(205, 82)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(69, 48)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "↓"
        '
        'GcShortcut1
        '
        '
        'FRM_D31_004
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(514, 243)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.grpNew)
        Me.Controls.Add(Me.grpOld)
        Me.Controls.Add(Me.tlpFoot)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_D31_004"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "仕入入力－伝票複写設定"
        Me.tlpFoot.ResumeLayout(False)
        Me.grpOld.ResumeLayout(False)
        Me.pnlOld.ResumeLayout(False)
        Me.grpNew.ResumeLayout(False)
        Me.pnlNew.ResumeLayout(False)
        CType(Me.txtSirskCd_New, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboGenkakeFl_New, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTaxProcFl_New, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tlpFoot As TableLayoutPanel
    Friend WithEvents btnOk As Button
    Friend WithEvents btnCancel As Button
    Friend WithEvents grpOld As GroupBox
    Friend WithEvents pnlOld As Panel
    Friend WithEvents lblSirskNm1_Old As Label
    Friend WithEvents lblSirsk_Title_Old As Label
    Friend WithEvents lblTaxProcFl_Title_Old As Label
    Friend WithEvents lblGenkakeFl_Title_Old As Label
    Friend WithEvents grpNew As GroupBox
    Friend WithEvents pnlNew As Panel
    Friend WithEvents cboGenkakeFl_New As Ctl_GcColorCombo
    Friend WithEvents lblGenkakeFl_Title_New As Label
    Friend WithEvents cboTaxProcFl_New As Ctl_GcColorCombo
    Friend WithEvents lblTaxProcFl_Title_New As Label
    Friend WithEvents lblSirskNm1_New As Label
    Friend WithEvents lblSirsk_Title_New As Label
    Friend WithEvents lblSirskCd_Old As Label
    Friend WithEvents lblTaxProcFl_Old As Label
    Friend WithEvents txtSirskCd_New As Ctl_GcColorText
    Friend WithEvents lblGenkakeFl_Old As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents lblSirskNm2_New As Label
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents DropDownButton1 As GrapeCity.Win.Editors.DropDownButton
End Class
