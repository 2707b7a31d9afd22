' Loads the staff records in m_tnData into the active sheet of spdMaster and runs in-place editing
' for that grid, with one Tanto path and literal column layouts for the Jigyou and Buka sheets.
' Cells are never typed into directly: ShowEditor picks a form control for the active cell through
' SetEditorJigyou, SetEditorBuka or SetEditorTanto according to m_curSht, copies the cell content
' into it and lays it over the cell. Grid events keep that overlay in step: EnterCell shows it,
' LeaveCell hides it, and scrolling or resizing moves it. HideEditor calls CellUpdateFromEditor,
' which writes the text back, flags changed rows and appends a fresh input row when the last row
' is edited. The methods share m_curRow, m_curCol, m_curEditor and m_curSht, plus the column
' indexes that SetToSpreadTanto must set before any editor is shown.
Partial Public Class StaffMasterForm
    Inherits FRM_COM01_001

#Region "オーナー設定・プロパティ"
#End Region

#Region "システム定数設定"
    'スプレッドスタイル名宣言

#End Region

#Region "コントロール"

#End Region

#Region "型宣言"

    'スプレッドコンボリスト作成用


#End Region

#Region "定数宣言"

    ''' <summary>
    ''' Column positions of the staff sheet. SetEditorTanto uses plain numbers that match these
    ''' positions (2, 4, 15 and so on), so moving a column here also means changing those literals.
    ''' The hidden code column 13 must stay just left of its name column 14, because
    ''' CellUpdateFromEditor writes a combo's code to m_curCol - 1.
    ''' </summary>
    Private Enum enmColumn
        cgrModNo = 0 '変更状態
        cgrDelChk = 1 '削除チェックボックス
        cgrBukaCd = 2 '部課コード(事業所用)
        cgrBukaRm = 3 '部課名略称(事業所用)
        cgrTanCd = 4 '担当者コード
        cgrNm = 5 '氏名
        cgrRm = 6 '略称
        cgrAlpha = 7 '担当者検索略称（半角）
        cgrGzNm = 8 '画像
        cgrPass = 9 '担当者パスワード
        cgrMailAdd = 10 'メールアドレス
        cgrMailAcct = 11 'メールアカウント
        cgrMailPass = 12 'メールパスワード
        cgrSiyoKbn = 13 '使用区分コード(非表示)
        cgrSiyokbnNm = 14 '使用区分
        cgrSystemYmd = 15 '作成日
        cgrUpdateYmd = 16 '更新日
        cgrInpManCd = 17 '作成者
        cgrCntr = 18 'カウンター
    End Enum

#End Region

#Region "変数宣言"


#End Region

#Region "メソッド"

    ''' <summary>
    ''' 担当者スプレッド表示
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <remarks>省略化</remarks>
    Private Sub SetToSpreadTanto(ByRef PO_ErrMsg As String)

        ' Errors are returned through PO_ErrMsg rather than shown here, so the caller decides how
        ' to report them.
        Try

            PO_ErrMsg = ""

            ' These shared indexes let the sheet-independent code in ShowEditor and
            ' CellUpdateFromEditor find the change flag, key, name and abbreviation columns on the
            ' staff sheet.
            m_chgCol = enmColumn.cgrModNo
            m_delCol = enmColumn.cgrDelChk
            m_cdCol = enmColumn.cgrTanCd
            m_nmCol = enmColumn.cgrNm
            m_rmCol = enmColumn.cgrRm
            ' An empty cell in m_trkCol marks a row that has not been saved yet. ShowEditor and
            ' CellUpdateFromEditor both treat such a row as an added row.
            m_trkCol = CInt(enmColumn.cgrSystemYmd)
            m_cnterCol = enmColumn.cgrCntr

            With spdMaster.ActiveSheet
                .RowCount = m_tnData.Count

                'スプレッドのスタイル設定
                .Cells(0, enmColumn.cgrDelChk, .RowCount - 1, enmColumn.cgrDelChk).StyleName = C_STYLENAME_DELCHK
                ' The text style covers everything from the department code to the last column,
                ' and the lines after it then restyle the password and counter columns. The broad
                ' range must therefore be set first, or it would overwrite those styles.
                .Cells(0, enmColumn.cgrBukaCd, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                .Cells(0, enmColumn.cgrPass, .RowCount - 1, enmColumn.cgrPass).StyleName = C_STYLENAME_PASSWORD
                .Cells(0, enmColumn.cgrMailPass, .RowCount - 1, enmColumn.cgrMailPass).StyleName = C_STYLENAME_PASSWORD
                .Cells(0, enmColumn.cgrCntr, .RowCount - 1, enmColumn.cgrCntr).StyleName = C_STYLENAME_INTEGER

                ' Each value is trimmed before display except the mail fields, which are copied as
                ' stored.
                For i As Integer = 0 To m_tnData.Count - 1
                    .Cells(i, enmColumn.cgrBukaCd).Text = Trim(m_tnData(i).BUKA_CD) '部課コード
                    .Cells(i, enmColumn.cgrBukaRm).Text = Trim(m_tnData(i).BUKA_RM) '部課名略称
                    .Cells(i, enmColumn.cgrTanCd).Text = Trim(m_tnData(i).Code) '担当者コード
                    ' The untrimmed code is compared here. A row whose code is exactly 9999 gets a
                    ' text style in the delete column, which replaces its checkbox style.
                    If m_tnData(i).Code = "9999" Then .Cells(i, enmColumn.cgrDelChk).StyleName = C_STYLENAME_TEXT

                    .Cells(i, enmColumn.cgrNm).Text = Trim(m_tnData(i).Name) '氏名
                    .Cells(i, enmColumn.cgrRm).Text = Trim(m_tnData(i).Remark) '略称
                    .Cells(i, enmColumn.cgrAlpha).Text = Trim(m_tnData(i).ALPHA_NM) '担当者検索略称（半角）
                    .Cells(i, enmColumn.cgrGzNm).Text = Trim(m_tnData(i).GAZO_FILE_NM) '画像

                    ' An empty password stays empty. Otherwise the trimmed value is padded to 8
                    ' characters, the same padding CellUpdateFromEditor applies, so comparisons
                    ' against edited values line up: for example "abc" is stored as "abc" followed
                    ' by five spaces.
                    If m_tnData(i).PASS.Length = 0 Then
                        .Cells(i, enmColumn.cgrPass).Value = "" '担当者パスワード
                    Else
                        .Cells(i, enmColumn.cgrPass).Value = Trim(m_tnData(i).PASS).PadRight(8, " "c) '担当者パスワード
                    End If
                    .Cells(i, enmColumn.cgrMailAdd).Text = m_tnData(i).MAIL 'メールアドレス
                    .Cells(i, enmColumn.cgrMailAcct).Text = m_tnData(i).MAIL_ACCOUNT 'メールアカウント
                    If m_tnData(i).MAIL_PASS.Length = 0 Then
                        .Cells(i, enmColumn.cgrMailPass).Value = "" 'メールパスワード
                    Else
                        ' The mail password uses the same rule with a width of 100. A value
                        ' already longer than the width is left unpadded by PadRight.
                        .Cells(i, enmColumn.cgrMailPass).Value = Trim(m_tnData(i).MAIL_PASS).PadRight(100, " "c) 'メールパスワード
                    End If
                    ' The raw use flag goes into the hidden code column and its display name goes
                    ' next to it. The combo write-back compares against this hidden code.
                    .Cells(i, enmColumn.cgrSiyoKbn).Value = m_tnData(i).UseFlag '使用区分コード
                    .Cells(i, enmColumn.cgrSiyokbnNm).Text = MstDef.GetValListNm(m_listSiyoKbn, m_tnData(i).UseFlag) '使用区分
                    .Cells(i, enmColumn.cgrSystemYmd).Value = m_tnData(i).RegisteredDate '作成年月日
                    .Cells(i, enmColumn.cgrUpdateYmd).Value = m_tnData(i).UpdatedDate '更新年月日
                    .Cells(i, enmColumn.cgrInpManCd).Text = m_tnData(i).INPMAN '作成者
                    .Cells(i, enmColumn.cgrCntr).Value = m_tnData(i).CNTER 'カウンター
                Next

                'セルロック
                If SetSpdCellLockTanto(0, .RowCount - 1, PO_ErrMsg) < 0 Then
                    ' A negative lock result ends the method before the password locks, the 9999
                    ' lock and the extra input row are applied.
                    Exit Sub
                End If

                'ログイン者以外のパスワード編集不可
                If Not gstrInpMan.Trim = "9999" Then
                    ' Unless the logged-in input user is 9999, both password cells become
                    ' UnEditable_Skip on every row whose staff code differs from that user.
                    ' SetEditorTanto then sees them as not editable and gives no editor.
                    For i As Integer = 0 To spdMaster.ActiveSheet.RowCount - 1
                        '自分以外のパスワード編集不可
                        If Not gstrInpMan.Trim = .Cells(i, enmColumn.cgrTanCd).Text.Trim Then
                            SpdComm.SetCellState(spdMaster.ActiveSheet, i, enmColumn.cgrPass, i, enmColumn.cgrPass, SpdComm.genmCellState.UnEditable_Skip)
                            SpdComm.SetCellState(spdMaster.ActiveSheet, i, enmColumn.cgrMailPass, i, enmColumn.cgrMailPass, SpdComm.genmCellState.UnEditable_Skip)
                        End If
                    Next i
                End If


                '担当者9999は使用区分変更不可
                For i As Integer = spdMaster.ActiveSheet.RowCount - 1 To 0 Step -1
                    ' The scan runs from the bottom and stops at the first row coded 9999, so only
                    ' that one row gets its use flag cell locked.
                    If .Cells(i, enmColumn.cgrTanCd).Text.Trim = "9999" Then
                        SpdComm.SetCellState(spdMaster.ActiveSheet, i, enmColumn.cgrSiyokbnNm, SpdComm.genmCellState.UnEditable_Skip)
                        Exit For
                    End If
                Next i

                ' These lengths are defaults for the shared editors. SetEditorTanto reassigns the
                ' length of the password and string editors every time it picks them.
                txtItiranCd.MaxLength = 4
                txtItiranNm.MaxLength = 20
                txtItiranRm.MaxLength = 10
                txtItiranAlpha.MaxLength = 40
                txtItiranAlpha.MaxLength = 40
                txtItiranTanPass.MaxLength = 8

            End With

            ' Appends the blank input row after the data rows. CellUpdateFromEditor adds another
            ' one whenever this last row changes.
            If SpdAddRowTanto() < 0 Then Exit Sub

            ' With no rows at all, no cell is activated and no editor is shown.
            If spdMaster.ActiveSheet.RowCount > 0 Then
                ' The abbreviation cell is shown first and the delete cell after it, so the view
                ' ends scrolled to row 0 with the delete check cell active.
                spdMaster.ActiveSheet.SetActiveCell(0, enmColumn.cgrRm)
                spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)
                spdMaster.ActiveSheet.SetActiveCell(0, enmColumn.cgrDelChk)
                spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)

                'editor
                ShowEditor(0, enmColumn.cgrDelChk)
                ' ShowEditor only refreshes the description when the cell differs from
                ' m_curRow/m_curCol, so it is called explicitly here.
                ShowSetumei(0, enmColumn.cgrDelChk)
            End If

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message carries the class and
            ' method name.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
            Exit Sub
        End Try

    End Sub

    Private Sub spdMaster_EnterCell(sender As Object, e As FarPoint.Win.Spread.EnterCellEventArgs) Handles spdMaster.EnterCell
        ' A cell entered by any means clears the mouse flag and overlays the editor on the new
        ' cell.
        m_SpdMouseDownFlg = False
        ShowEditor(e.Row, e.Column)
    End Sub

    Private Sub spdMaster_KeyDown(sender As Object, e As KeyEventArgs) Handles spdMaster.KeyDown
        FncItiranKeyDown(sender, e)
    End Sub

    ''' <summary>
    ''' Clicks on the delete checkbox never pass through an editor, so the row colouring and the
    ''' switch to the changed mode happen here directly.
    ''' </summary>
    Private Sub spdMaster_ButtonClicked(sender As Object, e As FarPoint.Win.Spread.EditorNotifyEventArgs) Handles spdMaster.ButtonClicked
        SetLineBackColor(e.Row)
        Call SubChangeMode(MyMode.ItiranChanged)
    End Sub

    ''' <summary>
    ''' MouseDown sets the flag before focus arrives. Focus gained by a click stays on the grid,
    ''' while focus gained by keyboard or code moves to a visible and enabled editor.
    ''' </summary>
    Private Sub spdMaster_Enter(sender As Object, e As EventArgs) Handles spdMaster.Enter
        If Not m_SpdMouseDownFlg Then
            If Not m_curEditor Is Nothing Then
                If m_curEditor.Visible AndAlso m_curEditor.Enabled Then Me.ActiveControl = m_curEditor
            End If
        End If
        m_SpdMouseDownFlg = False
        ShowSetumei(m_curRow, m_curCol)
    End Sub

    ''' <summary>
    ''' Leaving a cell writes the editor's text back before EnterCell shows the editor for the next
    ''' cell.
    ''' </summary>
    Private Sub spdMaster_LeaveCell(sender As Object, e As FarPoint.Win.Spread.LeaveCellEventArgs) Handles spdMaster.LeaveCell
        HideEditor()
    End Sub

    ''' <summary>
    ''' Horizontal scrolling only moves the editor when the current column is not frozen, because
    ''' frozen columns do not move.
    ''' </summary>
    Private Sub spdMaster_LeftChange(sender As Object, e As FarPoint.Win.Spread.LeftChangeEventArgs) Handles spdMaster.LeftChange
        If Not m_curEditor Is Nothing AndAlso m_curCol >= spdMaster.ActiveSheet.FrozenColumnCount Then ResizeEditor()
    End Sub

    ''' <summary>
    ''' The same rule applies vertically to frozen rows.
    ''' </summary>
    Private Sub spdMaster_TopChange(sender As Object, e As FarPoint.Win.Spread.TopChangeEventArgs) Handles spdMaster.TopChange
        If Not m_curEditor Is Nothing AndAlso m_curRow >= spdMaster.ActiveSheet.FrozenRowCount Then ResizeEditor()
    End Sub

    Private Sub spdMaster_RowHeightChanged(sender As Object, e As FarPoint.Win.Spread.RowHeightChangedEventArgs) Handles spdMaster.RowHeightChanged
        ResizeEditor()
    End Sub

    Private Sub spdMaster_ColumnWidthChanged(sender As Object, e As FarPoint.Win.Spread.ColumnWidthChangedEventArgs) Handles spdMaster.ColumnWidthChanged
        ResizeEditor()
    End Sub

    ''' <summary>
    ''' Read and cleared by the Enter and EnterCell handlers.
    ''' </summary>
    Private Sub spdMaster_MouseDown(sender As Object, e As MouseEventArgs) Handles spdMaster.MouseDown
        m_SpdMouseDownFlg = True
    End Sub

    ''' <summary>
    ''' Checks the bounds, activates and scrolls to the cell, checks permissions, picks an editor,
    ''' fills it and positions it. Any early exit leaves m_curEditor Nothing, so Finally gives focus
    ''' back to the grid.
    ''' </summary>
    Private Sub ShowEditor(ByVal PI_Row As Integer, ByVal PI_Col As Integer)

        Dim wkMsg As String = ""

        Try
            ' A row or column outside the sheet does nothing, which covers the -1 positions of an
            ' empty sheet.
            If PI_Row < 0 Or ((spdMaster.ActiveSheet.RowCount <= PI_Row)) Then Exit Sub
            If PI_Col < 0 Or ((spdMaster.ActiveSheet.ColumnCount <= PI_Col)) Then Exit Sub

            If Not (m_curCol = PI_Col And m_curRow = PI_Row) Then
                m_curCol = PI_Col
                m_curRow = PI_Row
                ShowSetumei(PI_Row, PI_Col)
            End If

            ' Cleared before the permission checks so that a refused cell ends with no editor at
            ' all.
            m_curEditor = Nothing

            spdMaster.ActiveSheet.SetActiveCell(PI_Row, PI_Col)
            spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)

            '更新不可チェック
            If spdMaster.ActiveSheet.Cells(PI_Row, m_trkCol).Text = "" Then
                '追加には処理継続
                If Not m_kengenAdd Then Exit Sub 'マスタ権限
            Else
                '更新時、処理打切り
                If Not m_kengenEdt Then Exit Sub 'マスタ権限

                'キー不可
                If m_curCol = m_cdCol Then Exit Sub

            End If

            ' Reaching this point means the row is new and m_kengenAdd is set, or the row is saved
            ' and m_kengenEdt is set and the key column m_cdCol is not the current one.
            Dim rcCell As System.Drawing.Rectangle = Nothing

            ' Each setter leaves m_curEditor Nothing for a cell that is not editable or has no
            ' matching column case.
            Select Case m_curSht

                Case SheetKind.Jigyou
                    SetEditorJigyou()

                Case SheetKind.Buka

                    SetEditorBuka()

                Case SheetKind.Tanto

                    SetEditorTanto()

            End Select

            If m_curEditor Is Nothing Then Exit Sub

            ' A combo's list and selection come from its setter, so only text editors receive the
            ' cell content.
            If Not TypeOf m_curEditor Is GrapeCity.Win.Editors.GcComboBox Then
                If m_curSht = SheetKind.Tanto Then
                    ' The staff password cells are read through Value, which holds the padded
                    ' string, and Nothing becomes an empty string.
                    If m_curCol = enmColumn.cgrPass OrElse m_curCol = enmColumn.cgrMailPass Then
                        If spdMaster.ActiveSheet.Cells(PI_Row, PI_Col).Value Is Nothing Then
                            m_curEditor.Text = ""
                        Else
                            m_curEditor.Text = spdMaster.ActiveSheet.Cells(PI_Row, PI_Col).Value.ToString()
                        End If
                    Else
                        m_curEditor.Text = spdMaster.ActiveSheet.Cells(PI_Row, PI_Col).Text
                    End If
                Else
                    m_curEditor.Text = spdMaster.ActiveSheet.Cells(PI_Row, PI_Col).Text
                End If
            End If

            ' The editor sits inside the cell with a 2-pixel margin: a cell at Left 100, Top 40,
            ' Width 80, Height 20 gives an editor at 102, 42, 76 by 16.
            rcCell = SpdComm.GetCellRectangle(spdMaster, spdMaster.ActiveSheet, PI_Row, PI_Col)

            m_curEditor.Top = rcCell.Top + 2
            m_curEditor.Left = rcCell.Left + 2
            m_curEditor.Width = rcCell.Width - 4
            m_curEditor.Height = rcCell.Height - 4

            m_curEditor.Show()
            m_curEditor.BringToFront()
            Me.ActiveControl = m_curEditor

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            wkMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
            Exit Sub
        Finally
            ' Finally runs after any Exit Sub inside Try, so an error message is always shown and
            ' focus always ends on the editor or the grid.
            If wkMsg <> "" Then
                MessageBox.Show(wkMsg, "担当者登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            If Not m_curEditor Is Nothing Then
                Me.ActiveControl = m_curEditor
            Else
                Me.ActiveControl = spdMaster
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Keeps the overlay aligned with m_curRow/m_curCol after the grid scrolls or is resized.
    ''' </summary>
    Private Sub ResizeEditor()

        Dim rcCell As System.Drawing.Rectangle = SpdComm.GetCellRectangle(spdMaster, spdMaster.ActiveSheet, m_curRow, m_curCol)
        ' A cell whose rectangle has Left or Top at 0 or less is treated as scrolled out of view,
        ' so its editor is hidden, which also writes its text back.
        If rcCell.Left <= 0 Or rcCell.Top <= 0 Then
            HideEditor()
            Exit Sub
        End If

        ' When the cell is visible again but no editor is shown, ShowEditor runs, which also
        ' re-activates and scrolls to the cell.
        If m_curEditor Is Nothing Then
            ShowEditor(m_curRow, m_curCol)
            Exit Sub
        End If

        m_curEditor.Top = rcCell.Top + 2
        m_curEditor.Left = rcCell.Left + 2
        m_curEditor.Width = rcCell.Width - 4
        m_curEditor.Height = rcCell.Height - 4

    End Sub

    ''' <summary>
    ''' Office sheet layout by literal column numbers. The code column 2 gets an editor only while
    ''' column 16 is empty.
    ''' </summary>
    Private Sub SetEditorJigyou()
        If Not SpdComm.GetCellState_Editable(spdMaster.ActiveSheet, m_curRow, m_curCol) Then
            m_curEditor = Nothing
            Exit Sub
        End If

        Select Case m_curCol
            Case 2 '事業所コード
                ' The code of an existing row stays read-only.
                If spdMaster.ActiveSheet.Cells(m_curRow, 16).Text = "" Then
                    m_curEditor = txtItiranCd
                Else
                    m_curEditor = Nothing
                End If

            Case 3 '氏名
                m_curEditor = txtItiranNm
            Case 4 '略称
                m_curEditor = txtItiranRm

            Case 5, 6, 7
                txtItiranStr.MaxLength = 50
                txtItiranStr.ImeMode = ImeMode.Hiragana
                txtItiranStr.Format = ""
                m_curEditor = txtItiranStr

            ' These columns use the master code box in Koza mode. CellUpdateFromEditor writes the
            ' looked-up name into the column to the right.
            Case 8, 10, 12, 14
                txtItiranMstCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Koza
                m_curEditor = txtItiranMstCd
            Case Else
                m_curEditor = Nothing
                Exit Sub
        End Select

    End Sub

    ''' <summary>
    ''' Department sheet layout. Column 3 is a combo whose list is rebuilt for the current cell each
    ''' time before it is shown.
    ''' </summary>
    Private Sub SetEditorBuka()
        '//編集不可はエディタ無し
        If Not SpdComm.GetCellState_Editable(spdMaster.ActiveSheet, m_curRow, m_curCol) Then
            m_curEditor = Nothing
            Exit Sub
        End If
        Select Case m_curCol
            Case 3
                SetItiranCboListBuka(m_curRow, m_curCol)
                m_curEditor = cboItiranCombo
            Case 4 '部課コード
                ' The department code can only be typed while column 11 is empty.
                If spdMaster.ActiveSheet.Cells(m_curRow, 11).Text = "" Then
                    m_curEditor = txtItiranCd
                Else
                    m_curEditor = Nothing
                End If

            Case 5 '氏名
                m_curEditor = txtItiranNm
            Case 6 '略称
                m_curEditor = txtItiranRm
            Case 7
                m_curEditor = txtItiranYayoiBmn
            Case 8
                m_curEditor = txtItiranBugyoBmn
            Case 9
                m_curEditor = txtItiranBugyoBmn_i
            Case 10
                m_curEditor = txtItiranDaijinBmn
            Case Else
                m_curEditor = Nothing
                Exit Sub
        End Select
    End Sub

    ''' <summary>
    ''' Staff sheet layout. These literal numbers match enmColumn: 2 is the department code, 4 the
    ''' staff code, 14 the use flag name and 15 the creation date.
    ''' </summary>
    Private Sub SetEditorTanto()
        '//編集不可はエディタ無し
        If Not SpdComm.GetCellState_Editable(spdMaster.ActiveSheet, m_curRow, m_curCol) Then
            m_curEditor = Nothing
            Exit Sub
        End If

        Select Case m_curCol
            Case 2 '部課コード
                txtItiranMstCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Buka
                m_curEditor = txtItiranMstCd
            Case 4 '担当者コード
                ' Column 15 is the creation date, so a staff code can only be entered on a row
                ' that has not been saved.
                If spdMaster.ActiveSheet.Cells(m_curRow, 15).Text = "" Then
                    m_curEditor = txtItiranCd
                Else
                    m_curEditor = Nothing
                End If
            Case 5 '氏名
                m_curEditor = txtItiranNm
            Case 6 '略称
                m_curEditor = txtItiranRm
            Case 7 '担当者検索略称（半角）
                m_curEditor = txtItiranAlpha
            Case 8 '画像
                ' txtItiranStr is shared by the image and mail columns, so its length, IME mode
                ' and format are reset each time it is chosen.
                txtItiranStr.MaxLength = 40
                txtItiranStr.ImeMode = ImeMode.Hiragana
                txtItiranStr.Format = ""
                m_curEditor = txtItiranStr
            Case 9 '担当者パスワード
                ' Only the user 9999, or the user whose code is in this row, gets a password
                ' editor. Otherwise m_curEditor stays Nothing and no editor appears.
                If gstrInpMan.Trim = "9999" Or gstrInpMan.Trim = spdMaster.ActiveSheet.Cells(m_curRow, 4).Text.Trim Then
                    txtItiranTanPass.MaxLength = 8
                    txtItiranTanPass.Format = "Aa9"
                    m_curEditor = txtItiranTanPass
                End If
            Case 10 'メールアドレス
                txtItiranStr.ImeMode = ImeMode.Disable
                txtItiranStr.MaxLength = 50
                txtItiranStr.Format = "H"
                m_curEditor = txtItiranStr
            Case 11 'メールアカウント
                txtItiranStr.ImeMode = ImeMode.Disable
                txtItiranStr.MaxLength = 50
                txtItiranStr.Format = "H"
                m_curEditor = txtItiranStr
            Case 12 'メールパスワード
                ' The mail password reuses the password box with length 100 and format "H". Case 9
                ' sets it back to 8 characters and "Aa9".
                txtItiranTanPass.ImeMode = ImeMode.Disable
                txtItiranTanPass.MaxLength = 100
                txtItiranTanPass.Format = "H"
                m_curEditor = txtItiranTanPass
            ' The hidden code column 13 has no case, so only the display column 14 can be edited,
            ' through the combo.
            Case 14 '使用区分
                SetItiranCboListTanto(m_curRow, m_curCol)
                m_curEditor = cboItiranCombo
            Case Else
                m_curEditor = Nothing
                Exit Sub
        End Select
    End Sub

    ''' <summary>
    ''' The editor's text is written back before it is hidden, so every path that hides the editor
    ''' also saves its content.
    ''' </summary>
    Private Sub HideEditor(Optional ByVal PI_SpdFocus As Boolean = True)

        Dim wkMsg As String = ""

        Try
            ' With no editor shown there is nothing to write back.
            If m_curEditor Is Nothing Then Exit Sub

            CellUpdateFromEditor()

            Me.ActiveControl = spdMaster

            m_curEditor.Hide()
            If PI_SpdFocus Then Me.ActiveControl = spdMaster
            m_curEditor = Nothing

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            wkMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
            Exit Sub
        Finally
            If wkMsg <> "" Then
                MessageBox.Show(wkMsg, "担当者登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Copies the editor's content into the current cell and, when the value changed, flags the
    ''' row, adds an input row if needed and sets the form's changed mode.
    ''' </summary>
    Private Sub CellUpdateFromEditor()

        Dim PI_strMsg As String = ""
        Dim wkChanged As Boolean = False

        Try

            If m_curEditor Is Nothing Then Exit Sub

            ' Focus is moved to txtDummy and back, so the editor goes through a loss of focus
            ' before its Text is read.
            Me.ActiveControl = txtDummy
            Me.ActiveControl = m_curEditor

            With spdMaster.ActiveSheet

                '//●エディタ内容をセルに反映
                If TypeOf m_curEditor Is GrapeCity.Win.Editors.GcComboBox Then
                    ' For a combo, the display text goes in m_curCol and the selected item's Tag
                    ' goes in m_curCol - 1. The row counts as changed only when that Tag differs
                    ' from the stored code.
                    Dim cboW As GrapeCity.Win.Editors.GcComboBox = m_curEditor
                    '//表示とコードを比較
                    If .Cells(m_curRow, m_curCol - 1).Text <> CStr(cboW.SelectedItem.Tag) Then
                        wkChanged = True
                        .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                        .Cells(m_curRow, m_curCol - 1).Text = cboW.SelectedItem.Tag
                    End If
                Else
                    '2021/11/02計画書-40
                    If (m_curEditor.Name = "txtItiranMstCd") Then
                        ' After the code check, the looked-up name goes next to the code: office
                        ' columns 8, 10, 12 and 14 write m_Nm1 to the next column, and department
                        ' column 2 on the Buka and Tanto sheets writes m_Rm to column 3.
                        txtItiranMstCd.CdCheck()

                        Select Case m_curSht
                            Case SheetKind.Jigyou
                                Select Case m_curCol
                                    Case 8, 10, 12, 14
                                        .Cells(m_curRow, m_curCol + 1).Text = txtItiranMstCd.m_Nm1
                                End Select

                            Case SheetKind.Buka
                                Select Case m_curCol
                                    Case 2
                                        .Cells(m_curRow, 3).Text = txtItiranMstCd.m_Rm
                                End Select

                            Case SheetKind.Tanto
                                Select Case m_curCol
                                    Case 2
                                        .Cells(m_curRow, 3).Text = txtItiranMstCd.m_Rm
                                End Select
                        End Select

                    End If
                    ' On sheet index 2 the stored Value is trimmed before comparing, so a padded
                    ' "abc" followed by five spaces and a typed "abc" count as unchanged.
                    If spdMaster.ActiveSheetIndex = 2 Then
                        If .Cells(m_curRow, m_curCol).Value IsNot Nothing Then
                            If CStr(.Cells(m_curRow, m_curCol).Value).Trim <> m_curEditor.Text.Trim Then wkChanged = True
                        Else
                            If .Cells(m_curRow, m_curCol).Text <> m_curEditor.Text Then wkChanged = True
                        End If
                    Else
                        If .Cells(m_curRow, m_curCol).Text <> m_curEditor.Text Then wkChanged = True
                    End If
                    '//表示とコードを比較
                    If wkChanged Then
                        ' The four department code editors, and office columns 5 to 7, are written
                        ' untrimmed. Every other editor is trimmed.
                        If m_curEditor Is txtItiranYayoiBmn OrElse m_curEditor Is txtItiranBugyoBmn OrElse m_curEditor Is txtItiranBugyoBmn_i OrElse m_curEditor Is txtItiranDaijinBmn Then
                            .Cells(m_curRow, m_curCol).Text = m_curEditor.Text
                        Else
                            Select Case m_curSht
                                Case SheetKind.Jigyou
                                    Select Case m_curCol
                                        Case 5, 6, 7
                                            .Cells(m_curRow, m_curCol).Text = m_curEditor.Text
                                        Case Else
                                            .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                                    End Select

                                Case Else
                                    .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                            End Select
                        End If

                        ' Entering a name on a row with an empty abbreviation copies the name
                        ' there, so "Yamada" fills both cells.
                        If m_curCol = m_nmCol And Not Trim(m_curEditor.Text) = "" And Trim(.Cells(m_curRow, m_rmCol).Text) = "" Then
                            txtItiranRm.Text = Trim(m_curEditor.Text)
                            .Cells(m_curRow, m_rmCol).Text = txtItiranRm.Text
                        End If

                        '郵便物（帳票）部（担当）名　自動複写
                        If m_curSht = SheetKind.Buka And .Columns(7).Visible Then
                            ' On the department sheet with column 7 visible, the name is also
                            ' copied to column 7, but only on an unsaved row.
                            If m_curCol = m_nmCol And Not Trim(m_curEditor.Text) = "" And Trim(.Cells(m_curRow, m_trkCol).Text) = "" Then
                                txtItiranYayoiBmn.Text = Trim(m_curEditor.Text)
                                .Cells(m_curRow, 7).Text = txtItiranYayoiBmn.Text
                            End If
                        End If

                        ' This overwrites the trimmed text written above with an 8-wide padded
                        ' Value, which matches the form used when loading. An empty entry stays
                        ' empty.
                        If m_curSht = SheetKind.Tanto And m_curCol = enmColumn.cgrPass Then
                            '空白の場合はPadせず空白で登録
                            If Not Trim(m_curEditor.Text) = "" Then
                                .Cells(m_curRow, enmColumn.cgrPass).Value = txtItiranTanPass.Text.PadRight(8, " "c)
                            Else
                                .Cells(m_curRow, enmColumn.cgrPass).Value = txtItiranTanPass.Text
                            End If
                        End If
                        If m_curSht = SheetKind.Tanto And m_curCol = enmColumn.cgrMailPass Then
                            '空白の場合はPadせず空白で登録
                            If Not Trim(m_curEditor.Text) = "" Then
                                .Cells(m_curRow, enmColumn.cgrMailPass).Value = txtItiranTanPass.Text.PadRight(100, " "c)
                            Else
                                .Cells(m_curRow, enmColumn.cgrMailPass).Value = txtItiranTanPass.Text
                            End If
                        End If
                    End If
                End If

                ' The change flag "1" and the row header colour mark the row as needing to be
                ' saved.
                If wkChanged Then
                    .Cells(m_curRow, m_chgCol).Value = "1"
                    .RowHeader.Rows(m_curRow).BackColor = gcolorChangeRow

                    '追加行で変更の場合、最終行追加
                    If m_curRow = .RowCount - 1 Then
                        Select Case m_curSht
                            Case SheetKind.Jigyou
                                If SpdAddRowJigyou() < 0 Then Exit Sub
                            Case SheetKind.Buka
                                If SpdAddRowBuka() < 0 Then Exit Sub
                            Case SheetKind.Tanto
                                If SpdAddRowTanto() < 0 Then Exit Sub
                        End Select
                    End If

                    ' Reached only when the row changed and any row append succeeded.
                    Call SubChangeMode(MyMode.ItiranChanged)

                End If

            End With

        Catch ex As Exception
            ' This method shows its own errors in Finally instead of returning them to the caller.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PI_strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
            Exit Sub
        Finally
            If PI_strMsg <> "" Then
                MessageBox.Show(PI_strMsg, "担当者登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

    End Sub

#End Region


End Class
