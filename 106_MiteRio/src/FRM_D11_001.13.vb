' Helpers for a form that walk nested container controls to switch input controls and buttons on
' or off, clear their edit flags and turn on drop-down dragging, plus one routine that places a
' floating editor over a spreadsheet cell. The tree walks go into Panel and GroupBox children by
' calling themselves again. ShowEditor stores the target row and column, activates and scrolls to
' that cell, and relies on SetEditor to pick m_curEditor. It then loads the editor from the cell,
' sizes it and shows it. Any exception becomes a message box in the Finally block.
Imports MiteRio.LIB_001_KyotuInsert
Imports MiteRio.LIB_001_KyotuUpdate
Imports MiteRio.LIB_001_KyotuSelect
Imports System.Data.OleDb

Partial Public Class FRM_D11_001
    Inherits MiteRio.FRM_COM01_001

#Region "定数定義"
    '画面名
#End Region

#Region "シート、セル"
    '編集コントロール
#End Region

#Region "コントロール制御"
    ''' <summary>
    ''' Matches on TypeName, which is the exact runtime class name, so a subclass of a listed
    ''' control type is skipped. The nested pnlGenkakeFl panel is switched as a whole through
    ''' ChangeEnabled_Panel and its children are not visited.
    ''' </summary>
    Private Sub SetChildCtrlEnabled(ByRef PI_Container As System.Windows.Forms.Control, _
                                     ByVal PI_ChildEnabled As Boolean)
        Dim ctrl_child As System.Windows.Forms.Control
        For Each ctrl_child In PI_Container.Controls
            Select Case TypeName(ctrl_child)
                Case "Ctl_GcColorText", "Ctl_GcColorNum", "Ctl_GcColorDate", "Ctl_GcColorCombo" _
                                                                              , "Ctl_GcCdBox" _
                                                                              , "Ctl_ColorCheck", "Ctl_ColorRadio" _
                                                                              , "Button"
                    '入力コントロール　かつ　ボタン
                    ctrl_child.Enabled = PI_ChildEnabled
                Case "Panel", "GroupBox"
                    ' The panel is picked by comparing Name strings, so any container with that
                    ' name gets panel-level handling.
                    If ctrl_child.Name = pnlGenkakeFl.Name Then
                        '従来在庫入力可パネルの場合、パネル自体の有効・無効を切り替える
                        Dim pnl As Panel = ctrl_child
                        ChangeEnabled_Panel(pnl, PI_ChildEnabled)
                    Else
                        If ctrl_child.HasChildren Then
                            '再帰
                            SetChildCtrlEnabled(ctrl_child, PI_ChildEnabled)
                        End If
                    End If
            End Select
        Next
    End Sub
    ''' <summary>
    ''' A disabled panel is painted with the locked background colour. An enabled one goes back to
    ''' Transparent so the parent background shows through.
    ''' </summary>
    Private Sub ChangeEnabled_Panel(ByRef PI_Panel As System.Windows.Forms.Panel, _
                                      ByVal PI_Enabled As Boolean)
        With PI_Panel
            If PI_Enabled = True Then
                .Enabled = True
                .BackColor = Color.Transparent
            Else
                .Enabled = False
                .BackColor = CtlDef.lockedBackColor
            End If
        End With
    End Sub
    ''' <summary>
    ''' Sets Modified to False on every known editor type so that later change checks compare
    ''' against the current values. Several containers can be passed at once; a nested container is
    ''' passed alone in the recursive call.
    ''' </summary>
    Private Sub InitChildCtrlModified(ByVal ParamArray PI_Container() As System.Windows.Forms.Control)
        Dim ctrl_parent As System.Windows.Forms.Control
        Dim ctrl_child As System.Windows.Forms.Control

        For Each ctrl_parent In PI_Container
            For Each ctrl_child In ctrl_parent.Controls
                Select Case TypeName(ctrl_child)
                    Case "Ctl_GcColorText"
                        CType(ctrl_child, Ctl_GcColorText).Modified = False
                    Case "Ctl_GcColorNum"
                        CType(ctrl_child, Ctl_GcColorNum).Modified = False
                    Case "Ctl_GcColorDate"
                        CType(ctrl_child, Ctl_GcColorDate).Modified = False
                    Case "Ctl_GcColorCombo"
                        CType(ctrl_child, Ctl_GcColorCombo).Modified = False
                    Case "Ctl_GcCdBox"
                        CType(ctrl_child, Ctl_GcCdBox).Modified = False
                    Case "Panel", "GroupBox"
                        If ctrl_child.HasChildren Then
                            InitChildCtrlModified(ctrl_child)
                        End If
                End Select
            Next
        Next
    End Sub
    ''' <summary>
    ''' Uses TypeOf, unlike the other walks, so subclasses of Ctl_GcColorText also match.
    ''' </summary>
    Private Sub InitChildCtrlAllowDrop(ByVal ParamArray PI_Container() As System.Windows.Forms.Control)
        Dim i As Integer
        Dim ctrl_child As System.Windows.Forms.Control

        For i = 0 To PI_Container.Length - 1
            For Each ctrl_child In PI_Container(i).Controls
                Select Case True
                    Case TypeOf ctrl_child Is Ctl_GcColorText        'GcテキストボックスColor
                        With CType(ctrl_child, Ctl_GcColorText)
                            ' AndAlso stops SideButtons(0) from being read when the collection is
                            ' empty. Dropping is allowed only when the first side button is shown.
                            If .SideButtons.Count > 0 AndAlso _
                               .SideButtons(0).Visible <> GrapeCity.Win.Editors.ButtonVisibility.NotShown Then
                                '表示させてあればドロップ利用可
                                .DropDown.AllowDrop = True
                            End If
                        End With
                    Case TypeOf ctrl_child Is Panel, TypeOf ctrl_child Is GroupBox
                        '再帰
                        If ctrl_child.HasChildren Then
                            InitChildCtrlAllowDrop(ctrl_child)
                        End If
                End Select
            Next
        Next
    End Sub
    ''' <summary>
    ''' Enables F5 only in Edit_2 mode, when the screen allows database updates, the user has edit
    ''' rights and the button is still disabled. Calling it again once F5 is enabled has no effect.
    ''' </summary>
    Private Sub ChangeKosinBtnStateToCanUse()
        If m_Mode = MyMode.Edit_2 AndAlso m_GamenKyoka.DbKousin = True AndAlso Me.btnF5.Enabled = False AndAlso m_Kengen.Edit = True Then
            SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, FRM_COM01_001.SyoriBtnState.CanUse)
        End If
    End Sub
#End Region

#Region "シート入力補助"
    '入力エディタの表示
    Private Sub ShowEditor(ByVal PI_Row As Integer, _
                           ByVal PI_Col As Integer, _
                           Optional ByVal PI_EditorFocus As Boolean = True, _
                           Optional ByVal PI_AutoSansyo As Boolean = False)
        Dim strErrMsg As String = ""
        Try
            m_curCol = PI_Col
            m_curRow = PI_Row
            ' Cleared so that a cell without an editor leaves Nothing behind, which ends the
            ' method at the check below.
            m_curEditor = Nothing

            If PI_EditorFocus = True Then
                ShowSetumei("", PI_Row, PI_Col)
            End If

            ' A negative row or column, for example -1, skips activating the cell, but SetEditor
            ' still runs.
            If m_curRow >= 0 AndAlso m_curCol >= 0 Then
                With Me.spd1
                    .ActiveSheet.SetActiveCell(m_curRow, m_curCol)
                    .ShowActiveCell( _
                        FarPoint.Win.Spread.VerticalPosition.Nearest, _
                        FarPoint.Win.Spread.HorizontalPosition.Nearest)
                End With
            End If

            SetEditor()

            If m_curEditor Is Nothing = True Then
                Return
            End If
            ' Runs only after SetEditor has chosen an editor, so the cell value goes into the
            ' right control.
            EditorUpdateFromCell()

            '編集コントロールのサイズ調整
            ResizeEditor()

            '編集コントロールの表示
            m_curEditor.Show()
            ' Keeps the editor drawn above the spreadsheet it covers.
            m_curEditor.BringToFront()

            If PI_EditorFocus = True Then
                m_curEditor.Focus()
            End If


            'F4参照を自動発動する
            If g_Settei.Kinou_ItemValue(0) = True Then
                ' The automatic F4 lookup needs a numeric Tag equal to 24 and a focused editor, so
                ' it normally fires only when PI_EditorFocus and PI_AutoSansyo are both True. It
                ' is then raised as a simulated key press on txtEditorNum.
                If IsNumeric(m_curEditor.Tag) = True Then
                    If CInt(m_curEditor.Tag) = 24 AndAlso m_curEditor.Focused = True Then
                        If PI_AutoSansyo = True Then
                            Dim e As New KeyEventArgs(Keys.F4)
                            txtEditorNum_KeyDown(txtEditorNum, e)
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            ' Frame 0 is ShowEditor itself, so the message names this class and method rather than
            ' the place that threw.
            Dim stackTrace As New System.Diagnostics.StackTrace()
            Dim st As System.Diagnostics.StackFrame = stackTrace.GetFrame(0)
            strErrMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                          st.GetMethod().ReflectedType.ToString() & Chr(13) & Chr(10) & _
                          st.GetMethod().Name
        Finally
            ' strErrMsg stays empty on a normal finish and on the early Return, so the box appears
            ' only after an exception.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

End Class
