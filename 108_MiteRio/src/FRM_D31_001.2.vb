' Lets outside code raise this form's AfterBgwKousin event on demand.
Option Explicit On
Option Strict On

Imports System.Data.SqlClient

Partial Public Class FRM_D31_001
    Inherits MiteRio.FRM_COM01_001

#Region "イベント"

    Public Sub RaiseEvent_AfterBgwKousin()
        ' Handlers receive this form instance as their argument.
        RaiseEvent AfterBgwKousin(Me)
    End Sub

#End Region

End Class
