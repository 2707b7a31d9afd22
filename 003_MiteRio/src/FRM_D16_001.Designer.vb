<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FRM_D16_001
    Inherits FRM_COM01_001

    <System.Diagnostics.DebuggerNonUserCode()>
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

    Friend WithEvents pnlHead As System.Windows.Forms.Panel
    Friend WithEvents lblMode As System.Windows.Forms.Label
    Friend WithEvents lblDenNoTitle As System.Windows.Forms.Label
    Friend WithEvents lblDenNo As System.Windows.Forms.Label
    Friend WithEvents lblDenYmdTitle As System.Windows.Forms.Label
    Friend WithEvents lblDenYmd As System.Windows.Forms.Label
    Friend WithEvents lblDenKinTitle As System.Windows.Forms.Label
    Friend WithEvents lblDenKin As System.Windows.Forms.Label
    Friend WithEvents lblTokskTitle As System.Windows.Forms.Label
    Friend WithEvents lblTokskCd As System.Windows.Forms.Label
    Friend WithEvents lblTokskNm As System.Windows.Forms.Label
    Friend WithEvents lblSeqskSimYmdTitle As System.Windows.Forms.Label
    Friend WithEvents lblSeqskSimYmd As System.Windows.Forms.Label
    Friend WithEvents lblMikesiZanTitle As System.Windows.Forms.Label
    Friend WithEvents lblMikesiZan As System.Windows.Forms.Label
    Friend WithEvents grpJoken As System.Windows.Forms.GroupBox
    Friend WithEvents chkKesiKbn_Mi As System.Windows.Forms.CheckBox
    Friend WithEvents chkKesiKbn_Itibu As System.Windows.Forms.CheckBox
    Friend WithEvents chkKesiKbn_Zengaku As System.Windows.Forms.CheckBox
    Friend WithEvents chkKesiZumiFukumu As System.Windows.Forms.CheckBox
    Friend WithEvents lblUriYmdTitle As System.Windows.Forms.Label
    Friend WithEvents txtUriYmd_Fr As Ctl_GcColorDate
    Friend WithEvents lblUriYmdKara As System.Windows.Forms.Label
    Friend WithEvents txtUriYmd_To As Ctl_GcColorDate
    Friend WithEvents lblSimeYmdTitle As System.Windows.Forms.Label
    Friend WithEvents txtSimeYmd_Fr As Ctl_GcColorDate
    Friend WithEvents lblSimeYmdKara As System.Windows.Forms.Label
    Friend WithEvents txtSimeYmd_To As Ctl_GcColorDate
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents btnAllKesikomi As System.Windows.Forms.Button
    Friend WithEvents btnKonAllClear As System.Windows.Forms.Button
    Friend WithEvents btnJidouKesikomi As System.Windows.Forms.Button
    Friend WithEvents pnlFoot As System.Windows.Forms.Panel
    Friend WithEvents lblKonKesiKinTitle As System.Windows.Forms.Label
    Friend WithEvents lblKonKesiKin As System.Windows.Forms.Label
    Friend WithEvents lblKonMikesiKinTitle As System.Windows.Forms.Label
    Friend WithEvents lblKonMikesiKin As System.Windows.Forms.Label
    Friend WithEvents lblKuriMikesiKinTitle As System.Windows.Forms.Label
    Friend WithEvents lblKuriMikesiKin As System.Windows.Forms.Label
    Friend WithEvents spd1 As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spd1_Main As FarPoint.Win.Spread.SheetView

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.pnlHead = New System.Windows.Forms.Panel()
        Me.lblMode = New System.Windows.Forms.Label()
        Me.lblDenNoTitle = New System.Windows.Forms.Label()
        Me.lblDenNo = New System.Windows.Forms.Label()
        Me.lblDenYmdTitle = New System.Windows.Forms.Label()
        Me.lblDenYmd = New System.Windows.Forms.Label()
        Me.lblDenKinTitle = New System.Windows.Forms.Label()
        Me.lblDenKin = New System.Windows.Forms.Label()
        Me.lblTokskTitle = New System.Windows.Forms.Label()
        Me.lblTokskCd = New System.Windows.Forms.Label()
        Me.lblTokskNm = New System.Windows.Forms.Label()
        Me.lblSeqskSimYmdTitle = New System.Windows.Forms.Label()
        Me.lblSeqskSimYmd = New System.Windows.Forms.Label()
        Me.lblMikesiZanTitle = New System.Windows.Forms.Label()
        Me.lblMikesiZan = New System.Windows.Forms.Label()
        Me.grpJoken = New System.Windows.Forms.GroupBox()
        Me.chkKesiKbn_Mi = New System.Windows.Forms.CheckBox()
        Me.chkKesiKbn_Itibu = New System.Windows.Forms.CheckBox()
        Me.chkKesiKbn_Zengaku = New System.Windows.Forms.CheckBox()
        Me.chkKesiZumiFukumu = New System.Windows.Forms.CheckBox()
        Me.lblUriYmdTitle = New System.Windows.Forms.Label()
        Me.txtUriYmd_Fr = New Ctl_GcColorDate(Me.components)
        Me.lblUriYmdKara = New System.Windows.Forms.Label()
        Me.txtUriYmd_To = New Ctl_GcColorDate(Me.components)
        Me.lblSimeYmdTitle = New System.Windows.Forms.Label()
        Me.txtSimeYmd_Fr = New Ctl_GcColorDate(Me.components)
        Me.lblSimeYmdKara = New System.Windows.Forms.Label()
        Me.txtSimeYmd_To = New Ctl_GcColorDate(Me.components)
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.btnAllKesikomi = New System.Windows.Forms.Button()
        Me.btnKonAllClear = New System.Windows.Forms.Button()
        Me.btnJidouKesikomi = New System.Windows.Forms.Button()
        Me.pnlFoot = New System.Windows.Forms.Panel()
        Me.lblKonKesiKinTitle = New System.Windows.Forms.Label()
        Me.lblKonKesiKin = New System.Windows.Forms.Label()
        Me.lblKonMikesiKinTitle = New System.Windows.Forms.Label()
        Me.lblKonMikesiKin = New System.Windows.Forms.Label()
        Me.lblKuriMikesiKinTitle = New System.Windows.Forms.Label()
        Me.lblKuriMikesiKin = New System.Windows.Forms.Label()
        Me.spd1 = New FarPoint.Win.Spread.FpSpread()
        Me.spd1_Main = New FarPoint.Win.Spread.SheetView()
        Me.pnlHead.SuspendLayout()
        Me.grpJoken.SuspendLayout()
        Me.pnlFoot.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlHead
        '
        Me.pnlHead.Controls.Add(Me.lblMode)
        Me.pnlHead.Controls.Add(Me.lblDenNoTitle)
        Me.pnlHead.Controls.Add(Me.lblDenNo)
        Me.pnlHead.Controls.Add(Me.lblDenYmdTitle)
        Me.pnlHead.Controls.Add(Me.lblDenYmd)
        Me.pnlHead.Controls.Add(Me.lblDenKinTitle)
        Me.pnlHead.Controls.Add(Me.lblDenKin)
        Me.pnlHead.Controls.Add(Me.lblTokskTitle)
        Me.pnlHead.Controls.Add(Me.lblTokskCd)
        Me.pnlHead.Controls.Add(Me.lblTokskNm)
        Me.pnlHead.Controls.Add(Me.lblSeqskSimYmdTitle)
        Me.pnlHead.Controls.Add(Me.lblSeqskSimYmd)
        Me.pnlHead.Controls.Add(Me.lblMikesiZanTitle)
        Me.pnlHead.Controls.Add(Me.lblMikesiZan)
        Me.pnlHead.Controls.Add(Me.grpJoken)
        Me.pnlHead.Controls.Add(Me.btnAllKesikomi)
        Me.pnlHead.Controls.Add(Me.btnKonAllClear)
        Me.pnlHead.Controls.Add(Me.btnJidouKesikomi)
        Me.pnlHead.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHead.Name = "pnlHead"
        Me.pnlHead.Size = New System.Drawing.Size(1000, 190)
        Me.pnlHead.TabIndex = 0
        '
        'lblMode
        '
        Me.lblMode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblMode.Location = New System.Drawing.Point(8, 6)
        Me.lblMode.Name = "lblMode"
        Me.lblMode.Size = New System.Drawing.Size(220, 22)
        Me.lblMode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDenNoTitle
        '
        Me.lblDenNoTitle.AutoSize = True
        Me.lblDenNoTitle.Location = New System.Drawing.Point(240, 10)
        Me.lblDenNoTitle.Name = "lblDenNoTitle"
        Me.lblDenNoTitle.Text = "入金No"
        '
        'lblDenNo
        '
        Me.lblDenNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDenNo.Location = New System.Drawing.Point(300, 6)
        Me.lblDenNo.Name = "lblDenNo"
        Me.lblDenNo.Size = New System.Drawing.Size(80, 22)
        Me.lblDenNo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblDenYmdTitle
        '
        Me.lblDenYmdTitle.AutoSize = True
        Me.lblDenYmdTitle.Location = New System.Drawing.Point(392, 10)
        Me.lblDenYmdTitle.Name = "lblDenYmdTitle"
        Me.lblDenYmdTitle.Text = "入金日"
        '
        'lblDenYmd
        '
        Me.lblDenYmd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDenYmd.Location = New System.Drawing.Point(446, 6)
        Me.lblDenYmd.Name = "lblDenYmd"
        Me.lblDenYmd.Size = New System.Drawing.Size(90, 22)
        Me.lblDenYmd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDenKinTitle
        '
        Me.lblDenKinTitle.AutoSize = True
        Me.lblDenKinTitle.Location = New System.Drawing.Point(548, 10)
        Me.lblDenKinTitle.Name = "lblDenKinTitle"
        Me.lblDenKinTitle.Text = "入金額"
        '
        'lblDenKin
        '
        Me.lblDenKin.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDenKin.Location = New System.Drawing.Point(602, 6)
        Me.lblDenKin.Name = "lblDenKin"
        Me.lblDenKin.Size = New System.Drawing.Size(110, 22)
        Me.lblDenKin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTokskTitle
        '
        Me.lblTokskTitle.AutoSize = True
        Me.lblTokskTitle.Location = New System.Drawing.Point(8, 40)
        Me.lblTokskTitle.Name = "lblTokskTitle"
        Me.lblTokskTitle.Text = "得意先"
        '
        'lblTokskCd
        '
        Me.lblTokskCd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTokskCd.Location = New System.Drawing.Point(70, 36)
        Me.lblTokskCd.Name = "lblTokskCd"
        Me.lblTokskCd.Size = New System.Drawing.Size(90, 22)
        '
        'lblTokskNm
        '
        Me.lblTokskNm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTokskNm.Location = New System.Drawing.Point(164, 36)
        Me.lblTokskNm.Name = "lblTokskNm"
        Me.lblTokskNm.Size = New System.Drawing.Size(372, 22)
        '
        'lblSeqskSimYmdTitle
        '
        Me.lblSeqskSimYmdTitle.AutoSize = True
        Me.lblSeqskSimYmdTitle.Location = New System.Drawing.Point(548, 40)
        Me.lblSeqskSimYmdTitle.Name = "lblSeqskSimYmdTitle"
        Me.lblSeqskSimYmdTitle.Text = "請求締日"
        '
        'lblSeqskSimYmd
        '
        Me.lblSeqskSimYmd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSeqskSimYmd.Location = New System.Drawing.Point(614, 36)
        Me.lblSeqskSimYmd.Name = "lblSeqskSimYmd"
        Me.lblSeqskSimYmd.Size = New System.Drawing.Size(98, 22)
        Me.lblSeqskSimYmd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMikesiZanTitle
        '
        Me.lblMikesiZanTitle.AutoSize = True
        Me.lblMikesiZanTitle.Location = New System.Drawing.Point(724, 40)
        Me.lblMikesiZanTitle.Name = "lblMikesiZanTitle"
        Me.lblMikesiZanTitle.Text = "未消込残高"
        '
        'lblMikesiZan
        '
        Me.lblMikesiZan.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblMikesiZan.Location = New System.Drawing.Point(804, 36)
        Me.lblMikesiZan.Name = "lblMikesiZan"
        Me.lblMikesiZan.Size = New System.Drawing.Size(110, 22)
        Me.lblMikesiZan.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'grpJoken
        '
        Me.grpJoken.Controls.Add(Me.chkKesiKbn_Mi)
        Me.grpJoken.Controls.Add(Me.chkKesiKbn_Itibu)
        Me.grpJoken.Controls.Add(Me.chkKesiKbn_Zengaku)
        Me.grpJoken.Controls.Add(Me.chkKesiZumiFukumu)
        Me.grpJoken.Controls.Add(Me.lblUriYmdTitle)
        Me.grpJoken.Controls.Add(Me.txtUriYmd_Fr)
        Me.grpJoken.Controls.Add(Me.lblUriYmdKara)
        Me.grpJoken.Controls.Add(Me.txtUriYmd_To)
        Me.grpJoken.Controls.Add(Me.lblSimeYmdTitle)
        Me.grpJoken.Controls.Add(Me.txtSimeYmd_Fr)
        Me.grpJoken.Controls.Add(Me.lblSimeYmdKara)
        Me.grpJoken.Controls.Add(Me.txtSimeYmd_To)
        Me.grpJoken.Controls.Add(Me.btnSearch)
        Me.grpJoken.Location = New System.Drawing.Point(8, 64)
        Me.grpJoken.Name = "grpJoken"
        Me.grpJoken.Size = New System.Drawing.Size(906, 88)
        Me.grpJoken.TabIndex = 0
        Me.grpJoken.TabStop = False
        Me.grpJoken.Text = "検索条件"
        '
        'chkKesiKbn_Mi
        '
        Me.chkKesiKbn_Mi.AutoSize = True
        Me.chkKesiKbn_Mi.Location = New System.Drawing.Point(12, 22)
        Me.chkKesiKbn_Mi.Name = "chkKesiKbn_Mi"
        Me.chkKesiKbn_Mi.TabIndex = 0
        Me.chkKesiKbn_Mi.Text = "未消込"
        '
        'chkKesiKbn_Itibu
        '
        Me.chkKesiKbn_Itibu.AutoSize = True
        Me.chkKesiKbn_Itibu.Location = New System.Drawing.Point(92, 22)
        Me.chkKesiKbn_Itibu.Name = "chkKesiKbn_Itibu"
        Me.chkKesiKbn_Itibu.TabIndex = 1
        Me.chkKesiKbn_Itibu.Text = "一部消込"
        '
        'chkKesiKbn_Zengaku
        '
        Me.chkKesiKbn_Zengaku.AutoSize = True
        Me.chkKesiKbn_Zengaku.Location = New System.Drawing.Point(184, 22)
        Me.chkKesiKbn_Zengaku.Name = "chkKesiKbn_Zengaku"
        Me.chkKesiKbn_Zengaku.TabIndex = 2
        Me.chkKesiKbn_Zengaku.Text = "消込済"
        '
        'chkKesiZumiFukumu
        '
        Me.chkKesiZumiFukumu.AutoSize = True
        Me.chkKesiZumiFukumu.Location = New System.Drawing.Point(270, 22)
        Me.chkKesiZumiFukumu.Name = "chkKesiZumiFukumu"
        Me.chkKesiZumiFukumu.TabIndex = 3
        '
        'lblUriYmdTitle
        '
        Me.lblUriYmdTitle.AutoSize = True
        Me.lblUriYmdTitle.Location = New System.Drawing.Point(12, 56)
        Me.lblUriYmdTitle.Name = "lblUriYmdTitle"
        Me.lblUriYmdTitle.Text = "売上日"
        '
        'txtUriYmd_Fr
        '
        Me.txtUriYmd_Fr.Location = New System.Drawing.Point(64, 52)
        Me.txtUriYmd_Fr.Name = "txtUriYmd_Fr"
        Me.txtUriYmd_Fr.Size = New System.Drawing.Size(110, 22)
        Me.txtUriYmd_Fr.TabIndex = 4
        '
        'lblUriYmdKara
        '
        Me.lblUriYmdKara.AutoSize = True
        Me.lblUriYmdKara.Location = New System.Drawing.Point(178, 56)
        Me.lblUriYmdKara.Name = "lblUriYmdKara"
        Me.lblUriYmdKara.Text = "～"
        '
        'txtUriYmd_To
        '
        Me.txtUriYmd_To.Location = New System.Drawing.Point(200, 52)
        Me.txtUriYmd_To.Name = "txtUriYmd_To"
        Me.txtUriYmd_To.Size = New System.Drawing.Size(110, 22)
        Me.txtUriYmd_To.TabIndex = 5
        '
        'lblSimeYmdTitle
        '
        Me.lblSimeYmdTitle.AutoSize = True
        Me.lblSimeYmdTitle.Location = New System.Drawing.Point(330, 56)
        Me.lblSimeYmdTitle.Name = "lblSimeYmdTitle"
        Me.lblSimeYmdTitle.Text = "請求締日"
        '
        'txtSimeYmd_Fr
        '
        Me.txtSimeYmd_Fr.Location = New System.Drawing.Point(396, 52)
        Me.txtSimeYmd_Fr.Name = "txtSimeYmd_Fr"
        Me.txtSimeYmd_Fr.Size = New System.Drawing.Size(110, 22)
        Me.txtSimeYmd_Fr.TabIndex = 6
        '
        'lblSimeYmdKara
        '
        Me.lblSimeYmdKara.AutoSize = True
        Me.lblSimeYmdKara.Location = New System.Drawing.Point(510, 56)
        Me.lblSimeYmdKara.Name = "lblSimeYmdKara"
        Me.lblSimeYmdKara.Text = "～"
        '
        'txtSimeYmd_To
        '
        Me.txtSimeYmd_To.Location = New System.Drawing.Point(532, 52)
        Me.txtSimeYmd_To.Name = "txtSimeYmd_To"
        Me.txtSimeYmd_To.Size = New System.Drawing.Size(110, 22)
        Me.txtSimeYmd_To.TabIndex = 7
        '
        'btnSearch
        '
        Me.btnSearch.Location = New System.Drawing.Point(780, 48)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(110, 28)
        Me.btnSearch.TabIndex = 8
        Me.btnSearch.Text = "検索"
        Me.btnSearch.UseVisualStyleBackColor = True
        '
        'btnAllKesikomi
        '
        Me.btnAllKesikomi.Location = New System.Drawing.Point(8, 158)
        Me.btnAllKesikomi.Name = "btnAllKesikomi"
        Me.btnAllKesikomi.Size = New System.Drawing.Size(100, 26)
        Me.btnAllKesikomi.TabIndex = 1
        Me.btnAllKesikomi.Text = "全額消込"
        Me.btnAllKesikomi.UseVisualStyleBackColor = True
        '
        'btnKonAllClear
        '
        Me.btnKonAllClear.Location = New System.Drawing.Point(114, 158)
        Me.btnKonAllClear.Name = "btnKonAllClear"
        Me.btnKonAllClear.Size = New System.Drawing.Size(100, 26)
        Me.btnKonAllClear.TabIndex = 2
        Me.btnKonAllClear.Text = "全クリア"
        Me.btnKonAllClear.UseVisualStyleBackColor = True
        '
        'btnJidouKesikomi
        '
        Me.btnJidouKesikomi.Location = New System.Drawing.Point(220, 158)
        Me.btnJidouKesikomi.Name = "btnJidouKesikomi"
        Me.btnJidouKesikomi.Size = New System.Drawing.Size(100, 26)
        Me.btnJidouKesikomi.TabIndex = 3
        Me.btnJidouKesikomi.Text = "自動消込"
        Me.btnJidouKesikomi.UseVisualStyleBackColor = True
        '
        'pnlFoot
        '
        Me.pnlFoot.Controls.Add(Me.lblKonKesiKinTitle)
        Me.pnlFoot.Controls.Add(Me.lblKonKesiKin)
        Me.pnlFoot.Controls.Add(Me.lblKonMikesiKinTitle)
        Me.pnlFoot.Controls.Add(Me.lblKonMikesiKin)
        Me.pnlFoot.Controls.Add(Me.lblKuriMikesiKinTitle)
        Me.pnlFoot.Controls.Add(Me.lblKuriMikesiKin)
        Me.pnlFoot.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlFoot.Name = "pnlFoot"
        Me.pnlFoot.Size = New System.Drawing.Size(1000, 36)
        Me.pnlFoot.TabIndex = 2
        '
        'lblKonKesiKinTitle
        '
        Me.lblKonKesiKinTitle.AutoSize = True
        Me.lblKonKesiKinTitle.Location = New System.Drawing.Point(8, 11)
        Me.lblKonKesiKinTitle.Name = "lblKonKesiKinTitle"
        Me.lblKonKesiKinTitle.Text = "今回消込額"
        '
        'lblKonKesiKin
        '
        Me.lblKonKesiKin.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblKonKesiKin.Location = New System.Drawing.Point(90, 7)
        Me.lblKonKesiKin.Name = "lblKonKesiKin"
        Me.lblKonKesiKin.Size = New System.Drawing.Size(110, 22)
        Me.lblKonKesiKin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblKonMikesiKinTitle
        '
        Me.lblKonMikesiKinTitle.AutoSize = True
        Me.lblKonMikesiKinTitle.Location = New System.Drawing.Point(220, 11)
        Me.lblKonMikesiKinTitle.Name = "lblKonMikesiKinTitle"
        Me.lblKonMikesiKinTitle.Text = "今回未消込額"
        '
        'lblKonMikesiKin
        '
        Me.lblKonMikesiKin.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblKonMikesiKin.Location = New System.Drawing.Point(314, 7)
        Me.lblKonMikesiKin.Name = "lblKonMikesiKin"
        Me.lblKonMikesiKin.Size = New System.Drawing.Size(110, 22)
        Me.lblKonMikesiKin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblKuriMikesiKinTitle
        '
        Me.lblKuriMikesiKinTitle.AutoSize = True
        Me.lblKuriMikesiKinTitle.Location = New System.Drawing.Point(444, 11)
        Me.lblKuriMikesiKinTitle.Name = "lblKuriMikesiKinTitle"
        Me.lblKuriMikesiKinTitle.Text = "繰越未消込額"
        '
        'lblKuriMikesiKin
        '
        Me.lblKuriMikesiKin.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblKuriMikesiKin.Location = New System.Drawing.Point(538, 7)
        Me.lblKuriMikesiKin.Name = "lblKuriMikesiKin"
        Me.lblKuriMikesiKin.Size = New System.Drawing.Size(110, 22)
        Me.lblKuriMikesiKin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'spd1
        '
        Me.spd1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spd1.Name = "spd1"
        Me.spd1.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spd1_Main})
        Me.spd1.TabIndex = 1
        '
        'spd1_Main
        '
        Me.spd1_Main.SheetName = "Sheet1"
        Me.spd1_Main.RowCount = 0
        Me.spd1_Main.ColumnCount = 0
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.spd1)
        Me.pnl1.Controls.Add(Me.pnlFoot)
        Me.pnl1.Controls.Add(Me.pnlHead)
        '
        'FRM_D16_001
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1016, 600)
        Me.lblFrmTitle.Text = "個別入金消込"
        Me.Name = "FRM_D16_001"
        Me.Text = "個別入金消込"
        Me.pnlHead.ResumeLayout(False)
        Me.pnlHead.PerformLayout()
        Me.grpJoken.ResumeLayout(False)
        Me.grpJoken.PerformLayout()
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlFoot.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
