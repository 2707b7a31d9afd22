' Implements the function-key actions and save logic for a master of collection and payment
' methods, where each method code owns several amount-bracket lines. The lines are edited in the
' grid spdMaster, and the method is chosen from the list spdItiran. F7 prepares an empty grid for
' a new code, F8 loads the selected code's lines from MDL_M23_Main.m_clsKaisyu into m_kaisyuData
' and the grid, F9 deletes every line of the selected code, and F10 exports m_List to an Excel
' file. FncErrCheck validates the header and grid and writes each row's lower bound into column 1.
' KousinKaisyu then turns the kept rows into records, and KaisyuWriteList writes them inside one
' transaction. The mode set through SubChangeMode decides whether rows are added or updated, and
' the last grid row is a blank row that the validation and save loops skip.
#Region "---------- Imports ----------"
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports MiteRio.FKDef
#End Region

Partial Public Class CollectionMethodForm
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Name of the Excel template, appended directly to gstrXlsDirNm; the leading backslash
    ''' supplies the separator between folder and file.
    ''' </summary>
    Private Const C_LST_FMT_FILENM As String = "\FkHb_ListFmtMst.xlsm"

#Region "---------- フィールド定義 ----------"

#End Region

#Region "---------- サブルーチン(Ctrlキー) ----------"

#Region "---------- サブルーチン(ファンクションキー) ----------"

    '**********************************************************************
    '処理名：新規モード
    '
    '関数名：SubF7Syori
    '
    '処理概要：
    '引数　：なし
    '戻値　：なし
    '**********************************************************************
    Protected Overrides Sub SubF7Syori()

        ' An empty string means no error; Finally shows a message box only when this holds text.
        Dim strErrMsg As String = ""

        Try

            ' The form is disabled and shows a wait cursor while it rebuilds; both are restored
            ' again in Finally so that an early Exit Sub cannot leave the form locked.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            '画面クリア
            lblMode.Text = "新規"
            lblMode.BackColor = gcolorModeNew
            ' The code box is editable only in new mode; F8 makes it read-only because an existing
            ' code is the key being edited.
            txtCd.ReadOnly = False
            txtCd.Text = ""
            txtNm.Text = ""

            '初期状態は変更なし
            txtCd.Modified = False
            ' Clearing the boxes sets Modified, so it is reset to mark the blank screen as
            ' unchanged.
            txtNm.Modified = False

            With spdMaster.ActiveSheet

                ' All rows are removed, then one row is added with True and one with False; if
                ' either add returns a negative value the method stops before SubChangeMode, so
                ' the form keeps its previous mode.
                .RowCount = 0
                '最初の行追加
                If SpdAddRow(True) < 0 Then
                    Exit Sub
                End If

                If SpdAddRow(False) < 0 Then
                    Exit Sub
                End If

                ' The first row's column 3 (the first collection month) becomes the active cell
                ' and is scrolled into view before its editor opens.
                .SetActiveCell(0, 3)
                spdMaster.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)

                Call ShowEditor(0, 3)

            End With

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            ' Reached only when both rows were added, so the mode switches to Add only for a fully
            ' prepared grid.
            Call SubChangeMode(MyMode.Add)

            Exit Sub

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message names the form type and
            ' the method that failed.
            With New StackTrace().GetFrame(0)
                strErrMsg = ex.Message & vbNewLine & vbNewLine & .GetMethod.ReflectedType.ToString & vbNewLine & .GetMethod.Name
            End With
        Finally

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "回収・支払方法登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            Me.Enabled = True
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    '**********************************************************************
    '処理名：修正モード
    '
    '
    '関数名：SubF8Syori
    '
    '
    '処理概要：
    '引数　：なし
    '戻値　：なし
    '**********************************************************************
    Protected Overrides Sub SubF8Syori()

        Dim strErrMsg As String = ""
        Dim rtn As Integer
        Dim I As Integer

        Try

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            'コントロールデータ取得
            With spdItiran.ActiveSheet

                '回収・支払Δデータ取得
                rtn = MDL_M23_Main.m_clsKaisyu.GetKaisyu(m_kaisyuData, strErrMsg, .Cells(.ActiveRowIndex, 0).Text, 0)
                ' GetKaisyu fills m_kaisyuData with the lines of the code in column 0 of the
                ' list's active row; on a negative result the method exits, and any text left in
                ' strErrMsg is shown by Finally.
                If rtn < 0 Then
                    Exit Sub
                End If

            End With

            With spdMaster.ActiveSheet

                '画面クリア
                lblMode.Text = "修正"
                lblMode.BackColor = gcolorModeEdt
                ' In edit mode the code is fixed and read-only; code and name are copied from
                ' columns 0 and 1 of the selected list row.
                txtCd.ReadOnly = True
                txtCd.Text = spdItiran.ActiveSheet.Cells(spdItiran.ActiveSheet.ActiveRowIndex, 0).Text
                txtNm.Text = spdItiran.ActiveSheet.Cells(spdItiran.ActiveSheet.ActiveRowIndex, 1).Text
                txtNm.Modified = False

                '行数設定
                .RowCount = m_kaisyuData.Count

                ' Styles are set column by column after RowCount is known: column 0 becomes the
                ' delete check, every other column gets the text style, and the numeric columns
                ' are then overwritten with the integer style, so this order must be kept.
                .Cells(0, 0, .RowCount - 1, 0).StyleName = C_STYLENAME_DELCHK
                .Cells(0, 1, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                .Cells(0, 1, .RowCount - 1, 1).StyleName = C_STYLENAME_INTEGER
                .Cells(0, 2, .RowCount - 1, 2).StyleName = C_STYLENAME_INTEGER
                .Cells(0, 10, .RowCount - 1, 10).StyleName = C_STYLENAME_INTEGER
                .Cells(0, 11, .RowCount - 1, 11).StyleName = C_STYLENAME_INTEGER
                .Cells(0, 3, .RowCount - 1, 3).StyleName = C_STYLENAME_INTEGER
                .Cells(0, 5, .RowCount - 1, 5).StyleName = C_STYLENAME_INTEGER
                .Cells(0, 12, .RowCount - 1, 12).StyleName = C_STYLENAME_INTEGER
                .Cells(0, 14, .RowCount - 1, 14).StyleName = C_STYLENAME_INTEGER
                .Cells(0, 20, .RowCount - 1, 20).StyleName = C_STYLENAME_INTEGER

                ' Columns 4 and 13 hold a fixed "months later" label beside the month columns 3
                ' and 12.
                .Cells(0, 4, .RowCount - 1, 4).Text = "ヶ月後"
                .Cells(0, 13, .RowCount - 1, 13).Text = "ヶ月後"


                For I = 0 To m_kaisyuData.Count - 1
                    ' Every loaded row starts unchecked (0), meaning it is kept when saved.
                    .Cells(I, 0).Value = 0  '削除チェックセル未レ、初期値（0）をセット

                    '限度額は編集不可
                    If m_kaisyuData(I).MAX_KIN = C_KAISYUKIN_MAX Then
                        ' The row whose upper amount equals C_KAISYUKIN_MAX is the top bracket, so
                        ' its delete checkbox is locked and that line cannot be removed.
                        .Cells(I, 0).Locked = True
                    End If

                    ' Column 1 holds MIN_KIN and column 2 holds MAX_KIN; columns 3 and 5 hold the
                    ' first month and day, and columns 12 and 14 hold the second month and day.
                    .Cells(I, 1).Value = m_kaisyuData(I).MIN_KIN
                    .Cells(I, 2).Value = m_kaisyuData(I).MAX_KIN
                    .Cells(I, 3).Value = m_kaisyuData(I).KAISYU_MON_1
                    .Cells(I, 5).Value = m_kaisyuData(I).KAISYU_DAY_1
                    ' Each flag is stored twice: its numeric value in one column (6, 8, 15) and
                    ' its display name from GetValListNm in the next column (7, 9, 16). The save
                    ' reads only the numeric columns.
                    .Cells(I, 6).Text = CInt(m_kaisyuData(I).KAISYU_SYU_FL_1)
                    .Cells(I, 7).Text = MstDef.GetValListNm(MDL_M23_Main.m_listKaisyuSyuFl, m_kaisyuData(I).KAISYU_SYU_FL_1)
                    .Cells(I, 8).Text = CInt(m_kaisyuData(I).HAIBUN_HOU_FL)
                    .Cells(I, 9).Text = MstDef.GetValListNm(MDL_M23_Main.m_listHaibunHouFl, m_kaisyuData(I).HAIBUN_HOU_FL)
                    .Cells(I, 10).Value = m_kaisyuData(I).KIJUN_KIN
                    .Cells(I, 11).Value = m_kaisyuData(I).HAIBUN_RITU
                    .Cells(I, 12).Value = m_kaisyuData(I).KAISYU_MON_2
                    .Cells(I, 14).Value = m_kaisyuData(I).KAISYU_DAY_2
                    .Cells(I, 15).Text = CInt(m_kaisyuData(I).KAISYU_SYU_FL_2)
                    .Cells(I, 16).Text = MstDef.GetValListNm(MDL_M23_Main.m_listKaisyuSyuFl, m_kaisyuData(I).KAISYU_SYU_FL_2)
                    ' Columns 17 to 20 carry TRK_YMD, MNT_YMD, INPMAN and CNTER; KousinKaisyu
                    ' reads back only column 20 of these.
                    .Cells(I, 17).Text = m_kaisyuData(I).TRK_YMD
                    .Cells(I, 18).Text = m_kaisyuData(I).MNT_YMD
                    .Cells(I, 19).Text = m_kaisyuData(I).INPMAN
                    .Cells(I, 20).Value = m_kaisyuData(I).CNTER

                    ' SetSpdCellLock runs after the row's values are in place; a negative result
                    ' stops loading partway, and the mode does not change.
                    rtn = SetSpdCellLock(I, strErrMsg)
                    If rtn < 0 Then
                        Exit Sub
                    End If
                Next I

                '空白行追加
                If SpdAddRow(False) < 0 Then
                    ' The trailing blank row is where new lines are entered; the loops in
                    ' FncErrCheck and KousinKaisyu end at RowCount - 2, so this row is never
                    ' validated or saved.
                    Exit Sub
                End If

            End With

            ' The grid is first scrolled so that cell (0,3) is near the view, then the active cell
            ' moves to the upper-limit column 2 aligned bottom-right, and the editor opens there.
            spdMaster.ActiveSheet.SetActiveCell(0, 3)
            spdMaster.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)

            spdMaster.ActiveSheet.SetActiveCell(0, 2)
            spdMaster.ShowActiveCell(VerticalPosition.Bottom, HorizontalPosition.Right)

            Call ShowEditor(0, 2)

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            Call SubChangeMode(MyMode.Edit)

            Exit Sub

        Catch ex As Exception
            With New StackTrace().GetFrame(0)
                strErrMsg = ex.Message & vbNewLine & vbNewLine & .GetMethod.ReflectedType.ToString & vbNewLine & .GetMethod.Name
            End With
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            ' The progress display is closed on every exit path, including the early exits after a
            ' failed load.
            Ani_ProgressRev1.EndDsp()
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "回収・支払方法登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '**********************************************************************
    '処理名：削除処理実行
    '
    '
    '関数名：SubF9Syori
    '
    '
    '処理概要：
    '引数　：なし
    '戻値　：なし
    '**********************************************************************
    Protected Overrides Sub SubF9Syori()

        Dim strErrMsg As String = ""
        Dim pi_kaisyuCd As String

        Try

            'コントロールデータ取得
            With spdItiran.ActiveSheet

                ' The code of the list's active row identifies all of its lines; the delete
                ' removes the code as a whole, not single lines.
                pi_kaisyuCd = .Cells(.ActiveRowIndex, 0).Text

                ' Button2 (No) is the default, so pressing Enter does not delete; answering No
                ' returns focus to the list and changes nothing.
                If MessageBox.Show("コード:" & pi_kaisyuCd & vbNewLine & _
                                   "「" & .Cells(.ActiveRowIndex, 1).Text & "」" & vbNewLine & vbNewLine & _
                                   "を削除してもよろしいですか？" & vbNewLine & vbNewLine & _
                                   "コード:" & pi_kaisyuCd & "の回収方法を全行削除します。", _
                                   "回収・支払方法登録", _
                                   MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then

                    Me.ActiveControl = spdItiran '一覧にフォーカス

                    Exit Sub

                End If

                Me.Enabled = False
                Me.Cursor = Cursors.WaitCursor

                ' The operation log entry is written before the delete is attempted, so it appears
                ' even when the delete fails.
                FK01_WriteOpeLog("削除", "回収方法コード: " & pi_kaisyuCd & ", 回収方法名: " & .Cells(.ActiveRowIndex, 1).Text)

                ' Here FncDelete receives True, whereas KaisyuWriteList passes False while it
                ' holds its own open transaction; a negative result exits, and Finally shows the
                ' message.
                If MDL_M23_Main.m_clsKaisyu.FncDelete(pi_kaisyuCd, True, strErrMsg) < 0 Then
                    Exit Sub
                End If

            End With

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            ' The list is reloaded so that the deleted code disappears from it.
            Call FncShowItiran()

        Catch ex As Exception
            With New StackTrace().GetFrame(0)
                strErrMsg = ex.Message & vbNewLine & vbNewLine & .GetMethod.ReflectedType.ToString & vbNewLine & .GetMethod.Name
            End With
        Finally
            ' While bgWorkerHyoji is busy, the form stays disabled and the progress display stays
            ' up; they are restored here only when the worker is idle.
            If Not bgWorkerHyoji.IsBusy Then
                Me.Enabled = True
                Me.Cursor = Cursors.Default
                Ani_ProgressRev1.EndDsp()
            End If
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "回収・支払方法登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Exports the data collected in m_List to an Excel file the user chooses, after checking that
    ''' the template exists and remembering the chosen path in the INI file.
    ''' </summary>
    Protected Overrides Sub SubF10Syori()

        Dim strErrMsg As String = ""
        Dim cntL As Integer
        Dim filNm As String
        Dim dirNm As String
        Dim dlgSave As SaveFileDialog
        Dim iniVal As String

        Try

            '指定のテンプレートファイルが存在するかチェック。存在しない場合はエラーとする
            If Com05_CheckFileExist(gstrXlsDirNm & C_LST_FMT_FILENM, False) <> 0 Then
                ' A nonzero result from Com05_CheckFileExist means the template is missing; the
                ' export stops, and the message shows the full expected path.
                strErrMsg = "テンプレートファイルがありません" & vbNewLine & _
                            "(" & gstrXlsDirNm & "\FkHb_ListFmtMst.xlsm)"
                Exit Sub
            End If

            dlgSave = New SaveFileDialog
            ' Suggested file name; the extension comes from the selected filter.
            dlgSave.FileName = "回収・支払方法"

            '設定データ取得　-------------------------------------------

            'アイテムセット
            Call CreateKoumokuList(m_List)

            ' Logged before the dialog, so cancelling the dialog still leaves a log entry.
            FK01_WriteOpeLog("エクセル", "回収・支払方法")

            'ファイル名設定
            iniVal = ""
            ' The start folder comes from key XlsPath in the section named after this form. If the
            ' read fails, the value is empty, or splitting the path returns a negative value, the
            ' temporary folder gstrMyTmpDirNm is used instead; for a stored "folder\name.xlsx"
            ' only "folder" is used.
            dirNm = ""
            filNm = ""
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "XlsPath", iniVal) = 0 And iniVal <> "" Then
                If Com05_PathSeparate(iniVal, dirNm, filNm) < 0 Then
                    dirNm = gstrMyTmpDirNm
                End If
            Else
                dirNm = gstrMyTmpDirNm
            End If

            '初期フォルダ
            dlgSave.InitialDirectory = dirNm

            'フィルタ
            dlgSave.Filter = "エクセルファイル(*.xlsx)|*.xlsx|すべてのファイル(*.*)|*.*"

            'フィルタのインデックス
            dlgSave.FilterIndex = 1

            ' Filter index 1 selects the first pair, the .xlsx filter.
            dlgSave.Title = "保存先のファイルを指定してください"

            'ダイアログ表示
            If dlgSave.ShowDialog() <> Windows.Forms.DialogResult.OK Then
                'キャンセルの場合は終了
                Exit Sub
            End If

            '保存先ファイル名をINIファイルへ記録
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "XlsPath", dlgSave.FileName)

            '既存ファイルがあれば削除実行
            Try
                ' File.Delete does not raise an error when the file is absent, so only a real
                ' failure, such as a locked file, aborts the export.
                System.IO.File.Delete(dlgSave.FileName)
            Catch ex As Exception
                strErrMsg = "既存ファイルの削除に失敗しました" & _
                            vbNewLine & ex.Message
                Exit Sub
            End Try

            ' m_List, filled by CreateKoumokuList above, is written into the chosen file; any
            ' error text from MakeExcel_Direct lands in strErrMsg and is shown in Finally.
            cntL = MakeExcel_Direct(m_List, dlgSave.FileName, strErrMsg)

        Catch ex As Exception
            With New StackTrace().GetFrame(0)
                strErrMsg = ex.Message & vbNewLine & vbNewLine & .GetMethod.ReflectedType.ToString & vbNewLine & .GetMethod.Name
            End With
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "回収・支払方法登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Overridden with an empty body, so F11 does nothing on this form.
    ''' </summary>
    Protected Overrides Sub SubF11Syori()

    End Sub

#End Region

#End Region

    '**********************************************************************
    '処理名：エラーチェック（入力チェック）処理
    '
    '
    '関数名：FncErrCheck
    '
    '
    '処理概要：
    '引数　：なし
    '戻値　：Integer
    '   　　　-255 = エラー
    '   　　　0    = 正常
    '**********************************************************************
    Private Function FncErrCheck() As Integer

        Dim strErrMsg As String = ""
        Dim chkRtn As Integer
        Dim cntLp As Integer
        Dim row As Integer = -1
        Dim col As Integer = -1
        ' Receives the lookup result of the duplicate check; only the return code is used.
        Dim selKaisyu As CLS_M23_Kaisyu.gtypKaisyu = Nothing
        Dim rtn As Integer = -255

        'ルール　①前回の区分+１が今回の下限額となる　②最上段の場合前回の区分は不要
        Dim iLineCnt As Integer = 0
        ' iLineCnt counts kept rows seen so far, and iLastLineNo is the index of the previous kept
        ' row whose upper limit seeds the next lower bound.
        Dim iLastLineNo As Integer = 0

        Try

            ' Header checks come first; each moves focus to the empty box and leaves row/col at
            ' -1, so Finally shows only the message and rtn stays -255.
            If Trim(txtCd.Text) = "" Then

                strErrMsg = "回収方法コードを入力して下さい。"

                Me.ActiveControl = txtCd

                Exit Try

            End If

            If Trim(txtNm.Text) = "" Then

                strErrMsg = "回収方法名を入力して下さい。"

                Me.ActiveControl = txtNm

                Exit Try

            End If

            ' The duplicate check runs only when adding. A negative result is a lookup failure, 0
            ' means the code already exists, and any other result lets the check pass.
            If m_mode = MyMode.Add Then

                '------------------------------------------------------------------
                'コード重複チェック
                '------------------------------------------------------------------
                chkRtn = MDL_M23_Main.m_clsKaisyu.GetOneKaisyu(txtCd.Text, 0, selKaisyu, strErrMsg)


                If chkRtn < 0 Then
                    Exit Try
                End If

                '新規モードの時はキーはエラー
                If chkRtn = 0 Then
                    strErrMsg = "指定されたｺｰﾄﾞは既に登録されています。" & vbNewLine & _
                                "同じｺｰﾄﾞで登録する事は出来ません。"
                    Me.ActiveControl = txtCd

                    Exit Try

                End If
            End If

            '--------------------------------------------------------------
            'スプレッドの空白チェック
            '--------------------------------------------------------------

            With spdMaster.ActiveSheet

                ' The loop stops before the trailing blank row, but each row is compared with the
                ' physically next row in column 2, whether or not that row is checked for
                ' deletion.
                For cntLp = 0 To .RowCount - 2

                    '削除されたデータは無視
                    If CBool(.Cells(cntLp, 0).Value) <> True Then

                        ' 金額
                        If CDec(.Cells(cntLp, 2).Value) = CDec(.Cells(cntLp + 1, 2).Value) Then
                            strErrMsg = "同じ上限額は１行しか設定できません"
                            row = cntLp
                            col = 2
                            Exit Try
                        End If

                        '月種別チェック
                        If CInt(.Cells(cntLp, 3).Value) = 0 And _
                           CInt(.Cells(cntLp, 5).Value) = 0 Then
                        Else
                            ' When either the month or the day is nonzero, the day must be in 0 to
                            ' 28 or exactly 99. For example, month 1 with day 31 is rejected, and
                            ' month 0 with day 0 skips the check.
                            If (0 <= CInt(.Cells(cntLp, 5).Value) And CInt(.Cells(cntLp, 5).Value) <= 28) = False And _
                               CInt(.Cells(cntLp, 5).Value) <> 99 Then
                                strErrMsg = "回収月が0ではない場合、回収日は1～28、99(末日)のみ指定できます"
                                row = cntLp
                                col = 5
                                Exit Try
                            End If
                        End If

                        '金額の入力チェック
                        If CInt(.Cells(cntLp, 8).Value) = 1 Then
                            'かつ金額が上限金額より小さい場合正常
                            If CDec(.Cells(cntLp, 10).Value) = 0 Then
                                ' For allocation method 1 the base amount must be nonzero and
                                ' below the upper limit: with an upper limit of 100000, a base of
                                ' 100000 is rejected and 99999 passes.
                                strErrMsg = "基準額を指定してください"
                                row = cntLp
                                col = 10
                                Exit Try
                            End If
                            '金額の入力チェック
                            If CDec(.Cells(cntLp, 10).Value) >= CDec(.Cells(cntLp, 2).Value) Then
                                strErrMsg = "基準額は上限額より低い金額を指定してください"
                                row = cntLp
                                col = 10
                                Exit Try
                            End If

                        End If

                        '率の入力チェック
                        If CInt(.Cells(cntLp, 8).Value) = 2 And CDec(.Cells(cntLp, 11).Value) = 0 Then
                            ' Allocation method 2 requires a nonzero rate in column 11.
                            strErrMsg = "配分率を指定してください"
                            row = cntLp
                            col = 11
                            Exit Try
                        End If

                        '月種別チェック
                        If CInt(.Cells(cntLp, 12).Value) = 0 And _
                           CInt(.Cells(cntLp, 14).Value) = 0 Then
                        Else
                            ' Same day rule as above, applied to the second month and day in
                            ' columns 12 and 14.
                            If (0 <= CInt(.Cells(cntLp, 14).Value) And CInt(.Cells(cntLp, 14).Value) <= 28) = False And _
                               CInt(.Cells(cntLp, 14).Value) <> 99 Then
                                strErrMsg = "回収月が0ではない場合、回収日は1～28、99(末日)のみ指定できます"
                                row = cntLp
                                col = 14
                                Exit Try
                            End If
                        End If


                        '回収方法１と２で同じ月・予定日・種別は登録不可
                        If CInt(.Cells(cntLp, 3).Value) = CInt(.Cells(cntLp, 12).Value) And _
                           CInt(.Cells(cntLp, 5).Value) = CInt(.Cells(cntLp, 14).Value) And _
                           CInt(.Cells(cntLp, 6).Value) = CInt(.Cells(cntLp, 15).Value) Then
                            ' The row is rejected only when month, day and type all match between
                            ' the two methods; for example, month 1, day 10 and the same type in
                            ' both.
                            strErrMsg = "回収方法１と２で同じ 回収月・回収予定日・種別 は指定できません"
                            row = cntLp
                            col = 12
                            Exit Try
                        End If


                        '--------------------------------------------------------------
                        'ラインナンバース
                        '--------------------------------------------------------------
                        If iLineCnt = 0 Then

                            ' Lower bounds are recalculated, not typed in. The first kept row gets
                            ' -C_KAISYUKIN_MAX, and each later kept row gets the previous kept
                            ' row's upper limit plus 1; upper limits 10000 and 50000 give 10001 as
                            ' the second row's lower bound. Deleted rows are skipped, so the
                            ' bounds close over them.
                            .Cells(cntLp, 1).Value = -C_KAISYUKIN_MAX

                        Else
                            .Cells(cntLp, 1).Value = CDec(.Cells(iLastLineNo, 2).Value) + 1
                        End If

                        ' Updated only for kept rows, so a deleted row never seeds the next lower
                        ' bound.
                        iLastLineNo = cntLp

                        iLineCnt += 1
                    End If

                Next
            End With
            ' Success is set only after every row has passed; any Exit Try leaves -255.
            rtn = 0
        Catch ex As Exception

            With New StackTrace().GetFrame(0)
                strErrMsg = ex.Message & vbNewLine & vbNewLine & .GetMethod.ReflectedType.ToString & vbNewLine & .GetMethod.Name
            End With

        Finally

            ' For a grid error the form is re-enabled, focus moves to the grid and the faulty
            ' cell's editor opens before the message; the message is then cleared so the second
            ' check below does not show it again.
            If row <> -1 And col <> -1 Then

                Me.Enabled = True

                Me.ActiveControl = spdMaster

                Call ShowEditor(row, col)

                If strErrMsg <> "" Then

                    Call MessageBox.Show(strErrMsg, "回収・支払方法登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    strErrMsg = ""       'エラーメッセージ表示クリア

                End If
            End If

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "回収・支払方法登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        Return rtn

    End Function

    '**********************************************************************
    '処理名：ＤＢ登録処理
    '
    '
    '関数名：KousinKaisyu
    '
    '
    '処理概要：
    '引数　：なし
    '戻値　：Integer
    '   　　　-255 = エラー
    '   　　　0    = 正常
    '**********************************************************************
    Private Function KousinKaisyu() As Integer

        Dim strErrMsg As String = ""
        Dim kaisyuList As New List(Of CLS_M23_Kaisyu.gtypKaisyu)
        Dim wRec As CLS_M23_Kaisyu.gtypKaisyu = Nothing
        Dim LineCnt As Integer = 0
        Dim MAXCNTER As Integer = 0
        Dim rtn As Integer = -255

        Try

            LineCnt = 0
            'ユニークキーが多いので一旦CollectionMethodRecord配列に格納する
            With spdMaster.ActiveSheet

                ' First pass: the highest CNTER among all rows except the trailing one, deleted
                ' rows included; every saved record receives this same value.
                For I As Integer = 0 To .RowCount - 2
                    If MAXCNTER < CInt(.Cells(I, 20).Value) Then
                        MAXCNTER = CInt(.Cells(I, 20).Value)
                    End If
                Next

                For i As Integer = 0 To .RowCount - 2
                    '削除されたデータは無視
                    If CBool(.Cells(i, 0).Value) <> True Then

                        ' The reused record is reset for each kept row before its fields are
                        ' filled.
                        wRec.Initialize()
                        'カウンタ+1
                        LineCnt += 1

                        wRec.KAISYU_CD = txtCd.Text
                        wRec.KAISYU_NM = txtNm.Text.Trim()
                        wRec.LINE_NO = LineCnt
                        ' MIN_KIN is read from column 1, which FncErrCheck fills with the computed
                        ' lower bounds.
                        wRec.MIN_KIN = CDec(.Cells(i, 1).Value)
                        wRec.MAX_KIN = CDec(.Cells(i, 2).Value)
                        wRec.KAISYU_MON_1 = CInt(.Cells(i, 3).Value)
                        wRec.KAISYU_DAY_1 = CInt(.Cells(i, 5).Value)
                        wRec.KAISYU_SYU_FL_1 = CInt(.Cells(i, 6).Value)
                        wRec.HAIBUN_HOU_FL = CInt(.Cells(i, 8).Value)
                        wRec.HAIBUN_RITU = CInt(.Cells(i, 11).Value)
                        wRec.KIJUN_KIN = CDec(.Cells(i, 10).Value)
                        wRec.KAISYU_MON_2 = CInt(.Cells(i, 12).Value)
                        wRec.KAISYU_DAY_2 = CInt(.Cells(i, 14).Value)
                        wRec.KAISYU_SYU_FL_2 = CInt(.Cells(i, 15).Value)
                        wRec.KAISYU_SYU_FL_2 = CInt(.Cells(i, 15).Value)

                        wRec.INPMAN = gstrInpMan
                        wRec.CNTER = MAXCNTER

                        ' Every record gets the same KousinSiji from the current mode, which
                        ' matters because KaisyuWriteList decides the write type from the first
                        ' record alone.
                        If m_mode = MyMode.Add Then
                            wRec.KousinSiji = MstDef.defKousin.Add
                        ElseIf m_mode = MyMode.Edit Then
                            wRec.KousinSiji = MstDef.defKousin.Upd
                        End If

                        kaisyuList.Add(wRec)

                    End If

                Next

            End With

            ' A failure returns from here with rtn -255; the message set by KaisyuWriteList is
            ' shown in Finally.
            If KaisyuWriteList(kaisyuList, strErrMsg) < 0 Then
                Exit Try
            End If

            rtn = 0

        Catch ex As Exception

            With New StackTrace().GetFrame(0)
                strErrMsg = ex.Message & vbNewLine & vbNewLine & .GetMethod.ReflectedType.ToString & vbNewLine & .GetMethod.Name
            End With

        Finally

            If strErrMsg <> "" Then

                MessageBox.Show(strErrMsg, "回収・支払方法登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If

        End Try

        Return rtn


    End Function

    '**********************************************************************
    '処理名：DB登録処理
    '
    '
    '関数名：KaisyuWriteList
    '
    '
    '処理概要：
    '引数　：[I/ ]PI_WriteData As List(Of CollectionMethodRecord) = データ
    '引数　：[I/O]PO_ErrMsg As String = ""
    '戻値　：Integer
    '       -255:エラー
    '       0 :正常
    '**********************************************************************
    Private Function KaisyuWriteList(ByRef PI_WriteData As List(Of CLS_M23_Kaisyu.gtypKaisyu), _
                                     ByRef PO_ErrMsg As String) As Integer

        Dim cntLp As Integer
        Dim isBeginTranFlg As Boolean
        Dim callRtn As Integer
        Dim mode As MstDef.defKousin
        Dim wRec As CLS_M23_Kaisyu.gtypKaisyu = Nothing
        Dim rtn As Integer = -255

        Try
            ' Nothing or an empty list counts as success, and no transaction is opened.
            PO_ErrMsg = ""
            If PI_WriteData Is Nothing Then
                rtn = 0
                Exit Try
            End If

            If PI_WriteData.Count = 0 Then
                rtn = 0

                Exit Try

            Else
                'テーブル更新をトランザクション内で実現するため
                'トランザクション開始 
                If MDL_M23_Main.m_clsKaisyu.m_Com01.BeginTrans() <> 0 Then
                    ' A nonzero result from BeginTrans aborts before any write, and the rollback
                    ' flag stays False.
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If

                ' The flag records that a transaction is open, so Finally can roll back on any
                ' later failure or exception.
                isBeginTranFlg = True

            End If


            ' The write type of the first record decides the branch for the whole list.
            mode = PI_WriteData(0).KousinSiji

            Select Case mode
                Case MstDef.defKousin.Add

                    ' In add mode each record is inserted and logged one at a time; the first
                    ' nonzero result leaves the loop, and everything inserted so far is rolled
                    ' back in Finally.
                    For cntLp = 0 To PI_WriteData.Count - 1
                        wRec = PI_WriteData(cntLp)

                        FK01_WriteOpeLog("追加", "回収方法コード: " & PI_WriteData(cntLp).KAISYU_CD & ", 回収方法名: " & PI_WriteData(cntLp).KAISYU_NM)
                        callRtn = MDL_M23_Main.m_clsKaisyu.FncInsert(wRec, False, PO_ErrMsg)
                        If callRtn <> 0 Then
                            Exit Try
                        End If
                    Next

                Case MstDef.defKousin.Upd
                    ' In update mode the whole list goes to FncUpdate in one call; cntLp is still
                    ' 0 here, so the log names the first record.
                    FK01_WriteOpeLog("更新", "回収方法コード: " & PI_WriteData(cntLp).KAISYU_CD & ", 回収方法名: " & PI_WriteData(cntLp).KAISYU_NM)
                    callRtn = MDL_M23_Main.m_clsKaisyu.FncUpdate(PI_WriteData, False, PO_ErrMsg)
                    If callRtn <> 0 Then
                        Exit Try
                    End If

                Case MstDef.defKousin.Del
                    FK01_WriteOpeLog("削除", "回収方法コード: " & PI_WriteData(cntLp).KAISYU_CD & ", 回収方法名: " & PI_WriteData(cntLp).KAISYU_NM)
                    ' In delete mode the code of the first record is removed with a single
                    ' FncDelete call.
                    callRtn = MDL_M23_Main.m_clsKaisyu.FncDelete(PI_WriteData(cntLp).KAISYU_CD, False, PO_ErrMsg)
                    If callRtn <> 0 Then
                        Exit Try
                    End If

            End Select


            'コミット
            MDL_M23_Main.m_clsKaisyu.m_Com01.Commit()
            ' Clearing the flag after the commit keeps Finally from rolling back a finished
            ' transaction.
            isBeginTranFlg = False

            rtn = 0

        Catch ex As Exception
            With New StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & .GetMethod.ReflectedType.ToString & vbNewLine & .GetMethod.Name
            End With

        Finally

            ' Rolls back when the result is not success and a transaction is still open, covering
            ' both a nonzero write result and an exception.
            If rtn <> 0 And isBeginTranFlg = True Then
                MDL_M23_Main.m_clsKaisyu.m_Com01.RollBack()
                isBeginTranFlg = False
            End If

        End Try

        Return rtn

    End Function

End Class
