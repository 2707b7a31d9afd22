' Lets code outside the form raise AfterBgwKousin, passing the form itself.
Imports GrapeCity.Win.Editors

Partial Public Class ProductionInputForm
    Inherits FRM_COM01_001

#Region "一括"

    Public Sub RaiseEvent_AfterBgwKousin()
        RaiseEvent AfterBgwKousin(Me)
    End Sub

#End Region

End Class
