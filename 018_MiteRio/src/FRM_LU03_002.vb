' Edits the module-level m_Joken for the estimate list. The constructor fills the lookup combos,
' then GetSyosaiJoken copies each condition into the controls. OK runs SetSyosaiJoken to copy them
' back before closing. The combos must be filled first, because GetSyosaiJoken selects items in
' them from the stored codes. The save, overwrite and delete buttons go through the shared
' HozonBtnClick with two callbacks. Because SaveJoken writes the screen into m_Joken before
' saving, those changes remain even if the dialog is then cancelled.
Imports MiteRio.JokenDialogCom

''' <summary>
''' 見積明細表 詳細設定（FRM_LU03_002）。デザイナー部分だけが残っていたフォームの処理部分。
''' FRM_LU03_001 の 詳細設定 から New(条件名) で開かれ、m_Joken の抜粋条件を表示し、
''' OK(F5) で画面の条件を m_Joken に戻す。出力項目・行形式・集計種別は m_Joken のまま残す。
''' </summary>
Partial Public Class FRM_LU03_002
    Inherits System.Windows.Forms.Form

    Public Sub New(ByVal PI_JokenNm As String)

        ' この呼び出しは、Windows フォーム デザイナーで必要です。
        InitializeComponent()

        Dim strMsg As String = ""
        Try
            'コンボボックスセット
            SetSortCombo(cboKey1, cboKey2, cboKey3)
            FK04_SetCombo_Jigyou(True, strMsg, cboJigyou, cboTokJigyou)
            FK04_SetCombo_Denku_2(True, "C", "ON", strMsg, cboDenkuRm) '見積の伝区
            FK04_SetCombo_HinSyu(True, "A", strMsg, cboHinSyuRm)
            FK04_SetCombo_KazeiSir(True, strMsg, cboKazeiRm)
            ' コンボの読込みメッセージは表示しない（条件は空欄のまま選べる）
            strMsg = ""

            ' The list is rebuilt with just the passed name and an empty tag. Selecting index 0
            ' makes SetSyosaiJoken read that name back as JokenNm.
            cboJoken.Items.Clear()
            cboJoken.AddList(PI_JokenNm, "")
            cboJoken.SelectedIndex = 0

            GetSyosaiJoken()
            SetHozonBtn(cboJoken, m_defaultJoken, btnHozonUwagaki, btnHozonSakujo)
            Me.ActiveControl = cboJoken

        Catch ex As Exception
            ' The constructor only reads m_Joken, so an Abort here leaves the conditions as they
            ' were.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

    ''' <summary>m_Joken の条件を画面へ</summary>
    Private Sub GetSyosaiJoken()
        With m_Joken
            ' Keys 1 to 3 are the sort items. GokeiOn(1) to GokeiOn(3) are the subtotal switches
            ' for those keys, and GokeiOn(0) is the grand total.
            FK04_GetComboSelectIndex(cboKey1, .Key(1), True, 0, 0)
            FK04_GetComboSelectIndex(cboKey2, .Key(2), True, 0, 0)
            FK04_GetComboSelectIndex(cboKey3, .Key(3), True, 0, 0)
            chkGokeiOn1.Checked = .GokeiOn(1)
            chkGokeiOn2.Checked = .GokeiOn(2)
            chkGokeiOn3.Checked = .GokeiOn(3)
            chkSouGokeiOn.Checked = .GokeiOn(0)
            lblSyukeiType.Text = If(.SyukeiGokei, "合計表", "明細表")
            ' Shown as a label only; any LineCount other than 1 reads as the two-row layout.
            lblLineCount.Text = If(.LineCount = 1, "１行形式", "２行形式")
            chkMeisaiMemoOn.Checked = .MeisaiMemo
            chkMeisaiLossOn.Checked = .MeisaiLoss
            chkMeisaiKeiOn.Checked = .MeisaiKei
            chkZeiKomi.Checked = .ZeiKomi

            '出力項目（表示のみ。１行形式は Sheet1、２行形式は Sheet2）
            spdOutputItem.ActiveSheetIndex = .LineCount - 1
            ' Inside this inner With the dot refers to the sheet, so the conditions are reached
            ' through m_Joken by name.
            With spdOutputItem.ActiveSheet
                ' The column count follows Hyoji_1. In the two-row layout Hyoji_2 is read by the
                ' same index, so it needs at least as many items, and both rows share each
                ' column's width.
                .ColumnCount = m_Joken.Hyoji_1.Count
                For i As Integer = 0 To m_Joken.Hyoji_1.Count - 1
                    .Cells(0, i).Text = m_Joken.Hyoji_1(i).JpnNm
                    If m_Joken.LineCount = 2 Then .Cells(1, i).Text = m_Joken.Hyoji_2(i).JpnNm
                    .Columns(i).Width = m_Joken.Hyoji_1(i).cellWidth
                Next
            End With

            '抜粋条件(基本情報)
            chkMitStateKari.Checked = .MitStateKari
            chkMitStateMitumori.Checked = .MitStateMitumori
            chkMitStateSittyu.Checked = .MitStateSittyu
            chkJyuRelay_Ari.Checked = .JyuRelay_Ari
            chkJyuRelay_Nasi.Checked = .JyuRelay_Nasi
            txtMitNoFr.Text = .MitNoFr
            txtMitNoTo.Text = .MitNoTo
            FK04_GetComboSelectIndex(cboJigyou, .JigyouCd, True, 0, 0)
            SetCd(txtBukaCd, .BukaCd)
            SetCd(txtTanCd, .TanCd)
            SetCd(txtTokskCd, .TokskCd)
            SetCd(txtNounyuCd, .NounyuCd)
            txtShipVia.Text = .ShipVia_Like
            txtVesselName.Text = .VesselName_Like
            SetCd(txtTukaCd, .TukaCd)
            SetNum(txtRateFr, .RateFr)
            SetNum(txtRateTo, .RateTo)
            txtGotantou.Text = .Gotantou_Like
            txtKenmei.Text = .Kenmei_Like
            txtTekiyou.Text = .Tekiyou_Like
            txtMemo.Text = .Memo_Like
            txtNounyuKigen.Text = .NounyuKigen_Like
            txtNounyuBasyo.Text = .NounyuBasyo_Like
            txtTorihiki.Text = .Torihiki_Like
            txtYukoKigen.Text = .YukoKigen_Like
            SetCd(txtInpman, .InpmanCd)
            txtChgYmdFr.Text = .ChgYmdFr
            txtChgYmdTo.Text = .ChgYmdTo

            '抜粋条件(明細情報)
            FK04_GetComboSelectIndex(cboDenkuRm, .DenkuCd, True, 0, 0)
            SetCd(txtSoukoCd, .SoukoCd)
            SetCd(txtHinCdFr, .HinCdFr)
            SetCd(txtHinCdTo, .HinCdTo)
            txtHinmei.Text = .Hinmei_Like
            txtKikaku.Text = .HinNm2_Like
            SetNum(txtIriSurFr, .IriSurFr)
            SetNum(txtIriSurTo, .IriSurTo)
            SetNum(txtCaseSurFr, .CaseSurFr)
            SetNum(txtCaseSurTo, .CaseSurTo)
            SetNum(txtJurFr, .JurFr)
            SetNum(txtJurTo, .JurTo)
            FK04_GetComboSelectIndex(cboHinSyuRm, .HinSyuCd, True, 0, 0)
            FK04_GetComboSelectIndex(cboKazeiRm, .KazeiCd, True, 0, 0)
            SetNum(txtSurFr, .SurFr)
            SetNum(txtSurTo, .SurTo)
            SetNum(txtTankaFr, .TankaFr)
            SetNum(txtTankaTo, .TankaTo)
            SetNum(txtKinFr, .KinFr)
            SetNum(txtKinTo, .KinTo)
            SetNum(txtGaiTankaFr, .GaiTankaFr)
            SetNum(txtGaiTankaTo, .GaiTankaTo)
            SetNum(txtGaiKinFr, .GaiKinFr)
            SetNum(txtGaiKinTo, .GaiKinTo)
            SetCd(txtSirskCd, .SirskCd)
            txtBikou.Text = .Bikou_Like
            ' Mark "1" checks with-mark and "0" checks without. Any other value, including empty,
            ' checks all, which SetSyosaiJoken writes back as an empty string.
            If .Mark = "1" Then
                radMarkAri.Checked = True
            ElseIf .Mark = "0" Then
                radMarkNasi.Checked = True
            Else
                radMarkAll.Checked = True
            End If

            '抜粋条件(その他)
            txtTokskKbn1.Text = .TokskKbn1
            txtTokskKbn2.Text = .TokskKbn2
            txtTokskKbn3.Text = .TokskKbn3
            txtTokskKbn4.Text = .TokskKbn4
            txtTokskKbn5.Text = .TokskKbn5
            SetCd(txtTokBnrCd1, .TokskBnrCd1)
            SetCd(txtTokBnrCd2, .TokskBnrCd2)
            SetCd(txtTokBnrCd3, .TokskBnrCd3)
            SetCd(txtTokBnrCd4, .TokskBnrCd4)
            SetCd(txtTokBnrCd5, .TokskBnrCd5)
            txtTokSime.Text = .TokskSime
            FK04_GetComboSelectIndex(cboTokJigyou, .TokJigyouCd, True, 0, 0)
            SetCd(txtTokBukaCd, .TokBukaCd)
            SetCd(txtTokTanCd, .TokTanCd)
            chkGaikoku_Uti.Checked = .GaikokuFl_Uti
            chkGaikoku_Soto.Checked = .GaikokuFl_Soto
            txtHinKbn1.Text = .HinKbn1
            txtHinKbn2.Text = .HinKbn2
            txtHinKbn3.Text = .HinKbn3
            txtHinKbn4.Text = .HinKbn4
            txtHinKbn5.Text = .HinKbn5
            SetCd(txtHinBnrCd1, .HinBnrCd1)
            SetCd(txtHinBnrCd2, .HinBnrCd2)
            SetCd(txtHinBnrCd3, .HinBnrCd3)
            SetCd(txtHinBnrCd4, .HinBnrCd4)
            SetCd(txtHinBnrCd5, .HinBnrCd5)
            SetCd(txtHinBnrCd6, .HinBnrCd6)

            '帳票設定
            chkKaiPage.Checked = .KaiPage
            txtDesignSheetNm.Text = .DesignSheetNm
            txtPageRowCount.Value = .PageRowCount
            txtDataStartLine.Value = .DataStartLine
        End With
    End Sub

    ''' <summary>画面の条件を m_Joken へ（出力項目・行形式・集計種別はそのまま）</summary>
    Private Sub SetSyosaiJoken()
        With m_Joken
            ' The name and the three keys need a selected item. The keys are stored as their
            ' display text.
            .JokenNm = cboJoken.SelectedItem.Text
            .Key(1) = cboKey1.SelectedItem.Text
            .Key(2) = cboKey2.SelectedItem.Text
            .Key(3) = cboKey3.SelectedItem.Text
            .GokeiOn(1) = chkGokeiOn1.Checked
            .GokeiOn(2) = chkGokeiOn2.Checked
            .GokeiOn(3) = chkGokeiOn3.Checked
            .GokeiOn(0) = chkSouGokeiOn.Checked
            .MeisaiMemo = chkMeisaiMemoOn.Checked
            .MeisaiLoss = chkMeisaiLossOn.Checked
            .MeisaiKei = chkMeisaiKeiOn.Checked
            .ZeiKomi = chkZeiKomi.Checked

            .MitStateKari = chkMitStateKari.Checked
            .MitStateMitumori = chkMitStateMitumori.Checked
            .MitStateSittyu = chkMitStateSittyu.Checked
            .JyuRelay_Ari = chkJyuRelay_Ari.Checked
            .JyuRelay_Nasi = chkJyuRelay_Nasi.Checked
            ' Free-text and range fields are trimmed, while code boxes are copied as typed. Combos
            ' store their tag through ComboTag rather than their text.
            .MitNoFr = Trim(txtMitNoFr.Text)
            .MitNoTo = Trim(txtMitNoTo.Text)
            .JigyouCd = ComboTag(cboJigyou)
            .BukaCd = txtBukaCd.Text
            .TanCd = txtTanCd.Text
            .TokskCd = txtTokskCd.Text
            .NounyuCd = txtNounyuCd.Text
            .ShipVia_Like = Trim(txtShipVia.Text)
            .VesselName_Like = Trim(txtVesselName.Text)
            .TukaCd = txtTukaCd.Text
            .RateFr = NumText(txtRateFr)
            .RateTo = NumText(txtRateTo)
            .Gotantou_Like = Trim(txtGotantou.Text)
            .Kenmei_Like = Trim(txtKenmei.Text)
            .Tekiyou_Like = Trim(txtTekiyou.Text)
            .Memo_Like = Trim(txtMemo.Text)
            .NounyuKigen_Like = Trim(txtNounyuKigen.Text)
            .NounyuBasyo_Like = Trim(txtNounyuBasyo.Text)
            .Torihiki_Like = Trim(txtTorihiki.Text)
            .YukoKigen_Like = Trim(txtYukoKigen.Text)
            .InpmanCd = txtInpman.Text
            .ChgYmdFr = Trim(txtChgYmdFr.Text)
            .ChgYmdTo = Trim(txtChgYmdTo.Text)

            .DenkuCd = ComboTag(cboDenkuRm)
            .SoukoCd = txtSoukoCd.Text
            .HinCdFr = txtHinCdFr.Text
            .HinCdTo = txtHinCdTo.Text
            .Hinmei_Like = Trim(txtHinmei.Text)
            .HinNm2_Like = Trim(txtKikaku.Text)
            .IriSurFr = NumText(txtIriSurFr)
            .IriSurTo = NumText(txtIriSurTo)
            .CaseSurFr = NumText(txtCaseSurFr)
            .CaseSurTo = NumText(txtCaseSurTo)
            .JurFr = NumText(txtJurFr)
            .JurTo = NumText(txtJurTo)
            .HinSyuCd = ComboTag(cboHinSyuRm)
            .KazeiCd = ComboTag(cboKazeiRm)
            .SurFr = NumText(txtSurFr)
            .SurTo = NumText(txtSurTo)
            .TankaFr = NumText(txtTankaFr)
            .TankaTo = NumText(txtTankaTo)
            .KinFr = NumText(txtKinFr)
            .KinTo = NumText(txtKinTo)
            .GaiTankaFr = NumText(txtGaiTankaFr)
            .GaiTankaTo = NumText(txtGaiTankaTo)
            .GaiKinFr = NumText(txtGaiKinFr)
            .GaiKinTo = NumText(txtGaiKinTo)
            .SirskCd = txtSirskCd.Text
            .Bikou_Like = Trim(txtBikou.Text)
            If radMarkAri.Checked Then
                .Mark = "1"
            ElseIf radMarkNasi.Checked Then
                .Mark = "0"
            Else
                .Mark = ""
            End If

            .TokskKbn1 = txtTokskKbn1.Text
            .TokskKbn2 = txtTokskKbn2.Text
            .TokskKbn3 = txtTokskKbn3.Text
            .TokskKbn4 = txtTokskKbn4.Text
            .TokskKbn5 = txtTokskKbn5.Text
            .TokskBnrCd1 = txtTokBnrCd1.Text
            .TokskBnrCd2 = txtTokBnrCd2.Text
            .TokskBnrCd3 = txtTokBnrCd3.Text
            .TokskBnrCd4 = txtTokBnrCd4.Text
            .TokskBnrCd5 = txtTokBnrCd5.Text
            ' The closing-day field is trimmed, unlike the customer class and group codes around
            ' it.
            .TokskSime = Trim(txtTokSime.Text)
            .TokJigyouCd = ComboTag(cboTokJigyou)
            .TokBukaCd = txtTokBukaCd.Text
            .TokTanCd = txtTokTanCd.Text
            .GaikokuFl_Uti = chkGaikoku_Uti.Checked
            .GaikokuFl_Soto = chkGaikoku_Soto.Checked
            .HinKbn1 = txtHinKbn1.Text
            .HinKbn2 = txtHinKbn2.Text
            .HinKbn3 = txtHinKbn3.Text
            .HinKbn4 = txtHinKbn4.Text
            .HinKbn5 = txtHinKbn5.Text
            .HinBnrCd1 = txtHinBnrCd1.Text
            .HinBnrCd2 = txtHinBnrCd2.Text
            .HinBnrCd3 = txtHinBnrCd3.Text
            .HinBnrCd4 = txtHinBnrCd4.Text
            .HinBnrCd5 = txtHinBnrCd5.Text
            .HinBnrCd6 = txtHinBnrCd6.Text

            ' KaiPage is the only report setting written back; DesignSheetNm, PageRowCount and
            ' DataStartLine keep their m_Joken values.
            .KaiPage = chkKaiPage.Checked
        End With
    End Sub

    ''' <summary>
    ''' Escape and F5 run the same handlers as the buttons. Marking the key handled stops it from
    ''' reaching the focused control.
    ''' </summary>
    Private Sub FRM_LU03_002_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                e.Handled = True
                btnCancel_Click(Nothing, Nothing)
            Case Keys.F5
                e.Handled = True
                btnOk_Click(Nothing, Nothing)
        End Select
    End Sub

    ''' <summary>
    ''' SetSyosaiJoken runs before DialogResult is set, so an exception leaves the dialog open with
    ''' the message. Fields assigned before the failure keep their new values in m_Joken.
    ''' </summary>
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Dim strMsg As String = ""
        Try
            SetSyosaiJoken()
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Closes without SetSyosaiJoken, so on-screen edits are dropped. A save made earlier has
        ' already put its values into m_Joken.
        Me.Close()
    End Sub

#Region "条件の保存・削除"
    ''' <summary>画面の条件を m_Joken に移し、その名前で保存する</summary>
    Private Function SaveJoken(ByVal PI_JokenNm As String, ByRef PO_ErrMsg As String) As Integer
        ' Copying the screen into m_Joken first means the saved conditions match what OK would
        ' apply.
        SetSyosaiJoken()
        Return SaveUserJoken(PI_JokenNm, m_Joken, PO_ErrMsg)
    End Function

    ''' <summary>既定の条件を m_Joken に読んで画面に出す</summary>
    Private Function LoadDefaultJoken(ByVal PI_JokenNm As String, ByRef PO_ErrMsg As String) As Integer
        ' Any negative result from SetDefaultJoken becomes -255, with its message left in
        ' PO_ErrMsg, and the screen is not refreshed.
        If SetDefaultJoken(PI_JokenNm, PO_ErrMsg) < 0 Then Return -255
        GetSyosaiJoken()
        Return 0
    End Function

    Private Sub btnHozon_Click(sender As Object, e As EventArgs) Handles btnHozonNamae.Click, btnHozonUwagaki.Click, btnHozonSakujo.Click
        ' All three buttons share this handler. The sender is passed on together with both
        ' callbacks, so HozonBtnClick decides what each press does.
        HozonBtnClick(sender, C_MSGBOX_TITLE, cboJoken, m_defaultJoken, btnHozonNamae, btnHozonUwagaki, btnHozonSakujo,
                      AddressOf SaveJoken, AddressOf LoadDefaultJoken)
    End Sub
#End Region

End Class
