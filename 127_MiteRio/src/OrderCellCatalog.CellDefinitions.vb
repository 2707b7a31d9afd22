' Maps an order-list item ID, which is a Japanese column label, to a CellDef that holds everything
' needed to show that item as a grid column. A CellDef holds the result-set column name, the
' select-list expression, the cell type, the width and the output format. MakeCellDef is the only
' entry point: a caller passes one ID and gets back a new, initialized definition. The SQL
' fragments refer to table aliases such as H, B, TK, TN, SO, SEQ, HNB1–6 and TKB1–5, so the query
' that uses them must join tables under exactly those aliases. Items whose fieldSQL is empty add
' no select expression.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports System.Runtime.InteropServices
Imports VBReport

Partial Module OrderCellCatalog

    '****************************************************************************************
    '*  機能      : 項目名とテーブル及びフィールドとの対応を設定する
    '*  備考      : 追加処理分岐に項目を設定した場合、SELECT文のフィールド設定等追加する事
    '****************************************************************************************
    Public Function MakeCellDef(ByVal PI_KoumokuID As String) As CellDef
        ' A new CellDef is built on every call, so a caller can adjust the returned definition
        ' without affecting definitions returned for other items.
        Dim lc_CellDef As New CellDef
        With lc_CellDef
            ' Initialize runs before any property is set. Any property a Case does not assign,
            ' such as cellType, format or fieldSQL for the empty ID, keeps the value Initialize
            ' gives it.
            .Initialize()
            ' ItemId and JapaneseName both start as the passed ID. Only a few Cases override
            ' JapaneseName, so for most items the column heading is the lookup key itself.
            .ItemId = PI_KoumokuID
            .JapaneseName = PI_KoumokuID

            ' The keys are compared as whole strings and mix half-width katakana with full-width
            ' digits. A caller must spell an ID with the same characters, or it falls through to
            ' Case Else.
            Select Case PI_KoumokuID
                '■■■HEADER項目
                Case "受注No"
                    ' fieldNm is the name of the column in the query result, and fieldSQL is the
                    ' expression placed in the select list. For a plain column such as H.JYU_NO
                    ' the two names coincide.
                    .fieldNm = "JYU_NO"
                    .fieldSQL = "H.JYU_NO"
                    ' RightTxt is used for number-like codes such as order and line numbers, which
                    ' are shown as text but aligned right.
                    .cellType = enmCellType.RightTxt
                    .cellWidth = 70
                Case "受注日"
                    .fieldNm = "DEN_YMD"
                    .fieldSQL = "H.DEN_YMD"
                    .cellWidth = 84
                    ' Date items get the Day output format, while their SQL stays the raw column.
                    .format = enmOutFormat.Day
                Case "納期"
                    .fieldNm = "NOUKI_YMD"
                    .fieldSQL = "H.NOUKI_YMD"
                    .cellWidth = 84
                    .format = enmOutFormat.Day
                Case "現掛区分"
                    .fieldNm = "GENKAKE_NM"
                    ' The CASE turns the numeric flag into a label: GENKAKE_FL 2 gives 現金 and 3
                    ' gives 前受. Any other value, NULL included, gives 掛. The AS alias matches
                    ' fieldNm, so the result column can be found by that name.
                    .fieldSQL = "(" & _
                                    "CASE H.GENKAKE_FL " & _
                                        "WHEN 2 THEN '現金' " & _
                                        "WHEN 3 THEN '前受' " & _
                                    "ELSE '掛' " & _
                                "END" & _
                                ") AS  GENKAKE_NM"
                    .cellWidth = 80
                Case "得意先ｺｰﾄﾞ"
                    .fieldNm = "TOKSK_CD"
                    .fieldSQL = "H.TOKSK_CD"
                    .cellWidth = 110
                Case "得意先略名"
                    .fieldNm = "TOKSK_RM"
                    ' The short customer name comes from alias TK rather than from the order
                    ' header H, so the query must join a table aliased TK for this item to work.
                    .fieldSQL = "TK.TOKSK_RM"
                    .cellWidth = 150
                Case "得意先名１"
                    .fieldNm = "TOKSK_NM1"
                    .fieldSQL = "H.TOKSK_NM1"
                    .cellWidth = 180
                Case "得意先名２"
                    .fieldNm = "TOKSK_NM2"
                    .fieldSQL = "H.TOKSK_NM2"
                    .cellWidth = 100
                Case "担当者ｺｰﾄﾞ"
                    .fieldNm = "TAN_CD"
                    .fieldSQL = "H.TAN_CD"
                    .cellWidth = 40
                Case "担当者名"
                    .fieldNm = "TAN_RM"
                    ' ISNULL returns a single space when no TN row matches, so the column is never
                    ' NULL. The alias keeps the result column named TAN_RM.
                    .fieldSQL = "ISNULL(TN.TAN_RM, ' ') AS TAN_RM"
                    .cellWidth = 90
                Case "納入先名１"
                    .fieldNm = "NOUNYU_NM1"
                    .fieldSQL = "H.NOUNYU_NM1"
                    .cellWidth = 180
                Case "納入先名２"
                    .fieldNm = "NOUNYU_NM2"
                    .fieldSQL = "H.NOUNYU_NM2"
                    .cellWidth = 100
                Case "納入先〒"
                    .fieldNm = "POST_NO"
                    .fieldSQL = "H.POST_NO"
                    .cellWidth = 80
                Case "納入先住所１"
                    .fieldNm = "ADR1"
                    .fieldSQL = "H.ADR1"
                    .cellWidth = 180
                Case "納入先住所２"
                    .fieldNm = "ADR2"
                    .fieldSQL = "H.ADR2"
                    .cellWidth = 120
                Case "納入先住所３"
                    .fieldNm = "ADR3"
                    .fieldSQL = "H.ADR3"
                    .cellWidth = 120
                Case "納入先住所４"
                    .fieldNm = "ADR4"
                    .fieldSQL = "H.ADR4"
                    .cellWidth = 120
                Case "納入先TEL"
                    .fieldNm = "TELNO"
                    .fieldSQL = "H.TELNO"
                    .cellWidth = 100
                Case "納入先FAX"
                    .fieldNm = "FAXNO"
                    .fieldSQL = "H.FAXNO"
                    .cellWidth = 100
                Case "地区名"
                    .fieldNm = "TIKU_NM"
                    ' Like the other ISNULL items, the area name falls back to a single space when
                    ' the TI join finds nothing.
                    .fieldSQL = "ISNULL(TI.TIKU_NM, ' ') AS TIKU_NM"
                    .cellWidth = 80
                Case "先方担当者"
                    .fieldNm = "GOTANTOU"
                    .fieldSQL = "H.GOTANTOU"
                    .cellWidth = 150
                Case "先方注文No"
                    .fieldNm = "TOKSK_TNO"
                    .fieldSQL = "H.TOKSK_TNO"
                    .cellWidth = 150
                Case "摘要１"
                    .fieldNm = "TEKI_NM1"
                    .fieldSQL = "H.TEKI_NM1"
                    .cellWidth = 150
                Case "摘要２"
                    .fieldNm = "TEKI_NM2"
                    .fieldSQL = "H.TEKI_NM2"
                    .cellWidth = 150
                Case "件名"
                    .fieldNm = "KENMEI"
                    .fieldSQL = "H.KENMEI"
                    .cellWidth = 150
                Case "メモ"
                    .fieldNm = "MEMO"
                    .fieldSQL = "H.MEMO"
                    .cellWidth = 150
                Case "ファイル"
                    .fieldNm = "FILE_PATH"
                    .fieldSQL = "H.FILE_PATH"
                    .cellWidth = 150
                Case "部署"
                    .fieldNm = "BUSYO_NM"
                    .fieldSQL = "H.BUSYO_NM"
                    .cellWidth = 150
                Case "インポート"
                    .JapaneseName = "インポート"
                    .fieldNm = "IMPORT_STR"
                    ' Only IMPORT_FL = 1 shows the import label. Every other value, NULL included,
                    ' becomes an empty string.
                    .fieldSQL = "(" & _
                                "CASE WHEN H.IMPORT_FL = 1 " & _
                                    "THEN '伝票ｲﾝﾎﾟｰﾄ' " & _
                                    "ELSE '' " & _
                                "END" & _
                                ") AS IMPORT_STR"
                    .cellWidth = 100

                '■■■BODY項目
                Case "行No"
                    .fieldNm = "LINE_NO"
                    .fieldSQL = "B.LINE_NO"
                    .cellType = enmCellType.RightTxt
                    .cellWidth = 54
                Case "出荷"
                    .fieldNm = "SYUKKA_FL"
                    ' SYUKKA_FL 0 becomes 未出荷 and 2 becomes 一部. Any other value becomes 全出荷, so a
                    ' row with flag 1 shows 全出荷. The alias reuses the SYUKKA_FL name, so the
                    ' column keeps its original name but now holds text.
                    .fieldSQL = "(" & _
                                    "CASE B.SYUKKA_FL " & _
                                        "WHEN 0 THEN '未出荷' " & _
                                        "WHEN 2 THEN '一部' " & _
                                    "ELSE '全出荷' " & _
                                "END" & _
                                ") AS  SYUKKA_FL"
                    .cellWidth = 54
                Case "伝区"
                    .fieldNm = "DENKU_RM"
                    ' The transaction-type short name comes from alias DN.
                    .fieldSQL = "DN.DENKU_RM"
                    .cellWidth = 54
                Case "商品ｺｰﾄﾞ"
                    .fieldNm = "HIN_CD"
                    .fieldSQL = "B.HIN_CD"
                    .cellWidth = 110
                Case "品名"
                    .fieldNm = "HIN_NM1"
                    .fieldSQL = "B.HIN_NM1"
                    .cellWidth = 150
                Case "型番・規格"
                    ' The heading is read from FK01.gstrKIKAKU_TITLE at call time, so it reflects
                    ' whatever that variable holds when MakeCellDef runs.
                    .JapaneseName = FK01.gstrKIKAKU_TITLE
                    .fieldNm = "KIKAKU"
                    .fieldSQL = "B.KIKAKU"
                    .cellWidth = 84
                Case "明細納期"
                    .fieldNm = "MEI_NOUKI_YMD"
                    ' The line due date is aliased MEI_NOUKI_YMD because the header item 納期
                    ' already produces a NOUKI_YMD column. Without the alias, a query selecting
                    ' both would return two columns with the same name.
                    .fieldSQL = "B.NOUKI_YMD AS MEI_NOUKI_YMD"
                    .cellWidth = 84
                    .format = enmOutFormat.Day
                Case "入数"
                    .fieldNm = "IRI_SUR"
                    .fieldSQL = "B.IRI_SUR"
                    ' Numeric items pick their cell type by meaning: Amount for counts and money,
                    ' Weight for JUR, Quantity for SUR, and UnitPrice for prices.
                    .cellType = enmCellType.Amount
                    .cellWidth = 60
                Case "ケース"
                    .fieldNm = "CASE_SUR"
                    .fieldSQL = "B.CASE_SUR"
                    .cellType = enmCellType.Amount
                    .cellWidth = 80
                Case "重量"
                    .fieldNm = "JUR"
                    .fieldSQL = "B.JUR"
                    .cellType = enmCellType.Weight
                    .cellWidth = 85
                Case "倉庫"
                    .fieldNm = "SOUKO_RM"
                    .fieldSQL = "ISNULL(SO.SOUKO_RM, ' ') AS SOUKO_RM"
                    .cellWidth = 80
                Case "数量"
                    .fieldNm = "SUR"
                    .fieldSQL = "B.SUR"
                    .cellType = enmCellType.Quantity
                    .cellWidth = 85
                Case "LotNo"
                    .fieldNm = "LOT_NO"
                    .fieldSQL = "B.LOT_NO"
                    .cellWidth = 90
                Case "Lot連番"
                    .fieldNm = "LOT_RENBAN"
                    .fieldSQL = "B.LOT_RENBAN"
                    .cellType = enmCellType.RightTxt
                    .cellWidth = 90
                Case "賞味期限"
                    .fieldNm = "SELL_BY_YMD"
                    .fieldSQL = "B.SELL_BY_YMD"
                    .cellWidth = 84
                    .format = enmOutFormat.Day
                Case "単位"
                    .fieldNm = "TANI_NM"
                    .fieldSQL = "B.TANI_NM"
                    .cellWidth = 60
                Case "重単"
                    .fieldNm = "JUR_TANI_NM"
                    ' The weight unit comes from the product alias HN, with a single-space
                    ' fallback when no product row matches.
                    .fieldSQL = "ISNULL(HN.JUR_TANI_NM, ' ') AS JUR_TANI_NM"
                    .cellWidth = 60
                Case "単区"
                    .fieldNm = "TANKA_FL"
                    ' 単区, 原区, 粗利, 受注残数, 受注残額 and 外貨金額 have an empty fieldSQL. They carry a
                    ' fieldNm, width and, for some, a cell type, but no select expression is
                    ' produced for them from this definition.
                    .fieldSQL = ""
                    .cellWidth = 54
                Case "原区"
                    .fieldNm = "G_TANKA_FL"
                    .fieldSQL = ""
                    .cellWidth = 54
                Case "単価"
                    .fieldNm = "TANKA"
                    .fieldSQL = "B.TANKA"
                    .cellType = enmCellType.UnitPrice
                    .cellWidth = 85
                Case "原単価"
                    .fieldNm = "GENTANKA"
                    .fieldSQL = "B.GENTANKA"
                    .cellType = enmCellType.UnitPrice
                    .cellWidth = 85
                Case "原価"
                    .fieldNm = "GEN_ZEIOFF"
                    .fieldSQL = "B.GEN_ZEIOFF"
                    .cellType = enmCellType.Amount
                    .cellWidth = 85
                Case "種別"
                    .fieldNm = "HIN_SYU_RM"
                    ' The product kind short name comes from alias HNS, with a single-space
                    ' fallback.
                    .fieldSQL = "ISNULL(HNS.HIN_SYU_RM, ' ') AS HIN_SYU_RM"
                    .cellWidth = 60
                Case "金額"
                    .fieldNm = "KIN"
                    .fieldSQL = "B.KIN"
                    .cellType = enmCellType.Amount
                    .cellWidth = 85
                Case "仕入先"
                    .fieldNm = "SIRSK_RM"
                    ' The alias is written without AS, which SQL Server accepts. Unlike most
                    ' fallbacks here, this one is an empty string rather than a space.
                    .fieldSQL = "ISNULL(SK.SIRSK_RM, '') SIRSK_RM"
                    .cellWidth = 150
                Case "備考１"
                    .fieldNm = "BIKOU"
                    .fieldSQL = "B.BIKOU"
                    .cellWidth = 150
                Case "備考２"
                    .fieldNm = "BIKOU2"
                    .fieldSQL = "B.BIKOU2"
                    .cellWidth = 150
                Case "ﾏｰｸ"
                    .fieldNm = "CHECK_MK"
                    ' CHECK_MK 1 shows ○. Any other value, NULL included, shows nothing.
                    .fieldSQL = "(CASE B.CHECK_MK WHEN 1 THEN '○' ELSE '' END) AS CHECK_MK"
                    .cellWidth = 60
                Case "粗利"
                    .fieldNm = "ARARI"
                    .fieldSQL = ""
                    .cellType = enmCellType.Amount
                    .cellWidth = 100
                Case "受注残数"
                    .fieldNm = "ZAN_SUR"
                    .fieldSQL = ""
                    .cellType = enmCellType.Quantity
                    .cellWidth = 85
                Case "受注残額"
                    .fieldNm = "ZAN_KIN"
                    .fieldSQL = ""
                    .cellType = enmCellType.Amount
                    .cellWidth = 100
                Case "更新日"
                    .fieldNm = "CHG_YMD"
                    ' CONVERT style 111 returns the date as yyyy/mm/dd text, so this item needs no
                    ' Day format. The value is already a formatted string when it reaches the
                    ' grid.
                    .fieldSQL = "CONVERT(VARCHAR,B.CHG_YMD,111) AS CHG_YMD"
                    .cellWidth = 84
                Case "見積No"
                    .fieldNm = "MIT_NO"
                    ' MIT_NO is read from the header alias H even though it sits among the body
                    ' items.
                    .cellType = enmCellType.RightTxt
                    .fieldSQL = "H.MIT_NO"
                    .cellWidth = 70

                Case "請求先ｺｰﾄﾞ"
                    .fieldNm = "SEQSK_CD"
                    ' The billing code is taken from the customer row TK. The billing names below
                    ' come from a separate alias SEQ whose TOKSK_* columns are renamed SEQSK_* so
                    ' they do not collide with the 得意先 columns.
                    .fieldSQL = "ISNULL(TK.SEQSK_CD, ' ') AS SEQSK_CD"
                    .cellWidth = 110
                Case "請求先略名"
                    .fieldNm = "SEQSK_RM"
                    .fieldSQL = "ISNULL(SEQ.TOKSK_RM, ' ') AS SEQSK_RM"
                    .cellWidth = 150
                Case "請求先名１"
                    .fieldNm = "SEQSK_NM1"
                    .fieldSQL = "ISNULL(SEQ.TOKSK_NM1, ' ') AS SEQSK_NM1"
                    .cellWidth = 180
                Case "請求先名２"
                    .fieldNm = "SEQSK_NM2"
                    .fieldSQL = "ISNULL(SEQ.TOKSK_NM2, ' ') AS SEQSK_NM2"
                    .cellWidth = 100

                    '商品分類
                Case "商品分類１"
                    ' Product classification headings come from FK01.gstrHIN_BNR1 to gstrHIN_BNR6
                    ' at call time. Each level joins its own alias, HNB1 to HNB6, and all of them
                    ' expose HIN_BNR_NM. The aliases HIN_BNR_NM1 to HIN_BNR_NM6 keep the six
                    ' columns apart, and a missing classification yields an empty string.
                    .JapaneseName = FK01.gstrHIN_BNR1
                    .fieldNm = "HIN_BNR_NM1"
                    .fieldSQL = "ISNULL(HNB1.HIN_BNR_NM, '') AS HIN_BNR_NM1"
                    .cellWidth = 100
                Case "商品分類２"
                    .JapaneseName = FK01.gstrHIN_BNR2
                    .fieldNm = "HIN_BNR_NM2"
                    .fieldSQL = "ISNULL(HNB2.HIN_BNR_NM, '') AS HIN_BNR_NM2"
                    .cellWidth = 100
                Case "商品分類３"
                    .JapaneseName = FK01.gstrHIN_BNR3
                    .fieldNm = "HIN_BNR_NM3"
                    .fieldSQL = "ISNULL(HNB3.HIN_BNR_NM, '') AS HIN_BNR_NM3"
                    .cellWidth = 100
                Case "商品分類４"
                    .JapaneseName = FK01.gstrHIN_BNR4
                    .fieldNm = "HIN_BNR_NM4"
                    .fieldSQL = "ISNULL(HNB4.HIN_BNR_NM, '') AS HIN_BNR_NM4"
                    .cellWidth = 100
                Case "商品分類５"
                    .JapaneseName = FK01.gstrHIN_BNR5
                    .fieldNm = "HIN_BNR_NM5"
                    .fieldSQL = "ISNULL(HNB5.HIN_BNR_NM, '') AS HIN_BNR_NM5"
                    .cellWidth = 100
                Case "商品分類６"
                    .JapaneseName = FK01.gstrHIN_BNR6
                    .fieldNm = "HIN_BNR_NM6"
                    .fieldSQL = "ISNULL(HNB6.HIN_BNR_NM, '') AS HIN_BNR_NM6"
                    .cellWidth = 100

                '得意先分類
                Case "得意先分類１"
                    ' Customer classifications keep the lookup key as their heading, unlike the
                    ' product ones. Each level uses its own alias, TKB1 to TKB5, renamed to
                    ' TOKSK_BNR_NM1 to TOKSK_BNR_NM5 so the five columns do not collide.
                    .fieldNm = "TOKSK_BNR_NM1"
                    .fieldSQL = "ISNULL(TKB1.TOKSK_BNR_NM, '') AS TOKSK_BNR_NM1"
                    .cellWidth = 110
                Case "得意先分類２"
                    .fieldNm = "TOKSK_BNR_NM2"
                    .fieldSQL = "ISNULL(TKB2.TOKSK_BNR_NM, '') AS TOKSK_BNR_NM2"
                    .cellWidth = 110
                Case "得意先分類３"
                    .fieldNm = "TOKSK_BNR_NM3"
                    .fieldSQL = "ISNULL(TKB3.TOKSK_BNR_NM, '') AS TOKSK_BNR_NM3"
                    .cellWidth = 110
                Case "得意先分類４"
                    .fieldNm = "TOKSK_BNR_NM4"
                    .fieldSQL = "ISNULL(TKB4.TOKSK_BNR_NM, '') AS TOKSK_BNR_NM4"
                    .cellWidth = 110
                Case "得意先分類５"
                    .fieldNm = "TOKSK_BNR_NM5"
                    .fieldSQL = "ISNULL(TKB5.TOKSK_BNR_NM, '') AS TOKSK_BNR_NM5"
                    .cellWidth = 110

                Case "Ship Via"
                    .fieldNm = "SHIP_VIA"
                    .fieldSQL = "H.SHIP_VIA"
                    .cellWidth = 90
                Case "船名等"
                    .fieldNm = "VESSEL_NAME"
                    .fieldSQL = "H.VESSEL_NAME"
                    .cellWidth = 90
                Case "通貨"
                    .fieldNm = "TUKA_CD"
                    .fieldSQL = "H.TUKA_CD"
                    .cellWidth = 60
                Case "レート"
                    .fieldNm = "RATE"
                    .fieldSQL = "H.RATE"
                    ' The exchange rate uses the ForeignUnitPrice cell type, the same as the
                    ' foreign unit price.
                    .cellType = enmCellType.ForeignUnitPrice
                    .cellWidth = 100
                Case "国内/海外"
                    .fieldNm = "GAIKOKU_FL_NM"
                    ' Only GAIKOKU_FL = 1 gives 海外. Any other value gives 国内, including NULL when
                    ' the TK join finds no customer row.
                    .fieldSQL = "(" & _
                                    "CASE TK.GAIKOKU_FL " & _
                                        "WHEN 1 THEN '海外' " & _
                                    "ELSE '国内' " & _
                                 "END" & _
                                ") AS GAIKOKU_FL_NM"
                    .cellWidth = 90
                Case "税区分"
                    .fieldNm = "KAZEI_RM"
                    ' The tax category short name comes from alias KZ, with a single-space
                    ' fallback.
                    .fieldSQL = "ISNULL(KZ.KAZEI_RM, ' ') AS KAZEI_RM"
                    .cellWidth = 80
                Case "外貨単価"
                    .fieldNm = "GAI_TANKA"
                    .fieldSQL = "B.GAI_TANKA"
                    .cellType = enmCellType.ForeignUnitPrice
                    .cellWidth = 100
                Case "外貨金額"
                    .fieldNm = "GAI_KIN"
                    .fieldSQL = ""
                    .cellType = enmCellType.ForeignAmount
                    .cellWidth = 100

                ' An empty ID sets the heading to a full-width space (U+3000) and leaves fieldNm,
                ' fieldSQL and the other properties as Initialize set them. A blank column
                ' therefore still gets a non-empty heading string.
                Case ""
                    .JapaneseName = ChrW(&H3000)

                Case Else
                    ' For an unknown ID a modal message names the ID, and the function still
                    ' returns a definition. That definition has ItemId and heading set to the ID
                    ' and every other property left at its Initialize value, so the caller gets no
                    ' separate failure result to test.
                    MessageBox.Show(PI_KoumokuID & "は定義されていません")

            End Select
        End With
        ' The same instance configured inside the With block is returned, with only the properties
        ' the matching Case assigned differing from their initialized values.
        Return lc_CellDef
    End Function

End Module
