' Defines the columns for the pivot-style production-detail export, writes a selected column set
' to a one-sheet workbook, and handles saving grid column widths, input tooltips and the
' extraction-condition dropdown. SubSetExportCol_Pivt rebuilds the shared list gusrFK12_ColPivt,
' one entry per output field. Export_ExcelDirect walks gusrFK12_ColSelect against the first table
' of a DataSet and uses the m_frmSyori progress form for counting and cancelling. Picking a new
' condition through cboJoken saves the current grid widths to the program's ini file, then clears
' the grid and resets the screen mode.
Option Strict Off
Option Explicit On

Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports System.Reflection
Imports System.Data.SqlClient
Imports FarPoint.CalcEngine
Imports VBReport.Shared
Imports OfficeOpenXml

Partial Public Class ProductionDetailForm
    Inherits FRM_COM01_001
    '------------------------------------------------------------------------
    '機能　　　：　生産明細表画面
    '------------------------------------------------------------------------

#Region "       ***** プライベート変数 *****"
#End Region

#Region "       ***** プライベート関数 *****"
#End Region

#Region "【EXCEL】ピボットテーブル用データ成形用の処理"
#Region "---------------------------------------------------------"
    'DataBase活用型 ピボットテーブル作成用の定義とデータ（ｷｬｯｼｭﾚｺｰﾄﾞ）
    'ピボットテーブル作成用の定義とデータ-----------------------------------------------------------Start
    Private Sub SubSetExportCol_Pivt()
        'DataBase活用型 ピボットテーブル作成用定義
        '    [エクセル出力列定義]
        '　　開発者による最低限実装作業：
        '    　①出力項目ごとに以下の定義指定
        '    　　JpnColNm  ：日本語列名                           
        '    　　SQLColNM  ：SQLのカラム指定式
        '    　　SaveColNm ：キャッシュ作成時のフィールド名
        '    　　XLsDataType :EXCEL出力セルフォーマット

        gusrFK12_ColPivt = New List(Of FK12.gtypExpCol)


        '-----------------生産データNo----------------

        Dim wtypCol As FK12.gtypExpCol
        ' A fresh gtypExpCol is created for every block. The order of the Add calls fixes the
        ' column order of the pivot data, so moving a block moves its column.
        wtypCol = New FK12.gtypExpCol
        wtypCol.JpnColNm = "生産データNo"
        wtypCol.SqlColNm = "H.DATA_NO "
        wtypCol.SaveColNm = "DATA_NO"
        wtypCol.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColPivt.Add(wtypCol)

        '-----------------生産伝票No--------------------
        wtypCol = New FK12.gtypExpCol
        wtypCol.JpnColNm = "生産伝票No"
        wtypCol.SqlColNm = "H.DEN_NO "
        wtypCol.SaveColNm = "DEN_NO"
        wtypCol.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColPivt.Add(wtypCol)

        '-----------------完成品コード・完成品略名-------------
        wtypCol = New FK12.gtypExpCol
        wtypCol.JpnColNm = "完成品コード・完成品略名"
        ' Joins the finished-product code and its short name with a space, so one text field shows
        ' both. KanHN is the item lookup for the finished product, while HN further down is the
        ' one for the material lines.
        wtypCol.SqlColNm = "(H.KANSEIHIN_CD + ' ' + KanHN.HIN_RM) AS KANSEIHIN_CD_RM "
        wtypCol.SaveColNm = "KANSEIHIN_CD_RM"
        wtypCol.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColPivt.Add(wtypCol)

        '-----------------完成品LotNo----------------
        wtypCol = New FK12.gtypExpCol
        wtypCol.JpnColNm = "完成品LotNo"
        wtypCol.SqlColNm = "H.LOT_NO AS KAN_LOT_NO "
        wtypCol.SaveColNm = "KAN_LOT_NO"
        wtypCol.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColPivt.Add(wtypCol)

        '-----------------完成品Lot連番----------------
        wtypCol = New FK12.gtypExpCol
        wtypCol.JpnColNm = "完成品Lot連番"
        ' Lot sequence 0 becomes an empty string and any other value becomes text, e.g. 3 gives
        ' '3'. Because the column is text, the pivot never shows a zero lot number.
        wtypCol.SqlColNm = "(CASE H.LOT_RENBAN WHEN 0 THEN '' ELSE CONVERT(VARCHAR(12), H.LOT_RENBAN) END) " & _
                            "AS KAN_LOT_RENBAN "
        wtypCol.SaveColNm = "KAN_LOT_RENBAN"
        wtypCol.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColPivt.Add(wtypCol)

        '-----------------完成品賞味期限---------------------
        wtypCol = New FK12.gtypExpCol
        wtypCol.JpnColNm = "完成品賞味期限"
        wtypCol.SqlColNm = "H.SELL_BY_YMD "
        ' The SQL expression has no alias, so the result column is named SELL_BY_YMD, the same as
        ' the material's date further down. The save name SELL_BY_YMD_FS keeps the two apart in
        ' the cache.
        wtypCol.SaveColNm = "SELL_BY_YMD_FS"
        wtypCol.XlsDataType = enmExpExcelFormat.xlYmd
        gusrFK12_ColPivt.Add(wtypCol)

        '-----------------倉庫コード・倉庫略名--------------
        wtypCol = New FK12.gtypExpCol
        wtypCol.JpnColNm = "倉庫コード・倉庫略名"
        ' IsNull keeps the code visible when no warehouse name is found: code A01 with no match
        ' gives 'A01 ' rather than a null field.
        wtypCol.SqlColNm = "(H.SOUKO_CD + ' ' + IsNull(KanSO.SOUKO_RM, '')) AS KAN_SOUKO_CD_RM "
        wtypCol.SaveColNm = "KAN_SOUKO_CD_RM"
        wtypCol.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColPivt.Add(wtypCol)

        '-----------------数量 --------------------
        wtypCol = New FK12.gtypExpCol
        wtypCol.JpnColNm = "数量"
        wtypCol.SqlColNm = "H.SUR AS KAN_SUR "
        wtypCol.SaveColNm = "KAN_SUR"
        wtypCol.XlsDataType = enmExpExcelFormat.xlGeneral
        ' FormatStr and SyosuKeta come from the shared display settings for quantities.
        ' Export_ExcelDirect builds the column number format from SyosuKeta, e.g. 2 gives
        ' '#,##0.00'. A non-empty FormatStr also makes that routine write the raw value as a
        ' number.
        wtypCol.FormatStr = gstrFmtSurSyosuDisp
        wtypCol.SyosuKeta = gKetaSUR_SYOSU_DISP
        gusrFK12_ColPivt.Add(wtypCol)

        '-----------------重量------------------------
        wtypCol = New FK12.gtypExpCol
        wtypCol.JpnColNm = "重量"
        wtypCol.SqlColNm = "H.JUR AS KAN_JUR "
        wtypCol.SaveColNm = "KAN_JUR"
        wtypCol.XlsDataType = enmExpExcelFormat.xlGeneral
        wtypCol.FormatStr = gstrFmtJurSyosuDisp
        wtypCol.SyosuKeta = gKetaJUR_SYOSU_DISP
        gusrFK12_ColPivt.Add(wtypCol)

        '----------------受入単価------------------------
        wtypCol = New FK12.gtypExpCol
        wtypCol.JpnColNm = "受入単価"
        wtypCol.SqlColNm = "H.TANKA AS KAN_TANKA "
        wtypCol.SaveColNm = "KAN_TANKA"
        wtypCol.XlsDataType = enmExpExcelFormat.xlGeneral
        wtypCol.FormatStr = gstrFmtTankaSyosuDisp
        wtypCol.SyosuKeta = gKetaTANKA_SYOSU_DISP
        gusrFK12_ColPivt.Add(wtypCol)

        '----------------受入金額----------------------
        wtypCol = New FK12.gtypExpCol
        wtypCol.JpnColNm = "受入金額"
        wtypCol.SqlColNm = " H.KIN AS KAN_KIN "
        wtypCol.SaveColNm = "KAN_KIN"
        wtypCol.XlsDataType = enmExpExcelFormat.xlGeneral
        ' Only a format string is set here, so SyosuKeta keeps its default. If that default is 0,
        ' the direct export formats amounts as '#,##0' with no decimals.
        wtypCol.FormatStr = "#,##0"
        gusrFK12_ColPivt.Add(wtypCol)

        '----------------決算年月日------------------
        wtypCol = New FK12.gtypExpCol
        wtypCol.JpnColNm = "決算年月日"
        wtypCol.SqlColNm = "H.SETL_YMD "
        wtypCol.SaveColNm = "SETL_YMD"
        ' The xl99ToDD format sends the value through Com06_99toDD before date formatting when the
        ' data is written in Export_ExcelDirect.
        wtypCol.XlsDataType = enmExpExcelFormat.xl99ToDD
        gusrFK12_ColPivt.Add(wtypCol)

        '----------------伝票年月------------------
        wtypCol = New FK12.gtypExpCol
        wtypCol.JpnColNm = "伝票年月"
        ' The month field is derived in SQL from the same DEN_YMD as the day field below. The
        ' pivot can then group by month and by day.
        wtypCol.SqlColNm = "CONVERT(CHAR(6), H.DEN_YMD) AS DEN_YM "
        wtypCol.SaveColNm = "DEN_YM"
        wtypCol.XlsDataType = enmExpExcelFormat.xlYm
        gusrFK12_ColPivt.Add(wtypCol)

        '----------------伝票日付------------------
        wtypCol = New FK12.gtypExpCol
        wtypCol.JpnColNm = "伝票日付"
        wtypCol.SqlColNm = "H.DEN_YMD "
        wtypCol.SaveColNm = "DEN_YMD"
        wtypCol.XlsDataType = enmExpExcelFormat.xlYmd
        gusrFK12_ColPivt.Add(wtypCol)

        '----------------開始年月------------------
        wtypCol = New FK12.gtypExpCol
        wtypCol.JpnColNm = "開始年月"
        ' START_YMD feeds both the month field START_YM and the day field START_YMD. END_YMD is
        ' split the same way further down.
        wtypCol.SqlColNm = "CONVERT(CHAR(6), H.START_YMD) AS START_YM "
        wtypCol.SaveColNm = "START_YM"
        wtypCol.XlsDataType = enmExpExcelFormat.xlYm
        gusrFK12_ColPivt.Add(wtypCol)

        '----------------出庫日--------------------
        wtypCol = New FK12.gtypExpCol
        wtypCol.JpnColNm = "出庫日"
        wtypCol.SqlColNm = "H.START_YMD "
        wtypCol.SaveColNm = "START_YMD"
        wtypCol.XlsDataType = enmExpExcelFormat.xlYmd
        gusrFK12_ColPivt.Add(wtypCol)

        '----------------終了年月------------------
        wtypCol = New FK12.gtypExpCol
        wtypCol.JpnColNm = "終了年月"
        wtypCol.SqlColNm = "CONVERT(CHAR(6), H.END_YMD) AS END_YM "
        wtypCol.SaveColNm = "END_YM"
        wtypCol.XlsDataType = enmExpExcelFormat.xlYm
        gusrFK12_ColPivt.Add(wtypCol)

        '----------------入庫日--------------------
        wtypCol = New FK12.gtypExpCol
        wtypCol.JpnColNm = "入庫日"
        wtypCol.SqlColNm = "H.END_YMD "
        wtypCol.SaveColNm = "END_YMD"
        wtypCol.XlsDataType = enmExpExcelFormat.xlYmd
        gusrFK12_ColPivt.Add(wtypCol)

        '----------------営業担当コード・担当略名------------------------
        wtypCol = New FK12.gtypExpCol
        wtypCol.JpnColNm = "営業担当コード・担当略名"
        wtypCol.SqlColNm = "(H.TAN_CD + ' ' + IsNull(TN.TAN_RM, '')) AS TAN_CD_RM "
        wtypCol.SaveColNm = "TAN_CD_RM"
        wtypCol.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColPivt.Add(wtypCol)

        '----------------部課コード・部課略名------------------------
        wtypCol = New FK12.gtypExpCol
        wtypCol.JpnColNm = "部課コード・部課略名"
        wtypCol.SqlColNm = "(H.BUKA_CD + ' ' + IsNull(BK.BUKA_RM, '')) AS BUKA_CD_RM "
        wtypCol.SaveColNm = "BUKA_CD_RM"
        wtypCol.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColPivt.Add(wtypCol)

        '----------------事業所コード・事業所略名------------------------
        wtypCol = New FK12.gtypExpCol
        wtypCol.JpnColNm = "事業所コード・事業所略名"
        wtypCol.SqlColNm = "(H.JIGYOU_CD + ' ' + IsNull(JG.JIGYOU_RM, '')) AS JIGYOU_CD_RM "
        wtypCol.SaveColNm = "JIGYOU_CD_RM"
        wtypCol.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColPivt.Add(wtypCol)

        '---------------完成品区分1ｺｰﾄﾞ・区分１名------------------------
        wtypCol = New FK12.gtypExpCol
        ' The heading is built from the configured label gstrHIN_BNR1, e.g. label X gives
        ' '完成品_Xｺｰﾄﾞ・X名'. Headings therefore follow configuration, and the five blocks after this
        ' one do the same for classifications 2 to 6.
        wtypCol.JpnColNm = "完成品_" & gstrHIN_BNR1 & "ｺｰﾄﾞ・" & gstrHIN_BNR1 & "名"
        wtypCol.SqlColNm = "(KanHN.HIN_BNR_CD1 + ' ' + IsNull(KanHNB1.HIN_BNR_NM, '')) AS KAN_HIN_BNR_CD_NM1 "
        wtypCol.SaveColNm = "KAN_HIN_BNR_CD_NM1"
        wtypCol.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColPivt.Add(wtypCol)

        '---------------完成品区分2ｺｰﾄﾞ・区分２名------------------------
        wtypCol = New FK12.gtypExpCol
        wtypCol.JpnColNm = "完成品_" & gstrHIN_BNR2 & "ｺｰﾄﾞ・" & gstrHIN_BNR2 & "名"
        wtypCol.SqlColNm = "(KanHN.HIN_BNR_CD2 + ' ' + IsNull(KanHNB2.HIN_BNR_NM, '')) AS KAN_HIN_BNR_CD_NM2 "
        wtypCol.SaveColNm = "KAN_HIN_BNR_CD_NM2"
        wtypCol.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColPivt.Add(wtypCol)

        '---------------完成品区分3ｺｰﾄﾞ・区分３名------------------------
        wtypCol = New FK12.gtypExpCol
        wtypCol.JpnColNm = "完成品_" & gstrHIN_BNR3 & "ｺｰﾄﾞ・" & gstrHIN_BNR3 & "名"
        wtypCol.SqlColNm = "(KanHN.HIN_BNR_CD3 + ' ' + IsNull(KanHNB3.HIN_BNR_NM, '')) AS KAN_HIN_BNR_CD_NM3 "
        wtypCol.SaveColNm = "KAN_HIN_BNR_CD_NM3"
        wtypCol.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColPivt.Add(wtypCol)

        '---------------完成品区分4ｺｰﾄﾞ・区分４名------------------------
        wtypCol = New FK12.gtypExpCol
        wtypCol.JpnColNm = "完成品_" & gstrHIN_BNR4 & "ｺｰﾄﾞ・" & gstrHIN_BNR4 & "名"
        wtypCol.SqlColNm = "(KanHN.HIN_BNR_CD4 + ' ' + IsNull(KanHNB4.HIN_BNR_NM, '')) AS KAN_HIN_BNR_CD_NM4 "
        wtypCol.SaveColNm = "KAN_HIN_BNR_CD_NM4"
        wtypCol.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColPivt.Add(wtypCol)

        '---------------完成品区分5ｺｰﾄﾞ・区分５名------------------------
        wtypCol = New FK12.gtypExpCol
        wtypCol.JpnColNm = "完成品_" & gstrHIN_BNR5 & "ｺｰﾄﾞ・" & gstrHIN_BNR5 & "名"
        wtypCol.SqlColNm = "(KanHN.HIN_BNR_CD5 + ' ' + IsNull(KanHNB5.HIN_BNR_NM, '')) AS KAN_HIN_BNR_CD_NM5 "
        wtypCol.SaveColNm = "KAN_HIN_BNR_CD_NM5"
        wtypCol.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColPivt.Add(wtypCol)

        '---------------完成品区分6ｺｰﾄﾞ・区分６名------------------------
        wtypCol = New FK12.gtypExpCol
        wtypCol.JpnColNm = "完成品_" & gstrHIN_BNR6 & "ｺｰﾄﾞ・" & gstrHIN_BNR6 & "名"
        wtypCol.SqlColNm = "(KanHN.HIN_BNR_CD6 + ' ' + IsNull(KanHNB6.HIN_BNR_NM, '')) AS KAN_HIN_BNR_CD_NM6 "
        wtypCol.SaveColNm = "KAN_HIN_BNR_CD_NM6"
        wtypCol.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColPivt.Add(wtypCol)

        '----------------伝区・伝区略称------------------------
        wtypCol = New FK12.gtypExpCol
        wtypCol.JpnColNm = "伝区・伝区略称"
        ' From here the expressions read the material line table B rather than the production
        ' header H. Each row of the result therefore describes one material of a production slip.
        wtypCol.SqlColNm = "(B.DENKU_CD + ' ' + DN.DENKU_RM) AS DENKU_CD_NM "
        wtypCol.SaveColNm = "DENKU_CD_NM"
        wtypCol.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColPivt.Add(wtypCol)

        '----------------倉庫コード・倉庫略名------------------------
        If gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
            wtypCol = New FK12.gtypExpCol
            wtypCol.JpnColNm = "倉庫コード・倉庫略名"
            wtypCol.SqlColNm = "(B.SOUKO_CD + ' ' + IsNull(SO.SOUKO_RM, '')) AS SOUKO_CD_RM "
            wtypCol.SaveColNm = "SOUKO_CD_RM"
            wtypCol.XlsDataType = enmExpExcelFormat.xlText
            gusrFK12_ColPivt.Add(wtypCol)
        End If

        '----------------部品コード・部品略名------------------------
        wtypCol = New FK12.gtypExpCol
        wtypCol.JpnColNm = "部品コード・部品略名"
        wtypCol.SqlColNm = "(B.HIN_CD + ' '  + HN.HIN_RM) AS HIN_CD_RM "
        wtypCol.SaveColNm = "HIN_CD_RM"
        wtypCol.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColPivt.Add(wtypCol)

        '----------------規格------------------------
        wtypCol = New FK12.gtypExpCol
        wtypCol.JpnColNm = gstrKIKAKU_TITLE
        wtypCol.SqlColNm = "B.KIKAKU "
        wtypCol.SaveColNm = "KIKAKU"
        wtypCol.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColPivt.Add(wtypCol)

        '----------------材料LotNo------------------------
        wtypCol = New FK12.gtypExpCol
        wtypCol.JpnColNm = "材料LotNo"
        wtypCol.SqlColNm = "B.LOT_NO"
        wtypCol.SaveColNm = "LOT_NO"
        wtypCol.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColPivt.Add(wtypCol)

        '----------------材料Lot連番------------------------
        wtypCol = New FK12.gtypExpCol
        wtypCol.JpnColNm = "材料Lot連番"
        wtypCol.SqlColNm = "(CASE B.LOT_RENBAN WHEN 0 THEN '' ELSE CONVERT(VARCHAR(12), B.LOT_RENBAN) END) " & _
                            "AS LOT_RENBAN "
        wtypCol.SaveColNm = "LOT_RENBAN"
        wtypCol.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColPivt.Add(wtypCol)

        '----------------材料賞味期限------------------------
        wtypCol = New FK12.gtypExpCol
        wtypCol.JpnColNm = "材料賞味期限"
        wtypCol.SqlColNm = "B.SELL_BY_YMD "
        wtypCol.SaveColNm = "SELL_BY_YMD"
        wtypCol.XlsDataType = enmExpExcelFormat.xlYmd
        gusrFK12_ColPivt.Add(wtypCol)

        '----------------原単価区分名------------------------
        wtypCol = New FK12.gtypExpCol
        wtypCol.JpnColNm = "原単価区分名"
        ' Rows whose part code is 'ZEIKIN' get an empty flag. All other rows carry B.G_TANKA_FL
        ' unchanged.
        wtypCol.SqlColNm = " CASE B.HIN_CD WHEN 'ZEIKIN' THEN '' ELSE B.G_TANKA_FL END G_TANKA_FL"
        wtypCol.SaveColNm = "G_TANKA_FL"
        wtypCol.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColPivt.Add(wtypCol)

        '----------------構成数量------------------------
        wtypCol = New FK12.gtypExpCol
        wtypCol.JpnColNm = "構成数量"
        wtypCol.SqlColNm = "B.KOUSEI_SUR "
        wtypCol.SaveColNm = "KOUSEI_SUR"
        wtypCol.XlsDataType = enmExpExcelFormat.xlGeneral
        wtypCol.FormatStr = gstrFmtSurSyosuDisp
        wtypCol.SyosuKeta = gKetaSUR_SYOSU_DISP
        gusrFK12_ColPivt.Add(wtypCol)

        '----------------所要数量------------------------
        wtypCol = New FK12.gtypExpCol
        wtypCol.JpnColNm = "所要数量"
        wtypCol.SqlColNm = "B.SUR "
        wtypCol.SaveColNm = "SUR"
        wtypCol.XlsDataType = enmExpExcelFormat.xlGeneral
        wtypCol.FormatStr = gstrFmtSurSyosuDisp
        wtypCol.SyosuKeta = gKetaSUR_SYOSU_DISP
        gusrFK12_ColPivt.Add(wtypCol)

        '----------------単位名------------------------
        wtypCol = New FK12.gtypExpCol
        wtypCol.JpnColNm = "単位名"
        wtypCol.SqlColNm = "B.TANI_NM "
        wtypCol.SaveColNm = "TANI_NM"
        wtypCol.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColPivt.Add(wtypCol)

        '----------------所要重量------------------------
        wtypCol = New FK12.gtypExpCol
        wtypCol.JpnColNm = "所要重量"
        wtypCol.SqlColNm = "B.JUR "
        wtypCol.SaveColNm = "JUR"
        wtypCol.XlsDataType = enmExpExcelFormat.xlGeneral
        wtypCol.FormatStr = gstrFmtJurSyosuDisp
        wtypCol.SyosuKeta = gKetaJUR_SYOSU_DISP
        gusrFK12_ColPivt.Add(wtypCol)

        '----------------重量単位名------------------------
        wtypCol = New FK12.gtypExpCol
        wtypCol.JpnColNm = "重量単位名"
        wtypCol.SqlColNm = "HN.JUR_TANI_NM "
        wtypCol.SaveColNm = "JUR_TANI_NM"
        wtypCol.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColPivt.Add(wtypCol)

        '----------------払出単価------------------------
        wtypCol = New FK12.gtypExpCol
        wtypCol.JpnColNm = "払出単価"
        wtypCol.SqlColNm = "B.TANKA "
        wtypCol.SaveColNm = "TANKA"
        wtypCol.XlsDataType = enmExpExcelFormat.xlGeneral
        wtypCol.FormatStr = gstrFmtTankaSyosuDisp
        wtypCol.SyosuKeta = gKetaTANKA_SYOSU_DISP
        gusrFK12_ColPivt.Add(wtypCol)

        '----------------払出金額------------------------
        wtypCol = New FK12.gtypExpCol
        wtypCol.JpnColNm = "払出金額"
        wtypCol.SqlColNm = " B.KIN "
        wtypCol.SaveColNm = "KIN"
        wtypCol.XlsDataType = enmExpExcelFormat.xlGeneral
        wtypCol.FormatStr = "#,##0"
        gusrFK12_ColPivt.Add(wtypCol)

        '----------------材料備考１------------------------
        wtypCol = New FK12.gtypExpCol
        wtypCol.JpnColNm = "材料備考１"
        wtypCol.SqlColNm = "B.BIKOU "
        wtypCol.SaveColNm = "BIKOU"
        wtypCol.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColPivt.Add(wtypCol)

        '----------------材料備考２------------------------
        wtypCol = New FK12.gtypExpCol
        wtypCol.JpnColNm = "材料備考２"
        wtypCol.SqlColNm = "B.BIKOU2 "
        wtypCol.SaveColNm = "BIKOU2"
        wtypCol.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColPivt.Add(wtypCol)

        '----------------マーク------------------------
        wtypCol = New FK12.gtypExpCol
        wtypCol.JpnColNm = "マーク"
        wtypCol.SqlColNm = "B.CHECK_MK "
        wtypCol.SaveColNm = "CHECK_MK"
        wtypCol.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColPivt.Add(wtypCol)

        '----------------入力担当者コード------------------
        wtypCol = New FK12.gtypExpCol
        wtypCol.JpnColNm = "入力担当者コード"
        wtypCol.SqlColNm = "B.INPMAN "
        wtypCol.SaveColNm = "INPMAN"
        wtypCol.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColPivt.Add(wtypCol)

        'CSV追加 区分1-5名
        If gstrHIN_KBN1 <> "" Then
            wtypCol = New FK12.gtypExpCol
            wtypCol.JpnColNm = "材料_商品区分." & gstrHIN_KBN1
            wtypCol.SqlColNm = "HN.HIN_KBN1 "
            wtypCol.SaveColNm = "HIN_KBN1"
            wtypCol.XlsDataType = enmExpExcelFormat.xlText
            gusrFK12_ColPivt.Add(wtypCol)
        End If

        If gstrHIN_KBN2 <> "" Then
            wtypCol = New FK12.gtypExpCol
            wtypCol.JpnColNm = "材料_商品区分." & gstrHIN_KBN2
            wtypCol.SqlColNm = "HN.HIN_KBN2 "
            wtypCol.SaveColNm = "HIN_KBN2"
            wtypCol.XlsDataType = enmExpExcelFormat.xlText
            gusrFK12_ColPivt.Add(wtypCol)
        End If
        If gstrHIN_KBN3 <> "" Then
            wtypCol = New FK12.gtypExpCol
            wtypCol.JpnColNm = "材料_商品区分." & gstrHIN_KBN3
            wtypCol.SqlColNm = "HN.HIN_KBN3 "
            wtypCol.SaveColNm = "HIN_KBN3"
            wtypCol.XlsDataType = enmExpExcelFormat.xlText
            gusrFK12_ColPivt.Add(wtypCol)
        End If
        If gstrHIN_KBN4 <> "" Then
            wtypCol = New FK12.gtypExpCol
            wtypCol.JpnColNm = "材料_商品区分." & gstrHIN_KBN4
            wtypCol.SqlColNm = "HN.HIN_KBN4 "
            wtypCol.SaveColNm = "HIN_KBN4"
            wtypCol.XlsDataType = enmExpExcelFormat.xlText
            gusrFK12_ColPivt.Add(wtypCol)
        End If
        If gstrHIN_KBN5 <> "" Then
            wtypCol = New FK12.gtypExpCol
            wtypCol.JpnColNm = "材料_商品区分." & gstrHIN_KBN5
            wtypCol.SqlColNm = "HN.HIN_KBN5 "
            wtypCol.SaveColNm = "HIN_KBN5"
            wtypCol.XlsDataType = enmExpExcelFormat.xlText
            gusrFK12_ColPivt.Add(wtypCol)
        End If
     
    End Sub

    ''************************************************************************************
    ''　機能　：　メインデータをエクセル出力（1つのエクセルブック）
    ''　戻り値：　0 : 正常  -255: 異常・中止
    ''　備考　：　
    ''************************************************************************************
    Private Function Export_ExcelDirect(ByRef PI_ds As DataSet, ByRef PI_FileNm As String, ByRef PO_ErrMsg As String) As Integer
        ' Builds the workbook straight from the DataSet. Row 1 holds the headings from
        ' gusrFK12_ColSelect and each DataSet row follows below. The progress form m_frmSyori must
        ' already exist when this is called, because this routine closes it and clears the
        ' reference on every path.
        Const FUNCTION_NAME As String = "Export_ExcelDirect"
        Dim intDSCol As Integer             'データセットのカラム位置
        Dim intRecIdx As Integer            'データセットインデックス
        Dim wRIdx As Integer                '行インデックス
        Dim pck As OfficeOpenXml.ExcelPackage = Nothing

        ' The result stays -255 unless the whole run finishes. An exception or a cancel in the row
        ' loop leaves it unchanged, and the caller reads PO_ErrMsg for the reason.
        Export_ExcelDirect = -255

        Try

            PO_ErrMsg = ""

            Dim intCol As Integer
            Dim strWork As String           'ワークデータ

            Dim filXls As IO.FileInfo
            '   =====================================
            '   出力ファイルを準備
            '   =====================================


            filXls = New IO.FileInfo(PI_FileNm)
            ' Any existing file is deleted so ExcelPackage starts from an empty workbook. The
            ' FileInfo is then recreated so its Exists state matches the disk again.
            If filXls.Exists Then
                filXls.Delete()
                filXls = New IO.FileInfo(PI_FileNm)
            End If

            '初期処理中メッセージ BEGIN
            m_frmSyori.SetBarValue(PI_ds.Tables(0).Rows.Count, 0, 0)

            '初期処理中メッセージ END
            pck = New OfficeOpenXml.ExcelPackage(filXls)
            Dim wSheet As ExcelWorksheet

            ' Only this single sheet is created. Every selected column goes onto it in list order.
            wSheet = pck.Workbook.Worksheets.Add("Sheet1") '新しいシートを作ります。

            '■ヘッダー行の書き込み
            wRIdx = 1
            ' The header pass also sets a number format for each whole column, so the data cells
            ' written later inherit it.
            For intCol = 0 To UBound(gusrFK12_ColSelect)
                wSheet.Cells(wRIdx, intCol + 1).Value = gusrFK12_ColSelect(intCol).JpnColNm

                '****
                '****　セルフォーマットの指定
                '****
                Select Case gusrFK12_ColSelect(intCol).XlsDataType
                    Case enmExpExcelFormat.xlGeneral
                        ' SyosuKeta sets how many zeros follow the decimal point: 0 gives '#,##0'
                        ' and 3 gives '#,##0.000'.
                        If gusrFK12_ColSelect(intCol).SyosuKeta = 0 Then
                            wSheet.Column(intCol + 1).Style.Numberformat.Format = "#,##0"
                        Else
                            wSheet.Column(intCol + 1).Style.Numberformat.Format = "#,##0." & New String("0"c, gusrFK12_ColSelect(intCol).SyosuKeta)
                        End If
                    Case Else
                        ' Every non-general type, dates included, gets the text format '@'. Dates
                        ' therefore land as formatted strings, not Excel date values.
                        wSheet.Column(intCol + 1).Style.Numberformat.Format = "@"
                End Select
            Next
            ' Data starts on row 2, directly under the headings.
            wRIdx = wRIdx + 1
            '★データを印字する
            For intRecIdx = 0 To PI_ds.Tables(0).Rows.Count - 1
                Dim dr As DataRow = PI_ds.Tables(0).Rows(intRecIdx)
                For intCol = 0 To UBound(gusrFK12_ColSelect)
                    ' The first two DataSet columns are not exported. Output column k reads
                    ' DataSet column k+2, e.g. the first selected column reads index 2, so the
                    ' SELECT must put exactly two leading columns before the selected ones.
                    intDSCol = intCol + 2   'データセットでの該当カラム位置
                    ' General columns that carry a FormatStr receive the raw value, so Excel
                    ' stores a number. A null becomes 0 rather than an empty cell, so numeric
                    ' columns never have gaps.
                    If gusrFK12_ColSelect(intCol).XlsDataType = enmExpExcelFormat.xlGeneral And gusrFK12_ColSelect(intCol).FormatStr <> "" Then
                        If Not dr.IsNull(intDSCol) Then
                            wSheet.Cells(wRIdx, intCol + 1).Value = dr(intDSCol)
                        Else
                            wSheet.Cells(wRIdx, intCol + 1).Value = 0
                        End If

                    Else
                        'NULL以外
                        If Not dr.IsNull(intDSCol) Then
                            ' For all other columns, line breaks inside values become spaces so
                            ' each value stays on one line. A null leaves the cell empty.
                            strWork = Replace(dr(intDSCol), vbCrLf, " ")
                            Select Case gusrFK12_ColSelect(intCol).XlsDataType
                                Case enmExpExcelFormat.xlYm, enmExpExcelFormat.xlYmd '日付
                                    ' Year-month and date values both go through Com06_DayFmt. The
                                    ' result is a display string, not a number.
                                    wSheet.Cells(wRIdx, intCol + 1).Value = Com06.Com06_DayFmt(strWork)
                                Case enmExpExcelFormat.xl99ToDD
                                    ' Values of this type first go through Com06_99toDD and are
                                    ' then formatted like the other dates.
                                    wSheet.Cells(wRIdx, intCol + 1).Value = Com06.Com06_DayFmt(Com06.Com06_99toDD(strWork))
                                Case Else
                                    wSheet.Cells(wRIdx, intCol + 1).Value = strWork
                            End Select
                        End If  'If Not dr.IsNull(intDSCol) Then
                    End If
                Next

                wRIdx = wRIdx + 1

                'プログレスバー更新
                m_frmSyori.CountUp(1)
                ' DoEvents lets the progress form repaint and register a cancel click between
                ' rows. Without it, CancelClicked could not change during the loop.
                System.Windows.Forms.Application.DoEvents()
                '処理キャンセルの場合
                If m_frmSyori.CancelClicked = True Then
                    ' On cancel the function leaves before AutoFit and Save. The file is not
                    ' written or opened, and the Finally block still closes the progress form and
                    ' disposes the package.
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Function
                End If
            Next
            ' Columns are auto-fitted once, after all rows are in, so the widths reflect the
            ' longest value. The file is then saved and opened for the user.
            wSheet.Cells.AutoFitColumns()
            pck.Save()

            COM08_OpenFile(PI_FileNm)
            ' Zero is returned only after the save and the open call have both succeeded.
            Export_ExcelDirect = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message ends with this class and
            ' method name under the exception text.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                                    sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                                    sf.GetMethod.Name

        Finally
            ' Cleanup runs on success, cancel and error alike. Its own exceptions are swallowed so
            ' they cannot replace the result or message already set.
            Try
                If Not m_frmSyori Is Nothing Then
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
                If pck IsNot Nothing Then pck.Dispose()
            Catch ex As Exception

            End Try
        End Try


    End Function
#End Region
#End Region
#Region "チェック処理で列幅保存"
#Region "---------------------------------------------------------"
    '列幅保存
    '************************************************************************************
    '　機能　：　一覧の列幅を保存する
    '           ・列幅
    '　備考　：　
    '************************************************************************************
    Private Sub SaveColumnWidth()
        Const FUNCTION_NAME As String = "SaveColumnWidth"
        Dim strMsg As String = ""    'メッセージ

        Try
            strMsg = ""

            '一覧最初の項目が「総計」の場合は保存しない
            If m_Joken.SyukeiGokei = True Then
                ' When m_Joken.SyukeiGokei is set, nothing is written, so widths saved earlier for
                ' that condition stay untouched.
                Exit Sub
            End If

            '列幅
            For intCol As Integer = 1 To spdMain.ActiveSheet.ColumnCount - 1
                ' Widths are stored per condition in the section '生産明細表_' plus JokenNm plus '_幅'.
                ' Grid column 0 is never saved, and grid column n is saved under key n-1, e.g.
                ' column 1 under key '0'.
                Call Com05_IniSet(gstrMyPgIniFullPath, "生産明細表_" & m_Joken.JokenNm & "_幅", CStr(intCol - 1), spdMain.ActiveSheet.Columns(intCol).Width.ToString)
            Next

            ' On the normal path strMsg is still empty, so the Finally block shows no message.
            Exit Sub


        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                                    sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                                    sf.GetMethod.Name
            Exit Sub
        Finally
            ' Any error is reported here as a warning box rather than passed to the caller. The
            ' form keeps running even when the widths were not saved.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "生産明細表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub
#End Region
#End Region
#Region "入力検証直後のヒント表示"
    Private Sub txtKanseiHinCd_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtKanseiHinCd.Validated

        ' After validation the tooltip shows the finished-product code followed by the box's m_Rm
        ' value, so the name stays visible on hover.
        ToolTip1.SetToolTip(txtKanseiHinCd, txtKanseiHinCd.Text & " " & txtKanseiHinCd.m_Rm)
    End Sub
    Private Sub txtHinCd_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtHinCd.Validated

        ' Same as for the finished-product box: the tooltip pairs the material code with m_Rm.
        ToolTip1.SetToolTip(txtHinCd, txtHinCd.Text & " " & txtHinCd.m_Rm)

    End Sub
#End Region

#Region "抽出区分ドロップダウン オープン開始時"
    Private Sub cboJoken_DropDownOpening(ByVal sender As System.Object, ByVal e As GrapeCity.Win.Editors.DropDownOpeningEventArgs) Handles cboJoken.DropDownOpening
        Const FUNCTION_NAME As String = "cboJoken_DropDownOpening"
        Dim strMsg As String = ""    '戻りメッセージ
        Dim frmDropDown As FRM_FK12_002 = Nothing

        ' Cancelling the event replaces the built-in dropdown list with the modal FRM_FK12_002
        ' chooser. The combo's own list never opens, whatever the user picks.
        Try
            'デフォルトはドロップダウンを閉じる
            e.Cancel = True

            ' The chooser gets the current combo text and m_defaultJoken, so it can open on the
            ' current condition.
            frmDropDown = New FRM_FK12_002(cboJoken.Text, m_defaultJoken)

            '2010/06/02 表示箇所を統一
            If frmDropDown.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                '列幅保存
                If spdMain.Visible Then
                    ' Widths are saved before the grid is cleared and the new condition is
                    ' applied, so they are stored under the condition being left. They are saved
                    ' only while the grid is visible.
                    Call SaveColumnWidth()
                End If

                '前回データ消去
                spdMain.ActiveSheet.RowCount = 0

                ' The screen returns to its initial mode, and then JokenSelectChanged sets up
                ' headings for the condition that was picked. If the dialog does not return OK,
                ' nothing changes.
                Call SubChangeMode(MyMode.Init)
                '名称表示（列見出しセット）
                Call JokenSelectChanged(frmDropDown.m_SelectedNm)
            End If

            Exit Sub


        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                                    sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                                    sf.GetMethod.Name
            Exit Sub
        Finally
            ' The chooser is disposed on every path, including errors, because it was shown with
            ' ShowDialog and is not freed when it closes.
            If Not frmDropDown Is Nothing Then
                frmDropDown.Dispose()
                frmDropDown = Nothing
            End If
            If strMsg <> "" Then
                Call MessageBox.Show(strMsg, "生産明細表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

#End Region
End Class
