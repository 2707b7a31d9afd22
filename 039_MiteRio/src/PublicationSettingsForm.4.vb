' Loads the fetched record list into the spdMain grid, turns edited grid rows back into update
' records, sends notification mail for selected rows, exports the grid to Excel and resets the
' search editors. When the background list fetch completes, m_WRRenkeiData is copied into fixed
' column positions, and SubF5Syori later reads those same positions back into gtypWRChoboKokai
' records for WRChoboKousin, so the fill and the read-back must change together. SubF5Syori and
' SubF10Syori both treat a row as a mail target by testing column 17 for "〇". Each handler
' collects its error text in strMsg and shows it from its Finally block, where the form is also
' re-enabled.
Partial Public Class PublicationSettingsForm
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Runs on the UI thread after the list worker ends; m_WRRenkeiData must already hold the
    ''' fetched rows, and a negative e.Result stops before the grid is touched.
    ''' </summary>
    Private Sub bgWorkerHyoji_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerHyoji.RunWorkerCompleted
        Dim strMsg As String = ""
        Dim ReturnCode As Integer

        Try
            If CInt(e.Result) < 0 Then
                SubChangeMode(MyMode.InitErr)
                '一覧取得でキャンセルが押されたとき、または、一覧取得に失敗した場合
                FK01_FncToTopGamenEx(Me.Handle, strMsg)
                ' Exit Sub inside Try still runs the Finally block, so the form is re-enabled and
                ' the progress animation stopped on this path too.
                Exit Sub
            End If


            With spdMain.ActiveSheet
                If KokaiKbnPublicRadio.Checked = True Then
                    ' Extended selection only in the public-filter view lets several rows be
                    ' selected, which is what SubF10Syori reads through GetSelections when
                    ' counting mail targets.
                    .OperationMode = FarPoint.Win.Spread.OperationMode.ExtendedSelect
                Else
                    .OperationMode = FarPoint.Win.Spread.OperationMode.Normal
                End If

                .RowCount = m_WRRenkeiData.Count
                ' The count is shown with digit grouping and a unit suffix, e.g. 1234 rows become
                ' "1,234 件".
                lblDataCnt.Text = m_WRRenkeiData.Count.ToString("#,##0 件")

                ' Skipped for an empty list, because every range below ends at RowCount - 1, which
                ' would be -1.
                If .RowCount <> 0 Then
                    .Cells(0, 1, .RowCount - 1, 1).StyleName = C_STYLENAME_CHK
                    .Cells(0, 3, .RowCount - 1, 3).StyleName = C_STYLENAME_CHK
                    .Cells(0, 2, .RowCount - 1, 2).StyleName = C_STYLENAME_TEXT  '隠しカラム
                    ' Gives text style to column 4 through the last column, so the column 22 and
                    ' column 25 styles below must stay after this line or they would be
                    ' overwritten.
                    .Cells(0, 4, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                    .Cells(0, 22, .RowCount - 1, 22).StyleName = C_STYLENAME_TEXT_RIGHT
                    .Cells(0, 25, .RowCount - 1, 25).StyleName = C_STYLENAME_INTEGER
                    .Cells(0, 17, .RowCount - 1, 17).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center

                    For i As Integer = 0 To m_WRRenkeiData.Count - 1
                        If m_WRRenkeiData(i).KOKAI_KBN = genmWRKokaiKbn.Kokai Then
                            ' Column 2 keeps the loaded public flag as text, while column 3 is the
                            ' checkbox SubF5Syori reads back as KOKAI_KBN.
                            .Cells(i, 2).Text = 1
                            .Cells(i, 3).Value = 1
                        Else
                            .Cells(i, 2).Text = 0
                            .Cells(i, 3).Value = 0
                        End If

                        ' Column 4 holds the numeric status that SubF5Syori reads back into
                        ' STATUS; column 5 only shows its label.
                        If m_WRRenkeiData(i).STATUS = genmWRStatus.Yuko Then
                            .Cells(i, 4).Value = 1
                            .Cells(i, 5).Text = "有効"
                        Else
                            .Cells(i, 4).Value = 0
                            .Cells(i, 5).Text = "無効"
                        End If

                        ' Only "tk" and "in" fill columns 6 and 7; any other T_KBN leaves both
                        ' cells as they are, and column 6 is what SubF5Syori reads back as T_KBN.
                        If m_WRRenkeiData(i).T_KBN = "tk" Then
                            .Cells(i, 6).Text = m_WRRenkeiData(i).T_KBN
                            .Cells(i, 7).Text = "発行"
                        ElseIf m_WRRenkeiData(i).T_KBN = "in" Then
                            .Cells(i, 6).Text = m_WRRenkeiData(i).T_KBN
                            .Cells(i, 7).Text = "受領"
                        End If


                        ' The String.Trim method throws on a Nothing field, which would end the
                        ' fill in the Catch below, while the Trim function on the next name
                        ' columns returns an empty string for Nothing.
                        .Cells(i, 8).Text = m_WRRenkeiData(i).CHOBO_ID.Trim
                        .Cells(i, 9).Text = m_WRRenkeiData(i).OYA_CHOBO_ID.Trim
                        .Cells(i, 10).Text = m_WRRenkeiData(i).H_YMD.Trim
                        .Cells(i, 11).Text = m_WRRenkeiData(i).T_CD.Trim
                        .Cells(i, 12).Text = m_WRRenkeiData(i).T_NM1.Trim
                        .Cells(i, 13).Text = Trim(m_WRRenkeiData(i).TOKSK_NM1)
                        .Cells(i, 14).Text = Trim(m_WRRenkeiData(i).TOKSK_NM2)
                        .Cells(i, 15).Text = Trim(m_WRRenkeiData(i).KEISYO_NM)
                        .Cells(i, 16).Text = m_WRRenkeiData(i).UserMail.Trim
                        ' Issued rows show the mail marker text here and received rows get an
                        ' empty cell, so an "in" row never matches the "〇" test used by SubF5Syori
                        ' and SubF10Syori.
                        If m_WRRenkeiData(i).T_KBN = "tk" Then
                            .Cells(i, 17).Text = m_WRRenkeiData(i).TOKSK_MAIL_FL_NM.Trim
                        ElseIf m_WRRenkeiData(i).T_KBN = "in" Then
                            .Cells(i, 17).Text = ""
                        End If

                        .Cells(i, 18).Text = m_WRRenkeiData(i).USER_NAME.Trim
                        .Cells(i, 19).Text = m_WRRenkeiData(i).PG_ID.Trim
                        .Cells(i, 20).Text = m_WRRenkeiData(i).PG_NM.Trim
                        .Cells(i, 21).Text = m_WRRenkeiData(i).DATA_NO.Trim
                        .Cells(i, 22).Text = m_WRRenkeiData(i).DEN_NO.Trim
                        .Cells(i, 23).Text = m_WRRenkeiData(i).T_YMD.Trim
                        .Cells(i, 24).Text = m_WRRenkeiData(i).DW_FILE_NM.Trim
                        ' The amount is formatted for display through ToCurrency, but SubF5Syori
                        ' reads this cell's Value rather than this text.
                        .Cells(i, 25).Text = ToCurrency(CStr(m_WRRenkeiData(i).T_KIN).Trim)
                        .Cells(i, 26).Text = m_WRRenkeiData(i).DL_YMD.Trim
                        .Cells(i, 27).Text = m_WRRenkeiData(i).INPMAN.Trim
                        ' A negative result leaves the loop with later rows unlocked and skips the
                        ' cursor placement and mode change below; the message in strMsg is shown
                        ' from Finally.
                        ReturnCode = SetSpdCellLock(i, i, strMsg)
                        If ReturnCode < 0 Then
                            Exit Sub
                        End If
                    Next
                End If
            End With

            ' Scrolling to column 7 at the top-left first and then moving to column 1 with nearest
            ' positioning leaves the view at the sheet's start while the cursor sits on the first
            ' checkbox column.
            spdMain.ActiveSheet.SetActiveCell(0, 7)
            spdMain.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
            spdMain.ActiveSheet.SetActiveCell(0, 1)
            spdMain.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)
            ShowEditor(0, 1)
            ShowSetumei(0, 1)
            ' The list mode is entered only after every row has been filled and locked without
            ' error.
            SubChangeMode(MyMode.ItiranInit)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ' Frame 0 of a new StackTrace is this method, so the message names this form type and
            ' this handler.
            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            ' Runs on every exit path, including the early Exit Sub calls above.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

            If strMsg <> "" Then
                MessageBox.Show(strMsg, "WebReport公開設定", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Walks every grid row, builds one update record per row marked deleted or changed, counts the
    ''' rows that would trigger a notification mail, asks for confirmation above ten, then saves the
    ''' list through WRChoboKousin and closes the list panel.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()
        Dim strMsg As String = ""
        Dim isOpened As Boolean = False

        Dim WRUpdList As New List(Of gtypWRChoboKokai)
        Dim WRData As New gtypWRChoboKokai

        Dim wWRMailCnt As Integer = 0

        Try
            HideEditor(True)
            lblSetumei.Text = ""

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()

            '戻り値クリア
            m_WRMailAriFl = 0

            With spdMain.ActiveSheet
                For i As Integer = 0 To .RowCount - 1
                    ' Rows marked neither deleted nor changed keep whatever KousinSiji Initialize
                    ' leaves, and they are added to the list only when that value is non-zero.
                    WRData.Initialize()
                    ' The delete flag is tested first, so a row that is both deleted and changed
                    ' is sent as a delete.
                    If CBool(.Cells(i, m_delCol).Value) = True Then
                        WRData.KousinSiji = defKousin.Del
                    ElseIf CInt(.Cells(i, m_chgCol).Value) = 1 Then
                        WRData.KousinSiji = defKousin.Upd
                    End If

                    If WRData.KousinSiji <> 0 Then
                        ' The public flag comes from the editable checkbox in column 3, so an edit
                        ' made there is what gets saved.
                        If CBool(.Cells(i, 3).Value) = True Then
                            WRData.KOKAI_KBN = genmWRKokaiKbn.Kokai
                        Else
                            WRData.KOKAI_KBN = genmWRKokaiKbn.Hikokai
                        End If
                        WRData.STATUS = CInt(.Cells(i, 4).Value)
                        WRData.T_KBN = .Cells(i, 6).Text    '発行or受領
                        WRData.CHOBO_ID = .Cells(i, 8).Text
                        WRData.OYA_CHOBO_ID = .Cells(i, 9).Text
                        WRData.H_YMD = .Cells(i, 10).Text
                        WRData.T_YMD = .Cells(i, 23).Text
                        WRData.T_CD = .Cells(i, 11).Text
                        WRData.T_NM1 = .Cells(i, 12).Text
                        WRData.TOKSK_NM1 = .Cells(i, 13).Text
                        WRData.TOKSK_NM2 = .Cells(i, 14).Text
                        WRData.KEISYO_NM = .Cells(i, 15).Text
                        WRData.PG_ID = .Cells(i, 19).Text
                        WRData.PG_NM = .Cells(i, 20).Text
                        WRData.DATA_NO = .Cells(i, 21).Text
                        WRData.DEN_NO = .Cells(i, 22).Text
                        WRData.DW_FILE_NM = .Cells(i, 24).Text
                        WRData.USER_NAME = .Cells(i, 18).Text
                        ' Reads the cell Value, not the currency text the fill wrote into this
                        ' column.
                        WRData.T_KIN = .Cells(i, 25).Value
                        WRData.DL_YMD = .Cells(i, 26).Text
                        WRData.UserMail = .Cells(i, 16).Text

                        '公開通知メールの対象行
                        If .Cells(i, 17).Text.Trim = "〇" Then
                            WRData.TOKSK_MAIL_FL = True
                        Else
                            WRData.TOKSK_MAIL_FL = False
                        End If

                        'メール送信対象
                        If WRData.KOKAI_KBN = genmWRKokaiKbn.Kokai _
                            AndAlso WRData.STATUS = genmWRStatus.Yuko _
                            AndAlso WRData.T_KBN = "tk" _
                            AndAlso WRData.DL_YMD = "" _
                            AndAlso WRData.TOKSK_MAIL_FL = True _
                            AndAlso CBool(.Cells(i, m_delCol).Value) = False Then

                            ' A row counts only if it has a pending change, is public, valid,
                            ' issued ("tk"), has no download date, carries the "〇" marker and is
                            ' not being deleted; e.g. a changed row with all of these adds 1 and
                            ' sets m_WRMailAriFl to 1.
                            wWRMailCnt = wWRMailCnt + 1

                            'メールありフラグ更新
                            m_WRMailAriFl = 1
                        End If

                        Select Case WRData.KousinSiji
                            Case defKousin.Del
                                ' The operation log is written while rows are collected, before
                                ' the confirmation prompt and the save, so logged rows are not
                                ' undone if the user cancels or the save fails.
                                FK01_WriteOpeLog("更新", "削除, 帳簿ID：" & WRData.CHOBO_ID)
                            Case defKousin.Upd
                                FK01_WriteOpeLog("更新", "更新, 帳簿ID：" & WRData.CHOBO_ID)
                        End Select

                        WRUpdList.Add(WRData)
                    End If

                Next
            End With

            ' Both operands of And are always evaluated; the prompt appears only when mail sending
            ' is checked and more than ten rows count, so exactly ten saves without asking, and No
            ' is the default button.
            If chkMail.Checked = True And wWRMailCnt > 10 Then
                If MessageBox.Show("メール送信件数が最大で " & wWRMailCnt & "件 となりますが、このまま更新してよろしいですか？", "WebReport公開設定", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                    ' Returning here saves nothing; the Finally block still re-enables the form
                    ' and shows any message.
                    Return
                End If
            End If

            ' With no changed rows nothing is sent to WRChoboKousin, but the list panel is still
            ' closed below.
            If WRUpdList.Count <> 0 Then
                ' A negative result leaves the list panel open; the message it filled in strMsg is
                ' shown from Finally.
                If WRChoboKousin(WRUpdList, strMsg) < 0 Then
                    Exit Sub
                End If
            End If


            ShowItiranPanel(False)


        Catch ex As Exception
            'エラー時の処理
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "WebReport公開設定", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If Not isOpened Then
                Me.Enabled = True
                Me.Cursor = Cursors.Default
                Ani_ProgressRev1.EndDsp()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' These four overrides are empty, so the F6 to F9 keys have no action of their own on this
    ''' form.
    ''' </summary>
    Protected Overrides Sub SubF6Syori()
        '行挿入なし
    End Sub

    Protected Overrides Sub SubF7Syori()
        '行削除なし
    End Sub
    Protected Overrides Sub SubF8Syori()
        '未定義
    End Sub

    Protected Overrides Sub SubF9Syori()
        '未定義
    End Sub

    ''' <summary>
    ''' Counts mail targets among the selected rows only, requiring a user name in column 18, a mail
    ''' address in column 16 and exactly "〇" in column 17 (untrimmed here, unlike SubF5Syori), and
    ''' then hands over to WRChoboKousin_MailOnly.
    ''' </summary>
    Protected Overrides Sub SubF10Syori()
        Dim strMsg As String = ""
        Try
            HideEditor(True)

            ' The mail checkbox is checked before the selection, so with it off the user gets this
            ' notice even when nothing is selected.
            If chkMail.Checked = False Then
                strMsg = "「公開通知メールを送信する」チェックがＯＦＦのため、メールは送信されません。"
                Exit Sub
            End If

            Dim range() As FarPoint.Win.Spread.Model.CellRange = spdMain.ActiveSheet.GetSelections
            If range.Length = 0 Then
                strMsg = "送信対象データが選択されていません　一覧から出力したいデータを選択してください"
                Exit Sub
            End If

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            Dim cnt As Integer = 0
            With spdMain.ActiveSheet
                For i As Integer = 0 To range.Length - 1
                    For j As Integer = 0 To range(i).RowCount - 1
                        ' Each selection is a block of RowCount rows starting at Row; e.g. one
                        ' block on rows 0 to 2 and another on row 5 give four rows to check.
                        Dim iRow As Integer = range(i).Row + j
                        If .Cells(iRow, 18).Text <> "" And .Cells(iRow, 16).Text <> "" And .Cells(iRow, 17).Text = "〇" Then
                            cnt = cnt + 1
                        End If
                    Next
                Next
            End With
            ' Above ten targets the user must confirm, with No as the default; zero matching rows
            ' gives the same notice as an empty selection.
            If cnt > 10 Then
                If MessageBox.Show("メール送信予定件数が " & cnt & "件 となりますが、このまま更新してよろしいですか？", "WebReport公開設定", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                    Return
                End If
            ElseIf cnt = 0 Then
                strMsg = "送信対象データが選択されていません　一覧から出力したいデータを選択してください"
                Return
            End If

            WRChoboKousin_MailOnly(strMsg)

        Catch ex As Exception
            'エラー時の処理
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "WebReport公開設定", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Exports the grid to Excel through SetExceDirectOut, with a header text in m_prtJoken that
    ''' describes the current filter settings.
    ''' </summary>
    Protected Overrides Sub SubF11Syori()
        Dim strMsg As String = ""

        Try
            If spdMain.ActiveSheet.RowCount = 0 Then
                strMsg = "出力するデータがありません"
                Exit Sub
            End If

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            FK01_WriteOpeLog("エクセル", "伝票番号: " & txtDenNoFr.Text & " ～ " & txtDenNoTo.Text & " ")

            ' Setting Length to 0 empties the builder, so repeated exports do not append to an
            ' earlier header.
            m_prtJoken.Length = 0
            ' Each nested If falls through to an empty label when none of its radio buttons is
            ' checked.
            m_prtJoken.AppendLine("公開区分: " & If(radKokaiKbn_All.Checked, "全て", If(KokaiKbnPrivateRadio.Checked, "非公開", If(KokaiKbnPublicRadio.Checked, "公開", ""))) & "、 ステータス: " & If(radStatus_All.Checked, "全て", If(radStatus_Yuko.Checked, "有効", If(radStatus_Muko.Checked, "無効", ""))) & "、 取引区分: " & If(radTorihikiKbn_All.Checked, "全て", If(radTorihikiKbn_tk.Checked, "得意先へ発行", If(radTorihikiKbn_in.Checked, "取引先から受領", ""))) & " ")
            With m_Joken
                ' Dates come from the conditions stored in m_Joken, while the amounts and the
                ' fields below come from the text boxes as they stand now; an amount gets the "\"
                ' prefix only when something was entered.
                m_prtJoken.AppendLine("発行日: " & Com06_DayFmt(.HYmdFr) & "～" & Com06_DayFmt(.HYmdTo) & "、 取引日: " & Com06_DayFmt(.TYmdFr) & "～" & Com06_DayFmt(.TYmdTo) & "、 取引金額: " & If(txtKinFr.Text.Trim() <> "", "\" & ToCurrency(txtKinFr.Text), "") & "～" & If(txtKinTo.Text.Trim <> "", "\" & ToCurrency(txtKinTo.Text), "") & " ")
                m_prtJoken.AppendLine("伝票番号: " & txtDenNoFr.Text & "～" & txtDenNoTo.Text & "、 得意先: " & txtTokskCd.Text & "、 仕入先: " & txtSirskCd.Text & " ")
                m_prtJoken.AppendLine("取引先名: " & txtTorihikiskNm.Text & "を含む、 ファイル名: " & txtFileNm.Text & "を含む、 処理名: " & PageNameText.Text & "を含む ")
            End With

            SetExceDirectOut(Me, "WebReport公開設定", spdMain, m_prtJoken, strMsg)

        Catch ex As Exception
            'エラー時の処理
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            Try

                ' Errors while closing m_frmSyori are swallowed so that the form is still
                ' re-enabled and any export message is still shown.
                If m_frmSyori IsNot Nothing Then
                    FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
                '何もしない
            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "WebReport公開設定", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Clears and unlocks the GrapeCity editors in the container and descends into nested Panel and
    ''' GroupBox controls; any other control type, including other kinds of container, is left as
    ''' is.
    ''' </summary>
    Private Sub InitContainer(ByRef PI_Container As Control)
        Dim strMsg = ""
        Dim ctlControl As Control
        Try
            For Each ctlControl In PI_Container.Controls
                Select Case True
                    Case TypeOf ctlControl Is GrapeCity.Win.Editors.GcTextBox
                        DirectCast(ctlControl, GrapeCity.Win.Editors.GcTextBox).Text = ""
                        DirectCast(ctlControl, GrapeCity.Win.Editors.EditBase).ReadOnly = False
                        DirectCast(ctlControl, Control).TabStop = True
                    Case TypeOf ctlControl Is GrapeCity.Win.Editors.GcNumber
                        DirectCast(ctlControl, GrapeCity.Win.Editors.GcNumber).Value = 0
                        DirectCast(ctlControl, GrapeCity.Win.Editors.EditBase).ReadOnly = False
                        DirectCast(ctlControl, Control).TabStop = True
                    Case TypeOf ctlControl Is GrapeCity.Win.Editors.GcDateTime
                        DirectCast(ctlControl, GrapeCity.Win.Editors.GcDateTime).Text = ""
                        DirectCast(ctlControl, GrapeCity.Win.Editors.EditBase).ReadOnly = False
                        DirectCast(ctlControl, Control).TabStop = True
                    Case TypeOf ctlControl Is GrapeCity.Win.Editors.GcComboBox
                        ' A combo box with items is reset to its first entry and an empty one to
                        ' no selection.
                        If DirectCast(ctlControl, GrapeCity.Win.Editors.GcComboBox).Items.Count > 0 Then
                            DirectCast(ctlControl, GrapeCity.Win.Editors.GcComboBox).SelectedIndex = 0
                        Else
                            DirectCast(ctlControl, GrapeCity.Win.Editors.GcComboBox).SelectedIndex = -1
                        End If
                        DirectCast(ctlControl, GrapeCity.Win.Editors.EditBase).ReadOnly = False
                        DirectCast(ctlControl, Control).TabStop = True
                    Case TypeOf ctlControl Is Panel, TypeOf ctlControl Is GroupBox
                        ' The nested call has its own Catch and message box, so an error inside a
                        ' child container is shown there and the loop here goes on with the next
                        ' control.
                        InitContainer(ctlControl)
                End Select
            Next

        Catch ex As Exception
            'エラー時の処理
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "WebReport公開設定", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' After a code is picked from a lookup, focus moves forward to the next tab-stop control,
    ''' descending into nested containers and wrapping at the end; the picked code is not used here.
    ''' </summary>
    Private Sub txtCd_SansyoSelected(ByRef sender As Object, ByVal Cd As String)
        Me.SelectNextControl(CType(sender, Control), True, True, True, True)
    End Sub

    ''' <summary>
    ''' Walks the same control types and containers as InitContainer but only resets each editor's
    ''' Modified flag, leaving values, read-only state and tab stops as they are.
    ''' </summary>
    Private Sub InitContainerModified(ByRef PI_Container As Control)
        Dim strMsg = ""
        Dim ctlControl As Control
        Try
            For Each ctlControl In PI_Container.Controls
                Select Case True
                    Case TypeOf ctlControl Is GrapeCity.Win.Editors.GcTextBox
                        DirectCast(ctlControl, GrapeCity.Win.Editors.EditBase).Modified = False
                    Case TypeOf ctlControl Is GrapeCity.Win.Editors.GcNumber
                        DirectCast(ctlControl, GrapeCity.Win.Editors.EditBase).Modified = False
                    Case TypeOf ctlControl Is GrapeCity.Win.Editors.GcDateTime
                        DirectCast(ctlControl, GrapeCity.Win.Editors.EditBase).Modified = False
                    Case TypeOf ctlControl Is GrapeCity.Win.Editors.GcComboBox
                        DirectCast(ctlControl, GrapeCity.Win.Editors.EditBase).Modified = False
                    Case TypeOf ctlControl Is Panel, TypeOf ctlControl Is GroupBox
                        InitContainerModified(ctlControl)
                End Select
            Next

        Catch ex As Exception
            'エラー時の処理
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "WebReport公開設定", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

End Class
