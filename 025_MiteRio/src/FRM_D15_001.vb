' Lets the user choose a slip-date range and run a moving-average cost recalculation over it; the
' confirmation and result messages describe updated unit costs and costs on production,
' stock-movement and sales detail lines. The constructor checks execute permission and creates the
' three global slip objects on gcnnMain. Load registers the window, assigns shortcuts, restores
' window geometry from the ini file, defaults the range to the previous calendar month and enters
' condition-entry mode. F5 runs SubMainProc: validate with ErrCheck_Joken, confirm, log, call
' RecalcSoukoMovingAvg and report the counts. Closing writes back the same ini keys that Load
' reads.
Imports System.ComponentModel

Public Class FRM_D15_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Used as the caption of every message box on this screen and as the prefix of the run-log
    ''' file name.
    ''' </summary>
    Private Const C_GAMEN_NAME As String = "移動平均原価再計算"
    ''' <summary>
    ''' SubMainProc joins this name to gstrMyLogDirNm with Com05_PathBuild to get the log path
    ''' passed to the recalculation.
    ''' </summary>
    Private Const C_JIKKOLOG_FILENAME As String = C_GAMEN_NAME & "_実行ログ.log"

    '**************************************************
    '画面遷移フラグ
    '**************************************************
    Private Enum MyMode As Integer
        ''' <summary>
        ''' Set by Load whenever it does not reach its end: the condition group is hidden and
        ''' disabled, and F5 to F11 are marked out of use.
        ''' </summary>
        InitErr        '初期処理異常時
        ''' <summary>
        ''' Normal entry mode: the condition controls are enabled, and F5 is the only one of F5 to
        ''' F11 left usable.
        ''' </summary>
        Joken           '条件入力時
    End Enum
    'フォーム内で使用するモードを示す変数
    Private m_Mode As MyMode
    ''' <summary>
    ''' Zero means there is no caller window, and FormClosing then skips bringing a caller back to
    ''' the front.
    ''' </summary>
    Private m_Yobidasimoto_Handle As Integer = 0 '呼出元のWindow Handle


    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    Public Sub New()
        ' この呼び出しはデザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim strErrMsg As String = ""

        ' Each failure sets strErrMsg and leaves with Exit Try, so the Finally block is the single
        ' place that reports errors.
        Try
            Me.Text = Me.lblFrmTitle.Text
            lblSetumei.Text = ""

            ' The date bounds are set before the permission check, so they are in place even when
            ' the check fails.
            SetNrmCtlProperty()

            ' When permission is missing, the three global slip objects below are not created and
            ' the form is marked Abort.
            If Not FK01_Kengen_CanExecute(-1) Then
                strErrMsg = "移動平均原価再計算の実行権限がありません。"
                Exit Try
            End If
            ' These are globals on the main connection and are only created after the permission
            ' check passes.
            g_clsPrd = New ProductionSlipStore(gcnnMain)
            g_clsNsk = New StockMovementSlips(gcnnMain)
            g_clsUri = New CLS_D11_Uri(gcnnMain)

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message names this class
            ' and New rather than the place where the exception was thrown.
            Dim sTrace As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & gc_strNewLine2 & _
                        sTrace.GetMethod().ReflectedType.ToString() & gc_strNewLine & _
                        sTrace.GetMethod().Name
        Finally
            If (strErrMsg <> "") Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Abort reports the failure to the caller through DialogResult; the form object
                ' itself is still constructed.
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub


    ''' <summary>
    ''' フォームのロード時
    ''' </summary>
    Private Sub FRM_D15_001_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strErrMsg As String = ""
        Dim strData As String = ""

        ' Becomes True only if every step runs to the end, so an Exit Try from a failed helper
        ' also leads Finally into InitErr mode.
        Dim blnSCSuccess As Boolean = False

        Try

            'アクティブなWindowとして登録
            If FK01_UpdateActivePG(gstrPgID, Me.Handle, strErrMsg) < 0 Then
                Exit Try
            End If

            'ショートカット設定
            If SetShortcutsAll(strErrMsg) <> 0 Then
                Exit Try
            End If

            'ini情報の取込 Window Stateの復元
            If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", strData) = 0 Then
                If IsNumeric(strData) Then
                    Select Case CInt(strData)
                        Case 1

                        Case 2
                            WindowState = FormWindowState.Maximized
                        Case Else

                            If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", strData) = 0 Then
                                If IsNumeric(strData) Then
                                    Me.Left = CInt(strData)
                                End If
                            End If

                            If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", strData) = 0 Then
                                If IsNumeric(strData) Then
                                    Me.Top = CInt(strData)
                                End If
                            End If

                            If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", strData) = 0 Then
                                If IsNumeric(strData) Then
                                    Me.Width = CInt(strData)
                                End If
                            End If

                            If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", strData) = 0 Then
                                If IsNumeric(strData) Then
                                    Me.Height = CInt(strData)
                                End If
                            End If
                    End Select
                End If
            End If


            '入力F初期表示
            Dim strThisMonFirstDate As String
            Dim strLastMonFirstDate As String
            Dim strLastMonEndDate As String

            ' The day part of the formatted server date is replaced with "01": the first eight
            ' characters are kept, so this relies on Com06_DayFmt putting year and month first in
            ' a fixed-width layout.
            strThisMonFirstDate = Com06.Com06_DayFmt(gcnnMain.GetSvrTime(True))
            strThisMonFirstDate = strThisMonFirstDate.Substring(0, 8) & "01"

            ' One month back from the first of this month gives the first of last month, and one
            ' day back gives the last day of last month. DateAdd handles month lengths and the
            ' year change, so in January the range becomes December 1 to 31 of the previous year.
            ' Invariant yyyyMMdd output keeps the text independent of the user's culture.
            strLastMonFirstDate = CDate(DateAdd(DateInterval.Month, -1, CDate(strThisMonFirstDate))).ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            strLastMonEndDate = CDate(DateAdd(DateInterval.DayOfYear, -1, CDate(strThisMonFirstDate))).ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)

            ' The default range is the whole of the previous month.
            txtDenYmd_Fr.Text = strLastMonFirstDate
            txtDenYmd_To.Text = strLastMonEndDate

            '画面モード
            SubChangeMode(MyMode.Joken)

            blnSCSuccess = True

        Catch ex As Exception
            Dim sTrace As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & gc_strNewLine2 & _
                        sTrace.GetMethod().ReflectedType.ToString() & gc_strNewLine & _
                        sTrace.GetMethod().Name
        Finally
            If Not blnSCSuccess Then
                SubChangeMode(MyMode.InitErr)
            End If
            If (strErrMsg <> "") Then
                ' The form is shown first so that the error dialog raised during Load appears over
                ' a visible window.
                Me.Show()
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub


    ''' <summary>
    ''' 画面制御が変わった時「使用不能・処理中」カーソル制御
    ''' </summary>
    Private Sub FRM_D15_001_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
                                            Handles MyBase.EnabledChanged
        ' SubMainProc disables the form while it works. This handler ties the wait cursor and the
        ' progress animation to that Enabled state, so re-enabling the form in its Finally stops
        ' both.
        If (Me.Enabled = True) Then
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
        Else
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()
        End If
    End Sub

    ''' <summary>
    ''' キー制御イベント宣言
    ''' </summary>
    Private Sub FRM_D15_001_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
                                    Handles MyBase.KeyDown
        ' No key is handled here.
        Select Case e.KeyCode
        End Select
    End Sub


    ''' <summary>
    ''' フォームのクローズ時
    ''' </summary>
    Private Sub FRM_D15_001_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) _
                                        Handles MyBase.FormClosing

        Try
            ' The exit is written to the operation log before the window state is saved.
            FK01_WriteOpeLog("終了", "")

            '終了時処理
            'ini情報ののこし Window size の保存。
            Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(CInt(WindowState)))
            Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))
            Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
            Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
            Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))

            If m_Yobidasimoto_Handle <> 0 Then '呼び出し元があるとき
                Dim lngHandle As IntPtr = CType(m_Yobidasimoto_Handle, IntPtr)
                Dim strErrMsg As String = ""
                ' Any error message from bringing the caller to the front is ignored.
                FK01_FncToTopGamenEx(lngHandle, strErrMsg)
            End If

        Catch ex As Exception
            '失敗してもあきらめる
        End Try
    End Sub

    ''' <summary>
    ''' 入力項目の値変更整形処理・書式設定を共通化するための処理
    ''' </summary>
    Private Sub NrmCtl_GotFocus(ByVal sender As Object, ByVal e As EventArgs) _
                                Handles btnF5.GotFocus, _
                                            btnF6.GotFocus, _
                                            btnF7.GotFocus, _
                                            btnF8.GotFocus, _
                                            btnF9.GotFocus, _
                                            btnF10.GotFocus, _
                                            btnF11.GotFocus, _
                                            btnF12.GotFocus, _
                                            txtDenYmd_Fr.GotFocus, _
                                            txtDenYmd_To.GotFocus
        ' The handler is shared by the function-key buttons and both date boxes, and any of them
        ' casts to Control.
        Dim ctlSendObj As System.Windows.Forms.Control
        ctlSendObj = CType(sender, System.Windows.Forms.Control)
        ShowSetumei(ctlSendObj.Name)
        ' The comparison uses the type name string, so only controls whose runtime type is exactly
        ' Ctl_GcColorDate match.
        If TypeName(sender) = GetType(Ctl_GcColorDate).Name Then
            Dim objDate As Ctl_GcColorDate
            objDate = CType(sender, Ctl_GcColorDate)
            If Not IsNothing(objDate.Value) Then
                ' When a date is present, the two characters from offset 4 are preselected, so
                ' typing replaces them directly.
                objDate.SelectionStart = 4
                objDate.SelectionLength = 2
            End If
            objDate = Nothing
        End If
    End Sub


    ''' <summary>
    ''' 検索・コード入力テキストボックスからフォーカス移動時コードをトリム
    ''' </summary>
    Private Sub txtNrmCtl_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Dim txtbox As GrapeCity.Win.Editors.GcTextBox
        ' The cast assumes the sender is a GcTextBox. Trimming during Validating means later
        ' checks see the text without surrounding spaces.
        txtbox = CType(sender, GrapeCity.Win.Editors.GcTextBox)
        txtbox.Text = txtbox.Text.Trim()
    End Sub


    ''' <summary>
    ''' F5ボタン処理
    ''' </summary>
    Protected Overrides Sub SubF5Syori()
        ' F5 is the only function key that does work. F6 to F11 are empty overrides that
        ' SubChangeMode also marks out of use.
        SubMainProc()
    End Sub

    ''' <summary>
    ''' F6ボタン処理
    ''' </summary>
    Protected Overrides Sub SubF6Syori()

    End Sub
    ''' <summary>
    ''' F7ボタン処理
    ''' </summary>
    Protected Overrides Sub SubF7Syori()

    End Sub

    ''' <summary>
    ''' Empty override: this key does nothing on this screen.
    ''' </summary>
    Protected Overrides Sub SubF8Syori()

    End Sub

    Protected Overrides Sub SubF9Syori()

    End Sub

    Protected Overrides Sub SubF10Syori()

    End Sub

    Protected Overrides Sub SubF11Syori()

    End Sub


    ''' <summary>
    ''' フォームに配置してあるコントロールのインスタンスに、複数画面で共通の設定を行う
    ''' </summary>
    Private Sub SetNrmCtlProperty()

        With txtDenYmd_Fr
            ' The bounds are given as slash-separated strings to the custom date control and are
            ' set identically on both range boxes.
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With
        With txtDenYmd_To
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With
    End Sub

    ''' <summary>
    ''' ShortcutKeyをセット 単一所属 全画面対象 このフォームの全てのコンポーネントにショートカットキーを設定する
    ''' </summary>
    ''' <returns>0:正常、0以外:異常</returns>
    Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer
        ' Starts at -255 and becomes 0 only after SetShortcuts returns without an exception.
        Dim intRtn As Integer = -255 '初期値はエラー
        Dim lstExcludeList As New List(Of String)

        Try
            PO_ErrMsg = ""


            'ショートカットキー割り当て画面を追加した場合、事前定義リストに追加して下さい
            lstExcludeList.Clear()

            CtlDef.SetShortcuts(Me, GcShortcut1, lstExcludeList.ToArray, True)

            intRtn = 0

        Catch ex As Exception
            Dim sTrace As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & gc_strNewLine2 & _
                        sTrace.GetMethod().ReflectedType.ToString() & gc_strNewLine & _
                        sTrace.GetMethod().Name
        End Try

        Return intRtn
    End Function


    ''' <summary>
    ''' Switches the screen between the two modes. m_Mode is assigned after the Select for whatever
    ''' value arrives.
    ''' </summary>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        Dim strErrMsg As String = ""   '独自エラー時の原因メッセージ用
        Try
            Select Case PI_Mode
                Case MyMode.InitErr
                    With grpJoken
                        .Enabled = False
                        .Visible = False
                    End With

                    ' F12 is not touched in either mode, so it keeps whatever state it already
                    ' has.
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                Case MyMode.Joken
                    With grpJoken
                        .Enabled = True
                        .Visible = True
                    End With
                    ' Re-enables the input controls nested inside pnlJoken, recursing through its
                    ' panels and group boxes.
                    SetChildCtrlEnabled(CType(pnlJoken, Control), True)

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                Case Else
                    ' Reached only when an integer outside the two defined modes is cast to
                    ' MyMode.
                    strErrMsg = "入力パラメータが不正です。" & gc_strNewLine & _
                                "PI_Mode = " & CStr(PI_Mode) & _
                                "  SubChangeModeプロシージャ"
            End Select
            m_Mode = PI_Mode

        Catch ex As Exception
            Dim sTrace As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & gc_strNewLine2 & _
                        sTrace.GetMethod().ReflectedType.ToString() & gc_strNewLine & _
                        sTrace.GetMethod().Name
        Finally
            If (strErrMsg <> "") Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Matches on the exact type name. Only the listed input types and Button have Enabled changed.
    ''' Panel and GroupBox are searched recursively, and every other control, including labels and
    ''' subclasses, is left alone.
    ''' </summary>
    Private Sub SetChildCtrlEnabled(ByRef PI_Container As Control, _
                                    ByVal PI_ChildEnabled As Boolean)
        For Each typTemp As Control In PI_Container.Controls
            Select Case TypeName(typTemp)
                Case GetType(Ctl_GcColorText).Name, _
                        GetType(Ctl_GcColorNum).Name, _
                        GetType(Ctl_GcColorDate).Name, _
                        GetType(Ctl_GcColorCombo).Name, _
                        GetType(Ctl_GcCdBox).Name, _
                        GetType(Ctl_ColorCheck).Name, _
                        GetType(Ctl_ColorRadio).Name, _
                        GetType(System.Windows.Forms.Button).Name
                    typTemp.Enabled = PI_ChildEnabled
                Case GetType(System.Windows.Forms.Panel).Name, _
                        GetType(System.Windows.Forms.GroupBox).Name
                    ' Containers without children are skipped, which ends the recursion.
                    If typTemp.HasChildren Then
                        SetChildCtrlEnabled(typTemp, PI_ChildEnabled)
                    End If
            End Select
        Next
    End Sub


    Private Sub ShowSetumei(ByVal PI_CtrlName As String)
        ' Cleared first, so controls without a case, including F6 to F11, leave the help text
        ' blank.
        lblSetumei.Text = ""
        Select Case PI_CtrlName
            Case txtDenYmd_Fr.Name, txtDenYmd_To.Name
                lblSetumei.Text = "【期間】再計算対象の伝票日付の範囲を入力します"
            Case btnF5.Name
                lblSetumei.Text = "【実行】再計算処理を行います"
            Case btnF6.Name, _
                    btnF7.Name, _
                    btnF8.Name, _
                    btnF9.Name, _
                    btnF10.Name, _
                    btnF11.Name
            Case btnF12.Name
                lblSetumei.Text = "【終了】この画面を終了します"

        End Select
    End Sub


    ''' <summary>
    ''' F5押下処理（メイン）
    ''' </summary>
    Private Sub SubMainProc()
        Dim intRtn As Integer
        Dim strErrMsg As String = ""
        Dim ctlFocus As Control = Nothing
        Dim strLogFilePath As String = ""
        Dim typSijiJoken As New gtypSijiJoken
        Dim typUpdCnt As New gtypUpdCnt
        Dim strResultMsg As String = ""

        Try

            ' Disabling the form triggers the wait cursor and progress animation. Finally
            ' re-enables it on every path, including exceptions.
            Me.Enabled = False

            '必須項目及び項目の種類に応じたチェックを行います。
            intRtn = ErrCheck_Joken(ctlFocus, strErrMsg)
            If intRtn <> 0 Then
                Exit Try
            End If

            ' The prompt uses DisplayText. Answering No puts focus back on the start date and
            ' leaves with no error message.
            If MessageBox.Show(txtDenYmd_Fr.DisplayText & "～" & txtDenYmd_To.DisplayText & "　の移動平均原価を再計算し、伝票を更新します。" & vbCrLf & _
                               "よろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.No Then
                Me.ActiveControl = txtDenYmd_Fr
                Exit Try
            End If

            ' The run is written to the operation log only after the user confirms.
            FK01_WriteOpeLog("実行", "期間: " & txtDenYmd_Fr.DisplayText & " ～ " & txtDenYmd_To.DisplayText)

            Com05.Com05_PathBuild(gstrMyLogDirNm, C_JIKKOLOG_FILENAME, strLogFilePath)

            typSijiJoken.Initialize()
            ' The raw Text values are passed, the same strings that ErrCheck_Joken compares.
            typSijiJoken.DEN_YMD_Fr = txtDenYmd_Fr.Text
            typSijiJoken.DEN_YMD_To = txtDenYmd_To.Text

            ' Codes -150 and -100 add a retry hint to the error message. 0 builds a summary. Any
            ' other nonzero code shows only strErrMsg, if the callee set one.
            intRtn = RecalcSoukoMovingAvg(Me, typSijiJoken, strLogFilePath, typUpdCnt, strErrMsg)

            Select Case intRtn
                Case -150, -100  '正常終了以外の場合
                    strErrMsg = strErrMsg & gc_strNewLine2 & "再度実行ボタンを押して下さい。"
                Case 0    '正常終了の場合

                    ' Each category is added only when its detail count is above zero, and
                    ' separators go only between paragraphs. With 3 production details in 1 slip
                    ' and 5 sales details in 2 slips, the result is two paragraphs. If all counts
                    ' are zero, the dialog shows empty text.
                    If typUpdCnt.PrdBdCnt > 0 Then
                        If strResultMsg <> "" Then strResultMsg = strResultMsg & gc_strNewLine2
                        strResultMsg = strResultMsg & typUpdCnt.PrdBdCnt & "件の生産明細の原単価と原価を再計算値で更新しました。" & gc_strNewLine & _
                                       "（生産伝票は" & typUpdCnt.PrdHdCnt & "件）"
                    End If

                    If typUpdCnt.NskBdCnt > 0 Then
                        If strResultMsg <> "" Then strResultMsg = strResultMsg & gc_strNewLine2
                        strResultMsg = strResultMsg & typUpdCnt.NskBdCnt & "件の入出庫明細の原単価と原価を再計算値で更新しました。" & gc_strNewLine & _
                                       "（入出庫伝票は" & typUpdCnt.NskHdCnt & "件）"
                    End If

                    If typUpdCnt.UriBdCnt > 0 Then
                        If strResultMsg <> "" Then strResultMsg = strResultMsg & gc_strNewLine2
                        strResultMsg = strResultMsg & typUpdCnt.UriBdCnt & "件の売上明細の原単価と原価を再計算値で更新しました。" & gc_strNewLine & _
                                       "（売上伝票は" & typUpdCnt.UriHdCnt & "件）"
                    End If

                    MessageBox.Show(strResultMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)

            End Select

        Catch ex As Exception
            Dim sTrace As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & gc_strNewLine2 & _
                        sTrace.GetMethod().ReflectedType.ToString() & gc_strNewLine & _
                        sTrace.GetMethod().Name
        Finally

            ' The form is brought back to the front before it is shown and re-enabled.
            FK01_FncToTopGamenEx(Me.Handle, "")

            Me.Show()
            Me.Enabled = True
            ' A failure while restoring focus is swallowed, so the error message below is still
            ' shown.
            Try
                If ctlFocus IsNot Nothing Then
                    If ctlFocus.Enabled Then
                        ctlFocus.Focus()
                    End If
                End If
                ctlFocus = Nothing
            Catch ex As Exception
                '失敗してもあきらめる。
            End Try

            ' The error appears only after the form is usable again, so the focused control is
            ' active when the dialog closes.
            If (strErrMsg <> "") Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub

    ''' <summary>
    ''' F5押下時の条件チェック
    ''' </summary>
    Private Function ErrCheck_Joken(ByRef PO_FocusCtl As Control, _
                                   ByRef PO_ErrMsg As String) As Integer
        ' Starts as an error and becomes 0 only when every check passes. The first failing check
        ' sets the message and the focus target.
        Dim intRtn As Integer = -255 '初期値はエラー

        Try
            PO_FocusCtl = Nothing
            PO_ErrMsg = ""

            '必須チェック
            If Not txtDenYmd_Fr.Value.HasValue Then
                PO_FocusCtl = txtDenYmd_Fr
                PO_ErrMsg = "期間の範囲を入力して下さい。"
                Exit Try
            End If

            If Not txtDenYmd_To.Value.HasValue Then
                PO_FocusCtl = txtDenYmd_To
                PO_ErrMsg = "期間の範囲を入力して下さい。"
                Exit Try
            End If

            '範囲指定チェック
            If txtDenYmd_Fr.Text > txtDenYmd_To.Text Then
                PO_FocusCtl = txtDenYmd_To
                PO_ErrMsg = "期間の範囲指定が不正です。"
                Exit Try
            End If

            '入力可能年月日（自）との関連チェック
            If Trim(gunyINP_MIN_YMD) <> "" Then
                If gunyINP_MIN_YMD > txtDenYmd_Fr.Text Then
                    PO_FocusCtl = txtDenYmd_Fr
                    PO_ErrMsg = "期間の範囲は、入力可能年月日自(" & _
                                    Com06.ToYMDFormat(gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & _
                                    ")以降の日付のみ入力可能です。"
                    Exit Try
                End If
            End If

            '入力可能年月日（至）との関連チェック
            If Trim(gunyINP_MAX_YMD) <> "" Then
                If txtDenYmd_To.Text > gunyINP_MAX_YMD Then
                    PO_FocusCtl = txtDenYmd_To
                    PO_ErrMsg = "期間の範囲は、入力可能年月日至(" & _
                                    Com06.ToYMDFormat(gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & _
                                    ")以下の日付のみ入力可能です。"
                    Exit Try
                End If
            End If

            intRtn = 0

        Catch ex As Exception
            Dim sTrace As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & gc_strNewLine2 & _
                        sTrace.GetMethod().ReflectedType.ToString() & gc_strNewLine & _
                        sTrace.GetMethod().Name
        End Try

        Return intRtn
    End Function

    ''' <summary>
    ''' Handlers receive this form as the sender, passed ByRef.
    ''' </summary>
    Public Event AfterBgwKick(ByRef sender As Object)

    ''' <summary>
    ''' Public, so code outside the form can raise AfterBgwKick with this form as the sender.
    ''' </summary>
    Public Sub RaiseEvent_AfterBgwKick()
        RaiseEvent AfterBgwKick(Me)
    End Sub

End Class
