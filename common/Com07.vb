Option Explicit On

''' <summary>
''' 共通モジュール（丸め・税計算）の区分値
''' 丸め処理そのもの（Com07_RoundKbn、COM07_RoundDecimal、COM07_MarumeEx、COM07_CalcZeiOff）は
''' 093 の TaxRounding.vb（Module Com07 として MiteRio.Common に取り込む）にある。
''' </summary>
Partial Public Module Com07

    ''' <summary>内税・外税</summary>
    Public Enum Com07_Zeikbn As Integer
        ''' <summary>内税</summary>
        Uti = 0
        ''' <summary>外税</summary>
        Soto = 1
    End Enum

    ''' <summary>税の区分（Com07_Zeikbn と同じ値）</summary>
    Public Enum TaxKind As Integer
        ''' <summary>内税</summary>
        Uti = 0
        ''' <summary>外税</summary>
        Soto = 1
    End Enum

    ''' <summary>ロット管理（M52_HIN.LOT_FL）</summary>
    Public Enum Com07_LotFl As Integer
        ''' <summary>ロット管理を行わない</summary>
        UseNo = 0
        ''' <summary>ロット管理を行う</summary>
        Use = 1
    End Enum

    ''' <summary>在庫管理の要否（M52_HIN.ZAIKO_YOUHI）</summary>
    Public Enum Com07_ZaikoYouhi As Integer
        ''' <summary>要</summary>
        Use = 1
    End Enum

    ''' <summary>使用区分（SIYO_KBN）</summary>
    Public Enum Com07_SiyouKbnKbn As Integer
        ''' <summary>使用する</summary>
        Use = 1
    End Enum

    ''' <summary>預金種目（KOZA_SYU）</summary>
    Public Enum Com07_KOZA_SYU As Integer
        ''' <summary>当座</summary>
        ToTouza = 2
    End Enum

    ''' <summary>処理の戻り値</summary>
    Public Enum Com07Err As Integer
        ''' <summary>SQL の実行で結果が得られなかった</summary>
        eModeFix_SQLException = -1
    End Enum
End Module
