''' <summary>
''' Maintains the per-account transfer fee table, shown as a grid in which each row holds an upper
''' amount, four fee values and a delete checkbox. The constructor reads the account's rows through
''' CLS_M25_FuriTesuryo into m_FuriTesuryoData and copies them into the grid. One floating numeric
''' editor, txtItiranNum, is laid over the current cell, and its value is written back to the cell
''' when it hides; any change switches the mode to Add, which enables F5 and F6. F5 checks the rows
''' and asks for confirmation, then a BackgroundWorker hands KousinFuritesuryo back to the UI
''' thread, which deletes and re-inserts the account's rows in one transaction. F6 re-reads the rows
''' and discards edits. m_curRow, m_curCol and m_curEditor are shared by every editor method and
''' must stay in step with the grid's active cell.
''' </summary>
Public Class FRM_M24_002

    '******************************************************************************
    '*  機能：振込料入力  フォームイベント定義
    '******************************************************************************

#Region " 列挙定義 "

    '一覧の列位置
    Public Enum enmCol
        ''' <summary>
        ''' Column indexes of the grid. SetEditor treats ToKin through Tesuryo4 as the contiguous
        ''' range 1 to 5. The lock, style and colour code addresses "column 1 to the last column",
        ''' which relies on DelBtn being column 0.
        ''' </summary>
        DelBtn = 0
        ToKin = 1
        Tesuryo1 = 2
        Tesuryo2 = 3
        Tesuryo3 = 4
        Tesuryo4 = 5
    End Enum

#End Region

#Region "定数定義"

    '画面名称
    Private Const C_GAMEN_NAME As String = "振込手数料登録"

    '一覧のStyleName
    Private Const C_STYLENAME_DELCHK As String = "styDelChk"
    ''' <summary>
    ''' Named style applied first to every column from ToKin to the last; the amount and fee columns
    ''' are then given C_STYLENAME_INTEGER over it.
    ''' </summary>
    Private Const C_STYLENAME_TEXT As String = "styText"
    ''' <summary>
    ''' Style for the amount and fee cells. SetSpdDefine registers it, and SubF6Syori registers it
    ''' again, as a currency style with C_TOKIN_MAX passed as its limit.
    ''' </summary>
    Private Const C_STYLENAME_INTEGER As String = "styNum"

    ''' <summary>
    ''' Amount that marks the upper-limit row. A row whose amount equals it has its delete box and
    ''' amount cell locked (SetSpdCellLock, FncShowItiran), SpdAddRow(True) creates such a row for
    ''' an empty account, and the numeric editor's range is minus to plus this value.
    ''' </summary>
    Dim C_TOKIN_MAX As Decimal = 9999999

#End Region

#Region "変数定義"

    Private m_MeisaiInput_Koza As FK02.gtypKoza_Rec

    ''' <summary>
    ''' Rows read by GetFuriTesuryo for the current account. FncShowItiran and SubF6Syori refill it
    ''' and copy it into the grid; saving reads the grid cells, not this list.
    ''' </summary>
    Private m_FuriTesuryoData As List(Of CLS_M25_FuriTesuryo.gtypFuriTesuryo)

    '選択中の口座コード
    Private m_kozacd As String

    ''' <summary>
    ''' Row of the cell the editor belongs to. ShowEditor sets it, and CellUpdateFromEditor moves it
    ''' after a re-sort so the editor follows the edited amount to its new row.
    ''' </summary>
    Private m_curRow As Integer

    Private m_curCol As Integer

    ''' <summary>
    ''' Control currently laid over the active cell, or Nothing when the cell is locked, is the
    ''' delete column, or no editor is shown. HideEditor, ResizeEditor, CellUpdateFromEditor and the
    ''' grid's Enter handler test it before acting.
    ''' </summary>
    Private m_curEditor As Control

    ''' <summary>
    ''' True between a mouse press on the grid and the next Enter, EnterCell or LeaveCell. While it
    ''' is set, spdMaster_Enter does not push focus into the editor, so a click reaches the clicked
    ''' cell.
    ''' </summary>
    Private m_SpdMouseDownFlg As Boolean = False
    Private m_itiranCd As String

    ''' <summary>
    ''' Mode last applied by SubChangeMode. KousinFuritesuryo turns Add into the Add update flag,
    ''' and Load skips the switch to Init while this is InitErr.
    ''' </summary>
    Private m_mode As MyMode

#End Region

#Region "列挙体定義"

    ''' <summary>
    ''' 画面モード（初期化MODE）
    ''' </summary>
    ''' <remarks></remarks>
    Private Enum MyMode
        ''' <summary>
        ''' Used when the first read fails: pnl1 is hidden and F5 to F11 are set out of use. As the
        ''' first member, this is also the field's default value before any mode is applied.
        ''' </summary>
        InitErr
        Init
        ''' <summary>
        ''' Entered by any cell edit or a checked delete box; F5 (save) and F6 (cancel) become
        ''' usable, which also makes FormClosing ask before closing.
        ''' </summary>
        Add
        Edit
    End Enum

#End Region

#Region "初期処理"

    '******************************************************************************
    '       機能：コンストラクタ
    '   引数説明：
    '           ：PI_KozaCd (I)口座コード
    '           ：PI_KozaNm (I)口座名
    '   戻り値：なし
    '       機能：
    '       備考：
    '******************************************************************************
    Public Sub New(ByVal PI_KozaCd As String, ByVal PI_KozaNm As String)

        ' この呼び出しはデザイナで必要です。
        InitializeComponent()

        ' Non-empty only after an exception. The Finally block then shows it and sets DialogResult
        ' to Abort.
        Dim strMsg As String = ""

        Try

            '画面タイトル
            Me.Text = lblFrmTitle.Text

            lblSetumei.Text = ""

            ' No editor exists until the first ShowEditor.
            m_curEditor = Nothing

            '権限設定
            MDL_M24_Main.m_kengenHyj = FK01.FK01_Kengen_CanSyokai(-1)
            ' With the line above, the four permission checks are stored in MDL_M24_Main fields
            ' rather than on this form, with -1 passed as the argument.
            MDL_M24_Main.m_kengenAdd = FK01.FK01_Kengen_CanAdd(-1)
            MDL_M24_Main.m_kengenEdt = FK01.FK01_Kengen_CanEdit(-1)
            MDL_M24_Main.m_kengenDel = FK01.FK01_Kengen_CanDelete(-1)

            '8/19オブジェクトの順序を修正（後面に移動）
            Me.pnlKobetu.SendToBack()
            ' Each SendToBack moves a panel to the back of the z-order, so pnlTitle, sent last,
            ' ends up furthest back. Docked controls are laid out from the back of the z-order
            ' forward, so this order decides which panel takes edge space first, and the Fill
            ' panels below get what is left.
            Me.pnlKobetuSpd.SendToBack()
            Me.pnlKobetuCd.SendToBack()
            Me.pnlSetumei.SendToBack()
            Me.pnlFoot.SendToBack()
            Me.pnlTitle.SendToBack()

            ' pnl1, pnlKobetu and pnlKobetuSpd each fill their parent, which lets spdMaster fill
            ' the remaining client area.
            Me.pnl1.Dock = DockStyle.Fill
            Me.pnlKobetu.Dock = DockStyle.Fill
            Me.pnlKobetuSpd.Dock = DockStyle.Fill

            '一覧の設定
            Me.spdMaster.Dock = DockStyle.Fill

            '--------------------------------------------------------------------------------
            'シングルトン呼び出し
            '--------------------------------------------------------------------------------
            MDL_M24_Main.m_clsFuriTesuryo = New CLS_M25_FuriTesuryo(FK01.gcnnMain)

            '一覧用データの設定
            Me.m_FuriTesuryoData = New List(Of CLS_M25_FuriTesuryo.gtypFuriTesuryo)

            '一覧定義
            If SetSpdDefine() <> 0 Then
                ' SetSpdDefine has already shown its own message. Returning here leaves the grid
                ' empty and m_mode at its default InitErr, so Load does not switch to Init.
                Exit Sub
            End If

            '口座コード／名称
            Me.txtKozaCd.ReadOnly = True
            ' The code is fixed for this form. m_kozacd is set from it next, so
            ' txtKozaCd_Validated sees no change and does not reload.
            Me.txtKozaCd.Text = PI_KozaCd
            Me.lblKozaNm.Text = PI_KozaNm

            '選択中の口座コード
            Me.m_kozacd = Me.txtKozaCd.Text

            '一覧の初期表示
            If FncShowItiran() = 0 Then

                '画面ステータスを変更（初期表示）
                SubChangeMode(MyMode.Init)

            End If

        Catch ex As Exception

            ' Frame 0 of a new stack trace is the current method, so the message names this class
            ' and method. Most methods below use the same pattern and show the text in their
            ' Finally block.
            Dim stkTrace As StackFrame = New StackTrace().GetFrame(0)

            strMsg = ex.Message & ControlChars.CrLf _
                        & ControlChars.CrLf & stkTrace.GetMethod().ReflectedType.ToString() _
                        & ControlChars.CrLf & stkTrace.GetMethod().Name

        Finally

            If strMsg <> "" Then
                MessageBox.Show(strMsg, "口座登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' Abort lets the code that opened the form see, through DialogResult, that
                ' construction failed.
                Me.DialogResult = DialogResult.Abort
            End If

        End Try


    End Sub

#End Region

    ''' <summary>
    ''' Registers the form as the active program, sets shortcut keys, restores the size and position
    ''' saved by FormClosing from the program's ini file, and finally switches to Init unless
    ''' construction failed.
    ''' </summary>
    Private Sub FRM_M23_001_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        '******************************************************************************
        '　機能：画面ロード処理
        '　備考：
        '******************************************************************************

        Dim strMsg As String = ""

        ' Reused as the buffer for each ini value read below.
        Dim strWindowState As String = ""

        Try

            'fk01.iniに自Formの現在状態を設定する
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, strMsg) < 0 Then
                ' A failure leaves its message in strMsg, which Finally shows. Size restore and
                ' the mode switch are skipped.
                Exit Sub
            End If

            'ショートカットキーの設定
            Call CtlDef.SetShortcuts(Me, Me.GcShortcut1, {"txtKozaCd", "txtItiranNum"}, True)

            '--------------------------------------------------------------------------------
            ' 前回起動時の画面サイズ復元
            '--------------------------------------------------------------------------------
            ' 最大化されていた場合は、単純にMaximizeにする
            ' WindowStateが最大化されていない場合は、
            ' Width、Height、Top、Leftの値を復元
            '--------------------------------------------------------------------------------

            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", strWindowState) = 0 And _
                strWindowState <> "" Then
                ' FormClosing writes the state with the same CType conversion, which gives the
                ' enum's number as text, so this comparison matches what was saved.
                If strWindowState = CType(System.Windows.Forms.FormWindowState.Maximized, String) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf strWindowState <> CType(System.Windows.Forms.FormWindowState.Minimized, String) Then
                    ' Reached only for a saved Normal state. A saved Minimized state restores
                    ' nothing, so the form opens at its designer size and position. A missing or
                    ' empty entry leaves that property unchanged.
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", strWindowState) = 0 And _
                    strWindowState <> "" Then
                        ' Converting non-numeric text to Integer throws. The Catch turns that into
                        ' a message, and the values after it are not restored.
                        Me.Width = CType(strWindowState, Integer)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", strWindowState) = 0 And _
                        strWindowState <> "" Then
                        Me.Height = CType(strWindowState, Integer)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", strWindowState) = 0 And _
                        strWindowState <> "" Then
                        Me.Top = CType(strWindowState, Integer)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", strWindowState) = 0 And _
                        strWindowState <> "" Then
                        Me.Left = CType(strWindowState, Integer)
                    End If
                End If
            End If

            '画面ステータスを変更（初期表示）
            If m_mode <> MyMode.InitErr Then
                ' m_mode stays InitErr, its default, when the constructor returned before
                ' FncShowItiran ran. For example, if defining the grid failed, the form is left in
                ' that state.
                SubChangeMode(MyMode.Init)
            End If


        Catch ex As Exception

            Dim stkTrace As StackFrame = New StackTrace().GetFrame(0)

            strMsg = ex.Message & ControlChars.CrLf _
                        & ControlChars.CrLf & stkTrace.GetMethod().ReflectedType.ToString() _
                        & ControlChars.CrLf & stkTrace.GetMethod().Name

        Finally

            If strMsg <> "" Then
                MessageBox.Show(strMsg, "口座登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

    End Sub

#Region "終了処理"

    ''' <summary>
    ''' Asks for confirmation only while F5 is enabled, which marks unsaved edits. It then saves the
    ''' window state, size and position for Load to restore.
    ''' </summary>
    Private Sub FRM_M23_001_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        '******************************************************************************
        '　機能：画面クローズ処理
        '　備考：
        '******************************************************************************

        If Me.btnF5.Enabled Then

            '編集される場合は、終了確認メッセージを表示

            If MessageBox.Show("終了してよろしいですか？", C_GAMEN_NAME, _
                                MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                                MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then

                ' Cancelling keeps the form open and also skips saving the window state.
                e.Cancel = True
                Exit Sub

            End If

        End If

        '--------------------------------------------------------------------------------
        ' 終了アニメーションの廃止により、現在状態を保存
        '--------------------------------------------------------------------------------
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CType(Me.WindowState, String))
        ' Width, height, top and left are saved in any state. Load uses them only when the saved
        ' state is Normal.
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CType(Me.Width, String))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CType(Me.Height, String))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CType(Me.Top, String))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CType(Me.Left, String))

    End Sub

    ''' <summary>
    ''' Enter in the account-code box calls its Validated handler directly, so a changed code
    ''' reloads the grid without leaving the box. Nothing happens while a drop-down is open or while
    ''' the form is disabled, for example during FncShowItiran.
    ''' </summary>
    Private Sub FRM_M23_001_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        '******************************************************************************
        '　機能：キー制御
        '　備考：
        '******************************************************************************

        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) = False _
                                AndAlso Me.Enabled = True Then

            Select Case e.KeyCode

                Case Keys.Enter

                    '選択コントロールの取得
                    Select Case Me.ActiveControl.Name

                        Case "txtKozaCd"
                            ' Both arguments can be Nothing because the handler never reads sender
                            ' or e.
                            Call txtKozaCd_Validated(Nothing, Nothing)

                    End Select

                Case Else

            End Select

        End If

    End Sub

#End Region

#Region "コントロールの設定"

    ''' <summary>
    ''' Sets up the grid once: single-cell selection, R1C1 references and normal operation. It then
    ''' registers the three named styles that rows use. Returns 0 on success and -255 if a style
    ''' cannot be added or an exception occurs. Any message left in strMsg is shown in Finally.
    ''' </summary>
    Private Function SetSpdDefine() As Integer

        '******************************************************************************
        '　機能：スプレッド設定（初期処理）
        '　備考：
        '******************************************************************************

        Dim strMsg As String = ""

        Dim intRtn As Integer

        ' Preset to failure, so each early Exit Function returns -255.
        SetSpdDefine = -255

        Try

            '**************************************************
            '   明細
            '**************************************************

            Me.spdMaster.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always
            Call SpdComm.SetFocusIndicator(Me.spdMaster)
            Call SpdComm.ChangeInputmap(Me.spdMaster)

            With Me.spdMaster

                'セルの選択は1つのみ
                .SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None

                'Sheet1
                With .ActiveSheet

                    '参照形式をR1C1形式に設定
                    .ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1

                    'セルの選択
                    With .Models.Selection

                        .SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
                        .SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell

                    End With

                    '通常モード
                    .OperationMode = FarPoint.Win.Spread.OperationMode.Normal

                End With

                ''スタイル設定
                intRtn = SpdComm.AddNamedStyle_CheckBox(Me.spdMaster, C_STYLENAME_DELCHK, strMsg, False, _
                                                        FarPoint.Win.Spread.CellHorizontalAlignment.Center, _
                                                        FarPoint.Win.Spread.CellVerticalAlignment.Center)
                If intRtn <> 0 Then
                    ' Stops at the first style that fails. The later styles are not registered,
                    ' and the constructor aborts.
                    Exit Function
                End If

                intRtn = SpdComm.AddNamedStyle_Text(Me.spdMaster, C_STYLENAME_TEXT, strMsg, 255, True, _
                                                    FarPoint.Win.Spread.CellHorizontalAlignment.Left, _
                                                    FarPoint.Win.Spread.CellVerticalAlignment.Center)
                If intRtn <> 0 Then
                    Exit Function
                End If

                ' Amount and fee style, with C_TOKIN_MAX as its limit to match the editor range
                ' set in SetEditor.
                intRtn = SpdComm.AddNamedStyle_Currency(Me.spdMaster, C_STYLENAME_INTEGER, 0, 0, C_TOKIN_MAX, True, strMsg, _
                                                        True, True, True, _
                                                        FarPoint.Win.Spread.CellHorizontalAlignment.Right, _
                                                        FarPoint.Win.Spread.CellVerticalAlignment.Center, _
                                                        FarPoint.Win.Spread.CellType.LeadingZero.UseRegional)
                If intRtn <> 0 Then
                    Exit Function
                End If

            End With

            ' Reached only after all three styles were registered.
            SetSpdDefine = 0


        Catch ex As Exception

            Dim stkTrace As StackFrame = New StackTrace().GetFrame(0)

            strMsg = ex.Message & ControlChars.CrLf _
                        & ControlChars.CrLf & stkTrace.GetMethod().ReflectedType.ToString() _
                        & ControlChars.CrLf & stkTrace.GetMethod().Name

        Finally

            If strMsg <> "" Then
                MessageBox.Show(strMsg, "口座登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

    End Function

#End Region

#Region "Spread設定関数"

    ''' <summary>
    ''' Makes columns 1 to the last editable on the given row. If the amount equals C_TOKIN_MAX, it
    ''' then locks and skips the delete box and amount cell, so only the fees of the upper-limit row
    ''' can change. Example: amount 9,999,999 leaves columns 2 to 5 editable; amount 10,000 leaves
    ''' columns 1 to 5 editable. Returns 0 or -255. Errors go to PO_ErrMsg instead of a message box,
    ''' so the caller decides whether to show them.
    ''' </summary>
    Private Function SetSpdCellLock(ByVal PI_Row As Integer, _
                                     ByRef PO_ErrMsg As String) As Integer

        '******************************************************************************
        '　機能：明細スプレッドセルのロック設定
        '　備考：
        '******************************************************************************

        SetSpdCellLock = -255

        Try

            PO_ErrMsg = ""

            '初期化する。
            With Me.spdMaster

                ' Column 0 is not reset here. Because only columns 1 to the last are made
                ' editable, unchecking a delete box re-enables the cells that SetLineBackColor
                ' locked.
                Call SpdComm.SetCellState(.ActiveSheet, PI_Row, 1, _
                                            PI_Row, Me.spdMaster.ActiveSheet.ColumnCount - 1, _
                                            SpdComm.genmCellState.Editable_NoSkip)

            End With

            ' An empty amount cell converts to 0, so a blank entry row stays fully editable.
            If CDec(Me.spdMaster.ActiveSheet.Cells(PI_Row, 1).Value) = C_TOKIN_MAX Then
                Call SpdComm.SetCellState(Me.spdMaster.ActiveSheet, PI_Row, 0, _
                                            SpdComm.genmCellState.UnEditable_Skip)
                Call SpdComm.SetCellState(Me.spdMaster.ActiveSheet, PI_Row, 1, _
                                            SpdComm.genmCellState.UnEditable_Skip)
            End If

            SetSpdCellLock = 0


        Catch ex As Exception

            Dim stkTrace As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & ControlChars.CrLf _
                        & ControlChars.CrLf & stkTrace.GetMethod().ReflectedType.ToString() _
                        & ControlChars.CrLf & stkTrace.GetMethod().Name

        Finally

        End Try

    End Function

#End Region

#Region "画面モード"

    ''' <summary>
    ''' Applies a mode by setting panel visibility and the state of each function key, then records
    ''' it in m_mode. Init sets F5 to F11 out of use and focuses the grid. Add sets F5 and F6 usable
    ''' and F7 to F11 out of use. Edit hides pnlKobetu and changes only F5 to F9.
    ''' </summary>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        '******************************************************************************
        '　機能：画面モードの変更
        '　備考：
        '******************************************************************************

        Dim strMsg As String = ""

        Try

            Select Case PI_Mode

                Case MyMode.InitErr
                    Me.pnl1.Visible = False
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.Init
                    Me.pnl1.Visible = True
                    Me.pnlKobetu.Visible = True
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                    ' Focusing the grid triggers spdMaster_Enter, which passes focus on to the
                    ' editor if one is showing.
                    Me.ActiveControl = Me.spdMaster

                Case MyMode.Add
                    Me.pnlKobetu.Visible = True
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.Edit
                    Me.pnlKobetu.Visible = False
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)

                Case Else
                    ' An unknown value only produces a message. m_mode is still set below, because
                    ' the assignment follows the Select.
                    strMsg = "入力パラメータが不正です。PI_Mode = " & CInt(PI_Mode)

            End Select

            m_mode = PI_Mode

        Catch ex As Exception

            Dim stkTrace As StackFrame = New StackTrace().GetFrame(0)

            strMsg = ex.Message & ControlChars.CrLf _
                        & ControlChars.CrLf & stkTrace.GetMethod().ReflectedType.ToString() _
                        & ControlChars.CrLf & stkTrace.GetMethod().Name

        Finally

            If strMsg <> "" Then
                MessageBox.Show(strMsg, "口座登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

    End Sub

#End Region

#Region "一覧イベント"

    ''' <summary>
    ''' Fires when the delete checkbox is toggled. SetLineBackColor locks and colours the row, or
    ''' restores its edit state, to match.
    ''' </summary>
    Private Sub spdMaster_ButtonClicked(sender As Object, e As FarPoint.Win.Spread.EditorNotifyEventArgs) Handles spdMaster.ButtonClicked
        SetLineBackColor(e.Row)
    End Sub

    ''' <summary>
    ''' Resizing a column moves or resizes the current cell, so the floating editor has to be laid
    ''' over it again.
    ''' </summary>
    Private Sub spdMaster_ColumnWidthChanged(sender As Object, e As FarPoint.Win.Spread.ColumnWidthChangedEventArgs) Handles spdMaster.ColumnWidthChanged
        ResizeEditor()
    End Sub

    Private Sub spdMaster_RowHeightChanged(sender As Object, e As FarPoint.Win.Spread.RowHeightChangedEventArgs) Handles spdMaster.RowHeightChanged
        ResizeEditor()
    End Sub

    ''' <summary>
    ''' When focus arrives by keyboard (no MouseDown before it), it is passed on to the editor, so
    ''' tabbing into the grid lands in the edit box. After a click, the grid keeps focus and
    ''' EnterCell places the editor.
    ''' </summary>
    Private Sub spdMaster_Enter(sender As Object, e As EventArgs) Handles spdMaster.Enter

        If m_SpdMouseDownFlg = False Then
            If m_curEditor IsNot Nothing AndAlso m_curEditor.Visible AndAlso m_curEditor.Enabled Then
                Me.ActiveControl = m_curEditor
            End If
        End If

        ' Cleared here so the next keyboard entry is treated as such.
        m_SpdMouseDownFlg = False

        ShowSetumei(m_curRow, m_curCol)

    End Sub

    ''' <summary>
    ''' LeaveCell has already hidden the previous editor and saved its value, so this only shows the
    ''' editor for the new cell.
    ''' </summary>
    Private Sub spdMaster_EnterCell(sender As Object, e As FarPoint.Win.Spread.EnterCellEventArgs) Handles spdMaster.EnterCell
        m_SpdMouseDownFlg = False
        ShowEditor(e.Row, e.Column)
    End Sub

    Private Sub spdMaster_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles spdMaster.KeyDown
        FncItiranKeyDown(sender, e)
    End Sub

    Private Sub spdMaster_LeaveCell(sender As Object, e As FarPoint.Win.Spread.LeaveCellEventArgs) Handles spdMaster.LeaveCell
        m_SpdMouseDownFlg = False
        HideEditor(True)
    End Sub

    ''' <summary>
    ''' Horizontal scrolling moves only the unfrozen columns, so the editor is repositioned only
    ''' when its column is past the frozen ones.
    ''' </summary>
    Private Sub spdMaster_LeftChange(sender As Object, e As FarPoint.Win.Spread.LeftChangeEventArgs) Handles spdMaster.LeftChange
        If m_curEditor IsNot Nothing AndAlso m_curCol >= Me.spdMaster.ActiveSheet.FrozenColumnCount Then
            ResizeEditor()
        End If
    End Sub

    Private Sub spdMaster_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles spdMaster.MouseDown
        m_SpdMouseDownFlg = True
    End Sub

    ''' <summary>
    ''' The same rule applies to vertical scrolling: rows inside the frozen area do not move.
    ''' </summary>
    Private Sub spdMaster_TopChange(sender As Object, e As FarPoint.Win.Spread.TopChangeEventArgs) Handles spdMaster.TopChange
        If m_curEditor IsNot Nothing AndAlso m_curRow >= Me.spdMaster.ActiveSheet.FrozenRowCount Then
            ResizeEditor()
        End If
    End Sub

    ''' <summary>
    ''' A blank code shows a message and keeps focus in the box. A changed code first saves the open
    ''' editor into the current grid, then adopts the new code, reloads the grid and opens the
    ''' editor at row 0 in the first fee column. Pending grid edits are replaced by the reloaded
    ''' rows.
    ''' </summary>
    Private Sub txtKozaCd_Validated(sender As Object, e As EventArgs) Handles txtKozaCd.Validated

        Dim strMsg As String = ""

        Try

            If Trim(Me.txtKozaCd.Text) = "" Then
                strMsg = "取引口座コードを入力して下さい。"
                Me.ActiveControl = Me.txtKozaCd
                Exit Sub
            End If

            ' m_kozacd holds the code of the rows on screen, so an unchanged code does nothing.
            If Me.txtKozaCd.Text <> Me.m_kozacd Then

                ' Runs before m_kozacd changes, so the editor's value is written into the rows
                ' that are being replaced.
                Call HideEditor(True)

                Me.m_kozacd = Me.txtKozaCd.Text

                FncShowItiran()

                Call ShowEditor(0, 2)
                Call ShowSetumei(0, 2)

            End If

        Catch ex As Exception

            Dim stkTrace As StackFrame = New StackTrace().GetFrame(0)

            strMsg = ex.Message & ControlChars.CrLf _
                        & ControlChars.CrLf & stkTrace.GetMethod().ReflectedType.ToString() _
                        & ControlChars.CrLf & stkTrace.GetMethod().Name

        Finally

            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

    End Sub

#End Region

#Region "エディタ制御"

    ''' <summary>
    ''' Lays the editor over (PI_Row, PI_Col). It ignores cells out of range, records the new
    ''' position, makes the cell active and scrolls it into view, lets SetEditor choose an editor,
    ''' loads the cell value into it, and sizes it 2 pixels inside the cell. Example: a cell at left
    ''' 100, top 40, width 80, height 20 gives an editor at 102, 42 sized 76 by 16. Locked cells and
    ''' the delete column get no editor, and focus stays on the grid.
    ''' </summary>
    Private Sub ShowEditor(ByVal PI_Row As Integer, ByVal PI_Col As Integer)

        '******************************************************************************
        '　機能：一覧の入力用エディタを表示
        '　備考：
        '******************************************************************************

        Dim strMsg As String = ""

        Try

            If PI_Row < 0 Or Me.spdMaster.ActiveSheet.RowCount <= PI_Row Or _
               PI_Col < 0 Or Me.spdMaster.ActiveSheet.ColumnCount <= PI_Col Then
                Exit Sub
            End If

            ' The help text is refreshed only when the cell actually changes.
            If Not (m_curCol = PI_Col And m_curRow = PI_Row) Then
                m_curCol = PI_Col
                m_curRow = PI_Row
                ShowSetumei(PI_Row, PI_Col)
            End If

            ' Cleared before SetEditor, so a locked cell cannot keep the previous cell's editor.
            m_curEditor = Nothing

            Me.spdMaster.ActiveSheet.SetActiveCell(PI_Row, PI_Col)
            Me.spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, _
                                        FarPoint.Win.Spread.HorizontalPosition.Nearest)

            SetEditor()

            If m_curEditor Is Nothing Then
                Exit Sub
            End If

            If Not TypeOf m_curEditor Is GrapeCity.Win.Editors.GcComboBox Then
                If TypeOf m_curEditor Is GrapeCity.Win.Editors.GcNumber Then
                    ' An empty cell gives an empty editor instead of 0, so the blank entry row
                    ' stays blank until something is typed.
                    If Me.spdMaster.ActiveSheet.Cells(PI_Row, PI_Col).Text = "" Then
                        CType(m_curEditor, GrapeCity.Win.Editors.GcNumber).Value = Nothing
                    Else
                        CType(m_curEditor, GrapeCity.Win.Editors.GcNumber).Value = CDec(Me.spdMaster.ActiveSheet.Cells(PI_Row, PI_Col).Value)
                    End If
                Else
                    ' Other editors take the cell's displayed text.
                    m_curEditor.Text = Me.spdMaster.ActiveSheet.Cells(PI_Row, PI_Col).Text
                End If
            End If

            Dim rectCell As Rectangle
            rectCell = SpdComm.GetCellRectangle(Me.spdMaster, Me.spdMaster.ActiveSheet, PI_Row, PI_Col)

            m_curEditor.Top = rectCell.Top + 2
            m_curEditor.Left = rectCell.Left + 2
            m_curEditor.Width = rectCell.Width - 4
            m_curEditor.Height = rectCell.Height - 4

            ' Brought to the front so the grid does not cover it.
            m_curEditor.BringToFront()
            m_curEditor.Show()
            Me.ActiveControl = m_curEditor
            m_curEditor.Select()

        Catch ex As Exception

            Dim stkTrace As StackFrame = New StackTrace().GetFrame(0)

            strMsg = ex.Message & ControlChars.CrLf _
                        & ControlChars.CrLf & stkTrace.GetMethod().ReflectedType.ToString() _
                        & ControlChars.CrLf & stkTrace.GetMethod().Name

        Finally

            If strMsg <> "" Then
                MessageBox.Show(strMsg, "口座登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

            ' Runs even after an exception, so focus always ends on the editor if there is one,
            ' otherwise on the grid.
            If m_curEditor IsNot Nothing Then
                Me.ActiveControl = m_curEditor
            Else
                Me.ActiveControl = Me.spdMaster
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Recomputes the editor's bounds from m_curRow and m_curCol. A rectangle whose Left or Top is
    ''' 0 or less is treated as off screen, and the editor is hidden, which saves its value. When
    ''' the cell is back in view and no editor exists, ShowEditor recreates it, so scrolling away
    ''' and back restores the editor.
    ''' </summary>
    Private Sub ResizeEditor()

        '******************************************************************************
        '　機能：入力用エディタの位置とサイズを調整
        '　備考：
        '******************************************************************************

        Dim rectCell As Rectangle
        rectCell = SpdComm.GetCellRectangle(Me.spdMaster, Me.spdMaster.ActiveSheet, m_curRow, m_curCol)

        ' Uses Or, so either edge at or below zero hides the editor.
        If rectCell.Left <= 0 Or rectCell.Top <= 0 Then
            HideEditor(True)
            Exit Sub
        End If

        ' Reached after an earlier scroll hid the editor and cleared m_curEditor.
        If m_curEditor Is Nothing Then
            ShowEditor(m_curRow, m_curCol)
            Exit Sub
        End If

        m_curEditor.Top = rectCell.Top + 2
        m_curEditor.Left = rectCell.Left + 2
        m_curEditor.Width = rectCell.Width - 4
        m_curEditor.Height = rectCell.Height - 4

    End Sub

    ''' <summary>
    ''' Chooses the editor for m_curRow and m_curCol. A locked cell, or any column outside 1 to 5,
    ''' gets none. The amount and fee columns get txtItiranNum with a range of minus to plus
    ''' C_TOKIN_MAX. The delete checkbox is edited by the grid itself.
    ''' </summary>
    Private Sub SetEditor()

        '******************************************************************************
        '　機能：現在の列に対応する入力用エディタを設定
        '　備考：
        '******************************************************************************

        If SpdComm.GetCellState_Editable(Me.spdMaster.ActiveSheet, m_curRow, m_curCol) = False Then
            m_curEditor = Nothing
            Exit Sub
        End If

        Select Case m_curCol

            Case enmCol.ToKin To enmCol.Tesuryo4
                Me.txtItiranNum.SetInputFields(7, 0, "")
                Me.txtItiranNum.orgMinValue = -C_TOKIN_MAX
                Me.txtItiranNum.orgMaxValue = C_TOKIN_MAX
                m_curEditor = Me.txtItiranNum

            Case Else
                m_curEditor = Nothing

        End Select

    End Sub

    ''' <summary>
    ''' Writes the editor's value back to the cell, moves focus to the grid, hides the editor and
    ''' clears m_curEditor. Each cell change, scroll-out, reload and save goes through here, so the
    ''' value is saved before the editor moves.
    ''' </summary>
    Private Sub HideEditor(Optional ByVal PI_SpdFocus As Boolean = True)

        '******************************************************************************
        '　機能：入力用エディタを非表示にする
        '　備考：
        '******************************************************************************

        Dim strMsg As String = ""

        Try

            If m_curEditor Is Nothing Then
                Exit Sub
            End If

            ' Must run before m_curEditor is cleared, because it reads the editor and m_curRow and
            ' m_curCol.
            CellUpdateFromEditor()

            ' Focus leaves the editor before Hide, so hiding the focused control cannot send focus
            ' to some other control.
            Me.ActiveControl = Me.spdMaster

            m_curEditor.Hide()

            ' Focus has already gone to the grid above, so PI_SpdFocus = False only skips this
            ' repeat.
            If PI_SpdFocus Then
                Me.ActiveControl = Me.spdMaster
            End If

            m_curEditor = Nothing

        Catch ex As Exception

            Dim stkTrace As StackFrame = New StackTrace().GetFrame(0)

            strMsg = ex.Message & ControlChars.CrLf _
                        & ControlChars.CrLf & stkTrace.GetMethod().ReflectedType.ToString() _
                        & ControlChars.CrLf & stkTrace.GetMethod().Name

        Finally

            If strMsg <> "" Then
                MessageBox.Show(strMsg, "口座登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Compares the editor with its cell. When they differ, it copies the text into the cell and
    ''' enters Add mode. After an amount change, the sheet is re-sorted ascending by amount, a blank
    ''' row is appended if the last row was edited, and m_curRow moves to the row holding the new
    ''' amount. Example, ignoring the blank row: in 10,000 / 30,000 / 9,999,999, changing row 0 to
    ''' 50,000 sorts to 30,000 / 50,000 / 9,999,999 and m_curRow becomes 1.
    ''' </summary>
    Private Sub CellUpdateFromEditor()

        '******************************************************************************
        '　機能：入力用エディタの内容を一覧のセルに反映
        '　備考：
        '******************************************************************************

        Dim strMsg As String = ""
        Dim blnChanged As Boolean = False

        Try

            If m_curEditor Is Nothing Then
                Exit Sub
            End If

            ' Moving focus to txtDummy and back makes the editor go through a focus loss before
            ' its Text is read.
            Me.ActiveControl = Me.txtDummy
            Me.ActiveControl = m_curEditor

            With Me.spdMaster.ActiveSheet

                If TypeOf m_curEditor Is GrapeCity.Win.Editors.GcComboBox Then

                    Dim cboEditor As GrapeCity.Win.Editors.GcComboBox = CType(m_curEditor, GrapeCity.Win.Editors.GcComboBox)

                    ' For a combo editor, the code from the selected item's Tag is kept in the
                    ' column to the left, and the display text goes in the current column. A
                    ' change is detected by the code.
                    If .Cells(m_curRow, m_curCol - 1).Text <> CStr(cboEditor.SelectedItem.Tag) Then
                        blnChanged = True
                        .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                        .Cells(m_curRow, m_curCol - 1).Text = CStr(cboEditor.SelectedItem.Tag)
                        SubChangeMode(MyMode.Add)
                    End If

                ElseIf TypeOf m_curEditor Is GrapeCity.Win.Editors.GcNumber Then

                    ' Commas are removed from the cell text before comparing, so "10,000" in the
                    ' cell equals "10000" from the editor and an unchanged amount does not count
                    ' as an edit.
                    If .Cells(m_curRow, m_curCol).Text.Replace(",", "") <> m_curEditor.Text Then
                        blnChanged = True
                        .Cells(m_curRow, m_curCol).Text = m_curEditor.Text
                        SubChangeMode(MyMode.Add)
                    End If

                Else

                    ' Plain text is compared with surrounding spaces trimmed, so adding or
                    ' removing spaces only does not mark the row changed.
                    If Trim(.Cells(m_curRow, m_curCol).Text) <> Trim(m_curEditor.Text) Then
                        blnChanged = True
                        .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                        SubChangeMode(MyMode.Add)
                    End If

                End If

                If blnChanged Then

                    Select Case m_curCol

                        Case enmCol.ToKin

                            '振込金額で並べ替え
                            Dim decToKin As Decimal = CDec(.Cells(m_curRow, enmCol.ToKin).Value)
                            Dim sortInfo(0) As FarPoint.Win.Spread.SortInfo
                            sortInfo(0) = New FarPoint.Win.Spread.SortInfo(enmCol.ToKin, True)
                            ' Sorts all rows and columns ascending by amount. FncErrCheck's
                            ' duplicate check relies on this order.
                            .SortRange(0, 0, .RowCount, .ColumnCount, True, sortInfo)

                            '最終行に入力された場合は新規行を追加
                            If m_curRow = .RowCount - 1 Then
                                ' Appending only when the edited row was last keeps one blank row
                                ' available for the next entry.
                                SpdAddRow(False)
                            End If

                            ' The first row with the amount wins. If two rows share it, the editor
                            ' goes to the upper one, and FncErrCheck rejects the pair at save
                            ' time.
                            For i As Integer = 0 To .RowCount - 1
                                If decToKin = CDec(.Cells(i, enmCol.ToKin).Value) Then
                                    m_curRow = i
                                    Exit For
                                End If
                            Next

                    End Select

                    SubChangeMode(MyMode.Add)

                End If

            End With

        Catch ex As Exception

            Dim stkTrace As StackFrame = New StackTrace().GetFrame(0)

            strMsg = ex.Message & ControlChars.CrLf _
                        & ControlChars.CrLf & stkTrace.GetMethod().ReflectedType.ToString() _
                        & ControlChars.CrLf & stkTrace.GetMethod().Name

        Finally

            If strMsg <> "" Then
                MessageBox.Show(strMsg, "口座登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Checked box: columns 1 to the last are locked and skipped, painted with the deleted-row
    ''' colour, the row header is marked, and Add mode is entered. Unchecked box: SetSpdCellLock
    ''' restores the edit state, including the lock of the upper-limit row.
    ''' </summary>
    Private Sub SetLineBackColor(ByVal PI_Row As Integer)

        '******************************************************************************
        '　機能：削除チェック時の行の背景色設定
        '　備考：
        '******************************************************************************

        Dim strMsg As String = ""

        Try

            With Me.spdMaster.ActiveSheet

                ' An empty checkbox value converts to False, so a new row counts as not deleted.
                If CBool(.Cells(PI_Row, enmCol.DelBtn).Value) Then

                    Call SpdComm.SetCellState(Me.spdMaster.ActiveSheet, PI_Row, 1, _
                                                PI_Row, .ColumnCount - 1, _
                                                SpdComm.genmCellState.UnEditable_Skip)

                    .Cells(PI_Row, 1, PI_Row, .ColumnCount - 1).BackColor = SpdComm.spdDeathRowBackColor
                    .RowHeader.Rows(PI_Row).BackColor = FK01.gcolorChangeRow

                    SubChangeMode(MyMode.Add)

                Else

                    ' A failure leaves its message in strMsg through the ByRef argument, and
                    ' Finally shows it.
                    If SetSpdCellLock(PI_Row, strMsg) < 0 Then
                        Exit Sub
                    End If

                End If

            End With

        Catch ex As Exception

            Dim stkTrace As StackFrame = New StackTrace().GetFrame(0)

            strMsg = ex.Message & ControlChars.CrLf _
                        & ControlChars.CrLf & stkTrace.GetMethod().ReflectedType.ToString() _
                        & ControlChars.CrLf & stkTrace.GetMethod().Name

        Finally

            If strMsg <> "" Then
                MessageBox.Show(strMsg, "口座登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Appends one row at the end with the checkbox, text and numeric styles and all four fees set
    ''' to 0, then applies SetSpdCellLock. With PI_IsJogen True, the amount is set to C_TOKIN_MAX
    ''' and the delete box is locked, which makes it the upper-limit row. Otherwise the amount stays
    ''' empty, and CDec later reads it as 0. Returns 0 or -255.
    ''' </summary>
    Private Function SpdAddRow(ByVal PI_IsJogen As Boolean) As Integer

        '******************************************************************************
        '　機能：一覧に新規行を追加
        '　備考：PI_IsJogen = True の場合は上限額の行
        '******************************************************************************

        Dim strMsg As String = ""

        SpdAddRow = -255

        Try

            With Me.spdMaster.ActiveSheet

                ' Adds at index RowCount, which is after the last row, so the new row is always
                ' RowCount - 1 afterwards.
                .AddRows(.RowCount, 1)

                Dim intRow As Integer = .RowCount - 1

                .Cells(intRow, enmCol.DelBtn).StyleName = C_STYLENAME_DELCHK
                ' The text style covers the whole row first. The specific numeric styles follow,
                ' because this range assignment would otherwise overwrite them.
                .Cells(intRow, enmCol.ToKin, intRow, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                .Cells(intRow, enmCol.ToKin).StyleName = C_STYLENAME_INTEGER
                .Cells(intRow, enmCol.Tesuryo1).StyleName = C_STYLENAME_INTEGER
                .Cells(intRow, enmCol.Tesuryo2).StyleName = C_STYLENAME_INTEGER
                .Cells(intRow, enmCol.Tesuryo3).StyleName = C_STYLENAME_INTEGER
                .Cells(intRow, enmCol.Tesuryo4).StyleName = C_STYLENAME_INTEGER

                If PI_IsJogen Then
                    .Cells(intRow, enmCol.ToKin).Value = C_TOKIN_MAX
                    .Cells(intRow, enmCol.DelBtn).Locked = True
                End If

                .Cells(intRow, enmCol.Tesuryo1).Value = 0
                .Cells(intRow, enmCol.Tesuryo2).Value = 0
                .Cells(intRow, enmCol.Tesuryo3).Value = 0
                .Cells(intRow, enmCol.Tesuryo4).Value = 0

                ' Runs after the amount is set, so an upper-limit row gets its amount cell locked
                ' here.
                If SetSpdCellLock(intRow, strMsg) < 0 Then
                    Exit Function
                End If

            End With

            SpdAddRow = 0

        Catch ex As Exception

            Dim stkTrace As StackFrame = New StackTrace().GetFrame(0)

            strMsg = ex.Message & ControlChars.CrLf _
                        & ControlChars.CrLf & stkTrace.GetMethod().ReflectedType.ToString() _
                        & ControlChars.CrLf & stkTrace.GetMethod().Name

        Finally

            If strMsg <> "" Then
                MessageBox.Show(strMsg, "口座登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

    End Function

    ''' <summary>
    ''' Shows help text for the grid column. PI_Row is not consulted, and unknown columns clear the
    ''' label.
    ''' </summary>
    Private Sub ShowSetumei(ByVal PI_Row As Integer, ByVal PI_Col As Integer)

        '******************************************************************************
        '　機能：項目説明文の表示
        '　備考：
        '******************************************************************************

        Select Case PI_Col

            Case enmCol.DelBtn
                Me.lblSetumei.Text = "【削除】この行を削除する場合はチェックをつけてください"

            Case enmCol.ToKin
                Me.lblSetumei.Text = "【振込金額】この行の振込手数料を適用する上限額を指定してください"

            Case enmCol.Tesuryo1, enmCol.Tesuryo2, enmCol.Tesuryo3, enmCol.Tesuryo4
                Me.lblSetumei.Text = "【振込料】各項目の振込手数料を入力してください"

            Case Else
                Me.lblSetumei.Text = ""

        End Select

    End Sub

    ''' <summary>
    ''' Shared Enter handler for the function keys, the account box and the editor. The editor falls
    ''' into Case Else and shows the help for the cell beneath it.
    ''' </summary>
    Private Sub btnF5_Enter(sender As Object, e As EventArgs) Handles btnF5.Enter, btnF6.Enter, btnF7.Enter, btnF8.Enter, btnF9.Enter, btnF10.Enter, btnF11.Enter, btnF12.Enter, txtItiranNum.Enter, txtKozaCd.Enter

        '******************************************************************************
        '　機能：フォーカス取得時の項目説明文の表示
        '　備考：
        '******************************************************************************

        Select Case CType(sender, Control).Name

            Case "btnF5"
                Me.lblSetumei.Text = "【登録】入力内容を保存します"

            Case "btnF6"
                Me.lblSetumei.Text = "【取消】入力内容を破棄して初期表示に戻ります"

            Case "btnF7"
                Me.lblSetumei.Text = ""

            Case "btnF8"
                Me.lblSetumei.Text = ""

            Case "btnF9"
                Me.lblSetumei.Text = ""

            Case "btnF10"
                Me.lblSetumei.Text = ""

            Case "btnF11"
                Me.lblSetumei.Text = ""

            Case "btnF12"
                Me.lblSetumei.Text = "【終了】入力/変更内容を破棄してこの画面を終了します"

            Case "txtKozaCd"
                Me.lblSetumei.Text = "【コード】振込手数料を追加、変更または削除する取引口座コードです。"

            Case Else
                ' -1 in either field means no cell is known, so the label is cleared.
                If m_curRow <> -1 AndAlso m_curCol <> -1 Then
                    ShowSetumei(m_curRow, m_curCol)
                Else
                    Me.lblSetumei.Text = ""
                End If

        End Select

    End Sub

    ''' <summary>
    ''' Marks Up and Down as not being input keys of the editor, so the editor does not handle them
    ''' as its own keys.
    ''' </summary>
    Private Sub cboItiranCombo_PreviewKeyDown(sender As Object, e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles txtItiranNum.PreviewKeyDown

        If e.KeyData = Keys.Up Or e.KeyData = Keys.Down Then
            e.IsInputKey = False
        End If

    End Sub

    ''' <summary>
    ''' Sends the editor's key presses, including its arrow-key event, through the same navigation
    ''' as the grid's, so moving between cells works the same from either control.
    ''' </summary>
    Private Sub txtJigyouCd_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtItiranNum.KeyDown, txtItiranNum.KeyDownArrow
        FncItiranKeyDown(sender, e)
    End Sub

    ''' <summary>
    ''' While a control whose name starts with txtItiran or cboItiran has focus, Tab goes to the
    ''' control after the grid in tab order instead of back to the grid. Mid(name, 1, 9) takes the
    ''' first nine characters, so "txtItiranNum" gives "txtItiran". Other keys go to the base
    ''' handling.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean

        If Mid(Me.ActiveControl.Name, 1, 9) = "txtItiran" Or Mid(Me.ActiveControl.Name, 1, 9) = "cboItiran" Then
            If keyData = Keys.Tab Then
                Me.SelectNextControl(Me.spdMaster, True, True, True, True)
                Return True
            End If
        End If

        Return MyBase.ProcessDialogKey(keyData)

    End Function

    ''' <summary>
    ''' Keyboard moves between cells for the grid and the editor. Plain Enter goes to the cell
    ''' chosen by SpdComm.SubSearchNextCell. Up and Down move one row. Left and Right move to the
    ''' nearest visible column. Home and End jump to the delete column or the last fee column. Each
    ''' move hides, and so saves, the current editor before showing the next one. Returns e.Handled.
    ''' </summary>
    Private Function FncItiranKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) As Boolean

        '******************************************************************************
        '　機能：一覧のキー制御
        '　備考：
        '******************************************************************************

        Dim intRow As Integer
        Dim intCol As Integer
        Dim strMsg As String = ""

        Try

            ' Keys are left alone while a drop-down is open. Exit Try still runs Finally.
            If CtlDef.GetCustomControlIsDroppedDown(sender) Then
                Exit Try
            End If

            Dim i As Integer

            Select Case e.KeyCode

                Case Keys.Enter

                    ' Keys with Ctrl, Alt or Shift are not handled, so the editor or grid
                    ' processes them normally.
                    If Not e.Control AndAlso Not e.Alt AndAlso Not e.Shift Then
                        e.Handled = True
                        HideEditor(True)
                        SpdComm.SubSearchNextCell(Me.spdMaster.ActiveSheet, m_curRow, m_curCol, intRow, intCol)
                        ShowEditor(intRow, intCol)
                    End If

                Case Keys.Up

                    If Not e.Control AndAlso Not e.Alt AndAlso Not e.Shift Then
                        ' On the top row, Up is not marked handled, so the control keeps its
                        ' default behaviour.
                        If m_curRow = 0 Then
                            Exit Try
                        End If
                        e.Handled = True
                        HideEditor(True)
                        intRow = m_curRow - 1
                        intCol = m_curCol
                        ShowEditor(intRow, intCol)
                    End If

                Case Keys.Down

                    If Not e.Control AndAlso Not e.Alt AndAlso Not e.Shift Then
                        ' On the last row, Down is likewise left unhandled.
                        If m_curRow = Me.spdMaster.ActiveSheet.RowCount - 1 Then
                            Exit Try
                        End If
                        e.Handled = True
                        HideEditor(True)
                        intRow = m_curRow + 1
                        intCol = m_curCol
                        ShowEditor(intRow, intCol)
                    End If

                Case Keys.Left

                    If Not e.Control AndAlso Not e.Alt AndAlso Not e.Shift Then
                        If m_curCol = 0 Then
                            Exit Try
                        End If
                        ' Left leaves the cell only when the caret is at position 0 with nothing
                        ' selected. Otherwise it just moves the caret inside the text.
                        If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                            Dim txtEditor As GrapeCity.Win.Editors.GcTextBox = CType(sender, GrapeCity.Win.Editors.GcTextBox)
                            If Not (txtEditor.SelectionStart = 0 And txtEditor.SelectionLength = 0) Then
                                Exit Try
                            End If
                        ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                            Dim numEditor As GrapeCity.Win.Editors.GcNumber = CType(sender, GrapeCity.Win.Editors.GcNumber)
                            If Not (numEditor.SelectionStart = 0 And numEditor.SelectionLength = 0) Then
                                Exit Try
                            End If
                        End If
                        e.Handled = True
                        HideEditor(True)
                        intRow = m_curRow
                        intCol = m_curCol
                        ' Searches back for a visible column. If none is found, intCol stays
                        ' m_curCol and the editor reopens in the same cell.
                        For i = m_curCol - 1 To 0 Step -1
                            If Me.spdMaster.ActiveSheet.Columns(i).Visible Then
                                intCol = i
                                Exit For
                            End If
                        Next
                        ShowEditor(intRow, intCol)
                    End If

                Case Keys.Right

                    If Not e.Control AndAlso Not e.Alt AndAlso Not e.Shift Then
                        If m_curCol = Me.spdMaster.ActiveSheet.ColumnCount - 1 Then
                            Exit Try
                        End If
                        If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                            Dim txtEditor As GrapeCity.Win.Editors.GcTextBox = CType(sender, GrapeCity.Win.Editors.GcTextBox)
                            ' Right leaves only when the caret is after the last character.
                            ' Example: in "12345", caret at 5 moves to the next column; caret at 2
                            ' only moves the caret.
                            If Not (txtEditor.SelectionStart = txtEditor.Text.Length And txtEditor.SelectionLength = 0) Then
                                Exit Try
                            End If
                        ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                            Dim numEditor As GrapeCity.Win.Editors.GcNumber = CType(sender, GrapeCity.Win.Editors.GcNumber)
                            If Not (numEditor.SelectionStart = numEditor.Text.Length And numEditor.SelectionLength = 0) Then
                                Exit Try
                            End If
                        End If
                        e.Handled = True
                        HideEditor(True)
                        intRow = m_curRow
                        intCol = m_curCol
                        ' Searches forward for the first visible column after the current one.
                        For i = m_curCol + 1 To Me.spdMaster.ActiveSheet.Columns.Count - 1
                            If Me.spdMaster.ActiveSheet.Columns(i).Visible Then
                                intCol = i
                                Exit For
                            End If
                        Next
                        ShowEditor(intRow, intCol)
                    End If

                Case Keys.Home

                    If Not e.Control AndAlso Not e.Alt AndAlso Not e.Shift Then
                        If m_curCol = 0 Then
                            Exit Try
                        End If
                        If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                            Dim txtEditor As GrapeCity.Win.Editors.GcTextBox = CType(sender, GrapeCity.Win.Editors.GcTextBox)
                            If Not (txtEditor.SelectionStart = 0 And txtEditor.SelectionLength = 0) Then
                                Exit Try
                            End If
                        ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                            Dim numEditor As GrapeCity.Win.Editors.GcNumber = CType(sender, GrapeCity.Win.Editors.GcNumber)
                            If Not (numEditor.SelectionStart = 0 And numEditor.SelectionLength = 0) Then
                                Exit Try
                            End If
                        End If
                        e.Handled = True
                        HideEditor(True)
                        intRow = m_curRow
                        ' Home goes to the delete column, which has no editor, so focus ends on
                        ' the grid.
                        intCol = enmCol.DelBtn
                        ShowEditor(intRow, intCol)
                    End If

                Case Keys.End

                    If Not e.Control AndAlso Not e.Alt AndAlso Not e.Shift Then
                        If m_curCol = Me.spdMaster.ActiveSheet.ColumnCount - 1 Then
                            Exit Try
                        End If
                        If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                            Dim txtEditor As GrapeCity.Win.Editors.GcTextBox = CType(sender, GrapeCity.Win.Editors.GcTextBox)
                            If Not (txtEditor.SelectionStart = txtEditor.Text.Length And txtEditor.SelectionLength = 0) Then
                                Exit Try
                            End If
                        ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                            Dim numEditor As GrapeCity.Win.Editors.GcNumber = CType(sender, GrapeCity.Win.Editors.GcNumber)
                            If Not (numEditor.SelectionStart = numEditor.Text.Length And numEditor.SelectionLength = 0) Then
                                Exit Try
                            End If
                        End If
                        e.Handled = True
                        HideEditor(True)
                        intRow = m_curRow
                        ' End goes straight to the last fee column.
                        intCol = enmCol.Tesuryo4
                        ShowEditor(intRow, intCol)
                    End If

            End Select

        Catch ex As Exception

            Dim stkTrace As StackFrame = New StackTrace().GetFrame(0)

            strMsg = ex.Message & ControlChars.CrLf _
                        & ControlChars.CrLf & stkTrace.GetMethod().ReflectedType.ToString() _
                        & ControlChars.CrLf & stkTrace.GetMethod().Name

        Finally

            If strMsg <> "" Then
                MessageBox.Show(strMsg, "口座登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

        Return e.Handled

    End Function

#End Region

#Region "一覧表示"

    ''' <summary>
    ''' Reads the rows for txtKozaCd into m_FuriTesuryoData, rebuilds the grid from them and appends
    ''' a blank entry row. An account with no rows gets an upper-limit row (C_TOKIN_MAX, fees 0)
    ''' plus the blank row. Example: 3 stored rows give 4 grid rows, and 0 stored rows give 2. The
    ''' form is disabled with a wait cursor and progress animation while this runs. Returns 0 on
    ''' success, -255 otherwise.
    ''' </summary>
    Private Function FncShowItiran() As Integer

        '******************************************************************************
        '　機能：一覧の表示
        '　備考：
        '******************************************************************************

        Dim strMsg As String = ""

        FncShowItiran = -255

        Try

            Me.lblSetumei.Text = ""

            ' マウスポインタを待機中に
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            Call Ani_ProgressRev1.StartDsp()

            ' A failed read switches to InitErr and returns. strMsg carries the read's message to
            ' Finally.
            If MDL_M24_Main.m_clsFuriTesuryo.GetFuriTesuryo(Me.m_FuriTesuryoData, _
                                                            strMsg, _
                                                            Me.txtKozaCd.Text.Trim()) < 0 Then
                SubChangeMode(MyMode.InitErr)
                Exit Function
            End If

            With Me.spdMaster.ActiveSheet

                ' Clearing to 0 first drops every old row, so no value, style or lock from the
                ' previous rows carries over.
                .RowCount = 0
                .RowCount = Me.m_FuriTesuryoData.Count

                If .RowCount > 0 Then

                    ' Ranges are styled as SpdAddRow does: text over all data columns first, then
                    ' numeric over amount and fees.
                    .Cells(0, enmCol.DelBtn, .RowCount - 1, enmCol.DelBtn).StyleName = C_STYLENAME_DELCHK
                    .Cells(0, enmCol.ToKin, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                    .Cells(0, enmCol.ToKin, .RowCount - 1, enmCol.ToKin).StyleName = C_STYLENAME_INTEGER
                    .Cells(0, enmCol.Tesuryo1, .RowCount - 1, enmCol.Tesuryo4).StyleName = C_STYLENAME_INTEGER

                    For i As Integer = 0 To Me.m_FuriTesuryoData.Count - 1

                        ' The stored upper-limit row cannot be marked for deletion.
                        If Me.m_FuriTesuryoData(i).TO_KIN = C_TOKIN_MAX Then
                            .Cells(i, enmCol.DelBtn).Locked = True
                        End If

                        .Cells(i, enmCol.ToKin).Value = Me.m_FuriTesuryoData(i).TO_KIN
                        .Cells(i, enmCol.Tesuryo1).Value = Me.m_FuriTesuryoData(i).TESURYO_1
                        .Cells(i, enmCol.Tesuryo2).Value = Me.m_FuriTesuryoData(i).TESURYO_2
                        .Cells(i, enmCol.Tesuryo3).Value = Me.m_FuriTesuryoData(i).TESURYO_3
                        .Cells(i, enmCol.Tesuryo4).Value = Me.m_FuriTesuryoData(i).TESURYO_4

                        ' Applied per row after the amount is set, so the upper-limit row also
                        ' gets its amount cell locked.
                        If SetSpdCellLock(i, strMsg) < 0 Then
                            Exit Function
                        End If

                    Next

                    ' Adds the trailing blank entry row.
                    If SpdAddRow(False) < 0 Then
                        Exit Function
                    End If

                Else

                    ' An empty account starts with the upper-limit row, so a table always has one
                    ' row at C_TOKIN_MAX once saved.
                    If SpdAddRow(True) < 0 Then
                        Exit Function
                    End If

                    If SpdAddRow(False) < 0 Then
                        Exit Function
                    End If

                End If

            End With

            ' Makes row 0's amount cell active and scrolls it into view.
            Me.spdMaster.ActiveSheet.SetActiveCell(0, 1)
            Me.spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, _
                                            FarPoint.Win.Spread.HorizontalPosition.Nearest)
            Me.spdMaster.ActiveSheet.SetActiveCell(0, 1)

            '画面ステータスを変更（初期表示）
            SubChangeMode(MyMode.Init)

            FncShowItiran = 0

        Catch ex As Exception

            Dim stkTrace As StackFrame = New StackTrace().GetFrame(0)

            strMsg = ex.Message & ControlChars.CrLf _
                        & ControlChars.CrLf & stkTrace.GetMethod().ReflectedType.ToString() _
                        & ControlChars.CrLf & stkTrace.GetMethod().Name

        Finally

            If strMsg <> "" Then
                MessageBox.Show(strMsg, "口座登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

            ' Runs in every case, so an early exit above cannot leave the form disabled.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Call Ani_ProgressRev1.EndDsp()

        End Try

    End Function

#End Region

#Region "F7～F10ボタン　処理呼び出し"

    ''' <summary>
    ''' Save. It writes the open editor into the grid, logs the action, disables the form, runs
    ''' FncErrCheck and, on success, starts bgWorkerKousin. Once the worker starts, re-enabling the
    ''' form is left to RunWorkerCompleted; otherwise Finally here does it.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()

        '******************************************************************************
        '　機能：登録処理
        '　戻値：
        '　機能：
        '　備考：
        '******************************************************************************
        Dim strMsg As String = ""
        Dim intRet As Integer

        Dim bln_IsBGStart As Boolean = False

        Try

            ' The editor's value must reach the grid before the check and the save read the cells.
            Call Me.HideEditor(True)

            '操作ログ書き込み
            Call FK01.FK01_WriteOpeLog("登録", "振込料の設定, 口座コード: " & Me.txtKozaCd.Text & ", 口座名: " & Me.lblKozaNm.Text)

            lblSetumei.Text = ""

            ' マウスポインタを待機中に
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            Call Ani_ProgressRev1.StartDsp()


            'エラーチェック
            intRet = FncErrCheck()

            ' FncErrCheck has already shown its own messages and, for a duplicate, placed the
            ' editor on the offending cell.
            If intRet < 0 Then
                Exit Sub
            End If

            ' Set before RunWorkerAsync, so that even if the start throws, Finally leaves the form
            ' for RunWorkerCompleted to restore.
            bln_IsBGStart = True
            bgWorkerKousin.RunWorkerAsync()


        Catch ex As Exception

            Dim stkTrace As StackFrame = New StackTrace().GetFrame(0)

            strMsg = ex.Message & ControlChars.CrLf _
                        & ControlChars.CrLf & stkTrace.GetMethod().ReflectedType.ToString() _
                        & ControlChars.CrLf & stkTrace.GetMethod().Name

        Finally

            If strMsg <> "" Then
                MessageBox.Show(strMsg, "口座登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

            If bln_IsBGStart = False Then
                Me.Enabled = True
                Me.Cursor = Cursors.Default
                Call Ani_ProgressRev1.EndDsp()
            End If

        End Try

    End Sub

    ''' <summary>
    ''' F6ボタン押下（入力内容を破棄して初期表示状態に戻る）
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF6Syori()

        '******************************************************************************
        '　機能：入力内容を破棄して初期表示状態に戻す処理
        '　備考：
        '******************************************************************************

        Dim strMsg As String = ""

        ' Discards edits by re-reading the account's rows and rebuilding the grid the way
        ' FncShowItiran does, after re-applying the grid settings and named styles. It then opens
        ' the editor at row 0, column 1 and returns to Init. A failed read returns here with the
        ' grid unchanged and the message shown by Finally.
        Try

            ' The open editor is saved into the grid first, and the reload below then replaces it.
            Call Me.HideEditor(True)

            With Me.spdMaster.ActiveSheet

            End With

            '入力されている内容を破棄
            If MDL_M24_Main.m_clsFuriTesuryo.GetFuriTesuryo(Me.m_FuriTesuryoData, _
                                                            strMsg, _
                                                            txtKozaCd.Text) < 0 Then

                Exit Sub
            End If

            With Me.spdMaster.ActiveSheet

                ' Existing rows are reused, so the loop below restyles each one and resets its
                ' delete box to False.
                .RowCount = Me.m_FuriTesuryoData.Count

                If .RowCount > 0 Then

                    '再度一覧の設定
                    '一覧の設定
                    Me.spdMaster.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always
                    Call SpdComm.SetFocusIndicator(Me.spdMaster)
                    Call SpdComm.ChangeInputmap(Me.spdMaster)

                    With Me.spdMaster

                        'セルの選択は1つのみ
                        .SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None

                        'Sheet1
                        With .ActiveSheet

                            '参照形式をR1C1形式に設定
                            .ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1

                            'セルの選択
                            With .Models.Selection

                                .SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
                                .SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell

                            End With

                            '通常モード
                            .OperationMode = FarPoint.Win.Spread.OperationMode.Normal

                        End With

                        ''スタイル設定
                        Dim intRtn As Integer = -1
                        intRtn = SpdComm.AddNamedStyle_CheckBox(Me.spdMaster, _
                                                                C_STYLENAME_DELCHK, _
                                                                strMsg, False, _
                                                                FarPoint.Win.Spread.CellHorizontalAlignment.Center, _
                                                                FarPoint.Win.Spread.CellVerticalAlignment.Center)
                        If intRtn <> 0 Then
                            Exit Sub
                        End If

                        intRtn = SpdComm.AddNamedStyle_Text(Me.spdMaster, _
                                                            C_STYLENAME_TEXT, _
                                                            strMsg, 255, True, _
                                                            FarPoint.Win.Spread.CellHorizontalAlignment.Left, _
                                                            FarPoint.Win.Spread.CellVerticalAlignment.Center)
                        If intRtn <> 0 Then
                            Exit Sub
                        End If

                        intRtn = SpdComm.AddNamedStyle_Currency(Me.spdMaster, _
                                                                                C_STYLENAME_INTEGER, _
                                                                                0, 0, C_TOKIN_MAX, _
                                                                                True, strMsg, _
                                                                                True, True, True, _
                                                                                FarPoint.Win.Spread.CellHorizontalAlignment.Right, _
                                                                                FarPoint.Win.Spread.CellVerticalAlignment.Center, _
                                                                                FarPoint.Win.Spread.CellType.LeadingZero.UseRegional)
                        If intRtn <> 0 Then
                            Exit Sub
                        End If

                    End With

                    ' Six columns, one for each enmCol member.
                    .ColumnCount = 6

                    For i As Integer = 0 To Me.m_FuriTesuryoData.Count - 1

                        .Cells(i, enmCol.DelBtn).StyleName = C_STYLENAME_DELCHK
                        .Cells(i, enmCol.DelBtn).Value = False
                        .Cells(i, enmCol.ToKin, i, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                        .Cells(i, enmCol.ToKin).StyleName = C_STYLENAME_INTEGER
                        .Cells(i, enmCol.Tesuryo1).StyleName = C_STYLENAME_INTEGER
                        .Cells(i, enmCol.Tesuryo2).StyleName = C_STYLENAME_INTEGER
                        .Cells(i, enmCol.Tesuryo3).StyleName = C_STYLENAME_INTEGER
                        .Cells(i, enmCol.Tesuryo4).StyleName = C_STYLENAME_INTEGER

                        If Me.m_FuriTesuryoData(i).TO_KIN = C_TOKIN_MAX Then
                            .Cells(i, enmCol.DelBtn).Locked = True
                        End If

                        .Cells(i, enmCol.ToKin).Value = Me.m_FuriTesuryoData(i).TO_KIN
                        .Cells(i, enmCol.Tesuryo1).Value = Me.m_FuriTesuryoData(i).TESURYO_1
                        .Cells(i, enmCol.Tesuryo2).Value = Me.m_FuriTesuryoData(i).TESURYO_2
                        .Cells(i, enmCol.Tesuryo3).Value = Me.m_FuriTesuryoData(i).TESURYO_3
                        .Cells(i, enmCol.Tesuryo4).Value = Me.m_FuriTesuryoData(i).TESURYO_4
                        If SetSpdCellLock(i, strMsg) < 0 Then
                            Exit Sub
                        End If

                    Next

                    If SpdAddRow(False) < 0 Then
                        Exit Sub
                    End If

                Else

                    ' Clears the rows before adding the upper-limit and blank rows, so an account
                    ' with nothing stored ends with exactly two rows.
                    Me.spdMaster.ActiveSheet.RowCount = 0
                    If SpdAddRow(True) < 0 Then
                        Exit Sub
                    End If

                    If SpdAddRow(False) < 0 Then
                        Exit Sub
                    End If

                End If

            End With

            Me.spdMaster.ActiveSheet.SetActiveCell(0, 1)
            Me.spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, _
                                            FarPoint.Win.Spread.HorizontalPosition.Nearest)

            ' For an empty account, row 0 is the upper-limit row and its amount cell is locked, so
            ' no editor opens and focus stays on the grid.
            Call ShowEditor(0, 1)

            '画面ステータスを変更（初期表示）
            SubChangeMode(MyMode.Init)


        Catch ex As Exception

            Dim stkTrace As StackFrame = New StackTrace().GetFrame(0)

            strMsg = ex.Message & ControlChars.CrLf _
                        & ControlChars.CrLf & stkTrace.GetMethod().ReflectedType.ToString() _
                        & ControlChars.CrLf & stkTrace.GetMethod().Name

        Finally

            ' Restores the form, cursor and animation whatever path was taken above.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Call Ani_ProgressRev1.EndDsp()

            If strMsg <> "" Then
                MessageBox.Show(strMsg, "口座登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' F7 to F11 do nothing on this form. Init and Add keep those keys out of use.
    ''' </summary>
    Protected Overrides Sub SubF7Syori()

        '******************************************************************************
        '　機能：F7押下処理
        '　備考：
        '******************************************************************************

    End Sub

    Protected Overrides Sub SubF8Syori()

        '******************************************************************************
        '　機能：F8押下処理
        '　備考：
        '******************************************************************************

    End Sub

    Protected Overrides Sub SubF9Syori()

        '******************************************************************************
        '　機能：F9押下処理
        '　備考：
        '******************************************************************************

    End Sub

    Protected Overrides Sub SubF10Syori()

        '******************************************************************************
        '　機能：F10押下処理
        '　備考：
        '******************************************************************************

    End Sub

    Protected Overrides Sub SubF11Syori()

        '******************************************************************************
        '　機能：F11押下処理
        '　備考：
        '******************************************************************************

    End Sub

#End Region

#Region "エラーチェック"

    ''' <summary>
    ''' エラーチェック
    ''' </summary>
    Private Function FncErrCheck() As Integer

        ' Checks before saving: the account code must not be blank, no two rows not marked for
        ' deletion may share an amount, and the user must agree that existing payment slips are
        ' not recalculated. Returns 0 to go ahead, -255 otherwise. On a duplicate, intRow and
        ' intCol point at the amount cell, and Finally opens the editor there before showing the
        ' message.
        Dim strMsg As String = ""

        ' -1 means there is no cell to move the editor to.
        Dim intRow As Integer = -1
        Dim intCol As Integer = -1

        FncErrCheck = -255

        Try

            '--------------------------------------------------------------------------------
            '必須入力項目入力チェック
            '--------------------------------------------------------------------------------


            '取引口座コード
            If Trim(Me.txtKozaCd.Text) = "" Then

                strMsg = "取引口座コードを入力して下さい。"

                Me.ActiveControl = Me.txtKozaCd

                Exit Function

            End If

            With Me.spdMaster.ActiveSheet

                ' Each row is compared only with the next row not marked for deletion. This finds
                ' duplicates because every amount edit re-sorts the grid, so equal amounts sit next
                ' to each other. Example:
                ' 10,000 / 10,000 / 9,999,999 stops at row 0. The last pair includes the blank
                ' entry row, whose empty amount reads as 0.
                For i As Integer = 0 To .RowCount - 2

                    '重複がないか調査
                    If CBool(.Cells(i, enmCol.DelBtn).Value) = False Then
                    Dim j As Integer = i + 1
                    ' Skips rows marked for deletion but stops at the last row. Example: 10,000 /
                    ' 10,000 (marked) / 20,000 compares row 0 with row 2 and passes.
                    Do While j < .RowCount - 1 AndAlso CBool(.Cells(j, enmCol.DelBtn).Value)
                        j += 1
                    Loop
                    If CDec(.Cells(i, enmCol.ToKin).Value) = CDec(.Cells(j, enmCol.ToKin).Value) Then
                        strMsg = "同じ振込金額は１行しか設定できません"
                        intRow = i
                        intCol = enmCol.ToKin
                        Exit Function
                    End If
                    End If

                Next

            End With

            ' Answering No, the default button, cancels the save with focus on the account code,
            ' and nothing is written.
            If DialogResult.Yes <> MessageBox.Show("既に作成済みの支払伝票の振込手数料は再計算されません。" & vbCrLf & _
                                                        "必要に応じて支払伝票を修正してください。" & vbCrLf & _
                                                        "このまま続行してもよろしいですか？", _
                                                    "口座登録", MessageBoxButtons.YesNo, _
                                                        MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) Then

                Me.ActiveControl = Me.txtKozaCd
                Exit Function

            End If

            FncErrCheck = 0

        Catch ex As Exception

            Dim stkTrace As StackFrame = New StackTrace().GetFrame(0)

            strMsg = ex.Message & ControlChars.CrLf _
                        & ControlChars.CrLf & stkTrace.GetMethod().ReflectedType.ToString() _
                        & ControlChars.CrLf & stkTrace.GetMethod().Name

        Finally

            ' Re-enables the form, which SubF5Syori disabled, so the editor can take focus and the
            ' message can be answered. strMsg is then cleared so the second MessageBox does not
            ' repeat it.
            If intRow <> -1 And intCol <> -1 Then

                Me.Enabled = True

                Me.ActiveControl = Me.spdMaster
                Call ShowEditor(intRow, intCol)

                If strMsg <> "" Then
                    MessageBox.Show(strMsg, "口座登録", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    strMsg = ""
                End If

            End If

            If strMsg <> "" Then
                MessageBox.Show(strMsg, "口座登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

    End Function

#End Region

#Region "更新処理"

    ''' <summary>
    ''' 振込料 更新処理
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function KousinFuritesuryo() As Integer

        ' Builds one record for each grid row except the last, skipping rows whose delete box is
        ' checked. Each record takes the account code from txtKozaCd, the amount and four fees
        ' through CDec, and KousinSiji from m_mode (Add becomes Add, Edit becomes Upd).
        ' FuriTesuryoWriteList then writes the list. This runs on the UI thread because the worker
        ' invokes it. Returns 0 or -255.
        Dim strErrMsg As String = ""

        Dim ColVal_Tesuryo As New List(Of CLS_M25_FuriTesuryo.gtypFuriTesuryo) 'DB登録データ

        Dim ColData As CLS_M25_FuriTesuryo.gtypFuriTesuryo

        KousinFuritesuryo = -255

        Try

            Dim sv As FarPoint.Win.Spread.SheetView

            sv = Me.spdMaster.ActiveSheet

            ' The last grid row is excluded from saving; SpdAddRow(False) appends the blank entry
            ' row at the end.
            For i As Integer = 0 To sv.RowCount - 2

                If CBool(sv.Cells(i, enmCol.DelBtn).Value) = True Then
                    Continue For
                Else
                    ColData.Initialize()
                    'プライマリキー
                    ColData.KOZA_CD = txtKozaCd.Text
                    ' Empty cells convert to 0, so an untouched fee is stored as 0.
                    ColData.TO_KIN = CDec(sv.Cells(i, enmCol.ToKin).Value)
                    ColData.TESURYO_1 = CDec(sv.Cells(i, enmCol.Tesuryo1).Value)
                    ColData.TESURYO_2 = CDec(sv.Cells(i, enmCol.Tesuryo2).Value)
                    ColData.TESURYO_3 = CDec(sv.Cells(i, enmCol.Tesuryo3).Value)
                    ColData.TESURYO_4 = CDec(sv.Cells(i, enmCol.Tesuryo4).Value)

                    If m_mode = MyMode.Add Then
                        ColData.KousinSiji = MstDef.defKousin.Add
                    ElseIf m_mode = MyMode.Edit Then
                        ColData.KousinSiji = MstDef.defKousin.Upd
                    End If
                    ColVal_Tesuryo.Add(ColData)
                End If
            Next

            '------------------------------------------------------------
            'テーブル更新
            '------------------------------------------------------------
            If FuriTesuryoWriteList(ColVal_Tesuryo, strErrMsg) < 0 Then
                Exit Function
            End If

            KousinFuritesuryo = 0

        Catch ex As Exception

            Dim stkTrace As StackFrame = New StackTrace().GetFrame(0)

            strErrMsg = ex.Message & ControlChars.CrLf _
                        & ControlChars.CrLf & stkTrace.GetMethod().ReflectedType.ToString() _
                        & ControlChars.CrLf & stkTrace.GetMethod().Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "口座登録", _
                                                MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Function

#End Region

#Region "個別手数料／トランザクション"

    ''' <summary>
    ''' リストの内容に従い、テーブルを更新
    ''' </summary>
    ''' <param name="PI_WriteData">更新するデータ</param>
    ''' <returns>処理結果</returns>
    ''' <remarks></remarks>
    Private Function FuriTesuryoWriteList(ByRef PI_WriteData As List(Of CLS_M25_FuriTesuryo.gtypFuriTesuryo), _
                                         ByRef PO_ErrMsg As String) As Integer

        ' Writes the records in one transaction. When the first record's KousinSiji is Add, it
        ' deletes every stored row for txtKozaCd and inserts each record in list order. Any
        ' failure or exception rolls back in Finally. A Nothing or empty list returns 0 without
        ' opening a transaction.
        Dim wflgBeginTrans As Boolean

        FuriTesuryoWriteList = -255

        Try

            PO_ErrMsg = ""

            If PI_WriteData Is Nothing Then
                FuriTesuryoWriteList = 0
                Exit Function
            ElseIf PI_WriteData.Count = 0 Then
                FuriTesuryoWriteList = 0
                Exit Function
            End If

            'トランザクション開始
            If MDL_M24_Main.m_clsFuriTesuryo.m_Com01.BeginTrans() <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Function
            End If
            ' Records that a transaction is open, so Finally knows whether to roll back.
            wflgBeginTrans = True

            Dim i As Integer
            ' Only the first record's flag picks the action. KousinFuritesuryo gives every record
            ' the same flag. Any flag other than Add commits without writing.
            Select Case PI_WriteData(0).KousinSiji

                Case MstDef.defKousin.Add

                    '選択された口座コードをキーに所属する口座個別一覧を DB から削除する
                    If MDL_M24_Main.m_clsFuriTesuryo.FncDelete(Me.txtKozaCd.Text, False, PO_ErrMsg) < 0 Then
                        Exit Function
                    End If

                    For i = 0 To PI_WriteData.Count - 1

                        '一覧で指定された行（個別手数料）を追加する
                        Dim ColVal_Tesuryo As CLS_M25_FuriTesuryo.gtypFuriTesuryo
                        ColVal_Tesuryo = PI_WriteData(i)
                        If MDL_M24_Main.m_clsFuriTesuryo.FncInsert(ColVal_Tesuryo, _
                                                                    False, PO_ErrMsg) <> 0 Then
                            Exit Function
                        End If

                    Next

            End Select

            ' Clearing the flag after commit keeps Finally from rolling back a finished
            ' transaction.
            MDL_M24_Main.m_clsFuriTesuryo.m_Com01.Commit()
            wflgBeginTrans = False

            FuriTesuryoWriteList = 0

        Catch ex As Exception

            Dim stkTrace As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & ControlChars.CrLf _
                        & ControlChars.CrLf & stkTrace.GetMethod().ReflectedType.ToString() _
                        & ControlChars.CrLf & stkTrace.GetMethod().Name

        Finally

            ' The return value is still -255 whenever some step failed or threw before the commit.
            If FuriTesuryoWriteList <> 0 And wflgBeginTrans = True Then

                'トランザクション破棄
                MDL_M24_Main.m_clsFuriTesuryo.m_Com01.RollBack()
                wflgBeginTrans = False

            End If

        End Try

    End Function

#End Region

#Region "BackgroundWorker（登録処理）"

    ''' <summary>
    ''' DoWork
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub bgWorkerKousin_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerKousin.DoWork

        ' Runs on the worker thread but immediately invokes KousinFuritesuryo on the UI thread
        ' through Me.Invoke, because that method reads grid cells and text boxes. The worker only
        ' waits. The returned value becomes e.Result for RunWorkerCompleted.
        Dim strMsg As String = ""

        Try

            ' Preset to -255, so an exception before the assignment reports failure.
            e.Result = -255

            Dim intRtn As Integer = -255

            'データ更新処理
            intRtn = CInt(Me.Invoke(New Func(Of Integer)(AddressOf KousinFuritesuryo)))

            e.Result = intRtn

        Catch ex As Exception

            Dim stkTrace As StackFrame = New StackTrace().GetFrame(0)

            strMsg = ex.Message & ControlChars.CrLf _
                        & ControlChars.CrLf & stkTrace.GetMethod().ReflectedType.ToString() _
                        & ControlChars.CrLf & stkTrace.GetMethod().Name

        Finally

            If strMsg <> "" Then
                MessageBox.Show(strMsg, "口座登録", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' ProgressChanged
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub bgWorkerKousin_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkerKousin.ProgressChanged

    End Sub

    ''' <summary>
    ''' RunWorkerCompleted
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub bgWorkerKousin_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerKousin.RunWorkerCompleted

        ' A result of -255 sends the user to the top screen through FK01_FncToTopGamenEx. Any
        ' other result reloads the grid from the database and returns to Init. Finally then
        ' re-enables the form that SubF5Syori left disabled.
        Dim strMsg As String = ""

        Try

            If CInt(e.Result) = -255 Then
                'エラー
                'ToTop画面へ遷移
                Call FK01.FK01_FncToTopGamenEx(Me.Handle, strMsg)

            Else

                '一覧をリロード
                FncShowItiran()

                '画面ステータスを変更（初期表示）
                SubChangeMode(MyMode.Init)

            End If

        Catch ex As Exception

            Dim stkTrace As StackFrame = New StackTrace().GetFrame(0)

            strMsg = ex.Message & ControlChars.CrLf _
                        & ControlChars.CrLf & stkTrace.GetMethod().ReflectedType.ToString() _
                        & ControlChars.CrLf & stkTrace.GetMethod().Name

        Finally

            ' Restores the form, cursor and animation that SubF5Syori left for this handler once
            ' the worker had started.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Call Me.Ani_ProgressRev1.EndDsp()

            If strMsg <> "" Then
                MessageBox.Show(strMsg, "口座登録", _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

#End Region

End Class
