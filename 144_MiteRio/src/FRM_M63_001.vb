' Lists receivable, advance-received and billing balances per billing code in a FarPoint spread
' and lets the user edit the three balance dates and amounts through two GrapeCity controls
' overlaid on the active cell. FncShowItiran disables the form and starts bgWorkerHyoji, whose
' completion handler fills the grid from m_clsToksk.ZanList, locks the display-only columns and
' opens the first editor. Editing follows one cycle: ShowEditor places and loads an editor,
' HideEditor writes it back through CellUpdateFromEditor, which flags the row in HenkoFlg and
' enables F5. btnF5.Enabled therefore serves as the unsaved-edits flag checked before redisplay,
' cancel and closing. Registering runs FncErrCheck on the UI thread, then bgWorkerKousin collects
' the flagged rows and submits them.
Option Explicit On
''' <summary>
''' Each function-key action is an override from SubF5Syori to SubF11Syori: F5 registers, F6
''' discards, F7 opens the import dialog, F10 opens the output dialog, and F8, F9 and F11 are empty.
''' </summary>
Public Class FRM_M63_001

    '定数
    Const C_STYLENAME_TEXT As String = "styText"
    ''' <summary>
    ''' Both style names are registered on the grid by SetSpdDefine and applied to cell ranges by
    ''' bgWorkerHyoji_RunWorkerCompleted, so a rename must be made in both places through these
    ''' constants.
    ''' </summary>
    Const C_STYLENAME_INTEGER As String = "styNum"
    'グリッドの列
    Public Enum enmCol As Integer
        ''' <summary>
        ''' Each value is a zero-based column index of spdMaster's active sheet; SetSpdDefine sizes
        ''' the sheet as Cnter + 1 (14 columns), so Cnter must stay the last value. HenkoFlg
        ''' receives "1" when a row is edited and, like Cnter, is a hidden column.
        ''' </summary>
        HenkoFlg = 0 '変更フラグ
        Cd = 1 'コード
        Rm = 2 '請求先略名
        ''' <summary>
        ''' The three date/amount pairs sit side by side, date first; Enter navigation in
        ''' FncItiranKeyDown relies on "amount column minus one" being the date column of the same
        ''' pair.
        ''' </summary>
        StUrznYmd = 3 '売掛残高日
        StUrznKin = 4 '売掛残高
        StMaznYmd = 5 '前受残高日
        StMaznKin = 6 '前受残高
        StSeznYmd = 7 '請求残高日
        StSeznKin = 8 '請求残高
        ''' <summary>
        ''' Columns 9 to 12 are display-only: SetSpdCellLock makes them uneditable, and FncErrCheck
        ''' compares the billing balance date against them.
        ''' </summary>
        SimeType = 9         '締切形式
        SimeBi_1 = 10 '締日１
        SimeBi_2 = 11 '締日２
        SimeBi_3 = 12 '締日３
        ''' <summary>
        ''' Filled from the CNTER field of each loaded record; KousinTokskZan does not pass it on.
        ''' </summary>
        Cnter = 13 '更新回数
    End Enum

    ''' <summary>
    ''' Row and column the overlay editor belongs to; they are assigned only in ShowEditor when it
    ''' accepts a cell, and read by ResizeEditor, CellUpdateFromEditor and the key navigation.
    ''' </summary>
    Private m_curRow As Integer
    Private m_curCol As Integer
    ''' <summary>
    ''' The GrapeCity control currently laid over the active cell, or Nothing when the cell is not
    ''' editable or the editor has been committed and hidden.
    ''' </summary>
    Private m_curEditor As Control
    ''' <summary>
    ''' Set by spdMaster_MouseDown and cleared by the Enter, EnterCell and LeaveCell handlers, so
    ''' spdMaster_Enter can tell a click from focus arriving by keyboard.
    ''' </summary>
    Private m_SpdMouseDownFlg As Boolean = False  'Spreadのマウスダウンが発生中かどうか
    Private m_mode As MyMode

    '画面ステータス（明細部）
    Private Enum MyMode As Integer
        ''' <summary>
        ''' InitErr hides the main panel and puts F5 to F11 out of use; Init allows only F7 and F10;
        ''' Kakutei (grid shown) allows F6 and F10; KakuteiChangeed additionally enables F5.
        ''' </summary>
        InitErr = 0 '初期処理エラー
        Init = 1 '初期状態（項目選択可能）
        Kakutei = 2 '売上選択が確定されている状態
        KakuteiChangeed = 3 '変更がある状態
    End Enum

    ''' <summary>
    ''' Any exception is turned into a message and sets DialogResult to Abort; a failing
    ''' SetSpdDefine has already shown its own message, so the constructor then just stops with
    ''' strGMsg empty.
    ''' </summary>
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加してください。

        'メッセージ（エラー）
        Dim strGMsg As String = ""

        Try
            '------------------------------------------------------------------
            '   画面初期処理
            '------------------------------------------------------------------
            Me.Text = lblFrmTitle.Text          'ウィンドウタイトル
            Me.m_curEditor = Nothing

            '出力用パネルを表示
            pnl1.SendToBack()
            ' In WinForms the control furthest back in z-order is docked first, so after this
            ' sequence pnlTitle is laid out first and pnl1, sent back first and filled below,
            ' takes the space that remains.
            pnlSetumei.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()

            pnl1.Dock = DockStyle.Fill
            pnlItiran.Dock = DockStyle.Fill
            spdMaster.Dock = DockStyle.Fill

            '一覧の初期処理
            If SetSpdDefine() <> 0 Then
                ' SetSpdDefine reports its own error, so the Finally block neither shows a second
                ' message nor sets Abort on this path.
                Exit Sub
            End If

            '得意先クラスの生成
            m_clsToksk = New CLS_M32_Toksk(gcnnMain)

            ' The two overlay editors start hidden; ShowEditor shows one only over an editable
            ' cell of the current row.
            txtDummy.Visible = False
            txtItiranNum.Visible = False
            txtItiranDate.Visible = False

            '開始・終了を未入力にする
            txtSeqskCdFrom.Text = ""
            ' Each assignment to a code box's Text is followed by CdCheck, the same pairing used
            ' in txtSeqskCdFrom_Validated and SubF10Syori.
            txtSeqskCdFrom.CdCheck()
            txtSeqskCdTo.Text = ""
            txtSeqskCdTo.CdCheck()
        Catch oExcept As Exception
            ' GetFrame(0) is the frame of the running method, so the message names this class and
            ' the method that failed; every handler below builds its error text the same way.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strGMsg = oExcept.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString() & vbCrLf & st.GetMethod.Name
        Finally
            'エラーメッセージ
            If strGMsg <> "" Then
                MessageBox.Show(strGMsg, "請求先残高登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Registers the program as running, installs shortcut keys, restores the window state, size
    ''' and position saved by FormClosing, toggles the help panel once and enters Init mode; any
    ''' exception switches to InitErr instead.
    ''' </summary>
    Private Sub FRM_M63_001_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        '変数宣言
        Dim strGMsg As String = ""      'メッセージ（エラー）
        Dim ls As String = ""

        Try

            '起動中フラグを進める
            If FK01_UpdateActivePG(gstrPgID, Me.Handle, strGMsg) < 0 Then
                ' When the running-program registration fails the form does not enter Init, so its
                ' function buttons keep their designer state.
                Exit Sub
            End If

            SetShortcuts(Me, GcShortcut1, New String() {"txtItiranNum", "txtItiranDate"}, True)           'ショートカットキー設定

            '初期位置がニーモニックの場合、その通りに開く
            If (Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", ls) = 0) And (ls <> "") Then
                ' FormClosing stores CStr(Me.WindowState), which for an enum is its numeric value,
                ' so the comparison uses CStr of the same members. A saved minimized state is
                ' ignored and the form opens in its default state; for a maximized window the
                ' saved size and position are not applied.
                If ls = CStr(FormWindowState.Maximized) Then            '最大化の場合
                    Me.WindowState = FormWindowState.Maximized
                ElseIf ls = CStr(FormWindowState.Minimized) Then      '最小化の場合
                Else
                    'サイズが記録されている場合
                    If (Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", ls) = 0) And (ls <> "") Then
                        ' CInt throws on a non-numeric stored value, which lands in the Catch and
                        ' switches the form to InitErr.
                        Me.Width = CInt(ls)
                    End If
                    If (Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", ls) = 0) And (ls <> "") Then
                        Me.Height = CInt(ls)
                    End If

                    '位置が記録されている場合
                    If (Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", ls) = 0) And (ls <> "") Then
                        Me.Top = CInt(ls)
                    End If
                    If (Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", ls) = 0) And (ls <> "") Then
                        Me.Left = CInt(ls)
                    End If
                End If
            End If

            ' Called once with no sender to flip grpComment's designer visibility and set the
            ' matching caption, so the panel opens in the state opposite to its designer setting.
            btnComment_Click(Nothing, Nothing)

            '初期処理完了　画面項目をロック解除
            Call SubChangeMode(MyMode.Init)

        Catch oExcept As Exception
            Call SubChangeMode(MyMode.InitErr)
            'エラーメッセージ
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strGMsg = oExcept.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString() & vbCrLf & st.GetMethod.Name
        Finally

            'エラーメッセージ
            If strGMsg <> "" Then
                MessageBox.Show(strGMsg, "請求先残高登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try
    End Sub

    ''' <summary>
    ''' An enabled F5 means edits not yet registered; only then is the user asked, with No as the
    ''' default. Answering No cancels the close and reopens the editor on the current cell, or on
    ''' row 0, column 1 when m_curRow is negative.
    ''' </summary>
    Private Sub FRM_M63_001_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        '画面を閉じていいか確認
        If btnF5.Enabled Then
            Dim result As DialogResult

            'メッセージボックスを表示する
            result = MessageBox.Show("終了してよろしいですか？" _
                       , "請求先残高登録", MessageBoxButtons.YesNo, _
                       MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)

            '何が選択されたかを調べる
            If result = DialogResult.No Then
                'キャンセルされたとき
                '終了処理を中止する
                e.Cancel = True

                If m_curRow < 0 Then
                    ShowEditor(0, 1)
                Else
                    ShowEditor(m_curRow, m_curCol)
                End If

                Exit Sub
            End If
        End If

        '------------------------------------
        'ログ書き込み
        '------------------------------------
        Call FK01_WriteOpeLog("終了", "")


        '位置及びサイズの記録
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(Me.WindowState))
        ' Window state and bounds are saved on every completed close and read back by the Load
        ' handler; size and position are saved even when maximized, but Load skips them in that
        ' case.
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))

    End Sub

    ''' <summary>
    ''' F1 starts the display only when the active control has no open dropdown and the form is
    ''' enabled, so it is ignored while a background query has the form disabled.
    ''' </summary>
    Private Sub FRM_M63_001_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If Not (GetCustomControlIsDroppedDown(Me.ActiveControl)) _
                    AndAlso (Me.Enabled = True) Then
            Select Case e.KeyCode

                Case Keys.F1 '一覧表示処理
                    e.Handled = True
                    btnHyoji_Click(Nothing, Nothing)

            End Select
        End If
    End Sub

#Region "汎用スロット"
    ''' <summary>
    ''' Configures spdMaster once: single-cell selection, R1C1 references, the two named styles and
    ''' an empty sheet with one column per enmCol value. Returns 0 on success and -255 on any
    ''' failure after showing the message itself; the constructor stops on a non-zero result.
    ''' </summary>
    Private Function SetSpdDefine() As Integer
        Dim strGMsg As String = ""      'メッセージ（エラー）
        Dim intRtn As Integer = -255

        Try
            '----------------------------------------------------------------
            ' FpSpread変換
            '----------------------------------------------------------------
            spdMaster.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always
            SetFocusIndicator(spdMaster)
            ChangeInputmap(spdMaster)

            '選択単位をセルのみに
            spdMaster.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None
            spdMaster.ActiveSheet.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
            Dim defaultSelectionModel As FarPoint.Win.Spread.Model.ISheetSelectionModel = spdMaster.ActiveSheet.Models.Selection

            '複数列選択不可
            defaultSelectionModel.SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
            ' With Single policy and Cell unit no range can be selected, so the active cell is the
            ' only cell the overlay editor has to follow.
            defaultSelectionModel.SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell

            spdMaster.ActiveSheet.OperationMode = FarPoint.Win.Spread.OperationMode.Normal

            '各セルスタイルを応答
            '「テキスト」名前付きスタイルの設定
            If (SpdComm.AddNamedStyle_Text(spdMaster, C_STYLENAME_TEXT, strGMsg, 255, True _
                    , FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0) Then
                ' Exit Try leaves intRtn at -255 and Finally shows whatever strGMsg holds. The
                ' currency style below has 0 decimals and the range ±99999999999, the same limits
                ' SetEditor gives txtItiranNum, so both must change together.
                Exit Try
            End If

            'スタイルの追加（数値）
            If (SpdComm.AddNamedStyle_Currency(spdMaster, C_STYLENAME_INTEGER, 0, -99999999999.0, 99999999999.0, True _
                    , strGMsg, True, True, True _
                    , FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center _
                    , FarPoint.Win.Spread.CellType.LeadingZero.Yes) <> 0) Then
                Exit Try
            End If

            '列数、行数
            With spdMaster.ActiveSheet
                ' Cnter is 13, so the sheet gets 14 columns; rows start at 0 and are created by
                ' the display completion handler.
                .ColumnCount = enmCol.Cnter + 1
                .RowCount = 0

                '非表示列
                .Columns(enmCol.HenkoFlg).Visible = False
                ' Columns 0 and 13 hold bookkeeping values and stay hidden; Left and Right
                ' navigation skips hidden columns.
                .Columns(enmCol.Cnter).Visible = False
            End With

            intRtn = 0

        Catch oExcept As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strGMsg = oExcept.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString() & vbCrLf & st.GetMethod.Name
        Finally
            'エラーメッセージ
            If strGMsg <> "" Then
                MessageBox.Show(strGMsg, "請求先残高登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        Return intRtn

    End Function

    '----------------------------------------------------------------------------------------------------------------------------
    '【機能】一覧のセルの編集可否を設定する
    '【引数】　IN PI_FirstRow ：開始行
    '　　　　　IN PI_LastRow  ：終了行
    '----------------------------------------------------------------------------------------------------------------------------
    Private Function SetSpdCellLock(ByVal PI_FirstRow As Integer, ByVal PI_LastRow As Integer, ByRef PO_ErrMsg As String) As Integer
        ' Applied in three passes, later ones overriding earlier ones: every column from 1 onward
        ' becomes editable, then columns 1–2 and 9–12 become uneditable and skipped. Column 0 is
        ' not touched. Returns 0, or -255 with the exception text in PO_ErrMsg.
        Dim intFromCol As Integer
        Dim intToCol As Integer
        Dim intRtn As Integer = -255

        Try
            PO_ErrMsg = ""

            '全体を編集可に
            SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, 1, PI_LastRow, spdMaster.ActiveSheet.ColumnCount - 1, SpdComm.genmCellState.Editable_NoSkip)

            'コード、略名は編集不可
            intFromCol = enmCol.Cd
            intToCol = enmCol.Rm
            SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, intFromCol, PI_LastRow, intToCol, SpdComm.genmCellState.UnEditable_Skip)

            '締切形式、締日は編集不可
            intFromCol = enmCol.SimeType
            intToCol = enmCol.SimeBi_3
            SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, intFromCol, PI_LastRow, intToCol, SpdComm.genmCellState.UnEditable_Skip)

            intRtn = 0

        Catch oExcept As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = oExcept.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString() & vbCrLf & st.GetMethod.Name
        End Try

        Return intRtn
    End Function

    '----------------------------------------------------------------------------------------------------------------------------
    '【機能】フォームの状態を変えて、ロック状態
    '【引数】　IN PI_Mode   ：画面のモード　Key
    '----------------------------------------------------------------------------------------------------------------------------
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        ' Sets the usable state of buttons F5 to F11 for the requested mode and records it in
        ' m_mode. KakuteiChangeed changes only F5, so it relies on Kakutei having set the other
        ' buttons. Errors, including an unknown mode, are shown rather than thrown.
        Dim strGMsg As String = ""      'メッセージ（エラー）

        Try

            Select Case PI_Mode

                Case MyMode.InitErr '
                    'パネルを設定
                    pnl1.Visible = False

                    ' Hiding pnl1 removes the grid and the range inputs from view, and every
                    ' function button from F5 to F11 is put out of use.
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.Init
                    'パネルを設定
                    pnl1.Visible = True

                    '処理ボタンの設定
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                    'フォーカス設定
                    Me.ActiveControl = txtSeqskCdFrom

                Case MyMode.Kakutei '
                    'パネルを設定

                    '処理ボタンの設定
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.KakuteiChangeed
                    ' Enabling F5 is the only change; the display, cancel and close paths read
                    ' btnF5.Enabled as the sign that unregistered edits exist.
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)

                Case Else
                    strGMsg = "入力パラメータが不正です。PI_Mode = " & PI_Mode
            End Select

            '画面のモード
            m_mode = PI_Mode

        Catch oExcept As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strGMsg = oExcept.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString() & vbCrLf & st.GetMethod.Name
        Finally
            'エラーメッセージ
            If strGMsg <> "" Then
                MessageBox.Show(strGMsg, "請求先残高登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub
#End Region

#Region "コントロールイベント"

    '一覧表示ボタン
    Private Sub btnHyoji_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHyoji.Click
        ' The display button and the F1 key both end here.
        FncShowItiran()
    End Sub

    '一覧ダブルクリック
    Private Sub txtItiranCd_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        SubF8Syori()
    End Sub


#Region "grid"

    Private Sub spdMaster_ColumnWidthChanged(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.ColumnWidthChangedEventArgs) Handles spdMaster.ColumnWidthChanged
        ' A column width or row height change moves the cell under the editor, so the editor is
        ' re-fitted to the new rectangle; the row-height handler below does the same.
        ResizeEditor()
    End Sub

    Private Sub spdMaster_RowHeightChanged(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.RowHeightChangedEventArgs) Handles spdMaster.RowHeightChanged
        ResizeEditor()
    End Sub

    Private Sub spdMaster_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles spdMaster.Enter
        ' Focus that reaches the spread without a preceding MouseDown (for example by Tab) is
        ' forwarded to the visible editor so typing goes straight into it; after a click the
        ' spread keeps focus here.
        If (m_SpdMouseDownFlg = False) AndAlso (m_curEditor IsNot Nothing) Then

            If (m_curEditor IsNot Nothing) AndAlso (m_curEditor.Visible) AndAlso (m_curEditor.Enabled) Then
                'Spreadのマウスダウンなしでフォーカスを得たときはEditorにフォーカスを渡す
                Me.ActiveControl = m_curEditor
            End If
        End If
        m_SpdMouseDownFlg = False   'フラグをリセットする

        ' The help text is refreshed for the remembered cell every time the spread gains focus.
        ShowSetumei(m_curRow, m_curCol)
    End Sub

    Private Sub spdMaster_EnterCell(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.EnterCellEventArgs) Handles spdMaster.EnterCell
        m_SpdMouseDownFlg = False   'フラグをリセットする
        ' Every change of active cell, by mouse or by the spread's own keys, reopens the editor on
        ' the new cell.
        ShowEditor(e.Row, e.Column)
    End Sub

    Private Sub spdMaster_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles spdMaster.KeyDown
        Call FncItiranKeyDown(sender, e)
    End Sub

    Private Sub spdMaster_LeaveCell(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.LeaveCellEventArgs) Handles spdMaster.LeaveCell
        m_SpdMouseDownFlg = False   'フラグをリセットする
        ' Leaving a cell writes the editor's value into it and may switch the form to
        ' KakuteiChangeed.
        HideEditor()
    End Sub

    Private Sub spdMaster_LeftChange(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.LeftChangeEventArgs) Handles spdMaster.LeftChange
        ' Frozen columns do not scroll horizontally, so the editor is re-fitted only when the
        ' current column lies beyond them; TopChange does the same for rows.
        If (m_curEditor IsNot Nothing) AndAlso (m_curCol >= Me.spdMaster.ActiveSheet.FrozenColumnCount) Then
            ResizeEditor()  'X左方向スクロールに対応
        End If
    End Sub

    Private Sub spdMaster_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles spdMaster.MouseDown
        m_SpdMouseDownFlg = True    'Spreadのマウスダウンが発生したフラグを立てる
    End Sub

    Private Sub spdMaster_TopChange(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.TopChangeEventArgs) Handles spdMaster.TopChange
        If (m_curEditor IsNot Nothing) AndAlso (m_curRow >= Me.spdMaster.ActiveSheet.FrozenRowCount) Then
            ResizeEditor()  'Y下方向スクロールに対応
        End If

    End Sub


    ''' <summary>
    ''' Makes (PI_Row, PI_Col) the active cell, scrolls it into view and overlays the editor chosen
    ''' by SetEditor, loaded with the cell's value. Out-of-range coordinates return at once; an
    ''' uneditable cell leaves m_curEditor Nothing and focus on the spread.
    ''' </summary>
    Private Sub ShowEditor(ByVal PI_Row As Integer, ByVal PI_Col As Integer)
        Dim strGMsg As String = ""

        Try
            ' After a display that returned no rows, the ShowEditor(0, StUrznYmd) call from the
            ' completion handler stops here because 0 >= RowCount.
            If (PI_Row < 0) Or (PI_Row >= spdMaster.ActiveSheet.RowCount) Or (PI_Col < 0) Or (PI_Col >= spdMaster.ActiveSheet.ColumnCount) Then
                Exit Sub
            End If

            ' m_curRow and m_curCol change only for accepted cells, and the help label is
            ' rewritten only when the cell actually changes.
            If (m_curCol <> PI_Col) Or (m_curRow <> PI_Row) Then
                m_curCol = PI_Col
                m_curRow = PI_Row
                ShowSetumei(PI_Row, PI_Col)
            End If

            m_curEditor = Nothing
            spdMaster.ActiveSheet.SetActiveCell(PI_Row, PI_Col)
            spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)

            '編集コントロールセット
            SetEditor()

            ' An uneditable cell stops here; Finally then gives focus to the spread.
            If (m_curEditor Is Nothing) Then
                Exit Sub
            End If


            'セルのデータをコントロールにコピー
            If TypeOf (m_curEditor) Is GrapeCity.Win.Editors.GcComboBox Then

            ElseIf TypeOf (m_curEditor) Is GrapeCity.Win.Editors.GcNumber Then

                ' CDec of an empty (Nothing) cell value gives 0, so a blank amount cell opens the
                ' editor showing zero.
                CType(m_curEditor, GrapeCity.Win.Editors.GcNumber).Value = CDec(spdMaster.ActiveSheet.Cells(PI_Row, PI_Col).Value)
            ElseIf TypeOf (m_curEditor) Is GrapeCity.Win.Editors.GcDateTime Then
                ' The date editor receives the displayed text with slashes removed, the same
                ' digit-only form CellUpdateFromEditor compares against when deciding whether the
                ' date changed.
                CType(m_curEditor, GrapeCity.Win.Editors.GcDateTime).Text = Replace(spdMaster.ActiveSheet.Cells(PI_Row, PI_Col).Text, "/", "")
            Else
                m_curEditor.Text = spdMaster.ActiveSheet.Cells(PI_Row, PI_Col).Text
            End If


            'セルの場所を取得
            Dim rc As Rectangle
            ' The editor is inset 2 pixels on each side, as in ResizeEditor; for a cell rectangle
            ' at (100, 40) sized 80×20 it lands at (102, 42) sized 76×16.
            rc = SpdComm.GetCellRectangle(spdMaster, spdMaster.ActiveSheet, PI_Row, PI_Col)

            'エディットコントロールを移動
            m_curEditor.Top = rc.Top + 2
            m_curEditor.Left = rc.Left + 2
            m_curEditor.Width = rc.Width - 4
            m_curEditor.Height = rc.Height - 4

            m_curEditor.BringToFront()
            m_curEditor.Show()

            '編集コントロールにフォーカスを移動
            Me.ActiveControl = m_curEditor

        Catch oExcept As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strGMsg = oExcept.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString() & vbCrLf & st.GetMethod.Name
        Finally
            'エラーメッセージ
            If strGMsg <> "" Then
                MessageBox.Show(strGMsg, "請求先残高登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            ' Runs after errors and early exits too: focus ends on the current editor if one is
            ' set, otherwise on the spread.
            If Me.m_curEditor IsNot Nothing Then
                Me.ActiveControl = Me.m_curEditor
            Else
                Me.ActiveControl = Me.spdMaster
            End If
        End Try

    End Sub

    'エディットコントロールのサイズを合わせる
    Private Sub ResizeEditor()
        ' Re-fits the editor after scrolling or resizing. A cell rectangle whose left or top is at
        ' or below 0 is treated as out of view: the editor is hidden, which also writes its value
        ' back.
        Dim rc As Rectangle

        rc = SpdComm.GetCellRectangle(spdMaster, spdMaster.ActiveSheet, m_curRow, m_curCol)

        If (rc.Left <= 0) Or (rc.Top <= 0) Then
            HideEditor()
            Exit Sub
        End If


        ' With no editor open, ShowEditor rebuilds one for the remembered cell, which also reloads
        ' its value and takes focus.
        If (m_curEditor Is Nothing) Then
            ShowEditor(m_curRow, m_curCol)
        Else
            m_curEditor.Top = rc.Top + 2
            m_curEditor.Left = rc.Left + 2
            m_curEditor.Width = rc.Width - 4
            m_curEditor.Height = rc.Height - 4
        End If
    End Sub

    '列に応じた編集コントロールを設定する
    Private Sub SetEditor()

        ' Chooses the overlay from m_curCol: the shared txtItiranDate for the three date columns,
        ' the shared txtItiranNum for the three amount columns, Nothing otherwise. Cells made
        ' uneditable by SetSpdCellLock never get an editor, and the hidden Cnter column, though
        ' marked editable, falls to Case Else.
        If SpdComm.GetCellState_Editable(spdMaster.ActiveSheet, m_curRow, m_curCol) = False Then
            m_curEditor = Nothing
            Exit Sub
        End If

        Select Case m_curCol
            Case enmCol.StUrznYmd, enmCol.StMaznYmd, enmCol.StSeznYmd
                '日付列
                m_curEditor = txtItiranDate

            Case enmCol.StUrznKin, enmCol.StMaznKin, enmCol.StSeznKin
                With txtItiranNum
                    ' 11 integer digits and no decimals, with limits ±99999999999 matching the
                    ' currency style set up in SetSpdDefine.
                    .SetInputFields(11, 0, "")
                    .orgMaxValue = 99999999999D
                    .orgMinValue = -99999999999D
                End With
                m_curEditor = txtItiranNum
            Case Else
                m_curEditor = Nothing
        End Select

    End Sub


    'エディットコントロールを隠す
    Private Sub HideEditor(Optional ByVal PI_SpdFocus As Boolean = True)
        'メッセージ（エラー）
        Dim strGMsg As String = ""

        ' Commits and closes the current editor: CellUpdateFromEditor copies its value into the
        ' cell, focus moves to the spread, and m_curEditor becomes Nothing so ResizeEditor or
        ' ShowEditor must build a new one. With no editor open it returns at once, so callers may
        ' call it unconditionally.
        Try
            'エディタ内容を反映
            If m_curEditor Is Nothing Then
                Exit Sub
            End If

            '入力内容をセルへ更新
            Call CellUpdateFromEditor()

            'コントロールからフォーカスを外す
            Me.ActiveControl = Me.spdMaster
            ' Focus has already been taken off the editor, so the control being hidden is never
            ' the focused one.
            m_curEditor.Hide()

            'フォーカスがない場合SPreadにフォーカスを移動
            If PI_SpdFocus = True Then
                Me.ActiveControl = spdMaster
            End If

            m_curEditor = Nothing

        Catch oExcept As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strGMsg = oExcept.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString() & vbCrLf & st.GetMethod.Name
        Finally
            'エラーメッセージ
            If strGMsg <> "" Then
                MessageBox.Show(strGMsg, "請求先残高登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try


    End Sub

    'エディットコントロールの内容をセルに更新する
    Private Sub CellUpdateFromEditor()
        'メッセージ（エラー）
        Dim strGMsg As String = ""
        ' Compares the editor's trimmed text with the cell's text after stripping the formatting
        ' of that editor type, and writes only when they differ. Example: cell "1,500" and number
        ' editor "1500" compare equal, so the row is not flagged; editor "1600" writes "1600" and
        ' flags it.
        Dim blnChanged As Boolean = False

        Try
            If m_curEditor Is Nothing Then
                Exit Sub
            End If

            Me.ActiveControl = txtDummy
            Me.ActiveControl = m_curEditor

            With spdMaster.ActiveSheet

                If TypeOf (m_curEditor) Is GrapeCity.Win.Editors.GcNumber Then
                    If Replace(Trim(.Cells(m_curRow, m_curCol).Text), ",", "") <> Trim(m_curEditor.Text) Then
                        blnChanged = True
                        .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                    End If
                ElseIf TypeOf (m_curEditor) Is GrapeCity.Win.Editors.GcDateTime Then
                    If Replace(Trim(.Cells(m_curRow, m_curCol).Text), "/", "") <> Trim(m_curEditor.Text) Then
                        blnChanged = True
                        ' Date text is stored through Com06_DayFmt, while amounts and plain text
                        ' are written as the trimmed editor text.
                        .Cells(m_curRow, m_curCol).Text = Com06_DayFmt(Trim(m_curEditor.Text))
                    End If
                Else
                    '文字列
                    If Trim(.Cells(m_curRow, m_curCol).Text) <> Trim(m_curEditor.Text) Then
                        blnChanged = True
                        .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                    End If
                End If

                '変更があった場合ボタンの設定をかえる
                If blnChanged = True Then
                    ' The flag "1" is what FncErrCheck and KousinTokskZan read to pick rows for
                    ' checking and saving; it is only ever removed by clearing the grid's rows.
                    .Cells(m_curRow, enmCol.HenkoFlg).Value = "1"
                    .RowHeader.Rows(m_curRow).BackColor = gcolorChangeRow
                    Call SubChangeMode(MyMode.KakuteiChangeed)
                End If

            End With

        Catch oExcept As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strGMsg = oExcept.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString() & vbCrLf & st.GetMethod.Name
        Finally
            'エラーメッセージ
            If strGMsg <> "" Then
                MessageBox.Show(strGMsg, "請求先残高登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Chooses the help text by column number (1 to 12, matching enmCol); the hidden columns 0 and
    ''' 13 and any other value clear the label.
    ''' </summary>
    Private Sub ShowSetumei(ByVal PI_Row As Integer, ByVal PI_Col As Integer)

        With spdMaster.ActiveSheet
            Select Case PI_Col
                Case 1
                    lblSetumei.Text = "【請求先コード】請求先として使用する得意先のコードのみ表示します。"
                Case 2
                    lblSetumei.Text = "【請求先略名】請求先の略名（得意先略名）です。"
                Case 3
                    lblSetumei.Text = "【売掛残高日】この日より後の伝票日付の伝票から売掛残高を集計します"
                Case 4
                    lblSetumei.Text = "【売掛残高】売掛残高日時点での売掛残高を指定します"
                Case 5
                    lblSetumei.Text = "【前受残高日】この日より後の伝票日付の伝票から前受残高を集計します"
                Case 6
                    lblSetumei.Text = "【前受残高】前受残高日時点での前受残高を指定します"
                Case 7
                    lblSetumei.Text = "【請求残高日】この日より後の請求締日の伝票から請求残高を集計します"
                Case 8
                    lblSetumei.Text = "【請求残高】請求残高日時点での請求残高を指定します。通常は締日の日付を指定します"
                Case 9
                    lblSetumei.Text = "【締切形式】この請求先に設定されている締切形式です"
                Case 10, 11, 12
                    lblSetumei.Text = "【締日】この請求先に設定されている締日です"
                Case Else
                    lblSetumei.Text = ""
            End Select
        End With
    End Sub

#End Region

#Region "テキスト"

    '文頭に移動
    Private Sub txtCd_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSeqskCdFrom.Enter, txtSeqskCdTo.Enter
        ' Both range boxes show the same help text on focus.
        Dim name As String = CType(sender, Control).Name

        Select Case name

            Case "txtSeqskCdFrom", "txtSeqskCdTo"
                lblSetumei.Text = "【請求先】表示する請求先を絞り込む場合は指定してください"

            Case Else
                lblSetumei.Text = ""
        End Select
    End Sub
#End Region

#Region "ボタン"
    Private Sub btnF5_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHyoji.Enter, btnF5.Enter, _
                                                                                    btnF6.Enter, btnF7.Enter, _
                                                                                    btnF8.Enter, btnF9.Enter, _
                                                                                    btnF10.Enter, btnF11.Enter, _
                                                                                    btnF12.Enter
        ' Focus on a function button shows its help text; F8, F9, F11 and the display button get
        ' an empty label.
        Dim name As String = CType(sender, Control).Name

        Select Case name

            Case "btnF5"
                lblSetumei.Text = "【登録】入力内容を保存します"
            Case "btnF6"
                lblSetumei.Text = "【取消】入力内容を破棄して初期表示に戻ります"
            Case "btnF7"
                lblSetumei.Text = "【ｲﾝﾎﾟｰﾄ】タブ区切りテキストファイルからデータヲインポートします"
            Case "btnF8"
                lblSetumei.Text = ""
            Case "btnF9"
                lblSetumei.Text = ""
            Case "btnF10"
                lblSetumei.Text = "【出力】登録済みの残高データを出力します"
            Case "btnF11"
                lblSetumei.Text = ""
            Case "btnF12"
                lblSetumei.Text = "【終了】入力/変更内容を破棄してこの画面を終了します"
            Case Else
                lblSetumei.Text = ""
        End Select
    End Sub

#End Region

#End Region


    ''' -----------------------------------------------------------------------------
    '''     FPと他のｺﾝﾄﾛｰﾙ間の移動でKeyIN操作
    ''' -----------------------------------------------------------------------------
    Private Sub txtJigyouCd_KeyDown(ByVal sender As System.Object _
                                    , ByVal e As System.Windows.Forms.KeyEventArgs _
                                    ) Handles txtItiranNum.KeyDown, txtItiranNum.KeyDownArrow, txtItiranDate.KeyDown

        FncItiranKeyDown(sender, e)

    End Sub

    ''' <summary>
    ''' Intercepts Tab while an overlay editor (a name whose first 9 characters are txtItiran or
    ''' cboItiran) has focus: SelectNextControl starts from spdMaster, so focus goes forward,
    ''' wrapping, to the control after the spread in tab order instead of the control after the
    ''' editor. Returning True stops the default Tab handling; every other key or control goes to
    ''' the base implementation.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If Mid(Me.ActiveControl.Name, 1, 9) = "txtItiran" _
        Or Mid(Me.ActiveControl.Name, 1, 9) = "cboItiran" Then
            If keyData = Keys.Tab Then
                ' スプレッドへフォーカス移動
                Me.SelectNextControl(spdMaster, True, True, True, True)
                Return True
            Else
                ProcessDialogKey = MyBase.ProcessDialogKey(keyData)
            End If
        Else
            ProcessDialogKey = MyBase.ProcessDialogKey(keyData)
        End If
    End Function


    '----------------------------------------------------------------------------------------------------------------------------
    '【機能】一覧部　KEYDOWN時の共通イベント
    '【引数】　IN       ：
    '　　　　　PI_Button：  F1-F12
    '----------------------------------------------------------------------------------------------------------------------------
    Private Function FncItiranKeyDown(ByVal sender As System.Object _
                                    , ByVal e As System.Windows.Forms.KeyEventArgs _
                                    ) As Boolean
        'メッセージ（エラー）
        Dim strGMsg As String = ""

        ' Shared by the spread and both overlay editors. Enter, the arrows, Home and End without
        ' Ctrl, Shift or Alt commit the editor through HideEditor and reopen it on the target
        ' cell; nothing happens while a dropdown is open. e.Handled is set True whenever a move is
        ' made and is returned.
        Try
            If GetCustomControlIsDroppedDown(sender) = False Then
                Select Case e.KeyCode
                    Case Keys.Enter
                        If e.Control = False AndAlso e.Shift = False AndAlso e.Alt = False Then
                            Dim newRow As Integer
                            Dim newCol As Integer

                            e.Handled = True
                            HideEditor()

                            ' Amount columns jump to the next row's date column of the same pair.
                            ' Example: Enter on row 2, column 4 (StUrznKin) opens row 3, column 3;
                            ' on the last row StUrznKin moves to row 0, column 5 and StMaznKin to
                            ' row 0, column 7, while StSeznKin stays where it is.
                            If m_curCol = enmCol.StUrznKin Or m_curCol = enmCol.StMaznKin Or m_curCol = enmCol.StSeznKin Then
                                With spdMaster.ActiveSheet
                                    If m_curRow = spdMaster.ActiveSheet.RowCount - 1 Then
                                        '最終行で金額列ならば先頭の金額列に移動
                                        If m_curCol = enmCol.StUrznKin Then
                                            newRow = 0
                                            newCol = enmCol.StMaznYmd
                                        ElseIf m_curCol = enmCol.StMaznKin Then
                                            newRow = 0
                                            newCol = enmCol.StSeznYmd
                                        Else
                                            newRow = m_curRow
                                            newCol = m_curCol
                                        End If
                                    Else
                                        '金額列は次の行の日付列へ
                                        newRow = m_curRow + 1
                                        newCol = m_curCol - 1
                                    End If
                                End With
                            Else
                                '次の行の同じ項目へ移動　表示されてない項目は飛ばす
                                SubSearchNextCell(spdMaster.ActiveSheet, m_curRow, m_curCol, newRow, newCol)
                            End If

                            '移動先を表示
                            ShowEditor(newRow, newCol)
                        End If

                    Case Keys.Up
                        ' Up is ignored on row 0 and Down on the last row, so neither leaves the
                        ' grid; the column does not change.
                        If e.Control = False AndAlso e.Shift = False AndAlso e.Alt = False _
                                AndAlso m_curRow <> 0 Then
                            Dim newRow As Integer
                            Dim newCol As Integer

                            e.Handled = True
                            Call HideEditor()

                            '前の行の同じ項目へ移動
                            newRow = m_curRow - 1
                            newCol = m_curCol

                            '移動先を表示
                            ShowEditor(newRow, newCol)

                        End If

                    Case Keys.Down
                        If e.Control = False AndAlso e.Shift = False AndAlso e.Alt = False _
                                AndAlso m_curRow <> (spdMaster.ActiveSheet.RowCount - 1) Then
                            Dim newRow As Integer
                            Dim newCol As Integer

                            e.Handled = True
                            Call HideEditor()

                            '次の行の同じ項目へ移動
                            newRow = m_curRow + 1
                            newCol = m_curCol

                            '移動先を表示
                            ShowEditor(newRow, newCol)

                        End If

                    Case Keys.Left
                        If e.Control = False AndAlso e.Shift = False AndAlso e.Alt = False _
                                AndAlso m_curCol <> 0 Then

                            ' Left leaves the editor only when the caret is at position 0 with
                            ' nothing selected; otherwise Exit Try hands the key back to the
                            ' editor for caret movement, with e.Handled still False.
                            If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                                With CType(sender, GrapeCity.Win.Editors.GcTextBox)
                                    If (.SelectionStart <> 0) OrElse (.SelectionLength <> 0) Then
                                        Exit Try
                                    End If
                                End With
                            ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                                With CType(sender, GrapeCity.Win.Editors.GcNumber)
                                    If (.SelectionStart <> 0) OrElse (.SelectionLength <> 0) Then
                                        Exit Try
                                    End If
                                End With
                            ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcDateTime Then
                                With CType(sender, GrapeCity.Win.Editors.GcDateTime)
                                    If (.SelectionStart <> 0) OrElse (.SelectionLength <> 0) Then
                                        Exit Try
                                    End If
                                End With
                            End If

                            Dim newRow As Integer
                            Dim newCol As Integer

                            e.Handled = True
                            Call HideEditor()

                            '前の項目へ移動　表示されてない項目は飛ばす
                            newRow = m_curRow
                            newCol = m_curCol

                            ' Searches leftward for the nearest visible column; if none is found
                            ' newCol keeps the current column. Example: from column 1 the only
                            ' candidate is hidden column 0, so the editor reopens on column 1.
                            For lngC As Integer = (m_curCol - 1) To 0 Step -1

                                If Me.spdMaster.ActiveSheet.Columns(lngC).Visible = True Then
                                    newCol = lngC
                                    Exit For

                                End If
                            Next

                            'コントロールに表示
                            ShowEditor(newRow, newCol)


                        End If

                    Case Keys.Right
                        If e.Control = False AndAlso e.Shift = False AndAlso e.Alt = False _
                                AndAlso m_curCol <> spdMaster.ActiveSheet.ColumnCount - 1 Then

                            ' Right mirrors Left: the caret must be at the end of the text with no
                            ' selection before the cell changes.
                            If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                                With CType(sender, GrapeCity.Win.Editors.GcTextBox)
                                    If (.SelectionStart <> .Text.Length) OrElse (.SelectionLength <> 0) Then
                                        Exit Try
                                    End If
                                End With
                            ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                                With CType(sender, GrapeCity.Win.Editors.GcNumber)
                                    If (.SelectionStart <> .Text.Length) OrElse (.SelectionLength <> 0) Then
                                        Exit Try
                                    End If
                                End With
                            ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcDateTime Then
                                With CType(sender, GrapeCity.Win.Editors.GcDateTime)
                                    If (.SelectionStart <> .Text.Length) OrElse (.SelectionLength <> 0) Then
                                        Exit Try
                                    End If
                                End With
                            End If

                            Dim newRow As Integer
                            Dim newCol As Integer

                            e.Handled = True
                            Call HideEditor()

                            '次の項目へ移動　表示されてない項目は飛ばす
                            newRow = m_curRow
                            newCol = m_curCol

                            ' Example: from column 12 the only candidate is hidden column 13, so
                            ' the cell does not change.
                            For lngC As Integer = (m_curCol + 1) To spdMaster.ActiveSheet.Columns.Count - 1

                                If Me.spdMaster.ActiveSheet.Columns(lngC).Visible = True Then
                                    newCol = lngC
                                    Exit For
                                End If
                            Next

                            'コントロールに表示
                            ShowEditor(newRow, newCol)

                        End If


                    Case Keys.Home
                        If e.Control = False AndAlso e.Shift = False AndAlso e.Alt = False _
                                AndAlso m_curCol <> 0 Then

                            ' Home uses the same caret-at-start test and jumps to column 1, the
                            ' first visible column, rather than column 0.
                            If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                                With CType(sender, GrapeCity.Win.Editors.GcTextBox)
                                    If (.SelectionStart <> 0) OrElse (.SelectionLength <> 0) Then
                                        Exit Try
                                    End If
                                End With
                            ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                                With CType(sender, GrapeCity.Win.Editors.GcNumber)
                                    If (.SelectionStart <> 0) OrElse (.SelectionLength <> 0) Then
                                        Exit Try
                                    End If
                                End With
                            ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcDateTime Then
                                With CType(sender, GrapeCity.Win.Editors.GcDateTime)
                                    If (.SelectionStart <> 0) OrElse (.SelectionLength <> 0) Then
                                        Exit Try
                                    End If
                                End With
                            End If

                            Dim newRow As Integer
                            Dim newCol As Integer

                            e.Handled = True
                            Call HideEditor()

                            '先頭の項目へ移動　
                            newRow = m_curRow
                            newCol = 1

                            'コントロールに表示
                            ShowEditor(newRow, newCol)
                        End If

                    Case Keys.End
                        If e.Control = False AndAlso e.Shift = False AndAlso e.Alt = False _
                                AndAlso m_curCol <> spdMaster.ActiveSheet.ColumnCount - 1 Then

                            ' End uses the caret-at-end test of Right and jumps to SimeBi_3 (12),
                            ' the last visible column.
                            If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                                With CType(sender, GrapeCity.Win.Editors.GcTextBox)
                                    If (.SelectionStart <> .Text.Length) OrElse (.SelectionLength <> 0) Then
                                        Exit Try
                                    End If
                                End With
                            ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                                With CType(sender, GrapeCity.Win.Editors.GcNumber)
                                    If (.SelectionStart <> .Text.Length) OrElse (.SelectionLength <> 0) Then
                                        Exit Try
                                    End If
                                End With
                            ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcDateTime Then
                                With CType(sender, GrapeCity.Win.Editors.GcDateTime)
                                    If (.SelectionStart <> .Text.Length) OrElse (.SelectionLength <> 0) Then
                                        Exit Try
                                    End If
                                End With
                            End If

                            Dim newRow As Integer
                            Dim newCol As Integer

                            e.Handled = True
                            Call HideEditor()

                            '最終の項目へ移動　
                            newRow = m_curRow
                            newCol = enmCol.SimeBi_3

                            'コントロールに表示
                            ShowEditor(newRow, newCol)
                        End If

                End Select
            End If

        Catch oExcept As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strGMsg = oExcept.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString() & vbCrLf & st.GetMethod.Name

        Finally
            'エラーメッセージ
            If strGMsg <> "" Then
                MessageBox.Show(strGMsg, "請求先残高登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
        Return e.Handled

    End Function

#Region "一覧表示"

    '----------------------------------------------------------------------------------------------------------------------------
    '【機能】一覧表示
    '【引数】　IN       ：
    '----------------------------------------------------------------------------------------------------------------------------
    Private Function FncShowItiran() As Integer
        ' Validates the range, confirms discarding unregistered edits, disables the form and
        ' starts bgWorkerHyoji; the grid is filled later by bgWorkerHyoji_RunWorkerCompleted,
        ' which also re-enables the form. Returns 0 once the worker is started, and -255 if the
        ' user declined, the range was invalid or an error occurred.
        Dim strGMsg As String = ""       'メッセージ（エラー）
        Dim intRtn As Integer = -255

        Try
            '未登録の入力内容がある場合は破棄してよいか確認
            If btnF5.Enabled = True Then
                ' The default button is No, so pressing Enter keeps the edits and puts the editor
                ' back on the active cell.
                If (MessageBox.Show("入力内容は登録されていません。破棄してもよろしいですか？", "請求先残高登録" _
                        , MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No) Then
                    ShowEditor(spdMaster.ActiveSheet.ActiveRowIndex, spdMaster.ActiveSheet.ActiveColumnIndex)
                    Exit Try
                End If
            End If

            ' The range is checked only when both ends are filled, and the codes are compared as
            ' strings, so From "200" with To "100" is rejected.
            If txtSeqskCdFrom.Text <> "" _
                    And txtSeqskCdTo.Text <> "" Then
                If txtSeqskCdFrom.Text > txtSeqskCdTo.Text Then
                    MessageBox.Show("請求先の範囲指定が不正です", "請求先残高登録", MessageBoxButtons.OK)
                    Me.ActiveControl = txtSeqskCdTo
                    Exit Try
                End If
            End If

            'ログを書込む
            Call FK01_WriteOpeLog("表示", "請求先コード: " & txtSeqskCdFrom.Text & " ～ " & txtSeqskCdTo.Text)

            '編集中の場合は一旦強制確定
            Call HideEditor()

            'コントロールの名称クリア
            lblSetumei.Text = ""

            ' From here the form stays disabled until the worker's completion handler runs or the
            ' Catch below restores it; clearing the rows also removes every HenkoFlg mark.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()

            'スプレッドをクリア
            spdMaster.ActiveSheet.RowCount = 0

            ' The checkbox state and both codes are copied into an object array so the worker
            ' reads no controls; DoWork unpacks them by position 0, 1 and 2.
            bgWorkerHyoji.RunWorkerAsync(New Object() {chkTokskNomi.Checked, txtSeqskCdFrom.Text, txtSeqskCdTo.Text})

            intRtn = 0

        Catch oExcept As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strGMsg = oExcept.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString() & vbCrLf & st.GetMethod.Name
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
        Finally
            'エラーメッセージ
            If strGMsg <> "" Then
                MessageBox.Show(strGMsg, "請求先残高登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' Any exception while starting the display switches the screen to InitErr, hiding
                ' pnl1.
                SubChangeMode(MyMode.InitErr)
            End If
        End Try

        Return intRtn
    End Function

    ''' <summary>
    ''' Runs on a worker thread and only queries; the records stay in m_clsToksk.ZanList for the
    ''' completion handler to read. e.Result is -255 unless GetSeqskZan returns a non-negative
    ''' value, then 0.
    ''' </summary>
    Private Sub bgWorkerHyoji_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerHyoji.DoWork

        '変数宣言
        Dim strMsg As String = ""         'メッセージ（エラー）


        Try
            e.Result = -255
            Dim intSQLRtn As Integer = -255   'SQL関数戻り値

            Dim args As Object() = DirectCast(e.Argument, Object())
            ' Unchecked asks GetSeqskZan for enmTokskType.OnlySeqsk, checked for OnlyToksk, both
            ' with the same code range.
            If CBool(args(0)) = False Then
                intSQLRtn = m_clsToksk.GetSeqskZan(CStr(args(1)), CStr(args(2)), _
                                            CLS_M32_Toksk.enmTokskType.OnlySeqsk, strMsg)
            Else
                intSQLRtn = m_clsToksk.GetSeqskZan(CStr(args(1)), CStr(args(2)), _
                                            CLS_M32_Toksk.enmTokskType.OnlyToksk, strMsg)
            End If

            '検索失敗
            If intSQLRtn < 0 Then
                Exit Sub
            End If

            e.Result = 0

        Catch oExcept As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = oExcept.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString() & vbCrLf & st.GetMethod.Name

        Finally

            'エラーメッセージ
            If strMsg <> "" Then
                ' The message box is raised through Me.Invoke because this code runs off the UI
                ' thread.
                Me.Invoke(New MethodInvoker(Sub() MessageBox.Show(strMsg, "請求先残高登録", MessageBoxButtons.OK, _
                                MessageBoxIcon.Warning)))
            End If
        End Try
    End Sub

    Private Sub bgWorkerHyoji_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkerHyoji.ProgressChanged
    End Sub

    ''' <summary>
    ''' Back on the UI thread: a negative result switches to InitErr; otherwise the grid gets one
    ''' row per ZanList entry, styles, values, locks and merged code/name cells, then the editor
    ''' opens on the first date cell and the mode becomes Kakutei. Finally re-enables the form and
    ''' stops the progress animation on every path, including Exit Sub.
    ''' </summary>
    Private Sub bgWorkerHyoji_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerHyoji.RunWorkerCompleted
        Dim strMsg As String = ""           'メッセージ（エラー）

        Try
            If CInt(e.Result) < 0 Then
                'エラーあり
                SubChangeMode(MyMode.InitErr)
                Exit Sub
            End If

            With spdMaster.ActiveSheet
                .RowCount = m_clsToksk.ZanList.Count

                If .RowCount <> 0 Then
                    ' The text style covers columns 1 to 13 first, and the three amount columns
                    ' are then overridden with the integer currency style, so the order of these
                    ' lines matters.
                    .Cells(0, enmCol.Cd, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                    .Cells(0, enmCol.StUrznKin, .RowCount - 1, enmCol.StUrznKin).StyleName = C_STYLENAME_INTEGER
                    .Cells(0, enmCol.StMaznKin, .RowCount - 1, enmCol.StMaznKin).StyleName = C_STYLENAME_INTEGER
                    .Cells(0, enmCol.StSeznKin, .RowCount - 1, enmCol.StSeznKin).StyleName = C_STYLENAME_INTEGER

                    '売掛関係
                    For lngC As Integer = 0 To m_clsToksk.ZanList.Count - 1

                        .Cells(lngC, enmCol.Cd).Text = Trim(m_clsToksk.ZanList(lngC).CD)
                        .Cells(lngC, enmCol.Rm).Text = Trim(m_clsToksk.ZanList(lngC).RM)

                        .Cells(lngC, enmCol.StUrznYmd).Text = Com06_DayFmt(Trim(m_clsToksk.ZanList(lngC).ST_URZN_YMD))
                        .Cells(lngC, enmCol.StUrznKin).Value = m_clsToksk.ZanList(lngC).ST_URZN_KIN

                        .Cells(lngC, enmCol.StMaznYmd).Text = Com06_DayFmt(Trim(m_clsToksk.ZanList(lngC).ST_MAZN_YMD))
                        .Cells(lngC, enmCol.StMaznKin).Value = m_clsToksk.ZanList(lngC).ST_MAZN_KIN

                        .Cells(lngC, enmCol.StSeznYmd).Text = Com06_DayFmt(Trim(m_clsToksk.ZanList(lngC).ST_SEZN_YMD))
                        .Cells(lngC, enmCol.StSeznKin).Value = m_clsToksk.ZanList(lngC).ST_SEZN_KIN

                        ' Closing types other than the three known values leave the SimeType cell
                        ' blank, which FncErrCheck then skips like 都度請求.
                        Select Case m_clsToksk.ZanList(lngC).SIME_TYPE
                            Case genmSimeType.Tuki
                                .Cells(lngC, enmCol.SimeType).Text = "月締め"
                            Case genmSimeType.Syu
                                .Cells(lngC, enmCol.SimeType).Text = "週締め"
                            Case genmSimeType.Tudo
                                .Cells(lngC, enmCol.SimeType).Text = "都度請求"
                        End Select
                        .Cells(lngC, enmCol.SimeBi_1).Text = m_clsToksk.ZanList(lngC).SIME_YMD1
                        .Cells(lngC, enmCol.SimeBi_2).Text = m_clsToksk.ZanList(lngC).SIME_YMD2
                        .Cells(lngC, enmCol.SimeBi_3).Text = m_clsToksk.ZanList(lngC).SIME_YMD3

                        .Cells(lngC, enmCol.Cnter).Value = m_clsToksk.ZanList(lngC).CNTER

                    Next

                    'セルのロック解除
                    If SetSpdCellLock(0, .RowCount - 1, strMsg) < 0 Then
                        ' A lock failure stops before merging and the mode change, so the screen
                        ' keeps its previous mode; Finally shows strMsg.
                        Exit Sub
                    End If
                End If
            End With

            '同一コードが連続して出る場合は、セルを結合する
            spdMaster.ActiveSheet.SetColumnMerge(enmCol.Cd, FarPoint.Win.Spread.Model.MergePolicy.Always)
            ' Adjacent rows with equal text in the code column, and likewise in the name column,
            ' are drawn as merged cells.
            spdMaster.ActiveSheet.SetColumnMerge(enmCol.Rm, FarPoint.Win.Spread.Model.MergePolicy.Always)

            '編集モードを抜ける
            spdMaster.ActiveSheet.SetActiveCell(0, enmCol.StUrznYmd)
            ' Activating StUrznYmd with Top/Left and then Cd with Nearest scrolls the sheet to its
            ' top-left corner before the editor opens.
            spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
            spdMaster.ActiveSheet.SetActiveCell(0, enmCol.Cd)
            spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)

            'エディター表示
            ShowEditor(0, enmCol.StUrznYmd)

            '表示完了　画面項目をロック解除
            Call SubChangeMode(MyMode.Kakutei)

        Catch oExcept As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = oExcept.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString() & vbCrLf & st.GetMethod.Name
        Finally

            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

            'エラーメッセージ
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "請求先残高登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub
#End Region

#Region "登録"
    '----------------------------------------------------------------------------------------------------------------------------
    '【機能】登録
    '【引数】　IN       ：
    '----------------------------------------------------------------------------------------------------------------------------
    Protected Overrides Sub SubF5Syori()
        ' Commits the open editor, disables the form, runs FncErrCheck on the UI thread and, if it
        ' passes, starts bgWorkerKousin. bln records that the worker was started, since only then
        ' does bgWorkerKousin_RunWorkerCompleted re-enable the form; on every other path Finally
        ' does it here.
        Dim strGMsg As String = ""      'メッセージ（エラー）
        Dim bln As Boolean = False

        Try

            ' Committing first puts the value still in the editor into the grid before the check
            ' and the save read the cells.
            Call HideEditor()
            lblSetumei.Text = ""

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()

            If FncErrCheck() < 0 Then
                Exit Sub
            End If

            bln = True

            bgWorkerKousin.RunWorkerAsync()

        Catch oExcept As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strGMsg = oExcept.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString() & vbCrLf & st.GetMethod.Name
        Finally
            'エラーメッセージ
            If strGMsg <> "" Then
                MessageBox.Show(strGMsg, "請求先残高登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

            If bln = False Then
                Me.Enabled = True
                Me.Cursor = Cursors.Default
                Ani_ProgressRev1.EndDsp()
            End If
        End Try
    End Sub
#End Region

#Region "取消"

    Protected Overrides Sub SubF6Syori()
        'メッセージ（エラー）
        Dim strGMsg As String = ""

        ' Commits the editor first, so an edit still in progress enables F5 and triggers the
        ' discard question. Here the prompt defaults to Yes, unlike the display and close prompts;
        ' No returns to the current cell. Accepting empties the grid and returns to Init.
        Try
            Call HideEditor()

            If btnF5.Enabled = True Then
                '表示内容を破棄してよいか確認
                If (MessageBox.Show("表示内容を破棄してよろしいですか？", "請求先残高登録" _
                        , MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.No) Then
                    If m_curRow < 0 Then
                        ShowEditor(0, 1)
                    Else
                        ShowEditor(m_curRow, m_curCol)
                    End If
                    Exit Sub
                End If
            End If

            'スプレッドをクリア
            spdMaster.ActiveSheet.RowCount = 0
            lblSetumei.Text = ""

            Call SubChangeMode(MyMode.Init)

        Catch oExcept As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strGMsg = oExcept.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString() & vbCrLf & st.GetMethod.Name
        Finally

            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

            'エラーメッセージ
            If strGMsg <> "" Then
                MessageBox.Show(strGMsg, "請求先残高登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub
#End Region

#Region "戻る"


    Protected Overrides Sub SubF7Syori()
        'メッセージ（エラー）
        Dim strGMsg As String = ""

        ' Opens FRM_M63_003 modally; F7 shows InUse while the dialog is open and is set back to
        ' CanUse in Finally, whatever the dialog did or whether an exception occurred.
        Try

            'ｲﾝﾎﾟｰﾄ
            Dim frmImp As New FRM_M63_003

            SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.InUse)
            frmImp.ShowDialog(Me)
            frmImp.Dispose()

            Me.ActiveControl = txtSeqskCdFrom

        Catch oExcept As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strGMsg = oExcept.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString() & vbCrLf & st.GetMethod.Name
        Finally
            'エラーメッセージ
            If strGMsg <> "" Then
                MessageBox.Show(strGMsg, "請求先残高登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

            SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.CanUse)
        End Try
    End Sub
#End Region

#Region "削除"
    ''' <summary>
    ''' Left empty; F8 is also out of use in every mode set by SubChangeMode.
    ''' </summary>
    Protected Overrides Sub SubF8Syori()
        '今回は使わない
    End Sub
#End Region

#Region "未使用"
    ''' <summary>
    ''' Left empty; F9 is out of use in every mode set by SubChangeMode.
    ''' </summary>
    Protected Overrides Sub SubF9Syori()
        '今回は使わない
    End Sub
#End Region

#Region "出力"
    Protected Overrides Sub SubF10Syori()
        'メッセージ（エラー）
        Dim strGMsg As String = ""

        ' Passes the current code range to FRM_M63_002, calling CdCheck after each Text assignment
        ' as this form does for its own boxes, then shows it modally with F10 marked InUse until
        ' Finally restores it.
        Try

            Dim frmImp As New FRM_M63_002

            frmImp.txtSeqskCdFrom.Text = txtSeqskCdFrom.Text
            frmImp.txtSeqskCdFrom.CdCheck()

            frmImp.txtSeqskCdTo.Text = txtSeqskCdTo.Text
            frmImp.txtSeqskCdTo.CdCheck()

            SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.InUse)
            frmImp.ShowDialog(Me)
            frmImp.Dispose()

        Catch oExcept As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strGMsg = oExcept.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString() & vbCrLf & st.GetMethod.Name
        Finally
            'エラーメッセージ
            If strGMsg <> "" Then
                MessageBox.Show(strGMsg, "請求先残高登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

            SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
        End Try
    End Sub
#End Region

#Region "未使用"
    ''' <summary>
    ''' Left empty; F11 is out of use in every mode set by SubChangeMode.
    ''' </summary>
    Protected Overrides Sub SubF11Syori()
        '今回は使わない
    End Sub
#End Region

    ''' <summary>
    ''' Checks each row flagged in HenkoFlg whose billing balance text is not "0": its billing
    ''' balance date must agree with the row's closing settings. On a mismatch the cell is shown and
    ''' the user chooses: Yes aborts (returns -255 and reopens the editor on that date cell), No
    ''' accepts and turns off the check for every remaining row. Returns 0 when saving may proceed.
    ''' </summary>
    Private Function FncErrCheck() As Integer
        Dim strGMsg As String = ""
        Dim lngC As Integer
        Dim intRow As Integer = -1
        Dim intCol As Integer = -1
        Dim blnMsgout As Boolean = False

        Dim strW As String
        Dim strK As String
        Dim strZ As String
        Dim strS As String

        Dim intRtn As Integer = -255

        Try
            With spdMaster.ActiveSheet
                For lngC = 0 To .RowCount - 1

                    '日付の関連チェック
                    If blnMsgout = False Then
                        ' Unchanged rows are skipped, and so are rows whose billing balance is
                        ' displayed as exactly "0".
                        If .Cells(lngC, enmCol.HenkoFlg).Text = "1" _
                            And .Cells(lngC, enmCol.StSeznKin).Text <> "0" Then
                            '変更行で請求残高が0でない行

                            '請求残高日の日
                            strW = Strings.Right(Com06_DDto99(Trim(.Cells(lngC, enmCol.StSeznYmd).Text.Replace("/", ""))), 2)

                            '締日１（常に設定）、締日２、３との日付を同じにするか?
                            strK = Trim(.Cells(lngC, enmCol.SimeBi_1).Text)
                            strZ = Trim(.Cells(lngC, enmCol.SimeBi_2).Text)
                            strS = Trim(.Cells(lngC, enmCol.SimeBi_3).Text)

                            ' Monthly: the last two characters of Com06_DDto99's result for the
                            ' slash-free date must equal one of the three closing-day texts.
                            ' Example: a result ending in "20" passes when the closing days are
                            ' "10", "20" and "", and fails when they are "10", "25" and "".
                            Select Case .Cells(lngC, enmCol.SimeType).Text
                                Case "月締め"
                                    '月締の場合
                                    If strW <> strK And _
                                        strW <> strZ And _
                                        strW <> strS Then
                                        'チェック（エラー）
                                        '得意先マスタの請求締日と異なる請求残高日が指定されています。登録中止しますか？

                                        Me.Enabled = True
                                        ' The form is re-enabled and the row scrolled into view
                                        ' before the question so the user can see which row is
                                        ' meant; after No it is disabled again because
                                        ' registration continues.
                                        Me.ActiveControl = spdMaster
                                        intRow = lngC
                                        intCol = enmCol.StSeznYmd
                                        spdMaster.ActiveSheet.SetActiveCell(intRow, intCol)
                                        spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
                                        If MessageBox.Show("得意先マスタの請求締日と異なる請求残高日が指定されています。登録中止しますか？" & vbCrLf & vbCrLf & "(はい＝登録中止、いいえ＝そのまま全得意先更新）", "請求先残高登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                                            Exit Try
                                        Else
                                            blnMsgout = True
                                            intRow = -1
                                            intCol = -1
                                            Me.Enabled = False
                                            Me.Cursor = Cursors.WaitCursor
                                        End If
                                    End If

                                ' Weekly: the Monday-based weekday (1 for Monday to 7 for Sunday)
                                ' of the billing balance date must equal SimeBi_1 minus 90.
                                ' Example: a date falling on a Wednesday gives 3, which passes
                                ' only when SimeBi_1 holds 93.
                                Case "週締め"
                                    '週締の場合
                                    If Weekday(CDate(.Cells(lngC, enmCol.StSeznYmd).Text), FirstDayOfWeek.Monday) <> CInt(strK) - 90 Then
                                        'チェック（エラー）
                                        '得意先マスタの請求締日と異なる請求残高日が指定されています。登録中止しますか？

                                        Me.Enabled = True
                                        Me.ActiveControl = spdMaster
                                        intRow = lngC
                                        intCol = enmCol.StSeznYmd
                                        spdMaster.ActiveSheet.SetActiveCell(intRow, intCol)
                                        spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)

                                        If MessageBox.Show("得意先マスタの請求締日と異なる請求残高日が指定されています。登録中止しますか？" & vbCrLf & vbCrLf & "(はい＝登録中止、いいえ＝そのまま全得意先更新）", "請求先残高登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                                            Exit Try
                                        Else
                                            blnMsgout = True
                                            intRow = -1
                                            intCol = -1
                                            Me.Enabled = False
                                            Me.Cursor = Cursors.WaitCursor
                                        End If

                                    End If

                                Case "都度請求"
                                    '都度請求の場合はチェックしない
                            End Select

                        End If
                    End If
                Next
            End With

            intRtn = 0

        Catch oExcept As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strGMsg = oExcept.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString() & vbCrLf & st.GetMethod.Name
        Finally

            ' intRow and intCol stay set only when Yes aborted at a mismatch or an error struck
            ' before the answer, so this branch re-enables the form and reopens the editor on that
            ' date cell.
            If intRow <> -1 And intCol <> -1 Then
                'チェックでエラーの場合
                Me.Enabled = True
                Me.ActiveControl = spdMaster
                ShowEditor(intRow, intCol)

                'エラーメッセージ
                If strGMsg <> "" Then
                    MessageBox.Show(strGMsg, "請求先残高登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    ' Cleared after showing so the generic block below does not show the same
                    ' message again.
                    strGMsg = ""
                End If
            End If

            'エラーメッセージ
            If strGMsg <> "" Then
                MessageBox.Show(strGMsg, "請求先残高登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        Return intRtn
    End Function

    ''' <summary>
    ''' Rebuilds m_updZanList from the flagged rows (code, the three dates without slashes and the
    ''' three amounts as Decimal), writes one log entry per row, then submits the list with
    ''' enmUpdKeisiki.All. Returns 0 on success and -255 otherwise; it runs inside
    ''' bgWorkerKousin_DoWork.
    ''' </summary>
    Private Function KousinTokskZan() As Integer
        'メッセージ（エラー）
        Dim strGMsg As String = ""
        Dim lngC As Integer
        Dim intRtn As Integer = -255

        Try

            '更新リストを更新
            If m_updZanList IsNot Nothing Then
                m_updZanList.Clear()
            Else
                m_updZanList = New List(Of CLS_M32_Toksk.gtypSeqskZan)
            End If

            With spdMaster.ActiveSheet
                For lngC = 0 To .RowCount - 1
                    ' HenkoFlg holds the string "1", which converts to 1; unflagged rows hold
                    ' Nothing, which converts to 0 and is skipped.
                    If CType(.Cells(lngC, enmCol.HenkoFlg).Value, Integer) = 1 Then
                        SubAddZanList(.Cells(lngC, enmCol.Cd).Text, Replace(.Cells(lngC, enmCol.StUrznYmd).Text, "/", ""), CType(.Cells(lngC, enmCol.StUrznKin).Value, Decimal), Replace(.Cells(lngC, enmCol.StMaznYmd).Text, "/", ""), CType(.Cells(lngC, enmCol.StMaznKin).Value, Decimal), Replace(.Cells(lngC, enmCol.StSeznYmd).Text, "/", ""), CType(.Cells(lngC, enmCol.StSeznKin).Value, Decimal))

                        'ログを書込む
                        Call FK01_WriteOpeLog("登録", "請求先コード: " & .Cells(lngC, enmCol.Cd).Text)
                    End If
                Next
            End With

            ' Exit Try keeps the -255 result, and Finally shows strGMsg if it is not empty.
            If FncKousinZan(CLS_M32_Toksk.enmUpdKeisiki.All, strGMsg) < 0 Then
                Exit Try
            End If

            intRtn = 0

        Catch oExcept As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strGMsg = oExcept.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString() & vbCrLf & st.GetMethod.Name

        Finally
            'エラーメッセージ
            If strGMsg <> "" Then
                MessageBox.Show(strGMsg, "請求先残高登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        Return intRtn

    End Function

    Private Sub bgWorkerKousin_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerKousin.DoWork

        '変数宣言
        Dim strMsg As String = ""         'メッセージ（エラー）


        ' e.Result carries KousinTokskZan's return value (0 or -255) to the completion handler; it
        ' stays -255 if the call throws.
        Try
            e.Result = -255
            Dim intSQLRtn As Integer = -255   'SQL関数戻り値

            intSQLRtn = KousinTokskZan()

            e.Result = intSQLRtn

        Catch oExcept As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = oExcept.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString() & vbCrLf & st.GetMethod.Name

        Finally

            'エラーメッセージ
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "請求先残高登録", MessageBoxButtons.OK, _
                                MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    Private Sub bgWorkerKousin_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkerKousin.ProgressChanged
    End Sub

    Private Sub bgWorkerKousin_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerKousin.RunWorkerCompleted
        Dim strGMsg As String = ""           'メッセージ（エラー）

        Try

            ' Only -255 counts as failure here, and it calls FK01_FncToTopGamenEx with this
            ' window's handle; any other value empties the grid, which also drops every HenkoFlg
            ' mark, and returns to Init.
            If CInt(e.Result) = -255 Then
                FK01_FncToTopGamenEx(Me.Handle, strGMsg)
            Else
                'スプレッドをクリア
                spdMaster.ActiveSheet.RowCount = 0
                lblSetumei.Text = ""
                SubChangeMode(MyMode.Init)
            End If

        Catch oExcept As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strGMsg = oExcept.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString() & vbCrLf & st.GetMethod.Name
        Finally
            ' The form disabled by SubF5Syori is re-enabled here on the path where the worker was
            ' started.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

            'エラーメッセージ
            If strGMsg <> "" Then
                MessageBox.Show(strGMsg, "請求先残高登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    Private Sub txtSeqskCdFrom_Validated(sender As Object, e As EventArgs) Handles txtSeqskCdFrom.Validated
        ' An empty To box takes the From code after validation, so entering a single code
        ' restricts the display to that code.
        If txtSeqskCdTo.Text = "" Then
            txtSeqskCdTo.Text = txtSeqskCdFrom.Text
            txtSeqskCdTo.CdCheck()
        End If
    End Sub

    Private Sub btnComment_Click(sender As Object, e As EventArgs) Handles btnComment.Click
        ' Each click inverts grpComment's visibility and sets the caption to the action the next
        ' click will perform.
        grpComment.Visible = Not grpComment.Visible
        If grpComment.Visible = True Then
            btnComment.Text = "説明を非表示"
        Else
            btnComment.Text = "説明を表示"
        End If
    End Sub
End Class
