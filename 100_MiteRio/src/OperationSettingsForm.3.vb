' Builds the operation-settings form: the constructor restores window size and position from the
' program's INI file, stacks and docks the panels, defines the two spreadsheets (spdMain and
' _displaySpread), fills the accounting-software combo, and then sets which cells can be edited.
' Load registers the form as the active program, sets shortcut keys and calls FncShowItiran;
' FormClosing writes the operation log and saves the window state and geometry back to the same
' INI keys. SetSpdDefine must run before SetSpdCellLock, because it fixes the column count at 8
' and the lock ranges assume those indexes. Each routine turns an exception into a message naming
' the failing method and shows it in its Finally block.
Option Strict On
Option Explicit On

Imports System
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors
Imports System.Drawing

Partial Public Class OperationSettingsForm
    Inherits FRM_COM01_001

    Private m_SpdMouseDownFlg As Boolean = False                               'スプレッドマウスボタン押下フラグ

    Private m_colorSelected As Color = Color.DarkSlateBlue                         '選択中の色

#Region "フォーム関連処理"
    ''' <summary>
    ''' コンストラクタ 
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' 基本初期化
        InitializeComponent()

        ' An empty strErrMsg means success; the Finally block shows a message and aborts the
        ' dialog only when it is non-empty. SetSpdCellLock also writes into it by reference.
        Dim strErrMsg As String = ""
        ' Reused as the ByRef output of every INI read, so each read overwrites the previous
        ' value.
        Dim strIniVal As String = ""
        ' The INI values are parsed with CInt, so a non-numeric stored width, height, top or left
        ' throws here and is reported by the Catch below. When the stored state is Maximized, the
        ' saved geometry is skipped. When it is Minimized, nothing is restored and the designer
        ' size applies.
        Try
            Me.Text = lblFrmTitle.Text
            '権限設定
            m_kengenUpd = FK01_Kengen_CanExecute(-1)

            ' WinForms docks controls in reverse z-order, so sending these panels to the back
            ' makes them claim their edges before the Fill panels take the remaining space.
            pnl1.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()

            ' The four detail panels all dock Fill below and so share one area. Starting them
            ' hidden leaves it to later code to decide which one appears.
            pnlDefault.Visible = False
            pnlSonota.Visible = False
            pnlKaikei.Visible = False
            pnlHyoji.Visible = False

            pnlSentaku.Dock = DockStyle.Top
            pnlDefault.Dock = DockStyle.Fill
            pnlSonota.Dock = DockStyle.Fill
            pnlKaikei.Dock = DockStyle.Fill
            pnlHyoji.Dock = DockStyle.Fill

            'スプレッドが重なった部門
            _bugyoGroup.Dock = DockStyle.Top

            'フォームサイズを設定
            If Com05.Com05_IniGet(gstrMyPgIniFullPath, Name, "WindowState", strIniVal) = 0 And strIniVal <> "" Then
                'フォームの状態(0:Normal 1:Minimized 2:Maximized)
                If strIniVal = CStr(FormWindowState.Maximized) Then
                    'WindowStateは最後にセットする
                    Me.WindowState = FormWindowState.Maximized
                ElseIf strIniVal <> CStr(FormWindowState.Minimized) Then
                    'フォームの幅を設定
                    If Com05.Com05_IniGet(gstrMyPgIniFullPath, Name, "GamenWidth", strIniVal) = 0 And strIniVal <> "" Then Me.Width = CInt(strIniVal)
                    'フォームの高さを設定
                    If Com05.Com05_IniGet(gstrMyPgIniFullPath, Name, "GamenHeight", strIniVal) = 0 And strIniVal <> "" Then Me.Height = CInt(strIniVal)
                    '上部の位置を設定
                    If Com05.Com05_IniGet(gstrMyPgIniFullPath, Name, "GamenTop", strIniVal) = 0 And strIniVal <> "" Then Me.Top = CInt(strIniVal)
                    '左側の位置を設定
                    If Com05.Com05_IniGet(gstrMyPgIniFullPath, Name, "GamenLeft", strIniVal) = 0 And strIniVal <> "" Then Me.Left = CInt(strIniVal)
                End If
            End If

            ' Both grids fill their containers so they resize with the form.
            spdMain.Dock = DockStyle.Fill
            _displaySpread.Dock = DockStyle.Fill

            'スプレッド定義
            If SetSpdDefine() <> 0 Then Exit Sub
            ' Both define routines show their own message and return nonzero on failure. strErrMsg
            ' stays empty here, so Exit Sub stops construction without a second message and
            ' without setting DialogResult to Abort.
            If SetSpdDefineSpdHyoji() <> 0 Then Exit Sub

            ' The tax calculator is bound to the shared main connection gcnnMain.
            _taxCalculator = New CLS_M01_Kazei(gcnnMain)

            Call MakeSentakuList()

            ' The operation-log retention label, input and captions stay visible only when
            ' gstrInpMan is exactly "9999"; for every other value they are hidden.
            If gstrInpMan <> "9999" Then
                lblTitleOpelogSaveMo.Visible = False
                txtOpelogSaveMo.Visible = False
                Label6.Visible = False
                lblOpelogSaveMo.Visible = False
            End If


            '一覧入力（非表示）
            cboItiranCombo.Visible = False
            ' These in-list editors start hidden; Load passes the same five controls to
            ' CtlDef.SetShortcuts.
            txtItiranStr.Visible = False
            txtItiranDate.Visible = False
            txtItiranNum.Visible = False
            txtItiranMstCd.Visible = False

            ' Both radio buttons start unchecked; SubChangeMode's Init branch checks RadioButton1.
            RadioButton1.Checked = False
            RadioButton2.Checked = False

            '------------------- 
            ' コンボボックス選択を追加 
            '------------------- 
            With cboKAIKEI_SOFT
                ' Clearing first means the combo holds exactly the four entries added below, even
                ' if the designer preset some.
                .Items.Clear()

                ' Each entry's Tag carries its numeric code: blank is 0, then 1, 3 and 4. No entry
                ' uses code 2, so a selected Tag can be matched only against these four values.
                .Items.Add(New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("", "", ContentAlignment.MiddleLeft, False, True)))
                .Items(.Items.Count - 1).Tag = 0

                .Items.Add(New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("弥生", "", ContentAlignment.MiddleLeft, False, True)))
                .Items(.Items.Count - 1).Tag = 1

                .Items.Add(New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("奉行i", "", ContentAlignment.MiddleLeft, False, True)))
                .Items(.Items.Count - 1).Tag = 3

                .Items.Add(New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("大蔵大臣", "", ContentAlignment.MiddleLeft, False, True)))
                .Items(.Items.Count - 1).Tag = 4
            End With

            'SPREAD定義の後に呼ぶ
            If SetSpdCellLock(0, spdMain.ActiveSheet.Rows.Count - 1, strErrMsg) < 0 Then Exit Sub

            'SPREAD定義の後に呼ぶ
            With _displaySpread
                ' Locks every cell of the display grid as uneditable and skipped by focus
                ' movement, using the row and column counts set by SetSpdDefineSpdHyoji.
                SpdComm.SetCellState(.ActiveSheet, 0, 0, _displaySpread.ActiveSheet.Rows.Count - 1, _displaySpread.ActiveSheet.ColumnCount - 1, SpdComm.genmCellState.UnEditable_Skip)
            End With

        Catch ex As Exception
            ' A StackTrace created here has this constructor as frame 0, so the message ends with
            ' the form's type and the constructor's method name.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0) '層の一番上にあるStackFrameオブジェクトを取得
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                      & sf.GetMethod.Name

        Finally
            ' Set either by an exception or by SetSpdCellLock's error output; either way the user
            ' sees it and the dialog result becomes Abort.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "運用設定", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = DialogResult.Abort
            End If
        End Try
    End Sub

    ''' <summary>
    ''' フォームロードイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FRM_C15_001_Load(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles MyBase.Load
        Dim strErrMsg As String = ""

        Try

            'FK01_Setカレント実行PG情報
            If FK01_UpdateActivePG(gstrPgID, Me.Handle, strErrMsg) < 0 Then Exit Sub

            'ショートカットキー設定
            CtlDef.SetShortcuts(Me, GcShortcut1, New String() {cboItiranCombo.Name, txtItiranDate.Name, txtItiranMstCd.Name, txtItiranNum.Name, txtItiranStr.Name}, True)

            ' Runs only after the active-program registration succeeds; a failure there exits
            ' early and shows strErrMsg from the Finally block.
            Call FncShowItiran()

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0) '層の一番上にあるStackFrameオブジェクトを取得
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                      & sf.GetMethod.Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "運用設定", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' フォームクロージングイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FRM_M32_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        '操作ログ書き込み
        FK01_WriteOpeLog("終了", "")
        'フォームの状態
        Com05_IniSet(gstrMyPgIniFullPath, Name, "WindowState", CStr(Me.WindowState))
        'フォームの幅を設定
        Com05_IniSet(gstrMyPgIniFullPath, Name, "GamenWidth", CStr(Me.Width))
        'フォームの高さを設定
        Com05_IniSet(gstrMyPgIniFullPath, Name, "GamenHeight", CStr(Me.Height))
        '上部の位置を設定
        Com05_IniSet(gstrMyPgIniFullPath, Name, "GamenTop", CStr(Me.Top))
        '左側の位置を設定
        Com05_IniSet(gstrMyPgIniFullPath, Name, "GamenLeft", CStr(Me.Left))

    End Sub
#End Region

#Region "メソッド（処理）"
#Region "スプレッド関連処理"
    ''' <summary>
    ''' スプレッドの列属性を設定する
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetSpdDefine() As Integer
        Dim strErrMsg As String = ""
        Dim intRtn As Integer
        ' Defaults to C_ERROR so that any Exit Function or exception returns failure; only a full
        ' run reaches the 0 at the end, which the constructor tests with <> 0.
        SetSpdDefine = C_ERROR

        Try

            spdMain.TabStripPolicy = TabStripPolicy.Never

            'spreadのフォーカス表示の設定
            SpdComm.SetFocusIndicator(spdMain)

            'spread入力モード設定  Ｆ２で編集中、Ｅｎｔｅｒで位置移動
            SpdComm.ChangeInputmap(spdMain)

            'ブロック選択による連続選択はなし
            spdMain.SelectionBlockOptions = SelectionBlockOptions.None

            'セル参照ルール　A1形式
            spdMain.ActiveSheet.ReferenceStyle = Model.ReferenceStyle.A1

            '一覧選択ルール
            With spdMain.ActiveSheet.Models.Selection
                '一覧の選択ルール 単一選択
                .SelectionPolicy = Model.SelectionPolicy.Single
                '一覧の選択方法 行単位
                .SelectionUnit = Model.SelectionUnit.Row
            End With

            spdMain.ActiveSheet.OperationMode = FarPoint.Win.Spread.OperationMode.Normal

            ' Registers a left-aligned, vertically centred text style (255 being passed as its
            ' size limit). A nonzero result exits with C_ERROR, and any message it placed in
            ' strErrMsg is shown by the Finally block.
            intRtn = SpdComm.AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT, strErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center)
            If intRtn <> 0 Then Exit Function

            With spdMain.ActiveSheet
                ' Applies the text style across the sheet's current cell range.
                .Cells(0, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT

                ' Fixes the grid at eight columns, indexes 0 to 7, which the hide list below and
                ' SetSpdCellLock's ranges rely on.
                .ColumnCount = 8

                'FCを非表示
                .Columns(0).Visible = False
                ' With columns 0, 2, 4, 5, 6 and 7 hidden, only columns 1 and 3 show in spdMain.
                .Columns(2).Visible = False
                .Columns(4).Visible = False
                .Columns(6).Visible = False
                .Columns(7).Visible = False
                .Columns(5).Visible = False
            End With

            'セル属性
            Dim dtlCellTypePass As FarPoint.Win.Spread.CellType.TextCellType
            ' A single-line text cell that masks its input with '*'.
            dtlCellTypePass = New FarPoint.Win.Spread.CellType.TextCellType
            '以下はTexttellの初期設定と一緒なので不要だが参考。　複数行にはしたくない
            dtlCellTypePass.AcceptsArrowKeys = FarPoint.Win.SuperEdit.AcceptsArrowKeys.Both
            dtlCellTypePass.CharacterCasing = CharacterCasing.Normal
            dtlCellTypePass.CharacterSet = FarPoint.Win.Spread.CellType.CharacterSet.AllIME
            dtlCellTypePass.DropDownButton = False
            dtlCellTypePass.Multiline = False
            dtlCellTypePass.PasswordChar = "*"c

            ' Registered under C_STYLENAME_PASSWORD so cells can take the masked, locked,
            ' left-aligned look by name.
            Dim pswdStyle As New NamedStyle(C_STYLENAME_PASSWORD)
            pswdStyle.CellType = dtlCellTypePass
            '数字STYLEの場合は、右寄せにする。  （TextCellTypeからCurrencyCellTypeへの変更も必要）
            pswdStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
            pswdStyle.Locked = True
            pswdStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center

            '追加
            spdMain.NamedStyles.Add(pswdStyle)

            SetSpdDefine = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0) '層の一番上にあるStackFrameオブジェクトを取得
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                      & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "運用設定", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' スプレッドの列属性を設定する
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetSpdDefineSpdHyoji() As Integer
        ' Mirrors SetSpdDefine for _displaySpread, with the same C_ERROR default and the same 0
        ' return on success.
        Dim strErrMsg As String = ""
        Dim intRtn As Integer
        SetSpdDefineSpdHyoji = C_ERROR

        Try

            _displaySpread.TabStripPolicy = TabStripPolicy.Never

            'spreadのフォーカス表示の設定
            SpdComm.SetFocusIndicator(_displaySpread)

            'spread入力モード設定  Ｆ２で編集中、Ｅｎｔｅｒで位置移動
            SpdComm.ChangeInputmap(_displaySpread)

            'ブロック選択による連続選択はなし
            _displaySpread.SelectionBlockOptions = SelectionBlockOptions.None

            'セル参照ルール　A1形式
            _displaySpread.ActiveSheet.ReferenceStyle = Model.ReferenceStyle.A1

            '一覧選択ルール
            With _displaySpread.ActiveSheet.Models.Selection
                '一覧の選択ルール 単一選択
                .SelectionPolicy = Model.SelectionPolicy.Single
                '一覧の選択方法 行単位
                .SelectionUnit = Model.SelectionUnit.Row
            End With

            _displaySpread.ActiveSheet.OperationMode = FarPoint.Win.Spread.OperationMode.Normal

            intRtn = SpdComm.AddNamedStyle_Text(_displaySpread, C_STYLENAME_TEXT, strErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center)
            If intRtn <> 0 Then Exit Function

            With _displaySpread.ActiveSheet
                .Cells(0, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT

                ' Eight columns as in spdMain, but column 5 is not hidden here, so columns 1, 3
                ' and 5 show.
                .ColumnCount = 8

                'FCを非表示
                .Columns(0).Visible = False
                .Columns(2).Visible = False
                .Columns(4).Visible = False
                .Columns(6).Visible = False
                .Columns(7).Visible = False
            End With


            SetSpdDefineSpdHyoji = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0) '層の一番上にあるStackFrameオブジェクトを取得
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                      & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "運用設定", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' スプレッドのセルロック設定()
    ''' </summary>
    ''' <param name="PI_FirstRow"></param>
    ''' <param name="PI_LastRow"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetSpdCellLock(PI_FirstRow As Integer,
                                    PI_LastRow As Integer,
                                    ByRef PO_ErrMsg As String) As Integer
        Const FUNCTION_NAME As String = "SetSpdCellLock"
        ' Returns C_ERROR unless every SetCellState call completes.
        SetSpdCellLock = C_ERROR

        Try
            ' Cleared first so the caller sees an empty message on success.
            PO_ErrMsg = ""
            '一旦、全項目ロック解除する。
            With spdMain
                ' Unlocks every column in the row range first, so any earlier lock state on those
                ' rows does not carry over before the fixed ranges are relocked.
                SpdComm.SetCellState(.ActiveSheet, PI_FirstRow, 0, PI_LastRow, spdMain.ActiveSheet.ColumnCount - 1, SpdComm.genmCellState.Editable_NoSkip)
            End With

            '動的に列定数となる。仕組み作ってないため、面倒なため、定数でべた書き
            '左の3列(0-2)は常に変更不可
            Dim LSTART_COL As Integer = 0
            ' For example, the constructor passes rows 0 to RowCount-1. Columns 0-2 and then 4-7
            ' are locked, which leaves column 3 as the only editable column; of the visible
            ' columns 1 and 3, column 1 is read-only.
            Dim LEND_COL As Integer = 2
            With spdMain
                SpdComm.SetCellState(.ActiveSheet, PI_FirstRow, LSTART_COL, PI_LastRow, LEND_COL,
                                     SpdComm.genmCellState.UnEditable_Skip)
            End With

            '最後の列も追加
            LSTART_COL = 4
            LEND_COL = 7
            With spdMain
                SpdComm.SetCellState(.ActiveSheet, PI_FirstRow, LSTART_COL, PI_LastRow, LEND_COL,
                                     SpdComm.genmCellState.UnEditable_Skip)
            End With


            SetSpdCellLock = C_NORMAL

        Catch ex As Exception
            ' Unlike the other routines, the error is returned through PO_ErrMsg rather than shown
            ' here; the caller decides whether to display it.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0) '層の一番上にあるStackFrameオブジェクトを取得
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                      & sf.GetMethod.Name

        End Try
    End Function

#End Region

    ''' <summary>
    ''' NOUSE:モード別画面項目制御処理
    ''' </summary>
    ''' <param name="PI_Mode">画面モード</param>
    ''' <remarks></remarks>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        Dim strErrMsg As String = ""
        Try

            ' InitErr hides pnl1 and disables F5 to F11. Init shows pnl1, enables F6, disables F7
            ' to F11, and enables F5 only when m_kengenUpd, set in the constructor from
            ' FK01_Kengen_CanExecute(-1), is True.
            Select Case PI_Mode
                Case MyMode.InitErr

                    pnl1.Visible = False

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.Init
                    pnl1.Visible = True

                    If m_kengenUpd Then
                        SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    End If

                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                    RadioButton1.Checked = True

                Case Else
                    ' Any other mode produces this message, which the Finally block shows.
                    strErrMsg = "入力パラメータが不正です。" & vbCrLf & "PI_Mode = " & PI_Mode & "  SubChangeModeプロシージャ"
            End Select

            ' m_mode records the requested mode after the controls have been switched.
            m_mode = PI_Mode

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0) '層の一番上にあるStackFrameオブジェクトを取得
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                      & sf.GetMethod.Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "運用設定", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#Region "イベント（処理）"
    ''' <summary>
    ''' Row-height changes on either spdMain or FpSpread1 go to the same ResizeEditor call, as do
    ''' column-width changes in the handler below.
    ''' </summary>
    Private Sub spdMain_RowHeightChanged(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.RowHeightChangedEventArgs) Handles spdMain.RowHeightChanged, FpSpread1.RowHeightChanged
        ResizeEditor()
    End Sub

    Private Sub spdMain_ColumnWidthChanged(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.ColumnWidthChangedEventArgs) Handles spdMain.ColumnWidthChanged, FpSpread1.ColumnWidthChanged
        ResizeEditor()
    End Sub

#End Region

End Class
