Public Module Com01Def

    '接続DBサーバーフラグ
    Public Enum genmDBServerFl
        Local = 0           'ローカル
        Cloud = 1           'クラウド
        Self = 2            '自社
    End Enum

    '接続タイムアウト
    Public C_cnnTimeout As Integer = 180 'デフォルト15秒

    'SQLタイムアウト
    Public C_sqlTimeout As Integer = 90 'デフォルト30秒

    'ロックタイムアウト期間
    Public C_lockTimeout As Integer = 9000 'msec

    '正常終了
    Public Enum Com01Err As Integer
        ''' <summary>
        ''' Ok is 0; every error code is negative except Inv, which is 15.
        ''' </summary>
        Ok = 0
        Inv = 15                'ファイル情報なし
        ArgErr = -50            '引数エラー
        Err = -255              '汎用エラー
        ChkErr = -254           'チェックエラー
        PrKeyErr = -253         '主キーエラー
        LockErr = -252          'ロックエラー
    End Enum

End Module
