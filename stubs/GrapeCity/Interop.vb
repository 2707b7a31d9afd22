' Stand-in for the InputMan controls (vendor library not available here): the older interop names one form
' (part 133) uses: Ime (a component it creates), and Edit / Number, which it tests sender against.
Imports System.ComponentModel

Namespace GrapeCity.Win.Input.Interop

    <ToolboxItem(False)>
    Public Class Ime
        Inherits GrapeCity.Win.Editors.GcIme
    End Class

    <ToolboxItem(False)>
    Public Class Edit
        Inherits GrapeCity.Win.Editors.GcTextBox
    End Class

    <ToolboxItem(False)>
    Public Class Number
        Inherits GrapeCity.Win.Editors.GcNumber
    End Class

End Namespace
