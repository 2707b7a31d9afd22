' Startup and shutdown logic for the form. The constructor sets up the spreadsheet styles and
' headers, reads the four permission flags and creates the numbering helper on the main
' connection. The Load handler fills the combos, initializes the detail grid, restores the window
' placement from the program INI file, records the caller's window handle and enters key-input
' mode. FormClosing may ask for confirmation, then writes the same INI keys that Load reads and
' brings the caller window back to the front. Each routine collects its error text in a message
' string and shows it from its Finally block.
Option Strict Off
Option Explicit On

Partial Public Class FRM_C03_001
    Inherits FRM_COM01_001

#Region "スプレッドの列名称定数定義"

#End Region

#Region "メンバー変数定義"

    Private m_curRow As Integer = -1       '未選択を示す
    Private m_curCol As Integer = -1       '未選択を示す
    Private m_SpdMouseDownFlg As Boolean = False

    '画面モード

    'ユーザー操作識別用

    '他画面呼出元画面Handle
    Private m_Yobidasimoto_Handle As Integer = 0

#End Region

#Region "クラス変数定義"

#End Region

#Region "初期処理"
    '機能:フォームの初期化処理
    '返り:なし
    '機能説明: InitializeComponent()の後に記述する。
    Public Sub New()

        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' An empty message means success. A helper that fails fills it, and even after an early
        ' Exit Sub the Finally block still runs and shows the message.
        Dim strMsg As String = ""
        Try
            Me.Text = lblFrmTitle.Text
            Me.lblSetumei.Text = "" '説明文クリア

            'スプレッドデフォルト設定
            If SpdMakeNamedStyle(strMsg) <> 0 Then Exit Sub

            'スプレッド項目名初期化
            If SetSpdInfo(strMsg) <> 0 Then Exit Sub

            '画面関連権限取得
            With m_Kengen
                .Syokai = FK01_Kengen_CanSyokai(-1)
                .Add = FK01_Kengen_CanAdd(-1)
                .Edit = FK01_Kengen_CanEdit(-1)
                .Delete = FK01_Kengen_CanDelete(-1)
            End With

            '------------------------------------------------------------------
            'クラスインスタンス
            '------------------------------------------------------------------
            m_clsSaiban = New CLS_C03_Saiban(gcnnMain)

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message names this constructor
            ' rather than the place where the exception was thrown.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                   & sf.GetMethod.ReflectedType.ToString() & ControlChars.CrLf _
                   & sf.GetMethod.Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Abort lets the caller know that construction failed after the message was shown.
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            End If

        End Try

    End Sub

    '機能:フォームの初期化処理
    Private Sub FRM_M21_001_Load(ByVal sender As Object _
                               , ByVal e As System.EventArgs _
                               ) Handles MyBase.Load
        Dim strMsg As String = ""
        Dim strReadData As String = ""
        ' The flag becomes True only at the very end, so any early Exit Sub or exception leaves it
        ' False and the Finally block switches to the InitErr mode.
        Dim bInitOK As Boolean = False
        Try
            ' A negative result stops loading, and the Finally block then reports the message.
            If FK01_UpdateActivePG(gstrPgID, Me.Handle, strMsg) < 0 Then Exit Sub

            'コンボボックス選択項目作成
            If SetStaticCombo(strMsg) <> 0 Then
                Exit Sub
            End If

            '画面構成権限(クラス変数)初期化
            m_GamenKyoka.Initialize

            '明細初期化
            If SpdInitialize(strMsg) <> 0 Then Exit Sub

            'フォーム表示位置復帰
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", strReadData) = 0 Then
                ' FormClosing saves the value as CStr(FormWindowState), so Normal is 0, Minimized
                ' is 1 and Maximized is 2. A saved 1 is shown centred instead of minimized, 2
                ' opens maximized, and 0 or any other number restores the saved bounds.
                If IsNumeric(strReadData) = True Then
                    Select Case CInt(strReadData)
                        Case 1
                            COM09_LocateForm(Me, Com09_PosH.Center, Com09_PosV.Center)
                        Case 2
                            Me.WindowState = FormWindowState.Maximized
                        Case Else
                            ' Each bound is read on its own. A missing or non-numeric key leaves
                            ' the designer value for that bound only.
                            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", strReadData) = 0 Then
                                If IsNumeric(strReadData) = True Then Me.Left = CInt(strReadData)
                            End If
                            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", strReadData) = 0 Then
                                If IsNumeric(strReadData) = True Then Me.Top = CInt(strReadData)
                            End If
                            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", strReadData) = 0 Then
                                If IsNumeric(strReadData) = True Then Me.Width = CInt(strReadData)
                            End If
                            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", strReadData) = 0 Then
                                If IsNumeric(strReadData) = True Then Me.Height = CInt(strReadData)
                            End If
                    End Select
                End If
            End If

            '呼出元の画面固有項目初期化
            If gstrAddParam.Length >= 2 Then
                ' The second parameter holds the caller's window handle. If it is not numeric,
                ' CInt throws, the exception is caught and the form ends up in InitErr mode.
                m_Yobidasimoto_Handle = CInt(gstrAddParam(1))
            End If

            Call SubModeKeyInp()

            bInitOK = True

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                   & sf.GetMethod.ReflectedType.ToString() & ControlChars.CrLf _
                   & sf.GetMethod.Name
        Finally
            If bInitOK = False Then
                SubChangeMode(FRM_C03_001.MyMode.InitErr)

            End If
            If strMsg <> "" Then
                ' The form is shown before the message box so the message appears over a visible
                ' window.
                Me.Show()
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    Private Sub FRM_C03_001_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.EnabledChanged
        ' Disabling the form stands for busy work: the wait cursor and the progress animation run
        ' until the form is enabled again.
        If Me.Enabled Then
            Me.Cursor = Cursors.Default
            Me.Ani_ProgressRev1.EndDsp()
        Else
            Me.Cursor = Cursors.WaitCursor
            Me.Ani_ProgressRev1.StartDsp()
        End If
    End Sub

    Private Sub FRM_C03_001_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        '(入力中にて更新終了確認)
        Select Case m_Mode
            Case FRM_C03_001.MyMode.DataInp
                ' Confirmation is asked only in data-input mode while the update button is
                ' enabled. Answering anything but Yes cancels the close and skips the log entry
                ' and the save of the placement.
                If Me.btnF5.Enabled Then
                    If MessageBox.Show("入力内容を破棄して、終了してもよろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                        e.Cancel = True
                        Exit Sub
                    End If
                End If
        End Select

        Call FK01_WriteOpeLog("終了", "")

        'フォーム表示位置保管
        Try
            ' CStr of the enum writes its number, for example "2" for Maximized, which the Load
            ' handler reads back.
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(Me.WindowState))
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))

            ' An Integer compared with Nothing is compared with 0, so the caller is brought to the
            ' front only when a handle was passed in.
            If m_Yobidasimoto_Handle <> Nothing Then
                Call FK01_FncToTopGamenEx(CType(Me.m_Yobidasimoto_Handle, IntPtr), "")
            End If

        Catch ex As Exception
        End Try

    End Sub

    'コンボボックスドロップオープン
    Private Sub NrmCtrl_DropDownOpen(ByVal sender As Object, ByVal e As GrapeCity.Win.Editors.DropDownOpeningEventArgs)
        ' Cancelling the event stops the control's own drop-down list from opening.
        e.Cancel = True
        Dim ev As New KeyEventArgs(System.Windows.Forms.Keys.F4)
        Dim strName As String = DirectCast(sender, Control).Name

    End Sub

    '入力コントロール
    Private Sub NrmCtl_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        btnF5.GotFocus,
        btnF6.GotFocus,
        btnF7.GotFocus,
        btnF8.GotFocus,
        btnF9.GotFocus,
        btnF10.GotFocus,
        btnF11.GotFocus,
        btnF12.GotFocus,
                                txtEiqNo.GotFocus,
                                cboDenBnr.GotFocus,
                                cboSaibanhou.GotFocus
        ' Shows the help text for the control that received focus.
        Call ShowSetumei(DirectCast(sender, Control).Name, -1, -1)

        '日付は年の所にカーソルを持ってゆく（項目によって位置が異なる為）
        If TypeOf m_curEditor Is Ctl_GcColorDate Then
            Dim ctl As Ctl_GcColorDate = DirectCast(sender, Ctl_GcColorDate)
            With ctl
                ' The selection is set only when the date has a value, so an empty date keeps the
                ' default caret.
                If .Value.HasValue Then
                    .SelectionStart = 4
                    .SelectionLength = 2
                End If
            End With
        End If

    End Sub

    Private Sub NrmCtl_ModifiedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _
                                            txtEiqNo.ModifiedChanged,
                                            cboDenBnr.ModifiedChanged,
                                            cboSaibanhou.ModifiedChanged

        ' Any sender of another type leaves this False, so the update button is not touched.
        Dim changed As Boolean = False

        Select Case True
            ' The Modified value is read instead of assumed because ModifiedChanged can also fire
            ' when Modified returns to False.
            Case TypeOf sender Is Ctl_GcColorText : changed = DirectCast(sender, Ctl_GcColorText).Modified
            Case TypeOf sender Is Ctl_GcColorNum : changed = DirectCast(sender, Ctl_GcColorNum).Modified
            Case TypeOf sender Is Ctl_GcColorDate : changed = DirectCast(sender, Ctl_GcColorDate).Modified
            Case TypeOf sender Is Ctl_GcColorCombo : changed = DirectCast(sender, Ctl_GcColorCombo).Modified
            Case TypeOf sender Is Ctl_GcCdBox : changed = DirectCast(sender, Ctl_GcCdBox).Modified
        End Select

        If changed Then
            ' Only a change to True enables the update button. It is not disabled here again.
            Call ChangeKosinBtnStateToCanUse()
        End If

    End Sub


#End Region

#Region "更新 : 後 の処理"

    ''' <summary>
    ''' Public so that code outside the form can raise the form's AfterBgwKousin event, passing the
    ''' form itself as the argument.
    ''' </summary>
    Public Sub RaiseEvent_AfterBgwKousin()
        RaiseEvent AfterBgwKousin(Me)
    End Sub

#End Region

End Class
