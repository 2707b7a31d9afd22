<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DetailForm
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DetailForm))
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOk = New System.Windows.Forms.Button
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.grpJoken2 = New System.Windows.Forms.GroupBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.chkPrintDenYmd = New MiteRio.Ctl_ColorCheck
        Me.chkPrintKin = New MiteRio.Ctl_ColorCheck
        Me.chkPrintAtesaki = New MiteRio.Ctl_ColorCheck
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.Ctl_ColorRadio1 = New MiteRio.Ctl_ColorRadio
        Me.Ctl_ColorRadio2 = New MiteRio.Ctl_ColorRadio
        Me.Ctl_ColorRadio3 = New MiteRio.Ctl_ColorRadio
        Me.pnlMark = New System.Windows.Forms.Panel
        Me.radoMarkOff = New MiteRio.Ctl_ColorRadio
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.Ctl_ColorRadio4 = New MiteRio.Ctl_ColorRadio
        Me.Ctl_ColorRadio5 = New MiteRio.Ctl_ColorRadio
        Me.Ctl_ColorRadio6 = New MiteRio.Ctl_ColorRadio
        Me.radMarkOn = New MiteRio.Ctl_ColorRadio
        Me.radMarkAll = New MiteRio.Ctl_ColorRadio
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtTantoCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblTantoNm = New System.Windows.Forms.Label
        Me.txtJyuNoTo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtTekiyo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtNonyuCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblNonyuSakiNm = New System.Windows.Forms.Label
        Me.txtHinCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblShohinNm = New System.Windows.Forms.Label
        Me.lblInputNm = New System.Windows.Forms.Label
        Me.txtTokskTno = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtJyuNoFr = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblTyuNo = New System.Windows.Forms.Label
        Me.lblNonyuSaki = New System.Windows.Forms.Label
        Me.txtBukaCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblBukaNm = New System.Windows.Forms.Label
        Me.lblNoUsed05 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.lblKenMei = New System.Windows.Forms.Label
        Me.lblTanto = New System.Windows.Forms.Label
        Me.lblBuka = New System.Windows.Forms.Label
        Me.txtKenmei = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtHinNm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblMark = New System.Windows.Forms.Label
        Me.lblTekiyo = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.lblNonyuNm = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.lblNoUsed06 = New System.Windows.Forms.Label
        Me.lblNoUsed07 = New System.Windows.Forms.Label
        Me.txtInpman = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblShohin = New System.Windows.Forms.Label
        Me.txtBikou = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblHinNm = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblNoUsed08 = New System.Windows.Forms.Label
        Me.txtTokskNm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblBiko = New System.Windows.Forms.Label
        Me.txtNonyuNm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label5 = New System.Windows.Forms.Label
        Me.lblInput = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.lblNoUsed04 = New System.Windows.Forms.Label
        Me.grpJoken4 = New System.Windows.Forms.GroupBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.cboPrinter_3ren = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label11 = New System.Windows.Forms.Label
        Me.cboPrinter_Seikyu = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label3 = New System.Windows.Forms.Label
        Me.cboPrinter_NouhinHikae = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.lblPrinterFormal = New System.Windows.Forms.Label
        Me.cboPrinter_Nouhin = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.grpJoken3 = New System.Windows.Forms.GroupBox
        Me.chkSokudenPreviewOn = New MiteRio.Ctl_ColorCheck
        Me.chkSortTokskCd = New MiteRio.Ctl_ColorCheck
        Me.grpJoken1 = New System.Windows.Forms.GroupBox
        Me.PanelKyoyu = New System.Windows.Forms.Panel
        Me.chkWrOn_Seikyu = New MiteRio.Ctl_ColorCheck
        Me.chkWrOn_NouhinHikae = New MiteRio.Ctl_ColorCheck
        Me.chkWrOn_Nouhin = New MiteRio.Ctl_ColorCheck
        Me.chkWrOn_3ren = New MiteRio.Ctl_ColorCheck
        Me.lblWebReport = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.chkInjiTaxInvoiceNo = New MiteRio.Ctl_ColorCheck
        Me.chkInjiKubunKisai = New MiteRio.Ctl_ColorCheck
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.radTankaDecInjiNasi = New MiteRio.Ctl_ColorRadio
        Me.radTankaDecInjiSpace = New MiteRio.Ctl_ColorRadio
        Me.radTankaDecInjiZero = New MiteRio.Ctl_ColorRadio
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.radJurDecInjiNasi = New MiteRio.Ctl_ColorRadio
        Me.radJurDecInjiSpace = New MiteRio.Ctl_ColorRadio
        Me.radJurDecInjiZero = New MiteRio.Ctl_ColorRadio
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.radSurDecInjiNasi = New MiteRio.Ctl_ColorRadio
        Me.radSurDecInjiSpace = New MiteRio.Ctl_ColorRadio
        Me.radSurDecInjiZero = New MiteRio.Ctl_ColorRadio
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.chkInjiHinNm2 = New MiteRio.Ctl_ColorCheck
        Me.chkInjiHinCd = New MiteRio.Ctl_ColorCheck
        Me.btnKyouyu = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.chkWrOn_NouhinHikae_Sd = New MiteRio.Ctl_ColorCheck
        Me.chkWrOn_Nouhin_Sd = New MiteRio.Ctl_ColorCheck
        Me.chkWrOn_Seikyu_Sd = New MiteRio.Ctl_ColorCheck
        Me.chkWrOn_3ren_Sd = New MiteRio.Ctl_ColorCheck
        Me.lblWebReport_Sd = New System.Windows.Forms.Label
        Me.grpJoken2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.pnlMark.SuspendLayout()
        Me.Panel6.SuspendLayout()
        CType(Me.txtTantoCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtJyuNoTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTekiyo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNonyuCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskTno, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtJyuNoFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBukaCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKenmei, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinNm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtInpman, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBikou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskNm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNonyuNm, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpJoken4.SuspendLayout()
        CType(Me.cboPrinter_3ren, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPrinter_Seikyu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPrinter_NouhinHikae, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPrinter_Nouhin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpJoken3.SuspendLayout()
        Me.grpJoken1.SuspendLayout()
        Me.PanelKyoyu.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel2.SuspendLayout()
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
        Me.grpJoken2.Controls.Add(Me.GroupBox1)
        Me.grpJoken2.Controls.Add(Me.Panel5)
        Me.grpJoken2.Controls.Add(Me.pnlMark)
        Me.grpJoken2.Controls.Add(Me.txtTantoCd)
        Me.grpJoken2.Controls.Add(Me.txtJyuNoTo)
        Me.grpJoken2.Controls.Add(Me.txtTekiyo)
        Me.grpJoken2.Controls.Add(Me.txtNonyuCd)
        Me.grpJoken2.Controls.Add(Me.txtHinCd)
        Me.grpJoken2.Controls.Add(Me.lblInputNm)
        Me.grpJoken2.Controls.Add(Me.txtTokskTno)
        Me.grpJoken2.Controls.Add(Me.txtJyuNoFr)
        Me.grpJoken2.Controls.Add(Me.lblTyuNo)
        Me.grpJoken2.Controls.Add(Me.lblNonyuSaki)
        Me.grpJoken2.Controls.Add(Me.txtBukaCd)
        Me.grpJoken2.Controls.Add(Me.lblNoUsed05)
        Me.grpJoken2.Controls.Add(Me.lblShohinNm)
        Me.grpJoken2.Controls.Add(Me.Label4)
        Me.grpJoken2.Controls.Add(Me.lblKenMei)
        Me.grpJoken2.Controls.Add(Me.lblTanto)
        Me.grpJoken2.Controls.Add(Me.lblBuka)
        Me.grpJoken2.Controls.Add(Me.lblTantoNm)
        Me.grpJoken2.Controls.Add(Me.txtKenmei)
        Me.grpJoken2.Controls.Add(Me.txtHinNm)
        Me.grpJoken2.Controls.Add(Me.lblMark)
        Me.grpJoken2.Controls.Add(Me.lblTekiyo)
        Me.grpJoken2.Controls.Add(Me.Label6)
        Me.grpJoken2.Controls.Add(Me.lblNonyuNm)
        Me.grpJoken2.Controls.Add(Me.Label9)
        Me.grpJoken2.Controls.Add(Me.lblNoUsed06)
        Me.grpJoken2.Controls.Add(Me.lblNoUsed07)
        Me.grpJoken2.Controls.Add(Me.lblNonyuSakiNm)
        Me.grpJoken2.Controls.Add(Me.txtInpman)
        Me.grpJoken2.Controls.Add(Me.lblShohin)
        Me.grpJoken2.Controls.Add(Me.lblBukaNm)
        Me.grpJoken2.Controls.Add(Me.txtBikou)
        Me.grpJoken2.Controls.Add(Me.lblHinNm)
        Me.grpJoken2.Controls.Add(Me.Label1)
        Me.grpJoken2.Controls.Add(Me.lblNoUsed08)
        Me.grpJoken2.Controls.Add(Me.txtTokskNm)
        Me.grpJoken2.Controls.Add(Me.lblBiko)
        Me.grpJoken2.Controls.Add(Me.txtNonyuNm)
        Me.grpJoken2.Controls.Add(Me.Label5)
        Me.grpJoken2.Controls.Add(Me.lblInput)
        Me.grpJoken2.Controls.Add(Me.Label21)
        Me.grpJoken2.Controls.Add(Me.lblNoUsed04)
        Me.grpJoken2.Location = New System.Drawing.Point(7, 188)
        Me.grpJoken2.Name = "grpJoken2"
        Me.grpJoken2.Size = New System.Drawing.Size(725, 217)
        Me.grpJoken2.TabIndex = 2
        Me.grpJoken2.TabStop = False
        Me.grpJoken2.Text = "都度指定"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkPrintDenYmd)
        Me.GroupBox1.Controls.Add(Me.chkPrintKin)
        Me.GroupBox1.Controls.Add(Me.chkPrintAtesaki)
        Me.GroupBox1.Location = New System.Drawing.Point(11, 171)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(705, 40)
        Me.GroupBox1.TabIndex = 16
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "印字有無"
        '
        'chkPrintDenYmd
        '
        Me.chkPrintDenYmd.AutoSize = True
        Me.chkPrintDenYmd.Location = New System.Drawing.Point(220, 16)
        Me.chkPrintDenYmd.Name = "chkPrintDenYmd"
        Me.chkPrintDenYmd.Size = New System.Drawing.Size(138, 17)
        Me.chkPrintDenYmd.TabIndex = 1
        Me.chkPrintDenYmd.Text = "売上日を印字する"
        Me.chkPrintDenYmd.UseVisualStyleBackColor = True
        '
        'chkPrintKin
        '
        Me.chkPrintKin.AutoSize = True
        Me.chkPrintKin.Location = New System.Drawing.Point(372, 16)
        Me.chkPrintKin.Name = "chkPrintKin"
        Me.chkPrintKin.Size = New System.Drawing.Size(124, 17)
        Me.chkPrintKin.TabIndex = 2
        Me.chkPrintKin.Text = "金額を印字する"
        Me.chkPrintKin.UseVisualStyleBackColor = True
        '
        'chkPrintAtesaki
        '
        Me.chkPrintAtesaki.AutoSize = True
        Me.chkPrintAtesaki.Location = New System.Drawing.Point(18, 16)
        Me.chkPrintAtesaki.Name = "chkPrintAtesaki"
        Me.chkPrintAtesaki.Size = New System.Drawing.Size(180, 17)
        Me.chkPrintAtesaki.TabIndex = 0
        Me.chkPrintAtesaki.Text = "宛先を納入先で印字する"
        Me.chkPrintAtesaki.UseVisualStyleBackColor = True
        '
        'Panel5
        '
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.Ctl_ColorRadio1)
        Me.Panel5.Controls.Add(Me.Ctl_ColorRadio2)
        Me.Panel5.Controls.Add(Me.Ctl_ColorRadio3)
        Me.Panel5.Location = New System.Drawing.Point(501, 126)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(189, 19)
        Me.Panel5.TabIndex = 13
        '
        'Ctl_ColorRadio1
        '
        Me.Ctl_ColorRadio1.Location = New System.Drawing.Point(116, 0)
        Me.Ctl_ColorRadio1.Name = "Ctl_ColorRadio1"
        Me.Ctl_ColorRadio1.Size = New System.Drawing.Size(46, 17)
        Me.Ctl_ColorRadio1.TabIndex = 20
        Me.Ctl_ColorRadio1.Text = "OFF"
        Me.Ctl_ColorRadio1.UseVisualStyleBackColor = True
        '
        'Ctl_ColorRadio2
        '
        Me.Ctl_ColorRadio2.Location = New System.Drawing.Point(63, 0)
        Me.Ctl_ColorRadio2.Name = "Ctl_ColorRadio2"
        Me.Ctl_ColorRadio2.Size = New System.Drawing.Size(39, 17)
        Me.Ctl_ColorRadio2.TabIndex = 19
        Me.Ctl_ColorRadio2.Text = "ON"
        Me.Ctl_ColorRadio2.UseVisualStyleBackColor = True
        '
        'Ctl_ColorRadio3
        '
        Me.Ctl_ColorRadio3.Checked = True
        Me.Ctl_ColorRadio3.Location = New System.Drawing.Point(3, 0)
        Me.Ctl_ColorRadio3.Name = "Ctl_ColorRadio3"
        Me.Ctl_ColorRadio3.Size = New System.Drawing.Size(53, 17)
        Me.Ctl_ColorRadio3.TabIndex = 18
        Me.Ctl_ColorRadio3.TabStop = True
        Me.Ctl_ColorRadio3.Text = "全て"
        Me.Ctl_ColorRadio3.UseVisualStyleBackColor = True
        '
        'pnlMark
        '
        Me.pnlMark.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlMark.Controls.Add(Me.radoMarkOff)
        Me.pnlMark.Controls.Add(Me.Panel6)
        Me.pnlMark.Controls.Add(Me.radMarkOn)
        Me.pnlMark.Controls.Add(Me.radMarkAll)
        Me.pnlMark.Controls.Add(Me.Label10)
        Me.pnlMark.Location = New System.Drawing.Point(501, 126)
        Me.pnlMark.Name = "pnlMark"
        Me.pnlMark.Size = New System.Drawing.Size(171, 19)
        Me.pnlMark.TabIndex = 14
        '
        'radoMarkOff
        '
        Me.radoMarkOff.Location = New System.Drawing.Point(116, 0)
        Me.radoMarkOff.Name = "radoMarkOff"
        Me.radoMarkOff.Size = New System.Drawing.Size(46, 17)
        Me.radoMarkOff.TabIndex = 20
        Me.radoMarkOff.Text = "OFF"
        Me.radoMarkOff.UseVisualStyleBackColor = True
        '
        'Panel6
        '
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel6.Controls.Add(Me.Ctl_ColorRadio4)
        Me.Panel6.Controls.Add(Me.Ctl_ColorRadio5)
        Me.Panel6.Controls.Add(Me.Ctl_ColorRadio6)
        Me.Panel6.Location = New System.Drawing.Point(-1, -1)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(171, 19)
        Me.Panel6.TabIndex = 14
        '
        'Ctl_ColorRadio4
        '
        Me.Ctl_ColorRadio4.Location = New System.Drawing.Point(116, 0)
        Me.Ctl_ColorRadio4.Name = "Ctl_ColorRadio4"
        Me.Ctl_ColorRadio4.Size = New System.Drawing.Size(46, 17)
        Me.Ctl_ColorRadio4.TabIndex = 20
        Me.Ctl_ColorRadio4.Text = "OFF"
        Me.Ctl_ColorRadio4.UseVisualStyleBackColor = True
        '
        'Ctl_ColorRadio5
        '
        Me.Ctl_ColorRadio5.Location = New System.Drawing.Point(63, 0)
        Me.Ctl_ColorRadio5.Name = "Ctl_ColorRadio5"
        Me.Ctl_ColorRadio5.Size = New System.Drawing.Size(39, 17)
        Me.Ctl_ColorRadio5.TabIndex = 19
        Me.Ctl_ColorRadio5.Text = "ON"
        Me.Ctl_ColorRadio5.UseVisualStyleBackColor = True
        '
        'Ctl_ColorRadio6
        '
        Me.Ctl_ColorRadio6.Checked = True
        Me.Ctl_ColorRadio6.Location = New System.Drawing.Point(3, 0)
        Me.Ctl_ColorRadio6.Name = "Ctl_ColorRadio6"
        Me.Ctl_ColorRadio6.Size = New System.Drawing.Size(53, 17)
        Me.Ctl_ColorRadio6.TabIndex = 18
        Me.Ctl_ColorRadio6.TabStop = True
        Me.Ctl_ColorRadio6.Text = "全て"
        Me.Ctl_ColorRadio6.UseVisualStyleBackColor = True
        '
        'radMarkOn
        '
        Me.radMarkOn.Location = New System.Drawing.Point(63, 0)
        Me.radMarkOn.Name = "radMarkOn"
        Me.radMarkOn.Size = New System.Drawing.Size(39, 17)
        Me.radMarkOn.TabIndex = 19
        Me.radMarkOn.Text = "ON"
        Me.radMarkOn.UseVisualStyleBackColor = True
        '
        'radMarkAll
        '
        Me.radMarkAll.Checked = True
        Me.radMarkAll.Location = New System.Drawing.Point(3, 0)
        Me.radMarkAll.Name = "radMarkAll"
        Me.radMarkAll.Size = New System.Drawing.Size(53, 17)
        Me.radMarkAll.TabIndex = 18
        Me.radMarkAll.TabStop = True
        Me.radMarkAll.Text = "全て"
        Me.radMarkAll.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(129, 1)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(49, 13)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "を含む"
        '
        'txtTantoCd
        '
        Me.txtTantoCd.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtTantoCd.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtTantoCd.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtTantoCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTantoCd.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtTantoCd.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtTantoCd.Format = "Aa9#"
        Me.txtTantoCd.HighlightText = True
        Me.txtTantoCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTantoCd.Location = New System.Drawing.Point(501, 60)
        Me.txtTantoCd.MaxLength = 4
        Me.txtTantoCd.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtTantoCd.Name = "txtTantoCd"
        Me.txtTantoCd.orgInvalidCdClear = False
        Me.txtTantoCd.orgLabelNm1 = Nothing
        Me.txtTantoCd.orgLabelNm2 = Nothing
        Me.txtTantoCd.orgLabelRm = Me.lblTantoNm
        Me.txtTantoCd.orgNeedKeyDownSansyo = True
        Me.txtTantoCd.orgNeedValidCheck = True
        Me.txtTantoCd.orgNeedZaikoYou = False
        Me.txtTantoCd.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoOn
        Me.txtTantoCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Tanto
        Me.txtTantoCd.Size = New System.Drawing.Size(56, 19)
        Me.txtTantoCd.TabIndex = 7
        Me.txtTantoCd.Text = "XXXQ"
        '
        'lblTantoNm
        '
        Me.lblTantoNm.Location = New System.Drawing.Point(561, 60)
        Me.lblTantoNm.Name = "lblTantoNm"
        Me.lblTantoNm.Size = New System.Drawing.Size(77, 19)
        Me.lblTantoNm.TabIndex = 0
        Me.lblTantoNm.Text = "ＫＫＫＫＱ"
        Me.lblTantoNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtJyuNoTo
        '
        Me.txtJyuNoTo.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtJyuNoTo.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtJyuNoTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtJyuNoTo.DropDown.AllowDrop = False
        Me.txtJyuNoTo.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtJyuNoTo.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtJyuNoTo.HighlightText = True
        Me.txtJyuNoTo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtJyuNoTo.Location = New System.Drawing.Point(223, 16)
        Me.txtJyuNoTo.MaxLength = 9
        Me.txtJyuNoTo.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtJyuNoTo.Name = "txtJyuNoTo"
        Me.txtJyuNoTo.Size = New System.Drawing.Size(77, 19)
        Me.txtJyuNoTo.TabIndex = 1
        Me.txtJyuNoTo.Text = "XXXXXXXXQ"
        '
        'txtTekiyo
        '
        Me.txtTekiyo.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtTekiyo.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtTekiyo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTekiyo.DropDown.AllowDrop = False
        Me.txtTekiyo.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtTekiyo.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtTekiyo.HighlightText = True
        Me.txtTekiyo.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtTekiyo.Location = New System.Drawing.Point(101, 82)
        Me.txtTekiyo.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtTekiyo.Name = "txtTekiyo"
        Me.txtTekiyo.Size = New System.Drawing.Size(127, 19)
        Me.txtTekiyo.TabIndex = 8
        Me.txtTekiyo.Text = "ＫＫＫＫＫＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtNonyuCd
        '
        Me.txtNonyuCd.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtNonyuCd.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtNonyuCd.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtNonyuCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtNonyuCd.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtNonyuCd.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtNonyuCd.Format = "Aa9#"
        Me.txtNonyuCd.HighlightText = True
        Me.txtNonyuCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtNonyuCd.Location = New System.Drawing.Point(101, 38)
        Me.txtNonyuCd.MaxLength = 14
        Me.txtNonyuCd.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtNonyuCd.Name = "txtNonyuCd"
        Me.txtNonyuCd.orgInvalidCdClear = False
        Me.txtNonyuCd.orgLabelNm1 = Nothing
        Me.txtNonyuCd.orgLabelNm2 = Nothing
        Me.txtNonyuCd.orgLabelRm = Me.lblNonyuSakiNm
        Me.txtNonyuCd.orgNeedKeyDownSansyo = True
        Me.txtNonyuCd.orgNeedValidCheck = True
        Me.txtNonyuCd.orgNeedZaikoYou = False
        Me.txtNonyuCd.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoOn
        Me.txtNonyuCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Nounyu
        Me.txtNonyuCd.Size = New System.Drawing.Size(127, 19)
        Me.txtNonyuCd.TabIndex = 3
        Me.txtNonyuCd.Text = "XXXXXXXXXXXXXQ"
        '
        'lblNonyuSakiNm
        '
        Me.lblNonyuSakiNm.Location = New System.Drawing.Point(231, 38)
        Me.lblNonyuSakiNm.Name = "lblNonyuSakiNm"
        Me.lblNonyuSakiNm.Size = New System.Drawing.Size(147, 19)
        Me.lblNonyuSakiNm.TabIndex = 0
        Me.lblNonyuSakiNm.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.lblNonyuSakiNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtHinCd
        '
        Me.txtHinCd.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtHinCd.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtHinCd.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtHinCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinCd.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtHinCd.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtHinCd.Format = "Aa9#"
        Me.txtHinCd.HighlightText = True
        Me.txtHinCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinCd.Location = New System.Drawing.Point(101, 104)
        Me.txtHinCd.MaxLength = 14
        Me.txtHinCd.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtHinCd.Name = "txtHinCd"
        Me.txtHinCd.orgInvalidCdClear = False
        Me.txtHinCd.orgLabelNm1 = Nothing
        Me.txtHinCd.orgLabelNm2 = Nothing
        Me.txtHinCd.orgLabelRm = Me.lblShohinNm
        Me.txtHinCd.orgNeedKeyDownSansyo = True
        Me.txtHinCd.orgNeedValidCheck = True
        Me.txtHinCd.orgNeedZaikoYou = False
        Me.txtHinCd.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoOn
        Me.txtHinCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Hin
        Me.txtHinCd.Size = New System.Drawing.Size(127, 19)
        Me.txtHinCd.TabIndex = 10
        Me.txtHinCd.Text = "XXXXXXXXXXXXXQ"
        '
        'lblShohinNm
        '
        Me.lblShohinNm.Location = New System.Drawing.Point(231, 104)
        Me.lblShohinNm.Name = "lblShohinNm"
        Me.lblShohinNm.Size = New System.Drawing.Size(147, 19)
        Me.lblShohinNm.TabIndex = 0
        Me.lblShohinNm.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.lblShohinNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblInputNm
        '
        Me.lblInputNm.Location = New System.Drawing.Point(556, 150)
        Me.lblInputNm.Name = "lblInputNm"
        Me.lblInputNm.Size = New System.Drawing.Size(77, 19)
        Me.lblInputNm.TabIndex = 0
        Me.lblInputNm.Text = "ＫＫＫＫＱ"
        Me.lblInputNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTokskTno
        '
        Me.txtTokskTno.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtTokskTno.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtTokskTno.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtTokskTno.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokskTno.DropDown.AllowDrop = False
        Me.txtTokskTno.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtTokskTno.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtTokskTno.HighlightText = True
        Me.txtTokskTno.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokskTno.Location = New System.Drawing.Point(501, 82)
        Me.txtTokskTno.MaxLength = 20
        Me.txtTokskTno.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtTokskTno.Name = "txtTokskTno"
        Me.txtTokskTno.Size = New System.Drawing.Size(127, 19)
        Me.txtTokskTno.TabIndex = 9
        Me.txtTokskTno.Text = "XXXXXXXXXQXXXXXXXXXQ"
        '
        'txtJyuNoFr
        '
        Me.txtJyuNoFr.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtJyuNoFr.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtJyuNoFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtJyuNoFr.DropDown.AllowDrop = False
        Me.txtJyuNoFr.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtJyuNoFr.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtJyuNoFr.HighlightText = True
        Me.txtJyuNoFr.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtJyuNoFr.Location = New System.Drawing.Point(101, 16)
        Me.txtJyuNoFr.MaxLength = 9
        Me.txtJyuNoFr.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtJyuNoFr.Name = "txtJyuNoFr"
        Me.txtJyuNoFr.Size = New System.Drawing.Size(77, 19)
        Me.txtJyuNoFr.TabIndex = 0
        Me.txtJyuNoFr.Text = "XXXXXXXXQ"
        '
        'lblTyuNo
        '
        Me.lblTyuNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTyuNo.ForeColor = System.Drawing.Color.Black
        Me.lblTyuNo.Location = New System.Drawing.Point(412, 82)
        Me.lblTyuNo.Name = "lblTyuNo"
        Me.lblTyuNo.Size = New System.Drawing.Size(88, 19)
        Me.lblTyuNo.TabIndex = 0
        Me.lblTyuNo.Text = "先方注文No"
        Me.lblTyuNo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNonyuSaki
        '
        Me.lblNonyuSaki.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblNonyuSaki.ForeColor = System.Drawing.Color.Black
        Me.lblNonyuSaki.Location = New System.Drawing.Point(13, 38)
        Me.lblNonyuSaki.Name = "lblNonyuSaki"
        Me.lblNonyuSaki.Size = New System.Drawing.Size(88, 19)
        Me.lblNonyuSaki.TabIndex = 0
        Me.lblNonyuSaki.Text = "納入先"
        Me.lblNonyuSaki.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtBukaCd
        '
        Me.txtBukaCd.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtBukaCd.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtBukaCd.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtBukaCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtBukaCd.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtBukaCd.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtBukaCd.Format = "Aa9#"
        Me.txtBukaCd.HighlightText = True
        Me.txtBukaCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtBukaCd.Location = New System.Drawing.Point(101, 60)
        Me.txtBukaCd.MaxLength = 4
        Me.txtBukaCd.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtBukaCd.Name = "txtBukaCd"
        Me.txtBukaCd.orgInvalidCdClear = False
        Me.txtBukaCd.orgLabelNm1 = Nothing
        Me.txtBukaCd.orgLabelNm2 = Nothing
        Me.txtBukaCd.orgLabelRm = Me.lblBukaNm
        Me.txtBukaCd.orgNeedKeyDownSansyo = True
        Me.txtBukaCd.orgNeedValidCheck = True
        Me.txtBukaCd.orgNeedZaikoYou = False
        Me.txtBukaCd.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoOn
        Me.txtBukaCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Buka
        Me.txtBukaCd.Size = New System.Drawing.Size(56, 19)
        Me.txtBukaCd.TabIndex = 6
        Me.txtBukaCd.Text = "XXXQ"
        '
        'lblBukaNm
        '
        Me.lblBukaNm.Location = New System.Drawing.Point(158, 60)
        Me.lblBukaNm.Name = "lblBukaNm"
        Me.lblBukaNm.Size = New System.Drawing.Size(77, 19)
        Me.lblBukaNm.TabIndex = 0
        Me.lblBukaNm.Text = "ＫＫＫＫＱ"
        Me.lblBukaNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNoUsed05
        '
        Me.lblNoUsed05.AutoSize = True
        Me.lblNoUsed05.Location = New System.Drawing.Point(231, 86)
        Me.lblNoUsed05.Name = "lblNoUsed05"
        Me.lblNoUsed05.Size = New System.Drawing.Size(49, 13)
        Me.lblNoUsed05.TabIndex = 0
        Me.lblNoUsed05.Text = "を含む"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(199, 19)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(21, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "～"
        '
        'lblKenMei
        '
        Me.lblKenMei.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblKenMei.ForeColor = System.Drawing.Color.Black
        Me.lblKenMei.Location = New System.Drawing.Point(412, 104)
        Me.lblKenMei.Name = "lblKenMei"
        Me.lblKenMei.Size = New System.Drawing.Size(88, 19)
        Me.lblKenMei.TabIndex = 0
        Me.lblKenMei.Text = "件名"
        Me.lblKenMei.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTanto
        '
        Me.lblTanto.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTanto.ForeColor = System.Drawing.Color.Black
        Me.lblTanto.Location = New System.Drawing.Point(412, 60)
        Me.lblTanto.Name = "lblTanto"
        Me.lblTanto.Size = New System.Drawing.Size(88, 19)
        Me.lblTanto.TabIndex = 0
        Me.lblTanto.Text = "担当者"
        Me.lblTanto.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblBuka
        '
        Me.lblBuka.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblBuka.ForeColor = System.Drawing.Color.Black
        Me.lblBuka.Location = New System.Drawing.Point(13, 60)
        Me.lblBuka.Name = "lblBuka"
        Me.lblBuka.Size = New System.Drawing.Size(88, 19)
        Me.lblBuka.TabIndex = 0
        Me.lblBuka.Text = "部課"
        Me.lblBuka.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtKenmei
        '
        Me.txtKenmei.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtKenmei.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtKenmei.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKenmei.DropDown.AllowDrop = False
        Me.txtKenmei.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtKenmei.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtKenmei.HighlightText = True
        Me.txtKenmei.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtKenmei.Location = New System.Drawing.Point(501, 104)
        Me.txtKenmei.MaxLength = 30
        Me.txtKenmei.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtKenmei.Name = "txtKenmei"
        Me.txtKenmei.Size = New System.Drawing.Size(127, 19)
        Me.txtKenmei.TabIndex = 11
        Me.txtKenmei.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtHinNm
        '
        Me.txtHinNm.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtHinNm.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtHinNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinNm.DropDown.AllowDrop = False
        Me.txtHinNm.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtHinNm.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtHinNm.HighlightText = True
        Me.txtHinNm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtHinNm.Location = New System.Drawing.Point(101, 126)
        Me.txtHinNm.MaxLength = 30
        Me.txtHinNm.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtHinNm.Name = "txtHinNm"
        Me.txtHinNm.Size = New System.Drawing.Size(127, 19)
        Me.txtHinNm.TabIndex = 12
        Me.txtHinNm.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'lblMark
        '
        Me.lblMark.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblMark.ForeColor = System.Drawing.Color.Black
        Me.lblMark.Location = New System.Drawing.Point(412, 126)
        Me.lblMark.Name = "lblMark"
        Me.lblMark.Size = New System.Drawing.Size(88, 19)
        Me.lblMark.TabIndex = 0
        Me.lblMark.Text = "マーク"
        Me.lblMark.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTekiyo
        '
        Me.lblTekiyo.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTekiyo.ForeColor = System.Drawing.Color.Black
        Me.lblTekiyo.Location = New System.Drawing.Point(13, 82)
        Me.lblTekiyo.Name = "lblTekiyo"
        Me.lblTekiyo.Size = New System.Drawing.Size(88, 19)
        Me.lblTekiyo.TabIndex = 0
        Me.lblTekiyo.Text = "摘要文"
        Me.lblTekiyo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(412, 16)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(88, 19)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "得意先名"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNonyuNm
        '
        Me.lblNonyuNm.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblNonyuNm.ForeColor = System.Drawing.Color.Black
        Me.lblNonyuNm.Location = New System.Drawing.Point(412, 38)
        Me.lblNonyuNm.Name = "lblNonyuNm"
        Me.lblNonyuNm.Size = New System.Drawing.Size(88, 19)
        Me.lblNonyuNm.TabIndex = 0
        Me.lblNonyuNm.Text = "納入先名"
        Me.lblNonyuNm.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(631, 106)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(49, 13)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "を含む"
        '
        'lblNoUsed06
        '
        Me.lblNoUsed06.AutoSize = True
        Me.lblNoUsed06.Location = New System.Drawing.Point(231, 129)
        Me.lblNoUsed06.Name = "lblNoUsed06"
        Me.lblNoUsed06.Size = New System.Drawing.Size(49, 13)
        Me.lblNoUsed06.TabIndex = 0
        Me.lblNoUsed06.Text = "を含む"
        '
        'lblNoUsed07
        '
        Me.lblNoUsed07.AutoSize = True
        Me.lblNoUsed07.Location = New System.Drawing.Point(631, 106)
        Me.lblNoUsed07.Name = "lblNoUsed07"
        Me.lblNoUsed07.Size = New System.Drawing.Size(49, 13)
        Me.lblNoUsed07.TabIndex = 0
        Me.lblNoUsed07.Text = "を含む"
        '
        'txtInpman
        '
        Me.txtInpman.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtInpman.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtInpman.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtInpman.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtInpman.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtInpman.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtInpman.Format = "Aa9#"
        Me.txtInpman.HighlightText = True
        Me.txtInpman.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtInpman.Location = New System.Drawing.Point(501, 149)
        Me.txtInpman.MaxLength = 4
        Me.txtInpman.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtInpman.Name = "txtInpman"
        Me.txtInpman.orgInvalidCdClear = False
        Me.txtInpman.orgLabelNm1 = Nothing
        Me.txtInpman.orgLabelNm2 = Nothing
        Me.txtInpman.orgLabelRm = Me.lblInputNm
        Me.txtInpman.orgNeedKeyDownSansyo = True
        Me.txtInpman.orgNeedValidCheck = True
        Me.txtInpman.orgNeedZaikoYou = False
        Me.txtInpman.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoOn
        Me.txtInpman.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Tanto
        Me.txtInpman.Size = New System.Drawing.Size(56, 19)
        Me.txtInpman.TabIndex = 15
        Me.txtInpman.Text = "XXXQ"
        '
        'lblShohin
        '
        Me.lblShohin.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblShohin.ForeColor = System.Drawing.Color.Black
        Me.lblShohin.Location = New System.Drawing.Point(13, 104)
        Me.lblShohin.Name = "lblShohin"
        Me.lblShohin.Size = New System.Drawing.Size(88, 19)
        Me.lblShohin.TabIndex = 0
        Me.lblShohin.Text = "商品"
        Me.lblShohin.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtBikou
        '
        Me.txtBikou.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtBikou.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtBikou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtBikou.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtBikou.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtBikou.HighlightText = True
        Me.txtBikou.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtBikou.Location = New System.Drawing.Point(101, 148)
        Me.txtBikou.MaxLength = 20
        Me.txtBikou.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtBikou.Name = "txtBikou"
        Me.txtBikou.Size = New System.Drawing.Size(127, 19)
        Me.txtBikou.TabIndex = 14
        Me.txtBikou.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        '
        'lblHinNm
        '
        Me.lblHinNm.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHinNm.ForeColor = System.Drawing.Color.Black
        Me.lblHinNm.Location = New System.Drawing.Point(13, 126)
        Me.lblHinNm.Name = "lblHinNm"
        Me.lblHinNm.Size = New System.Drawing.Size(88, 19)
        Me.lblHinNm.TabIndex = 0
        Me.lblHinNm.Text = "商品名"
        Me.lblHinNm.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(13, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 19)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "受注No"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNoUsed08
        '
        Me.lblNoUsed08.AutoSize = True
        Me.lblNoUsed08.Location = New System.Drawing.Point(231, 152)
        Me.lblNoUsed08.Name = "lblNoUsed08"
        Me.lblNoUsed08.Size = New System.Drawing.Size(49, 13)
        Me.lblNoUsed08.TabIndex = 0
        Me.lblNoUsed08.Text = "を含む"
        '
        'txtTokskNm
        '
        Me.txtTokskNm.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtTokskNm.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtTokskNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokskNm.DropDown.AllowDrop = False
        Me.txtTokskNm.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtTokskNm.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtTokskNm.HighlightText = True
        Me.txtTokskNm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtTokskNm.Location = New System.Drawing.Point(501, 16)
        Me.txtTokskNm.MaxLength = 30
        Me.txtTokskNm.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtTokskNm.Name = "txtTokskNm"
        Me.txtTokskNm.Size = New System.Drawing.Size(127, 19)
        Me.txtTokskNm.TabIndex = 2
        Me.txtTokskNm.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'lblBiko
        '
        Me.lblBiko.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblBiko.ForeColor = System.Drawing.Color.Black
        Me.lblBiko.Location = New System.Drawing.Point(13, 148)
        Me.lblBiko.Name = "lblBiko"
        Me.lblBiko.Size = New System.Drawing.Size(88, 19)
        Me.lblBiko.TabIndex = 0
        Me.lblBiko.Text = "備考"
        Me.lblBiko.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtNonyuNm
        '
        Me.txtNonyuNm.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtNonyuNm.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtNonyuNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtNonyuNm.DropDown.AllowDrop = False
        Me.txtNonyuNm.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtNonyuNm.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtNonyuNm.HighlightText = True
        Me.txtNonyuNm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtNonyuNm.Location = New System.Drawing.Point(501, 38)
        Me.txtNonyuNm.MaxLength = 30
        Me.txtNonyuNm.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtNonyuNm.Name = "txtNonyuNm"
        Me.txtNonyuNm.Size = New System.Drawing.Size(127, 19)
        Me.txtNonyuNm.TabIndex = 4
        Me.txtNonyuNm.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(631, 19)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(49, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "を含む"
        '
        'lblInput
        '
        Me.lblInput.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblInput.ForeColor = System.Drawing.Color.Black
        Me.lblInput.Location = New System.Drawing.Point(412, 149)
        Me.lblInput.Name = "lblInput"
        Me.lblInput.Size = New System.Drawing.Size(88, 19)
        Me.lblInput.TabIndex = 0
        Me.lblInput.Text = "入力者"
        Me.lblInput.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(631, 85)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(49, 13)
        Me.Label21.TabIndex = 0
        Me.Label21.Text = "を含む"
        '
        'lblNoUsed04
        '
        Me.lblNoUsed04.AutoSize = True
        Me.lblNoUsed04.Location = New System.Drawing.Point(631, 41)
        Me.lblNoUsed04.Name = "lblNoUsed04"
        Me.lblNoUsed04.Size = New System.Drawing.Size(49, 13)
        Me.lblNoUsed04.TabIndex = 0
        Me.lblNoUsed04.Text = "を含む"
        '
        'grpJoken4
        '
        Me.grpJoken4.Controls.Add(Me.Label7)
        Me.grpJoken4.Controls.Add(Me.cboPrinter_3ren)
        Me.grpJoken4.Controls.Add(Me.Label11)
        Me.grpJoken4.Controls.Add(Me.cboPrinter_Seikyu)
        Me.grpJoken4.Controls.Add(Me.Label3)
        Me.grpJoken4.Controls.Add(Me.cboPrinter_NouhinHikae)
        Me.grpJoken4.Controls.Add(Me.lblPrinterFormal)
        Me.grpJoken4.Controls.Add(Me.cboPrinter_Nouhin)
        Me.grpJoken4.Location = New System.Drawing.Point(7, 455)
        Me.grpJoken4.Name = "grpJoken4"
        Me.grpJoken4.Size = New System.Drawing.Size(725, 109)
        Me.grpJoken4.TabIndex = 4
        Me.grpJoken4.TabStop = False
        Me.grpJoken4.Text = "印刷設定"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label7.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(13, 82)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(123, 19)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "３連形式"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboPrinter_3ren
        '
        Me.cboPrinter_3ren.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.cboPrinter_3ren.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboPrinter_3ren.DropDown.AllowResize = False
        Me.cboPrinter_3ren.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPrinter_3ren.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.cboPrinter_3ren.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboPrinter_3ren.ListHeaderPane.Visible = False
        Me.cboPrinter_3ren.Location = New System.Drawing.Point(136, 82)
        Me.cboPrinter_3ren.Name = "cboPrinter_3ren"
        Me.cboPrinter_3ren.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboPrinter_3ren.Size = New System.Drawing.Size(480, 19)
        Me.cboPrinter_3ren.TabIndex = 3
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label11.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(13, 60)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(123, 19)
        Me.Label11.TabIndex = 6
        Me.Label11.Text = "請求書"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboPrinter_Seikyu
        '
        Me.cboPrinter_Seikyu.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.cboPrinter_Seikyu.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboPrinter_Seikyu.DropDown.AllowResize = False
        Me.cboPrinter_Seikyu.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPrinter_Seikyu.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.cboPrinter_Seikyu.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboPrinter_Seikyu.ListHeaderPane.Visible = False
        Me.cboPrinter_Seikyu.Location = New System.Drawing.Point(136, 60)
        Me.cboPrinter_Seikyu.Name = "cboPrinter_Seikyu"
        Me.cboPrinter_Seikyu.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboPrinter_Seikyu.Size = New System.Drawing.Size(480, 19)
        Me.cboPrinter_Seikyu.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(13, 38)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(123, 19)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "納品書（控）"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboPrinter_NouhinHikae
        '
        Me.cboPrinter_NouhinHikae.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.cboPrinter_NouhinHikae.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboPrinter_NouhinHikae.DropDown.AllowResize = False
        Me.cboPrinter_NouhinHikae.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPrinter_NouhinHikae.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.cboPrinter_NouhinHikae.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboPrinter_NouhinHikae.ListHeaderPane.Visible = False
        Me.cboPrinter_NouhinHikae.Location = New System.Drawing.Point(136, 38)
        Me.cboPrinter_NouhinHikae.Name = "cboPrinter_NouhinHikae"
        Me.cboPrinter_NouhinHikae.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboPrinter_NouhinHikae.Size = New System.Drawing.Size(480, 19)
        Me.cboPrinter_NouhinHikae.TabIndex = 1
        '
        'lblPrinterFormal
        '
        Me.lblPrinterFormal.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblPrinterFormal.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPrinterFormal.ForeColor = System.Drawing.Color.Black
        Me.lblPrinterFormal.Location = New System.Drawing.Point(13, 16)
        Me.lblPrinterFormal.Name = "lblPrinterFormal"
        Me.lblPrinterFormal.Size = New System.Drawing.Size(123, 19)
        Me.lblPrinterFormal.TabIndex = 6
        Me.lblPrinterFormal.Text = "納品書"
        Me.lblPrinterFormal.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboPrinter_Nouhin
        '
        Me.cboPrinter_Nouhin.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.cboPrinter_Nouhin.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboPrinter_Nouhin.DropDown.AllowResize = False
        Me.cboPrinter_Nouhin.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPrinter_Nouhin.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.cboPrinter_Nouhin.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboPrinter_Nouhin.ListHeaderPane.Visible = False
        Me.cboPrinter_Nouhin.Location = New System.Drawing.Point(136, 16)
        Me.cboPrinter_Nouhin.Name = "cboPrinter_Nouhin"
        Me.cboPrinter_Nouhin.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboPrinter_Nouhin.Size = New System.Drawing.Size(480, 19)
        Me.cboPrinter_Nouhin.TabIndex = 0
        '
        'grpJoken3
        '
        Me.grpJoken3.Controls.Add(Me.chkSokudenPreviewOn)
        Me.grpJoken3.Controls.Add(Me.chkSortTokskCd)
        Me.grpJoken3.Location = New System.Drawing.Point(7, 408)
        Me.grpJoken3.Name = "grpJoken3"
        Me.grpJoken3.Size = New System.Drawing.Size(725, 43)
        Me.grpJoken3.TabIndex = 3
        Me.grpJoken3.TabStop = False
        Me.grpJoken3.Text = "固定条件"
        '
        'chkSokudenPreviewOn
        '
        Me.chkSokudenPreviewOn.AutoSize = True
        Me.chkSokudenPreviewOn.Location = New System.Drawing.Point(230, 18)
        Me.chkSokudenPreviewOn.Name = "chkSokudenPreviewOn"
        Me.chkSokudenPreviewOn.Size = New System.Drawing.Size(222, 17)
        Me.chkSokudenPreviewOn.TabIndex = 1
        Me.chkSokudenPreviewOn.Text = "即伝時にプレビューを表示する"
        Me.chkSokudenPreviewOn.UseVisualStyleBackColor = True
        '
        'chkSortTokskCd
        '
        Me.chkSortTokskCd.AutoSize = True
        Me.chkSortTokskCd.Location = New System.Drawing.Point(30, 16)
        Me.chkSortTokskCd.Name = "chkSortTokskCd"
        Me.chkSortTokskCd.Size = New System.Drawing.Size(124, 17)
        Me.chkSortTokskCd.TabIndex = 0
        Me.chkSortTokskCd.Text = "得意先コード順"
        Me.chkSortTokskCd.UseVisualStyleBackColor = True
        '
        'grpJoken1
        '
        Me.grpJoken1.Controls.Add(Me.PanelKyoyu)
        Me.grpJoken1.Location = New System.Drawing.Point(7, 6)
        Me.grpJoken1.Name = "grpJoken1"
        Me.grpJoken1.Size = New System.Drawing.Size(725, 176)
        Me.grpJoken1.TabIndex = 0
        Me.grpJoken1.TabStop = False
        Me.grpJoken1.Text = "共有設定"
        '
        'PanelKyoyu
        '
        Me.PanelKyoyu.Controls.Add(Me.chkWrOn_NouhinHikae_Sd)
        Me.PanelKyoyu.Controls.Add(Me.chkWrOn_Nouhin_Sd)
        Me.PanelKyoyu.Controls.Add(Me.chkWrOn_Seikyu_Sd)
        Me.PanelKyoyu.Controls.Add(Me.chkWrOn_3ren_Sd)
        Me.PanelKyoyu.Controls.Add(Me.lblWebReport_Sd)
        Me.PanelKyoyu.Controls.Add(Me.chkWrOn_Seikyu)
        Me.PanelKyoyu.Controls.Add(Me.chkWrOn_NouhinHikae)
        Me.PanelKyoyu.Controls.Add(Me.chkWrOn_Nouhin)
        Me.PanelKyoyu.Controls.Add(Me.chkWrOn_3ren)
        Me.PanelKyoyu.Controls.Add(Me.lblWebReport)
        Me.PanelKyoyu.Controls.Add(Me.Label23)
        Me.PanelKyoyu.Controls.Add(Me.chkInjiTaxInvoiceNo)
        Me.PanelKyoyu.Controls.Add(Me.chkInjiKubunKisai)
        Me.PanelKyoyu.Controls.Add(Me.Panel3)
        Me.PanelKyoyu.Controls.Add(Me.Panel4)
        Me.PanelKyoyu.Controls.Add(Me.Panel2)
        Me.PanelKyoyu.Controls.Add(Me.Label8)
        Me.PanelKyoyu.Controls.Add(Me.Label2)
        Me.PanelKyoyu.Controls.Add(Me.Label13)
        Me.PanelKyoyu.Controls.Add(Me.Label14)
        Me.PanelKyoyu.Controls.Add(Me.Label15)
        Me.PanelKyoyu.Controls.Add(Me.chkInjiHinNm2)
        Me.PanelKyoyu.Controls.Add(Me.chkInjiHinCd)
        Me.PanelKyoyu.Location = New System.Drawing.Point(6, 22)
        Me.PanelKyoyu.Name = "PanelKyoyu"
        Me.PanelKyoyu.Size = New System.Drawing.Size(710, 146)
        Me.PanelKyoyu.TabIndex = 1
        '
        'chkWrOn_Seikyu
        '
        Me.chkWrOn_Seikyu.AutoSize = True
        Me.chkWrOn_Seikyu.Location = New System.Drawing.Point(514, 34)
        Me.chkWrOn_Seikyu.Name = "chkWrOn_Seikyu"
        Me.chkWrOn_Seikyu.Size = New System.Drawing.Size(68, 17)
        Me.chkWrOn_Seikyu.TabIndex = 5
        Me.chkWrOn_Seikyu.Text = "請求書"
        Me.chkWrOn_Seikyu.UseVisualStyleBackColor = True
        '
        'chkWrOn_NouhinHikae
        '
        Me.chkWrOn_NouhinHikae.AutoSize = True
        Me.chkWrOn_NouhinHikae.Location = New System.Drawing.Point(412, 34)
        Me.chkWrOn_NouhinHikae.Name = "chkWrOn_NouhinHikae"
        Me.chkWrOn_NouhinHikae.Size = New System.Drawing.Size(96, 17)
        Me.chkWrOn_NouhinHikae.TabIndex = 4
        Me.chkWrOn_NouhinHikae.Text = "納品書(控)"
        Me.chkWrOn_NouhinHikae.UseVisualStyleBackColor = True
        '
        'chkWrOn_Nouhin
        '
        Me.chkWrOn_Nouhin.AutoSize = True
        Me.chkWrOn_Nouhin.Location = New System.Drawing.Point(338, 33)
        Me.chkWrOn_Nouhin.Name = "chkWrOn_Nouhin"
        Me.chkWrOn_Nouhin.Size = New System.Drawing.Size(68, 17)
        Me.chkWrOn_Nouhin.TabIndex = 3
        Me.chkWrOn_Nouhin.Text = "納品書"
        Me.chkWrOn_Nouhin.UseVisualStyleBackColor = True
        '
        'chkWrOn_3ren
        '
        Me.chkWrOn_3ren.AutoSize = True
        Me.chkWrOn_3ren.Location = New System.Drawing.Point(584, 34)
        Me.chkWrOn_3ren.Name = "chkWrOn_3ren"
        Me.chkWrOn_3ren.Size = New System.Drawing.Size(82, 17)
        Me.chkWrOn_3ren.TabIndex = 6
        Me.chkWrOn_3ren.Text = "３連形式"
        Me.chkWrOn_3ren.UseVisualStyleBackColor = True
        '
        'lblWebReport
        '
        Me.lblWebReport.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblWebReport.ForeColor = System.Drawing.Color.Black
        Me.lblWebReport.Location = New System.Drawing.Point(335, 9)
        Me.lblWebReport.Name = "lblWebReport"
        Me.lblWebReport.Size = New System.Drawing.Size(123, 19)
        Me.lblWebReport.TabIndex = 79
        Me.lblWebReport.Text = "WebReport対象"
        Me.lblWebReport.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label23.ForeColor = System.Drawing.Color.Black
        Me.Label23.Location = New System.Drawing.Point(6, 120)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(93, 19)
        Me.Label23.TabIndex = 55
        Me.Label23.Text = "出力形式"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkInjiTaxInvoiceNo
        '
        Me.chkInjiTaxInvoiceNo.AutoSize = True
        Me.chkInjiTaxInvoiceNo.Location = New System.Drawing.Point(372, 122)
        Me.chkInjiTaxInvoiceNo.Name = "chkInjiTaxInvoiceNo"
        Me.chkInjiTaxInvoiceNo.Size = New System.Drawing.Size(152, 17)
        Me.chkInjiTaxInvoiceNo.TabIndex = 14
        Me.chkInjiTaxInvoiceNo.Text = "登録番号を印刷する"
        Me.chkInjiTaxInvoiceNo.UseVisualStyleBackColor = True
        '
        'chkInjiKubunKisai
        '
        Me.chkInjiKubunKisai.AutoSize = True
        Me.chkInjiKubunKisai.Location = New System.Drawing.Point(102, 122)
        Me.chkInjiKubunKisai.Name = "chkInjiKubunKisai"
        Me.chkInjiKubunKisai.Size = New System.Drawing.Size(264, 17)
        Me.chkInjiKubunKisai.TabIndex = 13
        Me.chkInjiKubunKisai.Text = "区分記載請求書等保存方式で印刷する"
        Me.chkInjiKubunKisai.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.radTankaDecInjiNasi)
        Me.Panel3.Controls.Add(Me.radTankaDecInjiSpace)
        Me.Panel3.Controls.Add(Me.radTankaDecInjiZero)
        Me.Panel3.Location = New System.Drawing.Point(63, 75)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(253, 19)
        Me.Panel3.TabIndex = 2
        '
        'radTankaDecInjiNasi
        '
        Me.radTankaDecInjiNasi.AutoSize = True
        Me.radTankaDecInjiNasi.Location = New System.Drawing.Point(185, 1)
        Me.radTankaDecInjiNasi.Name = "radTankaDecInjiNasi"
        Me.radTankaDecInjiNasi.Size = New System.Drawing.Size(53, 17)
        Me.radTankaDecInjiNasi.TabIndex = 2
        Me.radTankaDecInjiNasi.TabStop = True
        Me.radTankaDecInjiNasi.Text = "右詰"
        Me.radTankaDecInjiNasi.UseVisualStyleBackColor = True
        '
        'radTankaDecInjiSpace
        '
        Me.radTankaDecInjiSpace.AutoSize = True
        Me.radTankaDecInjiSpace.Location = New System.Drawing.Point(86, 1)
        Me.radTankaDecInjiSpace.Name = "radTankaDecInjiSpace"
        Me.radTankaDecInjiSpace.Size = New System.Drawing.Size(88, 17)
        Me.radTankaDecInjiSpace.TabIndex = 1
        Me.radTankaDecInjiSpace.TabStop = True
        Me.radTankaDecInjiSpace.Text = "ｽﾍﾟｰｽ埋め"
        Me.radTankaDecInjiSpace.UseVisualStyleBackColor = True
        '
        'radTankaDecInjiZero
        '
        Me.radTankaDecInjiZero.AutoSize = True
        Me.radTankaDecInjiZero.Location = New System.Drawing.Point(6, 1)
        Me.radTankaDecInjiZero.Name = "radTankaDecInjiZero"
        Me.radTankaDecInjiZero.Size = New System.Drawing.Size(74, 17)
        Me.radTankaDecInjiZero.TabIndex = 0
        Me.radTankaDecInjiZero.TabStop = True
        Me.radTankaDecInjiZero.Text = "0を印字"
        Me.radTankaDecInjiZero.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.radJurDecInjiNasi)
        Me.Panel4.Controls.Add(Me.radJurDecInjiSpace)
        Me.Panel4.Controls.Add(Me.radJurDecInjiZero)
        Me.Panel4.Location = New System.Drawing.Point(63, 53)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(253, 19)
        Me.Panel4.TabIndex = 1
        '
        'radJurDecInjiNasi
        '
        Me.radJurDecInjiNasi.AutoSize = True
        Me.radJurDecInjiNasi.Location = New System.Drawing.Point(185, 1)
        Me.radJurDecInjiNasi.Name = "radJurDecInjiNasi"
        Me.radJurDecInjiNasi.Size = New System.Drawing.Size(53, 17)
        Me.radJurDecInjiNasi.TabIndex = 2
        Me.radJurDecInjiNasi.TabStop = True
        Me.radJurDecInjiNasi.Text = "右詰"
        Me.radJurDecInjiNasi.UseVisualStyleBackColor = True
        '
        'radJurDecInjiSpace
        '
        Me.radJurDecInjiSpace.AutoSize = True
        Me.radJurDecInjiSpace.Location = New System.Drawing.Point(86, 1)
        Me.radJurDecInjiSpace.Name = "radJurDecInjiSpace"
        Me.radJurDecInjiSpace.Size = New System.Drawing.Size(88, 17)
        Me.radJurDecInjiSpace.TabIndex = 1
        Me.radJurDecInjiSpace.TabStop = True
        Me.radJurDecInjiSpace.Text = "ｽﾍﾟｰｽ埋め"
        Me.radJurDecInjiSpace.UseVisualStyleBackColor = True
        '
        'radJurDecInjiZero
        '
        Me.radJurDecInjiZero.AutoSize = True
        Me.radJurDecInjiZero.Location = New System.Drawing.Point(6, 1)
        Me.radJurDecInjiZero.Name = "radJurDecInjiZero"
        Me.radJurDecInjiZero.Size = New System.Drawing.Size(74, 17)
        Me.radJurDecInjiZero.TabIndex = 0
        Me.radJurDecInjiZero.TabStop = True
        Me.radJurDecInjiZero.Text = "0を印字"
        Me.radJurDecInjiZero.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.radSurDecInjiNasi)
        Me.Panel2.Controls.Add(Me.radSurDecInjiSpace)
        Me.Panel2.Controls.Add(Me.radSurDecInjiZero)
        Me.Panel2.Location = New System.Drawing.Point(63, 31)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(253, 19)
        Me.Panel2.TabIndex = 0
        '
        'radSurDecInjiNasi
        '
        Me.radSurDecInjiNasi.AutoSize = True
        Me.radSurDecInjiNasi.Location = New System.Drawing.Point(185, 1)
        Me.radSurDecInjiNasi.Name = "radSurDecInjiNasi"
        Me.radSurDecInjiNasi.Size = New System.Drawing.Size(53, 17)
        Me.radSurDecInjiNasi.TabIndex = 2
        Me.radSurDecInjiNasi.TabStop = True
        Me.radSurDecInjiNasi.Text = "右詰"
        Me.radSurDecInjiNasi.UseVisualStyleBackColor = True
        '
        'radSurDecInjiSpace
        '
        Me.radSurDecInjiSpace.AutoSize = True
        Me.radSurDecInjiSpace.Location = New System.Drawing.Point(86, 1)
        Me.radSurDecInjiSpace.Name = "radSurDecInjiSpace"
        Me.radSurDecInjiSpace.Size = New System.Drawing.Size(88, 17)
        Me.radSurDecInjiSpace.TabIndex = 1
        Me.radSurDecInjiSpace.TabStop = True
        Me.radSurDecInjiSpace.Text = "ｽﾍﾟｰｽ埋め"
        Me.radSurDecInjiSpace.UseVisualStyleBackColor = True
        '
        'radSurDecInjiZero
        '
        Me.radSurDecInjiZero.AutoSize = True
        Me.radSurDecInjiZero.Location = New System.Drawing.Point(6, 1)
        Me.radSurDecInjiZero.Name = "radSurDecInjiZero"
        Me.radSurDecInjiZero.Size = New System.Drawing.Size(74, 17)
        Me.radSurDecInjiZero.TabIndex = 0
        Me.radSurDecInjiZero.TabStop = True
        Me.radSurDecInjiZero.Text = "0を印字"
        Me.radSurDecInjiZero.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(6, 75)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(56, 19)
        Me.Label8.TabIndex = 52
        Me.Label8.Text = "単価"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(6, 53)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 19)
        Me.Label2.TabIndex = 51
        Me.Label2.Text = "重量"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Location = New System.Drawing.Point(6, 31)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(56, 19)
        Me.Label13.TabIndex = 51
        Me.Label13.Text = "数量"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label14.ForeColor = System.Drawing.Color.Black
        Me.Label14.Location = New System.Drawing.Point(6, 9)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(310, 19)
        Me.Label14.TabIndex = 50
        Me.Label14.Text = "小数点以下が全て0の場合の印字方法"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label15.ForeColor = System.Drawing.Color.Black
        Me.Label15.Location = New System.Drawing.Point(6, 97)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(93, 19)
        Me.Label15.TabIndex = 41
        Me.Label15.Text = "印字する"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkInjiHinNm2
        '
        Me.chkInjiHinNm2.AutoSize = True
        Me.chkInjiHinNm2.Location = New System.Drawing.Point(204, 99)
        Me.chkInjiHinNm2.Name = "chkInjiHinNm2"
        Me.chkInjiHinNm2.Size = New System.Drawing.Size(68, 17)
        Me.chkInjiHinNm2.TabIndex = 12
        Me.chkInjiHinNm2.Text = "品名２"
        Me.chkInjiHinNm2.UseVisualStyleBackColor = True
        '
        'chkInjiHinCd
        '
        Me.chkInjiHinCd.AutoSize = True
        Me.chkInjiHinCd.Location = New System.Drawing.Point(102, 99)
        Me.chkInjiHinCd.Name = "chkInjiHinCd"
        Me.chkInjiHinCd.Size = New System.Drawing.Size(96, 17)
        Me.chkInjiHinCd.TabIndex = 11
        Me.chkInjiHinCd.Text = "商品コード"
        Me.chkInjiHinCd.UseVisualStyleBackColor = True
        '
        'btnKyouyu
        '
        Me.btnKyouyu.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnKyouyu.ForeColor = System.Drawing.Color.White
        Me.btnKyouyu.Location = New System.Drawing.Point(83, 2)
        Me.btnKyouyu.Name = "btnKyouyu"
        Me.btnKyouyu.Size = New System.Drawing.Size(61, 22)
        Me.btnKyouyu.TabIndex = 1
        Me.btnKyouyu.Text = "表示"
        Me.btnKyouyu.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnOk)
        Me.Panel1.Controls.Add(Me.btnCancel)
        Me.Panel1.Location = New System.Drawing.Point(7, 570)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(725, 30)
        Me.Panel1.TabIndex = 5
        '
        'chkWrOn_NouhinHikae_Sd
        '
        Me.chkWrOn_NouhinHikae_Sd.AutoSize = True
        Me.chkWrOn_NouhinHikae_Sd.Location = New System.Drawing.Point(412, 79)
        Me.chkWrOn_NouhinHikae_Sd.Name = "chkWrOn_NouhinHikae_Sd"
        Me.chkWrOn_NouhinHikae_Sd.Size = New System.Drawing.Size(96, 17)
        Me.chkWrOn_NouhinHikae_Sd.TabIndex = 8
        Me.chkWrOn_NouhinHikae_Sd.Text = "納品書(控)"
        Me.chkWrOn_NouhinHikae_Sd.UseVisualStyleBackColor = True
        '
        'chkWrOn_Nouhin_Sd
        '
        Me.chkWrOn_Nouhin_Sd.AutoSize = True
        Me.chkWrOn_Nouhin_Sd.Location = New System.Drawing.Point(338, 79)
        Me.chkWrOn_Nouhin_Sd.Name = "chkWrOn_Nouhin_Sd"
        Me.chkWrOn_Nouhin_Sd.Size = New System.Drawing.Size(68, 17)
        Me.chkWrOn_Nouhin_Sd.TabIndex = 7
        Me.chkWrOn_Nouhin_Sd.Text = "納品書"
        Me.chkWrOn_Nouhin_Sd.UseVisualStyleBackColor = True
        '
        'chkWrOn_Seikyu_Sd
        '
        Me.chkWrOn_Seikyu_Sd.AutoSize = True
        Me.chkWrOn_Seikyu_Sd.Location = New System.Drawing.Point(514, 78)
        Me.chkWrOn_Seikyu_Sd.Name = "chkWrOn_Seikyu_Sd"
        Me.chkWrOn_Seikyu_Sd.Size = New System.Drawing.Size(68, 17)
        Me.chkWrOn_Seikyu_Sd.TabIndex = 9
        Me.chkWrOn_Seikyu_Sd.Text = "請求書"
        Me.chkWrOn_Seikyu_Sd.UseVisualStyleBackColor = True
        '
        'chkWrOn_3ren_Sd
        '
        Me.chkWrOn_3ren_Sd.AutoSize = True
        Me.chkWrOn_3ren_Sd.Location = New System.Drawing.Point(587, 78)
        Me.chkWrOn_3ren_Sd.Name = "chkWrOn_3ren_Sd"
        Me.chkWrOn_3ren_Sd.Size = New System.Drawing.Size(82, 17)
        Me.chkWrOn_3ren_Sd.TabIndex = 10
        Me.chkWrOn_3ren_Sd.Text = "３連形式"
        Me.chkWrOn_3ren_Sd.UseVisualStyleBackColor = True
        '
        'lblWebReport_Sd
        '
        Me.lblWebReport_Sd.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblWebReport_Sd.ForeColor = System.Drawing.Color.Black
        Me.lblWebReport_Sd.Location = New System.Drawing.Point(335, 55)
        Me.lblWebReport_Sd.Name = "lblWebReport_Sd"
        Me.lblWebReport_Sd.Size = New System.Drawing.Size(123, 19)
        Me.lblWebReport_Sd.TabIndex = 85
        Me.lblWebReport_Sd.Text = "WebReport即伝"
        Me.lblWebReport_Sd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FRM_DL11_002
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(738, 612)
        Me.Controls.Add(Me.grpJoken4)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btnKyouyu)
        Me.Controls.Add(Me.grpJoken1)
        Me.Controls.Add(Me.grpJoken3)
        Me.Controls.Add(Me.grpJoken2)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_DL11_002"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "納品書　詳細設定"
        Me.grpJoken2.ResumeLayout(False)
        Me.grpJoken2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.pnlMark.ResumeLayout(False)
        Me.pnlMark.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        CType(Me.txtTantoCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtJyuNoTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTekiyo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNonyuCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskTno, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtJyuNoFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBukaCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKenmei, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinNm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtInpman, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBikou, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskNm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNonyuNm, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpJoken4.ResumeLayout(False)
        CType(Me.cboPrinter_3ren, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPrinter_Seikyu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPrinter_NouhinHikae, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPrinter_Nouhin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpJoken3.ResumeLayout(False)
        Me.grpJoken3.PerformLayout()
        Me.grpJoken1.ResumeLayout(False)
        Me.PanelKyoyu.ResumeLayout(False)
        Me.PanelKyoyu.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents grpJoken2 As System.Windows.Forms.GroupBox
    Friend WithEvents pnlMark As System.Windows.Forms.Panel
    Friend WithEvents radoMarkOff As MiteRio.Ctl_ColorRadio
    Friend WithEvents radMarkOn As MiteRio.Ctl_ColorRadio
    Friend WithEvents radMarkAll As MiteRio.Ctl_ColorRadio
    Friend WithEvents txtTantoCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents lblTantoNm As System.Windows.Forms.Label
    Friend WithEvents txtTekiyo As MiteRio.Ctl_GcColorText
    Friend WithEvents txtHinCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents lblShohinNm As System.Windows.Forms.Label
    Friend WithEvents lblInputNm As System.Windows.Forms.Label
    Friend WithEvents txtTokskTno As MiteRio.Ctl_GcColorText
    Friend WithEvents lblTyuNo As System.Windows.Forms.Label
    Friend WithEvents txtBukaCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents lblBukaNm As System.Windows.Forms.Label
    Friend WithEvents lblNoUsed05 As System.Windows.Forms.Label
    Friend WithEvents lblKenMei As System.Windows.Forms.Label
    Friend WithEvents lblTanto As System.Windows.Forms.Label
    Friend WithEvents lblBuka As System.Windows.Forms.Label
    Friend WithEvents txtHinNm As MiteRio.Ctl_GcColorText
    Friend WithEvents lblMark As System.Windows.Forms.Label
    Friend WithEvents lblTekiyo As System.Windows.Forms.Label
    Friend WithEvents lblNonyuNm As System.Windows.Forms.Label
    Friend WithEvents lblNoUsed06 As System.Windows.Forms.Label
    Friend WithEvents lblNoUsed07 As System.Windows.Forms.Label
    Friend WithEvents txtInpman As MiteRio.Ctl_GcCdBox
    Friend WithEvents lblShohin As System.Windows.Forms.Label
    Friend WithEvents txtBikou As MiteRio.Ctl_GcColorText
    Friend WithEvents lblHinNm As System.Windows.Forms.Label
    Friend WithEvents lblNoUsed08 As System.Windows.Forms.Label
    Friend WithEvents lblBiko As System.Windows.Forms.Label
    Friend WithEvents txtNonyuNm As MiteRio.Ctl_GcColorText
    Friend WithEvents lblInput As System.Windows.Forms.Label
    Friend WithEvents lblNoUsed04 As System.Windows.Forms.Label
    Friend WithEvents grpJoken3 As System.Windows.Forms.GroupBox
    Friend WithEvents chkSortTokskCd As MiteRio.Ctl_ColorCheck
    Friend WithEvents grpJoken1 As System.Windows.Forms.GroupBox
    Friend WithEvents PanelKyoyu As System.Windows.Forms.Panel
    Friend WithEvents btnKyouyu As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents txtKenmei As MiteRio.Ctl_GcColorText
    Friend WithEvents txtJyuNoTo As MiteRio.Ctl_GcColorText
    Friend WithEvents txtJyuNoFr As MiteRio.Ctl_GcColorText
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtTokskNm As MiteRio.Ctl_GcColorText
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents grpJoken4 As System.Windows.Forms.GroupBox
    Friend WithEvents lblPrinterFormal As System.Windows.Forms.Label
    Friend WithEvents cboPrinter_Nouhin As MiteRio.Ctl_GcColorCombo
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chkPrintAtesaki As MiteRio.Ctl_ColorCheck
    Friend WithEvents chkPrintDenYmd As MiteRio.Ctl_ColorCheck
    Friend WithEvents chkPrintKin As MiteRio.Ctl_ColorCheck
    Friend WithEvents chkSokudenPreviewOn As MiteRio.Ctl_ColorCheck
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents radTankaDecInjiNasi As MiteRio.Ctl_ColorRadio
    Friend WithEvents radTankaDecInjiSpace As MiteRio.Ctl_ColorRadio
    Friend WithEvents radTankaDecInjiZero As MiteRio.Ctl_ColorRadio
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents radSurDecInjiNasi As MiteRio.Ctl_ColorRadio
    Friend WithEvents radSurDecInjiSpace As MiteRio.Ctl_ColorRadio
    Friend WithEvents radSurDecInjiZero As MiteRio.Ctl_ColorRadio
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents chkInjiHinCd As MiteRio.Ctl_ColorCheck
    Friend WithEvents chkInjiHinNm2 As MiteRio.Ctl_ColorCheck
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents chkInjiTaxInvoiceNo As MiteRio.Ctl_ColorCheck
    Friend WithEvents chkInjiKubunKisai As MiteRio.Ctl_ColorCheck
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents radJurDecInjiNasi As MiteRio.Ctl_ColorRadio
    Friend WithEvents radJurDecInjiSpace As MiteRio.Ctl_ColorRadio
    Friend WithEvents radJurDecInjiZero As MiteRio.Ctl_ColorRadio
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtNonyuCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents lblNonyuSakiNm As System.Windows.Forms.Label
    Friend WithEvents lblNonyuSaki As System.Windows.Forms.Label
    Friend WithEvents chkWrOn_NouhinHikae As MiteRio.Ctl_ColorCheck
    Friend WithEvents chkWrOn_Nouhin As MiteRio.Ctl_ColorCheck
    Friend WithEvents chkWrOn_3ren As MiteRio.Ctl_ColorCheck
    Friend WithEvents lblWebReport As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cboPrinter_3ren As MiteRio.Ctl_GcColorCombo
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cboPrinter_NouhinHikae As MiteRio.Ctl_GcColorCombo
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Ctl_ColorRadio1 As MiteRio.Ctl_ColorRadio
    Friend WithEvents Ctl_ColorRadio2 As MiteRio.Ctl_ColorRadio
    Friend WithEvents Ctl_ColorRadio3 As MiteRio.Ctl_ColorRadio
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Ctl_ColorRadio4 As MiteRio.Ctl_ColorRadio
    Friend WithEvents Ctl_ColorRadio5 As MiteRio.Ctl_ColorRadio
    Friend WithEvents Ctl_ColorRadio6 As MiteRio.Ctl_ColorRadio
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents chkWrOn_Seikyu As MiteRio.Ctl_ColorCheck
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cboPrinter_Seikyu As MiteRio.Ctl_GcColorCombo
    Friend WithEvents chkWrOn_NouhinHikae_Sd As MiteRio.Ctl_ColorCheck
    Friend WithEvents chkWrOn_Nouhin_Sd As MiteRio.Ctl_ColorCheck
    Friend WithEvents chkWrOn_Seikyu_Sd As MiteRio.Ctl_ColorCheck
    Friend WithEvents chkWrOn_3ren_Sd As MiteRio.Ctl_ColorCheck
    Friend WithEvents lblWebReport_Sd As System.Windows.Forms.Label
End Class
