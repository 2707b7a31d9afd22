' Stand-in for the InputMan controls (vendor library not available here): the small parts the controls
' carry: DropDown and Spin settings, Line, the side buttons (DropDownButton, SpinButton) and their collection,
' and DropDownHost, which shows a drop-down part (list, calendar) on the owner's form.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace GrapeCity.Win.Editors

    ''' <summary>DropDown settings of a control: AllowDrop False keeps the drop-down shut.</summary>
    <TypeConverter(GetType(ExpandableObjectConverter))>
    Public Class DropDown
        Public Property AllowDrop As Boolean = True
        Public Property AllowResize As Boolean = True
    End Class

    ''' <summary>Spin settings: AllowSpin with SpinOnKeys (Up/Down) and SpinOnWheel step the value; Wrap wraps at the ends.</summary>
    <TypeConverter(GetType(ExpandableObjectConverter))>
    Public Class Spin
        Public Property AllowSpin As Boolean = True
        Public Property SpinOnKeys As Boolean = True
        Public Property SpinOnWheel As Boolean = True
        Public Property Wrap As Boolean = True
    End Class

    ''' <summary>A line style and colour (grid lines of a multi-line box or a list).</summary>
    Public Class Line
        Public Sub New(style As LineStyle, color As Color)
            Me.Style = style
            Me.Color = color
        End Sub

        Public ReadOnly Property Style As LineStyle
        Public ReadOnly Property Color As Color
    End Class

    ''' <summary>A button at the side of an edit control. Visible is a ButtonVisibility (False = NotShown).</summary>
    <ToolboxItem(False)>
    Public MustInherit Class SideButtonBase
        Inherits Component

        Private _visible As ButtonVisibility = ButtonVisibility.ShowAlways
        Private _enabled As Boolean = True
        Friend Owner As EditBase
        Friend ButtonControl As Button

        Public Property Name As String

        Public Property Visible As ButtonVisibility
            Get
                Return _visible
            End Get
            Set(value As ButtonVisibility)
                _visible = value
                If ButtonControl IsNot Nothing Then ButtonControl.Visible = (value = ButtonVisibility.ShowAlways)
                Owner?.KeepTextBesideButtons()
            End Set
        End Property

        Public Property Enabled As Boolean
            Get
                Return _enabled
            End Get
            Set(value As Boolean)
                _enabled = value
                If ButtonControl IsNot Nothing Then ButtonControl.Enabled = value
            End Set
        End Property

        ''' <summary>The caption drawn on the button.</summary>
        Friend MustOverride ReadOnly Property Caption As String

        ''' <summary>What a click does (y = where in the button, for the spin button's up/down halves).</summary>
        Friend MustOverride Sub PerformClick(y As Integer)

        Friend Sub Attach(owner As EditBase)
            Me.Owner = owner
            If ButtonControl Is Nothing Then
                ButtonControl = New SideButtonControl With {.Text = Caption, .Width = 18, .Dock = DockStyle.Right, .TabStop = False,
                                                 .FlatStyle = System.Windows.Forms.FlatStyle.Flat, .Cursor = Cursors.Default,
                                                 .Font = New Font(FontFamily.GenericSansSerif, 6.0F), .Padding = Padding.Empty}
                ButtonControl.FlatAppearance.BorderSize = 0
                ButtonControl.BackColor = SystemColors.Control
                AddHandler ButtonControl.MouseUp, Sub(s, e) If e.Button = MouseButtons.Left AndAlso _enabled Then PerformClick(e.Y)
            End If
            ButtonControl.Visible = (_visible = ButtonVisibility.ShowAlways)
            ButtonControl.Enabled = _enabled
            If Not owner.Controls.Contains(ButtonControl) Then owner.Controls.Add(ButtonControl)
            owner.KeepTextBesideButtons()
        End Sub

        Friend Sub Detach()
            Dim was = Owner
            If Owner IsNot Nothing AndAlso ButtonControl IsNot Nothing Then Owner.Controls.Remove(ButtonControl)
            Owner = Nothing
            was?.KeepTextBesideButtons()
        End Sub
    End Class

    ''' <summary>The button drawn for a side button; it never takes the focus from its edit control.</summary>
    Friend Class SideButtonControl
        Inherits Button

        Public Sub New()
            SetStyle(ControlStyles.Selectable, False)
        End Sub
    End Class

    ''' <summary>Opens the owner's drop-down (raising DropDownOpening first).</summary>
    Public Class DropDownButton
        Inherits SideButtonBase

        Friend Overrides ReadOnly Property Caption As String
            Get
                Return "▼"
            End Get
        End Property

        Friend Overrides Sub PerformClick(y As Integer)
            If Owner IsNot Nothing Then
                Owner.Focus()
                Owner.ToggleDropDown()
            End If
        End Sub
    End Class

    ''' <summary>Steps the owner's value up (upper half) or down (lower half).</summary>
    Public Class SpinButton
        Inherits SideButtonBase

        Friend Overrides ReadOnly Property Caption As String
            Get
                Return "▲▼"
            End Get
        End Property

        Friend Overrides Sub PerformClick(y As Integer)
            If Owner Is Nothing OrElse ButtonControl Is Nothing Then Return
            Owner.Focus()
            Owner.DoSpin(If(y < ButtonControl.Height \ 2, 1, -1))
        End Sub
    End Class

    ''' <summary>Shows a drop-down part (list, calendar) on the owner's form just below the owner (above when
    ''' there is no room), as a child of the form, so the keyboard focus can stay in the owner.</summary>
    Friend Module DropDownHost
        Sub Show(owner As Control, part As Control)
            Dim form = owner.FindForm()
            If form Is Nothing Then Return
            Dim p = form.PointToClient(owner.PointToScreen(New Point(0, owner.Height)))
            If p.Y + part.Height > form.ClientSize.Height Then p.Y = Math.Max(0, p.Y - owner.Height - part.Height)
            If p.X + part.Width > form.ClientSize.Width Then p.X = Math.Max(0, form.ClientSize.Width - part.Width)
            part.Location = p
            form.Controls.Add(part)
            part.BringToFront()
            part.Visible = True
        End Sub

        Sub Hide(part As Control)
            If part Is Nothing OrElse part.Parent Is Nothing Then Return
            part.Parent.Controls.Remove(part)
            part.Dispose()
        End Sub
    End Module

    ''' <summary>The side buttons of a control, in order.</summary>
    Public Class SideButtonCollection
        Inherits System.Collections.ObjectModel.Collection(Of SideButtonBase)

        Private ReadOnly _owner As EditBase

        Friend Sub New(owner As EditBase)
            _owner = owner
        End Sub

        Public Sub AddRange(buttons As SideButtonBase())
            For Each b In buttons
                Add(b)
            Next
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As SideButtonBase)
            MyBase.InsertItem(index, item)
            item.Attach(_owner)
        End Sub

        Protected Overrides Sub SetItem(index As Integer, item As SideButtonBase)
            Me(index).Detach()
            MyBase.SetItem(index, item)
            item.Attach(_owner)
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            Me(index).Detach()
            MyBase.RemoveItem(index)
        End Sub

        Protected Overrides Sub ClearItems()
            For Each b In Me
                b.Detach()
            Next
            MyBase.ClearItems()
        End Sub
    End Class

End Namespace
