' Drives a grid in which each record spans two sheet rows, plus the form's mode switching,
' function keys and combo and shortcut setup. Setup needs an order: SetSpdInfo fills m_SpdInfo
' with each field's column (Retu) and row (Dan); SpdInitialize sizes the first sheet from those
' counts; and SpdCopySheet serializes that sheet into four more tabs, so it must come last. A
' single floating editor follows the active cell: EnterCell shows it, LeaveCell hides it, and
' scroll events resize it. m_SpdMouseDownFlg, set on MouseDown, tells spd1_Enter whether to pass
' focus to that editor. SubChangeMode records m_Mode, which SubF5Syori reads, and the setup
' functions return 0 on success or -255 with PO_ErrMsg filled.
Partial Public Class AccountItemForm
    Inherits FRM_COM01_001


#Region "定数宣言"

    'スプレッドに使用するスタイル名

#End Region

#Region "変数宣言"
#End Region

    ''' <summary>
    ''' スプレッドのボタン押下時処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub spd1_ButtonClicked(sender As Object, e As FarPoint.Win.Spread.EditorNotifyEventArgs) Handles SpreadControl.ButtonClicked
        Dim lc_ItemIdx As Integer
        Dim lc_LineIdx As Integer
        ' Converts the clicked physical row and column into a field index and a data line index
        ' from the layout in m_SpdInfo; only a click that lands on the DelChk field goes further.
        SpdComm2.GetSpdFldIdx(m_SpdInfo, e.Row, e.Column, lc_ItemIdx, lc_LineIdx)

        If lc_ItemIdx = FieldId.DelChk Then
            ' The active sheet is passed because each tab holds its own copy of the layout built
            ' by SpdCopySheet.
            SpdInput_On_DelChk(SpreadControl.ActiveSheet, lc_LineIdx)
        End If

    End Sub

    ''' <summary>
    ''' スプレッドのクリック時処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub spd1_CellClick(sender As Object, e As FarPoint.Win.Spread.CellClickEventArgs) Handles SpreadControl.CellClick
        ' Stays empty unless something fails, and the Finally block shows a message box only when
        ' it is non-empty.
        Dim lc_ErrMsg As String = ""

        Try
            'スプレッドの行をクリックしたときの処理
            If e.RowHeader = True Then
                'マウスの右クリック時（管理権限がある場合のみ）
                If e.Button = MouseButtons.Right AndAlso m_GamenKyoka.EditValue Then
                    ' Exit Sub inside Try still runs Finally, so an error returned by
                    ' ChangeMenuEnabled is shown and the menu is not opened; on success the editor
                    ' has already been moved to the clicked record.
                    If ChangeMenuEnabled(e.Row, lc_ErrMsg) <> 0 Then
                        Exit Sub
                    End If
                    'メニュー表示
                    mnuSpd.Show(SpreadControl, e.X, e.Y)
                End If
            End If

        Catch ex As Exception
            ' Frame 0 of a stack trace taken inside the Catch block is the current method, so the
            ' message ends with this form's type name and the method name; every Catch in this
            ' class builds its message this way.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            lc_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If lc_ErrMsg <> "" Then
                MessageBox.Show(lc_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' スプレッドのフォーカスイベント時処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>
    ''' スプレッド内の操作でビューが移動したフォーカスをエディタへ移す
    ''' </remarks>
    Private Sub spd1_Enter(sender As Object, e As System.EventArgs) Handles SpreadControl.Enter
        ' The flag is True only when a MouseDown on the grid came before this Enter; in that case
        ' focus stays where the click put it instead of jumping to the editor.
        If m_SpdMouseDownFlg = False Then
            If m_curEditor IsNot Nothing AndAlso m_curEditor.Visible AndAlso m_curEditor.Enabled Then
                ' Focus is handed over only to an editor that exists, is shown and is enabled.
                m_curEditor.Focus()
            End If
        End If
        ' Cleared on every Enter so that a later entry without a mouse click redirects focus
        ' again.
        m_SpdMouseDownFlg = False
    End Sub

    ''' <summary>
    ''' セルのフォーカスイベント時処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub spd1_EnterCell(sender As Object, e As FarPoint.Win.Spread.EnterCellEventArgs) Handles SpreadControl.EnterCell
        ' Changing cells ends any pending mouse-down state, so the next Enter is treated as one
        ' without a click.
        m_SpdMouseDownFlg = False

        ' Places the editor over the newly entered cell; spd1_LeaveCell hides it again when the
        ' cell is left.
        ShowEditor(e.Row, e.Column, True)
    End Sub

    '============================================================================================
    'スプレッドのキーダウン時の処理
    '============================================================================================
    Private Sub spd1_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles SpreadControl.KeyDown
        ' All key handling for the grid is delegated to FncItiranKeyDown with the same sender and
        ' arguments.
        FncItiranKeyDown(sender, e)
    End Sub

    ''' <summary>
    ''' スプレッドからフォーカスアウト時イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub spd1_LeaveCell(sender As Object, e As FarPoint.Win.Spread.LeaveCellEventArgs) Handles SpreadControl.LeaveCell
        m_SpdMouseDownFlg = False
        ' Hides the editor before the active cell moves; spd1_EnterCell shows it again at the new
        ' position.
        HideEditor(True)
    End Sub

    ''' <summary>
    ''' スプレッドの水平スクロール開始時イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub spd1_LeftChange(sender As Object, e As FarPoint.Win.Spread.LeftChangeEventArgs) Handles SpreadControl.LeftChange
        'エディタと選択データセルの列が異なる（つまり、スクロールにより移動した可能性がある場合）はエディタのリサイズを行う
        If m_curEditor IsNot Nothing AndAlso m_curCol >= SpreadControl.ActiveSheet.FrozenColumnCount Then
            ' Frozen columns do not move on horizontal scroll, so the editor is repositioned only
            ' when its column is at or past FrozenColumnCount.
            ResizeEditor()
        End If
    End Sub

    ''' <summary>
    ''' マウスのボタン押下時イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub spd1_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles SpreadControl.MouseDown
        ' Read and cleared by spd1_Enter to tell a mouse click apart from other ways of entering
        ' the grid.
        m_SpdMouseDownFlg = True
    End Sub

    ''' <summary>
    ''' スプレッドの垂直スクロール開始時イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub spd1_TopChange(sender As Object, e As FarPoint.Win.Spread.TopChangeEventArgs) Handles SpreadControl.TopChange
        'エディタと選択データセルの行が異なる（つまり、スクロールにより移動した可能性がある場合）はエディタのリサイズを行う
        If m_curEditor IsNot Nothing AndAlso m_curRow >= SpreadControl.ActiveSheet.FrozenRowCount Then
            ' Frozen rows stay in place on vertical scroll, so only an editor on a row at or past
            ' FrozenRowCount needs resizing.
            ResizeEditor()
        End If
    End Sub

    ''' <summary>
    ''' スプレッド外クリック時処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub pnlBd_Spd_Leave(sender As Object, e As EventArgs) Handles pnlKmk.Leave

    End Sub

    Private Sub mnuHint_Click(sender As Object, e As EventArgs) Handles mnuHint.Click
        ' Shows fixed help text about editing rows and switching category tabs; nothing in it
        ' depends on the grid's state.
        MessageBox.Show(
        "【科目情報の編集】" & vbCrLf &
        "  ・仕訳科目の編集を行うには、各行の編集ボタンを押して個別設定画面" & vbCrLf &
        "  　で入力を行います。" & vbCrLf &
        vbCrLf &
        "【伝票分類の切り替え表示】" & vbCrLf &
        "  ・明細部では伝票分類別に仕訳科目の情報を表示しています。" & vbCrLf &
        "  　列ヘッダの上にあるタブをクリックすることで表示対象の伝票分類を" & vbCrLf &
        "  　切り替えます。" & vbCrLf &
        "  　ショートカットキーはCtrl＋PageUp/PageDownです。",
        "明細の入力ヒント",
        MessageBoxButtons.OK,
        MessageBoxIcon.None
        )
    End Sub

    ''' <summary>
    ''' F5キー押下処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF5Syori()
        ' The log entry is written before the mode check, so pressing F5 in any mode is logged
        ' together with the current text of cboTenkiKbn.
        FK01.FK01_WriteOpeLog("更新", "転記種類: " & cboTenkiKbn.Text)

        ' Only DataInp mode, set by SubChangeMode, triggers an update; in any other mode F5 does
        ' nothing beyond the log entry.
        Select Case m_Mode
            Case MyMode.DataInp
                SubDataUpdate()
        End Select

    End Sub

    ''' <summary>
    ''' F6キー押下処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF6Syori()
        SubModeInit()
    End Sub

    ''' <summary>
    ''' F7キー押下処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF7Syori()

    End Sub

    ''' <summary>
    ''' F8キー押下処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF8Syori()  '該当なし
    End Sub

    ''' <summary>
    ''' F9キー押下処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF9Syori()

    End Sub

    ''' <summary>
    ''' F10キー押下処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF10Syori()

    End Sub

    ''' <summary>
    ''' F11キー押下処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF11Syori()
    End Sub

    ''' <summary>
    ''' 通常コントロールの入力文字数設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetNrmCtlMaxLength()

    End Sub

    ''' <summary>
    ''' 通常コントロールの入力文字種設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetNrmCtlCharSetting()

    End Sub

    ''' <summary>
    ''' スプレッドのスタイル登録処理
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0=正常終了  0以外=異常終了</returns>
    ''' <remarks></remarks>
    Private Function SpdMakeNamedStyle(ByRef PO_ErrMsg As String) As Integer

        'スプレッドのスタイル名定義
        SpdMakeNamedStyle = -255                    '戻り値にデフォルトをセット
        ' Each AddNamedStyle call returns non-zero on failure and fills PO_ErrMsg itself; Exit
        ' Function then keeps the -255 default as the result, and the styles after it are not
        ' registered.
        Try
            PO_ErrMsg = ""

            'スプレッドのスタイル設定
            If SpdComm.AddNamedStyle_CheckBox(SpreadControl, C_STYLENAME_CHK, PO_ErrMsg, False, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then Exit Function
            ' The three text styles differ only in horizontal alignment: left, center and right.
            If SpdComm.AddNamedStyle_Text(SpreadControl, C_STYLENAME_TEXT, PO_ErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then Exit Function      'テキスト（左寄せ）
            If SpdComm.AddNamedStyle_Text(SpreadControl, C_STYLENAME_TEXT_MID, PO_ErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then Exit Function 'テキスト（中央）
            If SpdComm.AddNamedStyle_Text(SpreadControl, C_STYLENAME_TEXT_RIGHT, PO_ErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then Exit Function 'テキスト（右寄せ）
            If SpdComm.AddNamedStyle_DateTime(SpreadControl, C_STYLENAME_YMD, PO_ErrMsg, FarPoint.Win.Spread.CellType.DateTimeFormat.LongDate, True, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then Exit Function
            ' The amount style allows values up to eleven digits on either side of zero and the
            ' integer style up to nine; C_STYLENAME_INTEGER is the style that SetSpdInfo gives to
            ' the hidden field 15.
            If SpdComm.AddNamedStyle_Currency(SpreadControl, C_STYLENAME_KIN, 0, -99999999999, 99999999999, True, PO_ErrMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes) <> 0 Then Exit Function '金額
            If SpdComm.AddNamedStyle_Currency(SpreadControl, C_STYLENAME_INTEGER, 0, -999999999, 999999999, False, PO_ErrMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes) <> 0 Then Exit Function
            ' Reached only when every style above was registered.
            SpdMakeNamedStyle = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' スプレッドの項目設定
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0=正常終了  0以外=異常終了</returns>
    ''' <remarks></remarks>
    Private Function SetSpdInfo(ByRef PO_ErrMsg As String) As Integer

        ' スプレッドの項目設定
        '*  段数・行数

        SetSpdInfo = -255                       '戻り値にデフォルトをセット
        Try
            PO_ErrMsg = ""

            'スプレッドに項目を設定する
            With m_SpdInfo

                ' Each record takes two sheet rows, and a field's Dan picks one of them;
                ' ChangeMenuEnabled uses this count to find the first row of a record.
                .DanSuu = 2                                     ' 段数
                ' Both column counts start at zero, and the two loops below grow them to the
                ' widest column used.
                .ColCnt_Dsp = 0                                 ' 表示列数／行　※0は自動計算用
                .ColCnt_All = 0                                 ' 総列数／行　　※0は自動計算用
                ' Fields 0 to 14 are displayed and field 15 is not, matching the ranges of the two
                ' loops below.
                .FldCnt_Dsp = 15 '表示項目数
                .FldCnt_All = 16 '総項目数

                ' フィールド情報配列の項目数を再定義する
                ReDim .Fld(0 To .FldCnt_All - 1)

                .BlankCellStyleNm = C_STYLENAME_TEXT            ' 空行セルに使用するスタイル名
                .BlankCellValue = ""

                Dim lc_FldIdx As Integer

                '項目情報を設定
                For lc_FldIdx = 0 To 14
                    With m_SpdInfo.Fld(lc_FldIdx)
                        ' Initialize runs first, so any property not set here, such as ColSpan,
                        ' which is read further down, keeps its initialized value.
                        .Initialize()
                        ' The field name is the FieldId member name for this index, so the enum's
                        ' numbering must match the array positions.
                        .Nm = CType(lc_FldIdx, AccountItemForm.FieldId).ToString
                        .IsDisp = True
                        .IsSkip = False
                        .CanEditAsNewRow = False
                        ' Fields pair up in columns, one per Dan; for example EdtBtn sits on Dan 0
                        ' and DelChk on Dan 1 of column 2, and KARI_KMK and KASI_KMK fill only Dan
                        ' 1 of their columns.
                        Select Case lc_FldIdx
                            Case FieldId.DENKU_CD
                                .Retu = 0
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_TEXT_MID
                                .ValueAsNewRow = ""
                            Case FieldId.DENKU_RM
                                .Retu = 0
                                .Dan = 1
                                .CellStyleNm = C_STYLENAME_TEXT_MID
                                .ValueAsNewRow = ""
                            Case FieldId.GENKAKE_FL_NM
                                .Retu = 1
                                .Dan = 0
                                ' GENKAKE_FL_NM covers both rows of column 1, so no other field may use
                                ' Retu 1.
                                .RowSpan = 2
                                .CellStyleNm = C_STYLENAME_TEXT_MID
                                .ValueAsNewRow = ""
                            Case FieldId.EdtBtn
                                .Retu = 2
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_TEXT_MID
                                .ValueAsNewRow = ""
                                ' Among all sixteen fields, only the edit button and the delete
                                ' check are editable on a new row.
                                .CanEditAsNewRow = True
                            Case FieldId.DelChk
                                .Retu = 2
                                .Dan = 1
                                .CellStyleNm = C_STYLENAME_CHK
                                .ValueAsNewRow = False
                                .CanEditAsNewRow = True
                            Case FieldId.KARI_BMN_FL
                                .Retu = 3
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_TEXT_MID
                                ' The four _FL flag fields start a new row with the character □,
                                ' while the fields beneath them start empty.
                                .ValueAsNewRow = "□"
                            Case FieldId.KARI_BMN
                                .Retu = 3
                                .Dan = 1
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""
                            Case FieldId.KARI_KMK
                                .Retu = 4
                                .Dan = 1
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""
                            Case FieldId.KARI_HJO_FL
                                .Retu = 5
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_TEXT_MID
                                .ValueAsNewRow = "□"
                            Case FieldId.KARI_HJO
                                .Retu = 5
                                .Dan = 1
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""
                            Case FieldId.KASI_BMN_FL
                                .Retu = 6
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_TEXT_MID
                                .ValueAsNewRow = "□"
                            Case FieldId.KASI_BMN
                                .Retu = 6
                                .Dan = 1
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""
                            Case FieldId.KASI_KMK
                                .Retu = 7
                                .Dan = 1
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""
                            Case FieldId.KASI_HJO_FL
                                .Retu = 8
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_TEXT_MID
                                .ValueAsNewRow = "□"
                            Case FieldId.KASI_HJO
                                .Retu = 8
                                .Dan = 1
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""
                            Case Else
                                ' Reached when an index from 0 to 14 matches none of the fifteen
                                ' cases above, meaning FieldId and this Select disagree; the
                                ' function then returns -255 with this message.
                                PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" & vbCrLf &
                                            "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
                                Exit Function
                        End Select

                        ' Keeps the widest right edge seen so far; with Retu reaching 8,
                        ' ColCnt_Dsp ends as 8 plus that field's ColSpan, for example 9 when
                        ' ColSpan is 1, and ColCnt_All is kept equal to it here.
                        If .Retu + .ColSpan > m_SpdInfo.ColCnt_Dsp Then
                            m_SpdInfo.ColCnt_Dsp = .Retu + .ColSpan
                            m_SpdInfo.ColCnt_All = .Retu + .ColSpan
                        End If

                    End With
                Next

                ' Non-displayed fields are placed after the displayed columns, starting at column
                ' ColCnt_Dsp.
                Dim lc_NxtRetu As Integer = m_SpdInfo.ColCnt_Dsp
                Dim lc_LinIdx As Integer = -1
                ' With only field 15 in range, lc_LinIdx becomes 0 and the field lands at Retu =
                ' ColCnt_Dsp, Dan 0; a second field here would take Dan 1 of that column, and a
                ' third would wrap to the next column.
                For lc_FldIdx = 15 To 15
                    lc_LinIdx = lc_LinIdx + 1
                    If lc_LinIdx > 1 Then
                        lc_LinIdx = 0
                        lc_NxtRetu = lc_NxtRetu + 1
                    End If

                    With m_SpdInfo.Fld(lc_FldIdx)
                        .Initialize()
                        .Nm = CType(lc_FldIdx, AccountItemForm.FieldId).ToString
                        .Retu = lc_NxtRetu
                        .Dan = lc_LinIdx
                        ' SpdInitialize hides this field's column, because it lies at or beyond
                        ' ColCnt_Dsp.
                        .IsDisp = False
                        .IsSkip = True
                        .CanEditAsNewRow = False
                        If lc_FldIdx = 15 Then
                            .CellStyleNm = C_STYLENAME_INTEGER
                            .ValueAsNewRow = 0
                        Else
                            PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" & vbCrLf &
                                        "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
                            Exit Function
                        End If

                        ' ColCnt_All grows past ColCnt_Dsp only here; with ColCnt_Dsp at 9, field
                        ' 15 sits in column 9 and ColCnt_All becomes 10.
                        If .Retu + 1 > m_SpdInfo.ColCnt_All Then
                            m_SpdInfo.ColCnt_All = .Retu + 1
                        End If

                    End With
                Next

            End With
            SetSpdInfo = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' ショートカット一覧を登録
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0=正常終了  0以外=異常終了</returns>
    ''' <remarks></remarks>
    Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer
        SetShortcutsAll = -255                   '戻り値にデフォルトをセット
        Dim lc_CtlNmList As New List(Of String)   'コンボボックス以外のコントロール名のリスト
        Try
            PO_ErrMsg = ""

            'コンボボックス以外のコントロール名のリスト
            lc_CtlNmList.Clear()
            ' The combo gets its own registration through SetShortcuts_Combo, and its name is then
            ' included in the list handed to the form-wide SetShortcuts call.
            lc_CtlNmList.Add(Me.cboTenkiKbn.Name)

            CtlDef.SetShortcuts_Combo(Me.cboTenkiKbn, Me.GcShortcut1, Nothing, False)

            CtlDef.SetShortcuts(Me, Me.GcShortcut1, lc_CtlNmList.ToArray, True)

            SetShortcutsAll = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' コンボボックスへ静的リストデータの設定
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0=正常終了  0以外=異常終了</returns>
    ''' <remarks></remarks>
    Private Function SetStaticCombo(ByRef PO_ErrMsg As String) As Integer

        SetStaticCombo = -255                   '戻り値にデフォルトをセット
        Try
            PO_ErrMsg = ""

            With Me.cboTenkiKbn
                ' Clearing first keeps repeated calls from duplicating the entries.
                .Items.Clear()

                .AddList("", "")
                ' A blank entry at index 0 gives the combo an empty value, but it is hidden so it
                ' is not offered in the list.
                .Items(0).Visible = False

                ' Each visible entry pairs a display label with its genmTenkiKbn value.
                .AddList("伝票転記", genmTenkiKbn.Denpyo)
                .AddList("日別転記", genmTenkiKbn.DayGrp)
                .AddList("取引先別転記", genmTenkiKbn.ToriskGrp)
                .AddList("合計転記", genmTenkiKbn.Total)

            End With

            SetStaticCombo = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' スプレッドの初期設定（１）
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0=正常終了  0以外=異常終了</returns>
    ''' <remarks></remarks>
    Private Function SpdInitialize(ByRef PO_ErrMsg As String) As Integer
        SpdInitialize = -255                    '戻り値にデフォルトをセット
        Try
            PO_ErrMsg = ""

            With SpreadControl
                ' With AsNeeded the tab strip appears once SpdCopySheet has added further sheets.
                .TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.AsNeeded
                .TabStrip.ButtonPolicy = FarPoint.Win.Spread.TabStripButtonPolicy.Always
                .Dock = DockStyle.Fill

                'スプレッドの初期設定
                SpdComm.SetFocusIndicator(SpreadControl)
                SpdComm.ChangeInputmap(SpreadControl)

                'Ctrl＋PageUp/Ctrl＋PageDownでシート遷移する
                With .GetInputMap(FarPoint.Win.Spread.InputMapMode.WhenAncestorOfFocused)
                    ' Binding Ctrl+PageUp and Ctrl+PageDown to None, both when the grid itself is
                    ' focused and when a child editor inside it is, removes the grid's built-in
                    ' action for these keys.
                    .Put(New FarPoint.Win.Spread.Keystroke(Keys.PageUp, Keys.Control), FarPoint.Win.Spread.SpreadActions.None)
                    .Put(New FarPoint.Win.Spread.Keystroke(Keys.PageDown, Keys.Control), FarPoint.Win.Spread.SpreadActions.None)
                End With
                With .GetInputMap(FarPoint.Win.Spread.InputMapMode.WhenFocused)
                    .Put(New FarPoint.Win.Spread.Keystroke(Keys.PageUp, Keys.Control), FarPoint.Win.Spread.SpreadActions.None)
                    .Put(New FarPoint.Win.Spread.Keystroke(Keys.PageDown, Keys.Control), FarPoint.Win.Spread.SpreadActions.None)
                End With

                ' With block selection off and single-cell selection on the sheet, the grid keeps
                ' just one active cell, which the floating editor follows.
                .SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None

                With .Sheets(0)

                    .ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
                    .SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
                    .SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell

                    .OperationMode = FarPoint.Win.Spread.OperationMode.Normal

                    'ヘッダー部分の移動不能
                    .Columns(-1).Resizable = False                      '列
                    .RowHeader.Columns(-1).Resizable = False            '行ヘッダー

                    .Rows.Default.Height = 20
                    .Rows(-1).Resizable = False                         '行
                    .ColumnHeader.Rows(-1).Resizable = False            '列ヘッダー

                    ' Reads the counts computed by SetSpdInfo, so that function must run before
                    ' this one.
                    .ColumnCount = m_SpdInfo.ColCnt_All

                    ' Hides the columns from ColCnt_Dsp to the last one, which hold the
                    ' non-displayed fields; with counts of 9 and 10, only column 9 is hidden.
                    .Columns(m_SpdInfo.ColCnt_Dsp, m_SpdInfo.ColCnt_All - 1).Visible = False

                End With

            End With

            SpdInitialize = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' シートの複製と追加
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0=正常終了  0以外=異常終了</returns>
    ''' <remarks></remarks>
    Private Function SpdCopySheet(ByRef PO_ErrMsg As String) As Integer

        SpdCopySheet = -255                    '戻り値にデフォルトをセット

        Dim addsheet As New FarPoint.Win.Spread.SheetView

        Try
            PO_ErrMsg = ""

            '仕入
            addsheet = FarPoint.Win.Serializer.LoadObjectXml(GetType(FarPoint.Win.Spread.SheetView), FarPoint.Win.Serializer.GetObjectXml(SpreadControl.Sheets(0), "temp"), "temp")
            ' Each copy is added as another tab after sheet 0, giving five tabs in total.
            addsheet.SheetName = "仕入"
            SpreadControl.Sheets.Add(addsheet)

            '入金
            addsheet = FarPoint.Win.Serializer.LoadObjectXml(GetType(FarPoint.Win.Spread.SheetView), FarPoint.Win.Serializer.GetObjectXml(SpreadControl.Sheets(0), "temp"), "temp")
            addsheet.SheetName = "入金"
            SpreadControl.Sheets.Add(addsheet)

            '支払
            addsheet = FarPoint.Win.Serializer.LoadObjectXml(GetType(FarPoint.Win.Spread.SheetView), FarPoint.Win.Serializer.GetObjectXml(SpreadControl.Sheets(0), "temp"), "temp")
            addsheet.SheetName = "支払"
            SpreadControl.Sheets.Add(addsheet)

            '自動
            addsheet = FarPoint.Win.Serializer.LoadObjectXml(GetType(FarPoint.Win.Spread.SheetView), FarPoint.Win.Serializer.GetObjectXml(SpreadControl.Sheets(0), "temp"), "temp")
            addsheet.SheetName = "自動"
            SpreadControl.Sheets.Add(addsheet)

            SpdCopySheet = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' メニュー表示の変更
    ''' </summary>
    ''' <param name="PI_Row">カーソルのある行</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0=正常終了  0以外=異常終了</returns>
    ''' <remarks></remarks>
    Private Function ChangeMenuEnabled(ByVal PI_Row As Integer, ByRef PO_ErrMsg As String) As Integer

        'メニューの表示を変更する
        ChangeMenuEnabled = -255              '戻り値にデフォルトをセット
        Try
            PO_ErrMsg = ""

            ' Rounds the row down to the first row of its record; with DanSuu 2 and m_curRow 5,
            ' this gives 5 - 1 = 4.
            Dim lc_curAryIdx As Integer = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)                 '現在エディタらが表示されている行（データ行の先頭行）
            ' For a right-click on row 8 this gives 8 - 0 = 8, the first row of the clicked
            ' record.
            Dim lc_RowAryIdx As Integer = PI_Row - (PI_Row Mod m_SpdInfo.DanSuu)                     '右クリックした行（データ行の先頭行）

            'エディタを非表示にしてカーソルを移動する
            HideEditor(True)
            ' Shifts the editor by whole records, keeping its Dan and column; in the example it
            ' moves from row 5 to 5 + (8 - 4) = 9, the lower row of the clicked record.
            ShowEditor(m_curRow + (lc_RowAryIdx - lc_curAryIdx), m_curCol, True)

            ChangeMenuEnabled = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' 画面モード変更
    ''' </summary>
    ''' <param name="PI_Mode">画面モード</param>
    ''' <remarks></remarks>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        Dim lc_ErrMsg As String = ""

        Try
            Select Case PI_Mode

                Case MyMode.InitErr
                    '初期化異常モード
                    With grpKey
                        ' In the error mode both groups are disabled and hidden, and F5 and F6 are
                        ' both unavailable.
                        .Enabled = False
                        .Visible = False
                    End With
                    With grpKmk
                        .Enabled = False
                        .Visible = False
                    End With
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)

                ' Key entry shows the key group with its inputs enabled and hides the grid group.
                Case MyMode.KeyInp
                    '仕訳科目キー入力モード
                    With grpKey
                        .Enabled = True
                        .Visible = True
                    End With
                    SetChildCtrlEnabled(pnlKey, True)
                    With grpKmk
                        .Enabled = False
                        .Visible = False
                    End With
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)

                Case MyMode.DataInp
                    '仕訳科目データ入力モード
                    With grpKey
                        .Enabled = True
                        .Visible = True
                    End With
                    ' The key group stays visible but its inputs are locked, so the key entered in
                    ' KeyInp mode is shown and cannot be changed while grpKmk is being edited.
                    SetChildCtrlEnabled(pnlKey, False)
                    With grpKmk
                        .Enabled = True
                        .Visible = True
                    End With
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    ' F6 is enabled only in this mode; SubF6Syori then calls SubModeInit.
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)

                Case Else
                    ' An unknown mode only produces this message, which the Finally block shows.
                    lc_ErrMsg = "入力パラメータが不正です。" & vbCrLf & "PI_Mode = " & CInt(PI_Mode) & "  SubChangeModeプロシージャ"

            End Select

            'モード保持変数セット
            m_Mode = PI_Mode

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            lc_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If lc_ErrMsg <> "" Then
                MessageBox.Show(lc_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Recurses through nested panels and group boxes, but changes Enabled only on the control
    ''' types listed below; labels and other types are left as they are.
    ''' </summary>
    Private Sub SetChildCtrlEnabled(ByRef PI_Container As Control, _
                                    ByVal PI_ChildEnabled As Boolean)
        '================================================================================
        'PI_ContainerコントロールのEnabledを設定する
        'PI_ChildEnabled：設定する値 
        'PI_Containerのコントロールタイプ：Panel,Groupbox 
        'コンテナ内に、テキストボックスまたはコンテナ（PanelまたはGroupbox)を含む
        'コンテナ内に直接含まれるコントロールにも作用する
        '================================================================================
        For Each ctlWK As Control In PI_Container.Controls
            ' TypeName returns the runtime class's own name, so only these exact names match; a
            ' subclass with a different name falls through and is left unchanged.
            Select Case TypeName(ctlWK)
                Case "Ctl_GcColorText",
                        "Ctl_GcColorNum",
                        "Ctl_GcColorDate",
                        "Ctl_GcColorCombo",
                        "Ctl_GcCdBox",
                        "Ctl_ColorCheck",
                        "Ctl_ColorRadio",
                        "Button"
                    ctlWK.Enabled = PI_ChildEnabled
                Case "Panel", "GroupBox"
                    If ctlWK.HasChildren Then
                        ' Nested containers are not toggled themselves; only their children are
                        ' visited, and an empty container is skipped.
                        SetChildCtrlEnabled(ctlWK, PI_ChildEnabled)
                    End If
            End Select
        Next

    End Sub


End Class
