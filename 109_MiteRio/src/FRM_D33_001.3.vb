' Lets code outside the form raise its AfterBgwKousin and AfterBgwKick events on demand, with each
' event receiving this form instance.
Partial Class FRM_D33_001
    Inherits FRM_COM01_001

#Region "Windows フォーム デザイナで必要です。"


#End Region

    ''' <summary>
    ''' 後処理が終わった後に動作するイベント
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub RaiseEvent_AfterBgwKousin()
        ' Passes Me so handlers can tell which form instance raised the event.
        RaiseEvent AfterBgwKousin(Me)
    End Sub
    ''' <summary>
    ''' 後処理が終わった後に動作するイベント
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub RaiseEvent_AfterBgwKick()
        ' If no handler is attached, RaiseEvent does nothing and raises no error.
        RaiseEvent AfterBgwKick(Me)
    End Sub

End Class
