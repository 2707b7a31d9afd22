' Sets up, runs and tears down a search-and-process screen built around one spread grid. The
' constructor checks an execution permission and configures the grid. Load registers the active
' program and shortcuts, restores window geometry and column widths from the program's ini file,
' fills the search conditions and switches to condition-entry mode. FormClosing writes the same
' ini keys back. The collapsible second condition panel is driven by m_IsDispJoken2 and two stored
' heights, and both F8 and btnSyousai toggle it. Each stage gathers failures into one message
' string, which a Finally block shows instead of letting the exception escape.
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread

Partial Public Class FRM_LU10_001
    Inherits FRM_COM01_001

    '条件指定部の部品の配置を前後させるので、高さを保持する
    Private m_nGrpJoken2Height_Disp As Integer = 0
    ''' <summary>
    ''' The hidden height is fixed at 20. The displayed height starts at 0 and is only filled from
    ''' the designer height in Load, so calling DispJoken2(True) before that would shrink grpJoken2
    ''' to nothing.
    ''' </summary>
    Private m_nGrpJoken2Height_Hide As Integer = 20

    ''' <summary>
    ''' Starts True so Load opens with the panel shown. DispJoken2 is the only writer and keeps this
    ''' flag in step with the panel's visibility and the button caption.
    ''' </summary>
    Private m_IsDispJoken2 As Boolean = True

    '一覧に表示するデータ
    Private m_SelLst As New List(Of typResult)

    ''' <summary>
    ''' Reset to monthly by InitJoken and changed afterwards only by radSimeType_Click.
    ''' </summary>
    Private m_nSimeType As FKDef.genmSimeType = FKDef.genmSimeType.Tuki   'ラジオボタン(グループボックスのTag)

    '消費税 商品コード
    Private m_sHinSyuCd_Zei As String = ""

    ''' <summary>
    ''' A failed construction does not throw. It shows the message and sets DialogResult to Abort,
    ''' leaving the form half configured.
    ''' </summary>
    Public Sub New()
        'この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' An empty string means success; the Finally block tests only this value.
        Dim PW_ErrMsg As String = ""

        Try
            'フォームタイトルの設定
            Me.Text = Me.lblFrmTitle.Text

            lblSetumei.Text = ""

            ' When the permission check fails, Exit Try skips the grid setup and the creation of
            ' both class instances below.
            If FK01_Kengen_CanExecute(-1) = False Then
                PW_ErrMsg = "請求締切処理の実行権限がありません。"
                Exit Try
            End If

            Me.spd1.TabStripPolicy = TabStripPolicy.Always

            Me.spd1.Dock = DockStyle.Fill
            SpdComm.SetFocusIndicator(Me.spd1)
            SpdComm.ChangeInputmap(Me.spd1)

            With Me.spd1_Main

                .Columns(-1).Resizable = True   'True=幅がユーザーから変更可
                .RowHeader.Columns(-1).Resizable = False
                .Rows.Default.Height = 20       '行の高さを指定
                .Rows(-1).Resizable = False     '行の高さをユーザーが変更不可にする
                .ColumnHeader.Rows(-1).Resizable = False

                ' Whole-row block selection combined with ExtendedSelect lets the user pick
                ' several full rows; spd1_SelectionChanged then recomputes btnSankou.
                Me.spd1.SelectionBlockOptions = SelectionBlockOptions.Rows

                .OperationMode = OperationMode.ExtendedSelect

                .AutoGenerateColumns = False

                .DataAutoCellTypes = False 'セルタイプの自動判定禁止
                .DataAutoSizeColumns = False

                ' Seven columns. RestoreColWidth and SaveColWidth both loop over indexes 0 to 6
                ' and cast each index to colIdx for the ini key, so changing the count means
                ' changing both loops.
                .ColumnCount = 7

                '画面初期表示時に新規処理をしないので０にする
                .DataSource = Nothing
                ' The grid stays empty until a search fills it.
                .RowCount = 0
            End With

            'クラスインスタンス生成
            m_clsUri = New CLS_D11_Uri(gcnnMain)

            ' Both data classes are built on the same gcnnMain connection.
            m_clsKaisyu = New CLS_M23_Kaisyu(gcnnMain)


        Catch ex As Exception
            ' A StackTrace created here has the current method at frame 0, so the message names
            ' this constructor's type and method.
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PW_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            If PW_ErrMsg <> "" Then
                MessageBox.Show(PW_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Abort is the only failure signal this constructor leaves for whoever shows the
                ' form.
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Steps run in order and each failing step leaves the Try early, so PW_isFormOK becomes True
    ''' only when every step, through the final mode change, has succeeded.
    ''' </summary>
    Private Sub FRM_LU10_001_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim nRtn As Integer
        Dim PW_ErrMsg As String = ""
        Dim sPrm As String = ""
        Dim PW_isFormOK As Boolean = False

        Try

            'アクティブプログラム切替
            nRtn = FK01_UpdateActivePG(gstrPgID, Me.Handle, PW_ErrMsg)
            ' A negative result stops loading; FK01_UpdateActivePG puts its reason in PW_ErrMsg.
            If nRtn < 0 Then Exit Try

            SetNrmCtlProperty()

            nRtn = SetShortcutsAll(PW_ErrMsg)
            If nRtn <> 0 Then
                Exit Try
            End If

            '消費税商品種別コード取得(使用廃止区分にかかわらず)
            nRtn = FK02.FK02_Search_Hin(gunyZEI_CD, False, FK02.FK02Siyokbn.SiyoAll, "", "", "", 0, 0, 0, "", 0, 0, 0, 0)
            ' A result of 0 means the item was found, and its sales category code is kept. A
            ' positive result continues with m_sHinSyuCd_Zei still empty. A negative result aborts
            ' Load, but this call gets no message variable, so PW_ErrMsg stays empty.
            If nRtn = 0 Then
                m_sHinSyuCd_Zei = FK02.gusrFK02_Hin.HIN_SYU_CD_URI
            ElseIf nRtn < 0 Then
                Exit Try
            End If

            ' The designer height must be captured before DispJoken2 runs below, or the shown
            ' height would stay 0.
            Me.m_nGrpJoken2Height_Disp = Me.grpJoken2.Height

            nRtn = FK04.FK04_SetCombo_Jigyou(True, PW_ErrMsg, Me.cboJigyou)
            If nRtn < 0 Then Exit Try

            Me.lblTokskKbn1.Text = gstrTOKSK_KBN1
            Me.lblTokskKbn2.Text = gstrTOKSK_KBN2
            Me.lblTokskKbn3.Text = gstrTOKSK_KBN3
            Me.lblTokskKbn4.Text = gstrTOKSK_KBN4
            Me.lblTokskKbn5.Text = gstrTOKSK_KBN5

            '画面の最後の表示位置、サイズを復元する
            nRtn = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", sPrm)
            ' A saved minimized state is ignored, so the form never reopens minimized. A maximized
            ' state only sets WindowState. Any other numeric state, such as 0 for Normal, reads
            ' the four geometry keys one by one; a missing or non-numeric key keeps that designer
            ' value.
            If nRtn = 0 AndAlso IsNumeric(sPrm) Then
                Select Case CInt(sPrm)
                    Case FormWindowState.Minimized
                        '初期値をそのまま表示

                    Case FormWindowState.Maximized
                        Me.WindowState = FormWindowState.Maximized

                    Case Else
                        '初期値=最大化していないので、保存してある座標とサイズを設定する
                        nRtn = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", sPrm)
                        If nRtn = 0 AndAlso IsNumeric(sPrm) Then Me.Left = CInt(sPrm)
                        nRtn = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", sPrm)
                        If nRtn = 0 AndAlso IsNumeric(sPrm) Then Me.Top = CInt(sPrm)
                        nRtn = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", sPrm)
                        If nRtn = 0 AndAlso IsNumeric(sPrm) Then Me.Width = CInt(sPrm)
                        nRtn = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", sPrm)
                        If nRtn = 0 AndAlso IsNumeric(sPrm) Then Me.Height = CInt(sPrm)
                End Select
            End If

            ' Runs after the geometry is restored; it reports its own errors, so a bad width entry
            ' does not stop Load.
            Call RestoreColWidth()

            '検索条件の初期化
            nRtn = InitJoken(PW_ErrMsg)
            ' Failure here skips DispJoken2 and the mode change, so the Finally block puts the
            ' form into InitErr mode.
            If nRtn <> 0 Then Exit Try

            DispJoken2(Me.m_IsDispJoken2)

            '検索条件にフォーカス設定
            SubChangeMode(MyMode.Joken)

            'フォーム表示可能にする
            PW_isFormOK = True

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PW_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            ' InitErr mode is set on every failed path, including the silent ones where no message
            ' was produced.
            If Not PW_isFormOK Then
                SubChangeMode(MyMode.InitErr)
            End If

            If PW_ErrMsg <> "" Then
                ' The form is shown before the message box so the message has the form visible
                ' behind it.
                MyBase.Show()
                MessageBox.Show(PW_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Disabling the form is how busy work is signalled: it brings the wait cursor and the progress
    ''' animation, and re-enabling removes both.
    ''' </summary>
    Private Sub FRM_LU10_001_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.EnabledChanged
        If Me.Enabled = True Then
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
        Else
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()
        End If
    End Sub

    ''' <summary>
    ''' Each key acts only while its button is enabled. Moving focus to the button first makes the
    ''' control being edited lose focus, so validation handlers such as the From/To check run before
    ''' the action.
    ''' </summary>
    Private Sub FRM_LU10_001_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        'ﾌｧﾝｸｼｮﾝｷｰと同じ動きをするキー
        Select Case e.KeyCode
            Case Keys.F1
                If btnSearch.Enabled = True Then
                    e.Handled = True
                    btnSearch.Focus()
                    SubSearchData()
                End If

            Case Keys.F8
                If btnSyousai.Enabled = True Then
                    e.Handled = True
                    btnSyousai.Focus()
                    Me.DispJoken2(Not Me.m_IsDispJoken2)
                End If

        End Select

    End Sub

    ''' <summary>
    ''' Every exception is swallowed, so closing can never be blocked. A failure in an earlier step
    ''' silently skips the later ones, including the cleanup call at the end.
    ''' </summary>
    Private Sub FRM_LU10_001_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            FK01_WriteOpeLog("終了", "")

            Call SaveColWidth()

            ' Stored as the integer value of FormWindowState, which Load reads back with CInt.
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(CInt(Me.WindowState)))
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))

            'フォーム条件
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "SimeYmd", Me.txtSimeYmd.Text)

            ' Runs last, after the column widths, the geometry and the close-date condition have
            ' been written. SimeYmd is the only search condition saved; InitJoken resets the
            ' others each time.
            Call DeleteUnyo_ProcessingData()

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves every listed control. It shows the help text keyed by the control's Name
    ''' and treats date controls specially.
    ''' </summary>
    Private Sub NrmCtl_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles btnNone.GotFocus, btnAll.GotFocus, spd1.GotFocus, radSimeType_Tuki.GotFocus, _
        radSimeType_Syuu.GotFocus, txtSimeYmd.GotFocus, btnSearch.GotFocus, txtSeqskCd_Fr.GotFocus, _
        txtSeqskCd_To.GotFocus, txtTokskBnr.GotFocus, txtTanCd.GotFocus, cboJigyou.GotFocus, _
        txtTokskKbn1.GotFocus, txtTokskKbn5.GotFocus, txtTokskKbn4.GotFocus, txtTokskKbn3.GotFocus, txtTokskKbn2.GotFocus, btnSyousai.GotFocus, btnSankou.GotFocus, btnF5.GotFocus, btnF6.GotFocus, btnF7.GotFocus, btnF8.GotFocus, btnF9.GotFocus, btnF10.GotFocus, btnF11.GotFocus, btnF12.GotFocus


        ShowSetumei(CType(sender, Control).Name)

        ' TypeName returns the exact runtime type name, so only controls of exactly
        ' Ctl_GcColorDate get the selection below; a derived type would not match.
        If TypeName(sender) = "Ctl_GcColorDate" Then
            Dim dte1 As Ctl_GcColorDate
            dte1 = CType(sender, Ctl_GcColorDate)

            ' An empty date keeps the default caret; only a filled value gets the two characters
            ' from index 4 selected.
            If IsNothing(dte1.Value) = False Then
                'フォーカス取得時に未入力でなければ月部分を選択状態とする
                dte1.SelectionStart = 4
                dte1.SelectionLength = 2
            End If
            dte1 = Nothing
        End If

    End Sub

    ''' <summary>Back/Deleteキーで一番上(空白)を選択状態に変更する</summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cboUnEditableFirstBlank_KeyDown(sender As Object, e As KeyEventArgs) Handles cboJigyou.KeyDown
        ' With the dropdown open, Back and Delete pass through to the list. With it closed, they
        ' are always swallowed, even when the combo is disabled or read-only.
        If CtlDef.GetCustomControlIsDroppedDown(sender) = False Then
            Select Case e.KeyCode

                Case Keys.Back, Keys.Delete
                    e.Handled = True

                    Dim cbo1 As Ctl_GcColorCombo = DirectCast(sender, Ctl_GcColorCombo)
                    If cbo1.Enabled = True AndAlso cbo1.ReadOnly = False Then
                        ' Resetting to index 0 is flagged through Modified like a user edit; if
                        ' index 0 is already selected, nothing changes.
                        If cbo1.SelectedIndex <> 0 Then
                            cbo1.SelectedIndex = 0
                            cbo1.Modified = True
                        End If
                    End If
                    cbo1 = Nothing


            End Select
        End If
    End Sub

    Private Sub btnSearch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSearch.Click
        SubSearchData()
    End Sub

    Private Sub btnSyousai_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSyousai.Click
        DispJoken2(Not Me.m_IsDispJoken2)
    End Sub

    ''' <summary>締処理タイミング クリック処理</summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub radSimeType_Click(sender As Object, e As EventArgs) Handles radSimeType_Tuki.Click, radSimeType_Syuu.Click
        'ラジオボタンの値設定
        Dim sVal As String
        ' The choice depends on the control's Name string. Any sender not named radSimeType_Syuu
        ' counts as monthly, so renaming that control would silently make both buttons mean
        ' monthly.
        sVal = CType(sender, Control).Name

        If sVal = "radSimeType_Syuu" Then
            m_nSimeType = FKDef.genmSimeType.Syu
        Else
            '月指定
            m_nSimeType = FKDef.genmSimeType.Tuki
        End If

    End Sub

    ''' <summary>請求先コード(自)  入力チェック処理</summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtSeqskCd_Fr_Validated(sender As Object, e As EventArgs) Handles txtSeqskCd_Fr.Validated
        ' The check runs only when the user changed the From code. The trimmed strings are
        ' compared as text: From "00120" against To "00100" makes To "00120", and its name label
        ' is copied from From. An empty To is always smaller than a non-empty From, so it gets
        ' filled too.
        If txtSeqskCd_Fr.Modified Then
            '変更されていれば、入力チェック処理を動かす
            '条件指定 被請求請求先コード・・・From ＜ To  とする
            If Trim(txtSeqskCd_Fr.Text) > Trim(txtSeqskCd_To.Text) Then
                'From-Toが逆転しているので、From側に合わせる
                txtSeqskCd_To.Text = txtSeqskCd_Fr.Text
                ' The copied To value is marked as not user-edited.
                txtSeqskCd_To.Modified = False
                lblSeqskRm_To.Text = lblSeqskRm_Fr.Text
            End If

            '請求先コードをセットしたときに、該当事業を選択する
            If txtSeqskCd_Fr.Text.Trim <> "" Then
                ' Picks the combo entry whose business code matches the record looked up by the
                ' From control; an empty From leaves the combo unchanged.
                FK04_GetComboSelectIndex(cboJigyou, txtSeqskCd_Fr.usrSeqsk.JIGYOU_CD, True, 0, 0)
            End If


            ' Clearing the flag means leaving the field again without editing does not repeat the
            ' check or the combo change.
            txtSeqskCd_Fr.Modified = False
        End If

    End Sub

    ''' <summary>
    ''' Enter on either radio button jumps straight to the search button. Shift+Enter instead moves
    ''' to the previous tab stop, wrapping around within the form.
    ''' </summary>
    Private Sub radSimeType_KeyDown(sender As Object, e As KeyEventArgs) Handles radSimeType_Tuki.KeyDown, radSimeType_Syuu.KeyDown
        If CtlDef.GetCustomControlIsDroppedDown(sender) = False Then
            Select Case e.KeyCode

                Case Keys.Enter
                    e.Handled = True
                    If e.Shift = True Then
                        SelectNextControl(CType(sender, Control), False, True, True, True)
                    Else
                        btnSearch.Focus()
                    End If

            End Select
        End If
    End Sub

    Private Sub btnSankou_Click(sender As Object, e As EventArgs) Handles btnSankou.Click
        Call ShowSankou()
    End Sub

    Private Sub btnAll_Click(sender As Object, e As EventArgs) Handles btnAll.Click
        SelectRowsAllOrNone(True)
        ' The Sankou button is recomputed from the new selection.
        btnSankou.Enabled = GetSankouBtnEnabled(0)
    End Sub
    Private Sub btnNone_Click(sender As Object, e As EventArgs) Handles btnNone.Click
        SelectRowsAllOrNone(False)
        ' Nothing is selected after clearing, so the button is disabled directly without asking
        ' GetSankouBtnEnabled.
        btnSankou.Enabled = False
    End Sub
#Region "spd1(FpSpread)のイベント"
    ''' <summary>
    ''' After a user resize, every visible column in each changed range is widened back to at least
    ''' C_DISPCOL_WIDTH_MIN; hidden columns are left alone.
    ''' </summary>
    Private Sub spd1_ColumnWidthChanged(sender As Object, e As ColumnWidthChangedEventArgs) Handles spd1.ColumnWidthChanged
        With Me.spd1_Main
            For Each cwce As ColumnWidthChangeExtents In e.ColumnList
                For nIdx2 As Integer = cwce.FirstColumn To cwce.LastColumn
                    With .Columns(nIdx2)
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

    Private Sub spd1_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles spd1.SelectionChanged
        ' Recomputed on every selection change, so the button tracks the rows currently selected.
        btnSankou.Enabled = GetSankouBtnEnabled(0)
    End Sub

#End Region

    ''' <summary>
    ''' F5 starts the closing process on the current list.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()
        SubSimeSyori()
    End Sub
    Protected Overrides Sub SubF6Syori()
        ' F6 returns to condition entry and moves focus to the first tab stop inside pnlJoken1.
        SubChangeMode(MyMode.Joken)

        Me.SelectNextControl(Me.pnlJoken1, True, True, True, True)
    End Sub
    Protected Overrides Sub SubF7Syori()

    End Sub
    Protected Overrides Sub SubF8Syori()

    End Sub

    Protected Overrides Sub SubF9Syori()

    End Sub

    Protected Overrides Sub SubF10Syori()

    End Sub

    Protected Overrides Sub SubF11Syori()

    End Sub

    ''' <summary>各コントロールの初期プロパティ設定</summary>
    ''' <remarks></remarks>
    Private Sub SetNrmCtlProperty()
        ' These are the lowest and highest dates the close-date control will accept.
        With txtSimeYmd
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With
    End Sub

    ''' <summary>Functionキー、その他ショートカットキーの設定(共通)</summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer
        ' The result stays -255 unless every call succeeds. The two radio buttons get their own
        ' shortcut setup first, and their names are then passed in the array to the form-wide
        ' CtlDef.SetShortcuts call.
        Dim nRet As Integer = -255
        Dim clist As New List(Of String)

        Try
            PO_ErrMsg = ""

            clist.Clear()
            clist.Add(radSimeType_Syuu.Name)
            CtlDef.SetShortcuts_Control(radSimeType_Syuu, GcShortcut1, Nothing, False)
            clist.Add(radSimeType_Tuki.Name)
            CtlDef.SetShortcuts_Control(radSimeType_Tuki, GcShortcut1, Nothing, False)

            CtlDef.SetShortcuts(Me, GcShortcut1, clist.ToArray, True)

            nRet = 0
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return nRet
    End Function

    Private Sub RestoreColWidth()
        Dim sErr As String = ""
        Dim sPrm As String = ""

        Try
            ' Only visible columns are restored. Each key is "ColWidth_" plus the colIdx name of
            ' the index. A saved value is used only if it is numeric and at least
            ' C_DISPCOL_WIDTH_MIN, so a stored width below the minimum is ignored.
            For i As Integer = 0 To 6
                With Me.spd1_Main.Columns(i)
                    If .Visible Then
                        Dim nRtn As Integer = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "ColWidth_" & CType(i, colIdx).ToString, sPrm)
                        If nRtn = 0 AndAlso IsNumeric(sPrm) AndAlso CInt(sPrm) >= C_DISPCOL_WIDTH_MIN Then
                            '保存してある列幅設定がある = その設定を優先する
                            .Width = CInt(sPrm)
                        End If
                    End If
                End With
            Next

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            sErr = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            ' Errors are shown here and not returned, so Load carries on with the designer widths.
            If sErr <> "" Then
                MessageBox.Show(sErr, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Saves all seven columns, hidden ones included. There is no error handling here; any
    ''' exception ends in FormClosing's catch.
    ''' </summary>
    Private Sub SaveColWidth()
        For i As Integer = 0 To 6
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "ColWidth_" & CType(i, colIdx).ToString, CStr(Me.spd1_Main.Columns(i).Width))
        Next
    End Sub

    ''' <summary>
    ''' 条件指定2グループを表示する
    ''' </summary>
    ''' <param name="PI_IsDisp"></param>
    ''' <remarks></remarks>
    Private Sub DispJoken2(ByVal PI_IsDisp As Boolean)

        ' Shows or hides the panel, sets grpJoken2 to the matching stored height and changes the
        ' button caption, so these three always agree with m_IsDispJoken2.
        If PI_IsDisp = True Then
            With Me.pnlJoken2
                .Enabled = True
                .Visible = True
            End With
            Me.grpJoken2.Height = Me.m_nGrpJoken2Height_Disp

            Me.btnSyousai.Text = "－(F8)"
            Me.m_IsDispJoken2 = True
        Else
            With Me.pnlJoken2
                .Enabled = False
                .Visible = False
            End With
            Me.grpJoken2.Height = Me.m_nGrpJoken2Height_Hide

            Me.btnSyousai.Text = "＋(F8)"
            Me.m_IsDispJoken2 = False
        End If
    End Sub

    ''' <summary>条件入力項目を初期値にセット
    ''' </summary>
    ''' <param name="PO_ErrMsg"> (O)エラーメッセージ </param>
    ''' <returns></returns>
    ''' <remarks>InitializeTable()を使い前回入力値を残したい場合、コントロール種にかかわらず、
    ''' Controlの委譲によるCtl_GcX固有メソッド(.CdCheck()など)の呼出しに注意のこと。
    ''' 委譲不可なCdBoxは、必要に応じ明示的なキャストが必要。</remarks>
    Private Function InitJoken(ByRef PO_ErrMsg As String) As Integer
        ' Returns 0 only when every reset succeeds; otherwise it returns -255 with the message in
        ' PO_ErrMsg.
        Dim nRet As Integer = -255
        Dim sVal As String = ""

        Try
            PO_ErrMsg = ""

            ' The radio state and m_nSimeType are reset together, because setting Checked does not
            ' run radSimeType_Click.
            m_nSimeType = FKDef.genmSimeType.Tuki
            Me.radSimeType_Tuki.Checked = True

            'iniファイルにある場合、値を取得 iniファイルの値を初期表示する
            If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "SimeYmd", sVal) = 0 And sVal <> "" Then
                Me.txtSimeYmd.Text = sVal
            Else
                '現在の年月から締め日を編集
                Me.txtSimeYmd.Text = Com06.Com06_99toDD(Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "99")
            End If

            With txtSeqskCd_Fr
                ' Each code box is cleared and then CdCheck is run, so the control re-evaluates
                ' its now-empty code.
                .Text = ""
                .CdCheck()
            End With

            With txtSeqskCd_To
                .Text = ""
                .CdCheck()
            End With

            With txtTokskBnr
                .Text = ""
                .CdCheck()
            End With

            '事業区分
            FK04_GetComboSelectIndex(Me.cboJigyou, gstrInpJigyou, True, 0, 0)

            With txtTanCd
                .Text = ""
                .CdCheck()
            End With

            '入金元区分(口座)
            Me.cboNyukinGrpKbn.Items.Clear()
            ' Items are cleared before refilling, so a repeated InitJoken does not duplicate
            ' entries; index 0 is then selected.
            FK04_SetCombo_NyukinGrp(True, "", Me.cboNyukinGrpKbn)
            Me.cboNyukinGrpKbn.SelectedIndex = 0

            Me.txtTokskKbn1.Text = ""
            Me.txtTokskKbn2.Text = ""
            Me.txtTokskKbn3.Text = ""
            Me.txtTokskKbn4.Text = ""
            Me.txtTokskKbn5.Text = ""

            ' Both option check boxes start unchecked on every initialization.
            Me.chkNotRecalc_IkkatuZei.Checked = False           'V7一括税再計算しない
            Me.chkKaisyuOnly.Checked = False                    'V7回収情報のみ対象

            nRet = 0
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return nRet
    End Function


End Class
