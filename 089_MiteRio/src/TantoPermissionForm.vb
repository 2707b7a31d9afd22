''' <summary>
''' Edits the function permissions of one staff member, or, when the staff code is left blank, the
''' shared setting used by every staff member without an individual one. Confirming a code loads one
''' permission list per category into nine m_bnrKengen lists. The category radio buttons choose
''' which list lstView shows as checked rows, and the checks are copied back into that list before
''' another category is shown or before saving. F5 saves on bgWorker, folding each program's checked
''' rows into one KYOKA_KBN sum; F9 deletes the individual setting; F11 swaps in the code returned
''' by FRM_M30_002; F6 goes back to code entry. SubChangeMode's Init, Kakutei and InitErr modes
''' decide which panels and function keys are usable.
''' </summary>
Public Class TantoPermissionForm
    Inherits MiteRio.FRM_COM01_001

    ''' <summary>
    ''' Screen states applied by SubChangeMode: InitErr after a failed save, Init while a staff code
    ''' is being entered, Kakutei once that code's lists are loaded and shown.
    ''' </summary>
    Private Enum MyMode
        InitErr = 0
        Init
        Kakutei
    End Enum

    ''' <summary>
    ''' Height in pixels of pnlKengen that lstView leaves uncovered; Load and Resize both set the
    ''' list height to the panel height minus this value.
    ''' </summary>
    Private Const C_GAP_HEIGHT As Integer = 40

    ''' <summary>
    ''' One permission list per category, index 0 to 8 matching radBunrui0 to radBunrui8. GetKengen
    ''' fills them, SetKengenFromList edits them in place, and DoWork reads all nine when saving.
    ''' </summary>
    Private m_bnrKengen0 As New List(Of CLS_M30_Kengen.gtypKengen)
    Private m_bnrKengen1 As New List(Of CLS_M30_Kengen.gtypKengen)
    Private m_bnrKengen2 As New List(Of CLS_M30_Kengen.gtypKengen)
    Private m_bnrKengen3 As New List(Of CLS_M30_Kengen.gtypKengen)
    Private m_bnrKengen4 As New List(Of CLS_M30_Kengen.gtypKengen)
    Private m_bnrKengen5 As New List(Of CLS_M30_Kengen.gtypKengen)
    Private m_bnrKengen6 As New List(Of CLS_M30_Kengen.gtypKengen)
    Private m_bnrKengen7 As New List(Of CLS_M30_Kengen.gtypKengen)
    Private m_bnrKengen8 As New List(Of CLS_M30_Kengen.gtypKengen)

    ''' <summary>
    ''' Category whose list lstView is showing; -1 means none is shown yet, so there are no list
    ''' rows to copy back on the next switch.
    ''' </summary>
    Private m_bunruiNo As Integer
    ''' <summary>
    ''' Refers to one of the nine lists rather than holding a copy, since List is a reference type,
    ''' so ShowKengen and SetKengenFromList read and change that category's list directly.
    ''' </summary>
    Private m_kengen As List(Of CLS_M30_Kengen.gtypKengen)
    ''' <summary>
    ''' Last mode applied by SubChangeMode, assigned even when the mode value is not recognised.
    ''' </summary>
    Private m_mode As MyMode
    Private m_kengenAdd As Boolean
    Private m_kengenEdt As Boolean
    Private m_kengenDel As Boolean

    ''' <summary>
    ''' Back colour of the checked category button; all other buttons get gcolorButtonBack.
    ''' </summary>
    Private m_colorSelected As Color = Color.DarkSlateBlue
    ''' <summary>
    ''' Nine buttons indexed 0 to 8 so loops can reach a category by its number.
    ''' </summary>
    Private m_bnruiRad(8) As RadioButton


#Region " フォーム　ロード "

    ''' <summary>
    ''' Builds the data access object and labels the category buttons before any handler runs. Any
    ''' text left in ErrMsg, from a failed call or an exception, is shown in Finally and sets
    ''' DialogResult to Abort, including after the early Exit Sub.
    ''' </summary>
    Public Sub New()

        'この呼び出しは、Windows フォーム デザイナーで必要です。
        InitializeComponent()

        '初期処理
        Dim vBunruiNm(8) As String
        ' Shared by GetBunruiNm and InitControl so the single Finally block reports whichever of
        ' them failed.
        Dim ErrMsg As String = ""

        Try
            '画面ID/画面名設定（拡張なしの場合は、設定なし）
            Me.Text = Me.lblFrmTitle.Text
            ' Permission flags for this screen, obtained by passing -1 to the FK01_Kengen checks.
            Me.m_kengenAdd = FK01_Kengen_CanAdd(-1)
            Me.m_kengenEdt = FK01_Kengen_CanEdit(-1)
            Me.m_kengenDel = FK01_Kengen_CanDelete(-1)

            'コントロール表示最大化、最背面化
            Me.pnl1.SendToBack()
            ' WinForms docks controls from the back of the z-order first, so sending these panels
            ' back lets them claim their edges before pnlTanto docks to the top and pnlKengen
            ' fills the rest.
            Me.pnlFoot.SendToBack()
            Me.pnlTitle.SendToBack()
            Me.pnlTanto.Dock = DockStyle.Top
            Me.pnlKengen.Dock = DockStyle.Fill

            ' Every database call on this form goes through this shared object, so it must exist
            ' before GetBunruiNm and the later loads, updates and deletes.
            MDL_M30_Main.m_clsKengen = New CLS_M30_Kengen(gcnnMain)

            ' Fills the button array; the loop below and the CheckedChanged handler find a
            ' category by its index here.
            Me.m_bnruiRad(0) = Me.radBunrui0
            Me.m_bnruiRad(1) = Me.radBunrui1
            Me.m_bnruiRad(2) = Me.radBunrui2
            Me.m_bnruiRad(3) = Me.radBunrui3
            Me.m_bnruiRad(4) = Me.radBunrui4
            Me.m_bnruiRad(5) = Me.radBunrui5
            Me.m_bnruiRad(6) = Me.radBunrui6
            Me.m_bnruiRad(7) = Me.radBunrui7
            Me.m_bnruiRad(8) = Me.radBunrui8

            ' Fills nine category names; a negative result leaves the constructor, and the Finally
            ' block shows whatever message it returned.
            If MDL_M30_Main.m_clsKengen.GetBunruiNm(vBunruiNm, ErrMsg) < 0 Then
                Exit Sub
            End If

            ' Labels each button with its category name. When gunyGAIKOKU_RIYO is 0, the button
            ' whose trimmed name is "輸出入管理" is hidden, but that category's list is still loaded by
            ' GetKengen and written by DoWork.
            For x As Integer = 0 To 8
                m_bnruiRad(x).Text = vBunruiNm(x)
                If gunyGAIKOKU_RIYO = 0 AndAlso vBunruiNm(x).Trim = "輸出入管理" Then
                    m_bnruiRad(x).Visible = False
                End If
            Next

            '画面内容初期化
            InitControl(ErrMsg)
        Catch ex As Exception
            ' A StackTrace created inside the Catch has the current method as frame 0, so the
            ' message gains this class and method name; the other handlers build their messages
            ' the same way.
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "担当者機能制限", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = DialogResult.Abort
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Restores the window state and bounds that FormClosing saved under this form's Name, sizes
    ''' the list, then enters Init mode.
    ''' </summary>
    Private Sub FRM_M30_001_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '初期処理
        Dim sErrMsg As String = ""
        Dim LocalIniVal As String = ""

        ' If FK01_UpdateActivePG returns a negative value, Exit Try skips both the restore and the
        ' switch to Init mode; Finally shows its message.
        Try
            'メインフォームのスレッド用にアクティブプロジェクトを更新
            If FK01_UpdateActivePG(gstrPgID, Me.Handle, sErrMsg) < 0 Then
                Exit Try
            End If

            '前回位置・大きさ読込
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", LocalIniVal) = 0 And LocalIniVal <> "" Then
                ' The saved state is compared with CStr of the enum, which is its number text, for
                ' example "2" for Maximized. A saved Minimized state applies nothing, so the form
                ' opens at its default state and bounds instead of minimised.
                If LocalIniVal = CStr(FormWindowState.Maximized) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf LocalIniVal = CStr(FormWindowState.Minimized) Then
                Else
                    ' In the normal state, width, height, top and left are each restored only when
                    ' their own read succeeds and is non-empty; a non-numeric value makes CInt
                    ' throw, and the Catch reports it.
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", LocalIniVal) = 0 And LocalIniVal <> "" Then
                        Me.Width = CInt(LocalIniVal)
                    End If

                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", LocalIniVal) = 0 And LocalIniVal <> "" Then
                        Me.Height = CInt(LocalIniVal)
                    End If

                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", LocalIniVal) = 0 And LocalIniVal <> "" Then
                        Me.Top = CInt(LocalIniVal)
                    End If

                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", LocalIniVal) = 0 And LocalIniVal <> "" Then
                        Me.Left = CInt(LocalIniVal)
                    End If
                End If
            End If

            ' Runs after the saved size is applied so the list matches the panel's final height.
            Me.lstView.Height = Me.pnlKengen.Height - C_GAP_HEIGHT

            '自画面初期画面遷移処理
            Me.SubChangeMode(MyMode.Init)
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, "担当者機能制限", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region

#Region " フォーム　クローズ "

    ''' <summary>
    ''' Asks for confirmation only while btnF5 is enabled. Answering No cancels the close and skips
    ''' both the log entry and the ini writes below.
    ''' </summary>
    Private Sub FRM_M32_001_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        '終了確認
        'F1を押されても表示させないように。最後にポップアップするように
        If Me.btnF5.Enabled = True Then
            If MessageBox.Show("終了してよろしいですか？", "担当者機能制限", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                e.Cancel = True
                Me.ActiveControl = lstView
                Exit Sub
            End If
        End If
        '操作ログ記録
        Call FK01_WriteOpeLog("終了", "")

        'ウィンドウ状態取得
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", Me.WindowState)

        'ウィンドウサイズ取得
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", Me.Width)
        ' Size and position are saved even when the form is maximized or minimized; Load reads
        ' them back only when the saved state is neither.
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", Me.Height)

        'ウィンドウ位置取得
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", Me.Top)
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", Me.Left)

    End Sub

#End Region

#Region " フォーム　リサイズ "
    ''' <summary>
    ''' フォームサイズ変更イベント処理
    ''' </summary>
    Private Sub FRM_M30_001_Resize(sender As Object, e As System.EventArgs) Handles Me.Resize
        ' Keeps the fixed gap below the list as pnlKengen grows or shrinks with the form.
        Me.lstView.Height = Me.pnlKengen.Height - C_GAP_HEIGHT
    End Sub
#End Region

#Region " 担当者指定 "
    ''' <summary>
    ''' Enter validates the typed code with CdCheck and then runs the same path as choosing a code
    ''' from the lookup, calling that handler directly with Nothing arguments.
    ''' </summary>
    Private Sub txtTanCd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTanCd.KeyDown
        Dim ErrMsg As String = ""
        Try
            If e.KeyCode = Keys.Enter Then
                e.Handled = True
                Me.txtTanCd.CdCheck()
                Call Me.txtTanCd_SansyoSelected(Nothing, Nothing)
            End If
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "担当者機能制限", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Refreshes the label that says whether the code has its own setting each time the code
    ''' changes.
    ''' </summary>
    Private Sub txtTanCd_ModifiedChanged(sender As System.Object, e As System.EventArgs) Handles txtTanCd.ModifiedChanged
        '設定の有無チェック表示
        Call ShowSetteiUmu()
    End Sub


    ''' <summary>
    ''' Runs when a staff code is confirmed: it refuses "9999", updates the setting-status label,
    ''' loads all nine category lists and shows category 0.
    ''' </summary>
    Private Sub txtTanCd_SansyoSelected(ByRef sender As Object, Cd As String) Handles txtTanCd.SansyoSelected
        Dim ErrMsg As String = ""
        Try
            ' The code "9999" is rejected with a message that the administrator's permissions
            ' cannot be set, and focus returns to the code box.
            If txtTanCd.Text = "9999" Then
                MessageBox.Show("管理者の権限は設定できません。管理者以外の担当者を選択してください", "担当者機能制限", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.ActiveControl = txtTanCd
                Exit Sub
            End If

            '設定の有無チェック表示
            Call ShowSetteiUmu()

            'アクティブな権限データを取得
            Call GetKengen()

            '表示はデフォルトではシステム管理
            Me.m_kengen = Me.m_bnrKengen0
            ' Setting Checked raises CheckedChanged only if the state changes, so the handler is
            ' also called directly for the case where radBunrui0 was already checked. When the
            ' event does fire, the handler runs twice, and the second pass copies back the checks
            ' it has just displayed.
            Me.radBunrui0.Checked = True
            Call Me.radBunrui0_CheckedChanged(Me.radBunrui0, Nothing)

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "担当者機能制限", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Updates lblSetumei with whether the current code has an individual setting; a blank code
    ''' means the shared setting for everyone without one.
    ''' </summary>
    Private Sub ShowSetteiUmu()
        Dim ErrMsg As String = ""
        Try
            If Me.txtTanCd.Text = "" Then
                Me.lblSetumei.Text = "個別設定されていない全ての担当者"
                Exit Sub
            End If

            ' A result of 0 means a setting exists, a positive result means none, and a negative
            ' result leaves the label unchanged while Finally shows ErrMsg.
            Dim SettUmu As Integer = MDL_M30_Main.m_clsKengen.CheckTantoKengenUmu(Me.txtTanCd.Text, ErrMsg)
            If SettUmu < 0 Then
                Exit Sub
            End If

            If SettUmu = 0 Then
                Me.lblSetumei.Text = "設定あり"
            Else
                Me.lblSetumei.Text = "未設定"
            End If
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "担当者機能制限", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Loads every category's permissions for the current staff code, then switches to Kakutei. The
    ''' edit state is entered only if all nine loads succeed.
    ''' </summary>
    Private Sub GetKengen()
        Dim ErrMsg As String = ""
        Try
            ' Points m_kengen at list n each time round the loop so the load call below receives
            ' that category's list. After the loop it points at list 8, which is why the caller
            ' points it back at list 0.
            For n As Integer = 0 To 8
                Select Case n
                    Case 0
                        Me.m_kengen = m_bnrKengen0
                    Case 1
                        Me.m_kengen = m_bnrKengen1
                    Case 2
                        Me.m_kengen = m_bnrKengen2
                    Case 3
                        Me.m_kengen = m_bnrKengen3
                    Case 4
                        Me.m_kengen = m_bnrKengen4
                    Case 5
                        Me.m_kengen = m_bnrKengen5
                    Case 6
                        Me.m_kengen = m_bnrKengen6
                    Case 7
                        Me.m_kengen = m_bnrKengen7
                    Case 8
                        Me.m_kengen = m_bnrKengen8
                End Select

                ' A negative result stops the loop before the Kakutei switch, so pnlKengen stays
                ' hidden and the function keys stay unused.
                If MDL_M30_Main.m_clsKengen.GetKengen(n, Me.txtTanCd.Text, Me.m_kengen, ErrMsg) < 0 Then
                    Exit Sub
                End If
            Next

            '「担当者指定」に遷移した時、条件項目を入力した時に一気に表示
            Call SubChangeMode(MyMode.Kakutei)

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "担当者機能制限", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds lstView from the list for m_bunruiNo, with one row per program and permission pair:
    ''' the program name, then the label for that KYOKA_KBN value (2 update, 4 new, 8 edit, 16
    ''' delete, 32 export, 64 report, 128 Excel, 256 display).
    ''' </summary>
    Private Sub ShowKengen()
        Dim ErrMsg As String = ""
        Try
            ' A value outside 0 to 8, such as -1, matches no case and leaves m_kengen pointing at
            ' its previous list.
            Select Case Me.m_bunruiNo
                Case 0
                    Me.m_kengen = Me.m_bnrKengen0
                Case 1
                    Me.m_kengen = Me.m_bnrKengen1
                Case 2
                    Me.m_kengen = Me.m_bnrKengen2
                Case 3
                    Me.m_kengen = Me.m_bnrKengen3
                Case 4
                    Me.m_kengen = Me.m_bnrKengen4
                Case 5
                    Me.m_kengen = Me.m_bnrKengen5
                Case 6
                    Me.m_kengen = Me.m_bnrKengen6
                Case 7
                    Me.m_kengen = Me.m_bnrKengen7
                Case 8
                    Me.m_kengen = Me.m_bnrKengen8
            End Select

            ' BeginUpdate holds repainting while the rows are cleared and re-added, and EndUpdate
            ' below releases it.
            Me.lstView.BeginUpdate()
            Me.lstView.Items.Clear()
            Dim _ListViewItem As ListViewItem = Nothing
            ' Row order follows the list order: all permissions of the first program, then all of
            ' the second, and so on.
            For i As Integer = 0 To m_kengen.Count - 1
                For x As Integer = 0 To m_kengen.Item(i).SubItem.Count - 1
                    Select Case m_kengen.Item(i).SubItem.Item(x).KYOKA_KBN
                        Case 2
                            _ListViewItem = New ListViewItem(New String() {m_kengen.Item(i).PG_NM, "更新（実行）"})
                        Case 4
                            _ListViewItem = New ListViewItem(New String() {m_kengen.Item(i).PG_NM, "新規"})
                        Case 8
                            _ListViewItem = New ListViewItem(New String() {m_kengen.Item(i).PG_NM, "修正"})
                        Case 16
                            _ListViewItem = New ListViewItem(New String() {m_kengen.Item(i).PG_NM, "削除"})
                        Case 32
                            _ListViewItem = New ListViewItem(New String() {m_kengen.Item(i).PG_NM, "エクスポート"})
                        Case 64
                            _ListViewItem = New ListViewItem(New String() {m_kengen.Item(i).PG_NM, "帳票"})
                        Case 128
                            _ListViewItem = New ListViewItem(New String() {m_kengen.Item(i).PG_NM, "エクセル"})
                        Case 256
                            _ListViewItem = New ListViewItem(New String() {m_kengen.Item(i).PG_NM, "表示"})
                    End Select

                    ' The row name stores "program index,permission index" so SetKengenFromList
                    ' can find the entry again. For example, the third permission of the second
                    ' program is named "1,2".
                    _ListViewItem.Name = i.ToString & "," & x.ToString
                    _ListViewItem.Checked = m_kengen.Item(i).SubItem.Item(x).KengenOn
                    Me.lstView.Items.Add(_ListViewItem)
                Next
            Next

            Me.lstView.EndUpdate()

            ' フォーカスを明確化
            Me.ActiveControl = lstView

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "担当者機能制限", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region

#Region " 画面モード "
    ''' <summary>
    ''' Applies one screen mode to the panels, the code box and the F5 to F11 keys, then stores it
    ''' in m_mode. Any error is shown here rather than returned.
    ''' </summary>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        Dim ErrMsg As String = ""

        Try
            Select Case PI_Mode
                ' After a failed save, pnl1 is hidden and every function key from F5 to F11 is
                ' marked unused.
                Case MyMode.InitErr     '初期表示時関数コールでエラー
                    '制御コントロール設定
                    Me.pnl1.Visible = False
                    '処理ボタン設定
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)     '未使用
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)     '未使用
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)     '未使用
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)     '未使用
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)     '未使用（クリア）
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)     '未使用
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)     '未使用

                ' Code entry: the code box becomes editable again, the permission panel is hidden,
                ' and F5 to F11 are all unused.
                Case MyMode.Init    '初期表示時（検索条件は未表示）
                    '制御コントロール設定
                    Me.txtTanCd.ReadOnly = False
                    Me.txtTanCd.TabStop = True
                    Me.pnlTanto.Visible = True
                    Me.pnlKengen.Visible = False
                    ' Reset so the next category switch does not copy the old rows into freshly
                    ' loaded lists.
                    m_bunruiNo = -1


                    '処理ボタン設定
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)     '未使用
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)     '未使用
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)     '未使用
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)     '未使用
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)     '未使用（クリア）
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)     '未使用
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)     '未使用

                    '初期フォーカス
                    Me.ActiveControl = Me.txtTanCd

                ' Editing: the code is locked and the permission panel is shown. F5 (save), F6
                ' (back), F11 (copy) and, for a non-blank code, F9 (delete) become usable.
                Case MyMode.Kakutei    ' 確定後
                    '制御コントロール設定
                    Me.txtTanCd.ReadOnly = True
                    Me.txtTanCd.TabStop = False
                    Me.pnlKengen.Visible = True

                    '処理ボタン設定
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)     '未使用
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)     '未使用
                    If Me.txtTanCd.Text = "" Then '個別設定されてない全ての担当者の場合　消せない
                        Call Me.SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Else
                        Call Me.SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.CanUse)
                    End If

                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)     '未使用
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)

                Case Else
                    ' An unrecognised mode changes no controls, but it still reaches the
                    ' assignment of m_mode below.
                    ErrMsg = "入力パラメータが不正です。" & vbCrLf & "PI_Mode = " & PI_Mode & "  SubChangeModeプロシージャ"
            End Select

            ' モードを変更
            m_mode = PI_Mode

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "担当者機能制限", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region


#Region " 画面部品操作 "
    ''' <summary>
    ''' Shared by all nine category buttons. Unchecking the previous button also raises this event,
    ''' so only the button that becomes checked is acted on.
    ''' </summary>
    Private Sub radBunrui0_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles radBunrui0.CheckedChanged, radBunrui1.CheckedChanged, radBunrui2.CheckedChanged, radBunrui3.CheckedChanged, radBunrui4.CheckedChanged, radBunrui5.CheckedChanged, radBunrui6.CheckedChanged, radBunrui7.CheckedChanged, radBunrui8.CheckedChanged
        Dim ErrMsg As String = ""

        Try
            Dim _Rad As RadioButton = DirectCast(sender, RadioButton)
            ' The order matters: SetKengenFromList must run while m_kengen and lstView still
            ' belong to the old category, and only then is m_bunruiNo changed and ShowKengen
            ' called.
            If _Rad.Checked = True Then
                For x As Integer = 0 To 8
                    If m_bnruiRad(x) Is _Rad Then
                        m_bnruiRad(x).BackColor = m_colorSelected
                    Else
                        m_bnruiRad(x).BackColor = gcolorButtonBack
                    End If
                Next
                If Me.m_bunruiNo >= 0 Then
                    Call Me.SetKengenFromList()
                End If
                ' The category number is the last character of the button name, so radBunrui5
                ' gives 5; this relies on the names ending in a single digit that matches the list
                ' index.
                Me.m_bunruiNo = CInt(Strings.Right(_Rad.Name, 1))
                Me.ShowKengen()
            End If
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "担当者機能制限", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Checks only the rows shown, which belong to the current category; the stored list changes
    ''' when the rows are copied back on a category switch or on F5.
    ''' </summary>
    Private Sub btnAllCheck_Click(sender As System.Object, e As System.EventArgs) Handles btnAllCheck.Click
        For i As Integer = 0 To Me.lstView.Items.Count - 1
            Me.lstView.Items.Item(i).Checked = True
        Next
    End Sub

    ''' <summary>
    ''' Clears only the current category's rows, in the same way as the check-all button.
    ''' </summary>
    Private Sub btnAllClear_Click(sender As System.Object, e As System.EventArgs) Handles btnAllClear.Click
        For i As Integer = 0 To Me.lstView.Items.Count - 1
            Me.lstView.Items.Item(i).Checked = False
        Next
    End Sub

    ''' <summary>
    ''' Copies each row's check state into the m_kengen entry named by the row. The rows must have
    ''' been built by ShowKengen from this same m_kengen, or the indices would point at the wrong
    ''' entries.
    ''' </summary>
    Private Sub SetKengenFromList()
        Dim _SubKengen As CLS_M30_Kengen.gtypSubKengen
        Dim str As String()
        For i As Integer = 0 To Me.lstView.Items.Count - 1
            ' Splits the row name "i,x" into the program index and the permission index.
            str = Split(Me.lstView.Items.Item(i).Name, ",")
            _SubKengen = Me.m_kengen.Item(CInt(str(0))).SubItem.Item(CInt(str(1)))
            _SubKengen.KengenOn = Me.lstView.Items.Item(i).Checked
            ' The edited entry goes back in by RemoveAt and Insert at the same index, keeping the
            ' permission order, and with it the row names, unchanged.
            Me.m_kengen.Item(CInt(str(0))).SubItem.RemoveAt(CInt(str(1)))
            Me.m_kengen.Item(CInt(str(0))).SubItem.Insert(CInt(str(1)), _SubKengen)
        Next
    End Sub
#End Region

#Region " 画面内容初期化 "
    '機能：条件項目、サブコントロ−ルの初期化

    Private Sub InitControl(ByRef PO_ErrMsg As String)

        Try
            ' Clears the error output, forgets the shown category, unchecks every category button
            ' and blanks the staff code. Errors are returned through PO_ErrMsg for the caller to
            ' show.
            PO_ErrMsg = ""
            m_bunruiNo = -1

            ' Unchecking raises CheckedChanged, but the handler ignores buttons that become
            ' unchecked, and with m_bunruiNo at -1 nothing would be copied back anyway.
            Me.radBunrui0.Checked = False
            Me.radBunrui1.Checked = False
            Me.radBunrui2.Checked = False
            Me.radBunrui3.Checked = False
            Me.radBunrui4.Checked = False
            Me.radBunrui5.Checked = False
            Me.radBunrui6.Checked = False
            Me.radBunrui7.Checked = False
            Me.radBunrui8.Checked = False
            Me.txtTanCd.Text = ""
            Me.txtTanCd.CdCheck()


        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        End Try

    End Sub

#End Region

#Region " 処理系コントロール制御 "
    ''' <summary>
    ''' F5更新クリック時処理
    ''' </summary>
    Protected Overrides Sub SubF5Syori()
        Dim sErrMsg As String = ""
        ' The visible rows are copied into the current category's list first; otherwise, checks
        ' changed since the last category switch would be missing from what DoWork saves.
        Try
            Call SetKengenFromList()

            '説明書き設定
            Me.lblSetumei.Text = ""

            '入力コントロールを使用禁止にする
            Me.Enabled = False

            'ウェイト表示開始
            Me.Cursor = Cursors.WaitCursor
            ' The form stays disabled and the progress display keeps running until
            ' RunWorkerCompleted; if starting the worker throws, the Catch below undoes both.
            Me.Ani_ProgressRev1.StartDsp()
            Me.bgWorker.RunWorkerAsync()

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name

            '説明書き設定
            Me.lblSetumei.Text = ""

            '入力コントロールを使用可能にする
            Me.Enabled = True

            'ウェイト表示終了
            Me.Cursor = Cursors.Default
            Me.Ani_ProgressRev1.EndDsp()

        Finally
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, "担当者機能制限", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Goes back to code entry without saving; the loaded lists are replaced the next time a code
    ''' is confirmed.
    ''' </summary>
    Protected Overrides Sub SubF6Syori()
        Dim sErrMsg As String = ""
        Try
            Call SubChangeMode(MyMode.Init)
            Exit Sub

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name

        Finally
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, "担当者機能制限", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub

    Protected Overrides Sub SubF7Syori()
    End Sub

    Protected Overrides Sub SubF8Syori()
    End Sub

    ''' <summary>
    ''' After confirmation, deletes the current staff member's individual setting, then clears the
    ''' screen and returns to Init. The Finally block re-enables the form on every path, including
    ''' No and failure.
    ''' </summary>
    Protected Overrides Sub SubF9Syori()
        Dim sErrMsg As String = ""

        Try
            '確認メッセージ表示
            If MessageBox.Show("この担当者の設定を全て削除します。" & vbCrLf & "削除後は全ての担当者用の設定が有効になります。よろしいですか？", "担当者機能制限", MessageBoxButtons.YesNo) = DialogResult.No Then
                Exit Try
            End If

            '説明書き設定
            Me.lblSetumei.Text = ""

            '入力コントロールを使用禁止にする
            Me.Enabled = False

            'ウェイト表示開始
            Me.Cursor = Cursors.WaitCursor
            ' The operation log entry below is written before the delete runs, so it is recorded
            ' even if the delete fails.
            Me.Ani_ProgressRev1.StartDsp()

            '操作ログ記録
            Call FK01_WriteOpeLog("削除", "個別設定の削除, 担当者: " & Me.txtTanCd.Text & " " & Me.lblTanRm.Text)

            '選択された担当者の権限データを削除
            If MDL_M30_Main.m_clsKengen.FncDelete(txtTanCd.Text, True, sErrMsg) < 0 Then
                ' Exit Try still runs Finally, which shows the message left in sErrMsg and skips
                ' the screen reset.
                Exit Try
            End If

            '画面クリア
            InitControl(sErrMsg)

            '初期化後に初期表示
            Call Me.SubChangeMode(MyMode.Init)

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            '説明書き設定
            Me.lblSetumei.Text = ""

            '入力コントロールを使用可能にする
            Me.Enabled = True

            'ウェイト表示終了
            Me.Cursor = Cursors.Default
            Me.Ani_ProgressRev1.EndDsp()

            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, "担当者機能制限", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Protected Overrides Sub SubF10Syori()
    End Sub

    Protected Overrides Sub SubF11Syori()
        Dim ErrMsg As String = ""
        ' F11 is marked in use while FRM_M30_002 is open, and Finally makes it usable again,
        ' including after the early Exit Sub.
        Try
            '選択系ボタン
            Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.InUse)

            '複写
            Dim _frmM30_002 As New FRM_M30_002
            _frmM30_002.m_SrcTanCd = Me.txtTanCd.Text
            _frmM30_002.ShowDialog()
            ' A blank m_CopyTanCd means the dialog returned no code, and the screen is left as it
            ' was.
            If _frmM30_002.m_CopyTanCd = "" Then
                Exit Sub
            End If
            ' The returned code replaces the current one and is validated with CdCheck, as
            ' pressing Enter would do.
            Me.txtTanCd.Text = _frmM30_002.m_CopyTanCd
            Me.txtTanCd.CdCheck()

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "担当者機能制限", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)
        End Try

    End Sub
#End Region

#Region "BackgroundWorker"

    ''' <summary>
    ''' データベース処理コードが実行されるイベントハンドラ
    ''' DoWorkイベントハンドラは無限ループではなく
    ''' 数秒で処理が終わるものを繰り返し実行すること。
    ''' </summary>
    Private Sub bgWorker_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgWorker.DoWork

        ' Status from FncUpdate; it stays -255 until that call returns.
        Dim vlngStsW As Integer


        Dim BtnSts As Integer
        Dim _bnrKengen As List(Of CLS_M30_Kengen.gtypKengen) = Nothing
        Dim _kengen As New List(Of CLS_M30_Kengen.gtypKengen)

        Dim ErrMsg As String = ""
        Try
            ' Starting at -255 means an exception before FncUpdate returns leaves -255, which
            ' RunWorkerCompleted treats as failure.
            e.Result = -255

            vlngStsW = -255

            ' Flattens the nine category lists into _kengen in category order, with one entry per
            ' program carrying its combined KYOKA_KBN.
            For x As Integer = 0 To 8
                Select Case x
                    Case 0
                        _bnrKengen = m_bnrKengen0
                    Case 1
                        _bnrKengen = m_bnrKengen1
                    Case 2
                        _bnrKengen = m_bnrKengen2
                    Case 3
                        _bnrKengen = m_bnrKengen3
                    Case 4
                        _bnrKengen = m_bnrKengen4
                    Case 5
                        _bnrKengen = m_bnrKengen5
                    Case 6
                        _bnrKengen = m_bnrKengen6
                    Case 7
                        _bnrKengen = m_bnrKengen7
                    Case 8
                        _bnrKengen = m_bnrKengen8
                End Select

                ' KYOKA_KBN is the sum of the checked permission values. For example, checking new
                ' (4) and edit (8) gives 12; that is at least 2, so it becomes 13. If the FK01
                ' checks below find an action right but no display right while KINOU_MAX allows
                ' display, 256 is added, giving 269.
                For i As Integer = 0 To _bnrKengen.Count - 1
                    BtnSts = 0
                    For j As Integer = 0 To _bnrKengen.Item(i).SubItem.Count - 1
                        If _bnrKengen.Item(i).SubItem.Item(j).KengenOn Then
                            BtnSts += _bnrKengen.Item(i).SubItem.Item(j).KYOKA_KBN
                        End If
                    Next
                    ' The program's entry is taken and changed here, and then added to _kengen for
                    ' saving; the sum calculated above replaces its KYOKA_KBN.
                    Dim _gtypK As CLS_M30_Kengen.gtypKengen = _bnrKengen.Item(i)
                    _gtypK.KYOKA_KBN = BtnSts
                    ' Every permission value listed in ShowKengen is at least 2, so any checked
                    ' row adds the 1, and a program with nothing checked stays at 0.
                    If _gtypK.KYOKA_KBN >= 2 Then        'bit 1・・・コントロール大の（実行）時のみに（実行）権限を付与 
                        _gtypK.KYOKA_KBN += 1
                    End If

                    '実効権限セットされてかつ、表示が無い場合
                    ' ⇒ 表示付与
                    If (FK01_Kengen_CanExecute(_gtypK.KYOKA_KBN) Or
                         FK01_Kengen_CanAdd(_gtypK.KYOKA_KBN) Or
                         FK01_Kengen_CanEdit(_gtypK.KYOKA_KBN) Or
                         FK01_Kengen_CanDelete(_gtypK.KYOKA_KBN)) And Not FK01_Kengen_CanSyokai(_gtypK.KYOKA_KBN) AndAlso FK01_Kengen_CanSyokai(_gtypK.KINOU_MAX) Then
                        ' The FK01 calls in the condition above use And and Or, which do not
                        ' short-circuit, so every check runs; only the final KINOU_MAX test sits
                        ' behind AndAlso.
                        _gtypK.KYOKA_KBN += 256
                    End If
                    _kengen.Add(_gtypK)
                Next
            Next

            '操作ログ記録
            If txtTanCd.Text = "" Then
                ' The log text tells the shared setting, stored under a blank code, apart from a
                ' named staff member.
                Call FK01_WriteOpeLog("更新", "個別設定されていないすべての担当者")
            Else
                Call FK01_WriteOpeLog("更新", "担当者: " & Me.txtTanCd.Text & " " & Me.lblTanRm.Text)
            End If

            ' Sends the staff code and the flattened list to FncUpdate; its return value becomes
            ' e.Result, and any message it returns is shown in Finally.
            vlngStsW = MDL_M30_Main.m_clsKengen.FncUpdate(Me.txtTanCd.Text, _kengen, True, ErrMsg)

            e.Result = vlngStsW

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "担当者機能制限", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 処理状態が変わったときのイベントハンドラ。
    ''' 変わった率がProgressChangedEventArgs.ProgressPercentage。
    ''' ユーザー状態がProgressChangedEventArgs.UserState
    ''' 処理をアプリ側へ返すときに使用する
    ''' </summary>
    Private Sub bgWorker_ProgressChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorker.ProgressChanged

    End Sub

    ''' <summary>
    ''' BackgroundWorkerDoWorkイベントハンドラが処理を終了した時のイベントハンドラ。
    ''' </summary>
    Private Sub bgWorker_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorker.RunWorkerCompleted
        ' Runs after DoWork ends. It undoes the busy state set by SubF5Syori and then chooses the
        ' next mode from e.Result.
        Dim ErrMsg As String = ""
        Try
            '説明書き設定
            Me.lblSetumei.Text = ""

            '入力コントロールを使用可能にする
            Me.Enabled = True

            'ウェイト表示終了
            Me.Cursor = Cursors.Default
            Me.Ani_ProgressRev1.EndDsp()

            ' Only -255 counts as failure: DoWork never got a result from FncUpdate, or FncUpdate
            ' returned -255 itself. This leads to InitErr and FK01_FncToTopGamenEx. Any other
            ' value, including other negative ones, clears the screen and returns to Init.
            Select Case CInt(e.Result)
                Case -255
                    Call SubChangeMode(MyMode.InitErr)
                    FK01_FncToTopGamenEx(Me.Handle, ErrMsg)
                ' A successful save blanks the code, unchecks the buttons and returns to code
                ' entry, so the next edit starts from a fresh load.
                Case Else
                    '画面クリア
                    InitControl(ErrMsg)
                    '初期化後に初期表示
                    Call Me.SubChangeMode(MyMode.Init)

            End Select
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            '説明書き設定
            Me.lblSetumei.Text = ""

            '入力コントロールを使用可能にする
            Me.Enabled = True

            'ウェイト表示終了
            Me.Cursor = Cursors.Default
            Me.Ani_ProgressRev1.EndDsp()

            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "担当者機能制限", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region


    ''' <summary>
    ''' Enter on a category button moves focus to the permission list instead of being handled by
    ''' the button.
    ''' </summary>
    Private Sub radBunrui0_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles radBunrui0.KeyDown, radBunrui1.KeyDown, radBunrui2.KeyDown, radBunrui3.KeyDown, radBunrui4.KeyDown, radBunrui5.KeyDown, radBunrui6.KeyDown, radBunrui7.KeyDown, radBunrui8.KeyDown
        Dim ErrMsg As String = ""
        Try
            If e.KeyCode = Keys.Enter Then
                e.Handled = True
                Me.ActiveControl = lstView
            End If
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "担当者機能制限", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

End Class
