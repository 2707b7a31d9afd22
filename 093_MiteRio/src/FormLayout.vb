' Moves a form to a set place on screen and moves keyboard focus along a form's tab order.
' COM09_LocateForm puts a form at an edge or the centre of the primary screen's working area.
' LocateForm_CenterParent centres a form on another form, then pulls it back inside the working
' area of its own screen. SetFocusToNextControl walks the tab order from a control to the next one
' allowed to take focus. The three methods share no state, and each catches its own exceptions and
' shows them in a message box instead of passing them to the caller.
Option Strict On
Option Explicit On

Module FormLayout

    '================================================
    ' 物件名：COM09.VB
    '論理名：共通モジュール（フォーム呼び出し）
    '
    ' 機能：親フォームに対するロード先指定機能
    '
    ' 備考：
    '
    '================================================

    Private Const C_MODULE_NAME As String = "MDL_COM09"

    ''' <summary>
    ''' Any value other than Left or Right falls to Case Else in COM09_LocateForm and centres the
    ''' form.
    ''' </summary>
    Public Enum Com09_PosH
        Center = 0
        Left = 1
        Right = 2
    End Enum
    Public Enum Com09_PosV
        Center = 0
        Top = 1
        Bottom = 2
    End Enum

    '================================================================
    '機能  : フォームをモニタの範囲内に移動する
    '引数  : PI_Form    =ロード先フォーム
    '        PI_PosH    =ロード位置（水平）
    '        PI_PosV    =ロード位置（垂直）
    '戻り値: なし
    '機能  : ロード先モニタの範囲内にロード先フォームを移動
    '        する
    '備考  : モニタの左上原点を0,0とする
    '================================================================
    Public Sub COM09_LocateForm(ByRef PI_Form As Form, PI_PosH As Com09_PosH, PI_PosV As Com09_PosV)

        ' Places PI_Form at an edge or the centre of the working area of the primary screen,
        ' taking (0, 0) as the origin.
        Dim scrns As Screen()
        ' A non-empty message is the only sign of an error: the Finally block shows it, and the
        ' caller gets no exception.
        Dim strErrMsg As String = ""

        Try
            ' Only the primary screen is used, whatever screen the form is on, and Left and Top
            ' are set from 0 without adding the working area's own Left or Top.
            scrns = {Screen.PrimaryScreen}

            'プライマリモニタの左上隅が(0, 0)

            '水平方向位置
            '-----------------------------------------------
            Select Case PI_PosH
                Case Com09_PosH.Left
                    'モニタの左
                    PI_Form.Left = 0
                ' The form's right edge is aligned with the working area's width, so a form wider
                ' than that gets a negative Left.
                Case Com09_PosH.Right
                    'モニタの右
                    PI_Form.Left = scrns(0).WorkingArea.Width - PI_Form.Width
                Case Else
                    'モニタの中央
                    PI_Form.Left = CType(scrns(0).WorkingArea.Width / 2 - PI_Form.Width / 2, Integer)
            End Select

            '垂直方向位置
            '-----------------------------------------------
            Select Case PI_PosV
                Case Com09_PosV.Top
                    'モニタの上
                    PI_Form.Top = 0
                Case Com09_PosV.Bottom
                    'モニタの下
                    PI_Form.Top = scrns(0).WorkingArea.Height - PI_Form.Height
                Case Else
                    'モニタの中央
                    PI_Form.Top = CType(scrns(0).WorkingArea.Height / 2 - PI_Form.Height / 2, Integer)
            End Select

        Catch ex As Exception
            ' Frame 0 of a new stack trace is this method, so the message ends with the module's
            ' type and this method's name.
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf1 As System.Diagnostics.StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf1.GetMethod.ReflectedType.ToString _
                        & vbCrLf & sf1.GetMethod.Name
            ' Exit Sub still runs the Finally block, which is where the message box appears.
            Exit Sub

        Finally
            'エラーハンドリング 
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try


    End Sub

    Public Sub LocateForm_CenterParent(ByRef PI_Form As Form, PI_ParentForm As Form)
        Const C_MODULE As String = "LocateForm_CenterParent"

        Dim W_ScreenRect As System.Drawing.Rectangle
        Dim W_PosX As Integer
        Dim W_PosY As Integer
        Dim W_Msg As String = ""

        Try
            ' The working area comes from the screen holding the largest part of PI_Form, not from
            ' the parent's screen.
            W_ScreenRect = Screen.GetWorkingArea(PI_Form)

            ' Centre on the parent: for a parent at Left 1500 that is 800 wide and a form 400
            ' wide, W_PosX = 1500 + 200 = 1700. CInt rounds the Double half to even.
            W_PosX = CInt(PI_ParentForm.Left + (PI_ParentForm.Width - PI_Form.Width) / 2)
            W_PosY = CInt(PI_ParentForm.Top + (PI_ParentForm.Height - PI_Form.Height) / 2)

            ' A form wider than the area, or one starting left of it, is pinned to the left edge.
            ' Otherwise a form running past the right edge is pulled back: for an area from 0 to
            ' 1920, 1700 + 400 = 2100 > 1920, so W_PosX = 1920 - 400 = 1520.
            If W_PosX < W_ScreenRect.Left OrElse W_ScreenRect.Width < PI_Form.Width Then
                W_PosX = W_ScreenRect.Left
            ElseIf W_ScreenRect.Right < W_PosX + PI_Form.Width Then
                W_PosX = W_ScreenRect.Left + (W_ScreenRect.Width - PI_Form.Width)
            End If
            ' The vertical clamp follows the same rule, using Top and Bottom.
            If W_PosY < W_ScreenRect.Top OrElse W_ScreenRect.Height < PI_Form.Height Then
                W_PosY = W_ScreenRect.Top
            ElseIf W_ScreenRect.Bottom < W_PosY + PI_Form.Height Then
                W_PosY = W_ScreenRect.Top + (W_ScreenRect.Height - PI_Form.Height)
            End If

            With PI_Form
                .Left = W_PosX
                .Top = W_PosY
            End With

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf1 As System.Diagnostics.StackFrame = st.GetFrame(0)
            W_Msg = ex.Message & vbCrLf & vbCrLf & sf1.GetMethod.ReflectedType.ToString _
                        & vbCrLf & sf1.GetMethod.Name
            Exit Sub

        Finally
            'エラーハンドリング 
            If W_Msg <> "" Then
                MessageBox.Show(W_Msg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '================================================================
    '機能  : 次のコントロールにフォーカスを移す
    '
    '
    '備考  : 
    '================================================================
    Public Sub SetFocusToNextControl(PI_Form As Form, PI_Ctl As Control, PI_Forward As Boolean, PI_TabStopOnly As Boolean, PI_Wrap As Boolean)

        'フォーカスを移すコントロールを決定する
        Dim W_FocusSourceCtl As Control = PI_Ctl
        Dim W_FocusTargetCtl As Control = Nothing
        Dim W_RadioGroup As Control = Nothing
        Try
            ' TypeName gives the exact runtime class name, so only these two names count as radio
            ' buttons; a derived class with another name does not.
            Select Case TypeName(PI_Ctl)
                Case "RadioButton", "Ctl_ColorRadio"
                    ' Radio buttons sharing the source radio button's parent are skipped, so the move
                    ' leaves the group.
                    W_RadioGroup = PI_Ctl.Parent
            End Select

            ' GetNextControl follows the tab order in the direction set by PI_Forward and returns
            ' Nothing past the end.
            W_FocusTargetCtl = PI_Form.GetNextControl(W_FocusSourceCtl, PI_Forward)

            ' Passing the form itself as the start restarts the walk at the first control in that
            ' direction.
            If PI_Wrap = True AndAlso W_FocusTargetCtl Is Nothing Then
                W_FocusTargetCtl =
                    PI_Form.GetNextControl(PI_Form, PI_Forward)
            End If

            ' The walk ends when the controls run out without wrapping, or when it returns to
            ' PI_Ctl after a full circle; in both cases focus is left unchanged.
            Do While W_FocusTargetCtl IsNot Nothing AndAlso W_FocusTargetCtl.Equals(PI_Ctl) = False

                'フォーカスを移せるか確認する
                If W_FocusTargetCtl.CanSelect = True AndAlso
                        W_FocusTargetCtl.CanFocus = True Then

                    ' When PI_TabStopOnly is False, controls with TabStop off are candidates too.
                    If PI_TabStopOnly = False OrElse
                               W_FocusTargetCtl.TabStop = True Then

                        Dim W_FlgMoveOK As Boolean = True
                        If W_RadioGroup IsNot Nothing AndAlso
                            W_FocusTargetCtl.Parent IsNot Nothing AndAlso
                            W_FocusTargetCtl.Parent.Equals(W_RadioGroup) = True AndAlso
                            (TypeName(W_FocusTargetCtl) = "RadioButton" OrElse
                             TypeName(W_FocusTargetCtl) = "Ctl_ColorRadio") Then
                            W_FlgMoveOK = False
                        End If

                        If W_FlgMoveOK = True Then
                            ' A radio button outside the source group is taken only when it is
                            ' Checked, so focus lands on the chosen button of each group.
                            Select Case TypeName(W_FocusTargetCtl)
                                Case "RadioButton", "Ctl_ColorRadio"
                                    If CType(W_FocusTargetCtl, RadioButton).Checked = True Then
                                        W_FlgMoveOK = True
                                    Else
                                        W_FlgMoveOK = False
                                    End If
                            End Select
                        End If

                        'フォーカス移動先が変わらないType はスキップ
                        If W_FlgMoveOK = True Then
                            W_FocusTargetCtl.Select()
                            W_FocusTargetCtl.Focus()
                            Exit Sub
                        End If
                    End If
                End If

                ' A rejected control becomes the new start, so each pass advances one control.
                W_FocusSourceCtl = W_FocusTargetCtl
                W_FocusTargetCtl = PI_Form.GetNextControl(W_FocusSourceCtl, PI_Forward)

                If PI_Wrap = True AndAlso W_FocusTargetCtl Is Nothing Then
                    W_FocusTargetCtl =
                        PI_Form.GetNextControl(PI_Form, PI_Forward)
                End If
            Loop

        Catch ex As Exception
            ' This message box, unlike the placement methods' boxes, has no caption or icon.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            MessageBox.Show(ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString _
                            & vbCrLf & sf.GetMethod.Name)
            Exit Sub
        End Try

    End Sub

End Module
