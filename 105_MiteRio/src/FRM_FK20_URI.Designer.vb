<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_FK20_URI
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_FK20_URI))
        Me.tlpFoot = New System.Windows.Forms.TableLayoutPanel()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.lblUrikkZan = New System.Windows.Forms.Label()
        Me.lblUrikkZan_Title = New System.Windows.Forms.Label()
        Me.lblKaikkZan = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblMiotiSite = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblMiotiUkete = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblKaikkSaimu = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lblUrikkSaiken = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblJunUrikkSaiken = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.lblMukeZan = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblSeqskNm1 = New System.Windows.Forms.Label()
        Me.lblSeqskCd = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblJyuZan = New System.Windows.Forms.Label()
        Me.lblTitleJyuZan = New System.Windows.Forms.Label()
        Me.lblEigyoSaiken = New System.Windows.Forms.Label()
        Me.lblTitileEigyoSaiken = New System.Windows.Forms.Label()
        Me.lblSetumei2 = New System.Windows.Forms.Label()
        Me.lblYsnLimgak = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lblMiharaiZan = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.tlpFoot.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpFoot
        '
        Me.tlpFoot.BackColor = System.Drawing.Color.Transparent
        Me.tlpFoot.ColumnCount = 3
        Me.tlpFoot.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpFoot.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 124.0!))
        Me.tlpFoot.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 124.0!))
        Me.tlpFoot.Controls.Add(Me.btnCancel, 2, 0)
        Me.tlpFoot.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tlpFoot.Location = New System.Drawing.Point(0, 269)
        Me.tlpFoot.Name = "tlpFoot"
        Me.tlpFoot.RowCount = 1
        Me.tlpFoot.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpFoot.Size = New System.Drawing.Size(403, 34)
        Me.tlpFoot.TabIndex = 3
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.Location = New System.Drawing.Point(282, 3)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(117, 27)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "閉じる(Esc)"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'lblUrikkZan
        '
        Me.lblUrikkZan.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblUrikkZan.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblUrikkZan.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblUrikkZan.ForeColor = System.Drawing.Color.Black
        Me.lblUrikkZan.Location = New System.Drawing.Point(90, 60)
        Me.lblUrikkZan.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblUrikkZan.Name = "lblUrikkZan"
        Me.lblUrikkZan.Size = New System.Drawing.Size(110, 19)
        Me.lblUrikkZan.TabIndex = 11
        Me.lblUrikkZan.Text = "9,999,999,999"
        Me.lblUrikkZan.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblUrikkZan_Title
        '
        Me.lblUrikkZan_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblUrikkZan_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblUrikkZan_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblUrikkZan_Title.ForeColor = System.Drawing.Color.Black
        Me.lblUrikkZan_Title.Location = New System.Drawing.Point(10, 60)
        Me.lblUrikkZan_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblUrikkZan_Title.Name = "lblUrikkZan_Title"
        Me.lblUrikkZan_Title.Size = New System.Drawing.Size(80, 19)
        Me.lblUrikkZan_Title.TabIndex = 10
        Me.lblUrikkZan_Title.Text = "売掛残高"
        Me.lblUrikkZan_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKaikkZan
        '
        Me.lblKaikkZan.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblKaikkZan.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKaikkZan.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKaikkZan.ForeColor = System.Drawing.Color.Black
        Me.lblKaikkZan.Location = New System.Drawing.Point(280, 60)
        Me.lblKaikkZan.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblKaikkZan.Name = "lblKaikkZan"
        Me.lblKaikkZan.Size = New System.Drawing.Size(110, 19)
        Me.lblKaikkZan.TabIndex = 13
        Me.lblKaikkZan.Text = "9,999,999,999"
        Me.lblKaikkZan.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(200, 60)
        Me.Label2.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 19)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "買掛残高"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMiotiSite
        '
        Me.lblMiotiSite.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblMiotiSite.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMiotiSite.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMiotiSite.ForeColor = System.Drawing.Color.Black
        Me.lblMiotiSite.Location = New System.Drawing.Point(280, 98)
        Me.lblMiotiSite.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblMiotiSite.Name = "lblMiotiSite"
        Me.lblMiotiSite.Size = New System.Drawing.Size(110, 19)
        Me.lblMiotiSite.TabIndex = 17
        Me.lblMiotiSite.Text = "9,999,999,999"
        Me.lblMiotiSite.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label4.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(200, 98)
        Me.Label4.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(80, 19)
        Me.Label4.TabIndex = 16
        Me.Label4.Text = "未落支手"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMiotiUkete
        '
        Me.lblMiotiUkete.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblMiotiUkete.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMiotiUkete.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMiotiUkete.ForeColor = System.Drawing.Color.Black
        Me.lblMiotiUkete.Location = New System.Drawing.Point(90, 79)
        Me.lblMiotiUkete.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblMiotiUkete.Name = "lblMiotiUkete"
        Me.lblMiotiUkete.Size = New System.Drawing.Size(110, 19)
        Me.lblMiotiUkete.TabIndex = 15
        Me.lblMiotiUkete.Text = "9,999,999,999"
        Me.lblMiotiUkete.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label6.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(10, 79)
        Me.Label6.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(80, 19)
        Me.Label6.TabIndex = 14
        Me.Label6.Text = "未落受手"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKaikkSaimu
        '
        Me.lblKaikkSaimu.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblKaikkSaimu.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKaikkSaimu.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKaikkSaimu.ForeColor = System.Drawing.Color.Black
        Me.lblKaikkSaimu.Location = New System.Drawing.Point(280, 117)
        Me.lblKaikkSaimu.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblKaikkSaimu.Name = "lblKaikkSaimu"
        Me.lblKaikkSaimu.Size = New System.Drawing.Size(110, 19)
        Me.lblKaikkSaimu.TabIndex = 21
        Me.lblKaikkSaimu.Text = "9,999,999,999"
        Me.lblKaikkSaimu.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label8.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(200, 117)
        Me.Label8.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(80, 19)
        Me.Label8.TabIndex = 20
        Me.Label8.Text = "買掛債務"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblUrikkSaiken
        '
        Me.lblUrikkSaiken.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblUrikkSaiken.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblUrikkSaiken.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblUrikkSaiken.ForeColor = System.Drawing.Color.Black
        Me.lblUrikkSaiken.Location = New System.Drawing.Point(90, 98)
        Me.lblUrikkSaiken.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblUrikkSaiken.Name = "lblUrikkSaiken"
        Me.lblUrikkSaiken.Size = New System.Drawing.Size(110, 19)
        Me.lblUrikkSaiken.TabIndex = 19
        Me.lblUrikkSaiken.Text = "9,999,999,999"
        Me.lblUrikkSaiken.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label10.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(10, 98)
        Me.Label10.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(80, 19)
        Me.Label10.TabIndex = 18
        Me.Label10.Text = "売掛債権"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblJunUrikkSaiken
        '
        Me.lblJunUrikkSaiken.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblJunUrikkSaiken.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblJunUrikkSaiken.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblJunUrikkSaiken.ForeColor = System.Drawing.Color.Black
        Me.lblJunUrikkSaiken.Location = New System.Drawing.Point(90, 169)
        Me.lblJunUrikkSaiken.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblJunUrikkSaiken.Name = "lblJunUrikkSaiken"
        Me.lblJunUrikkSaiken.Size = New System.Drawing.Size(110, 19)
        Me.lblJunUrikkSaiken.TabIndex = 25
        Me.lblJunUrikkSaiken.Text = "9,999,999,999"
        Me.lblJunUrikkSaiken.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label14.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label14.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Black
        Me.Label14.Location = New System.Drawing.Point(10, 169)
        Me.Label14.Margin = New System.Windows.Forms.Padding(0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(80, 19)
        Me.Label14.TabIndex = 22
        Me.Label14.Text = "純売掛債権"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMukeZan
        '
        Me.lblMukeZan.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblMukeZan.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMukeZan.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMukeZan.ForeColor = System.Drawing.Color.Black
        Me.lblMukeZan.Location = New System.Drawing.Point(280, 136)
        Me.lblMukeZan.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblMukeZan.Name = "lblMukeZan"
        Me.lblMukeZan.Size = New System.Drawing.Size(110, 19)
        Me.lblMukeZan.TabIndex = 27
        Me.lblMukeZan.Text = "9,999,999,999"
        Me.lblMukeZan.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblMukeZan.Visible = False
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(200, 136)
        Me.Label3.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 19)
        Me.Label3.TabIndex = 26
        Me.Label3.Text = "前受残高"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label3.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(10, 191)
        Me.Label1.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(125, 12)
        Me.Label1.TabIndex = 28
        Me.Label1.Text = "(売掛債権－買掛債務)"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSeqskNm1
        '
        Me.lblSeqskNm1.BackColor = System.Drawing.Color.Transparent
        Me.lblSeqskNm1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSeqskNm1.ForeColor = System.Drawing.Color.Black
        Me.lblSeqskNm1.Location = New System.Drawing.Point(25, 30)
        Me.lblSeqskNm1.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblSeqskNm1.Name = "lblSeqskNm1"
        Me.lblSeqskNm1.Size = New System.Drawing.Size(290, 19)
        Me.lblSeqskNm1.TabIndex = 33
        Me.lblSeqskNm1.Text = "ＸＸＸＸＱＸＸＸＸＱＸＸＸＸＱＸＸＸＸＱ"
        Me.lblSeqskNm1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSeqskCd
        '
        Me.lblSeqskCd.BackColor = System.Drawing.Color.Transparent
        Me.lblSeqskCd.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSeqskCd.ForeColor = System.Drawing.Color.Black
        Me.lblSeqskCd.Location = New System.Drawing.Point(10, 10)
        Me.lblSeqskCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblSeqskCd.Name = "lblSeqskCd"
        Me.lblSeqskCd.Size = New System.Drawing.Size(110, 19)
        Me.lblSeqskCd.TabIndex = 32
        Me.lblSeqskCd.Text = "XXXXQXXXXQXXXX"
        Me.lblSeqskCd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(10, 146)
        Me.Label5.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(380, 19)
        Me.Label5.TabIndex = 34
        Me.Label5.Text = "____________________________________________________"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblJyuZan
        '
        Me.lblJyuZan.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblJyuZan.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblJyuZan.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblJyuZan.ForeColor = System.Drawing.Color.Black
        Me.lblJyuZan.Location = New System.Drawing.Point(90, 210)
        Me.lblJyuZan.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblJyuZan.Name = "lblJyuZan"
        Me.lblJyuZan.Size = New System.Drawing.Size(110, 19)
        Me.lblJyuZan.TabIndex = 36
        Me.lblJyuZan.Text = "9,999,999,999"
        Me.lblJyuZan.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTitleJyuZan
        '
        Me.lblTitleJyuZan.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTitleJyuZan.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTitleJyuZan.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTitleJyuZan.ForeColor = System.Drawing.Color.Black
        Me.lblTitleJyuZan.Location = New System.Drawing.Point(10, 210)
        Me.lblTitleJyuZan.Margin = New System.Windows.Forms.Padding(0)
        Me.lblTitleJyuZan.Name = "lblTitleJyuZan"
        Me.lblTitleJyuZan.Size = New System.Drawing.Size(80, 19)
        Me.lblTitleJyuZan.TabIndex = 35
        Me.lblTitleJyuZan.Text = "受注残"
        Me.lblTitleJyuZan.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblEigyoSaiken
        '
        Me.lblEigyoSaiken.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblEigyoSaiken.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblEigyoSaiken.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblEigyoSaiken.ForeColor = System.Drawing.Color.Black
        Me.lblEigyoSaiken.Location = New System.Drawing.Point(90, 229)
        Me.lblEigyoSaiken.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblEigyoSaiken.Name = "lblEigyoSaiken"
        Me.lblEigyoSaiken.Size = New System.Drawing.Size(110, 19)
        Me.lblEigyoSaiken.TabIndex = 39
        Me.lblEigyoSaiken.Text = "9,999,999,999"
        Me.lblEigyoSaiken.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTitileEigyoSaiken
        '
        Me.lblTitileEigyoSaiken.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTitileEigyoSaiken.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTitileEigyoSaiken.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTitileEigyoSaiken.ForeColor = System.Drawing.Color.Black
        Me.lblTitileEigyoSaiken.Location = New System.Drawing.Point(10, 229)
        Me.lblTitileEigyoSaiken.Margin = New System.Windows.Forms.Padding(0)
        Me.lblTitileEigyoSaiken.Name = "lblTitileEigyoSaiken"
        Me.lblTitileEigyoSaiken.Size = New System.Drawing.Size(80, 19)
        Me.lblTitileEigyoSaiken.TabIndex = 38
        Me.lblTitileEigyoSaiken.Text = "営業債権"
        Me.lblTitileEigyoSaiken.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSetumei2
        '
        Me.lblSetumei2.AutoSize = True
        Me.lblSetumei2.BackColor = System.Drawing.Color.Transparent
        Me.lblSetumei2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSetumei2.ForeColor = System.Drawing.Color.Black
        Me.lblSetumei2.Location = New System.Drawing.Point(10, 251)
        Me.lblSetumei2.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblSetumei2.Name = "lblSetumei2"
        Me.lblSetumei2.Size = New System.Drawing.Size(125, 12)
        Me.lblSetumei2.TabIndex = 40
        Me.lblSetumei2.Text = "(純売掛債権＋受注残)"
        Me.lblSetumei2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblYsnLimgak
        '
        Me.lblYsnLimgak.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblYsnLimgak.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblYsnLimgak.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblYsnLimgak.ForeColor = System.Drawing.Color.Black
        Me.lblYsnLimgak.Location = New System.Drawing.Point(280, 9)
        Me.lblYsnLimgak.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblYsnLimgak.Name = "lblYsnLimgak"
        Me.lblYsnLimgak.Size = New System.Drawing.Size(110, 19)
        Me.lblYsnLimgak.TabIndex = 42
        Me.lblYsnLimgak.Text = "9,999,999,999"
        Me.lblYsnLimgak.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label15.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label15.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Black
        Me.Label15.Location = New System.Drawing.Point(200, 9)
        Me.Label15.Margin = New System.Windows.Forms.Padding(0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(80, 19)
        Me.Label15.TabIndex = 41
        Me.Label15.Text = "与信限度額"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMiharaiZan
        '
        Me.lblMiharaiZan.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblMiharaiZan.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMiharaiZan.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMiharaiZan.ForeColor = System.Drawing.Color.Black
        Me.lblMiharaiZan.Location = New System.Drawing.Point(280, 79)
        Me.lblMiharaiZan.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblMiharaiZan.Name = "lblMiharaiZan"
        Me.lblMiharaiZan.Size = New System.Drawing.Size(110, 19)
        Me.lblMiharaiZan.TabIndex = 44
        Me.lblMiharaiZan.Text = "9,999,999,999"
        Me.lblMiharaiZan.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label16.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label16.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Black
        Me.Label16.Location = New System.Drawing.Point(200, 79)
        Me.Label16.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(80, 19)
        Me.Label16.TabIndex = 43
        Me.Label16.Text = "未払残高"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FRM_FK20_URI
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(403, 303)
        Me.Controls.Add(Me.lblMiharaiZan)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.lblYsnLimgak)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.lblSetumei2)
        Me.Controls.Add(Me.lblEigyoSaiken)
        Me.Controls.Add(Me.lblTitileEigyoSaiken)
        Me.Controls.Add(Me.lblJyuZan)
        Me.Controls.Add(Me.lblTitleJyuZan)
        Me.Controls.Add(Me.lblSeqskNm1)
        Me.Controls.Add(Me.lblSeqskCd)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblMukeZan)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblJunUrikkSaiken)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.lblKaikkSaimu)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.lblUrikkSaiken)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.lblMiotiSite)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lblMiotiUkete)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.lblKaikkZan)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblUrikkZan)
        Me.Controls.Add(Me.lblUrikkZan_Title)
        Me.Controls.Add(Me.tlpFoot)
        Me.Controls.Add(Me.Label5)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_FK20_URI"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "得意先債権情報"
        Me.tlpFoot.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tlpFoot As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblUrikkZan As System.Windows.Forms.Label
    Friend WithEvents lblUrikkZan_Title As System.Windows.Forms.Label
    Friend WithEvents lblKaikkZan As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblMiotiSite As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblMiotiUkete As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblKaikkSaimu As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lblUrikkSaiken As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblJunUrikkSaiken As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents lblMukeZan As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblSeqskNm1 As System.Windows.Forms.Label
    Friend WithEvents lblSeqskCd As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblJyuZan As System.Windows.Forms.Label
    Friend WithEvents lblTitleJyuZan As System.Windows.Forms.Label
    Friend WithEvents lblEigyoSaiken As System.Windows.Forms.Label
    Friend WithEvents lblTitileEigyoSaiken As System.Windows.Forms.Label
    Friend WithEvents lblSetumei2 As System.Windows.Forms.Label
    Friend WithEvents lblYsnLimgak As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents lblMiharaiZan As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
End Class
