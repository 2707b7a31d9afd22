' Lets the user search order records, pick results, or open one record in a separate detail
' program. SearchData runs ErrCheck_Joken, which checks ranges and copies the screen values into
' FK03Jyu.m_JokenFk03Jyu. FK03Jyu.MakeSqlRead_FK03Jyu then writes m_sSql. bgwKnsk fills m_ds from
' that SQL off the UI thread, and its completion handler copies the rows into spd1_Main in table
' order. SelectData and DenpyoHyouji depend on that order, because they map grid row indexes
' straight back to m_ds rows. Each search or launch disables the form, and the matching background
' worker's completion handler enables it again, so the two halves must always be paired.
Option Explicit On
Option Strict On

Imports System.ComponentModel
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model

Partial Public Class FRM_FK03_JYU
    Inherits System.Windows.Forms.Form

#Region "メソッド定義"

    '****************************************************************************
    'メソッド定義
    '****************************************************************************
#Region "エラーチェック"
    ''' <summary>
    ''' <para>[機能]     : 検索条件入力エラーのチェックを実行</para>
    ''' </summary>
    Private Function ErrCheck_Joken(ByRef PO_FocusCtl As System.Windows.Forms.Control, ByRef PO_ErrMsg As String) As Integer

        ' -255 is the failure result. It only becomes 0 at the end, after every range check has
        ' passed and the criteria have been copied.
        ErrCheck_Joken = -255

        Try
            ' The outputs are reset on entry, so on success the caller always sees Nothing and an
            ' empty message.
            PO_FocusCtl = Nothing
            PO_ErrMsg = ""

            With Me

                '前後のスペースを削除
                .txtTokskCd.Text = .txtTokskCd.Text.Trim
                ' The trimmed text is written back into the boxes, so the user sees what was
                ' searched. The date and amount boxes are not in this list, and the date checks
                ' below trim only for their emptiness test.
                .txtTokskNm_Like.Text = .txtTokskNm_Like.Text.Trim
                .txtMitNo_Fr.Text = .txtMitNo_Fr.Text.Trim
                .txtMitNo_To.Text = .txtMitNo_To.Text.Trim
                .txtJyuNo_Fr.Text = .txtJyuNo_Fr.Text.Trim
                .txtJyuNo_To.Text = .txtJyuNo_To.Text.Trim
                .txtNounyuCd.Text = .txtNounyuCd.Text.Trim
                .txtGotantou_Like.Text = .txtGotantou_Like.Text.Trim
                .txtBukaCd.Text = .txtBukaCd.Text.Trim
                .txtTanCd.Text = .txtTanCd.Text.Trim
                .txtTekiNm_Like.Text = .txtTekiNm_Like.Text.Trim
                .txtTokskTno.Text = .txtTokskTno.Text.Trim
                .txtHinCd.Text = .txtHinCd.Text.Trim
                .txtKenmei_Like.Text = .txtKenmei_Like.Text.Trim
                .txtHinNm_Like.Text = .txtHinNm_Like.Text.Trim
                .txtBikou_Like.Text = .txtBikou_Like.Text.Trim
                .txtInpmanCd.Text = .txtInpmanCd.Text.Trim

                '見積Noの大小チェック
                If .txtMitNo_Fr.Text <> "" AndAlso .txtMitNo_To.Text <> "" Then
                    ' Both numbers are right-aligned to nine characters before the string
                    ' comparison, so digit strings order by value. For example, "95" > "100" is
                    ' True as plain text, but "       95" > "      100" is False. On an inverted
                    ' range, focus goes to the "to" box.
                    If .txtMitNo_Fr.Text.PadLeft(9) > .txtMitNo_To.Text.PadLeft(9) Then
                        PO_ErrMsg = "見積Noの範囲指定が不正です。"
                        PO_FocusCtl = .txtMitNo_To
                        Exit Try
                    End If
                End If

                '受注Noの大小チェック
                If .txtJyuNo_Fr.Text <> "" AndAlso .txtJyuNo_To.Text <> "" Then
                    ' Order numbers use the same nine-character right-aligned comparison as the
                    ' estimate numbers above.
                    If .txtJyuNo_Fr.Text.PadLeft(9) > .txtJyuNo_To.Text.PadLeft(9) Then
                        PO_ErrMsg = "受注Noの範囲指定が不正です。"
                        PO_FocusCtl = .txtJyuNo_To
                        Exit Try
                    End If
                End If


                '受注日の大小チェック
                If Trim(.txtJyuYmd_Fr.Text) <> "" AndAlso Trim(.txtJyuYmd_To.Text) <> "" Then
                    ' Dates are compared as plain text with no padding. This gives the right order
                    ' only when both boxes hold the same fixed-width, year-first text.
                    If .txtJyuYmd_Fr.Text > .txtJyuYmd_To.Text Then
                        PO_ErrMsg = "受注日の範囲指定が不正です。"
                        PO_FocusCtl = .txtJyuYmd_To
                        Exit Try
                    End If
                End If

                '納期の大小チェック
                If Trim(.txtNoukiYmd_Fr.Text) <> "" AndAlso Trim(.txtNoukiYmd_To.Text) <> "" Then
                    If .txtNoukiYmd_Fr.Text > .txtNoukiYmd_To.Text Then
                        PO_ErrMsg = "納期の範囲指定が不正です。"
                        PO_FocusCtl = .txtNoukiYmd_To
                        Exit Try
                    End If
                End If

                '伝票金額の大小チェック
                If .txtDenpyoKin_Fr.Text <> "" AndAlso .txtDenpyoKin_To.Text <> "" Then
                    ' CDec on non-numeric text throws. The Catch below then sets the exception
                    ' message, leaves PO_FocusCtl as Nothing and returns -255.
                    If CDec(.txtDenpyoKin_Fr.Text) > CDec(.txtDenpyoKin_To.Text) Then
                        PO_ErrMsg = "伝票金額の範囲指定が不正です。"
                        PO_FocusCtl = .txtDenpyoKin_To
                        Exit Try
                    End If
                End If


                ' The criteria object is reset before being filled. Any field not assigned below
                ' keeps whatever Initialize gives it.
                FK03Jyu.m_JokenFk03Jyu.Initialize()
                With FK03Jyu.m_JokenFk03Jyu
                    .MIT_NO_from = Me.txtMitNo_Fr.Text
                    .MIT_NO_to = Me.txtMitNo_To.Text
                    .JYU_NO_from = Me.txtJyuNo_Fr.Text
                    .JYU_NO_to = Me.txtJyuNo_To.Text
                    .DEN_YMD_from = Me.txtJyuYmd_Fr.Text
                    .DEN_YMD_to = Me.txtJyuYmd_To.Text
                    .NOUKI_YMD_from = Me.txtNoukiYmd_Fr.Text
                    .NOUKI_YMD_to = Me.txtNoukiYmd_To.Text
                    .TOKSK_CD = Trim(Me.txtTokskCd.Text)
                    .TOKSK_NM_like = Trim(Me.txtTokskNm_Like.Text)
                    .SYUKKA_FL_mi = Me.radSyukkaFl_Mi.Checked
                    .SYUKKA_FL_all = Me.radSyukkaFl_All.Checked
                    .LastChgYmd_from = Me.txtLastChgYmd_Fr.Text
                    .NOUNYU_CD = Trim(Me.txtNounyuCd.Text)
                    .GOTANTOU_like = Trim(Me.txtGotantou_Like.Text)
                    ' An index of 0 or -1 leaves JIGYOU_CD unset, so the first combo entry acts as
                    ' "no filter". Any other entry supplies its Tag as the code.
                    If cboJigyou.SelectedIndex > 0 Then
                        .JIGYOU_CD = Trim(CType(Me.cboJigyou.SelectedItem.Tag, String))
                    End If
                    .BUKA_CD = Trim(Me.txtBukaCd.Text)
                    .TAN_CD = Trim(Me.txtTanCd.Text)
                    .TEKI_NM_like = Trim(Me.txtTekiNm_Like.Text)
                    .TOKSK_TNO = Trim(Me.txtTokskTno.Text)


                    .KENMEI_like = Trim(Me.txtKenmei_Like.Text)
                    .TOTAL_KIN_from = Trim(Me.txtDenpyoKin_Fr.Text)
                    .TOTAL_KIN_to = Trim(Me.txtDenpyoKin_To.Text)
                    .HIN_CD = Trim(Me.txtHinCd.Text)
                    .HIN_NM1_like = Trim(Me.txtHinNm_Like.Text)
                    .BIKOU_like = Trim(Me.txtBikou_Like.Text)
                    .MARK_on = Me.chkMarkAri.Checked
                    .MARK_off = Me.chkMarkNasi.Checked
                    .INPMAN = Trim(Me.txtInpmanCd.Text)
                    ' topN is True whenever the shared limit is non-zero. SearchData uses the same
                    ' value to build the "上位n件" label.
                    .topN = Not FK01.gunyDEN_SEARCH_TOP = 0
                    .LogData_Include = Me.radLogData_Include.Checked

                    'ソート条件
                    If Me.radSortField_DenYmd.Checked Then
                        .SortField = FK03Jyu.genmFK03JyuSort.DEN_YMD
                    ElseIf Me.radSortField_ChgYmd.Checked Then
                        .SortField = FK03Jyu.genmFK03JyuSort.CHG_YMD
                    Else
                        .SortField = FK03Jyu.genmFK03JyuSort.JYU_NO
                    End If
                    ' Only the Desc radio gives descending order; any other state sorts ascending.
                    If Me.radSortOrder_Desc.Checked Then
                        .SortAsc = False
                    Else
                        .SortAsc = True
                    End If

                End With

                ErrCheck_Joken = 0

            End With

        Catch ex As Exception
            ' Frame 0 of a fresh StackTrace is this method, so the message ends with the class and
            ' method name. The return value stays -255.
            Dim objStackFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & objStackFrame.GetMethod.ReflectedType.ToString _
                      & vbCrLf & objStackFrame.GetMethod.Name
        End Try

    End Function

#End Region

#Region "データ検索処理"
    ''' <summary>
    ''' <para>[機能]     : 該当データを抽出して画面表示</para>
    ''' </summary>
    Private Sub SearchData(Optional PI_RefreshOnly As Boolean = False)

        Dim strErrMsg As String = ""
        Dim FocusCtl As System.Windows.Forms.Control = Nothing
        Dim OnExit As Boolean = False

        Try
            ' The form stays disabled for the whole search. It is enabled again in Finally when
            ' the search stops early, or by bgwKnsk_RunWorkerCompleted once the worker finishes.
            Me.Enabled = False

            ' This is kept in a field so the completion handler knows whether to restore the
            ' previously active row.
            m_RefreshOnly_On_Knsk = PI_RefreshOnly
            spd1_Main.RowCount = 0
            ' A refresh reruns the SQL already in m_sSql and skips validation and SQL building, so
            ' the criteria boxes are not read again.
            If m_RefreshOnly_On_Knsk = False Then
                '明細検索条件を作成
                If ErrCheck_Joken(FocusCtl, strErrMsg) <> 0 Then
                    Exit Try
                End If
                ' A non-zero result means the SQL could not be built; strErrMsg then carries the
                ' reason.
                If FK03Jyu.MakeSqlRead_FK03Jyu(m_sSql, strErrMsg) <> 0 Then
                    Exit Try
                End If
            End If

            If FK01.gunyDEN_SEARCH_TOP = 0 Then
                lblSrsrchTop.Text = ""
            Else
                lblSrsrchTop.Text = "上位" & FK01.gunyDEN_SEARCH_TOP.ToString("#,##0") & "件まで表示"
            End If

            ' The previous result set is disposed, and an empty DataSet is handed to the worker to
            ' fill.
            If Not m_ds Is Nothing Then
                m_ds.Dispose()
                m_ds = Nothing
            End If
            m_ds = New DataSet
            ' RunWorkerAsync throws if bgwKnsk is still busy. That lands in the Catch and takes
            ' the cleanup path below.
            bgwKnsk.RunWorkerAsync()
            ' From here on the worker owns the cleanup and re-enabling, so Finally must do
            ' nothing.
            OnExit = True
        Catch ex As Exception
            Dim objStackFrame As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & objStackFrame.GetMethod.ReflectedType.ToString _
                      & vbCrLf & objStackFrame.GetMethod.Name
        Finally
            ' This is the early-exit path. It clears the grid, the dataset and the SQL, so a later
            ' refresh has nothing stale to rerun.
            If OnExit = False Then
                Try
                    Me.spd1_Main.RowCount = 0
                    m_ds = Nothing
                    m_sSql = ""
                    Me.btnSelect.Enabled = False
                Catch ex As Exception
                End Try
                Me.Enabled = True
                Try
                    If Not FocusCtl Is Nothing Then
                        ' A control inside the collapsible criteria panel is shown first, so Focus
                        ' can reach it. The empty Catch swallows any failure here, including
                        ' Substring on a parent name shorter than nine characters, so the message
                        ' box still appears.
                        If FocusCtl.Parent.Name.Substring(0, 9) = "pnlJoken2" AndAlso m_IsDispJoken2 = False Then
                            Call DispJoken2(True)
                        End If

                        If FocusCtl.Enabled = True Then
                            FocusCtl.Focus()
                        End If
                    End If
                    FocusCtl = Nothing
                Catch ex As Exception
                End Try
                If strErrMsg <> "" Then
                    MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Selects every cell of the grid as one range when PI_Select is True; otherwise it clears the
    ''' selection.
    ''' </summary>
    Private Sub SelectRowsAllOrNone(ByVal PI_Select As Boolean)

        Dim strErrMsg As String = ""

        Try

            With Me.spd1_Main
                If PI_Select = True Then
                    ' The selection is cleared first, so repeated calls replace the range instead
                    ' of adding to it.
                    .Models.Selection.ClearSelection()
                    If .RowCount > 0 Then
                        .Models.Selection.AddSelection(0, 0, .RowCount, .ColumnCount)
                    End If
                Else
                    .Models.Selection.ClearSelection()
                End If
            End With

        Catch ex As Exception
            Dim objStackFrame As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & objStackFrame.GetMethod.ReflectedType.ToString _
                      & vbCrLf & objStackFrame.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Copies the chosen rows into FK03Jyu.m_SansyoInfo.SelLst and closes the form, but only when
    ''' at least one row was collected.
    ''' </summary>
    Private Sub SelectData()

        Dim strErrMsg As String = ""
        Dim Row As DataRow = Nothing
        Dim RowRange As CellRange = Nothing
        Dim typJyu As New FK03Jyu.gtypFK03Jyu

        Try
            ' The list is emptied first, so it holds only this call's choices. An empty list with
            ' IsSelected unchanged means nothing was picked.
            FK03Jyu.m_SansyoInfo.SelLst.Clear()

            If m_InitialCond.CanMultiSelect = True Then

                ' There is nothing to return when no data is loaded or no grid range is selected.
                ' The form then stays open without any message.
                If m_ds Is Nothing OrElse m_ds.Tables.Count = 0 OrElse m_ds.Tables(0).Rows.Count = 0 OrElse spd1_Main.SelectionCount = 0 Then
                    Exit Try
                End If

                Dim RowRanges As CellRange() = spd1_Main.GetSelections
                For ii = 0 To RowRanges.Length - 1
                    RowRange = RowRanges(ii)
                    ' Grid row numbers are used directly as table row indexes, which relies on the
                    ' completion handler filling grid row ii from table row ii. For example, a
                    ' range with Row 2 and RowCount 3 adds table rows 2, 3 and 4.
                    For jj = RowRange.Row To RowRange.Row + RowRange.RowCount - 1
                        Row = m_ds.Tables(0).Rows(jj)
                        Call FK03Jyu.SetToStruct(Row, typJyu)
                        FK03Jyu.m_SansyoInfo.SelLst.Add(typJyu)
                    Next
                    RowRange = Nothing
                Next

            Else

                ' In single-select mode only the active row is taken, and -1 means there is no
                ' active row.
                If m_ds Is Nothing OrElse m_ds.Tables.Count = 0 OrElse m_ds.Tables(0).Rows.Count = 0 OrElse spd1_Main.ActiveRowIndex < 0 Then
                    Exit Try
                End If

                Row = m_ds.Tables(0).Rows(spd1_Main.ActiveRowIndex)
                Call FK03Jyu.SetToStruct(Row, typJyu)
                FK03Jyu.m_SansyoInfo.SelLst.Add(typJyu)

            End If

            ' IsSelected is set and the form is closed only when at least one row was collected.
            If FK03Jyu.m_SansyoInfo.SelLst.Count > 0 Then
                FK03Jyu.m_SansyoInfo.IsSelected = True
                Me.Close()
            End If

        Catch ex As Exception
            Dim objStackFrame As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & objStackFrame.GetMethod.ReflectedType.ToString _
                      & vbCrLf & objStackFrame.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Starts the detail program for the active row's JDATA_NO after a check for an existing window
    ''' and a program-ID registration. bgwKick then watches the started program.
    ''' </summary>
    Private Sub DenpyoHyouji()

        Dim strErrMsg As String = ""
        Dim iRet As Integer

        Dim TgtDataNo As String = ""
        Dim TgtPgPath As String = ""
        Dim TgtPgArg As String = ""
        Dim TgtPgId As String = ""
        Dim TgtPgNm As String = ""
        Dim PgIdSet As Boolean = False
        Dim PgStarted As Boolean = False
        Dim OnExit As Boolean = False
        Dim handle As IntPtr
        Try
            Me.Enabled = False

            ' With no data or no active row, the method exits quietly, and Finally re-enables the
            ' form.
            If m_ds Is Nothing OrElse m_ds.Tables.Count = 0 OrElse m_ds.Tables(0).Rows.Count = 0 OrElse spd1_Main.ActiveRowIndex < 0 Then
                Exit Try
            End If
            TgtDataNo = CType(m_ds.Tables(0).Rows(spd1_Main.ActiveRowIndex)("JDATA_NO"), String)

            '起動するEXEのパスを決定
            Com05.Com05_PathBuild(FK01.gstrExeDirNm, C_JYUDSP_EXENAME, TgtPgPath)

            '起動引数を決定
            TgtPgArg = FK01.gstrKaiCd & " " &                 '会社CD
             FK01.gstrInpMan & " " &                 '社員CD
             FK01.gstrTanmatu & " " &                 '端末NO
             FK01.gstrTanmatuName & " " &                 '端末名
             0 & " " &                 '←モード表示(OFF)
             TgtDataNo

            ' A non-zero result means the user cancelled or the check failed. In the cancel case
            ' the message is usually empty, so Finally just re-enables the form.
            If CheckHyojiPG(C_JYUDSP_PGID, "受注参照", "詳細表示", strErrMsg) <> 0 Then
                Exit Try
            End If
            handle = Me.Handle
            ' This form is brought to the top using its own window handle before registration. A
            ' negative result aborts the launch.
            If FK01.FK01_FncToTopGamen(handle, strErrMsg) < 0 Then
                Exit Try
            End If

            ' A positive result means the ID is already registered elsewhere, and TgtPgNm names
            ' the holder. A negative result is an error with the message already set.
            iRet = FK01.FK01_FncEntry_PGID(C_JYUDSP_PGID, TgtPgId, TgtPgNm, strErrMsg, False)
            If iRet > 0 Then
                strErrMsg = "他の端末で 『" & TgtPgNm & "』 が起動されているため、" & vbNewLine _
                              & "この端末で 『受注参照』 を起動することはできません。"
                Exit Try
            ElseIf iRet < 0 Then
                Exit Try
            End If
            ' This is recorded so Finally knows a registration exists that must be cleared if the
            ' program never starts.
            PgIdSet = True

            ' Process.Start returns Nothing when no new process was started, which is treated here
            ' as a launch failure.
            If System.Diagnostics.Process.Start(TgtPgPath, TgtPgArg) Is Nothing Then
                strErrMsg = "『受注参照』の起動に失敗しました。"
                Exit Try
            Else
                PgStarted = True
                ' The form stays disabled while bgwKick polls, and bgwKick_RunWorkerCompleted
                ' enables it again.
                bgwKick.RunWorkerAsync()
            End If

            OnExit = True
        Catch ex As Exception
            Dim objStackFrame As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
 & objStackFrame.GetMethod.ReflectedType.ToString _
& vbCrLf & objStackFrame.GetMethod.Name
        Finally
            ' On the failure path this form is brought back to the top, enabled, and shown the
            ' error. Any registration made without a successful start is then released.
            If OnExit = False Then
                handle = Me.Handle
                FK01.FK01_FncToTopGamen(handle, "")
                Me.Enabled = True
                If strErrMsg <> "" Then
                    MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
                If PgIdSet = True AndAlso PgStarted = False Then
                    ' strErrMsg is reused here. A failed clear replaces the earlier message, which
                    ' has already been shown.
                    iRet = FK01.FK01_FncClear_PGID(C_JYUDSP_PGID, strErrMsg)
                    If iRet <> 0 Then
                        MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                End If
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Runs on the worker thread. It touches only m_sSql, m_ds and m_sBgErrMsg, never the controls.
    ''' </summary>
    Private Sub bgwKnsk_DoWork(sender As Object, e As DoWorkEventArgs) Handles bgwKnsk.DoWork

        Try
            ' The result starts as Err and stays so on any failure or exception. Only Ok and Inv
            ' from ExecuteAdapter replace it.
            e.Result = Com01Def.Com01Err.Err
            m_sBgErrMsg = ""

            ' m_sSql must already be built by SearchData, which also supplies the fresh m_ds to
            ' fill.
            Dim ret As Com01Def.Com01Err = FK01.gcnnMain.ExecuteAdapter(m_sSql, m_ds, "")
            If ret = Com01Def.Com01Err.Ok Then
                e.Result = Com01Def.Com01Err.Ok
            ElseIf ret = Com01Def.Com01Err.Inv Then
                e.Result = Com01Def.Com01Err.Inv
            Else
                m_sBgErrMsg = "データの読み込みに失敗しました。"
            End If

        Catch ex As Exception
            Dim objStackFrame As StackFrame = New StackTrace().GetFrame(0)
            m_sBgErrMsg = ex.Message & vbCrLf & vbCrLf _
 & objStackFrame.GetMethod.ReflectedType.ToString _
& vbCrLf & objStackFrame.GetMethod.Name
        End Try

    End Sub

    Private Sub bgwKnsk_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles bgwKnsk.ProgressChanged

    End Sub

    ''' <summary>
    ''' Runs on the UI thread. On success it copies every table row into the grid and restores the
    ''' selection, and on every path it enables the form that SearchData disabled.
    ''' </summary>
    Private Sub bgwKnsk_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bgwKnsk.RunWorkerCompleted

        Dim strErrMsg As String = ""
        Dim OnExit As Boolean = False

        Try

            ' Only the integer -255 counts as failure here. The worker's message is preferred,
            ' with a generic one as fallback.
            If CType(e.Result, Integer) = -255 Then
                If m_sBgErrMsg <> "" Then
                    strErrMsg = m_sBgErrMsg
                Else
                    strErrMsg = "バックグラウンド処理でエラーが発生しました。"
                End If
                Exit Try
            End If

            ' The row count is reset to zero before being set, so no cell values from the previous
            ' result survive.
            spd1_Main.RowCount = 0

            spd1_Main.RowCount = m_ds.Tables(0).Rows.Count

            For ii As Integer = 0 To m_ds.Tables(0).Rows.Count - 1
                Dim row As DataRow = m_ds.Tables(0).Rows(ii)

                ' A non-zero LOG_FL shows a ■ marker in column 0, and 0 leaves the cell blank.
                If CType(row("LOG_FL"), Integer) = 0 Then
                    spd1_Main.Cells(ii, 0).Value = ""
                Else
                    spd1_Main.Cells(ii, 0).Value = "■"
                End If
                spd1_Main.Cells(ii, 1).Value = CType(row("JYU_NO"), String)
                spd1_Main.Cells(ii, 2).Value = CType(row("MIT_NO"), String)
                ' The date columns pass through Com06.Com06_DayFmt, while CHG_YMD in column 15 is
                ' shown as stored.
                spd1_Main.Cells(ii, 3).Value = Com06.Com06_DayFmt(CType(row("DEN_YMD"), String))
                spd1_Main.Cells(ii, 4).Value = CType(row("KENMEI"), String)
                spd1_Main.Cells(ii, 5).Value = Com06.Com06_DayFmt(CType(row("NOUKI_YMD"), String))
                spd1_Main.Cells(ii, 6).Value = CType(row("TOKSK_CD"), String)
                spd1_Main.Cells(ii, 7).Value = CType(row("TOKSK_NM1"), String)
                spd1_Main.Cells(ii, 8).Value = CType(row("NOUNYU_NM1"), String)
                spd1_Main.Cells(ii, 9).Value = CType(row("GOTANTOU"), String)
                spd1_Main.Cells(ii, 10).Value = CType(row("TAN_RM"), String)
                spd1_Main.Cells(ii, 11).Value = CType(row("TOKSK_TNO"), String)
                ' The line count and amount stay Integer and Decimal rather than strings. Any
                ' DBNull in a cast throws, which clears the grid through Finally.
                spd1_Main.Cells(ii, 12).Value = CType(row("LINE_CNT"), Integer)
                spd1_Main.Cells(ii, 13).Value = CType(row("TOTAL_KIN"), Decimal)
                spd1_Main.Cells(ii, 14).Value = CType(row("INPMAN_RM"), String)
                spd1_Main.Cells(ii, 15).Value = CType(row("CHG_YMD"), String)
            Next

            With Me.spd1_Main
                If .RowCount > 0 Then
                    'データ取得成功の場合は選択状態にする
                    If m_InitialCond.CanMultiSelect = True Then
                        ' In multi-select mode every row starts selected, so pressing select
                        ' returns all results.
                        SelectRowsAllOrNone(True)
                    Else
                        ' A refresh restores the previously active row. A new search, or a
                        ' negative saved index, starts at row 0.
                        If m_RefreshOnly_On_Knsk = False OrElse m_nSelectRowIdx < 0 Then
                            '再描画でない場合か、元の選択行が消えていたら先頭行を選択
                            m_nSelectRowIdx = 0
                        End If
                        .SetActiveCell(m_nSelectRowIdx, 0)
                        'アクティブなセルが見える位置にスクロール
                        spd1.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
                        .SetActiveCell(m_nSelectRowIdx, 0)
                    End If
                End If
            End With
            ' Selecting is possible only when the grid has rows.
            btnSelect.Enabled = (spd1_Main.RowCount > 0)

            OnExit = True
        Catch ex As Exception
            Dim objStackFrame As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
 & objStackFrame.GetMethod.ReflectedType.ToString _
& vbCrLf & objStackFrame.GetMethod.Name
        Finally
            Try
                ' On failure the grid, data and SQL are cleared, as in SearchData's early-exit
                ' path.
                If OnExit = False Then
                    Me.spd1_Main.RowCount = 0
                    m_ds = Nothing
                    m_sSql = ""
                    Me.btnSelect.Enabled = False
                End If
            Catch ex As Exception
            End Try
            ' The form is always enabled again here, ending the disabled state SearchData began.
            Me.Enabled = True
            Me.Show()
            Try
                If spd1_Main.RowCount > 0 Then
                    spd1.Focus()
                Else
                    ' With no rows, focus moves to the first tab stop after pnlJoken1 so the user
                    ' can change the criteria.
                    Me.SelectNextControl(Me.pnlJoken1, True, True, True, True)
                    Me.ActiveControl.Focus()
                End If
            Catch ex As Exception
            End Try
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Polls ReadPgHandle every 100 ms. A 0 ends the loop with success, and any value other than 0
    ''' or 15 leaves Result at -255.
    ''' </summary>
    Private Sub bgwKick_DoWork(sender As Object, e As DoWorkEventArgs) Handles bgwKick.DoWork

        Try
            e.Result = -255
            m_sBgErrMsg = ""

            Dim errorCount As Integer = 0
            Do
                Sleep(100)
                Dim handle As Integer = ReadPgHandle(C_JYUDSP_PGID, m_sBgErrMsg)
                Select Case handle
                    Case 0
                        Exit Do
                    Case 15
                        ' After 501 answers of 15, the loop ends and Result is still set to 0.
                        ' That is at least about 50 seconds of sleeps, for example 501 × 100 ms =
                        ' 50.1 s.
                        errorCount += 1
                    Case Else
                        Exit Sub
                End Select
            Loop Until errorCount > 500

            e.Result = 0

        Catch ex As Exception
            Dim objStackFrame As StackFrame = New StackTrace().GetFrame(0)
            m_sBgErrMsg = ex.Message & vbCrLf & vbCrLf _
 & objStackFrame.GetMethod.ReflectedType.ToString _
& vbCrLf & objStackFrame.GetMethod.Name
        End Try

    End Sub

    Private Sub bgwKick_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles bgwKick.ProgressChanged

    End Sub

    ''' <summary>
    ''' Enables the form that DenpyoHyouji left disabled, and shows the worker's message when the
    ''' result is non-zero.
    ''' </summary>
    Private Sub bgwKick_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bgwKick.RunWorkerCompleted

        Dim strErrMsg As String = ""

        Try

            If CType(e.Result, Integer) <> 0 Then
                If m_sBgErrMsg <> "" Then
                    strErrMsg = m_sBgErrMsg
                Else
                    strErrMsg = "バックグラウンド処理でエラーが発生しました。"
                End If
            End If

        Catch ex As Exception
            Dim objStackFrame As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
 & objStackFrame.GetMethod.ReflectedType.ToString _
& vbCrLf & objStackFrame.GetMethod.Name
        Finally
            Me.Enabled = True
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Returns 0 when no window is open for the ID. When one is open (15), it is brought to the top
    ''' and the user is asked to close it and press OK, which repeats the check. Cancel, or any
    ''' other result, returns -255 with PO_ErrMsg as last set.
    ''' </summary>
    Private Function CheckHyojiPG(ByVal PI_TargetPgId As String, ByVal PI_TargetPgNm As String, ByVal PI_SyoriNm As String, ByRef PO_ErrMsg As String) As Integer
        Dim iRet As Integer
        Dim iPGHandle As IntPtr

        CheckHyojiPG = -255
        Try
            PO_ErrMsg = ""

            Do '☆単票起動中エラーの場合に進む指示(エラーメッセージでOKの場合)があった場合にループ
                ' iPGHandle is filled by the check and is only used when the result is 15.
                iRet = FK01.FK01_FncCheckHyojiPG(PI_TargetPgId, iPGHandle, PO_ErrMsg)
                If iRet = 0 Then
                    CheckHyojiPG = 0
                    Exit Function
                ElseIf iRet = 15 Then
                    '該当IDで起動中の単票画面あり→最前面へ
                    If FK01.FK01_FncToTopGamen(iPGHandle, PO_ErrMsg) < 0 Then
                        Exit Function
                    End If
                Else
                    Exit Function
                End If
            Loop While MessageBox.Show(PI_TargetPgNm + "画面は表示中です。" + PI_TargetPgNm + "画面を閉じてからOKボタンをクリックしてください。" + vbCrLf + _
                                        PI_SyoriNm + "をしない場合は「キャンセル」をクリックしてください", C_GAMEN_NAME, MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) <> System.Windows.Forms.DialogResult.Cancel

        Catch ex As Exception
            Dim objStackFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
 & objStackFrame.GetMethod.ReflectedType.ToString _
& vbCrLf & objStackFrame.GetMethod.Name
        End Try

    End Function


#End Region

#End Region

End Class
