' Startup, key handling and closing for a product search dialog built around a FarPoint Spread
' grid. The constructor stores the caller's initial conditions and runs MyInitialize, which sets
' up the grid's twelve bound columns, fills the office combo, works out the default search month
' and shows or hides controls to match those conditions; a non-empty error message aborts the
' dialog. The first Load restores column widths and window layout from an ini section keyed by
' form and owner, and can run an initial search; later Loads re-run the stored search when one
' exists. An ordinary close only hides the form and records the selected row, unless
' FK03Prd.m_SansyoInfo.LetFormClose is set, and Disposed writes the layout back.
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors

Partial Public Class ProductionSearchForm
    Inherits System.Windows.Forms.Form

    Dim m_sSearchYmd_1_Def As String = "" '「発生日」前のデフォルト値

    ''' <summary>
    ''' Default for the second date; MyInitialize resets it to an empty string, so the upper bound
    ''' starts blank.
    ''' </summary>
    Dim m_sSearchYmd_2_Def As String = ""


#Region "  Windows フォーム デザイナで生成されたコード  "

#End Region


#Region "  初期処理系メソッド・関連定数・共通変数宣言など  "

    Private m_nGrpJoken2Height_Disp As Integer = 171 '詳細条件パネル表示時の高さ
    Private m_nGrpJoken2Height_Hide As Integer = 20 '詳細条件パネル最小化時の高さ
    ''' <summary>
    ''' Starts False, so the first Load shows the detail panel collapsed; F8 and btnSyousai pass its
    ''' negation to DispJoken2 to toggle it.
    ''' </summary>
    Private m_IsDispJoken2 As Boolean = False

    ''' <summary>
    ''' A non-empty value together with a loaded m_ds means a search has already run, so a later
    ''' Load refreshes with SearchData(True) instead of starting over.
    ''' </summary>
    Dim m_sSql As String = ""
    ''' <summary>
    ''' Set in FormClosing from the grid's selection when the form is hidden; -1 means no row was
    ''' selected.
    ''' </summary>
    Dim m_nSelectRowIdx As Integer = -1

    ''' <summary>
    ''' Cleared at the end of Load, so layout restore and the optional initial search happen only on
    ''' the first Load.
    ''' </summary>
    Dim m_IsFirstCall As Boolean = True

    Dim m_RefreshOnly_On_Knsk As Boolean = False
    ''' <summary>
    ''' Built in the first Load as "form name &lt;= owner name", so each owner keeps its own layout;
    ''' while it is still empty, Disposed skips saving.
    ''' </summary>
    Dim m_sIniSectionNm As String = ""
    Dim m_sBgErrMsg As String = ""

    Public Sub New(ByVal PI_InitialCond As FK03Prd.gtypFK03PrdInitialCond)

        '   この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        '   InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim errMsg As String = "" 'エラーメッセージ
        Try
            m_InitialCond = PI_InitialCond

            MyInitialize(errMsg)

        Catch ex As Exception
            ' Frame 0 is the current method, so the message names this constructor and its class.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            errMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name

        Finally
            ' Runs after both an error message returned by MyInitialize and a caught exception;
            ' only errMsg decides failure, since the function's return value is not checked here.
            If errMsg <> "" Then
                System.Windows.Forms.MessageBox.Show(errMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub

    ''' <summary>
    ''' フォーム初期処理 
    ''' </summary>
    ''' <param name="PO_ErrMsg">OUT:エラー時エラーメッセージ 正常時String.Empty</param>
    ''' <returns>0:正常 0以外:エラー</returns>
    ''' <remarks></remarks>
    Private Function MyInitialize(ByRef PO_ErrMsg As String) As Integer

        ' Every early Exit Function and every exception leaves this value as the result; only a
        ' full run reaches the C_NORMAL assignment at the end.
        MyInitialize = -255 '予期せぬ不具合によるバグか否かを区別するため、キリの良いところに値を入れておく

        Try

            PO_ErrMsg = "" 'エラーメッセージ

            'Spread初期設定----------------------------------------
            ProductSpread.TabStripPolicy = TabStripPolicy.Always
            ProductSpread.Dock = DockStyle.Fill
            SpdComm.SetFocusIndicator(ProductSpread) 'Initialiseの前にこれがないと意味が無い
            SpdComm.ChangeInputmap(ProductSpread)
            With spd1_Main

                '列サイズ変更を許可
                .Columns(-1).Resizable = True

                '行ヘッダの列サイズ変更を禁止
                .RowHeader.Columns(-1).Resizable = False
                .Rows.Default.Height = 20

                .Rows(-1).Resizable = False               '行サイズ変更を禁止
                .ColumnHeader.Rows(-1).Resizable = False  '列ヘッダの行サイズ変更を禁止
                ' MultiSelect lets several rows be chosen when the caller allows it; otherwise
                ' RowMode works with the single active row, and FormClosing reads the selection to
                ' match each mode.
                ProductSpread.SelectionBlockOptions = SelectionBlockOptions.Columns
                If m_InitialCond.CanMultiSelect = True Then
                    .OperationMode = OperationMode.MultiSelect
                Else
                    .OperationMode = OperationMode.RowMode
                End If

                ' With automatic columns and cell types off, a later DataSource binding keeps
                ' these twelve columns and their designer cell types.
                .AutoGenerateColumns = False
                .DataAutoCellTypes = False
                .DataAutoSizeColumns = False
                .ColumnCount = 12

                For nFld As Integer = 0 To 11
                    ' DataField is the name of the colIdx_FK03Prd member for this index, so grid
                    ' column order follows the enum's values 0 to 11.
                    .Columns(nFld).DataField = CType(nFld, FK03Prd.colIdx_FK03Prd).ToString
                    '金額関連セルの書式設定
                    If nFld = 7 Then
                        ' The cast assumes columns 7 and 8 already hold a CurrencyCellType; if
                        ' not, the exception goes to the Catch and becomes PO_ErrMsg.
                        CType(.Columns(nFld).CellType, CurrencyCellType).DecimalPlaces = FK01.gKetaSUR_SYOSU_DISP
                    ElseIf nFld = 8 Then
                        CType(.Columns(nFld).CellType, CurrencyCellType).DecimalPlaces = FK01.gKetaJUR_SYOSU_DISP
                    End If
                Next

                ' Unbound and zero rows, so the grid stays empty until a search fills it.
                .DataSource = Nothing

                .RowCount = 0   'データ無しに設定

            End With

            SetNrmCtlProperty()                                                     'ｺﾝﾄﾛｰﾙの初期設定

            ' Each setup helper fills PO_ErrMsg itself on failure; exiting here keeps the -255
            ' result.
            If SetShortcutsAll(PO_ErrMsg) <> C_NORMAL Then Exit Function            '共通のショートカットの設定

            '事業所コンボに値をセット
            If FK04.FK04_SetCombo_Jigyou(True, PO_ErrMsg, cboJigyou) < C_NORMAL Then Exit Function

            '年・月のデフォルト値を計算（処理年月の前月の値）
            m_sSearchYmd_1_Def = Format(CDate(FK01.gcnnMain.GetSvrTime(False)), "yyyy/MM") & "/01"
            ' The server time is cut to the first of its month, then one month is subtracted, so a
            ' server time in March gives the first of February as yyyyMMdd, and January rolls back
            ' to December of the previous year.
            m_sSearchYmd_1_Def = Format(DateAdd("m", -1, CDate(m_sSearchYmd_1_Def)), "yyyyMMdd")
            m_sSearchYmd_2_Def = ""

            Call InitJoken()                           'その他初期化

            '渡されたフォーム初期制御を、当フォームの初期化で反映させる
            If DispSetting_By_DenpyoKinou(PO_ErrMsg) <> C_NORMAL Then Exit Function
            ' A value of 0 hides the log panel, its title and grid column 0; any other value shows
            ' all three.
            If m_InitialCond.Default_LogData = 0 Then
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

            '完成品Code初期表示処理------------------------------------
            txtKanseihinCd.Text = m_InitialCond.Default_KanseihinCd
            Call txtKanseihinCd.CdCheck()
            ' Only the text box becomes read-only; the default code set above still stays in it as
            ' a search condition.
            If m_InitialCond.IsLock_KanseihinCd Then
                txtKanseihinCd.ReadOnly = True  '更新不能にする．
            End If


            'その他制御------------------------------------
            If m_InitialCond.CanMultiSelect Then
                btnAll.Visible = True
                btnNone.Visible = True
            Else
                btnAll.Visible = False
                btnNone.Visible = False
            End If
            If m_InitialCond.CanUseDenpyoHyouji Then
                btnDenpyo.Visible = True
            Else
                btnDenpyo.Visible = False
            End If
            ' Starts disabled; F5 and double-click both check this flag, so nothing can be chosen
            ' until other code enables it.
            btnSelect.Enabled = False
            lblSrsrchTop.Text = ""

            MyInitialize = C_NORMAL

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name

        Finally

        End Try

    End Function

    Private Sub FRM_FK03_PRD_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim ErrMsg As String = ""

        If m_IsFirstCall Then
            ' Me.Owner is dereferenced here, so the form must be shown with an owner.
            m_sIniSectionNm = Me.Name & " <= " & Me.Owner.Name
            Call RestoreColWidth()
            If ShrinkJoken2Panel(ErrMsg) <> C_NORMAL Then '詳細条件パネル最小化
                System.Windows.Forms.MessageBox.Show(ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            Call DispJoken2(m_IsDispJoken2)

            Dim sValue As String = "", nVal As Integer
            ' The stored value is a FormWindowState number: Minimized is not restored and the form
            ' is placed at the right top, Maximized is reapplied, and any other number restores
            ' each saved bound that is numeric; a missing or non-numeric entry also falls back to
            ' right-top placement.
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "WindowState", sValue) = C_NORMAL AndAlso IsNumeric(sValue) Then
                nVal = CInt(sValue)
                Select Case nVal
                    Case System.Windows.Forms.FormWindowState.Minimized
                        Com09.COM09_LocateForm(Me, Com09.Com09_PosH.Right, Com09.Com09_PosV.Top) '位置情報の記憶機能は無効
                    Case System.Windows.Forms.FormWindowState.Maximized
                        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
                    Case Else
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "GamenLeft", sValue) = C_NORMAL AndAlso IsNumeric(sValue) Then Me.Left = CInt(sValue)
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "GamenTop", sValue) = C_NORMAL AndAlso IsNumeric(sValue) Then Me.Top = CInt(sValue)
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "GamenWidth", sValue) = C_NORMAL AndAlso IsNumeric(sValue) Then Me.Width = CInt(sValue)
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "GamenHeight", sValue) = C_NORMAL AndAlso IsNumeric(sValue) Then Me.Height = CInt(sValue)
                End Select
            Else
                Com09.COM09_LocateForm(Me, Com09.Com09_PosH.Right, Com09.Com09_PosV.Top)
            End If

            ' The automatic first search runs only when this system-wide setting is Ari.
            If FK01.gunyDENPYO_KENSAKU_INIT_ON = FKDef.genmKyokaKbn.Ari Then
                Call SearchData(False)
            End If
        Else
            ' Later Loads refresh the previous search when one exists, otherwise they follow the
            ' same automatic-search setting as the first Load.
            If m_sSql <> "" AndAlso m_ds IsNot Nothing Then
                SearchData(True)
            Else
                If FK01.gunyDENPYO_KENSAKU_INIT_ON = FKDef.genmKyokaKbn.Ari Then
                    Call SearchData(False)
                End If
            End If
        End If

        m_IsFirstCall = False

    End Sub

    ''' <summary>
    ''' While the form is disabled it shows the wait cursor and the progress animation; enabling it
    ''' again restores both.
    ''' </summary>
    Private Sub FRM_FK03_PRD_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.EnabledChanged
        If Me.Enabled = True Then
            Me.Cursor = System.Windows.Forms.Cursors.Default '通常カーソル
            Call Ani_ProgressRev1.EndDsp()
        Else
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor '砂時計カーソル
            Call Ani_ProgressRev1.StartDsp()
        End If
    End Sub

    Private Sub FRM_FK03_PRD_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' Each key acts only when its matching button is enabled and moves focus to that button
        ' first, so it behaves like a click; A and C need Alt to be held.
        Select Case e.KeyCode
            Case Keys.F1    '更新
                If btnSearch.Enabled Then
                    e.Handled = True
                    btnSearch.Focus()
                    Call SearchData(False)
                End If

            Case Keys.F8    '詳細条件
                If btnSyousai.Enabled Then
                    e.Handled = True
                    btnSyousai.Focus()
                    Call DispJoken2(Not m_IsDispJoken2)
                End If

            Case Keys.F10   '伝票表示
                If btnDenpyo.Enabled Then
                    e.Handled = True
                    btnDenpyo.Focus()
                    Call DenpyoHyouji()
                End If

            Case Keys.A     '選択(全て選択)
                If e.Alt And btnAll.Enabled Then
                    e.Handled = True
                    btnAll.Focus()
                    Call SelectRowsAllOrNone(True)
                End If

            Case Keys.C     '選択クリア(全て選択解除)
                If e.Alt And btnNone.Enabled Then
                    e.Handled = True
                    btnNone.Focus()
                    Call SelectRowsAllOrNone(False)
                End If

            Case Keys.F5    '決定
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

    Private Sub FRM_FK03_PRD_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Closes started by the system, an MDI parent or the owner go through unchanged.
        Select Case e.CloseReason
            '終了処理を中断しない時
            Case CloseReason.WindowsShutDown, CloseReason.MdiFormClosing, CloseReason.TaskManagerClosing, CloseReason.FormOwnerClosing
                '処理無し
            Case Else
                ' Otherwise the close is cancelled and the form hidden, so the instance, its data
                ' and the selected row survive for the next showing.
                If Not FK03Prd.m_SansyoInfo.LetFormClose Then
                    With spd1_Main

                        If m_InitialCond.CanMultiSelect Then
                            ' In multi-select mode the row of the first selection block is
                            ' recorded, because the selection index is affected by hidden columns.
                            If .SelectionCount > 0 Then
                                'SheetView.Selection.Indexは非表示列の影響を受ける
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

                    e.Cancel = True '閉じずに非表示にする
                    Me.Hide()
                End If
        End Select

    End Sub

    Private Sub FRM_FK03_PRD_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed

        Try
            ' The dataset is released here because hiding the form in FormClosing keeps it alive
            ' until the form is disposed.
            If m_ds IsNot Nothing Then
                m_ds.Dispose()
                m_ds = Nothing
            End If

            ' Column widths, window state and bounds are written only if Load built the section
            ' name; any error while saving is swallowed.
            If m_sIniSectionNm <> "" Then 'Loadで処理が行われた
                SaveColWidth()
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "WindowState", CStr(Me.WindowState))
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "GamenLeft", CStr(Me.Left))
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "GamenTop", CStr(Me.Top))
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "GamenWidth", CStr(Me.Width))
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "GamenHeight", CStr(Me.Height))
            End If

        Catch ex As Exception
            'エラー発生(Disposed)

        Finally

        End Try

    End Sub

    Private Sub NrmCtl_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDenYmd_Fr.GotFocus, txtDenYmd_To.GotFocus, txtLastChgYmd_Fr.GotFocus '年月フィールドクリック⇒月にカーソル
        ' The handler is shared by three date fields; on focus it selects the two characters from
        ' offset 4, and only when the field has a value, so an empty field keeps its default
        ' caret.
        If TypeName(sender) = "Ctl_GcColorDate" Then
            With CType(sender, Ctl_GcColorDate)
                If (Not IsNothing(.Value)) Then
                    .SelectionStart = 4
                    .SelectionLength = 2
                End If
            End With
        End If
    End Sub

    Private Sub cboUnEditableFirstBlank_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles cboJigyou.KeyDown 'FK04_SetCombo_Jigyou
        If CtlDef.GetCustomControlIsDroppedDown(sender) Then Exit Sub
        ' Delete or Backspace resets the combo to index 0 and marks it modified; the key is always
        ' consumed, and nothing changes while the list is dropped down, the combo is disabled or
        ' read-only, or index 0 is already selected.
        Select Case e.KeyCode
            Case Keys.Delete, Keys.Back
                e.Handled = True
                With CType(sender, Ctl_GcColorCombo)
                    If .Enabled = True AndAlso .ReadOnly = False AndAlso .SelectedIndex <> 0 Then
                        .SelectedIndex = 0
                        .Modified = True
                    End If
                End With
        End Select
    End Sub

#End Region

#Region "  スプレッドイベント  "

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Call SearchData(False)
    End Sub


    Private Sub btnSyousai_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSyousai.Click
        Call DispJoken2(Not m_IsDispJoken2)
    End Sub

    Private Sub btnJokenInit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnJokenInit.Click
        Call InitJoken()
    End Sub

    Private Sub txtInpmanCd_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtInpmanCd.KeyDown '96.5.17

        If CtlDef.GetCustomControlIsDroppedDown(sender) Then Exit Sub

        Select Case e.KeyCode
            ' Enter moves focus to the search button without searching; Shift+Enter moves back to
            ' the previous control in tab order.
            Case Keys.Return
                e.Handled = True
                If e.Shift Then
                    SelectNextControl(CType(sender, Control), False, True, True, True)
                    Exit Sub
                Else
                    btnSearch.Focus()
                End If
        End Select

    End Sub

    Private Sub spd1_CellDoubleClick(ByVal sender As Object, e As CellClickEventArgs) Handles ProductSpread.CellDoubleClick
        ' The same Enabled check as F5, so a double-click cannot select while the button is
        ' disabled.
        If btnSelect.Enabled Then Call SelectData()
    End Sub

#End Region

End Class
