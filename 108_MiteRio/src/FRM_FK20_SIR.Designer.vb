<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_FK20_SIR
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_FK20_SIR))
        Me.tlpFoot = New System.Windows.Forms.TableLayoutPanel
        Me.btnCancel = New System.Windows.Forms.Button
        Me.lblUrikkZan = New System.Windows.Forms.Label
        Me.lblUrikkZan_Title = New System.Windows.Forms.Label
        Me.lblKaikkZan = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblMiotiSite = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.lblMiotiUkete = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.lblKaikkSaimu = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.lblUrikkSaiken = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.lblJunKaikkSaimu = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblMharZan = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.lblSihskCd = New System.Windows.Forms.Label
        Me.lblSihskNm1 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.lblMiharaiZan = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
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
        Me.tlpFoot.Location = New System.Drawing.Point(0, 189)
        Me.tlpFoot.Name = "tlpFoot"
        Me.tlpFoot.RowCount = 1
        Me.tlpFoot.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpFoot.Size = New System.Drawing.Size(399, 34)
        Me.tlpFoot.TabIndex = 3
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.Location = New System.Drawing.Point(278, 3)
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
        'lblJunKaikkSaimu
        '
        Me.lblJunKaikkSaimu.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblJunKaikkSaimu.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblJunKaikkSaimu.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblJunKaikkSaimu.ForeColor = System.Drawing.Color.Black
        Me.lblJunKaikkSaimu.Location = New System.Drawing.Point(280, 150)
        Me.lblJunKaikkSaimu.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblJunKaikkSaimu.Name = "lblJunKaikkSaimu"
        Me.lblJunKaikkSaimu.Size = New System.Drawing.Size(110, 19)
        Me.lblJunKaikkSaimu.TabIndex = 25
        Me.lblJunKaikkSaimu.Text = "9,999,999,999"
        Me.lblJunKaikkSaimu.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label14.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label14.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Black
        Me.Label14.Location = New System.Drawing.Point(200, 150)
        Me.Label14.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(80, 19)
        Me.Label14.TabIndex = 22
        Me.Label14.Text = "純買掛債務"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(200, 172)
        Me.Label1.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(125, 12)
        Me.Label1.TabIndex = 26
        Me.Label1.Text = "(買掛債務－売掛債権)"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMharZan
        '
        Me.lblMharZan.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblMharZan.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMharZan.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMharZan.ForeColor = System.Drawing.Color.Black
        Me.lblMharZan.Location = New System.Drawing.Point(90, 117)
        Me.lblMharZan.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblMharZan.Name = "lblMharZan"
        Me.lblMharZan.Size = New System.Drawing.Size(110, 19)
        Me.lblMharZan.TabIndex = 29
        Me.lblMharZan.Text = "9,999,999,999"
        Me.lblMharZan.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblMharZan.Visible = False
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(10, 117)
        Me.Label3.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 19)
        Me.Label3.TabIndex = 28
        Me.Label3.Text = "前払残高"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label3.Visible = False
        '
        'lblSihskCd
        '
        Me.lblSihskCd.BackColor = System.Drawing.Color.Transparent
        Me.lblSihskCd.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSihskCd.ForeColor = System.Drawing.Color.Black
        Me.lblSihskCd.Location = New System.Drawing.Point(10, 10)
        Me.lblSihskCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblSihskCd.Name = "lblSihskCd"
        Me.lblSihskCd.Size = New System.Drawing.Size(110, 19)
        Me.lblSihskCd.TabIndex = 30
        Me.lblSihskCd.Text = "XXXXQXXXXQXXXX"
        Me.lblSihskCd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSihskNm1
        '
        Me.lblSihskNm1.BackColor = System.Drawing.Color.Transparent
        Me.lblSihskNm1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSihskNm1.ForeColor = System.Drawing.Color.Black
        Me.lblSihskNm1.Location = New System.Drawing.Point(25, 30)
        Me.lblSihskNm1.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblSihskNm1.Name = "lblSihskNm1"
        Me.lblSihskNm1.Size = New System.Drawing.Size(290, 19)
        Me.lblSihskNm1.TabIndex = 31
        Me.lblSihskNm1.Text = "ＸＸＸＸＱＸＸＸＸＱＸＸＸＸＱＸＸＸＸＱ"
        Me.lblSihskNm1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(10, 127)
        Me.Label5.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(380, 19)
        Me.Label5.TabIndex = 35
        Me.Label5.Text = "____________________________________________________"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        Me.lblMiharaiZan.TabIndex = 37
        Me.lblMiharaiZan.Text = "9,999,999,999"
        Me.lblMiharaiZan.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label9.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(200, 79)
        Me.Label9.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(80, 19)
        Me.Label9.TabIndex = 36
        Me.Label9.Text = "未払残高"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FRM_FK20_SIR
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(399, 223)
        Me.Controls.Add(Me.lblMiharaiZan)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.lblJunKaikkSaimu)
        Me.Controls.Add(Me.lblSihskNm1)
        Me.Controls.Add(Me.lblSihskCd)
        Me.Controls.Add(Me.lblMharZan)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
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
        Me.Name = "FRM_FK20_SIR"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "仕入先債務情報"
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
    Friend WithEvents lblJunKaikkSaimu As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblMharZan As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblSihskCd As System.Windows.Forms.Label
    Friend WithEvents lblSihskNm1 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblMiharaiZan As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
End Class
