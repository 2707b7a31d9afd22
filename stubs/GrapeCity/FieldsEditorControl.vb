' Stand-in for the InputMan controls (vendor library not available here): FieldsEditorControl, the base of
' GcNumber and GcDateTime. While focused the box shows the editable text (input fields); otherwise it shows
' DisplayText (display fields). The value is parsed from what is typed at every change.
Imports System.ComponentModel
Imports System.Windows.Forms

Namespace GrapeCity.Win.Editors

    <ToolboxItem(False)>
    Public MustInherit Class FieldsEditorControl
        Inherits EditBase

        Private _showingEdit As Boolean
        Private _updating As Boolean
        Private _swapping As Boolean    ' switching between edit and display text: the text did not change

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(container As IContainer)
            MyBase.New(container)
        End Sub

        Public Property PromptChar As Char = "_"c

        ''' <summary>The text shown when the control is not focused.</summary>
        Public ReadOnly Property DisplayText As String
            Get
                Return FormatDisplay()
            End Get
        End Property

        ''' <summary>The value as the input fields write it ("" when there is none).</summary>
        Public Overrides Property Text As String
            Get
                ' While the shown text is being replaced, the box's own text (Mono's TextBox compares the new
                ' text with this property before it takes it)
                If _updating Then Return MyBase.Text
                If _showingEdit Then Return EditingText(MyBase.Text)
                Return FormatEdit()
            End Get
            Set(value As String)
                ParseText(If(value, ""), True)
                RefreshText()
            End Set
        End Property

        ''' <summary>Whether the shown text is being replaced (Text then answers the box's own text).</summary>
        Protected ReadOnly Property UpdatingText As Boolean
            Get
                Return _updating
            End Get
        End Property

        ''' <summary>The value as the input fields write it.</summary>
        Protected MustOverride Function FormatEdit() As String
        ''' <summary>Text while the user edits: what is typed, unless the control writes it otherwise.</summary>
        Protected Overridable Function EditingText(typed As String) As String
            Return typed
        End Function
        ''' <summary>The value as the display fields write it.</summary>
        Protected MustOverride Function FormatDisplay() As String
        ''' <summary>Reads typed text into the value; final = leaving the control (or set from code).</summary>
        Protected MustOverride Sub ParseText(s As String, final As Boolean)

        ''' <summary>Shows the value again (edit text while focused, display text otherwise).</summary>
        Protected Sub RefreshText()
            _updating = True
            Try
                Dim s = If(_showingEdit, FormatEdit(), FormatDisplay())
                If MyBase.Text <> s Then
                    Dim wasModified = Modified
                    MyBase.Text = s
                    If Modified <> wasModified Then Modified = wasModified
                    If _showingEdit Then SelectionStart = s.Length
                End If
            Finally
                _updating = False
            End Try
        End Sub

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            If _swapping Then Return
            If Not _updating AndAlso _showingEdit Then ParseText(MyBase.Text, False)
            MyBase.OnTextChanged(e)
        End Sub

        Private Sub SwapText(showEdit As Boolean)
            _showingEdit = showEdit
            _swapping = True
            Try
                RefreshText()
            Finally
                _swapping = False
            End Try
        End Sub

        Protected Overrides Sub OnEnter(e As EventArgs)
            SwapText(True)
            MyBase.OnEnter(e)
        End Sub

        Protected Overrides Sub OnLeave(e As EventArgs)
            ParseText(MyBase.Text, True)
            SwapText(False)
            MyBase.OnLeave(e)
        End Sub

        Protected Overrides Sub OnCreateControl()
            MyBase.OnCreateControl()
            SwapText(_showingEdit)
        End Sub

    End Class

End Namespace
