' Builds the list of columns for exporting production data to Excel, with the finished-product
' fields (alias H) followed by the material detail fields (alias B). Each entry pairs a Japanese
' header title with a SQL SELECT-list expression, the result column name it is saved under and an
' Excel format; numeric entries also carry a display format and a decimal-digit count.
' SubSetExportCol_Edit assigns a new list to the shared FK12.gusrFK12_ColEdit on every call, so
' code that reads the list afterwards sees only the entries from the latest call. Entries are
' appended in the fixed order below. Some entries depend on FK01 and FKDef settings, so the number
' of columns varies with configuration.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports VBReport.Report
Imports VBReport.Report.ReportEventArgs
Imports VBReport.Report.ReportEnumerations

Partial Public Class ProductionDetailForm
    Inherits FRM_COM01_001

#Region "画面初期化"

    ''' <summary>
    ''' SubSetExportCol_Edit
    ''' </summary>
    ''' <remarks>Excel出力カラム設定（明細カラム）</remarks>
    Private Sub SubSetExportCol_Edit()

        'Excel出力カラム設定
        FK12.gusrFK12_ColEdit = New List(Of FK12.gtypExpCol)
        ' The list was just replaced, so entries from an earlier call are dropped. Each block
        ' assigns a New instance before setting fields, so no two Add calls receive the same
        ' object. Fields a block does not set, such as FormatStr and SyosuKeta on text columns,
        ' keep the type's default values.
        Dim typExp As FK12.gtypExpCol

        '-- 生産データNo
        typExp = New FK12.gtypExpCol
        ' JpnColNm is the Excel header text, SqlColNm is the SELECT-list expression, and SaveColNm
        ' is the name of the column that expression yields; for example, H.DATA_NO yields DATA_NO.
        typExp.JpnColNm = "生産データNo"                'ヘッダタイトル
        ' The expressions refer to the table aliases H, B, KanHN, KanSO, TN, BK, JG, DN, SO, HN
        ' and KanHNB1 to KanHNB6. They resolve only inside a query that defines those aliases, so
        ' renaming an alias there means editing every string here that uses it.
        typExp.SqlColNm = "H.DATA_NO "                  'SELECT文の編集
        typExp.SaveColNm = "DATA_NO"                    'データベース保存名称
        ' Codes, names and lot values use xlText, quantities and prices use xlGeneral, and most
        ' dates use xlYmd. Numeric entries also set FormatStr, and all of them except the amounts
        ' set SyosuKeta.
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText 'Excelデータ属性
        FK12.gusrFK12_ColEdit.Add(typExp)

        '-- 生産伝票No
        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "生産伝票No"                  'ヘッダタイトル
        typExp.SqlColNm = "H.DEN_NO "                   'SELECT文の編集
        typExp.SaveColNm = "DEN_NO"                     'データベース保存名称
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText 'Excelデータ属性
        FK12.gusrFK12_ColEdit.Add(typExp)

        '-- 完成品コード
        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "完成品コード"                'ヘッダタイトル
        typExp.SqlColNm = "H.KANSEIHIN_CD "             'SELECT文の編集
        typExp.SaveColNm = "KANSEIHIN_CD"               'データベース保存名称
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText 'Excelデータ属性
        FK12.gusrFK12_ColEdit.Add(typExp)

        '-- 完成品略名
        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "完成品略名"                  'ヘッダタイトル
        ' KanHN is the item alias for the finished product. The material side uses the separate
        ' alias HN (for JUR_TANI_NM and HIN_KBN1 to HIN_KBN5), so the finished-product name is
        ' renamed with a KAN_ prefix.
        typExp.SqlColNm = "KanHN.HIN_RM AS KAN_HIN_RM " 'SELECT文の編集
        typExp.SaveColNm = "KAN_HIN_RM"                 'データベース保存名称
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText 'Excelデータ属性
        FK12.gusrFK12_ColEdit.Add(typExp)

        '-- 完成品倉庫コード
        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "完成品倉庫コード"            'ヘッダタイトル
        ' The H and B sides both have SOUKO_CD, LOT_NO, LOT_RENBAN, SUR, JUR, TANKA, KIN and
        ' BIKOU. The H values are therefore aliased with a KAN_ prefix, which keeps the result set
        ' from holding two columns of the same name that SaveColNm could not tell apart.
        typExp.SqlColNm = "H.SOUKO_CD AS KAN_SOUKO_CD " 'SELECT文の編集
        typExp.SaveColNm = "KAN_SOUKO_CD"               'データベース保存名称
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText 'Excelデータ属性
        FK12.gusrFK12_ColEdit.Add(typExp)

        '-- 完成品倉庫略名
        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "完成品倉庫略名"              'ヘッダタイトル
        ' IsNull returns '' in place of NULL, so a missing warehouse name is exported as an empty
        ' string instead of NULL.
        typExp.SqlColNm = "IsNull(KanSO.SOUKO_RM,'') AS KAN_SOUKO_RM "     'SELECT文の編集
        typExp.SaveColNm = "KAN_SOUKO_RM"               'データベース保存名称
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText 'Excelデータ属性
        FK12.gusrFK12_ColEdit.Add(typExp)

        '-- 完成品LotNo
        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "完成品LotNo"                 'ヘッダタイトル
        typExp.SqlColNm = "H.LOT_NO AS KAN_LOT_NO "     'SELECT文の編集
        typExp.SaveColNm = "KAN_LOT_NO"                 'データベース保存名称
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText 'Excelデータ属性
        FK12.gusrFK12_ColEdit.Add(typExp)

        '-- 完成品Lot連番
        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "完成品Lot連番"                 'ヘッダタイトル
        ' A lot sequence of 0 is exported as blank, and any other value is exported as its digits:
        ' 0 gives '' and 7 gives '7'. CONVERT is needed because integer outranks VARCHAR in SQL
        ' Server type precedence; without it the CASE would turn '' back into the integer 0. The
        ' result is therefore text, which matches xlText.
        typExp.SqlColNm = "(CASE H.LOT_RENBAN WHEN 0 THEN '' ELSE CONVERT(VARCHAR(12), H.LOT_RENBAN) END) AS KAN_LOT_RENBAN "     'SELECT文の編集
        typExp.SaveColNm = "KAN_LOT_RENBAN"                 'データベース保存名称
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText 'Excelデータ属性
        FK12.gusrFK12_ColEdit.Add(typExp)

        '-- 完成品賞味期限
        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "完成品賞味期限"                'ヘッダタイトル
        typExp.SqlColNm = "H.SELL_BY_YMD "              'SELECT文の編集
        typExp.SaveColNm = "SELL_BY_YMD_FS"              'データベース保存名称
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlYmd 'Excelデータ属性
        FK12.gusrFK12_ColEdit.Add(typExp)

        '-- 数量
        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "数量"                     'ヘッダタイトル
        typExp.SqlColNm = "H.SUR AS KAN_SUR "                       'SELECT文の編集
        typExp.SaveColNm = "KAN_SUR"                        'データベース保存名称
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlGeneral 'Excelデータ属性
        ' Quantities take their display format and decimal digits from FK01 settings instead of a
        ' fixed pattern. Changing those settings changes KAN_SUR, KOUSEI_SUR and SUR together.
        typExp.FormatStr = FK01.gstrFmtSurSyosuDisp         '編集コード
        typExp.SyosuKeta = FK01.gKetaSUR_SYOSU_DISP
        FK12.gusrFK12_ColEdit.Add(typExp)

        '-- 重量
        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "重量"                     'ヘッダタイトル
        typExp.SqlColNm = "H.JUR AS KAN_JUR "                       'SELECT文の編集
        typExp.SaveColNm = "KAN_JUR"                        'データベース保存名称
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlGeneral 'Excelデータ属性
        ' Weight has its own FK01 format and digit settings, which the detail JUR column below
        ' shares.
        typExp.FormatStr = FK01.gstrFmtJurSyosuDisp         '編集コード
        typExp.SyosuKeta = FK01.gKetaJUR_SYOSU_DISP
        FK12.gusrFK12_ColEdit.Add(typExp)

        '-- 受入単価
        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "受入単価"                     'ヘッダタイトル
        typExp.SqlColNm = "H.TANKA AS KAN_TANKA "      'SELECT文の編集
        typExp.SaveColNm = "KAN_TANKA"                        'データベース保存名称
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlGeneral 'Excelデータ属性
        ' The receipt price uses the FK01 price settings, which the detail issue price TANKA below
        ' also uses.
        typExp.FormatStr = FK01.gstrFmtTankaSyosuDisp               '編集コード
        typExp.SyosuKeta = FK01.gKetaTANKA_SYOSU_DISP
        FK12.gusrFK12_ColEdit.Add(typExp)

        '-- 受入金額
        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "受入金額"                        'ヘッダタイトル
        typExp.SqlColNm = " H.KIN AS KAN_KIN " 'SELECT文の編集
        typExp.SaveColNm = "KAN_KIN"                        'データベース保存名称
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlGeneral 'Excelデータ属性
        ' Amounts use the fixed pattern #,##0 and set no SyosuKeta, so Excel shows them as whole
        ' numbers with thousands separators. For example, 1234567 shows as 1,234,567 and 1234.5
        ' shows as 1,235.
        typExp.FormatStr = "#,##0"                          '編集コード
        FK12.gusrFK12_ColEdit.Add(typExp)

        '-- 決算年月日
        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "決算年月日"                   'ヘッダタイトル
        typExp.SqlColNm = "H.SETL_YMD "                 'SELECT文の編集
        typExp.SaveColNm = "SETL_YMD"                   'データベース保存名称
        ' The settlement date is the only entry given xl99ToDD. The expiry, slip, issue and
        ' receipt dates use xlYmd.
        typExp.XlsDataType = FK12.enmExpExcelFormat.xl99ToDD 'Excelデータ属性
        FK12.gusrFK12_ColEdit.Add(typExp)

        '-- 伝票日付
        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "伝票日付"                   'ヘッダタイトル
        typExp.SqlColNm = "H.DEN_YMD "                 'SELECT文の編集
        typExp.SaveColNm = "DEN_YMD"                   'データベース保存名称
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlYmd   'Excelデータ属性
        FK12.gusrFK12_ColEdit.Add(typExp)

        '-- 出庫日
        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "出庫日"                   'ヘッダタイトル
        typExp.SqlColNm = "H.START_YMD "                 'SELECT文の編集
        typExp.SaveColNm = "START_YMD"                   'データベース保存名称
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlYmd   'Excelデータ属性
        FK12.gusrFK12_ColEdit.Add(typExp)

        '-- 入庫日
        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "入庫日"                   'ヘッダタイトル
        typExp.SqlColNm = "H.END_YMD "                 'SELECT文の編集
        typExp.SaveColNm = "END_YMD"                   'データベース保存名称
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlYmd   'Excelデータ属性
        FK12.gusrFK12_ColEdit.Add(typExp)

        '-- 伝票担当コード
        typExp = New FK12.gtypExpCol
        ' Code and name pairs follow one pattern: the code comes straight from H and the
        ' abbreviated name comes from a joined alias (TN, BK, JG) wrapped in IsNull. A NULL name
        ' therefore becomes '', while a NULL code stays NULL.
        typExp.JpnColNm = "伝票担当コード"              'ヘッダタイトル
        typExp.SqlColNm = "H.TAN_CD "                   'SELECT文の編集
        typExp.SaveColNm = "TAN_CD"                     'データベース保存名称
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText 'Excelデータ属性
        FK12.gusrFK12_ColEdit.Add(typExp)

        '-- 担当略名
        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "担当略名"                    'ヘッダタイトル
        typExp.SqlColNm = "IsNull(TN.TAN_RM, '') AS TAN_RM "    'SELECT文の編集
        typExp.SaveColNm = "TAN_RM"                     'データベース保存名称
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText 'Excelデータ属性
        FK12.gusrFK12_ColEdit.Add(typExp)

        '-- 部課コード
        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "部課コード"                  'ヘッダタイトル
        typExp.SqlColNm = "H.BUKA_CD "                  'SELECT文の編集
        typExp.SaveColNm = "BUKA_CD"                    'データベース保存名称
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText 'Excelデータ属性
        FK12.gusrFK12_ColEdit.Add(typExp)

        '-- 部課略名
        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "部課略名"                    'ヘッダタイトル
        typExp.SqlColNm = "IsNull(BK.BUKA_RM, '') AS BUKA_RM " 'SELECT文の編集
        typExp.SaveColNm = "BUKA_RM"                    'データベース保存名称
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText 'Excelデータ属性
        FK12.gusrFK12_ColEdit.Add(typExp)

        '-- 事業所コード
        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "事業所コード"                 'ヘッダタイトル
        typExp.SqlColNm = "H.JIGYOU_CD "                 'SELECT文の編集
        typExp.SaveColNm = "JIGYOU_CD"                   'データベース保存名称
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText 'Excelデータ属性
        FK12.gusrFK12_ColEdit.Add(typExp)

        '-- 事業所略名
        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "事業所略名"                  'ヘッダタイトル
        typExp.SqlColNm = "IsNull(JG.JIGYOU_RM, '') AS JIGYOU_RM " 'SELECT文の編集
        typExp.SaveColNm = "JIGYOU_RM"                  'データベース保存名称
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText 'Excelデータ属性
        FK12.gusrFK12_ColEdit.Add(typExp)

        '-- メモ
        typExp = New FK12.gtypExpCol
        ' MEMO exists only on the H side here, so it keeps its plain name. BIKOU appears on both
        ' sides and is renamed to KAN_BIKOU below.
        typExp.JpnColNm = "メモ"                     'ヘッダタイトル
        typExp.SqlColNm = "H.MEMO "                 'SELECT文の編集
        typExp.SaveColNm = "MEMO"                       'データベース保存名称
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText 'Excelデータ属性
        FK12.gusrFK12_ColEdit.Add(typExp)

        '-- 備考
        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "備考"                     'ヘッダタイトル
        typExp.SqlColNm = "H.BIKOU AS KAN_BIKOU "       'SELECT文の編集
        typExp.SaveColNm = "KAN_BIKOU"                  'データベース保存名称
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText 'Excelデータ属性
        FK12.gusrFK12_ColEdit.Add(typExp)

        '-- 完成品_addNo1
        typExp = New FK12.gtypExpCol
        ' The title is built from a configurable classification name. If FK01.gstrHIN_BNR1 is X,
        ' this column is titled 完成品_Xコード and the next one 完成品_X名. The six pairs are added whether
        ' or not the name is empty, unlike the HIN_KBN entries at the end.
        typExp.JpnColNm = "完成品_" & FK01.gstrHIN_BNR1 & "コード" 'ヘッダタイトル
        typExp.SqlColNm = "KanHN.HIN_BNR_CD1 AS KAN_HIN_BNR_CD1 "          'SELECT文の編集
        typExp.SaveColNm = "KAN_HIN_BNR_CD1"            'データベース保存名称
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText 'Excelデータ属性
        FK12.gusrFK12_ColEdit.Add(typExp)

        '-- 完成品_addNo1名称
        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "完成品_" & FK01.gstrHIN_BNR1 & "名"
        ' The code comes from KanHN, while the name comes from a separate alias for each slot
        ' (KanHNB1 for slot 1) wrapped in IsNull, so a NULL name is exported as ''.
        typExp.SqlColNm = "IsNull(KanHNB1.HIN_BNR_NM, '') AS KAN_HIN_BNR_NM1 " 'SELECT文の編集
        typExp.SaveColNm = "KAN_HIN_BNR_NM1"            'データベース保存名称
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText 'Excelデータ属性
        FK12.gusrFK12_ColEdit.Add(typExp)

        '-- 完成品_addNo2
        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "完成品_" & FK01.gstrHIN_BNR2 & "コード" 'ヘッダタイトル
        ' Slots 2 to 6 repeat slot 1 with the digit changed in four places: the column, its AS
        ' alias, the KanHNBn alias and SaveColNm. All four must change together when a slot is
        ' added or renumbered.
        typExp.SqlColNm = "KanHN.HIN_BNR_CD2 AS KAN_HIN_BNR_CD2"          'SELECT文の編集
        typExp.SaveColNm = "KAN_HIN_BNR_CD2"            'データベース保存名称
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText 'Excelデータ属性
        FK12.gusrFK12_ColEdit.Add(typExp)

        '-- 完成品_addNo2名称
        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "完成品_" & FK01.gstrHIN_BNR2 & "名"
        typExp.SqlColNm = "IsNull(KanHNB2.HIN_BNR_NM, '') AS KAN_HIN_BNR_NM2 " 'SELECT文の編集
        typExp.SaveColNm = "KAN_HIN_BNR_NM2"            'データベース保存名称
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText 'Excelデータ属性
        FK12.gusrFK12_ColEdit.Add(typExp)

        '-- 完成品_addNo3
        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "完成品_" & FK01.gstrHIN_BNR3 & "コード" 'ヘッダタイトル
        typExp.SqlColNm = "KanHN.HIN_BNR_CD3 AS KAN_HIN_BNR_CD3"          'SELECT文の編集
        typExp.SaveColNm = "KAN_HIN_BNR_CD3"            'データベース保存名称
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText 'Excelデータ属性
        FK12.gusrFK12_ColEdit.Add(typExp)

        '-- 完成品_addNo3名称
        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "完成品_" & FK01.gstrHIN_BNR3 & "名"
        typExp.SqlColNm = "IsNull(KanHNB3.HIN_BNR_NM, '') AS KAN_HIN_BNR_NM3 " 'SELECT文の編集
        typExp.SaveColNm = "KAN_HIN_BNR_NM3"            'データベース保存名称
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText 'Excelデータ属性
        FK12.gusrFK12_ColEdit.Add(typExp)

        '-- 完成品_addNo4
        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "完成品_" & FK01.gstrHIN_BNR4 & "コード" 'ヘッダタイトル
        typExp.SqlColNm = "KanHN.HIN_BNR_CD4 AS KAN_HIN_BNR_CD4"          'SELECT文の編集
        typExp.SaveColNm = "KAN_HIN_BNR_CD4"            'データベース保存名称
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText 'Excelデータ属性
        FK12.gusrFK12_ColEdit.Add(typExp)

        '-- 完成品_addNo4名称
        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "完成品_" & FK01.gstrHIN_BNR4 & "名"
        typExp.SqlColNm = "IsNull(KanHNB4.HIN_BNR_NM, '') AS KAN_HIN_BNR_NM4 " 'SELECT文の編集
        typExp.SaveColNm = "KAN_HIN_BNR_NM4"            'データベース保存名称
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText 'Excelデータ属性
        FK12.gusrFK12_ColEdit.Add(typExp)

        '-- 完成品_addNo5
        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "完成品_" & FK01.gstrHIN_BNR5 & "コード" 'ヘッダタイトル
        typExp.SqlColNm = "KanHN.HIN_BNR_CD5 AS KAN_HIN_BNR_CD5"          'SELECT文の編集
        typExp.SaveColNm = "KAN_HIN_BNR_CD5"            'データベース保存名称
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText 'Excelデータ属性
        FK12.gusrFK12_ColEdit.Add(typExp)

        '-- 完成品_addNo5名称
        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "完成品_" & FK01.gstrHIN_BNR5 & "名"
        typExp.SqlColNm = "IsNull(KanHNB5.HIN_BNR_NM, '') AS KAN_HIN_BNR_NM5 " 'SELECT文の編集
        typExp.SaveColNm = "KAN_HIN_BNR_NM5"            'データベース保存名称
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText 'Excelデータ属性
        FK12.gusrFK12_ColEdit.Add(typExp)

        '-- 完成品_addNo6
        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "完成品_" & FK01.gstrHIN_BNR6 & "コード" 'ヘッダタイトル
        typExp.SqlColNm = "KanHN.HIN_BNR_CD6 AS KAN_HIN_BNR_CD6"          'SELECT文の編集
        typExp.SaveColNm = "KAN_HIN_BNR_CD6"            'データベース保存名称
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText 'Excelデータ属性
        FK12.gusrFK12_ColEdit.Add(typExp)

        '-- 完成品_addNo6名称
        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "完成品_" & FK01.gstrHIN_BNR6 & "名"
        typExp.SqlColNm = "IsNull(KanHNB6.HIN_BNR_NM, '') AS KAN_HIN_BNR_NM6 " 'SELECT文の編集
        typExp.SaveColNm = "KAN_HIN_BNR_NM6"            'データベース保存名称
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText 'Excelデータ属性
        FK12.gusrFK12_ColEdit.Add(typExp)

        '-- 明細行No
        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "明細行No"                 'ヘッダタイトル
        ' Detail fields start here. LINE_NO is numeric with xlGeneral but no FormatStr, so it gets
        ' no custom display pattern.
        typExp.SqlColNm = "B.LINE_NO "                  'SELECT文の編集
        typExp.SaveColNm = "LINE_NO"                    'データベース保存名称
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlGeneral 'Excelデータ属性
        FK12.gusrFK12_ColEdit.Add(typExp)

        '-- 伝区
        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "伝区"                     'ヘッダタイトル
        typExp.SqlColNm = "B.DENKU_CD AS DENKU_CD "      'SELECT文の編集
        typExp.SaveColNm = "DENKU_CD"                   'データベース保存名称
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText 'Excelデータ属性
        FK12.gusrFK12_ColEdit.Add(typExp)

        '-- 伝区略称
        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "伝区略称"                    'ヘッダタイトル
        ' DN.DENKU_RM has no IsNull around it, so a NULL value passes through as NULL.
        typExp.SqlColNm = "DN.DENKU_RM "                'SELECT文の編集
        typExp.SaveColNm = "DENKU_RM"                   'データベース保存名称
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText 'Excelデータ属性
        FK12.gusrFK12_ColEdit.Add(typExp)

        '-- 倉庫コード
        If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
            typExp = New FK12.gtypExpCol
            typExp.JpnColNm = "倉庫コード"                  'ヘッダタイトル
            typExp.SqlColNm = "B.SOUKO_CD "                 'SELECT文の編集
            typExp.SaveColNm = "SOUKO_CD"                   'データベース保存名称
            typExp.XlsDataType = FK12.enmExpExcelFormat.xlText 'Excelデータ属性
            FK12.gusrFK12_ColEdit.Add(typExp)

            '-- 倉庫略名
            typExp = New FK12.gtypExpCol
            typExp.JpnColNm = "倉庫略名"                    'ヘッダタイトル
            typExp.SqlColNm = "IsNull(SO.SOUKO_RM, '') AS SOUKO_RM " 'SELECT文の編集
            typExp.SaveColNm = "SOUKO_RM"                   'データベース保存名称
            typExp.XlsDataType = FK12.enmExpExcelFormat.xlText 'Excelデータ属性
            FK12.gusrFK12_ColEdit.Add(typExp)
        End If

        '-- 材料コード
        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "材料コード"                  'ヘッダタイトル
        typExp.SqlColNm = "B.HIN_CD "                   'SELECT文の編集
        typExp.SaveColNm = "HIN_CD"                     'データベース保存名称
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText 'Excelデータ属性
        FK12.gusrFK12_ColEdit.Add(typExp)

        '-- 材料品名
        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "材料品名"                    'ヘッダタイトル
        ' The material name and specification are read from the detail row itself (B.HIN_NM1,
        ' B.KIKAKU) rather than from the HN item alias.
        typExp.SqlColNm = "B.HIN_NM1 "                  'SELECT文の編集
        typExp.SaveColNm = "HIN_NM1"                    'データベース保存名称
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText 'Excelデータ属性
        FK12.gusrFK12_ColEdit.Add(typExp)

        '-- 材料規格
        typExp = New FK12.gtypExpCol
        ' The title is 材料 followed by the configured label; if FK01.gstrKIKAKU_TITLE is Y, the
        ' header reads 材料Y.
        typExp.JpnColNm = "材料" & FK01.gstrKIKAKU_TITLE   'ヘッダタイトル
        typExp.SqlColNm = "B.KIKAKU "                   'SELECT文の編集
        typExp.SaveColNm = "KIKAKU"                     'データベース保存名称
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText 'Excelデータ属性
        FK12.gusrFK12_ColEdit.Add(typExp)

        '-- 材料LotNo
        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "材料LotNo"                   'ヘッダタイトル
        typExp.SqlColNm = "B.LOT_NO "                   'SELECT文の編集
        typExp.SaveColNm = "LOT_NO"                     'データベース保存名称
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText 'Excelデータ属性
        FK12.gusrFK12_ColEdit.Add(typExp)

        '-- 材料Lot連番
        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "材料Lot連番"                 'ヘッダタイトル
        ' This follows the same 0-to-blank rule as the finished-product lot sequence: LOT_RENBAN 0
        ' gives '' and 12 gives '12'.
        typExp.SqlColNm = "(CASE B.LOT_RENBAN WHEN 0 THEN '' ELSE CONVERT(VARCHAR(12), B.LOT_RENBAN) END) AS LOT_RENBAN "     'SELECT文の編集
        typExp.SaveColNm = "LOT_RENBAN"                 'データベース保存名称
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText 'Excelデータ属性
        FK12.gusrFK12_ColEdit.Add(typExp)

        '-- 材料賞味期限
        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "材料賞味期限"                 'ヘッダタイトル
        typExp.SqlColNm = "B.SELL_BY_YMD "              'SELECT文の編集
        typExp.SaveColNm = "SELL_BY_YMD"                'データベース保存名称
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlYmd 'Excelデータ属性
        FK12.gusrFK12_ColEdit.Add(typExp)

        '-- 原単価区分名
        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "原単価区分名"                 'ヘッダタイトル
        ' Rows whose B.HIN_CD is exactly 'ZEIKIN' export an empty G_TANKA_FL, and every other row
        ' exports the stored flag. A NULL HIN_CD does not match the WHEN branch, so it takes the
        ' ELSE branch. The alias follows END without AS, which SQL Server accepts, and it equals
        ' SaveColNm.
        typExp.SqlColNm = " CASE B.HIN_CD WHEN 'ZEIKIN' THEN '' ELSE B.G_TANKA_FL END G_TANKA_FL"     'SELECT文の編集
        typExp.SaveColNm = "G_TANKA_FL"                  'データベース保存名称
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText 'Excelデータ属性
        FK12.gusrFK12_ColEdit.Add(typExp)

        '-- 構成数量
        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "構成数量"                     'ヘッダタイトル
        typExp.SqlColNm = "B.KOUSEI_SUR "                       'SELECT文の編集
        typExp.SaveColNm = "KOUSEI_SUR"                        'データベース保存名称
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlGeneral 'Excelデータ属性
        typExp.FormatStr = FK01.gstrFmtSurSyosuDisp         '編集コード
        typExp.SyosuKeta = FK01.gKetaSUR_SYOSU_DISP
        FK12.gusrFK12_ColEdit.Add(typExp)

        '-- 所要数量
        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "所要数量"                     'ヘッダタイトル
        typExp.SqlColNm = "B.SUR "                       'SELECT文の編集
        typExp.SaveColNm = "SUR"                        'データベース保存名称
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlGeneral 'Excelデータ属性
        typExp.FormatStr = FK01.gstrFmtSurSyosuDisp         '編集コード
        typExp.SyosuKeta = FK01.gKetaSUR_SYOSU_DISP
        FK12.gusrFK12_ColEdit.Add(typExp)

        '-- 単位名
        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "単位名"                     'ヘッダタイトル
        ' The quantity unit comes from the detail row (B.TANI_NM), while the weight unit two
        ' entries later comes from the item alias HN.
        typExp.SqlColNm = "B.TANI_NM "                       'SELECT文の編集
        typExp.SaveColNm = "TANI_NM"                       'データベース保存名称
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText 'Excelデータ属性
        FK12.gusrFK12_ColEdit.Add(typExp)


        '-- 所要重量
        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "所要重量"                     'ヘッダタイトル
        typExp.SqlColNm = "B.JUR "                       'SELECT文の編集
        typExp.SaveColNm = "JUR"                        'データベース保存名称
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlGeneral 'Excelデータ属性
        typExp.FormatStr = FK01.gstrFmtJurSyosuDisp         '編集コード
        typExp.SyosuKeta = FK01.gKetaJUR_SYOSU_DISP
        FK12.gusrFK12_ColEdit.Add(typExp)

        '-- 重量単位名
        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "重量単位名"                     'ヘッダタイトル
        typExp.SqlColNm = "HN.JUR_TANI_NM "                       'SELECT文の編集
        typExp.SaveColNm = "JUR_TANI_NM"                        'データベース保存名称
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText 'Excelデータ属性
        FK12.gusrFK12_ColEdit.Add(typExp)

        '-- 払出単価
        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "払出単価"                     'ヘッダタイトル
        ' The issue price shares the FK01 price format and digits with the finished-product
        ' receipt price KAN_TANKA.
        typExp.SqlColNm = "B.TANKA "                       'SELECT文の編集
        typExp.SaveColNm = "TANKA"                        'データベース保存名称
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlGeneral 'Excelデータ属性
        typExp.FormatStr = FK01.gstrFmtTankaSyosuDisp         '編集コード
        typExp.SyosuKeta = FK01.gKetaTANKA_SYOSU_DISP
        FK12.gusrFK12_ColEdit.Add(typExp)

        '-- 払出金額
        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "払出金額"                    'ヘッダタイトル
        ' The issue amount uses the same fixed #,##0 pattern as KAN_KIN, without SyosuKeta.
        typExp.SqlColNm = " B.KIN " 'SELECT文の編集
        typExp.SaveColNm = "KIN"                        'データベース保存名称
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlGeneral 'Excelデータ属性
        typExp.FormatStr = "#,##0"                          '編集コード
        FK12.gusrFK12_ColEdit.Add(typExp)

        '-- 材料備考１
        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "材料備考１"                   'ヘッダタイトル
        typExp.SqlColNm = "B.BIKOU "                    'SELECT文の編集
        typExp.SaveColNm = "BIKOU"                      'データベース保存名称
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText 'Excelデータ属性
        FK12.gusrFK12_ColEdit.Add(typExp)

        '-- 材料備考２
        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "材料備考２"                   'ヘッダタイトル
        typExp.SqlColNm = "B.BIKOU2 "                   'SELECT文の編集
        typExp.SaveColNm = "BIKOU2"                     'データベース保存名称
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText 'Excelデータ属性
        FK12.gusrFK12_ColEdit.Add(typExp)

        '-- マーク
        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "マーク"                     'ヘッダタイトル
        typExp.SqlColNm = "B.CHECK_MK "                 'SELECT文の編集
        typExp.SaveColNm = "CHECK_MK"                   'データベース保存名称
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText 'Excelデータ属性
        FK12.gusrFK12_ColEdit.Add(typExp)

        '-- 入力担当者コード
        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "入力担当者コード"            'ヘッダタイトル
        ' Only the input staff code is exported; no name lookup is added for it.
        typExp.SqlColNm = "B.INPMAN "                   'SELECT文の編集
        typExp.SaveColNm = "INPMAN"                     'データベース保存名称
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText 'Excelデータ属性
        FK12.gusrFK12_ColEdit.Add(typExp)

        ' Each item category column is added only when its FK01 name is non-empty, and the five
        ' checks are independent. If only gstrHIN_KBN2 and gstrHIN_KBN4 are set, exactly HIN_KBN2
        ' and HIN_KBN4 are appended, titled 材料_商品区分. followed by each name. A Nothing name
        ' compares equal to "" in VB, so it also skips its column.
        If FK01.gstrHIN_KBN1 <> "" Then
            typExp = New FK12.gtypExpCol
            typExp.JpnColNm = "材料_商品区分." & FK01.gstrHIN_KBN1            'ヘッダタイトル
            typExp.SqlColNm = "HN.HIN_KBN1 "                                                'SELECT文の編集
            typExp.SaveColNm = "HIN_KBN1"                                                  'データベース保存名称
            typExp.XlsDataType = FK12.enmExpExcelFormat.xlText                            'Excelデータ属性
            FK12.gusrFK12_ColEdit.Add(typExp)
        End If

        If FK01.gstrHIN_KBN2 <> "" Then
            typExp = New FK12.gtypExpCol
            typExp.JpnColNm = "材料_商品区分." & FK01.gstrHIN_KBN2            'ヘッダタイトル
            typExp.SqlColNm = "HN.HIN_KBN2 "                                                'SELECT文の編集
            typExp.SaveColNm = "HIN_KBN2"                                                  'データベース保存名称
            typExp.XlsDataType = FK12.enmExpExcelFormat.xlText                            'Excelデータ属性
            FK12.gusrFK12_ColEdit.Add(typExp)
        End If

        If FK01.gstrHIN_KBN3 <> "" Then
            typExp = New FK12.gtypExpCol
            typExp.JpnColNm = "材料_商品区分." & FK01.gstrHIN_KBN3            'ヘッダタイトル
            typExp.SqlColNm = "HN.HIN_KBN3 "                                                'SELECT文の編集
            typExp.SaveColNm = "HIN_KBN3"                                                  'データベース保存名称
            typExp.XlsDataType = FK12.enmExpExcelFormat.xlText                            'Excelデータ属性
            FK12.gusrFK12_ColEdit.Add(typExp)
        End If

        If FK01.gstrHIN_KBN4 <> "" Then
            typExp = New FK12.gtypExpCol
            typExp.JpnColNm = "材料_商品区分." & FK01.gstrHIN_KBN4            'ヘッダタイトル
            typExp.SqlColNm = "HN.HIN_KBN4 "                                                'SELECT文の編集
            typExp.SaveColNm = "HIN_KBN4"                                                  'データベース保存名称
            typExp.XlsDataType = FK12.enmExpExcelFormat.xlText                            'Excelデータ属性
            FK12.gusrFK12_ColEdit.Add(typExp)
        End If

        ' The category entries are the last ones added, so whenever they are present they follow
        ' INPMAN in slot order from 1 to 5.
        If FK01.gstrHIN_KBN5 <> "" Then
            typExp = New FK12.gtypExpCol
            typExp.JpnColNm = "材料_商品区分." & FK01.gstrHIN_KBN5            'ヘッダタイトル
            typExp.SqlColNm = "HN.HIN_KBN5 "                                                'SELECT文の編集
            typExp.SaveColNm = "HIN_KBN5"                                                  'データベース保存名称
            typExp.XlsDataType = FK12.enmExpExcelFormat.xlText                            'Excelデータ属性
            FK12.gusrFK12_ColEdit.Add(typExp)
        End If

    End Sub

#End Region

End Class
