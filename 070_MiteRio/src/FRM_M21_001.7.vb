' Saves the edits on the master spreadsheet to the database for the selected target master,
' running the save on a BackgroundWorker. bgWorkerKousin_DoWork picks an update routine from
' m_curTaisyo. Each Kousin routine reads the active sheet on the UI thread through Me.Invoke,
' turns changed rows into Add, Del or Upd records, and passes that list to its matching WriteList
' routine. Each WriteList routine opens a transaction on its data class's m_Com01, logs and
' applies the records in order, commits when all succeed and rolls back in Finally otherwise. The
' result, C_NORMAL or -255, travels through e.Result to bgWorkerKousin_RunWorkerCompleted, which
' reloads the list or returns to the top screen and then re-enables the form.
Option Explicit On

Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Partial Public Class FRM_M21_001
    Inherits FRM_COM01_001

    ''//--------------------------------------------------------------------------------
    ''// メンバー
    ''//--------------------------------------------------------------------------------

    ''' <summary>
    ''' 経資集計科目マスタへ書込み
    ''' </summary>
    ''' <param name="PI_WriteData">書込み対象データ</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>０：正常、−２５５：エラー</returns>
    ''' <remarks></remarks>
    Private Function KeisyoWriteList(ByRef PI_WriteData As List(Of MstDef.gtypBnr), _
                                        ByRef PO_ErrMsg As String) As Integer

        ' Set True only after BeginTrans succeeds and cleared after Commit, so Finally rolls back
        ' only a transaction that is still open.
        Dim blnTrans As Boolean = Nothing    'トランザクション中フラグ
        Dim i As Integer                    'ループカウンタ
        Dim intRtn As Integer               '汎用リターンコード
        Dim udtData As MstDef.gtypBnr       '更新対象データ
        '初期化
        KeisyoWriteList = -255
        ' -255 stays the result on every exit except the NoUpdate label. GoTo EndSub jumps to the
        ' end of the Try block, so Finally still runs with the error result.
        Try
            PO_ErrMsg = ""
            ' The combo text is read on the UI thread through Invoke, so this method can run on a
            ' worker thread. It is used only in the operation log lines.
            Dim strTaisyoNm As String = CStr(Me.Invoke(New Func(Of String)(Function() cboTaisyo.Text)))

            '更新データ無し？
            If PI_WriteData Is Nothing Then GoTo NoUpdate
            ' A null or empty list counts as success and opens no transaction, so Finally has
            ' nothing to roll back.
            If PI_WriteData.Count = 0 Then GoTo NoUpdate

            'トランザクション開始
            If m_clsKeisyo.m_Com01.BeginTrans() <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                ' blnTrans is still False here, so no rollback is tried for a transaction that
                ' never began.
                GoTo EndSub
            End If
            blnTrans = True

            ' Records are applied in list order. A record whose KousinSiji is not Del, Add or Upd
            ' matches no Case and is passed over.
            For i = 0 To PI_WriteData.Count - 1

                '更新する内容
                udtData = PI_WriteData.Item(i)

                '更新の対象外になっていない内容（更新区分が変更なし （defKousin.Skip）を除く）を更新
                Select Case udtData.KousinSiji

                    'SQL文を表す文字列の取得（Delete）
                    Case MstDef.defKousin.Del
                        ' The log entry is written before the database call, so it is recorded
                        ' even if the delete fails and the batch is rolled back.
                        FK01.FK01_WriteOpeLog("登録", "削除, 対象分類マスタ名: " & strTaisyoNm & ", コード：" & udtData.CD)
                        ' A delete needs only the code. PO_ErrMsg is passed on so the data class
                        ' can fill in the reason for a failure.
                        intRtn = m_clsKeisyo.FncDelete(udtData.CD, False, PO_ErrMsg)
                        ' The first failing record stops the loop. Records already applied are
                        ' undone by the rollback in Finally.
                        If intRtn <> C_NORMAL Then GoTo EndSub

                    'SQL文を表す文字列の取得（Insert）
                    Case MstDef.defKousin.Add
                        FK01.FK01_WriteOpeLog("登録", "追加, 対象分類マスタ名: " & strTaisyoNm & ", コード：" & udtData.CD)
                        intRtn = m_clsKeisyo.FncInsert(udtData, False, PO_ErrMsg)
                        If intRtn <> C_NORMAL Then GoTo EndSub

                    'SQL文を表す文字列の取得（Update）
                    Case MstDef.defKousin.Upd
                        FK01.FK01_WriteOpeLog("登録", "更新, 対象分類マスタ名: " & strTaisyoNm & ", コード：" & udtData.CD)
                        intRtn = m_clsKeisyo.FncUpdate(udtData, False, PO_ErrMsg)
                        If intRtn <> C_NORMAL Then GoTo EndSub
                End Select
            Next

            'トランザクションコミット
            m_clsKeisyo.m_Com01.Commit()
            ' Cleared after Commit so that Finally cannot roll back a committed batch.
            blnTrans = False

' Reached by falling through after Commit, or directly when there is nothing to write. Both cases
' count as success.
NoUpdate:
            '正常終了
            KeisyoWriteList = C_NORMAL
            ' Exit Function inside Try still runs Finally, where the C_NORMAL result skips the
            ' rollback.
            Exit Function

            '終了
EndSub:
        Catch ex As Exception
            ' A StackTrace built here has the current method as frame 0, so the message names this
            ' class and method, not the place the exception was thrown.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod().ReflectedType.ToString() & vbCrLf & _
                        sf.GetMethod().Name
        Finally
            'トランザクション中？
            If KeisyoWriteList <> C_NORMAL And blnTrans Then
                ' Runs on any non-normal exit, by GoTo EndSub or by exception, once BeginTrans has
                ' succeeded and Commit has not been reached.
                m_clsKeisyo.m_Com01.RollBack()
                blnTrans = False
            End If
        End Try

    End Function
    ''' <summary>
    ''' 摘要(未摘要以外)マスタへスプレッドの内容を更新
    ''' </summary>
    ''' <returns>C_NORMAL(0):正常、-255:エラー</returns>
    ''' <remarks></remarks>
    Private Function KousinMitTekiyo() As Integer

        ' Passed ByRef to MitTekiyoWriteList, so a write-failure message also lands here and is
        ' shown by Finally.
        Dim strMsg As String = ""       'メッセージ
        Dim i As Integer                '制御用
        Dim lstData As New List(Of MstDef.gtypBnr)
        ' One record variable is reused for every row and reset by Initialize at the start of each
        ' pass.
        Dim udtData As New MstDef.gtypBnr

        '初期化
        KousinMitTekiyo = -255

        ' Any path except the normal end leaves -255 as the result.
        Try

            ' The sheet is read inside Invoke because this routine runs on the worker thread. An
            ' exception thrown in the lambda comes back through Invoke into the Catch below.
            Me.Invoke(New MethodInvoker(Sub()
            With spdMaster.ActiveSheet
                ' The loop stops at RowCount - 2, so the last sheet row is never read. For
                ' example, with 5 rows only rows 0 to 3 are examined.
                For i = 0 To .RowCount - 2
                    ' Resetting per row keeps values from the previous row out of a row that takes
                    ' none of the branches.
                    udtData.Initialize()
                    'データ区分
                    If .Cells(i, m_trkCol).Text = "" Then
                        '新規(削除フラグがたっていなければ)
                        If CBool(.Cells(i, m_delCol).Value) = False Then
                            ' A row whose m_trkCol text is empty is treated as new. A new row that
                            ' is also marked for deletion gets no instruction here and is not
                            ' written.
                            udtData.KousinSiji = MstDef.defKousin.Add
                        End If
                    Else
                        '新規以外
                        '削除フラグが立っていたら
                        If CBool(.Cells(i, m_delCol).Value) = True Then
                            ' For an existing row the delete flag wins over the change flag. A row
                            ' marked both deleted and changed becomes Del.
                            udtData.KousinSiji = MstDef.defKousin.Del
                        Else
                            ' Only a change-column value of exactly 1 gives Upd. Any other value
                            ' leaves KousinSiji as Initialize set it.
                            If CInt(.Cells(i, m_chgCol).Value) = 1 Then udtData.KousinSiji = MstDef.defKousin.Upd
                        End If
                    End If

                    '更新データバッファ設定（更新要のデータのみとする）
                    If udtData.KousinSiji <> MstDef.defKousin.Skip Then
                        'コード
                        udtData.CD = .Cells(i, 2).Text
                        '削除以外ならデータ設定
                        If udtData.KousinSiji = MstDef.defKousin.Add Or udtData.KousinSiji = MstDef.defKousin.Upd Then
                            '名称
                            udtData.NM = .Cells(i, 3).Text
                            '最終更新日
                            udtData.MNT_YMD = ""
                            '更新者
                            udtData.INPMAN = FK01.gstrInpMan
                            '行変更カウンタ
                            udtData.CNTER = .Cells(i, 8).Value
                        End If
                        ' Only records whose KousinSiji is not Skip reach the list. Del records
                        ' carry just CD. Add and Upd records also carry the name, the updater and
                        ' the row counter from column 8, with MNT_YMD left empty.
                        lstData.Add(udtData)
                    End If
                Next

            End With
            End Sub))

            '更新対象があれば
            If MitTekiyoWriteList(lstData, strMsg) < C_NORMAL Then GoTo ErrorExit

            '正常終了
            KousinMitTekiyo = C_NORMAL
            ' Exit Function leaves through Finally. strMsg is still empty after a successful
            ' write, so no message box appears.
            Exit Function

' Reached when MitTekiyoWriteList returns below C_NORMAL. The result stays -255, and the message
' the writer put into strMsg is shown in Finally.
ErrorExit:

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod().ReflectedType.ToString() & vbCrLf & _
                        sf.GetMethod().Name
        Finally
            ' This also shows exceptions caught above. The message box runs on the
            ' BackgroundWorker thread, because bgWorkerKousin_DoWork calls this routine.
            If strMsg <> "" Then      'エラーメッセージあり？
                ' Shown for both write failures and exceptions. The return value alone tells the
                ' caller whether the save worked.
                MessageBox.Show(strMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try


    End Function
    ''' <summary>
    ''' 摘要(未摘要以外)マスタへ書込み
    ''' </summary>
    ''' <param name="PI_WriteData">書込み対象データ</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>０：正常、−２５５：エラー</returns>
    ''' <remarks></remarks>
    Private Function MitTekiyoWriteList(ByRef PI_WriteData As List(Of MstDef.gtypBnr), _
                                        ByRef PO_ErrMsg As String) As Integer

        ' Tracks whether m_clsMiTeki's transaction is open. Finally checks it together with the
        ' result before rolling back.
        Dim blnTrans As Boolean = Nothing    'トランザクション中フラグ
        Dim i As Integer                    'ループカウンタ
        Dim intRtn As Integer               '汎用リターンコード
        Dim udtData As MstDef.gtypBnr       '更新対象データ
        '初期化
        MitTekiyoWriteList = -255
        Try
            PO_ErrMsg = ""
            ' Read once before the loop, so every log line of this batch carries the same target
            ' master name.
            Dim strTaisyoNm As String = CStr(Me.Invoke(New Func(Of String)(Function() cboTaisyo.Text)))

            '更新データ無し？
            If PI_WriteData Is Nothing Then GoTo NoUpdate
            ' An empty list returns C_NORMAL without touching m_clsMiTeki's connection.
            If PI_WriteData.Count = 0 Then GoTo NoUpdate

            'トランザクション開始
            If m_clsMiTeki.m_Com01.BeginTrans() <> Com01Def.Com01Err.Ok Then
                ' This text reaches KousinMitTekiyo's strMsg through the ByRef parameter and is
                ' shown there.
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                GoTo EndSub
            End If
            blnTrans = True

            ' Each record makes at most one call on m_clsMiTeki, chosen by its KousinSiji.
            For i = 0 To PI_WriteData.Count - 1

                '更新する内容
                udtData = PI_WriteData.Item(i)

                '更新の対象外になっていない内容（更新区分が変更なし （defKousin.Skip）を除く）を更新
                Select Case udtData.KousinSiji

                    'SQL文を表す文字列の取得（Delete）
                    Case MstDef.defKousin.Del
                        FK01.FK01_WriteOpeLog("登録", "削除, 対象分類マスタ名: " & strTaisyoNm & ", コード：" & udtData.CD)
                        ' On failure the data class leaves its reason in PO_ErrMsg, and the loop
                        ' exits with the transaction still open for Finally to roll back.
                        intRtn = m_clsMiTeki.FncDelete(udtData.CD, False, PO_ErrMsg)
                        If intRtn <> C_NORMAL Then GoTo EndSub

                    'SQL文を表す文字列の取得（Insert）
                    Case MstDef.defKousin.Add
                        FK01.FK01_WriteOpeLog("登録", "追加, 対象分類マスタ名: " & strTaisyoNm & ", コード：" & udtData.CD)
                        ' Add records carry the name, INPMAN and CNTER that KousinMitTekiyo read
                        ' from the sheet.
                        intRtn = m_clsMiTeki.FncInsert(udtData, False, PO_ErrMsg)
                        If intRtn <> C_NORMAL Then GoTo EndSub

                    'SQL文を表す文字列の取得（Update）
                    Case MstDef.defKousin.Upd
                        FK01.FK01_WriteOpeLog("登録", "更新, 対象分類マスタ名: " & strTaisyoNm & ", コード：" & udtData.CD)
                        ' Update records carry the row counter from sheet column 8 together with
                        ' the new name.
                        intRtn = m_clsMiTeki.FncUpdate(udtData, False, PO_ErrMsg)
                        If intRtn <> C_NORMAL Then GoTo EndSub
                End Select
            Next

            'トランザクションコミット
            m_clsMiTeki.m_Com01.Commit()
            ' Without this reset, Finally would see an open transaction only if the result were
            ' also non-normal, which cannot happen after the line below runs.
            blnTrans = False

NoUpdate:
            '正常終了
            MitTekiyoWriteList = C_NORMAL
            ' Leaves with C_NORMAL, so Finally skips the rollback.
            Exit Function

            '終了
EndSub:
        Catch ex As Exception
            ' Frame 0 is this method, so the message names MitTekiyoWriteList whichever data-class
            ' call threw.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod().ReflectedType.ToString() & vbCrLf & _
                        sf.GetMethod().Name
        Finally
            'トランザクション中？
            If MitTekiyoWriteList <> C_NORMAL And blnTrans Then
                ' Undoes every Del, Add and Upd already applied in this batch, so a partial save
                ' is not kept.
                m_clsMiTeki.m_Com01.RollBack()
                blnTrans = False
            End If
        End Try

    End Function
    ''' <summary>
    ''' 摘要(仕訳入力データ)マスタへスプレッドの内容を更新
    ''' </summary>
    ''' <returns>C_NORMAL(0):正常、-255:エラー</returns>
    ''' <remarks></remarks>
    Private Function KousinTekiyou() As Integer

        ' Filled by TekiyouWriteList through ByRef or by the Catch below, and shown in Finally
        ' when not empty.
        Dim strMsg As String = ""       'メッセージ
        Dim i As Integer                '制御用
        ' Records use CLS_M08_Tekiyou.gtypTekiyou, which has NM1 and NM2 instead of NM, so this
        ' list goes to TekiyouWriteList.
        Dim lstData As New List(Of CLS_M08_Tekiyou.gtypTekiyou)
        Dim udtData As New CLS_M08_Tekiyou.gtypTekiyou

        '初期化
        KousinTekiyou = -255

        Try

            ' Reads the sheet on the UI thread. The loop variable and the record are captured by
            ' the lambda and filled there.
            Me.Invoke(New MethodInvoker(Sub()
            With spdMaster.ActiveSheet
                ' As in the other routines, the last sheet row is skipped. For example, RowCount 3
                ' reads rows 0 and 1.
                For i = 0 To .RowCount - 2
                    ' Clears the previous row's instruction and fields before this row is
                    ' classified.
                    udtData.Initialize()
                    'データ区分
                    If .Cells(i, m_trkCol).Text = "" Then
                        '新規(削除フラグがたっていなければ)
                        If CBool(.Cells(i, m_delCol).Value) = False Then
                            ' New row with the delete flag off: the record is inserted.
                            udtData.KousinSiji = MstDef.defKousin.Add
                        End If
                    Else
                        '新規以外
                        '削除フラグが立っていたら
                        If CBool(.Cells(i, m_delCol).Value) = True Then
                            ' Existing row with the delete flag on: the record is deleted by its
                            ' code.
                            udtData.KousinSiji = MstDef.defKousin.Del
                        Else
                            ' Existing row whose change column holds 1: the record is updated. Any
                            ' other value leaves the row out unless Initialize set something other
                            ' than Skip.
                            If CInt(.Cells(i, m_chgCol).Value) = 1 Then udtData.KousinSiji = MstDef.defKousin.Upd
                        End If
                    End If

                    '更新データバッファ設定（更新要のデータのみとする）
                    If udtData.KousinSiji <> MstDef.defKousin.Skip Then
                        'コード
                        udtData.CD = .Cells(i, 2).Text
                        '削除以外ならデータ設定
                        If udtData.KousinSiji = MstDef.defKousin.Add Or udtData.KousinSiji = MstDef.defKousin.Upd Then
                            '名称
                            udtData.NM1 = .Cells(i, 3).Text
                            '名称2
                            udtData.NM2 = .Cells(i, 4).Text
                            '最終更新日
                            udtData.MNT_YMD = ""
                            '更新者
                            udtData.INPMAN = FK01.gstrInpMan
                            '行変更カウンタ
                            udtData.CNTER = .Cells(i, 8).Value
                        End If
                        ' Del records carry only CD. Add and Upd records also carry NM1 from
                        ' column 3, NM2 from column 4 and CNTER from column 8.
                        lstData.Add(udtData)
                    End If
                Next

            End With
            End Sub))

            '更新対象があれば
            If TekiyouWriteList(lstData, strMsg) < C_NORMAL Then GoTo ErrorExit

            '正常終了
            KousinTekiyou = C_NORMAL
            ' Normal end. Finally still runs but shows nothing, because strMsg is empty.
            Exit Function

' Reached when TekiyouWriteList fails. The function returns -255, which DoWork copies to e.Result.
ErrorExit:

        Catch ex As Exception
            ' The trace names KousinTekiyou, not the lambda or the writer, because frame 0 is the
            ' current method.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod().ReflectedType.ToString() & vbCrLf & _
                        sf.GetMethod().Name
        Finally
            ' An empty strMsg means no failure was reported, so no box is shown.
            If strMsg <> "" Then      'エラーメッセージあり？
                MessageBox.Show(strMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try


    End Function
    ''' <summary>
    ''' 摘要(仕訳入力データ)マスタへ書込み
    ''' </summary>
    ''' <param name="PI_WriteData">書込み対象データ</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>０：正常、−２５５：エラー</returns>
    ''' <remarks></remarks>
    Private Function TekiyouWriteList(ByRef PI_WriteData As List(Of CLS_M08_Tekiyou.gtypTekiyou), _
                                        ByRef PO_ErrMsg As String) As Integer

        ' True only between a successful BeginTrans on m_clsTekiyou and its Commit.
        Dim blnTrans As Boolean = Nothing    'トランザクション中フラグ
        Dim i As Integer                    'ループカウンタ
        Dim intRtn As Integer               '汎用リターンコード
        Dim udtData As CLS_M08_Tekiyou.gtypTekiyou       '更新対象データ
        '初期化
        TekiyouWriteList = -255
        Try
            PO_ErrMsg = ""
            ' The combo text is fetched through Invoke because this runs on the worker thread; it
            ' labels each log line.
            Dim strTaisyoNm As String = CStr(Me.Invoke(New Func(Of String)(Function() cboTaisyo.Text)))

            '更新データ無し？
            If PI_WriteData Is Nothing Then GoTo NoUpdate
            ' Nothing to save still counts as success, and no transaction is started.
            If PI_WriteData.Count = 0 Then GoTo NoUpdate

            'トランザクション開始
            If m_clsTekiyou.m_Com01.BeginTrans() <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                ' Leaves with -255 and blnTrans False, so Finally makes no rollback call.
                GoTo EndSub
            End If
            blnTrans = True

            ' Applies the records one by one inside a single transaction on m_clsTekiyou.
            For i = 0 To PI_WriteData.Count - 1

                '更新する内容
                udtData = PI_WriteData.Item(i)

                '更新の対象外になっていない内容（更新区分が変更なし （defKousin.Skip）を除く）を更新
                Select Case udtData.KousinSiji

                    'SQL文を表す文字列の取得（Delete）
                    Case MstDef.defKousin.Del
                        FK01.FK01_WriteOpeLog("登録", "削除, 対象分類マスタ名: " & strTaisyoNm & ", コード：" & udtData.CD)
                        ' Delete by code only; any non-C_NORMAL return ends the batch.
                        intRtn = m_clsTekiyou.FncDelete(udtData.CD, False, PO_ErrMsg)
                        If intRtn <> C_NORMAL Then GoTo EndSub

                    'SQL文を表す文字列の取得（Insert）
                    Case MstDef.defKousin.Add
                        FK01.FK01_WriteOpeLog("登録", "追加, 対象分類マスタ名: " & strTaisyoNm & ", コード：" & udtData.CD)
                        ' Insert with the full gtypTekiyou record, including NM1 and NM2.
                        intRtn = m_clsTekiyou.FncInsert(udtData, False, PO_ErrMsg)
                        If intRtn <> C_NORMAL Then GoTo EndSub

                    'SQL文を表す文字列の取得（Update）
                    Case MstDef.defKousin.Upd
                        FK01.FK01_WriteOpeLog("登録", "更新, 対象分類マスタ名: " & strTaisyoNm & ", コード：" & udtData.CD)
                        ' Update with the full record; PO_ErrMsg receives the reason if it fails.
                        intRtn = m_clsTekiyou.FncUpdate(udtData, False, PO_ErrMsg)
                        If intRtn <> C_NORMAL Then GoTo EndSub
                End Select
            Next

            'トランザクションコミット
            m_clsTekiyou.m_Com01.Commit()
            ' Marks the transaction closed so the rollback check in Finally stays false.
            blnTrans = False

' Shared success exit for an empty list and for a committed batch.
NoUpdate:
            '正常終了
            TekiyouWriteList = C_NORMAL
            ' Exit Function still runs Finally, which sees C_NORMAL and does nothing.
            Exit Function

            '終了
EndSub:
        Catch ex As Exception
            ' Overwrites any message a data-class call already wrote with the exception text and
            ' this method's name.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod().ReflectedType.ToString() & vbCrLf & _
                        sf.GetMethod().Name
        Finally
            'トランザクション中？
            If TekiyouWriteList <> C_NORMAL And blnTrans Then
                ' Rolls back only when the result is not normal and BeginTrans had succeeded.
                m_clsTekiyou.m_Com01.RollBack()
                blnTrans = False
            End If
        End Try

    End Function
    ''' <summary>
    ''' 汎用備考へスプレッドの内容を更新
    ''' </summary>
    ''' <returns>C_NORMAL(0):正常、-255:エラー</returns>
    ''' <remarks></remarks>
    Private Function KousinBikou() As Integer

        ' Receives BikouWriteList's failure message through ByRef, or the exception text from
        ' Catch.
        Dim strMsg As String = ""       'メッセージ
        Dim i As Integer                '制御用
        ' Uses MstDef.gtypBnr like the other masters, but also fills NM2 from column 4.
        Dim lstData As New List(Of MstDef.gtypBnr)
        Dim udtData As New MstDef.gtypBnr

        '初期化
        KousinBikou = -255

        ' The result stays -255 unless the end of the Try block is reached after a successful
        ' write.
        Try

            '更新情報を取得
            Me.Invoke(New MethodInvoker(Sub()
            ' Runs inside Me.Invoke, so the sheet cells are read on the UI thread while the worker
            ' waits.
            With spdMaster.ActiveSheet
                ' Rows 0 through RowCount - 2; the final sheet row is not examined.
                For i = 0 To .RowCount - 2
                    ' Resets the reused record so a row that takes no branch carries nothing over.
                    udtData.Initialize()
                    'データ区分
                    If .Cells(i, m_trkCol).Text = "" Then
                        '新規(削除フラグがたっていなければ)
                        If CBool(.Cells(i, m_delCol).Value) = False Then
                            ' Empty m_trkCol text with the delete flag off marks an insert.
                            udtData.KousinSiji = MstDef.defKousin.Add
                        End If
                    Else
                        '新規以外
                        '削除フラグが立っていたら
                        If CBool(.Cells(i, m_delCol).Value) = True Then
                            ' Delete flag on for an existing row takes priority over its change
                            ' flag.
                            udtData.KousinSiji = MstDef.defKousin.Del
                        Else
                            ' Update only when the change column is exactly 1.
                            If CInt(.Cells(i, m_chgCol).Value) = 1 Then udtData.KousinSiji = MstDef.defKousin.Upd
                        End If
                    End If

                    '更新データバッファ設定（更新要のデータのみとする）
                    If udtData.KousinSiji <> MstDef.defKousin.Skip Then
                        'コード
                        udtData.CD = .Cells(i, 2).Text
                        '削除以外ならデータ設定
                        If udtData.KousinSiji = MstDef.defKousin.Add Or udtData.KousinSiji = MstDef.defKousin.Upd Then
                            '名称
                            udtData.NM = .Cells(i, 3).Text
                            '名称2
                            udtData.NM2 = .Cells(i, 4).Text
                            '最終更新日
                            udtData.MNT_YMD = ""
                            '更新者
                            udtData.INPMAN = FK01.gstrInpMan
                            '行変更カウンタ
                            udtData.CNTER = .Cells(i, 8).Value
                        End If
                        ' Del records hold only CD; Add and Upd also hold NM, NM2, INPMAN and
                        ' CNTER, with MNT_YMD empty.
                        lstData.Add(udtData)
                    End If
                Next

            End With
            End Sub))

            '更新対象があれば
            If BikouWriteList(lstData, strMsg) < C_NORMAL Then GoTo ErrorExit

            '正常終了
            KousinBikou = C_NORMAL
            ' Success path; Finally shows nothing because strMsg is empty.
            Exit Function

' Reached when BikouWriteList returns below C_NORMAL; its message is shown in Finally.
ErrorExit:

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ' Frame 0 of a new trace is KousinBikou, so that is the method named in the message.
            strMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod().ReflectedType.ToString() & vbCrLf & _
                        sf.GetMethod().Name
        Finally
            ' Covers both write failures and exceptions raised while reading the sheet.
            If strMsg <> "" Then      'エラーメッセージあり？
                MessageBox.Show(strMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try


    End Function
    ''' <summary>
    ''' 汎用備考へ書込み
    ''' </summary>
    ''' <param name="PI_WriteData">書込み対象データ</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>０：正常、−２５５：エラー</returns>
    ''' <remarks></remarks>
    Private Function BikouWriteList(ByRef PI_WriteData As List(Of MstDef.gtypBnr), _
                                        ByRef PO_ErrMsg As String) As Integer

        ' Guards the rollback in Finally so that it only follows a successful BeginTrans.
        Dim blnTrans As Boolean = Nothing    'トランザクション中フラグ
        Dim i As Integer                    'ループカウンタ
        Dim intRtn As Integer               '汎用リターンコード
        Dim udtData As MstDef.gtypBnr       '更新対象データ
        '初期化
        BikouWriteList = -255
        Try
            PO_ErrMsg = ""
            ' Read through Invoke so the combo box is accessed on the UI thread.
            Dim strTaisyoNm As String = CStr(Me.Invoke(New Func(Of String)(Function() cboTaisyo.Text)))

            '更新データ無し？
            If PI_WriteData Is Nothing Then GoTo NoUpdate
            ' No records means success without a transaction.
            If PI_WriteData.Count = 0 Then GoTo NoUpdate

            'トランザクション開始
            If m_clsBikou.m_Com01.BeginTrans() <> Com01Def.Com01Err.Ok Then
                ' Returned to KousinBikou through ByRef and shown in its message box.
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                GoTo EndSub
            End If
            blnTrans = True

            ' One data-class call per record, in sheet order, all inside one transaction.
            For i = 0 To PI_WriteData.Count - 1

                '更新する内容
                udtData = PI_WriteData.Item(i)

                '更新の対象外になっていない内容（更新区分が変更なし （defKousin.Skip）を除く）を更新
                Select Case udtData.KousinSiji

                    'SQL文を表す文字列の取得（Delete）
                    Case MstDef.defKousin.Del
                        FK01.FK01_WriteOpeLog("登録", "削除, 対象分類マスタ名: " & strTaisyoNm & ", コード：" & udtData.CD)
                        ' Each log line is written before its call, so the log can list changes
                        ' that were later rolled back.
                        intRtn = m_clsBikou.FncDelete(udtData.CD, False, PO_ErrMsg)
                        If intRtn <> C_NORMAL Then GoTo EndSub

                    'SQL文を表す文字列の取得（Insert）
                    Case MstDef.defKousin.Add
                        FK01.FK01_WriteOpeLog("登録", "追加, 対象分類マスタ名: " & strTaisyoNm & ", コード：" & udtData.CD)
                        ' A failed insert ends the loop; Finally then rolls back the earlier
                        ' records.
                        intRtn = m_clsBikou.FncInsert(udtData, False, PO_ErrMsg)
                        If intRtn <> C_NORMAL Then GoTo EndSub

                    'SQL文を表す文字列の取得（Update）
                    Case MstDef.defKousin.Upd
                        FK01.FK01_WriteOpeLog("登録", "更新, 対象分類マスタ名: " & strTaisyoNm & ", コード：" & udtData.CD)
                        ' The full record, including CNTER, is passed to FncUpdate.
                        intRtn = m_clsBikou.FncUpdate(udtData, False, PO_ErrMsg)
                        If intRtn <> C_NORMAL Then GoTo EndSub
                End Select
            Next

            'トランザクションコミット
            m_clsBikou.m_Com01.Commit()
            ' Cleared after Commit so Finally does not roll back.
            blnTrans = False

' Both the empty-list path and the committed path end here with C_NORMAL.
NoUpdate:
            '正常終了
            BikouWriteList = C_NORMAL
            ' Exit Function still passes through Finally.
            Exit Function

            '終了
EndSub:
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ' Replaces any earlier PO_ErrMsg text with the exception message and this method's
            ' name.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod().ReflectedType.ToString() & vbCrLf & _
                        sf.GetMethod().Name
        Finally
            'トランザクション中？
            If BikouWriteList <> C_NORMAL And blnTrans Then
                ' Undoes a batch that stopped part way, whether through GoTo EndSub or an
                ' exception.
                m_clsBikou.m_Com01.RollBack()
                blnTrans = False
            End If
        End Try

    End Function
    ''' <summary>
    ''' バックグランドワーカー更新担当
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub bgWorkerKousin_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerKousin.DoWork

        ' Holds an exception message only; failures reported by the Kousin routines are shown
        ' inside those routines.
        Dim strWork As String = ""
        ' Runs on the BackgroundWorker thread. Each Kousin routine reaches the UI through
        ' Me.Invoke.
        Try

            '初期化
            e.Result = -255
            ' Stays -255 when m_curTaisyo matches no Case, so e.Result reports an error.
            Dim intRtn As Integer = -255

            '対象によって更新関数を呼びます。
            Select Case m_curTaisyo

                ' The five customer-class targets share one routine, told apart by a number.
                Case enmTaisyo.TkBnr1, enmTaisyo.TkBnr2, enmTaisyo.TkBnr3, enmTaisyo.TkBnr4, enmTaisyo.TkBnr5
                    ' The offset from TkBnr1 plus one is converted implicitly to a string, so
                    ' TkBnr1 itself gives "1".
                    Dim strTaisyo As String = m_curTaisyo - enmTaisyo.TkBnr1 + 1
                    intRtn = KousinTokskBnr(strTaisyo)

                Case enmTaisyo.SkBnr1, enmTaisyo.SkBnr2, enmTaisyo.SkBnr3, enmTaisyo.SkBnr4, enmTaisyo.SkBnr5
                    ' Same numbering from SkBnr1 for the supplier-class targets.
                    Dim strTaisyo As String = m_curTaisyo - enmTaisyo.SkBnr1 + 1
                    intRtn = KousinSirskBnr(strTaisyo)

                Case enmTaisyo.SoBnr
                    intRtn = KousinSoukoBnr()

                Case enmTaisyo.Tiku
                    intRtn = KousinTiku()

                Case enmTaisyo.Tani
                    intRtn = KousinTani()

                Case enmTaisyo.Keisyo
                    intRtn = KousinKeisyo()

                Case enmTaisyo.MitTekiyo                             '未摘要
                    intRtn = KousinMitTekiyo()

                Case enmTaisyo.Tekiyou                             '摘要（複数）
                    intRtn = KousinTekiyou()

                ' Six product-class targets share KousinHinBnr, numbered from HnBnr1 in the same
                ' way.
                Case enmTaisyo.HnBnr1, enmTaisyo.HnBnr2, enmTaisyo.HnBnr3, enmTaisyo.HnBnr4, enmTaisyo.HnBnr5, enmTaisyo.HnBnr6
                    Dim strTaisyo As String = m_curTaisyo - enmTaisyo.HnBnr1 + 1
                    intRtn = KousinHinBnr(strTaisyo)

                Case enmTaisyo.Bikou                                 '汎用備考
                    intRtn = KousinBikou()

            End Select

            ' RunWorkerCompleted reads this value; -255 there sends the screen back to the top.
            e.Result = intRtn
            ' Skipped when an exception occurs, leaving e.Result at -255.
            Exit Sub

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strWork = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod().ReflectedType.ToString() & vbCrLf & _
                        sf.GetMethod().Name
        Finally
            ' An exception here is shown on the worker thread, and e.Result keeps -255.
            If strWork <> "" Then      'エラーメッセージあり？
                MessageBox.Show(strWork, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub
    ''' <summary>
    ''' バックグランドワーカー進捗
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub bgWorkerKousin_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkerKousin.ProgressChanged
        '今は進捗を表示しない、Start EndのみのASYC
    End Sub
    ''' <summary>
    ''' バックグランドワーカー完了時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub bgWorkerKousin_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerKousin.RunWorkerCompleted

        ' Filled by FK01_FncToTopGamenEx or by Catch, and shown in Finally when not empty.
        Dim strWork As String = ""
        ' Runs on the UI thread after DoWork finishes, so controls can be touched directly.
        Try

            '結果で分岐
            If CInt(e.Result) = -255 Then
                ' Only the value -255 leads here. Any other result, including other negative
                ' values, goes to the reload branch.
                FK01.FK01_FncToTopGamenEx(Handle, strWork)
            Else
                '一覧を再表示する（万が一他で触っていたら変わるため。）
                FncShowItiran(m_curTaisyo)
            End If

            ' Finally still runs, re-enabling the form and ending the progress display.
            Exit Sub

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ' Frame 0 is this handler, so the message names RunWorkerCompleted.
            strWork = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod().ReflectedType.ToString() & vbCrLf & _
                        sf.GetMethod().Name
        Finally
            ' Runs on success, failure and exception alike, so the form never stays disabled after
            ' a save.
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            '処理中アニメ　終了表示する
            Ani_ProgressRev1.EndDsp()

            ' Shown after the form is re-enabled and the progress animation has ended.
            If strWork <> "" Then      'エラーメッセージあり？
                MessageBox.Show(strWork, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' ダミーテキストからＫｅｙDown
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtInputDummy_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtItiranNm.KeyDown, txtItiranCd.KeyDown, txtItiranNm2.KeyDown

        ' Hands KeyDown from txtItiranNm, txtItiranCd and txtItiranNm2 to FncItiranKeyDown with
        ' the original sender and event arguments.
        FncItiranKeyDown(sender, e)

    End Sub
End Class
