' Builds and fills the purchase-order detail report on a two-sheet Spread grid: sheet 0 (m_shtHyo)
' holds the detail listing with group subtotal rows, and sheet 1 (m_shtSum) the totals view.
' SetSpdDefine must run before any search because it binds those two sheet fields and registers
' the named cell styles. A search validates the screen in FncErrCheck, copies the controls into
' m_Joken, loads _dataSet through GetHtuData, then picks a sheet and draws it. ShowDataHyo walks
' the rows and emits subtotal rows whenever keys change, with SetPreKey keeping the previous row's
' keys in m_preKey and m_keyNm. The Integer functions return 0 on success and -255 otherwise, so
' callers simply stop on a negative result.
Imports MiteRio.FK01
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win.Spread.CellType
Imports MiteRio.Com06
Imports MiteRio.MDL_LS01_Main
Imports MiteRio.SpdComm
Imports MiteRio.CellDefinitions

Partial Public Class PurchaseDetailForm
    Inherits FRM_COM01_001

    'Constituent element definition

    '****************************************************************
    'カスタマイズした表示に関わる属性
    '****************************************************************
    Private Function SetSpdDefine() As Integer

        Dim rtn As Integer
        Dim MyErr As String = ""
        ' Stays -255 unless every step succeeds; any AddNamedStyle call returning nonzero jumps
        ' out of the Try and leaves that value.
        SetSpdDefine = -255

        Try
            ' These two sheet fields are later used by btnSearch_Click and ShowDataHyo, so this
            ' setup must come first.
            m_shtHyo = spdMain.Sheets(0)
            m_shtSum = spdMain.Sheets(1)
            spdMain.TabStripPolicy = TabStripPolicy.Always
            'フォーカス表示状態設定
            SetFocusIndicator(spdMain)
            '日本語入力モードのセット
            SpdComm.ChangeInputmap(spdMain)
            ' Both sheets get identical settings because btnSearch_Click shows one or the other
            ' depending on m_Joken.SyukeiGokei.
            spdMain.Sheets(0).ReferenceStyle = ReferenceStyle.R1C1
            spdMain.Sheets(1).ReferenceStyle = ReferenceStyle.R1C1
            spdMain.Sheets(0).OperationMode = OperationMode.Normal
            spdMain.Sheets(1).OperationMode = OperationMode.Normal
            spdMain.Sheets(0).RowHeader.Visible = False
            spdMain.Sheets(1).RowHeader.Visible = False
            ' The three text styles differ only in horizontal alignment: left, right and center.
            rtn = SpdComm.AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT, MyErr, 255, True, CellHorizontalAlignment.Left, CellVerticalAlignment.Center)
            If rtn <> 0 Then Exit Try
            rtn = SpdComm.AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT_RIGHT, MyErr, 255, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center)
            If rtn <> 0 Then Exit Try
            rtn = SpdComm.AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT_CNTER, MyErr, 255, True, CellHorizontalAlignment.Center, CellVerticalAlignment.Center)
            If rtn <> 0 Then Exit Try
            ' In the currency styles the third argument is 0 for the amount style, comes from the
            ' gKeta..._SYOSU_DISP globals for the TANKA, SUR and JUR styles, and is fixed at 4 for
            ' the two GAI styles; the following pair of numbers gives each style's allowed range.
            rtn = SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_CURRENCY, 0, -99999999999999.0, 99999999999999.0, True, MyErr, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.Yes)
            If rtn <> 0 Then Exit Try
            rtn = SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_TANKA, gKetaTANKA_SYOSU_DISP, -999999999.0, 999999999.0, True, MyErr, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.Yes)
            If rtn <> 0 Then Exit Try
            rtn = SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_SUR, gKetaSUR_SYOSU_DISP, -9999999.0, 9999999.0, True, MyErr, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.Yes)
            If rtn <> 0 Then Exit Try
            rtn = SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_JUR, gKetaJUR_SYOSU_DISP, -9999999.0, 9999999.0, True, MyErr, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.Yes)
            If rtn <> 0 Then Exit Try
            rtn = SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_GAI_TANKA, 4, -999999999.0, 999999999.0, True, MyErr, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.Yes)
            If rtn <> 0 Then Exit Try
            rtn = SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_GAI_KIN, 4, -99999999999.0, 99999999999.0, True, MyErr, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.Yes)

            If rtn <> 0 Then Exit Try
            ' Column 0 is a hidden spacer; ShowDataHyo keeps it and builds the visible columns
            ' from index 1 onward.
            spdMain.Sheets(0).Columns(0).Visible = False '先頭の空白列を非表示
            spdMain.Sheets(1).Columns(0).Visible = False '先頭の空白列を非表示

            ' On the totals sheet, columns 1 to 6 merge adjacent cells with equal values, so a
            ' repeated group value appears once.
            With spdMain.Sheets(1)
                .SetColumnMerge(1, MergePolicy.Always)
                .SetColumnMerge(2, MergePolicy.Always)
                .SetColumnMerge(3, MergePolicy.Always)
                .SetColumnMerge(4, MergePolicy.Always)
                .SetColumnMerge(5, MergePolicy.Always)
                .SetColumnMerge(6, MergePolicy.Always)
            End With
            SetSpdDefine = 0

        Catch ex As Exception
            ' GetFrame(0) of a new StackTrace is the current method's own frame, so the message
            ' ends with this class and method name.
            Dim objSt As StackFrame = New StackTrace().GetFrame(0) 'すぐ上の関数を呼出した関数をStackTraceから取り出す
            MyErr = ex.Message + vbNewLine + vbNewLine + objSt.GetMethod.ReflectedType.ToString + vbNewLine + objSt.GetMethod.Name
        Finally
            ' Shows the Catch text, or whatever the style calls left in MyErr.
            If MyErr <> "" Then
                MessageBox.Show(MyErr, "発注明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    Private Sub btnSyosai_Click(sender As Object, e As System.EventArgs) Handles btnSyosai.Click

        Dim MyErr As String = ""
        Dim dlg As DetailEntryForm = Nothing

        Try
            If spdMain.Visible = True Then
                SaveColumnWidth()
            End If
            ' m_Joken receives the current screen values before the dialog opens; the dialog is
            ' given the condition name shown in cboJoken.
            SetJokenFromCtrl()

            dlg = New DetailEntryForm(cboJoken.SelectedItem.Text)
            Dim rtn As DialogResult = dlg.ShowDialog(Me)

            ' The form is disabled only after the modal dialog closes, while the combo and
            ' controls are rebuilt from m_Joken; Finally always re-enables it.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            'コンボを再設定
            cboJoken.Items.Clear()
            ' The combo is refilled with the single name m_Joken.JokenNm and selected, and
            ' SetCtrlFromJoken then pushes m_Joken back into the controls.
            cboJoken.AddList(m_Joken.JokenNm, "")
            cboJoken.SelectedIndex = 0
            SetCtrlFromJoken()
            ' Only an OK result reruns the search; btnSearch_Click disables and re-enables the
            ' form by itself.
            If rtn = DialogResult.OK Then
                btnSearch_Click(Nothing, Nothing)
            End If

        Catch ex As Exception
            Dim objSt As StackFrame = New StackTrace().GetFrame(0) 'すぐ上の関数を呼出した関数をStackTraceから取り出す
            MyErr = ex.Message + vbNewLine + vbNewLine + objSt.GetMethod.ReflectedType.ToString + vbNewLine + objSt.GetMethod.Name

        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If MyErr <> "" Then
                MessageBox.Show(MyErr, "発注明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' Disposing here releases the dialog on both the normal and the exception path.
            If dlg IsNot Nothing Then
                dlg.Dispose()
                dlg = Nothing
            End If
        End Try

    End Sub

    Private Sub btnSearch_Click(sender As Object, e As System.EventArgs) Handles btnSearch.Click

        Dim MyErr As String = ""

        Try
            ' The form stays disabled for the whole search; every early Exit Try still reaches
            ' Finally, which re-enables it.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' FncErrCheck shows its own message, so MyErr stays empty and Finally adds nothing.
            If FncErrCheck() < 0 Then Exit Try
            FK01_WriteOpeLog("集計", _
                             cboJoken.Text & ", " & _
                             "発注日:  " & txtDenYmdFr.Text & " ～ " & txtDenYmdTo.Text & ", " & _
                             "仕入先コード: " & txtSirskCd.Text)

            '画面遷移時に進捗状況表示
            m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ取得中", "データ表示中"})
            ' The bar is sized with 1 for the fetch step counted by CountUp(0), then resized to
            ' the row count before display, where ShowDataHyo calls CountUp(1) once per row.
            m_frmSyori.SetBarValue(1, 0, 0)
            ' Hiding and emptying the grid first means a failed, cancelled or empty search leaves
            ' it blank and hidden; btnSyosai_Click saves widths only while it is visible.
            spdMain.Visible = False
            spdMain.ActiveSheet.RowCount = 0

            SetJokenFromCtrl()
            ' SetPreKey formats a key name as a date only when its flag is True, so all three
            ' flags start False before each fetch and none carry over from an earlier search.
            For i As Integer = 1 To 3
                m_Joken.ColNm_KeyIsDate(i) = False
            Next

            ' GetHtuData reports its own errors; a negative result just ends the search.
            If GetHtuData() < 0 Then Exit Try
            m_frmSyori.CountUp(0)

            ' DoEvents lets the progress window process a Cancel click before the check below.
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                MyErr = "処理を中止しました。"
                Exit Try
            End If

            ' The message is shown by Finally, and the grid stays hidden.
            If _dataSet.Tables(0).Rows.Count = 0 Then
                MyErr = "集計結果は０件でした。"
                Exit Try
            End If

            Call m_frmSyori.SetBarValue(_dataSet.Tables(0).Rows.Count, 0, 0)
            ' m_cellList is rebuilt with every line-1 output item followed by every line-2 item.
            m_cellList.Clear()
            For intBufRow As Integer = 0 To m_Joken.Hyoji_1.Count - 1
                m_cellList.Add(m_Joken.Hyoji_1(intBufRow))
            Next
            For intBufRow As Integer = 0 To m_Joken.Hyoji_2.Count - 1
                m_cellList.Add(m_Joken.Hyoji_2(intBufRow))
            Next
            ' SyukeiGokei chooses both the query in GetHtuData and the sheet here: True shows the
            ' totals sheet, False the detail sheet, and only the chosen sheet is left visible.
            If m_Joken.SyukeiGokei = True Then
                spdMain.ActiveSheet = m_shtSum
                spdMain.Sheets(0).Visible = False
                spdMain.Sheets(1).Visible = True
                If ShowDataGokei() < 0 Then Exit Try
            Else
                spdMain.ActiveSheet = m_shtHyo
                spdMain.Sheets(0).Visible = True
                spdMain.Sheets(1).Visible = False
                If ShowDataHyo() < 0 Then Exit Try
            End If
            ' Activating column 1 with a top-left scroll brings the view to the first row and
            ' first visible column; the active cell is then placed on hidden column 0.
            spdMain.ActiveSheet.SetActiveCell(0, 1)
            spdMain.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
            spdMain.ActiveSheet.SetActiveCell(0, 0)
            spdMain.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)

            ' On success the progress window is closed and m_frmSyori set to Nothing here, so the
            ' cleanup in Finally runs only when an earlier step exited.
            Call FK01_FncToTopGamen(Me.Handle, MyErr)
            m_frmSyori.Close()
            m_frmSyori = Nothing
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            Call SubChangeMode(MyMode.Hyoji)

        Catch ex As Exception
            Dim objSt As StackFrame = New StackTrace().GetFrame(0) 'すぐ上の関数を呼出した関数をStackTraceから取り出す
            MyErr = ex.Message + vbNewLine + vbNewLine + objSt.GetMethod.ReflectedType.ToString + vbNewLine + objSt.GetMethod.Name
        Finally
            Try
                ' Cleanup errors are swallowed so the form is always re-enabled and any pending
                ' message still shown.
                If m_frmSyori IsNot Nothing Then
                    Call FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If MyErr <> "" Then
                MessageBox.Show(MyErr, "発注明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    Private Function GetHtuData() As Integer

        Dim MyErr As String = ""

        GetHtuData = -255
        Try
            ' The previous result set is disposed before a new, empty DataSet replaces it.
            If _dataSet IsNot Nothing Then
                _dataSet.Dispose()
                _dataSet = Nothing
            End If
            _dataSet = New DataSet()
            ' SyukeiGokei False loads detail rows through GetData, True loads totals through
            ' GetGokeiData; both fill _dataSet and signal failure with a negative result.
            If m_Joken.SyukeiGokei = False Then
                If GetData(_dataSet, MyErr) < 0 Then Exit Try
            Else
                If GetGokeiData(_dataSet, MyErr) < 0 Then Exit Try
            End If
            GetHtuData = 0
        Catch ex As Exception
            Dim objSt As StackFrame = New StackTrace().GetFrame(0) 'すぐ上の関数を呼出した関数をStackTraceから取り出す
            MyErr = ex.Message + vbNewLine + vbNewLine + objSt.GetMethod.ReflectedType.ToString + vbNewLine + objSt.GetMethod.Name
        Finally
            If MyErr <> "" Then
                MessageBox.Show(MyErr, "発注明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    '****************************************************************
    '機能      :発注日小>発注日大のケースはDAY小をDAY大にコピーし前後関係を直す
    '****************************************************************
    Private Sub txtNoukiYmdFr_Validated(sender As Object, e As EventArgs) _
        Handles DeliveryDateFrom.Validated, txtDenYmdFr.Validated

        Dim txtFr As Ctl_GcColorDate
        Dim txtTo As Ctl_GcColorDate

        ' One handler serves both date pairs; sender picks the matching To box, and any other
        ' sender is ignored.
        If sender Is txtDenYmdFr Then
            txtFr = txtDenYmdFr
            txtTo = txtDenYmdTo
        ElseIf sender Is DeliveryDateFrom Then
            txtFr = DeliveryDateFrom
            txtTo = DeliveryDateTo
        Else
            Exit Sub
        End If

        ' Trimmed texts are compared as strings, which orders correctly only when both use the
        ' same fixed-width format. A blank To sorts before any non-blank From and is filled with
        ' it, while a blank From never changes To.
        If Trim(txtTo.Text) < Trim(txtFr.Text) Then
            txtTo.Text = txtFr.Text
        End If

    End Sub

    Private Function FncErrCheck() As Integer

        Dim MyErr As String = ""

        ' -255 also covers failed checks; only the branch where every check passes sets 0.
        FncErrCheck = -255

        Try

            ' Key 1's index is compared with key 2's and key 3's index minus one, so those lists
            ' sit one place apart with index 0 meaning none: cboKey1 index 2 and cboKey2 index 3
            ' count as the same key. Keys 2 and 3 are compared directly, and only when key 2 is
            ' set.
            If cboKey1.SelectedIndex = cboKey2.SelectedIndex - 1 Then
                Me.ActiveControl = cboKey2
                MyErr = "並べ替えの選択が重複しています"
            ElseIf cboKey1.SelectedIndex = cboKey3.SelectedIndex - 1 Or _
                   (cboKey2.SelectedIndex <> 0 And cboKey2.SelectedIndex = cboKey3.SelectedIndex) Then
                Me.ActiveControl = cboKey3
                MyErr = "並べ替えの選択が重複しています"
            ElseIf cboKey2.SelectedIndex = 0 And cboKey3.SelectedIndex <> 0 Then
                Me.ActiveControl = cboKey2
                MyErr = "並べ替え３を指定する場合は並べ替え２を指定してください"
            Else
                ' An output item with ID 発注残 on either line is allowed only when NouhinState is
                ' Zan; GoTo skips the range checks and goes straight to the message.
                If m_Joken.NouhinState <> enmJokenNouhin.Zan Then
                    For i As Integer = 0 To m_Joken.Hyoji_1.Count - 1
                        If m_Joken.Hyoji_1(i).ID = "発注残" Then
                            MyErr = "出力項目に発注残を含む場合は、詳細設定画面の納品状況を「発注残」に変更してください"
                            GoTo ShowMsg
                        End If
                    Next
                    For i As Integer = 0 To m_Joken.Hyoji_2.Count - 1
                        If m_Joken.Hyoji_2(i).ID = "発注残" Then
                            MyErr = "出力項目に発注残を含む場合は、詳細設定画面の納品状況を「発注残」に変更してください"
                            GoTo ShowMsg
                        End If
                    Next
                End If

                '// 2014/06/12 項目間のチェックを追加
                If (Trim(txtDenYmdFr.Text) <> "" And Trim(txtDenYmdTo.Text) <> "") AndAlso (txtDenYmdFr.Text > txtDenYmdTo.Text) Then
                    Me.ActiveControl = txtDenYmdTo
                    MyErr = "発注日の範囲指定が不正です"
                ElseIf (Trim(DeliveryDateFrom.Text) <> "" And Trim(DeliveryDateTo.Text) <> "") AndAlso (DeliveryDateFrom.Text > DeliveryDateTo.Text) Then
                    Me.ActiveControl = DeliveryDateTo
                    MyErr = "明細納期の範囲指定が不正です"
                ElseIf (txtHinCdFr.Text <> "" And txtHinCdTo.Text <> "") AndAlso (txtHinCdFr.Text > txtHinCdTo.Text) Then
                    Me.ActiveControl = txtHinCdTo
                    MyErr = "商品の範囲指定が不正です"
                Else
                    ' Exit Try skips ShowMsg, so a passing check shows nothing.
                    FncErrCheck = 0
                    Exit Try
                End If
            End If

' Every failed check ends here; the form is re-enabled before the message because btnSearch_Click
' had disabled it.
ShowMsg:
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            MessageBox.Show(MyErr, "発注明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' Clearing MyErr stops Finally from showing the same text again; the function still
            ' returns -255.
            MyErr = ""

        Catch ex As Exception
            Dim objSt As StackFrame = New StackTrace().GetFrame(0) 'すぐ上の関数を呼出した関数をStackTraceから取り出す
            MyErr = ex.Message + vbNewLine + vbNewLine + objSt.GetMethod.ReflectedType.ToString + vbNewLine + objSt.GetMethod.Name

        Finally
            If MyErr <> "" Then
                MessageBox.Show(MyErr, "発注明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    ''' <summary>
    ''' Walks key levels from PI_StartKeyNo down to PI_EndKeyNo (Step -1), so the start must be the
    ''' higher number; ShowDataHyo passes its intEndKeyNo (3) as the start. Each level's trimmed key
    ''' value goes to m_preKey and its display name to m_keyNm, with "" when the level has no column
    ''' name. Errors return in PO_ErrMsg without a message box.
    ''' </summary>
    Private Function SetPreKey(ByRef PI_Row As DataRow, ByRef PO_ErrMsg As String, PI_StartKeyNo As Integer, PI_EndKeyNo As Integer) As Integer

        SetPreKey = -255
        Try
            PO_ErrMsg = ""
            For cnt As Integer = PI_StartKeyNo To PI_EndKeyNo Step -1
                'キーのID設定
                If m_Joken.ColNm_Key(cnt) = "" Then
                    m_preKey(cnt) = ""
                Else
                    m_preKey(cnt) = Trim(CStr(PI_Row(m_Joken.ColNm_Key(cnt))))
                End If
                'キーの名称設定
                If m_Joken.ColNm_KeyRm(cnt) = "" Then
                    m_keyNm(cnt) = ""
                ElseIf m_Joken.ColNm_KeyIsDate(cnt) Then
                    ' Names flagged as dates are converted by Com06_99toDD and formatted by
                    ' Com06_DayFmt; other names keep their raw, untrimmed text.
                    m_keyNm(cnt) = Com06_DayFmt(Com06_99toDD(CStr(PI_Row(m_Joken.ColNm_KeyRm(cnt)))))
                Else
                    m_keyNm(cnt) = CStr(PI_Row(m_Joken.ColNm_KeyRm(cnt)))
                End If

            Next
            SetPreKey = 0
        Catch ex As Exception
            Dim objSt As StackFrame = New StackTrace().GetFrame(0) 'すぐ上の関数を呼出した関数をStackTraceから取り出す
            PO_ErrMsg = ex.Message + vbNewLine + vbNewLine + objSt.GetMethod.ReflectedType.ToString + vbNewLine + objSt.GetMethod.Name
        End Try
    End Function

    Private Function ShowDataHyo() As Integer

        Dim MyErr As String = ""
        Dim rows As DataTable
        ' These hold the key-level range whose subtotals were last written, starting at the full
        ' 3-to-1 range for the first row.
        Dim intEndKeyNo As Integer = 3
        Dim intStartKeyNo As Integer = 1

        ShowDataHyo = -255

        Try
            ' The next two calls remove columns 1 through Count-2, keeping column 0 and the last,
            ' then insert Hyoji_1.Count-1 at index 1, leaving one column per line-1 item after the
            ' spacer: with 6 columns and 4 items, 4 are removed and 3 added, giving 5.
            m_shtHyo.RowCount = 0

            '指定列削除
            m_shtHyo.Columns.Remove(1, m_shtHyo.Columns.Count - 2)
            '指定列追加
            m_shtHyo.Columns.Add(1, m_Joken.Hyoji_1.Count - 1)
            ' One header row per output line, each 21 high.
            m_shtHyo.ColumnHeader.Rows.Count = m_Joken.LineCount

            For k As Integer = 0 To m_Joken.LineCount - 1
                m_shtHyo.ColumnHeader.Rows(k).Height = 21.0
            Next

            ' Column j+1 shows line-1 item j; with two lines it also shows line-2 item j in header
            ' row 1 and takes the wider width, so Hyoji_2 needs at least as many items as Hyoji_1.
            For j As Integer = 0 To m_Joken.Hyoji_1.Count - 1
                m_shtHyo.Columns(j + 1).Width = m_Joken.Hyoji_1(j).cellWidth
                m_shtHyo.ColumnHeader.Cells(0, j + 1).Text = m_Joken.Hyoji_1(j).JpnNm
                If m_Joken.LineCount = 2 Then
                    If m_shtHyo.Columns(j + 1).Width < m_Joken.Hyoji_2(j).cellWidth Then
                        m_shtHyo.Columns(j + 1).Width = m_Joken.Hyoji_2(j).cellWidth
                    End If
                    m_shtHyo.ColumnHeader.Cells(1, j + 1).Text = m_Joken.Hyoji_2(j).JpnNm
                End If
            Next

            ' Header-click sorting is enabled only with a single header line.
            If m_Joken.LineCount = 1 Then
                m_shtHyo.Columns(0, m_shtHyo.Columns.Count - 1).AllowAutoSort = True
            Else
                m_shtHyo.Columns(0, m_shtHyo.Columns.Count - 1).AllowAutoSort = False
            End If

            '小計グループ初期化
            _groupTotals(0).Initialize()
            ' Levels 1 to 3 follow the three keys and are reset each time their subtotal row is
            ' written; level 0 is only written after the last row.
            _groupTotals(1).Initialize()
            _groupTotals(2).Initialize()
            _groupTotals(3).Initialize()

            With _dataSet.Tables(0)
                ' Seeds previous keys and names for all three levels from the first row, which
                ' exists because btnSearch_Click stops on an empty table.
                If SetPreKey(.Rows(0), MyErr, intEndKeyNo, intStartKeyNo) < 0 Then Exit Try
                'データ表示
                For i As Integer = 0 To .Rows.Count - 1
                    '先頭行は明細データ追加のみ
                    If i = 0 Then
                        ' The first row starts every group, so no subtotal can come before it.
                        If AddRowHyo_Meisai(.Rows(i), MyErr) < 0 Then Exit Try
                    Else
                        'キーIDを取得
                        For j As Integer = 1 To 3
                            ' Only configured keys are read; an unconfigured level keeps its
                            ' earlier m_curKey value.
                            If m_Joken.ColNm_Key(j) <> "" Then
                                m_curKey(j) = Trim(CStr(.Rows(i).Item(m_Joken.ColNm_Key(j))))
                            End If
                        Next
                        ' Groups continue only when all three keys are configured and equal to the
                        ' previous row's; otherwise the deepest unchanged level decides which
                        ' subtotals close. Example: previous keys (A,X,1), current (A,Y,2): key 1
                        ' matches but key 2 does not, so levels 3 and 2 close.
                        If Not (m_preKey(1) = m_curKey(1) And (m_Joken.ColNm_Key(2) <> "" And m_preKey(2) = m_curKey(2)) And _
                                                              (m_Joken.ColNm_Key(3) <> "" And m_preKey(3) = m_curKey(3))) Then
                            If m_preKey(1) = m_curKey(1) And (m_Joken.ColNm_Key(2) <> "" And m_preKey(2) = m_curKey(2)) Then
                                intEndKeyNo = 3
                                intStartKeyNo = 3
                            ElseIf m_preKey(1) = m_curKey(1) Then
                                intEndKeyNo = 3
                                intStartKeyNo = 2
                            Else
                                intEndKeyNo = 3
                                intStartKeyNo = 1
                            End If
                            ' Subtotals are written deepest level first, and each level's totals
                            ' reset right after its row so the next group starts from zero.
                            For kei As Integer = intEndKeyNo To intStartKeyNo Step -1
                                If AddRowHyo_Kei(kei, MyErr) < 0 Then Exit Try
                                _groupTotals(kei).Initialize()
                            Next
                        End If
                        ' The detail row follows any closing subtotals, so it opens the new group.
                        If AddRowHyo_Meisai(.Rows(i), MyErr) < 0 Then Exit Try
                    End If
                    ' Refreshes previous keys for the levels just closed; on rows with no break
                    ' the range from the last break is re-read, and those values are unchanged.
                    If SetPreKey(.Rows(i), MyErr, intEndKeyNo, intStartKeyNo) < 0 Then Exit Try
                    'カウントアップ
                    m_frmSyori.CountUp(1)

                    ' DoEvents lets a Cancel click register; cancelling returns -255, and this
                    ' function's Finally shows the message.
                    Application.DoEvents()
                    If m_frmSyori.CancelClicked Then
                        MyErr = "処理を中止しました。"
                        Exit Try
                    End If
                Next
            End With

            '末尾にキー項目の小計を追加
            For i As Integer = 3 To 0 Step -1
                ' After the last row every level is closed, 3 down to 0; level 0 is never reset in
                ' the loop, so its row is written only here.
                If AddRowHyo_Kei(i, MyErr) < 0 Then Exit Try
            Next

            '小計を先頭表示にする場合はフリーズで対応
            If m_Joken.GokeiOn(0) Then
                ' The last LineCount rows, added by the loop above, stay frozen at the bottom of
                ' the view.
                m_shtHyo.FrozenTrailingRowCount = m_Joken.LineCount
            Else
                m_shtHyo.FrozenTrailingRowCount = 0
            End If

            ShowDataHyo = 0

        Catch ex As Exception
            Dim objSt As StackFrame = New StackTrace().GetFrame(0) 'すぐ上の関数を呼出した関数をStackTraceから取り出す
            MyErr = ex.Message + vbNewLine + vbNewLine + objSt.GetMethod.ReflectedType.ToString + vbNewLine + objSt.GetMethod.Name
        Finally
            If MyErr <> "" Then
                MessageBox.Show(MyErr, "発注明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

End Class
