' Copies database rows into header (HistoryEntry) and detail (OrderDetail) values and decides
' whether two headers, with their detail lists, hold the same content. SetToStructHd fills a
' header from one row, sets every total to zero and gives it a new, empty Bd list. SetToStructBd
' fills one detail line from a row. CompareDataList checks a fixed set of header fields, totals
' and per-line fields in order. It returns 50 at the first mismatch, 0 when all match, and -255
' with a message when an exception occurs.
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields
Imports System.Data.SqlClient

Partial Public Class SalesReferenceForm
    Inherits FRM_COM01_001

#Region "ç·å½¢å¤ "

    ''' <summary>
    ''' DataRowãStructuresãã»ãã
    ''' </summary>
    ''' <param name="PI_dr">DataRow</param>
    ''' <param name="PO_Struct">Struchure type</param>
    Private Sub SetToStructHd(ByRef PI_dr As DataRow, ByRef PO_Struct As HistoryEntry)

        ' Columns are read by name, so a missing column throws, and CStr, CInt, CDec or CDate on a
        ' DBNull value throws InvalidCastException; nothing here catches these, so the caller gets
        ' the exception. String columns are trimmed, so padding from fixed-width columns does not
        ' show up as a difference in CompareDataList.
        PO_Struct.KAISYA_CD = CStr(PI_dr("KAISYA_CD")).Trim
        PO_Struct.DATA_NO = CInt(PI_dr("DATA_NO"))
        PO_Struct.JYU_NO = CStr(PI_dr("JYU_NO")).Trim
        PO_Struct.DEN_NO = CInt(PI_dr("DEN_NO"))
        PO_Struct.SETL_YMD = CStr(PI_dr("SETL_YMD")).Trim
        PO_Struct.MON_SIMYMD = CStr(PI_dr("MON_SIMYMD")).Trim
        PO_Struct.DEN_YMD = CStr(PI_dr("DEN_YMD")).Trim
        PO_Struct.HAIT_YMD = CStr(PI_dr("HAIT_YMD")).Trim
        PO_Struct.TIKU_CD = CStr(PI_dr("TIKU_CD")).Trim
        PO_Struct.TIKU_NM = CStr(PI_dr("TIKU_NM")).Trim
        PO_Struct.TOKSK_CD = CStr(PI_dr("TOKSK_CD")).Trim
        PO_Struct.TOKSK_NM1 = CStr(PI_dr("TOKSK_NM1")).Trim
        PO_Struct.TOKSK_NM2 = CStr(PI_dr("TOKSK_NM2")).Trim
        PO_Struct.GOTANTOU = CStr(PI_dr("GOTANTOU")).Trim
        PO_Struct.GENKAKE_FL = CType(PI_dr("GENKAKE_FL"), FKDef.genmGenKakeFl)
        PO_Struct.TAX_PROC_FL = CType(PI_dr("TAX_PROC_FL"), FKDef.genmTaxProcFl)
        PO_Struct.TOKSK_TNO = CStr(PI_dr("TOKSK_TNO")).Trim
        PO_Struct.TAN_CD = CStr(PI_dr("TAN_CD")).Trim
        PO_Struct.TAN_RM = CStr(PI_dr("TAN_RM")).Trim
        PO_Struct.BUKA_CD = CStr(PI_dr("BUKA_CD")).Trim
        PO_Struct.JIGYOU_CD = CStr(PI_dr("JIGYOU_CD")).Trim
        PO_Struct.JIGYOU_RM = CStr(PI_dr("JIGYOU_RM")).Trim
        PO_Struct.KENMEI = CStr(PI_dr("KENMEI")).Trim
        PO_Struct.NOUNYU_CD = CStr(PI_dr("NOUNYU_CD")).Trim
        PO_Struct.NOUNYU_NM1 = CStr(PI_dr("NOUNYU_NM1")).Trim
        PO_Struct.NOUNYU_NM2 = CStr(PI_dr("NOUNYU_NM2")).Trim
        PO_Struct.POST_NO = CStr(PI_dr("POST_NO")).Trim
        PO_Struct.ADR1 = CStr(PI_dr("ADR1")).Trim
        PO_Struct.ADR2 = CStr(PI_dr("ADR2")).Trim
        PO_Struct.ADR3 = CStr(PI_dr("ADR3")).Trim
        PO_Struct.ADR4 = CStr(PI_dr("ADR4")).Trim
        PO_Struct.TELNO = CStr(PI_dr("TELNO")).Trim
        PO_Struct.FAXNO = CStr(PI_dr("FAXNO")).Trim
        PO_Struct.NOUNYU_GOTANTOU = CStr(PI_dr("NOUNYU_GOTANTOU")).Trim
        PO_Struct.SIME_YMD = CStr(PI_dr("SIME_YMD")).Trim
        PO_Struct.KEIJO_FL = CType(PI_dr("KEIJO_FL"), FKDef.genmKeijoFl)
        PO_Struct.TEKI_CD = CStr(PI_dr("TEKI_CD")).Trim
        PO_Struct.TEKI_NM1 = CStr(PI_dr("TEKI_NM1")).Trim
        PO_Struct.TEKI_NM2 = CStr(PI_dr("TEKI_NM2")).Trim
        PO_Struct.TUKA_CD = CStr(PI_dr("TUKA_CD")).Trim
        PO_Struct.RATE = CDec(PI_dr("RATE"))
        PO_Struct.SHIP_VIA = CStr(PI_dr("SHIP_VIA")).Trim
        PO_Struct.VESSEL_NAME_TITLE = CStr(PI_dr("VESSEL_NAME_TITLE")).Trim
        PO_Struct.VESSEL_NAME = CStr(PI_dr("VESSEL_NAME")).Trim
        PO_Struct.MEMO = CStr(PI_dr("MEMO")).Trim
        PO_Struct.DEN_FL = CInt(PI_dr("DEN_FL"))
        PO_Struct.TENSO_FL = CType(PI_dr("TENSO_FL"), FKDef.genmTensoFl)
        PO_Struct.SEIQ_FL = CInt(PI_dr("SEIQ_FL"))
        PO_Struct.IMPORT_FL = CInt(PI_dr("IMPORT_FL"))
        PO_Struct.LOG_FL = CType(PI_dr("LOG_FL"), FKDef.genmLogKbn)
        PO_Struct.MNT_PG_ID = CStr(PI_dr("MNT_PG_ID")).Trim
        PO_Struct.MNT_PC_NM = CStr(PI_dr("MNT_PC_NM")).Trim
        ' The invariant format info keeps slashes and a 24-hour clock in this text whatever the
        ' user's culture is; any other culture-dependent conversion of the date could yield a
        ' different string.
        PO_Struct.MNT_YMD = CDate(PI_dr("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss",
                          System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_Struct.INPMAN = CStr(PI_dr("INPMAN")).Trim
        PO_Struct.INPMAN_RM = CStr(PI_dr("INPMAN_RM")).Trim
        PO_Struct.CNTER = CInt(PI_dr("CNTER"))

        ' None of these totals comes from the row; they start at zero. CompareDataList compares
        ' ArariGak, ArariRit, KIN_Sum, ZEI_Denpyo, GokeiKin and Gaika_Sum, so entries whose totals
        ' are still zero match on them.
        PO_Struct.ZEIOFF_Sum = 0
        PO_Struct.ZEI_Sum = 0
        PO_Struct.IKKATUZEI_Sum = 0
        PO_Struct.ZEI_Denpyo = 0
        PO_Struct.KIN_Sum = 0
        PO_Struct.GENKA_Sum = 0
        PO_Struct.NEBIKI_Sum = 0
        PO_Struct.ArariGak = 0
        PO_Struct.ArariRit = 0
        PO_Struct.GokeiKin = 0
        PO_Struct.Gaika_Sum = 0
        ' A new list is made on each call, so an entry filled here never shares its detail lines
        ' with one filled before.
        PO_Struct.Bd = New List(Of OrderDetail)
        PO_Struct.Bd.Clear()

    End Sub

    ''' <summary>
    ''' DataRowãStructuresãã»ãã
    ''' </summary>
    ''' <param name="PI_dr">DataRow</param>
    ''' <param name="PO_Struct">Struchure type</param>
    Private Sub SetToStructBd(ByRef PI_dr As DataRow, ByRef PO_Struct As OrderDetail)

        ' Reads the row with the same rules as SetToStructHd: columns by name, and a DBNull in any
        ' of these columns throws.
        PO_Struct.JYU_NO = CStr(PI_dr("JYU_NO")).Trim
        PO_Struct.JLINE_NO = CInt(PI_dr("JLINE_NO"))
        PO_Struct.LINE_NO = CInt(PI_dr("LINE_NO"))
        PO_Struct.DENKU_CD = CStr(PI_dr("DENKU_CD")).Trim
        PO_Struct.DENKU_RM = CStr(PI_dr("DENKU_RM")).Trim
        PO_Struct.HIN_CD = CStr(PI_dr("HIN_CD")).Trim
        PO_Struct.LOT_RENBAN = CInt(PI_dr("LOT_RENBAN"))
        PO_Struct.LOT_NO = CStr(PI_dr("LOT_NO")).Trim
        PO_Struct.SELL_BY_YMD = CStr(PI_dr("SELL_BY_YMD")).Trim
        ' HIN_NM1, KIKAKU, G_TANKA_FL, TANKA_FL, JUR_TANI_NM, BIKOU and BIKOU2 are not trimmed, so
        ' their spaces are kept and CompareDataList treats "A " and "A" as different.
        PO_Struct.HIN_NM1 = CStr(PI_dr("HIN_NM1"))
        PO_Struct.KIKAKU = CStr(PI_dr("KIKAKU"))
        PO_Struct.SOUKO_CD = CStr(PI_dr("SOUKO_CD")).Trim
        PO_Struct.SOUKO_RM = CStr(PI_dr("SOUKO_RM")).Trim
        PO_Struct.JUR = CDec(PI_dr("JUR"))
        PO_Struct.SUR = CDec(PI_dr("SUR"))
        PO_Struct.G_TANKA_FL = CStr(PI_dr("G_TANKA_FL"))
        PO_Struct.TANKA_FL = CStr(PI_dr("TANKA_FL"))
        PO_Struct.IRI_SUR = CDec(PI_dr("IRI_SUR"))
        PO_Struct.CASE_SUR = CDec(PI_dr("CASE_SUR"))
        PO_Struct.JUR_TANI_NM = CStr(PI_dr("JUR_TANI_NM"))
        PO_Struct.TANI_NM = CStr(PI_dr("TANI_NM")).Trim
        PO_Struct.KAZEI_CD = CStr(PI_dr("KAZEI_CD")).Trim
        PO_Struct.KAZEI_RM = CStr(PI_dr("KAZEI_RM")).Trim
        PO_Struct.GENTANKA = CDec(PI_dr("GENTANKA"))
        PO_Struct.TANKA = CDec(PI_dr("TANKA"))
        PO_Struct.GEN_ZEIOFF_MOTO = CDec(PI_dr("GEN_ZEIOFF_MOTO"))
        PO_Struct.KIN = CDec(PI_dr("KIN"))
        PO_Struct.GAI_TANKA = CDec(PI_dr("GAI_TANKA"))
        PO_Struct.GAI_KIN = CDec(PI_dr("GAI_KIN"))
        PO_Struct.BIKOU = CStr(PI_dr("BIKOU"))
        PO_Struct.BIKOU2 = CStr(PI_dr("BIKOU2"))
        PO_Struct.CHECK_MK = CInt(PI_dr("CHECK_MK"))
        PO_Struct.UGSF_FL = CInt(PI_dr("UGSF_FL"))
        ' ZEIOFF, ZEI and IKKATUZEI are loaded but not compared by CompareDataList; of these four
        ' amounts only HAIFU_KIN takes part in the comparison.
        PO_Struct.ZEIOFF = CType(PI_dr("ZEIOFF"), Decimal)
        PO_Struct.ZEI = CType(PI_dr("ZEI"), Decimal)
        PO_Struct.HAIFU_KIN = CType(PI_dr("HAIFU_KIN"), Decimal)
        PO_Struct.IKKATUZEI = CType(PI_dr("IKKATUZEI"), Decimal)

    End Sub

    ''' <summary>
    ''' äºã¤ã®ãã¼ã¿ãæ¯è¼ãã
    ''' </summary>
    ''' <param name="PI_OneHd1">Struchure type in data</param>
    ''' <param name="PI_OneHd2">Struchure type in data</param>
    ''' <param name="PO_ErrMsg">Error Message</param>
    ''' <returns>0: equal, 50: different, -255: error</returns>
    Private Function CompareDataList(ByRef PI_OneHd1 As HistoryEntry, ByRef PI_OneHd2 As HistoryEntry,
                                     ByRef PO_ErrMsg As String) As Integer

        ' Each check returns at the first mismatch, so 50 says only that the entries differ, not
        ' where. KAISYA_CD, DATA_NO, JYU_NO, DEN_NO, SETL_YMD, MON_SIMYMD, name fields such as
        ' TIKU_NM, TAN_RM and JIGYOU_RM, BUKA_CD, the DEN_FL to LOG_FL flags, the maintenance
        ' fields and CNTER are never checked. Two entries that differ only there return 0.
        Try
            ' Clearing the message first means results 0 and 50 always come back with an empty
            ' message; only the -255 path sets text.
            PO_ErrMsg = ""

            ' ã¾ãã¯ãæã£ã¦ãå­åã§æ¯è¼
            If PI_OneHd1.DEN_YMD <> PI_OneHd2.DEN_YMD Then Return 50
            If PI_OneHd1.HAIT_YMD <> PI_OneHd2.HAIT_YMD Then Return 50
            If PI_OneHd1.TIKU_CD <> PI_OneHd2.TIKU_CD Then Return 50
            If PI_OneHd1.GOTANTOU <> PI_OneHd2.GOTANTOU Then Return 50
            If PI_OneHd1.GENKAKE_FL <> PI_OneHd2.GENKAKE_FL Then Return 50
            If PI_OneHd1.TAX_PROC_FL <> PI_OneHd2.TAX_PROC_FL Then Return 50
            If PI_OneHd1.TOKSK_TNO <> PI_OneHd2.TOKSK_TNO Then Return 50
            If PI_OneHd1.TOKSK_CD <> PI_OneHd2.TOKSK_CD Then Return 50
            If PI_OneHd1.TOKSK_NM1 <> PI_OneHd2.TOKSK_NM1 Then Return 50
            If PI_OneHd1.TOKSK_NM2 <> PI_OneHd2.TOKSK_NM2 Then Return 50
            If PI_OneHd1.TAN_CD <> PI_OneHd2.TAN_CD Then Return 50
            If PI_OneHd1.JIGYOU_CD <> PI_OneHd2.JIGYOU_CD Then Return 50
            If PI_OneHd1.KENMEI <> PI_OneHd2.KENMEI Then Return 50
            If PI_OneHd1.NOUNYU_CD <> PI_OneHd2.NOUNYU_CD Then Return 50
            If PI_OneHd1.NOUNYU_NM1 <> PI_OneHd2.NOUNYU_NM1 Then Return 50
            If PI_OneHd1.NOUNYU_NM2 <> PI_OneHd2.NOUNYU_NM2 Then Return 50
            If PI_OneHd1.POST_NO <> PI_OneHd2.POST_NO Then Return 50
            If PI_OneHd1.ADR1 <> PI_OneHd2.ADR1 Then Return 50
            If PI_OneHd1.ADR2 <> PI_OneHd2.ADR2 Then Return 50
            If PI_OneHd1.ADR3 <> PI_OneHd2.ADR3 Then Return 50
            If PI_OneHd1.ADR4 <> PI_OneHd2.ADR4 Then Return 50
            If PI_OneHd1.TELNO <> PI_OneHd2.TELNO Then Return 50
            If PI_OneHd1.FAXNO <> PI_OneHd2.FAXNO Then Return 50
            If PI_OneHd1.NOUNYU_GOTANTOU <> PI_OneHd2.NOUNYU_GOTANTOU Then Return 50
            If PI_OneHd1.SIME_YMD <> PI_OneHd2.SIME_YMD Then Return 50
            If PI_OneHd1.KEIJO_FL <> PI_OneHd2.KEIJO_FL Then Return 50
            If PI_OneHd1.TEKI_CD <> PI_OneHd2.TEKI_CD Then Return 50
            If PI_OneHd1.TEKI_NM1 <> PI_OneHd2.TEKI_NM1 Then Return 50
            If PI_OneHd1.TEKI_NM2 <> PI_OneHd2.TEKI_NM2 Then Return 50
            If PI_OneHd1.TUKA_CD <> PI_OneHd2.TUKA_CD Then Return 50
            ' Decimal comparison is by value, not by scale, so a RATE of 1.50 and one of 1.5 count
            ' as equal here.
            If PI_OneHd1.RATE <> PI_OneHd2.RATE Then Return 50
            If PI_OneHd1.SHIP_VIA <> PI_OneHd2.SHIP_VIA Then Return 50
            If PI_OneHd1.VESSEL_NAME_TITLE <> PI_OneHd2.VESSEL_NAME_TITLE Then Return 50
            If PI_OneHd1.VESSEL_NAME <> PI_OneHd2.VESSEL_NAME Then Return 50
            If PI_OneHd1.MEMO <> PI_OneHd2.MEMO Then Return 50

            ' Only six of the eleven totals are compared; ZEIOFF_Sum, ZEI_Sum, IKKATUZEI_Sum,
            ' GENKA_Sum and NEBIKI_Sum can differ without changing the result.
            If PI_OneHd1.ArariGak <> PI_OneHd2.ArariGak Then Return 50
            If PI_OneHd1.ArariRit <> PI_OneHd2.ArariRit Then Return 50
            If PI_OneHd1.KIN_Sum <> PI_OneHd2.KIN_Sum Then Return 50
            If PI_OneHd1.ZEI_Denpyo <> PI_OneHd2.ZEI_Denpyo Then Return 50
            If PI_OneHd1.GokeiKin <> PI_OneHd2.GokeiKin Then Return 50
            If PI_OneHd1.Gaika_Sum <> PI_OneHd2.Gaika_Sum Then Return 50

            ' Checking the counts first makes index i valid in the second list inside the loop. If
            ' either Bd is Nothing, this line throws and the method returns -255.
            If PI_OneHd1.Bd.Count <> PI_OneHd2.Bd.Count Then Return 50

            ' Lines are matched by position, not by key, so two lists holding the same lines in
            ' another order, for example JLINE_NO 1, 2 against 2, 1, return 50.
            For i As Integer = 0 To PI_OneHd1.Bd.Count - 1
                If PI_OneHd1.Bd(i).JYU_NO <> PI_OneHd2.Bd(i).JYU_NO Then Return 50
                If PI_OneHd1.Bd(i).JLINE_NO <> PI_OneHd2.Bd(i).JLINE_NO Then Return 50
                If PI_OneHd1.Bd(i).LINE_NO <> PI_OneHd2.Bd(i).LINE_NO Then Return 50
                If PI_OneHd1.Bd(i).DENKU_CD <> PI_OneHd2.Bd(i).DENKU_CD Then Return 50
                If PI_OneHd1.Bd(i).HIN_CD <> PI_OneHd2.Bd(i).HIN_CD Then Return 50
                If PI_OneHd1.Bd(i).LOT_RENBAN <> PI_OneHd2.Bd(i).LOT_RENBAN Then Return 50
                If PI_OneHd1.Bd(i).LOT_NO <> PI_OneHd2.Bd(i).LOT_NO Then Return 50
                If PI_OneHd1.Bd(i).SELL_BY_YMD <> PI_OneHd2.Bd(i).SELL_BY_YMD Then Return 50
                If PI_OneHd1.Bd(i).G_TANKA_FL <> PI_OneHd2.Bd(i).G_TANKA_FL Then Return 50
                If PI_OneHd1.Bd(i).TANKA_FL <> PI_OneHd2.Bd(i).TANKA_FL Then Return 50
                If PI_OneHd1.Bd(i).IRI_SUR <> PI_OneHd2.Bd(i).IRI_SUR Then Return 50
                If PI_OneHd1.Bd(i).CASE_SUR <> PI_OneHd2.Bd(i).CASE_SUR Then Return 50
                If PI_OneHd1.Bd(i).JUR_TANI_NM <> PI_OneHd2.Bd(i).JUR_TANI_NM Then Return 50
                If PI_OneHd1.Bd(i).HIN_NM1 <> PI_OneHd2.Bd(i).HIN_NM1 Then Return 50
                If PI_OneHd1.Bd(i).KIKAKU <> PI_OneHd2.Bd(i).KIKAKU Then Return 50
                If PI_OneHd1.Bd(i).SOUKO_CD <> PI_OneHd2.Bd(i).SOUKO_CD Then Return 50
                If PI_OneHd1.Bd(i).JUR <> PI_OneHd2.Bd(i).JUR Then Return 50
                If PI_OneHd1.Bd(i).SUR <> PI_OneHd2.Bd(i).SUR Then Return 50
                If PI_OneHd1.Bd(i).TANI_NM <> PI_OneHd2.Bd(i).TANI_NM Then Return 50
                If PI_OneHd1.Bd(i).KAZEI_CD <> PI_OneHd2.Bd(i).KAZEI_CD Then Return 50
                If PI_OneHd1.Bd(i).GENTANKA <> PI_OneHd2.Bd(i).GENTANKA Then Return 50
                If PI_OneHd1.Bd(i).TANKA <> PI_OneHd2.Bd(i).TANKA Then Return 50
                If PI_OneHd1.Bd(i).GEN_ZEIOFF_MOTO <> PI_OneHd2.Bd(i).GEN_ZEIOFF_MOTO Then Return 50
                If PI_OneHd1.Bd(i).KIN <> PI_OneHd2.Bd(i).KIN Then Return 50
                If PI_OneHd1.Bd(i).GAI_TANKA <> PI_OneHd2.Bd(i).GAI_TANKA Then Return 50
                If PI_OneHd1.Bd(i).GAI_KIN <> PI_OneHd2.Bd(i).GAI_KIN Then Return 50
                If PI_OneHd1.Bd(i).BIKOU <> PI_OneHd2.Bd(i).BIKOU Then Return 50
                If PI_OneHd1.Bd(i).BIKOU2 <> PI_OneHd2.Bd(i).BIKOU2 Then Return 50
                If PI_OneHd1.Bd(i).CHECK_MK <> PI_OneHd2.Bd(i).CHECK_MK Then Return 50
                If PI_OneHd1.Bd(i).UGSF_FL <> PI_OneHd2.Bd(i).UGSF_FL Then Return 50
                ' DENKU_RM, SOUKO_RM and KAZEI_RM, the names shown next to their codes, are not
                ' compared; a change in them alone leaves the line equal.
                If PI_OneHd1.Bd(i).HAIFU_KIN <> PI_OneHd2.Bd(i).HAIFU_KIN Then Return 50
            Next

            Return 0

        Catch ex As Exception
            ' Frame 0 of a StackTrace built here is this method, so the message becomes the
            ' exception text, a blank line, the declaring class name and then the method name.
            Dim WW_StackFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & WW_StackFrame.GetMethod().ReflectedType.ToString &
                            vbCrLf & WW_StackFrame.GetMethod().Name
            ' -255 is neither the equal nor the different code, so callers have to test for it on
            ' its own before treating the result as 0 or 50.
            Return -255

        End Try

    End Function

#End Region

End Class
