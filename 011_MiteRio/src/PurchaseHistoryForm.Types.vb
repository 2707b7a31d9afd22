' Private nested structures give PurchaseHistoryForm its record shapes. PurchaseHeader holds one
' header's fields and a Details list of DetailEntry rows, so one header value carries its lines.
' Both are value types: assigning a PurchaseHeader copies its scalar fields, but the copy points
' to the same Details list.
Partial Public Class PurchaseHistoryForm
    Inherits FRM_COM01_001

    ''// 明細 //
    Private Structure DetailEntry
        ''' <summary>
        ''' No field is initialised, so a new DetailEntry has Nothing in every String and 0 in every
        ''' Integer and Decimal.
        ''' </summary>
        Public HTU_NO As String
        Public HLINE_NO As Integer
        Public LINE_NO As Integer
        Public DENKU_CD As String
        Public DENKU_RM As String
        Public HIN_CD As String
        Public LOT_RENBAN As Integer
        Public LOT_NO As String
        Public SELL_BY_YMD As String
        Public G_TANKA_FL As String
        ''' <summary>
        ''' Quantities and amounts are Decimal, so decimal fractions such as 0.1 stay exact when
        ''' they are added together.
        ''' </summary>
        Public IRI_SUR As Decimal
        Public CASE_SUR As Decimal
        Public HIN_NM1 As String
        Public KIKAKU As String
        Public SOUKO_CD As String
        Public SOUKO_RM As String
        Public JUR As Decimal
        Public SUR As Decimal
        Public TANI_NM As String
        Public KAZEI_CD As String
        Public KAZEI_RM As String
        Public TANKA As Decimal
        Public KIN As Decimal
        Public GAI_TANKA As Decimal
        Public GAI_KIN As Decimal
        Public BIKOU As String
        Public BIKOU2 As String
        Public JYU_NO As String
        Public JLINE_NO As Integer
        Public CHECK_MK As Integer
        Public ZEIOFF As Decimal
        Public ZEI As Decimal
        Public IKKATUZEI As Decimal
        Public HAIFU_KIN As Decimal
        Public HAIFU_TANKA As Decimal
        Public JUR_HAIFU_TANKA As Decimal
        ''' <summary>
        ''' An enum field defaults to the enum's zero value, which need not be one of its named
        ''' members.
        ''' </summary>
        Public TRADE_COST_FL As FKDef.genmTradeCostFl
        Public Hin_JUR_TANI_NM As String
    End Structure

    ''// ヘッダ //
    Private Structure PurchaseHeader
        ''' <summary>
        ''' Details starts as Nothing in a new PurchaseHeader, so the list must be created before
        ''' any row is added.
        ''' </summary>
        Public KAISYA_CD As String
        Public DATA_NO As Integer
        Public JYU_NO As String
        Public HTU_NO As String
        Public DEN_NO As Integer
        Public SETL_YMD As String
        Public MON_SIMYMD As String
        Public DEN_YMD As String
        Public TIKU_CD As String
        Public TIKU_NM As String
        Public SIRSK_CD As String
        Public SIRSK_NM1 As String
        Public SIRSK_NM2 As String
        Public GOTANTOU As String
        Public GENKAKE_FL As FKDef.genmGenKakeFl
        Public TAX_PROC_FL As FKDef.genmTaxProcFl
        Public TAN_CD As String
        Public TAN_RM As String
        Public BUKA_CD As String
        Public JIGYOU_CD As String
        Public JIGYOU_RM As String
        Public KENMEI As String
        Public CHOKUSO_CD As String
        Public CHOKUSO_NM1 As String
        Public CHOKUSO_NM2 As String
        Public POST_NO As String
        Public ADR1 As String
        Public ADR2 As String
        Public ADR3 As String
        Public ADR4 As String
        Public TELNO As String
        Public FAXNO As String
        Public SIME_YMD As String
        Public KEIJO_FL As FKDef.genmKeijoFl
        Public TEKI_CD As String
        Public TEKI_NM1 As String
        Public TEKI_NM2 As String
        Public TUKA_CD As String
        Public RATE As Decimal
        Public SHIP_VIA As String
        Public SIR_DEN_TYPE_FL As FKDef.genmSirDenTypeFl
        Public SIR_DATA_NO As Integer
        Public SIR_DEN_NO As Integer
        Public URI_DATA_NO As Integer
        Public URI_DEN_NO As Integer
        Public HAIFU_SUMI_FL As Integer
        Public MEMO As String
        Public FILE_PATH As String
        Public DEN_FL As Integer
        Public TENSO_FL As FKDef.genmTensoFl
        Public SIH_FL As Integer
        Public IMPORT_FL As Integer
        Public LOG_FL As FKDef.genmLogKbn
        Public MNT_PG_ID As String
        Public MNT_PC_NM As String
        Public MNT_YMD As String
        Public INPMAN As String
        Public INPMAN_RM As String
        Public CNTER As Integer
        ''' <summary>
        ''' ZEIOFF_Sum through Gaika_Sum are stored values, not computed ones, and nothing here
        ''' keeps them in step with Details.
        ''' </summary>
        Public ZEIOFF_Sum As Decimal
        Public ZEI_Denpyo As Decimal
        Public KIN_Sum As Decimal
        Public GokeiKin As Decimal
        Public Gaika_Sum As Decimal
        ''' <summary>
        ''' A header taken from a List or array is a copy, so changing its scalar fields leaves the
        ''' stored header unchanged, while adding to Details affects both because they share the
        ''' list.
        ''' </summary>
        Public Details As List(Of DetailEntry)
    End Structure
End Class
