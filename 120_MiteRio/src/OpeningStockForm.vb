' Runs the opening-stock entry screen. The user gives a required warehouse code and, optionally,
' an item code and a "registered only" filter, then presses Show or F1, and bgWorkerHyoji loads
' the matching rows into the spdMaster grid. Quantity cells are edited through one floating number
' editor (txtItiranNum): ShowEditor places it over the active cell, and HideEditor writes it back
' through CellUpdateFromEditor, which marks the row in the hidden HenkoFlg column. F5 runs
' bgWorkerKousin, which sends only the marked rows to StockDataAccess.Write_R31_SOUKO_HIN and then
' clears the grid. SubChangeMode switches between the MyMode states and decides which inputs and
' function buttons can be used, and btnF5.Enabled is checked as the "unsaved edits" signal before
' reloading, cancelling or closing.
Option Explicit On

Imports FarPoint.Win.Spread
Imports System.ComponentModel

''' <summary>
''' 開始在庫登録
''' </summary>
''' <remarks></remarks>
Public Class OpeningStockForm
    Inherits FRM_COM01_001

    ''' <summary>
    ''' FormのMode
    ''' </summary>
    ''' <remarks></remarks>
    Private Enum MyMode As Integer
        ''' <summary>
        ''' InitErr hides the input panel and puts F5 to F11 out of use. Init opens the search
        ''' fields and enables only F7 and F10. Kakutei locks the search fields after a listing and
        ''' enables F6 and F10. KakuteiChangeed only turns F5 on and leaves the rest as Kakutei set
        ''' it.
        ''' </summary>
        InitErr
        Init
        Kakutei
        KakuteiChangeed
    End Enum

    ''' <summary>スプレッドの列定義</summary>
    Public Enum enmCol As Integer
        ''' <summary>
        ''' The order of these members is the grid's column order. Column 0 holds the row's change
        ''' flag: CellUpdateFromEditor writes "1" here, DbKousin sends only rows whose flag converts
        ''' to 1, and SetSpdDefine hides the column.
        ''' </summary>
        HenkoFlg = 0
        HinCd
        HinNm
        HinBnrNm1
        ''' <summary>
        ''' SUR, JUR and StKaznKinNuki are the only columns SetEditor gives an editor. HinCd through
        ''' HinBnrNm1 are locked and skipped by SetSpdCellLock.
        ''' </summary>
        StKaznSur
        StKaznJur
        StKaznKinNuki

        ''' <summary>
        ''' Cnter must stay last, because SetSpdDefine sets ColumnCount to Cnter + 1 (8), and the
        ''' hidden-column setup also uses it.
        ''' </summary>
        Cnter            'カウンタ

    End Enum
    'スタイル名
    Private Const C_STYLENAME_TEXT As String = "styText"        'テキスト
    ''' <summary>
    ''' These named styles are registered once in SetSpdDefine and then applied per column after
    ''' each load: text for every column from 1 on, and then number styles on the three quantity
    ''' columns.
    ''' </summary>
    Private Const C_STYLENAME_INTEGER As String = "styNum"      '整数
    Private Const C_STYLENAME_SUR As String = "stySur"          '数量
    Private Const C_STYLENAME_JUR As String = "styJur"          '重量

    ''' <summary>
    ''' Written only when the item lookup in txtHinCd_Validating succeeds. FncShowItiran reads it to
    ''' refuse a listing for a lot item.
    ''' </summary>
    Private m_hin_LotFl As FKDef.genmLotFl = Nothing         '商品.ロット品フラグ

    ''' <summary>
    ''' Row and column of the cell that the editor belongs to. ShowEditor sets them, and
    ''' ResizeEditor, SetEditor, CellUpdateFromEditor and the key navigation all read them.
    ''' </summary>
    Private m_curRow As Integer
    Private m_curCol As Integer

    ''' <summary>
    ''' The editor shown over the current cell, or Nothing when the active cell is not editable or
    ''' no cell is being edited. SetEditor chooses it, and HideEditor clears it after writing its
    ''' value back.
    ''' </summary>
    Private m_curEditor As Control
    ''' <summary>
    ''' True when ResizeEditor hid the editor because its cell scrolled out of view.
    ''' spdMaster_TopChange then keeps calling ResizeEditor, which can show the editor again once
    ''' the row is back in view. ShowEditor resets the flag.
    ''' </summary>
    Private m_EditorScrollHidden As Boolean = False
    ''' <summary>
    ''' Set on a mouse press so that spdMaster_Enter does not push focus into the editor when the
    ''' grid is entered by a click. EnterCell and LeaveCell clear it.
    ''' </summary>
    Private m_SpdMouseDownFlg As Boolean = False

    ''' <summary>
    ''' The last mode passed to SubChangeMode. It is assigned even for an unrecognised value.
    ''' </summary>
    Private m_mode As MyMode
    ''' <summary>
    ''' Filled on the worker thread by bgWorkerHyoji_DoWork and read on the UI thread by
    ''' RunWorkerCompleted. Table 0 must supply HIN_CD, HIN_NM, HIN_BNR_NM, SUR, JUR and ZEIOFF for
    ''' each row.
    ''' </summary>
    Private m_ds As New DataSet

    ''' <summary>
    ''' Lays out the panels, defines the grid and empties both code fields. A grid-definition
    ''' failure or any exception sets DialogResult to Abort instead of throwing out of the
    ''' constructor.
    ''' </summary>
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        Dim errMsg As String = ""
        Try
            Me.Text = Me.lblFrmTitle.Text

            m_curEditor = Nothing

            ' Each SendToBack pushes its panel behind the ones sent before it. pnlTitle therefore
            ' ends up backmost and pnl1 frontmost of the four. WinForms docks from the back of the
            ' z-order forward, so the Fill-docked pnl1 gets only the space the other panels leave.
            pnl1.SendToBack()
            pnlSetumei.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()

            pnl1.Dock = DockStyle.Fill
            pnlItiran.Dock = DockStyle.Fill
            spdMaster.Dock = DockStyle.Fill

            ' SetSpdDefine shows its own message on failure, so the form is only marked Abort.
            If SetSpdDefine() <> 0 Then Me.DialogResult = DialogResult.Abort : Exit Sub

            '在庫開始日の表示
            lblZaikoKaisiYmd.Text = Com06.Com06_DayFmt(FK01.gunyZAIKO_KAISI_YMD)
            ' Both code boxes start empty, and CdCheck is run on that empty text. FncShowItiran
            ' runs CdCheck again on both boxes before it lists anything.
            txtHinCd.Text = ""
            txtHinCd.CdCheck()
            txtSoukoCd.Text = ""
            txtSoukoCd.CdCheck()

            '「  」入力画面領域外に置いておく
            txtDummy.Visible = False

            '一覧用検索項目を'隠し'
            txtItiranNum.Visible = False
            ' txtItiranDate is hidden together with txtItiranNum. SetEditor only ever hands out
            ' txtItiranNum, which stays hidden until ShowEditor places and shows it over a cell.
            txtItiranDate.Visible = False


            ' Leaving the Try with errMsg still empty means the Finally block shows nothing. Most
            ' methods in this form use the same Try, Exit Try, Finally message pattern.
            Exit Try

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message ends with this
            ' class and method name after the exception text.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            errMsg = ex.Message() & vbNewLine & vbNewLine _
                        & st.GetMethod().ReflectedType.ToString _
                        & vbNewLine & st.GetMethod().Name
        Finally
            If errMsg <> "" Then
                MessageBox.Show(errMsg, "開始在庫登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' Abort is set only when a message was produced, so a normally built form keeps
                ' its default DialogResult.
                Me.DialogResult = DialogResult.Abort
            End If

        End Try


    End Sub

    ''' <summary>
    ''' Sets the title bar and shortcuts, restores the saved window state and bounds, and then
    ''' enters InitErr when no opening-stock date is configured, or Init otherwise.
    ''' </summary>
    Private Sub OpeningStockForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim errMsg As String = ""
        Dim wkStr As String = ""
        Try

            '画面タイトルバーの表示
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, errMsg) < 0 Then Exit Sub

            'ショートカットキー設定
            CtlDef.SetShortcuts(Me, GcShortcut1, New String() {"txtSoukoCd", "txtItiranDate", "txtItiranNum"}, True)

            '--------- 前回起動時の状態を復元 ここから -------------------------------------
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", wkStr) = 0 And wkStr <> "" Then
                ' A saved Maximized state maximizes the form and skips the size keys. A saved
                ' Minimized state is ignored, so the form does not reopen minimized. Any other
                ' state applies each size and position key that was read and is not empty.
                ' Example: "2" equals CStr(FormWindowState.Maximized) and maximizes the form. A
                ' non-numeric value makes CInt throw, which ends in InitErr.
                If wkStr = CStr(FormWindowState.Maximized) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf wkStr <> CStr(FormWindowState.Minimized) Then
                    '最大化、最小化以外
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", wkStr) = 0 And wkStr <> "" Then
                        Me.Width = CInt(wkStr)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", wkStr) = 0 And wkStr <> "" Then
                        Me.Height = CInt(wkStr)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", wkStr) = 0 And wkStr <> "" Then
                        Me.Top = CInt(wkStr)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", wkStr) = 0 And wkStr <> "" Then
                        Me.Left = CInt(wkStr)
                    End If
                End If
            End If
            '--------- 前回起動時の状態に復元 ここまで -------------------------------------


            If FK01.gunyZAIKO_KAISI_YMD = "" Then
                ' The opening date is required. Without it the screen goes to InitErr, which hides
                ' the input panel, and this message is shown in Finally.
                errMsg = "在庫開始日が設定されていません。「システム」-「運用設定」から在庫開始日を設定してください"
                SubChangeMode(MyMode.InitErr)
            Else
                SubChangeMode(MyMode.Init)
            End If

            Exit Try

        Catch ex As Exception
            ' Any exception while loading also leaves the screen in InitErr, with no usable search
            ' panel.
            SubChangeMode(MyMode.InitErr)

            Dim st As StackFrame = New StackTrace().GetFrame(0)
            errMsg = ex.Message() & vbNewLine & vbNewLine _
                        & st.GetMethod().ReflectedType.ToString _
                        & vbNewLine & st.GetMethod().Name
        Finally
            If errMsg <> "" Then
                MessageBox.Show(errMsg, "開始在庫登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' An enabled btnF5 means edited rows have not been registered, because only KakuteiChangeed
    ''' turns it on, so closing asks first. Button2 makes No the default. On No the close is
    ''' cancelled and the editor goes back to the last cell. With F5 off the form closes without
    ''' asking.
    ''' </summary>
    Private Sub OpeningStockForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If btnF5.Enabled = True Then
            If MessageBox.Show("終了してよろしいですか？", "開始在庫登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                '終了キャンセル
                e.Cancel = True
                If m_curRow < 0 Then
                    ShowEditor(0, 1)
                Else
                    ShowEditor(m_curRow, m_curCol)
                End If
                Exit Sub
            End If
        End If

        'ログ出力
        FK01.FK01_WriteOpeLog("終了", "")

        '--------- 今回の状態を保存 ここから -------------------------------------
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CInt(Me.WindowState))
        ' These are the same keys Load reads back. WindowState is stored as its integer value, so
        ' Load's comparison with CStr of the enum value matches.
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CInt(Me.Width))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CInt(Me.Height))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CInt(Me.Top))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CInt(Me.Left))
        '--------- 今回の状態を保存 ここまで -------------------------------------

    End Sub

    ''' <summary>
    ''' F1 runs the same path as the Show button, with no sender and no arguments. Keys are ignored
    ''' while a custom combo is dropped down, and while the form is disabled during a background
    ''' load or save.
    ''' </summary>
    Private Sub OpeningStockForm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        'コンボを開いていない時にF1で一覧表示
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) = True Then Exit Sub

        '画面使用可能時に有効なキーを処理
        If Me.Enabled = False Then Exit Sub

        Select Case e.KeyCode
            Case Keys.Enter
            Case Keys.F1
                'F1:表示
                e.Handled = True
                ShowButton_Click(Nothing, Nothing)
        End Select

    End Sub

    ''' <summary>
    ''' Enter runs the item lookup at once rather than waiting for focus to leave. The Validating
    ''' handler is called with Nothing for its event arguments, which it never reads.
    ''' </summary>
    Private Sub txtHinCd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtHinCd.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                txtHinCd_Validating(sender, Nothing)
                Exit Sub
        End Select
    End Sub

    ''' <summary>
    ''' Looks an item up only when the text changed since the last check (Modified). A hit stores
    ''' the item's lot flag. An unknown code, or empty text, blanks the box. Modified is reset
    ''' afterwards, so the same text is not looked up again on the next focus change or Enter.
    ''' </summary>
    Private Sub txtHinCd_Validating(sender As Object, e As CancelEventArgs) Handles txtHinCd.Validating
        If Me.txtHinCd.Modified = True Then
            If Me.txtHinCd.Text <> "" Then
                ' A return value of 0 means the item was found, and the record is then read from
                ' FK02.gusrFK02_Hin. Any other return blanks the box and leaves m_hin_LotFl as it
                ' was.
                If FK02.FK02_Search_Hin(Me.txtHinCd.Text, False, FK02.FK02Siyokbn.SiyoOn, "", "", "", 0, 0, 0, "", 0, 0, 0, 0) = 0 Then
                    m_hin_LotFl = FK02.gusrFK02_Hin.LOT_FL
                Else
                    Me.txtHinCd.Text = ""
                End If
            Else
                Me.txtHinCd.Text = ""
            End If
            Me.txtHinCd.Modified = False
        End If

    End Sub

    ''' <summary>
    ''' スプレッドの初期設定
    ''' </summary>
    ''' <returns>0:正常 -255:異常</returns>
    ''' <remarks></remarks>
    Private Function SetSpdDefine() As Integer

        Dim errMsg As String = ""
        ' rtn stays -255 unless every step completes. Each AddNamedStyle_* call that returns
        ' non-zero leaves the Try with its message in errMsg, which Finally shows.
        Dim rtn As Integer = -255

        Try
            With spdMaster

                .TabStripPolicy = TabStripPolicy.Always
                SpdComm.SetFocusIndicator(spdMaster)

                'この行を追加しないとエンターで下の行に移らない。
                SpdComm.ChangeInputmap(spdMaster)

                ' With block selection off and a single-cell selection policy below, the grid
                ' always has exactly one active cell for the floating editor to cover.
                .SelectionBlockOptions = SelectionBlockOptions.None

                '行数は後でも設定できる（DeleteRowsイベントを使用）
                '列数は後でも設定できる（列のプロパティ／データのフィールドに設定）
                '↑のプロパティの中のデータフィールドにデータフィールド名を入れておくと後が楽

                .ActiveSheet.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1

                '選択モード
                With .ActiveSheet.Models.Selection
                    .SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
                    .SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell
                End With

                .ActiveSheet.OperationMode = FarPoint.Win.Spread.OperationMode.Normal

                'スタイル'''''''''''''''''''''''''''''''''''''''
                'スタイルの定義
                'デフォルトはRenderer

                If SpdComm.AddNamedStyle_Text(spdMaster, C_STYLENAME_TEXT, errMsg, 255, True _
                                          , CellHorizontalAlignment.Left, CellVerticalAlignment.Center) <> 0 Then Exit Try
                ' The integer style allows no decimals and a range of plus or minus
                ' 99,999,999,999, the same range SetEditor gives the StKaznKinNuki editor. The SUR
                ' and JUR styles below allow plus or minus 9,999,999, with decimal places taken
                ' from FK01, matching their editor settings.
                If SpdComm.AddNamedStyle_Currency(spdMaster, C_STYLENAME_INTEGER, 0, -99999999999.0, 99999999999.0 _
                                          , True, errMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center _
                                          , CType(2, FarPoint.Win.Spread.CellType.LeadingZero)) <> 0 Then Exit Try
                If SpdComm.AddNamedStyle_Currency(spdMaster, C_STYLENAME_SUR, FK01.gKetaSUR_SYOSU_DISP, -9999999.0, 9999999.0 _
                                          , True, errMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center _
                                          , CType(2, FarPoint.Win.Spread.CellType.LeadingZero)) <> 0 Then Exit Try
                If SpdComm.AddNamedStyle_Currency(spdMaster, C_STYLENAME_JUR, FK01.gKetaJUR_SYOSU_DISP, -9999999.0, 9999999.0 _
                                          , True, errMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center _
                                          , CType(2, FarPoint.Win.Spread.CellType.LeadingZero)) <> 0 Then Exit Try

                With .ActiveSheet
                    ' ColumnCount is Cnter + 1 = 8, so columns 0 to 7 map one-to-one onto the
                    ' enum. Rows start at 0 and are sized only when data arrives.
                    .ColumnCount = enmCol.Cnter + 1
                    .RowCount = 0

                    ' The HinBnrNm1 header text comes from the FK01 setting, so it follows the
                    ' configured label rather than fixed text.
                    .Columns(enmCol.HinBnrNm1).Label = FK01.gstrHIN_BNR1

                    '*** 非表示にする列見出し
                    .Columns(enmCol.HenkoFlg).Visible = False
                    ' Only the flag column and the Cnter column are hidden. The Left and Right
                    ' navigation skips hidden columns by checking Visible.
                    .Columns(enmCol.Cnter).Visible = False

                End With
            End With

            rtn = 0

            Exit Try
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            errMsg = ex.Message() & vbNewLine & vbNewLine _
                        & st.GetMethod().ReflectedType.ToString _
                        & vbNewLine & st.GetMethod().Name
        Finally
            If errMsg <> "" Then
                MessageBox.Show(errMsg, "開始在庫登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        Return rtn

    End Function

    ''' <summary>
    ''' スプレッドのカラムタイプを設定する共通メソッド
    ''' </summary>
    ''' <returns>0:正常 -255:異常</returns>
    ''' <remarks></remarks>
    Private Function SetSpdCellLock(ByVal PI_FirstRow As Integer, ByVal PI_LastRow As Integer _
                                    , ByRef PO_ErrMsg As String) As Integer

        Dim rtn As Integer

        Dim firstCol As Integer
        Dim lastCol As Integer

        rtn = -255

        Try
            ' The message is cleared first so the caller sees text only on failure. This method
            ' never shows a message itself, and the caller decides what to do with PO_ErrMsg.
            PO_ErrMsg = ""

            ' First every column from 1 to the last one in the row range is made editable. Then
            ' HinCd through HinBnrNm1 are overwritten as locked and skipped, so the second call
            ' must come after the first. Column 0 is not touched. Example: for rows 0 to 9,
            ' columns 1 to 3 end up locked and columns 4 to 7 editable, and the hidden column 7
            ' never gets an editor from SetEditor.
            SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, 1 _
                                 , PI_LastRow, spdMaster.ActiveSheet.ColumnCount - 1, SpdComm.genmCellState.Editable_NoSkip)

            '編集不可能列
            firstCol = enmCol.HinCd
            lastCol = enmCol.HinBnrNm1

            SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, firstCol _
                                 , PI_LastRow, lastCol, SpdComm.genmCellState.UnEditable_Skip)

            rtn = 0

            Exit Try
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message() & vbNewLine & vbNewLine _
                        & st.GetMethod().ReflectedType.ToString _
                        & vbNewLine & st.GetMethod().Name
        End Try

        Return rtn

    End Function

    #Region "Mode切替"
    ''' <summary>
    ''' Mode切替を行いボタンとコントロールのStatusを変える
    ''' </summary>
    ''' <param name="PI_Mode">0:初期エラー 1:初期 2:一覧確定 3:一覧確定後一部変更</param>
    ''' <remarks></remarks>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        Dim errMsg As String = ""

        Try
            Select Case PI_Mode
                Case MyMode.InitErr
                    ' InitErr hides the whole input panel. With F5 to F11 out of use, no search,
                    ' save, import or output can start from this state.
                    pnl1.Visible = False

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.Init
                    ' Search fields are writable and Show is enabled again. The only usable
                    ' function keys are F7, which opens the import dialog, and F10, which opens
                    ' the output dialog.
                    pnl1.Visible = True

                    txtHinCd.ReadOnly = False
                    txtSoukoCd.ReadOnly = False
                    chkOnlyDataAri.Enabled = True
                    chkOnlyDataAri.BackColor = Color.Transparent

                    ShowButton.Enabled = True

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                    ' Focus starts on the warehouse field because FncShowItiran refuses to list
                    ' without it.
                    Me.ActiveControl = txtSoukoCd

                Case MyMode.Kakutei
                    ' While a listing is on screen the search conditions are read-only, so the
                    ' warehouse in txtSoukoCd stays the one the rows were loaded for when DbKousin
                    ' saves them. F6 is enabled to discard the listing and return to Init.
                    txtHinCd.ReadOnly = True
                    txtSoukoCd.ReadOnly = True
                    chkOnlyDataAri.Enabled = False
                    chkOnlyDataAri.BackColor = CtlDef.lockedBackColor

                    ShowButton.Enabled = False

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.KakuteiChangeed
                    ' Only F5 changes here, on top of the Kakutei state. CellUpdateFromEditor
                    ' enters this mode on each changed cell, so repeated calls do nothing new.
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)

                Case Else
                    ' An unrecognised mode is reported through Finally, and m_mode is still
                    ' assigned below.
                    errMsg = "入力パラメータが不正です。PI_Mode = " & CInt(PI_Mode)

            End Select

            m_mode = PI_Mode

            Exit Try

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            errMsg = ex.Message() & vbNewLine & vbNewLine _
                        & st.GetMethod().ReflectedType.ToString _
                        & vbNewLine & st.GetMethod().Name
        Finally
            If errMsg <> "" Then
                MessageBox.Show(errMsg, "開始在庫登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    #End Region

    ''' <summary>
    ''' Also reached from F1 in OpeningStockForm_KeyDown with both arguments Nothing. Neither
    ''' argument is used.
    ''' </summary>
    Private Sub ShowButton_Click(sender As Object, e As EventArgs) Handles ShowButton.Click
        '一覧表示
        FncShowItiran()
    End Sub

    '一覧
    Private Sub txtItiranCd_DoubleClick(sender As Object, e As EventArgs)
        SubF8Syori()
    End Sub

#Region "スプレッドコントロール"

    #Region "スプレッド Event"
    'リサイズ
    Private Sub spdMaster_ColumnWidthChanged(sender As Object, e As FarPoint.Win.Spread.ColumnWidthChangedEventArgs) _
                Handles spdMaster.ColumnWidthChanged
        ' Resizing a column or a row moves the cell's rectangle, so the editor is refitted over
        ' it, or hidden if the cell is now out of view.
        ResizeEditor()
    End Sub

    Private Sub spdMaster_RowHeightChanged(sender As Object, e As FarPoint.Win.Spread.RowHeightChangedEventArgs) _
                Handles spdMaster.RowHeightChanged
        ResizeEditor()
    End Sub

    'フォーカス取得時
    Private Sub spdMaster_Enter(sender As Object, e As EventArgs) Handles spdMaster.Enter
        ' When focus reaches the grid by keyboard, for example Tab, it is passed straight to a
        ' visible, enabled editor so that typing goes into it. After a mouse press the grid keeps
        ' focus and EnterCell places the editor instead. The flag is cleared in both cases.
        If Not m_SpdMouseDownFlg Then
            If m_curEditor IsNot Nothing Then
                If (m_curEditor.Visible AndAlso m_curEditor.Enabled) Then
                    Me.ActiveControl = m_curEditor
                End If
            End If
        End If
        m_SpdMouseDownFlg = False
    End Sub

    '行・列の交点にあるノーマルセルがフォーカスを受け取ったとき
    Private Sub spdMaster_EnterCell(sender As Object, e As EnterCellEventArgs) Handles spdMaster.EnterCell
        ' Each cell entry runs ShowEditor for that cell. On a locked cell SetEditor gives no
        ' editor, and ShowEditor's Finally leaves focus on the grid.
        m_SpdMouseDownFlg = False
        ShowEditor(e.Row, e.Column)
    End Sub

    'キー制御
    Private Sub spdMaster_KeyDown(sender As Object, e As KeyEventArgs) Handles spdMaster.KeyDown
        ' Keys pressed while the grid itself has focus go through the same navigation as keys from
        ' the floating editor.
        FncItiranKeyDown(sender, e)
    End Sub

    '行移動
    Private Sub spdMaster_LeaveCell(sender As Object, e As LeaveCellEventArgs) Handles spdMaster.LeaveCell
        ' Leaving a cell writes the editor's value back and hides the editor before EnterCell
        ' shows it on the next cell. This keeps each edit tied to the cell it was made in.
        m_SpdMouseDownFlg = False
        HideEditor()
    End Sub

    Private Sub spdMaster_LeftChange(sender As Object, e As LeftChangeEventArgs) Handles spdMaster.LeftChange
        ' A horizontal scroll moves only cells outside the frozen columns, so the editor is
        ' refitted only when its column is one of those.
        If m_curEditor IsNot Nothing AndAlso m_curCol >= spdMaster.ActiveSheet.FrozenColumnCount Then
            'スクロールバーバーで移動した場合エディタが表示されたままになるので再表示する
            ResizeEditor()
        End If
    End Sub

    Private Sub spdMaster_MouseDown(sender As Object, e As MouseEventArgs) Handles spdMaster.MouseDown
        ' Only records that a press happened. spdMaster_Enter reads the flag when the press moves
        ' focus into the grid.
        m_SpdMouseDownFlg = True
    End Sub

    Private Sub spdMaster_TopChange(sender As Object, e As TopChangeEventArgs) Handles spdMaster.TopChange
        ' Unlike LeftChange, this also runs when the editor was hidden by an earlier scroll
        ' (m_EditorScrollHidden). Scrolling the row back into view then lets ResizeEditor bring
        ' the editor back through ShowEditor.
        If (m_curEditor IsNot Nothing OrElse m_EditorScrollHidden) AndAlso m_curRow >= spdMaster.ActiveSheet.FrozenRowCount Then
            'スクロールバーバーで移動した場合エディタが表示されたままになるので再表示する
            ResizeEditor()
        End If
    End Sub

    #End Region

    #Region "エディタ操作"

    ''' <summary>
    ''' 指定されたセルにエディタを表示する
    ''' </summary>
    ''' <param name="PI_Row">対象行</param>
    ''' <param name="PI_Col">対象列</param>
    ''' <remarks></remarks>
    Private Sub ShowEditor(ByVal PI_Row As Integer, ByVal PI_Col As Integer)
        Dim errMsg As String = ""
        Try
            ' Any explicit show ends the "hidden by scrolling" state, whether or not an editor
            ' ends up shown.
            m_EditorScrollHidden = False
            ' Targets outside the grid are ignored without a message. Example: row 0 on an empty
            ' grid (RowCount 0) after F6 or a registration. Exit Sub inside the Try still runs
            ' Finally, which focuses the current editor or the grid.
            If (PI_Row < 0 Or spdMaster.ActiveSheet.RowCount <= PI_Row) _
                    Or (PI_Col < 0 Or spdMaster.ActiveSheet.ColumnCount <= PI_Col) Then Exit Sub

            If m_curCol <> PI_Col OrElse m_curRow <> PI_Row Then
                m_curCol = PI_Col
                m_curRow = PI_Row
            End If

            ' Cleared before SetEditor, so a locked cell leaves no editor and takes the early exit
            ' below without touching any control.
            m_curEditor = Nothing

            ' アクティブセルの指定
            spdMaster.ActiveSheet.SetActiveCell(PI_Row, PI_Col)
            ' Nearest scrolls only as far as needed to bring the cell into view, so the rectangle
            ' read later refers to a visible cell.
            spdMaster.ShowActiveCell _
            ( _
                FarPoint.Win.Spread.VerticalPosition.Nearest, _
                FarPoint.Win.Spread.HorizontalPosition.Nearest _
            )

            ' アクティブセルに合ったエディタの設定
            SetEditor()

            If m_curEditor Is Nothing Then Exit Sub

            'セルの値をエディタにセットする
            If TypeOf m_curEditor Is GrapeCity.Win.Editors.GcComboBox Then
                '選択されたアイテムが何であるかの判断

            ElseIf TypeOf m_curEditor Is GrapeCity.Win.Editors.GcNumber Then
                ' The number editor takes the cell's Value converted to Decimal. CDec of an empty
                ' cell value (Nothing) gives 0, so an empty cell opens showing 0.
                DirectCast(m_curEditor, GrapeCity.Win.Editors.GcNumber).Value = CDec(spdMaster.ActiveSheet.Cells(PI_Row, PI_Col).Value)

            ElseIf TypeOf m_curEditor Is GrapeCity.Win.Editors.GcDateTime Then
                ' Slashes are stripped before the text is given to a date editor.
                ' CellUpdateFromEditor compares the same way and formats the value back with
                ' Com06_DayFmt.
                DirectCast(m_curEditor, GrapeCity.Win.Editors.GcDateTime).Text = _
                    Replace(spdMaster.ActiveSheet.Cells(PI_Row, PI_Col).Text, "/", "")

            Else
                m_curEditor.Text = spdMaster.ActiveSheet.Cells(PI_Row, PI_Col).Text

            End If

            ' アクティブセルの位置にエディタの配置
            Dim rect As Rectangle = SpdComm.GetCellRectangle(spdMaster, spdMaster.ActiveSheet, PI_Row, PI_Col)
            ' A 2-pixel inset on every side keeps the cell's grid lines visible. Example: a 100×20
            ' cell at (50,30) gives a 96×16 editor at (52,32). ResizeEditor applies the same
            ' inset.
            m_curEditor.Top = rect.Top + 2
            m_curEditor.Left = rect.Left + 2
            m_curEditor.Width = rect.Width - 4
            m_curEditor.Height = rect.Height - 4

            ' エディタの表示とフォーカスの移動
            m_curEditor.BringToFront()
            m_curEditor.Show()
            ' Focus must be on the editor for its keys to reach txtJigyouCd_KeyDown and
            ' FncItiranKeyDown.
            Me.ActiveControl = m_curEditor

            Exit Try
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            errMsg = ex.Message() & vbNewLine & vbNewLine _
                        & st.GetMethod().ReflectedType.ToString _
                        & vbNewLine & st.GetMethod().Name
        Finally
            If errMsg <> "" Then
                MessageBox.Show(errMsg, "開始在庫登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            ' Focus is decided here so it is also set after the early exits and after exceptions:
            ' the editor when one exists, otherwise the grid.
            If m_curEditor IsNot Nothing Then
                '' エディターが表示された時にフォーカスを設定
                Me.ActiveControl = m_curEditor
            Else
                Me.ActiveControl = spdMaster
            End If

        End Try
    End Sub

    ''' <summary>
    ''' エディタのリサイズ処理
    ''' アクティブセルの移動時、カラム選択時にも呼ばれる
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ResizeEditor()
        Dim rect As Rectangle = _
                SpdComm.GetCellRectangle(spdMaster, spdMaster.ActiveSheet, m_curRow, m_curCol)
        ' A rectangle whose Left or Top is at or below 0 is treated as out of view. If an editor
        ' was showing, it is written back and hidden, and m_EditorScrollHidden records that it
        ' should return. Once the cell is in view again with no editor, ShowEditor rebuilds it.
        ' Otherwise only the bounds are refitted.
        If rect.Left <= 0 Or rect.Top <= 0 Then
            '画面外の場合
            If m_curEditor IsNot Nothing Then m_EditorScrollHidden = True
            Me.HideEditor()
        Else
            If m_curEditor Is Nothing Then
                Me.ShowEditor(m_curRow, m_curCol)
                Exit Sub
            End If
            m_curEditor.Top = rect.Top + 2
            m_curEditor.Left = rect.Left + 2
            m_curEditor.Width = rect.Width - 4
            m_curEditor.Height = rect.Height - 4
        End If
    End Sub

    ''' <summary>
    ''' 現在のアクティブセルに応じて、最適なタイプのエディタを設定する
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetEditor()
        ' Cells locked by SetSpdCellLock get no editor, whatever their column.
        If SpdComm.GetCellState_Editable(spdMaster.ActiveSheet, m_curRow, m_curCol) = False Then
            m_curEditor = Nothing
            Exit Sub
        End If
        ' All three editable columns share txtItiranNum and reconfigure it on each entry. SUR and
        ' JUR take 7 integer digits, FK01 decimal places and plus or minus 9,999,999.
        ' StKaznKinNuki takes 11 digits, no decimals and plus or minus 99,999,999,999. These
        ' ranges match the cell styles defined in SetSpdDefine.
        Select Case m_curCol

            Case enmCol.StKaznSur
                With txtItiranNum
                    .SetInputFields(7, FK01.gKetaSUR_SYOSU_DISP, "")
                    .orgMaxValue = 9999999D
                    .orgMinValue = -9999999D
                End With
                m_curEditor = txtItiranNum

            Case enmCol.StKaznJur
                With txtItiranNum
                    .SetInputFields(7, FK01.gKetaJUR_SYOSU_DISP, "")
                    .orgMaxValue = 9999999D
                    .orgMinValue = -9999999D
                End With
                m_curEditor = txtItiranNum

            Case enmCol.StKaznKinNuki
                With txtItiranNum
                    .SetInputFields(11, 0, "")
                    .orgMaxValue = 99999999999D
                    .orgMinValue = -99999999999D
                End With
                m_curEditor = txtItiranNum


            ' Any other column gets no editor, even if it is editable, such as the hidden Cnter
            ' column.
            Case Else
                m_curEditor = Nothing
                Exit Sub
        End Select
    End Sub

    ''' <summary>
    ''' エディタを隠す
    ''' </summary>
    ''' <param name="PI_SpdFocus">True:エディタを隠した後, 
    ''' スプレッドコントロールにフォーカスを移す. False:スプレッドコントロールはフォーカスを移さない.</param>
    ''' <remarks></remarks>
    Private Sub HideEditor(Optional ByVal PI_SpdFocus As Boolean = True)
        Dim errMsg As String = ""
        Try

            ' Nothing to write back when no editor is showing. For example, a locked cell was
            ' active or the editor was already hidden by a scroll.
            If m_curEditor Is Nothing Then Exit Sub

            'Editor->Spread送り
            CellUpdateFromEditor()

            ' Focus moves to the grid before the Hide, so the control being hidden never holds
            ' focus. Every call shown here uses the default True, so the grid also takes focus
            ' after the Hide.
            Me.ActiveControl = spdMaster

            m_curEditor.Hide()
            If PI_SpdFocus Then

                Me.ActiveControl = spdMaster
            End If
            ' Clearing the reference marks that no cell is being edited. spdMaster_Enter,
            ' ResizeEditor and the next HideEditor all test for Nothing.
            m_curEditor = Nothing

            Exit Try

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            errMsg = ex.Message() & vbNewLine & vbNewLine _
                        & st.GetMethod().ReflectedType.ToString _
                        & vbNewLine & st.GetMethod().Name
        Finally
            If errMsg <> "" Then
                MessageBox.Show(errMsg, "開始在庫登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    #End Region

#End Region


    ''' <summary>
    ''' Copies the editor's text into the current cell only when it differs after normalising. On a
    ''' change it sets HenkoFlg, colours the row header with FK01.gcolorChangeRow and enters
    ''' KakuteiChangeed, which enables F5. Example: cell text "1,234" and editor text "1234" compare
    ''' equal once the commas are removed, so the row is not marked.
    ''' </summary>
    Private Sub CellUpdateFromEditor()
        Dim errMsg As String = ""
        Dim flg As Boolean = False
        Try
            If m_curEditor Is Nothing Then Exit Sub

            ' Moving focus to the hidden txtDummy and back takes the editor through a focus loss,
            ' so the WinForms Leave and Validating steps run before its Text is compared with the
            ' cell.
            Me.ActiveControl = txtDummy
            Me.ActiveControl = m_curEditor

            With spdMaster.ActiveSheet

                If TypeOf m_curEditor Is GrapeCity.Win.Editors.GcNumber Then
                    '数値
                    If Replace(Trim(.Cells(m_curRow, m_curCol).Text), ",", "") <> Trim(m_curEditor.Text) Then
                        flg = True
                        .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                    End If

                ElseIf TypeOf m_curEditor Is GrapeCity.Win.Editors.GcDateTime Then
                    '日付
                    If Replace(Trim(.Cells(m_curRow, m_curCol).Text), "/", "") <> Trim(m_curEditor.Text) Then
                        flg = True
                        ' Date text comes back from the editor without separators and is formatted
                        ' with Com06_DayFmt before it is stored in the cell.
                        .Cells(m_curRow, m_curCol).Text = Com06.Com06_DayFmt(Trim(m_curEditor.Text))
                    End If

                Else
                    If Trim(.Cells(m_curRow, m_curCol).Text) <> Trim(m_curEditor.Text) Then
                        flg = True
                        .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                    End If

                End If

                If flg = True Then
                    ' The flag is stored as the string "1", and DbKousin converts it with CInt.
                    ' Nothing here clears it, so a row edited back to its original value still
                    ' counts as changed until the grid is reloaded or emptied.
                    .Cells(m_curRow, enmCol.HenkoFlg).Value = "1"
                    .RowHeader.Rows(m_curRow).BackColor = FK01.gcolorChangeRow
                    SubChangeMode(MyMode.KakuteiChangeed)
                End If

            End With
            Exit Try
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            errMsg = ex.Message() & vbNewLine & vbNewLine _
                        & st.GetMethod().ReflectedType.ToString _
                        & vbNewLine & st.GetMethod().Name
        Finally
            If errMsg <> "" Then
                MessageBox.Show(errMsg, "開始在庫登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' A single Enter handler for the function buttons, search fields and Show button. It writes a
    ''' one-line help text into lblSetumei for the control that gained focus and blanks it for
    ''' buttons that have no role here.
    ''' </summary>
    Private Sub btnF5_Enter(sender As Object, e As EventArgs) Handles btnF5.Enter _
                                                                      , btnF6.Enter _
                                                                      , btnF7.Enter _
                                                                      , btnF8.Enter _
                                                                      , btnF9.Enter _
                                                                      , btnF10.Enter _
                                                                      , btnF11.Enter _
                                                                      , btnF12.Enter _
                                                                      , txtSoukoCd.Enter _
                                                                      , txtHinCd.Enter _
                                                                      , chkOnlyDataAri.Enter _
                                                                      , ShowButton.Enter
        With Me
            Select Case True
                Case sender Is .btnF5
                    lblSetumei.Text = "【登録】入力内容を保存します"
                Case sender Is .btnF6
                    lblSetumei.Text = "【取消】入力内容を破棄して初期表示に戻ります"
                Case sender Is .btnF7
                    lblSetumei.Text = ""
                Case sender Is .btnF8
                    lblSetumei.Text = ""
                Case sender Is .btnF9
                    lblSetumei.Text = ""
                Case sender Is .btnF10
                    lblSetumei.Text = "【出力】エクセル出力、テキスト出力します"
                Case sender Is .btnF11
                    lblSetumei.Text = ""
                Case sender Is .btnF12
                    lblSetumei.Text = "【終了】入力/変更内容を破棄してこの画面を終了します"
                Case sender Is .txtSoukoCd
                    lblSetumei.Text = "【倉庫】在庫登録する倉庫を指定します。必ず指定してください"
                Case sender Is .txtHinCd
                    lblSetumei.Text = "【商品】指定した商品のみ表示されます"
                Case sender Is .chkOnlyDataAri
                    lblSetumei.Text = "【在庫登録済みのみ表示】チェックONにすると数量または金額が登録されているデータのみ表示されます。OFFにすると数量＝０、金額＝０の商品も表示されます"
                Case sender Is .ShowButton
                    lblSetumei.Text = "【表示】クリックすると指定した条件で一覧表示します"
                Case Else
                    lblSetumei.Text = ""

            End Select
        End With
    End Sub

    ''' <summary>
    ''' Key presses in the floating editors, including the number editor's arrow-key event, go into
    ''' the same navigation as keys pressed on the grid.
    ''' </summary>
    Private Sub txtJigyouCd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtItiranDate.KeyDown _
                                                            , txtItiranNum.KeyDown _
                                                            , txtItiranNum.KeyDownArrow
        FncItiranKeyDown(sender, e)
    End Sub


    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean

        ' While a floating editor has focus (a name whose first 9 characters are "txtItiran" or
        ' "cboItiran", such as txtItiranNum), Tab jumps to the control after spdMaster in tab
        ' order instead of moving between editors. All other keys, and all other controls, keep
        ' the base handling.
        If (Mid(Me.ActiveControl.Name, 1, 9) = "txtItiran") Or (Mid(Me.ActiveControl.Name, 1, 9) = "cboItiran") Then

            If keyData = Keys.Tab Then
                ' The arguments mean forward, tab stops only, include nested controls, and wrap
                ' around at the end.
                Me.SelectNextControl(spdMaster, True, True, True, True)
                Return True
            Else
                Return MyBase.ProcessDialogKey(keyData)
            End If
        Else
            Return MyBase.ProcessDialogKey(keyData)
        End If

    End Function

    ''' <summary>
    ''' Keyboard navigation shared by the grid and the floating editor. Each move writes back and
    ''' hides the current editor, then shows it on the target cell, and the function returns
    ''' e.Handled. Keys with Ctrl, Alt or Shift are left to default handling, and nothing is done
    ''' while a custom dropdown is open.
    ''' </summary>
    Private Function FncItiranKeyDown(ByVal sender As Object, e As KeyEventArgs) As Boolean
        Dim errMsg As String = ""
        Dim nextRow As Integer
        Dim nextCol As Integer

        Try
            If CtlDef.GetCustomControlIsDroppedDown(sender) Then
            Else
                Select Case e.KeyCode
                    Case Keys.Enter
                        If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                            e.Handled = True
                            'スプレッドコントロールへの入力
                            HideEditor()
                            ' Enter moves to the next cell that SpdComm.SubSearchNextCell picks
                            ' from the current position, so Enter walks through the editable
                            ' cells.
                            SpdComm.SubSearchNextCell(spdMaster.ActiveSheet, m_curRow, m_curCol, nextRow, nextCol)
                            ShowEditor(nextRow, nextCol)
                        End If
                    Case Keys.Up
                        If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                            ' On the first row the key is left unhandled (Exit Try before
                            ' e.Handled is set), so the default handling still sees it. Down does
                            ' the same on the last row.
                            If m_curRow = 0 Then Exit Try

                            e.Handled = True
                            HideEditor()
                            nextRow = m_curRow - 1
                            nextCol = m_curCol
                            ShowEditor(nextRow, nextCol)
                        End If
                    Case Keys.Down
                        If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                            If m_curRow = (spdMaster.ActiveSheet.RowCount - 1) Then Exit Try

                            e.Handled = True
                            HideEditor()
                            nextRow = m_curRow + 1
                            nextCol = m_curCol
                            ShowEditor(nextRow, nextCol)
                        End If
                    Case Keys.Left
                        If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                            ' Left leaves the cell only when the caret is at the very start with
                            ' nothing selected. Otherwise the key just moves the caret inside the
                            ' text. The target is the nearest visible column to the left. Example:
                            ' from HinCd (1) the only column left is the hidden column 0, so
                            ' nextCol stays 1 and the editor is shown on the same cell again.
                            If m_curCol = 0 Then Exit Try
                            If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                                With DirectCast(sender, GrapeCity.Win.Editors.GcTextBox)
                                    If .SelectionStart = 0 And .SelectionLength = 0 Then 'カーソル位置が文字列の先頭だったら
                                    Else
                                        Exit Try
                                    End If
                                End With
                            ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                                With DirectCast(sender, GrapeCity.Win.Editors.GcNumber)
                                    If .SelectionStart = 0 And .SelectionLength = 0 Then 'カーソル位置が文字列の先頭だったら
                                    Else
                                        Exit Try
                                    End If
                                End With
                            End If

                            e.Handled = True
                            HideEditor()
                            nextRow = m_curRow
                            nextCol = m_curCol

                            For i As Integer = m_curCol - 1 To 0 Step -1
                                If spdMaster.ActiveSheet.Columns(i).Visible = True Then
                                    nextCol = i
                                    Exit For
                                End If
                            Next

                            ShowEditor(nextRow, nextCol)
                        End If
                    Case Keys.Right
                        If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                            ' Right leaves only with the caret at the end of the text. The target
                            ' is the nearest visible column to the right. Example: from
                            ' StKaznKinNuki (6) the only column right is the hidden Cnter (7), so
                            ' the cell does not change.
                            If m_curCol = (spdMaster.ActiveSheet.ColumnCount - 1) Then Exit Try
                            If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                                With DirectCast(sender, GrapeCity.Win.Editors.GcTextBox)
                                    If .SelectionStart = .Text.Length And .SelectionLength = 0 Then 'カーソル位置が文字列の最後だったら
                                    Else
                                        Exit Try
                                    End If
                                End With
                            ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                                With DirectCast(sender, GrapeCity.Win.Editors.GcNumber)
                                    If .SelectionStart = .Text.Length And .SelectionLength = 0 Then 'カーソル位置が文字列の最後だったら
                                    Else
                                        Exit Try
                                    End If
                                End With
                            End If

                            e.Handled = True
                            HideEditor()
                            nextRow = m_curRow
                            nextCol = m_curCol

                            For i As Integer = m_curCol + 1 To spdMaster.ActiveSheet.Columns.Count - 1
                                If spdMaster.ActiveSheet.Columns(i).Visible = True Then
                                    nextCol = i
                                    Exit For
                                End If
                            Next

                            ShowEditor(nextRow, nextCol)
                        End If

                    ' Home, with the caret at the start, jumps to column 1 (HinCd), the first
                    ' visible column. That column is locked, so ShowEditor makes it active without
                    ' an editor.
                    Case Keys.Home
                        If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                            If m_curCol = 0 Then Exit Try
                            If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                                With DirectCast(sender, GrapeCity.Win.Editors.GcTextBox)
                                    If .SelectionStart = 0 And .SelectionLength = 0 Then 'カーソル位置が文字列の先頭だったら
                                    Else
                                        Exit Try
                                    End If
                                End With
                            ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                                With DirectCast(sender, GrapeCity.Win.Editors.GcNumber)
                                    If .SelectionStart = 0 And .SelectionLength = 0 Then 'カーソル位置が文字列の先頭だったら
                                    Else
                                        Exit Try
                                    End If
                                End With
                            End If

                            e.Handled = True
                            HideEditor()
                            nextRow = m_curRow
                            nextCol = 1

                            ShowEditor(nextRow, nextCol)
                        End If
                    ' End, with the caret at the end, jumps to StKaznKinNuki, the last visible
                    ' column and the last editable one.
                    Case Keys.End
                        If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                            If m_curCol = (spdMaster.ActiveSheet.ColumnCount - 1) Then Exit Try
                            If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                                With DirectCast(sender, GrapeCity.Win.Editors.GcTextBox)
                                    If .SelectionStart = .Text.Length And .SelectionLength = 0 Then 'カーソル位置が文字列の最後だったら
                                    Else
                                        Exit Try
                                    End If
                                End With
                            ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                                With DirectCast(sender, GrapeCity.Win.Editors.GcNumber)
                                    If .SelectionStart = .Text.Length And .SelectionLength = 0 Then 'カーソル位置が文字列の最後だったら
                                    Else
                                        Exit Try
                                    End If
                                End With
                            End If

                            e.Handled = True
                            HideEditor()
                            nextRow = m_curRow
                            nextCol = enmCol.StKaznKinNuki

                            ShowEditor(nextRow, nextCol)

                        End If
                End Select
            End If


            Exit Try

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            errMsg = ex.Message() & vbNewLine & vbNewLine _
                        & st.GetMethod().ReflectedType.ToString _
                        & vbNewLine & st.GetMethod().Name
        Finally
            If errMsg <> "" Then
                MessageBox.Show(errMsg, "開始在庫登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        ' Returns whether a move consumed the key. Every return path goes through here, including
        ' the Exit Try exits, which return False.
        Return e.Handled

    End Function

    ''' <summary>データ一覧を表示する
    ''' </summary>
    Private Function FncShowItiran() As Integer
        Dim errMsg As String = ""
        Dim rtn As Integer = -255

        Try

            ' Unsaved edits (F5 enabled) need confirmation, with No as the default. On No the
            ' editor goes back to the grid's active cell and nothing is reloaded.
            If btnF5.Enabled = True Then
                If MessageBox.Show("入力内容は登録されていません。破棄してもよろしいですか？", "開始在庫登録", _
                   MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                    '終了キャンセル
                    ShowEditor(spdMaster.ActiveSheet.ActiveRowIndex, spdMaster.ActiveSheet.ActiveColumnIndex)
                    Exit Try
                End If
            End If
            HideEditor()

            ' Both codes are checked again, so the text is current before the required-warehouse
            ' test and before it is read for the log and the background load.
            Me.txtSoukoCd.CdCheck()
            Me.txtHinCd.CdCheck()
            If Me.txtSoukoCd.Text = "" Then
                MessageBox.Show("倉庫を指定してください", "開始在庫登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.ActiveControl = txtSoukoCd

                Exit Try
            End If

            'ログ出力
            FK01.FK01_WriteOpeLog("表示", "在庫開始日: " & lblZaikoKaisiYmd.Text _
                                  & ", 倉庫コード：" & Me.txtSoukoCd.Text _
                                  & ", 商品コード: " & Me.txtHinCd.Text.Trim)

            ' Lot items cannot be registered here. The test uses the lot flag from the last
            ' successful lookup in txtHinCd_Validating and runs only when an item code is entered.
            If Me.txtHinCd.Text <> "" Then
                'LOT商品の場合、警告
                If m_hin_LotFl = FKDef.genmLotFl.Lot Then
                    MessageBox.Show("開始在庫登録ではLOT商品の在庫を登録することはできません", "開始在庫登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Me.ActiveControl = txtHinCd
                    Exit Try
                End If
            End If

            lblSetumei.Text = ""

            ' The form is disabled and the progress animation started here.
            ' bgWorkerHyoji_RunWorkerCompleted undoes both, and the Catch below undoes them if
            ' starting the worker fails.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()

            '一覧クリア
            spdMaster.ActiveSheet.RowCount = 0

            'データ読込(時間がかかる作業を行う）
            bgWorkerHyoji.RunWorkerAsync()


            ' 0 only means the load was started. The data, the grid fill and the switch to Kakutei
            ' all happen in bgWorkerHyoji_RunWorkerCompleted.
            rtn = 0

            Exit Try
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            errMsg = ex.Message() & vbNewLine & vbNewLine _
                        & st.GetMethod().ReflectedType.ToString _
                        & vbNewLine & st.GetMethod().Name

            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
        Finally
            If errMsg <> "" Then
                MessageBox.Show(errMsg, "開始在庫登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                ' Any exception while starting the listing drops the screen to InitErr, which
                ' hides the input panel.
                SubChangeMode(MyMode.InitErr)
            End If

        End Try

        Return rtn

    End Function


    #Region "データ表示(別スレッド)"
    ''' <summary>
    ''' Runs on a worker thread. It reads the search controls through Me.Invoke, because WinForms
    ''' controls may only be touched on their own thread, and stores the values in
    ''' MDL_F02_Main.m_Joken. It then loads a new DataSet through StockDataAccess.ReadZaikoData.
    ''' e.Result stays -255 until the read succeeds, and RunWorkerCompleted treats any negative
    ''' result as a system error.
    ''' </summary>
    Private Sub bgWorkerHyoji_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerHyoji.DoWork
        Dim errMsg As String = ""

        Try
            e.Result = -255

            '取得する条件を構造体に設定
            MDL_F02_Main.m_Joken.Initialize()
            ' Invoke blocks until the UI thread has copied all three values, so m_Joken is
            ' complete before the read starts.
            Me.Invoke(New MethodInvoker(Sub()
                MDL_F02_Main.m_Joken.SoukoCd = txtSoukoCd.Text
                MDL_F02_Main.m_Joken.HinCd = txtHinCd.Text
                MDL_F02_Main.m_Joken.OnlyDataAri = chkOnlyDataAri.Checked
            End Sub))

            ' A new DataSet for each load, so rows from an earlier listing can never mix into this
            ' one.
            m_ds = New DataSet

            '在庫開始日を取得するデータセットを返す
            If StockDataAccess.ReadZaikoData(m_ds, errMsg) < 0 Then Exit Sub

            e.Result = 0

            Exit Try

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            errMsg = ex.Message() & vbNewLine & vbNewLine _
                        & st.GetMethod().ReflectedType.ToString _
                        & vbNewLine & st.GetMethod().Name
        Finally
            If errMsg <> "" Then
                MessageBox.Show(errMsg, "開始在庫登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    Private Sub bgWorkerHyoji_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkerHyoji.ProgressChanged

    End Sub

    ''' <summary>
    ''' Back on the UI thread. A negative result enters InitErr and calls FK01_FncToTopGamenEx.
    ''' Otherwise it sizes the grid to table 0, applies the styles, copies the values, locks the
    ''' name columns, puts the editor on the first quantity cell and enters Kakutei. Finally
    ''' re-enables the form and stops the animation in every case.
    ''' </summary>
    Private Sub bgWorkerHyoji_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerHyoji.RunWorkerCompleted

        Dim errMsg As String = ""

        Try

            If CInt(e.Result) < 0 Then
                'システムエラーでトップメニューに戻る（終了）
                SubChangeMode(MyMode.InitErr)
                Call FK01.FK01_FncToTopGamenEx(Me.Handle, errMsg)
                Exit Try
            End If

            With spdMaster.ActiveSheet

                ' With zero rows, styling and filling are skipped and the grid stays empty, but
                ' the steps below still run and the mode still becomes Kakutei.
                .RowCount = m_ds.Tables(0).Rows.Count
                If .RowCount <> 0 Then
                    '全て'テキスト'にしてから各列の設定
                    .Cells(0, 1, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT

                    ' Column 0 keeps its default style. Columns 1 onwards were first set to text,
                    ' and the three quantity columns are then given their number styles, so these
                    ' lines must come after the text assignment.
                    .Cells(0, enmCol.StKaznSur, .RowCount - 1, enmCol.StKaznSur).StyleName = C_STYLENAME_SUR
                    .Cells(0, enmCol.StKaznJur, .RowCount - 1, enmCol.StKaznJur).StyleName = C_STYLENAME_JUR
                    .Cells(0, enmCol.StKaznKinNuki, .RowCount - 1, enmCol.StKaznKinNuki).StyleName = C_STYLENAME_INTEGER

                    'データを設定
                    For i As Integer = 0 To m_ds.Tables(0).Rows.Count - 1
                        With m_ds.Tables(0).Rows(i)
                            ' CStr and CDec throw on a DBNull value, so every row must carry
                            ' non-null HIN_CD, HIN_NM, HIN_BNR_NM, SUR, JUR and ZEIOFF. Otherwise
                            ' Catch stops the fill and the mode does not change.
                            spdMaster.ActiveSheet.Cells(i, enmCol.HinCd).Text = CStr(.Item("HIN_CD")).Trim
                            spdMaster.ActiveSheet.Cells(i, enmCol.HinNm).Text = CStr(.Item("HIN_NM")).Trim
                            spdMaster.ActiveSheet.Cells(i, enmCol.HinBnrNm1).Text = CStr(.Item("HIN_BNR_NM")).Trim

                            spdMaster.ActiveSheet.Cells(i, enmCol.StKaznSur).Value = CDec(.Item("SUR"))
                            spdMaster.ActiveSheet.Cells(i, enmCol.StKaznJur).Value = CDec(.Item("JUR"))
                            spdMaster.ActiveSheet.Cells(i, enmCol.StKaznKinNuki).Value = CDec(.Item("ZEIOFF"))

                        End With
                    Next

                    'セルの書式設定
                    If SetSpdCellLock(0, .RowCount - 1, errMsg) < 0 Then
                        ' Exit Sub inside the Try still runs Finally, so the form is re-enabled
                        ' and the lock message shown, but the mode stays as it was.
                        Exit Sub
                    End If
                End If

            End With

            '商品頭マーク部分にフォーカスセット
            spdMaster.ActiveSheet.SetActiveCell(0, enmCol.HinBnrNm1)
            ' Activating HinBnrNm1 with Top and Left first scrolls the grid to its top-left.
            ' Activating HinCd with Nearest then sets the active cell without scrolling further.
            ' SubF6Syori and bgWorkerKousin_RunWorkerCompleted use the same two steps.
            spdMaster.ShowActiveCell( _
                FarPoint.Win.Spread.VerticalPosition.Top, _
                FarPoint.Win.Spread.HorizontalPosition.Left _
                )

            'コードの行にフォーカスセット
            spdMaster.ActiveSheet.SetActiveCell(0, enmCol.HinCd)
            spdMaster.ShowActiveCell( _
                FarPoint.Win.Spread.VerticalPosition.Nearest, _
                FarPoint.Win.Spread.HorizontalPosition.Nearest _
                )

            ' The editor starts on the first row's SUR cell. On an empty grid, ShowEditor's range
            ' check ignores the call.
            ShowEditor(0, enmCol.StKaznSur)

            SubChangeMode(MyMode.Kakutei)

            Exit Try

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            errMsg = ex.Message() & vbNewLine & vbNewLine _
                        & st.GetMethod().ReflectedType.ToString _
                        & vbNewLine & st.GetMethod().Name
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

            If errMsg <> "" Then
                MessageBox.Show(errMsg, "開始在庫登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub
    #End Region


    #Region "F5.登録"
    ''' <summary>
    ''' Registers the changed rows. It writes back the open editor, disables the form, runs
    ''' FncErrCheck, logs the action and starts bgWorkerKousin. Run records whether the worker was
    ''' started: if it was, bgWorkerKousin_RunWorkerCompleted re-enables the form, and if not, this
    ''' method's Finally does.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()
        Dim errMsg As String = ""
        Dim Run As Boolean = False
        Try
            HideEditor()

            lblSetumei.Text = ""

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()

            ' FncErrCheck returns 0 when saving may go ahead. On a negative result the Exit Sub
            ' still runs Finally, which re-enables the form because Run is still False.
            If FncErrCheck() < 0 Then
                Exit Sub
            End If

            'ログ出力
            FK01.FK01_WriteOpeLog("登録", "在庫開始日: " & lblZaikoKaisiYmd.Text _
                                  & ", 倉庫コード：" & Me.txtSoukoCd.Text _
                                  & ", 商品コード: " & Me.txtHinCd.Text.Trim)


            Run = True
            'データ更新(時間がかかる作業を行う）
            bgWorkerKousin.RunWorkerAsync()

            Exit Try

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            errMsg = ex.Message() & vbNewLine & vbNewLine _
                        & st.GetMethod().ReflectedType.ToString _
                        & vbNewLine & st.GetMethod().Name
        Finally
            If errMsg <> "" Then
                MessageBox.Show(errMsg, "開始在庫登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            If Run = False Then
                Me.Enabled = True
                Me.Cursor = Cursors.Default
                Ani_ProgressRev1.EndDsp()
            End If
        End Try

    End Sub
    #End Region

    #Region "F6.取消"
    ''' <summary>
    ''' Discards the listing and returns to Init. With unsaved edits it asks first, with Yes
    ''' (Button1) as the default here, unlike closing or reloading. On No the editor goes back to
    ''' its cell.
    ''' </summary>
    Protected Overrides Sub SubF6Syori()

        Dim errMsg As String = ""

        Try
            HideEditor()

            If btnF5.Enabled = True Then
                If MessageBox.Show("表示内容を破棄してよろしいですか？", "開始在庫登録", _
                   MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.No Then
                    '終了キャンセル
                    If m_curRow < 0 Then
                        ShowEditor(0, 1)
                    Else
                        ShowEditor(m_curRow, m_curCol)
                    End If

                    Exit Sub
                End If
            End If


            '一覧クリア
            spdMaster.ActiveSheet.RowCount = 0

            '商品頭マーク部分にフォーカスセット
            spdMaster.ActiveSheet.SetActiveCell(0, enmCol.HinBnrNm1)
            spdMaster.ShowActiveCell( _
                FarPoint.Win.Spread.VerticalPosition.Top, _
                FarPoint.Win.Spread.HorizontalPosition.Left _
                )

            'コードの行にフォーカスセット
            spdMaster.ActiveSheet.SetActiveCell(0, enmCol.HinCd)
            spdMaster.ShowActiveCell( _
                FarPoint.Win.Spread.VerticalPosition.Nearest, _
                FarPoint.Win.Spread.HorizontalPosition.Nearest _
                )

            ' After the grid is emptied, ShowEditor's range check ignores this call, and its
            ' Finally leaves focus on the grid.
            ShowEditor(0, 1)

            lblSetumei.Text = ""

            ' Back in Init the search fields unlock and F6 goes out of use again.
            SubChangeMode(MyMode.Init)

            Exit Try

        Catch ex As Exception

            Dim st As StackFrame = New StackTrace().GetFrame(0)
            errMsg = ex.Message() & vbNewLine & vbNewLine _
                        & st.GetMethod().ReflectedType.ToString _
                        & vbNewLine & st.GetMethod().Name
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

            If errMsg <> "" Then
                MessageBox.Show(errMsg, "開始在庫登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

    End Sub
    #End Region

    ''' <summary>
    ''' Opens StockImportForm as a modal dialog, with F7 shown as in use while it is open. Finally
    ''' sets F7 back to usable even if the dialog throws.
    ''' </summary>
    Protected Overrides Sub SubF7Syori()

        Dim errMsg As String = ""
        Try
            Dim frm As New StockImportForm

            SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.InUse)
            frm.ShowDialog(Me)
            frm.Dispose()

            Exit Try
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            errMsg = ex.Message() & vbNewLine & vbNewLine _
                        & st.GetMethod().ReflectedType.ToString _
                        & vbNewLine & st.GetMethod().Name
        Finally
            If errMsg <> "" Then
                MessageBox.Show(errMsg, "開始在庫登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.CanUse)

        End Try

    End Sub

    ''' <summary>
    ''' F8 is out of use in every mode that SubChangeMode sets, and this override does nothing.
    ''' </summary>
    Protected Overrides Sub SubF8Syori()

    End Sub

    ''' <summary>
    ''' F9 is out of use in every mode that SubChangeMode sets, and this override does nothing.
    ''' </summary>
    Protected Overrides Sub SubF9Syori()

    End Sub

    #Region "F10.出力"
    ''' <summary>
    ''' Opens PrintOutputForm as a modal dialog, pre-filled with the current item and warehouse
    ''' codes and with CdCheck run on each copied code. F10 is shown as in use while the dialog is
    ''' open and made usable again in Finally.
    ''' </summary>
    Protected Overrides Sub SubF10Syori()

        Dim errMsg As String = ""
        Try
            Dim frm As New PrintOutputForm
            frm.txtHinCd.Text = txtHinCd.Text
            frm.txtHinCd.CdCheck()
            frm.txtSoukoCd.Text = txtSoukoCd.Text
            frm.txtSoukoCd.CdCheck()

            SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.InUse)
            frm.ShowDialog(Me)
            frm.Dispose()

            Exit Try
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            errMsg = ex.Message() & vbNewLine & vbNewLine _
                        & st.GetMethod().ReflectedType.ToString _
                        & vbNewLine & st.GetMethod().Name
        Finally
            If errMsg <> "" Then
                MessageBox.Show(errMsg, "開始在庫登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)

        End Try
    End Sub
    #End Region

    ''' <summary>
    ''' F11 is out of use in every mode that SubChangeMode sets, and this override does nothing.
    ''' </summary>
    Protected Overrides Sub SubF11Syori()

    End Sub

    ''' <summary>
    ''' Pre-save check for SubF5Syori. It returns 0 to allow saving and -255 when an exception is
    ''' caught. Setting errRow and errCol to a cell makes Finally re-enable the form, put the editor
    ''' on that cell and show the message. errMsg is then cleared, so the second MessageBox below
    ''' does not repeat it.
    ''' </summary>
    Private Function FncErrCheck() As Integer
        Dim errMsg As String = ""
        Dim errRow As Integer = -1
        Dim errCol As Integer = -1
        Dim rtn As Integer = -255


        Try
            '登録チェック


            '-------------------------------- 正常終了 -------------------------------

            rtn = 0

            Exit Try
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            errMsg = ex.Message() & vbNewLine & vbNewLine _
                        & st.GetMethod().ReflectedType.ToString _
                        & vbNewLine & st.GetMethod().Name
        Finally
            ' Both coordinates must be set for the editor to be placed. A message with no cell
            ' falls through to the plain MessageBox further down.
            If errRow <> -1 And errCol <> -1 Then
                Me.Enabled = True
                Me.ActiveControl = spdMaster
                ShowEditor(errRow, errCol)

                If errMsg <> "" Then
                    MessageBox.Show(errMsg, "開始在庫登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    errMsg = ""
                End If
            End If


            If errMsg <> "" Then
                MessageBox.Show(errMsg, "開始在庫登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        Return rtn

    End Function

    ''' <summary>
    ''' Runs on bgWorkerKousin's thread. It builds a DataTable of SOUKO_CD, HIN_CD, SUR, JUR and
    ''' ZEIOFF from the marked grid rows, reading the grid through Me.Invoke, and hands the table to
    ''' StockDataAccess.Write_R31_SOUKO_HIN. It returns 0 on success and -255 when the write fails
    ''' or an exception occurs.
    ''' </summary>
    Private Function DbKousin() As Integer
        Dim errMsg As String = ""
        Dim rowCnt As Integer

        Dim rtn As Integer = -255

        Try

            '更新Table定義
            Dim dt As New DataTable

            dt.Columns.Add("SOUKO_CD", GetType(String))
            dt.Columns.Add("HIN_CD", GetType(String))
            dt.Columns.Add("SUR", GetType(Decimal))
            dt.Columns.Add("JUR", GetType(Decimal))
            dt.Columns.Add("ZEIOFF", GetType(Decimal))

            ' The grid and the text boxes belong to the UI thread, so the rows are collected
            ' inside Invoke, which waits until the table is filled before the write below.
            Me.Invoke(New MethodInvoker(Sub()
                With spdMaster.ActiveSheet
                    For rowCnt = 0 To .RowCount - 1
                        '変更になったものだけ処理
                        If CInt(.Cells(rowCnt, enmCol.HenkoFlg).Value) = 1 Then

                            Dim dr As DataRow = (dt.NewRow)

                            ' Every row gets the warehouse from txtSoukoCd, which stays read-only
                            ' while a listing is shown.
                            dr("SOUKO_CD") = txtSoukoCd.Text
                            dr("HIN_CD") = .Cells(rowCnt, enmCol.HinCd).Text

                            ' CDec of an empty quantity cell gives 0, so a cleared value is stored
                            ' as 0.
                            dr("SUR") = CDec(.Cells(rowCnt, enmCol.StKaznSur).Value)
                            dr("JUR") = CDec(.Cells(rowCnt, enmCol.StKaznJur).Value)
                            dr("ZEIOFF") = CDec(.Cells(rowCnt, enmCol.StKaznKinNuki).Value)

                            dt.Rows.Add(dr)
                        End If
                    Next rowCnt
                End With
            End Sub))

            If StockDataAccess.Write_R31_SOUKO_HIN(dt, errMsg) < 0 Then Exit Try

            rtn = 0

            Exit Try

        Catch ex As Exception

            Dim st As StackFrame = New StackTrace().GetFrame(0)
            errMsg = ex.Message() & vbNewLine & vbNewLine _
                        & st.GetMethod().ReflectedType.ToString & vbNewLine & st.GetMethod().Name
        Finally
            If errMsg <> "" Then
                MessageBox.Show(errMsg, "開始在庫登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        Return rtn

    End Function

    Private Sub bgWorkerKousin_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerKousin.DoWork
        Dim errMsg As String = ""

        Try
            e.Result = -255
            Dim wkRtn As Integer = -255

            wkRtn = DbKousin()
            ' DbKousin's return code travels to RunWorkerCompleted through e.Result.
            e.Result = wkRtn

            Exit Try

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            errMsg = ex.Message() & vbNewLine & vbNewLine _
                        & st.GetMethod().ReflectedType.ToString _
                        & vbNewLine & st.GetMethod().Name
        Finally
            If errMsg <> "" Then
                MessageBox.Show(errMsg, "開始在庫登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    Private Sub bgWorkerKousin_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkerKousin.ProgressChanged

    End Sub

    ''' <summary>
    ''' Only -255 counts as a system error and returns to the top screen. Any other result clears
    ''' the grid and goes back to Init for a new search. Finally re-enables the form and stops the
    ''' animation, which pairs with SubF5Syori having started the worker with the form disabled.
    ''' </summary>
    Private Sub bgWorkerKousin_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerKousin.RunWorkerCompleted
        Dim errMsg As String = ""

        Try

            If CInt(e.Result) = -255 Then
                'システムエラーでトップメニューに戻る（終了）
                Call FK01.FK01_FncToTopGamenEx(Me.Handle, errMsg)
            Else

                '一覧クリア
                spdMaster.ActiveSheet.RowCount = 0

                '商品頭マーク部分にフォーカスセット
                spdMaster.ActiveSheet.SetActiveCell(0, enmCol.HinBnrNm1)
                spdMaster.ShowActiveCell( _
                    FarPoint.Win.Spread.VerticalPosition.Top, _
                    FarPoint.Win.Spread.HorizontalPosition.Left _
                    )

                'コードの行にフォーカスセット
                spdMaster.ActiveSheet.SetActiveCell(0, enmCol.HinCd)
                spdMaster.ShowActiveCell( _
                    FarPoint.Win.Spread.VerticalPosition.Nearest, _
                    FarPoint.Win.Spread.HorizontalPosition.Nearest _
                    )

                ' The grid was just emptied, so ShowEditor's range check ignores this call.
                ShowEditor(0, 1)

                lblSetumei.Text = ""
                SubChangeMode(MyMode.Init)

            End If

            Exit Try

        Catch ex As Exception

            Dim st As StackFrame = New StackTrace().GetFrame(0)
            errMsg = ex.Message() & vbNewLine & vbNewLine _
                        & st.GetMethod().ReflectedType.ToString _
                        & vbNewLine & st.GetMethod().Name
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

            If errMsg <> "" Then
                MessageBox.Show(errMsg, "開始在庫登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Enter in a filled warehouse field moves to the next control. In an empty field it opens the
    ''' code lookup through ShowSansyo, as if F4 had been pressed.
    ''' </summary>
    Private Sub txtSoukoCd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtSoukoCd.KeyDown
        If e.KeyCode = Keys.Enter Then

            If txtSoukoCd.Text <> "" Then
                Me.SelectNextControl(txtSoukoCd, True, True, True, True)
            Else
                txtSoukoCd.ShowSansyo(New KeyEventArgs(Keys.F4))
            End If
        End If

    End Sub

End Class
