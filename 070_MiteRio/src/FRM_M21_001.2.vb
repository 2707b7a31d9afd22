' Drives the list screen of this code-and-name registration form, which is built on a FarPoint
' spread and uses a single floating text editor laid over the current cell. FncShowItiran locks
' the form and starts bgWorkerHyoji. DoWork loads the chosen target's rows into m_bnrData or
' m_tekiyouData, and RunWorkerCompleted copies them into the sheet, sets the styles, locks and
' column sizes, and re-enables the form. ShowEditor, ResizeEditor, SetEditor, HideEditor and
' CellUpdateFromEditor share the fields m_curRow, m_curCol and m_curEditor. The spread events call
' them to place, move, commit and remove that editor as the user moves between cells or scrolls.
Option Explicit On

Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Partial Public Class FRM_M21_001
    Inherits FRM_COM01_001

#Region "定数・変数"
    'スプレッドスタイル名定数

    'マスタBnrデータテーブル
    '摘要データテーブル

    'クラス

    'カレント情報
    '終了時処理に関する変数
    'スプレッドカラム

#End Region

#Region "コントロール"
#End Region


#Region "スプレッドイベント"
#Region "マスタスプレッド"
    '----------------------------------------------------------------------------------------------------
    '　@モジュール名　：一覧スプレッド　ButtonClicked()
    '　@処理名　　　　：一覧スプレッドをクリックで押下扱いに
    '----------------------------------------------------------------------------------------------------
    Private Sub spdMaster_ButtonClicked(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.EditorNotifyEventArgs) Handles spdMaster.ButtonClicked
        ' A click on a button cell is counted as a data change: SetLineBackColor runs first, and
        ' then the form switches to Changed mode, just as a committed text edit does.
        Call SetLineBackColor()
        Call SubChangeMode(MyMode.Changed)
    End Sub
    '----------------------------------------------------------------------------------------------------
    '　@モジュール名　：スプレッド　ColumnWidthChanged()
    '　@処理名　　　　：カレントエディットの位置変更
    '----------------------------------------------------------------------------------------------------
    Private Sub spdMaster_ColumnWidthChanged(ByVal sender As System.Object, ByVal e As FarPoint.Win.Spread.ColumnWidthChangedEventArgs) Handles spdMaster.ColumnWidthChanged
        ' The editor is a separate control sitting on top of the cell, so any column resize has to
        ' move or resize it to match the new cell rectangle.
        Call ResizeEditor()
    End Sub
    '----------------------------------------------------------------------------------------------------
    '　@モジュール名　：スプレッド　RowHeightChanged()
    '　@処理名　　　　：カレントエディットの位置変更
    '----------------------------------------------------------------------------------------------------
    Private Sub spdMaster_RowHeightChanged(ByVal sender As System.Object, ByVal e As FarPoint.Win.Spread.RowHeightChangedEventArgs) Handles spdMaster.RowHeightChanged
        ' Same reason as the column-width handler: a new row height changes the cell rectangle the
        ' editor must cover.
        Call ResizeEditor()
    End Sub
    '----------------------------------------------------------------------------------------------------
    '　@モジュール名　：スプレッド　Enter()
    '　@処理名　　　　：カレントエディットフォーカスセット
    '----------------------------------------------------------------------------------------------------
    Private Sub spdMaster_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles spdMaster.Enter
        ' m_SpdMouseDownFlg tells a mouse entry apart from a keyboard entry. Focus is pushed into
        ' the overlay editor only when the flag is False and the editor is present, visible and
        ' enabled.
        If Me.m_SpdMouseDownFlg = False Then
            'キーによるスプレッドのフォーカスフォーカスセットならば
            'カレントエディットへのフォーカス
            If Not (m_curEditor Is Nothing) AndAlso m_curEditor.Visible = True AndAlso m_curEditor.Enabled = True Then
                ' Setting ActiveControl moves keyboard focus straight to the overlay editor, so
                ' the user can type without clicking the cell a second time.
                ActiveControl = m_curEditor
            End If
        End If
        'マウスダウンフラグクリア
        m_SpdMouseDownFlg = False

        '説明文表示
        Call ShowSetumei(m_curRow, m_curCol)
    End Sub
    '----------------------------------------------------------------------------------------------------
    '　@モジュール名　：スプレッド　EnterCell()
    '　@処理名　　　　：カレントエディット表示
    '----------------------------------------------------------------------------------------------------
    Private Sub spdMaster_EnterCell(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.EnterCellEventArgs) Handles spdMaster.EnterCell
        'マウスダウンフラグクリア
        m_SpdMouseDownFlg = False

        'エディット表示
        Call ShowEditor(e.Row, e.Column)
    End Sub
    '----------------------------------------------------------------------------------------------------
    '　@モジュール名　：スプレッドキー押下　KeyDown()
    '　@処理名　　　　：スプレッドマスターキー押下処理
    '----------------------------------------------------------------------------------------------------
    Private Sub spdMaster_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles spdMaster.KeyDown
        Call FncItiranKeyDown(sender, e)
    End Sub
    '----------------------------------------------------------------------------------------------------
    '　@モジュール名　：スプレッド　LeaveCell()
    '　@処理名　　　　：カレントエディット非表示
    '----------------------------------------------------------------------------------------------------
    Private Sub spdMaster_LeaveCell(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.LeaveCellEventArgs) Handles spdMaster.LeaveCell
        'マウスダウンフラグクリア
        m_SpdMouseDownFlg = False

        'エディット非表示
        Call HideEditor()
    End Sub
    '----------------------------------------------------------------------------------------------------
    '　@モジュール名　：スプレッド　LeftChange()
    '　@処理名　　　　：カレントエディットの位置変更
    '----------------------------------------------------------------------------------------------------
    Private Sub spdMaster_LeftChange(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.LeftChangeEventArgs) Handles spdMaster.LeftChange
        ' Frozen columns stay in place when the sheet scrolls sideways, so the editor is moved
        ' only when the current column is past them. For example, with FrozenColumnCount 2 and
        ' m_curCol 1, nothing happens.
        If Not (m_curEditor Is Nothing) AndAlso m_curCol >= spdMaster.ActiveSheet.FrozenColumnCount Then
            Call ResizeEditor()
        End If
    End Sub
    '----------------------------------------------------------------------------------------------------
    '　@モジュール名　：スプレッドマスター　MouseDown()
    '　@処理名　　　　：スプレッドマスターをマウス押下処理
    '----------------------------------------------------------------------------------------------------
    Private Sub spdMaster_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles spdMaster.MouseDown
        ' This flag is read and then cleared by the Enter, EnterCell and LeaveCell handlers.
        m_SpdMouseDownFlg = True
    End Sub
    '----------------------------------------------------------------------------------------------------
    '　@モジュール名　：スプレッド　TopChange()
    '　@処理名　　　　：カレントエディットの位置変更
    '----------------------------------------------------------------------------------------------------
    Private Sub spdMaster_TopChange(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.TopChangeEventArgs) Handles spdMaster.TopChange
        ' The vertical counterpart of LeftChange: an editor on a frozen row keeps its position, so
        ' only rows at or past FrozenRowCount are repositioned.
        If Not (m_curEditor Is Nothing) AndAlso m_curRow >= spdMaster.ActiveSheet.FrozenRowCount Then
            Call ResizeEditor()
        End If
    End Sub
#End Region
#End Region

#Region "一覧表示"
#Region "一覧参照処理"
    '----------------------------------------------------------------------------------------------------
    '　@機能　　　　　：一覧表示処理
    '----------------------------------------------------------------------------------------------------
    Private Function FncShowItiran(ByVal PI_Taisyo As enmTaisyo) As Integer

        ' Collects the text of any exception so that the Finally block can show it in a single
        ' message box.
        Dim ErrMsg As String = ""

        ' The function returns RTN_ERR unless the worker is started. A return of 0 only means the
        ' load has begun; the grid is filled later in RunWorkerCompleted.
        FncShowItiran = RTN_ERR

        Try
            'コンソール初期化
            lblSetumei.Text = ""

            ' The form stays disabled for the whole background load. RunWorkerCompleted re-enables
            ' it in its Finally block, and so does the Catch below if starting the load fails.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' The progress animation started here is stopped with EndDsp, either in
            ' RunWorkerCompleted or in the Catch below.
            Call Ani_ProgressRev1.StartDsp()

            'シート設定
            m_curSht = enmSht.Bnr

            '対象設定
            m_curTaisyo = PI_Taisyo

            '作成シートに切り替え
            spdMaster.ActiveSheetIndex = m_curSht

            ' Clearing the rows first keeps the previous target's list from showing while the new
            ' data loads.
            spdMaster.ActiveSheet.RowCount = 0

            ' Both m_curTaisyo and the active sheet must be set before this call, because DoWork
            ' and RunWorkerCompleted read them.
            Call bgWorkerHyoji.RunWorkerAsync()

            ' Reaching this line means the worker has been queued; failures during the load are
            ' reported through e.Result, not through this return value.
            Return 0

        Catch ex As Exception
            ' The message is built from the exception text plus the type and method name taken
            ' from the current stack frame.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
            ' If the worker never starts, RunWorkerCompleted will not run, so this handler has to
            ' undo the disabled form, the wait cursor and the progress animation itself.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Call Ani_ProgressRev1.EndDsp()
        Finally
            ' The Finally block shows the message whenever the Catch has filled ErrMsg.
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    '----------------------------------------------------------------------------------------------------
    '　@機能　　　　　：非同期ワークフォルトDoWorkイベント
    '----------------------------------------------------------------------------------------------------
    Private Sub bgWorkerHyoji_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerHyoji.DoWork

        ' ErrMsg is passed to each loader so that a loader can return its own error text, which
        ' the Finally block then shows.
        Dim ErrMsg As String

        Try
            '初期化
            ErrMsg = ""
            ' The result starts as RTN_ERR, so every Exit Sub after a failed load (a negative
            ' return) leaves the error value for RunWorkerCompleted to see.
            e.Result = RTN_ERR

            '抽出処理
            Select Case m_curTaisyo
                ' Numbered targets are mapped to their position in their group by taking the
                ' offset from the group's first member and adding 1. For example, the third member
                ' after TkBnr1 gives (TkBnr1+2) - TkBnr1 + 1 = 3.
                Case enmTaisyo.TkBnr1 To enmTaisyo.TkBnr5
                    If m_clsTkBnr.GetTokskBnr(m_curTaisyo - enmTaisyo.TkBnr1 + 1, m_bnrData, ErrMsg) < 0 Then
                        Exit Sub
                    End If

                ' The same offset rule applies to the SkBnr group, so SkBnr1 passes 1 and SkBnr5
                ' passes 5.
                Case enmTaisyo.SkBnr1 To enmTaisyo.SkBnr5
                    If m_clsSkBnr.GetSirskBnr(m_curTaisyo - enmTaisyo.SkBnr1 + 1, m_bnrData, ErrMsg) < 0 Then
                        Exit Sub
                    End If

                ' SoBnr, Tiku, Tani, Keisyo and MitTekiyo have no group number; each fills the
                ' shared m_bnrData list.
                Case enmTaisyo.SoBnr
                    If m_clsSoBnr.GetSoukoBnr(m_bnrData, ErrMsg) < 0 Then
                        Exit Sub
                    End If

                Case enmTaisyo.Tiku
                    If m_clsTiku.GetTiku(m_bnrData, ErrMsg) < 0 Then
                        Exit Sub
                    End If

                Case enmTaisyo.Tani
                    If m_clsTani.GetTani(m_bnrData, ErrMsg) < 0 Then
                        Exit Sub
                    End If

                Case enmTaisyo.Keisyo
                    If m_clsKeisyo.GetKeisyo(m_bnrData, ErrMsg) < 0 Then
                        Exit Sub
                    End If

                Case enmTaisyo.MitTekiyo
                    If m_clsMiTeki.GetMitTekiyo(m_bnrData, ErrMsg) < 0 Then
                        Exit Sub
                    End If
                Case enmTaisyo.Tekiyou
                    ' Tekiyou is the only target loaded into m_tekiyouData. RunWorkerCompleted
                    ' reads that list, not m_bnrData, for this target.
                    If m_clsTekiyou.GetTekiyou(m_tekiyouData, ErrMsg) < 0 Then
                        Exit Sub
                    End If
                ' This group runs to HnBnr6, one member more than the TkBnr and SkBnr groups; the
                ' offset rule is the same.
                Case enmTaisyo.HnBnr1 To enmTaisyo.HnBnr6
                    If m_clsHnBnr.GetHinBnr(m_curTaisyo - enmTaisyo.HnBnr1 + 1, m_bnrData, ErrMsg) < 0 Then
                        Exit Sub
                    End If
                Case enmTaisyo.Bikou
                    If m_clsBikou.GetBikou(m_bnrData, ErrMsg) < 0 Then
                        Exit Sub
                    End If

            End Select

            ' This line is reached when the selected loader did not return a negative value, and
            ' also for any target that matches no Case, which loads nothing.
            e.Result = RTN_OK


        Catch ex As Exception
            ' DoWork catches its own exceptions, so a failure here reaches RunWorkerCompleted as
            ' the RTN_ERR result set above.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            ' The message box is raised from inside DoWork, so a loader failure is shown from here
            ' and not from RunWorkerCompleted.
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
    '----------------------------------------------------------------------------------------------------
    '　@機能　　　　　：非同期ワークフォルトProgress
    '----------------------------------------------------------------------------------------------------
    Private Sub bgWorkerHyoji_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkerHyoji.ProgressChanged


    End Sub
    '----------------------------------------------------------------------------------------------------
    '　@機能　　　　　：非同期ワークフォルトCompletedイベント
    '----------------------------------------------------------------------------------------------------
    Private Sub bgWorkerHyoji_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerHyoji.RunWorkerCompleted

        ' The sheet is filled only here, after the worker has finished, so m_bnrData and
        ' m_tekiyouData are not read while DoWork may still be writing them.
        Dim ErrMsg As String

        Try
            '初期設定
            ErrMsg = ""

            '読込で異常があった場合
            If CInt(e.Result) < 0 Then
                ' A negative result marks a failed load: the form is put in InitErr mode and
                ' handed to FK01_FncToTopGamenEx. Exit Sub still runs the Finally block, which
                ' re-enables the form.
                Call SubChangeMode(MyMode.InitErr)
                Call FK01.FK01_FncToTopGamenEx(Me.Handle, ErrMsg)
                Exit Sub
            End If

            ' pnl1 is shown only when the load succeeded.
            pnl1.Visible = True

            'スプレッド列状況初期化
            m_chgCol = enmCol.HenkoFlg
            ' These fields record the column indexes that ShowEditor, CellUpdateFromEditor and the
            ' initial cell selection below use.
            m_delCol = enmCol.DelBtn
            m_cdCol = enmCol.Cd
            m_nmCol = enmCol.Nm
            m_nm2Col = enmCol.Nm2
            m_trkCol = enmCol.TrkYmd

            ' When the user has none of the display, edit or delete rights, the data is not copied
            ' into the sheet. The empty trailing row and Init mode below are still applied.
            If m_kengenHyj = False And m_kengenEdt = False And m_kengenDel = False Then
                MessageBox.Show("権限がないのでデータを表示できません", "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else

                '検索用コントロール制限
                Select Case m_curTaisyo
                    ' MaxLength values limit typing in the overlay editors to each target's field
                    ' sizes. For example, a grouped target allows 4 code characters and 20 name
                    ' characters.
                    Case enmTaisyo.TkBnr1 To enmTaisyo.TkBnr5
                        txtItiranCd.MaxLength = 4
                        txtItiranNm.MaxLength = 20
                        spdMaster.ActiveSheet.Columns(4).Visible = False
                    Case enmTaisyo.SkBnr1 To enmTaisyo.SkBnr5
                        txtItiranCd.MaxLength = 4
                        txtItiranNm.MaxLength = 20
                        spdMaster.ActiveSheet.Columns(4).Visible = False
                    Case enmTaisyo.HnBnr1 To enmTaisyo.HnBnr6
                        txtItiranCd.MaxLength = 4
                        txtItiranNm.MaxLength = 20
                        spdMaster.ActiveSheet.Columns(4).Visible = False
                    Case enmTaisyo.SoBnr
                        txtItiranCd.MaxLength = 4
                        txtItiranNm.MaxLength = 10
                        spdMaster.ActiveSheet.Columns(4).Visible = False
                    Case enmTaisyo.Tiku
                        txtItiranCd.MaxLength = 4
                        txtItiranNm.MaxLength = 10
                        spdMaster.ActiveSheet.Columns(4).Visible = False
                    Case enmTaisyo.Tani
                        txtItiranCd.MaxLength = 3
                        txtItiranNm.MaxLength = 4
                        spdMaster.ActiveSheet.Columns(4).Visible = False
                    Case enmTaisyo.Keisyo
                        txtItiranCd.MaxLength = 3
                        txtItiranNm.MaxLength = 4
                        spdMaster.ActiveSheet.Columns(4).Visible = False
                    Case enmTaisyo.MitTekiyo
                        txtItiranCd.MaxLength = 3
                        txtItiranNm.MaxLength = 32
                        spdMaster.ActiveSheet.Columns(4).Visible = False
                    ' Tekiyou and Bikou are the only targets that show column index 4 and set
                    ' limits and IME mode on the second name editor.
                    Case enmTaisyo.Tekiyou
                        txtItiranCd.MaxLength = 7
                        txtItiranNm.MaxLength = 20
                        txtItiranNm2.MaxLength = 20
                        With txtItiranNm2
                            '文字入力制限
                            .Format = ""        '半角スペースからも入力させる
                            ' Second name input is opened in Hiragana IME mode.
                            .ImeMode = ImeMode.Hiragana
                        End With
                        spdMaster.ActiveSheet.Columns(4).Visible = True
                    Case enmTaisyo.Bikou
                        txtItiranCd.MaxLength = 4
                        txtItiranNm.MaxLength = 20
                        txtItiranNm2.MaxLength = 20
                        With txtItiranNm2
                            '文字入力制限
                            .Format = ""        '半角スペースからも入力させる
                            .ImeMode = ImeMode.Hiragana
                        End With
                        spdMaster.ActiveSheet.Columns(4).Visible = True
                End Select

                ' Every branch below sets 9 columns. The RowCount comes from m_tekiyouData for
                ' Tekiyou and from m_bnrData for all other targets.
                With spdMaster.ActiveSheet

                    ' For Tekiyou, column 4 is shown with the label 名称２, and both name columns get
                    ' width 160.
                    If m_curTaisyo = enmTaisyo.Tekiyou Then
                        ' Nine columns are used for every target, because the fill loops below
                        ' write up to enmCol.Cnter.
                        .ColumnCount = 9
                        .Columns(4).Visible = True
                        .Columns(4).Label = "名称２"
                        .RowCount = m_tekiyouData.Count

                        .Columns(enmCol.Nm).Width = 160
                        .Columns(enmCol.Nm2).Width = 160

                    ElseIf m_curTaisyo = enmTaisyo.Bikou Then
                        .ColumnCount = 9
                        .Columns(4).Visible = True
                        .Columns(4).Label = "名称２"
                        ' Bikou is set up the same way as Tekiyou but takes its row count from
                        ' m_bnrData.
                        .RowCount = m_bnrData.Count

                        .Columns(enmCol.Nm).Width = 160
                        .Columns(enmCol.Nm2).Width = 160

                    Else


                        .ColumnCount = 9
                        .RowCount = m_bnrData.Count

                        ' The widths are checked in order. Tani and Keisyo get 55. Any other
                        ' target whose enum value lies between TkBnr1 and HnBnr6 gets 160.
                        ' MitTekiyo gets 320 if it falls outside that range, and the rest get 95.
                        If m_curTaisyo = enmTaisyo.Tani Or m_curTaisyo = enmTaisyo.Keisyo Then
                            .Columns(enmCol.Nm).Width = 55
                        ElseIf m_curTaisyo >= enmTaisyo.TkBnr1 And m_curTaisyo <= enmTaisyo.HnBnr6 Then
                            .Columns(enmCol.Nm).Width = 160
                        ElseIf m_curTaisyo = enmTaisyo.MitTekiyo Then
                            .Columns(enmCol.Nm).Width = 320
                        Else
                            .Columns(enmCol.Nm).Width = 95
                        End If
                    End If

                    ' Styles and values are applied only when there are data rows; an empty list
                    ' goes straight to the empty-row step below.
                    If .RowCount <> 0 Then
                        ' The delete column gets the checkbox style for every data row.
                        .Cells(0, enmCol.DelBtn, .RowCount - 1, enmCol.DelBtn).StyleName = C_STYLENAME_DELCHK
                        .Cells(0, enmCol.Cd, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                        ' This is set after the text range, which spans enmCol.Cd to the last column,
                        ' so that the counter column ends up with the integer style.
                        .Cells(0, enmCol.Cnter, .RowCount - 1, enmCol.Cnter).StyleName = C_STYLENAME_INTEGER
                        ' Each loop writes one record per row at the same index, so row n of the
                        ' sheet matches item n of the source list.
                        Dim iRow As Integer
                        Select Case m_curTaisyo
                            Case enmTaisyo.Tekiyou
                                ' Only Tekiyou reads NM1 as its name field; the m_bnrData targets
                                ' read NM.
                                For iRow = 0 To m_tekiyouData.Count - 1
                                    .SetValue(iRow, enmCol.Cd, m_tekiyouData.Item(iRow).CD)
                                    .SetValue(iRow, enmCol.Nm, m_tekiyouData.Item(iRow).NM1)
                                    .SetValue(iRow, enmCol.Nm2, m_tekiyouData.Item(iRow).NM2)
                                    .SetValue(iRow, enmCol.TrkYmd, m_tekiyouData.Item(iRow).TRK_YMD)
                                    .SetValue(iRow, enmCol.MntYmd, m_tekiyouData.Item(iRow).MNT_YMD)
                                    .SetValue(iRow, enmCol.InpmanRm, m_tekiyouData.Item(iRow).INPMAN_RM)
                                    .SetValue(iRow, enmCol.Cnter, m_tekiyouData.Item(iRow).CNTER)
                                Next
                            Case enmTaisyo.Bikou
                                ' Bikou fills Nm2 from m_bnrData, and it is the only m_bnrData
                                ' target that does.
                                For iRow = 0 To m_bnrData.Count - 1
                                    .SetValue(iRow, enmCol.Cd, m_bnrData.Item(iRow).CD)
                                    .SetValue(iRow, enmCol.Nm, m_bnrData.Item(iRow).NM)
                                    .SetValue(iRow, enmCol.Nm2, m_bnrData.Item(iRow).NM2)
                                    .SetValue(iRow, enmCol.TrkYmd, m_bnrData.Item(iRow).TRK_YMD)
                                    .SetValue(iRow, enmCol.MntYmd, m_bnrData.Item(iRow).MNT_YMD)
                                    .SetValue(iRow, enmCol.InpmanRm, m_bnrData.Item(iRow).INPMAN_RM)
                                    .SetValue(iRow, enmCol.Cnter, m_bnrData.Item(iRow).CNTER)
                                Next
                            Case Else
                                ' These targets have no second name, so enmCol.Nm2 is left empty.
                                For iRow = 0 To m_bnrData.Count - 1
                                    .SetValue(iRow, enmCol.Cd, m_bnrData.Item(iRow).CD)
                                    .SetValue(iRow, enmCol.Nm, m_bnrData.Item(iRow).NM)
                                    .SetValue(iRow, enmCol.TrkYmd, m_bnrData.Item(iRow).TRK_YMD)
                                    .SetValue(iRow, enmCol.MntYmd, m_bnrData.Item(iRow).MNT_YMD)
                                    .SetValue(iRow, enmCol.InpmanRm, m_bnrData.Item(iRow).INPMAN_RM)
                                    .SetValue(iRow, enmCol.Cnter, m_bnrData.Item(iRow).CNTER)
                                Next
                        End Select

                        ' Cell locking is applied across every loaded row. If it fails, the sub
                        ' exits, and the Finally block shows any text SetSpdCellLock put in
                        ' ErrMsg.
                        If SetSpdCellLock(0, .RowCount - 1, ErrMsg) < RTN_OK Then
                            Exit Sub
                        End If
                    End If

                End With
            End If


            '一覧末尾に空行を追加
            If SpdAddRow() < RTN_OK Then
                Exit Sub
            End If

            ' The check runs after SpdAddRow, so it also covers a list that has only the added
            ' empty row.
            If spdMaster.ActiveSheet.RowCount > 0 Then
                '先頭行にもどる
                spdMaster.ActiveSheet.SetActiveCell(0, m_nmCol)
                ' The sheet first scrolls to the top-left corner through the name column. It then
                ' selects the delete column with Nearest, so that the final selection does not
                ' scroll the view away from the origin.
                spdMaster.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
                spdMaster.ActiveSheet.SetActiveCell(0, m_delCol)
                spdMaster.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)

                '削除チェックボックス上にはエディット表示
                Call ShowEditor(0, m_delCol)
                ' ShowEditor records row 0 and the delete column as the current cell. SetEditor
                ' assigns no editor for that column, so ShowEditor's Finally block gives focus to
                ' the spread.
                Call ShowSetumei(0, m_delCol)
            End If

            '初期モードに変更
            Call SubChangeMode(MyMode.Init)


        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            ' This Finally block runs on every path, including the early Exit Sub lines, so the
            ' form is always re-enabled and the animation stopped once the worker completes.
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            Call Ani_ProgressRev1.EndDsp()

            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
#End Region

#Region "表示設定"
    '----------------------------------------------------------------------------------------------------
    '　@機能　　　　　：カレントエディット表示
    '----------------------------------------------------------------------------------------------------
    Private Sub ShowEditor(ByVal PI_Row As Integer, ByVal PI_Col As Integer)

        ' ShowEditor is the single place that makes a cell current and lays the overlay editor
        ' over it; EnterCell and ResizeEditor both call it.
        Dim ErrMsg As String

        Try
            ErrMsg = ""

            '範囲チェック
            If PI_Row < 0 Or spdMaster.ActiveSheet.RowCount <= PI_Row Or _
               PI_Col < 0 Or spdMaster.ActiveSheet.ColumnCount <= PI_Col Then
                ' An out-of-range row or column leaves everything unchanged. The Finally block
                ' still moves focus to m_curEditor, or to the spread when there is no editor.
                Exit Sub
            End If

            '説明文一新
            If Not (m_curCol = PI_Col And m_curRow = PI_Row) Then
                ' The explanation text is refreshed only when the target cell differs from the one
                ' already recorded, so re-showing the same cell does not redraw it.
                m_curCol = PI_Col
                m_curRow = PI_Row
                Call ShowSetumei(PI_Row, PI_Col)
            End If

            ' The editor reference is cleared before any permission check, so every early exit
            ' below leaves no editor and the Finally block focuses the spread.
            m_curEditor = Nothing

            ' The spread's own active cell is kept in step with m_curRow and m_curCol, and
            ' scrolled into view if it is off screen.
            spdMaster.ActiveSheet.SetActiveCell(PI_Row, PI_Col)
            spdMaster.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)

            '行モードによる表示制限
            With spdMaster.ActiveSheet
                ' A row whose registration-date column (m_trkCol) is empty is treated as a new
                ' row; any row with text there is an existing record.
                If .Cells(PI_Row, m_trkCol).Text = "" Then
                    '追加行なら
                    If m_kengenAdd = False Then
                        ' New rows can be edited only with the add right.
                        Exit Sub        '権限なしなら対象外
                    End If
                Else
                    ' Existing rows need the edit right. Even with that right, the code column of
                    ' an existing row gets no editor, so a saved code cannot be changed here.
                    If m_kengenEdt = False Then
                        '編集行で権限なしなら対象外
                        Exit Sub
                    Else
                        If PI_Col = m_cdCol Then
                            '表示時のみ
                            Exit Sub        '編集行のコード列は対象外
                        End If
                    End If
                End If
            End With

            ' SetEditor decides from the cell's editability and column which control, if any,
            ' becomes m_curEditor.
            Call SetEditor()

            ' Columns with no editor, such as the delete and date columns, stop here, and the
            ' Finally block focuses the spread.
            If m_curEditor Is Nothing Then Exit Sub

            ' Text editors are preloaded with the cell text. A combo box keeps its own selection,
            ' and CellUpdateFromEditor later compares it by Tag.
            If TypeOf m_curEditor Is GrapeCity.Win.Editors.GcComboBox = False Then
                '任意のフィールドを表示
                m_curEditor.Text = spdMaster.ActiveSheet.Cells(PI_Row, PI_Col).Text
            End If

            ' The editor is inset 2 pixels on each side. For example, a cell at Left 100, Top 40,
            ' 80 wide and 20 high gives an editor at 102, 42 that is 76 by 16.
            With SpdComm.GetCellRectangle(spdMaster, spdMaster.ActiveSheet, PI_Row, PI_Col)
                m_curEditor.Top = .Top + 2
                m_curEditor.Left = .Left + 2
                m_curEditor.Width = .Width - 4
                m_curEditor.Height = .Height - 4
            End With

            m_curEditor.BringToFront()
            m_curEditor.Show()

            ' Focus goes to the editor so that typing starts in it immediately.
            ActiveControl = m_curEditor

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' The Finally block runs even after an error or an early exit, so focus always ends on
            ' the editor when one exists and on the spread otherwise.
            If Not (m_curEditor Is Nothing) Then
                ActiveControl = m_curEditor
            Else
                ActiveControl = spdMaster
            End If
        End Try

    End Sub
    '----------------------------------------------------------------------------------------------------
    '　@機能　　　　　：カレントエディットサイズ制御
    '----------------------------------------------------------------------------------------------------
    Private Sub ResizeEditor()

        ' The rectangle of the current cell is looked up again after each resize or scroll, so the
        ' editor can follow it.
        With SpdComm.GetCellRectangle(spdMaster, spdMaster.ActiveSheet, m_curRow, m_curCol)
            ' A left or top edge at or below 0 is treated as the cell being scrolled out of view.
            ' HideEditor then commits any typed text and removes the editor.
            If .Left <= 0 Or .Top <= 0 Then
                Call HideEditor()
            Else
                ' If the editor was removed by an earlier scroll, ShowEditor rebuilds it once the
                ' cell comes back into view. It also re-runs the permission checks.
                If m_curEditor Is Nothing Then
                    Call ShowEditor(m_curRow, m_curCol)
                Else
                    ' These lines apply the same 2-pixel inset as ShowEditor, so a resized cell
                    ' keeps an editor of matching size.
                    m_curEditor.Top = .Top + 2
                    m_curEditor.Left = .Left + 2
                    m_curEditor.Width = .Width - 4
                    m_curEditor.Height = .Height - 4
                End If
            End If
        End With

    End Sub
    '----------------------------------------------------------------------------------------------------
    '　@機能　　　　　：カレントエディットオブジェクト情報保存
    '----------------------------------------------------------------------------------------------------
    Private Sub SetEditor()

        ' SetEditor reads m_curRow and m_curCol, so ShowEditor must set them before calling it.
        Dim EditAble As Boolean

        'セルが編集可能かを見る
        With spdMaster
            ' Locked cells, as set through SetSpdCellLock, get no editor at all, whatever their
            ' column.
            EditAble = SpdComm.GetCellState_Editable(.ActiveSheet, m_curRow, m_curCol)
        End With


        ' A non-editable cell always ends with m_curEditor set to Nothing.
        If EditAble = False Then
            m_curEditor = Nothing
        Else

            Select Case m_curCol
                Case enmCol.Cd   'コード
                    '追加の場合のみ
                    If spdMaster.ActiveSheet.Cells(m_curRow, enmCol.TrkYmd).Text = "" Then

                        ' A code editor is given only while the row's registration date is empty,
                        ' which matches the new-row rule in ShowEditor.
                        m_curEditor = txtItiranCd
                    Else
                        m_curEditor = Nothing
                    End If

                Case enmCol.Nm   '名称
                    '文字入力制限
                    txtItiranNm.ImeMode = ImeMode.Hiragana
                    ' The IME mode is reset to Hiragana every time a name cell is entered.
                    m_curEditor = txtItiranNm

                ' Nm2 gets its own editor and IME setting; its visibility and length limit are set
                ' per target in RunWorkerCompleted.
                Case enmCol.Nm2
                    txtItiranNm2.ImeMode = ImeMode.Hiragana
                    m_curEditor = txtItiranNm2

                ' All other columns, including the delete checkbox, the dates and the counter,
                ' have no overlay editor.
                Case Else
                    m_curEditor = Nothing
            End Select

        End If

    End Sub
    '----------------------------------------------------------------------------------------------------
    '　@機能　　　　　：カレントエディット非表示
    '　@引数　　　　　：PI_SpdFocus = スプレッドにフォーカスセット
    '----------------------------------------------------------------------------------------------------
    Private Sub HideEditor(Optional ByVal PI_SpdFocus As Boolean = True)

        ' HideEditor is called on LeaveCell and when the current cell scrolls out of view, so
        ' every cell change first commits the editor's text to the sheet.
        Dim ErrMsg As String

        Try
            ErrMsg = ""

            ' With no editor, there is nothing to commit, and focus is left as it is.
            If m_curEditor Is Nothing Then Exit Sub

            'カレントエディットデータをスプレッドにコピー
            Call CellUpdateFromEditor()

            'エディットから抜けるためのフォーカスセット
            ActiveControl = spdMaster

            ' Focus is moved to the spread before the editor is hidden, so the hidden control is
            ' no longer the focused one.
            m_curEditor.Hide()

            ' Callers can pass False to skip the final focus move.
            If PI_SpdFocus = True Then
                ActiveControl = spdMaster
            End If


            ' Clearing the reference marks that no cell is being edited; ResizeEditor then uses
            ' ShowEditor to rebuild an editor when needed.
            m_curEditor = Nothing

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
    '----------------------------------------------------------------------------------------------------
    '　@機能　　　　　：カレントエディットデータをスプレッドにコピー
    '----------------------------------------------------------------------------------------------------
    Private Sub CellUpdateFromEditor()

        ' The editor's value is copied into the current cell, and the row is marked as changed
        ' only when that value differs from the cell.
        Dim ErrMsg As String
        Dim Modifyed As Boolean

        Try
            ErrMsg = ""
            ' Modifyed stays False unless a difference is found, so leaving a cell without
            ' changing it does not mark the row.
            Modifyed = False

            ' Without an editor, nothing is committed.
            If m_curEditor Is Nothing Then Exit Sub

            '一旦コンボボックスをActiveControlに
            ActiveControl = txtDummy
            '再セット
            ActiveControl = m_curEditor

            ' Focus is moved to txtDummy and back to the editor before the value is read, so the
            ' editor goes through a leave and re-enter first.
            With spdMaster.ActiveSheet
                ' A combo editor writes two cells: its text into the current column and its
                ' selected item's Tag into the column just to the left. The comparison is made on
                ' that left cell.
                If TypeOf m_curEditor Is GcComboBox Then
                    Dim cmbEditor As GcComboBox = CType(m_curEditor, GcComboBox)
                    '任意のフィールドを更新
                    If .Cells(m_curRow, m_curCol - 1).Text <> CStr(cmbEditor.SelectedItem.Tag) Then
                        ' For example, if the left cell holds 01 and the chosen item's Tag is 02,
                        ' both cells are rewritten and the row counts as changed.
                        Modifyed = True
                        .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                        .Cells(m_curRow, m_curCol - 1).Text = CStr(cmbEditor.SelectedItem.Tag)
                    End If
                Else

                    ' Both sides are trimmed before comparing, so a difference only in leading or
                    ' trailing spaces does not count as an edit. The trimmed text is what gets
                    ' stored.
                    If Trim(.Cells(m_curRow, m_curCol).Text) <> Trim(m_curEditor.Text) Then
                        Modifyed = True

                        ' 任意フィールドを更新
                        .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                    End If
                End If

                ' A changed row gets 1 in the change-flag column and the changed-row colour on its
                ' row header.
                If Modifyed = True Then

                    '行に対する処理をセットする（マスタデータが変更される行に対して実行する)
                    .Cells(m_curRow, m_chgCol).Value = "1"

                    '行の色を変える
                    .RowHeader.Rows(m_curRow).BackColor = FK01.gcolorChangeRow

                    '最終行なら空行追加
                    If m_curRow = .RowCount - 1 Then
                        ' Editing the last row, which is the empty row added after the list,
                        ' appends a new empty row, so one blank row always stays at the end for
                        ' further input.
                        If SpdAddRow() < RTN_OK Then
                            Exit Sub
                        End If
                    End If

                    'データ変更ありのモードに
                    Call SubChangeMode(MyMode.Changed)
                End If
            End With

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
#End Region
#End Region


End Class
