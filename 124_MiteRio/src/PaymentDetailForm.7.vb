' Builds the ordered list of export column definitions for the payment detail export, storing it
' in the shared field gusrFK12_ColEdit. Each entry pairs a Japanese heading, a SQL select-list
' fragment, the result column name that fragment yields, and an Excel output format. Header fields
' from alias H and its lookup aliases SK, TN, BK and JG come first, then detail fields from alias
' B, then supplier classifications. Some entries are added only when an option flag is set or a
' supplier category label is configured, so the number and position of columns vary with
' configuration. Code that reads gusrFK12_ColEdit gets the columns in exactly the order they are
' added here.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports MiteRio.FK12

Partial Public Class PaymentDetailForm
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Replaces gusrFK12_ColEdit with a new list on every call, so calling it again rebuilds the
    ''' list instead of appending duplicates.
    ''' </summary>
    Private Sub SubSetExportCol_Edit()

        ''====書き込み値======================================================
        gusrFK12_ColEdit = New List(Of gtypExpCol)

        ' Each block assigns a fresh New gtypExpCol before filling it, so optional fields such as
        ' FormatStr and SyosuKeta set for one column do not carry over into the next.
        Dim type1 As gtypExpCol

        ''====SPREAD データの列との行順に合わせる======================================================
        ''"支払データNo"
        type1 = New gtypExpCol
        type1.JpnColNm = "支払データNo"
        ' SqlColNm keeps a trailing space because the fragments are pasted into a select list.
        ' SaveColNm is the name the result column will carry, the plain column name here.
        type1.SqlColNm = "H.DATA_NO "
        type1.SaveColNm = "DATA_NO"
        type1.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(type1)

        ''"伝票No"
        type1 = New gtypExpCol
        type1.JpnColNm = "伝票No"
        type1.SqlColNm = "H.DEN_NO "
        type1.SaveColNm = "DEN_NO"
        type1.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(type1)

        ''"仕入先コード"
        type1 = New gtypExpCol
        type1.JpnColNm = "仕入先コード"
        type1.SqlColNm = "H.SIRSK_CD "
        type1.SaveColNm = "SIRSK_CD"
        type1.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(type1)

        ''"仕入先略名"
        type1 = New gtypExpCol
        type1.JpnColNm = "仕入先略名"
        type1.SqlColNm = "SK.SIRSK_RM "
        type1.SaveColNm = "SIRSK_RM"
        type1.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(type1)

        ''"支払伝区種類"
        type1 = New gtypExpCol
        type1.JpnColNm = "支払伝区種類"
        ' The literals 1 and 2 are concatenated into the CASE text. SHADEN_SYU_FL 1 yields '前払', 2
        ' yields '振替', and any other value, NULL included, yields '通常'. The alias keeps the raw
        ' column name so that it matches SaveColNm.
        type1.SqlColNm = "(CASE H.SHADEN_SYU_FL WHEN " & 1 & " THEN '前払' WHEN " & 2 &
                        " THEN '振替' ELSE '通常' END) AS SHADEN_SYU_FL "
        type1.SaveColNm = "SHADEN_SYU_FL"
        type1.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(type1)

        ''"決算年月日"
        type1 = New gtypExpCol
        type1.JpnColNm = "決算年月日"
        type1.SqlColNm = "H.SETL_YMD "
        type1.SaveColNm = "SETL_YMD"
        ' SETL_YMD uses xl99ToDD, unlike the xlYmd dates below; SIME_YMD further down shares this
        ' format.
        type1.XlsDataType = enmExpExcelFormat.xl99ToDD
        gusrFK12_ColEdit.Add(type1)

        ''"月次締切日"
        type1 = New gtypExpCol
        type1.JpnColNm = "月次締切日"
        type1.SqlColNm = "H.MON_SIMYMD "
        type1.SaveColNm = "MON_SIMYMD"
        type1.XlsDataType = enmExpExcelFormat.xlYmd
        gusrFK12_ColEdit.Add(type1)

        ''"支払日"
        type1 = New gtypExpCol
        type1.JpnColNm = "支払日"
        type1.SqlColNm = "H.DEN_YMD "
        type1.SaveColNm = "DEN_YMD"
        type1.XlsDataType = enmExpExcelFormat.xlYmd
        gusrFK12_ColEdit.Add(type1)

        ''"営業担当コード"
        type1 = New gtypExpCol
        type1.JpnColNm = "営業担当コード"
        type1.SqlColNm = "H.TAN_CD "
        type1.SaveColNm = "TAN_CD"
        type1.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(type1)

        ''"担当略名"
        type1 = New gtypExpCol
        type1.JpnColNm = "担当略名"
        ' When TN.TAN_RM is NULL, IsNull returns an empty string instead. The AS alias must equal
        ' SaveColNm because the expression has no column name of its own.
        type1.SqlColNm = "IsNull(TN.TAN_RM, '') AS TAN_RM "
        type1.SaveColNm = "TAN_RM"
        type1.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(type1)

        ''"部課コード"
        type1 = New gtypExpCol
        type1.JpnColNm = "部課コード"
        type1.SqlColNm = "H.BUKA_CD "
        type1.SaveColNm = "BUKA_CD"
        type1.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(type1)

        ''"部課略名"
        type1 = New gtypExpCol
        type1.JpnColNm = "部課略名"
        ' Same IsNull pattern as the staff name: a NULL BK.BUKA_RM becomes an empty string under
        ' the alias BUKA_RM.
        type1.SqlColNm = "IsNull(BK.BUKA_RM, '') AS BUKA_RM "
        type1.SaveColNm = "BUKA_RM"
        type1.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(type1)

        ''"事業所コード"
        type1 = New gtypExpCol
        type1.JpnColNm = "事業所コード"
        type1.SqlColNm = "H.JIGYOU_CD "
        type1.SaveColNm = "JIGYOU_CD"
        type1.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(type1)

        ''"事業所略名"
        type1 = New gtypExpCol
        type1.JpnColNm = "事業所略名"
        type1.SqlColNm = "IsNull(JG.JIGYOU_RM, '') AS JIGYOU_RM "
        type1.SaveColNm = "JIGYOU_RM"
        type1.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(type1)

        ''"支払締日"
        type1 = New gtypExpCol
        type1.JpnColNm = "支払締日"
        type1.SqlColNm = "H.SIME_YMD "
        type1.SaveColNm = "SIME_YMD"
        type1.XlsDataType = enmExpExcelFormat.xl99ToDD
        gusrFK12_ColEdit.Add(type1)

        ''"通貨"
        ''"レート"
        If gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Ari Then
            '外国利用 有りの場合、有効

            ''"通貨"
            type1 = New gtypExpCol
            ' Currency and rate are added only when gunyGAIKOKU_RIYO equals Ari. When they are
            ' left out, every later column sits two positions earlier in the list.
            type1.JpnColNm = "通貨"
            type1.SqlColNm = "H.TUKA_CD "
            type1.SaveColNm = "TUKA_CD"
            type1.XlsDataType = enmExpExcelFormat.xlText
            gusrFK12_ColEdit.Add(type1)

            ''"レート"
            type1 = New gtypExpCol
            type1.JpnColNm = "レート"
            type1.SqlColNm = "H.RATE "
            type1.SaveColNm = "RATE"
            type1.XlsDataType = enmExpExcelFormat.xlGeneral
            ' RATE has four decimals in both FormatStr and SyosuKeta, so 1234.5 is written as
            ' 1,234.5000.
            type1.FormatStr = "#,##0.0000"
            type1.SyosuKeta = 4
            gusrFK12_ColEdit.Add(type1)

        End If

        ''"ファイル"
        type1 = New gtypExpCol
        type1.JpnColNm = "ファイル"
        type1.SqlColNm = "H.FILE_PATH "
        type1.SaveColNm = "FILE_PATH"
        type1.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(type1)

        ''"摘要コード"
        type1 = New gtypExpCol
        type1.JpnColNm = "摘要コード"
        type1.SqlColNm = "H.TEKI_CD "
        type1.SaveColNm = "TEKI_CD"
        type1.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(type1)

        ''"摘要1"
        type1 = New gtypExpCol
        type1.JpnColNm = "摘要1"
        type1.SqlColNm = "H.TEKI_NM1 "
        type1.SaveColNm = "TEKI_NM1"
        type1.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(type1)

        ''"摘要2"
        type1 = New gtypExpCol
        type1.JpnColNm = "摘要2"
        type1.SqlColNm = "H.TEKI_NM2 "
        type1.SaveColNm = "TEKI_NM2"
        type1.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(type1)

        ''"FB作成区分"

        If gunyMIHARAI_OPTION = FKDef.genmMiharaiOption.Ari Then
            '自社未払利用 有りの場合、有効

            type1 = New gtypExpCol
            type1.JpnColNm = "FB作成区分"
            ' Added only when gunyMIHARAI_OPTION equals Ari. FB_FL 1 shows '■' and any other value
            ' shows an empty string, under the alias FB_FL_NM.
            type1.SqlColNm = "(CASE H.FB_FL WHEN 1 THEN '■' ELSE '' END) AS FB_FL_NM"
            type1.SaveColNm = "FB_FL_NM"
            type1.XlsDataType = enmExpExcelFormat.xlText
            gusrFK12_ColEdit.Add(type1)

        End If

        ''"明細行No"
        type1 = New gtypExpCol
        type1.JpnColNm = "明細行No"
        ' Detail line fields come from alias B from here on, so one header can produce several
        ' exported rows, one per line number.
        type1.SqlColNm = "B.LINE_NO "
        type1.SaveColNm = "LINE_NO"
        type1.XlsDataType = enmExpExcelFormat.xlGeneral
        gusrFK12_ColEdit.Add(type1)

        ''"伝区コード"
        type1 = New gtypExpCol
        ' The heading written to the export is "伝区", not the label in the comment above.
        type1.JpnColNm = "伝区"
        type1.SqlColNm = "B.DENKU_CD "
        type1.SaveColNm = "DENKU_CD"
        type1.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(type1)

        ''"伝区略称"
        type1 = New gtypExpCol
        type1.JpnColNm = "伝区略称"
        type1.SqlColNm = "DN.DENKU_RM "
        type1.SaveColNm = "DENKU_RM"
        type1.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(type1)

        ''"口座コード"
        ''"口座名"
        type1 = New gtypExpCol
        type1.JpnColNm = "口座コード・口座名"
        ' Code and account name are joined into one column with a space between them. IsNull
        ' guards only the name, so code '001' with no name gives '001 '. Under SQL Server's
        ' default NULL concatenation, a NULL B.KOZA_CD makes the whole value NULL. The alias
        ' SOUKO_CD_RM is what SaveColNm refers to.
        type1.SqlColNm = "(B.KOZA_CD + ' ' + IsNull(KZ.KOZA_NM, '')) AS SOUKO_CD_RM "
        type1.SaveColNm = "SOUKO_CD_RM"
        type1.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(type1)

        ''"手形No"
        type1 = New gtypExpCol
        type1.JpnColNm = "手形No"
        type1.SqlColNm = "B.TEG_NO "
        type1.SaveColNm = "TEG_NO"
        ' The bill number is exported as xlGeneral rather than text, unlike the other code fields.
        type1.XlsDataType = enmExpExcelFormat.xlGeneral
        gusrFK12_ColEdit.Add(type1)

        ''"手形振出日"
        type1 = New gtypExpCol
        type1.JpnColNm = "手形振出日"
        type1.SqlColNm = "B.FUR_YMD "
        type1.SaveColNm = "FUR_YMD"
        type1.XlsDataType = enmExpExcelFormat.xlYmd
        gusrFK12_ColEdit.Add(type1)

        ''"手形期日"
        type1 = New gtypExpCol
        type1.JpnColNm = "手形期日"
        type1.SqlColNm = "B.TEG_YMD "
        type1.SaveColNm = "TEG_YMD"
        type1.XlsDataType = enmExpExcelFormat.xlYmd
        gusrFK12_ColEdit.Add(type1)

        ''"支払額"
        type1 = New gtypExpCol
        type1.JpnColNm = "支払額"
        ' This and the following amount columns are xlGeneral with the "#,##0" format and no
        ' SyosuKeta, so 1234567 appears as 1,234,567. The leading space in the fragment is
        ' harmless in a select list.
        type1.SqlColNm = " B.KIN "
        type1.SaveColNm = "KIN"
        type1.XlsDataType = enmExpExcelFormat.xlGeneral
        type1.FormatStr = "#,##0"
        gusrFK12_ColEdit.Add(type1)

        ''"税抜金額"
        type1 = New gtypExpCol
        type1.JpnColNm = "税抜金額"
        type1.SqlColNm = " B.ZEIOFF "
        type1.SaveColNm = "ZEIOFF"
        type1.XlsDataType = enmExpExcelFormat.xlGeneral
        type1.FormatStr = "#,##0"
        gusrFK12_ColEdit.Add(type1)

        ''"消費税"
        type1 = New gtypExpCol
        type1.JpnColNm = "消費税"
        type1.SqlColNm = " B.ZEI "
        type1.SaveColNm = "ZEI"
        type1.XlsDataType = enmExpExcelFormat.xlGeneral
        type1.FormatStr = "#,##0"
        gusrFK12_ColEdit.Add(type1)

        ''"買掛支払額"
        type1 = New gtypExpCol
        type1.JpnColNm = "買掛支払額"
        ' The payables amount, its tax-exclusive part and its tax come as a group of three in this
        ' order, mirroring the total, tax-exclusive amount and tax above.
        type1.SqlColNm = " B.KAIK_KIN "
        type1.SaveColNm = "KAIK_KIN"
        type1.XlsDataType = enmExpExcelFormat.xlGeneral
        type1.FormatStr = "#,##0"
        gusrFK12_ColEdit.Add(type1)

        ''"買掛_税抜金額"
        type1 = New gtypExpCol
        type1.JpnColNm = "買掛_税抜金額"
        type1.SqlColNm = " B.KAIK_ZEIOFF "
        type1.SaveColNm = "KAIK_ZEIOFF"
        type1.XlsDataType = enmExpExcelFormat.xlGeneral
        type1.FormatStr = "#,##0"
        gusrFK12_ColEdit.Add(type1)

        ''"買掛_明細消費税"
        type1 = New gtypExpCol
        type1.JpnColNm = "買掛_明細消費税"
        type1.SqlColNm = " B.KAIK_ZEI "
        type1.SaveColNm = "KAIK_ZEI"
        type1.XlsDataType = enmExpExcelFormat.xlGeneral
        type1.FormatStr = "#,##0"
        gusrFK12_ColEdit.Add(type1)

        ''"内未払額"
        type1 = New gtypExpCol
        type1.JpnColNm = "内未払額"
        ' The unpaid amount group follows the same three-column layout as the payables group.
        type1.SqlColNm = " B.MIHA_KIN "
        type1.SaveColNm = "MIHA_KIN"
        type1.XlsDataType = enmExpExcelFormat.xlGeneral
        type1.FormatStr = "#,##0"
        gusrFK12_ColEdit.Add(type1)

        ''"未払_税抜金額"
        type1 = New gtypExpCol
        type1.JpnColNm = "未払_税抜金額"
        type1.SqlColNm = " B.MIHA_ZEIOFF "
        type1.SaveColNm = "MIHA_ZEIOFF"
        type1.XlsDataType = enmExpExcelFormat.xlGeneral
        type1.FormatStr = "#,##0"
        gusrFK12_ColEdit.Add(type1)

        ''"未払_明細消費税"
        type1 = New gtypExpCol
        type1.JpnColNm = "未払_明細消費税"
        type1.SqlColNm = " B.MIHA_ZEI "
        type1.SaveColNm = "MIHA_ZEI"
        type1.XlsDataType = enmExpExcelFormat.xlGeneral
        type1.FormatStr = "#,##0"
        gusrFK12_ColEdit.Add(type1)

        ''"備考"
        type1 = New gtypExpCol
        type1.JpnColNm = "備考"
        type1.SqlColNm = "B.BIKOU "
        type1.SaveColNm = "BIKOU"
        type1.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(type1)

        ''"相殺得意先コード"
        type1 = New gtypExpCol
        type1.JpnColNm = "相殺得意先コード"
        type1.SqlColNm = "B.TOKSK_CD "
        type1.SaveColNm = "TOKSK_CD"
        type1.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(type1)

        ''"相殺得意先略名"
        type1 = New gtypExpCol
        type1.JpnColNm = "相殺得意先略名"
        ' Unlike the other lookup names, TK.TOKSK_RM has no IsNull, so a NULL is passed through as
        ' is.
        type1.SqlColNm = "TK.TOKSK_RM "
        type1.SaveColNm = "TOKSK_RM"
        type1.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(type1)

        ''"マーク"
        type1 = New gtypExpCol
        type1.JpnColNm = "マーク"
        type1.SqlColNm = "B.CHECK_MK "
        type1.SaveColNm = "CHECK_MK"
        type1.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(type1)

        ''"入力担当者コード"
        type1 = New gtypExpCol
        type1.JpnColNm = "入力担当者コード"
        type1.SqlColNm = "B.INPMAN "
        type1.SaveColNm = "INPMAN"
        type1.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(type1)

        ''"仕入先分類"
        For cnt As Integer = 1 To 5

            ''"仕入先分類コード"
            ''"仕入先分類略名"
            type1 = New gtypExpCol
            ' The loop adds ten columns, alternating code and name for each of the five
            ' classifications. With cnt = 3, for example, it adds SK.SIRSK_BNR_CD3 and then
            ' IsNull(SKB3.SIRSK_BNR_NM,'') AS SIRSK_BNR_NM3, so the query must provide aliases
            ' SKB1 to SKB5.
            type1.JpnColNm = "仕入先分類コード" & (cnt)
            type1.SqlColNm = "SK.SIRSK_BNR_CD" & (cnt) & " "
            type1.SaveColNm = "SIRSK_BNR_CD" & (cnt)
            type1.XlsDataType = enmExpExcelFormat.xlText
            gusrFK12_ColEdit.Add(type1)

            ''"仕入先分類略名"
            type1 = New gtypExpCol
            type1.JpnColNm = "仕入先分類略名" & (cnt)
            type1.SqlColNm = "IsNull(SKB" & (cnt) & ".SIRSK_BNR_NM,'') AS SIRSK_BNR_NM" & (cnt) & " "
            type1.SaveColNm = "SIRSK_BNR_NM" & (cnt)
            type1.XlsDataType = enmExpExcelFormat.xlText
            gusrFK12_ColEdit.Add(type1)

        Next

        ''"仕入先区分1"
        If gstrSIRSK_KBN1 <> "" Then

            ' Category 1 is exported only when its label gstrSIRSK_KBN1 is not empty. The heading
            ' is "仕入先区分." followed by the label, so a label of "地区" gives "仕入先区分.地区".
            type1 = New gtypExpCol
            type1.JpnColNm = "仕入先区分." & gstrSIRSK_KBN1
            type1.SqlColNm = "SK.SIRSK_KBN1 "
            type1.SaveColNm = "SIRSK_KBN1"
            type1.XlsDataType = enmExpExcelFormat.xlText
            gusrFK12_ColEdit.Add(type1)

        End If

        ''"仕入先区分2"
        If gstrSIRSK_KBN2 <> "" Then

            ' Category 2 follows the same rule, driven by gstrSIRSK_KBN2. Skipping any category
            ' shifts every column after it.
            type1 = New gtypExpCol
            type1.JpnColNm = "仕入先区分." & gstrSIRSK_KBN2
            type1.SqlColNm = "SK.SIRSK_KBN2 "
            type1.SaveColNm = "SIRSK_KBN2"
            type1.XlsDataType = enmExpExcelFormat.xlText
            gusrFK12_ColEdit.Add(type1)

        End If

        ''"仕入先区分3"
        If gstrSIRSK_KBN3 <> "" Then

            ' Category 3 follows the same rule, driven by gstrSIRSK_KBN3.
            type1 = New gtypExpCol
            type1.JpnColNm = "仕入先区分." & gstrSIRSK_KBN3
            type1.SqlColNm = "SK.SIRSK_KBN3 "
            type1.SaveColNm = "SIRSK_KBN3"
            type1.XlsDataType = enmExpExcelFormat.xlText
            gusrFK12_ColEdit.Add(type1)

        End If

        ''"仕入先区分4"
        If gstrSIRSK_KBN4 <> "" Then

            ' Category 4 follows the same rule, driven by gstrSIRSK_KBN4.
            type1 = New gtypExpCol
            type1.JpnColNm = "仕入先区分." & gstrSIRSK_KBN4
            type1.SqlColNm = "SK.SIRSK_KBN4 "
            type1.SaveColNm = "SIRSK_KBN4"
            type1.XlsDataType = enmExpExcelFormat.xlText
            gusrFK12_ColEdit.Add(type1)

        End If

        ''"仕入先区分5"
        If gstrSIRSK_KBN5 <> "" Then

            ' Category 5 follows the same rule, driven by gstrSIRSK_KBN5.
            type1 = New gtypExpCol
            type1.JpnColNm = "仕入先区分." & gstrSIRSK_KBN5
            type1.SqlColNm = "SK.SIRSK_KBN5 "
            type1.SaveColNm = "SIRSK_KBN5"
            type1.XlsDataType = enmExpExcelFormat.xlText
            gusrFK12_ColEdit.Add(type1)

        End If

        ''"国内・海外"
        If gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Ari Then
            '外国利用 有りの場合、有効

            ''"国内・海外"
            type1 = New gtypExpCol
            ' Uses the same gunyGAIKOKU_RIYO check as currency and rate, so all three appear
            ' together. SK.GAIKOKU_FL 1 shows '海外' and any other value, NULL included, shows '国内'.
            type1.JpnColNm = "国内・海外"
            type1.SqlColNm = "(CASE SK.GAIKOKU_FL WHEN " & 1 & " THEN '海外' ELSE '国内' END) AS GAIKOKU_FL_NM"
            type1.SaveColNm = "GAIKOKU_FL_NM"
            type1.XlsDataType = enmExpExcelFormat.xlText
            gusrFK12_ColEdit.Add(type1)

        End If

    End Sub

End Class
