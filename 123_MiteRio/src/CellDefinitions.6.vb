' Builds the display and query definition for one list column from its item key. A new CellDef is
' created and initialized, and its ID and JpnNm are set to the key. A Select Case on the key then
' fills in the result column name (fieldNm), the select-list expression (fieldSQL), the cell type,
' the width and, for some dates, the output format. The SQL fragments refer to table aliases such
' as H, B, SK, SEQ, TN, TI, HN, HNS, DN, SO, JB, KZ, HNB1–HNB6 and SKB1–SKB5, so any query built
' from these definitions must define those aliases. An unknown key shows a message box and still
' returns a definition.
Option Explicit On

Partial Module CellDefinitions

#Region "定数定義"
#End Region

#Region "変数定義"
#End Region

#Region "処理セクション"

#Region "セル定義を生成する"
    ''' <summary>
    ''' セル定義を生成する
    ''' </summary>
    ''' <param name="PI_KoumokuID"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function MakeCellDef(PI_KoumokuID As String) As CellDef

        ' Initialize runs before any property is set, so each case's assignments override its
        ' defaults, and any property a case leaves alone keeps the default (仕入先名１, for example,
        ' sets no cellWidth).
        Dim r_CellDef As New CellDef
        Call r_CellDef.Initialize()

        ' JpnNm starts as the key itself; only インポート, 型番・規格, 商品分類１–６ and the empty key assign it
        ' again below.
        r_CellDef.ID = PI_KoumokuID
        r_CellDef.JpnNm = PI_KoumokuID

        ' Keys are compared literally, including half-width katakana (仕入先ｺｰﾄﾞ, ﾏｰｸ) and full-width
        ' digits (摘要１), so callers must pass exactly these characters.
        Select Case PI_KoumokuID
            ' For a plain column, fieldSQL is alias.column, so the result column is named fieldNm;
            ' computed expressions end with an alias equal to fieldNm, which keeps the two in
            ' step.
            Case "伝票No"
                r_CellDef.fieldNm = "DEN_NO"
                r_CellDef.fieldSQL = "H.DEN_NO"
                r_CellDef.cellType = enmCellType.RightTxt
                r_CellDef.cellWidth = 70

            Case "現掛区分"
                r_CellDef.fieldNm = "GENKAKE_NM"
                ' The numbers are concatenated into the text, giving "WHEN 2 THEN '現金' WHEN 3 THEN
                ' '前受'"; GENKAKE_FL = 3 yields 前受, and any other value, including NULL, falls to
                ' ELSE and yields 掛.
                r_CellDef.fieldSQL = "(CASE H.GENKAKE_FL "
                r_CellDef.fieldSQL &= "WHEN " & 2 & " THEN '現金' "
                r_CellDef.fieldSQL &= "WHEN " & 3 & " THEN '前受' "
                r_CellDef.fieldSQL &= "ELSE '掛' END) AS  GENKAKE_NM"
                r_CellDef.cellWidth = 80

            Case "仕入日"
                r_CellDef.fieldNm = "DEN_YMD"
                r_CellDef.fieldSQL = "H.DEN_YMD"
                r_CellDef.cellWidth = 84
                r_CellDef.format = enmOutFormat.day

            Case "支払締日"
                r_CellDef.fieldNm = "SIME_YMD"
                r_CellDef.fieldSQL = "H.SIME_YMD"
                r_CellDef.cellWidth = 84
                r_CellDef.format = enmOutFormat.day

            Case "計上"
                r_CellDef.fieldNm = "KEIJO_NM"
                ' KEIJO_FL = 1 gives 計上; 0, any other value, or NULL gives 未計上.
                r_CellDef.fieldSQL = "(CASE H.KEIJO_FL WHEN 1 THEN '計上' ELSE '未計上' END) AS  KEIJO_NM"
                r_CellDef.cellWidth = 40

            Case "仕入先ｺｰﾄﾞ"
                r_CellDef.fieldNm = "SIRSK_CD"
                r_CellDef.fieldSQL = "H.SIRSK_CD"
                r_CellDef.cellWidth = 110

            ' The short supplier name comes from alias SK, while the code and the full names
            ' 仕入先名１/２ are read from the H row.
            Case "仕入先略名"
                r_CellDef.fieldNm = "SIRSK_RM"
                r_CellDef.fieldSQL = "SK.SIRSK_RM"
                r_CellDef.cellWidth = 150

            Case "仕入先名１"
                r_CellDef.fieldNm = "SIRSK_NM1"
                r_CellDef.fieldSQL = "H.SIRSK_NM1"

            Case "仕入先名２"
                r_CellDef.fieldNm = "SIRSK_NM2"
                r_CellDef.fieldSQL = "H.SIRSK_NM2"
                r_CellDef.cellWidth = 100

            Case "担当者ｺｰﾄﾞ"
                r_CellDef.fieldNm = "TAN_CD"
                r_CellDef.fieldSQL = "H.TAN_CD"
                r_CellDef.cellWidth = 40

            Case "担当者名"
                r_CellDef.fieldNm = "TAN_RM"
                ' ISNULL puts a single space in place of a NULL TAN_RM, for instance when no TN
                ' row is matched, so the column never holds NULL.
                r_CellDef.fieldSQL = "ISNULL(TN.TAN_RM, ' ') AS TAN_RM"
                r_CellDef.cellWidth = 90

            Case "直送先名１"
                r_CellDef.fieldNm = "CHOKUSO_NM1"
                r_CellDef.fieldSQL = "H.CHOKUSO_NM1"
                r_CellDef.cellWidth = 180

            Case "直送先名２"
                r_CellDef.fieldNm = "CHOKUSO_NM2"
                r_CellDef.fieldSQL = "H.CHOKUSO_NM2"
                r_CellDef.cellWidth = 100

            Case "直送先〒"
                r_CellDef.fieldNm = "POST_NO"
                r_CellDef.fieldSQL = "H.POST_NO"
                r_CellDef.cellWidth = 80

            Case "直送先住所１"
                r_CellDef.fieldNm = "ADR1"
                r_CellDef.fieldSQL = "H.ADR1"
                r_CellDef.cellWidth = 180

            Case "直送先住所２"
                r_CellDef.fieldNm = "ADR2"
                r_CellDef.fieldSQL = "H.ADR2"
                r_CellDef.cellWidth = 120

            Case "直送先住所３"
                r_CellDef.fieldNm = "ADR3"
                r_CellDef.fieldSQL = "H.ADR3"
                r_CellDef.cellWidth = 120

            Case "直送先住所４"
                r_CellDef.fieldNm = "ADR4"
                r_CellDef.fieldSQL = "H.ADR4"
                r_CellDef.cellWidth = 120

            Case "直送先TEL"
                r_CellDef.fieldNm = "TELNO"
                r_CellDef.fieldSQL = "H.TELNO"
                r_CellDef.cellWidth = 100

            Case "直送先FAX"
                r_CellDef.fieldNm = "FAXNO"
                r_CellDef.fieldSQL = "H.FAXNO"
                r_CellDef.cellWidth = 100

            Case "地区名"
                r_CellDef.fieldNm = "TIKU_NM"
                ' Like 担当者名, a missing district name becomes a single space, not an empty string.
                r_CellDef.fieldSQL = "ISNULL(TI.TIKU_NM, ' ') AS TIKU_NM"
                r_CellDef.cellWidth = 80

            Case "先方担当者"
                r_CellDef.fieldNm = "GOTANTOU"
                r_CellDef.fieldSQL = "H.GOTANTOU"
                r_CellDef.cellWidth = 150

            Case "摘要１"
                r_CellDef.fieldNm = "TEKI_NM1"
                r_CellDef.fieldSQL = "H.TEKI_NM1"
                r_CellDef.cellWidth = 150

            Case "摘要２"
                r_CellDef.fieldNm = "TEKI_NM2"
                r_CellDef.fieldSQL = "H.TEKI_NM2"
                r_CellDef.cellWidth = 150

            Case "件名"
                r_CellDef.fieldNm = "KENMEI"
                r_CellDef.fieldSQL = "H.KENMEI"
                r_CellDef.cellWidth = 150

            Case "メモ"
                r_CellDef.fieldNm = "MEMO"
                r_CellDef.fieldSQL = "H.MEMO"
                r_CellDef.cellWidth = 150

            Case "ファイル"
                r_CellDef.fieldNm = "FILE_PATH"
                r_CellDef.fieldSQL = "H.FILE_PATH"
                r_CellDef.cellWidth = 150

            Case "伝票タイプ"
                r_CellDef.fieldNm = "SIR_DEN_TYPE_FL_NM"
                ' The continued lines form one expression: SIR_DEN_TYPE_FL 1 gives 輸入経費, 2 gives
                ' 輸出経費, and anything else gives 通常仕入.
                r_CellDef.fieldSQL = "(CASE H.SIR_DEN_TYPE_FL " _
                                   & "WHEN " & 1 & " THEN '輸入経費' " _
                                   & "WHEN " & 2 & " THEN '輸出経費' " _
                                   & "ELSE '通常仕入' END) AS SIR_DEN_TYPE_FL_NM"
                r_CellDef.cellWidth = 90

            Case "インポート"
                r_CellDef.JpnNm = "インポート"
                r_CellDef.fieldNm = "IMPORT_STR"
                ' This searched CASE returns 伝票ｲﾝﾎﾟｰﾄ only when IMPORT_FL = 1; otherwise, and also
                ' for NULL, it returns an empty string.
                r_CellDef.fieldSQL = "(CASE WHEN H.IMPORT_FL = 1 THEN '伝票ｲﾝﾎﾟｰﾄ' ELSE '' END) AS IMPORT_STR"
                r_CellDef.cellWidth = 100

            ' From here on, most entries read line-level columns from alias B, whereas the entries
            ' above read mainly from H.
            Case "発注No"
                r_CellDef.fieldNm = "HTU_NO"
                r_CellDef.fieldSQL = "B.HTU_NO"
                r_CellDef.cellType = enmCellType.RightTxt
                r_CellDef.cellWidth = 70

            Case "行No"
                r_CellDef.fieldNm = "LINE_NO"
                r_CellDef.fieldSQL = "B.LINE_NO"
                r_CellDef.cellType = enmCellType.RightTxt
                r_CellDef.cellWidth = 54

            Case "伝区"
                r_CellDef.fieldNm = "DENKU_RM"
                r_CellDef.fieldSQL = "DN.DENKU_RM"
                r_CellDef.cellWidth = 54

            Case "商品ｺｰﾄﾞ"
                r_CellDef.fieldNm = "HIN_CD"
                r_CellDef.fieldSQL = "B.HIN_CD"
                r_CellDef.cellWidth = 110

            Case "品名"
                r_CellDef.fieldNm = "HIN_NM1"
                r_CellDef.fieldSQL = "B.HIN_NM1"
                r_CellDef.cellWidth = 150

            Case "型番・規格"
                ' The header text is taken from FK01.gstrKIKAKU_TITLE at the time of the call
                ' rather than from the key, so it follows whatever that variable holds then.
                r_CellDef.JpnNm = FK01.gstrKIKAKU_TITLE
                r_CellDef.fieldNm = "KIKAKU"
                r_CellDef.fieldSQL = "B.KIKAKU"
                r_CellDef.cellWidth = 84

            Case "賞味期限"
                r_CellDef.fieldNm = "SELL_BY_YMD"
                r_CellDef.fieldSQL = "B.SELL_BY_YMD"
                r_CellDef.cellWidth = 84
                r_CellDef.format = enmOutFormat.day

            Case "原区"
                r_CellDef.fieldNm = "G_TANKA_FL"
                ' fieldSQL is an empty string, so this definition carries no select expression of
                ' its own; 配賦金額, 未消込額 and 外貨金額 are set up the same way.
                r_CellDef.fieldSQL = ""
                r_CellDef.cellWidth = 54

            Case "入数"
                r_CellDef.fieldNm = "IRI_SUR"
                r_CellDef.fieldSQL = "B.IRI_SUR"
                r_CellDef.cellType = enmCellType.Kin
                r_CellDef.cellWidth = 60

            Case "ケース"
                r_CellDef.fieldNm = "CASE_SUR"
                r_CellDef.fieldSQL = "B.CASE_SUR"
                r_CellDef.cellType = enmCellType.Kin
                r_CellDef.cellWidth = 60

            Case "重単"
                r_CellDef.fieldNm = "JUR_TANI_NM"
                ' A missing weight-unit name becomes a single space, which keeps the column
                ' non-NULL like the other ISNULL lookups.
                r_CellDef.fieldSQL = "ISNULL(HN.JUR_TANI_NM, ' ') AS JUR_TANI_NM"
                r_CellDef.cellWidth = 60

            Case "重量"
                r_CellDef.fieldNm = "JUR"
                r_CellDef.fieldSQL = "B.JUR"
                r_CellDef.cellType = enmCellType.Jur
                r_CellDef.cellWidth = 60

            Case "倉庫"
                r_CellDef.fieldNm = "SOUKO_RM"
                r_CellDef.fieldSQL = "ISNULL(SO.SOUKO_RM, ' ') AS SOUKO_RM"
                r_CellDef.cellWidth = 80

            Case "数量"
                r_CellDef.fieldNm = "SUR"
                r_CellDef.fieldSQL = "B.SUR"
                r_CellDef.cellType = enmCellType.Sur
                r_CellDef.cellWidth = 85

            Case "LotNo"
                r_CellDef.fieldNm = "LOT_NO"
                r_CellDef.fieldSQL = "B.LOT_NO"
                r_CellDef.cellWidth = 80

            Case "Lot連番"
                r_CellDef.fieldNm = "LOT_RENBAN"
                r_CellDef.fieldSQL = "B.LOT_RENBAN"
                r_CellDef.cellType = enmCellType.RightTxt
                r_CellDef.cellWidth = 80

            Case "配賦後単価"
                r_CellDef.fieldNm = "HAIFU_TANKA"
                r_CellDef.fieldSQL = "B.HAIFU_TANKA"
                r_CellDef.cellType = enmCellType.Tnk
                r_CellDef.cellWidth = 100

            Case "配賦金額"
                r_CellDef.fieldNm = "HAIFU_KIN"
                ' Only fieldNm, cellType Kin and width are defined for the allocated amount; its
                ' value has no SQL expression here.
                r_CellDef.fieldSQL = ""
                r_CellDef.cellType = enmCellType.Kin
                r_CellDef.cellWidth = 80

            Case "単位"
                r_CellDef.fieldNm = "TANI_NM"
                r_CellDef.fieldSQL = "B.TANI_NM"
                r_CellDef.cellWidth = 60

            Case "単価"
                r_CellDef.fieldNm = "TANKA"
                r_CellDef.fieldSQL = "B.TANKA"
                r_CellDef.cellType = enmCellType.Tnk
                r_CellDef.cellWidth = 85

            Case "種別"
                r_CellDef.fieldNm = "HIN_SYU_RM"
                ' A NULL category name under alias HNS becomes a single space.
                r_CellDef.fieldSQL = "ISNULL(HNS.HIN_SYU_RM, ' ') AS HIN_SYU_RM"
                r_CellDef.cellWidth = 60

            Case "金額"
                r_CellDef.fieldNm = "KIN"
                r_CellDef.fieldSQL = "B.KIN"
                r_CellDef.cellType = enmCellType.Kin
                r_CellDef.cellWidth = 85

            Case "仕入先"
                r_CellDef.fieldNm = "SIRSK_RM"
                ' This shares fieldNm SIRSK_RM with 仕入先略名 but uses ISNULL with an empty string,
                ' and it relies on the implicit column alias (no AS keyword).
                r_CellDef.fieldSQL = "ISNULL(SK.SIRSK_RM, '') SIRSK_RM"
                r_CellDef.cellWidth = 150

            Case "備考１"
                r_CellDef.fieldNm = "BIKOU"
                r_CellDef.fieldSQL = "B.BIKOU"
                r_CellDef.cellWidth = 150

            Case "備考２"
                r_CellDef.fieldNm = "BIKOU2"
                r_CellDef.fieldSQL = "B.BIKOU2"
                r_CellDef.cellWidth = 150

            Case "ﾏｰｸ"
                r_CellDef.fieldNm = "CHECK_MK"
                ' CHECK_MK = 1 is shown as ○; every other value, including NULL, is shown as an
                ' empty string.
                r_CellDef.fieldSQL = "(CASE B.CHECK_MK WHEN 1 THEN '○' ELSE '' END) AS CHECK_MK"
                r_CellDef.cellWidth = 60

            Case "受注No-行No"
                r_CellDef.fieldNm = "JYU_NO_LINE_NO"
                ' A non-empty JYU_NO is joined with the zero-padded JB.LINE_NO: with JYU_NO 'A100'
                ' and LINE_NO 5, '000' + '5' = '0005', RIGHT(…, 3) gives '005', and the result is
                ' 'A100-005'. A NULL LINE_NO becomes '', so the result is 'A100-000'.
                r_CellDef.fieldSQL = "(CASE WHEN B.JYU_NO <> '' THEN "
                ' An empty JYU_NO takes the ELSE branch and gives ''. A NULL JYU_NO also does,
                ' because NULL <> '' is not true.
                r_CellDef.fieldSQL = r_CellDef.fieldSQL _
                    & "B.JYU_NO + '-' + RIGHT('000' + ISNULL(CONVERT(VARCHAR(3), JB.LINE_NO), '') , 3) ELSE '' END) "
                r_CellDef.fieldSQL = r_CellDef.fieldSQL _
                    & "AS JYU_NO_LINE_NO"
                r_CellDef.cellType = enmCellType.RightTxt
                r_CellDef.cellWidth = 100

            Case "更新日"
                r_CellDef.fieldNm = "CHG_YMD"
                ' Style 111 makes the date text in yyyy/mm/dd form on the server, so this column
                ' needs no format = day, unlike 仕入日 and 支払締日.
                r_CellDef.fieldSQL = "CONVERT(VARCHAR,B.CHG_YMD,111) AS CHG_YMD"
                r_CellDef.cellWidth = 84

            Case "支払先ｺｰﾄﾞ"
                r_CellDef.fieldNm = "SIHSK_CD"
                ' The payee code is read from alias SK, but the payee names below come from
                ' SIRSK_* columns under alias SEQ and are renamed to SIHSK_* so that they do not
                ' collide with the supplier columns.
                r_CellDef.fieldSQL = "ISNULL(SK.SIHSK_CD, ' ') AS SIHSK_CD"
                r_CellDef.cellWidth = 110

            Case "支払先略名"
                r_CellDef.fieldNm = "SIHSK_RM"
                ' A missing SEQ row gives a single space in each of the three payee name columns.
                r_CellDef.fieldSQL = "ISNULL(SEQ.SIRSK_RM, ' ') AS SIHSK_RM"
                r_CellDef.cellWidth = 150

            Case "支払先名１"
                r_CellDef.fieldNm = "SIHSK_NM1"
                r_CellDef.fieldSQL = "ISNULL(SEQ.SIRSK_NM1, ' ') AS SIHSK_NM1"
                r_CellDef.cellWidth = 180

            Case "支払先名２"
                r_CellDef.fieldNm = "SIHSK_NM2"
                r_CellDef.fieldSQL = "ISNULL(SEQ.SIRSK_NM2, ' ') AS SIHSK_NM2"
                r_CellDef.cellWidth = 100

            Case "未消込額"
                r_CellDef.fieldNm = "MIKESI_KIN"
                ' As with 原区, fieldSQL is empty, so the unreconciled amount has no select
                ' expression here.
                r_CellDef.fieldSQL = ""
                r_CellDef.cellType = enmCellType.Kin
                r_CellDef.cellWidth = 85

            Case "商品分類１"
                ' The six product-category headers come from FK01.gstrHIN_BNR1 to gstrHIN_BNR6.
                ' Each joins its own alias, HNB1 to HNB6, and maps NULL to an empty string.
                r_CellDef.JpnNm = FK01.gstrHIN_BNR1
                r_CellDef.fieldNm = "HIN_BNR_NM1"
                r_CellDef.fieldSQL = "ISNULL(HNB1.HIN_BNR_NM, '') AS HIN_BNR_NM1"
                r_CellDef.cellWidth = 100

            Case "商品分類２"
                r_CellDef.JpnNm = FK01.gstrHIN_BNR2
                r_CellDef.fieldNm = "HIN_BNR_NM2"
                r_CellDef.fieldSQL = "ISNULL(HNB2.HIN_BNR_NM, '') AS HIN_BNR_NM2"
                r_CellDef.cellWidth = 100

            Case "商品分類３"
                r_CellDef.JpnNm = FK01.gstrHIN_BNR3
                r_CellDef.fieldNm = "HIN_BNR_NM3"
                r_CellDef.fieldSQL = "ISNULL(HNB3.HIN_BNR_NM, '') AS HIN_BNR_NM3"
                r_CellDef.cellWidth = 100

            Case "商品分類４"
                r_CellDef.JpnNm = FK01.gstrHIN_BNR4
                r_CellDef.fieldNm = "HIN_BNR_NM4"
                r_CellDef.fieldSQL = "ISNULL(HNB4.HIN_BNR_NM, '') AS HIN_BNR_NM4"
                r_CellDef.cellWidth = 100

            Case "商品分類５"
                r_CellDef.JpnNm = FK01.gstrHIN_BNR5
                r_CellDef.fieldNm = "HIN_BNR_NM5"
                r_CellDef.fieldSQL = "ISNULL(HNB5.HIN_BNR_NM, '') AS HIN_BNR_NM5"
                r_CellDef.cellWidth = 100

            Case "商品分類６"
                r_CellDef.JpnNm = FK01.gstrHIN_BNR6
                r_CellDef.fieldNm = "HIN_BNR_NM6"
                r_CellDef.fieldSQL = "ISNULL(HNB6.HIN_BNR_NM, '') AS HIN_BNR_NM6"
                r_CellDef.cellWidth = 100

            ' Supplier categories keep the key as JpnNm, unlike the product categories, and read
            ' SKB1 to SKB5 with NULL mapped to an empty string.
            Case "仕入先分類１"
                r_CellDef.fieldNm = "SIRSK_BNR_NM1"
                r_CellDef.fieldSQL = "ISNULL(SKB1.SIRSK_BNR_NM, '') AS SIRSK_BNR_NM1"
                r_CellDef.cellWidth = 110

            Case "仕入先分類２"
                r_CellDef.fieldNm = "SIRSK_BNR_NM2"
                r_CellDef.fieldSQL = "ISNULL(SKB2.SIRSK_BNR_NM, '') AS SIRSK_BNR_NM2"
                r_CellDef.cellWidth = 110

            Case "仕入先分類３"
                r_CellDef.fieldNm = "SIRSK_BNR_NM3"
                r_CellDef.fieldSQL = "ISNULL(SKB3.SIRSK_BNR_NM, '') AS SIRSK_BNR_NM3"
                r_CellDef.cellWidth = 110

            Case "仕入先分類４"
                r_CellDef.fieldNm = "SIRSK_BNR_NM4"
                r_CellDef.fieldSQL = "ISNULL(SKB4.SIRSK_BNR_NM, '') AS SIRSK_BNR_NM4"
                r_CellDef.cellWidth = 110

            Case "仕入先分類５"
                r_CellDef.fieldNm = "SIRSK_BNR_NM5"
                r_CellDef.fieldSQL = "ISNULL(SKB5.SIRSK_BNR_NM, '') AS SIRSK_BNR_NM5"
                r_CellDef.cellWidth = 110

            Case "配賦先仕入伝票No"
                r_CellDef.fieldNm = "SIR_DEN_NO"
                ' The allocation-target slip numbers are read from H and are right-aligned like
                ' the other number columns (RightTxt).
                r_CellDef.fieldSQL = "H.SIR_DEN_NO"
                r_CellDef.cellType = enmCellType.RightTxt
                r_CellDef.cellWidth = 130

            Case "配賦先売上伝票No"
                r_CellDef.fieldNm = "URI_DEN_NO"
                r_CellDef.fieldSQL = "H.URI_DEN_NO"
                r_CellDef.cellType = enmCellType.RightTxt
                r_CellDef.cellWidth = 130

            Case "税区分"
                r_CellDef.fieldNm = "KAZEI_RM"
                ' A NULL tax-class name under alias KZ becomes a single space.
                r_CellDef.fieldSQL = "ISNULL(KZ.KAZEI_RM, ' ') AS KAZEI_RM"
                r_CellDef.cellWidth = 80

            Case "税率"
                r_CellDef.fieldNm = "ZEIRIT"
                r_CellDef.fieldSQL = "B.ZEIRIT"
                r_CellDef.cellWidth = 60

            Case "Ship Via"
                r_CellDef.fieldNm = "SHIP_VIA"
                r_CellDef.fieldSQL = "H.SHIP_VIA"
                r_CellDef.cellWidth = 90

            Case "通貨"
                r_CellDef.fieldNm = "TUKA_CD"
                r_CellDef.fieldSQL = "H.TUKA_CD"
                r_CellDef.cellWidth = 60

            Case "レート"
                r_CellDef.fieldNm = "RATE"
                r_CellDef.fieldSQL = "H.RATE"
                ' The exchange rate uses the same cell type, GaiTnk, as 外貨単価.
                r_CellDef.cellType = enmCellType.GaiTnk
                r_CellDef.cellWidth = 100

            Case "国内/海外"
                r_CellDef.fieldNm = "GAIKOKU_FL_NM"
                ' SK.GAIKOKU_FL = 1 gives 海外. Any other value, or NULL when no SK row is matched,
                ' gives 国内.
                r_CellDef.fieldSQL = "(CASE SK.GAIKOKU_FL WHEN " & 1 & " THEN '海外' ELSE '国内' END) AS GAIKOKU_FL_NM"
                r_CellDef.cellWidth = 90

            Case "外貨単価"
                r_CellDef.fieldNm = "GAI_TANKA"
                r_CellDef.fieldSQL = "B.GAI_TANKA"
                r_CellDef.cellType = enmCellType.GaiTnk
                r_CellDef.cellWidth = 100

            Case "外貨金額"
                r_CellDef.fieldNm = "GAI_KIN"
                ' The foreign-currency amount has cell type GaiKin and an empty fieldSQL.
                r_CellDef.fieldSQL = ""
                r_CellDef.cellType = enmCellType.GaiKin
                r_CellDef.cellWidth = 100

            ' An empty key is accepted: its header text becomes one full-width space, and all
            ' other properties keep their Initialize values.
            Case ""
                r_CellDef.JpnNm = "　"
            ' An unmatched key shows a message box but raises nothing, so the caller still gets a
            ' definition whose ID and JpnNm hold the unknown key and whose other properties are
            ' defaults.
            Case Else
                MessageBox.Show(PI_KoumokuID & "は定義されていません")

        End Select

        ' Every branch, including the unknown-key branch, reaches this assignment, so the function
        ' always returns the CellDef it created and never Nothing.
        MakeCellDef = r_CellDef

    End Function
#End Region
#End Region

End Module
