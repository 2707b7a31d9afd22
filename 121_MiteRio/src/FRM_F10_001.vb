' Builds the monthly processing screen and, on F5, runs whichever of three jobs are ticked: an
' unbilled sales/purchase slip check, a cost recalculation, and advancing the first date on which
' slips may be entered. The constructor checks permission, proposes the month before the current
' closing month, and derives the target period through GetKikan. GetKikan stores that period in
' the shared g_strKikanFrom and g_strKikanTo, and these are read later by ErrCheck and
' SubMainProc. Editing txtYM re-derives the period, so the two values always follow the month last
' typed or proposed. Load and FormClosing restore and save the window placement in the program's
' INI file, and F10 opens the run history.
Partial Public Class FRM_F10_001
    Inherits FRM_COM01_001

    ' --- 画面で使用する定数定義
    Const C_GAMEN_NAME As String = "月次処理"

    '■ 定義(追加分)
    Dim m_Mode As MyMode
    ''' <summary>
    ''' Selects the screen layout applied by SubChangeMode: InitErr hides pnl1 and disables every
    ''' function button, while Init shows pnl1 and enables only F5 and F10.
    ''' </summary>
    Private Enum MyMode
        InitErr
        Init
    End Enum

    '■ 定義(追加分)
    Dim m_Yobidasimoto_Handle As Integer = 0
    ''' <summary>
    ''' Holds the operator's name found at construction. It stays empty when the lookup does not
    ''' return 0. SubMainProc writes it into the history record as "code:name".
    ''' </summary>
    Dim m_inpmanNm As String


    ''' <summary>
    ''' Each failing step puts text into sErrMsg and leaves the Try. The Finally block then shows
    ''' that text and sets DialogResult to Abort, so the form reports failure to a modal caller
    ''' instead of showing a half-initialised screen.
    ''' </summary>
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim sErrMsg As String = ""

        Try

            'タイトル表示
            Me.Text = lblFrmTitle.Text

            '権限をチェック
            If Not FK01_Kengen_CanExecute(-1) Then
                sErrMsg = "月次処理の実行権限がありません。"
                ' Exit Try skips all remaining setup and goes straight to the Finally block, which
                ' shows the message.
                Exit Try
            End If

            m_inpmanNm = ""
            ' A return of 0 is treated as "found", and only then is gusrFK02_Tanto.TAN_NM read.
            ' Any other result leaves the name blank but does not stop initialisation.
            If FK02_Search_Tanto(gstrInpMan, False, FK02Siyokbn.SiyoAll, "", "") = 0 Then
                '他ログインユーザにより使用/未使用が書き換えられる可能性があるので
                m_inpmanNm = gusrFK02_Tanto.TAN_NM
            End If


            '最終原価再計算年月の表示
            lblEndRecalcGenkaYM.Text = ""
            ' The value is a yyyyMM string, in the same form that SubMainProc later writes to the
            ' RECALCGENKA_END_YM row. For example, "202403" is shown as "2024年03月". ErrCheck
            ' parses this label back, so its format must stay exactly yyyy年MM月.
            If gunyRECALCGENKA_END_YM.Trim() <> "" Then
                lblEndRecalcGenkaYM.Text = gunyRECALCGENKA_END_YM.Substring(0, 4) & "年" & gunyRECALCGENKA_END_YM.Substring(4, 2) & "月"
            End If

            '指定年月の表示
            Dim sToday As String = ""
            ' Characters 6 and 7 of gstrSetlYmd hold the closing day, and "99" marks month-end
            ' closing. In that case the proposed month is the calendar month before the local
            ' clock's month: on 2024/05/10 the result is "202404".
            If gstrSetlYmd.Substring(6, 2) = "99" Then
                '月末の場合
                txtYM.Text = Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo)
                sToday = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo)

                'テキストボックスにセットされた年月の前月をセット
                sToday = Format(DateAdd("m", -1, CDate(sToday)), "yyyyMM")
                txtYM.Text = sToday
            Else
                ' When the closing day is not the month end, the closing date is computed from the
                ' server's time rather than the local clock. That date is then reshaped into
                ' yyyy/MM/dd and stepped back one month. For example, a closing date of 20240520
                ' proposes "202404".
                FK01_CalcMonSimYmd(Format(CDate(gcnnMain.GetSvrTime(False)), "yyyyMMdd"), sToday)
                sToday = Com06_99toDD(sToday)

                ' The slicing needs at least eight characters. A shorter result throws, and the
                ' Catch turns that into the abort message.
                sToday = sToday.Substring(0, 4) & "/" & sToday.Substring(4, 2) & "/" & sToday.Substring(6, 2)

                'テキストボックスにセットされた年月の前月をセット
                sToday = Format(DateAdd("m", -1, CDate(sToday)), "yyyyMM")
                txtYM.Text = sToday
            End If

            '対象期間を取得
            If GetKikan(txtYM.Text, sErrMsg) <> 0 Then
                Exit Try
            End If
            ' Shown as "yyyy/MM/dd ～ yyyy/MM/dd". For example, 20240301 and 20240331 become
            ' "2024/03/01 ～ 2024/03/31". The same expression is repeated in txtYM_Validating, so
            ' change both together.
            lblKikan.Text = g_strKikanFrom.Substring(0, 4) & "/" _
                            & g_strKikanFrom.Substring(4, 2) & "/" _
                            & g_strKikanFrom.Substring(6, 2) _
                            & " ～ " _
                            & g_strKikanTo.Substring(0, 4) & "/" _
                            & g_strKikanTo.Substring(4, 2) & "/" _
                            & g_strKikanTo.Substring(6, 2)


            '運用設定マスタから伝票入力可能年月日を取得して表示
            Dim strINP_MIN_YMD As String = ""
            Dim strINP_MAX_YMD As String = ""
            ' A nonzero result aborts the form with the message filled in by GenUnyoInpYnd.
            If GenUnyoInpYnd(strINP_MIN_YMD, strINP_MAX_YMD, sErrMsg) <> 0 Then
                Exit Try
            End If

            ' An empty value blanks the label rather than being passed to Com06_DayFmt2.
            If strINP_MIN_YMD <> "" Then
                lblInpMinYmd.Text = Com06_DayFmt2(strINP_MIN_YMD)
            Else
                lblInpMinYmd.Text = ""
            End If
            If strINP_MAX_YMD <> "" Then
                lblInpMaxYmd.Text = Com06_DayFmt2(strINP_MAX_YMD)
            Else
                lblInpMaxYmd.Text = ""
            End If

        Catch ex As Exception
            ' GetFrame(0) is the frame of the method running this Catch, so the message ends with
            ' the exception text, the class name and the method name. Every Catch in this class
            ' builds its message the same way.
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf _
                & st.GetMethod.ReflectedType.ToString & vbCrLf _
                & st.GetMethod.Name
        Finally
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' This is reached for every non-empty message: a permission failure, a period or
                ' date lookup failure, or an exception.
                Me.DialogResult = DialogResult.Abort
            End If
        End Try
    End Sub
    '''---------------------------------------------------------------------------------------
    ''' <summary>
    '''     対象期間取得 </summary>
    ''' <param name="PI_sYm">(INPUT)年月</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>
    '''     0:正常終了, 0以外:エラー発生</returns>
    '''---------------------------------------------------------------------------------------
    Private Function GetKikan(ByVal PI_sYm As String, ByRef PO_ErrMsg As String) As Integer
        ' The result starts at -255 and becomes 0 only after both dates are stored. Any exception
        ' therefore returns nonzero with PO_ErrMsg set, and leaves the shared period exactly as it
        ' was before the call.
        Dim iRet As Integer = -255
        Dim strFrom As String = ""
        Dim strTo As String = ""

        Try
            PO_ErrMsg = ""

            ' For month-end closing, the period is the whole calendar month. For example, "202402"
            ' starts at 20240201, and its end is what Com06_99toDD returns for "20240299".
            If gstrSetlYmd.Substring(6, 2) = "99" Then
                '月末の場合
                strFrom = PI_sYm & "01"
                strTo = Com06_99toDD(PI_sYm & "99")
            Else
                Dim strTo1 As String = ""
                FK01_CalcMonSimYmd(Format(CDate(Com06_DayFmt(Com06_99toDD(PI_sYm & "99"))), "yyyyMMdd"), strTo1)

                '策ファイルの締め日(20～25)の前月で計算
                strTo1 = Format(CDate(Com06_DayFmt(Com06_99toDD(PI_sYm & "99"))))
                ' This keeps the first eight characters of the formatted date, the "yyyy/MM/"
                ' part, and appends the closing day taken from gstrSetlYmd. For example,
                ' "2024/03/31" with closing day 20 becomes "2024/03/20". It assumes the culture's
                ' short date text begins with yyyy/MM/.
                strTo1 = strTo1.Substring(0, 8) & gstrSetlYmd.Substring(6, 2)
                strTo1 = Com06_99toDD(strTo1)

                ' The period starts the day after the previous month's closing date. With closing
                ' day 20 and "202403", 2024/03/20 minus one month is 20240220, and adding one day
                ' gives 20240221.
                strFrom = Format(DateAdd("m", -1, CDate(strTo1)), "yyyyMMdd")
                strFrom = Format(DateAdd("d", 1, CDate(Com06_DayFmt(strFrom))), "yyyyMMdd")

                ' Adding zero months only reformats the closing date as yyyyMMdd. Continuing the
                ' example, the period ends on 20240320.
                strTo = Format(DateAdd("m", 0, CDate(strTo1)), "yyyyMMdd")
            End If

            ' Both values are written only on success. They must be set as a pair because ErrCheck
            ' and SubMainProc always read them together.
            g_strKikanFrom = strFrom
            g_strKikanTo = strTo
            iRet = 0
        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                & st.GetMethod.ReflectedType.ToString & vbCrLf _
                & st.GetMethod.Name
        End Try

        Return iRet
    End Function

    '''---------------------------------------------------------------------------------------
    ''' <summary>
    '''     指定年月変更時処理 </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    '''---------------------------------------------------------------------------------------
    Private Sub txtYM_Validating(sender As Object, e As EventArgs) Handles txtYM.ModifiedChanged
        ' This handles ModifiedChanged, which also fires when this code resets Modified to False.
        ' The early exit below skips that echo, so clearing the flag does not recompute the period
        ' a second time.
        Dim sErrMsg As String = ""

        Try
            If txtYM.Modified = False Then
                Exit Try
            End If

            '対象機関の取得
            If GetKikan(txtYM.Text, sErrMsg) <> 0 Then
                ' The shared period is blanked here so that ErrCheck refuses to run with
                ' "対象期間を取得できません" until a valid month is entered.
                lblKikan.Text = ""
                g_strKikanFrom = ""
                g_strKikanTo = ""
                Exit Try
            End If

            '対象区間の設定
            If Com06_CheckYmd(g_strKikanFrom) < 0 Then
                ' If a derived date fails Com06_CheckYmd, only the label is cleared; the shared
                ' values keep what GetKikan stored.
                lblKikan.Text = ""
                Exit Try
            End If
            If Com06_CheckYmd(g_strKikanTo) < 0 Then
                lblKikan.Text = ""
                Exit Try
            End If

            lblKikan.Text = g_strKikanFrom.Substring(0, 4) & "/" _
                            & g_strKikanFrom.Substring(4, 2) & "/" _
                            & g_strKikanFrom.Substring(6, 2) _
                            & " ～ " _
                            & g_strKikanTo.Substring(0, 4) & "/" _
                            & g_strKikanTo.Substring(4, 2) & "/" _
                            & g_strKikanTo.Substring(6, 2)

            '修正フラグをクリア
            txtYM.Modified = False

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf _
                & st.GetMethod.ReflectedType.ToString & vbCrLf _
                & st.GetMethod.Name
        Finally
            '修正フラグをクリア
            txtYM.Modified = False
            ' The flag is cleared before the message box appears, so showing the box cannot
            ' retrigger this handler with Modified still True.
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '''---------------------------------------------------------------------------------------
    ''' <summary>
    '''     キーイベント初期処理 </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    '''---------------------------------------------------------------------------------------
    Private Sub FRM_M21_001_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' sFncNm receives error text from each step and from the Catch. A non-empty value at the
        ' end triggers the message box.
        Dim sFncNm As String = ""
        Dim sTmpBuf As String = ""
        ' The flag becomes True only as the last statement of the Try. Any early exit or exception
        ' therefore leaves it False, and the Finally block switches to InitErr.
        Dim bErrFlg As Boolean = False

        Try
            'アクティブ情報を更新
            If FK01_UpdateActivePG(gstrPgID, Me.Handle, sFncNm) < 0 Then
                ' A negative result from FK01_UpdateActivePG stops setup, and its text is already
                ' in sFncNm.
                Exit Try
            End If

            'フォームのショートカットキー設定
            If SetShortcutsAll(sFncNm) <> 0 Then
                ' A nonzero result means SetShortcutsAll failed, and its message is in sFncNm.
                Exit Try
            End If

            'フォームの状態
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", sTmpBuf) = 0 Then
                If IsNumeric(sTmpBuf) Then
                    ' Stored values are the FormWindowState numbers written by FormClosing: 0
                    ' Normal, 1 Minimized, 2 Maximized. Position and size are restored only for
                    ' values other than 1 and 2.
                    Select Case CType(sTmpBuf, Integer)
                        Case Windows.Forms.FormWindowState.Minimized
                            'Do Nothing
                        Case Windows.Forms.FormWindowState.Maximized
                            Me.WindowState = Windows.Forms.FormWindowState.Maximized
                        Case Else '通常の状態(Normal)
                            '位置とサイズを復元
                            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", sTmpBuf) = 0 Then
                                If IsNumeric(sTmpBuf) Then
                                    Me.Left = CType(sTmpBuf, Integer)
                                End If
                            End If
                            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", sTmpBuf) = 0 Then
                                If IsNumeric(sTmpBuf) Then
                                    Me.Top = CType(sTmpBuf, Integer)
                                End If
                            End If
                            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", sTmpBuf) = 0 Then
                                If IsNumeric(sTmpBuf) Then
                                    Me.Width = CType(sTmpBuf, Integer)
                                End If
                            End If
                            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", sTmpBuf) = 0 Then
                                If IsNumeric(sTmpBuf) Then
                                    Me.Height = CType(sTmpBuf, Integer)
                                End If
                            End If
                    End Select
                End If
            End If

            'ボタン表示
            SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
            ' This is the same button layout that SubChangeMode(MyMode.Init) applies, and the two
            ' lists must match.
            SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
            SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
            SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
            SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
            SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
            SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

            bErrFlg = True

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            sFncNm = ex.Message & vbCrLf & vbCrLf _
                & st.GetMethod.ReflectedType.ToString & vbCrLf _
                & st.GetMethod.Name
        Finally
            ' フォーム等の初期化の失敗
            If bErrFlg = False Then
                ' InitErr hides pnl1 and disables every button, F10 included, so nothing can be
                ' run from a form that failed to set up.
                SubChangeMode(MyMode.InitErr)

            End If

            'エラーが発生した場合に通知
            If sFncNm <> "" Then
                ' The form is made visible before the message box so the box is not shown while
                ' the form is still hidden during Load.
                Me.Show()
                MessageBox.Show(sFncNm, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '''---------------------------------------------------------------------------------------
    ''' <summary>
    '''     有効状態変更時処理 </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    '''---------------------------------------------------------------------------------------
    Private Sub FRM_F10_001_EnabledChanged(sender As Object, e As System.EventArgs) Handles Me.EnabledChanged
        ' SubMainProc disables the form for the whole run. That switch drives the wait cursor and
        ' the progress animation here, and re-enabling the form in its Finally block stops both.
        If Me.Enabled = True Then
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
        Else
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()
        End If
    End Sub

    '''---------------------------------------------------------------------------------------
    ''' <summary>
    '''     フォームクロージングイベント </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    '''---------------------------------------------------------------------------------------
    Private Sub FRM_F10_001_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The empty Catch swallows any failure in logging, INI writes or bringing the caller
        ' forward, so this handler never cancels or interrupts the close.
        Try
            '操作ログ出力
            FK01_WriteOpeLog("終了", "")

            'フォームの位置とサイズを保存
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(Me.WindowState))
            ' WindowState is written as its number. Placement is saved in every state, but Load
            ' reapplies it only when the stored state is neither minimized nor maximized, so a
            ' maximized window keeps its last saved size.
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))

            '呼び出し元の画面を前表示へ
            If m_Yobidasimoto_Handle <> 0 Then
                ' This runs only for a nonzero m_Yobidasimoto_Handle, and the stored integer is
                ' converted to a window handle before the call.
                Dim handle As IntPtr
                handle = CType(m_Yobidasimoto_Handle, IntPtr)


                '呼び出し元から呼び出されていれば前表示へ
                Dim sFncNm As String = ""

                'それぞれの枠を全て前面表示する
                FK01_FncToTopGamenEx(handle, sFncNm)

            End If


        Catch ex As Exception

        End Try
    End Sub

    '''---------------------------------------------------------------------------------------
    ''' <summary>
    '''     F5押下時処理 </summary>
    '''---------------------------------------------------------------------------------------
    Protected Overrides Sub SubF5Syori()
        ' F5 is the only route into the monthly processing. Validation and every job run inside
        ' SubMainProc.
        SubMainProc()
    End Sub

    '''---------------------------------------------------------------------------------------
    ''' <summary>
    '''     F6押下時処理 </summary>
    '''---------------------------------------------------------------------------------------
    Protected Overrides Sub SubF6Syori()
    End Sub

    '''---------------------------------------------------------------------------------------
    ''' <summary>
    '''     F7押下時処理 </summary>
    '''---------------------------------------------------------------------------------------
    Protected Overrides Sub SubF7Syori()
    End Sub

    '''---------------------------------------------------------------------------------------
    ''' <summary>
    '''     F8押下時処理 </summary>
    '''---------------------------------------------------------------------------------------
    Protected Overrides Sub SubF8Syori()
    End Sub

    '''---------------------------------------------------------------------------------------
    ''' <summary>
    '''     F9押下時処理 </summary>
    '''---------------------------------------------------------------------------------------
    Protected Overrides Sub SubF9Syori()
    End Sub

    '''---------------------------------------------------------------------------------------
    ''' <summary>
    '''     F10押下時処理 </summary>
    '''---------------------------------------------------------------------------------------
    Protected Overrides Sub SubF10Syori()
        ' The history form is disposed in the Try block and the variable is then cleared. The
        ' Finally block therefore disposes it only if ShowDialog or logging threw before that
        ' point.
        Dim sErrMsg As String = ""
        Dim frmF10_003 As ProcessHistoryForm = Nothing

        Try
            '履歴表示
            FK01_WriteOpeLog("履歴", "実行履歴の表示")

            frmF10_003 = New ProcessHistoryForm
            frmF10_003.ShowDialog(Me)
            frmF10_003.Dispose()
            frmF10_003 = Nothing

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf _
                & st.GetMethod.ReflectedType.ToString & vbCrLf _
                & st.GetMethod.Name
        Finally
            If frmF10_003 IsNot Nothing Then
                Try
                    frmF10_003.Dispose()
                    frmF10_003 = Nothing
                Catch ex As Exception
                End Try
            End If
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '''---------------------------------------------------------------------------------------
    ''' <summary>
    '''     F11押下時処理 </summary>
    '''---------------------------------------------------------------------------------------
    Protected Overrides Sub SubF11Syori()
    End Sub

    '''---------------------------------------------------------------------------------------
    ''' <summary>
    '''     ショートカットキー設定 </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>
    '''     0:正常終了, 0以外:エラー
    ''' </returns>
    '''---------------------------------------------------------------------------------------
    Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer
        Dim iRet As Integer = -255
        ' The exclusion list is cleared and passed as an empty array, so SetShortcuts receives no
        ' control names to skip.
        Dim vExceptCtlNm As New List(Of String)

        Try
            PO_ErrMsg = ""

            vExceptCtlNm.Clear()


            'フォームのショートカットキー設定
            SetShortcuts(Me, GcShortcut1, vExceptCtlNm.ToArray, False)

            iRet = 0
        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                & st.GetMethod.ReflectedType.ToString & vbCrLf _
                & st.GetMethod.Name
        End Try

        Return iRet
    End Function
    '''---------------------------------------------------------------------------------------
    ''' <summary>
    '''     全体のモード状態を設定する </summary>
    ''' <param name="PI_Mode">モード</param>
    '''---------------------------------------------------------------------------------------
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        ' Case Else only reports the bad value; m_Mode is still assigned afterwards, so it can
        ' hold a mode that changed nothing on screen.
        Dim sErrMSg As String = ""

        Try
            Select Case PI_Mode
                Case MyMode.InitErr  ' 初期化処理失敗
                    pnl1.Visible = False

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)                      '初期処理に失敗している状況で、作成を押下されてしまうと原因となる、在庫マスタが作成されるため、未使用とする
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.Init
                    '変更モード(初期表示/参照モード)
                    pnl1.Visible = True

                    ' F5 runs the jobs and F10 shows the history. These are the only two enabled
                    ' after setup and after each successful run.
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case Else
                    sErrMSg = "入力パラメータが不正です。" & vbCrLf _
                            & "PI_Mode = " & PI_Mode & "  SubChangeModeプロシージャ"
            End Select

            m_Mode = PI_Mode

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            sErrMSg = ex.Message & vbCrLf & vbCrLf _
                & st.GetMethod.ReflectedType.ToString & vbCrLf _
                & st.GetMethod.Name
        Finally

            If sErrMSg <> "" Then
                MessageBox.Show(sErrMSg, C_GAMEN_NAME, _
                         MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '''---------------------------------------------------------------------------------------
    ''' <summary>
    '''     エラーチェック用関数 </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>
    '''     0:正常終了, 0以外:エラー
    ''' </returns>
    '''---------------------------------------------------------------------------------------
    Private Function ErrCheck(ByRef PO_ErrMsg As String) As Integer
        ' The checks run in order, and the first failure sets PO_ErrMsg and returns -255. Cost
        ' recalculation checks run before the input-date check, so only one message is ever
        ' reported at a time.
        Dim iRet As Integer = -255

        Try
            '■対象が未指定のときエラー
            If chkInpYmdUpdate.Checked = False AndAlso chkRecalcGenka.Checked = False _
                                             AndAlso chkKeijoCheck.Checked = False Then
                PO_ErrMsg = "対象は１つ以上指定してください"
                Exit Try
            End If

            ' These values are blank after GetKikan fails in txtYM_Validating.
            If g_strKikanFrom = "" OrElse g_strKikanTo = "" Then
                PO_ErrMsg = "対象期間を取得できません。指定年月を確認してください"
                Exit Try
            End If

            Dim strTmp As String
            If chkRecalcGenka.Checked = True Then
                '原価計算を行う場合
                If gunyZAIKO_KAISI_YMD = "" Then
                    PO_ErrMsg = "原価再計算を行う場合は、運用設定の「開始在庫日」を登録してください"
                    Exit Try
                End If
                ' An empty label means no recalculation month is recorded. Stripping 年 and 月 does
                ' not change that test.
                If lblEndRecalcGenkaYM.Text.Replace("年", "/").Replace("月", "/") = "" Then
                    ' This is a string comparison of the two year-months, each padded with "99".
                    ' With a stock start date of 20240315, "20240399" >= "20240399" passes for
                    ' 202403 but fails for 202404. Together with the period-end check below,
                    ' 202402 is also refused under month-end closing, because 20240315 is after
                    ' 20240229.
                    If gunyZAIKO_KAISI_YMD.Substring(0, 6) & "99" >= txtYM.Text & "99" Then
                        '運用設定の在庫開始日が入っている場合で前回実行が無ければ、入力年月が在庫開始日を包含していればOK
                    Else
                        PO_ErrMsg = "在庫開始日を含む月を指定してください"
                        Exit Try
                    End If
                Else
                    '以下、前回実行があって
                    strTmp = "99"

                    Dim dtmTmp As Date
                    If lblEndRecalcGenkaYM.Text = "" Then
                        dtmTmp = CDate(Com06_DayFmt(Com06_99toDD(gunyZAIKO_KAISI_YMD.Substring(0, 6) & "99")))
                    Else
                        ' The label "2024年03月" becomes "20240399" and is resolved to a date. The
                        ' check below adds one month and compares the yyyyMM strings: "202404" <
                        ' "202405" is refused, while 202404 or any earlier month is accepted.
                        dtmTmp = CDate(Com06_DayFmt(Com06_99toDD(lblEndRecalcGenkaYM.Text.Replace("年", "").Replace("月", "") & strTmp)))
                    End If

                    '前回実行日の翌月より前の指定のみ許す
                    If Format(DateAdd("m", 1, dtmTmp), "yyyyMM") < txtYM.Text Then
                        PO_ErrMsg = "最終原価再計算年月の翌月以前の日付を指定してください"
                        Exit Try
                    End If
                End If
                '在庫開始日も入れる
                If gunyZAIKO_KAISI_YMD <= g_strKikanTo Then
                    '正常
                Else
                    ' The stock start date, as yyyyMMdd, must not be later than the period end.
                    ' For example, 20240315 against a period ending 20240229 fails.
                    PO_ErrMsg = "在庫開始日以降の年月を指定してください"
                    Exit Try
                End If
            End If
            If chkInpYmdUpdate.Checked = True Then
                '求められた至の日付が運用設定の入力可能年月日至より増えるとエラー
                If gunyINP_MAX_YMD <= g_strKikanTo Then
                    ' After the run, the first input date becomes the period end plus one day, so
                    ' the last input date must be strictly later than the period end. For example,
                    ' a last date of 20240331 with a period ending 20240331 is refused.
                    PO_ErrMsg = "実行後の入力可能年月日自の日付が、至の日付を越えてしまいます。" & vbCr &
                                "先に、「運用設定」→「入力可能年月日至」の日付を変更してください"
                    Exit Try
                End If
            End If

            iRet = 0
        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                & st.GetMethod.ReflectedType.ToString & vbCrLf _
                & st.GetMethod.Name
        End Try

        Return iRet
    End Function

    '''---------------------------------------------------------------------------------------
    ''' <summary>
    '''     メイン処理  </summary>
    '''---------------------------------------------------------------------------------------
    Private Sub SubMainProc()
        Dim sErrMsg As String = ""
        Dim cFoucsSv As System.Windows.Forms.Control = Nothing
        Dim sInfoMsg As String = ""

        Dim listErrInfo As New List(Of String)


        ' The whole run sits in one Try. Every Exit Sub below still passes through the Finally
        ' block, which re-enables the form, closes any progress window and shows whatever sErrMsg
        ' holds.
        Try
            '実行中の倉庫月次は無しなので、クリック不可に
            Me.Enabled = False

            'エラーチェック
            If ErrCheck(sErrMsg) <> 0 Then
                Exit Try
            End If

            '年月格納
            g_sYM = txtYM.Text.Trim()

            ' The jobs run in a fixed order: unbilled check, then cost recalculation, then
            ' input-date update. The history text further down lists them in a different order.
            If chkKeijoCheck.Checked = True Then
                '画面初期化
                listErrInfo.Clear()

                ' 履歴
                FK01_WriteOpeLog("実行", "売上・仕入伝票未計上チェック, 指定年月:" & txtYM.Text)

                '生産未計上チェックプロシージャを呼ぶ
                Dim iRet12 As Integer
                ' A return of 0 opens the list of unbilled slips, and 15 adds a "none found" line
                ' to the closing information message. Any other value shows neither, and the run
                ' continues to the next ticked job.
                iRet12 = GetMikeijouCheck(listErrInfo, sErrMsg)

                '結果メッセージをUnbilledSlipListFormで表示
                If iRet12 = 0 Then
                    Using frm2 As New UnbilledSlipListForm(listErrInfo)
                        frm2.ShowDialog(Me)
                    End Using
                End If

                If iRet12 = 15 Then
                    sInfoMsg = sInfoMsg & "・未計上の伝票はありませんでした" & vbCrLf
                End If
            End If

            '原価再計算関連
            If chkRecalcGenka.Checked = True Then
                ' The progress window is created only for recalculation. The Finally block closes
                ' it and clears the reference.
                m_frmSyori = New FRM_COM09_001(Me, False, New String() {"原価再計算"})
                m_frmSyori.SetBarValue(1, 0, 0)
                m_frmSyori.CountUp(0)

                '在庫開始日の前月末を取得
                Dim strKikanToBefYM As String = ""
                ' This is one month before the period end. For example, 20240320 gives 20240220,
                ' and only "202402" is passed to MonthlyAverageTnk.
                strKikanToBefYM = Format(DateAdd("m", -1, CDate(Com06_DayFmt(g_strKikanTo))), "yyyyMMdd")

                ' New lists are made at the start of every recalculation run, so an earlier F5 in
                ' the same session leaves nothing in them.
                m_UpdNskDataNo = New List(Of Integer)
                m_UpdUriDataNo = New List(Of Integer)
                m_UpdPrdDataNo = New List(Of Integer)

                FK01_WriteOpeLog("実行", "原価再計算, 指定年月:" & txtYM.Text)

                ' Each pass repeats the same sequence gunyPRD_KAISO_COUNT times; a count of 0 or
                ' less skips the body entirely. The mode flags are set just before the call they
                ' belong with, so moving a step changes the settings it runs under.
                For i As Integer = 0 To gunyPRD_KAISO_COUNT - 1
                    'P【4】を未計上とした単価を計算する場合
                    If InsertWF10_RUIKEI(g_strKikanFrom, g_strKikanTo, sErrMsg) <> 0 Then
                        ' Leaving here skips the rest of the recalculation, the stored year-month,
                        ' the input-date job and the history record. Finally still shows the
                        ' message left in sErrMsg.
                        Exit Sub
                    End If
                    m_CalcGenkaTaisyo = genmKouseiFl.Nasi
                    m_CalcGenkaSoukoAVG_Only = True
                    If RecalcGenkaMain(False, Me, txtYM.Text, "移動平均単価算出（生産伝票）", sErrMsg) <> 0 Then
                        ' エラーメッセージ表示なし
                        Exit Sub
                    End If

                    '倉庫別月間平均単価の計算
                    If MonthlyAverageTnk(Me, txtYM.Text, strKikanToBefYM.Substring(0, 6), "月別総平均単価算出（生産伝票）", sErrMsg) <> 0 Then
                        Exit Sub
                    End If

                    'P【4】を未計上とした単価を計算する場合
                    m_CalcGenkaSoukoAVG_Only = False
                    ' This full pass runs with the average-only flag off and the cost target still
                    ' set to Nasi, before the amounts on the production headers are updated.
                    If RecalcGenkaMain(False, Me, txtYM.Text, "原価再計算（生産伝票）", sErrMsg) <> 0 Then
                        ' エラーメッセージ表示なし
                        Exit Sub
                    End If
                    m_CalcGenkaSoukoAVG_Only = False
                    '受入金額・単価更新
                    If UpdateD61_PRD_HD_KIN(Me, g_strKikanFrom, g_strKikanTo, "受入金額・単価の更新（生産伝票）", sErrMsg) <> 0 Then
                        Exit Sub
                    End If

                    'P【4】を計上とした単価を計算する場合
                    m_CalcGenkaTaisyo = genmKouseiFl.KanseiHin
                    ' The work table is rebuilt before switching the cost target to KanseiHin, and
                    ' then the averages are recalculated under it.
                    If InsertWF10_RUIKEI(g_strKikanFrom, g_strKikanTo, sErrMsg) <> 0 Then
                        Exit Sub
                    End If
                    m_CalcGenkaSoukoAVG_Only = True
                    If RecalcGenkaMain(False, Me, txtYM.Text, "原価再計算（倉庫別移動平均）", sErrMsg) <> 0 Then
                        ' エラーメッセージ表示なし
                        Exit Sub
                    End If

                    '倉庫別月間平均単価の計算
                    If MonthlyAverageTnk(Me, txtYM.Text, strKikanToBefYM.Substring(0, 6), "月別総平均単価の更新", sErrMsg) <> 0 Then
                        Exit Sub
                    End If

                    'P【4】を未計上とした単価を計算する場合
                    m_CalcGenkaTaisyo = genmKouseiFl.Nasi
                    ' The target is reset to Nasi and the work table rebuilt again. After this the
                    ' two final passes run, and only the last RecalcGenkaMain passes True as its
                    ' first argument.
                    If InsertWF10_RUIKEI(g_strKikanFrom, g_strKikanTo, sErrMsg) <> 0 Then
                        Exit Sub
                    End If

                    '原価再計算(倉庫別移動平均)のみ
                    m_CalcGenkaSoukoAVG_Only = True
                    If RecalcGenkaMain(False, Me, txtYM.Text, "原価再計算（倉庫別移動平均）", sErrMsg) <> 0 Then
                        ' エラーメッセージ表示なし
                        Exit Sub
                    End If

                    '原価再計算
                    m_CalcGenkaSoukoAVG_Only = False
                    If RecalcGenkaMain(True, Me, txtYM.Text, "原価再計算", sErrMsg) <> 0 Then
                        ' エラーメッセージ表示なし
                        Exit Sub
                    End If

                Next i

                ' Updating the label lets a second F5 in the same session be checked by ErrCheck
                ' against the month just processed.
                lblEndRecalcGenkaYM.Text = txtYM.Text.Substring(0, 4) & "年" & txtYM.Text.Substring(4, 2) & "月"

                sInfoMsg = sInfoMsg & "原価を再計算しました"

                Dim sql1 As New System.Text.StringBuilder
                sql1.Length = 0
                ' Single quotes are doubled so both values stay inside their SQL string literals.
                ' The row updated is the RECALCGENKA_END_YM key for the current company.
                sql1.AppendLine("UPDATE C15_UNYO SET UNYO_VAL ='" & txtYM.Text.Replace("'", "''") & "' WHERE UNYO_KEY ='RECALCGENKA_END_YM' AND KAISYA_CD ='" & FK01.gstrKaiCd.Replace("'", "''") & "'　  ")
                If gcnnMain.RunSql(sql1.ToString, 0) <> 0 Then
                    sErrMsg = "原価再計算日時の更新に失敗しました"
                    Exit Sub
                End If
                m_frmSyori.SetBarValue(6, 0, 6)
            End If

            If chkInpYmdUpdate.Checked = True Then
                Dim INP_MIN_YMD As String
                Dim INP_MAX_YMD As String
                INP_MIN_YMD = ""
                INP_MAX_YMD = ""

                ' The new first input date is the day after the period end. For example, a period
                ' ending 20240320 gives 20240321.
                INP_MIN_YMD = Format(DateAdd("d", 1, CDate(Com06_DayFmt(g_strKikanTo))), "yyyyMMdd")
                '入力可能年月日自の更新
                If UpdateUnyoINP_MIN_YMD(INP_MIN_YMD, sErrMsg) <> 0 Then
                    Exit Sub
                End If

                '操作ログ出力
                FK01_WriteOpeLog("実行", "入力可能年月日:" & txtYM.Text)

                '更新したものをラベルに反映
                '運用設定マスタから伝票入力可能年月日を取得して表示
                If GenUnyoInpYnd(INP_MIN_YMD, INP_MAX_YMD, sErrMsg) <> 0 Then
                    ' The same variables are re-read from the settings so the labels and
                    ' gunyINP_MIN_YMD reflect the stored values, not just the computed one.
                    Exit Sub
                End If

                ' Unlike the constructor, an empty re-read value leaves the old label text in
                ' place.
                If INP_MIN_YMD <> "" Then
                    lblInpMinYmd.Text = Com06_DayFmt2(INP_MIN_YMD)
                End If
                If INP_MAX_YMD <> "" Then
                    lblInpMaxYmd.Text = Com06_DayFmt2(INP_MAX_YMD)
                End If

                sInfoMsg = sInfoMsg & "・入力可能年月日自を更新しました" & vbCrLf & vbCrLf
                gunyINP_MIN_YMD = INP_MIN_YMD
            End If

            '履歴登録作成
            Dim sHst As String = ""
            ' The labels are joined with "、" in a fixed order: input dates, then recalculation,
            ' then the unbilled check. For example, ticking all three gives
            ' "入力可能年月日の更新、原価再計算、売上・仕入未計上チェック".
            If chkInpYmdUpdate.Checked = True Then
                If sHst <> "" Then
                    sHst = sHst & "、入力可能年月日の更新"
                Else
                    sHst = sHst & "入力可能年月日の更新"
                End If
            End If
            If chkRecalcGenka.Checked = True Then
                If sHst <> "" Then
                    sHst = sHst & "、原価再計算"
                Else
                    sHst = sHst & "原価再計算"
                End If
            End If
            If chkKeijoCheck.Checked = True Then
                If sHst <> "" Then
                    sHst = sHst & "、売上・仕入未計上チェック"
                Else
                    sHst = sHst & "売上・仕入未計上チェック"
                End If
            End If

            '運用設定マスタへの履歴の書込み なのでステータスはカラで O
            Dim strFormID As String = "F10"
            Dim strHstStatus As String = ""
            Dim sHstNm As String = "月次処理履歴(" & Now.ToString("yyyy/MM/dd HH:mm:ss") & ")"

            ' The record carries form ID "F10", an empty status, a timestamped title, the job
            ' list, "code:name" for the operator and the processed month. A negative result stops
            ' the run before the mode is reset.
            If FK01_WriteUnyoInfo(strFormID, strHstStatus, sHstNm, sHst, sErrMsg, False, False, gstrInpMan & ":" & m_inpmanNm, txtYM.Text.Trim(), "", "") < 0 Then
                sErrMsg = "運用設定マスタへの履歴の書き込みに失敗"
                Exit Sub
            End If

            '変更モード(初期表示)
            SubChangeMode(MyMode.Init)

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf _
                & st.GetMethod.ReflectedType.ToString & vbCrLf _
                & st.GetMethod.Name
        Finally
            ' The Finally block first restores the window and input, then closes the progress
            ' window, and only then shows messages, so the boxes appear over a re-enabled form.
            Dim sFncNm As String = ""
            FK01_FncToTopGamen(Me.Handle, sFncNm)

            'ボタン使えるようにする
            Me.Enabled = True

            Try
                If cFoucsSv IsNot Nothing AndAlso cFoucsSv.Enabled = True Then
                    'フォーカスのコントロールを表示する
                    cFoucsSv.Focus()
                Else
                    '全部使用不可のときは、最初にフォーカスが来るコントロールを探してフォーカスを持っていく
                    Me.SelectNextControl(Me.pnl1, True, True, True, True)
                    ' Focus moves to the first control that can take it after pnl1. Failures are
                    ' ignored because, depending on button states, no control may be able to take
                    ' focus.
                    Me.ActiveControl.Focus()
                End If
                cFoucsSv = Nothing

            Catch ex As Exception
                '開き状況や、ボタンの状態によっては、フォーカスが行かないのでNext控えめに設定する
            End Try

            Try
                sFncNm = ""
                FK01_FncToTopGamen(Me.Handle, sFncNm)

                ' The progress window is closed only if recalculation created it.
                If m_frmSyori IsNot Nothing Then
                    'プログレス出てたら消す
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try

            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, _
                         MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' The information message is shown even after an error. It then lists the jobs that
            ' finished before the failure.
            If sInfoMsg <> "" Then
                MessageBox.Show(sInfoMsg, C_GAMEN_NAME, _
                         MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            End If
        End Try
    End Sub

End Class
