' Looks up the change history of one customer code and shows one history record at a time in a
' spread. A code entered in txtCd (Enter key, lookup selection or the show button) reaches
' ShowData, which fills m_ds through HistoryDataAccess.GetData, keeps its "Main" and "Sub" tables
' and opens on the last Main row. MoveRecord then moves the shared index m_rowIdx and redraws the
' value columns. It reads the current Main row, the matching Sub row and the previous record's
' state, colours any differences, and updates the counter and the Prev/Next buttons. SubChangeMode
' switches panels and function buttons between the init, error and show states. Load restores the
' window size, position and three column widths from the program's ini file, and FormClosing
' writes them back under the same keys.
Option Explicit On

Imports GrapeCity.Win.Editors
Imports System.Globalization
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model

Public Class CustomerHistoryForm


    '------------------------------------------------------------------------------------
    '   定数定義
    '------------------------------------------------------------------------------------
    Private Const C_STYLENAME_TEXT As String = "styText"
    ''' <summary>
    ''' Named style registered by SetSpdDefine through SpdComm.AddNamedStyle_Currency, with no
    ''' decimals and a range of 0 to 999999999, right-aligned.
    ''' </summary>
    Private Const C_STYLENAME_INTEGER As String = "styNum"

    ''' <summary>
    ''' Refilled by HistoryDataAccess.GetData on each display. ShowData tests its first table for
    ''' rows and then takes the tables named "Main" and "Sub".
    ''' </summary>
    Private m_ds As New DataSet
    ''' <summary>
    ''' Zero-based index of the Main row now shown. MoveRecord keeps it between 0 and Rows.Count - 1
    ''' and derives the counter text and the Prev/Next enabled state from it.
    ''' </summary>
    Private m_rowIdx As Integer
    ''' <summary>
    ''' History rows stepped through by MoveRecord. Each row carries LOG_FL, NEW_CNTER, INP_NM,
    ''' MNT_YMD and one column for every field name held in spread column 0.
    ''' </summary>
    Private m_dtMain As DataTable
    ''' <summary>
    ''' Looked up by CNTER equal to a Main row's NEW_CNTER, which gives the values after an update;
    ''' the first match is used.
    ''' </summary>
    Private m_dtSub As DataTable

    ''' <summary>
    ''' Holds the mode last passed to SubChangeMode; it is assigned after the Select, so an unknown
    ''' mode is stored as well.
    ''' </summary>
    Private m_mode As MyMode
    '------------------------------------------------------------------------------------
    '   列挙定義
    '------------------------------------------------------------------------------------
    Private Enum MyMode As Integer
        ''' <summary>
        ''' Hides the whole main panel and disables F5 to F11; FncShowItiran switches to it when
        ''' starting the list fails.
        ''' </summary>
        InitErr = 0
        ''' <summary>
        ''' Shows the panel with the spread hidden, disables F5 to F11 and puts focus on txtCd; Load
        ''' ends in this mode.
        ''' </summary>
        Init = 1
        ''' <summary>
        ''' Only makes the spread visible; MoveRecord sets it after a record has been drawn.
        ''' </summary>
        Show = 2
    End Enum

    ''' <summary>
    ''' Spread column positions. Column 0 holds the DataRow column name that MoveRecord reads,
    ''' column 1 the caption copied to the row header; both are hidden in SetSpdDefine.
    ''' </summary>
    Private Enum enmCol
        FieldNm = 0
        FieldKm = 1
        MainVal = 2
        AftVal = 3
        Setumei = 4
    End Enum

    ''' <summary>
    ''' Targets for MoveRecord. EndRec falls to its Case Else, so any value other than the first
    ''' three jumps to the last Main row.
    ''' </summary>
    Private Enum enmRec
        TopRec = 0
        EndRec = 1
        PrevRec = 2
        NextRec = 3
    End Enum


    '------------------------------------------------------------------------------------
    '
    '   コンストラクタ
    '
    '------------------------------------------------------------------------------------
    Public Sub New()

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' Collects exception text; the Finally block shows it and sets DialogResult to Abort, so a
        ' failed construction is reported to whoever opened the form.
        Dim G_SQLstr As String = ""                     ' SQL編集域

        Try
            Me.Text = lblFrmTitle.Text
            ' Windows Forms docks controls from the back of the z-order first, so sending the
            ' footer and title panels back lets them claim their edges before pnl1 fills the
            ' remaining area.
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()
            pnl1.Dock = DockStyle.Fill
            HistorySpread.Dock = DockStyle.Fill

            '------------------------------------------------------------------------------------
            '   スプレッドの初期処理
            '------------------------------------------------------------------------------------
            If SetSpdDefine() <> 0 Then Exit Sub

            ' Reached only when SetSpdDefine returned 0; otherwise the constructor leaves here
            ' with the designer defaults.
            txtCd.Text = ""
            lblLogFl.Text = ""
            lblInpman.Text = ""
            txtUpdTime.Text = ""
            ' Uses the same width-3 layout that MoveRecord builds with "{0,3}".
            lblCounter.Text = "  0/  0"
            btnAfter.Enabled = False
            btnPrev.Enabled = False

            ' Row 0, column 2 is the first MainVal cell, the only visible value column at start.
            spd1_Sheet1.SetActiveCell(0, 2)
            HistorySpread.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)

        Catch ex As Exception

            ' GetFrame(0) of a new StackTrace is the running method, so the message names the
            ' class and method where the exception was caught.
            G_SQLstr = ex.Message & vbCrLf & vbCrLf &
                       (New System.Diagnostics.StackTrace).GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf &
                       (New System.Diagnostics.StackTrace).GetFrame(0).GetMethod().Name

        Finally
            If G_SQLstr <> "" Then
                MessageBox.Show(G_SQLstr, "得意先履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

    '------------------------------------------------------------------------------------
    '
    '   フォームロード時に実行する処理を記述します
    '
    '   -通常変更不要-
    '------------------------------------------------------------------------------------
    Private Sub CustomerHistoryForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        '------------------------------------------------------------------------
        ' 変数定義
        '------------------------------------------------------------------------
        Dim G_SQLstr As String = ""                     ' SQL編集域
        Dim strWINDOWSTATE As String = ""               ' 引き継ぎデータ

        ' A negative result from FK01_UpdateActivePG ends loading before any state is restored and
        ' before SubChangeMode(Init). The Finally block shows a message only if G_SQLstr was
        ' filled.
        Try

            '------------------------------------------------------------------------
            ' ＰＧ排他制御スタート
            '------------------------------------------------------------------------
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, G_SQLstr) < 0 Then Exit Sub

            '------------------------------------------------------------------------------------
            '   サンショウ  SHIFT+F1でサンショウ処理を起動できます。
            '------------------------------------------------------------------------------------
            CtlDef.SetShortcuts(Me, GcShortcut1, New String() {"txtCd"}, True)

            '------------------------------------------------------------------------------------
            '   前回終了時の状態を復元します
            '------------------------------------------------------------------------------------
            If (Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", strWINDOWSTATE) = 0) And (strWINDOWSTATE <> "") Then

                ' strWINDOWSTATE holds the numeric text written by FormClosing, and VB compares it
                ' to the enum numerically. "2" restores Maximized, "1" (Minimized) skips
                ' restoring, and "0" (Normal) restores size and position from the keys below.
                If strWINDOWSTATE = FormWindowState.Maximized Then      '前回最大化の場合
                    Me.WindowState = FormWindowState.Maximized

                ElseIf strWINDOWSTATE <> FormWindowState.Minimized Then '最小化以外(通常)の場合
                    ' サイズ・位置を復元します
                    If (Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", strWINDOWSTATE) = 0) And (strWINDOWSTATE <> "") Then
                        ' CInt throws on non-numeric ini text. The Catch block then reports it,
                        ' and the remaining restores and the switch to Init mode are skipped.
                        Me.Width = CInt(strWINDOWSTATE)
                    End If
                    If (Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", strWINDOWSTATE) = 0) And (strWINDOWSTATE <> "") Then
                        Me.Height = CInt(strWINDOWSTATE)
                    End If
                    If (Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", strWINDOWSTATE) = 0) And (strWINDOWSTATE <> "") Then
                        Me.Top = CInt(strWINDOWSTATE)
                    End If
                    If (Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", strWINDOWSTATE) = 0) And (strWINDOWSTATE <> "") Then
                        Me.Left = CInt(strWINDOWSTATE)
                    End If
                End If
                '列の幅の復元
                If (Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "ColWidthMain", strWINDOWSTATE) = 0) And (strWINDOWSTATE <> "") Then
                    ' Column widths are restored for every saved window state, but only when the
                    ' WindowState key itself was found.
                    spd1_Sheet1.Columns(enmCol.MainVal).Width = CInt(strWINDOWSTATE)
                End If
                If (Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "ColWidthSub", strWINDOWSTATE) = 0) And (strWINDOWSTATE <> "") Then
                    spd1_Sheet1.Columns(enmCol.AftVal).Width = CInt(strWINDOWSTATE)
                End If
                If (Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "ColWidthSetumei", strWINDOWSTATE) = 0) And (strWINDOWSTATE <> "") Then
                    spd1_Sheet1.Columns(enmCol.Setumei).Width = CInt(strWINDOWSTATE)
                End If

            End If

            '------------------------------------------------------------------------------------
            '   画面を初期状態にする
            '------------------------------------------------------------------------------------
            SubChangeMode(MyMode.Init)

        Catch ex As Exception

            G_SQLstr = ex.Message & vbCrLf & vbCrLf &
                       (New System.Diagnostics.StackTrace).GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf &
                       (New System.Diagnostics.StackTrace).GetFrame(0).GetMethod().Name

        Finally
            If G_SQLstr <> "" Then
                MessageBox.Show(G_SQLstr, "得意先履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '------------------------------------------------------------------------------------
    '
    '   フォームクロージング時に実行する処理を記述します
    '
    '   -通常変更不要-
    '------------------------------------------------------------------------------------
    Private Sub CustomerHistoryForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        '終了したことを通知
        Call FK01.FK01_WriteOpeLog("終了", "")

        '新座標を保持
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CType(Me.WindowState, String))
        ' Size and position are saved even while minimized or maximized; Load reads them back only
        ' when the saved state is Normal.
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))

        '列の幅の保存
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "ColWidthMain", CStr(spd1_Sheet1.Columns(enmCol.MainVal).Width))
        ' These keys match the ones Load reads, so the widths survive between sessions.
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "ColWidthSub", CStr(spd1_Sheet1.Columns(enmCol.AftVal).Width))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "ColWidthSetumei", CStr(spd1_Sheet1.Columns(enmCol.Setumei).Width))
    End Sub


    '------------------------------------------------------------------------------------
    '
    '   フォーム上でキーボードが押された時に実行する処理を記述します
    '
    '   -通常変更不要-
    '------------------------------------------------------------------------------------
    Private Sub CustomerHistoryForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        '------------------------------------------------------------------------------------
        '   ドロップダウン表示中でなく、フォームが使用可能状態時のみ処理を行う
        '------------------------------------------------------------------------------------

        If (CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) = False) And (Me.Enabled = True) Then

            '------------------------------------------------------------------------------------
            '   押されたキーで処理を分岐します
            '------------------------------------------------------------------------------------
            Select Case e.KeyCode

                '------------------------------------------------------------------------------------
                '   エンターキー押下時の処理
                '------------------------------------------------------------------------------------
                Case Keys.Enter

                    Select Case Me.ActiveControl.Name
                        Case Else
                    End Select
            End Select
        End If
    End Sub

    '------------------------------------------------------------------------------------
    '
    '   スプレッドの初期処理
    '
    '   -通常変更不要-
    '
    '   引数：なし
    '   戻値：0～   ：正常
    '       ：上記以外 ：エラー
    '------------------------------------------------------------------------------------
    Private Function SetSpdDefine() As Integer

        ' Same exception-to-message pattern as the constructor; on an exception the function still
        ' returns -255.
        Dim G_SQLstr As String = ""                           ' SQL編集域

        ' Stays -255 until the last step succeeds, so an early Exit Function after a failed style
        ' registration also stops the constructor.
        SetSpdDefine = -255

        Try

            '------------------------------------------------------------------------------------
            '   スプレッドの列を設定
            '------------------------------------------------------------------------------------
            HistorySpread.TabStripPolicy = TabStripPolicy.Always
            Call SpdComm.SetFocusIndicator(HistorySpread)                          'フォーカス時セルハイライト
            Call SpdComm.ChangeInputmap(HistorySpread)                             'エンターキーによってフォーカスをセル内で移動する
            HistorySpread.SelectionBlockOptions = SelectionBlockOptions.None

            ' R1C1 reference style makes cell references use row and column numbers instead of
            ' letters.
            HistorySpread.ActiveSheet.ReferenceStyle = ReferenceStyle.R1C1

            HistorySpread.TextTipPolicy = TextTipPolicy.Floating
            ' Together with SelectionBlockOptions.None, this restricts selection to one cell at a
            ' time.
            With HistorySpread.ActiveSheet.Models.Selection
                .SelectionPolicy = SelectionPolicy.Single
                .SelectionUnit = SelectionUnit.Cell
            End With
            HistorySpread.ActiveSheet.OperationMode = OperationMode.Normal

            '------------------------------------------------------------------------------------
            '   スプレッドの項目属性を設定
            '------------------------------------------------------------------------------------
            If SpdComm.AddNamedStyle_Text(HistorySpread, (C_STYLENAME_TEXT),
                        G_SQLstr, 255, True, CellHorizontalAlignment.Left, CellVerticalAlignment.Center) <> 0 Then Exit Function
            ' Registered with 0 decimals and a range of 0 to 999999999; a non-zero result exits
            ' with -255.
            If SpdComm.AddNamedStyle_Currency(HistorySpread, C_STYLENAME_INTEGER,
                        0, 0.0#, 999999999.0#, True, G_SQLstr, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center,
                        FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) <> 0 Then Exit Function


            '------------------------------------------------------------------------------------
            '   スプレッドのフィールド名をRowHeaderに複写（ソート後に意味ある順番にする為）
            '------------------------------------------------------------------------------------
            With spd1_Sheet1
                ' Uses the rows the sheet already holds at construction. Each row header gets that
                ' row's column 1 caption, so the labels stay visible once columns 0 and 1 are
                ' hidden below.
                For row As Integer = 0 To .RowCount - 1
                    .RowHeader.Cells(row, 0).Text = .Cells(row, 1).Text
                Next
            End With

            ' Column 0 must keep its text even while hidden, because MoveRecord uses it as the
            ' DataRow column name for each row.
            spd1_Sheet1.Columns(enmCol.FieldNm).Visible = False

            spd1_Sheet1.Columns(enmCol.FieldKm).Visible = False

            ' The Setumei column gets the shared locked background colour so it reads as
            ' display-only.
            spd1_Sheet1.Columns(enmCol.Setumei).BackColor = CtlDef.lockedBackColor

            SetSpdDefine = 0

        Catch ex As Exception

            G_SQLstr = ex.Message & vbCrLf & vbCrLf &
                       (New System.Diagnostics.StackTrace).GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf &
                       (New System.Diagnostics.StackTrace).GetFrame(0).GetMethod().Name

        Finally
            If G_SQLstr <> "" Then
                MessageBox.Show(G_SQLstr, "得意先履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    '------------------------------------------------------------------------------------
    '
    '   フォームを操作可状態に変更します
    '   内部変数 m_mode に操作可状態を保管します
    '
    '   -通常変更不要-
    '
    '   引数：PI_Mode = 変更するモード
    '------------------------------------------------------------------------------------
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        ' An unknown mode sets a message here without throwing, so the Finally block shows it.
        Dim G_SQLstr As String = ""                                         ' SQL編集域

        Try

            Select Case PI_Mode
                Case MyMode.InitErr

                    ' Unlike Init, this hides pnl1 entirely, leaving only the frame and the
                    ' disabled function buttons.
                    pnl1.Visible = False
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)                 '処理ボタン使用不能
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)                 '処理ボタン使用不能
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)                 '処理ボタン使用不能
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)                 '処理ボタン使用不能
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)                 '処理ボタン使用不能
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)                '処理ボタン使用不能
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)                '処理ボタン使用不能


                Case MyMode.Init
                    pnl1.Visible = True
                    ' The header stays visible for code entry while the spread is hidden until a
                    ' record is drawn.
                    HeaderPanel.Visible = True
                    HistorySpread.Visible = False

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)                 '処理ボタン使用不能
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)                 '処理ボタン使用不能
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)                 '処理ボタン使用不能
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)                 '処理ボタン使用不能
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)                 '処理ボタン使用不能
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)                '処理ボタン使用不能
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)                '処理ボタン使用不能

                    ' Focus goes to the code box so the user can type a code and press Enter
                    ' straight away.
                    Me.ActiveControl = txtCd


                Case MyMode.Show
                    ' Function buttons keep the state set by Init; only the spread is revealed.
                    HistorySpread.Visible = True

                Case Else

                    G_SQLstr = "入力パラメータが不正です。PI_Mode = " & PI_Mode

            End Select

            ' Assigned after the Select for every value, including an unknown mode that only
            ' produced a message.
            m_mode = PI_Mode

        Catch ex As Exception

            G_SQLstr = ex.Message & vbCrLf & vbCrLf &
                       (New System.Diagnostics.StackTrace).GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf &
                       (New System.Diagnostics.StackTrace).GetFrame(0).GetMethod().Name

        Finally
            If G_SQLstr <> "" Then
                MessageBox.Show(G_SQLstr, "得意先履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '------------------------------------------------------------------------------------
    '
    '   一覧表示処理を開始する
    '
    '   リスト表示前にフォームを使用不許可状態にしてから開始します。
    '
    '   -通常変更不要-
    '
    '   引数：なし
    '   戻値：0～   ：正常
    '       ：上記以外 ：エラー
    '------------------------------------------------------------------------------------
    Private Function FncShowItiran() As Integer

        Dim G_SQLstr As String = ""

        ' Returns -255 unless the worker starts without an exception.
        FncShowItiran = -255

        Try
            '-------------------------------------------------------------------
            'フォームを操作不可にする
            '-------------------------------------------------------------------
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()

            '-------------------------------------------------------------------
            '一覧表示を行う
            '-------------------------------------------------------------------
            spd1_Sheet1.RowCount = 0
            ' RunWorkerAsync returns at once, and this method does not re-enable the form on
            ' success. If the worker is already busy, it throws InvalidOperationException, and the
            ' Catch block restores the form.
            bgWorkerHyoji.RunWorkerAsync()


            FncShowItiran = 0

        Catch ex As Exception

            G_SQLstr = ex.Message & vbCrLf & vbCrLf &
                       (New System.Diagnostics.StackTrace).GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf &
                       (New System.Diagnostics.StackTrace).GetFrame(0).GetMethod().Name

            'フォームを操作可にする
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

        Finally
            If G_SQLstr <> "" Then
                MessageBox.Show(G_SQLstr, "得意先履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Any failure here leaves the screen in InitErr mode with the panel hidden and F5
                ' to F11 disabled.
                Call SubChangeMode(MyMode.InitErr)
            End If
        End Try
    End Function


    '------------------------------------------------------------------------------------
    '
    '   F5ボタン押下時の処理を記述します
    '
    '   -通常変更不要-
    '------------------------------------------------------------------------------------
    Protected Overrides Sub SubF5Syori()

    End Sub

    '------------------------------------------------------------------------------------
    '
    '   F6ボタン押下時の処理を記述します
    '
    '   -通常変更不要-
    '------------------------------------------------------------------------------------
    Protected Overrides Sub SubF6Syori()

        '------------------------------------------------------------------------------------
        '   変数定義
        '------------------------------------------------------------------------------------
        Dim G_SQLstr As String = ""

        ' Nothing in the Try block can throw, so only the Finally block's restore of the enabled
        ' state, cursor and animation takes effect.
        Try


        Catch ex As Exception

            G_SQLstr = ex.Message & vbCrLf & vbCrLf &
                       (New System.Diagnostics.StackTrace).GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf &
                       (New System.Diagnostics.StackTrace).GetFrame(0).GetMethod().Name
        Finally

            ' Runs on every path, so F6 always leaves the form enabled with the default cursor and
            ' the animation stopped.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

            If G_SQLstr <> "" Then
                MessageBox.Show(G_SQLstr, "得意先履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub


    '------------------------------------------------------------------------------------
    '
    '   F7ボタン押下時の処理を記述します
    '
    '   -通常変更不要-
    '------------------------------------------------------------------------------------
    Protected Overrides Sub SubF7Syori()

    End Sub

    '------------------------------------------------------------------------------------
    '
    '   F8ボタン押下時の処理を記述します
    '
    '   -通常変更不要-
    '------------------------------------------------------------------------------------
    Protected Overrides Sub SubF8Syori()

    End Sub

    '------------------------------------------------------------------------------------
    '
    '   F9ボタン押下時の処理を記述します
    '
    '   -通常変更不要-
    '------------------------------------------------------------------------------------
    Protected Overrides Sub SubF9Syori()

    End Sub
    '------------------------------------------------------------------------------------
    '
    '   F10ボタン押下時の処理を記述します
    '
    '   -通常変更不要-
    '------------------------------------------------------------------------------------
    Protected Overrides Sub SubF10Syori()

    End Sub
    '------------------------------------------------------------------------------------
    '
    '   F11ボタン押下時の処理を記述します
    '
    '   -通常変更不要-
    '------------------------------------------------------------------------------------
    Protected Overrides Sub SubF11Syori()

    End Sub

    Private Sub ShowButton_Click(sender As Object, e As EventArgs) Handles ShowButton.Click

        Dim G_SQLstr As String = ""

        Try

            ' With a code, the history is shown directly. With no code, txtCd's lookup opens as if
            ' Space had been pressed.
            If txtCd.Text <> "" Then
                Call ShowData()
            Else
                Call txtCd.ShowSansyo(New System.Windows.Forms.KeyEventArgs(Keys.Space))
            End If

        Catch ex As Exception
            G_SQLstr = ex.Message & vbCrLf & vbCrLf &
                       (New System.Diagnostics.StackTrace).GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf &
                       (New System.Diagnostics.StackTrace).GetFrame(0).GetMethod().Name
        Finally
            ' Restores the form on every path, even when neither branch disabled it, so a state
            ' left by earlier work is also cleared.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

            If G_SQLstr <> "" Then
                MessageBox.Show(G_SQLstr, "得意先履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub ShowData()

        Dim G_SQLstr As String = ""

        Try
            ' Logs the request with the code before fetching. A negative result from GetData exits
            ' here, and the spread keeps its previous contents while the Finally block shows any
            ' message GetData left.
            FK01.FK01_WriteOpeLog("表示", "得意先コード: " & txtCd.Text)

            'データ取得
            If HistoryDataAccess.GetData(txtCd.Text, m_ds, G_SQLstr) < 0 Then Exit Sub

            ' Emptiness is judged on the first table of m_ds. With no rows, the header fields and
            ' counter are cleared, both navigation buttons are disabled and the spread is hidden.
            ' Focus then returns to txtCd with its text selected for the next code.
            If m_ds.Tables(0).Rows.Count = 0 Then
                lblLogFl.Text = ""
                lblInpman.Text = ""
                txtUpdTime.Text = ""
                lblCounter.Text = "  0 /   0"
                btnAfter.Enabled = False
                btnPrev.Enabled = False
                HistorySpread.Visible = False
                MessageBox.Show("変更履歴はありませんでした", "得意先履歴照会",
                                MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.ActiveControl = txtCd
                txtCd.SelectAll()
                Exit Sub
            End If

            ' Each call to ShowData replaces both references, so later navigation only sees the
            ' latest fetch.
            m_dtMain = m_ds.Tables("Main")
            m_dtSub = m_ds.Tables("Sub")

            ' Opens on the last Main row; EndRec is handled by MoveRecord's Case Else.
            Call MoveRecord(enmRec.EndRec)

        Catch ex As Exception
            G_SQLstr = ex.Message & vbCrLf & vbCrLf &
                       (New System.Diagnostics.StackTrace).GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf &
                       (New System.Diagnostics.StackTrace).GetFrame(0).GetMethod().Name
        Finally
            ' Restores the form on every path, matching the disable done by callers such as
            ' FncShowItiran.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

            If G_SQLstr <> "" Then
                MessageBox.Show(G_SQLstr, "得意先履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Moves m_rowIdx according to PI_iti, then redraws every spread row from the Main row at that
    ''' index. The Sub row holding that record's after-change values and the previous record's
    ''' resulting state are used for highlighting. Stepping past either end only disables the
    ''' matching button and returns without a redraw.
    ''' </summary>
    Private Sub MoveRecord(ByVal PI_iti As enmRec)

        Dim G_SQLstr As String = ""

        Try
            Select Case PI_iti
                ' At index 0 the index is left unchanged and only the Prev button is disabled.
                Case enmRec.PrevRec
                    If m_rowIdx <> 0 Then
                        m_rowIdx -= 1
                    Else
                        btnPrev.Enabled = False
                        Return
                    End If
                Case enmRec.NextRec
                    ' At the last row the index is left unchanged and only the Next button is
                    ' disabled.
                    If m_rowIdx <> m_dtMain.Rows.Count - 1 Then
                        m_rowIdx += 1
                    Else
                        btnAfter.Enabled = False
                        Return
                    End If

                Case enmRec.TopRec
                    ' An empty Main table returns without changing the index or the display.
                    If m_dtMain.Rows.Count <> 0 Then
                        m_rowIdx = 0
                    Else
                        Return
                    End If

                Case Else
                    ' With 12 rows the index becomes 11, so the counter later reads " 12/ 12".
                    If m_dtMain.Rows.Count <> 0 Then
                        m_rowIdx = m_dtMain.Rows.Count - 1
                    Else
                        Return
                    End If
            End Select

            '---表示対象レコードの取得---
            Dim drMain As DataRow = m_dtMain.Rows(m_rowIdx)
            ' A LOG_FL value outside these three cases leaves the label text, its colour and the
            ' column setup from the previously shown record.
            Select Case CType(drMain("LOG_FL"), MstDef.defLogFl)
                Case MstDef.defLogFl.Add
                    lblLogFl.Text = "新規"
                    lblLogFl.ForeColor = Color.Blue
                    ' For Add and Delete records only the MainVal column is shown, relabelled for
                    ' the record type.
                    spd1_Sheet1.Columns(enmCol.AftVal).Visible = False
                    spd1_Sheet1.Columns(enmCol.MainVal).Label = "新規登録"

                Case MstDef.defLogFl.UpdBefore
                    lblLogFl.Text = "変更"
                    lblLogFl.ForeColor = Color.Green
                    ' Update records show both columns: MainVal holds the values before the change
                    ' and AftVal the values after it.
                    spd1_Sheet1.Columns(enmCol.AftVal).Visible = True
                    spd1_Sheet1.Columns(enmCol.MainVal).Label = "変更前"

                Case MstDef.defLogFl.Del
                    lblLogFl.Text = "削除"
                    lblLogFl.ForeColor = Color.Red
                    spd1_Sheet1.Columns(enmCol.AftVal).Visible = False
                    spd1_Sheet1.Columns(enmCol.MainVal).Label = "削除内容"

            End Select

            Dim drSub As DataRow = Nothing
            ' The Sub lookup is keyed on the label text set above. A NEW_CNTER of 15 builds the
            ' filter "CNTER = 15", and only the first matching row is used.
            If lblLogFl.Text = "変更" Then
                Dim dtSub As DataRow() = m_dtSub.Select("CNTER = " & CType(drMain("NEW_CNTER"), Integer))
                If dtSub.Length > 0 Then
                    drSub = dtSub(0)
                End If
            End If

            Dim drMain2 As DataRow = Nothing
            ' The previous record is used for comparison only for update and delete records that
            ' are not first. If the previous record is an update, its Sub row replaces it, so the
            ' comparison is against the state that update produced. A previous delete or add
            ' record is compared as it is.
            If ((m_rowIdx <> 0) AndAlso
                ((lblLogFl.Text = "変更") Or (lblLogFl.Text = "削除"))) Then
                drMain2 = m_dtMain.Rows(m_rowIdx - 1)
                Select Case CType(drMain2("LOG_FL"), MstDef.defLogFl)
                    Case MstDef.defLogFl.Del
                        'Do nothing

                    Case MstDef.defLogFl.UpdBefore
                        Dim dtSub2 As DataRow() = m_dtSub.Select("CNTER = " & CType(drMain2("NEW_CNTER"), Integer))
                        If dtSub2.Length > 0 Then
                            drMain2 = dtSub2(0)
                        End If

                End Select
            End If

            ' Each row's column 0 text must name a column in the Main table (and in the Sub table
            ' for updates); a name missing there throws and is reported by the Catch block.
            For iRow As Integer = 0 To spd1_Sheet1.RowCount - 1
                Dim strFieldNm As String = spd1_Sheet1.Cells(iRow, 0).Text
                spd1_Sheet1.Cells(iRow, enmCol.MainVal).Text = drMain(strFieldNm).ToString
                Select Case strFieldNm
                    ' For these two codes, the code is shown followed by a related name in
                    ' parentheses, read from another column of the same row.
                    Case "EIG_TNT_CD"
                        spd1_Sheet1.Cells(iRow, enmCol.MainVal).Text = drMain(strFieldNm).ToString _
                        & " (" & drMain("EIG_TNT_NM").ToString & ")"
                    Case "SOUSAI_SIRSK_CD"
                        spd1_Sheet1.Cells(iRow, enmCol.MainVal).Text = drMain(strFieldNm).ToString _
                        & " (" & drMain("SIRSK_RM").ToString & ")"
                    Case Else
                        spd1_Sheet1.Cells(iRow, enmCol.MainVal).Text = drMain(strFieldNm).ToString
                End Select

                ' When no Sub row was found, AftVal is left as the previous record drew it.
                If drSub IsNot Nothing Then
                    Select Case strFieldNm
                        Case "EIG_TNT_CD"
                            spd1_Sheet1.Cells(iRow, enmCol.AftVal).Text = drSub(strFieldNm).ToString _
                            & " (" & drSub("EIG_TNT_NM").ToString & ")"
                        Case "SOUSAI_SIRSK_CD"
                            spd1_Sheet1.Cells(iRow, enmCol.AftVal).Text = drSub(strFieldNm).ToString _
                            & " (" & drSub("SIRSK_RM").ToString & ")"
                        Case Else
                            spd1_Sheet1.Cells(iRow, enmCol.AftVal).Text = drSub(strFieldNm).ToString
                    End Select
                    ' Compared as text; a differing after value is drawn red on MistyRose and an
                    ' unchanged one in black on white, overwriting colours from the previous
                    ' record.
                    If drMain(strFieldNm).ToString <> drSub(strFieldNm).ToString Then
                        spd1_Sheet1.Cells(iRow, enmCol.AftVal).BackColor = Color.MistyRose
                        spd1_Sheet1.Cells(iRow, enmCol.AftVal).ForeColor = Color.Red
                    Else
                        spd1_Sheet1.Cells(iRow, enmCol.AftVal).BackColor = Color.White
                        spd1_Sheet1.Cells(iRow, enmCol.AftVal).ForeColor = Color.Black
                    End If
                End If

                If drMain2 IsNot Nothing Then
                    ' A value that differs from the previous state is drawn blue on LightCyan. The
                    ' first record and added records have no comparison row and are reset to black
                    ' on white.
                    If drMain(strFieldNm).ToString <> drMain2(strFieldNm).ToString Then
                        spd1_Sheet1.Cells(iRow, enmCol.MainVal).BackColor = Color.LightCyan
                        spd1_Sheet1.Cells(iRow, enmCol.MainVal).ForeColor = Color.Blue
                    Else
                        spd1_Sheet1.Cells(iRow, enmCol.MainVal).BackColor = Color.White
                        spd1_Sheet1.Cells(iRow, enmCol.MainVal).ForeColor = Color.Black
                    End If
                Else
                    spd1_Sheet1.Cells(iRow, enmCol.MainVal).BackColor = Color.White
                    spd1_Sheet1.Cells(iRow, enmCol.MainVal).ForeColor = Color.Black
                End If
            Next

            ' "{0,3}" right-aligns each number in three characters, so index 4 of 12 rows gives "
            ' 5/ 12"; counts above 999 widen the text.
            lblCounter.Text = String.Format("{0,3}", m_rowIdx + 1) & "/" &
                                      String.Format("{0,3}", m_dtMain.Rows.Count)
            ' Update records take the operator and time from the Sub row, the after-change row.
            ' The time is formatted with invariant culture, so the separators do not follow
            ' regional settings.
            If CType(drMain("LOG_FL"), Integer) = MstDef.defLogFl.UpdBefore Then
                lblInpman.Text = drSub("INP_NM").ToString()
                txtUpdTime.Text = CDate(drSub("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", DateTimeFormatInfo.InvariantInfo)
            Else
                lblInpman.Text = drMain("INP_NM").ToString()
                txtUpdTime.Text = CDate(drMain("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", DateTimeFormatInfo.InvariantInfo)
            End If

            ' Prev is enabled only when an earlier row exists.
            If m_rowIdx = 0 Then
                btnPrev.Enabled = False
            Else
                btnPrev.Enabled = True
            End If

            ' Next is enabled only when a later row exists; with a single row both buttons end up
            ' disabled.
            If m_rowIdx = m_dtMain.Rows.Count - 1 Then
                btnAfter.Enabled = False
            Else
                btnAfter.Enabled = True
            End If

            ' Switching to Show mode reveals the spread only after all cells have been written.
            Call SubChangeMode(MyMode.Show)


        Catch ex As Exception
            G_SQLstr = ex.Message & vbCrLf & vbCrLf &
                       (New System.Diagnostics.StackTrace).GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf &
                       (New System.Diagnostics.StackTrace).GetFrame(0).GetMethod().Name
        Finally
            If G_SQLstr <> "" Then
                MessageBox.Show(G_SQLstr, "得意先履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' Focus goes to the spread when a record is displayed; otherwise it returns to the
            ' code box with its text selected.
            If HistorySpread.Visible Then
                Me.ActiveControl = HistorySpread
            Else
                Me.ActiveControl = txtCd
                txtCd.SelectAll()
            End If
        End Try
    End Sub

    Private Sub txtCd_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtCd.KeyDown
        ' Enter is marked handled here, and an empty code does nothing.
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            If txtCd.Text <> "" Then ShowData()
        End If
    End Sub

    Private Sub txtCd_SansyoSelected(ByRef sender As Object, ByVal Cd As String) Handles txtCd.SansyoSelected
        ' Shows the history for the code now in txtCd when it is not empty.
        If txtCd.Text <> "" Then ShowData()
    End Sub

    ''' <summary>
    ''' Both navigation buttons stay disabled until MoveRecord enables them, so m_dtMain is set
    ''' whenever these handlers run.
    ''' </summary>
    Private Sub btnAfter_Click(sender As Object, e As EventArgs) Handles btnAfter.Click
        Call MoveRecord(enmRec.NextRec)
    End Sub

    Private Sub btnPrev_Click(sender As Object, e As EventArgs) Handles btnPrev.Click
        Call MoveRecord(enmRec.PrevRec)
    End Sub

    Private Sub txtCd_TextChanged(sender As Object, e As EventArgs) Handles txtCd.TextChanged

    End Sub
End Class
