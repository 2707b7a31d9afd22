' Lets the user maintain named CSV output formats whose item rows are edited in a grid and stored
' as rows of C15_UNYO. Each stored row is keyed by company, a program ID chosen from m_targetData,
' the fixed value 'csv' and the format name. The list m_fmtList is kept index-aligned with the
' cboFormat entries, and each format's itemList is kept row-aligned with the grid, so every add,
' delete and move is applied to both. SetFormat_fromGamen validates the grid into a csvFormat,
' Update_C15_UNYO replaces one format's stored rows in a transaction, and Read_C15_UNYO reads all
' formats or checks one name. The functions report failure through a nonzero return and a message
' instead of throwing, and the click handlers show that message in a box.
Partial Public Class CsvExportForm
    Inherits System.Windows.Forms.Form

    '------------------------------------------------------------------------------
    ' メンバー定数宣言
    '------------------------------------------------------------------------------

    '------------------------------------------------------------------------------
    ' 選択中の出力形式を削除する
    '------------------------------------------------------------------------------
    Private Sub btnHozonDelete_Click(sender As Object, e As EventArgs) Handles btnHozonDelete.Click
        ' An empty message at the end means success or a cancelled confirmation; any text is shown
        ' by the Finally block.
        Dim strErrMsg As String = ""

        Try
            If MessageBox.Show("選択中の出力形式を削除してもよろしいですか", "納品書",
                               MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
                Exit Try
            End If

            ' The form is locked and the wait cursor shown during the database work; the Finally
            ' block restores both even when the delete fails.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' DBから既存設定を削除
            Dim fmt As New csvFormat
            fmt.Initialize()
            ' Only the name is filled in, because with the delete flag set Update_C15_UNYO uses
            ' just formatNm to remove every stored row of that format and inserts nothing.
            fmt.formatNm = cboFormat.SelectedItem.Text

            ' On failure the memory list and combo entry are left untouched, so the screen still
            ' matches the database; the callee has already set the message.
            If Update_C15_UNYO(fmt, True, strErrMsg) < 0 Then
                Exit Try
            End If

            ' メモリから既存設定を削除
            m_fmtList.RemoveAt(cboFormat.SelectedIndex)

            ' The m_fmtList entry was removed first, while SelectedIndex still pointed at the
            ' deleted format; removing the combo item with the same index keeps m_fmtList and
            ' cboFormat aligned.
            cboFormat.Items.RemoveAt(cboFormat.SelectedIndex)

        Catch ex As Exception
            ' Frame 0 is the method that caught the exception, so the message names that class and
            ' method after the exception text.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name

        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "納品書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '------------------------------------------------------------------------------
    ' 画面データから指定された形式（未登録）をオブジェクトにセット
    '  PI_formatNm : 形式名
    '  PO_fmt      : 該当する供給先の新しい出力形式情報クラス
    '  PO_ErrMsg   : エラーメッセージ
    '  戻り値      : =0 OK ; <>0 NG
    '------------------------------------------------------------------------------
    Private Function SetFormat_fromGamen(ByVal PI_formatNm As String, ByRef PO_fmt As csvFormat, ByRef PO_ErrMsg As String) As Integer
        ' Stays -255 unless every row passes, so any early Exit Try returns failure.
        Dim RtnSts As Integer = -255

        Try
            PO_ErrMsg = ""
            ' Rows are appended to PO_fmt.itemList, so the caller should pass a format with an
            ' empty list; on failure the list may already hold the rows before the bad one.
            PO_fmt.formatNm = PI_formatNm
            PO_fmt.outKoumokuTitle = chkOutKoumokuTitle.Checked

            ' Grid columns: 0 is the CSV header name, 1 the output content picked from the
            ' options, 2 optional fixed text. Rows are checked in order, and the first bad row
            ' stops the loop with its offending cell made active.
            For i As Integer = 0 To spd1_Sheet1.RowCount - 1
                Dim itemNm As String = spd1_Sheet1.Cells(i, 0).Text
                Dim koutei As String = spd1_Sheet1.Cells(i, 2).Text
                Dim outNaiyou_Jpn As String = spd1_Sheet1.Cells(i, 1).Text

                If itemNm = "" Then
                    PO_ErrMsg = "項目名を入力してください"
                    spd1_Sheet1.SetActiveCell(i, 0)
                    Exit Try
                End If
                If outNaiyou_Jpn = "" Then
                    PO_ErrMsg = "出力内容を指定してください"
                    spd1_Sheet1.SetActiveCell(i, 1)
                    Exit Try
                End If
                ' The fixed text is measured in bytes through Com06.GetByteLength, not characters,
                ' so multi-byte text reaches KOTEI_MOJI_LEN sooner.
                If Com06.GetByteLength(koutei) > KOTEI_MOJI_LEN Then
                    PO_ErrMsg = "指定可能な固定文字は " & KOTEI_MOJI_LEN & " バイトまでです"
                    spd1_Sheet1.SetActiveCell(i, 2)
                    Exit Try
                End If

                Dim fmtItem As New csvItem
                fmtItem.Initialize()

                ' Finds the option whose display text equals column 1; that option supplies
                ' fldEnmNm, which Update_C15_UNYO stores as UNYO_VAL.
                Dim selAryItem = From item In m_itemOption Where item.naiyouJpn = outNaiyou_Jpn
                ' An option with an empty fldEnmNm is rejected as undefined; if no option matches
                ' at all, indexing the empty result throws and the Catch turns it into the
                ' message.
                If selAryItem(0).fldEnmNm <> "" Then    ' If PG から選択された場合 OK
                    fmtItem = selAryItem(0)
                Else
                    PO_ErrMsg = "システムエラー：項目名 [" & itemNm & "] で未定義の出力内容が指定されています"
                    Exit Try
                End If

                ' The grid values replace what came with the option, so the saved item carries the
                ' user's header name and fixed text.
                fmtItem.koumokuNm = itemNm
                fmtItem.naiyouJpn = outNaiyou_Jpn
                fmtItem.koteiMoji = koutei

                PO_fmt.itemList.Add(fmtItem)
            Next i

            RtnSts = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        End Try

        Return RtnSts
    End Function

    '------------------------------------------------------------------------------
    ' DBから設定データ取得 PI_formatNm = "" の場合：全件取得する  <> "" の場合：トップの１項目のみ取得する
    '  PI_formatNm : 読込対象の形式名（固定文字以外、キー項目の一部）
    '  PO_ds       : DataSet
    '  PO_ErrMsg   : エラーメッセージ
    '  戻り値      : =0 OK ; <>0 NG
    '------------------------------------------------------------------------------
    Private Function Read_C15_UNYO(ByVal PI_formatNm As String, ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim strSQL As New System.Text.StringBuilder
        Dim RtnSts As Integer = -255

        Try
            PO_ErrMsg = ""
            Dim pgId As String
            ' The program ID keeps invoice and delivery-slip formats apart in the same table;
            ' every target other than Seiqsyo uses the Nouhin ID.
            Select Case m_targetData
                Case genmFK31_target.Seiqsyo
                    pgId = GC_PG_ID_FK31_Seiqsyo
                Case Else
                    pgId = GC_PG_ID_FK31_Nouhin
            End Select

            ' An empty name reads every stored row for this company and program, ordered by
            ' UNYO_KEY so each format's rows come back in saved order. A non-empty name returns at
            ' most one KEY_NM, which only shows whether that format already exists.
            If PI_formatNm = "" Then
                strSQL.AppendLine("SELECT ")
                strSQL.AppendLine(" UNYO_KEY, KEY_NM, CAPTION, UNYO_VAL, BIKOU_1 ")
                strSQL.AppendLine("FROM C15_UNYO ")
                strSQL.AppendLine("WHERE")
                strSQL.AppendLine(" PG_ID = '" & pgId & "' AND ")
                strSQL.AppendLine(" TAN_CD = 'csv' AND ")
                ' Single quotes are doubled before values go into the SQL text, so a name like
                ' O'Neil is sent as O''Neil.
                strSQL.AppendLine(" KAISYA_CD ='" & Replace(gstrKaiCd, "'", "''") & "' ")
                strSQL.AppendLine("ORDER BY UNYO_KEY ")
            Else
                strSQL.AppendLine("SELECT ")
                strSQL.AppendLine(" TOP 1 KEY_NM ")
                strSQL.AppendLine("FROM C15_UNYO ")
                strSQL.AppendLine("WHERE")
                strSQL.AppendLine(" PG_ID = '" & pgId & "' AND ")
                strSQL.AppendLine(" TAN_CD = 'csv' AND ")
                strSQL.AppendLine(" KEY_NM = '" & Replace(PI_formatNm, "'", "''") & "' AND ")
                strSQL.AppendLine(" KAISYA_CD ='" & Replace(gstrKaiCd, "'", "''") & "' ")
            End If

            ' Only a negative result from ExecuteAdapter counts as failure; an empty result set is
            ' still success.
            If gcnnMain.ExecuteAdapter(strSQL.ToString, PO_ds, "") < 0 Then
                PO_ErrMsg = "設定データの取得に失敗しました"
                Exit Try
            End If

            RtnSts = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        End Try

        Return RtnSts
    End Function

    '------------------------------------------------------------------------------
    ' 引数で与えられた出力形式をDBにセーブする
    '------------------------------------------------------------------------------
    Private Function Update_C15_UNYO(ByRef PI_fmt As csvFormat, _
                                     ByRef PI_DeleteFlg As Boolean, _
                                     ByRef PO_ErrMsg As String) As Integer
        Dim strSQL As New System.Text.StringBuilder
        Dim intRowCnt As Integer
        Dim RtnSts As Integer = -255
        ' Tells the Finally block whether a transaction opened here is still pending and must be
        ' rolled back.
        Dim TranStartFlg As Boolean

        Try
            PO_ErrMsg = ""
            Dim pgId As String
            Select Case m_targetData
                Case genmFK31_target.Seiqsyo
                    pgId = GC_PG_ID_FK31_Seiqsyo
                Case Else
                    pgId = GC_PG_ID_FK31_Nouhin
            End Select


            ' The delete and all inserts share one transaction, so a failed insert rolls back the
            ' delete and the previously stored format survives.
            If gcnnMain.BeginTrans() <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            TranStartFlg = True

            ' 既存設定を削除
            strSQL.Length = 0
            ' Removes every stored row of the format first, so a save always fully replaces it
            ' instead of merging with older rows.
            strSQL.AppendLine("DELETE FROM C15_UNYO ")
            strSQL.AppendLine("WHERE")
            strSQL.AppendLine(" KEY_NM = '" & Replace(PI_fmt.formatNm, "'", "''") & "' ")
            strSQL.AppendLine(" AND PG_ID = '" & pgId & "' ")
            strSQL.AppendLine(" AND TAN_CD = 'csv' ")
            strSQL.AppendLine(" AND KAISYA_CD ='" & Replace(gstrKaiCd, "'", "''") & "' ")
            If gcnnMain.RunSql(strSQL.ToString, intRowCnt) <> 0 Then
                PO_ErrMsg = "データの保存に失敗しました。（既存データの削除）"
                Exit Try
            End If

            ' Delete mode commits right after the DELETE and skips the inserts.
            If PI_DeleteFlg = True Then
                ' 削除対象なら↑のまま保存してOK（新規追加はしない）
                gcnnMain.Commit()  ' コミット
                TranStartFlg = False
                RtnSts = 0
                Exit Try
            End If

            ' 新しい設定を登録
            For i As Integer = 0 To PI_fmt.itemList.Count - 1
                strSQL.Length = 0
                ' One row per item; UNYO_KEY is the format name plus the zero-padded index, e.g.
                ' format A with three items gives A_00, A_01, A_02, and the padding makes A_02
                ' sort before A_10 in Read_C15_UNYO. CAPTION holds the header name, UNYO_VAL the
                ' field value and BIKOU_1 the fixed text.
                strSQL.AppendLine("INSERT INTO C15_UNYO ")
                strSQL.AppendLine(" (KAISYA_CD, PG_ID, TAN_CD, UNYO_KEY, KEY_NM, CAPTION, UNYO_VAL, BIKOU_1, INPMAN) ")
                strSQL.AppendLine("VALUES (")
                strSQL.AppendLine("  '" & Replace(gstrKaiCd, "'", "''") & "', ")      ' 会社コード
                strSQL.AppendLine("  '" & pgId & "', ")         ' プログラムコード
                strSQL.AppendLine("  'csv', ")                      ' 担当者コード
                strSQL.AppendLine("  '" & Replace(PI_fmt.formatNm, "'", "''") & "_" & i.ToString("00") & "', ")           ' 運用キー
                strSQL.AppendLine("  '" & Replace(PI_fmt.formatNm, "'", "''") & "', ")          ' キー名称
                strSQL.AppendLine("  '" & Replace(PI_fmt.itemList(i).koumokuNm, "'", "''") & "', ")          ' 説明
                strSQL.AppendLine("  '" & Replace(PI_fmt.itemList(i).fldEnmNm, "'", "''") & "', ")             ' 運用値
                strSQL.AppendLine("  '" & Replace(PI_fmt.itemList(i).koteiMoji, "'", "''") & "', ")         ' 備考
                strSQL.AppendLine("  '" & Replace(gstrInpMan, "'", "''") & "' ")        ' 更新者ID
                strSQL.AppendLine(")")

                If gcnnMain.RunSql(strSQL.ToString, intRowCnt) <> 0 Then
                    PO_ErrMsg = "データの保存に失敗しました。（登録）"
                    Exit Try
                End If
            Next i

            gcnnMain.Commit()  ' コミット
            TranStartFlg = False

            RtnSts = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name

        Finally
            ' Any failure path, including an exception, rolls back a still-pending transaction;
            ' after a commit the flag is False, so nothing is undone.
            If RtnSts <> 0 And TranStartFlg = True Then
                gcnnMain.RollBack()
                TranStartFlg = False
            End If
        End Try

        Return RtnSts
    End Function

    '------------------------------------------------------------------------------
    ' 「上へ」ボタン押下
    '------------------------------------------------------------------------------
    Private Sub btnMoveUp_Click(sender As Object, e As EventArgs) Handles btnMoveUp.Click
        Dim strErrMsg As String = ""

        Try
            ' The active grid row is also the index into the selected format's itemList, since
            ' both are kept in the same order.
            Dim row As Integer = spd1_Sheet1.ActiveRowIndex
            ' The top row cannot move up.
            If row <= 0 Then
                Exit Try
            End If

            spd1_Sheet1.MoveRow(row, row - 1, True)
            spd1_Sheet1.SetActiveCell(row - 1, spd1_Sheet1.ActiveColumnIndex)


            ' m_fmtListの中も順番入れ替え
            Dim fmt As New csvFormat
            ' Mirrors the grid move in the selected format: moving row 3 up removes item 3 and
            ' reinserts it at index 2, so grid row 2 and itemList(2) again describe the same
            ' column.
            fmt = m_fmtList(cboFormat.SelectedIndex)
            Dim item As New csvItem
            item = CType(fmt.itemList(row), csvItem)
            fmt.itemList.RemoveAt(row)
            fmt.itemList.Insert(row - 1, item)
            ' Writing the format back keeps m_fmtList current whether csvFormat is a value type or
            ' a reference type.
            m_fmtList(cboFormat.SelectedIndex) = fmt

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "納品書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '------------------------------------------------------------------------------
    ' 「下へ」ボタン押下
    '------------------------------------------------------------------------------
    Private Sub btnMoveDown_Click(sender As Object, e As EventArgs) Handles btnMoveDown.Click
        Dim strErrMsg As String = ""

        Try
            Dim row As Integer = spd1_Sheet1.ActiveRowIndex
            ' The last row cannot move down.
            If row >= spd1_Sheet1.RowCount - 1 Then
                Exit Try
            End If

            spd1_Sheet1.MoveRow(row, row + 1, True)
            spd1_Sheet1.SetActiveCell(row + 1, spd1_Sheet1.ActiveColumnIndex)


            ' m_fmtListの中も順番入れ替え
            Dim fmt As New csvFormat
            ' Same mirroring as in btnMoveUp_Click, with the item shifted one index later.
            fmt = m_fmtList(cboFormat.SelectedIndex)
            Dim item As New csvItem
            item = CType(fmt.itemList(row), csvItem)
            fmt.itemList.RemoveAt(row)
            fmt.itemList.Insert(row + 1, item)
            m_fmtList(cboFormat.SelectedIndex) = fmt

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "納品書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '------------------------------------------------------------------------------
    ' 行追加
    '------------------------------------------------------------------------------
    Private Sub btnAddRow_Click(sender As Object, e As EventArgs) Handles btnAddRow.Click
        Dim strErrMsg As String = ""

        Try
            Dim row As Integer = spd1_Sheet1.ActiveRowIndex
            ' AddRows inserts a blank row at the active row's position and pushes the active row
            ' down; a blank item is inserted at the same index so grid and itemList stay aligned.
            spd1_Sheet1.AddRows(row, 1)

            Dim fmt As New csvFormat
            fmt = m_fmtList(cboFormat.SelectedIndex)

            Dim item As New csvItem
            item.Initialize()

            fmt.itemList.Insert(row, item)
            m_fmtList(cboFormat.SelectedIndex) = fmt

            ' 行数によってボタンの活性制御
            SetEnabled_AddRow()
            ' Both button states are recomputed from the new row count.
            SetEnabled_DelRow()

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "納品書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '------------------------------------------------------------------------------
    ' 行削除
    '------------------------------------------------------------------------------
    Private Sub btnDelRow_Click(sender As Object, e As EventArgs) Handles btnDelRow.Click
        Dim strErrMsg As String = ""

        Try
            If MessageBox.Show("選択中の項目を削除してもよろしいですか", "納品書",
                               MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
                Exit Try
            End If

            ' The active row is removed from the grid and from the selected format's itemList at
            ' the same index, keeping them aligned.
            Dim row As Integer = spd1_Sheet1.ActiveRowIndex
            spd1_Sheet1.RemoveRows(row, 1)
            Dim fmt As New csvFormat
            fmt = m_fmtList(cboFormat.SelectedIndex)
            fmt.itemList.RemoveAt(row)
            m_fmtList(cboFormat.SelectedIndex) = fmt

            ' 行数によってボタンの活性制御
            SetEnabled_AddRow()
            SetEnabled_DelRow()

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "納品書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '------------------------------------------------------------------------------
    ' 行追加可/不可の制御ロジック
    '------------------------------------------------------------------------------
    Private Sub SetEnabled_AddRow()
        ' Caps the grid at 99 rows: at 98 rows adding is allowed, at 99 it is not. The largest
        ' item index is then 98, which fits the two-digit UNYO_KEY suffix written by
        ' Update_C15_UNYO.
        btnAddRow.Enabled = spd1_Sheet1.Rows.Count < 99
    End Sub

    '------------------------------------------------------------------------------
    ' 行削除可/不可の制御ロジック
    '------------------------------------------------------------------------------
    Private Sub SetEnabled_DelRow()
        ' At least one row must remain, so deleting is disabled when only one row is left.
        btnDelRow.Enabled = spd1_Sheet1.Rows.Count > 1
    End Sub

    '------------------------------------------------------------------------------
    ' ＯＫボタン押下
    '------------------------------------------------------------------------------
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Dim strErrMsg As String = ""

        Try
            ' A negative status stops here; its message, if any, is shown by the Finally block.
            If OKSyori_Output(strErrMsg) < 0 Then
                Exit Try
            End If

            ' The dialog closes with OK only when no message was produced, so a non-negative
            ' status that still carries a message keeps the form open and shows it.
            If strErrMsg = "" Then
                Me.DialogResult = DialogResult.OK
                Me.Close()
            End If

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        Finally
            ' The enabled state and default cursor are restored on every path, whether output
            ' succeeded, failed or threw.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "納品書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
End Class
