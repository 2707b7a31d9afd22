' Gives outside code public methods that raise the form's two events, each passing this form as
' the sender.
Partial Public Class FRM_D21_001
    Inherits FRM_COM01_001

#Region "Windows フォーム デザイナで生成されたコード"

#End Region

    '*****************************************************
    '   公開イベント
    '*****************************************************

    Public Sub RaiseEvent_AfterBgwKousin()
        RaiseEvent AfterBgwKousin(Me)
    End Sub

    ''' <summary>
    ''' Visual Basic allows RaiseEvent only inside the declaring class, so callers elsewhere must
    ''' use these wrappers.
    ''' </summary>
    Public Sub RaiseEvent_AfterBgwKick()
        RaiseEvent AfterBgwKick(Me)
    End Sub

End Class
