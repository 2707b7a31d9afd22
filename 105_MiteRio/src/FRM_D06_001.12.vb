' Manages one floating in-place editor that sits over the current cell of the spd1 grid.
' ShowEditor stores the target cell in m_curRow and m_curCol and scrolls to it. It then calls
' SetEditor to pick and set up a control from the cell's item ID, EditorUpdateFromCell to copy the
' cell value into it, and ResizeEditor to place it over the cell. HideEditor writes the value back
' through CellUpdateFromEditor and clears m_curEditor. Several cells share the same text and
' number controls, so each pick resets length, format, range and reference button. ShowEditor,
' SetEditor, EditorUpdateFromCell and HideEditor catch their exceptions and show them in a message
' box.
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Buttons

Imports MiteRio.FK01
Imports MiteRio.FK07
Imports MiteRio.FK13



Partial Public Class FRM_D06_001
    Inherits FRM_COM01_001


#Region "定数定義"


#End Region

#Region "変数定義"






#End Region

#Region "コントロール"

#End Region

#Region "民謡関数"


    '*************************************************************************************
    '機能：更新ボタン以外の状態の時に、登録ボタンの状態を、使用可能にする
    '
    '引数：なし
    '
    '戻値：なし
    '
    '備考：
    '*************************************************************************************
    Private Sub ChangeKosinBtnStateToCanUse()

        '編集モードかつ、画面に更新権限があり、更新ボタンが使用可能状態でない時
        If m_Mode = MyMode.Edit_2 AndAlso _
           m_GamenKyoka.DbKousin AndAlso _
           Not btnF5.Enabled AndAlso _
           m_Kengen.Edit Then

            '更新ボタンを直ぐに使用できるようにする
            SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)

        End If
    End Sub


    '*************************************************************************************
    '機能：エディタの表示と編集前の設定
    '
    '引数：PI_Row           - IN - 行番号
    '      PI_Col           - IN - 列番号
    '      PI_EditorFocus   - IN - エディタにフォーカスを設定するかどうかを示すフラグ
    '      PI_AutoSansyo    - IN - 参照画面利用が有効なとき自動で参照処理を呼び出すかどうか
    '戻値：なし
    '
    '備考：
    '*************************************************************************************
    Private Sub ShowEditor(ByVal PI_Row As Int32, _
                           ByVal PI_Col As Int32, _
                           Optional ByVal PI_EditorFocus As Boolean = True, _
                           Optional ByVal PI_AutoSansyo As Boolean = False)

        ' sSubName doubles as the error text: it stays empty unless the Catch fills it, and the
        ' Finally shows a message only when it is non-empty, so an exception never leaves this
        ' method.
        Dim sSubName As String = ""

        Try

            ' The target cell is stored first because SetEditor, EditorUpdateFromCell and
            ' ResizeEditor take no parameters and read the cell from these fields.
            m_curCol = PI_Col
            m_curRow = PI_Row

            ' Clearing the reference first means that if SetEditor throws or chooses nothing, the
            ' early exit below leaves no editor from the previous cell.
            m_curEditor = Nothing


            '説明文の設定
            If PI_EditorFocus Then
                ' The description is only refreshed when focus will go to the editor, so calls
                ' that show the editor without focus leave the description area unchanged.
                ShowSetumei("", PI_Row, PI_Col)
            End If


            With spd1

                ' A negative row or column skips moving the active cell; SetEditor then leaves
                ' m_curEditor empty, and the method exits at the Nothing check below.
                If m_curRow >= 0 AndAlso m_curCol >= 0 Then

                    'フォーカスのある位置の変更
                    .ActiveSheet.SetActiveCell(m_curRow, m_curCol)

                    'フォーカスのある位置へスクロール
                    .ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
                End If

                'エディタの設定
                SetEditor()

                ' SetEditor leaves the editor empty when the item has no case, when the cell is
                ' not editable for most items, or when a field is not enabled or not displayed.
                If m_curEditor Is Nothing Then

                    '一覧部にエディタが設定されていない場合
                    Exit Sub

                End If

                'セルの内容を取り込み
                EditorUpdateFromCell()

                'エディタのリサイズ
                ResizeEditor()

                'エディタ表示
                m_curEditor.Show()

                'エディタの前面へ移動
                m_curEditor.BringToFront()

                ' Focus is asked for only after Show and BringToFront, because a hidden control
                ' cannot take focus; the Focused test below depends on this step.
                If PI_EditorFocus Then
                    'エディタへのフォーカス設定
                    m_curEditor.Focus()
                End If


                'スペシャル入力が使用可である場合
                If g_Settei.Kinou_ItemValue(enmSettei_Kinou.Kinou_AUTO_TANKABOX) Then

                    ' The Tag holds the item ID stored at the end of SetEditor. The automatic
                    ' reference runs only when that ID is 24 and the editor really has focus, so a
                    ' call with PI_EditorFocus False never triggers it.
                    If IsNumeric(m_curEditor.Tag) AndAlso _
                           CInt(m_curEditor.Tag) = 24 AndAlso _
                           m_curEditor.Focused Then

                        ' A synthetic F4 KeyEventArgs is passed straight to the numeric editor's
                        ' key handler, so the same reference path runs as when the user presses
                        ' F4.
                        If PI_AutoSansyo Then

                            '売上単価で、参照処理が有効なとき、自動で参照処理を呼び出す
                            Dim objKeyEventArgs As New KeyEventArgs(Keys.F4)
                            txtEditorNum_KeyDown(txtEditorNum, objKeyEventArgs)
                        End If
                    End If

                End If


            End With

        Catch ex As Exception

            ' Frame 0 of a new StackTrace is the current method, so the message gives the
            ' exception text followed by this method's type and name.
            Dim sf As StackFrame = (New StackTrace).GetFrame(0)
            sSubName = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally

            If sSubName <> "" Then
                MessageBox.Show(sSubName, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub


    '*************************************************************************************
    '機能：セルに応じたエディタの設定
    '
    '引数：なし
    '
    '戻値：なし
    '
    '備考：
    '*************************************************************************************
    Private Sub SetEditor()

        ' As in ShowEditor, any non-empty sSubName at the end is shown by the Finally. It is also
        ' passed to the remark list loader below, so text left in it there is shown the same way.
        Dim sSubName As String = ""

        Try

            ' Reset so that each early exit, unmatched item ID or non-editable case leaves no
            ' editor, which callers test with Is Nothing.
            m_curEditor = Nothing


            If m_curRow < 0 OrElse m_curCol < 0 Then

                '一覧部にセルがない場合
                Exit Sub

            End If


            ' objState is the editability of this exact cell; most cases below assign an editor
            ' only when it is True.
            Dim objState As Boolean
            Dim iItemID As Int32
            Dim iDan As Int32


            '項目IDの取得
            SpdComm2.GetSpdFldIdx(m_SpdInfo, _
                                  m_curRow, m_curCol, _
                                  iItemID, iDan)

            '現在明細の編集可能判定
            objState = SpdComm.GetCellState_Editable(spd1_Main, m_curRow, m_curCol)


            '再計算処理セル数
            Dim iSaikeisanSel_Cnt As Int32 = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)

            ' iSaikeisanSel_Cnt above is the first grid row of the record that holds the current
            ' row. With DanSuu = 2 and m_curRow = 5, 5 - (5 Mod 2) = 4, and adding a field's Dan
            ' gives that field's row in the same record.
            Dim sDB_Tani As String = ""

            ' This is read for every cell, but only the HIN_NM1 case uses it, to decide the
            ' reference button.
            sDB_Tani = SpdComm.GetCellValue_String(spd1_Main, iSaikeisanSel_Cnt + m_SpdInfo.Fld(38).Dan, m_SpdInfo.Fld(38).Retu)


            ' Item IDs come from the row and column through m_SpdInfo. Each case sets up one
            ' shared control; any ID not listed leaves m_curEditor Nothing, so no editor is shown.
            Select Case iItemID

                Case fldId.DENKU_RM

                    If objState Then

                        '編集可能な場合

                        'デフォルトエディタ
                        m_curEditor = cboEditor_Denku

                    End If

                Case fldId.SYUKKA_RM

                    If objState Then

                        m_curEditor = cboEditor_Syukka

                    End If

                Case fldId.HIN_CD

                    ' Unlike most items, the code editor is used even when the cell is not
                    ' editable, as long as the field is enabled and displayed; it is then
                    ' read-only and its reference button is hidden.
                    If m_SpdInfo.Fld(fldId.HIN_CD).IsYuko AndAlso m_SpdInfo.Fld(fldId.HIN_CD).IsDisp Then

                        With txtEditorStr_Cd

                            .MaxLength = 14
                            .ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
                            .AllowSpace = AllowSpace.None
                            .Format = gusrEditerCharSet_MstCd.Format
                            .ImeMode = gusrEditerCharSet_MstCd.ImeMode
                            If objState Then

                                '編集可能な場合
                                .SideButtons(0).Visible = ButtonVisibility.ShowAlways '参照ボタン
                                .ReadOnly = False

                            Else

                                '編集不可の場合
                                .SideButtons(0).Visible = ButtonVisibility.NotShown  '参照ボタン
                                .ReadOnly = True

                            End If

                        End With

                        'デフォルトエディタ
                        m_curEditor = txtEditorStr_Cd

                    End If


                ' The reference button depends on the same record's sDB_Tani text matching "490"
                ' exactly as a string; the button's visibility also decides whether drop is
                ' allowed after the Select.
                Case fldId.HIN_NM1

                    If objState Then

                        '編集可能な場合
                        With txtEditorStr_Nm

                            .MaxLength = 40
                            .ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
                            .Format = ""
                            .AllowSpace = AllowSpace.Both
                            .ImeMode = ImeMode.Hiragana


                            If sDB_Tani = "490" Then

                                'コードが490の場合
                                .SideButtons(0).Visible = ButtonVisibility.ShowAlways '参照ボタン

                            Else

                                '上記以外の場合
                                .SideButtons(0).Visible = ButtonVisibility.NotShown  '参照ボタン

                            End If

                            .ReadOnly = False

                        End With

                        'デフォルトエディタ
                        m_curEditor = txtEditorStr_Nm

                    End If

                ' Uses the same control and settings as HIN_NM1, but the reference button is never
                ' shown.
                Case fldId.KIKAKU

                    If objState Then

                        '編集可能な場合
                        With txtEditorStr_Nm

                            .MaxLength = 40
                            .ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
                            .Format = ""
                            .AllowSpace = AllowSpace.Both
                            .ImeMode = ImeMode.Hiragana

                            '------------------------------------------------------------------------------
                            .SideButtons(0).Visible = ButtonVisibility.NotShown  '参照ボタン無し
                            '------------------------------------------------------------------------------

                            .ReadOnly = False

                        End With

                        'デフォルトエディタ
                        m_curEditor = txtEditorStr_Nm

                    End If

                Case fldId.SOUKO_CD

                    ' The lot flag is read from the Hin_LOT_FL cell of the same record and used
                    ' only in the button rule below.
                    Dim tLotFl As genmLotFl = SpdComm.GetCellValue_Integer(spd1_Main, iSaikeisanSel_Cnt + m_SpdInfo.Fld(fldId.Hin_LOT_FL).Dan, m_SpdInfo.Fld(fldId.Hin_LOT_FL).Retu)

                    If m_SpdInfo.Fld(fldId.SOUKO_CD).IsYuko AndAlso m_SpdInfo.Fld(fldId.SOUKO_CD).IsDisp Then

                        With txtEditorStr_Cd

                            .MaxLength = 4
                            .ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
                            .AllowSpace = AllowSpace.None
                            .Format = gusrEditerCharSet_MstCd.Format
                            .ImeMode = ImeMode.Disable


                            ' The button is hidden only for a lot item whose cell is not editable.
                            ' A non-lot item keeps the button even when read-only, and the button
                            ' is enabled in both cases.
                            If tLotFl = genmLotFl.Lot AndAlso Not objState Then

                                'ロット品で編集不可の場合
                                .SideButtons(0).Visible = ButtonVisibility.NotShown  '参照ボタン

                            Else

                                '上記以外の場合
                                .SideButtons(0).Visible = ButtonVisibility.ShowAlways  '参照ボタン

                            End If

                            ' Editability is expressed through ReadOnly here rather than by
                            ' skipping the editor, so a non-editable warehouse cell still gets a
                            ' visible editor.
                            .ReadOnly = Not objState
                            .SideButtons(0).Enabled = True


                        End With

                        'デフォルトエディタ
                        m_curEditor = txtEditorStr_Cd

                    End If

                Case fldId.LOT_NO
                    ' The lot number editor applies only when the record's lot flag cell reads 1;
                    ' any other value leaves no editor.
                    If SpdComm.GetCellValue_Integer(spd1_Main, iSaikeisanSel_Cnt + m_SpdInfo.Fld(fldId.Hin_LOT_FL).Dan, m_SpdInfo.Fld(fldId.Hin_LOT_FL).Retu) = 1 Then
                        ' Exit Select jumps to the drop and Tag steps with m_curEditor still
                        ' Nothing, so ShowEditor exits without showing anything.
                        If Not m_SpdInfo.Fld(fldId.LOT_NO).IsYuko OrElse Not m_SpdInfo.Fld(fldId.LOT_NO).IsDisp Then Exit Select

                        If objState Then

                            '編集可能な場合
                            With txtEditorStr_Cd

                                .MaxLength = 12
                                .ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
                                .AllowSpace = AllowSpace.Narrow
                                .Format = gusrEditerCharSet_MstCd.Format
                                .ImeMode = ImeMode.Disable

                                .SideButtons(0).Visible = ButtonVisibility.ShowAlways '参照ボタン
                                ' The text is read-only even though the cell is editable, so a
                                ' value can be entered only through the reference button, which is
                                ' shown and enabled here.
                                .ReadOnly = True
                                .SideButtons(0).Enabled = True

                            End With


                            'デフォルトエディタ
                            m_curEditor = txtEditorStr_Cd

                        End If
                    End If

                ' The date editor is used as it is; nothing is set up per cell.
                Case 10

                    If objState Then

                        'デフォルトエディタ
                        m_curEditor = txtEditorYmd

                    End If


                Case fldId.IRI_SUR

                    If objState Then

                        'デフォルトエディタ
                        With txtEditorNum

                            ' Six integer digits with no decimals match the 0 to 999999 range, so
                            ' negative entries are refused for this item.
                            .orgMinValue = 0
                            .orgMaxValue = 999999

                            .SetInputFields(6, 0, "")
                            .SetDisplayFields(0, ",")

                            .SideButtons(0).Visible = ButtonVisibility.NotShown  '参照ボタン
                            .ReadOnly = False

                        End With

                        m_curEditor = txtEditorNum

                    End If


                Case fldId.CASE_SUR


                    If objState Then

                        'デフォルトエディタ
                        With txtEditorNum

                            ' Negative values are allowed here, and the five-digit input width
                            ' matches the ±99999 range.
                            .orgMinValue = -99999
                            .orgMaxValue = 99999

                            .SetInputFields(5, 0, "")
                            .SetDisplayFields(0, ",")

                            .SideButtons(0).Visible = ButtonVisibility.NotShown  '参照ボタン
                            .ReadOnly = False

                        End With

                        m_curEditor = txtEditorNum

                    End If

                Case fldId.G_TANKA_FL

                    If objState Then

                        'デフォルトエディタ
                        With txtEditorStr_Nm

                            .MaxLength = 1
                            .ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
                            .Format = "A"
                            .AllowSpace = AllowSpace.None
                            .ImeMode = ImeMode.Disable
                            .SideButtons(0).Visible = ButtonVisibility.NotShown '参照ボタン
                            .ReadOnly = False

                        End With

                        m_curEditor = txtEditorStr_Nm

                    End If

                Case fldId.TANKA_FL

                    If objState Then

                        'デフォルトエディタ
                        With txtEditorStr_Nm

                            .MaxLength = 1
                            .ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
                            .Format = "A"
                            .AllowSpace = AllowSpace.None
                            .ImeMode = ImeMode.Disable
                            .SideButtons(0).Visible = ButtonVisibility.NotShown '参照ボタン
                            .ReadOnly = False

                        End With

                        m_curEditor = txtEditorStr_Nm

                    End If

                Case fldId.JUR   '発注数

                    If objState Then
                        'デフォルトエディタ
                        With txtEditorNum

                            .orgMinValue = -9999999
                            .orgMaxValue = 9999999

                            ' The decimal digit count comes from a global setting and is used for
                            ' both input and display, so the editor shows the same precision it
                            ' accepts.
                            .SetInputFields(7, gKetaJUR_SYOSU_DISP, "")
                            .SetDisplayFields(gKetaJUR_SYOSU_DISP, ",")
                            .SideButtons(0).Visible = ButtonVisibility.NotShown  '参照ボタン
                            .ReadOnly = False

                        End With

                        m_curEditor = txtEditorNum

                    End If


                Case fldId.SUR

                    If objState Then
                        'デフォルトエディタ
                        With txtEditorNum

                            .orgMinValue = -9999999
                            .orgMaxValue = 9999999

                            ' Same range as JUR, but the decimal count comes from its own global
                            ' setting.
                            .SetInputFields(7, gKetaSUR_SYOSU_DISP, "")
                            .SetDisplayFields(gKetaSUR_SYOSU_DISP, ",")
                            .SideButtons(0).Visible = ButtonVisibility.NotShown  '参照ボタン
                            .ReadOnly = False

                        End With

                        m_curEditor = txtEditorNum

                    End If


                Case fldId.TANI_NM

                    If objState Then

                        'デフォルトエディタ

                        cboEditor_Tani.ImeMode = Windows.Forms.ImeMode.Hiragana
                        ' The combo's IME is reset on each pick because the control is shared
                        ' across uses and may have been left in another mode.
                        m_curEditor = cboEditor_Tani

                    End If

                Case fldId.GENTANKA

                    If objState Then

                        'デフォルトエディタ
                        With txtEditorNum

                            ' GENTANKA and TANKA share range and digit settings; TANKA differs
                            ' only in showing the reference button.
                            .orgMinValue = -999999999
                            .orgMaxValue = 999999999

                            .SetInputFields(9, gKetaTANKA_SYOSU_DISP, "")
                            .SetDisplayFields(gKetaTANKA_SYOSU_DISP, ",")
                            .SideButtons(0).Visible = ButtonVisibility.NotShown  '参照ボタン
                            .ReadOnly = False

                        End With

                        m_curEditor = txtEditorNum

                    End If


                Case fldId.GEN_ZEIOFF

                    If objState Then

                        'デフォルトエディタ
                        With txtEditorNum

                            ' Eleven integer digits with no decimals match the ±99999999999 range.
                            .orgMinValue = -99999999999
                            .orgMaxValue = 99999999999

                            .SetInputFields(11, 0, "")
                            .SetDisplayFields(0, ",")
                            .SideButtons(0).Visible = ButtonVisibility.NotShown  '参照ボタン
                            .ReadOnly = False

                        End With

                        m_curEditor = txtEditorNum

                    End If

                Case fldId.TANKA

                    If objState Then

                        'デフォルトエディタ
                        With txtEditorNum

                            .orgMinValue = -999999999
                            .orgMaxValue = 999999999

                            .SetInputFields(9, gKetaTANKA_SYOSU_DISP, "")
                            .SetDisplayFields(gKetaTANKA_SYOSU_DISP, ",")
                            .SideButtons(0).Visible = ButtonVisibility.ShowAlways  '参照ボタン
                            .ReadOnly = False

                        End With

                        m_curEditor = txtEditorNum

                    End If


                Case fldId.KIN

                    If objState Then

                        'デフォルトエディタ
                        With txtEditorNum

                            .orgMinValue = -99999999999
                            .orgMaxValue = 99999999999

                            .SetInputFields(11, 0, "")
                            .SetDisplayFields(0, ",")
                            .SideButtons(0).Visible = ButtonVisibility.NotShown  '参照ボタン
                            .ReadOnly = False

                        End With

                        m_curEditor = txtEditorNum

                    End If

                Case 20

                    If objState Then

                        'デフォルトエディタ
                        With txtEditorNum

                            .orgMinValue = -999999999
                            .orgMaxValue = 999999999

                            ' For item 20 the decimal count comes from m_Target rather than a
                            ' global setting, and input and display use the same count.
                            .SetInputFields(9, m_Target.GAI_TANKA_KETA, "")
                            .SetDisplayFields(m_Target.GAI_TANKA_KETA, ",")
                            .SideButtons(0).Visible = ButtonVisibility.ShowAlways  '参照ボタン
                            .ReadOnly = False

                        End With

                        m_curEditor = txtEditorNum

                    End If

                Case 21

                    If objState Then

                        'デフォルトエディタ
                        With txtEditorNum

                            .orgMinValue = -99999999999
                            .orgMaxValue = 99999999999

                            ' Item 21 follows the same pattern, with an eleven-digit width and
                            ' decimals from m_Target.
                            .SetInputFields(11, m_Target.GAI_KIN_KETA, "")
                            .SetDisplayFields(m_Target.GAI_KIN_KETA, ",")
                            .SideButtons(0).Visible = ButtonVisibility.NotShown  '参照ボタン
                            .ReadOnly = False

                        End With

                        m_curEditor = txtEditorNum

                    End If

                Case fldId.SIRSK_CD

                    If objState Then

                        With txtEditorStr_Cd

                            .MaxLength = 14
                            .ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
                            .AllowSpace = AllowSpace.None
                            .Format = gusrEditerCharSet_MstCd.Format
                            .ImeMode = gusrEditerCharSet_MstCd.ImeMode
                            .SideButtons(0).Visible = ButtonVisibility.ShowAlways '参照ボタン
                            .ReadOnly = False
                            ' This True is set again by the drop step after the Select, which keys
                            ' drop on the visible reference button; that button is shown here, so
                            ' the result is the same.
                            .DropDown.AllowDrop = True

                        End With

                        'デフォルトエディタ
                        m_curEditor = txtEditorStr_Cd

                    End If

                Case fldId.BIKOU

                    If objState Then
                        'デフォルトエディタ
                        FK07.FK07_SetBikouLst(m_Bikou, cboEditor_Bikou, sSubName, "", True)


                        ' The remark list is reloaded from m_Bikou each time this cell is picked,
                        ' before the combo is shown.
                        cboEditor_Bikou.ImeMode = System.Windows.Forms.ImeMode.Hiragana
                        m_curEditor = cboEditor_Bikou

                    End If

                Case fldId.BIKOU2

                    If objState Then

                        With txtEditorStr_Nm

                            ' The second remark uses the shared name editor with a 20-character
                            ' limit and no reference button.
                            .MaxLength = 20
                            .ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
                            .Format = ""
                            .AllowSpace = AllowSpace.Both
                            .ImeMode = ImeMode.Hiragana
                            .SideButtons(0).Visible = ButtonVisibility.NotShown '参照ボタン
                            .ReadOnly = False

                        End With

                        'デフォルトエディタ
                        m_curEditor = txtEditorStr_Nm

                    End If

                Case fldId.KAZEI_RM

                    If objState Then

                        m_curEditor = cboEditor_Kazei

                    End If

            End Select


            'エディタに参照ボタンが表示されている場合、ドロップを許可する
            If m_curEditor Is txtEditorStr_Cd OrElse _
                m_curEditor Is txtEditorStr_Nm Then

                ' Drop is first turned off for both shared text editors and then turned on only
                ' when the first side button is visible, so no setting from a previous cell
                ' carries over.
                DirectCast(m_curEditor, Ctl_GcColorText).DropDown.AllowDrop = False


                ' The count is checked before SideButtons(0) is read, so a control without side
                ' buttons does not throw here.
                If DirectCast(m_curEditor, Ctl_GcColorText).SideButtons.Count > 0 Then


                    If DirectCast(m_curEditor, Ctl_GcColorText).SideButtons(0).Visible <> ButtonVisibility.NotShown Then

                        'ドロップを許可する
                        DirectCast(m_curEditor, Ctl_GcColorText).DropDown.AllowDrop = True


                    End If

                End If

            End If


            If m_curEditor IsNot Nothing Then

                ' The item ID is kept in Tag so that later code can tell which field the shared
                ' control is editing; ShowEditor's test for 24 reads it.
                m_curEditor.Tag = iItemID

            End If

        Catch ex As Exception

            Dim sf As StackFrame = (New StackTrace).GetFrame(0)
            sSubName = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally

            If sSubName <> "" Then
                MessageBox.Show(sSubName, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub

    '*************************************************************************************
    '機能：セルの内容をエディタに設定
    '
    '引数：なし
    '戻値：なし
    '
    '備考：
    '*************************************************************************************
    Private Sub EditorUpdateFromCell()

        Dim sSubName As String = ""
        Dim iItemID As Int32
        Dim iDan As Int32


        Try

            ' SetEditor left no editor, so there is nothing to load; the resets at the end are
            ' skipped too.
            If m_curEditor Is Nothing Then
                'エディタがない場合
                Exit Sub
            End If

            SpdComm2.GetSpdFldIdx(m_SpdInfo, m_curRow, m_curCol, iItemID, iDan)

            Dim dec As Decimal

            Dim DB_Denku_Cd As String

            '再計算処理セル数
            Dim iSaikeisanSel_Cnt As Int32 = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)


            '選択単価
            Dim M_Denku_Idx As Int32
            Dim ValSignCtl As ValueSignControl = ValueSignControl.NoControl

            ' The record's class code is looked up in m_Denku; the index drives both the sign
            ' rules and the DENKU_RM combo selection. Non-numeric and non-combo editors do not use
            ' it.
            DB_Denku_Cd = SpdComm.GetCellValue_String(spd1_Main, iSaikeisanSel_Cnt + m_SpdInfo.Fld(fldId.DENKU_CD).Dan, m_SpdInfo.Fld(fldId.DENKU_CD).Retu)

            M_Denku_Idx = FK07.FK07_GetDenkuIdx(m_Denku, DB_Denku_Cd)


            ' The branch is chosen by the runtime type name of the editor, so one method serves
            ' every control type that SetEditor can choose.
            Select Case m_curEditor.GetType.Name

                Case GetType(Ctl_GcColorText).Name

                    With DirectCast(m_curEditor, Ctl_GcColorText)

                        .Text = SpdComm.GetCellValue_String(spd1_Main, m_curRow, m_curCol)
                        ' Modified is cleared after loading so that filling the editor from the
                        ' cell does not count as a user edit.
                        .Modified = False

                    End With


                Case GetType(Ctl_GcColorNum).Name

                    dec = SpdComm.GetCellValue_Decimal(spd1_Main, m_curRow, m_curCol)

                    ' A sign restriction is set only when the cell's current value already has the
                    ' sign the rule expects. Otherwise ValSignCtl stays NoControl, as set fresh on
                    ' each call.
                    Select Case iItemID
                        ' For item 14, zero or a positive value locks the editor to positive: dec
                        ' = 0 gives Positive, and dec = -3 leaves NoControl.
                        Case 14
                            '数量の場合
                            If 0 <= dec Then
                                '条件数以上の場合
                                ValSignCtl = ValueSignControl.Positive
                            End If

                        Case 15, 16, 17
                            '数量の場合
                            If m_Denku(M_Denku_Idx).SUR_FUGO = -1 Then
                                '数量符号都が一致する場合
                                If dec <= 0 Then
                                    '指定符号と一致する場合
                                    ValSignCtl = ValueSignControl.Negative
                                End If
                            Else
                                '符号が一致しない場合
                                If 0 <= dec Then
                                    '指定の逆符号を除外する場合
                                    ValSignCtl = ValueSignControl.Positive
                                End If
                            End If

                        Case 20, 22, 24
                            '単価の場合
                            If m_Denku(M_Denku_Idx).TANKA_FUGO = -1 Then
                                '数量符号都が一致する場合
                                If dec <= 0 Then
                                    '指定符号と一致する場合
                                    ValSignCtl = ValueSignControl.Negative
                                End If
                            Else
                                '符号が一致しない場合
                                If 0 <= dec Then
                                    '指定の逆符号を除外する場合
                                    ValSignCtl = ValueSignControl.Positive
                                End If
                            End If

                        Case 21, 23, 25
                            '金額の場合
                            Dim iSignFl As Int32 = m_Denku(M_Denku_Idx).SUR_FUGO * m_Denku(M_Denku_Idx).TANKA_FUGO

                            ' A product of 0 means at least one of the two signs is 0; then the
                            ' class's own amount sign KNG_FUGO is used instead.
                            If iSignFl = 0 Then
                                'どちらか或いは両方の符号指定なしの場合全体の符号を適用
                                iSignFl = m_Denku(M_Denku_Idx).KNG_FUGO
                            End If

                            ' Only -1 takes the negative branch; 0, 1 or any other value is
                            ' handled as positive.
                            If iSignFl = -1 Then

                                '符号のマッチング基準が負符号の場合
                                If dec <= 0 Then
                                    'で、かつ負符号
                                    ValSignCtl = ValueSignControl.Negative
                                End If
                            Else
                                '符号のマッチング基準が正符号の場合
                                If 0 <= dec Then
                                    'で、かつ正符号
                                    ValSignCtl = ValueSignControl.Positive
                                End If
                            End If

                    End Select

                    With DirectCast(m_curEditor, Ctl_GcColorNum)

                        ' Because ValSignCtl starts as NoControl on each call, a cell that matches
                        ' no rule clears any restriction left by the previous cell.
                        .ValueSign = ValSignCtl
                        .Value = dec
                        .Modified = False

                    End With


                Case GetType(Ctl_GcColorDate).Name

                    With DirectCast(m_curEditor, Ctl_GcColorDate)

                        .Text = SpdComm.GetCellValue_Date(spd1_Main, m_curRow, m_curCol)
                        .Modified = False

                    End With


                Case GetType(Ctl_GcColorCombo).Name

                    Select Case iItemID
                        Case fldId.DENKU_RM
                            Dim iSelidx As Int32 = M_Denku_Idx
                            ' The combo index is the m_Denku index itself, so the combo items are
                            ' assumed to be in the same order as m_Denku.
                            DirectCast(m_curEditor, Ctl_GcColorCombo).SelectedIndex = iSelidx
                            DirectCast(m_curEditor, Ctl_GcColorCombo).Modified = False

                        Case fldId.SYUKKA_RM
                            Dim iSelidx As Int32

                            iSelidx = SpdComm.GetCellValue_Integer(spd1_Main, iSaikeisanSel_Cnt + m_SpdInfo.Fld(fldId.SYUKKA_FL).Dan, m_SpdInfo.Fld(fldId.SYUKKA_FL).Retu)
                            ' The stored flag is one-based while SelectedIndex is zero-based: flag
                            ' 1 selects the first item, and flag 0 gives -1.
                            iSelidx = iSelidx - 1
                            DirectCast(m_curEditor, Ctl_GcColorCombo).SelectedIndex = iSelidx
                            DirectCast(m_curEditor, Ctl_GcColorCombo).Modified = False

                        Case fldId.TANI_NM
                            '個別に設定しないと上手く行かないのはなぜ
                            DirectCast(m_curEditor, Ctl_GcColorCombo).Text = SpdComm.GetCellValue_String(spd1_Main, m_curRow, m_curCol)
                            DirectCast(m_curEditor, Ctl_GcColorCombo).Modified = False

                        Case fldId.KAZEI_RM
                            Dim iSelidx As Int32
                            Dim DB_Kazei_Kbn As String

                            ' The -1 start is replaced by the lookup result on the next lines.
                            iSelidx = -1

                            DB_Kazei_Kbn = SpdComm.GetCellValue_String(spd1_Main, iSaikeisanSel_Cnt + m_SpdInfo.Fld(fldId.KAZEI_CD).Dan, m_SpdInfo.Fld(fldId.KAZEI_CD).Retu)
                            iSelidx = FK07.FK07_GetKazeiIdx(m_KazeiUri, DB_Kazei_Kbn)

                            DirectCast(m_curEditor, Ctl_GcColorCombo).SelectedIndex = iSelidx
                            DirectCast(m_curEditor, Ctl_GcColorCombo).Modified = False

                        Case fldId.BIKOU
                            DirectCast(m_curEditor, Ctl_GcColorCombo).Text = SpdComm.GetCellValue_String(spd1_Main, m_curRow, m_curCol)
                            DirectCast(m_curEditor, Ctl_GcColorCombo).Modified = False

                    End Select

            End Select

            ' These four input trackers are reset after every successful load, whatever the item,
            ' so input tracked for an earlier cell does not carry over.
            m_MeisaiInput_Hin.Initialize()      '発注用
            m_MeisaiInput_Souko.Initialize()    '発注用
            m_MeisaiInput_LotNo.Initialize()    '発注用
            m_MeisaiInput_Sirsk.Initialize()    '発注用
        Catch ex As Exception

            Dim sf As StackFrame = (New StackTrace).GetFrame(0)
            sSubName = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally

            If sSubName <> "" Then
                MessageBox.Show(sSubName, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub


    '*************************************************************************************
    '機能：エディタのリサイズ
    '
    '引数：なし
    '
    '戻値：なし
    '
    '備考：
    '*************************************************************************************
    Private Sub ResizeEditor()

        Dim R As New Rectangle

        ' There is no error handler here; when it is called from ShowEditor, that method's Catch
        ' reports any failure.
        If m_curEditor IsNot Nothing Then

            'セルの矩形の取得
            R = SpdComm.GetCellRectangle(spd1, spd1_Main, m_curRow, m_curCol)


            With m_curEditor

                ' The editor is inset 2 pixels on each side: a cell at Left 100, Width 80 gives an
                ' editor at Left 102, Width 76, leaving the cell border visible.
                .Width = R.Width - 4
                .Height = R.Height - 4
                .Left = R.Left + 2
                .Top = R.Top + 2

            End With

        End If
    End Sub


    '*************************************************************************************
    '機能：エディタの非表示
    '
    '引数：PI_SpdFocus - IN - スプレッドへフォーカスを与えるかどうか
    '
    '戻値：なし
    '
    '備考：
    '*************************************************************************************
    Private Sub HideEditor(Optional ByVal PI_SpdFocus As Boolean = True)

        Dim sSubName As String = ""

        Try

            ' With no editor showing there is nothing to write back, so a second call does
            ' nothing.
            If m_curEditor Is Nothing Then
                Exit Sub
            End If

            'セルの内容を更新
            CellUpdateFromEditor(Nothing)

            'エディタを非表示にする
            m_curEditor.Hide()

            ' Callers that move focus somewhere else pass False so that the grid does not take
            ' focus back.
            If PI_SpdFocus Then
                spd1.Focus()
            End If

            ' Cleared last, after the write-back and Hide, so later calls see no editor and return
            ' early; if an earlier step throws, the reference stays set.
            m_curEditor = Nothing

        Catch ex As Exception

            Dim sf As StackFrame = (New StackTrace).GetFrame(0)
            sSubName = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally

            If sSubName <> "" Then
                MessageBox.Show(sSubName, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub


#End Region

End Class
