Option Strict Off
Option Explicit On

''' <summary>
''' 入出庫明細表 詳細設定。MDL_LZ01_Main.m_Joken の抽出条件を表示・編集し、OK で m_Joken に戻す。
''' 上書き保存は条件名のまま C15_UNYO へ保存する（既定の条件は保存不可）。
''' </summary>
Public Class SearchConditionDialog

    Public Sub New(ByVal PI_JokenNm As String)

        InitializeComponent()

        cboJoken.Items.Clear()
        cboJoken.AddList(PI_JokenNm, "")
        cboJoken.SelectedIndex = 0

        btnHozonUwagaki.Enabled = Not FK12_Joken.CheckIsDefaultJoken(PI_JokenNm, MDL_LZ01_Main.m_defaultJoken)

        GetSyosaiJoken()

    End Sub

    ''' <summary>m_Joken の条件を画面へ</summary>
    Private Sub GetSyosaiJoken()
        With MDL_LZ01_Main.m_Joken
            txtDenNoFr.Text = .DenNoFr
            txtDenNoTo.Text = .DenNoTo
            txtSyoriKbn.Text = .SyoriKbn
            txtSyuSoukoCd.Text = .SyuSoukoCd
            txtNyuSoukoCd.Text = .NyuSoukoCd
            txtJigyouCd.Text = .JigyouCd
            txtBukaCd.Text = .BukaCd
            txtTanCd.Text = .TanCd
            txtIdoSoukoCd.Text = .IdoSoukoCd
            txtTekiyou_Like.Text = .Tekiyou_Like
            txtInpmanCd.Text = .InpmanCd
            txtChgYmdFr.Text = .ChgYmdFr
            txtChgYmdTo.Text = .ChgYmdTo
            txtDenkuCd.Text = .DenkuCd
            txtHinCdFr.Text = .HinCdFr
            txtHinmei_Like.Text = .Hinmei_Like
            txtHinNm2_Like.Text = .HinNm2_Like
            txtSellByYmdFr.Text = .SellByYmdFr
            txtSellByYmdTo.Text = .SellByYmdTo
            txtIriSurFr.Text = .IriSurFr
            txtIriSurTo.Text = .IriSurTo
            txtCaseSurFr.Text = .CaseSurFr
            txtCaseSurTo.Text = .CaseSurTo
            txtHinSyuCd.Text = .HinSyuCd
            txtJurFr.Text = .JurFr
            txtJurTo.Text = .JurTo
            txtSurFr.Text = .SurFr
            txtSurTo.Text = .SurTo
            txtTankaFr.Text = .TankaFr
            txtTankaTo.Text = .TankaTo
            txtKinFr.Text = .KinFr
            txtKinTo.Text = .KinTo
            txtJyuNoFr.Text = .JyuNoFr
            txtJyuNoTo.Text = .JyuNoTo
            txtLotNoFr.Text = .LotNoFr
            txtLotNoTo.Text = .LotNoTo
            txtLotRenbanFr.Text = .LotRenbanFr
            txtLotRenbanTo.Text = .LotRenbanTo
            txtBikou_Like.Text = .Bikou_Like
            txtMark.Text = .Mark
            txtHinKbn1.Text = .HinKbn1
            txtHinKbn2.Text = .HinKbn2
            txtHinKbn3.Text = .HinKbn3
            txtHinKbn4.Text = .HinKbn4
            txtHinKbn5.Text = .HinKbn5
            txtHinBnrCd1.Text = .HinBnrCd1
            txtHinBnrCd2.Text = .HinBnrCd2
            txtHinBnrCd3.Text = .HinBnrCd3
            txtHinBnrCd4.Text = .HinBnrCd4
            txtHinBnrCd5.Text = .HinBnrCd5
            txtHinBnrCd6.Text = .HinBnrCd6
        End With
    End Sub

    ''' <summary>画面の条件を m_Joken へ</summary>
    Private Sub SetSyosaiJoken()
        With MDL_LZ01_Main.m_Joken
            .JokenNm = cboJoken.SelectedItem.Text
            .DenNoFr = Trim(txtDenNoFr.Text)
            .DenNoTo = Trim(txtDenNoTo.Text)
            .SyoriKbn = Trim(txtSyoriKbn.Text)
            .SyuSoukoCd = Trim(txtSyuSoukoCd.Text)
            .NyuSoukoCd = Trim(txtNyuSoukoCd.Text)
            .JigyouCd = Trim(txtJigyouCd.Text)
            .BukaCd = Trim(txtBukaCd.Text)
            .TanCd = Trim(txtTanCd.Text)
            .IdoSoukoCd = Trim(txtIdoSoukoCd.Text)
            .Tekiyou_Like = Trim(txtTekiyou_Like.Text)
            .InpmanCd = Trim(txtInpmanCd.Text)
            .ChgYmdFr = Trim(txtChgYmdFr.Text)
            .ChgYmdTo = Trim(txtChgYmdTo.Text)
            .DenkuCd = Trim(txtDenkuCd.Text)
            .HinCdFr = Trim(txtHinCdFr.Text)
            .Hinmei_Like = Trim(txtHinmei_Like.Text)
            .HinNm2_Like = Trim(txtHinNm2_Like.Text)
            .SellByYmdFr = Trim(txtSellByYmdFr.Text)
            .SellByYmdTo = Trim(txtSellByYmdTo.Text)
            .IriSurFr = Trim(txtIriSurFr.Text)
            .IriSurTo = Trim(txtIriSurTo.Text)
            .CaseSurFr = Trim(txtCaseSurFr.Text)
            .CaseSurTo = Trim(txtCaseSurTo.Text)
            .HinSyuCd = Trim(txtHinSyuCd.Text)
            .JurFr = Trim(txtJurFr.Text)
            .JurTo = Trim(txtJurTo.Text)
            .SurFr = Trim(txtSurFr.Text)
            .SurTo = Trim(txtSurTo.Text)
            .TankaFr = Trim(txtTankaFr.Text)
            .TankaTo = Trim(txtTankaTo.Text)
            .KinFr = Trim(txtKinFr.Text)
            .KinTo = Trim(txtKinTo.Text)
            .JyuNoFr = Trim(txtJyuNoFr.Text)
            .JyuNoTo = Trim(txtJyuNoTo.Text)
            .LotNoFr = Trim(txtLotNoFr.Text)
            .LotNoTo = Trim(txtLotNoTo.Text)
            .LotRenbanFr = Trim(txtLotRenbanFr.Text)
            .LotRenbanTo = Trim(txtLotRenbanTo.Text)
            .Bikou_Like = Trim(txtBikou_Like.Text)
            .Mark = Trim(txtMark.Text)
            .HinKbn1 = Trim(txtHinKbn1.Text)
            .HinKbn2 = Trim(txtHinKbn2.Text)
            .HinKbn3 = Trim(txtHinKbn3.Text)
            .HinKbn4 = Trim(txtHinKbn4.Text)
            .HinKbn5 = Trim(txtHinKbn5.Text)
            .HinBnrCd1 = Trim(txtHinBnrCd1.Text)
            .HinBnrCd2 = Trim(txtHinBnrCd2.Text)
            .HinBnrCd3 = Trim(txtHinBnrCd3.Text)
            .HinBnrCd4 = Trim(txtHinBnrCd4.Text)
            .HinBnrCd5 = Trim(txtHinBnrCd5.Text)
            .HinBnrCd6 = Trim(txtHinBnrCd6.Text)
        End With
    End Sub

    Private Sub SearchConditionDialog_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                e.Handled = True
                btnCancel_Click(Nothing, Nothing)
            Case Keys.F5
                e.Handled = True
                btnOk_Click(Nothing, Nothing)
        End Select
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        SetSyosaiJoken()
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnHozonUwagaki_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHozonUwagaki.Click
        Dim strErrMsg As String = ""
        Try
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            SetSyosaiJoken()
            FK01.FK01_WriteOpeLog("条件上書", cboJoken.SelectedItem.Text)
            MovementReportModule.SaveUserJoken(cboJoken.SelectedItem.Text, MDL_LZ01_Main.m_Joken, strErrMsg)

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strErrMsg <> "" Then MessageBox.Show(strErrMsg, "入出庫明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

End Class
