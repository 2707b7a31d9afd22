''' <summary>
''' 入金伝票検索（FK03Nyk.ShowSansyo が表示する）
''' 条件を FK03Nyk.m_JokenFk03Nyk に詰め、MakeSqlRead_FK03Nyk の SQL で検索して一覧に出す。
''' 選択した行は SetToStruct で FK03Nyk.m_SansyoInfo.SelLst に入れ、IsSelected を立てて閉じる。
''' 閉じる操作ではフォームを隠すだけで、LetFormClose が立っているときだけ本当に閉じる。
''' </summary>
Public Class FRM_FK03_NYK
    Private Const C_GAMEN_NAME As String = "入金伝票検索"

    '初期条件
    Private m_InitialCond As FK03Nyk.gtypFK03NykInitialCond

    '検索結果（一覧の行と同じ並び）
    Private m_ds As DataSet

    ''' <summary>
    ''' The initial condition is kept for the form's whole life. Default_LogData sets the history
    ''' checkbox, and CanMultiSelect is read both here and again in SelectData.
    ''' </summary>
    Public Sub New(ByVal PI_InitialCond As FK03Nyk.gtypFK03NykInitialCond)

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        Dim sErrMsg As String = ""
        Try
            m_InitialCond = PI_InitialCond

            '履歴（削除伝票）を含むか
            Select Case m_InitialCond.Default_LogData
                ' OutOfUse hides the checkbox and forces it off, so LogData_Include is always
                ' False for this caller. Any value other than Include or OutOfUse leaves the box
                ' visible and unchecked.
                Case FK03Nyk.genmFK03NykInitialCond_LogData.OutOfUse
                    chkLogData_Include.Checked = False
                    chkLogData_Include.Visible = False
                Case FK03Nyk.genmFK03NykInitialCond_LogData.Include
                    chkLogData_Include.Checked = True
                Case Else
                    chkLogData_Include.Checked = False
            End Select

            '一覧の設定
            With spd1_Main
                ' MultiSelect lets SelectData return every selected row. RowMode makes it use the
                ' single active row.
                If m_InitialCond.CanMultiSelect Then
                    .OperationMode = FarPoint.Win.Spread.OperationMode.MultiSelect
                Else
                    .OperationMode = FarPoint.Win.Spread.OperationMode.RowMode
                End If
                ' labels and widths each have 11 entries and are indexed up to ColCnt - 1, so they
                ' must be kept in step with colIdx_FK03Nyk.
                .ColumnCount = FK03Nyk.colIdx_FK03Nyk.ColCnt
                Dim labels() As String = {"", "伝票No", "伝票日付", "得意先", "担当者", "摘要1", "摘要2", "行数", "合計金額", "入力者", "変更日時"}
                Dim widths() As Integer = {30, 70, 80, 150, 90, 150, 150, 40, 100, 90, 140}
                For nIdx As Integer = 0 To FK03Nyk.colIdx_FK03Nyk.ColCnt - 1
                    .Columns(nIdx).Label = labels(nIdx)
                    .Columns(nIdx).Width = widths(nIdx)
                    ' All columns are locked, so the grid is read-only.
                    .Columns(nIdx).Locked = True
                Next
                ' The grid starts empty, and SelectData exits while m_ds is still Nothing.
                .RowCount = 0
            End With

            Me.ActiveControl = txtDenNo_Fr

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = DialogResult.Abort
            End If
        End Try
    End Sub

    ''' <summary>
    ''' F1 searches and F5 selects. Esc goes through FormClosing, so while LetFormClose is off, Esc
    ''' only hides the form.
    ''' </summary>
    Private Sub FRM_FK03_NYK_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F1
                e.Handled = True
                SearchData()
            Case Keys.F5
                e.Handled = True
                SelectData()
            Case Keys.Escape
                e.Handled = True
                Me.Close()
        End Select
    End Sub

    Private Sub FRM_FK03_NYK_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Select Case e.CloseReason
            ' These close reasons come from outside the dialog, so closing is allowed even when
            ' LetFormClose is off.
            Case CloseReason.WindowsShutDown, CloseReason.MdiFormClosing, CloseReason.TaskManagerClosing, CloseReason.FormOwnerClosing
                'そのまま閉じる
            Case Else
                '閉じさせず隠す（次回表示時に条件と一覧を残す）
                If Not FK03Nyk.m_SansyoInfo.LetFormClose Then
                    ' SelectData's Me.Close also ends here, so a successful selection hides the
                    ' form rather than destroying it.
                    e.Cancel = True
                    Me.Hide()
                End If
        End Select
    End Sub

    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        SearchData()
    End Sub

    Private Sub btnSelect_Click(sender As Object, e As EventArgs) Handles btnSelect.Click
        SelectData()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Header double-clicks are ignored. A data-row double-click acts like F5, using the active or
    ''' selected rows rather than e.Row.
    ''' </summary>
    Private Sub spd1_CellDoubleClick(sender As Object, e As FarPoint.Win.Spread.CellClickEventArgs) Handles spd1.CellDoubleClick
        If e.ColumnHeader Then Exit Sub
        SelectData()
    End Sub

    '==============================================================================
    '　機能：画面の条件で入金伝票を検索し、一覧に表示する
    '==============================================================================
    Private Sub SearchData()
        Dim sErrMsg As String = ""
        Dim sSql As String = ""
        Try
            With FK03Nyk.m_JokenFk03Nyk
                ' Initialize runs before the fields are filled, so any field not set here keeps
                ' whatever Initialize gives it.
                .Initialize()
                .DEN_NO_from = txtDenNo_Fr.Text.Trim
                .DEN_NO_to = txtDenNo_To.Text.Trim
                ' Slashes are stripped, so the dates go into the condition as digit strings only.
                .DEN_YMD_from = txtDenYmd_Fr.Text.Replace("/", "").Trim
                .DEN_YMD_to = txtDenYmd_To.Text.Replace("/", "").Trim
                .TOKSK_CD = txtTokskCd.Text.Trim
                .LogData_Include = chkLogData_Include.Checked
            End With

            ' The SQL is built from m_JokenFk03Nyk. Any message returned through sErrMsg is shown
            ' by the Finally.
            If FK03Nyk.MakeSqlRead_FK03Nyk(sSql, sErrMsg) <> 0 Then Exit Sub

            ' The old DataSet is disposed before the query runs. If the read then fails, the grid
            ' keeps its old rows while m_ds holds the new DataSet.
            If m_ds IsNot Nothing Then m_ds.Dispose()
            m_ds = New DataSet
            Dim ret As Com01Def.Com01Err = gcnnMain.ExecuteAdapter(sSql, m_ds, "NYK")
            ' Negative results are errors. Com01Err.Inv is treated below as "no rows found".
            If ret < 0 Then
                sErrMsg = "入金データの読み込みに失敗しました。" & vbCrLf & gcnnMain.ErrorMessage
                Exit Sub
            End If

            With spd1_Main
                .RowCount = 0
                ' The grid is cleared before the no-data check, so an empty search leaves an empty
                ' list.
                If ret = Com01Def.Com01Err.Inv OrElse m_ds.Tables.Count = 0 Then
                    MessageBox.Show("該当するデータがありません", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                Dim dt As DataTable = m_ds.Tables(0)
                ' Grid row i is table row i, and SelectData relies on this to map selected rows
                ' back to m_ds.
                .RowCount = dt.Rows.Count
                For i As Integer = 0 To dt.Rows.Count - 1
                    Dim dr As DataRow = dt.Rows(i)
                    ' A nonzero LOG_FL marks a history (deleted) slip with 削. A DBNull in any
                    ' column makes CInt or CStr throw, which the Catch reports.
                    .Cells(i, FK03Nyk.colIdx_FK03Nyk.LOG_FL).Value = If(CInt(dr("LOG_FL")) = 0, "", "削")
                    .Cells(i, FK03Nyk.colIdx_FK03Nyk.D71_DEN_NO).Value = CStr(dr("DEN_NO"))
                    .Cells(i, FK03Nyk.colIdx_FK03Nyk.D71_DEN_YMD).Value = Com06_DayFmt(CStr(dr("DEN_YMD")).Trim)
                    .Cells(i, FK03Nyk.colIdx_FK03Nyk.TOKSK_RM).Value = CStr(dr("TOKSK_RM")).Trim
                    .Cells(i, FK03Nyk.colIdx_FK03Nyk.TAN_RM).Value = CStr(dr("TAN_RM")).Trim
                    .Cells(i, FK03Nyk.colIdx_FK03Nyk.D71_TEKI_NM1).Value = CStr(dr("TEKI_NM1")).Trim
                    .Cells(i, FK03Nyk.colIdx_FK03Nyk.D71_TEKI_NM2).Value = CStr(dr("TEKI_NM2")).Trim
                    .Cells(i, FK03Nyk.colIdx_FK03Nyk.D71_LINE_CNT).Value = CStr(dr("LINE_CNT"))
                    ' Thousands separators with no decimals, so 1234567.4 shows as 1,234,567.
                    .Cells(i, FK03Nyk.colIdx_FK03Nyk.D71_TOTAL_KIN).Value = Format(CDec(dr("TOTAL_KIN")), "#,##0")
                    .Cells(i, FK03Nyk.colIdx_FK03Nyk.INPMAN_RM).Value = CStr(dr("INPMAN_RM")).Trim
                    .Cells(i, FK03Nyk.colIdx_FK03Nyk.D71_CHG_YMD).Value = CStr(dr("CHG_YMD"))
                Next
                ' Making the first row active lets F5 or the Select button pick it without a
                ' click.
                .ActiveRowIndex = 0
            End With
            spd1.Focus()

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If sErrMsg <> "" Then MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    '==============================================================================
    '　機能：選択行を FK03Nyk.m_SansyoInfo.SelLst に入れて閉じる
    '==============================================================================
    Private Sub SelectData()
        Dim sErrMsg As String = ""
        Dim SelData As FK03Nyk.ReceiptRecord = Nothing
        Try
            ' SelLst is cleared before any check, so a call that finds nothing leaves SelLst empty
            ' and IsSelected unchanged.
            FK03Nyk.m_SansyoInfo.SelLst.Clear()
            If m_ds Is Nothing OrElse m_ds.Tables.Count = 0 OrElse m_ds.Tables(0).Rows.Count = 0 Then Exit Sub

            With spd1_Main
                ' Each selected range adds rows rng.Row through rng.Row + RowCount - 1. For
                ' example, a 3-row range starting at row 4 adds rows 4, 5 and 6, in range order.
                If m_InitialCond.CanMultiSelect AndAlso .SelectionCount > 0 Then
                    For Each rng As FarPoint.Win.Spread.Model.CellRange In .GetSelections()
                        For i As Integer = rng.Row To rng.Row + rng.RowCount - 1
                            FK03Nyk.SetToStruct(m_ds.Tables(0).Rows(i), SelData)
                            FK03Nyk.m_SansyoInfo.SelLst.Add(SelData)
                        Next
                    Next
                ' Without multi-select, or when nothing is selected, the active row is used only
                ' if it lies inside the table.
                ElseIf .ActiveRowIndex >= 0 AndAlso .ActiveRowIndex < m_ds.Tables(0).Rows.Count Then
                    FK03Nyk.SetToStruct(m_ds.Tables(0).Rows(.ActiveRowIndex), SelData)
                    FK03Nyk.m_SansyoInfo.SelLst.Add(SelData)
                End If
            End With

            ' The form closes only when at least one row was added. Close then goes through
            ' FormClosing, which hides the form unless LetFormClose is set.
            If FK03Nyk.m_SansyoInfo.SelLst.Count > 0 Then
                FK03Nyk.m_SansyoInfo.IsSelected = True
                Me.Close()
            End If

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If sErrMsg <> "" Then MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

End Class
