' Builds accounting-ledger journal data from the sales and purchase work tables, working through
' the shared connection gcnnMain and the company code gstrKaiCd. Read_C83_BUGYO_MiharaiKmk returns
' the two credit accounts that C83_BUGYO holds for divisions 110 and 114. The two update functions
' overwrite the amount and tax columns of a work table with caller-supplied SQL expressions.
' ReadWkData_Uri_1_Denpyo sums the sales work rows and appends one entry per result row to the
' shared array g_UriSiwake, advancing the m_Step_ReadWk progress step as it goes. Each function
' reports its outcome through an Integer result and the PO_ErrMsg text.
Option Strict Off
Option Explicit On

Imports System.Text

Partial Module DepositJournalLoader

#Region "1.奉行C83_BUGYOから見掛計上の受皿科目を取得   【Read_C83_BUGYO_MiharaiKmk】"
    ''' <summary>
    ''' Returns 0 only when both accounts are found; otherwise the result stays -255 and PO_ErrMsg
    ''' explains why. A row with division 110 fills the credit-side output, and a row with 114 fills
    ''' the debit-side output. If a division appears more than once, the last row read wins.
    ''' </summary>
    Private Function Read_C83_BUGYO_MiharaiKmk(ByVal PI_TenkiKbn As genmTenkiKbn, ByRef PO_MiharaiKariKmk As String, ByRef PO_MiharaiKasiKmk As String, ByRef PO_ErrMsg As String) As Integer
        ' This stays the result on every GoTo PROC_EXIT and on any exception, because only a
        ' completed read reaches the assignment of 0.
        Read_C83_BUGYO_MiharaiKmk = -255
        Dim sbSql As New StringBuilder
        Dim dsData As DataSet = Nothing
        Try
            ' The outputs are cleared first, so a failure before the loop leaves them blank rather
            ' than holding the caller's old values.
            PO_MiharaiKariKmk = ""
            PO_MiharaiKasiKmk = ""
            PO_ErrMsg = ""

            sbSql.Length = 0
            sbSql.AppendLine("SELECT ")
            sbSql.AppendLine(" C83.DENKU_CD, C83.KASI_KMK ")
            sbSql.AppendLine("FROM ")
            sbSql.AppendLine(" C83_BUGYO AS C83 ")
            sbSql.AppendLine("WHERE ")
            ' The enum is concatenated as its numeric value, so the SQL compares TENKI_KBN with a
            ' number.
            sbSql.AppendLine(" C83.TENKI_KBN = " & PI_TenkiKbn & " AND ")
            sbSql.AppendLine(" C83.DENKU_CD IN ('110', '114') AND ")
            ' Single quotes are doubled so that the company code stays a single SQL string
            ' literal.
            sbSql.AppendLine(" C83.KAISYA_CD = '" & gstrKaiCd.Replace("'", "''") & "' ")
            dsData = New DataSet

            Dim enErr As Com01Def.Com01Err = gcnnMain.ExecuteAdapter(sbSql.ToString(), dsData, "")
            Select Case enErr
                ' Inv is handled like Ok, so it reaches the blank-account check below instead of
                ' the read-failure message.
                Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv
                    For ii As Integer = 0 To dsData.Tables(0).Rows.Count - 1
                        Dim row As DataRow = dsData.Tables(0).Rows(ii)
                        ' Codes are trimmed before matching, so padded DENKU_CD values still
                        ' match.
                        Select Case CStr(row("DENKU_CD")).Trim
                            Case "110"
                                PO_MiharaiKasiKmk = row("KASI_KMK")
                            Case "114"
                                PO_MiharaiKariKmk = row("KASI_KMK")
                        End Select
                    Next
                    ' Both accounts are required, so a table holding only one of the two divisions
                    ' is still an error.
                    If PO_MiharaiKariKmk.Trim = "" OrElse PO_MiharaiKasiKmk.Trim = "" Then
                        PO_ErrMsg = "システムエラーです。" & vbCrLf & _
                              "奉行i仕訳マスタで伝区＝110,114の貸方科目が設定されていません。" & vbCrLf & _
                              vbCrLf & _
                              "[メニュー]→[仕訳科目設定]で、全ての転記種類で上記伝区の貸方科目が設定されているか確認して下さい。"
                        GoTo PROC_EXIT
                    End If
                Case Else
                    PO_ErrMsg = "奉行i仕訳マスタの読み込みに失敗しました。"
                    GoTo PROC_EXIT
            End Select

            Read_C83_BUGYO_MiharaiKmk = 0

PROC_EXIT:
        Catch ex As Exception
            ' Frame 0 is this method, so the message names this function and its declaring type.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Updates every WF23_SIWAKE_URI row whose two flags match. The four amount arguments are
    ''' inserted into the SQL verbatim, so they may be literals or expressions over the table's own
    ''' columns, and must already be valid SQL. Returns 0 on success; LockErr and other failures
    ''' keep -255 with different messages.
    ''' </summary>
    Private Function Update_WF23_SIWAKE_URI(ByVal PI_TaxProcFl As FKDef.genmTaxProcFl, ByVal PI_ZeidenFl As FKDef.genmZeidenFl, ByVal PI_KariGak_Sql As String, ByVal PI_KariZei_Sql As String, ByVal PI_KasiGak_Sql As String, ByVal PI_KasiZei_Sql As String, ByRef PO_ErrMsg As String) As Integer
        Update_WF23_SIWAKE_URI = -255
        Try
            PO_ErrMsg = ""
            Dim enErr As Com01Def.Com01Err
            Dim strSql As String = ""
            strSql &= "UPDATE WF23_SIWAKE_URI "
            strSql &= "SET "
            strSql &= " KARI_GAK = " & PI_KariGak_Sql & ", "
            strSql &= " KARI_ZEI = " & PI_KariZei_Sql & ", "
            strSql &= " KASI_GAK = " & PI_KasiGak_Sql & ", "
            strSql &= " KASI_ZEI = " & PI_KasiZei_Sql & " "
            strSql &= "WHERE "
            ' Both enums are written as their numeric values.
            strSql &= " TAX_PROC_FL = " & PI_TaxProcFl & " AND "
            strSql &= " ZEIDEN_FL = " & PI_ZeidenFl & " "

            enErr = gcnnMain.RunSql(strSql, 0)
            Select Case enErr
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbCrLf & "(奉行仕訳ワーク(売上)"
                    GoTo PROC_EXIT
                ' Ok falls through to the success result; every other code exits with -255.
                Case Com01Def.Com01Err.Ok
                Case Else
                    PO_ErrMsg = "奉行仕訳ワーク(売上)の更新に失敗しました。"
                    GoTo PROC_EXIT
            End Select

            Update_WF23_SIWAKE_URI = 0

PROC_EXIT:
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        End Try
    End Function

    ''' <summary>
    ''' Does the same as Update_WF23_SIWAKE_URI, but against WF23_SIWAKE_SIR, so changes to one
    ''' usually belong in both.
    ''' </summary>
    Private Function Update_WF23_SIWAKE_SIR(ByVal PI_TaxProcFl As FKDef.genmTaxProcFl, ByVal PI_ZeidenFl As FKDef.genmZeidenFl, ByVal PI_KariGak_Sql As String, ByVal PI_KariZei_Sql As String, ByVal PI_KasiGak_Sql As String, ByVal PI_KasiZei_Sql As String, ByRef PO_ErrMsg As String) As Integer
        Update_WF23_SIWAKE_SIR = -255
        Try
            PO_ErrMsg = ""
            Dim enErr As Com01Def.Com01Err
            Dim strSql As String = ""
            strSql &= "UPDATE WF23_SIWAKE_SIR "
            strSql &= "SET "
            strSql &= " KARI_GAK = " & PI_KariGak_Sql & ", "
            strSql &= " KARI_ZEI = " & PI_KariZei_Sql & ", "
            strSql &= " KASI_GAK = " & PI_KasiGak_Sql & ", "
            strSql &= " KASI_ZEI = " & PI_KasiZei_Sql & " "
            strSql &= "WHERE "
            strSql &= " TAX_PROC_FL = " & PI_TaxProcFl & " AND "
            strSql &= " ZEIDEN_FL = " & PI_ZeidenFl & " "

            enErr = gcnnMain.RunSql(strSql, 0)
            Select Case enErr
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbCrLf & "(奉行仕訳ワーク(仕入)"
                    GoTo PROC_EXIT
                Case Com01Def.Com01Err.Ok
                Case Else
                    PO_ErrMsg = "奉行仕訳ワーク(仕入)の更新に失敗しました。"
                    GoTo PROC_EXIT
            End Select

            Update_WF23_SIWAKE_SIR = 0

PROC_EXIT:
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        End Try
    End Function

    ''' <summary>
    ''' Appends one g_UriSiwake entry per summed result row, grouping the entries by DATA_NO.
    ''' Returns 0 on success, 15 when the read gives Inv (with no message), -100 on cancel and -255
    ''' on other failures. Whatever the exit path, the Finally block advances the progress base by
    ''' 100.
    ''' </summary>
    Private Function ReadWkData_Uri_1_Denpyo(ByRef PI_frmSyori As FRM_COM09_001, ByVal PI_IsAkaTenki As Boolean, ByRef PO_ErrMsg As String) As Integer
        ReadWkData_Uri_1_Denpyo = -255
        Dim enErr As Com01Def.Com01Err
        Dim strSql As String
        Dim dsData As DataSet = Nothing
        Dim intIdx As Integer
        Dim intCnt As Integer
        Dim blnFirst As Boolean
        Dim key As typGrpKey
        key = Nothing
        Try
            PO_ErrMsg = ""
            strSql = ""
            strSql &= "SELECT "
            strSql &= " WK.* "
            strSql &= "FROM "
            strSql &= " ("
            strSql &= "SELECT "
            strSql &= " SW.DATA_NO, "
            strSql &= " SW.DEN_YMD, "
            strSql &= " SW.TEKI_NM1, "
            strSql &= " SW.TEKI_NM2, "
            strSql &= " SW.DEN_NO, "
            strSql &= " SW.TOKSK_CD, "
            strSql &= " SW.TAX_PROC_FL, "
            strSql &= " SW.M32_TOKSK_RM, "
            strSql &= " SW.M32_BUGYO_TORISK, "
            strSql &= " SW.M28_BUGYO_BMN, "
            strSql &= " SW.DENKU_CD, "
            strSql &= " SW.DENKU_RM, "
            strSql &= " SW.ZEIDEN_FL, "
            strSql &= " SW.GENKAKE_FL, "
            strSql &= " SW.SUR_FUGO, "
            strSql &= " SW.TANKA_FUGO, "
            strSql &= " SW.KNG_FUGO, "
            strSql &= " SW.KAZEI_CD, "
            strSql &= " SW.ZEIRIT, "
            strSql &= " SW.BUGYO_I_ZEIKBN, "
            strSql &= " SW.KARI_KMK, "
            strSql &= " SW.KASI_KMK, "
            ' The tax header is left-joined, so a tax code with no header yields 0 instead of
            ' NULL.
            strSql &= " ISNULL(M01H.ZEIRIT_KBN,0) AS ZEIRIT_KBN, "
            strSql &= " BSM.KARI_BMN_FL AS C83_KARI_BMN_FL, "
            strSql &= " BSM.KARI_BMN AS C83_KARI_BMN, "
            strSql &= " BSM.KARI_HJO_FL AS C83_KARI_HJO_FL, "
            strSql &= " BSM.KARI_TORISK_KBN AS C83_KARI_TORISK_KBN, "
            strSql &= " BSM.KASI_BMN_FL AS C83_KASI_BMN_FL, "
            strSql &= " BSM.KASI_BMN AS C83_KASI_BMN, "
            strSql &= " BSM.KASI_HJO_FL AS C83_KASI_HJO_FL, "
            strSql &= " BSM.KASI_TORISK_KBN AS C83_KASI_TORISK_KBN, "
            strSql &= " BSM.TEKIYOU AS C83_TEKIYOU, "
            strSql &= " BSM.FUSEN_COLOR AS C83_FUSEN_COLOR, "
            strSql &= " BSM.FUSEN_MOJI AS C83_FUSEN_MOJI, "
            ' In reversal mode every sum is negated, so the entries carry the opposite sign of the
            ' source rows.
            If PI_IsAkaTenki Then
                strSql &= " SUM(SW.KIN) * -1 AS KIN, "
                strSql &= " SUM(SW.ZEIOFF) * -1 AS ZEIOFF, "
                strSql &= " SUM(SW.ZEI) * -1 AS ZEI, "
                strSql &= " SUM(SW.IKKATUZEI) * -1 AS IKKATUZEI, "
                strSql &= " SUM(SW.KARI_GAK) * -1 AS KARI_GAK, "
                strSql &= " SUM(SW.KARI_ZEI) * -1 AS KARI_ZEI, "
                strSql &= " SUM(SW.KASI_GAK) * -1 AS KASI_GAK, "
                strSql &= " SUM(SW.KASI_ZEI) * -1 AS KASI_ZEI "
            Else
                strSql &= " SUM(SW.KIN) AS KIN, "
                strSql &= " SUM(SW.ZEIOFF) AS ZEIOFF, "
                strSql &= " SUM(SW.ZEI) AS ZEI, "
                strSql &= " SUM(SW.IKKATUZEI) AS IKKATUZEI, "
                strSql &= " SUM(SW.KARI_GAK) AS KARI_GAK, "
                strSql &= " SUM(SW.KARI_ZEI) AS KARI_ZEI, "
                strSql &= " SUM(SW.KASI_GAK) AS KASI_GAK, "
                strSql &= " SUM(SW.KASI_ZEI) AS KASI_ZEI "
            End If
            strSql &= "FROM "
            strSql &= " WF23_SIWAKE_URI AS SW "
            strSql &= " INNER JOIN C83_BUGYO AS BSM ON "
            strSql &= "  (SW.DENKU_CD = BSM.DENKU_CD AND "
            strSql &= "   BSM.KAISYA_CD = '" & gstrKaiCd.Replace("'", "''") & "' AND "
            ' Only C83 settings with TENKI_KBN 1 are joined here. Divisions without such a setting
            ' drop out of the result.
            strSql &= "   BSM.TENKI_KBN = " & 1 & ") "
            strSql &= " LEFT JOIN M01_KAZEI_HD AS M01H ON "
            strSql &= "  (SW.KAZEI_CD = M01H.KAZEI ) "
            strSql &= "WHERE "
            strSql &= " SW.KEIJO_FL = " & 1 & " AND "
            ' Rows whose tax processing flag is 1 or 3 and whose tax-slip flag is 1 are excluded.
            strSql &= " NOT (SW.TAX_PROC_FL IN ( " & 1 & ", " & 3 & ") AND SW.ZEIDEN_FL = " & 1 & ") AND "
            ' Reversal mode reads rows whose DATA_KBN is nonzero; normal mode reads only DATA_KBN
            ' 0.
            If PI_IsAkaTenki Then
                strSql &= " SW.DATA_KBN <> " & 0 & " "
            Else
                strSql &= " SW.DATA_KBN = " & 0 & " "
            End If
            ' Every non-aggregated column in the select list must also appear here, so add any new
            ' column in both places.
            strSql &= "GROUP BY "
            strSql &= " SW.DATA_NO, "
            strSql &= " SW.DEN_YMD, "
            strSql &= " SW.TEKI_NM1, "
            strSql &= " SW.TEKI_NM2, "
            strSql &= " SW.DEN_NO, "
            strSql &= " SW.TOKSK_CD, "
            strSql &= " SW.TAX_PROC_FL, "
            strSql &= " SW.M32_TOKSK_RM, "
            strSql &= " SW.M32_BUGYO_TORISK, "
            strSql &= " SW.M28_BUGYO_BMN, "
            strSql &= " SW.DENKU_CD, "
            strSql &= " SW.DENKU_RM, "
            strSql &= " SW.ZEIDEN_FL, "
            strSql &= " SW.GENKAKE_FL, "
            strSql &= " SW.SUR_FUGO, "
            strSql &= " SW.TANKA_FUGO, "
            strSql &= " SW.KNG_FUGO, "
            strSql &= " SW.KAZEI_CD, "
            strSql &= " SW.ZEIRIT, "
            strSql &= " SW.BUGYO_I_ZEIKBN, "
            strSql &= " SW.KARI_KMK, "
            strSql &= " SW.KASI_KMK, "
            strSql &= " M01H.ZEIRIT_KBN, "
            strSql &= " BSM.KARI_BMN_FL, "
            strSql &= " BSM.KARI_BMN, "
            strSql &= " BSM.KARI_HJO_FL, "
            strSql &= " BSM.KARI_TORISK_KBN, "
            strSql &= " BSM.KASI_BMN_FL, "
            strSql &= " BSM.KASI_BMN, "
            strSql &= " BSM.KASI_HJO_FL, "
            strSql &= " BSM.KASI_TORISK_KBN, "
            strSql &= " BSM.TEKIYOU, "
            strSql &= " BSM.FUSEN_COLOR, "
            strSql &= " BSM.FUSEN_MOJI "
            strSql &= ") AS WK "
            strSql &= "WHERE "
            ' Groups whose four amounts all sum to zero are dropped, so rows that cancel each
            ' other produce no entry.
            strSql &= " NOT (WK.KARI_GAK = 0 AND WK.KARI_ZEI = 0 AND WK.KASI_GAK = 0 AND WK.KASI_ZEI = 0) "
            strSql &= "ORDER BY "
            ' The grouping loop needs rows with the same DATA_NO to sit together. This order gives
            ' that only while each DATA_NO has a single DEN_YMD.
            strSql &= " WK.DEN_YMD, WK.DATA_NO, WK.KARI_KMK, WK.DENKU_CD "

            dsData = New DataSet
            enErr = gcnnMain.ExecuteAdapter(strSql, dsData, "")
            If enErr <> Com01Def.Com01Err.Ok Then
                ' Inv returns 15 and leaves PO_ErrMsg blank.
                If enErr = Com01Def.Com01Err.Inv Then
                    ReadWkData_Uri_1_Denpyo = 15
                    GoTo PROC_EXIT
                End If
                PO_ErrMsg = "奉行仕訳ワーク(売上)の読み込みに失敗しました。"
                GoTo PROC_EXIT
            End If

            ' g_UriSiwake must already be allocated. Example: with 3 existing entries, intIdx is
            ' 2; 5 rows make the upper bound 7, so the new entries fill indexes 3 through 7.
            intIdx = g_UriSiwake.Length - 1
            ReDim Preserve g_UriSiwake(intIdx + dsData.Tables(0).Rows.Count)

            ' The sentinel makes the first row start a new group, provided no real DATA_NO equals
            ' -32768.
            key.DATA_NO = -32768
            intCnt = 0
            blnFirst = False
            For ii As Integer = 0 To dsData.Tables(0).Rows.Count - 1
                Dim blnGyaku As Boolean
                Dim row As DataRow = dsData.Tables(0).Rows(ii)
                ' A change of DATA_NO starts a new slip, and its header values are captured once
                ' in key for all of its rows.
                If CInt(row("DATA_NO")) <> key.DATA_NO Then
                    blnFirst = True
                    key.DATA_NO = CInt(row("DATA_NO"))
                    ' DEN_NO is left-padded with spaces to the width held in
                    ' gunyBUGYO_I_KETA_DEN_NO.
                    key.DEN_NO = CStr(row("DEN_NO")).PadLeft(gunyBUGYO_I_KETA_DEN_NO)
                    key.DEN_YMD = CStr(row("DEN_YMD")).Trim
                    key.TEKI_NM1 = CStr(row("TEKI_NM1")).Trim
                    key.TEKI_NM2 = CStr(row("TEKI_NM2")).Trim
                    key.TORISK_CD = CStr(row("TOKSK_CD")).Trim
                    key.TORISK_RM = CStr(row("M32_TOKSK_RM")).Trim
                    key.TAX_PROC_FL = CType(row("TAX_PROC_FL"), FKDef.genmTaxProcFl)
                    key.TOKSK_BUGYO_TORISK = CStr(row("M32_BUGYO_TORISK")).Trim
                    key.SIRSK_BUGYO_TORISK = ""
                    key.BUKA_BUGYO_BMN = CStr(row("M28_BUGYO_BMN")).Trim
                    ' Closes the previous group. intIdx still points at that group's last entry,
                    ' which is marked "*" if the group had one row and " " otherwise.
                    If intCnt > 0 Then
                        If intCnt = 1 Then
                            g_UriSiwake(intIdx).DENPYO_FL = "*"
                        Else
                            g_UriSiwake(intIdx).DENPYO_FL = " "
                        End If
                    End If
                    intCnt = 0
                End If

                ' An entry is reversed when the quantity sign times the unit-price sign is -1, or
                ' when both are 0 and the amount sign is -1. Example: 1 and -1 give -1, so it is
                ' reversed; -1 and -1 give 1, so it is not.
                If CInt(row("SUR_FUGO")) * CInt(row("TANKA_FUGO")) = -1 Then
                    blnGyaku = True
                ElseIf CInt(row("SUR_FUGO")) = 0 AndAlso CInt(row("TANKA_FUGO")) = 0 AndAlso CInt(row("KNG_FUGO")) = -1 Then
                    blnGyaku = True
                Else
                    blnGyaku = False
                End If

                intIdx += 1
                intCnt += 1
                With g_UriSiwake(intIdx)
                    ' Only the first entry of each DATA_NO group gets "*".
                    If blnFirst Then
                        .DENPYO_FL = "*"
                    Else
                        .DENPYO_FL = " "
                    End If
                    .DATA_NO = key.DATA_NO
                    .DENPYO_YMD = key.DEN_YMD
                    .DENPYO_NO = key.DEN_NO

                    .KARI_KMK = CStr(row("KARI_KMK")).Trim
                    .KARI_HJO = ""
                    ' When the flag is 1, the department comes from the slip's own department;
                    ' otherwise the fixed department set in C83 is used.
                    If CInt(row("C83_KARI_BMN_FL")) = 1 Then
                        .KARI_BMN = key.BUKA_BUGYO_BMN
                    Else
                        .KARI_BMN = CStr(row("C83_KARI_BMN")).Trim
                    End If
                    .KARI_GAK = CDec(row("KARI_GAK"))
                    .KARI_ZEI = CDec(row("KARI_ZEI"))
                    ' The debit side always gets calculation "1", a tax division of four spaces
                    ' and no tax type or rate. Tax details are filled only on the credit side.
                    .KARI_ZEIKEISAN = "1"
                    .KARI_ZEIKBN = "    "
                    .KARI_ZEISYUBETSU = ""
                    .KARI_ZEIRIT = ""
                    ' A partner code is set only when the setting kind is Toksk; any other kind
                    ' leaves it blank.
                    Select Case CType(row("C83_KARI_TORISK_KBN"), FKDef.genmBubyoIToriskKbn)
                        Case FKDef.genmBubyoIToriskKbn.Toksk
                            .KARI_TORISK = key.TOKSK_BUGYO_TORISK
                        Case Else
                            .KARI_TORISK = ""
                    End Select

                    .KASI_KMK = CStr(row("KASI_KMK")).Trim
                    .KASI_HJO = ""
                    If CInt(row("C83_KASI_BMN_FL")) = 1 Then
                        .KASI_BMN = key.BUKA_BUGYO_BMN
                    Else
                        .KASI_BMN = CStr(row("C83_KASI_BMN")).Trim
                    End If
                    .KASI_GAK = CDec(row("KASI_GAK"))
                    .KASI_ZEI = CDec(row("KASI_ZEI"))
                    ' The credit-side calculation code depends on the sales transfer setting, the
                    ' slip's tax processing flag, the row's tax-slip flag and the reversal
                    ' decision.
                    .KASI_ZEIKEISAN = GetKasiZeiKeisan(g_nUriTenkiKbn, key.TAX_PROC_FL, CType(row("ZEIDEN_FL"), FKDef.genmZeidenFl), blnGyaku)
                    .KASI_ZEIKBN = CStr(row("BUGYO_I_ZEIKBN"))
                    ' Tax type and rate are copied only when the ledger tax division is nonblank.
                    ' The division itself is stored untrimmed.
                    If Trim(CStr(row("BUGYO_I_ZEIKBN"))) <> "" Then
                        .KASI_ZEISYUBETSU = CStr(row("ZEIRIT_KBN"))
                        .KASI_ZEIRIT = CStr(row("ZEIRIT"))
                    Else
                        .KASI_ZEISYUBETSU = ""
                        .KASI_ZEIRIT = ""
                    End If
                    Select Case CType(row("C83_KASI_TORISK_KBN"), FKDef.genmBubyoIToriskKbn)
                        Case FKDef.genmBubyoIToriskKbn.Toksk
                            .KASI_TORISK = key.TOKSK_BUGYO_TORISK
                        Case Else
                            .KASI_TORISK = ""
                    End Select

                    ' Description text set in C83 takes precedence. When it is blank,
                    ' g_nUriTekiyou picks the fallback. Example: with ToriskCd, partner "ABC" and
                    ' DATA_NO 7, the text is "ABC", a space, the padded DEN_NO, then "(7)".
                    .TEKIYOU = CStr(row("C83_TEKIYOU")).Trim
                    If .TEKIYOU = "" Then
                        Select Case g_nUriTekiyou
                            Case genmTekiyou.ToriskCd
                                .TEKIYOU = Trim(key.TORISK_CD) & " " & key.DEN_NO & "(" & key.DATA_NO & ")"
                            Case genmTekiyou.ToriskRm
                                .TEKIYOU = Trim(key.TORISK_RM) & " " & key.DEN_NO & "(" & key.DATA_NO & ")"
                            Case genmTekiyou.TekiNm
                                .TEKIYOU = Trim(key.TEKI_NM1) & Trim(key.TEKI_NM2)
                            Case Else
                                .TEKIYOU = ""
                        End Select
                    End If
                    .FUSEN_COLOR = CInt(row("C83_FUSEN_COLOR"))
                    .FUSEN_MOJI = CStr(row("C83_FUSEN_MOJI")).Trim
                    .GyakuSiwakeFlg = blnGyaku
                End With
                ' Entries marked for reversal are passed to GyakuSiwake only after every field has
                ' been set.
                If g_UriSiwake(intIdx).GyakuSiwakeFlg Then
                    GyakuSiwake(g_UriSiwake(intIdx))
                End If
                blnFirst = False

                ' The bar moves within a 100-unit span above the step's base. Example: with 40
                ' rows, after row index 9 it shows base plus 25.
                PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal + CInt((ii + 1) * 100 / dsData.Tables(0).Rows.Count), m_Step_ReadWk.PbrMax)
                ' Lets the form process the cancel click before the flag is checked.
                Application.DoEvents()
                If PI_frmSyori.CancelClicked Then
                    ' Entries appended before the cancel stay in g_UriSiwake, and the slots
                    ' already allocated for the remaining rows stay there too.
                    ReadWkData_Uri_1_Denpyo = -100
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo PROC_EXIT
                End If
            Next
            ' Closes the last group the same way as at each change of DATA_NO, since no further
            ' change follows it.
            If intCnt > 0 Then
                If intCnt = 1 Then
                    g_UriSiwake(intIdx).DENPYO_FL = "*"
                Else
                    g_UriSiwake(intIdx).DENPYO_FL = " "
                End If
            End If

            ReadWkData_Uri_1_Denpyo = 0

PROC_EXIT:
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally
            ' Disposal errors are swallowed so that they cannot replace the result or message
            ' already set.
            Try
                If dsData IsNot Nothing Then
                    dsData.Dispose()
                    dsData = Nothing
                End If
            Catch ex As Exception
            End Try
            ' The base advances by the full 100 on every exit path, including errors and cancel,
            ' so later steps start from the same point.
            m_Step_ReadWk.PbrVal += 100
            PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal, m_Step_ReadWk.PbrMax)
        End Try
    End Function

End Module
