' Runs the background-worker side of the production search form: turning finished search results
' into grid rows, and polling a table of active programs until a given program registers a handle.
' Each worker's DoWork side reports -255 for failure or 0 for success through e.Result, and places
' any error text in the shared field m_sBgErrMsg. The matching completed handler reads both values
' on the UI thread. Both completed handlers re-enable the form on every path and show any error
' message last. ReadPgHandle and CheckHyojiPG return status codes, with 0 for success, 15 for not
' found or shown, and -255 for error, and report errors through a ByRef message.
Partial Public Class ProductionSearchForm
    Inherits System.Windows.Forms.Form

#Region "定数"

#End Region
#Region "メンバー変数"

#End Region
#Region "コントロール"
#End Region
    ''' <summary>
    ''' 検索処理終了
    ''' </summary>
    ''' <param name="e">ワーカースレッドの結果</param>
    Private Sub bgwKnsk_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwKnsk.RunWorkerCompleted

        Dim sMsg As String
        Dim bSuccessful As Boolean

        sMsg = ""
        bSuccessful = False

        Try
            ' -255 marks worker failure. Exit Sub still runs the Finally block, so with
            ' bSuccessful False the grid is cleared and the message is shown.
            If CInt(e.Result) = -255 Then
                If m_sBgErrMsg <> "" Then
                    sMsg = m_sBgErrMsg
                Else
                    sMsg = "バックグラウンド処理でエラーが発生しました。"
                End If

                '異常の場合
                Exit Sub
            End If

            Dim nIdx As Integer
            Dim dr As DataRow

            '先頭行解除
            spd1_Main.RowCount = 0
            ' A cap of 0 means no limit. For example, with a cap of 100 and 250 rows, only the
            ' first 100 rows are shown.
            If gunyDEN_SEARCH_TOP <> 0 AndAlso m_ds.Tables(0).Rows.Count > gunyDEN_SEARCH_TOP Then
                spd1_Main.RowCount = gunyDEN_SEARCH_TOP
            Else
                spd1_Main.RowCount = m_ds.Tables(0).Rows.Count
            End If

            'データセット→スプレッドシート
            For nIdx = 0 To spd1_Main.RowCount - 1
                dr = m_ds.Tables(0).Rows(nIdx)

                '仮登録
                If CInt(dr("LOG_FL")) = 0 Then
                    spd1_Main.Cells(nIdx, 0).Value = ""
                Else
                    spd1_Main.Cells(nIdx, 0).Value = "■"
                End If

                spd1_Main.Cells(nIdx, 1).Value = CStr(dr("DEN_NO"))
                spd1_Main.Cells(nIdx, 2).Value = Com06_DayFmt(CStr(dr("DEN_YMD")))
                spd1_Main.Cells(nIdx, 3).Value = CStr(dr("KANSEIHIN_CD"))
                spd1_Main.Cells(nIdx, 4).Value = CStr(dr("KANSEIHIN_NM1"))
                spd1_Main.Cells(nIdx, 5).Value = CStr(dr("TAN_RM"))
                ' These conversions throw on DBNull or non-numeric values. The Catch records the
                ' message and the Finally block clears the grid.
                spd1_Main.Cells(nIdx, 6).Value = CDec(dr("KIN"))
                spd1_Main.Cells(nIdx, 7).Value = CDec(dr("SUR"))
                spd1_Main.Cells(nIdx, 8).Value = CDec(dr("JUR"))
                spd1_Main.Cells(nIdx, 9).Value = CInt(dr("LINE_CNT"))
                spd1_Main.Cells(nIdx, 10).Value = CStr(dr("INPMAN_RM"))
                spd1_Main.Cells(nIdx, 11).Value = CStr(dr("CHG_YMD"))
            Next

            With spd1_Main
                If .RowCount > 0 Then
                    ' In multi-select mode every row is selected and no single row is made active.
                    If m_InitialCond.CanMultiSelect = True Then
                        SelectRowsAllOrNone(True)
                    Else
                        '選択行が設定されていない、または、強制表示PGから来た場合は「先頭行」を選択する
                        If m_RefreshOnly_On_Knsk = False OrElse m_nSelectRowIdx < 0 Then
                            m_nSelectRowIdx = 0
                        End If
                        .SetActiveCell(m_nSelectRowIdx, 0)
                        ' Scrolls ProductSpread so that the active cell is visible at the nearest
                        ' edge.
                        ProductSpread.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)
                        .SetActiveCell(m_nSelectRowIdx, 0)
                    End If
                End If
            End With

            ' Select is enabled only when at least one row was loaded.
            Me.btnSelect.Enabled = (spd1_Main.RowCount > 0)
            bSuccessful = True

        Catch ex As Exception
            ' Frame 0 is this handler, so the message ends with its declaring type and method
            ' name.
            Dim oSf As StackFrame = New StackTrace().GetFrame(0)
            sMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & oSf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & oSf.GetMethod.Name
        Finally
            Try
                ' On any failure the grid, dataset, SQL and Select button are reset. This keeps a
                ' later selection from acting on partial or stale results.
                If bSuccessful = False Then
                    spd1_Main.RowCount = 0
                    m_ds = Nothing
                    m_sSql = ""
                    Me.btnSelect.Enabled = False
                End If
            Catch ex As Exception
            End Try

            ' Runs on success, failure and early exit alike, so the form is never left disabled
            ' after the worker finishes.
            Me.Enabled = True
            Me.Show()

            'フォーカスセット
            Try
                If spd1_Main.RowCount > 0 Then
                    Me.ProductSpread.Focus()
                Else
                    ' With no rows, focus moves forward from the condition panel, wrapping if
                    ' needed and counting only tab stops in nested controls.
                    Me.SelectNextControl(Me.pnlJoken1, True, True, True, True)
                    Me.ActiveControl.Focus()
                End If
            Catch ex As Exception
            End Try

            'エラーがある場合
            If sMsg <> "" Then
                ' Shown after the form is re-enabled and focused, so the dialog has a usable owner
                ' state.
                MessageBox.Show(sMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' 画面リフレッシュ開始
    ''' </summary>
    Private Sub bgwKick_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwKick.DoWork

        Try
            ' Preset to failure, so the error Exit Sub or an exception both leave -255 for the
            ' completed handler.
            e.Result = -255
            m_sBgErrMsg = ""

            Dim nRet As Integer
            Dim nInvCnt As Integer

            nInvCnt = 0

            'PG起動ハンドルの取得
            While True
                '少し待つ
                'SleepAPI使用
                Sleep(100)

                ' Polls every 100 ms. The result depends only on whether a row with a nonzero HWND
                ' exists for this PG ID, terminal and company.
                nRet = ReadPgHandle(C_PRDDSP_PGID, m_sBgErrMsg)
                '有の場合
                If nRet = 0 Then
                    Exit While
                End If
                ' 15 means no matching row. After 501 misses, roughly 50 seconds, the loop stops
                ' and the result becomes 0. Any other code leaves -255 with ReadPgHandle's
                ' message.
                If nRet = 15 Then
                    nInvCnt = nInvCnt + 1
                    If nInvCnt > 500 Then
                        Exit While
                    End If
                    '継続
                    Continue While
                End If
                '異常
                Exit Sub
            End While

            e.Result = 0

        Catch ex As Exception
            Dim oSf As StackFrame = New StackTrace().GetFrame(0)
            m_sBgErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & oSf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & oSf.GetMethod.Name
        End Try
    End Sub
    ''' <summary>
    ''' 画面リフレッシュ途中経過
    ''' </summary>
    Private Sub bgwKick_ProgressChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwKick.ProgressChanged

    End Sub
    ''' <summary>
    ''' 画面リフレッシュ終了
    ''' </summary>
    ''' <param name="e">ワーカースレッドの結果</param>
    Private Sub bgwKick_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwKick.RunWorkerCompleted

        Dim sMsg As String

        sMsg = ""

        Try
            ' Any nonzero result counts as an error, including the preset -255.
            If CInt(e.Result) <> 0 Then
                If m_sBgErrMsg <> "" Then
                    sMsg = m_sBgErrMsg
                Else
                    sMsg = "バックグラウンド処理でエラーが発生しました。"
                End If
            End If
        Catch ex As Exception
            'エラーが起きた場合エラー内容を格納
            Dim oSf As StackFrame = New StackTrace().GetFrame(0)
            sMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & oSf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & oSf.GetMethod.Name
        Finally
            '前面処理後、処理を有効にする
            Me.Enabled = True
            'エラーがある場合
            If sMsg <> "" Then
                MessageBox.Show(sMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#Region "補助関数"
    ''' <summary>
    ''' 重複チェック　(生産伝票検索、生産伝票照会)
    ''' </summary>
    ''' <param name="PI_TargetPgId">PG_ID</param>
    ''' <param name="PI_TargetPgNm">確認文書表示用　プログラムの日本語名</param>
    ''' <param name="PI_SyoriNm">処理名 (ログにも使用する)</param>
    ''' <returns>0:表示していない -255:エラーまたはキャンセル</returns>
    Private Function CheckHyojiPG(ByVal PI_TargetPgId As String, ByVal PI_TargetPgNm As String, ByVal PI_SyoriNm As String, ByRef PO_ErrMsg As String) As Integer

        Const PROC_NAME As String = "CheckHyojiPG"

        Dim ret As Integer
        ' Starts at -255, so every Exit Function other than the one after the loop reports error
        ' or cancel.
        CheckHyojiPG = -255

        Dim dspHwnd As IntPtr
        Dim sMsg As String

        Try
            PO_ErrMsg = ""

            Do While True

                ' A return of 0 ends the loop with success. A return of 15 fills dspHwnd, which is
                ' passed to FK01_FncToTopGamen.
                ret = FK01_FncCheckHyojiPG(PI_TargetPgId, dspHwnd, PO_ErrMsg)
                If ret = 0 Then
                    Exit Do

                ElseIf ret = 15 Then

                    'メニュー起動
                    ret = FK01_FncToTopGamen(dspHwnd, PO_ErrMsg)
                    If ret < 0 Then
                        Exit Function
                    End If

                    sMsg = PI_TargetPgNm & "画面は表示中です。" & PI_TargetPgNm & "画面を閉じてからOKボタンをクリックしてください。" & ControlChars.CrLf & _
                    PI_SyoriNm & "をしない場合は「キャンセル」をクリックしてください"

                    ' OK loops back and checks again, so the prompt repeats until the check
                    ' returns 0. Cancel returns -255 with no message.
                    If MessageBox.Show(sMsg, C_GAMEN_NAME, MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Cancel Then
                        Exit Function
                    End If
                Else
                    ' Any other code returns -255, keeping the message set by the check.
                    Exit Function
                End If
            Loop

            CheckHyojiPG = 0
            Exit Function

        Catch ex As Exception
            Dim oSf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & oSf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & oSf.GetMethod.Name
        End Try
    End Function
    ''' <summary>
    ''' 起動PGテーブルの読込み
    ''' </summary>
    ''' <param name="PI_PgId">PGID</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:正常, 15:該当データなし, -255:エラー</returns>
    Private Function ReadPgHandle(ByVal PI_PgId As String, ByRef PO_ErrMsg As String) As Integer
        Const PROC_NAME As String = "ReadPgHandle"

        ReadPgHandle = -255

        Dim sSql As String
        Dim ds As DataSet = Nothing

        Try
            PO_ErrMsg = ""
            ' The ID is trimmed first, so an all-blank ID is rejected as missing.
            PI_PgId = Trim(PI_PgId)
            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Exit Function
            End If

            sSql = ""
            sSql = sSql & "SELECT HWND "
            sSql = sSql & "FROM C14_ACTIVE_PG "
            sSql = sSql & "WHERE "
            sSql = sSql & " HWND <> 0 AND "
            ' Single quotes are doubled so each value stays inside its SQL string literal.
            sSql = sSql & " PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            sSql = sSql & " TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND "
            sSql = sSql & " KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            ds = New DataSet
            Dim ret As Com01Def.Com01Err = gcnnMain.ExecuteAdapter(sSql, ds, "")
            If ret <> Com01Def.Com01Err.Ok Then
                ' Only the Inv status maps to 15. Any other non-Ok status gives -255 and a fixed
                ' message.
                If ret = Com01Def.Com01Err.Inv Then
                    ReadPgHandle = 15
                Else
                    PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                End If
                Exit Function
            End If

            ' Only the status is returned. The fetched HWND rows are discarded when the dataset is
            ' disposed.
            ReadPgHandle = 0
            Exit Function
        Catch ex As Exception
            Dim oSf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & oSf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & oSf.GetMethod.Name
        Finally
            Try
                ' Disposes the dataset on every path. Errors during cleanup are swallowed so they
                ' cannot replace the function's result.
                If Not ds Is Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try
    End Function

#End Region
End Class
