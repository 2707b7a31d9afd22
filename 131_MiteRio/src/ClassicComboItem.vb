''' <summary>
''' 並び順コンボに追加する1項目（表示内容・値・表示有無）。SetCboSortItem が使う。
''' </summary>
Public Class ClassicComboItem
    Public Property Content As Object
    Public Property Value As Object
    ''' <summary>
    ''' Starts True, so an item is shown unless this is cleared.
    ''' </summary>
    Public Property Visible As Boolean = True
End Class
