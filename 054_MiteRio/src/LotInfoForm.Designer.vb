<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LotInfoForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LotInfoForm))
        Me.Label0 = New System.Windows.Forms.Label()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.SlipBannerName = New System.Windows.Forms.Label()
        Me.lblDenkuNm = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblSoukoRm = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblSirskRm = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblSellByYmd = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lblGTankaFl = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Quantity = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Weight = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lblTanka = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Amount = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Remarks1 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Remarks2 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label0
        '
        Me.Label0.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label0.Location = New System.Drawing.Point(12, 12)
        Me.Label0.Name = "Label0"
        Me.Label0.Size = New System.Drawing.Size(90, 19)
        Me.Label0.TabIndex = 29
        Me.Label0.Text = "伝票"
        Me.Label0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnClose
        '
        Me.btnClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnClose.ForeColor = System.Drawing.Color.White
        Me.btnClose.Location = New System.Drawing.Point(142, 283)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(117, 27)
        Me.btnClose.TabIndex = 30
        Me.btnClose.Text = "閉じる(Esc)"
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'SlipBannerName
        '
        Me.SlipBannerName.BackColor = System.Drawing.Color.White
        Me.SlipBannerName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SlipBannerName.Location = New System.Drawing.Point(103, 12)
        Me.SlipBannerName.Name = "SlipBannerName"
        Me.SlipBannerName.Size = New System.Drawing.Size(156, 19)
        Me.SlipBannerName.TabIndex = 31
        Me.SlipBannerName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDenkuNm
        '
        Me.lblDenkuNm.BackColor = System.Drawing.Color.White
        Me.lblDenkuNm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDenkuNm.Location = New System.Drawing.Point(103, 34)
        Me.lblDenkuNm.Name = "lblDenkuNm"
        Me.lblDenkuNm.Size = New System.Drawing.Size(156, 19)
        Me.lblDenkuNm.TabIndex = 33
        Me.lblDenkuNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(12, 34)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(90, 19)
        Me.Label3.TabIndex = 32
        Me.Label3.Text = "伝区"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSoukoRm
        '
        Me.lblSoukoRm.BackColor = System.Drawing.Color.White
        Me.lblSoukoRm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSoukoRm.Location = New System.Drawing.Point(103, 56)
        Me.lblSoukoRm.Name = "lblSoukoRm"
        Me.lblSoukoRm.Size = New System.Drawing.Size(156, 19)
        Me.lblSoukoRm.TabIndex = 35
        Me.lblSoukoRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(12, 56)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(90, 19)
        Me.Label5.TabIndex = 34
        Me.Label5.Text = "倉庫"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSirskRm
        '
        Me.lblSirskRm.BackColor = System.Drawing.Color.White
        Me.lblSirskRm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSirskRm.Location = New System.Drawing.Point(103, 78)
        Me.lblSirskRm.Name = "lblSirskRm"
        Me.lblSirskRm.Size = New System.Drawing.Size(156, 19)
        Me.lblSirskRm.TabIndex = 37
        Me.lblSirskRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(12, 78)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(90, 19)
        Me.Label7.TabIndex = 36
        Me.Label7.Text = "仕入先"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSellByYmd
        '
        Me.lblSellByYmd.BackColor = System.Drawing.Color.White
        Me.lblSellByYmd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSellByYmd.Location = New System.Drawing.Point(103, 100)
        Me.lblSellByYmd.Name = "lblSellByYmd"
        Me.lblSellByYmd.Size = New System.Drawing.Size(156, 19)
        Me.lblSellByYmd.TabIndex = 39
        Me.lblSellByYmd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label9.Location = New System.Drawing.Point(12, 100)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(90, 19)
        Me.Label9.TabIndex = 38
        Me.Label9.Text = "賞味期限"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblGTankaFl
        '
        Me.lblGTankaFl.BackColor = System.Drawing.Color.White
        Me.lblGTankaFl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblGTankaFl.Location = New System.Drawing.Point(103, 122)
        Me.lblGTankaFl.Name = "lblGTankaFl"
        Me.lblGTankaFl.Size = New System.Drawing.Size(156, 19)
        Me.lblGTankaFl.TabIndex = 41
        Me.lblGTankaFl.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label11.Location = New System.Drawing.Point(12, 122)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(90, 19)
        Me.Label11.TabIndex = 40
        Me.Label11.Text = "原単価区分"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Quantity
        '
        Me.Quantity.BackColor = System.Drawing.Color.White
        Me.Quantity.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Quantity.Location = New System.Drawing.Point(103, 144)
        Me.Quantity.Name = "Quantity"
        Me.Quantity.Size = New System.Drawing.Size(156, 19)
        Me.Quantity.TabIndex = 43
        Me.Quantity.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label13.Location = New System.Drawing.Point(12, 144)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(90, 19)
        Me.Label13.TabIndex = 42
        Me.Label13.Text = "数量"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Weight
        '
        Me.Weight.BackColor = System.Drawing.Color.White
        Me.Weight.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Weight.Location = New System.Drawing.Point(103, 166)
        Me.Weight.Name = "Weight"
        Me.Weight.Size = New System.Drawing.Size(156, 19)
        Me.Weight.TabIndex = 45
        Me.Weight.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label15.Location = New System.Drawing.Point(12, 166)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(90, 19)
        Me.Label15.TabIndex = 44
        Me.Label15.Text = "重量"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTanka
        '
        Me.lblTanka.BackColor = System.Drawing.Color.White
        Me.lblTanka.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTanka.Location = New System.Drawing.Point(103, 188)
        Me.lblTanka.Name = "lblTanka"
        Me.lblTanka.Size = New System.Drawing.Size(156, 19)
        Me.lblTanka.TabIndex = 47
        Me.lblTanka.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label17.Location = New System.Drawing.Point(12, 188)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(90, 19)
        Me.Label17.TabIndex = 46
        Me.Label17.Text = "単価"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Amount
        '
        Me.Amount.BackColor = System.Drawing.Color.White
        Me.Amount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Amount.Location = New System.Drawing.Point(103, 210)
        Me.Amount.Name = "Amount"
        Me.Amount.Size = New System.Drawing.Size(156, 19)
        Me.Amount.TabIndex = 49
        Me.Amount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label19.Location = New System.Drawing.Point(12, 210)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(90, 19)
        Me.Label19.TabIndex = 48
        Me.Label19.Text = "金額"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Remarks1
        '
        Me.Remarks1.BackColor = System.Drawing.Color.White
        Me.Remarks1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Remarks1.Location = New System.Drawing.Point(103, 232)
        Me.Remarks1.Name = "Remarks1"
        Me.Remarks1.Size = New System.Drawing.Size(156, 19)
        Me.Remarks1.TabIndex = 51
        Me.Remarks1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label21.Location = New System.Drawing.Point(12, 232)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(90, 19)
        Me.Label21.TabIndex = 50
        Me.Label21.Text = "備考"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Remarks2
        '
        Me.Remarks2.BackColor = System.Drawing.Color.White
        Me.Remarks2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Remarks2.Location = New System.Drawing.Point(103, 250)
        Me.Remarks2.Name = "Remarks2"
        Me.Remarks2.Size = New System.Drawing.Size(156, 19)
        Me.Remarks2.TabIndex = 52
        Me.Remarks2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LotInfoForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(10.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(271, 318)
        Me.Controls.Add(Me.Remarks2)
        Me.Controls.Add(Me.Remarks1)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.Amount)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.lblTanka)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Weight)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Quantity)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.lblGTankaFl)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.lblSellByYmd)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.lblSirskRm)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.lblSoukoRm)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lblDenkuNm)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.SlipBannerName)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.Label0)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LotInfoForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "LOT情報表示"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label0 As System.Windows.Forms.Label
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents SlipBannerName As System.Windows.Forms.Label
    Friend WithEvents lblDenkuNm As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblSoukoRm As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblSirskRm As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblSellByYmd As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lblGTankaFl As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Quantity As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Weight As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents lblTanka As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Amount As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Remarks1 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Remarks2 As System.Windows.Forms.Label
End Class
