''' <summary>
''' 運用情報・入出庫の既定キー（会社共通の運用情報は PG_ID・TAN_CD が空、開始在庫は伝票分類 0）
''' </summary>
Public Module ComNum
    Public Const DEFAULT_PGID As String = ""
    Public Const DEFAULT_TANCD As String = ""
    Public Const DEFAULT_BNR_CD As String = "0"
End Module
