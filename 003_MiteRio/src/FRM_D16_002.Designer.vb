<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FRM_D16_002
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    Friend WithEvents pnlHeader As System.Windows.Forms.Panel
    Friend WithEvents lblDenNo_Title As System.Windows.Forms.Label
    Friend WithEvents lblDenNo As System.Windows.Forms.Label
    Friend WithEvents lblToksk_Title As System.Windows.Forms.Label
    Friend WithEvents lblTokskCd As System.Windows.Forms.Label
    Friend WithEvents lblTokskNm As System.Windows.Forms.Label
    Friend WithEvents lblUriKin_Title As System.Windows.Forms.Label
    Friend WithEvents lblUriKin As System.Windows.Forms.Label
    Friend WithEvents btnAllKesikomi As System.Windows.Forms.Button
    Friend WithEvents btnKonAllClear As System.Windows.Forms.Button
    Friend WithEvents pnlFooter As System.Windows.Forms.Panel
    Friend WithEvents lblKonKesiKin_Title As System.Windows.Forms.Label
    Friend WithEvents lblKonKesiKin As System.Windows.Forms.Label
    Friend WithEvents lblKesiRui_Title As System.Windows.Forms.Label
    Friend WithEvents lblKesiRui As System.Windows.Forms.Label
    Friend WithEvents lblMikesiKin_Title As System.Windows.Forms.Label
    Friend WithEvents lblMikesiKin As System.Windows.Forms.Label
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents spd1 As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spd1_Main As FarPoint.Win.Spread.SheetView

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.pnlHeader = New System.Windows.Forms.Panel()
        Me.lblDenNo_Title = New System.Windows.Forms.Label()
        Me.lblDenNo = New System.Windows.Forms.Label()
        Me.lblToksk_Title = New System.Windows.Forms.Label()
        Me.lblTokskCd = New System.Windows.Forms.Label()
        Me.lblTokskNm = New System.Windows.Forms.Label()
        Me.lblUriKin_Title = New System.Windows.Forms.Label()
        Me.lblUriKin = New System.Windows.Forms.Label()
        Me.btnAllKesikomi = New System.Windows.Forms.Button()
        Me.btnKonAllClear = New System.Windows.Forms.Button()
        Me.pnlFooter = New System.Windows.Forms.Panel()
        Me.lblKonKesiKin_Title = New System.Windows.Forms.Label()
        Me.lblKonKesiKin = New System.Windows.Forms.Label()
        Me.lblKesiRui_Title = New System.Windows.Forms.Label()
        Me.lblKesiRui = New System.Windows.Forms.Label()
        Me.lblMikesiKin_Title = New System.Windows.Forms.Label()
        Me.lblMikesiKin = New System.Windows.Forms.Label()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.spd1 = New FarPoint.Win.Spread.FpSpread()
        Me.spd1_Main = New FarPoint.Win.Spread.SheetView()
        Me.SuspendLayout()
        '
        'lblDenNo_Title
        '
        Me.lblDenNo_Title.AutoSize = True
        Me.lblDenNo_Title.Location = New System.Drawing.Point(8, 12)
        Me.lblDenNo_Title.Name = "lblDenNo_Title"
        Me.lblDenNo_Title.Text = "伝票No"
        Me.pnlHeader.Controls.Add(Me.lblDenNo_Title)
        '
        'lblDenNo
        '
        Me.lblDenNo.Size = New System.Drawing.Size(80, 22)
        Me.lblDenNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDenNo.Location = New System.Drawing.Point(60, 8)
        Me.lblDenNo.Name = "lblDenNo"
        Me.pnlHeader.Controls.Add(Me.lblDenNo)
        '
        'lblToksk_Title
        '
        Me.lblToksk_Title.AutoSize = True
        Me.lblToksk_Title.Location = New System.Drawing.Point(150, 12)
        Me.lblToksk_Title.Name = "lblToksk_Title"
        Me.lblToksk_Title.Text = "得意先"
        Me.pnlHeader.Controls.Add(Me.lblToksk_Title)
        '
        'lblTokskCd
        '
        Me.lblTokskCd.Size = New System.Drawing.Size(90, 22)
        Me.lblTokskCd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTokskCd.Location = New System.Drawing.Point(200, 8)
        Me.lblTokskCd.Name = "lblTokskCd"
        Me.pnlHeader.Controls.Add(Me.lblTokskCd)
        '
        'lblTokskNm
        '
        Me.lblTokskNm.Size = New System.Drawing.Size(300, 22)
        Me.lblTokskNm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTokskNm.Location = New System.Drawing.Point(294, 8)
        Me.lblTokskNm.Name = "lblTokskNm"
        Me.pnlHeader.Controls.Add(Me.lblTokskNm)
        '
        'lblUriKin_Title
        '
        Me.lblUriKin_Title.AutoSize = True
        Me.lblUriKin_Title.Location = New System.Drawing.Point(604, 12)
        Me.lblUriKin_Title.Name = "lblUriKin_Title"
        Me.lblUriKin_Title.Text = "伝票金額"
        Me.pnlHeader.Controls.Add(Me.lblUriKin_Title)
        '
        'lblUriKin
        '
        Me.lblUriKin.Size = New System.Drawing.Size(110, 22)
        Me.lblUriKin.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblUriKin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblUriKin.Location = New System.Drawing.Point(670, 8)
        Me.lblUriKin.Name = "lblUriKin"
        Me.pnlHeader.Controls.Add(Me.lblUriKin)
        '
        'btnAllKesikomi
        '
        Me.btnAllKesikomi.Size = New System.Drawing.Size(100, 26)
        Me.btnAllKesikomi.TabIndex = 0
        Me.btnAllKesikomi.UseVisualStyleBackColor = True
        Me.btnAllKesikomi.Location = New System.Drawing.Point(8, 38)
        Me.btnAllKesikomi.Name = "btnAllKesikomi"
        Me.btnAllKesikomi.Text = "全額消込"
        Me.pnlHeader.Controls.Add(Me.btnAllKesikomi)
        '
        'btnKonAllClear
        '
        Me.btnKonAllClear.Size = New System.Drawing.Size(100, 26)
        Me.btnKonAllClear.TabIndex = 1
        Me.btnKonAllClear.UseVisualStyleBackColor = True
        Me.btnKonAllClear.Location = New System.Drawing.Point(114, 38)
        Me.btnKonAllClear.Name = "btnKonAllClear"
        Me.btnKonAllClear.Text = "全クリア"
        Me.pnlHeader.Controls.Add(Me.btnKonAllClear)
        '
        'lblKonKesiKin_Title
        '
        Me.lblKonKesiKin_Title.AutoSize = True
        Me.lblKonKesiKin_Title.Location = New System.Drawing.Point(8, 12)
        Me.lblKonKesiKin_Title.Name = "lblKonKesiKin_Title"
        Me.lblKonKesiKin_Title.Text = "今回消込額"
        Me.pnlFooter.Controls.Add(Me.lblKonKesiKin_Title)
        '
        'lblKonKesiKin
        '
        Me.lblKonKesiKin.Size = New System.Drawing.Size(110, 22)
        Me.lblKonKesiKin.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblKonKesiKin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblKonKesiKin.Location = New System.Drawing.Point(90, 8)
        Me.lblKonKesiKin.Name = "lblKonKesiKin"
        Me.pnlFooter.Controls.Add(Me.lblKonKesiKin)
        '
        'lblKesiRui_Title
        '
        Me.lblKesiRui_Title.AutoSize = True
        Me.lblKesiRui_Title.Location = New System.Drawing.Point(210, 12)
        Me.lblKesiRui_Title.Name = "lblKesiRui_Title"
        Me.lblKesiRui_Title.Text = "消込累計"
        Me.pnlFooter.Controls.Add(Me.lblKesiRui_Title)
        '
        'lblKesiRui
        '
        Me.lblKesiRui.Size = New System.Drawing.Size(110, 22)
        Me.lblKesiRui.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblKesiRui.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblKesiRui.Location = New System.Drawing.Point(276, 8)
        Me.lblKesiRui.Name = "lblKesiRui"
        Me.pnlFooter.Controls.Add(Me.lblKesiRui)
        '
        'lblMikesiKin_Title
        '
        Me.lblMikesiKin_Title.AutoSize = True
        Me.lblMikesiKin_Title.Location = New System.Drawing.Point(396, 12)
        Me.lblMikesiKin_Title.Name = "lblMikesiKin_Title"
        Me.lblMikesiKin_Title.Text = "未消込額"
        Me.pnlFooter.Controls.Add(Me.lblMikesiKin_Title)
        '
        'lblMikesiKin
        '
        Me.lblMikesiKin.Size = New System.Drawing.Size(110, 22)
        Me.lblMikesiKin.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblMikesiKin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblMikesiKin.Location = New System.Drawing.Point(460, 8)
        Me.lblMikesiKin.Name = "lblMikesiKin"
        Me.pnlFooter.Controls.Add(Me.lblMikesiKin)
        '
        'btnOk
        '
        Me.btnOk.Size = New System.Drawing.Size(90, 28)
        Me.btnOk.TabIndex = 2
        Me.btnOk.UseVisualStyleBackColor = True
        Me.btnOk.Location = New System.Drawing.Point(600, 6)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Text = "OK"
        Me.pnlFooter.Controls.Add(Me.btnOk)
        '
        'btnCancel
        '
        Me.btnCancel.Size = New System.Drawing.Size(90, 28)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.UseVisualStyleBackColor = True
        Me.btnCancel.Location = New System.Drawing.Point(696, 6)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Text = "キャンセル"
        Me.pnlFooter.Controls.Add(Me.btnCancel)
        '
        'pnlHeader
        '
        Me.pnlHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHeader.Name = "pnlHeader"
        Me.pnlHeader.Size = New System.Drawing.Size(900, 72)
        '
        'pnlFooter
        '
        Me.pnlFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlFooter.Name = "pnlFooter"
        Me.pnlFooter.Size = New System.Drawing.Size(900, 42)
        '
        'spd1
        '
        Me.spd1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spd1.Name = "spd1"
        Me.spd1.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spd1_Main})
        Me.spd1.TabIndex = 4
        Me.spd1_Main.SheetName = "Sheet1"
        '
        'FRM_D16_002
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(900, 420)
        Me.Controls.Add(Me.spd1)
        Me.Controls.Add(Me.pnlFooter)
        Me.Controls.Add(Me.pnlHeader)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_D16_002"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "個別入金消込（明細）"
        Me.ResumeLayout(False)

    End Sub

End Class
