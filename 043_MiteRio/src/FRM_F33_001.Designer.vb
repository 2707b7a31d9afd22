<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_F33_001
    Inherits MiteRio.FRM_COM01_001

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_F33_001))
        Me.pnlObject = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txtLotRenban = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtJurTaniNm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtSurTaniNm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtKikaku = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtSellByYmd = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.txtInOutYmd = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.txtBikou2 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtBikou1 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtJurTanka = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.DropDownButton3 = New GrapeCity.Win.Editors.DropDownButton()
        Me.txtSurTanka = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.DropDownButton2 = New GrapeCity.Win.Editors.DropDownButton()
        Me.txtLotNo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtTitleKikaku = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.pnlHd = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.lblTitle_Lot = New System.Windows.Forms.Label()
        Me.txtSearch_HinCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblSearch_HinRm = New System.Windows.Forms.Label()
        Me.lblFukumu = New System.Windows.Forms.Label()
        Me.txtSearch_LotNo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblTitle_Hin = New System.Windows.Forms.Label()
        Me.lblSearch_SoukoRm = New System.Windows.Forms.Label()
        Me.txtSearch_SoukoCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblTitle_Souko = New System.Windows.Forms.Label()
        Me.DropDownButton1 = New GrapeCity.Win.Editors.DropDownButton()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.Ani_ProgressRev1 = New MiteRio.Ani_ProgressRev()
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.pnlObject.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.txtLotRenban, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtJurTaniNm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSurTaniNm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKikaku, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSellByYmd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtInOutYmd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBikou2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBikou1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtJurTanka, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSurTanka, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLotNo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHd.SuspendLayout()
        CType(Me.txtSearch_HinCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSearch_LotNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSearch_SoukoCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.Location = New System.Drawing.Point(0, 406)
        Me.pnlFoot.Size = New System.Drawing.Size(785, 42)
        '
        'btnF5
        '
        Me.btnF5.TabIndex = 0
        Me.btnF5.Text = "実行"
        '
        'btnF6
        '
        Me.btnF6.TabIndex = 1
        Me.btnF6.Text = ""
        '
        'btnF12
        '
        Me.btnF12.TabIndex = 7
        '
        'btnF7
        '
        Me.btnF7.TabIndex = 2
        Me.btnF7.Text = ""
        '
        'btnF11
        '
        Me.btnF11.TabIndex = 6
        Me.btnF11.Text = "出力"
        '
        'btnF8
        '
        Me.btnF8.TabIndex = 3
        Me.btnF8.Text = ""
        '
        'btnF10
        '
        Me.btnF10.TabIndex = 5
        Me.btnF10.Text = "履歴"
        '
        'btnF9
        '
        Me.btnF9.TabIndex = 4
        Me.btnF9.Text = ""
        '
        'pnlTitle
        '
        Me.pnlTitle.Controls.Add(Me.Ani_ProgressRev1)
        Me.pnlTitle.Size = New System.Drawing.Size(785, 34)
        Me.pnlTitle.Controls.SetChildIndex(Me.lblFrmTitle, 0)
        Me.pnlTitle.Controls.SetChildIndex(Me.Ani_ProgressRev1, 0)
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.Text = "ＬＯＴ情報変更"
        '
        'pnl1
        '
        Me.pnl1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.pnl1.Controls.Add(Me.pnlObject)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(785, 372)
        '
        'pnlObject
        '
        Me.pnlObject.Controls.Add(Me.Panel1)
        Me.pnlObject.Controls.Add(Me.pnlHd)
        Me.pnlObject.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlObject.Location = New System.Drawing.Point(0, 0)
        Me.pnlObject.Name = "pnlObject"
        Me.pnlObject.Size = New System.Drawing.Size(785, 372)
        Me.pnlObject.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.txtLotRenban)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.txtJurTaniNm)
        Me.Panel1.Controls.Add(Me.txtSurTaniNm)
        Me.Panel1.Controls.Add(Me.txtKikaku)
        Me.Panel1.Controls.Add(Me.txtSellByYmd)
        Me.Panel1.Controls.Add(Me.txtInOutYmd)
        Me.Panel1.Controls.Add(Me.txtBikou2)
        Me.Panel1.Controls.Add(Me.txtBikou1)
        Me.Panel1.Controls.Add(Me.txtJurTanka)
        Me.Panel1.Controls.Add(Me.txtSurTanka)
        Me.Panel1.Controls.Add(Me.txtLotNo)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.txtTitleKikaku)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.Label15)
        Me.Panel1.Controls.Add(Me.Label14)
        Me.Panel1.Controls.Add(Me.Label13)
        Me.Panel1.Controls.Add(Me.Label12)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 94)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(785, 278)
        Me.Panel1.TabIndex = 1
        '
        'txtLotRenban
        '
        Me.txtLotRenban.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Allow
        Me.txtLotRenban.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cell
        Me.txtLotRenban.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtLotRenban.BackColor = System.Drawing.Color.White
        Me.txtLotRenban.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtLotRenban.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtLotRenban.DisabledForeColor = System.Drawing.SystemColors.ControlText
        Me.txtLotRenban.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Protection
        Me.txtLotRenban.Enabled = False
        Me.txtLotRenban.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtLotRenban.ForeColor = System.Drawing.Color.Black
        Me.txtLotRenban.Format = "H"
        Me.txtLotRenban.HighlightText = True
        Me.txtLotRenban.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtLotRenban.Location = New System.Drawing.Point(292, 21)
        Me.txtLotRenban.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtLotRenban.Name = "txtLotRenban"
        Me.txtLotRenban.Size = New System.Drawing.Size(120, 19)
        Me.txtLotRenban.TabIndex = 69
        Me.txtLotRenban.Text = "123456789012"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(215, 21)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(77, 19)
        Me.Label8.TabIndex = 70
        Me.Label8.Text = "LOT連番"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtJurTaniNm
        '
        Me.txtJurTaniNm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Allow
        Me.txtJurTaniNm.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cell
        Me.txtJurTaniNm.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtJurTaniNm.BackColor = System.Drawing.Color.White
        Me.txtJurTaniNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtJurTaniNm.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtJurTaniNm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Protection
        Me.txtJurTaniNm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtJurTaniNm.ForeColor = System.Drawing.Color.Black
        Me.txtJurTaniNm.HighlightText = True
        Me.txtJurTaniNm.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtJurTaniNm.Location = New System.Drawing.Point(89, 166)
        Me.txtJurTaniNm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtJurTaniNm.Name = "txtJurTaniNm"
        Me.txtJurTaniNm.Size = New System.Drawing.Size(45, 19)
        Me.txtJurTaniNm.TabIndex = 6
        Me.txtJurTaniNm.Text = "ＫＫ"
        '
        'txtSurTaniNm
        '
        Me.txtSurTaniNm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Allow
        Me.txtSurTaniNm.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cell
        Me.txtSurTaniNm.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSurTaniNm.BackColor = System.Drawing.Color.White
        Me.txtSurTaniNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSurTaniNm.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtSurTaniNm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Protection
        Me.txtSurTaniNm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtSurTaniNm.ForeColor = System.Drawing.Color.Black
        Me.txtSurTaniNm.HighlightText = True
        Me.txtSurTaniNm.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtSurTaniNm.Location = New System.Drawing.Point(89, 144)
        Me.txtSurTaniNm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSurTaniNm.Name = "txtSurTaniNm"
        Me.txtSurTaniNm.Size = New System.Drawing.Size(45, 19)
        Me.txtSurTaniNm.TabIndex = 5
        Me.txtSurTaniNm.Text = "ＫＫ"
        '
        'txtKikaku
        '
        Me.txtKikaku.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Allow
        Me.txtKikaku.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cell
        Me.txtKikaku.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtKikaku.BackColor = System.Drawing.Color.White
        Me.txtKikaku.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKikaku.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKikaku.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Protection
        Me.txtKikaku.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtKikaku.ForeColor = System.Drawing.Color.Black
        Me.txtKikaku.HighlightText = True
        Me.txtKikaku.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtKikaku.Location = New System.Drawing.Point(89, 78)
        Me.txtKikaku.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKikaku.Name = "txtKikaku"
        Me.txtKikaku.Size = New System.Drawing.Size(303, 19)
        Me.txtKikaku.TabIndex = 2
        Me.txtKikaku.Text = "ＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫＫＫＫＫＱ"
        '
        'txtSellByYmd
        '
        Me.txtSellByYmd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Allow
        Me.txtSellByYmd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSellByYmd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtSellByYmd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtSellByYmd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSellByYmd.Location = New System.Drawing.Point(89, 188)
        Me.txtSellByYmd.Name = "txtSellByYmd"
        Me.txtSellByYmd.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Revert
        Me.txtSellByYmd.orgMaxValue = "9999/12/31"
        Me.txtSellByYmd.orgMinValue = "0001/01/01"
        Me.txtSellByYmd.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.GcShortcut1.SetShortcuts(Me.txtSellByYmd, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.F2, System.Windows.Forms.Keys.F5, (System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Enter)}, New Object() {Me.txtSellByYmd, Me.txtSellByYmd, Me.txtSellByYmd}, New String() {"ShortcutClear", "SetNow", "ApplyRecommendedValue"}))
        Me.txtSellByYmd.Size = New System.Drawing.Size(119, 19)
        Me.txtSellByYmd.Spin.AllowSpin = False
        Me.txtSellByYmd.Spin.SpinOnKeys = False
        Me.txtSellByYmd.Spin.SpinOnWheel = False
        Me.txtSellByYmd.Spin.Wrap = False
        Me.txtSellByYmd.TabIndex = 7
        Me.txtSellByYmd.Value = New Date(2022, 10, 25, 17, 1, 49, 0)
        '
        'txtInOutYmd
        '
        Me.txtInOutYmd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Allow
        Me.txtInOutYmd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtInOutYmd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtInOutYmd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtInOutYmd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtInOutYmd.Location = New System.Drawing.Point(89, 56)
        Me.txtInOutYmd.Name = "txtInOutYmd"
        Me.txtInOutYmd.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Revert
        Me.txtInOutYmd.orgMaxValue = "9999/12/31"
        Me.txtInOutYmd.orgMinValue = "0001/01/01"
        Me.txtInOutYmd.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.GcShortcut1.SetShortcuts(Me.txtInOutYmd, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.F2, System.Windows.Forms.Keys.F5, (System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Enter)}, New Object() {Me.txtInOutYmd, Me.txtInOutYmd, Me.txtInOutYmd}, New String() {"ShortcutClear", "SetNow", "ApplyRecommendedValue"}))
        Me.txtInOutYmd.Size = New System.Drawing.Size(119, 19)
        Me.txtInOutYmd.Spin.AllowSpin = False
        Me.txtInOutYmd.Spin.SpinOnKeys = False
        Me.txtInOutYmd.Spin.SpinOnWheel = False
        Me.txtInOutYmd.Spin.Wrap = False
        Me.txtInOutYmd.TabIndex = 1
        Me.txtInOutYmd.Value = New Date(2022, 10, 25, 17, 1, 49, 0)
        '
        'txtBikou2
        '
        Me.txtBikou2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Allow
        Me.txtBikou2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cell
        Me.txtBikou2.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtBikou2.BackColor = System.Drawing.Color.White
        Me.txtBikou2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtBikou2.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtBikou2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Protection
        Me.txtBikou2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtBikou2.ForeColor = System.Drawing.Color.Black
        Me.txtBikou2.HighlightText = True
        Me.txtBikou2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtBikou2.Location = New System.Drawing.Point(89, 232)
        Me.txtBikou2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtBikou2.Name = "txtBikou2"
        Me.txtBikou2.Size = New System.Drawing.Size(162, 19)
        Me.txtBikou2.TabIndex = 9
        Me.txtBikou2.Text = "ＫＫＫＫＫＫＫＫＫＱ"
        '
        'txtBikou1
        '
        Me.txtBikou1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Allow
        Me.txtBikou1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cell
        Me.txtBikou1.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtBikou1.BackColor = System.Drawing.Color.White
        Me.txtBikou1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtBikou1.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtBikou1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Protection
        Me.txtBikou1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtBikou1.ForeColor = System.Drawing.Color.Black
        Me.txtBikou1.HighlightText = True
        Me.txtBikou1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtBikou1.Location = New System.Drawing.Point(89, 210)
        Me.txtBikou1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtBikou1.Name = "txtBikou1"
        Me.txtBikou1.Size = New System.Drawing.Size(162, 19)
        Me.txtBikou1.TabIndex = 8
        Me.txtBikou1.Text = "ＫＫＫＫＫＫＫＫＫＱ"
        '
        'txtJurTanka
        '
        Me.txtJurTanka.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Allow
        Me.txtJurTanka.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtJurTanka.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtJurTanka.Fields.IntegerPart.MinDigits = 1
        Me.txtJurTanka.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtJurTanka.HighlightText = True
        Me.txtJurTanka.Location = New System.Drawing.Point(89, 122)
        Me.txtJurTanka.Name = "txtJurTanka"
        Me.txtJurTanka.orgDisableArrowKeys = False
        Me.txtJurTanka.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Revert
        Me.txtJurTanka.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtJurTanka.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.GcShortcut1.SetShortcuts(Me.txtJurTanka, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.F2, System.Windows.Forms.Keys.Subtract, System.Windows.Forms.Keys.OemMinus, (System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Enter)}, New Object() {Me.txtJurTanka, Me.txtJurTanka, Me.txtJurTanka, Me.txtJurTanka}, New String() {"SetZero", "SwitchSign", "SwitchSign", "ApplyRecommendedValue"}))
        Me.txtJurTanka.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton3})
        Me.txtJurTanka.Size = New System.Drawing.Size(120, 19)
        Me.txtJurTanka.Spin.AllowSpin = False
        Me.txtJurTanka.Spin.SpinOnKeys = False
        Me.txtJurTanka.Spin.SpinOnWheel = False
        Me.txtJurTanka.Spin.Wrap = False
        Me.txtJurTanka.TabIndex = 4
        '
        'DropDownButton3
        '
        Me.DropDownButton3.Name = "DropDownButton3"
        '
        'txtSurTanka
        '
        Me.txtSurTanka.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Allow
        Me.txtSurTanka.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtSurTanka.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtSurTanka.Fields.IntegerPart.MinDigits = 1
        Me.txtSurTanka.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtSurTanka.HighlightText = True
        Me.txtSurTanka.Location = New System.Drawing.Point(89, 100)
        Me.txtSurTanka.Name = "txtSurTanka"
        Me.txtSurTanka.orgDisableArrowKeys = False
        Me.txtSurTanka.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Revert
        Me.txtSurTanka.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtSurTanka.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.GcShortcut1.SetShortcuts(Me.txtSurTanka, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.F2, System.Windows.Forms.Keys.Subtract, System.Windows.Forms.Keys.OemMinus, (System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Enter)}, New Object() {Me.txtSurTanka, Me.txtSurTanka, Me.txtSurTanka, Me.txtSurTanka}, New String() {"SetZero", "SwitchSign", "SwitchSign", "ApplyRecommendedValue"}))
        Me.txtSurTanka.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton2})
        Me.txtSurTanka.Size = New System.Drawing.Size(120, 19)
        Me.txtSurTanka.Spin.AllowSpin = False
        Me.txtSurTanka.Spin.SpinOnKeys = False
        Me.txtSurTanka.Spin.SpinOnWheel = False
        Me.txtSurTanka.Spin.Wrap = False
        Me.txtSurTanka.TabIndex = 3
        '
        'DropDownButton2
        '
        Me.DropDownButton2.Name = "DropDownButton2"
        '
        'txtLotNo
        '
        Me.txtLotNo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Allow
        Me.txtLotNo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cell
        Me.txtLotNo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtLotNo.BackColor = System.Drawing.Color.White
        Me.txtLotNo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtLotNo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtLotNo.DisabledForeColor = System.Drawing.SystemColors.ControlText
        Me.txtLotNo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Protection
        Me.txtLotNo.Enabled = False
        Me.txtLotNo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtLotNo.ForeColor = System.Drawing.Color.Black
        Me.txtLotNo.Format = "H"
        Me.txtLotNo.HighlightText = True
        Me.txtLotNo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtLotNo.Location = New System.Drawing.Point(89, 21)
        Me.txtLotNo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtLotNo.Name = "txtLotNo"
        Me.txtLotNo.Size = New System.Drawing.Size(120, 19)
        Me.txtLotNo.TabIndex = 0
        Me.txtLotNo.Text = "123456789012"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(12, 166)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(77, 19)
        Me.Label5.TabIndex = 68
        Me.Label5.Text = "重量単位"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(12, 144)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(77, 19)
        Me.Label7.TabIndex = 67
        Me.Label7.Text = "数量単位"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTitleKikaku
        '
        Me.txtTitleKikaku.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.txtTitleKikaku.Location = New System.Drawing.Point(12, 78)
        Me.txtTitleKikaku.Name = "txtTitleKikaku"
        Me.txtTitleKikaku.Size = New System.Drawing.Size(77, 19)
        Me.txtTitleKikaku.TabIndex = 64
        Me.txtTitleKikaku.Text = "規格型番"
        Me.txtTitleKikaku.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(12, 188)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(77, 19)
        Me.Label4.TabIndex = 62
        Me.Label4.Text = "賞味期限"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(12, 56)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(77, 19)
        Me.Label6.TabIndex = 60
        Me.Label6.Text = "入庫日"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label15.Location = New System.Drawing.Point(12, 232)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(77, 19)
        Me.Label15.TabIndex = 59
        Me.Label15.Text = "備考２"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label14.Location = New System.Drawing.Point(12, 210)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(77, 19)
        Me.Label14.TabIndex = 57
        Me.Label14.Text = "備考"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label13.Location = New System.Drawing.Point(12, 122)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(77, 19)
        Me.Label13.TabIndex = 56
        Me.Label13.Text = "重量単価"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label12.Location = New System.Drawing.Point(12, 100)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(77, 19)
        Me.Label12.TabIndex = 54
        Me.Label12.Text = "数量単価"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(12, 21)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(77, 19)
        Me.Label3.TabIndex = 39
        Me.Label3.Text = "LOTNo"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(9, 6)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(63, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "変更内容"
        '
        'pnlHd
        '
        Me.pnlHd.Controls.Add(Me.Label1)
        Me.pnlHd.Controls.Add(Me.btnSearch)
        Me.pnlHd.Controls.Add(Me.lblTitle_Lot)
        Me.pnlHd.Controls.Add(Me.txtSearch_HinCd)
        Me.pnlHd.Controls.Add(Me.lblFukumu)
        Me.pnlHd.Controls.Add(Me.lblSearch_HinRm)
        Me.pnlHd.Controls.Add(Me.txtSearch_LotNo)
        Me.pnlHd.Controls.Add(Me.lblTitle_Hin)
        Me.pnlHd.Controls.Add(Me.lblSearch_SoukoRm)
        Me.pnlHd.Controls.Add(Me.txtSearch_SoukoCd)
        Me.pnlHd.Controls.Add(Me.lblTitle_Souko)
        Me.pnlHd.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHd.Location = New System.Drawing.Point(0, 0)
        Me.pnlHd.Name = "pnlHd"
        Me.pnlHd.Size = New System.Drawing.Size(785, 94)
        Me.pnlHd.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(105, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "対象ロット検索"
        '
        'btnSearch
        '
        Me.btnSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSearch.ForeColor = System.Drawing.Color.White
        Me.btnSearch.Location = New System.Drawing.Point(449, 35)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(100, 27)
        Me.btnSearch.TabIndex = 3
        Me.btnSearch.Text = "検索(F1)"
        Me.btnSearch.UseVisualStyleBackColor = False
        '
        'lblTitle_Lot
        '
        Me.lblTitle_Lot.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTitle_Lot.Location = New System.Drawing.Point(15, 24)
        Me.lblTitle_Lot.Name = "lblTitle_Lot"
        Me.lblTitle_Lot.Size = New System.Drawing.Size(77, 19)
        Me.lblTitle_Lot.TabIndex = 37
        Me.lblTitle_Lot.Text = "LOTNo"
        Me.lblTitle_Lot.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtSearch_HinCd
        '
        Me.txtSearch_HinCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Allow
        Me.txtSearch_HinCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cell
        Me.txtSearch_HinCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSearch_HinCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSearch_HinCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtSearch_HinCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Protection
        Me.txtSearch_HinCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtSearch_HinCd.Format = "Aa9#"
        Me.txtSearch_HinCd.HighlightText = True
        Me.txtSearch_HinCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSearch_HinCd.Location = New System.Drawing.Point(92, 68)
        Me.txtSearch_HinCd.MaxLength = 14
        Me.txtSearch_HinCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSearch_HinCd.Name = "txtSearch_HinCd"
        Me.txtSearch_HinCd.orgInvalidCdClear = True
        Me.txtSearch_HinCd.orgLabelNm1 = Nothing
        Me.txtSearch_HinCd.orgLabelNm2 = Nothing
        Me.txtSearch_HinCd.orgLabelRm = Me.lblSearch_HinRm
        Me.txtSearch_HinCd.orgNeedKeyDownSansyo = True
        Me.txtSearch_HinCd.orgNeedValidCheck = True
        Me.txtSearch_HinCd.orgNeedZaikoYou = False
        Me.txtSearch_HinCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtSearch_HinCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin
        Me.txtSearch_HinCd.Size = New System.Drawing.Size(162, 19)
        Me.txtSearch_HinCd.TabIndex = 2
        Me.txtSearch_HinCd.Text = "12345678901234"
        '
        'lblSearch_HinRm
        '
        Me.lblSearch_HinRm.AutoSize = True
        Me.lblSearch_HinRm.Location = New System.Drawing.Point(259, 71)
        Me.lblSearch_HinRm.Name = "lblSearch_HinRm"
        Me.lblSearch_HinRm.Size = New System.Drawing.Size(133, 13)
        Me.lblSearch_HinRm.TabIndex = 44
        Me.lblSearch_HinRm.Text = "商品略名ＫＫＫＫＱ"
        '
        'lblFukumu
        '
        Me.lblFukumu.AutoSize = True
        Me.lblFukumu.Location = New System.Drawing.Point(194, 27)
        Me.lblFukumu.Name = "lblFukumu"
        Me.lblFukumu.Size = New System.Drawing.Size(49, 13)
        Me.lblFukumu.TabIndex = 38
        Me.lblFukumu.Text = "を含む"
        '
        'txtSearch_LotNo
        '
        Me.txtSearch_LotNo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Allow
        Me.txtSearch_LotNo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cell
        Me.txtSearch_LotNo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSearch_LotNo.BackColor = System.Drawing.Color.White
        Me.txtSearch_LotNo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSearch_LotNo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtSearch_LotNo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Protection
        Me.txtSearch_LotNo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtSearch_LotNo.ForeColor = System.Drawing.Color.Black
        Me.txtSearch_LotNo.Format = "H"
        Me.txtSearch_LotNo.HighlightText = True
        Me.txtSearch_LotNo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtSearch_LotNo.Location = New System.Drawing.Point(92, 24)
        Me.txtSearch_LotNo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSearch_LotNo.Name = "txtSearch_LotNo"
        Me.txtSearch_LotNo.Size = New System.Drawing.Size(99, 19)
        Me.txtSearch_LotNo.TabIndex = 0
        Me.txtSearch_LotNo.Text = "123456789012"
        '
        'lblTitle_Hin
        '
        Me.lblTitle_Hin.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTitle_Hin.Location = New System.Drawing.Point(15, 68)
        Me.lblTitle_Hin.Name = "lblTitle_Hin"
        Me.lblTitle_Hin.Size = New System.Drawing.Size(77, 19)
        Me.lblTitle_Hin.TabIndex = 42
        Me.lblTitle_Hin.Text = "商品"
        Me.lblTitle_Hin.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSearch_SoukoRm
        '
        Me.lblSearch_SoukoRm.AutoSize = True
        Me.lblSearch_SoukoRm.Location = New System.Drawing.Point(148, 49)
        Me.lblSearch_SoukoRm.Name = "lblSearch_SoukoRm"
        Me.lblSearch_SoukoRm.Size = New System.Drawing.Size(63, 13)
        Me.lblSearch_SoukoRm.TabIndex = 40
        Me.lblSearch_SoukoRm.Text = "倉庫略名"
        '
        'txtSearch_SoukoCd
        '
        Me.txtSearch_SoukoCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Allow
        Me.txtSearch_SoukoCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cell
        Me.txtSearch_SoukoCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSearch_SoukoCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSearch_SoukoCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtSearch_SoukoCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Protection
        Me.txtSearch_SoukoCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtSearch_SoukoCd.Format = "Aa9#"
        Me.txtSearch_SoukoCd.HighlightText = True
        Me.txtSearch_SoukoCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSearch_SoukoCd.Location = New System.Drawing.Point(92, 46)
        Me.txtSearch_SoukoCd.MaxLength = 4
        Me.txtSearch_SoukoCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSearch_SoukoCd.Name = "txtSearch_SoukoCd"
        Me.txtSearch_SoukoCd.orgInvalidCdClear = True
        Me.txtSearch_SoukoCd.orgLabelNm1 = Nothing
        Me.txtSearch_SoukoCd.orgLabelNm2 = Nothing
        Me.txtSearch_SoukoCd.orgLabelRm = Me.lblSearch_SoukoRm
        Me.txtSearch_SoukoCd.orgNeedKeyDownSansyo = True
        Me.txtSearch_SoukoCd.orgNeedValidCheck = True
        Me.txtSearch_SoukoCd.orgNeedZaikoYou = False
        Me.txtSearch_SoukoCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtSearch_SoukoCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Souko
        Me.txtSearch_SoukoCd.Size = New System.Drawing.Size(55, 19)
        Me.txtSearch_SoukoCd.TabIndex = 1
        Me.txtSearch_SoukoCd.Text = "1234"
        '
        'lblTitle_Souko
        '
        Me.lblTitle_Souko.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTitle_Souko.Location = New System.Drawing.Point(15, 46)
        Me.lblTitle_Souko.Name = "lblTitle_Souko"
        Me.lblTitle_Souko.Size = New System.Drawing.Size(77, 19)
        Me.lblTitle_Souko.TabIndex = 41
        Me.lblTitle_Souko.Text = "倉庫"
        Me.lblTitle_Souko.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'DropDownButton1
        '
        Me.DropDownButton1.Name = "DropDownButton1"
        '
        'GcShortcut1
        '
        '
        'Ani_ProgressRev1
        '
        Me.Ani_ProgressRev1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Ani_ProgressRev1.BackColor = System.Drawing.Color.Transparent
        Me.Ani_ProgressRev1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Ani_ProgressRev1.Location = New System.Drawing.Point(588, 10)
        Me.Ani_ProgressRev1.Name = "Ani_ProgressRev1"
        Me.Ani_ProgressRev1.Size = New System.Drawing.Size(100, 15)
        Me.Ani_ProgressRev1.StepInterval = 100
        Me.Ani_ProgressRev1.TabIndex = 14
        Me.Ani_ProgressRev1.TopDotColor = System.Drawing.Color.OrangeRed
        Me.Ani_ProgressRev1.Visible = False
        '
        'FRM_F33_001
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(785, 448)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FRM_F33_001"
        Me.Text = "LOT情報変更"
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.pnlObject.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.txtLotRenban, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtJurTaniNm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSurTaniNm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKikaku, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSellByYmd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtInOutYmd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBikou2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBikou1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtJurTanka, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSurTanka, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLotNo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHd.ResumeLayout(False)
        Me.pnlHd.PerformLayout()
        CType(Me.txtSearch_HinCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSearch_LotNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSearch_SoukoCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents pnlObject As Panel
    Friend WithEvents DropDownButton1 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents Panel1 As Panel
    Friend WithEvents txtBikou2 As Ctl_GcColorText
    Friend WithEvents Label15 As Label
    Friend WithEvents txtBikou1 As Ctl_GcColorText
    Friend WithEvents Label14 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents txtJurTanka As Ctl_GcColorNum
    Friend WithEvents DropDownButton3 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents Label12 As Label
    Friend WithEvents txtSurTanka As Ctl_GcColorNum
    Friend WithEvents DropDownButton2 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents Label3 As Label
    Friend WithEvents txtLotNo As Ctl_GcColorText
    Friend WithEvents Label2 As Label
    Friend WithEvents pnlHd As Panel
    Friend WithEvents Label1 As Label
    Friend WithEvents btnSearch As Button
    Friend WithEvents lblTitle_Lot As Label
    Friend WithEvents txtSearch_HinCd As Ctl_GcCdBox
    Friend WithEvents lblSearch_HinRm As Label
    Friend WithEvents lblFukumu As Label
    Friend WithEvents txtSearch_LotNo As Ctl_GcColorText
    Friend WithEvents lblTitle_Hin As Label
    Friend WithEvents lblSearch_SoukoRm As Label
    Friend WithEvents txtSearch_SoukoCd As Ctl_GcCdBox
    Friend WithEvents lblTitle_Souko As Label
    Friend WithEvents txtInOutYmd As Ctl_GcColorDate
    Friend WithEvents Label6 As Label
    Friend WithEvents Ani_ProgressRev1 As Ani_ProgressRev
    Friend WithEvents txtKikaku As Ctl_GcColorText
    Friend WithEvents txtTitleKikaku As Label
    Friend WithEvents txtSellByYmd As Ctl_GcColorDate
    Friend WithEvents Label4 As Label
    Friend WithEvents txtJurTaniNm As Ctl_GcColorText
    Friend WithEvents txtSurTaniNm As Ctl_GcColorText
    Friend WithEvents Label5 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents txtLotRenban As Ctl_GcColorText
    Friend WithEvents Label8 As Label
End Class
