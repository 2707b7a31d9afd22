' Runs a payment-reconciliation list screen that another program opens with startup arguments
' naming its own window handle, an add or edit mode string and a number passed on to the condition
' step. The constructor prepares spreadsheet styles, permissions and the vehicle master; Load
' restores window geometry from the INI file, validates the arguments, then runs the condition
' mode followed by the result mode. In the list, entering a cell shows an overlay editor, tracked
' through m_curRow and m_curCol, and leaving a cell hides it. The header buttons and the editor
' buttons change the reconciliation category, then refresh the cells, the update button and the
' totals. Closing can ask for confirmation, saves window geometry and brings the calling window
' back to the front.
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors

Partial Public Class FRM_D36_001
    Inherits FRM_COM01_001

#Region "宣言"

    ''' <summary>
    ''' Row and column of the spreadsheet cell the editor currently belongs to; -1 means none. Row r
    ''' maps to m_SirHd(r + 1), so the header array is used from index 1 and element 0 is never read
    ''' for a row.
    ''' </summary>
    Private m_curRow As Integer = -1
    Private m_curCol As Integer = -1
    ''' <summary>
    ''' Set on mouse down and cleared by the Enter, EnterCell and LeaveCell handlers; spd1_Enter
    ''' reads it to decide whether to push focus back to the overlay editor.
    ''' </summary>
    Private m_SpdMouseDownFlg As Boolean = False
    ''' <summary>
    ''' While False, FormClosing runs both confirmation prompts; when True both prompts are skipped
    ''' and the form closes straight to the save steps.
    ''' </summary>
    Private m_bAutoUnload As Boolean = False
    ''' <summary>
    ''' Window handle of the calling program, parsed from startup argument 1; zero means no caller,
    ''' and FormClosing only refocuses the caller when it is nonzero.
    ''' </summary>
    Private m_Yobidasimoto_Handle As Integer = 0

    ''' <summary>
    ''' BGW 更新イベント（共通）
    ''' </summary>
    Public Event AfterBgwKousin As AfterBgwKousinEventHandler

    ''' <summary>
    ''' BGW 更新イベントを発生させる
    ''' </summary>
    Public Sub RaiseEvent_AfterBgwKousin()
        ' Passes the form itself to every subscriber of AfterBgwKousin.
        RaiseEvent AfterBgwKousin(Me)
    End Sub

#End Region

#Region "コンストラクタ、FRM_Load"

    Public Sub New()
        MyBase.New()

        Const THIS_METHOD_NAME As String = "New"

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        'InitializeComponent() 呼び出しの後で初期化を追加します。

        Dim ErrMsg As String = ""

        ' Each setup step returns RTN_OK on success; on any other value the callee has filled
        ' ErrMsg and Exit Try jumps to Finally, which shows the message and sets DialogResult to
        ' Abort.
        Try
            ' フォームタイトル初期設定
            Me.Text = Me.lblFrmTitle.Text
            ' Starts empty; ShowSetumei fills it as controls and editor cells gain focus.
            Me.lblSetumei.Text = ""

            ' Nrm・Ctl 事前設定
            SetNrmCtlProperty()

            ' Spread 書式定義情報を設定
            If SpdMakeNamedStyle(ErrMsg) <> RTN_OK Then
                ' Named styles are created before SetSpdInfo runs, and a failure here skips every
                ' later step, including the permission lookup.
                Exit Try
            End If

            ' Spread 情報設定
            If SetSpdInfo(ErrMsg) <> RTN_OK Then
                Exit Try
            End If

            ' 権限の取得 -----------------------------------------------------------
            With m_Kengen
                ' The Excute flag stored here is later passed to the FRM_D36_002 constructor in
                ' btnEditor_Click.
                .Use = FK01_Kengen_CanUse(-1)
                .Excute = FK01_Kengen_CanExecute(-1)
            End With

            '車両マスター
            m_clsSha = New CLS_D81_Sha(FK01.gcnnMain)

        Catch ex As Exception
            ' The StackTrace is built inside the Catch, so frame 0 is this constructor; the
            ' message shows the exception text plus this class and method, not the frame where the
            ' exception began.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Abort marks construction as failed for whoever shows the form.
                Me.DialogResult = DialogResult.Abort
            End If
        End Try

    End Sub

    Private Sub FRM_D36_001_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Const THIS_METHOD_NAME As String = "FRM_Load"
        Const THIS_GAMEN_MODE As String = ""

        Dim ErrMsg As String = ""

        Dim WinStat As String = ""
        ' Stays False until argument parsing and SubModeJokenInp succeed; the Finally block uses
        ' it to choose the InitErr path.
        Dim HanteiFlg As Boolean = False

        Const CONST_YOBI2 As String = "支払登録時同時消込"
        Const CONST_YOBI2_2 As String = "支払修正時同時消込"

        Try
            ' 起動中PG情報更新
            If FK01_UpdateActivePG(gstrPgID, Me.Handle, ErrMsg) < 0 Then
                Exit Try
            End If

            ' ショートカットキー一括設定
            If SetShortcutsAll(ErrMsg) <> RTN_OK Then
                Exit Try
            End If

            ' Spread 初期化
            If SpdInitialize(ErrMsg) <> RTN_OK Then
                Exit Try
            End If

            ' ウィンドウサイズの復元
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", WinStat) = 0 AndAlso IsNumeric(WinStat) = True Then
                Select Case CInt(WinStat)
                    Case FormWindowState.Minimized
                    Case FormWindowState.Maximized
                        Me.WindowState = FormWindowState.Maximized
                    Case Else
                        ' フォームの位置とサイズを復元
                        If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", WinStat) = 0 Then
                            If IsNumeric(WinStat) = True Then
                                Me.Left = CInt(WinStat)
                            End If
                        End If
                        If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", WinStat) = 0 Then
                            If IsNumeric(WinStat) = True Then
                                Me.Top = CInt(WinStat)
                            End If
                        End If
                        If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", WinStat) = 0 Then
                            If IsNumeric(WinStat) = True Then
                                Me.Width = CInt(WinStat)
                            End If
                        End If
                        If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", WinStat) = 0 Then
                            If IsNumeric(WinStat) = True Then
                                Me.Height = CInt(WinStat)
                            End If
                        End If
                End Select
            Else
                '  メインフォームのトップに移動
                COM09_LocateForm(Me, COM09_PosH.Center, COM09_PosV.Center)
            End If

            '────────────────────────────────────────────────────────────
            ' 起動引数の解析
            '────────────────────────────────────────────────────────────
            If gstrAddParam.Length = 4 AndAlso
               IsNumeric(gstrAddParam(1)) AndAlso
               gstrAddParam(2) = CONST_YOBI2 AndAlso
               IsNumeric(gstrAddParam(3)) Then
                'OK

                m_Yobidasimoto_Handle = CInt(gstrAddParam(1))

                ' Accepted arguments have exactly four elements: index 1 is a numeric caller
                ' handle, index 2 is one of the two fixed mode strings, and index 3 is numeric;
                ' index 0 is not checked. For example, {x, "1234", CONST_YOBI2, "5"} gives handle
                ' 1234 and AfterAdd mode, and later passes 5 to SubModeJokenInp.
                g_nStartUpMode = genmStartUpMode.AfterAdd

                With lblMode
                    .Text = "支払伝票登録時の同時消込"
                    .BackColor = gcolorModeNew
                End With

            ElseIf gstrAddParam.Length = 4 AndAlso
                   IsNumeric(gstrAddParam(1)) AndAlso
                   gstrAddParam(2) = CONST_YOBI2_2 AndAlso
                   IsNumeric(gstrAddParam(3)) Then
                'OK

                m_Yobidasimoto_Handle = CInt(gstrAddParam(1))

                ' The same layout with the edit-mode string selects AfterEdit and the edit colour;
                ' any other shape falls through to the error branch.
                g_nStartUpMode = genmStartUpMode.AfterEdit

                With lblMode
                    .Text = "支払伝票修正時の同時消込"
                    .BackColor = gcolorModeEdt
                End With
            Else
                '上記以外は起動引数エラー
                ErrMsg = "起動引数が不正です。" & vbCrLf & "（起動引数＝ "
                ' The error text lists the raw command-line arguments separated by spaces, inside
                ' the full-width parentheses.
                For Each iStr As String In My.Application.CommandLineArgs
                    ErrMsg = ErrMsg & iStr & " "
                Next
                ErrMsg = ErrMsg & "）"
                Exit Try
            End If

            ' 実行モードを変更する
            If SubModeJokenInp(CInt(gstrAddParam(3)), ErrMsg) <> RTN_OK Then
                Exit Try
            End If

            ' Once this flag is set, the Finally block does nothing, so the InitErr path and the
            ' message box cover only failures before this line.
            HanteiFlg = True

            ' 結果モードを実行する
            SubModeResult()

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ErrMsg =
                ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            ' On failure the form switches to InitErr and is still shown, and focus moves to the
            ' first selectable control after pnlTitle. Any exception from the focus calls, such as
            ' ActiveControl being Nothing, is ignored so the error message can still appear.
            If HanteiFlg = False Then
                ' 初期化できなかった場合、終了処理を実行
                SubChangeMode(MyMode.InitErr)

                Try
                    Me.Show()
                    Me.SelectNextControl(Me.pnlTitle, True, True, True, True)
                    Me.ActiveControl.Focus()
                Catch ex As Exception
                    '  何もしない
                End Try
                If ErrMsg <> "" Then
                    MessageBox.Show(ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If
        End Try

    End Sub

#End Region

#Region "■■■ イベント関連 ■■■"

    ''' <summary>
    ''' フォームの有効状態変更イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FRM_D36_001_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
               Handles Me.EnabledChanged
        ' The wait cursor and progress animation follow the form's Enabled state, so disabling the
        ' form during work shows progress and enabling it stops the animation.
        If Me.Enabled = True Then
            Me.Cursor = Cursors.Default
            Me.Ani_ProgressRev1.EndDsp()
        Else
            Me.Cursor = Cursors.WaitCursor
            Me.Ani_ProgressRev1.StartDsp()
        End If
    End Sub

    ''' <summary>
    ''' フォーム上のキー押下イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FRM_D36_001_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
                Handles Me.KeyDown

        ' Only F1 is handled. It runs the search only while btnSearch is enabled, marks the key
        ' handled and moves focus to the button before SubModeResult runs.
        Select Case e.KeyCode

            Case System.Windows.Forms.Keys.F1
                'F1がおされた場合は、「検索」実行

                If btnSearch.Enabled = True Then
                    e.Handled = True
                    btnSearch.Focus()

                    '-------------------------------------------------------------------------------
                    ' 検索実行
                    '-------------------------------------------------------------------------------
                    SubModeResult()
                End If

        End Select
    End Sub

    ''' <summary>
    ''' 画面クローズイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FRM_D36_001_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        '全モード共通の「終了確認」は
        '一覧の消込区分編集中にF12で画面を閉じる操作ができないため除外する

        '────────────────────────────────────────────────────────────
        '同時消込保存前の「終了確認」
        '────────────────────────────────────────────────────────────
        Select Case m_Mode
            ' In result mode with the update button enabled, the user must confirm discarding
            ' input; any answer other than Yes cancels the close before the second prompt or the
            ' save steps run.
            Case MyMode.Kekka
                '登録済み（？）の場合

                If btnF5.Enabled And
                    m_bAutoUnload = False Then

                    '  －－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
                    If MessageBox.Show("入力内容を破棄して、終了してもよろしいですか？", C_GAMEN_NAME,
                                       MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
                        '  （終了キャンセル）
                        e.Cancel = True                              '  クローズイベントをキャンセル
                        Exit Sub
                    End If
                End If

        End Select

        '────────────────────────────────────────────────────────────
        '同時消込保存後の「終了確認」
        '────────────────────────────────────────────────────────────
        If m_bAutoUnload = False And
            m_Total.KonKesiKin = 0 Then
            '今回消込額総計が0円の場合

            '本当に消込を行わずに終了してもよいか確認する
            If MessageBox.Show("個別支払消込をせずに終了してもよろしいですか？", C_GAMEN_NAME,
                               MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
                '  （終了キャンセル）
                e.Cancel = True                              '  クローズイベントをキャンセル
                Exit Sub
            End If
        End If


        '同時に終了時処理を実行する
        Try
            ' オペレーションログ
            FK01_WriteOpeLog("終了", "")

            '  ウィンドウサイズを保存
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(Me.WindowState))
            '  フォームの位置とサイズを保存
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))
            ' CStr on the WindowState enum writes its number, matching the IsNumeric check in
            ' Load. Bounds are saved even when the window is maximized, but Load ignores them in
            ' that case.
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))


            '呼出し元にフォーカスを移す
            If m_Yobidasimoto_Handle <> Nothing Then
                ' The stored Integer handle is widened to IntPtr for FK01_FncToTopGamenEx; the
                ' swallowing Catch lets the form close even if any of these steps fail.
                Dim wHandle As IntPtr = CType(m_Yobidasimoto_Handle, System.IntPtr)
                Dim MyFnckey As String = ""
                FK01_FncToTopGamenEx(wHandle, MyFnckey)
            End If

        Catch ex As Exception
            '  何もしない
        End Try

    End Sub

#End Region

#Region "■■■ 画面項目 ■■■"

#Region "■検索条件欄"

    ''' <summary>
    ''' チェックボックスの有効状態変更時、背景色を切り替える
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub NrmCheckBox_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkKesiZumiFukumu.EnabledChanged
        ' An enabled checkbox becomes transparent and a disabled one takes the shared locked
        ' colour, so its look matches the other locked controls.
        With CType(sender, System.Windows.Forms.CheckBox)
            If .Enabled = True Then
                .BackColor = System.Drawing.Color.Transparent
            Else
                .BackColor = CtlDef.lockedBackColor
            End If
        End With
    End Sub

    ''' <summary>
    ''' コントロールがフォーカスを取得したとき
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub NrmCtl_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
            Handles chkKesiKbn_Mi.GotFocus, chkKesiKbn_Itibu.GotFocus, chkKesiKbn_Zengaku.GotFocus,
                    txtSirYmd_Fr.GotFocus, txtSirYmd_To.GotFocus,
                    txtSimeYmd_Fr.GotFocus, txtSimeYmd_To.GotFocus,
                    btnSearch.GotFocus,
                    btnAllKesikomi.GotFocus, btnKonAllClear.GotFocus,
                    btnF5.GotFocus, btnF6.GotFocus, btnF7.GotFocus, btnF8.GotFocus, btnF9.GotFocus,
                    btnF10.GotFocus, btnF11.GotFocus, btnF12.GotFocus

        '────────────────────────────────────────────────────────────
        'フォーカスを取得したコントロールの説明を表示する
        '────────────────────────────────────────────────────────────
        ShowSetumei(CType(sender, System.Windows.Forms.Control).Name, -1, -1)

        ' For a date control that already has a value, focus selects the two characters starting
        ' at index 4 of its text instead of the whole text.
        Select Case TypeName(sender)
            Case "Ctl_GcColorDate"
                With CType(sender, Ctl_GcColorDate)
                    If IsNothing(.Value) = False Then
                        CType(sender, EditBase).SelectionStart = 4
                        CType(sender, EditBase).SelectionLength = 2
                    End If
                End With
        End Select

    End Sub

    Private Sub chkKesiKbn_Zengaku_CheckedChanged(sender As Object, e As EventArgs) Handles chkKesiKbn_Zengaku.CheckedChanged
        Const THIS_METHOD_NAME As String = "chkKesiKbn_CheckedChanged"

        Dim ErrMsg As String = ""

        Try
            ' The start date is set from the slip date less two months plus one day, formatted as
            ' yyyyMMdd with the invariant culture so the result does not depend on the machine's
            ' calendar. AddMonths clamps to the end of the month: 2021/04/30 becomes 2021/02/28
            ' and then 2021/03/01. Unchecking clears the start date.
            If chkKesiKbn_Zengaku.Checked = True Then
                Dim wYmd As Date
                wYmd = Com06_ToDate(g_ShaHd.DEN_YMD, Com06.DATESTR_TYPE.YMD)

                '2か月前の翌日（例：支払日が2021/11/20のとき、2021/9/21）
                wYmd = wYmd.AddMonths(-2)
                wYmd = wYmd.AddDays(1)
                txtSimeYmd_Fr.Text = wYmd.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            Else
                txtSimeYmd_Fr.Text = ""
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            ErrMsg =
                ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' 仕入日（開始）からフォーカスが外れたとき
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtSirYmd_Fr_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSirYmd_Fr.LostFocus
        ' This runs only after a user edit (Modified) and only when a value exists. The Text
        ' values are compared as strings, which orders dates correctly only when both share the
        ' same fixed-width digit layout. An empty end date is always smaller, so it receives the
        ' start date.
        With CType(txtSirYmd_Fr, EditBase)

            If .Modified Then
                'txtSirYmd_Fr.Valueがnothingになる場合があるため、対処
                If txtSirYmd_Fr.Value.HasValue Then
                    '開始日＞終了日の場合、終了日←開始日
                    If txtSirYmd_Fr.Text > txtSirYmd_To.Text Then
                        txtSirYmd_To.Text = txtSirYmd_Fr.Text
                    End If
                End If
            End If

            ' Resetting Modified makes a later focus loss without an edit skip the adjustment.
            .Modified = False

        End With
    End Sub

    ''' <summary>
    ''' 「検索」ボタン押下
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        '-------------------------------------------------------------------------------
        '検索実行
        '-------------------------------------------------------------------------------
        SubModeResult()
    End Sub

#End Region

#Region "■一覧の上部ボタン"

    ''' <summary>
    ''' 「全額消込」ボタン押下
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnAllKesikomi_Click(sender As Object, e As EventArgs) Handles btnAllKesikomi.Click
        ' Called with -1 here, whereas the per-row editor button passes m_curRow + 1; a visible
        ' editor button caption is then synced to the new state.
        ChangeKesiKbnToZengaku_All(-1)

        If btnEditor_Kesi.Visible = True Then
            btnEditor_Kesi.Text = "全額"
        End If
    End Sub

    ''' <summary>
    ''' 「全クリア」ボタン押下
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnKonAllClear_Click(sender As Object, e As EventArgs) Handles btnKonAllClear.Click
        ' Counterpart of btnAllKesikomi_Click: uses the same -1 argument and sets a visible editor
        ' caption to "なし".
        ClearKonKesiKin_All(-1)

        If btnEditor_Kesi.Visible = True Then
            btnEditor_Kesi.Text = "なし"
        End If
    End Sub

    ''' <summary>
    ''' 「自動消込」ボタン押下
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnJidouKesikomi_Click(sender As Object, e As EventArgs) Handles btnJidouKesikomi.Click
        ' After automatic reconciliation, the current cell's text decides the editor: "全額" or "なし"
        ' is copied to the button caption, and any other value, such as "一部", hides the editor.
        ChangeKesiKbnToZengaku_Jidou()

        If btnEditor_Kesi.Visible = True Then
            Dim KesiKbnName As String = SpdComm.GetCellValue_String(spd1_Main, m_curRow, m_curCol)
            Select Case KesiKbnName
                Case "全額", "なし"
                    btnEditor_Kesi.Text = KesiKbnName
                Case Else
                    HideEditor(True)
            End Select
        End If
    End Sub

#End Region

#Region "■一覧のエディタ"

    ''' <summary>
    ''' エディタがフォーカスを取得したとき
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtEditor_GotFocus(sender As Object, e As EventArgs) Handles btnEditor_Kesi.GotFocus, btnEditor.GotFocus
        '────────────────────────────────────────────────────────────
        'フォーカスを取得したコントロールの説明を表示する
        '────────────────────────────────────────────────────────────
        ShowSetumei("", m_curRow, m_curCol)

        Select Case TypeName(sender)
            Case "Ctl_GcColorDate"
                With CType(sender, Ctl_GcColorDate)
                    If IsNothing(.Value) = False Then
                        CType(sender, EditBase).SelectionStart = 4
                        CType(sender, EditBase).SelectionLength = 2
                    End If
                End With
        End Select

    End Sub

    ''' <summary>
    ''' エディタ上のキー押下イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtEditor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btnEditor_Kesi.KeyDown, btnEditor.KeyDown
        ' Keys reach the shared list handler, also used by spd1_KeyDown, only while the control's
        ' dropdown is closed and no earlier handler has handled the key.
        If CtlDef.GetCustomControlIsDroppedDown(sender) = False Then
            If e.Handled = False Then
                FncItiranKeyDown(sender, e)
            End If
        End If
    End Sub

    Private Sub btnEditor_Click(sender As Object, e As EventArgs) Handles btnEditor.Click
        Const THIS_METHOD_NAME As String = "btnEditor_Click"

        Dim ErrMsg As String = ""
        Dim FrmObj As FRM_D36_002 = Nothing
        Dim HenkoUmu As Boolean = False
        Dim KesiKbnName As String = ""

        ' The selected row's header is copied into the shared g_SirHd, which FRM_D36_002 edits
        ' modally and reports through g_bD36_OkClick. Only on OK is it copied back, after which
        ' the cells, the update button and the totals are refreshed.
        Try

            '構造体を編集する
            If CopyHdStruct(m_SirHd(m_curRow + 1), g_SirHd, ErrMsg) <> RTN_OK Then
                Exit Try
            End If

            ' The flag is reset before the dialog opens so an OK from an earlier dialog cannot be
            ' mistaken for this one.
            g_bD36_OkClick = False
            FrmObj = New FRM_D36_002(m_Kengen.Excute)
            Call FrmObj.ShowDialog(Me)
            ' The form is disposed and set to Nothing here, so the Finally block disposes it only
            ' on the exception path.
            FrmObj.Dispose()
            FrmObj = Nothing

            If g_bD36_OkClick = False Then Exit Try

            '構造体を書き戻す
            If CopyHdStruct(g_SirHd, m_SirHd(m_curRow + 1), ErrMsg) <> RTN_OK Then
                Exit Try
            End If

            '変更ありかチェックする
            For i As Integer = 1 To m_SirHd.Length - 1
                If m_SirHd(i).HenkoFlg = True Then
                    HenkoUmu = True
                    Exit For
                End If
            Next

            '消込区分の値を文字列に変換
            With m_SpdInfo
                ' Mi maps to "なし", Itibu to "一部", All to "全額", and any other value to an empty
                ' cell.
                Select Case m_SirHd(m_curRow + 1).KesiKbn
                    Case genmKesiKbn.Mi
                        KesiKbnName = "なし"
                    Case genmKesiKbn.Itibu
                        KesiKbnName = "一部"
                    Case genmKesiKbn.All
                        KesiKbnName = "全額"
                    Case Else
                        KesiKbnName = ""
                End Select

                SpdComm.SetCellValue_String(spd1_Main, m_curRow, .Fld(0).Retu, KesiKbnName, False)

                ' The editable flag is set to False for a partial category and True otherwise, on
                ' row m_curRow offset by Fld(0).Dan, while the value writes use m_curRow directly.
                If m_SirHd(m_curRow + 1).KesiKbn = genmKesiKbn.Itibu Then
                    SpdComm.SetCellState_Editable(spd1_Main, m_curRow + .Fld(0).Dan, .Fld(0).Retu, False)
                Else
                    SpdComm.SetCellState_Editable(spd1_Main, m_curRow + .Fld(0).Dan, .Fld(0).Retu, True)
                End If

                ' Fields 3 and 4 show the row's current reconciliation amount and cumulative
                ' amount, which RefreshTotal then includes in the totals row.
                SpdComm.SetCellValue_Decimal(spd1_Main, m_curRow, .Fld(3).Retu, m_SirHd(m_curRow + 1).KonKesiKin, False)
                SpdComm.SetCellValue_Decimal(spd1_Main, m_curRow, .Fld(4).Retu, m_SirHd(m_curRow + 1).KesiRui, False)
            End With

            '更新ボタン状態変更 
            ChangeKosinBtnState(HenkoUmu)

            ' 合計行を再集計する
            RefreshTotal()

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            ErrMsg =
                ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally

            ' 画面オブジェクトの消去
            If Not (FrmObj Is Nothing) Then
                Try
                    FrmObj.Dispose()
                    FrmObj = Nothing
                Catch ex As Exception
                    '  なにもしない
                End Try
            End If

            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' 「ボタン表示の(全額⇔なし)」ボタン押下
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnEditor_Kesi_Click(sender As Object, e As EventArgs) Handles btnEditor_Kesi.Click
        Const THIS_METHOD_NAME As String = "btnEditor_Kesi_Click"

        Dim ErrMsg As String = ""

        Try
            'ボタン内容を「全額」から「なし」に切り替え、
            '消込区分を「なし」に変更
            If CType(sender, System.Windows.Forms.Control).Text = "全額" Then
                ClearKonKesiKin_All(m_curRow + 1)
                CType(sender, System.Windows.Forms.Control).Text = "なし"
            Else
                ChangeKesiKbnToZengaku_All(m_curRow + 1)
                CType(sender, System.Windows.Forms.Control).Text = "全額"
            End If

            '更新欄更新
            ChangeKosinBtnState(True)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            ErrMsg =
                ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

#End Region

#Region "■一覧"

    ''' <summary>
    ''' スプレッド
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub spd1_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
            Handles spd1.EnabledChanged

    End Sub

    ''' <summary>
    ''' スプレッドにフォーカスが移ったときの処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub spd1_Enter(sender As Object, e As EventArgs) Handles spd1.Enter
        '   マウスダウンイベントでフォーカスが移った場合は何もしない
        '   （エンターセルイベントを発生させない）
        '   ※これは、スプレッドをクリックした際に、一度中身のセルが選択されてから、クリックしたセルに移動するため。
        If m_SpdMouseDownFlg = False AndAlso
                m_curEditor IsNot Nothing AndAlso
                m_curEditor.Visible = True AndAlso
                m_curEditor.Enabled = True Then

            ' Keyboard entry into the spreadsheet sends focus to the visible, enabled overlay
            ' editor. Mouse entry is skipped because the click then moves to the clicked cell,
            ' which raises EnterCell.
            m_curEditor.Focus()
        End If

        ' Cleared on every entry so the mouse flag never affects a later keyboard entry.
        m_SpdMouseDownFlg = False
    End Sub

    ''' <summary>
    ''' スプレッドのセルにフォーカスが移ったとき
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub spd1_EnterCell(sender As Object, e As EnterCellEventArgs) Handles spd1.EnterCell
        m_SpdMouseDownFlg = False

        '編集可能にして編集操作時にイベント発生させる
        ShowEditor(e.Row, e.Column, True, False)

    End Sub

    ''' <summary>
    ''' スプレッド上のキー押下イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub spd1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
                Handles spd1.KeyDown
        FncItiranKeyDown(sender, e)
    End Sub

    ''' <summary>
    ''' スプレッドのセルでフォーカスが外れたとき
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub spd1_LeaveCell(sender As Object, e As LeaveCellEventArgs) Handles spd1.LeaveCell
        m_SpdMouseDownFlg = False

        '編集操作に関連するコントロールを非表示にする
        HideEditor(True)
    End Sub

    ''' <summary>
    ''' スプレッドの横スクロール・列幅変更時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub spd1_LeftChange(sender As Object, e As LeftChangeEventArgs) Handles spd1.LeftChange
        '横スクロール・列幅変更時、エディタもスクロールやリサイズを行う
        If m_curEditor IsNot Nothing AndAlso
        m_curCol >= spd1_Main.FrozenColumnCount Then

            ' Frozen columns do not move on horizontal scroll, so the editor is repositioned only
            ' when it sits in a scrollable column.
            ResizeEditor()
        End If
    End Sub

    ''' <summary>
    ''' スプレッドのセルでマウスダウン
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>フォーカスの状態をキーボードと変える</remarks>
    Private Sub spd1_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) _
            Handles spd1.MouseDown
        ' Consumed by spd1_Enter and cleared by the cell events.
        m_SpdMouseDownFlg = True
    End Sub

    ''' <summary>
    ''' スプレッドの縦スクロール・行高さ変更時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub spd1_TopChange(sender As Object, e As TopChangeEventArgs) Handles spd1.TopChange
        '縦スクロール・行高さ変更時、エディタもスクロールやリサイズを行う
        If m_curEditor IsNot Nothing AndAlso
        m_curRow >= spd1_Main.FrozenRowCount Then

            ' Vertical counterpart of spd1_LeftChange: only editors in non-frozen rows follow the
            ' scroll.
            ResizeEditor()
        End If
    End Sub

    Private Sub pnlDenpyo_Spd_Leave(sender As Object, e As EventArgs) Handles pnlDenpyo_Spd.Leave

    End Sub

#End Region

#End Region

#Region "■■■ ファンクションキー ■■■"

    Protected Overrides Sub SubF5Syori()
        ' F5 saves through SubDataUpdate and F6 reinitializes through SubModeInit; F7 to F11 do
        ' nothing on this screen.
        SubDataUpdate()
    End Sub

    Protected Overrides Sub SubF6Syori()
        SubModeInit()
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

#End Region

#Region "■■■ 初期設定 ■■■"

    ''' <summary>
    ''' Nrm・Ctl 事前設定
    ''' </summary>
    Private Sub SetNrmCtlProperty()
        With txtSirYmd_Fr
            ' All four date fields share the same minimum and maximum, given as strings in
            ' year/month/day form.
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With
        With txtSirYmd_To
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With
        With txtSimeYmd_Fr
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With
        With txtSimeYmd_To
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With

        ' Applies drag-and-drop setup to the controls inside the condition group box.
        InitChildCtrlAllowDrop(New System.Windows.Forms.Control() {grpJoken})
    End Sub

#End Region

End Class
