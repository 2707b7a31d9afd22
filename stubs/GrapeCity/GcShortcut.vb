' Stand-in for the InputMan controls (vendor library not available here): GcShortcut, the component that binds
' keys to actions. SetShortcuts(control, New ShortcutCollection(keys, targets, actions)) binds each key, while
' the control or anything inside it has the focus, to an action on a target:
'  - an edit control of this library: its own actions (SwitchDropDown, ShortcutClear, SetNow, SetZero,
'    SwitchSign, ApplyRecommendedValue);
'  - the GcShortcut itself: NextControl / PreviousControl move the focus in tab order;
'  - any other object: its method of that name (no parameters, or (sender, e) with the focused control and EventArgs.Empty).
' The key goes to the nearest control (the focused one first, then its parents up to the form) that binds it;
' a key bound there is consumed (not while the focused control's drop-down is open, except Space).
' Keys are read by an application message filter.
Imports System.ComponentModel
Imports System.Reflection
Imports System.Windows.Forms

Namespace GrapeCity.Win.Editors

    ''' <summary>Keys with the target and action of each.</summary>
    Public Class ShortcutCollection
        Friend ReadOnly Entries As New List(Of Tuple(Of Keys, Object, String))

        Public Sub New(keys As Keys(), targets As Object(), actions As String())
            If keys Is Nothing Then Return
            For i = 0 To keys.Length - 1
                Entries.Add(Tuple.Create(keys(i), If(targets IsNot Nothing AndAlso i < targets.Length, targets(i), Nothing),
                                         If(actions IsNot Nothing AndAlso i < actions.Length, actions(i), "")))
            Next
        End Sub
    End Class

    <ToolboxItem(True)>
    Public Class GcShortcut
        Inherits Component
        Implements IMessageFilter

        Private Const WM_KEYDOWN As Integer = &H100
        Private Const WM_SYSKEYDOWN As Integer = &H104
        Private ReadOnly _bindings As New Dictionary(Of Control, ShortcutCollection)
        Private _filtering As Boolean

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            Me.New()
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        ''' <summary>Binds the keys of shortcuts on control (replacing what was bound there); Nothing unbinds.</summary>
        Public Sub SetShortcuts(control As Control, shortcuts As ShortcutCollection)
            If control Is Nothing Then Return
            If shortcuts Is Nothing OrElse shortcuts.Entries.Count = 0 Then
                _bindings.Remove(control)
                Return
            End If
            If Not _bindings.ContainsKey(control) Then AddHandler control.Disposed, Sub(s, e) _bindings.Remove(DirectCast(s, Control))
            _bindings(control) = shortcuts
            If Not _filtering Then
                Application.AddMessageFilter(Me)
                _filtering = True
            End If
        End Sub

        Private Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
            If m.Msg <> WM_KEYDOWN AndAlso m.Msg <> WM_SYSKEYDOWN Then Return False
            Dim focused = Control.FromChildHandle(m.HWnd)
            If focused Is Nothing Then Return False
            Dim keyData = CType(CInt(m.WParam.ToInt64() And &HFFFF), Keys) Or Control.ModifierKeys
            Return ProcessKey(focused, keyData)
        End Function

        ''' <summary>Runs the action bound to keyData on focused or its nearest parent; True when one ran.</summary>
        Friend Function ProcessKey(focused As Control, keyData As Keys) As Boolean
            Dim edit = TryCast(focused, EditBase)
            If edit IsNot Nothing AndAlso edit.IsDropDownOpen AndAlso keyData <> Keys.Space Then Return False   ' an open drop-down takes the keys
            Dim c = focused
            Do While c IsNot Nothing
                Dim sc As ShortcutCollection = Nothing
                If _bindings.TryGetValue(c, sc) Then
                    For Each entry In sc.Entries
                        If entry.Item1 = keyData Then
                            Perform(focused, entry.Item2, entry.Item3)
                            Return True
                        End If
                    Next
                End If
                c = c.Parent
            Loop
            Return False
        End Function

        Private Sub Perform(focused As Control, target As Object, action As String)
            If target Is Nothing OrElse String.IsNullOrEmpty(action) Then Return
            If target Is Me Then
                Select Case action
                    Case "NextControl", "PreviousControl"
                        Dim form = focused.FindForm()
                        Dim from As Control = focused
                        Do While from IsNot Nothing AndAlso Not from.CanSelect AndAlso from IsNot form
                            from = from.Parent
                        Loop
                        If form IsNot Nothing Then form.SelectNextControl(If(from, focused), action = "NextControl", True, True, True)
                End Select
                Return
            End If
            Dim edit = TryCast(target, EditBase)
            If edit IsNot Nothing AndAlso edit.PerformShortcutAction(action) Then Return
            Const flags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.IgnoreCase
            For Each mi In target.GetType().GetMethods(flags)
                If Not String.Equals(mi.Name, action, StringComparison.OrdinalIgnoreCase) Then Continue For
                Dim ps = mi.GetParameters()
                Dim args As Object()
                If ps.Length = 0 Then
                    args = Nothing
                ElseIf ps.Length = 2 AndAlso ps(1).ParameterType.IsAssignableFrom(GetType(EventArgs)) Then
                    args = New Object() {focused, EventArgs.Empty}
                Else
                    Continue For
                End If
                Try
                    mi.Invoke(target, args)
                Catch ex As TargetInvocationException When ex.InnerException IsNot Nothing
                    System.Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(ex.InnerException).Throw()
                End Try
                Return
            Next
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If _filtering Then
                Application.RemoveMessageFilter(Me)
                _filtering = False
            End If
            _bindings.Clear()
            MyBase.Dispose(disposing)
        End Sub

    End Class

End Namespace
