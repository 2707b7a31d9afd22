<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FRM_LU21_002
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblTanTitle As System.Windows.Forms.Label
    Friend WithEvents txtTanCd As Ctl_GcCdBox
    Friend WithEvents lblTanRm As System.Windows.Forms.Label
    Friend WithEvents lblTokskBnrTitle As System.Windows.Forms.Label
    Friend WithEvents txtTokskBnrCd As Ctl_GcCdBox
    Friend WithEvents lblTokskBnrNm As System.Windows.Forms.Label
    Friend WithEvents lblTokskKbnNm1 As System.Windows.Forms.Label
    Friend WithEvents lblTokskKbnNm2 As System.Windows.Forms.Label
    Friend WithEvents lblTokskKbnNm3 As System.Windows.Forms.Label
    Friend WithEvents lblTokskKbnNm4 As System.Windows.Forms.Label
    Friend WithEvents lblTokskKbnNm5 As System.Windows.Forms.Label
    Friend WithEvents txtTokskKbn1 As Ctl_GcColorText
    Friend WithEvents txtTokskKbn2 As Ctl_GcColorText
    Friend WithEvents txtTokskKbn3 As Ctl_GcColorText
    Friend WithEvents txtTokskKbn4 As Ctl_GcColorText
    Friend WithEvents txtTokskKbn5 As Ctl_GcColorText
    Friend WithEvents chkJogai_Yotei0 As Ctl_ColorCheck
    Friend WithEvents chkJogai_Kaisyu0 As Ctl_ColorCheck
    Friend WithEvents chkJogai_All0 As Ctl_ColorCheck
    Friend WithEvents chkJogai_100per As Ctl_ColorCheck
    Friend WithEvents pnlJisya As System.Windows.Forms.Panel
    Friend WithEvents radJisyaKomi As Ctl_ColorRadio
    Friend WithEvents radJisyaNasi As Ctl_ColorRadio
    Friend WithEvents radJisyaNomi As Ctl_ColorRadio
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.lblTanTitle = New System.Windows.Forms.Label()
        Me.txtTanCd = New Ctl_GcCdBox(Me.components)
        Me.lblTanRm = New System.Windows.Forms.Label()
        Me.lblTokskBnrTitle = New System.Windows.Forms.Label()
        Me.txtTokskBnrCd = New Ctl_GcCdBox(Me.components)
        Me.lblTokskBnrNm = New System.Windows.Forms.Label()
        Me.lblTokskKbnNm1 = New System.Windows.Forms.Label()
        Me.lblTokskKbnNm2 = New System.Windows.Forms.Label()
        Me.lblTokskKbnNm3 = New System.Windows.Forms.Label()
        Me.lblTokskKbnNm4 = New System.Windows.Forms.Label()
        Me.lblTokskKbnNm5 = New System.Windows.Forms.Label()
        Me.txtTokskKbn1 = New Ctl_GcColorText(Me.components)
        Me.txtTokskKbn2 = New Ctl_GcColorText(Me.components)
        Me.txtTokskKbn3 = New Ctl_GcColorText(Me.components)
        Me.txtTokskKbn4 = New Ctl_GcColorText(Me.components)
        Me.txtTokskKbn5 = New Ctl_GcColorText(Me.components)
        Me.chkJogai_Yotei0 = New Ctl_ColorCheck()
        Me.chkJogai_Kaisyu0 = New Ctl_ColorCheck()
        Me.chkJogai_All0 = New Ctl_ColorCheck()
        Me.chkJogai_100per = New Ctl_ColorCheck()
        Me.pnlJisya = New System.Windows.Forms.Panel()
        Me.radJisyaKomi = New Ctl_ColorRadio()
        Me.radJisyaNasi = New Ctl_ColorRadio()
        Me.radJisyaNomi = New Ctl_ColorRadio()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.pnlJisya.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblTanTitle
        '
        Me.lblTanTitle.AutoSize = True
        Me.lblTanTitle.Location = New System.Drawing.Point(12, 15)
        Me.lblTanTitle.Name = "lblTanTitle"
        Me.lblTanTitle.Text = "担当者"
        '
        'txtTanCd
        '
        Me.txtTanCd.Location = New System.Drawing.Point(130, 12)
        Me.txtTanCd.MaxLength = 4
        Me.txtTanCd.Name = "txtTanCd"
        Me.txtTanCd.orgLabelRm = Me.lblTanRm
        Me.txtTanCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto
        Me.txtTanCd.Size = New System.Drawing.Size(60, 19)
        Me.txtTanCd.TabIndex = 0
        '
        'lblTanRm
        '
        Me.lblTanRm.AutoSize = True
        Me.lblTanRm.Location = New System.Drawing.Point(196, 15)
        Me.lblTanRm.Name = "lblTanRm"
        '
        'lblTokskBnrTitle
        '
        Me.lblTokskBnrTitle.AutoSize = True
        Me.lblTokskBnrTitle.Location = New System.Drawing.Point(12, 40)
        Me.lblTokskBnrTitle.Name = "lblTokskBnrTitle"
        Me.lblTokskBnrTitle.Text = "得意先分類１"
        '
        'txtTokskBnrCd
        '
        Me.txtTokskBnrCd.Location = New System.Drawing.Point(130, 37)
        Me.txtTokskBnrCd.MaxLength = 4
        Me.txtTokskBnrCd.Name = "txtTokskBnrCd"
        Me.txtTokskBnrCd.orgLabelRm = Me.lblTokskBnrNm
        Me.txtTokskBnrCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.TokskBnr1
        Me.txtTokskBnrCd.Size = New System.Drawing.Size(60, 19)
        Me.txtTokskBnrCd.TabIndex = 1
        '
        'lblTokskBnrNm
        '
        Me.lblTokskBnrNm.AutoSize = True
        Me.lblTokskBnrNm.Location = New System.Drawing.Point(196, 40)
        Me.lblTokskBnrNm.Name = "lblTokskBnrNm"
        '
        'lblTokskKbnNm1..5 / txtTokskKbn1..5
        '
        Me.lblTokskKbnNm1.Location = New System.Drawing.Point(12, 65)
        Me.lblTokskKbnNm1.Name = "lblTokskKbnNm1"
        Me.lblTokskKbnNm1.Size = New System.Drawing.Size(110, 19)
        Me.txtTokskKbn1.Location = New System.Drawing.Point(130, 62)
        Me.txtTokskKbn1.MaxLength = 1
        Me.txtTokskKbn1.Name = "txtTokskKbn1"
        Me.txtTokskKbn1.Size = New System.Drawing.Size(30, 19)
        Me.txtTokskKbn1.TabIndex = 2
        Me.lblTokskKbnNm2.Location = New System.Drawing.Point(12, 87)
        Me.lblTokskKbnNm2.Name = "lblTokskKbnNm2"
        Me.lblTokskKbnNm2.Size = New System.Drawing.Size(110, 19)
        Me.txtTokskKbn2.Location = New System.Drawing.Point(130, 84)
        Me.txtTokskKbn2.MaxLength = 1
        Me.txtTokskKbn2.Name = "txtTokskKbn2"
        Me.txtTokskKbn2.Size = New System.Drawing.Size(30, 19)
        Me.txtTokskKbn2.TabIndex = 3
        Me.lblTokskKbnNm3.Location = New System.Drawing.Point(12, 109)
        Me.lblTokskKbnNm3.Name = "lblTokskKbnNm3"
        Me.lblTokskKbnNm3.Size = New System.Drawing.Size(110, 19)
        Me.txtTokskKbn3.Location = New System.Drawing.Point(130, 106)
        Me.txtTokskKbn3.MaxLength = 1
        Me.txtTokskKbn3.Name = "txtTokskKbn3"
        Me.txtTokskKbn3.Size = New System.Drawing.Size(30, 19)
        Me.txtTokskKbn3.TabIndex = 4
        Me.lblTokskKbnNm4.Location = New System.Drawing.Point(12, 131)
        Me.lblTokskKbnNm4.Name = "lblTokskKbnNm4"
        Me.lblTokskKbnNm4.Size = New System.Drawing.Size(110, 19)
        Me.txtTokskKbn4.Location = New System.Drawing.Point(130, 128)
        Me.txtTokskKbn4.MaxLength = 1
        Me.txtTokskKbn4.Name = "txtTokskKbn4"
        Me.txtTokskKbn4.Size = New System.Drawing.Size(30, 19)
        Me.txtTokskKbn4.TabIndex = 5
        Me.lblTokskKbnNm5.Location = New System.Drawing.Point(12, 153)
        Me.lblTokskKbnNm5.Name = "lblTokskKbnNm5"
        Me.lblTokskKbnNm5.Size = New System.Drawing.Size(110, 19)
        Me.txtTokskKbn5.Location = New System.Drawing.Point(130, 150)
        Me.txtTokskKbn5.MaxLength = 1
        Me.txtTokskKbn5.Name = "txtTokskKbn5"
        Me.txtTokskKbn5.Size = New System.Drawing.Size(30, 19)
        Me.txtTokskKbn5.TabIndex = 6
        '
        'chkJogai_*
        '
        Me.chkJogai_Yotei0.AutoSize = True
        Me.chkJogai_Yotei0.Location = New System.Drawing.Point(12, 182)
        Me.chkJogai_Yotei0.Name = "chkJogai_Yotei0"
        Me.chkJogai_Yotei0.TabIndex = 7
        Me.chkJogai_Yotei0.Text = "要回収額が０の請求先を除外する"
        Me.chkJogai_Kaisyu0.AutoSize = True
        Me.chkJogai_Kaisyu0.Location = New System.Drawing.Point(12, 204)
        Me.chkJogai_Kaisyu0.Name = "chkJogai_Kaisyu0"
        Me.chkJogai_Kaisyu0.TabIndex = 8
        Me.chkJogai_Kaisyu0.Text = "回収額が０の請求先を除外する"
        Me.chkJogai_All0.AutoSize = True
        Me.chkJogai_All0.Location = New System.Drawing.Point(12, 226)
        Me.chkJogai_All0.Name = "chkJogai_All0"
        Me.chkJogai_All0.TabIndex = 9
        Me.chkJogai_All0.Text = "全て０の請求先を除外する"
        Me.chkJogai_100per.AutoSize = True
        Me.chkJogai_100per.Location = New System.Drawing.Point(12, 248)
        Me.chkJogai_100per.Name = "chkJogai_100per"
        Me.chkJogai_100per.TabIndex = 10
        Me.chkJogai_100per.Text = "回収率が100%のものを除外する"
        '
        'pnlJisya
        '
        Me.pnlJisya.Controls.Add(Me.radJisyaKomi)
        Me.pnlJisya.Controls.Add(Me.radJisyaNasi)
        Me.pnlJisya.Controls.Add(Me.radJisyaNomi)
        Me.pnlJisya.Location = New System.Drawing.Point(12, 274)
        Me.pnlJisya.Name = "pnlJisya"
        Me.pnlJisya.Size = New System.Drawing.Size(420, 26)
        Me.pnlJisya.TabIndex = 11
        Me.radJisyaKomi.AutoSize = True
        Me.radJisyaKomi.Location = New System.Drawing.Point(0, 3)
        Me.radJisyaKomi.Name = "radJisyaKomi"
        Me.radJisyaKomi.Text = "自社商事分を含む"
        Me.radJisyaNasi.AutoSize = True
        Me.radJisyaNasi.Location = New System.Drawing.Point(140, 3)
        Me.radJisyaNasi.Name = "radJisyaNasi"
        Me.radJisyaNasi.Text = "自社商事分を除く"
        Me.radJisyaNomi.AutoSize = True
        Me.radJisyaNomi.Location = New System.Drawing.Point(280, 3)
        Me.radJisyaNomi.Name = "radJisyaNomi"
        Me.radJisyaNomi.Text = "自社商事分のみ"
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(232, 312)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(100, 27)
        Me.btnOk.TabIndex = 12
        Me.btnOk.Text = "OK(F5)"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(338, 312)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(100, 27)
        Me.btnCancel.TabIndex = 13
        Me.btnCancel.Text = "ｷｬﾝｾﾙ"
        '
        'FRM_LU21_002
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(450, 350)
        Me.Controls.Add(Me.lblTanTitle)
        Me.Controls.Add(Me.txtTanCd)
        Me.Controls.Add(Me.lblTanRm)
        Me.Controls.Add(Me.lblTokskBnrTitle)
        Me.Controls.Add(Me.txtTokskBnrCd)
        Me.Controls.Add(Me.lblTokskBnrNm)
        Me.Controls.Add(Me.lblTokskKbnNm1)
        Me.Controls.Add(Me.txtTokskKbn1)
        Me.Controls.Add(Me.lblTokskKbnNm2)
        Me.Controls.Add(Me.txtTokskKbn2)
        Me.Controls.Add(Me.lblTokskKbnNm3)
        Me.Controls.Add(Me.txtTokskKbn3)
        Me.Controls.Add(Me.lblTokskKbnNm4)
        Me.Controls.Add(Me.txtTokskKbn4)
        Me.Controls.Add(Me.lblTokskKbnNm5)
        Me.Controls.Add(Me.txtTokskKbn5)
        Me.Controls.Add(Me.chkJogai_Yotei0)
        Me.Controls.Add(Me.chkJogai_Kaisyu0)
        Me.Controls.Add(Me.chkJogai_All0)
        Me.Controls.Add(Me.chkJogai_100per)
        Me.Controls.Add(Me.pnlJisya)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_LU21_002"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "回収状況一覧表 - 詳細設定"
        Me.pnlJisya.ResumeLayout(False)
        Me.pnlJisya.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
