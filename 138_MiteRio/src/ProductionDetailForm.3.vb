' Sets up the two-sheet spread grid and runs the search that fills it. btnSearch_Click checks the
' sort keys and date ranges with FncErrCheck, copies the controls into m_Joken and loads m_ds
' through GetMitumoriData. It then renders either m_shtSum through ShowDataGokei or m_shtHyo
' through ShowDataHyo, as m_Joken.SyukeiGokei decides; those are the sheet references SetSpdDefine
' assigns. ShowDataHyo walks the rows and uses SetPreKey with m_preKey and m_curKey to detect
' changes in up to three sort keys, writing subtotal rows innermost level first and a level-0
' total at the end. Functions return 0 on success and -255 otherwise, and most show their own
' message once in Finally, so callers just stop on a negative result.
Partial Public Class ProductionDetailForm
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Prepares spdMain: binds m_shtHyo to sheet 0 and m_shtSum to sheet 1, applies the same look
    ''' and input settings to both, and registers the named cell styles used when rows are filled.
    ''' Returns 0 only if every style registration reports 0; the first nonzero result leaves RtnVal
    ''' at -255, and any text in ErrMsg is shown by Finally.
    ''' </summary>
    Private Function SetSpdDefine() As Integer
        Dim ErrMsg As String = ""
        Dim RtnVal As Integer = -255
        Try
            m_shtHyo = spdMain.Sheets(0)
            m_shtSum = spdMain.Sheets(1)

            ' Keeps the tab strip shown even though btnSearch_Click later hides whichever sheet it
            ' is not using.
            spdMain.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always

            SpdComm.SetFocusIndicator(spdMain)
            SpdComm.ChangeInputmap(spdMain)

            spdMain.Sheets(0).ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
            spdMain.Sheets(1).ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1

            spdMain.Sheets(0).OperationMode = FarPoint.Win.Spread.OperationMode.Normal
            spdMain.Sheets(1).OperationMode = FarPoint.Win.Spread.OperationMode.Normal

            spdMain.Sheets(0).RowHeader.Visible = False
            spdMain.Sheets(1).RowHeader.Visible = False

            ' An Exit Try here skips the remaining styles and the column setup, so a failure
            ' leaves the grid partly configured and returns -255.
            If SpdComm.AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT, ErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then
                Exit Try
            End If
            If SpdComm.AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT_RIGHT, ErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then
                Exit Try
            End If
            If SpdComm.AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT_CNTER, ErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then
                Exit Try
            End If
            ' The currency styles differ only in a digit setting and a symmetric range. The digit
            ' setting is 0, 4 or a global such as gKetaTANKA_SYOSU_DISP. The range is, for
            ' example, ±99999999999999 here versus ±9999999 for the SUR and JUR styles.
            If SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_CURRENCY, 0, -99999999999999, 99999999999999, True, ErrMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes) <> 0 Then
                Exit Try
            End If
            If SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_TANKA, gKetaTANKA_SYOSU_DISP, -999999999, 999999999, True, ErrMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes) <> 0 Then
                Exit Try
            End If
            If SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_SUR, gKetaSUR_SYOSU_DISP, -9999999, 9999999, True, ErrMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes) <> 0 Then
                Exit Try
            End If
            If SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_JUR, gKetaJUR_SYOSU_DISP, -9999999, 9999999, True, ErrMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes) <> 0 Then
                Exit Try
            End If
            If SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_GAI_TANKA, 4, -999999999, 999999999, True, ErrMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes) <> 0 Then
                Exit Try
            End If
            If SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_GAI_KIN, 4, -99999999999, 99999999999, True, ErrMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes) <> 0 Then
                Exit Try
            End If

            ' Column 0 stays hidden on both sheets; ShowDataHyo rebuilds the visible columns from
            ' index 1 and leaves this column in place.
            spdMain.Sheets(0).Columns(0).Visible = False
            spdMain.Sheets(1).Columns(0).Visible = False

            ' With MergePolicy.Always, runs of equal adjacent values in columns 1 to 6 of the
            ' total sheet are drawn as one merged cell, so a repeated group value appears once.
            With spdMain.Sheets(1)
                .SetColumnMerge(1, FarPoint.Win.Spread.Model.MergePolicy.Always)
                .SetColumnMerge(2, FarPoint.Win.Spread.Model.MergePolicy.Always)
                .SetColumnMerge(3, FarPoint.Win.Spread.Model.MergePolicy.Always)
                .SetColumnMerge(4, FarPoint.Win.Spread.Model.MergePolicy.Always)
                .SetColumnMerge(5, FarPoint.Win.Spread.Model.MergePolicy.Always)
                .SetColumnMerge(6, FarPoint.Win.Spread.Model.MergePolicy.Always)
            End With

            RtnVal = 0
            Exit Try

        Catch ex As Exception
            ' Frame 0 of a stack trace taken here is this method's own frame, so the message names
            ' this class and method.
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString + vbCrLf + st.GetMethod.Name
        Finally
            If ErrMsg <> "" Then MessageBox.Show(ErrMsg, "生産明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return RtnVal
    End Function
    ''' <summary>
    ''' Opens CompletedGoodsLotForm modally for the condition named in cboJoken. Whatever the dialog
    ''' returns, it then reloads the condition list and controls from m_Joken, and it reruns the
    ''' search only when the result is OK.
    ''' </summary>
    Private Sub btnSyosai_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSyosai.Click
        Dim ErrMsg As String = ""
        Dim frm As CompletedGoodsLotForm = Nothing
        Try


            If spdMain.Visible = True Then
                SaveColumnWidth()
            End If

            ' Copies the current control values into m_Joken before the dialog opens; afterwards
            ' SetCtrlFromJoken rewrites the controls from m_Joken.
            SetJokenFromCtrl()

            frm = New CompletedGoodsLotForm(cboJoken.SelectedItem.Text)
            ' ShowDialog blocks until the dialog closes; its result only decides whether to search
            ' again below.
            Dim ret As System.Windows.Forms.DialogResult = frm.ShowDialog(Me)

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' The list is rebuilt with the single entry m_Joken.JokenNm, which makes index 0 a
            ' valid selection.
            cboJoken.Items.Clear()

            cboJoken.AddList(m_Joken.JokenNm, "")
            cboJoken.SelectedIndex = 0

            SetCtrlFromJoken()

            If ret = DialogResult.OK Then
                ' btnSearch_Click disables and re-enables the form itself; this handler's Finally
                ' re-enables it again either way.
                btnSearch_Click(Nothing, Nothing)
            End If

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString + vbCrLf + st.GetMethod.Name
        Finally
            ' Runs even when the reload or the search throws, so the form, cursor and dialog are
            ' always restored or released.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If ErrMsg <> "" Then MessageBox.Show(ErrMsg, "生産明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            If frm IsNot Nothing Then
                frm.Dispose()
                frm = Nothing
            End If

        End Try
    End Sub
    ''' <summary>
    ''' Runs one search: validate, log, load m_ds, then render into the sheet chosen by
    ''' m_Joken.SyukeiGokei. A two-step progress form (loading, then displaying) lets the user
    ''' cancel. Every early exit leaves cleanup to Finally, which closes the progress form if it is
    ''' still open and shows ErrMsg once.
    ''' </summary>
    Private Sub btnSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Dim ErrMsg As String = ""
        Dim i As Integer
        Try

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' FncErrCheck shows its own message and re-enables the form, so a negative result just
            ' stops here with ErrMsg still empty.
            If FncErrCheck() < 0 Then
                Exit Try
            End If

            FK01.FK01_WriteOpeLog("集計", cboJoken.Text + ", 伝票日付:  " + txtDenYmdFr.Text + " ～ " + txtDenYmdTo.Text)

            ' The two captions match the two progress steps: CountUp(0) below ends loading, and
            ' ShowDataHyo advances step 1 once per row after SetBarValue is given the row count.
            m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ取得中", "データ表示中"})
            m_frmSyori.SetBarValue(1, 0, 0)

            spdMain.Visible = False

            ' Clears the rows of whichever sheet was active after the previous search, before the
            ' sheets are switched below.
            spdMain.ActiveSheet.RowCount = 0

            SetJokenFromCtrl()

            ' Resets the date flag for sort levels 1 to 3 after SetJokenFromCtrl has filled
            ' m_Joken; SetPreKey formats a key name as a date only when this flag is True.
            For i = 1 To 3
                m_Joken.ColNm_KeyIsDate(i) = False
            Next

            If GetMitumoriData() < 0 Then
                Exit Try
            End If

            m_frmSyori.CountUp(0)

            ' DoEvents lets a click on the progress form's cancel button be processed before
            ' CancelClicked is read.
            System.Windows.Forms.Application.DoEvents()

            If m_frmSyori.CancelClicked = True Then

                ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            ' This check also means ShowDataHyo can read Dt.Rows(0) without testing for an empty
            ' table.
            If m_ds.Tables(0).Rows.Count = 0 Then
                ErrMsg = "集計結果は０件でした。"
                Exit Try
            End If

            m_frmSyori.SetBarValue(m_ds.Tables(0).Rows.Count, 0, 0)

            '----------------------------
            ' スプレッドのセット
            '----------------------------
            m_cellList.Clear()

            For i = 0 To m_Joken.Hyoji_1.Count - 1

                m_cellList.Add(m_Joken.Hyoji_1(i))
            Next

            For i = 0 To m_Joken.Hyoji_2.Count - 1

                m_cellList.Add(m_Joken.Hyoji_2(i))
            Next

            ' GetMitumoriData used the same flag to pick its query, so the data always matches the
            ' sheet shown. ActiveSheet is switched first so the ActiveSheet calls after rendering
            ' act on the sheet just filled.
            If m_Joken.SyukeiGokei Then
                spdMain.ActiveSheet = m_shtSum
                spdMain.Sheets(0).Visible = False
                spdMain.Sheets(1).Visible = True

                If ShowDataGokei() < 0 Then
                    Exit Try
                End If
            Else
                spdMain.ActiveSheet = m_shtHyo
                spdMain.Sheets(0).Visible = True
                spdMain.Sheets(1).Visible = False
                If ShowDataHyo() < 0 Then
                    Exit Try
                End If
            End If

            ' First scrolls so that row 0, column 1 sits at the top left, then moves the active
            ' cell to (0, 0) with Nearest positioning, which scrolls only as much as needed.
            spdMain.ActiveSheet.SetActiveCell(0, 1)
            spdMain.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)

            spdMain.ActiveSheet.SetActiveCell(0, 0)
            spdMain.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)

            ' On success the progress form is closed and set to Nothing here, so Finally does not
            ' close it a second time.
            FK01_FncToTopGamen(Me.Handle, ErrMsg)
            m_frmSyori.Close()
            m_frmSyori = Nothing

            Me.Enabled = True
            Me.Cursor = Cursors.Default
            SubChangeMode(MyMode.Hyoji)

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString + vbCrLf + st.GetMethod.Name
        Finally
            ' Closing is wrapped in its own Try so a failure here cannot stop the form from being
            ' re-enabled or the original ErrMsg from being shown.
            Try
                If m_frmSyori IsNot Nothing Then
                    FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If ErrMsg <> "" Then MessageBox.Show(ErrMsg, "生産明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' Replaces m_ds with a fresh DataSet and fills it through ProductionDetailReport: GetGokeiData
    ''' when m_Joken.SyukeiGokei is set, GetData otherwise. The previous DataSet is disposed first,
    ''' so no table from the last search survives. On failure m_ds is left as the new set and -255
    ''' is returned.
    ''' </summary>
    Private Function GetMitumoriData() As Integer

        Dim ErrMsg As String = ""
        Dim RtnVal As Integer = -255
        Try

            If m_ds IsNot Nothing Then
                m_ds.Dispose()
                m_ds = Nothing
            End If
            m_ds = New DataSet

            If m_Joken.SyukeiGokei = False Then
                If ProductionDetailReport.GetData(m_ds, ErrMsg) < 0 Then
                    Exit Try
                End If
            Else
                If ProductionDetailReport.GetGokeiData(m_ds, ErrMsg) < 0 Then
                    Exit Try
                End If
            End If

            RtnVal = 0
            Exit Try

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString + vbCrLf + st.GetMethod.Name
        Finally
            If ErrMsg <> "" Then MessageBox.Show(ErrMsg, "生産明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return RtnVal
    End Function
    ''' <summary>
    ''' Shared Validated handler for the three From date boxes. After a From box loses focus, its
    ''' paired To box takes the same text when To compares lower than From as a trimmed string. An
    ''' empty To compares lower than any non-empty From, so a blank To is filled. A To that compares
    ''' lower is overwritten. An empty From changes nothing.
    ''' </summary>
    Private Sub txtNoukiYmdFr_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDenYmdFr.Validated, txtStartYmdFr.Validated, txtEndYmdFr.Validated
        Dim ctrlFr As Ctl_GcColorDate
        Dim ctrlTo As Ctl_GcColorDate

        If sender Is txtDenYmdFr Then
            ctrlFr = txtDenYmdFr
            ctrlTo = txtDenYmdTo

        ElseIf sender Is txtStartYmdFr Then
            ctrlFr = txtStartYmdFr
            ctrlTo = txtStartYmdTo

        ElseIf sender Is txtEndYmdFr Then

            ctrlFr = txtEndYmdFr
            ctrlTo = txtEndYmdTo
        Else
            Exit Sub
        End If
        '終了が入力されていない場合、開始と同じにする
        If Trim(ctrlTo.Text) < Trim(ctrlFr.Text) Then
            ctrlTo.Text = ctrlFr.Text
        End If
    End Sub
    ''' <summary>
    ''' Checks the sort keys and date ranges before a search. On the first problem it focuses the
    ''' offending control, re-enables the form and restores the cursor that btnSearch_Click changed,
    ''' and shows the message. It then returns -255 with ErrMsg cleared, so Finally does not show
    ''' the message again. Returns 0 when every check passes.
    ''' </summary>
    Private Function FncErrCheck() As Integer

        Dim ErrMsg As String = ""
        Dim RtnVal As Integer = -255
        Try

            '並べ替え重複チェック
            If cboKey1.SelectedIndex = cboKey2.SelectedIndex - 1 Then
                ' cboKey2 and cboKey3 are compared with cboKey1 at an offset of one, because their
                ' index 0 means no key (see the check for key 3 without key 2 below). For example,
                ' cboKey1 index 2 and cboKey2 index 3 pick the same key.
                Me.ActiveControl = cboKey2
                ErrMsg = "並べ替えの選択が重複しています"
                GoTo FncErrCheck_END
            End If

            ' Key 3 may not repeat key 1 by the same offset rule, nor repeat key 2 directly; key 2
            ' and key 3 both at index 0 is allowed.
            If cboKey1.SelectedIndex = cboKey3.SelectedIndex - 1 Or
               (cboKey2.SelectedIndex <> 0 And
                cboKey2.SelectedIndex = cboKey3.SelectedIndex) Then
                Me.ActiveControl = cboKey3
                ErrMsg = "並べ替えの選択が重複しています"
                GoTo FncErrCheck_END
            End If

            ' A third key without a second key is rejected, so the chosen keys always fill the
            ' levels from 1 downwards.
            If cboKey2.SelectedIndex = 0 And cboKey3.SelectedIndex <> 0 Then
                Me.ActiveControl = cboKey2
                ErrMsg = "並べ替え３を指定する場合は並べ替え２を指定してください"
                GoTo FncErrCheck_END
            End If

            ' For this total type, no sort key may be the item whose text is 部品; the three boxes
            ' are checked in order and the first match gets focus.
            If m_Joken.GokeiType = ProductionDetailReport.enmGokeiType.Kansei Then
                If cboKey1.SelectedItem.Text = "部品" Then
                    Me.ActiveControl = cboKey1
                    ErrMsg = "完成品の合計表を出力する場合、「部品」は選択できません"
                    GoTo FncErrCheck_END
                End If
                If cboKey2.SelectedItem.Text = "部品" Then
                    Me.ActiveControl = cboKey2
                    ErrMsg = "完成品の合計表を出力する場合、「部品」は選択できません"
                    GoTo FncErrCheck_END
                End If
                If cboKey3.SelectedItem.Text = "部品" Then
                    Me.ActiveControl = cboKey3
                    ErrMsg = "完成品の合計表を出力する場合、「部品」は選択できません"
                    GoTo FncErrCheck_END
                End If
            End If

            '日付チェック
            '生産日
            If Trim(txtDenYmdFr.Text) <> "" And Trim(txtDenYmdTo.Text) <> "" Then
                ' A range is checked only when both ends are filled, by plain string comparison of
                ' the untrimmed texts, and focus goes to the To box; the two date pairs below
                ' follow the same rule.
                If txtDenYmdFr.Text > txtDenYmdTo.Text Then
                    Me.ActiveControl = txtDenYmdTo
                    ErrMsg = "生産日の範囲指定が不正です"
                    GoTo FncErrCheck_END
                End If
            End If
            '完成予定日
            If Trim(txtStartYmdFr.Text) <> "" And Trim(txtStartYmdTo.Text) <> "" Then
                If txtStartYmdFr.Text > txtStartYmdTo.Text Then
                    Me.ActiveControl = txtStartYmdTo
                    ErrMsg = "完成予定日の範囲指定が不正です"
                    GoTo FncErrCheck_END
                End If
            End If
            '完成日
            If Trim(txtEndYmdFr.Text) <> "" And Trim(txtEndYmdTo.Text) <> "" Then
                If txtEndYmdFr.Text > txtEndYmdTo.Text Then
                    Me.ActiveControl = txtEndYmdTo
                    ErrMsg = "完成日の範囲指定が不正です"
                    GoTo FncErrCheck_END
                End If
            End If

            '================================================================================
            RtnVal = 0
            ' The success path leaves here, so the lines below the label run only through GoTo.
            Exit Try
FncErrCheck_END:
            '================================================================================


            Me.Enabled = True
            Me.Cursor = Cursors.Default
            MessageBox.Show(ErrMsg, "生産明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' Cleared so Finally does not show the message a second time; RtnVal stays -255.
            ErrMsg = ""
            Exit Try

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString + vbCrLf + st.GetMethod.Name

        Finally
            If ErrMsg <> "" Then MessageBox.Show(ErrMsg, "生産明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return RtnVal
    End Function

    ''' <summary>
    ''' Copies the group keys of PI_Row into m_preKey and their display names into m_keyNm, for
    ''' levels PI_StartKeyNo down to PI_EndKeyNo. For example, (3, 1) refreshes levels 3, 2 and 1,
    ''' (3, 3) only level 3, and a start below the end refreshes nothing. A level without a key
    ''' column gets an empty key, and one without a name column an empty name. Errors go to
    ''' PO_ErrMsg without a message box; the caller shows them.
    ''' </summary>
    Private Function SetPreKey(ByRef PI_Row As DataRow, ByRef PO_ErrMsg As String, ByVal PI_StartKeyNo As Integer, ByVal PI_EndKeyNo As Integer) As Integer
        Dim RtnVal As Integer = -255
        Try
            PO_ErrMsg = ""

            For i As Integer = PI_StartKeyNo To PI_EndKeyNo Step -1
                If m_Joken.ColNm_Key(i) = "" Then
                    m_preKey(i) = ""
                Else
                    ' Keys are trimmed here and for m_curKey in ShowDataHyo, so trailing blanks
                    ' alone do not make two keys differ.
                    m_preKey(i) = Trim(PI_Row(m_Joken.ColNm_Key(i)))
                End If
                If m_Joken.ColNm_KeyRm(i) = "" Then
                    m_keyNm(i) = ""
                Else
                    If m_Joken.ColNm_KeyIsDate(i) Then
                        m_keyNm(i) = Com06_DayFmt(Com06_99toDD(PI_Row(m_Joken.ColNm_KeyRm(i))))
                    Else
                        m_keyNm(i) = PI_Row(m_Joken.ColNm_KeyRm(i))
                    End If
                End If
            Next

            RtnVal = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString + vbCrLf + st.GetMethod.Name
        End Try
        Return RtnVal
    End Function

    ''' <summary>
    ''' Renders m_ds.Tables(0) into m_shtHyo as detail rows with control-break totals. Levels 3 to 1
    ''' follow the sort keys and level 0 is the overall total, each summed in m_grpKei and written
    ''' by AddRowHyo_Kei. Groups are detected only between consecutive rows, so rows with equal keys
    ''' must be adjacent to share a subtotal. At least one row is needed, which btnSearch_Click
    ''' ensures.
    ''' </summary>
    Private Function ShowDataHyo() As Integer

        Dim ErrMsg As String = ""
        Dim Dt As DataTable
        Dim PreKeyLv As Integer = 3
        Dim StartKey As Integer = 1
        Dim RtnVal As Integer = -255
        Try
            m_shtHyo.RowCount = 0
            ' Keeps column 0 and the last column, then inserts Hyoji_1.Count - 1 columns at index
            ' 1, leaving the hidden column plus one column per Hyoji_1 item. For example, 10
            ' columns and 5 items: 8 removed, 2 left, 4 added, 6 in total.
            m_shtHyo.Columns.Remove(1, m_shtHyo.Columns.Count - 2)
            m_shtHyo.Columns.Add(1, m_Joken.Hyoji_1.Count - 1)

            m_shtHyo.ColumnHeader.Rows.Count = m_Joken.LineCount
            For i As Integer = 0 To m_Joken.LineCount - 1
                m_shtHyo.ColumnHeader.Rows(i).Height = 21
            Next

            For i As Integer = 0 To m_Joken.Hyoji_1.Count - 1

                m_shtHyo.Columns(i + 1).Width = m_Joken.Hyoji_1(i).cellWidth
                m_shtHyo.ColumnHeader.Cells(0, i + 1).Text = m_Joken.Hyoji_1(i).JpnNm
                ' In the two-line layout each column takes the wider of its two items and a second
                ' caption from Hyoji_2 at the same index, so Hyoji_2 must hold at least as many
                ' items as Hyoji_1.
                If m_Joken.LineCount = 2 Then
                    If m_shtHyo.Columns(i + 1).Width < m_Joken.Hyoji_2(i).cellWidth Then
                        m_shtHyo.Columns(i + 1).Width = m_Joken.Hyoji_2(i).cellWidth
                    End If
                    m_shtHyo.ColumnHeader.Cells(1, i + 1).Text = m_Joken.Hyoji_2(i).JpnNm
                End If

            Next
            ' Click sorting is allowed only for the single-line layout.
            If m_Joken.LineCount = 1 Then
                m_shtHyo.Columns(0, m_shtHyo.Columns.Count - 1).AllowAutoSort = True
            Else
                m_shtHyo.Columns(0, m_shtHyo.Columns.Count - 1).AllowAutoSort = False
            End If

            ' Clears the accumulators for levels 0 to 3 before the first row.
            m_grpKei(0).Initialize()
            m_grpKei(1).Initialize()
            m_grpKei(2).Initialize()
            m_grpKei(3).Initialize()

            '----------------------------
            ' データ表示
            '----------------------------
            Dt = m_ds.Tables(0)
            ' Seeds m_preKey and m_keyNm for all three levels from the first row, so the second
            ' row has values to compare against.
            If SetPreKey(Dt.Rows(0), ErrMsg, PreKeyLv, StartKey) < 0 Then
                Exit Try
            End If
            For i As Integer = 0 To Dt.Rows.Count - 1
                If i = 0 Then
                    '初回
                    If AddRowHyo_Meisai(Dt.Rows(i), ErrMsg) < 0 Then
                        Exit Try
                    End If
                Else
                    ' m_curKey is refreshed only for levels with a key column; a level without one
                    ' keeps its old m_curKey, while SetPreKey stores an empty m_preKey for it.
                    If m_Joken.ColNm_Key(1) <> "" Then
                        m_curKey(1) = Trim(Dt.Rows(i)(m_Joken.ColNm_Key(1)))
                    End If
                    If m_Joken.ColNm_Key(2) <> "" Then
                        m_curKey(2) = Trim(Dt.Rows(i)(m_Joken.ColNm_Key(2)))
                    End If
                    If m_Joken.ColNm_Key(3) <> "" Then
                        m_curKey(3) = Trim(Dt.Rows(i)(m_Joken.ColNm_Key(3)))
                    End If
                    ' Enters the break block unless key columns 2 and 3 are both configured and
                    ' all three keys equal the previous row's.
                    If Not (m_preKey(1) = m_curKey(1) And
                        (m_Joken.ColNm_Key(2) <> "" And m_preKey(2) = m_curKey(2)) And
                        (m_Joken.ColNm_Key(3) <> "" And m_preKey(3) = m_curKey(3))) Then
                        ' StartKey picks the outermost level that changed. Levels 1 and 2
                        ' unchanged closes only level 3; level 1 unchanged closes 3 and 2;
                        ' otherwise 3, 2 and 1 close. For example, previous (A, X, p) and current
                        ' (A, Y, q) gives StartKey 2.
                        If (m_preKey(1) = m_curKey(1) And
                            (m_Joken.ColNm_Key(2) <> "" And m_preKey(2) = m_curKey(2))) Then
                            PreKeyLv = 3
                            StartKey = 3
                        ElseIf m_preKey(1) = m_curKey(1) Then
                            PreKeyLv = 3
                            StartKey = 2
                        Else
                            PreKeyLv = 3
                            StartKey = 1
                        End If
                        '１つでも以前のキーと異なれば、小計を出力
                        For ii As Integer = PreKeyLv To StartKey Step -1
                            ' Totals are written innermost first, and each level's accumulator is
                            ' reset right after its total row, so the next group starts from zero.
                            If AddRowHyo_Kei(ii, ErrMsg) < 0 Then
                                Exit Try
                            End If
                            m_grpKei(ii).Initialize()
                        Next

                    End If
                    '伝票を画面にセット
                    If AddRowHyo_Meisai(Dt.Rows(i), ErrMsg) < 0 Then
                        Exit Try
                    End If
                End If
                '過去のキー退避
                If SetPreKey(Dt.Rows(i), ErrMsg, PreKeyLv, StartKey) < 0 Then
                    ' SetPreKey refreshed only the levels from PreKeyLv down to StartKey. Both
                    ' values carry over between rows, so a row without a break rewrites the same
                    ' range with equal keys.
                    Exit Try
                End If
                ' Cancel is polled once per row; stopping leaves the rows written so far on the
                ' sheet and returns -255.
                m_frmSyori.CountUp(1)
                System.Windows.Forms.Application.DoEvents()

                '処理中止ボタンによる抜けか？キャンセルボタンチェック
                If m_frmSyori.CancelClicked = True Then
                    ErrMsg = "処理を中止しました。"
                    Exit Try
                End If
            Next

            ' After the last row every level is closed, 3 down to 1 and then level 0 for the
            ' overall total, without resetting the accumulators.
            For ii As Integer = 3 To 0 Step -1
                If AddRowHyo_Kei(ii, ErrMsg) < 0 Then
                    Exit Try
                End If
            Next
            '合計行がある場合は最終行をフリーズ
            If m_Joken.GokeiOn(0) Then
                m_shtHyo.FrozenTrailingRowCount = m_Joken.LineCount
            Else
                m_shtHyo.FrozenTrailingRowCount = 0
            End If

            RtnVal = 0
            Exit Try

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString + vbCrLf + st.GetMethod.Name
        Finally
            If ErrMsg <> "" Then MessageBox.Show(ErrMsg, "生産明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return RtnVal
    End Function

End Class
