' Stand-in for the InputMan controls (vendor library not available here): GcNumberValidator and
' GcDateTimeValidator, components one form each (parts 076 and 017) creates and sets nothing on.
Imports System.ComponentModel

Namespace GrapeCity.Win.Editors

    <ToolboxItem(False)>
    Public Class GcNumberValidator
        Inherits Component
    End Class

    <ToolboxItem(False)>
    Public Class GcDateTimeValidator
        Inherits Component
    End Class

End Namespace
