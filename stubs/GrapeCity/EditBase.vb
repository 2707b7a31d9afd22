' Stand-in for the InputMan controls (vendor library not available here): EditBase, the common base of the
' edit controls, built on a WinForms TextBox. It carries the settings the designers write (AcceptsCrLf,
' AcceptsTabChar, AllowSpace, ContentAlignment, disabled colours, HighlightText, DropDown, Spin, SideButtons)
' and the editing pipeline: every typed character, Backspace/Delete and paste is offered to IsCharAllowed /
' FitsLength (overridden by the controls) and then to the TextChanging event before it is applied.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Reflection
Imports System.Windows.Forms

Namespace GrapeCity.Win.Editors

    <ToolboxItem(False)>
    Public Class EditBase
        Inherits TextBox
        Implements ISupportInitialize

        ''' <summary>Raised before a drop-down opens; Cancel keeps it shut.</summary>
        Public Event DropDownOpening As EventHandler(Of DropDownOpeningEventArgs)
        ''' <summary>Raised before typed text is applied; Result is the text after the edit.</summary>
        Public Event TextChanging As EventHandler(Of TextChangingEventArgs)

        Private _enabledBackColor As Color = Color.Empty
        Private _enabledForeColor As Color = Color.Empty
        Private _disabledBackColor As Color = SystemColors.Control
        Private _disabledForeColor As Color = SystemColors.GrayText
        Private ReadOnly _dropDown As New DropDown()
        Private ReadOnly _spin As New Spin()
        Private ReadOnly _sideButtons As SideButtonCollection

        Public Sub New()
            _sideButtons = New SideButtonCollection(Me)
        End Sub

        Public Sub New(container As IContainer)
            Me.New()
            If container IsNot Nothing Then container.Add(Me)
        End Sub

#Region "settings"
        Public Property AcceptsCrLf As CrLfMode = CrLfMode.NoControl
        Public Property AcceptsTabChar As TabCharMode = TabCharMode.NoControl
        Public Property AllowSpace As AllowSpace = AllowSpace.Both
        Public Property Ellipsis As EllipsisMode = EllipsisMode.None
        Public Property FlatStyle As FlatStyleEx = FlatStyleEx.System
        ''' <summary>Select the whole text when the control is entered.</summary>
        Public Property HighlightText As Boolean

        Public Property ContentAlignment As System.Drawing.ContentAlignment
            Get
                Select Case TextAlign
                    Case HorizontalAlignment.Right : Return System.Drawing.ContentAlignment.MiddleRight
                    Case HorizontalAlignment.Center : Return System.Drawing.ContentAlignment.MiddleCenter
                    Case Else : Return System.Drawing.ContentAlignment.MiddleLeft
                End Select
            End Get
            Set(value As System.Drawing.ContentAlignment)
                Select Case value
                    Case System.Drawing.ContentAlignment.TopRight, System.Drawing.ContentAlignment.MiddleRight, System.Drawing.ContentAlignment.BottomRight
                        TextAlign = HorizontalAlignment.Right
                    Case System.Drawing.ContentAlignment.TopCenter, System.Drawing.ContentAlignment.MiddleCenter, System.Drawing.ContentAlignment.BottomCenter
                        TextAlign = HorizontalAlignment.Center
                    Case Else
                        TextAlign = HorizontalAlignment.Left
                End Select
            End Set
        End Property

        Public Property DisabledBackColor As Color
            Get
                Return _disabledBackColor
            End Get
            Set(value As Color)
                _disabledBackColor = value
                ApplyStateColors()
            End Set
        End Property

        Public Property DisabledForeColor As Color
            Get
                Return _disabledForeColor
            End Get
            Set(value As Color)
                _disabledForeColor = value
                ApplyStateColors()
            End Set
        End Property

        Public Overrides Property BackColor As Color
            Get
                Return If(_enabledBackColor.IsEmpty, MyBase.BackColor, _enabledBackColor)
            End Get
            Set(value As Color)
                _enabledBackColor = value
                ApplyStateColors()
            End Set
        End Property

        Public Overrides Property ForeColor As Color
            Get
                Return If(_enabledForeColor.IsEmpty, MyBase.ForeColor, _enabledForeColor)
            End Get
            Set(value As Color)
                _enabledForeColor = value
                ApplyStateColors()
            End Set
        End Property

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property DropDown As DropDown
            Get
                Return _dropDown
            End Get
        End Property

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property Spin As Spin
            Get
                Return _spin
            End Get
        End Property

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property SideButtons As SideButtonCollection
            Get
                Return _sideButtons
            End Get
        End Property

        ''' <summary>
        ''' The side buttons stand beside the text, not over it: the text (right-aligned numbers above all) ends
        ''' left of the visible buttons. Mono's TextBox keeps its right text margin in its document (set from the
        ''' border style), so the buttons' width is added there; where there is no such field nothing is done.
        ''' </summary>
        Friend Sub KeepTextBesideButtons()
            Dim doc = GetType(TextBoxBase).GetField("document", BindingFlags.Instance Or BindingFlags.NonPublic)?.GetValue(Me)
            Dim margin = doc?.GetType().GetField("right_margin", BindingFlags.Instance Or BindingFlags.NonPublic)
            If margin Is Nothing Then Return
            doc.GetType().GetMethod("UpdateMargins", BindingFlags.Instance Or BindingFlags.NonPublic)?.Invoke(doc, Nothing)
            Dim w = 0
            For Each b In _sideButtons
                If b.ButtonControl IsNot Nothing AndAlso b.Visible = ButtonVisibility.ShowAlways Then w += b.ButtonControl.Width
            Next
            margin.SetValue(doc, CInt(margin.GetValue(doc)) + w)
            doc.GetType().GetMethod("RecalculateAlignments", BindingFlags.Instance Or BindingFlags.NonPublic)?.Invoke(doc, Nothing)
            Invalidate()
        End Sub

        Protected Overrides Sub OnBorderStyleChanged(e As EventArgs)
            MyBase.OnBorderStyleChanged(e)
            KeepTextBesideButtons()
        End Sub
#End Region

#Region "colours"
        Private Sub ApplyStateColors()
            If Enabled Then
                MyBase.BackColor = If(_enabledBackColor.IsEmpty, SystemColors.Window, _enabledBackColor)
                MyBase.ForeColor = If(_enabledForeColor.IsEmpty, SystemColors.WindowText, _enabledForeColor)
            Else
                MyBase.BackColor = _disabledBackColor
                MyBase.ForeColor = _disabledForeColor
            End If
        End Sub

        Protected Overrides Sub OnEnabledChanged(e As EventArgs)
            ApplyStateColors()
            MyBase.OnEnabledChanged(e)
        End Sub
#End Region

#Region "editing pipeline"
        ''' <summary>Whether a typed or pasted character may go in (spaces, CR/LF and tab by the settings).</summary>
        Protected Overridable Function IsCharAllowed(c As Char) As Boolean
            Select Case c
                Case " "c
                    Return SpaceRule() <> SpaceKind.NoSpace
                Case ChrW(&H3000)
                    Return SpaceRule() = SpaceKind.AnySpace
                Case ChrW(9)
                    Return Multiline AndAlso AcceptsTab
                Case ChrW(13), ChrW(10)
                    Return Multiline AndAlso AcceptsReturn
            End Select
            Return True
        End Function

        Private Enum SpaceKind
            NoSpace
            NarrowOnly
            AnySpace
        End Enum

        ''' <summary>Which spaces AllowSpace lets in: the members the code writes, grouped by meaning.</summary>
        Private Function SpaceRule() As SpaceKind
            Select Case AllowSpace
                Case AllowSpace.None, AllowSpace.No, AllowSpace.NoSpace, AllowSpace.Disable, AllowSpace.Disabled, AllowSpace.NotAllowed,
                     AllowSpace.Disallow, AllowSpace.Neither, AllowSpace.Nothing, AllowSpace.False
                    Return SpaceKind.NoSpace
                Case AllowSpace.Narrow, AllowSpace.Single
                    Return SpaceKind.NarrowOnly
                Case Else
                    Return SpaceKind.AnySpace
            End Select
        End Function

        ''' <summary>A typed character with a meaning of its own (the minus sign of a number); True = consumed.</summary>
        Protected Overridable Function HandleChar(c As Char) As Boolean
            Return False
        End Function

        ''' <summary>Whether the text after an edit still fits (MaxLength by default).</summary>
        Protected Overridable Function FitsLength(result As String) As Boolean
            Return MaxLength <= 0 OrElse result.Length <= MaxLength
        End Function

        ''' <summary>The text the control would hold with the selection replaced by insert.</summary>
        Protected Function EditResult(insert As String) As String
            Dim t = MyBase.Text
            Dim st = Math.Min(SelectionStart, t.Length)
            Dim ln = Math.Min(SelectionLength, t.Length - st)
            Return t.Substring(0, st) & insert & t.Substring(st + ln)
        End Function

        ''' <summary>Raises TextChanging; False when a handler cancelled.</summary>
        Protected Function RaiseTextChanging(result As String) As Boolean
            Dim e As New TextChangingEventArgs(result)
            OnTextChanging(e)
            Return Not e.Cancel
        End Function

        Protected Overridable Sub OnTextChanging(e As TextChangingEventArgs)
            RaiseEvent TextChanging(Me, e)
        End Sub

        ''' <summary>Filters pasted text down to the allowed characters (line breaks go where AcceptsCrLf cuts them
        ''' or the box has one line); what remains goes in as far as it fits.</summary>
        Protected Overridable Function FilterText(s As String) As String
            Dim sb As New System.Text.StringBuilder()
            Select Case AcceptsCrLf
                Case CrLfMode.Cut, CrLfMode.Filter, CrLfMode.Filtering, CrLfMode.Delete, CrLfMode.Exclude, CrLfMode.Disable, CrLfMode.Disabled
                    s = s.Replace(vbCrLf, "").Replace(vbCr, "").Replace(vbLf, "")
            End Select
            If Not Multiline Then s = s.Replace(vbCrLf, "").Replace(vbCr, "").Replace(vbLf, "")
            For Each c In s
                If IsCharAllowed(c) Then sb.Append(c)
            Next
            Return sb.ToString()
        End Function

        Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
            MyBase.OnKeyPress(e)
            If e.Handled OrElse [ReadOnly] Then Return
            Dim c = e.KeyChar
            If HandleChar(c) Then
                e.Handled = True
                Return
            End If
            If c = ChrW(8) Then
                Dim t = MyBase.Text
                If SelectionLength = 0 AndAlso SelectionStart = 0 Then Return
                Dim result = If(SelectionLength > 0, EditResult(""), t.Remove(SelectionStart - 1, 1))
                If Not RaiseTextChanging(result) Then e.Handled = True
                Return
            End If
            If Char.IsControl(c) AndAlso Not (c = ChrW(13) AndAlso Multiline AndAlso AcceptsReturn) Then Return
            If Not IsCharAllowed(c) Then
                e.Handled = True
                Return
            End If
            Dim r = EditResult(c.ToString())
            If Not FitsLength(r) OrElse Not RaiseTextChanging(r) Then e.Handled = True
        End Sub

        Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
            If keyData = (Keys.Control Or Keys.V) OrElse keyData = (Keys.Shift Or Keys.Insert) Then
                If Not [ReadOnly] AndAlso Clipboard.ContainsText() Then
                    Dim s = FilterText(Clipboard.GetText())
                    Dim r = EditResult(s)
                    Do While s.Length > 0 AndAlso Not FitsLength(r)
                        s = s.Substring(0, s.Length - 1)
                        r = EditResult(s)
                    Loop
                    If s.Length > 0 AndAlso RaiseTextChanging(r) Then SelectedText = s
                End If
                Return True
            End If
            Return MyBase.ProcessCmdKey(msg, keyData)
        End Function

        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If e.Handled Then Return
            Select Case e.KeyData
                Case Keys.Delete
                    If [ReadOnly] Then Return
                    Dim t = MyBase.Text
                    If SelectionLength = 0 AndAlso SelectionStart >= t.Length Then Return
                    Dim result = If(SelectionLength > 0, EditResult(""), t.Remove(SelectionStart, 1))
                    If Not RaiseTextChanging(result) Then e.Handled = True : e.SuppressKeyPress = True
                Case Keys.F4, Keys.Alt Or Keys.Down
                    ToggleDropDown()
                    e.Handled = True
                Case Keys.Up, Keys.Down
                    If Not Multiline AndAlso Spin.AllowSpin AndAlso Spin.SpinOnKeys AndAlso Not [ReadOnly] AndAlso CanSpin Then
                        DoSpin(If(e.KeyCode = Keys.Up, 1, -1))
                        e.Handled = True
                    End If
            End Select
        End Sub

        Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
            MyBase.OnMouseWheel(e)
            If Focused AndAlso Spin.AllowSpin AndAlso Spin.SpinOnWheel AndAlso Not [ReadOnly] AndAlso CanSpin AndAlso e.Delta <> 0 Then DoSpin(Math.Sign(e.Delta))
        End Sub

        Protected Overrides Sub OnEnter(e As EventArgs)
            MyBase.OnEnter(e)
            If HighlightText AndAlso IsHandleCreated Then BeginInvoke(New MethodInvoker(AddressOf SelectAll))
        End Sub

        Private _inMessage As Integer
        Private _modifiedPending As Boolean

        ''' <summary>Mono's TextBox sets Modified at a keystroke before the typed text is in: ModifiedChanged
        ''' waits until the message is done, so that its handlers read the changed text.</summary>
        Protected Overrides Sub WndProc(ByRef m As Message)
            _inMessage += 1
            Try
                MyBase.WndProc(m)
            Finally
                _inMessage -= 1
            End Try
            If _inMessage = 0 AndAlso _modifiedPending Then
                _modifiedPending = False
                MyBase.OnModifiedChanged(EventArgs.Empty)
            End If
        End Sub

        Protected Overrides Sub OnModifiedChanged(e As EventArgs)
            If _inMessage > 0 Then
                _modifiedPending = True
                Return
            End If
            MyBase.OnModifiedChanged(e)
        End Sub
#End Region

#Region "spin and drop-down (overridden by the controls that have them)"
        ''' <summary>Whether this control steps its value on Up/Down and the wheel.</summary>
        Protected Overridable ReadOnly Property CanSpin As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>Steps the value by one (or the list by one item).</summary>
        Protected Friend Overridable Sub DoSpin(direction As Integer)
        End Sub

        ''' <summary>Whether the drop-down is open.</summary>
        Protected Friend Overridable ReadOnly Property IsDropDownOpen As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>Shows the control's own drop-down (none for a plain text box).</summary>
        Protected Overridable Sub ShowDropDown()
        End Sub

        Protected Overridable Sub HideDropDown()
        End Sub

        Protected Overridable Sub OnDropDownOpening(e As DropDownOpeningEventArgs)
            RaiseEvent DropDownOpening(Me, e)
        End Sub

        ''' <summary>Opens (raising DropDownOpening; a cancel keeps it shut) or closes the drop-down.</summary>
        Protected Friend Sub ToggleDropDown()
            If IsDropDownOpen Then
                HideDropDown()
                Return
            End If
            If Not DropDown.AllowDrop OrElse Not Enabled Then Return
            Dim e As New DropDownOpeningEventArgs()
            OnDropDownOpening(e)
            If Not e.Cancel Then ShowDropDown()
        End Sub
#End Region

        ''' <summary>Designer initialisation brackets (nothing to defer here).</summary>
        Public Overridable Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Overridable Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        ''' <summary>Performs a shortcut action named in a ShortcutCollection; False when this control has no such action.</summary>
        Protected Friend Overridable Function PerformShortcutAction(action As String) As Boolean
            Select Case action
                Case "SwitchDropDown"
                    ToggleDropDown()
                    Return True
                Case "ShortcutClear"
                    If Not [ReadOnly] AndAlso RaiseTextChanging("") Then Text = "" : Modified = True
                    Return True
                Case "ApplyRecommendedValue"
                    Return True     ' the code sets no recommended value, so there is nothing to apply
            End Select
            Return False
        End Function

    End Class

End Namespace
