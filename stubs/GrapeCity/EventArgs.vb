' Stand-in for the InputMan controls (vendor library not available here): the event arguments the forms handle.
Imports System.ComponentModel

Namespace GrapeCity.Win.Editors

    ''' <summary>DropDownOpening: raised before a drop-down (side button, Space/F4 or SwitchDropDown) opens; Cancel keeps it shut.</summary>
    Public Class DropDownOpeningEventArgs
        Inherits CancelEventArgs
    End Class

    ''' <summary>TextChanging: Result is the text the control would hold after the edit; Cancel refuses the edit.</summary>
    Public Class TextChangingEventArgs
        Inherits CancelEventArgs

        Public Sub New(result As String)
            Me.Result = result
        End Sub

        Public ReadOnly Property Result As String
    End Class

End Namespace
