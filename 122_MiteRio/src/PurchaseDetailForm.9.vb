' Builds the column list for the pivot-style Excel export of purchase orders, covering both header
' (H) and line (B) data. Each entry pairs a caption, a SQL select expression, the result column
' name to read back and an Excel format. The list is kept in the shared FK12.gusrFK12_ColPivt and
' rebuilt from scratch on every call. Some entries appear only when an FK01 setting flag is Ari or
' a configured label is non-empty, so the column set follows the current settings. The expressions
' use table aliases such as H, B, SK, HN and SO, so any query that embeds them must define those
' aliases.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Partial Public Class PurchaseDetailForm
    Inherits FRM_COM01_001
    '==============================================================================
    '　機能：ピボット用のエクセル出力データを設定する
    '　入力：
    '　出力：
    '　備考：
    '==============================================================================
    Private Sub SubSetExportCol_Pivt()
        ' A new list replaces the previous one, so calling this again does not duplicate entries,
        ' and the flag-dependent columns are re-evaluated against the current settings.
        FK12.gusrFK12_ColPivt = New List(Of FK12.gtypExpCol)
        ' Each block assigns a fresh New instance before setting fields, so values set for an
        ' earlier entry, such as FormatStr or SyosuKeta, never carry over to the next one.
        Dim uTypColData As FK12.gtypExpCol

        '発注データNo
        '同じデータ毎に番号を降っている。登録ごとに1から採番
        uTypColData = New FK12.gtypExpCol
        ' JpnColNm is the caption text, SqlColNm the select expression and XlsDataType the Excel
        ' format applied to the column.
        uTypColData.JpnColNm = "発注データNo"
        uTypColData.SqlColNm = "H.HDATA_NO "
        ' For a plain column the result name is the part after the alias dot, here HDATA_NO, and
        ' that is the name held in SaveColNm. The list keeps the order of the Add calls, so moving
        ' a block moves its entry.
        uTypColData.SaveColNm = "HDATA_NO"
        uTypColData.XlsDataType = FK12.enmExpExcelFormat.xlText
        FK12.gusrFK12_ColPivt.Add(uTypColData)

        '発注No
        uTypColData = New FK12.gtypExpCol
        uTypColData.JpnColNm = "発注No"
        uTypColData.SqlColNm = "H.HTU_NO "
        uTypColData.SaveColNm = "HTU_NO"
        uTypColData.XlsDataType = FK12.enmExpExcelFormat.xlText
        FK12.gusrFK12_ColPivt.Add(uTypColData)

        '仕入先
        uTypColData = New FK12.gtypExpCol
        uTypColData.JpnColNm = "仕入先コード・仕入先略名"
        ' Code and short name are joined with one space, so supplier code 00123 with name ABC
        ' gives "00123 ABC".
        uTypColData.SqlColNm = "(H.SIRSK_CD + ' ' + SK.SIRSK_RM) AS SIRSK_CD_RM "
        uTypColData.SaveColNm = "SIRSK_CD_RM"
        uTypColData.XlsDataType = FK12.enmExpExcelFormat.xlText
        FK12.gusrFK12_ColPivt.Add(uTypColData)

        '支払先
        uTypColData = New FK12.gtypExpCol
        uTypColData.JpnColNm = "支払先コード・支払先略名"
        ' Both parts are wrapped in ISNULL, so a payee with no matching row still yields a single
        ' space rather than a NULL value. The name is taken from the SEQ alias, not from SK.
        uTypColData.SqlColNm = "(ISNULL(SK.SIHSK_CD, '') + ' ' + IsNull(SEQ.SIRSK_RM, '')) AS SIHSK_CD_RM "
        uTypColData.SaveColNm = "SIHSK_CD_RM"
        uTypColData.XlsDataType = FK12.enmExpExcelFormat.xlText
        FK12.gusrFK12_ColPivt.Add(uTypColData)

        '決算日
        uTypColData = New FK12.gtypExpCol
        uTypColData.JpnColNm = "決算年"
        ' CONVERT to CHAR(4) keeps only the first four characters of the stored value. When the
        ' value is held as yyyymmdd text, those characters are the year.
        uTypColData.SqlColNm = "CONVERT(CHAR(4), H.SETL_YMD) AS SETL_Y "
        uTypColData.SaveColNm = "SETL_Y"
        uTypColData.XlsDataType = FK12.enmExpExcelFormat.xlText
        FK12.gusrFK12_ColPivt.Add(uTypColData)

        ' This entry reads the same order date as the next one but keeps six characters (yyyymm),
        ' so the pivot can group by month. It is exported with the year-month format.
        uTypColData = New FK12.gtypExpCol
        uTypColData.JpnColNm = "発注年月"
        uTypColData.SqlColNm = "CONVERT(CHAR(6), H.DEN_YMD) AS DEN_YM "
        uTypColData.SaveColNm = "DEN_YM"
        uTypColData.XlsDataType = FK12.enmExpExcelFormat.xlYm
        FK12.gusrFK12_ColPivt.Add(uTypColData)

        '発注日
        uTypColData = New FK12.gtypExpCol
        uTypColData.JpnColNm = "発注日"
        uTypColData.SqlColNm = "H.DEN_YMD "
        uTypColData.SaveColNm = "DEN_YMD"
        ' The full order date uses xlYmd, whereas the six-character value above uses xlYm. Those
        ' two must stay matched to the width of the text they format.
        uTypColData.XlsDataType = FK12.enmExpExcelFormat.xlYmd
        FK12.gusrFK12_ColPivt.Add(uTypColData)

        '納期年月
        uTypColData = New FK12.gtypExpCol
        uTypColData.JpnColNm = "納期年月"
        uTypColData.SqlColNm = "CONVERT(CHAR(6), H.NOUKI_YMD) AS NOUKI_YM "
        uTypColData.SaveColNm = "NOUKI_YM"
        uTypColData.XlsDataType = FK12.enmExpExcelFormat.xlYm
        FK12.gusrFK12_ColPivt.Add(uTypColData)

        '納期
        uTypColData = New FK12.gtypExpCol
        uTypColData.JpnColNm = "納期"
        uTypColData.SqlColNm = "H.NOUKI_YMD "
        uTypColData.SaveColNm = "NOUKI_YMD"
        uTypColData.XlsDataType = FK12.enmExpExcelFormat.xlYmd
        FK12.gusrFK12_ColPivt.Add(uTypColData)

        '地区
        uTypColData = New FK12.gtypExpCol
        uTypColData.JpnColNm = "地区コード・地区名"
        ' Only the name is wrapped in ISNULL, so an area code with no master row still shows the
        ' code followed by a space.
        uTypColData.SqlColNm = "(H.TIKU_CD + ' ' + IsNull(TI.TIKU_NM, '')) AS TIKU_CD_NM "
        uTypColData.SaveColNm = "TIKU_CD_NM"
        uTypColData.XlsDataType = FK12.enmExpExcelFormat.xlText
        FK12.gusrFK12_ColPivt.Add(uTypColData)

        '発注担当者コード・発注担当略名
        uTypColData = New FK12.gtypExpCol
        uTypColData.JpnColNm = "営業担当コード・担当略名"
        uTypColData.SqlColNm = "(H.TAN_CD + ' ' + IsNull(TN.TAN_RM, '')) AS TAN_CD_RM "
        uTypColData.SaveColNm = "TAN_CD_RM"
        uTypColData.XlsDataType = FK12.enmExpExcelFormat.xlText
        FK12.gusrFK12_ColPivt.Add(uTypColData)

        '部課コード・部課略名
        uTypColData = New FK12.gtypExpCol
        uTypColData.JpnColNm = "部課コード・部課略名"
        uTypColData.SqlColNm = "(H.BUKA_CD + ' ' + IsNull(BK.BUKA_RM, '')) AS BUKA_CD_RM "
        uTypColData.SaveColNm = "BUKA_CD_RM"
        uTypColData.XlsDataType = FK12.enmExpExcelFormat.xlText
        FK12.gusrFK12_ColPivt.Add(uTypColData)

        '事業所コード・事業所名称
        uTypColData = New FK12.gtypExpCol
        uTypColData.JpnColNm = "事業所コード・事業所略名"
        uTypColData.SqlColNm = "(H.JIGYOU_CD + ' ' + IsNull(JG.JIGYOU_RM, '')) AS JIGYOU_CD_RM "
        uTypColData.SaveColNm = "JIGYOU_CD_RM"
        uTypColData.XlsDataType = FK12.enmExpExcelFormat.xlText
        FK12.gusrFK12_ColPivt.Add(uTypColData)

        '直送先コード・直送先名
        uTypColData = New FK12.gtypExpCol
        uTypColData.JpnColNm = "直送先コード・略名"
        uTypColData.SqlColNm = "(H.CHOKUSO_CD + ' ' + IsNull(CS.CHOKUSO_RM, '')) AS CHOKUSO_CD_RM "
        uTypColData.SaveColNm = "CHOKUSO_CD_RM"
        uTypColData.XlsDataType = FK12.enmExpExcelFormat.xlText
        FK12.gusrFK12_ColPivt.Add(uTypColData)

        ' Currency and rate exist only when the foreign-currency setting is Ari. Otherwise the
        ' list has two fewer entries here and two fewer later in the line section.
        If FK01.gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Ari Then
            '*****　外貨入力機能使用時表示項目　*****
            '通貨
            uTypColData = New FK12.gtypExpCol
            uTypColData.JpnColNm = "通貨"
            uTypColData.SqlColNm = "H.TUKA_CD "
            uTypColData.SaveColNm = "TUKA_CD"
            uTypColData.XlsDataType = FK12.enmExpExcelFormat.xlText
            FK12.gusrFK12_ColPivt.Add(uTypColData)

            'レート
            uTypColData = New FK12.gtypExpCol
            uTypColData.JpnColNm = "レート"
            uTypColData.SqlColNm = "H.RATE "
            uTypColData.SaveColNm = "RATE"
            uTypColData.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
            ' FormatStr and SyosuKeta are set together and both give four decimal places. Change
            ' them together so the displayed pattern and the digit count stay in agreement.
            uTypColData.FormatStr = "#,##0.0000"
            uTypColData.SyosuKeta = 4
            FK12.gusrFK12_ColPivt.Add(uTypColData)
        End If

        '件名
        uTypColData = New FK12.gtypExpCol
        uTypColData.JpnColNm = "件名"
        uTypColData.SqlColNm = "H.KENMEI "
        uTypColData.SaveColNm = "KENMEI"
        uTypColData.XlsDataType = FK12.enmExpExcelFormat.xlText
        FK12.gusrFK12_ColPivt.Add(uTypColData)

        '摘要コード・摘要１・摘要２
        uTypColData = New FK12.gtypExpCol
        uTypColData.JpnColNm = "摘要コード・摘要１・摘要２"
        ' Code and first text are separated by a space, but the two text parts are joined with no
        ' separator. For example, code 01 with texts A and B gives "01 AB".
        uTypColData.SqlColNm = "(H.TEKI_CD + ' ' + H.TEKI_NM1 + H.TEKI_NM2) AS TEKI_CD_1_2 "
        uTypColData.SaveColNm = "TEKI_CD_1_2"
        uTypColData.XlsDataType = FK12.enmExpExcelFormat.xlText
        FK12.gusrFK12_ColPivt.Add(uTypColData)

        '現掛区分
        uTypColData = New FK12.gtypExpCol
        uTypColData.JpnColNm = "現掛区分"
        ' The CASE turns the numeric flag into a label: 2 gives 現金, 3 gives 前払, and any other
        ' value, NULL included, falls to 掛.
        uTypColData.SqlColNm = "(CASE H.GENKAKE_FL WHEN 2 THEN '現金' WHEN 3 THEN '前払' ELSE '掛' END) AS GENKAKE_NM "
        uTypColData.SaveColNm = "GENKAKE_NM"
        uTypColData.XlsDataType = FK12.enmExpExcelFormat.xlText
        FK12.gusrFK12_ColPivt.Add(uTypColData)

        '税処理区分
        uTypColData = New FK12.gtypExpCol
        uTypColData.JpnColNm = "税処理区分"
        ' CASE compares by value, so the WHEN order 0, 1, 3, 2 does not matter. Any value outside
        ' these four, and NULL, is shown as 税計算無.
        uTypColData.SqlColNm = "(CASE H.TAX_PROC_FL " &
                                "WHEN 0 THEN '支払時外税' " &
                                "WHEN 1 THEN '伝票毎外税' " &
                                "WHEN 3 THEN '伝票明細毎外税' " &
                                "WHEN 2 THEN '伝票毎内税' " &
                                "ELSE '税計算無' " &
                                "END) AS TAX_PROC_NM "
        uTypColData.SaveColNm = "TAX_PROC_NM"
        uTypColData.XlsDataType = FK12.enmExpExcelFormat.xlText
        FK12.gusrFK12_ColPivt.Add(uTypColData)

        '伝区・伝区略称
        uTypColData = New FK12.gtypExpCol
        uTypColData.JpnColNm = "伝区・伝区略称"
        ' From here on the columns come from the line table B, so each order line produces one row
        ' with its header values repeated.
        uTypColData.SqlColNm = "(B.DENKU_CD + ' ' + DN.DENKU_RM) AS DENKU_CD_NM "
        uTypColData.SaveColNm = "DENKU_CD_NM"
        uTypColData.XlsDataType = FK12.enmExpExcelFormat.xlText
        FK12.gusrFK12_ColPivt.Add(uTypColData)

        '入荷区分
        uTypColData = New FK12.gtypExpCol
        uTypColData.JpnColNm = "入荷区分"
        ' The receipt flag is exported as its raw number in general format, with no label mapping.
        uTypColData.SqlColNm = "B.NYUUKA_FL "
        uTypColData.SaveColNm = "NYUUKA_FL"
        uTypColData.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
        FK12.gusrFK12_ColPivt.Add(uTypColData)

        ' The warehouse setting also controls the warehouse-kind column at the end of the list, so
        ' both appear or neither does.
        If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
            '倉庫
            uTypColData = New FK12.gtypExpCol
            uTypColData.JpnColNm = "倉庫コード・倉庫略名"
            uTypColData.SqlColNm = "(B.SOUKO_CD + ' ' + IsNull(SO.SOUKO_RM, '')) AS SOUKO_CD_RM "
            uTypColData.SaveColNm = "SOUKO_CD_RM"
            uTypColData.XlsDataType = FK12.enmExpExcelFormat.xlText
            FK12.gusrFK12_ColPivt.Add(uTypColData)
        End If

        '商品コード・略名
        uTypColData = New FK12.gtypExpCol
        uTypColData.JpnColNm = "商品コード・商品略名"
        ' The two spaces inside the SQL text are only whitespace. The literal is still a single
        ' space, so the output reads "code name".
        uTypColData.SqlColNm = "(B.HIN_CD + ' '  + HN.HIN_RM) AS HIN_CD_RM "
        uTypColData.SaveColNm = "HIN_CD_RM"
        uTypColData.XlsDataType = FK12.enmExpExcelFormat.xlText
        FK12.gusrFK12_ColPivt.Add(uTypColData)

        '規格
        uTypColData = New FK12.gtypExpCol
        ' The caption comes from the configured FK01.gstrKIKAKU_TITLE rather than a fixed text, so
        ' the header follows the site's wording for this field.
        uTypColData.JpnColNm = FK01.gstrKIKAKU_TITLE
        uTypColData.SqlColNm = "B.KIKAKU "
        uTypColData.SaveColNm = "KIKAKU"
        uTypColData.XlsDataType = FK12.enmExpExcelFormat.xlText
        FK12.gusrFK12_ColPivt.Add(uTypColData)

        '商品種別ｺｰﾄﾞ・商品種別略名
        uTypColData = New FK12.gtypExpCol
        uTypColData.JpnColNm = "商品種別ｺｰﾄﾞ・商品種別略名"
        uTypColData.SqlColNm = "(B.HIN_SYU_CD + ' ' + IsNull(HNS.HIN_SYU_RM, '')) AS HIN_SYU_CD_RM "
        uTypColData.SaveColNm = "HIN_SYU_CD_RM"
        uTypColData.XlsDataType = FK12.enmExpExcelFormat.xlText
        FK12.gusrFK12_ColPivt.Add(uTypColData)

        '課税区分ｺｰﾄﾞ・消費税等率
        uTypColData = New FK12.gtypExpCol
        uTypColData.JpnColNm = "課税区分ｺｰﾄﾞ・消費税等率"
        ' When KAZEI_CD is empty the CASE returns '' and the result is just the joining space.
        ' Otherwise the tax rate is converted to a three-character text and appended after the
        ' code.
        uTypColData.SqlColNm = "(B.KAZEI_CD + ' ' + (CASE B.KAZEI_CD WHEN '' THEN '' ELSE CONVERT(CHAR(3), B.ZEIRIT) END)) AS KAZEI_CD_RIT "
        uTypColData.SaveColNm = "KAZEI_CD_RIT"
        uTypColData.XlsDataType = FK12.enmExpExcelFormat.xlText
        FK12.gusrFK12_ColPivt.Add(uTypColData)

        '明細納期年月
        uTypColData = New FK12.gtypExpCol
        uTypColData.JpnColNm = "明細納期年月"
        ' The line due date gets the MEI_ prefix so its result names do not clash with NOUKI_YM
        ' and NOUKI_YMD, which come from the header table.
        uTypColData.SqlColNm = "CONVERT(CHAR(6), B.NOUKI_YMD) AS MEI_NOUKI_YM "
        uTypColData.SaveColNm = "MEI_NOUKI_YM"
        uTypColData.XlsDataType = FK12.enmExpExcelFormat.xlYm
        FK12.gusrFK12_ColPivt.Add(uTypColData)

        '明細納期
        uTypColData = New FK12.gtypExpCol
        uTypColData.JpnColNm = "明細納期"
        ' The AS alias is needed because a bare B.NOUKI_YMD would return the same column name as
        ' the header H.NOUKI_YMD.
        uTypColData.SqlColNm = "B.NOUKI_YMD AS MEI_NOUKI_YMD"
        uTypColData.SaveColNm = "MEI_NOUKI_YMD"
        uTypColData.XlsDataType = FK12.enmExpExcelFormat.xlYmd
        FK12.gusrFK12_ColPivt.Add(uTypColData)

        '原単価区分
        uTypColData = New FK12.gtypExpCol
        uTypColData.JpnColNm = "原単価区分"
        ' Lines whose product code is ZEIKIN get an empty unit-price class, and all other lines
        ' show G_TANKA_FL as stored. The alias follows the CASE without AS, which SQL allows.
        uTypColData.SqlColNm = "CASE B.HIN_CD WHEN 'ZEIKIN' THEN '' ELSE B.G_TANKA_FL END G_TANKA_FL "
        uTypColData.SaveColNm = "G_TANKA_FL"
        uTypColData.XlsDataType = FK12.enmExpExcelFormat.xlText
        FK12.gusrFK12_ColPivt.Add(uTypColData)

        ' Pack quantity and case count are included only when that feature is enabled. Both use
        ' whole-number formatting with zero decimals.
        If FK01.gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Ari Then
            '入数
            uTypColData = New FK12.gtypExpCol
            uTypColData.JpnColNm = "入数"
            uTypColData.SqlColNm = "B.IRI_SUR "
            uTypColData.SaveColNm = "IRI_SUR"
            uTypColData.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
            uTypColData.FormatStr = "#,##0"
            uTypColData.SyosuKeta = 0
            FK12.gusrFK12_ColPivt.Add(uTypColData)

            'ケース
            uTypColData = New FK12.gtypExpCol
            uTypColData.JpnColNm = "ケース"
            uTypColData.SqlColNm = "B.CASE_SUR "
            uTypColData.SaveColNm = "CASE_SUR"
            uTypColData.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
            uTypColData.FormatStr = "#,##0"
            uTypColData.SyosuKeta = 0
            FK12.gusrFK12_ColPivt.Add(uTypColData)
        End If

        '数量
        uTypColData = New FK12.gtypExpCol
        uTypColData.JpnColNm = "数量"
        uTypColData.SqlColNm = "B.SUR "
        uTypColData.SaveColNm = "SUR"
        uTypColData.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
        ' The number pattern and decimal count for quantity come from FK01 settings, so the export
        ' keeps the configured precision. Weight, balance and unit price follow the same pairing.
        uTypColData.FormatStr = FK01.gstrFmtSurSyosuDisp
        uTypColData.SyosuKeta = FK01.gKetaSUR_SYOSU_DISP
        FK12.gusrFK12_ColPivt.Add(uTypColData)

        '重量
        uTypColData = New FK12.gtypExpCol
        uTypColData.JpnColNm = "重量"
        uTypColData.SqlColNm = "B.JUR "
        uTypColData.SaveColNm = "JUR"
        uTypColData.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
        uTypColData.FormatStr = FK01.gstrFmtJurSyosuDisp
        uTypColData.SyosuKeta = FK01.gKetaJUR_SYOSU_DISP
        FK12.gusrFK12_ColPivt.Add(uTypColData)

        '発注残数
        uTypColData = New FK12.gtypExpCol
        uTypColData.JpnColNm = "発注残数"
        ' The balance is ordered quantity minus received quantity, with ISNULL turning a missing
        ' receipt into 0. For example, 100 ordered with 30 received gives 70, and 100 ordered with
        ' nothing received gives 100.
        uTypColData.SqlColNm = "(B.SUR - ISNULL(NYUUKA.SIR_SUR,0)) AS ZAN_SUR "
        uTypColData.SaveColNm = "ZAN_SUR"
        uTypColData.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
        uTypColData.FormatStr = FK01.gstrFmtSurSyosuDisp
        ' The balance uses the quantity format and digit count, so it lines up with the quantity
        ' column.
        uTypColData.SyosuKeta = FK01.gKetaSUR_SYOSU_DISP
        FK12.gusrFK12_ColPivt.Add(uTypColData)

        '単位
        uTypColData = New FK12.gtypExpCol
        uTypColData.JpnColNm = "単位名"
        uTypColData.SqlColNm = "B.TANI_NM "
        uTypColData.SaveColNm = "TANI_NM"
        uTypColData.XlsDataType = FK12.enmExpExcelFormat.xlText
        FK12.gusrFK12_ColPivt.Add(uTypColData)

        '単価
        uTypColData = New FK12.gtypExpCol
        uTypColData.JpnColNm = "単価"
        uTypColData.SqlColNm = "B.TANKA "
        uTypColData.SaveColNm = "TANKA"
        uTypColData.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
        uTypColData.FormatStr = FK01.gstrFmtTankaSyosuDisp
        uTypColData.SyosuKeta = FK01.gKetaTANKA_SYOSU_DISP
        FK12.gusrFK12_ColPivt.Add(uTypColData)

        '金額
        uTypColData = New FK12.gtypExpCol
        uTypColData.JpnColNm = "金額"
        uTypColData.SqlColNm = " B.KIN "
        uTypColData.SaveColNm = "KIN"
        uTypColData.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
        ' Yen amounts use a whole-number pattern. SyosuKeta is left at the default of the new
        ' instance.
        uTypColData.FormatStr = "#,##0"
        FK12.gusrFK12_ColPivt.Add(uTypColData)

        '税抜金額
        uTypColData = New FK12.gtypExpCol
        uTypColData.JpnColNm = "税抜金額"
        uTypColData.SqlColNm = " B.ZEIOFF "
        uTypColData.SaveColNm = "ZEIOFF"
        uTypColData.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
        uTypColData.FormatStr = "#,##0"
        FK12.gusrFK12_ColPivt.Add(uTypColData)

        '明細消費税
        uTypColData = New FK12.gtypExpCol
        uTypColData.JpnColNm = "明細消費税"
        uTypColData.SqlColNm = " B.ZEI "
        uTypColData.SaveColNm = "ZEI"
        uTypColData.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
        uTypColData.FormatStr = "#,##0"
        FK12.gusrFK12_ColPivt.Add(uTypColData)

        '税込金額
        uTypColData = New FK12.gtypExpCol
        uTypColData.JpnColNm = "税込金額"
        ' The tax-inclusive amount is computed in the query from the line's taxed-out amount and
        ' tax. For example, 1000 plus 100 gives 1100.
        uTypColData.SqlColNm = " (B.ZEIOFF + B.ZEI) AS ZEIKOMI "
        uTypColData.SaveColNm = "ZEIKOMI"
        uTypColData.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
        uTypColData.FormatStr = "#,##0"
        FK12.gusrFK12_ColPivt.Add(uTypColData)

        '一括消費税
        uTypColData = New FK12.gtypExpCol
        uTypColData.JpnColNm = "一括消費税"
        ' The bulk consumption tax is exported as its own column and is not included in the
        ' tax-inclusive total above.
        uTypColData.SqlColNm = "B.IKKATUZEI "
        uTypColData.SaveColNm = "IKKATUZEI"
        uTypColData.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
        uTypColData.FormatStr = "#,##0"
        FK12.gusrFK12_ColPivt.Add(uTypColData)

        ' These foreign-currency line columns use the same setting as the header currency and
        ' rate. All four therefore appear together or are all absent.
        If FK01.gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Ari Then
            '*****　外貨入力機能使用時表示項目　*****
            '外貨単価
            uTypColData = New FK12.gtypExpCol
            ' The foreign unit price and amount both use four decimals, matching the rate column.
            uTypColData.JpnColNm = "外貨単価"
            uTypColData.SqlColNm = "B.GAI_TANKA "
            uTypColData.SaveColNm = "GAI_TANKA"
            uTypColData.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
            uTypColData.FormatStr = "#,##0.0000"
            uTypColData.SyosuKeta = 4
            FK12.gusrFK12_ColPivt.Add(uTypColData)

            '外貨金額
            uTypColData = New FK12.gtypExpCol
            uTypColData.JpnColNm = "外貨金額"
            uTypColData.SqlColNm = " B.GAI_KIN "
            uTypColData.SaveColNm = "GAI_KIN"
            uTypColData.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
            uTypColData.FormatStr = "#,##0.0000"
            uTypColData.SyosuKeta = 4
            FK12.gusrFK12_ColPivt.Add(uTypColData)
        End If

        '備考１
        uTypColData = New FK12.gtypExpCol
        uTypColData.JpnColNm = "備考１"
        uTypColData.SqlColNm = "B.BIKOU "
        uTypColData.SaveColNm = "BIKOU"
        uTypColData.XlsDataType = FK12.enmExpExcelFormat.xlText
        FK12.gusrFK12_ColPivt.Add(uTypColData)

        '備考２
        uTypColData = New FK12.gtypExpCol
        uTypColData.JpnColNm = "備考２"
        uTypColData.SqlColNm = "B.BIKOU2 "
        uTypColData.SaveColNm = "BIKOU2"
        uTypColData.XlsDataType = FK12.enmExpExcelFormat.xlText
        FK12.gusrFK12_ColPivt.Add(uTypColData)

        '受注No
        uTypColData = New FK12.gtypExpCol
        uTypColData.JpnColNm = "受注No"
        uTypColData.SqlColNm = "B.JYU_NO "
        uTypColData.SaveColNm = "JYU_NO"
        uTypColData.XlsDataType = FK12.enmExpExcelFormat.xlText
        FK12.gusrFK12_ColPivt.Add(uTypColData)

        'JYU_LINE_NO
        uTypColData = New FK12.gtypExpCol
        uTypColData.JpnColNm = "受注行No"
        ' Lines with no matching JB row get the ISNULL fallback instead of NULL.
        uTypColData.SqlColNm = "IsNull(JB.LINE_NO, '') AS JYU_LINE_NO"
        uTypColData.SaveColNm = "JYU_LINE_NO"
        uTypColData.XlsDataType = FK12.enmExpExcelFormat.xlText
        FK12.gusrFK12_ColPivt.Add(uTypColData)

        'マーク
        uTypColData = New FK12.gtypExpCol
        uTypColData.JpnColNm = "マーク"
        uTypColData.SqlColNm = "B.CHECK_MK "
        uTypColData.SaveColNm = "CHECK_MK"
        uTypColData.XlsDataType = FK12.enmExpExcelFormat.xlText
        FK12.gusrFK12_ColPivt.Add(uTypColData)

        '入力担当者コード
        uTypColData = New FK12.gtypExpCol
        uTypColData.JpnColNm = "入力担当者コード"
        uTypColData.SqlColNm = "B.INPMAN "
        uTypColData.SaveColNm = "INPMAN"
        uTypColData.XlsDataType = FK12.enmExpExcelFormat.xlText
        FK12.gusrFK12_ColPivt.Add(uTypColData)

        '仕入先分類ｺｰﾄﾞ１～５・仕入先分類名１～５
        Dim i As Integer
        ' Each pass builds one supplier classification column. The index is appended to the code
        ' column, to the joined alias SKB1 to SKB5 and to the result alias. For example, i = 2
        ' reads SK.SIRSK_BNR_CD2 and SKB2.SIRSK_BNR_NM.
        For i = 1 To 5
            uTypColData = New FK12.gtypExpCol
            ' The index is concatenated into the caption, so i = 3 gives "仕入先分類コード3・仕入先分類略名3".
            uTypColData.JpnColNm = "仕入先分類コード" & i & "・仕入先分類略名" & i
            uTypColData.SqlColNm = "(SK.SIRSK_BNR_CD" & i & " + ' '  + IsNull(SKB" & i & ".SIRSK_BNR_NM, '')) AS SIRSK_BNR_CD_NM" & i & " "
            uTypColData.SaveColNm = "SIRSK_BNR_CD_RM" & i
            uTypColData.XlsDataType = FK12.enmExpExcelFormat.xlText
            FK12.gusrFK12_ColPivt.Add(uTypColData)
        Next i

        '仕入先区分1～5
        If FK01.gstrSIRSK_KBN1 <> "" Then
            uTypColData = New FK12.gtypExpCol
            uTypColData.JpnColNm = "仕入先区分." & FK01.gstrSIRSK_KBN1
            uTypColData.SqlColNm = "SK.SIRSK_KBN1 "
            uTypColData.SaveColNm = "SIRSK_KBN1"
            uTypColData.XlsDataType = FK12.enmExpExcelFormat.xlText
            FK12.gusrFK12_ColPivt.Add(uTypColData)
        End If
        If FK01.gstrSIRSK_KBN2 <> "" Then
            uTypColData = New FK12.gtypExpCol
            uTypColData.JpnColNm = "仕入先区分." & FK01.gstrSIRSK_KBN2
            uTypColData.SqlColNm = "SK.SIRSK_KBN2 "
            uTypColData.SaveColNm = "SIRSK_KBN2"
            uTypColData.XlsDataType = FK12.enmExpExcelFormat.xlText
            FK12.gusrFK12_ColPivt.Add(uTypColData)
        End If
        If FK01.gstrSIRSK_KBN3 <> "" Then
            uTypColData = New FK12.gtypExpCol
            uTypColData.JpnColNm = "仕入先区分." & FK01.gstrSIRSK_KBN3
            uTypColData.SqlColNm = "SK.SIRSK_KBN3 "
            uTypColData.SaveColNm = "SIRSK_KBN3"
            uTypColData.XlsDataType = FK12.enmExpExcelFormat.xlText
            FK12.gusrFK12_ColPivt.Add(uTypColData)
        End If
        If FK01.gstrSIRSK_KBN4 <> "" Then
            uTypColData = New FK12.gtypExpCol
            uTypColData.JpnColNm = "仕入先区分." & FK01.gstrSIRSK_KBN4
            uTypColData.SqlColNm = "SK.SIRSK_KBN4 "
            uTypColData.SaveColNm = "SIRSK_KBN4"
            uTypColData.XlsDataType = FK12.enmExpExcelFormat.xlText
            FK12.gusrFK12_ColPivt.Add(uTypColData)
        End If
        If FK01.gstrSIRSK_KBN5 <> "" Then
            uTypColData = New FK12.gtypExpCol
            uTypColData.JpnColNm = "仕入先区分." & FK01.gstrSIRSK_KBN5
            uTypColData.SqlColNm = "SK.SIRSK_KBN5 "
            uTypColData.SaveColNm = "SIRSK_KBN5"
            uTypColData.XlsDataType = FK12.enmExpExcelFormat.xlText
            FK12.gusrFK12_ColPivt.Add(uTypColData)
        End If
        ' Domestic or overseas is shown only when the foreign-currency setting is Ari. GAIKOKU_FL
        ' 1 gives 海外, and any other value, including NULL, gives 国内.
        If FK01.gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Ari Then
            uTypColData = New FK12.gtypExpCol
            uTypColData.JpnColNm = "国内・海外"
            uTypColData.SqlColNm = "(CASE SK.GAIKOKU_FL WHEN 1 THEN '海外' ELSE '国内' END) AS GAIKOKU_FL_NM"
            uTypColData.SaveColNm = "GAIKOKU_FL_NM"
            uTypColData.XlsDataType = FK12.enmExpExcelFormat.xlText
            FK12.gusrFK12_ColPivt.Add(uTypColData)
        End If

        '商品分類ｺｰﾄﾞ１～６、商品分類名１～６
        Dim x As Integer
        ' Each pass builds one product classification column. The loop index picks the table alias
        ' HNB1 to HNB6 and the result alias.
        For x = 1 To 6
            uTypColData = New FK12.gtypExpCol
            ' The caption comes from the configured name of classification x. For example, x = 3
            ' builds it from FK01.gstrHIN_BNR3 followed by "ｺｰﾄﾞ・" and the same name plus "名".
            Select Case x
                Case 1
                    uTypColData.JpnColNm = FK01.gstrHIN_BNR1 & "ｺｰﾄﾞ・" & FK01.gstrHIN_BNR1 & "名"
                Case 2
                    uTypColData.JpnColNm = FK01.gstrHIN_BNR2 & "ｺｰﾄﾞ・" & FK01.gstrHIN_BNR2 & "名"
                Case 3
                    uTypColData.JpnColNm = FK01.gstrHIN_BNR3 & "ｺｰﾄﾞ・" & FK01.gstrHIN_BNR3 & "名"
                Case 4
                    uTypColData.JpnColNm = FK01.gstrHIN_BNR4 & "ｺｰﾄﾞ・" & FK01.gstrHIN_BNR4 & "名"
                Case 5
                    uTypColData.JpnColNm = FK01.gstrHIN_BNR5 & "ｺｰﾄﾞ・" & FK01.gstrHIN_BNR5 & "名"
                Case 6
                    uTypColData.JpnColNm = FK01.gstrHIN_BNR6 & "ｺｰﾄﾞ・" & FK01.gstrHIN_BNR6 & "名"
            End Select
            ' For x = 4 this reads HN.HIN_BNR_CD4 and HNB4.HIN_BNR_NM and names the result
            ' HIN_BNR_CD_NM4, which matches SaveColNm.
            uTypColData.SqlColNm = "(HN.HIN_BNR_CD" & x & " + ' ' + IsNull(HNB" & x & ".HIN_BNR_NM, '')) AS HIN_BNR_CD_NM" & x & " "
            uTypColData.SaveColNm = "HIN_BNR_CD_NM" & x
            uTypColData.XlsDataType = FK12.enmExpExcelFormat.xlText
            FK12.gusrFK12_ColPivt.Add(uTypColData)
        Next

        '商品区分1～5
        If FK01.gstrHIN_KBN1 <> "" Then
            uTypColData = New FK12.gtypExpCol
            uTypColData.JpnColNm = "商品区分." & FK01.gstrHIN_KBN1
            uTypColData.SqlColNm = "HN.HIN_KBN1 "
            uTypColData.SaveColNm = "HIN_KBN1"
            uTypColData.XlsDataType = FK12.enmExpExcelFormat.xlText
            FK12.gusrFK12_ColPivt.Add(uTypColData)
        End If
        If FK01.gstrHIN_KBN2 <> "" Then
            uTypColData = New FK12.gtypExpCol
            uTypColData.JpnColNm = "商品区分." & FK01.gstrHIN_KBN2
            uTypColData.SqlColNm = "HN.HIN_KBN2 "
            uTypColData.SaveColNm = "HIN_KBN2"
            uTypColData.XlsDataType = FK12.enmExpExcelFormat.xlText
            FK12.gusrFK12_ColPivt.Add(uTypColData)
        End If
        If FK01.gstrHIN_KBN3 <> "" Then
            uTypColData = New FK12.gtypExpCol
            uTypColData.JpnColNm = "商品区分." & FK01.gstrHIN_KBN3
            uTypColData.SqlColNm = "HN.HIN_KBN3 "
            uTypColData.SaveColNm = "HIN_KBN3"
            uTypColData.XlsDataType = FK12.enmExpExcelFormat.xlText
            FK12.gusrFK12_ColPivt.Add(uTypColData)
        End If
        If FK01.gstrHIN_KBN4 <> "" Then
            uTypColData = New FK12.gtypExpCol
            uTypColData.JpnColNm = "商品区分." & FK01.gstrHIN_KBN4
            uTypColData.SqlColNm = "HN.HIN_KBN4 "
            uTypColData.SaveColNm = "HIN_KBN4"
            uTypColData.XlsDataType = FK12.enmExpExcelFormat.xlText
            FK12.gusrFK12_ColPivt.Add(uTypColData)
        End If
        If FK01.gstrHIN_KBN5 <> "" Then
            uTypColData = New FK12.gtypExpCol
            uTypColData.JpnColNm = "商品区分." & FK01.gstrHIN_KBN5
            uTypColData.SqlColNm = "HN.HIN_KBN5 "
            uTypColData.SaveColNm = "HIN_KBN5"
            uTypColData.XlsDataType = FK12.enmExpExcelFormat.xlText
            FK12.gusrFK12_ColPivt.Add(uTypColData)
        End If

        ' The warehouse kind is mapped from SO.SOUKO_KBN: 0 gives 直送, 1 gives 自社, 2 gives 預け, and
        ' anything else, NULL included, gives an empty text.
        If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
            '倉庫区分
            uTypColData = New FK12.gtypExpCol
            uTypColData.JpnColNm = "倉庫区分名"
            uTypColData.SqlColNm = "CASE SO.SOUKO_KBN WHEN 0 THEN '直送' WHEN 1 THEN '自社' WHEN 2 THEN '預け' ELSE '' END AS SOUKO_KBN "
            uTypColData.SaveColNm = "SOUKO_KBN"
            uTypColData.XlsDataType = FK12.enmExpExcelFormat.xlText
            FK12.gusrFK12_ColPivt.Add(uTypColData)
        End If
    End Sub

End Class
