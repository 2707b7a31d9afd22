' Loads purchase slips into the m_Rireki list, either all saved history versions of one data
' number or the current slip. Each header reader builds a SQL query that left-joins display names
' under the company code gstrKaiCd and runs it through gcnnMain.ExecuteAdapter. It maps each row
' with SetToStructHd and passes the header ByRef to the matching body reader, which adds detail
' lines and computes totals. Only then is the header appended to m_Rireki. Every reader returns 0
' on success, 15 when ExecuteAdapter reports Inv (no match) and -255 on failure, with the error
' text left in PO_ErrMsg.
Imports System.Text


Partial Public Class PurchaseHistoryForm
    Inherits FRM_COM01_001


#Region "仕入履歴データの読み込み"
    '------------------------------------------------------------------------------------
    '   機能：仕入履歴データの読み込み
    '   引数：PI_DataNo     ：データNo
    ' 　　　PO_ErrMsg   ：エラーメッセージ
    ' 　　　PI_DelOnly  ：削除履歴のみ
    '　戻値：0            ：正常
    '       0以外        ：エラー
    '------------------------------------------------------------------------------------
    Private Function Read_DR31_SIR_HD_LOG(ByVal PI_DataNo As Integer, ByRef PO_ErrMsg As String,
                                                    Optional ByVal PI_DelOnly As Boolean = False) As Integer

        ' Reads the history header rows for one data number, pairs each with its history body rows
        ' through Read_DR32_SIR_BD_LOG, and appends every completed header to m_Rireki.
        Dim L_L_sSql As New StringBuilder
        Dim L_L_File As Com01Def.Com01Err       'DB読込時のエラー
        Dim L_L_Sel As DataSet = Nothing
        ' Declared once outside the loop; SetToStructHd refills it for each row before it is
        ' passed to the body reader and added to the list.
        Dim L_S_OneHd As New PurchaseHeader

        Try
            PO_ErrMsg = ""

            L_L_sSql.Length = 0
            L_L_sSql.AppendLine("SELECT ")
            L_L_sSql.AppendLine(" SHL.*, ")
            ' ISNULL turns a missing master row of a left join into an empty name, so the mapping
            ' receives a string instead of DBNull.
            L_L_sSql.AppendLine(" ISNULL(TI.TIKU_NM, '') AS TIKU_NM, ")
            L_L_sSql.AppendLine(" ISNULL(TN.TAN_RM, '') AS TAN_RM, ")
            L_L_sSql.AppendLine(" ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM, ")
            L_L_sSql.AppendLine(" ISNULL(TN2.TAN_RM, '') AS INPMAN_RM ")
            L_L_sSql.AppendLine("FROM ")
            L_L_sSql.AppendLine(" DR31_SIR_HD_LOG AS SHL ")
            L_L_sSql.AppendLine(" LEFT JOIN M27_TIKU AS TI ON ")
            L_L_sSql.AppendLine("   TI.TIKU_CD = SHL.TIKU_CD AND ")
            ' Each master join is also limited to the current company code, so a code that exists
            ' under several companies matches only this company's row.
            L_L_sSql.AppendLine("   TI.KAISYA_CD = '" & gstrKaiCd & "' ")
            L_L_sSql.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ")
            L_L_sSql.AppendLine("   TN.TAN_CD = SHL.TAN_CD AND ")
            L_L_sSql.AppendLine("   TN.KAISYA_CD = '" & gstrKaiCd & "' ")
            L_L_sSql.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ")
            L_L_sSql.AppendLine("   JG.JIGYOU_CD = SHL.JIGYOU_CD AND ")
            L_L_sSql.AppendLine("   JG.KAISYA_CD = '" & gstrKaiCd & "' ")
            L_L_sSql.AppendLine(" LEFT JOIN M29_TANTO AS TN2 ON ")
            L_L_sSql.AppendLine("   TN2.TAN_CD = SHL.INPMAN AND ")
            L_L_sSql.AppendLine("   TN2.KAISYA_CD = '" & gstrKaiCd & "' ")
            L_L_sSql.AppendLine("WHERE ")
            ' DATA_NO is concatenated as a bare integer, and the line ends with AND, so any
            ' condition inserted before the company condition must also end with AND.
            L_L_sSql.AppendLine(" SHL.DATA_NO = " & PI_DataNo & " AND ")
            If PI_DelOnly = True Then
                ' With PI_DelOnly only rows whose LOG_FL is 4 are kept; with the default False
                ' every history row of the data number is returned.
                L_L_sSql.AppendLine(" SHL.LOG_FL = " & 4 & " AND ")
            End If
            L_L_sSql.AppendLine(" SHL.KAISYA_CD = '" & gstrKaiCd & "' ")
            L_L_sSql.AppendLine("ORDER BY ")
            ' History versions are therefore added to m_Rireki in ascending MNT_YMD order.
            L_L_sSql.AppendLine(" SHL.MNT_YMD ")
            L_L_Sel = New DataSet
            ' ExecuteAdapter fills the DataSet and returns a status; Inv is handled as "no rows"
            ' and any other non-OK status as a read failure.
            L_L_File = gcnnMain.ExecuteAdapter(L_L_sSql.ToString, L_L_Sel, "")
            '------------------------------------
            '   該当なしの場合
            '------------------------------------
            If L_L_File = Com01Def.Com01Err.Inv Then
                ' 15 is positive, so callers that only treat negative results as errors carry on
                ' without setting PO_ErrMsg.
                Return 15
            ElseIf L_L_File <> Com01Def.Com01Err.OK Then
                PO_ErrMsg = "仕入履歴データヘッダの読み込みに失敗しました。"
                ' Exit Try skips the loop and Return 0, runs Finally, and ends at Return -255 with
                ' the message already set.
                Exit Try
            End If
            '------------------------------------
            '   各Noのデータを全て読み込む
            '------------------------------------
            For L_names_LOOP As Integer = 0 To L_L_Sel.Tables(0).Rows.Count - 1
                Call SetToStructHd(L_L_Sel.Tables(0).Rows(L_names_LOOP), L_S_OneHd)
                ' The body reader adds details and totals to L_S_OneHd. Only a negative result
                ' aborts. A 15 (no body rows) still lets the header be added, with no detail
                ' lines.
                If Me.Read_DR32_SIR_BD_LOG(L_S_OneHd, PO_ErrMsg) < 0 Then
                    Exit Try
                End If

                ' The header is added only after its body has been read, so each list entry
                ' already carries its detail lines and totals.
                Me.m_Rireki.Add(L_S_OneHd)
            Next L_names_LOOP

            Return 0

        Catch ex As Exception
            ' A StackTrace built inside the Catch has this method as frame 0. The message
            ' therefore becomes the exception text, a blank line, the declaring class name and
            ' then the method name.
            Dim L_st As StackTrace = New StackTrace(0)
            PO_ErrMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) & L_st.GetFrame(0).GetMethod().ReflectedType.ToString() & Chr(13) & Chr(10) & L_st.GetFrame(0).GetMethod().Name
        Finally
            Try
                ' Finally runs on every exit, including Return 0 and Return 15, so the DataSet is
                ' always disposed; an exception during disposal is swallowed and cannot replace
                ' the result.
                If Not (L_L_Sel Is Nothing) Then
                    L_L_Sel.Dispose()
                    L_L_Sel = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try

        ' Reached only after Exit Try or a caught exception.
        Return -255

    End Function

    '------------------------------------------------------------------------------------
    '   機能：仕入履歴データの読み込み(ボディ部)
    '   引数：P_OneHd  ：構造体 PurchaseHeader
    ' 　　　PO_ErrMsg：エラーメッセージ
    '　戻値：0            ：正常
    '       0以外        ：エラー
    '------------------------------------------------------------------------------------
    Private Function Read_DR32_SIR_BD_LOG(ByRef P_OneHd As PurchaseHeader, ByRef PO_ErrMsg As String) As Integer
        ' Reads the history body rows that belong to one history header and accumulates the
        ' header's totals. P_OneHd is ByRef so the totals and detail lines written here reach the
        ' caller's header.
        Dim L_L_sSql As New StringBuilder
        Dim L_L_File As Com01Def.Com01Err       'DB読込時のエラー
        Dim L_L_Sel As DataSet = Nothing
        Dim L_S_OneBd As New DetailEntry

        Try
            PO_ErrMsg = ""

            L_L_sSql.Length = 0
            L_L_sSql.AppendLine("SELECT ")
            L_L_sSql.AppendLine(" SBL.*, ")
            ' HLINE_NO and JLINE_NO are the line numbers of the linked D22 and D07 body rows, or 0
            ' when the detail row has no matching linked row.
            L_L_sSql.AppendLine(" ISNULL(HB.LINE_NO, 0) AS HLINE_NO, ")
            L_L_sSql.AppendLine(" ISNULL(JB.LINE_NO, 0) AS JLINE_NO, ")
            L_L_sSql.AppendLine(" ISNULL(DK.DENKU_RM, '') AS DENKU_RM, ")
            L_L_sSql.AppendLine(" ISNULL(SK.SOUKO_RM, '') AS SOUKO_RM, ")
            L_L_sSql.AppendLine(" ISNULL(HN.JUR_TANI_NM, '') AS Hin_JUR_TANI_NM, ")
            L_L_sSql.AppendLine(" ISNULL(HS.HIN_SYU_RM, '') AS HIN_SYU_RM, ")
            L_L_sSql.AppendLine(" ISNULL(KH.KAZEI_RM, '') AS KAZEI_RM ")
            L_L_sSql.AppendLine("FROM ")
            L_L_sSql.AppendLine(" DR32_SIR_BD_LOG AS SBL ")
            L_L_sSql.AppendLine(" LEFT JOIN D22_HTU_BD AS HB ON ")
            L_L_sSql.AppendLine("   HB.HDATA_NO = SBL.HDATA_NO AND ")
            L_L_sSql.AppendLine("   HB.HMEI_SEQ = SBL.HMEI_SEQ AND ")
            L_L_sSql.AppendLine("   HB.KAISYA_CD = '" & gstrKaiCd & "' ")
            L_L_sSql.AppendLine(" LEFT JOIN D07_JYU_BD AS JB ON ")
            L_L_sSql.AppendLine("   JB.JDATA_NO = SBL.JDATA_NO AND ")
            L_L_sSql.AppendLine("   JB.JMEI_SEQ = SBL.JMEI_SEQ AND ")
            L_L_sSql.AppendLine("   JB.KAISYA_CD = '" & gstrKaiCd & "' ")
            L_L_sSql.AppendLine(" LEFT JOIN C06_DENKU AS DK ON ")
            L_L_sSql.AppendLine("   DK.DENKU_CD = SBL.DENKU_CD AND ")
            L_L_sSql.AppendLine("   DK.KAISYA_CD = '" & gstrKaiCd & "' ")
            L_L_sSql.AppendLine(" LEFT JOIN M50_SOUKO AS SK ON ")
            L_L_sSql.AppendLine("   SK.SOUKO_CD = SBL.SOUKO_CD AND ")
            L_L_sSql.AppendLine("   SK.KAISYA_CD = '" & gstrKaiCd & "' ")
            L_L_sSql.AppendLine(" LEFT JOIN M52_HIN AS HN ON ")
            L_L_sSql.AppendLine("   HN.HIN_CD = SBL.HIN_CD AND ")
            L_L_sSql.AppendLine("   HN.KAISYA_CD = '" & gstrKaiCd & "' ")
            L_L_sSql.AppendLine(" LEFT JOIN M62_HIN_SYU AS HS ON ")
            L_L_sSql.AppendLine("   HS.HIN_SYU_CD = SBL.HIN_SYU_CD AND ")
            L_L_sSql.AppendLine("   HS.KAISYA_CD = '" & gstrKaiCd & "' ")
            L_L_sSql.AppendLine(" LEFT JOIN M01_KAZEI_HD AS KH ON ")
            ' Unlike the other joins, this tax join matches on the tax code alone, with no company
            ' condition.
            L_L_sSql.AppendLine("  (SBL.KAZEI_CD = KH.KAZEI) ")
            L_L_sSql.AppendLine("WHERE ")
            L_L_sSql.AppendLine(" SBL.DATA_NO = " & P_OneHd.DATA_NO & " AND ")
            ' Matching MNT_YMD as well as DATA_NO ties the lines to this one history version, so
            ' lines saved under another maintenance date are not mixed in.
            L_L_sSql.AppendLine(" SBL.MNT_YMD = '" & P_OneHd.MNT_YMD & "' AND ")
            L_L_sSql.AppendLine(" SBL.KAISYA_CD = '" & P_OneHd.KAISYA_CD & "' ")

            L_L_sSql.AppendLine("ORDER BY ")
            ' Rows arrive in LINE_NO order, so Details keeps the slip's line order.
            L_L_sSql.AppendLine(" SBL.LINE_NO ")

            L_L_Sel = New DataSet()

            L_L_File = gcnnMain.ExecuteAdapter(L_L_sSql.ToString, L_L_Sel, "")

            '------------------------------------
            '   該当なしの場合
            '------------------------------------
            If L_L_File = Com01Def.Com01Err.Inv Then
                Return 15
            ElseIf L_L_File <> Com01Def.Com01Err.OK Then
                PO_ErrMsg = "仕入履歴データボディの読み込みに失敗しました。"
                Exit Try
            End If

            '------------------------------------
            '   各Noのデータを全て読み込む
            '------------------------------------
            For L_names_LOOP As Integer = 0 To L_L_Sel.Tables(0).Rows.Count - 1

                '[一括伝票]の場合
                If P_OneHd.DEN_NO = 999999999 Then
                    ' When DEN_NO is 999999999, every row, including one at a tax line number, is
                    ' mapped and added. GokeiKin grows only by each row's IKKATUZEI, and the
                    ' per-line sums are not touched.
                    Call SetToStructBd(L_L_Sel.Tables(0).Rows(L_names_LOOP), L_S_OneBd)
                    P_OneHd.GokeiKin = P_OneHd.GokeiKin + L_S_OneBd.IKKATUZEI
                    P_OneHd.Details.Add(L_S_OneBd)
                Else    '[一括伝票]以外の場合
                    '最終行のデータ
                    If CInt(L_L_Sel.Tables(0).Rows(L_names_LOOP)("LINE_NO")) >= gunyTAX_LAST_LINE_NO Then     '消費税ラインナンバーの場合
                        ' Rows at or above gunyTAX_LAST_LINE_NO are neither mapped nor added to
                        ' Details; only their IKKATUZEI, read straight from the row, goes into the
                        ' slip tax. A null LINE_NO or IKKATUZEI makes CInt or CDec throw, which
                        ' ends in the Catch with -255.
                        P_OneHd.ZEI_Denpyo = P_OneHd.ZEI_Denpyo + CDec(L_L_Sel.Tables(0).Rows(L_names_LOOP)("IKKATUZEI"))
                    Else
                        '最終行ではないデータ(品名行の場合)
                        Call SetToStructBd(L_L_Sel.Tables(0).Rows(L_names_LOOP), L_S_OneBd)

                        ' Item rows add onto whatever values the header already holds, so repeated
                        ' calls for the same header would count the lines twice.
                        P_OneHd.ZEIOFF_Sum = P_OneHd.ZEIOFF_Sum + L_S_OneBd.ZEIOFF
                        P_OneHd.ZEI_Denpyo = P_OneHd.ZEI_Denpyo + L_S_OneBd.IKKATUZEI
                        P_OneHd.KIN_Sum = P_OneHd.KIN_Sum + L_S_OneBd.KIN
                        P_OneHd.Gaika_Sum = P_OneHd.Gaika_Sum + L_S_OneBd.GAI_KIN

                        P_OneHd.Details.Add(L_S_OneBd)
                    End If
                End If
            Next L_names_LOOP


            '仕入データの場合（一括を除く）
            If P_OneHd.DEN_NO <> 999999999 Then
                ' Example: item lines with KIN 1000 and 2000 and a tax line with IKKATUZEI 300
                ' give KIN_Sum 3000 and ZEI_Denpyo 300. DenSoto or DenMeisaiSoto sets GokeiKin to
                ' 3300; any other TAX_PROC_FL sets it to 3000.
                Select Case P_OneHd.TAX_PROC_FL
                    Case FKDef.genmTaxProcFl.DenSoto, FKDef.genmTaxProcFl.DenMeisaiSoto
                        P_OneHd.GokeiKin = P_OneHd.KIN_Sum + P_OneHd.ZEI_Denpyo
                    Case Else
                        P_OneHd.GokeiKin = P_OneHd.KIN_Sum
                End Select
            End If


            ' Also returned when no rows come back with an OK status; the header then keeps its
            ' previous totals, except that GokeiKin is recomputed for non-999999999 slips.
            Return 0

        Catch ex As Exception
            Dim L_st As StackTrace = New StackTrace(0)
            PO_ErrMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) & L_st.GetFrame(0).GetMethod().ReflectedType.ToString() & Chr(13) & Chr(10) & L_st.GetFrame(0).GetMethod().Name
        Finally
            Try
                If Not (L_L_Sel Is Nothing) Then
                    L_L_Sel.Dispose()
                    L_L_Sel = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try

        ' Reached only after Exit Try or a caught exception; the header may already hold part of
        ' the lines and sums.
        Return -255

    End Function

    '------------------------------------------------------------------------------------
    '   機能：仕入データの読み込み
    '   引数：PI_DataNo  ：データNo
    ' 　　　PO_ErrMsg：エラーメッセージ
    '　戻値：0            ：正常
    '       0以外        ：エラー
    '------------------------------------------------------------------------------------
    Private Function Read_D31_SIR_HD(ByVal PI_DataNo As Integer, ByRef PO_ErrMsg As String) As Integer
        ' Reads the current header for one data number, fills its body through Read_D32_SIR_BD,
        ' and appends it to m_Rireki as a single entry.
        Dim L_L_sSql As New StringBuilder
        Dim L_L_File As Com01Def.Com01Err       'DB読込時のエラー
        Dim L_L_Sel As DataSet = Nothing
        Dim L_S_OneHd As New PurchaseHeader

        Try
            PO_ErrMsg = ""

            L_L_sSql.Length = 0
            L_L_sSql.AppendLine("SELECT ")
            L_L_sSql.AppendLine(" SH.*, ")
            ' LOG_FL is supplied as 0 because D31_SIR_HD has no such column here, and
            ' SetToStructHd maps history and current rows with the same code.
            L_L_sSql.AppendLine(" 0 AS LOG_FL, ")
            L_L_sSql.AppendLine(" ISNULL(TI.TIKU_NM, '') AS TIKU_NM, ")
            L_L_sSql.AppendLine(" ISNULL(TN.TAN_RM, '') AS TAN_RM, ")
            L_L_sSql.AppendLine(" ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM, ")
            L_L_sSql.AppendLine(" ISNULL(TN2.TAN_RM, '') AS INPMAN_RM ")
            L_L_sSql.AppendLine("FROM ")
            L_L_sSql.AppendLine(" D31_SIR_HD AS SH ")
            L_L_sSql.AppendLine(" LEFT JOIN M27_TIKU AS TI ON ")
            L_L_sSql.AppendLine("   TI.TIKU_CD = SH.TIKU_CD AND ")
            L_L_sSql.AppendLine("   TI.KAISYA_CD = '" & gstrKaiCd & "' ")
            L_L_sSql.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ")
            L_L_sSql.AppendLine("   TN.TAN_CD = SH.TAN_CD AND ")
            L_L_sSql.AppendLine("   TN.KAISYA_CD = '" & gstrKaiCd & "' ")
            L_L_sSql.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ")
            L_L_sSql.AppendLine("   JG.JIGYOU_CD = SH.JIGYOU_CD AND ")
            L_L_sSql.AppendLine("   JG.KAISYA_CD = '" & gstrKaiCd & "' ")
            L_L_sSql.AppendLine(" LEFT JOIN M29_TANTO AS TN2 ON ")
            L_L_sSql.AppendLine("   TN2.TAN_CD = SH.INPMAN AND ")
            L_L_sSql.AppendLine("   TN2.KAISYA_CD = '" & gstrKaiCd & "' ")
            L_L_sSql.AppendLine("WHERE ")
            ' Unlike the history read, this has no LOG_FL filter and no ORDER BY, because only one
            ' header row is used.
            L_L_sSql.AppendLine(" SH.DATA_NO = " & PI_DataNo & " AND ")
            L_L_sSql.AppendLine(" SH.KAISYA_CD = '" & gstrKaiCd & "' ")

            L_L_Sel = New DataSet
            L_L_File = gcnnMain.ExecuteAdapter(L_L_sSql.ToString, L_L_Sel, "")
            '------------------------------------
            '   該当なしの場合
            '------------------------------------
            If L_L_File = Com01Def.Com01Err.Inv Then
                Return 15
            ElseIf L_L_File <> Com01Def.Com01Err.OK Then
                PO_ErrMsg = "仕入データヘッダの読み込みに失敗しました。"
                Exit Try
            End If

            ' Only the first row is mapped. If the status is OK but the table holds no rows,
            ' Rows(0) throws and the Catch returns -255.
            Call SetToStructHd(L_L_Sel.Tables(0).Rows(0), L_S_OneHd)

            ' A 15 from the body read is not negative, so a header with no detail rows is still
            ' added.
            If Me.Read_D32_SIR_BD(L_S_OneHd, PO_ErrMsg) < 0 Then
                Exit Try
            End If

            ' The current slip becomes one more entry in the same list that the history reader
            ' fills.
            Me.m_Rireki.Add(L_S_OneHd)
            Return 0

        Catch ex As Exception
            Dim L_st As StackTrace = New StackTrace(0)
            PO_ErrMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) & L_st.GetFrame(0).GetMethod().ReflectedType.ToString() & Chr(13) & Chr(10) & L_st.GetFrame(0).GetMethod().Name
        Finally
            Try
                If Not (L_L_Sel Is Nothing) Then
                    L_L_Sel.Dispose()
                    L_L_Sel = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try

        Return -255

    End Function

    '------------------------------------------------------------------------------------
    '   機能：仕入データの読み込み(ボディ部)
    '   引数：P_OneHd  ：構造体 PurchaseHeader
    ' 　　　PO_ErrMsg：エラーメッセージ
    '　戻値：0            ：正常
    '       0以外        ：エラー
    '------------------------------------------------------------------------------------
    Private Function Read_D32_SIR_BD(ByRef P_OneHd As PurchaseHeader, ByRef PO_ErrMsg As String) As Integer
        ' Reads the current body rows of a header and builds its totals by the same rules as the
        ' history body read.
        Dim L_L_sSql As New StringBuilder
        Dim L_L_File As Com01Def.Com01Err       'DB読込時のエラー
        Dim L_L_Sel As DataSet = Nothing
        Dim L_S_OneBd As New DetailEntry

        Try
            PO_ErrMsg = ""

            L_L_sSql.Length = 0
            L_L_sSql.AppendLine("SELECT ")
            L_L_sSql.AppendLine(" SB.*, ")
            L_L_sSql.AppendLine(" ISNULL(HB.LINE_NO, 0) AS HLINE_NO, ")
            L_L_sSql.AppendLine(" ISNULL(JB.LINE_NO, 0) AS JLINE_NO, ")
            L_L_sSql.AppendLine(" ISNULL(DK.DENKU_RM, '') AS DENKU_RM, ")
            L_L_sSql.AppendLine(" ISNULL(SK.SOUKO_RM, '') AS SOUKO_RM, ")
            L_L_sSql.AppendLine(" ISNULL(HN.JUR_TANI_NM, '') AS Hin_JUR_TANI_NM, ")
            L_L_sSql.AppendLine(" ISNULL(HS.HIN_SYU_RM, '') AS HIN_SYU_RM, ")
            L_L_sSql.AppendLine(" ISNULL(KH.KAZEI_RM, '') AS KAZEI_RM ")
            L_L_sSql.AppendLine("FROM ")
            L_L_sSql.AppendLine(" D32_SIR_BD AS SB ")
            L_L_sSql.AppendLine(" LEFT JOIN D22_HTU_BD AS HB ON ")
            L_L_sSql.AppendLine("   HB.HDATA_NO = SB.HDATA_NO AND ")
            L_L_sSql.AppendLine("   HB.HMEI_SEQ = SB.HMEI_SEQ AND ")
            L_L_sSql.AppendLine("   HB.KAISYA_CD = '" & gstrKaiCd & "' ")
            L_L_sSql.AppendLine(" LEFT JOIN D07_JYU_BD AS JB ON ")
            L_L_sSql.AppendLine("   JB.JDATA_NO = SB.JDATA_NO AND ")
            L_L_sSql.AppendLine("   JB.JMEI_SEQ = SB.JMEI_SEQ AND ")
            L_L_sSql.AppendLine("   JB.KAISYA_CD = '" & gstrKaiCd & "' ")
            L_L_sSql.AppendLine(" LEFT JOIN C06_DENKU AS DK ON ")
            L_L_sSql.AppendLine("   DK.DENKU_CD = SB.DENKU_CD AND ")
            L_L_sSql.AppendLine("   DK.KAISYA_CD = '" & gstrKaiCd & "' ")
            L_L_sSql.AppendLine(" LEFT JOIN M50_SOUKO AS SK ON ")
            L_L_sSql.AppendLine("   SK.SOUKO_CD = SB.SOUKO_CD AND ")
            L_L_sSql.AppendLine("   SK.KAISYA_CD = '" & gstrKaiCd & "' ")
            L_L_sSql.AppendLine(" LEFT JOIN M52_HIN AS HN ON ")
            L_L_sSql.AppendLine("   HN.HIN_CD = SB.HIN_CD AND ")
            L_L_sSql.AppendLine("   HN.KAISYA_CD = '" & gstrKaiCd & "' ")
            L_L_sSql.AppendLine(" LEFT JOIN M62_HIN_SYU AS HS ON ")
            L_L_sSql.AppendLine("   HS.HIN_SYU_CD = SB.HIN_SYU_CD AND ")
            L_L_sSql.AppendLine("   HS.KAISYA_CD = '" & gstrKaiCd & "' ")
            L_L_sSql.AppendLine(" LEFT JOIN M01_KAZEI_HD AS KH ON ")
            L_L_sSql.AppendLine("  (SB.KAZEI_CD = KH.KAZEI) ")
            L_L_sSql.AppendLine("WHERE ")
            L_L_sSql.AppendLine(" SB.DATA_NO = " & P_OneHd.DATA_NO & " AND ")
            ' There is no MNT_YMD condition here; the current body is matched only by data number
            ' and company.
            L_L_sSql.AppendLine(" SB.KAISYA_CD = '" & P_OneHd.KAISYA_CD & "' ")

            L_L_sSql.AppendLine("ORDER BY ")
            L_L_sSql.AppendLine(" SB.LINE_NO ")

            L_L_Sel = New DataSet()

            L_L_File = gcnnMain.ExecuteAdapter(L_L_sSql.ToString, L_L_Sel, "")

            '------------------------------------
            '   該当なしの場合
            '------------------------------------
            If L_L_File = Com01Def.Com01Err.Inv Then
                Return 15
            ElseIf L_L_File <> Com01Def.Com01Err.OK Then
                PO_ErrMsg = "仕入データボディの読み込みに失敗しました。"
                Exit Try
            End If

            '------------------------------------
            '   各Noのデータを全て読み込む
            '------------------------------------
            For L_names_LOOP As Integer = 0 To L_L_Sel.Tables(0).Rows.Count - 1

                '[一括伝票]の場合
                If P_OneHd.DEN_NO = 999999999 Then
                    ' For DEN_NO 999999999, all rows are mapped and added, and GokeiKin is the
                    ' running sum of IKKATUZEI on top of its existing value.
                    Call SetToStructBd(L_L_Sel.Tables(0).Rows(L_names_LOOP), L_S_OneBd)
                    P_OneHd.GokeiKin = P_OneHd.GokeiKin + L_S_OneBd.IKKATUZEI
                    P_OneHd.Details.Add(L_S_OneBd)
                Else    '[一括伝票]以外の場合
                    '最終行のデータ
                    If CInt(L_L_Sel.Tables(0).Rows(L_names_LOOP)("LINE_NO")) >= gunyTAX_LAST_LINE_NO Then     '消費税ラインナンバーの場合
                        ' A tax-line row contributes only its IKKATUZEI to ZEI_Denpyo and is not
                        ' added to Details.
                        P_OneHd.ZEI_Denpyo = P_OneHd.ZEI_Denpyo + CDec(L_L_Sel.Tables(0).Rows(L_names_LOOP)("IKKATUZEI"))
                    Else
                        '最終行ではないデータ(品名行の場合)
                        Call SetToStructBd(L_L_Sel.Tables(0).Rows(L_names_LOOP), L_S_OneBd)

                        ' The per-line sums accumulate onto the header values that SetToStructHd
                        ' left.
                        P_OneHd.ZEIOFF_Sum = P_OneHd.ZEIOFF_Sum + L_S_OneBd.ZEIOFF
                        P_OneHd.ZEI_Denpyo = P_OneHd.ZEI_Denpyo + L_S_OneBd.IKKATUZEI
                        P_OneHd.KIN_Sum = P_OneHd.KIN_Sum + L_S_OneBd.KIN
                        P_OneHd.Gaika_Sum = P_OneHd.Gaika_Sum + L_S_OneBd.GAI_KIN

                        P_OneHd.Details.Add(L_S_OneBd)
                    End If
                End If
            Next L_names_LOOP


            '仕入データの場合（一括を除く）
            If P_OneHd.DEN_NO <> 999999999 Then
                ' The same rule applies as in the history body read: only outside-tax processing
                ' adds ZEI_Denpyo to GokeiKin.
                Select Case P_OneHd.TAX_PROC_FL
                    Case FKDef.genmTaxProcFl.DenSoto, FKDef.genmTaxProcFl.DenMeisaiSoto
                        P_OneHd.GokeiKin = P_OneHd.KIN_Sum + P_OneHd.ZEI_Denpyo
                    Case Else
                        P_OneHd.GokeiKin = P_OneHd.KIN_Sum
                End Select
            End If


            Return 0

        Catch ex As Exception
            Dim L_st As StackTrace = New StackTrace(0)
            PO_ErrMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) & L_st.GetFrame(0).GetMethod().ReflectedType.ToString() & Chr(13) & Chr(10) & L_st.GetFrame(0).GetMethod().Name
        Finally
            Try
                If Not (L_L_Sel Is Nothing) Then
                    L_L_Sel.Dispose()
                    L_L_Sel = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try

        ' Reached only after Exit Try or a caught exception, with PO_ErrMsg set.
        Return -255

    End Function

#End Region
End Class
