' Handles the keyboard, function-key and lookup actions of the grid spdMaster, which shows one of
' three sheets picked by m_curSht (Jigyou, Buka, Tanto). Key handling closes the in-cell editor
' with HideEditor, works out a target cell from m_curRow, m_curCol and the column fields, then
' reopens the editor there with ShowEditor. F5 validates the current sheet with the matching
' FncErrCheck function and, only on success, starts bgWorkerKousin; F6 reloads the sheet, F8
' switches sheets through TargetSelectionForm, and F10 writes the sheet's list to an Excel file.
' Each handler gathers an error text and shows it once in a message box from its Finally block.
Option Explicit On
Option Strict On

Imports MiteRio.CLS_M28_Buka
Imports MiteRio.OfficeRepository
Imports MiteRio.MDL_M29_Main
Imports FarPoint.Win.Spread


Partial Public Class StaffMasterForm
    Inherits FRM_COM01_001

    '変数

    'セル位置退避用


    '=========================================================================================
    '機能：一覧部KeyDownイベント
    'P1 ：(INP)イベント発生オブジェクト
    'P2 ：(INP)KeyDown時の状態
    'P3 ：Function値=False:KeyDownイベント、True:KeyPressイベントのKeyAscii=0
    '       （KeyDownのKeyCode＝vbKeyReturn、のときだけ=True）
    '       （KeyUp, Left, Rignt Home End のときはKeyDownイベント内で=Trueとする）
    '=========================================================================================
    Private Function FncItiranKeyDown(ByVal sender As System.Object, _
                                      ByVal e As System.Windows.Forms.KeyEventArgs _
                                      ) As Boolean

        ' The function returns e.Handled, which only the branches that actually move the editor
        ' set to True. Every early Exit Try leaves it False, so the key reaches the editor control
        ' as usual.
        Dim strErrMsg As String = ""

        ' These hold the target cell for the move, and each branch fills both before calling
        ' ShowEditor.
        Dim lngTmpRow As Integer
        Dim lngTmpCol As Integer
        Dim intLoop As Integer


        Try

            'ドロップダウン表示中は何もしない
            If GetCustomControlIsDroppedDown(sender) = True Then
                ' While a drop-down list is open, arrow and Enter keys belong to the list, so the
                ' grid does not move.
                Exit Try
            End If

            Select Case e.KeyCode
                ' Enter with Ctrl, Alt or Shift is left alone. Plain Enter asks SubSearchNextCell
                ' for the cell after the current one and opens the editor there.
                Case Keys.Return        '元々Enterは Key Press にて処理しているが特別に
                    If e.Control Or e.Alt Or e.Shift Then
                        'なにもしない
                    Else
                        ' Marking the key handled stops the editor control from also processing
                        ' this Enter.
                        e.Handled = True

                        'エディタをCloseする
                        HideEditor(True)

                        'カーソル移動
                        With spdMaster
                            SubSearchNextCell(.ActiveSheet, m_curRow, m_curCol, lngTmpRow, lngTmpCol)
                        End With

                        'エディタをOpenする
                        ShowEditor(lngTmpRow, lngTmpCol)

                    End If

                Case Keys.Up
                    If e.Control Or e.Alt Or e.Shift Then
                        'なにもしない
                    Else
                        ' Row 0 has no row above it, so the key is not consumed and the editor
                        ' stays where it is.
                        If m_curRow = 0 Then
                            Exit Try
                        End If
                        e.Handled = True

                        'エディタをCloseする
                        HideEditor(True)

                        'カーソル移動
                        lngTmpRow = m_curRow - 1
                        lngTmpCol = m_curCol
                        ' The column is kept and only the row changes. For example, from row 5,
                        ' column 3 the editor reopens at row 4, column 3.
                        spdMaster.ActiveSheet.SetActiveCell(lngTmpRow, lngTmpCol)

                        'エディタをOpenする
                        ShowEditor(lngTmpRow, lngTmpCol)

                    End If

                Case Keys.Down
                    If e.Control Or e.Alt Or e.Shift Then
                        'なにもしない
                    Else
                        ' On the last row (RowCount - 1) there is nowhere to go down, so the key
                        ' is not consumed.
                        If m_curRow = spdMaster.ActiveSheet.RowCount - 1 Then
                            Exit Try
                        End If
                        e.Handled = True

                        'エディタをCloseする
                        HideEditor(True)

                        'カーソル移動
                        lngTmpRow = m_curRow + 1
                        lngTmpCol = m_curCol
                        spdMaster.ActiveSheet.SetActiveCell(lngTmpRow, lngTmpCol)

                        'エディタをOpenする
                        ShowEditor(lngTmpRow, lngTmpCol)

                    End If

                Case Keys.Left
                    If e.Control Or e.Alt Or e.Shift Then
                        'なにもしない
                    Else
                        If m_curCol = 0 Then
                            Exit Try
                        End If
                        ' In a text editor, Left only leaves the cell when the caret is at
                        ' position 0 with nothing selected. Otherwise the key moves the caret
                        ' inside the text.
                        If TypeOf (sender) Is GrapeCity.Win.Editors.GcTextBox Then
                            Dim txtTmp As GrapeCity.Win.Editors.GcTextBox = CType(sender, GrapeCity.Win.Editors.GcTextBox)
                            If txtTmp.SelectionStart <> 0 Or txtTmp.SelectionLength <> 0 Then
                                Exit Try
                            End If
                        End If
                        e.Handled = True

                        'エディタをCloseする
                        HideEditor(True)

                        'カーソル移動
                        lngTmpRow = m_curRow
                        lngTmpCol = m_curCol
                        ' This scans leftward for the nearest visible column and skips hidden
                        ' ones. For example, at column 4 with columns 3 and 2 hidden, the target
                        ' is column 1. If no column to the left is visible, lngTmpCol keeps
                        ' m_curCol and the editor reopens in the same cell.
                        For intLoop = m_curCol - 1 To 0 Step -1
                            If spdMaster.ActiveSheet.Columns(intLoop).Visible = True Then
                                lngTmpCol = intLoop
                                Exit For
                            End If
                        Next
                        spdMaster.ActiveSheet.SetActiveCell(lngTmpRow, lngTmpCol)

                        'エディタをOpenする
                        ShowEditor(lngTmpRow, lngTmpCol)

                    End If

                Case Keys.Right
                    If e.Control Or e.Alt Or e.Shift Then
                        'なにもしない
                    Else
                        ' Right is ignored in the last column of the sheet.
                        If m_curCol = spdMaster.ActiveSheet.ColumnCount - 1 Then
                            Exit Try
                        End If
                        If TypeOf (sender) Is GrapeCity.Win.Editors.GcTextBox Then
                            Dim txtTmp As GrapeCity.Win.Editors.GcTextBox = CType(sender, GrapeCity.Win.Editors.GcTextBox)
                            ' Right only leaves a text cell when the caret sits after the last
                            ' character and nothing is selected.
                            If txtTmp.SelectionStart <> txtTmp.Text.Length Or txtTmp.SelectionLength <> 0 Then
                                Exit Try
                            End If
                        End If
                        e.Handled = True

                        'エディタをCloseする
                        HideEditor(True)

                        'カーソル移動
                        lngTmpRow = m_curRow
                        lngTmpCol = m_curCol
                        ' This scans rightward for the next visible column. If every column to the
                        ' right is hidden, the cell does not change.
                        For intLoop = m_curCol + 1 To spdMaster.ActiveSheet.Columns.Count - 1
                            If spdMaster.ActiveSheet.Columns(intLoop).Visible = True Then
                                lngTmpCol = intLoop
                                Exit For
                            End If
                        Next
                        spdMaster.ActiveSheet.SetActiveCell(lngTmpRow, lngTmpCol)

                        'エディタをOpenする
                        ShowEditor(lngTmpRow, lngTmpCol)

                    End If

                Case Keys.Home
                    If e.Control Or e.Alt Or e.Shift Then
                        'なにもしない
                    Else
                        If m_curCol = 0 Then
                            Exit Try
                        End If
                        ' Home checks both text and numeric editors: the caret must be at the
                        ' start with no selection before the grid takes the key.
                        If TypeOf (sender) Is GrapeCity.Win.Editors.GcTextBox Then
                            Dim txtTmp As GrapeCity.Win.Editors.GcTextBox = CType(sender, GrapeCity.Win.Editors.GcTextBox)
                            If txtTmp.SelectionStart <> 0 Or txtTmp.SelectionLength <> 0 Then
                                Exit Try
                            End If
                        ElseIf TypeOf (sender) Is GrapeCity.Win.Editors.GcNumber Then
                            Dim txtTmp As GrapeCity.Win.Editors.GcNumber = CType(sender, GrapeCity.Win.Editors.GcNumber)
                            If txtTmp.SelectionStart <> 0 Or txtTmp.SelectionLength <> 0 Then
                                Exit Try
                            End If
                        End If
                        e.Handled = True

                        'エディタをCloseする
                        HideEditor(True)

                        'カーソル移動
                        lngTmpRow = m_curRow
                        ' Home jumps to the column held in m_delCol on the same row, not to column
                        ' 0. Only ShowEditor is called here, without SetActiveCell.
                        lngTmpCol = m_delCol

                        'エディタをOpenする
                        ShowEditor(lngTmpRow, lngTmpCol)

                    End If

                Case Keys.End
                    If e.Control Or e.Alt Or e.Shift Then
                        'なにもしない
                    Else
                        If m_curCol = spdMaster.ActiveSheet.ColumnCount - 1 Then
                            Exit Try
                        End If
                        ' End uses the mirror rule: the caret must be at the end of the text and
                        ' nothing may be selected.
                        If TypeOf (sender) Is GrapeCity.Win.Editors.GcTextBox Then
                            Dim txtTmp As GrapeCity.Win.Editors.GcTextBox = CType(sender, GrapeCity.Win.Editors.GcTextBox)
                            If txtTmp.SelectionStart <> txtTmp.Text.Length Or txtTmp.SelectionLength <> 0 Then
                                Exit Try
                            End If
                        ElseIf TypeOf (sender) Is GrapeCity.Win.Editors.GcNumber Then
                            Dim txtTmp As GrapeCity.Win.Editors.GcNumber = CType(sender, GrapeCity.Win.Editors.GcNumber)
                            If txtTmp.SelectionStart <> txtTmp.Text.Length Or txtTmp.SelectionLength <> 0 Then
                                Exit Try
                            End If
                        End If
                        e.Handled = True

                        'エディタをCloseする
                        HideEditor(True)

                        'カーソル移動
                        lngTmpRow = m_curRow
                        ' End jumps to the column held in m_cnterCol on the same row.
                        lngTmpCol = m_cnterCol

                        'エディタをOpenする
                        ShowEditor(lngTmpRow, lngTmpCol)

                    End If

            End Select

        Catch ex As Exception

            Dim st As New StackTrace(0)
            ' StackTrace(0) frame 0 is the current method, so the message names the class and
            ' method that reported the error.
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally

            If strErrMsg <> "" Then
                Dim msgRtn As DialogResult
                msgRtn = MessageBox.Show(strErrMsg, "担当者登録", _
                        MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

        ' The value is read after Finally, so if an exception is thrown after e.Handled was set,
        ' the function still returns True.
        Return e.Handled

    End Function


    ''' <summary>
    ''' Runs when a code is picked from the lookup of the grid editor txtItiranMstCd, and copies the
    ''' looked-up text into the cell to its right.
    ''' </summary>
    Private Sub txtItiranMstCd_SansyoSelected(ByRef sender As Object, ByVal Cd As String) Handles txtItiranMstCd.SansyoSelected

        With spdMaster.ActiveSheet

            '参照選択時処理
            Select Case m_curSht
                Case SheetKind.Jigyou
                    '事業所名、略名自動セット
                    Select Case m_curCol
                        ' On the Jigyou sheet, columns 8, 10, 12 and 14 take codes, and the name
                        ' from m_Nm1 goes into the next column. For example, a pick in column 12
                        ' fills column 13.
                        Case 8, 10, 12, 14
                            .Cells(m_curRow, m_curCol + 1).Text = txtItiranMstCd.m_Nm1
                    End Select
                Case SheetKind.Buka
                    '部課名、略名自動セット
                    Select Case m_curCol
                        ' On the Buka sheet only column 2 triggers a fill, which puts m_Rm into
                        ' column 3. Picks in other columns change nothing.
                        Case 2
                            .Cells(m_curRow, 3).Text = txtItiranMstCd.m_Rm
                    End Select
                Case SheetKind.Tanto
                    Select Case m_curCol
                        ' The Tanto sheet uses the same rule: a pick in column 2 fills column 3.
                        Case 2
                            .Cells(m_curRow, 3).Text = txtItiranMstCd.m_Rm
                    End Select
            End Select

        End With

    End Sub


    Protected Overrides Sub SubF5Syori()

        Dim strErrMsg As String = ""
        ' bnResult becomes True only after validation passes and the worker has been started.
        ' Finally uses it to decide whether to restore the form.
        Dim bnResult As Boolean = False

        Try

            'アクティブコントロールを変更対象にする
            HideEditor(True)

            lblSetumei.Text = ""

            '無効とする
            Me.Enabled = False
            ' The form is disabled, with a wait cursor and the animation, before validation
            ' starts. When a check function moves focus to an error cell, it re-enables the form
            ' itself.
            Me.Cursor = Cursors.WaitCursor

            'アニメーション表示
            Ani_ProgressRev1.StartDsp()

            Select Case m_curSht
                Case SheetKind.Jigyou

                    If FncErrCheckJigyou() < 0 Then
                        ' Exit Sub still runs Finally, where bnResult is False, so the form is
                        ' re-enabled and the animation stopped. The check function has already
                        ' shown its own message.
                        Exit Sub
                    End If

                Case SheetKind.Buka

                    If FncErrCheckBuka() < 0 Then
                        Exit Sub
                    End If

                Case SheetKind.Tanto

                    If FncErrCheckTanto() < 0 Then
                        Exit Sub
                    End If

            End Select

            bnResult = True
            ' After a successful start, Finally leaves the form disabled, the wait cursor on and
            ' the animation running; this method does not restore them.
            bgWorkerKousin.RunWorkerAsync()

        Catch ex As Exception

            Dim st As New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "担当者登録", _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            If bnResult = False Then
                Me.Enabled = True
                Me.Cursor = Cursors.Default

                Ani_ProgressRev1.EndDsp()
            End If

        End Try

    End Sub

    Protected Overrides Sub SubF6Syori()

        Dim strErrMsg As String = ""
        Dim intRet As Integer

        Try

            'アクティブコントロールを変更対象にする
            HideEditor(True)

            ' Yes is the default button here, and answering No keeps the current edits.
            If MessageBox.Show("入力内容を破棄し、再読み込みを行います。よろしいですか？" _
                                    , "担当者登録", _
                                     MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.No Then
                'エディタをOpenする
                ShowEditor(m_curRow, m_curCol)
                ' Exit Sub still passes through Finally, so Enabled, the cursor and EndDsp are
                ' applied even though nothing was disabled on this path.
                Exit Sub
            End If

            lblSetumei.Text = ""

            '無効とする
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            'アニメーション表示
            Ani_ProgressRev1.StartDsp()

            ' Each FncShowItiran function loads the master data and fills the grid for its own
            ' sheet.
            Select Case m_curSht
                Case SheetKind.Jigyou

                    'マスタ取得（一括表示）、一覧部へセット
                    intRet = FncShowItiranJigyou()

                Case SheetKind.Buka

                    'マスタ取得（一括表示）、一覧部へセット
                    intRet = FncShowItiranBuka()

                Case SheetKind.Tanto

                    'マスタ取得（一括表示）、一覧部へセット
                    intRet = FncShowItiranTanto()

            End Select

        Catch ex As Exception

            Dim st As New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally

            '有効とする
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            'アニメーション表示終了
            Ani_ProgressRev1.EndDsp()

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "担当者登録", _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub


    ''' <summary>
    ''' This empty override means the function key does nothing on this form.
    ''' </summary>
    Protected Overrides Sub SubF7Syori()

    End Sub


    Protected Overrides Sub SubF8Syori()

        Dim strErrMsg As String = ""
        Dim frmTaisyoSentaku As TargetSelectionForm

        Try

            'アクティブコントロールを変更対象にする
            HideEditor(True)

            ' An enabled btnF5 is taken to mean there are edits not yet registered, so the user
            ' must confirm discarding them. The default button is No.
            If btnF5.Enabled = True Then
                If MessageBox.Show("入力内容は登録されていません。破棄してもよろしいですか？" _
                                        , "担当者登録", _
                                         MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                    'エディタをOpenする
                    ShowEditor(spdMaster.ActiveSheet.ActiveRowIndex, spdMaster.ActiveSheet.ActiveColumnIndex)
                    ' Finally still runs on this path, re-enabling the form and calling EndDsp
                    ' even though neither was changed here.
                    Exit Sub
                End If
            End If

            frmTaisyoSentaku = New TargetSelectionForm
            frmTaisyoSentaku.Visible = False

            '現在のタブindexを渡して対象選択
            frmTaisyoSentaku.m_Taisyo = CInt(m_curSht)
            If frmTaisyoSentaku.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' Nothing changes if the user cancels or picks the sheet already shown. Otherwise
                ' the matching radio button is checked: 0 selects radTaisyo1, 1 selects
                ' radTaisyo2, and any other value selects radTaisyo3.
                If frmTaisyoSentaku.m_Taisyo <> CInt(m_curSht) Then
                    'm_curShtは切替わり時に設定してくれる
                    Select Case frmTaisyoSentaku.m_Taisyo
                        Case 0
                            radTaisyo1.Checked = True
                        Case 1
                            radTaisyo2.Checked = True
                        Case Else
                            radTaisyo3.Checked = True
                    End Select
                End If
            End If

            ' The dialog was shown modally, so it is disposed here explicitly.
            frmTaisyoSentaku.Dispose()
            frmTaisyoSentaku = Nothing

        Catch ex As Exception

            Dim st As New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally

            '有効とする
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            'アニメーション表示終了
            Ani_ProgressRev1.EndDsp()

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "担当者登録", _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub


    ''' <summary>
    ''' This empty override means the function key does nothing on this form.
    ''' </summary>
    Protected Overrides Sub SubF9Syori()

    End Sub

    ''' <summary>
    ''' Exports the current sheet's list to an Excel file the user chooses, and remembers the chosen
    ''' path in the program's ini file.
    ''' </summary>
    Protected Overrides Sub SubF10Syori()

        Dim strErrMsg As String = ""

        Try
            ' A nonzero result means the template under gstrXlsDirNm is missing, so the export
            ' stops and Finally shows the message.
            If Com05_CheckFileExist(gstrXlsDirNm & C_LST_FMT_FILENM, False) <> 0 Then
                strErrMsg = "テンプレートファイルがありません" & vbCr & vbLf & _
                            "(" & gstrXlsDirNm & "\FkHb_ListFmtMst.xlsm)"
                Exit Try
            End If

            'プリンタ用リスト作成
            Dim dlgSave As New SaveFileDialog()
            ' CreateKoumokuList fills m_List for the current sheet, and the default file name
            ' matches that sheet.
            Select Case m_curSht
                Case SheetKind.Jigyou
                    dlgSave.FileName = "事業所リスト"
                    CreateKoumokuList(SheetKind.Jigyou, m_List)
                Case SheetKind.Buka
                    dlgSave.FileName = "部課リスト"
                    CreateKoumokuList(SheetKind.Buka, m_List)
                Case SheetKind.Tanto
                    dlgSave.FileName = "担当者リスト"
                    CreateKoumokuList(SheetKind.Tanto, m_List)
            End Select

            FK01_WriteOpeLog("エクセル", "対象シート: " & dlgSave.FileName)

            '--- iniファイルからパスを読む
            Dim strXlsPath As String = ""
            Dim strDir As String = ""
            Dim strFilNam As String = ""

            ' The last saved path is read from the ini file under the form's name. gstrMyTmpDirNm
            ' becomes the starting folder if the read fails, returns an empty path, or gives a
            ' path that cannot be split into folder and file name.
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "XlsPath", strXlsPath) = 0 And _
                    Not strXlsPath = "" Then
                If Com05_PathSeparate(strXlsPath, strDir, strFilNam) < 0 Then
                    strDir = gstrMyTmpDirNm
                End If
            Else
                strDir = gstrMyTmpDirNm
            End If

            dlgSave.InitialDirectory = strDir
            dlgSave.Filter =
                "エクセルファイル(*.xlsx)|*.xlsx|すべてのファイル(*.*)|*.*"
            dlgSave.FilterIndex = 1
            dlgSave.Title = "保存先のファイルを指定してください"
            If dlgSave.ShowDialog() = DialogResult.OK Then

                'iniファイルにパスを書く
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "XlsPath", dlgSave.FileName)

                'すでにある場合は削除しておく
                Dim ex As Exception
                Try
                    ' Any existing file is removed first. File.Delete does nothing when the file
                    ' is absent, so only a locked or protected file raises an error here.
                    System.IO.File.Delete(dlgSave.FileName)
                Catch ex
                    strErrMsg = "既存ファイルの削除に失敗しました" & vbCrLf & ex.Message
                    ' Exit Sub still goes through Finally, which shows the deletion error.
                    Exit Sub
                End Try

                'エクセル作成＆表示
                If MakeExcel_Direct(m_List, dlgSave.FileName, strErrMsg) < 0 Then
                    Exit Try
                End If
            End If


        Catch ex As Exception

            Dim st As New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "担当者登録", _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    Protected Overrides Sub SubF11Syori()

    End Sub

    '=========================================================================================
    '機能：「事業所」一覧のエラーチェックを行う
    '変更：2013/03/07 電伝180 マクロ廃止のため先頭コード判定削除
    '=========================================================================================
    Private Function FncErrCheckJigyou() As Integer

        Dim strErrMsg As String = ""
        Dim intRtn As Integer
        Dim intRow As Integer
        ' Holds the error cell position. -1 means the error is not tied to a cell, as with a
        ' lookup failure or an exception.
        Dim lngTmpRow As Integer = -1
        Dim lngTmpCol As Integer = -1
        Dim stVal As OfficeRepository.OfficeRecord = Nothing
        Dim bnUpd As Boolean
        Dim bnDel As Boolean
        Dim intDelCnt As Integer = 0
        ' Holds the codes of the new rows seen so far, so the same new code entered twice on
        ' screen can be caught.
        Dim strCdChk As New List(Of String)
        Dim result As Integer = -255

        Try

            With spdMaster.ActiveSheet

                ' The last grid row is not checked; only rows 0 to RowCount - 2 are. For example,
                ' with RowCount 5, rows 0 to 4 exist and rows 0 to 3 are validated.
                For intRow = 0 To .RowCount - 2

                    bnUpd = False
                    bnDel = False

                    ' An empty m_trkCol cell marks a row that is not yet in the master, and a
                    ' filled one marks a loaded row.
                    If .Cells(intRow, m_trkCol).Text = "" Then

                        '--- 新規行の場合

                        '行削除フラグ = False
                        If CBool(.Cells(intRow, m_delCol).Value) = False Then
                            '事業所コード = 未入力
                            If .Cells(intRow, m_cdCol).Text = "" Then
                                strErrMsg = "事業所ｺｰﾄﾞを入力して下さい。"
                                lngTmpRow = intRow
                                lngTmpCol = m_cdCol
                                GoTo Exit_Function
                            End If

                            '事業所マスタに登録済みでないかチェック
                            intRtn = m_clsJg.GetOneJigyou(.Cells(intRow, m_cdCol).Text, stVal, strErrMsg)
                            If intRtn < 0 Then
                                GoTo Exit_Function
                            End If
                            If intRtn = 0 Then
                                '登録済み
                                strErrMsg = "指定されたｺｰﾄﾞは既に登録されています。" & vbCrLf & _
                                            "同じｺｰﾄﾞで登録する事は出来ません。" & vbCrLf & vbCrLf & _
                                            "画面に同じｺｰﾄﾞの事業所が表示されていない場合は他の端末で登録された可能性があります。" & vbCrLf & _
                                            "一度、画面を閉じてから再度開いてください。"
                                lngTmpRow = intRow
                                lngTmpCol = m_cdCol
                                GoTo Exit_Function
                            End If

                            '画面内で同じコードが指定されていないかチェック
                            If strCdChk.IndexOf(.Cells(intRow, m_cdCol).Text) <> -1 Then
                                strErrMsg = "指定されたｺｰﾄﾞの前に同じｺｰﾄﾞが指定されてています。" & vbCrLf & _
                                            "同じｺｰﾄﾞで登録する事は出来ません。"
                                lngTmpRow = intRow
                                lngTmpCol = m_cdCol
                                GoTo Exit_Function
                            End If
                            strCdChk.Add(.Cells(intRow, m_cdCol).Text)

                            bnUpd = True

                        End If

                    Else

                        '---更新or削除行の場合

                        '削除フラグが立っていたら
                        If CBool(.Cells(intRow, m_delCol).Value) = True Then
                            ' A loaded row flagged for deletion is only counted here and skips the
                            ' name checks.
                            intDelCnt += 1
                        Else
                            ' A loaded row counts as an update only when m_chgCol holds 1.
                            If CInt(.Cells(intRow, m_chgCol).Value) = 1 Then
                                bnUpd = True
                            End If
                        End If

                    End If

                    ' Name and short name are required for every new row not flagged for deletion
                    ' and for every changed loaded row.
                    If bnUpd = True Or bnDel = True Then

                        If .Cells(intRow, m_nmCol).Text = "" Then
                            strErrMsg = "事業所名を入力して下さい。"
                            lngTmpRow = intRow
                            lngTmpCol = m_nmCol
                            GoTo Exit_Function
                        End If

                        If .Cells(intRow, m_rmCol).Text = "" Then
                            strErrMsg = "事業所略名を入力して下さい。"
                            lngTmpRow = intRow
                            lngTmpCol = m_rmCol
                            GoTo Exit_Function
                        End If

                    End If

                Next

                ' The loop visits RowCount - 1 rows, so equality means every checked row is a
                ' loaded row flagged for deletion. With RowCount 4, three deleted loaded rows
                ' trigger this error. With RowCount 1, the loop is empty and 0 = 0 also triggers
                ' it.
                If intDelCnt = .RowCount - 1 Then
                    strErrMsg = "事業所は１つ以上登録されている必要があります。全て削除はできません" & vbCrLf & _
                                strErrMsg
                    lngTmpRow = 0
                    lngTmpCol = m_delCol
                    GoTo Exit_Function
                End If

            End With

            result = 0

' Each GoTo lands here inside Try and skips result = 0, so the function returns -255.
Exit_Function:

        Catch ex As Exception

            Dim st As New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally

            'エラー個所へフォーカス移動
            If lngTmpRow <> -1 And lngTmpCol <> -1 Then

                ' When an error cell is known, the form is enabled again, since F5 disabled it, so
                ' focus can move to spdMaster. The editor then opens on the faulty cell before the
                ' message is shown.
                Me.Enabled = True
                Me.ActiveControl = spdMaster

                '--- 選択列編集開始
                ShowEditor(lngTmpRow, lngTmpCol)

                If strErrMsg <> "" Then
                    MessageBox.Show(strErrMsg, "担当者登録", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    ' Clearing the text stops the block below from showing the same message a
                    ' second time.
                    strErrMsg = ""
                End If
            End If

            ' Errors without a cell, such as a lookup failure or an exception, are shown here.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "担当者登録", _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        Return result

    End Function

    '=========================================================================================
    '機能：「部課」一覧のエラーチェックを行う
    '変更：2013/03/07 電伝180 マクロ廃止のため先頭コード判定削除
    '=========================================================================================
    Private Function FncErrCheckBuka() As Integer

        ' Follows the same contract as FncErrCheckJigyou: it returns 0 on success and -255 on any
        ' error, opens the faulty cell in the editor and shows a message.
        Dim strErrMsg As String = ""
        Dim intRtn As Integer
        Dim intRow As Integer
        Dim lngTmpRow As Integer = -1
        Dim lngTmpCol As Integer = -1
        ' i_itiran receives the rows that GetBuka finds for the code being checked.
        Dim i_itiran As New List(Of CLS_M28_Buka.gtypBuka)
        Dim bnUpd As Boolean
        Dim bnDel As Boolean
        Dim intDelCnt As Integer = 0
        Dim strCdChk As New List(Of String)
        ' Each entry pairs a row index with the code taken from the one column chosen by the
        ' m_canUse flags.
        Dim listHjo As New List(Of hjoCheck)    '補助科目リスト
        Dim result As Integer = -255

        Try

            With spdMaster.ActiveSheet

                For intRow = 0 To .RowCount - 2

                    bnUpd = False
                    bnDel = False

                    If .Cells(intRow, m_trkCol).Text = "" Then

                        '--- 新規行の場合

                        '行削除フラグ = False
                        If CBool(.Cells(intRow, m_delCol).Value) = False Then
                            '部課コード = 未入力
                            If .Cells(intRow, m_cdCol).Text = "" Then
                                strErrMsg = "部課ｺｰﾄﾞを入力して下さい。"
                                lngTmpRow = intRow
                                lngTmpCol = m_cdCol
                                GoTo Exit_Function
                            End If

                            '部課マスタに登録済みでないかチェック
                            m_clsBk.m_Joken.Initialize()
                            m_clsBk.m_Joken.CodeFrom = .Cells(intRow, m_cdCol).Text
                            m_clsBk.m_Joken.CodeTo = .Cells(intRow, m_cdCol).Text
                            intRtn = m_clsBk.GetBuka(i_itiran, strErrMsg)
                            If intRtn < 0 Then
                                GoTo Exit_Function
                            End If
                            If intRtn = 0 Then
                                '登録済み
                                strErrMsg = "指定されたｺｰﾄﾞは既に登録されています。" & vbCrLf & _
                                            "同じｺｰﾄﾞで登録する事は出来ません。" & vbCrLf & vbCrLf & _
                                            "画面に同じｺｰﾄﾞの部課が表示されていない場合は他の端末で登録された可能性があります。" & vbCrLf & _
                                            "一度、画面を閉じてから再度開いてください。"
                                lngTmpRow = intRow
                                lngTmpCol = m_cdCol
                                GoTo Exit_Function
                            End If

                            '画面内で同じコードが指定されていないかチェック
                            If strCdChk.IndexOf(.Cells(intRow, m_cdCol).Text) <> -1 Then
                                strErrMsg = "指定されたｺｰﾄﾞの前に同じｺｰﾄﾞが指定されてています。" & vbCrLf & _
                                            "同じｺｰﾄﾞで登録する事は出来ません。"
                                lngTmpRow = intRow
                                lngTmpCol = m_cdCol
                                GoTo Exit_Function
                            End If
                            strCdChk.Add(.Cells(intRow, m_cdCol).Text)

                            bnUpd = True

                            ' When any m_canUse flag is set, the row's code is taken from one
                            ' column by priority: column 7 for m_canUseYayoi, else 8 for
                            ' m_canUseBugyo, else 9 for m_canUseBugyo_i, else 10. Only that one
                            ' column is recorded, even when several flags are set.
                            If m_canUseYayoi Or m_canUseBugyo Or m_canUseBugyo_i Or m_canUseDaijin Then
                                Dim listHjo_Add As New hjoCheck
                                If m_canUseYayoi = True Then
                                    listHjo_Add.hjoCd = .Cells(intRow, 7).Text
                                ElseIf m_canUseBugyo Then
                                    listHjo_Add.hjoCd = .Cells(intRow, 8).Text
                                ElseIf m_canUseBugyo_i Then
                                    listHjo_Add.hjoCd = .Cells(intRow, 9).Text
                                Else
                                    listHjo_Add.hjoCd = .Cells(intRow, 10).Text
                                End If
                                listHjo_Add.rowIdx = intRow
                                listHjo.Add(listHjo_Add)
                            End If

                        End If

                    Else

                        '---更新or削除行の場合

                        '削除フラグが立っていたら
                        If CBool(.Cells(intRow, m_delCol).Value) = True Then
                            intDelCnt += 1
                        Else
                            If CInt(.Cells(intRow, m_chgCol).Value) = 1 Then
                                bnUpd = True

                                ' Changed loaded rows are recorded the same way; deleted and
                                ' unchanged loaded rows are never added.
                                If m_canUseYayoi Or m_canUseBugyo Or m_canUseBugyo_i Or m_canUseDaijin Then
                                    Dim listHjo_Add As New hjoCheck
                                    If m_canUseYayoi = True Then
                                        listHjo_Add.hjoCd = .Cells(intRow, 7).Text
                                    ElseIf m_canUseBugyo Then
                                        listHjo_Add.hjoCd = .Cells(intRow, 8).Text
                                    ElseIf m_canUseBugyo_i Then
                                        listHjo_Add.hjoCd = .Cells(intRow, 9).Text
                                    Else
                                        listHjo_Add.hjoCd = .Cells(intRow, 10).Text
                                    End If
                                    listHjo_Add.rowIdx = intRow
                                    listHjo.Add(listHjo_Add)
                                End If

                            End If
                        End If

                    End If

                    If bnUpd = True Or bnDel = True Then

                        If .Cells(intRow, m_nmCol).Text = "" Then
                            strErrMsg = "部課名を入力して下さい。"
                            lngTmpRow = intRow
                            lngTmpCol = m_nmCol
                            GoTo Exit_Function
                        End If

                        If .Cells(intRow, m_rmCol).Text = "" Then
                            strErrMsg = "部課略名を入力して下さい。"
                            lngTmpRow = intRow
                            lngTmpCol = m_rmCol
                            GoTo Exit_Function
                        End If

                        ' i_itiran is emptied before the per-column checks run.
                        i_itiran.Clear()
                        ' Each enabled flag with a non-blank cell in its column runs its own
                        ' check, so one row can be checked in several columns. For example, with
                        ' m_canUseYayoi and m_canUseDaijin both set, columns 7 and 10 are both
                        ' checked, but only column 7 went into listHjo. At this point listHjo
                        ' holds the entries for rows up to and including this one.
                        If m_canUseYayoi And Trim(.Cells(intRow, 7).Text) <> "" Then
                            intRtn = ErrCheckItiranYayoiBmn(intRow, listHjo)

                            If intRtn < 0 Then
                                GoTo Exit_Function
                            End If
                        End If
                        If m_canUseBugyo And Trim(.Cells(intRow, 8).Text) <> "" Then
                            intRtn = ErrCheckItiranBugyoBmn(intRow, listHjo)

                            If intRtn < 0 Then
                                GoTo Exit_Function
                            End If
                        End If
                        If m_canUseBugyo_i And Trim(.Cells(intRow, 9).Text) <> "" Then
                            intRtn = ErrCheckItiranBugyoBmn_i(intRow, listHjo)

                            If intRtn < 0 Then
                                GoTo Exit_Function
                            End If
                        End If
                        If m_canUseDaijin And Trim(.Cells(intRow, 10).Text) <> "" Then
                            intRtn = ErrCheckItiranDaijinBmn(intRow, listHjo)

                            If intRtn < 0 Then
                                GoTo Exit_Function
                            End If
                        End If

                    End If

                Next

                ' The all-deleted rule is the same as on the Jigyou sheet: loaded rows flagged for
                ' deletion must not make up every checked row.
                If intDelCnt = .RowCount - 1 Then
                    strErrMsg = "部課は１つ以上登録されている必要があります。全て削除はできません" & vbCrLf & _
                                strErrMsg
                    lngTmpRow = 0
                    lngTmpCol = m_delCol
                    GoTo Exit_Function
                End If

            End With

            result = 0

' Every GoTo on an error lands here, which leaves result at -255.
Exit_Function:
        Catch ex As System.Exception

            Dim st As New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally

            'エラー個所へフォーカス移動
            If lngTmpRow <> -1 And lngTmpCol <> -1 Then

                ' As in FncErrCheckJigyou, the form is enabled before focus moves to the faulty
                ' cell. The message is cleared after it is shown so it appears only once.
                Me.Enabled = True
                Me.ActiveControl = spdMaster

                '--- 選択列編集開始
                ShowEditor(lngTmpRow, lngTmpCol)

                If strErrMsg <> "" Then
                    MessageBox.Show(strErrMsg, "担当者登録", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    strErrMsg = ""
                End If
            End If

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "担当者登録", _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        Return result

    End Function

End Class
