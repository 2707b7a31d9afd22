' Handles the function-key actions of a direct-destination maintenance screen that works in two
' views, a spreadsheet list (Itiran) and a single-record panel (Individual), with m_curTaisyo
' selecting which view each handler acts on. F6 clears the current view, F8 switches between the
' views, F9 deletes the shown record, F10 opens print settings, and F11 either copies a list row
' into a new row or starts a new record from a code dialog. The two FncErrCheck functions check
' required names and duplicate codes. KousinChokuso turns the screen contents into add, update and
' delete entries, and ChokusoWriteList applies them inside one database transaction. Most handlers
' gather failure text in a local message string and show it from their Finally block after
' restoring the form.
Option Strict On
Option Explicit On
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread

Partial Public Class DirectDestinationForm
    Inherits FRM_COM01_001

    'ボタンF6押下時処理---------------------------------------------------------------------------------
    'Err   : -
    'Return: -
    '---------------------------------------------------------------------------------------------------
    Protected Overrides Sub SubF6Syori()
        ' Collects any failure text so that the Finally block can show it once, after the form has
        ' been re-enabled and the cursor reset.
        Dim strErrMessage As String = ""

        Try
            ' Only the view named by m_curTaisyo is reset; the other view's controls are left as
            ' they are.
            Select Case m_curTaisyo

                Case DirectDestinationForm.enmTaisyo.Itiran

                    HideEditor(True)

                    ' The discard prompt appears only while F5 is enabled. When F5 is disabled,
                    ' the reset goes ahead without asking.
                    If btnF5.Enabled Then
                        If MessageBox.Show("表示内容を破棄してよろしいですか？", "直送先登録", MessageBoxButtons.YesNo,
                                            MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.No Then
                            ' If the user answers No, the editor reopens where it was. When no row
                            ' was current (m_curRow below 0), it opens at row 0, column 2 instead.
                            If m_curRow < 0 Then
                                ShowEditor(0, 2)
                            Else
                                ShowEditor(m_curRow, m_curCol)
                            End If
                            Exit Sub
                        End If
                    End If

                    ' Clearing every row and then calling SpdAddRow leaves exactly one blank entry
                    ' row. The validation and write loops skip it because they stop at RowCount -
                    ' 2.
                    spdMaster.ActiveSheet.RowCount = 0
                    SpdAddRow()
                    ' Making column 4 active and centring it first, then moving to column 1 with
                    ' Nearest, scrolls the sheet to the top row before the editor opens.
                    spdMaster.ActiveSheet.SetActiveCell(0, 4)
                    spdMaster.ShowActiveCell(VerticalPosition.Center, HorizontalPosition.Center)
                    spdMaster.ActiveSheet.SetActiveCell(0, 1)
                    spdMaster.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
                    ShowEditor(0, 1)

                    lblSetumei.Text = ""
                    lblCurrentName.Text = ""
                    txtJoken.Text = ""
                    ' Focus goes to the search condition box, which has just been emptied, rather
                    ' than to the sheet.
                    Me.ActiveControl = txtJoken

                    SubChangeMode(MyMode.ItiranInit)

                Case DirectDestinationForm.enmTaisyo.Individual

                    If btnF5.Enabled Then
                        If MessageBox.Show("表示内容を破棄してよろしいですか？", "直送先登録", MessageBoxButtons.YesNo,
                                            MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.No Then
                            Me.ActiveControl = txtNm1
                            Exit Sub
                        End If
                    End If

                    ' In the single-record view, answering No only returns focus to the name box.
                    ' Otherwise the panel is reinitialised and focus moves to the code box.
                    KobetuInitContorl()

                    Me.ActiveControl = txtCd

                    SubChangeMode(MyMode.KobetuInit)

            End Select


        Catch ex As Exception
            ' Frame 0 of a fresh stack trace is the current method, so the message ends with this
            ' class and method name.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMessage = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name

        Finally
            ' Finally also runs on every Exit Sub path, including after a No answer, so the form
            ' is always re-enabled and the progress display ended.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

            If strErrMessage <> "" Then
                MessageBox.Show(strErrMessage, "直送先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    'ボタンF7押下時処理---------------------------------------------------------------------------------
    'Err   : -
    'Return: -
    '---------------------------------------------------------------------------------------------------
    Protected Overrides Sub SubF7Syori()
    End Sub

    'ボタンF8押下時処理---------------------------------------------------------------------------------
    'Err   : -
    'Return: -
    '---------------------------------------------------------------------------------------------------
    Protected Overrides Sub SubF8Syori()
        Dim strErrMessage As String = ""

        Try
            ' Unlike F6, this prompt defaults to No (Button2). Answering No cancels the view
            ' switch and restores the previous focus.
            If btnF5.Enabled Then
                If MessageBox.Show("入力内容は登録されていません。破棄してもよろしいですか？", "直送先登録", MessageBoxButtons.YesNo,
                                    MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                    Select Case m_curTaisyo
                        Case DirectDestinationForm.enmTaisyo.Itiran
                            ShowEditor(spdMaster.ActiveSheet.ActiveRowIndex, spdMaster.ActiveSheet.ActiveColumnIndex)
                        Case DirectDestinationForm.enmTaisyo.Individual
                            ' The code box is editable only while a new code is being entered, so
                            ' focus returns to it then, and to the first name box otherwise.
                            If Not txtCd.ReadOnly Then
                                Me.ActiveControl = txtCd
                            Else
                                Me.ActiveControl = txtNm1
                            End If
                    End Select
                    Exit Sub
                End If
            End If

            ' F8 toggles between the two views: from the list it opens the single-record panel,
            ' and from the panel it returns to the list.
            If m_curTaisyo = enmTaisyo.Itiran Then
                HideEditor(True)
                ' Only a row index inside the sheet opens that row's code (column 2). For example,
                ' with RowCount 3 and m_curRow 3 or -1, the panel opens empty with no log entry.
                If spdMaster.ActiveSheet.RowCount > m_curRow And m_curRow >= 0 Then
                    FK01_WriteOpeLog("個別表示", "直送先コード: " + SpdComm.GetCellValue_String(spdMaster.ActiveSheet, m_curRow, 2))
                    ShowKobetuPanel(SpdComm.GetCellValue_String(spdMaster.ActiveSheet, m_curRow, 2))
                Else
                    ShowKobetuPanel("")
                End If
            Else
                ShowItiranPanel()
            End If


        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMessage = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name

        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

            If strErrMessage <> "" Then
                MessageBox.Show(strErrMessage, "直送先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    'ボタンF9押下時処理---------------------------------------------------------------------------------
    'Err   : -
    'Return: -
    '---------------------------------------------------------------------------------------------------
    Protected Overrides Sub SubF9Syori()
        Dim strErrMessage As String = ""

        Try
            ' Deletion acts on the code shown in txtCd. Answering No only returns focus to the
            ' name box.
            If MessageBox.Show("表示中の直送先を削除してもよろしいですか？", "直送先登録", MessageBoxButtons.YesNo,
                                MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                Me.ActiveControl = txtNm1
                Exit Sub
            End If

            ' The operation log is written before the delete is attempted, so an entry exists even
            ' when the delete then fails.
            FK01_WriteOpeLog("削除", "直送先コード: " & txtCd.Text)

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' Here FncDelete receives True, whereas ChokusoWriteList passes False inside its own
            ' transaction. A negative result exits to Finally, which shows strErrMessage if it is
            ' non-empty.
            If m_clsChokuso.FncDelete(CStr(txtCd.Text), True, strErrMessage) < 0 Then
                Exit Sub
            End If

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            ' After a successful delete, the panel is reopened empty.
            ShowKobetuPanel("")


        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMessage = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name

        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

            If strErrMessage <> "" Then
                MessageBox.Show(strErrMessage, "直送先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    'ボタンF10押下時処理--------------------------------------------------------------------------------
    'Err   : -
    'Return: -
    '---------------------------------------------------------------------------------------------------
    Protected Overrides Sub SubF10Syori()
        Dim frm As New PrintOutputSettingsForm

        ' The F10 button is shown as in use only while the modal print settings dialog is open,
        ' and is set back to usable once the dialog is disposed.
        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.InUse)

        frm.ShowDialog(Me)
        frm.Dispose()

        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
    End Sub

    'ボタンF11押下時処理--------------------------------------------------------------------------------
    'Err   : -
    'Return: -
    '---------------------------------------------------------------------------------------------------
    Protected Overrides Sub SubF11Syori()
        Dim strErrMessage As String = ""
        Dim frm11 As FRM_M34_004 = Nothing

        Try
            Select Case m_curTaisyo
                Case DirectDestinationForm.enmTaisyo.Itiran

                    With spdMaster.ActiveSheet
                        ' When the active row is already the last row, the blank entry row, there
                        ' is nothing to copy and the handler exits.
                        If .ActiveRowIndex = .RowCount - 1 Then
                            Exit Sub
                        End If

                        HideEditor(True)
                        ' Column values go into the current blank last row, and a fresh blank row
                        ' is appended after it. For example, with RowCount 5 and row 1 active,
                        ' columns 2–25 of row 1 go to row 4, SpdAddRow adds row 5, and the editor
                        ' opens at row 4, column 2.
                        Dim iNewRowIdx As Integer = .RowCount - 1
                        Dim iActRowIdx As Integer = .ActiveRowIndex
                        Dim r As Integer
                        ' Columns 2 to 25 are copied. Columns 0, 1 and anything past 25 stay as
                        ' the blank row had them, so the copy keeps the trkCol state of a blank
                        ' row and is treated as a new row.
                        For r = 2 To 25
                            .Cells(iNewRowIdx, r).Value = .Cells(iActRowIdx, r).Value
                        Next
                        ' If SpdAddRow fails, the copied values remain in row iNewRowIdx but no
                        ' new blank row or mode change follows.
                        If SpdAddRow() < 0 Then
                            Exit Sub
                        End If
                        ' The row header is coloured to mark the copied row as changed.
                        .RowHeader.Rows(iNewRowIdx).BackColor = FK01.gcolorChangeRow

                        ' The same two-step scroll as in F6, here centring on column 6 of the new
                        ' row before settling the active cell on column 1.
                        spdMaster.ActiveSheet.SetActiveCell(iNewRowIdx, 6)
                        spdMaster.ShowActiveCell(VerticalPosition.Center, HorizontalPosition.Center)
                        spdMaster.ActiveSheet.SetActiveCell(iNewRowIdx, 1)
                        spdMaster.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
                        ShowEditor(iNewRowIdx, 2)
                        ShowSetumei(iNewRowIdx, 2)

                    End With

                    SubChangeMode(MyMode.ItiranChanged)

                Case DirectDestinationForm.enmTaisyo.Individual

                    ' The dialog is prefilled with the current code, and its code box is read back
                    ' only when it closes with OK.
                    frm11 = New FRM_M34_004

                    frm11.txtNewChokusoCd.Text = txtCd.Text
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.InUse)
                    ' On any result other than OK, the dialog is disposed and the F11 button
                    ' restored, leaving the panel unchanged.
                    If frm11.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then
                        frm11.Dispose()
                        frm11 = Nothing
                        SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)
                        Exit Sub
                    End If
                    ' Setting the mode label to "新規" matters: KousinChokuso reads this exact text
                    ' to decide between insert and update.
                    lblMode.Text = "新規"
                    lblMode.BackColor = gcolorModeNew
                    txtCd.Text = frm11.txtNewChokusoCd.Text
                    lblMntYmd.Text = ""
                    lblInpman.Text = ""
                    ' The counter label is reset to "0回"; KousinChokuso later strips the "回" and
                    ' writes 0 as CNTER.
                    lblCnter.Text = "0回"
                    frm11.Dispose()
                    frm11 = Nothing
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)
                    SubChangeMode(MyMode.KobetuAdd)

            End Select

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMessage = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name

        Finally
            If strErrMessage <> "" Then
                MessageBox.Show(strErrMessage, "直送先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' Disposes the dialog only on the exception path. The normal paths have already
            ' disposed it and set it to Nothing.
            If frm11 IsNot Nothing Then
                frm11.Dispose()
                frm11 = Nothing
            End If
        End Try

    End Sub

    'チェック--------------------------------------------------------------------------------------------
    'Err   :  0:OK/-255:NG
    'Return: -
    '---------------------------------------------------------------------------------------------------
    Private Function FncErrCheckItiran() As Integer

        Dim strErrMessage As String = ""
        Dim strMessage As String = ""
        Dim r As Integer
        Dim iErrRow As Integer = -1
        Dim iErrCol As Integer = -1
        Dim pList As New List(Of CLS_M34_Chokuso.gtypChokuso)
        Dim iRes As Integer
        Dim blnChk As Boolean
        Dim blnBasic As Boolean
        Dim pCodeList As New List(Of String)

        Const FUNCTION_RETURN As Integer = -255

        Try
            With spdMaster.ActiveSheet

                ' Stops at RowCount - 2 so the trailing blank entry row is never validated.
                For r = 0 To .RowCount - 2
                    blnChk = False
                    blnBasic = False

                    ' An empty m_trkCol cell marks a row not yet in the master. Such rows get the
                    ' code and duplicate checks, but only when they are not ticked for deletion.
                    If .Cells(r, m_trkCol).Text = "" Then

                        If CBool(.Cells(r, m_delCol).Value) = False Then
                            blnChk = True

                            If .Cells(r, m_cdCol).Text = "" Then
                                strErrMessage = "直送先ｺｰﾄﾞを入力して下さい。"
                                iErrRow = r
                                iErrCol = m_cdCol
                                GoTo EndSub
                            End If

                            'マスタに対する重複チェック
                            m_clsChokuso.m_Joken.Initialize()
                            ' The condition is reset and then narrowed to exactly one code
                            ' (CodeFrom = CodeTo), with UseCategory All so that records of any use
                            ' category are searched.
                            m_clsChokuso.m_Joken.UseCategory = MstDef.defFindSiyoKbn.All
                            m_clsChokuso.m_Joken.CodeFrom = .Cells(r, m_cdCol).Text
                            m_clsChokuso.m_Joken.CodeTo = .Cells(r, m_cdCol).Text
                            ' A negative result is a lookup failure whose message is already in
                            ' strErrMessage. A result of 0 is taken to mean the code exists. Any
                            ' other value lets the row pass.
                            iRes = m_clsChokuso.GetChokuso(pList, strErrMessage)
                            If iRes < 0 Then
                                GoTo EndSub
                            End If
                            If iRes = 0 Then
                                strErrMessage = "指定されたｺｰﾄﾞは既に登録されています。" & vbCrLf &
                                                "同じｺｰﾄﾞで登録する事は出来ません。" & vbCrLf & vbCrLf &
                                                "画面に同じｺｰﾄﾞの直送先が表示されていない場合は検索条件に一致しないため表示されていないか、" & vbCrLf &
                                                "他の端末で登録された可能性があります。" & vbCrLf &
                                                "検索条件を確認後、表示ボタンをクリックして再表示してください。"
                                iErrRow = r
                                iErrCol = m_cdCol
                                GoTo EndSub
                            End If

                            'スプレッドに対する重複チェック
                            If pCodeList.IndexOf(.Cells(r, m_cdCol).Text) <> -1 Then
                                strErrMessage = "指定されたｺｰﾄﾞの前に同じｺｰﾄﾞが指定されてています。" & vbCrLf &
                                                "同じｺｰﾄﾞで登録する事は出来ません。"
                                iErrRow = r
                                iErrCol = m_cdCol
                                GoTo EndSub
                            End If
                            ' Only codes of new, non-deleted rows are remembered, so a new row is
                            ' compared only with earlier new rows. For example, new rows holding
                            ' "A01" at rows 2 and 5 fail at row 5.
                            pCodeList.Add(.Cells(r, m_cdCol).Text)
                        End If

                    Else
                        ' Registered rows are checked only when not ticked for deletion and their
                        ' change flag in m_chgCol is 1. Their codes are not checked for
                        ' duplicates.
                        If CBool(.Cells(r, m_delCol).Value) = False Then
                            If CInt(.Cells(r, m_chgCol).Value) = 1 Then
                                blnChk = True
                            End If
                        End If
                    End If

                    ' Both name and short name must be non-empty on every row selected above. The
                    ' first missing value stops the whole check.
                    If blnChk Or blnBasic Then

                        If .Cells(r, m_nmCol).Text = "" Then
                            strErrMessage = "直送先名を入力して下さい。"
                            iErrRow = r
                            iErrCol = m_nmCol
                            GoTo EndSub
                        End If
                        If .Cells(r, m_rmCol).Text = "" Then
                            strErrMessage = "直送先略名を入力して下さい。"
                            iErrRow = r
                            iErrCol = m_rmCol
                            GoTo EndSub
                        End If

                    End If
                Next
            End With

            ' Returning here still runs Finally. With no error cell and an empty message, Finally
            ' does nothing.
            Return 0

EndSub:

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMessage = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name

        Finally
            ' When an error cell is known, the form is re-enabled, the editor opens on that cell
            ' and the message is shown. The message is then cleared so the second block does not
            ' show it again.
            If iErrRow <> -1 And iErrCol <> -1 Then
                Me.Enabled = True
                Me.ActiveControl = spdMaster
                ShowEditor(iErrRow, iErrCol)
                If strErrMessage <> "" Then
                    MessageBox.Show(strErrMessage, "直送先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    strErrMessage = ""
                End If
            End If

            ' Shows messages that have no cell attached, namely lookup failures and exceptions.
            If strErrMessage <> "" Then
                MessageBox.Show(strErrMessage, "直送先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        ' Reached after any GoTo EndSub or exception, so every failure returns -255.
        Return FUNCTION_RETURN

    End Function
    ''' <summary>
    ''' Validates the single-record panel and returns 0 or -255 in the same way as
    ''' FncErrCheckItiran, moving focus to the offending box before showing its message.
    ''' </summary>
    Private Function FncErrCheckKobetu() As Integer

        Dim strErrMessage As String = ""
        Dim pList As New List(Of CLS_M34_Chokuso.gtypChokuso)
        Dim iRes As Integer

        Const FUNCTION_RETURN As Integer = -255

        Try

            ' The master duplicate check runs only while the code box is editable, that is, for a
            ' record being added.
            If Not txtCd.ReadOnly Then
                'マスタに対する重複チェック
                m_clsChokuso.m_Joken.Initialize()
                m_clsChokuso.m_Joken.UseCategory = MstDef.defFindSiyoKbn.All
                m_clsChokuso.m_Joken.CodeFrom = txtCd.Text
                m_clsChokuso.m_Joken.CodeTo = txtCd.Text
                iRes = m_clsChokuso.GetChokuso(pList, strErrMessage)
                If iRes < 0 Then
                    GoTo EndSub
                End If
                ' As in the list check, a lookup result of 0 is treated as the code already being
                ' registered.
                If iRes = 0 Then
                    strErrMessage = "指定されたｺｰﾄﾞは既に登録されています。" & vbCrLf &
                                    "同じｺｰﾄﾞで登録する事は出来ません。"
                    Me.ActiveControl = txtCd
                    GoTo EndSub
                End If
            End If

            ' Names are trimmed before the empty test, so a name of spaces alone is rejected.
            If Trim(txtNm1.Text) = "" Then
                strErrMessage = "直送先名を入力して下さい。"
                Me.ActiveControl = txtNm1
                GoTo EndSub
            End If
            If Trim(txtRm.Text) = "" Then
                strErrMessage = "直送先略名を入力して下さい。"
                Me.ActiveControl = txtRm
                GoTo EndSub
            End If

            Return 0

EndSub:

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMessage = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name

        Finally
            ' Any message means failure. The form is re-enabled before the message is shown.
            If strErrMessage <> "" Then
                Me.Enabled = True
                MessageBox.Show(strErrMessage, "直送先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return FUNCTION_RETURN

    End Function
    '画面の表示内容をインプットへセット-----------------------------------------------------------------
    'Err   : -
    '---------------------------------------------------------------------------------------------------
    Private Function KousinChokuso() As Integer
        ' Builds a list of master changes from the current view and hands it to ChokusoWriteList.
        ' The result is 0 on success and -255 on any failure, whose message is shown here.
        Dim strErrMessage As String = ""
        Dim pList As New List(Of CLS_M34_Chokuso.gtypChokuso)
        Dim iRes As Integer
        Dim typInp As New CLS_M34_Chokuso.gtypChokuso

        Const FUNCTION_RETURN As Integer = -255

        Try
            Select Case m_curTaisyo

                Case DirectDestinationForm.enmTaisyo.Itiran

                    With spdMaster.ActiveSheet

                        ' iRes serves as the row index here, and the trailing blank row is again
                        ' excluded.
                        For iRes = 0 To .RowCount - 2
                            typInp.Initialize()

                            ' Row classification: a new row that is not deleted becomes Add. A
                            ' registered row becomes Del if it is ticked for deletion, otherwise
                            ' Upd if its change flag is 1. New rows ticked for deletion, and
                            ' unchanged registered rows, keep the value Initialize gave them.
                            If .Cells(iRes, m_trkCol).Text = "" Then
                                If CBool(.Cells(iRes, m_delCol).Value) = False Then
                                    typInp.KousinSiji = MstDef.defKousin.Add
                                End If
                            Else
                                If CBool(.Cells(iRes, m_delCol).Value) Then
                                    typInp.KousinSiji = MstDef.defKousin.Del
                                ElseIf CInt(.Cells(iRes, m_chgCol).Value) = 1 Then
                                    typInp.KousinSiji = MstDef.defKousin.Upd
                                End If
                            End If

                            ' Only entries whose KousinSiji is not Skip are logged and added to
                            ' the list.
                            If typInp.KousinSiji <> MstDef.defKousin.Skip Then

                                typInp.Code = .Cells(iRes, 2).Text

                                ' A delete needs only the code. Other fields are filled only for
                                ' Add and Upd, from fixed column positions (columns 18, 20, 22 and
                                ' 25–28 are not read).
                                If typInp.KousinSiji = MstDef.defKousin.Add Or typInp.KousinSiji = MstDef.defKousin.Upd Then
                                    typInp.Name1 = .Cells(iRes, 3).Text
                                    typInp.Name2 = .Cells(iRes, 4).Text
                                    typInp.KEISYO_NM = .Cells(iRes, 5).Text
                                    typInp.ShortName = .Cells(iRes, 6).Text
                                    typInp.KanaName = .Cells(iRes, 7).Text
                                    typInp.POST_NO = .Cells(iRes, 8).Text
                                    typInp.Address1 = .Cells(iRes, 9).Text
                                    typInp.Address2 = .Cells(iRes, 10).Text
                                    typInp.Address3 = .Cells(iRes, 11).Text
                                    typInp.Address4 = .Cells(iRes, 12).Text
                                    typInp.TELNO = .Cells(iRes, 13).Text
                                    typInp.Fax = .Cells(iRes, 14).Text
                                    typInp.MAIL = .Cells(iRes, 15).Text
                                    typInp.URL = .Cells(iRes, 16).Text
                                    typInp.SIRSK_CD = .Cells(iRes, 17).Text
                                    typInp.BusinessCode = .Cells(iRes, 19).Text
                                    typInp.UNSOU_CD = .Cells(iRes, 21).Text
                                    typInp.Remarks = .Cells(iRes, 23).Text
                                    ' Column 24 holds the use category value, cast straight to
                                    ' genmSiyoKbn.
                                    typInp.UseCategory = CType(.Cells(iRes, 24).Value, FKDef.genmSiyoKbn)
                                    typInp.INPMAN = gstrInpMan
                                    ' Column 29 supplies CNTER, which is passed on unchanged with
                                    ' the update.
                                    typInp.CNTER = CInt(.Cells(iRes, 29).Value)

                                End If

                                Select Case typInp.KousinSiji
                                    Case MstDef.defKousin.Del

                                        FK01_WriteOpeLog("登録", "削除, 事業所コード: " & typInp.BusinessCode & ", 直送先コード: " & typInp.Code)

                                    Case MstDef.defKousin.Upd

                                        FK01_WriteOpeLog("登録", "更新, 事業所コード: " & typInp.BusinessCode & ", 直送先コード: " & typInp.Code)

                                    Case MstDef.defKousin.Add

                                        FK01_WriteOpeLog("登録", "追加, 事業所コード: " & typInp.BusinessCode & ", 直送先コード: " & typInp.Code)

                                End Select

                                ' Entries are appended in sheet row order, which is the order
                                ' ChokusoWriteList applies them.
                                pList.Add(typInp)

                            End If

                        Next iRes
                    End With

                Case DirectDestinationForm.enmTaisyo.Individual

                    With typInp

                        typInp.Initialize()

                        ' The mode label set by F11 ("新規") selects insert. Any other label text
                        ' produces an update.
                        If lblMode.Text = "新規" Then
                            typInp.KousinSiji = MstDef.defKousin.Add
                        Else
                            typInp.KousinSiji = MstDef.defKousin.Upd
                        End If

                        typInp.Code = txtCd.Text
                        typInp.Name1 = Trim(txtNm1.Text)
                        typInp.Name2 = Trim(txtNm2.Text)
                        typInp.KEISYO_NM = Trim(cboKeisyoNm.Text)
                        typInp.ShortName = Trim(txtRm.Text)
                        typInp.KanaName = Trim(txtKm.Text)
                        typInp.POST_NO = Trim(txtPostNo.Text)
                        typInp.Address1 = Trim(txtAdr1.Text)
                        typInp.Address2 = Trim(txtAdr2.Text)
                        typInp.Address3 = Trim(txtAdr3.Text)
                        typInp.Address4 = Trim(txtAdr4.Text)
                        typInp.TELNO = Trim(txtTelno.Text)
                        typInp.Fax = Trim(txtFaxno.Text)
                        typInp.MAIL = Trim(txtMail.Text)
                        typInp.URL = Trim(txtUrl.Text)
                        typInp.SIRSK_CD = txtSirskCd.Text
                        ' The business code comes from the Tag of the selected combo item rather
                        ' than its text. If nothing is selected, the exception is caught and
                        ' shown.
                        typInp.BusinessCode = CStr(cboJigyou.SelectedItem.Tag)
                        typInp.UNSOU_CD = txtUnsouCd.Text
                        typInp.Remarks = Trim(txtBikou.Text)
                        If radSiyoOn.Checked Then
                            typInp.UseCategory = FKDef.genmSiyoKbn.SiyoOn
                        Else
                            typInp.UseCategory = FKDef.genmSiyoKbn.SiyoOff
                        End If
                        typInp.INPMAN = gstrInpMan
                        ' The counter is parsed from the label by removing "回", e.g. "3回" gives 3.
                        ' Text that is not numeric makes CInt throw, and the message is shown.
                        typInp.CNTER = CInt(Replace(lblCnter.Text, "回", ""))


                        Select Case typInp.KousinSiji
                            Case MstDef.defKousin.Upd

                                FK01_WriteOpeLog("修正", "直送先コード: " & typInp.Code)

                            Case MstDef.defKousin.Add

                                FK01_WriteOpeLog("追加", "直送先コード: " & typInp.Code)

                        End Select

                        pList.Add(typInp)
                    End With

            End Select

            ' The list is written in one call. A failure leaves its message in strErrMessage for
            ' the Finally block to show.
            If ChokusoWriteList(pList, strErrMessage) < 0 Then
                GoTo EndSub
            End If

            Return 0

EndSub:

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMessage = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name

        Finally
            If strErrMessage <> "" Then
                MessageBox.Show(strErrMessage, "直送先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return FUNCTION_RETURN

    End Function
    ''' <summary>
    ''' Applies each entry's delete, insert or update in list order within one transaction,
    ''' returning 0 on success and -255 with PO_ErrMsg set on failure.
    ''' </summary>
    Private Function ChokusoWriteList(ByRef PI_WriteData As List(Of CLS_M34_Chokuso.gtypChokuso), ByRef PO_ErrMsg As String) As Integer
        Dim iLoop As Integer
        Dim typChokuso As CLS_M34_Chokuso.gtypChokuso
        Dim blnTransStart As Boolean

        Const FUNCTION_RETURN As Integer = -255
        Try

            Dim iRes As Integer

            PO_ErrMsg = ""

            ' A missing or empty list returns success without opening a transaction.
            If PI_WriteData Is Nothing Then
                Return 0
            End If
            If PI_WriteData.Count = 0 Then
                Return 0
            End If

            ' A non-zero result from BeginTrans is treated as failure, before any entry is
            ' written.
            If m_clsChokuso.Database.BeginTrans() <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                GoTo EndSub
            End If

            ' Marks the transaction as open so that Finally rolls it back on any path that does
            ' not reach Commit.
            blnTransStart = True

            For iLoop = 0 To PI_WriteData.Count - 1
                typChokuso = PI_WriteData(iLoop)

                ' Each entry is passed to the master class with False as its second argument. The
                ' first non-zero result stops the loop, leaving later entries unwritten.
                Select Case typChokuso.KousinSiji
                    Case MstDef.defKousin.Del
                        iRes = m_clsChokuso.FncDelete(typChokuso.Code, False, PO_ErrMsg)
                        If iRes <> 0 Then
                            GoTo EndSub
                        End If
                    Case MstDef.defKousin.Add
                        iRes = m_clsChokuso.FncInsert(typChokuso, False, PO_ErrMsg)
                        If iRes <> 0 Then
                            GoTo EndSub
                        End If
                    Case MstDef.defKousin.Upd
                        iRes = m_clsChokuso.FncUpdate(typChokuso, False, PO_ErrMsg)
                        If iRes <> 0 Then
                            GoTo EndSub
                        End If
                End Select
            Next

            ' The flag is cleared right after Commit, so the Finally block does not roll back a
            ' committed transaction.
            m_clsChokuso.Database.Commit()
            blnTransStart = False

            Return 0

EndSub:

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name

        Finally
            ' FUNCTION_RETURN is a constant -255, so whether a rollback happens depends only on
            ' blnTransStart still being True.
            If FUNCTION_RETURN <> 0 And blnTransStart Then
                m_clsChokuso.Database.RollBack()
                blnTransStart = False
            End If
        End Try

        Return FUNCTION_RETURN

    End Function
End Class
