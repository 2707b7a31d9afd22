<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_FK26_SIHA
  Inherits System.Windows.Forms.Form

    'Form は dispose をオーバーライドしてコンポーネントの一覧をクリーンアップします。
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
        Dim CellType9 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim CellType10 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim CellType11 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim CellType12 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim CellType13 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim CellType14 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Dim CellType15 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Dim CellType16 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Dim CellType17 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Dim CellType18 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Dim CellType19 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_FK26_SIHA))
        Me.btnOk = New System.Windows.Forms.Button()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.lblSimeYmd = New System.Windows.Forms.Label()
        Me.lblSimeDate = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblSihskCd = New System.Windows.Forms.Label()
        Me.lblSihskNm1 = New System.Windows.Forms.Label()
        Me.lblSihskNm2 = New System.Windows.Forms.Label()
        Me.TopPanel = New System.Windows.Forms.Panel()
        Me.lblSirMaisu = New System.Windows.Forms.Label()
        Me.lblHakkoKbn = New System.Windows.Forms.Label()
        Me.lblJigyoRm = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lblKonkaiZan = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.lblKonkaiZei = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.lblKonkaiSir_Nuki = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblKurikosi = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lblKonkaiPay = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lblZenkai = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblTokskSeiqSimYmd = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.SpreadGrid = New FarPoint.Win.Spread.FpSpread()
        Me.spd1_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.lblKonkaiSir = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TopPanel.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.SpreadGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spd1_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnOk
        '
        Me.btnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOk.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnOk.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnOk.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnOk.ForeColor = System.Drawing.Color.White
        Me.btnOk.Location = New System.Drawing.Point(702, 5)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(110, 27)
        Me.btnOk.TabIndex = 1
        Me.btnOk.Text = "閉じる(Esc)"
        Me.btnOk.UseVisualStyleBackColor = False
        '
        'lblSimeYmd
        '
        Me.lblSimeYmd.AutoSize = True
        Me.lblSimeYmd.Location = New System.Drawing.Point(117, 14)
        Me.lblSimeYmd.Name = "lblSimeYmd"
        Me.lblSimeYmd.Size = New System.Drawing.Size(77, 13)
        Me.lblSimeYmd.TabIndex = 5
        Me.lblSimeYmd.Text = "9999/99/99"
        '
        'lblSimeDate
        '
        Me.lblSimeDate.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblSimeDate.ForeColor = System.Drawing.Color.Black
        Me.lblSimeDate.Location = New System.Drawing.Point(18, 11)
        Me.lblSimeDate.Name = "lblSimeDate"
        Me.lblSimeDate.Size = New System.Drawing.Size(93, 19)
        Me.lblSimeDate.TabIndex = 42
        Me.lblSimeDate.Text = "締切日"
        Me.lblSimeDate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(18, 33)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(93, 19)
        Me.Label2.TabIndex = 42
        Me.Label2.Text = "支払先"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSihskCd
        '
        Me.lblSihskCd.AutoSize = True
        Me.lblSihskCd.Location = New System.Drawing.Point(117, 36)
        Me.lblSihskCd.Name = "lblSihskCd"
        Me.lblSihskCd.Size = New System.Drawing.Size(105, 13)
        Me.lblSihskCd.TabIndex = 5
        Me.lblSihskCd.Text = "KKKKKKKKKQKKKK"
        '
        'lblSihskNm1
        '
        Me.lblSihskNm1.AutoSize = True
        Me.lblSihskNm1.Location = New System.Drawing.Point(228, 36)
        Me.lblSihskNm1.Name = "lblSihskNm1"
        Me.lblSihskNm1.Size = New System.Drawing.Size(77, 13)
        Me.lblSihskNm1.TabIndex = 5
        Me.lblSihskNm1.Text = "支払先名１"
        '
        'lblSihskNm2
        '
        Me.lblSihskNm2.AutoSize = True
        Me.lblSihskNm2.Location = New System.Drawing.Point(228, 50)
        Me.lblSihskNm2.Name = "lblSihskNm2"
        Me.lblSihskNm2.Size = New System.Drawing.Size(77, 13)
        Me.lblSihskNm2.TabIndex = 5
        Me.lblSihskNm2.Text = "支払先名２"
        '
        'TopPanel
        '
        Me.TopPanel.Controls.Add(Me.lblKonkaiSir)
        Me.TopPanel.Controls.Add(Me.Label3)
        Me.TopPanel.Controls.Add(Me.lblSimeDate)
        Me.TopPanel.Controls.Add(Me.lblSirMaisu)
        Me.TopPanel.Controls.Add(Me.lblHakkoKbn)
        Me.TopPanel.Controls.Add(Me.lblJigyoRm)
        Me.TopPanel.Controls.Add(Me.Label1)
        Me.TopPanel.Controls.Add(Me.Label12)
        Me.TopPanel.Controls.Add(Me.lblKonkaiZan)
        Me.TopPanel.Controls.Add(Me.Label13)
        Me.TopPanel.Controls.Add(Me.lblKonkaiZei)
        Me.TopPanel.Controls.Add(Me.Label11)
        Me.TopPanel.Controls.Add(Me.lblKonkaiSir_Nuki)
        Me.TopPanel.Controls.Add(Me.Label10)
        Me.TopPanel.Controls.Add(Me.lblKurikosi)
        Me.TopPanel.Controls.Add(Me.Label9)
        Me.TopPanel.Controls.Add(Me.lblKonkaiPay)
        Me.TopPanel.Controls.Add(Me.Label8)
        Me.TopPanel.Controls.Add(Me.lblZenkai)
        Me.TopPanel.Controls.Add(Me.Label7)
        Me.TopPanel.Controls.Add(Me.Label6)
        Me.TopPanel.Controls.Add(Me.Label2)
        Me.TopPanel.Controls.Add(Me.lblSimeYmd)
        Me.TopPanel.Controls.Add(Me.lblSihskCd)
        Me.TopPanel.Controls.Add(Me.lblTokskSeiqSimYmd)
        Me.TopPanel.Controls.Add(Me.lblSihskNm1)
        Me.TopPanel.Controls.Add(Me.lblSihskNm2)
        Me.TopPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopPanel.Location = New System.Drawing.Point(0, 0)
        Me.TopPanel.Name = "TopPanel"
        Me.TopPanel.Size = New System.Drawing.Size(820, 129)
        Me.TopPanel.TabIndex = 43
        '
        'lblSirMaisu
        '
        Me.lblSirMaisu.BackColor = System.Drawing.Color.White
        Me.lblSirMaisu.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSirMaisu.ForeColor = System.Drawing.Color.Black
        Me.lblSirMaisu.Location = New System.Drawing.Point(702, 27)
        Me.lblSirMaisu.Name = "lblSirMaisu"
        Me.lblSirMaisu.Size = New System.Drawing.Size(66, 19)
        Me.lblSirMaisu.TabIndex = 42
        Me.lblSirMaisu.Text = "伝票枚数"
        Me.lblSirMaisu.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSirMaisu.Visible = False
        '
        'lblHakkoKbn
        '
        Me.lblHakkoKbn.BackColor = System.Drawing.Color.White
        Me.lblHakkoKbn.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHakkoKbn.ForeColor = System.Drawing.Color.Black
        Me.lblHakkoKbn.Location = New System.Drawing.Point(565, 27)
        Me.lblHakkoKbn.Name = "lblHakkoKbn"
        Me.lblHakkoKbn.Size = New System.Drawing.Size(66, 19)
        Me.lblHakkoKbn.TabIndex = 42
        Me.lblHakkoKbn.Text = "発行区分"
        Me.lblHakkoKbn.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblHakkoKbn.Visible = False
        '
        'lblJigyoRm
        '
        Me.lblJigyoRm.BackColor = System.Drawing.Color.White
        Me.lblJigyoRm.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblJigyoRm.ForeColor = System.Drawing.Color.Black
        Me.lblJigyoRm.Location = New System.Drawing.Point(672, 88)
        Me.lblJigyoRm.Name = "lblJigyoRm"
        Me.lblJigyoRm.Size = New System.Drawing.Size(93, 19)
        Me.lblJigyoRm.TabIndex = 42
        Me.lblJigyoRm.Text = "事業所略名"
        Me.lblJigyoRm.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(702, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(66, 19)
        Me.Label1.TabIndex = 42
        Me.Label1.Text = "伝票枚数"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label1.Visible = False
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label12.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Location = New System.Drawing.Point(565, 8)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(66, 19)
        Me.Label12.TabIndex = 42
        Me.Label12.Text = "発行区分"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label12.Visible = False
        '
        'lblKonkaiZan
        '
        Me.lblKonkaiZan.BackColor = System.Drawing.Color.White
        Me.lblKonkaiZan.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKonkaiZan.ForeColor = System.Drawing.Color.Black
        Me.lblKonkaiZan.Location = New System.Drawing.Point(578, 88)
        Me.lblKonkaiZan.Name = "lblKonkaiZan"
        Me.lblKonkaiZan.Size = New System.Drawing.Size(93, 19)
        Me.lblKonkaiZan.TabIndex = 42
        Me.lblKonkaiZan.Text = "今回支払残"
        Me.lblKonkaiZan.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label13.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Location = New System.Drawing.Point(672, 69)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(93, 19)
        Me.Label13.TabIndex = 42
        Me.Label13.Text = "事業所略名"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKonkaiZei
        '
        Me.lblKonkaiZei.BackColor = System.Drawing.Color.White
        Me.lblKonkaiZei.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKonkaiZei.ForeColor = System.Drawing.Color.Black
        Me.lblKonkaiZei.Location = New System.Drawing.Point(390, 88)
        Me.lblKonkaiZei.Name = "lblKonkaiZei"
        Me.lblKonkaiZei.Size = New System.Drawing.Size(93, 19)
        Me.lblKonkaiZei.TabIndex = 42
        Me.lblKonkaiZei.Text = "消費税額"
        Me.lblKonkaiZei.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label11.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(578, 69)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(93, 19)
        Me.Label11.TabIndex = 42
        Me.Label11.Text = "今回支払残"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKonkaiSir_Nuki
        '
        Me.lblKonkaiSir_Nuki.BackColor = System.Drawing.Color.White
        Me.lblKonkaiSir_Nuki.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKonkaiSir_Nuki.ForeColor = System.Drawing.Color.Black
        Me.lblKonkaiSir_Nuki.Location = New System.Drawing.Point(297, 88)
        Me.lblKonkaiSir_Nuki.Name = "lblKonkaiSir_Nuki"
        Me.lblKonkaiSir_Nuki.Size = New System.Drawing.Size(93, 19)
        Me.lblKonkaiSir_Nuki.TabIndex = 42
        Me.lblKonkaiSir_Nuki.Text = "仕入額(税抜)"
        Me.lblKonkaiSir_Nuki.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(390, 69)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(93, 19)
        Me.Label10.TabIndex = 42
        Me.Label10.Text = "消費税額"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKurikosi
        '
        Me.lblKurikosi.BackColor = System.Drawing.Color.White
        Me.lblKurikosi.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKurikosi.ForeColor = System.Drawing.Color.Black
        Me.lblKurikosi.Location = New System.Drawing.Point(204, 88)
        Me.lblKurikosi.Name = "lblKurikosi"
        Me.lblKurikosi.Size = New System.Drawing.Size(93, 19)
        Me.lblKurikosi.TabIndex = 42
        Me.lblKurikosi.Text = "繰越金額"
        Me.lblKurikosi.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(297, 69)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(93, 19)
        Me.Label9.TabIndex = 42
        Me.Label9.Text = "仕入額(税抜)"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKonkaiPay
        '
        Me.lblKonkaiPay.BackColor = System.Drawing.Color.White
        Me.lblKonkaiPay.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKonkaiPay.ForeColor = System.Drawing.Color.Black
        Me.lblKonkaiPay.Location = New System.Drawing.Point(111, 88)
        Me.lblKonkaiPay.Name = "lblKonkaiPay"
        Me.lblKonkaiPay.Size = New System.Drawing.Size(93, 19)
        Me.lblKonkaiPay.TabIndex = 42
        Me.lblKonkaiPay.Text = "今回支払額"
        Me.lblKonkaiPay.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(204, 69)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(93, 19)
        Me.Label8.TabIndex = 42
        Me.Label8.Text = "繰越金額"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblZenkai
        '
        Me.lblZenkai.BackColor = System.Drawing.Color.White
        Me.lblZenkai.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblZenkai.ForeColor = System.Drawing.Color.Black
        Me.lblZenkai.Location = New System.Drawing.Point(18, 88)
        Me.lblZenkai.Name = "lblZenkai"
        Me.lblZenkai.Size = New System.Drawing.Size(93, 19)
        Me.lblZenkai.TabIndex = 42
        Me.lblZenkai.Text = "前回支払残"
        Me.lblZenkai.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(111, 69)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(93, 19)
        Me.Label7.TabIndex = 42
        Me.Label7.Text = "今回支払額"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(18, 69)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(93, 19)
        Me.Label6.TabIndex = 42
        Me.Label6.Text = "前回支払残"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTokskSeiqSimYmd
        '
        Me.lblTokskSeiqSimYmd.AutoSize = True
        Me.lblTokskSeiqSimYmd.Location = New System.Drawing.Point(543, 46)
        Me.lblTokskSeiqSimYmd.Name = "lblTokskSeiqSimYmd"
        Me.lblTokskSeiqSimYmd.Size = New System.Drawing.Size(119, 13)
        Me.lblTokskSeiqSimYmd.TabIndex = 5
        Me.lblTokskSeiqSimYmd.Text = "(99月99日締切分)"
        Me.lblTokskSeiqSimYmd.Visible = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnOk)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 244)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(820, 39)
        Me.Panel1.TabIndex = 43
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.SpreadGrid)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 129)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(820, 115)
        Me.Panel2.TabIndex = 43
        '
        'SpreadGrid
        '
        Me.SpreadGrid.AccessibleDescription = "SpreadGrid, Sheet1, Row 0, Column 0, "
        Me.SpreadGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SpreadGrid.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.SpreadGrid.Location = New System.Drawing.Point(0, 0)
        Me.SpreadGrid.Name = "SpreadGrid"
        Me.SpreadGrid.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SpreadGrid.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spd1_Sheet1})
        Me.SpreadGrid.Size = New System.Drawing.Size(820, 115)
        Me.SpreadGrid.TabIndex = 3
        '
        'spd1_Sheet1
        '
        Me.spd1_Sheet1.Reset()
        Me.spd1_Sheet1.SheetName = "Sheet1"
        Me.spd1_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spd1_Sheet1.ColumnCount = 13
        Me.spd1_Sheet1.RowCount = 2
        Me.spd1_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spd1_Sheet1.Cells.Get(0, 2).Value = "9999/99/99"
        Me.spd1_Sheet1.Cells.Get(0, 3).ParseFormatString = "n"
        Me.spd1_Sheet1.Cells.Get(0, 3).Value = 999999999
        Me.spd1_Sheet1.Cells.Get(0, 4).Value = "ＫＫＫ"
        Me.spd1_Sheet1.Cells.Get(0, 5).Value = "ＫＫＫＫＫＫＫＫＫQＫＫＫＫＫＫＫＫＫQ"
        Me.spd1_Sheet1.Cells.Get(0, 6).Value = "ＫＫ"
        Me.spd1_Sheet1.Cells.Get(0, 7).Value = New Decimal(New Integer() {999, 0, 0, 0})
        Me.spd1_Sheet1.Cells.Get(0, 8).Value = New Decimal(New Integer() {-727379969, 232, 0, 0})
        Me.spd1_Sheet1.Cells.Get(0, 9).Value = New Decimal(New Integer() {-727379969, 232, 0, 0})
        Me.spd1_Sheet1.Cells.Get(0, 10).Value = New Decimal(New Integer() {-727379969, 232, 0, 0})
        Me.spd1_Sheet1.Cells.Get(0, 11).Value = New Decimal(New Integer() {-727379969, 232, 0, 0})
        Me.spd1_Sheet1.Cells.Get(0, 12).Value = "ＫＫＫＫＫＫＫＫＫQ"
        Me.spd1_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spd1_Sheet1.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Sheet1.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Sheet1.ColumnFooter.DefaultStyle.Locked = False
        Me.spd1_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Sheet1.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spd1_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spd1_Sheet1.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Sheet1.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Sheet1.ColumnFooterSheetCornerStyle.Locked = False
        Me.spd1_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Sheet1.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "伝票分類"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "DataNo"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 2).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "日付"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 3).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "伝票番号"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 4).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "伝区"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 5).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!)
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "品名"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 6).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!)
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "課税"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "税率"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 8).Value = "数量"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 9).Value = "単価"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 10).Value = "仕入金額"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 11).Value = "支払額"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 12).Value = "仕入先略名"
        Me.spd1_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Inherit
        Me.spd1_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.spd1_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Inherit
        Me.spd1_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Inherit
        Me.spd1_Sheet1.ColumnHeader.Rows.Get(0).Height = 22.0!
        Me.spd1_Sheet1.Columns.Get(2).CellType = CellType9
        Me.spd1_Sheet1.Columns.Get(2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Sheet1.Columns.Get(2).Label = "日付"
        Me.spd1_Sheet1.Columns.Get(2).Locked = True
        Me.spd1_Sheet1.Columns.Get(2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(2).Width = 79.0!
        Me.spd1_Sheet1.Columns.Get(3).CellType = CellType10
        Me.spd1_Sheet1.Columns.Get(3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Sheet1.Columns.Get(3).Label = "伝票番号"
        Me.spd1_Sheet1.Columns.Get(3).Locked = True
        Me.spd1_Sheet1.Columns.Get(3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(3).Width = 78.0!
        Me.spd1_Sheet1.Columns.Get(4).CellType = CellType11
        Me.spd1_Sheet1.Columns.Get(4).Label = "伝区"
        Me.spd1_Sheet1.Columns.Get(4).Locked = True
        Me.spd1_Sheet1.Columns.Get(4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(4).Width = 56.0!
        Me.spd1_Sheet1.Columns.Get(5).CellType = CellType12
        Me.spd1_Sheet1.Columns.Get(5).Label = "品名"
        Me.spd1_Sheet1.Columns.Get(5).Locked = True
        Me.spd1_Sheet1.Columns.Get(5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(5).Width = 277.0!
        Me.spd1_Sheet1.Columns.Get(6).CellType = CellType13
        Me.spd1_Sheet1.Columns.Get(6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(6).Label = "課税"
        Me.spd1_Sheet1.Columns.Get(6).Locked = True
        Me.spd1_Sheet1.Columns.Get(6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(6).Width = 39.0!
        CellType14.DecimalPlaces = 0
        CellType14.MaximumValue = New Decimal(New Integer() {276447231, 23283, 0, 131072})
        CellType14.MinimumValue = New Decimal(New Integer() {276447231, 23283, 0, -2147352576})
        CellType14.Separator = ","
        CellType14.ShowCurrencySymbol = False
        CellType14.ShowSeparator = True
        Me.spd1_Sheet1.Columns.Get(7).CellType = CellType14
        Me.spd1_Sheet1.Columns.Get(7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Sheet1.Columns.Get(7).Label = "税率"
        Me.spd1_Sheet1.Columns.Get(7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(7).Width = 39.0!
        CellType15.DecimalPlaces = 0
        CellType15.MaximumValue = New Decimal(New Integer() {276447231, 23283, 0, 131072})
        CellType15.MinimumValue = New Decimal(New Integer() {276447231, 23283, 0, -2147352576})
        CellType15.Separator = ","
        CellType15.ShowCurrencySymbol = False
        CellType15.ShowSeparator = True
        Me.spd1_Sheet1.Columns.Get(8).CellType = CellType15
        Me.spd1_Sheet1.Columns.Get(8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Sheet1.Columns.Get(8).Label = "数量"
        Me.spd1_Sheet1.Columns.Get(8).Locked = True
        Me.spd1_Sheet1.Columns.Get(8).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(8).Width = 85.0!
        CellType16.DecimalPlaces = 0
        CellType16.MaximumValue = New Decimal(New Integer() {276447231, 23283, 0, 131072})
        CellType16.MinimumValue = New Decimal(New Integer() {276447231, 23283, 0, -2147352576})
        CellType16.Separator = ","
        CellType16.ShowCurrencySymbol = False
        CellType16.ShowSeparator = True
        Me.spd1_Sheet1.Columns.Get(9).CellType = CellType16
        Me.spd1_Sheet1.Columns.Get(9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Sheet1.Columns.Get(9).Label = "単価"
        Me.spd1_Sheet1.Columns.Get(9).Locked = True
        Me.spd1_Sheet1.Columns.Get(9).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(9).Width = 100.0!
        CellType17.DecimalPlaces = 0
        CellType17.MaximumValue = New Decimal(New Integer() {276447231, 23283, 0, 131072})
        CellType17.MinimumValue = New Decimal(New Integer() {276447231, 23283, 0, -2147352576})
        CellType17.Separator = ","
        CellType17.ShowCurrencySymbol = False
        CellType17.ShowSeparator = True
        Me.spd1_Sheet1.Columns.Get(10).CellType = CellType17
        Me.spd1_Sheet1.Columns.Get(10).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Sheet1.Columns.Get(10).Label = "仕入金額"
        Me.spd1_Sheet1.Columns.Get(10).Locked = True
        Me.spd1_Sheet1.Columns.Get(10).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(10).Width = 90.0!
        CellType18.DecimalPlaces = 0
        CellType18.MaximumValue = New Decimal(New Integer() {276447231, 23283, 0, 131072})
        CellType18.MinimumValue = New Decimal(New Integer() {276447231, 23283, 0, -2147352576})
        CellType18.Separator = ","
        CellType18.ShowCurrencySymbol = False
        CellType18.ShowSeparator = True
        Me.spd1_Sheet1.Columns.Get(11).CellType = CellType18
        Me.spd1_Sheet1.Columns.Get(11).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Sheet1.Columns.Get(11).Label = "支払額"
        Me.spd1_Sheet1.Columns.Get(11).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(11).Width = 90.0!
        Me.spd1_Sheet1.Columns.Get(12).CellType = CellType19
        Me.spd1_Sheet1.Columns.Get(12).Label = "仕入先略名"
        Me.spd1_Sheet1.Columns.Get(12).Locked = True
        Me.spd1_Sheet1.Columns.Get(12).Width = 150.0!
        Me.spd1_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spd1_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Sheet1.DefaultStyle.Locked = False
        Me.spd1_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.spd1_Sheet1.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Sheet1.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Sheet1.FilterBar.DefaultStyle.Locked = False
        Me.spd1_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spd1_Sheet1.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spd1_Sheet1.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Sheet1.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Sheet1.FilterBarHeaderStyle.Locked = False
        Me.spd1_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spd1_Sheet1.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spd1_Sheet1.Protect = True
        Me.spd1_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.spd1_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Inherit
        Me.spd1_Sheet1.RowHeader.Columns.Get(0).Width = 42.0!
        Me.spd1_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.spd1_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Inherit
        Me.spd1_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Inherit
        Me.spd1_Sheet1.RowHeader.Visible = False
        Me.spd1_Sheet1.Rows.Default.Height = 18.0!
        Me.spd1_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Sheet1.SheetCornerStyle.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.spd1_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Sheet1.SheetCornerStyle.Locked = False
        Me.spd1_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Inherit
        Me.spd1_Sheet1.VisualStyles = FarPoint.Win.VisualStyles.Inherit
        Me.spd1_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'lblKonkaiSir
        '
        Me.lblKonkaiSir.BackColor = System.Drawing.Color.White
        Me.lblKonkaiSir.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKonkaiSir.ForeColor = System.Drawing.Color.Black
        Me.lblKonkaiSir.Location = New System.Drawing.Point(484, 88)
        Me.lblKonkaiSir.Name = "lblKonkaiSir"
        Me.lblKonkaiSir.Size = New System.Drawing.Size(93, 19)
        Me.lblKonkaiSir.TabIndex = 43
        Me.lblKonkaiSir.Text = "今回仕入額"
        Me.lblKonkaiSir.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(484, 69)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(93, 19)
        Me.Label3.TabIndex = 44
        Me.Label3.Text = "今回仕入額"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FRM_FK26_SIHA
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.CancelButton = Me.btnOk
        Me.ClientSize = New System.Drawing.Size(820, 283)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.TopPanel)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "FRM_FK26_SIHA"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "支払明細"
        Me.TopPanel.ResumeLayout(False)
        Me.TopPanel.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        CType(Me.SpreadGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spd1_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents lblSimeYmd As System.Windows.Forms.Label
    Friend WithEvents lblSimeDate As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblSihskCd As System.Windows.Forms.Label
    Friend WithEvents lblSihskNm1 As System.Windows.Forms.Label
    Friend WithEvents lblSihskNm2 As System.Windows.Forms.Label
    Friend WithEvents TopPanel As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents SpreadGrid As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spd1_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblHakkoKbn As System.Windows.Forms.Label
    Friend WithEvents lblJigyoRm As System.Windows.Forms.Label
    Friend WithEvents lblKonkaiZan As System.Windows.Forms.Label
    Friend WithEvents lblKonkaiZei As System.Windows.Forms.Label
    Friend WithEvents lblKonkaiSir_Nuki As System.Windows.Forms.Label
    Friend WithEvents lblKurikosi As System.Windows.Forms.Label
    Friend WithEvents lblKonkaiPay As System.Windows.Forms.Label
    Friend WithEvents lblZenkai As System.Windows.Forms.Label
    Friend WithEvents lblTokskSeiqSimYmd As System.Windows.Forms.Label
    Friend WithEvents lblSirMaisu As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblKonkaiSir As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
End Class
