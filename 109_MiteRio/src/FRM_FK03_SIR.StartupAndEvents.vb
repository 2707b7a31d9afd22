' Sets up and runs the slip search form for this class: it configures the result grid and the
' search fields, restores and saves layout, and routes keys and buttons to the search, select and
' close actions. MyInitialize sets up the grid's 17 columns, which are bound by the colIdx_FK03Sir
' names. It also applies the bit flags in m_InitialCond and fills the search fields through
' InitJoken. Load then restores column widths and window geometry from an INI section named after
' this form and its owner, and may run an initial search. A user close is normally turned into a
' Hide, which keeps the remembered row, m_ds and m_sSql. Disposed writes the widths and geometry
' back to the same section. Shared state includes m_IsFirstCall, m_sIniSectionNm, m_IsDispJoken2
' and m_nGrpJoken2Height_Disp, which ShrinkJoken2Panel computes and DispJoken2 reads.
Imports GrapeCity.Win.Editors

Partial Public Class FRM_FK03_SIR
    Inherits System.Windows.Forms.Form

    '==============================================================================
    '   機能：初期処理
    '　戻値：0:正常、0以外:異常
    '　引数：ByRef PO_ErrMsg As String
    '==============================================================================
    Private Function MyInitialize(ByRef PO_ErrMsg As String) As Integer

        ' The result starts at -255 and becomes 0 only at the end of the Try, so an early Exit
        ' Function after SetShortcutsAll or the Jigyou combo setup fails returns -255 with that
        ' callee's PO_ErrMsg.
        MyInitialize = -255

        Try

            '*** 初期化 ***
            PO_ErrMsg = ""

            '*** FarPoint初期化 ***
            'シートタブの表示方法を設定する
            spd1.TabStripPolicy = CType(1, FarPoint.Win.Spread.TabStripPolicy)

            'スプレッドのドックをフィルにする
            spd1.Dock = DockStyle.Fill

            'フォーカスインデケータを表示する
            SpdComm.SetFocusIndicator(spd1)
            'パソコンのフォントによって全角入力ができない不具合を修正
            SpdComm.ChangeInputmap(spd1)

            ' Row, header and column sizing rules are set on the sheet, while the tab strip and
            ' block selection options are set on the spread control itself.
            With spd1_Main
                'ユーザによるカラムの幅の変更を許可する
                .Columns(-1).Resizable = True

                '行ヘッダはサイズ固定
                .RowHeader.Columns(-1).Resizable = False

                '行の高さを20に設定
                .Rows.Default.Height = 20

                '行のサイズの変更を禁止
                .Rows(-1).Resizable = False

                '列ヘッダはサイズ固定
                .ColumnHeader.Rows(-1).Resizable = False

                'ブロック選択になるように設定を変更
                spd1.SelectionBlockOptions = CType(2, FarPoint.Win.Spread.SelectionBlockOptions)

                ' The same CanMultiSelect flag later decides how FormClosing reads the selection:
                ' the first selection range in MultiSelect mode, the active row in RowMode. The
                ' two must stay in step.
                If m_InitialCond.CanMultiSelect Then
                    '複数レコードが選択可能な場合
                    .OperationMode = FarPoint.Win.Spread.OperationMode.MultiSelect
                Else
                    '複数レコード選択不可の場合
                    .OperationMode = FarPoint.Win.Spread.OperationMode.RowMode
                End If

                'カラムの自動生成をOFF
                .AutoGenerateColumns = False

                'DataAutoCellTypesをOFF
                .DataAutoCellTypes = False

                'カラムの幅自動調整をOFF
                .DataAutoSizeColumns = False

                '列数を設定
                .ColumnCount = 17


                'データフィールド名と列インデックスの紐付け
                For nIdx As Integer = 0 To 16
                    ' Each column is bound to the enum member name for its index, so column 3
                    ' binds to CType(3, colIdx_FK03Sir).ToString. An index with no enum member
                    ' gives just the digits. The same names form the ColWidth_ keys in the INI, so
                    ' renaming a member changes both the binding and the saved width key.
                    .Columns(nIdx).DataField = CType(nIdx, colIdx_FK03Sir).ToString
                Next

                ' The grid starts unbound and empty, and stays that way until a search supplies
                ' data.
                .DataSource = Nothing

                '行数を設定
                .RowCount = 0
            End With

            '入力支援、入力チェックの設定（コントロール別）
            SetNrmCtlProperty()

            'Ctrl+Alt系のショートカットキーと入力支援、入力不可の設定
            If SetShortcutsAll(PO_ErrMsg) <> 0 Then Exit Function

            '事業コンボ設定
            If FK04.FK04_SetCombo_Jigyou(True, PO_ErrMsg, cboJigyou) < 0 Then Exit Function

            '****** 検索条件（伝票日付）の初期値 *******
            m_sSearchYmd_1_Def = Com06.Com06_ToDate(FK01.gcnnMain.GetSvrTime(False).Substring(0, 7) & "/01", Com06.DATESTR_TYPE.SLASH_YMD).AddMonths(-1).ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            ' The start date default above takes the first seven characters of the server time
            ' plus "/01" as the first of the current month, then steps back one month. Month 03
            ' gives the first of month 02, and month 01 rolls back to December of the prior year
            ' through AddMonths. The end date default is empty. Both must be set before InitJoken
            ' copies them into the date fields.
            m_sSearchYmd_2_Def = ""

            '検索条件の初期化
            InitJoken()

            '履歴データ表示の初期化
            If m_InitialCond.Default_LogData = 0 Then
                ' A Default_LogData of 0 hides the history title, disables and hides its panel,
                ' and hides grid column 0. Any other value shows all three.
                lblLogData_Title.Visible = False
                With pnlLogData
                    .Enabled = False
                    .Visible = False
                End With
                spd1_Main.Columns(0).Visible = False
            Else
                lblLogData_Title.Visible = True
                With pnlLogData
                    .Enabled = True
                    .Visible = True
                End With
                spd1_Main.Columns(0).Visible = True
            End If

            '伝票種類選択枠の初期化
            If (m_InitialCond.Default_SirDenType And 128) = 128 Then
                '伝票種類枠は隠さず入力不可にする
                ChangeEnabled_SirDenType(False)
                '輸出入経費確認を開く場合の処理
                If (m_InitialCond.Default_SirDenType And 2) = 2 AndAlso (m_InitialCond.Default_SirDenType And 1) = 0 Then
                    '「輸出入経費伝票検索」と表示する
                    Me.Text = "輸出入経費伝票検索"
                    ' This branch runs only when bit 128 has locked the type frame, bit 2 is set
                    ' and bit 1 is clear. For example 130 (128+2) reaches here, but 131 does not.
                    ' It retitles the form and shows column 10 together with the distribution slip
                    ' number label and field.
                    spd1_Main.Columns(10).Visible = True
                    With lblSirDenNo
                        .Visible = True
                    End With
                    With txtHaifuSakiDenNo
                        .Visible = True
                    End With
                Else
                    ' For example 129 or 131 comes here and hides column 10 and the slip number
                    ' input. When bit 128 is clear, neither branch runs and these controls keep
                    ' their designer settings.
                    spd1_Main.Columns(10).Visible = False
                    With lblSirDenNo
                        .Visible = False
                    End With
                    With txtHaifuSakiDenNo
                        .Visible = False
                    End With
                End If
            End If

            '配賦確認済チェックボックスの初期化
            If (m_InitialCond.Default_HaifuZumiJogai And 128) = 128 Then
                ' Bit 128 disables the checkbox and bit 256 hides it. The two are tested
                ' independently, so 384 does both. Disabling also recolours the box through
                ' chkHaifuZumiJogai_EnabledChanged.
                chkHaifuZumiJogai.Enabled = False
            End If
            If (m_InitialCond.Default_HaifuZumiJogai And 256) = 256 Then
                chkHaifuZumiJogai.Visible = False
            End If

            'すべて選択/選択解除ボタンの表示
            If m_InitialCond.CanMultiSelect Then
                ' The all/none buttons are shown only in MultiSelect mode, matching the operation
                ' mode chosen above.
                btnAll.Visible = True
                btnNone.Visible = True
            Else
                btnAll.Visible = False
                btnNone.Visible = False
            End If

            '伝票表示ボタンの表示
            If m_InitialCond.CanUseDenpyoHyouji Then
                ' The slip display button's visibility follows CanUseDenpyoHyouji, and F10 acts
                ' only while this button is enabled.
                btnDenpyo.Visible = True
            Else
                btnDenpyo.Visible = False
            End If

            ' F5, Enter in the grid, double-click and the Select button all test
            ' btnSelect.Enabled, so nothing can be selected until some other code enables it.
            btnSelect.Enabled = False

            lblSrsrchTop.Text = ""


            '正常終了
            MyInitialize = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message names MyInitialize
            ' and its class, not the method that threw. The text is the exception message, a blank
            ' line, the type, then the method name.
            Dim trace As New StackTrace
            Dim frame As StackFrame = trace.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & frame.GetMethod.ReflectedType.ToString() & ControlChars.CrLf & frame.GetMethod.Name

        End Try

    End Function

    '==============================================================================
    '   機能：フォームロード
    '　戻値：なし
    '　引数：
    '==============================================================================
    Private Sub FRM_FK03_SIR_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' sIniVal is reused for every INI read below. Each read overwrites it, and the value is
        ' used only after a success code and an IsNumeric check.
        Dim sErrMsg As String = ""
        Dim sIniVal As String = ""

        If m_IsFirstCall Then
            ' The INI section joins this form's name and its owner's name with " <= ", so each
            ' owner form keeps its own layout. The form must have an Owner here, or Owner.Name
            ' raises a NullReferenceException.
            m_sIniSectionNm = Me.Name & " <= " & Owner.Name

            '列幅復元
            RestoreColWidth()


            '検索条件2パネルを縮める
            If ShrinkJoken2Panel(sErrMsg) <> 0 Then
                ' A failure is only reported and Load continues. ShrinkJoken2Panel must run before
                ' DispJoken2 because it sets m_nGrpJoken2Height_Disp, which DispJoken2 uses when
                ' the panel is shown.
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            '検索条件2表示
            DispJoken2(m_IsDispJoken2)


            '画面の位置とサイズの復元
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "WindowState", sIniVal) = 0 _
                AndAlso IsNumeric(sIniVal) Then
                ' The stored value is CInt(WindowState), as written in Disposed: 0 is Normal, 1 is
                ' Minimized and 2 is Maximized. A saved Minimized state is not restored; the form
                ' gets the default right/top placement instead.
                Select Case CInt(sIniVal)
                    Case FormWindowState.Minimized
                        '最小化の場合は既定の位置
                        COM09_LocateForm(Me, Com09_PosH.Right, Com09_PosV.Top)
                    Case FormWindowState.Maximized
                        '最大化
                        Me.WindowState = FormWindowState.Maximized
                    ' Each of the four keys is applied on its own, so a missing or non-numeric key
                    ' leaves that one dimension at its designer value.
                    Case Else
                        '標準（前回の位置とサイズ）
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "GamenLeft", sIniVal) = 0 _
                        AndAlso IsNumeric(sIniVal) Then
                            Me.Left = CInt(sIniVal)
                        End If

                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "GamenTop", sIniVal) = 0 _
                        AndAlso IsNumeric(sIniVal) Then
                            Me.Top = CInt(sIniVal)
                        End If

                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "GamenWidth", sIniVal) = 0 _
                           AndAlso IsNumeric(sIniVal) Then
                            Me.Width = CInt(sIniVal)
                        End If

                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "GamenHeight", sIniVal) = 0 _
                          AndAlso IsNumeric(sIniVal) Then
                            Me.Height = CInt(sIniVal)
                        End If
                End Select
            Else
                '既定の位置
                COM09_LocateForm(Me, Com09_PosH.Right, Com09_PosV.Top)
            End If

            '初期読込処理
            If gunyDENPYO_KENSAKU_INIT_ON = genmKyokaKbn.Ari Then
                ' The automatic first search runs only when gunyDENPYO_KENSAKU_INIT_ON is Ari.
                ' Otherwise the grid stays empty until the user searches.
                SearchData(False)
            End If

        Else
            '２回目以降の処理。sSqlが引き継がれていれば同条件で検索実行
            If m_sSql <> "" AndAlso m_ds IsNot Nothing Then
                ' SearchData(True) repeats the carried-over query, and both a non-empty m_sSql and
                ' an existing m_ds are required. Without both, the code falls back to the same
                ' rule as the first call.
                SearchData(True)
            Else
                If gunyDENPYO_KENSAKU_INIT_ON = genmKyokaKbn.Ari Then
                    SearchData(False)
                End If
            End If
        End If

        ' The flag is cleared after either branch, so INI restoration, panel shrinking and the
        ' section name setup happen on the first pass only.
        m_IsFirstCall = False

    End Sub

    Private Sub FRM_FK03_SIR_EnabledChanged(sender As Object, e As EventArgs) Handles Me.EnabledChanged
        ' The form's Enabled state drives the wait cursor and the progress animation, so any code
        ' that disables the form gets the busy display without further calls.
        If Me.Enabled Then
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
        Else
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()
        End If
    End Sub

    '==============================================================================
    '　機能：キー押下処理
    '　戻値：なし
    '　引数：ByVal sender As System.Object
    '　　　：ByVal e As System.Windows.Forms.KeyEventArgs
    '==============================================================================
    Private Sub FRM_FK03_SIR_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        ' Each shortcut acts only while its matching button is enabled. It marks the key handled
        ' and moves focus to the button before running the same routine the button runs.
        Select Case e.KeyCode
            Case Keys.F1
                '検索ボタンの処理
                If btnSearch.Enabled = True Then
                    e.Handled = True
                    btnSearch.Focus()
                    SearchData(False)
                End If
            Case Keys.F8
                '検索条件－（詳細）の表示ボタンを押した時の処理
                If btnSyousai.Enabled = True Then
                    e.Handled = True
                    btnSyousai.Focus()
                    DispJoken2(Not m_IsDispJoken2)
                End If
            Case Keys.F10
                If btnDenpyo.Enabled Then
                    e.Handled = True
                    btnDenpyo.Focus()
                    DenpyoHyouji()
                End If
            Case Keys.A
                ' Alt+A selects every row and Alt+C clears the selection, and each is gated on its
                ' own button's Enabled state.
                If e.Alt And btnAll.Enabled Then
                    e.Handled = True
                    btnAll.Focus()
                    SelectRowsAllOrNone(True)
                End If
            Case Keys.C
                If e.Alt And btnNone.Enabled Then
                    e.Handled = True
                    btnNone.Focus()
                    SelectRowsAllOrNone(False)
                End If
            Case Keys.F5
                '選択ボタンの処理
                If btnSelect.Enabled = True Then
                    e.Handled = True
                    btnSelect.Focus()
                    SelectData()
                End If
            Case Keys.Escape
                If btnCancel.Enabled = True Then
                    e.Handled = True
                    btnCancel.Focus()
                    Me.Close()
                End If
        End Select

    End Sub

    Private Sub FRM_FK03_SIR_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Closes started by Windows shutdown, the MDI parent, Task Manager or the owner form go
        ' through. Any other close, such as Esc, the Cancel button or the title bar, is turned
        ' into a hide unless LetFormClose is set.
        Select Case e.CloseReason
            Case CloseReason.WindowsShutDown _
                , CloseReason.MdiFormClosing _
                , CloseReason.TaskManagerClosing _
                , CloseReason.FormOwnerClosing
                'そのまま閉じる

            Case Else
                If Not FK03Sir.m_SansyoInfo.LetFormClose Then
                    With spd1_Main
                        '閉じさせず隠す（選択行を保存しておく）
                        If m_InitialCond.CanMultiSelect Then
                            ' In MultiSelect mode only the start row of the first selection range
                            ' is remembered. -1 means no row was selected.
                            If .SelectionCount > 0 Then
                                m_nSelectRowIdx = .GetSelection(0).Row
                            Else
                                m_nSelectRowIdx = -1
                            End If
                        Else
                            If .ActiveRowIndex >= 0 Then
                                m_nSelectRowIdx = .ActiveRowIndex
                            Else
                                m_nSelectRowIdx = -1
                            End If
                        End If
                    End With

                    ' Cancelling and hiding keeps this instance alive, together with m_ds, m_sSql
                    ' and the grid contents, so a later show can reuse them.
                    e.Cancel = True
                    Me.Hide()
                End If
        End Select
    End Sub

    Private Sub FRM_FK03_SIR_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        Try
            ' The search result DataSet is released here, before the layout is saved.
            If m_ds IsNot Nothing Then
                '検索結果のリレーションは破棄する
                m_ds.Dispose()
                m_ds = Nothing
            End If

            ' Layout is saved only when the first-call Load built m_sIniSectionNm. Any exception
            ' during saving is caught and dropped, so disposal carries on.
            If m_sIniSectionNm <> "" Then
                '列幅を保存
                SaveColWidth()

                ' WindowState is stored as its integer value to match the CInt parsing in Load.
                ' Left, Top, Width and Height are saved even when the window is maximized, but
                ' Load ignores them in that case.
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "WindowState", CStr(CInt(Me.WindowState)))
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "GamenLeft", CStr(Me.Left))
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "GamenTop", CStr(Me.Top))
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "GamenWidth", CStr(Me.Width))
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "GamenHeight", CStr(Me.Height))
            End If
        Catch ex As Exception

        End Try

    End Sub

    '==============================================================================
    '　機能：Ctl_GcColorDateであれば値の一部を選択する
    '　戻値：なし
    '　引数：
    '==============================================================================
    Private Sub NrmCtl_GotFocus(sender As Object, e As EventArgs) _
        Handles txtDenYmd_Fr.GotFocus, txtDenYmd_To.GotFocus, txtLastChgYmd_Fr.GotFocus

        ' This handler is shared by the three date fields. The type-name check guards the
        ' DirectCast.
        Dim typeNm As String = TypeName(sender)
        Dim objDate As Ctl_GcColorDate

        Select Case typeNm
            Case "Ctl_GcColorDate"
                objDate = DirectCast(sender, Ctl_GcColorDate)

                ' When the field holds a value, the two characters starting at index 4 are
                ' selected on focus. An empty field keeps the default caret.
                If Not IsNothing(objDate.Value) Then
                    objDate.SelectionStart = 4
                    objDate.SelectionLength = 2
                End If

                objDate = Nothing
        End Select
    End Sub

    ''' <summary>BackSpace, Deleteキーで選択を解除可能な非編集のコンボ</summary>
    Private Sub cboUnEditableFirstBlank_KeyDown(sender As Object,
                                                e As KeyEventArgs) _
        Handles cboJigyou.KeyDown

        ' While the dropdown list is open, the keys are left to the list.
        If CtlDef.GetCustomControlIsDroppedDown(sender) Then Exit Sub

        Select Case e.KeyCode
            Case Keys.Back, Keys.Delete
                e.Handled = True

                With DirectCast(sender, Ctl_GcColorCombo)
                    ' Back or Delete moves an enabled, editable combo back to index 0 and sets
                    ' Modified so the change counts as a user edit. A combo already at index 0 is
                    ' left untouched.
                    If .Enabled AndAlso Not .ReadOnly _
                        AndAlso .SelectedIndex <> 0 Then '非選択項目であれば

                        .SelectedIndex = 0
                        .Modified = True

                    End If
                End With
        End Select
    End Sub


    Private Sub chkHaifuZumiJogai_EnabledChanged(sender As Object, e As EventArgs) Handles chkHaifuZumiJogai.EnabledChanged
        With chkHaifuZumiJogai
            If .Enabled Then
                ' The disabled colour is the same lockedBackColor used by
                ' ChangeEnabled_SirDenType, so all locked controls look alike.
                .BackColor = Color.Transparent
            Else
                .BackColor = CtlDef.lockedBackColor
            End If
        End With
    End Sub


    '==============================================================================
    '　機能：検索ボタン押下処理
    '　戻値：なし
    '　引数：ByVal sender As System.Object
    '　　　：ByVal e As System.EventArgs
    '==============================================================================
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        ' Same path as F1, but without the enabled check or the focus move.
        SearchData(False)
    End Sub

    '==============================================================================
    '　機能：詳細ボタン押下処理
    '　戻値：なし
    '　引数：ByVal sender As System.Object
    '　　　：ByVal e As System.EventArgs
    '==============================================================================
    Private Sub btnSyousai_Click(sender As Object, e As EventArgs) Handles btnSyousai.Click

        ' Flips the current state, the same as F8, and DispJoken2 records the new state.
        DispJoken2(Not m_IsDispJoken2)

    End Sub

    '==============================================================================
    '　機能：検索条件初期化ボタン
    '　戻値：なし
    '　引数：ByVal sender As System.Object
    '　　　：ByVal e As System.EventArgs
    '==============================================================================
    Private Sub btnJokenInit_Click(sender As Object, e As EventArgs) Handles btnJokenInit.Click

        ' Only the search conditions are reset to their defaults; the grid results stay as they
        ' are.
        InitJoken()


    End Sub

    '==============================================================================
    '　機能：Enter押下処理-検索ボタンへFocus移動
    '　戻値：なし
    '　引数：ByVal sender As System.Object
    '　　　：ByVal e As System.Windows.Forms.KeyEventArgs
    '==============================================================================
    Private Sub txtInpmanCd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtInpmanCd.KeyDown
        ' While the dropdown is open, Enter is left to the list.
        If CtlDef.GetCustomControlIsDroppedDown(sender) Then Exit Sub

        Select Case e.KeyCode
            Case Keys.Enter
                ' Enter here jumps to the search button instead of the next field. Shift+Enter
                ' moves to the previous tab stop, searching nested controls and wrapping around.
                e.Handled = True

                If e.Shift Then
                    'SHIFT+Enterで前のコントロールへ
                    Me.SelectNextControl(DirectCast(sender, Control), False, True, True, True)
                Else
                    btnSearch.Focus()
                End If
        End Select
    End Sub

    '==============================================================================
    '　機能：スプレッドのダブルクリック処理
    '　戻値：なし
    '　引数：ByVal sender As System.Object
    '　　　：ByVal e As FarPoint.Win.Spread.CellClickEventArgs
    '==============================================================================
    Private Sub spd1_CellDoubleClick(sender As Object, e As FarPoint.Win.Spread.CellClickEventArgs) _
        Handles spd1.CellDoubleClick


        ' A double-click selects only while btnSelect is enabled, matching F5 and Enter.
        If btnSelect.Enabled = True Then
            SelectData()
        End If

    End Sub

    ''' <summary>カラム幅の下限を設定</summary>
    Private Sub spd1_ColumnWidthChanged(sender As Object, e As FarPoint.Win.Spread.ColumnWidthChangedEventArgs) _
        Handles spd1.ColumnWidthChanged

        ' Only columns inside the reported change ranges are checked. A visible one narrower than
        ' C_DISPCOL_WIDTH_MIN snaps back to that minimum, while hidden columns are skipped.
        ' RestoreColWidth applies the same floor.
        With spd1_Main
            For Each r As FarPoint.Win.Spread.ColumnWidthChangeExtents In e.ColumnList

                For nClm As Integer = r.FirstColumn To r.LastColumn
                    With .Columns(nClm)
                        If .Visible Then
                            If .Width < C_DISPCOL_WIDTH_MIN Then
                                .Width = C_DISPCOL_WIDTH_MIN
                            End If
                        End If
                    End With
                Next

            Next

        End With
    End Sub

    Private Sub spd1_KeyDown(sender As Object, e As KeyEventArgs) Handles spd1.KeyDown

        ' Enter in the grid acts like F5 when selection is allowed. It is marked handled so the
        ' grid does not process the key further.
        If e.KeyCode = Keys.Enter Then
            If btnSelect.Enabled Then
                e.Handled = True
                SelectData()
            End If
        End If

    End Sub


    ''' <summary>伝票表示</summary>
    Private Sub btnDenpyo_Click(sender As Object, e As EventArgs) Handles btnDenpyo.Click
        DenpyoHyouji()
    End Sub

    ''' <summary>一覧をすべて選択</summary>
    Private Sub btnAll_Click(sender As Object, e As EventArgs) Handles btnAll.Click
        ' The all/none buttons call the same routine as Alt+A and Alt+C, with True to select all
        ' and False to clear.
        SelectRowsAllOrNone(True)
    End Sub

    ''' <summary>一覧の選択をすべて解除</summary>
    Private Sub btnNone_Click(sender As Object, e As EventArgs) Handles btnNone.Click
        SelectRowsAllOrNone(False)
    End Sub

    '==============================================================================
    '　機能：選択ボタン押下処理
    '　戻値：なし
    '　引数：ByVal sender As System.Object
    '　　　：ByVal e As System.EventArgs
    '==============================================================================
    Private Sub btnSelect_Click(sender As Object, e As EventArgs) Handles btnSelect.Click
        SelectData()
    End Sub

    '==============================================================================
    '　機能：終了ボタン押下処理
    '　戻値：なし
    '　引数：ByVal sender As System.Object
    '　　　：ByVal e As System.EventArgs
    '==============================================================================
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click

        ' Close goes through FormClosing, which hides the form unless LetFormClose is set.
        Me.Close()

    End Sub


    '==============================================================================
    '   機能：入力支援、入力チェックの設定（コントロール別）
    '　戻値：
    '　引数：
    '==============================================================================
    Private Sub SetNrmCtlProperty()

        '***** 伝票日付-開始 *****
        With txtDenYmd_Fr
            ' The three date fields share the same minimum and maximum, given as slash-separated
            ' date strings.
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With

        '***** 伝票日付-終了 *****
        With txtDenYmd_To
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With

        '***** 最終変更日 *****
        With txtLastChgYmd_Fr
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With

        '***** 発生伝票No-開始 *****
        With txtHtuNo_Fr
            ' Both slip number bounds take their format and IME mode from gusrEditerCharSet_DenNo
            ' and accept at most 9 characters.
            .Format = gusrEditerCharSet_DenNo.Format
            .ImeMode = gusrEditerCharSet_DenNo.ImeMode
            .MaxLength = 9
        End With

        '***** 発生伝票No-終了 *****
        With txtHtuNo_To
            .Format = gusrEditerCharSet_DenNo.Format
            .ImeMode = gusrEditerCharSet_DenNo.ImeMode
            .MaxLength = 9
        End With

        '***** 伝票金額(税抜)-開始 *****
        With txtDenpyoKin_Fr
            ' The amount bounds are eleven nines on either side, the same eleven digits passed to
            ' SetInputFields with 0 as the next argument.
            .orgMinValue = -99999999999D
            .orgMaxValue = 99999999999D
            .SetDisplayFields(0, ",")
            .AllowDeleteToNull = True
            .SetInputFields(11, 0, "")
        End With

        '***** 伝票金額(税抜)-終了 *****
        With txtDenpyoKin_To
            .orgMinValue = -99999999999D
            .orgMaxValue = 99999999999D
            .SetDisplayFields(0, ",")
            .AllowDeleteToNull = True
            .SetInputFields(11, 0, "")
        End With

    End Sub

    '==============================================================================
    '   機能：Ctrl+Alt系のショートカットキーと入力支援、入力不可の設定
    '　戻値：
    '　引数：
    '==============================================================================
    Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer
        ' Returns 0 only if both shortcut calls complete. An exception leaves -255 and the
        ' formatted message.
        SetShortcutsAll = -255

        Dim sCtrlNm As New List(Of String)

        Try
            PO_ErrMsg = ""

            'プロパティ変更するコントロールを配列に格納
            sCtrlNm.Clear()
            '検索条件1
            sCtrlNm.Add(txtInpmanCd.Name)

            ' txtInpmanCd is configured on its own first, and its name is then passed in the list
            ' to the form-wide SetShortcuts call.
            CtlDef.SetShortcuts_Control(Me.txtInpmanCd, Me.GcShortcut1, Nothing, False)
            CtlDef.SetShortcuts(Me, Me.GcShortcut1, sCtrlNm.ToArray, True)

            SetShortcutsAll = 0

        Catch ex As Exception
            Dim trace As New StackTrace
            Dim frame As StackFrame = trace.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & frame.GetMethod.ReflectedType.ToString() & ControlChars.CrLf & frame.GetMethod.Name

        End Try

    End Function


#Region "列幅の復元と保存"

    Private Sub RestoreColWidth()
        Dim sErrMsg As String = ""
        Dim sIniVal As String = ""

        Try
            ' Only columns visible at the time of the call are restored, so the visibility set
            ' earlier decides which saved widths apply. A saved value that is non-numeric or below
            ' C_DISPCOL_WIDTH_MIN is ignored.
            For idxColumn As Integer = 0 To 16
                With spd1_Main.Columns(idxColumn)
                    If .Visible Then
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "ColWidth_" & CType(idxColumn, colIdx_FK03Sir).ToString, sIniVal) = 0 _
                            AndAlso IsNumeric(sIniVal) _
                            AndAlso CInt(sIniVal) >= C_DISPCOL_WIDTH_MIN Then
                            .Width = CType(sIniVal, Integer)
                        End If
                    End If
                End With
            Next
        Catch ex As Exception
            Dim trace As New StackTrace
            Dim frame As StackFrame = trace.GetFrame(0)
            sErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & frame.GetMethod.ReflectedType.ToString() & ControlChars.CrLf & frame.GetMethod.Name
        Finally
            ' Any failure is shown once, from the Finally block, and the method does not rethrow.
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub


    Private Sub SaveColWidth()

        ' All 17 widths are written, hidden columns included, under the same ColWidth_ enum-name
        ' keys that RestoreColWidth reads. This method has no Try of its own and runs inside
        ' Disposed's Try.
        For nIdx As Integer = 0 To 16
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "ColWidth_" & CType(nIdx, colIdx_FK03Sir).ToString, CStr(spd1_Main.Columns(nIdx).Width))
        Next

    End Sub

#End Region

    '==============================================================================
    '   機能：伝票種類選択枠の入力可否切替
    '　戻値：なし
    '　引数：ByVal PI_Enabled As Boolean
    '==============================================================================
    Private Sub ChangeEnabled_SirDenType(ByVal PI_Enabled As Boolean)
        With pnlSirDenType
            ' Disabling also applies lockedBackColor, and enabling restores a transparent
            ' background.
            If PI_Enabled Then
                .Enabled = True
                .BackColor = Color.Transparent
            Else
                .Enabled = False
                .BackColor = CtlDef.lockedBackColor
            End If
        End With
    End Sub

    '==============================================================================
    '   機能：検索条件2の表示切替
    '　戻値：なし
    '　引数：ByVal PI_IsDisp As Boolean
    '==============================================================================
    Private Sub DispJoken2(ByVal PI_IsDisp As Boolean)
        ' The shown height comes from ShrinkJoken2Panel and the hidden height from
        ' m_nGrpJoken2Height_Hide. The button shows "－" while expanded and "＋" while collapsed,
        ' and m_IsDispJoken2 records the state that F8 and the button toggle.
        If PI_IsDisp Then
            With pnlJoken2
                .Enabled = True
                .Visible = True
            End With
            grpJoken2.Height = m_nGrpJoken2Height_Disp
            btnSyousai.Text = "－(F8)"
            m_IsDispJoken2 = True
        Else
            With pnlJoken2
                .Enabled = False
                .Visible = False
            End With
            grpJoken2.Height = m_nGrpJoken2Height_Hide
            btnSyousai.Text = "＋(F8)"
            m_IsDispJoken2 = False
        End If
    End Sub

    '==============================================================================
    '   機能：検索条件の初期化
    '　戻値：なし
    '　引数：
    '==============================================================================
    Private Sub InitJoken()
        Dim sErrMsg As String = ""

        Try
            '***** 検索条件1 *****
            With txtSirskCd
                ' Each code box is cleared and then CdCheck is called. The same pair is used for
                ' every code box below.
                .Text = ""
                .CdCheck()
            End With
            txtSirskNm_Like.Text = ""
            txtDenNo_Fr.Text = ""
            txtDenNo_To.Text = ""
            txtHaifuSakiDenNo.Text = ""

            ' Bit 1 checks the normal type, and bit 2 checks both the import and export cost
            ' types. So 3 checks all three, and 130 checks only import and export.
            chkSirDenType_Normal.Checked = ((m_InitialCond.Default_SirDenType And 1) = 1)
            chkSirDenType_ImportCost.Checked = ((m_InitialCond.Default_SirDenType And 2) = 2)
            chkSirDenType_ExportCost.Checked = ((m_InitialCond.Default_SirDenType And 2) = 2)

            ' Only bit 1 affects the checked state. Bits 128 and 256 lock or hide the box in
            ' MyInitialize, so 129 gives a checked, locked box.
            chkHaifuZumiJogai.Checked = ((m_InitialCond.Default_HaifuZumiJogai And 1) = 1)

            txtDenYmd_Fr.Text = m_sSearchYmd_1_Def
            txtDenYmd_To.Text = m_sSearchYmd_2_Def

            ' Mi and Sumi pick their own radio button, and any other value falls back to the "any"
            ' option.
            Select Case m_InitialCond.Default_KeijoFl
                Case FK03Sir.genmFK03InitialCond_KeijoFl.Mi
                    radKeijoFl_Mi.Checked = True
                Case FK03Sir.genmFK03InitialCond_KeijoFl.Sumi
                    radKeijoFl_Sumi.Checked = True
                Case Else
                    radKeijoFl_Any.Checked = True
            End Select

            txtHtuNo_Fr.Text = ""
            txtHtuNo_To.Text = ""
            txtLastChgYmd_Fr.Text = ""

            ' Only Include selects the include option; every other value, 0 included, selects
            ' exclude.
            If m_InitialCond.Default_LogData = genmFK03SirInitialCond_LogData.Include Then
                radLogData_Include.Checked = True
            Else
                radLogData_Declude.Checked = True
            End If

            '***** 検索条件2 *****
            With txtChokusoCd
                .Text = ""
                .CdCheck()
            End With

            ' With the login-Jigyou setting, the combo entry for gstrInpJigyou is selected through
            ' FK04_GetComboSelectIndex. Otherwise the first entry is selected.
            If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then
                FK04.FK04_GetComboSelectIndex(cboJigyou, gstrInpJigyou, True, 0, 0)
            Else
                cboJigyou.SelectedIndex = 0
            End If

            With txtBukaCd
                .Text = ""
                .CdCheck()
            End With
            With txtTanCd
                .Text = ""
                .CdCheck()
            End With
            txtTekiNm_Like.Text = ""
            txtBikou_Like.Text = ""
            With txtHinCd
                .Text = ""
                .CdCheck()
            End With
            txtKenmei_Like.Text = ""
            txtHinNm_Like.Text = ""
            txtLotNo.Text = ""
            txtLotRenban.Text = ""
            txtDenpyoKin_Fr.Text = ""
            txtDenpyoKin_To.Text = ""
            ' Both mark options start checked.
            chkMarkAri.Checked = True
            chkMarkNasi.Checked = True
            With txtInpmanCd
                .Text = ""
                .CdCheck()
            End With

            '***** 並び順 *****
            radSortField_ChgYmd.Checked = True
            ' The default order is by change date, newest first.
            radSortOrder_Desc.Checked = True

        Catch ex As Exception
            Dim trace As New StackTrace
            Dim frame As StackFrame = trace.GetFrame(0)
            sErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & frame.GetMethod.ReflectedType.ToString() & ControlChars.CrLf & frame.GetMethod.Name
        Finally
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '==============================================================================
    '   機能：検索条件2パネル内の表示項目のないパネルを縮める
    '　戻値：0:正常、0以外:異常
    '　引数：ByRef PO_ErrMsg As String
    '==============================================================================
    Private Function ShrinkJoken2Panel(ByRef PO_ErrMsg As String) As Integer
        ' Returns 0 on success. On failure it returns -255 with PO_ErrMsg set and leaves
        ' m_nGrpJoken2Height_Disp unchanged.
        ShrinkJoken2Panel = -255

        Dim ctl As Control
        Dim isVisible As Boolean
        Dim nMaxBottom As Integer = 0

        Try
            PO_ErrMsg = ""

            '表示項目のないパネルは高さを0にする
            For Each ctl In pnlJoken2.Controls
                ' Matching uses the exact runtime type name "Panel", so a control of any other
                ' class, including a class derived from Panel, is skipped.
                If ctl.GetType.Name = "Panel" Then
                    isVisible = False
                    ' A panel counts as having content when at least one direct child reports
                    ' Visible; the first such child ends the scan.
                    For Each ctlChild As Control In ctl.Controls
                        If ctlChild.Visible Then
                            isVisible = True
                            Exit For
                        End If
                    Next

                    ' A panel with no visible child is disabled and collapsed to height 0, but its
                    ' Top is not changed.
                    If Not isVisible Then
                        ctl.Enabled = False
                        ctl.Height = 0
                    End If
                End If
            Next

            'パネルの下端の最大値を求める
            For Each ctl In pnlJoken2.Controls
                If ctl.GetType.Name = "Panel" Then
                    With ctl
                        ' The lowest bottom edge among the child panels is tracked, collapsed ones
                        ' included. For example, panels spanning 0–30 and 30–30 give 30.
                        If .Top + .Height > nMaxBottom Then
                            nMaxBottom = .Top + .Height
                        End If
                    End With
                End If
            Next

            ' A margin of 24 is added below the lowest panel. A bottom edge of 120 therefore gives
            ' a shown group height of 144.
            m_nGrpJoken2Height_Disp = nMaxBottom + 24

            ShrinkJoken2Panel = 0

        Catch ex As Exception
            Dim trace As New StackTrace
            Dim frame As StackFrame = trace.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & frame.GetMethod.ReflectedType.ToString() & ControlChars.CrLf & frame.GetMethod.Name

        End Try

    End Function
End Class
