' Manages the in-cell editors of the spread grid `spd1` on this form, together with helpers that
' reset child controls' modified flags, enable drag-and-drop, and turn on the F5 button.
' `ShowEditor` stores the target cell in `m_curRow`/`m_curCol` and moves the grid's active cell
' there. It then calls `SetEditor`, which reads the field kind and editability of that cell from
' `m_SpdInfo`, configures one shared editor control and leaves it in `m_curEditor` (or Nothing).
' `ShowEditor` then copies the cell value into that editor, sizes it, shows it and can trigger an
' automatic F4 lookup. Both methods report exceptions in a message box from their Finally blocks
' instead of rethrowing.
Imports GrapeCity.Win.Editors

Partial Public Class FRM_D01_001
    Inherits FRM_COM01_001

#Region "変数宣言"

    '//**** 用紙レイアウト情報 ****//

    '//**** 編集列情報 ****//

    '//**** 編集状態 ****//

#End Region

    ''' <summary>
    ''' コントロール内の変更状態フラグを初期化
    ''' </summary>
    ''' <param name="PI_Container"></param>
    ''' <remarks></remarks>
    Private Overloads Sub InitChildCtrlModified(ByVal ParamArray PI_Container() As Control)
        ' Walks every container passed in and clears `Modified` on the known editor controls
        ' directly inside it; an empty argument list leaves everything untouched.
        Dim intLoop As Integer

        For intLoop = 0 To PI_Container.Length - 1
            For Each CHILD As Control In PI_Container(intLoop).Controls
                ' Matching is by the exact runtime class name from `TypeName`, so a control
                ' derived from one of these classes under another name is not reset.
                Select Case TypeName(CHILD)
                    Case "Ctl_GcColorText"
                        CType(CHILD, Ctl_GcColorText).Modified = False
                    Case "Ctl_GcColorNum"
                        CType(CHILD, Ctl_GcColorNum).Modified = False
                    Case "Ctl_GcColorDate"
                        CType(CHILD, Ctl_GcColorDate).Modified = False
                    Case "Ctl_GcColorCombo"
                        CType(CHILD, Ctl_GcColorCombo).Modified = False
                    Case "Ctl_GcCdBox"
                        CType(CHILD, Ctl_GcCdBox).Modified = False
                    ' Only Panel and GroupBox are searched recursively; children of other
                    ' container types keep their `Modified` state.
                    Case "Panel", "GroupBox"
                        If CHILD.HasChildren Then
                            Call InitChildCtrlModified(CHILD)
                        End If
                End Select
            Next
        Next
    End Sub

    ''' <summary>
    ''' 配下登録項目コントロールドラッグイベント許可
    ''' </summary>
    ''' <param name="PI_Container"></param>
    ''' <remarks></remarks>
    Private Sub InitChildCtrlAllowDrop(ByVal ParamArray PI_Container() As Control)
        ' Turns on drop support for every `Ctl_GcColorText` under the given containers whose first
        ' side button is visible, recursing into nested Panels and GroupBoxes.
        Dim intCont As Integer

        For intCont = 0 To PI_Container.Length - 1
            For Each CHILD As Control In PI_Container(intCont).Controls
                ' Unlike `InitChildCtrlModified`, `TypeOf` also matches derived classes, so
                ' subclasses of these controls are handled here too.
                Select Case True
                    Case (TypeOf CHILD Is Ctl_GcColorText)
                        '参照ボタンがある場合、許可
                        If CType(CHILD, Ctl_GcColorText).SideButtons.Count > 0 Then
                            ' A text box with side buttons but a hidden first button keeps its
                            ' current `AllowDrop` value; this method only ever sets it to True.
                            If CType(CHILD, Ctl_GcColorText).SideButtons(0).Visible <> ButtonVisibility.NotShown Then
                                CType(CHILD, Ctl_GcColorText).DropDown.AllowDrop = True
                            End If
                        End If

                    Case (TypeOf CHILD Is Panel OrElse TypeOf CHILD Is GroupBox)
                        If CHILD.HasChildren Then
                            Call InitChildCtrlAllowDrop(CHILD)
                        End If
                End Select
            Next
        Next
    End Sub

    ''' <summary>
    ''' KosinDB系ボタンの使用可能状態をオンに
    ''' </summary>
    Private Sub ChangeKosinBtnStateToCanUse()
        '追加モードかつ権限的にDB更新がある場合、F5ボタンのみ状態変更
        If m_Mode = MyMode.Edit_2 AndAlso _
                m_GamenKyoka.DbKousin AndAlso _
                Not btnF5.Enabled AndAlso _
                m_Kengen.Edit Then

            ' Reached only when all four conditions hold; when F5 is already enabled the call is
            ' skipped, so re-running this method does nothing.
            Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)

        End If
    End Sub

    '■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■
    '
    '   機能：エディタ表示処理
    '   引数：
    '       　in) PI_Row         ：表示する行
    '       　in) PI_Col         ：表示する列
    '       　in) PI_EditorFocus : エディタにフォーカスを渡すかどうか(省略可 ＊初期値 True)
    '   備考：
    '
    '■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■
    Private Sub ShowEditor(ByVal PI_Row As Integer, ByVal PI_Col As Integer, _
                            Optional ByVal PI_EditorFocus As Boolean = True, _
                            Optional ByVal PI_AutoSansyo As Boolean = False)

        'エラー名称
        Dim strMsg As String = ""

        ' Any exception below is turned into a message in the Catch block and shown from Finally,
        ' so callers never see it thrown.
        Try
            m_curCol = PI_Col
            m_curRow = PI_Row
            ' The previous editor reference is dropped before `SetEditor` runs, so a cell with no
            ' editor leaves `m_curEditor` as Nothing rather than the old control.
            m_curEditor = Nothing

            ' The explanation text is refreshed only when the editor is to receive focus, so a
            ' background redisplay leaves the current explanation alone.
            If PI_EditorFocus Then
                Call ShowSetumei("", PI_Row, PI_Col)  '説明表示
            End If

            'フォーカス設定
            If m_curRow >= 0 AndAlso m_curCol >= 0 Then
                ' Skipped when either index is negative; `SetEditor` then also returns with no
                ' editor, so the method exits at the Nothing check.
                With Me.spd1
                    .ActiveSheet.SetActiveCell(m_curRow, m_curCol)
                    .ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)
                End With

            End If
            'エディタ設定
            Call SetEditor()

            ' Leaving here still runs Finally, but `strMsg` is empty, so no message appears; the
            ' cell simply gets no editor.
            If m_curEditor Is Nothing Then Exit Sub

            'エディタにデータを転記
            Call EditorUpdateFromCell()

            'エディタリサイズ
            Call ResizeEditor()

            'エディタ表示
            m_curEditor.Show()
            ' The steps run in this order because the editor must be configured by `SetEditor`,
            ' filled from the cell, sized over it and shown before it can be focused.
            m_curEditor.BringToFront()
            If PI_EditorFocus Then
                m_curEditor.Focus()
            End If

            'パラメータ機能(自動参照)使用時
            If g_Settei.Kinou_ItemValue(0) Then
                ' The Tag holds the field kind that `SetEditor` stored; kind 19 always gets
                ' `txtEditorNum` with its side button shown, so the F4 handler below is given the
                ' right control.
                If IsNumeric(m_curEditor.Tag) AndAlso
                        CInt(m_curEditor.Tag) = 19 Then
                    If m_curEditor.Focused Then
                        If PI_AutoSansyo Then
                            ' The F4 key press is simulated by calling the KeyDown handler
                            ' directly. This only happens when focus actually reached the editor
                            ' and the caller asked for automatic lookup.
                            Dim evKey As New KeyEventArgs(Keys.F4)
                            Me.txtEditorNum_KeyDown(Me.txtEditorNum, evKey)
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            ' `GetFrame(0)` is the frame of the method running this Catch, so the message shows
            ' the exception text, that method's declaring type and its name.
            Dim st As New StackTrace() '呼び出し元の情報を取得するためのオブジェクト
            Dim sf As StackFrame = st.GetFrame(0)

            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally

            ' `strMsg` is non-empty only when the Catch block filled it, so a normal run shows
            ' nothing.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If


        End Try

    End Sub

    '-------------------------------
    ' エディタ設定
    '-------------------------------
    Private Sub SetEditor()
        'エラー名称
        Dim strMsg As String = ""
        ' Receives the field kind of the current cell from `GetSpdFldIdx`; the Select below picks
        ' the editor from it, and it is later stored in the editor's Tag.
        Dim intFldSysKB As Integer
        Dim blnEditable As Boolean = False
        Dim intTopRow As Integer
        Dim strPrevDenkuCd As String

        Try
            m_curEditor = Nothing

            ' With no valid current cell, `m_curEditor` stays Nothing, and `ShowEditor` stops
            ' after this call.
            If m_curRow < 0 OrElse m_curCol < 0 Then Exit Sub

            With m_SpdInfo
                ' Both lookups use the current row and column set by `ShowEditor`, so
                ' `m_curRow`/`m_curCol` must be assigned before this method is called.
                Call SpdComm2.GetSpdFldIdx(m_SpdInfo, m_curRow, m_curCol, intFldSysKB, 0)
                blnEditable = SpdComm.GetCellState_Editable(spd1_Main, m_curRow, m_curCol)

            End With

            '直前の電区コードを取得
            intTopRow = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)
            ' One record spans `DanSuu` grid rows, so this finds the first row of the current
            ' record. For example, with `DanSuu` 3 and `m_curRow` 7, 7 Mod 3 is 1 and `intTopRow`
            ' is 6.
            strPrevDenkuCd = ""
            ' Field 32's `Dan` is a row offset inside the record and `Retu` its column, so this
            ' reads that field's value from the same record as the current cell.
            With m_SpdInfo.Fld(32)
                strPrevDenkuCd = SpdComm.GetCellValue_String(spd1_Main, intTopRow + .Dan, .Retu)
            End With

            ' Each recognised field kind sets up one of the shared editor controls; kinds not
            ' listed, or listed kinds that are not editable, leave `m_curEditor` as Nothing.
            Select Case intFldSysKB
                Case 2      '電区
                    If blnEditable Then
                        m_curEditor = Me.cboEditor_Denku
                    End If
                Case 4    '得意先・請求先コード
                    ' Unlike most cases, this editor is chosen whenever the field is valid and
                    ' displayed, even if the cell is not editable; the editor then opens read-only
                    ' with its lookup button hidden.
                    If m_SpdInfo.Fld(4).IsYuko AndAlso m_SpdInfo.Fld(4).IsDisp Then
                        With Me.txtEditorStr_Cd
                            .MaxLength = 14
                            .ContentAlignment = ContentAlignment.MiddleLeft
                            .AllowSpace = AllowSpace.None
                            .Format = FK01.gusrEditerCharSet_MstCd.Format
                            .ImeMode = FK01.gusrEditerCharSet_MstCd.ImeMode
                            ' Hiding the lookup button for a read-only cell also stops drops,
                            ' because the block after the Select turns `AllowDrop` off when the
                            ' button is hidden.
                            If blnEditable Then
                                .SideButtons(0).Visible = ButtonVisibility.ShowAlways
                                .ReadOnly = False
                            Else
                                .SideButtons(0).Visible = ButtonVisibility.NotShown
                                .ReadOnly = True
                            End If
                            'ドラッグ＆ドロップを許可
                            If .SideButtons.Count > 0 AndAlso _
                                .SideButtons(0).Visible <> ButtonVisibility.NotShown Then
                                .DropDown.AllowDrop = True
                            End If
                        End With
                        ' `txtEditorStr_Cd` is shared with kinds 25 and 27, so every property
                        ' those cases use is set again here rather than relying on an earlier
                        ' setup.
                        m_curEditor = Me.txtEditorStr_Cd
                    End If
                Case 5   '6列目：得意先・請求先名1
                    If blnEditable Then
                        With Me.txtEditorStr_Nm
                            .MaxLength = 40
                            .ContentAlignment = ContentAlignment.MiddleLeft
                            .Format = ""
                            .AllowSpace = AllowSpace.Both
                            If m_Toksk.GAIKOKU_FL = FKDef.genmGaikokuFl.Soto Then
                                .ImeMode = ImeMode.Off
                            Else
                                .ImeMode = ImeMode.Hiragana
                            End If
                            ' The name editor's lookup button depends on the code read from field
                            ' 32 of the same record. Only the exact string "C90" shows it, and
                            ' this also decides whether drops are allowed after the Select.
                            If strPrevDenkuCd = "C90" Then
                                .SideButtons(0).Visible = ButtonVisibility.ShowAlways
                            Else
                                '直前の電区がC90以外なら得意先コード同様の扱い
                                .SideButtons(0).Visible = ButtonVisibility.NotShown
                            End If
                            .ReadOnly = False
                        End With
                        m_curEditor = Me.txtEditorStr_Nm
                    End If
                Case 6    '仕入先名1
                    If blnEditable Then
                        With Me.txtEditorStr_Nm
                            .MaxLength = 40
                            .ContentAlignment = ContentAlignment.MiddleLeft
                            .Format = ""
                            .AllowSpace = AllowSpace.Both
                            If m_Toksk.GAIKOKU_FL = FKDef.genmGaikokuFl.Soto Then
                                .ImeMode = ImeMode.Off
                            Else
                                .ImeMode = ImeMode.Hiragana
                            End If
                            ' `txtEditorStr_Nm` serves several name and one-character fields, so
                            ' the side button and `ReadOnly` are set explicitly in each case that
                            ' uses it.
                            .SideButtons(0).Visible = ButtonVisibility.NotShown
                            .ReadOnly = False
                        End With
                        m_curEditor = Me.txtEditorStr_Nm
                    End If
                Case 27 '28列目：税区分コード
                    ' Like kind 4, the editor opens even for a non-editable cell. Here the lookup
                    ' button stays visible and enabled, with only typing blocked through
                    ' `ReadOnly`.
                    If m_SpdInfo.Fld(27).IsYuko AndAlso m_SpdInfo.Fld(27).IsDisp Then
                        With Me.txtEditorStr_Cd
                            .MaxLength = 4
                            .ContentAlignment = ContentAlignment.MiddleLeft
                            .AllowSpace = AllowSpace.None
                            .Format = FK01.gusrEditerCharSet_MstCd.Format
                            .ImeMode = ImeMode.Disable
                            .SideButtons(0).Visible = ButtonVisibility.ShowAlways
                            .ReadOnly = Not blnEditable
                            .SideButtons(0).Enabled = True
                            .DropDown.AllowDrop = True
                        End With
                        m_curEditor = Me.txtEditorStr_Cd
                    End If
                Case 9 '10列目：数量
                    If blnEditable Then
                        With txtEditorNum
                            ' Each numeric case sets its own bounds and field widths because
                            ' `txtEditorNum` is shared; here 0 to 999999 goes with an input width
                            ' of 6 and no decimals.
                            .orgMinValue = 0
                            .orgMaxValue = 999999
                            .SetInputFields(6, 0, "")
                            .SetDisplayFields(0, ",")
                            .SideButtons(0).Visible = ButtonVisibility.NotShown
                            .ReadOnly = False
                        End With
                        m_curEditor = Me.txtEditorNum

                    End If

                Case 10 '11列目：単価
                    If blnEditable Then
                        With txtEditorNum
                            ' Negative values are allowed here, within -99999 to 99999, with five
                            ' input digits and no decimals.
                            .orgMinValue = -99999
                            .orgMaxValue = 99999
                            .SetInputFields(5, 0, "")
                            .SetDisplayFields(0, ",")
                            .SideButtons(0).Visible = ButtonVisibility.NotShown
                            .ReadOnly = False
                        End With
                        m_curEditor = Me.txtEditorNum
                    End If

                Case 7 'エディタ：搬単
                    If blnEditable Then
                        With Me.txtEditorStr_Nm
                            ' A single character with Format "A" and no spaces or IME, centred in
                            ' the cell.
                            .MaxLength = 1
                            .ContentAlignment = ContentAlignment.MiddleCenter
                            .Format = "A"
                            .AllowSpace = AllowSpace.None
                            .ImeMode = ImeMode.Disable
                            .SideButtons(0).Visible = ButtonVisibility.NotShown
                            .ReadOnly = False
                        End With
                        m_curEditor = Me.txtEditorStr_Nm
                    End If
                Case 8 'エディタ：日報様式
                    If blnEditable Then
                        With Me.txtEditorStr_Nm
                            .MaxLength = 1
                            .ContentAlignment = ContentAlignment.MiddleCenter
                            .Format = "A"
                            .AllowSpace = AllowSpace.None
                            .ImeMode = ImeMode.Disable
                            .SideButtons(0).Visible = ButtonVisibility.NotShown
                            .ReadOnly = False
                        End With
                        m_curEditor = Me.txtEditorStr_Nm
                    End If
                Case 12   '税込み、税抜き金額
                    If blnEditable Then
                        With Me.txtEditorNum
                            .orgMinValue = -9999999
                            .orgMaxValue = 9999999
                            ' The number of decimal places comes from a shared setting in FK01 and
                            ' is used for both input and display, so changing that setting changes
                            ' the editor for this field.
                            .SetInputFields(7, FK01.gKetaJUR_SYOSU_DISP, "")
                            .SetDisplayFields(FK01.gKetaJUR_SYOSU_DISP, ",")
                            .SideButtons(0).Visible = ButtonVisibility.NotShown
                            .ReadOnly = False
                        End With
                        m_curEditor = Me.txtEditorNum

                    End If
                Case 11
                    If blnEditable Then
                        With Me.txtEditorNum
                            .orgMinValue = -9999999
                            .orgMaxValue = 9999999
                            .SetInputFields(7, FK01.gKetaSUR_SYOSU_DISP, "")
                            .SetDisplayFields(FK01.gKetaSUR_SYOSU_DISP, ",")
                            .SideButtons(0).Visible = ButtonVisibility.NotShown
                            .ReadOnly = False
                        End With
                        m_curEditor = Me.txtEditorNum
                    End If
                Case 14 '15列目（単位）
                    If blnEditable Then
                        ' IME is switched off when `m_Toksk.GAIKOKU_FL` equals `Soto` and set to
                        ' Hiragana otherwise; the same rule is used for the other free-text
                        ' editors in this method.
                        If m_Toksk.GAIKOKU_FL = FKDef.genmGaikokuFl.Soto Then
                            Me.cboEditor_Tani.ImeMode = ImeMode.Off
                        Else
                            Me.cboEditor_Tani.ImeMode = ImeMode.Hiragana
                        End If

                        m_curEditor = Me.cboEditor_Tani
                    End If
                Case 17    '単価（価格、文字列）
                    If blnEditable Then
                        With Me.txtEditorNum
                            .orgMinValue = -999999999
                            .orgMaxValue = 999999999

                            .SetInputFields(9, FK01.gKetaTANKA_SYOSU_DISP, "")
                            .SetDisplayFields(FK01.gKetaTANKA_SYOSU_DISP, ",")
                            .SideButtons(0).Visible = ButtonVisibility.NotShown
                            .ReadOnly = False
                        End With
                        m_curEditor = Me.txtEditorNum
                    End If
                Case 18
                    If blnEditable Then
                        With Me.txtEditorNum
                            ' The widest numeric range in this method, eleven digits with no
                            ' decimals; kind 20 uses the same setup.
                            .orgMinValue = -99999999999
                            .orgMaxValue = 99999999999

                            .SetInputFields(11, 0, "")
                            .SetDisplayFields(0, ",")

                            .SideButtons(0).Visible = ButtonVisibility.NotShown
                            .ReadOnly = False

                        End With
                        m_curEditor = Me.txtEditorNum
                    End If
                Case 19                    '売上原価単価(数値)
                    If blnEditable Then
                        With Me.txtEditorNum
                            .orgMinValue = -999999999
                            .orgMaxValue = 999999999
                            .SetInputFields(9, FK01.gKetaTANKA_SYOSU_DISP, "")
                            .SetDisplayFields(FK01.gKetaTANKA_SYOSU_DISP, ",")
                            ' This is the only numeric kind that shows the lookup button and is
                            ' also the kind `ShowEditor` checks for the automatic F4 lookup.
                            .SideButtons(0).Visible = ButtonVisibility.ShowAlways
                            .ReadOnly = False
                        End With
                        m_curEditor = Me.txtEditorNum
                    End If
                Case 20
                    If blnEditable Then
                        With Me.txtEditorNum
                            .orgMinValue = -99999999999
                            .orgMaxValue = 99999999999
                            .SetInputFields(11, 0, "")
                            .SetDisplayFields(0, ",")

                            .SideButtons(0).Visible = ButtonVisibility.NotShown
                            .ReadOnly = False
                        End With
                        m_curEditor = Me.txtEditorNum
                    End If
                Case 15
                    If blnEditable Then
                        With Me.txtEditorNum
                            .orgMinValue = -999999999
                            .orgMaxValue = 999999999
                            ' Decimal places are taken from the current target record (`m_Target`)
                            ' rather than a global setting, so they can differ between records.
                            .SetInputFields(9, m_Target.GAI_TANKA_KETA, "")
                            .SetDisplayFields(m_Target.GAI_TANKA_KETA, ",")
                            .SideButtons(0).Visible = ButtonVisibility.ShowAlways
                            .ReadOnly = False
                        End With
                        m_curEditor = Me.txtEditorNum
                    End If
                Case 16
                    If blnEditable Then
                        With Me.txtEditorNum
                            .orgMinValue = -99999999999
                            .orgMaxValue = 99999999999
                            .SetInputFields(11, m_Target.GAI_KIN_KETA, "")
                            .SetDisplayFields(m_Target.GAI_KIN_KETA, ",")
                            .SideButtons(0).Visible = ButtonVisibility.NotShown
                            .ReadOnly = False
                        End With
                        m_curEditor = Me.txtEditorNum
                    End If
                Case 25 '品名・機番コード
                    If blnEditable Then
                        With Me.txtEditorStr_Cd
                            .MaxLength = 14
                            .ContentAlignment = ContentAlignment.MiddleLeft
                            .AllowSpace = AllowSpace.None
                            .Format = FK01.gusrEditerCharSet_MstCd.Format
                            .ImeMode = FK01.gusrEditerCharSet_MstCd.ImeMode
                            ' The lookup button is always shown here, so the block after the
                            ' Select leaves drops enabled.
                            .SideButtons(0).Visible = ButtonVisibility.ShowAlways
                            .ReadOnly = False
                            'ドラッグ＆ドロップを許可
                            .DropDown.AllowDrop = True
                        End With
                        m_curEditor = Me.txtEditorStr_Cd
                    End If
                Case 21    '摘要                20byte用（備考入力用項目追加）
                    If blnEditable Then
                        ' The remarks combo list is reloaded each time this field is edited.
                        ' `strMsg` is passed along, and any text it holds when Finally runs is
                        ' shown as a message.
                        Call FK07.FK07_SetBikouLst(m_Bikou, Me.cboEditor_Bikou, strMsg, "", True)
                        If m_Toksk.GAIKOKU_FL = FKDef.genmGaikokuFl.Soto Then
                            Me.cboEditor_Bikou.ImeMode = ImeMode.Off
                        Else
                            Me.cboEditor_Bikou.ImeMode = ImeMode.Hiragana
                        End If
                        m_curEditor = Me.cboEditor_Bikou
                    End If
                Case 22    '摘要(備考入力用20Byte)
                    If blnEditable Then
                        With Me.txtEditorStr_Nm
                            .MaxLength = 20
                            .ContentAlignment = ContentAlignment.MiddleLeft
                            .Format = ""
                            .AllowSpace = AllowSpace.Both
                            If m_Toksk.GAIKOKU_FL = FKDef.genmGaikokuFl.Soto Then
                                .ImeMode = ImeMode.Off
                            Else
                                .ImeMode = ImeMode.Hiragana
                            End If
                            .SideButtons(0).Visible = ButtonVisibility.NotShown
                            .ReadOnly = False
                        End With
                        m_curEditor = Me.txtEditorStr_Nm
                    End If
                Case 24    '課税・非課税区分
                    If blnEditable Then
                        ' Kind 24 uses a combo box as its editor, so the text-editor drop check
                        ' after the Select does not apply to it.
                        m_curEditor = Me.cboEditor_Kazei
                    End If
            End Select
            ' This runs after the Select, so any text editor that ends up with a visible lookup
            ' button accepts drops, and one with the button hidden does not.
            If m_curEditor Is Me.txtEditorStr_Cd OrElse m_curEditor Is Me.txtEditorStr_Nm Then
                '参照ボタンがある場合、許可
                If CType(Me.m_curEditor, Ctl_GcColorText).SideButtons.Count > 0 Then
                    If CType(Me.m_curEditor, Ctl_GcColorText).SideButtons(0).Visible <> ButtonVisibility.NotShown Then
                        CType(Me.m_curEditor, Ctl_GcColorText).DropDown.AllowDrop = True
                    Else
                        CType(Me.m_curEditor, Ctl_GcColorText).DropDown.AllowDrop = False
                    End If
                End If
            End If
            ' Stored only when an editor was chosen, because Nothing has no Tag.
            If m_curEditor IsNot Nothing Then
                'この情報が必要ならTAGに入れておく
                m_curEditor.Tag = intFldSysKB
            End If

        Catch ex As Exception
            ' Same reporting pattern as in `ShowEditor`: the message names the method running the
            ' Catch and is shown from Finally.
            Dim st As New StackTrace() '呼び出し元の情報を取得するためのオブジェクト
            Dim sf As StackFrame = st.GetFrame(0)

            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally

            ' Shows either an exception message or any text left in `strMsg` by the remarks list
            ' load.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If


        End Try

    End Sub

End Class
