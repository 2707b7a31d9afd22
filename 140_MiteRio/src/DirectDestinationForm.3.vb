' Provides in-cell editing for the spdMaster list: a separate editor control is laid over the
' active cell instead of typing into the sheet itself. ShowEditor checks the cell and the add/edit
' permissions, then calls SetEditor to pick a shared overlay control (text box, code box or
' combo). ResizeEditor keeps the overlay aligned with the cell. HideEditor calls
' CellUpdateFromEditor to write the value back, mark the row as changed and append a new entry row
' when the last row was edited. The fields m_curRow, m_curCol and m_curEditor carry the edited
' cell and its overlay between these calls, and ShowSetumei with the Enter handler puts per-column
' help text into lblSetumei.
Imports GrapeCity.Win.Editors

Partial Public Class DirectDestinationForm
    Inherits FRM_COM01_001

#Region "一覧用プロシージャ"

    '------------------------------------------------------------------------
    '   機能    : 一覧エディタを表示する
    '   返り値  : なし
    '   機能説明: 
    '   備考    : 
    '   更新履歴: 2022/04/20  : 新規作成
    '------------------------------------------------------------------------
    Private Sub ShowEditor(ByVal PI_Row As Integer, ByVal PI_Col As Integer)
        ' wkString collects an error message in Catch; Finally shows it only when non-empty, and
        ' Finally also runs on every early Exit Sub, so focus is always reset on the way out.
        Dim wkString As String = ""

        Try
            ' An out-of-range row or column (negative, or not below the sheet's counts) does
            ' nothing else; m_curEditor has not been cleared yet here, so Finally returns focus to
            ' any editor that is still current.
            If PI_Row < 0 Or spdMaster.ActiveSheet.RowCount <= PI_Row _
                    Or PI_Col < 0 Or spdMaster.ActiveSheet.ColumnCount <= PI_Col Then
                Exit Sub
            End If

            ' The current-name display is refreshed only when the row changes; moving to another
            ' column in the same row skips it.
            If m_curRow <> PI_Row Then
                Call SetCurrentName(PI_Row)
            End If

            ' The tracked cell is updated before SetEditor runs, because SetEditor reads
            ' m_curRow/m_curCol rather than parameters; the help label is redrawn only on an
            ' actual move.
            If m_curCol <> PI_Col Or m_curRow <> PI_Row Then
                m_curCol = PI_Col
                m_curRow = PI_Row

                Call ShowSetumei(PI_Row, PI_Col)
            End If

            ' Cleared before the permission checks, so a refused cell leaves no editor and Finally
            ' puts focus on spdMaster.
            m_curEditor = Nothing

            ' The target cell is made active and scrolled into view before its rectangle is
            ' fetched for positioning.
            spdMaster.ActiveSheet.SetActiveCell(PI_Row, PI_Col)
            spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)

            ' A blank m_trkCol cell marks an entry row not yet saved, which needs add permission;
            ' loaded rows need edit permission, and their code column stays read-only.
            If Me.spdMaster.ActiveSheet.Cells(PI_Row, m_trkCol).Text = "" Then
                '追加用行の場合
                If MDL_M34_Main.m_kengenAdd = False Then
                    Exit Sub
                End If
            Else
                '既存データの表示行の場合
                If MDL_M34_Main.m_kengenEdt = False Then
                    Exit Sub
                End If

                '既存行のコード欄は編集させない
                If PI_Col = m_cdCol Then
                    Exit Sub
                End If
            End If

            ' SetEditor sets m_curEditor from m_curCol; Nothing means the column has no editor or
            ' the cell is locked.
            Call SetEditor()

            If m_curEditor Is Nothing Then
                Exit Sub
            End If

            'テキストに現在のセル値をセット
            If TypeOf m_curEditor Is GrapeCity.Win.Editors.GcComboBox = False Then
                m_curEditor.Text = spdMaster.ActiveSheet.Cells(PI_Row, PI_Col).Text
            End If

            'コンボボックスの場合、以前選択されていた要素がコンボボックスから外れているとエラーになるため
            If m_curEditor.Name = "cboItiranKeisyoNm" Then
                m_curEditor.Text = spdMaster.ActiveSheet.Cells(PI_Row, PI_Col).Text
            End If

            'エディタのサイズを設定
            Dim cellRectForPadding As System.Drawing.Rectangle

            ' The editor sits 2 pixels inside each edge of the cell: a cell at Left 100, Top 40,
            ' sized 120×20 gives an editor at Left 102, Top 42, sized 116×16. ResizeEditor uses
            ' the same inset.
            cellRectForPadding = SpdComm.GetCellRectangle(spdMaster, spdMaster.ActiveSheet, PI_Row, PI_Col)

            m_curEditor.Top = cellRectForPadding.Top + 2
            m_curEditor.Left = cellRectForPadding.Left + 2
            m_curEditor.Width = cellRectForPadding.Width - 4
            m_curEditor.Height = cellRectForPadding.Height - 4


            'エディタを表示
            m_curEditor.BringToFront()
            ' Show plus ActiveControl gives the overlay keyboard focus; Finally sets focus to the
            ' same control again.
            m_curEditor.Show()
            Me.ActiveControl = m_curEditor


        Catch ex As Exception
            ' Frame 0 of a StackTrace built here is this method, so the message shows the
            ' exception text followed by this class and method name.
            Dim objStackTrace As New StackTrace
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)
            wkString = ex.Message & vbCrLf & vbCrLf _
                & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf _
                & objStackFrame.GetMethod.Name

        Finally
            If wkString <> "" Then
                MessageBox.Show(wkString, "直送先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' Runs on every exit path: focus goes to the open editor if there is one, otherwise
            ' back to the grid.
            If Not m_curEditor Is Nothing Then
                Me.ActiveControl = m_curEditor
            Else
                Me.ActiveControl = spdMaster
            End If

        End Try

    End Sub

    '------------------------------------------------------------------------
    '   機能    : エディタのサイズを設定する
    '   返り値  : なし
    '   機能説明: 
    '   備考    : 
    '   更新履歴: 2022/04/20  : 新規作成
    '------------------------------------------------------------------------
    Private Sub ResizeEditor()
        ' Realigns the overlay with m_curRow/m_curCol without changing which cell is edited.
        Dim cellRectForPadding As System.Drawing.Rectangle

        cellRectForPadding = SpdComm.GetCellRectangle(spdMaster, spdMaster.ActiveSheet, m_curRow, m_curCol)

        ' When the cell rectangle's Left or Top is zero or negative, the overlay is not moved;
        ' HideEditor commits its value to the sheet and closes it instead.
        If cellRectForPadding.Left <= 0 _
                Or cellRectForPadding.Top <= 0 Then
            Call HideEditor()
            Exit Sub
        End If

        ' With no overlay open, ShowEditor opens one for the same cell, applying all its
        ' permission checks, rather than resizing.
        If m_curEditor Is Nothing Then
            Call ShowEditor(m_curRow, m_curCol)
            Exit Sub
        End If

        ' Same 2-pixel inset as in ShowEditor.
        m_curEditor.Top = cellRectForPadding.Top + 2
        m_curEditor.Left = cellRectForPadding.Left + 2
        m_curEditor.Width = cellRectForPadding.Width - 4
        m_curEditor.Height = cellRectForPadding.Height - 4

    End Sub

    '------------------------------------------------------------------------
    '   機能    : セルに対するエディタを設定する
    '   返り値  : なし
    '   機能説明: 
    '   備考    : 
    '   更新履歴: 2022/04/20  : 新規作成
    '------------------------------------------------------------------------
    Private Sub SetEditor()
        ' A cell that SpdComm reports as not editable gets no editor, whatever its column.
        If SpdComm.GetCellState_Editable(spdMaster.ActiveSheet, m_curRow, m_curCol) = False Then
            m_curEditor = Nothing
            Exit Sub
        End If

        ' Free-text columns all reuse txtItiranStr, reconfigured each time with the MaxLength,
        ' ImeMode and Format of the matching detail-form control, so the list and the form enforce
        ' the same limits.
        Select Case m_curCol
            Case 2      'Code
                ' Column 26 holds the registration timestamp; only rows where it is blank, i.e.
                ' not yet saved, get the code editor, which matches the code-column lock in
                ' ShowEditor.
                If Me.spdMaster.ActiveSheet.Cells(m_curRow, 26).Text = "" Then
                    m_curEditor = Me.txtItiranCd
                Else
                    m_curEditor = Nothing
                End If

            Case 3      'Name1
                With Me.txtNm1
                    Me.txtItiranStr.MaxLength = .MaxLength
                    Me.txtItiranStr.ImeMode = .ImeMode
                    Me.txtItiranStr.Format = .Format
                End With
                m_curEditor = Me.txtItiranStr
                ' txtItiranKm is cleared and receives the IME reading typed into the name; when
                ' the name column (m_nmCol) changes, CellUpdateFromEditor appends this reading to
                ' kana column 7.
                Me.txtItiranKm.Text = ""
                Call ImeComp.SetReadingStringOutput(Me.txtItiranStr, New GrapeCity.Win.Editors.ReadingStringOutput(Me.txtItiranKm))
            Case 4      'Name2
                With Me.txtNm2
                    Me.txtItiranStr.MaxLength = .MaxLength
                    Me.txtItiranStr.ImeMode = .ImeMode
                    Me.txtItiranStr.Format = .Format
                End With
                m_curEditor = Me.txtItiranStr
                Me.txtItiranKm.Text = ""
                Call ImeComp.SetReadingStringOutput(Me.txtItiranStr, New GrapeCity.Win.Editors.ReadingStringOutput(Me.txtItiranKm))
            Case 5      '敬称
                ' The honorific column has its own combo, which CellUpdateFromEditor stores by
                ' display text.
                m_curEditor = Me.cboItiranKeisyoNm
            Case 6      '略名
                With Me.txtRm
                    Me.txtItiranStr.MaxLength = .MaxLength
                    Me.txtItiranStr.ImeMode = .ImeMode
                    Me.txtItiranStr.Format = .Format
                End With
                m_curEditor = Me.txtItiranStr
            Case 7      'Kana
                With Me.txtKm
                    Me.txtItiranStr.MaxLength = .MaxLength
                    Me.txtItiranStr.ImeMode = .ImeMode
                    Me.txtItiranStr.Format = .Format
                End With
                m_curEditor = Me.txtItiranStr
            Case 8      '郵便番号
                With Me.txtPostNo
                    Me.txtItiranStr.MaxLength = .MaxLength
                    Me.txtItiranStr.ImeMode = .ImeMode
                    Me.txtItiranStr.Format = .Format
                End With
                m_curEditor = Me.txtItiranStr
            Case 9      '住所１
                With Me.txtAdr1
                    Me.txtItiranStr.MaxLength = .MaxLength
                    Me.txtItiranStr.ImeMode = .ImeMode
                    Me.txtItiranStr.Format = .Format
                End With
                m_curEditor = Me.txtItiranStr
            Case 10     '住所２
                With Me.txtAdr2
                    Me.txtItiranStr.MaxLength = .MaxLength
                    Me.txtItiranStr.ImeMode = .ImeMode
                    Me.txtItiranStr.Format = .Format
                End With
                m_curEditor = Me.txtItiranStr
            Case 11     '住所３
                With Me.txtAdr3
                    Me.txtItiranStr.MaxLength = .MaxLength
                    Me.txtItiranStr.ImeMode = .ImeMode
                    Me.txtItiranStr.Format = .Format
                End With
                m_curEditor = Me.txtItiranStr
            Case 12     '住所４
                With Me.txtAdr4
                    Me.txtItiranStr.MaxLength = .MaxLength
                    Me.txtItiranStr.ImeMode = .ImeMode
                    Me.txtItiranStr.Format = .Format
                End With
                m_curEditor = Me.txtItiranStr
            Case 13     '電話番号
                With Me.txtTelno
                    Me.txtItiranStr.MaxLength = .MaxLength
                    Me.txtItiranStr.ImeMode = .ImeMode
                    Me.txtItiranStr.Format = .Format
                End With
                m_curEditor = Me.txtItiranStr
            Case 14     'Fax番号
                With Me.txtFaxno
                    Me.txtItiranStr.MaxLength = .MaxLength
                    Me.txtItiranStr.ImeMode = .ImeMode
                    Me.txtItiranStr.Format = .Format
                End With
                m_curEditor = Me.txtItiranStr
            Case 15     'Mail
                With Me.txtMail
                    Me.txtItiranStr.MaxLength = .MaxLength
                    Me.txtItiranStr.ImeMode = .ImeMode
                    Me.txtItiranStr.Format = .Format
                End With
                m_curEditor = Me.txtItiranStr
            Case 16     'URL
                With Me.txtUrl
                    Me.txtItiranStr.MaxLength = .MaxLength
                    Me.txtItiranStr.ImeMode = .ImeMode
                    Me.txtItiranStr.Format = .Format
                End With
                m_curEditor = Me.txtItiranStr
            Case 17     '仕入先
                ' Column 17 points the code box at the supplier master and column 21 at the
                ' carrier master; after CdCheck, CellUpdateFromEditor writes the box's m_Rm into
                ' the next column (18 or 22).
                Me.txtItiranMstCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Sirsk
                m_curEditor = Me.txtItiranMstCd
            Case 20     '事業所
                ' SetItiranCboList fills the shared combo for this cell before it is shown;
                ' CellUpdateFromEditor stores the selected item's Tag one column to the left (19
                ' for office, 24 for usage class), the same layout SpdAddRow uses.
                Call SetItiranCboList(m_curRow, m_curCol)
                m_curEditor = Me.cboItiranCombo
            Case 21     '運送会社
                Me.txtItiranMstCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Unsou
                m_curEditor = Me.txtItiranMstCd
            Case 23     '備考
                With Me.txtBikou
                    Me.txtItiranStr.MaxLength = .MaxLength
                    Me.txtItiranStr.ImeMode = .ImeMode
                    Me.txtItiranStr.Format = .Format
                End With
                m_curEditor = Me.txtItiranStr
            Case 25     '使用区分
                Call SetItiranCboList(m_curRow, m_curCol)
                m_curEditor = Me.cboItiranCombo
            ' Columns without a case (1, 18, 19, 22, 24, 26 and above) get no editor, so
            ' ShowEditor exits without an overlay.
            Case Else
                m_curEditor = Nothing
        End Select

     End Sub

    '------------------------------------------------------------------------
    '   機能    : エディタを閉じる
    '   返り値  : なし
    '   機能説明: 
    '   備考    : 
    '   更新履歴: 2022/04/20  : 新規作成
    '------------------------------------------------------------------------
    Private Sub HideEditor(Optional ByVal PI_SpdFocus As Boolean = True)
        ' Uses the same wkString/Finally error reporting as ShowEditor.
        Dim wkString As String = ""

        Try
            ' No overlay is open, so there is nothing to commit or hide.
            If m_curEditor Is Nothing Then Exit Sub

            ' The value must reach the sheet before the overlay is hidden and the reference
            ' dropped, or the typed text would be lost.
            Call CellUpdateFromEditor()

            ' Focus moves to the grid before Hide, so the overlay is not the focused control when
            ' it is hidden; PI_SpdFocus only governs the extra refocus afterwards.
            Me.ActiveControl = spdMaster
            m_curEditor.Hide()
            If PI_SpdFocus = True Then
                Me.ActiveControl = spdMaster
            End If
            ' Clearing m_curEditor records that no overlay is open; ResizeEditor and ShowEditor
            ' branch on this.
            m_curEditor = Nothing

        Catch ex As Exception
            Dim objStackTrace As New StackTrace
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)
            wkString = ex.Message & vbCrLf & vbCrLf _
                & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf _
                & objStackFrame.GetMethod.Name

        Finally
            If wkString <> "" Then
                MessageBox.Show(wkString, "直送先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub

    '------------------------------------------------------------------------
    '   機能    : セルの更新をエディタからさせる
    '   返り値  : なし
    '   機能説明: 
    '   備考    : エディタがセル上に表示される時、画面上はエディタの中身が
    '             表示されていますが、実際のシートの中身には反映されていな
    '             いため、いざ編集終了というとき、シート上のセルに値を反映
    '             させてから次へ行く必要がある。
    '   更新履歴: 2022/04/20  : 新規作成
    '------------------------------------------------------------------------
    Private Sub CellUpdateFromEditor()
        ' chgFlg turns True only when the sheet value differs from the editor, so opening and
        ' closing a cell without an edit leaves the row unmarked.
        Dim wkString = ""
        Dim chgFlg As Boolean = False

        Try
            If m_curEditor Is Nothing Then
                Exit Sub
            End If

            If TypeOf m_curEditor Is GrapeCity.Win.Editors.GcNumber Then
                '値を確定させるため一旦フォーカスを移す
                Me.ActiveControl = txtCd
                Me.ActiveControl = m_curEditor
            End If

            With spdMaster.ActiveSheet
                If TypeOf m_curEditor Is GrapeCity.Win.Editors.GcComboBox Then
                    '   コンボボックスの更新

                    Dim targetCboItiranCombo As GrapeCity.Win.Editors.GcComboBox = m_curEditor

                    ' Column 5 is compared and stored by display text; every other combo column is
                    ' compared by the selected item's Tag against the code cell to its left.
                    If m_curCol = 5 Then
                        ' なぜかコンボボックスのままt.Textで値を取ろうとすると
                        'NULLが返るため変数に値を取り直す必要がある
                        If .Cells(m_curRow, m_curCol).Text <> Trim(targetCboItiranCombo.Text) Then
                            '設定値が変っていれば、現在の値を更新する
                            chgFlg = True
                            .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                        End If
                    Else
                        ' When the Tag differs from the code cell, both cells are written: for
                        ' example, choosing an office whose Tag differs from column 19 puts its
                        ' text in column 20 and its Tag in column 19.
                        If .Cells(m_curRow, m_curCol - 1).Text <> CStr(targetCboItiranCombo.SelectedItem.Tag) Then
                            '設定値が変っていれば、現在の値を更新する
                            chgFlg = True
                            .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                            .Cells(m_curRow, m_curCol - 1).Text = targetCboItiranCombo.SelectedItem.Tag
                        End If
                    End If
                Else
                    ' CdCheck runs before the comparison, so the code box's check is done before
                    ' its Text and m_Rm are read below.
                    If m_curEditor.Name = "txtItiranMstCd" Then
                        'コードのチェックを行う
                        txtItiranMstCd.CdCheck()
                    End If

                    ' Both sides are trimmed, so adding or removing only surrounding spaces does
                    ' not count as a change; the stored value is always the trimmed text.
                    If Trim(.Cells(m_curRow, m_curCol).Text) <> Trim(m_curEditor.Text) Then
                        '設定値が変っていれば、現在の値を更新する
                        chgFlg = True
                        .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)

                        ' A non-empty new name also fills an empty short-name cell, and the
                        ' detail-form txtRm gets the same text.
                        If m_curCol = m_nmCol Then
                            If Trim(m_curEditor.Text) <> "" And Trim(.Cells(m_curRow, m_rmCol).Text) = "" Then
                                txtRm.Text = Trim(m_curEditor.Text)
                                .Cells(m_curRow, m_rmCol).Text = txtRm.Text
                            End If
                            'カナ列に増分文字列を追加する

                            txtItiranKm.Text = .Cells(m_curRow, 7).Text & txtItiranKm.Text
                            ' The kana is appended, not replaced: with 'ヤマダ' already in column 7
                            ' and a reading of 'タロウ' collected, the result is 'ヤマダタロウ', and
                            ' txtItiranKm keeps the combined text.
                            .Cells(m_curRow, 7).Text = txtItiranKm.Text

                        End If
                        ' For code-box columns the name in m_Rm goes into the adjacent name column
                        ' (18 for supplier, 22 for carrier).
                        If m_curEditor.Name = "txtItiranMstCd" Then
                            '取引先コード CD BOXから値が帰る際には名称が戻る
                            .Cells(m_curRow, m_curCol + 1).Value = Me.txtItiranMstCd.m_Rm
                        End If

                    End If
                End If

                ' A changed row is flagged with "1" in m_chgCol and its row header takes the
                ' changed-row color.
                If chgFlg Then
                    .Cells(m_curRow, m_chgCol).Value = "1"
                    .RowHeader.Rows(m_curRow).BackColor = gcolorChangeRow

                    ' Editing the last row appends a new blank entry row, so there is an empty row
                    ' at the bottom for adding; SpdAddRow appends nothing without add permission.
                    If m_curRow = (.RowCount - 1) Then
                        Call SpdAddRow()
                    End If

                    ' Columns 2 to 4 (code, name 1, name 2) feed the current-name display, so it
                    ' is refreshed after they change.
                    If m_curCol = 2 Or m_curCol = 3 Or m_curCol = 4 Then
                        Call SetCurrentName(m_curRow)
                    End If

                    ' Any committed change puts the form into the list-changed mode.
                    Call SubChangeMode(MyMode.ItiranChanged)
                End If
            End With

        Catch ex As Exception
            Dim objStackTrace As New StackTrace
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)
            wkString = ex.Message & vbCrLf & vbCrLf _
                & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf _
                & objStackFrame.GetMethod.Name

        Finally
            If wkString <> "" Then
                MessageBox.Show(wkString, "直送先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    '------------------------------------------------------------------------
    '   機能    : 行の背景色とセルロック状態を設定する
    '   返り値  : なし
    '   機能説明: 
    '   備考    : 
    '   更新履歴: 2022/04/20  : 新規作成
    '------------------------------------------------------------------------
    Private Sub SetLineBackColor(ByVal PI_Row As Integer)
        Dim wkString As String = ""

        Try
            With spdMaster.ActiveSheet
                '削除行の場合、行の色と行内のセルのロックを設定する
                If CBool(.Cells(PI_Row, 1).Value) Then
                    SpdComm.SetCellState(spdMaster.ActiveSheet, PI_Row, 2, PI_Row, .ColumnCount - 1, SpdComm.genmCellState.UnEditable_Skip)

                    .Cells(PI_Row, 2, PI_Row, .ColumnCount - 1).BackColor = SpdComm.spdDeathRowBackColor

                    .RowHeader.Rows(PI_Row).BackColor = gcolorChangeRow
                Else
                    'セル状態設定処理（中で行背景色も設定する）
                    If SetSpdCellLock(PI_Row, PI_Row, wkString) < 0 Then
                        Exit Sub
                    End If

                End If
            End With

        Catch ex As Exception
            Dim objStackTrace As New StackTrace
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)
            wkString = ex.Message & vbCrLf & vbCrLf _
                & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf _
                & objStackFrame.GetMethod.Name

        Finally
            If wkString <> "" Then
                MessageBox.Show(wkString, "直送先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    '------------------------------------------------------------------------
    '   機能    : 一覧に行を追加する
    '   返り値  : 0:処理終了, 0以外:エラー
    '   機能説明: 
    '   備考    : 
    '   更新履歴: 2022/04/20  : 新規作成
    '------------------------------------------------------------------------
    Private Function SpdAddRow() As Integer
        Dim wkString As String = ""

        ' -255 remains the result on an exception or a failed SetSpdCellLock; only a completed
        ' add, or missing add permission, returns 0.
        SpdAddRow = -255

        Try
            ' Without add permission no row is appended, yet 0 is returned, so callers see no
            ' error.
            If MDL_M34_Main.m_kengenAdd = False Then
                SpdAddRow = 0
                Exit Function
            End If

            With spdMaster.ActiveSheet
                Dim uBound As Integer

                ' The new row always goes after the current last row.
                .AddRows(.RowCount, 1)

                uBound = .RowCount - 1
                ' Column 1 gets the delete-checkbox style, columns 2 to the end the text style,
                ' then column 29 is overridden with the integer style.
                .Cells(uBound, 1).StyleName = C_STYLENAME_DELCHK
                .Cells(uBound, 2, uBound, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                .Cells(uBound, 29).StyleName = C_STYLENAME_INTEGER

                ' New rows take their office code and name (columns 19/20) from the item selected
                ' in cboItiranJigyou, and usage class (24/25) defaults to value 1 with its name
                ' looked up in m_listSiyoKbn.
                .Cells(uBound, 19).Text = cboItiranJigyou.SelectedItem.Tag  '事業所コードテキスト
                .Cells(uBound, 20).Text = cboItiranJigyou.SelectedItem.Text '事業所名称テキスト
                Dim svVal As String = CStr(1)
                .Cells(uBound, 24).Text = svVal '使用区分テキスト
                .Cells(uBound, 25).Text = MstDef.GetValListNm(MDL_M34_Main.m_listSiyoKbn, svVal) '使用区分文字列
                ' Column 29 is the update count, so a new row starts at 0.
                .Cells(uBound, 29).Text = "0"

                ' On a negative result the function exits with -255 still set, and any message in
                ' wkString is shown by Finally.
                If SetSpdCellLock(uBound, uBound, wkString) < 0 Then
                    Exit Function
                End If
            End With
            SpdAddRow = 0

        Catch ex As Exception
            Dim objStackTrace As New StackTrace
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)
            wkString = ex.Message & vbCrLf & vbCrLf _
                & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf _
                & objStackFrame.GetMethod.Name

        Finally
            If wkString <> "" Then
                MessageBox.Show(wkString, "直送先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Function

#End Region

#Region "セットアップ用一覧グローバル関数"
    '------------------------------------------------------------------------
    '   機能    : フォーカスのあるセルの説明をセットする
    '   返り値  : なし
    '   機能説明: 
    '   備考    : 
    '   更新履歴: 2022/04/20  : 新規作成
    '------------------------------------------------------------------------
    Private Sub ShowSetumei(ByVal PI_Row As Integer, ByVal PI_Col As Integer)
        ' The help text depends on the column only. Full-width limits are MaxLength / 2, and VB's
        ' / yields a Double: MaxLength 40 shows 全角20文字、半角40文字, while an odd 41 would show 20.5.
        Select Case PI_Col
            Case 1      '削除
                Me.lblSetumei.Text = "【削除】この行を削除する場合はチェックをつけてください"
            Case 2      'コード
                Me.lblSetumei.Text = "【ｺｰﾄﾞ】新規登録時のみ半角英数字記号" & Me.txtCd.MaxLength & "文字まで指定できます。登録後の変更はできません"
            Case 3      '名称１
                Me.lblSetumei.Text = "【名称１】必須入力です。全角" & Me.txtNm1.MaxLength / 2 & "文字、半角" & Me.txtNm1.MaxLength & "文字まで指定できます"
            Case 4      '名称２
                Me.lblSetumei.Text = "【名称２】全角" & Me.txtNm2.MaxLength / 2 & "文字、半角" & Me.txtNm2.MaxLength & "文字まで指定できます"
            Case 5      '敬称
                Me.lblSetumei.Text = "【敬称】全角" & Me.txtKeisyoNm.MaxLength / 2 & "文字、半角" & Me.txtKeisyoNm.MaxLength & "文字まで指定できます"
            Case 6      '略名
                Me.lblSetumei.Text = "【略名】必須入力です。全角" & Me.txtRm.MaxLength / 2 & "文字、半角" & Me.txtRm.MaxLength & "文字まで指定できます"
            Case 9      '住所１
                Me.lblSetumei.Text = "【住所１】全角" & Me.txtAdr1.MaxLength / 2 & "文字、半角" & Me.txtAdr1.MaxLength & "文字まで指定できます"
            Case 10     '住所２
                Me.lblSetumei.Text = "【住所２】全角" & Me.txtAdr2.MaxLength / 2 & "文字、半角" & Me.txtAdr2.MaxLength & "文字まで指定できます"
            Case 11     '住所３
                Me.lblSetumei.Text = "【住所３】全角" & Me.txtAdr3.MaxLength / 2 & "文字、半角" & Me.txtAdr3.MaxLength & "文字まで指定できます。海外文書のみ出力されます"
            Case 12     '住所４
                Me.lblSetumei.Text = "【住所４】全角" & Me.txtAdr4.MaxLength / 2 & "文字、半角" & Me.txtAdr4.MaxLength & "文字まで指定できます。海外文書のみ出力されます"
            Case 7      'カナ
                Me.lblSetumei.Text = "【カナ】全角" & Me.txtKm.MaxLength / 2 & "文字、半角" & Me.txtKm.MaxLength & "文字まで指定できます"
            Case 8      '郵便番号
                Me.lblSetumei.Text = "【郵便番号】" & Me.txtPostNo.MaxLength & "文字まで指定できます"
            Case 13     '電話番号
                Me.lblSetumei.Text = "【電話番号】" & Me.txtTelno.MaxLength & "文字まで指定できます"
            Case 14     'FAX
                Me.lblSetumei.Text = "【FAX】" & Me.txtFaxno.MaxLength & "文字まで指定できます"
            Case 15     'メール
                Me.lblSetumei.Text = "【メール】" & Me.txtMail.MaxLength & "文字まで指定できます"
            Case 16     'URL
                Me.lblSetumei.Text = "【URL】" & Me.txtUrl.MaxLength & "文字まで指定できます"
            Case 23     '備考
                Me.lblSetumei.Text = "【備考】全角" & Me.txtBikou.MaxLength / 2 & "文字、半角" & Me.txtBikou.MaxLength & "文字まで指定できます"
            ' The code and name columns of supplier (17/18) and carrier (21/22) share one message;
            ' columns without a case, such as 19 and 24, clear the label.
            Case 17, 18 '仕入先
                Me.lblSetumei.Text = "【仕入先】仕入先を指定すると発注、仕入伝票入力時に直送先が自動設定されます"
            Case 20     '事業所
                Me.lblSetumei.Text = "【事業所】事業所を指定すると検索の絞込みに利用できます"
            Case 21, 22 '運送会社
                Me.lblSetumei.Text = "【運送会社】得意先に運送会社を設定していなければ売上伝票入力時に納入先の運送会社が初期設定されます"
            Case 25     '使用区分
                Me.lblSetumei.Text = "【使用区分】「使用しない」にすると伝票入力時や検索時に表示されません"
            Case 26     '登録日時
                Me.lblSetumei.Text = "【登録日時】登録日時です"
            Case 27     '更新日時
                Me.lblSetumei.Text = "【更新日時】最終更新日時です"
            Case 28     '登録担当者
                Me.lblSetumei.Text = "【登録担当者】このデータを登録した担当者のコードです"
            Case 29     '更新回数
                Me.lblSetumei.Text = "【更新回数】更新された回数です"
            Case Else
                Me.lblSetumei.Text = ""
        End Select

    End Sub
#End Region

#Region "一覧用コントロールイベント"
    ''' <summary>
    ''' A shared Enter handler for the detail-form inputs calls ShowSetumei with the list column
    ''' holding the same field, so both views show identical help; row 0 is passed because
    ''' ShowSetumei uses only the column.
    ''' </summary>
    Private Sub txtCd_Enter(sender As System.Object, e As System.EventArgs) _
            Handles txtCd.Enter, txtNm1.Enter, txtNm2.Enter _
            , cboKeisyoNm.Enter, txtRm.Enter, txtKm.Enter, txtPostNo.Enter _
            , txtAdr1.Enter, txtAdr2.Enter, txtAdr3.Enter, txtAdr4.Enter _
            , txtTelno.Enter, txtFaxno.Enter, txtMail.Enter, txtUrl.Enter _
            , txtSirskCd.Enter, cboJigyou.Enter, txtUnsouCd.Enter, txtBikou.Enter _
            , radSiyoOn.Enter, radSiyoOff.Enter
        ' wkFlg is always True, so each wkFlg = (sender Is X) test reduces to sender Is X.
        Dim wkFlg As Boolean = True

        If wkFlg = (sender Is txtCd) Then
            Call ShowSetumei(0, 2)
        ElseIf wkFlg = (sender Is txtNm1) Then
            Call ShowSetumei(0, 3)
            ' For the name fields the IME reading is routed straight into the detail kana box
            ' txtKm, and the list's reading buffer txtItiranKm is cleared as well.
            Me.txtItiranKm.Text = ""
            Call ImeComp.SetReadingStringOutput(Me.txtNm1, New GrapeCity.Win.Editors.ReadingStringOutput(Me.txtKm))
        ElseIf wkFlg = (sender Is txtNm2) Then
            Call ShowSetumei(0, 4)
            Me.txtItiranKm.Text = ""
            Call ImeComp.SetReadingStringOutput(Me.txtNm2, New GrapeCity.Win.Editors.ReadingStringOutput(Me.txtKm))
        ElseIf wkFlg = (sender Is cboKeisyoNm) Then

            Call ShowSetumei(0, 5)
        ElseIf wkFlg = (sender Is txtRm) Then
            Call ShowSetumei(0, 6)
        ElseIf wkFlg = (sender Is txtKm) Then
            Call ShowSetumei(0, 7)
        ElseIf wkFlg = (sender Is txtPostNo) Then
            Call ShowSetumei(0, 8)
        ElseIf wkFlg = (sender Is txtAdr1) Then
            Call ShowSetumei(0, 9)
        ElseIf wkFlg = (sender Is txtAdr2) Then
            Call ShowSetumei(0, 10)
        ElseIf wkFlg = (sender Is txtAdr3) Then
            Call ShowSetumei(0, 11)
        ElseIf wkFlg = (sender Is txtAdr4) Then
            Call ShowSetumei(0, 12)
        ElseIf wkFlg = (sender Is txtTelno) Then
            Call ShowSetumei(0, 13)
        ElseIf wkFlg = (sender Is txtFaxno) Then
            Call ShowSetumei(0, 14)
        ElseIf wkFlg = (sender Is txtMail) Then
            Call ShowSetumei(0, 15)
        ElseIf wkFlg = (sender Is txtUrl) Then
            Call ShowSetumei(0, 16)
        ElseIf wkFlg = (sender Is txtSirskCd) Then
            Call ShowSetumei(0, 17)
        ElseIf wkFlg = (sender Is cboJigyou) Then
            Call ShowSetumei(0, 20)
        ElseIf wkFlg = (sender Is txtUnsouCd) Then
            Call ShowSetumei(0, 21)
        ElseIf wkFlg = (sender Is txtBikou) Then
            Call ShowSetumei(0, 23)
        ElseIf wkFlg = (sender Is radSiyoOn) OrElse wkFlg = (sender Is radSiyoOff) Then
            ' Both usage radio buttons map to column 25, the usage-class column.
            Call ShowSetumei(0, 25)
        Else
            ' Any other sender clears the help label.
            Me.lblSetumei.Text = ""
        End If
    End Sub
#End Region
End Class
