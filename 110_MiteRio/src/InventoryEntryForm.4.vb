' Handles keyboard, mouse and focus events for a grid of multi-row records and for the editor
' controls laid over its cells. Each editor's Tag holds the field index of the cell it is editing,
' and the handlers branch on it. Depending on the field they run product, lot, summary or
' warehouse searches, copy a value from the record above, or restrict what can be typed. A result
' is written by setting the editor's text, raising Modified, calling CellUpdateFromEditor and
' clearing Modified again. Keys a handler does not consume go on to FncItiranKeyDown, and the grid
' handlers show, hide, refocus and resize the editor through the shared m_curRow, m_curCol,
' m_curEditor and m_SpdMouseDownFlg.
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors

Partial Public Class InventoryEntryForm

    Inherits FRM_COM01_001

#Region "定数"
    '--- 画面定数

#End Region

#Region "コントロール"
#End Region

#Region "フィールド"

    '初期表示の事業部
#End Region


    '*************************************************************************************
#Region "テキストボックス　共通イベント"
    '=====================================================================================
    ' 処理概要：テキストボックスのGotFocusイベントの処理
    '           
    ' 注意事項：なし
    '
    '-------------------------------------------------------------------------------------
    Private Sub txtEditor_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles txtEditorNum.GotFocus, txtEditorStr_Cd.GotFocus, txtEditorStr_Nm.GotFocus, _
            txtEditorYmd.GotFocus, cboEditor_Denku.GotFocus, cboEditor_Tani.GotFocus, _
            cboEditor_Hinsyu.GotFocus, cboEditor_Bikou.GotFocus
        'エディタセル上での操作時、設明メッセージは表示しない
        ShowSetumei("", m_curRow, m_curCol)
        ' TypeName compares the exact runtime type name, so only a sender whose type is
        ' Ctl_GcColorDate itself gets the selection below. The other editors only get the empty
        ' explanation text.
        If TypeName(sender) = "Ctl_GcColorDate" Then
            Dim txtDate As Ctl_GcColorDate
            txtDate = DirectCast(sender, Ctl_GcColorDate)
            If Not IsNothing(txtDate.Value) Then
                ' When a value is present, focus arrives with the two characters starting at index
                ' 4 selected, so typing replaces just that part. An empty date keeps the control's
                ' own caret position.
                txtDate.SelectionStart = 4
                txtDate.SelectionLength = 2
            End If
            txtDate = Nothing
        End If
    End Sub

    '=====================================================================================
    ' 処理概要：テキストボックスのKeyDownイベントの処理
    '           
    ' 注意事項：なし
    '
    '-------------------------------------------------------------------------------------
    Private Sub txtEditor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles txtEditorYmd.KeyDown, cboEditor_Denku.KeyDown, cboEditor_Tani.KeyDown, cboEditor_Hinsyu.KeyDown, cboEditor_Bikou.KeyDown
        ' While a custom dropdown is open, or an earlier handler has already set Handled, the key
        ' stays with the control so arrows and Enter act on the open list. Otherwise the key goes
        ' to the shared grid navigation in FncItiranKeyDown.
        If Not CtlDef.GetCustomControlIsDroppedDown(sender) AndAlso Not e.Handled Then
            FncItiranKeyDown(sender, e)
        End If
    End Sub

#End Region


    '*************************************************************************************
#Region "エディタ（商品コード）イベント"
    ''' <summary>
    ''' エディタDoubleClickイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtEditorStr_Cd_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles txtEditorStr_Cd.DoubleClick
        ' The Tag carries the field index of the cell being edited. Field 2 is the only one for
        ' which a double-click starts the product registration program.
        Dim col As Integer = CInt(txtEditorStr_Cd.Tag)
        If col = 2 Then

            If txtEditorStr_Cd.Text.Trim <> "" Then
                ' The program is started only for a non-blank trimmed code, and only when
                ' FK01.FK01_Kengen_CanUse grants m_nKyokaKbn_HinMst. F3 on the same field below
                ' uses the same test.
                If FK01.FK01_Kengen_CanUse(Me.m_nKyokaKbn_HinMst) = True Then
                    KickMstExe_NoWait("商品登録", C_HINMST_PGID, C_HINMST_EXENAME, txtEditorStr_Cd.Text.Trim)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' エディタKeyDownイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtEditorStr_Cd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles txtEditorStr_Cd.KeyDown
        Dim sErrMsg As String = ""
        ' The text as it stood when the key went down, before any branch below rewrites the
        ' editor. It is stored in FK02.gusrFK02_HinCdTop before each product search that passes
        ' True as its second argument.
        Dim sHinCdTopBk As String = txtEditorStr_Cd.Text
        Dim bCellEditable As Boolean = False
        Try
            '対象データが変更可能な状態かどうか
            Dim nDan_Top As Integer = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)
            With m_SpdInfo.Fld(CInt(txtEditorStr_Cd.Tag))
                ' bCellEditable decides whether a lot picked in the lot box is written back. The
                ' product branches do not consult it and check the editor's ReadOnly instead.
                bCellEditable = SpdComm.GetCellState_Editable(spd1_Main, nDan_Top + .Dan, .Retu)
            End With

            Dim nRet As Integer
            Select Case e.KeyCode
                Case Keys.F3
                    '商品マスタ、ロットNOにて対応
                    Select Case CInt(txtEditorStr_Cd.Tag)
                        Case 2
                            '商品マスタボタン
                            If txtEditorStr_Cd.Text.Trim <> "" Then
                                If FK01.FK01_Kengen_CanUse(Me.m_nKyokaKbn_HinMst) = True Then
                                    ' Handled is set only when the program is actually launched.
                                    ' F3 on a blank code, or without permission, still reaches
                                    ' FncItiranKeyDown.
                                    e.Handled = True
                                    KickMstExe_NoWait("商品登録", C_HINMST_PGID, C_HINMST_EXENAME, txtEditorStr_Cd.Text.Trim)
                                End If
                            End If
                        Case 7
                            ''ロットNO検索
                            Dim udtLot As New FK13Lot.gtypFK13SelLot
                            e.Handled = True
                            ' The lot box gets the record's top row and the editable flag. Its
                            ' pick is copied into m_MeisaiInput_LotNo and the editor only when the
                            ' cell is editable and the box returns 0; otherwise nothing in the
                            ' record changes.
                            nRet = ShowLotZaikoBox(nDan_Top, bCellEditable, udtLot, True)
                            If bCellEditable And nRet = 0 Then
                                '商品をセット
                                m_MeisaiInput_LotNo = udtLot
                                With txtEditorStr_Cd
                                    .Text = m_MeisaiInput_LotNo.LOT_NO
                                    ' Raising Modified before CellUpdateFromEditor and clearing it
                                    ' afterwards is the sequence every lookup in this file uses to
                                    ' push a value set by code into the cell.
                                    .Modified = True
                                End With
                                CellUpdateFromEditor(Nothing)
                                txtEditorStr_Cd.Modified = False
                            End If
                    End Select

                Case Keys.Space, Keys.F4
                    Select Case CInt(txtEditorStr_Cd.Tag)
                        Case 2
                            '商品マスタ
                            If txtEditorStr_Cd.ReadOnly = False Then
                                e.Handled = True

                                If e.KeyCode = Keys.Space Then
                                    '単独検索
                                    FK02.gusrFK02_HinCdTop = sHinCdTopBk
                                    ' Compared with the Enter lookup, this call passes True as the
                                    ' second argument and m_sKnskInitJigyouCd instead of an empty
                                    ' string. A return of 0 is treated as success, after which the
                                    ' record is read from FK02.gusrFK02_Hin.
                                    nRet = FK02.FK02_Search_Hin(txtEditorStr_Cd.Text, True, FK02.FK02Siyokbn.SiyoOn, "", "", Me.m_sKnskInitJigyouCd, 1, 0, 0, "", 0, 0, 0, 0)
                                    If nRet = 0 Then
                                        '商品をセット
                                        m_MeisaiInput_Hin = FK02.gusrFK02_Hin
                                        With txtEditorStr_Cd
                                            .Text = FK02.gusrFK02_Hin.HIN_CD
                                            ' Clearing Modified afterwards matters here: the Enter
                                            ' branch re-reads the product only when Modified is
                                            ' True, so the code just set is not looked up again.
                                            .Modified = True
                                        End With
                                        CellUpdateFromEditor(Nothing)
                                        txtEditorStr_Cd.Modified = False
                                    End If

                                ElseIf e.KeyCode = Keys.F4 Then
                                    FK02.gusrFK02_HinCdTop = sHinCdTopBk
                                    nRet = FK02.FK02_SearchMulti_Hin(FK02.FK02Siyokbn.SiyoOn, "", "", Me.m_sKnskInitJigyouCd, 1, 0, 0, "", 0, 0, 0, 0)
                                    If nRet = 0 Then
                                        ' Layout is suspended while several rows are filled. The
                                        ' Finally block resumes it again inside its own Try, so an
                                        ' exception in the loop does not leave the grid suspended.
                                        MainSpread.SuspendLayout()

                                        ' Picks are written from last to first, each into the
                                        ' current editor and cell, with SpdAddNewRow(nDan_Top)
                                        ' called between them. With three picks the order is item
                                        ' 2, new row, item 1, new row, item 0: three writes and
                                        ' two added rows, and no row is added after item 0.
                                        For lp As Integer = FK02.gusrFK02Multi_Hin.Count - 1 To 0 Step -1
                                            '商品をセット
                                            m_MeisaiInput_Hin = FK02.gusrFK02Multi_Hin(lp)
                                            With txtEditorStr_Cd
                                                .Text = m_MeisaiInput_Hin.HIN_CD
                                                .Modified = True
                                            End With
                                            ' Modified stays raised between picks and is cleared
                                            ' only once, after the loop.
                                            CellUpdateFromEditor(Nothing)

                                            If lp <> 0 Then
                                                '次行作成
                                                SpdAddNewRow(nDan_Top)
                                            End If
                                        Next

                                        MainSpread.ResumeLayout()
                                        ' Renumbering runs once after all rows are added, not once
                                        ' per row.
                                        SpdReNumber()

                                        txtEditorStr_Cd.Modified = False
                                    End If

                                End If
                            End If

                        Case 7
                            '処理区分に「返品」以外が選ばれた場合は無効
                            If Not (cboSyoriKbn.SelectedIndex = 1 And e.KeyCode = Keys.Space) Then
                                ''ロットNO検索
                                Dim udtLot As New FK13Lot.gtypFK13SelLot
                                e.Handled = True
                                nRet = ShowLotZaikoBox(nDan_Top, bCellEditable And cboSyoriKbn.SelectedIndex <> 1, udtLot, False)
                                If bCellEditable And nRet = 0 Then
                                    '商品をセット
                                    m_MeisaiInput_LotNo = udtLot
                                    With txtEditorStr_Cd
                                        .Text = m_MeisaiInput_LotNo.LOT_NO
                                        .Modified = True
                                    End With
                                    CellUpdateFromEditor(Nothing)
                                    txtEditorStr_Cd.Modified = False
                                End If
                            End If

                    End Select
                Case Keys.Back, Keys.Delete
                    Select Case CInt(txtEditorStr_Cd.Tag)
                        Case 7
                            'ロットNOを削除
                            If cboSyoriKbn.SelectedIndex <> 1 Then
                                e.Handled = True
                                m_MeisaiInput_LotNo.Initialize()
                                With txtEditorStr_Cd
                                    .Text = ""
                                    .Modified = True
                                End With
                                CellUpdateFromEditor(Nothing)
                                txtEditorStr_Cd.Modified = False
                            End If
                    End Select
                Case Keys.Enter
                    Select Case CInt(txtEditorStr_Cd.Tag)
                        Case 2
                            ' Enter looks the code up only when the user changed the text. On a
                            ' hit the returned HIN_CD replaces what was typed; on a miss both the
                            ' text and m_MeisaiInput_Hin are cleared.
                            If txtEditorStr_Cd.Modified = True Then
                                If txtEditorStr_Cd.Text <> "" Then
                                    '商品コードからデータの読み込み
                                    nRet = FK02.FK02_Search_Hin(txtEditorStr_Cd.Text, False, FK02.FK02Siyokbn.SiyoOn, "", "", "", 1, 0, 0, "", 0, 0, 0, 0)
                                    If nRet = 0 Then
                                        m_MeisaiInput_Hin = FK02.gusrFK02_Hin
                                        With txtEditorStr_Cd
                                            .Text = FK02.gusrFK02_Hin.HIN_CD
                                            .Modified = True
                                        End With
                                        CellUpdateFromEditor(Nothing)
                                        txtEditorStr_Cd.Modified = False
                                    Else
                                        '対応するデータがない場合
                                        txtEditorStr_Cd.Text = ""
                                        m_MeisaiInput_Hin.Initialize()
                                    End If
                                End If
                            End If
                            ' This test runs after the lookup above, so it catches both an editor
                            ' that was already empty and one just cleared by a failed lookup. For
                            ' example, typing an unknown code and pressing Enter empties the field
                            ' and then runs the same search as Space. Only this path sets Handled,
                            ' so after a successful direct lookup Enter still reaches
                            ' FncItiranKeyDown.
                            If txtEditorStr_Cd.Text = "" Then
                                ''商品マスタ検索 単独検索
                                e.Handled = True
                                FK02.gusrFK02_HinCdTop = sHinCdTopBk
                                nRet = FK02.FK02_Search_Hin(txtEditorStr_Cd.Text, True, FK02.FK02Siyokbn.SiyoOn, "", "", Me.m_sKnskInitJigyouCd, 1, 0, 0, "", 0, 0, 0, 0)
                                If nRet = 0 Then
                                    '品番をセット
                                    m_MeisaiInput_Hin = FK02.gusrFK02_Hin
                                    With txtEditorStr_Cd
                                        .Text = FK02.gusrFK02_Hin.HIN_CD
                                        .Modified = True
                                    End With
                                    CellUpdateFromEditor(Nothing)
                                    txtEditorStr_Cd.Modified = False
                                End If
                            End If
                    End Select
            End Select

            If e.Handled = False Then
                FncItiranKeyDown(sender, e)
            End If
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message names the declaring type
            ' and this handler. It is shown once, in Finally.
            sErrMsg = ex.Message & vbNewLine & vbNewLine & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbNewLine & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            Try
                ' This runs on every exit, including paths that never suspended layout. Its own
                ' Try keeps an error here from stopping the message below.
                MainSpread.ResumeLayout()
            Catch ex As Exception
            End Try
            If sErrMsg <> "" Then System.Windows.Forms.MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub txtEditorStr_Cd_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtEditorStr_Cd.KeyPress
        ' A full-width space is swallowed and replayed as a Space KeyDown, so it starts the same
        ' searches as the ordinary Space key.
        If CStr(e.KeyChar) = "　" Then
            e.Handled = True
            Dim keyData As New KeyEventArgs(Keys.Space)
            txtEditorStr_Cd_KeyDown(sender, keyData)
        End If
    End Sub

#End Region

    '*************************************************************************************
#Region "エディタ（名称）イベント"
    ''' <summary>
    ''' エディタKeyDownイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtEditorStr_Nm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles txtEditorStr_Nm.KeyDown
        Dim sErrMsg As String = ""
        Try
            '対象データが変更可能な状態かどうか
            Dim sBikou As String = ""
            Dim sHokan As String = ""
            Dim nDan_Top As Integer = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)
            Dim bCellEditable As Boolean = False
            With m_SpdInfo.Fld(CInt(txtEditorStr_Nm.Tag))
                bCellEditable = SpdComm.GetCellState_Editable(spd1_Main, nDan_Top + .Dan, .Retu)
            End With

            Dim nRet As Integer
            Select Case e.KeyCode
                Case Keys.F4
                    Select Case CInt(txtEditorStr_Nm.Tag)
                        Case 3
                            With m_SpdInfo.Fld(23)
                                ' The summary search on field 3 is offered only when the field-23
                                ' cell of the same record holds "790". For any other value F4 is
                                ' left unhandled and goes on to FncItiranKeyDown.
                                If SpdComm.GetCellValue_String(spd1_Main, nDan_Top + .Dan, .Retu) = "790" Then
                                    nRet = FK02.FK02_Search_Tekiyou(txtTekiCd.Text, True)
                                    If nRet = 0 Then
                                        '摘要をセット
                                        If txtTekiCd.Text <> FK02.gusrFK02_Tekiyou.TEKI_CD Then
                                            ChangeKosinBtnStateToCanUse()
                                        End If
                                        EditorUpdateFromCell()

                                        SpdComm.SetCellValue_String(spd1_Main, nDan_Top + m_SpdInfo.Fld(3).Dan, m_SpdInfo.Fld(3).Retu, (FK02.gusrFK02_Tekiyou.TEKI_NM1 & FK02.gusrFK02_Tekiyou.TEKI_NM2), True)
                                    End If
                                    ' With no modifier held, F4 also commits the editor and jumps
                                    ' to the next editable cell.
                                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                                        CellUpdateFromEditor(Nothing)
                                        Dim nNextRow As Integer
                                        Dim nNextCol As Integer
                                        SpdComm2.SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, SpdComm2.SearchDirection.NextEditableNoSkip, nNextRow, nNextCol)
                                        ' SearchNextCell handing back the current position means
                                        ' there is no further editable cell. Exit Sub then leaves
                                        ' the key unhandled, and Finally still runs.
                                        If nNextRow = m_curRow AndAlso nNextCol = m_curCol Then Exit Sub

                                        e.Handled = True    'スプレッドに既定のキーとして処理されないようにする
                                        ' The editor is hidden before the active cell moves, so it
                                        ' is not left over the old cell, and is then reopened at
                                        ' the new position.
                                        HideEditor(True)

                                        spd1_Main.SetActiveCell(nNextRow, nNextCol)
                                        ShowEditor(nNextRow, nNextCol, True, True)
                                    End If
                                End If
                            End With
                        Case 5
                            e.Handled = True
                            ''倉庫検索  ※areaは使わない
                            If FK02.FK02_Search_Souko(txtEditorStr_Nm.Text, True, FK02.FK02Siyokbn.SiyoOn, m_Tanto.JIGYOU_CD, -1) = 0 Then
                                With m_MeisaiInput_Souko
                                    ' Initialize clears the whole structure first, so no field
                                    ' from an earlier warehouse survives. The three copied fields
                                    ' are stored trimmed, while the editor gets SOUKO_CD as
                                    ' returned.
                                    .Initialize()
                                    .SOUKO_CD = FK02.gusrFK02_Souko.SOUKO_CD.Trim
                                    .SOUKO_RM = FK02.gusrFK02_Souko.SOUKO_RM.Trim
                                    .Souko_JIGYOU_CD = FK02.gusrFK02_Souko.JIGYOU_CD.Trim
                                End With
                                With txtEditorStr_Nm
                                    .Text = FK02.gusrFK02_Souko.SOUKO_CD
                                    .Modified = True
                                End With
                                CellUpdateFromEditor(Nothing)
                                txtEditorStr_Nm.Modified = False
                            End If
                    End Select
                Case Keys.Space
                    Select Case CInt(txtEditorStr_Nm.Tag)
                        Case 5
                            '倉庫検索
                            e.Handled = True
                            e.Handled = True
                            ''倉庫検索  ※areaは使わない
                            If FK02.FK02_Search_Souko(txtEditorStr_Nm.Text, True, FK02.FK02Siyokbn.SiyoOn, m_Tanto.JIGYOU_CD, -1) = 0 Then
                                With m_MeisaiInput_Souko
                                    .Initialize()
                                    .SOUKO_CD = FK02.gusrFK02_Souko.SOUKO_CD.Trim
                                    .SOUKO_RM = FK02.gusrFK02_Souko.SOUKO_RM.Trim
                                    .Souko_JIGYOU_CD = FK02.gusrFK02_Souko.JIGYOU_CD.Trim
                                End With
                                With txtEditorStr_Nm
                                    .Text = FK02.gusrFK02_Souko.SOUKO_CD
                                    .Modified = True
                                End With
                                CellUpdateFromEditor(Nothing)
                                txtEditorStr_Nm.Modified = False
                            End If
                    End Select
                Case Keys.Delete, Keys.Back
                    Select Case CInt(txtEditorStr_Nm.Tag)
                        Case 5
                            ' Deleting the warehouse needs an editable cell and non-empty text.
                            ' Otherwise Delete and Backspace go on to FncItiranKeyDown.
                            If bCellEditable And txtEditorStr_Nm.Text <> "" Then
                                '倉庫を削除
                                e.Handled = True
                                m_MeisaiInput_Souko.Initialize()
                                With txtEditorStr_Nm
                                    .Text = ""
                                    .Modified = True
                                End With
                                CellUpdateFromEditor(Nothing)
                                txtEditorStr_Nm.Modified = False
                            End If
                    End Select
                Case Keys.F
                    If e.Control = True AndAlso e.Alt = False AndAlso e.Shift = False Then
                        ' Ctrl+F copies the same field from the record above, so it needs nDan_Top
                        ' >= DanSuu. With DanSuu 2 and m_curRow 5, nDan_Top is 4, and a field with
                        ' Dan 1 is read from row 4 - 2 + 1 = 3.
                        If nDan_Top >= m_SpdInfo.DanSuu Then
                            Select Case CInt(txtEditorStr_Nm.Tag)
                                Case 3
                                    '前行の同じセルをコピー
                                    e.Handled = True
                                    With m_SpdInfo.Fld(3)
                                        sBikou = SpdComm.GetCellValue_String(spd1_Main, nDan_Top - m_SpdInfo.DanSuu + .Dan, .Retu)
                                    End With
                                    With txtEditorStr_Nm
                                        .Text = sBikou
                                        .Modified = True
                                    End With
                                    CellUpdateFromEditor(Nothing)
                                    txtEditorStr_Nm.Modified = False
                                ' Fields 19 and 20 use the same copy as field 3. Ctrl+F on any
                                ' other field, or on the first record, is passed on unhandled.
                                Case 19
                                    '前行の同じセルをコピー
                                    e.Handled = True
                                    With m_SpdInfo.Fld(19)
                                        sHokan = SpdComm.GetCellValue_String(spd1_Main, nDan_Top - m_SpdInfo.DanSuu + .Dan, .Retu)
                                    End With
                                    With txtEditorStr_Nm
                                        .Text = sHokan
                                        .Modified = True
                                    End With
                                    CellUpdateFromEditor(Nothing)
                                    txtEditorStr_Nm.Modified = False

                                Case 20
                                    e.Handled = True
                                    '保管場所　前行の保管場所セルをコピー
                                    With m_SpdInfo.Fld(20)
                                        sHokan = SpdComm.GetCellValue_String(spd1_Main, nDan_Top - m_SpdInfo.DanSuu + .Dan, .Retu)
                                    End With
                                    With txtEditorStr_Nm
                                        .Text = sHokan
                                        .Modified = True
                                    End With
                                    CellUpdateFromEditor(Nothing)
                                    txtEditorStr_Nm.Modified = False
                            End Select
                        End If
                    End If
            End Select

            If e.Handled = False Then
                FncItiranKeyDown(sender, e)
            End If
        Catch ex As Exception
            sErrMsg = ex.Message & vbNewLine & vbNewLine & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbNewLine & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If sErrMsg <> "" Then System.Windows.Forms.MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub


    ''' <summary>
    ''' エディタTextChangeingイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtEditorStr_Nm_TextChangeing(ByVal sender As Object, ByVal e As GrapeCity.Win.Editors.TextChangingEventArgs) _
        Handles txtEditorStr_Nm.TextChanging
        Dim sErrMsg As String = ""
        Try
            Select Case CInt(txtEditorStr_Nm.Tag)
                Case 10
                    ' e.Result is the text the editor would hold after the change, and only field
                    ' 10 is filtered. Anything but exactly "P" or "K" is cancelled: with "P"
                    ' present, typing "K" would give "PK" and is refused, as are deleting to ""
                    ' and a lowercase "p".
                    Dim sValue As String = e.Result
                    If Not (sValue = "P" OrElse sValue = "K") Then
                        e.Cancel = True
                    End If
            End Select

        Catch ex As Exception
            sErrMsg = ex.Message & vbNewLine & vbNewLine & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbNewLine & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If sErrMsg <> "" Then System.Windows.Forms.MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

#End Region

    '*************************************************************************************
#Region "エディタ（数値）イベント"
    ''' <summary>
    ''' エディタKeyDownイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtEditorNum_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles txtEditorNum.KeyDown, txtEditorNum.KeyDownArrow
        Dim sErrMsg As String = ""
        Try
            '対象データが変更可能な状態かどうか
            Dim nDan_Top As Integer = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)

            Select Case e.KeyCode
                Case Keys.Delete, Keys.Back ' バックスペースキー Key.Back
                    With txtEditorNum
                        ' SelectedText equal to Text means the whole value is selected, or the
                        ' editor is empty. Only then do Delete and Backspace also clear the sign,
                        ' and only for fields 12, 14, 15, 17 and 18.
                        If .SelectedText = .Text Then
                            '全選択されている状態ならマイナス符号を消す
                            Select Case CInt(txtEditorNum.Tag)
                                Case 11
                                Case 12, 14, 15, 17, 18
                                    '入庫,数量　出庫数量　適正在庫数　最小在庫数　最大在庫数
                                    If .ValueSign <> ValueSignControl.None Then
                                        .ValueSign = ValueSignControl.None
                                    End If
                            End Select
                        End If
                    End With

                ' A plus key clears any sign on the same fields regardless of selection; field 11
                ' keeps its sign.
                Case Keys.Oemplus, Keys.Add          ' 「+」キー　Key.Add Key.Oemplus Shift+「+」を避ける
                    With txtEditorNum
                        Select Case CInt(txtEditorNum.Tag)
                            Case 12, 14, 15, 17, 18
                                If .ValueSign <> ValueSignControl.None Then
                                    .ValueSign = ValueSignControl.None
                                End If
                            Case 11
                        End Select
                    End With

                Case Keys.Space, Keys.F4
                    Select Case CInt(txtEditorNum.Tag)
                    End Select

            End Select

            ' Nothing in this method sets Handled, so every key, including those from
            ' KeyDownArrow, reaches FncItiranKeyDown unless an earlier handler marked it.
            If e.Handled = False Then
                FncItiranKeyDown(sender, e)
            End If
        Catch ex As Exception
            sErrMsg = ex.Message & vbNewLine & vbNewLine & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbNewLine & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If sErrMsg <> "" Then System.Windows.Forms.MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

#End Region

    Private Sub cboEditableType_KeyPress(sender As Object, e As KeyPressEventArgs) _
        Handles cboEditor_Tani.KeyPress, cboEditor_Bikou.KeyPress
        ' In these two combos a full-width space opens or closes the dropdown instead of being
        ' typed.
        If CStr(e.KeyChar) = "　" Then
            e.Handled = True
            Dim cbo As Ctl_GcColorCombo = DirectCast(sender, Ctl_GcColorCombo)
            cbo.DroppedDown = Not cbo.DroppedDown
        End If
    End Sub

#Region "スプレッドセル操作系"

    Private Sub spd1_ButtonClicked(ByVal sender As Object, ByVal e As EditorNotifyEventArgs) Handles MainSpread.ButtonClicked
        Dim nFldIdx As Integer, nSubFldIdx As Integer
        ' GetSpdFldIdx maps the clicked row and column to a field index and a sub-index. Field 0's
        ' sub-index goes to SpdInput_On_DelChk, and field 21 only enables the update button.
        SpdComm2.GetSpdFldIdx(m_SpdInfo, e.Row, e.Column, nFldIdx, nSubFldIdx)
        Select Case nFldIdx
            Case 0
                '削除・復活ボタン
                SpdInput_On_DelChk(nSubFldIdx)
                ChangeKosinBtnStateToCanUse()
            Case 21
                '再検索ボタン
                ChangeKosinBtnStateToCanUse()
        End Select
    End Sub

    ''' <summary>
    ''' スプレッドセルクリックイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub spd1_CellClick(ByVal sender As System.Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles MainSpread.CellClick
        Dim sErrMsg As String = ""
        Try
            ' The menu opens only for a right-click on a row header while m_GamenKyoka.EditValue
            ' is set. A non-zero return from ChangeMenuEnabled skips the menu; Exit Sub still runs
            ' Finally, which shows any text left in sErrMsg.
            If e.RowHeader AndAlso _
                (e.Button = Windows.Forms.MouseButtons.Right) AndAlso _
                 m_GamenKyoka.EditValue Then
                If ChangeMenuEnabled(e.Row, sErrMsg) <> 0 Then
                    Exit Sub
                End If
                mnuSpd.Show(MainSpread, e.X, e.Y)
            End If

        Catch ex As Exception
            sErrMsg = ex.Message & vbNewLine & vbNewLine & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbNewLine & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If sErrMsg <> "" Then System.Windows.Forms.MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' スプレッド Enabledが変わった
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub spd1_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MainSpread.EnabledChanged
    End Sub

    ''' <summary>
    ''' スプレッド Enterイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub spd1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MainSpread.Enter
        ' m_SpdMouseDownFlg tells a mouse entry from a keyboard one. After spd1_MouseDown the
        ' click is left to pick the cell, while entering any other way sends focus to the visible,
        ' enabled editor. The flag is cleared here and in EnterCell and LeaveCell, so it covers
        ' only the press that set it.
        If m_SpdMouseDownFlg = False AndAlso _
           Not m_curEditor Is Nothing AndAlso _
           m_curEditor.Visible AndAlso m_curEditor.Enabled Then
            m_curEditor.Focus()
        End If

        m_SpdMouseDownFlg = False
    End Sub

    ''' <summary>
    ''' スプレッドセルイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub spd1_EnterCell(ByVal sender As System.Object, ByVal e As FarPoint.Win.Spread.EnterCellEventArgs) Handles MainSpread.EnterCell
        m_SpdMouseDownFlg = False

        ' Each change of active cell opens the editor for the new cell, paired with
        ' spd1_LeaveCell, which hides it.
        ShowEditor(e.Row, e.Column, True, False)
    End Sub

    ''' <summary>
    ''' スプレッドでKeyDownが押された
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub spd1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MainSpread.KeyDown
        ' Keys pressed on the grid itself use the same navigation as the editors.
        FncItiranKeyDown(sender, e)
    End Sub

    ''' <summary>
    ''' スプレッドセルから離れるとき
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub spd1_LeaveCell(ByVal sender As System.Object, ByVal e As FarPoint.Win.Spread.LeaveCellEventArgs) Handles MainSpread.LeaveCell
        m_SpdMouseDownFlg = False
        HideEditor(True)
    End Sub
    ''' <summary>
    ''' スプレッドの表示列が変わった
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub spd1_LeftChange(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.LeftChangeEventArgs) Handles MainSpread.LeftChange
        ' Horizontal scrolling moves only unfrozen columns, so the editor is resized only when its
        ' column is at or past FrozenColumnCount. spd1_TopChange does the same for rows.
        If Not m_curEditor Is Nothing AndAlso _
           m_curCol >= spd1_Main.FrozenColumnCount Then
            ResizeEditor()
        End If
    End Sub

    ''' <summary>
    ''' スプレッドをマウスダウンした
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub spd1_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles MainSpread.MouseDown
        ' Read and cleared by spd1_Enter.
        m_SpdMouseDownFlg = True
    End Sub

    ''' <summary>
    ''' スプレッドの表示行が変わった
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub spd1_TopChange(ByVal sender As System.Object, ByVal e As FarPoint.Win.Spread.TopChangeEventArgs) Handles MainSpread.TopChange
        If Not m_curEditor Is Nothing AndAlso _
           m_curRow >= spd1_Main.FrozenRowCount Then
            ResizeEditor()
        End If
    End Sub

#End Region

    Private Sub pnlBd_Spd_Leave(sender As Object, e As EventArgs) Handles pnlBd_Spd.Leave
        'スプレッド部からカーソルが離れたとき、値が更新された状態でとじるボタンが押される可能性があるのでここでもセルを更新する
        CellUpdateFromEditor(Me.ActiveControl)
    End Sub

End Class
