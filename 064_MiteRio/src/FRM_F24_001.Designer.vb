<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FRM_F24_001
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_F24_001))
        Me.grpOutKbn = New System.Windows.Forms.GroupBox()
        Me.radOutKbn_Mi = New System.Windows.Forms.RadioButton()
        Me.radOutKbn_Sumi = New System.Windows.Forms.RadioButton()
        Me.grpSyutuKjn = New System.Windows.Forms.GroupBox()
        Me.radSyutuKjn_Den = New System.Windows.Forms.RadioButton()
        Me.radSyutuKjn_Sime = New System.Windows.Forms.RadioButton()
        Me.lblDenYmd = New System.Windows.Forms.Label()
        Me.txtDenYmd_Fr = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.lblKara = New System.Windows.Forms.Label()
        Me.txtDenYmd_To = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.grpTenki = New System.Windows.Forms.GroupBox()
        Me.lblTenkiKbn_Title = New System.Windows.Forms.Label()
        Me.lblTekiyou_Title = New System.Windows.Forms.Label()
        Me.lblFukugou_Title = New System.Windows.Forms.Label()
        Me.lblUri = New System.Windows.Forms.Label()
        Me.cboUriTenkiKbn = New System.Windows.Forms.ComboBox()
        Me.cboUriTekiyou = New System.Windows.Forms.ComboBox()
        Me.chkUriFukugou = New System.Windows.Forms.CheckBox()
        Me.lblNyk = New System.Windows.Forms.Label()
        Me.cboNykTenkiKbn = New System.Windows.Forms.ComboBox()
        Me.cboNykTekiyou = New System.Windows.Forms.ComboBox()
        Me.chkNykFukugou = New System.Windows.Forms.CheckBox()
        Me.lblSir = New System.Windows.Forms.Label()
        Me.cboSirTenkiKbn = New System.Windows.Forms.ComboBox()
        Me.cboSirTekiyou = New System.Windows.Forms.ComboBox()
        Me.chkSirFukugou = New System.Windows.Forms.CheckBox()
        Me.lblSha = New System.Windows.Forms.Label()
        Me.cboShaTenkiKbn = New System.Windows.Forms.ComboBox()
        Me.cboShaTekiyou = New System.Windows.Forms.ComboBox()
        Me.chkShaFukugou = New System.Windows.Forms.CheckBox()
        Me.lblFilePath = New System.Windows.Forms.Label()
        Me.txtFilePath = New System.Windows.Forms.TextBox()
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.grpOutKbn.SuspendLayout()
        Me.grpSyutuKjn.SuspendLayout()
        Me.grpTenki.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnF5
        '
        Me.btnF5.Text = "実行"
        '
        'btnF6 - btnF11
        '
        Me.btnF6.Enabled = False
        Me.btnF6.Text = ""
        Me.btnF6.Visible = False
        Me.btnF7.Enabled = False
        Me.btnF7.Text = ""
        Me.btnF7.Visible = False
        Me.btnF8.Enabled = False
        Me.btnF8.Text = ""
        Me.btnF8.Visible = False
        Me.btnF9.Enabled = False
        Me.btnF9.Text = ""
        Me.btnF9.Visible = False
        Me.btnF10.Enabled = False
        Me.btnF10.Text = ""
        Me.btnF10.Visible = False
        Me.btnF11.Enabled = False
        Me.btnF11.Text = ""
        Me.btnF11.Visible = False
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.Text = "大臣仕訳作成"
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.txtFilePath)
        Me.pnl1.Controls.Add(Me.lblFilePath)
        Me.pnl1.Controls.Add(Me.grpTenki)
        Me.pnl1.Controls.Add(Me.txtDenYmd_To)
        Me.pnl1.Controls.Add(Me.lblKara)
        Me.pnl1.Controls.Add(Me.txtDenYmd_Fr)
        Me.pnl1.Controls.Add(Me.lblDenYmd)
        Me.pnl1.Controls.Add(Me.grpSyutuKjn)
        Me.pnl1.Controls.Add(Me.grpOutKbn)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        '
        'grpOutKbn
        '
        Me.grpOutKbn.Controls.Add(Me.radOutKbn_Sumi)
        Me.grpOutKbn.Controls.Add(Me.radOutKbn_Mi)
        Me.grpOutKbn.Location = New System.Drawing.Point(12, 8)
        Me.grpOutKbn.Name = "grpOutKbn"
        Me.grpOutKbn.Size = New System.Drawing.Size(250, 50)
        Me.grpOutKbn.TabIndex = 0
        Me.grpOutKbn.Text = "出力区分"
        Me.grpOutKbn.TabStop = False
        '
        'radOutKbn_Mi
        '
        Me.radOutKbn_Mi.Location = New System.Drawing.Point(12, 20)
        Me.radOutKbn_Mi.Name = "radOutKbn_Mi"
        Me.radOutKbn_Mi.Size = New System.Drawing.Size(100, 20)
        Me.radOutKbn_Mi.TabIndex = 0
        Me.radOutKbn_Mi.Text = "未転記分"
        Me.radOutKbn_Mi.UseVisualStyleBackColor = True
        '
        'radOutKbn_Sumi
        '
        Me.radOutKbn_Sumi.Location = New System.Drawing.Point(130, 20)
        Me.radOutKbn_Sumi.Name = "radOutKbn_Sumi"
        Me.radOutKbn_Sumi.Size = New System.Drawing.Size(100, 20)
        Me.radOutKbn_Sumi.TabIndex = 1
        Me.radOutKbn_Sumi.Text = "転記済分"
        Me.radOutKbn_Sumi.UseVisualStyleBackColor = True
        '
        'grpSyutuKjn
        '
        Me.grpSyutuKjn.Controls.Add(Me.radSyutuKjn_Sime)
        Me.grpSyutuKjn.Controls.Add(Me.radSyutuKjn_Den)
        Me.grpSyutuKjn.Location = New System.Drawing.Point(280, 8)
        Me.grpSyutuKjn.Name = "grpSyutuKjn"
        Me.grpSyutuKjn.Size = New System.Drawing.Size(250, 50)
        Me.grpSyutuKjn.TabIndex = 1
        Me.grpSyutuKjn.Text = "出力基準"
        Me.grpSyutuKjn.TabStop = False
        '
        'radSyutuKjn_Den
        '
        Me.radSyutuKjn_Den.Location = New System.Drawing.Point(12, 20)
        Me.radSyutuKjn_Den.Name = "radSyutuKjn_Den"
        Me.radSyutuKjn_Den.Size = New System.Drawing.Size(100, 20)
        Me.radSyutuKjn_Den.TabIndex = 0
        Me.radSyutuKjn_Den.Text = "伝票日付"
        Me.radSyutuKjn_Den.UseVisualStyleBackColor = True
        '
        'radSyutuKjn_Sime
        '
        Me.radSyutuKjn_Sime.Location = New System.Drawing.Point(130, 20)
        Me.radSyutuKjn_Sime.Name = "radSyutuKjn_Sime"
        Me.radSyutuKjn_Sime.Size = New System.Drawing.Size(100, 20)
        Me.radSyutuKjn_Sime.TabIndex = 1
        Me.radSyutuKjn_Sime.Text = "締日付"
        Me.radSyutuKjn_Sime.UseVisualStyleBackColor = True
        '
        'lblDenYmd
        '
        Me.lblDenYmd.Location = New System.Drawing.Point(12, 70)
        Me.lblDenYmd.Name = "lblDenYmd"
        Me.lblDenYmd.Size = New System.Drawing.Size(90, 20)
        Me.lblDenYmd.TabIndex = 2
        Me.lblDenYmd.Text = "出力期間"
        Me.lblDenYmd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDenYmd_Fr
        '
        Me.txtDenYmd_Fr.Location = New System.Drawing.Point(108, 70)
        Me.txtDenYmd_Fr.Name = "txtDenYmd_Fr"
        Me.txtDenYmd_Fr.Size = New System.Drawing.Size(110, 20)
        Me.txtDenYmd_Fr.TabIndex = 3
        '
        'lblKara
        '
        Me.lblKara.Location = New System.Drawing.Point(222, 70)
        Me.lblKara.Name = "lblKara"
        Me.lblKara.Size = New System.Drawing.Size(24, 20)
        Me.lblKara.TabIndex = 4
        Me.lblKara.Text = "～"
        Me.lblKara.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDenYmd_To
        '
        Me.txtDenYmd_To.Location = New System.Drawing.Point(250, 70)
        Me.txtDenYmd_To.Name = "txtDenYmd_To"
        Me.txtDenYmd_To.Size = New System.Drawing.Size(110, 20)
        Me.txtDenYmd_To.TabIndex = 5
        '
        'grpTenki
        '
        Me.grpTenki.Controls.Add(Me.chkShaFukugou)
        Me.grpTenki.Controls.Add(Me.cboShaTekiyou)
        Me.grpTenki.Controls.Add(Me.cboShaTenkiKbn)
        Me.grpTenki.Controls.Add(Me.lblSha)
        Me.grpTenki.Controls.Add(Me.chkSirFukugou)
        Me.grpTenki.Controls.Add(Me.cboSirTekiyou)
        Me.grpTenki.Controls.Add(Me.cboSirTenkiKbn)
        Me.grpTenki.Controls.Add(Me.lblSir)
        Me.grpTenki.Controls.Add(Me.chkNykFukugou)
        Me.grpTenki.Controls.Add(Me.cboNykTekiyou)
        Me.grpTenki.Controls.Add(Me.cboNykTenkiKbn)
        Me.grpTenki.Controls.Add(Me.lblNyk)
        Me.grpTenki.Controls.Add(Me.chkUriFukugou)
        Me.grpTenki.Controls.Add(Me.cboUriTekiyou)
        Me.grpTenki.Controls.Add(Me.cboUriTenkiKbn)
        Me.grpTenki.Controls.Add(Me.lblUri)
        Me.grpTenki.Controls.Add(Me.lblFukugou_Title)
        Me.grpTenki.Controls.Add(Me.lblTekiyou_Title)
        Me.grpTenki.Controls.Add(Me.lblTenkiKbn_Title)
        Me.grpTenki.Location = New System.Drawing.Point(12, 100)
        Me.grpTenki.Name = "grpTenki"
        Me.grpTenki.Size = New System.Drawing.Size(520, 150)
        Me.grpTenki.TabIndex = 6
        Me.grpTenki.Text = "転記種類"
        Me.grpTenki.TabStop = False
        '
        'lblTenkiKbn_Title
        '
        Me.lblTenkiKbn_Title.Location = New System.Drawing.Point(90, 18)
        Me.lblTenkiKbn_Title.Name = "lblTenkiKbn_Title"
        Me.lblTenkiKbn_Title.Size = New System.Drawing.Size(150, 18)
        Me.lblTenkiKbn_Title.TabIndex = 0
        Me.lblTenkiKbn_Title.Text = "転記種類"
        Me.lblTenkiKbn_Title.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTekiyou_Title
        '
        Me.lblTekiyou_Title.Location = New System.Drawing.Point(250, 18)
        Me.lblTekiyou_Title.Name = "lblTekiyou_Title"
        Me.lblTekiyou_Title.Size = New System.Drawing.Size(150, 18)
        Me.lblTekiyou_Title.TabIndex = 1
        Me.lblTekiyou_Title.Text = "摘要"
        Me.lblTekiyou_Title.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblFukugou_Title
        '
        Me.lblFukugou_Title.Location = New System.Drawing.Point(410, 18)
        Me.lblFukugou_Title.Name = "lblFukugou_Title"
        Me.lblFukugou_Title.Size = New System.Drawing.Size(100, 18)
        Me.lblFukugou_Title.TabIndex = 2
        Me.lblFukugou_Title.Text = "複合仕訳"
        Me.lblFukugou_Title.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblUri
        '
        Me.lblUri.Location = New System.Drawing.Point(12, 40)
        Me.lblUri.Name = "lblUri"
        Me.lblUri.Size = New System.Drawing.Size(70, 20)
        Me.lblUri.TabIndex = 3
        Me.lblUri.Text = "売上"
        Me.lblUri.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboUriTenkiKbn
        '
        Me.cboUriTenkiKbn.Location = New System.Drawing.Point(90, 40)
        Me.cboUriTenkiKbn.Name = "cboUriTenkiKbn"
        Me.cboUriTenkiKbn.Size = New System.Drawing.Size(150, 20)
        Me.cboUriTenkiKbn.TabIndex = 4
        Me.cboUriTenkiKbn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboUriTenkiKbn.Items.AddRange(New Object() {"出力なし", "伝票転記", "日別転記", "取引先別転記", "合計転記"})
        '
        'cboUriTekiyou
        '
        Me.cboUriTekiyou.Location = New System.Drawing.Point(250, 40)
        Me.cboUriTekiyou.Name = "cboUriTekiyou"
        Me.cboUriTekiyou.Size = New System.Drawing.Size(150, 20)
        Me.cboUriTekiyou.TabIndex = 5
        Me.cboUriTekiyou.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboUriTekiyou.Items.AddRange(New Object() {"なし", "データ№", "伝票摘要"})
        '
        'chkUriFukugou
        '
        Me.chkUriFukugou.Location = New System.Drawing.Point(410, 40)
        Me.chkUriFukugou.Name = "chkUriFukugou"
        Me.chkUriFukugou.Size = New System.Drawing.Size(100, 20)
        Me.chkUriFukugou.TabIndex = 6
        Me.chkUriFukugou.Text = "複合"
        Me.chkUriFukugou.UseVisualStyleBackColor = True
        '
        'lblNyk
        '
        Me.lblNyk.Location = New System.Drawing.Point(12, 66)
        Me.lblNyk.Name = "lblNyk"
        Me.lblNyk.Size = New System.Drawing.Size(70, 20)
        Me.lblNyk.TabIndex = 7
        Me.lblNyk.Text = "入金"
        Me.lblNyk.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboNykTenkiKbn
        '
        Me.cboNykTenkiKbn.Location = New System.Drawing.Point(90, 66)
        Me.cboNykTenkiKbn.Name = "cboNykTenkiKbn"
        Me.cboNykTenkiKbn.Size = New System.Drawing.Size(150, 20)
        Me.cboNykTenkiKbn.TabIndex = 8
        Me.cboNykTenkiKbn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNykTenkiKbn.Items.AddRange(New Object() {"出力なし", "伝票転記", "日別転記", "取引先別転記", "合計転記"})
        '
        'cboNykTekiyou
        '
        Me.cboNykTekiyou.Location = New System.Drawing.Point(250, 66)
        Me.cboNykTekiyou.Name = "cboNykTekiyou"
        Me.cboNykTekiyou.Size = New System.Drawing.Size(150, 20)
        Me.cboNykTekiyou.TabIndex = 9
        Me.cboNykTekiyou.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNykTekiyou.Items.AddRange(New Object() {"なし", "データ№", "伝票摘要"})
        '
        'chkNykFukugou
        '
        Me.chkNykFukugou.Location = New System.Drawing.Point(410, 66)
        Me.chkNykFukugou.Name = "chkNykFukugou"
        Me.chkNykFukugou.Size = New System.Drawing.Size(100, 20)
        Me.chkNykFukugou.TabIndex = 10
        Me.chkNykFukugou.Text = "複合"
        Me.chkNykFukugou.UseVisualStyleBackColor = True
        '
        'lblSir
        '
        Me.lblSir.Location = New System.Drawing.Point(12, 92)
        Me.lblSir.Name = "lblSir"
        Me.lblSir.Size = New System.Drawing.Size(70, 20)
        Me.lblSir.TabIndex = 11
        Me.lblSir.Text = "仕入"
        Me.lblSir.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboSirTenkiKbn
        '
        Me.cboSirTenkiKbn.Location = New System.Drawing.Point(90, 92)
        Me.cboSirTenkiKbn.Name = "cboSirTenkiKbn"
        Me.cboSirTenkiKbn.Size = New System.Drawing.Size(150, 20)
        Me.cboSirTenkiKbn.TabIndex = 12
        Me.cboSirTenkiKbn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSirTenkiKbn.Items.AddRange(New Object() {"出力なし", "伝票転記", "日別転記", "取引先別転記", "合計転記"})
        '
        'cboSirTekiyou
        '
        Me.cboSirTekiyou.Location = New System.Drawing.Point(250, 92)
        Me.cboSirTekiyou.Name = "cboSirTekiyou"
        Me.cboSirTekiyou.Size = New System.Drawing.Size(150, 20)
        Me.cboSirTekiyou.TabIndex = 13
        Me.cboSirTekiyou.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSirTekiyou.Items.AddRange(New Object() {"なし", "データ№", "伝票摘要"})
        '
        'chkSirFukugou
        '
        Me.chkSirFukugou.Location = New System.Drawing.Point(410, 92)
        Me.chkSirFukugou.Name = "chkSirFukugou"
        Me.chkSirFukugou.Size = New System.Drawing.Size(100, 20)
        Me.chkSirFukugou.TabIndex = 14
        Me.chkSirFukugou.Text = "複合"
        Me.chkSirFukugou.UseVisualStyleBackColor = True
        '
        'lblSha
        '
        Me.lblSha.Location = New System.Drawing.Point(12, 118)
        Me.lblSha.Name = "lblSha"
        Me.lblSha.Size = New System.Drawing.Size(70, 20)
        Me.lblSha.TabIndex = 15
        Me.lblSha.Text = "支払"
        Me.lblSha.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboShaTenkiKbn
        '
        Me.cboShaTenkiKbn.Location = New System.Drawing.Point(90, 118)
        Me.cboShaTenkiKbn.Name = "cboShaTenkiKbn"
        Me.cboShaTenkiKbn.Size = New System.Drawing.Size(150, 20)
        Me.cboShaTenkiKbn.TabIndex = 16
        Me.cboShaTenkiKbn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboShaTenkiKbn.Items.AddRange(New Object() {"出力なし", "伝票転記", "日別転記", "取引先別転記", "合計転記"})
        '
        'cboShaTekiyou
        '
        Me.cboShaTekiyou.Location = New System.Drawing.Point(250, 118)
        Me.cboShaTekiyou.Name = "cboShaTekiyou"
        Me.cboShaTekiyou.Size = New System.Drawing.Size(150, 20)
        Me.cboShaTekiyou.TabIndex = 17
        Me.cboShaTekiyou.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboShaTekiyou.Items.AddRange(New Object() {"なし", "データ№", "伝票摘要"})
        '
        'chkShaFukugou
        '
        Me.chkShaFukugou.Location = New System.Drawing.Point(410, 118)
        Me.chkShaFukugou.Name = "chkShaFukugou"
        Me.chkShaFukugou.Size = New System.Drawing.Size(100, 20)
        Me.chkShaFukugou.TabIndex = 18
        Me.chkShaFukugou.Text = "複合"
        Me.chkShaFukugou.UseVisualStyleBackColor = True
        '
        'lblFilePath
        '
        Me.lblFilePath.Location = New System.Drawing.Point(12, 262)
        Me.lblFilePath.Name = "lblFilePath"
        Me.lblFilePath.Size = New System.Drawing.Size(90, 20)
        Me.lblFilePath.TabIndex = 7
        Me.lblFilePath.Text = "出力ファイル"
        Me.lblFilePath.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtFilePath
        '
        Me.txtFilePath.Location = New System.Drawing.Point(108, 262)
        Me.txtFilePath.Name = "txtFilePath"
        Me.txtFilePath.Size = New System.Drawing.Size(520, 20)
        Me.txtFilePath.TabIndex = 8
        '
        'FRM_F24_001
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(924, 563)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FRM_F24_001"
        Me.Text = "大臣仕訳作成"
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.grpOutKbn.ResumeLayout(False)
        Me.grpSyutuKjn.ResumeLayout(False)
        Me.grpTenki.ResumeLayout(False)
        Me.pnl1.ResumeLayout(False)
        Me.pnl1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents grpOutKbn As System.Windows.Forms.GroupBox
    Friend WithEvents radOutKbn_Mi As System.Windows.Forms.RadioButton
    Friend WithEvents radOutKbn_Sumi As System.Windows.Forms.RadioButton
    Friend WithEvents grpSyutuKjn As System.Windows.Forms.GroupBox
    Friend WithEvents radSyutuKjn_Den As System.Windows.Forms.RadioButton
    Friend WithEvents radSyutuKjn_Sime As System.Windows.Forms.RadioButton
    Friend WithEvents lblDenYmd As System.Windows.Forms.Label
    Friend WithEvents txtDenYmd_Fr As MiteRio.Ctl_GcColorDate
    Friend WithEvents lblKara As System.Windows.Forms.Label
    Friend WithEvents txtDenYmd_To As MiteRio.Ctl_GcColorDate
    Friend WithEvents grpTenki As System.Windows.Forms.GroupBox
    Friend WithEvents lblTenkiKbn_Title As System.Windows.Forms.Label
    Friend WithEvents lblTekiyou_Title As System.Windows.Forms.Label
    Friend WithEvents lblFukugou_Title As System.Windows.Forms.Label
    Friend WithEvents lblUri As System.Windows.Forms.Label
    Friend WithEvents cboUriTenkiKbn As System.Windows.Forms.ComboBox
    Friend WithEvents cboUriTekiyou As System.Windows.Forms.ComboBox
    Friend WithEvents chkUriFukugou As System.Windows.Forms.CheckBox
    Friend WithEvents lblNyk As System.Windows.Forms.Label
    Friend WithEvents cboNykTenkiKbn As System.Windows.Forms.ComboBox
    Friend WithEvents cboNykTekiyou As System.Windows.Forms.ComboBox
    Friend WithEvents chkNykFukugou As System.Windows.Forms.CheckBox
    Friend WithEvents lblSir As System.Windows.Forms.Label
    Friend WithEvents cboSirTenkiKbn As System.Windows.Forms.ComboBox
    Friend WithEvents cboSirTekiyou As System.Windows.Forms.ComboBox
    Friend WithEvents chkSirFukugou As System.Windows.Forms.CheckBox
    Friend WithEvents lblSha As System.Windows.Forms.Label
    Friend WithEvents cboShaTenkiKbn As System.Windows.Forms.ComboBox
    Friend WithEvents cboShaTekiyou As System.Windows.Forms.ComboBox
    Friend WithEvents chkShaFukugou As System.Windows.Forms.CheckBox
    Friend WithEvents lblFilePath As System.Windows.Forms.Label
    Friend WithEvents txtFilePath As System.Windows.Forms.TextBox
End Class
