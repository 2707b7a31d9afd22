' Builds and drives the spreadsheet list of the WebReport publication settings screen: it lays out
' the sheet's columns and styles, locks cells row by row by their state, and switches the screen
' and function keys between modes. Cell navigation events feed ShowEditor, which tracks the
' current cell in m_curRow/m_curCol and overlays a control on it. LeaveCell calls HideEditor,
' which writes the control's value back through CellUpdateFromEditor. A real change sets the
' change flag column m_chgCol, colours the row header and enters the ItiranChanged mode. Most
' methods catch exceptions and show the message in a box titled with the screen name.
Partial Public Class PublicationSettingsForm
    Inherits FRM_COM01_001

#Region "コントロール"

#End Region

#Region "定数宣言"

#End Region


#Region "メンバー変数"

#End Region

#Region "SpreadViwe関連"

    ''' <summary>
    ''' Returns RTN_OK only after every step succeeds; any style registration that does not return
    ''' RTN_OK leaves the method early with -255, and whatever text the helper left in ERR_MSG is
    ''' shown by the Finally block.
    ''' </summary>
    Private Function SetSpdDefine() As Integer

        ' Stays -255 unless the last line of the Try block is reached, so callers can compare
        ' against RTN_OK.
        Dim rtn As Integer = -255
        Dim ERR_MSG As String = ""

        Try
            ' Shows the tab strip even though only sheet 0 is used, and applies the shared focus
            ' indicator and key map before the selection rules below.
            spdMain.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always

            SpdComm.SetFocusIndicator(spdMain)
            SpdComm.ChangeInputmap(spdMain)
            '連続データのタイプ
            spdMain.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None
            '行列番号の指定形式
            spdMain.ActiveSheet.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
            With spdMain.ActiveSheet.Models.Selection
                ' 複数選択の可否（複数範囲選択）
                .SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
                ' セル単位の選択可否
                .SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell
            End With
            ' シートの編集許可
            spdMain.ActiveSheet.OperationMode = FarPoint.Win.Spread.OperationMode.Normal

            'Style登録
            If SpdComm.AddNamedStyle_CheckBox(spdMain, C_STYLENAME_CHK, ERR_MSG, False, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> RTN_OK Then Exit Try
            ' Left- and right-aligned text styles share the 255-character limit and differ only in
            ' alignment.
            If SpdComm.AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT, ERR_MSG, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> RTN_OK Then Exit Try
            If SpdComm.AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT_RIGHT, ERR_MSG, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> RTN_OK Then Exit Try
            ' Integer cells accept -9999999999 to 9999999999 with 0 decimal places, right-aligned.
            If SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_INTEGER, 0, -9999999999.0, 9999999999.0, True, ERR_MSG, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) <> RTN_OK Then Exit Try

            With spdMain.ActiveSheet
                ' 28 columns, indices 0 to 27, match the range that SetSpdCellLock locks (5 to 27)
                ' and the file name editor column 24.
                .ColumnCount = 28
                '行
                .RowCount = 0

                ' Column 0 holds the change flag (m_chgCol), column 2 the state code read by
                ' SetSpdCellLock and column 4 the flag it tests together with that code; all three
                ' are hidden.
                .Columns(0).Visible = False
                .Columns(2).Visible = False
                .Columns(4).Visible = False
                'グループコード
                .Columns(5).Width = 60
                'グループ名
                .Columns(6).Visible = False
                '宛先毎文書コード
                .Columns(7).Width = 60
                '宛先
                .Columns(11).Width = 110
                '帳票名
                .Columns(12).Width = 140
                '福祉用具貸与 件数
                .Columns(13).Visible = False
                '福祉用具貸与 金額
                .Columns(14).Visible = False
                '社内控用明細 件数
                .Columns(15).Visible = False
                '受領書 件数
                .Columns(16).Width = 150
                '回数
                .Columns(17).Width = 60
                '明細PDF件数
                .Columns(18).Width = 90
                '公開対象件数
                .Columns(19).Visible = False
                '合計件数
                .Columns(20).Width = 80
                '未印刷件数
                .Columns(21).Visible = False
                '公開件数
                .Columns(22).Width = 80
                '非公開件数
                .Columns(23).Width = 80
                '残回数
                .Columns(8).Width = 110
                '初回日付
                .Columns(9).Width = 110
                '最終日付
                .Columns(10).Width = 140

                'ファイル名
                .Columns(24).Width = 180
                'ファイル出力日時
                .Columns(25).Width = 90
                'ファイル削除日
                .Columns(26).Width = 140
                '公開区分
                .Columns(27).Width = 80

            End With

            '変更フラグ列
            m_chgCol = 0
            '削除フラグ格納列
            m_delCol = 1

            ' Reached only when every style registered and the layout was applied without an
            ' exception.
            rtn = RTN_OK
        Catch ex As Exception
            ' Frame 0 is this method, so the message names the class and method where the
            ' exception was caught.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ERR_MSG = ex.Message & ControlChars.NewLine & ControlChars.NewLine &
                            st.GetMethod().ReflectedType.ToString() & ControlChars.NewLine &
                            st.GetMethod().Name
        Finally
            ' Also runs on the early exits above, so a message left by a failed style registration
            ' is displayed here.
            If ERR_MSG <> "" Then
                MessageBox.Show(ERR_MSG, "WebReport公開設定", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return rtn

    End Function

    ''' <summary>
    ''' 行のロック制御を行う
    ''' </summary>
    ''' <param name="PI_FirstRow">開始行番号</param>
    ''' <param name="PI_LastRow">終了行番号</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetSpdCellLock(ByVal PI_FirstRow As Integer, ByVal PI_LastRow As Integer, ByRef PO_ErrMsg As String) As Integer
        Dim varButtonListFirst As New System.Collections.Generic.List(Of Point)
        Dim varButtonListAfter As New System.Collections.Generic.List(Of Point)
        Dim lngFrom As Integer
        Dim lngTo As Integer
        Dim rtn As Integer = -255
        Dim PW_ShoriKbn As String = ""

        Try

            PO_ErrMsg = ""
            PW_ShoriKbn = spdMain.ActiveSheet.Cells(PI_FirstRow, 2).Value.ToString

            With spdMain
                ' Starts by making every column from 1 to the last editable, then the following
                ' steps narrow that down, so their order matters.
                SpdComm.SetCellState(.ActiveSheet, PI_FirstRow, 1, PI_LastRow, .ActiveSheet.ColumnCount - 1, SpdComm.genmCellState.Editable_NoSkip)
            End With

            ' Column 1 (the delete flag, m_delCol) is editable when the code is "0", or when it is
            ' "1" and column 4 is 1.
            If PW_ShoriKbn = "0" OrElse (PW_ShoriKbn = "1" AndAlso CInt(spdMain.ActiveSheet.Cells(PI_FirstRow, 4).Value) = 1) Then
                ' 未確定
                With spdMain
                    SpdComm.SetCellState(.ActiveSheet, PI_FirstRow, 1, PI_LastRow, 1, SpdComm.genmCellState.Editable_Skip)
                End With
                ' Locked is set as well as the cell state, keeping the sheet's own lock in line
                ' with the helper's state.
                spdMain.ActiveSheet.Cells(PI_FirstRow, 1, PI_LastRow, 1).Locked = False
            Else
                ' 未確定以外
                With spdMain
                    SpdComm.SetCellState(.ActiveSheet, PI_FirstRow, 1, PI_LastRow, 1, SpdComm.genmCellState.UnEditable_Skip)
                End With
                spdMain.ActiveSheet.Cells(PI_FirstRow, 1, PI_LastRow, 1).Locked = True
            End If
            ' Column 3, the checkbox column handled in the ButtonClicked event, opens only when
            ' the code is "0" and column 4 is 1.
            If PW_ShoriKbn = "0" AndAlso CInt(spdMain.ActiveSheet.Cells(PI_FirstRow, 4).Value) = 1 Then
                ' 未確定 
                With spdMain
                    SpdComm.SetCellState(.ActiveSheet, PI_FirstRow, 3, PI_LastRow, 3, SpdComm.genmCellState.Editable_Skip)
                End With
                spdMain.ActiveSheet.Cells(PI_FirstRow, 3, PI_LastRow, 3).Locked = False
            Else
                ' 未確定以外
                With spdMain
                    SpdComm.SetCellState(.ActiveSheet, PI_FirstRow, 3, PI_LastRow, 3, SpdComm.genmCellState.UnEditable_Skip)
                End With
                spdMain.ActiveSheet.Cells(PI_FirstRow, 3, PI_LastRow, 3).Locked = True
            End If

            'データのない項目はロック
            lngFrom = 5
            lngTo = 27

            With spdMain
                ' Columns 5 to 27 are display only and are skipped by cursor movement, overriding
                ' the editable state set for them first.
                SpdComm.SetCellState(.ActiveSheet, PI_FirstRow, lngFrom, PI_LastRow, lngTo, SpdComm.genmCellState.UnEditable_Skip)
            End With

            ' Code "1" with column 4 equal to 0 colours the whole row range with the shared
            ' background used for such rows; the locks above still apply.
            If PW_ShoriKbn = "1" AndAlso CInt(spdMain.ActiveSheet.Cells(PI_FirstRow, 4).Value) = 0 Then
                spdMain.ActiveSheet.Cells(PI_FirstRow, 1, PI_LastRow, spdMain.ActiveSheet.ColumnCount - 1).BackColor = SpdComm.spdDeathRowBackColor
            End If

            rtn = RTN_OK
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.NewLine & ControlChars.NewLine &
                            st.GetMethod().ReflectedType.ToString() & ControlChars.NewLine &
                            st.GetMethod().Name
        End Try

        Return rtn
    End Function

#End Region

#Region "画面制御関連"

#Region "パネル切り替え"

#Region "モード変更"

    ''' <summary>
    ''' Each mode sets the panel, the search button and the F5 to F11 buttons for one screen state,
    ''' then records the mode in m_mode. An Exit Try or exception skips that assignment, so m_mode
    ''' keeps the previous mode; an unknown mode is reported but still stored.
    ''' </summary>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        Dim ERR_MSG As String = ""

        Try
            Select Case PI_Mode
                Case MyMode.InitErr
                    pnl1.Visible = False

                    ' A failed database connection leaves the method at once, so the function keys
                    ' below are not changed and m_mode is not updated.
                    If ConnectToWebReportDB(ERR_MSG) < RTN_OK Then
                        Exit Try
                    End If

                    ' A failed contract lookup only disables searching; the usage check below
                    ' still reads m_WRKeiyakuInfo.
                    If GetWRKeiyakuInfo(ERR_MSG) < RTN_OK Then
                        btnSearch.Enabled = False
                    End If

                    ' When the contract's usage kind is the stopped value, the message is shown by
                    ' the Finally block and searching is disabled.
                    If m_WRKeiyakuInfo.KEIYAKU_SIYO_KBN = FKDef.genmWRRiyoKbn.Teisi Then
                        ERR_MSG = "現在当メニューはご利用いただけません"
                        btnSearch.Enabled = False
                    End If

                    ' In the error state every function key from F5 to F11 is unusable.
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.Init

                    '一覧
                    GroupBox1.Visible = False

                    '処理ボタン 使用不可
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                    ' Focus goes to Panel4 so that no list cell has focus while the list is
                    ' hidden.
                    Me.ActiveControl = Panel4
                    Me.ActiveControl.Focus()

                Case MyMode.ItiranInit
                    '一覧
                    GroupBox1.Visible = True

                    ' 権限により参照ボタン使用可否を切り替える
                    If m_kengenHyj = True Then
                        btnSearch.Enabled = True
                    Else
                        btnSearch.Enabled = False
                    End If

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)

                    ' F10 is usable only while the public radio button is checked; F11 is always
                    ' usable once the list is shown.
                    If KokaiKbnPublicRadio.Checked = True Then
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    End If
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)

                Case MyMode.ItiranChanged
                    'F5のボタンが押せない状態なら
                    If btnF5.Enabled = False Then
                        ' F5 is enabled only when m_kengenUpd allows it; otherwise it stays
                        ' unusable.
                        If m_kengenUpd = True Then
                            '仮保存ボタン使用可
                            SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
                        Else
                            SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                        End If
                    End If

                Case Else

                    ERR_MSG = "入力パラメータが不正です。PI_Mode = " & PI_Mode

            End Select
            ' Runs for the Else case too, after its message has been set.
            m_mode = PI_Mode

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ERR_MSG = ex.Message & ControlChars.NewLine & ControlChars.NewLine & st.GetMethod().ReflectedType.ToString() & ControlChars.NewLine & st.GetMethod().Name
        Finally

            If Not ERR_MSG = "" Then
                MessageBox.Show(ERR_MSG, "WebReport公開設定", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

#End Region

#Region "一覧画面"

    ''' <summary>
    ''' Resets the list screen: marks the current target as the list, runs the error-mode setup
    ''' (database connection and contract check), returns the sheet to its top-left corner, clears
    ''' the current cell and then switches to the initial mode. Returns RTN_OK or -255; on an
    ''' exception it runs the error mode again. PI_JokenSyokika is not read here.
    ''' </summary>
    Private Function ShowItiranPanel(Optional ByVal PI_JokenSyokika As Boolean = True) As Integer
        Dim ERR_MSG As String = ""
        Dim rtn As Integer = -255

        Try

            'パネル変更時にやり直し処理でも利用する変数なので、初期にセット
            m_curTaisyo = enmTaisyo.Itiran

            ' Done before the list is shown, so a failed connection or a stopped contract disables
            ' searching before the user can act.
            SubChangeMode(MyMode.InitErr)

            ' Scrolling to column 7 at the top-left and then back to column 1 brings the view back
            ' to the first row and the leftmost columns.
            spdMain.ActiveSheetIndex = 0
            spdMain.ActiveSheet.SetActiveCell(0, 7)
            spdMain.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
            spdMain.ActiveSheet.SetActiveCell(0, 1)
            spdMain.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)

            ' Row -1 makes ShowEditor return at its bounds check, so no editor is shown; its
            ' Finally block still moves focus to the sheet.
            m_curRow = -1
            m_curCol = 1 '編集可能セル
            spdMain.ActiveSheet.SetActiveCell(m_curRow, m_curCol)
            ShowEditor(m_curRow, m_curCol)

            pnl1.Dock = DockStyle.Fill
            pnl1.Visible = True
            Me.ActiveControl = Panel4

            '画面モード 初期
            SubChangeMode(MyMode.Init)
            rtn = RTN_OK
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ERR_MSG = ex.Message & ControlChars.NewLine & ControlChars.NewLine & st.GetMethod().ReflectedType.ToString() & ControlChars.NewLine & st.GetMethod().Name
            SubChangeMode(MyMode.InitErr)
        Finally

            If Not ERR_MSG = "" Then
                MessageBox.Show(ERR_MSG, "WebReport公開設定", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return rtn
    End Function

#End Region

#End Region

#End Region

#Region "スプレッドコントール"

#Region "スプレッドイベント"

    ''' <summary>
    ''' The search itself runs in FncShowItiran.
    ''' </summary>
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        FncShowItiran()
    End Sub

    ''' <summary>
    ''' Column 3 is the checkbox column: a click marks the active row as changed in m_chgCol and
    ''' colours the row header at m_curRow, which EnterCell has already moved to the clicked row.
    ''' Any other button only recolours the row, and both paths enable F5 through ItiranChanged.
    ''' </summary>
    Private Sub spdMaster_ButtonClicked(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.EditorNotifyEventArgs) Handles spdMain.ButtonClicked

        With spdMain.ActiveSheet
            'クリックされたカラムがチェックボックスの列の場合、編集中フラグを立てる
            If .ActiveColumnIndex = 3 Then

                .Cells(spdMain.ActiveSheet.ActiveRowIndex, m_chgCol).Value = "1"

                .RowHeader.Rows(m_curRow).BackColor = FK01.gcolorChangeRow

            Else
                SetLineBackColor(e.Row)

            End If
        End With

        SubChangeMode(MyMode.ItiranChanged)

    End Sub

    ''' <summary>
    ''' Column width and row height changes move the cell, so the overlaid editor is resized to
    ''' match.
    ''' </summary>
    Private Sub spdMaster_ColumnWidthChanged(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.ColumnWidthChangedEventArgs) Handles spdMain.ColumnWidthChanged

        ResizeEditor()

    End Sub

    Private Sub spdMaster_RowHeightChanged(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.RowHeightChangedEventArgs) Handles spdMain.RowHeightChanged

        ResizeEditor()

    End Sub

    ''' <summary>
    ''' m_SpdMouseDownFlg is true only when the sheet was entered by a mouse click; on keyboard
    ''' entry focus passes to a visible, enabled editor. The flag is cleared on every entry so the
    ''' next one starts unset.
    ''' </summary>
    Private Sub spdMaster_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles spdMain.Enter
        If m_SpdMouseDownFlg = False Then
            If Not (m_curEditor Is Nothing) Then
                If m_curEditor.Visible = True AndAlso m_curEditor.Enabled = True Then
                    Me.ActiveControl = m_curEditor
                End If
            End If
        End If
        m_SpdMouseDownFlg = False
        ShowSetumei(m_curRow, m_curCol)
    End Sub

    ''' <summary>
    ''' Each entered cell gets a new editor through ShowEditor, after LeaveCell has written back and
    ''' hidden the previous one.
    ''' </summary>
    Private Sub spdMaster_EnterCell(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.EnterCellEventArgs) Handles spdMain.EnterCell
        m_SpdMouseDownFlg = False
        ShowEditor(e.Row, e.Column)
    End Sub

    Private Sub spdMaster_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles spdMain.KeyDown
        FncItiranKeyDown(sender, e)
    End Sub

    ''' <summary>
    ''' HideEditor writes the editor's value into the cell before hiding it, so leaving a cell keeps
    ''' what was edited.
    ''' </summary>
    Private Sub spdMaster_LeaveCell(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.LeaveCellEventArgs) Handles spdMain.LeaveCell
        m_SpdMouseDownFlg = False
        HideEditor()
    End Sub

    ''' <summary>
    ''' Frozen columns do not scroll horizontally, so the editor is moved only when the current
    ''' column is past them.
    ''' </summary>
    Private Sub spdMaster_LeftChange(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.LeftChangeEventArgs) Handles spdMain.LeftChange
        If m_curEditor Is Nothing = False Then
            If m_curCol >= spdMain.ActiveSheet.FrozenColumnCount Then
                ResizeEditor()
            End If

        End If
    End Sub
    ''' <summary>
    ''' Read and cleared by the Enter handler to tell a mouse click from keyboard entry.
    ''' </summary>
    Private Sub spdMaster_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles spdMain.MouseDown
        m_SpdMouseDownFlg = True
    End Sub

    ''' <summary>
    ''' Same rule as LeftChange for vertical scrolling and frozen rows.
    ''' </summary>
    Private Sub spdMaster_TopChange(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.TopChangeEventArgs) Handles spdMain.TopChange
        If m_curEditor Is Nothing = False Then
            If m_curRow >= spdMain.ActiveSheet.FrozenRowCount Then
                ResizeEditor()
            End If
        End If
    End Sub

#End Region

#Region "スプレッドデータコントロール"

    ''' <summary>
    ''' Moves the current cell to PI_Row, PI_Col and overlays the editor chosen by SetEditor, loaded
    ''' with the cell's value. Out-of-range positions, including row -1, return at once. Whatever
    ''' the path, the Finally block focuses the editor if one was set, otherwise the sheet.
    ''' </summary>
    Private Sub ShowEditor(ByVal PI_Row As Integer, ByVal PI_Col As Integer)

        Dim ERR_MSG As String = ""

        Try
            If PI_Row < 0 Or spdMain.ActiveSheet.RowCount <= PI_Row Or
               PI_Col < 0 Or spdMain.ActiveSheet.ColumnCount <= PI_Col Then
                ' Exit Sub inside Try still runs the Finally block, so focus moves to the sheet
                ' here too.
                Exit Sub
            End If

            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            ''項目設定で 'ドラッグ中に表示', 'ShowDropDownButton'を有効に設定していると
            ''EnterCellイベントで選択したCellによっては、列数、行数を超えてイベントが発生する
            ''原因はよく解らないが、変更が発生するかも知れないので上記対応を入れておく
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

            If m_curCol <> PI_Col Or m_curRow <> PI_Row Then
                m_curCol = PI_Col
                m_curRow = PI_Row
                ' The description is refreshed only when the position actually changes.
                ShowSetumei(PI_Row, PI_Col) '説明文を表示
            End If

            '次のセルへ移る前にはエディタを表示せず、current行にのみ表示する。
            m_curEditor = Nothing
            ''編集可能列列ならエディタをCellの内容を設定後、可視化する
            spdMain.ActiveSheet.SetActiveCell(PI_Row, PI_Col)
            ' Scrolls just far enough to bring the cell into view before its rectangle is measured
            ' below.
            spdMain.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)

            'Spreadの列に設定されたEditorコントロールをセット
            SetEditor()
            ' Columns without an editor keep plain sheet editing and focus.
            If m_curEditor Is Nothing Then Exit Sub

            ' A combo box needs no value copied here.
            If TypeOf (m_curEditor) Is GrapeCity.Win.Editors.GcComboBox Then
            ElseIf TypeOf (m_curEditor) Is GrapeCity.Win.Editors.GcNumber Then
                DirectCast(m_curEditor, GrapeCity.Win.Editors.GcNumber).Value = CDec(spdMain.ActiveSheet.Cells(PI_Row, PI_Col).Value) '数値
            ElseIf TypeOf (m_curEditor) Is GrapeCity.Win.Editors.GcDateTime Then
                ' Slashes are removed because the cell shows a formatted date while the date
                ' editor takes the digits only; CellUpdateFromEditor compares the same way.
                DirectCast(m_curEditor, GrapeCity.Win.Editors.GcDateTime).Text = Replace(spdMain.ActiveSheet.Cells(PI_Row, PI_Col).Text, "/", "")  '年月
            Else
                ' The file name label on column 24 falls into this branch and shows the cell's
                ' text.
                m_curEditor.Text = spdMain.ActiveSheet.Cells(PI_Row, PI_Col).Text  'テキスト
            End If

            Dim Rect As Rectangle = SpdComm.GetCellRectangle(spdMain, spdMain.ActiveSheet, PI_Row, PI_Col)

            ' Insets the editor by 2 pixels on each side: a cell at (50, 30) sized 100 by 20 gives
            ' an editor at (52, 32) sized 96 by 16.
            m_curEditor.Top = Rect.Top + 2
            m_curEditor.Left = Rect.Left + 2
            m_curEditor.Width = Rect.Width - 4
            m_curEditor.Height = Rect.Height - 4
            m_curEditor.BringToFront()
            m_curEditor.Show()
            Me.ActiveControl = m_curEditor

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ERR_MSG = ex.Message & ControlChars.NewLine & ControlChars.NewLine & st.GetMethod().ReflectedType.ToString() & ControlChars.NewLine & st.GetMethod().Name

        Finally
            If Not ERR_MSG = "" Then
                MessageBox.Show(ERR_MSG, "WebReport公開設定", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If Not m_curEditor Is Nothing Then
                Me.ActiveControl = m_curEditor
            Else
                Me.ActiveControl = spdMain
            End If
        End Try

    End Sub

    ''' <summary>
    ''' セル移動が発生した時や行、列の幅が変更されたときにエディタの幅、高さを再設定する
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ResizeEditor()

        ' Uses the stored current cell, so it follows scrolling and resizing without a new
        ' EnterCell event.
        Dim Rect As Rectangle = SpdComm.GetCellRectangle(spdMain, spdMain.ActiveSheet, m_curRow, m_curCol)
        ' A rectangle with left or top at 0 or less is treated as scrolled out of view, and the
        ' editor is hidden, writing its value back first.
        If Rect.Left <= 0 Or Rect.Top <= 0 Then
            HideEditor()
        Else
            If m_curEditor Is Nothing Then
                ' The cell has come back into view after being hidden, so the editor is rebuilt
                ' and reloaded through ShowEditor.
                ShowEditor(m_curRow, m_curCol)
            Else
                ' Same 2-pixel inset as ShowEditor.
                m_curEditor.Top = Rect.Top + 2
                m_curEditor.Left = Rect.Left + 2
                m_curEditor.Width = Rect.Width - 4
                m_curEditor.Height = Rect.Height - 4
            End If
        End If

    End Sub

    ''' <summary>
    ''' Spreadに配置するエディタコントロールのバインド変数を設定する
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetEditor()
        ' Only column 24 (the file name) has an editor; every other column clears m_curEditor,
        ' which makes ShowEditor return early. It reads m_curRow and m_curCol, so ShowEditor must
        ' set them first.
        Select Case m_curCol
            Case 24
                ' Copying the cell's background makes the label blend with the row, including the
                ' colour SetSpdCellLock gives some rows.
                lblFileNm.BackColor = spdMain.ActiveSheet.Cells(m_curRow, m_curCol).BackColor
                m_curEditor = lblFileNm
            Case Else
                m_curEditor = Nothing
        End Select
    End Sub

    ''' <summary>
    ''' エディタを非表示にして、Spreadフォーカスに戻す
    ''' </summary>
    ''' <param name="PI_SpdFocus"></param>
    ''' <remarks></remarks>
    Private Sub HideEditor(Optional ByVal PI_SpdFocus As Boolean = True)

        Dim ERR_MSG As String = ""

        Try
            ' Without an editor there is nothing to write back, so repeated calls do nothing.
            If m_curEditor Is Nothing = True Then
                Exit Try
            Else
                ' Writes back before hiding, while m_curEditor still points at the control.
                CellUpdateFromEditor()
                ' Moves focus off the editor before it is hidden, whatever PI_SpdFocus is.
                Me.ActiveControl = spdMain
                m_curEditor.Hide()
                If PI_SpdFocus = True Then
                    Me.ActiveControl = spdMain
                End If
                ' Cleared last so that later calls and scroll events treat the cell as having no
                ' editor.
                m_curEditor = Nothing
            End If

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ERR_MSG = ex.Message & ControlChars.NewLine & ControlChars.NewLine & st.GetMethod().ReflectedType.ToString() & ControlChars.NewLine & st.GetMethod().Name

        Finally
            If Not ERR_MSG = "" Then
                MessageBox.Show(ERR_MSG, "WebReport公開設定", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' InputManのメソッドはデータの更新を先に行うので、TextChangedのタイミングではデータと画面の内容がずれる
    ''' LostFocusに変更した場合、処理はCellUpdateFromEditorに切り出して、同一の処理を共通化する
    ''' 特にカーソルキー操作では上記が顕著で、実行してみるとよく判る
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CellUpdateFromEditor()

        Dim ERR_MSG As String = ""
        Dim bln As Boolean = False

        Try
            If m_curEditor Is Nothing Then Exit Try
            ' Focuses the editor before its value is read.
            Me.ActiveControl = m_curEditor
            With spdMain.ActiveSheet
                Select Case True
                    Case TypeOf (m_curEditor) Is GrapeCity.Win.Editors.GcComboBox
                        Dim cboWork As GrapeCity.Win.Editors.GcComboBox = DirectCast(m_curEditor, GrapeCity.Win.Editors.GcComboBox)
                        ' For a combo box the code lives in the column to the left: a different
                        ' Tag stores the shown text in the current column and the Tag in the
                        ' column before it.
                        If .Cells(m_curRow, m_curCol - 1).Text <> CType(cboWork.SelectedItem.Tag, String) Then
                            bln = True
                            .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                            .Cells(m_curRow, m_curCol - 1).Text = CType(cboWork.SelectedItem.Tag, String)
                        End If
                    Case TypeOf (m_curEditor) Is GrapeCity.Win.Editors.GcDateTime
                        ' Cell slashes are stripped before comparing, and the editor's digits are
                        ' formatted back by Com06_DayFmt when stored.
                        If Replace(Trim(.Cells(m_curRow, m_curCol).Text), "/", "") <> Trim(m_curEditor.Text) Then
                            bln = True
                            .Cells(m_curRow, m_curCol).Text = Com06.Com06_DayFmt(Trim(m_curEditor.Text))
                        End If
                    Case TypeOf (m_curEditor) Is GrapeCity.Win.Editors.GcNumber
                        ' Thousands separators are stripped before comparing, so a cell showing
                        ' "1,234" and an editor holding "1234" count as unchanged.
                        If Replace(Trim(.Cells(m_curRow, m_curCol).Text), ",", "") <> Trim(m_curEditor.Text) Then
                            bln = True
                            .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                        End If
                    Case Else
                        If Trim(.Cells(m_curRow, m_curCol).Text) <> Trim(m_curEditor.Text) Then
                            bln = True
                            .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                        End If
                End Select
                ' Any real change sets the change flag column, colours the row header and lets
                ' ItiranChanged enable F5.
                If bln = True Then
                    .Cells(m_curRow, m_chgCol).Value = "1"

                    .RowHeader.Rows(m_curRow).BackColor = FK01.gcolorChangeRow

                    SubChangeMode(MyMode.ItiranChanged)
                End If
            End With

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ERR_MSG = ex.Message & ControlChars.NewLine & ControlChars.NewLine & st.GetMethod().ReflectedType.ToString() & ControlChars.NewLine & st.GetMethod().Name

        Finally
            If Not ERR_MSG = "" Then
                MessageBox.Show(ERR_MSG, "WebReport公開設定", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

#End Region

#End Region

End Class
