<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_F21_001
    Inherits FRM_COM01_001

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.lblOutKbn_Title = New System.Windows.Forms.Label()
        Me.pnlOutKbn = New System.Windows.Forms.Panel()
        Me.radOutKbn_Mi = New MiteRio.Ctl_ColorRadio()
        Me.radOutKbn_Sumi = New MiteRio.Ctl_ColorRadio()
        Me.lblSyutuKjn_Title = New System.Windows.Forms.Label()
        Me.pnlSyutuKjn = New System.Windows.Forms.Panel()
        Me.radSyutuKjn_Den = New MiteRio.Ctl_ColorRadio()
        Me.radSyutuKjn_Sime = New MiteRio.Ctl_ColorRadio()
        Me.lblKikan_Title = New System.Windows.Forms.Label()
        Me.txtDenYmd_Fr = New MiteRio.Ctl_GcColorDate()
        Me.lblKikan_Kara = New System.Windows.Forms.Label()
        Me.txtDenYmd_To = New MiteRio.Ctl_GcColorDate()
        Me.lblUriTenkiKbn_Title = New System.Windows.Forms.Label()
        Me.pnlUriTenkiKbn = New System.Windows.Forms.Panel()
        Me.radUriTenkiKbn_Denpyo = New MiteRio.Ctl_ColorRadio()
        Me.radUriTenkiKbn_DayGrp = New MiteRio.Ctl_ColorRadio()
        Me.radUriTenkiKbn_ToriskGrp = New MiteRio.Ctl_ColorRadio()
        Me.radUriTenkiKbn_Gokei = New MiteRio.Ctl_ColorRadio()
        Me.radUriTenkiKbn_None = New MiteRio.Ctl_ColorRadio()
        Me.chkUriFukugou = New MiteRio.Ctl_ColorCheck()
        Me.btnUriTekiyou = New System.Windows.Forms.Button()
        Me.lblNykTenkiKbn_Title = New System.Windows.Forms.Label()
        Me.pnlNykTenkiKbn = New System.Windows.Forms.Panel()
        Me.radNykTenkiKbn_Denpyo = New MiteRio.Ctl_ColorRadio()
        Me.radNykTenkiKbn_DayGrp = New MiteRio.Ctl_ColorRadio()
        Me.radNykTenkiKbn_ToriskGrp = New MiteRio.Ctl_ColorRadio()
        Me.radNykTenkiKbn_Gokei = New MiteRio.Ctl_ColorRadio()
        Me.radNykTenkiKbn_None = New MiteRio.Ctl_ColorRadio()
        Me.chkNykFukugou = New MiteRio.Ctl_ColorCheck()
        Me.btnNykTekiyou = New System.Windows.Forms.Button()
        Me.lblSirTenkiKbn_Title = New System.Windows.Forms.Label()
        Me.pnlSirTenkiKbn = New System.Windows.Forms.Panel()
        Me.radSirTenkiKbn_Denpyo = New MiteRio.Ctl_ColorRadio()
        Me.radSirTenkiKbn_DayGrp = New MiteRio.Ctl_ColorRadio()
        Me.radSirTenkiKbn_ToriskGrp = New MiteRio.Ctl_ColorRadio()
        Me.radSirTenkiKbn_Gokei = New MiteRio.Ctl_ColorRadio()
        Me.radSirTenkiKbn_None = New MiteRio.Ctl_ColorRadio()
        Me.chkSirFukugou = New MiteRio.Ctl_ColorCheck()
        Me.btnSirTekiyou = New System.Windows.Forms.Button()
        Me.lblShaTenkiKbn_Title = New System.Windows.Forms.Label()
        Me.pnlShaTenkiKbn = New System.Windows.Forms.Panel()
        Me.radShaTenkiKbn_Denpyo = New MiteRio.Ctl_ColorRadio()
        Me.radShaTenkiKbn_DayGrp = New MiteRio.Ctl_ColorRadio()
        Me.radShaTenkiKbn_ToriskGrp = New MiteRio.Ctl_ColorRadio()
        Me.radShaTenkiKbn_Gokei = New MiteRio.Ctl_ColorRadio()
        Me.radShaTenkiKbn_None = New MiteRio.Ctl_ColorRadio()
        Me.chkShaFukugou = New MiteRio.Ctl_ColorCheck()
        Me.btnShaTekiyou = New System.Windows.Forms.Button()
        Me.lblFullPath_Title = New System.Windows.Forms.Label()
        Me.txtFullPath = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'lblOutKbn_Title
        '
        Me.lblOutKbn_Title.Location = New System.Drawing.Point(12, 14)
        Me.lblOutKbn_Title.Name = "lblOutKbn_Title"
        Me.lblOutKbn_Title.Size = New System.Drawing.Size(90, 20)
        Me.lblOutKbn_Title.Text = "出力区分"
        '
        'pnlOutKbn
        '
        Me.pnlOutKbn.Location = New System.Drawing.Point(110, 8)
        Me.pnlOutKbn.Name = "pnlOutKbn"
        Me.pnlOutKbn.Size = New System.Drawing.Size(400, 26)
        '
        'radOutKbn_Mi
        '
        Me.radOutKbn_Mi.Location = New System.Drawing.Point(4, 4)
        Me.radOutKbn_Mi.Name = "radOutKbn_Mi"
        Me.radOutKbn_Mi.Size = New System.Drawing.Size(110, 20)
        Me.radOutKbn_Mi.Text = "未転記分"
        '
        'radOutKbn_Sumi
        '
        Me.radOutKbn_Sumi.Location = New System.Drawing.Point(130, 4)
        Me.radOutKbn_Sumi.Name = "radOutKbn_Sumi"
        Me.radOutKbn_Sumi.Size = New System.Drawing.Size(110, 20)
        Me.radOutKbn_Sumi.Text = "転記済分"
        '
        'lblSyutuKjn_Title
        '
        Me.lblSyutuKjn_Title.Location = New System.Drawing.Point(12, 44)
        Me.lblSyutuKjn_Title.Name = "lblSyutuKjn_Title"
        Me.lblSyutuKjn_Title.Size = New System.Drawing.Size(90, 20)
        Me.lblSyutuKjn_Title.Text = "抽出基準"
        '
        'pnlSyutuKjn
        '
        Me.pnlSyutuKjn.Location = New System.Drawing.Point(110, 38)
        Me.pnlSyutuKjn.Name = "pnlSyutuKjn"
        Me.pnlSyutuKjn.Size = New System.Drawing.Size(400, 26)
        '
        'radSyutuKjn_Den
        '
        Me.radSyutuKjn_Den.Location = New System.Drawing.Point(4, 4)
        Me.radSyutuKjn_Den.Name = "radSyutuKjn_Den"
        Me.radSyutuKjn_Den.Size = New System.Drawing.Size(110, 20)
        Me.radSyutuKjn_Den.Text = "伝票日付"
        '
        'radSyutuKjn_Sime
        '
        Me.radSyutuKjn_Sime.Location = New System.Drawing.Point(130, 4)
        Me.radSyutuKjn_Sime.Name = "radSyutuKjn_Sime"
        Me.radSyutuKjn_Sime.Size = New System.Drawing.Size(110, 20)
        Me.radSyutuKjn_Sime.Text = "締日"
        '
        'lblKikan_Title
        '
        Me.lblKikan_Title.Location = New System.Drawing.Point(12, 74)
        Me.lblKikan_Title.Name = "lblKikan_Title"
        Me.lblKikan_Title.Size = New System.Drawing.Size(90, 20)
        Me.lblKikan_Title.Text = "出力期間"
        '
        'txtDenYmd_Fr
        '
        Me.txtDenYmd_Fr.Location = New System.Drawing.Point(114, 70)
        Me.txtDenYmd_Fr.Name = "txtDenYmd_Fr"
        Me.txtDenYmd_Fr.Size = New System.Drawing.Size(110, 22)
        '
        'lblKikan_Kara
        '
        Me.lblKikan_Kara.Location = New System.Drawing.Point(230, 74)
        Me.lblKikan_Kara.Name = "lblKikan_Kara"
        Me.lblKikan_Kara.Size = New System.Drawing.Size(20, 20)
        Me.lblKikan_Kara.Text = "～"
        '
        'txtDenYmd_To
        '
        Me.txtDenYmd_To.Location = New System.Drawing.Point(254, 70)
        Me.txtDenYmd_To.Name = "txtDenYmd_To"
        Me.txtDenYmd_To.Size = New System.Drawing.Size(110, 22)
        '
        'lblUriTenkiKbn_Title
        '
        Me.lblUriTenkiKbn_Title.Location = New System.Drawing.Point(12, 116)
        Me.lblUriTenkiKbn_Title.Name = "lblUriTenkiKbn_Title"
        Me.lblUriTenkiKbn_Title.Size = New System.Drawing.Size(90, 20)
        Me.lblUriTenkiKbn_Title.Text = "売上"
        '
        'pnlUriTenkiKbn
        '
        Me.pnlUriTenkiKbn.Location = New System.Drawing.Point(110, 110)
        Me.pnlUriTenkiKbn.Name = "pnlUriTenkiKbn"
        Me.pnlUriTenkiKbn.Size = New System.Drawing.Size(500, 26)
        '
        'radUriTenkiKbn_Denpyo
        '
        Me.radUriTenkiKbn_Denpyo.Location = New System.Drawing.Point(4, 4)
        Me.radUriTenkiKbn_Denpyo.Name = "radUriTenkiKbn_Denpyo"
        Me.radUriTenkiKbn_Denpyo.Size = New System.Drawing.Size(94, 20)
        Me.radUriTenkiKbn_Denpyo.Text = "伝票"
        '
        'radUriTenkiKbn_DayGrp
        '
        Me.radUriTenkiKbn_DayGrp.Location = New System.Drawing.Point(102, 4)
        Me.radUriTenkiKbn_DayGrp.Name = "radUriTenkiKbn_DayGrp"
        Me.radUriTenkiKbn_DayGrp.Size = New System.Drawing.Size(94, 20)
        Me.radUriTenkiKbn_DayGrp.Text = "日別"
        '
        'radUriTenkiKbn_ToriskGrp
        '
        Me.radUriTenkiKbn_ToriskGrp.Location = New System.Drawing.Point(200, 4)
        Me.radUriTenkiKbn_ToriskGrp.Name = "radUriTenkiKbn_ToriskGrp"
        Me.radUriTenkiKbn_ToriskGrp.Size = New System.Drawing.Size(94, 20)
        Me.radUriTenkiKbn_ToriskGrp.Text = "得意先別"
        '
        'radUriTenkiKbn_Gokei
        '
        Me.radUriTenkiKbn_Gokei.Location = New System.Drawing.Point(298, 4)
        Me.radUriTenkiKbn_Gokei.Name = "radUriTenkiKbn_Gokei"
        Me.radUriTenkiKbn_Gokei.Size = New System.Drawing.Size(94, 20)
        Me.radUriTenkiKbn_Gokei.Text = "合計"
        '
        'radUriTenkiKbn_None
        '
        Me.radUriTenkiKbn_None.Location = New System.Drawing.Point(396, 4)
        Me.radUriTenkiKbn_None.Name = "radUriTenkiKbn_None"
        Me.radUriTenkiKbn_None.Size = New System.Drawing.Size(94, 20)
        Me.radUriTenkiKbn_None.Text = "出力なし"
        '
        'chkUriFukugou
        '
        Me.chkUriFukugou.Location = New System.Drawing.Point(620, 114)
        Me.chkUriFukugou.Name = "chkUriFukugou"
        Me.chkUriFukugou.Size = New System.Drawing.Size(70, 20)
        Me.chkUriFukugou.Text = "複合"
        '
        'btnUriTekiyou
        '
        Me.btnUriTekiyou.Location = New System.Drawing.Point(700, 111)
        Me.btnUriTekiyou.Name = "btnUriTekiyou"
        Me.btnUriTekiyou.Size = New System.Drawing.Size(70, 24)
        Me.btnUriTekiyou.Text = "摘要"
        '
        'lblNykTenkiKbn_Title
        '
        Me.lblNykTenkiKbn_Title.Location = New System.Drawing.Point(12, 148)
        Me.lblNykTenkiKbn_Title.Name = "lblNykTenkiKbn_Title"
        Me.lblNykTenkiKbn_Title.Size = New System.Drawing.Size(90, 20)
        Me.lblNykTenkiKbn_Title.Text = "入金"
        '
        'pnlNykTenkiKbn
        '
        Me.pnlNykTenkiKbn.Location = New System.Drawing.Point(110, 142)
        Me.pnlNykTenkiKbn.Name = "pnlNykTenkiKbn"
        Me.pnlNykTenkiKbn.Size = New System.Drawing.Size(500, 26)
        '
        'radNykTenkiKbn_Denpyo
        '
        Me.radNykTenkiKbn_Denpyo.Location = New System.Drawing.Point(4, 4)
        Me.radNykTenkiKbn_Denpyo.Name = "radNykTenkiKbn_Denpyo"
        Me.radNykTenkiKbn_Denpyo.Size = New System.Drawing.Size(94, 20)
        Me.radNykTenkiKbn_Denpyo.Text = "伝票"
        '
        'radNykTenkiKbn_DayGrp
        '
        Me.radNykTenkiKbn_DayGrp.Location = New System.Drawing.Point(102, 4)
        Me.radNykTenkiKbn_DayGrp.Name = "radNykTenkiKbn_DayGrp"
        Me.radNykTenkiKbn_DayGrp.Size = New System.Drawing.Size(94, 20)
        Me.radNykTenkiKbn_DayGrp.Text = "日別"
        '
        'radNykTenkiKbn_ToriskGrp
        '
        Me.radNykTenkiKbn_ToriskGrp.Location = New System.Drawing.Point(200, 4)
        Me.radNykTenkiKbn_ToriskGrp.Name = "radNykTenkiKbn_ToriskGrp"
        Me.radNykTenkiKbn_ToriskGrp.Size = New System.Drawing.Size(94, 20)
        Me.radNykTenkiKbn_ToriskGrp.Text = "得意先別"
        '
        'radNykTenkiKbn_Gokei
        '
        Me.radNykTenkiKbn_Gokei.Location = New System.Drawing.Point(298, 4)
        Me.radNykTenkiKbn_Gokei.Name = "radNykTenkiKbn_Gokei"
        Me.radNykTenkiKbn_Gokei.Size = New System.Drawing.Size(94, 20)
        Me.radNykTenkiKbn_Gokei.Text = "合計"
        '
        'radNykTenkiKbn_None
        '
        Me.radNykTenkiKbn_None.Location = New System.Drawing.Point(396, 4)
        Me.radNykTenkiKbn_None.Name = "radNykTenkiKbn_None"
        Me.radNykTenkiKbn_None.Size = New System.Drawing.Size(94, 20)
        Me.radNykTenkiKbn_None.Text = "出力なし"
        '
        'chkNykFukugou
        '
        Me.chkNykFukugou.Location = New System.Drawing.Point(620, 146)
        Me.chkNykFukugou.Name = "chkNykFukugou"
        Me.chkNykFukugou.Size = New System.Drawing.Size(70, 20)
        Me.chkNykFukugou.Text = "複合"
        '
        'btnNykTekiyou
        '
        Me.btnNykTekiyou.Location = New System.Drawing.Point(700, 143)
        Me.btnNykTekiyou.Name = "btnNykTekiyou"
        Me.btnNykTekiyou.Size = New System.Drawing.Size(70, 24)
        Me.btnNykTekiyou.Text = "摘要"
        '
        'lblSirTenkiKbn_Title
        '
        Me.lblSirTenkiKbn_Title.Location = New System.Drawing.Point(12, 180)
        Me.lblSirTenkiKbn_Title.Name = "lblSirTenkiKbn_Title"
        Me.lblSirTenkiKbn_Title.Size = New System.Drawing.Size(90, 20)
        Me.lblSirTenkiKbn_Title.Text = "仕入"
        '
        'pnlSirTenkiKbn
        '
        Me.pnlSirTenkiKbn.Location = New System.Drawing.Point(110, 174)
        Me.pnlSirTenkiKbn.Name = "pnlSirTenkiKbn"
        Me.pnlSirTenkiKbn.Size = New System.Drawing.Size(500, 26)
        '
        'radSirTenkiKbn_Denpyo
        '
        Me.radSirTenkiKbn_Denpyo.Location = New System.Drawing.Point(4, 4)
        Me.radSirTenkiKbn_Denpyo.Name = "radSirTenkiKbn_Denpyo"
        Me.radSirTenkiKbn_Denpyo.Size = New System.Drawing.Size(94, 20)
        Me.radSirTenkiKbn_Denpyo.Text = "伝票"
        '
        'radSirTenkiKbn_DayGrp
        '
        Me.radSirTenkiKbn_DayGrp.Location = New System.Drawing.Point(102, 4)
        Me.radSirTenkiKbn_DayGrp.Name = "radSirTenkiKbn_DayGrp"
        Me.radSirTenkiKbn_DayGrp.Size = New System.Drawing.Size(94, 20)
        Me.radSirTenkiKbn_DayGrp.Text = "日別"
        '
        'radSirTenkiKbn_ToriskGrp
        '
        Me.radSirTenkiKbn_ToriskGrp.Location = New System.Drawing.Point(200, 4)
        Me.radSirTenkiKbn_ToriskGrp.Name = "radSirTenkiKbn_ToriskGrp"
        Me.radSirTenkiKbn_ToriskGrp.Size = New System.Drawing.Size(94, 20)
        Me.radSirTenkiKbn_ToriskGrp.Text = "仕入先別"
        '
        'radSirTenkiKbn_Gokei
        '
        Me.radSirTenkiKbn_Gokei.Location = New System.Drawing.Point(298, 4)
        Me.radSirTenkiKbn_Gokei.Name = "radSirTenkiKbn_Gokei"
        Me.radSirTenkiKbn_Gokei.Size = New System.Drawing.Size(94, 20)
        Me.radSirTenkiKbn_Gokei.Text = "合計"
        '
        'radSirTenkiKbn_None
        '
        Me.radSirTenkiKbn_None.Location = New System.Drawing.Point(396, 4)
        Me.radSirTenkiKbn_None.Name = "radSirTenkiKbn_None"
        Me.radSirTenkiKbn_None.Size = New System.Drawing.Size(94, 20)
        Me.radSirTenkiKbn_None.Text = "出力なし"
        '
        'chkSirFukugou
        '
        Me.chkSirFukugou.Location = New System.Drawing.Point(620, 178)
        Me.chkSirFukugou.Name = "chkSirFukugou"
        Me.chkSirFukugou.Size = New System.Drawing.Size(70, 20)
        Me.chkSirFukugou.Text = "複合"
        '
        'btnSirTekiyou
        '
        Me.btnSirTekiyou.Location = New System.Drawing.Point(700, 175)
        Me.btnSirTekiyou.Name = "btnSirTekiyou"
        Me.btnSirTekiyou.Size = New System.Drawing.Size(70, 24)
        Me.btnSirTekiyou.Text = "摘要"
        '
        'lblShaTenkiKbn_Title
        '
        Me.lblShaTenkiKbn_Title.Location = New System.Drawing.Point(12, 212)
        Me.lblShaTenkiKbn_Title.Name = "lblShaTenkiKbn_Title"
        Me.lblShaTenkiKbn_Title.Size = New System.Drawing.Size(90, 20)
        Me.lblShaTenkiKbn_Title.Text = "支払"
        '
        'pnlShaTenkiKbn
        '
        Me.pnlShaTenkiKbn.Location = New System.Drawing.Point(110, 206)
        Me.pnlShaTenkiKbn.Name = "pnlShaTenkiKbn"
        Me.pnlShaTenkiKbn.Size = New System.Drawing.Size(500, 26)
        '
        'radShaTenkiKbn_Denpyo
        '
        Me.radShaTenkiKbn_Denpyo.Location = New System.Drawing.Point(4, 4)
        Me.radShaTenkiKbn_Denpyo.Name = "radShaTenkiKbn_Denpyo"
        Me.radShaTenkiKbn_Denpyo.Size = New System.Drawing.Size(94, 20)
        Me.radShaTenkiKbn_Denpyo.Text = "伝票"
        '
        'radShaTenkiKbn_DayGrp
        '
        Me.radShaTenkiKbn_DayGrp.Location = New System.Drawing.Point(102, 4)
        Me.radShaTenkiKbn_DayGrp.Name = "radShaTenkiKbn_DayGrp"
        Me.radShaTenkiKbn_DayGrp.Size = New System.Drawing.Size(94, 20)
        Me.radShaTenkiKbn_DayGrp.Text = "日別"
        '
        'radShaTenkiKbn_ToriskGrp
        '
        Me.radShaTenkiKbn_ToriskGrp.Location = New System.Drawing.Point(200, 4)
        Me.radShaTenkiKbn_ToriskGrp.Name = "radShaTenkiKbn_ToriskGrp"
        Me.radShaTenkiKbn_ToriskGrp.Size = New System.Drawing.Size(94, 20)
        Me.radShaTenkiKbn_ToriskGrp.Text = "仕入先別"
        '
        'radShaTenkiKbn_Gokei
        '
        Me.radShaTenkiKbn_Gokei.Location = New System.Drawing.Point(298, 4)
        Me.radShaTenkiKbn_Gokei.Name = "radShaTenkiKbn_Gokei"
        Me.radShaTenkiKbn_Gokei.Size = New System.Drawing.Size(94, 20)
        Me.radShaTenkiKbn_Gokei.Text = "合計"
        '
        'radShaTenkiKbn_None
        '
        Me.radShaTenkiKbn_None.Location = New System.Drawing.Point(396, 4)
        Me.radShaTenkiKbn_None.Name = "radShaTenkiKbn_None"
        Me.radShaTenkiKbn_None.Size = New System.Drawing.Size(94, 20)
        Me.radShaTenkiKbn_None.Text = "出力なし"
        '
        'chkShaFukugou
        '
        Me.chkShaFukugou.Location = New System.Drawing.Point(620, 210)
        Me.chkShaFukugou.Name = "chkShaFukugou"
        Me.chkShaFukugou.Size = New System.Drawing.Size(70, 20)
        Me.chkShaFukugou.Text = "複合"
        '
        'btnShaTekiyou
        '
        Me.btnShaTekiyou.Location = New System.Drawing.Point(700, 207)
        Me.btnShaTekiyou.Name = "btnShaTekiyou"
        Me.btnShaTekiyou.Size = New System.Drawing.Size(70, 24)
        Me.btnShaTekiyou.Text = "摘要"
        '
        'lblFullPath_Title
        '
        Me.lblFullPath_Title.Location = New System.Drawing.Point(12, 248)
        Me.lblFullPath_Title.Name = "lblFullPath_Title"
        Me.lblFullPath_Title.Size = New System.Drawing.Size(90, 20)
        Me.lblFullPath_Title.Text = "作成先"
        '
        'txtFullPath
        '
        Me.txtFullPath.Location = New System.Drawing.Point(114, 244)
        Me.txtFullPath.Name = "txtFullPath"
        Me.txtFullPath.Size = New System.Drawing.Size(656, 22)
        Me.pnl1.Controls.Add(Me.lblOutKbn_Title)
        Me.pnl1.Controls.Add(Me.pnlOutKbn)
        Me.pnlOutKbn.Controls.Add(Me.radOutKbn_Mi)
        Me.pnlOutKbn.Controls.Add(Me.radOutKbn_Sumi)
        Me.pnl1.Controls.Add(Me.lblSyutuKjn_Title)
        Me.pnl1.Controls.Add(Me.pnlSyutuKjn)
        Me.pnlSyutuKjn.Controls.Add(Me.radSyutuKjn_Den)
        Me.pnlSyutuKjn.Controls.Add(Me.radSyutuKjn_Sime)
        Me.pnl1.Controls.Add(Me.lblKikan_Title)
        Me.pnl1.Controls.Add(Me.txtDenYmd_Fr)
        Me.pnl1.Controls.Add(Me.lblKikan_Kara)
        Me.pnl1.Controls.Add(Me.txtDenYmd_To)
        Me.pnl1.Controls.Add(Me.lblUriTenkiKbn_Title)
        Me.pnl1.Controls.Add(Me.pnlUriTenkiKbn)
        Me.pnlUriTenkiKbn.Controls.Add(Me.radUriTenkiKbn_Denpyo)
        Me.pnlUriTenkiKbn.Controls.Add(Me.radUriTenkiKbn_DayGrp)
        Me.pnlUriTenkiKbn.Controls.Add(Me.radUriTenkiKbn_ToriskGrp)
        Me.pnlUriTenkiKbn.Controls.Add(Me.radUriTenkiKbn_Gokei)
        Me.pnlUriTenkiKbn.Controls.Add(Me.radUriTenkiKbn_None)
        Me.pnl1.Controls.Add(Me.chkUriFukugou)
        Me.pnl1.Controls.Add(Me.btnUriTekiyou)
        Me.pnl1.Controls.Add(Me.lblNykTenkiKbn_Title)
        Me.pnl1.Controls.Add(Me.pnlNykTenkiKbn)
        Me.pnlNykTenkiKbn.Controls.Add(Me.radNykTenkiKbn_Denpyo)
        Me.pnlNykTenkiKbn.Controls.Add(Me.radNykTenkiKbn_DayGrp)
        Me.pnlNykTenkiKbn.Controls.Add(Me.radNykTenkiKbn_ToriskGrp)
        Me.pnlNykTenkiKbn.Controls.Add(Me.radNykTenkiKbn_Gokei)
        Me.pnlNykTenkiKbn.Controls.Add(Me.radNykTenkiKbn_None)
        Me.pnl1.Controls.Add(Me.chkNykFukugou)
        Me.pnl1.Controls.Add(Me.btnNykTekiyou)
        Me.pnl1.Controls.Add(Me.lblSirTenkiKbn_Title)
        Me.pnl1.Controls.Add(Me.pnlSirTenkiKbn)
        Me.pnlSirTenkiKbn.Controls.Add(Me.radSirTenkiKbn_Denpyo)
        Me.pnlSirTenkiKbn.Controls.Add(Me.radSirTenkiKbn_DayGrp)
        Me.pnlSirTenkiKbn.Controls.Add(Me.radSirTenkiKbn_ToriskGrp)
        Me.pnlSirTenkiKbn.Controls.Add(Me.radSirTenkiKbn_Gokei)
        Me.pnlSirTenkiKbn.Controls.Add(Me.radSirTenkiKbn_None)
        Me.pnl1.Controls.Add(Me.chkSirFukugou)
        Me.pnl1.Controls.Add(Me.btnSirTekiyou)
        Me.pnl1.Controls.Add(Me.lblShaTenkiKbn_Title)
        Me.pnl1.Controls.Add(Me.pnlShaTenkiKbn)
        Me.pnlShaTenkiKbn.Controls.Add(Me.radShaTenkiKbn_Denpyo)
        Me.pnlShaTenkiKbn.Controls.Add(Me.radShaTenkiKbn_DayGrp)
        Me.pnlShaTenkiKbn.Controls.Add(Me.radShaTenkiKbn_ToriskGrp)
        Me.pnlShaTenkiKbn.Controls.Add(Me.radShaTenkiKbn_Gokei)
        Me.pnlShaTenkiKbn.Controls.Add(Me.radShaTenkiKbn_None)
        Me.pnl1.Controls.Add(Me.chkShaFukugou)
        Me.pnl1.Controls.Add(Me.btnShaTekiyou)
        Me.pnl1.Controls.Add(Me.lblFullPath_Title)
        Me.pnl1.Controls.Add(Me.txtFullPath)
        '
        'btnF5
        '
        Me.btnF5.Text = "実行"
        '
        'btnF6
        '
        Me.btnF6.Text = ""
        '
        'btnF7
        '
        Me.btnF7.Text = ""
        '
        'btnF8
        '
        Me.btnF8.Text = ""
        '
        'btnF9
        '
        Me.btnF9.Text = ""
        '
        'btnF10
        '
        Me.btnF10.Text = ""
        '
        'btnF11
        '
        Me.btnF11.Text = ""
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.Text = "弥生仕訳作成"
        '
        'FRM_F21_001
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Name = "FRM_F21_001"
        Me.Text = "弥生仕訳作成"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lblOutKbn_Title As System.Windows.Forms.Label
    Friend WithEvents pnlOutKbn As System.Windows.Forms.Panel
    Friend WithEvents radOutKbn_Mi As MiteRio.Ctl_ColorRadio
    Friend WithEvents radOutKbn_Sumi As MiteRio.Ctl_ColorRadio
    Friend WithEvents lblSyutuKjn_Title As System.Windows.Forms.Label
    Friend WithEvents pnlSyutuKjn As System.Windows.Forms.Panel
    Friend WithEvents radSyutuKjn_Den As MiteRio.Ctl_ColorRadio
    Friend WithEvents radSyutuKjn_Sime As MiteRio.Ctl_ColorRadio
    Friend WithEvents lblKikan_Title As System.Windows.Forms.Label
    Friend WithEvents txtDenYmd_Fr As MiteRio.Ctl_GcColorDate
    Friend WithEvents lblKikan_Kara As System.Windows.Forms.Label
    Friend WithEvents txtDenYmd_To As MiteRio.Ctl_GcColorDate
    Friend WithEvents lblUriTenkiKbn_Title As System.Windows.Forms.Label
    Friend WithEvents pnlUriTenkiKbn As System.Windows.Forms.Panel
    Friend WithEvents radUriTenkiKbn_Denpyo As MiteRio.Ctl_ColorRadio
    Friend WithEvents radUriTenkiKbn_DayGrp As MiteRio.Ctl_ColorRadio
    Friend WithEvents radUriTenkiKbn_ToriskGrp As MiteRio.Ctl_ColorRadio
    Friend WithEvents radUriTenkiKbn_Gokei As MiteRio.Ctl_ColorRadio
    Friend WithEvents radUriTenkiKbn_None As MiteRio.Ctl_ColorRadio
    Friend WithEvents chkUriFukugou As MiteRio.Ctl_ColorCheck
    Friend WithEvents btnUriTekiyou As System.Windows.Forms.Button
    Friend WithEvents lblNykTenkiKbn_Title As System.Windows.Forms.Label
    Friend WithEvents pnlNykTenkiKbn As System.Windows.Forms.Panel
    Friend WithEvents radNykTenkiKbn_Denpyo As MiteRio.Ctl_ColorRadio
    Friend WithEvents radNykTenkiKbn_DayGrp As MiteRio.Ctl_ColorRadio
    Friend WithEvents radNykTenkiKbn_ToriskGrp As MiteRio.Ctl_ColorRadio
    Friend WithEvents radNykTenkiKbn_Gokei As MiteRio.Ctl_ColorRadio
    Friend WithEvents radNykTenkiKbn_None As MiteRio.Ctl_ColorRadio
    Friend WithEvents chkNykFukugou As MiteRio.Ctl_ColorCheck
    Friend WithEvents btnNykTekiyou As System.Windows.Forms.Button
    Friend WithEvents lblSirTenkiKbn_Title As System.Windows.Forms.Label
    Friend WithEvents pnlSirTenkiKbn As System.Windows.Forms.Panel
    Friend WithEvents radSirTenkiKbn_Denpyo As MiteRio.Ctl_ColorRadio
    Friend WithEvents radSirTenkiKbn_DayGrp As MiteRio.Ctl_ColorRadio
    Friend WithEvents radSirTenkiKbn_ToriskGrp As MiteRio.Ctl_ColorRadio
    Friend WithEvents radSirTenkiKbn_Gokei As MiteRio.Ctl_ColorRadio
    Friend WithEvents radSirTenkiKbn_None As MiteRio.Ctl_ColorRadio
    Friend WithEvents chkSirFukugou As MiteRio.Ctl_ColorCheck
    Friend WithEvents btnSirTekiyou As System.Windows.Forms.Button
    Friend WithEvents lblShaTenkiKbn_Title As System.Windows.Forms.Label
    Friend WithEvents pnlShaTenkiKbn As System.Windows.Forms.Panel
    Friend WithEvents radShaTenkiKbn_Denpyo As MiteRio.Ctl_ColorRadio
    Friend WithEvents radShaTenkiKbn_DayGrp As MiteRio.Ctl_ColorRadio
    Friend WithEvents radShaTenkiKbn_ToriskGrp As MiteRio.Ctl_ColorRadio
    Friend WithEvents radShaTenkiKbn_Gokei As MiteRio.Ctl_ColorRadio
    Friend WithEvents radShaTenkiKbn_None As MiteRio.Ctl_ColorRadio
    Friend WithEvents chkShaFukugou As MiteRio.Ctl_ColorCheck
    Friend WithEvents btnShaTekiyou As System.Windows.Forms.Button
    Friend WithEvents lblFullPath_Title As System.Windows.Forms.Label
    Friend WithEvents txtFullPath As System.Windows.Forms.TextBox
End Class
