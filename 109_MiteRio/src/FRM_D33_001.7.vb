' Runs an in-cell numeric editor over a grid, along with the key handling that moves it between
' cells. ShowEditor records the target cell in m_curRow and m_curCol, and SetEditor,
' EditorUpdateFromCell and ResizeEditor all read those fields. SetEditor picks an editor only for
' three amount fields whose cell is editable, and stores the field index in the editor's Tag.
' HideEditor writes the value back through CellUpdateFromEditor before hiding, and that write is
' where the record's follow-up processing runs and the F5 button can be enabled. FncItiranKeyDown
' handles Enter and the arrow keys: it hides the editor, moves the active cell and shows the
' editor at the next cell.
Partial Public Class FRM_D33_001
    Inherits FRM_COM01_001

#Region "<< 各種宣言 >>"
#End Region

#Region "<< 各種処理 >>"

    ''' <remarks>
    '''   起動時
    '''   各コンテインアメントに属するコントロールのModifiedプロパティをFalseにする
    '''   （データバインド時、Modifiedプロパティが変わるため）
    ''' </remarks>
    Private Sub InitChildCtrlModified(ByVal ParamArray PI_Container() As Control)

        ' Each container passed in is walked. The recursive call below passes a single control,
        ' which the ParamArray accepts as a one-element array.
        For i As Integer = 0 To PI_Container.Length - 1

            For Each myCtrl As Control In PI_Container(i).Controls

                ' TypeName gives the runtime class name, so only controls whose exact class is one
                ' of these names are reset. A class derived from them under another name falls
                ' through.
                Select Case TypeName(myCtrl)
                    Case "Ctl_GcColorText"
                        DirectCast(myCtrl, Ctl_GcColorText).Modified = False

                    Case "Ctl_GcColorNum"
                        DirectCast(myCtrl, Ctl_GcColorNum).Modified = False

                    Case "Ctl_GcColorDate"
                        DirectCast(myCtrl, Ctl_GcColorDate).Modified = False

                    Case "Ctl_GcColorCombo"
                        DirectCast(myCtrl, Ctl_GcColorCombo).Modified = False

                    Case "Ctl_GcCdBox"
                        DirectCast(myCtrl, Ctl_GcCdBox).Modified = False

                    ' Only controls whose exact type name is Panel or GroupBox are descended into.
                    ' Children of other container types keep their Modified state.
                    Case "Panel", "GroupBox"    'コンテナ自身
                        If myCtrl.HasChildren = True Then
                            InitChildCtrlModified(myCtrl)     'コンテナ内の子要素
                        End If

                End Select
            Next
        Next
    End Sub

    ''' <remarks>
    '''   起動時
    '''   各コンテインアメントに属するコントロールのAllowDropプロパティをTrueにする
    ''' </remarks>
    Private Sub InitChildCtrlAllowDrop(ByVal ParamArray PI_Container() As Control)
        ' Walks the same container tree as InitChildCtrlModified, but here it enables drop on the
        ' dropdown part of text editors.
        For i As Integer = 0 To PI_Container.Length - 1

            For Each myCtrl As Control In PI_Container(i).Controls

                ' Select Case True with TypeOf matches derived classes too, unlike the TypeName
                ' comparison in InitChildCtrlModified.
                Select Case True
                    Case TypeOf myCtrl Is Ctl_GcColorText
                        Dim ctlTxt As Ctl_GcColorText = DirectCast(myCtrl, Ctl_GcColorText)

                        'ドロップダウンボタンがあるかチェック
                        If ctlTxt.SideButtons.Count > 0 Then
                            ' The first side button is treated as the dropdown button. A text
                            ' editor with no side buttons, or with a hidden first one, is left
                            ' unchanged.
                            If ctlTxt.SideButtons(0).Visible <> False Then
                                ctlTxt.DropDown.AllowDrop = True
                            End If
                        End If

                    ' TypeOf also lets classes derived from Panel or GroupBox be descended into.
                    Case TypeOf myCtrl Is Panel, TypeOf myCtrl Is GroupBox      'コンテナ自身
                        If myCtrl.HasChildren = True Then
                            InitChildCtrlAllowDrop(myCtrl)     'コンテナ内の子要素
                        End If
                End Select
            Next
        Next
    End Sub

    ''' <summary>入力モードならF5ボタンを使用可にする</summary>
    Private Sub ChangeKosinBtnStateToCanUse()
        ' All four conditions must hold: the form is in Edit_2 mode, the screen permits database
        ' updates, F5 is currently disabled and the user has edit permission. If F5 is already
        ' enabled, SyoriBtnChg is not called again.
        If m_Mode = MyMode.Edit_2 AndAlso _
           m_GamenKyoka.DbKousin AndAlso _
           btnF5.Enabled = False AndAlso _
           m_Kengen.Edit = True Then
            SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
        End If
    End Sub

    ''' <summary>カレントセルにエディタを表示する</summary>
    ''' <param name="PI_Row">エディコンを表示する対象セルの行番号</param>
    ''' <param name="PI_Col">エディコンを表示する対象セルの列番号</param>
    ''' <param name="PI_EditorFocus">エディタにフォーカスをセットする時True</param>
    ''' <remarks>指定行を0とし、指定列にエディタを表示する処理</remarks>
    Private Sub ShowEditor(ByVal PI_Row As Integer, ByVal PI_Col As Integer, _
                           Optional ByVal PI_EditorFocus As Boolean = True, _
                           Optional ByVal PI_AutoSansyo As Boolean = False)

        ' Error pattern used throughout this file: the Catch block builds the message and the
        ' Finally block shows it only when it is non-empty. Code that sets strErrMsg without
        ' throwing is therefore reported the same way.
        Dim strErrMsg As String = ""

        Try
            'カレントセルの位置を保持
            Me.m_curCol = PI_Col
            Me.m_curRow = PI_Row

            'カレントエディタを初期化
            Me.m_curEditor = Nothing

            'セル説明を消去する
            If PI_EditorFocus Then
                ShowSetumei("", PI_Row, PI_Col)
            End If


            ' A negative row or column skips moving the active cell. SetEditor then chooses no
            ' editor, so the method leaves at the Nothing check below.
            If Me.m_curRow >= 0 AndAlso Me.m_curCol >= 0 Then
                'カレントセルに移動
                With Me.spd1
                    .ActiveSheet.SetActiveCell(Me.m_curRow, Me.m_curCol)        'アクティブシートの切り替え。(これ以降処理中のシートがアクティブシートとなる)
                    ' Nearest scrolls only as far as needed to bring the active cell into view.
                    .ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)
                End With
            End If

            'エディタを設定する
            SetEditor()
            ' No editor exists when the cell is not one of the three amount fields or is not
            ' editable. The cell then keeps the grid's own behaviour.
            If Me.m_curEditor Is Nothing Then
                Exit Sub
            End If

            '値を更新する
            EditorUpdateFromCell()

            'カレントエディタを操作
            ResizeEditor()              'リサイズ
            Me.m_curEditor.Show()       '表示
            ' BringToFront keeps the editor drawn above the grid, which it overlays.
            Me.m_curEditor.BringToFront()
            If PI_EditorFocus Then
                Me.m_curEditor.Focus()  'フォーカスセット
            End If

        Catch ex As Exception
            Dim msg As String = ex.Message
            ' Frame 0 of a freshly built StackTrace is the method executing this Catch, so the
            ' message names this method and its class.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = msg & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Chooses and configures the editor for the current cell and leaves it in m_curEditor, or
    ''' leaves m_curEditor as Nothing when the cell gets no editor.
    ''' </summary>
    Private Sub SetEditor()

        Dim strErrMsg As String = ""
        Dim DanIdx As Integer, Fldidx As Integer
        Dim CellEditable As Boolean = False

        Try
            'カレントエディタを初期化
            Me.m_curEditor = Nothing

            ' Without a valid cell position there is nothing to look up, and m_curEditor stays
            ' Nothing.
            If Me.m_curRow < 0 OrElse Me.m_curCol < 0 Then
                Exit Sub
            End If

            'カレントセルに該当する項目Idxを取得
            SpdComm2.GetSpdFldIdx(Me.m_SpdInfo, Me.m_curRow, Me.m_curCol, DanIdx, Fldidx)

            'カレントセルを編集できるかどうかをみて、エディタを決める
            CellEditable = SpdComm.GetCellState_Editable(Me.spd1_Main, Me.m_curRow, Me.m_curCol)

            ' The three cases configure the same numeric editor identically. The range is
            ' ±99,999,999,999, which is 11 digits and matches the 11 passed to SetInputFields. A 0
            ' is also passed there, and the spin button is hidden.
            Select Case DanIdx
                Case fldId.HAIFU_KIN_KANZEI
                    ' A non-editable cell gets no editor, so a read-only amount is never opened
                    ' for input.
                    If CellEditable = True Then
                        With Me.txtEditorNum
                            .orgMinValue = -99999999999D
                            .orgMaxValue = 99999999999D
                            .SetInputFields(11, 0, "")                                                 '入力制限
                            .SetDisplayFields(0, ",")                                                  '全体表示
                            .SideButtons(0).Visible = False                                            'スピンボタン非表示
                            .ReadOnly = False
                            Me.m_curEditor = Me.txtEditorNum         'エディタをセット
                        End With
                    End If

                Case fldId.HAIFU_KIN_SYOKEIHI
                    If CellEditable = True Then
                        With Me.txtEditorNum
                            .orgMinValue = -99999999999D
                            .orgMaxValue = 99999999999D
                            .SetInputFields(11, 0, "")                                                 '入力制限
                            .SetDisplayFields(0, ",")                                                  '全体表示
                            .SideButtons(0).Visible = False                                            'スピンボタン非表示
                            .ReadOnly = False
                            Me.m_curEditor = Me.txtEditorNum         'エディタをセット
                        End With
                    End If

                Case fldId.HAIFU_KIN_SONOTA
                    If CellEditable = True Then
                        With Me.txtEditorNum
                            .orgMinValue = -99999999999D
                            .orgMaxValue = 99999999999D
                            .SetInputFields(11, 0, "")                                                 '入力制限
                            .SetDisplayFields(0, ",")                                                  '全体表示
                            .SideButtons(0).Visible = False                                            'スピンボタン非表示
                            .ReadOnly = False
                            Me.m_curEditor = Me.txtEditorNum         'エディタをセット
                        End With
                    End If

            End Select

            'カレントエディタにスプレッド項目Idxを入れる
            If Me.m_curEditor Is Nothing Then
                Exit Sub
            Else
                ' The Tag carries the field index to CellUpdateFromEditor, which decides where to
                ' write from it. Any editor chosen here must have its Tag set.
                Me.m_curEditor.Tag = DanIdx
            End If

        Catch ex As Exception
            '例外が発生した時の処理
            Dim msg As String = ex.Message
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = msg & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>セルの値をエディタにコピーする</summary>
    Private Sub EditorUpdateFromCell()
        Dim strErrMsg As String = ""
        Dim DanIdx As Integer, Fldidx As Integer
        Dim wDecVal As Decimal
        ' The sign starts at 0. It is changed only when DanIdx is one of the three amount fields.
        Dim signValue As GrapeCity.Win.Editors.ValueSignControl = 0

        Try
            ' With no current editor there is nothing to load. The field index is looked up only
            ' when an editor exists.
            If Me.m_curEditor Is Nothing Then
                Exit Sub
            Else
                'スプレッド項目Idxを表示情報から取ってくる
                SpdComm2.GetSpdFldIdx(Me.m_SpdInfo, Me.m_curRow, Me.m_curCol, DanIdx, Fldidx)
            End If

            'カレントエディタに値をセットする
            Select Case TypeName(Me.m_curEditor)
                Case "Ctl_GcColorText"                          'テキスト型のエディタの時の処理
                    With DirectCast(Me.m_curEditor, Ctl_GcColorText)
                        .Text = SpdComm.GetCellValue_String(Me.spd1_Main, m_curRow, m_curCol)
                        ' Modified is cleared after the text is loaded, so filling the editor from
                        ' the cell does not count as a user edit. CellUpdateFromEditor writes back
                        ' only when Modified is True.
                        .Modified = False
                    End With

                Case "Ctl_GcColorNum"                           '数値エディタの時の処理
                    wDecVal = SpdComm.GetCellValue_Decimal(Me.spd1_Main, m_curRow, m_curCol)
                    ' All three amount fields set the sign control to Positive. Any other field
                    ' index keeps the initial 0.
                    Select Case DanIdx
                        Case fldId.HAIFU_KIN_KANZEI
                            signValue = GrapeCity.Win.Editors.ValueSignControl.Positive

                        Case fldId.HAIFU_KIN_SYOKEIHI
                            signValue = GrapeCity.Win.Editors.ValueSignControl.Positive

                        Case fldId.HAIFU_KIN_SONOTA
                            signValue = GrapeCity.Win.Editors.ValueSignControl.Positive
                    End Select

                    With DirectCast(Me.m_curEditor, Ctl_GcColorNum)
                        ' The sign control is assigned before the value, and Modified is cleared
                        ' last so that neither assignment counts as an edit.
                        .ValueSign = signValue
                        .Value = wDecVal
                        .Modified = False
                    End With

                Case "Ctl_GcColorDate"                          '日付エディタの時の処理
                    With DirectCast(Me.m_curEditor, Ctl_GcColorDate)
                        ' The date editor is filled through Text with the cell's date value.
                        .Text = SpdComm.GetCellValue_Date(Me.spd1_Main, m_curRow, m_curCol)
                        .Modified = False
                    End With

                Case "Ctl_GcColorCombo"                         'コンボエディタの時の処理

            End Select
        Catch ex As Exception
            '例外が発生した時の処理
            Dim msg As String = ex.Message
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = msg & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>エディタのサイズを再設定する</summary>
    Private Sub ResizeEditor()
        ' Places the editor inside the cell's rectangle with a 2-pixel margin on every side. For
        ' example, a cell at (100, 40) sized 80×20 gives an editor at (102, 42) sized 76×16.
        Dim wRect As New Rectangle
        If Me.m_curEditor IsNot Nothing Then
            wRect = SpdComm.GetCellRectangle(Me.spd1, Me.spd1_Main, Me.m_curRow, Me.m_curCol)
            With Me.m_curEditor
                .Width = wRect.Width - 4
                .Height = wRect.Height - 4
                .Left = wRect.Left + 2
                .Top = wRect.Top + 2
            End With
        End If
    End Sub
    ''' <summary>
    ''' スプレッドのカレントセルにあるエディタを消す
    ''' </summary>
    Private Sub HideEditor(Optional ByVal PI_SpdFocus As Boolean = True)
        ' Writes the value back, hides the editor, optionally refocuses the grid and finally
        ' clears m_curEditor.
        Dim strErrMsg As String = ""

        Try
            ' A second call after the editor has been cleared returns immediately, so calling
            ' HideEditor twice is harmless.
            If Me.m_curEditor Is Nothing Then
                Exit Sub
            End If

            'エディタの値をセルにセットする
            CellUpdateFromEditor()

            'カレントエディタを非表示
            Me.m_curEditor.Hide()

            'スプレッドにフォーカスを戻す
            If PI_SpdFocus Then
                spd1.Focus()
            End If

            'カレントエディタを初期化
            Me.m_curEditor = Nothing

        Catch ex As Exception
            Dim msg As String = ex.Message
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = msg & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>カレントセルにエディタ値をコピーする</summary>
    Private Sub CellUpdateFromEditor(Optional ByVal PI_NewFocusCtl As Control = Nothing)
        ' Writes the editor's value into the grid when it was modified. On success it runs the
        ' record's follow-up processing and may enable F5.
        Dim strErrMsg As String = ""
        ' -1 means no field index. It stays -1 when the Tag is missing or not numeric.
        Dim curDanIdx As Integer = -1
        Dim wBaseDan As Integer
        Dim Mody As Boolean = False
        Dim wDecVal As Decimal = 0
        Dim bSet As Boolean = False

        Try
            If Me.m_curEditor Is Nothing Then
                Exit Sub
            End If

            'エディタやコンテナにフォーカスがあると、エディタからカレントセルへの値セットや
            'エディタの非表示/破棄などができず宜しくない。
            Me.ActiveControl = btnF12               '一旦フォーカスを外のコントロールに移す
            If PI_NewFocusCtl Is Nothing Then
                ' With no target control given, focus comes back to the editor itself, so the
                ' editor stays focused after the round trip through btnF12.
                Me.ActiveControl = Me.m_curEditor
            Else
                Me.ActiveControl = PI_NewFocusCtl
            End If

            '2段目の基準の段を求める
            wBaseDan = Me.m_curRow - (Me.m_curRow Mod Me.m_SpdInfo.DanSuu)

            'カレントエディタのタグに入れておいた「スプレッド項目Idx」を取得
            If IsNumeric(Me.m_curEditor.Tag) Then
                curDanIdx = CType(Me.m_curEditor.Tag, Integer)
            End If

            ' Exit Sub inside the Try still runs the Finally block, so this message is shown.
            If curDanIdx = -1 Then
                strErrMsg = "カレントセルに該当するスプレッド項目Idxがありません。(CellUpdateFromEditor関数)" & vbCrLf & "m_curEditor.Tag = " & CType(Me.m_curEditor.Tag, String)
                Exit Sub
            End If

            '--------------------------------------------------------------------------------
            '   値のセット
            '--------------------------------------------------------------------------------
            Select Case TypeName(Me.m_curEditor)
                Case "Ctl_GcColorText"
                    With DirectCast(Me.m_curEditor, Ctl_GcColorText)
                        ' Every branch reads Modified. This value alone decides whether the grid
                        ' is written below.
                        Mody = .Modified                         'Modified=Trueの時, セルの値を更新する
                        Dim wText As String = .Text
                    End With

                Case "Ctl_GcColorNum"
                    With DirectCast(Me.m_curEditor, Ctl_GcColorNum)
                        Mody = .Modified                         'Modified=Trueの時, セルの値を更新する
                        ' The numeric editor's Value is converted to Decimal. wDecVal is the value
                        ' written to the amount cell below.
                        wDecVal = CType(.Value, Decimal)
                    End With

                Case "Ctl_GcColorDate"
                    With DirectCast(Me.m_curEditor, Ctl_GcColorDate)
                        Mody = .Modified                        '.ModifiedがTrueの時, セルの値を更新する
                        If .Value IsNot Nothing Then
                            Dim wText As String = Trim(.Text)
                        End If
                    End With

                Case "Ctl_GcColorCombo"
                    With DirectCast(Me.m_curEditor, Ctl_GcColorCombo)
                        Mody = .Modified

                        If .DropDownStyle = ComboBoxStyle.DropDownList Then
                            Dim Idx As Integer = .SelectedIndex
                            Dim Tag As String = CType(.SelectedItem.Tag, String)
                            Dim Val As String = .SelectedItem.Text
                        Else
                            Dim wText As String = Trim(.Text)
                        End If
                    End With

            End Select

            '--------------------------------------------------------------------------------
            '   対象
            '--------------------------------------------------------------------------------
            'モディファイフラグがTrueならセルを更新
            If Mody = True Then
                ' The target cell comes from the field definition: the row is the record's base
                ' row plus its Dan offset, and the column is Retu. m_curCol is not used. bSet is
                ' filled by reference from SetCellValue_Decimal.
                Select Case curDanIdx
                    Case fldId.HAIFU_KIN_KANZEI
                        With Me.m_SpdInfo.Fld(fldId.HAIFU_KIN_KANZEI)
                            Call SpdComm.SetCellValue_Decimal(Me.spd1_Main, wBaseDan + .Dan, .Retu, wDecVal, bSet)
                            ' The follow-up processing gets the record's base row, so it works on
                            ' the whole record rather than on the edited cell.
                            If bSet Then Call SpdInput_On_HaifuKin(wBaseDan)
                        End With

                    Case fldId.HAIFU_KIN_SYOKEIHI
                        With Me.m_SpdInfo.Fld(fldId.HAIFU_KIN_SYOKEIHI)
                            Call SpdComm.SetCellValue_Decimal(Me.spd1_Main, wBaseDan + .Dan, .Retu, wDecVal, bSet)
                            If bSet Then Call SpdInput_On_HaifuKin(wBaseDan)
                        End With

                    Case fldId.HAIFU_KIN_SONOTA
                        With Me.m_SpdInfo.Fld(fldId.HAIFU_KIN_SONOTA)
                            Call SpdComm.SetCellValue_Decimal(Me.spd1_Main, wBaseDan + .Dan, .Retu, wDecVal, bSet)
                            If bSet Then Call SpdInput_On_HaifuKin(wBaseDan)
                        End With

                    ' A Tag that is numeric but not one of the three amount fields is reported
                    ' through the Finally block without writing anything.
                    Case Else
                        strErrMsg = "カレントセルに該当するスプレッド項目Idxがありません。(CellUpdateFromEditor関数)" & vbCrLf & "m_curEditor.Tag = " & CType(Me.m_curEditor.Tag, String)
                End Select
            End If

            ' bSet stays False unless a write reported success, so F5 is enabled only after an
            ' actual cell update.
            If bSet Then
                ChangeKosinBtnStateToCanUse()
            End If

        Catch ex As Exception
            '例外が発生した時の処理
            Dim msg As String = ex.Message
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = msg & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Tab is caught here because a dialog key is processed before the focused control's key events
    ''' fire.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        '[Tab]をキーイベント前にキャッチする
        If Microsoft.VisualBasic.Mid(Me.ActiveControl.Name, 4, 6) = "Editor" Then
            If keyData = Keys.Tab Then
                ' Focus is moved onward from the grid, and True is returned so the default Tab
                ' navigation does not also run.
                Com09.SetFocusToNextControl(Me, spd1, True, True, True)
                Return True
            Else
                Return MyBase.ProcessDialogKey(keyData)
            End If
        Else
            Return MyBase.ProcessDialogKey(keyData)
        End If
    End Function

    ''' <summary>一覧キーダウン</summary>
    ''' <param name="sender">キー押下コントロール</param>
    ''' <param name="e">キー押下イベントパラメータ</param>
    ''' <returns>処理済みの場合True（抜ける）、未処理の場合false（続ける）</returns>
    Private Function FncItiranKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) As Boolean

        Dim strErrMsg As String = ""

        Try
            'ドロップダウンリストが開いている場合は何もしない
            If CtlDef.GetCustomControlIsDroppedDown(sender) = True Then
                Exit Try
            End If

            'スゴイ件数の場合の対策 ここで返さないと、「スプレッドに対するキーイベント」が発生する
            If spd1_Main.RowCount = 0 Then
                Exit Try
            End If

            ' SearchNextCell fills these by reference. A result equal to the current cell means
            ' there is nowhere to move.
            Dim NextRow As Integer
            Dim NextCol As Integer

            '移動先を求め、セットする
            Select Case e.KeyCode
                Case Keys.Enter
                    'エンター
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then     'Enterのみ

                        ' Enter commits the value before searching, so the cell is updated even
                        ' when no move follows.
                        CellUpdateFromEditor()

                        Call SpdComm2.SearchNextCell(Me.m_SpdInfo, Me.spd1_Main, Me.m_curRow, Me.m_curCol, SpdComm2.SearchDirection.NextEditableNoSkip, NextRow, NextCol)
                        ' When there is no other editable cell, the editor stays open on the
                        ' current cell and the key is left unhandled.
                        If NextRow = Me.m_curRow AndAlso NextCol = Me.m_curCol Then        '移動先がカレントセルと同じ時は何もしない(キーイベント終了へ)
                            Exit Try
                        End If

                        '修飾キーが押されていない場合のみ、エディタを消してカーソルを移動、新位置にエディタを表示
                        'これをしないと、Enter時の「メッセージボックス出力」などの時おかしくなる
                        e.Handled = True
                        Call HideEditor()
                        Me.spd1_Main.SetActiveCell(NextRow, NextCol)
                        ' Enter is the only move that passes True for PI_AutoSansyo. The arrow
                        ' keys use the defaults.
                        Call ShowEditor(NextRow, NextCol, True, True)

                    Else                            'Enter+Ctrl、Enter+Alt、Enter+Ctrl+Altは何もしない(キーイベント終了へ)
                        Exit Try
                    End If

                Case Keys.Up
                    '↑キー
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        ' Row 0 is the top boundary. Up does nothing there.
                        If Me.m_curRow = 0 Then                             'アクティブセルが一番上の時は何もしない(キーイベント終了へ)
                            Exit Try
                        Else
                            Call SpdComm2.SearchNextCell(Me.m_SpdInfo, Me.spd1_Main, Me.m_curRow, Me.m_curCol, SpdComm2.SearchDirection.Up, NextRow, NextCol)
                            If NextRow = Me.m_curRow AndAlso NextCol = Me.m_curCol Then        '移動先がカレントセルと同じ時は何もしない(キーイベント終了へ)
                                Exit Try
                            End If
                        End If

                        e.Handled = True
                        Call HideEditor()
                        Me.spd1_Main.SetActiveCell(NextRow, NextCol)
                        Call ShowEditor(NextRow, NextCol)

                    Else                                'Shiftなど、修飾キーが押されている時は何もしない(キーイベント終了へ)
                        Exit Try
                    End If

                Case Keys.Down
                    '↓キー
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        ' The last grid row is the bottom boundary. Down does nothing there.
                        If Me.m_curRow = Me.spd1_Main.RowCount - 1 Then     'アクティブセルが一番下の時は何もしない(キーイベント終了へ)
                            Exit Try
                        Else
                            Call SpdComm2.SearchNextCell(Me.m_SpdInfo, Me.spd1_Main, Me.m_curRow, Me.m_curCol, SpdComm2.SearchDirection.Down, NextRow, NextCol)
                            If NextRow = Me.m_curRow AndAlso NextCol = Me.m_curCol Then        '移動先がカレントセルと同じ時は何もしない(キーイベント終了へ)
                                Exit Try
                            End If
                        End If

                        e.Handled = True
                        Call HideEditor()
                        Me.spd1_Main.SetActiveCell(NextRow, NextCol)
                        Call ShowEditor(NextRow, NextCol)

                    Else                                'Shiftなど、修飾キーが押されている時は何もしない(キーイベント終了へ)
                        Exit Try
                    End If

                Case Keys.Left
                    '←キー
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        ' Column 0 is the left boundary. Left does nothing there.
                        If Me.m_curCol = 0 Then                             'アクティブセルが一番左の時は何もしない(キーイベント終了へ)
                            Exit Try
                        Else
                            ' In a text or number editor, Left leaves the cell only when the
                            ' editor is read-only or the caret is at position 0 with no selection.
                            ' Otherwise the key just moves the caret. For example, with the caret
                            ' at 2 in "1234", Left stays in the editor.
                            If TypeOf (sender) Is GrapeCity.Win.Editors.GcTextBox Then
                                Dim txt As GrapeCity.Win.Editors.GcTextBox = DirectCast(sender, GrapeCity.Win.Editors.GcTextBox)
                                If txt.ReadOnly = True OrElse _
                                  (txt.SelectionStart = 0 And txt.SelectionLength = 0) Then
                                Else
                                    '何もしない(キーイベント終了へ)
                                    Exit Try
                                End If

                            ElseIf TypeOf (sender) Is GrapeCity.Win.Editors.GcNumber Then
                                Dim num As GrapeCity.Win.Editors.GcNumber = DirectCast(sender, GrapeCity.Win.Editors.GcNumber)
                                If num.ReadOnly = True OrElse _
                                  (num.SelectionStart = 0 And num.SelectionLength = 0) Then
                                Else
                                    '何もしない(キーイベント終了へ)
                                    Exit Try
                                End If

                            End If

                            Call SpdComm2.SearchNextCell(Me.m_SpdInfo, Me.spd1_Main, Me.m_curRow, Me.m_curCol, SpdComm2.SearchDirection.Left, NextRow, NextCol)
                            If NextRow = Me.m_curRow AndAlso NextCol = Me.m_curCol Then        '移動先がカレントセルと同じ時は何もしない(キーイベント終了へ)
                                Exit Try
                            End If
                        End If

                        ' Only a move that passed the checks above marks the key handled and
                        ' relocates the editor.
                        e.Handled = True
                        Call HideEditor()
                        Me.spd1_Main.SetActiveCell(NextRow, NextCol)
                        Call ShowEditor(NextRow, NextCol)

                    Else                                'Shiftなど、修飾キーが押されている時は何もしない(キーイベント終了へ)
                        Exit Try
                    End If

                Case Keys.Right
                    '→キー
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        ' The right boundary is the displayed column count minus one, from
                        ' m_SpdInfo, not the grid's column count.
                        If Me.m_curCol = Me.m_SpdInfo.ColCnt_Dsp - 1 Then   'アクティブセルが一番右の時は何もしない(キーイベント終了へ)
                            Exit Try
                        Else
                            ' Right mirrors the Left rule: the caret must sit at the end of the
                            ' text with no selection. For "1234", that means caret position 4 and
                            ' a selection length of 0.
                            If TypeOf (sender) Is GrapeCity.Win.Editors.GcTextBox Then
                                Dim txt As GrapeCity.Win.Editors.GcTextBox = DirectCast(sender, GrapeCity.Win.Editors.GcTextBox)
                                If txt.ReadOnly = True OrElse _
                                  ((txt.SelectionStart = txt.Text.Length) And txt.SelectionLength = 0) Then
                                Else
                                    '何もしない(キーイベント終了へ)
                                    Exit Try
                                End If

                            ElseIf TypeOf (sender) Is GrapeCity.Win.Editors.GcNumber Then
                                Dim num As GrapeCity.Win.Editors.GcNumber = DirectCast(sender, GrapeCity.Win.Editors.GcNumber)
                                If num.ReadOnly = True OrElse _
                                  ((num.SelectionStart = num.Text.Length) And num.SelectionLength = 0) Then
                                Else
                                    '何もしない(キーイベント終了へ)
                                    Exit Try
                                End If

                            End If

                            Call SpdComm2.SearchNextCell(Me.m_SpdInfo, Me.spd1_Main, Me.m_curRow, Me.m_curCol, SpdComm2.SearchDirection.Right, NextRow, NextCol)
                            If NextRow = Me.m_curRow AndAlso NextCol = Me.m_curCol Then        '移動先がカレントセルと同じ時は何もしない(キーイベント終了へ)
                                Exit Try
                            End If
                        End If

                        ' Same hide, move and show sequence as the other arrow keys.
                        e.Handled = True
                        Call HideEditor()
                        Me.spd1_Main.SetActiveCell(NextRow, NextCol)
                        Call ShowEditor(NextRow, NextCol)

                    Else                                'Shiftなど、修飾キーが押されている時は何もしない(キーイベント終了へ)
                        Exit Try
                    End If

                ' Any other key is left unhandled, so the editor processes it normally.
                Case Else
                    'その他のキーの時は、キーイベント終了へ
                    Exit Try
            End Select

        Catch ex As Exception
            '例外が発生した時の処理をここに記述する
            Dim msg As String = ex.Message
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = msg & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        'エディタ内でのキーイベントを無かった事にするため
        Return e.Handled
    End Function

#End Region

End Class
