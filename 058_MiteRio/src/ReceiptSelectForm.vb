' Lets the user pick sales slips for the billing customer held in g_UriDenSelect: it filters by
' slip date range, staff code and currency, runs the query on SearchWorker, lists the result in
' the Spread sheet and totals the selected rows in yen and in the foreign currency. Load restores
' window geometry and column widths from the INI path and prefills the filters from
' g_UriDenSelect, and FormClosing writes the geometry and widths back. SearchData validates,
' builds m_sSql, recreates m_ds and starts the worker; DoWork fills m_ds; RunWorkerCompleted binds
' it, reselects slips already in g_UriDenSelect.SelLst and re-enables the form. OK copies the
' filters, totals and each selected row's DATA_NO and CNTER into g_UriDenSelect and sets IsOkClick
' before closing. The form's Enabled flag doubles as the busy state while a search runs.
Imports System.Text
Imports System.Reflection
Imports System.ComponentModel
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model

''' <summary>
''' The constructor's argument is the receipt data number that MakeSqlRead uses to decide which
''' slips are still open to this receipt.
''' </summary>
Public Class ReceiptSelectForm

#Region "定義"

    'グリッドの列インデックス
    Private Enum colIdx
        ''' <summary>
        ''' KESI_KBN is column 0 and each following member counts up by one, so ColCnt is 9. Each
        ''' member name is bound as its column's DataField and used in the INI width key, so names
        ''' must match the query's column aliases.
        ''' </summary>
        KESI_KBN = 0
        DEN_NO
        DEN_YMD_Dsp
        DENPYO_KIN_YEN
        TUKA_CD
        RATE
        DENPYO_KIN_GAIKA
        LINE_CNT
        LINE1_HIN_NM
        ''' <summary>
        ''' ColCnt is a count, not a column: loops run 0 To ColCnt - 1 and SpdInitialize sets
        ''' ColumnCount to it, so new columns belong above it.
        ''' </summary>
        ColCnt
    End Enum

    Private Const C_GAMEN_NAME As String = "入金入力－売上伝票指定"
    ''' <summary>
    ''' Lower bound for a visible column's width, applied both on user resize and when restoring
    ''' saved widths.
    ''' </summary>
    Private Const C_DISPCOL_WIDTH_MIN As Integer = 5

#End Region

#Region "メンバー変数"

    ''' <summary>
    ''' Last search result. Its Tables(0) row index is used directly as the sheet row index by
    ''' RefreshTotal and SubOkSyori, so the sheet must keep the table's row order. It is set to
    ''' Nothing when a search fails.
    ''' </summary>
    Dim m_ds As System.Data.DataSet = Nothing
    ''' <summary>
    ''' Built on the UI thread by SearchData and read by SearchWorker_DoWork on the worker thread;
    ''' cleared when a search fails.
    ''' </summary>
    Dim m_sSql As String = ""
    ''' <summary>
    ''' Written only by DoWork and read by RunWorkerCompleted to report a failed search.
    ''' </summary>
    Dim m_sBgErrMsg As String = ""
    ''' <summary>
    ''' MakeSqlRead hides any slip that has a clearing row whose NYUKN_DATA_NO differs from this
    ''' number.
    ''' </summary>
    Dim m_nTargetNykDataNo As Integer = 0

#End Region

#Region "コンストラクタ"
    ''' <summary>
    ''' Stores the receipt number. On an exception it shows the message and sets DialogResult to
    ''' Abort.
    ''' </summary>
    Public Sub New(ByVal PI_TargetNykDataNo As Integer)

        InitializeComponent()

        Dim L_sERR As String = ""

        Try
            m_nTargetNykDataNo = PI_TargetNykDataNo

        Catch ex As Exception
            ' Every handler in this form builds its error text in this layout: the exception
            ' message, a blank line, the type of the current stack frame's method, then that
            ' method's name.
            L_sERR = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            If L_sERR <> "" Then
                MessageBox.Show(L_sERR, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.DialogResult = DialogResult.Abort
            End If
        End Try
    End Sub
#End Region

#Region "Form毎固有イベントハンドラ"

#Region "Form_Load"
    ''' <summary>
    ''' Runs setup in order: input limits, shortcuts, sheet, currency list, column widths, window
    ''' placement, filters from g_UriDenSelect, then the first search. Any early exit leaves
    ''' L_bFocusSet False, so Finally disables the condition panel and OK.
    ''' </summary>
    Private Sub ReceiptSelectForm_Load(sender As Object, e As EventArgs) Handles Me.Load

        Dim L_sERR As String = ""
        Dim L_sINI As String = ""
        Dim L_ctlFocus As System.Windows.Forms.Control = Nothing
        Dim L_bFocusSet As Boolean = False

        Try
            '-------------------------------------------------------------------------------
            '   初期処理
            '-------------------------------------------------------------------------------
            'テキストボックスの入力規制を設定
            SetNrmCtlProperty()

            'ショートカットキーの設定
            If (SetShortcutsAll(L_sERR) <> 0) Then
                ' Exit Sub still runs Finally, which shows the message placed in L_sERR.
                Exit Sub
            End If

            'スプレッドの初期化
            If (SpdInitialize(L_sERR) <> 0) Then
                Exit Sub
            End If

            '通貨コンボの設定
            With (CurrencyCombo)
                .Items.Clear()

                ' CurrencyCombo's item order mirrors CurrencyList, which other methods index by
                ' CurrencyCombo.SelectedIndex, so the two must stay in the same order.
                For i As Integer = 0 To CurrencyList.Count - 1
                    .AddList(CurrencyList(i).TUKA_CD, CurrencyList(i).TUKA_CD)
                Next i

                ' Needs at least one currency; with an empty list this assignment can throw, and
                ' the Catch then reports it.
                .SelectedIndex = 0
            End With

            'ユーザー情報の復元
            RestoreColWidth()

            'ウィンドウ状態復元
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name,
                            "WindowState", L_sINI) = 0 AndAlso
               IsNumeric(L_sINI) Then

                ' The INI value is the numeric FormWindowState. Maximized is restored. Minimized
                ' is not restored; the form is placed as if nothing were saved. Normal restores
                ' Left, Top, Width and Height, each only when its own key is numeric.
                Select Case CInt(L_sINI)
                    Case System.Windows.Forms.FormWindowState.Maximized
                        Me.WindowState = FormWindowState.Maximized

                    Case System.Windows.Forms.FormWindowState.Minimized
                        Com09.COM09_LocateForm(Me, Com09.Com09_PosH.Right, Com09.Com09_PosV.Top)

                    Case Else
                        'フォーム左端位置復元
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name,
                                        "GamenLeft", L_sINI) = 0 AndAlso
                           IsNumeric(L_sINI) Then
                            Me.Left = CInt(L_sINI)
                        End If
                        'フォーム上端位置復元
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name,
                                        "GamenTop", L_sINI) = 0 AndAlso
                           IsNumeric(L_sINI) Then
                            Me.Top = CInt(L_sINI)
                        End If
                        'フォーム幅（サイズ）復元
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name,
                                        "GamenWidth", L_sINI) = 0 AndAlso
                           IsNumeric(L_sINI) Then
                            Me.Width = CInt(L_sINI)
                        End If
                        'フォーム高さ（サイズ）復元
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name,
                                        "GamenHeight", L_sINI) = 0 AndAlso
                           IsNumeric(L_sINI) Then
                            Me.Height = CInt(L_sINI)
                        End If
                End Select
            Else
                ' No saved numeric state, so the form gets the same placement as the Minimized
                ' case.
                Com09.COM09_LocateForm(Me, Com09.Com09_PosH.Right, Com09.Com09_PosV.Top)
            End If

            ' SubOkSyori writes these fields, so reopening the dialog shows the previous filters.
            With (g_UriDenSelect)
                With .Seqsk
                    BillingCodeLabel.Text = .CD.Trim
                    BillingNameLabel1.Text = .NM1.Trim
                    BillingNameLabel2.Text = .NM2.Trim
                End With

                txtDenYmd_Fr.Text = .UriYmd_Fr
                txtDenYmd_To.Text = .UriYmd_To
                txtTanCd.Text = .UriTanCd
                txtTanCd.CdCheck()
                ' Selects the combo index that FK25_GetTukaIdx returns for the saved currency
                ' code.
                CurrencyCombo.SelectedIndex = MDL_FK25.FK25_GetTukaIdx(CurrencyList, .TUKA_CD)
            End With

            ' The form is shown before searching so that the disabled state and progress animation
            ' are visible while the worker runs.
            Me.Show()

            ' SearchData only starts the worker. Load finishes before the rows arrive, and
            ' RunWorkerCompleted later moves focus again.
            SearchData()

            '初期処理は完了(この処理まで来れば初期処理成功)
            L_ctlFocus = ResultSpread
            ' Reached only when no earlier step failed or exited.
            L_bFocusSet = True

        Catch ex As Exception
            L_sERR = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            'エラーの種類によっては、初期処理を完了し、ただちに画面を閉じるケースがあるため
            'そのような場合は、フォーカス設定などせずにただちに終了する
            If L_bFocusSet = False Then
                ' On failure, the condition panel and OK are disabled, so the user can only
                ' cancel.
                With pnl1
                    .Enabled = False
                    .Visible = False
                End With
                btnOk.Enabled = False
            End If

            'フォーカスを適切な場所に移す
            Try
                Me.Show()

                If L_ctlFocus IsNot Nothing AndAlso L_ctlFocus.Enabled Then
                    L_ctlFocus.Focus()
                Else
                    ' With no usable focus target, focus goes to the first tabbable control after
                    ' pnlTitle.
                    Me.SelectNextControl(pnlTitle, True, True, True, True)
                    Me.ActiveControl.Focus()
                End If
                L_ctlFocus = Nothing

            Catch ex As Exception
                'フォーカス設定などに失敗した場合は無視
            End Try

            ' The error is shown after Show so the message box appears over a visible form.
            If L_sERR <> "" Then
                Me.Show()
                MessageBox.Show(L_sERR, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub
#End Region

#Region "EnabledChanged"
    ''' <summary>
    ''' SearchData disables the form and the search's completion re-enables it, so this handler
    ''' switches the wait cursor and the progress animation with the busy state.
    ''' </summary>
    Private Sub ReceiptSelectForm_EnabledChanged(sender As Object, e As EventArgs) Handles Me.EnabledChanged
        If Me.Enabled Then
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
        Else
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()
        End If
    End Sub
#End Region

#Region "Form_KeyDown"
    ''' <summary>
    ''' Each key acts only while its button is enabled and first moves focus to that button, so
    ''' disabled buttons also block their keys.
    ''' </summary>
    Private Sub ReceiptSelectForm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        '-------------------------------------------------------------------------------
        '   ガイダンスの一覧にない機能
        '   Alt+A:全選択
        '   Alt+C:全解除
        '-------------------------------------------------------------------------------
        Select Case e.KeyCode
            Case Keys.F1        '検索実行
                If btnSearch.Enabled Then
                    e.Handled = True
                    btnSearch.Focus()
                    SearchData()
                End If

            Case Keys.A         '全選択
                If e.Alt And btnAll.Enabled Then
                    e.Handled = True
                    btnAll.Focus()
                    SelectRowsAllOrNone(True)
                End If

            Case Keys.C         '全解除
                If e.Alt And btnNone.Enabled Then
                    e.Handled = True
                    btnNone.Focus()
                    SelectRowsAllOrNone(False)
                End If

            Case Keys.F5
                If btnOk.Enabled Then
                    e.Handled = True
                    btnOk.Focus()
                    SubOkSyori()
                End If

            Case Keys.Escape
                If btnCancel.Enabled Then
                    e.Handled = True
                    btnCancel.Focus()
                    Me.Close()
                End If
        End Select
    End Sub
#End Region

#Region "Form_FormClosing"
    ''' <summary>
    ''' Frees the dataset, then saves column widths and window state and position. Every exception
    ''' is swallowed so closing can never be blocked.
    ''' </summary>
    Private Sub ReceiptSelectForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            'データテーブルの破棄
            If m_ds IsNot Nothing Then
                m_ds.Dispose()
                m_ds = Nothing
            End If

            'ユーザー情報の保存
            SaveColWidth()

            'ウィンドウ状態保存
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name,
                         "WindowState", CStr(Me.WindowState))
            'フォーム左端位置保存
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name,
                         "GamenLeft", CStr(Me.Left))
            'フォーム上端位置保存
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name,
                         "GamenTop", CStr(Me.Top))
            'フォーム幅（サイズ）保存
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name,
                         "GamenWidth", CStr(Me.Width))
            'フォーム高さ（サイズ）保存
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name,
                         "GamenHeight", CStr(Me.Height))
        Catch ex As Exception

        End Try
    End Sub
#End Region

#End Region

#Region "Form共通イベントハンドラ"

    '使用するテキストボックスなどに設定するイベントハンドラ
    'GotFocus

#Region "GotFocus"
    '-------------------------------------------------------------------------------
    '   機能：コントロールのデフォルトのイベントが発生する前に発生する
    '   備考：テキストボックスクリック時に内容を全選択するために使用する
    '-------------------------------------------------------------------------------
    Private Sub NrmCtl_GotFocus(sender As Object, e As EventArgs) Handles txtDenYmd_Fr.GotFocus, txtDenYmd_To.GotFocus
        ' For a date box that holds a value, selects two characters starting at position 4 instead
        ' of the whole text, for the reason the existing comment gives.
        Dim L_strCtlType As String

        'テキストボックスの型取得
        L_strCtlType = TypeName(sender)

        Select Case L_strCtlType
            Case "Ctl_GcColorDate"
                With (DirectCast(sender, Ctl_GcColorDate))
                    'データがある場合 Sクリック時に表示されるリストが消えてしまうため
                    If Not IsNothing(.Value) Then
                        .SelectionStart = 4
                        .SelectionLength = 2
                    End If
                End With
        End Select
    End Sub
#End Region

#Region "KeyDown"

    ''' <summary>
    ''' Backspace or Delete resets an editable combo to its first item and marks it Modified. While
    ''' the list is dropped down, the keys are left alone.
    ''' </summary>
    Private Sub cboUnEditableFirstBlank_KeyDown(sender As Object, e As KeyEventArgs)
        '使用する全てのコンボボックスに設定するイベントハンドラ
        Dim L_nKey As Windows.Forms.Keys

        If CtlDef.GetCustomControlIsDroppedDown(sender) Then
            Exit Sub
        End If

        L_nKey = e.KeyCode

        If L_nKey = Keys.Back OrElse
           L_nKey = Keys.Delete Then

            ' The key is consumed even when the combo is disabled, read-only or already on item 0.
            e.Handled = True
            With (DirectCast(sender, Ctl_GcColorCombo))
                If .Enabled AndAlso
                   Not .ReadOnly Then
                    ''編集不可なコンボのスペースキー対応
                    If .SelectedIndex <> 0 Then
                        .SelectedIndex = 0
                        .Modified = True
                    End If
                End If
            End With
        End If
    End Sub
#End Region

#End Region

#Region "コントロールイベントハンドラ"

#Region "検索ボタン"
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        SearchData()
    End Sub
#End Region

#Region "スプレッド"

    ''' <summary>
    ''' Any visible column resized below C_DISPCOL_WIDTH_MIN is set back to that width; hidden
    ''' columns are not checked.
    ''' </summary>
    Private Sub ResultSpread_ColumnWidthChanged(sender As Object, e As FarPoint.Win.Spread.ColumnWidthChangedEventArgs)
        With (spd1_Main)
            For Each L_ChgRange As ColumnWidthChangeExtents In e.ColumnList
                For Cnt As Integer = L_ChgRange.FirstColumn To L_ChgRange.LastColumn
                    With (.Columns(Cnt))
                        If .Visible Then
                            '幅が最小幅を下回った場合
                            If .Width < C_DISPCOL_WIDTH_MIN Then
                                .Width = C_DISPCOL_WIDTH_MIN
                            End If
                        End If
                    End With
                Next
            Next
        End With
    End Sub

    ''' <summary>
    ''' Every selection change recomputes the totals.
    ''' </summary>
    Private Sub ResultSpread_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles ResultSpread.SelectionChanged
        RefreshTotal()
    End Sub

#End Region

#Region "全選択/全解除"
    Private Sub btnAll_Click(sender As Object, e As EventArgs) Handles btnAll.Click
        SelectRowsAllOrNone(True)
    End Sub

    Private Sub btnNone_Click(sender As Object, e As EventArgs) Handles btnNone.Click
        SelectRowsAllOrNone(False)
    End Sub
#End Region

#Region "OK/キャンセル"
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        SubOkSyori()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
#End Region

#End Region

#Region "サブ処理"

#Region "SetNrmCtlProperty"
    ''' <summary>
    ''' Sets the date range limits on both date boxes and caps the staff code at 4 characters.
    ''' </summary>
    Private Sub SetNrmCtlProperty()

        '売上日
        With (txtDenYmd_Fr)
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With
        With (txtDenYmd_To)
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With

        txtTanCd.MaxLength = 4
    End Sub
#End Region

#Region "SelectRowsAllOrNone"
    ''' <summary>
    ''' True replaces the selection with one block covering every row and column; False clears it.
    ''' Either way the totals are refreshed.
    ''' </summary>
    Private Sub SelectRowsAllOrNone(ByVal PI_Select As Boolean)
        Dim L_sERR As String = ""

        Try
            With (spd1_Main)
                If PI_Select Then
                    .Models.Selection.ClearSelection()

                    ' The guard prevents adding a zero-row block when the sheet is empty.
                    If .RowCount > 0 Then
                        .Models.Selection.AddSelection(0, 0, .RowCount, .ColumnCount)
                    End If
                Else
                    .Models.Selection.ClearSelection()
                End If
            End With

            RefreshTotal()

        Catch ex As Exception
            L_sERR = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            If L_sERR <> "" Then
                MessageBox.Show(L_sERR, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub
#End Region

#Region "Shortcut"
    ''' <summary>
    ''' Returns 0 on success and -255 on failure, with the text in PO_ErrMsg. Like the other
    ''' functions here, the result starts at -255 and becomes 0 only on the last line of the Try. An
    ''' empty key list is passed to CtlDef.SetShortcuts.
    ''' </summary>
    Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer
        SetShortcutsAll = -255
        Dim ary As New List(Of String)
        Try
            PO_ErrMsg = ""

            ary.Clear()
            CtlDef.SetShortcuts(Me, GcShortcut1, ary.ToArray, True)

            SetShortcutsAll = 0
        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod.Name
        End Try
    End Function
#End Region

#Region "SpdInitialize"
    ''' <summary>
    ''' Configures the sheet for whole-row multi-selection with no editing, fixed row heights and
    ''' resizable data columns, and leaves it unbound and empty until the first search.
    ''' </summary>
    Private Function SpdInitialize(ByRef PO_ErrMsg As String) As Integer
        SpdInitialize = -255

        Try
            PO_ErrMsg = ""

            'タブストリップポリシー
            ResultSpread.TabStripPolicy = TabStripPolicy.Always
            ResultSpread.Dock = DockStyle.Fill

            SpdComm.SetFocusIndicator(ResultSpread)
            SpdComm.ChangeInputmap(ResultSpread)

            With (spd1_Main)
                'シート列ヘッダーフリー
                .Columns(-1).Resizable = True
                '行ヘッダーフリー
                .RowHeader.Columns(-1).Resizable = False
                'シート行ヘッダー行幅
                .Rows.Default.Height = 20
                '行ヘッダーフリー
                .Rows(-1).Resizable = False
                '列ヘッダー行幅フリー
                .ColumnHeader.Rows(-1).Resizable = False

                '範囲選択に切り替え
                ResultSpread.SelectionBlockOptions = SelectionBlockOptions.Rows

                '入力モードを解除
                .OperationMode = OperationMode.ExtendedSelect

                'シート内のセルが複数選択できるようにする
                .AutoGenerateColumns = False             'デザイナーで設定した列のみ使用
                .DataAutoCellTypes = False               'データのタイプを自動的に判別しない
                .DataAutoSizeColumns = False             '列幅を自動的に調整しない   

                ' Binding each column's DataField to its enum name ties columns to query aliases:
                ' column 2 binds DEN_YMD_Dsp and column 8 binds LINE1_HIN_NM.
                .ColumnCount = colIdx.ColCnt
                For i As Integer = 0 To colIdx.ColCnt - 1
                    .Columns(i).DataField = CType(i, colIdx).ToString
                Next

                ' The sheet starts with no source and no rows, so RefreshTotal finds no selection
                ' before the first search.
                .DataSource = Nothing
                .RowCount = 0

            End With

            SpdInitialize = 0
        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod.Name
        End Try
    End Function
#End Region

#Region "RestoreColWidth"
    '-------------------------------------------------------------------------------
    '   機能：列幅復元
    '-------------------------------------------------------------------------------
    Private Sub RestoreColWidth()
        ' Reads ColWidth_<column name> for each visible column and applies it only when it is
        ' numeric and at least 5. A saved "3" keeps the designer width; a saved "120" is applied.
        Dim L_sERR As String = ""
        Dim L_sINI As String = ""

        Try

            For i As Integer = 0 To colIdx.ColCnt - 1
                With (spd1_Main.Columns(i))
                    If .Visible Then
                        '列幅復元
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name,
                                        "ColWidth_" & CType(i, colIdx).ToString, L_sINI) = 0 AndAlso
                           IsNumeric(L_sINI) Then
                            If CInt(L_sINI) >= C_DISPCOL_WIDTH_MIN Then
                                .Width = CInt(L_sINI)
                            End If
                        End If
                    End If
                End With
            Next

        Catch ex As Exception
            L_sERR = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            If L_sERR <> "" Then
                MessageBox.Show(L_sERR, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub
#End Region

#Region "SaveColWidth"
    '-------------------------------------------------------------------------------
    '   機能：列幅保存
    '-------------------------------------------------------------------------------
    Private Sub SaveColWidth()
        ' Saves every column, hidden ones included, with no Try. An exception here falls into
        ' FormClosing's Catch and skips the window-state saves that follow.
        For i As Integer = 0 To colIdx.ColCnt - 1
            '列幅保存
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name,
                         "ColWidth_" & CType(i, colIdx).ToString,
                         CStr(spd1_Main.Columns(i).Width))
        Next
    End Sub
#End Region

#Region "SetNumericLabelText"
    ''' <summary>
    ''' Negative numbers turn the label red and others black. A non-numeric value leaves the text
    ''' empty. The foreign-currency total uses KIN_KETA decimal places: KIN_KETA 2 gives "#,##0.00",
    ''' so 1234.5 shows "1,234.50". The yen total uses "#,##0", so 1234.6 shows "1,235".
    ''' </summary>
    Private Sub SetNumericLabelText(ByVal PI_Label As System.Windows.Forms.Label,
                                    ByVal PI_Value As Object)
        If PI_Label IsNot Nothing Then
            With (PI_Label)
                If IsNumeric(PI_Value) AndAlso
                   CDec(PI_Value) < 0 Then
                    .ForeColor = Color.Red
                Else
                    .ForeColor = Color.Black
                End If

                .Text = ""
                If IsNumeric(PI_Value) Then
                    If PI_Label.Name = lblUriGokei_Gaika.Name Then
                        Dim L_sFormat As String = "#,##0"
                        ' Relies on CurrencyCombo having a valid selected index into CurrencyList.
                        With (CurrencyList(CurrencyCombo.SelectedIndex))
                            If .KIN_KETA > 0 Then
                                L_sFormat = L_sFormat & "." & New String("0"c, .KIN_KETA)
                            End If
                        End With
                        .Text = Format(CDec(PI_Value), L_sFormat)
                    Else
                        .Text = Format(CDec(PI_Value), "#,##0")
                    End If
                End If
            End With
        End If
    End Sub
#End Region

#Region "ErrCheck_Joken"
    ''' <summary>
    ''' Returns 0 when the conditions are valid. Otherwise it returns -255 with a message and, for a
    ''' bad range, the control to focus. It trims the staff code in place so MakeSqlRead and
    ''' SubOkSyori see the trimmed text.
    ''' </summary>
    Private Function ErrCheck_Joken(ByRef PO_FocusCtl As System.Windows.Forms.Control, ByRef PO_ErrMsg As String) As Integer
        ErrCheck_Joken = -255
        Try
            PO_FocusCtl = Nothing
            PO_ErrMsg = ""

            With (txtTanCd)
                .Text = .Text.Trim
            End With

            ' The dates are compared as strings, which orders them correctly only while both texts
            ' share one zero-padded, year-first layout. If either box is blank, the check is
            ' skipped.
            If Trim(txtDenYmd_Fr.Text) <> "" AndAlso
               Trim(txtDenYmd_To.Text) <> "" AndAlso
               txtDenYmd_Fr.Text > txtDenYmd_To.Text Then
                PO_ErrMsg = "売上日の範囲指定が不正です。"
                PO_FocusCtl = txtDenYmd_To
                Exit Function
            End If

            ErrCheck_Joken = 0
        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod.Name
        End Try
    End Function
#End Region

#Region "SearchData"
    ''' <summary>
    ''' Disables the form and empties the sheet, then validates, builds the SQL, replaces m_ds and
    ''' starts the worker. On any early exit, Finally restores the form, focuses the control at
    ''' fault and shows the message.
    ''' </summary>
    Private Sub SearchData()
        Dim L_sERR As String = ""
        Dim L_ctlFocus As System.Windows.Forms.Control = Nothing
        Dim L_bBgRun As Boolean = False

        Try
            Me.Enabled = False
            ' Emptying the sheet first means a failed search never leaves old rows that no longer
            ' match m_ds.
            spd1_Main.RowCount = 0

            'エラーチェック
            If ErrCheck_Joken(L_ctlFocus, L_sERR) <> 0 Then
                Exit Sub
            End If

            'sql作成
            If MakeSqlRead(m_sSql, L_sERR) <> 0 Then
                Exit Sub
            End If

            ' The previous dataset is disposed before a fresh one is created for the worker to
            ' fill.
            If m_ds IsNot Nothing Then
                m_ds.Dispose()
                m_ds = Nothing
            End If
            m_ds = New System.Data.DataSet

            ' RunWorkerAsync throws if the worker is still busy. The disabled form keeps the
            ' search button and keys from starting a second search meanwhile.
            SearchWorker.RunWorkerAsync()
            ' Once the worker is running, cleanup and re-enabling belong to RunWorkerCompleted, so
            ' Finally skips them.
            L_bBgRun = True

        Catch ex As Exception
            L_sERR = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            ' Without a running worker, the form would otherwise stay disabled, so this path
            ' resets state and re-enables it.
            If L_bBgRun = False Then
                Try
                    spd1_Main.RowCount = 0

                    m_ds = Nothing
                    m_sSql = ""

                    btnOk.Enabled = False
                Catch ex As Exception
                    '無視する
                End Try
                Me.Enabled = True

                Try
                    If L_ctlFocus IsNot Nothing AndAlso
                       L_ctlFocus.Enabled Then
                        L_ctlFocus.Focus()
                    End If
                    L_ctlFocus = Nothing
                Catch ex As Exception
                    '無視する
                End Try
                If L_sERR <> "" Then
                    MessageBox.Show(L_sERR, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End If
        End Try
    End Sub
#End Region

#Region "MakeSqlRead"
    ''' <summary>
    ''' Builds one WHERE fragment and reuses it in the two aggregate subqueries and the outer query,
    ''' so the totals cover only slips that pass the same filters. Returns 0 with the SQL, or -255
    ''' with a message.
    ''' </summary>
    Private Function MakeSqlRead(ByRef PO_Sql As String, ByRef PO_ErrMsg As String) As Integer
        MakeSqlRead = -255

        Dim L_Sb As New Text.StringBuilder
        Dim L_strWhere As String = ""

        Try
            PO_Sql = ""
            PO_ErrMsg = ""

            'where句作成
            L_Sb.Length = 0
            ' Each clause ends in AND except the company clause, so that clause must stay last.
            L_Sb.AppendLine(" D11.GENKAKE_FL = 1 AND ")
            L_Sb.AppendLine(" D11.SEQSK_CD = '" & g_UriDenSelect.Seqsk.CD.Trim & "' AND ")
            If Trim(txtDenYmd_Fr.Text) <> "" Then
                L_Sb.AppendLine(" D11.DEN_YMD >= '" & txtDenYmd_Fr.Text & "' AND ")
            End If

            If Trim(txtDenYmd_To.Text) <> "" Then
                L_Sb.AppendLine(" D11.DEN_YMD <= '" & txtDenYmd_To.Text & "' AND ")
            End If

            If Trim(txtTanCd.Text) <> "" Then
                ' Single quotes in the staff code are doubled for the SQL literal.
                L_Sb.AppendLine(" D11.TAN_CD = '" & Replace(Trim(txtTanCd.Text), "'", "''") & "' AND ")
            End If

            ' The currency code comes from the CurrencyList entry at the combo's index.
            L_Sb.AppendLine(" D11.TUKA_CD = '" & CurrencyList(CurrencyCombo.SelectedIndex).TUKA_CD & "' AND ")

            L_Sb.AppendLine(" D11.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

            L_strWhere = L_Sb.ToString

            L_Sb.Length = 0
            L_Sb.AppendLine("SELECT ")

            L_Sb.AppendLine(" D11.KAISYA_CD, ")
            L_Sb.AppendLine(" D11.DATA_NO, ")
            L_Sb.AppendLine(" D11.DEN_YMD, ")
            ' Turns an 8-character DEN_YMD into a slashed display date: '20240510' becomes
            ' '2024/05/10'.
            L_Sb.AppendLine(" (SUBSTRING(D11.DEN_YMD, 1, 4) + '/' + ")
            L_Sb.AppendLine("  SUBSTRING(D11.DEN_YMD, 5, 2) + '/' + ")
            L_Sb.AppendLine("  SUBSTRING(D11.DEN_YMD, 7, 2)) AS DEN_YMD_Dsp, ")
            L_Sb.AppendLine(" D11.DEN_NO, ")
            L_Sb.AppendLine(" D11.TUKA_CD, ")
            L_Sb.AppendLine(" D11.RATE, ")
            L_Sb.AppendLine(" D11.CNTER, ")
            L_Sb.AppendLine(" D12_G.LINE_CNT, ")
            L_Sb.AppendLine(" D12_G.DENPYO_KIN_YEN, ")
            L_Sb.AppendLine(" D12_G.DENPYO_KIN_GAIKA, ")

            ' No clearing total, or a zero total, gives blank. A clearing total equal to the yen
            ' total gives '済', and anything else gives '一部'. For example, a yen total of 10000
            ' with 4000 cleared gives '一部'.
            L_Sb.AppendLine(" (CASE ")
            L_Sb.AppendLine("   WHEN (D16_G.DENPYO_KESI_KIN IS NULL) THEN '' ")
            L_Sb.AppendLine("   WHEN (D16_G.DENPYO_KESI_KIN = 0) THEN '' ")
            L_Sb.AppendLine("   WHEN (D12_G.DENPYO_KIN_YEN = D16_G.DENPYO_KESI_KIN) THEN '済' ")
            L_Sb.AppendLine("   ELSE '一部' ")
            L_Sb.AppendLine("  END) AS KESI_KBN, ")

            L_Sb.AppendLine(" ISNULL(D12_L1.HIN_NM1, '') AS LINE1_HIN_NM ")


            L_Sb.AppendLine("FROM ")
            L_Sb.AppendLine(" D11_URI_HD AS D11 ")

            ' Inner join, so slips without body rows do not appear.
            L_Sb.AppendLine(" INNER JOIN ")
            L_Sb.AppendLine("  (")
            L_Sb.AppendLine()
            L_Sb.AppendLine("--- 売上ボディ_集計 ")

            L_Sb.AppendLine("SELECT ")
            L_Sb.AppendLine(" D11.KAISYA_CD, D11.DATA_NO, ")
            L_Sb.AppendLine(" (CASE ")
            ' When TAX_PROC_FL is 1 or 3, one body row is not counted: 4 rows give LINE_CNT 3.
            L_Sb.AppendLine("   WHEN D11.TAX_PROC_FL IN (1, 3) THEN COUNT(D12.MEI_SEQ) - 1 ")
            L_Sb.AppendLine("   ELSE COUNT(D12.MEI_SEQ) ")
            L_Sb.AppendLine("  END) AS LINE_CNT, ")
            ' The yen amount per slip is the sum of ZEIOFF plus IKKATUZEI over its body rows.
            L_Sb.AppendLine(" SUM(D12.ZEIOFF + D12.IKKATUZEI) AS DENPYO_KIN_YEN, ")
            L_Sb.AppendLine(" SUM(D12.GAI_KIN) AS DENPYO_KIN_GAIKA ")
            L_Sb.AppendLine("FROM ")
            L_Sb.AppendLine(" D11_URI_HD AS D11 ")

            L_Sb.AppendLine(" INNER JOIN D12_URI_BD AS D12 ON ")
            L_Sb.AppendLine("  (D11.KAISYA_CD = D12.KAISYA_CD AND ")
            L_Sb.AppendLine("   D11.DATA_NO = D12.DATA_NO) ")

            L_Sb.AppendLine("WHERE ")
            L_Sb.AppendLine(L_strWhere)

            L_Sb.AppendLine("GROUP BY ")
            L_Sb.AppendLine(" D11.KAISYA_CD, D11.DATA_NO, D11.TAX_PROC_FL ")

            L_Sb.AppendLine()
            L_Sb.AppendLine("  ) AS D12_G ON ")
            L_Sb.AppendLine("  (D11.KAISYA_CD = D12_G.KAISYA_CD AND ")
            L_Sb.AppendLine("   D11.DATA_NO = D12_G.DATA_NO) ")

            ' Left join, so slips with no clearing rows stay in the result with a null total,
            ' which the CASE above maps to blank.
            L_Sb.AppendLine(" LEFT JOIN ")
            L_Sb.AppendLine("  (")
            L_Sb.AppendLine()
            L_Sb.AppendLine("--- 売上消込データ_集計 ")
            L_Sb.AppendLine("SELECT ")
            L_Sb.AppendLine(" D11.KAISYA_CD, D11.DATA_NO, ")
            ' Sums every clearing row of the slip, whatever receipt it belongs to.
            L_Sb.AppendLine(" SUM(D16.KESI_KIN) AS DENPYO_KESI_KIN ")
            L_Sb.AppendLine("FROM ")
            L_Sb.AppendLine(" D11_URI_HD AS D11 ")

            L_Sb.AppendLine(" INNER JOIN D16_URI_KESI AS D16 ON ")
            L_Sb.AppendLine("  (D11.KAISYA_CD = D16.KAISYA_CD AND ")
            L_Sb.AppendLine("   D11.DATA_NO = D16.DATA_NO) ")

            L_Sb.AppendLine("WHERE ")
            L_Sb.AppendLine(L_strWhere)

            L_Sb.AppendLine("GROUP BY ")
            L_Sb.AppendLine(" D11.KAISYA_CD, D11.DATA_NO ")

            L_Sb.AppendLine()
            L_Sb.AppendLine("  ) AS D16_G ON ")
            L_Sb.AppendLine("  (D11.KAISYA_CD = D16_G.KAISYA_CD AND ")
            L_Sb.AppendLine("   D11.DATA_NO = D16_G.DATA_NO) ")

            L_Sb.AppendLine(" LEFT JOIN D12_URI_BD AS D12_L1 ON ")
            L_Sb.AppendLine("  (D11.KAISYA_CD = D12_L1.KAISYA_CD AND ")
            L_Sb.AppendLine("   D11.DATA_NO = D12_L1.DATA_NO AND ")
            L_Sb.AppendLine("   D12_L1.LINE_NO = 1) ")

            ' Anti-join: only clearing rows belonging to other receipts match here.
            L_Sb.AppendLine(" LEFT JOIN D16_URI_KESI AS D16_Other ON ")
            L_Sb.AppendLine("  (D11.KAISYA_CD = D16_Other.KAISYA_CD AND ")
            L_Sb.AppendLine("   D11.DATA_NO = D16_Other.DATA_NO AND ")
            L_Sb.AppendLine("   D16_Other.NYUKN_DATA_NO <> " & CStr(m_nTargetNykDataNo) & ") ")

            L_Sb.AppendLine("WHERE ")
            ' Keeps slips with no such match. With target receipt 100, a slip cleared only by
            ' receipt 100 stays, while a slip that also has a row for receipt 101 is dropped.
            L_Sb.AppendLine(" D16_Other.DATA_NO IS NULL AND ")
            L_Sb.AppendLine(L_strWhere)

            ' This order becomes the sheet row order, which the row-index lookups into m_ds depend
            ' on.
            L_Sb.AppendLine("ORDER BY ")
            L_Sb.AppendLine(" D11.DEN_YMD ASC, D11.DATA_NO ASC ")

            PO_Sql = L_Sb.ToString

            MakeSqlRead = 0
        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod.Name
        End Try
    End Function
#End Region

#Region "RefreshTotal"
    ''' <summary>
    ''' Adds up the yen and foreign amounts of every selected row and writes both labels. With no
    ''' selection both totals are 0.
    ''' </summary>
    Private Sub RefreshTotal()
        Dim L_sERR As String = ""
        Dim L_decKin_Uri_Yen As Decimal = 0
        Dim L_decKin_Uri_Gaika As Decimal = 0

        Try
            With (spd1_Main)
                For Each L_Range As FarPoint.Win.Spread.Model.CellRange In .GetSelections
                    ' A range with Row 2 and RowCount 3 covers rows 2, 3 and 4.
                    For RowIdx As Integer = L_Range.Row To L_Range.Row + L_Range.RowCount - 1
                        ' The sheet row index is used directly as the index into m_ds.Tables(0).
                        With (m_ds.Tables(0).Rows(RowIdx))
                            L_decKin_Uri_Yen = L_decKin_Uri_Yen + CDec(.Item("DENPYO_KIN_YEN"))
                            L_decKin_Uri_Gaika = L_decKin_Uri_Gaika + CDec(.Item("DENPYO_KIN_GAIKA"))
                        End With
                    Next RowIdx
                Next L_Range
            End With

            SetNumericLabelText(lblUriGokei_Yen, L_decKin_Uri_Yen)
            SetNumericLabelText(lblUriGokei_Gaika, L_decKin_Uri_Gaika)

        Catch ex As Exception
            L_sERR = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            If L_sERR <> "" Then
                MessageBox.Show(L_sERR, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub
#End Region

#Region "OK処理"
    ''' <summary>
    ''' Copies the filters, totals and selected slips into g_UriDenSelect, sets IsOkClick and
    ''' closes. On an exception, SelLst may be left partly filled and IsOkClick is not set by this
    ''' call.
    ''' </summary>
    Private Sub SubOkSyori()
        Dim L_sERR As String = ""
        Dim L_udtUriDen As typUriDen = Nothing

        Try
            ' SelLst is rebuilt from scratch, so slips deselected in this session are dropped.
            g_UriDenSelect.SelLst.Clear()

            With g_UriDenSelect
                .UriYmd_Fr = txtDenYmd_Fr.Text
                .UriYmd_To = txtDenYmd_To.Text
                .UriTanCd = txtTanCd.Text

                .TUKA_CD = CurrencyList(CurrencyCombo.SelectedIndex).TUKA_CD
                ' The totals are parsed back from the label text, so they carry the displayed
                ' rounding: a yen total of 1234.6 is stored as 1235.
                .UriGokei_Yen = CDec(lblUriGokei_Yen.Text)
                .UriGokei_Gaika = CDec(lblUriGokei_Gaika.Text)
            End With

            With (spd1_Main)
                For Each L_Range As FarPoint.Win.Spread.Model.CellRange In .GetSelections
                    For RowIdx As Integer = L_Range.Row To L_Range.Row + L_Range.RowCount - 1
                        ' DATA_NO and CNTER are read from the result row at the same index as the
                        ' selected sheet row.
                        L_udtUriDen.DATA_NO = CInt(m_ds.Tables(0).Rows(RowIdx).Item("DATA_NO"))
                        L_udtUriDen.CNTER = CInt(m_ds.Tables(0).Rows(RowIdx).Item("CNTER"))
                        g_UriDenSelect.SelLst.Add(L_udtUriDen)
                    Next RowIdx
                Next L_Range
            End With

            ' Only this path sets IsOkClick; Cancel and Escape close without touching it or
            ' SelLst.
            g_UriDenSelect.IsOkClick = True

            Me.Close()

        Catch ex As Exception
            L_sERR = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            If L_sERR <> "" Then
                MessageBox.Show(L_sERR, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub


#End Region

#End Region

#Region "バックグラウンド処理"

#Region "SearchWorker_DoWork"
    ''' <summary>
    ''' Runs on the worker thread. It touches no controls, only m_sSql, m_ds and m_sBgErrMsg. Ok and
    ''' Inv are passed through as the result; any other outcome keeps Err and records a message.
    ''' </summary>
    Private Sub SearchWorker_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles SearchWorker.DoWork
        Try
            ' Starting from Err means any path that does not reach Ok or Inv reports failure.
            e.Result = Com01Def.Com01Err.Err
            m_sBgErrMsg = ""

            Select Case FK01.gcnnMain.ExecuteAdapter(m_sSql,
                                                m_ds, "")
                Case Com01Def.Com01Err.Ok
                    e.Result = Com01Def.Com01Err.Ok

                Case Com01Def.Com01Err.Inv
                    e.Result = Com01Def.Com01Err.Inv

                Case Else
                    m_sBgErrMsg = "データの読み込みに失敗しました。"
            End Select

        Catch ex As Exception
            m_sBgErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod.Name
        End Try
    End Sub
#End Region

#Region "SearchWorker_ProgressChanged"
    Private Sub SearchWorker_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles SearchWorker.ProgressChanged

    End Sub
#End Region

#Region "SearchWorker_RunWorkerCompleted"
    ''' <summary>
    ''' Runs back on the UI thread. It binds the result, reselects slips already in SelLst,
    ''' refreshes the totals and enables OK. Finally resets state on failure, re-enables the form,
    ''' moves focus and shows any error.
    ''' </summary>
    Private Sub SearchWorker_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles SearchWorker.RunWorkerCompleted
        Dim L_sERR As String = ""
        Dim L_bDisp As Boolean = False

        Try
            ' A result of -255 is treated as failure: the worker's message is shown, or a generic
            ' one when the worker left none.
            If CInt(e.Result) = -255 Then
                If Not m_sBgErrMsg = "" Then
                    L_sERR = m_sBgErrMsg
                Else
                    L_sERR = "バックグラウンド処理でエラーが発生しました。"
                End If
                Exit Sub
            End If

            ' Columns pick their values through the DataField names set in SpdInitialize.
            spd1_Main.DataSource = m_ds

            If m_ds.Tables(0).Rows.Count > 0 Then
                For RowIdex As Integer = 0 To m_ds.Tables(0).Rows.Count - 1
                    With (m_ds.Tables(0).Rows(RowIdex))
                        'チェック
                        For i As Integer = 0 To g_UriDenSelect.SelLst.Count - 1
                            ' A row whose DATA_NO is in SelLst from an earlier OK is selected
                            ' again, so reopening shows the previous picks.
                            If CInt(.Item("DATA_NO")) = g_UriDenSelect.SelLst(i).DATA_NO Then
                                With (spd1_Main)
                                    .Models.Selection.AddSelection(RowIdex, 0, 1, .ColumnCount)
                                End With
                                ' One match is enough; the scan moves on to the next row.
                                Exit For
                            End If
                        Next i
                    End With
                Next RowIdex
            End If

            RefreshTotal()
            ' OK becomes available only after a successful load, even when no rows were returned.
            btnOk.Enabled = True

            L_bDisp = True

        Catch ex As Exception
            L_sERR = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            Try
                ' On failure, the sheet and the search state are cleared so that no totals or OK
                ' can act on a stale dataset.
                If L_bDisp = False Then
                    spd1_Main.RowCount = 0

                    m_ds = Nothing
                    m_sSql = ""

                    btnOk.Enabled = False
                End If
            Catch ex As Exception
                '無視する
            End Try

            ' Re-enabling the form fires EnabledChanged, which ends the wait cursor and the
            ' animation.
            Me.Enabled = True
            Me.Show()

            Try
                ' Focus goes to the grid when it has rows, otherwise to the first tabbable control
                ' after pnlJoken.
                If spd1_Main.RowCount > 0 Then
                    ResultSpread.Focus()
                Else
                    Me.SelectNextControl(pnlJoken, True, True, True, True)
                    Me.ActiveControl.Focus()
                End If
            Catch ex As Exception
                '無視する
            End Try

            ' The message is shown after the form is enabled and visible, so it does not sit over
            ' a disabled form.
            If L_sERR <> "" Then
                MessageBox.Show(L_sERR, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub
#End Region
#End Region

End Class
