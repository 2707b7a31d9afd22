' Loads purchase header and detail rows from data tables into in-memory structures and decides
' whether two loaded headers hold the same data. SetToStructHd copies one header row, trimming
' text columns and formatting the maintenance timestamp, then zeroes the four totals and gives the
' header a new, empty Details list. SetToStructBd copies one detail row into a DetailEntry;
' filling the totals and adding entries to Details happen outside these methods. CompareDataList
' then checks a chosen set of header fields, the totals, the detail count and each detail pair by
' position, and returns 0 for equal, 50 for different and -255 on an exception.
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.CalcEngine
Imports GrapeCity.Win.Editors
Imports System.Data.SqlClient
Imports MiteRio.FKDef

Partial Public Class PurchaseHistoryForm
    Inherits FRM_COM01_001

#Region "メソッド定義"

    ''' <summary>
    ''' Copies one header row into PO_Struct. PO_Struct is passed ByRef, so the assignments reach
    ''' the caller's variable even if PurchaseHeader is a value type. Text columns go through
    ''' ToString.Trim, and DBNull.ToString gives an empty string, so a null text column becomes "".
    ''' Columns assigned without ToString, such as DATA_NO, DEN_NO, the flags, RATE and CNTER, rely
    ''' on implicit conversion and expect a non-null value of a compatible type.
    ''' </summary>
    Private Sub SetToStructHd(ByRef PI_dr As DataRow, ByRef PO_Struct As PurchaseHeader)
        PO_Struct.JYU_NO = PI_dr("JYU_NO").ToString.Trim()
        PO_Struct.HTU_NO = PI_dr("HTU_NO").ToString.Trim()
        PO_Struct.KAISYA_CD = PI_dr("KAISYA_CD").ToString.Trim()
        PO_Struct.DATA_NO = PI_dr("DATA_NO")
        PO_Struct.DEN_NO = PI_dr("DEN_NO")
        PO_Struct.SETL_YMD = PI_dr("SETL_YMD").ToString.Trim()
        PO_Struct.MON_SIMYMD = PI_dr("MON_SIMYMD").ToString.Trim()
        PO_Struct.DEN_YMD = PI_dr("DEN_YMD").ToString.Trim()
        PO_Struct.TIKU_CD = PI_dr("TIKU_CD").ToString.Trim()
        PO_Struct.TIKU_NM = PI_dr("TIKU_NM").ToString.Trim()
        PO_Struct.SIRSK_CD = PI_dr("SIRSK_CD").ToString.Trim()
        PO_Struct.SIRSK_NM1 = PI_dr("SIRSK_NM1").ToString.Trim()
        PO_Struct.SIRSK_NM2 = PI_dr("SIRSK_NM2").ToString.Trim()
        PO_Struct.GOTANTOU = PI_dr("GOTANTOU").ToString.Trim()
        PO_Struct.GENKAKE_FL = PI_dr("GENKAKE_FL")
        PO_Struct.TAX_PROC_FL = PI_dr("TAX_PROC_FL")
        PO_Struct.TAN_CD = PI_dr("TAN_CD").ToString.Trim()
        PO_Struct.TAN_RM = PI_dr("TAN_RM").ToString.Trim()
        PO_Struct.BUKA_CD = PI_dr("BUKA_CD").ToString.Trim()
        PO_Struct.JIGYOU_CD = PI_dr("JIGYOU_CD").ToString.Trim()
        PO_Struct.JIGYOU_RM = PI_dr("JIGYOU_RM").ToString.Trim()
        PO_Struct.KENMEI = PI_dr("KENMEI").ToString.Trim()
        PO_Struct.CHOKUSO_CD = PI_dr("CHOKUSO_CD").ToString.Trim()
        PO_Struct.CHOKUSO_NM1 = PI_dr("CHOKUSO_NM1").ToString.Trim()
        PO_Struct.CHOKUSO_NM2 = PI_dr("CHOKUSO_NM2").ToString.Trim()
        PO_Struct.POST_NO = PI_dr("POST_NO").ToString.Trim()
        PO_Struct.ADR1 = PI_dr("ADR1").ToString.Trim()
        PO_Struct.ADR2 = PI_dr("ADR2").ToString.Trim()
        PO_Struct.ADR3 = PI_dr("ADR3").ToString.Trim()
        PO_Struct.ADR4 = PI_dr("ADR4").ToString.Trim()
        PO_Struct.TELNO = PI_dr("TELNO").ToString.Trim()
        PO_Struct.FAXNO = PI_dr("FAXNO").ToString.Trim()
        PO_Struct.SIME_YMD = PI_dr("SIME_YMD").ToString.Trim()
        PO_Struct.KEIJO_FL = PI_dr("KEIJO_FL")
        PO_Struct.TEKI_CD = PI_dr("TEKI_CD").ToString.Trim()
        PO_Struct.TEKI_NM1 = PI_dr("TEKI_NM1").ToString.Trim()
        PO_Struct.TEKI_NM2 = PI_dr("TEKI_NM2").ToString.Trim()
        PO_Struct.TUKA_CD = PI_dr("TUKA_CD").ToString.Trim()
        PO_Struct.RATE = PI_dr("RATE")
        PO_Struct.SHIP_VIA = PI_dr("SHIP_VIA").ToString.Trim()
        PO_Struct.SIR_DEN_TYPE_FL = PI_dr("SIR_DEN_TYPE_FL")
        PO_Struct.SIR_DATA_NO = PI_dr("SIR_DATA_NO")
        PO_Struct.SIR_DEN_NO = PI_dr("SIR_DEN_NO")
        PO_Struct.URI_DATA_NO = PI_dr("URI_DATA_NO")
        PO_Struct.URI_DEN_NO = PI_dr("URI_DEN_NO")
        PO_Struct.HAIFU_SUMI_FL = PI_dr("HAIFU_SUMI_FL")
        PO_Struct.MEMO = PI_dr("MEMO").ToString.Trim
        PO_Struct.FILE_PATH = PI_dr("FILE_PATH").ToString.Trim()
        PO_Struct.DEN_FL = PI_dr("DEN_FL")
        PO_Struct.TENSO_FL = PI_dr("TENSO_FL")
        PO_Struct.SIH_FL = PI_dr("SIH_FL")
        PO_Struct.IMPORT_FL = PI_dr("IMPORT_FL")
        PO_Struct.LOG_FL = PI_dr("LOG_FL")
        PO_Struct.MNT_PG_ID = PI_dr("MNT_PG_ID").ToString.Trim()
        PO_Struct.MNT_PC_NM = PI_dr("MNT_PC_NM").ToString.Trim()
        ' The column is cast to DateTime, so it must hold a date value. The invariant format info
        ' keeps "/" and ":" literal whatever the regional settings are, giving a 24-hour text such
        ' as "yyyy/MM/dd HH:mm:ss" in every locale.
        PO_Struct.MNT_YMD = CType(PI_dr("MNT_YMD"), DateTime).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_Struct.INPMAN = PI_dr("INPMAN").ToString.Trim()
        PO_Struct.INPMAN_RM = PI_dr("INPMAN_RM").ToString.Trim()
        PO_Struct.CNTER = PI_dr("CNTER")
        ' The totals are not columns of the header row. They start at zero here, so until other
        ' code sums the details, CompareDataList compares zeros for KIN_Sum, ZEI_Denpyo, GokeiKin
        ' and Gaika_Sum.
        PO_Struct.ZEIOFF_Sum = 0
        PO_Struct.ZEI_Denpyo = 0
        PO_Struct.KIN_Sum = 0
        PO_Struct.GokeiKin = 0
        PO_Struct.Gaika_Sum = 0
        ' A fresh list is created on each call, so details added afterwards belong only to this
        ' header and not to any list PO_Struct held before.
        PO_Struct.Details = New List(Of DetailEntry)
        PO_Struct.Details.Clear()
    End Sub

    ''' <summary>
    ''' Copies one detail row into PO_Struct, passed ByRef like the header. Trimmed text columns
    ''' turn DBNull into "". The other columns are converted implicitly and must not be null.
    ''' </summary>
    Private Sub SetToStructBd(ByRef PI_dr As DataRow, ByRef PO_Struct As DetailEntry)
        PO_Struct.LINE_NO = PI_dr("LINE_NO")
        PO_Struct.DENKU_CD = PI_dr("DENKU_CD").ToString.Trim()
        PO_Struct.DENKU_RM = PI_dr("DENKU_RM").ToString.Trim()
        PO_Struct.HTU_NO = PI_dr("HTU_NO").ToString.Trim()
        PO_Struct.HLINE_NO = PI_dr("HLINE_NO")
        PO_Struct.HIN_CD = PI_dr("HIN_CD").ToString.Trim()
        PO_Struct.LOT_RENBAN = PI_dr("LOT_RENBAN")
        PO_Struct.LOT_NO = PI_dr("LOT_NO").ToString.Trim()
        PO_Struct.SELL_BY_YMD = PI_dr("SELL_BY_YMD").ToString.Trim()
        PO_Struct.G_TANKA_FL = PI_dr("G_TANKA_FL")
        PO_Struct.IRI_SUR = PI_dr("IRI_SUR")
        PO_Struct.CASE_SUR = PI_dr("CASE_SUR")
        ' HIN_NM1, KIKAKU, BIKOU and BIKOU2 are taken without Trim, so trailing spaces stay and
        ' CompareDataList compares them exactly as stored.
        PO_Struct.HIN_NM1 = PI_dr("HIN_NM1")
        PO_Struct.KIKAKU = PI_dr("KIKAKU")
        PO_Struct.SOUKO_CD = PI_dr("SOUKO_CD").ToString.Trim()
        PO_Struct.SOUKO_RM = PI_dr("SOUKO_RM").ToString.Trim()
        PO_Struct.JUR = PI_dr("JUR")
        PO_Struct.SUR = PI_dr("SUR")
        PO_Struct.TANI_NM = PI_dr("TANI_NM").ToString.Trim()
        PO_Struct.KAZEI_CD = PI_dr("KAZEI_CD").ToString.Trim()
        PO_Struct.KAZEI_RM = PI_dr("KAZEI_RM").ToString.Trim()
        PO_Struct.TANKA = PI_dr("TANKA")
        PO_Struct.KIN = PI_dr("KIN")
        PO_Struct.GAI_TANKA = PI_dr("GAI_TANKA")
        PO_Struct.GAI_KIN = PI_dr("GAI_KIN")
        PO_Struct.BIKOU = PI_dr("BIKOU")
        PO_Struct.BIKOU2 = PI_dr("BIKOU2")
        PO_Struct.CHECK_MK = PI_dr("CHECK_MK")
        PO_Struct.ZEIOFF = PI_dr("ZEIOFF")
        PO_Struct.ZEI = PI_dr("ZEI")
        PO_Struct.IKKATUZEI = PI_dr("IKKATUZEI")
        PO_Struct.HAIFU_KIN = PI_dr("HAIFU_KIN")
        PO_Struct.HAIFU_TANKA = PI_dr("HAIFU_TANKA")
        PO_Struct.JUR_HAIFU_TANKA = PI_dr("JUR_HAIFU_TANKA")
        PO_Struct.TRADE_COST_FL = PI_dr("TRADE_COST_FL")
        PO_Struct.Hin_JUR_TANI_NM = PI_dr("Hin_JUR_TANI_NM").ToString.Trim()
        PO_Struct.JYU_NO = PI_dr("JYU_NO").ToString.Trim()
        PO_Struct.JLINE_NO = PI_dr("JLINE_NO")
    End Sub

    ''' <summary>
    ''' 2つのデーターの構造体比較
    ''' </summary>
    ''' <param name="PI_OneHd1">構造体1</param>
    ''' <param name="PI_OneHd2">構造体2</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0=等しい、50=異なる、エラー時=-255</returns>
    Private Function CompareDataList(ByRef PI_OneHd1 As PurchaseHeader, ByRef PI_OneHd2 As PurchaseHeader, ByRef PO_ErrMsg As String) As Integer

        CompareDataList = 50

        Try

            ' Cleared first, so callers see an empty message for both 0 and 50 and a filled one
            ' only with -255.
            PO_ErrMsg = ""

            ' Only the fields listed here count. Identifiers and bookkeeping fields such as
            ' DATA_NO, DEN_NO, SETL_YMD, the MNT_ fields, INPMAN and CNTER, and also ZEIOFF_Sum,
            ' are not compared, so two headers that differ only there still return 0.
            If PI_OneHd1.DEN_YMD <> PI_OneHd2.DEN_YMD Then Exit Try
            If PI_OneHd1.TIKU_CD <> PI_OneHd2.TIKU_CD Then Exit Try
            If PI_OneHd1.SIRSK_CD <> PI_OneHd2.SIRSK_CD Then Exit Try
            If PI_OneHd1.SIRSK_NM1 <> PI_OneHd2.SIRSK_NM1 Then Exit Try
            If PI_OneHd1.SIRSK_NM2 <> PI_OneHd2.SIRSK_NM2 Then Exit Try
            If PI_OneHd1.GOTANTOU <> PI_OneHd2.GOTANTOU Then Exit Try
            If PI_OneHd1.GENKAKE_FL <> PI_OneHd2.GENKAKE_FL Then Exit Try
            If PI_OneHd1.TAX_PROC_FL <> PI_OneHd2.TAX_PROC_FL Then Exit Try
            If PI_OneHd1.TAN_CD <> PI_OneHd2.TAN_CD Then Exit Try
            If PI_OneHd1.JIGYOU_CD <> PI_OneHd2.JIGYOU_CD Then Exit Try
            If PI_OneHd1.KENMEI <> PI_OneHd2.KENMEI Then Exit Try
            If PI_OneHd1.CHOKUSO_CD <> PI_OneHd2.CHOKUSO_CD Then Exit Try
            If PI_OneHd1.CHOKUSO_NM1 <> PI_OneHd2.CHOKUSO_NM1 Then Exit Try
            If PI_OneHd1.CHOKUSO_NM2 <> PI_OneHd2.CHOKUSO_NM2 Then Exit Try
            If PI_OneHd1.POST_NO <> PI_OneHd2.POST_NO Then Exit Try
            If PI_OneHd1.ADR1 <> PI_OneHd2.ADR1 Then Exit Try
            If PI_OneHd1.ADR2 <> PI_OneHd2.ADR2 Then Exit Try
            If PI_OneHd1.ADR3 <> PI_OneHd2.ADR3 Then Exit Try
            If PI_OneHd1.ADR4 <> PI_OneHd2.ADR4 Then Exit Try
            If PI_OneHd1.TELNO <> PI_OneHd2.TELNO Then Exit Try
            If PI_OneHd1.FAXNO <> PI_OneHd2.FAXNO Then Exit Try
            If PI_OneHd1.SIME_YMD <> PI_OneHd2.SIME_YMD Then Exit Try
            If PI_OneHd1.KEIJO_FL <> PI_OneHd2.KEIJO_FL Then Exit Try
            If PI_OneHd1.TEKI_CD <> PI_OneHd2.TEKI_CD Then Exit Try
            If PI_OneHd1.TEKI_NM1 <> PI_OneHd2.TEKI_NM1 Then Exit Try
            If PI_OneHd1.TEKI_NM2 <> PI_OneHd2.TEKI_NM2 Then Exit Try
            If PI_OneHd1.TUKA_CD <> PI_OneHd2.TUKA_CD Then Exit Try
            If PI_OneHd1.RATE <> PI_OneHd2.RATE Then Exit Try
            If PI_OneHd1.SHIP_VIA <> PI_OneHd2.SHIP_VIA Then Exit Try
            If PI_OneHd1.SIR_DATA_NO <> PI_OneHd2.SIR_DATA_NO Then Exit Try
            If PI_OneHd1.MEMO <> PI_OneHd2.MEMO Then Exit Try
            If PI_OneHd1.FILE_PATH <> PI_OneHd2.FILE_PATH Then Exit Try
            ' After SetToStructHd these totals are zero on both sides, so they can only differ
            ' once other code has filled them.
            If PI_OneHd1.KIN_Sum <> PI_OneHd2.KIN_Sum Then Exit Try
            If PI_OneHd1.ZEI_Denpyo <> PI_OneHd2.ZEI_Denpyo Then Exit Try
            If PI_OneHd1.GokeiKin <> PI_OneHd2.GokeiKin Then Exit Try
            If PI_OneHd1.Gaika_Sum <> PI_OneHd2.Gaika_Sum Then Exit Try

            ' Checking the counts first keeps Details(i) in range for both lists inside the loop.
            ' If either Details is Nothing, this line throws and the Catch returns -255.
            If PI_OneHd1.Details.Count <> PI_OneHd2.Details.Count Then Exit Try

            ' Details are matched by list position, not by LINE_NO, so the same lines in another
            ' order count as different. With LINE_NO lists [1, 2] and [2, 1], i = 0 compares 1
            ' with 2 and returns 50. Display-only fields such as DENKU_RM, SOUKO_RM and KAZEI_RM,
            ' and the tax and allocation unit values ZEIOFF, ZEI, IKKATUZEI, HAIFU_TANKA and
            ' JUR_HAIFU_TANKA, are not compared.
            For i As Integer = 0 To PI_OneHd1.Details.Count - 1

                If PI_OneHd1.Details(i).LINE_NO <> PI_OneHd2.Details(i).LINE_NO Then Exit Try
                If PI_OneHd1.Details(i).DENKU_CD <> PI_OneHd2.Details(i).DENKU_CD Then Exit Try
                If PI_OneHd1.Details(i).HTU_NO <> PI_OneHd2.Details(i).HTU_NO Then Exit Try
                If PI_OneHd1.Details(i).HLINE_NO <> PI_OneHd2.Details(i).HLINE_NO Then Exit Try
                If PI_OneHd1.Details(i).JYU_NO <> PI_OneHd2.Details(i).JYU_NO Then Exit Try
                If PI_OneHd1.Details(i).JLINE_NO <> PI_OneHd2.Details(i).JLINE_NO Then Exit Try
                If PI_OneHd1.Details(i).HIN_CD <> PI_OneHd2.Details(i).HIN_CD Then Exit Try
                If PI_OneHd1.Details(i).HIN_NM1 <> PI_OneHd2.Details(i).HIN_NM1 Then Exit Try
                If PI_OneHd1.Details(i).KIKAKU <> PI_OneHd2.Details(i).KIKAKU Then Exit Try
                If PI_OneHd1.Details(i).SOUKO_CD <> PI_OneHd2.Details(i).SOUKO_CD Then Exit Try
                If PI_OneHd1.Details(i).LOT_RENBAN <> PI_OneHd2.Details(i).LOT_RENBAN Then Exit Try
                If PI_OneHd1.Details(i).LOT_NO <> PI_OneHd2.Details(i).LOT_NO Then Exit Try
                If PI_OneHd1.Details(i).SELL_BY_YMD <> PI_OneHd2.Details(i).SELL_BY_YMD Then Exit Try
                If PI_OneHd1.Details(i).G_TANKA_FL <> PI_OneHd2.Details(i).G_TANKA_FL Then Exit Try
                If PI_OneHd1.Details(i).IRI_SUR <> PI_OneHd2.Details(i).IRI_SUR Then Exit Try
                If PI_OneHd1.Details(i).CASE_SUR <> PI_OneHd2.Details(i).CASE_SUR Then Exit Try
                If PI_OneHd1.Details(i).JUR <> PI_OneHd2.Details(i).JUR Then Exit Try
                If PI_OneHd1.Details(i).SUR <> PI_OneHd2.Details(i).SUR Then Exit Try
                If PI_OneHd1.Details(i).TANI_NM <> PI_OneHd2.Details(i).TANI_NM Then Exit Try
                If PI_OneHd1.Details(i).KAZEI_CD <> PI_OneHd2.Details(i).KAZEI_CD Then Exit Try
                If PI_OneHd1.Details(i).TANKA <> PI_OneHd2.Details(i).TANKA Then Exit Try
                If PI_OneHd1.Details(i).KIN <> PI_OneHd2.Details(i).KIN Then Exit Try
                If PI_OneHd1.Details(i).GAI_TANKA <> PI_OneHd2.Details(i).GAI_TANKA Then Exit Try
                If PI_OneHd1.Details(i).GAI_KIN <> PI_OneHd2.Details(i).GAI_KIN Then Exit Try
                If PI_OneHd1.Details(i).BIKOU <> PI_OneHd2.Details(i).BIKOU Then Exit Try
                If PI_OneHd1.Details(i).BIKOU2 <> PI_OneHd2.Details(i).BIKOU2 Then Exit Try
                If PI_OneHd1.Details(i).CHECK_MK <> PI_OneHd2.Details(i).CHECK_MK Then Exit Try
                If PI_OneHd1.Details(i).HAIFU_KIN <> PI_OneHd2.Details(i).HAIFU_KIN Then Exit Try
                If PI_OneHd1.Details(i).TRADE_COST_FL <> PI_OneHd2.Details(i).TRADE_COST_FL Then Exit Try

            Next

            ' Reached only when no check above exited, meaning all compared header fields, totals
            ' and detail pairs are equal. Two headers with empty Details lists can therefore
            ' return 0 on the header fields alone.
            CompareDataList = 0

        Catch ex As Exception
            ' Frame 0 of a stack trace taken here is this method's own frame, so the message ends
            ' with the class name and "CompareDataList" after the exception text and a blank line.
            Dim frame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & frame.GetMethod.ReflectedType.ToString & vbCrLf & frame.GetMethod.Name
            ' -255 keeps an error apart from a real difference (50). Callers must check for it
            ' rather than treat any non-zero value as "changed".
            CompareDataList = -255
        End Try

    End Function

#End Region

End Class
