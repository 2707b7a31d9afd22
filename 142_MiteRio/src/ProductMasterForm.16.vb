Partial Public Class ProductMasterForm

    Inherits FRM_COM01_001

#Region "列挙体"
    'フォーム状態定義
    Private Enum MyMode As Integer
        ''' <summary>
        ''' Only InitErr is given a value; the rest count up in declaration order, so ItiranInit is
        ''' 1 and KobetuEditChanged is 6. Inserting or reordering members shifts every later value.
        ''' </summary>
        InitErr = 0     '画面初期処理エラー
        ItiranInit         '一覧表示初期処理
        ItiranChanged      '一覧検索処理
        KobetuInit         '個別表示初期処理
        KobetuAdd          '個別入力処理
        KobetuEdit         '個別編集処理
        KobetuEditChanged  '個別編集値変更処理
    End Enum
#End Region
End Class
