' Holds the shared state for exporting a detail listing. It defines constants for the workbook
' file, its macro name and the UNYO_KEY prefixes used in C15_UNYO. Module-level fields hold the
' owning program, the export type, the chosen columns and sort settings. Separate edit and pivot
' fields hold column lists, saved conditions, and the last-used file and condition index.
' gtypExpCol describes one output column and gtypExpJoken one saved condition; ExportSettings.vb
' reads these fields and prefixes when it writes rows.
Partial Public Module FK12

    Private Const C_MODULE_NAME As String = "FK12"

    Public Const GC_EXP_XLS_FILENM As String = "\FkHb_ListFmtMeisai.xlsm"
    Public Const GC_EXP_MACRO_NM As String = "gSubMeisai_Exoprt"
    Public Const GC_PREFIX_EXP As String = "Exp_"
    ''' <summary>
    ''' Both mode prefixes begin with GC_PREFIX_EXP, so a single read of keys starting with "Exp_"
    ''' returns the rows for both modes.
    ''' </summary>
    Public Const GC_PREFIX_EDIT As String = "Exp_Edit"
    Public Const GC_PREFIX_PIVT As String = "Exp_Pivt"
    Public gstrFK12_OwnerPgid As String
    Public gstrFK12_OwnerJpnName As String
    Public gintFK12_ExportType As Integer
    Public gusrFK12_ColSelect As gtypExpCol()
    Public gstrFK12_ExportFileNm As String

    Public gintFK12_SortCol(2) As String
    Public gstrFK12_SortType(2) As String

    Public gusrFK12_ColEdit As List(Of gtypExpCol)
    Public gusrFK12_JokenEdit As List(Of gtypExpJoken)
    Public gstrFK12_ZenkaiFileEdit As String
    Public gstrFK12_ZenkaiJokenEdit As Integer

    Public gusrFK12_ColPivt As List(Of gtypExpCol)
    Public gusrFK12_JokenPivt As List(Of gtypExpJoken)
    Public gstrFK12_ZenkaiFilePivt As String
    Public gstrFK12_ZenkaiJokenPivt As Integer

    Public Enum enmExpExcelFormat
        xlGeneral = 1
        xlText = 2
        xlYmd = 3
        xlYm = 4
        xl99ToDD = 5
    End Enum

    Public Structure gtypExpCol
        Public JpnColNm As String
        Public SqlColNm As String
        Public SaveColNm As String
        Public SortColNm As String
        Public XlsDataType As enmExpExcelFormat
        Public FormatStr As String
        Public SyosuKeta As Integer

        Public Sub Initialize()
            JpnColNm = ""
            SqlColNm = ""
            SaveColNm = ""
            XlsDataType = enmExpExcelFormat.xlGeneral
            FormatStr = ""
            SyosuKeta = 0
        End Sub
    End Structure

    Public Structure gtypExpJoken
        Public JkNm As String
        Public JkColNm As String

        Public Sort_ColNm() As String
        Public Sort_Type() As String


        Public Sub Initialize()
            JkNm = ""
            JkColNm = ""
            ' Both arrays are sized to three slots (indexes 0 to 2), one for each sort level that
            ' SaveExportJoken_Sort writes. Sort types default to "0" and columns to empty.
            ReDim Sort_ColNm(2)
            Sort_ColNm(0) = ""
            Sort_ColNm(1) = ""
            Sort_ColNm(2) = ""
            ReDim Sort_Type(2)
            Sort_Type(0) = "0"
            Sort_Type(1) = "0"
            Sort_Type(2) = "0"
        End Sub
    End Structure


End Module
