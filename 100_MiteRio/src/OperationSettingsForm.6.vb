' Loads the operation settings master in a background worker, copies it into the spread grid and
' the other controls, and writes edits back through a second worker started by F5. On load,
' bgWorkerHyoji_DoWork fills m_unyoData through GetUnyoInfo. Its completed handler keys that table
' by UNYO_KEY and fills each grid row whose column 0 key it finds. It locks or hides rows, numbers
' the visible ones, sets the other controls, then disposes m_unyoData. On update, SubF5Syori
' disables the form, checks input and starts bgWorkerKousin; KousinUnyo gathers changed keys by
' comparing grid columns 2 and 4 and control Text with Tag, and calls KousinUnyoDB. The completed
' handlers' Finally blocks re-enable the form and stop the progress animation for both workers.
Imports FarPoint.Win.Spread

Partial Public Class OperationSettingsForm
    Inherits FRM_COM01_001


#Region "表示処理"

    Private Sub bgWorkerHyoji_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerHyoji.DoWork
        Dim strMSG As String = ""

        Try

            ' Preset to failure so an early Exit Sub or an exception reaches RunWorkerCompleted as
            ' a negative result; only a full load reaches the 0 below.
            e.Result = -255

            '運用設定マスタ情報取得
            If GetUnyoInfo(strMSG, False) < 0 Then Exit Sub


            ' Cleared after each fresh load; bgWorkerKousin_RunWorkerCompleted reads this flag to
            ' decide whether to show the restart message.
            m_chkKaikeiSoft = False

            e.Result = 0

        Catch ex As Exception

            Dim st As New System.Diagnostics.StackTrace()   'スタックトレースオブジェクトの作成
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0) '一番上のスタックフレームを取得
            ' Frame 0 of a StackTrace created here is the current method, so the message names
            ' this handler, not the frame that threw; the same pattern recurs in every catch
            ' below.
            strMSG = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) & sf.GetMethod.ReflectedType.ToString & Chr(13) & Chr(10) & sf.GetMethod.Name     '全体のメッセージをセット
        Finally

            If strMSG <> "" Then
                ' strMSG is set either by GetUnyoInfo through its ByRef argument or by the catch
                ' above; an empty string means no message.
                MessageBox.Show(strMSG, "運用設定", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    Private Sub bgWorkerHyoji_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkerHyoji.ProgressChanged

    End Sub

    Private Sub bgWorkerHyoji_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerHyoji.RunWorkerCompleted
        Dim strMSG As String = ""

        Try

            ' Any negative result, including the -255 preset, switches to InitErr mode and leaves
            ' the grid unfilled; Exit Sub still runs the Finally, so the form is re-enabled and
            ' m_unyoData disposed.
            If CInt(e.Result) < 0 Then

                SubChangeMode(MyMode.InitErr)
                '初期表示中にエラーが発生した場合
                FK01.FK01_FncToTopGamenEx(Me.Handle, strMSG)
                Exit Sub

            End If

            Dim tblUnyo As DataTable = m_unyoData.Tables(0)
            ' The key lets Rows.Find look rows up by key string; if UNYO_KEY holds duplicates,
            ' setting the key throws and the catch turns that into the shown message.
            tblUnyo.PrimaryKey = New DataColumn() {tblUnyo.Columns.Item("UNYO_KEY")}

            Dim tblRow As DataRow

            Dim strUnyoKey As String
            Dim strItiBi As String

            ' KAISI_YMD is required: if it is missing, the handler shows a message and returns
            ' before any grid row is filled, and SubChangeMode(MyMode.Init) is not reached.
            tblRow = tblUnyo.Rows.Find("KAISI_YMD")
            If tblRow Is Nothing Then
                strMSG = "導入開始日が運用設定マスタにありません"
                Exit Sub
            End If
            ' Kept as a string and later compared with today's yyyyMMdd text; equal-length digit
            ' strings compare in the same order as the dates they spell.
            strItiBi = Trim(tblRow.Item("UNYO_VAL"))


            tblRow = tblUnyo.Rows.Find("ZAIKO_KAISI_YMD")
            If tblRow Is Nothing Then
                strMSG = "在庫開始日が運用設定マスタにありません"
                Exit Sub
            End If
            ' The loaded stock start date is kept in a form field so later code in the class can
            ' compare against the value read here.
            m_Old_sZaikoKaisiYmd = Trim(tblRow.Item("UNYO_VAL"))


            Dim fb_hiki_nyukin_option As Boolean = False

            tblRow = tblUnyo.Rows.Find("FB_HIKI_NYUKIN_OPTION")
            If tblRow Is Nothing Then
                fb_hiki_nyukin_option = False
            Else
                ' A missing row means the option is off; any nonzero number turns it on, and
                ' non-numeric text makes CInt throw into the catch.
                fb_hiki_nyukin_option = CInt(tblRow.Item("UNYO_VAL")) <> 0
            End If


            With spdMain.ActiveSheet

                ' Grid rows carry their key in column 0 before this runs; a row whose key has no
                ' master row keeps its cells and stays visible. Columns 2 and 4 both get the
                ' value, and KousinUnyo later treats a difference between them as an edit.
                For I = 0 To .Rows.Count - 1

                    strUnyoKey = .Cells(I, 0).Text
                    tblRow = tblUnyo.Rows.Find(strUnyoKey)
                    If Not (tblRow Is Nothing) Then
                        .Cells(I, 1).Text = Trim(tblRow.Item("KEY_NM"))
                        .Cells(I, 2).Text = Trim(tblRow.Item("UNYO_VAL"))
                        .Cells(I, 4).Text = Trim(tblRow.Item("UNYO_VAL"))
                        .Cells(I, 5).Text = Trim(tblRow.Item("CAPTION"))
                        .Cells(I, 6).Text = Trim(tblRow.Item("HENKO_OK"))
                        .Cells(I, 7).Text = Trim(tblRow.Item("HYOJI_OK"))

                        '値表示処理
                        SetUnyoValHyoji(spdMain.ActiveSheet, strUnyoKey, Trim(tblRow.Item("UNYO_VAL")), I)

                        'セルのロックをかける
                        If strItiBi <> "" And strItiBi <= Now.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo) And .Cells(I, 6).Text <> "1" Then

                            ' Column 3 is locked when the start date is set, is on or before
                            ' today, and column 6 (HENKO_OK) is not "1"; a row with HENKO_OK "1"
                            ' stays editable even after the start date has passed.
                            SpdComm.SetCellState(spdMain.ActiveSheet, I, 3, SpdComm.genmCellState.UnEditable_Skip)
                            .Cells(I, 3).Locked = True

                        Else
                            SpdComm.SetCellState(spdMain.ActiveSheet, I, 3, SpdComm.genmCellState.Editable_NoSkip)

                        End If

                        Select Case Trim(tblRow.Item("UNYO_KEY"))
                            Case "FB_NYUKIN_FORMAT",
                                "FB_NYUKIN_SEARCH_SEQSK",
                                "FB_NYUKIN_TESURYO_AUTO",
                                "FB_NYUKIN_TESURYO_MIN",
                                "FB_NYUKIN_TESURYO_MAX"

                                ' These five FB rows appear only when FB_HIKI_NYUKIN_OPTION is
                                ' nonzero; the HYOJI_OK check below runs afterwards, so it can
                                ' still hide them.
                                .Rows(I).Visible = fb_hiki_nyukin_option
                        End Select

                        '表示非対象項目は非表示
                        If .Cells(I, 7).Text <> "1" Then
                            ' Because this runs last, HYOJI_OK wins: an FB row with the option on
                            ' but HYOJI_OK "0" ends up hidden.
                            .Rows(I).Visible = False
                        End If

                    End If

                Next

                '行番号付番
                Dim iCnt As Integer = 0
                ' Only visible rows get a number, so with rows 0, 1 and 3 visible and row 2 hidden
                ' the headers read 1, 2 and 3, and row 2's header text is left as it was.
                For I = 0 To .Rows.Count - 1

                    If .Rows(I).Visible = True Then
                        iCnt += 1
                        .RowHeader.Cells(I, 0).Text = iCnt
                    End If
                    .RowHeader.Rows(I).BackColor = FK01.gcolorLabelBack
                Next

            End With

            ' Puts the cursor back on the first cell and scrolls it into view after a reload.
            spdMain.ActiveSheet.SetActiveCell(0, 0)
            spdMain.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)

            'その他コントロール値セット
            SetCtrlSonota()

            '会計部門コントロール値セット
            SetCtrlKaikeiBugyo(tblUnyo, strItiBi)

            ' The selection handler is called directly with Nothing for both arguments, so that
            ' handler must not depend on sender or e.
            cboKAIKEI_SOFT_SelectedIndexChanged(Nothing, Nothing)
            cboKAIKEI_SOFT.ReadOnly = True

            'オプションコントロール値セット
            SetCtrlOption(tblUnyo, strItiBi)

            ' Normal mode is set only after every control has been filled; any exception above
            ' skips it.
            SubChangeMode(MyMode.Init)

        Catch ex As Exception

            Dim st As New System.Diagnostics.StackTrace()   'スタックトレースオブジェクトの作成
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0) '一番上のスタックフレームを取得
            strMSG = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) & sf.GetMethod.ReflectedType.ToString & Chr(13) & Chr(10) & sf.GetMethod.Name     '全体のメッセージをセット
        Finally

            ' Runs on success and failure alike, undoing the disabled state and wait cursor set
            ' before the load started.
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            Ani_ProgressRev1.EndDsp()

            If Not (m_unyoData Is Nothing) Then
                ' The loaded data is released here, so any later step that needs it must call
                ' GetUnyoInfo again, as the update completion handler does.
                m_unyoData.Dispose()
                m_unyoData = Nothing
            End If

            If strMSG <> "" Then
                MessageBox.Show(strMSG, "運用設定", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

#End Region

#Region "ファンクションキー押下時処理"

    ''' <summary>
    ''' F5：更新処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF5Syori()

        Dim strMSG As String = ""
        ' Becomes True only once the worker is about to start; from then on the worker's completed
        ' handler, not this Finally, re-enables the form.
        Dim bChk As Boolean = False

        Try

            '編集されているコントロールを強制的に編集確定モードに変更
            HideEditor(True)

            ' The form is disabled before the input check, so a failed check depends on the
            ' Finally below to enable it again.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            Ani_ProgressRev1.StartDsp()

            '入力チェック
            If FncErrCheck() < 0 Then Exit Sub

            bChk = True

            ' Runs KousinUnyo off the UI thread; results come back in
            ' bgWorkerKousin_RunWorkerCompleted.
            bgWorkerKousin.RunWorkerAsync()

        Catch ex As Exception

            Dim st As New System.Diagnostics.StackTrace()   'スタックトレースオブジェクトの作成
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0) '一番上のスタックフレームを取得
            strMSG = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) & sf.GetMethod.ReflectedType.ToString & Chr(13) & Chr(10) & sf.GetMethod.Name     '全体のメッセージをセット
        Finally

            If strMSG <> "" Then
                MessageBox.Show(strMSG, "運用設定", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            If bChk = False Then
                Me.Enabled = True
                Me.Cursor = Cursors.Default

                Ani_ProgressRev1.EndDsp()

            End If

        End Try

    End Sub

    ''' <summary>
    ''' F6：戻る（復元）処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF6Syori()
        Dim strMSG As String = ""

        Try

            '確認メッセージ
            If MessageBox.Show("表示内容を破棄して再読み込みを行います。よろしいですか？", "運用設定", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.No Then
                ' Answering No leaves the grid and all unsaved edits untouched.
                Exit Sub
            End If

            ' Runs only after the user confirms with Yes, and discards the current edits.
            FncShowItiran()

        Catch ex As Exception

            Dim st As New System.Diagnostics.StackTrace()   'スタックトレースオブジェクトの作成
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0) '一番上のスタックフレームを取得
            strMSG = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) & sf.GetMethod.ReflectedType.ToString & Chr(13) & Chr(10) & sf.GetMethod.Name     '全体のメッセージをセット
        Finally

            If strMSG <> "" Then
                MessageBox.Show(strMSG, "運用設定", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub

    ''' <summary>
    ''' F7：未使用
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF7Syori()
    End Sub

    ''' <summary>
    ''' F8：未使用
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF8Syori()
    End Sub

    ''' <summary>
    ''' F9：未使用
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF9Syori()
    End Sub

    ''' <summary>
    ''' F10：未使用
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF10Syori()
    End Sub

    ''' <summary>
    ''' F11：未使用
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF11Syori()
    End Sub


#End Region

#Region "更新処理"

    Private Sub bgWorkerKousin_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerKousin.DoWork

        Dim strMSG As String = ""

        Try

            ' Preset to failure so that an exception thrown inside KousinUnyo still reports -255
            ' to the completed handler.
            e.Result = -255

            Dim iRtn As Integer = -255

            iRtn = KousinUnyo(strMSG)

            ' KousinUnyo returns either -255 or 0, and that value is passed on unchanged.
            e.Result = iRtn

        Catch ex As Exception

            Dim st As New System.Diagnostics.StackTrace()   'スタックトレースオブジェクトの作成
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0) '一番上のスタックフレームを取得
            strMSG = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) & sf.GetMethod.ReflectedType.ToString & Chr(13) & Chr(10) & sf.GetMethod.Name     '全体のメッセージをセット
        Finally
            If strMSG <> "" Then
                MessageBox.Show(strMSG, "運用設定", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    Private Sub bgWorkerKousin_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkerKousin.ProgressChanged

    End Sub

    Private Sub bgWorkerKousin_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerKousin.RunWorkerCompleted
        Dim strMSG As String = ""

        Try

            ' Only exactly -255 counts as failure; every other value follows the success path
            ' below.
            If CInt(e.Result) = -255 Then
                FK01.FK01_FncToTopGamenEx(Me.Handle, strMSG)
                Exit Sub
            Else

                '1件以上更新した場合
                If m_chkKaikeiSoft = True Then
                    ' Shown before the reload whenever m_chkKaikeiSoft is True at this point.
                    MessageBox.Show("会計ソフトを変更しました。メインメニューを一旦閉じて再起動してください", "運用設定", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                End If

                '運用設定マスタ情報取得
                If GetUnyoInfo(strMSG, False) < 0 Then Exit Sub

                ' Cleared only after the reload succeeds; if GetUnyoInfo fails, the handler exits
                ' before this line and before FncShowItiran.
                m_chkKaikeiSoft = False

                FncShowItiran()

            End If

        Catch ex As Exception

            Dim st As New System.Diagnostics.StackTrace()   'スタックトレースオブジェクトの作成
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0) '一番上のスタックフレームを取得
            strMSG = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) & sf.GetMethod.ReflectedType.ToString & Chr(13) & Chr(10) & sf.GetMethod.Name     '全体のメッセージをセット
        Finally

            ' Releases the form that SubF5Syori disabled before starting the worker; this runs
            ' whatever the result.
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            Ani_ProgressRev1.EndDsp()

            If strMSG <> "" Then
                MessageBox.Show(strMSG, "運用設定", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub


    ''' <summary>
    ''' Returns 0 only after KousinUnyoDB succeeds and -255 otherwise, with the reason in PO_ErrMsg;
    ''' changed settings are gathered into parallel key and value lists before any database call.
    ''' </summary>
    Private Function KousinUnyo(ByRef PO_ErrMsg As String) As Integer

        '更新項目UNYO_KEY退避エリア
        Dim lstUnyoKey1 As New List(Of String)      'KAI_DB設定
        ' lstUnyoKey1 and lstUnyoVal1 are filled together, so entry i of each forms one key/value
        ' pair; adding to only one of them would misalign every pair after it.
        Dim lstUnyoVal1 As New List(Of String)      'KAI_DB設定
        Dim lstSQL_MIYADO_ID As New List(Of String)      '宿ID
        Dim lstSQL_MIYADO_ID_VAL As New List(Of String)      '宿ID(処理対象)

        KousinUnyo = -255

        ' Log text is grouped by the category number later passed to Opedetail: grid settings use
        ' 1, this list 2, and the list below 3.
        Dim lstLogMsg2 As New List(Of String)      '運用設定ログ

        Dim lstLogMsg3 As New List(Of String)      '会計ソフトログ

        Dim lstLogMsg4 As New List(Of String)      'web報告書作成オプション


        Try

            PO_ErrMsg = ""

            With spdMain.ActiveSheet
                For ii As Integer = 0 To .RowCount - 1
                    ' Every grid row is checked, hidden ones included; for example, column 2 "0"
                    ' and column 4 "1" queue that row's key with value "1" and log its column 1
                    ' name.
                    If .Cells(ii, 2).Text <> .Cells(ii, 4).Text Then

                        lstUnyoKey1.Add(Trim(.Cells(ii, 0).Text))
                        lstUnyoVal1.Add(Trim(.Cells(ii, 4).Text))
                        lstLogMsg2.Add(Trim(.Cells(ii, 1).Text))

                    End If
                Next
            End With

            ' Opedetail for these rows runs before KousinUnyoDB, so the log entries are written
            ' before the database update takes place.
            If lstLogMsg2.Count <> 0 Then
                '運用の更新
                Call Opedetail(lstLogMsg2, 1)
            End If


            'その他コントロール更新項目リスト作成
            If SetKousinList_Sonota(PO_ErrMsg) < 0 Then Exit Function

            ' Tag holds the loaded value; both sides are trimmed for the comparison, but the
            ' untrimmed Text is what gets stored.
            If Trim(txtOpelogSaveMo.Text).Trim <> CStr(txtOpelogSaveMo.Tag).Trim Then
                lstUnyoKey1.Add("LOGSAVE_MONTH")
                lstUnyoVal1.Add(txtOpelogSaveMo.Text)

                ' 運用ログ
                FK01.FK01_WriteOpeLog("設定", "設定後のログ保持期間: " & txtOpelogSaveMo.Text & "ヶ月")

            End If


            '会計ソフト更新項目リスト作成
            If SetKousinList_kaisyaAll(lstSQL_MIYADO_ID, lstSQL_MIYADO_ID_VAL, lstLogMsg3, lstLogMsg4, PO_ErrMsg) < 0 Then Exit Function


            ' A selected item is required here, since its Tag is read directly; the stored value
            ' is that item's Tag, not its display text.
            If CStr(cboWEB_REPORT_OPTION.SelectedItem.Tag) <> CStr(cboWEB_REPORT_OPTION.Tag) Then
                lstUnyoKey1.Add("WR_OPTION")
                lstUnyoVal1.Add(CStr(cboWEB_REPORT_OPTION.SelectedItem.Tag))
                lstLogMsg4.Add(lblTitleWEB_REPORT_OPTION.Text & ": " & cboWEB_REPORT_OPTION.SelectedItem.Text)
            End If

            ' This block and the three like it follow one pattern: a trimmed Text that differs
            ' from Tag adds a key, the raw Text as its value, and a label-plus-value line for the
            ' category 3 log.
            If Trim(txtWEB_REPORT_OP_KeiyakuId.Text).Trim <> CStr(txtWEB_REPORT_OP_KeiyakuId.Tag).Trim Then
                lstUnyoKey1.Add("WR_KEIYAKU_ID")
                lstUnyoVal1.Add(txtWEB_REPORT_OP_KeiyakuId.Text)
                lstLogMsg4.Add(lblTitleWEB_REPORT_OP_KeiyakuId.Text & ": " & txtWEB_REPORT_OP_KeiyakuId.Text)
            End If

            If Trim(txtWEB_REPORT_OP_ServerNm.Text).Trim <> CStr(txtWEB_REPORT_OP_ServerNm.Tag).Trim Then
                lstUnyoKey1.Add("WR_SERVER_NAME")
                lstUnyoVal1.Add(txtWEB_REPORT_OP_ServerNm.Text)
                lstLogMsg4.Add(lblTitleWEB_REPORT_OP_ServerNm.Text & ": " & txtWEB_REPORT_OP_ServerNm.Text)
            End If

            If Trim(txtWEB_REPORT_OP_DBNm.Text).Trim <> CStr(txtWEB_REPORT_OP_DBNm.Tag).Trim Then
                lstUnyoKey1.Add("WR_DB_NAME")
                lstUnyoVal1.Add(txtWEB_REPORT_OP_DBNm.Text)
                lstLogMsg4.Add(lblTitleWEB_REPORT_OP_DBNm.Text & ": " & txtWEB_REPORT_OP_DBNm.Text)
            End If

            If Trim(txtWEB_REPORT_OP_DBUserNm.Text).Trim <> CStr(txtWEB_REPORT_OP_DBUserNm.Tag).Trim Then
                lstUnyoKey1.Add("WR_DB_USER_NAME")
                lstUnyoVal1.Add(txtWEB_REPORT_OP_DBUserNm.Text)
                lstLogMsg4.Add(lblTitleWEB_REPORT_OP_DBUserNm.Text & ": " & txtWEB_REPORT_OP_DBUserNm.Text)

            End If

            '会計ソフトの更新
            If lstLogMsg3.Count <> 0 Then
                ' Written only when the company list produced entries; the category 3 log below
                ' also includes the web report lines added above.
                Call Opedetail(lstLogMsg3, 2)
            End If


            '会計ソフト各社の更新
            If lstLogMsg4.Count <> 0 Then
                Call Opedetail(lstLogMsg4, 3)
            End If



            '運用設定、会計ソフトDB更新
            If KousinUnyoDB(lstUnyoKey1, lstUnyoVal1, lstSQL_MIYADO_ID, lstSQL_MIYADO_ID_VAL, PO_ErrMsg) < 0 Then Exit Function

            ' Success is set only after the database update succeeds; an exit or exception leaves
            ' -255.
            KousinUnyo = 0

        Catch ex As Exception

            Dim st As New System.Diagnostics.StackTrace()   'スタックトレースオブジェクトの作成
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0) '一番上のスタックフレームを取得
            PO_ErrMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) & sf.GetMethod.ReflectedType.ToString & Chr(13) & Chr(10) & sf.GetMethod.Name     '全体のメッセージをセット
        End Try

    End Function

    ''' <summary>
    ''' その他コントロール登録処理(リスト作成)
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetKousinList_Sonota(ByRef PO_ErrMsg As String) As Integer

        ' Rebuilds m_nykAddDenkuList with one entry per changed slot, using the four codes 61W,
        ' 61X, 61Y and 61Z; unchanged slots add nothing, so an empty list means no change.
        SetKousinList_Sonota = -255

        Try
            PO_ErrMsg = ""


            ' 追加入金伝区（振込型主契約）
            m_nykAddDenkuList.Clear()

            ' The checkbox is mapped to "1" or "0" so it can be compared with the string in Tag;
            ' for example, Tag "0" with the box checked gives "1", which queues an entry with flag
            ' 1.
            Dim tmpChkSiyo As String = If(chkNykFuriDenku_Siyo_1.Checked = True, "1", "0")
            If tmpChkSiyo <> CStr(chkNykFuriDenku_Siyo_1.Tag) OrElse txtNykFuriDenku_Rm_1.Text.Trim <> (CStr(txtNykFuriDenku_Rm_1.Tag)).Trim Then
                ' A change to either the flag or the trimmed short name is enough, and the entry
                ' carries both current values; the operation log is written now, before any
                ' database update.
                Dim typAddDenku As New typAddNykDenku("61W", If(chkNykFuriDenku_Siyo_1.Checked = True, 1, 0), txtNykFuriDenku_Rm_1.Text.Trim)
                m_nykAddDenkuList.Add(typAddDenku)

                ' 運用ログ
                FK01.FK01_WriteOpeLog("更新", "追加入金伝区　" & "振込型１ 使用区分：" & If(typAddDenku.UsageFlag = 1, "使用する", "使用しない") & "  略名:" & typAddDenku.DENKU_RM)
            End If

            tmpChkSiyo = If(chkNykFuriDenku_Siyo_2.Checked = True, "1", "0")
            If tmpChkSiyo <> CStr(chkNykFuriDenku_Siyo_2.Tag) OrElse txtNykFuriDenku_Rm_2.Text.Trim <> (CStr(txtNykFuriDenku_Rm_2.Tag)).Trim Then
                Dim typAddDenku As New typAddNykDenku("61X", If(chkNykFuriDenku_Siyo_2.Checked = True, 1, 0), txtNykFuriDenku_Rm_2.Text.Trim)
                m_nykAddDenkuList.Add(typAddDenku)

                ' 運用ログ
                FK01.FK01_WriteOpeLog("更新", "追加入金伝区　" & "振込型２ 使用区分：" & If(typAddDenku.UsageFlag = 1, "使用する", "使用しない") & "  略名:" & typAddDenku.DENKU_RM)
            End If

            ' The two discount slots follow the same compare, queue and log steps as the two
            ' transfer slots above.
            tmpChkSiyo = If(chkNykNebiDenku_Siyo_1.Checked = True, "1", "0")
            If tmpChkSiyo <> CStr(chkNykNebiDenku_Siyo_1.Tag) OrElse txtNykNebiDenku_Rm_1.Text.Trim <> (CStr(txtNykNebiDenku_Rm_1.Tag)).Trim Then
                Dim typAddDenku As New typAddNykDenku("61Y", If(chkNykNebiDenku_Siyo_1.Checked = True, 1, 0), txtNykNebiDenku_Rm_1.Text.Trim)
                m_nykAddDenkuList.Add(typAddDenku)

                ' 運用ログ
                FK01.FK01_WriteOpeLog("更新", "追加入金伝区　" & "値引型１ 使用区分：" & If(typAddDenku.UsageFlag = 1, "使用する", "使用しない") & "  略名:" & typAddDenku.DENKU_RM)
            End If

            tmpChkSiyo = If(chkNykNebiDenku_Siyo_2.Checked = True, "1", "0")
            If tmpChkSiyo <> CStr(chkNykNebiDenku_Siyo_2.Tag) OrElse txtNykNebiDenku_Rm_2.Text.Trim <> (CStr(txtNykNebiDenku_Rm_2.Tag)).Trim Then
                Dim typAddDenku As New typAddNykDenku("61Z", If(chkNykNebiDenku_Siyo_2.Checked = True, 1, 0), txtNykNebiDenku_Rm_2.Text.Trim)
                m_nykAddDenkuList.Add(typAddDenku)

                ' 運用ログ
                FK01.FK01_WriteOpeLog("更新", "追加入金伝区　" & "値引型２ 使用区分：" & If(typAddDenku.UsageFlag = 1, "使用する", "使用しない") & "  略名:" & typAddDenku.DENKU_RM)
            End If


            ' Reached only if all four slots were checked without an exception; the caller stops
            ' the whole update on a negative result.
            SetKousinList_Sonota = 0

        Catch ex As Exception

            Dim st As New System.Diagnostics.StackTrace()   'スタックトレースオブジェクトの作成
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0) '一番上のスタックフレームを取得
            PO_ErrMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) & sf.GetMethod.ReflectedType.ToString & Chr(13) & Chr(10) & sf.GetMethod.Name     '全体のメッセージをセット
        End Try

    End Function


#End Region
End Class
