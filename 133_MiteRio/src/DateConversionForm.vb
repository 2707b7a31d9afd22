' Keeps a per-company table of date conversions in M80_KIJITU, each mapping an incoming bill's due
' date to a converted due date, and edits it through the spdKijitu grid. GetKijituData loads the
' rows into ds, and SetSpread draws them with one trailing blank row for new input. A single date
' editor (DateKijitu) is floated over whichever date cell is current, and its text is written back
' to the cell when the editor hides. The hidden flag column marks a row as new ("2") or edited
' ("1"), and the checkbox marks a row for deletion. F5 validates the grid, turns it into an UpDate
' work table of inserts, updates and deletes, applies them in one transaction and reloads. F6
' reloads after confirming that pending edits may be discarded.
Option Explicit On
Imports System.Text

Public Class DateConversionForm
    Private Const C_STYLENAME_DELCHK As String = "styDelChk"        '削除用チェックボックス
    Private Const C_STYLENAME_CHK As String = "styChk"        '削除用チェックボックス
    Private Const C_STYLENAME_TEXT As String = "styText"        '文字列
    Private Const C_STYLENAME_TEXT_MID As String = "styTextMid" '文字列   (中央)
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight" '文字列 (右)
    Private Const C_STYLENAME_YMD As String = "styYmd"        '日付

    ''' <summary>
    ''' Column indices of spdKijitu: 0 is the hidden change flag, 1 the delete checkbox, 2 the
    ''' original due date and 3 the converted one. Code depends on this order: ranges from KijituMae
    ''' to ColumnCount - 1 cover both date columns, and the arrow-key scans treat column 0 as
    ''' hidden.
    ''' </summary>
    Public Enum enmCol As Integer
        HenkoFlg = 0
        DelBtn
        KijituMae
        KijituAto
    End Enum

    ''' <summary>
    ''' Screen states passed to SubChangeMode. Only KijituChanged enables F5, so saving becomes
    ''' possible only after an edit or a delete check.
    ''' </summary>
    Private Enum MyMode As Integer
        InitErr = 0         '初期処理エラー
        KijituInit             '起動時
        KijituChanged
    End Enum

    Public Structure gtypKijitu
        Dim KijituMae As String '手形期日（期日マスタ入金手形の手形期日の変換前）
        Dim KijituAto As String '変換後の手形期日
    End Structure

    Dim m_SpdInfo As SpdComm.genmCellState     'ヘッダー部スプレッドの状態格納用オブジェクト
    ''' <summary>
    ''' Column numbers of the change flag and the delete checkbox, copied from enmCol by
    ''' SetSpdDefine. Until that runs they are 0, so rows must not be added or checked before the
    ''' spread is defined.
    ''' </summary>
    Private m_chgCol As Integer
    Private m_delCol As Integer


    ''' <summary>
    ''' Row and column of the cell the editor is attached to. ShowEditor and SetLineBackColor move
    ''' them, and keyboard navigation, HideEditor and CellUpdateFromEditor all work from them rather
    ''' than from the spread's active cell.
    ''' </summary>
    Private m_curRow As Integer = 0
    Private m_curCol As Integer = 0
    ''' <summary>
    ''' Last state passed to SubChangeMode, stored even when that state was rejected.
    ''' </summary>
    Private m_mode As MyMode
    ''' <summary>
    ''' Control currently laid over the current cell, or Nothing when that cell has no editor (the
    ''' checkbox column or a row ticked for deletion). HideEditor and CellUpdateFromEditor do
    ''' nothing while it is Nothing.
    ''' </summary>
    Private m_curEditor As Control

    '--------------------------------------------------------------------
    '   マウスクリックしたかどうか
    '       ※スプレッドはクリックした時に一旦エンターが拾われた後、
    '         クリックに制御がうつるため、その制御をするためのフラグ
    '--------------------------------------------------------------------
    Dim m_SpdMouseDownFlg As Boolean = False

    ''' <summary>
    ''' Tables(0) holds the rows loaded by GetKijituData, and its row order must match the first
    ''' grid rows because KousinKijitu reads original keys by row index. F5 adds the scratch tables
    ''' Check and UpDate to this DataSet, so a fresh DataSet is created before every load.
    ''' </summary>
    Dim ds As New DataSet      '処理状態一覧用Dataset

    ''' <summary>
    ''' Form Load
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FRM_LU51_002_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Any exception escaping InitDisplay is reported here and leaves the screen in InitErr,
        ' where only btnF12 stays enabled.
        Try

            Call InitDisplay()

        Catch ex As Exception
            Dim stTrace As New StackTrace
            Dim stFrame As StackFrame
            stFrame = stTrace.GetFrame(1)
            Call MDL_LU52_Main.SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Error, stFrame)
            Call SubChangeMode(MyMode.InitErr)
        End Try
    End Sub

    ''' <summary>
    '''  初期処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitDisplay()
        Dim strErrMsg As String = ""
        Try
            ' Start in KijituInit so F5 stays disabled until something is edited; a failed load
            ' below switches to InitErr instead.
            SubChangeMode(MyMode.KijituInit)

            'DataSetクリア
            ds = New DataSet
            ' A negative result means the load failed. The message is empty when the failure was
            ' an exception already reported inside GetKijituData, so only a non-empty message is
            ' shown here.
            If GetKijituData(ds, strErrMsg) < 0 Then
                If strErrMsg <> "" Then
                    MessageBox.Show(strErrMsg, "与信管理表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
                Call SubChangeMode(MyMode.InitErr)
                Exit Sub
            End If

            '変換後期日クリア
            spdKijitu.ActiveSheet.RowCount = 0

            'SetSPD
            Call SetSpdDefine()
            ' SetSpdDefine must run before SetSpread, because it registers the named styles and
            ' sets m_chgCol and m_delCol, which SetSpread and SpdAddRow use.
            Call SetSpread(ds)

        Catch ex As Exception
            Dim stTrace As New StackTrace
            Dim stFrame As StackFrame
            stFrame = stTrace.GetFrame(1)
            Call MDL_LU52_Main.SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Error, stFrame)
            Call SubChangeMode(MyMode.InitErr)
        End Try
    End Sub

    ''' <summary>
    ''' ヘッダー部 SPD制御情報の設定
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetSpdDefine() As Integer

        Dim strErrMsg As String = ""
        ' The result stays -255 unless every step completes. A style helper returning nonzero
        ' exits early with its message in strErrMsg, and Finally shows that message.
        SetSpdDefine = -255

        Try
            ' The sheet uses R1C1 references, cell-level selection only and no block selection, so
            ' one cell at a time is current; this matches the single floating editor.
            spdKijitu.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always

            'フォーカスインジケータの設定
            Call SpdComm.SetFocusIndicator(spdKijitu)

            '選択モード
            spdKijitu.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None

            '参照形式を、"R1C1"参照形式にする
            spdKijitu.ActiveSheet.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1

            'スプレッドの選択をデフォルトにする
            spdKijitu.ActiveSheet.Models.Selection.SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell

            spdKijitu.ActiveSheet.OperationMode = FarPoint.Win.Spread.OperationMode.Normal

            '-------------------------------------
            '   スタイルの設定
            '-------------------------------------
            If SpdComm.AddNamedStyle_CheckBox(spdKijitu, C_STYLENAME_CHK, strErrMsg,
                                              False, FarPoint.Win.Spread.CellHorizontalAlignment.Center,
                                              FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then Exit Function

            ' Text cells accept up to 255 characters and are left-aligned. The date columns use
            ' this text style, not the date style registered next, so their values are plain
            ' strings that later code slices by character position.
            If SpdComm.AddNamedStyle_Text(spdKijitu, C_STYLENAME_TEXT, strErrMsg,
                                          255, True,
                                          FarPoint.Win.Spread.CellHorizontalAlignment.Left,
                                          FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then Exit Function

            If SpdComm.AddNamedStyle_DateTime(spdKijitu, C_STYLENAME_YMD, strErrMsg, CType(1, FarPoint.Win.Spread.CellType.DateTimeFormat), True,
                                              FarPoint.Win.Spread.CellHorizontalAlignment.Center,
                                              FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then Exit Function

            '-------------------------------------
            '   サイズ設定
            '-------------------------------------

            With spdKijitu.ActiveSheet

                '件数を0件にする
                .RowCount = 0

                '変更フラグを非表示
                .Columns(enmCol.HenkoFlg).Visible = False

                ' Header captions and widths for the two date columns and the checkbox column; the
                ' flag column above is hidden and gets neither.
                .Columns(enmCol.KijituMae).Label = "入金伝票の手形期日"
                .Columns(enmCol.KijituMae).Width = 140

                .Columns(enmCol.KijituAto).Label = "変換後の手形期日"
                .Columns(enmCol.KijituAto).Width = 140

                .Columns(enmCol.DelBtn).Label = "削除"
                .Columns(enmCol.DelBtn).Width = 50

                ' The rest of the form refers to the flag and checkbox columns only through these
                ' fields, so they must be set before any row is added or checked.
                m_chgCol = enmCol.HenkoFlg
                m_delCol = enmCol.DelBtn

            End With

            SetSpdDefine = 0
        Catch ex As Exception
            Dim stTrace As New StackTrace
            Dim stFrame As StackFrame
            ' Frame 0 is this method itself, so the message shows this class and method name under
            ' the exception text.
            stFrame = stTrace.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf &
                        stFrame.GetMethod().ReflectedType.ToString() & vbCrLf &
                        stFrame.GetMethod().Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "与信管理表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' 行追加
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SpdAddRow() As Integer
        Dim strErrMsg As String = ""
        ' Appends one row after the last one. This trailing row is the input slot for a new entry,
        ' which is why validation and saving loop only to RowCount - 2 and leave it out.
        SpdAddRow = -255

        Try
            '------------------
            '   SPD 明細部 
            '------------------

            With spdKijitu.ActiveSheet

                .AddRows(.RowCount, 1)
                Dim intRow As Integer = .RowCount - 1

                'スタイルの設定
                .Cells(intRow, enmCol.DelBtn).StyleName = C_STYLENAME_CHK
                ' The checkbox gets the checkbox style, and every column from KijituMae to the
                ' last gets the text style. Only the date cells are then made editable and
                ' reachable by navigation.
                .Cells(intRow, enmCol.KijituMae, intRow, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT

                'すべてのセルの状態を設定
                Call SpdComm.SetCellState(spdKijitu.ActiveSheet, intRow, enmCol.KijituMae, .RowCount - 1, .ColumnCount - 1, SpdComm.genmCellState.Editable_NoSkip)       '編集可

                ' Flag "2" marks the row as new, so saving inserts it rather than updating it, and
                ' later edits never overwrite the flag with "1".
                .Cells(intRow, m_chgCol).Value = "2"

            End With

            SpdAddRow = 0
        Catch ex As Exception
            Dim stTrace As New StackTrace
            Dim stFrame As StackFrame
            stFrame = stTrace.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf &
                        stFrame.GetMethod().ReflectedType.ToString() & vbCrLf &
                        stFrame.GetMethod().Name
            Call SubChangeMode(MyMode.InitErr)

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "与信管理表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' チェックボックスクリック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub spdMaster_ButtonClicked(sender As Object, e As FarPoint.Win.Spread.EditorNotifyEventArgs) Handles spdKijitu.ButtonClicked
        ' A click on the delete checkbox locks or unlocks that row's date cells and recolors the
        ' row.
        Call SetLineBackColor(e.Row)
    End Sub

    ''' <summary>
    ''' チェックボックスの値によって、行の色をかえる
    ''' </summary>
    ''' <param name="PI_Row"></param>
    ''' <remarks></remarks>
    Private Sub SetLineBackColor(ByVal PI_Row As Integer)
        Dim strErrMsg As String = ""

        Try
            ' Making the clicked row current means the header recolor below and later key
            ' navigation use it.
            m_curRow = PI_Row
            With spdKijitu.ActiveSheet
                ' Checked: the date cells become uneditable and are skipped by navigation, and the
                ' row is painted in the deletion color. F5 is enabled because a deletion is now
                ' pending.
                If CBool(.Cells(PI_Row, enmCol.DelBtn).Value) Then
                    Call SpdComm.SetCellState(spdKijitu.ActiveSheet, PI_Row, enmCol.KijituMae, PI_Row, .ColumnCount - 1, SpdComm.genmCellState.UnEditable_Skip)

                    .Cells(PI_Row, enmCol.KijituMae, PI_Row, .ColumnCount - 1).BackColor = SpdComm.spdDeathRowBackColor
                    .RowHeader.Rows(PI_Row).BackColor = gcolorChangeRow

                    Call SubChangeMode(MyMode.KijituChanged)
                Else
                    ' Unchecked: the checkbox stays editable and the date cells become editable
                    ' again. The header color reverts only when the flag is not "1", so a stored
                    ' row with a pending edit keeps its changed color.
                    Call SpdComm.SetCellState(spdKijitu.ActiveSheet, PI_Row, enmCol.DelBtn, PI_Row, enmCol.DelBtn, SpdComm.genmCellState.Editable_Skip)       '編集可
                    .Cells(PI_Row, enmCol.DelBtn, PI_Row, enmCol.DelBtn).Locked = False
                    Call SpdComm.SetCellState(spdKijitu.ActiveSheet, PI_Row, enmCol.KijituMae, PI_Row, .ColumnCount - 1, SpdComm.genmCellState.Editable_NoSkip)       '編集可

                    If .Cells(PI_Row, m_chgCol).Value <> "1" Then
                        .RowHeader.Rows(m_curRow).BackColor = gcolorLabelBack
                    End If

                End If
            End With

        Catch ex As Exception

            Dim stTrace As New StackTrace
            Dim stFrame As StackFrame
            stFrame = stTrace.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf &
                        stFrame.GetMethod().ReflectedType.ToString() & vbCrLf &
                        stFrame.GetMethod().Name
            Call SubChangeMode(MyMode.InitErr)

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "与信管理表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' SPD設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetSpread(ByRef PO_ds As DataSet)
        Dim intRow As Integer = 0
        Try
            With spdKijitu.ActiveSheet

                '行数設定
                .RowCount = PO_ds.Tables(0).Rows.Count

                'データ件数が0件でない場合
                If .RowCount <> 0 Then
                    ' All rows first get the text style across the date columns. Then each row's
                    ' checkbox gets the checkbox style and its two dates are written as formatted
                    ' text.
                    .Cells(0, enmCol.KijituMae, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                    For intRow = 0 To PO_ds.Tables(0).Rows.Count - 1
                        .Cells(intRow, enmCol.DelBtn).StyleName = C_STYLENAME_CHK
                        ' Dates pass through Com06_DayFmt. Later code reads characters 1–4, 6–7
                        ' and 9–10 of this text as year, month and day, so the displayed text must
                        ' keep that layout.
                        .SetValue(intRow, enmCol.KijituMae, Com06_DayFmt(PO_ds.Tables(0).Rows(intRow).Item("KIJITU_MAE").ToString))
                        .SetValue(intRow, enmCol.KijituAto, Com06_DayFmt(PO_ds.Tables(0).Rows(intRow).Item("KIJITU_ATO").ToString))
                    Next

                    ' Loaded rows are made editable but get no change flag. Their flag stays
                    ' Nothing until edited, which is how KousinKijitu recognises untouched stored
                    ' rows and skips them.
                    Call SpdComm.SetCellState(spdKijitu.ActiveSheet, 0, enmCol.DelBtn, .RowCount - 1, enmCol.DelBtn, SpdComm.genmCellState.Editable_NoSkip)       '編集可
                    Call SpdComm.SetCellState(spdKijitu.ActiveSheet, 0, enmCol.KijituMae, .RowCount - 1, .ColumnCount - 1, SpdComm.genmCellState.Editable_NoSkip)       '編集可

                    '末行に行追加
                    If SpdAddRow() < 0 Then Exit Sub

                    '入金伝票の手形期日に移動
                    Call spdKijitu.ActiveSheet.SetActiveCell(0, enmCol.KijituMae)

                    'Viewportの一番上に移動
                    Call spdKijitu.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)

                    '削除ボタンにもっていく
                    Call spdKijitu.ActiveSheet.SetActiveCell(0, enmCol.DelBtn)

                    'Viewportの一番上に移動
                    Call spdKijitu.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)

                    ' Focus first goes to the first date cell with Top/Left, which scrolls the
                    ' viewport to the top-left. It then moves to the checkbox with Nearest. The
                    ' checkbox has no editor, so ShowEditor leaves focus on the spread itself.
                    Call ShowEditor(0, enmCol.DelBtn)


                    'データなしの場合
                ElseIf .RowCount = 0 Then

                    '末行に行追加
                    If SpdAddRow() < 0 Then Exit Sub

                    '入金伝票の手形期日に移動
                    Call spdKijitu.ActiveSheet.SetActiveCell(0, enmCol.KijituMae)

                    'Viewportの一番上に移動
                    Call spdKijitu.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)

                    '削除ボタンにもっていく
                    Call spdKijitu.ActiveSheet.SetActiveCell(0, enmCol.DelBtn)

                    'Viewportの一番上に移動
                    Call spdKijitu.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)

                    ' With no stored data, the only row is the blank input row just appended, and
                    ' focus is placed the same way as in the populated case.
                    Call ShowEditor(0, enmCol.DelBtn)

                End If

            End With

        Catch ex As Exception
            Dim stTrace As New StackTrace
            Dim stFrame As StackFrame
            stFrame = stTrace.GetFrame(1)
            Call MDL_LU52_Main.SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Error, stFrame)
            Call SubChangeMode(MyMode.InitErr)
        End Try
    End Sub

    ''' <summary>
    ''' 画面の制御を行う
    ''' </summary>
    ''' <param name="PI_Mode">  制御する状態 </param>
    ''' <remarks></remarks>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        Dim strErrMsg As String = ""

        Try
            Select Case PI_Mode
                Case MyMode.InitErr
                    ' InitErr leaves only btnF12 usable, since there is no valid data to save or
                    ' redisplay.
                    btnF5.Enabled = False
                    btnF6.Enabled = False
                    btnF12.Enabled = True

                Case MyMode.KijituInit
                    ' After a load, redisplay (F6) is allowed, but saving (F5) stays off until an
                    ' edit or a delete check occurs.
                    btnF5.Enabled = False
                    btnF6.Enabled = True
                    btnF12.Enabled = True

                Case MyMode.KijituChanged
                    ' Changes are pending, so F5 is available. SubF6Syori reads btnF5.Enabled to
                    ' decide whether to ask before discarding them.
                    btnF5.Enabled = True
                    btnF6.Enabled = True
                    btnF12.Enabled = True

                Case Else
                    ' An unrecognised mode only produces a message, and the buttons keep their
                    ' current state.
                    strErrMsg = "入力パラメータが不正です。PI_Mode = " & PI_Mode
            End Select

            m_mode = PI_Mode


        Catch ex As Exception
            Dim stTrace As New StackTrace
            Dim stFrame As StackFrame
            stFrame = stTrace.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf &
                        stFrame.GetMethod().ReflectedType.ToString() & vbCrLf &
                        stFrame.GetMethod().Name
            Call SubChangeMode(MyMode.InitErr)
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "与信管理表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    '''   決定処理 (F5：更新) 
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF5Syori()
        Dim strErrMsg As String = ""
        Try
            'バックグラウンドでの処理かにするためフォーカスのハイライト表示を消す
            Call HideEditor()
            ' The form is disabled for the whole save. The validation-failure path and the Finally
            ' below both enable it again, and an Exit Sub inside the Try still runs that Finally.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()

            'エラーチェック(必須・重複・範囲チェックなど・・)
            If FncErrCheckItiran() < 0 Then Exit Sub

            '更新
            If KousinKijitu() < 0 Then Exit Sub

            '一覧を再表示
            Call ds.Dispose()
            ' A successful save reloads from the database and rebuilds the grid, which clears
            ' every change flag, color and delete tick.
            Call InitDisplay()


        Catch ex As Exception
            Dim stTrace As New StackTrace
            Dim stFrame As StackFrame
            stFrame = stTrace.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf &
                        stFrame.GetMethod().ReflectedType.ToString() & vbCrLf &
                        stFrame.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "与信管理表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' Whether the save worked or not, ds is rebuilt from the database, so the Check and
            ' UpDate tables added during this run do not remain. Adding a table with the same name
            ' to the same DataSet again would raise a duplicate-name exception on the next F5.
            ' After a failed save the grid keeps the user's edits while ds again holds the stored
            ' rows.
            Call ds.Dispose()
            ds = New DataSet
            strErrMsg = ""
            If GetKijituData(ds, strErrMsg) < 0 Then
                If strErrMsg <> "" Then
                    MessageBox.Show(strErrMsg, "与信管理表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
                Call SubChangeMode(MyMode.InitErr)
            End If

            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
        End Try
    End Sub

    ''' <summary>
    '''   表示更新処理 (F6：再表示) 
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF6Syori()
        Dim strErrMsg As String = ""
        Try
            Call HideEditor()

            '確認メッセージを表示
            If btnF5.Enabled = True Then
                If MessageBox.Show("変更内容を破棄してよろしいですか？", "与信管理表",
                                   MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.No Then
                    ' Answering No puts the editor back on the cell it was on, or on the first
                    ' date cell when no current row is recorded.
                    If m_curRow < 0 Then
                        Call ShowEditor(0, enmCol.KijituMae)
                    Else
                        Call ShowEditor(m_curRow, m_curCol)

                    End If
                    Exit Sub
                End If
            End If

            ' Reloading rebuilds the grid from the database, dropping every unsaved edit, delete
            ' tick and added row.
            Call ds.Dispose()
            Call InitDisplay()


        Catch ex As Exception
            Dim stTrace As New StackTrace
            Dim stFrame As StackFrame
            stFrame = stTrace.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf &
                        stFrame.GetMethod().ReflectedType.ToString() & vbCrLf &
                        stFrame.GetMethod().Name

        Finally
            ' The form is re-enabled and the cursor and progress display reset even when the
            ' reload failed.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "与信管理表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub

    ''' <summary>
    ''' エラーチェック(一覧)
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function FncErrCheckItiran() As Integer
        Dim strErrMsg As String = ""
        ' The result stays -255 when a check fails, because the failing path jumps past Return 0
        ' to the label at the end. Only a loop that finishes returns 0.
        FncErrCheckItiran = -255

        Dim intCheckRow As Integer = -1
        Dim intCheckCol As Integer = -1

        Try

            With spdKijitu.ActiveSheet

                ' Copies every row except the trailing input row into a Check table so duplicates
                ' can be counted with DataTable.Select. Ticked rows and untouched stored rows are
                ' copied too, so they also count toward duplicates.
                ds.Tables.Add("Check")
                ds.Tables("Check").Columns.Add("UPDATE_FLG")
                ds.Tables("Check").Columns.Add("KIJITU_MAE")
                ds.Tables("Check").Columns.Add("KIJITU_ATO")

                Dim dr As DataRow
                For intRow As Integer = 0 To .RowCount - 2

                    dr = ds.Tables("Check").NewRow
                    dr("UPDATE_FLG") = .Cells(intRow, 0).Text
                    dr("KIJITU_MAE") = .Cells(intRow, enmCol.KijituMae).Text
                    dr("KIJITU_ATO") = .Cells(intRow, enmCol.KijituAto).Text
                    ds.Tables("Check").Rows.Add(dr)
                Next

                'チェック
                For intRow As Integer = 0 To .RowCount - 2

                    '-----------------------------------------------------------------
                    '   必須入力
                    '-----------------------------------------------------------------
                    ''新規行
                    If .Cells(intRow, m_chgCol).Text = "2" Then

                        '削除ボタンにチェックが入っている場合、チェックに入らない
                        If CBool(.Cells(intRow, m_delCol).Value) Then
                            ' A new row ticked for deletion is neither checked for required input
                            ' nor for duplicates.
                            GoTo Continue_Row
                        End If

                        '入金伝票の手形期日
                        If .Cells(intRow, enmCol.KijituMae).Text = "" Then
                            ' The first failing cell is recorded and checking stops. Finally uses
                            ' the recorded row and column to put the editor on that cell.
                            strErrMsg = "入金伝票の手形期日を入力して下さい。"
                            intCheckRow = intRow
                            intCheckCol = enmCol.KijituMae
                            GoTo Exit_Chk_Block
                        End If
                        '変換後の手形期日
                        If .Cells(intRow, enmCol.KijituAto).Text = "" Then
                            strErrMsg = "変換後の手形期日を入力して下さい。"
                            intCheckRow = intRow
                            intCheckCol = enmCol.KijituAto
                            GoTo Exit_Chk_Block
                        End If

                        ''重複チェック
                        If ds.Tables("Check").Select("KIJITU_MAE LIKE " & "'" & .Cells(intRow, enmCol.KijituMae).Text & "'").Length > 1 Then
                            ' A row always matches itself, so more than one match means another
                            ' copied row shows the same original date. For example, two rows both
                            ' reading 1234/56/78 give two matches and fail here. The pattern has
                            ' no wildcards, so LIKE compares the whole text.
                            strErrMsg = "入金伝票の手形期日が重複しています。"
                            intCheckRow = intRow
                            intCheckCol = enmCol.KijituMae
                            GoTo Exit_Chk_Block
                        End If

                        '-----------------------------------------------------------------
                        '   既存データ
                        '    マスタに登録済みのデータ(DB-KEYを保有)について
                        '-----------------------------------------------------------------
                    Else
                        '削除ボタンにチェックが入っている場合、チェックに入らない
                        If CBool(.Cells(intRow, m_delCol).Value) Then
                            ' A stored row ticked for deletion is skipped, since only its original
                            ' key is used when it is deleted.
                            GoTo Continue_Row
                        End If


                        ' Stored rows are checked only when edited (flag 1). Untouched stored rows
                        ' have no flag value, which converts to 0, so they pass without checks.
                        If CInt(.Cells(intRow, m_chgCol).Value) = 1 Then

                            ''入金伝票の手形期日
                            If .Cells(intRow, enmCol.KijituMae).Text = "" Then
                                strErrMsg = "入金伝票の手形期日を入力して下さい。"
                                intCheckRow = intRow
                                intCheckCol = enmCol.KijituMae
                                GoTo Exit_Chk_Block
                            End If
                            '変換後の手形期日
                            If .Cells(intRow, enmCol.KijituAto).Text = "" Then
                                strErrMsg = "変換後の手形期日を入力して下さい。"
                                intCheckRow = intRow
                                intCheckCol = enmCol.KijituAto
                                GoTo Exit_Chk_Block
                            End If

                            ''重複チェック
                            If ds.Tables("Check").Select("KIJITU_MAE LIKE " & "'" & .Cells(intRow, enmCol.KijituMae).Text & "'").Length > 1 Then
                                strErrMsg = "入金伝票の手形期日が重複しています。"
                                intCheckRow = intRow
                                intCheckCol = enmCol.KijituMae
                                GoTo Exit_Chk_Block
                            End If

                        End If

                    End If

Continue_Row:

                Next

            End With
            Return 0

        Catch ex As Exception
            Dim stTrace As New StackTrace
            Dim stFrame As StackFrame
            stFrame = stTrace.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf &
                        stFrame.GetMethod().ReflectedType.ToString() & vbCrLf &
                        stFrame.GetMethod().Name

        Finally
            '各チェックではじかれた項目にエディタとフォーカスを移す
            If intCheckRow <> -1 And intCheckCol <> -1 Then
                ' F5 disabled the form, so it is enabled here before focus returns to the spread
                ' and the editor is shown on the failing cell. The message is then cleared so the
                ' general message block below does not show it a second time.
                Me.Enabled = True
                Me.ActiveControl = spdKijitu
                Call ShowEditor(intCheckRow, intCheckCol)
                If strErrMsg <> "" Then
                    System.Windows.Forms.MessageBox.Show(strErrMsg, "与信管理表",
                                                         MessageBoxButtons.OK,
                                                        MessageBoxIcon.Exclamation)
                    strErrMsg = ""
                End If
            End If

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "与信管理表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

' Reached after a failed check once Finally has run; the function returns its initial -255, so F5
' stops before writing.
Exit_Chk_Block:

    End Function

    ''' <summary>
    ''' SPDの内容をワークテーブルに書く
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function KousinKijitu() As Integer
        Dim strErrMsg As String = ""
        KousinKijitu = -255

        Dim dr As DataRow
        Dim dt_Work As New DataTable

        '更新判断用のフラグ
        Dim flgAdd As Boolean
        Dim flgUpdate As Boolean

        Try

            ' The UpDate work table gets one row per database action, with UPDATE_FLG 1 for
            ' update, 2 for insert and 3 for delete. KIJITU_MAE and KIJITU_ATO hold the dates as
            ' eight characters without slashes, and MOTO_KIJITU_MAE holds the stored key to update
            ' or delete.
            dt_Work = ds.Tables.Add("UpDate")
            dt_Work.Columns.Add("UPDATE_FLG")       'VARCHAR(1)，更新区分
            dt_Work.Columns.Add("KAISYA_CD")        'VARCHAR(2)， 会社コード
            dt_Work.Columns.Add("KIJITU_MAE")       'VARCHAR(8)，期日（変換前）
            dt_Work.Columns.Add("MOTO_KIJITU_MAE")  'VARCHAR(8)，期日（変換前）
            dt_Work.Columns.Add("KIJITU_ATO")       'VARCHAR(8)，期日（変換後）

            With spdKijitu.ActiveSheet

                '行数ループ
                For intRow As Integer = 0 To .RowCount - 2

                    Dim intHenkanFlg As Integer = 0
                    flgAdd = False
                    flgUpdate = False
                    ' A new row becomes an insert unless it is ticked. A ticked new row was never
                    ' stored, so it is skipped entirely.
                    If .Cells(intRow, m_chgCol).Text = "2" Then
                        If Not CBool(.Cells(intRow, m_delCol).Value) Then
                            flgAdd = True
                        Else
                            '削除チェックされた新規行は登録しない
                            Continue For
                        End If
                    Else
                        '削除チェックの場合、削除する
                        If CBool(.Cells(intRow, m_delCol).Value) Then
                            ' A ticked stored row has "3" written into its grid flag, which gives
                            ' it a value for the test below and makes it a delete.
                            .Cells(intRow, m_chgCol).Text = "3"
                        Else
                            ' An unticked stored row becomes an update only when its flag shows an
                            ' edit. An untouched row keeps a Nothing flag and is dropped by the
                            ' next test.
                            If .Cells(intRow, m_chgCol).Value = "1" OrElse .Cells(intRow, m_chgCol).Value = "3" Then
                                flgUpdate = True
                            End If
                        End If
                    End If
                    ' Only rows whose flag holds a value produce an action, so untouched stored
                    ' rows cause no database work.
                    If .Cells(intRow, m_chgCol).Value IsNot Nothing Then


                        dr = ds.Tables("UpDate").NewRow
                        '更新フラグ
                        If flgUpdate = True Then
                            dr("UPDATE_FLG") = "1"
                        ElseIf flgAdd Then
                            dr("UPDATE_FLG") = "2"
                        Else
                            dr("UPDATE_FLG") = "3"
                        End If
                        ''会社コード
                        dr("KAISYA_CD") = gstrKaiCd

                        '変換前期間
                        ''日付チェック用に必要
                        If dr("UPDATE_FLG").ToString <> "3" Then


                            ' Before an insert or update is queued, its compact original date is
                            ' looked up among rows already queued. Any earlier queued row with the
                            ' same KIJITU_MAE, including a queued delete, stops the save with a
                            ' message. "Update" and "UpDate" reach the same table because
                            ' DataTableCollection falls back to a case-insensitive name match.
                            If ds.Tables("Update").Select("KIJITU_MAE LIKE " & "'" &
                                                          Mid(.Cells(intRow, enmCol.KijituMae).Text, 1, 4) & Mid(.Cells(intRow, enmCol.KijituMae).Text, 6, 2) & Mid(.Cells(intRow, enmCol.KijituMae).Text, 9, 2) &
                                                          "'").Length > 0 Then
                                strErrMsg = "入金伝票の手形期日が同じ日付では登録できません。"
                                intHenkanFlg = intRow
                                ' Jumping to Exit_Block runs Finally, which shows the message, and
                                ' returns -255 so F5 stops before any database write.
                                GoTo Exit_Block
                            End If
                        End If

                        ' The grid text is compacted by position, so 1234/56/78 becomes 12345678,
                        ' the eight-character form stored in the table.
                        dr("KIJITU_MAE") = Mid(.Cells(intRow, enmCol.KijituMae).Text, 1, 4) & Mid(.Cells(intRow, enmCol.KijituMae).Text, 6, 2) & Mid(.Cells(intRow, enmCol.KijituMae).Text, 9, 2)

                        '変換前期間
                        '更新に使用するキー
                        If dr("UPDATE_FLG").ToString <> "2" Then
                            ' The original key is read from Tables(0) at the same index. This
                            ' holds because stored rows fill the first grid rows in load order and
                            ' new rows are only appended after them. Inserts have no original key.
                            dr("MOTO_KIJITU_MAE") = ds.Tables(0).Rows(intRow).Item("KIJITU_MAE")
                        Else
                            dr("MOTO_KIJITU_MAE") = ""
                        End If

                        '変換ごの期間
                        dr("KIJITU_ATO") = Mid(.Cells(intRow, enmCol.KijituAto).Text, 1, 4) & Mid(.Cells(intRow, enmCol.KijituAto).Text, 6, 2) & Mid(.Cells(intRow, enmCol.KijituAto).Text, 9, 2)

                        ds.Tables("UpDate").Rows.Add(dr)

                        intHenkanFlg += 1

                    End If

                Next

            End With

            '更新処理
            If KijituWriteList(strErrMsg) < 0 Then GoTo Exit_Block

            ' Reached only when every row was queued and KijituWriteList committed. Otherwise the
            ' writer's message is left in strErrMsg and Finally shows it.
            Return 0

        Catch ex As Exception
            Dim stTrace As New StackTrace
            Dim stFrame As StackFrame
            stFrame = stTrace.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf &
                        stFrame.GetMethod().ReflectedType.ToString() & vbCrLf &
                        stFrame.GetMethod().Name

        Finally
            Call dt_Work.Dispose()

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "与信管理表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

' Exit point for a duplicate found while queueing or a failed write, reached after Finally has
' shown the message; the result is then -255.
Exit_Block:

    End Function

    ''' <summary>
    ''' Databaseに書き込み
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function KijituWriteList(ByRef PO_ErrMsg As String) As Integer

        Dim strSQL As New StringBuilder
        Dim flgTran As Boolean
        Dim intRowCnt As Integer
        Dim intRtn As Integer = -255

        Try
            PO_ErrMsg = ""

            ' With nothing queued there is nothing to write, so success is returned without
            ' opening a transaction.
            If ds.Tables("UpDate") Is Nothing Then
                intRtn = 0
                GoTo Exit_Block
            End If

            If ds.Tables("UpDate").Rows.Count = 0 Then
                intRtn = 0
                GoTo Exit_Block
            End If

            'データベースでトランザクション開始宣言
            If gcnnMain.BeginTrans <> Com01Def.Com01Err.Ok Then
                ' If the transaction cannot start, nothing has been written and the result stays
                ' -255.
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                GoTo Exit_Block
            End If
            ' From here on, any exit before Commit leaves intRtn at -255, so Finally rolls the
            ' transaction back.
            flgTran = True

            ' Rows are applied in the order they were queued, which is grid order. The first
            ' failing row stops the loop, and its helper's message comes back in PO_ErrMsg.
            For n As Integer = 0 To ds.Tables("UpDate").Rows.Count - 1 Step 1

                '更新処理
                If ds.Tables("UpDate").Rows(n).Item("UPDATE_FLG") = "1" Then
                    intRowCnt = KijituUpDate(PO_ErrMsg, n)
                    If intRowCnt <> 0 Then GoTo Exit_Block

                    '追加処理
                ElseIf ds.Tables("UpDate").Rows(n).Item("UPDATE_FLG") = "2" Then
                    intRowCnt = KijituAdd(PO_ErrMsg, n)
                    If intRowCnt <> 0 Then GoTo Exit_Block

                    '削除処理
                ElseIf ds.Tables("UpDate").Rows(n).Item("UPDATE_FLG") = "3" Then
                    intRowCnt = KijituDelet(PO_ErrMsg, n)
                    If intRowCnt <> 0 Then GoTo Exit_Block
                End If
            Next

            ' Commit runs only after every queued row reported exactly one affected row.
            gcnnMain.Commit()
            flgTran = False

            intRtn = 0
        Catch ex As Exception
            Dim stTrace As New StackTrace
            Dim stFrame As StackFrame
            stFrame = stTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        stFrame.GetMethod().ReflectedType.ToString() & vbCrLf &
                        stFrame.GetMethod().Name
        Finally
            'トランザクション中の場合
            If intRtn <> 0 And flgTran = True Then
                ' Rolling back undoes every row already written in this run, so a save is applied
                ' completely or not at all.
                Call gcnnMain.RollBack()
                flgTran = False
            End If
        End Try

Exit_Block:
        ' Both normal completion and the jumps to Exit_Block pass through Finally before returning
        ' here.
        Return intRtn

    End Function

    ''' <summary>
    ''' SQL METKIJITU UPDATE
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <param name="PO_Row"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function KijituUpDate(ByRef PO_ErrMsg As String, ByRef PO_Row As Integer) As Integer

        Dim strSQL As New StringBuilder
        Dim flgTran As Boolean
        Dim eErrOut As Com01Def.Com01Err
        Dim intKensu As Integer
        KijituUpDate = -255

        Try
            PO_ErrMsg = ""
            With strSQL

                ' The row's flag is checked again, so the statement is built only for update rows;
                ' any other row returns 0 without touching the database.
                If ds.Tables("UpDate").Rows(PO_Row).Item("UPDATE_FLG") = "1" Then

                    ' The statement rewrites both dates, stamps MNT_YMD with the server time and
                    ' INPMAN with the current user, and increments CNTER. The WHERE clause finds
                    ' the stored row by its original date and company, so an edited original date
                    ' moves that row to the new key.
                    .AppendFormat("UPDATE M80_KIJITU SET " & vbCrLf)
                    .AppendFormat(" KAISYA_CD = '" & EscapeSql(ds.Tables("UpDate").Rows(PO_Row).Item("KAISYA_CD").ToString()) & "', " & vbCrLf)
                    .AppendFormat(" KIJITU_MAE = '" & EscapeSql(ds.Tables("UpDate").Rows(PO_Row).Item("KIJITU_MAE").ToString()) & "', " & vbCrLf)
                    .AppendFormat(" KIJITU_ATO = '" & EscapeSql(ds.Tables("UpDate").Rows(PO_Row).Item("KIJITU_ATO").ToString()) & "', " & vbCrLf)
                    .AppendFormat(" MNT_YMD ='" & gcnnMain.GetSvrTime(False) & "', " & vbCrLf)
                    .AppendFormat("INPMAN = '" & EscapeSql(gstrInpMan) & "', " & vbCrLf)
                    .AppendFormat(" CNTER = CNTER+1 " & vbCrLf)
                    .AppendFormat("WHERE ")
                    .AppendFormat(" KIJITU_MAE = '" & EscapeSql(ds.Tables("UpDate").Rows(PO_Row).Item("MOTO_KIJITU_MAE").ToString()) & "' AND ")
                    .AppendFormat(" KAISYA_CD = '" & EscapeSql(gstrKaiCd) & "' ")

                    eErrOut = gcnnMain.RunSql(strSQL.ToString(), intKensu)

                    ' A lock error returns -115. Other failures, and an affected count other than
                    ' exactly one (for example 0 when the row is already gone), leave -255. Each
                    ' message names the original date key.
                    If eErrOut = Com01Def.Com01Err.LockErr Then
                        PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
                        PO_ErrMsg = PO_ErrMsg & "(期日マスタ　入金手形の手形期日[" & ds.Tables("UpDate").Rows(PO_Row).Item("MOTO_KIJITU_MAE").ToString() & "])"
                        KijituUpDate = -115
                        GoTo Exit_Block

                    ElseIf eErrOut <> Com01Def.Com01Err.Ok Then
                        PO_ErrMsg = "期日マスタの更新に失敗しました。"
                        PO_ErrMsg = PO_ErrMsg & "(期日マスタ　入金手形の手形期日[" & ds.Tables("UpDate").Rows(PO_Row).Item("MOTO_KIJITU_MAE").ToString() & "])"
                        GoTo Exit_Block

                    ElseIf intKensu <> 1 Then
                        PO_ErrMsg = "更新データがありませんでした。"
                        PO_ErrMsg = PO_ErrMsg & "(期日マスタ　入金手形の手形期日[" & ds.Tables("UpDate").Rows(PO_Row).Item("MOTO_KIJITU_MAE").ToString() & "])"

                        GoTo Exit_Block
                    End If
                End If
            End With

            KijituUpDate = 0

        Catch ex As Exception
            Dim stTrace As New StackTrace
            Dim stFrame As StackFrame
            stFrame = stTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        stFrame.GetMethod().ReflectedType.ToString() & vbCrLf &
                        stFrame.GetMethod().Name

        Finally
            'トランザクション中の場合
            If KijituUpDate <> 0 And flgTran = True Then
                Call gcnnMain.RollBack()
                flgTran = False
            End If
        End Try

Exit_Block:

    End Function

    ''' <summary>
    ''' SQL MEKTITU ADD
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <param name="PO_Row"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function KijituAdd(ByRef PO_ErrMsg As String, ByRef PO_Row As Integer) As Integer

        Dim strSQL As New StringBuilder
        Dim flgTran As Boolean
        Dim eErrOut As Com01Def.Com01Err
        Dim intKensu As Integer
        KijituAdd = -255

        Try
            PO_ErrMsg = ""

            flgTran = True

            With strSQL

                '期日マスタ追加処理
                .AppendFormat("INSERT INTO M80_KIJITU ( " & vbCrLf)
                .AppendFormat(" KAISYA_CD," & vbCrLf)
                .AppendFormat(" KIJITU_MAE," & vbCrLf)
                .AppendFormat(" KIJITU_ATO," & vbCrLf)
                .AppendFormat("TRK_YMD," & vbCrLf)
                .AppendFormat("MNT_YMD," & vbCrLf)
                .AppendFormat("INPMAN," & vbCrLf)
                .AppendFormat("CNTER" & vbCrLf)
                .AppendFormat(") VALUES (" & vbCrLf)

                .AppendFormat(" '" & EscapeSql(gstrKaiCd) & "', " & vbCrLf)
                .AppendFormat(" '" & EscapeSql(ds.Tables("UpDate").Rows(PO_Row).Item("KIJITU_MAE").ToString()) & "', " & vbCrLf)
                .AppendFormat(" '" & EscapeSql(ds.Tables("UpDate").Rows(PO_Row).Item("KIJITU_ATO").ToString()) & "', " & vbCrLf)
                .AppendFormat(" '" & gcnnMain.GetSvrTime(False) & "'," & vbCrLf)
                .AppendFormat(" '" & gcnnMain.GetSvrTime(False) & "'," & vbCrLf)
                .AppendFormat(" '" & EscapeSql(gstrInpMan) & "'," & vbCrLf)
                .AppendFormat(" '1' " & vbCrLf)
                .AppendFormat(" )" & vbCrLf)

                eErrOut = gcnnMain.RunSql(strSQL.ToString(), intKensu)

                ' The same outcome rules as the update apply: -115 on a lock error, and -255 on
                ' other failures or when the insert does not report exactly one row. Messages name
                ' the new date.
                If eErrOut = Com01Def.Com01Err.LockErr Then
                    PO_ErrMsg = "他の端末または他の処理で処理中のため、追加処理ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg & "(期日マスタ　入金手形の手形期日[" & ds.Tables("UpDate").Rows(PO_Row).Item("KIJITU_MAE").ToString() & "])"
                    KijituAdd = -115
                    GoTo Exit_Block

                ElseIf eErrOut <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "納入先マスタの追加に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & "(期日マスタ　入金手形の手形期日[" & ds.Tables("UpDate").Rows(PO_Row).Item("KIJITU_MAE").ToString() & "])"
                    GoTo Exit_Block

                ElseIf intKensu <> 1 Then
                    PO_ErrMsg = "追加データがありませんでした。"
                    PO_ErrMsg = PO_ErrMsg & "(期日マスタ　入金手形の手形期日[" & ds.Tables("UpDate").Rows(PO_Row).Item("KIJITU_MAE").ToString() & "])"

                    GoTo Exit_Block
                End If

            End With

            KijituAdd = 0

        Catch ex As Exception
            Dim stTrace As New StackTrace
            Dim stFrame As StackFrame
            stFrame = stTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        stFrame.GetMethod().ReflectedType.ToString() & vbCrLf &
                        stFrame.GetMethod().Name

        Finally
            'トランザクション中の場合
            If KijituAdd <> 0 And flgTran = True Then
                Call gcnnMain.RollBack()
                flgTran = False
            End If
        End Try

Exit_Block:

    End Function

    ''' <summary>
    ''' KIJITU DELETE
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <param name="PO_Row"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function KijituDelet(ByRef PO_ErrMsg As String, ByRef PO_Row As Integer) As Integer

        Dim strSQL As New StringBuilder
        Dim flgTran As Boolean
        Dim eErrOut As Com01Def.Com01Err
        Dim intKensu As Integer
        KijituDelet = -255

        Try
            PO_ErrMsg = ""

            flgTran = True

            With strSQL

                ' The stored row is found by its original date key and company, not by the date
                ' currently shown in the grid.
                .AppendFormat("DELETE FROM M80_KIJITU " & vbCrLf)
                .AppendFormat("WHERE" & vbCrLf)
                .AppendFormat("KIJITU_MAE = '" & EscapeSql(ds.Tables("UpDate").Rows(PO_Row).Item("MOTO_KIJITU_MAE").ToString()) & "' AND" & vbCrLf)
                .AppendFormat(" KAISYA_CD = '" & EscapeSql(gstrKaiCd) & "' " & vbCrLf)

                eErrOut = gcnnMain.RunSql(strSQL.ToString(), intKensu)

                ' A lock error returns -115, and everything else returns -255. An affected count
                ' other than one, such as 0 when the row was already deleted elsewhere, also
                ' counts as failure, so KijituWriteList rolls the whole save back.
                If eErrOut = Com01Def.Com01Err.LockErr Then
                    PO_ErrMsg = "他の端末または他の処理で処理中のため、削除処理ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg & "(期日マスタ　入金手形の手形期日[" & ds.Tables("UpDate").Rows(PO_Row).Item("MOTO_KIJITU_MAE").ToString() & "])"
                    KijituDelet = -115
                    GoTo Exit_Block

                ElseIf eErrOut <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "期日マスタの削除に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & "(期日マスタ　入金手形の手形期日[" & ds.Tables("UpDate").Rows(PO_Row).Item("MOTO_KIJITU_MAE").ToString() & "])"
                    GoTo Exit_Block

                ElseIf intKensu <> 1 Then
                    PO_ErrMsg = "削除データがありませんでした。"
                    PO_ErrMsg = PO_ErrMsg & "(期日マスタ　入金手形の手形期日[" & ds.Tables("UpDate").Rows(PO_Row).Item("MOTO_KIJITU_MAE").ToString() & "])"

                    GoTo Exit_Block
                End If

            End With

            KijituDelet = 0

        Catch ex As Exception
            Dim stTrace As New StackTrace
            Dim stFrame As StackFrame
            stFrame = stTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        stFrame.GetMethod().ReflectedType.ToString() & vbCrLf &
                        stFrame.GetMethod().Name

        Finally
            'トランザクション中の場合
            If KijituDelet <> 0 And flgTran = True Then
                Call gcnnMain.RollBack()
                flgTran = False
            End If
        End Try

Exit_Block:

    End Function

    ''' <summary>
    ''' SQLに埋め込む文字列の引用符をエスケープする
    ''' </summary>
    ''' <param name="PI_Value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function EscapeSql(ByVal PI_Value As String) As String
        ' Doubles each single quote so a value stays inside its quoted SQL literal; for example,
        ' a'b becomes a''b. Every value embedded in SQL on this form goes through here except the
        ' server time.
        Return Replace(PI_Value, "'", "''")
    End Function


#Region "メニュー支払明細(spdMaster)エディタ制御"

    ''' <summary>
    ''' スプレッドの全ての操作（マウスおよびキー操作）が行われた時に動作する。
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub spdMaster_Enter(sender As Object, e As EventArgs) Handles spdKijitu.Enter

        ' マウスクリックから来ない（エディタからフォーカスを入らない）場合はエディタにフォーカスを設定する
        'エディタへのフォーカス移動は、マウス操作によるEnterCellイベントの処理中に
        '行うようにしないと、うまくいしないので
        If Not m_SpdMouseDownFlg AndAlso
            m_curEditor IsNot Nothing AndAlso
            m_curEditor.Visible AndAlso
            m_curEditor.Enabled Then
            ' When the spread gains focus by keyboard rather than by a click, focus passes
            ' straight to the visible, enabled editor. After a click, the flag is set, and
            ' EnterCell places the editor instead.
            Me.ActiveControl = m_curEditor
        End If

        'フラグクリア
        m_SpdMouseDownFlg = False

    End Sub

    ''' <summary>
    ''' 列の幅が変えられた時に、エディタサイズも変更するようにする
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub spdMaster_ColumnWidthChanged(sender As Object, e As FarPoint.Win.Spread.ColumnWidthChangedEventArgs) Handles spdKijitu.ColumnWidthChanged
        ' Resizing a column moves the current cell's edges, so the editor is refitted.
        Call ResizeEditor()
    End Sub

    ''' <summary>
    ''' 行の高さが変えられた時に、エディタサイズも変更するようにする
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub spdMaster_RowHeightChanged(sender As Object, e As FarPoint.Win.Spread.RowHeightChangedEventArgs) Handles spdKijitu.RowHeightChanged
        ' Changing a row height likewise refits the editor to the current cell.
        Call ResizeEditor()
    End Sub

    ''' <summary>
    ''' セルからフォーカスが外れる時にエディタを隠すようにする
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub spdMaster_LeaveCell(sender As Object, e As FarPoint.Win.Spread.LeaveCellEventArgs) Handles spdKijitu.LeaveCell
        ' Hiding the editor writes its text into the cell being left, so moving by mouse or Tab
        ' never loses input.
        m_SpdMouseDownFlg = False
        Call HideEditor()
    End Sub

    ''' <summary>
    ''' セルにフォーカスが当たった時にエディタを表示するようにする
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub spdMaster_EnterCell(sender As Object, e As FarPoint.Win.Spread.EnterCellEventArgs) Handles spdKijitu.EnterCell
        m_SpdMouseDownFlg = False
        ' The editor is attached to the newly entered cell, or none is attached when that cell is
        ' not editable.
        Call ShowEditor(e.Row, e.Column)
    End Sub

    ''' <summary>
    ''' スプレットのKey操作を処理する
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub spdKijitu_KeyDown(sender As Object, e As KeyEventArgs) Handles spdKijitu.KeyDown
        ' Spread keys go to the same navigation handler as the editor's keys.
        Call FncKijituKeyDown(sender, e)
    End Sub

    ''' <summary>
    ''' 行の位置が変わったときは、エディタサイズも変更するようにする
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub spdMaster_LeftChange(sender As Object, e As FarPoint.Win.Spread.LeftChangeEventArgs) Handles spdKijitu.LeftChange
        ' Horizontal scrolling moves the current cell only when it lies outside the frozen
        ' columns, so only then is the editor repositioned.
        If m_curEditor IsNot Nothing AndAlso
            m_curCol >= spdKijitu.ActiveSheet.FrozenColumnCount Then
            Call ResizeEditor()
        End If
    End Sub

    ''' <summary>
    ''' 列の幅が変わったときは、エディタサイズも変更するようにする
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub spdMaster_TopChange(sender As Object, e As FarPoint.Win.Spread.TopChangeEventArgs) Handles spdKijitu.TopChange
        ' Vertical scrolling likewise moves the editor only when the current row lies outside the
        ' frozen rows.
        If m_curEditor IsNot Nothing AndAlso
            m_curRow >= spdKijitu.ActiveSheet.FrozenRowCount Then
            Call ResizeEditor()
        End If
    End Sub

    ''' <summary>
    ''' スプレットのマウスダウンを処理する
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub spdMaster_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles spdKijitu.MouseDown
        ' Set on mouse down, before the spread's Enter event, so that handler leaves focus
        ' placement to EnterCell.
        m_SpdMouseDownFlg = True
    End Sub

    ''' <summary>
    ''' 変換前期間入力スプレットのキーダウンイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function FncKijituKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) As Boolean
        Dim strErrMsg As String = ""

        Dim PI_Row As Integer
        Dim PI_Col As Integer

        Try
            'コンボボックスが開いている場合は、その子画面（コンボ）に処理を任せる
            If GetCustomControlIsDroppedDown(Me.ActiveControl) = True Then Exit Try

            ' An open dropdown keeps its own keys. Otherwise, each unmodified navigation key
            ' handled here is marked as handled, hides (and so commits) the editor, and shows the
            ' editor on the target cell.
            Select Case e.KeyCode
                Case Keys.Enter
                    If e.Control = False AndAlso
                       e.Alt = False AndAlso
                       e.Shift = False Then
                        e.Handled = True
                        Call HideEditor()
                        ' SubSearchNextCell works out the next cell from the current one and
                        ' returns it in PI_Row and PI_Col; the editor is then shown there.
                        Call SpdComm.SubSearchNextCell(spdKijitu.ActiveSheet, m_curRow, m_curCol, PI_Row, PI_Col)
                        Call ShowEditor(PI_Row, PI_Col)
                    End If

                Case Keys.Up
                    If e.Control = False AndAlso
                       e.Alt = False AndAlso
                       e.Shift = False Then
                        '最上行にある場合は、処理を任せる
                        If m_curRow = 0 Then Exit Try

                        ' Up at the first row is left to the spread; otherwise the editor moves
                        ' one row up in the same column.
                        e.Handled = True
                        Call HideEditor()
                        PI_Row = m_curRow - 1
                        PI_Col = m_curCol
                        Call ShowEditor(PI_Row, PI_Col)
                    End If

                Case Keys.Down
                    If e.Control = False AndAlso
                       e.Alt = False AndAlso
                       e.Shift = False Then

                        '最下行にある場合は、処理を任せる
                        If m_curRow = spdKijitu.ActiveSheet.RowCount - 1 Then Exit Try

                        ' Down at the last row, which is the blank input row, is left to the
                        ' spread; otherwise the editor moves one row down.
                        e.Handled = True
                        Call HideEditor()
                        PI_Row = m_curRow + 1
                        PI_Col = m_curCol
                        Call ShowEditor(PI_Row, PI_Col)
                    End If

                Case Keys.Left
                    If e.Control = False AndAlso
                       e.Alt = False AndAlso
                       e.Shift = False Then

                        '最上列にある場合は、処理を任せる
                        If m_curCol = 0 Then Exit Try

                        'エディット中、カーソル位置（スタート、長さが０）でない場合は、処理を任せる
                        If TypeOf sender Is GrapeCity.Win.Input.Interop.Edit Then
                            ' Inside an Edit control, Left leaves the cell only when the caret is
                            ' at position 0 with nothing selected, so the user can still move
                            ' within the text.
                            Dim edt As GrapeCity.Win.Input.Interop.Edit = sender
                            If edt.SelectionStart = 0 And
                               edt.SelectionLength = 0 Then
                            Else
                                Exit Try
                            End If
                        End If

                        e.Handled = True
                        Call HideEditor()

                        '表示されている列にカーソルを移す
                        PI_Row = m_curRow
                        PI_Col = m_curCol
                        ' Scans left for the nearest visible column. Hidden column 0 is skipped,
                        ' so Left from the checkbox (1) finds nothing and stays put, while Left
                        ' from the original date (2) lands on the checkbox.
                        For intCol As Integer = Me.m_curCol - 1 To 0 Step -1
                            If spdKijitu.ActiveSheet.Columns(intCol).Visible = True Then
                                PI_Col = intCol
                                Exit For
                            End If
                        Next intCol

                        Call ShowEditor(PI_Row, PI_Col)
                    End If

                Case Keys.Right
                    If e.Control = False AndAlso
                       e.Alt = False AndAlso
                       e.Shift = False Then

                        '最終列にある場合は、処理を任せる
                        If m_curCol = spdKijitu.ActiveSheet.ColumnCount - 1 Then Exit Try

                        'エディット中、カーソル位置（スタート、長さが全文字列列長）でない場合は、処理を任せる
                        If TypeOf sender Is GrapeCity.Win.Input.Interop.Edit Then
                            Dim edt As GrapeCity.Win.Input.Interop.Edit = sender
                            ' Right leaves an Edit control only when the caret sits after the last
                            ' character with nothing selected.
                            If edt.SelectionStart = edt.Text.Length And
                               edt.SelectionLength = 0 Then
                            Else
                                Exit Try
                            End If
                        End If

                        e.Handled = True
                        Call HideEditor()

                        '表示されている列にカーソルを移す
                        PI_Row = m_curRow
                        PI_Col = m_curCol
                        ' Scans right for the nearest visible column; for example, from the
                        ' checkbox (1) the editor moves to the original date (2).
                        For intCol As Integer = Me.m_curCol + 1 To spdKijitu.ActiveSheet.Columns.Count - 1
                            If spdKijitu.ActiveSheet.Columns(intCol).Visible = True Then
                                PI_Col = intCol
                                Exit For
                            End If
                        Next intCol
                        Call ShowEditor(PI_Row, PI_Col)
                    End If

                Case Keys.Home
                    If e.Control = False AndAlso
                       e.Alt = False AndAlso
                       e.Shift = False Then

                        '最上列にある場合は、処理を任せる
                        If m_curCol = 0 Then Exit Try

                        'エディット中、カーソル位置（スタート、長さが０）でない場合は、処理を任せる
                        If TypeOf sender Is GrapeCity.Win.Input.Interop.Edit Then
                            Dim edt As GrapeCity.Win.Input.Interop.Edit = sender
                            If edt.SelectionStart = 0 And
                               edt.SelectionLength = 0 Then
                                ' Home jumps to the current row's checkbox when the caret is at
                                ' the start of an Edit or Number control. When the sender is
                                ' neither kind of control, it jumps at once.
                                GoTo Continue_Home
                            Else
                                Exit Try
                            End If
                        End If

                        If TypeOf sender Is GrapeCity.Win.Input.Interop.Number Then
                            Dim num As GrapeCity.Win.Input.Interop.Number = sender
                            If num.SelectionStart = 0 And
                               num.SelectionLength = 0 Then
                            Else
                                Exit Try
                            End If
                        End If

Continue_Home:
                        e.Handled = True
                        Call HideEditor()

                        '表示されている列にカーソルを移す
                        PI_Row = m_curRow
                        PI_Col = enmCol.DelBtn
                        Call ShowEditor(PI_Row, PI_Col)
                    End If

                Case Keys.End
                    If e.Control = False AndAlso
                       e.Alt = False AndAlso
                       e.Shift = False Then

                        '最終列にある場合は、処理を任せる
                        If m_curCol = spdKijitu.ActiveSheet.ColumnCount - 1 Then Exit Try

                        'エディット中、カーソル位置（スタート、長さが全文字列長）でない場合は、処理を任せる
                        If TypeOf sender Is GrapeCity.Win.Input.Interop.Edit Then
                            Dim edt As GrapeCity.Win.Input.Interop.Edit = sender
                            If edt.SelectionStart = edt.Text.Length And
                               edt.SelectionLength = 0 Then
                                GoTo Continue_End
                            Else
                                Exit Try
                            End If
                        End If

                        If TypeOf sender Is GrapeCity.Win.Input.Interop.Number Then
                            Dim num As GrapeCity.Win.Input.Interop.Number = sender
                            If num.SelectionStart = num.Text.Length And
                               num.SelectionLength = 0 Then
                            Else
                                Exit Try
                            End If
                        End If

Continue_End:

                        e.Handled = True
                        Call HideEditor()

                        PI_Row = m_curRow
                        PI_Col = m_curCol
                        Call ShowEditor(PI_Row, PI_Col)
                    End If

            End Select

        Catch ex As Exception
            Dim stTrace As New StackTrace
            Dim stFrame As StackFrame
            stFrame = stTrace.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf &
                        stFrame.GetMethod().ReflectedType.ToString() & vbCrLf &
                        stFrame.GetMethod().Name
            Call SubChangeMode(MyMode.InitErr)
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "与信管理表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        ' Tells the caller whether this handler consumed the key.
        Return e.Handled

    End Function

#End Region

#Region "エディタコントロール"

    ''' <summary>
    ''' コントロールがドロップダウン中かどうかチェックする
    ''' </summary>
    ''' <param name="sender">対象コントロール</param>
    ''' <returns>true：ボタンが開かれている</returns>
    ''' <remarks></remarks>
    Private Function GetCustomControlIsDroppedDown(ByVal sender As Object) As Boolean
        Dim flg As Boolean = False

        ' Matches on the runtime type's simple name. Any other type, including the spread itself,
        ' counts as not dropped down.
        Select Case sender.GetType.Name
            Case "Ctl_GcColorText"
                If CType(sender, Ctl_GcColorText).DroppedDown Then flg = True

            Case "Ctl_GcColorDate"
                If CType(sender, Ctl_GcColorDate).DroppedDown Then flg = True

            Case "Ctl_GcColorNum"
                If CType(sender, Ctl_GcColorNum).DroppedDown Then flg = True

            Case "Ctl_GcColorCombo"
                If CType(sender, Ctl_GcColorCombo).DroppedDown Then flg = True

            Case Else
                '何もしない
        End Select

        Return flg
    End Function

    ''' <summary>
    ''' スプレットのフォーカスをエディットコントロールへ引き継ぎ表示する
    ''' </summary>
    ''' <param name="PI_Row">  行  </param>
    ''' <param name="PI_Col">  列  </param>
    ''' <remarks></remarks>
    Private Sub ShowEditor(ByVal PI_Row As Integer, ByVal PI_Col As Integer)
        Dim strErrMsg As String = ""

        Try
            '行列が指定されていないまたは行列に移動できない場合は処理をしない
            If PI_Row < 0 Or spdKijitu.ActiveSheet.RowCount <= PI_Row Or
               PI_Col < 0 Or spdKijitu.ActiveSheet.ColumnCount <= PI_Col Then
                ' An out-of-range target changes nothing, although Finally still returns focus to
                ' the current editor or to the spread.
                Exit Try
            End If

            If m_curCol <> PI_Col Or m_curRow <> PI_Row Then
                m_curCol = PI_Col
                m_curRow = PI_Row
            End If

            ' Cleared before SetEditor chooses again, so a cell without an editor leaves
            ' m_curEditor as Nothing and the steps below are skipped.
            m_curEditor = Nothing
            spdKijitu.ActiveSheet.SetActiveCell(PI_Row, PI_Col)
            spdKijitu.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest,
                                     FarPoint.Win.Spread.HorizontalPosition.Nearest)

            Call SetEditor()

            'エディタが設定できるセルでない場合処理しない
            If m_curEditor Is Nothing Then Exit Try

            '値をセットする
            m_curEditor.Text = Mid(spdKijitu.ActiveSheet.Cells(PI_Row, PI_Col).Text, 1, 4) & Mid(spdKijitu.ActiveSheet.Cells(PI_Row, PI_Col).Text, 6, 2) & Mid(spdKijitu.ActiveSheet.Cells(PI_Row, PI_Col).Text, 9, 2)


            '  セルのポジションを、実際の位置（フォームにあわせる）に変更し、
            '　エディットコントロールの位置をそろえる

            Dim rc As Rectangle = SpdComm.GetCellRectangle(spdKijitu, spdKijitu.ActiveSheet, PI_Row, PI_Col)
            ' The editor was loaded with the cell text compacted to eight characters (1234/56/78
            ' becomes 12345678). It is now laid exactly over the cell rectangle, then brought to
            ' the front, shown and focused.
            m_curEditor.Top = rc.Top
            m_curEditor.Left = rc.Left
            m_curEditor.Width = rc.Width
            m_curEditor.Height = rc.Height

            '前面に来るようにする
            m_curEditor.BringToFront()

            'エディットコントロール表示
            m_curEditor.Show()

            'フォーカスを移す
            Me.ActiveControl = m_curEditor

        Catch ex As Exception
            Dim stTrace As New StackTrace
            Dim stFrame As StackFrame
            stFrame = stTrace.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf &
                        stFrame.GetMethod().ReflectedType.ToString() & vbCrLf &
                        stFrame.GetMethod().Name
            Call SubChangeMode(MyMode.InitErr)
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "与信管理表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' Focus always ends on the editor when there is one and on the spread otherwise, even
            ' after an error or an out-of-range request.
            If m_curEditor IsNot Nothing Then
                Me.ActiveControl = m_curEditor
            Else
                Me.ActiveControl = spdKijitu
            End If

        End Try
    End Sub

    '--------------------------------------------------------------------
    '   エディタのサイズを、現在のフォーカスセルにあわせて再設定する
    '--------------------------------------------------------------------
    Private Sub ResizeEditor()
        '  セルのポジションを、実際の位置（フォームにあわせる）に変更し、
        '　エディットコントロールの位置をそろえる
        Dim rc As Rectangle = SpdComm.GetCellRectangle(spdKijitu, spdKijitu.ActiveSheet, m_curRow, m_curCol)

        'セルが表示されていない場合、エディタを非表示にし処理を抜ける
        If rc.Left <= 0 Or
           rc.Top <= 0 Then
            ' A left or top edge at or below zero is taken to mean the cell is scrolled out of
            ' view. The editor is then hidden, which commits its text, rather than drawn over
            ' other content.
            Call HideEditor()
            Exit Sub
        End If

        'エディタがない場合は、セルにあわせた再表示をする
        If m_curEditor Is Nothing Then
            ' Without an editor, ShowEditor tries again to attach one to the current cell;
            ' non-editable cells still get none.
            Call ShowEditor(m_curRow, m_curCol)
            Exit Sub
        End If

        ' エディタのサイズを再計算
        ''  セルライン（罫線）を避けて設定
        m_curEditor.Top = rc.Top + 2
        ' A 2-pixel inset on each side keeps the editor off the grid lines, so a 140-pixel-wide
        ' cell gets a 136-pixel editor.
        m_curEditor.Left = rc.Left + 2
        m_curEditor.Width = rc.Width - 4
        m_curEditor.Height = rc.Height - 4

    End Sub

    ''' <summary>
    ''' 現在のカレントセルにあったエディットコントロールを設定する
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetEditor()

        '編集可不可を判断
        ''編集可でない場合は件数スプレット上の制御（ボタンダウン動作)にゆだねたいのでエディタ（テキスト）を非表示
        If SpdComm.GetCellState_Editable(spdKijitu.ActiveSheet, m_curRow, m_curCol) = False Then
            ' Non-editable cells, such as the date cells of a row ticked for deletion, get no
            ' editor, so the spread handles clicks on them itself.
            m_curEditor = Nothing
            Exit Sub
        End If

        '対象列を判断し、設定する
        Select Case m_curCol
            Case enmCol.KijituMae
                ' Both date columns share the single DateKijitu control, so only one date can be
                ' edited at a time.
                m_curEditor = DateKijitu
            Case enmCol.KijituAto
                m_curEditor = DateKijitu

            Case Else
                'エディタなし
                m_curEditor = Nothing
        End Select
    End Sub

    ''' <summary>
    ''' エディタがアクティブな場合、スプレットにフォーカスを移して、エディタを非表示にする
    '''   ※フォームシートダウン等の処理中は表示されないように制御する
    ''' </summary>
    ''' <param name="PI_SpdFocus">  スプレットフォーカスセットOn/Off     省略可能  </param>
    ''' <remarks></remarks>
    Private Sub HideEditor(Optional ByVal PI_SpdFocus As Boolean = True)
        Dim strErrMsg As String = ""

        Try
            If m_curEditor Is Nothing Then Exit Try

            ' The editor text is written into the cell before hiding. m_curEditor is cleared
            ' afterward, so a second call does nothing.
            Call CellUpdateFromEditor()
            Me.ActiveControl = spdKijitu

            '非表示
            m_curEditor.Hide()

            'スプレットへのフォーカス移動オン
            If PI_SpdFocus Then Me.ActiveControl = spdKijitu

            m_curEditor = Nothing

        Catch ex As Exception
            Dim stTrace As New StackTrace
            Dim stFrame As StackFrame
            stFrame = stTrace.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf &
                        stFrame.GetMethod().ReflectedType.ToString() & vbCrLf &
                        stFrame.GetMethod().Name
            Call SubChangeMode(MyMode.InitErr)
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "与信管理表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' エディットコントロールの文字をスプレッドのカレントセルにセットする
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CellUpdateFromEditor()
        Dim strErrMsg As String = ""
        Dim blnModF As Boolean = False

        Try
            If m_curEditor Is Nothing Then Exit Try

            '現在設定しているエディットコントロールにフォーカスを移す
            Me.ActiveControl = m_curEditor

            With spdKijitu.ActiveSheet

                ''変更されていたら
                If Mid(.Cells(m_curRow, m_curCol).Text, 1, 4) & Mid(.Cells(m_curRow, m_curCol).Text, 6, 2) & Mid(.Cells(m_curRow, m_curCol).Text, 9, 2) <> Trim(m_curEditor.Text) Then
                    ' The cell counts as changed when its compacted text differs from the trimmed
                    ' editor text; for example, cell 1234/56/78 and editor 12345679 differ. A
                    ' change recolors the row header and enables F5. When it is on the last (blank
                    ' input) row, another blank row is appended below it.
                    blnModF = True

                    ''値をセットする
                    If Trim(m_curEditor.Text) <> "" Then
                        ' The editor text is expanded back to slashed form by position, so
                        ' 12345679 becomes 1234/56/79, while an empty editor clears the cell.
                        .Cells(m_curRow, m_curCol).Text = Mid(Trim(m_curEditor.Text), 1, 4) & "/" & Mid(Trim(m_curEditor.Text), 5, 2) & "/" & Mid(Trim(m_curEditor.Text), 7, 2)
                    Else
                        .Cells(m_curRow, m_curCol).Text = ""
                    End If

                    ' New rows keep flag "2". Any other row is marked "1", so it is validated and
                    ' updated on save.
                    If .Cells(m_curRow, m_chgCol).Value <> "2" Then
                        .Cells(m_curRow, m_chgCol).Value = "1"
                    End If

                End If

                '値が変わっていたら
                If blnModF = True Then
                    ''背景色をかえる
                    .RowHeader.Rows(m_curRow).BackColor = gcolorChangeRow

                    '追加行が選択されたとき、その下に空行を追加する
                    If m_curRow = .RowCount - 1 Then Call SpdAddRow()

                    ''ステータスをかえる
                    Call SubChangeMode(MyMode.KijituChanged)
                End If
            End With

        Catch ex As Exception
            Dim stTrace As New StackTrace
            Dim stFrame As StackFrame
            stFrame = stTrace.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf &
                        stFrame.GetMethod().ReflectedType.ToString() & vbCrLf &
                        stFrame.GetMethod().Name
            Call SubChangeMode(MyMode.InitErr)
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "与信管理表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    Private Sub DateKijitu_KeyDown(sender As Object, e As KeyEventArgs) Handles DateKijitu.KeyDown
        ' The editor's keys go to the same navigation handler with the editor as sender, so its
        ' caret position decides whether Left, Right and Home leave the cell.
        Call FncKijituKeyDown(sender, e)
    End Sub


    ''' <summary>
    '''  DB　期日取得
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetKijituData(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim strSQL As New StringBuilder

        GetKijituData = -255
        Try
            '***************************************************************************************
            ' 期日一覧データ取得
            '***************************************************************************************
            With strSQL
                ' Loads every conversion row of the current company ordered by original date. This
                ' order fixes which grid row maps to which Tables(0) row.
                .AppendFormat("SELECT " & vbCrLf)
                .AppendFormat("KAISYA_CD " & vbCrLf)
                .AppendFormat(",KIJITU_MAE " & vbCrLf)
                .AppendFormat(",KIJITU_ATO " & vbCrLf)
                .AppendFormat("FROM M80_KIJITU " & vbCrLf)
                .AppendFormat("WHERE " & vbCrLf)
                .AppendFormat("KAISYA_CD = '" & EscapeSql(gstrKaiCd) & "'" & vbCrLf)
                .AppendFormat("ORDER BY KIJITU_MAE ")

            End With

            '  実行
            If gcnnMain.ExecuteAdapter(strSQL.ToString(), PO_ds, "") < 0 Then
                ' A failed fetch returns -255 with this message for the caller to show.
                PO_ErrMsg = "期日変換データの取得に失敗しました。"
                GoTo Exit_Block
            End If

            ' Success is 0; the rows are now in PO_ds as its first table, which SetSpread and
            ' KousinKijitu read.
            GetKijituData = 0

        Catch ex As Exception
            Dim stTrace As New StackTrace
            Dim stFrame As StackFrame
            stFrame = stTrace.GetFrame(1)
            ' Exceptions are reported here and PO_ErrMsg stays empty, so the caller shows no
            ' second message; the result stays -255.
            Call MDL_LU52_Main.SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, stFrame)
        End Try

Exit_Block:

    End Function

#End Region

End Class
