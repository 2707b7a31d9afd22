' Loads one outstanding purchase-order slip into the form's in-memory structures. SetToStructHd
' copies a header DataRow into typHd, zeroes its totals and gives it an empty body list.
' Read_D22_HTU_BD then queries that header's D22_HTU_BD lines, joined to lookup tables for short
' names. It copies each line into typBd through SetToStructBd and adds the line amounts into the
' header totals. The method then derives the slip tax and grand total from the tax processing
' method. SetToStructHd must run first on a header, because the read adds to the totals with +=
' and appends to the Bd list that SetToStructHd resets.
Option Strict Off
Option Explicit On

Imports System.Text

Partial Public Class FRM_DR21_001
    Inherits FRM_COM01_001

#Region "ヘッダーボタンデータを読む込み関係"

    ''' <summary>
    ''' ヘッダーデータを構造体にセットする
    ''' </summary>
    ''' <param name="PI_dr">読み込んだ特定１行</param>
    ''' <param name="PO_Struct">ヘッダーデータセット先の構造体</param>
    ''' <remarks></remarks>
    Private Sub SetToStructHd(ByRef PI_dr As DataRow, ByRef PO_Struct As typHd)
        '入力・照会画面と共に必要なデータセット
        PO_Struct.KAISYA_CD = CStr(PI_dr("KAISYA_CD")).Trim
        ' Every column is converted with CStr/CInt/CDec/CDate and has no handler here, so a DBNull
        ' in any column throws InvalidCastException to the caller.
        PO_Struct.HDATA_NO = CInt(PI_dr("HDATA_NO"))
        PO_Struct.HTU_NO = CStr(PI_dr("HTU_NO")).Trim
        PO_Struct.JDATA_NO = CInt(PI_dr("JDATA_NO"))
        PO_Struct.JYU_NO = CStr(PI_dr("JYU_NO")).Trim
        PO_Struct.SETL_YMD = CStr(PI_dr("SETL_YMD")).Trim
        PO_Struct.DEN_YMD = CStr(PI_dr("DEN_YMD")).Trim
        PO_Struct.NOUKI_YMD = CStr(PI_dr("NOUKI_YMD")).Trim
        PO_Struct.TIKU_CD = CStr(PI_dr("TIKU_CD")).Trim
        PO_Struct.TIKU_NM = CStr(PI_dr("TIKU_NM")).Trim
        PO_Struct.SIRSK_CD = CStr(PI_dr("SIRSK_CD")).Trim
        PO_Struct.SIRSK_NM1 = CStr(PI_dr("SIRSK_NM1")).Trim
        PO_Struct.SIRSK_NM2 = CStr(PI_dr("SIRSK_NM2")).Trim
        PO_Struct.GOTANTOU = CStr(PI_dr("GOTANTOU")).Trim
        ' The integer flag is cast to the enum without a range check, so a value outside the enum
        ' is kept as that number.
        PO_Struct.GENKAKE_FL = CType(CInt(PI_dr("GENKAKE_FL")), FKDef.genmGenKakeFl)
        PO_Struct.TAX_PROC_FL = CType(CInt(PI_dr("TAX_PROC_FL")), FKDef.genmTaxProcFl)
        PO_Struct.TAN_CD = CStr(PI_dr("TAN_CD")).Trim
        PO_Struct.TAN_RM = CStr(PI_dr("TAN_RM")).Trim
        PO_Struct.BUKA_CD = CStr(PI_dr("BUKA_CD")).Trim
        PO_Struct.JIGYOU_CD = CStr(PI_dr("JIGYOU_CD")).Trim
        PO_Struct.JIGYOU_RM = CStr(PI_dr("JIGYOU_RM")).Trim
        PO_Struct.KENMEI = CStr(PI_dr("KENMEI")).Trim
        PO_Struct.CHOKUSO_CD = CStr(PI_dr("CHOKUSO_CD")).Trim
        PO_Struct.CHOKUSO_NM1 = CStr(PI_dr("CHOKUSO_NM1")).Trim
        PO_Struct.CHOKUSO_NM2 = CStr(PI_dr("CHOKUSO_NM2")).Trim
        PO_Struct.POST_NO = CStr(PI_dr("POST_NO")).Trim
        PO_Struct.ADR1 = CStr(PI_dr("ADR1")).Trim
        PO_Struct.ADR2 = CStr(PI_dr("ADR2")).Trim
        PO_Struct.ADR3 = CStr(PI_dr("ADR3")).Trim
        PO_Struct.ADR4 = CStr(PI_dr("ADR4")).Trim
        PO_Struct.TELNO = CStr(PI_dr("TELNO")).Trim
        PO_Struct.FAXNO = CStr(PI_dr("FAXNO")).Trim
        PO_Struct.TEKI_CD = CStr(PI_dr("TEKI_CD")).Trim
        PO_Struct.TEKI_NM1 = CStr(PI_dr("TEKI_NM1")).Trim
        PO_Struct.TEKI_NM2 = CStr(PI_dr("TEKI_NM2")).Trim
        PO_Struct.TUKA_CD = CStr(PI_dr("TUKA_CD")).Trim
        PO_Struct.RATE = CDec(PI_dr("RATE"))
        PO_Struct.SHIP_VIA = CStr(PI_dr("SHIP_VIA")).Trim
        PO_Struct.MEMO = CStr(PI_dr("MEMO")).Trim
        PO_Struct.FILE_PATH = CStr(PI_dr("FILE_PATH")).Trim
        PO_Struct.DENHA_FL = CInt(PI_dr("DENHA_FL"))
        ' LOG_FL is converted from the raw object with CType, not through CInt as the other flags
        ' are.
        PO_Struct.LOG_FL = CType(PI_dr("LOG_FL"), FKDef.genmLogKbn)
        PO_Struct.IMPORT_FL = CInt(PI_dr("IMPORT_FL"))
        PO_Struct.MNT_PG_ID = CStr(PI_dr("MNT_PG_ID")).Trim
        PO_Struct.MNT_PC_NM = CStr(PI_dr("MNT_PC_NM")).Trim
        ' Keeps milliseconds with a colon separator, e.g. a time of 14:05:09.042 becomes
        ' "14:05:09:042". The invariant culture makes the text independent of the machine's locale
        ' settings.
        PO_Struct.MNT_YMD = CDate(PI_dr("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss:fff", Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_Struct.INPMAN = CStr(PI_dr("INPMAN")).Trim
        PO_Struct.INPMAN_RM = CStr(PI_dr("INPMAN_RM")).Trim
        PO_Struct.CNTER = CInt(PI_dr("CNTER"))

        ' The totals must start at zero because Read_D22_HTU_BD only adds to them. Reusing a
        ' header without this reset would double-count the lines.
        PO_Struct.ZEIOFF_Sum = 0
        PO_Struct.ZEI_Sum = 0
        PO_Struct.IKKATUZEI_TaxLine = 0

        PO_Struct.ZEI_Denpyo = 0

        PO_Struct.KIN_Sum = 0
        PO_Struct.GokeiKin = 0
        PO_Struct.Gaika_Sum = 0

        ' A fresh list per header keeps a previously loaded slip's lines out of this one.
        PO_Struct.Bd = New List(Of typBd)
        PO_Struct.Bd.Clear()

    End Sub
#End Region

#Region "検索用関数"

    ''' <summary>
    ''' 発注残データボディの読み込みを行う
    ''' </summary>
    ''' <param name="P_OneHd">発注残データヘッダー情報</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>
    '''    0 通常終了
    '''   15 発注残データボディの読み込みでInvが返った
    ''' -255 発注残データボディの読み込みに失敗、または想定外のエラー
    ''' </returns>
    ''' <remarks>発注残データボディの読み込みを行う</remarks>
    Private Function Read_D22_HTU_BD(ByRef P_OneHd As FRM_DR21_001.typHd, ByRef PO_ErrMsg As String) As Integer
        ' -255 stays the result when the query fails with anything but Inv, or when an exception
        ' is caught.
        Dim intRet As Integer = -255
        Dim Ret As Com01Def.Com01Err
        Dim StbChk As StringBuilder = New StringBuilder

        Dim DtStBd As DataSet = Nothing
        Dim wTypBd As FRM_DR21_001.typBd
        wTypBd = New FRM_DR21_001.typBd

        Try
            PO_ErrMsg = ""

            'SELECT文作成
            StbChk.Length = 0
            ' The SQL is built as text. Each string value has its single quotes doubled by Replace
            ' so it stays inside its quoted literal.
            StbChk.AppendLine("SELECT ")
            StbChk.AppendLine(" HB.*, ")
            ' The ISNULL defaults give lines with no matching joined row 0 or '' instead of
            ' DBNull, which SetToStructBd could not convert.
            StbChk.AppendLine(" ISNULL(JB.LINE_NO, 0) AS JLINE_NO, ")       ' 受注明細行No
            StbChk.AppendLine(" ISNULL(DK.DENKU_RM, '') AS DENKU_RM, ")     ' 伝区略称 
            StbChk.AppendLine(" ISNULL(SK.SOUKO_RM, '') AS SOUKO_RM, ")     ' 倉庫略称
            StbChk.AppendLine(" ISNULL(HN.JUR_TANI_NM, '') AS JUR_TANI_NM, ")
            StbChk.AppendLine(" ISNULL(HS.HIN_SYU_RM, '') AS HIN_SYU_RM, ")
            StbChk.AppendLine(" ISNULL(KH.KAZEI_RM, '') AS KAZEI_RM ")
            StbChk.AppendLine("FROM ")
            StbChk.AppendLine(" D22_HTU_BD AS HB ")
            StbChk.AppendLine(" LEFT JOIN D07_JYU_BD AS JB ON ")
            StbChk.AppendLine("   JB.JDATA_NO = HB.JDATA_NO AND ")
            StbChk.AppendLine("   JB.JMEI_SEQ = HB.JMEI_SEQ AND ")
            StbChk.AppendLine("   JB.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
            StbChk.AppendLine(" LEFT JOIN C06_DENKU AS DK ON ")
            StbChk.AppendLine("   DK.DENKU_CD = HB.DENKU_CD AND ")
            StbChk.AppendLine("   DK.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
            StbChk.AppendLine(" LEFT JOIN M50_SOUKO AS SK ON ")
            StbChk.AppendLine("   SK.SOUKO_CD = HB.SOUKO_CD AND ")
            StbChk.AppendLine("   SK.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
            StbChk.AppendLine(" LEFT JOIN M52_HIN AS HN ON ")
            StbChk.AppendLine("   HN.HIN_CD = HB.HIN_CD AND ")
            StbChk.AppendLine("   HN.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
            StbChk.AppendLine(" LEFT JOIN M62_HIN_SYU AS HS ON ")
            StbChk.AppendLine("   HS.HIN_SYU_CD = HB.HIN_SYU_CD AND ")
            StbChk.AppendLine("   HS.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
            '免税・非課売上「M01_KAZEI_HD」とバインド追加(17.07.26)
            StbChk.AppendLine(" LEFT JOIN M01_KAZEI_HD AS KH ON ")
            ' The tax category join matches on the code alone, without the company condition used
            ' by the other joins.
            StbChk.AppendLine("  (HB.KAZEI_CD = KH.KAZEI) ")
            StbChk.AppendLine("WHERE ")
            ' HDATA_NO is numeric and is concatenated without quotes. The company filter comes
            ' from the header, not from gstrKaiCd.
            StbChk.AppendLine(" HB.HDATA_NO = " & P_OneHd.HDATA_NO & " AND ")
            StbChk.AppendLine(" HB.KAISYA_CD = '" & Replace(P_OneHd.KAISYA_CD, "'", "''") & "' ")
            StbChk.AppendLine("ORDER BY ")
            ' Ordering by LINE_NO makes Bd follow slip line order.
            StbChk.AppendLine(" HB.LINE_NO ")

            DtStBd = New DataSet

            ' On Inv the method returns 15 and leaves PO_ErrMsg empty. Any other failure sets the
            ' message and returns -255.
            Ret = gcnnMain.ExecuteAdapter(StbChk.ToString(), DtStBd, "")
            If Ret <> Com01Def.Com01Err.Ok Then
                If Ret = Com01Def.Com01Err.Inv Then
                    intRet = 15
                    Return intRet
                End If
                PO_ErrMsg = "発注データボディの読み込みに失敗しました。"
                Return intRet
            End If

            ' A row whose LINE_NO equals gunyTAX_LAST_LINE_NO is the tax row. Only its IKKATUZEI
            ' goes to the header's IKKATUZEI_TaxLine, and the row is kept out of Bd and the sums.
            ' If several such rows exist, the last one read wins.
            For i As Integer = 0 To DtStBd.Tables(0).Rows.Count - 1
                '取得行数分取得するためループ処理

                If CInt(DtStBd.Tables(0).Rows(i).Item("LINE_NO")) = gunyTAX_LAST_LINE_NO Then
                    '消費税行
                    P_OneHd.IKKATUZEI_TaxLine = CDec(DtStBd.Tables(0).Rows(i).Item("IKKATUZEI"))
                Else
                    ' The single wTypBd variable is refilled for each row before its values are
                    ' summed and added to Bd.
                    SetToStructBd(DtStBd.Tables(0).Rows(i), wTypBd)

                    ' Example: two lines with KIN 1000 and 2500 and ZEI 100 and 250 give KIN_Sum
                    ' 3500 and ZEI_Sum 350.
                    P_OneHd.ZEIOFF_Sum += wTypBd.ZEIOFF
                    P_OneHd.ZEI_Sum += wTypBd.ZEI
                    P_OneHd.KIN_Sum += wTypBd.KIN
                    P_OneHd.Gaika_Sum += wTypBd.GAI_KIN

                    P_OneHd.Bd.Add(wTypBd)
                End If

            Next


            ' ZEI_Denpyo must be set before GokeiKin below, because GokeiKin reads it. Line tax
            ' counts as slip tax for DenSoto and DenMeisaiSoto, as in the history read; every other
            ' method gives 0.
            Select Case P_OneHd.TAX_PROC_FL 'select開始
                Case FKDef.genmTaxProcFl.DenSoto, FKDef.genmTaxProcFl.DenMeisaiSoto
                    P_OneHd.ZEI_Denpyo = P_OneHd.ZEI_Sum

                Case Else
                    P_OneHd.ZEI_Denpyo = 0
            End Select 'select終了

            Select Case P_OneHd.TAX_PROC_FL
                Case FKDef.genmTaxProcFl.DenSoto, FKDef.genmTaxProcFl.DenMeisaiSoto
                    ' Continuing the example, DenSoto or DenMeisaiSoto gives GokeiKin = 3500 + 350
                    ' = 3850. Any other method gives 3500, because the slip tax is not added.
                    P_OneHd.GokeiKin = P_OneHd.KIN_Sum + P_OneHd.ZEI_Denpyo
                Case Else
                    P_OneHd.GokeiKin = P_OneHd.KIN_Sum
            End Select
            ' 0 is returned only after every row has been read and both totals set.
            intRet = 0
            Return intRet

        Catch ex As Exception
            ' The message combines the exception text with the type and name of the method from
            ' the current stack frame. intRet keeps -255.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            Try
                ' Disposal errors are swallowed, so cleanup cannot replace the result or message
                ' already decided.
                If Not DtStBd Is Nothing Then
                    DtStBd.Dispose()
                    DtStBd = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try
        ' This line is reached only after the Catch block, returning -255.
        Return intRet
    End Function

    ''' <summary>
    ''' ボディーに1行データをセットする
    ''' </summary>
    ''' <param name="PI_dr">読み込んだ特定１行</param>
    ''' <param name="PO_Struct">ボデータセット先の構造体</param>
    ''' <remarks></remarks>
    Private Sub SetToStructBd(ByRef PI_dr As DataRow, ByRef PO_Struct As typBd)
        ' Column names match D22_HTU_BD plus the aliases from the SELECT in Read_D22_HTU_BD
        ' (DENKU_RM, SOUKO_RM, JUR_TANI_NM, HIN_SYU_RM, KAZEI_RM, JLINE_NO).
        PO_Struct.LINE_NO = CInt(PI_dr("LINE_NO"))
        PO_Struct.DENKU_CD = CStr(PI_dr("DENKU_CD")).Trim
        PO_Struct.DENKU_RM = CStr(PI_dr("DENKU_RM")).Trim
        ' All, Itibu and Mi map to 完納, 一部 and 未納. Any other flag value leaves NYUUKA_FL_NM
        ' unchanged from what the structure already held.
        PO_Struct.NYUUKA_FL = CType(CInt(PI_dr("NYUUKA_FL")), FKDef.genmNyuukaFl)
        Select Case PO_Struct.NYUUKA_FL
            Case FKDef.genmNyuukaFl.All
                PO_Struct.NYUUKA_FL_NM = "完納"
            Case FKDef.genmNyuukaFl.Itibu
                PO_Struct.NYUUKA_FL_NM = "一部"
            Case FKDef.genmNyuukaFl.Mi
                PO_Struct.NYUUKA_FL_NM = "未納"
        End Select

        PO_Struct.HIN_CD = CStr(PI_dr("HIN_CD")).Trim
        ' HIN_NM1, KIKAKU, G_TANKA_FL, BIKOU and BIKOU2 are not trimmed, so their leading and
        ' trailing spaces are kept.
        PO_Struct.HIN_NM1 = CStr(PI_dr("HIN_NM1"))
        PO_Struct.KIKAKU = CStr(PI_dr("KIKAKU"))
        PO_Struct.SOUKO_CD = CStr(PI_dr("SOUKO_CD")).Trim
        PO_Struct.SOUKO_RM = CStr(PI_dr("SOUKO_RM")).Trim
        PO_Struct.JUR = CDec(PI_dr("JUR"))
        PO_Struct.JUR_TANI_NM = CStr(PI_dr("JUR_TANI_NM")).Trim
        PO_Struct.NOUKI_YMD = CStr(PI_dr("NOUKI_YMD")).Trim
        PO_Struct.G_TANKA_FL = CStr(PI_dr("G_TANKA_FL"))
        PO_Struct.IRI_SUR = CDec(PI_dr("IRI_SUR"))
        PO_Struct.CASE_SUR = CDec(PI_dr("CASE_SUR"))
        PO_Struct.SUR = CDec(PI_dr("SUR"))
        PO_Struct.HIN_SYU_CD = CStr(PI_dr("HIN_SYU_CD")).Trim
        PO_Struct.HIN_SYU_RM = CStr(PI_dr("HIN_SYU_RM")).Trim
        PO_Struct.TANI_NM = CStr(PI_dr("TANI_NM")).Trim
        PO_Struct.KAZEI_CD = CStr(PI_dr("KAZEI_CD")).Trim
        PO_Struct.KAZEI_RM = CStr(PI_dr("KAZEI_RM")).Trim
        PO_Struct.TANKA = CDec(PI_dr("TANKA"))
        PO_Struct.KIN = CDec(PI_dr("KIN"))
        PO_Struct.GAI_TANKA = CDec(PI_dr("GAI_TANKA"))
        PO_Struct.GAI_KIN = CDec(PI_dr("GAI_KIN"))
        PO_Struct.BIKOU = CStr(PI_dr("BIKOU"))
        PO_Struct.BIKOU2 = CStr(PI_dr("BIKOU2"))
        PO_Struct.JUR_TANI_NM = CStr(PI_dr("JUR_TANI_NM")).Trim
        PO_Struct.JYU_NO = CStr(PI_dr("JYU_NO")).Trim
        ' JLINE_NO is 0 when the line has no matching order body row, because of the ISNULL in the
        ' query.
        PO_Struct.JLINE_NO = CInt(PI_dr("JLINE_NO"))
        PO_Struct.CHECK_MK = CInt(PI_dr("CHECK_MK"))
        PO_Struct.ZEIOFF = CDec(PI_dr("ZEIOFF"))
        PO_Struct.ZEI = CDec(PI_dr("ZEI"))
        ' Each line's IKKATUZEI is stored but not summed. The header's lump-sum tax comes only
        ' from the tax row.
        PO_Struct.IKKATUZEI = CDec(PI_dr("IKKATUZEI"))
    End Sub

#End Region

End Class
