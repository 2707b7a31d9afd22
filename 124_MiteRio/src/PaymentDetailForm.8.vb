' Defines the export column catalogue, writes a result set to an .xlsx workbook, saves grid column
' widths, validates the supplier code and switches the active search condition.
' SubSetExportCol_Pivt rebuilds the shared list gusrFK12_ColPivt. Each entry holds a header, a SQL
' select expression, a save name and an Excel format. Export_ExcelDirect reads a different shared
' list, gusrFK12_ColSelect, and pairs entry i with data table column i + 2. Picking a condition
' from cboJoken opens a dialog, saves the old widths, clears the grid and then applies the new
' condition through JokenSelectChanged. The remaining methods turn any exception into a message
' naming the class and method, and show it in a box.
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors
Imports System.IO

Partial Public Class PaymentDetailForm
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Shows the supplier short name, or is blanked when txtSihskCd_Validated rejects the code.
    ''' </summary>
    Friend WithEvents lblSihskRm As System.Windows.Forms.Label

    ''' <summary>
    ''' Rebuilds gusrFK12_ColPivt on every call by replacing it with a new list, so entries never
    ''' pile up across calls. Entry order is list order. Entries under the feature switches and
    ''' under non-empty supplier-category labels are added only when those conditions hold, so both
    ''' the count and the positions of later entries depend on settings. The SQL expressions assume
    ''' table aliases H, B, SK, TN, BK, JG, DN, KZ, TK and SKB1 to SKB5 in the query that consumes
    ''' them.
    ''' </summary>
    Private Sub SubSetExportCol_Pivt()

        ' Reused as the builder for each entry; a fresh instance is created before each Add.
        Dim SpdExpCol As FK12.gtypExpCol

        gusrFK12_ColPivt = New List(Of FK12.gtypExpCol)

        SpdExpCol = New FK12.gtypExpCol
        SpdExpCol.JpnColNm = "支払データNo"
        '' FBデータ時追加 2016.03.24
        SpdExpCol.SqlColNm = "H.DATA_NO "
        SpdExpCol.SaveColNm = "DATA_NO"
        SpdExpCol.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColPivt.Add(SpdExpCol)

        SpdExpCol = New FK12.gtypExpCol
        SpdExpCol.JpnColNm = "伝票No"
        SpdExpCol.SqlColNm = "H.DEN_NO "
        SpdExpCol.SaveColNm = "DEN_NO"
        SpdExpCol.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColPivt.Add(SpdExpCol)

        SpdExpCol = New FK12.gtypExpCol
        SpdExpCol.JpnColNm = "仕入先コード・仕入先略名"
        ' In SQL, + on text yields NULL if either side is NULL, so a missing SK row makes this
        ' whole value NULL, and the export then leaves the cell blank.
        SpdExpCol.SqlColNm = "(H.SIRSK_CD + ' ' + SK.SIRSK_RM) AS SIRSK_CD_RM "
        SpdExpCol.SaveColNm = "SIRSK_CD_RM"
        SpdExpCol.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColPivt.Add(SpdExpCol)

        SpdExpCol = New FK12.gtypExpCol
        SpdExpCol.JpnColNm = "支払伝区種類"
        ' A SHADEN_SYU_FL of 1 maps to 前払 and 2 maps to 振替. Any other value, NULL included, falls
        ' to 通常.
        SpdExpCol.SqlColNm = "(CASE H.SHADEN_SYU_FL WHEN 1 THEN '前払' WHEN 2 THEN '振替' ELSE '通常' END) AS SHADEN_SYU_FL "
        SpdExpCol.SaveColNm = "SHADEN_SYU_FL"
        SpdExpCol.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColPivt.Add(SpdExpCol)

        SpdExpCol = New FK12.gtypExpCol
        SpdExpCol.JpnColNm = "決算年月日"
        SpdExpCol.SqlColNm = "H.SETL_YMD "
        SpdExpCol.SaveColNm = "SETL_YMD"
        ' xl99ToDD makes the export pass the value through Com06_99toDD before date formatting,
        ' where the plain date columns use only Com06_DayFmt.
        SpdExpCol.XlsDataType = FK12.enmExpExcelFormat.xl99ToDD
        gusrFK12_ColPivt.Add(SpdExpCol)

        SpdExpCol = New FK12.gtypExpCol
        SpdExpCol.JpnColNm = "月次締切日"
        SpdExpCol.SqlColNm = "H.MON_SIMYMD "
        SpdExpCol.SaveColNm = "MON_SIMYMD"
        SpdExpCol.XlsDataType = FK12.enmExpExcelFormat.xlYmd
        gusrFK12_ColPivt.Add(SpdExpCol)

        SpdExpCol = New FK12.gtypExpCol
        SpdExpCol.JpnColNm = "支払年月"
        SpdExpCol.SqlColNm = "CONVERT(CHAR(6), H.DEN_YMD) AS DEN_YM "
        SpdExpCol.SaveColNm = "DEN_YM"
        SpdExpCol.XlsDataType = FK12.enmExpExcelFormat.xlYm
        gusrFK12_ColPivt.Add(SpdExpCol)

        SpdExpCol = New FK12.gtypExpCol
        SpdExpCol.JpnColNm = "支払日"
        SpdExpCol.SqlColNm = "H.DEN_YMD "
        SpdExpCol.SaveColNm = "DEN_YMD"
        SpdExpCol.XlsDataType = FK12.enmExpExcelFormat.xlYmd
        gusrFK12_ColPivt.Add(SpdExpCol)

        SpdExpCol = New FK12.gtypExpCol
        SpdExpCol.JpnColNm = "営業担当コード・担当略名"
        ' IsNull turns a missing name into empty text, so the code still appears when the joined
        ' row is absent.
        SpdExpCol.SqlColNm = "(H.TAN_CD + ' ' + IsNull(TN.TAN_RM, '')) AS TAN_CD_RM "
        SpdExpCol.SaveColNm = "TAN_CD_RM"
        SpdExpCol.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColPivt.Add(SpdExpCol)

        SpdExpCol = New FK12.gtypExpCol
        SpdExpCol.JpnColNm = "部課コード・部課略名"
        SpdExpCol.SqlColNm = "(H.BUKA_CD + ' ' + IsNull(BK.BUKA_RM, '')) AS BUKA_CD_RM "
        SpdExpCol.SaveColNm = "BUKA_CD_RM"
        SpdExpCol.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColPivt.Add(SpdExpCol)

        SpdExpCol = New FK12.gtypExpCol
        SpdExpCol.JpnColNm = "事業所コード・事業所略名"
        SpdExpCol.SqlColNm = "(H.JIGYOU_CD + ' ' + IsNull(JG.JIGYOU_RM, '')) AS JIGYOU_CD_RM "
        SpdExpCol.SaveColNm = "JIGYOU_CD_RM"
        SpdExpCol.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColPivt.Add(SpdExpCol)

        SpdExpCol = New FK12.gtypExpCol
        SpdExpCol.JpnColNm = "支払年月"
        SpdExpCol.SqlColNm = "CONVERT(CHAR(6), H.SIME_YMD) AS SIME_YM "
        SpdExpCol.SaveColNm = "SIME_YM"
        SpdExpCol.XlsDataType = FK12.enmExpExcelFormat.xlYm
        gusrFK12_ColPivt.Add(SpdExpCol)

        SpdExpCol = New FK12.gtypExpCol
        SpdExpCol.JpnColNm = "支払締日"
        SpdExpCol.SqlColNm = "H.SIME_YMD "
        SpdExpCol.SaveColNm = "SIME_YMD"
        SpdExpCol.XlsDataType = FK12.enmExpExcelFormat.xl99ToDD
        gusrFK12_ColPivt.Add(SpdExpCol)

        '' FBデータ時追加 2016.03.24
        If gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Ari Then

            SpdExpCol = New FK12.gtypExpCol
            SpdExpCol.JpnColNm = "通貨"
            SpdExpCol.SqlColNm = "H.TUKA_CD "
            SpdExpCol.SaveColNm = "TUKA_CD"
            SpdExpCol.XlsDataType = FK12.enmExpExcelFormat.xlText
            gusrFK12_ColPivt.Add(SpdExpCol)

            SpdExpCol = New FK12.gtypExpCol
            SpdExpCol.JpnColNm = "レート"
            SpdExpCol.SqlColNm = "H.RATE "
            SpdExpCol.SaveColNm = "RATE"
            SpdExpCol.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
            ' SyosuKeta 4 drives the workbook column format in Export_ExcelDirect as "#,##0." plus
            ' four zeros, which gives "#,##0.0000". A non-empty FormatStr also makes NULL rates
            ' export as 0.
            SpdExpCol.FormatStr = "#,##0.0000"
            SpdExpCol.SyosuKeta = 4
            gusrFK12_ColPivt.Add(SpdExpCol)

        End If

        SpdExpCol = New FK12.gtypExpCol
        SpdExpCol.JpnColNm = "摘要コード・摘要１・摘要２"
        SpdExpCol.SqlColNm = "(H.TEKI_CD + ' ' + H.TEKI_NM1 + H.TEKI_NM2) AS TEKI_CD_1_2 "
        SpdExpCol.SaveColNm = "TEKI_CD_1_2"
        SpdExpCol.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColPivt.Add(SpdExpCol)
        ' Present only when gunyMIHARAI_OPTION is Ari. An FB_FL of 1 shows ■, and anything else,
        ' NULL included, shows an empty string.
        If gunyMIHARAI_OPTION = FKDef.genmMiharaiOption.Ari Then
            SpdExpCol = New FK12.gtypExpCol
            SpdExpCol.JpnColNm = "FB作成区分"
            SpdExpCol.SqlColNm = "(CASE H.FB_FL WHEN 1 THEN '■' ELSE '' END) AS FB_FL_NM"
            SpdExpCol.SaveColNm = "FB_FL_NM"
            SpdExpCol.XlsDataType = FK12.enmExpExcelFormat.xlText
            gusrFK12_ColPivt.Add(SpdExpCol)
        End If
        SpdExpCol = New FK12.gtypExpCol
        SpdExpCol.JpnColNm = "伝区・伝区略称"
        SpdExpCol.SqlColNm = "(B.DENKU_CD + ' ' + DN.DENKU_RM) AS DENKU_CD_NM "
        SpdExpCol.SaveColNm = "DENKU_CD_NM"
        SpdExpCol.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColPivt.Add(SpdExpCol)

        SpdExpCol = New FK12.gtypExpCol
        SpdExpCol.JpnColNm = "口座コード・口座名"
        SpdExpCol.SqlColNm = "(B.KOZA_CD + ' ' + IsNull(KZ.KOZA_NM, '')) AS KOZA_CD_RM "
        SpdExpCol.SaveColNm = "SOUKO_CD_RM"
        SpdExpCol.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColPivt.Add(SpdExpCol)

        SpdExpCol = New FK12.gtypExpCol
        SpdExpCol.JpnColNm = "手形No"
        SpdExpCol.SqlColNm = "B.TEG_NO "
        SpdExpCol.SaveColNm = "TEG_NO"
        ' xlGeneral with no FormatStr goes down the text path in Export_ExcelDirect. The value is
        ' written as a string, and NULL stays blank rather than 0.
        SpdExpCol.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
        gusrFK12_ColPivt.Add(SpdExpCol)

        SpdExpCol = New FK12.gtypExpCol
        SpdExpCol.JpnColNm = "手形年月"
        SpdExpCol.SqlColNm = "CONVERT(CHAR(6), B.TEG_YMD) AS TEG_YM "
        SpdExpCol.SaveColNm = "TEG_YM"
        SpdExpCol.XlsDataType = FK12.enmExpExcelFormat.xlYm
        gusrFK12_ColPivt.Add(SpdExpCol)

        SpdExpCol = New FK12.gtypExpCol
        SpdExpCol.JpnColNm = "手形振出日"
        SpdExpCol.SqlColNm = "B.FUR_YMD "
        SpdExpCol.SaveColNm = "FUR_YMD"
        SpdExpCol.XlsDataType = FK12.enmExpExcelFormat.xlYmd
        gusrFK12_ColPivt.Add(SpdExpCol)

        SpdExpCol = New FK12.gtypExpCol
        SpdExpCol.JpnColNm = "手形期日"
        SpdExpCol.SqlColNm = "B.TEG_YMD "
        SpdExpCol.SaveColNm = "TEG_YMD"
        SpdExpCol.XlsDataType = FK12.enmExpExcelFormat.xlYmd
        gusrFK12_ColPivt.Add(SpdExpCol)

        SpdExpCol = New FK12.gtypExpCol
        SpdExpCol.JpnColNm = "支払額"
        SpdExpCol.SqlColNm = " B.KIN "
        SpdExpCol.SaveColNm = "KIN"
        SpdExpCol.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
        ' A non-empty FormatStr on an xlGeneral column makes the export write the raw numeric
        ' value, and write 0 for NULL.
        SpdExpCol.FormatStr = "#,##0"
        gusrFK12_ColPivt.Add(SpdExpCol)

        SpdExpCol = New FK12.gtypExpCol
        SpdExpCol.JpnColNm = "税抜金額"
        SpdExpCol.SqlColNm = " B.ZEIOFF "
        SpdExpCol.SaveColNm = "ZEIOFF"
        SpdExpCol.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
        SpdExpCol.FormatStr = "#,##0"
        gusrFK12_ColPivt.Add(SpdExpCol)

        SpdExpCol = New FK12.gtypExpCol
        SpdExpCol.JpnColNm = "消費税"
        SpdExpCol.SqlColNm = " B.ZEI "
        SpdExpCol.SaveColNm = "ZEI"
        SpdExpCol.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
        SpdExpCol.FormatStr = "#,##0"
        gusrFK12_ColPivt.Add(SpdExpCol)

        SpdExpCol = New FK12.gtypExpCol
        SpdExpCol.JpnColNm = "買掛支払額"
        SpdExpCol.SqlColNm = " B.KAIK_KIN "
        SpdExpCol.SaveColNm = "KAIK_KIN"
        SpdExpCol.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
        SpdExpCol.FormatStr = "#,##0"
        gusrFK12_ColPivt.Add(SpdExpCol)

        SpdExpCol = New FK12.gtypExpCol
        SpdExpCol.JpnColNm = "買掛_税抜金額"
        SpdExpCol.SqlColNm = " B.KAIK_ZEIOFF "
        SpdExpCol.SaveColNm = "KAIK_ZEIOFF"
        SpdExpCol.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
        SpdExpCol.FormatStr = "#,##0"
        gusrFK12_ColPivt.Add(SpdExpCol)

        SpdExpCol = New FK12.gtypExpCol
        SpdExpCol.JpnColNm = "買掛_明細消費税"
        SpdExpCol.SqlColNm = " B.KAIK_ZEI "
        SpdExpCol.SaveColNm = "KAIK_ZEI"
        SpdExpCol.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
        SpdExpCol.FormatStr = "#,##0"
        gusrFK12_ColPivt.Add(SpdExpCol)

        SpdExpCol = New FK12.gtypExpCol
        SpdExpCol.JpnColNm = "内未払額"
        SpdExpCol.SqlColNm = " B.MIHA_KIN "
        SpdExpCol.SaveColNm = "MIHA_KIN"
        SpdExpCol.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
        SpdExpCol.FormatStr = "#,##0"
        gusrFK12_ColPivt.Add(SpdExpCol)

        SpdExpCol = New FK12.gtypExpCol
        SpdExpCol.JpnColNm = "未払_税抜金額"
        SpdExpCol.SqlColNm = " B.MIHA_ZEIOFF "
        SpdExpCol.SaveColNm = "MIHA_ZEIOFF"
        SpdExpCol.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
        SpdExpCol.FormatStr = "#,##0"
        gusrFK12_ColPivt.Add(SpdExpCol)

        SpdExpCol = New FK12.gtypExpCol
        SpdExpCol.JpnColNm = "未払_明細消費税"
        SpdExpCol.SqlColNm = " B.MIHA_ZEI "
        SpdExpCol.SaveColNm = "MIHA_ZEI"
        SpdExpCol.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
        SpdExpCol.FormatStr = "#,##0"
        gusrFK12_ColPivt.Add(SpdExpCol)

        SpdExpCol = New FK12.gtypExpCol
        SpdExpCol.JpnColNm = "備考"
        SpdExpCol.SqlColNm = "B.BIKOU "
        SpdExpCol.SaveColNm = "BIKOU"
        SpdExpCol.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColPivt.Add(SpdExpCol)

        SpdExpCol = New FK12.gtypExpCol
        SpdExpCol.JpnColNm = "相殺得意先コード・相殺得意先略名"
        SpdExpCol.SqlColNm = "(B.TOKSK_CD + ' ' + IsNull(TK.TOKSK_RM, '')) AS TOKSK_CD_RM "
        SpdExpCol.SaveColNm = "TOKSK_CD_RM"
        SpdExpCol.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColPivt.Add(SpdExpCol)

        SpdExpCol = New FK12.gtypExpCol
        SpdExpCol.JpnColNm = "マーク"
        SpdExpCol.SqlColNm = "B.CHECK_MK "
        SpdExpCol.SaveColNm = "CHECK_MK"
        SpdExpCol.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColPivt.Add(SpdExpCol)

        SpdExpCol = New FK12.gtypExpCol
        SpdExpCol.JpnColNm = "入力担当者コード"
        SpdExpCol.SqlColNm = "B.INPMAN "
        SpdExpCol.SaveColNm = "INPMAN"
        SpdExpCol.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColPivt.Add(SpdExpCol)

        ' Adds five classification columns, each joined through its own alias. For i = 3 the
        ' expression reads SK.SIRSK_BNR_CD3 plus the name from SKB3, aliased SIRSK_BNR_CD_NM3.
        For i As Integer = 1 To 5

            SpdExpCol = New FK12.gtypExpCol
            SpdExpCol.JpnColNm = "仕入先分類コード" & i & "・仕入先分類略名" & i
            SpdExpCol.SqlColNm = "(SK.SIRSK_BNR_CD" & i & " + ' '  + IsNull(SKB" & i & ".SIRSK_BNR_NM, '')) AS SIRSK_BNR_CD_NM" & i & " "
            SpdExpCol.SaveColNm = "SIRSK_BNR_CD_RM" & i
            SpdExpCol.XlsDataType = FK12.enmExpExcelFormat.xlText
            gusrFK12_ColPivt.Add(SpdExpCol)

        Next

        ' Each supplier-category column is added only when its label text is set. The label is
        ' appended to the header, so a label X gives the header "仕入先区分.X".
        If gstrSIRSK_KBN1 <> "" Then
            SpdExpCol = New FK12.gtypExpCol
            SpdExpCol.JpnColNm = "仕入先区分." & gstrSIRSK_KBN1
            SpdExpCol.SqlColNm = "SK.SIRSK_KBN1 "
            SpdExpCol.SaveColNm = "SIRSK_KBN1"
            SpdExpCol.XlsDataType = FK12.enmExpExcelFormat.xlText
            gusrFK12_ColPivt.Add(SpdExpCol)
        End If

        If gstrSIRSK_KBN2 <> "" Then
            SpdExpCol = New FK12.gtypExpCol
            SpdExpCol.JpnColNm = "仕入先区分." & gstrSIRSK_KBN2
            SpdExpCol.SqlColNm = "SK.SIRSK_KBN2 "
            SpdExpCol.SaveColNm = "SIRSK_KBN2"
            SpdExpCol.XlsDataType = FK12.enmExpExcelFormat.xlText
            gusrFK12_ColPivt.Add(SpdExpCol)
        End If

        If gstrSIRSK_KBN3 <> "" Then
            SpdExpCol = New FK12.gtypExpCol
            SpdExpCol.JpnColNm = "仕入先区分." & gstrSIRSK_KBN3
            SpdExpCol.SqlColNm = "SK.SIRSK_KBN3 "
            SpdExpCol.SaveColNm = "SIRSK_KBN3"
            SpdExpCol.XlsDataType = FK12.enmExpExcelFormat.xlText
            gusrFK12_ColPivt.Add(SpdExpCol)
        End If
        If gstrSIRSK_KBN4 <> "" Then
            SpdExpCol = New FK12.gtypExpCol
            SpdExpCol.JpnColNm = "仕入先区分." & gstrSIRSK_KBN4
            SpdExpCol.SqlColNm = "SK.SIRSK_KBN4 "
            SpdExpCol.SaveColNm = "SIRSK_KBN4"
            SpdExpCol.XlsDataType = FK12.enmExpExcelFormat.xlText
            gusrFK12_ColPivt.Add(SpdExpCol)
        End If
        If gstrSIRSK_KBN5 <> "" Then
            SpdExpCol = New FK12.gtypExpCol
            SpdExpCol.JpnColNm = "仕入先区分." & gstrSIRSK_KBN5
            SpdExpCol.SqlColNm = "SK.SIRSK_KBN5 "
            SpdExpCol.SaveColNm = "SIRSK_KBN5"
            SpdExpCol.XlsDataType = FK12.enmExpExcelFormat.xlText
            gusrFK12_ColPivt.Add(SpdExpCol)
        End If

        ' Reads SK.GAIKOKU_FL: a value of 1 shows as overseas and anything else, NULL included,
        ' shows as domestic.
        If gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Ari Then

            SpdExpCol = New FK12.gtypExpCol
            SpdExpCol.JpnColNm = "国内・海外"
            SpdExpCol.SqlColNm = "(CASE SK.GAIKOKU_FL WHEN 1 THEN '海外' ELSE '国内' END) AS GAIKOKU_FL_NM"
            SpdExpCol.SaveColNm = "GAIKOKU_FL_NM"
            SpdExpCol.XlsDataType = FK12.enmExpExcelFormat.xlText
            gusrFK12_ColPivt.Add(SpdExpCol)

        End If

    End Sub
    ''' <summary> 
    ''' エクセル出力
    ''' </summary>
    Private Function Export_ExcelDirect(ByRef PI_ds As DataSet, ByRef PI_FileNm As String, ByRef PO_ErrMsg As String) As Integer

        Const SHEETNM As String = "Sheet1"

        Dim y As Integer
        ' Stays -255 unless every step through opening the file completes.
        Dim nRtn As Integer = -255

        Try

            PO_ErrMsg = ""

            Dim intFldCnt As Integer
            Dim lngColumnNo As Integer

            ' Any existing file is removed first, so the package starts from an empty workbook.
            ' The FileInfo is re-created because FileInfo caches the file's state from when it was
            ' first read.
            Dim Fi As FileInfo = New FileInfo(PI_FileNm)
            If Fi.Exists Then
                Fi.Delete()
                Fi = New FileInfo(PI_FileNm)
            End If

            '' プログレスバー初期化 2016.02.16
            m_frmSyori.SetBarValue(PI_ds.Tables(0).Rows.Count, 0, 0)

            Using ep As OfficeOpenXml.ExcelPackage = New OfficeOpenXml.ExcelPackage(Fi)

                Dim s As OfficeOpenXml.ExcelWorksheet = ep.Workbook.Worksheets.Add(SHEETNM)

                y = 1

                For intFldCnt = 0 To UBound(gusrFK12_ColSelect)

                    s.Cells(y, intFldCnt + 1).Value = gusrFK12_ColSelect(intFldCnt).JpnColNm

                    ' Sets a whole-column format. An xlGeneral column with SyosuKeta 0 gets
                    ' "#,##0", and one with SyosuKeta 2 gets "#,##0.00". Every other type gets
                    ' "@", so Excel keeps the written strings as text.
                    Select Case gusrFK12_ColSelect(intFldCnt).XlsDataType
                        Case FK12.enmExpExcelFormat.xlGeneral
                            ''書式("#,##0.000") 2016.03.24
                            If gusrFK12_ColSelect(intFldCnt).SyosuKeta = 0 Then
                                s.Column(intFldCnt + 1).Style.Numberformat.Format = "#,##0"
                            Else
                                s.Column(intFldCnt + 1).Style.Numberformat.Format = "#,##0." & New String("0"c, gusrFK12_ColSelect(intFldCnt).SyosuKeta)
                            End If

                        Case Else
                            s.Column(intFldCnt + 1).Style.Numberformat.Format = "@"
                    End Select
                Next

                y += 1

                For x As Integer = 0 To PI_ds.Tables(0).Rows.Count - 1

                    Dim r As DataRow = PI_ds.Tables(0).Rows(x)
                    For intFldCnt = 0 To UBound(gusrFK12_ColSelect)

                        ' Data table columns 0 and 1 are never exported. Export column i reads
                        ' table column i + 2, so the query must put the selected columns in the
                        ' same order after two leading columns.
                        lngColumnNo = intFldCnt + 2

                        ' The numeric path needs both xlGeneral and a non-empty FormatStr. NULL
                        ' becomes 0 here, while on the text path below a NULL cell is left empty.
                        If gusrFK12_ColSelect(intFldCnt).XlsDataType = FK12.enmExpExcelFormat.xlGeneral And gusrFK12_ColSelect(intFldCnt).FormatStr <> "" Then
                            If Not r.IsNull(lngColumnNo) Then
                                s.Cells(y, intFldCnt + 1).Value = r.Item(lngColumnNo)
                            Else
                                s.Cells(y, intFldCnt + 1).Value = 0
                            End If

                        Else

                            If Not r.IsNull(lngColumnNo) Then
                                ' Line breaks become spaces so that each value stays on one line
                                ' within its cell.
                                Dim wStr As String = Replace(CType(r.Item(lngColumnNo), String), vbNewLine, " ")
                                Select Case gusrFK12_ColSelect(intFldCnt).XlsDataType
                                    Case FK12.enmExpExcelFormat.xlYmd, FK12.enmExpExcelFormat.xlYm
                                        s.Cells(y, intFldCnt + 1).Value = Com06.Com06_DayFmt(wStr)

                                        ''99対応
                                    Case FK12.enmExpExcelFormat.xl99ToDD
                                        s.Cells(y, intFldCnt + 1).Value = Com06.Com06_DayFmt(Com06.Com06_99toDD(wStr))

                                    Case Else
                                        s.Cells(y, intFldCnt + 1).Value = wStr
                                End Select
                            End If
                        End If
                    Next

                    y += 1

                    ' プログレスバーカウントアップ
                    m_frmSyori.CountUp(1)

                    ' Pumps the message queue so that the progress form can repaint and register a
                    ' Cancel click before the check below.
                    Application.DoEvents()

                    ' プログレスバーキャンセルチェック
                    If m_frmSyori.CancelClicked Then
                        PO_ErrMsg = "処理を中止しました。"
                        ' Leaving the Try skips Save and COM08_OpenFile, so nothing is written or
                        ' opened and nRtn stays -255.
                        Exit Try
                    End If
                Next

                ' Auto-fit runs after all rows are written, so the widths reflect the data as well
                ' as the headers.
                s.Cells.AutoFitColumns()
                ep.Save()
            End Using
            COM08_OpenFile(PI_FileNm)

            nRtn = 0

        Catch ex As Exception
            ' Frame 0 of a fresh stack trace is this method, so the message ends with this class
            ' and method name.
            Dim objStackFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & objStackFrame.GetMethod.Name
        Finally
            ' Closing the progress form is guarded separately, so a failure there cannot hide the
            ' result or replace PO_ErrMsg.
            Try
                If m_frmSyori IsNot Nothing Then
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
                Exit Try
            End Try
        End Try

        Return nRtn

    End Function

    ''' <summary>
    ''' Stores the width of each grid column except column 0 in the program's ini file. The section
    ''' is named from the current m_Joken.JokenNm, so widths are kept per saved condition. The key
    ''' is the column index minus one, so grid column 1 is stored under key "0". Nothing is saved
    ''' while m_Joken.SyukeiGokei is set.
    ''' </summary>
    Private Sub SaveColumnWidth()
        Dim strMsg As String = ""
        Dim intCol As Integer
        strMsg = ""
        Try
            ' Exit Sub inside Try still runs Finally, but strMsg is empty there, so no box
            ' appears.
            If m_Joken.SyukeiGokei Then Exit Sub

            For intCol = 1 To spdMain.ActiveSheet.ColumnCount - 1
                '２行目から取得
                Call Com05_IniSet(gstrMyPgIniFullPath, "支払明細表_" & m_Joken.JokenNm & "_幅", _
                                  CStr(intCol - 1), spdMain.ActiveSheet.Columns(intCol).Width.ToString())
            Next

        Catch ex As Exception
            Dim objStackFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & objStackFrame.GetMethod.Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "支払明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If
        End Try
    End Sub

    '******************************************************************************
    '機能：仕入先コード入力後処理
    '機能：画面入力方式用
    '******************************************************************************
    Private Sub txtSihskCd_Validated(sender As Object, e As EventArgs) Handles txtSihskCd.Validated
        Dim strMsg As String = ""

        ' FK02_Search_Sirsk returns a signed result, and each sign is handled differently. Zero
        ' copies the found supplier's short name from gusrFK02_Sirsk. A positive result clears
        ' both the code and the label. A negative result leaves both as they were.
        Try
            strMsg = ""

            '構成マスタチェック
            Select Case FK02_Search_Sirsk(txtSihskCd.Text, False, FK02Siyokbn.SiyoAll, "", 0, 0)
                Case 0 '存在チェックOK
                    lblSihskRm.Text = gusrFK02_Sirsk.SIRSK_RM

                Case Is > 0 'アラームあり
                    txtSihskCd.Text = ""
                    lblSihskRm.Text = ""

                ' Leaves without a message of its own; Finally shows a box only for exceptions
                ' caught here.
                Case Is < 0 'エラーあり
                    Exit Sub

            End Select

        Catch ex As Exception
            Dim objStackFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & objStackFrame.GetMethod.Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "支払明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If
        End Try
    End Sub



    ''' <summary>
    ''' Holds running amounts for the paid amount, the unpaid portion and the remaining balance.
    ''' Initialize resets all three to zero so one instance can be reused between totals.
    ''' </summary>
    Public Structure KeiStruct
        Dim Kin As Decimal
        Dim MihaKin As Decimal    ' 内未払額
        Dim KesiZan As Decimal
        Public Sub Initialize()
            Kin = 0
            MihaKin = 0
            KesiZan = 0
        End Sub
    End Structure

    ''' <summary>
    ''' InitErr and Init are fixed at 0 and 1, and Hyoji follows as 2.
    ''' </summary>
    Private Enum MyMode As Integer
        InitErr = 0
        Init = 1
        Hyoji
    End Enum

    ''' <summary>
    ''' 出力形式種類
    ''' </summary>
    Public Enum enmSht As Integer
        ''' <summary>
        ''' Hyo is 0 and Sum follows as 1.
        ''' </summary>
        Hyo = 0
        Sum
    End Enum

    ''' <summary>
    ''' Members number from 0 in declaration order, KeyKeiFl = 0 to Kin = 7. ListEnd comes last, so
    ''' its value of 8 equals the number of members before it.
    ''' </summary>
    Public Enum enmGokei As Integer
        KeyKeiFl
        Key1Cd
        Key1Rm
        Key2Cd
        Key2Rm
        Key3Cd
        Key3Rm
        Kin
        ListEnd
    End Enum

    ''' <summary>
    ''' Replaces the combo's own list with the condition dialog. The dialog receives the current
    ''' text and the default conditions, and on OK the grid is reset and the chosen condition is
    ''' applied.
    ''' </summary>
    Private Sub cboJoken_DropDownOpening(sender As Object, e As DropDownOpeningEventArgs) Handles cboJoken.DropDownOpening
        Dim strMsg As String = ""
        Dim frmJoken As FRM_FK12_002 = Nothing

        Const TITLE As String = "支払明細表"
        Try

            ' Cancelling stops the combo's own list from opening, so the dialog is the only way to
            ' choose.
            e.Cancel = True
            frmJoken = New FRM_FK12_002(Me.cboJoken.Text, m_defaultJoken)
            If frmJoken.ShowDialog(Me) = DialogResult.OK Then

                '' 旧一覧を退避 2016.02.09
                If spdMain.Visible Then
                    ' Runs before the grid is cleared and before JokenSelectChanged, so the widths
                    ' saved are those of the condition still in place.
                    SaveColumnWidth()
                End If

                ''初期化 2016.01.22
                spdMain.ActiveSheet.RowCount = 0

                ''画面制御 2016.01.22
                SubChangeMode(MyMode.Init)

                '選択した条件で再初期化
                JokenSelectChanged(frmJoken.m_SelectedNm)

            End If

        Catch ex As Exception
            Dim objStackFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & objStackFrame.GetMethod.Name

        Finally
            ' Disposed in Finally so the dialog is released whether it returned OK, was cancelled
            ' or threw.
            If frmJoken IsNot Nothing Then
                frmJoken.Dispose()
                frmJoken = Nothing
            End If
            If strMsg <> "" Then
                MessageBox.Show(strMsg, TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Makes PI_JokenNm the only item in the combo and loads it as a default or a user condition,
    ''' then pushes it into the controls with SetCtrlFromJoken. If a user condition fails to load,
    ''' this calls itself with m_defaultJoken(0) and skips SetCtrlFromJoken here. A failing default
    ''' condition exits without that fallback.
    ''' </summary>
    Private Sub JokenSelectChanged(ByVal PI_JokenNm As String)

        Dim strMsg As String = ""

        Const TITLE As String = "支払明細表"
        Try

            cboJoken.Items.Clear()
            cboJoken.AddList(PI_JokenNm, "")
            cboJoken.SelectedIndex = 0

            If CheckIsDefaultJoken(cboJoken.SelectedItem.Text, m_defaultJoken) = True Then
                If SetDefaultJoken(cboJoken.SelectedItem.Text, strMsg) < 0 Then
                    Exit Sub
                End If
            Else
                If SetUserJoken(cboJoken.SelectedItem.Text, strMsg) < 0 Then
                    ' The fallback call runs and shows its own messages first. This call's Finally
                    ' then shows any message SetUserJoken left in strMsg, so the user sees the
                    ' fallback's errors before the reason for the fallback.
                    JokenSelectChanged(m_defaultJoken(0))
                    Exit Sub
                End If
            End If

            SetCtrlFromJoken()

        Catch ex As Exception
            Dim objStackFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & objStackFrame.GetMethod.Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

End Class
