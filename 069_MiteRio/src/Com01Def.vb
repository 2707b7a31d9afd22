''' <summary>
''' Defines the program-wide result codes, the database connection source and the stock-posting
''' basis, plus timeout settings. The timeouts are public fields rather than constants, so callers
''' can change them at run time. The integer result constants repeat several Com01Err values for
''' code that passes plain integers.
''' </summary>
Public Module Com01Def
    ''' <summary>
    ''' 戻り値
    ''' </summary>
    Public Enum Com01Err
        ''' <summary>成功</summary>
        Ok = 0
        ''' <summary>無効</summary>
        Inv = 15
        ''' <summary>引数エラー</summary>
        ArgErr = -50
        ''' <summary>その他のエラー</summary>
        Err = -255
        ''' <summary>チェックエラー</summary>
        ChkErr = -254
        ''' <summary>主キー重複エラー</summary>
        PrKeyErr = -253
        ''' <summary>ロックエラー</summary>
        LockErr = -252
    End Enum

    ''' <summary>
    ''' Has no summary of its own; its three members distinguish on-premises, cloud and form-held
    ''' connections.
    ''' </summary>
    Public Enum genmDBServerFl
        ''' <summary>オンプレ</summary>
        Local = 0
        ''' <summary>クラウド</summary>
        Cloud = 1
        ''' <summary>フォーム側で接続してる時</summary>
        Self = 2
    End Enum
    ''' <summary>在庫計上基準(C15_UNYO ZAIKO_KJN)</summary>
    Public Enum enmZaikoKhn
        ''' <summary>有姿(伝票日付)</summary>
        YUSI = 0
    End Enum
    ''' <summary>SQLサーバートランザクションタイムアウト時間</summary>
    Public C_cnnTimeout As Integer = 180
    ''' <summary>SQLサーバーコマンドタイムアウト時間</summary>
    Public C_sqlTimeout As Integer = 90
    ''' <summary>ロックタイムアウト時間</summary>
    Public C_lockTimeout As Integer = 9000
    ''' <summary>処理結果 0:正常、15:該当なし、負:エラー</summary>
    Public Const C_NORMAL As Integer = 0
    ''' <summary>
    ''' C_NOTHING, C_ERROR, C_DBDOUBLE and C_LOCK equal Com01Err Inv, Err, PrKeyErr and LockErr, so
    ''' converted results compare equal.
    ''' </summary>
    Public Const C_NOTHING As Integer = 15
    Public Const C_ERROR As Integer = -255
    Public Const C_DBDOUBLE As Integer = -253
    Public Const C_LOCK As Integer = -252
    ''' <summary>
    ''' The two retry codes, -100 and -150, have no Com01Err member, so converting either one to
    ''' Com01Err gives an unnamed value.
    ''' </summary>
    Public Const C_ERR_RETRY_MINUS100 As Integer = -100
    Public Const C_ERR_MAXRETRY_MINUS150 As Integer = -150
End Module
