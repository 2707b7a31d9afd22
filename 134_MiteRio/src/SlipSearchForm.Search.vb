' Runs the slip search screen's search, row selection and detail-screen launch. ErrCheck_Joken
' trims and range-checks the condition inputs and copies them into FK03Nsk.m_JokenFk03Nsk.
' SearchData then builds m_sSql and starts bgwKnsk: its DoWork fills m_ds, and its completion
' handler copies the rows into spd1_Main. SelectData and ShowSlipDetail read m_ds by grid row
' index, so grid row N must stay table row N. While a background worker runs the form stays
' disabled, and only that worker's completion handler enables it again; m_sBgErrMsg carries error
' text from the worker threads to those handlers.
Option Strict On
Option Explicit On

Partial Public Class SlipSearchForm
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Returns 0 when the conditions pass and have been copied into the shared condition object,
    ''' otherwise -255. On a range error PO_FocusCtl is set to the "to" box at fault and PO_ErrMsg
    ''' holds the message. On an exception PO_FocusCtl stays Nothing and PO_ErrMsg holds the
    ''' exception text.
    ''' </summary>
    Private Function ErrCheck_Joken(ByRef PO_FocusCtl As System.Windows.Forms.Control, _
                                    ByRef PO_ErrMsg As String) As Integer
        Dim RtCode As Integer = -255

        Try
            ' The outputs are reset first, so a caller never sees a focus target or message left
            ' over from an earlier call.
            PO_FocusCtl = Nothing
            PO_ErrMsg = ""

            '値は前後に空白を持たせないようにトリム
            With Me.txtNyuSoukoCd
                ' Trimmed text is written back to each box, so the user sees the value that was
                ' used, and every later read in this method gets the trimmed text.
                .Text = .Text.Trim
            End With
            With Me.txtSyuSoukoCd
                .Text = .Text.Trim
            End With
            With Me.txtDenNo_Fr
                .Text = .Text.Trim
            End With
            With Me.txtDenNo_To
                .Text = .Text.Trim
            End With
            With Me.txtBukaCd
                .Text = .Text.Trim
            End With
            With Me.txtTanCd
                .Text = .Text.Trim
            End With
            With Me.txtTekiNm_Like
                .Text = .Text.Trim
            End With
            With Me.txtBikou_Like
                .Text = .Text.Trim
            End With
            With Me.txtHinCd
                .Text = .Text.Trim
            End With
            With Me.txtHinNm_Like
                .Text = .Text.Trim
            End With
            With Me.txtHinBnrCd1
                .Text = .Text.Trim
            End With
            With Me.txtInpmanCd
                .Text = .Text.Trim
            End With

            '入庫日
            If Trim(Me.txtInYmd_Fr.Text) <> "" AndAlso Trim(Me.txtInYmd_To.Text) <> "" Then
                ' Dates are compared as strings, not as dates. This orders correctly only when
                ' both boxes hold the same fixed-width digit format. Either side left blank skips
                ' the check, which gives an open-ended range.
                If Me.txtInYmd_Fr.Text > Me.txtInYmd_To.Text Then
                    PO_ErrMsg = "入庫日の範囲指定が不正です。"
                    PO_FocusCtl = Me.txtInYmd_To
                    Exit Try
                End If
            End If

            '出庫日
            If Trim(Me.txtOutYmd_Fr.Text) <> "" AndAlso Trim(Me.txtOutYmd_To.Text) <> "" Then
                If Me.txtOutYmd_Fr.Text > Me.txtOutYmd_To.Text Then
                    PO_ErrMsg = "出庫日の範囲指定が不正です。"
                    PO_FocusCtl = Me.txtOutYmd_To
                    Exit Try
                End If
            End If

            '伝票日付
            If Trim(Me.txtNshYmd_Fr.Text) <> "" AndAlso Trim(Me.txtNshYmd_To.Text) <> "" Then
                If Me.txtNshYmd_Fr.Text > Me.txtNshYmd_To.Text Then
                    PO_ErrMsg = "伝票日付の範囲指定が不正です。"
                    PO_FocusCtl = Me.txtNshYmd_To
                    Exit Try
                End If
            End If

            '伝票No
            If Me.txtDenNo_Fr.Text <> "" AndAlso Me.txtDenNo_To.Text <> "" Then
                ' Slip numbers are compared as integers because string order would fail: "9" >
                ' "10" as text, but CInt gives 9 < 10. Non-numeric text makes CInt throw, and the
                ' Catch turns that into an exception message with no focus target.
                If CInt(Me.txtDenNo_Fr.Text) > CInt(Me.txtDenNo_To.Text) Then
                    PO_ErrMsg = "伝票Noの範囲指定が不正です。"
                    PO_FocusCtl = Me.txtDenNo_To
                    Exit Try
                End If
            End If

            '入庫日
            If Trim(Me.txtInYmd_Fr.Text) <> "" AndAlso Trim(Me.txtInYmd_To.Text) <> "" Then
                If Me.txtInYmd_Fr.Text > Me.txtInYmd_To.Text Then
                    PO_ErrMsg = "入庫日の範囲指定が不正です。"
                    PO_FocusCtl = Me.txtInYmd_To
                    Exit Try
                End If
            End If

            '出庫日
            If Trim(Me.txtOutYmd_Fr.Text) <> "" AndAlso Trim(Me.txtOutYmd_To.Text) <> "" Then
                If Me.txtOutYmd_Fr.Text > Me.txtOutYmd_To.Text Then
                    PO_ErrMsg = "出庫日の範囲指定が不正です。"
                    PO_FocusCtl = Me.txtOutYmd_To
                    Exit Try
                End If
            End If

            ' Only reached when every range check passed. SearchData calls MakeSqlRead_FK03Nsk
            ' right after this method returns 0.
            With FK03Nsk.m_JokenFk03Nsk
                ' Initialize runs first so that any field not assigned below, such as DENKU_CD or
                ' BusinessCode when a combo is at index 0, keeps its reset value and not the one
                ' from the previous search.
                .Initialize()
                .IN_YMD_from = Me.txtInYmd_Fr.Text
                .InDateTo = Me.txtInYmd_To.Text
                .OUT_YMD_from = Me.txtOutYmd_Fr.Text
                .OUT_YMD_to = Me.txtOutYmd_To.Text
                .DEN_YMD_from = Me.txtNshYmd_Fr.Text
                .SlipDateTo = Me.txtNshYmd_To.Text
                .DEN_NO_from = Me.txtDenNo_Fr.Text
                .SlipNoTo = Me.txtDenNo_To.Text
                ' Index 0 of the combo means no filter. Any other entry supplies its Tag as the
                ' code.
                If Me.cboNskKbn.SelectedIndex > 0 Then
                    .DENKU_CD = Trim(CStr(Me.cboNskKbn.SelectedItem.Tag))
                End If
                .InWarehouseCode = Trim(Me.txtNyuSoukoCd.Text)
                .SYUSOUKO_CD = Trim(Me.txtSyuSoukoCd.Text)
                .LastChgYmd_from = Me.txtLastChgYmd_Fr.Text

                If Me.cboJigyou.SelectedIndex > 0 Then
                    .BusinessCode = Trim(CStr(Me.cboJigyou.SelectedItem.Tag))
                End If
                .BUKA_CD = Trim(Me.txtBukaCd.Text)
                .TAN_CD = Trim(Me.txtTanCd.Text)
                .TEKI_NM_like = Trim(Me.txtTekiNm_Like.Text)
                .ItemCode = Trim(Me.txtHinCd.Text)
                .HIN_NM1_like = Trim(Me.txtHinNm_Like.Text)
                .LotNo = Me.txtLotNo.Text.Trim
                .LOT_RENBAN = Me.txtLotRenban.Text.Trim
                .BIKOU_like = Trim(Me.txtBikou_Like.Text)

                .MARK_on = Me.chkMarkAri.Checked
                .MARK_off = Me.chkMarkNasi.Checked
                .INPMAN = Trim(Me.txtInpmanCd.Text)

                ' A limit of 0 means fetch everything. Any non-zero limit turns topN on.
                If FK01.gunyDEN_SEARCH_TOP = 0 Then          '上位Ｎ(10,50,100,全て)件取得
                    .topN = False
                Else
                    .topN = True
                End If

                .LogData_Include = Me.radLogData_Include.Checked
                ' Slip date wins over change date. When neither radio is checked, the sort falls
                ' back to slip number.
                If Me.radSortField_DenYmd.Checked Then
                    .SortField = FK03Nsk.genmFK03NskSort.SlipDate
                ElseIf Me.radSortField_ChgYmd.Checked Then
                    .SortField = FK03Nsk.genmFK03NskSort.ChangeDate
                Else
                    .SortField = FK03Nsk.genmFK03NskSort.SlipNo
                End If

                ' Ascending is the default; descending is used only when the descending radio is
                ' checked.
                If Me.radSortOrder_Desc.Checked Then
                    .SortAsc = False
                Else
                    .SortAsc = True
                End If
            End With

            ' The return code becomes 0 only after the condition object is fully filled.
            RtCode = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim CurrentStackFrame As StackFrame = st.GetFrame(0)
            ' The message combines the exception text with the type and method names taken from
            ' the current stack frame. The other handlers in this file use the same pattern.
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + CurrentStackFrame.GetMethod.ReflectedType.ToString + vbCrLf + CurrentStackFrame.GetMethod.Name
        End Try

        ErrCheck_Joken = RtCode
    End Function

    ''' <summary>
    ''' PI_RefreshOnly re-runs the previous m_sSql without validating or rebuilding it, which keeps
    ''' the user's last search when the list is refreshed. If bgwKnsk starts, the form stays
    ''' disabled here, and bgwKnsk_RunWorkerCompleted enables it again.
    ''' </summary>
    Private Sub SearchData(Optional ByVal PI_RefreshOnly As Boolean = False)
        Dim strErrmsg As String = ""
        Dim FocusCtl As System.Windows.Forms.Control = Nothing
        Dim blnSearchExecuted As Boolean = False

        Try
            Me.Enabled = False

            ' The flag is kept in a field because the completion handler reads it later to decide
            ' which row to reselect.
            m_RefreshOnly_On_Knsk = PI_RefreshOnly      'データ表示中に再表示要求
            ' The grid is cleared before the new query runs, so a failed search leaves no stale
            ' rows behind.
            Me.spd1_Main.RowCount = 0

            If m_RefreshOnly_On_Knsk = False Then
                If ErrCheck_Joken(FocusCtl, strErrmsg) <> 0 Then
                    Exit Try
                Else
                    If FK03Nsk.MakeSqlRead_FK03Nsk(m_sSql, strErrmsg) <> 0 Then Exit Try
                End If
            End If

            ' Example: a limit of 1000 shows "上位1,000件まで表示", and 0 clears the label.
            If FK01.gunyDEN_SEARCH_TOP = 0 Then
                lblSrsrchTop.Text = ""
            Else
                lblSrsrchTop.Text = "上位" + FK01.gunyDEN_SEARCH_TOP.ToString("#,##0") + "件まで表示"
            End If

            ' A fresh DataSet is created for every run, so the worker never adds rows to tables
            ' from an earlier result.
            If m_ds IsNot Nothing Then
                m_ds.Dispose()
                m_ds = Nothing
            End If
            m_ds = New DataSet

            ' The call returns at once. From here on, the completion handler owns re-enabling the
            ' form and reporting errors.
            bgwKnsk.RunWorkerAsync()
            blnSearchExecuted = True

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim CurrentStackFrame As StackFrame = st.GetFrame(0)
            strErrmsg = ex.Message + vbCrLf + vbCrLf + CurrentStackFrame.GetMethod.ReflectedType.ToString + vbCrLf + CurrentStackFrame.GetMethod.Name
        Finally
            ' This cleanup runs only when the worker did not start, so it never races with
            ' bgwKnsk.
            If blnSearchExecuted = False Then
                Try
                    Me.spd1_Main.RowCount = 0
                    m_ds = Nothing
                    m_sSql = ""
                    btnSelect.Enabled = False
                Catch ex As Exception
                End Try

                Me.Enabled = True
                Try
                    If FocusCtl IsNot Nothing Then
                        ' If the bad control sits on the second condition panel and that panel is
                        ' hidden, it is shown first so the control can receive focus. A parent
                        ' name shorter than nine characters throws here, and the surrounding Try
                        ' swallows it.
                        If FocusCtl.Parent.Name.Substring(0, 9) = "pnlJoken2" AndAlso m_IsDispJoken2 = False Then
                            DispJoken2(True)
                        End If

                        If FocusCtl.Enabled Then FocusCtl.Focus()
                    End If
                    FocusCtl = Nothing
                Catch ex As Exception
                End Try

                ' This dialog also covers the case where validation failed without an exception.
                If strErrmsg <> "" Then
                    MessageBox.Show(strErrmsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If
        End Try
    End Sub

    ''' <summary>
    ''' True selects the whole grid as one block from cell (0,0) across all rows and columns. False
    ''' only clears the selection. An empty grid ends up with no selection.
    ''' </summary>
    Private Sub SelectRowsAllOrNone(ByVal PI_Select As Boolean)
        Dim strErrmsg As String = ""

        Try
            With Me.spd1_Main
                If PI_Select Then
                    .Models.Selection.ClearSelection()
                    If .RowCount > 0 Then
                        .Models.Selection.AddSelection(0, 0, .RowCount, .ColumnCount)
                    End If
                Else
                    .Models.Selection.ClearSelection()
                End If
            End With

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim CurrentStackFrame As StackFrame = st.GetFrame(0)
            strErrmsg = ex.Message + vbCrLf + vbCrLf + CurrentStackFrame.GetMethod.ReflectedType.ToString + vbCrLf + CurrentStackFrame.GetMethod.Name

        Finally
            If strErrmsg <> "" Then
                MessageBox.Show(strErrmsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Fills FK03Nsk.m_SansyoInfo.SelectedList from the grid and closes the form only when at least
    ''' one row was taken. If nothing is selected, the form stays open and IsSelected is left
    ''' untouched.
    ''' </summary>
    Private Sub SelectData()
        Dim strErrmsg As String = ""
        Dim objSel As FK03Nsk.WarehouseSlipRow

        objSel = New FK03Nsk.WarehouseSlipRow

        Try
            ' The list is cleared before every attempt, so a selection that ends up empty leaves
            ' the list empty.
            FK03Nsk.m_SansyoInfo.SelectedList.Clear()
            If m_InitialCond.CanMultiSelect Then
                ' In multi-select mode every selected range counts. A missing result set or no
                ' selection ends the method quietly, without a message.
                If m_ds Is Nothing OrElse (m_ds.Tables.Count = 0) OrElse (m_ds.Tables(0).Rows.Count = 0) OrElse (Me.spd1_Main.SelectionCount = 0) Then
                    Exit Try
                End If
                For Each sel_range As FarPoint.Win.Spread.Model.CellRange In Me.spd1_Main.GetSelections
                    ' Each grid row index maps directly to the same index in m_ds.Tables(0),
                    ' because the completion handler filled the grid in table order. Example: a
                    ' range starting at Row 3 with RowCount 2 takes table rows 3 and 4.
                    For ii As Integer = sel_range.Row To sel_range.Row + sel_range.RowCount - 1
                        FK03Nsk.SetToStruct(m_ds.Tables(0).Rows(ii), objSel)
                        FK03Nsk.m_SansyoInfo.SelectedList.Add(objSel)
                    Next
                Next
            Else
                If m_ds Is Nothing OrElse (m_ds.Tables.Count = 0) OrElse (m_ds.Tables(0).Rows.Count = 0) OrElse (Me.spd1_Main.ActiveRowIndex < 0) Then
                    Exit Try
                End If
                ' In single-select mode only the active row is taken, whatever else is
                ' highlighted.
                FK03Nsk.SetToStruct(m_ds.Tables(0).Rows(Me.spd1_Main.ActiveRowIndex), objSel)
                FK03Nsk.m_SansyoInfo.SelectedList.Add(objSel)
            End If
            ' IsSelected is set before Close, so whatever reads m_SansyoInfo after the form closes
            ' sees the flag.
            If FK03Nsk.m_SansyoInfo.SelectedList.Count > 0 Then
                FK03Nsk.m_SansyoInfo.IsSelected = True
                Me.Close()
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim CurrentStackFrame As StackFrame = st.GetFrame(0)
            strErrmsg = ex.Message + vbCrLf + vbCrLf + CurrentStackFrame.GetMethod.ReflectedType.ToString + vbCrLf + CurrentStackFrame.GetMethod.Name

        Finally
            If strErrmsg <> "" Then
                MessageBox.Show(strErrmsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Opens the detail program for the active row. The steps run in order: wait until that screen
    ''' is closed, bring this window to the front, register the program ID, start the process, then
    ''' poll in bgwKick. On success the form stays disabled until bgwKick_RunWorkerCompleted enables
    ''' it again.
    ''' </summary>
    Private Sub ShowSlipDetail()
        Dim strErrmsg As String = ""
        Dim nRtn As Integer
        Dim strDataNo As String = ""
        Dim strProcess_Name As String = ""
        Dim strAgmt As String = ""
        Dim strPG_ID As String = ""
        Dim strPG_NM As String = ""

        Dim prcComplete As Boolean = False
        Dim chkComplete As Boolean = False
        Dim kickComplete As Boolean = False
        Dim hWnd As IntPtr

        Try
            Me.Enabled = False

            If m_ds Is Nothing OrElse (m_ds.Tables.Count = 0) OrElse (m_ds.Tables(0).Rows.Count = 0) OrElse (Me.spd1_Main.ActiveRowIndex < 0) Then
                Exit Try
            End If

            ' DATA_NO of the active row is the only row value passed to the child process.
            strDataNo = CStr(m_ds.Tables(0).Rows(Me.spd1_Main.ActiveRowIndex).Item("DATA_NO"))

            Call Com05.Com05_PathBuild(FK01.gstrExeDirNm, C_NSKDSP_EXENAME, strProcess_Name)
            ' Arguments are separated by spaces: company, input user, terminal, terminal name, 0,
            ' then the data number. A terminal name that contains a space would therefore split
            ' into extra arguments.
            strAgmt = FK01.gstrKaiCd & " " & FK01.gstrInpMan & " " & FK01.gstrTanmatu & " " & FK01.gstrTanmatuName & " " & 0 & " " & strDataNo

            ' Nonzero means the user cancelled or the check failed, and any message is shown in
            ' Finally.
            If CheckHyojiPG(C_NSKDSP_PGID, "入出庫参照", "詳細表示", strErrmsg) <> 0 Then Exit Try

            hWnd = Me.Handle
            If FK01.FK01_FncToTopGamen(hWnd, strErrmsg) < 0 Then
                Exit Try
            End If

            ' A positive return means another terminal holds the program ID, so a specific message
            ' replaces whatever the call set. A negative return keeps the call's own message.
            nRtn = FK01.FK01_FncEntry_PGID(C_NSKDSP_PGID, strPG_ID, strPG_NM, strErrmsg, False)
            If nRtn <> 0 Then
                If nRtn > 0 Then
                    strErrmsg = "他の端末で 『" + strPG_NM + "』 が起動されているため、" + vbCrLf + _
                             "この端末で 『入出庫参照』 を起動することはできません。"
                End If
                Exit Try
            End If
            ' From this point the program ID is registered, so a later failure has to clear it.
            prcComplete = True

            ' A Nothing return from Process.Start is treated as a launch failure, the same as an
            ' exception.
            If Process.Start(strProcess_Name, strAgmt) Is Nothing Then
                strErrmsg = "『入出庫参照』の起動に失敗しました。"
                Exit Try
            End If
            chkComplete = True

            ' bgwKick watches for the child's window in the background. Its completion handler
            ' re-enables the form.
            bgwKick.RunWorkerAsync()
            kickComplete = True

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim CurrentStackFrame As StackFrame = st.GetFrame(0)
            strErrmsg = ex.Message + vbCrLf + vbCrLf + CurrentStackFrame.GetMethod.ReflectedType.ToString + vbCrLf + CurrentStackFrame.GetMethod.Name

        Finally
            ' Cleanup runs only when the background wait was not started. The form is brought to
            ' the front and re-enabled, and the error is shown.
            If kickComplete = False Then
                hWnd = Me.Handle
                FK01.FK01_FncToTopGamen(hWnd, "")
                Me.Enabled = True

                If strErrmsg <> "" Then
                    MessageBox.Show(strErrmsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If

                ' Only the case where the ID was registered but the process did not start needs
                ' the registration removed. Earlier failures never registered it.
                If prcComplete = True AndAlso chkComplete = False Then
                    '入出庫参照起動処理でエラー発生→プログラム管理テーブルクリアーしておく
                    nRtn = FK01.FK01_FncClear_PGID(C_NSKDSP_PGID, strErrmsg)
                    If nRtn <> 0 Then
                        MessageBox.Show(strErrmsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                End If
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Runs on a worker thread and must not touch controls. It fills m_ds from m_sSql and leaves
    ''' error text in m_sBgErrMsg.
    ''' </summary>
    Private Sub bgwKnsk_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwKnsk.DoWork
        Try
            ' Result starts as the error value, so an exception thrown before the Select leaves a
            ' failure result.
            e.Result = Com01Def.Com01Err.Err
            m_sBgErrMsg = ""

            ' Ok and Inv are both passed through as results. Every other return code keeps the
            ' error result and sets a read-failure message.
            Select Case FK01.gcnnMain.ExecuteAdapter(m_sSql, m_ds, "")
                Case Com01Def.Com01Err.Ok
                    e.Result = Com01Def.Com01Err.Ok

                Case Com01Def.Com01Err.Inv
                    e.Result = Com01Def.Com01Err.Inv

                Case Else
                    m_sBgErrMsg = "データの読み込みに失敗しました。"
            End Select

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim CurrentStackFrame As StackFrame = st.GetFrame(0)
            m_sBgErrMsg = ex.Message + vbCrLf + vbCrLf + CurrentStackFrame.GetMethod.ReflectedType.ToString + vbCrLf + CurrentStackFrame.GetMethod.Name
        End Try
    End Sub

    Private Sub bgwKnsk_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwKnsk.ProgressChanged
    End Sub

    ''' <summary>
    ''' Runs on the UI thread after bgwKnsk finishes. It copies m_ds into the grid, restores
    ''' selection and focus, and always re-enables the form.
    ''' </summary>
    Private Sub bgwKnsk_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwKnsk.RunWorkerCompleted
        Dim strErrmsg As String = ""
        Dim blnNextProcess As Boolean = False
        Dim nLoopCnt As Integer

        Try
            ' Only a result of -255 counts as failure here. Every other result, including Inv,
            ' goes on to display whatever m_ds holds.
            If CInt(e.Result) = -255 Then
                If m_sBgErrMsg <> "" Then
                    strErrmsg = m_sBgErrMsg
                Else
                    strErrmsg = "バックグラウンド処理でエラーが発生しました。"
                End If
                Exit Try
            End If

            Me.spd1_Main.RowCount = 0

            ' The grid is capped at the configured top limit. Example: a limit of 100 with 250
            ' fetched rows shows 100 rows, and with 40 fetched rows it shows 40.
            If FK01.gunyDEN_SEARCH_TOP <> 0 AndAlso m_ds.Tables(0).Rows.Count > FK01.gunyDEN_SEARCH_TOP Then
                Me.spd1_Main.RowCount = FK01.gunyDEN_SEARCH_TOP
            Else
                Me.spd1_Main.RowCount = m_ds.Tables(0).Rows.Count
            End If

            '画面に展開
            For nLoopCnt = 0 To Me.spd1_Main.RowCount - 1
                With m_ds.Tables(0).Rows(nLoopCnt)
                    ' Column 0 shows a mark for any row whose LOG_FL is nonzero.
                    If CInt(.Item("LOG_FL")) = 0 Then
                        Me.spd1_Main.Cells(nLoopCnt, 0).Value = ""
                    Else
                        Me.spd1_Main.Cells(nLoopCnt, 0).Value = "■"
                    End If
                    Me.spd1_Main.Cells(nLoopCnt, 1).Value = CStr(.Item("DEN_NO"))
                    ' Outbound slips leave the in-date column blank, and inbound slips leave the
                    ' out-date column blank. Any other type shows both dates.
                    If CStr(.Item("DENKU_RM")) <> "出庫" Then
                        Me.spd1_Main.Cells(nLoopCnt, 2).Value = Com06.Com06_DayFmt(CStr(.Item("IN_YMD")))
                    End If
                    If CStr(.Item("DENKU_RM")) <> "入庫" Then
                        Me.spd1_Main.Cells(nLoopCnt, 3).Value = Com06.Com06_DayFmt(CStr(.Item("OUT_YMD")))
                    End If
                    Me.spd1_Main.Cells(nLoopCnt, 4).Value = CStr(.Item("DENKU_RM"))
                    Me.spd1_Main.Cells(nLoopCnt, 5).Value = CStr(.Item("NYUSOUKO_RM"))
                    Me.spd1_Main.Cells(nLoopCnt, 6).Value = CStr(.Item("SYUSOUKO_RM"))
                    Me.spd1_Main.Cells(nLoopCnt, 7).Value = CStr(.Item("TAN_RM"))
                    Me.spd1_Main.Cells(nLoopCnt, 8).Value = CStr(.Item("TEKI_NM1"))
                    Me.spd1_Main.Cells(nLoopCnt, 9).Value = CInt(.Item("LINE_CNT"))
                    Me.spd1_Main.Cells(nLoopCnt, 10).Value = CStr(.Item("INPMAN_RM"))
                    Me.spd1_Main.Cells(nLoopCnt, 11).Value = CStr(.Item("CHG_YMD"))

                End With
            Next

            With Me.spd1_Main
                If .RowCount > 0 Then
                    If m_InitialCond.CanMultiSelect Then
                        Call Me.SelectRowsAllOrNone(True)
                    Else
                        ' マルチセレクト不可
                        If (m_RefreshOnly_On_Knsk = False) OrElse (m_nSelectRowIdx < 0) Then
                            '新規検索または再表示時に前に選択していた行が検索結果にない場合は先頭行を選択
                            m_nSelectRowIdx = 0
                        End If
                        ' The active cell is set, scrolled into view, and then set again. This
                        ' order keeps the intended row active after scrolling when it was off
                        ' screen.
                        .SetActiveCell(m_nSelectRowIdx, 0)                              ' この時点では選択行が画面に表示されていない場合があるため
                        spd1.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)
                        .SetActiveCell(m_nSelectRowIdx, 0)
                    End If
                End If
            End With

            ' Select can be used only when there is at least one row.
            Me.btnSelect.Enabled = Me.spd1_Main.RowCount > 0

            blnNextProcess = True

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim CurrentStackFrame As StackFrame = st.GetFrame(0)
            strErrmsg = ex.Message + vbCrLf + vbCrLf + CurrentStackFrame.GetMethod.ReflectedType.ToString + vbCrLf + CurrentStackFrame.GetMethod.Name

        Finally
            ' On failure the grid, result set and SQL are cleared, so a later refresh cannot reuse
            ' a query that failed.
            Try
                If blnNextProcess = False Then
                    Me.spd1_Main.RowCount = 0
                    m_ds = Nothing
                    m_sSql = ""
                    btnSelect.Enabled = False
                End If
            Catch ex As Exception
            End Try
            ' This always runs, because SearchData left the form disabled when it started the
            ' worker.
            Me.Enabled = True

            Me.Show()
            Try
                If Me.spd1_Main.RowCount > 0 Then
                    spd1.Focus()
                Else
                    ' With no rows, focus moves to the first tab-stop control after the first
                    ' condition panel, so the user can edit the conditions.
                    Me.SelectNextControl(pnlJoken1, True, True, True, True)
                    Me.ActiveControl.Focus()
                End If
            Catch ex As Exception
            End Try

            If strErrmsg <> "" Then
                MessageBox.Show(strErrmsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Polls every 0.1 s, as the wait comment says, for the launched program's handle. A return of
    ''' 0 ends the wait successfully, and any other value except 15 fails with the message the call
    ''' set.
    ''' </summary>
    Private Sub bgwKick_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwKick.DoWork
        Try
            e.Result = -255        '処理結果(A0パラメータエラー等)
            m_sBgErrMsg = ""        'エラーの場合のエラーメッセージ

            Dim nKickCnt As Integer = 0
            Do
                Sleep(100)       '0.1秒待機
                Select Case ReadPgHandle(C_NSKDSP_PGID, m_sBgErrMsg)
                    Case 0
                        Exit Do

                    Case 15
                        nKickCnt += 1
                        ' A return of 15 retries up to 500 times, which is about 50 s of waiting.
                        ' After that the loop also ends with Result 0, so running out of retries
                        ' is not reported as an error.
                        If nKickCnt <= 500 Then
                            Continue Do
                        Else
                            Exit Do
                        End If

                    Case Else
                        Exit Try

                End Select
            Loop

            e.Result = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim CurrentStackFrame As StackFrame = st.GetFrame(0)
            m_sBgErrMsg = ex.Message + vbCrLf + vbCrLf + CurrentStackFrame.GetMethod.ReflectedType.ToString + vbCrLf + CurrentStackFrame.GetMethod.Name
        End Try
    End Sub

    Private Sub bgwKick_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwKick.ProgressChanged
    End Sub

    ''' <summary>
    ''' Always re-enables the form that ShowSlipDetail left disabled. An error is shown only when
    ''' the wait did not end with 0.
    ''' </summary>
    Private Sub bgwKick_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwKick.RunWorkerCompleted
        Dim strErrmsg As String = ""

        Try
            If CInt(e.Result) <> 0 Then
                If m_sBgErrMsg <> "" Then
                    strErrmsg = m_sBgErrMsg
                Else
                    strErrmsg = "バックグラウンド処理でエラーが発生しました。"
                End If
                Exit Try
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim CurrentStackFrame As StackFrame = st.GetFrame(0)
            strErrmsg = ex.Message + vbCrLf + vbCrLf + CurrentStackFrame.GetMethod.ReflectedType.ToString + vbCrLf + CurrentStackFrame.GetMethod.Name

        Finally
            Me.Enabled = True
            If strErrmsg <> "" Then
                MessageBox.Show(strErrmsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns 0 once the target screen is not shown, and -255 otherwise. While
    ''' FK01_FncCheckHyojiPG reports 15, the target window is brought forward and the user is asked
    ''' to close it. OK checks again, and Cancel ends the loop with -255 and whatever message the
    ''' last check left.
    ''' </summary>
    Private Function CheckHyojiPG(ByVal PI_TargetPgId As String, ByVal PI_TargetPgNm As String, _
                                  ByVal PI_SyoriNm As String, ByRef PO_ErrMsg As String) As Integer
        Dim hWnd As IntPtr
        Dim RtCode As Integer = -255

        Try
            PO_ErrMsg = ""

            '対象画面が表示中の場合は閉じてもらうまで待つ
            Do
                Dim nRtn As Integer = FK01.FK01_FncCheckHyojiPG(PI_TargetPgId, hWnd, PO_ErrMsg)
                If nRtn = 0 Then
                    RtCode = 0
                    Exit Try
                End If
                ' Any value other than 0 or 15 is a failure of the check itself and ends without
                ' asking the user.
                If nRtn <> 15 Then
                    Exit Try
                End If
                ' hWnd was filled by the check call, so the window brought forward is the one
                ' already on screen.
                If FK01.FK01_FncToTopGamen(hWnd, PO_ErrMsg) < 0 Then
                    Exit Try
                End If
            Loop While MessageBox.Show(PI_TargetPgNm + "画面は表示中です。" + PI_TargetPgNm + "画面を閉じてからOKボタンをクリックしてください。" + vbCrLf + _
                                       PI_SyoriNm + "をしない場合は「キャンセル」をクリックしてください", _
                                       C_GAMEN_NAME, MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) <> DialogResult.Cancel

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim CurrentStackFrame As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + CurrentStackFrame.GetMethod.ReflectedType.ToString + vbCrLf + CurrentStackFrame.GetMethod.Name
        End Try

        CheckHyojiPG = RtCode
    End Function

End Class
