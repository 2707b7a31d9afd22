' Carries the customer entry screen's function-key actions and the validation pass run over the
' spreadsheet list. SubF6Syori through SubF11Syori override the base form's key handlers, and each
' branches on m_curTaisyo between the spreadsheet list (Itiran) and the detail view
' (DetailTarget). Most of them ask before discarding input while btnF5 is enabled. Exceptions are
' caught and turned into a message that names the failing type and method, and that message is
' shown in Finally after the form is re-enabled. FncErrCheckItiran walks every row of spdMaster
' except the last one, checks new and changed rows, and stops at the first failure: it moves the
' editor to the bad cell and returns -255.
Option Explicit On

Partial Public Class CustomerEntryForm
    Inherits FRM_COM01_001


    Protected Overrides Sub SubF6Syori()

        Dim strMsg As String = ""
        Dim stTrace As StackTrace
        Dim stFrame As StackFrame
        Dim strMthNm As String

        Try

            ' F6 resets the current view. In list mode it rebuilds the grid down to a single blank
            ' row. In detail mode it reinitialises the detail controls.
            Select Case m_curTaisyo

                Case enmTaisyo.Itiran

                    ' The cell editor is hidden before the confirmation dialog opens, so the No
                    ' branch below has to show it again.
                    HideEditor(True)

                    If btnF5.Enabled = True Then
                        If MessageBox.Show("表示内容を破棄してよろしいですか？", "得意先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.No Then
                            ' A negative m_curRow means no row was current, so the editor is
                            ' reopened on row 0, column 2.
                            If m_curRow < 0 Then
                                ShowEditor(0, 2)
                            Else
                                ShowEditor(m_curRow, m_curCol)
                            End If
                            ' Exit Sub inside Try still runs Finally, so the form is re-enabled
                            ' and the progress display is ended even when the user cancels.
                            Exit Sub
                        End If
                    End If

                    With spdMaster.ActiveSheet
                        ' Setting RowCount to 0 also removes the blank input row, so SpdAddRow
                        ' must follow to restore it. After this the grid holds exactly one row.
                        .RowCount = 0                 'その操作時に編集行があればそれも含めてクリアされる
                        SpdAddRow()                  'その後、１行追加
                        'アクティブ行を先頭行に
                        spdMaster.ActiveSheet.SetActiveCell(0, spdMaster.ActiveSheet.FrozenColumnCount)
                        ' The grid is first scrolled to the top-left corner so that the next
                        ' SetActiveCell/ShowActiveCell pair starts from a known position.
                        spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
                        'アクティブ列を入力開始列に
                        spdMaster.ActiveSheet.SetActiveCell(0, 1)
                        spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)
                    End With

                    ShowEditor(0, 1)

                    lblSetumei.Text = ""        '説明クリア
                    lblCurrentName.Text = ""    '該当行名称クリア

                    txtJoken.Text = ""          '条件クリア

                    Me.ActiveControl = txtJoken
                    ' The mode switch comes last, after the grid and labels are cleared, so the
                    ' new mode's button states apply to the emptied screen.
                    SubChangeMode(MyMode.ItiranInit)

                Case enmTaisyo.DetailTarget

                    ' The same discard prompt as in list mode. Here a No answer only puts focus
                    ' back on the name box and leaves the detail fields as they are.
                    If btnF5.Enabled = True Then
                        If MessageBox.Show("表示内容を破棄してよろしいですか？", "得意先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.No Then
                            Me.ActiveControl = txtNm1
                            Exit Sub
                        End If
                    End If

                    KobetuInitContorl()
                    Me.ActiveControl = txtCd

                    SubChangeMode(MyMode.KobetuInit)

            End Select

        Catch ex As Exception

            ' GetFrame(0) of a StackTrace built here is this method's own frame, so the message
            ' names this class and method and not the place where the exception was raised.
            stTrace = New StackTrace
            stFrame = stTrace.GetFrame(0)
            strMthNm = stFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                       stFrame.GetMethod.Name
            strMsg = ex.Message & vbCrLf & vbCrLf & _
                     strMthNm

        Finally

            ' Finally runs on every exit, so the form is re-enabled and the cursor restored even
            ' after an early Exit Sub or an exception.
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            Ani_ProgressRev1.EndDsp()

            ' strMsg stays empty unless the Catch block filled it, so a normal run shows no
            ' message.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try


    End Sub

    ''' <summary>
    ''' Empty override: F7 does nothing on this screen.
    ''' </summary>
    Protected Overrides Sub SubF7Syori()

        '未使用
    End Sub

    ''' <summary>
    ''' F8 switches between the list and the detail view. From the list it opens the detail panel
    ''' for the current row's code.
    ''' </summary>
    Protected Overrides Sub SubF8Syori()

        Dim strMsg As String = ""
        Dim stTrace As StackTrace
        Dim stFrame As StackFrame
        Dim strMthNm As String

        Try

            If btnF5.Enabled = True Then
                ' Unlike F6, the default button here is No (Button2), so pressing Enter keeps the
                ' unsaved input.
                If MessageBox.Show("入力内容は登録されていません。破棄してもよろしいですか？", "得意先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                    Select Case m_curTaisyo
                        Case enmTaisyo.Itiran
                            ShowEditor(spdMaster.ActiveSheet.ActiveRowIndex, spdMaster.ActiveSheet.ActiveColumnIndex)
                        Case enmTaisyo.DetailTarget
                            ' Focus returns to the code box only while it is editable. Otherwise
                            ' it goes to the first name field.
                            If txtCd.ReadOnly = False Then
                                Me.ActiveControl = txtCd
                            Else
                                Me.ActiveControl = txtNm1
                            End If
                    End Select
                    Exit Sub
                End If
            End If

            Select Case m_curTaisyo
                Case enmTaisyo.Itiran : HideEditor(True)

                    Dim curCd As String

                    ' The bounds check keeps a stale or negative m_curRow from reading past the
                    ' grid. In that case the detail panel opens with an empty code.
                    If spdMaster.ActiveSheet.RowCount > m_curRow And m_curRow >= 0 Then
                        ' Column 2 holds the customer code. It is logged and then read again into
                        ' curCd.
                        FK01.FK01_WriteOpeLog("個別表示", "得意先コード: " & SpdComm.GetCellValue_String(spdMaster.ActiveSheet, m_curRow, 2))
                        curCd = SpdComm.GetCellValue_String(spdMaster.ActiveSheet, m_curRow, 2)
                    Else
                        curCd = ""
                    End If

                    ShowKobetuPanel(curCd)

                ' Case Else covers DetailTarget and any other value of m_curTaisyo, all of which
                ' go back to the list.
                Case Else
                    ShowItiranPanel()
            End Select


        Catch ex As Exception
            stTrace = New StackTrace
            stFrame = stTrace.GetFrame(0)
            strMthNm = stFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                       stFrame.GetMethod.Name
            strMsg = ex.Message & vbCrLf & vbCrLf & _
                     strMthNm

        Finally

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            Ani_ProgressRev1.EndDsp()

            If strMsg <> "" Then
                MessageBox.Show(strMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' F9 deletes the customer currently shown in the detail view. It asks first, with No as the
    ''' default answer.
    ''' </summary>
    Protected Overrides Sub SubF9Syori()

        Dim strMsg As String = ""
        Dim stTrace As StackTrace
        Dim stFrame As StackFrame
        Dim strMthNm As String

        Try

            If MessageBox.Show("表示中の得意先を削除してもよろしいですか？", "得意先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                Me.ActiveControl = txtNm1
                Exit Sub
            End If

            ' The form is disabled and a wait cursor shown while the delete runs. Finally undoes
            ' both on every path.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            FK01.FK01_WriteOpeLog("削除", "得意先コード: " & txtCd.Text)
            ' A negative result aborts before the panel is refreshed. Whatever FncDelete left in
            ' strMsg is then shown by Finally.
            If m_clsToksk.FncDelete(txtCd.Text, True, strMsg) < 0 Then
                Exit Sub
            End If

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            ' After a successful delete the detail panel is reopened with an empty code.
            ShowKobetuPanel("")

        Catch ex As Exception
            stTrace = New StackTrace
            stFrame = stTrace.GetFrame(0)
            strMthNm = stFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                       stFrame.GetMethod.Name
            strMsg = ex.Message & vbCrLf & vbCrLf & _
                     strMthNm

        Finally

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            Ani_ProgressRev1.EndDsp()

            If strMsg <> "" Then
                MessageBox.Show(strMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    Protected Overrides Sub SubF10Syori()
        ' F10 opens FRM_M32_002 modally. The F10 button is marked InUse only while the dialog is
        ' open and is set back to CanUse after Dispose.
        Dim frm As FRM_M32_002
        frm = New FRM_M32_002
        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.InUse)
        frm.ShowDialog(Me)
        frm.Dispose()
        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
    End Sub

    ''' <summary>
    ''' F11 copies. In list mode it duplicates the active row into a new row. In detail mode it asks
    ''' for a new code and turns the shown record into a new entry with that code.
    ''' </summary>
    Protected Overrides Sub SubF11Syori()

        Dim strMsg As String = ""
        Dim frm As FRM_M32_004 = Nothing
        Dim stTrace As StackTrace
        Dim stFrame As StackFrame
        Dim strMthNm As String

        Try

            Select Case m_curTaisyo
                Case enmTaisyo.Itiran
                    Dim sv As FarPoint.Win.Spread.SheetView = spdMaster.ActiveSheet

                    ' The last row is the blank input row, so copying it onto itself would do
                    ' nothing and the method leaves early.
                    If sv.ActiveRowIndex = sv.RowCount - 1 Then Exit Sub
                    HideEditor(True)


                    ' The copy target is the current blank last row. For example, with RowCount 5
                    ' and the active row 1, row 1 is copied into row 4, and SpdAddRow then appends
                    ' a new blank row 5.
                    Dim newRowIDx As Integer = sv.RowCount - 1
                    Dim curRowIDx As Integer = sv.ActiveRowIndex

                    Dim i As Integer
                    ' Only columns 2 through 117 are copied. Columns 0 and 1 of the target row
                    ' keep the values they had as the blank row.
                    For i = 2 To 117
                        sv.Cells(newRowIDx, i).Value = sv.Cells(curRowIDx, i).Value
                    Next

                    ' The copied row's cells are locked before the new blank row is appended. A
                    ' negative result from either call stops the copy, and the copied values stay
                    ' in place.
                    If SetSpdCellLock(newRowIDx, newRowIDx, strMsg) < 0 Then Exit Sub
                    If SpdAddRow() < 0 Then Exit Sub

                    ' The row header colour marks the copied row as changed.
                    sv.RowHeader.Rows(newRowIDx).BackColor = FK01.gcolorChangeRow

                    'アクティブ行を先頭行に
                    spdMaster.ActiveSheet.SetActiveCell(0, spdMaster.ActiveSheet.FrozenColumnCount)
                    ' The same two-step scroll as in F6: first to the top-left, then to column 1
                    ' of the copied row.
                    spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
                    'アクティブ列を入力開始列に
                    spdMaster.ActiveSheet.SetActiveCell(newRowIDx, 1)
                    spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)

                    'スプレッドの編集行の説明ラベルにも書く
                    ShowEditor(newRowIDx, 2)
                    ShowSetumei(newRowIDx, 2)

                    ' sv is cleared before the mode change. The row it pointed to is not used
                    ' again.
                    sv = Nothing

                    SubChangeMode(MyMode.ItiranChanged)

                Case enmTaisyo.DetailTarget

                    frm = New FRM_M32_004
                    ' The copy dialog opens with the current code filled in, and the user edits it
                    ' there.
                    frm.txtNewTokskCd.Text = txtCd.Text
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.InUse)

                    ' Any answer other than OK disposes the dialog, frees the F11 button and
                    ' leaves the detail fields untouched.
                    If frm.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then
                        frm.Dispose()
                        frm = Nothing
                        SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)
                        Exit Sub
                    End If

                    ' The screen is relabelled as new, and the maintenance date, input person and
                    ' update counter are reset, because the copied record has not been saved yet.
                    lblMode.Text = "新規"
                    lblMode.BackColor = FK01.gcolorModeNew
                    ' The code typed in the dialog replaces the code shown. The other detail
                    ' fields keep the copied values.
                    txtCd.Text = frm.txtNewTokskCd.Text
                    MaintenanceDateLabel.Text = ""
                    lblInpman.Text = ""
                    lblCnter.Text = "0回"

                    ' Both normal paths dispose the dialog and set frm to Nothing here, so the
                    ' Finally check below only disposes it when an exception interrupted those
                    ' paths.
                    frm.Dispose()
                    frm = Nothing
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)

                    Me.ActiveControl = txtNm1
                    SubChangeMode(MyMode.KobetuAdd)

            End Select

        Catch ex As Exception
            stTrace = New StackTrace
            stFrame = stTrace.GetFrame(0)
            strMthNm = stFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                       stFrame.GetMethod.Name
            strMsg = ex.Message & vbCrLf & vbCrLf & _
                     strMthNm

        Finally

            ' Unlike the other handlers, this Finally does not re-enable the form or end the
            ' progress display.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If Not frm Is Nothing Then
                frm.Dispose()
                frm = Nothing
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Validates every list row before saving. It returns 0 when all rows pass and -255 on the
    ''' first failed check or exception. Before returning it shows the error and, when a cell is
    ''' known, puts the editor on it.
    ''' </summary>
    Private Function FncErrCheckItiran() As Integer
        Dim strErrMsg As String = ""
        Dim intResult As Integer
        Dim intIdxRow As Integer
        ' intErrRow and intErrCol stay -1 unless a check pins the error to a cell. Finally uses
        ' that to decide whether to move the editor.
        Dim intErrRow As Integer = -1
        Dim intErrCol As Integer = -1
        Dim blnChange As Boolean
        Dim blnDel As Boolean
        ' Codes of new rows already checked in this pass, used to catch the same code entered
        ' twice in the grid.
        Dim lst_new As New List(Of String)          '新規行に登録予定の得意先コード
        ' A separate instance on FK01.gcnnMain is used for the lookup against stored customers.
        ' The case-insensitive and billing-target checks use m_clsToksk.
        Dim clsToksk As New CLS_M32_Toksk(FK01.gcnnMain)   'コードチェック用インスタンス
        ' Collects the accounting code and row index of each row checked so far. The list is
        ' passed to the ErrCheckItiran... helpers below.
        Dim lst_hjo As New List(Of hjoCheck)


        '簡易チェック
        FncErrCheckItiran = -255

        Try

            With spdMaster.ActiveSheet

                ' The loop stops at RowCount - 2 because the last row is the blank input row,
                ' which is never validated.
                For intIdxRow = 0 To .RowCount - 2

                    blnChange = False   'true で、この行は更新対象です
                    blnDel = False      'true で、この行を削除行として処理します

                    ' An empty m_trkCol cell marks a row that is not yet stored, so it gets the
                    ' new-row checks.
                    If .Cells(intIdxRow, m_trkCol).Text = "" Then

                        'この行が新規登録行の場合

                        If Not CBool(.Cells(intIdxRow, m_delCol).Value) Then

                            ' Any new row that is not flagged for deletion is validated, even if
                            ' no cell in it was edited.
                            blnChange = True

                            '登録行のコードチェック
                            If .Cells(intIdxRow, m_cdCol).Text = "" Then
                                strErrMsg = "得意先ｺｰﾄﾞを入力して下さい。"
                                intErrRow = intIdxRow
                                intErrCol = m_cdCol
                                GoTo PROC_EXIT
                            End If
                            ' This literal code is refused because the message says the system
                            ' uses it.
                            If .Cells(intIdxRow, m_cdCol).Text = "99999999999999" Then
                                strErrMsg = "99999999999999 はシステムで使用するため登録できません"
                                intErrRow = intIdxRow
                                intErrCol = m_cdCol
                                GoTo PROC_EXIT
                            End If

                            '登録済みデータと重複チェック
                            intResult = clsToksk.GetOneToksk(.Cells(intIdxRow, m_cdCol).Text, strErrMsg, MstDef.defFindSiyoKbn.All)
                            ' A negative result from the lookup stops the pass with the message
                            ' that GetOneToksk put in strErrMsg. No cell is pinned, so the editor
                            ' is not moved.
                            If intResult < 0 Then GoTo PROC_EXIT

                            ' A result of 0 means the code already exists in storage, counting
                            ' every usage kind (defFindSiyoKbn.All).
                            If intResult = 0 Then
                                'ヒットした場合
                                strErrMsg = "指定されたｺｰﾄﾞは既に登録されています。" & vbCrLf & _
                                            "同じｺｰﾄﾞで登録する事は出来ません。" & vbCrLf & vbCrLf & _
                                            "画面に同じｺｰﾄﾞの得意先が表示されていない場合は検索条件に一致しないため表示されていないか、" & vbCrLf & _
                                            "他の端末で登録された可能性があります。" & vbCrLf & _
                                            "検索条件を確認後、表示ボタンをクリックして再表示してください。"
                                intErrRow = intIdxRow
                                intErrCol = m_cdCol
                                GoTo PROC_EXIT
                            End If

                            '大文字小文字違いの重複チェック
                            intResult = m_clsToksk.CheckCd_Lower(.Cells(intIdxRow, m_cdCol).Text, strErrMsg)
                            ' -100 means the same code already exists with different letter case.
                            ' Any other negative result exits with the message CheckCd_Lower left,
                            ' without pinning a cell.
                            If intResult < 0 Then
                                If intResult = -100 Then
                                    strErrMsg = "大文字・小文字違いの同じコードが登録済みのため、このコードは登録できません"
                                    intErrRow = intIdxRow
                                    intErrCol = m_cdCol
                                End If
                                GoTo PROC_EXIT
                            End If

                            '登録予定データと重複チェック
                            For idx As Integer = 0 To lst_new.Count - 1
                                ' The earlier code is trimmed and lowercased but the current cell
                                ' is only lowercased. For example, "ab1" and "AB1" in two new rows
                                ' clash at the second of them.
                                If lst_new.Item(idx).Trim.ToLower = .Cells(intIdxRow, m_cdCol).Text.ToLower Then
                                    strErrMsg = "指定されたｺｰﾄﾞの前に同じｺｰﾄﾞが指定されています。" & vbCrLf & _
                                                "同じｺｰﾄﾞで登録する事は出来ません。"
                                    intErrRow = intIdxRow
                                    intErrCol = m_cdCol
                                    GoTo PROC_EXIT
                                End If
                            Next
                            lst_new.Add(.Cells(intIdxRow, m_cdCol).Text)


                            ' The accounting code column depends on the first enabled flag in this
                            ' order: m_canUseYayoi takes column 113, m_canUseBugyo_i column 114,
                            ' and m_canUseDaijin column 115.
                            If m_canUseYayoi Or m_canUseBugyo_i Or m_canUseDaijin Then
                                Dim hjoChk As New hjoCheck
                                If m_canUseYayoi Then
                                    hjoChk.hjoCd = .Cells(intIdxRow, 113).Text
                                ElseIf m_canUseBugyo_i Then
                                    hjoChk.hjoCd = .Cells(intIdxRow, 114).Text
                                Else
                                    hjoChk.hjoCd = .Cells(intIdxRow, 115).Text
                                End If
                                hjoChk.rowIdx = intIdxRow
                                lst_hjo.Add(hjoChk)

                            End If

                        End If

                    Else

                        '更新対象行であれば
                        If Not CBool(.Cells(intIdxRow, m_delCol).Value) Then
                            'かつ、削除行でなければ
                            If CInt(.Cells(intIdxRow, m_chgCol).Value) = 1 Then

                                'データに変更が生じている

                                blnChange = True
                                ' Stored rows are checked only when m_chgCol is 1 and the row is
                                ' not flagged for deletion. A value of 0 in column 28 means the
                                ' row is no longer usable as a billing target.
                                If CInt(.Cells(intIdxRow, 28).Value) = 0 Then
                                    '変更行が請求先として設定できない行の場合は、請求先として使用していないかチェック
                                    Dim lst_dataToksk As String = ""
                                    ' -100 means other customers, listed in lst_dataToksk, still
                                    ' name this code as their billing target, so the change is
                                    ' refused.
                                    intResult = m_clsToksk.FncCheckOyaSiyo(.Cells(intIdxRow, 2).Text, lst_dataToksk, strErrMsg)
                                    If intResult < 0 Then
                                        If intResult = -100 Then
                                            strErrMsg = "この得意先は" & vbCrLf _
                                                      & lst_dataToksk & vbCrLf _
                                                      & "で請求先に指定されています" & vbCrLf _
                                                      & "他の得意先から請求先に指定されている場合は請求先として「使用しない」にはできません"
                                            intErrRow = intIdxRow
                                            intErrCol = m_cdCol
                                        End If
                                        GoTo PROC_EXIT
                                    End If
                                End If

                                ' Changed stored rows join the accounting code list under the same
                                ' column choice as new rows.
                                If m_canUseYayoi Or m_canUseBugyo_i Or m_canUseDaijin Then
                                    Dim hjoChk As New hjoCheck
                                    If m_canUseYayoi Then
                                        hjoChk.hjoCd = .Cells(intIdxRow, 113).Text
                                    ElseIf m_canUseBugyo_i Then
                                        hjoChk.hjoCd = .Cells(intIdxRow, 114).Text
                                    ElseIf m_canUseDaijin Then
                                        hjoChk.hjoCd = .Cells(intIdxRow, 115).Text
                                    End If
                                    hjoChk.rowIdx = intIdxRow
                                    lst_hjo.Add(hjoChk)

                                End If

                            End If
                        End If

                    End If



                    ' blnDel is never set in this loop, so only rows marked blnChange reach the
                    ' field checks below. Deleted rows and unchanged stored rows skip them.
                    If blnChange Or blnDel Then

                        '必須項目
                        If .Cells(intIdxRow, m_nmCol).Text = "" Then
                            ' The required fields are checked in a fixed order: name, short name,
                            ' sales staff (column 24) and currency (column 10). The first empty
                            ' one is reported.
                            strErrMsg = "得意先名を入力して下さい。"
                            intErrRow = intIdxRow
                            intErrCol = m_nmCol
                            GoTo PROC_EXIT
                        End If
                        If .Cells(intIdxRow, m_rmCol).Text = "" Then
                            strErrMsg = "得意先略名を入力して下さい。"
                            intErrRow = intIdxRow
                            intErrCol = m_rmCol
                            GoTo PROC_EXIT
                        End If
                        If .Cells(intIdxRow, 24).Text = "" Then
                            strErrMsg = "営業担当者を入力して下さい。"
                            intErrRow = intIdxRow
                            intErrCol = 24
                            GoTo PROC_EXIT
                        End If

                        If .Cells(intIdxRow, 10).Text = "" Then
                            strErrMsg = "通貨を入力して下さい。"
                            intErrRow = intIdxRow
                            intErrCol = 10
                            GoTo PROC_EXIT
                        End If

                        '請求先
                        If CInt(.Cells(intIdxRow, 28).Value) = 1 Then
                            '請求先としてしようの場合は自分自身を請求先として設定
                            .Cells(intIdxRow, 30).Text = .Cells(intIdxRow, 2).Text
                        Else
                            ' When column 28 is not 1, a billing target in column 30 is required.
                            ' When column 28 is 1, the row's own code is written into column 30
                            ' above, so the grid cell itself changes as a side effect.
                            If .Cells(intIdxRow, 30).Text = "" Then
                                strErrMsg = "請求先を指定してください。"
                                intErrRow = intIdxRow
                                intErrCol = 30
                                GoTo PROC_EXIT

                            ' Naming yourself as billing target is only allowed through the column
                            ' 28 setting, so the error points at column 29.
                            ElseIf .Cells(intIdxRow, 2).Text = .Cells(intIdxRow, 30).Text Then
                                strErrMsg = "請求先として使用する場合は「請求先として使用」で「使用する」を選択してください" & vbCrLf _
                                          & "別の得意先を請求先にする場合は別コードの得意先を請求先に指定してください"
                                intErrRow = intIdxRow
                                intErrCol = 29
                                GoTo PROC_EXIT
                            End If
                        End If


                        ' According to the prompt text, column 8 = 1 marks an overseas customer.
                        ' The text pairs column 32 = 2 with 締切形式＝都度 and column 78 = 9 with
                        ' 税処理区分＝税計算なし.
                        If CInt(.Cells(intIdxRow, 8).Value) = 1 Then

                            If CInt(.Cells(intIdxRow, 32).Value) <> 2 OrElse _
                                CInt(.Cells(intIdxRow, 78).Value) <> 9 Then

                                ' Yes accepts the mismatch and the row goes on to the next checks.
                                ' No stops with the editor placed but no message, because
                                ' strErrMsg stays empty on this path.
                                If MessageBox.Show("得意先 " & .Cells(intIdxRow, 3).Text & " は海外の設定ですが" _
                                    & "「税処理区分＝税計算なし」「締切形式＝都度」になっていません。よろしいですか？", "得意先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then

                                    ' The editor goes to column 33 when column 32 is the wrong
                                    ' setting, and to column 79 when only column 78 is.
                                    If CInt(.Cells(intIdxRow, 32).Value) <> 2 Then
                                        intErrRow = intIdxRow
                                        intErrCol = 33
                                    Else
                                        intErrRow = intIdxRow
                                        intErrCol = 79
                                    End If
                                    GoTo PROC_EXIT

                                End If

                            End If

                        End If

                        ' Column 32 = 2 combined with column 78 = 0 is always rejected. This check
                        ' runs whether or not the row is marked overseas.
                        If CInt(.Cells(intIdxRow, 32).Value) = 2 And CInt(.Cells(intIdxRow, 78).Value) = 0 Then
                            strErrMsg = "都度請求の場合、税処理区分で請求時外税は選択できません"
                            intErrRow = intIdxRow
                            intErrCol = 79
                            GoTo PROC_EXIT
                        End If


                        ' The remaining checks apply only to rows that are themselves billing
                        ' targets (column 28 = 1).
                        If CInt(.Cells(intIdxRow, 28).Value) = 1 Then

                            '締切日１
                            If CInt(.Cells(intIdxRow, 32).Value) = 0 And _
                                .Cells(intIdxRow, 37).Text = "" Then
                                ' When column 32 is 0, the collection method code for closing day
                                ' 1 (column 37) must be filled in.
                                strErrMsg = "締日１の回収方法を指定してください"
                                intErrRow = intIdxRow
                                intErrCol = 33
                                GoTo PROC_EXIT
                            End If


                            ' Each accounting code check runs only when its flag is on and the
                            ' code cell is not blank. The helper sets no message or cell here; a
                            ' negative result just ends the pass.
                            If m_canUseYayoi And Trim(.Cells(intIdxRow, 113).Text) <> "" Then
                                intResult = ErrCheckItiranYayoiHjo(intIdxRow, lst_hjo)
                                If intResult < 0 Then GoTo PROC_EXIT
                            End If

                            If m_canUseBugyo_i And Trim(.Cells(intIdxRow, 114).Text) <> "" Then
                                intResult = ErrCheckItiranBugyoTorisk(intIdxRow, lst_hjo)
                                If intResult < 0 Then GoTo PROC_EXIT
                            End If

                            If m_canUseDaijin And Trim(.Cells(intIdxRow, 115).Text) <> "" Then
                                intResult = ErrCheckItiranDaijinHjo(intIdxRow, lst_hjo)
                                If intResult < 0 Then GoTo PROC_EXIT
                            End If

                            ' The two dates are compared as trimmed text, not parsed dates. The
                            ' column 53 value must sort strictly before the column 51 value, so
                            ' equal values fail.
                            If Trim(.Cells(intIdxRow, 51).Text) <> "" AndAlso _
                                Trim(.Cells(intIdxRow, 53).Text) <> "" AndAlso _
                                Trim(.Cells(intIdxRow, 51).Text) <= Trim(.Cells(intIdxRow, 53).Text) Then
                                strErrMsg = "与信臨時終了日には、与信通常終了日より前の日付を指定してください"
                                intErrRow = intIdxRow
                                intErrCol = 53
                                GoTo PROC_EXIT
                            End If

                            ' Column 67 switches on the direct-debit checks. Column 68 = 0
                            ' requires the transaction account in column 62. Any other value
                            ' requires the full debit account in columns 70 to 77.
                            If CBool(.Cells(intIdxRow, 67).Value) Then

                                If CInt(.Cells(intIdxRow, 68).Value) = 0 Then
                                    '指定口座でない場合

                                    If .Cells(intIdxRow, 62).Text.Trim = "" Then
                                        strErrMsg = "振替依頼で引落の口座に取引口座を使用する場合は取引口座を指定してください"
                                        intErrRow = intIdxRow
                                        intErrCol = 62
                                        GoTo PROC_EXIT
                                    End If
                                Else
                                    '取引口座代用
                                    If .Cells(intIdxRow, 70).Text.Trim = "" OrElse _
                                        .Cells(intIdxRow, 71).Text.Trim = "" OrElse _
                                        .Cells(intIdxRow, 72).Text.Trim = "" OrElse _
                                        .Cells(intIdxRow, 73).Text.Trim = "" OrElse _
                                        .Cells(intIdxRow, 76).Text.Trim = "" OrElse _
                                        .Cells(intIdxRow, 77).Text.Trim = "" Then
                                        ' All six debit account cells must be non-blank before
                                        ' their lengths are checked. The error always points at
                                        ' column 70.
                                        strErrMsg = "引落口座の情報が抜けています。銀行コード～口座名義まで全て指定してください"
                                        intErrRow = intIdxRow
                                        intErrCol = 70
                                        GoTo PROC_EXIT
                                    End If

                                    ' The lengths are exact: 4 for the bank code, 3 for the branch
                                    ' code and 7 for the account number. For example, a bank code
                                    ' of "123" fails here.
                                    If .Cells(intIdxRow, 70).Text.Trim.Length <> 4 Then
                                        strErrMsg = "引落口座の銀行ｺｰﾄﾞは" & 4 & "桁を指定してください"
                                        intErrRow = intIdxRow
                                        intErrCol = 70
                                        GoTo PROC_EXIT
                                    End If

                                    If .Cells(intIdxRow, 72).Text.Trim.Length <> 3 Then
                                        strErrMsg = "引落口座の支店ｺｰﾄﾞは" & 3 & "桁を指定してください"
                                        intErrRow = intIdxRow
                                        intErrCol = 72
                                        GoTo PROC_EXIT
                                    End If

                                    If .Cells(intIdxRow, 76).Text.Trim.Length <> 7 Then
                                        strErrMsg = "引落口座の口座番号は" & 7 & "桁を指定してください"
                                        intErrRow = intIdxRow
                                        intErrCol = 76
                                        GoTo PROC_EXIT
                                    End If

                                End If


                                ' Six collection method slots are checked. Slots 0 to 2 are
                                ' enabled by a nonzero value in columns 36, 39 and 42, slots 3 and
                                ' 4 by non-blank text in columns 45 and 48, and slot 5 only when
                                ' column 32 is 2. Their codes are in columns 37, 40, 43, 46, 49
                                ' and 34.
                                For idx As Integer = 0 To 5

                                    Dim intCol As Integer

                                    Select Case idx
                                        Case 0
                                            If CInt(.Cells(intIdxRow, 36).Value) = 0 Then Continue For
                                            intCol = 37
                                        Case 1
                                            If CInt(.Cells(intIdxRow, 39).Value) = 0 Then Continue For
                                            intCol = 40
                                        Case 2
                                            If CInt(.Cells(intIdxRow, 42).Value) = 0 Then Continue For
                                            intCol = 43
                                        Case 3
                                            If .Cells(intIdxRow, 45).Text.Trim = "" Then Continue For
                                            intCol = 46
                                        Case 4
                                            If .Cells(intIdxRow, 48).Text.Trim = "" Then Continue For
                                            intCol = 49
                                        Case 5
                                            If CInt(.Cells(intIdxRow, 32).Value) <> 2 Then Continue For
                                            intCol = 34
                                    End Select


                                    Dim lstKai As New List(Of CLS_M23_Kaisyu.gtypKaisyu)
                                    ' Each enabled slot's code is looked up in the collection
                                    ' method master. Any nonzero result replaces the message with
                                    ' a generic failure, pinned to column 33.
                                    intResult = m_clsKaisyu.GetKaisyu(lstKai, strErrMsg, .Cells(intIdxRow, intCol).Text.Trim, 0D)
                                    If intResult <> 0 Then
                                        strErrMsg = "回収方法マスタのチェックに失敗しました"
                                        intErrRow = intIdxRow
                                        intErrCol = 33
                                        GoTo PROC_EXIT
                                    End If

                                    ' A direct-debit customer may only use collection method codes
                                    ' with a single line. Every error in this loop points at
                                    ' column 33, whichever slot failed.
                                    If lstKai.Count > 1 Then
                                        strErrMsg = "口座振替をする得意先の場合、回収方法コードには回収方法が１行のみのコードを指定してください"
                                        intErrRow = intIdxRow
                                        intErrCol = 33
                                        GoTo PROC_EXIT

                                    End If

                                    ' The single line's first kind flag must be Koufuri, which the
                                    ' message calls 口振.
                                    If lstKai(0).KAISYU_SYU_FL_1 <> FKDef.genmKaisyuSyuFl.Koufuri Then
                                        strErrMsg = "口座振替をする得意先の場合、回収種別が「口振」の回収方法コードを指定してください"
                                        intErrRow = intIdxRow
                                        intErrCol = 33
                                        GoTo PROC_EXIT

                                    End If
                                Next

                            End If
                        End If
                    End If

                Next

            End With

            ' 0 is reached only when every row passed. Every GoTo PROC_EXIT jumps past this line,
            ' so the result stays at -255.
            FncErrCheckItiran = 0

        Catch ex As Exception
            ' As in the handlers, frame 0 names this function. The exception text is kept in
            ' strErrMsg for Finally to show.
            Dim stTrace As StackTrace = New StackTrace
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            Dim strMthNm As String = stFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                                     stFrame.GetMethod.Name
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        strMthNm

        Finally


            'エラーがある場合
            If intErrRow <> -1 And intErrCol <> -1 Then

                ' When a cell is pinned, the form is re-enabled and the grid focused before
                ' ShowEditor, so the editor opens on the offending cell.
                Me.Enabled = True
                Me.ActiveControl = spdMaster

                ShowEditor(intErrRow, intErrCol)
                If strErrMsg <> "" Then
                    MessageBox.Show(strErrMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    ' The message is cleared once shown so the unpinned branch below does not show
                    ' it a second time.
                    strErrMsg = ""
                End If
            End If

            ' This branch shows messages with no cell, such as those from lookups that failed or
            ' from exceptions.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

' Target of every early exit. By the time control arrives here, Finally has already shown the
' message and placed the editor.
PROC_EXIT:

    End Function

End Class
