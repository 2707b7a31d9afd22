<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class BalanceConfirmForm
    Inherits FRM_COM01_001

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim ListItem1 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem1 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem2 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem2 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.pnlPrinter = New System.Windows.Forms.Panel()
        Me.lblNoUsed14 = New System.Windows.Forms.Label()
        Me.lblPrinter = New System.Windows.Forms.Label()
        Me.cboPrinter = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.chkPreview = New MiteRio.Ctl_ColorCheck()
        Me.pnlKotei = New System.Windows.Forms.Panel()
        Me.lblKotei = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cboZeiSyutuHou = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label9 = New System.Windows.Forms.Label()
        Me.chkZanzero = New MiteRio.Ctl_ColorCheck()
        Me.pnlTudo = New System.Windows.Forms.Panel()
        Me.lblTudoSitei = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtHasou = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtHenshin = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtKikan = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.Label3 = New System.Windows.Forms.Label()
        Me.SeqskCdFromBox = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.SeqskNameFromLabel = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.SeqskNameToLabel = New System.Windows.Forms.Label()
        Me.SeqskCdToBox = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.XlsxReport1 = New AdvanceSoftware.VBReport.CellReport(Me.components)
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.Label8 = New System.Windows.Forms.Label()
        Me.OfficeCombo = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.pnlPrinter.SuspendLayout()
        CType(Me.cboPrinter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlKotei.SuspendLayout()
        CType(Me.cboZeiSyutuHou, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTudo.SuspendLayout()
        CType(Me.txtHasou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHenshin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKikan, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SeqskCdFromBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SeqskCdToBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OfficeCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.Location = New System.Drawing.Point(0, 419)
        Me.pnlFoot.Size = New System.Drawing.Size(827, 42)
        '
        'btnF5
        '
        Me.btnF5.Text = ""
        '
        'btnF6
        '
        Me.btnF6.Text = ""
        '
        'btnF12
        '
        Me.btnF12.TabIndex = 14
        '
        'btnF7
        '
        Me.btnF7.Text = ""
        '
        'btnF11
        '
        Me.btnF11.Text = ""
        '
        'btnF8
        '
        Me.btnF8.Text = ""
        '
        'btnF10
        '
        Me.btnF10.TabIndex = 13
        Me.btnF10.Text = "印刷"
        '
        'btnF9
        '
        Me.btnF9.Text = ""
        '
        'pnlTitle
        '
        Me.pnlTitle.Size = New System.Drawing.Size(827, 34)
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.Text = "残高確認書"
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.Panel1)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(827, 385)
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.pnlPrinter)
        Me.Panel1.Controls.Add(Me.pnlKotei)
        Me.Panel1.Controls.Add(Me.pnlTudo)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(823, 476)
        Me.Panel1.TabIndex = 0
        '
        'pnlPrinter
        '
        Me.pnlPrinter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlPrinter.Controls.Add(Me.lblNoUsed14)
        Me.pnlPrinter.Controls.Add(Me.lblPrinter)
        Me.pnlPrinter.Controls.Add(Me.cboPrinter)
        Me.pnlPrinter.Controls.Add(Me.chkPreview)
        Me.pnlPrinter.Location = New System.Drawing.Point(12, 241)
        Me.pnlPrinter.Name = "pnlPrinter"
        Me.pnlPrinter.Size = New System.Drawing.Size(765, 129)
        Me.pnlPrinter.TabIndex = 35
        Me.pnlPrinter.TabStop = True
        '
        'lblNoUsed14
        '
        Me.lblNoUsed14.AutoSize = True
        Me.lblNoUsed14.Location = New System.Drawing.Point(6, 11)
        Me.lblNoUsed14.Name = "lblNoUsed14"
        Me.lblNoUsed14.Size = New System.Drawing.Size(63, 13)
        Me.lblNoUsed14.TabIndex = 0
        Me.lblNoUsed14.Text = "印刷設定"
        '
        'lblPrinter
        '
        Me.lblPrinter.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblPrinter.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPrinter.ForeColor = System.Drawing.Color.Black
        Me.lblPrinter.Location = New System.Drawing.Point(21, 40)
        Me.lblPrinter.Name = "lblPrinter"
        Me.lblPrinter.Size = New System.Drawing.Size(84, 19)
        Me.lblPrinter.TabIndex = 31
        Me.lblPrinter.Text = "プリンタ"
        Me.lblPrinter.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboPrinter
        '
        Me.cboPrinter.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboPrinter.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboPrinter.DropDown.AllowResize = False
        Me.cboPrinter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPrinter.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboPrinter.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboPrinter.ListHeaderPane.Visible = False
        Me.cboPrinter.Location = New System.Drawing.Point(105, 40)
        Me.cboPrinter.Name = "cboPrinter"
        Me.cboPrinter.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboPrinter.Size = New System.Drawing.Size(471, 19)
        Me.cboPrinter.TabIndex = 11
        '
        'chkPreview
        '
        Me.chkPreview.AutoSize = True
        Me.chkPreview.Location = New System.Drawing.Point(21, 65)
        Me.chkPreview.Name = "chkPreview"
        Me.chkPreview.Size = New System.Drawing.Size(152, 17)
        Me.chkPreview.TabIndex = 12
        Me.chkPreview.Text = "印刷プレビューあり"
        Me.chkPreview.UseVisualStyleBackColor = True
        '
        'pnlKotei
        '
        Me.pnlKotei.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlKotei.Controls.Add(Me.lblKotei)
        Me.pnlKotei.Controls.Add(Me.Label6)
        Me.pnlKotei.Controls.Add(Me.cboZeiSyutuHou)
        Me.pnlKotei.Controls.Add(Me.Label9)
        Me.pnlKotei.Controls.Add(Me.chkZanzero)
        Me.pnlKotei.Location = New System.Drawing.Point(12, 139)
        Me.pnlKotei.Name = "pnlKotei"
        Me.pnlKotei.Size = New System.Drawing.Size(765, 96)
        Me.pnlKotei.TabIndex = 34
        Me.pnlKotei.TabStop = True
        '
        'lblKotei
        '
        Me.lblKotei.AutoSize = True
        Me.lblKotei.Location = New System.Drawing.Point(6, 11)
        Me.lblKotei.Name = "lblKotei"
        Me.lblKotei.Size = New System.Drawing.Size(63, 13)
        Me.lblKotei.TabIndex = 0
        Me.lblKotei.Text = "固定条件"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(21, 39)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(147, 19)
        Me.Label6.TabIndex = 25
        Me.Label6.Text = "請求時一括税出力法"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboZeiSyutuHou
        '
        Me.cboZeiSyutuHou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboZeiSyutuHou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboZeiSyutuHou.DropDown.AllowResize = False
        Me.cboZeiSyutuHou.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboZeiSyutuHou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboZeiSyutuHou.ImeMode = System.Windows.Forms.ImeMode.Off
        SubItem1.Value = "調整税出力"
        ListItem1.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem1})
        SubItem2.Value = "一括税出力"
        ListItem2.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem2})
        Me.cboZeiSyutuHou.Items.AddRange(New GrapeCity.Win.Editors.ListItem() {ListItem1, ListItem2})
        Me.cboZeiSyutuHou.ListHeaderPane.Visible = False
        Me.cboZeiSyutuHou.Location = New System.Drawing.Point(168, 39)
        Me.cboZeiSyutuHou.Name = "cboZeiSyutuHou"
        Me.cboZeiSyutuHou.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboZeiSyutuHou.Size = New System.Drawing.Size(104, 19)
        Me.cboZeiSyutuHou.TabIndex = 6
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label9.Location = New System.Drawing.Point(21, 61)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(147, 19)
        Me.Label9.TabIndex = 28
        Me.Label9.Text = "残高実績の発生の指定"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkZanzero
        '
        Me.chkZanzero.AutoSize = True
        Me.chkZanzero.Location = New System.Drawing.Point(170, 63)
        Me.chkZanzero.Name = "chkZanzero"
        Me.chkZanzero.Size = New System.Drawing.Size(96, 17)
        Me.chkZanzero.TabIndex = 8
        Me.chkZanzero.Text = "残０は除外" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.chkZanzero.UseVisualStyleBackColor = True
        '
        'pnlTudo
        '
        Me.pnlTudo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlTudo.Controls.Add(Me.Label8)
        Me.pnlTudo.Controls.Add(Me.OfficeCombo)
        Me.pnlTudo.Controls.Add(Me.lblTudoSitei)
        Me.pnlTudo.Controls.Add(Me.Label4)
        Me.pnlTudo.Controls.Add(Me.txtHasou)
        Me.pnlTudo.Controls.Add(Me.Label11)
        Me.pnlTudo.Controls.Add(Me.Label5)
        Me.pnlTudo.Controls.Add(Me.txtHenshin)
        Me.pnlTudo.Controls.Add(Me.Label2)
        Me.pnlTudo.Controls.Add(Me.txtKikan)
        Me.pnlTudo.Controls.Add(Me.Label3)
        Me.pnlTudo.Controls.Add(Me.SeqskCdFromBox)
        Me.pnlTudo.Controls.Add(Me.SeqskNameFromLabel)
        Me.pnlTudo.Controls.Add(Me.Label7)
        Me.pnlTudo.Controls.Add(Me.SeqskNameToLabel)
        Me.pnlTudo.Controls.Add(Me.SeqskCdToBox)
        Me.pnlTudo.Location = New System.Drawing.Point(12, 15)
        Me.pnlTudo.Name = "pnlTudo"
        Me.pnlTudo.Size = New System.Drawing.Size(765, 120)
        Me.pnlTudo.TabIndex = 33
        Me.pnlTudo.TabStop = True
        Me.pnlTudo.Tag = ""
        '
        'lblTudoSitei
        '
        Me.lblTudoSitei.AutoSize = True
        Me.lblTudoSitei.Location = New System.Drawing.Point(6, 12)
        Me.lblTudoSitei.Name = "lblTudoSitei"
        Me.lblTudoSitei.Size = New System.Drawing.Size(63, 13)
        Me.lblTudoSitei.TabIndex = 0
        Me.lblTudoSitei.Text = "都度指定"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(21, 31)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(77, 19)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "発送日"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtHasou
        '
        Me.txtHasou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHasou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHasou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHasou.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtHasou.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHasou.Location = New System.Drawing.Point(98, 31)
        Me.txtHasou.Name = "txtHasou"
        Me.txtHasou.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.SetEmpty
        Me.txtHasou.orgMaxValue = "9999/12/31"
        Me.txtHasou.orgMinValue = "0001/01/01"
        Me.txtHasou.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtHasou.Size = New System.Drawing.Size(99, 19)
        Me.txtHasou.TabIndex = 1
        Me.txtHasou.Value = New Date(2010, 6, 23, 13, 36, 33, 0)
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(214, 59)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(77, 13)
        Me.Label11.TabIndex = 30
        Me.Label11.Text = "時点の残高"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(261, 31)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(77, 19)
        Me.Label5.TabIndex = 19
        Me.Label5.Text = "返信期日"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtHenshin
        '
        Me.txtHenshin.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHenshin.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHenshin.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHenshin.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtHenshin.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHenshin.Location = New System.Drawing.Point(337, 31)
        Me.txtHenshin.Name = "txtHenshin"
        Me.txtHenshin.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.SetEmpty
        Me.txtHenshin.orgMaxValue = "9999/12/31"
        Me.txtHenshin.orgMinValue = "0001/01/01"
        Me.txtHenshin.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtHenshin.Size = New System.Drawing.Size(99, 19)
        Me.txtHenshin.TabIndex = 2
        Me.txtHenshin.Value = New Date(2010, 6, 23, 13, 36, 34, 0)
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(21, 56)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 19)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "期間"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtKikan
        '
        Me.txtKikan.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKikan.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKikan.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKikan.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtKikan.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKikan.Location = New System.Drawing.Point(98, 56)
        Me.txtKikan.Name = "txtKikan"
        Me.txtKikan.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.SetEmpty
        Me.txtKikan.orgMaxValue = "9999/12/31"
        Me.txtKikan.orgMinValue = "0001/01/01"
        Me.txtKikan.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtKikan.Size = New System.Drawing.Size(99, 19)
        Me.txtKikan.TabIndex = 3
        Me.txtKikan.Value = New Date(2010, 6, 23, 13, 36, 34, 0)
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(21, 81)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(77, 19)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "請求先"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SeqskCdFromBox
        '
        Me.SeqskCdFromBox.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.SeqskCdFromBox.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Shortcut
        Me.SeqskCdFromBox.AllowSpace = GrapeCity.Win.Editors.AllowSpace.No
        Me.SeqskCdFromBox.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.SeqskCdFromBox.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.SeqskCdFromBox.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.SeqskCdFromBox.Format = "Aa9#"
        Me.SeqskCdFromBox.HighlightText = True
        Me.SeqskCdFromBox.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.SeqskCdFromBox.Location = New System.Drawing.Point(98, 81)
        Me.SeqskCdFromBox.MaxLength = 14
        Me.SeqskCdFromBox.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.SeqskCdFromBox.Name = "txtSeqskCdFr"
        Me.SeqskCdFromBox.orgInvalidCdClear = True
        Me.SeqskCdFromBox.orgLabelNm1 = Nothing
        Me.SeqskCdFromBox.orgLabelNm2 = Nothing
        Me.SeqskCdFromBox.orgLabelRm = Me.SeqskNameFromLabel
        Me.SeqskCdFromBox.orgNeedKeyDownSansyo = True
        Me.SeqskCdFromBox.orgNeedValidCheck = True
        Me.SeqskCdFromBox.orgNeedZaikoYou = False
        Me.SeqskCdFromBox.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.SeqskCdFromBox.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Seqsk
        Me.SeqskCdFromBox.Size = New System.Drawing.Size(126, 19)
        Me.SeqskCdFromBox.TabIndex = 5
        Me.SeqskCdFromBox.Text = "12345678901234"
        '
        'SeqskNameFromLabel
        '
        Me.SeqskNameFromLabel.AutoSize = True
        Me.SeqskNameFromLabel.Location = New System.Drawing.Point(230, 84)
        Me.SeqskNameFromLabel.Name = "lblSeqskRmFr"
        Me.SeqskNameFromLabel.Size = New System.Drawing.Size(147, 13)
        Me.SeqskNameFromLabel.TabIndex = 18
        Me.SeqskNameFromLabel.Text = "得意先略名ＫＫＫＫＱ"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(383, 84)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(21, 13)
        Me.Label7.TabIndex = 8
        Me.Label7.Text = "～"
        '
        'SeqskNameToLabel
        '
        Me.SeqskNameToLabel.AutoSize = True
        Me.SeqskNameToLabel.Location = New System.Drawing.Point(542, 84)
        Me.SeqskNameToLabel.Name = "lblSeqskRmTo"
        Me.SeqskNameToLabel.Size = New System.Drawing.Size(147, 13)
        Me.SeqskNameToLabel.TabIndex = 18
        Me.SeqskNameToLabel.Text = "得意先略名ＫＫＫＫＱ"
        '
        'SeqskCdToBox
        '
        Me.SeqskCdToBox.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.SeqskCdToBox.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Shortcut
        Me.SeqskCdToBox.AllowSpace = GrapeCity.Win.Editors.AllowSpace.No
        Me.SeqskCdToBox.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.SeqskCdToBox.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.SeqskCdToBox.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.SeqskCdToBox.Format = "Aa9#"
        Me.SeqskCdToBox.HighlightText = True
        Me.SeqskCdToBox.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.SeqskCdToBox.Location = New System.Drawing.Point(410, 81)
        Me.SeqskCdToBox.MaxLength = 14
        Me.SeqskCdToBox.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.SeqskCdToBox.Name = "txtSeqskCdTo"
        Me.SeqskCdToBox.orgInvalidCdClear = True
        Me.SeqskCdToBox.orgLabelNm1 = Nothing
        Me.SeqskCdToBox.orgLabelNm2 = Nothing
        Me.SeqskCdToBox.orgLabelRm = Me.SeqskNameToLabel
        Me.SeqskCdToBox.orgNeedKeyDownSansyo = True
        Me.SeqskCdToBox.orgNeedValidCheck = True
        Me.SeqskCdToBox.orgNeedZaikoYou = False
        Me.SeqskCdToBox.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.SeqskCdToBox.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Seqsk
        Me.SeqskCdToBox.Size = New System.Drawing.Size(126, 19)
        Me.SeqskCdToBox.TabIndex = 6
        Me.SeqskCdToBox.Text = "12345678901234"
        '
        'XlsxReport1
        '
        Me.XlsxReport1.TemporaryPath = Nothing
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(407, 56)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(125, 19)
        Me.Label8.TabIndex = 215
        Me.Label8.Text = "請求先の事業所"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'OfficeCombo
        '
        Me.OfficeCombo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.OfficeCombo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.OfficeCombo.DropDown.AllowResize = False
        Me.OfficeCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.OfficeCombo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.OfficeCombo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.OfficeCombo.ListHeaderPane.Visible = False
        Me.OfficeCombo.Location = New System.Drawing.Point(533, 56)
        Me.OfficeCombo.Name = "cboJigyou"
        Me.OfficeCombo.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.OfficeCombo.Size = New System.Drawing.Size(126, 19)
        Me.OfficeCombo.TabIndex = 4
        '
        'BalanceConfirmForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(827, 461)
        Me.Name = "FRM_LU22_001"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.pnlPrinter.ResumeLayout(False)
        Me.pnlPrinter.PerformLayout()
        CType(Me.cboPrinter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlKotei.ResumeLayout(False)
        Me.pnlKotei.PerformLayout()
        CType(Me.cboZeiSyutuHou, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTudo.ResumeLayout(False)
        Me.pnlTudo.PerformLayout()
        CType(Me.txtHasou, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHenshin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKikan, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SeqskCdFromBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SeqskCdToBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OfficeCombo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label4 As Label
    Friend WithEvents chkPreview As Ctl_ColorCheck
    Friend WithEvents Label2 As Label
    Friend WithEvents SeqskNameFromLabel As Label
    Friend WithEvents SeqskCdFromBox As Ctl_GcCdBox
    Friend WithEvents txtKikan As Ctl_GcColorDate
    Friend WithEvents Label3 As Label
    Friend WithEvents SeqskNameToLabel As Label
    Friend WithEvents SeqskCdToBox As Ctl_GcCdBox
    Friend WithEvents Label7 As Label
    Friend WithEvents txtHasou As Ctl_GcColorDate
    Friend WithEvents txtHenshin As Ctl_GcColorDate
    Friend WithEvents Label5 As Label
    Friend WithEvents chkZanzero As Ctl_ColorCheck
    Friend WithEvents Label9 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents cboPrinter As Ctl_GcColorCombo
    Friend WithEvents lblPrinter As Label
    Friend WithEvents pnlTudo As Panel
    Friend WithEvents lblTudoSitei As Label
    Friend WithEvents pnlKotei As Panel
    Friend WithEvents lblKotei As Label
    Friend WithEvents pnlPrinter As Panel
    Friend WithEvents lblNoUsed14 As Label
    Friend WithEvents XlsxReport1 As AdvanceSoftware.VBReport.CellReport
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents Label6 As Label
    Friend WithEvents cboZeiSyutuHou As Ctl_GcColorCombo
    Friend WithEvents Label8 As Label
    Friend WithEvents OfficeCombo As Ctl_GcColorCombo
End Class
