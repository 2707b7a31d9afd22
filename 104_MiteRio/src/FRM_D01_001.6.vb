' Handles keys and validation for a discount amount field and for the editor controls that overlay
' the line-item sheet. The editor handlers branch on the editor's Tag, a field index into
' m_SpdInfo.Fld, to open product, warehouse, supplier or summary-text searches. A chosen value
' goes into the editor and is written to the sheet through CellUpdateFromEditor, and Modified is
' cleared afterwards. Each record spans m_SpdInfo.DanSuu sheet rows, so the handlers work from the
' first row of the current record, and Ctrl+F copies a field from the record above. Keys a handler
' leaves unhandled go on to FncItiranKeyDown, and caught exceptions are shown in a message box
' from Finally.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D

Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields
Imports FarPoint.Win.Spread.Model

Imports GrapeCity.Win.Spreadsheet
Imports GrapeCity.Win.Spreadsheet.Export

Partial Public Class FRM_D01_001
    Inherits FRM_COM01_001

#Region "共通"

    ''' <summary>
    ''' F4 or Space opens the discount dialog and then sets this field to the sum of the per-rate
    ''' discounts. Delete, Backspace and the plus key clear a negative sign, and Enter moves focus.
    ''' Keys not listed keep their default behaviour.
    ''' </summary>
    Private Sub txtNebiki_KeyDown(sender As Object, e As KeyEventArgs) Handles txtNebiki.KeyDown
        Const METHOD_NAME As String = Me.C_CLASS_NAME + "." + "txtNebiki_KeyDown"
        Dim userMsg As String = ""
        Try

            '----------------------------------------
            'キー処理
            '----------------------------------------
            Select Case e.KeyCode
                Case Keys.F4, Keys.Space
                    ' When the side button is hidden the method returns before e.Handled is set,
                    ' so Space and F4 reach the control as normal input.
                    If Me.txtNebiki.SideButtons(0).Visible = ButtonVisibility.NotShown Then
                        Exit Sub
                    End If

                    e.Handled = True

                    '集計制御
                    RefreshTotal(-1)

                    ' The dialog takes the target's TAX_PROC_FL. It is disposed right after
                    ' ShowDialog because a form shown modally is not disposed when it closes.
                    Dim frmD01_006 As New FRM_D01_006(Me.m_Target.TAX_PROC_FL)
                    Dim dlgRet As Windows.Forms.DialogResult = frmD01_006.ShowDialog(Me)
                    frmD01_006.Dispose()
                    ' Cancel, or any result other than OK, leaves the discount field as it was.
                    If dlgRet <> Windows.Forms.DialogResult.OK Then
                        Exit Sub
                    End If

                    ' The field is reset and then rebuilt from g_TotalByZeirit. For two rates with
                    ' KIN_Neb 100 and 50 it ends at 150, and with no entries it stays 0.
                    Me.txtNebiki.Value = 0

                    Dim i As Integer
                    For i = 0 To g_TotalByZeirit.Count - 1
                        Me.txtNebiki.Value += g_TotalByZeirit(i).KIN_Neb
                    Next

                    ' Modified is set so txtNebiki_Validating recomputes totals later.
                    ' txtZeiSum_Validating is then called directly with Nothing for both
                    ' arguments, outside a real Validating event.
                    Me.txtNebiki.Modified = True
                    Me.txtZeiSum_Validating(Nothing, Nothing)

                    ChangeKosinBtnStateToCanUse() '更新可
                ' The sign is reset only when the whole text is selected, so deleting the whole
                ' value does not leave the Negative sign set by Validating behind.
                Case Keys.Delete, Keys.Back

                    With Me.txtNebiki
                        '全選択時
                        If .SelectedText = .Text Then
                            If .ValueSign <> ValueSignControl.None Then
                                .ValueSign = ValueSignControl.None
                            End If
                        End If
                    End With

                ' Typing plus removes a negative sign regardless of the selection.
                Case Keys.Add, Keys.Oemplus
                    With Me.txtNebiki
                        If .ValueSign <> ValueSignControl.None Then
                            .ValueSign = ValueSignControl.None
                        End If
                    End With
                ' The direction argument is Not e.Shift, so Shift+Enter passes False where plain
                ' Enter passes True.
                Case Keys.Enter
                    e.Handled = True
                    Com09.SetFocusToNextControl(Me, CType(sender, Control), Not e.Shift, CType(sender, Control).TabStop, True)

            End Select
        Catch ex As Exception
            ' A new StackTrace's frame 0 is this method, so the message gives the exception text,
            ' then the declaring type and the method name.
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            userMsg = ex.Message & ControlChars.NewLine _
                       & ControlChars.NewLine _
                       & st.GetMethod.ReflectedType.ToString & ControlChars.NewLine _
                       & st.GetMethod.Name

        Finally
            If userMsg <> "" Then
                MessageBox.Show(userMsg, Me.C_GAMEN_NAME, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Totals are recalculated only when the value changed, and Modified is cleared so a later
    ''' validation without edits does nothing. A negative result is shown with the Negative sign. On
    ''' OverflowException the value drops to 0, totals are refreshed again and focus is held when e
    ''' is given; the null check on e lets the handler run with Nothing as e.
    ''' </summary>
    Private Sub txtNebiki_Validating(sender As Object, e As CancelEventArgs) Handles txtNebiki.Validating
        Const METHOD_NAME As String = Me.C_CLASS_NAME & "." & "txtNebiki_Validating"
        Dim userMsg As String = ""

        Try
            If Me.txtNebiki.Modified Then
                RefreshTotal(-1)
                Me.txtNebiki.Modified = False
            End If

            If Me.txtNebiki.Value < 0 Then
                txtNebiki.ValueSign = ValueSignControl.Negative
            End If
        Catch ex As System.OverflowException
            userMsg = "入力した値引きが大きすぎます。"
            Me.txtNebiki.Value = 0
            RefreshTotal(-1)
            If e IsNot Nothing Then
                e.Cancel = True
            End If
        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            userMsg = ex.Message & ControlChars.NewLine _
                       & ControlChars.NewLine _
                       & st.GetMethod.ReflectedType.ToString & ControlChars.NewLine _
                       & st.GetMethod.Name
        Finally
            If userMsg <> "" Then
                MessageBox.Show(userMsg, Me.C_GAMEN_NAME, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub


#End Region

#Region "一覧"
    ''' <summary>
    ''' The drop-down never opens. Instead a synthetic F4 is sent to the matching KeyDown handler,
    ''' so clicking the drop-down button behaves like pressing F4. Controls are matched by Name, and
    ''' any other sender is ignored.
    ''' </summary>
    Private Sub txtEditor_DropDownOpen(sender As Object, e As DropDownOpeningEventArgs) Handles txtEditorStr_Cd.DropDownOpening, txtEditorNum.DropDownOpening, txtEditorStr_Nm.DropDownOpening
        Const METHOD_NAME As String = Me.C_CLASS_NAME + "." + "txtEditor_DropDownOpen"

        '常に反応のみとする
        CType(e, CancelEventArgs).Cancel = True

        ' The new KeyEventArgs starts with Handled False and no modifier keys, so the target
        ' handler takes its plain-F4 path.
        Dim key As New KeyEventArgs(Keys.F4)

        Select Case CType(sender, Control).Name
            Case Me.txtEditorStr_Cd.Name
                txtEditorStr_Cd_KeyDown(sender, key)
            Case Me.txtEditorStr_Nm.Name
                txtEditorStr_Nm_KeyDown(sender, key)
            Case Me.txtEditorNum.Name
                txtEditorNum_KeyDown(sender, key)
        End Select

    End Sub
    ''' <summary>
    ''' Refreshes the explanation text for the current cell. For a date editor that has a value, two
    ''' characters from zero-based position 4 are selected instead of the whole text.
    ''' </summary>
    Private Sub txtEditor_GotFocus(sender As Object, e As EventArgs) Handles txtEditorStr_Cd.GotFocus, cboEditor_Tani.GotFocus, cboEditor_Hinsyu.GotFocus, cboEditor_Denku.GotFocus, txtEditorYmd.GotFocus, txtEditorNum.GotFocus, txtEditorStr_Nm.GotFocus, cboEditor_Kazei.GotFocus, btnEditor.GotFocus, cboEditor_Bikou.GotFocus
        ShowSetumei("", m_curRow, m_curCol)

        '日付の時　2桁目を選択状態にする。（日付ボタン誤操作防止）
        If TypeName(sender) = "Ctl_GcColorDate" Then
            Dim ctl As Ctl_GcColorDate = sender
            If Not IsNothing(ctl.Value) Then
                ctl.SelectionStart = 4
                ctl.SelectionLength = 2
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shared KeyDown for the combo, date and button editors. While the control's own drop-down is
    ''' open, or once an earlier handler has set Handled, the key is left alone. Otherwise it goes
    ''' to the common list key handling.
    ''' </summary>
    Private Sub txtEditor_KeyDown(sender As Object, e As KeyEventArgs) Handles cboEditor_Tani.KeyDown, cboEditor_Hinsyu.KeyDown, cboEditor_Denku.KeyDown, txtEditorYmd.KeyDown, cboEditor_Kazei.KeyDown, btnEditor.KeyDown, cboEditor_Bikou.KeyDown
        'ドロップダウンが開かれている場合の制御は、本体側で処理する(非表示の場合はキーイベントが飛んでこない気がする・・）
        If CtlDef.GetCustomControlIsDroppedDown(sender) Then
            Exit Sub
        End If
        If e.Handled = True Then
            Exit Sub
        End If

        FncItiranKeyDown(sender, e)
    End Sub

    ''' <summary>
    ''' Only Tag 4, the product code, reacts. A non-empty code with permission launches the product
    ''' master program without waiting and passes the trimmed code; an empty code or no permission
    ''' does nothing.
    ''' </summary>
    Private Sub txtEditorStr_Cd_DoubleClick(sender As Object, e As EventArgs) Handles txtEditorStr_Cd.DoubleClick
        Dim tag As Integer = CType(Me.txtEditorStr_Cd.Tag, Integer)

        Select Case tag
            Case 4      '品名
                If Me.txtEditorStr_Cd.Text.Trim <> "" Then
                    If FK01_Kengen_CanUse(m_nKyokaKbn_HinMst) = False Then
                        Exit Sub
                    End If

                    KickMstExe_NoWait("商品登録", C_HINMST_PGID, C_HINMST_EXENAME, Me.txtEditorStr_Cd.Text.Trim)
                End If
                Exit Sub
        End Select

    End Sub
    ''' <summary>
    ''' Key handling for the code editor, which serves the product (Tag 4), warehouse (27) and
    ''' supplier (25) fields. F3 opens the product master. F4 or Space opens a search, and Enter
    ''' checks a typed code. Ctrl+F copies the supplier code from the record above. A key that sets
    ''' e.Handled ends here; any other key goes to FncItiranKeyDown.
    ''' </summary>
    Private Sub txtEditorStr_Cd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtEditorStr_Cd.KeyDown
        Const METHOD_NAME As String = Me.C_CLASS_NAME + "." + "txtEditorStr_Cd_KeyDown"
        Dim userMsg As String = ""

        Dim nRet As Integer

        Dim Joken As New typHinKnskInitJoken

        ' WrkCd keeps the text from before any search changes it. It becomes the start code for
        ' searches, so after a failed Enter lookup clears the editor, the typed text still seeds
        ' the search window.
        Dim WrkCd As String = Me.txtEditorStr_Cd.Text

        Dim row As Integer
        Dim knsk_Enabled As Boolean = False

        Dim Souko_rec As New gtypFK13SelData

        Try
            '----------------------------------------
            'シートの比較行を取得
            '----------------------------------------
            row = m_curRow - m_curRow Mod m_SpdInfo.DanSuu
            ' row, computed just above, is the first sheet row of the record holding m_curRow:
            ' with DanSuu 2 and m_curRow 5 it is 5 - 5 Mod 2 = 4. knsk_Enabled records whether
            ' this field's cell in that record can be edited, and only the warehouse branch uses
            ' it.
            With m_SpdInfo.Fld(Me.txtEditorStr_Cd.Tag)
                knsk_Enabled = SpdComm.GetCellState_Editable(Me.spd1_Main, row + .Dan, .Retu)
            End With

            '----------------------------------------
            'キー処理
            '----------------------------------------
            Select Case e.KeyCode
                ' e.Handled is set only when the master program is actually launched. An empty
                ' code or missing permission leaves F3 to the common handler.
                Case Keys.F3
                    Dim tag As Integer = CType(Me.txtEditorStr_Cd.Tag, Integer)

                    Select Case tag
                        Case 4      '品名
                            If Me.txtEditorStr_Cd.Text.Trim <> "" Then
                                If FK01_Kengen_CanUse(m_nKyokaKbn_HinMst) Then
                                    e.Handled = True
                                    KickMstExe_NoWait("商品登録", C_HINMST_PGID, C_HINMST_EXENAME, Me.txtEditorStr_Cd.Text.Trim)
                                End If
                            End If
                    End Select
                ' The inner Exit Select statements leave only the Select on Tag, with e.Handled
                ' still False, so a read-only editor passes the key to FncItiranKeyDown.
                Case Keys.F4, Keys.Space
                    '-------------------------------------------------------------
                    '置き換えた値をEditorに反映
                    '（キー処理毎に控えてから反映する）
                    '-------------------------------------------------------------
                    Select Case CType(Me.txtEditorStr_Cd.Tag, Integer)
                        Case 4      '品名

                            '-----------------------------------------
                            '商品検索呼出
                            '-----------------------------------------
                            '検索条件の設定
                            If e.KeyCode = Keys.Space Then
                                ' Space opens the single-select product search.
                                If Me.txtEditorStr_Cd.ReadOnly = True Then
                                    Exit Select
                                End If

                                e.Handled = True
                                ' Filter by setting: a single-business setting limits by the staff
                                ' member's business code, and a customer setting limits by the
                                ' header customer code. Any other setting leaves both fields as
                                ' Initialize set them.
                                Joken.Initialize()

                                '商品開発可の確認
                                '開発抽出判断の指定がされていてもfalseの場合は無視
                                '品名-得意先区分
                                If gunyKNSK_INIT_URI_HIN = FKDef.genmKnskInitUriHin.TanJigyou Then
                                    '単一事業
                                    Joken.JigyouCd = m_Tanto.JIGYOU_CD
                                ElseIf gunyKNSK_INIT_URI_HIN = FKDef.genmKnskInitUriHin.Toksk Then
                                    '得意先
                                    Joken.TokskCd = Me.txtTokskCd.Text
                                End If

                                'ｺｰﾄﾞサーチ指定
                                gusrFK02_HinCdTop = WrkCd

                                ' A return of 0 means a product was chosen into gusrFK02_Hin.
                                ' Modified is True while CellUpdateFromEditor runs and is cleared
                                ' after, so a following Enter does not look the code up again. Any
                                ' other return changes nothing.
                                nRet = FK02_Search_Hin(Me.txtEditorStr_Cd.Text _
                                                     , True _
                                                     , FK02Siyokbn.SiyoOn _
                                                     , Joken.TokskCd _
                                                     , "" _
                                                     , Joken.JigyouCd _
                                                     , 0 _
                                                     , 0 _
                                                     , 0 _
                                                     , "" _
                                                     , 0 _
                                                     , 0 _
                                                     , 1 _
                                                     , 3)
                                If nRet = 0 Then
                                    m_MeisaiInput_Hin = gusrFK02_Hin
                                    Me.txtEditorStr_Cd.Text = gusrFK02_Hin.HIN_CD
                                    Me.txtEditorStr_Cd.Modified = True

                                    CellUpdateFromEditor(Nothing)
                                    Me.txtEditorStr_Cd.Modified = False
                                End If
                            End If
                            ' F4 opens the multi-select product search with the same filter, and
                            ' results come back in gusrFK02Multi_Hin.
                            If e.KeyCode = Keys.F4 Then
                                If Me.txtEditorStr_Cd.ReadOnly = True Then
                                    Exit Select
                                End If

                                e.Handled = True
                                Joken.Initialize()

                                '商品開発可の確認
                                '開発抽出判断の指定がされていてもfalseの場合は無視
                                '品名-得意先区分
                                If gunyKNSK_INIT_URI_HIN = FKDef.genmKnskInitUriHin.TanJigyou Then
                                    '単一事業
                                    Joken.JigyouCd = m_Tanto.JIGYOU_CD
                                ElseIf gunyKNSK_INIT_URI_HIN = FKDef.genmKnskInitUriHin.Toksk Then
                                    '得意先
                                    Joken.TokskCd = Me.txtTokskCd.Text
                                End If

                                'ｺｰﾄﾞサーチ指定
                                gusrFK02_HinCdTop = WrkCd

                                nRet = FK02_SearchMulti_Hin(FK02Siyokbn.SiyoOn _
                                                          , Joken.TokskCd _
                                                          , "" _
                                                          , Joken.JigyouCd _
                                                          , 0 _
                                                          , 0 _
                                                          , 0 _
                                                          , "" _
                                                          , 0 _
                                                          , 0 _
                                                          , 1 _
                                                          , 3)

                                If nRet = 0 Then
                                    ' Layout stays suspended while rows are written and added. The
                                    ' Finally block also calls ResumeLayout, so an exception
                                    ' part-way through does not leave it suspended.
                                    Me.spd1.SuspendLayout()
                                    ' Items are written from last to first. Each is applied to the
                                    ' current record through CellUpdateFromEditor, and after every
                                    ' item except index 0 SpdAddNewRow(row) runs with the same
                                    ' row. For three picks this writes item 2, adds a row, writes
                                    ' item 1, adds a row, then writes item 0: three writes and two
                                    ' new rows.
                                    For i As Integer = gusrFK02Multi_Hin.Count - 1 To 0 Step -1
                                        m_MeisaiInput_Hin = gusrFK02Multi_Hin(i)
                                        Me.txtEditorStr_Cd.Text = m_MeisaiInput_Hin.HIN_CD
                                        Me.txtEditorStr_Cd.Modified = True

                                        CellUpdateFromEditor(Nothing)
                                        '先頭行以外は行追加を行う
                                        If Not i = 0 Then
                                            SpdAddNewRow(row)
                                        End If
                                    Next i

                                    Me.spd1.ResumeLayout()
                                    ' Records are renumbered once, after every inserted row is in
                                    ' place.
                                    SpdReNumber()

                                    Me.txtEditorStr_Cd.Modified = False
                                End If
                            End If
                        ' Every warehouse key that reaches here is marked handled, including on a
                        ' read-only editor. The chosen warehouse is applied only when the record's
                        ' cell is editable and the search returned 0.
                        Case 27     '倉庫

                            e.Handled = True
                            If e.KeyCode = Keys.F4 Then
                                e.Handled = True
                                ' F4 opens the stock box for the current record, which fills
                                ' Souko_rec.
                                nRet = ShowZaikoBox(row, knsk_Enabled, Souko_rec)
                                If knsk_Enabled AndAlso nRet = 0 Then
                                    m_MeisaiInput_Souko = Souko_rec
                                    Me.txtEditorStr_Cd.Text = m_MeisaiInput_Souko.SOUKO_CD
                                    Me.txtEditorStr_Cd.Modified = True

                                    CellUpdateFromEditor(Nothing)
                                    Me.txtEditorStr_Cd.Modified = False
                                End If

                            Else
                                ' Space searches warehouses limited to the staff member's business
                                ' code. The code, short name and business code are copied trimmed
                                ' into a freshly initialised record.
                                nRet = FK02_Search_Souko(Me.txtEditorStr_Cd.Text, True _
                                                       , FK02Siyokbn.SiyoOn _
                                                       , Me.m_Tanto.JIGYOU_CD _
                                                       , -1)

                                If knsk_Enabled AndAlso nRet = 0 Then
                                    With m_MeisaiInput_Souko
                                        .Initialize()
                                        .SOUKO_CD = gusrFK02_Souko.SOUKO_CD.Trim
                                        .SOUKO_RM = gusrFK02_Souko.SOUKO_RM.Trim
                                        .Souko_JIGYOU_CD = gusrFK02_Souko.JIGYOU_CD.Trim

                                        Me.txtEditorStr_Cd.Text = gusrFK02_Souko.SOUKO_CD
                                        Me.txtEditorStr_Cd.Modified = True

                                        CellUpdateFromEditor(Nothing)
                                        Me.txtEditorStr_Cd.Modified = False
                                    End With
                                End If
                            End If

                        ' A read-only editor exits before Handled is set. Otherwise the supplier
                        ' search uses m_sKnskInitJigyouCd and seeds its list from WrkCd, and the
                        ' trimmed supplier code goes into the editor.
                        Case 25     '仕入先

                            '-----------------------------------------
                            '仕入先検索呼出
                            '-----------------------------------------
                            '検索条件の設定
                            If Me.txtEditorStr_Cd.ReadOnly = True Then
                                Exit Select
                            End If

                            e.Handled = True

                            gusrFK02_SirskCdTop = WrkCd

                            nRet = FK02_Search_Sirsk(Me.txtEditorStr_Cd.Text _
                                                   , True _
                                                   , FK02Siyokbn.SiyoOn _
                                                   , m_sKnskInitJigyouCd _
                                                   , 0 _
                                                   , 0)
                            If nRet = 0 Then
                                m_MeisaiInput_Sirsk = gusrFK02_Sirsk
                                Me.txtEditorStr_Cd.Text = gusrFK02_Sirsk.SIRSK_CD.Trim
                                Me.txtEditorStr_Cd.Modified = True

                                CellUpdateFromEditor(Nothing)
                                Me.txtEditorStr_Cd.Modified = False
                            End If

                    End Select
                ' Enter checks the typed code. An unmodified, non-empty code is not looked up, so
                ' e.Handled stays False and Enter goes to the common handler.
                Case Keys.Enter
                    '-------------------------------------------------------------
                    '入力されたコードの内容チェック
                    '-------------------------------------------------------------
                    If Me.txtEditorStr_Cd.ReadOnly = True Then
                        Exit Select
                    End If
                    '----------------------------------------
                    'コードのチェック
                    '----------------------------------------
                    Select Case CType(Me.txtEditorStr_Cd.Tag, Integer)
                        ' A changed, non-empty entry is first looked up with False as the second
                        ' argument and no filters. If that fails, the editor and m_MeisaiInput_Hin
                        ' are cleared. An editor that is empty at that point, from the start or
                        ' after a failed lookup, then opens the filtered search window seeded with
                        ' WrkCd.
                        Case 4      '品名
                            '-----------------------------------------
                            '商品検索呼出
                            '-----------------------------------------
                            '変更があれば検索を行う
                            '検索条件の設定
                            If Me.txtEditorStr_Cd.Modified AndAlso Me.txtEditorStr_Cd.Text <> "" Then

                                'いきなりキー入力は、カナ検索とする
                                nRet = FK02_Search_Hin(Me.txtEditorStr_Cd.Text, False _
                                    , FK02Siyokbn.SiyoOn _
                                    , "" _
                                    , "", "", 0, 0, 0 _
                                    , "", 0, 0, 0 _
                                    , 0)
                                If nRet = 0 Then
                                    m_MeisaiInput_Hin = gusrFK02_Hin
                                    Me.txtEditorStr_Cd.Text = gusrFK02_Hin.HIN_CD
                                    Me.txtEditorStr_Cd.Modified = True

                                    CellUpdateFromEditor(Nothing)
                                    Me.txtEditorStr_Cd.Modified = False
                                Else
                                    'エラーの場合、品名クリア 2020/9/7
                                    Me.txtEditorStr_Cd.Text = ""
                                    m_MeisaiInput_Hin.Initialize()
                                End If
                            End If
                            '検索窓表示の場合は検索する
                            If Me.txtEditorStr_Cd.Text = "" Then
                                e.Handled = True

                                '商品開発可の確認
                                '開発抽出判断の指定がされていてもfalseの場合は無視
                                '品名-得意先区分
                                '検索条件の設定
                                Joken.Initialize()

                                If gunyKNSK_INIT_URI_HIN = FKDef.genmKnskInitUriHin.TanJigyou Then
                                    '単一事業
                                    Joken.JigyouCd = m_Tanto.JIGYOU_CD
                                ElseIf gunyKNSK_INIT_URI_HIN = FKDef.genmKnskInitUriHin.Toksk Then
                                    '得意先
                                    Joken.TokskCd = Me.txtTokskCd.Text
                                End If
                                'ｺｰﾄﾞサーチ指定
                                gusrFK02_HinCdTop = WrkCd

                                nRet = FK02_Search_Hin(Me.txtEditorStr_Cd.Text, True _
                                    , FK02Siyokbn.SiyoOn _
                                    , Joken.TokskCd _
                                    , "", Joken.JigyouCd, 0, 0, 0 _
                                    , "", 0, 0, 1 _
                                    , 3)
                                If nRet = 0 Then
                                    m_MeisaiInput_Hin = gusrFK02_Hin
                                    Me.txtEditorStr_Cd.Text = gusrFK02_Hin.HIN_CD
                                    Me.txtEditorStr_Cd.Modified = True

                                    CellUpdateFromEditor(Nothing)
                                    Me.txtEditorStr_Cd.Modified = False
                                End If
                            End If
                        ' The warehouse lookup here uses the trimmed text and an empty business
                        ' code, unlike the Space search, and it does not check knsk_Enabled. If
                        ' the lookup fails, the typed text stays as entered.
                        Case 27     '倉庫
                            If Me.txtEditorStr_Cd.Modified AndAlso Me.txtEditorStr_Cd.Text <> "" Then
                                'いきなりキー入力はコード検索とする
                                nRet = FK02_Search_Souko(Me.txtEditorStr_Cd.Text.Trim, False _
                                               , FK02Siyokbn.SiyoOn _
                                               , "" _
                                               , -1)
                                If nRet = 0 Then
                                    With m_MeisaiInput_Souko
                                        .Initialize()
                                        .SOUKO_CD = gusrFK02_Souko.SOUKO_CD.Trim
                                        .SOUKO_RM = gusrFK02_Souko.SOUKO_RM.Trim
                                        .Souko_JIGYOU_CD = gusrFK02_Souko.JIGYOU_CD.Trim

                                        Me.txtEditorStr_Cd.Text = gusrFK02_Souko.SOUKO_CD
                                        Me.txtEditorStr_Cd.Modified = True

                                        CellUpdateFromEditor(Nothing)
                                        Me.txtEditorStr_Cd.Modified = False
                                    End With
                                End If
                            End If
                    End Select
                ' Ctrl+F with no Alt or Shift copies the supplier code from the same field one
                ' record up, at row - DanSuu + Dan. The row >= DanSuu test skips the first record:
                ' with DanSuu 2 and row 4 it reads the record starting at row 2.
                Case Keys.F
                    If e.Control AndAlso e.Alt = False AndAlso e.Shift = False Then
                        If row >= m_SpdInfo.DanSuu Then
                            Select Case CInt(Me.txtEditorStr_Cd.Tag)
                                Case 25     '仕入先
                                    Dim val As String = ""
                                    e.Handled = True
                                    With m_SpdInfo.Fld(25)
                                        val = SpdComm.GetCellValue_String(Me.spd1_Main, row - m_SpdInfo.DanSuu + .Dan, .Retu)
                                    End With

                                    Me.txtEditorStr_Cd.Text = val
                                    Me.txtEditorStr_Cd.Modified = True
                                    CellUpdateFromEditor(Nothing)
                                    Me.txtEditorStr_Cd.Modified = False
                            End Select
                        End If
                    End If

            End Select
            ' Only a key no branch above handled reaches the common list key handling.
            If e.Handled = False Then
                '複数行カット貼り付けあり
                '----------------------------------------
                '一覧共通キー制御
                '----------------------------------------
                FncItiranKeyDown(sender, e)
            End If

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            userMsg = ex.Message & ControlChars.NewLine _
                       & ControlChars.NewLine _
                       & st.GetMethod.ReflectedType.ToString & ControlChars.NewLine _
                       & st.GetMethod.Name

        Finally
            ' ResumeLayout runs after every key, whether or not layout was suspended. Its own Try
            ' swallows any error so the message box below still shows.
            Try
                Me.spd1.ResumeLayout()
            Catch ex As Exception

            End Try

            If userMsg <> "" Then
                MessageBox.Show(userMsg, Me.C_GAMEN_NAME, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' A full-width space is suppressed and replayed as a synthetic Space KeyDown, so it opens the
    ''' same single-select search instead of being entered as text.
    ''' </summary>
    Private Sub txtEditorStr_Cd_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtEditorStr_Cd.KeyPress
        If e.KeyChar = "　" Then
            e.Handled = True

            Dim key As KeyEventArgs
            key = New KeyEventArgs(Keys.Space)

            txtEditorStr_Cd_KeyDown(sender, key)

        End If
    End Sub
    ''' <summary>
    ''' Key handling for the name editor. F4 on the summary field (Tag 5) fills it from the summary
    ''' search when field 32 of the record holds "C90". Ctrl+F copies the same field from the record
    ''' above for Tags 5, 6, 21 and 22. Any key left unhandled goes to FncItiranKeyDown.
    ''' </summary>
    Private Sub txtEditorStr_Nm_KeyDown(sender As Object, e As KeyEventArgs) Handles txtEditorStr_Nm.KeyDown
        Const METHOD_NAME As String = Me.C_CLASS_NAME + "." + "txtEditorStr_Nm_KeyDown"
        Dim userMsg As String = ""

        Dim row As Integer

        Dim r1 As Integer, c1 As Integer

        '複写元
        Dim htNM As String = ""
        Dim avNM As String = ""
        Dim srcNM As String = ""

        Try
            '----------------------------------------
            'シートの比較行を取得
            '----------------------------------------
            row = m_curRow - m_curRow Mod m_SpdInfo.DanSuu
            ' row is the first sheet row of the current record, found the same way as in
            ' txtEditorStr_Cd_KeyDown.
            With m_SpdInfo.Fld(Me.txtEditorStr_Nm.Tag)
                SpdComm.GetCellState_Editable(Me.spd1_Main, row + .Dan, .Retu)
            End With

            '----------------------------------------
            'キー処理
            '----------------------------------------
            Select Case e.KeyCode
                Case Keys.F4        '検索

                    Select Case CType(Me.txtEditorStr_Nm.Tag, Integer)
                        Case 5      '摘要名
                            ' Only the value "C90" in field 32 of this record triggers the search.
                            ' Any other value leaves F4 unhandled for the common handler.
                            Select Case SpdComm.GetCellValue_String(Me.spd1_Main, row + m_SpdInfo.Fld(32).Dan, m_SpdInfo.Fld(32).Retu)

                                Case "C90" '切扱い
                                    ' A summary is looked up from the header code txtTekiCd. When
                                    ' the chosen code differs from it, the update button is
                                    ' enabled. The two name parts are joined into the field 5
                                    ' cell, and EditorUpdateFromCell copies the cell back into the
                                    ' editor.
                                    If FK02_Search_Tekiyou(txtTekiCd.Text, True) = 0 Then
                                        If txtTekiCd.Text <> gusrFK02_Tekiyou.TEKI_CD Then
                                            ChangeKosinBtnStateToCanUse() '更新可
                                        End If

                                        With gusrFK02_Tekiyou
                                            SpdComm.SetCellValue_String(Me.spd1_Main, row + m_SpdInfo.Fld(5).Dan, m_SpdInfo.Fld(5).Retu, (gusrFK02_Tekiyou.TEKI_NM1 & gusrFK02_Tekiyou.TEKI_NM2), True)

                                            EditorUpdateFromCell()

                                        End With
                                    End If
                                    ' With no modifier keys, the editor is committed and the
                                    ' cursor moves to the next editable cell. If SearchNextCell
                                    ' returns the current cell, the method returns at once, with
                                    ' the key unhandled and without the common handling.
                                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then

                                        CellUpdateFromEditor(Nothing)

                                        SpdComm2.SearchNextCell(m_SpdInfo, Me.spd1_Main, m_curRow, m_curCol, SpdComm2.SearchDirection.NextEditableNoSkip, r1, c1)
                                        If r1 = m_curRow AndAlso c1 = m_curCol Then
                                            Exit Sub
                                        End If

                                        ' The editor is hidden before the active cell moves and
                                        ' shown again on the new cell, so only one cell has the
                                        ' editor at a time.
                                        e.Handled = True
                                        HideEditor(True)
                                        Me.spd1_Main.SetActiveCell(r1, c1)
                                        ShowEditor(r1, c1, True, True)

                                    End If
                            End Select
                    End Select
                ' No branch here sets Handled, so Delete and Backspace reach the common handler
                ' for every Tag.
                Case Keys.Delete, Keys.Back
                    Select Case CType(Me.txtEditorStr_Nm.Tag, Integer)
                        Case 5          '摘要名

                    End Select

                ' Ctrl+F with no Alt or Shift copies the matching field from the record above, at
                ' row - DanSuu + Dan, for summary (5), spec (6), product name (21) and supplier
                ' name (22). Each copy sets the editor, commits it with Modified True, then clears
                ' Modified. The first record and any other Tag fall through to the common handler.
                Case Keys.F       '複写
                    If e.Control AndAlso e.Alt = False AndAlso e.Shift = False Then
                        If row >= m_SpdInfo.DanSuu Then
                            Select Case CInt(Me.txtEditorStr_Nm.Tag)
                                Case 5  '摘要名
                                    e.Handled = True
                                    With m_SpdInfo.Fld(5)
                                        htNM = SpdComm.GetCellValue_String(Me.spd1_Main, row - m_SpdInfo.DanSuu + .Dan, .Retu)
                                    End With
                                    Me.txtEditorStr_Nm.Text = htNM
                                    Me.txtEditorStr_Nm.Modified = True
                                    CellUpdateFromEditor(Nothing)
                                    Me.txtEditorStr_Nm.Modified = False
                                Case 6  '規格
                                    e.Handled = True
                                    With m_SpdInfo.Fld(6)
                                        avNM = SpdComm.GetCellValue_String(Me.spd1_Main, row - m_SpdInfo.DanSuu + .Dan, .Retu)
                                    End With
                                    Me.txtEditorStr_Nm.Text = avNM
                                    Me.txtEditorStr_Nm.Modified = True
                                    CellUpdateFromEditor(Nothing)
                                    Me.txtEditorStr_Nm.Modified = False
                                Case 21 '品名（商品名反映）

                                    e.Handled = True
                                    With m_SpdInfo.Fld(21)
                                        srcNM = SpdComm.GetCellValue_String(Me.spd1_Main, row - m_SpdInfo.DanSuu + .Dan, .Retu)
                                    End With
                                    Me.txtEditorStr_Nm.Text = srcNM
                                    Me.txtEditorStr_Nm.Modified = True
                                    CellUpdateFromEditor(Nothing)
                                    Me.txtEditorStr_Nm.Modified = False

                                Case 22 '仕入先名反映

                                    e.Handled = True
                                    With m_SpdInfo.Fld(22)
                                        srcNM = SpdComm.GetCellValue_String(Me.spd1_Main, row - m_SpdInfo.DanSuu + .Dan, .Retu)
                                    End With
                                    Me.txtEditorStr_Nm.Text = srcNM
                                    Me.txtEditorStr_Nm.Modified = True
                                    CellUpdateFromEditor(Nothing)
                                    Me.txtEditorStr_Nm.Modified = False
                            End Select
                        End If
                    End If

            End Select

            If e.Handled = False Then
                '----------------------------------------
                '一覧共通キー制御
                '----------------------------------------
                FncItiranKeyDown(sender, e)
            End If

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            userMsg = ex.Message & ControlChars.NewLine _
                       & ControlChars.NewLine _
                       & st.GetMethod.ReflectedType.ToString & ControlChars.NewLine _
                       & st.GetMethod.Name

        Finally
            If userMsg <> "" Then
                MessageBox.Show(userMsg, Me.C_GAMEN_NAME, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub


#End Region
End Class
