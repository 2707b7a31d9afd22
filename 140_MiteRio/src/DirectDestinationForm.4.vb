' Handles the grid-editing side of the direct-destination registration form: it fills the floating
' combo editor for certain grid columns, shows a help line as controls get focus, and turns Enter,
' arrow, Home and End keys in the floating editors into moves between grid cells through
' HideEditor and ShowEditor. Listing runs in three steps: FncShowItiran checks for unsaved input,
' clears the sheet and starts bgWorkerHyoji; DoWork builds the search conditions on the UI thread
' and fetches rows into m_chokusoData; RunWorkerCompleted writes them into spdMaster and adds an
' input row. The shared fields m_curRow and m_curCol hold the cell being edited and are read by
' the key, lookup and combo code. While a worker runs, the form is disabled with a wait cursor and
' progress animation, and the listing worker's completion handler restores it.
Option Strict Off
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors
Imports System.ComponentModel
Imports FarPoint.Win

Partial Public Class DirectDestinationForm
    Inherits FRM_COM01_001

    '***************************************************************************
    '  Name         : DirectDestinationForm
    '  Outline      : 直送先登録
    '***************************************************************************

#Region "共通宣言"

#End Region

#Region "共通関数"


    ''' <summary>
    ''' コンボボックスの要素を一覧のコンボ用にする
    ''' </summary>
    ''' <param name="PI_Row">キー列が選択された行インデックス </param>
    ''' <param name="PI_Col">列インデックス</param>
    Private Sub SetItiranCboList(ByVal PI_Row As Integer, ByVal PI_Col As Integer)
        ' FncName doubles as the error flag: it stays empty unless the Catch fills it, and a
        ' non-empty value is what makes Finally show the message box.
        Dim FncName As String = ""
        Dim wkIndex As Integer
        Dim wkList As List(Of MstDef.gtypValList) = Nothing

        Try
            ' Records the cell being edited in the shared fields; FncItiranKeyDown and
            ' txtItiranMstCd_SansyoSelected later read these same values to know which cell they
            ' act on.
            m_curCol = PI_Col
            m_curRow = PI_Row

            ' Cleared first so items added for a previously edited column do not remain in the
            ' shared combo.
            cboItiranCombo.Items.Clear()

            'リストから要素を追加
            Select Case m_curCol
                ' Column 20 copies the business-office entries from cboJigyou, keeping each
                ' entry's text and tag. Column 25 uses the use-category list. Any other column
                ' leaves wkList as Nothing, so the combo stays empty.
                Case 20
                    For wkIndex = 0 To cboJigyou.Items.Count - 1
                        cboItiranCombo.AddList(cboJigyou.Items(wkIndex).Text, cboJigyou.Items(wkIndex).Tag)
                    Next
                Case 25
                    wkList = m_listSiyoKbn
            End Select

            ' wkList is set only for column 25, so this loop is skipped for column 20. Afterwards,
            ' the item that matches the text of the column just to the left (PI_Col - 1) is
            ' selected. For example, editing column 25 looks up the raw use-category value in
            ' column 24, and editing column 20 looks up the business code in column 19.
            If Not wkList Is Nothing Then
                For wkIndex = 0 To wkList.Count - 1
                    cboItiranCombo.AddList(wkList(wkIndex).nm, wkList(wkIndex).value)
                Next wkIndex
            End If

            '一致するリストインデックスを選択する
            FK04_GetComboSelectIndex(cboItiranCombo, spdMaster.ActiveSheet.Cells(PI_Row, PI_Col - 1).Text, True, 0, 0)

        Catch ex As Exception
            ' GetFrame(0) of a stack trace created here refers to this method, so the message ends
            ' with this class name and method name.
            Dim wkFrame As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            FncName = ex.Message & vbCrLf & vbCrLf & wkFrame.GetMethod().ReflectedType.ToString & vbCrLf & wkFrame.GetMethod().Name
        Finally
            '関数が落ちていればエラーメッセージを表示
            If FncName <> "" Then
                ' The error is shown and then swallowed, so the caller gets no signal that the
                ' combo list may be incomplete.
                MessageBox.Show(FncName, "直送先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region

#Region "イベント制御関数"

    ''' <summary>
    ''' フォーカス取得時にご利用ガイドを表示する
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnF5_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboItiranJigyou.Enter, txtJoken.Enter, btnHyoji.Enter, radSearchNm.Enter, radSearchKm.Enter, radSearchCd.Enter, btnF5.Enter, btnF6.Enter, btnF7.Enter, btnF8.Enter, btnF9.Enter, btnF10.Enter, btnF11.Enter, btnF12.Enter
        ' The method is named after btnF5, but it handles Enter for every control listed above. It
        ' chooses the help text by control Name, so renaming a control in the designer makes it
        ' silently fall through to Case Else.
        Select Case CType(sender, Control).Name
            Case "btnF5"
                lblSetumei.Text = "【登録】入力内容を保存します"
            Case "btnF6"
                lblSetumei.Text = "【取消】入力内容を破棄して初期表示に戻ります"
            Case "btnF7"
                ' btnF7 has no help text and clears the label.
                lblSetumei.Text = ""
            Case "btnF8"
                ' The text is built from btnF8's current caption, so the help follows whatever
                ' view mode the button shows at the moment.
                lblSetumei.Text = "【" & btnF8.Text & "】表示方法を" & btnF8.Text & "に変更します"
            Case "btnF9"
                lblSetumei.Text = "【削除】表示中の直送先を削除します"
            Case "btnF10"
                lblSetumei.Text = "【印刷、出力】直送先の印刷、エクセル出力、テキスト出力します"
            Case "btnF11"
                lblSetumei.Text = "【複写】現在選択中の直送先を新規直送先に複写します"
            Case "btnF12"
                lblSetumei.Text = "【終了】入力/変更内容を破棄してこの画面を終了します"
            Case "cboItiranJigyou"
                lblSetumei.Text = "【事業所】指定した事業所で絞り込みます"
            Case "radSearchCd"
                lblSetumei.Text = "【コード】コードを指定して絞り込みます。あいまい検索します"
            Case "radSearchNm"
                lblSetumei.Text = "【名称】名称を指定して絞り込みます。名称１と２をあいまい検索します"
            Case "radSearchKm"
                lblSetumei.Text = "【カナ】カナを指定して絞り込みます。あいまい検索します"
            Case "txtJoken"
                lblSetumei.Text = "【絞込条件】絞り込む文字を入力してください"
            Case "btnHyoji"
                lblSetumei.Text = "【表示】クリックすると指定した条件で一覧表示します"
            Case Else
                lblSetumei.Text = ""
        End Select
    End Sub

    ' ***************************************************************************
    ' 関数名  :  txtJigyouCd_KeyDown
    ' 機能    :  検索コードテキストボックスKeyDownイベント
    ' 返り値  :  なし
    ' 機能説明:  一覧画面の共通処理実行
    ' 備考    :
    ' ***************************************************************************
    Private Sub txtJigyouCd_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtItiranMstCd.KeyDown, txtItiranStr.KeyDown, txtItiranCd.KeyDown, cboItiranCombo.KeyDown, cboItiranKeisyoNm.KeyDown

        ' Every floating list editor shares this one handler; the Boolean it returns is discarded
        ' here, so its effect comes only through e.Handled.
        FncItiranKeyDown(sender, e)

    End Sub

    ' ***************************************************************************
    ' 機能名  :  ProcessDialogKey
    ' 機能    :  キーの押下をフォームの処理に追加する
    ' 関数説明:  フォームの ProcessDialogKey メソッドをオーバーライドすることにより、
    '            ダイアログ キーにコードで応答できます。
    ' 返り値  :  True  : 押し下げられたキーを処理
    '            False : 押し下げられたキーを処理しない
    ' 備考    :
    ' ***************************************************************************
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean

        '直送先一覧・個別編集のTepKey制御
        If Mid(Me.ActiveControl.Name, 1, 9) = "txtItiran" Or _
           Mid(Me.ActiveControl.Name, 1, 9) = "cboItiran" Then
            ' Only the floating editors, whose names start with txtItiran or cboItiran, reach this
            ' point. Tab moves forward to the control after spdMaster in tab order, so Tab leaves
            ' the grid instead of stepping between cells.
            Select Case keyData
                Case Keys.Tab
                    Me.SelectNextControl(spdMaster, True, True, True, True)
                Case Else
                    '基底クラスを実行
                    ProcessDialogKey = MyBase.ProcessDialogKey(keyData)
                    Exit Function
            End Select

            ' Returning True marks Tab as consumed, so the base class does not also move focus.
            Return True
        End If

        '基底クラスを実行
        ProcessDialogKey = MyBase.ProcessDialogKey(keyData)

    End Function

#Region "一覧処理"

    ' ***************************************************************************
    ' 関数名  :  FncItiranKeyDown
    ' 機能    :  一覧画面のキーダウンイベント制御
    ' 返り値  :  True  : 押し下げられたキーを処理
    '            False : 押し下げられたキーを処理しない
    ' 機能説明:  一覧テキストのキーダウンイベントを制御する
    ' 備考    :
    ' ***************************************************************************
    Private Function FncItiranKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) As Boolean
        ' FncName follows the same error-flag pattern as the other methods: an empty value means
        ' no failure.
        Dim FncName As String = ""
        Dim R As Integer
        Dim C As Integer
        Dim wkIndex As Integer
        '一覧画面・個別画面の共通列・行設定
        '個別画面の編集可能フィールドは列は呼び出し画面が可変
        'の為、一律でキーをハンドルする

        Try
            'スプレッドのドロップダウン中なら制御を抜ける
            If GetCustomControlIsDroppedDown(sender) = True Then
                ' While a dropdown is open, the keys belong to the dropdown; leaving here leaves
                ' e.Handled unchanged, and that value is what the method returns.
                Exit Try
            End If

            '////////////////////////////////////////////
            'スプレッドのTextControlエディタコントロールの
            '場合の挙動を統一する
            '////////////////////////////////////////////
            Select Case e.KeyCode
                    ' エンター が押されたときの処理
                Case Keys.Return
                    ' Only keys pressed without Ctrl, Alt or Shift are taken over; any modified
                    ' key passes through to the editor.
                    If e.Control = False And e.Alt = False And e.Shift = False Then
                        '処理を行ったデータであることを表す
                        e.Handled = True

                        '直接入力の場合、スプレッドにセットする
                        Call HideEditor(True)

                        ' SubSearchNextCell works out the cell after the current one and returns
                        ' it through R and C, which are passed by reference.
                        Call SubSearchNextCell(spdMaster.ActiveSheet, m_curRow, m_curCol, R, C)

                        ' Opens the editor on the target cell; every branch below ends the same
                        ' way after committing the old cell with HideEditor(True).
                        Call ShowEditor(R, C)
                    End If

                    ' ↑ が押されたときの処理
                Case Keys.Up
                    If e.Control = False And e.Alt = False And e.Shift = False Then
                        ' On the first row, Up is left unhandled, so the editor keeps its normal
                        ' behaviour and focus stays put.
                        If m_curRow = 0 Then
                            Exit Try
                        End If

                        '処理を行ったデータであることを表す
                        e.Handled = True

                        '直接入力の場合、スプレッドにセットする
                        Call HideEditor(True)

                        ' Up keeps the column and moves one row up; it does not skip hidden rows.
                        R = m_curRow - 1
                        C = m_curCol

                        Call ShowEditor(R, C)
                    End If

                    ' ↓ が押されたときの処理
                Case Keys.Down
                    If e.Control = False And e.Alt = False And e.Shift = False Then
                        ' On the last sheet row, which after a listing is the input row added by
                        ' SpdAddRow, Down is not handled.
                        If m_curRow = spdMaster.ActiveSheet.RowCount - 1 Then
                            Exit Try
                        End If

                        '処理を行ったデータであることを表す
                        e.Handled = True

                        '直接入力の場合、スプレッドにセットする
                        Call HideEditor(True)

                        R = m_curRow + 1
                        C = m_curCol

                        Call ShowEditor(R, C)
                    End If

                Case Keys.Left
                    If e.Control = False And e.Alt = False And e.Shift = False Then
                        ' In column 0, Left is not handled.
                        If m_curCol = 0 Then
                            Exit Try
                        End If

                        '厳密にはテキストカーソルの左端にいなければ通常の挙動を通す
                        If TypeOf sender Is GcTextBox Then
                            ' In a text editor, Left leaves the cell only when the caret is at
                            ' position 0 with nothing selected; otherwise it moves the caret as
                            ' usual. Other editor types, such as the combo, jump to the next cell
                            ' at once.
                            If CType(sender, GcTextBox).SelectionStart = 0 And CType(sender, GcTextBox).SelectionLength = 0 Then
                                'セルの挙動となる処理へ
                            Else
                                Exit Try
                            End If
                        End If

                        '処理を行ったデータであることを表す
                        e.Handled = True

                        '直接入力の場合、スプレッドにセットする
                        Call HideEditor(True)

                        R = m_curRow
                        C = m_curCol
                        '一つ左の表示可能な列へ
                        For wkIndex = m_curCol - 1 To 0 Step -1
                            ' Scans leftward for the nearest visible column. If none is visible, C
                            ' keeps m_curCol and the editor reopens on the same cell.
                            If spdMaster.ActiveSheet.Columns(wkIndex).Visible = True Then
                                C = wkIndex
                                Exit For
                            End If
                        Next wkIndex

                        Call ShowEditor(R, C)
                    End If

                Case Keys.Right
                    If e.Control = False And e.Alt = False And e.Shift = False Then
                        If m_curCol = spdMaster.ActiveSheet.ColumnCount - 1 Then
                            Exit Try
                        End If

                        '厳密にはテキストカーソルの右端にいなければ通常の挙動を通す
                        If TypeOf sender Is GcTextBox Then
                            ' Right mirrors Left: it leaves the cell only when the caret is after
                            ' the last character, for example position 5 in a 5-character text,
                            ' with no selection.
                            If CType(sender, GcTextBox).SelectionStart = CType(sender, GcTextBox).Text.Length And CType(sender, GcTextBox).SelectionLength = 0 Then
                                'セルの挙動となる処理へ
                            Else
                                Exit Try
                            End If
                        End If

                        '処理を行ったデータであることを表す
                        e.Handled = True

                        '直接入力の場合、スプレッドにセットする
                        Call HideEditor(True)

                        R = m_curRow
                        C = m_curCol
                        '一つ右の表示可能な列へ
                        For wkIndex = m_curCol + 1 To spdMaster.ActiveSheet.Columns.Count - 1
                            ' Scans rightward for the nearest visible column; if every column to
                            ' the right is hidden, the editor reopens on the current cell.
                            If spdMaster.ActiveSheet.Columns(wkIndex).Visible = True Then
                                C = wkIndex
                                Exit For
                            End If
                        Next wkIndex

                        Call ShowEditor(R, C)
                    End If

                Case Keys.Home
                    If e.Control = False And e.Alt = False And e.Shift = False Then
                        ' Unlike Left and Right, Home and End also check the caret of numeric
                        ' editors before leaving the cell.
                        If m_curCol = 0 Then
                            Exit Try
                        End If

                        '厳密にはテキストカーソルの左端にいなければ通常の挙動を通す
                        If TypeOf sender Is GcTextBox Then
                            If CType(sender, GcTextBox).SelectionStart = 0 And CType(sender, GcTextBox).SelectionLength = 0 Then
                                'セルの挙動となる処理へ
                            Else
                                Exit Try
                            End If
                        ElseIf TypeOf sender Is GcNumber Then
                            If CType(sender, GcNumber).SelectionStart = 0 And CType(sender, GcNumber).SelectionLength = 0 Then
                                'セルの挙動となる処理へ
                            Else
                                Exit Try
                            End If
                        End If

                        '処理を行ったデータであることを表す
                        e.Handled = True

                        '直接入力の場合、スプレッドにセットする
                        Call HideEditor(True)

                        '先頭の列へ
                        R = m_curRow
                        ' Home goes to column 1, the delete-check column styled in
                        ' RunWorkerCompleted, not to column 0, and it does not check whether that
                        ' column is visible.
                        C = 1   '先頭は選択カラム

                        Call ShowEditor(R, C)
                    End If

                Case Keys.End
                    If e.Control = False And e.Alt = False And e.Shift = False Then
                        ' End is not handled when the current column is already the last one.
                        If m_curCol = spdMaster.ActiveSheet.ColumnCount - 1 Then
                            Exit Try
                        End If

                        '厳密にはテキストカーソルの右端にいなければ通常の挙動を通す
                        If TypeOf sender Is GcTextBox Then
                            If CType(sender, GcTextBox).SelectionStart = CType(sender, GcTextBox).Text.Length And CType(sender, GcTextBox).SelectionLength = 0 Then
                                'セルの挙動となる処理へ
                            Else
                                Exit Try
                            End If
                        ElseIf TypeOf sender Is GcNumber Then
                            If CType(sender, GcNumber).SelectionStart = CType(sender, GcNumber).Text.Length And CType(sender, GcNumber).SelectionLength = 0 Then
                                'セルの挙動となる処理へ
                            Else
                                Exit Try
                            End If
                        End If

                        '処理を行ったデータであることを表す
                        e.Handled = True

                        '直接入力の場合、スプレッドにセットする
                        Call HideEditor(True)

                        '最終の列へ
                        R = m_curRow
                        ' End always jumps to column 29, the counter column given integer style,
                        ' whatever its visibility.
                        C = 29

                        Call ShowEditor(R, C)
                    End If

            End Select

        Catch ex As Exception
            Dim wkFrame As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            FncName = ex.Message & vbCrLf & vbCrLf & wkFrame.GetMethod().ReflectedType.ToString & vbCrLf & wkFrame.GetMethod().Name
        Finally
            '関数が落ちていればエラーメッセージを表示
            If FncName <> "" Then
                MessageBox.Show(FncName, "直送先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        ' Returns True only when a cell move was done here or the event had already been marked
        ' handled.
        FncItiranKeyDown = e.Handled
    End Function

    ''' <summary>
    ''' 一覧用コード検索後処理
    ''' </summary>
    ''' <remarks>txtItiranMstCdのsansyoSelectedイベントから呼ばれる</remarks>
    Private Sub txtItiranMstCd_SansyoSelected(ByRef sender As Object, ByVal Cd As String) Handles txtItiranMstCd.SansyoSelected
        ' Runs after a code lookup in the floating editor. A lookup in column 17 writes the
        ' looked-up name into column 18, and a lookup in column 21 writes it into column 22. In
        ' any other column, nothing is written.
        Dim wSheet As SheetView = spdMaster.ActiveSheet

        Select Case m_curCol
            Case 17
                wSheet.SetValue(m_curRow, 18, txtItiranMstCd.m_Rm)
            Case 21
                wSheet.SetValue(m_curRow, 22, txtItiranMstCd.m_Rm)
        End Select

        ' Drops the local reference to the sheet.
        wSheet = Nothing
    End Sub

    ''' <summary>
    ''' 直送先一覧を表示する
    ''' </summary>
    ''' <returns>取得件数。ExcessRows…制限行数オーバー</returns>
    ''' <remarks></remarks>
    Private Function FncShowItiran() As Integer
        Dim FncName As String = ""
        ' The result stays -255 unless the worker is started, in which case it becomes 0. The
        ' fetched row count is never returned from here; the rows arrive later in
        ' RunWorkerCompleted.
        FncShowItiran = -255

        Try
            '編集/入力中なら一覧表示しない
            If btnF5.Enabled = True Then
                ' No is the default button. Answering No reopens the editor on the active cell,
                ' leaves the list as it is, and returns -255.
                If MessageBox.Show("入力内容は登録されていません。破棄してもよろしいですか？", "直送先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                    '一覧再表示
                    Call ShowEditor(spdMaster.ActiveSheet.ActiveRowIndex, spdMaster.ActiveSheet.ActiveColumnIndex)
                    Exit Try
                End If
            End If

            ' Writes an operation-log entry with the selected business office before anything
            ' changes.
            FK01_WriteOpeLog("一覧表示", "事業所コード: " & cboItiranJigyou.Text)

            '直接入力の場合、スプレッドにセットする
            Call HideEditor(True)

            lblSetumei.Text = ""

            ' The form stays disabled until the Finally block of bgWorkerHyoji_RunWorkerCompleted
            ' re-enables it.
            Me.Enabled = False
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()

            'スプレッドのクリア
            spdMaster.ActiveSheet.RowCount = 0

            ' Clears the current-record caption; RunWorkerCompleted sets it again through
            ' SetCurrentName.
            lblCurrentName.Text = ""

            '画面データ表示処理実行
            bgWorkerHyoji.RunWorkerAsync()

            ' Zero only means the background fetch has started, not that it has succeeded.
            FncShowItiran = 0

        Catch ex As Exception
            Dim wkFrame As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            FncName = ex.Message & vbCrLf & vbCrLf & wkFrame.GetMethod().ReflectedType.ToString & vbCrLf & wkFrame.GetMethod().Name
            ' If an exception occurs before the worker is started, no completion handler will run,
            ' so the busy state is undone here.
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Ani_ProgressRev1.EndDsp()
        Finally
            '関数が落ちていればエラーメッセージを表示
            If FncName <> "" Then
                MessageBox.Show(FncName, "直送先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' After a failure, the form switches to its initial-error mode.
                SubChangeMode(MyMode.InitErr)
            End If
        End Try

    End Function

    ''' <summary>
    ''' 一覧表示用バックグラウンドプロセス
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub bgWorkerHyoji_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerHyoji.DoWork
        Dim FncName As String = ""

        Try
            ' Starts as -255, so any early exit, exception or failed fetch makes
            ' RunWorkerCompleted treat the run as failed.
            e.Result = -255

            '検索条件セット
            Me.Invoke(New MethodInvoker(Sub()
                ' DoWork runs on a background thread, so the form controls are read, and txtJoken
                ' is trimmed, inside Invoke on the UI thread before the fetch.
                With m_clsChokuso.m_Joken
                    .Initialize()
                    ' A blank tag on the selected office means no office filter.
                    If CStr(cboItiranJigyou.SelectedItem.Tag).Trim <> "" Then
                        .BusinessCode = cboItiranJigyou.SelectedItem.Tag   '選択事業所のコード
                    End If
                    txtJoken.Text = Trim(txtJoken.Text)
                    If txtJoken.Text <> "" Then
                        ' Only one partial-match condition is set: code if that option is checked,
                        ' kana if that one is, and name otherwise, including when no option is
                        ' checked.
                        If radSearchCd.Checked Then
                            .Cd_Like = txtJoken.Text
                        ElseIf radSearchKm.Checked Then
                            .Km_Like = txtJoken.Text
                        Else
                            .Nm_Like = txtJoken.Text
                        End If
                    End If
                End With
            End Sub))

            ' GetChokuso fills m_chokusoData. A negative result means failure; FncName then
            ' carries its message and e.Result stays -255.
            If m_clsChokuso.GetChokuso(m_chokusoData, FncName) < 0 Then
                Exit Try
            End If
            '結果正常終了セット     '0:正常
            e.Result = 0

        Catch ex As Exception
            Dim wkFrame As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            FncName = ex.Message & vbCrLf & vbCrLf & wkFrame.GetMethod().ReflectedType.ToString & vbCrLf & wkFrame.GetMethod().Name
        Finally
            '関数が落ちていればエラーメッセージを表示
            If FncName <> "" Then
                ' A fetch or exception message is shown from here, and RunWorkerCompleted then
                ' takes the failure path.
                MessageBox.Show(FncName, "直送先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' 一覧表示用進捗報告
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub bgWorkerHyoji_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkerHyoji.ProgressChanged
    End Sub

    ''' <summary>
    ''' 一覧表示用完了時処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub bgWorkerHyoji_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerHyoji.RunWorkerCompleted
        ' FncName here also collects messages from SetSpdCellLock and FK01_FncToTopGamenEx, which
        ' Finally then shows.
        Dim FncName As String = ""
        Dim i As Integer
        Dim wsp As SheetView

        Try
            '結果判定
            If CInt(e.Result) < 0 Then
                '初期状態に戻す
                SubChangeMode(MyMode.InitErr)
                ' On failure, the form switches to initial-error mode and then calls
                ' FK01_FncToTopGamenEx with this form's handle; the sheet stays empty.
                Call FK01_FncToTopGamenEx(Me.Handle, FncName)
                Exit Try
            End If

            '一覧データがなくても一行目は編集可能でひとそろい
            wsp = spdMaster.ActiveSheet

            ' One sheet row per fetched record; the trailing input row comes later from SpdAddRow,
            ' so an empty result still leaves one editable row.
            wsp.RowCount = m_chokusoData.Count

            ' Styles and values are set only when records exist, because a range ending at row
            ' RowCount - 1 would be invalid with zero rows.
            If wsp.RowCount <> 0 Then
                'ロック、背景色のセット
                wsp.Cells(0, 1, wsp.RowCount - 1, 1).StyleName = C_STYLENAME_DELCHK
                wsp.Cells(0, 2, wsp.RowCount - 1, wsp.ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                wsp.Cells(0, 29, wsp.RowCount - 1, 29).StyleName = C_STYLENAME_INTEGER

                '合っていればスプレッド１表示(ViewOnly)表示
                For i = 0 To m_chokusoData.Count - 1
                    ' Text fields are trimmed before display. The use category, dates, entering
                    ' user and counter in columns 24 to 29 are written without trimming.
                    wsp.Cells(i, 2).Text = Trim(m_chokusoData(i).Code)
                    wsp.Cells(i, 3).Text = Trim(m_chokusoData(i).Name1)
                    wsp.Cells(i, 4).Text = Trim(m_chokusoData(i).Name2)
                    wsp.Cells(i, 5).Text = Trim(m_chokusoData(i).KEISYO_NM)
                    wsp.Cells(i, 6).Text = Trim(m_chokusoData(i).ShortName)
                    wsp.Cells(i, 7).Text = Trim(m_chokusoData(i).KanaName)
                    wsp.Cells(i, 8).Text = Trim(m_chokusoData(i).POST_NO)
                    wsp.Cells(i, 9).Text = Trim(m_chokusoData(i).Address1)
                    wsp.Cells(i, 10).Text = Trim(m_chokusoData(i).Address2)
                    wsp.Cells(i, 11).Text = Trim(m_chokusoData(i).Address3)
                    wsp.Cells(i, 12).Text = Trim(m_chokusoData(i).Address4)
                    wsp.Cells(i, 13).Text = Trim(m_chokusoData(i).TELNO)
                    wsp.Cells(i, 14).Text = Trim(m_chokusoData(i).Fax)
                    wsp.Cells(i, 15).Text = Trim(m_chokusoData(i).MAIL)
                    wsp.Cells(i, 16).Text = Trim(m_chokusoData(i).URL)
                    wsp.Cells(i, 17).Text = Trim(m_chokusoData(i).SIRSK_CD)
                    wsp.Cells(i, 18).Text = Trim(m_chokusoData(i).SIRSK_RM)
                    wsp.Cells(i, 19).Text = Trim(m_chokusoData(i).BusinessCode)
                    wsp.Cells(i, 20).Text = Trim(m_chokusoData(i).BusinessShortName)
                    wsp.Cells(i, 21).Text = Trim(m_chokusoData(i).UNSOU_CD)
                    wsp.Cells(i, 22).Text = Trim(m_chokusoData(i).UNSOU_NM)
                    wsp.Cells(i, 23).Text = Trim(m_chokusoData(i).Remarks)
                    wsp.Cells(i, 24).Text = m_chokusoData(i).UseCategory
                    ' Column 25 shows the name that matches the raw value in column 24;
                    ' SetItiranCboList relies on this value-and-name pairing of adjacent columns.
                    wsp.Cells(i, 25).Text = GetValListNm(m_listSiyoKbn, m_chokusoData(i).UseCategory)
                    wsp.Cells(i, 26).Text = m_chokusoData(i).RegisteredDate
                    wsp.Cells(i, 27).Text = m_chokusoData(i).UpdatedDate
                    wsp.Cells(i, 28).Text = m_chokusoData(i).INPMAN
                    ' The counter is set through Value rather than Text so the integer cell type
                    ' in column 29 keeps it numeric.
                    wsp.Cells(i, 29).Value = m_chokusoData(i).CNTER
                Next

                ' Locks the cells of the fetched rows; a negative result skips adding the input
                ' row, selecting a cell and changing mode.
                If SetSpdCellLock(0, wsp.RowCount - 1, FncName) < 0 Then
                    Exit Try
                End If
            End If
            ' Drops the local sheet reference; the code below uses spdMaster.ActiveSheet directly.
            wsp = Nothing

            '行追加
            If SpdAddRow() < 0 Then
                Exit Try
            End If

            ' Fills the current-record caption from whichever row is active after the input row is
            ' added.
            SetCurrentName(spdMaster.ActiveSheet.ActiveRowIndex)

            '選択した最上部のセルを設定する
            spdMaster.ActiveSheet.SetActiveCell(0, spdMaster.ActiveSheet.FrozenColumnCount)
            'スクロールバーを最上部に移動
            spdMaster.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)

            '初期選択は先頭行の選択列にする
            spdMaster.ActiveSheet.SetActiveCell(0, 1)
            ' The active cell is set twice: first to the first unfrozen column of row 0 to scroll
            ' to the top left, then to column 1 of row 0, where the editor and help text are
            ' opened.
            spdMaster.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
            'エディターモード制御メソッドを呼び出す(選択セルのみ)
            Call ShowEditor(0, 1)
            'セル位置でのご利用ガイドの表示
            Call ShowSetumei(0, 1)

            ' The mode changes only after a full successful listing; the error paths leave the
            ' previous mode or InitErr in place.
            SubChangeMode(MyMode.ItiranInit)

            '通常画面表示完了、モード変更

        Catch ex As Exception
            Dim wkFrame As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            FncName = ex.Message & vbCrLf & vbCrLf & wkFrame.GetMethod().ReflectedType.ToString & vbCrLf & wkFrame.GetMethod().Name
        Finally
            ' Runs whether the listing succeeded or failed, ending the busy state that
            ' FncShowItiran started.
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Ani_ProgressRev1.EndDsp()
            '関数が落ちていればエラーメッセージを表示
            If FncName <> "" Then
                MessageBox.Show(FncName, "直送先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

#End Region

#Region "更新処理"

    ''' <summary>
    ''' F5押下時処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF5Syori()
        Dim FncName As String = ""
        ' bgWorked records that bgWorkerKousin was started; after that, this method no longer
        ' restores the form, cursor or animation.
        Dim bgWorked As Boolean = False

        Try
            '直接入力の場合、スプレッドにセットする
            Call HideEditor(True)

            lblSetumei.Text = ""

            Me.Enabled = False
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()

            ' The validation is chosen by m_curTaisyo, list or individual. A negative result skips
            ' the update but still restores the form in Finally. Any other m_curTaisyo value goes
            ' straight to the update with no check.
            Select Case m_curTaisyo
                Case enmTaisyo.Itiran
                    If FncErrCheckItiran() < 0 Then
                        Exit Try
                    End If
                Case enmTaisyo.Individual
                    If FncErrCheckKobetu() < 0 Then
                        Exit Try
                    End If
            End Select
            ' Set before RunWorkerAsync, so if that call throws, the form stays disabled with the
            ' wait cursor while the error message is shown.
            bgWorked = True

            'レコード登録処理
            bgWorkerKousin.RunWorkerAsync()

        Catch ex As Exception
            Dim wkFrame As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            FncName = ex.Message & vbCrLf & vbCrLf & wkFrame.GetMethod().ReflectedType.ToString & vbCrLf & wkFrame.GetMethod().Name
        Finally
            If FncName <> "" Then
                MessageBox.Show(FncName, "直送先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' The form is restored here only when validation failed or an exception occurred
            ' before the worker was started.
            If bgWorked = False Then
                Me.Enabled = True
                Me.Cursor = System.Windows.Forms.Cursors.Default
                Ani_ProgressRev1.EndDsp()
            End If
        End Try
    End Sub

#End Region

#End Region
End Class
