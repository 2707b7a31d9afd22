' Configures a two-sheet Spread grid, validates the search inputs and stores them in the shared
' condition object MDL_LZ01_Main.m_Joken, loads a DataSet through MovementReportModule, and
' renders it either as a summary sheet or as a detail sheet with subtotal rows at each sort-key
' change. SetSpdDefine must run before any search, because it assigns the _reportSheet and
' m_shtSum fields that btnSearch_Click switches between. During a search, btnSearch_Click calls
' FncErrCheck, then GetNskData, then ShowDataHyo or ShowDataGokei, while a shared progress window
' in MDL_LZ01_Main.m_frmSyori tracks progress and can be cancelled. ShowDataHyo detects key
' changes using the m_preKey, m_curKey, m_keyNm and _subtotals members, which SetPreKey keeps up
' to date. The functions return 0 on success and -255 otherwise, and each one shows its own error
' message from its Finally block.
Option Explicit On
Option Strict On

Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model

Partial Public Class InOutDetailForm
    Inherits FRM_COM01_001

    '帳票用のセルスタイル設定

    '画面別モジュール変数


    '''<summary>スプレッド初期設定処理</summary>
    Private Function SetSpdDefine() As Integer
        Dim ps_ErrMsg As String = ""
        ' Stays -255 unless every step completes; each Exit Try below leaves it as the failure
        ' status.
        Dim lw_ret As Integer = -255

        Try

            '＊＊シートセル等の初期設定＊＊

            '各々のシートの設定取得
            _reportSheet = spdMain.Sheets(0)
            ' Sheet 0 is the detail report that ShowDataHyo fills, and sheet 1 is the summary
            ' sheet shown when SyukeiGokei is set.
            m_shtSum = spdMain.Sheets(1)

            'タブは表示しない
            spdMain.TabStripPolicy = TabStripPolicy.Never

            'スプレッドの共通設定
            SpdComm.SetFocusIndicator(spdMain)                          'セルフォーカス
            SpdComm.ChangeInputmap(spdMain)                             'エンターキー＝＞右移動
            spdMain.Sheets(0).ReferenceStyle = ReferenceStyle.R1C1      'Ｒ１Ｃ１形式
            spdMain.Sheets(1).ReferenceStyle = ReferenceStyle.R1C1      'Ｒ１Ｃ１形式

            spdMain.Sheets(0).ColumnHeader.DefaultStyle.VerticalAlignment = CellVerticalAlignment.Center
            spdMain.Sheets(1).ColumnHeader.DefaultStyle.VerticalAlignment = CellVerticalAlignment.Center

            spdMain.Sheets(0).OperationMode = OperationMode.Normal
            spdMain.Sheets(1).OperationMode = OperationMode.Normal

            spdMain.Sheets(0).RowHeader.Visible = False
            spdMain.Sheets(1).RowHeader.Visible = False

            'セルスタイル
            With spdMain
                '文字
                If SpdComm.AddNamedStyle_Text(spdMain, _
                                                        C_STYLENAME_TEXT, _
                                                        ps_ErrMsg, 255, True, _
                                                        CellHorizontalAlignment.Left, CellVerticalAlignment.Center) <> 0 Then Exit Try

                '文字（右詰め）
                If SpdComm.AddNamedStyle_Text(spdMain, _
                        C_STYLENAME_TEXT_RIGHT, _
                        ps_ErrMsg, 255, True, _
                        CellHorizontalAlignment.Right, CellVerticalAlignment.Center) <> 0 Then Exit Try

                '文字（センタリング）
                If SpdComm.AddNamedStyle_Text(spdMain, _
                        C_STYLENAME_TEXT_CNTER, _
                        ps_ErrMsg, 255, True, _
                        CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> 0 Then Exit Try

                '数量
                If SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_CURRENCY, _
                                                        0, _
                                                        -99999999999999, _
                                                        99999999999999, _
                                                        True, ps_ErrMsg, _
                                                        True, True, True, _
                                                        CellHorizontalAlignment.Right, CellVerticalAlignment.Center, _
                                                        LeadingZero.UseRegional) <> 0 Then Exit Try

                '単価
                If SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_TANKA, _
                                                        gKetaTANKA_SYOSU_DISP, _
                                                        -999999999, _
                                                        999999999, _
                                                        True, ps_ErrMsg, _
                                                        True, True, True, _
                                                        CellHorizontalAlignment.Right, CellVerticalAlignment.Center, _
                                                        LeadingZero.UseRegional) <> 0 Then Exit Try

                '数量（小計計）DECIMAL(10,5)>>System.Decimal?
                If SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_SUR, _
                                                        gKetaSUR_SYOSU_DISP, _
                                                        -9999999, _
                                                        9999999, _
                                                        True, ps_ErrMsg, _
                                                        True, True, True, _
                                                        CellHorizontalAlignment.Right, CellVerticalAlignment.Center, _
                                                        LeadingZero.UseRegional) <> 0 Then Exit Try

                '重量（小計計）FLOAT>>System.Double?
                If SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_JUR, _
                                                        gKetaJUR_SYOSU_DISP, _
                                                        -9999999, _
                                                        9999999, _
                                                        True, ps_ErrMsg, _
                                                        True, True, True, _
                                                        CellHorizontalAlignment.Right, CellVerticalAlignment.Center, _
                                                        LeadingZero.UseRegional) <> 0 Then Exit Try

            End With

            ' Column 0 is hidden on both sheets; ShowDataHyo keeps it when rebuilding columns and
            ' writes headers from column 1 onward.
            spdMain.Sheets(0).Columns(0).Visible = False
            spdMain.Sheets(1).Columns(0).Visible = False

            With spdMain.Sheets(1)
                ' MergePolicy.Always on columns 1 to 6 of the summary sheet joins vertically
                ' adjacent cells that hold the same value, so a repeated group value is displayed
                ' once.
                .SetColumnMerge(1, MergePolicy.Always)
                .SetColumnMerge(2, MergePolicy.Always)
                .SetColumnMerge(3, MergePolicy.Always)
                .SetColumnMerge(4, MergePolicy.Always)
                .SetColumnMerge(5, MergePolicy.Always)
                .SetColumnMerge(6, MergePolicy.Always)
            End With

            lw_ret = 0

        Catch ex As Exception
            ' The message combines the exception text with the type and name of the method in the
            ' current frame, and Finally shows it; the same pattern recurs in every method here.
            Dim lw_st As StackFrame = New StackTrace().GetFrame(0)
            ps_ErrMsg = ex.Message & vbCrLf & vbCrLf & lw_st.GetMethod().ReflectedType.ToString & vbCrLf & lw_st.GetMethod().Name

        Finally
            'メッセージエリアに詳細メッセージを表示
            If ps_ErrMsg <> "" Then MessageBox.Show(ps_ErrMsg, "入出庫明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

        Return lw_ret

    End Function

    ''' <summary>
    ''' Opens the condition dialog seeded from the current controls, then rebuilds the condition
    ''' combo from the name the dialog left in m_Joken, and reruns the search only when the dialog
    ''' returned OK.
    ''' </summary>
    Private Sub btnSyosai_Click(sender As Object, e As EventArgs) Handles btnSyosai.Click

        Dim ps_ErrMsg As String = ""
        Dim pf_Syosai As SearchConditionDialog = Nothing
        Dim lw_DlgRet As Windows.Forms.DialogResult

        Try

            '詳細指定画面を表示
            If spdMain.Visible = True Then SaveColumnWidth()

            ' The key slots receive the combo items' Tag values here, while btnSearch_Click later
            ' overwrites them with the items' Text.
            With MDL_LZ01_Main.m_Joken
                .Key(1) = CStr(cboKey1.SelectedItem.Tag)
                .Key(2) = CStr(cboKey2.SelectedItem.Tag)
                .Key(3) = CStr(cboKey3.SelectedItem.Tag)

                .SyoriKbn = CStr(cboSyoriKbn.SelectedItem.Tag)
                .HinCdFr = txtHinCdFr.Text
            End With

            pf_Syosai = New SearchConditionDialog(cboJoken.SelectedItem.Text)

            lw_DlgRet = pf_Syosai.ShowDialog(Me)

            ' The form stays disabled while the combo is rebuilt; Finally re-enables it even when
            ' an exception is raised.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' cboJoken is reduced to a single entry, the condition name held in m_Joken.JokenNm,
            ' and that entry is selected.
            cboJoken.Items.Clear()
            cboJoken.AddList(MDL_LZ01_Main.m_Joken.JokenNm, "")
            cboJoken.SelectedIndex = 0

            '画面制御
            SetCtrlFromJoken()

            If lw_DlgRet = Windows.Forms.DialogResult.OK Then
                ' The search handler is called directly with Nothing arguments; it never reads
                ' sender or e.
                btnSearch_Click(Nothing, Nothing)
            End If

        Catch ex As Exception
            Dim lw_st As StackFrame = New StackTrace().GetFrame(0)
            ps_ErrMsg = ex.Message & vbCrLf & vbCrLf & lw_st.GetMethod().ReflectedType.ToString & vbCrLf & lw_st.GetMethod().Name

        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            'メッセージエリアに詳細メッセージを表示
            If ps_ErrMsg <> "" Then MessageBox.Show(ps_ErrMsg, "入出庫明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            '終了処理
            If Not pf_Syosai Is Nothing Then
                ' Disposing in Finally releases the modal dialog on every path, including
                ' exceptions.
                pf_Syosai.Dispose()
                pf_Syosai = Nothing
            End If

        End Try

    End Sub

    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click

        Dim ps_ErrMsg As String = ""

        Try

            ' The form is disabled for the whole search; FncErrCheck re-enables it itself before
            ' showing a validation message.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' Exit Sub inside Try still runs Finally, which re-enables the form; FncErrCheck has
            ' already shown and cleared its own message, so nothing further appears.
            If FncErrCheck() < 0 Then Exit Sub

            ' The progress window has a fetch stage and a display stage: CountUp(0) is called once
            ' after the fetch, and CountUp(1) once per row in ShowDataHyo.
            MDL_LZ01_Main.m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ取得中", "データ表示中"})
            MDL_LZ01_Main.m_frmSyori.SetBarValue(1, 0, 0)

            ' The grid is hidden and its active sheet emptied before the new result is drawn.
            spdMain.Visible = False
            spdMain.ActiveSheet.RowCount = 0

            '検索条件（MDL_LZ01_Main.m_Joken）をセット
            With MDL_LZ01_Main.m_Joken
                ' The date flags for all three key levels are reset here, so SetPreKey formats a
                ' key name as a date only if a flag is set again after this point.
                For ii As Integer = 1 To 3
                    .ColNm_KeyIsDate(ii) = False
                Next ii

                ' Here the key slots take the items' Text, replacing the Tag values stored by
                ' btnSyosai_Click.
                .Key(1) = cboKey1.SelectedItem.Text

                .Key(2) = cboKey2.SelectedItem.Text

                .Key(3) = cboKey3.SelectedItem.Text

                ' The date bounds are stored trimmed, so bounds that contain only blanks become
                ' empty strings.
                .InYmdFr = Trim(txtInYmdFr.Text)
                .InYmdTo = Trim(txtInYmdTo.Text)
                .OutYmdFr = Trim(txtOutYmdFr.Text)
                .OutYmdTo = Trim(txtOutYmdTo.Text)

                .SyoriKbn = CStr(cboSyoriKbn.SelectedItem.Tag)
                .HinCdFr = txtHinCdFr.Text

            End With

            'データ取得
            If GetNskData() < 0 Then Exit Sub

            MDL_LZ01_Main.m_frmSyori.CountUp(0)
            ' DoEvents lets a click on the progress window's cancel button be processed before
            ' CancelClicked is checked.
            Application.DoEvents()

            If MDL_LZ01_Main.m_frmSyori.CancelClicked Then
                ps_ErrMsg = "処理を中止しました。"
                Exit Sub
            End If

            ' This zero-row exit is what allows ShowDataHyo to read Rows(0) without its own check.
            If _dataSet.Tables(0).Rows.Count = 0 Then
                ps_ErrMsg = "集計結果は０件でした。"
                Exit Sub
            End If

            MDL_LZ01_Main.m_frmSyori.SetBarValue(_dataSet.Tables(0).Rows.Count, 0, 0)

            ' m_cellList is rebuilt with every first-line cell followed by every second-line cell.
            m_cellList.Clear()
            For ii As Integer = 0 To MDL_LZ01_Main.m_Joken.FirstRowCells.Count - 1
                m_cellList.Add(MDL_LZ01_Main.m_Joken.FirstRowCells(ii))
            Next ii

            For ii As Integer = 0 To MDL_LZ01_Main.m_Joken.SecondRowCells.Count - 1
                m_cellList.Add(MDL_LZ01_Main.m_Joken.SecondRowCells(ii))
            Next ii

            ' SyukeiGokei selects the summary sheet and ShowDataGokei; otherwise the detail sheet
            ' and ShowDataHyo are used. Only the chosen sheet is left visible.
            If MDL_LZ01_Main.m_Joken.SyukeiGokei Then
                spdMain.ActiveSheet = m_shtSum
                spdMain.Sheets(0).Visible = False
                spdMain.Sheets(1).Visible = True


                'Spreadへのデータ表示
                If ShowDataGokei() < 0 Then Exit Sub

            Else
                spdMain.ActiveSheet = _reportSheet
                spdMain.Sheets(0).Visible = True
                spdMain.Sheets(1).Visible = False


                'Spreadへのデータ表示
                If ShowDataHyo() < 0 Then Exit Sub

            End If

            ' Activating column 1 with Top and Left alignment scrolls the grid to its top-left
            ' corner; the active cell is then moved to hidden column 0 with minimal scrolling.
            spdMain.ActiveSheet.SetActiveCell(0, 1)
            spdMain.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)

            spdMain.ActiveSheet.SetActiveCell(0, 0)
            spdMain.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)

            FK01.FK01_FncToTopGamen(Me.Handle, ps_ErrMsg)

            ' The progress window is closed and cleared on success, so Finally finds Nothing and
            ' skips its own close.
            MDL_LZ01_Main.m_frmSyori.Close()
            MDL_LZ01_Main.m_frmSyori = Nothing

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            SubChangeMode(MyMode.Display)

        Catch ex As Exception
            Dim lw_st As StackFrame = New StackTrace().GetFrame(0)
            ps_ErrMsg = ex.Message & vbCrLf & vbCrLf & lw_st.GetMethod().ReflectedType.ToString & vbCrLf & lw_st.GetMethod().Name

        Finally

            ' The nested Try swallows any error raised while closing the progress window, so the
            ' form is still re-enabled and the message still shown.
            Try

                If MDL_LZ01_Main.m_frmSyori IsNot Nothing Then
                    FK01.FK01_FncToTopGamen(Me.Handle, "")
                    MDL_LZ01_Main.m_frmSyori.Close()
                    MDL_LZ01_Main.m_frmSyori = Nothing
                End If

            Catch ex As Exception
            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            'メッセージエリアに詳細メッセージを表示
            If ps_ErrMsg <> "" Then MessageBox.Show(ps_ErrMsg, "入出庫明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try

    End Sub

    ''' <summary>
    ''' Replaces _dataSet with a fresh DataSet filled by MovementReportModule, using the summary
    ''' query when SyukeiGokei is set; returns 0 or -255.
    ''' </summary>
    Private Function GetNskData() As Integer

        Dim ps_ErrMsg As String = ""
        Dim lw_ret As Integer = -255

        Try

            ' The previous result is disposed before a new DataSet takes its place.
            If _dataSet IsNot Nothing Then
                _dataSet.Dispose()
                _dataSet = Nothing
            End If

            _dataSet = New DataSet

            If MDL_LZ01_Main.m_Joken.SyukeiGokei = False Then
                ' A negative return leaves lw_ret at -255; any message the module placed in
                ' ps_ErrMsg is shown by Finally.
                If MovementReportModule.GetData(_dataSet, ps_ErrMsg) < 0 Then Exit Try

            Else
                If MovementReportModule.GetGokeiData(_dataSet, ps_ErrMsg) < 0 Then Exit Try

            End If

            lw_ret = 0

        Catch ex As Exception
            Dim lw_st As StackFrame = New StackTrace().GetFrame(0)
            ps_ErrMsg = ex.Message & vbCrLf & vbCrLf & lw_st.GetMethod().ReflectedType.ToString & vbCrLf & lw_st.GetMethod().Name

        Finally
            'メッセージエリアに詳細メッセージを表示
            If ps_ErrMsg <> "" Then MessageBox.Show(ps_ErrMsg, "入出庫明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try

        Return lw_ret

    End Function

    ''' <summary>
    ''' Runs after either From box is validated. The comparison is text-based and character by
    ''' character, so a blank To sorts below any non-blank From and receives a copy of it, while a
    ''' blank From never changes To.
    ''' </summary>
    Private Sub txtNoukiYmdFr_Validated(sender As Object, e As EventArgs) Handles txtInYmdFr.Validated, _
                                                                   txtOutYmdFr.Validated

        If sender Is txtInYmdFr Then
            If Trim(txtInYmdTo.Text) < Trim(txtInYmdFr.Text) Then
                txtInYmdTo.Text = txtInYmdFr.Text
            End If
        Else
            If Trim(txtOutYmdTo.Text) < Trim(txtOutYmdFr.Text) Then
                txtOutYmdTo.Text = txtOutYmdFr.Text
            End If
        End If

    End Sub

    '''<summary>入力エラーチェック処理</summary>
    Private Function FncErrCheck() As Integer
        ' Returns 0 when the sort keys and both date ranges are consistent; otherwise it moves
        ' focus to the offending control, shows the message itself, and returns -255.
        Dim ps_ErrMsg As String = ""
        Dim lw_ret As Integer = -255

        Try

            ' The -1 offset pairs cboKey1 index i with index i+1 in cboKey2 and cboKey3, whose
            ' index 0 means no key. For example, key1 at 2 and key2 at 3 name the same field and
            ' are rejected.
            If cboKey1.SelectedIndex = cboKey2.SelectedIndex - 1 Then
                Me.ActiveControl = cboKey2
                ps_ErrMsg = "並べ替えの選択が重複しています"

            ElseIf cboKey1.SelectedIndex = cboKey3.SelectedIndex - 1 _
            Or (cboKey2.SelectedIndex <> 0 And cboKey2.SelectedIndex = cboKey3.SelectedIndex) Then
                ' Key2 and key3 count as duplicates only when key2 is nonzero, because both at 0
                ' means neither is set.
                Me.ActiveControl = cboKey3
                ps_ErrMsg = "並べ替えの選択が重複しています"

            ElseIf cboKey2.SelectedIndex = 0 And cboKey3.SelectedIndex <> 0 Then
                ' A third key without a second key is rejected, so the key levels are always
                ' filled from level 1 inward.
                Me.ActiveControl = cboKey2
                ps_ErrMsg = "並べ替え３を指定する場合は並べ替え２を指定してください"

            ElseIf Trim(txtInYmdFr.Text) <> "" And Trim(txtInYmdTo.Text) <> "" _
            AndAlso txtInYmdFr.Text > txtInYmdTo.Text Then
                ' The check applies only when both ends are non-blank, and compares the texts as
                ' strings, so it follows date order only when both use the same fixed-width form.
                Me.ActiveControl = txtInYmdTo
                ps_ErrMsg = "入庫日の範囲指定が不正です"

            ElseIf Trim(txtOutYmdFr.Text) <> "" And Trim(txtOutYmdTo.Text) <> "" _
              AndAlso txtOutYmdFr.Text > txtOutYmdTo.Text Then
                Me.ActiveControl = txtOutYmdTo
                ps_ErrMsg = "出庫日の範囲指定が不正です"

            Else
                lw_ret = 0
                Exit Try
            End If

            ' Reached only on a validation failure. The form is re-enabled and the cursor reset so
            ' the user can act on the focused control, and the text is cleared afterwards so
            ' Finally does not show it a second time.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            MessageBox.Show(ps_ErrMsg, "入出庫明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            ps_ErrMsg = ""

        Catch ex As Exception
            Dim lw_st As StackFrame = New StackTrace().GetFrame(0)
            ps_ErrMsg = ex.Message & vbCrLf & vbCrLf & lw_st.GetMethod().ReflectedType.ToString & vbCrLf & lw_st.GetMethod().Name

        Finally
            'メッセージエリアに詳細メッセージを表示
            If ps_ErrMsg <> "" Then MessageBox.Show(ps_ErrMsg, "入出庫明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try

        Return lw_ret

    End Function

    '''<summary>前行キー設定処理</summary>
    '''<param name="PI_Row">[IN]検索結果の新規行</param>
    '''<param name="PO_ErrMsg">[OUT]エラーメッセージ</param>
    '''<param name="PI_StartKeyNo">[IN]比較対象開始キー（m_curKeyの開始添字）</param>
    '''<param name="PI_EndKeyNo">[IN]比較対象終了キー（m_curKeyの終了添字）</param>
    '''<returns>ステータス（0=正常、0以外=エラー）</returns>
    Private Function SetPreKey(ByRef PI_Row As DataRow, _
                               ByRef PO_ErrMsg As String, _
                               ByVal PI_StartKeyNo As Integer, _
                               ByVal PI_EndKeyNo As Integer) As Integer

        Dim lw_ret As Integer = -255

        Try

            ' Cleared first, so a caller sees an empty message whenever the function returns 0.
            PO_ErrMsg = ""

            ' Step -1 walks from PI_StartKeyNo down to PI_EndKeyNo, so the start must be the
            ' larger index. With 3 and 1, all three levels are stored; with 3 and 2, only levels 3
            ' and 2.
            For ii As Integer = PI_StartKeyNo To PI_EndKeyNo Step -1

                'キーが未設定の場合、キー変化判定対象外
                If MDL_LZ01_Main.m_Joken.ColNm_Key(ii) = "" Then
                    ' An unset key level stores an empty string, so it never differs from one row
                    ' to the next.
                    m_preKey(ii) = ""
                Else
                    ' CStr on a DBNull cell throws, and the Catch turns that into a -255 status
                    ' with the exception text in PO_ErrMsg.
                    m_preKey(ii) = Trim(CStr(PI_Row.Item(MDL_LZ01_Main.m_Joken.ColNm_Key(ii))))
                End If

                'キーに対する呼称セット
                If MDL_LZ01_Main.m_Joken.ColNm_KeyRm(ii) = "" Then
                    m_keyNm(ii) = ""
                Else

                    If MDL_LZ01_Main.m_Joken.ColNm_KeyIsDate(ii) Then
                        ' For date keys, the raw column value is converted by Com06_99toDD and
                        ' then formatted by Com06_DayFmt before being kept as the level's display
                        ' name.
                        m_keyNm(ii) = Com06_DayFmt(Com06_99toDD(CStr(PI_Row.Item(MDL_LZ01_Main.m_Joken.ColNm_KeyRm(ii)))))
                    Else
                        m_keyNm(ii) = CStr(PI_Row.Item(MDL_LZ01_Main.m_Joken.ColNm_KeyRm(ii)))
                    End If

                End If

            Next ii

            lw_ret = 0

        Catch ex As Exception
            Dim lw_st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & lw_st.GetMethod().ReflectedType.ToString & vbCrLf & lw_st.GetMethod().Name

        End Try

        Return lw_ret

    End Function

    '''<summary>データ表示処理</summary>
    Private Function ShowDataHyo() As Integer

        Dim ps_ErrMsg As String = ""
        Dim pt_Table As DataTable

        ' lw_BrkKeyInx is always 3 here, and lw_BrkKey is the outermost level whose subtotal is
        ' emitted. The initial 3 and 1 make the first SetPreKey store all three levels.
        Dim lw_BrkKeyInx As Integer = 3             '変化チェックキー添字（外→内）
        Dim lw_BrkKey As Integer = 1                '変化チェックキー数（1～3）

        Dim lw_ret As Integer = -255

        Try

            With _reportSheet

                'クリア
                .RowCount = 0
                ' Removes every column except hidden column 0 and the last one, then inserts
                ' enough to leave one column per first-line cell. For example, 10 columns with 5
                ' cells: 8 are removed, 4 are added, and 6 remain.
                .Columns.Remove(1, .Columns.Count - 2)
                .Columns.Add(1, MDL_LZ01_Main.m_Joken.FirstRowCells.Count - 1)
                ' One header row per layout line, each 21 high.
                .ColumnHeader.Rows.Count = MDL_LZ01_Main.m_Joken.LineCount
                For ii As Integer = 0 To MDL_LZ01_Main.m_Joken.LineCount - 1
                    .ColumnHeader.Rows(ii).Height = 21

                Next ii

                'ヘッダー設定
                For ii As Integer = 0 To MDL_LZ01_Main.m_Joken.FirstRowCells.Count - 1
                    .Columns(ii + 1).Width = CSng(MDL_LZ01_Main.m_Joken.FirstRowCells(ii).cellWidth)
                    .ColumnHeader.Cells(0, ii + 1).Text = MDL_LZ01_Main.m_Joken.FirstRowCells(ii).JapaneseName

                    ' With two lines, SecondRowCells is read at the same index as FirstRowCells,
                    ' and the column takes the wider of the two cell widths.
                    If MDL_LZ01_Main.m_Joken.LineCount = 2 Then
                        '下段項目幅調整
                        If .Columns(ii + 1).Width < MDL_LZ01_Main.m_Joken.SecondRowCells(ii).cellWidth Then
                            .Columns(ii + 1).Width = CSng(MDL_LZ01_Main.m_Joken.SecondRowCells(ii).cellWidth)
                        End If
                        .ColumnHeader.Cells(1, ii + 1).Text = MDL_LZ01_Main.m_Joken.SecondRowCells(ii).JapaneseName
                    End If
                Next ii

                ' Automatic sorting is allowed only when the layout has a single line.
                If MDL_LZ01_Main.m_Joken.LineCount = 1 Then
                    .Columns(0, .Columns.Count - 1).AllowAutoSort = True
                Else
                    'ソート無効
                    .Columns(0, .Columns.Count - 1).AllowAutoSort = False
                End If

                'メンバクリア
                _subtotals(0).Initialize()                '最小グループ計初期化
                ' Index 0 holds the grand total and indexes 1 to 3 the group totals for each key
                ' level; the final 3-to-0 loop emits all four.
                _subtotals(1).Initialize()                '最小グループ計初期化
                _subtotals(2).Initialize()                '最小グループ計初期化
                _subtotals(3).Initialize()                '最小グループ計初期化

                ' Rows(0) is read below with no count check; btnSearch_Click has already returned
                ' when the table is empty.
                pt_Table = _dataSet.Tables(0)

                '1行目のKEYを前回KEY（m_preKey）にセットする
                If SetPreKey(pt_Table.Rows(0), ps_ErrMsg, lw_BrkKeyInx, lw_BrkKey) < 0 Then Exit Try

                For ii As Integer = 0 To pt_Table.Rows.Count - 1

                    '1行目は集計の必要性なし
                    If ii = 0 Then
                        ' The first row has no previous row to compare with, so it is written
                        ' without a break check.
                        If AddRowHyo_Meisai(pt_Table.Rows(ii), ps_ErrMsg) < 0 Then Exit Try
                    Else

                        For jj As Integer = 1 To 3
                            If MDL_LZ01_Main.m_Joken.ColNm_Key(jj) <> "" Then
                                ' Only key levels that have a column name are refreshed; the
                                ' others keep whatever m_curKey already held.
                                m_curKey(jj) = Trim(CStr(pt_Table.Rows(ii).Item(MDL_LZ01_Main.m_Joken.ColNm_Key(jj))))
                            End If
                        Next jj

                        '前行と今回の判定キーが１つ以上異なる場合、集計行を追加
                        If m_preKey(1) = m_curKey(1) And _
                        ((MDL_LZ01_Main.m_Joken.ColNm_Key(2) <> "" And m_preKey(2) = m_curKey(2)) And _
                            (MDL_LZ01_Main.m_Joken.ColNm_Key(3) <> "" And m_preKey(3) = m_curKey(3))) Then
                        Else

                            '小計計出力
                            If m_preKey(1) = m_curKey(1) And _
                            (MDL_LZ01_Main.m_Joken.ColNm_Key(2) <> "" And m_preKey(2) = m_curKey(2)) Then
                                ' The empty Then above skips subtotals only when all three key
                                ' columns are set and all three values match the previous row.
                                ' Here, keys 1 and 2 unchanged with key 2 set means only the level
                                ' 3 subtotal is emitted.
                                lw_BrkKeyInx = 3
                                lw_BrkKey = 3         'チェックキー数（3=3キー)
                            ElseIf m_preKey(1) = m_curKey(1) Then
                                ' Key 1 is unchanged but key 2 differs, so the subtotals for
                                ' levels 3 and 2 are emitted.
                                lw_BrkKeyInx = 3
                                lw_BrkKey = 2
                            Else
                                ' Key 1 differs, so the subtotals for all three levels are
                                ' emitted, innermost first.
                                lw_BrkKeyInx = 3
                                lw_BrkKey = 1
                            End If

                            ' Innermost groups close first. For example, moving from keys A,X,p to
                            ' A,Y,q gives lw_BrkKey 2, which emits subtotal 3, resets it, then
                            ' emits subtotal 2 and resets it.
                            For jj As Integer = lw_BrkKeyInx To lw_BrkKey Step -1
                                If AddRowHyo_Kei(jj, ps_ErrMsg) < 0 Then Exit Try

                                ' The accumulator is reset right after its row is written, so the
                                ' next group starts from zero.
                                _subtotals(jj).Initialize()
                            Next jj

                        End If

                        '１行目から各行毎１行設定
                        If AddRowHyo_Meisai(pt_Table.Rows(ii), ps_ErrMsg) < 0 Then Exit Try

                    End If

                    '前行キー設定
                    If SetPreKey(pt_Table.Rows(ii), ps_ErrMsg, lw_BrkKeyInx, lw_BrkKey) < 0 Then Exit Try

                    ' The SetPreKey call above refreshes only levels 3 down to lw_BrkKey; the
                    ' outer levels were unchanged, so their stored values remain correct.
                    MDL_LZ01_Main.m_frmSyori.CountUp(1)
                    Application.DoEvents()
                    ' A cancel exits with -255 and the message, leaving the rows drawn so far on
                    ' the sheet.
                    If MDL_LZ01_Main.m_frmSyori.CancelClicked Then
                        ps_ErrMsg = "処理を中止しました。"
                        Exit Try

                    End If
                Next ii

                ' After the last row, every open group is closed from level 3 outward, and index 0
                ' emits the grand total.
                For ii As Integer = 3 To 0 Step -1
                    If AddRowHyo_Kei(ii, ps_ErrMsg) < 0 Then Exit Try
                Next ii

                ' When the grand total is enabled, the last LineCount rows stay frozen at the
                ' bottom of the sheet while the detail rows scroll.
                If MDL_LZ01_Main.m_Joken.GokeiOn(0) Then
                    .FrozenTrailingRowCount = MDL_LZ01_Main.m_Joken.LineCount
                Else
                    .FrozenTrailingRowCount = 0
                End If

            End With

            lw_ret = 0

        Catch ex As Exception
            Dim lw_st As StackFrame = New StackTrace().GetFrame(0)
            ps_ErrMsg = ex.Message & vbCrLf & vbCrLf & lw_st.GetMethod().ReflectedType.ToString & vbCrLf & lw_st.GetMethod().Name

        Finally
            'メッセージエリアに詳細メッセージを表示
            If ps_ErrMsg <> "" Then MessageBox.Show(ps_ErrMsg, "入出庫明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try

        Return lw_ret

    End Function

End Class
