' Drives the deposit-transfer screen's spreadsheet entry. It builds the grid's named styles and
' field layout, switches the screen between an initial-error state, a search-condition state and a
' results state, and floats a separate editor control over the active cell. SetSpdInfo fills
' m_SpdInfo, and SpdInitialize reads it to size the grid and hide columns, so SetSpdInfo must run
' first. When a cell is entered, ShowEditor records m_curRow and m_curCol, SetEditor picks an
' editor (only the transfer-amount field gets one), EditorUpdateFromCell copies the cell value
' into it, and the editor is then sized, shown and focused. Leaving the cell hides the editor, and
' leaving the grid panel passes the newly active control to CellUpdateFromEditor. The grid event
' handlers share m_SpdMouseDownFlg, m_curEditor and the current row and column to decide when to
' refocus or reposition the editor, and each method either shows its errors in a message box or
' returns them through PO_ErrMsg with 0 meaning success.
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model
Imports System.ComponentModel

Partial Public Class DepositTransferForm
    Inherits FRM_COM01_001

    '================================================
    'キー(コントロール,変数等)定数
    '================================================
    '★スプレッドのスタイル名称

    '================================================
    'メンバー変数定義
    '================================================

#Region "メンバー変数定義"
#Region "画面固有項目"

#End Region

#Region "DB更新用"
#End Region
#End Region

    'コントロール

    Private Sub txtEditorNum_KeyDown(sender As Object, e As KeyEventArgs) Handles txtEditorNum.KeyDown,
                                                                                  txtEditorNum.KeyDownArrow
        '------------------------------------------------------------
        '機能：キー押下（数値型エディタコントロール）
        '引数：sender : イベント発生元オブジェクト
        '          e : イベントオブジェクト
        '戻値：
        '------------------------------------------------------------
        Dim msg As String = ""

        ' Keys the numeric editor has already marked handled are not passed on to
        ' FncItiranKeyDown; both the KeyDown and KeyDownArrow events of that editor arrive here.
        Try
            If e.Handled = False Then
                'アイテム一覧画面のキー操作に反映
                FncItiranKeyDown(sender, e)
            End If


        Catch ex As Exception
            ' The message joins the exception text with the class and method read from the top
            ' stack frame; it is shown in Finally, so a failure ends in one dialog and the event
            ' handler itself does not throw.
            msg = ex.Message & vbNewLine & vbNewLine &
                  (New StackTrace).GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine &
                  (New StackTrace).GetFrame(0).GetMethod.Name
        Finally
            If msg <> "" Then
                MessageBox.Show(msg, "入金振替処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '========================================
    'スプレッドのイベント
    '--通常（スプレッド出力有の場合）--
    '========================================

    Private Sub spd1_Enter(sender As Object, e As EventArgs) Handles EntrySpread.Enter
        ' m_SpdMouseDownFlg is set by spd1_MouseDown; when focus reaches the grid without a mouse
        ' press, for example by Tab, focus is handed back to the floating editor so typed keys
        ' reach it instead of the grid.
        If m_SpdMouseDownFlg = False Then
            If Not (m_curEditor Is Nothing) Then
                If m_curEditor.Visible AndAlso m_curEditor.Enabled Then
                    'マウスクリック以外のEnterの発生の場合にフォーカスの再設定
                    m_curEditor.Focus()
                End If
            End If
        End If

        ' Cleared after every Enter so one mouse press affects only the Enter that follows it;
        ' EnterCell and LeaveCell clear it as well.
        m_SpdMouseDownFlg = False
    End Sub

    ''' <summary>
    ''' Every move to a new cell rebuilds the editor for that cell with focus requested and the
    ''' automatic lookup argument passed as False.
    ''' </summary>
    Private Sub spd1_EnterCell(sender As Object, e As EnterCellEventArgs) Handles EntrySpread.EnterCell

        m_SpdMouseDownFlg = False

        'エディタの表示を制御
        ShowEditor(e.Row, e.Column, True, False)

    End Sub

    ''' <summary>
    ''' Grid key presses go to the same FncItiranKeyDown as the editor's keys, so both routes share
    ''' one key handler.
    ''' </summary>
    Private Sub spd1_KeyDown(sender As Object, e As KeyEventArgs) Handles EntrySpread.KeyDown

        'ユーザーアイテム一覧画面のキー操作に反映
        FncItiranKeyDown(sender, e)

    End Sub

    ''' <summary>
    ''' Clears the mouse flag and hides the floating editor when the active cell moves away.
    ''' </summary>
    Private Sub spd1_LeaveCell(sender As Object, e As LeaveCellEventArgs) Handles EntrySpread.LeaveCell

        m_SpdMouseDownFlg = False

        'エディタの非表示を制御して終了
        HideEditor(True)

    End Sub

    ''' <summary>
    ''' Horizontal scrolling moves unfrozen cells under the editor, so it is repositioned; a cell in
    ''' a frozen column does not move and is skipped. For example, with two frozen columns, m_curCol
    ''' 1 is skipped and m_curCol 2 triggers ResizeEditor.
    ''' </summary>
    Private Sub spd1_LeftChange(sender As Object, e As LeftChangeEventArgs) Handles EntrySpread.LeftChange
        If Not m_curEditor Is Nothing AndAlso Not m_curCol < spd1_Main.FrozenColumnCount Then
            ResizeEditor()
        End If
    End Sub

    ''' <summary>
    ''' Marks that the next Enter comes from a click, so spd1_Enter leaves focus where the click put
    ''' it.
    ''' </summary>
    Private Sub spd1_MouseDown(sender As Object, e As MouseEventArgs) Handles EntrySpread.MouseDown

        m_SpdMouseDownFlg = True

    End Sub

    ''' <summary>
    ''' Same rule as LeftChange for vertical scrolling, comparing m_curRow with the frozen row
    ''' count.
    ''' </summary>
    Private Sub spd1_TopChange(sender As Object, e As TopChangeEventArgs) Handles EntrySpread.TopChange
        If Not m_curEditor Is Nothing AndAlso Not m_curRow < spd1_Main.FrozenRowCount Then
            ResizeEditor()
        End If
    End Sub

    Private Sub pnlBd_Spd_Leave(sender As Object, e As EventArgs) Handles pnlBd_Spd.Leave

        'アクティブコントロールが別のボタンなどの場合でも、スプレッドコントロールから離れた事が伝わるように末尾の処理クラスを用いる
        CellUpdateFromEditor(Me.ActiveControl)

    End Sub

    '========================================
    'オーバーライドプロシージャ
    '========================================

    Protected Overrides Sub SubF5Syori()
        ' F5 saves through SubDataSave; SubChangeMode marks F5 usable only in Kekka mode.
        SubDataSave()
    End Sub

    Protected Overrides Sub SubF6Syori()
        ' F6 goes back through SubModeInit; like F5 it is marked usable only in Kekka mode.
        SubModeInit()
    End Sub

    ''' <summary>
    ''' F7 to F11 do nothing here; SubChangeMode marks them out of use in every mode it handles.
    ''' </summary>
    Protected Overrides Sub SubF7Syori()

    End Sub

    Protected Overrides Sub SubF8Syori()

    End Sub

    Protected Overrides Sub SubF9Syori()

    End Sub

    Protected Overrides Sub SubF10Syori()

    End Sub

    Protected Overrides Sub SubF11Syori()

    End Sub

    'Initializeプロシージャでの実行順の制約を受けている処理（次に続かなければならい処理にはコメント）

    Private Sub SetNrmCtlProperty()
        '------------------------------------------------------------
        '機能：通常コントロール（オリジナルコントロールでない）のプロパティセット
        '引数：
        '戻値：
        '------------------------------------------------------------
        With BillingDateEditor
            ' Limits the billing date editor to dates from 1901 through 2999.
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With

        'ドロップ許可
        InitChildCtrlAllowDrop(grpKey)

    End Sub

    ''' <summary>
    ''' Returns 0 only when all three styles are added; any AddNamedStyle call that returns nonzero
    ''' jumps to ExitPath with the result still -255 and PO_ErrMsg as that call left it.
    ''' </summary>
    Private Function SpdMakeNamedStyle(ByRef PO_ErrMsg As String) As Integer
        '------------------------------------------------------------
        '機能：スプレッドの名前付きセルスタイル追加
        '引数：PO_ErrMsg : (OUT)エラーメッセージ
        '戻値：0=正常、0以外=異常
        '------------------------------------------------------------
        SpdMakeNamedStyle = -255
        Try
            PO_ErrMsg = ""

            'BODY_テキストスタイル（左寄せ）追加
            If SpdComm.AddNamedStyle_Text(EntrySpread, C_STYLENAME_TEXT, PO_ErrMsg,
                                          255, True,
                                          CellHorizontalAlignment.Left,
                                          CellVerticalAlignment.Center) <> 0 Then
                GoTo ExitPath
            End If

            'BODY_テキストスタイル（中央寄せ）追加
            If SpdComm.AddNamedStyle_Text(EntrySpread, C_STYLENAME_TEXT_MID, PO_ErrMsg,
                                          255, True,
                                          CellHorizontalAlignment.Center,
                                          CellVerticalAlignment.Center) <> 0 Then
                GoTo ExitPath
            End If

            'BODY_金額スタイル（右寄せ）追加
            If SpdComm.AddNamedStyle_Currency(EntrySpread, C_STYLENAME_KIN, 0, -99999999999, 99999999999, True, PO_ErrMsg,
                                              True, True, True,
                                              CellHorizontalAlignment.Right,
                                              CellVerticalAlignment.Center,
                                              LeadingZero.Yes) <> 0 Then
                GoTo ExitPath
            End If

            ' Reached only after all three styles succeed; the currency style's range of
            ' -99999999999 to 99999999999 matches the limits SetEditor gives the transfer-amount
            ' editor.
            SpdMakeNamedStyle = 0

' ExitPath sits inside Try, so a failed step skips the success assignment and leaves the -255 set
' on entry.
ExitPath:

        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        (New StackTrace).GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine &
                        (New StackTrace).GetFrame(0).GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' The shown fields take columns 0 to 5 in enum order, and hidden fields follow them. The
    ''' column totals are built up from each field's Retu and ColSpan, not set directly. Returns 0
    ''' on success and -255 when the enum and this layout disagree or an exception occurs.
    ''' </summary>
    Private Function SetSpdInfo(ByRef PO_ErrMsg As String) As Integer
        '------------------------------------------------------------
        '機能：スプレッドに定義されているカラム情報から項目情報の設定
        '　　　※必ず一覧のバインドより先にやっておく事
        '引数：PO_ErrMsg : (OUT)エラーメッセージ
        '戻値：0=正常、0以外=異常
        '------------------------------------------------------------
        SetSpdInfo = -255
        Try
            PO_ErrMsg = ""

            With m_SpdInfo
                '全体設定
                .DanSuu = 1                         '段数（段数に応じて行数を繰り返す）
                ' Both start at zero and grow below as fields are placed.
                .ColCnt_Dsp = 0                     '列数（スプレッド表示範囲に存在する項目の最終端の列INDEX＋１）
                .ColCnt_All = 0                     '列数（項目定義域を含むスプレッドの全体の列数）
                ' These counts must match fldId. SEQSK_CD to DENKU_RM are the six shown fields, and
                ' DENKU_CD is the seventh, kept but hidden. A new enum value needs higher counts
                ' and a matching branch. Otherwise the loops stop with the mismatch message or go
                ' past the end of Fld.
                .FldCnt_Dsp = 6                     '項目数（スプレッド表示範囲に存在する項目数）
                .FldCnt_All = 7                     '項目数（項目定義域を含むスプレッドの全体の項目数）

                '全体サイズ設定
                ReDim .Fld(.FldCnt_All - 1)

                'スプレッドのデータ最終行の次にセットされ、新規入力行となる行にセットする規定値に関する設定
                '　→初期セットしたい値がセル型によって異なる場合は、項目設定時に項目単位で指定する必要がある
                .BlankCellStyleNm = C_STYLENAME_TEXT
                .BlankCellValue = ""
            End With

            '項目個別設定
            Dim col As Integer

            'スプレッドに表示する項目
            '.Fld(インデックス)には、列挙体fldIdの値を指定する
            For col = fldId.SEQSK_CD To fldId.DENKU_RM
                ' col indexes Fld directly, so every enum value from SEQSK_CD to DENKU_RM must
                ' fall inside FldCnt_All and have a Case below.
                With m_SpdInfo.Fld(col)
                    .Initialize()

                    '項目名称（デバッグに使用。必須ではない）
                    .Nm = CType(col, fldId).ToString

                    '表示区分
                    .IsDisp = True                  '表示するか否か
                    .IsSkip = False                 'TABでスキップするか否か

                    .Dan = 0                        '表示段数（0～段数-1）
                    .CanEditAsNewRow = False        '新規行のセルを編集可とするか否か

                    'col値ごとに以降の項目設定
                    Select Case col
                        Case fldId.SEQSK_CD

                            '項目固有設定
                            .Retu = 0                                                        '表示列（0～列数-1）
                            .CellStyleNm = C_STYLENAME_TEXT                                  'セルのスタイル。標準として使用されているスタイル名を指定する。特殊な場合、個別に要設定。
                            .ValueAsNewRow = ""                                              '新規行の規定値
                        Case fldId.SEQSK_RM
                            .Retu = 1
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""
                        Case fldId.JIGYOU_RM
                            .Retu = 2
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""
                        Case fldId.SEIQ_KIN
                            .Retu = 3
                            .CellStyleNm = C_STYLENAME_KIN
                            .ValueAsNewRow = 0D
                        Case fldId.FURIKAE_KIN
                            .Retu = 4
                            .CellStyleNm = C_STYLENAME_KIN
                            .ValueAsNewRow = 0D
                            ' FURIKAE_KIN is the only field marked editable on the new-input row;
                            ' the two amount fields start new rows at a decimal zero instead of
                            ' text.
                            .CanEditAsNewRow = True
                        Case fldId.DENKU_RM
                            .Retu = 5
                            .CellStyleNm = C_STYLENAME_TEXT_MID
                            .ValueAsNewRow = ""
                        Case Else
                            ' Reached when an enum value between SEQSK_CD and DENKU_RM has no
                            ' Case; the loop stops through ExitPath and the function returns -255.
                            PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" & vbNewLine &
                                        "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
                            GoTo ExitPath
                    End Select

                    '列数（各段のうち表示項目が右寄りの方が列数に影響する）
                    If .Retu + .ColSpan > m_SpdInfo.ColCnt_Dsp Then
                        ' ColCnt_Dsp tracks the rightmost edge reached: with ColSpan 1, DENKU_RM
                        ' at Retu 5 gives 5 + 1 = 6. ColCnt_All is kept equal here and grows past
                        ' it only in the hidden-field loop.
                        m_SpdInfo.ColCnt_Dsp = .Retu + .ColSpan
                        m_SpdInfo.ColCnt_All = .Retu + .ColSpan
                    End If

                End With
            Next

            'スプレッドに表示しないが、データ保持が必要な項目
            '.Fld(インデックス)には、列挙体fldIdの値を指定する
            'スペースレイアウト等には定義から除外しておりますので、都度見直してください。
            Dim retu As Integer
            Dim dan As Integer
            ' Hidden fields start in the first column after the shown ones. dan starts at -1, so
            ' the first pass lands on dan 0 without moving. Each later field moves one column
            ' right. For example, with ColCnt_Dsp 6, DENKU_CD goes to column 6 and ColCnt_All
            ' becomes 7.
            retu = m_SpdInfo.ColCnt_Dsp
            dan = -1
            ' The range starts right after DENKU_RM, so it covers only hidden fields, and every
            ' value in it must be handled by the If below.
            For col = fldId.DENKU_RM + 1 To fldId.DENKU_CD
                '表示位置（段数を超えたら次の列へ）
                dan = dan + 1
                If dan > 0 Then
                    dan = 0
                    retu = retu + 1
                End If

                With m_SpdInfo.Fld(col)
                    .Initialize()

                    '項目名称（デバッグに使用。必須ではない）
                    .Nm = CType(col, fldId).ToString

                    '表示位置
                    .Retu = retu                          '表示列（0～列数-1）
                    .Dan = dan                            '表示段数（0～段数-1）

                    '表示区分
                    .IsDisp = False                       '表示するか否か
                    .IsSkip = True                        'TABでスキップするか否か

                    .CanEditAsNewRow = False              '新規行のセルを編集可とするか否か

                    'col値ごとに以降の項目設定
                    If col = fldId.DENKU_CD Then
                        .CellStyleNm = C_STYLENAME_TEXT                                      'セルのスタイル。標準として使用されているスタイル名を指定する。特殊な場合、個別に要設定。
                        .ValueAsNewRow = ""                                                  '新規行の規定値
                    Else
                        PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" & vbNewLine &
                                    "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
                        GoTo ExitPath
                    End If

                    '列数（各段のうち表示項目が右寄りの方が列数に影響する）
                    If .Retu + 1 > m_SpdInfo.ColCnt_All Then
                        ' ColCnt_All counts columns up to and including the last hidden one;
                        ' ColCnt_Dsp is left unchanged, so hidden columns stay outside the display
                        ' range.
                        m_SpdInfo.ColCnt_All = .Retu + 1
                    End If

                End With
            Next
            SetSpdInfo = 0

ExitPath:

        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        (New StackTrace).GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine &
                        (New StackTrace).GetFrame(0).GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' Builds the list of shortcut names to register and hands it to CtlDef.SetShortcuts with this
    ''' form and GcShortcut1; nothing is added between Clear and the call, so an empty array is
    ''' passed.
    ''' </summary>
    Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer
        '------------------------------------------------------------
        '機能：ショートカットキー全設定
        '引数：PO_ErrMsg : (OUT)エラーメッセージ
        '戻値：0=正常、0以外=異常
        '------------------------------------------------------------
        SetShortcutsAll = -255

        '使用ショートカットリスト
        Dim shortcutList As New List(Of String)

        Try
            PO_ErrMsg = ""

            '使用ショートカットリスト初期化
            shortcutList.Clear()

            '使用ショートカット設定
            CtlDef.SetShortcuts(Me, GcShortcut1, shortcutList.ToArray, False)

            SetShortcutsAll = 0

        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        (New StackTrace).GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine &
                        (New StackTrace).GetFrame(0).GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' Depends on m_SpdInfo already filled by SetSpdInfo: ColCnt_All sets the column count and
    ''' ColCnt_Dsp marks where the hidden columns begin.
    ''' </summary>
    Private Function SpdInitialize(ByRef PO_ErrMsg As String) As Integer
        '------------------------------------------------------------
        '機能：スプレッドの初期設定
        '引数：PO_ErrMsg : (OUT)エラーメッセージ
        '戻値：0=正常、0以外=異常
        '------------------------------------------------------------
        SpdInitialize = -255
        Try
            PO_ErrMsg = ""

            'スプレッドの基本設定------------

            'タブの表示設定
            EntrySpread.TabStripPolicy = TabStripPolicy.Always

            'Dock設定
            EntrySpread.Dock = DockStyle.Fill

            '色設定
            SpdComm.SetFocusIndicator(EntrySpread)
            SpdComm.ChangeInputmap(EntrySpread)

            'キー設定
            EntrySpread.SelectionBlockOptions = SelectionBlockOptions.None 'カットキーでスプレッドのセルが切り取り された状態にならないようにする

            'シートの設定
            With spd1_Main
                .ReferenceStyle = ReferenceStyle.R1C1
                .SelectionPolicy = SelectionPolicy.Single
                .SelectionUnit = SelectionUnit.Cell
                .OperationMode = OperationMode.Normal
                .Columns(-1).Resizable = False          '列幅のユーザ変更は禁止（デザイナ設定は無視される）
                .RowHeader.Columns(-1).Resizable = False '行ヘッダの列幅のユーザ変更禁止（デザイナ設定は無視される）
                .Rows.Default.Height = 20               '標準行高(19より大きくないとB5サイズ印刷時のスプレッド出力項目がかさなりに見える)
                .Rows(-1).Resizable = False             '行高のユーザ変更も禁止（デザイナ設定は無視される）
                .ColumnHeader.Rows(-1).Resizable = False '見出し列幅のユーザ変更も禁止（デザイナ設定は無視される）

                ' For example, with ColCnt_Dsp 6 and ColCnt_All 7, the sheet gets seven columns
                ' and column 6, which holds DENKU_CD, is hidden.
                .ColumnCount = m_SpdInfo.ColCnt_All             '列数のセット
                .Columns(m_SpdInfo.ColCnt_Dsp, m_SpdInfo.ColCnt_All - 1).Visible = False    '空列は常に非表示にする

            End With

            '表示列を設定するため、先に、表示項目毎に現在の表示列設定をスタックして設定してあるかの管理用変数を用意
            Dim Fld_dsp As Boolean() = New Boolean(m_SpdInfo.ColCnt_Dsp - 1) {}
            Dim i As Integer
            For i = 0 To Fld_dsp.Length - 1
                Fld_dsp(i) = False
            Next

            'スプレッドに表示する項目について、表示列（見出し行を含む）をスタートとし列数分をの表示設定を行う。
            For i = fldId.SEQSK_CD To fldId.DENKU_RM
                ' A field can cover several columns through ColSpan, and each covered column is
                ' marked; because ColCnt_Dsp was set to the largest Retu + ColSpan, these indexes
                ' stay inside Fld_dsp.
                With m_SpdInfo.Fld(i)
                    If .IsDisp = True Then
                        For col_WK_F As Integer = .Retu To .Retu + .ColSpan - 1
                            Fld_dsp(col_WK_F) = True
                        Next
                    End If
                End With
            Next

            'セットされている管理用変数のデータで列の表示を設定する
            For i = 0 To Fld_dsp.Length - 1
                ' A column in the display range that no shown field covers is hidden, so gaps in
                ' the layout never appear as empty visible columns; if each of the six fields
                ' spans one column at 0 to 5, nothing is hidden here.
                If Not Fld_dsp(i) = True Then
                    spd1_Main.Columns(i).Visible = False
                End If
            Next

            SpdInitialize = 0

        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        (New StackTrace).GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine &
                        (New StackTrace).GetFrame(0).GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' Sets group visibility, child enabling and the F5 to F11 button states for the requested
    ''' mode, then records the mode in m_Mode.
    ''' </summary>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        '------------------------------------------------------------
        '機能：業務モード遷移時の画面制御
        '引数：PI_Mode : 遷移後の業務モード値
        '戻値：
        '------------------------------------------------------------
        Dim msg As String = ""

        Try
            'モード遷移時の画面状態の設定
            Select Case PI_Mode
                ' InitErr hides and disables both the key group and the body group, leaving no
                ' input available.
                Case MyMode.InitErr
                    '初期化エラー状態
                    With grpKey
                        .Enabled = False
                        .Visible = False
                    End With
                    With BodyGroup

                        .Enabled = False
                        .Visible = False
                    End With

                    '制御ボタン
                    'F5～F11：使用不可
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' In Joken mode the key group and the inputs inside it are enabled so search
                ' conditions can be entered, while the result body stays hidden.
                Case MyMode.Joken
                    '抽出条件入力
                    With grpKey
                        .Enabled = True
                        .Visible = True
                        SetChildCtrlEnabled(pnlKey, True)
                    End With
                    With BodyGroup
                        .Enabled = False
                        .Visible = False
                    End With

                    '制御ボタン
                    'F5～F11：使用不可
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' Kekka keeps the key group visible but disables its inputs, so the conditions
                ' stay on screen but cannot change while results are shown; the body group becomes
                ' available.
                Case MyMode.Kekka
                    '結果一覧
                    With grpKey
                        .Enabled = True
                        .Visible = True
                        SetChildCtrlEnabled(pnlKey, False)
                    End With
                    With BodyGroup

                        .Enabled = True
                        .Visible = True
                    End With

                    '制御ボタン
                    'F5保存、F6戻る：使用可、F7～F11：使用不可
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case Else
                    ' An unknown mode only produces this message and leaves the controls as they
                    ' were, yet m_Mode below is still set to the value.
                    msg = "入力パラメータが不正です。" & vbNewLine &
                                "PI_Mode = " & PI_Mode & "  SubChangeModeプロシージャ"
            End Select

            '画面モードプロパティの更新
            m_Mode = PI_Mode

        Catch ex As Exception
            msg = ex.Message & vbNewLine & vbNewLine &
                  (New StackTrace).GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine &
                  (New StackTrace).GetFrame(0).GetMethod.Name
        Finally
            If msg <> "" Then
                MessageBox.Show(msg, "入金振替処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Only the listed input types and buttons are changed, and other controls such as labels are
    ''' left alone. Recursion descends only through Panel and GroupBox, so inputs inside other
    ''' container types are not reached.
    ''' </summary>
    Private Sub SetChildCtrlEnabled(ByRef PI_Container As Control,
                                    ByVal PI_ChildEnabled As Boolean)
        '------------------------------------------------------------
        '機能：コンテナ内の子コントロールのEnabledを再帰的に操作
        '引数：PI_Container : コンテナオブジェクト
        '      PI_ChildEnabled : TRUE=使用可, FALSE=使用不可
        '戻値：
        '------------------------------------------------------------
        '対象のコンテナが持つ子コントロールを全て循環
        For Each ctl As Control In PI_Container.Controls
            Select Case True
                Case TypeOf ctl Is Ctl_GcColorText _
                     OrElse TypeOf ctl Is Ctl_GcColorNum _
                     OrElse TypeOf ctl Is Ctl_GcColorDate _
                     OrElse TypeOf ctl Is Ctl_GcColorCombo _
                     OrElse TypeOf ctl Is Ctl_GcCdBox _
                     OrElse TypeOf ctl Is Ctl_ColorCheck _
                     OrElse TypeOf ctl Is Ctl_ColorRadio _
                     OrElse TypeOf ctl Is Button
                    'これら対象コントロールなら、Enabledプロパティをセット
                    ctl.Enabled = PI_ChildEnabled

                Case TypeOf ctl Is Panel _
                     OrElse TypeOf ctl Is GroupBox
                    'コンテナコントロール（子コントロールを持つもの）なら、子を持つ場合は再帰呼び出し
                    If ctl.HasChildren Then SetChildCtrlEnabled(ctl, PI_ChildEnabled)

            End Select

        Next

    End Sub

    ''' <summary>
    ''' Enabling restores a transparent background; disabling also paints the panel with
    ''' CtlDef.lockedBackColor so the lock can be seen.
    ''' </summary>
    Private Sub ChangeEnabled_Panel(ByRef PI_Panel As Panel,
                                    ByVal PI_Enabled As Boolean)
        '------------------------------------------------------------
        '機能：パネルコントロールのEnabled(背面色変更付)
        '引数：PI_Panel : 対象パネルオブジェクト
        '      PI_Enabled : TRUE=使用可, FALSE=使用不可（処理中心としてグレー
        '戻値：
        '------------------------------------------------------------
        With PI_Panel
            If PI_Enabled = True Then
                'パネル入力可
                .Enabled = True
                .BackColor = Color.Transparent

            Else
                'パネルコントロールの内部ロック
                .Enabled = False
                .BackColor = CtlDef.lockedBackColor

            End If
        End With
    End Sub

    ''' <summary>
    ''' Clears Modified on the five custom input types listed; check and radio controls are not
    ''' reset. Each nested Panel or GroupBox is passed back in as a single-element ParamArray.
    ''' </summary>
    Private Sub InitChildCtrlModified(ParamArray PI_Container() As Control)
        '------------------------------------------------------------
        '機能：コンテナ内の子コントロールのModiefiedフラグを再帰的に初期化する
        '引数：PI_Container : コンテナオブジェクト
        '戻値：
        '------------------------------------------------------------
        Dim cnt As Integer

        'コンテナを一つずつ循環
        For cnt = 0 To PI_Container.Length - 1

            '対象のコンテナが持つ子コントロールを全て循環
            For Each ctl As Control In PI_Container(cnt).Controls

                Select Case True
                    Case TypeOf ctl Is Ctl_GcColorText
                        CType(ctl, Ctl_GcColorText).Modified = False

                    Case TypeOf ctl Is Ctl_GcColorNum
                        CType(ctl, Ctl_GcColorNum).Modified = False

                    Case TypeOf ctl Is Ctl_GcColorDate
                        CType(ctl, Ctl_GcColorDate).Modified = False

                    Case TypeOf ctl Is Ctl_GcColorCombo
                        CType(ctl, Ctl_GcColorCombo).Modified = False

                    Case TypeOf ctl Is Ctl_GcCdBox
                        CType(ctl, Ctl_GcCdBox).Modified = False

                    Case TypeOf ctl Is Panel _
                    OrElse TypeOf ctl Is GroupBox
                        'コンテナコントロール（子コントロールを持つもの）なら、子を持つ場合は再帰呼び出し
                        If ctl.HasChildren Then InitChildCtrlModified(ctl)

                End Select
            Next
        Next
    End Sub

    ''' <summary>
    ''' Only Ctl_GcColorText gets drop enabled, and only when its first side button is shown; the
    ''' Count check comes first, and AndAlso stops evaluation there, so Item(0) is never read on an
    ''' empty collection.
    ''' </summary>
    Private Sub InitChildCtrlAllowDrop(ParamArray PI_Container() As Control)
        '------------------------------------------------------------
        '機能：コンテナ内の子コントロールの右クリックメニューからのドロップキーによるドロップを許可
        '      　※SideButtonがVisibleのコントロールが対象
        '引数：PI_Container : コンテナオブジェクト
        '戻値：
        '------------------------------------------------------------
        Dim cnt As Integer

        'コンテナを一つずつ循環
        For cnt = 0 To PI_Container.Length - 1

            '対象のコンテナが持つ子コントロールを全て循環
            For Each ctl As Control In PI_Container(cnt).Controls

                Select Case True
                    Case TypeOf ctl Is Ctl_GcColorText
                        '件名のSideButtonの１つ目が非表示ではない場合のみドロップキーによるドロップ許可
                        If CType(ctl, Ctl_GcColorText).SideButtons.Count > 0 AndAlso CType(ctl, Ctl_GcColorText).SideButtons.Item(0).Visible <> ButtonVisibility.NotShown Then
                            CType(ctl, Ctl_GcColorText).DropDown.AllowDrop = True
                        End If

                    Case TypeOf ctl Is Panel _
                    OrElse TypeOf ctl Is GroupBox
                        'コンテナコントロール（子コントロールを持つもの）なら、子を持つ場合は再帰呼び出し
                        If ctl.HasChildren Then InitChildCtrlAllowDrop(ctl)

                End Select
            Next
        Next
    End Sub

    ''' <summary>
    ''' Order matters. The active row and column are stored and the old editor reference cleared
    ''' before SetEditor, which reads m_curRow and m_curCol to choose a new editor. The value is
    ''' copied in before the editor is sized and shown.
    ''' </summary>
    Private Sub ShowEditor(ByVal PI_Row As Integer, ByVal PI_Col As Integer,
                           Optional ByVal PI_EditorFocus As Boolean = True,
                           Optional ByVal PI_AutoSansyo As Boolean = False)
        '------------------------------------------------------------
        '機能：エディタの表示
        '引数：PI_Row : セル行
        '      PI_Col : セル列
        'オプ：PI_EditorFocus : 編集コントロールへのフォーカスの有無
        '戻値：
        '------------------------------------------------------------
        Dim msg As String = ""

        Try
            'アクティブセルの行列を保持
            m_curCol = PI_Col
            m_curRow = PI_Row

            'カレント編集コントロールのクリア
            m_curEditor = Nothing

            If PI_EditorFocus Then
                '編集域へのフォーカスがある場合説明を表示
                ShowSetumei(String.Empty, PI_Row, PI_Col)
            End If

            ' Negative indexes skip activation, and SetEditor then also leaves m_curEditor as
            ' Nothing.
            If m_curRow >= 0 AndAlso m_curCol >= 0 Then
                'アクティブセル設定
                With EntrySpread
                    .ActiveSheet.SetActiveCell(m_curRow, m_curCol)
                    .ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
                End With
            End If

            '編集コントロールの設定（エディタ種類・値・スタイル）
            SetEditor()

            ' Cells without an editor stop here; Exit Sub still passes through Finally, which
            ' shows nothing because msg is empty.
            If m_curEditor Is Nothing Then Exit Sub

            '編集コントロールのセル値の取得
            EditorUpdateFromCell()

            'エディタコントロールのサイズを合わせる
            ResizeEditor()

            'エディタの表示
            m_curEditor.Show()
            ' Brought to the front so it draws over the spreadsheet cell it covers.
            m_curEditor.BringToFront()

            'エディタへのフォーカス
            If PI_EditorFocus Then
                m_curEditor.Focus()
            End If

        Catch ex As Exception
            msg = ex.Message & vbNewLine & vbNewLine &
                  (New StackTrace).GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine &
                  (New StackTrace).GetFrame(0).GetMethod.Name
        Finally
            If msg <> "" Then
                MessageBox.Show(msg, "入金振替処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Only FURIKAE_KIN gets an editor. Every other field, and any cell that GetCellState_Editable
    ''' reports as not editable, leaves m_curEditor as Nothing.
    ''' </summary>
    Private Sub SetEditor()
        '------------------------------------------------------------
        '機能：編集コントロールの設定（エディタ種類・値・スタイル）
        '　　　概要_
        '　　　　編集可項目のセルがアクティブになった時にセル内容を表示する
        '　　　　編集コントロールの種類設定と、セル内容のコピー、
        '　　　　および、コントロール表示上の変更処理等をここで行う
        '引数：
        '戻値：
        '------------------------------------------------------------
        Dim msg As String = ""
        ' Stays 0 unless GetSpdFldIdx fills it for an editable cell.
        Dim fldIdx As Integer

        Try
            'アクティブなセルが編集可項目かを判定
            If m_curRow >= 0 AndAlso m_curCol >= 0 Then
                'クリックした位置の行・列を直接指定
                If SpdComm.GetCellState_Editable(spd1_Main, m_curRow, m_curCol) = True Then
                    '編集可能項目がアクティブになった
                    'アクティブセルの属する項目INDEXを取得
                    SpdComm2.GetSpdFldIdx(m_SpdInfo, m_curRow, m_curCol, fldIdx, 0)

                    '項目INDEXで編集コントロールの分岐
                    Select Case fldIdx
                        Case CInt(fldId.FURIKAE_KIN)

                            ''CIS用にVB6の時と同じにする（OUTPUTは11、DISPは12）
                            With txtEditorNum
                                .orgMinValue = -99999999999D
                                .orgMaxValue = 99999999999D
                                .SetInputFields(11, 0, "") '入力・表示設定(Output設定としてDispおよびOutputルーチンに渡される)
                                .SetDisplayFields(0, ",") '表示（マスク）設定
                                ' Hiding the first side button leaves a plain numeric entry box.
                                .SideButtons(0).Visible = ButtonVisibility.NotShown
                                .ReadOnly = False
                            End With
                            ' This is the only branch that assigns an editor, so the fldIdx stored
                            ' in Tag below is always FURIKAE_KIN.
                            m_curEditor = txtEditorNum
                        Case Else
                            'その他の項目（IF・InputMan等の可能性有）は編集域にはない(キー項目もありえるがエディタはOnHoldが用意されている)
                            m_curEditor = Nothing
                    End Select
                Else
                    '編集不可項目がアクティブになった
                    m_curEditor = Nothing
                End If
            Else
                '行列指定にミス
                m_curEditor = Nothing

            End If

            'エディタの型によって制御内容が異なるもの------------

            'ドロップキーをTRUEにセットして、ドロップダウンリスト内で右クリックメニューよりドロップキーによるドロップを許可する
            If m_curEditor Is txtEditorStr_Cd AndAlso txtEditorStr_Cd.SideButtons.Count > 0 AndAlso txtEditorStr_Cd.SideButtons.Item(0).Visible <> ButtonVisibility.NotShown Then
                'txtEditorStr_CdのSideButtonの１つ目が非表示ではない場合のみドロップキーによるドロップ許可
                txtEditorStr_Cd.DropDown.AllowDrop = True
            End If

            If Not m_curEditor Is Nothing Then
                'その他、全コントロール共通の処理------------

                'フィールドINDEXをエディタ自身に保持
                m_curEditor.Tag = fldIdx
            End If

        Catch ex As Exception
            msg = ex.Message & vbNewLine & vbNewLine &
                  (New StackTrace).GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine &
                  (New StackTrace).GetFrame(0).GetMethod.Name
        Finally
            If msg <> "" Then
                MessageBox.Show(msg, "入金振替処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Copies the active cell's value into the editor according to the editor's type, then clears
    ''' Modified, so the editor starts unchanged even though its content was just set.
    ''' </summary>
    Private Sub EditorUpdateFromCell()
        '------------------------------------------------------------
        '機能：編集コントロールの表示内容をスプレッドセルの内容により更新
        '引数：
        '戻値：
        '------------------------------------------------------------
        Dim msg As String = ""

        Try
            ' Guards against a cell that has no editor.
            If m_curEditor Is Nothing Then Exit Sub

            '編集コントロールのセル型毎に個別処理
            Select Case True
                Case TypeOf m_curEditor Is Ctl_GcColorText
                    CType(m_curEditor, Ctl_GcColorText).Text _
                        = SpdComm.GetCellValue_String(spd1_Main, m_curRow, m_curCol)
                    CType(m_curEditor, Ctl_GcColorText).Modified = False

                Case TypeOf m_curEditor Is Ctl_GcColorNum
                    Dim decVal As Decimal = SpdComm.GetCellValue_Decimal(spd1_Main, m_curRow, m_curCol)
                    CType(m_curEditor, Ctl_GcColorNum).Value = decVal
                    CType(m_curEditor, Ctl_GcColorNum).Modified = False

                Case TypeOf m_curEditor Is Ctl_GcColorDate
                    CType(m_curEditor, Ctl_GcColorDate).Text _
                        = SpdComm.GetCellValue_Date(spd1_Main, m_curRow, m_curCol)
                    CType(m_curEditor, Ctl_GcColorDate).Modified = False

                Case TypeOf m_curEditor Is Ctl_GcColorCombo
                    'コンボボックスは、データ上のモードに使用するだけなので中身の更新は不要

            End Select

        Catch ex As Exception
            msg = ex.Message & vbNewLine & vbNewLine &
                  (New StackTrace).GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine &
                  (New StackTrace).GetFrame(0).GetMethod.Name
        Finally
            If msg <> "" Then
                MessageBox.Show(msg, "入金振替処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

End Class
