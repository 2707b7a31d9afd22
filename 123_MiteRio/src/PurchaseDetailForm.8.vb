' Builds the ordered list gusrFK12_ColEdit of export column definitions for purchase slips and
' their lines. Each entry pairs a display header, a SQL select-list fragment, a name matching the
' result column that fragment yields, and a spreadsheet format type. SubSetExportCol_Edit replaces
' the list on every call, then appends columns in a fixed order: slip header fields from alias H
' and its lookups, line fields from alias B, then supplier and product classification fields.
' Which entries appear depends on shared settings read at call time: FK01.gunyGAIKOKU_RIYO,
' gunyUSE_SOUKO, gunyUSE_IRISU_CASE, and whether the gstrSIRSK_KBN and gstrHIN_KBN captions are
' non-empty. The fragments name table aliases such as H, B, SK, SEQ, TI, HH, TN, BK, JG, DN, SO,
' HN, KESI, JB, SKBn and HNBn, so any query that selects them must define every alias the active
' entries use.
Option Explicit On

Imports System.Data.SqlClient
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Partial Public Class PurchaseDetailForm
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Reads the FK01 flags, caption strings and display format settings only at call time, so if
    ''' those settings change this method must be called again before the list reflects them.
    ''' </summary>
    Private Sub SubSetExportCol_Edit()
        ' Assigning a new list drops whatever an earlier call built, so repeated calls never stack
        ' duplicate entries. The list keeps entries in Add order, so moving a block below also
        ' moves that column's position in the list.
        gusrFK12_ColEdit = New List(Of FK12.gtypExpCol)

        ' The same variable is filled and added again and again. Each block starts with New, so
        ' values set for one column, such as the four-place FormatStr and SyosuKeta of RATE, are
        ' not carried into the next column.
        Dim typus1 As FK12.gtypExpCol = New FK12.gtypExpCol

        '入力値を保存
        typus1.JpnColNm = "仕入データNo"
        ' For a plain column such as H.DATA_NO the result column is named DATA_NO, which is what
        ' SaveColNm holds. Computed entries further down use AS to give their result the name held
        ' in SaveColNm.
        typus1.SqlColNm = "H.DATA_NO "
        typus1.SaveColNm = "DATA_NO"
        typus1.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typus1)

        typus1 = New FK12.gtypExpCol

        '入力値を保存
        typus1.JpnColNm = "伝票No"
        typus1.SqlColNm = "H.DEN_NO "
        typus1.SaveColNm = "DEN_NO"
        typus1.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typus1)

        typus1 = New FK12.gtypExpCol

        '入力値を保存
        typus1.JpnColNm = "仕入先コード"
        typus1.SqlColNm = "H.SIRSK_CD "
        typus1.SaveColNm = "SIRSK_CD"
        typus1.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typus1)

        typus1 = New FK12.gtypExpCol

        '入力値を保存
        typus1.JpnColNm = "仕入先略名"
        ' The supplier short name comes from alias SK rather than H, so the query must join that
        ' table as SK. SK also feeds the supplier classification codes, categories and the
        ' domestic or overseas flag near the end.
        typus1.SqlColNm = "SK.SIRSK_RM "
        typus1.SaveColNm = "SIRSK_RM"
        typus1.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typus1)

        typus1 = New FK12.gtypExpCol

        '入力値を保存
        typus1.JpnColNm = "支払先コード"                                          '20210304 Update 支払先コード
        typus1.SqlColNm = "H.SIHSK_CD "
        typus1.SaveColNm = "SIHSK_CD"
        typus1.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typus1)

        typus1 = New FK12.gtypExpCol

        '入力値を保存
        typus1.JpnColNm = "支払先略名"                                            '20210304 Update 支払先略名
        ' Reads the same SIRSK_RM column as the supplier name, but through alias SEQ, and renames
        ' it SIHSK_RM so the two names do not collide in one result set. IsNull turns a NULL from
        ' SEQ into an empty string.
        typus1.SqlColNm = "IsNull(SEQ.SIRSK_RM, '') AS SIHSK_RM "               '20210423 Update
        typus1.SaveColNm = "SIHSK_RM"
        typus1.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typus1)

        typus1 = New FK12.gtypExpCol
        '入力値を保存
        typus1.JpnColNm = "決算年月日"
        typus1.SqlColNm = "H.SETL_YMD "
        typus1.SaveColNm = "SETL_YMD"
        ' Only this entry and SIME_YMD use the xl99ToDD format type. The other date entries, such
        ' as MON_SIMYMD and DEN_YMD, use xlYmd.
        typus1.XlsDataType = FK12.enmExpExcelFormat.xl99ToDD                  '20210302 Add
        gusrFK12_ColEdit.Add(typus1)

        typus1 = New FK12.gtypExpCol
        '入力値を保存
        typus1.JpnColNm = "月次締切日"
        typus1.SqlColNm = "H.MON_SIMYMD "
        typus1.SaveColNm = "MON_SIMYMD"
        typus1.XlsDataType = FK12.enmExpExcelFormat.xlYmd
        gusrFK12_ColEdit.Add(typus1)

        typus1 = New FK12.gtypExpCol
        '入力値を保存
        typus1.JpnColNm = "仕入日"
        typus1.SqlColNm = "H.DEN_YMD "
        typus1.SaveColNm = "DEN_YMD"
        typus1.XlsDataType = FK12.enmExpExcelFormat.xlYmd
        gusrFK12_ColEdit.Add(typus1)

        typus1 = New FK12.gtypExpCol

        '入力値を保存
        typus1.JpnColNm = "地区コード"
        typus1.SqlColNm = "H.TIKU_CD "
        typus1.SaveColNm = "TIKU_CD"
        typus1.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typus1)


        typus1 = New FK12.gtypExpCol

        '入力値を保存
        typus1.JpnColNm = "地区名"
        ' The region code comes straight from H, while the name passes through IsNull, so a NULL
        ' from TI exports as an empty string.
        typus1.SqlColNm = "IsNull(TI.TIKU_NM,'') AS TIKU_NM "
        typus1.SaveColNm = "TIKU_NM"
        typus1.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typus1)

        typus1 = New FK12.gtypExpCol
        '入力値を保存
        typus1.JpnColNm = "先方担当者"
        typus1.SqlColNm = "H.GOTANTOU "
        typus1.SaveColNm = "GOTANTOU"
        typus1.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typus1)

        typus1 = New FK12.gtypExpCol
        '入力値を保存
        typus1.JpnColNm = "発注No"                                                 '20210304 Update
        ' The order number is read from the line alias B, not the header, so each exported line
        ' carries its own order number. The order date in the next entry comes from a separate
        ' alias HH.
        typus1.SqlColNm = "B.HTU_NO "                                            '20210401 Update 発注No
        typus1.SaveColNm = "HTU_NO"
        typus1.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typus1)

        typus1 = New FK12.gtypExpCol
        '入力値を保存
        typus1.JpnColNm = "発注日"                                                 '20210304 Add
        ' IsNull gives an empty string when HH.DEN_YMD is NULL. The entry is still typed xlYmd
        ' like the other date columns.
        typus1.SqlColNm = "IsNull(HH.DEN_YMD, '') AS HTU_YMD "                   '20210423 Update
        typus1.SaveColNm = "HTU_YMD"
        typus1.XlsDataType = FK12.enmExpExcelFormat.xlYmd
        gusrFK12_ColEdit.Add(typus1)

        typus1 = New FK12.gtypExpCol
        '入力値を保存
        typus1.JpnColNm = "営業担当コード"
        typus1.SqlColNm = "H.TAN_CD "
        typus1.SaveColNm = "TAN_CD"
        typus1.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typus1)


        typus1 = New FK12.gtypExpCol
        '入力値を保存
        typus1.JpnColNm = "担当略名"
        ' The same pattern repeats for the staff, section and office pairs: each code comes
        ' unchanged from H, and each name from TN, BK or JG falls back to an empty string through
        ' IsNull.
        typus1.SqlColNm = "IsNull(TN.TAN_RM, '') AS TAN_RM "
        typus1.SaveColNm = "TAN_RM"
        typus1.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typus1)

        typus1 = New FK12.gtypExpCol
        '入力値を保存
        typus1.JpnColNm = "部課コード"
        typus1.SqlColNm = "H.BUKA_CD "
        typus1.SaveColNm = "BUKA_CD"
        typus1.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typus1)

        typus1 = New FK12.gtypExpCol
        '入力値を保存
        typus1.JpnColNm = "部課略名"
        typus1.SqlColNm = "IsNull(BK.BUKA_RM, '') AS BUKA_RM "
        typus1.SaveColNm = "BUKA_RM"
        typus1.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typus1)

        typus1 = New FK12.gtypExpCol
        '入力値を保存
        typus1.JpnColNm = "事業所コード"
        typus1.SqlColNm = "H.JIGYOU_CD "
        typus1.SaveColNm = "JIGYOU_CD"
        typus1.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typus1)

        typus1 = New FK12.gtypExpCol
        '入力値を保存
        typus1.JpnColNm = "事業所略名"
        typus1.SqlColNm = "IsNull(JG.JIGYOU_RM, '') AS JIGYOU_RM "
        typus1.SaveColNm = "JIGYOU_RM"
        typus1.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typus1)

        typus1 = New FK12.gtypExpCol
        '入力値を保存
        typus1.JpnColNm = "直送先コード"
        typus1.SqlColNm = "H.CHOKUSO_CD "
        typus1.SaveColNm = "CHOKUSO_CD"
        typus1.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typus1)


        typus1 = New FK12.gtypExpCol
        '入力値を保存
        typus1.JpnColNm = "直送先名1"
        typus1.SqlColNm = "H.CHOKUSO_NM1 "
        typus1.SaveColNm = "CHOKUSO_NM1"
        typus1.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typus1)

        typus1 = New FK12.gtypExpCol
        '入力値を保存
        typus1.JpnColNm = "直送先名2"
        typus1.SqlColNm = "H.CHOKUSO_NM2 "
        typus1.SaveColNm = "CHOKUSO_NM2"
        typus1.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typus1)

        typus1 = New FK12.gtypExpCol
        '入力値を保存
        typus1.JpnColNm = "直送先郵便番号"
        typus1.SqlColNm = "H.POST_NO "
        typus1.SaveColNm = "POST_NO"
        typus1.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typus1)

        typus1 = New FK12.gtypExpCol
        '入力値を保存
        typus1.JpnColNm = "直送先住所1"
        typus1.SqlColNm = "H.ADR1 "
        typus1.SaveColNm = "ADR1"
        typus1.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typus1)

        typus1 = New FK12.gtypExpCol
        '入力値を保存
        typus1.JpnColNm = "直送先住所2"
        typus1.SqlColNm = "H.ADR2 "
        typus1.SaveColNm = "ADR2"
        typus1.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typus1)

        '--- 2021/01/25 対応 Add Start --------------------------------------------
        If FK01.gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Ari Then
            typus1 = New FK12.gtypExpCol
            '入力値を保存
            typus1.JpnColNm = "直送先住所3"
            typus1.SqlColNm = "H.ADR3 "
            typus1.SaveColNm = "ADR3"
            typus1.XlsDataType = FK12.enmExpExcelFormat.xlText
            gusrFK12_ColEdit.Add(typus1)

            typus1 = New FK12.gtypExpCol
            '入力値を保存
            typus1.JpnColNm = "直送先住所4"
            typus1.SqlColNm = "H.ADR4 "
            typus1.SaveColNm = "ADR4"
            typus1.XlsDataType = FK12.enmExpExcelFormat.xlText
            gusrFK12_ColEdit.Add(typus1)
        End If
        '--- 2021/01/25 対応 Add End ----------------------------------------------
        typus1 = New FK12.gtypExpCol
        '入力値を保存
        typus1.JpnColNm = "直送先電話番号"
        typus1.SqlColNm = "H.TELNO "
        typus1.SaveColNm = "TELNO"
        typus1.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typus1)

        typus1 = New FK12.gtypExpCol
        '入力値を保存
        typus1.JpnColNm = "直送先FAX番号"
        typus1.SqlColNm = "H.FAXNO "
        typus1.SaveColNm = "FAXNO"
        typus1.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typus1)

        typus1 = New FK12.gtypExpCol
        '入力値を保存
        typus1.JpnColNm = "計上"
        ' The flag is turned into text inside SQL. A value of 1 gives '計上', and any other value,
        ' including NULL, falls to ELSE and gives '未計上'.
        typus1.SqlColNm = "(CASE H.KEIJO_FL WHEN 1 THEN '計上' ELSE '未計上' END) AS KEIJO_NM "
        typus1.SaveColNm = "KEIJO_NM"
        typus1.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typus1)

        typus1 = New FK12.gtypExpCol
        '入力値を保存
        typus1.JpnColNm = "支払締日"                                              '20210302 Update
        typus1.SqlColNm = "H.SIME_YMD "
        typus1.SaveColNm = "SIME_YMD"
        typus1.XlsDataType = FK12.enmExpExcelFormat.xl99ToDD                  '20210302 Add
        gusrFK12_ColEdit.Add(typus1)

        If FK01.gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Ari Then
            ' Ship Via, currency and rate are added only when gunyGAIKOKU_RIYO equals Ari. They
            ' sit between SIME_YMD and KENMEI in the list.
            typus1 = New FK12.gtypExpCol
            '入力値を保存
            typus1.JpnColNm = "Ship Via"
            typus1.SqlColNm = "H.SHIP_VIA "
            typus1.SaveColNm = "SHIP_VIA"
            typus1.XlsDataType = FK12.enmExpExcelFormat.xlText
            gusrFK12_ColEdit.Add(typus1)

            typus1 = New FK12.gtypExpCol
            '入力値を保存
            typus1.JpnColNm = "通貨"
            typus1.SqlColNm = "H.TUKA_CD "
            typus1.SaveColNm = "TUKA_CD"
            typus1.XlsDataType = FK12.enmExpExcelFormat.xlText
            gusrFK12_ColEdit.Add(typus1)

            typus1 = New FK12.gtypExpCol
            '入力値を保存
            typus1.JpnColNm = "レート"
            typus1.SqlColNm = "H.RATE "
            typus1.SaveColNm = "RATE"
            typus1.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
            ' "#,##0.0000" shows thousands separators and four decimal places, so a rate of 1234.5
            ' displays as 1,234.5000. SyosuKeta is set to 4 to go with it.
            typus1.FormatStr = "#,##0.0000"
            typus1.SyosuKeta = 4
            gusrFK12_ColEdit.Add(typus1)
        End If

        typus1 = New FK12.gtypExpCol
        '入力値を保存
        typus1.JpnColNm = "件名"
        typus1.SqlColNm = "H.KENMEI "
        typus1.SaveColNm = "KENMEI"
        typus1.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typus1)

        typus1 = New FK12.gtypExpCol
        '入力値を保存
        typus1.JpnColNm = "摘要コード"
        typus1.SqlColNm = "H.TEKI_CD "
        typus1.SaveColNm = "TEKI_CD"
        typus1.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typus1)

        typus1 = New FK12.gtypExpCol
        '入力値を保存
        typus1.JpnColNm = "摘要1"
        typus1.SqlColNm = "H.TEKI_NM1 "
        typus1.SaveColNm = "TEKI_NM1"
        typus1.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typus1)


        typus1 = New FK12.gtypExpCol
        '入力値を保存
        typus1.JpnColNm = "摘要2"
        typus1.SqlColNm = "H.TEKI_NM2 "
        typus1.SaveColNm = "TEKI_NM2"
        typus1.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typus1)

        typus1 = New FK12.gtypExpCol
        '入力値を保存
        typus1.JpnColNm = "税処理区分"                                            '20210304 Update
        ' A simple CASE matches by equality, so the WHEN order 0, 1, 3, 2 does not change the
        ' result. Any other value, including NULL, gives '税計算無'. For example, TAX_PROC_FL 3
        ' becomes '伝票明細毎外税'.
        typus1.SqlColNm = "(CASE H.TAX_PROC_FL WHEN 0 THEN '支払時外税'" &
                          " WHEN 1 THEN '伝票毎外税'" &
                          " WHEN 3 THEN '伝票明細毎外税'" &
                          " WHEN 2 THEN '伝票毎内税'" &
                          " ELSE '税計算無' END) AS TAX_PROC_NM "
        typus1.SaveColNm = "TAX_PROC_NM"
        typus1.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typus1)

        typus1 = New FK12.gtypExpCol
        '入力値を保存
        typus1.JpnColNm = "メモ"                                                  '20210304 Update
        typus1.SqlColNm = "H.MEMO "
        typus1.SaveColNm = "MEMO"
        typus1.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typus1)

        typus1 = New FK12.gtypExpCol
        '入力値を保存
        typus1.JpnColNm = "ファイル"                                             '20210304 Update
        typus1.SqlColNm = "H.FILE_PATH "
        typus1.SaveColNm = "FILE_PATH"
        typus1.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typus1)

        typus1 = New FK12.gtypExpCol
        '入力値を保存
        typus1.JpnColNm = "伝票タイプ"
        ' Only values 1 and 2 get their own labels. Every other value, including 0 and NULL,
        ' exports as '通常仕入'. The AS name adds _NM, so the text does not share a name with the raw
        ' flag column.
        typus1.SqlColNm = "(CASE H.SIR_DEN_TYPE_FL WHEN 1 THEN '輸入経費'" &
                                                " WHEN 2 THEN '輸出経費'" &
                                                 " ELSE '通常仕入' END) AS SIR_DEN_TYPE_FL_NM "
        typus1.SaveColNm = "SIR_DEN_TYPE_FL_NM"
        typus1.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typus1)

        typus1 = New FK12.gtypExpCol
        '入力値を保存
        typus1.JpnColNm = "配賦先仕入伝票No"
        ' A value of 0 is exported as an empty string instead of 0. Any other number is converted
        ' to text, so 10234 becomes '10234'. Both branches return strings, which keeps the result
        ' column textual to match xlText.
        typus1.SqlColNm = "(CASE H.SIR_DEN_NO WHEN 0 THEN '' ELSE CONVERT(VARCHAR(9), H.SIR_DEN_NO) END) AS SIR_DEN_NO "
        typus1.SaveColNm = "SIR_DEN_NO"
        typus1.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typus1)

        typus1 = New FK12.gtypExpCol
        '入力値を保存
        typus1.JpnColNm = "配賦先売上伝票No"
        ' Uses the same rule as the purchase slip link above: 0 becomes an empty string, and any
        ' other sales slip number becomes its text form.
        typus1.SqlColNm = "(CASE H.URI_DEN_NO WHEN 0 THEN '' ELSE CONVERT(VARCHAR(9), H.URI_DEN_NO) END) AS URI_DEN_NO "
        typus1.SaveColNm = "URI_DEN_NO"
        typus1.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typus1)

        typus1 = New FK12.gtypExpCol
        '入力値を保存
        typus1.JpnColNm = "配賦済フラグ"
        ' HAIFU_SUMI_FL equal to 1 gives '配賦済'. Anything else, including NULL, gives '未配賦'.
        typus1.SqlColNm = "(CASE H.HAIFU_SUMI_FL WHEN 1 THEN '配賦済' ELSE '未配賦' END) AS HAIFU_SUMI_FL_NM "
        typus1.SaveColNm = "HAIFU_SUMI_FL_NM"
        typus1.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typus1)

        typus1 = New FK12.gtypExpCol
        '入力値を保存
        typus1.JpnColNm = "明細行No"                                              '20210304 Update
        ' The line number is typed xlGeneral, unlike the code columns around it, which are all
        ' xlText.
        typus1.SqlColNm = "B.LINE_NO "
        typus1.SaveColNm = "LINE_NO"
        typus1.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
        gusrFK12_ColEdit.Add(typus1)

        typus1 = New FK12.gtypExpCol
        '入力値を保存
        typus1.JpnColNm = "伝区"                                                  '20210304 Update
        ' The AS name repeats the column's own name. The short name in the next entry comes from
        ' alias DN.
        typus1.SqlColNm = "B.DENKU_CD AS DENKU_CD "
        typus1.SaveColNm = "DENKU_CD"
        typus1.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typus1)

        typus1 = New FK12.gtypExpCol
        '入力値を保存
        typus1.JpnColNm = "伝区略称"                                              '20210304 Update
        typus1.SqlColNm = "DN.DENKU_RM "
        typus1.SaveColNm = "DENKU_RM"
        typus1.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typus1)

        If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
            ' Warehouse code and name are added only when gunyUSE_SOUKO equals Ari. The same flag
            ' gates the warehouse kind at the end, which also reads alias SO.
            typus1 = New FK12.gtypExpCol
            '入力値を保存
            typus1.JpnColNm = "倉庫コード"                                         '20210304 Update
            typus1.SqlColNm = "B.SOUKO_CD "
            typus1.SaveColNm = "SOUKO_CD"
            typus1.XlsDataType = FK12.enmExpExcelFormat.xlText
            gusrFK12_ColEdit.Add(typus1)

            typus1 = New FK12.gtypExpCol
            '入力値を保存
            typus1.JpnColNm = "倉庫略名"                                           '20210304 Update
            ' The code comes from the line alias B, while the name comes from SO through IsNull,
            ' so a NULL from SO exports as an empty string.
            typus1.SqlColNm = "IsNull(SO.SOUKO_RM, '') AS SOUKO_RM "          '20210423 Update
            typus1.SaveColNm = "SOUKO_RM"
            typus1.XlsDataType = FK12.enmExpExcelFormat.xlText
            gusrFK12_ColEdit.Add(typus1)
        End If

        typus1 = New FK12.gtypExpCol
        '入力値を保存
        typus1.JpnColNm = "商品コード"
        typus1.SqlColNm = "B.HIN_CD "
        typus1.SaveColNm = "HIN_CD"
        typus1.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typus1)

        typus1 = New FK12.gtypExpCol
        '入力値を保存
        typus1.JpnColNm = "品名"
        typus1.SqlColNm = "B.HIN_NM1 "
        typus1.SaveColNm = "HIN_NM1"
        typus1.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typus1)

        typus1 = New FK12.gtypExpCol
        '入力値を保存
        typus1.JpnColNm = gstrKIKAKU_TITLE
        ' The header for this column is the shared string gstrKIKAKU_TITLE rather than a literal,
        ' so it follows whatever caption that string holds when this runs.
        typus1.SqlColNm = "B.KIKAKU "
        typus1.SaveColNm = "KIKAKU"
        typus1.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typus1)

        typus1 = New FK12.gtypExpCol
        '入力値を保存
        typus1.JpnColNm = "LotNo"                                                 '20210304 Add
        typus1.SqlColNm = "B.LOT_NO "
        typus1.SaveColNm = "LOT_NO"
        typus1.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typus1)

        typus1 = New FK12.gtypExpCol
        '入力値を保存
        typus1.JpnColNm = "Lot連番"                                               '20210304 Add
        ' A serial of 0 exports as an empty string. Any other value becomes text of up to twelve
        ' characters, so 7 becomes '7'.
        typus1.SqlColNm = "(CASE B.LOT_RENBAN WHEN 0 THEN '' ELSE CONVERT(VARCHAR(12), B.LOT_RENBAN) END) AS LOT_RENBAN "
        typus1.SaveColNm = "LOT_RENBAN"
        typus1.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typus1)

        typus1 = New FK12.gtypExpCol
        '入力値を保存
        typus1.JpnColNm = "課税区分ｺｰﾄﾞ"                                      '20210304 Update
        typus1.SqlColNm = "B.KAZEI_CD "
        typus1.SaveColNm = "KAZEI_CD"
        typus1.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typus1)

        typus1 = New FK12.gtypExpCol
        '入力値を保存
        typus1.JpnColNm = "消費税等率"                                     '20210304 Update
        ' When KAZEI_CD is the empty string the rate is returned as NULL instead of the stored
        ' B.ZEIRIT, so lines with no tax category carry no rate.
        typus1.SqlColNm = "(CASE B.KAZEI_CD WHEN '' THEN Null ELSE B.ZEIRIT END) AS ZEIRIT "
        typus1.SaveColNm = "ZEIRIT"
        typus1.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
        gusrFK12_ColEdit.Add(typus1)

        typus1 = New FK12.gtypExpCol

        typus1.JpnColNm = "重量"
        typus1.SqlColNm = "B.JUR "
        typus1.SaveColNm = "JUR"
        typus1.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
        ' Unlike the fixed formats, weight takes its format string and digit count from the shared
        ' settings gstrFmtJurSyosuDisp and gKetaJUR_SYOSU_DISP. Quantity and unit price below
        ' follow the same pattern with their own settings.
        typus1.FormatStr = gstrFmtJurSyosuDisp
        typus1.SyosuKeta = gKetaJUR_SYOSU_DISP
        gusrFK12_ColEdit.Add(typus1)

        typus1 = New FK12.gtypExpCol
        '入力値を保存
        typus1.JpnColNm = "重量単位名"                                                  '20210426 Update
        ' ISNULL falls back to a single space here, not the empty string used by the other name
        ' lookups.
        typus1.SqlColNm = "ISNULL(HN.JUR_TANI_NM, ' ') AS JUR_TANI_NM "
        typus1.SaveColNm = "JUR_TANI_NM"
        typus1.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typus1)

        typus1 = New FK12.gtypExpCol
        '入力値を保存
        typus1.JpnColNm = "賞味期限"                                        '20210304 Update
        typus1.SqlColNm = "B.SELL_BY_YMD "
        typus1.SaveColNm = "SELL_BY_YMD"
        typus1.XlsDataType = FK12.enmExpExcelFormat.xlYmd                  '20210302 Update
        gusrFK12_ColEdit.Add(typus1)

        typus1 = New FK12.gtypExpCol
        '入力値を保存
        typus1.JpnColNm = "原単価区分"
        ' Lines whose HIN_CD is exactly 'ZEIKIN' export an empty value. All other lines export the
        ' raw G_TANKA_FL. The alias is written without AS, which SQL accepts.
        typus1.SqlColNm = "CASE B.HIN_CD WHEN 'ZEIKIN' THEN '' ELSE B.G_TANKA_FL END G_TANKA_FL "
        typus1.SaveColNm = "G_TANKA_FL"
        typus1.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typus1)

        ' The pack-count and case-count entries are added only when gunyUSE_IRISU_CASE equals Ari.
        ' "#,##0" with SyosuKeta 0 shows whole numbers with separators, so 1200 displays as 1,200.
        If FK01.gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Ari Then

            typus1 = New FK12.gtypExpCol
            '入力値を保存
            typus1.JpnColNm = "入数"
            typus1.SqlColNm = "B.IRI_SUR "
            typus1.SaveColNm = "IRI_SUR"
            typus1.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
            typus1.FormatStr = "#,##0"
            typus1.SyosuKeta = 0
            gusrFK12_ColEdit.Add(typus1)

            typus1 = New FK12.gtypExpCol
            '入力値を保存
            typus1.JpnColNm = "ケース"
            typus1.SqlColNm = "B.CASE_SUR "
            typus1.SaveColNm = "CASE_SUR"
            typus1.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
            typus1.FormatStr = "#,##0"
            typus1.SyosuKeta = 0
            gusrFK12_ColEdit.Add(typus1)
        End If


        typus1 = New FK12.gtypExpCol
        '入力値を保存
        typus1.JpnColNm = "数量"
        typus1.SqlColNm = "B.SUR "
        typus1.SaveColNm = "SUR"
        typus1.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
        ' Quantity uses gstrFmtSurSyosuDisp and gKetaSUR_SYOSU_DISP, so its displayed decimals
        ' follow that shared setting rather than a literal.
        typus1.FormatStr = gstrFmtSurSyosuDisp
        typus1.SyosuKeta = gKetaSUR_SYOSU_DISP
        gusrFK12_ColEdit.Add(typus1)

        typus1 = New FK12.gtypExpCol
        '入力値を保存
        typus1.JpnColNm = "単位名"
        typus1.SqlColNm = "B.TANI_NM "
        typus1.SaveColNm = "TANI_NM"
        typus1.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typus1)

        typus1 = New FK12.gtypExpCol
        '入力値を保存
        typus1.JpnColNm = "単価"
        typus1.SqlColNm = "B.TANKA "
        typus1.SaveColNm = "TANKA"
        typus1.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
        ' Unit price reads gstrFmtTankaSyosuDisp and gKetaTANKA_SYOSU_DISP. The allocated
        ' unit-price columns further down reuse the same pair.
        typus1.FormatStr = gstrFmtTankaSyosuDisp
        typus1.SyosuKeta = gKetaTANKA_SYOSU_DISP
        gusrFK12_ColEdit.Add(typus1)

        typus1 = New FK12.gtypExpCol
        '入力値を保存
        typus1.JpnColNm = "金額"
        typus1.SqlColNm = " B.KIN "
        typus1.SaveColNm = "KIN"
        typus1.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
        ' Amount columns set a fixed "#,##0" but never assign SyosuKeta, so it keeps whatever
        ' value a freshly created gtypExpCol holds. The leading space in the fragment does not
        ' change the SQL.
        typus1.FormatStr = "#,##0"
        gusrFK12_ColEdit.Add(typus1)

        typus1 = New FK12.gtypExpCol
        '入力値を保存
        typus1.JpnColNm = "税抜金額"                                              '20210304 Update
        typus1.SqlColNm = " B.ZEIOFF "
        typus1.SaveColNm = "ZEIOFF"
        typus1.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
        typus1.FormatStr = "#,##0"
        gusrFK12_ColEdit.Add(typus1)

        typus1 = New FK12.gtypExpCol
        '入力値を保存
        typus1.JpnColNm = "明細消費税"                                                      '20210304 Update
        typus1.SqlColNm = " B.ZEI "
        typus1.SaveColNm = "ZEI"
        typus1.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
        typus1.FormatStr = "#,##0"
        gusrFK12_ColEdit.Add(typus1)

        typus1 = New FK12.gtypExpCol
        '入力値を保存
        typus1.JpnColNm = "税込金額"                                              '20210304 Update
        ' The tax-inclusive amount is computed in SQL as ZEIOFF plus ZEI, so 10,000 plus 1,000
        ' gives 11,000. If either operand is NULL, the sum is NULL.
        typus1.SqlColNm = " (B.ZEIOFF + B.ZEI) AS ZEIKOMI "
        typus1.SaveColNm = "ZEIKOMI"
        typus1.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
        typus1.FormatStr = "#,##0"
        gusrFK12_ColEdit.Add(typus1)

        typus1 = New FK12.gtypExpCol
        '入力値を保存
        typus1.JpnColNm = "一括消費税"                                              '20210304 Update
        typus1.SqlColNm = "B.IKKATUZEI "
        typus1.SaveColNm = "IKKATUZEI"
        typus1.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
        typus1.FormatStr = "#,##0"
        gusrFK12_ColEdit.Add(typus1)

        ' Both branches add HAIFU_TANKA and JUR_HAIFU_TANKA with identical fragments, formats and
        ' names. Only the two headers depend on the flag, so the list position and result names
        ' stay the same either way.
        If FK01.gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Ari Then
            typus1 = New FK12.gtypExpCol
            '入力値を保存
            typus1.JpnColNm = "配賦後単価"                                       '20210304 Update
            typus1.SqlColNm = "B.HAIFU_TANKA "
            typus1.SaveColNm = "HAIFU_TANKA"
            typus1.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
            typus1.FormatStr = gstrFmtTankaSyosuDisp
            typus1.SyosuKeta = gKetaTANKA_SYOSU_DISP
            gusrFK12_ColEdit.Add(typus1)

            typus1 = New FK12.gtypExpCol
            '入力値を保存
            typus1.JpnColNm = "配賦後単価（重量）"                                       '20210304 Update
            typus1.SqlColNm = "B.JUR_HAIFU_TANKA "
            typus1.SaveColNm = "JUR_HAIFU_TANKA"
            typus1.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
            typus1.FormatStr = gstrFmtTankaSyosuDisp
            typus1.SyosuKeta = gKetaTANKA_SYOSU_DISP
            gusrFK12_ColEdit.Add(typus1)
        Else
            typus1 = New FK12.gtypExpCol
            '入力値を保存
            typus1.JpnColNm = "（数量）単価"                                       '20210304 Update
            typus1.SqlColNm = "B.HAIFU_TANKA "
            typus1.SaveColNm = "HAIFU_TANKA"
            typus1.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
            typus1.FormatStr = gstrFmtTankaSyosuDisp
            typus1.SyosuKeta = gKetaTANKA_SYOSU_DISP
            gusrFK12_ColEdit.Add(typus1)

            typus1 = New FK12.gtypExpCol
            '入力値を保存
            typus1.JpnColNm = "（重量）単価"                                       '20210304 Update
            typus1.SqlColNm = "B.JUR_HAIFU_TANKA "
            typus1.SaveColNm = "JUR_HAIFU_TANKA"
            typus1.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
            typus1.FormatStr = gstrFmtTankaSyosuDisp
            typus1.SyosuKeta = gKetaTANKA_SYOSU_DISP
            gusrFK12_ColEdit.Add(typus1)
        End If
        If FK01.gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Ari Then
            typus1 = New FK12.gtypExpCol
            '入力値を保存
            typus1.JpnColNm = "配賦金額"                                             '20210304 Update
            ' The allocated amount is added only when gunyGAIKOKU_RIYO equals Ari. The unapplied
            ' amount that follows is added in every case.
            typus1.SqlColNm = "B.HAIFU_KIN "
            typus1.SaveColNm = "HAIFU_KIN"
            typus1.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
            typus1.FormatStr = "#,##0"
            gusrFK12_ColEdit.Add(typus1)
        End If
        typus1 = New FK12.gtypExpCol
        '入力値を保存
        typus1.JpnColNm = "未消込額"                                              '20210304 Update
        ' The unapplied amount is read from alias KESI, which is neither H nor B, so the query
        ' must supply that alias whether or not any flag is set.
        typus1.SqlColNm = "KESI.MIKESI_KIN "
        typus1.SaveColNm = "MIKESI_KIN"
        typus1.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
        typus1.FormatStr = "#,##0"
        gusrFK12_ColEdit.Add(typus1)


        If FK01.gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Ari Then
            typus1 = New FK12.gtypExpCol
            '入力値を保存
            typus1.JpnColNm = "外貨単価"                                      '20210304 Update
            typus1.SqlColNm = "B.GAI_TANKA "
            typus1.SaveColNm = "GAI_ANKA"
            typus1.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
            ' Foreign-currency unit price and amount use a fixed four-decimal format. Unlike the
            ' yen unit price, they ignore gstrFmtTankaSyosuDisp.
            typus1.FormatStr = "#,##0.0000"
            typus1.SyosuKeta = 4
            gusrFK12_ColEdit.Add(typus1)

            typus1 = New FK12.gtypExpCol
            '入力値を保存
            typus1.JpnColNm = "外貨金額"                                       '20210304 Update
            typus1.SqlColNm = " B.GAI_KIN "
            typus1.SaveColNm = "GAI_KIN"
            typus1.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
            typus1.FormatStr = "#,##0.0000"
            typus1.SyosuKeta = 4
            gusrFK12_ColEdit.Add(typus1)
        End If

        typus1 = New FK12.gtypExpCol
        '入力値を保存
        typus1.JpnColNm = "備考１"                                                  '20210304 Update
        typus1.SqlColNm = "B.BIKOU "
        typus1.SaveColNm = "BIKOU"
        typus1.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typus1)

        typus1 = New FK12.gtypExpCol
        '入力値を保存
        typus1.JpnColNm = "備考２"                                             '20210304 Update
        typus1.SqlColNm = "B.BIKOU2 "
        typus1.SaveColNm = "BIKOU2"
        typus1.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typus1)

        typus1 = New FK12.gtypExpCol
        '入力値を保存
        typus1.JpnColNm = "マーク"                                                 '20210304 Update
        typus1.SqlColNm = "B.CHECK_MK "
        typus1.SaveColNm = "CHECK_MK"
        typus1.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typus1)

        typus1 = New FK12.gtypExpCol
        '入力値を保存
        typus1.JpnColNm = "受注No"                                              '20210304 Update
        typus1.SqlColNm = "B.JYU_NO "
        typus1.SaveColNm = "JYU_NO"
        typus1.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typus1)

        typus1 = New FK12.gtypExpCol
        '入力値を保存
        typus1.JpnColNm = "受注行No"                                              '20210304 Update
        ' The order number is taken from B.JYU_NO, but its line number is read through alias JB,
        ' with IsNull supplying an empty value when JB yields NULL.
        typus1.SqlColNm = "IsNull(JB.LINE_NO, '') AS JYU_LINE_NO"               '20210423 Update
        typus1.SaveColNm = "JYU_LINE_NO"
        typus1.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typus1)


        typus1 = New FK12.gtypExpCol
        '入力値を保存
        typus1.JpnColNm = "入力担当者コード"
        typus1.SqlColNm = "B.INPMAN "
        typus1.SaveColNm = "INPMAN"
        typus1.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typus1)

        ' Appends supplier classification code and name pairs interleaved, in the order CD1, NM1,
        ' CD2, NM2 and so on. For i = 3 the fragments are "SK.SIRSK_BNR_CD3 " and
        ' "IsNull(SKB3.SIRSK_BNR_NM,'') AS SIRSK_BNR_NM3 ", so the query must define aliases SKB1
        ' through SKB5.
        For i As Integer = 1 To 5
            typus1 = New FK12.gtypExpCol
            '入力値を保存
            typus1.JpnColNm = "仕入先分類コード" & i
            typus1.SqlColNm = "SK.SIRSK_BNR_CD" & i & " "
            typus1.SaveColNm = "SIRSK_BNR_CD" & i
            typus1.XlsDataType = FK12.enmExpExcelFormat.xlText
            gusrFK12_ColEdit.Add(typus1)

            typus1 = New FK12.gtypExpCol
            '入力値を保存
            typus1.JpnColNm = "仕入先分類略名" & i
            typus1.SqlColNm = "IsNull(SKB" & i & ".SIRSK_BNR_NM,'') AS SIRSK_BNR_NM" & i & " "
            typus1.SaveColNm = "SIRSK_BNR_NM" & i
            typus1.XlsDataType = FK12.enmExpExcelFormat.xlText
            gusrFK12_ColEdit.Add(typus1)
        Next

        ' Each supplier category is added only when its caption string is non-empty, and the
        ' caption is appended to the prefix "仕入先区分.". Each caption is checked on its own, so
        ' category 3 can appear even when category 2 is skipped.
        If gstrSIRSK_KBN1 <> "" Then
            typus1 = New FK12.gtypExpCol
            '入力値を保存
            typus1.JpnColNm = "仕入先区分." & gstrSIRSK_KBN1
            typus1.SqlColNm = "SK.SIRSK_KBN1 "
            typus1.SaveColNm = "SIRSK_KBN1"
            typus1.XlsDataType = FK12.enmExpExcelFormat.xlText
            gusrFK12_ColEdit.Add(typus1)
        End If
        If gstrSIRSK_KBN2 <> "" Then
            typus1 = New FK12.gtypExpCol
            '入力値を保存
            typus1.JpnColNm = "仕入先区分." & gstrSIRSK_KBN2
            typus1.SqlColNm = "SK.SIRSK_KBN2 "
            typus1.SaveColNm = "SIRSK_KBN2"
            typus1.XlsDataType = FK12.enmExpExcelFormat.xlText
            gusrFK12_ColEdit.Add(typus1)
        End If
        If gstrSIRSK_KBN3 <> "" Then
            typus1 = New FK12.gtypExpCol
            '入力値を保存
            typus1.JpnColNm = "仕入先区分." & gstrSIRSK_KBN3
            typus1.SqlColNm = "SK.SIRSK_KBN3 "
            typus1.SaveColNm = "SIRSK_KBN3"
            typus1.XlsDataType = FK12.enmExpExcelFormat.xlText
            gusrFK12_ColEdit.Add(typus1)
        End If
        If gstrSIRSK_KBN4 <> "" Then
            typus1 = New FK12.gtypExpCol
            '入力値を保存
            typus1.JpnColNm = "仕入先区分." & gstrSIRSK_KBN4
            typus1.SqlColNm = "SK.SIRSK_KBN4 "
            typus1.SaveColNm = "SIRSK_KBN4"
            typus1.XlsDataType = FK12.enmExpExcelFormat.xlText
            gusrFK12_ColEdit.Add(typus1)
        End If
        If gstrSIRSK_KBN5 <> "" Then
            typus1 = New FK12.gtypExpCol
            '入力値を保存
            typus1.JpnColNm = "仕入先区分." & gstrSIRSK_KBN5
            typus1.SqlColNm = "SK.SIRSK_KBN5 "
            typus1.SaveColNm = "SIRSK_KBN5"
            typus1.XlsDataType = FK12.enmExpExcelFormat.xlText
            gusrFK12_ColEdit.Add(typus1)
        End If

        If FK01.gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Ari Then
            typus1 = New FK12.gtypExpCol
            '入力値を保存
            typus1.JpnColNm = "国内・海外"                                                  '20210304 Update
            ' Added only when gunyGAIKOKU_RIYO equals Ari. SK.GAIKOKU_FL equal to 1 gives '海外';
            ' any other value, including NULL, gives '国内'.
            typus1.SqlColNm = "(CASE SK.GAIKOKU_FL WHEN 1 THEN '海外'" &
                                                  " ELSE '国内' END) AS GAIKOKU_FL_NM"
            typus1.SaveColNm = "GAIKOKU_FL_NM"
            typus1.XlsDataType = FK12.enmExpExcelFormat.xlText
            gusrFK12_ColEdit.Add(typus1)
        End If

        ' Appends six product classification pairs, code then name. The captions live in six
        ' separate fields, so Select Case picks the header for each i. The loop bound and the Case
        ' list must grow together, or a new index would keep an unset header.
        For i As Integer = 1 To 6
            typus1 = New FK12.gtypExpCol
            '入力値を保存
            Select Case i
                Case 1
                    typus1.JpnColNm = gstrHIN_BNR1 & "コード"
                Case 2
                    typus1.JpnColNm = gstrHIN_BNR2 & "コード"
                Case 3
                    typus1.JpnColNm = gstrHIN_BNR3 & "コード"
                Case 4
                    typus1.JpnColNm = gstrHIN_BNR4 & "コード"
                Case 5
                    typus1.JpnColNm = gstrHIN_BNR5 & "コード"
                Case 6
                    typus1.JpnColNm = gstrHIN_BNR6 & "コード"
            End Select
            ' The code is read from HN.HIN_BNR_CDn. For i = 2 the fragment is "HN.HIN_BNR_CD2 "
            ' with SaveColNm HIN_BNR_CD2.
            typus1.SqlColNm = "HN.HIN_BNR_CD" & i & " "
            typus1.SaveColNm = "HIN_BNR_CD" & i
            typus1.XlsDataType = FK12.enmExpExcelFormat.xlText
            gusrFK12_ColEdit.Add(typus1)

            typus1 = New FK12.gtypExpCol
            '入力値を保存
            Select Case i
                Case 1
                    typus1.JpnColNm = gstrHIN_BNR1 & "名"
                Case 2
                    typus1.JpnColNm = gstrHIN_BNR2 & "名"
                Case 3
                    typus1.JpnColNm = gstrHIN_BNR3 & "名"
                Case 4
                    typus1.JpnColNm = gstrHIN_BNR4 & "名"
                Case 5
                    typus1.JpnColNm = gstrHIN_BNR5 & "名"
                Case 6
                    typus1.JpnColNm = gstrHIN_BNR6 & "名"
            End Select
            ' Names come through aliases HNB1 to HNB6, so the query needs all six. IsNull turns a
            ' NULL name into an empty string.
            typus1.SqlColNm = "IsNull(HNB" & i & ".HIN_BNR_NM, '') AS HIN_BNR_NM" & i & " "
            typus1.SaveColNm = "HIN_BNR_NM" & i
            typus1.XlsDataType = FK12.enmExpExcelFormat.xlText
            gusrFK12_ColEdit.Add(typus1)
        Next

        '出力予定の商品区分
        If gstrHIN_KBN1 <> "" Then
            ' Product categories follow the same rule as supplier categories: a category is
            ' skipped when its caption is empty, and its header is "商品区分." followed by the
            ' caption. The value comes from HN.HIN_KBNn.
            typus1 = New FK12.gtypExpCol
            typus1.JpnColNm = "商品区分." & gstrHIN_KBN1
            typus1.SqlColNm = "HN.HIN_KBN1 "
            typus1.SaveColNm = "HIN_KBN1"
            typus1.XlsDataType = FK12.enmExpExcelFormat.xlText
            gusrFK12_ColEdit.Add(typus1)
        End If
        If gstrHIN_KBN2 <> "" Then
            typus1 = New FK12.gtypExpCol
            typus1.JpnColNm = "商品区分." & gstrHIN_KBN2
            typus1.SqlColNm = "HN.HIN_KBN2 "
            typus1.SaveColNm = "HIN_KBN2"
            typus1.XlsDataType = FK12.enmExpExcelFormat.xlText
            gusrFK12_ColEdit.Add(typus1)
        End If
        If gstrHIN_KBN3 <> "" Then
            typus1 = New FK12.gtypExpCol
            typus1.JpnColNm = "商品区分." & gstrHIN_KBN3
            typus1.SqlColNm = "HN.HIN_KBN3 "
            typus1.SaveColNm = "HIN_KBN3"
            typus1.XlsDataType = FK12.enmExpExcelFormat.xlText
            gusrFK12_ColEdit.Add(typus1)
        End If
        If gstrHIN_KBN4 <> "" Then
            typus1 = New FK12.gtypExpCol
            typus1.JpnColNm = "商品区分." & gstrHIN_KBN4
            typus1.SqlColNm = "HN.HIN_KBN4 "
            typus1.SaveColNm = "HIN_KBN4"
            typus1.XlsDataType = FK12.enmExpExcelFormat.xlText
            gusrFK12_ColEdit.Add(typus1)
        End If
        If gstrHIN_KBN5 <> "" Then
            typus1 = New FK12.gtypExpCol
            typus1.JpnColNm = "商品区分." & gstrHIN_KBN5
            typus1.SqlColNm = "HN.HIN_KBN5 "
            typus1.SaveColNm = "HIN_KBN5"
            typus1.XlsDataType = FK12.enmExpExcelFormat.xlText
            gusrFK12_ColEdit.Add(typus1)
        End If

        If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
            typus1 = New FK12.gtypExpCol
            typus1.JpnColNm = "倉庫区分名"                                               '20210304 Update
            ' SOUKO_KBN values 0, 1 and 2 map to '直送', '自社' and '預け'. Any other value or NULL
            ' gives an empty string. The AS name matches the raw column name, so the result column
            ' holds the text label, not the number.
            typus1.SqlColNm = "CASE SO.SOUKO_KBN " &                                 '20210312 Update
                              "WHEN 0 " &
                              "THEN '直送' " &
                              "WHEN 1 " &
                              "THEN '自社' " &
                              "WHEN 2 " &
                              "THEN '預け' " &
                              "ELSE '' " &
                              "END AS SOUKO_KBN "
            typus1.SaveColNm = "SOUKO_KBN"           '20210304 Update
            typus1.XlsDataType = FK12.enmExpExcelFormat.xlText
            gusrFK12_ColEdit.Add(typus1)
        End If

    End Sub

End Class
