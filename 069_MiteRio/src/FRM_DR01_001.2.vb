' Exposes the form's AfterBgwKick event through a public method, so code outside the class can
' raise it.
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Spread
Imports GrapeCity.Win.Spread.CellType


Partial Public Class FRM_DR01_001
    Inherits MiteRio.FRM_COM01_001

    ''' <summary>
    ''' Bgw処理後の処理済通知イベント
    ''' </summary>
    ''' <remarks>Bgwを抜けるときに必ず呼んで</remarks>
    Public Sub RaiseEvent_AfterBgwKick()
        ' Handlers receive this form instance as their only argument.
        RaiseEvent AfterBgwKick(Me)
    End Sub
End Class
