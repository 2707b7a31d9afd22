' Runs the search screen's query, fills the result grid, returns the chosen rows to the caller,
' and opens a selected estimate in a separate display program. SearchData checks the conditions,
' builds the SQL into m_sSql, replaces m_ds and starts bgwKnsk. bgwKnsk's DoWork fills m_ds off
' the UI thread, and its RunWorkerCompleted copies the rows into spd1_Main and sets the selection.
' The form stays disabled from SearchData until that completion handler runs, and m_ds, m_sSql,
' m_sBgErrMsg and m_RefreshOnly_On_Knsk carry state across that hand-off. DenpyoHyouji registers
' the display program's ID and starts its exe, then bgwKick polls C14_ACTIVE_PG until a row with a
' nonzero HWND appears for that ID.
Option Strict On
Option Explicit On

Imports System.ComponentModel
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model


Partial Public Class FRM_FK03_MIT
    Inherits System.Windows.Forms.Form

#Region " 定数／変数定義 "

#End Region

#Region " private変数のプロパティアクセス "
#End Region

#Region " メニュー押下 "
#End Region

#Region " フォームイベント "
#End Region

#Region " 画面関連イベント "

#Region " ボタン押下 "
#End Region

#End Region

#Region " 関数 "

#Region " 画面制御 "

    '************************************************************************************************
    '* 処理       データ検索
    '*
    '* 機能       ・BackgroundWorker処理開始
    '*
    '* 返り値     なし
    '************************************************************************************************
    Private Sub SearchData(Optional ByVal PI_RefreshOnly As Boolean = False)
        ' sErrMsg gathers the text shown in Finally, and ErrCheck_Joken points ctlNextFocus at the
        ' condition control that failed so Finally can move focus there.
        Dim sErrMsg As String = ""
        Dim ctlNextFocus As Control = Nothing
        Dim IsSearchStart As Boolean = False

        Try
            ' The form stays disabled for the whole search. Finally re-enables it only when the
            ' worker never started; otherwise bgwKnsk_RunWorkerCompleted does it.
            Me.Enabled = False

            ' This is kept in a field because the completion handler reads it to decide whether
            ' the previous m_nSelectRowIdx is reused.
            m_RefreshOnly_On_Knsk = PI_RefreshOnly

            ' The grid is emptied before m_ds is disposed below, so it never shows rows from a
            ' DataSet that is gone.
            spd1_Main.RowCount = 0

            ' A refresh-only call skips validation and SQL building and reruns whatever m_sSql
            ' still holds from the last full search.
            If m_RefreshOnly_On_Knsk = False Then
                '入力チェック
                If ErrCheck_Joken(ctlNextFocus, sErrMsg) <> 0 Then
                    ' Exit Sub still runs Finally, and because IsSearchStart is False it clears
                    ' the grid, re-enables the form, focuses the failing control and shows
                    ' sErrMsg.
                    Exit Sub
                End If

                'SQL作成（SQL文や伝票数を取得）
                If FK03Mit.MakeSqlRead_FK03Mit(m_sSql, sErrMsg) <> 0 Then
                    Exit Sub
                End If
            End If

            '検索上位
            If FK01.gunyDEN_SEARCH_TOP = 0 Then
                lblSrsrchTop.Text = ""
            Else
                ' The count is formatted with thousands separators, so a limit of 1000 shows as
                ' 上位1,000件まで表示. A limit of 0 leaves the label blank.
                lblSrsrchTop.Text = "上位" & FK01.gunyDEN_SEARCH_TOP.ToString("#,##0") & "件まで表示"
            End If

            ' The previous DataSet is disposed, and a new one is given to the worker through the
            ' shared field m_ds. The completion handler later reads from that same field.
            If m_ds IsNot Nothing Then
                m_ds.Dispose()
                m_ds = Nothing
            End If

            m_ds = New DataSet

            ' RunWorkerAsync throws if bgwKnsk is still busy. In that case IsSearchStart stays
            ' False and Catch/Finally restore the form.
            bgwKnsk.RunWorkerAsync()
            ' This is set only after the worker has started, so Finally leaves the form disabled
            ' and lets bgwKnsk_RunWorkerCompleted finish the job.
            IsSearchStart = True

        Catch ex As Exception
            ' Frame 0 is this method, so the message adds the class and method name after the
            ' exception text. The other Catch blocks follow the same pattern.
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            sErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString + vbCrLf + sf.GetMethod().Name

        Finally
            ' Cleanup runs only on the failure or early-exit paths. A started search does its
            ' cleanup in the completion handler.
            If IsSearchStart = False Then
                Try
                    spd1_Main.RowCount = 0
                    m_ds = Nothing
                    m_sSql = ""
                    btnSelect.Enabled = False
                Catch ex As Exception
                End Try

                Me.Enabled = True

                Try
                    If ctlNextFocus IsNot Nothing Then
                        '検索条件２のエリアが選択された場合に画面上に表示されていない時は表示する
                        If ctlNextFocus.Parent.Name.Substring(0, 9) = "pnlJoken2" Then
                            If m_IsDispJoken2 = False Then
                                DispJoken2(True)
                            End If
                        End If
                        ' Focus is attempted only on an enabled control.
                        If ctlNextFocus.Enabled Then
                            ctlNextFocus.Focus()
                        End If
                    End If
                    ctlNextFocus = Nothing
                Catch ex As Exception
                End Try

                ' The warning appears only after the form is enabled again and focus has moved.
                If sErrMsg <> "" Then
                    MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End If
        End Try
    End Sub

    '************************************************************************************************
    '* 処理       Spread行の選択 または 選択解除
    '*
    '* 機能       ・全行を選択、または選択を解除する
    '*
    '* 返り値     なし
    '************************************************************************************************
    Private Sub SelectRowsAllOrNone(ByVal PI_Select As Boolean)
        Dim sErrMsg As String = ""

        Try
            With spd1_Main
                If PI_Select = True Then
                    ' The selection is cleared before adding, so select-all leaves one range
                    ' covering every row and column. For example, 25 rows and 12 columns give the
                    ' range (0, 0, 25, 12).
                    .Models.Selection.ClearSelection()
                    ' On an empty grid no range is added, so the result is simply no selection.
                    If .RowCount > 0 Then
                        .Models.Selection.AddSelection(0, 0, .RowCount, .ColumnCount)
                    End If
                Else
                    .Models.Selection.ClearSelection()
                End If
            End With

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            sErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString + vbCrLf + sf.GetMethod().Name

        Finally
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    '************************************************************************************************
    '* 処理       データ選択
    '*
    '* 機能       ・選択行のデータを保持して画面を閉じる
    '*
    '* 返り値     なし
    '************************************************************************************************
    Private Sub SelectData()
        Dim sErrMsg As String = ""
        Dim SelValue As New FK03Mit.gtypFK03Mit

        Try
            'クリア
            FK03Mit.m_SansyoInfo.SelLst.Clear()

            ' Multi-select mode reads every selected range. Single mode reads only the active row.
            If m_InitialCond.CanMultiSelect Then
                'データなしの場合又はSpread選択行なしの場合は戻る
                If m_ds Is Nothing OrElse
                        m_ds.Tables.Count = 0 OrElse
                        m_ds.Tables(0).Rows.Count = 0 OrElse
                        spd1_Main.SelectionCount = 0 Then
                    Exit Sub
                End If

                ' Each range is expanded row by row, so a range with Row 3 and RowCount 2 adds
                ' table rows 3 and 4. Grid row i matches table row i because the completion
                ' handler fills the grid in table order.
                Dim selsFk0301Spd As CellRange() = spd1_Main.GetSelections()
                Dim nRow As Integer

                For i As Integer = 0 To selsFk0301Spd.Length - 1
                    With selsFk0301Spd(i)
                        For nRow = .Row To .Row + .RowCount - 1
                            FK03Mit.SetToStruct(m_ds.Tables(0).Rows(nRow), SelValue)
                            FK03Mit.m_SansyoInfo.SelLst.Add(SelValue)
                        Next
                    End With
                Next
            Else
                'データなしの場合又はSpread未選択の場合は戻る
                If m_ds Is Nothing OrElse
                       m_ds.Tables.Count = 0 OrElse
                       m_ds.Tables(0).Rows.Count = 0 OrElse
                      spd1_Main.ActiveRowIndex < 0 Then
                    Exit Sub
                End If

                ' In single mode only the active row is converted, using the same index into
                ' m_ds.Tables(0).
                FK03Mit.SetToStruct(m_ds.Tables(0).Rows(spd1_Main.ActiveRowIndex), SelValue)
                FK03Mit.m_SansyoInfo.SelLst.Add(SelValue)
            End If

            ' IsSelected is set and the form closed only when at least one row was added.
            ' Otherwise the form stays open and the caller sees an empty list.
            If FK03Mit.m_SansyoInfo.SelLst.Count > 0 Then
                FK03Mit.m_SansyoInfo.IsSelected = True
                Me.Close()
            End If

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            sErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString + vbCrLf + sf.GetMethod().Name

        Finally
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    '************************************************************************************************
    '* 処理       伝票表示
    '*
    '* 機能       ・見積伝票を表示する
    '*
    '* 返り値     なし
    '************************************************************************************************
    Private Sub DenpyoHyouji()
        Dim sErrMsg As String = ""
        Dim iRtn As Integer
        Dim MitId As String = ""
        Dim sExePath As String = ""
        Dim sExeParam As String = ""
        Dim sMyPgId As String = ""
        Dim sMyHandle As String = ""
        Dim bMyPgIdAdded As Boolean = False
        Dim bFK01DsplayedMitIdDsp As Boolean = False
        Dim bFinish As Boolean = False


        Try
            ' After a successful launch the form stays disabled until bgwKick_RunWorkerCompleted
            ' re-enables it.
            Me.Enabled = False

            'データなしの場合又はSpread未選択の場合は戻る
            If m_ds Is Nothing OrElse
                   m_ds.Tables.Count = 0 OrElse
                   m_ds.Tables(0).Rows.Count = 0 OrElse
                  spd1_Main.ActiveRowIndex < 0 Then
                ' This early exit still runs Finally with bFinish False, which brings this screen
                ' back to the top and re-enables it.
                Exit Sub
            End If

            ' MDATA_NO of the active row is the ID passed to the display program as the last exe
            ' argument.
            MitId = CStr(m_ds.Tables(0).Rows(spd1_Main.ActiveRowIndex).Item("MDATA_NO"))

            '***** exeファイルフルパス作製 *****
            Call Com05_PathBuild(FK01.gstrExeDirNm, C_MITDSP_EXENAME, sExePath)

            '***** exe起動時のパラメータ作製 *****
            sExeParam = FK01.gstrKaiCd + " " + FK01.gstrInpMan + " " + FK01.gstrTanmatu + " " + FK01.gstrTanmatuName + " " + CInt(0).ToString + " " + MitId

            '***** PGが起動済みでない事を確認 *****
            If CheckHyojiPG(C_MITDSP_PGID, "見積参照", "詳細表示", sErrMsg) <> 0 Then
                ' A nonzero return means the user cancelled while the program was still open, or
                ' an error occurred. Nothing has been registered yet, so there is nothing to undo.
                Exit Sub
            End If

            '***** トップメニューの制御 *****
            iRtn = FK01_FncToTopGamen(Me.Handle, sErrMsg)
            ' Only a negative return is treated as failure.
            If iRtn < 0 Then
                Exit Sub
            End If

            '***** 起動済みPGテーブルへの書き込み *****
            iRtn = FK01_FncEntry_PGID(C_MITDSP_PGID, sMyPgId, sMyHandle, sErrMsg, False)
            ' A positive return means the ID is in use elsewhere, and sMyHandle names it for the
            ' message. A negative return keeps the message set by FK01_FncEntry_PGID.
            If iRtn <> 0 Then
                If iRtn > 0 Then
                    sErrMsg = "他の端末で 『" + sMyHandle + "』 が起動されているため、" + vbCrLf + _
                                  "この端末で 『見積参照』 を起動することはできません。"
                End If
                Exit Sub
            End If
            ' This marks that a registration now exists, so Finally can remove it if the process
            ' never starts.
            bMyPgIdAdded = True

            '***** PG起動 *****
            If System.Diagnostics.Process.Start(sExePath, sExeParam) Is Nothing Then
                sErrMsg = "『見積参照』の起動に失敗しました。"
                Exit Sub
            End If
            ' Once the process has started, the registration is left in place.
            bFK01DsplayedMitIdDsp = True

            '***** バックグラウンドプロセス開始 *****
            bgwKick.RunWorkerAsync()
            ' bFinish True skips all of Finally's cleanup, leaving re-enabling to
            ' bgwKick_RunWorkerCompleted.
            bFinish = True

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            sErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString + vbCrLf + sf.GetMethod().Name

        Finally
            ' Every path that did not reach bgwKick, including exceptions, restores this screen
            ' here.
            If bFinish = False Then
                FK01_FncToTopGamen(Me.Handle, "")

                Me.Enabled = True

                If sErrMsg <> "" Then
                    MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If

                ' The program-ID registration is removed only when this method made it and the exe
                ' did not start.
                If bMyPgIdAdded = True AndAlso bFK01DsplayedMitIdDsp = False Then
                    'PgId削除
                    iRtn = FK01_FncClear_PGID(C_MITDSP_PGID, sErrMsg)
                    If iRtn <> 0 Then
                        MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                End If
            End If
        End Try
    End Sub

#End Region

#End Region

#Region " BackgroundWorker処理 "

#Region " 見積伝票検索処理 "

    '************************************************************************************************
    '* 処理       データ検索中（RunWorkerAsync処理）
    '*
    '* 機能       ・データを抽出する
    '*
    '* 返り値     なし
    '************************************************************************************************
    Private Sub bgwKnsk_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwKnsk.DoWork
        ' This runs on a worker thread and reports back only through e.Result and m_sBgErrMsg.
        ' Result starts as the error value, so an exception leaves it marked as failed.
        Try
            'キャンセル処理未実装
            e.Result = Com01Def.Com01Err.Err
            m_sBgErrMsg = ""

            ' ExecuteAdapter runs m_sSql and fills the shared m_ds that the completion handler
            ' reads.
            Select Case FK01.gcnnMain.ExecuteAdapter(m_sSql, m_ds, "")
                Case Com01Def.Com01Err.Ok
                    e.Result = Com01Def.Com01Err.Ok

                ' A query that returns no rows is passed on as Inv rather than treated as a
                ' failure.
                Case Com01Def.Com01Err.Inv
                    '抽出データなしは、正常終了とする
                    e.Result = Com01Def.Com01Err.Inv

                ' Any other return leaves e.Result as the error value and sets the reason for the
                ' completion handler.
                Case Else
                    m_sBgErrMsg = "データの読み込みに失敗しました。"
                    Exit Sub
            End Select

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            m_sBgErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString + vbCrLf + sf.GetMethod().Name
        End Try
    End Sub

    '************************************************************************************************
    '* 処理       経過表示
    '*
    '* 返り値     なし
    '************************************************************************************************
    Private Sub bgwKnsk_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwKnsk.ProgressChanged

    End Sub

    '************************************************************************************************
    '* 処理       データ検索終了（RunWorkerAsync処理）
    '*
    '* 機能       ・Spread表示
    '*
    '* 返り値     なし
    '************************************************************************************************
    Private Sub bgwKnsk_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwKnsk.RunWorkerCompleted
        Dim sErrMsg As String = ""
        Dim m_State As FkDef.genmMitState
        Dim IsSuccess As Boolean = False

        Try
            ' A result of -255 is the failure marker. Exit Try jumps to Finally, where IsSuccess
            ' is still False, so the grid, m_ds and m_sSql are cleared.
            If CInt(e.Result) = -255 Then
                If m_sBgErrMsg <> "" Then
                    sErrMsg = m_sBgErrMsg
                Else
                    sErrMsg = "バックグラウンド処理でエラーが発生しました。"
                End If
                Exit Try
            End If

            'Spread表示
            spd1_Main.RowCount = 0

            ' Grid row i is filled from table row i, and SelectData relies on this one-to-one
            ' index mapping.
            spd1_Main.RowCount = m_ds.Tables(0).Rows.Count
            For i As Integer = 0 To m_ds.Tables(0).Rows.Count - 1
                With m_ds.Tables(0).Rows(i)
                    ' A nonzero LOG_FL shows the ■ marker, and 0 leaves the cell blank.
                    If CInt(.Item("LOG_FL")) = 0 Then
                        spd1_Main.Cells(i, FK03Mit.colIdx_FK03Mit.LOG_FL).Value = ""
                    Else
                        spd1_Main.Cells(i, FK03Mit.colIdx_FK03Mit.LOG_FL).Value = "■"
                    End If
                    spd1_Main.Cells(i, FK03Mit.colIdx_FK03Mit.D01_MIT_NO).Value = CStr(.Item("MIT_NO"))
                    ' Com06_DayFmt formats the DEN_YMD string for display, while CHG_YMD below is
                    ' shown as stored.
                    spd1_Main.Cells(i, FK03Mit.colIdx_FK03Mit.D01_DEN_YMD).Value = Com06_DayFmt(CStr(.Item("DEN_YMD")))
                    ' MIT_STATE is mapped to three labels. Any other value leaves the state cell
                    ' without a value.
                    m_State = CType(CInt(.Item("MIT_STATE")), FkDef.genmMitState)
                    Select Case m_State
                        Case FkDef.genmMitState.Mitumori
                            spd1_Main.Cells(i, FK03Mit.colIdx_FK03Mit.D01_MIT_STATE).Value = "見積"
                        Case FkDef.genmMitState.Sittyu
                            spd1_Main.Cells(i, FK03Mit.colIdx_FK03Mit.D01_MIT_STATE).Value = "失注"
                        Case FkDef.genmMitState.KariMitumori
                            spd1_Main.Cells(i, FK03Mit.colIdx_FK03Mit.D01_MIT_STATE).Value = "仮見積"
                    End Select
                    spd1_Main.Cells(i, FK03Mit.colIdx_FK03Mit.D01_KENMEI).Value = CStr(.Item("KENMEI"))
                    spd1_Main.Cells(i, FK03Mit.colIdx_FK03Mit.D01_TOKSK_CD).Value = CStr(.Item("TOKSK_CD"))
                    spd1_Main.Cells(i, FK03Mit.colIdx_FK03Mit.D01_TOKSK_NM1).Value = CStr(.Item("TOKSK_NM1"))
                    spd1_Main.Cells(i, FK03Mit.colIdx_FK03Mit.D01_NOUNYU_NM1).Value = CStr(.Item("NOUNYU_NM1"))
                    spd1_Main.Cells(i, FK03Mit.colIdx_FK03Mit.D01_GOTANTOU).Value = CStr(.Item("GOTANTOU"))
                    spd1_Main.Cells(i, FK03Mit.colIdx_FK03Mit.TAN_RM).Value = CStr(.Item("TAN_RM"))
                    ' The line count and total amount are written as Integer and Decimal rather
                    ' than strings.
                    spd1_Main.Cells(i, FK03Mit.colIdx_FK03Mit.D01_LINE_CNT).Value = CInt(.Item("LINE_CNT"))
                    spd1_Main.Cells(i, FK03Mit.colIdx_FK03Mit.D01_TOTAL_KIN).Value = CDec(.Item("TOTAL_KIN"))
                    spd1_Main.Cells(i, FK03Mit.colIdx_FK03Mit.INPMAN_RM).Value = CStr(.Item("INPMAN_RM"))
                    spd1_Main.Cells(i, FK03Mit.colIdx_FK03Mit.D01_CHG_YMD).Value = CStr(.Item("CHG_YMD"))
                End With
            Next

            'データの選択状態を設定
            With spd1_Main
                If .RowCount > 0 Then
                    ' In multi-select mode every row starts selected, so pressing select right
                    ' away returns all rows.
                    If m_InitialCond.CanMultiSelect = True Then
                        SelectRowsAllOrNone(True)
                    Else
                        ' A full search starts at row 0. A refresh keeps the previous
                        ' m_nSelectRowIdx unless it is negative.
                        If m_RefreshOnly_On_Knsk = False OrElse m_nSelectRowIdx < 0 Then
                            m_nSelectRowIdx = 0
                        End If
                        ' The active cell is set, scrolled into view through spd1, and then set
                        ' again to the same row.
                        .SetActiveCell(m_nSelectRowIdx, 0)
                        spd1.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
                        .SetActiveCell(m_nSelectRowIdx, 0)
                    End If
                End If
            End With

            ' The select button is usable only when there are rows.
            btnSelect.Enabled = (spd1_Main.RowCount > 0)

            IsSuccess = True

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            sErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString + vbCrLf + sf.GetMethod().Name

        Finally
            Try
                ' On any failure, the screen state is reset to match the reset that SearchData
                ' does when the worker never starts.
                If IsSuccess = False Then
                    spd1_Main.RowCount = 0
                    m_ds = Nothing
                    m_sSql = ""
                    btnSelect.Enabled = False
                End If

            Catch ex As Exception
            End Try

            ' Re-enabling here ends the disabled period that began in SearchData.
            Me.Enabled = True
            Me.Show()


            Try
                ' Focus goes to the grid when it has rows. Otherwise it goes to the next tab-stop
                ' control after pnlJoken1, wrapping around if needed.
                If (spd1_Main.RowCount > 0) Then
                    spd1.Focus()
                Else
                    Me.SelectNextControl(pnlJoken1, True, True, True, True)
                    Me.ActiveControl.Focus()
                End If

            Catch ex As Exception
            End Try

            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

#End Region

#Region " 見積表示PG起動対応処理 "

    '************************************************************************************************
    '* 処理       ダミーバックグラウンド（RunWorkerAsync処理）
    '*
    '* 機能       ・起動したPGが起動PGテーブルに登録されるまで待つ
    '*
    '* 返り値     なし
    '************************************************************************************************
    Private Sub bgwKick_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) _
                                Handles bgwKick.DoWork
        ' Result stays -255 unless the polling loop ends normally.
        Try
            'キャンセル処理未実装
            e.Result = -255
            m_sBgErrMsg = ""
            Dim cnt As Integer = 0

            Do
                '***** 処理待ち *****
                Sleep(100)

                ' Each pass sleeps 100 ms and then queries. A return of 0 (row found) ends the
                ' loop, and 15 (not yet) counts a miss. After 501 misses, roughly 50 seconds of
                ' sleeping, the loop also ends and Result becomes 0.
                Select Case ReadPgHandle(C_MITDSP_PGID, m_sBgErrMsg)
                    Case 0
                        '該当レコードあり ＞ 終了
                        Exit Do

                    Case 15
                        cnt += 1
                        If cnt > 500 Then
                            Exit Do
                        End If
                        '継続

                    Case Else
                        ' Any other return leaves Result at -255, with m_sBgErrMsg already filled
                        ' by ReadPgHandle.
                        Exit Sub
                End Select
            Loop

            e.Result = 0

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            m_sBgErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString + vbCrLf + sf.GetMethod().Name
        End Try
    End Sub

    '************************************************************************************************
    '* 処理       経過表示
    '*
    '* 返り値     なし
    '************************************************************************************************
    Private Sub bgwKick_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwKick.ProgressChanged

    End Sub

    '************************************************************************************************
    '* 処理       ダミーバックグラウンド処理終了（RunWorkerAsync処理）
    '*
    '* 機能       ・画面を使用可能に戻す
    '*
    '* 返り値     なし
    '************************************************************************************************
    Private Sub bgwKick_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwKick.RunWorkerCompleted
        Dim sErrMsg As String = ""

        Try
            ' Any nonzero result is reported, using the worker's message when it set one.
            If CInt(e.Result) <> 0 Then
                If m_sBgErrMsg <> "" Then
                    sErrMsg = m_sBgErrMsg
                Else
                    sErrMsg = "バックグラウンド処理でエラーが発生しました。"
                End If
                Exit Try
            End If

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            sErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString + vbCrLf + sf.GetMethod().Name

        Finally
            ' This re-enables the form that DenpyoHyouji left disabled after a successful launch.
            Me.Enabled = True

            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try


    End Sub

#End Region


#End Region

#Region " サブルーチン "

    '************************************************************************************************
    '* 処理       PGの起動状態をチェック
    '*
    '* 機能       ・対象PGが起動中の場合はトップに表示し、閉じられるまで確認を繰り返す
    '*
    '* 返り値     正常:0 エラー:-255
    '************************************************************************************************
    Private Function CheckHyojiPG(ByVal PI_TargetPgId As String, ByVal PI_TargetPgNm As String,
                                   ByVal PI_SyoriNm As String, ByRef PO_ErrMsg As String) As Integer
        ' The default of -255 means every exit except "not running" reports failure to the caller.
        CheckHyojiPG = -255

        Try
            PO_ErrMsg = ""

            Dim iRtn As Integer
            Dim Hwnd As IntPtr

            ' Each pass asks whether the program is open. If it is not, the function returns 0. If
            ' it is, its window is brought to the front using Hwnd and the user is asked to close
            ' it. OK repeats the check, and Cancel ends the loop.
            Do
                iRtn = FK01_FncCheckHyojiPG(PI_TargetPgId, Hwnd, PO_ErrMsg)
                Select Case iRtn
                    Case 0 '未起動
                        CheckHyojiPG = 0
                        Exit Function
                    Case 15   '起動中
                        '対象のPGをトップにする
                        If FK01_FncToTopGamen(Hwnd, PO_ErrMsg) < 0 Then
                            Exit Function
                        End If
                        '開いているフォームと同一PG起動を防ぐためのメッセージ表示をする
                    Case Else 'エラー
                        Exit Function
                End Select

            Loop While MessageBox.Show(PI_TargetPgNm & "画面は表示中です。" & PI_TargetPgNm & "画面を閉じてから" &
                            "OKボタンをクリックしてください。" & vbCrLf &
                            PI_SyoriNm & "をしない場合は「キャンセル」をクリックしてください",
                            C_GAMEN_NAME, MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) <> Windows.Forms.DialogResult.Cancel

            ' This is reached only after Cancel, so -255 is returned with PO_ErrMsg as left by the
            ' last call.
            Exit Function

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString + vbCrLf + sf.GetMethod().Name
        End Try

    End Function

    '************************************************************************************************
    '* 処理       指定PGの呼出状態を返す（バックグランドプロセス専用）
    '*
    '* 機能       指定PGがC14_ACTIVE_PGに登録されているか否かを判断する
    '*
    '* 返り値     0=登録あり／15=登録なし ／-255=エラー
    '************************************************************************************************
    Private Function ReadPgHandle(ByVal PI_PgId As String, ByRef PO_ErrMsg As String) As Integer
        ' The default of -255 is kept for a blank ID, a read failure or an exception.
        ReadPgHandle = -255

        Dim iRtn As Com01Def.Com01Err           'メソッドの戻り
        Dim sSql As String                      'SQL文
        Dim ds As DataSet = Nothing

        Try
            PO_ErrMsg = ""

            ' The ID is trimmed first, so an ID made only of spaces is rejected as blank.
            PI_PgId = Trim(PI_PgId)
            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Exit Try
            End If

            ' The query looks for a row for this program ID on this terminal and company whose
            ' HWND is nonzero. Single quotes are doubled inside each literal.
            sSql = ""
            sSql += "SELECT HWND "
            sSql += "FROM C14_ACTIVE_PG "
            sSql += "WHERE "

            sSql += " HWND <> 0 AND "

            sSql += " PG_ID = '" + PI_PgId.Replace("'", "''") + "' AND "
            ' Appending "" turns a Nothing global into an empty string before Replace is called.
            sSql += " TANID = '" + (FK01.gstrTanmatu & "").Replace("'", "''") + "' AND "
            sSql += " KAISYA_CD = '" + (FK01.gstrKaiCd & "").Replace("'", "''") + "' "

            ds = New DataSet

            '該当レコードの読込み
            iRtn = FK01.gcnnMain.ExecuteAdapter(sSql, ds, "")
            ' Inv (no matching row) maps to 15, which bgwKick_DoWork treats as "keep waiting".
            ' Other failures keep -255 and set a message.
            If iRtn <> Com01Def.Com01Err.Ok Then
                If iRtn = Com01Def.Com01Err.Inv Then
                    '該当レコードなし
                    ReadPgHandle = 15
                Else
                    PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                End If
                Exit Try
            End If

            ReadPgHandle = 0

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString + vbCrLf + sf.GetMethod().Name

        Finally
            Try
                ' The temporary DataSet is disposed in Finally, so it is released whichever path
                ' the method takes.
                If ds IsNot Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If

            Catch ex As Exception
            End Try
        End Try

    End Function
#End Region

#Region " デバッグ用 "
#End Region

End Class
