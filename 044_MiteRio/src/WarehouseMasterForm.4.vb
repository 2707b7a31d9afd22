' Runs the warehouse master screen's grid-side behaviour. It fills a shared in-cell combo for some
' columns and moves a floating editor between cells on Enter, the arrow keys, Home and End. It
' also carries out the function-key actions. The list is loaded by FncShowItiran, which disables
' the form, empties spdMaster and starts bgWorkerHyoji; DoWork builds the search conditions on the
' UI thread and fetches rows into m_soukoData, and RunWorkerCompleted writes them into the grid
' and re-enables the form. m_curRow and m_curCol hold the cell whose editor is open, and the combo
' setup, the key handler and the reference-selection handler all use them.
Option Explicit On

Imports FarPoint.Win.Spread
Imports System.ComponentModel


Partial Public Class WarehouseMasterForm
    Inherits FRM_COM01_001

#Region "スタイル定義"
#End Region


#Region "メンバ変数"
    '倉庫

    '操作対象(一覧or個別)保持用

    '操作対象のカレントセル保持用
#End Region

#Region "コンボボックスリスト設定"
    ''' <summary>
    ''' コンボボックスリスト設定
    '''  一覧の事業所列・倉庫区分列・使用区分列F2押下時にコンボリストを設定する
    ''' </summary>
    ''' <param name="PI_Row">スプレッド行</param>
    ''' <param name="PI_Col">スプレッド列</param>
    ''' <remarks></remarks>
    Private Sub SetItiranCboList(PI_Row As Integer, PI_Col As Integer)
        ' Becomes non-empty only in the Catch; the Finally shows a message box whenever it holds
        ' text.
        Dim RtnMsg As String = ""

        Dim i As Integer
        ' Stays Nothing for column 15 and for any column not listed below, so the second fill loop
        ' is skipped in those cases.
        Dim cboList As List(Of MstDef.gtypValList) = Nothing

        Try
            ' Records the target cell so that the key handler and SansyoSelected later act on the
            ' same cell this combo was opened for.
            m_curCol = PI_Col
            m_curRow = PI_Row

            ' The same combo control serves every column, so it is cleared first; otherwise
            ' entries from the previous column would remain in the list.
            cboItiranCombo.Items.Clear()


            ' Column 15 copies the entries already in BusinessCombo, text plus Tag. Columns 19 and
            ' 21 take m_listSoukoKbn and m_listSiyoKbn. Any other column leaves the combo empty.
            Select Case m_curCol
                Case 15
                    '事業所コンボをコピー
                    For i = 0 To BusinessCombo.Items.Count - 1
                        cboItiranCombo.AddList(BusinessCombo.Items(i).Text, BusinessCombo.Items(i).Tag)
                    Next
                Case 19
                    cboList = m_listSoukoKbn
                Case 21
                    cboList = m_listSiyoKbn
            End Select

            ' Each entry adds its nm as the display text and its value as the data, which matches
            ' how RunWorkerCompleted fills columns 19 and 21 from the codes in 18 and 20.
            If Not cboList Is Nothing Then
                For i = 0 To cboList.Count - 1
                    cboItiranCombo.AddList(cboList(i).nm, cboList(i).value)
                Next
            End If

            ' The text of the cell one column to the left is passed in. That is column 18
            ' (SOUKO_KBN) for 19, column 20 (InUseFlag) for 21, and column 14 (BusinessCode) for
            ' 15.
            FK04.FK04_GetComboSelectIndex(cboItiranCombo, spdMaster.ActiveSheet.Cells(PI_Row, PI_Col - 1).Text, True, -1, 0)

        Catch ex As Exception
            ' GetFrame(0) of a StackTrace built here refers to this method, so the message ends
            ' with the class and method name where the exception was caught.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            RtnMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If Not RtnMsg = "" Then
                MessageBox.Show(RtnMsg, "倉庫登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
#End Region

#Region "KeyDown(一覧事業所設定)"
    '事業所設定
    Private Sub txtJigyouCd_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles _
        txtItiranMstCd.KeyDown, txtItiranStr.KeyDown, txtItiranCd.KeyDown, cboItiranCombo.KeyDown
        ' All four in-grid editors share one handler. Its Boolean result is not used here because
        ' the handler sets e.Handled itself.
        FncItiranKeyDown(sender, e)
    End Sub
#End Region

#Region "Tabキー押下時のフォーカス移動制御"
    ''' <summary>
    ''' Tab is intercepted only when the focused control's name begins with txtItiran or cboItiran.
    ''' Returning True stops default dialog processing, and focus moves to the control after
    ''' spdMaster in tab order instead of the editor's own next control.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(keyData As System.Windows.Forms.Keys) As Boolean
        ' Mid with start 1 and length 9 compares the first nine characters; a name shorter than
        ' nine characters fails both comparisons and falls to the base handling.
        If (Mid(ActiveControl.Name, 1, 9) = "txtItiran") Or (Mid(ActiveControl.Name, 1, 9) = "cboItiran") Then
            Select Case keyData
                Case Keys.Tab
                    ' Arguments: forward, tab-stop controls only, nested controls included, wrap
                    ' at the end.
                    SelectNextControl(spdMaster, True, True, True, True)
                    Return True
                Case Else
                    Return MyBase.ProcessDialogKey(keyData)
            End Select
        Else
            Return MyBase.ProcessDialogKey(keyData)
        End If
    End Function
#End Region

#Region "一覧用キーダウン処理"
    ''' <summary>
    ''' 一覧用キーダウン処理
    ''' </summary>
    ''' <param name="sender">イベント発生元オブジェクト</param>
    ''' <param name="e">キーイベント情報</param>
    ''' <returns>True:本処理でフォーカス制御を行なった, False:本処理でフォーカス制御を行っていない</returns>
    Private Function FncItiranKeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) As Boolean
        ' An exception is turned into a message box in the Finally, and the method still returns
        ' whatever e.Handled is at that point.
        Dim RtnMsg As String = ""
        Dim Row As Integer
        Dim Col As Integer

        Try

            ''ドロップダウンリストが表示されている場合は処理無し
            If CtlDef.GetCustomControlIsDroppedDown(sender) = True Then Exit Try

            ' Each branch acts only when no Ctrl, Alt or Shift is held. The boundary checks leave
            ' by Exit Try before e.Handled is set, so at a grid edge or inside the text the key
            ' keeps the editor's default behaviour and the method returns False.
            Select Case e.KeyCode
                'Enterキー押下
                Case Keys.Enter
                    ' e.Handled is set before moving, so the editor does not process Enter itself.
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        '基本処理無効化
                        e.Handled = True

                        ' The open editor is closed on the old cell before ShowEditor opens one on
                        ' the new cell; the same order is used in every branch below.
                        HideEditor(True)

                        ' The next cell is worked out from m_curRow and m_curCol and returned
                        ' through Row and Col by reference, and ShowEditor then uses those values.
                        SpdComm.SubSearchNextCell(spdMaster.ActiveSheet, m_curRow, m_curCol, Row, Col)

                        ShowEditor(Row, Col)

                    End If


                    '上矢印キー押下
                Case Keys.Up
                    ' Example: with m_curRow = 0 the key is left unhandled, and with m_curRow = 3
                    ' the editor moves to row 2 in the same column.
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        '一番上の行で「↑」キーを押下した場合は処理後フォーカス戻し
                        If m_curRow = 0 Then
                            Exit Try
                        End If

                        '基本処理無効化
                        e.Handled = True

                        '操作対象カレントセル変更
                        HideEditor(True)

                        Row = m_curRow - 1
                        Col = m_curCol

                        ShowEditor(Row, Col)

                    End If

                    '下矢印キー押下
                Case Keys.Down
                    ' The last row index is RowCount - 1. With 10 rows, Down on row 9 is left to
                    ' the editor.
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        '一番下の行で「↓」キーを押下した場合は処理後フォーカス戻し
                        If m_curRow = spdMaster.ActiveSheet.RowCount - 1 Then
                            Exit Try
                        End If

                        '基本処理無効化
                        e.Handled = True

                        '操作対象カレントセル変更
                        HideEditor(True)

                        Row = m_curRow + 1
                        Col = m_curCol

                        ShowEditor(Row, Col)

                    End If

                    '左矢印キー押下
                Case Keys.Left
                    ' Left leaves the cell only when a GcTextBox caret is at position 0 with
                    ' nothing selected; a sender of any other type skips that caret test.
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        '一番左の項目で「←」キーを押下した場合は処理後フォーカス戻し
                        If m_curCol = 0 Then
                            Exit Try
                        End If

                        If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                            Dim tmpTxt As GrapeCity.Win.Editors.GcTextBox = DirectCast(sender, GrapeCity.Win.Editors.GcTextBox)

                            '文字列先頭以外で「←」キーを押下した場合は処理後フォーカス戻し
                            If tmpTxt.SelectionStart <> 0 Or tmpTxt.SelectionLength <> 0 Then
                                Exit Try
                            End If
                        End If


                        '基本処理無効化
                        e.Handled = True

                        '操作対象カレントセル変更
                        HideEditor(True)

                        ' Row and Col start at the current cell, so if no visible column exists to
                        ' the left, the editor is reopened on the same cell.
                        Row = m_curRow
                        Col = m_curCol

                        '1セル左の表示列を探す
                        For iCounter As Integer = m_curCol - 1 To 0 Step -1
                            ' Hidden columns are skipped. Starting from column 5 with columns 4
                            ' and 3 hidden, the loop stops at column 2.
                            If spdMaster.ActiveSheet.Columns.Item(iCounter).Visible = True Then
                                Col = iCounter
                                Exit For
                            End If
                        Next

                        ShowEditor(Row, Col)

                    End If

                    '右矢印キー押下
                Case Keys.Right
                    ' Right requires a GcTextBox caret at Text.Length with no selection. For a
                    ' six-character text the caret must be at 6.
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        '一番右の項目で「→」キーを押下した場合は処理後フォーカス戻し
                        If m_curCol = spdMaster.ActiveSheet.ColumnCount - 1 Then
                            Exit Try

                        End If

                        If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                            Dim tmpTxt As GrapeCity.Win.Editors.GcTextBox = DirectCast(sender, GrapeCity.Win.Editors.GcTextBox)

                            '文字列末尾以外で「→」キーを押下した場合は処理後フォーカス戻し
                            If tmpTxt.SelectionStart <> tmpTxt.Text.Length Or tmpTxt.SelectionLength <> 0 Then
                                Exit Try
                            End If
                        End If


                        '基本処理無効化
                        e.Handled = True

                        '操作対象カレントセル変更
                        HideEditor(True)

                        Row = m_curRow
                        Col = m_curCol

                        '1セル右の表示列を探す
                        For iCounter As Integer = m_curCol + 1 To spdMaster.ActiveSheet.Columns.Count - 1

                            ' The scan runs up to Columns.Count - 1; when every column to the
                            ' right is hidden, Col keeps m_curCol.
                            If spdMaster.ActiveSheet.Columns(iCounter).Visible = True Then
                                Col = iCounter
                                Exit For
                            End If
                        Next

                        ShowEditor(Row, Col)

                    End If

                ' Home jumps straight to column 1 of the current row without checking visibility.
                ' Both GcTextBox and GcNumber senders need the caret at 0 with no selection.
                Case Keys.Home
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        '一番左の項目で「homeキー」を押下した場合は処理後フォーカス戻し
                        If m_curCol = 0 Then
                            Exit Try
                        End If

                        If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                            Dim tmpTxt As GrapeCity.Win.Editors.GcTextBox = DirectCast(sender, GrapeCity.Win.Editors.GcTextBox)

                            '文字列先頭以外でhomeキーを押下した場合は処理後フォーカス戻し
                            If tmpTxt.SelectionStart = 0 And tmpTxt.SelectionLength = 0 Then
                            Else
                                Exit Try
                            End If
                        ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                            Dim tmpTxt As GrapeCity.Win.Editors.GcNumber = DirectCast(sender, GrapeCity.Win.Editors.GcNumber)

                            '文字列先頭以外でhomeキーを押下した場合は処理後フォーカス戻し
                            If tmpTxt.SelectionStart <> 0 Or tmpTxt.SelectionLength <> 0 Then
                                Exit Try
                            End If
                        End If

                        '基本処理無効化
                        e.Handled = True

                        '操作対象カレントセル変更
                        HideEditor(True)

                        Row = m_curRow
                        ' Column 1 is the column styled C_STYLENAME_DELCHK when the list is
                        ' loaded.
                        Col = 1


                        ShowEditor(Row, Col)

                    End If

                ' End jumps straight to column 25, the integer-styled column holding CNTER. It
                ' applies the same caret-at-end rule as Right, for GcTextBox as well as GcNumber.
                Case Keys.End
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        '一番右の項目で「End」キーを押下した場合は処理後フォーカス戻し
                        If m_curCol = spdMaster.ActiveSheet.ColumnCount - 1 Then
                            Exit Try
                        End If

                        If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                            Dim tmpTxt As GrapeCity.Win.Editors.GcTextBox = DirectCast(sender, GrapeCity.Win.Editors.GcTextBox)

                            '文字列末尾以外で「End」キーを押下した場合は処理後フォーカス戻し
                            If tmpTxt.SelectionStart = tmpTxt.Text.Length And tmpTxt.SelectionLength = 0 Then
                            Else
                                Exit Try
                            End If
                        ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                            Dim tmpTxt As GrapeCity.Win.Editors.GcNumber = DirectCast(sender, GrapeCity.Win.Editors.GcNumber)

                            '文字列末尾以外で「End」キーを押下した場合は処理後フォーカス戻し
                            If tmpTxt.SelectionStart <> tmpTxt.Text.Length Or tmpTxt.SelectionLength <> 0 Then
                                Exit Try
                            End If
                        End If

                        '基本処理無効化
                        e.Handled = True

                        '操作対象カレントセル変更
                        HideEditor(True)

                        Row = m_curRow
                        Col = 25


                        ShowEditor(Row, Col)

                    End If


            End Select

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            RtnMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If Not RtnMsg = "" Then
                MessageBox.Show(RtnMsg, "倉庫登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        ' True only when a branch took the key over and moved the editor.
        Return e.Handled
    End Function
#End Region

#Region "一覧倉庫参照ボタンクリック時の表示列設定処理"
    ''' <summary>
    ''' After a reference selection on the code editor, its m_Rm value is written into the column to
    ''' the right of the code: column 12 feeds 13 and column 16 feeds 17. In any other column
    ''' nothing is written.
    ''' </summary>
    Private Sub txtItiranMstCd_SansyoSelected(ByRef sender As Object, Cd As String) Handles txtItiranMstCd.SansyoSelected

        With spdMaster.ActiveSheet

            Select Case m_curCol
                Case 12
                    '区分
                    .SetValue(m_curRow, 13, txtItiranMstCd.m_Rm)
                Case 16
                    .SetValue(m_curRow, 17, txtItiranMstCd.m_Rm)
            End Select


        End With


    End Sub

#End Region

#Region "一覧表示"
    ''' <summary>
    ''' 一覧表示処理
    ''' </summary>
    ''' <returns>0:正常, 1以上:警告, -1以下:エラー</returns>
    Private Function FncShowItiran() As Integer
        Dim RtnMsg As String = ""
        ' Starts at -255 and becomes 0 only once the worker has been started. Any other value
        ' makes the Finally re-enable the form.
        Dim Rtn As Integer = -255

        Try
            ' An enabled btnF5 is treated as unsaved input. Answering No reopens the editor on the
            ' active cell and returns -255 without loading.
            If btnF5.Enabled = True Then
                If MessageBox.Show("入力内容は登録されていません。破棄してもよろしいですか？", "倉庫登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                    ShowEditor(spdMaster.ActiveSheet.ActiveRowIndex, spdMaster.ActiveSheet.ActiveColumnIndex)
                    Exit Try
                End If
            End If

            ' The log records the business combo text chosen for this load.
            FK01.FK01_WriteOpeLog("一覧表示", "事業所コード: " & cboItiranJigyou.Text)

            HideEditor(True)

            lblSetumei.Text = ""

            '自身と子画面を押下不可
            Me.Enabled = False

            'カーソルをビジー状態にする
            Me.Cursor = Cursors.WaitCursor

            'アニメーション処理開始
            Ani_ProgressRev1.StartDsp()

            ''スプレッドに0件を設定
            spdMaster.ActiveSheet.RowCount = 0

            '検索対象初期化
            lblCurrentName.Text = ""

            '非同期処理
            bgWorkerHyoji.RunWorkerAsync()

            '問題なし
            Rtn = 0


        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            RtnMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            ' When Rtn is 0, the form stays disabled with the wait cursor and animation;
            ' bgWorkerHyoji_RunWorkerCompleted restores them when the load ends.
            If Rtn <> 0 Then
                '自身と子画面を押下不可解除
                Me.Enabled = True

                'カーソルを元に戻す
                Me.Cursor = Cursors.Default

                'アニメーション非表示
                Ani_ProgressRev1.EndDsp()
            End If

            ' After an exception message, the screen is also reset through
            ' SubChangeMode(MyMode.InitErr).
            If RtnMsg <> "" Then
                MessageBox.Show(RtnMsg, "倉庫登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                '初期表示
                SubChangeMode(MyMode.InitErr)
            End If
        End Try


        Return Rtn
    End Function

    ''' <summary>
    ''' 一覧データ非同期処理表示準備
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub bgWorkerHyoji_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerHyoji.DoWork
        Dim RtnMsg As String = ""

        Try
            '処理結果初期化
            e.Result = -255

            '条件初期化
            Me.Invoke(New MethodInvoker(Sub()
            ' This block goes through Me.Invoke because it reads and writes controls created on
            ' the UI thread, while DoWork runs on a worker thread. Initialize runs first on the
            ' condition object, then fields are set only where the screen supplies a value.
            With m_clsSouko.m_Joken
                .Initialize()

                'DBから倉庫一覧を取得
                If CType(cboItiranJigyou.SelectedItem.Tag, String).Trim <> "" Then
                    ' A blank or whitespace Tag on the selected business item leaves BusinessCode
                    ' unset. The Tag is read as a String, so SelectedItem has to be set when a
                    ' load starts.
                    .BusinessCode = CType(cboItiranJigyou.SelectedItem.Tag, String)
                End If

                '画面項目値をセット
                txtJoken.Text = Trim(txtJoken.Text)

                '空白の場合は条件に含めない
                If Not txtJoken.Text = "" Then
                    ' The trimmed text is written back to txtJoken and goes into exactly one Like
                    ' condition: the code when radSearchCd is checked, Km when radSearchKm is
                    ' checked, otherwise the name.
                    If radSearchCd.Checked = True Then
                        .Cd_Like = txtJoken.Text
                    ElseIf radSearchKm.Checked = True Then
                        .Km_Like = txtJoken.Text
                    Else
                        .Nm_Like = txtJoken.Text
                    End If


                End If
            End With
            End Sub))


            '一覧を取得
            If m_clsSouko.GetSouko(m_soukoData, RtnMsg) < 0 Then
                ' A negative result from GetSouko, which fills m_soukoData and RtnMsg, leaves
                ' e.Result at -255, so the completed handler takes its error path.
                Exit Try
            End If

            ' This value is reached only after a successful fetch; RunWorkerCompleted reads it to
            ' choose between the error path and filling the grid.
            e.Result = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            RtnMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        Finally
            If Not RtnMsg = "" Then
                MessageBox.Show(RtnMsg, "倉庫登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' データ取得中の進捗イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub bgWorkerHyoji_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkerHyoji.ProgressChanged
        '現状、進捗表示はしないため、イベントは未使用
    End Sub


    ''' <summary>
    ''' データ取得完了イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub bgWorkerHyoji_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerHyoji.RunWorkerCompleted
        Dim RtnMsg As String = ""

        Try
            '処理結果がエラー以下ならメッセージ出力
            If CType(e.Result, Integer) < 0 Then


                '初期表示
                SubChangeMode(MyMode.InitErr)


                ' On a negative result, the screen is reset to InitErr and FK01_FncToTopGamenEx is
                ' called with the form handle. The Finally still re-enables the form and stops the
                ' animation.
                FK01.FK01_FncToTopGamenEx(Me.Handle, RtnMsg)
                Exit Try
            End If

            With spdMaster.ActiveSheet

                '一覧データが0件でなければデータを表示
                .RowCount = m_soukoData.Count


                ' Styles and values are applied only when m_soukoData has rows. With zero rows,
                ' the grid gets only the add row appended below.
                If .RowCount <> 0 Then

                    '一覧スタイル設定
                    .Cells(0, 1, .RowCount - 1, 1).StyleName = C_STYLENAME_DELCHK
                    .Cells(0, 2, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                    .Cells(0, 25, .RowCount - 1, 25).StyleName = C_STYLENAME_INTEGER

                    'データ設定
                    For i As Integer = 0 To m_soukoData.Count - 1
                        ' Columns 2 to 17 receive trimmed strings. Columns 18 and 20 hold the raw
                        ' codes, and 19 and 21 hold their display names, looked up in the same
                        ' lists SetItiranCboList uses.
                        .Cells(i, 2).Text = Trim(m_soukoData(i).Code)
                        .Cells(i, 3).Text = Trim(m_soukoData(i).Name)
                        .Cells(i, 4).Text = Trim(m_soukoData(i).Remarks)
                        .Cells(i, 5).Text = Trim(m_soukoData(i).KanaName)
                        .Cells(i, 6).Text = Trim(m_soukoData(i).POST_NO)
                        .Cells(i, 7).Text = Trim(m_soukoData(i).Address1)
                        .Cells(i, 8).Text = Trim(m_soukoData(i).Address2)
                        .Cells(i, 9).Text = Trim(m_soukoData(i).TELNO)
                        .Cells(i, 10).Text = Trim(m_soukoData(i).Fax)
                        .Cells(i, 11).Text = Trim(m_soukoData(i).MAIL)
                        .Cells(i, 12).Text = Trim(m_soukoData(i).SOUKO_BNR_CD)
                        .Cells(i, 13).Text = Trim(m_soukoData(i).SOUKO_BNR_NM)
                        .Cells(i, 14).Text = Trim(m_soukoData(i).BusinessCode)
                        .Cells(i, 15).Text = Trim(m_soukoData(i).BusinessRemarks)
                        .Cells(i, 16).Text = Trim(m_soukoData(i).SalesStaffCode)
                        .Cells(i, 17).Text = Trim(m_soukoData(i).SalesStaffRemarks)
                        .Cells(i, 18).Text = m_soukoData(i).SOUKO_KBN
                        .Cells(i, 19).Text = MstDef.GetValListNm(m_listSoukoKbn, m_soukoData(i).SOUKO_KBN)
                        .Cells(i, 20).Text = m_soukoData(i).InUseFlag
                        .Cells(i, 21).Text = MstDef.GetValListNm(m_listSiyoKbn, m_soukoData(i).InUseFlag)
                        .Cells(i, 22).Text = m_soukoData(i).RegisteredDate
                        .Cells(i, 23).Text = m_soukoData(i).ModifiedDate
                        .Cells(i, 24).Text = m_soukoData(i).INPMAN
                        ' CNTER is set through Value rather than Text, so column 25 holds a number
                        ' under its integer style.
                        .Cells(i, 25).Value = m_soukoData(i).CNTER
                    Next


                    '一覧編集ロック設定
                    If SetSpdCellLock(0, .RowCount - 1, RtnMsg) < 0 Then
                        ' If SetSpdCellLock on rows 0 to RowCount - 1 returns a negative value,
                        ' the add row and the positioning are skipped; the Finally still
                        ' re-enables the form and shows RtnMsg.
                        Exit Try
                    End If
                End If

            End With

            '追加行を追加
            If SpdAddRow() < 0 Then
                ' SpdAddRow runs after the data rows, so the add row comes last; a negative result
                ' skips positioning and the mode change.
                Exit Try
            End If

            'スプレッド最右端のコードカラムまでスクロール
            SetCurrentName(Me.spdMaster.ActiveSheet.ActiveRowIndex)

            ' Column 4 is activated and shown Top/Left first, then column 1 with Nearest. This
            ' leaves row 0 column 1 active and the grid scrolled to the top.
            Me.spdMaster.ActiveSheet.SetActiveCell(0, 4)
            Me.spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)

            Me.spdMaster.ActiveSheet.SetActiveCell(0, 1)
            Me.spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)

            ' The editor and the explanation label both open on row 0 column 1 before the mode
            ' becomes ItiranInit.
            ShowEditor(0, 1)
            ShowSetumei(0, 1)

            '一覧での初期表示
            SubChangeMode(MyMode.ItiranInit)

            Exit Try


        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            RtnMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        Finally
            '自身と子画面を押下不可解除
            Me.Enabled = True

            'カーソルを元に戻す
            Me.Cursor = Cursors.Default

            '非同期処理の場合のみ終了処理
            'アニメーション非表示
            Ani_ProgressRev1.EndDsp()

            If Not RtnMsg = "" Then
                MessageBox.Show(RtnMsg, "倉庫登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#Region "一覧・個別表示処理"
    ''' <summary>
    ''' F5ボタンクリック時の処理
    ''' </summary>
    ''' <remarks>各分岐でエラーチェックを行い、正常な場合、
    ''' DB更新を実行する</remarks>
    Protected Overrides Sub SubF5Syori()
        Dim RtnMsg As String = ""
        ' Becomes True only after validation passes, just before bgWorkerKousin starts. While it
        ' is False, the Finally restores the form, so a validation failure or an exception leaves
        ' the form usable.
        Dim flgException As Boolean = False

        Try
            '編集中だった場合は編集終了(未編集の場合と新規行以外で編集していた場合は何もしない)
            HideEditor(True)

            lblSetumei.Text = ""

            '自身と子画面を押下不可
            Me.Enabled = False

            'カーソルをビジー状態にする
            Me.Cursor = Cursors.WaitCursor

            'アニメーション処理開始
            Ani_ProgressRev1.StartDsp()

            ' The active view decides which check runs: FncErrCheckItiran for the list and
            ' FncErrCheckKobetu for the individual panel. A negative result stops here, before any
            ' update starts.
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

            flgException = True

            ' With flgException already True, the Finally leaves the form disabled with the wait
            ' cursor and animation while the worker runs.
            bgWorkerKousin.RunWorkerAsync()

            Exit Try

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            RtnMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If RtnMsg <> "" Then
                MessageBox.Show(RtnMsg, "倉庫登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            If flgException = False Then
                '自身と子画面を押下不可解除
                Me.Enabled = True

                'カーソルを元に戻す
                Me.Cursor = Cursors.Default

                'アニメーション非表示
                Ani_ProgressRev1.EndDsp()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' F6ボタンクリック時の処理
    ''' </summary>
    ''' <remarks>一覧への切り替えを行う</remarks>
    Protected Overrides Sub SubF6Syori()
        Dim RtnMsg As String = ""

        Try
            '一覧表示中
            Select Case m_curTaisyo
                Case enmTaisyo.Itiran
                    ' The editor is closed before the discard question, so an edit in progress is
                    ' closed even when the user answers No.
                    HideEditor(True)
                    '一覧初期表示中かチェック
                    If btnF5.Enabled = True Then

                        '問い合わせに「いいえ」の場合、処理を終了する
                        If MessageBox.Show("表示内容を破棄してよろしいですか？", "倉庫登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.No Then

                            ' If the user keeps the contents, the editor returns to the last cell,
                            ' or to row 0 column 2 when m_curRow is negative. Return still passes
                            ' through the Finally.
                            If m_curRow < 0 Then
                                ShowEditor(0, 2)
                            Else
                                ShowEditor(m_curRow, m_curCol)
                            End If
                            Return
                        End If
                    End If
                    'スプレッドを初期化
                    spdMaster.ActiveSheet.RowCount = 0

                    '追加行を追加
                    SpdAddRow()

                    'スプレッド最右端のコードカラムまでスクロール
                    Me.spdMaster.ActiveSheet.SetActiveCell(0, 4)
                    ' The same two-step positioning as after loading leaves row 0 column 1 active
                    ' in the grid, which now holds only the add row.
                    Me.spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)

                    Me.spdMaster.ActiveSheet.SetActiveCell(0, 1)
                    Me.spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)

                    ShowEditor(0, 1)

                    lblSetumei.Text = ""

                    lblCurrentName.Text = ""
                    txtJoken.Text = ""
                    ' ShowEditor has just opened on row 0 column 1, but focus ends in the cleared
                    ' search box.
                    Me.ActiveControl = txtJoken

                    '処理完了で一覧初期表示状態にする
                    SubChangeMode(MyMode.ItiranInit)

                    Exit Try
                ' In the individual panel, keeping the contents refocuses txtNm1. Otherwise the
                ' panel is reset and focus goes to txtCd before the mode becomes KobetuInit.
                Case enmTaisyo.Individual
                    '個別表示中かチェック
                    If btnF5.Enabled = True Then

                        '問い合わせに「いいえ」の場合、キャンセル
                        If MessageBox.Show("表示内容を破棄してよろしいですか？", "倉庫登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.No Then
                            Me.ActiveControl = txtNm1
                            Exit Try
                        End If
                    End If

                    'パネル内の項目を初期化
                    KobetuInitContorl()

                    '処理完了で初期表示状態にする
                    Me.ActiveControl = txtCd

                    SubChangeMode(MyMode.KobetuInit)

                    Exit Try

            End Select


        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            RtnMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            '自身と子画面を押下不可解除
            Me.Enabled = True

            'カーソルを元に戻す
            Me.Cursor = Cursors.Default

            'アニメーション非表示
            Ani_ProgressRev1.EndDsp()

            If RtnMsg <> "" Then
                MessageBox.Show(RtnMsg, "倉庫登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' F7ボタンクリック時の処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF7Syori()
        '機能なし
    End Sub

    ''' <summary>
    ''' F8ボタンクリック時の処理
    ''' </summary>
    ''' <remarks>個別表示への切り替えを行う
    ''' </remarks>
    Protected Overrides Sub SubF8Syori()
        Dim RtnMsg As String = ""

        Try
            '個別表示中かチェック
            If btnF5.Enabled = True Then

                '問い合わせに「いいえ」の場合、処理を終了する
                If MessageBox.Show("入力内容は登録されていません。破棄してもよろしいですか？", "倉庫登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                    ' On No, focus goes back to where the user was: the active grid cell in the
                    ' list, or in the individual panel txtCd when it is editable and txtNm1
                    ' otherwise.
                    Select Case m_curTaisyo
                        Case enmTaisyo.Itiran
                            ShowEditor(spdMaster.ActiveSheet.ActiveRowIndex, spdMaster.ActiveSheet.ActiveColumnIndex)

                        Case enmTaisyo.Individual

                            If txtCd.ReadOnly = False Then
                                Me.ActiveControl = txtCd
                            Else
                                Me.ActiveControl = txtNm1
                            End If
                    End Select

                    Exit Try
                End If
            End If

            Select Case m_curTaisyo
                Case enmTaisyo.Itiran
                    '選択中行の個別表示
                    HideEditor(True)

                    ' The row is shown only when m_curRow lies between 0 and RowCount - 1. With
                    ' m_curRow = -1 or past the end, ShowKobetuPanel receives an empty code.
                    ' Column 2 holds the Code written by RunWorkerCompleted.
                    If spdMaster.ActiveSheet.RowCount > m_curRow And m_curRow >= 0 Then
                        FK01.FK01_WriteOpeLog("個別表示", "倉庫コード: " & SpdComm.GetCellValue_String(Me.spdMaster.ActiveSheet, m_curRow, 2))
                        ShowKobetuPanel(SpdComm.GetCellValue_String(Me.spdMaster.ActiveSheet, m_curRow, 2))
                    Else
                        ShowKobetuPanel("")
                    End If

                ' Any view other than the list switches back to the list panel.
                Case Else
                    '一覧表示
                    ShowItiranPanel()

            End Select
            Exit Try

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            RtnMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            '自身と子画面を押下不可解除
            Me.Enabled = True

            'カーソルを元に戻す
            Me.Cursor = Cursors.Default

            'アニメーション非表示
            Ani_ProgressRev1.EndDsp()

            If RtnMsg <> "" Then
                MessageBox.Show(RtnMsg, "倉庫登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' F9ボタンクリック時処理
    ''' </summary>
    ''' <remarks>個別表示中の倉庫の削除処理</remarks>
    Protected Overrides Sub SubF9Syori()
        Dim RtnMsg As String = ""

        Try
            '問い合わせに「いいえ」の場合、処理を終了する
            If MessageBox.Show("表示中の倉庫を削除してもよろしいですか？", "倉庫登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                ' Declining the deletion returns focus to txtNm1 and changes nothing.
                Me.ActiveControl = txtNm1
                Exit Try
            End If

            '自身と子画面を押下不可
            Me.Enabled = False

            'カーソルをビジー状態にする
            Me.Cursor = Cursors.WaitCursor

            FK01.FK01_WriteOpeLog("削除", "倉庫コード: " & txtCd.Text)

            '倉庫削除
            If m_clsSouko.FncDelete(txtCd.Text, True, RtnMsg) < 0 Then
                ' FncDelete receives txtCd.Text and True. A negative result leaves the panel as it
                ' is, and the Finally shows RtnMsg.
                Exit Try
            End If

            '削除したらパネルをクリア
            '自身と子画面を押下不可解除
            Me.Enabled = True

            'カーソルを元に戻す
            Me.Cursor = Cursors.Default

            ' After a successful delete, the individual panel is reopened with an empty code.
            ShowKobetuPanel("")


        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            RtnMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            '自身と子画面を押下不可解除
            Me.Enabled = True

            'カーソルを元に戻す
            Me.Cursor = Cursors.Default

            'アニメーション非表示
            Ani_ProgressRev1.EndDsp()
            ' RtnMsg holds either the text set by FncDelete or an exception message; in both cases
            ' the form is re-enabled before the box appears.
            If Not RtnMsg = "" Then
                MessageBox.Show(RtnMsg, "倉庫登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region

End Class
