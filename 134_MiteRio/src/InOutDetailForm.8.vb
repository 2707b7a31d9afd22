' Builds the list of column definitions for exporting in/out detail rows. Each entry pairs a
' Japanese caption with a SQL select-list fragment, a result column name, an Excel cell format
' and, for numeric columns, a display format string and decimal count. The result is left in the
' shared FK12.gusrFK12_ColEdit list rather than returned. The fragments refer to aliases such as
' H, B, HN, TN, SO_SYU, SO_NYU, SO_MEI and SO_IDO, so any query they are placed into must define
' those aliases. Several columns are derived by branching on DENKU_CD codes, and FK01 settings
' decide some captions, number formats and whether optional columns are added at all.
Option Strict Off
Option Explicit On

Partial Public Class InOutDetailForm
    Inherits FRM_COM01_001
    '訂正 20080827
#Region "データグリッド表示関連"
    '月計データ追加（エクスポート項目設定出現）00 2010/09/29
    Private Sub SubSetExportCol_Edit()

        ' Rebuilds FK12.gusrFK12_ColEdit from scratch on every call, so export columns
        ' appear in exactly the order of the Add calls below. Columns inside an If block exist
        ' only when their setting is on, so the positions of all later columns depend on those
        ' settings.
        Dim typExpCol As FK12.gtypExpCol

        ' The list is replaced with a new instance rather than cleared, so calling this twice
        ' never duplicates entries. Anything still holding a reference to the previous list keeps
        ' its old contents.
        FK12.gusrFK12_ColEdit = New List(Of FK12.gtypExpCol)

        '入出庫データNo
        typExpCol = New FK12.gtypExpCol
        ' Every entry follows the same pattern. JpnColNm holds the caption, SqlColNm the select
        ' expression, SaveColNm the result column name that the expression produces, and
        ' XlsDataType the Excel format. For a bare column such as H.DATA_NO, SaveColNm is the
        ' column name itself; for an expression it is the AS alias.
        typExpCol.JpnColNm = "入出庫データNo"
        typExpCol.SqlColNm = "H.DATA_NO "
        typExpCol.SaveColNm = "DATA_NO"
        typExpCol.XlsDataType = FK12.enmExpExcelFormat.xlText
        FK12.gusrFK12_ColEdit.Add(typExpCol)

        '伝票No
        typExpCol = New FK12.gtypExpCol
        typExpCol.JpnColNm = "伝票No"
        typExpCol.SqlColNm = "H.DEN_NO "
        typExpCol.SaveColNm = "DEN_NO"
        typExpCol.XlsDataType = FK12.enmExpExcelFormat.xlText
        FK12.gusrFK12_ColEdit.Add(typExpCol)

        '決算年月日
        typExpCol = New FK12.gtypExpCol
        typExpCol.JpnColNm = "決算年月日"
        typExpCol.SqlColNm = "H.SETL_YMD "
        typExpCol.SaveColNm = "SETL_YMD"
        ' SETL_YMD uses xl99ToDD, while the other date columns below use xlYmd, so this column
        ' goes through a different Excel conversion from the rest.
        typExpCol.XlsDataType = FK12.enmExpExcelFormat.xl99ToDD
        FK12.gusrFK12_ColEdit.Add(typExpCol)

        '月次締切日
        typExpCol = New FK12.gtypExpCol
        typExpCol.JpnColNm = "月次締切日"
        typExpCol.SqlColNm = "H.MON_SIMYMD "
        typExpCol.SaveColNm = "MON_SIMYMD"
        typExpCol.XlsDataType = FK12.enmExpExcelFormat.xlYmd
        FK12.gusrFK12_ColEdit.Add(typExpCol)

        '伝票日付
        typExpCol = New FK12.gtypExpCol
        typExpCol.JpnColNm = "伝票日付"
        typExpCol.SqlColNm = "H.DEN_YMD "
        typExpCol.SaveColNm = "DEN_YMD"
        typExpCol.XlsDataType = FK12.enmExpExcelFormat.xlYmd
        FK12.gusrFK12_ColEdit.Add(typExpCol)

        '出庫日
        typExpCol = New FK12.gtypExpCol
        typExpCol.JpnColNm = "出庫日"
        typExpCol.SqlColNm = "H.OUT_YMD "
        typExpCol.SaveColNm = "OUT_YMD"
        typExpCol.XlsDataType = FK12.enmExpExcelFormat.xlYmd
        FK12.gusrFK12_ColEdit.Add(typExpCol)

        '入庫日
        typExpCol = New FK12.gtypExpCol
        typExpCol.JpnColNm = "入庫日"
        typExpCol.SqlColNm = "H.IN_YMD "
        typExpCol.SaveColNm = "IN_YMD"
        typExpCol.XlsDataType = FK12.enmExpExcelFormat.xlYmd
        FK12.gusrFK12_ColEdit.Add(typExpCol)

        '処理区分
        typExpCol = New FK12.gtypExpCol
        typExpCol.JpnColNm = "処理区分"
        ' The CASE branches on the header-level H.DENKU_CD and maps codes 710 to 714 to fixed
        ' labels; any other code, for example '715', exports an empty string. This entry sets only
        ' the caption and SQL, so its other fields keep whatever defaults gtypExpCol has.
        typExpCol.SqlColNm = " CASE H.DENKU_CD " & _
                             "WHEN '710' THEN '倉庫間移動' " & _
                             "WHEN '711' THEN '入庫処理' " & _
                             "WHEN '712' THEN '出庫処理' " & _
                             "WHEN '713' THEN '棚卸処理' " & _
                             "WHEN '714' THEN '在庫振替' " & _
                             "ELSE '' " & _
                             "END AS SYORI_KBN_NM "
        FK12.gusrFK12_ColEdit.Add(typExpCol)

        '出庫倉庫コード
        typExpCol = New FK12.gtypExpCol
        typExpCol.JpnColNm = "出庫倉庫コード"
        ' For header code 714 the outgoing warehouse comes from the detail row, and only when that
        ' row's B.DENKU_CD is 712; other detail rows under a 714 header get ''. For example, a 714
        ' header with detail rows 711 and 712 exports '' on the 711 row and B.SOUKO_CD on the 712
        ' row. Every other header code uses H.SYUSOUKO_CD.
        typExpCol.SqlColNm = "CASE H.DENKU_CD " & _
                             "WHEN '714' THEN " & _
                             "CASE B.DENKU_CD " & _
                             "WHEN '712' THEN B.SOUKO_CD " & _
                             "ELSE '' " & _
                             "END " & _
                             "ELSE H.SYUSOUKO_CD " & _
                             "END AS SYUSOUKO_CD "
        typExpCol.SaveColNm = "SYUSOUKO_CD"
        typExpCol.XlsDataType = FK12.enmExpExcelFormat.xlText
        FK12.gusrFK12_ColEdit.Add(typExpCol)

        '出庫倉庫略名
        typExpCol = New FK12.gtypExpCol
        typExpCol.JpnColNm = "出庫倉庫略名"
        ' This follows the same branching as the code column above. Under a 714 header the name
        ' comes from SO_MEI; otherwise it comes from SO_SYU. ISNULL turns a missing name into a
        ' single space, while the non-712 branch gives an empty string, so the two kinds of blank
        ' are not identical in the export.
        typExpCol.SqlColNm = "CASE H.DENKU_CD " & _
                             "WHEN '714' THEN " & _
                             "CASE B.DENKU_CD " & _
                             "WHEN '712' THEN ISNULL(SO_MEI.SOUKO_RM,' ') " & _
                             "ELSE '' " & _
                             "END " & _
                             "ELSE ISNULL(SO_SYU.SOUKO_RM,' ') " & _
                             "END AS SYUSOUKO_RM "
        typExpCol.SaveColNm = "SYUSOUKO_RM"
        typExpCol.XlsDataType = FK12.enmExpExcelFormat.xlText
        FK12.gusrFK12_ColEdit.Add(typExpCol)

        '入庫倉庫コード
        typExpCol = New FK12.gtypExpCol
        typExpCol.JpnColNm = "入庫倉庫コード"
        ' This mirrors the outgoing warehouse code but keys on detail code 711. Under a 714
        ' header, a 711 detail row yields B.SOUKO_CD and a 712 row yields ''; other header codes
        ' use H.NYUSOUKO_CD.
        typExpCol.SqlColNm = "CASE H.DENKU_CD " & _
                             "WHEN '714' THEN " & _
                             "CASE B.DENKU_CD " & _
                             "WHEN '711' THEN B.SOUKO_CD " & _
                             "ELSE '' " & _
                             "END " & _
                             "ELSE H.NYUSOUKO_CD " & _
                             "END AS NYUSOUKO_CD "
        typExpCol.SaveColNm = "NYUSOUKO_CD"
        typExpCol.XlsDataType = FK12.enmExpExcelFormat.xlText
        FK12.gusrFK12_ColEdit.Add(typExpCol)

        '入庫倉庫略名
        typExpCol = New FK12.gtypExpCol
        typExpCol.JpnColNm = "入庫倉庫略名"
        ' This is the name counterpart of the incoming code. It reads SO_MEI for 711 rows under a
        ' 714 header and SO_NYU for other headers, with a single space when the name is NULL.
        typExpCol.SqlColNm = "CASE H.DENKU_CD " & _
                             "WHEN '714' THEN " & _
                             "CASE B.DENKU_CD " & _
                             "WHEN '711' THEN ISNULL(SO_MEI.SOUKO_RM,' ') " & _
                             "ELSE '' " & _
                             "END " & _
                             "ELSE ISNULL(SO_NYU.SOUKO_RM,' ') " & _
                             "END AS NYUSOUKO_RM "
        typExpCol.SaveColNm = "NYUSOUKO_RM"
        typExpCol.XlsDataType = FK12.enmExpExcelFormat.xlText
        FK12.gusrFK12_ColEdit.Add(typExpCol)

        '移動中倉庫コード
        typExpCol = New FK12.gtypExpCol
        typExpCol.JpnColNm = "移動中倉庫コード"
        typExpCol.SqlColNm = "H.IDOSOUKO_CD "
        typExpCol.SaveColNm = "IDOSOUKO_CD"
        typExpCol.XlsDataType = FK12.enmExpExcelFormat.xlText
        FK12.gusrFK12_ColEdit.Add(typExpCol)

        '移動中倉庫略名
        typExpCol = New FK12.gtypExpCol
        typExpCol.JpnColNm = "移動中倉庫略名"
        ' Unlike the other name columns, this one has no IsNull wrapper, so whatever
        ' SO_IDO.SOUKO_RM yields, NULL included, reaches the export unchanged.
        typExpCol.SqlColNm = "SO_IDO.SOUKO_RM AS IDOSOUKO_RM " '2017.05.25 ハードコーディングされていた移動中倉庫略名を手打ちした
        typExpCol.SaveColNm = "IDOSOUKO_RM"
        typExpCol.XlsDataType = FK12.enmExpExcelFormat.xlText
        FK12.gusrFK12_ColEdit.Add(typExpCol)

        '営業担当コード
        typExpCol = New FK12.gtypExpCol
        typExpCol.JpnColNm = "営業担当コード"
        typExpCol.SqlColNm = "H.TAN_CD "
        typExpCol.SaveColNm = "TAN_CD"
        typExpCol.XlsDataType = FK12.enmExpExcelFormat.xlText
        FK12.gusrFK12_ColEdit.Add(typExpCol)

        '担当略名
        typExpCol = New FK12.gtypExpCol
        typExpCol.JpnColNm = "担当略名"
        ' IsNull replaces a missing name with '', and the AS alias restores the column name TAN_RM
        ' that SaveColNm expects. BUKA_RM, JIGYOU_RM and HIN_BNR_NM1 to HIN_BNR_NM6 follow the
        ' same pattern.
        typExpCol.SqlColNm = "IsNull(TN.TAN_RM, '') AS TAN_RM "
        typExpCol.SaveColNm = "TAN_RM"
        typExpCol.XlsDataType = FK12.enmExpExcelFormat.xlText
        FK12.gusrFK12_ColEdit.Add(typExpCol)

        '部課コード
        typExpCol = New FK12.gtypExpCol
        typExpCol.JpnColNm = "部課コード"
        typExpCol.SqlColNm = "H.BUKA_CD "
        typExpCol.SaveColNm = "BUKA_CD"
        typExpCol.XlsDataType = FK12.enmExpExcelFormat.xlText
        FK12.gusrFK12_ColEdit.Add(typExpCol)

        '部課略名
        typExpCol = New FK12.gtypExpCol
        typExpCol.JpnColNm = "部課略名"
        typExpCol.SqlColNm = "IsNull(BK.BUKA_RM, '') AS BUKA_RM "
        typExpCol.SaveColNm = "BUKA_RM"
        typExpCol.XlsDataType = FK12.enmExpExcelFormat.xlText
        FK12.gusrFK12_ColEdit.Add(typExpCol)

        '事業所コード
        typExpCol = New FK12.gtypExpCol
        typExpCol.JpnColNm = "事業所コード"
        typExpCol.SqlColNm = "H.JIGYOU_CD "
        typExpCol.SaveColNm = "JIGYOU_CD"
        typExpCol.XlsDataType = FK12.enmExpExcelFormat.xlText
        FK12.gusrFK12_ColEdit.Add(typExpCol)

        '事業所略名
        typExpCol = New FK12.gtypExpCol
        typExpCol.JpnColNm = "事業所略名"
        typExpCol.SqlColNm = "IsNull(JG.JIGYOU_RM, '') AS JIGYOU_RM "
        typExpCol.SaveColNm = "JIGYOU_RM"
        typExpCol.XlsDataType = FK12.enmExpExcelFormat.xlText
        FK12.gusrFK12_ColEdit.Add(typExpCol)

        '摘要コード
        typExpCol = New FK12.gtypExpCol
        typExpCol.JpnColNm = "摘要コード"
        typExpCol.SqlColNm = "H.TEKI_CD "
        typExpCol.SaveColNm = "TEKI_CD"
        typExpCol.XlsDataType = FK12.enmExpExcelFormat.xlText
        FK12.gusrFK12_ColEdit.Add(typExpCol)

        '摘要１
        typExpCol = New FK12.gtypExpCol
        typExpCol.JpnColNm = "摘要1"
        typExpCol.SqlColNm = "H.TEKI_NM1 "
        typExpCol.SaveColNm = "TEKI_NM1"
        typExpCol.XlsDataType = FK12.enmExpExcelFormat.xlText
        FK12.gusrFK12_ColEdit.Add(typExpCol)

        '摘要２
        typExpCol = New FK12.gtypExpCol
        typExpCol.JpnColNm = "摘要2"
        typExpCol.SqlColNm = "H.TEKI_NM2 "
        typExpCol.SaveColNm = "TEKI_NM2"
        typExpCol.XlsDataType = FK12.enmExpExcelFormat.xlText
        FK12.gusrFK12_ColEdit.Add(typExpCol)

        '明細行No
        typExpCol = New FK12.gtypExpCol
        typExpCol.JpnColNm = "明細行No"
        typExpCol.SqlColNm = "B.LINE_NO "
        typExpCol.SaveColNm = "LINE_NO"
        ' LINE_NO is exported as xlGeneral rather than text, so Excel treats it as a number,
        ' unlike the code columns around it.
        typExpCol.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
        FK12.gusrFK12_ColEdit.Add(typExpCol)

        '伝区
        typExpCol = New FK12.gtypExpCol
        typExpCol.JpnColNm = "伝区"
        ' This is the detail row's own code. The warehouse branches under 714 and the quantity and
        ' weight CASEs below test this B.DENKU_CD, while the processing label above tests the
        ' header's H.DENKU_CD.
        typExpCol.SqlColNm = "B.DENKU_CD "
        typExpCol.SaveColNm = "DENKU_CD"
        typExpCol.XlsDataType = FK12.enmExpExcelFormat.xlText
        FK12.gusrFK12_ColEdit.Add(typExpCol)

        '伝区略称
        typExpCol = New FK12.gtypExpCol
        typExpCol.JpnColNm = "伝区略称"
        typExpCol.SqlColNm = "DN.DENKU_RM "
        typExpCol.SaveColNm = "DENKU_RM"
        typExpCol.XlsDataType = FK12.enmExpExcelFormat.xlText
        FK12.gusrFK12_ColEdit.Add(typExpCol)

        '商品コード
        typExpCol = New FK12.gtypExpCol
        typExpCol.JpnColNm = "商品コード"
        typExpCol.SqlColNm = "B.HIN_CD "
        typExpCol.SaveColNm = "HIN_CD"
        typExpCol.XlsDataType = FK12.enmExpExcelFormat.xlText
        FK12.gusrFK12_ColEdit.Add(typExpCol)

        '品名
        typExpCol = New FK12.gtypExpCol
        typExpCol.JpnColNm = "品名"
        typExpCol.SqlColNm = "B.HIN_NM1 "
        typExpCol.SaveColNm = "HIN_NM1"
        typExpCol.XlsDataType = FK12.enmExpExcelFormat.xlText
        FK12.gusrFK12_ColEdit.Add(typExpCol)

        '規格
        typExpCol = New FK12.gtypExpCol
        ' The caption comes from FK01.gstrKIKAKU_TITLE rather than a literal, so the export header
        ' follows that setting.
        typExpCol.JpnColNm = FK01.gstrKIKAKU_TITLE
        typExpCol.SqlColNm = "B.KIKAKU "
        typExpCol.SaveColNm = "KIKAKU"
        typExpCol.XlsDataType = FK12.enmExpExcelFormat.xlText
        FK12.gusrFK12_ColEdit.Add(typExpCol)

        'LotNo
        typExpCol = New FK12.gtypExpCol
        typExpCol.JpnColNm = "LotNo"
        typExpCol.SqlColNm = "B.LOT_NO "
        typExpCol.SaveColNm = "LOT_NO"
        typExpCol.XlsDataType = FK12.enmExpExcelFormat.xlText
        FK12.gusrFK12_ColEdit.Add(typExpCol)

        'Lot連番追加 2008.12.19
        typExpCol = New FK12.gtypExpCol
        typExpCol.JpnColNm = "Lot連番"
        ' A lot sequence of 0 exports as blank, and any other value is converted to text of up to
        ' 12 characters; for example, 3 becomes '3'. Because of the conversion, the column is
        ' typed xlText so blanks and numbers share one type.
        typExpCol.SqlColNm = "(CASE B.LOT_RENBAN WHEN 0 THEN '' ELSE CONVERT(VARCHAR(12), B.LOT_RENBAN) END) AS LOT_RENBAN "
        typExpCol.SaveColNm = "LOT_RENBAN"
        typExpCol.XlsDataType = FK12.enmExpExcelFormat.xlText
        FK12.gusrFK12_ColEdit.Add(typExpCol)

        '品番分類1コード
        typExpCol = New FK12.gtypExpCol
        ' The captions for the six category code/name pairs are built from FK01.gstrHIN_BNR1 to 6
        ' plus a fixed suffix; if the setting were "Group", the captions would be "Groupコード" and
        ' "Group名". Unlike the product-category columns further down, these twelve entries are
        ' always added, even when a setting is empty.
        typExpCol.JpnColNm = FK01.gstrHIN_BNR1 & "コード"
        typExpCol.SqlColNm = "HN.HIN_BNR_CD1 "
        typExpCol.SaveColNm = "HIN_BNR_CD1"
        typExpCol.XlsDataType = FK12.enmExpExcelFormat.xlText
        FK12.gusrFK12_ColEdit.Add(typExpCol)

        '品番分類1名
        typExpCol = New FK12.gtypExpCol
        typExpCol.JpnColNm = FK01.gstrHIN_BNR1 & "名"
        typExpCol.SqlColNm = "IsNull(HNB1.HIN_BNR_NM, '') AS HIN_BNR_NM1 "
        typExpCol.SaveColNm = "HIN_BNR_NM1"
        typExpCol.XlsDataType = FK12.enmExpExcelFormat.xlText
        FK12.gusrFK12_ColEdit.Add(typExpCol)

        '品番分類2コード
        typExpCol = New FK12.gtypExpCol
        typExpCol.JpnColNm = FK01.gstrHIN_BNR2 & "コード"
        typExpCol.SqlColNm = "HN.HIN_BNR_CD2 "
        typExpCol.SaveColNm = "HIN_BNR_CD2"
        typExpCol.XlsDataType = FK12.enmExpExcelFormat.xlText
        FK12.gusrFK12_ColEdit.Add(typExpCol)

        '品番分類2名
        typExpCol = New FK12.gtypExpCol
        typExpCol.JpnColNm = FK01.gstrHIN_BNR2 & "名"
        typExpCol.SqlColNm = "IsNull(HNB2.HIN_BNR_NM, '') AS HIN_BNR_NM2 "
        typExpCol.SaveColNm = "HIN_BNR_NM2"
        typExpCol.XlsDataType = FK12.enmExpExcelFormat.xlText
        FK12.gusrFK12_ColEdit.Add(typExpCol)

        '品番分類3コード
        typExpCol = New FK12.gtypExpCol
        typExpCol.JpnColNm = FK01.gstrHIN_BNR3 & "コード"
        typExpCol.SqlColNm = "HN.HIN_BNR_CD3 "
        typExpCol.SaveColNm = "HIN_BNR_CD3"
        typExpCol.XlsDataType = FK12.enmExpExcelFormat.xlText
        FK12.gusrFK12_ColEdit.Add(typExpCol)

        '品番分類3名
        typExpCol = New FK12.gtypExpCol
        typExpCol.JpnColNm = FK01.gstrHIN_BNR3 & "名"
        typExpCol.SqlColNm = "IsNull(HNB3.HIN_BNR_NM, '') AS HIN_BNR_NM3 "
        typExpCol.SaveColNm = "HIN_BNR_NM3"
        typExpCol.XlsDataType = FK12.enmExpExcelFormat.xlText
        FK12.gusrFK12_ColEdit.Add(typExpCol)

        '品番分類4コード
        typExpCol = New FK12.gtypExpCol
        typExpCol.JpnColNm = FK01.gstrHIN_BNR4 & "コード"
        typExpCol.SqlColNm = "HN.HIN_BNR_CD4 "
        typExpCol.SaveColNm = "HIN_BNR_CD4"
        typExpCol.XlsDataType = FK12.enmExpExcelFormat.xlText
        FK12.gusrFK12_ColEdit.Add(typExpCol)

        '品番分類4名
        typExpCol = New FK12.gtypExpCol
        typExpCol.JpnColNm = FK01.gstrHIN_BNR4 & "名"
        typExpCol.SqlColNm = "IsNull(HNB4.HIN_BNR_NM, '') AS HIN_BNR_NM4 "
        typExpCol.SaveColNm = "HIN_BNR_NM4"
        typExpCol.XlsDataType = FK12.enmExpExcelFormat.xlText
        FK12.gusrFK12_ColEdit.Add(typExpCol)

        '品番分類5コード
        typExpCol = New FK12.gtypExpCol
        typExpCol.JpnColNm = FK01.gstrHIN_BNR5 & "コード"
        typExpCol.SqlColNm = "HN.HIN_BNR_CD5 "
        typExpCol.SaveColNm = "HIN_BNR_CD5"
        typExpCol.XlsDataType = FK12.enmExpExcelFormat.xlText
        FK12.gusrFK12_ColEdit.Add(typExpCol)

        '品番分類5名
        typExpCol = New FK12.gtypExpCol
        typExpCol.JpnColNm = FK01.gstrHIN_BNR5 & "名"
        typExpCol.SqlColNm = "IsNull(HNB5.HIN_BNR_NM, '') AS HIN_BNR_NM5 "
        typExpCol.SaveColNm = "HIN_BNR_NM5"
        typExpCol.XlsDataType = FK12.enmExpExcelFormat.xlText
        FK12.gusrFK12_ColEdit.Add(typExpCol)

        '品番分類6コード
        typExpCol = New FK12.gtypExpCol
        typExpCol.JpnColNm = FK01.gstrHIN_BNR6 & "コード"
        typExpCol.SqlColNm = "HN.HIN_BNR_CD6 "
        typExpCol.SaveColNm = "HIN_BNR_CD6"
        typExpCol.XlsDataType = FK12.enmExpExcelFormat.xlText
        FK12.gusrFK12_ColEdit.Add(typExpCol)

        '品番分類6名
        typExpCol = New FK12.gtypExpCol
        typExpCol.JpnColNm = FK01.gstrHIN_BNR6 & "名"
        typExpCol.SqlColNm = "IsNull(HNB6.HIN_BNR_NM, '') AS HIN_BNR_NM6 "
        typExpCol.SaveColNm = "HIN_BNR_NM6"
        typExpCol.XlsDataType = FK12.enmExpExcelFormat.xlText
        FK12.gusrFK12_ColEdit.Add(typExpCol)

        '賞味期限
        typExpCol = New FK12.gtypExpCol
        typExpCol.JpnColNm = "賞味期限"
        typExpCol.SqlColNm = "B.SELL_BY_YMD "
        typExpCol.SaveColNm = "SELL_BY_YMD"
        typExpCol.XlsDataType = FK12.enmExpExcelFormat.xlYmd
        FK12.gusrFK12_ColEdit.Add(typExpCol)

        '2017.01.25 原単価区分名追加
        '原単価区分名
        typExpCol = New FK12.gtypExpCol
        typExpCol.JpnColNm = "原単価区分名"
        ' Rows whose item code is exactly 'ZEIKIN' export '' here, and all others export
        ' B.G_TANKA_FL. The alias follows the expression without AS, which is still a valid column
        ' alias. This fragment has no trailing space, unlike most others.
        typExpCol.SqlColNm = " CASE B.HIN_CD WHEN 'ZEIKIN' THEN '' ELSE B.G_TANKA_FL END G_TANKA_FL"
        typExpCol.SaveColNm = "G_TANKA_FL"
        typExpCol.XlsDataType = FK12.enmExpExcelFormat.xlText
        FK12.gusrFK12_ColEdit.Add(typExpCol)


        '入数
        If FK01.gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Ari Then
            '-----入数
            typExpCol = New FK12.gtypExpCol
            typExpCol.JpnColNm = "入数"
            typExpCol.SqlColNm = "B.IRI_SUR "
            typExpCol.SaveColNm = "IRI_SUR"
            typExpCol.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
            typExpCol.FormatStr = "#,##0"
            typExpCol.SyosuKeta = 0
            FK12.gusrFK12_ColEdit.Add(typExpCol)
            '-----ケース数
            typExpCol = New FK12.gtypExpCol
            typExpCol.JpnColNm = "ケース"
            typExpCol.SqlColNm = "B.CASE_SUR "
            typExpCol.SaveColNm = "CASE_SUR"
            typExpCol.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
            typExpCol.FormatStr = "#,##0"
            typExpCol.SyosuKeta = 0
            FK12.gusrFK12_ColEdit.Add(typExpCol)
        End If

        '数量（出庫）
        typExpCol = New FK12.gtypExpCol
        typExpCol.JpnColNm = "出庫_数量"     'Edit 2017.02.07 小数表示桁対応
        ' Outgoing quantity is NULL for detail code 711 and B.SUR for every other code. Together
        ' with the incoming column below, which takes SUR only for 710 and 711, a 710 row appears
        ' on both sides, a 711 row only as incoming, and a 712 row only as outgoing. For example,
        ' a 710 row with SUR 5 exports SUR_SYU 5 and SUR_NYU 5.
        typExpCol.SqlColNm = "(CASE B.DENKU_CD " & _
                              "WHEN '711' THEN Null " & _
                              "ELSE B.SUR " & _
                              "END) AS SUR_SYU "
        typExpCol.SaveColNm = "SUR_SYU"
        typExpCol.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
        ' Both the format string and the decimal count are read from FK01 quantity settings rather
        ' than fixed here, so the displayed precision follows configuration.
        typExpCol.FormatStr = FK01.gstrFmtSurSyosuDisp
        typExpCol.SyosuKeta = FK01.gKetaSUR_SYOSU_DISP '2017.02.07 数量小数桁対応
        FK12.gusrFK12_ColEdit.Add(typExpCol)

        '重量（出庫）
        typExpCol = New FK12.gtypExpCol
        typExpCol.JpnColNm = "出庫_重量"     'Edit 2017.02.07 小数表示桁対応
        ' Weight uses the same split as quantity, applied to B.JUR: NULL for 711, otherwise the
        ' row's weight. The format and decimals come from the FK01 weight settings.
        typExpCol.SqlColNm = "(CASE B.DENKU_CD " & _
                              "WHEN '711' THEN Null " & _
                              "ELSE B.JUR " & _
                              "END) AS JUR_SYU "
        typExpCol.SaveColNm = "JUR_SYU"
        typExpCol.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
        typExpCol.FormatStr = FK01.gstrFmtJurSyosuDisp
        typExpCol.SyosuKeta = FK01.gKetaJUR_SYOSU_DISP '2017.02.07 数量小数桁対応
        FK12.gusrFK12_ColEdit.Add(typExpCol)

        '数量（入庫）
        typExpCol = New FK12.gtypExpCol
        typExpCol.JpnColNm = "入庫_数量"     'Edit 2017.02.07 小数表示桁対応
        ' Incoming quantity takes B.SUR only for codes 710 and 711, and any other code yields
        ' NULL. For example, a 712 or 714 detail row leaves this column empty.
        typExpCol.SqlColNm = "(CASE B.DENKU_CD " & _
                             "WHEN '710' THEN B.SUR " & _
                             "WHEN '711' THEN B.SUR " & _
                             "ELSE Null " & _
                             "END) AS SUR_NYU "
        typExpCol.SaveColNm = "SUR_NYU"
        typExpCol.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
        typExpCol.FormatStr = FK01.gstrFmtSurSyosuDisp
        typExpCol.SyosuKeta = FK01.gKetaSUR_SYOSU_DISP '2017.02.07 数量小数桁対応
        FK12.gusrFK12_ColEdit.Add(typExpCol)

        '重量（入庫）
        typExpCol = New FK12.gtypExpCol
        typExpCol.JpnColNm = "入庫_重量"     'Edit 2017.02.07 小数表示桁対応
        ' The weight counterpart of the incoming quantity takes B.JUR for 710 and 711, and NULL
        ' otherwise.
        typExpCol.SqlColNm = "(CASE B.DENKU_CD " & _
                             "WHEN '710' THEN B.JUR " & _
                             "WHEN '711' THEN B.JUR " & _
                             "ELSE Null " & _
                             "END) AS JUR_NYU "
        typExpCol.SaveColNm = "JUR_NYU"
        typExpCol.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
        typExpCol.FormatStr = FK01.gstrFmtJurSyosuDisp
        typExpCol.SyosuKeta = FK01.gKetaJUR_SYOSU_DISP '2017.02.07 数量小数桁対応
        FK12.gusrFK12_ColEdit.Add(typExpCol)

        '単位名
        typExpCol = New FK12.gtypExpCol
        typExpCol.JpnColNm = "単位名"
        typExpCol.SqlColNm = "B.TANI_NM "
        typExpCol.SaveColNm = "TANI_NM"
        typExpCol.XlsDataType = FK12.enmExpExcelFormat.xlText
        FK12.gusrFK12_ColEdit.Add(typExpCol)

        '単価
        typExpCol = New FK12.gtypExpCol  'Edit 2017.02.07 小数表示桁対応
        typExpCol.JpnColNm = "単価"
        typExpCol.SqlColNm = "B.TANKA "
        typExpCol.SaveColNm = "TANKA"
        typExpCol.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
        ' The unit price format and decimal count come from FK01 price settings, which are
        ' separate from the quantity and weight settings.
        typExpCol.FormatStr = FK01.gstrFmtTankaSyosuDisp
        typExpCol.SyosuKeta = FK01.gKetaTANKA_SYOSU_DISP
        FK12.gusrFK12_ColEdit.Add(typExpCol)

        '金額
        typExpCol = New FK12.gtypExpCol
        typExpCol.JpnColNm = "金額"
        ' KIN and ZEIOFF use a fixed "#,##0" and set no SyosuKeta, so that field keeps the type's
        ' default. The quantity and price columns, by contrast, take their decimals from FK01.
        typExpCol.SqlColNm = " B.KIN "
        typExpCol.SaveColNm = "KIN"
        typExpCol.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
        typExpCol.FormatStr = "#,##0"
        FK12.gusrFK12_ColEdit.Add(typExpCol)

        '税抜金額
        typExpCol = New FK12.gtypExpCol   '2017.01.11 Ins Start
        typExpCol.JpnColNm = "税抜金額"
        typExpCol.SqlColNm = " B.ZEIOFF "
        typExpCol.SaveColNm = "ZEIOFF"
        typExpCol.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
        typExpCol.FormatStr = "#,##0"
        FK12.gusrFK12_ColEdit.Add(typExpCol)  '2017.01.11 Ins End

        '備考１
        typExpCol = New FK12.gtypExpCol
        typExpCol.JpnColNm = "備考１"
        typExpCol.SqlColNm = "B.BIKOU "
        typExpCol.SaveColNm = "BIKOU"
        typExpCol.XlsDataType = FK12.enmExpExcelFormat.xlText
        FK12.gusrFK12_ColEdit.Add(typExpCol)

        '備考２
        typExpCol = New FK12.gtypExpCol
        typExpCol.JpnColNm = "備考２"
        typExpCol.SqlColNm = "B.BIKOU2 "
        typExpCol.SaveColNm = "BIKOU2"
        typExpCol.XlsDataType = FK12.enmExpExcelFormat.xlText
        FK12.gusrFK12_ColEdit.Add(typExpCol)

        'マーク
        typExpCol = New FK12.gtypExpCol
        typExpCol.JpnColNm = "マーク"
        typExpCol.SqlColNm = "B.CHECK_MK "
        typExpCol.SaveColNm = "CHECK_MK"
        typExpCol.XlsDataType = FK12.enmExpExcelFormat.xlText
        FK12.gusrFK12_ColEdit.Add(typExpCol)

        '入力担当者コード
        typExpCol = New FK12.gtypExpCol
        typExpCol.JpnColNm = "入力担当者コード"
        typExpCol.SqlColNm = "B.INPMAN "
        typExpCol.SaveColNm = "INPMAN"
        typExpCol.XlsDataType = FK12.enmExpExcelFormat.xlText
        FK12.gusrFK12_ColEdit.Add(typExpCol)

        '商品区分追加 2010.04.26
        '商品区分1
        If FK01.gstrHIN_KBN1 <> "" Then
            typExpCol = New FK12.gtypExpCol
            typExpCol.JpnColNm = "商品区分." & FK01.gstrHIN_KBN1
            typExpCol.SqlColNm = "HN.HIN_KBN1 "
            typExpCol.SaveColNm = "HIN_KBN1"
            typExpCol.XlsDataType = FK12.enmExpExcelFormat.xlText
            FK12.gusrFK12_ColEdit.Add(typExpCol)
        End If

        '商品区分2
        If FK01.gstrHIN_KBN2 <> "" Then
            typExpCol = New FK12.gtypExpCol
            typExpCol.JpnColNm = "商品区分." & FK01.gstrHIN_KBN2
            typExpCol.SqlColNm = "HN.HIN_KBN2 "
            typExpCol.SaveColNm = "HIN_KBN2"
            typExpCol.XlsDataType = FK12.enmExpExcelFormat.xlText
            FK12.gusrFK12_ColEdit.Add(typExpCol)
        End If

        '商品区分3
        If FK01.gstrHIN_KBN3 <> "" Then
            typExpCol = New FK12.gtypExpCol
            typExpCol.JpnColNm = "商品区分." & FK01.gstrHIN_KBN3
            typExpCol.SqlColNm = "HN.HIN_KBN3 "
            typExpCol.SaveColNm = "HIN_KBN3"
            typExpCol.XlsDataType = FK12.enmExpExcelFormat.xlText
            FK12.gusrFK12_ColEdit.Add(typExpCol)
        End If

        '商品区分4
        If FK01.gstrHIN_KBN4 <> "" Then
            typExpCol = New FK12.gtypExpCol
            typExpCol.JpnColNm = "商品区分." & FK01.gstrHIN_KBN4
            typExpCol.SqlColNm = "HN.HIN_KBN4 "
            typExpCol.SaveColNm = "HIN_KBN4"
            typExpCol.XlsDataType = FK12.enmExpExcelFormat.xlText
            FK12.gusrFK12_ColEdit.Add(typExpCol)
        End If

        '商品区分5
        If FK01.gstrHIN_KBN5 <> "" Then
            typExpCol = New FK12.gtypExpCol
            typExpCol.JpnColNm = "商品区分." & FK01.gstrHIN_KBN5
            typExpCol.SqlColNm = "HN.HIN_KBN5 "
            typExpCol.SaveColNm = "HIN_KBN5"
            typExpCol.XlsDataType = FK12.enmExpExcelFormat.xlText
            FK12.gusrFK12_ColEdit.Add(typExpCol)
        End If

        '出庫倉庫区分 2012.08.27
        typExpCol = New FK12.gtypExpCol
        typExpCol.JpnColNm = "出庫倉庫区分名"
        ' SOUKO_KBN values 0, 1 and 2 map to fixed labels, and anything else, including NULL,
        ' falls to ELSE and exports ''. The value is read from SO_SYU even for 714 headers, whose
        ' outgoing warehouse code above comes from the detail row instead.
        typExpCol.SqlColNm = "CASE SO_SYU.SOUKO_KBN " & _
                   "WHEN 0 THEN '直送' " & _
                   "WHEN 1 THEN '自社' " & _
                   "WHEN 2 THEN '預け' " & _
                   "ELSE '' " & _
                   "END AS SYU_SOUKO_KBN "
        typExpCol.SaveColNm = "SYU_SOUKO_KBN"
        typExpCol.XlsDataType = FK12.enmExpExcelFormat.xlText
        FK12.gusrFK12_ColEdit.Add(typExpCol)
        '入庫倉庫区分
        typExpCol = New FK12.gtypExpCol
        typExpCol.JpnColNm = "入庫倉庫区分名"
        ' This is the incoming counterpart. It applies the same 0/1/2 mapping to SO_NYU.SOUKO_KBN,
        ' with '' for any other value or NULL.
        typExpCol.SqlColNm = "CASE SO_NYU.SOUKO_KBN " & _
                   "WHEN 0 THEN '直送' " & _
                   "WHEN 1 THEN '自社' " & _
                   "WHEN 2 THEN '預け' " & _
                   "ELSE '' " & _
                   "END AS NYU_SOUKO_KBN "
        typExpCol.SaveColNm = "NYU_SOUKO_KBN"
        typExpCol.XlsDataType = FK12.enmExpExcelFormat.xlText
        FK12.gusrFK12_ColEdit.Add(typExpCol)

    End Sub

#End Region
End Class
