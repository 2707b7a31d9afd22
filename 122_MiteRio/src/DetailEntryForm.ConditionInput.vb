' Turns the detail-list condition screen into the shared condition object MDL_LS01_Main.m_Joken,
' and stores named user conditions in the database. SetSyosaiJoken copies every control into
' m_Joken, including output item IDs kept in the Tag of each spreadsheet cell. The save, overwrite
' and delete buttons run ErrCheck, then SetSyosaiJoken, then UpdateJokenDB, which writes m_Joken
' inside a gcnnMain transaction. The other handlers help with entry: Space or F4 opens lookup
' dialogs, Validated handlers normalize From–To ranges and raise To up to From, and the
' output-item buttons edit and reorder the columns that SetSyosaiJoken reads later. Methods use 0
' for success and -255 for failure, and each handler collects its message in w_msg and shows it
' once from Finally.
Option Strict Off
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.CalcEngine
Imports FarPoint.Win.Spread.Model

Imports GrapeCity.Win.Editors
Imports FarPoint.Win

Partial Public Class DetailEntryForm
    Inherits Form

#Region " 印刷条件入力ロジック & 確認 "

    ''' <summary>
    ''' Fills m_Joken from the current screen and returns 0 only when every field was read;
    ''' otherwise it returns -255 with PO_ErrMsg set. Callers must run it before UpdateJokenDB,
    ''' because that method saves m_Joken rather than reading the controls.
    ''' </summary>
    Private Function SetSyosaiJoken(ByRef PO_ErrMsg As String) As Integer

        ' The failure value stays unless the whole With block completes, so an exception partway
        ' through leaves -255 and a partly filled m_Joken.
        SetSyosaiJoken = -255

        Try
            ' Clears earlier values, including the display lists that AddHyoji appends to below;
            ' without this, a second save would add the columns again.
            MDL_LS01_Main.m_Joken.Initialize()

            With MDL_LS01_Main.m_Joken
                .JokenNm = cboJoken.SelectedItem.Text
                '検索順
                .Key(1) = cboKey1.SelectedItem.Text
                .Key(2) = cboKey2.SelectedItem.Text
                .Key(3) = cboKey3.SelectedItem.Text
                '改頁
                .GokeiOn(1) = chkGokeiOn1.Checked
                .GokeiOn(2) = chkGokeiOn2.Checked
                .GokeiOn(3) = chkGokeiOn3.Checked

                ' The summary type comes from the label text, not from a control state; any text
                ' other than 合計表 gives False.
                If (lblSyukeiType.Text = "合計表") Then
                    .SyukeiGokei = True
                Else
                    .SyukeiGokei = False
                End If

                '明細行数
                If (lblLineCount.Text = "２行形式") Then
                    .LineCount = 2
                Else
                    .LineCount = 1
                End If

                .MeisaiMemo = chkMeisaiMemoOn.Checked
                .ZeiKomi = chkZeiKomi.Checked
                .GokeiOn(0) = chkSouGokeiOn.Checked

                Dim w_spdSheet As SheetView

                '納品区分
                Select Case True
                    ' Select Case True takes the first checked radio button; when neither of the
                    ' two is checked, the state falls back to All.
                    Case radNouhinZan.Checked
                        .NouhinState = enmJokenNouhin.Zan
                    Case radNouhinSumi.Checked
                        .NouhinState = enmJokenNouhin.Sumi
                    Case Else
                        .NouhinState = enmJokenNouhin.All
                End Select

                w_spdSheet = spdOutputItem.ActiveSheet
                For i As Integer = 0 To w_spdSheet.ColumnCount - 1
                    .AddHyoji(1, MakeCellDef(w_spdSheet.Cells(0, i).Tag.ToString))
                    If (.LineCount = 2) Then
                        .AddHyoji(2, MakeCellDef(w_spdSheet.Cells(1, i).Tag.ToString))
                    End If
                Next

                '--- 伝票条件

                .HtuNoFr = txtHtuNoFr.Text
                .HtuNoTo = txtHtuNoTo.Text

                ' Combo selections carry their code in the item's Tag, not in the displayed text;
                ' the same holds for the other SelectedItem.Tag reads below.
                .JigyouCd = BusinessCombo.SelectedItem.Tag
                .BukaCd = txtBukaCd.Text
                .TanCd = txtTanCd.Text

                .SirskCd = txtSirskCd.Text

                .ChokusoCd = txtChokusoCd.Text
                ' The partial-match fields are trimmed, while the plain code and range fields are
                ' copied exactly as entered.
                .ShipVia_Like = txtShipVia.Text.Trim
                .TukaCd = txtTukaCd.Text
                .RateFr = txtRateFr.Text
                .RateTo = txtRateTo.Text
                .Gotantou_Like = Trim(txtGotantou.Text)
                .TikuCd = txtTikuCd.Text
                .Kenmei_Like = Trim(txtKenmei.Text)
                .Tekiyou_Like = Trim(RemarkBox.Text)
                .Memo_Like = Trim(txtMemo.Text)

                .Torihiki_Kake = chkTorihiki_Kake.Checked
                .Torihiki_Miha = chkTorihiki_Miha.Checked
                .Torihiki_Gen = chkTorihiki_Gen.Checked
                .Torihiki_Mae = chkTorihiki_Mae.Checked

                .InpmanCd = txtInpman.Text
                ' The input-person code is copied before CdCheck runs, so any change CdCheck makes
                ' to the control does not reach InpmanCd here.
                txtInpman.CdCheck()

                .ChgYmdFr = Trim(txtChgYmdFr.Text)
                .ChgYmdTo = Trim(txtChgYmdTo.Text)
                .DenkuCd = cboDenkuRm.SelectedItem.Tag

                .SoukoCd = txtSoukoCd.Text

                .JyuNoFr = txtJyuNoFr.Text
                .JyuNoTo = txtJyuNoTo.Text

                .HinCdFr = txtHinCdFr.Text
                .HinCdTo = txtHinCdTo.Text

                .Hinmei_Like = txtHinmei.Text
                .HinNm2_Like = SpecTextBox.Text

                .IriSurFr = txtIriSurFr.Text
                .IriSurTo = txtIriSurTo.Text

                .CaseSurFr = txtCaseSurFr.Text
                .CaseSurTo = txtCaseSurTo.Text

                .HinSyuCd = ItemTypeComboBox.SelectedItem.Tag
                .KazeiCd = cboKazeiRm.SelectedItem.Tag

                .SurFr = txtSurFr.Text
                .SurTo = txtSurTo.Text

                .TankaFr = txtTankaFr.Text
                .TankaTo = txtTankaTo.Text

                .KinFr = txtKinFr.Text
                .KinTo = txtKinTo.Text

                .GaiTankaFr = txtGaiTankaFr.Text
                .GaiTankaTo = txtGaiTankaTo.Text

                .GaiKinFr = txtGaiKinFr.Text
                .GaiKinTo = txtGaiKinTo.Text

                .Bikou_Like = txtBikou.Text

                ' Mark has three states: "1" with a mark, "0" without one, and an empty string
                ' when neither radio button is checked.
                If (radMarkAri.Checked) Then
                    .Mark = "1"
                ElseIf (radMarkNasi.Checked) Then
                    .Mark = "0"
                Else
                    .Mark = ""
                End If

                .SirskKbn1 = txtSirskKbn1.Text
                .SirskKbn2 = txtSirskKbn2.Text
                .SirskKbn3 = txtSirskKbn3.Text
                .SirskKbn4 = txtSirskKbn4.Text
                .SirskKbn5 = txtSirskKbn5.Text
                .SirskBnrCd1 = SupplierBrandCodeBox1.Text
                .SirskBnrCd2 = txtSirBnrCd2.Text
                .SirskBnrCd3 = txtSirBnrCd3.Text
                .SirskBnrCd4 = txtSirBnrCd4.Text
                .SirskBnrCd5 = txtSirBnrCd5.Text

                .SirskSime = txtSirSime.Text

                .SirJigyouCd = SupplierBusinessComboBox.SelectedItem.Tag
                .SirBukaCd = txtSirBukaCd.Text
                .SirTanCd = txtSirTanCd.Text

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

                .KaiPage = chkKaiPage.Checked

                ' The design sheet name is trimmed. The page row count below is stored one higher
                ' than entered, so 40 becomes 41. Value.Value throws when either numeric box is
                ' empty, and that case ends in the Catch.
                .DesignSheetNm = txtDesignSheetNm.Text.Trim
                ' ##ついで、ページ毎の行数　1行追加　2021.03.16
                .PageRowCount = CInt(txtPageRowCount.Value.Value) + 1
                ' ##開始行位置追加　2022.04.20
                .DataStartLine = CInt(txtDataStartLine.Value.Value)
            End With

            SetSyosaiJoken = 0

        Catch ex As Exception
            Dim st As New StackTrace
            ' The message is the exception text plus the type and name of frame 0. For a
            ' StackTrace created here, frame 0 is this method.
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetFrame(0).GetMethod().ReflectedType.ToString + vbCrLf + st.GetFrame(0).GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' Overwrites the condition selected in cboJoken with the screen contents. ErrCheck runs before
    ''' the form is disabled, and its Exit Sub still passes through Finally, so any message in w_msg
    ''' is shown.
    ''' </summary>
    Private Sub btnHozonUwagaki_Click(sender As Object, e As EventArgs) Handles btnHozonUwagaki.Click
        Dim w_msg As String = ""

        Try
            'データエラーがある場合、抜ける
            If ErrCheck(w_msg) < 0 Then : Exit Sub : End If

            ' The form is disabled while saving to block further input; Finally always re-enables
            ' it and restores the cursor.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            If SetSyosaiJoken(w_msg) < 0 Then : Exit Sub : End If

            ' The log entry is written before the database update, so it is recorded even if the
            ' update then fails.
            Call FK01_WriteOpeLog("条件上書", cboJoken.SelectedItem.Text)

            '現在設定している条件名称で固定
            Call UpdateJokenDB(cboJoken.SelectedItem.Text, m_Joken, w_msg)

        Catch ex As Exception
            Dim st As New StackTrace
            w_msg = ex.Message + vbCrLf + vbCrLf + st.GetFrame(0).GetMethod().ReflectedType.ToString + vbCrLf + st.GetFrame(0).GetMethod.Name
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If w_msg <> "" Then MessageBox.Show(w_msg, "発注明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    '保存・更新ボタンクリック
    Private Sub btnHozonNamae_Click(sender As Object, e As EventArgs) Handles btnHozonNamae.Click
        ' Saves the screen as a new user condition under a name the user types. Each early exit
        ' jumps to PROC_EXIT at the end of the Try, so Finally still restores the form and shows
        ' any message.
        Dim w_msg As String = ""
        Dim w_cnt As Integer

        Try
            Dim w_list As New List(Of String)
            ' ReadJokenNm fills w_list with the registered user names; a negative result means a
            ' read error, with w_msg already set.
            w_cnt = FK12_Joken.ReadJokenNm(w_list, w_msg)
            If w_cnt < 0 Then : GoTo PROC_EXIT : End If

            ' Refuses the save once exactly 20 user names exist.
            If w_list.Count = 20 Then
                Call MessageBox.Show("ユーザが登録できる条件は" & 20 & "個までです", "発注明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                GoTo PROC_EXIT
            End If

            Dim w_moji As String

            '条件名入力
            w_moji = InputBox("条件名を入力してください（２０文字まで）", "条件保存", cboJoken.SelectedItem.Text)
            ' InputBox returns an empty string on Cancel. Trimming also turns an all-blank entry
            ' into an empty string, and Left keeps at most 20 characters, so a 25-character name
            ' is saved as its first 20.
            w_moji = Microsoft.VisualBasic.Left(Trim(w_moji), 20)

            'キャンセルされた場合、処理抜け
            If (w_moji = "") Then : GoTo PROC_EXIT : End If

            '条件No取得
            Dim w_jokenNo As Integer
            ' The result is checked twice: a negative value is an error, and any value other than
            ' 15 is treated as the same name already being registered. Only 15 lets the save go
            ' on.
            w_cnt = FK12_Joken.GetJokenNo(w_moji, w_jokenNo, w_msg)
            If w_cnt < 0 Then : GoTo PROC_EXIT : End If

            '既に登録されている場合
            If w_cnt <> 15 Then
                Call MessageBox.Show("同じ条件名が既に登録されています", "発注明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                GoTo PROC_EXIT
            End If

            '固定の条件名と重複する場合
            For i As Integer = 0 To m_defaultJoken.Count - 1
                If w_moji = m_defaultJoken(i) Then
                    Call MessageBox.Show("同じ条件名で登録はできません", "発注明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    GoTo PROC_EXIT
                End If
            Next

            'データエラーがある場合、抜ける
            w_cnt = ErrCheck(w_msg)
            If (w_cnt < 0) Then : GoTo PROC_EXIT : End If

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' The combo is emptied and left holding only the new name, which is then selected.
            ' SetSyosaiJoken takes JokenNm from cboJoken.SelectedItem, so this selection must come
            ' before that call. Overwrite and delete are enabled because a user condition is now
            ' selected.
            cboJoken.Items.Clear()

            '上でキャンセルされてないなら、ここにくるときは新規
            '変更した場合も変更した条件を追加する
            cboJoken.AddList(w_moji, "")

            cboJoken.SelectedIndex = 0

            btnHozonUwagaki.Enabled = True
            btnHozonSakujo.Enabled = True

            '選択されている名前の条件でＤＢ格納
            w_cnt = SetSyosaiJoken(w_msg)
            If w_cnt < 0 Then : GoTo PROC_EXIT : End If

            Call FK01_WriteOpeLog("条件保存", w_moji)

            ' UpdateJokenDB shows its own failure message, and nothing follows here, so its result
            ' only ends the handler.
            w_cnt = UpdateJokenDB(w_moji, m_Joken, w_msg)
PROC_EXIT:
        Catch ex As Exception
            Dim st As New StackTrace
            w_msg = ex.Message + vbCrLf + vbCrLf + st.GetFrame(0).GetMethod().ReflectedType.ToString + vbCrLf + st.GetFrame(0).GetMethod.Name
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If w_msg <> "" Then MessageBox.Show(w_msg, "発注明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    '保存・削除
    Private Sub btnHozonSakujo_Click(sender As Object, e As EventArgs) Handles btnHozonSakujo.Click
        ' Deletes the user condition selected in cboJoken after a Yes/No question; any answer
        ' other than Yes leaves it untouched.
        Dim w_msg As String = ""

        Try
            '削除後、先頭の帳票を表示
            If MessageBox.Show("選択中の帳票種類を削除してもよろしいですか", "発注明細表", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then : GoTo PROC_EXIT : End If

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            Call FK01_WriteOpeLog("条件削除", cboJoken.SelectedItem.Text)

            ' A negative delete result skips the rebuild. On success the screen is rebuilt with
            ' the first fixed condition, since the deleted name can no longer be shown.
            If FK12_Joken.DeleteJokenFromDB(cboJoken.SelectedItem.Text, w_msg) < 0 Then : GoTo PROC_EXIT : End If

            '画面作り直し
            Call JokenSelectChanged(m_defaultJoken(0))

PROC_EXIT:
        Catch ex As Exception
            Dim st As New StackTrace
            w_msg = ex.Message + vbCrLf + vbCrLf + st.GetFrame(0).GetMethod().ReflectedType.ToString + vbCrLf + st.GetFrame(0).GetMethod.Name
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If w_msg <> "" Then MessageBox.Show(w_msg, "発注明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Writes m_Joken in a single gcnnMain transaction, under the name SetSyosaiJoken stored in
    ''' m_Joken.JokenNm. It returns 0 only after Commit and -255 otherwise. Failures are shown here
    ''' from Finally.
    ''' </summary>
    Private Function UpdateJokenDB(ByVal PI_JokenNm As String, ByRef PI_Joken As Joken, ByRef PO_ErrMsg As String) As Integer
        ' Tracks whether a transaction is open, so Finally rolls back only one that BeginTrans
        ' actually started.
        Dim w_StartedTran As Boolean
        Dim w_msg As String = ""

        UpdateJokenDB = -255

        Try
            ' A non-zero BeginTrans result means no transaction exists. The GoTo leaves the Try,
            ' Finally shows the message, and the function returns -255 with nothing to roll back.
            If gcnnMain.BeginTrans <> 0 Then : w_msg = "トランザクションの開始に失敗しました。" : GoTo PROC_EXIT : End If
            w_StartedTran = True

            If SaveUserJoken(MDL_LS01_Main.m_Joken.JokenNm, PI_Joken, w_msg) < 0 Then : GoTo PROC_EXIT : End If

            gcnnMain.Commit()
            ' Cleared right after Commit so that Finally never rolls back a committed transaction.
            w_StartedTran = False
            UpdateJokenDB = 0

        Catch ex As Exception
            Dim st As New StackTrace
            w_msg = ex.Message + vbCrLf + vbCrLf + st.GetFrame(0).GetMethod().ReflectedType.ToString + vbCrLf + st.GetFrame(0).GetMethod.Name
        Finally
            ' Rolls back both when SaveUserJoken reports failure and when an exception is thrown,
            ' because the return value is still -255 in either case.
            If UpdateJokenDB <> 0 And w_StartedTran = True Then
                gcnnMain.RollBack()
                w_StartedTran = False
            End If
            ' Restores the form and cursor here as well, so the UI is usable again even when the
            ' transaction step fails.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If w_msg <> "" Then MessageBox.Show(w_msg, "発注明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
PROC_EXIT:
    End Function

#End Region

#Region " 印刷条件確認 "

    'フォーカスある時にF4キー押下時の処理
    Private Sub txtHtuNo_DropDownOpening(sender As Object, e As DropDownOpeningEventArgs) Handles txtHtuNoFr.DropDownOpening, txtHtuNoTo.DropDownOpening
        ' Cancels the control's own drop-down and runs the F4 path instead, so the drop-down
        ' button and F4 open the same order-number lookup.
        e.Cancel = True
        txtHtuNo_KeyDown(sender, New KeyEventArgs(Keys.F4))
    End Sub

    ''' <summary>
    ''' Space or F4 opens the FK03Htu lookup. When it returns 0, the first selected record's HTU_NO
    ''' goes into whichever box raised the event; other results leave the text unchanged. Read-only
    ''' boxes exit before any lookup.
    ''' </summary>
    Private Sub txtHtuNo_KeyDown(sender As Object, e As KeyEventArgs) Handles txtHtuNoFr.KeyDown, txtHtuNoTo.KeyDown
        Dim w_msg As String = ""
        Dim w_cnt As Integer
        Try
            Dim w_txt As Ctl_GcColorText = CType(sender, Ctl_GcColorText)
            If w_txt.ReadOnly = True Then : Exit Sub : End If
            Dim wtypHTUInfo As New List(Of HtuRecord)

            Select Case e.KeyCode
                Case Keys.Space, Keys.F4

                    e.Handled = True                                    'After I/F でSpaceが入力される対応
                    w_cnt = FK03Htu.ShowSansyo(Me, wtypHTUInfo, FK03Htu.genmFK03InitialCond_NyuukaFl.Any, False, False, FK03Htu.genmFK03HtuInitialCond_LogData.OutOfUse)
                    If (w_cnt = 0) Then
                        w_txt.Text = wtypHTUInfo(0).HTU_NO
                    End If

            End Select


        Catch ex As Exception
            Dim st As New StackTrace
            w_msg = ex.Message + vbCrLf + vbCrLf + st.GetFrame(0).GetMethod().ReflectedType.ToString + vbCrLf + st.GetFrame(0).GetMethod.Name
        Finally
            If w_msg <> "" Then MessageBox.Show(w_msg, "発注明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
PROC_EXIT:
    End Sub

    ''' <summary>
    ''' Trims the From number and right-aligns it to 9 characters with leading spaces, so text
    ''' comparison orders numbers by value: "99" becomes seven spaces plus 99, which sorts before
    ''' six spaces plus 100. If To sorts below From, including an empty To, To takes From's value.
    ''' </summary>
    Private Sub txtHtuNoFr_Validated(sender As Object, e As EventArgs) Handles txtHtuNoFr.Validated
        txtHtuNoFr.Text = Trim(txtHtuNoFr.Text)
        txtHtuNoFr.Text = String.Format("{0, " & 9 & "}", txtHtuNoFr.Text)
        If txtHtuNoTo.Text < txtHtuNoFr.Text Then : txtHtuNoTo.Text = txtHtuNoFr.Text : End If
    End Sub
    ''' <summary>
    ''' Pads the To side the same way, so both ends compare alike; From is never changed from here.
    ''' </summary>
    Private Sub txtHtuNoTo_Validated(sender As Object, e As EventArgs) Handles txtHtuNoTo.Validated
        txtHtuNoTo.Text = Trim(txtHtuNoTo.Text)
        txtHtuNoTo.Text = String.Format("{0, " & 9 & "}", txtHtuNoTo.Text)
    End Sub

    ''' <summary>
    ''' Cancels the drop-down and runs the F4 path, so the button and F4 open the same
    ''' receipt-number lookup.
    ''' </summary>
    Private Sub txtJyuNo_DropDownOpening(sender As Object, e As DropDownOpeningEventArgs) Handles txtJyuNoFr.DropDownOpening, txtJyuNoTo.DropDownOpening
        e.Cancel = True
        txtJyuNo_KeyDown(sender, New KeyEventArgs(Keys.F4))
    End Sub

    ''' <summary>
    ''' Works like the order-number lookup but uses FK03Jyu and copies the first selected record's
    ''' JYU_NO; a result other than 0 changes nothing.
    ''' </summary>
    Private Sub txtJyuNo_KeyDown(sender As Object, e As KeyEventArgs) Handles txtJyuNoFr.KeyDown, txtJyuNoTo.KeyDown
        Dim w_msg As String = ""
        Dim w_cnt As Integer
        Try
            Dim w_txt As Ctl_GcColorText = CType(sender, Ctl_GcColorText)
            If w_txt.ReadOnly = True Then : Exit Sub : End If
            Dim wtypJYUInfo As New List(Of gtypFK03Jyu)

            Select Case e.KeyCode
                Case Keys.Space, Keys.F4

                    e.Handled = True                                    'After I/F でSpaceが入力される対応
                    w_cnt = FK03Jyu.ShowSansyo(Me, wtypJYUInfo, FK03Jyu.genmFK03InitialCond_SyukkaFl.Any, False, False, FK03Jyu.genmFK03JyuInitialCond_LogData.OutOfUse)
                    If (w_cnt = 0) Then
                        w_txt.Text = wtypJYUInfo(0).JYU_NO
                    End If

            End Select

        Catch ex As Exception
            Dim st As New StackTrace
            w_msg = ex.Message + vbCrLf + vbCrLf + st.GetFrame(0).GetMethod().ReflectedType.ToString + vbCrLf + st.GetFrame(0).GetMethod.Name
        Finally
            If w_msg <> "" Then MessageBox.Show(w_msg, "発注明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
PROC_EXIT:
    End Sub

    ''' <summary>
    ''' Applies the same 9-character padding and raise-To rule as the order-number From box.
    ''' </summary>
    Private Sub txtJyuNoFr_Validated(sender As Object, e As EventArgs) Handles txtJyuNoFr.Validated
        txtJyuNoFr.Text = Trim(txtJyuNoFr.Text)
        txtJyuNoFr.Text = String.Format("{0, " & 9 & "}", txtJyuNoFr.Text)
        If txtJyuNoTo.Text < txtJyuNoFr.Text Then : txtJyuNoTo.Text = txtJyuNoFr.Text : End If
    End Sub

    Private Sub txtJyuNoTo_Validated(sender As Object, e As EventArgs) Handles txtJyuNoTo.Validated
        txtJyuNoTo.Text = Trim(txtJyuNoTo.Text)
        txtJyuNoTo.Text = String.Format("{0, " & 9 & "}", txtJyuNoTo.Text)
    End Sub

    ''' <summary>
    ''' Cancels the drop-down and runs the F4 path of the production-number lookup.
    ''' </summary>
    Private Sub txtPrdNo_DropDownOpening(sender As Object, e As DropDownOpeningEventArgs)
        e.Cancel = True
        txtPrdNo_KeyDown(sender, New KeyEventArgs(Keys.F4))
    End Sub

    ''' <summary>
    ''' Space or F4 opens the FK03Prd lookup and copies the first selected record's DEN_NO when the
    ''' result is 0.
    ''' </summary>
    Private Sub txtPrdNo_KeyDown(sender As Object, e As KeyEventArgs)
        Dim w_msg As String = ""
        Dim w_cnt As Integer
        Try
            Dim w_txt As Ctl_GcColorText = CType(sender, Ctl_GcColorText)
            If w_txt.ReadOnly = True Then : Exit Sub : End If
            Dim wtypPRDInfo As New List(Of FK03Prd.ProductionRecord)

            Select Case e.KeyCode
                Case Keys.Space, Keys.F4

                    e.Handled = True                                    'After I/F でSpaceが入力される対応
                    w_cnt = FK03Prd.ShowSansyo(Me, wtypPRDInfo, False, False, FK03Prd.genmFK03PrdInitialCond_LogData.OutOfUse, "", False)
                    If (w_cnt = 0) Then
                        w_txt.Text = wtypPRDInfo(0).DEN_NO
                    End If

            End Select


        Catch ex As Exception
            Dim st As New StackTrace
            w_msg = ex.Message + vbCrLf + vbCrLf + st.GetFrame(0).GetMethod().ReflectedType.ToString + vbCrLf + st.GetFrame(0).GetMethod.Name
        Finally
            If w_msg <> "" Then MessageBox.Show(w_msg, "発注明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
PROC_EXIT:
    End Sub


    ''' <summary>
    ''' Copies the From date into To when To's trimmed text sorts before From's, which includes an
    ''' empty To. The comparison is on text, not on date values.
    ''' </summary>
    Private Sub txtNoukiYmdFr_Validated(sender As Object, e As EventArgs) Handles txtChgYmdFr.Validated
        Dim w_txtFr As Ctl_GcColorDate = txtChgYmdFr
        Dim w_txtTo As Ctl_GcColorDate = txtChgYmdTo
        If Trim(w_txtTo.Text) < Trim(w_txtFr.Text) Then : w_txtTo.Text = w_txtFr.Text : End If
    End Sub

    ''' <summary>
    ''' Raises the To item code to From by text comparison, and copies From's description label too,
    ''' so the code and label shown for To stay paired.
    ''' </summary>
    Private Sub txtHinCdFr_Validated(sender As Object, e As EventArgs) Handles txtHinCdFr.Validated
        If Trim(txtHinCdTo.Text) < Trim(txtHinCdFr.Text) Then
            txtHinCdTo.Text = txtHinCdFr.Text
            ItemRemarkToLabel.Text = ProductFromLabel.Text
        End If
    End Sub

    ''' <summary>
    ''' One handler serves eight numeric From boxes. The sender chooses the matching To box, and any
    ''' other sender leaves without change.
    ''' </summary>
    Private Sub txtSurFr_Validated(sender As Object, e As EventArgs) Handles txtSurFr.Validated, txtTankaFr.Validated, txtKinFr.Validated, txtIriSurFr.Validated,
                                                                             txtCaseSurFr.Validated, txtGaiTankaFr.Validated, txtGaiKinFr.Validated, txtRateFr.Validated
        Dim w_msg As String = ""
        Try
            Dim w_txtFr As Ctl_GcColorNum = Nothing
            Dim w_txtTo As Ctl_GcColorNum = Nothing
            If sender Is txtSurFr Then
                w_txtFr = txtSurFr : w_txtTo = txtSurTo
            ElseIf sender Is txtTankaFr Then
                w_txtFr = txtTankaFr : w_txtTo = txtTankaTo
            ElseIf sender Is txtKinFr Then
                w_txtFr = txtKinFr : w_txtTo = txtKinTo
            ElseIf sender Is txtIriSurFr Then
                w_txtFr = txtIriSurFr : w_txtTo = txtIriSurTo
            ElseIf sender Is txtCaseSurFr Then
                w_txtFr = txtCaseSurFr : w_txtTo = txtCaseSurTo
            ElseIf sender Is txtGaiTankaFr Then
                w_txtFr = txtGaiTankaFr : w_txtTo = txtGaiTankaTo
            ElseIf sender Is txtGaiKinFr Then
                w_txtFr = txtGaiKinFr : w_txtTo = txtGaiKinTo
            ElseIf sender Is txtRateFr Then
                w_txtFr = txtRateFr : w_txtTo = txtRateTo
            Else
                GoTo PROC_EXIT
            End If

            ' Compares numeric values, not text. An empty From changes nothing, and an empty To
            ' takes From. A lower To is raised, so From 50 and To 30 gives To 50, while To 80 is
            ' kept.
            If w_txtFr.Value.HasValue Then
                If w_txtTo.Value.HasValue Then
                    If w_txtTo.Value.Value < w_txtFr.Value.Value Then : w_txtTo.Text = w_txtFr.Text : End If
                Else
                    w_txtTo.Text = w_txtFr.Text
                End If
            End If

PROC_EXIT:
        Catch ex As Exception
            Dim st As New StackTrace
            w_msg = ex.Message + vbCrLf + vbCrLf + st.GetFrame(0).GetMethod().ReflectedType.ToString + vbCrLf + st.GetFrame(0).GetMethod.Name
        Finally
            If w_msg <> "" Then MessageBox.Show(w_msg, "発注明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

#End Region

#Region " 出力条件 (出力項目) "

    ''' <summary>
    ''' Stores the ID chosen in the picker in the active cell's Tag, which SetSyosaiJoken reads
    ''' later; an empty ID also clears the cell text. After every OK, the column is refit to its
    ''' content and ClearIniWidth is called. The dialog is disposed whether or not OK was chosen.
    ''' </summary>
    Private Sub btnSelectOutput_Click(sender As Object, e As EventArgs) Handles btnSelectOutput.Click
        Dim wFrm As New FRM_LS01_003
        If wFrm.ShowDialog = DialogResult.OK Then
            Dim w_spdSheet As SheetView = spdOutputItem.ActiveSheet
            w_spdSheet.ActiveCell.Tag = wFrm.m_koumokuID
            If (wFrm.m_koumokuID <> "") Then
                w_spdSheet.ActiveCell.Text = wFrm.m_koumokuNm
            Else
                w_spdSheet.ActiveCell.Text = ""
            End If

            w_spdSheet.Columns(w_spdSheet.ActiveColumnIndex).Width = w_spdSheet.Columns(w_spdSheet.ActiveColumnIndex).GetPreferredWidth
            Call ClearIniWidth()
        End If
        wFrm.Dispose()
    End Sub

    ''' <summary>
    ''' Moves the active column one place left, data included, and keeps the same row active in the
    ''' moved column, so repeated clicks keep moving it left. Column 0 is left as it is.
    ''' SetSyosaiJoken reads columns left to right, so this changes the output order.
    ''' </summary>
    Private Sub btnMoveLeft_Click(sender As Object, e As EventArgs) Handles btnMoveLeft.Click
        Dim w_msg As String = ""

        Try
            Dim w_spdSheet As SheetView = spdOutputItem.ActiveSheet
            Dim w_activeCol As Integer = w_spdSheet.ActiveColumnIndex
            If w_activeCol = 0 Then : GoTo PROC_EXIT : End If

            w_spdSheet.MoveColumn(w_activeCol, w_activeCol - 1, True)
            w_spdSheet.SetActiveCell(w_spdSheet.ActiveRowIndex, w_activeCol - 1)

            Call ClearIniWidth()
PROC_EXIT:
        Catch ex As Exception
            Dim st As New StackTrace
            w_msg = ex.Message + vbCrLf + vbCrLf + st.GetFrame(0).GetMethod().ReflectedType.ToString + vbCrLf + st.GetFrame(0).GetMethod.Name
        Finally
            If w_msg <> "" Then MessageBox.Show(w_msg, "発注明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

#End Region

End Class
