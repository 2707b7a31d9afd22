' Detail settings dialog for the sales detail list. The constructor fills the combo boxes, puts
' the given name into cboJoken as its only entry, and copies every field of the shared m_Joken
' onto the controls through GetSyosaiJoken. OK or F5 runs SetSyosaiJoken, the reverse mapping, and
' then closes with DialogResult OK; Cancel or Escape simply closes. The three save buttons go
' through HozonBtnClick, which receives SaveJoken to store the screen under a name and
' LoadDefaultJoken to reset m_Joken and the screen to a default condition. GetSyosaiJoken and
' SetSyosaiJoken must stay field-for-field in step, because a field handled by only one of them is
' lost on the round trip.
Imports MiteRio.JokenDialogCom

''' <summary>
''' 売上明細表 詳細設定（FRM_LU01_002）。デザイナー部分だけが残っていたフォームの処理部分
''' （受注明細表の詳細設定と同じ形）。FRM_LU01_001 の 詳細設定 から New(条件名) で開かれ、m_Joken の条件を表示し、
''' OK(F5) で画面の条件を m_Joken に戻す。
''' </summary>
Partial Public Class FRM_LU01_002
    Inherits System.Windows.Forms.Form

    Public Sub New(ByVal PI_JokenNm As String)

        ' この呼び出しは、Windows フォーム デザイナーで必要です。
        InitializeComponent()

        Dim strMsg As String = ""
        Try
            'コンボボックスセット
            SetSortCombo(cboKey1, cboKey2, cboKey3)
            FK04_SetCombo_Jigyou(True, strMsg, cboJigyou, cboTokJigyou)
            FK04_SetCombo_Denku_2(True, "5", "ON", strMsg, cboDenkuRm) '売上の伝区
            FK04_SetCombo_HinSyu(True, "A", strMsg, cboHinSyuRm)
            FK04_SetCombo_NyukinGrp(True, strMsg, cboNyukinGrpKbn)
            ' コンボの読込みメッセージは表示しない（条件は空欄のまま選べる）
            strMsg = ""

            cboJoken.Items.Clear()
            ' cboJoken holds only the name passed in, and SetSyosaiJoken later copies its text
            ' into JokenNm.
            cboJoken.AddList(PI_JokenNm, "")
            cboJoken.SelectedIndex = 0

            GetSyosaiJoken()
            ' This runs after the screen is filled and receives m_defaultJoken and the current
            ' name together with the overwrite and delete buttons.
            SetHozonBtn(cboJoken, m_defaultJoken, btnHozonUwagaki, btnHozonSakujo)
            Me.ActiveControl = cboJoken

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' A failed setup leaves DialogResult as Abort rather than OK, so the caller never
                ' mistakes it for an accepted dialog.
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

    ''' <summary>m_Joken の条件を画面へ</summary>
    Private Sub GetSyosaiJoken()
        ' Combo boxes are set from stored values through FK04_GetComboSelectIndex, while text
        ' boxes and check boxes are assigned directly; the only ordering need is that the combos
        ' were already filled in New.
        With m_Joken
            FK04_GetComboSelectIndex(cboKey1, .Key(1), True, 0, 0)
            FK04_GetComboSelectIndex(cboKey2, .Key(2), True, 0, 0)
            FK04_GetComboSelectIndex(cboKey3, .Key(3), True, 0, 0)
            chkGokeiOn1.Checked = .GokeiOn(1)
            chkGokeiOn2.Checked = .GokeiOn(2)
            chkGokeiOn3.Checked = .GokeiOn(3)
            chkSouGokeiOn.Checked = .GokeiOn(0)
            ' The aggregation type and line format are fixed labels here, and m_Joken has no field
            ' for them.
            lblSyukeiType.Text = "明細表"
            lblLineCount.Text = "１行形式"
            chkMeisaiMemoOn.Checked = .MeisaiMemo
            chkZeiKomi.Checked = .ZeiKomi
            ' SetSyosaiJoken writes this index back with a floor of 0, so a saved ZeiSyutuHou is
            ' never negative.
            cboZeiSyutuHou.SelectedIndex = .ZeiSyutuHou
            chkKesiZan.Checked = .KesiZan
            chkKesiAll.Checked = .KesiAll

            '出力項目（表示のみ）
            spdOutputItem.ActiveSheetIndex = 0
            ' The output item grid only displays m_Cols, with one column per entry, its heading in
            ' row 0 and its configured width; nothing in it is read back.
            With spdOutputItem.ActiveSheet
                .ColumnCount = m_Cols.GetLength(0)
                For i As Integer = 0 To m_Cols.GetLength(0) - 1
                    .Cells(0, i).Text = m_Cols(i, 0)
                    .Columns(i).Width = CInt(m_Cols(i, 2))
                Next
            End With

            '抜粋条件(基本情報)
            txtDenNoFr.Text = .DenNoFr
            txtDenNoTo.Text = .DenNoTo
            chkKeijoOn.Checked = .KeijoOn
            chkKeijoOff.Checked = .KeijoOff
            FK04_GetComboSelectIndex(cboJigyou, .JigyouCd, True, 0, 0)
            SetCd(txtBukaCd, .BukaCd)
            SetCd(txtTanCd, .TanCd)
            SetCd(txtTokskCd, .TokskCd)
            SetCd(txtNounyuCd, .NounyuCd)
            txtSimeYmd.Text = .SimeYmd
            txtGotantou.Text = .Gotantou_Like
            txtTokskTno.Text = .TokskTno_Like
            txtKenmei.Text = .Kenmei_Like
            txtTekiyou.Text = .Tekiyou_Like
            txtMemo.Text = .Memo_Like
            txtShipVia.Text = .ShipVia_Like
            txtVesselName.Text = .VesselName_Like
            SetCd(txtTikuCd, .TikuCd)
            txtTukaCd.Text = .TukaCd
            ' The rate and numeric range fields are Decimal? in m_Joken, and a bound of Nothing
            ' makes GetData's Range skip that side.
            txtRateFr.Value = .RateFr
            txtRateTo.Value = .RateTo
            ' Any value other than the three named ones, All included, selects the all option.
            Select Case .Torihiki
                Case enmJokenTorihiki.Kake : radTorihikiKake.Checked = True
                Case enmJokenTorihiki.Cash : radTorihikiCash.Checked = True
                Case enmJokenTorihiki.Mae : radTorihikiMae.Checked = True
                Case Else : radTorihikiAll.Checked = True
            End Select
            SetCd(txtInpman, .InpmanCd)
            txtChgYmdFr.Text = .ChgYmdFr
            txtChgYmdTo.Text = .ChgYmdTo

            '抜粋条件(明細情報)
            txtJyuNoFr.Text = .JyuNoFr
            txtJyuNoTo.Text = .JyuNoTo
            FK04_GetComboSelectIndex(cboDenkuRm, .DenkuCd, True, 0, 0)
            SetCd(txtSoukoCd, .SoukoCd)
            SetCd(txtHinCdFr, .HinCdFr)
            SetCd(txtHinCdTo, .HinCdTo)
            txtHinmei.Text = .Hinmei_Like
            txtKikaku.Text = .HinNm2_Like
            FK04_GetComboSelectIndex(cboHinSyuRm, .HinSyuCd, True, 0, 0)
            txtIriSurFr.Value = .IriSurFr : txtIriSurTo.Value = .IriSurTo
            txtCaseSurFr.Value = .CaseSurFr : txtCaseSurTo.Value = .CaseSurTo
            txtJurFr.Value = .JurFr : txtJurTo.Value = .JurTo
            txtSurFr.Value = .SurFr : txtSurTo.Value = .SurTo
            txtTankaFr.Value = .TankaFr : txtTankaTo.Value = .TankaTo
            txtKinFr.Value = .KinFr : txtKinTo.Value = .KinTo
            txtGaiTankaFr.Value = .GaiTankaFr : txtGaiTankaTo.Value = .GaiTankaTo
            txtGaiKinFr.Value = .GaiKinFr : txtGaiKinTo.Value = .GaiKinTo
            txtLotNoFr.Text = .LotNoFr
            txtLotNoTo.Text = .LotNoTo
            txtLotRenbanFr.Text = .LotRenbanFr
            txtLotRenbanTo.Text = .LotRenbanTo
            txtSellbyYmdFr.Text = .SellByYmdFr
            txtSellByYmdTo.Text = .SellByYmdTo
            SetCd(txtSirskCd, .SirskCd)
            txtBikou.Text = .Bikou_Like
            ' Mark is "1", "0" or "", and any other text is also shown as all.
            If .Mark = "1" Then
                radMarkAri.Checked = True
            ElseIf .Mark = "0" Then
                radMarkNasi.Checked = True
            Else
                radMarkAll.Checked = True
            End If

            '抜粋条件(その他)
            Dim kbn() As Ctl_GcColorText = {Nothing, txtTokskKbn1, txtTokskKbn2, txtTokskKbn3, txtTokskKbn4, txtTokskKbn5}
            Dim tbnr() As Ctl_GcCdBox = {Nothing, txtTokBnrCd1, txtTokBnrCd2, txtTokBnrCd3, txtTokBnrCd4, txtTokBnrCd5}
            Dim hkbn() As Ctl_GcColorText = {Nothing, txtHinKbn1, txtHinKbn2, txtHinKbn3, txtHinKbn4, txtHinKbn5}
            Dim hbnr() As Ctl_GcCdBox = {Nothing, txtHinBnrCd1, txtHinBnrCd2, txtHinBnrCd3, txtHinBnrCd4, txtHinBnrCd5, txtHinBnrCd6}
            ' Index 0 of TokskKbn, TokskBnrCd and HinKbn is never shown or set, so it keeps the ""
            ' assigned in Joken.New.
            For i As Integer = 1 To 5
                kbn(i).Text = .TokskKbn(i)
                SetCd(tbnr(i), .TokskBnrCd(i))
                hkbn(i).Text = .HinKbn(i)
            Next
            For i As Integer = 1 To 6
                SetCd(hbnr(i), .HinBnrCd(i))
            Next
            txtTokSime.Text = .TokskSime
            FK04_GetComboSelectIndex(cboTokJigyou, .TokJigyouCd, True, 0, 0)
            SetCd(txtTokBukaCd, .TokBukaCd)
            SetCd(txtTokTanCd, .TokTanCd)
            FK04_GetComboSelectIndex(cboNyukinGrpKbn, .NyukinGrpKbn, True, 0, 0)
            chkGaikoku_Uti.Checked = .GaikokuFl_Uti
            chkGaikoku_Soto.Checked = .GaikokuFl_Soto
            chkLotFl_Normal.Checked = .LotFl_Normal
            chkLotFl_Lot.Checked = .LotFl_Lot

            '帳票設定
            chkKaiPage.Checked = .KaiPage
            ' The design sheet name is always cleared, because m_Joken has no field for it.
            txtDesignSheetNm.Text = ""
        End With
    End Sub

    ''' <summary>画面の条件を m_Joken へ</summary>
    Private Sub SetSyosaiJoken()
        With m_Joken
            ' The selected items of cboJoken and the sort combos are read without a check; if one
            ' is missing, the exception raised on the OK path is reported by btnOk_Click and the
            ' dialog stays open.
            .JokenNm = cboJoken.SelectedItem.Text
            ' A blank sort choice stores "", which KeyIndex cannot find in m_Keys, so that level
            ' gets neither a key column nor an ORDER BY term.
            .Key(1) = cboKey1.SelectedItem.Text
            .Key(2) = cboKey2.SelectedItem.Text
            .Key(3) = cboKey3.SelectedItem.Text
            .GokeiOn(1) = chkGokeiOn1.Checked
            .GokeiOn(2) = chkGokeiOn2.Checked
            .GokeiOn(3) = chkGokeiOn3.Checked
            .GokeiOn(0) = chkSouGokeiOn.Checked
            .MeisaiMemo = chkMeisaiMemoOn.Checked
            .ZeiKomi = chkZeiKomi.Checked
            ' Math.Max turns a SelectedIndex of -1 (no selection) into 0.
            .ZeiSyutuHou = Math.Max(cboZeiSyutuHou.SelectedIndex, 0)
            .KesiZan = chkKesiZan.Checked
            .KesiAll = chkKesiAll.Checked

            ' Free text and range text are trimmed before storing, while code box text is stored
            ' as is; blank text ends up as "" and GetData adds no clause for it.
            .DenNoFr = Trim(txtDenNoFr.Text)
            .DenNoTo = Trim(txtDenNoTo.Text)
            .KeijoOn = chkKeijoOn.Checked
            .KeijoOff = chkKeijoOff.Checked
            .JigyouCd = ComboTag(cboJigyou)
            .BukaCd = txtBukaCd.Text
            .TanCd = txtTanCd.Text
            .TokskCd = txtTokskCd.Text
            .NounyuCd = txtNounyuCd.Text
            .SimeYmd = Trim(txtSimeYmd.Text)
            .Gotantou_Like = Trim(txtGotantou.Text)
            .TokskTno_Like = Trim(txtTokskTno.Text)
            .Kenmei_Like = Trim(txtKenmei.Text)
            .Tekiyou_Like = Trim(txtTekiyou.Text)
            .Memo_Like = Trim(txtMemo.Text)
            .ShipVia_Like = Trim(txtShipVia.Text)
            .VesselName_Like = Trim(txtVesselName.Text)
            .TikuCd = txtTikuCd.Text
            .TukaCd = txtTukaCd.Text
            .RateFr = txtRateFr.Value
            .RateTo = txtRateTo.Value
            ' The first checked option wins, and when none of the three is checked the result
            ' falls back to All.
            If radTorihikiKake.Checked Then
                .Torihiki = enmJokenTorihiki.Kake
            ElseIf radTorihikiCash.Checked Then
                .Torihiki = enmJokenTorihiki.Cash
            ElseIf radTorihikiMae.Checked Then
                .Torihiki = enmJokenTorihiki.Mae
            Else
                .Torihiki = enmJokenTorihiki.All
            End If
            .InpmanCd = txtInpman.Text
            .ChgYmdFr = Trim(txtChgYmdFr.Text)
            .ChgYmdTo = Trim(txtChgYmdTo.Text)

            .JyuNoFr = Trim(txtJyuNoFr.Text)
            .JyuNoTo = Trim(txtJyuNoTo.Text)
            .DenkuCd = ComboTag(cboDenkuRm)
            .SoukoCd = txtSoukoCd.Text
            .HinCdFr = txtHinCdFr.Text
            .HinCdTo = txtHinCdTo.Text
            .Hinmei_Like = Trim(txtHinmei.Text)
            .HinNm2_Like = Trim(txtKikaku.Text)
            .HinSyuCd = ComboTag(cboHinSyuRm)
            .IriSurFr = txtIriSurFr.Value : .IriSurTo = txtIriSurTo.Value
            .CaseSurFr = txtCaseSurFr.Value : .CaseSurTo = txtCaseSurTo.Value
            .JurFr = txtJurFr.Value : .JurTo = txtJurTo.Value
            .SurFr = txtSurFr.Value : .SurTo = txtSurTo.Value
            .TankaFr = txtTankaFr.Value : .TankaTo = txtTankaTo.Value
            .KinFr = txtKinFr.Value : .KinTo = txtKinTo.Value
            .GaiTankaFr = txtGaiTankaFr.Value : .GaiTankaTo = txtGaiTankaTo.Value
            .GaiKinFr = txtGaiKinFr.Value : .GaiKinTo = txtGaiKinTo.Value
            .LotNoFr = Trim(txtLotNoFr.Text)
            .LotNoTo = Trim(txtLotNoTo.Text)
            .LotRenbanFr = Trim(txtLotRenbanFr.Text)
            .LotRenbanTo = Trim(txtLotRenbanTo.Text)
            .SellByYmdFr = Trim(txtSellbyYmdFr.Text)
            .SellByYmdTo = Trim(txtSellByYmdTo.Text)
            .SirskCd = txtSirskCd.Text
            .Bikou_Like = Trim(txtBikou.Text)
            ' GetData filters B.CHECK_MK only when Mark is not "", so the all option stores "".
            If radMarkAri.Checked Then
                .Mark = "1"
            ElseIf radMarkNasi.Checked Then
                .Mark = "0"
            Else
                .Mark = ""
            End If

            ' These are the same index-aligned control arrays as in GetSyosaiJoken, so each field
            ' pairs with the same control in both directions.
            Dim kbn() As Ctl_GcColorText = {Nothing, txtTokskKbn1, txtTokskKbn2, txtTokskKbn3, txtTokskKbn4, txtTokskKbn5}
            Dim tbnr() As Ctl_GcCdBox = {Nothing, txtTokBnrCd1, txtTokBnrCd2, txtTokBnrCd3, txtTokBnrCd4, txtTokBnrCd5}
            Dim hkbn() As Ctl_GcColorText = {Nothing, txtHinKbn1, txtHinKbn2, txtHinKbn3, txtHinKbn4, txtHinKbn5}
            Dim hbnr() As Ctl_GcCdBox = {Nothing, txtHinBnrCd1, txtHinBnrCd2, txtHinBnrCd3, txtHinBnrCd4, txtHinBnrCd5, txtHinBnrCd6}
            For i As Integer = 1 To 5
                .TokskKbn(i) = Trim(kbn(i).Text)
                .TokskBnrCd(i) = tbnr(i).Text
                .HinKbn(i) = Trim(hkbn(i).Text)
            Next
            For i As Integer = 1 To 6
                .HinBnrCd(i) = hbnr(i).Text
            Next
            .TokskSime = Trim(txtTokSime.Text)
            .TokJigyouCd = ComboTag(cboTokJigyou)
            .TokBukaCd = txtTokBukaCd.Text
            .TokTanCd = txtTokTanCd.Text
            .NyukinGrpKbn = ComboTag(cboNyukinGrpKbn)
            .GaikokuFl_Uti = chkGaikoku_Uti.Checked
            .GaikokuFl_Soto = chkGaikoku_Soto.Checked
            .LotFl_Normal = chkLotFl_Normal.Checked
            .LotFl_Lot = chkLotFl_Lot.Checked

            .KaiPage = chkKaiPage.Checked
        End With
    End Sub

    Private Sub FRM_LU01_002_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Escape and F5 call the button handlers directly, and Handled keeps the key from being
        ' processed further.
        Select Case e.KeyCode
            Case Keys.Escape
                e.Handled = True
                btnCancel_Click(Nothing, Nothing)
            Case Keys.F5
                e.Handled = True
                btnOk_Click(Nothing, Nothing)
        End Select
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Dim strMsg As String = ""
        Try
            ' m_Joken is changed before DialogResult is set; if SetSyosaiJoken throws partway
            ' through, the fields already assigned stay changed and the dialog stays open.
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
        ' Cancel does not undo changes that SaveJoken or LoadDefaultJoken have already made to
        ' m_Joken.
        Me.Close()
    End Sub

#Region "条件の保存・削除"
    ''' <summary>画面の条件を m_Joken に移し、その名前で保存する</summary>
    Private Function SaveJoken(ByVal PI_JokenNm As String, ByRef PO_ErrMsg As String) As Integer
        ' The screen is copied into m_Joken first, so after a save m_Joken matches what was stored
        ' even if the dialog is then cancelled.
        SetSyosaiJoken()
        ' SaveUserJoken also sets m_Joken.JokenNm to the saved name.
        Return SaveUserJoken(PI_JokenNm, m_Joken, PO_ErrMsg)
    End Function

    ''' <summary>既定の条件を m_Joken に読んで画面に出す</summary>
    Private Function LoadDefaultJoken(ByVal PI_JokenNm As String, ByRef PO_ErrMsg As String) As Integer
        ' SetDefaultJoken replaces m_Joken with a fresh object that keeps only the date range, so
        ' every control shown here reverts; any negative result is reported as -255.
        If SetDefaultJoken(PI_JokenNm, PO_ErrMsg) < 0 Then Return -255
        GetSyosaiJoken()
        Return 0
    End Function

    Private Sub btnHozon_Click(sender As Object, e As EventArgs) Handles btnHozonNamae.Click, btnHozonUwagaki.Click, btnHozonSakujo.Click
        ' One handler serves all three buttons, and HozonBtnClick tells them apart by sender.
        HozonBtnClick(sender, C_MSGBOX_TITLE, cboJoken, m_defaultJoken, btnHozonNamae, btnHozonUwagaki, btnHozonSakujo,
                      AddressOf SaveJoken, AddressOf LoadDefaultJoken)
    End Sub
#End Region

End Class
