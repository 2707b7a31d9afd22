' Saves edits from a spreadsheet grid of master records, moves the grid cursor, runs the save on a
' background worker and exports the current master table to an Excel file. A save starts in
' bgWorkerKousin_DoWork, which picks the routine for the sheet in m_curSht. KousinTanto turns grid
' rows into records and hands them to TantoWriteList, which applies them inside one database
' transaction; BukaWriteList does the same for its records through m_clsBk. When the worker ends,
' the completion handler reads m_curSht again and either switches to an error mode or reloads that
' sheet's list, and it always re-enables the form. For export, CreateKoumokuList builds the
' ordered column list that MakeExcel_Direct writes as header and data columns.
Partial Public Class StaffMasterForm
    Inherits FRM_COM01_001

    '対象のシート
    '更新日時のcol
    '削除のcol
    '登録時間のcol

    'Windows フォーム デザイナーで必要です。

    Private Function BukaWriteList(ByRef PI_WriteData As List(Of CLS_M28_Buka.gtypBuka), ByRef PO_ErrMsg As String) As Integer
        ' Applies a list of Buka records to the database in one transaction. It returns 0 on
        ' success, and also for a null or empty list, and -255 otherwise, with the reason left in
        ' PO_ErrMsg. Each record is dispatched on KousinSiji to a delete by code, an insert or an
        ' update; a record with any other instruction is passed over.
        Dim intIdx As Integer
        Dim rec As CLS_M28_Buka.gtypBuka
        Dim intSqlRtn As Integer
        Dim boolTrans As Boolean

        ' -255 stays the result unless the success assignment is reached, and Finally relies on
        ' that to decide whether to roll back.
        Dim intFncRtn As Integer = -255
        Try
            PO_ErrMsg = ""

            ' A null or empty list counts as success and never opens a transaction.
            If PI_WriteData Is Nothing Then
                intFncRtn = 0
                Exit Try
            End If
            If PI_WriteData.Count = 0 Then
                intFncRtn = 0
                Exit Try
            End If

            '---------------------------
            'トランザクション開始
            '---------------------------
            If m_clsBk.Database.BeginTrans <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            ' boolTrans marks an open transaction, so Finally rolls back only when BeginTrans
            ' actually succeeded.
            boolTrans = True

            ' Records are written in list order. The first call that returns nonzero leaves
            ' through Exit Try with its message in PO_ErrMsg, and Finally then rolls back the
            ' whole batch: if the third of five records fails, the first two are undone and the
            ' last two are never sent.
            For intIdx = 0 To PI_WriteData.Count - 1
                rec = PI_WriteData(intIdx)

                Select Case rec.KousinSiji
                    Case MstDef.defKousin.Del
                        ' The operation log is written before the database call, so a log entry
                        ' exists even for a row whose write then fails and is rolled back.
                        FK01_WriteOpeLog("登録", "削除" & ", " & "部課：" & rec.Code & " " & rec.Name)
                        intSqlRtn = m_clsBk.FncDelete(rec.Code, False, PO_ErrMsg)
                        If intSqlRtn <> 0 Then Exit Try
                    Case MstDef.defKousin.Add
                        FK01_WriteOpeLog("登録", "追加" & ", " & "部課：" & rec.Code & " " & rec.Name)
                        intSqlRtn = m_clsBk.FncInsert(rec, False, PO_ErrMsg)
                        If intSqlRtn <> 0 Then Exit Try
                    Case MstDef.defKousin.Upd
                        FK01_WriteOpeLog("登録", "更新" & ", " & "部課：" & rec.Code & " " & rec.Name)
                        intSqlRtn = m_clsBk.FncUpdate(rec, False, PO_ErrMsg)
                        If intSqlRtn <> 0 Then Exit Try
                End Select
            Next

            ' boolTrans is cleared only after Commit returns, so an exception thrown by Commit
            ' still leads to a rollback attempt.
            m_clsBk.Database.Commit()
            boolTrans = False

            intFncRtn = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method itself, so the message ends with this
            ' class's type name and this method's name.
            Dim stkTrace As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + stkTrace.GetMethod().ReflectedType.ToString() + vbCrLf + stkTrace.GetMethod().Name
        Finally
            ' Rollback covers every failure after BeginTrans: a failed write, an exception in the
            ' loop or a failing Commit.
            If intFncRtn <> 0 And boolTrans = True Then
                m_clsBk.Database.RollBack()
                boolTrans = False
            End If
        End Try
        Return intFncRtn
    End Function

    ''' <summary>
    ''' Collects the changed rows of the active grid into Tanto records, writes them through
    ''' TantoWriteList and shows any error in a message box. It returns 0 on success and -255 on
    ''' failure.
    ''' </summary>
    Private Function KousinTanto() As Integer
        Dim msg As String = ""
        Dim ctlstr As New List(Of CLS_M29_Tanto.gtypTanto)
        Dim okvalue As Integer
        ' gtypTanto is a value type here: assigning Nothing resets it to defaults instead of
        ' leaving a null, and each ctlstr.Add stores a copy, so reusing rec across rows does not
        ' alter earlier entries.
        Dim rec As New CLS_M29_Tanto.gtypTanto
        rec = Nothing

        Dim intFncRtn As Integer = -255
        Try
            With spdMaster.ActiveSheet
                'チェックボックスを検索
                For intRow As Integer = 0 To .RowCount - 2
                    ' The loop stops at RowCount - 2, so the grid's last row is never read.
                    ' Initialize clears the previous row's values. A row with an empty
                    ' registration cell (m_trkCol) is new and becomes an insert unless its delete
                    ' box (m_delCol) is ticked. A registered row becomes a delete when ticked, or
                    ' an update when m_chgCol holds 1. Any other row keeps the instruction
                    ' Initialize left and is collected only if that differs from Skip.
                    rec.Initialize()
                    '新規
                    If .Cells(intRow, m_trkCol).Text = "" Then
                        '非表示じゃないとき
                        If CBool(.Cells(intRow, m_delCol).Value) = False Then
                            rec.KousinSiji = MstDef.defKousin.Add
                        End If
                    Else
                        '削除のとき
                        If CBool(.Cells(intRow, m_delCol).Value) = True Then
                            rec.KousinSiji = MstDef.defKousin.Del
                        Else
                            '更新のとき
                            If CInt(.Cells(intRow, m_chgCol).Value) = 1 Then
                                rec.KousinSiji = MstDef.defKousin.Upd
                            End If
                        End If
                    End If

                    '追加or更新
                    If rec.KousinSiji <> MstDef.defKousin.Skip Then
                        ' A delete needs only the code from column 4; the remaining columns are
                        ' read only for add and update, so a delete record reaches the log line in
                        ' TantoWriteList without the name column read.
                        rec.Code = .Cells(intRow, 4).Text
                        '追加or更新
                        If rec.KousinSiji = MstDef.defKousin.Add Or _
                           rec.KousinSiji = MstDef.defKousin.Upd Then

                            rec.Name = .Cells(intRow, 5).Text
                            rec.Remark = .Cells(intRow, 6).Text
                            rec.ALPHA_NM = .Cells(intRow, 7).Text
                            rec.GAZO_FILE_NM = .Cells(intRow, 8).Text
                            rec.BUKA_CD = .Cells(intRow, 2).Text
                            ' The password is read through Value rather than Text: a null cell
                            ' becomes an empty string and any other value is trimmed. The mail
                            ' password in column 12 follows the same rule.
                            If .Cells(intRow, 9).Value Is Nothing Then
                                rec.PASS = ""
                            Else
                                rec.PASS = .Cells(intRow, 9).Value.ToString().Trim
                            End If

                            rec.MAIL = .Cells(intRow, 10).Text
                            rec.MAIL_ACCOUNT = .Cells(intRow, 11).Text
                            If .Cells(intRow, 12).Value Is Nothing Then
                                rec.MAIL_PASS = ""
                            Else
                                rec.MAIL_PASS = .Cells(intRow, 12).Value.ToString().Trim
                            End If
                            rec.UseFlag = CInt(.Cells(intRow, 13).Value)
                            '変わらないデフォルト値
                            rec.RegisteredDate = ""
                            rec.UpdatedDate = ""
                            rec.INPMAN = gstrInpMan

                            '更新のときは更新回数を設定
                            If rec.KousinSiji = MstDef.defKousin.Upd Then
                                ' The update counter from column 18 is sent only with updates;
                                ' inserts keep the value Initialize gave.
                                rec.CNTER = CInt(.Cells(intRow, 18).Value)
                            End If
                        End If

                        'コンテナに格納
                        ctlstr.Add(rec)
                    End If
                Next
            End With

            ' All collected rows go to the database in one call, so one failing row cancels the
            ' whole save. An empty ctlstr returns 0, so a grid with no changes still counts as
            ' success.
            okvalue = TantoWriteList(ctlstr, msg)

            ' TantoWriteList returns only 0 or -255, so this test catches every failure it
            ' reports.
            If okvalue < 0 Then Exit Try

            intFncRtn = 0

        Catch ex As Exception
            Dim stkTrace As StackFrame = New StackTrace().GetFrame(0)
            msg = ex.Message + vbCrLf + vbCrLf + stkTrace.GetMethod().ReflectedType.ToString() + vbCrLf + stkTrace.GetMethod().Name

        Finally
            ' msg holds either the write's reason or the exception text. On success it stays
            ' empty, because TantoWriteList clears it first.
            If msg <> "" Then
                MessageBox.Show(msg, "担当者登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intFncRtn
    End Function

    ''' <summary>
    ''' Applies a list of Tanto records through m_clsTn in one transaction. Its results, its
    ''' rollback rule and its per-record dispatch on KousinSiji match BukaWriteList: 0 for success
    ''' or a null or empty list, -255 with PO_ErrMsg otherwise.
    ''' </summary>
    Private Function TantoWriteList(ByRef PI_WriteData As List(Of CLS_M29_Tanto.gtypTanto), ByRef PO_ErrMsg As String) As Integer
        Dim intIdx As Integer
        Dim rec As CLS_M29_Tanto.gtypTanto
        Dim intSqlRtn As Integer
        Dim boolTrans As Boolean

        Dim intFncRtn As Integer = -255
        Try
            PO_ErrMsg = ""

            If PI_WriteData Is Nothing Then
                intFncRtn = 0
                Exit Try
            End If
            If PI_WriteData.Count = 0 Then
                intFncRtn = 0
                Exit Try
            End If

            '---------------------------
            'トランザクション開始
            '---------------------------
            If m_clsTn.Database.BeginTrans <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            ' boolTrans marks an open transaction, so Finally rolls back only when one was begun.
            boolTrans = True

            ' The first nonzero write result exits with its message, and every earlier row in this
            ' batch is rolled back in Finally.
            For intIdx = 0 To PI_WriteData.Count - 1
                rec = PI_WriteData(intIdx)

                Select Case rec.KousinSiji
                    Case MstDef.defKousin.Del
                        FK01_WriteOpeLog("登録", "削除" & ", " & "担当者：" & rec.Code & " " & rec.Name)
                        intSqlRtn = m_clsTn.FncDelete(rec.Code, False, PO_ErrMsg)
                        If intSqlRtn <> 0 Then Exit Try
                    Case MstDef.defKousin.Add
                        FK01_WriteOpeLog("登録", "追加" & ", " & "担当者：" & rec.Code & " " & rec.Name)
                        intSqlRtn = m_clsTn.FncInsert(rec, False, PO_ErrMsg)
                        If intSqlRtn <> 0 Then Exit Try
                    Case MstDef.defKousin.Upd
                        FK01_WriteOpeLog("登録", "更新" & ", " & "担当者：" & rec.Code & " " & rec.Name)
                        intSqlRtn = m_clsTn.FncUpdate(rec, False, PO_ErrMsg)
                        If intSqlRtn <> 0 Then Exit Try
                End Select
            Next

            m_clsTn.Database.Commit()
            ' boolTrans is cleared only after Commit returns, so a throwing Commit still triggers
            ' the rollback.
            boolTrans = False

            intFncRtn = 0

        Catch ex As Exception
            Dim stkTrace As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + stkTrace.GetMethod().ReflectedType.ToString() + vbCrLf + stkTrace.GetMethod().Name
        Finally
            ' Rollback runs for any failure once the transaction is open.
            If intFncRtn <> 0 And boolTrans = True Then
                m_clsTn.Database.RollBack()
                boolTrans = False
            End If
        End Try
        Return intFncRtn
    End Function

    '＜次カーソル＞
    Private Sub SubSeachNextCell(ByVal PI_Row As Integer, ByVal PI_Col As Integer, _
                                 ByRef PO_nextRow As Integer, ByRef PO_nextCol As Integer)
        ' Computes the cell the cursor moves to after cell PI_Row, PI_Col. Each sheet has a first
        ' column for new rows, a first column for registered rows and a last column. A move within
        ' the range steps right, skipping hidden columns, and a move past the last column wraps to
        ' the next row, or to row 0 from the final row.
        Dim intStartCol As Integer
        Dim intBackToCol As Integer
        Dim intLastnCol As Integer

        With spdMaster.ActiveSheet
            ' An m_curSht outside the three cases leaves all three bounds at 0.
            Select Case m_curSht
                Case SheetKind.Jigyou
                    intStartCol = 2
                    intBackToCol = 3
                    intLastnCol = 4
                Case SheetKind.Buka
                    intStartCol = 3
                    intBackToCol = 3
                    ' On the Buka sheet the last column is the first visible one among columns 7
                    ' to 10, or column 6 when none of them is shown.
                    If .Columns(7).Visible = True Then
                        intLastnCol = 7
                    ElseIf .Columns(8).Visible = True Then
                        intLastnCol = 8
                    ElseIf .Columns(9).Visible = True Then
                        intLastnCol = 9
                    ElseIf .Columns(10).Visible = True Then
                        intLastnCol = 10
                    Else
                        intLastnCol = 6
                    End If

                Case SheetKind.Tanto
                    intStartCol = 3
                    intBackToCol = 3
                    intLastnCol = 14
            End Select
            '進む
            PO_nextRow = PI_Row
            PO_nextCol = PI_Col

            ' Three cases: left of the range jumps to its start, inside the range steps right, and
            ' at or past the last column wraps to another row.
            If PO_nextCol < intStartCol Then
                '最初のcolより前のとき
                PO_nextCol = intStartCol
            ElseIf PO_nextCol >= intStartCol And PO_nextCol < intLastnCol Then
                '進む
                PO_nextCol = PO_nextCol + 1
                '非表示のcolは飛ばす
                Do While .Columns(PO_nextCol).Visible = False
                    ' The skip stops at the sheet's last column even when that column is hidden,
                    ' so PO_nextCol never passes Columns.Count - 1.
                    If PO_nextCol >= .Columns.Count - 1 Then
                        Exit Do
                    End If
                    PO_nextCol = PO_nextCol + 1
                Loop

            Else
                ' For example, on the Tanto sheet at row 2, column 14, the cursor moves to row 3,
                ' column 3; at the grid's final row it moves to row 0 instead.
                If PO_nextRow = .Rows.Count - 1 Then
                    '先頭行に戻る
                    PO_nextRow = 0
                    ' New rows, with an empty registration cell, restart at intStartCol and
                    ' registered rows restart at intBackToCol. The two differ only on the Jigyou
                    ' sheet, where a registered row starts at column 3 instead of 2.
                    If .Cells(PO_nextRow, m_trkCol).Text = "" Then
                        PO_nextCol = intStartCol
                    Else
                        PO_nextCol = intBackToCol
                    End If
                Else
                    If .Cells(PO_nextRow + 1, m_trkCol).Text = "" Then
                        PO_nextRow = PO_nextRow + 1
                        PO_nextCol = intStartCol
                    Else
                        '進む
                        PO_nextRow = PO_nextRow + 1
                        PO_nextCol = intBackToCol
                    End If
                End If
            End If
        End With
    End Sub

    'タイマー処理
    'プログレスバー処理
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Bounces the bar: when it sits at Maximum or Minimum the step's sign flips. With Minimum
        ' 0, Maximum 100 and Step 10 it climbs to 100, steps back down to 0 and climbs again.
        ' PerformStep clamps to the range, so a bound is always hit exactly.
        If progBar.Value = progBar.Maximum Or
           progBar.Value = progBar.Minimum Then
            progBar.Step = -(progBar.Step)
        End If

        progBar.PerformStep()

        ' Invalidate asks for a repaint after each step.
        progBar.Invalidate()

    End Sub

    ''' <summary>
    ''' Runs the save for the current sheet on the worker thread and passes its return code to
    ''' RunWorkerCompleted through e.Result.
    ''' </summary>
    Private Sub bgWorkerKousin_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerKousin.DoWork
        Dim rtn As Integer
        Try
            e.Result = -255
            rtn = -255

            Select Case m_curSht
                Case SheetKind.Jigyou
                    rtn = KousinJigyou()
                    If rtn < 0 Then
                        Return
                    End If
                Case SheetKind.Buka
                    rtn = KousinBuka()
                    If rtn < 0 Then
                        Return
                    End If
                Case SheetKind.Tanto
                    rtn = KousinTanto()
                    If rtn < 0 Then
                        Return
                    End If
            End Select
            e.Result = rtn
            Return
        Catch ex As Exception
        Finally
            ' Finally runs even after the Return statements and after the empty Catch, so e.Result
            ' always ends as rtn. That is -255 when the routine failed or threw before returning,
            ' otherwise its return value.
            e.Result = rtn
        End Try
    End Sub

    Private Sub bgWorkerKousin_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkerKousin.ProgressChanged

    End Sub

    ''' <summary>
    ''' Runs on completion of the save: it either switches to the error mode or reloads the list for
    ''' the current sheet.
    ''' </summary>
    Private Sub bgWorkerKousin_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerKousin.RunWorkerCompleted
        Dim errMsg As String = ""
        Try
            '戻り値取得
            Dim intProcResult As Integer = e.Result
            ' A -255 result switches the form to InitErr and calls FK01_FncToTopGamenEx. Finally
            ' then shows errMsg only if it is non-empty by that point.
            If intProcResult = -255 Then
                SubChangeMode(MyMode.InitErr)
                FK01_FncToTopGamenEx(Me.Handle, errMsg)
                Exit Try
            End If

            ' On success the list for the same sheet is shown again, so the grid is rebuilt from
            ' the database after the save.
            Select Case m_curSht
                Case SheetKind.Jigyou
                    FncShowItiranJigyou()
                Case SheetKind.Buka
                    FncShowItiranBuka()
                Case SheetKind.Tanto
                    FncShowItiranTanto()
            End Select

        Catch ex As Exception
            Dim stkTrace As StackFrame = New StackTrace().GetFrame(0)
            errMsg = ex.Message & vbCrLf & vbCrLf & stkTrace.GetMethod().ReflectedType.ToString() & vbCrLf & stkTrace.GetMethod().Name

        Finally
            ' These run whatever the outcome, so the form is re-enabled and the progress display
            ' ended even when the reload throws.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

            If errMsg <> "" Then
                MessageBox.Show(errMsg, "担当者登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub

    '選択リストの作成
    Private Sub MakeSentakuList()
        ' m_listSiyoKbn is refilled with the two use-flag choices, values "1" and "0". gtypValList
        ' is a value type, since its fields are set without New, so each Add stores a copy and
        ' reusing rec for the second entry leaves the first intact.
        With m_listSiyoKbn
            .Clear()
            Dim rec As MstDef.gtypValList
            rec.value = "1"
            rec.nm = "使用する"
            .Add(rec)
            rec.value = "0"
            rec.nm = "使用しない"
            .Add(rec)
        End With
    End Sub

    Private Sub btnOpenImgDir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOpenImgDir.Click
        ' Opens the folder named by gstrImgDirNm through COM08_OpenFile.
        COM08_OpenFile(gstrImgDirNm)
    End Sub

    Private Sub CreateKoumokuList(ByVal PI_Taisyo As SheetKind, ByRef PO_KoumokuList As List(Of MstDef.gtypMstListKoumoku))
        ' Fills PO_KoumokuList with the export columns for PI_Taisyo, in Excel column order. Each
        ' entry pairs a header text with a result-set column name, and each starts unchecked.
        ' Sheet-specific columns come first, then four shared ones, which gives 14 entries for
        ' Jigyou, 13 for Tanto and 8 or 9 for Buka.
        Dim rec As New MstDef.gtypMstListKoumoku

        With PO_KoumokuList
            ' The list is cleared first, so repeated calls replace its contents rather than
            ' append.
            .Clear()
            Select Case PI_Taisyo
                Case SheetKind.Jigyou
                    rec.Initialize()
                    rec.JpnColNm = "事業所コード"
                    rec.SqlColNm = "JIGYOU_CD"
                    rec.XlsDataType = MstDef.defMstListExcelFormat.xlText
                    rec.checked = False
                    .Add(rec)
                    rec.Initialize()
                    rec.JpnColNm = "事業所名"
                    rec.SqlColNm = "JIGYOU_NM"
                    rec.XlsDataType = MstDef.defMstListExcelFormat.xlText
                    rec.checked = False
                    .Add(rec)
                    rec.Initialize()
                    rec.JpnColNm = "事業所略名"
                    rec.SqlColNm = "JIGYOU_RM"
                    rec.XlsDataType = MstDef.defMstListExcelFormat.xlText
                    rec.checked = False
                    .Add(rec)
                    rec.Initialize()
                    rec.JpnColNm = "印字文字１"
                    rec.SqlColNm = "PRINT_MOJI1"
                    rec.XlsDataType = MstDef.defMstListExcelFormat.xlText
                    rec.checked = False
                    .Add(rec)
                    rec.Initialize()
                    rec.JpnColNm = "印字文字２"
                    rec.SqlColNm = "PRINT_MOJI2"
                    rec.XlsDataType = MstDef.defMstListExcelFormat.xlText
                    rec.checked = False
                    .Add(rec)
                    rec.Initialize()
                    rec.JpnColNm = "印字文字３"
                    rec.SqlColNm = "PRINT_MOJI3"
                    rec.XlsDataType = MstDef.defMstListExcelFormat.xlText
                    rec.checked = False
                    .Add(rec)
                    rec.Initialize()
                    rec.JpnColNm = "印字口座１"
                    rec.SqlColNm = "KOZA_NM_1"
                    rec.XlsDataType = MstDef.defMstListExcelFormat.xlText
                    rec.checked = False
                    .Add(rec)
                    rec.Initialize()
                    rec.JpnColNm = "印字口座２"
                    rec.SqlColNm = "KOZA_NM_2"
                    rec.XlsDataType = MstDef.defMstListExcelFormat.xlText
                    rec.checked = False
                    .Add(rec)
                    rec.Initialize()
                    rec.JpnColNm = "印字口座３"
                    rec.SqlColNm = "KOZA_NM_3"
                    rec.XlsDataType = MstDef.defMstListExcelFormat.xlText
                    rec.checked = False
                    .Add(rec)
                    rec.Initialize()
                    rec.JpnColNm = "印字口座４"
                    rec.SqlColNm = "KOZA_NM_4"
                    rec.XlsDataType = MstDef.defMstListExcelFormat.xlText
                    rec.checked = False
                    .Add(rec)
                Case SheetKind.Buka
                    rec.Initialize()
                    rec.JpnColNm = "事業所"
                    rec.SqlColNm = "JIGYOU_RM"
                    rec.XlsDataType = MstDef.defMstListExcelFormat.xlText
                    rec.checked = False
                    .Add(rec)
                    rec.Initialize()
                    rec.JpnColNm = "部課コード"
                    rec.SqlColNm = "BUKA_CD"
                    rec.XlsDataType = MstDef.defMstListExcelFormat.xlText
                    rec.checked = False
                    .Add(rec)
                    rec.Initialize()
                    rec.JpnColNm = "部課名"
                    rec.SqlColNm = "BUKA_NM"
                    rec.XlsDataType = MstDef.defMstListExcelFormat.xlText
                    rec.checked = False
                    .Add(rec)
                    rec.Initialize()
                    rec.JpnColNm = "部課略名"
                    rec.SqlColNm = "BUKA_RM"
                    rec.XlsDataType = MstDef.defMstListExcelFormat.xlText
                    rec.checked = False
                    .Add(rec)
                    ' Only the first true flag among m_canUseYayoi, m_canUseBugyo_i and
                    ' m_canUseDaijin adds a column, so at most one extra column appears.
                    If m_canUseYayoi Then
                        rec.Initialize()
                        rec.JpnColNm = "弥生部門"
                        rec.SqlColNm = "YAYOI_BMN"
                        rec.XlsDataType = MstDef.defMstListExcelFormat.xlText
                        rec.checked = False
                        .Add(rec)
                    ElseIf m_canUseBugyo_i Then
                        rec.Initialize()
                        rec.JpnColNm = "奉行部門"
                        rec.SqlColNm = "BUGYO_BMN"
                        rec.XlsDataType = MstDef.defMstListExcelFormat.xlText
                        rec.checked = False
                        .Add(rec)
                    ElseIf m_canUseDaijin Then
                        rec.Initialize()
                        rec.JpnColNm = "大臣部門"
                        rec.SqlColNm = "DAIJIN_BMN"
                        rec.XlsDataType = MstDef.defMstListExcelFormat.xlText
                        rec.checked = False
                        .Add(rec)
                    End If
                Case SheetKind.Tanto
                    rec.Initialize()
                    rec.JpnColNm = "部課"
                    rec.SqlColNm = "BUKA_RM"
                    rec.XlsDataType = MstDef.defMstListExcelFormat.xlText
                    rec.checked = False
                    .Add(rec)
                    rec.Initialize()
                    rec.JpnColNm = "担当者コード"
                    rec.SqlColNm = "TAN_CD"
                    rec.XlsDataType = MstDef.defMstListExcelFormat.xlText
                    rec.checked = False
                    .Add(rec)
                    rec.Initialize()
                    rec.JpnColNm = "担当者名"
                    rec.SqlColNm = "TAN_NM"
                    rec.XlsDataType = MstDef.defMstListExcelFormat.xlText
                    rec.checked = False
                    .Add(rec)
                    rec.Initialize()
                    rec.JpnColNm = "担当者略名"
                    rec.SqlColNm = "TAN_RM"
                    rec.XlsDataType = MstDef.defMstListExcelFormat.xlText
                    rec.checked = False
                    .Add(rec)
                    rec.Initialize()
                    rec.JpnColNm = "英字表記"
                    rec.SqlColNm = "ALPHA_NM"
                    rec.XlsDataType = MstDef.defMstListExcelFormat.xlText
                    rec.checked = False
                    .Add(rec)
                    rec.Initialize()
                    rec.JpnColNm = "サイン画面ファイル名"
                    rec.SqlColNm = "GAZO_FILE_NM"
                    rec.XlsDataType = MstDef.defMstListExcelFormat.xlText
                    rec.checked = False
                    .Add(rec)
                    rec.Initialize()
                    rec.JpnColNm = "メールアドレス"
                    rec.SqlColNm = "MAIL"
                    rec.XlsDataType = MstDef.defMstListExcelFormat.xlText
                    rec.checked = False
                    .Add(rec)
                    rec.Initialize()
                    rec.JpnColNm = "メールアカウント"
                    rec.SqlColNm = "MAIL_ACCOUNT"
                    rec.XlsDataType = MstDef.defMstListExcelFormat.xlText
                    rec.checked = False
                    .Add(rec)
                    rec.Initialize()
                    rec.JpnColNm = "使用区分"
                    rec.SqlColNm = "SIYO_KBN_NM"
                    rec.XlsDataType = MstDef.defMstListExcelFormat.xlText
                    rec.checked = False
                    .Add(rec)
            End Select

            ' The shared tail: the registration date, update date and counter are marked
            ' xlGeneral, and the input operator code is text.
            rec.Initialize()
            rec.JpnColNm = "登録日時"
            rec.SqlColNm = "TRK_YMD"
            rec.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            rec.checked = False
            .Add(rec)
            rec.Initialize()
            rec.JpnColNm = "更新日時"
            rec.SqlColNm = "MNT_YMD"
            rec.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            rec.checked = False
            .Add(rec)
            rec.Initialize()
            rec.JpnColNm = "入力担当者コード"
            rec.SqlColNm = "INPMAN"
            rec.XlsDataType = MstDef.defMstListExcelFormat.xlText
            rec.checked = False
            .Add(rec)
            rec.Initialize()
            rec.JpnColNm = "更新回数"
            rec.SqlColNm = "CNTER"
            rec.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            rec.checked = False
            .Add(rec)
        End With
    End Sub

    '＜EXCEL出力処理＞
    Private Function MakeExcel_Direct(ByRef PI_OutList As List(Of MstDef.gtypMstListKoumoku), _
                                     ByRef PI_FileNm As String, _
                                     ByRef PO_ErrMsg As String) As Integer
        ' Reads every row of the current sheet's master table, passing an empty filter, and writes
        ' it to PI_FileNm with one column per PI_OutList entry. It then opens the file. It returns
        ' 0 on success or -255 with PO_ErrMsg.
        Dim dsData As DataSet = Nothing
        Dim cEpH As OfficeOpenXml.ExcelPackage = Nothing
        Dim intSqlRtn As Integer
        Dim intRow As Integer

        Dim intFncRtn As Integer = -255
        Try
            PO_ErrMsg = ""

            'SQLのデータセットのデータを取り込み
            dsData = New DataSet
            Select Case m_curSht
                Case SheetKind.Jigyou
                    intSqlRtn = m_clsJg.GetJigyou(dsData, "", PO_ErrMsg)
                Case SheetKind.Buka
                    intSqlRtn = m_clsBk.GetBuka(dsData, "", PO_ErrMsg)
                Case SheetKind.Tanto
                    intSqlRtn = m_clsTn.GetTanto(dsData, "", PO_ErrMsg)
            End Select
            ' A negative fetch result aborts, keeping the fetch's own message.
            If intSqlRtn < 0 Then Exit Try

            ' A return of 15 is treated as the no-rows case and reported as a message instead of
            ' writing an empty file.
            If intSqlRtn = 15 Then '0件
                PO_ErrMsg = "出力するデータがありません"
                Exit Try
            End If


            'EXCEL作成開始'--------------------------------------------------
            Dim FilInf As System.IO.FileInfo
            Dim sSheet1 As OfficeOpenXml.ExcelWorksheet
            FilInf = New System.IO.FileInfo(PI_FileNm)
            ' An existing file is deleted so the package starts with an empty workbook. The
            ' FileInfo is rebuilt because a FileInfo keeps its earlier Exists state.
            If FilInf.Exists Then
                FilInf.Delete()
                FilInf = New System.IO.FileInfo(PI_FileNm)
            End If
            cEpH = New OfficeOpenXml.ExcelPackage(FilInf)
            sSheet1 = cEpH.Workbook.Worksheets.Add("Sheet1")

            'ヘッダーの設定
            Dim intExcelRow As Integer = 1
            ' Row 1 holds the headers. Excel columns are 1-based, so list entry intCol lands in
            ' column intCol + 1.
            For intCol As Integer = 0 To PI_OutList.Count - 1

                sSheet1.Cells(intExcelRow, intCol + 1).Value = PI_OutList(intCol).JpnColNm
                sSheet1.Column(intCol + 1).Style.Font.Name = "Meiryo UI"
                'シートの表示形式
                If PI_OutList(intCol).XlsDataType = MstDef.defMstListExcelFormat.xlGeneral AndAlso PI_OutList(intCol).FormatStr <> "" Then
                    sSheet1.Column(intCol + 1).Style.Numberformat.Format = PI_OutList(intCol).FormatStr
                Else
                    sSheet1.Column(intCol + 1).Style.Numberformat.Format = "@"
                End If

            Next
            intExcelRow = intExcelRow + 1

            For intRow = 0 To dsData.Tables(0).Rows.Count - 1
                Dim dRow As DataRow
                dRow = dsData.Tables(0).Rows(intRow)
                For intCol As Integer = 0 To PI_OutList.Count - 1
                    Dim strColNameSql As String
                    Dim strColNameResult As String
                    strColNameSql = PI_OutList(intCol).SqlColNm
                    strColNameResult = PI_OutList(intCol).JpnColNm

                    ' Formatted general columns get decimal values, with nulls written as 0. All
                    ' others get trimmed text with line breaks turned into spaces, so " A" &
                    ' vbCrLf & "B " becomes "A B", and nulls become "".
                    If PI_OutList(intCol).XlsDataType = MstDef.defMstListExcelFormat.xlGeneral And PI_OutList(intCol).FormatStr <> "" Then
                        If dRow.IsNull(strColNameSql) = False Then
                            sSheet1.Cells(intExcelRow, intCol + 1).Value = CDec(dRow.Item(strColNameSql))
                        Else
                            sSheet1.Cells(intExcelRow, intCol + 1).Value = 0
                        End If
                    Else
                        If dRow.IsNull(strColNameSql) = False Then
                            sSheet1.Cells(intExcelRow, intCol + 1).Value = Replace(CType(dRow.Item(strColNameSql), String).Trim, vbCrLf, " ")
                        Else
                            sSheet1.Cells(intExcelRow, intCol + 1).Value = ""
                        End If
                    End If
                Next
                intExcelRow = intExcelRow + 1
            Next

            'excel幅調整
            sSheet1.Cells.AutoFitColumns()

            'Excelを保存'--------------------------------------------------
            '=====================================================
            cEpH.Save()

            'Excelを開く
            COM08_OpenFile(PI_FileNm)

            '片付け'=============================================
            dsData.Dispose()
            ' The dataset is set to Nothing after disposal, so Finally does not dispose it a
            ' second time.
            dsData = Nothing

            intFncRtn = 0

            '終了'===============================================
        Catch ex As Exception
            Dim stkTrace As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + stkTrace.GetMethod().ReflectedType.ToString() + vbCrLf + stkTrace.GetMethod().Name
        Finally
            ' Finally disposes the dataset and the package on every path, including after a
            ' successful Save.
            If Not dsData Is Nothing Then
                dsData.Dispose()
                dsData = Nothing
            End If
            If Not cEpH Is Nothing Then
                cEpH.Dispose()
                cEpH = Nothing
            End If
        End Try

        Return intFncRtn
    End Function

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Disposes the designer's component container only on an explicit dispose, then lets the
        ' base form release its own resources.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
