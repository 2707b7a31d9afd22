' Builds the column definitions for a pivot-style Excel export of stock-movement header and detail
' rows, writes a DataSet straight into a new .xlsx workbook, and saves the grid's column widths to
' an ini file. SubSetExportCol_Pivt fills the shared list FK12.gusrFK12_ColPivt, and each entry
' pairs a header caption with a SQL select fragment, a result column name and an Excel format
' type. Export_ExcelDirect does not read that list. It walks the FK12.gusrFK12_ColSelect array
' instead, reads each row's values at an offset of two DataTable columns, drives the m_frmSyori
' progress form, and closes that form when it finishes. SaveColumnWidth writes one width per grid
' column under a section keyed by m_Joken.JokenNm.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Partial Public Class InOutDetailForm
    Inherits FRM_COM01_001

    '==================================================================
    ' 【機能】EXCELエクスポート項目設定（ピボット用）
    '==================================================================
    Private Sub SubSetExportCol_Pivt()
        ' typCol is set back to Nothing before each entry so that fields set for an earlier
        ' column, such as FormatStr and SyosuKeta, do not carry into the next one.
        Dim typCol As FK12.gtypExpCol

        ' The list is replaced on every call, so repeated calls do not add duplicate columns.
        ' Entries follow the order of the Add calls below. Each SqlColNm uses the aliases H, B,
        ' HN, HNB1 to HNB6, DN, TN, BK, JG and SO_SYU, SO_NYU, SO_MEI and SO_IDO, so the query
        ' that receives these fragments must join its tables under exactly those aliases.
        FK12.gusrFK12_ColPivt = New List(Of FK12.gtypExpCol)

        typCol = Nothing
        With typCol
            .JpnColNm = "入出庫データNo"
            .SqlColNm = "H.DATA_NO "
            .SaveColNm = "DATA_NO"
            .XlsDataType = FK12.enmExpExcelFormat.xlText
        End With
        FK12.gusrFK12_ColPivt.Add(typCol)

        typCol = Nothing
        With typCol
            .JpnColNm = "伝票No"
            .SqlColNm = "H.DEN_NO "
            .SaveColNm = "DEN_NO"
            .XlsDataType = FK12.enmExpExcelFormat.xlText
        End With
        FK12.gusrFK12_ColPivt.Add(typCol)

        typCol = Nothing
        With typCol
            .JpnColNm = "決算年月日"
            .SqlColNm = "H.SETL_YMD "
            .SaveColNm = "SETL_YMD"
            ' xl99ToDD makes the export pass this value through Com06_99toDD before Com06_DayFmt,
            ' unlike the plain xlYmd date columns.
            .XlsDataType = FK12.enmExpExcelFormat.xl99ToDD
        End With
        FK12.gusrFK12_ColPivt.Add(typCol)

        typCol = Nothing
        With typCol
            .JpnColNm = "月次締切日"
            .SqlColNm = "H.MON_SIMYMD "
            .SaveColNm = "MON_SIMYMD"
            .XlsDataType = FK12.enmExpExcelFormat.xlYmd
        End With
        FK12.gusrFK12_ColPivt.Add(typCol)

        typCol = Nothing
        With typCol
            .JpnColNm = "出庫年月"
            ' CHAR(6) keeps only the first six characters of OUT_YMD, and the result is exported
            ' under the alias OUT_YM with the year-month format xlYm.
            .SqlColNm = "CONVERT(CHAR(6), H.OUT_YMD) AS OUT_YM "
            .SaveColNm = "OUT_YM"
            .XlsDataType = FK12.enmExpExcelFormat.xlYm
        End With
        FK12.gusrFK12_ColPivt.Add(typCol)

        typCol = Nothing
        With typCol
            .JpnColNm = "入庫年月"
            .SqlColNm = "CONVERT(CHAR(6), H.IN_YMD) AS IN_YM "
            .SaveColNm = "IN_YM"
            .XlsDataType = FK12.enmExpExcelFormat.xlYm
        End With
        FK12.gusrFK12_ColPivt.Add(typCol)

        typCol = Nothing
        With typCol
            .JpnColNm = "伝票日付"
            .SqlColNm = "H.DEN_YMD "
            .SaveColNm = "DEN_YMD"
            .XlsDataType = FK12.enmExpExcelFormat.xlYmd
        End With
        FK12.gusrFK12_ColPivt.Add(typCol)

        typCol = Nothing
        With typCol
            .JpnColNm = "出庫日"
            .SqlColNm = "H.OUT_YMD "
            .SaveColNm = "OUT_YMD"
            .XlsDataType = FK12.enmExpExcelFormat.xlYmd
        End With
        FK12.gusrFK12_ColPivt.Add(typCol)

        typCol = Nothing
        With typCol
            .JpnColNm = "入庫日"
            .SqlColNm = "H.IN_YMD "
            .SaveColNm = "IN_YMD"
            .XlsDataType = FK12.enmExpExcelFormat.xlYmd
        End With
        FK12.gusrFK12_ColPivt.Add(typCol)

        typCol = Nothing
        With typCol
            .JpnColNm = "処理区分"
            ' Header codes 710 to 714 each map to a fixed caption, and any other code gives an
            ' empty string rather than NULL.
            .SqlColNm = " CASE H.DENKU_CD WHEN '710' THEN '倉庫間移動' " & _
                        "WHEN '711' THEN '入庫処理' " & _
                        "WHEN '712' THEN '出庫処理' " & _
                        "WHEN '713' THEN '棚卸処理' " & _
                        "WHEN '714' THEN '在庫振替' " & _
                        "ELSE '' END AS SYORI_KBN_NM "
            .SaveColNm = "SYORI_KBN_NM"
            .XlsDataType = FK12.enmExpExcelFormat.xlText
        End With
        FK12.gusrFK12_ColPivt.Add(typCol)

        typCol = Nothing
        With typCol
            .JpnColNm = "出庫倉庫コード・出庫倉庫略名"
            ' For header code 714 the outgoing warehouse comes from the detail row. A detail code
            ' of 711 gives a single space; otherwise the value is B.SOUKO_CD plus its SO_MEI short
            ' name. For every other header code the value is the header's SYUSOUKO_CD plus its
            ' SO_SYU name. ISNULL wraps only the name, so a code with no matching warehouse row
            ' still shows as the code and a space.
            .SqlColNm = "CASE H.DENKU_CD WHEN '714' THEN CASE B.DENKU_CD WHEN '711' THEN ' ' " & _
                                    "ELSE B.SOUKO_CD + ' ' + ISNULL(SO_MEI.SOUKO_RM,'') END " & _
                                    "ELSE H.SYUSOUKO_CD + ' ' + ISNULL(SO_SYU.SOUKO_RM,'') END " & _
                        "AS SYUSOUKO_CD_RM"
            .SaveColNm = "SYUSOUKO_CD_RM"
            .XlsDataType = FK12.enmExpExcelFormat.xlText
        End With
        FK12.gusrFK12_ColPivt.Add(typCol)

        typCol = Nothing
        With typCol
            .JpnColNm = "入庫元倉庫コード・入庫元倉庫略名"
            ' This mirrors the outgoing-warehouse rule with 712 as the blank case. Under header
            ' 714, a detail 712 row shows a space, other details show B.SOUKO_CD with its SO_MEI
            ' name, and other headers use NYUSOUKO_CD with its SO_NYU name.
            .SqlColNm = "CASE H.DENKU_CD WHEN '714' THEN CASE B.DENKU_CD WHEN '712' THEN ' ' " & _
                                    "ELSE B.SOUKO_CD + ' ' + ISNULL(SO_MEI.SOUKO_RM,'') END " & _
                                    "ELSE H.NYUSOUKO_CD + ' ' + ISNULL(SO_NYU.SOUKO_RM,'') END " & _
                        "AS NYUSOUKO_CD_RM"
            .SaveColNm = "NYUSOUKO_CD_RM"
            .XlsDataType = FK12.enmExpExcelFormat.xlText
        End With
        FK12.gusrFK12_ColPivt.Add(typCol)

        typCol = Nothing
        With typCol
            .JpnColNm = "移動中倉庫コード・移動中倉庫略名"
            .SqlColNm = "(H.IDOSOUKO_CD + ' ' + SO_IDO.SOUKO_RM) AS IDOSOUKO_CD_RM "
            .SaveColNm = "IDOSOUKO_CD_RM"
            .XlsDataType = FK12.enmExpExcelFormat.xlText
        End With
        FK12.gusrFK12_ColPivt.Add(typCol)

        typCol = Nothing
        With typCol
            .JpnColNm = "営業担当コード・担当略名"
            .SqlColNm = "(H.TAN_CD + ' ' + IsNull(TN.TAN_RM, '')) AS TAN_CD_RM "
            .SaveColNm = "TAN_CD_RM"
            .XlsDataType = FK12.enmExpExcelFormat.xlText
        End With
        FK12.gusrFK12_ColPivt.Add(typCol)

        typCol = Nothing
        With typCol
            .JpnColNm = "部課コード・部課略名"
            .SqlColNm = "(H.BUKA_CD + ' ' + IsNull(BK.BUKA_RM, '')) AS BUKA_CD_RM "
            .SaveColNm = "BUKA_CD_RM"
            .XlsDataType = FK12.enmExpExcelFormat.xlText
        End With
        FK12.gusrFK12_ColPivt.Add(typCol)

        typCol = Nothing
        With typCol
            .JpnColNm = "事業所コード・事業所略名"
            .SqlColNm = "(H.JIGYOU_CD + ' ' + IsNull(JG.JIGYOU_RM, '')) AS JIGYOU_CD_RM "
            .SaveColNm = "JIGYOU_CD_RM"
            .XlsDataType = FK12.enmExpExcelFormat.xlText
        End With
        FK12.gusrFK12_ColPivt.Add(typCol)

        typCol = Nothing
        With typCol
            .JpnColNm = "摘要コード・摘要１・摘要２"
            .SqlColNm = "(H.TEKI_CD + ' ' + H.TEKI_NM1 + H.TEKI_NM2) AS TEKI_CD_1_2 "
            .SaveColNm = "TEKI_CD_1_2"
            .XlsDataType = FK12.enmExpExcelFormat.xlText
        End With
        FK12.gusrFK12_ColPivt.Add(typCol)

        typCol = Nothing
        With typCol
            .JpnColNm = "伝区・伝区略称"
            .SqlColNm = "(B.DENKU_CD + ' ' + DN.DENKU_RM) AS DENKU_CD_NM "
            .SaveColNm = "DENKU_CD_NM"
            .XlsDataType = FK12.enmExpExcelFormat.xlText
        End With
        FK12.gusrFK12_ColPivt.Add(typCol)

        typCol = Nothing
        With typCol
            .JpnColNm = "商品コード・商品略名"
            .SqlColNm = "(B.HIN_CD + ' '  + HN.HIN_RM) AS HIN_CD_RM "
            .SaveColNm = "HIN_CD_RM"
            .XlsDataType = FK12.enmExpExcelFormat.xlText
        End With
        FK12.gusrFK12_ColPivt.Add(typCol)

        typCol = Nothing
        With typCol
            ' The caption comes from the configurable title FK01.gstrKIKAKU_TITLE, so it follows
            ' the installation's setting instead of a fixed text.
            .JpnColNm = FK01.gstrKIKAKU_TITLE
            .SqlColNm = "B.KIKAKU "
            .SaveColNm = "KIKAKU"
            .XlsDataType = FK12.enmExpExcelFormat.xlText
        End With
        FK12.gusrFK12_ColPivt.Add(typCol)

        typCol = Nothing
        With typCol
            .JpnColNm = "LotNo"
            .SqlColNm = "B.LOT_NO "
            .SaveColNm = "LOT_NO"
            .XlsDataType = FK12.enmExpExcelFormat.xlText
        End With
        FK12.gusrFK12_ColPivt.Add(typCol)

        typCol = Nothing
        With typCol
            .JpnColNm = "Lot連番"
            ' A LOT_RENBAN of 0 exports as an empty string, and any other value is turned into
            ' text of up to 12 characters. For example, 3 becomes "3".
            .SqlColNm = "(CASE B.LOT_RENBAN WHEN 0 THEN '' ELSE CONVERT(VARCHAR(12), B.LOT_RENBAN) END) AS LOT_RENBAN "
            .SaveColNm = "LOT_RENBAN"
            .XlsDataType = FK12.enmExpExcelFormat.xlText
        End With
        FK12.gusrFK12_ColPivt.Add(typCol)

        '商品分類ｺｰﾄﾞ１
        typCol = Nothing
        With typCol
            ' The caption is built from the configured classification label. If gstrHIN_BNR1 holds
            ' a label L, the header reads "Lｺｰﾄﾞ・L名". The same pattern repeats for classifications
            ' 2 to 6.
            .JpnColNm = FK01.gstrHIN_BNR1 & "ｺｰﾄﾞ・" & FK01.gstrHIN_BNR1 & "名"
            .SqlColNm = "(HN.HIN_BNR_CD1 + ' ' + IsNull(HNB1.HIN_BNR_NM, '')) AS HIN_BNR_CD_NM1 "
            .SaveColNm = "HIN_BNR_CD_NM1"
            .XlsDataType = FK12.enmExpExcelFormat.xlText
        End With
        FK12.gusrFK12_ColPivt.Add(typCol)
        '商品分類ｺｰﾄﾞ2
        typCol = Nothing
        With typCol
            .JpnColNm = FK01.gstrHIN_BNR2 & "ｺｰﾄﾞ・" & FK01.gstrHIN_BNR2 & "名"
            .SqlColNm = "(HN.HIN_BNR_CD2 + ' ' + IsNull(HNB2.HIN_BNR_NM, '')) AS HIN_BNR_CD_NM2 "
            .SaveColNm = "HIN_BNR_CD_NM2"
            .XlsDataType = FK12.enmExpExcelFormat.xlText
        End With
        FK12.gusrFK12_ColPivt.Add(typCol)
        '商品分類ｺｰﾄﾞ3
        typCol = Nothing
        With typCol
            .JpnColNm = FK01.gstrHIN_BNR3 & "ｺｰﾄﾞ・" & FK01.gstrHIN_BNR3 & "名"
            .SqlColNm = "(HN.HIN_BNR_CD3 + ' ' + IsNull(HNB3.HIN_BNR_NM, '')) AS HIN_BNR_CD_NM3 "
            .SaveColNm = "HIN_BNR_CD_NM3"
            .XlsDataType = FK12.enmExpExcelFormat.xlText
        End With
        FK12.gusrFK12_ColPivt.Add(typCol)
        '商品分類ｺｰﾄﾞ4
        typCol = Nothing
        With typCol
            .JpnColNm = FK01.gstrHIN_BNR4 & "ｺｰﾄﾞ・" & FK01.gstrHIN_BNR4 & "名"
            .SqlColNm = "(HN.HIN_BNR_CD4 + ' ' + IsNull(HNB4.HIN_BNR_NM, '')) AS HIN_BNR_CD_NM4 "
            .SaveColNm = "HIN_BNR_CD_NM4"
            .XlsDataType = FK12.enmExpExcelFormat.xlText
        End With
        FK12.gusrFK12_ColPivt.Add(typCol)
        '商品分類ｺｰﾄﾞ5
        typCol = Nothing
        With typCol
            .JpnColNm = FK01.gstrHIN_BNR5 & "ｺｰﾄﾞ・" & FK01.gstrHIN_BNR5 & "名"
            .SqlColNm = "(HN.HIN_BNR_CD5 + ' ' + IsNull(HNB5.HIN_BNR_NM, '')) AS HIN_BNR_CD_NM5 "
            .SaveColNm = "HIN_BNR_CD_NM5"
            .XlsDataType = FK12.enmExpExcelFormat.xlText
        End With
        FK12.gusrFK12_ColPivt.Add(typCol)
        '商品分類ｺｰﾄﾞ6
        typCol = Nothing
        With typCol
            .JpnColNm = FK01.gstrHIN_BNR6 & "ｺｰﾄﾞ・" & FK01.gstrHIN_BNR6 & "名"
            .SqlColNm = "(HN.HIN_BNR_CD6 + ' ' + IsNull(HNB6.HIN_BNR_NM, '')) AS HIN_BNR_CD_NM6 "
            .SaveColNm = "HIN_BNR_CD_NM6"
            .XlsDataType = FK12.enmExpExcelFormat.xlText
        End With
        FK12.gusrFK12_ColPivt.Add(typCol)

        typCol = Nothing
        With typCol
            .JpnColNm = "賞味期限"
            .SqlColNm = "B.SELL_BY_YMD "
            .SaveColNm = "SELL_BY_YMD"
            .XlsDataType = FK12.enmExpExcelFormat.xlYmd
        End With
        FK12.gusrFK12_ColPivt.Add(typCol)

        '原単価区分
        typCol = Nothing
        With typCol
            .JpnColNm = "原単価区分名"
            ' Detail rows whose HIN_CD is 'ZEIKIN' export an empty G_TANKA_FL, and all other rows
            ' export the stored flag.
            .SqlColNm = " CASE B.HIN_CD " & _
                        "WHEN 'ZEIKIN' THEN '' " & _
                        "ELSE B.G_TANKA_FL " & _
                        "END G_TANKA_FL"
            .SaveColNm = "G_TANKA_FL"
            .XlsDataType = FK12.enmExpExcelFormat.xlText
        End With
        FK12.gusrFK12_ColPivt.Add(typCol)

        ' The quantity-per-case and case-count columns are added only when gunyUSE_IRISU_CASE
        ' equals Ari. Otherwise both are left out and every later column sits two places earlier
        ' in the list.
        If FK01.gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Ari Then

            typCol = Nothing
            With typCol
                .JpnColNm = "入数"
                .SqlColNm = "B.IRI_SUR "
                .SaveColNm = "IRI_SUR"
                .XlsDataType = FK12.enmExpExcelFormat.xlGeneral
                .FormatStr = "#,##0"
                .SyosuKeta = 0
            End With
            FK12.gusrFK12_ColPivt.Add(typCol)

            typCol = Nothing
            With typCol
                .JpnColNm = "ケース"
                .SqlColNm = "B.CASE_SUR "
                .SaveColNm = "CASE_SUR"
                .XlsDataType = FK12.enmExpExcelFormat.xlGeneral
                .FormatStr = "#,##0"
                .SyosuKeta = 0
            End With
            FK12.gusrFK12_ColPivt.Add(typCol)

        End If

        '数量
        typCol = Nothing
        With typCol
            .JpnColNm = "出庫_数量"
            ' Detail code 711 rows are blanked out of the outgoing quantity. Rows with 712, 713,
            ' 714 or any other code keep B.SUR here.
            .SqlColNm = "(CASE B.DENKU_CD WHEN '711' THEN Null ELSE B.SUR END) AS SUR_SYU "
            .SaveColNm = "SUR_SYU"
            .XlsDataType = FK12.enmExpExcelFormat.xlGeneral
            .FormatStr = FK01.gstrFmtSurSyosuDisp
            .SyosuKeta = FK01.gKetaSUR_SYOSU_DISP
        End With
        FK12.gusrFK12_ColPivt.Add(typCol)
        '重量
        typCol = Nothing
        With typCol
            .JpnColNm = "出庫_重量"
            .SqlColNm = "(CASE B.DENKU_CD WHEN '711' THEN Null ELSE B.JUR END) AS JUR_SYU "
            .SaveColNm = "JUR_SYU"
            .XlsDataType = FK12.enmExpExcelFormat.xlGeneral
            .FormatStr = FK01.gstrFmtJurSyosuDisp
            .SyosuKeta = FK01.gKetaJUR_SYOSU_DISP
        End With
        FK12.gusrFK12_ColPivt.Add(typCol)
        'ピボットエクセルのエクスポート数量
        typCol = Nothing
        With typCol
            .JpnColNm = "入庫_数量"
            ' Only detail codes 710 and 711 fill the incoming quantity, so a 710 row counts on
            ' both sides. For example, a 710 row with SUR 5 gives SUR_SYU 5 and SUR_NYU 5, while a
            ' 711 row with SUR 5 gives SUR_SYU NULL and SUR_NYU 5.
            .SqlColNm = "(CASE B.DENKU_CD WHEN '710' THEN B.SUR WHEN '711' THEN B.SUR ELSE Null END) AS SUR_NYU "
            .SaveColNm = "SUR_NYU"
            .XlsDataType = FK12.enmExpExcelFormat.xlGeneral
            .FormatStr = FK01.gstrFmtSurSyosuDisp
            .SyosuKeta = FK01.gKetaSUR_SYOSU_DISP
        End With
        FK12.gusrFK12_ColPivt.Add(typCol)
        'ピボットエクセルのエクスポート重量
        typCol = Nothing
        With typCol
            .JpnColNm = "入庫_重量"
            ' Weight follows the same split as quantity: 710 and 711 fill JUR_NYU, and 711 is
            ' blanked out of JUR_SYU.
            .SqlColNm = "(CASE B.DENKU_CD WHEN '710' THEN B.JUR WHEN '711' THEN B.JUR ELSE Null END) AS JUR_NYU "
            .SaveColNm = "JUR_NYU"
            .XlsDataType = FK12.enmExpExcelFormat.xlGeneral
            .FormatStr = FK01.gstrFmtJurSyosuDisp
            .SyosuKeta = FK01.gKetaJUR_SYOSU_DISP
        End With
        FK12.gusrFK12_ColPivt.Add(typCol)

        typCol = Nothing
        With typCol
            .JpnColNm = "単位名"
            .SqlColNm = "B.TANI_NM "
            .SaveColNm = "TANI_NM"
            .XlsDataType = FK12.enmExpExcelFormat.xlText
        End With
        FK12.gusrFK12_ColPivt.Add(typCol)

        typCol = Nothing
        With typCol
            .JpnColNm = "単価"
            .SqlColNm = "B.TANKA "
            .SaveColNm = "TANKA"
            .XlsDataType = FK12.enmExpExcelFormat.xlGeneral
            .FormatStr = FK01.gstrFmtTankaSyosuDisp
            .SyosuKeta = FK01.gKetaTANKA_SYOSU_DISP
        End With
        FK12.gusrFK12_ColPivt.Add(typCol)

        '金額
        typCol = Nothing
        ' The amount columns use a fixed "#,##0" format and do not set SyosuKeta, which keeps the
        ' default it got from the reset above.
        With typCol
            .JpnColNm = "金額"
            .SqlColNm = " B.KIN "
            .SaveColNm = "KIN"
            .XlsDataType = FK12.enmExpExcelFormat.xlGeneral
            .FormatStr = "#,##0"
        End With
        FK12.gusrFK12_ColPivt.Add(typCol)

        typCol = Nothing
        With typCol
            .JpnColNm = "税抜金額"
            .SqlColNm = " B.ZEIOFF "
            .SaveColNm = "ZEIOFF"
            .XlsDataType = FK12.enmExpExcelFormat.xlGeneral
            .FormatStr = "#,##0"
        End With
        FK12.gusrFK12_ColPivt.Add(typCol)

        typCol = Nothing
        With typCol
            .JpnColNm = "備考１"
            .SqlColNm = "B.BIKOU "
            .SaveColNm = "BIKOU"
            .XlsDataType = FK12.enmExpExcelFormat.xlText
        End With
        FK12.gusrFK12_ColPivt.Add(typCol)

        typCol = Nothing
        With typCol
            .JpnColNm = "備考２"
            .SqlColNm = "B.BIKOU2 "
            .SaveColNm = "BIKOU2"
            .XlsDataType = FK12.enmExpExcelFormat.xlText
        End With
        FK12.gusrFK12_ColPivt.Add(typCol)

        typCol = Nothing
        With typCol
            .JpnColNm = "マーク"
            .SqlColNm = "B.CHECK_MK "
            .SaveColNm = "CHECK_MK"
            .XlsDataType = FK12.enmExpExcelFormat.xlText
        End With
        FK12.gusrFK12_ColPivt.Add(typCol)

        typCol = Nothing
        With typCol
            .JpnColNm = "入力担当者コード"
            .SqlColNm = "B.INPMAN "
            .SaveColNm = "INPMAN"
            .XlsDataType = FK12.enmExpExcelFormat.xlText
        End With
        FK12.gusrFK12_ColPivt.Add(typCol)

        ' Each product-category column is added only when its configured label is not empty. The
        ' header becomes "商品区分." followed by that label, so unused categories produce no column at
        ' all.
        If FK01.gstrHIN_KBN1 <> "" Then
            typCol = Nothing
            With typCol
                .JpnColNm = "商品区分." & FK01.gstrHIN_KBN1
                .SqlColNm = "HN.HIN_KBN1 "
                .SaveColNm = "HIN_KBN1"
                .XlsDataType = FK12.enmExpExcelFormat.xlText
            End With
            FK12.gusrFK12_ColPivt.Add(typCol)
        End If
        If FK01.gstrHIN_KBN2 <> "" Then
            typCol = Nothing
            With typCol
                .JpnColNm = "商品区分." & FK01.gstrHIN_KBN2
                .SqlColNm = "HN.HIN_KBN2 "
                .SaveColNm = "HIN_KBN2"
                .XlsDataType = FK12.enmExpExcelFormat.xlText
            End With
            FK12.gusrFK12_ColPivt.Add(typCol)
        End If
        If FK01.gstrHIN_KBN3 <> "" Then
            typCol = Nothing
            With typCol
                .JpnColNm = "商品区分." & FK01.gstrHIN_KBN3
                .SqlColNm = "HN.HIN_KBN3 "
                .SaveColNm = "HIN_KBN3"
                .XlsDataType = FK12.enmExpExcelFormat.xlText
            End With
            FK12.gusrFK12_ColPivt.Add(typCol)
        End If
        If FK01.gstrHIN_KBN4 <> "" Then
            typCol = Nothing
            With typCol
                .JpnColNm = "商品区分." & FK01.gstrHIN_KBN4
                .SqlColNm = "HN.HIN_KBN4 "
                .SaveColNm = "HIN_KBN4"
                .XlsDataType = FK12.enmExpExcelFormat.xlText
            End With
            FK12.gusrFK12_ColPivt.Add(typCol)
        End If
        If FK01.gstrHIN_KBN5 <> "" Then
            typCol = Nothing
            With typCol
                .JpnColNm = "商品区分." & FK01.gstrHIN_KBN5
                .SqlColNm = "HN.HIN_KBN5 "
                .SaveColNm = "HIN_KBN5"
                .XlsDataType = FK12.enmExpExcelFormat.xlText
            End With
            FK12.gusrFK12_ColPivt.Add(typCol)
        End If

        '倉庫区分
        typCol = Nothing
        With typCol
            .JpnColNm = "出庫倉庫区分名"
            ' SOUKO_KBN values 0, 1 and 2 map to fixed captions. Any other value, including NULL
            ' when SO_SYU finds no matching row, gives an empty string.
            .SqlColNm = "CASE SO_SYU.SOUKO_KBN WHEN 0 THEN '直送' " & _
                                              "WHEN 1 THEN '自社' " & _
                                              "WHEN 2 THEN '預け' ELSE '' END AS SYU_SOUKO_KBN "
            .SaveColNm = "SYU_SOUKO_KBN"
            .XlsDataType = FK12.enmExpExcelFormat.xlText
        End With
        FK12.gusrFK12_ColPivt.Add(typCol)

        typCol = Nothing
        With typCol
            .JpnColNm = "入庫倉庫区分名"
            .SqlColNm = "CASE SO_NYU.SOUKO_KBN WHEN 0 THEN '直送' " & _
                                              "WHEN 1 THEN '自社' " & _
                                              "WHEN 2 THEN '預け' ELSE '' END AS NYU_SOUKO_KBN "
            .SaveColNm = "NYU_SOUKO_KBN"
            .XlsDataType = FK12.enmExpExcelFormat.xlText
        End With
        FK12.gusrFK12_ColPivt.Add(typCol)

    End Sub

    '==================================================================
    ' 【機能】EXCELエクスポート（直接出力）
    '==================================================================
    Private Function Export_ExcelDirect(ByRef PI_ds As DataSet, _
                                        ByRef PI_FileNm As String, _
                                        ByRef PO_ErrMsg As String) As Integer

        ' The result stays -255 unless every row is written, the workbook is saved and the file is
        ' opened, and only then does it become 0. A cancel also returns -255, with PO_ErrMsg
        ' holding the cancel message.
        Export_ExcelDirect = -255

        Dim intRow As Integer
        Dim Pac As OfficeOpenXml.ExcelPackage = Nothing

        Try

            PO_ErrMsg = ""

            Dim intDtCol As Integer

            ' An existing file is deleted first so that ExcelPackage starts an empty workbook
            ' instead of loading the old one. FileInfo is created again so that its cached Exists
            ' state matches the deleted file.
            Dim Fi As New System.IO.FileInfo(PI_FileNm)
            If Fi.Exists Then
                Fi.Delete()
                Fi = New System.IO.FileInfo(PI_FileNm)
            End If

            '対象件数を設定し、プログレスバーを表示する
            Call m_frmSyori.SetBarValue(PI_ds.Tables(0).Rows.Count, 0, 0)

            ' The progress bar total has already been set to the row count, and each data row
            ' below advances it by one. The package is built on the path, but nothing is written
            ' to disk until Pac.Save.
            Pac = New OfficeOpenXml.ExcelPackage(Fi)
            Dim Ws As OfficeOpenXml.ExcelWorksheet = Pac.Workbook.Worksheets.Add("Sheet1")

            'ヘッダを設定

            intRow = 1

            ' Row 1 holds one header per ColSelect entry, and each column's format is set for the
            ' whole column. For xlGeneral, SyosuKeta 0 gives "#,##0" and SyosuKeta 2 gives
            ' "#,##0.00". Every other type gets "@", so values stay text.
            For intCol2 As Integer = 0 To UBound(FK12.gusrFK12_ColSelect)

                Ws.Cells(intRow, intCol2 + 1).Value = FK12.gusrFK12_ColSelect(intCol2).JpnColNm

                '列の書式を設定
                Select Case FK12.gusrFK12_ColSelect(intCol2).XlsDataType

                    Case FK12.enmExpExcelFormat.xlGeneral
                        If FK12.gusrFK12_ColSelect(intCol2).SyosuKeta = 0 Then
                            Ws.Column(intCol2 + 1).Style.Numberformat.Format = "#,##0"
                        Else
                            Ws.Column(intCol2 + 1).Style.Numberformat.Format = "#,##0." & New String("0"c, FK12.gusrFK12_ColSelect(intCol2).SyosuKeta)
                        End If

                    Case Else

                        Ws.Column(intCol2 + 1).Style.Numberformat.Format = "@"

                End Select

            Next intCol2


            'データを設定

            intRow += 1

            ' Data starts on worksheet row 2, with one worksheet row per DataTable row, in table
            ' order.
            For intDtRow As Integer = 0 To PI_ds.Tables(0).Rows.Count - 1

                Dim drTarget As DataRow = PI_ds.Tables(0).Rows(intDtRow)

                For intCol3 As Integer = 0 To UBound(FK12.gusrFK12_ColSelect)

                    ' Selected column k is read from DataTable column k + 2, so the query must put
                    ' two columns ahead of the export columns. For example, selected index 2 reads
                    ' DataTable column 4 and writes worksheet column 3.
                    intDtCol = intCol3 + 2

                    'フォーマットを指定する場合（数字型の場合）
                    If FK12.gusrFK12_ColSelect(intCol3).XlsDataType = FK12.enmExpExcelFormat.xlGeneral And _
                       FK12.gusrFK12_ColSelect(intCol3).FormatStr <> "" Then

                        ' Numeric columns with a format string write the raw value, and NULL
                        ' becomes 0 rather than an empty cell.
                        If Not drTarget.IsNull(intDtCol) Then
                            Ws.Cells(intRow, intCol3 + 1).Value = drTarget.Item(intDtCol)
                        Else
                            Ws.Cells(intRow, intCol3 + 1).Value = 0
                        End If


                    Else

                        ' In every other column a NULL leaves the cell empty. An xlGeneral column
                        ' with an empty FormatStr also ends up here and is written as a string.
                        If Not drTarget.IsNull(intDtCol) Then

                            ' Each CR+LF in the value is replaced with a space so that the cell
                            ' text stays on one line.
                            Dim strWK As String = Replace(CType(drTarget.Item(intDtCol), String), vbCrLf, " ")

                            Select Case FK12.gusrFK12_ColSelect(intCol3).XlsDataType

                                ' Date and year-month columns are reformatted by Com06_DayFmt.
                                ' xl99ToDD values go through Com06_99toDD first.
                                Case FK12.enmExpExcelFormat.xlYmd, FK12.enmExpExcelFormat.xlYm
                                    Ws.Cells(intRow, intCol3 + 1).Value = Com06_DayFmt(strWK)

                                Case FK12.enmExpExcelFormat.xl99ToDD
                                    Ws.Cells(intRow, intCol3 + 1).Value = Com06_DayFmt(Com06_99toDD(strWK))

                                Case Else
                                    Ws.Cells(intRow, intCol3 + 1).Value = strWK

                            End Select

                        End If

                    End If

                Next intCol3

                ' The worksheet row advances once per data row, whatever the number of columns.
                intRow += 1

                'プログレスバーのカウントを１進める
                Call m_frmSyori.CountUp(1)
                ' DoEvents lets the progress form repaint and register a cancel click during the
                ' loop. On cancel the function exits before AutoFit and Save, so nothing is
                ' written, and a file that was deleted above stays gone.
                System.Windows.Forms.Application.DoEvents()

                If m_frmSyori.CancelClicked Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Function
                End If

            Next intDtRow

            ' Column widths are fitted only after all rows are filled, so the widths take the data
            ' into account and not just the headers.
            Ws.Cells.AutoFitColumns()
            Pac.Save()

            ' The finished file is opened only after a successful save.
            Call COM08_OpenFile(PI_FileNm)

            Export_ExcelDirect = 0

        Catch ex As Exception
            ' The error message adds the type and method name from the current stack frame, for
            ' the caller to show.
            With New System.Diagnostics.StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & .GetMethod().ReflectedType.ToString() & vbCrLf & .GetMethod().Name
            End With
        Finally
            ' Cleanup runs on success, on cancel and on error alike. It closes the progress form
            ' and clears m_frmSyori, so a new form must be set up before the next call. Errors
            ' during cleanup are ignored.
            Try
                If Not m_frmSyori Is Nothing Then
                    'インスタンスを消去
                    Call m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If

                If Pac IsNot Nothing Then Pac.Dispose()

            Catch ex As Exception
                '無視
            End Try

        End Try

    End Function

    '============================================================
    ' 機能：ワークシートの列幅情報を保存します。
    '============================================================
    Private Sub SaveColumnWidth()
        ' Widths are written one column at a time to the program's ini file, under a section named
        ' from m_Joken.JokenNm, so each set of conditions keeps its own widths.
        Dim lngCol As Integer

        Dim strMsg As String = ""

        ' When m_Joken.SyukeiGokei is set, the method returns without writing anything. The
        ' Finally block still runs, but strMsg is empty, so no message appears.
        Try
            strMsg = ""

            '出力中は処理をしない
            If m_Joken.SyukeiGokei Then Exit Sub

            ' Column 0 is skipped, and each width is stored under key lngCol - 1. Grid column 1 is
            ' saved as key "0" and column 5 as key "4". With fewer than two columns the loop does
            ' not run.
            For lngCol = 1 To Me.spdMain.ActiveSheet.ColumnCount - 1

                'ワークシートの列幅情報を保存します。
                Call Com05_IniSet(FK01.gstrMyPgIniFullPath, "入出庫明細表_" & m_Joken.JokenNm & "_幅", CStr(lngCol - 1), Me.spdMain.ActiveSheet.Columns(lngCol).Width.ToString())

            Next lngCol

        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                strMsg = ex.Message & vbCrLf & vbCrLf & .GetMethod().ReflectedType.ToString() & vbCrLf & .GetMethod().Name
            End With
        Finally
            ' An error is reported in a message box instead of being rethrown, so a failed save
            ' never stops the caller.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "入出庫明細表", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
End Class
