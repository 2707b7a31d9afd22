' Declares the form's private processing modes: an initialization-error state, list-view states
' and individual-view entry states.
Partial Public Class DirectDestinationForm
    Inherits FRM_COM01_001

#Region "Enum"
    '処理モード
    Private Enum MyMode As Integer
        ''' <summary>
        ''' Members take VB's default values 0 to 6 in declaration order, so InitErr is 0.
        ''' </summary>
        InitErr                 '初期化エラー(F12キーのみ有効)
        ItiranInit              '一覧表示_初期表示
        ItiranChanged           '一覧表示_選択胴体の変更あり
        KobetuInit              '個別表示_初期表示
        KobetuAdd               '個別表示_新規入力
        KobetuEdit              '個別表示_修正入力
        KobetuEditChanged       '個別表示_修正入力(変更あり)
    End Enum
#End Region

End Class
