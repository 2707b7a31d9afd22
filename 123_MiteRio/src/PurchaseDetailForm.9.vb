' Builds the ordered set of column definitions used for the Excel pivot-data export and stores it
' in the shared list FK12.gusrFK12_ColPivt. The single method first replaces that list with an
' empty one. It then appends one FK12.gtypExpCol per column, each pairing a heading (JpnColNm), a
' SELECT-list expression (SqlColNm), the result-column name to read back (SaveColNm) and an Excel
' format kind, plus a number format and decimal count for numeric columns. Which columns appear
' depends on global switches (foreign currency, warehouse, pack/case quantities) and on which
' supplier and product category labels are set, so the length of the list varies by setup. Each
' entry's place in the list is the only column-position data it holds, so the order of the Add
' calls fixes the column order.
Option Strict Off
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win
Imports FarPoint.Win.Spread.DrawingSpace
Imports GrapeCity.Win.Editors

Partial Public Class PurchaseDetailForm
    Inherits FRM_COM01_001

#Region "EXCEL出力_ピボットデータ設定"
    ' ﾒｿｯﾄﾞ名 Excel出力_ピボットデータ設定
    ' 機能 　 エクセル出力用の項目名称と列位置を設定する
    ' 返り値  なし
    ' 機能説明
    ' 引数説明 [IN]なし
    ' 備考
    Private Sub SubSetExportCol_Pivt()
        'ピボット用列データ
        FK12.gusrFK12_ColPivt = New List(Of FK12.gtypExpCol)

        'エクセル項目は設定例を参考にし、SELECT文とエクセル見出し名、ユーザー定義型メンバ名合わせてください。
        Dim typExportCol_Pivt As New FK12.gtypExpCol

        ' Because the list is replaced before this first entry, calling the method again rebuilds
        ' the definitions from the current globals rather than appending duplicates. For a bare
        ' column such as H.DATA_NO the result column is named DATA_NO, which is why SaveColNm
        ' drops the table alias. Text columns set only XlsDataType, so FormatStr and SyosuKeta
        ' keep their defaults.
        With typExportCol_Pivt
            .JpnColNm = "仕入データNo"
            .SqlColNm = "H.DATA_NO "
            .SaveColNm = "DATA_NO"
            .XlsDataType = FK12.enmExpExcelFormat.xlText
        End With
        FK12.gusrFK12_ColPivt.Add(typExportCol_Pivt)

        ' A new gtypExpCol is created before each column is filled. Whether the type is a class or
        ' a structure, values set for an earlier column, such as FormatStr, cannot carry into this
        ' one or change an entry already in the list.
        typExportCol_Pivt = New FK12.gtypExpCol
        With typExportCol_Pivt
            .JpnColNm = "伝票No"
            .SqlColNm = "H.DEN_NO "
            .SaveColNm = "DEN_NO"
            .XlsDataType = FK12.enmExpExcelFormat.xlText
        End With
        FK12.gusrFK12_ColPivt.Add(typExportCol_Pivt)

        typExportCol_Pivt = New FK12.gtypExpCol
        With typExportCol_Pivt
            .JpnColNm = "仕入先コード・仕入先略名"
            ' Code and short name are joined with one space into a single text cell. A computed
            ' value has no column name of its own, so the AS alias supplies one, and that alias is
            ' the name SaveColNm repeats.
            .SqlColNm = "(H.SIRSK_CD + ' ' + SK.SIRSK_RM) AS SIRSK_CD_RM "
            .SaveColNm = "SIRSK_CD_RM"
            .XlsDataType = FK12.enmExpExcelFormat.xlText
        End With
        FK12.gusrFK12_ColPivt.Add(typExportCol_Pivt)

        typExportCol_Pivt = New FK12.gtypExpCol
        With typExportCol_Pivt
            .JpnColNm = "支払先コード・支払先略名"
            ' IsNull turns a missing name from the joined row into an empty string, so the cell
            ' still shows the code and a space instead of NULL. The code comes from H.SIHSK_CD
            ' while the name is read from the SEQ alias.
            .SqlColNm = "(H.SIHSK_CD + ' ' + IsNull(SEQ.SIRSK_RM, '')) AS SIHSK_CD_RM "
            .SaveColNm = "SIHSK_CD_RM"
            .XlsDataType = FK12.enmExpExcelFormat.xlText
        End With
        FK12.gusrFK12_ColPivt.Add(typExportCol_Pivt)

        typExportCol_Pivt = New FK12.gtypExpCol
        With typExportCol_Pivt
            .JpnColNm = "決算年月日"
            .SqlColNm = "H.SETL_YMD "
            .SaveColNm = "SETL_YMD"
            ' The date columns do not share one format kind: 決算年月日 and 支払締日 use xl99ToDD, while
            ' the other dates use xlYmd or xlYm. How each kind renders the stored value is decided
            ' by whatever reads XlsDataType.
            .XlsDataType = FK12.enmExpExcelFormat.xl99ToDD
        End With
        FK12.gusrFK12_ColPivt.Add(typExportCol_Pivt)

        typExportCol_Pivt = New FK12.gtypExpCol
        With typExportCol_Pivt
            .JpnColNm = "月次締切日"
            .SqlColNm = "H.MON_SIMYMD "
            .SaveColNm = "MON_SIMYMD"
            .XlsDataType = FK12.enmExpExcelFormat.xlYmd
        End With
        FK12.gusrFK12_ColPivt.Add(typExportCol_Pivt)

        typExportCol_Pivt = New FK12.gtypExpCol
        With typExportCol_Pivt
            .JpnColNm = "仕入年月"
            ' CHAR(6) keeps six characters of H.DEN_YMD for this year-month column (xlYm). The
            ' entry right after it exports the full DEN_YMD value as a separate column.
            .SqlColNm = "CONVERT(CHAR(6), H.DEN_YMD) AS DEN_YM "
            .SaveColNm = "DEN_YM"
            .XlsDataType = FK12.enmExpExcelFormat.xlYm
        End With
        FK12.gusrFK12_ColPivt.Add(typExportCol_Pivt)

        typExportCol_Pivt = New FK12.gtypExpCol
        With typExportCol_Pivt
            .JpnColNm = "仕入日"
            .SqlColNm = "H.DEN_YMD "
            .SaveColNm = "DEN_YMD"
            .XlsDataType = FK12.enmExpExcelFormat.xlYmd
        End With
        FK12.gusrFK12_ColPivt.Add(typExportCol_Pivt)

        typExportCol_Pivt = New FK12.gtypExpCol
        With typExportCol_Pivt
            .JpnColNm = "支払年月"
            ' Uses the same six-character cast as DEN_YM, applied to H.SIME_YMD. The full SIME_YMD
            ' value follows as the next column with the xl99ToDD kind.
            .SqlColNm = "CONVERT(CHAR(6), H.SIME_YMD) AS SIME_YM "
            .SaveColNm = "SIME_YM"
            .XlsDataType = FK12.enmExpExcelFormat.xlYm
        End With
        FK12.gusrFK12_ColPivt.Add(typExportCol_Pivt)

        typExportCol_Pivt = New FK12.gtypExpCol
        With typExportCol_Pivt
            .JpnColNm = "支払締日"
            .SqlColNm = "H.SIME_YMD "
            .SaveColNm = "SIME_YMD"
            .XlsDataType = FK12.enmExpExcelFormat.xl99ToDD
        End With
        FK12.gusrFK12_ColPivt.Add(typExportCol_Pivt)

        typExportCol_Pivt = New FK12.gtypExpCol
        With typExportCol_Pivt
            .JpnColNm = "地区コード・地区名"
            ' Follows the code-plus-name pattern of the payee column, so IsNull keeps the code
            ' visible when no area row (TI) matches. The staff, department, office and
            ' direct-delivery entries below repeat it with their own lookup aliases.
            .SqlColNm = "(H.TIKU_CD + ' ' + IsNull(TI.TIKU_NM, '')) AS TIKU_CD_NM "
            .SaveColNm = "TIKU_CD_NM"
            .XlsDataType = FK12.enmExpExcelFormat.xlText
        End With
        FK12.gusrFK12_ColPivt.Add(typExportCol_Pivt)

        typExportCol_Pivt = New FK12.gtypExpCol
        With typExportCol_Pivt
            .JpnColNm = "営業担当コード・担当略名"
            .SqlColNm = "(H.TAN_CD + ' ' + IsNull(TN.TAN_RM, '')) AS TAN_CD_RM "
            .SaveColNm = "TAN_CD_RM"
            .XlsDataType = FK12.enmExpExcelFormat.xlText
        End With
        FK12.gusrFK12_ColPivt.Add(typExportCol_Pivt)

        typExportCol_Pivt = New FK12.gtypExpCol
        With typExportCol_Pivt
            .JpnColNm = "部課コード・部課略名"
            .SqlColNm = "(H.BUKA_CD + ' ' + IsNull(BK.BUKA_RM, '')) AS BUKA_CD_RM "
            .SaveColNm = "BUKA_CD_RM"
            .XlsDataType = FK12.enmExpExcelFormat.xlText
        End With
        FK12.gusrFK12_ColPivt.Add(typExportCol_Pivt)

        typExportCol_Pivt = New FK12.gtypExpCol
        With typExportCol_Pivt
            .JpnColNm = "事業所コード・事業所略名"
            .SqlColNm = "(H.JIGYOU_CD + ' ' + IsNull(JG.JIGYOU_RM, '')) AS JIGYOU_CD_RM "
            .SaveColNm = "JIGYOU_CD_RM"
            .XlsDataType = FK12.enmExpExcelFormat.xlText
        End With
        FK12.gusrFK12_ColPivt.Add(typExportCol_Pivt)

        typExportCol_Pivt = New FK12.gtypExpCol
        With typExportCol_Pivt
            .JpnColNm = "計上"
            ' KEIJO_FL 1 becomes '計上'. Any other value, including 0 or NULL, falls to ELSE and
            ' shows '未計上'.
            .SqlColNm = "(CASE H.KEIJO_FL WHEN 1 THEN '計上' ELSE '未計上' END) AS KEIJO_NM "
            .SaveColNm = "KEIJO_NM"
            .XlsDataType = FK12.enmExpExcelFormat.xlText
        End With
        FK12.gusrFK12_ColPivt.Add(typExportCol_Pivt)

        typExportCol_Pivt = New FK12.gtypExpCol
        With typExportCol_Pivt
            .JpnColNm = "直送先コード・略名"
            .SqlColNm = "(H.CHOKUSO_CD + ' ' + IsNull(CS.CHOKUSO_RM, '')) AS CHOKUSO_CD_RM "
            .SaveColNm = "CHOKUSO_CD_RM"
            .XlsDataType = FK12.enmExpExcelFormat.xlText
        End With
        FK12.gusrFK12_ColPivt.Add(typExportCol_Pivt)

        ' The currency code and rate columns exist only when gunyGAIKOKU_RIYO equals
        ' genmKyokaKbn.Ari. With that switch off, the list has two fewer entries here, and every
        ' later column moves two places to the left.
        If gunyGAIKOKU_RIYO = genmKyokaKbn.Ari Then

            typExportCol_Pivt = New FK12.gtypExpCol
            With typExportCol_Pivt
                .JpnColNm = "通貨"
                .SqlColNm = "H.TUKA_CD "
                .SaveColNm = "TUKA_CD"
                .XlsDataType = FK12.enmExpExcelFormat.xlText
            End With
            FK12.gusrFK12_ColPivt.Add(typExportCol_Pivt)

            typExportCol_Pivt = New FK12.gtypExpCol
            With typExportCol_Pivt
                .JpnColNm = "レート"
                .SqlColNm = "H.RATE "
                .SaveColNm = "RATE"
                .XlsDataType = FK12.enmExpExcelFormat.xlGeneral
                ' The rate is shown with four fixed decimals, so a rate of 1234.5 appears as
                ' 1,234.5000. SyosuKeta 4 matches the four zeros after the point in FormatStr.
                .FormatStr = "#,##0.0000"
                .SyosuKeta = 4
            End With
            FK12.gusrFK12_ColPivt.Add(typExportCol_Pivt)

        End If

        typExportCol_Pivt = New FK12.gtypExpCol
        With typExportCol_Pivt
            .JpnColNm = "件名"
            .SqlColNm = "H.KENMEI "
            .SaveColNm = "KENMEI"
            .XlsDataType = FK12.enmExpExcelFormat.xlText
        End With
        FK12.gusrFK12_ColPivt.Add(typExportCol_Pivt)

        typExportCol_Pivt = New FK12.gtypExpCol
        With typExportCol_Pivt
            .JpnColNm = "摘要コード・摘要１・摘要２"
            ' The code is followed by one space, but TEKI_NM1 and TEKI_NM2 are joined with no
            ' separator, so the two text parts run together in one cell.
            .SqlColNm = "(H.TEKI_CD + ' ' + H.TEKI_NM1 + H.TEKI_NM2) AS TEKI_CD_1_2 "
            .SaveColNm = "TEKI_CD_1_2"
            .XlsDataType = FK12.enmExpExcelFormat.xlText
        End With
        FK12.gusrFK12_ColPivt.Add(typExportCol_Pivt)

        typExportCol_Pivt = New FK12.gtypExpCol
        With typExportCol_Pivt
            .JpnColNm = "税処理区分"
            ' The WHEN branches are listed as 0, 1, 3, 2, but each compares for an exact value, so
            ' their order has no effect. For example, TAX_PROC_FL 3 yields '伝票明細毎外税', and any
            ' value outside 0 to 3 yields '税計算無'.
            .SqlColNm = "(CASE H.TAX_PROC_FL WHEN 0 THEN '支払時外税' WHEN 1 THEN '伝票毎外税' WHEN 3 THEN '伝票明細毎外税' WHEN 2 THEN '伝票毎内税' ELSE '税計算無' END) AS TAX_PROC_NM "
            .SaveColNm = "TAX_PROC_NM"
            .XlsDataType = FK12.enmExpExcelFormat.xlText
        End With
        FK12.gusrFK12_ColPivt.Add(typExportCol_Pivt)

        typExportCol_Pivt = New FK12.gtypExpCol
        With typExportCol_Pivt
            .JpnColNm = "伝票タイプ"
            ' SIR_DEN_TYPE_FL 1 and 2 name the two expense kinds. A value of 0, or any other
            ' value, shows '通常仕入'.
            .SqlColNm = "(CASE H.SIR_DEN_TYPE_FL WHEN 1 THEN '輸入経費' WHEN 2 THEN '輸出経費' ELSE '通常仕入' END) AS SIR_DEN_TYPE_FL_NM "
            .SaveColNm = "SIR_DEN_TYPE_FL_NM"
            .XlsDataType = FK12.enmExpExcelFormat.xlText
        End With
        FK12.gusrFK12_ColPivt.Add(typExportCol_Pivt)

        typExportCol_Pivt = New FK12.gtypExpCol
        With typExportCol_Pivt
            .JpnColNm = "配賦先仕入伝票No"
            ' Zero is shown as a blank, while any other number becomes text of up to nine
            ' characters, so 12345 becomes '12345'. Converting the number keeps both CASE branches
            ' as text; otherwise SQL Server would cast '' to the numeric type and the blank would
            ' turn into 0.
            .SqlColNm = "(CASE H.SIR_DEN_NO WHEN 0 THEN '' ELSE CONVERT(VARCHAR(9), H.SIR_DEN_NO) END) AS SIR_DEN_NO "
            .SaveColNm = "SIR_DEN_NO"
            .XlsDataType = FK12.enmExpExcelFormat.xlText
        End With
        FK12.gusrFK12_ColPivt.Add(typExportCol_Pivt)

        typExportCol_Pivt = New FK12.gtypExpCol
        With typExportCol_Pivt
            .JpnColNm = "配賦先売上伝票No"
            ' Applies the same blank-for-zero rule and text conversion to the linked sales voucher
            ' number.
            .SqlColNm = "(CASE H.URI_DEN_NO WHEN 0 THEN '' ELSE CONVERT(VARCHAR(9), H.URI_DEN_NO) END) AS URI_DEN_NO "
            .SaveColNm = "URI_DEN_NO"
            .XlsDataType = FK12.enmExpExcelFormat.xlText
        End With
        FK12.gusrFK12_ColPivt.Add(typExportCol_Pivt)

        typExportCol_Pivt = New FK12.gtypExpCol
        With typExportCol_Pivt
            .JpnColNm = "発注No"
            ' From here on, expressions read detail-row columns under alias B as well as header
            ' columns under H. The query that receives these expressions must define both aliases
            ' and every lookup alias used here: SK, SEQ, TI, TN, BK, JG, CS, HH, DN, SO, HN, KESI,
            ' JB and the numbered SKB and HNB aliases.
            .SqlColNm = "B.HTU_NO "
            .SaveColNm = "HTU_NO"
            .XlsDataType = FK12.enmExpExcelFormat.xlText
        End With
        FK12.gusrFK12_ColPivt.Add(typExportCol_Pivt)

        typExportCol_Pivt = New FK12.gtypExpCol
        With typExportCol_Pivt
            .JpnColNm = "発注日"
            ' When no order header row matches, IsNull substitutes '' converted to the type of
            ' HH.DEN_YMD, so the column never carries NULL.
            .SqlColNm = "IsNull(HH.DEN_YMD, '') AS HTU_YMD "
            .SaveColNm = "HTU_YMD"
            .XlsDataType = FK12.enmExpExcelFormat.xlYmd
        End With
        FK12.gusrFK12_ColPivt.Add(typExportCol_Pivt)

        typExportCol_Pivt = New FK12.gtypExpCol
        With typExportCol_Pivt
            .JpnColNm = "伝区・伝区略称"
            .SqlColNm = "(B.DENKU_CD + ' ' + DN.DENKU_RM) AS DENKU_CD_NM "
            .SaveColNm = "DENKU_CD_NM"
            .XlsDataType = FK12.enmExpExcelFormat.xlText
        End With
        FK12.gusrFK12_ColPivt.Add(typExportCol_Pivt)

        ' The warehouse column is added only when gunyUSE_SOUKO is on. The SO alias it reads is
        ' also used by the warehouse-kind column at the very end, which is guarded by the same
        ' switch.
        If gunyUSE_SOUKO = genmKyokaKbn.Ari Then

            typExportCol_Pivt = New FK12.gtypExpCol
            With typExportCol_Pivt
                .JpnColNm = "倉庫コード・倉庫略名"
                .SqlColNm = "(B.SOUKO_CD + ' ' + IsNull(SO.SOUKO_RM, '')) AS SOUKO_CD_RM "
                .SaveColNm = "SOUKO_CD_RM"
                .XlsDataType = FK12.enmExpExcelFormat.xlText
            End With
            FK12.gusrFK12_ColPivt.Add(typExportCol_Pivt)
        End If

        typExportCol_Pivt = New FK12.gtypExpCol
        With typExportCol_Pivt
            .JpnColNm = "商品コード・商品略名"
            .SqlColNm = "(B.HIN_CD + ' '  + HN.HIN_RM) AS HIN_CD_RM "
            .SaveColNm = "HIN_CD_RM"
            .XlsDataType = FK12.enmExpExcelFormat.xlText
        End With
        FK12.gusrFK12_ColPivt.Add(typExportCol_Pivt)

        typExportCol_Pivt = New FK12.gtypExpCol
        With typExportCol_Pivt
            ' The heading is taken from gstrKIKAKU_TITLE rather than a fixed literal, so it
            ' follows whatever label that global holds when this runs.
            .JpnColNm = gstrKIKAKU_TITLE
            .SqlColNm = "B.KIKAKU "
            .SaveColNm = "KIKAKU"
            .XlsDataType = FK12.enmExpExcelFormat.xlText
        End With
        FK12.gusrFK12_ColPivt.Add(typExportCol_Pivt)

        typExportCol_Pivt = New FK12.gtypExpCol
        With typExportCol_Pivt
            .JpnColNm = "LotNo"
            .SqlColNm = "B.LOT_NO "
            .SaveColNm = "LOT_NO"
            .XlsDataType = FK12.enmExpExcelFormat.xlText
        End With
        FK12.gusrFK12_ColPivt.Add(typExportCol_Pivt)

        typExportCol_Pivt = New FK12.gtypExpCol
        With typExportCol_Pivt
            .JpnColNm = "Lot連番"
            ' Uses the same blank-for-zero conversion as the voucher numbers, with room for twelve
            ' characters.
            .SqlColNm = "(CASE B.LOT_RENBAN WHEN 0 THEN '' ELSE CONVERT(VARCHAR(12), B.LOT_RENBAN) END) AS LOT_RENBAN "
            .SaveColNm = "LOT_RENBAN"
            .XlsDataType = FK12.enmExpExcelFormat.xlText
        End With
        FK12.gusrFK12_ColPivt.Add(typExportCol_Pivt)

        typExportCol_Pivt = New FK12.gtypExpCol
        With typExportCol_Pivt
            .JpnColNm = "課税区分ｺｰﾄﾞ・消費税等率"
            ' The rate is appended only when a tax code exists. An empty code gives a single
            ' space, while a code with ZEIRIT 10 gives the code, a space and '10 ', because
            ' CHAR(3) pads to three characters.
            .SqlColNm = "(B.KAZEI_CD + ' ' + (CASE B.KAZEI_CD WHEN '' THEN '' ELSE CONVERT(CHAR(3), B.ZEIRIT) END)) AS KAZEI_CD_RIT "
            .SaveColNm = "KAZEI_CD_RIT"
            .XlsDataType = FK12.enmExpExcelFormat.xlText
        End With
        FK12.gusrFK12_ColPivt.Add(typExportCol_Pivt)

        typExportCol_Pivt = New FK12.gtypExpCol
        With typExportCol_Pivt
            .JpnColNm = "重量"
            .SqlColNm = "B.JUR "
            .SaveColNm = "JUR"
            .XlsDataType = FK12.enmExpExcelFormat.xlGeneral
            ' The format and decimal places come from globals (gstrFmtJurSyosuDisp and
            ' gKetaJUR_SYOSU_DISP), so weight follows the configured display precision. Quantity
            ' and unit price below do the same with their own pair of globals.
            .FormatStr = gstrFmtJurSyosuDisp
            .SyosuKeta = gKetaJUR_SYOSU_DISP
        End With
        FK12.gusrFK12_ColPivt.Add(typExportCol_Pivt)

        typExportCol_Pivt = New FK12.gtypExpCol
        With typExportCol_Pivt
            .JpnColNm = "重量単位名"
            ' A missing weight-unit name becomes a single space here, not the empty string used by
            ' the other IsNull calls.
            .SqlColNm = "ISNULL(HN.JUR_TANI_NM, ' ') AS JUR_TANI_NM "
            .SaveColNm = "JUR_TANI_NM"
            .XlsDataType = FK12.enmExpExcelFormat.xlText
        End With
        FK12.gusrFK12_ColPivt.Add(typExportCol_Pivt)

        typExportCol_Pivt = New FK12.gtypExpCol
        With typExportCol_Pivt
            .JpnColNm = "賞味期限"
            .SqlColNm = "B.SELL_BY_YMD "
            .SaveColNm = "SELL_BY_YMD"
            .XlsDataType = FK12.enmExpExcelFormat.xlYmd
        End With
        FK12.gusrFK12_ColPivt.Add(typExportCol_Pivt)

        typExportCol_Pivt = New FK12.gtypExpCol
        With typExportCol_Pivt
            .JpnColNm = "原単価区分"
            ' Rows whose product code is 'ZEIKIN' show a blank flag, and every other row shows
            ' B.G_TANKA_FL as stored. This expression names its result without the AS keyword,
            ' which SQL Server accepts as an alias.
            .SqlColNm = "CASE B.HIN_CD WHEN 'ZEIKIN' THEN '' ELSE B.G_TANKA_FL END G_TANKA_FL "
            .SaveColNm = "G_TANKA_FL"
            .XlsDataType = FK12.enmExpExcelFormat.xlText
        End With
        FK12.gusrFK12_ColPivt.Add(typExportCol_Pivt)

        ' The pack count and case count are added together, and only when gunyUSE_IRISU_CASE is
        ' on. SyosuKeta 0 matches the integer format "#,##0".
        If gunyUSE_IRISU_CASE = genmKyokaKbn.Ari Then

            typExportCol_Pivt = New FK12.gtypExpCol
            With typExportCol_Pivt
                .JpnColNm = "入数"
                .SqlColNm = "B.IRI_SUR "
                .SaveColNm = "IRI_SUR"
                .XlsDataType = FK12.enmExpExcelFormat.xlGeneral
                .FormatStr = "#,##0"
                .SyosuKeta = 0
            End With
            FK12.gusrFK12_ColPivt.Add(typExportCol_Pivt)

            typExportCol_Pivt = New FK12.gtypExpCol
            With typExportCol_Pivt
                .JpnColNm = "ケース"
                .SqlColNm = "B.CASE_SUR "
                .SaveColNm = "CASE_SUR"
                .XlsDataType = FK12.enmExpExcelFormat.xlGeneral
                .FormatStr = "#,##0"
                .SyosuKeta = 0
            End With
            FK12.gusrFK12_ColPivt.Add(typExportCol_Pivt)

        End If

        typExportCol_Pivt = New FK12.gtypExpCol
        With typExportCol_Pivt
            .JpnColNm = "数量"
            .SqlColNm = "B.SUR "
            .SaveColNm = "SUR"
            .XlsDataType = FK12.enmExpExcelFormat.xlGeneral
            .FormatStr = gstrFmtSurSyosuDisp
            .SyosuKeta = gKetaSUR_SYOSU_DISP
        End With
        FK12.gusrFK12_ColPivt.Add(typExportCol_Pivt)

        typExportCol_Pivt = New FK12.gtypExpCol
        With typExportCol_Pivt
            .JpnColNm = "単位名"
            .SqlColNm = "B.TANI_NM "
            .SaveColNm = "TANI_NM"
            .XlsDataType = FK12.enmExpExcelFormat.xlText
        End With
        FK12.gusrFK12_ColPivt.Add(typExportCol_Pivt)

        typExportCol_Pivt = New FK12.gtypExpCol
        With typExportCol_Pivt
            .JpnColNm = "単価"
            .SqlColNm = "B.TANKA "
            .SaveColNm = "TANKA"
            .XlsDataType = FK12.enmExpExcelFormat.xlGeneral
            .FormatStr = gstrFmtTankaSyosuDisp
            .SyosuKeta = gKetaTANKA_SYOSU_DISP
        End With
        FK12.gusrFK12_ColPivt.Add(typExportCol_Pivt)

        typExportCol_Pivt = New FK12.gtypExpCol
        With typExportCol_Pivt
            .JpnColNm = "金額"
            ' The amount columns use "#,##0" and leave SyosuKeta unset, so it keeps the field's
            ' default. For example, 1234567 is shown as 1,234,567.
            .SqlColNm = " B.KIN "
            .SaveColNm = "KIN"
            .XlsDataType = FK12.enmExpExcelFormat.xlGeneral
            .FormatStr = "#,##0"
        End With
        FK12.gusrFK12_ColPivt.Add(typExportCol_Pivt)

        typExportCol_Pivt = New FK12.gtypExpCol
        With typExportCol_Pivt
            .JpnColNm = "税抜金額"
            .SqlColNm = " B.ZEIOFF "
            .SaveColNm = "ZEIOFF"
            .XlsDataType = FK12.enmExpExcelFormat.xlGeneral
            .FormatStr = "#,##0"
        End With
        FK12.gusrFK12_ColPivt.Add(typExportCol_Pivt)

        typExportCol_Pivt = New FK12.gtypExpCol
        With typExportCol_Pivt
            .JpnColNm = "明細消費税"
            .SqlColNm = " B.ZEI "
            .SaveColNm = "ZEI"
            .XlsDataType = FK12.enmExpExcelFormat.xlGeneral
            .FormatStr = "#,##0"
        End With
        FK12.gusrFK12_ColPivt.Add(typExportCol_Pivt)

        typExportCol_Pivt = New FK12.gtypExpCol
        With typExportCol_Pivt
            .JpnColNm = "税込金額"
            ' The tax-included amount is computed in the SELECT rather than read from a stored
            ' column. For example, ZEIOFF 1000 plus ZEI 100 gives ZEIKOMI 1100.
            .SqlColNm = " (B.ZEIOFF + B.ZEI) AS ZEIKOMI "
            .SaveColNm = "ZEIKOMI"
            .XlsDataType = FK12.enmExpExcelFormat.xlGeneral
            .FormatStr = "#,##0"
        End With
        FK12.gusrFK12_ColPivt.Add(typExportCol_Pivt)

        typExportCol_Pivt = New FK12.gtypExpCol
        With typExportCol_Pivt
            .JpnColNm = "一括消費税"
            .SqlColNm = "B.IKKATUZEI "
            .SaveColNm = "IKKATUZEI"
            .XlsDataType = FK12.enmExpExcelFormat.xlGeneral
            .FormatStr = "#,##0"
        End With
        FK12.gusrFK12_ColPivt.Add(typExportCol_Pivt)

        ' Both branches add two columns that read B.HAIFU_TANKA and B.JUR_HAIFU_TANKA with the
        ' same format. Only the headings change with gunyGAIKOKU_RIYO, so this block contributes
        ' two columns either way.
        If gunyGAIKOKU_RIYO = genmKyokaKbn.Ari Then

            '配賦後単価
            typExportCol_Pivt = New FK12.gtypExpCol
            With typExportCol_Pivt
                .JpnColNm = "配賦後単価"
                .SqlColNm = "B.HAIFU_TANKA "
                .SaveColNm = "HAIFU_TANKA"
                .XlsDataType = FK12.enmExpExcelFormat.xlGeneral
                .FormatStr = gstrFmtTankaSyosuDisp
                .SyosuKeta = gKetaTANKA_SYOSU_DISP
            End With
            FK12.gusrFK12_ColPivt.Add(typExportCol_Pivt)

            '配賦後単価（重量）
            typExportCol_Pivt = New FK12.gtypExpCol
            With typExportCol_Pivt
                .JpnColNm = "配賦後単価（重量）"
                .SqlColNm = "B.JUR_HAIFU_TANKA "
                .SaveColNm = "JUR_HAIFU_TANKA"
                .XlsDataType = FK12.enmExpExcelFormat.xlGeneral
                .FormatStr = gstrFmtTankaSyosuDisp
                .SyosuKeta = gKetaTANKA_SYOSU_DISP
            End With
            FK12.gusrFK12_ColPivt.Add(typExportCol_Pivt)

        Else
            '（数量）単価
            typExportCol_Pivt = New FK12.gtypExpCol
            With typExportCol_Pivt
                .JpnColNm = "（数量）単価"
                .SqlColNm = "B.HAIFU_TANKA "
                .SaveColNm = "HAIFU_TANKA"
                .XlsDataType = FK12.enmExpExcelFormat.xlGeneral
                .FormatStr = gstrFmtTankaSyosuDisp
                .SyosuKeta = gKetaTANKA_SYOSU_DISP
            End With
            FK12.gusrFK12_ColPivt.Add(typExportCol_Pivt)

            '（重量）単価
            typExportCol_Pivt = New FK12.gtypExpCol
            With typExportCol_Pivt
                .JpnColNm = "（重量）単価"
                .SqlColNm = "B.JUR_HAIFU_TANKA "
                .SaveColNm = "JUR_HAIFU_TANKA"
                .XlsDataType = FK12.enmExpExcelFormat.xlGeneral
                .FormatStr = gstrFmtTankaSyosuDisp
                .SyosuKeta = gKetaTANKA_SYOSU_DISP
            End With
            FK12.gusrFK12_ColPivt.Add(typExportCol_Pivt)
        End If

        '配賦金額
        If gunyGAIKOKU_RIYO = genmKyokaKbn.Ari Then

            ' The allocated amount is added only when the foreign-currency switch is on. Unlike
            ' the unit-price pair above, nothing replaces it in the other case.
            typExportCol_Pivt = New FK12.gtypExpCol
            With typExportCol_Pivt
                .JpnColNm = "配賦金額"
                .SqlColNm = "B.HAIFU_KIN "
                .SaveColNm = "HAIFU_KIN"
                .XlsDataType = FK12.enmExpExcelFormat.xlGeneral
                .FormatStr = "#,##0"
            End With
            FK12.gusrFK12_ColPivt.Add(typExportCol_Pivt)

        End If

        typExportCol_Pivt = New FK12.gtypExpCol
        With typExportCol_Pivt
            .JpnColNm = "未消込額"
            ' The outstanding amount is read from the KESI alias, not from the detail row B.
            .SqlColNm = "KESI.MIKESI_KIN "
            .SaveColNm = "MIKESI_KIN"
            .XlsDataType = FK12.enmExpExcelFormat.xlGeneral
            .FormatStr = "#,##0"
        End With
        FK12.gusrFK12_ColPivt.Add(typExportCol_Pivt)

        If gunyGAIKOKU_RIYO = genmKyokaKbn.Ari Then

            ' The foreign-currency unit price and amount are both shown with four decimals, using
            ' the same format as the rate column.
            typExportCol_Pivt = New FK12.gtypExpCol
            With typExportCol_Pivt
                .JpnColNm = "外貨単価"
                .SqlColNm = "B.GAI_TANKA "
                .SaveColNm = "GAI_TANKA"
                .XlsDataType = FK12.enmExpExcelFormat.xlGeneral
                .FormatStr = "#,##0.0000"
                .SyosuKeta = 4
            End With
            FK12.gusrFK12_ColPivt.Add(typExportCol_Pivt)

            typExportCol_Pivt = New FK12.gtypExpCol
            With typExportCol_Pivt
                .JpnColNm = "外貨金額"
                .SqlColNm = " B.GAI_KIN "
                .SaveColNm = "GAI_KIN"
                .XlsDataType = FK12.enmExpExcelFormat.xlGeneral
                .FormatStr = "#,##0.0000"
                .SyosuKeta = 4
            End With
            FK12.gusrFK12_ColPivt.Add(typExportCol_Pivt)

        End If

        typExportCol_Pivt = New FK12.gtypExpCol
        With typExportCol_Pivt
            .JpnColNm = "備考１"
            .SqlColNm = "B.BIKOU "
            .SaveColNm = "BIKOU"
            .XlsDataType = FK12.enmExpExcelFormat.xlText
        End With
        FK12.gusrFK12_ColPivt.Add(typExportCol_Pivt)

        typExportCol_Pivt = New FK12.gtypExpCol
        With typExportCol_Pivt
            .JpnColNm = "備考２"
            .SqlColNm = "B.BIKOU2 "
            .SaveColNm = "BIKOU2"
            .XlsDataType = FK12.enmExpExcelFormat.xlText
        End With
        FK12.gusrFK12_ColPivt.Add(typExportCol_Pivt)

        typExportCol_Pivt = New FK12.gtypExpCol
        With typExportCol_Pivt
            .JpnColNm = "受注No"
            .SqlColNm = "B.JYU_NO "
            .SaveColNm = "JYU_NO"
            .XlsDataType = FK12.enmExpExcelFormat.xlText
        End With
        FK12.gusrFK12_ColPivt.Add(typExportCol_Pivt)

        typExportCol_Pivt = New FK12.gtypExpCol
        With typExportCol_Pivt
            .JpnColNm = "受注行No"
            ' IsNull substitutes '' converted to the type of JB.LINE_NO when no order line row
            ' matches. This is the one expression here that does not end in a space.
            .SqlColNm = "IsNull(JB.LINE_NO, '') AS JYU_LINE_NO"
            .SaveColNm = "JYU_LINE_NO"
            .XlsDataType = FK12.enmExpExcelFormat.xlText
        End With
        FK12.gusrFK12_ColPivt.Add(typExportCol_Pivt)

        typExportCol_Pivt = New FK12.gtypExpCol
        With typExportCol_Pivt
            .JpnColNm = "マーク"
            .SqlColNm = "B.CHECK_MK "
            .SaveColNm = "CHECK_MK"
            .XlsDataType = FK12.enmExpExcelFormat.xlText
        End With
        FK12.gusrFK12_ColPivt.Add(typExportCol_Pivt)

        typExportCol_Pivt = New FK12.gtypExpCol
        With typExportCol_Pivt
            .JpnColNm = "入力担当者コード"
            .SqlColNm = "B.INPMAN "
            .SaveColNm = "INPMAN"
            .XlsDataType = FK12.enmExpExcelFormat.xlText
        End With
        FK12.gusrFK12_ColPivt.Add(typExportCol_Pivt)

        ' Five supplier classification columns are built in a loop. For iCnt = 2 the expression
        ' reads SK.SIRSK_BNR_CD2, takes the name from alias SKB2 and is aliased SIRSK_BNR_CD_NM2,
        ' so the query must join SKB1 through SKB5.
        For iCnt As Integer = 1 To 5

            typExportCol_Pivt = New FK12.gtypExpCol
            With typExportCol_Pivt
                .JpnColNm = "仕入先分類コード" & iCnt & "・仕入先分類略名" & iCnt
                .SqlColNm = "(SK.SIRSK_BNR_CD" & iCnt & " + ' '  + IsNull(SKB" & iCnt & ".SIRSK_BNR_NM, '')) AS SIRSK_BNR_CD_NM" & iCnt & " "
                .SaveColNm = "SIRSK_BNR_CD_RM" & iCnt
                .XlsDataType = FK12.enmExpExcelFormat.xlText
            End With
            FK12.gusrFK12_ColPivt.Add(typExportCol_Pivt)

        Next

        ' Each supplier category column is added only when its label global is non-empty, and the
        ' heading is '仕入先区分.' followed by that label. For example, if only labels 1 and 3 are set,
        ' two columns appear from these five checks.
        If gstrSIRSK_KBN1 <> "" Then

            typExportCol_Pivt = New FK12.gtypExpCol
            With typExportCol_Pivt
                .JpnColNm = "仕入先区分." & gstrSIRSK_KBN1
                .SqlColNm = "SK.SIRSK_KBN1 "
                .SaveColNm = "SIRSK_KBN1"
                .XlsDataType = FK12.enmExpExcelFormat.xlText
            End With
            FK12.gusrFK12_ColPivt.Add(typExportCol_Pivt)

        End If

        If gstrSIRSK_KBN2 <> "" Then

            typExportCol_Pivt = New FK12.gtypExpCol
            With typExportCol_Pivt
                .JpnColNm = "仕入先区分." & gstrSIRSK_KBN2
                .SqlColNm = "SK.SIRSK_KBN2 "
                .SaveColNm = "SIRSK_KBN2"
                .XlsDataType = FK12.enmExpExcelFormat.xlText
            End With
            FK12.gusrFK12_ColPivt.Add(typExportCol_Pivt)

        End If

        If gstrSIRSK_KBN3 <> "" Then

            typExportCol_Pivt = New FK12.gtypExpCol
            With typExportCol_Pivt
                .JpnColNm = "仕入先区分." & gstrSIRSK_KBN3
                .SqlColNm = "SK.SIRSK_KBN3 "
                .SaveColNm = "SIRSK_KBN3"
                .XlsDataType = FK12.enmExpExcelFormat.xlText
            End With
            FK12.gusrFK12_ColPivt.Add(typExportCol_Pivt)

        End If

        If gstrSIRSK_KBN4 <> "" Then

            typExportCol_Pivt = New FK12.gtypExpCol
            With typExportCol_Pivt
                .JpnColNm = "仕入先区分." & gstrSIRSK_KBN4
                .SqlColNm = "SK.SIRSK_KBN4 "
                .SaveColNm = "SIRSK_KBN4"
                .XlsDataType = FK12.enmExpExcelFormat.xlText
            End With
            FK12.gusrFK12_ColPivt.Add(typExportCol_Pivt)

        End If

        If gstrSIRSK_KBN5 <> "" Then

            typExportCol_Pivt = New FK12.gtypExpCol
            With typExportCol_Pivt
                .JpnColNm = "仕入先区分." & gstrSIRSK_KBN5
                .SqlColNm = "SK.SIRSK_KBN5 "
                .SaveColNm = "SIRSK_KBN5"
                .XlsDataType = FK12.enmExpExcelFormat.xlText
            End With
            FK12.gusrFK12_ColPivt.Add(typExportCol_Pivt)

        End If

        ' GAIKOKU_FL 1 shows '海外', while 0, NULL or any other value shows '国内'. The column is
        ' added only when the foreign-currency switch is on.
        If gunyGAIKOKU_RIYO = genmKyokaKbn.Ari Then

            typExportCol_Pivt = New FK12.gtypExpCol()
            With typExportCol_Pivt
                .JpnColNm = "国内・海外"
                .SqlColNm = "(CASE SK.GAIKOKU_FL WHEN 1 THEN '海外' ELSE '国内' END) AS GAIKOKU_FL_NM"
                .SaveColNm = "GAIKOKU_FL_NM"
                .XlsDataType = FK12.enmExpExcelFormat.xlText
            End With
            FK12.gusrFK12_ColPivt.Add(typExportCol_Pivt)

        End If

        '品分名称
        For iCnt As Integer = 1 To 6

            ' The Select Case picks the label global that matches iCnt, and since the loop runs
            ' only from 1 to 6, every pass sets a heading. For iCnt = 4 the heading is
            ' gstrHIN_BNR4, 'ｺｰﾄﾞ・', the label again and '名', and the name is read from HNB4.
            ' These six columns are added whatever the labels hold.
            typExportCol_Pivt = New FK12.gtypExpCol
            With typExportCol_Pivt
                Select Case iCnt
                    Case 1
                        .JpnColNm = gstrHIN_BNR1 & "ｺｰﾄﾞ・" & gstrHIN_BNR1 & "名"
                    Case 2
                        .JpnColNm = gstrHIN_BNR2 & "ｺｰﾄﾞ・" & gstrHIN_BNR2 & "名"
                    Case 3
                        .JpnColNm = gstrHIN_BNR3 & "ｺｰﾄﾞ・" & gstrHIN_BNR3 & "名"
                    Case 4
                        .JpnColNm = gstrHIN_BNR4 & "ｺｰﾄﾞ・" & gstrHIN_BNR4 & "名"
                    Case 5
                        .JpnColNm = gstrHIN_BNR5 & "ｺｰﾄﾞ・" & gstrHIN_BNR5 & "名"
                    Case 6
                        .JpnColNm = gstrHIN_BNR6 & "ｺｰﾄﾞ・" & gstrHIN_BNR6 & "名"
                End Select
                .SqlColNm = "(HN.HIN_BNR_CD" & iCnt & " + ' ' + IsNull(HNB" & iCnt & ".HIN_BNR_NM, '')) AS HIN_BNR_CD_NM" & iCnt & " "
                .SaveColNm = "HIN_BNR_CD_NM" & iCnt
                .XlsDataType = FK12.enmExpExcelFormat.xlText
            End With
            FK12.gusrFK12_ColPivt.Add(typExportCol_Pivt)

        Next

        ' The product category columns follow the same rule as the supplier ones: one column per
        ' non-empty gstrHIN_KBN label, up to five, each headed '商品区分.' plus the label.
        If gstrHIN_KBN1 <> "" Then

            typExportCol_Pivt = New FK12.gtypExpCol
            With typExportCol_Pivt
                .JpnColNm = "商品区分." & gstrHIN_KBN1
                .SqlColNm = "HN.HIN_KBN1 "
                .SaveColNm = "HIN_KBN1"
                .XlsDataType = FK12.enmExpExcelFormat.xlText
            End With
            FK12.gusrFK12_ColPivt.Add(typExportCol_Pivt)

        End If

        If gstrHIN_KBN2 <> "" Then

            typExportCol_Pivt = New FK12.gtypExpCol
            With typExportCol_Pivt
                .JpnColNm = "商品区分." & gstrHIN_KBN2
                .SqlColNm = "HN.HIN_KBN2 "
                .SaveColNm = "HIN_KBN2"
                .XlsDataType = FK12.enmExpExcelFormat.xlText
            End With
            FK12.gusrFK12_ColPivt.Add(typExportCol_Pivt)

        End If

        If gstrHIN_KBN3 <> "" Then

            typExportCol_Pivt = New FK12.gtypExpCol
            With typExportCol_Pivt
                .JpnColNm = "商品区分." & gstrHIN_KBN3
                .SqlColNm = "HN.HIN_KBN3 "
                .SaveColNm = "HIN_KBN3"
                .XlsDataType = FK12.enmExpExcelFormat.xlText
            End With
            FK12.gusrFK12_ColPivt.Add(typExportCol_Pivt)

        End If

        If gstrHIN_KBN4 <> "" Then

            typExportCol_Pivt = New FK12.gtypExpCol
            With typExportCol_Pivt
                .JpnColNm = "商品区分." & gstrHIN_KBN4
                .SqlColNm = "HN.HIN_KBN4 "
                .SaveColNm = "HIN_KBN4"
                .XlsDataType = FK12.enmExpExcelFormat.xlText
            End With
            FK12.gusrFK12_ColPivt.Add(typExportCol_Pivt)

        End If

        If gstrHIN_KBN5 <> "" Then

            typExportCol_Pivt = New FK12.gtypExpCol
            With typExportCol_Pivt
                .JpnColNm = "商品区分." & gstrHIN_KBN5
                .SqlColNm = "HN.HIN_KBN5 "
                .SaveColNm = "HIN_KBN5"
                .XlsDataType = FK12.enmExpExcelFormat.xlText
            End With
            FK12.gusrFK12_ColPivt.Add(typExportCol_Pivt)

        End If

        If gunyUSE_SOUKO = genmKyokaKbn.Ari Then
            typExportCol_Pivt = New FK12.gtypExpCol
            With typExportCol_Pivt
                .JpnColNm = "倉庫区分名"

                ' SOUKO_KBN 0, 1 and 2 map to '直送', '自社' and '預け'. Any other value, including NULL
                ' from an unmatched warehouse row, gives ''. This is the last entry, so with
                ' gunyUSE_SOUKO off the list ends at the product category columns.
                .SqlColNm = "CASE SO.SOUKO_KBN WHEN 0 THEN '直送' WHEN 1 THEN '自社' WHEN 2 THEN '預け' ELSE '' END AS SOUKO_KBN "
                .SaveColNm = "SOUKO_KBN"
                .XlsDataType = FK12.enmExpExcelFormat.xlText
            End With
            FK12.gusrFK12_ColPivt.Add(typExportCol_Pivt)
        End If

    End Sub
#End Region

End Class
