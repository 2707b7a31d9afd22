Partial Class frmSysMenu
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.stsBottom = New System.Windows.Forms.StatusStrip()
        Me.stlblTanmatu = New System.Windows.Forms.ToolStripStatusLabel()
        Me.bgWorker = New System.ComponentModel.BackgroundWorker()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.デザインから削除ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.前へ移動ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.後ろへ移動ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.処理会社CToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuItemKaisya = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuItemInsKaisya = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuItemDelKaisya = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuItemDelDenData = New System.Windows.Forms.ToolStripMenuItem()
        Me.その他SToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuItemAutoUpdate = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuItemTanmatu = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuItemOpelog = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuItemLicense = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.帳票ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.売上管理帳票ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LU03 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LU06 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LU01 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LU02 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStrip_LU11 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LU14 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LU20 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LU21 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LU19 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStrip_LU30 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LU31 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LU33 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStrip_LU54 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStrip_LU07 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LU08 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LU61 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LU43 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LU51 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LU42 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LU41 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LU22 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LU52 = New System.Windows.Forms.ToolStripMenuItem()
        Me.仕入管理帳票ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LS01 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LS03 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LS04 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStrip_LS21 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStrip_LS30 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LS31 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LS33 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LS34 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStrip_LS43 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LS41 = New System.Windows.Forms.ToolStripMenuItem()
        Me.在庫管理帳票ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LZ01 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LZ62 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStrip_LZ11 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LZ12 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LZ21 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LZ16 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LZ31 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LZ14 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LZ15 = New System.Windows.Forms.ToolStripMenuItem()
        Me.輸出入管理ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LS44 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LS45 = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuMain = New System.Windows.Forms.MenuStrip()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.マニュアルToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_GyomuManual = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_SousaManual = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_LornefenSupport = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_FAQ = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.オプションToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_OP_WebReport = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_F92 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_F93 = New System.Windows.Forms.ToolStripMenuItem()
        Me.pnlInfo = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.pnlInfoMain = New System.Windows.Forms.Panel()
        Me.pnlDoc = New System.Windows.Forms.Panel()
        Me.TabTyouhyou = New System.Windows.Forms.TabControl()
        Me.TabPageTyohyoUri = New System.Windows.Forms.TabPage()
        Me.LinkLabel6 = New System.Windows.Forms.LinkLabel()
        Me.UriDocLink22 = New System.Windows.Forms.LinkLabel()
        Me.LinkUriDoc21 = New System.Windows.Forms.LinkLabel()
        Me.LinkUriDoc09 = New System.Windows.Forms.LinkLabel()
        Me.LinkUriDoc20 = New System.Windows.Forms.LinkLabel()
        Me.LinkUriDoc19 = New System.Windows.Forms.LinkLabel()
        Me.LinkUriDoc18 = New System.Windows.Forms.LinkLabel()
        Me.lblUriDoc_17 = New System.Windows.Forms.LinkLabel()
        Me.lblUriDoc_16 = New System.Windows.Forms.LinkLabel()
        Me.lblUriDoc_14 = New System.Windows.Forms.LinkLabel()
        Me.lblUriDoc_13 = New System.Windows.Forms.LinkLabel()
        Me.lblUriDoc_12 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel()
        Me.lblUriDoc_11 = New System.Windows.Forms.LinkLabel()
        Me.lblUriDoc_10 = New System.Windows.Forms.LinkLabel()
        Me.lblUriDoc_8 = New System.Windows.Forms.LinkLabel()
        Me.lblUriDoc_7 = New System.Windows.Forms.LinkLabel()
        Me.lblUriDoc_6 = New System.Windows.Forms.LinkLabel()
        Me.lblUriDoc_5 = New System.Windows.Forms.LinkLabel()
        Me.lblUriDoc_4 = New System.Windows.Forms.LinkLabel()
        Me.lblUriDoc_3 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.lblUriDoc_2 = New System.Windows.Forms.LinkLabel()
        Me.TabPageTyohyoSir = New System.Windows.Forms.TabPage()
        Me.SirDocLink10 = New System.Windows.Forms.LinkLabel()
        Me.SirDocLink9 = New System.Windows.Forms.LinkLabel()
        Me.lblSirDoc_7 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel5 = New System.Windows.Forms.LinkLabel()
        Me.lblSirDoc_8 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel4 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel3 = New System.Windows.Forms.LinkLabel()
        Me.lblSirDoc_6 = New System.Windows.Forms.LinkLabel()
        Me.lblSirDoc_5 = New System.Windows.Forms.LinkLabel()
        Me.lblSirDoc_4 = New System.Windows.Forms.LinkLabel()
        Me.lblSirDoc_3 = New System.Windows.Forms.LinkLabel()
        Me.lblSirDoc_2 = New System.Windows.Forms.LinkLabel()
        Me.lblSirDoc_1 = New System.Windows.Forms.LinkLabel()
        Me.TabPageTyohyoGai = New System.Windows.Forms.TabPage()
        Me.lblGaiDoc_5 = New System.Windows.Forms.LinkLabel()
        Me.lblGaiDoc_4 = New System.Windows.Forms.LinkLabel()
        Me.TabPageTyohyoZai = New System.Windows.Forms.TabPage()
        Me.lblZaiDoc_8 = New System.Windows.Forms.LinkLabel()
        Me.lblZaiDoc_7 = New System.Windows.Forms.LinkLabel()
        Me.ZaiDocLink6 = New System.Windows.Forms.LinkLabel()
        Me.lblZaiDoc_5 = New System.Windows.Forms.LinkLabel()
        Me.lblZaiDoc_4 = New System.Windows.Forms.LinkLabel()
        Me.lblZaiDoc_3 = New System.Windows.Forms.LinkLabel()
        Me.lblZaiDoc_2 = New System.Windows.Forms.LinkLabel()
        Me.lblZaiDoc_1 = New System.Windows.Forms.LinkLabel()
        Me.TabPageTyohyoNone = New System.Windows.Forms.TabPage()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.tabMenu = New System.Windows.Forms.TabControl()
        Me.TabPageUri = New System.Windows.Forms.TabPage()
        Me.Button25 = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.Button14 = New System.Windows.Forms.Button()
        Me.Button39 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Button42 = New System.Windows.Forms.Button()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.btnUriDoc = New System.Windows.Forms.Button()
        Me.Button23 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Button18 = New System.Windows.Forms.Button()
        Me.TabPageSir = New System.Windows.Forms.TabPage()
        Me.btnSirDoc = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button19 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.TabPageGai = New System.Windows.Forms.TabPage()
        Me.btnGaiDoc = New System.Windows.Forms.Button()
        Me.Button44 = New System.Windows.Forms.Button()
        Me.Button66 = New System.Windows.Forms.Button()
        Me.Button68 = New System.Windows.Forms.Button()
        Me.Button91 = New System.Windows.Forms.Button()
        Me.Button67 = New System.Windows.Forms.Button()
        Me.Button65 = New System.Windows.Forms.Button()
        Me.Button48 = New System.Windows.Forms.Button()
        Me.Button47 = New System.Windows.Forms.Button()
        Me.TabPageZai = New System.Windows.Forms.TabPage()
        Me.Button20 = New System.Windows.Forms.Button()
        Me.btnZaiDoc = New System.Windows.Forms.Button()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.Button26 = New System.Windows.Forms.Button()
        Me.Button15 = New System.Windows.Forms.Button()
        Me.TabPageKaikei = New System.Windows.Forms.TabPage()
        Me.Button24 = New System.Windows.Forms.Button()
        Me.Button27 = New System.Windows.Forms.Button()
        Me.TabPageMst = New System.Windows.Forms.TabPage()
        Me.Button21 = New System.Windows.Forms.Button()
        Me.Button22 = New System.Windows.Forms.Button()
        Me.Button45 = New System.Windows.Forms.Button()
        Me.Button46 = New System.Windows.Forms.Button()
        Me.Button38 = New System.Windows.Forms.Button()
        Me.Button40 = New System.Windows.Forms.Button()
        Me.Button41 = New System.Windows.Forms.Button()
        Me.Button33 = New System.Windows.Forms.Button()
        Me.Button34 = New System.Windows.Forms.Button()
        Me.Button35 = New System.Windows.Forms.Button()
        Me.Button36 = New System.Windows.Forms.Button()
        Me.Button37 = New System.Windows.Forms.Button()
        Me.Button32 = New System.Windows.Forms.Button()
        Me.Button31 = New System.Windows.Forms.Button()
        Me.Button30 = New System.Windows.Forms.Button()
        Me.Button29 = New System.Windows.Forms.Button()
        Me.Button28 = New System.Windows.Forms.Button()
        Me.TabPageSys = New System.Windows.Forms.TabPage()
        Me.Button49 = New System.Windows.Forms.Button()
        Me.Button50 = New System.Windows.Forms.Button()
        Me.Button51 = New System.Windows.Forms.Button()
        Me.Button52 = New System.Windows.Forms.Button()
        Me.Button53 = New System.Windows.Forms.Button()
        Me.Button54 = New System.Windows.Forms.Button()
        Me.Button55 = New System.Windows.Forms.Button()
        Me.Button56 = New System.Windows.Forms.Button()
        Me.Button57 = New System.Windows.Forms.Button()
        Me.Button58 = New System.Windows.Forms.Button()
        Me.Button59 = New System.Windows.Forms.Button()
        Me.Button60 = New System.Windows.Forms.Button()
        Me.Button61 = New System.Windows.Forms.Button()
        Me.Button62 = New System.Windows.Forms.Button()
        Me.Button63 = New System.Windows.Forms.Button()
        Me.Button64 = New System.Windows.Forms.Button()
        Me.Button69 = New System.Windows.Forms.Button()
        Me.Button70 = New System.Windows.Forms.Button()
        Me.Button71 = New System.Windows.Forms.Button()
        Me.Button72 = New System.Windows.Forms.Button()
        Me.Button73 = New System.Windows.Forms.Button()
        Me.Button74 = New System.Windows.Forms.Button()
        Me.Button75 = New System.Windows.Forms.Button()
        Me.Button76 = New System.Windows.Forms.Button()
        Me.Button77 = New System.Windows.Forms.Button()
        Me.TabPageRireki = New System.Windows.Forms.TabPage()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button78 = New System.Windows.Forms.Button()
        Me.Button79 = New System.Windows.Forms.Button()
        Me.Button80 = New System.Windows.Forms.Button()
        Me.Button81 = New System.Windows.Forms.Button()
        Me.Button82 = New System.Windows.Forms.Button()
        Me.Button83 = New System.Windows.Forms.Button()
        Me.Button84 = New System.Windows.Forms.Button()
        Me.Button85 = New System.Windows.Forms.Button()
        Me.Button86 = New System.Windows.Forms.Button()
        Me.Button87 = New System.Windows.Forms.Button()
        Me.Button88 = New System.Windows.Forms.Button()
        Me.Button89 = New System.Windows.Forms.Button()
        Me.Button90 = New System.Windows.Forms.Button()
        Me.pnlfoot = New System.Windows.Forms.Panel()
        Me.btnEnd = New System.Windows.Forms.Button()
        Me.pnlMenu = New System.Windows.Forms.Panel()
        Me.pnlflowMenu = New System.Windows.Forms.FlowLayoutPanel()
        Me.btnMenuUri = New System.Windows.Forms.Button()
        Me.btnMenuSir = New System.Windows.Forms.Button()
        Me.btnMenuGai = New System.Windows.Forms.Button()
        Me.btnMenuZai = New System.Windows.Forms.Button()
        Me.btnMenuKai = New System.Windows.Forms.Button()
        Me.btnMenuMst = New System.Windows.Forms.Button()
        Me.btnMenuRireki = New System.Windows.Forms.Button()
        Me.btnMenuSys = New System.Windows.Forms.Button()
        Me.pnlTitle = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lblSelfUserID = New System.Windows.Forms.Label()
        Me.lblCloudMsg = New System.Windows.Forms.Label()
        Me.Ani_ProgressRev1 = New MiteRio.Ani_ProgressRev()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.stsBottom.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.menuMain.SuspendLayout()
        Me.pnlInfo.SuspendLayout()
        Me.pnlDoc.SuspendLayout()
        Me.TabTyouhyou.SuspendLayout()
        Me.TabPageTyohyoUri.SuspendLayout()
        Me.TabPageTyohyoSir.SuspendLayout()
        Me.TabPageTyohyoGai.SuspendLayout()
        Me.TabPageTyohyoZai.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.tabMenu.SuspendLayout()
        Me.TabPageUri.SuspendLayout()
        Me.TabPageSir.SuspendLayout()
        Me.TabPageGai.SuspendLayout()
        Me.TabPageZai.SuspendLayout()
        Me.TabPageKaikei.SuspendLayout()
        Me.TabPageMst.SuspendLayout()
        Me.TabPageSys.SuspendLayout()
        Me.TabPageRireki.SuspendLayout()
        Me.pnlfoot.SuspendLayout()
        Me.pnlMenu.SuspendLayout()
        Me.pnlflowMenu.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'stsBottom
        '
        Me.stsBottom.BackColor = System.Drawing.Color.LightSlateGray
        Me.stsBottom.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.stsBottom.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.stlblTanmatu})
        Me.stsBottom.Location = New System.Drawing.Point(0, 498)
        Me.stsBottom.Name = "stsBottom"
        Me.stsBottom.Size = New System.Drawing.Size(1162, 22)
        Me.stsBottom.SizingGrip = False
        Me.stsBottom.TabIndex = 29
        Me.stsBottom.Text = "StatusStrip1"
        '
        'stlblTanmatu
        '
        Me.stlblTanmatu.ForeColor = System.Drawing.Color.White
        Me.stlblTanmatu.Name = "stlblTanmatu"
        Me.stlblTanmatu.Size = New System.Drawing.Size(142, 17)
        Me.stlblTanmatu.Text = "ﾛｰｶﾙﾏｼｰﾝ名 :   /  IPｱﾄﾞﾚｽ : "
        '
        'bgWorker
        '
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.デザインから削除ToolStripMenuItem, Me.前へ移動ToolStripMenuItem, Me.後ろへ移動ToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(155, 70)
        '
        'デザインから削除ToolStripMenuItem
        '
        Me.デザインから削除ToolStripMenuItem.Name = "デザインから削除ToolStripMenuItem"
        Me.デザインから削除ToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
        Me.デザインから削除ToolStripMenuItem.Text = "デザインから削除"
        '
        '前へ移動ToolStripMenuItem
        '
        Me.前へ移動ToolStripMenuItem.Name = "前へ移動ToolStripMenuItem"
        Me.前へ移動ToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
        Me.前へ移動ToolStripMenuItem.Text = "前へ移動"
        '
        '後ろへ移動ToolStripMenuItem
        '
        Me.後ろへ移動ToolStripMenuItem.Name = "後ろへ移動ToolStripMenuItem"
        Me.後ろへ移動ToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
        Me.後ろへ移動ToolStripMenuItem.Text = "後ろへ移動"
        '
        '処理会社CToolStripMenuItem
        '
        Me.処理会社CToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuItemKaisya, Me.menuItemInsKaisya, Me.menuItemDelKaisya, Me.menuItemDelDenData})
        Me.処理会社CToolStripMenuItem.Name = "処理会社CToolStripMenuItem"
        Me.処理会社CToolStripMenuItem.Size = New System.Drawing.Size(82, 20)
        Me.処理会社CToolStripMenuItem.Text = "処理会社(&C)"
        '
        'menuItemKaisya
        '
        Me.menuItemKaisya.Name = "menuItemKaisya"
        Me.menuItemKaisya.Size = New System.Drawing.Size(150, 22)
        Me.menuItemKaisya.Text = "会社選択"
        '
        'menuItemInsKaisya
        '
        Me.menuItemInsKaisya.Name = "menuItemInsKaisya"
        Me.menuItemInsKaisya.Size = New System.Drawing.Size(150, 22)
        Me.menuItemInsKaisya.Text = "会社追加"
        '
        'menuItemDelKaisya
        '
        Me.menuItemDelKaisya.Name = "menuItemDelKaisya"
        Me.menuItemDelKaisya.Size = New System.Drawing.Size(150, 22)
        Me.menuItemDelKaisya.Text = "会社削除"
        '
        'menuItemDelDenData
        '
        Me.menuItemDelDenData.Name = "menuItemDelDenData"
        Me.menuItemDelDenData.Size = New System.Drawing.Size(150, 22)
        Me.menuItemDelDenData.Text = "テストデータ削除"
        '
        'その他SToolStripMenuItem
        '
        Me.その他SToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuItemAutoUpdate, Me.menuItemTanmatu, Me.menuItemOpelog, Me.menuItemLicense})
        Me.その他SToolStripMenuItem.Name = "その他SToolStripMenuItem"
        Me.その他SToolStripMenuItem.Size = New System.Drawing.Size(64, 20)
        Me.その他SToolStripMenuItem.Text = "その他(&S)"
        '
        'menuItemAutoUpdate
        '
        Me.menuItemAutoUpdate.Name = "menuItemAutoUpdate"
        Me.menuItemAutoUpdate.Size = New System.Drawing.Size(173, 22)
        Me.menuItemAutoUpdate.Text = "自動更新設定(&J)"
        '
        'menuItemTanmatu
        '
        Me.menuItemTanmatu.Name = "menuItemTanmatu"
        Me.menuItemTanmatu.Size = New System.Drawing.Size(173, 22)
        Me.menuItemTanmatu.Text = "端末稼動状況(&T)"
        '
        'menuItemOpelog
        '
        Me.menuItemOpelog.Name = "menuItemOpelog"
        Me.menuItemOpelog.Size = New System.Drawing.Size(173, 22)
        Me.menuItemOpelog.Text = "操作ログ"
        '
        'menuItemLicense
        '
        Me.menuItemLicense.Name = "menuItemLicense"
        Me.menuItemLicense.Size = New System.Drawing.Size(173, 22)
        Me.menuItemLicense.Text = "ライセンス追加・延長"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(22, 20)
        Me.ToolStripMenuItem1.Text = " "
        '
        '帳票ToolStripMenuItem
        '
        Me.帳票ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.売上管理帳票ToolStripMenuItem, Me.仕入管理帳票ToolStripMenuItem, Me.在庫管理帳票ToolStripMenuItem, Me.輸出入管理ToolStripMenuItem})
        Me.帳票ToolStripMenuItem.Name = "帳票ToolStripMenuItem"
        Me.帳票ToolStripMenuItem.Size = New System.Drawing.Size(55, 20)
        Me.帳票ToolStripMenuItem.Text = "帳　票"
        '
        '売上管理帳票ToolStripMenuItem
        '
        Me.売上管理帳票ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStrip_LU03, Me.ToolStrip_LU06, Me.ToolStrip_LU01, Me.ToolStrip_LU02, Me.ToolStripSeparator1, Me.ToolStrip_LU11, Me.ToolStrip_LU14, Me.ToolStrip_LU20, Me.ToolStrip_LU21, Me.ToolStrip_LU19, Me.ToolStripSeparator4, Me.ToolStrip_LU30, Me.ToolStrip_LU31, Me.ToolStrip_LU33, Me.ToolStripSeparator5, Me.ToolStrip_LU54, Me.ToolStripSeparator8, Me.ToolStrip_LU07, Me.ToolStrip_LU08, Me.ToolStrip_LU61, Me.ToolStrip_LU43, Me.ToolStrip_LU51, Me.ToolStrip_LU42, Me.ToolStrip_LU41, Me.ToolStrip_LU22, Me.ToolStrip_LU52})
        Me.売上管理帳票ToolStripMenuItem.Name = "売上管理帳票ToolStripMenuItem"
        Me.売上管理帳票ToolStripMenuItem.Size = New System.Drawing.Size(146, 22)
        Me.売上管理帳票ToolStripMenuItem.Text = "売上管理帳票"
        '
        'ToolStrip_LU03
        '
        Me.ToolStrip_LU03.Name = "ToolStrip_LU03"
        Me.ToolStrip_LU03.Size = New System.Drawing.Size(212, 22)
        Me.ToolStrip_LU03.Tag = "LU03"
        Me.ToolStrip_LU03.Text = "見積明細表"
        '
        'ToolStrip_LU06
        '
        Me.ToolStrip_LU06.Name = "ToolStrip_LU06"
        Me.ToolStrip_LU06.Size = New System.Drawing.Size(212, 22)
        Me.ToolStrip_LU06.Tag = "LU06"
        Me.ToolStrip_LU06.Text = "受注明細表"
        '
        'ToolStrip_LU01
        '
        Me.ToolStrip_LU01.Name = "ToolStrip_LU01"
        Me.ToolStrip_LU01.Size = New System.Drawing.Size(212, 22)
        Me.ToolStrip_LU01.Tag = "LU01"
        Me.ToolStrip_LU01.Text = "売上明細表"
        '
        'ToolStrip_LU02
        '
        Me.ToolStrip_LU02.Name = "ToolStrip_LU02"
        Me.ToolStrip_LU02.Size = New System.Drawing.Size(212, 22)
        Me.ToolStrip_LU02.Tag = "LU02"
        Me.ToolStrip_LU02.Text = "入金明細表"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(209, 6)
        '
        'ToolStrip_LU11
        '
        Me.ToolStrip_LU11.Name = "ToolStrip_LU11"
        Me.ToolStrip_LU11.Size = New System.Drawing.Size(212, 22)
        Me.ToolStrip_LU11.Tag = "LU11"
        Me.ToolStrip_LU11.Text = "請求一覧表"
        '
        'ToolStrip_LU14
        '
        Me.ToolStrip_LU14.Name = "ToolStrip_LU14"
        Me.ToolStrip_LU14.Size = New System.Drawing.Size(212, 22)
        Me.ToolStrip_LU14.Tag = "LU14"
        Me.ToolStrip_LU14.Text = "請求推移表"
        '
        'ToolStrip_LU20
        '
        Me.ToolStrip_LU20.Name = "ToolStrip_LU20"
        Me.ToolStrip_LU20.Size = New System.Drawing.Size(212, 22)
        Me.ToolStrip_LU20.Tag = "LU20"
        Me.ToolStrip_LU20.Text = "回収予定表"
        '
        'ToolStrip_LU21
        '
        Me.ToolStrip_LU21.Name = "ToolStrip_LU21"
        Me.ToolStrip_LU21.Size = New System.Drawing.Size(212, 22)
        Me.ToolStrip_LU21.Tag = "LU21"
        Me.ToolStrip_LU21.Text = "回収状況一覧表"
        '
        'ToolStrip_LU19
        '
        Me.ToolStrip_LU19.Name = "ToolStrip_LU19"
        Me.ToolStrip_LU19.Size = New System.Drawing.Size(212, 22)
        Me.ToolStrip_LU19.Tag = "LU19"
        Me.ToolStrip_LU19.Text = "担当者別回収予定・実績表"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(209, 6)
        '
        'ToolStrip_LU30
        '
        Me.ToolStrip_LU30.Name = "ToolStrip_LU30"
        Me.ToolStrip_LU30.Size = New System.Drawing.Size(212, 22)
        Me.ToolStrip_LU30.Tag = "LU30"
        Me.ToolStrip_LU30.Text = "売掛残高一覧表"
        '
        'ToolStrip_LU31
        '
        Me.ToolStrip_LU31.Name = "ToolStrip_LU31"
        Me.ToolStrip_LU31.Size = New System.Drawing.Size(212, 22)
        Me.ToolStrip_LU31.Tag = "LU31"
        Me.ToolStrip_LU31.Text = "得意先元帳"
        '
        'ToolStrip_LU33
        '
        Me.ToolStrip_LU33.Name = "ToolStrip_LU33"
        Me.ToolStrip_LU33.Size = New System.Drawing.Size(212, 22)
        Me.ToolStrip_LU33.Tag = "LU33"
        Me.ToolStrip_LU33.Text = "月次元帳"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(209, 6)
        '
        'ToolStrip_LU54
        '
        Me.ToolStrip_LU54.Name = "ToolStrip_LU54"
        Me.ToolStrip_LU54.Size = New System.Drawing.Size(212, 22)
        Me.ToolStrip_LU54.Tag = "LU54"
        Me.ToolStrip_LU54.Text = "伝票リレー一覧表"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(209, 6)
        '
        'ToolStrip_LU07
        '
        Me.ToolStrip_LU07.Name = "ToolStrip_LU07"
        Me.ToolStrip_LU07.Size = New System.Drawing.Size(212, 22)
        Me.ToolStrip_LU07.Tag = "LU07"
        Me.ToolStrip_LU07.Text = "日計表"
        '
        'ToolStrip_LU08
        '
        Me.ToolStrip_LU08.Name = "ToolStrip_LU08"
        Me.ToolStrip_LU08.Size = New System.Drawing.Size(212, 22)
        Me.ToolStrip_LU08.Tag = "LU08"
        Me.ToolStrip_LU08.Text = "売上入金日計表"
        '
        'ToolStrip_LU61
        '
        Me.ToolStrip_LU61.Name = "ToolStrip_LU61"
        Me.ToolStrip_LU61.Size = New System.Drawing.Size(212, 22)
        Me.ToolStrip_LU61.Tag = "LU61"
        Me.ToolStrip_LU61.Text = "概況書"
        '
        'ToolStrip_LU43
        '
        Me.ToolStrip_LU43.Name = "ToolStrip_LU43"
        Me.ToolStrip_LU43.Size = New System.Drawing.Size(212, 22)
        Me.ToolStrip_LU43.Tag = "LU43"
        Me.ToolStrip_LU43.Text = "売上実績表"
        '
        'ToolStrip_LU51
        '
        Me.ToolStrip_LU51.Name = "ToolStrip_LU51"
        Me.ToolStrip_LU51.Size = New System.Drawing.Size(212, 22)
        Me.ToolStrip_LU51.Tag = "LU51"
        Me.ToolStrip_LU51.Text = "受注No別原価表"
        '
        'ToolStrip_LU42
        '
        Me.ToolStrip_LU42.Name = "ToolStrip_LU42"
        Me.ToolStrip_LU42.Size = New System.Drawing.Size(212, 22)
        Me.ToolStrip_LU42.Tag = "LU42"
        Me.ToolStrip_LU42.Text = "合計集計表"
        '
        'ToolStrip_LU41
        '
        Me.ToolStrip_LU41.Name = "ToolStrip_LU41"
        Me.ToolStrip_LU41.Size = New System.Drawing.Size(212, 22)
        Me.ToolStrip_LU41.Tag = "LU41"
        Me.ToolStrip_LU41.Text = "売上分析表"
        '
        'ToolStrip_LU22
        '
        Me.ToolStrip_LU22.Name = "ToolStrip_LU22"
        Me.ToolStrip_LU22.Size = New System.Drawing.Size(212, 22)
        Me.ToolStrip_LU22.Tag = "LU22"
        Me.ToolStrip_LU22.Text = "残高確認書"
        '
        'ToolStrip_LU52
        '
        Me.ToolStrip_LU52.Name = "ToolStrip_LU52"
        Me.ToolStrip_LU52.Size = New System.Drawing.Size(212, 22)
        Me.ToolStrip_LU52.Tag = "LU52"
        Me.ToolStrip_LU52.Text = "与信管理表"
        '
        '仕入管理帳票ToolStripMenuItem
        '
        Me.仕入管理帳票ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStrip_LS01, Me.ToolStrip_LS03, Me.ToolStrip_LS04, Me.ToolStripSeparator6, Me.ToolStrip_LS21, Me.ToolStripSeparator2, Me.ToolStrip_LS30, Me.ToolStrip_LS31, Me.ToolStrip_LS33, Me.ToolStrip_LS34, Me.ToolStripSeparator7, Me.ToolStrip_LS43, Me.ToolStrip_LS41})
        Me.仕入管理帳票ToolStripMenuItem.Name = "仕入管理帳票ToolStripMenuItem"
        Me.仕入管理帳票ToolStripMenuItem.Size = New System.Drawing.Size(146, 22)
        Me.仕入管理帳票ToolStripMenuItem.Text = "仕入管理帳票"
        '
        'ToolStrip_LS01
        '
        Me.ToolStrip_LS01.Name = "ToolStrip_LS01"
        Me.ToolStrip_LS01.Size = New System.Drawing.Size(158, 22)
        Me.ToolStrip_LS01.Tag = "LS01"
        Me.ToolStrip_LS01.Text = "発注明細表"
        '
        'ToolStrip_LS03
        '
        Me.ToolStrip_LS03.Name = "ToolStrip_LS03"
        Me.ToolStrip_LS03.Size = New System.Drawing.Size(158, 22)
        Me.ToolStrip_LS03.Tag = "LS03"
        Me.ToolStrip_LS03.Text = "仕入明細表"
        '
        'ToolStrip_LS04
        '
        Me.ToolStrip_LS04.Name = "ToolStrip_LS04"
        Me.ToolStrip_LS04.Size = New System.Drawing.Size(158, 22)
        Me.ToolStrip_LS04.Tag = "LS04"
        Me.ToolStrip_LS04.Text = "支払明細表"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(155, 6)
        '
        'ToolStrip_LS21
        '
        Me.ToolStrip_LS21.Name = "ToolStrip_LS21"
        Me.ToolStrip_LS21.Size = New System.Drawing.Size(158, 22)
        Me.ToolStrip_LS21.Tag = "LS21"
        Me.ToolStrip_LS21.Text = "支払一覧表"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(155, 6)
        '
        'ToolStrip_LS30
        '
        Me.ToolStrip_LS30.Name = "ToolStrip_LS30"
        Me.ToolStrip_LS30.Size = New System.Drawing.Size(158, 22)
        Me.ToolStrip_LS30.Tag = "LS30"
        Me.ToolStrip_LS30.Text = "買掛残高一覧表"
        '
        'ToolStrip_LS31
        '
        Me.ToolStrip_LS31.Name = "ToolStrip_LS31"
        Me.ToolStrip_LS31.Size = New System.Drawing.Size(158, 22)
        Me.ToolStrip_LS31.Tag = "LS31"
        Me.ToolStrip_LS31.Text = "仕入先元帳"
        '
        'ToolStrip_LS33
        '
        Me.ToolStrip_LS33.Name = "ToolStrip_LS33"
        Me.ToolStrip_LS33.Size = New System.Drawing.Size(158, 22)
        Me.ToolStrip_LS33.Tag = "LS33"
        Me.ToolStrip_LS33.Text = "未払残高一覧表"
        '
        'ToolStrip_LS34
        '
        Me.ToolStrip_LS34.Name = "ToolStrip_LS34"
        Me.ToolStrip_LS34.Size = New System.Drawing.Size(158, 22)
        Me.ToolStrip_LS34.Tag = "LS34"
        Me.ToolStrip_LS34.Text = "未払金元帳"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(155, 6)
        '
        'ToolStrip_LS43
        '
        Me.ToolStrip_LS43.Name = "ToolStrip_LS43"
        Me.ToolStrip_LS43.Size = New System.Drawing.Size(158, 22)
        Me.ToolStrip_LS43.Tag = "LS43"
        Me.ToolStrip_LS43.Text = "仕入実績表"
        '
        'ToolStrip_LS41
        '
        Me.ToolStrip_LS41.Name = "ToolStrip_LS41"
        Me.ToolStrip_LS41.Size = New System.Drawing.Size(158, 22)
        Me.ToolStrip_LS41.Tag = "LS41"
        Me.ToolStrip_LS41.Text = "仕入分析表"
        '
        '在庫管理帳票ToolStripMenuItem
        '
        Me.在庫管理帳票ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStrip_LZ01, Me.ToolStrip_LZ62, Me.ToolStripSeparator3, Me.ToolStrip_LZ11, Me.ToolStrip_LZ12, Me.ToolStrip_LZ21, Me.ToolStrip_LZ16, Me.ToolStrip_LZ31, Me.ToolStrip_LZ14, Me.ToolStrip_LZ15})
        Me.在庫管理帳票ToolStripMenuItem.Name = "在庫管理帳票ToolStripMenuItem"
        Me.在庫管理帳票ToolStripMenuItem.Size = New System.Drawing.Size(146, 22)
        Me.在庫管理帳票ToolStripMenuItem.Text = "在庫管理帳票"
        '
        'ToolStrip_LZ01
        '
        Me.ToolStrip_LZ01.Name = "ToolStrip_LZ01"
        Me.ToolStrip_LZ01.Size = New System.Drawing.Size(159, 22)
        Me.ToolStrip_LZ01.Tag = "LZ01"
        Me.ToolStrip_LZ01.Text = "入出庫明細表"
        '
        'ToolStrip_LZ62
        '
        Me.ToolStrip_LZ62.Name = "ToolStrip_LZ62"
        Me.ToolStrip_LZ62.Size = New System.Drawing.Size(159, 22)
        Me.ToolStrip_LZ62.Tag = "LZ62"
        Me.ToolStrip_LZ62.Text = "生産明細表"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(156, 6)
        '
        'ToolStrip_LZ11
        '
        Me.ToolStrip_LZ11.Name = "ToolStrip_LZ11"
        Me.ToolStrip_LZ11.Size = New System.Drawing.Size(159, 22)
        Me.ToolStrip_LZ11.Tag = "LZ11"
        Me.ToolStrip_LZ11.Text = "商品在庫一覧表"
        '
        'ToolStrip_LZ12
        '
        Me.ToolStrip_LZ12.Name = "ToolStrip_LZ12"
        Me.ToolStrip_LZ12.Size = New System.Drawing.Size(159, 22)
        Me.ToolStrip_LZ12.Tag = "LZ12"
        Me.ToolStrip_LZ12.Text = "商品台帳"
        '
        'ToolStrip_LZ21
        '
        Me.ToolStrip_LZ21.Name = "ToolStrip_LZ21"
        Me.ToolStrip_LZ21.Size = New System.Drawing.Size(159, 22)
        Me.ToolStrip_LZ21.Tag = "LZ21"
        Me.ToolStrip_LZ21.Text = "商品損益一覧表"
        '
        'ToolStrip_LZ16
        '
        Me.ToolStrip_LZ16.Name = "ToolStrip_LZ16"
        Me.ToolStrip_LZ16.Size = New System.Drawing.Size(159, 22)
        Me.ToolStrip_LZ16.Tag = "LZ16"
        Me.ToolStrip_LZ16.Text = "予定在庫一覧表"
        '
        'ToolStrip_LZ31
        '
        Me.ToolStrip_LZ31.Name = "ToolStrip_LZ31"
        Me.ToolStrip_LZ31.Size = New System.Drawing.Size(159, 22)
        Me.ToolStrip_LZ31.Tag = "LZ31"
        Me.ToolStrip_LZ31.Text = "棚卸リスト"
        '
        'ToolStrip_LZ14
        '
        Me.ToolStrip_LZ14.Name = "ToolStrip_LZ14"
        Me.ToolStrip_LZ14.Size = New System.Drawing.Size(159, 22)
        Me.ToolStrip_LZ14.Tag = "LZ14"
        Me.ToolStrip_LZ14.Text = "商品ロット別台帳"
        '
        'ToolStrip_LZ15
        '
        Me.ToolStrip_LZ15.Name = "ToolStrip_LZ15"
        Me.ToolStrip_LZ15.Size = New System.Drawing.Size(159, 22)
        Me.ToolStrip_LZ15.Text = "トレーサビリティ"
        '
        '輸出入管理ToolStripMenuItem
        '
        Me.輸出入管理ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStrip_LS44, Me.ToolStrip_LS45})
        Me.輸出入管理ToolStripMenuItem.Name = "輸出入管理ToolStripMenuItem"
        Me.輸出入管理ToolStripMenuItem.Size = New System.Drawing.Size(146, 22)
        Me.輸出入管理ToolStripMenuItem.Text = "輸出入管理"
        '
        'ToolStrip_LS44
        '
        Me.ToolStrip_LS44.Name = "ToolStrip_LS44"
        Me.ToolStrip_LS44.Size = New System.Drawing.Size(147, 22)
        Me.ToolStrip_LS44.Tag = "LS44"
        Me.ToolStrip_LS44.Text = "輸入経費リスト"
        '
        'ToolStrip_LS45
        '
        Me.ToolStrip_LS45.Name = "ToolStrip_LS45"
        Me.ToolStrip_LS45.Size = New System.Drawing.Size(147, 22)
        Me.ToolStrip_LS45.Tag = "LS45"
        Me.ToolStrip_LS45.Text = "輸出経費リスト"
        '
        'menuMain
        '
        Me.menuMain.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.menuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.処理会社CToolStripMenuItem, Me.その他SToolStripMenuItem, Me.ToolStripMenuItem1, Me.帳票ToolStripMenuItem, Me.ToolStripMenuItem2, Me.マニュアルToolStripMenuItem, Me.ToolStripMenuItem3, Me.オプションToolStripMenuItem})
        Me.menuMain.Location = New System.Drawing.Point(0, 0)
        Me.menuMain.Name = "menuMain"
        Me.menuMain.Size = New System.Drawing.Size(1162, 24)
        Me.menuMain.TabIndex = 0
        Me.menuMain.Text = "MenuStrip1"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(22, 20)
        Me.ToolStripMenuItem2.Text = " "
        '
        'マニュアルToolStripMenuItem
        '
        Me.マニュアルToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem_GyomuManual, Me.ToolStripMenuItem_SousaManual, Me.ToolStripMenuItem_LornefenSupport, Me.ToolStripMenuItem_FAQ})
        Me.マニュアルToolStripMenuItem.Name = "マニュアルToolStripMenuItem"
        Me.マニュアルToolStripMenuItem.Size = New System.Drawing.Size(64, 20)
        Me.マニュアルToolStripMenuItem.Text = "マニュアル"
        '
        'ToolStripMenuItem_GyomuManual
        '
        Me.ToolStripMenuItem_GyomuManual.Name = "ToolStripMenuItem_GyomuManual"
        Me.ToolStripMenuItem_GyomuManual.Size = New System.Drawing.Size(156, 22)
        Me.ToolStripMenuItem_GyomuManual.Text = "業務マニュアル"
        '
        'ToolStripMenuItem_SousaManual
        '
        Me.ToolStripMenuItem_SousaManual.Name = "ToolStripMenuItem_SousaManual"
        Me.ToolStripMenuItem_SousaManual.Size = New System.Drawing.Size(156, 22)
        Me.ToolStripMenuItem_SousaManual.Text = "操作マニュアル"
        '
        'ToolStripMenuItem_LornefenSupport
        '
        Me.ToolStripMenuItem_LornefenSupport.Name = "ToolStripMenuItem_LornefenSupport"
        Me.ToolStripMenuItem_LornefenSupport.Size = New System.Drawing.Size(156, 22)
        Me.ToolStripMenuItem_LornefenSupport.Text = "リモート保守ソフト"
        '
        'ToolStripMenuItem_FAQ
        '
        Me.ToolStripMenuItem_FAQ.Name = "ToolStripMenuItem_FAQ"
        Me.ToolStripMenuItem_FAQ.Size = New System.Drawing.Size(156, 22)
        Me.ToolStripMenuItem_FAQ.Text = "FAQ検索"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(22, 20)
        Me.ToolStripMenuItem3.Text = " "
        '
        'オプションToolStripMenuItem
        '
        Me.オプションToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem_OP_WebReport})
        Me.オプションToolStripMenuItem.Name = "オプションToolStripMenuItem"
        Me.オプションToolStripMenuItem.Size = New System.Drawing.Size(63, 20)
        Me.オプションToolStripMenuItem.Text = "オプション"
        '
        'ToolStripMenuItem_OP_WebReport
        '
        Me.ToolStripMenuItem_OP_WebReport.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStrip_F92, Me.ToolStrip_F93})
        Me.ToolStripMenuItem_OP_WebReport.Name = "ToolStripMenuItem_OP_WebReport"
        Me.ToolStripMenuItem_OP_WebReport.Size = New System.Drawing.Size(133, 22)
        Me.ToolStripMenuItem_OP_WebReport.Text = "WebReport"
        '
        'ToolStrip_F92
        '
        Me.ToolStrip_F92.Name = "ToolStrip_F92"
        Me.ToolStrip_F92.Size = New System.Drawing.Size(187, 22)
        Me.ToolStrip_F92.Tag = "F92"
        Me.ToolStrip_F92.Text = "WebReportｱｶｳﾝﾄ追加"
        '
        'ToolStrip_F93
        '
        Me.ToolStrip_F93.Name = "ToolStrip_F93"
        Me.ToolStrip_F93.Size = New System.Drawing.Size(187, 22)
        Me.ToolStrip_F93.Tag = "F93"
        Me.ToolStrip_F93.Text = "WebReport公開設定"
        '
        'pnlInfo
        '
        Me.pnlInfo.Controls.Add(Me.Label3)
        Me.pnlInfo.Controls.Add(Me.pnlInfoMain)
        Me.pnlInfo.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlInfo.Location = New System.Drawing.Point(940, 24)
        Me.pnlInfo.Name = "pnlInfo"
        Me.pnlInfo.Size = New System.Drawing.Size(220, 474)
        Me.pnlInfo.TabIndex = 30
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label3.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(3, 14)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(214, 24)
        Me.Label3.TabIndex = 23
        Me.Label3.Text = "おしらせ"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlInfoMain
        '
        Me.pnlInfoMain.AutoScroll = True
        Me.pnlInfoMain.Location = New System.Drawing.Point(3, 43)
        Me.pnlInfoMain.Name = "pnlInfoMain"
        Me.pnlInfoMain.Size = New System.Drawing.Size(214, 363)
        Me.pnlInfoMain.TabIndex = 25
        '
        'pnlDoc
        '
        Me.pnlDoc.Controls.Add(Me.TabTyouhyou)
        Me.pnlDoc.Controls.Add(Me.Label2)
        Me.pnlDoc.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlDoc.Location = New System.Drawing.Point(691, 24)
        Me.pnlDoc.Name = "pnlDoc"
        Me.pnlDoc.Size = New System.Drawing.Size(249, 474)
        Me.pnlDoc.TabIndex = 31
        '
        'TabTyouhyou
        '
        Me.TabTyouhyou.Alignment = System.Windows.Forms.TabAlignment.Bottom
        Me.TabTyouhyou.Controls.Add(Me.TabPageTyohyoUri)
        Me.TabTyouhyou.Controls.Add(Me.TabPageTyohyoSir)
        Me.TabTyouhyou.Controls.Add(Me.TabPageTyohyoGai)
        Me.TabTyouhyou.Controls.Add(Me.TabPageTyohyoZai)
        Me.TabTyouhyou.Controls.Add(Me.TabPageTyohyoNone)
        Me.TabTyouhyou.Location = New System.Drawing.Point(0, 39)
        Me.TabTyouhyou.Name = "TabTyouhyou"
        Me.TabTyouhyou.SelectedIndex = 0
        Me.TabTyouhyou.Size = New System.Drawing.Size(249, 435)
        Me.TabTyouhyou.TabIndex = 0
        Me.TabTyouhyou.Tag = ""
        '
        'TabPageTyohyoUri
        '
        Me.TabPageTyohyoUri.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.TabPageTyohyoUri.Controls.Add(Me.LinkLabel6)
        Me.TabPageTyohyoUri.Controls.Add(Me.UriDocLink22)
        Me.TabPageTyohyoUri.Controls.Add(Me.LinkUriDoc21)
        Me.TabPageTyohyoUri.Controls.Add(Me.LinkUriDoc09)
        Me.TabPageTyohyoUri.Controls.Add(Me.LinkUriDoc20)
        Me.TabPageTyohyoUri.Controls.Add(Me.LinkUriDoc19)
        Me.TabPageTyohyoUri.Controls.Add(Me.LinkUriDoc18)
        Me.TabPageTyohyoUri.Controls.Add(Me.lblUriDoc_17)
        Me.TabPageTyohyoUri.Controls.Add(Me.lblUriDoc_16)
        Me.TabPageTyohyoUri.Controls.Add(Me.lblUriDoc_14)
        Me.TabPageTyohyoUri.Controls.Add(Me.lblUriDoc_13)
        Me.TabPageTyohyoUri.Controls.Add(Me.lblUriDoc_12)
        Me.TabPageTyohyoUri.Controls.Add(Me.LinkLabel2)
        Me.TabPageTyohyoUri.Controls.Add(Me.lblUriDoc_11)
        Me.TabPageTyohyoUri.Controls.Add(Me.lblUriDoc_10)
        Me.TabPageTyohyoUri.Controls.Add(Me.lblUriDoc_8)
        Me.TabPageTyohyoUri.Controls.Add(Me.lblUriDoc_7)
        Me.TabPageTyohyoUri.Controls.Add(Me.lblUriDoc_6)
        Me.TabPageTyohyoUri.Controls.Add(Me.lblUriDoc_5)
        Me.TabPageTyohyoUri.Controls.Add(Me.lblUriDoc_4)
        Me.TabPageTyohyoUri.Controls.Add(Me.lblUriDoc_3)
        Me.TabPageTyohyoUri.Controls.Add(Me.LinkLabel1)
        Me.TabPageTyohyoUri.Controls.Add(Me.lblUriDoc_2)
        Me.TabPageTyohyoUri.Location = New System.Drawing.Point(4, 4)
        Me.TabPageTyohyoUri.Name = "TabPageTyohyoUri"
        Me.TabPageTyohyoUri.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageTyohyoUri.Size = New System.Drawing.Size(241, 409)
        Me.TabPageTyohyoUri.TabIndex = 0
        Me.TabPageTyohyoUri.Tag = "URI"
        Me.TabPageTyohyoUri.Text = "売上"
        '
        'LinkLabel6
        '
        Me.LinkLabel6.ActiveLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel6.AutoSize = True
        Me.LinkLabel6.DisabledLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel6.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LinkLabel6.ForeColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel6.LinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel6.Location = New System.Drawing.Point(4, 384)
        Me.LinkLabel6.Name = "LinkLabel6"
        Me.LinkLabel6.Size = New System.Drawing.Size(119, 13)
        Me.LinkLabel6.TabIndex = 22
        Me.LinkLabel6.TabStop = True
        Me.LinkLabel6.Tag = "LU54"
        Me.LinkLabel6.Text = "伝票リレー一覧表"
        Me.LinkLabel6.VisitedLinkColor = System.Drawing.Color.MidnightBlue
        '
        'UriDocLink22
        '
        Me.UriDocLink22.ActiveLinkColor = System.Drawing.Color.MidnightBlue
        Me.UriDocLink22.AutoSize = True
        Me.UriDocLink22.DisabledLinkColor = System.Drawing.Color.MidnightBlue
        Me.UriDocLink22.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.UriDocLink22.ForeColor = System.Drawing.Color.MidnightBlue
        Me.UriDocLink22.LinkColor = System.Drawing.Color.MidnightBlue
        Me.UriDocLink22.Location = New System.Drawing.Point(4, 347)
        Me.UriDocLink22.Name = "lblUriDoc_22"
        Me.UriDocLink22.Size = New System.Drawing.Size(63, 13)
        Me.UriDocLink22.TabIndex = 12
        Me.UriDocLink22.TabStop = True
        Me.UriDocLink22.Tag = "LU33"
        Me.UriDocLink22.Text = "月次元帳"
        Me.UriDocLink22.VisitedLinkColor = System.Drawing.Color.MidnightBlue
        '
        'LinkUriDoc21
        '
        Me.LinkUriDoc21.ActiveLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkUriDoc21.AutoSize = True
        Me.LinkUriDoc21.DisabledLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkUriDoc21.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LinkUriDoc21.ForeColor = System.Drawing.Color.MidnightBlue
        Me.LinkUriDoc21.LinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkUriDoc21.Location = New System.Drawing.Point(133, 276)
        Me.LinkUriDoc21.Name = "lblUriDoc_21"
        Me.LinkUriDoc21.Size = New System.Drawing.Size(77, 13)
        Me.LinkUriDoc21.TabIndex = 20
        Me.LinkUriDoc21.TabStop = True
        Me.LinkUriDoc21.Tag = "LU52"
        Me.LinkUriDoc21.Text = "与信管理表"
        Me.LinkUriDoc21.VisitedLinkColor = System.Drawing.Color.MidnightBlue
        '
        'LinkUriDoc09
        '
        Me.LinkUriDoc09.ActiveLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkUriDoc09.AutoSize = True
        Me.LinkUriDoc09.DisabledLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkUriDoc09.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LinkUriDoc09.ForeColor = System.Drawing.Color.MidnightBlue
        Me.LinkUriDoc09.LinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkUriDoc09.Location = New System.Drawing.Point(3, 181)
        Me.LinkUriDoc09.Name = "lblUriDoc_9"
        Me.LinkUriDoc09.Size = New System.Drawing.Size(77, 13)
        Me.LinkUriDoc09.TabIndex = 6
        Me.LinkUriDoc09.TabStop = True
        Me.LinkUriDoc09.Tag = "LU20"
        Me.LinkUriDoc09.Text = "回収予定表"
        Me.LinkUriDoc09.VisitedLinkColor = System.Drawing.Color.MidnightBlue
        '
        'LinkUriDoc20
        '
        Me.LinkUriDoc20.ActiveLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkUriDoc20.AutoSize = True
        Me.LinkUriDoc20.DisabledLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkUriDoc20.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LinkUriDoc20.ForeColor = System.Drawing.Color.MidnightBlue
        Me.LinkUriDoc20.LinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkUriDoc20.Location = New System.Drawing.Point(133, 297)
        Me.LinkUriDoc20.Name = "lblUriDoc_20"
        Me.LinkUriDoc20.Size = New System.Drawing.Size(77, 13)
        Me.LinkUriDoc20.TabIndex = 21
        Me.LinkUriDoc20.TabStop = True
        Me.LinkUriDoc20.Tag = "LU22"
        Me.LinkUriDoc20.Text = "残高確認書"
        Me.LinkUriDoc20.VisitedLinkColor = System.Drawing.Color.MidnightBlue
        '
        'LinkUriDoc19
        '
        Me.LinkUriDoc19.ActiveLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkUriDoc19.AutoSize = True
        Me.LinkUriDoc19.DisabledLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkUriDoc19.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LinkUriDoc19.ForeColor = System.Drawing.Color.MidnightBlue
        Me.LinkUriDoc19.LinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkUriDoc19.Location = New System.Drawing.Point(133, 105)
        Me.LinkUriDoc19.Name = "lblUriDoc_19"
        Me.LinkUriDoc19.Size = New System.Drawing.Size(77, 13)
        Me.LinkUriDoc19.TabIndex = 17
        Me.LinkUriDoc19.TabStop = True
        Me.LinkUriDoc19.Tag = "LU42"
        Me.LinkUriDoc19.Text = "合計集計表"
        Me.LinkUriDoc19.VisitedLinkColor = System.Drawing.Color.MidnightBlue
        '
        'LinkUriDoc18
        '
        Me.LinkUriDoc18.ActiveLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkUriDoc18.AutoSize = True
        Me.LinkUriDoc18.DisabledLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkUriDoc18.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LinkUriDoc18.ForeColor = System.Drawing.Color.MidnightBlue
        Me.LinkUriDoc18.LinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkUriDoc18.Location = New System.Drawing.Point(133, 56)
        Me.LinkUriDoc18.Name = "lblUriDoc_18"
        Me.LinkUriDoc18.Size = New System.Drawing.Size(105, 13)
        Me.LinkUriDoc18.TabIndex = 15
        Me.LinkUriDoc18.TabStop = True
        Me.LinkUriDoc18.Tag = "LU51"
        Me.LinkUriDoc18.Text = "受注No別原価表"
        Me.LinkUriDoc18.VisitedLinkColor = System.Drawing.Color.MidnightBlue
        '
        'lblUriDoc_17
        '
        Me.lblUriDoc_17.ActiveLinkColor = System.Drawing.Color.MidnightBlue
        Me.lblUriDoc_17.AutoSize = True
        Me.lblUriDoc_17.DisabledLinkColor = System.Drawing.Color.MidnightBlue
        Me.lblUriDoc_17.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblUriDoc_17.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblUriDoc_17.LinkColor = System.Drawing.Color.MidnightBlue
        Me.lblUriDoc_17.Location = New System.Drawing.Point(133, 81)
        Me.lblUriDoc_17.Name = "lblUriDoc_17"
        Me.lblUriDoc_17.Size = New System.Drawing.Size(77, 13)
        Me.lblUriDoc_17.TabIndex = 16
        Me.lblUriDoc_17.TabStop = True
        Me.lblUriDoc_17.Tag = "LU41"
        Me.lblUriDoc_17.Text = "売上分析表"
        Me.lblUriDoc_17.VisitedLinkColor = System.Drawing.Color.MidnightBlue
        '
        'lblUriDoc_16
        '
        Me.lblUriDoc_16.ActiveLinkColor = System.Drawing.Color.MidnightBlue
        Me.lblUriDoc_16.AutoSize = True
        Me.lblUriDoc_16.DisabledLinkColor = System.Drawing.Color.MidnightBlue
        Me.lblUriDoc_16.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblUriDoc_16.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblUriDoc_16.LinkColor = System.Drawing.Color.MidnightBlue
        Me.lblUriDoc_16.Location = New System.Drawing.Point(133, 156)
        Me.lblUriDoc_16.Name = "lblUriDoc_16"
        Me.lblUriDoc_16.Size = New System.Drawing.Size(77, 13)
        Me.lblUriDoc_16.TabIndex = 19
        Me.lblUriDoc_16.TabStop = True
        Me.lblUriDoc_16.Tag = "LU43"
        Me.lblUriDoc_16.Text = "売上実績表"
        Me.lblUriDoc_16.VisitedLinkColor = System.Drawing.Color.MidnightBlue
        '
        'lblUriDoc_14
        '
        Me.lblUriDoc_14.ActiveLinkColor = System.Drawing.Color.MidnightBlue
        Me.lblUriDoc_14.AutoSize = True
        Me.lblUriDoc_14.DisabledLinkColor = System.Drawing.Color.MidnightBlue
        Me.lblUriDoc_14.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblUriDoc_14.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblUriDoc_14.LinkColor = System.Drawing.Color.MidnightBlue
        Me.lblUriDoc_14.Location = New System.Drawing.Point(133, 131)
        Me.lblUriDoc_14.Name = "lblUriDoc_14"
        Me.lblUriDoc_14.Size = New System.Drawing.Size(49, 13)
        Me.lblUriDoc_14.TabIndex = 18
        Me.lblUriDoc_14.TabStop = True
        Me.lblUriDoc_14.Tag = "LU61"
        Me.lblUriDoc_14.Text = "概況書"
        Me.lblUriDoc_14.VisitedLinkColor = System.Drawing.Color.MidnightBlue
        '
        'lblUriDoc_13
        '
        Me.lblUriDoc_13.ActiveLinkColor = System.Drawing.Color.MidnightBlue
        Me.lblUriDoc_13.AutoSize = True
        Me.lblUriDoc_13.DisabledLinkColor = System.Drawing.Color.MidnightBlue
        Me.lblUriDoc_13.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblUriDoc_13.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblUriDoc_13.LinkColor = System.Drawing.Color.MidnightBlue
        Me.lblUriDoc_13.Location = New System.Drawing.Point(133, 31)
        Me.lblUriDoc_13.Name = "lblUriDoc_13"
        Me.lblUriDoc_13.Size = New System.Drawing.Size(105, 13)
        Me.lblUriDoc_13.TabIndex = 14
        Me.lblUriDoc_13.TabStop = True
        Me.lblUriDoc_13.Tag = "LU08"
        Me.lblUriDoc_13.Text = "売上入金日計表"
        Me.lblUriDoc_13.VisitedLinkColor = System.Drawing.Color.MidnightBlue
        '
        'lblUriDoc_12
        '
        Me.lblUriDoc_12.ActiveLinkColor = System.Drawing.Color.MidnightBlue
        Me.lblUriDoc_12.AutoSize = True
        Me.lblUriDoc_12.DisabledLinkColor = System.Drawing.Color.MidnightBlue
        Me.lblUriDoc_12.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblUriDoc_12.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblUriDoc_12.LinkColor = System.Drawing.Color.MidnightBlue
        Me.lblUriDoc_12.Location = New System.Drawing.Point(133, 8)
        Me.lblUriDoc_12.Name = "lblUriDoc_12"
        Me.lblUriDoc_12.Size = New System.Drawing.Size(49, 13)
        Me.lblUriDoc_12.TabIndex = 13
        Me.lblUriDoc_12.TabStop = True
        Me.lblUriDoc_12.Tag = "LU07"
        Me.lblUriDoc_12.Text = "日計表"
        Me.lblUriDoc_12.VisitedLinkColor = System.Drawing.Color.MidnightBlue
        '
        'LinkLabel2
        '
        Me.LinkLabel2.ActiveLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel2.AutoSize = True
        Me.LinkLabel2.DisabledLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LinkLabel2.ForeColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel2.LinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel2.Location = New System.Drawing.Point(4, 255)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(105, 13)
        Me.LinkLabel2.TabIndex = 9
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Tag = "F52"
        Me.LinkLabel2.Text = "FB振替依頼作成"
        Me.LinkLabel2.VisitedLinkColor = System.Drawing.Color.MidnightBlue
        '
        'lblUriDoc_11
        '
        Me.lblUriDoc_11.ActiveLinkColor = System.Drawing.Color.MidnightBlue
        Me.lblUriDoc_11.AutoSize = True
        Me.lblUriDoc_11.DisabledLinkColor = System.Drawing.Color.MidnightBlue
        Me.lblUriDoc_11.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblUriDoc_11.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblUriDoc_11.LinkColor = System.Drawing.Color.MidnightBlue
        Me.lblUriDoc_11.Location = New System.Drawing.Point(3, 231)
        Me.lblUriDoc_11.Name = "lblUriDoc_11"
        Me.lblUriDoc_11.Size = New System.Drawing.Size(175, 13)
        Me.lblUriDoc_11.TabIndex = 8
        Me.lblUriDoc_11.TabStop = True
        Me.lblUriDoc_11.Tag = "LU19"
        Me.lblUriDoc_11.Text = "担当者別・回収予定実績表"
        Me.lblUriDoc_11.VisitedLinkColor = System.Drawing.Color.MidnightBlue
        '
        'lblUriDoc_10
        '
        Me.lblUriDoc_10.ActiveLinkColor = System.Drawing.Color.MidnightBlue
        Me.lblUriDoc_10.AutoSize = True
        Me.lblUriDoc_10.DisabledLinkColor = System.Drawing.Color.MidnightBlue
        Me.lblUriDoc_10.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblUriDoc_10.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblUriDoc_10.LinkColor = System.Drawing.Color.MidnightBlue
        Me.lblUriDoc_10.Location = New System.Drawing.Point(3, 206)
        Me.lblUriDoc_10.Name = "lblUriDoc_10"
        Me.lblUriDoc_10.Size = New System.Drawing.Size(105, 13)
        Me.lblUriDoc_10.TabIndex = 7
        Me.lblUriDoc_10.TabStop = True
        Me.lblUriDoc_10.Tag = "LU21"
        Me.lblUriDoc_10.Text = "回収状況一覧表"
        Me.lblUriDoc_10.VisitedLinkColor = System.Drawing.Color.MidnightBlue
        '
        'lblUriDoc_8
        '
        Me.lblUriDoc_8.ActiveLinkColor = System.Drawing.Color.MidnightBlue
        Me.lblUriDoc_8.AutoSize = True
        Me.lblUriDoc_8.DisabledLinkColor = System.Drawing.Color.MidnightBlue
        Me.lblUriDoc_8.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblUriDoc_8.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblUriDoc_8.LinkColor = System.Drawing.Color.MidnightBlue
        Me.lblUriDoc_8.Location = New System.Drawing.Point(3, 156)
        Me.lblUriDoc_8.Name = "lblUriDoc_8"
        Me.lblUriDoc_8.Size = New System.Drawing.Size(77, 13)
        Me.lblUriDoc_8.TabIndex = 5
        Me.lblUriDoc_8.TabStop = True
        Me.lblUriDoc_8.Tag = "LU14"
        Me.lblUriDoc_8.Text = "請求推移表"
        Me.lblUriDoc_8.VisitedLinkColor = System.Drawing.Color.MidnightBlue
        '
        'lblUriDoc_7
        '
        Me.lblUriDoc_7.ActiveLinkColor = System.Drawing.Color.MidnightBlue
        Me.lblUriDoc_7.AutoSize = True
        Me.lblUriDoc_7.DisabledLinkColor = System.Drawing.Color.MidnightBlue
        Me.lblUriDoc_7.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblUriDoc_7.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblUriDoc_7.LinkColor = System.Drawing.Color.MidnightBlue
        Me.lblUriDoc_7.Location = New System.Drawing.Point(3, 131)
        Me.lblUriDoc_7.Name = "lblUriDoc_7"
        Me.lblUriDoc_7.Size = New System.Drawing.Size(77, 13)
        Me.lblUriDoc_7.TabIndex = 4
        Me.lblUriDoc_7.TabStop = True
        Me.lblUriDoc_7.Tag = "LU11"
        Me.lblUriDoc_7.Text = "請求一覧表"
        Me.InitializeComponentPart2()
        Me.InitializeComponentPart3()
        Me.InitializeComponentPart4()
    End Sub


End Class
