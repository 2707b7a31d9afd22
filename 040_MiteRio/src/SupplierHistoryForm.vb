' Shows the change history of one supplier, one history entry at a time, in a spread whose
' design-time rows each stand for one field. A code typed into txtCd (Enter, a lookup selection or
' the Show button) goes to ShowData, which fills m_ds through SupplierHistoryQueries.GetData and
' keeps its "Main" and "Sub" tables. MoveRecord then draws the entry at m_rowIdx, starting from
' the last Main row. It compares field values with the matching Sub row and with the preceding
' entry to colour the differences. SubChangeMode switches panels, spread visibility and
' function-key buttons. Window state, bounds and three column widths are restored from an ini file
' on Load and saved on FormClosing.
Option Explicit On

Imports FarPoint.Win
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread

''' <summary>
''' Inherits the function-key hooks SubF5Syori to SubF11Syori and the SyoriBtnChg button control
''' from FRM_COM01_001, and overrides those hooks below.
''' </summary>
Public Class SupplierHistoryForm
    Inherits FRM_COM01_001


    ''*****************************************************************************
    ''*  処理内容  : form初期処理
    ''*  引数      : なし
    ''*  戻り値    : なし
    ''*****************************************************************************
    Public Sub New()

        'Windowsフォーム デザイナーで必要です。
        Call InitializeComponent()

        ' msg holds error text, and each method in this form uses it the same way: the Catch fills
        ' it and the Finally shows it only when it is non-empty, so an empty msg means success.
        Dim msg As String = ""

        ' InitializeComponent has already run above because every statement in this block uses
        ' designer-created controls.
        Try

            '' Caption
            Me.Text = lblFrmTitle.Text
            ''ボタン非表示パネルをデザイン画面より最背面に
            pnlFoot.SendToBack()
            ' In WinForms docking, controls at the back of the z-order are docked first, so the
            ' header and footer panels claim their edges before pnl1 and the spread fill the space
            ' that remains.
            pnlTitle.SendToBack()
            pnl1.Dock = DockStyle.Fill
            HistorySpread.Dock = DockStyle.Fill

            '---------------------------------------------------------------------------------
            'スプレッドの定数初期設定
            '---------------------------------------------------------------------------------
            If SetSpdDefine() <> 0 Then Exit Sub

            '-----------------------------------------------------------------------------
            '初期表示
            '-----------------------------------------------------------------------------
            txtCd.Text = ""
            ' Clears the header fields so that nothing from design time shows before a supplier
            ' has been loaded.
            lblLogFl.Text = ""
            lblInpman.Text = ""
            txtUpdTime.Text = ""
            ' The counter uses the same three-character-per-number layout that MoveRecord writes
            ' with "{0,3}".
            lblCounter.Text = "  0/  0"
            ' Both navigation buttons stay disabled until ShowData loads a history, because
            ' m_dtMain is still Nothing at this point.
            btnAfter.Enabled = False
            btnPrev.Enabled = False

            ' Puts the active cell on row 0 of column 2 (enmCol.MainVal) and scrolls it into view.
            spd1_Sheet1.SetActiveCell(0, 2)
            HistorySpread.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)

        Catch ex As Exception

            ' GetFrame(0) of a new StackTrace is the current method, so the message names this
            ' class and method. Every Catch in this form uses the same pattern.
            Dim objFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)

            msg = ex.Message & vbNewLine & vbNewLine &
                         objFrame.GetMethod.ReflectedType.ToString() & vbNewLine &
                         objFrame.GetMethod.Name

        Finally

            '例外が発生した時
            If msg <> "" Then
                ' The spread setup can also end the constructor early through Exit Sub. That path
                ' reaches this point only if SetSpdDefine itself did not raise an exception.
                MessageBox.Show(msg, "仕入先履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Abort tells a caller that checks DialogResult that the form could not be built.
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            End If

        End Try

    End Sub

    ''*****************************************************************************
    ''*  メンバー変数
    ''*****************************************************************************
    Private Const C_STYLENAME_TEXT As String = "styText"
    ''' <summary>
    ''' These names are registered as spread styles by AddNamedStyle_Text and AddNamedStyle_Currency
    ''' in SetSpdDefine.
    ''' </summary>
    Private Const C_STYLENAME_INTEGER As String = "styNum"

    ''' <summary>
    ''' Refilled by SupplierHistoryQueries.GetData on every search. m_dtMain and m_dtSub point into
    ''' this DataSet.
    ''' </summary>
    Private m_ds As New DataSet
    ''' <summary>
    ''' Index into m_dtMain of the entry shown now. MoveRecord keeps it between 0 and Rows.Count -
    ''' 1.
    ''' </summary>
    Private m_rowIdx As Integer
    ''' <summary>
    ''' One row per history entry. LOG_FL selects how the entry is shown, and NEW_CNTER links an
    ''' update entry to its Sub row.
    ''' </summary>
    Private m_dtMain As DataTable
    ''' <summary>
    ''' Rows matched to Main entries by CNTER. For updates they supply the after-change values and
    ''' the inputter and timestamp.
    ''' </summary>
    Private m_dtSub As DataTable

    ''' <summary>
    ''' 各行バインドプロパティ用Enum
    ''' </summary>
    Private Enum enmCol
        ''' <summary>
        ''' Spread column indexes. Column 0 holds the DataRow column name that MoveRecord reads for
        ''' each row. Column 1 text is copied into the row header.
        ''' </summary>
        FieldNm = 0
        FieldKm = 1
        MainVal = 2
        AftVal = 3
        Setumei = 4
    End Enum

    ''' <summary>
    ''' 移動用Enum
    ''' </summary>
    Private Enum enmRec
        ''' <summary>
        ''' MoveRecord handles PrevRec, NextRec and TopRec explicitly. Any other value, including
        ''' EndRec, selects the last row.
        ''' </summary>
        TopRec = 0
        EndRec = 1
        PrevRec = 2
        NextRec = 3
    End Enum

    ''' <summary>
    ''' InitErr is 0, so m_mode reads as InitErr until SubChangeMode first assigns it.
    ''' </summary>
    Private Enum MyMode
        InitErr = 0
        Init
        Show
    End Enum

    ''' <summary>
    ''' Written by SubChangeMode on every call, including calls with an out-of-range value.
    ''' </summary>
    Private m_mode As MyMode
    ''*****************************************************************************
    ''*  処理内容  : フォームロード時
    ''*  引数      : 初期設定（Me.Text 等）
    ''*  戻り値    : ﾎﾞﾀﾝ無効制御
    ''*****************************************************************************
    Private Sub SupplierHistoryForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim msg As String = ""
        Dim strTmp As String = ""

        Try

            ' A negative result ends Load before the layout is restored and before
            ' SubChangeMode(Init) runs. Any text that FK01_UpdateActivePG put into msg is still
            ' shown by the Finally.
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, msg) < 0 Then Exit Sub

            'SetShortCutKeys
            Call SetShortcuts(Me, GcShortcut1, New String() {"txtCd"}, True)

            '-----------------------------------------------------------------------------
            '/// 前回画面サイズの復元（最小化・最小化以外に場合分け）               ///
            '-----------------------------------------------------------------------------
            '正常、かつWindowStateの保存がある時
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", strTmp) = 0 And strTmp <> "" Then
                ' FormClosing stores the state as CStr(CInt(WindowState)), and CStr of an enum
                ' also gives its number, so the two strings match. For example, Maximized is
                ' stored and compared as "2".
                If strTmp = CStr(System.Windows.Forms.FormWindowState.Maximized) Then
                    Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
                ElseIf strTmp = CStr(System.Windows.Forms.FormWindowState.Minimized) Then
                    'Nothing
                Else
                    ' Bounds are restored only in the Normal case, and each of the four keys is
                    ' applied on its own, so a missing key keeps the designer value. Saved bounds
                    ' are never applied to a form that closed maximized or minimized.
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", strTmp) = 0 And strTmp <> "" Then
                        ' CInt throws on a non-numeric ini value. The Catch then shows the error,
                        ' and the rest of Load, including SubChangeMode(Init), is skipped.
                        Me.Width = CInt(strTmp)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", strTmp) = 0 And strTmp <> "" Then
                        Me.Height = CInt(strTmp)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", strTmp) = 0 And strTmp <> "" Then
                        Me.Top = CInt(strTmp)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", strTmp) = 0 And strTmp <> "" Then
                        Me.Left = CInt(strTmp)
                    End If
                End If
                '正常、かつスプレッド列幅の保存がある時
                If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "ColWidthMain", strTmp) = 0 And strTmp <> "" Then
                    ' Column widths sit inside the WindowState check, so they are restored only
                    ' when a WindowState value was saved.
                    spd1_Sheet1.Columns(enmCol.MainVal).Width = CInt(strTmp)
                End If
                If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "ColWidthSub", strTmp) = 0 And strTmp <> "" Then
                    spd1_Sheet1.Columns(enmCol.AftVal).Width = CInt(strTmp)
                End If
                If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "ColWidthSetumei", strTmp) = 0 And strTmp <> "" Then
                    spd1_Sheet1.Columns(enmCol.Setumei).Width = CInt(strTmp)
                End If
            End If


            '-----------------------------------------------------------------------------
            '初期表示
            '-----------------------------------------------------------------------------
            Call SubChangeMode(MyMode.Init)

        Catch ex As Exception

            Dim objFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)

            msg = ex.Message & vbNewLine & vbNewLine &
                         objFrame.GetMethod.ReflectedType.ToString() & vbNewLine &
                         objFrame.GetMethod.Name

        Finally

            '例外が発生した時
            If msg <> "" Then
                MessageBox.Show(msg, "仕入先履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub


    ''*****************************************************************************
    ''*  処理内容  : フォームクロース時
    ''*  引数      : 前回画面サイズの保存
    ''*  戻り値    : なし
    ''*****************************************************************************
    Private Sub SupplierHistoryForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing

        ' Logs the close and then saves the layout unconditionally. A form closed while minimized
        ' therefore also saves its minimized bounds, which Load ignores because it skips bounds
        ' for that state.
        FK01.FK01_WriteOpeLog("終了", " ")

        '-----------------------------------------------------------------------------
        '終了処理
        '-----------------------------------------------------------------------------
        'スプレッドの列幅およびフォームの表示位置/大きさを登録
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(CInt(Me.WindowState)))
        ' The bounds are saved as they are at closing time, and Load reads them back only for the
        ' Normal window state.
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))
        ' Only the three visible data columns are saved. Columns 0 and 1 are hidden by
        ' SetSpdDefine.
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "ColWidthMain", CStr(spd1_Sheet1.Columns(enmCol.MainVal).Width))
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "ColWidthSub", CStr(spd1_Sheet1.Columns(enmCol.AftVal).Width))
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "ColWidthSetumei", CStr(spd1_Sheet1.Columns(enmCol.Setumei).Width))

    End Sub

    ''*****************************************************************************
    ''*  処理内容  : KeyDownイベント
    ''*  引数      : なし
    ''*  戻り値    : なし
    ''*****************************************************************************
    Private Sub SupplierHistoryForm_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        'エンターキーが押されたときのイベント
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) = True Then Exit Sub

        ' Does nothing while the form is disabled, and an open drop-down (checked above) keeps the
        ' Enter key for itself.
        If (Me.Enabled = True) Then
            Select Case e.KeyCode
                Case Keys.Enter
                    Dim activeColName As String = Me.ActiveControl.Name()
                    Exit Select
            End Select
        End If

    End Sub

    ''*****************************************************************************
    ''*  処理内容  : スプレッド定数設定
    ''*  引数      : なし
    ''*  戻り値    : 0=正常、0以外=異常
    ''*****************************************************************************
    Private Function SetSpdDefine() As Integer
        ' Applies the spread's appearance, styles and row headers, and hides the rows that are not
        ' used.
        Dim msg As String = ""
        Dim cnt As Integer

        ' Starts at -255 and becomes 0 only as the last step, so any Exit Try or exception returns
        ' non-zero. The constructor then stops its own setup.
        SetSpdDefine = -255

        Try
            '-------------------------------------------------------------------------------
            ' スプレッドの初期値
            '-------------------------------------------------------------------------------
            ' 外観設定
            Me.HistorySpread.TabStripPolicy = TabStripPolicy.Always
            ' SetFocusIndicator and ChangeInputmap are shared helpers applied to this spread
            ' before its own settings.
            SetFocusIndicator(Me.HistorySpread)
            ChangeInputmap(Me.HistorySpread)
            Me.HistorySpread.SelectionBlockOptions = SelectionBlockOptions.None
            ' R1C1 reference style for the active sheet.
            Me.HistorySpread.ActiveSheet.ReferenceStyle = Model.ReferenceStyle.R1C1
            Me.HistorySpread.TextTipPolicy = TextTipPolicy.Floating
            Dim selModel As Model.ISheetSelectionModel = Me.HistorySpread.ActiveSheet.Models.Selection
            ' Single-cell selection, together with SelectionBlockOptions.None above, limits the
            ' user to one cell at a time.
            selModel.SelectionPolicy = Model.SelectionPolicy.Single
            selModel.SelectionUnit = Model.SelectionUnit.Cell
            ' Spread 操作モードの設定
            Me.HistorySpread.ActiveSheet.OperationMode = OperationMode.Normal

            ' フォント
            If AddNamedStyle_Text(Me.HistorySpread, C_STYLENAME_TEXT, msg, 255, True, CellHorizontalAlignment.Left, CellVerticalAlignment.Center) <> 0 Then
                ' Exit Try skips the rest and lets the Finally show the msg text that the helper
                ' filled.
                Exit Try
            End If
            ' Registers the numeric style. A non-zero return is handled like the text style
            ' failure above: the setup stops and msg is shown.
            If AddNamedStyle_Currency(Me.HistorySpread, C_STYLENAME_INTEGER,
                                     0,
                                     0,
                                     999999999,
                                     True,
                                     msg, True, True, True, CellHorizontalAlignment.Right,
                                     CellVerticalAlignment.Center,
                                     CellType.LeadingZero.UseRegional) <> 0 Then
                Exit Try
            End If

            With spd1_Sheet1
                ' The rows come from the designer. Each row header takes the text of hidden column
                ' 1, so the labels the user sees come from that column.
                For cnt = 0 To .RowCount - 1
                    .RowHeader.Cells(cnt, 0).Text = .Cells(cnt, 1).Text
                Next
            End With

            ' Column 0 stays in the sheet while hidden, because MoveRecord reads it to pick each
            ' row's DataRow column.
            spd1_Sheet1.Columns(enmCol.FieldNm).Visible = False
            spd1_Sheet1.Columns(enmCol.FieldKm).Visible = False

            ' The explanation column is shown with the locked background colour.
            spd1_Sheet1.Columns(enmCol.Setumei).BackColor = CtlDef.lockedBackColor

            '-----------------------------------------------------------------------------
            '使用しないフィールドを非表示
            '-----------------------------------------------------------------------------
            If FK01.gunyMIHARAI_OPTION <> FKDef.genmMiharaiOption.Ari Then

                ' When the option is not Ari, rows whose column 0 holds any of the thirteen FB_
                ' field names are hidden. MoveRecord still fills them, because it loops over every
                ' row.
                For i As Integer = 0 To spd1_Sheet1.Rows.Count - 1
                    If spd1_Sheet1.Cells(i, 0).Text = "FB_FL" OrElse spd1_Sheet1.Cells(i, 0).Text = "FB_BANK_CD" OrElse spd1_Sheet1.Cells(i, 0).Text = "FB_BANK_NM" OrElse spd1_Sheet1.Cells(i, 0).Text = "FB_BANK_KN" OrElse spd1_Sheet1.Cells(i, 0).Text = "FB_SITEN_CD" OrElse spd1_Sheet1.Cells(i, 0).Text = "FB_SITEN_NM" OrElse spd1_Sheet1.Cells(i, 0).Text = "FB_SITEN_KN" OrElse spd1_Sheet1.Cells(i, 0).Text = "FB_KOZA_NO" OrElse spd1_Sheet1.Cells(i, 0).Text = "FB_KOZA_SYU" OrElse spd1_Sheet1.Cells(i, 0).Text = "FB_KOZA_KN" OrElse spd1_Sheet1.Cells(i, 0).Text = "FB_TESURYO_FL" OrElse spd1_Sheet1.Cells(i, 0).Text = "FB_TESURYO" OrElse spd1_Sheet1.Cells(i, 0).Text = "FB_FURI_HOU_FL" Then
                        spd1_Sheet1.Rows(i).Visible = False
                    End If
                Next

            End If

            ' Reached only when both styles were added and every step above succeeded.
            SetSpdDefine = 0

        Catch ex As Exception

            Dim objFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)

            msg = ex.Message & vbNewLine & vbNewLine &
                         objFrame.GetMethod.ReflectedType.ToString() & vbNewLine &
                         objFrame.GetMethod.Name

        Finally

            '例外が発生した時
            If msg <> "" Then
                MessageBox.Show(msg, "仕入先履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Function

    ''*****************************************************************************
    ''*  処理内容  : 各モードでの画面の初期表示処理
    ''*  引数      : PI_Mode：モード判断用
    ''*  戻り値    : なし
    ''*****************************************************************************
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        Dim msg As String = ""

        Try
            ' Applies one of three screen states. InitErr and Init both mark F5–F11 as out of use,
            ' while Show changes only the spread visibility.
            Select Case PI_Mode
                Case MyMode.InitErr

                    ' The error mode hides the whole content panel, so the code box cannot be used
                    ' either.
                    pnl1.Visible = False
                    'ボタン表示
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.Init
                    pnl1.Visible = True

                    HeaderPanel.Visible = True

                    ' The spread stays hidden until MoveRecord draws an entry and switches to
                    ' Show.
                    HistorySpread.Visible = False
                    'ボタン表示
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                    'コード入力へフォーカス
                    Me.ActiveControl = txtCd

                ' Show leaves the buttons and panels as the previous mode set them.
                Case MyMode.Show

                    HistorySpread.Visible = True
                Case Else
                    ' Any value outside the enum reaches this branch. m_mode is still assigned
                    ' below, after the message text is built.
                    msg = "入力パラメータが不正です。PI_Mode = " & CStr(PI_Mode)
            End Select
            m_mode = PI_Mode

        Catch ex As Exception

            Dim objFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)

            msg = ex.Message & vbNewLine & vbNewLine &
                        objFrame.GetMethod.ReflectedType.ToString() & vbNewLine &
                        objFrame.GetMethod.Name
        Finally
            '例外が発生した時
            If msg <> "" Then
                MessageBox.Show(msg, "仕入先履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''*****************************************************************************
    ''*  処理内容  : 表示処理
    ''*  引数      : なし
    ''*  戻り値    : 0=正常、0以外=異常
    ''*****************************************************************************
    Private Function FncShowItiran() As Integer

        Dim msg As String = ""

        FncShowItiran = -255

        Try
            ' Locks the form, shows the wait cursor and progress animation, and clears the spread
            ' rows before the background worker starts.
            Me.Enabled = False
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()
            Me.spd1_Sheet1.RowCount = 0

            ' RunWorkerAsync throws while bgWorkerHyoji is still busy. That exception is caught
            ' below and turns the screen to InitErr.
            Call Me.bgWorkerHyoji.RunWorkerAsync()

            ' 0 means the worker was started, not that it has finished.
            FncShowItiran = 0

        Catch ex As Exception

            Dim objFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)

            msg = ex.Message & vbNewLine & vbNewLine &
                        objFrame.GetMethod.ReflectedType.ToString() & vbNewLine &
                        objFrame.GetMethod.Name
            ' The form is re-enabled here only on failure. On success the method returns with the
            ' form disabled and the progress animation running.
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Ani_ProgressRev1.EndDsp()
        Finally
            '例外が発生した時
            If msg <> "" Then
                MessageBox.Show(msg, "仕入先履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' After a failure to start, the content panel is hidden through InitErr.
                Call SubChangeMode(MyMode.InitErr)
            End If
        End Try

    End Function

    ''*****************************************************************************
    ''*  処理内容  : F5ボタン押下処理
    ''*  引数      : なし
    ''*  戻り値    : なし
    ''*****************************************************************************
    Protected Overrides Sub SubF5Syori()

    End Sub

    ''*****************************************************************************
    ''*  処理内容  : F6ボタン押下処理
    ''*  引数      : なし
    ''*  戻り値    : なし
    ''*****************************************************************************
    Protected Overrides Sub SubF6Syori()

        Dim msg As String = ""

        Try


        Catch ex As Exception

            Dim objFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)

            msg = ex.Message & vbNewLine & vbNewLine &
                        objFrame.GetMethod.ReflectedType.ToString() & vbNewLine &
                        objFrame.GetMethod.Name
        Finally
            ' Always re-enables the form and stops the progress animation, whatever the Try did.
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Ani_ProgressRev1.EndDsp()

            '例外が発生した時
            If msg <> "" Then
                MessageBox.Show(msg, "仕入先履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''*****************************************************************************
    ''*  処理内容  : F7ボタン押下処理
    ''*  引数      : なし
    ''*  戻り値    : なし
    ''*****************************************************************************
    Protected Overrides Sub SubF7Syori()

    End Sub

    ''*****************************************************************************
    ''*  処理内容  : F8ボタン押下処理
    ''*  引数      : なし
    ''*  戻り値    : なし
    ''*****************************************************************************
    Protected Overrides Sub SubF8Syori()

    End Sub

    ''*****************************************************************************
    ''*  処理内容  : F9ボタン押下処理
    ''*  引数      : なし
    ''*  戻り値    : なし
    ''*****************************************************************************
    Protected Overrides Sub SubF9Syori()

    End Sub

    ''*****************************************************************************
    ''*  処理内容  : F10ボタン押下処理
    ''*  引数      : なし
    ''*  戻り値    : なし
    ''*****************************************************************************
    Protected Overrides Sub SubF10Syori()


    End Sub

    ''*****************************************************************************
    ''*  処理内容  : F11ボタン押下処理
    ''*  引数      : なし
    ''*  戻り値    : なし
    ''*****************************************************************************
    Protected Overrides Sub SubF11Syori()

    End Sub

    ''*****************************************************************************
    ''*  処理内容  : 表示ボタンクリックイベント
    ''*  引数      : なし
    ''*  戻り値    : なし
    ''*****************************************************************************
    Private Sub ShowButton_Click(sender As Object, e As EventArgs) Handles ShowButton.Click

        Dim msg As String = ""

        Try

            ' A non-empty code loads at once. An empty one opens txtCd's reference lookup, passing
            ' a Space key event.
            If txtCd.Text <> "" Then
                Call ShowData()
            Else
                'コードが入力されていない状態で検索ボタンが押されたらページ参照をコール
                txtCd.ShowSansyo(New KeyEventArgs(Keys.Space))
            End If


        Catch ex As Exception

            Dim objFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)

            msg = ex.Message & vbNewLine & vbNewLine &
                        objFrame.GetMethod.ReflectedType.ToString() & vbNewLine &
                        objFrame.GetMethod.Name
        Finally
            ' Resets the cursor and enabled state on every path. ShowData's own Finally has
            ' already done the same when it ran.
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Ani_ProgressRev1.EndDsp()

            '例外が発生した時
            If msg <> "" Then
                MessageBox.Show(msg, "仕入先履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub




    ''*****************************************************************************
    ''*  処理内容  : 表示処理
    ''*  引数      : なし
    ''*  戻り値    : なし
    ''*****************************************************************************
    Private Sub ShowData()

        Dim msg As String = ""

        Try

            ' The operation log entry is written before the query runs, so a failed search is
            ' logged too.
            FK01.FK01_WriteOpeLog("表示", "仕入先コード: " & txtCd.Text)


            ' On a negative result, msg holds GetData's text, which the Finally shows. m_dtMain
            ' and m_rowIdx keep the previous supplier's data.
            If SupplierHistoryQueries.GetData(txtCd.Text, m_ds, msg) < 0 Then
                Exit Sub
            End If
            ' An empty first table clears the header, hides the spread and sends focus back to the
            ' code. The navigation buttons are disabled so that the older tables cannot be stepped
            ' through.
            If m_ds.Tables(0).Rows.Count = 0 Then

                lblLogFl.Text = ""
                lblInpman.Text = ""
                txtUpdTime.Text = ""
                lblCounter.Text = "  0 /   0"
                btnAfter.Enabled = False
                btnPrev.Enabled = False
                HistorySpread.Visible = False

                MessageBox.Show("変更履歴はありませんでした", "仕入先履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Information)

                Me.ActiveControl = txtCd
                txtCd.SelectAll()

                Exit Sub

            End If
            ' The tables are taken by name. m_rowIdx is set again by the EndRec move below, so a
            ' stale index from an earlier supplier is not used.
            m_dtMain = m_ds.Tables("Main")
            m_dtSub = m_ds.Tables("Sub")

            ' Opens on the last Main row, through the EndRec path of MoveRecord.
            Call MoveRecord(enmRec.EndRec)

        Catch ex As Exception

            Dim objFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)

            msg = ex.Message & vbNewLine & vbNewLine &
                        objFrame.GetMethod.ReflectedType.ToString() & vbNewLine &
                        objFrame.GetMethod.Name
        Finally
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Ani_ProgressRev1.EndDsp()

            '例外が発生した時
            If msg <> "" Then
                MessageBox.Show(msg, "仕入先履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub


    ''*****************************************************************************
    ''*  処理内容  : 表示変更処理
    ''*  引数      : PI_iti：移動位置
    ''*  戻り値    : なし
    ''*****************************************************************************
    Private Sub MoveRecord(PI_iti As enmRec)

        Dim msg As String = ""

        ' COL_MAIN and COL_SUB have the same values as enmCol.MainVal and enmCol.AftVal.
        Const COL_MAIN As Integer = 2
        Const COL_SUB As Integer = 3

        Try

            ' A step at either end only disables that button and returns without redrawing. For
            ' example, with 5 rows and m_rowIdx = 4, NextRec disables btnAfter and leaves the
            ' screen unchanged.
            Select Case PI_iti
                Case enmRec.PrevRec
                    If m_rowIdx <> 0 Then
                        m_rowIdx -= 1
                    Else
                        btnPrev.Enabled = False
                        Exit Sub
                    End If
                Case enmRec.NextRec
                    If m_rowIdx <> m_dtMain.Rows.Count - 1 Then
                        m_rowIdx += 1
                    Else
                        btnAfter.Enabled = False
                        Exit Sub
                    End If
                Case enmRec.TopRec
                    If m_dtMain.Rows.Count <> 0 Then
                        m_rowIdx = 0
                    Else
                        Exit Sub
                    End If
                ' Covers EndRec. Like TopRec, it returns with nothing changed when Main has no
                ' rows.
                Case Else
                    If m_dtMain.Rows.Count <> 0 Then
                        m_rowIdx = m_dtMain.Rows.Count - 1
                    Else
                        Exit Sub
                    End If
            End Select

            Dim drMain As DataRow
            Dim drNew As DataRow

            drMain = m_dtMain.Rows(m_rowIdx)

            ' Add and Del entries hide the after-change column. An update entry shows it and
            ' relabels the main column as the before-change value.
            Select Case CInt(drMain("LOG_FL"))
                Case MstDef.defLogFl.Add
                    lblLogFl.Text = "新規"
                    lblLogFl.ForeColor = Color.Blue
                    spd1_Sheet1.Columns(COL_SUB).Visible = False
                    spd1_Sheet1.Columns(COL_MAIN).Label = "新規登録"
                Case MstDef.defLogFl.UpdBefore
                    lblLogFl.Text = "変更"
                    lblLogFl.ForeColor = Color.Green
                    spd1_Sheet1.Columns(COL_SUB).Visible = True
                    spd1_Sheet1.Columns(COL_MAIN).Label = "変更前"
                Case MstDef.defLogFl.Del
                    lblLogFl.Text = "削除"
                    lblLogFl.ForeColor = Color.Red
                    spd1_Sheet1.Columns(COL_SUB).Visible = False
                    spd1_Sheet1.Columns(COL_MAIN).Label = "削除内容"
            End Select

            drNew = Nothing
            ' Only update entries get an after-change row: the Sub row whose CNTER equals this
            ' entry's NEW_CNTER, taking the first match.
            If lblLogFl.Text = "変更" Then
                Dim dr() As DataRow = m_dtSub.Select("CNTER = " & CInt(drMain("NEW_CNTER")))
                If dr.Length > 0 Then
                    drNew = dr(0)
                End If
            End If

            Dim drMainBefore As DataRow
            drMainBefore = Nothing
            ' For a change or delete entry that is not the first, the main column is compared with
            ' the previous entry. If that previous entry is itself an update, its Sub after-image
            ' is used instead. For example, with [Add, Upd(NEW_CNTER=7), Del] at index 2, the Del
            ' values are compared with Sub row CNTER=7.
            If m_rowIdx <> 0 Then
                If lblLogFl.Text = "変更" Or lblLogFl.Text = "削除" Then
                    drMainBefore = m_dtMain.Rows(m_rowIdx - 1)
                    Select Case CType(drMainBefore("LOG_FL"), MstDef.defLogFl)
                        Case MstDef.defLogFl.UpdBefore
                            Dim dr() As DataRow = m_dtSub.Select("CNTER = " & CInt(drMainBefore("NEW_CNTER")))
                            If dr.Length > 0 Then
                                drMainBefore = dr(0)
                            End If
                    End Select
                End If
            End If

            Dim sNm As String
            ' Every row, hidden or not, reads the DataRow column named in column 0. A name missing
            ' from the table raises an exception that the Catch reports.
            For i As Integer = 0 To spd1_Sheet1.RowCount - 1
                sNm = CStr(spd1_Sheet1.Cells(i, enmCol.FieldNm).Text)
                spd1_Sheet1.Cells(i, enmCol.MainVal).Text = drMain(sNm).ToString
                ' Two code fields get a name appended. For example, code 001 with name X shows as
                ' "001 (X)".
                Select Case sNm
                    Case "EIG_TNT_CD"
                        spd1_Sheet1.Cells(i, enmCol.MainVal).Text = drMain(sNm).ToString & " (" & drMain("EIG_TNT_NM").ToString & ")"
                    Case "SOUSAI_TOKSK_CD"
                        spd1_Sheet1.Cells(i, enmCol.MainVal).Text = drMain(sNm).ToString & " (" & drMain("TOKSK_RM").ToString & ")"
                    Case Else
                        spd1_Sheet1.Cells(i, enmCol.MainVal).Text = drMain(sNm).ToString
                End Select

                ' Cells whose raw value differs from the before-change value are highlighted
                ' MistyRose on red. The comparison uses the plain field values, not the text with
                ' the appended name.
                If Not drNew Is Nothing Then
                    Select Case sNm
                        Case "EIG_TNT_CD"
                            spd1_Sheet1.Cells(i, enmCol.AftVal).Text = drNew(sNm).ToString & " (" & drNew("EIG_TNT_NM").ToString & ")"
                        Case "SOUSAI_TOKSK_CD"
                            spd1_Sheet1.Cells(i, enmCol.AftVal).Text = drNew(sNm).ToString & " (" & drNew("TOKSK_RM").ToString & ")"
                        Case Else
                            spd1_Sheet1.Cells(i, enmCol.AftVal).Text = drNew(sNm).ToString
                    End Select

                    If drMain(sNm).ToString <> drNew(sNm).ToString Then
                        spd1_Sheet1.Cells(i, enmCol.AftVal).BackColor = Color.MistyRose
                        spd1_Sheet1.Cells(i, enmCol.AftVal).ForeColor = Color.Red
                    Else
                        spd1_Sheet1.Cells(i, enmCol.AftVal).BackColor = Color.White
                        spd1_Sheet1.Cells(i, enmCol.AftVal).ForeColor = Color.Black
                    End If
                End If
                ' Main-column cells that differ from the preceding state turn LightCyan on blue.
                ' Any entry without a predecessor is drawn plain white on black.
                If Not drMainBefore Is Nothing Then
                    If drMain(sNm).ToString <> drMainBefore(sNm).ToString Then
                        '** 変更前
                        spd1_Sheet1.Cells(i, enmCol.MainVal).BackColor = Color.LightCyan
                        spd1_Sheet1.Cells(i, enmCol.MainVal).ForeColor = Color.Blue
                    Else
                        spd1_Sheet1.Cells(i, enmCol.MainVal).BackColor = Color.White
                        spd1_Sheet1.Cells(i, enmCol.MainVal).ForeColor = Color.Black
                    End If
                Else
                    spd1_Sheet1.Cells(i, enmCol.MainVal).BackColor = Color.White
                    spd1_Sheet1.Cells(i, enmCol.MainVal).ForeColor = Color.Black
                End If
            Next


            ' "{0,3}" right-aligns each number to three characters. For example, m_rowIdx = 1 of
            ' 12 rows gives "  2/ 12".
            lblCounter.Text = String.Format("{0,3}", m_rowIdx + 1) & "/" & String.Format("{0,3}", m_dtMain.Rows.Count)
            ' An update entry takes its inputter and timestamp from the after-change Sub row.
            ' Other entries use their own Main row.
            If CInt(drMain("LOG_FL")) = MstDef.defLogFl.UpdBefore Then
                lblInpman.Text = drNew("INP_NM").ToString
                ' The invariant culture keeps the slashes and colons in the time text the same
                ' under any regional setting.
                txtUpdTime.Text = CDate(drNew("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            Else
                lblInpman.Text = drMain("INP_NM").ToString
                txtUpdTime.Text = CDate(drMain("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            End If
            ' Each navigation button is enabled unless the current entry is at that end of Main.
            If m_rowIdx = 0 Then
                btnPrev.Enabled = False
            Else
                btnPrev.Enabled = True
            End If
            If m_rowIdx = m_dtMain.Rows.Count - 1 Then
                btnAfter.Enabled = False
            Else
                btnAfter.Enabled = True
            End If

            ' The switch to Show is what makes the spread visible after the first successful draw.
            SubChangeMode(MyMode.Show)

        Catch ex As Exception

            Dim objFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)

            msg = ex.Message & vbNewLine & vbNewLine &
                        objFrame.GetMethod.ReflectedType.ToString() & vbNewLine &
                        objFrame.GetMethod.Name

        Finally

            '例外が発生した時
            If msg <> "" Then
                MessageBox.Show(msg, "仕入先履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' Focus goes to the spread when it is visible and otherwise back to the code box, with
            ' the text selected for retyping.
            If HistorySpread.Visible = True Then
                Me.ActiveControl = HistorySpread
            Else
                Me.ActiveControl = txtCd
                txtCd.SelectAll()
            End If

        End Try

    End Sub

    Private Sub txtCd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCd.KeyDown
        ' Handled = True stops further processing of Enter by the control. An empty code is
        ' ignored here, unlike the Show button, which opens the lookup.
        If e.KeyCode = Keys.Enter Then
            e.Handled = True

            If txtCd.Text <> "" Then
                Call ShowData()
            End If

        End If
    End Sub

    ''' <summary>
    ''' Loads from txtCd.Text, not from the Cd argument, and only when the box is not empty.
    ''' </summary>
    Private Sub txtCd_SansyoSelected(ByRef sender As Object, Cd As String) Handles txtCd.SansyoSelected

        If txtCd.Text <> "" Then
            Call ShowData()
        End If
    End Sub

    ''' <summary>
    ''' Steps one entry forward. At the last entry MoveRecord only disables this button.
    ''' </summary>
    Private Sub btnAfter_Click(sender As Object, e As EventArgs) Handles btnAfter.Click

        Call MoveRecord(enmRec.NextRec)

    End Sub

    ''' <summary>
    ''' Steps one entry back. At the first entry MoveRecord only disables this button.
    ''' </summary>
    Private Sub btnPrev_Click(sender As Object, e As EventArgs) Handles btnPrev.Click

        Call MoveRecord(enmRec.PrevRec)

    End Sub
End Class
