' Builds the ordered list of column definitions in gusrFK12_ColEdit for an Excel export of order
' header (H) and order line (B) data. Each entry pairs a Japanese header caption with a SQL select
' fragment, the result column name the fragment yields (SaveColNm) and an Excel cell format, plus
' a number format string and decimal places for some numeric columns. The fragments use the table
' aliases H, B, SK, SEQ, TI, TN, BK, JG, DN, NYUUKA, SO, HN, HNS, JB, SKB1 to SKB5 and HNB1 to
' HNB6, so whatever query they are placed into must expose all of those aliases. Global switches
' and caption strings decide which optional columns appear and what some headers read, so those
' globals must hold their final values before this method runs. Entries keep the order of the Add
' calls, so moving a block moves its column.
Partial Public Class PurchaseDetailForm
    Inherits FRM_COM01_001

#Region "Excel出力設定"
    ''' <summary>
    ''' Excel出力に関する設定
    ''' </summary>
    Private Sub SubSetExportCol_Edit()

        ' A fresh list replaces any earlier one, so calling this method again rebuilds the columns
        ' instead of appending duplicates. With every switch off and no division captions set, the
        ' list ends with 84 entries. With the foreign-trade, warehouse and pack/case switches on
        ' and all ten division captions set, it ends with 107 entries.
        gusrFK12_ColEdit = New List(Of FK12.gtypExpCol)
        ' One variable is reused for every column, but each block assigns a New instance before
        ' setting fields, so a FormatStr or SyosuKeta set on an earlier column never carries over
        ' to the next one.
        Dim typExp As FK12.gtypExpCol

        '発注データNo	H.HDATA_NO 
        '発注No	H.HTU_NO 
        typExp = New FK12.gtypExpCol
        ' Each entry gets the same set of fields: the header text shown in Excel, the SQL
        ' fragment, the result column name, and the cell format.
        typExp.JpnColNm = "発注データNo"
        typExp.SqlColNm = "H.HDATA_NO "
        ' For a plain column reference, SaveColNm is the bare column name without the alias,
        ' because that is the name SQL gives the result column. For example, "H.HDATA_NO " yields
        ' a column named HDATA_NO.
        typExp.SaveColNm = "HDATA_NO"
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typExp)

        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "発注No"
        typExp.SqlColNm = "H.HTU_NO "
        typExp.SaveColNm = "HTU_NO"
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typExp)

        '仕入先コード	H.SIRSK_CD 
        '仕入先名	SK.SIRSK_RM 
        '支払先コード	SK.SIHSK_CD 
        '支払先略名	SEQ.SIRSK_RM 
        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "仕入先コード"
        typExp.SqlColNm = "H.SIRSK_CD "
        typExp.SaveColNm = "SIRSK_CD"
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typExp)

        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "仕入先略名"
        typExp.SqlColNm = "SK.SIRSK_RM "
        typExp.SaveColNm = "SIRSK_RM"
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typExp)

        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "支払先コード"
        typExp.SqlColNm = "SK.SIHSK_CD "
        typExp.SaveColNm = "SIHSK_CD"
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typExp)

        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "支払先略名"
        ' The payee short name comes from alias SEQ, not SK, although it reads the same SIRSK_RM
        ' column. The AS alias gives it a distinct result name, SIHSK_RM, so it does not clash
        ' with the supplier short name on the line above. IsNull turns a NULL into an empty
        ' string.
        typExp.SqlColNm = "IsNull(SEQ.SIRSK_RM, '') AS SIHSK_RM "
        typExp.SaveColNm = "SIHSK_RM"
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typExp)

        '決算年月日	H.SETL_YMD 
        '発注日	H.DEN_YMD 
        '納期 H.NOUKI_YMD
        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "決算年月日"
        typExp.SqlColNm = "H.SETL_YMD "
        typExp.SaveColNm = "SETL_YMD"
        ' The settlement date uses the xl99ToDD format, while the two dates that follow use xlYmd,
        ' so the three date columns are written to Excel in different formats.
        typExp.XlsDataType = FK12.enmExpExcelFormat.xl99ToDD
        gusrFK12_ColEdit.Add(typExp)

        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "発注日"
        typExp.SqlColNm = "H.DEN_YMD "
        typExp.SaveColNm = "DEN_YMD"
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlYmd
        gusrFK12_ColEdit.Add(typExp)

        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "納期"
        typExp.SqlColNm = "H.NOUKI_YMD "
        typExp.SaveColNm = "NOUKI_YMD"
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlYmd
        gusrFK12_ColEdit.Add(typExp)

        '地区コード	H.TIKU_CD 
        '地区名	TI.TIKU_NM
        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "地区コード"
        typExp.SqlColNm = "H.TIKU_CD "
        typExp.SaveColNm = "TIKU_CD"
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typExp)

        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "地区名"
        ' Like the other name lookups below, a computed expression has no result name of its own,
        ' so the AS alias is what makes the column match its SaveColNm.
        typExp.SqlColNm = "IsNull(TI.TIKU_NM,'') AS TIKU_NM "
        typExp.SaveColNm = "TIKU_NM"
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typExp)

        '先方担当者	H.GOTANTOU 
        '営業担当コード	H.TAN_CD 
        '担当略名	TN.TAN_RM
        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "先方担当者"
        typExp.SqlColNm = "H.GOTANTOU "
        typExp.SaveColNm = "GOTANTOU"
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typExp)

        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "営業担当コード"
        typExp.SqlColNm = "H.TAN_CD "
        typExp.SaveColNm = "TAN_CD"
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typExp)

        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "担当略名"
        typExp.SqlColNm = "IsNull(TN.TAN_RM, '') AS TAN_RM "
        typExp.SaveColNm = "TAN_RM"
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typExp)

        '部課コード	H.BUKA_CD 
        '部課略名	BK.BUKA_RM
        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "部課コード"
        typExp.SqlColNm = "H.BUKA_CD "
        typExp.SaveColNm = "BUKA_CD"
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typExp)

        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "部課略名"
        typExp.SqlColNm = "IsNull(BK.BUKA_RM, '') AS BUKA_RM "
        typExp.SaveColNm = "BUKA_RM"
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typExp)

        '事業所コード	H.JIGYOU_CD 
        '事業所略名	JG.JIGYOU_RM 
        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "事業所コード"
        typExp.SqlColNm = "H.JIGYOU_CD "
        typExp.SaveColNm = "JIGYOU_CD"
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typExp)

        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "事業所略名"
        typExp.SqlColNm = "IsNull(JG.JIGYOU_RM, '') AS JIGYOU_RM "
        typExp.SaveColNm = "JIGYOU_RM"
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typExp)

        '直送先コード	H.CHOKUSO_CD 
        '直送先名1	H.CHOKUSO_NM1 
        '直送先名2	H.CHOKUSO_NM2 
        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "直送先コード"
        typExp.SqlColNm = "H.CHOKUSO_CD "
        typExp.SaveColNm = "CHOKUSO_CD"
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typExp)

        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "直送先名1"
        typExp.SqlColNm = "H.CHOKUSO_NM1 "
        typExp.SaveColNm = "CHOKUSO_NM1"
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typExp)

        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "直送先名2"
        typExp.SqlColNm = "H.CHOKUSO_NM2 "
        typExp.SaveColNm = "CHOKUSO_NM2"
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typExp)

        '直送先郵便番号	H.POST_NO 
        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "直送先郵便番号"
        typExp.SqlColNm = "H.POST_NO "
        typExp.SaveColNm = "POST_NO"
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typExp)

        '直送先住所1	H.ADR1 
        '直送先住所2	H.ADR2 
        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "直送先住所1"
        typExp.SqlColNm = "H.ADR1 "
        typExp.SaveColNm = "ADR1"
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typExp)

        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "直送先住所2"
        typExp.SqlColNm = "H.ADR2 "
        typExp.SaveColNm = "ADR2"
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typExp)

        If gunyGAIKOKU_RIYO = genmKyokaKbn.Ari Then
            '直送先住所3	H.ADR3 
            '直送先住所4	H.ADR4 
            typExp = New FK12.gtypExpCol
            typExp.JpnColNm = "直送先住所3"
            typExp.SqlColNm = "H.ADR3 "
            typExp.SaveColNm = "ADR3"
            typExp.XlsDataType = FK12.enmExpExcelFormat.xlText
            gusrFK12_ColEdit.Add(typExp)

            typExp = New FK12.gtypExpCol
            typExp.JpnColNm = "直送先住所4"
            typExp.SqlColNm = "H.ADR4 "
            typExp.SaveColNm = "ADR4"
            typExp.XlsDataType = FK12.enmExpExcelFormat.xlText
            gusrFK12_ColEdit.Add(typExp)
        End If

        '直送先電話番号	H.TELNO 
        '直送先 FAX番号 H.FAXNO
        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "直送先電話番号"
        typExp.SqlColNm = "H.TELNO "
        typExp.SaveColNm = "TELNO"
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typExp)

        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "直送先FAX番号"
        typExp.SqlColNm = "H.FAXNO "
        typExp.SaveColNm = "FAXNO"
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typExp)

        ' The shipping method, currency and exchange rate columns also depend on the foreign-trade
        ' switch. They sit between the fax number and the subject, so turning the switch on
        ' changes the position of every later column.
        If gunyGAIKOKU_RIYO = genmKyokaKbn.Ari Then
            ' Ship Via H.SHIP_VIA
            typExp = New FK12.gtypExpCol
            typExp.JpnColNm = "Ship Via"
            typExp.SqlColNm = "H.SHIP_VIA "
            typExp.SaveColNm = "SHIP_VIA"
            typExp.XlsDataType = FK12.enmExpExcelFormat.xlText
            gusrFK12_ColEdit.Add(typExp)

            typExp = New FK12.gtypExpCol
            typExp.JpnColNm = "通貨"
            typExp.SqlColNm = "H.TUKA_CD "
            typExp.SaveColNm = "TUKA_CD"
            typExp.XlsDataType = FK12.enmExpExcelFormat.xlText
            gusrFK12_ColEdit.Add(typExp)

            'レート	H.RATE 
            typExp = New FK12.gtypExpCol
            typExp.JpnColNm = "レート"
            typExp.SqlColNm = "H.RATE "
            typExp.SaveColNm = "RATE"
            typExp.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
            ' The rate is shown with four fixed decimals and thousands separators. For example,
            ' 1.5 displays as 1.5000 and 12345.6789 displays as 12,345.6789. SyosuKeta is set to 4
            ' to match the format.
            typExp.FormatStr = "#,##0.0000"
            typExp.SyosuKeta = 4
            gusrFK12_ColEdit.Add(typExp)
        End If

        '件名	H.KENMEI 
        '摘要コード	H.TEKI_CD 
        '摘要1	H.TEKI_NM1 
        '摘要2	H.TEKI_NM2 
        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "件名"
        typExp.SqlColNm = "H.KENMEI "
        typExp.SaveColNm = "KENMEI"
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typExp)

        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "摘要コード"
        typExp.SqlColNm = "H.TEKI_CD "
        typExp.SaveColNm = "TEKI_CD"
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typExp)

        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "摘要1"
        typExp.SqlColNm = "H.TEKI_NM1 "
        typExp.SaveColNm = "TEKI_NM1"
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typExp)

        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "摘要2"
        typExp.SqlColNm = "H.TEKI_NM2 "
        typExp.SaveColNm = "TEKI_NM2"
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typExp)

        '現掛区分	H.GENKAKE_FL 
        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "現掛区分"
        ' The fragment concatenates to CASE H.GENKAKE_FL WHEN 2 THEN '現金' WHEN 3 THEN '前払' ELSE
        ' '掛' END AS GENKAKE_NM, so the export carries a label rather than the raw code. Any other
        ' value falls to the ELSE label, including NULL, because a simple CASE never matches NULL.
        typExp.SqlColNm = "(CASE H.GENKAKE_FL WHEN " & CStr(2) &
                    " THEN " & "'現金'" &
                    " WHEN " & CStr(3) &
                    " THEN " & "'前払'" &
                    " ELSE '掛' END) " &
                    "AS GENKAKE_NM "
        typExp.SaveColNm = "GENKAKE_NM"
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typExp)

        '税処理区分	H.TAX_PROC_FL 
        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "税処理区分"
        ' This maps the tax-processing code to a label: 0 to 支払時外税, 1 to 伝票毎外税, 3 to 伝票明細毎外税 and 2
        ' to 伝票毎内税. Every other value, and NULL, becomes 税計算無. The WHEN values are distinct, so
        ' their order does not change the result.
        typExp.SqlColNm = "(CASE H.TAX_PROC_FL WHEN " & CStr(0) &
                    " THEN " & "'支払時外税'" &
                    " WHEN " & CStr(1) &
                    " THEN " & "'伝票毎外税'" &
                    " WHEN " & CStr(3) &
                    " THEN " & "'伝票明細毎外税'" &
                    " WHEN " & CStr(2) &
                    " THEN " & "'伝票毎内税'" &
                    " ELSE '税計算無' END) " &
                    "AS TAX_PROC_NM "
        typExp.SaveColNm = "TAX_PROC_NM"
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typExp)

        'メモ	H.MEMO 
        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "メモ"
        typExp.SqlColNm = "H.MEMO "
        typExp.SaveColNm = "MEMO"
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typExp)

        'ファイル	H.FILE_PATH 
        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "ファイル"
        typExp.SqlColNm = "H.FILE_PATH "
        typExp.SaveColNm = "FILE_PATH"
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typExp)

        '明細行No	B.LINE_NO 
        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "明細行No"
        ' Alias B supplies the line-level columns from here on. Its LINE_NO keeps the plain result
        ' name LINE_NO, which is why the order-line number further down needs its own alias.
        typExp.SqlColNm = "B.LINE_NO "
        typExp.SaveColNm = "LINE_NO"
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
        gusrFK12_ColEdit.Add(typExp)

        '伝区	B.DENKU_CD
        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "伝区"
        typExp.SqlColNm = "B.DENKU_CD AS DENKU_CD "
        typExp.SaveColNm = "DENKU_CD"
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typExp)

        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "伝区略称"
        ' This name is not wrapped in IsNull the way the neighbouring name lookups are, so a NULL
        ' DN.DENKU_RM is exported as NULL rather than as an empty string.
        typExp.SqlColNm = "DN.DENKU_RM "
        typExp.SaveColNm = "DENKU_RM"
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typExp)

        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "入荷区分"
        typExp.SqlColNm = "B.NYUUKA_FL "
        typExp.SaveColNm = "NYUUKA_FL"
        ' The receipt flag is exported as a general value with no format string, so Excel shows
        ' the stored number as is.
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
        gusrFK12_ColEdit.Add(typExp)


        '倉庫コード	B.SOUKO_CD 
        '倉庫略名	SO.SOUKO_RM 

        If gunyUSE_SOUKO = genmKyokaKbn.Ari Then
            '倉庫使用する? -> 「倉庫コード」「倉庫名」を設定()
            typExp = New FK12.gtypExpCol
            ' The warehouse code and name are added only when the warehouse switch equals Ari. The
            ' same switch also controls the warehouse-type column at the very end, so it adds
            ' three columns in total.
            typExp.JpnColNm = "倉庫コード"
            typExp.SqlColNm = "B.SOUKO_CD "
            typExp.SaveColNm = "SOUKO_CD"
            typExp.XlsDataType = FK12.enmExpExcelFormat.xlText
            gusrFK12_ColEdit.Add(typExp)

            typExp = New FK12.gtypExpCol
            typExp.JpnColNm = "倉庫略名"
            typExp.SqlColNm = "IsNull(SO.SOUKO_RM, '') AS SOUKO_RM "
            typExp.SaveColNm = "SOUKO_RM"
            typExp.XlsDataType = FK12.enmExpExcelFormat.xlText
            gusrFK12_ColEdit.Add(typExp)
        End If

        '商品コード	B.HIN_CD 
        '品名	B.HIN_NM1 
        '規格	B.KIKAKU 
        '商品種別コード	B.HIN_SYU_CD 
        '商品種別略名	HNS.HIN_SYU_RM 
        '課税区分ｺｰﾄﾞ	B.KAZEI_CD 
        '消費税等率	B.ZEIRIT
        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "商品コード"
        typExp.SqlColNm = "B.HIN_CD "
        typExp.SaveColNm = "HIN_CD"
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typExp)

        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "品名"
        typExp.SqlColNm = "B.HIN_NM1 "
        typExp.SaveColNm = "HIN_NM1"
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typExp)

        typExp = New FK12.gtypExpCol
        ' The header caption for the specification column comes from the global gstrKIKAKU_TITLE
        ' instead of a fixed string, so whatever that global holds becomes the header text.
        typExp.JpnColNm = gstrKIKAKU_TITLE
        typExp.SqlColNm = "B.KIKAKU "
        typExp.SaveColNm = "KIKAKU"
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typExp)

        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "商品種別コード"
        typExp.SqlColNm = "B.HIN_SYU_CD "
        typExp.SaveColNm = "HIN_SYU_CD"
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typExp)

        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "商品種別略名"
        typExp.SqlColNm = "IsNull(HNS.HIN_SYU_RM, '') AS HIN_SYU_RM "
        typExp.SaveColNm = "HIN_SYU_RM"
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typExp)

        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "課税区分ｺｰﾄﾞ"
        typExp.SqlColNm = "B.KAZEI_CD "
        typExp.SaveColNm = "KAZEI_CD"
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typExp)

        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "消費税等率"
        ' The tax rate is replaced by NULL when the tax class code is an empty string, so such
        ' lines show a blank cell instead of their stored ZEIRIT. For example, with KAZEI_CD ''
        ' the cell is blank; with any other code the stored rate is shown.
        typExp.SqlColNm = "(CASE B.KAZEI_CD WHEN '' THEN Null ELSE B.ZEIRIT END) AS ZEIRIT "
        typExp.SaveColNm = "ZEIRIT"
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
        gusrFK12_ColEdit.Add(typExp)

        '原単価区分	B.G_TANKA_FL
        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "原単価区分"
        ' Lines whose product code is exactly 'ZEIKIN' export an empty cost-price flag; every
        ' other line exports B.G_TANKA_FL. The alias is written without AS, which T-SQL accepts.
        typExp.SqlColNm = "CASE B.HIN_CD WHEN 'ZEIKIN' THEN '' ELSE B.G_TANKA_FL END G_TANKA_FL "
        typExp.SaveColNm = "G_TANKA_FL"
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typExp)

        '入数	B.IRI_SUR 
        'ケース	B.CASE_SUR 
        If gunyUSE_IRISU_CASE = genmKyokaKbn.Ari Then
            '入数・ケース 使用する ?
            typExp = New FK12.gtypExpCol
            ' Pack quantity and case count are added only when the pack/case switch equals Ari.
            ' Both use a zero-decimal format with thousands separators, so 1234 shows as 1,234.
            typExp.JpnColNm = "入数"
            typExp.SqlColNm = "B.IRI_SUR "
            typExp.SaveColNm = "IRI_SUR"
            typExp.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
            typExp.FormatStr = "#,##0"
            typExp.SyosuKeta = 0
            gusrFK12_ColEdit.Add(typExp)

            typExp = New FK12.gtypExpCol
            typExp.JpnColNm = "ケース"
            typExp.SqlColNm = "B.CASE_SUR "
            typExp.SaveColNm = "CASE_SUR"
            typExp.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
            typExp.FormatStr = "#,##0"
            typExp.SyosuKeta = 0
            gusrFK12_ColEdit.Add(typExp)
        End If

        '数量	B.SUR 
        '重量	B.JUR 
        '単位名	B.TANI_NM 
        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "数量"
        typExp.SqlColNm = "B.SUR "
        typExp.SaveColNm = "SUR"
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
        ' The quantity and weight formats and their decimal places come from globals, so the
        ' number of decimals shown follows the program-wide display settings rather than a fixed
        ' value here.
        typExp.FormatStr = gstrFmtSurSyosuDisp
        typExp.SyosuKeta = gKetaSUR_SYOSU_DISP
        gusrFK12_ColEdit.Add(typExp)

        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "重量"
        typExp.SqlColNm = "B.JUR "
        typExp.SaveColNm = "JUR"
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
        typExp.FormatStr = gstrFmtJurSyosuDisp
        typExp.SyosuKeta = gKetaJUR_SYOSU_DISP
        gusrFK12_ColEdit.Add(typExp)


        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "発注残数"
        ' The remaining order quantity is the line quantity minus the received quantity from
        ' NYUUKA, with a missing received value counted as 0. For example, a quantity of 10 with 4
        ' received gives 6, and a quantity of 10 with nothing received gives 10.
        typExp.SqlColNm = "(B.SUR - ISNULL(NYUUKA.SIR_SUR,0)) AS ZAN_SUR "
        typExp.SaveColNm = "ZAN_SUR"
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
        ' This reuses the quantity format and decimal places so that the remaining quantity lines
        ' up with the quantity column.
        typExp.FormatStr = gstrFmtSurSyosuDisp
        typExp.SyosuKeta = gKetaSUR_SYOSU_DISP
        gusrFK12_ColEdit.Add(typExp)


        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "単位名"
        typExp.SqlColNm = "B.TANI_NM "
        typExp.SaveColNm = "TANI_NM"
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typExp)

        '単価	B.TANKA 
        '金額	B.KIN
        '税抜金額	B.ZEIOFF 
        '明細消費税	B.ZEI 
        '一括消費税	B.IKKATUZEI 
        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "単価"
        typExp.SqlColNm = "B.TANKA "
        typExp.SaveColNm = "TANKA"
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
        typExp.FormatStr = gstrFmtTankaSyosuDisp
        typExp.SyosuKeta = gKetaTANKA_SYOSU_DISP
        gusrFK12_ColEdit.Add(typExp)

        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "金額"
        typExp.SqlColNm = " B.KIN "
        typExp.SaveColNm = "KIN"
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
        ' Amount columns use a whole-number format with thousands separators, so 1234567 shows as
        ' 1,234,567.
        typExp.FormatStr = "#,##0"
        gusrFK12_ColEdit.Add(typExp)

        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "税抜金額"
        typExp.SqlColNm = " B.ZEIOFF "
        typExp.SaveColNm = "ZEIOFF"
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
        typExp.FormatStr = "#,##0"
        gusrFK12_ColEdit.Add(typExp)

        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "明細消費税"
        typExp.SqlColNm = " B.ZEI "
        typExp.SaveColNm = "ZEI"
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
        typExp.FormatStr = "#,##0"
        gusrFK12_ColEdit.Add(typExp)

        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "税込金額"
        ' The tax-included amount is computed in SQL as the pre-tax amount plus the line tax, for
        ' example 1000 + 100 = 1100. If either operand is NULL, the SQL sum is NULL.
        typExp.SqlColNm = " (B.ZEIOFF + B.ZEI) AS ZEIKOMI "
        typExp.SaveColNm = "ZEIKOMI"
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
        typExp.FormatStr = "#,##0"
        gusrFK12_ColEdit.Add(typExp)

        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "一括消費税"
        typExp.SqlColNm = "B.IKKATUZEI "
        typExp.SaveColNm = "IKKATUZEI"
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
        typExp.FormatStr = "#,##0"
        gusrFK12_ColEdit.Add(typExp)

        If gunyGAIKOKU_RIYO = genmKyokaKbn.Ari Then
            '外貨単価	B.GAI_TANKA 
            '外貨金額	B.GAI_KIN 
            typExp = New FK12.gtypExpCol
            ' The foreign-currency unit price and amount are added only when the foreign-trade
            ' switch equals Ari. Both show four fixed decimals, the same as the exchange rate.
            typExp.JpnColNm = "外貨単価"
            typExp.SqlColNm = "B.GAI_TANKA "
            typExp.SaveColNm = "GAI_ANKA"
            typExp.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
            typExp.FormatStr = "#,##0.0000"
            typExp.SyosuKeta = 4
            gusrFK12_ColEdit.Add(typExp)

            typExp = New FK12.gtypExpCol
            typExp.JpnColNm = "外貨金額"
            typExp.SqlColNm = " B.GAI_KIN "
            typExp.SaveColNm = "GAI_KIN"
            typExp.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
            typExp.FormatStr = "#,##0.0000"
            typExp.SyosuKeta = 4
            gusrFK12_ColEdit.Add(typExp)
        End If

        '備考１	B.BIKOU 
        '備考２	B.BIKOU2 
        '受注No	B.JYU_NO 
        '受注行No	JB.LINE_NO 
        '入力担当者コード	B.INPMAN 
        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "備考１"
        typExp.SqlColNm = "B.BIKOU "
        typExp.SaveColNm = "BIKOU"
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typExp)

        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "備考２"
        typExp.SqlColNm = "B.BIKOU2 "
        typExp.SaveColNm = "BIKOU2"
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typExp)

        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "受注No"
        typExp.SqlColNm = "B.JYU_NO "
        typExp.SaveColNm = "JYU_NO"
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typExp)

        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "受注行No"
        ' The sales-order line number from alias JB is renamed JYU_LINE_NO so that it does not
        ' produce a second result column named LINE_NO next to the order line's own LINE_NO.
        typExp.SqlColNm = "IsNull(JB.LINE_NO, '') AS JYU_LINE_NO"

        typExp.SaveColNm = "JYU_LINE_NO"
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typExp)

        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "マーク"
        typExp.SqlColNm = "B.CHECK_MK "
        typExp.SaveColNm = "CHECK_MK"
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typExp)

        typExp = New FK12.gtypExpCol
        typExp.JpnColNm = "入力担当者コード"
        typExp.SqlColNm = "B.INPMAN "
        typExp.SaveColNm = "INPMAN"
        typExp.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(typExp)

        '仕入先分類コード1~5 SK.SIRSK_BNR_CD1
        '仕入先分類略名1~5 SKB1.SIRSK_BNR_NM    
        Dim i As Integer
        ' Each pass adds a code column and then its name, so the columns alternate: SIRSK_BNR_CD1,
        ' SIRSK_BNR_NM1, SIRSK_BNR_CD2, and so on up to 5, ten columns in all. These are added
        ' whatever the captions hold.
        For i = 1 To 5
            typExp = New FK12.gtypExpCol
            typExp.JpnColNm = "仕入先分類コード" & CStr(i)
            typExp.SqlColNm = "SK.SIRSK_BNR_CD" & i & " "
            typExp.SaveColNm = "SIRSK_BNR_CD" & i
            typExp.XlsDataType = FK12.enmExpExcelFormat.xlText
            gusrFK12_ColEdit.Add(typExp)

            typExp = New FK12.gtypExpCol
            typExp.JpnColNm = "仕入先分類略名" & CStr(i)
            ' All five names read the same SIRSK_BNR_NM column from different aliases, SKB1 to
            ' SKB5, so the numbered AS alias is what keeps the five result columns distinct. For
            ' example, when i is 3 the fragment is IsNull(SKB3.SIRSK_BNR_NM,'') AS SIRSK_BNR_NM3.
            typExp.SqlColNm = "IsNull(SKB" & CStr(i) & ".SIRSK_BNR_NM,'') " &
                              "AS SIRSK_BNR_NM" & CStr(i) & " "
            typExp.SaveColNm = "SIRSK_BNR_NM" & i
            typExp.XlsDataType = FK12.enmExpExcelFormat.xlText
            gusrFK12_ColEdit.Add(typExp)
        Next

        '仕入先区分名1~5	SK.SIRSK_KBN1
        '仕入先区分名1~5	SK.SIRSK_KBN2
        '仕入先区分名1~5	SK.SIRSK_KBN3
        '仕入先区分名1~5	SK.SIRSK_KBN4
        '仕入先区分名1~5	SK.SIRSK_KBN5

        If gstrSIRSK_KBN1 <> "" Then
            ' Each supplier division column is added only when its caption global is non-empty. A
            ' caption that is Nothing also counts as empty under VB string comparison. The header
            ' is "仕入先区分." followed by the caption. For example, if only gstrSIRSK_KBN2 is set, the
            ' export gains just SIRSK_KBN2.
            typExp = New FK12.gtypExpCol
            typExp.JpnColNm = "仕入先区分." & gstrSIRSK_KBN1
            typExp.SqlColNm = "SK.SIRSK_KBN1 "
            typExp.SaveColNm = "SIRSK_KBN1"
            typExp.XlsDataType = FK12.enmExpExcelFormat.xlText
            gusrFK12_ColEdit.Add(typExp)
        End If
        If gstrSIRSK_KBN2 <> "" Then
            typExp = New FK12.gtypExpCol
            typExp.JpnColNm = "仕入先区分." & gstrSIRSK_KBN2
            typExp.SqlColNm = "SK.SIRSK_KBN2 "
            typExp.SaveColNm = "SIRSK_KBN2"
            typExp.XlsDataType = FK12.enmExpExcelFormat.xlText
            gusrFK12_ColEdit.Add(typExp)
        End If
        If gstrSIRSK_KBN3 <> "" Then
            typExp = New FK12.gtypExpCol
            typExp.JpnColNm = "仕入先区分." & gstrSIRSK_KBN3
            typExp.SqlColNm = "SK.SIRSK_KBN3 "
            typExp.SaveColNm = "SIRSK_KBN3"
            typExp.XlsDataType = FK12.enmExpExcelFormat.xlText
            gusrFK12_ColEdit.Add(typExp)
        End If
        If gstrSIRSK_KBN4 <> "" Then
            typExp = New FK12.gtypExpCol
            typExp.JpnColNm = "仕入先区分." & gstrSIRSK_KBN4
            typExp.SqlColNm = "SK.SIRSK_KBN4 "
            typExp.SaveColNm = "SIRSK_KBN4"
            typExp.XlsDataType = FK12.enmExpExcelFormat.xlText
            gusrFK12_ColEdit.Add(typExp)
        End If
        If gstrSIRSK_KBN5 <> "" Then
            typExp = New FK12.gtypExpCol
            typExp.JpnColNm = "仕入先区分." & gstrSIRSK_KBN5
            typExp.SqlColNm = "SK.SIRSK_KBN5 "
            typExp.SaveColNm = "SIRSK_KBN5"
            typExp.XlsDataType = FK12.enmExpExcelFormat.xlText
            gusrFK12_ColEdit.Add(typExp)
        End If

        '仕入先国内・海外 SK.GAIKOKU_FL
        If gunyGAIKOKU_RIYO = genmKyokaKbn.Ari Then
            ' When the foreign-trade switch equals Ari, SK.GAIKOKU_FL is exported as a label: 1
            ' gives 海外, and any other value, including NULL, gives 国内.
            typExp = New FK12.gtypExpCol
            typExp.JpnColNm = "国内・海外"
            typExp.SqlColNm = "(CASE SK.GAIKOKU_FL WHEN " & CStr(1) & " THEN " & "'海外'" & " ELSE '国内' END) AS GAIKOKU_FL_NM"
            typExp.SaveColNm = "GAIKOKU_FL_NM"
            typExp.XlsDataType = FK12.enmExpExcelFormat.xlText
            gusrFK12_ColEdit.Add(typExp)
        End If


        '商品分類コード1~6	HN.HIN_BNR_CD1 
        '商品分類略名1~6	HNB1.HIN_BNR_NM 
        Dim j As Integer
        ' Each pass adds a product classification code and then its name, twelve columns in all.
        ' Unlike the division columns, these are never skipped.
        For j = 1 To 6
            typExp = New FK12.gtypExpCol
            ' The captions are separate globals rather than an array, so the Select Case picks the
            ' one for the current j. If a caption is empty, the header reads just コード.
            Select Case j
                Case 1
                    typExp.JpnColNm = gstrHIN_BNR1 & "コード"
                Case 2
                    typExp.JpnColNm = gstrHIN_BNR2 & "コード"
                Case 3
                    typExp.JpnColNm = gstrHIN_BNR3 & "コード"
                Case 4
                    typExp.JpnColNm = gstrHIN_BNR4 & "コード"
                Case 5
                    typExp.JpnColNm = gstrHIN_BNR5 & "コード"
                Case 6
                    typExp.JpnColNm = gstrHIN_BNR6 & "コード"
            End Select
            typExp.SqlColNm = "HN.HIN_BNR_CD" & CStr(j) & " "
            typExp.SaveColNm = "HIN_BNR_CD" & CStr(j)
            typExp.XlsDataType = FK12.enmExpExcelFormat.xlText
            gusrFK12_ColEdit.Add(typExp)

            typExp = New FK12.gtypExpCol
            Select Case j
                Case 1
                    typExp.JpnColNm = gstrHIN_BNR1 & "名"
                Case 2
                    typExp.JpnColNm = gstrHIN_BNR2 & "名"
                Case 3
                    typExp.JpnColNm = gstrHIN_BNR3 & "名"
                Case 4
                    typExp.JpnColNm = gstrHIN_BNR4 & "名"
                Case 5
                    typExp.JpnColNm = gstrHIN_BNR5 & "名"
                Case 6
                    typExp.JpnColNm = gstrHIN_BNR6 & "名"
            End Select
            ' As with the supplier classifications, the numbered alias keeps the six HIN_BNR_NM
            ' lookups apart. For example, when j is 2 the fragment is IsNull(HNB2.HIN_BNR_NM, '')
            ' AS HIN_BNR_NM2.
            typExp.SqlColNm = "IsNull(HNB" & j & ".HIN_BNR_NM, '') AS HIN_BNR_NM" & j & " "
            typExp.SaveColNm = "HIN_BNR_NM" & j
            typExp.XlsDataType = FK12.enmExpExcelFormat.xlText
            gusrFK12_ColEdit.Add(typExp)
        Next

        '商品区分名1~5	HN.HIN_KBN1
        '商品区分名1~5	HN.HIN_KBN2
        '商品区分名1~5	HN.HIN_KBN3
        '商品区分名1~5	HN.HIN_KBN4
        '商品区分名1~5	HN.HIN_KBN5
        If gstrHIN_KBN1 <> "" Then
            ' Product division columns follow the same rule as the supplier divisions: each is
            ' added only when its caption global is non-empty, and the header is "商品区分." followed
            ' by that caption.
            typExp = New FK12.gtypExpCol
            typExp.JpnColNm = "商品区分." & gstrHIN_KBN1
            typExp.SqlColNm = "HN.HIN_KBN1 "
            typExp.SaveColNm = "HIN_KBN1"
            typExp.XlsDataType = FK12.enmExpExcelFormat.xlText
            gusrFK12_ColEdit.Add(typExp)
        End If
        If gstrHIN_KBN2 <> "" Then
            typExp = New FK12.gtypExpCol
            typExp.JpnColNm = "商品区分." & gstrHIN_KBN2
            typExp.SqlColNm = "HN.HIN_KBN2 "
            typExp.SaveColNm = "HIN_KBN2"
            typExp.XlsDataType = FK12.enmExpExcelFormat.xlText
            gusrFK12_ColEdit.Add(typExp)
        End If
        If gstrHIN_KBN3 <> "" Then
            typExp = New FK12.gtypExpCol
            typExp.JpnColNm = "商品区分." & gstrHIN_KBN3
            typExp.SqlColNm = "HN.HIN_KBN3 "
            typExp.SaveColNm = "HIN_KBN3"
            typExp.XlsDataType = FK12.enmExpExcelFormat.xlText
            gusrFK12_ColEdit.Add(typExp)
        End If
        If gstrHIN_KBN4 <> "" Then
            typExp = New FK12.gtypExpCol
            typExp.JpnColNm = "商品区分." & gstrHIN_KBN4
            typExp.SqlColNm = "HN.HIN_KBN4 "
            typExp.SaveColNm = "HIN_KBN4"
            typExp.XlsDataType = FK12.enmExpExcelFormat.xlText
            gusrFK12_ColEdit.Add(typExp)
        End If
        If gstrHIN_KBN5 <> "" Then
            typExp = New FK12.gtypExpCol
            typExp.JpnColNm = "商品区分." & gstrHIN_KBN5
            typExp.SqlColNm = "HN.HIN_KBN5 "
            typExp.SaveColNm = "HIN_KBN5"
            typExp.XlsDataType = FK12.enmExpExcelFormat.xlText
            gusrFK12_ColEdit.Add(typExp)
        End If

        ' The warehouse-type label is added last, apart from the warehouse code and name, so it
        ' always comes after the product divisions. It maps 0 to 直送, 1 to 自社 and 2 to 預け. Every
        ' other value, and NULL, gives an empty string through the ELSE branch.
        If gunyUSE_SOUKO = genmKyokaKbn.Ari Then
            '倉庫区分名	SO.SOUKO_KBN
            typExp = New FK12.gtypExpCol
            typExp.JpnColNm = "倉庫区分名"
            typExp.SqlColNm = "CASE SO.SOUKO_KBN WHEN 0 THEN '直送' " &
                                                "WHEN 1 THEN '自社' " &
                                                "WHEN 2 THEN '預け' " &
                                                "ELSE '' END AS SOUKO_KBN "
            typExp.SaveColNm = "SOUKO_KBN"
            typExp.XlsDataType = FK12.enmExpExcelFormat.xlText
            gusrFK12_ColEdit.Add(typExp)
        End If


    End Sub


#End Region


End Class
