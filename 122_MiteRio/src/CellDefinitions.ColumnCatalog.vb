' Builds the description of one grid column from a column identifier: the name of the result
' field, the SQL select expression that produces it, the cell type, the width and, for date
' columns, the output format. MakeCellDef starts from an initialized CellDef whose ID and JpnNm
' both equal the identifier. A single Select Case then fills in the rest, and a few cases replace
' JpnNm with a caption read from FK01. Every SQL fragment refers to table aliases, so it works
' only inside a statement that defines those aliases. An unknown identifier shows a message but
' still returns the partly filled object.
Option Strict On
Option Explicit On

Partial Module CellDefinitions

    ''' <summary>
    ''' Where a case sets a non-empty fieldSQL, the column that expression yields in a result set is
    ''' named exactly as fieldNm. It is either a plain qualified column (H.HTU_NO yields HTU_NO) or
    ''' an expression carrying that alias. Keep the two in step when adding or changing a case, or
    ''' the value will not be found under fieldNm.
    ''' </summary>
    Function MakeCellDef(PI_KoumokuID As String) As CellDef

        Dim oCellDef As New CellDef

        ' Initialize runs before any assignment, so each case overrides only what it needs.
        ' Properties a case leaves alone, such as cellType and format in most cases, keep whatever
        ' Initialize gave them.
        oCellDef.Initialize()

        oCellDef.ID = PI_KoumokuID
        ' JpnNm defaults to the identifier itself. Only インポート, 型番・規格, the six 商品分類 cases and the
        ' empty identifier assign it again.
        oCellDef.JpnNm = PI_KoumokuID

        Select Case PI_KoumokuID
            Case "発注No"
                oCellDef.fieldNm = "HTU_NO"
                oCellDef.fieldSQL = "H.HTU_NO"
                oCellDef.cellType = enmCellType.RightTxt
                oCellDef.cellWidth = 70

            Case "発注日"
                oCellDef.fieldNm = "DEN_YMD"
                oCellDef.fieldSQL = "H.DEN_YMD"
                oCellDef.cellWidth = 84
                oCellDef.format = enmOutFormat.day

            Case "納期"
                oCellDef.fieldNm = "NOUKI_YMD"
                oCellDef.fieldSQL = "H.NOUKI_YMD"
                oCellDef.cellWidth = 84
                oCellDef.format = enmOutFormat.day

            Case "現掛区分"
                oCellDef.fieldNm = "GENKAKE_NM"
                ' The simple CASE maps GENKAKE_FL to text. For example, 2 gives '現金' and 3 gives
                ' '前受'. Any other value gives '掛', including NULL, because NULL matches no WHEN.
                oCellDef.fieldSQL = "(CASE H.GENKAKE_FL "
                oCellDef.fieldSQL += "WHEN " & CStr(2) & " THEN '現金' "
                oCellDef.fieldSQL += "WHEN " & CStr(3) & " THEN '前受' "
                oCellDef.fieldSQL += "ELSE '掛' " & "END) AS  GENKAKE_NM"
                oCellDef.cellWidth = 80

            Case "仕入先ｺｰﾄﾞ"
                oCellDef.fieldNm = "SIRSK_CD"
                oCellDef.fieldSQL = "H.SIRSK_CD"
                oCellDef.cellWidth = 110
            Case "仕入先略名"
                oCellDef.fieldNm = "SIRSK_RM"
                oCellDef.fieldSQL = "SK.SIRSK_RM"
                oCellDef.cellWidth = 150
            Case "仕入先名１"
                oCellDef.fieldNm = "SIRSK_NM1"
                oCellDef.fieldSQL = "H.SIRSK_NM1"
                oCellDef.cellWidth = 180
            Case "仕入先名２"
                oCellDef.fieldNm = "SIRSK_NM2"
                oCellDef.fieldSQL = "H.SIRSK_NM2"
                oCellDef.cellWidth = 100
            Case "担当者ｺｰﾄﾞ"
                oCellDef.fieldNm = "TAN_CD"
                oCellDef.fieldSQL = "H.TAN_CD"
                oCellDef.cellWidth = 40
            Case "担当者名"
                oCellDef.fieldNm = "TAN_RM"
                ' A missing lookup row falls back to a single space here. The 仕入先 and 分類 cases
                ' fall back to an empty string instead, so the two groups differ when the join
                ' finds nothing.
                oCellDef.fieldSQL = "ISNULL(TN.TAN_RM, ' ') AS TAN_RM"
                oCellDef.cellWidth = 90
            Case "直送先名１"
                oCellDef.fieldNm = "CHOKUSO_NM1"
                oCellDef.fieldSQL = "H.CHOKUSO_NM1"
                oCellDef.cellWidth = 180
            Case "直送先名２"
                oCellDef.fieldNm = "CHOKUSO_NM2"
                oCellDef.fieldSQL = "H.CHOKUSO_NM2"
                oCellDef.cellWidth = 100
            Case "直送先〒"
                oCellDef.fieldNm = "POST_NO"
                oCellDef.fieldSQL = "H.POST_NO"
                oCellDef.cellWidth = 80
            Case "直送先住所１"
                oCellDef.fieldNm = "ADR1"
                oCellDef.fieldSQL = "H.ADR1"
                oCellDef.cellWidth = 180
            Case "直送先住所２"
                oCellDef.fieldNm = "ADR2"
                oCellDef.fieldSQL = "H.ADR2"
                oCellDef.cellWidth = 120
            Case "直送先住所３"
                oCellDef.fieldNm = "ADR3"
                oCellDef.fieldSQL = "H.ADR3"
                oCellDef.cellWidth = 120
            Case "直送先住所４"
                oCellDef.fieldNm = "ADR4"
                oCellDef.fieldSQL = "H.ADR4"
                oCellDef.cellWidth = 120
            Case "直送先TEL"
                oCellDef.fieldNm = "TELNO"
                oCellDef.fieldSQL = "H.TELNO"
                oCellDef.cellWidth = 100
            Case "直送先FAX"
                oCellDef.fieldNm = "FAXNO"
                oCellDef.fieldSQL = "H.FAXNO"
                oCellDef.cellWidth = 100
            Case "地区名"
                oCellDef.fieldNm = "TIKU_NM"
                oCellDef.fieldSQL = "ISNULL(TI.TIKU_NM, ' ') AS TIKU_NM"
                oCellDef.cellWidth = 80
            Case "先方担当者"
                oCellDef.fieldNm = "GOTANTOU"
                oCellDef.fieldSQL = "H.GOTANTOU"
                oCellDef.cellWidth = 150
            Case "摘要１"
                oCellDef.fieldNm = "TEKI_NM1"
                oCellDef.fieldSQL = "H.TEKI_NM1"
                oCellDef.cellWidth = 150
            Case "摘要２"
                oCellDef.fieldNm = "TEKI_NM2"
                oCellDef.fieldSQL = "H.TEKI_NM2"
                oCellDef.cellWidth = 150
            Case "件名"
                oCellDef.fieldNm = "KENMEI"
                oCellDef.fieldSQL = "H.KENMEI"
                oCellDef.cellWidth = 150
            Case "メモ"
                oCellDef.fieldNm = "MEMO"
                oCellDef.fieldSQL = "H.MEMO"
                oCellDef.cellWidth = 150

            Case "ファイル"
                oCellDef.fieldNm = "FILE_PATH"
                oCellDef.fieldSQL = "H.FILE_PATH"
                oCellDef.cellWidth = 150

            Case "インポート"
                oCellDef.JpnNm = "インポート"
                oCellDef.fieldNm = "IMPORT_STR"
                ' Only IMPORT_FL = 1 shows the label. Every other value, NULL included, yields an
                ' empty string.
                oCellDef.fieldSQL = "(CASE WHEN H.IMPORT_FL = 1 THEN '伝票ｲﾝﾎﾟｰﾄ' ELSE '' END) AS IMPORT_STR"
                oCellDef.cellWidth = 100

            Case "行No"
                oCellDef.fieldNm = "LINE_NO"
                oCellDef.fieldSQL = "B.LINE_NO"
                oCellDef.cellType = enmCellType.RightTxt
                oCellDef.cellWidth = 54
            Case "入荷"
                oCellDef.fieldNm = "NYUUKA_FL"
                ' For example, 0 gives '未入荷', 2 gives '一部', and 1 or any other value, including
                ' NULL, gives '全入荷'. The alias reuses the source column's name, so the NYUUKA_FL
                ' result column holds this text, not the number.
                oCellDef.fieldSQL = "(CASE B.NYUUKA_FL "
                oCellDef.fieldSQL += "WHEN " & CStr(0) & " THEN '未入荷' "
                oCellDef.fieldSQL += "WHEN " & CStr(2) & " THEN '一部' "
                oCellDef.fieldSQL += "ELSE '全入荷' " & "END) AS  NYUUKA_FL"
                oCellDef.cellWidth = 54
            Case "伝区"
                oCellDef.fieldNm = "DENKU_RM"
                oCellDef.fieldSQL = "DN.DENKU_RM"
                oCellDef.cellWidth = 54
            Case "商品ｺｰﾄﾞ"
                oCellDef.fieldNm = "HIN_CD"
                oCellDef.fieldSQL = "B.HIN_CD"
                oCellDef.cellWidth = 110
            Case "品名"
                oCellDef.fieldNm = "HIN_NM1"
                oCellDef.fieldSQL = "B.HIN_NM1"
                oCellDef.cellWidth = 150
            Case "型番・規格"
                ' The caption comes from FK01.gstrKIKAKU_TITLE as it stands when MakeCellDef runs,
                ' so later changes to that value do not reach a CellDef already built.
                oCellDef.JpnNm = FK01.gstrKIKAKU_TITLE
                oCellDef.fieldNm = "KIKAKU"
                oCellDef.fieldSQL = "B.KIKAKU"
                oCellDef.cellWidth = 84

            Case "明細納期"
                oCellDef.fieldNm = "MEI_NOUKI_YMD"
                ' The alias keeps this detail date apart from H.NOUKI_YMD, which the 納期 case
                ' returns as NOUKI_YMD. Both can then appear in one select list.
                oCellDef.fieldSQL = "B.NOUKI_YMD AS MEI_NOUKI_YMD"
                oCellDef.cellWidth = 84
                oCellDef.format = enmOutFormat.day

            Case "原区"
                oCellDef.fieldNm = "G_TANKA_FL"
                ' fieldSQL is set to an empty string. Only the name, width and the defaults from
                ' Initialize describe this column. The same holds for 発注残 and 外貨金額.
                oCellDef.fieldSQL = ""
                oCellDef.cellWidth = 54
            Case "入数"
                oCellDef.fieldNm = "IRI_SUR"
                oCellDef.fieldSQL = "B.IRI_SUR"
                oCellDef.cellType = enmCellType.Kin
                oCellDef.cellWidth = 60
            Case "ケース"
                oCellDef.fieldNm = "CASE_SUR"
                oCellDef.fieldSQL = "B.CASE_SUR"
                oCellDef.cellType = enmCellType.Kin
                oCellDef.cellWidth = 80
            Case "倉庫"
                oCellDef.fieldNm = "SOUKO_RM"
                oCellDef.fieldSQL = "ISNULL(SO.SOUKO_RM, ' ') AS SOUKO_RM"
                oCellDef.cellWidth = 80
            Case "数量"
                oCellDef.fieldNm = "SUR"
                oCellDef.fieldSQL = "B.SUR"
                oCellDef.cellType = enmCellType.Sur
                oCellDef.cellWidth = 85
            Case "重量"
                oCellDef.fieldNm = "JUR"
                oCellDef.fieldSQL = "B.JUR"
                oCellDef.cellType = enmCellType.Jur
                oCellDef.cellWidth = 85
            Case "重単"
                oCellDef.fieldNm = "JUR_TANI_NM"
                oCellDef.fieldSQL = "ISNULL(HN.JUR_TANI_NM, ' ') AS JUR_TANI_NM"
                oCellDef.cellWidth = 60
            Case "単位"
                oCellDef.fieldNm = "TANI_NM"
                oCellDef.fieldSQL = "B.TANI_NM"
                oCellDef.cellWidth = 60
            Case "単価"
                oCellDef.fieldNm = "TANKA"
                oCellDef.fieldSQL = "B.TANKA"
                oCellDef.cellType = enmCellType.Tnk
                oCellDef.cellWidth = 85
            Case "種別"
                oCellDef.fieldNm = "HIN_SYU_RM"
                oCellDef.fieldSQL = "ISNULL(HNS.HIN_SYU_RM, ' ') AS HIN_SYU_RM"
                oCellDef.cellWidth = 60
            Case "金額"
                oCellDef.fieldNm = "KIN"
                oCellDef.fieldSQL = "B.KIN"
                oCellDef.cellType = enmCellType.Kin
                oCellDef.cellWidth = 85
            Case "仕入先"
                oCellDef.fieldNm = "SIRSK_RM"
                ' This shares fieldNm SIRSK_RM with 仕入先略名 and reads the same SK column. It differs
                ' by wrapping it in ISNULL with an empty string and by using an implicit alias.
                oCellDef.fieldSQL = "ISNULL(SK.SIRSK_RM, '') SIRSK_RM"
                oCellDef.cellWidth = 150
            Case "備考１"
                oCellDef.fieldNm = "BIKOU"
                oCellDef.fieldSQL = "B.BIKOU"
                oCellDef.cellWidth = 150
            Case "備考２"
                oCellDef.fieldNm = "BIKOU2"
                oCellDef.fieldSQL = "B.BIKOU2"
                oCellDef.cellWidth = 150
            Case "ﾏｰｸ"
                oCellDef.fieldNm = "CHECK_MK"
                oCellDef.fieldSQL = "B.CHECK_MK"
                oCellDef.cellWidth = 60
            Case "受注No-行No"
                oCellDef.fieldNm = "JYU_NO_LINE_NO"
                ' For example, JYU_NO 'A123' with LINE_NO 5 gives 'A123-' + RIGHT('0005', 3) =
                ' 'A123-005'. A NULL LINE_NO becomes '' and yields 'A123-000'. An empty JYU_NO
                ' gives ''. A NULL JYU_NO also gives '', because NULL <> '' is not true.
                oCellDef.fieldSQL = "(CASE WHEN B.JYU_NO <> '' THEN "
                oCellDef.fieldSQL += "B.JYU_NO + '-' + RIGHT('000' + ISNULL(CONVERT(VARCHAR(3), JB.LINE_NO), '') , 3) " & "ELSE '' END) "
                oCellDef.fieldSQL += "AS JYU_NO_LINE_NO"
                oCellDef.cellType = enmCellType.RightTxt
                oCellDef.cellWidth = 100

            Case "発注残"
                oCellDef.fieldNm = "ZAN_SUR"
                ' Like 原区, this column has no SQL expression of its own, only a name, a Sur cell
                ' type and a width.
                oCellDef.fieldSQL = ""
                oCellDef.cellType = enmCellType.Sur
                oCellDef.cellWidth = 85
            Case "更新日"
                oCellDef.fieldNm = "CHG_YMD"
                ' SQL Server style 111 renders the date as yyyy/mm/dd text. The column therefore
                ' arrives as a string and is not given the day format that the other date columns
                ' use.
                oCellDef.fieldSQL = "CONVERT(VARCHAR,B.CHG_YMD,111) AS CHG_YMD"
                oCellDef.cellWidth = 84

            Case "支払先ｺｰﾄﾞ"
                oCellDef.fieldNm = "SIHSK_CD"
                ' The code is read through SK. The three name columns below read SIRSK_* columns
                ' through SEQ and rename them to SIHSK_*, so the statement needs both aliases.
                oCellDef.fieldSQL = "ISNULL(SK.SIHSK_CD, ' ') AS SIHSK_CD"
                oCellDef.cellWidth = 110
            Case "支払先略名"
                oCellDef.fieldNm = "SIHSK_RM"
                oCellDef.fieldSQL = "ISNULL(SEQ.SIRSK_RM, ' ') AS SIHSK_RM"
                oCellDef.cellWidth = 150
            Case "支払先名１"
                oCellDef.fieldNm = "SIHSK_NM1"
                oCellDef.fieldSQL = "ISNULL(SEQ.SIRSK_NM1, ' ') AS SIHSK_NM1"
                oCellDef.cellWidth = 180
            Case "支払先名２"
                oCellDef.fieldNm = "SIHSK_NM2"
                oCellDef.fieldSQL = "ISNULL(SEQ.SIRSK_NM2, ' ') AS SIHSK_NM2"
                oCellDef.cellWidth = 100
            Case "商品分類１"
                ' Each of the six 分類 cases uses its own alias, HNB1 to HNB6, so the statement
                ' needs one join per alias. Each caption comes from the matching FK01 value at
                ' call time.
                oCellDef.JpnNm = FK01.gstrHIN_BNR1
                oCellDef.fieldNm = "HIN_BNR_NM1"
                oCellDef.fieldSQL = "ISNULL(HNB1.HIN_BNR_NM, '') AS HIN_BNR_NM1"
                oCellDef.cellWidth = 100
            Case "商品分類２"
                oCellDef.JpnNm = FK01.gstrHIN_BNR2
                oCellDef.fieldNm = "HIN_BNR_NM2"
                oCellDef.fieldSQL = "ISNULL(HNB2.HIN_BNR_NM, '') AS HIN_BNR_NM2"
                oCellDef.cellWidth = 100
            Case "商品分類３"
                oCellDef.JpnNm = FK01.gstrHIN_BNR3
                oCellDef.fieldNm = "HIN_BNR_NM3"
                oCellDef.fieldSQL = "ISNULL(HNB3.HIN_BNR_NM, '') AS HIN_BNR_NM3"
                oCellDef.cellWidth = 100
            Case "商品分類４"
                oCellDef.JpnNm = FK01.gstrHIN_BNR4
                oCellDef.fieldNm = "HIN_BNR_NM4"
                oCellDef.fieldSQL = "ISNULL(HNB4.HIN_BNR_NM, '') AS HIN_BNR_NM4"
                oCellDef.cellWidth = 100
            Case "商品分類５"
                oCellDef.JpnNm = FK01.gstrHIN_BNR5
                oCellDef.fieldNm = "HIN_BNR_NM5"
                oCellDef.fieldSQL = "ISNULL(HNB5.HIN_BNR_NM, '') AS HIN_BNR_NM5"
                oCellDef.cellWidth = 100
            Case "商品分類６"
                oCellDef.JpnNm = FK01.gstrHIN_BNR6
                oCellDef.fieldNm = "HIN_BNR_NM6"
                oCellDef.fieldSQL = "ISNULL(HNB6.HIN_BNR_NM, '') AS HIN_BNR_NM6"
                oCellDef.cellWidth = 100
            Case "仕入先分類１"
                oCellDef.fieldNm = "SIRSK_BNR_NM1"
                ' The five 仕入先分類 cases follow the same one-alias-per-level pattern (SKB1 to SKB5),
                ' but they keep the identifier as their caption.
                oCellDef.fieldSQL = "ISNULL(SKB1.SIRSK_BNR_NM, '') AS SIRSK_BNR_NM1"
                oCellDef.cellWidth = 110
            Case "仕入先分類２"
                oCellDef.fieldNm = "SIRSK_BNR_NM2"
                oCellDef.fieldSQL = "ISNULL(SKB2.SIRSK_BNR_NM, '') AS SIRSK_BNR_NM2"
                oCellDef.cellWidth = 110
            Case "仕入先分類３"
                oCellDef.fieldNm = "SIRSK_BNR_NM3"
                oCellDef.fieldSQL = "ISNULL(SKB3.SIRSK_BNR_NM, '') AS SIRSK_BNR_NM3"
                oCellDef.cellWidth = 110
            Case "仕入先分類４"
                oCellDef.fieldNm = "SIRSK_BNR_NM4"
                oCellDef.fieldSQL = "ISNULL(SKB4.SIRSK_BNR_NM, '') AS SIRSK_BNR_NM4"
                oCellDef.cellWidth = 110
            Case "仕入先分類５"
                oCellDef.fieldNm = "SIRSK_BNR_NM5"
                oCellDef.fieldSQL = "ISNULL(SKB5.SIRSK_BNR_NM, '') AS SIRSK_BNR_NM5"
                oCellDef.cellWidth = 110
            Case "税区分"
                oCellDef.fieldNm = "KAZEI_RM"
                oCellDef.fieldSQL = "ISNULL(KZ.KAZEI_RM, ' ') AS KAZEI_RM"
                oCellDef.cellWidth = 80
            Case "Ship Via"
                oCellDef.fieldNm = "SHIP_VIA"
                oCellDef.fieldSQL = "H.SHIP_VIA"
                oCellDef.cellWidth = 90
            Case "通貨"
                oCellDef.fieldNm = "TUKA_CD"
                oCellDef.fieldSQL = "H.TUKA_CD"
                oCellDef.cellWidth = 60
            Case "レート"
                oCellDef.fieldNm = "RATE"
                oCellDef.fieldSQL = "H.RATE"
                ' The rate shares the GaiTnk cell type with 外貨単価, so both are displayed with the
                ' same numeric formatting.
                oCellDef.cellType = enmCellType.GaiTnk
                oCellDef.cellWidth = 100
            Case "国内/海外"
                oCellDef.fieldNm = "GAIKOKU_FL_NM"
                ' GAIKOKU_FL 1 gives '海外'. Any other value, NULL included, gives '国内'.
                oCellDef.fieldSQL = "(CASE SK.GAIKOKU_FL WHEN " & CStr(1) & " THEN '海外' ELSE '国内' END) AS GAIKOKU_FL_NM"
                oCellDef.cellWidth = 90

            Case "外貨単価"
                oCellDef.fieldNm = "GAI_TANKA"
                oCellDef.fieldSQL = "B.GAI_TANKA"
                oCellDef.cellType = enmCellType.GaiTnk
                oCellDef.cellWidth = 100
            Case "外貨金額"
                oCellDef.fieldNm = "GAI_KIN"
                oCellDef.fieldSQL = ""
                oCellDef.cellType = enmCellType.GaiKin
                oCellDef.cellWidth = 100

            Case ""
                ' An empty identifier gets a full-width space as its caption. fieldNm and fieldSQL
                ' keep their Initialize values.
                oCellDef.JpnNm = "　"

            Case Else
                ' An unmatched identifier only raises a message box. No exception is thrown, and
                ' execution continues to the Return.
                MessageBox.Show(PI_KoumokuID & "は定義されていません")

        End Select

        ' The object is returned in every case, including after the message for an unknown
        ' identifier. That object then carries only the identifier and the Initialize defaults.
        Return oCellDef

    End Function

End Module
