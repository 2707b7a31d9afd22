Public Class ItemSettingsForm
    ''' <summary>
    ''' Column indexes of the item sheet. KoumokuNm shows the item's name and carries its ID in the
    ''' cell Tag. KeyFl is a hidden column that holds the required flag as the text "True" or
    ''' "False".
    ''' </summary>
    Private Enum enmCol
        KoumokuNm = 0
        KeyFl
        ListEnd
    End Enum

    ''' <summary>
    ''' Sets up the form and fills the sheet. Every failure is routed through strErrMsg to the
    ''' Finally block, which shows the message and sets DialogResult to Abort. Exit Sub inside the
    ''' Try still runs that Finally.
    ''' </summary>
    Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' A non-empty value here when the constructor ends means setup failed.
        Dim strErrMsg As String = ""
        Dim strBuf As String = ""
        Try
            ' An m_taisyo value of 4 or more is rejected before anything else runs. m_taisyo is
            ' later used as an index into m_SyoriNm and to choose the item list.
            If CInt(m_taisyo) >= 4 Then
                strErrMsg = "処理対象データが不正です"
                Exit Sub
            End If

            ' The saved window position is applied only when the read returns 0 and gives a
            ' non-empty string. Otherwise the designer's position stays.
            If (Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", strBuf) = 0) And (strBuf <> "") Then
                Me.Top = CInt(strBuf)
            End If
            If (Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", strBuf) = 0) And (strBuf <> "") Then
                Me.Left = CInt(strBuf)
            End If

            '起動フォーム初期設定（コントロール設定）
            CtlDef.SetShortcuts(Me, Me.GcShortcut1, Nothing, True)

            spdOutputItem.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always
            SpdComm.SetFocusIndicator(spdOutputItem)

            ' Hiding KeyFl leaves the required flag readable by the handlers but not shown to the
            ' user.
            spdOutputItem.Sheets(0).Columns(enmCol.KeyFl).Visible = False
            ' The title takes its processing name from m_SyoriNm, indexed by the same m_taisyo
            ' that was range-checked above.
            Me.Text = "伝票データインポート 項目設定 （" & SlipImportHelpers.m_SyoriNm(m_taisyo) & "）"

            '項目リスト取得
            If SetKoumokuSpd(strErrMsg) <> 0 Then Exit Sub

            ' Reaching this line means setup succeeded, so the message is cleared and the Finally
            ' block shows nothing.
            strErrMsg = ""
        Catch ex As Exception
            ' Frame 0 of a new stack trace is the method running this Catch. The message therefore
            ' names this class and method rather than the place the exception was thrown. The
            ' other handlers use the same pattern.
            Dim err As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf &
                        err.GetMethod.ReflectedType.ToString & vbCrLf &
                        err.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "伝票インポート", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.DialogResult = DialogResult.Abort
            End If
        End Try

    End Sub

    Private Sub FRM_C22_002_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) Then Exit Sub
        If Me.Enabled = False Then Exit Sub
    End Sub

    ''' <summary>
    ''' Fills the sheet with one row per item in the list chosen by m_taisyo. It returns 0 on
    ''' success and -255 if an exception occurs, with the text in PO_ErrMsg. If no case matches,
    ''' lstKm stays Nothing, so the sheet is left empty and 0 is still returned.
    ''' </summary>
    Private Function SetKoumokuSpd(ByRef PO_ErrMsg As String) As Integer
        Dim lngRtn As Integer = -255
        Dim lstKm As List(Of SlipImportHelpers.KoumokuDef) = Nothing

        Try

            With spdOutputItem.ActiveSheet

                ' Protection makes the cells read-only so items change only through the buttons.
                ' The headers and corner are unlocked, which keeps them usable.
                .Protect = True
                .RowHeader.DefaultStyle.Locked = False
                .ColumnHeader.DefaultStyle.Locked = False
                .SheetCorner.DefaultStyle.Locked = False

                ' Existing rows are cleared first, so calling this again rebuilds the sheet
                ' instead of appending to it.
                .Rows.Clear()


                Select Case m_taisyo
                    Case enmTaisyo.Order
                        lstKm = SlipImportHelpers.m_Koumoku.Koumoku_Jyu
                    Case enmTaisyo.Uri
                        lstKm = SlipImportHelpers.m_Koumoku.Koumoku_Uri
                    Case enmTaisyo.PurchaseOrder
                        lstKm = SlipImportHelpers.m_Koumoku.Koumoku_Htu
                    Case enmTaisyo.Purchase
                        lstKm = SlipImportHelpers.m_Koumoku.Koumoku_Sir
                End Select

                If lstKm IsNot Nothing Then
                    If lstKm.Count > 0 Then
                        ' All rows are added in one call before the loop, so row i lines up with
                        ' lstKm(i).
                        .Rows.Add(0, lstKm.Count)
                    End If

                    For i As Integer = 0 To lstKm.Count - 1
                        .Cells(i, enmCol.KoumokuNm).Tag = lstKm(i).ID
                        .Cells(i, enmCol.KoumokuNm).Text = lstKm(i).JpnNm
                        ' Required items get the locked background colour. The Select and Delete
                        ' handlers refuse to change these rows because of the KeyFl value written
                        ' below.
                        If lstKm(i).Key = True Then
                            .Cells(i, enmCol.KoumokuNm).BackColor = CtlDef.lockedBackColor
                        Else
                            .Cells(i, enmCol.KoumokuNm).BackColor = Color.White
                        End If
                        ' CStr of a Boolean gives "True" or "False", which CBool reads back in the
                        ' Select and Delete handlers.
                        .Cells(i, enmCol.KeyFl).Text = CStr(lstKm(i).Key)
                    Next i
                End If


            End With

            lngRtn = 0

        Catch ex As Exception
            Dim err As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                       err.GetMethod.ReflectedType.ToString & vbCrLf &
                       err.GetMethod.Name
        End Try

        Return lngRtn

    End Function
    ''' <summary>
    ''' Runs in order: validation, saving, then SlipImportHelpers.GetKoumoku. If any step fails, the
    ''' window position is not saved and the form stays open, and the Finally block shows the step's
    ''' message.
    ''' </summary>
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click

        Dim strErrMsg As String = ""
        Try

            ' ErrCheck and SetKoumokuUnyo signal failure with a negative result. GetKoumoku is
            ' treated as failed on any result other than 0.
            If ErrCheck(strErrMsg) < 0 Then Exit Sub

            If SetKoumokuUnyo(strErrMsg) < 0 Then Exit Sub

            If SlipImportHelpers.GetKoumoku(strErrMsg) <> 0 Then Exit Sub

            ' The position is written only after every step has passed, so the next constructor
            ' call restores the window where it was closed.
            Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
            Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))

            Me.DialogResult = DialogResult.OK
            Me.Close()

        Catch ex As Exception
            Dim err As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf &
                        err.GetMethod.ReflectedType.ToString & vbCrLf &
                        err.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "伝票インポート", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Cancel closes without saving the sheet, but it still records the window position, just as OK
    ''' does.
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click

        Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
        Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))

        Me.Close()

    End Sub

    ''' <summary>
    ''' Replaces the item in the active row with one chosen in FRM_C22_003. Required rows cannot be
    ''' changed, and an ID already used in any row is refused.
    ''' </summary>
    Private Sub btnSelectOutput_Click(sender As Object, e As EventArgs) Handles btnSelectOutput.Click

        With spdOutputItem.ActiveSheet

            Dim intRow As Integer = .ActiveRowIndex
            Dim strErrMsg As String = ""
            Try

                '選択した項目が必須項目の場合は変更不可
                If CBool(.Cells(intRow, enmCol.KeyFl).Text) = True Then
                    strErrMsg = "選択した項目は必須項目のため、変更できません。"
                    Exit Sub
                End If

                Using frm As New FRM_C22_003
                    If frm.ShowDialog() = DialogResult.OK Then
                        '同一項目を複数指定されていないかチェック
                        For i As Integer = 0 To .RowCount - 1
                            If .Cells(i, enmCol.KoumokuNm).Tag.ToString = frm.m_koumokuID Then
                                strErrMsg = "指定した項目はすでに選択されています。" & vbCrLf &
                                               "同一項目を複数指定できません。"
                                ' The duplicate row is selected, so the user can see where the
                                ' item is already used.
                                .ActiveRowIndex = i
                                Exit Sub
                            End If
                        Next i

                        ' The new ID goes into the active cell's Tag, which ErrCheck and
                        ' SetKoumokuUnyo read later. KeyFl is reset to "False", so a replaced row
                        ' is never treated as required.
                        .ActiveCell.Tag = frm.m_koumokuID
                        If frm.m_koumokuID <> "" Then
                            .ActiveCell.Text = frm.m_koumokuNm
                            .Cells(.ActiveRowIndex, enmCol.KeyFl).Text = "False"
                        Else
                            ' An empty ID leaves the row blank, so ErrCheck will stop OK until the
                            ' row is given an item.
                            .ActiveCell.Text = ""
                            .Cells(.ActiveRowIndex, enmCol.KeyFl).Text = "False"
                        End If


                    End If
                End Using

            Catch ex As Exception
                Dim err As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
                strErrMsg = ex.Message & vbCrLf & vbCrLf &
                           err.GetMethod.ReflectedType.ToString & vbCrLf &
                           err.GetMethod.Name
            Finally
                If strErrMsg <> "" Then
                    MessageBox.Show(strErrMsg, "伝票インポート", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End Try

        End With

    End Sub

    ''' <summary>
    ''' Swaps the active row with the one above and keeps the selection on the moved row. For
    ''' example, with row 3 active, the row moves to 2 and the active cell moves to row 2. Row 0 is
    ''' left alone.
    ''' </summary>
    Private Sub btnMoveUp_Click(sender As Object, e As EventArgs) Handles btnMoveUp.Click

        Dim strErrMsg As String = ""

        Try
            With spdOutputItem.ActiveSheet

                Dim intRow As Integer = .ActiveRowIndex
                If intRow = 0 Then Exit Sub

                .MoveRow(intRow, intRow - 1, True)
                .SetActiveCell(intRow - 1, .ActiveColumnIndex)

            End With
        Catch ex As Exception
            Dim err As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf &
                           err.GetMethod.ReflectedType.ToString & vbCrLf &
                           err.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "伝票インポート", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' The mirror of Move Up. The last row cannot move down. With row 2 of 5 active, the row moves
    ''' to 3 and the selection follows it.
    ''' </summary>
    Private Sub btnMoveDown_Click(sender As Object, e As EventArgs) Handles btnMoveDown.Click

        Dim strErrMsg As String = ""

        Try
            With spdOutputItem.ActiveSheet
                Dim intRow As Integer = .ActiveRowIndex
                If intRow = .RowCount - 1 Then Exit Sub

                .MoveRow(intRow, intRow + 1, True)
                .SetActiveCell(intRow + 1, .ActiveColumnIndex)

            End With
        Catch ex As Exception
            Dim err As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf &
                           err.GetMethod.ReflectedType.ToString & vbCrLf &
                           err.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "伝票インポート", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    Private Sub btnAddColumn_Click(sender As Object, e As EventArgs) Handles btnAddRow.Click

        Dim strErrMsg As String = ""

        Try
            With spdOutputItem.ActiveSheet

                ' The new row goes directly below the active one, or first when the sheet is
                ' empty. Its Tag is set to "" so later Tag.ToString calls work, and ErrCheck
                ' blocks OK until an item is chosen.
                Dim intRow As Integer = If(.RowCount = 0, 0, .ActiveRowIndex + 1)

                ' Rows are added only when the active index lies inside the sheet or the sheet is
                ' empty. With 5 rows and row 2 active, the new row is inserted at index 3.
                If (.ActiveRowIndex >= 0 And .ActiveRowIndex <= .RowCount - 1) Or .RowCount = 0 Then
                    .AddRows(intRow, 1)
                    .Cells(intRow, enmCol.KoumokuNm).Text = ""
                    .Cells(intRow, enmCol.KoumokuNm).Tag = ""
                    ' The new row starts as not required, so it can later be changed or deleted.
                    .Cells(intRow, enmCol.KeyFl).Text = "False"
                End If

            End With

        Catch ex As Exception
            Dim err As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf &
                           err.GetMethod.ReflectedType.ToString & vbCrLf &
                           err.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "伝票インポート", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Removes the active row after the user confirms. Rows flagged as required are refused before
    ''' the prompt appears.
    ''' </summary>
    Private Sub btnDelColumn_Click(sender As Object, e As EventArgs) Handles btnDelRow.Click

        With spdOutputItem.ActiveSheet

            Dim intRow As Integer = .ActiveRowIndex
            Dim strErrMsg As String = ""

            Try
                '選択した項目が必須項目の場合は削除不可
                If CBool(.Cells(intRow, enmCol.KeyFl).Text) = True Then
                    strErrMsg = "選択した項目は必須項目のため、削除できません。"
                    Exit Sub
                End If

                If MessageBox.Show("選択中の項目を削除してもよろしいですか", "伝票インポート", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    ' The index is checked again at removal time, so a negative index is never
                    ' passed to RemoveRows.
                    If .ActiveRowIndex >= 0 Then
                        .RemoveRows(.ActiveRowIndex, 1)
                    End If

                End If

            Catch ex As Exception
                Dim err As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
                strErrMsg = ex.Message & vbCrLf & vbCrLf &
                           err.GetMethod.ReflectedType.ToString & vbCrLf &
                           err.GetMethod.Name
            Finally
                If strErrMsg <> "" Then
                    MessageBox.Show(strErrMsg, "伝票インポート", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End Try

        End With

    End Sub

    Private Sub spdOutputItem_CellDoubleClick(sender As Object, e As FarPoint.Win.Spread.CellClickEventArgs) Handles spdOutputItem.CellDoubleClick
        ' Only clicks on data cells open the item picker. Clicks on row or column headers are
        ' ignored.
        If e.ColumnHeader = False And e.RowHeader = False Then
            btnSelectOutput_Click(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' The menu items reuse the button handlers. Those handlers ignore sender and e, so passing
    ''' Nothing is enough.
    ''' </summary>
    Private Sub menuItemChange_Click(sender As Object, e As EventArgs) Handles menuItemChange.Click
        btnSelectOutput_Click(Nothing, Nothing)
    End Sub

    Private Sub menuItemToUpt_Click(sender As Object, e As EventArgs) Handles menuItemToUp.Click
        btnMoveUp_Click(Nothing, Nothing)
    End Sub

    Private Sub menuItemToDown_Click(sender As Object, e As EventArgs) Handles menuItemToDown.Click
        btnMoveDown_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Copies the item names, in row order, to the clipboard as one line separated by tabs.
    ''' </summary>
    Private Sub menuItemCopy_Click(sender As Object, e As EventArgs) Handles menuItemCopy.Click

        Dim strErrMsg As String = ""
        Dim strValue As String = ""

        Dim strTAB As String = vbTab
        Try
            ' An empty DataObject is set first, clearing any earlier content before the new text
            ' is built.
            Clipboard.SetDataObject(New DataObject())

            '項目名をタブ区切りで連結する。
            With spdOutputItem.ActiveSheet
                For r As Integer = 0 To .RowCount - 1
                    ' A tab goes only between names, with none after the last one. For example,
                    ' names A, B and C become "A<tab>B<tab>C". An empty sheet puts an empty string
                    ' on the clipboard.
                    If r = .RowCount - 1 Then
                        strValue = strValue & .Cells(r, enmCol.KoumokuNm).Text.ToString
                    Else
                        strValue = strValue & .Cells(r, enmCol.KoumokuNm).Text.ToString & strTAB
                    End If
                Next
            End With

            Clipboard.SetDataObject(strValue)



        Catch ex As Exception
            Dim err As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf &
                        err.GetMethod.ReflectedType.ToString & vbCrLf &
                        err.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "伝票インポート", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Returns 0 when every row has an item ID in its Tag. Otherwise it returns -255 with a
    ''' message, and the first empty row is selected.
    ''' </summary>
    Private Function ErrCheck(ByRef PO_ErrMsg As String) As Integer

        Dim lngRtn As Integer = -255

        Try
            PO_ErrMsg = ""

            With spdOutputItem.ActiveSheet

                For r As Integer = 0 To .RowCount - 1
                    If .Cells(r, enmCol.KoumokuNm).Tag.ToString = "" Then
                        PO_ErrMsg = "項目が指定されていません"
                        .ActiveRowIndex = r
                        ' Exit Try skips the success assignment below, so the function returns
                        ' -255 and btnOk_Click stops.
                        Exit Try
                    End If
                Next r

            End With

            lngRtn = 0

        Catch ex As Exception
            Dim err As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                err.GetMethod.ReflectedType.ToString & vbCrLf &
                err.GetMethod.Name
        End Try

        Return lngRtn

    End Function

    ''' <summary>
    ''' Saves the current item order as a user condition inside a database transaction. It returns 0
    ''' only after the commit succeeds.
    ''' </summary>
    Private Function SetKoumokuUnyo(ByRef PO_ErrMsg As String) As Integer

        Dim fgTrans As Boolean = False
        Dim lngRtn As Integer = -255

        Dim strConf As String = ""
        Dim strTool As String = ""
        Dim strUserJoken As String = ""

        Dim shSpd As FarPoint.Win.Spread.SheetView = spdOutputItem.ActiveSheet

        Try

            '項目設定を保存
            strConf = "Koumoku_" & m_taisyo.ToString
            strTool = SlipImportHelpers.m_SyoriNm(m_taisyo) & "データ項目設定"

            ' The IDs are joined in row order, each followed by a comma. For example, IDs 10 and
            ' 20 produce "10,20,".
            For i As Integer = 0 To shSpd.RowCount - 1

                strUserJoken = strUserJoken & shSpd.Cells(i, enmCol.KoumokuNm).Tag.ToString & ","

            Next

            ' A non-zero result from BeginTrans means no transaction was started. fgTrans stays
            ' False, so the Finally block does not try to roll back.
            If gcnnMain.BeginTrans <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            ' From this point until the commit, any exit, whether a save failure or an exception,
            ' leaves fgTrans True, and the Finally block rolls the transaction back.
            fgTrans = True

            If SlipImportHelpers.SaveUserJoken(strConf, strTool, strUserJoken, PO_ErrMsg) < 0 Then
                Exit Try
            End If

            gcnnMain.Commit()
            ' Clearing the flag after the commit stops the Finally block from rolling back work
            ' that has already been committed.
            fgTrans = False


            lngRtn = 0

        Catch ex As Exception
            Dim err As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                err.GetMethod.ReflectedType.ToString & vbCrLf &
                err.GetMethod.Name
        Finally

            If fgTrans = True Then
                gcnnMain.RollBack()
                fgTrans = False
            End If
        End Try

        Return lngRtn

    End Function

End Class
