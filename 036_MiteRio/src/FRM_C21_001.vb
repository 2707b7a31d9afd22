' Keeps a grid-based list of era names, each row a two-character name with a start and end date,
' where each row's start date follows from the end date of the live row before it. FncShowItiran
' clears the grid and starts bgWorkerHyoji, which fetches rows through m_clsNengo; the completion
' handler fills the grid, locks cells by permission, and appends a blank row when the last end
' date is not 9999/12/31. Editing goes through floating editor controls over the active cell;
' m_curRow, m_curCol and m_curEditor are the shared state between ShowEditor, HideEditor and
' CellUpdateFromEditor. F5 validates with FncErrCheck, then bgWorkerKousin rewrites the table in
' one transaction and reloads.
Imports System.ComponentModel
Imports FarPoint.Win.Spread.CellType

Partial Public Class FRM_C21_001
    Inherits FRM_COM01_001

    '   定数定義
    Const C_GAMEN_NAME As String = "年号登録"
    ''' <summary>
    ''' Named styles are registered once in SetSpdDefine and then assigned to cells only by these
    ''' names, so a name used in a StyleName assignment must match a registered one exactly.
    ''' </summary>
    Const C_STYLENAME_DELCHK As String = "styDelChk"
    Const C_STYLENAME_TEXT As String = "styText"
    Const C_STYLENAME_TEXT_CENTER As String = "styTextCenter"
    Const C_STYLENAME_INTEGER As String = "styNum"

    ''' <summary>
    ''' The open end date. FncErrCheck requires it on the last live row, SpdAddRow puts it in every
    ''' appended row, and SetStartYmd never derives a next start date from it. Every check compares
    ''' it as text with Com06_DayFmt output or cell text, so it must stay in the same
    ''' slash-separated form those produce.
    ''' </summary>
    Const C_MAX_DATE As String = "9999/12/31"
    ''' <summary>
    ''' Start date SetStartYmd writes into a row that has no live row above it.
    ''' </summary>
    Const C_MIN_DATE As String = "0001/01/01"
    ''' <summary>
    ''' FncErrCheck demands exactly this many characters, not at most this many. The constructor
    ''' sets txtItiranNengo.MaxLength to a literal 2 with a character-based unit, so changing the
    ''' limit means changing both places.
    ''' </summary>
    Const C_MAX_CHAR_NENGO As Integer = 2
    ''' <summary>
    ''' Rows whose name equals one of these three are treated as fixed initial rows when the grid is
    ''' filled: they get no delete check box. The first two are locked from the delete column
    ''' through the end date, and the third leaves its end date (and the columns after it) editable.
    ''' </summary>
    Const C_DEFAULT_TAISYO As String = "大正"
    Const C_DEFAULT_SYOWA As String = "昭和"
    Const C_DEFAULT_HEISEI As String = "平成"

    Public Enum enmSht            'シート番号

        Bnr = 0

    End Enum

    ''' <summary>
    ''' Column order of the sheet. The values run from 0 to 7, which matches the ColumnCount of 8
    ''' set in SetSpdDefine and in the load handler. HenkoFlg receives "1" when a row is edited, an
    ''' empty TrkYmd marks a row not yet saved, and Cnter carries the value MakeNengoData increments
    ''' on save.
    ''' </summary>
    Public Enum enmCol
        HenkoFlg = 0
        DelBtn
        Nengo
        StartYmd
        EndYmd
        TrkYmd
        MntYmd
        Cnter
    End Enum

    ''' <summary>
    ''' Filled on the worker thread by GetNengoLst and read only in
    ''' bgWorkerHyoji_RunWorkerCompleted, after the worker has finished.
    ''' </summary>
    Dim m_NengoData As List(Of CLS_C21_Nengo.gtypNengo)
    Dim m_clsNengo As CLS_C21_Nengo
    ''' <summary>
    ''' Cell the floating editor currently belongs to. Only ShowEditor sets these, and HideEditor
    ''' and CellUpdateFromEditor write the editor's value back to this cell, so they must still
    ''' point at the old cell when the editor is hidden.
    ''' </summary>
    Dim m_curRow As Integer
    Dim m_curCol As Integer
    ''' <summary>
    ''' Editor control currently placed over the grid, or Nothing. SetEditor chooses it, ShowEditor
    ''' places and shows it, and HideEditor writes it back and clears it.
    ''' </summary>
    Dim m_curEditor As Control
    ''' <summary>
    ''' Set by MouseDown and cleared by EnterCell, LeaveCell and Enter. When it is still True as
    ''' spdMaster_Enter runs, focus stays on the grid instead of being handed to the editor.
    ''' </summary>
    Dim m_SpdMouseDownFlg As Boolean = False

    ''' <summary>
    ''' Column indexes copied from enmCol in SetSpdDefine. The code uses both these fields and
    ''' enmCol directly, so the two must stay in step.
    ''' </summary>
    Dim m_chgCol As Integer
    Dim m_delCol As Integer
    Dim m_nengoCol As Integer
    Dim m_stYmdCol As Integer
    Dim m_edYmdCol As Integer
    Dim m_trkYmdCol As Integer

    ''' <summary>
    ''' Last mode passed to SubChangeMode. It is assigned even when the mode value was rejected
    ''' there.
    ''' </summary>
    Private m_mode As MyMode
    Private Enum MyMode
        Init = 0
        InitErr
        ItiranChanged
    End Enum

    ''' <summary>
    ''' Sets up the title, permission flags, panel order and grid layout, and hides the two editors
    ''' and the grid; SubChangeMode(Init) makes the grid visible after the first load. Any exception
    ''' is shown and sets DialogResult to Abort.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        Const C_PROGRAM_NAME = C_GAMEN_NAME & "Load"
        Dim strErrMsg As String = ""

        Try

            '------------------------------------------------------------------------
            '   フォームタイトル設定
            '------------------------------------------------------------------------
            Me.Text = lblFrmTitle.Text

            '------------------------------------------------------------------------
            '   項目説明文設定
            '------------------------------------------------------------------------
            lblSetumei.Text = ""

            '------------------------------------------------------------------------
            '   Tagプロパティクリア
            '------------------------------------------------------------------------

            m_curEditor = Nothing
            '------------------------------------------------------------------------
            '   操作権限取得
            '------------------------------------------------------------------------
            m_kengenHyj = FK01.FK01_Kengen_CanSyokai(-1)
            ' The add, edit and delete flags set here decide cell locking, the delete check box,
            ' whether SpdAddRow adds rows, and whether F5 becomes usable. The view flag is checked
            ' only in the load completion handler.
            m_kengenAdd = FK01.FK01_Kengen_CanAdd(-1)
            m_kengenEdt = FK01.FK01_Kengen_CanEdit(-1)
            m_kengenDel = FK01.FK01_Kengen_CanDelete(-1)

            ' Docking is laid out in reverse z-order. Sending the panels to the back docks them
            ' first, so spdMaster with DockStyle.Fill takes only the space that is left.
            pnl1.SendToBack()
            pnlSetumei.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()
            spdMaster.Dock = DockStyle.Fill
            '------------------------------------------------------------------------
            '   スプレッド初期設定
            '------------------------------------------------------------------------
            If SetSpdDefine() <> 0 Then Exit Sub
            ' Runs only after SetSpdDefine succeeds. If it fails, the constructor returns before
            ' m_clsNengo and m_NengoData are created.
            m_clsNengo = New CLS_C21_Nengo(gcnnMain)
            m_NengoData = New List(Of CLS_C21_Nengo.gtypNengo)
            Me.txtItiranNengo.Visible = False
            Me.txtItiranDate.Visible = False

            ' The length counts characters rather than bytes, matching the exact character-count
            ' check in FncErrCheck.
            txtItiranNengo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
            txtItiranNengo.MaxLength = 2
            ' Hidden until the first load completes and SubChangeMode(Init) shows it.
            Me.spdMaster.Visible = False

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message ends with this
            ' class and method name. Every handler in this file uses the same pattern.
            Dim st As New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod().Name
        Finally
            ' A non-empty message means setup failed. The form is marked Abort so its caller can
            ' tell.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = DialogResult.Abort
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Registers this screen as active, restores the saved window geometry, and starts the first
    ''' asynchronous load. The form becomes usable only when bgWorkerHyoji_RunWorkerCompleted
    ''' finishes.
    ''' </summary>
    Private Sub FRM_C21_001_Load(sender As Object, e As EventArgs) Handles Me.Load
        Const C_PROGRAM_NAME As String = C_GAMEN_NAME & "Load"
        Dim strErrMsg As String = ""
        Dim wkStr As String = ""

        Try
            '------------------------------------------------------------------------
            '   ランチャーにアクティブになったPG IDを通知
            '------------------------------------------------------------------------
            If FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, strErrMsg) < 0 Then
                ' The registration call may have put text in strErrMsg, and the Finally block
                ' shows it on this early exit.
                Exit Sub
            End If

            '------------------------------------------------------------------------
            '   画面サイズ設定
            '------------------------------------------------------------------------
            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", wkStr) = 0 And wkStr <> "" Then
                ' The state is saved as the numeric value of FormWindowState. For example "2" is
                ' Maximized and restores only the state, while a saved Minimized leaves the form
                ' at its designer size. Any other value restores width, height, top and left, each
                ' only when its entry exists and is non-empty.
                If wkStr = CStr(FormWindowState.Maximized) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf wkStr = CStr(FormWindowState.Minimized) Then
                Else
                    ' CInt throws on a non-numeric entry, and the Catch turns that into a message
                    ' while loading continues no further.
                    If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", wkStr) = 0 And wkStr <> "" Then Me.Width = CInt(wkStr)
                    If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", wkStr) = 0 And wkStr <> "" Then Me.Height = CInt(wkStr)
                    If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", wkStr) = 0 And wkStr <> "" Then Me.Top = CInt(wkStr)
                    If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", wkStr) = 0 And wkStr <> "" Then Me.Left = CInt(wkStr)
                End If
            End If

            '------------------------------------------------------------------------
            '   初期データの取得
            '------------------------------------------------------------------------
            FncShowItiran()

        Catch ex As Exception
            Dim st As New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Asks for confirmation only when F5 is enabled. SubChangeMode turns F5 off after every load
    ''' and on only after an edit, so the question appears only with unsaved changes, and it
    ''' defaults to No.
    ''' </summary>
    Private Sub FRM_C21_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Const C_PROGRAM_NAME As String = C_GAMEN_NAME & "条件部"
        If btnF5.Enabled Then
            If MessageBox.Show("終了してよろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                e.Cancel = True  '本来終了に向かうところをキャンセルする
                ' Cancelling returns the user to editing: to the first name cell when no current
                ' row is recorded, otherwise to the current cell.
                If m_curRow < 0 Then
                    ShowEditor(0, enmCol.Nengo)
                Else
                    ShowEditor(m_curRow, m_curCol)
                End If
                Exit Sub
            End If
        End If

        ' Reached only when the close goes ahead: the close is logged and the geometry is saved.
        FK01.FK01_WriteOpeLog("終了", "")

        '------------------------------------------------------------------------
        '   画面サイズ情報をファイルに書き出す
        '------------------------------------------------------------------------
        Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(CInt(Me.WindowState)))
        ' The size and position are saved even when the form is maximized or minimized; on the
        ' next load only the WindowState entry decides whether they are used.
        Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
        Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))
        Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
        Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))
    End Sub

    Private Sub FRM_C21_001_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

    End Sub
#Region "一覧表示関連"

    ''' <summary>
    ''' Configures the sheet: single-cell selection, four named styles, eight columns with only
    ''' name, start date, end date and the delete column visible, and no rows. Returns 0 on success
    ''' and -255 when a style registration fails or anything throws; the helpers put their error
    ''' text in strErrMsg for the Finally block to show.
    ''' </summary>
    Private Function SetSpdDefine() As Integer
        Const C_PROGRAM_NAME As String = C_GAMEN_NAME & "Load"
        Dim strErrMsg As String = ""
        Dim iRet As Integer = -255

        Try
            '   スプレッド初期設定
            spdMaster.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always
            ' These helpers are applied before the sheet and style settings below.
            SetFocusIndicator(spdMaster)
            ChangeInputmap(spdMaster)

            spdMaster.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None

            '　   Formulas and custom names must be loaded with R1C1 reference style
            spdMaster.ActiveSheet.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
            ' Fixed row heights and column widths keep the editor geometry computed by
            ' ResizeEditor valid, apart from the resize events handled below.
            spdMaster.ActiveSheet.Columns.Default.Resizable = False
            spdMaster.ActiveSheet.Rows.Default.Resizable = False

            '   各シートのスプレッド初期化
            '       名前付きセルタイプ登録
            With spdMaster.ActiveSheet.Models.Selection
                ' Only one cell can ever be selected, which the single floating editor relies on.
                .SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
                .SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell
            End With

            '   キー移動を制御
            spdMaster.ActiveSheet.OperationMode = FarPoint.Win.Spread.OperationMode.Normal

            ' An Exit Try here skips iRet = 0, so any registration failure makes the method return
            ' -255.
            If AddNamedStyle_CheckBox(spdMaster, C_STYLENAME_DELCHK, strErrMsg, False, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then Exit Try
            If AddNamedStyle_Text(spdMaster, C_STYLENAME_TEXT, strErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then Exit Try
            If AddNamedStyle_Text(spdMaster, C_STYLENAME_TEXT_CENTER, strErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then Exit Try
            If AddNamedStyle_Currency(spdMaster, C_STYLENAME_INTEGER, 0, 0, 999999999, False, strErrMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.No) <> 0 Then Exit Try

            With spdMaster.ActiveSheet
                '------------------------------------------------------------------------
                '    スプレッド列設定
                '               行数：0
                '               先頭データ行：行番号1
                '------------------------------------------------------------------------
                .ColumnCount = 8
                ' The grid starts empty; rows come only from the load handler and SpdAddRow.
                ' Column 0 is HenkoFlg, the change marker, and is hidden.
                .RowCount = 0
                .Columns(0).Visible = False

                With .Columns(enmCol.Nengo)
                    .Label = "年号"
                    .Width = 50.0
                End With

                With .Columns(enmCol.StartYmd)
                    .Label = "開始日"
                    .Width = 100.0
                End With

                With .Columns(enmCol.EndYmd)
                    .Label = "終了日"
                    .Width = 100.0
                End With

                ' Hidden columns still carry data used on save: TrkYmd decides new versus existing
                ' and Cnter supplies the update counter.
                .Columns(enmCol.TrkYmd).Visible = False
                .Columns(enmCol.MntYmd).Visible = False
                .Columns(enmCol.Cnter).Visible = False

                ' The same assignments set the m_*Col fields each time this runs.
                m_chgCol = enmCol.HenkoFlg
                m_delCol = enmCol.DelBtn
                m_nengoCol = enmCol.Nengo
                m_stYmdCol = enmCol.StartYmd
                m_edYmdCol = enmCol.EndYmd
                m_trkYmdCol = enmCol.TrkYmd

            End With
            '------------------------------------------------------------------------
            '    スプレッド表示設定
            '------------------------------------------------------------------------
            iRet = 0

        Catch ex As Exception
            Dim st As New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        ' Returns 0 only when the whole Try block ran; -255 otherwise.
        Return iRet

    End Function

    ''' <summary>
    ''' Sets editability for rows PI_FirstRow to PI_LastRow, choosing the rule only from the TrkYmd
    ''' text of the first row. Returns 0, or -255 with the exception text in PO_ErrMsg.
    ''' </summary>
    Private Function SetSpdCellLock(ByVal PI_FirstRow As Integer, ByVal PI_LastRow As Integer, ByRef PO_ErrMsg As String) As Integer
        Const C_PROGRAM_NAME As String = C_GAMEN_NAME & "Load"
        Dim iRet As Integer = -255

        Try

            PO_ErrMsg = ""

            ' VB's And binds tighter than Or, so this reads as (add permission and a new row) or
            ' (edit permission and an existing row); an empty TrkYmd marks a row that has never
            ' been saved.
            If m_kengenAdd = True And spdMaster.ActiveSheet.Cells(PI_FirstRow, enmCol.TrkYmd).Text = "" _
                Or m_kengenEdt = True And spdMaster.ActiveSheet.Cells(PI_FirstRow, enmCol.TrkYmd).Text <> "" Then

                ' The whole row from the delete column on is opened first, then the start date is
                ' locked again because SetStartYmd and SpdAddRow derive it from the previous row.
                SetCellState(spdMaster.ActiveSheet, PI_FirstRow, enmCol.DelBtn, PI_LastRow, spdMaster.ActiveSheet.ColumnCount - 1, genmCellState.Editable_NoSkip)
                SetCellState(spdMaster.ActiveSheet, PI_FirstRow, enmCol.StartYmd, PI_LastRow, enmCol.StartYmd, genmCellState.UnEditable_Skip)
            Else
                ' Without the matching permission, every column from the delete check box on is
                ' locked.
                SetCellState(spdMaster.ActiveSheet, PI_FirstRow, enmCol.DelBtn, PI_LastRow, spdMaster.ActiveSheet.ColumnCount - 1, genmCellState.UnEditable_Skip)
            End If

            iRet = 0

        Catch ex As Exception
            Dim st As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod().Name

        End Try

        Return iRet
    End Function

    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        Const C_PROGRAM_NAME As String = C_GAMEN_NAME & "SubChangeMode"
        Dim strErrMsg As String = ""

        Try

            Select Case PI_Mode
                ' After a failed load: pnl1 is hidden and F5 through F11 are unusable.
                Case MyMode.InitErr
                    pnl1.Visible = False

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' After each successful load: only F6 (reload) is usable and the grid is shown. F5
                ' is off, so the freshly loaded data counts as unchanged.
                Case MyMode.Init
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                    spdMaster.Visible = True
                ' After any edit, F5 becomes usable only with at least one of add, edit or delete
                ' permission. The other buttons are left as they are.
                Case MyMode.ItiranChanged
                    If m_kengenAdd = True Or m_kengenEdt = True Or m_kengenDel = True Then
                        SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
                    End If

                ' Any other mode value only produces a message; no button state changes.
                Case Else
                    strErrMsg = "入力パラメータが不正です。" & vbCrLf & "PI_Mode = " & CStr(PI_Mode) & "  SubChangeModeプロシージャ"
            End Select

            ' Runs even after an invalid mode, because the message is shown only in Finally.
            m_mode = PI_Mode

        Catch ex As Exception
            Dim st As New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod().Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Starts a reload and returns 0 as soon as the worker is started, before any data arrives. The
    ''' form stays disabled with the progress animation running until
    ''' bgWorkerHyoji_RunWorkerCompleted restores it. On an exception, for example starting the
    ''' worker while it is still busy, the form is restored here and the screen switches to InitErr.
    ''' </summary>
    Private Function FncShowItiran() As Integer
        Const C_PROGRAM_NAME As String = C_GAMEN_NAME & "一覧表示"
        Dim strErrMsg As String = ""
        Dim iRet As Integer = -255

        Try
            lblSetumei.Text = ""

            ' The form is disabled before the worker starts, so no edit can touch the grid while
            ' m_NengoData is being refilled.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()

            '------------------------------------------------------------------------
            '   スプレッドに値を表示
            '------------------------------------------------------------------------
            spdMaster.ActiveSheet.RowCount = 0

            ' DoWork runs on a thread-pool thread; RunWorkerCompleted comes back on the UI thread
            ' to build the rows.
            bgWorkerHyoji.RunWorkerAsync()
            iRet = 0

        Catch ex As Exception
            Dim st As New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod().Name
            ' These undo the disabling above, because no completion handler will run when the
            ' worker never started.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' A failed start leaves the screen in InitErr: pnl1 is hidden and the function
                ' buttons are unusable.
                SubChangeMode(MyMode.InitErr)
            End If
        End Try
        Return iRet
    End Function

#End Region

#Region "一覧表示処理別スレッド"

    ''' <summary>
    ''' Runs off the UI thread and only fills m_NengoData; all grid work is left to the completion
    ''' handler.
    ''' </summary>
    Private Sub bgWorkerHyoji_DoWork(sender As Object, e As DoWorkEventArgs) Handles bgWorkerHyoji.DoWork
        Const C_PROGRAM_NAME As String = C_GAMEN_NAME & "一覧表示処理"
        Dim strErrMsg As String = ""

        Try
            ' Defaults to failure, so an early exit or an exception leaves -255 for the completion
            ' handler.
            e.Result = -255

            ' A negative return leaves the -255 result, and the error text GetNengoLst supplied is
            ' shown in Finally.
            If m_clsNengo.GetNengoLst(m_NengoData, strErrMsg) < 0 Then Exit Sub

            e.Result = 0

        Catch ex As Exception
            Dim st As New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub bgWorkerHyoji_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles bgWorkerHyoji.ProgressChanged

    End Sub

    ''' <summary>
    ''' Builds the grid from m_NengoData on the UI thread, sets per-row locking, appends an input
    ''' row where needed, and puts the editor on the first name cell. The Finally block always
    ''' re-enables the form and stops the animation.
    ''' </summary>
    Private Sub bgWorkerHyoji_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bgWorkerHyoji.RunWorkerCompleted
        Const C_PROGRAM_NAME As String = C_GAMEN_NAME & "一覧表示処理"
        Dim strErrMsg As String = ""
        Dim iRet As Integer

        Try
            ' A failed fetch switches to InitErr and leaves the grid empty; the Finally block
            ' still re-enables the form.
            If CInt(e.Result) < 0 Then
                SubChangeMode(MyMode.InitErr)
                Exit Sub
            End If

            ' Without view or edit permission, no rows are built, but the form is still re-enabled
            ' and switched to Init.
            If Not m_kengenHyj And Not m_kengenEdt Then
                MessageBox.Show("権限がないのでデータを表示できません", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else

                With spdMaster.ActiveSheet
                    '------------------------------------------------------------------------
                    '    スプレッド列設定
                    '               行数：0
                    '               先頭データ行：行番号1
                    '------------------------------------------------------------------------
                    .ColumnCount = 8
                    ' One grid row per fetched record, in the order GetNengoLst returned them; the
                    ' start-date chain and FncErrCheck both depend on that order.
                    .RowCount = m_NengoData.Count

                    If .RowCount <> 0 Then

                        ' The text style is applied to the whole range first, and the narrower
                        ' date and counter ranges then overwrite it; reversing the order would
                        ' lose the centre and number styles.
                        .Cells(0, enmCol.Nengo, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                        .Cells(0, enmCol.StartYmd, .RowCount - 1, enmCol.EndYmd).StyleName = C_STYLENAME_TEXT_CENTER
                        .Cells(0, enmCol.Cnter, .RowCount - 1, enmCol.Cnter).StyleName = C_STYLENAME_INTEGER

                        For i As Integer = 0 To m_NengoData.Count - 1

                            .Cells(i, enmCol.Nengo).Text = m_NengoData(i).NENGO
                            ' Dates pass through Com06_DayFmt for display; MakeNengoData strips
                            ' the "/" again before saving.
                            .Cells(i, enmCol.StartYmd).Text = Com06_DayFmt(m_NengoData(i).START_YMD)
                            .Cells(i, enmCol.EndYmd).Text = Com06_DayFmt(m_NengoData(i).END_YMD)
                            ' A non-empty TrkYmd marks the row as already saved, which
                            ' SetSpdCellLock, ShowEditor and MakeNengoData all test.
                            .Cells(i, enmCol.TrkYmd).Text = m_NengoData(i).TRK_YMD
                            .Cells(i, enmCol.MntYmd).Text = m_NengoData(i).MNT_YMD
                            .Cells(i, enmCol.Cnter).Value = m_NengoData(i).CNTER

                            ' Fixed initial rows: the text style on the delete column means there
                            ' is no check box to tick, so these rows cannot be deleted from the
                            ' grid.
                            If m_NengoData(i).NENGO = C_DEFAULT_TAISYO _
                            Or m_NengoData(i).NENGO = C_DEFAULT_SYOWA _
                            Or m_NengoData(i).NENGO = C_DEFAULT_HEISEI Then        '   初期データ行の場合

                                ' Because this cell has no check box, its Value stays unset, and
                                ' CBool of Nothing is False, so GetNextRowNo and GetPreRowNo treat
                                ' the row as live.
                                .Cells(i, enmCol.DelBtn, i, enmCol.DelBtn).StyleName = C_STYLENAME_TEXT

                                ' The first two fixed rows are locked from the delete column
                                ' through the end date, regardless of permission.
                                If m_NengoData(i).NENGO = C_DEFAULT_TAISYO _
                                Or m_NengoData(i).NENGO = C_DEFAULT_SYOWA Then
                                    SetCellState(spdMaster.ActiveSheet, i, enmCol.DelBtn, i, enmCol.EndYmd, genmCellState.UnEditable_Skip)

                                Else
                                    ' For the remaining fixed row, everything from the name on is
                                    ' opened, then the delete, name and start date cells are
                                    ' locked, leaving the end date editable.
                                    SetCellState(spdMaster.ActiveSheet, i, enmCol.Nengo, i, .ColumnCount - 1, genmCellState.Editable_NoSkip)
                                    SetCellState(spdMaster.ActiveSheet, i, enmCol.DelBtn, i, enmCol.StartYmd, genmCellState.UnEditable_Skip)

                                End If

                            Else                                                        '   通常データ行の場合

                                ' Ordinary rows get a working delete check box only with delete
                                ' permission; otherwise the cell is locked.
                                If m_kengenDel = True Then
                                    .Cells(i, enmCol.DelBtn, i, enmCol.DelBtn).StyleName = C_STYLENAME_DELCHK

                                    SetCellState(spdMaster.ActiveSheet, i, enmCol.DelBtn, i, enmCol.DelBtn, genmCellState.Editable_Skip)
                                Else
                                    SetCellState(spdMaster.ActiveSheet, i, enmCol.DelBtn, i, enmCol.DelBtn, genmCellState.UnEditable_Skip)
                                End If

                                ' With edit permission, everything from the name on is editable
                                ' except the derived start date; without it, the whole row is
                                ' locked from the name on.
                                If m_kengenEdt = True Then
                                    SetCellState(spdMaster.ActiveSheet, i, enmCol.Nengo, i, .ColumnCount - 1, genmCellState.Editable_NoSkip)
                                    SetCellState(spdMaster.ActiveSheet, i, enmCol.StartYmd, i, enmCol.StartYmd, genmCellState.UnEditable_Skip)
                                Else
                                    SetCellState(spdMaster.ActiveSheet, i, enmCol.Nengo, i, .ColumnCount - 1, genmCellState.UnEditable_Skip)
                                End If


                            End If
                        Next

                        '------------------------------------------------------------------------
                        '   最終行が9999/12/31でなければ行を追加
                        '------------------------------------------------------------------------
                        If .Cells(.RowCount - 1, enmCol.EndYmd).Text <> C_MAX_DATE Then
                            ' When the last loaded row does not end on 9999/12/31, a blank row is
                            ' appended for the next era. Its start date is the previous end plus
                            ' one day, for example 2019/04/30 gives 2019/05/01. SpdAddRow adds
                            ' nothing and still returns 0 without add permission.
                            iRet = SpdAddRow()
                            If iRet < 0 Then Exit Sub
                        End If
                    Else
                        ' An empty table still gets one input row, whose start date stays empty
                        ' because there is no previous row.
                        iRet = SpdAddRow()
                        If iRet < 0 Then Exit Sub
                    End If

                End With
            End If
            ' The form is re-enabled before the editor is shown below; Finally repeats this so
            ' every exit path restores it.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

            ' The first active cell with Top/Left scrolls the view to the upper-left corner. The
            ' second call and ShowEditor then make the first name cell current and open its editor
            ' if that cell is editable.
            If spdMaster.ActiveSheet.RowCount > 0 Then
                spdMaster.ActiveSheet.SetActiveCell(0, enmCol.Nengo)
                spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
                spdMaster.ActiveSheet.SetActiveCell(0, enmCol.DelBtn)
                spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)
                ShowEditor(0, enmCol.Nengo)
            End If

            ' Init disables F5, so the data just loaded counts as unchanged until an edit calls
            ' ItiranChanged.
            SubChangeMode(MyMode.Init)

        Catch ex As Exception
            Dim st As New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod().Name

        Finally
            ' Runs on every path, including the early exits after a failed fetch or a failed
            ' SpdAddRow.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region


#Region "スプレッドのイベント"
    '************************************************************************************************
    '   名称        :   スプレッドのボタンクリックイベント
    '   機能        :   
    '   備考        :   
    '   履歴        :   2014.02.28
    '************************************************************************************************
    Private Sub spdMaster_ButtonClicked(sender As Object, e As FarPoint.Win.Spread.EditorNotifyEventArgs) Handles spdMaster.ButtonClicked
        '------------------------------------------------------------------------
        '   行の色を設定
        '------------------------------------------------------------------------
        SetLineBackColor(e.Row)

        ' The delete box was toggled. SetLineBackColor locks or unlocks the row first, then
        ' SetStartYmd recomputes the start dates so the chain skips a deleted row or includes a
        ' restored one.
        SetStartYmd(e.Row)

        ' Toggling the delete box counts as an unsaved change and enables F5 if permitted.
        SubChangeMode(MyMode.ItiranChanged)
    End Sub

    '************************************************************************************************
    '   名称        :   スプレッドの列幅が変更された場合に実行するイベント
    '   機能        :   
    '   備考        :   
    '   履歴        :   2014.02.28
    '************************************************************************************************
    Private Sub spdMaster_ColumnWidthChanged(sender As Object, e As FarPoint.Win.Spread.ColumnWidthChangedEventArgs) Handles spdMaster.ColumnWidthChanged
        ' The editor is placed from the cell rectangle, so any column resize needs it recomputed.
        ResizeEditor()                                                              'カレントエディタの再配置
    End Sub

    '************************************************************************************************
    '   名称        :   スプレッドの行の高さが変更された場合に実行するイベント
    '   機能        :   
    '   備考        :   
    '   履歴        :   2014.02.28
    '************************************************************************************************
    Private Sub spdMaster_RowHeightChanged(sender As Object, e As FarPoint.Win.Spread.RowHeightChangedEventArgs) Handles spdMaster.RowHeightChanged
        ResizeEditor()                                                              'カレントエディタの再配置
    End Sub

    '************************************************************************************************
    '   名称        :   スプレッドにフォーカスが移った時に実行するイベント
    '   機能        :   
    '   備考        :   
    '   履歴        :   2014.02.28
    '************************************************************************************************
    Private Sub spdMaster_Enter(sender As Object, e As EventArgs) Handles spdMaster.Enter
        ' When focus reaches the grid other than by a mouse press (for example by Tab), it is
        ' passed straight on to the visible editor, so typing goes into the editor rather than the
        ' grid.
        If m_SpdMouseDownFlg = False Then
            If m_curEditor IsNot Nothing Then
                If m_curEditor.Visible = True AndAlso m_curEditor.Enabled = True Then
                    Me.ActiveControl = m_curEditor                   'スプレッドのフォーカス→カレントエディタのフォーカス
                End If
            End If
        End If
        ' The flag is cleared on every entry so the next keyboard entry is handled normally.
        m_SpdMouseDownFlg = False
        ShowSetumei(m_curRow, m_curCol)
    End Sub

    '************************************************************************************************
    '   名称        :   セルがフォーカスを取得したときに実行するイベント
    '   機能        :   
    '   備考        :   
    '   履歴        :   2014.02.28
    '************************************************************************************************
    Private Sub spdMaster_EnterCell(sender As Object, e As FarPoint.Win.Spread.EnterCellEventArgs) Handles spdMaster.EnterCell
        ' Every cell change opens the editor for the new cell; LeaveCell has already written back
        ' and hidden the old one.
        m_SpdMouseDownFlg = False
        ShowEditor(e.Row, e.Column)
    End Sub

    '************************************************************************************************
    '   名称        :   ユーザーがキーを押した時に実行するイベント
    '   機能        :   
    '   備考        :   
    '   履歴        :   2014.02.28
    '************************************************************************************************
    Private Sub spdMaster_KeyDown(sender As Object, e As KeyEventArgs) Handles spdMaster.KeyDown
        FncItiranKeyDown(sender, e)
    End Sub

    '************************************************************************************************
    '   名称        :   セルがフォーカスを失ったときに実行するイベント
    '   機能        :   
    '   備考        :   
    '   履歴        :   2014.02.28
    '************************************************************************************************
    Private Sub spdMaster_LeaveCell(sender As Object, e As FarPoint.Win.Spread.LeaveCellEventArgs) Handles spdMaster.LeaveCell
        ' Writes the editor's value into the cell it was opened for, while m_curRow and m_curCol
        ' still point there, before EnterCell moves them.
        m_SpdMouseDownFlg = False
        HideEditor()                                                               'エディタの値をセルに反映し、エディタを非表示にする。
    End Sub

    '************************************************************************************************
    '   名称        :   スプレッド表示の左端列が変更された時に実行するイベント
    '   機能        :   
    '   備考        :   
    '   履歴        :   2014.02.28
    '************************************************************************************************
    Private Sub spdMaster_LeftChange(sender As Object, e As FarPoint.Win.Spread.LeftChangeEventArgs) Handles spdMaster.LeftChange
        '   マウスでスクロールバーをクリックした瞬間の対処
        '   凍結列がある場合の対処
        If m_curEditor IsNot Nothing Then
            ' Frozen columns do not scroll, so the editor is repositioned only when its column
            ' lies in the scrolling area.
            If m_curCol >= spdMaster.ActiveSheet.FrozenColumnCount Then
                ResizeEditor()
            End If
        End If
    End Sub

    '************************************************************************************************
    '   名称        :   スプレッド上でマウスボタンを押した際、実行するイベント
    '   機能        :   
    '   備考        :   当イベントが発生した後、spdMaster_EnterCell,spdMaster_Enterが発生する
    '   履歴        :   2014.02.28
    '************************************************************************************************
    Private Sub spdMaster_MouseDown(sender As Object, e As MouseEventArgs) Handles spdMaster.MouseDown
        ' Marks a mouse-driven entry so spdMaster_Enter does not pull focus into the editor.
        m_SpdMouseDownFlg = True
    End Sub

    '************************************************************************************************
    '   名称        :   スプレッド表示の上部行が変更された時に実行するイベント
    '   機能        :   
    '   備考        :   
    '   履歴        :   2014.02.28
    '************************************************************************************************
    Private Sub spdMaster_TopChange(sender As Object, e As FarPoint.Win.Spread.TopChangeEventArgs) Handles spdMaster.TopChange
        '   マウスでスクロールバーをクリックした瞬間の対処
        '   凍結行がある場合の対処
        If m_curEditor IsNot Nothing Then
            ' Frozen rows do not scroll, so the editor is repositioned only when its row lies in
            ' the scrolling area.
            If m_curRow >= spdMaster.ActiveSheet.FrozenRowCount Then
                ResizeEditor()
            End If
        End If
    End Sub

#End Region

#Region "カレントエディタ制御"

    '************************************************************************************************
    '   名称        :   カレントエディタ配置実行
    '   機能        :   入力項目説明を変更する。
    '   備考        :   
    '   履歴        :   2014.02.28
    '************************************************************************************************
    Private Sub ShowEditor(ByVal PI_Row As Integer, ByVal PI_Col As Integer)
        Const C_PROGRAM_NAME As String = C_GAMEN_NAME & "カレントエディタ"
        Dim strErrMsg As String = ""
        Dim iRet As Integer

        Try
            ' Out-of-range targets are ignored, for example ShowEditor(0, Nengo) on an empty grid
            ' from FormClosing or SubF6Syori. Finally still runs and puts focus on the grid.
            If PI_Row < 0 Or spdMaster.ActiveSheet.RowCount <= PI_Row Or PI_Col < 0 Or spdMaster.ActiveSheet.ColumnCount <= PI_Col Then Exit Sub

            '------------------------------------------------------------------------
            '   現在の行/列と異なる場合のみ、説明を表示する
            '------------------------------------------------------------------------
            If m_curCol <> PI_Col Or m_curRow <> PI_Row Then
                ' The current cell and the explanation change only when the target cell is new;
                ' ShowEditor on the same cell keeps the existing explanation.
                m_curCol = PI_Col
                m_curRow = PI_Row
                ShowSetumei(PI_Row, PI_Col)
            End If

            ' Cleared before any exit below, so a locked cell or missing permission leaves no
            ' editor and Finally focuses the grid.
            m_curEditor = Nothing
            spdMaster.ActiveSheet.SetActiveCell(PI_Row, PI_Col)
            spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)

            '------------------------------------------------------------------------
            '   権限がない項目列ならば操作不可にする。
            '------------------------------------------------------------------------
            If spdMaster.ActiveSheet.Cells(PI_Row, m_trkYmdCol).Text = "" Then
                ' Permission follows the row type: an unsaved row (empty TrkYmd) needs add
                ' permission, and a saved row needs edit permission.
                If m_kengenAdd = False Then Exit Sub              '   (追加権限なし ＆ 追加ボタン)の場合
            Else
                If m_kengenEdt = False Then Exit Sub              '   (編集権限なし ＆ 追加ボタン以外)の場合
            End If

            ' SetEditor works from m_curRow and m_curCol, which were updated above, and leaves
            ' Nothing for locked cells and for columns without an editor, such as the delete check
            ' box.
            SetEditor()
            If m_curEditor Is Nothing Then Exit Sub                                     ' 追加操作不可の場合、エディタは配置しない

            '------------------------------------------------------------------------
            '   編集可項目の場合は処理続行
            '------------------------------------------------------------------------
            EditorUpdateFromCell()                                                      '   エディタに値を設定
            ' Positioned after the value is loaded and before it is shown, using the cell
            ' rectangle of m_curRow/m_curCol.
            ResizeEditor()                                                              '   エディタの位置を決定
            m_curEditor.BringToFront()                                                  'カレントエディタを最前面に表示
            m_curEditor.Show()

            Me.ActiveControl = m_curEditor
        Catch ex As Exception
            Dim st As New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' Focus always ends up somewhere predictable, even after an error: on the editor when
            ' one was placed, otherwise on the grid.
            If m_curEditor IsNot Nothing Then
                Me.ActiveControl = m_curEditor
            Else
                Me.ActiveControl = spdMaster
            End If
        End Try
    End Sub

    '************************************************************************************************
    '   名称        :   カレントエディタをスプレッドの値で更新する。
    '   機能        :   
    '   備考        :   
    '   履歴        :   2014.02.28
    '************************************************************************************************
    Private Sub EditorUpdateFromCell()
        Const C_PROGRAM_NAME As String = C_GAMEN_NAME & "カレントエディタデータ表示"
        Dim strErrMsg As String = ""

        Try
            ' Copies the current cell's text into the editor and resets its Modified flag, so the
            ' editor opens showing exactly what the cell holds.
            If m_curEditor Is Nothing Then Exit Sub

            ' Select Case True runs the first branch whose TypeOf test matches.
            Select Case True

                ' The name editor receives the cell text unchanged.
                Case TypeOf m_curEditor Is Ctl_GcColorText
                    Dim objNengo As Ctl_GcColorText = CType(Me.m_curEditor, Ctl_GcColorText)
                    objNengo.Text = GetCellValue_String(spdMaster_Sheet1, m_curRow, m_curCol)
                    objNengo.Modified = False

                Case TypeOf m_curEditor Is Ctl_GcColorDate
                    ' Date cells hold slash-separated text; the slashes are stripped before the
                    ' text goes into the date editor, for example "2019/05/01" becomes "20190501".
                    If m_curCol = enmCol.StartYmd Or m_curCol = enmCol.EndYmd Then
                        Dim objItiranDate As Ctl_GcColorDate = CType(Me.m_curEditor, Ctl_GcColorDate)
                        objItiranDate.Text = GetCellValue_String(spdMaster_Sheet1, m_curRow, m_curCol).Replace("/", "")
                        objItiranDate.Modified = False
                    Else
                        Dim objItiranDate As Ctl_GcColorDate = CType(Me.m_curEditor, Ctl_GcColorDate)
                        objItiranDate.Text = GetCellValue_Date(spdMaster_Sheet1, m_curRow, m_curCol)
                        objItiranDate.Modified = False
                    End If

            End Select

        Catch ex As Exception
            Dim st As New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '************************************************************************************************
    '   名称        :   カレントエディタの再配置
    '   機能        :   行の高さ、列幅が変更された時など、カレントエディタを配置しなおす
    '   備考        :   
    '   履歴        :   2014.02.28
    '************************************************************************************************
    Private Sub ResizeEditor()
        Dim r As Rectangle = New Rectangle

        ' Does nothing when no editor is placed. The editor's bounds are derived from the current
        ' cell's rectangle.
        If m_curEditor IsNot Nothing Then
            r = GetCellRectangle(spdMaster, spdMaster.ActiveSheet, m_curRow, m_curCol)
            '------------------------------------------------------------------------
            '   ボタンの場合はセルと同じ大きさで配置する
            '------------------------------------------------------------------------
            If TypeOf m_curEditor Is Button Then
                ' A button editor covers the whole cell.
                With m_curEditor
                    .Width = r.Width
                    .Height = r.Height
                    .Left = r.Left
                    .Top = r.Top
                End With
            Else
                ' Other editors are inset by 2 pixels on each side so the cell's grid lines stay
                ' visible. For example, a 100×20 cell at (10,40) gives a 96×16 editor at (12,42).
                With m_curEditor
                    .Width = r.Width - 4
                    .Height = r.Height - 4
                    .Left = r.Left + 2
                    .Top = r.Top + 2
                End With
            End If
        End If
    End Sub

    '************************************************************************************************
    '   名称        :   カレントエディタの設定
    '   機能        :   指定した行列に応じたcurrentEditorを設定する
    '   備考        :   
    '   履歴        :   2014.02.28
    '************************************************************************************************
    Private Sub SetEditor()

        '------------------------------------------------------------------------
        '   編集不可の項目ならば終了
        '------------------------------------------------------------------------
        If GetCellState_Editable(spdMaster.ActiveSheet, m_curRow, m_curCol) = False Then
            ' A locked cell gets no editor; ShowEditor then stops and leaves focus on the grid.
            m_curEditor = Nothing
            Exit Sub
        End If

        ' Only the name and the two date columns have editors. The delete check box and hidden
        ' columns are edited directly or not at all.
        Select Case m_curCol
            Case enmCol.Nengo
                m_curEditor = txtItiranNengo
            Case enmCol.StartYmd, enmCol.EndYmd
                m_curEditor = txtItiranDate
            Case Else
                m_curEditor = Nothing
        End Select
    End Sub

    '************************************************************************************************
    '   名称        :   カレントエディタを非表示にする。
    '   機能        :   escap押下時、スプレッドエディタをクリックした時等
    '   備考        :   
    '   履歴        :   2014.02.28
    '************************************************************************************************
    Private Sub HideEditor(Optional ByVal PI_SpdFocus As Boolean = True)
        Const C_PROGRAM_NAME As String = C_GAMEN_NAME & "カレントエディタ非表示"
        Dim strErrMsg As String = ""

        Try
            ' Returns without doing anything when no editor is shown, so repeated calls are
            ' harmless.
            If m_curEditor Is Nothing Then Exit Sub

            CellUpdateFromEditor()                    'エディタに入力した値を該当するスプレッドセルに反映

            ' Focus moves to the grid before the editor is hidden, as the comment below explains;
            ' the second assignment repeats it after Hide.
            Me.ActiveControl = spdMaster

            m_curEditor.Hide()                        '   カレントから外した後でフォーカスを設定すると
            ' Every call in this file uses the default, so focus is always returned to the grid
            ' after hiding.
            If PI_SpdFocus = True Then
                Me.ActiveControl = spdMaster                  '   フォーカスが別なコントロールに移ってしまう現象を回避
            End If
            ' Cleared last, after the write-back that needs it.
            m_curEditor = Nothing
        Catch ex As Exception
            Dim st As New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '************************************************************************************************
    '   名称        :   エディタ内の値をスプレッドに反映する
    '   機能        :   
    '   備考        :   
    '   履歴        :   2014.02.28
    '************************************************************************************************
    Private Sub CellUpdateFromEditor()
        Const C_PROGRAM_NAME As String = C_GAMEN_NAME & "CellUpdateFromEditor"
        Dim strErrMsg As String = ""
        Dim strWork As String = ""
        Dim blnChanged As Boolean = False

        Try
            If m_curEditor Is Nothing Then Exit Sub                  '   値を保持しているエディタが存在しない場合、処理終了
            ' Focus goes away to txtDummy and back before the editor's Value and Text are read
            ' below, so they are read after the editor has lost and regained focus once.
            Me.ActiveControl = txtDummy
            Me.ActiveControl = m_curEditor

            With spdMaster.ActiveSheet

                ' Date editor branch: strWork stays empty when the editor has no value, so
                ' clearing a date counts as a change only if the cell held a date.
                If TypeOf m_curEditor Is GrapeCity.Win.Editors.GcDateTime Then
                    Dim objDate As Nullable(Of DateTime)
                    objDate = CType(m_curEditor, MiteRio.Ctl_GcColorDate).Value
                    If objDate.HasValue Then strWork = Trim(m_curEditor.Text)               '   値が入っていれば変数に保存
                    ' The change test compares the cell's date value with the editor text before
                    ' the cell is overwritten below; reversing the order would always find no
                    ' change.
                    If GetCellValue_Date(spdMaster.ActiveSheet, m_curRow, m_curCol) <> strWork Then         '変更されているか
                        blnChanged = True
                    Else
                        blnChanged = False
                    End If

                    ' The formatted editor text is written back even when nothing changed, so the
                    ' cell always ends up in Com06_DayFmt form.
                    If m_curCol = enmCol.StartYmd Or m_curCol = enmCol.EndYmd Then
                        SetCellValue_String(spdMaster.ActiveSheet, m_curRow, m_curCol, Com06_DayFmt(Trim(m_curEditor.Text)), False)    'エディタ上の値をセルに設定
                    Else
                        SetCellValue_Date(spdMaster.ActiveSheet, m_curRow, m_curCol, Trim(m_curEditor.Text), False)    'エディタ上の値をセルに設定
                    End If

                    '------------------------------------------------------------------------
                    '   終了日を変更時にD-1日の終了日1行下の開始日にD日をセット
                    '------------------------------------------------------------------------
                    If m_curCol = enmCol.EndYmd And blnChanged = True Then

                        ' A changed end date feeds the next live row's start date. SetStartYmd on
                        ' that row recomputes its start from its previous live row, which is this
                        ' one, and the start of the row after it.
                        Dim intRow As Integer = 0
                        Call GetNextRowNo(m_curRow, intRow)
                        ' intRow stays -1 when no live row follows.
                        If intRow > 0 Then
                            SetStartYmd(intRow)
                        End If
                    End If


                Else
                    ' The name is compared and stored trimmed, so trailing spaces alone do not
                    ' count as a change: "AB " against a cell holding "AB" leaves blnChanged
                    ' False.
                    If Trim(.Cells(m_curRow, m_curCol).Text) <> Trim(m_curEditor.Text) Then
                        blnChanged = True
                        .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)    'エディタ上の値をセルに設定
                    End If
                End If

                If blnChanged Then
                    '------------------------------------------------------------------------
                    '   行の変更フラグをセット
                    '------------------------------------------------------------------------
                    .Cells(m_curRow, m_chgCol).Value = "1"
                    '------------------------------------------------------------------------
                    '   行の色を設定
                    '------------------------------------------------------------------------
                    .RowHeader.Rows(m_curRow).BackColor = gcolorChangeRow

                    '------------------------------------------------------------------------
                    '   最終行の終了日で行が確定したら、次の行を追加する。
                    '------------------------------------------------------------------------
                    If m_curRow = .RowCount - 1 And m_curCol = enmCol.EndYmd Then
                        ' Any changed end date on the last row appends a new row, including one
                        ' changed to 9999/12/31. SpdAddRow adds nothing without add permission.
                        SpdAddRow()
                    End If

                    ' Only an actual change enables F5; simply moving through cells does not.
                    SubChangeMode(MyMode.ItiranChanged)
                End If
            End With
        Catch ex As Exception
            Dim st As New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region

#Region "行追加関連"
    '************************************************************************************************
    '   名称        :   行色の設定
    '   機能        :   指定された行の編集可否と色を設定する。（削除の場合は背景色を削除行の色にする）
    '   備考        :   
    '   履歴        :   
    '************************************************************************************************
    Private Sub SetLineBackColor(ByVal PI_Row As Integer)
        Const C_PROGRAM_NAME As String = C_GAMEN_NAME & "行色設定"
        Dim strErrMsg As String = ""
        Dim strWork As String = ""

        Try
            With spdMaster.ActiveSheet
                ' A ticked delete box locks everything from the name on and colours the row. The
                ' check box itself stays editable, so the deletion can be undone.
                If CBool(.Cells(PI_Row, enmCol.DelBtn).Value) Then
                    SetCellState(spdMaster.ActiveSheet, PI_Row, enmCol.Nengo, PI_Row, .ColumnCount - 1, genmCellState.UnEditable_Skip)
                    ' Delete-row colour on the data cells and change colour on the row header,
                    ' both reapplied on each tick.
                    .Cells(PI_Row, enmCol.Nengo, PI_Row, .ColumnCount - 1).BackColor = spdDeathRowBackColor
                    .RowHeader.Rows(PI_Row).BackColor = gcolorChangeRow
                Else
                    ' An unticked box goes back to permission-based locking through
                    ' SetSpdCellLock; a negative result skips to Finally, which shows its message.
                    Dim intResult As Integer = SetSpdCellLock(PI_Row, PI_Row, strErrMsg)     'セルのロック/アンロックを設定 
                    If intResult < 0 Then Exit Sub
                End If
            End With

        Catch ex As Exception
            Dim st As New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Repairs the start-date chain around PI_Row, skipping rows marked for deletion. Suppose live
    ''' rows A, B and C, with A ending 1989/01/07. Ticking B's delete box gives C the start
    ''' 1989/01/08. With B live, B starts 1989/01/08 and C starts the day after B's end. A previous
    ''' end that is empty or 9999/12/31 gives an empty start, and with no live row above, the start
    ''' is 0001/01/01.
    ''' </summary>
    Private Sub SetStartYmd(ByVal PI_Row As Integer)
        Const C_PROGRAM_NAME As String = C_GAMEN_NAME & "開始日設定"
        Dim strErrMsg As String = ""
        Dim wkDateTime As DateTime
        Dim intRet As Integer = 0
        Dim intRowNext As Integer = 0
        Dim intRowPre As Integer = 0
        Dim intResult As Integer


        Try
            With spdMaster.ActiveSheet
                ' Deleted row: only the next live row's start date changes, bridging from the
                ' previous live row; nothing changes when no live row follows.
                If CBool(.Cells(PI_Row, enmCol.DelBtn).Value) Then

                    '------------------------------------------------------------------------
                    '   前行がある場合、前行の終了日+1が後続行の開始日になる。
                    '------------------------------------------------------------------------
                    intResult = GetNextRowNo(PI_Row, intRowNext)
                    ' Both lookups return 0 unless they throw, in which case they have already
                    ' shown their own message.
                    If intResult < 0 Then Exit Sub
                    intResult = GetPreRowNo(PI_Row, intRowPre)
                    If intResult < 0 Then Exit Sub

                    ' intRowNext and intRowPre are -1 when no live row exists in that direction.
                    If intRowNext >= 0 Then

                        If intRowPre >= 0 Then '前行がある場合
                            ' A 9999/12/31 end has no next day to use, so the following start date
                            ' is left empty instead.
                            If GetCellValue_Date(spdMaster.ActiveSheet, intRowPre, enmCol.EndYmd) <> "" And Com06_DayFmt(GetCellValue_Date(spdMaster.ActiveSheet, intRowPre, enmCol.EndYmd)) <> C_MAX_DATE Then
                                wkDateTime = Com06_ToDate(.Cells(intRowPre, enmCol.EndYmd).Text, True).AddDays(1)
                                ' The invariant culture keeps the "/" separators and Gregorian
                                ' digits whatever the user's regional settings.
                                .Cells(intRowNext, enmCol.StartYmd).Text = wkDateTime.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo)     '終了日の翌日
                            Else
                                .Cells(intRowNext, enmCol.StartYmd).Text = ""
                            End If
                        Else
                            ' With no live row above, the next row becomes the first live row and
                            ' starts at the minimum date.
                            .Cells(intRowNext, enmCol.StartYmd).Text = C_MIN_DATE                                                               '前行がない場合
                        End If

                    End If
                Else
                    intResult = GetNextRowNo(PI_Row, intRowNext)
                    If intResult < 0 Then Exit Sub
                    intResult = GetPreRowNo(PI_Row, intRowPre)
                    If intResult < 0 Then Exit Sub

                    ' Live row: its own start date is recomputed first, then the next live row's
                    ' start date from this row's end date.
                    If intRowPre < 0 Then
                        .Cells(PI_Row, enmCol.StartYmd).Text = C_MIN_DATE                                                               '前行がない場合
                    ElseIf GetCellValue_Date(spdMaster.ActiveSheet, intRowPre, enmCol.EndYmd) <> "" And Com06_DayFmt(GetCellValue_Date(spdMaster.ActiveSheet, intRowPre, enmCol.EndYmd)) <> C_MAX_DATE Then
                        wkDateTime = Com06_ToDate(.Cells(intRowPre, enmCol.EndYmd).Text, True).AddDays(1)
                        .Cells(PI_Row, enmCol.StartYmd).Text = wkDateTime.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo)     '終了日の翌日
                    Else
                        .Cells(PI_Row, enmCol.StartYmd).Text = ""
                    End If

                    ' Applies the same empty-or-maximum rule to this row's end date when setting
                    ' the next live row's start.
                    If intRowNext >= 0 Then

                        If GetCellValue_Date(spdMaster.ActiveSheet, PI_Row, enmCol.EndYmd) <> "" And Com06_DayFmt(GetCellValue_Date(spdMaster.ActiveSheet, PI_Row, enmCol.EndYmd)) <> C_MAX_DATE Then
                            wkDateTime = Com06_ToDate(.Cells(PI_Row, enmCol.EndYmd).Text, True).AddDays(1)
                            .Cells(intRowNext, enmCol.StartYmd).Text = wkDateTime.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo)     '終了日の翌日
                        Else
                            .Cells(intRowNext, enmCol.StartYmd).Text = ""
                        End If
                    End If

                End If
            End With

        Catch ex As Exception
            Dim st As New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Finds the first row after PI_Row whose delete box is not ticked, returning -1 in PI_NextRow
    ''' when there is none. For example, with five rows and row 3 ticked, a search from row 2
    ''' returns 4. The result is 0 unless an exception occurs (-255).
    ''' </summary>
    Private Function GetNextRowNo(ByVal PI_Row As Integer, ByRef PI_NextRow As Integer) As Integer
        Const C_PROGRAM_NAME As String = C_GAMEN_NAME & "後続行検索"
        Dim strErrMsg As String = ""
        Dim iRet As Integer = -255
        Dim intDelBtn As Integer
        Dim intToStart As Integer


        Try
            ' Reset first, so every exit path leaves -1 for "none".
            PI_NextRow = -1

            intDelBtn = enmCol.DelBtn                       '   削除列番号
            intToStart = PI_Row + 1

            ' The last row has no successor; this also covers an empty grid.
            If PI_Row >= spdMaster.ActiveSheet.RowCount - 1 Then
                iRet = 0
                Exit Try
            End If

            For i As Integer = intToStart To spdMaster.ActiveSheet.RowCount - 1

                ' An unset Value counts as not deleted, since CBool of Nothing is False; this
                ' covers fixed rows that have no check box.
                If Not CBool(spdMaster.ActiveSheet.Cells(i, intDelBtn).Value) Then

                    PI_NextRow = i
                    iRet = 0
                    Exit Try

                End If
            Next
            iRet = 0                                     '   該当データなし

        Catch ex As Exception
            Dim st As New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod().Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return iRet
    End Function

    ''' <summary>
    ''' Mirror of GetNextRowNo that searches upward. Row 0, or rows above that are all ticked, give
    ''' -1 in PI_PreRow, and the result is 0 unless an exception occurs.
    ''' </summary>
    Private Function GetPreRowNo(ByVal PI_Row As Integer, ByRef PI_PreRow As Integer) As Integer
        Const C_PROGRAM_NAME As String = C_GAMEN_NAME & "前行検索"
        Dim strErrMsg As String = ""
        Dim iRet As Integer = -255
        Dim intDelBtn As Integer

        Try
            PI_PreRow = -1

            intDelBtn = enmCol.DelBtn                       '   削除列番号

            ' Row 0 has nothing above it.
            If PI_Row = 0 Then
                iRet = 0
                Exit Try
            End If

            For i As Integer = PI_Row - 1 To 0 Step -1
                If Not CBool(spdMaster.ActiveSheet.Cells(i, intDelBtn).Value) Then
                    PI_PreRow = i
                    iRet = 0
                    Exit Try
                End If
            Next
            iRet = 0                                     '   該当データなし

        Catch ex As Exception
            Dim st As New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod().Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return iRet
    End Function

    '************************************************************************************************
    '   名称        :   スプレッドに行を追加
    '   機能        :   
    '   備考        :   
    '   履歴        :   
    '************************************************************************************************
    Private Function SpdAddRow() As Integer
        Const C_PROGRAM_NAME As String = C_GAMEN_NAME & "行追加"
        Dim strErrMsg As String = ""
        Dim iRet As Integer = -255
        Dim wkDateTime As DateTime

        Try
            ' Without add permission nothing is appended and the function still returns 0, so
            ' callers treat it as success.
            If m_kengenAdd = False Then
                iRet = 0
                Exit Try
            End If

            With spdMaster.ActiveSheet
                ' The new row always goes at the bottom, where the open-ended era belongs.
                .AddRows(spdMaster.ActiveSheet.RowCount, 1)
                '------------------------------------------------------------------------
                '　   最終行の設定
                '------------------------------------------------------------------------
                Dim intLastRowIndex As Integer = .RowCount - 1

                ' Appended rows get a working delete check box, so an unwanted input row can be
                ' ticked and left out of the save.
                .Cells(intLastRowIndex, enmCol.DelBtn).StyleName = C_STYLENAME_DELCHK

                .Cells(intLastRowIndex, enmCol.Nengo, intLastRowIndex, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                .Cells(intLastRowIndex, enmCol.StartYmd, .RowCount - 1, enmCol.EndYmd).StyleName = C_STYLENAME_TEXT_CENTER
                .Cells(intLastRowIndex, enmCol.Cnter).StyleName = C_STYLENAME_INTEGER

                ' Unlike SetStartYmd, this looks only at the physically preceding row, even if
                ' that row is ticked for deletion. For example, a previous end of 2019/04/30 gives
                ' 2019/05/01.
                If intLastRowIndex > 0 Then
                    If GetCellValue_Date(spdMaster.ActiveSheet, intLastRowIndex - 1, enmCol.EndYmd) <> "" Then
                        wkDateTime = Com06_ToDate(.Cells(intLastRowIndex - 1, enmCol.EndYmd).Text, True).AddDays(1)
                        .Cells(intLastRowIndex, enmCol.StartYmd).Text = wkDateTime.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo)     '終了日の翌日
                    Else
                        .Cells(intLastRowIndex, enmCol.StartYmd).Text = ""
                    End If
                Else
                    .Cells(intLastRowIndex, enmCol.StartYmd).Text = ""
                End If

                ' The new row starts open-ended with a zero counter and an empty TrkYmd, so it is
                ' treated as unsaved and needs add permission to edit.
                .Cells(intLastRowIndex, enmCol.EndYmd).Text = C_MAX_DATE
                .Cells(intLastRowIndex, enmCol.Cnter).Text = "0"

                '------------------------------------------------------------------------
                '   編集可否の設定
                '------------------------------------------------------------------------
                '   行追加による影響は「最終行2行」のみのため「spdMaster.ActiveSheet.RowCount - 1」を指定しように
                '   変更しない
                Dim intResult As Integer = SetSpdCellLock(intLastRowIndex, intLastRowIndex, strErrMsg)     'セルのロック/アンロックを設定 
                If intResult < 0 Then Exit Try

            End With

            iRet = 0
        Catch ex As Exception
            Dim st As New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return iRet
    End Function


#End Region

#Region "項目説明関連"

    '************************************************************************************************
    '   名称        :   項目説明表示
    '   機能        :   入力項目説明を変更する。
    '   備考        :   
    '   履歴        :   2014.02.28
    '************************************************************************************************
    Private Sub ShowSetumei(ByVal PI_Row As Integer, ByVal PI_Col As Integer)
        ' Columns not listed here, such as the hidden ones, leave the previous explanation in
        ' place.
        Select Case PI_Col
            Case enmCol.DelBtn          '   削除ボタン
                lblSetumei.Text = "【削除】この行を削除する場合はチェックをつけてください。"
            Case enmCol.Nengo          '   年号
                lblSetumei.Text = "【年号】必須入力です。年号の名称を入力してください"
            Case enmCol.StartYmd          '   開始日
                lblSetumei.Text = "【開始日】必須入力です。年号の開始日を入力してください"
            Case enmCol.EndYmd          '　 　終了日
                lblSetumei.Text = "【終了日】必須入力です。年号の終了日を入力してください。最終行には9999/12/31を入力してください"
        End Select
    End Sub

    ''' <summary>
    ''' One handler for all function buttons, telling them apart by control name; keep these strings
    ''' in step with the designer names.
    ''' </summary>
    Private Sub btnF5_Enter(sender As Object, e As EventArgs) Handles btnF5.Enter, btnF6.Enter, btnF7.Enter, btnF8.Enter, btnF9.Enter, btnF10.Enter, btnF11.Enter, btnF12.Enter
        Select Case DirectCast(sender, Control).Name
            Case "btnF5"
                lblSetumei.Text = "【登録】入力内容を保存します"
            Case "btnF6"
                lblSetumei.Text = "【取消】入力内容を破棄して初期表示に戻ります"
            Case "btnF7"
                lblSetumei.Text = ""
            Case "btnF8"
                lblSetumei.Text = ""
            Case "btnF9"
                lblSetumei.Text = ""
            Case "btnF10"
                lblSetumei.Text = ""
            Case "btnF11"
                lblSetumei.Text = ""
            Case "btnF12"
                lblSetumei.Text = "【終了】入力/変更内容を破棄してこの画面を終了します"
            Case Else
                lblSetumei.Text = ""
        End Select
    End Sub

#End Region

#Region "テキストボックスのイベント"

    ''' <summary>
    ''' Both floating editors share the grid's key navigation, so arrow keys work the same inside an
    ''' editor as on the grid.
    ''' </summary>
    Private Sub txtJigyouCd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtItiranNengo.KeyDown, txtItiranDate.KeyDown
        FncItiranKeyDown(sender, e)
    End Sub

#End Region

    ''' <summary>
    ''' Tab pressed in either floating editor (name beginning "txtItiran", 9 characters) moves focus
    ''' to the control after spdMaster in tab order and is marked handled, instead of going to the
    ''' next cell. All other keys get the base handling.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        If Mid(ActiveControl.Name, 1, 9) = "txtItiran" Then
            If keyData = Keys.Tab Then
                SelectNextControl(spdMaster, True, True, True, True)
                Return True
            Else
                Return MyBase.ProcessDialogKey(keyData)
            End If
        End If
        Return MyBase.ProcessDialogKey(keyData)
    End Function
    ''' <summary>
    ''' Shared navigation for the grid and the editors: each move hides and writes back the current
    ''' editor, then opens the editor for the target cell. Returns whether the key was consumed, and
    ''' only unmodified keys (no Ctrl, Alt or Shift) are handled.
    ''' </summary>
    Private Function FncItiranKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) As Boolean
        Const C_PROGRAM_NAME As String = C_GAMEN_NAME & "キー入力"
        Dim strErrMsg As String = ""
        Dim iRow As Integer
        Dim iCol As Integer

        Try
            ' While a drop-down is open, the keys belong to it and nothing here runs.
            If GetCustomControlIsDroppedDown(sender) Then Exit Try

            '------------------------------------------------------------------------
            '   矢印キーに対する処理（選択セル移動）
            '------------------------------------------------------------------------
            Select Case e.KeyCode
                ' Enter writes back the current editor, asks SubSearchNextCell for the next cell
                ' after m_curRow/m_curCol, and opens that cell.
                Case Keys.Enter         'エンターは右矢印と同様の処理

                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        e.Handled = True
                        HideEditor()
                        ' HideEditor has already run, so the search starts from the cell just
                        ' left.
                        SubSearchNextCell(spdMaster.ActiveSheet, m_curRow, m_curCol, iRow, iCol)                 'ひとつ右のセルを検索
                        ShowEditor(iRow, iCol)
                    End If


                Case Keys.Up                        'アップキー

                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        ' At the top row e.Handled stays False and the key is left to the control;
                        ' the same applies to Down on the last row.
                        If m_curRow <> 0 Then
                            e.Handled = True
                            HideEditor()
                            iRow = m_curRow - 1
                            iCol = m_curCol
                            ShowEditor(iRow, iCol)
                        End If
                    End If

                Case Keys.Down                      'ダウンキーは1つ下のセル

                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        If m_curRow <> spdMaster.ActiveSheet.RowCount - 1 Then
                            e.Handled = True
                            HideEditor()
                            iRow = m_curRow + 1
                            iCol = m_curCol
                            ShowEditor(iRow, iCol)
                        End If
                    End If

                Case Keys.Left
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        ' Left leaves an editor only when the caret is at position 0 with nothing
                        ' selected; with "AB" and the caret at 1, the key just moves the caret.
                        ' Grid keystrokes have a sender of neither type and always move.
                        If m_curCol <> 0 Then
                            If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then                              'テキストボックスの場合の処理
                                With CType(sender, GrapeCity.Win.Editors.GcTextBox)
                                    If .SelectionStart <> 0 Or .SelectionLength <> 0 Then                       '   範囲選択、もしくは位置が先頭出ない場合、処理を終了
                                        Exit Try
                                    End If
                                End With

                            ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcDateTime Then
                                With CType(sender, GrapeCity.Win.Editors.GcDateTime)
                                    If .SelectionStart <> 0 Or .SelectionLength <> 0 Then                       '   範囲選択、もしくは位置が先頭出ない場合、処理を終了
                                        Exit Try
                                    End If
                                End With
                            End If

                            e.Handled = True
                            HideEditor()
                            iRow = m_curRow
                            iCol = m_curCol
                            ' Moves to the nearest visible column to the left. Column 0 is hidden,
                            ' so from the delete column the loop finds nothing and the same cell
                            ' is reopened.
                            For i As Integer = m_curCol - 1 To 0 Step -1
                                If spdMaster.ActiveSheet.Columns(i).Visible = True Then
                                    iCol = i
                                    Exit For
                                End If
                            Next
                            ShowEditor(iRow, iCol)
                        End If
                    End If


                Case Keys.Right                         'ルキー1つ右のセル

                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        ' Right leaves an editor only when the caret is after the last character
                        ' with nothing selected, for example position 2 in "AB".
                        If m_curCol <> spdMaster.ActiveSheet.ColumnCount - 1 Then
                            If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then                              ' テキストボックスの場合の処理
                                With CType(sender, GrapeCity.Win.Editors.GcTextBox)
                                    If .SelectionStart <> .Text.Length Or .SelectionLength <> 0 Then            '   範囲選択、もしくは位置が最後尾以外の場合、処理を終了
                                        Exit Try
                                    End If
                                End With
                            ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcDateTime Then                               ' DT年月日の場合の処理
                                With CType(sender, GrapeCity.Win.Editors.GcDateTime)
                                    If .SelectionStart <> .Text.Length Or .SelectionLength <> 0 Then            '   範囲選択、もしくは位置が最後尾以外の場合、処理を終了
                                        Exit Try
                                    End If
                                End With
                            End If

                            e.Handled = True
                            HideEditor()
                            iRow = m_curRow
                            iCol = m_curCol
                            ' Columns after the end date are hidden, so from the end date the cell
                            ' does not change.
                            For i As Integer = m_curCol + 1 To spdMaster.ActiveSheet.Columns.Count - 1
                                If spdMaster.ActiveSheet.Columns(i).Visible = True Then
                                    iCol = i
                                    Exit For
                                End If
                            Next
                            ShowEditor(iRow, iCol)
                        End If
                    End If


                Case Keys.Home                      'Homeキーは行左端

                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        If m_curCol <> 0 Then
                            If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then                              'テキストボックスの場合の処理
                                With CType(sender, GrapeCity.Win.Editors.GcTextBox)
                                    If .SelectionStart <> 0 Or .SelectionLength <> 0 Then                       '   範囲選択、もしくは位置が先頭出ない場合、処理を終了
                                        Exit Try
                                    End If
                                End With

                            ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcDateTime Then                           ' DT年月日の場合の処理
                                With CType(sender, GrapeCity.Win.Editors.GcDateTime)
                                    If .SelectionStart <> 0 Or .SelectionLength <> 0 Then                       '   範囲選択、もしくは位置が先頭出ない場合、処理を終了
                                        Exit Try
                                    End If
                                End With
                            End If

                            e.Handled = True
                            HideEditor()
                            iRow = m_curRow
                            ' Home jumps to the delete check box, the first visible column.
                            iCol = enmCol.DelBtn
                            ShowEditor(iRow, iCol)
                        End If
                    End If

                Case Keys.End

                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        If m_curCol <> spdMaster.ActiveSheet.ColumnCount - 1 Then
                            If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                                With CType(sender, GrapeCity.Win.Editors.GcTextBox)
                                    If .SelectionStart <> .Text.Length Or .SelectionLength <> 0 Then
                                        Exit Try
                                    End If
                                End With


                            ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcDateTime Then                                    ' DT年月日の場合の処理
                                With CType(sender, GrapeCity.Win.Editors.GcDateTime)
                                    If .SelectionStart <> .Text.Length Or .SelectionLength <> 0 Then            '   範囲選択、もしくは位置が最後尾以外の場合、処理を終了
                                        Exit Try
                                    End If
                                End With
                            End If

                            e.Handled = True
                            HideEditor()
                            iRow = m_curRow
                            ' End jumps to the end date, the last visible column.
                            iCol = enmCol.EndYmd
                            ShowEditor(iRow, iCol)
                        End If
                    End If

            End Select

        Catch ex As Exception
            Dim st As New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod().Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return e.Handled
    End Function
#Region "照会処理"
    ''' <summary>
    ''' Save: writes back the open editor, validates, and starts the update worker. Validation
    ''' failure leaves blnThreadOk False, so Finally restores the form; once the worker has started,
    ''' the form stays disabled until the reload finishes.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()
        Const C_PROGRAM_NAME As String = C_GAMEN_NAME & "登録処理"
        Dim strErrMsg As String = ""
        Dim blnThreadOk As Boolean = False
        Dim intResult As Integer

        Try
            ' The editor is written back first, so a value still being typed is part of validation
            ' and the save.
            HideEditor()
            lblSetumei.Text = ""

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()

            ' FncErrCheck shows its own message and moves the editor to the failing cell.
            If FncErrCheck() < 0 Then Exit Sub

            blnThreadOk = True
            bgWorkerKousin.RunWorkerAsync()

        Catch ex As Exception
            Dim st As New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' Only when no worker was started is the form restored here; otherwise the completion
            ' handlers do it.
            If blnThreadOk = False Then
                Me.Enabled = True
                Me.Cursor = Cursors.Default
                Ani_ProgressRev1.EndDsp()
            End If
        End Try
    End Sub

    '************************************************************************************************
    '   名称        :   Ｆ６押下時処理
    '   機能        :   機能ボタンが押下された時の遷移処理
    '   返り値      :   なし
    '   備考        :   
    '   履歴        :   
    '************************************************************************************************
    Protected Overrides Sub SubF6Syori()
        Const C_PROGRAM_NAME As String = C_GAMEN_NAME & "照会処理"
        Dim strErrMsg As String = ""

        Try
            ' Reload: the editor is written back first. Confirmation is needed only when F5 is
            ' enabled, that is when there are unsaved edits; here the default answer is Yes,
            ' unlike when closing.
            HideEditor()
            '------------------------------------------------------------------------
            '   処理確認
            '------------------------------------------------------------------------
            If btnF5.Enabled Then
                ' Answering No returns to the current cell, or to the first name cell when no
                ' current row is recorded.
                If MessageBox.Show("入力内容を破棄し、再読み込みを行います。よろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.No Then
                    If m_curRow < 0 Then
                        ShowEditor(0, enmCol.Nengo)
                    Else
                        ShowEditor(m_curRow, m_curCol)
                    End If
                    Exit Sub
                End If
            End If

            FncShowItiran()

        Catch ex As Exception
            Dim st As New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region

#Region "ファンクションキーボタン押下時の処理"

    '************************************************************************************************
    '   名称        :   Ｆ７押下時処理
    '   機能        :   機能ボタンが押下された時の遷移処理
    '   返り値      :   なし
    '   備考        :   
    '   履歴        :   
    '************************************************************************************************
    Protected Overrides Sub SubF7Syori()


    End Sub

    '************************************************************************************************
    '   名称        :   Ｆ８押下時処理
    '   機能        :   機能ボタンが押下された時の遷移処理
    '   返り値      :   なし
    '   備考        :   
    '   履歴        :   
    '************************************************************************************************
    Protected Overrides Sub SubF8Syori()

    End Sub

    '************************************************************************************************
    '   名称        :   Ｆ９押下時処理
    '   機能        :   機能ボタンが押下された時の遷移処理
    '   返り値      :   なし
    '   備考        :   
    '   履歴        :   
    '************************************************************************************************
    Protected Overrides Sub SubF9Syori()


    End Sub

    '************************************************************************************************
    '   名称        :   Ｆ10押下時処理
    '   機能        :   機能ボタンが押下された時の遷移処理
    '   返り値      :   なし
    '   備考        :   
    '   履歴        :   
    '************************************************************************************************
    Protected Overrides Sub SubF10Syori()

    End Sub

    '************************************************************************************************
    '   名称        :   Ｆ１１押下時処理
    '   機能        :   機能ボタンが押下された時の遷移処理
    '   返り値      :   なし
    '   備考        :   
    '   履歴        :   
    '************************************************************************************************
    Protected Overrides Sub SubF11Syori()

    End Sub

#End Region

#Region "登録処理"

    ''' <summary>
    ''' Validates the rows MakeNengoData collects (live rows only, in grid order) and stops at the
    ''' first failure, recording its grid row and column. Start dates are not checked because they
    ''' are derived. Returns 0 when every row passes and -255 otherwise.
    ''' </summary>
    Private Function FncErrCheck() As Integer
        Const C_PROGRAM_NAME As String = C_GAMEN_NAME & "入力チェック"
        Dim strErrMsg As String = ""
        Dim iRow As Integer = -1
        Dim iCol As Integer = -1
        Dim arrNengo As New List(Of CLS_C21_Nengo.gtypNengo)
        Dim iRet As Integer = -255

        Try
            ' MakeNengoData also returns the blank row appended for input unless it is ticked, so
            ' such a row fails the empty-name check below.
            If MakeNengoData(arrNengo, strErrMsg) < 0 Then Exit Try

            For i As Integer = 0 To arrNengo.Count - 1
                With arrNengo(i)
                    '------------------------------------------------------------------------
                    '   年号チェック
                    '------------------------------------------------------------------------
                    If .NENGO = "" Then
                        strErrMsg = "年号を入力して下さい。"
                        iRow = arrNengo(i).LINE_NO
                        iCol = m_nengoCol
                        Exit Try
                    ' The length must be exactly two characters: one or three characters are both
                    ' rejected.
                    ElseIf .NENGO.Length <> C_MAX_CHAR_NENGO Then
                        strErrMsg = "年号は２文字入力して下さい。"
                        iRow = arrNengo(i).LINE_NO
                        iCol = m_nengoCol
                        Exit Try
                    End If
                    '------------------------------------------------------------------------
                    '   年号重複チェック
                    '------------------------------------------------------------------------
                    For j As Integer = 0 To i - 1

                        ' Each name is compared with every earlier one, so a duplicate is reported
                        ' on its later occurrence.
                        If .NENGO = arrNengo(j).NENGO Then
                            strErrMsg = "既に同じ年号が入力されています。"
                            iRow = arrNengo(i).LINE_NO
                            iCol = m_nengoCol
                            Exit Try
                        End If
                    Next
                    '------------------------------------------------------------------------
                    '   終了日チェック
                    '------------------------------------------------------------------------
                    If .END_YMD = "" Then
                        strErrMsg = "終了日を入力してください。"
                        iRow = arrNengo(i).LINE_NO
                        iCol = m_edYmdCol
                        Exit Try
                    Else
                        If i <> 0 Then
                            ' End dates are "/"-stripped digit strings of equal length, so string
                            ' order matches date order: "20190430" >= "20190501" is False and
                            ' passes. An equal end date is rejected too.
                            If arrNengo(i - 1).END_YMD >= .END_YMD Then
                                strErrMsg = "終了日は前行の終了日の翌日以降を入力してください。"
                                iRow = arrNengo(i).LINE_NO
                                iCol = m_edYmdCol
                                Exit Try
                            End If
                        End If

                        ' Only the last live row must end on 9999/12/31; a ticked row after it
                        ' does not count.
                        If i = arrNengo.Count - 1 Then
                            If Com06_DayFmt(.END_YMD) <> C_MAX_DATE Then
                                strErrMsg = "最終行の終了日は9999/12/31を入力してください。"
                                iRow = arrNengo(i).LINE_NO
                                iCol = m_edYmdCol
                                Exit Try
                            End If
                        End If
                    End If
                End With
            Next
            iRet = 0
        Catch ex As Exception
            Dim st As New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod().Name
        Finally
            ' Both values are set only by a validation failure. The form is re-enabled before
            ' focusing, then the failing cell's editor is opened and the message shown. strErrMsg
            ' is cleared so the message is not shown twice.
            If iRow <> -1 And iCol <> -1 Then
                Me.Enabled = True
                spdMaster.Focus()
                ShowEditor(iRow, iCol)
                If strErrMsg <> "" Then
                    MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    strErrMsg = ""
                End If
            End If
            ' Reached with text only for MakeNengoData or exception errors, which have no cell to
            ' jump to.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return iRet
    End Function

    ''' <summary>
    ''' Turns every grid row whose delete box is not ticked into a record, in grid order, with
    ''' LINE_NO holding the grid row for error positioning. Dates lose their "/" and MNT_YMD is left
    ''' blank. Returns 0, or -255 with the exception text.
    ''' </summary>
    Private Function MakeNengoData(ByRef PO_Lst As List(Of CLS_C21_Nengo.gtypNengo), ByRef PO_ErrMsg As String) As Integer
        Dim iRet As Integer = -255
        Dim wkNengoData As New CLS_C21_Nengo.gtypNengo

        Try
            PO_ErrMsg = ""
            Dim wkSheet As FarPoint.Win.Spread.SheetView = spdMaster.ActiveSheet
            With wkSheet
                For i As Integer = 0 To .RowCount - 1
                    ' The single work record is re-initialised on every row, so nothing carries
                    ' over from the previous row.
                    wkNengoData.Initialize()
                    ' The two branches differ only in the counter: an unsaved row (empty TrkYmd)
                    ' starts at 0.
                    If .Cells(i, m_trkYmdCol).Text = "" Then              '登録日時があるか(新規行判別）
                        If Not CBool(.Cells(i, m_delCol).Value) Then                                   '行は削除されたか（削除フラグ)
                            wkNengoData.LINE_NO = i                   '行番号
                            wkNengoData.NENGO = Trim(.Cells(i, enmCol.Nengo).Text)                            '年号
                            ' Stripping "/" gives the digit form compared in FncErrCheck and
                            ' passed to InsertOneNengo.
                            wkNengoData.START_YMD = GetCellValue_String(wkSheet, i, m_stYmdCol).Replace("/", "")   '開始YMD
                            wkNengoData.END_YMD = GetCellValue_String(wkSheet, i, m_edYmdCol).Replace("/", "")     '終了YMD
                            wkNengoData.TRK_YMD = Trim(.Cells(i, enmCol.TrkYmd).Text)                           '登録YMD
                            wkNengoData.MNT_YMD = ""                            '更新YMD
                            wkNengoData.CNTER = 0                    '更新カウンター
                            PO_Lst.Add(wkNengoData)
                        End If
                    Else

                        If Not CBool(.Cells(i, m_delCol).Value) Then                                   '行は削除されたか（削除フラグ)
                            wkNengoData.LINE_NO = i                   '行番号
                            wkNengoData.NENGO = Trim(.Cells(i, enmCol.Nengo).Text)                            '年号
                            wkNengoData.START_YMD = GetCellValue_String(wkSheet, i, m_stYmdCol).Replace("/", "")   '開始YMD
                            wkNengoData.END_YMD = GetCellValue_String(wkSheet, i, m_edYmdCol).Replace("/", "")     '終了YMD
                            wkNengoData.TRK_YMD = Trim(.Cells(i, enmCol.TrkYmd).Text)                           '登録YMD
                            wkNengoData.MNT_YMD = ""                            '更新YMD
                            ' A saved row's counter goes up by one on every save, for example 3
                            ' becomes 4.
                            wkNengoData.CNTER = CInt(.Cells(i, enmCol.Cnter).Value) + 1                    '更新カウンター
                            PO_Lst.Add(wkNengoData)
                        End If
                    End If
                Next
            End With
            iRet = 0
        Catch ex As Exception
            Dim st As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod().Name
        End Try

        Return iRet

    End Function

    ''' <summary>
    ''' Runs on the update worker thread. It rebuilds the record list from the grid and writes it,
    ''' showing any error itself. Returns 0 only when both steps succeed, otherwise -255.
    ''' </summary>
    Private Function KousinNengo() As Integer
        Const C_PROGRAM_NAME As String = C_GAMEN_NAME & "登録処理"
        Dim strErrMsg As String = ""
        Dim arrNengo As New List(Of CLS_C21_Nengo.gtypNengo)
        Dim iRet As Integer = -255

        Try
            ' The list is rebuilt rather than reused from FncErrCheck; the form is disabled in
            ' between, so the grid cannot have changed.
            If MakeNengoData(arrNengo, strErrMsg) < 0 Then Exit Try
            If NengoWriteList(arrNengo, strErrMsg) < 0 Then Exit Try
            iRet = 0
        Catch ex As Exception
            Dim st As New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return iRet
    End Function

    ''' <summary>
    ''' Calls Delete_C21_Nengo and then InsertOneNengo for each record inside one transaction, so
    ''' the stored rows end up matching the grid's live rows or stay untouched. Any non-zero step
    ''' result or exception skips the commit, and Finally rolls back. Returns 0 on commit and -255
    ''' otherwise.
    ''' </summary>
    Private Function NengoWriteList(ByRef PI_WriteData As List(Of CLS_C21_Nengo.gtypNengo), ByRef PO_ErrMsg As String) As Integer
        Dim iRet As Integer = -255
        Dim intResult As Integer
        Dim bolTrns As Boolean

        Try
            PO_ErrMsg = ""
            ' A Nothing list writes nothing and counts as success; an empty list still runs the
            ' delete step.
            If PI_WriteData Is Nothing Then
                iRet = 0
                Exit Try
            End If

            ' bolTrns records an open transaction, so Finally rolls back only what was actually
            ' begun.
            If CInt(m_clsNengo.m_Com01.BeginTrans()) <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            Else
                bolTrns = True
            End If

            ' The delete runs first so the inserts below fill the table again from the grid.
            intResult = m_clsNengo.Delete_C21_Nengo(False, PO_ErrMsg)
            If intResult <> 0 Then Exit Try

            For i As Integer = 0 To PI_WriteData.Count - 1

                intResult = m_clsNengo.InsertOneNengo(PI_WriteData(i), False, PO_ErrMsg)
                If intResult <> 0 Then Exit Try
            Next

            ' bolTrns is cleared after the commit, so Finally does not roll back committed work.
            m_clsNengo.m_Com01.Commit()
            bolTrns = False
            iRet = 0

        Catch ex As Exception
            Dim st As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod().Name
        Finally
            ' Runs for every failure after BeginTrans, including exceptions, leaving the table as
            ' it was before the save.
            If iRet <> 0 And bolTrns = True Then
                m_clsNengo.m_Com01.RollBack()
                bolTrns = False
            End If
        End Try

        Return iRet
    End Function

#End Region


#Region "更新処理用バックグラウンドワーカ処理"

    ''' <summary>
    ''' Logs the save and runs the whole write on the worker thread, passing KousinNengo's result to
    ''' the completion handler.
    ''' </summary>
    Private Sub bgWorkerKousin_DoWork(sender As Object, e As DoWorkEventArgs) Handles bgWorkerKousin.DoWork
        Const C_PROGRAM_NAME = C_GAMEN_NAME & "登録処理"
        Dim strErrMsg As String = ""

        Try
            ' Defaults to failure, so an exception before KousinNengo returns leaves -255.
            e.Result = -255

            Dim iResult As Integer = -255

            ' The operation is logged before the write, so a failed save is logged as well.
            FK01.FK01_WriteOpeLog("登録", "")

            iResult = KousinNengo()

            e.Result = iResult

        Catch ex As Exception
            Dim st As New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod().Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub bgWorkerKousin_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles bgWorkerKousin.ProgressChanged

    End Sub

    ''' <summary>
    ''' KousinNengo returns only 0 or -255, so the reload runs only after a committed save. After a
    ''' failed save the grid keeps the user's edits and the form is re-enabled here.
    ''' </summary>
    Private Sub bgWorkerKousin_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bgWorkerKousin.RunWorkerCompleted
        Const C_PROGRAM_NAME = C_GAMEN_NAME & "更新処理用バックグラウンドワーカ終了処理"
        Dim strErrMsg As String = ""
        Dim intResult As Integer = -255

        Try
            ' Starting the reload leaves the form disabled; bgWorkerHyoji_RunWorkerCompleted
            ' restores it and switches back to Init, which disables F5.
            If CInt(e.Result) <> -255 Then
                intResult = FncShowItiran()
            End If

        Catch ex As Exception
            Dim st As New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod().Name
        Finally

            ' Once the reload worker has started, its completion handler restores the form.
            If intResult <> 0 Then
                Me.Enabled = True
                Me.Cursor = Cursors.Default
                Ani_ProgressRev1.EndDsp()
            End If

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub
#End Region

End Class
