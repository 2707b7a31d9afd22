' Runs a modal search-and-select dialog built around the spd1 grid. The constructor stores the
' initial conditions and then calls MyInitialize, which reads those conditions to pick single-row
' or multi-row selection, show or hide optional buttons and the log column, fill three combos and
' set the default search date. The first Load restores column widths and window geometry from an
' ini section and may search at once; later Loads repeat the last search. A user close only hides
' the form and remembers the selected row, while Disposed releases the dataset and writes the
' layout back. Function keys and Alt shortcuts call the same routines as the buttons.
Option Strict On
Imports System.Reflection
Imports FarPoint.Win.Spread

Partial Public Class PaymentSlipSearchForm
    Inherits System.Windows.Forms.Form

#Region " 作業変数領域 "

    ''' <summary>
    ''' Default start of the first date condition, in yyyyMMdd form; MyInitialize sets it to the
    ''' first day of the month before the server's current month.
    ''' </summary>
    Private m_sSearchYmd_1_Def As String = ""
    ''' <summary>
    ''' Default end of the first date condition; MyInitialize leaves it empty, so the range has no
    ''' upper bound.
    ''' </summary>
    Private m_sSearchYmd_2_Def As String = ""
    Private m_nGrpJoken2Height_Disp As Integer = 150
    Private m_nGrpJoken2Height_Hide As Integer = 20
    ''' <summary>
    ''' Whether the second condition group is expanded. F8 and btnSyousai both flip it through
    ''' DispJoken2(Not m_IsDispJoken2), and the first Load applies its starting value of False.
    ''' </summary>
    Private m_IsDispJoken2 As Boolean = False

    ''' <summary>
    ''' Holds SQL text from a previous search. On a later Load, a non-empty value together with a
    ''' live _dataSet makes the form repeat that search.
    ''' </summary>
    Private m_sSql As String = ""
    ''' <summary>
    ''' Grid row remembered when the form is hidden instead of closed; -1 means no row was selected.
    ''' </summary>
    Private m_nSelectRowIdx As Integer = -1
    ''' <summary>
    ''' True until the first Load finishes, so one-time setup such as layout restore runs once and
    ''' later Loads take the re-search branch.
    ''' </summary>
    Private m_IsFirstCall As Boolean = True
    Private m_RefreshOnly_On_Knsk As Boolean = False
    ''' <summary>
    ''' Ini section used for layout settings; it stays empty until the first Load, and Disposed
    ''' saves settings only when it is set.
    ''' </summary>
    Private m_sIniSectionNm As String = ""
    Private m_sBgErrMsg As String = ""

#End Region

#Region " イベントプロシージャ "
#Region " ローカルイベントハンドラー "

    ''' <summary>
    ''' The initial conditions must be stored before MyInitialize runs, because it reads
    ''' CanMultiSelect, Default_LogData and CanUseDenpyoHyouji from them.
    ''' </summary>
    Public Sub New(ByVal PI_InitialCond As FK03Sha.gtypFK03ShaInitialCond)
        InitializeComponent()

        Dim sErrMsg As String = ""

        Try
            m_InitialCond = PI_InitialCond          '初期化条件を保存

            Call MyInitialize(sErrMsg)
        Catch ex As Exception
            ' Frame 0 of a new stack trace is the current method, so the message ends with its
            ' declaring type and method name.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            sErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name

        Finally
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME,
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' An initialization failure is shown to the user and also reported through
                ' DialogResult Abort.
                Me.DialogResult = DialogResult.Abort
            End If
        End Try
    End Sub

    ''' -----------------------------------------------------------------------
    ''' <summary>
    '''      フォーム初期化処理
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------
    Private Function MyInitialize(ByRef PO_ErrMsg As String) As Integer
        ' Stays -255 unless every step succeeds; each Exit Try jumps to the Return with the error
        ' text already in PO_ErrMsg.
        Dim iRtn As Integer = -255

        Try
            PO_ErrMsg = ""

#Region " スプレッド初期化 "

            ' Always shows the sheet tab strip, fills the client area, and lets the space key
            ' select a row.
            With spd1
                .TabStripPolicy = TabStripPolicy.Always
                .Dock = DockStyle.Fill
                Call SpdComm.SetFocusIndicator(spd1)                '選択行表示の設定
                Call SpdComm.ChangeInputmap(spd1)                   'スペースキーで行選択(イベント発生)
            End With

            With spd1_Main
                .Columns(-1).Resizable = True
                .RowHeader.Columns(-1).Resizable = False
                .Rows.Default.Height = 20
                .Rows(-1).Resizable = False
                .ColumnHeader.Rows(-1).Resizable = False
                ' Selection blocks cover whole rows, so GetSelection(0).Row in FormClosing yields
                ' a row index.
                spd1.SelectionBlockOptions = SelectionBlockOptions.Rows

                ' CanMultiSelect also decides whether the all/none buttons appear and how
                ' FormClosing records the selected row.
                If m_InitialCond.CanMultiSelect Then
                    .OperationMode = OperationMode.MultiSelect
                Else
                    .OperationMode = OperationMode.RowMode
                End If

                ' Columns are defined by hand rather than generated from the data. Each of the 11
                ' columns binds to the field named by the matching colIdx_FK03Sha value; for
                ' example, column 3 binds to CType(3, colIdx_FK03Sha).ToString(). The enum must
                ' therefore name values 0 through 10.
                .AutoGenerateColumns = False
                .DataAutoCellTypes = False
                .DataAutoSizeColumns = False
                .ColumnCount = 11
                For i As Integer = 0 To 10
                    .Columns(i).DataField = CType(i, FK03Sha.colIdx_FK03Sha).ToString()
                Next
                ' The grid starts empty until a search fills it.
                .DataSource = Nothing
                .RowCount = 0
            End With

#End Region

            '画面コントロール個別設定
            Call SetNrmCtlProperty()

            ' Shortcuts and each combo fill report failure through PO_ErrMsg, and the first
            ' failure ends initialization.
            If SetShortcutsAll(PO_ErrMsg) <> 0 Then
                Exit Try
            End If

            '== コンボセットにする ==

            '事業コンボセット
            If FK04.FK04_SetCombo_Jigyou(True, PO_ErrMsg, cboJigyou) < 0 Then
                Exit Try
            End If

            '伝区コンボセット
            If FK04.FK04_SetCombo_Denku_2(True, "3", "", PO_ErrMsg, cboDenku) < 0 Then
                Exit Try
            End If

            '口座コンボセット
            If FK04.FK04_SetCombo_Koza(True, PO_ErrMsg, cboKoza) < 0 Then
                Exit Try
            End If

            '== 初期値決定 ==

            '検索条件1_1:前月１日
            m_sSearchYmd_1_Def = Format(CDate(gcnnMain.GetSvrTime(False)), "yyyy/MM") + "/01"
            ' The first line pins the server date to the first of its month, and this line steps
            ' back one month. For example, a server time in March gives the first of February, and
            ' a server time in January gives the first of December of the previous year.
            m_sSearchYmd_1_Def = Format(DateAdd("m", -1, CDate(m_sSearchYmd_1_Def)), "yyyyMMdd")

            '検索条件1_2:なし
            m_sSearchYmd_2_Def = ""

            '検索条件ラジオボタン初期化
            Call InitJoken()

            '== LOGデータ関連　==

            If m_InitialCond.Default_LogData = 0 Then
                ' A Default_LogData of 0 hides the log panel, its title and grid column 0; any
                ' other value shows all three.
                lblLogData_Title.Visible = False
                With Me.pnlLogData
                    .Enabled = False
                    .Visible = False
                End With
                spd1_Main.Columns(0).Visible = False
            Else
                '通常
                lblLogData_Title.Visible = True
                With Me.pnlLogData
                    .Enabled = True
                    .Visible = True
                End With
                spd1_Main.Columns(0).Visible = True
            End If

            If m_InitialCond.CanMultiSelect = True Then
                btnAll.Visible = True
                btnNone.Visible = True
            Else
                btnAll.Visible = False
                btnNone.Visible = False
            End If

            If m_InitialCond.CanUseDenpyoHyouji = True Then
                btnDenpyo.Visible = True
            Else
                btnDenpyo.Visible = False
            End If

            ' F5, Enter on the grid, double-click and the button itself all check
            ' btnSelect.Enabled, so no row can be chosen while it stays disabled.
            btnSelect.Enabled = False   '選択ボタンは検索するまで押せない

            lblSrsrchTop.Text = ""
            iRtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name
        End Try

        Return iRtn
    End Function

    Private Sub PaymentSlipSearchForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim sErrMsg As String = ""
        Dim sValue As String = ""

        If m_IsFirstCall Then
            '== 初回のみ処理 ==
            m_sIniSectionNm = Me.Name & " <= " & Me.Owner.Name

            Call RestoreColWidth()          '列幅を復元

            ' A failure to shrink the panel is reported, but loading continues.
            If ShrinkJoken2Panel(sErrMsg) <> 0 Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME,
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            Call DispJoken2(m_IsDispJoken2)

            '== 位置復元 ==
            If Com05.Com05_IniGet(gstrMyPgIniFullPath, m_sIniSectionNm, "WindowState", sValue) = 0 AndAlso
            IsNumeric(sValue) Then
                ' The stored state is the integer of FormWindowState. A saved Minimized state is
                ' not restored; the form is placed at the top right instead. Maximized is restored
                ' as is. Normal restores each of the four size and position keys on its own,
                ' skipping any that is missing or not numeric.
                Select Case CInt(sValue)
                    Case FormWindowState.Minimized
                        Com09.COM09_LocateForm(Me, Com09.Com09_PosH.Right, Com09.Com09_PosV.Top)
                    Case FormWindowState.Maximized
                        Me.WindowState = FormWindowState.Maximized
                    Case Else
                        If Com05.Com05_IniGet(gstrMyPgIniFullPath, m_sIniSectionNm, "GamenLeft", sValue) = 0 AndAlso
                            IsNumeric(sValue) Then
                            Me.Left = CInt(sValue)
                        End If

                        If Com05.Com05_IniGet(gstrMyPgIniFullPath, m_sIniSectionNm, "GamenTop", sValue) = 0 AndAlso
                            IsNumeric(sValue) Then
                            Me.Top = CInt(sValue)
                        End If

                        If Com05.Com05_IniGet(gstrMyPgIniFullPath, m_sIniSectionNm, "GamenWidth", sValue) = 0 AndAlso
                            IsNumeric(sValue) Then
                            Me.Width = CInt(sValue)
                        End If

                        If Com05.Com05_IniGet(gstrMyPgIniFullPath, m_sIniSectionNm, "GamenHeight", sValue) = 0 AndAlso
                            IsNumeric(sValue) Then
                            Me.Height = CInt(sValue)
                        End If
                End Select
            Else
                'ここに来るのは、位置復元しようにも、iniファイルが消されている場合
                Com09.COM09_LocateForm(Me, Com09.Com09_PosH.Right, Com09.Com09_PosV.Top)
            End If

            ' When the global flag is Ari, the dialog searches as soon as it first opens.
            If gunyDENPYO_KENSAKU_INIT_ON = FKDef.genmKyokaKbn.Ari Then
                Call SearchData(False)
            End If

        Else
            '== 初回以外 ==
            If m_sSql <> "" AndAlso _dataSet IsNot Nothing Then
                ' A previous search exists, so it runs again with True. Without one, the same
                ' automatic-search rule as the first Load applies.
                Call SearchData(True)

            Else
                If gunyDENPYO_KENSAKU_INIT_ON = FKDef.genmKyokaKbn.Ari Then
                    Call SearchData(False)
                End If
            End If
        End If

        ' Cleared only after the whole handler runs, so every Load after the first takes the else
        ' branch.
        m_IsFirstCall = False

    End Sub 'PaymentSlipSearchForm_Load

    Private Sub PaymentSlipSearchForm_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.EnabledChanged
        ' Disabling the form shows a wait cursor and the progress animation, and enabling it
        ' restores both. Code can show a busy state just by toggling Enabled.
        If Me.Enabled Then
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
        Else
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()
        End If
    End Sub

    Private Sub PaymentSlipSearchForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Each key acts only when its button is enabled, focuses that button first, and marks the
        ' key handled. Hidden buttons such as btnAll in single-select mode therefore do not block
        ' their keys by visibility alone; only Enabled is checked.
        Select Case e.KeyCode
            Case Keys.F1
                If btnSearch.Enabled Then
                    e.Handled = True
                    btnSearch.Focus()
                    Call SearchData(False)
                End If
            Case Keys.F8
                If btnSyousai.Enabled Then
                    e.Handled = True
                    btnSyousai.Focus()
                    Call DispJoken2(Not m_IsDispJoken2)
                End If
            Case Keys.F10
                If btnDenpyo.Enabled Then
                    e.Handled = True
                    btnDenpyo.Focus()
                    Call DenpyoHyouji()
                End If
            Case Keys.A
                If e.Alt And btnAll.Enabled Then
                    e.Handled = True
                    btnAll.Focus()
                    Call SelectRowsAllOrNone(True)
                End If
            Case Keys.C
                If e.Alt And btnNone.Enabled Then
                    e.Handled = True
                    btnNone.Focus()
                    Call SelectRowsAllOrNone(False)
                End If
            Case Keys.F5
                If btnSelect.Enabled Then
                    e.Handled = True
                    btnSelect.Focus()
                    Call SelectData()
                End If
            Case Keys.Escape
                If btnCancel.Enabled Then
                    e.Handled = True
                    btnCancel.Focus()
                    Me.Close()
                End If
        End Select
    End Sub

    Private Sub PaymentSlipSearchForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Select Case e.CloseReason
            ' A close forced by the system, the owner, Task Manager or the MDI parent is let
            ' through unchanged.
            Case CloseReason.WindowsShutDown, CloseReason.FormOwnerClosing,
                 CloseReason.TaskManagerClosing, CloseReason.MdiFormClosing       '強制終了要因
                '強制終了許可

            Case Else
                ' Unless LetFormClose is True, a user close is cancelled and the form is hidden.
                ' The grid and dataset stay alive for the next Load.
                If FK03Sha.m_SansyoInfo.LetFormClose = False Then
                    'ユーザー時クローズは隠すのみ
                    With spd1_Main
                        '行番号保存
                        If m_InitialCond.CanMultiSelect Then
                            If .SelectionCount > 0 Then
                                ' In multi-select mode only the first selection block's row is
                                ' kept; in row mode the active row is kept.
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

                    e.Cancel = True
                    Me.Hide()

                End If
        End Select
    End Sub

    ''' <summary>
    ''' Errors are swallowed here, so a failed settings write never stops disposal.
    ''' </summary>
    Private Sub PaymentSlipSearchForm_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        Try
            If _dataSet IsNot Nothing Then
                _dataSet.Dispose()
                _dataSet = Nothing
            End If

            If m_sIniSectionNm <> "" Then
                Call SaveColWidth()
                ' The window state is stored as its integer value, which the Load handler reads
                ' back with CInt and compares with FormWindowState.
                Call Com05.Com05_IniSet(gstrMyPgIniFullPath, m_sIniSectionNm, "WindowState", CStr(CInt(Me.WindowState)))
                Call Com05.Com05_IniSet(gstrMyPgIniFullPath, m_sIniSectionNm, "GamenLeft", CStr(Me.Left))
                Call Com05.Com05_IniSet(gstrMyPgIniFullPath, m_sIniSectionNm, "GamenTop", CStr(Me.Top))
                Call Com05.Com05_IniSet(gstrMyPgIniFullPath, m_sIniSectionNm, "GamenWidth", CStr(Me.Width))
                Call Com05.Com05_IniSet(gstrMyPgIniFullPath, m_sIniSectionNm, "GamenHeight", CStr(Me.Height))
            End If

        Catch ex As Exception

        End Try
    End Sub

    Private Sub NrmCtl_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDenYmd_Fr.GotFocus, txtDenYmd_To.GotFocus, txtTegYmd.GotFocus, txtLastChgYmd_Fr.GotFocus
        ' Date controls with a value get two characters selected starting at index 4 when they
        ' gain focus; other senders are ignored.
        If TypeName(sender) = "Ctl_GcColorDate" Then
            With CType(sender, Ctl_GcColorDate)
                If Not IsNothing(.Value) Then
                    .SelectionStart = 4
                    .SelectionLength = 2
                End If
            End With
        End If
    End Sub

    Private Sub cboUnEditableFirstBlank_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboJigyou.KeyDown, cboKoza.KeyDown, cboDenku.KeyDown
        ' While the dropdown is closed, Backspace and Delete are always consumed. On an enabled,
        ' editable combo they reset the selection to index 0 and set Modified.
        If Not CtlDef.GetCustomControlIsDroppedDown(sender) Then
            Select Case e.KeyCode
                Case Keys.Back, Keys.Delete
                    e.Handled = True
                    With CType(sender, Ctl_GcColorCombo)
                        If .Enabled AndAlso Not .ReadOnly AndAlso .SelectedIndex <> 0 Then
                            .SelectedIndex = 0
                            .Modified = True
                        End If
                    End With
            End Select
        End If
    End Sub

    Private Sub btnSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Call SearchData(False)
    End Sub

    Private Sub btnSyousai_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSyousai.Click
        Call DispJoken2(Not m_IsDispJoken2)
    End Sub

    Private Sub txtInpmanCd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtInpmanCd.KeyDown
        ' Enter jumps straight to the search button and Shift+Enter moves to the previous control.
        ' This control is excluded from the form-wide shortcuts in SetShortcutsAll, so these keys
        ' are its own.
        If Not CtlDef.GetCustomControlIsDroppedDown(sender) Then
            Select Case e.KeyCode
                Case Keys.Enter
                    e.Handled = True
                    If e.Shift Then
                        Me.SelectNextControl(CType(sender, Control), False, True, True, True)
                    Else
                        btnSearch.Focus()
                    End If
            End Select
        End If
    End Sub

#Region " スプレッドイベント関連 "

    Private Sub spd1_CellDoubleClick(sender As Object, e As FarPoint.Win.Spread.CellClickEventArgs) Handles spd1.CellDoubleClick
        If btnSelect.Enabled = True Then
            SelectData()
        End If
    End Sub

    ''' <summary>
    ''' Each resized column that is visible is widened to at least C_DISPCOL_WIDTH_MIN. Hidden
    ''' columns, such as column 0 when log data is off, are left as they are.
    ''' </summary>
    Private Sub spd1_ColumnWidthChanged(sender As Object, e As FarPoint.Win.Spread.ColumnWidthChangedEventArgs) Handles spd1.ColumnWidthChanged
        With spd1_Main
            For Each c As FarPoint.Win.Spread.ColumnWidthChangeExtents In e.ColumnList
                For i As Integer = c.FirstColumn To c.LastColumn
                    With .Columns(i)
                        If .Visible AndAlso .Width < C_DISPCOL_WIDTH_MIN Then
                            .Width = C_DISPCOL_WIDTH_MIN
                        End If
                    End With
                Next
            Next
        End With
    End Sub

    Private Sub spd1_KeyDown(sender As Object, e As KeyEventArgs) Handles spd1.KeyDown
        ' Enter in the grid takes the row, like F5, but only once btnSelect is enabled.
        If e.KeyCode = Keys.Enter AndAlso btnSelect.Enabled = True Then
            e.Handled = True
            SelectData()
        End If
    End Sub

#End Region

    Private Sub btnDenpyo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDenpyo.Click
        Call DenpyoHyouji()
    End Sub

    Private Sub btnAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAll.Click
        Call SelectRowsAllOrNone(True)
    End Sub

    Private Sub btnNone_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNone.Click
        Call SelectRowsAllOrNone(False)
    End Sub

    Private Sub btnSelect_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSelect.Click
        Call SelectData()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

#End Region
#End Region

#Region " ファンクション "

    ''' -----------------------------------------------------------------------
    ''' <summary>
    '''     コントロールのプロパティ設定
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------
    Private Sub SetNrmCtlProperty()
        '日付
        With txtDenYmd_Fr
            ' Each date box gets the same allowed range through orgMinValue and orgMaxValue.
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With
        With txtDenYmd_To
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With
        With txtLastChgYmd_Fr
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With

        '手形番号
        txtTegNo.MaxLength = 10

        '手形期日
        With txtTegYmd
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With
    End Sub

    ''' -----------------------------------------------------------------------
    ''' <summary>
    '''     コントロールのショートカット設定
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------
    Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer
        Dim iRtn As Integer = -255
        ' Controls in this list keep the shortcuts set on them directly. SetShortcuts skips them
        ' when it applies the form-level set, so the per-control call must come first.
        Dim lstSkipControls As New List(Of String)

        Try
            PO_ErrMsg = ""
            lstSkipControls.Clear()

            'コントロール自体にショートカットを設定して、親の設定をスキップしたいコントロール
            lstSkipControls.Add(txtInpmanCd.Name)
            ' txtInpmanCd receives GcShortcut1 with Nothing and False, separately from the rest of
            ' the form.
            Call CtlDef.SetShortcuts_Control(txtInpmanCd, GcShortcut1, Nothing, False)

            ' The form-wide pass applies GcShortcut1 to every control except the skipped names.
            Call CtlDef.SetShortcuts(Me, GcShortcut1, lstSkipControls.ToArray, True)

            iRtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name
        End Try

        ' Returns 0 on success and -255 after an exception, with the message in PO_ErrMsg.
        SetShortcutsAll = iRtn
    End Function

#End Region

End Class
