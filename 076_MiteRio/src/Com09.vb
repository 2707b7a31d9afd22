' Places Windows Forms windows on screen and moves keyboard focus through a form's tab order.
' COM09_LocateForm snaps a form to one of nine spots on the primary screen's working area, chosen
' by the two position enums. LocateForm_CenterParent centers a form over its parent and then pulls
' it back inside the working area of the screen it is on. SetFocusToNextControl walks
' GetNextControl from a given control until it finds one that may take focus, and treats each
' container's radio buttons as a single stop. None of the three lets an exception reach its
' caller; each reports the error in a message box instead.
Imports System.Windows.Forms

Public Module Com09
#Region "定数"
    ''' <summary>
    ''' Caption of the error boxes shown by the two layout methods.
    ''' </summary>
    Private Const C_MODULE_NAME As String = "MDL_COM09"
#End Region

#Region "処理"
    ''' <summary>
    ''' formを指定の位置に配置する
    ''' </summary>
    ''' <param name="PI_Form">配置したいform</param>
    ''' <param name="PI_PosH">横方向位置</param>
    ''' <param name="PI_PosV">縦方向位置</param>
    ''' <remarks></remarks>
    Public Sub COM09_LocateForm(ByRef PI_Form As Form _
                , ByVal PI_PosH As Com09_PosH _
                , ByVal PI_PosV As Com09_PosV)
        ' Stays empty on success. The Catch fills it with the message plus this method's type and
        ' name (GetFrame(0) is this method's own frame). The Finally shows a box only when it is
        ' non-empty, so the caller never sees the exception.
        Dim WK_str As String = ""

        Try
            '座標指定ではないので配置画面をPrimaryScreenに限定する
            Dim WK_screen As Screen() = {Screen.PrimaryScreen}
            ' Horizontal and vertical placement are set independently. Any PosH value other than
            ' Left or Right, Center included, takes the centered branch.
            Select Case PI_PosH
                Case Com09_PosH.Left
                    PI_Form.Left = 0
                Case Com09_PosH.Right
                    ' Puts the right edge flush with the working-area width. A 1920-wide area and
                    ' an 800-wide form give Left 1120, and a form wider than the area gets a
                    ' negative Left.
                    PI_Form.Left = WK_screen(0).WorkingArea.Width - PI_Form.Width
                Case Else
                    ' Positions use the working area of the primary screen and
                    ' count from 0,0. Example: a width of 1920 and a form 801 wide give 960 -
                    ' 400.5 = 559.5, which CInt rounds to the even 560.
                    PI_Form.Left = CInt((WK_screen(0).WorkingArea.Width / 2) - (PI_Form.Width / 2))
            End Select
            ' Mirrors the horizontal rules using heights. A 1040-high area and a 600-high form
            ' give Top 440 for Bottom and Top 220 for the centered default.
            Select Case PI_PosV
                Case Com09_PosV.Top
                    PI_Form.Top = 0
                Case Com09_PosV.Bottom
                    PI_Form.Top = WK_screen(0).WorkingArea.Height - PI_Form.Height
                Case Else
                    PI_Form.Top = CInt((WK_screen(0).WorkingArea.Height / 2) - (PI_Form.Height / 2))
            End Select

        Catch ex As Exception
            Dim stk As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            WK_str = ex.Message + vbCrLf + vbCrLf + stk.GetMethod().ReflectedType.ToString() + vbCrLf + stk.GetMethod().Name
        Finally
            If WK_str <> "" Then
                MessageBox.Show(WK_str, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 画面を親画面の中央にフィットさせる
    ''' </summary>
    ''' <param name="PI_Form">処理対象の画面</param>
    ''' <param name="PI_ParentForm">処理対象の画面を起動した親画面</param>
    ''' <remarks></remarks>
    Public Sub LocateForm_CenterParent(ByRef PI_Form As Form, ByVal PI_ParentForm As Form)
        Dim ParentCenterX As Integer
        Dim ParentCenterY As Integer
        Dim WK_str As String = ""

        Try
            ' Working area of the screen that holds the form before it moves. The clamp below
            ' keeps the form on that screen even when the parent lies elsewhere.
            Dim displayRect As System.Drawing.Rectangle = _
                Screen.GetWorkingArea(PI_Form)

            '画面の中央位置を求める
            ParentCenterX = CInt(PI_ParentForm.Left + (PI_ParentForm.Width - PI_Form.Width) / 2)
            ' Each axis offsets the parent's corner by half the size difference. Parent Left 100,
            ' parent Width 1001 and form Width 400 give 100 + 300.5 = 400.5, which CInt rounds to
            ' the even 400. A form larger than its parent lands left of or above it.
            ParentCenterY = CInt(PI_ParentForm.Top + (PI_ParentForm.Height - PI_Form.Height) / 2)
            'X,Y座標の微調整
            'X座標が作業領域からはみ出している場合
            'Y座標が作業領域からはみ出している場合
            If ParentCenterX < displayRect.Left OrElse displayRect.Width < PI_Form.Width Then
                ' Reached when the centered X lies left of the area or the form is wider than the
                ' area. Either way the left edge is pinned, so a too-wide form keeps its left part
                ' visible.
                ParentCenterX = displayRect.Left
            ElseIf displayRect.Right < ParentCenterX + PI_Form.Width Then
                ' Area Left + (Width - form width) equals area Right minus form width. For an area
                ' spanning 0 to 1920, a 400-wide form centered at 1700 would end at 2100, so it
                ' moves to 1520.
                ParentCenterX = displayRect.Left + (displayRect.Width - PI_Form.Width)
            End If
            If ParentCenterY < displayRect.Top OrElse displayRect.Height < PI_Form.Height Then
                ' The same rules apply vertically: the top is pinned when the form is too tall,
                ' otherwise an overflowing bottom is pulled up to the area's Bottom.
                ParentCenterY = displayRect.Top
            ElseIf displayRect.Bottom < ParentCenterY + PI_Form.Height Then
                ParentCenterY = displayRect.Top + (displayRect.Height - PI_Form.Height)
            End If

            'ウィンドウの位置を設定する
            With PI_Form
                .Left = ParentCenterX
                .Top = ParentCenterY
            End With

        Catch ex As Exception
            Dim stk As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            WK_str = ex.Message + vbCrLf + vbCrLf + stk.GetMethod().ReflectedType.ToString() + vbCrLf + stk.GetMethod().Name
        Finally
            If WK_str <> "" Then
                MessageBox.Show(WK_str, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#Region "列挙"
    ''' <summary>
    ''' 横方向位置
    ''' </summary>
    Public Enum Com09_PosH As Integer
        Center = 0
        Left = 1
        Right = 2
    End Enum

    ''' <summary>
    ''' 縦方向位置
    ''' </summary>
    Public Enum Com09_PosV As Integer
        Center = 0
        Top = 1
        Bottom = 2
    End Enum
#End Region

    ''' <summary>
    ''' 指定されたコントロール内で次にフォーカスを移すコントロールを取得します。
    ''' </summary>
    ''' <param name="PI_Form">先頭のコントロールを検索する対象となるフォーム</param>
    ''' <param name="PI_Ctl">次のコントロールを取得したいコントロール</param>
    ''' <param name="PI_Forward">先頭のコントロールから検索するならTrue、末尾のコントロールから検索するならFalse</param>
    ''' <param name="PI_TabStopOnly">TabStopプロパティがTrueのコントロールのみを取得する場合はTrue、それ以外の場合はFalse</param>
    ''' <param name="PI_Wrap">末尾に達したら先頭に戻って検索する場合True</param>
    ''' <remarks></remarks>
    Public Sub SetFocusToNextControl(ByVal PI_Form As Form _
                                   , ByVal PI_Ctl As Control _
                                   , ByVal PI_Forward As Boolean _
                                   , ByVal PI_TabStopOnly As Boolean _
                                   , ByVal PI_Wrap As Boolean _
    )
        ' Moving cursor of the tab-order walk. PI_Ctl itself stays unchanged as the marker for a
        ' full circle.
        Dim curCtl As Control = PI_Ctl
        Dim WK_nextCtl As Control = Nothing
        ' Set only when the start is a radio button, so that siblings under this same parent are
        ' skipped and focus leaves the group.
        Dim WK_ctlParent As Control = Nothing

        Try
            'RadioButtonで呼ばれた場合、同じ親コントロール内のRadioButtonはスルーする
            Select Case TypeName(PI_Ctl)
                ' TypeName gives the runtime class name without namespace, so only these two exact
                ' names count as radio buttons; a derived class with another name is handled like
                ' any control.
                Case "RadioButton", "Ctl_ColorRadio"
                    WK_ctlParent = PI_Ctl.Parent
            End Select

            'カレントコントロールの次のコントロールを取得する
            WK_nextCtl = PI_Form.GetNextControl(curCtl, PI_Forward)

            ' With wrap on, running off the end restarts from the form itself, which yields its
            ' first control in the chosen direction (the last when going backward).
            If PI_Wrap AndAlso WK_nextCtl Is Nothing Then
                WK_nextCtl = PI_Form.GetNextControl(PI_Form, PI_Forward)
            End If

            'フォーカスを移動できないコントロールをスキップし、
            '次にフォーカスを移すコントロールを取得する
            Do While Not WK_nextCtl Is Nothing AndAlso Not WK_nextCtl.Equals(PI_Ctl)
                'フォーカスを移動できるコントロールか調べる
                If WK_nextCtl.CanSelect AndAlso WK_nextCtl.CanFocus Then
                    If (Not PI_TabStopOnly OrElse WK_nextCtl.TabStop) Then
                        'スルーすべきコントロールか調べる
                        If (WK_ctlParent Is Nothing OrElse WK_nextCtl.Parent Is Nothing _
                            OrElse Not WK_nextCtl.Parent.Equals(WK_ctlParent) _
                            OrElse (TypeName(WK_nextCtl) <> "RadioButton" AndAlso TypeName(WK_nextCtl) <> "Ctl_ColorRadio")) Then
                            'RadioButtonの場合はチェックの有無を調べる
                            Select Case TypeName(WK_nextCtl)
                                Case "RadioButton", "Ctl_ColorRadio"
                                    ' Among radio buttons only a checked one is a stop, so every
                                    ' other group gets one stop and a group with none checked is
                                    ' passed over. The cast works only for controls derived from
                                    ' RadioButton; a failed cast goes to the Catch.
                                    If (CType(WK_nextCtl, RadioButton).Checked) Then
                                        WK_nextCtl.Select()
                                        WK_nextCtl.Focus()
                                        ' The search ends at the first acceptable control. If none
                                        ' is found, no Select or Focus call is made and focus
                                        ' stays where it was.
                                        Exit Do
                                    End If
                                Case Else
                                    WK_nextCtl.Select()
                                    WK_nextCtl.Focus()
                                    Exit Do
                            End Select
                        End If
                    End If
                End If
                '次のコントロールを取得する
                curCtl = WK_nextCtl
                ' The loop ends when GetNextControl returns Nothing without wrap, or when the walk
                ' comes back to PI_Ctl after a full circle.
                WK_nextCtl = PI_Form.GetNextControl(curCtl, PI_Forward)

                If PI_Wrap AndAlso WK_nextCtl Is Nothing Then
                    WK_nextCtl = PI_Form.GetNextControl(PI_Form, PI_Forward)
                End If
            Loop
        Catch ex As Exception
            Dim stk As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            MessageBox.Show(ex.Message + vbCrLf + vbCrLf + stk.GetMethod().ReflectedType.ToString() + vbCrLf + stk.GetMethod().Name)
        End Try
    End Sub

End Module
