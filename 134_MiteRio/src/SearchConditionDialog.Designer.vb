<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SearchConditionDialog
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.lblJoken = New System.Windows.Forms.Label()
        Me.cboJoken = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.btnHozonUwagaki = New System.Windows.Forms.Button()
        Me.pnlJoken = New System.Windows.Forms.Panel()
        Me.lblTitle1 = New System.Windows.Forms.Label()
        Me.lblTitle2 = New System.Windows.Forms.Label()
        Me.lblTitle3 = New System.Windows.Forms.Label()
        Me.lblTitle4 = New System.Windows.Forms.Label()
        Me.lblTitle5 = New System.Windows.Forms.Label()
        Me.lblTitle6 = New System.Windows.Forms.Label()
        Me.lblTitle7 = New System.Windows.Forms.Label()
        Me.lblTitle8 = New System.Windows.Forms.Label()
        Me.lblTitle9 = New System.Windows.Forms.Label()
        Me.lblTitle10 = New System.Windows.Forms.Label()
        Me.lblTitle11 = New System.Windows.Forms.Label()
        Me.lblTitle12 = New System.Windows.Forms.Label()
        Me.lblTitle13 = New System.Windows.Forms.Label()
        Me.lblTitle14 = New System.Windows.Forms.Label()
        Me.lblTitle15 = New System.Windows.Forms.Label()
        Me.lblTitle16 = New System.Windows.Forms.Label()
        Me.lblTitle17 = New System.Windows.Forms.Label()
        Me.lblTitle18 = New System.Windows.Forms.Label()
        Me.lblTitle19 = New System.Windows.Forms.Label()
        Me.lblTitle20 = New System.Windows.Forms.Label()
        Me.lblTitle21 = New System.Windows.Forms.Label()
        Me.lblTitle22 = New System.Windows.Forms.Label()
        Me.lblTitle23 = New System.Windows.Forms.Label()
        Me.lblTitle24 = New System.Windows.Forms.Label()
        Me.lblTitle25 = New System.Windows.Forms.Label()
        Me.lblTitle26 = New System.Windows.Forms.Label()
        Me.lblTitle27 = New System.Windows.Forms.Label()
        Me.lblTitle28 = New System.Windows.Forms.Label()
        Me.lblTitle29 = New System.Windows.Forms.Label()
        Me.lblTitle30 = New System.Windows.Forms.Label()
        Me.lblTitle31 = New System.Windows.Forms.Label()
        Me.lblTitle32 = New System.Windows.Forms.Label()
        Me.lblTitle33 = New System.Windows.Forms.Label()
        Me.lblTitle34 = New System.Windows.Forms.Label()
        Me.lblTitle35 = New System.Windows.Forms.Label()
        Me.lblTitle36 = New System.Windows.Forms.Label()
        Me.lblTitle37 = New System.Windows.Forms.Label()
        Me.lblTitle38 = New System.Windows.Forms.Label()
        Me.lblTitle39 = New System.Windows.Forms.Label()
        Me.txtDenNoFr = New System.Windows.Forms.TextBox()
        Me.txtDenNoTo = New System.Windows.Forms.TextBox()
        Me.txtSyoriKbn = New System.Windows.Forms.TextBox()
        Me.txtSyuSoukoCd = New System.Windows.Forms.TextBox()
        Me.txtNyuSoukoCd = New System.Windows.Forms.TextBox()
        Me.txtJigyouCd = New System.Windows.Forms.TextBox()
        Me.txtBukaCd = New System.Windows.Forms.TextBox()
        Me.txtTanCd = New System.Windows.Forms.TextBox()
        Me.txtIdoSoukoCd = New System.Windows.Forms.TextBox()
        Me.txtTekiyou_Like = New System.Windows.Forms.TextBox()
        Me.txtInpmanCd = New System.Windows.Forms.TextBox()
        Me.txtChgYmdFr = New System.Windows.Forms.TextBox()
        Me.txtChgYmdTo = New System.Windows.Forms.TextBox()
        Me.txtDenkuCd = New System.Windows.Forms.TextBox()
        Me.txtHinCdFr = New System.Windows.Forms.TextBox()
        Me.txtHinmei_Like = New System.Windows.Forms.TextBox()
        Me.txtHinNm2_Like = New System.Windows.Forms.TextBox()
        Me.txtSellByYmdFr = New System.Windows.Forms.TextBox()
        Me.txtSellByYmdTo = New System.Windows.Forms.TextBox()
        Me.txtIriSurFr = New System.Windows.Forms.TextBox()
        Me.txtIriSurTo = New System.Windows.Forms.TextBox()
        Me.txtCaseSurFr = New System.Windows.Forms.TextBox()
        Me.txtCaseSurTo = New System.Windows.Forms.TextBox()
        Me.txtHinSyuCd = New System.Windows.Forms.TextBox()
        Me.txtJurFr = New System.Windows.Forms.TextBox()
        Me.txtJurTo = New System.Windows.Forms.TextBox()
        Me.txtSurFr = New System.Windows.Forms.TextBox()
        Me.txtSurTo = New System.Windows.Forms.TextBox()
        Me.txtTankaFr = New System.Windows.Forms.TextBox()
        Me.txtTankaTo = New System.Windows.Forms.TextBox()
        Me.txtKinFr = New System.Windows.Forms.TextBox()
        Me.txtKinTo = New System.Windows.Forms.TextBox()
        Me.txtJyuNoFr = New System.Windows.Forms.TextBox()
        Me.txtJyuNoTo = New System.Windows.Forms.TextBox()
        Me.txtLotNoFr = New System.Windows.Forms.TextBox()
        Me.txtLotNoTo = New System.Windows.Forms.TextBox()
        Me.txtLotRenbanFr = New System.Windows.Forms.TextBox()
        Me.txtLotRenbanTo = New System.Windows.Forms.TextBox()
        Me.txtBikou_Like = New System.Windows.Forms.TextBox()
        Me.txtMark = New System.Windows.Forms.TextBox()
        Me.txtHinKbn1 = New System.Windows.Forms.TextBox()
        Me.txtHinKbn2 = New System.Windows.Forms.TextBox()
        Me.txtHinKbn3 = New System.Windows.Forms.TextBox()
        Me.txtHinKbn4 = New System.Windows.Forms.TextBox()
        Me.txtHinKbn5 = New System.Windows.Forms.TextBox()
        Me.txtHinBnrCd1 = New System.Windows.Forms.TextBox()
        Me.txtHinBnrCd2 = New System.Windows.Forms.TextBox()
        Me.txtHinBnrCd3 = New System.Windows.Forms.TextBox()
        Me.txtHinBnrCd4 = New System.Windows.Forms.TextBox()
        Me.txtHinBnrCd5 = New System.Windows.Forms.TextBox()
        Me.txtHinBnrCd6 = New System.Windows.Forms.TextBox()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.pnlJoken.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblJoken
        '
        Me.lblJoken.Location = New System.Drawing.Point(10, 12)
        Me.lblJoken.Name = "lblJoken"
        Me.lblJoken.Size = New System.Drawing.Size(60, 19)
        Me.lblJoken.Text = "条件名"
        '
        'cboJoken
        '
        Me.cboJoken.Location = New System.Drawing.Point(75, 10)
        Me.cboJoken.Name = "cboJoken"
        Me.cboJoken.Size = New System.Drawing.Size(260, 21)
        Me.cboJoken.TabIndex = 0
        '
        'btnHozonUwagaki
        '
        Me.btnHozonUwagaki.Location = New System.Drawing.Point(350, 8)
        Me.btnHozonUwagaki.Name = "btnHozonUwagaki"
        Me.btnHozonUwagaki.Size = New System.Drawing.Size(100, 25)
        Me.btnHozonUwagaki.TabIndex = 1
        Me.btnHozonUwagaki.Text = "上書き保存"
        Me.lblJoken.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlJoken
        '
        Me.pnlJoken.Location = New System.Drawing.Point(5, 42)
        Me.pnlJoken.Name = "pnlJoken"
        Me.pnlJoken.Size = New System.Drawing.Size(890, 540)
        Me.pnlJoken.TabIndex = 2
        Me.pnlJoken.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'lblTitle1
        '
        Me.lblTitle1.Location = New System.Drawing.Point(8, 10)
        Me.lblTitle1.Name = "lblTitle1"
        Me.lblTitle1.Size = New System.Drawing.Size(110, 19)
        Me.lblTitle1.Text = "伝票No"
        Me.lblTitle1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDenNoFr
        '
        Me.txtDenNoFr.Location = New System.Drawing.Point(123, 8)
        Me.txtDenNoFr.Name = "txtDenNoFr"
        Me.txtDenNoFr.Size = New System.Drawing.Size(140, 21)
        Me.txtDenNoFr.TabIndex = 1
        '
        'txtDenNoTo
        '
        Me.txtDenNoTo.Location = New System.Drawing.Point(283, 8)
        Me.txtDenNoTo.Name = "txtDenNoTo"
        Me.txtDenNoTo.Size = New System.Drawing.Size(140, 21)
        Me.txtDenNoTo.TabIndex = 2
        '
        'lblTitle2
        '
        Me.lblTitle2.Location = New System.Drawing.Point(8, 35)
        Me.lblTitle2.Name = "lblTitle2"
        Me.lblTitle2.Size = New System.Drawing.Size(110, 19)
        Me.lblTitle2.Text = "処理区分"
        Me.lblTitle2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSyoriKbn
        '
        Me.txtSyoriKbn.Location = New System.Drawing.Point(123, 33)
        Me.txtSyoriKbn.Name = "txtSyoriKbn"
        Me.txtSyoriKbn.Size = New System.Drawing.Size(300, 21)
        Me.txtSyoriKbn.TabIndex = 3
        '
        'lblTitle3
        '
        Me.lblTitle3.Location = New System.Drawing.Point(8, 60)
        Me.lblTitle3.Name = "lblTitle3"
        Me.lblTitle3.Size = New System.Drawing.Size(110, 19)
        Me.lblTitle3.Text = "出庫倉庫"
        Me.lblTitle3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSyuSoukoCd
        '
        Me.txtSyuSoukoCd.Location = New System.Drawing.Point(123, 58)
        Me.txtSyuSoukoCd.Name = "txtSyuSoukoCd"
        Me.txtSyuSoukoCd.Size = New System.Drawing.Size(300, 21)
        Me.txtSyuSoukoCd.TabIndex = 4
        '
        'lblTitle4
        '
        Me.lblTitle4.Location = New System.Drawing.Point(8, 85)
        Me.lblTitle4.Name = "lblTitle4"
        Me.lblTitle4.Size = New System.Drawing.Size(110, 19)
        Me.lblTitle4.Text = "入庫倉庫"
        Me.lblTitle4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtNyuSoukoCd
        '
        Me.txtNyuSoukoCd.Location = New System.Drawing.Point(123, 83)
        Me.txtNyuSoukoCd.Name = "txtNyuSoukoCd"
        Me.txtNyuSoukoCd.Size = New System.Drawing.Size(300, 21)
        Me.txtNyuSoukoCd.TabIndex = 5
        '
        'lblTitle5
        '
        Me.lblTitle5.Location = New System.Drawing.Point(8, 110)
        Me.lblTitle5.Name = "lblTitle5"
        Me.lblTitle5.Size = New System.Drawing.Size(110, 19)
        Me.lblTitle5.Text = "事業所"
        Me.lblTitle5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtJigyouCd
        '
        Me.txtJigyouCd.Location = New System.Drawing.Point(123, 108)
        Me.txtJigyouCd.Name = "txtJigyouCd"
        Me.txtJigyouCd.Size = New System.Drawing.Size(300, 21)
        Me.txtJigyouCd.TabIndex = 6
        '
        'lblTitle6
        '
        Me.lblTitle6.Location = New System.Drawing.Point(8, 135)
        Me.lblTitle6.Name = "lblTitle6"
        Me.lblTitle6.Size = New System.Drawing.Size(110, 19)
        Me.lblTitle6.Text = "部課"
        Me.lblTitle6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtBukaCd
        '
        Me.txtBukaCd.Location = New System.Drawing.Point(123, 133)
        Me.txtBukaCd.Name = "txtBukaCd"
        Me.txtBukaCd.Size = New System.Drawing.Size(300, 21)
        Me.txtBukaCd.TabIndex = 7
        '
        'lblTitle7
        '
        Me.lblTitle7.Location = New System.Drawing.Point(8, 160)
        Me.lblTitle7.Name = "lblTitle7"
        Me.lblTitle7.Size = New System.Drawing.Size(110, 19)
        Me.lblTitle7.Text = "担当者"
        Me.lblTitle7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTanCd
        '
        Me.txtTanCd.Location = New System.Drawing.Point(123, 158)
        Me.txtTanCd.Name = "txtTanCd"
        Me.txtTanCd.Size = New System.Drawing.Size(300, 21)
        Me.txtTanCd.TabIndex = 8
        '
        'lblTitle8
        '
        Me.lblTitle8.Location = New System.Drawing.Point(8, 185)
        Me.lblTitle8.Name = "lblTitle8"
        Me.lblTitle8.Size = New System.Drawing.Size(110, 19)
        Me.lblTitle8.Text = "移動中倉庫"
        Me.lblTitle8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtIdoSoukoCd
        '
        Me.txtIdoSoukoCd.Location = New System.Drawing.Point(123, 183)
        Me.txtIdoSoukoCd.Name = "txtIdoSoukoCd"
        Me.txtIdoSoukoCd.Size = New System.Drawing.Size(300, 21)
        Me.txtIdoSoukoCd.TabIndex = 9
        '
        'lblTitle9
        '
        Me.lblTitle9.Location = New System.Drawing.Point(8, 210)
        Me.lblTitle9.Name = "lblTitle9"
        Me.lblTitle9.Size = New System.Drawing.Size(110, 19)
        Me.lblTitle9.Text = "摘要"
        Me.lblTitle9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTekiyou_Like
        '
        Me.txtTekiyou_Like.Location = New System.Drawing.Point(123, 208)
        Me.txtTekiyou_Like.Name = "txtTekiyou_Like"
        Me.txtTekiyou_Like.Size = New System.Drawing.Size(300, 21)
        Me.txtTekiyou_Like.TabIndex = 10
        '
        'lblTitle10
        '
        Me.lblTitle10.Location = New System.Drawing.Point(8, 235)
        Me.lblTitle10.Name = "lblTitle10"
        Me.lblTitle10.Size = New System.Drawing.Size(110, 19)
        Me.lblTitle10.Text = "入力者"
        Me.lblTitle10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtInpmanCd
        '
        Me.txtInpmanCd.Location = New System.Drawing.Point(123, 233)
        Me.txtInpmanCd.Name = "txtInpmanCd"
        Me.txtInpmanCd.Size = New System.Drawing.Size(300, 21)
        Me.txtInpmanCd.TabIndex = 11
        '
        'lblTitle11
        '
        Me.lblTitle11.Location = New System.Drawing.Point(8, 260)
        Me.lblTitle11.Name = "lblTitle11"
        Me.lblTitle11.Size = New System.Drawing.Size(110, 19)
        Me.lblTitle11.Text = "更新日時"
        Me.lblTitle11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtChgYmdFr
        '
        Me.txtChgYmdFr.Location = New System.Drawing.Point(123, 258)
        Me.txtChgYmdFr.Name = "txtChgYmdFr"
        Me.txtChgYmdFr.Size = New System.Drawing.Size(140, 21)
        Me.txtChgYmdFr.TabIndex = 12
        '
        'txtChgYmdTo
        '
        Me.txtChgYmdTo.Location = New System.Drawing.Point(283, 258)
        Me.txtChgYmdTo.Name = "txtChgYmdTo"
        Me.txtChgYmdTo.Size = New System.Drawing.Size(140, 21)
        Me.txtChgYmdTo.TabIndex = 13
        '
        'lblTitle12
        '
        Me.lblTitle12.Location = New System.Drawing.Point(8, 285)
        Me.lblTitle12.Name = "lblTitle12"
        Me.lblTitle12.Size = New System.Drawing.Size(110, 19)
        Me.lblTitle12.Text = "伝区"
        Me.lblTitle12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDenkuCd
        '
        Me.txtDenkuCd.Location = New System.Drawing.Point(123, 283)
        Me.txtDenkuCd.Name = "txtDenkuCd"
        Me.txtDenkuCd.Size = New System.Drawing.Size(300, 21)
        Me.txtDenkuCd.TabIndex = 14
        '
        'lblTitle13
        '
        Me.lblTitle13.Location = New System.Drawing.Point(8, 310)
        Me.lblTitle13.Name = "lblTitle13"
        Me.lblTitle13.Size = New System.Drawing.Size(110, 19)
        Me.lblTitle13.Text = "商品"
        Me.lblTitle13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtHinCdFr
        '
        Me.txtHinCdFr.Location = New System.Drawing.Point(123, 308)
        Me.txtHinCdFr.Name = "txtHinCdFr"
        Me.txtHinCdFr.Size = New System.Drawing.Size(300, 21)
        Me.txtHinCdFr.TabIndex = 15
        '
        'lblTitle14
        '
        Me.lblTitle14.Location = New System.Drawing.Point(8, 335)
        Me.lblTitle14.Name = "lblTitle14"
        Me.lblTitle14.Size = New System.Drawing.Size(110, 19)
        Me.lblTitle14.Text = "品名"
        Me.lblTitle14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtHinmei_Like
        '
        Me.txtHinmei_Like.Location = New System.Drawing.Point(123, 333)
        Me.txtHinmei_Like.Name = "txtHinmei_Like"
        Me.txtHinmei_Like.Size = New System.Drawing.Size(300, 21)
        Me.txtHinmei_Like.TabIndex = 16
        '
        'lblTitle15
        '
        Me.lblTitle15.Location = New System.Drawing.Point(8, 360)
        Me.lblTitle15.Name = "lblTitle15"
        Me.lblTitle15.Size = New System.Drawing.Size(110, 19)
        Me.lblTitle15.Text = "型番・規格"
        Me.lblTitle15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtHinNm2_Like
        '
        Me.txtHinNm2_Like.Location = New System.Drawing.Point(123, 358)
        Me.txtHinNm2_Like.Name = "txtHinNm2_Like"
        Me.txtHinNm2_Like.Size = New System.Drawing.Size(300, 21)
        Me.txtHinNm2_Like.TabIndex = 17
        '
        'lblTitle16
        '
        Me.lblTitle16.Location = New System.Drawing.Point(8, 385)
        Me.lblTitle16.Name = "lblTitle16"
        Me.lblTitle16.Size = New System.Drawing.Size(110, 19)
        Me.lblTitle16.Text = "賞味期限"
        Me.lblTitle16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSellByYmdFr
        '
        Me.txtSellByYmdFr.Location = New System.Drawing.Point(123, 383)
        Me.txtSellByYmdFr.Name = "txtSellByYmdFr"
        Me.txtSellByYmdFr.Size = New System.Drawing.Size(140, 21)
        Me.txtSellByYmdFr.TabIndex = 18
        '
        'txtSellByYmdTo
        '
        Me.txtSellByYmdTo.Location = New System.Drawing.Point(283, 383)
        Me.txtSellByYmdTo.Name = "txtSellByYmdTo"
        Me.txtSellByYmdTo.Size = New System.Drawing.Size(140, 21)
        Me.txtSellByYmdTo.TabIndex = 19
        '
        'lblTitle17
        '
        Me.lblTitle17.Location = New System.Drawing.Point(8, 410)
        Me.lblTitle17.Name = "lblTitle17"
        Me.lblTitle17.Size = New System.Drawing.Size(110, 19)
        Me.lblTitle17.Text = "入数"
        Me.lblTitle17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtIriSurFr
        '
        Me.txtIriSurFr.Location = New System.Drawing.Point(123, 408)
        Me.txtIriSurFr.Name = "txtIriSurFr"
        Me.txtIriSurFr.Size = New System.Drawing.Size(140, 21)
        Me.txtIriSurFr.TabIndex = 20
        '
        'txtIriSurTo
        '
        Me.txtIriSurTo.Location = New System.Drawing.Point(283, 408)
        Me.txtIriSurTo.Name = "txtIriSurTo"
        Me.txtIriSurTo.Size = New System.Drawing.Size(140, 21)
        Me.txtIriSurTo.TabIndex = 21
        '
        'lblTitle18
        '
        Me.lblTitle18.Location = New System.Drawing.Point(8, 435)
        Me.lblTitle18.Name = "lblTitle18"
        Me.lblTitle18.Size = New System.Drawing.Size(110, 19)
        Me.lblTitle18.Text = "ケース"
        Me.lblTitle18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtCaseSurFr
        '
        Me.txtCaseSurFr.Location = New System.Drawing.Point(123, 433)
        Me.txtCaseSurFr.Name = "txtCaseSurFr"
        Me.txtCaseSurFr.Size = New System.Drawing.Size(140, 21)
        Me.txtCaseSurFr.TabIndex = 22
        '
        'txtCaseSurTo
        '
        Me.txtCaseSurTo.Location = New System.Drawing.Point(283, 433)
        Me.txtCaseSurTo.Name = "txtCaseSurTo"
        Me.txtCaseSurTo.Size = New System.Drawing.Size(140, 21)
        Me.txtCaseSurTo.TabIndex = 23
        '
        'lblTitle19
        '
        Me.lblTitle19.Location = New System.Drawing.Point(8, 460)
        Me.lblTitle19.Name = "lblTitle19"
        Me.lblTitle19.Size = New System.Drawing.Size(110, 19)
        Me.lblTitle19.Text = "商品種別"
        Me.lblTitle19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtHinSyuCd
        '
        Me.txtHinSyuCd.Location = New System.Drawing.Point(123, 458)
        Me.txtHinSyuCd.Name = "txtHinSyuCd"
        Me.txtHinSyuCd.Size = New System.Drawing.Size(300, 21)
        Me.txtHinSyuCd.TabIndex = 24
        '
        'lblTitle20
        '
        Me.lblTitle20.Location = New System.Drawing.Point(8, 485)
        Me.lblTitle20.Name = "lblTitle20"
        Me.lblTitle20.Size = New System.Drawing.Size(110, 19)
        Me.lblTitle20.Text = "重量"
        Me.lblTitle20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtJurFr
        '
        Me.txtJurFr.Location = New System.Drawing.Point(123, 483)
        Me.txtJurFr.Name = "txtJurFr"
        Me.txtJurFr.Size = New System.Drawing.Size(140, 21)
        Me.txtJurFr.TabIndex = 25
        '
        'txtJurTo
        '
        Me.txtJurTo.Location = New System.Drawing.Point(283, 483)
        Me.txtJurTo.Name = "txtJurTo"
        Me.txtJurTo.Size = New System.Drawing.Size(140, 21)
        Me.txtJurTo.TabIndex = 26
        '
        'lblTitle21
        '
        Me.lblTitle21.Location = New System.Drawing.Point(448, 10)
        Me.lblTitle21.Name = "lblTitle21"
        Me.lblTitle21.Size = New System.Drawing.Size(110, 19)
        Me.lblTitle21.Text = "数量"
        Me.lblTitle21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSurFr
        '
        Me.txtSurFr.Location = New System.Drawing.Point(563, 8)
        Me.txtSurFr.Name = "txtSurFr"
        Me.txtSurFr.Size = New System.Drawing.Size(140, 21)
        Me.txtSurFr.TabIndex = 27
        '
        'txtSurTo
        '
        Me.txtSurTo.Location = New System.Drawing.Point(723, 8)
        Me.txtSurTo.Name = "txtSurTo"
        Me.txtSurTo.Size = New System.Drawing.Size(140, 21)
        Me.txtSurTo.TabIndex = 28
        '
        'lblTitle22
        '
        Me.lblTitle22.Location = New System.Drawing.Point(448, 35)
        Me.lblTitle22.Name = "lblTitle22"
        Me.lblTitle22.Size = New System.Drawing.Size(110, 19)
        Me.lblTitle22.Text = "単価"
        Me.lblTitle22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTankaFr
        '
        Me.txtTankaFr.Location = New System.Drawing.Point(563, 33)
        Me.txtTankaFr.Name = "txtTankaFr"
        Me.txtTankaFr.Size = New System.Drawing.Size(140, 21)
        Me.txtTankaFr.TabIndex = 29
        '
        'txtTankaTo
        '
        Me.txtTankaTo.Location = New System.Drawing.Point(723, 33)
        Me.txtTankaTo.Name = "txtTankaTo"
        Me.txtTankaTo.Size = New System.Drawing.Size(140, 21)
        Me.txtTankaTo.TabIndex = 30
        '
        'lblTitle23
        '
        Me.lblTitle23.Location = New System.Drawing.Point(448, 60)
        Me.lblTitle23.Name = "lblTitle23"
        Me.lblTitle23.Size = New System.Drawing.Size(110, 19)
        Me.lblTitle23.Text = "金額"
        Me.lblTitle23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtKinFr
        '
        Me.txtKinFr.Location = New System.Drawing.Point(563, 58)
        Me.txtKinFr.Name = "txtKinFr"
        Me.txtKinFr.Size = New System.Drawing.Size(140, 21)
        Me.txtKinFr.TabIndex = 31
        '
        'txtKinTo
        '
        Me.txtKinTo.Location = New System.Drawing.Point(723, 58)
        Me.txtKinTo.Name = "txtKinTo"
        Me.txtKinTo.Size = New System.Drawing.Size(140, 21)
        Me.txtKinTo.TabIndex = 32
        '
        'lblTitle24
        '
        Me.lblTitle24.Location = New System.Drawing.Point(448, 85)
        Me.lblTitle24.Name = "lblTitle24"
        Me.lblTitle24.Size = New System.Drawing.Size(110, 19)
        Me.lblTitle24.Text = "受注No-行No"
        Me.lblTitle24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtJyuNoFr
        '
        Me.txtJyuNoFr.Location = New System.Drawing.Point(563, 83)
        Me.txtJyuNoFr.Name = "txtJyuNoFr"
        Me.txtJyuNoFr.Size = New System.Drawing.Size(140, 21)
        Me.txtJyuNoFr.TabIndex = 33
        '
        'txtJyuNoTo
        '
        Me.txtJyuNoTo.Location = New System.Drawing.Point(723, 83)
        Me.txtJyuNoTo.Name = "txtJyuNoTo"
        Me.txtJyuNoTo.Size = New System.Drawing.Size(140, 21)
        Me.txtJyuNoTo.TabIndex = 34
        '
        'lblTitle25
        '
        Me.lblTitle25.Location = New System.Drawing.Point(448, 110)
        Me.lblTitle25.Name = "lblTitle25"
        Me.lblTitle25.Size = New System.Drawing.Size(110, 19)
        Me.lblTitle25.Text = "LotNo"
        Me.lblTitle25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtLotNoFr
        '
        Me.txtLotNoFr.Location = New System.Drawing.Point(563, 108)
        Me.txtLotNoFr.Name = "txtLotNoFr"
        Me.txtLotNoFr.Size = New System.Drawing.Size(140, 21)
        Me.txtLotNoFr.TabIndex = 35
        '
        'txtLotNoTo
        '
        Me.txtLotNoTo.Location = New System.Drawing.Point(723, 108)
        Me.txtLotNoTo.Name = "txtLotNoTo"
        Me.txtLotNoTo.Size = New System.Drawing.Size(140, 21)
        Me.txtLotNoTo.TabIndex = 36
        '
        'lblTitle26
        '
        Me.lblTitle26.Location = New System.Drawing.Point(448, 135)
        Me.lblTitle26.Name = "lblTitle26"
        Me.lblTitle26.Size = New System.Drawing.Size(110, 19)
        Me.lblTitle26.Text = "Lot連番"
        Me.lblTitle26.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtLotRenbanFr
        '
        Me.txtLotRenbanFr.Location = New System.Drawing.Point(563, 133)
        Me.txtLotRenbanFr.Name = "txtLotRenbanFr"
        Me.txtLotRenbanFr.Size = New System.Drawing.Size(140, 21)
        Me.txtLotRenbanFr.TabIndex = 37
        '
        'txtLotRenbanTo
        '
        Me.txtLotRenbanTo.Location = New System.Drawing.Point(723, 133)
        Me.txtLotRenbanTo.Name = "txtLotRenbanTo"
        Me.txtLotRenbanTo.Size = New System.Drawing.Size(140, 21)
        Me.txtLotRenbanTo.TabIndex = 38
        '
        'lblTitle27
        '
        Me.lblTitle27.Location = New System.Drawing.Point(448, 160)
        Me.lblTitle27.Name = "lblTitle27"
        Me.lblTitle27.Size = New System.Drawing.Size(110, 19)
        Me.lblTitle27.Text = "備考"
        Me.lblTitle27.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtBikou_Like
        '
        Me.txtBikou_Like.Location = New System.Drawing.Point(563, 158)
        Me.txtBikou_Like.Name = "txtBikou_Like"
        Me.txtBikou_Like.Size = New System.Drawing.Size(300, 21)
        Me.txtBikou_Like.TabIndex = 39
        '
        'lblTitle28
        '
        Me.lblTitle28.Location = New System.Drawing.Point(448, 185)
        Me.lblTitle28.Name = "lblTitle28"
        Me.lblTitle28.Size = New System.Drawing.Size(110, 19)
        Me.lblTitle28.Text = "マーク"
        Me.lblTitle28.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtMark
        '
        Me.txtMark.Location = New System.Drawing.Point(563, 183)
        Me.txtMark.Name = "txtMark"
        Me.txtMark.Size = New System.Drawing.Size(300, 21)
        Me.txtMark.TabIndex = 40
        '
        'lblTitle29
        '
        Me.lblTitle29.Location = New System.Drawing.Point(448, 210)
        Me.lblTitle29.Name = "lblTitle29"
        Me.lblTitle29.Size = New System.Drawing.Size(110, 19)
        Me.lblTitle29.Text = "商品区分１"
        Me.lblTitle29.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtHinKbn1
        '
        Me.txtHinKbn1.Location = New System.Drawing.Point(563, 208)
        Me.txtHinKbn1.Name = "txtHinKbn1"
        Me.txtHinKbn1.Size = New System.Drawing.Size(300, 21)
        Me.txtHinKbn1.TabIndex = 41
        '
        'lblTitle30
        '
        Me.lblTitle30.Location = New System.Drawing.Point(448, 235)
        Me.lblTitle30.Name = "lblTitle30"
        Me.lblTitle30.Size = New System.Drawing.Size(110, 19)
        Me.lblTitle30.Text = "商品区分２"
        Me.lblTitle30.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtHinKbn2
        '
        Me.txtHinKbn2.Location = New System.Drawing.Point(563, 233)
        Me.txtHinKbn2.Name = "txtHinKbn2"
        Me.txtHinKbn2.Size = New System.Drawing.Size(300, 21)
        Me.txtHinKbn2.TabIndex = 42
        '
        'lblTitle31
        '
        Me.lblTitle31.Location = New System.Drawing.Point(448, 260)
        Me.lblTitle31.Name = "lblTitle31"
        Me.lblTitle31.Size = New System.Drawing.Size(110, 19)
        Me.lblTitle31.Text = "商品区分３"
        Me.lblTitle31.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtHinKbn3
        '
        Me.txtHinKbn3.Location = New System.Drawing.Point(563, 258)
        Me.txtHinKbn3.Name = "txtHinKbn3"
        Me.txtHinKbn3.Size = New System.Drawing.Size(300, 21)
        Me.txtHinKbn3.TabIndex = 43
        '
        'lblTitle32
        '
        Me.lblTitle32.Location = New System.Drawing.Point(448, 285)
        Me.lblTitle32.Name = "lblTitle32"
        Me.lblTitle32.Size = New System.Drawing.Size(110, 19)
        Me.lblTitle32.Text = "商品区分４"
        Me.lblTitle32.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtHinKbn4
        '
        Me.txtHinKbn4.Location = New System.Drawing.Point(563, 283)
        Me.txtHinKbn4.Name = "txtHinKbn4"
        Me.txtHinKbn4.Size = New System.Drawing.Size(300, 21)
        Me.txtHinKbn4.TabIndex = 44
        '
        'lblTitle33
        '
        Me.lblTitle33.Location = New System.Drawing.Point(448, 310)
        Me.lblTitle33.Name = "lblTitle33"
        Me.lblTitle33.Size = New System.Drawing.Size(110, 19)
        Me.lblTitle33.Text = "商品区分５"
        Me.lblTitle33.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtHinKbn5
        '
        Me.txtHinKbn5.Location = New System.Drawing.Point(563, 308)
        Me.txtHinKbn5.Name = "txtHinKbn5"
        Me.txtHinKbn5.Size = New System.Drawing.Size(300, 21)
        Me.txtHinKbn5.TabIndex = 45
        '
        'lblTitle34
        '
        Me.lblTitle34.Location = New System.Drawing.Point(448, 335)
        Me.lblTitle34.Name = "lblTitle34"
        Me.lblTitle34.Size = New System.Drawing.Size(110, 19)
        Me.lblTitle34.Text = "商品分類１"
        Me.lblTitle34.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtHinBnrCd1
        '
        Me.txtHinBnrCd1.Location = New System.Drawing.Point(563, 333)
        Me.txtHinBnrCd1.Name = "txtHinBnrCd1"
        Me.txtHinBnrCd1.Size = New System.Drawing.Size(300, 21)
        Me.txtHinBnrCd1.TabIndex = 46
        '
        'lblTitle35
        '
        Me.lblTitle35.Location = New System.Drawing.Point(448, 360)
        Me.lblTitle35.Name = "lblTitle35"
        Me.lblTitle35.Size = New System.Drawing.Size(110, 19)
        Me.lblTitle35.Text = "商品分類２"
        Me.lblTitle35.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtHinBnrCd2
        '
        Me.txtHinBnrCd2.Location = New System.Drawing.Point(563, 358)
        Me.txtHinBnrCd2.Name = "txtHinBnrCd2"
        Me.txtHinBnrCd2.Size = New System.Drawing.Size(300, 21)
        Me.txtHinBnrCd2.TabIndex = 47
        '
        'lblTitle36
        '
        Me.lblTitle36.Location = New System.Drawing.Point(448, 385)
        Me.lblTitle36.Name = "lblTitle36"
        Me.lblTitle36.Size = New System.Drawing.Size(110, 19)
        Me.lblTitle36.Text = "商品分類３"
        Me.lblTitle36.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtHinBnrCd3
        '
        Me.txtHinBnrCd3.Location = New System.Drawing.Point(563, 383)
        Me.txtHinBnrCd3.Name = "txtHinBnrCd3"
        Me.txtHinBnrCd3.Size = New System.Drawing.Size(300, 21)
        Me.txtHinBnrCd3.TabIndex = 48
        '
        'lblTitle37
        '
        Me.lblTitle37.Location = New System.Drawing.Point(448, 410)
        Me.lblTitle37.Name = "lblTitle37"
        Me.lblTitle37.Size = New System.Drawing.Size(110, 19)
        Me.lblTitle37.Text = "商品分類４"
        Me.lblTitle37.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtHinBnrCd4
        '
        Me.txtHinBnrCd4.Location = New System.Drawing.Point(563, 408)
        Me.txtHinBnrCd4.Name = "txtHinBnrCd4"
        Me.txtHinBnrCd4.Size = New System.Drawing.Size(300, 21)
        Me.txtHinBnrCd4.TabIndex = 49
        '
        'lblTitle38
        '
        Me.lblTitle38.Location = New System.Drawing.Point(448, 435)
        Me.lblTitle38.Name = "lblTitle38"
        Me.lblTitle38.Size = New System.Drawing.Size(110, 19)
        Me.lblTitle38.Text = "商品分類５"
        Me.lblTitle38.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtHinBnrCd5
        '
        Me.txtHinBnrCd5.Location = New System.Drawing.Point(563, 433)
        Me.txtHinBnrCd5.Name = "txtHinBnrCd5"
        Me.txtHinBnrCd5.Size = New System.Drawing.Size(300, 21)
        Me.txtHinBnrCd5.TabIndex = 50
        '
        'lblTitle39
        '
        Me.lblTitle39.Location = New System.Drawing.Point(448, 460)
        Me.lblTitle39.Name = "lblTitle39"
        Me.lblTitle39.Size = New System.Drawing.Size(110, 19)
        Me.lblTitle39.Text = "商品分類６"
        Me.lblTitle39.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtHinBnrCd6
        '
        Me.txtHinBnrCd6.Location = New System.Drawing.Point(563, 458)
        Me.txtHinBnrCd6.Name = "txtHinBnrCd6"
        Me.txtHinBnrCd6.Size = New System.Drawing.Size(300, 21)
        Me.txtHinBnrCd6.TabIndex = 51
        '
        'pnlJoken
        '
        Me.pnlJoken.Controls.Add(Me.lblTitle1)
        Me.pnlJoken.Controls.Add(Me.txtDenNoFr)
        Me.pnlJoken.Controls.Add(Me.txtDenNoTo)
        Me.pnlJoken.Controls.Add(Me.lblTitle2)
        Me.pnlJoken.Controls.Add(Me.txtSyoriKbn)
        Me.pnlJoken.Controls.Add(Me.lblTitle3)
        Me.pnlJoken.Controls.Add(Me.txtSyuSoukoCd)
        Me.pnlJoken.Controls.Add(Me.lblTitle4)
        Me.pnlJoken.Controls.Add(Me.txtNyuSoukoCd)
        Me.pnlJoken.Controls.Add(Me.lblTitle5)
        Me.pnlJoken.Controls.Add(Me.txtJigyouCd)
        Me.pnlJoken.Controls.Add(Me.lblTitle6)
        Me.pnlJoken.Controls.Add(Me.txtBukaCd)
        Me.pnlJoken.Controls.Add(Me.lblTitle7)
        Me.pnlJoken.Controls.Add(Me.txtTanCd)
        Me.pnlJoken.Controls.Add(Me.lblTitle8)
        Me.pnlJoken.Controls.Add(Me.txtIdoSoukoCd)
        Me.pnlJoken.Controls.Add(Me.lblTitle9)
        Me.pnlJoken.Controls.Add(Me.txtTekiyou_Like)
        Me.pnlJoken.Controls.Add(Me.lblTitle10)
        Me.pnlJoken.Controls.Add(Me.txtInpmanCd)
        Me.pnlJoken.Controls.Add(Me.lblTitle11)
        Me.pnlJoken.Controls.Add(Me.txtChgYmdFr)
        Me.pnlJoken.Controls.Add(Me.txtChgYmdTo)
        Me.pnlJoken.Controls.Add(Me.lblTitle12)
        Me.pnlJoken.Controls.Add(Me.txtDenkuCd)
        Me.pnlJoken.Controls.Add(Me.lblTitle13)
        Me.pnlJoken.Controls.Add(Me.txtHinCdFr)
        Me.pnlJoken.Controls.Add(Me.lblTitle14)
        Me.pnlJoken.Controls.Add(Me.txtHinmei_Like)
        Me.pnlJoken.Controls.Add(Me.lblTitle15)
        Me.pnlJoken.Controls.Add(Me.txtHinNm2_Like)
        Me.pnlJoken.Controls.Add(Me.lblTitle16)
        Me.pnlJoken.Controls.Add(Me.txtSellByYmdFr)
        Me.pnlJoken.Controls.Add(Me.txtSellByYmdTo)
        Me.pnlJoken.Controls.Add(Me.lblTitle17)
        Me.pnlJoken.Controls.Add(Me.txtIriSurFr)
        Me.pnlJoken.Controls.Add(Me.txtIriSurTo)
        Me.pnlJoken.Controls.Add(Me.lblTitle18)
        Me.pnlJoken.Controls.Add(Me.txtCaseSurFr)
        Me.pnlJoken.Controls.Add(Me.txtCaseSurTo)
        Me.pnlJoken.Controls.Add(Me.lblTitle19)
        Me.pnlJoken.Controls.Add(Me.txtHinSyuCd)
        Me.pnlJoken.Controls.Add(Me.lblTitle20)
        Me.pnlJoken.Controls.Add(Me.txtJurFr)
        Me.pnlJoken.Controls.Add(Me.txtJurTo)
        Me.pnlJoken.Controls.Add(Me.lblTitle21)
        Me.pnlJoken.Controls.Add(Me.txtSurFr)
        Me.pnlJoken.Controls.Add(Me.txtSurTo)
        Me.pnlJoken.Controls.Add(Me.lblTitle22)
        Me.pnlJoken.Controls.Add(Me.txtTankaFr)
        Me.pnlJoken.Controls.Add(Me.txtTankaTo)
        Me.pnlJoken.Controls.Add(Me.lblTitle23)
        Me.pnlJoken.Controls.Add(Me.txtKinFr)
        Me.pnlJoken.Controls.Add(Me.txtKinTo)
        Me.pnlJoken.Controls.Add(Me.lblTitle24)
        Me.pnlJoken.Controls.Add(Me.txtJyuNoFr)
        Me.pnlJoken.Controls.Add(Me.txtJyuNoTo)
        Me.pnlJoken.Controls.Add(Me.lblTitle25)
        Me.pnlJoken.Controls.Add(Me.txtLotNoFr)
        Me.pnlJoken.Controls.Add(Me.txtLotNoTo)
        Me.pnlJoken.Controls.Add(Me.lblTitle26)
        Me.pnlJoken.Controls.Add(Me.txtLotRenbanFr)
        Me.pnlJoken.Controls.Add(Me.txtLotRenbanTo)
        Me.pnlJoken.Controls.Add(Me.lblTitle27)
        Me.pnlJoken.Controls.Add(Me.txtBikou_Like)
        Me.pnlJoken.Controls.Add(Me.lblTitle28)
        Me.pnlJoken.Controls.Add(Me.txtMark)
        Me.pnlJoken.Controls.Add(Me.lblTitle29)
        Me.pnlJoken.Controls.Add(Me.txtHinKbn1)
        Me.pnlJoken.Controls.Add(Me.lblTitle30)
        Me.pnlJoken.Controls.Add(Me.txtHinKbn2)
        Me.pnlJoken.Controls.Add(Me.lblTitle31)
        Me.pnlJoken.Controls.Add(Me.txtHinKbn3)
        Me.pnlJoken.Controls.Add(Me.lblTitle32)
        Me.pnlJoken.Controls.Add(Me.txtHinKbn4)
        Me.pnlJoken.Controls.Add(Me.lblTitle33)
        Me.pnlJoken.Controls.Add(Me.txtHinKbn5)
        Me.pnlJoken.Controls.Add(Me.lblTitle34)
        Me.pnlJoken.Controls.Add(Me.txtHinBnrCd1)
        Me.pnlJoken.Controls.Add(Me.lblTitle35)
        Me.pnlJoken.Controls.Add(Me.txtHinBnrCd2)
        Me.pnlJoken.Controls.Add(Me.lblTitle36)
        Me.pnlJoken.Controls.Add(Me.txtHinBnrCd3)
        Me.pnlJoken.Controls.Add(Me.lblTitle37)
        Me.pnlJoken.Controls.Add(Me.txtHinBnrCd4)
        Me.pnlJoken.Controls.Add(Me.lblTitle38)
        Me.pnlJoken.Controls.Add(Me.txtHinBnrCd5)
        Me.pnlJoken.Controls.Add(Me.lblTitle39)
        Me.pnlJoken.Controls.Add(Me.txtHinBnrCd6)
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(700, 590)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(90, 28)
        Me.btnOk.TabIndex = 3
        Me.btnOk.Text = "OK(F5)"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(800, 590)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(90, 28)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "キャンセル"
        '
        'SearchConditionDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(900, 625)
        Me.Controls.Add(Me.lblJoken)
        Me.Controls.Add(Me.cboJoken)
        Me.Controls.Add(Me.btnHozonUwagaki)
        Me.Controls.Add(Me.pnlJoken)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_LZ01_002"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "入出庫明細表 詳細設定"
        Me.pnlJoken.ResumeLayout(False)
        Me.pnlJoken.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lblJoken As System.Windows.Forms.Label
    Friend WithEvents cboJoken As Ctl_GcColorCombo
    Friend WithEvents btnHozonUwagaki As System.Windows.Forms.Button
    Friend WithEvents pnlJoken As System.Windows.Forms.Panel
    Friend WithEvents lblTitle1 As System.Windows.Forms.Label
    Friend WithEvents lblTitle2 As System.Windows.Forms.Label
    Friend WithEvents lblTitle3 As System.Windows.Forms.Label
    Friend WithEvents lblTitle4 As System.Windows.Forms.Label
    Friend WithEvents lblTitle5 As System.Windows.Forms.Label
    Friend WithEvents lblTitle6 As System.Windows.Forms.Label
    Friend WithEvents lblTitle7 As System.Windows.Forms.Label
    Friend WithEvents lblTitle8 As System.Windows.Forms.Label
    Friend WithEvents lblTitle9 As System.Windows.Forms.Label
    Friend WithEvents lblTitle10 As System.Windows.Forms.Label
    Friend WithEvents lblTitle11 As System.Windows.Forms.Label
    Friend WithEvents lblTitle12 As System.Windows.Forms.Label
    Friend WithEvents lblTitle13 As System.Windows.Forms.Label
    Friend WithEvents lblTitle14 As System.Windows.Forms.Label
    Friend WithEvents lblTitle15 As System.Windows.Forms.Label
    Friend WithEvents lblTitle16 As System.Windows.Forms.Label
    Friend WithEvents lblTitle17 As System.Windows.Forms.Label
    Friend WithEvents lblTitle18 As System.Windows.Forms.Label
    Friend WithEvents lblTitle19 As System.Windows.Forms.Label
    Friend WithEvents lblTitle20 As System.Windows.Forms.Label
    Friend WithEvents lblTitle21 As System.Windows.Forms.Label
    Friend WithEvents lblTitle22 As System.Windows.Forms.Label
    Friend WithEvents lblTitle23 As System.Windows.Forms.Label
    Friend WithEvents lblTitle24 As System.Windows.Forms.Label
    Friend WithEvents lblTitle25 As System.Windows.Forms.Label
    Friend WithEvents lblTitle26 As System.Windows.Forms.Label
    Friend WithEvents lblTitle27 As System.Windows.Forms.Label
    Friend WithEvents lblTitle28 As System.Windows.Forms.Label
    Friend WithEvents lblTitle29 As System.Windows.Forms.Label
    Friend WithEvents lblTitle30 As System.Windows.Forms.Label
    Friend WithEvents lblTitle31 As System.Windows.Forms.Label
    Friend WithEvents lblTitle32 As System.Windows.Forms.Label
    Friend WithEvents lblTitle33 As System.Windows.Forms.Label
    Friend WithEvents lblTitle34 As System.Windows.Forms.Label
    Friend WithEvents lblTitle35 As System.Windows.Forms.Label
    Friend WithEvents lblTitle36 As System.Windows.Forms.Label
    Friend WithEvents lblTitle37 As System.Windows.Forms.Label
    Friend WithEvents lblTitle38 As System.Windows.Forms.Label
    Friend WithEvents lblTitle39 As System.Windows.Forms.Label
    Friend WithEvents txtDenNoFr As System.Windows.Forms.TextBox
    Friend WithEvents txtDenNoTo As System.Windows.Forms.TextBox
    Friend WithEvents txtSyoriKbn As System.Windows.Forms.TextBox
    Friend WithEvents txtSyuSoukoCd As System.Windows.Forms.TextBox
    Friend WithEvents txtNyuSoukoCd As System.Windows.Forms.TextBox
    Friend WithEvents txtJigyouCd As System.Windows.Forms.TextBox
    Friend WithEvents txtBukaCd As System.Windows.Forms.TextBox
    Friend WithEvents txtTanCd As System.Windows.Forms.TextBox
    Friend WithEvents txtIdoSoukoCd As System.Windows.Forms.TextBox
    Friend WithEvents txtTekiyou_Like As System.Windows.Forms.TextBox
    Friend WithEvents txtInpmanCd As System.Windows.Forms.TextBox
    Friend WithEvents txtChgYmdFr As System.Windows.Forms.TextBox
    Friend WithEvents txtChgYmdTo As System.Windows.Forms.TextBox
    Friend WithEvents txtDenkuCd As System.Windows.Forms.TextBox
    Friend WithEvents txtHinCdFr As System.Windows.Forms.TextBox
    Friend WithEvents txtHinmei_Like As System.Windows.Forms.TextBox
    Friend WithEvents txtHinNm2_Like As System.Windows.Forms.TextBox
    Friend WithEvents txtSellByYmdFr As System.Windows.Forms.TextBox
    Friend WithEvents txtSellByYmdTo As System.Windows.Forms.TextBox
    Friend WithEvents txtIriSurFr As System.Windows.Forms.TextBox
    Friend WithEvents txtIriSurTo As System.Windows.Forms.TextBox
    Friend WithEvents txtCaseSurFr As System.Windows.Forms.TextBox
    Friend WithEvents txtCaseSurTo As System.Windows.Forms.TextBox
    Friend WithEvents txtHinSyuCd As System.Windows.Forms.TextBox
    Friend WithEvents txtJurFr As System.Windows.Forms.TextBox
    Friend WithEvents txtJurTo As System.Windows.Forms.TextBox
    Friend WithEvents txtSurFr As System.Windows.Forms.TextBox
    Friend WithEvents txtSurTo As System.Windows.Forms.TextBox
    Friend WithEvents txtTankaFr As System.Windows.Forms.TextBox
    Friend WithEvents txtTankaTo As System.Windows.Forms.TextBox
    Friend WithEvents txtKinFr As System.Windows.Forms.TextBox
    Friend WithEvents txtKinTo As System.Windows.Forms.TextBox
    Friend WithEvents txtJyuNoFr As System.Windows.Forms.TextBox
    Friend WithEvents txtJyuNoTo As System.Windows.Forms.TextBox
    Friend WithEvents txtLotNoFr As System.Windows.Forms.TextBox
    Friend WithEvents txtLotNoTo As System.Windows.Forms.TextBox
    Friend WithEvents txtLotRenbanFr As System.Windows.Forms.TextBox
    Friend WithEvents txtLotRenbanTo As System.Windows.Forms.TextBox
    Friend WithEvents txtBikou_Like As System.Windows.Forms.TextBox
    Friend WithEvents txtMark As System.Windows.Forms.TextBox
    Friend WithEvents txtHinKbn1 As System.Windows.Forms.TextBox
    Friend WithEvents txtHinKbn2 As System.Windows.Forms.TextBox
    Friend WithEvents txtHinKbn3 As System.Windows.Forms.TextBox
    Friend WithEvents txtHinKbn4 As System.Windows.Forms.TextBox
    Friend WithEvents txtHinKbn5 As System.Windows.Forms.TextBox
    Friend WithEvents txtHinBnrCd1 As System.Windows.Forms.TextBox
    Friend WithEvents txtHinBnrCd2 As System.Windows.Forms.TextBox
    Friend WithEvents txtHinBnrCd3 As System.Windows.Forms.TextBox
    Friend WithEvents txtHinBnrCd4 As System.Windows.Forms.TextBox
    Friend WithEvents txtHinBnrCd5 As System.Windows.Forms.TextBox
    Friend WithEvents txtHinBnrCd6 As System.Windows.Forms.TextBox
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
