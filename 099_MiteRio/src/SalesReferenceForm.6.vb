' Loads sales slips into the form's m_Rireki list, either every logged revision from the DR11/DR12
' log tables or the current slip from D11/D12. Each header reader builds a SQL query limited to
' one company, fills a DataSet through FK01.gcnnMain.ExecuteAdapter and maps each row with
' SetToStructHd. It then calls the matching body reader, which adds detail lines to the header's
' Bd list and works out its totals, margin and grand total. A header joins m_Rireki only after its
' body read returns a non-negative result. All four functions return 0 on success, 15 when
' ExecuteAdapter reports Inv, and -255 with text in PO_ErrMsg on other failures or exceptions.
Imports System.Text

Partial Public Class SalesReferenceForm
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Reads every log header for PI_DataNo in the current company, oldest MNT_YMD first, and
    ''' appends each one with its body to m_Rireki. When PI_DelOnly is True only rows with LOG_FL 4
    ''' are read. If a body read fails partway through, headers already appended stay in m_Rireki.
    ''' </summary>
    Private Function Read_DR11_URI_HD_LOG(ByVal PI_DataNo As Integer,
                                          ByRef PO_ErrMsg As String,
                                          Optional ByVal PI_DelOnly As Boolean = False) As Integer
        ' -255 stays the result when the Try is left early for a read failure or through Catch;
        ' only the Inv case sets 15 and only a full pass sets 0.
        Dim RtnVal As Integer = -255
        Dim Com01Err As Com01Def.Com01Err
        Dim strSQL As New StringBuilder()
        Dim wkSet As DataSet = Nothing
        ' One HistoryEntry is filled by SetToStructHd for each row in turn and handed ByRef to the
        ' body reader before it is added.
        Dim ONE_HD As HistoryEntry = New HistoryEntry

        Try
            PO_ErrMsg = ""

            strSQL.Length = 0
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" UHL.*, ")
            ' ISNULL keeps the name columns non-null when a LEFT JOIN finds no master row, so an
            ' unknown code gives an empty string instead of DBNull.
            strSQL.AppendLine(" ISNULL(TI.TIKU_NM, '') AS TIKU_NM, ")
            strSQL.AppendLine(" ISNULL(TN.TAN_RM, '') AS TAN_RM, ")
            strSQL.AppendLine(" ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM, ")
            ' TN2 is a second join on the staff master, keyed by INPMAN instead of TAN_CD, and
            ' supplies the input person's name as INPMAN_RM.
            strSQL.AppendLine(" ISNULL(TN2.TAN_RM, '') AS INPMAN_RM ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" DR11_URI_HD_LOG AS UHL ")
            strSQL.AppendLine(" LEFT JOIN M27_TIKU AS TI ON ")
            strSQL.AppendLine("   TI.TIKU_CD = UHL.TIKU_CD AND ")
            ' Each master join also matches FK01.gstrKaiCd, so a code that exists under several
            ' companies joins only this company's row.
            strSQL.AppendLine("   TI.KAISYA_CD = '" & FK01.gstrKaiCd & "'")
            strSQL.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ")
            strSQL.AppendLine("   TN.TAN_CD = UHL.TAN_CD AND ")
            strSQL.AppendLine("   TN.KAISYA_CD = '" & FK01.gstrKaiCd & "'")
            strSQL.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ")
            strSQL.AppendLine("   JG.JIGYOU_CD = UHL.JIGYOU_CD AND ")
            strSQL.AppendLine("   JG.KAISYA_CD = '" & FK01.gstrKaiCd & "'")
            strSQL.AppendLine(" LEFT JOIN M29_TANTO AS TN2 ON ")
            strSQL.AppendLine("   TN2.TAN_CD = UHL.INPMAN AND ")
            strSQL.AppendLine("   TN2.KAISYA_CD = '" & FK01.gstrKaiCd & "'")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(" UHL.DATA_NO = " & PI_DataNo & " AND ")
            ' The optional condition ends with AND because the KAISYA_CD condition always follows,
            ' so the WHERE clause is well formed either way.
            If PI_DelOnly = True Then
                strSQL.AppendLine(" UHL.LOG_FL = " & 4 & " AND ")
            End If
            strSQL.AppendLine(" UHL.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine("ORDER BY ")
            ' Sorting by MNT_YMD makes m_Rireki receive the revisions in date order.
            strSQL.AppendLine(" UHL.MNT_YMD ")

            '実行
            wkSet = New DataSet
            Com01Err = FK01.gcnnMain.ExecuteAdapter(strSQL.ToString,
                                                         wkSet,
                                                         "")
            ' Inv returns 15 without setting PO_ErrMsg, which lets the caller tell it apart from a
            ' read failure, which keeps -255 and gets a message.
            If Com01Err <> 0 Then
                If Com01Err = Com01Def.Com01Err.Inv Then
                    RtnVal = 15
                    Exit Try
                End If
                PO_ErrMsg = "売上履歴データヘッダの読み込みに失敗しました。"
                Exit Try
            End If

            ' Zero matching rows is not an error: the loop is skipped and the function returns 0
            ' with nothing added.
            For i As Integer = 0 To wkSet.Tables(0).Rows.Count - 1

                SetToStructHd(wkSet.Tables(0).Rows(i),
                              ONE_HD)

                ' Only a negative body result stops the loop; a body result of 15 still lets this
                ' header be added.
                If Read_DR12_URI_BD_LOG(ONE_HD, PO_ErrMsg) < 0 Then
                    Exit Try
                End If

                m_Rireki.Add(ONE_HD)
            Next

            RtnVal = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this function, so the message ends with this class
            ' and method name after the exception text.
            Dim ST As New StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & ST.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & ST.GetFrame(0).GetMethod.Name
        Finally
            ' Errors while disposing are swallowed so they cannot replace the result or message
            ' already decided.
            Try
                If Not wkSet Is Nothing Then
                    wkSet.Dispose()
                    wkSet = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        Read_DR11_URI_HD_LOG = RtnVal

    End Function

    ''' <summary>
    ''' Reads the log body lines of one header revision (same DATA_NO, MNT_YMD and KAISYA_CD) in
    ''' LINE_NO order and sorts them into P_OneHd by line-number band. Sample slips keep every line.
    ''' Other slips keep product lines in Bd and fold discount and tax lines into sums, then get
    ''' tax, margin and grand total. Sums are added onto whatever P_OneHd already holds.
    ''' </summary>
    Private Function Read_DR12_URI_BD_LOG(ByRef P_OneHd As HistoryEntry,
                                          ByRef PO_ErrMsg As String) As Integer
        Dim RtnVal As Integer = -255
        Dim Com01Err As Com01Def.Com01Err
        Dim strSQL As New StringBuilder()
        Dim wkSet As DataSet = Nothing
        Dim ONE_BD As New OrderDetail

        Try
            PO_ErrMsg = ""
            strSQL.Length = 0
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" UBL.*, ")
            ' JLINE_NO is the line number of the linked order detail, or 0 when no order row
            ' matches.
            strSQL.AppendLine(" ISNULL(JB.LINE_NO, 0) AS JLINE_NO, ")
            strSQL.AppendLine(" ISNULL(DK.DENKU_RM, '') AS DENKU_RM, ")
            strSQL.AppendLine(" ISNULL(SK.SOUKO_RM, '') AS SOUKO_RM, ")
            strSQL.AppendLine(" ISNULL(HN.JUR_TANI_NM, '') AS JUR_TANI_NM, ")
            strSQL.AppendLine(" ISNULL(HS.HIN_SYU_RM, '') AS HIN_SYU_RM, ")
            strSQL.AppendLine(" ISNULL(KH.KAZEI_RM, '') AS KAZEI_RM ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" DR12_URI_BD_LOG AS UBL ")
            strSQL.AppendLine(" LEFT JOIN D07_JYU_BD AS JB ON ")
            strSQL.AppendLine("   JB.JDATA_NO = UBL.JDATA_NO AND ")
            strSQL.AppendLine("   JB.JMEI_SEQ = UBL.JMEI_SEQ AND ")
            strSQL.AppendLine("   JB.KAISYA_CD = '" & FK01.gstrKaiCd & "'")
            strSQL.AppendLine(" LEFT JOIN C06_DENKU AS DK ON ")
            strSQL.AppendLine("   DK.DENKU_CD = UBL.DENKU_CD AND ")
            strSQL.AppendLine("   DK.KAISYA_CD = '" & FK01.gstrKaiCd & "'")
            strSQL.AppendLine(" LEFT JOIN M50_SOUKO AS SK ON ")
            strSQL.AppendLine("   SK.SOUKO_CD = UBL.SOUKO_CD AND ")
            strSQL.AppendLine("   SK.KAISYA_CD = '" & FK01.gstrKaiCd & "'")
            strSQL.AppendLine(" LEFT JOIN M52_HIN AS HN ON ")
            strSQL.AppendLine("   HN.HIN_CD = UBL.HIN_CD AND ")
            strSQL.AppendLine("   HN.KAISYA_CD = '" & FK01.gstrKaiCd & "'")
            strSQL.AppendLine(" LEFT JOIN M62_HIN_SYU AS HS ON ")
            strSQL.AppendLine("   HS.HIN_SYU_CD = UBL.HIN_SYU_CD AND ")
            strSQL.AppendLine("   HS.KAISYA_CD = '" & FK01.gstrKaiCd & "'")
            strSQL.AppendLine(" LEFT JOIN M01_KAZEI_HD AS KH ON ")
            strSQL.AppendLine("  (UBL.KAZEI_CD = KH.KAZEI) ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(" UBL.DATA_NO = " & P_OneHd.DATA_NO & " AND ")
            ' MNT_YMD ties the lines to this one revision; without it, lines from every logged
            ' revision of the slip would be summed together.
            strSQL.AppendLine(" UBL.MNT_YMD = '" & P_OneHd.MNT_YMD & "' AND ")
            strSQL.AppendLine(" UBL.KAISYA_CD = '" & P_OneHd.KAISYA_CD & "' ")
            strSQL.AppendLine("ORDER BY ")
            ' LINE_NO order keeps Bd in slip order and makes the band tests below meet product,
            ' discount and tax lines in that sequence.
            strSQL.AppendLine(" UBL.LINE_NO ")

            '実行
            wkSet = New DataSet
            Com01Err = FK01.gcnnMain.ExecuteAdapter(strSQL.ToString,
                                                         wkSet,
                                                         "")
            If Com01Err <> 0 Then
                If Com01Err = Com01Def.Com01Err.Inv Then
                    RtnVal = 15
                    Exit Try
                End If
                PO_ErrMsg = "売上履歴データボディの読み込みに失敗しました。"
                Exit Try
            End If

            For i As Integer = 0 To wkSet.Tables(0).Rows.Count - 1

                ' For the sample slip number 999999999 every row goes into Bd and only its
                ' IKKATUZEI is added to GokeiKin; the other sums and the totals block below are
                ' skipped.
                If P_OneHd.DEN_NO = 999999999 Then
                    '見本伝票の場合
                    SetToStructBd(wkSet.Tables(0).Rows(i),
                                  ONE_BD)
                    P_OneHd.GokeiKin += ONE_BD.IKKATUZEI
                    P_OneHd.Bd.Add(ONE_BD)  '見本の場合は商品、一括税、消費税全部

                ElseIf CInt(wkSet.Tables(0).Rows(i)("LINE_NO")) >= FK01.gunyTAX_LAST_LINE_NO Then
                    ' Rows at or above FK01.gunyTAX_LAST_LINE_NO are tax rows: only their
                    ' IKKATUZEI is summed, read straight from the row, and they never enter Bd.
                    P_OneHd.IKKATUZEI_Sum = P_OneHd.IKKATUZEI_Sum +
                                            CDec(wkSet.Tables(0).Rows(i)("IKKATUZEI"))
                Else
                    ' Below the tax threshold the row is mapped into ONE_BD and its amounts are
                    ' split by band.
                    SetToStructBd(wkSet.Tables(0).Rows(i),
                                  ONE_BD)
                    ' ZEIOFF, ZEI, cost and foreign-currency amounts are summed over product and
                    ' discount lines alike.
                    P_OneHd.ZEIOFF_Sum = P_OneHd.ZEIOFF_Sum +
                                         ONE_BD.ZEIOFF

                    P_OneHd.ZEI_Sum = P_OneHd.ZEI_Sum +
                                      ONE_BD.ZEI

                    If ONE_BD.LINE_NO < FK01.gunyNEBIKI_LAST_LINE_NO OrElse
                       ONE_BD.LINE_NO >= FK01.gunyTAX_LAST_LINE_NO Then
                        P_OneHd.KIN_Sum = P_OneHd.KIN_Sum +
                                          ONE_BD.KIN
                    End If

                    ' Line cost is GEN_ZEIOFF_MOTO plus HAIFU_KIN.
                    P_OneHd.GENKA_Sum = P_OneHd.GENKA_Sum +
                                        (ONE_BD.GEN_ZEIOFF_MOTO +
                                         ONE_BD.HAIFU_KIN)

                    P_OneHd.Gaika_Sum = P_OneHd.Gaika_Sum +
                                        ONE_BD.GAI_KIN

                    ' Lines from the discount threshold up to but not including the tax threshold
                    ' are discount lines; their KIN goes to NEBIKI_Sum instead of KIN_Sum.
                    If ONE_BD.LINE_NO >= FK01.gunyNEBIKI_LAST_LINE_NO AndAlso
                       ONE_BD.LINE_NO < FK01.gunyTAX_LAST_LINE_NO Then
                        P_OneHd.NEBIKI_Sum = P_OneHd.NEBIKI_Sum +
                                             ONE_BD.KIN
                    End If

                    ' Only product lines are kept in Bd; discount lines appear only in NEBIKI_Sum.
                    If ONE_BD.LINE_NO < FK01.gunyNEBIKI_LAST_LINE_NO Then
                        P_OneHd.Bd.Add(ONE_BD)
                    End If
                End If
            Next

            '見本伝票でない場合
            If P_OneHd.DEN_NO <> 999999999 Then
                ' Slip-level tax takes ZEI_Sum for DenSoto, DenUti and DenMeisaiSoto and is 0 for
                ' any other tax mode.
                Select Case P_OneHd.TAX_PROC_FL
                    Case FKDef.genmTaxProcFl.DenSoto,
                         FKDef.genmTaxProcFl.DenUti,
                         FKDef.genmTaxProcFl.DenMeisaiSoto

                        P_OneHd.ZEI_Denpyo = P_OneHd.ZEI_Sum

                    Case Else
                        P_OneHd.ZEI_Denpyo = 0
                End Select

                ' Example: KIN_Sum 10000, GENKA_Sum 7000 and NEBIKI_Sum -500 give ArariGak 2500
                ' and an ArariRit of 2500*100/10000 = 25.
                P_OneHd.ArariGak = P_OneHd.KIN_Sum - P_OneHd.GENKA_Sum + P_OneHd.NEBIKI_Sum

                ' A zero sales total gives a rate of 0 instead of a division by zero.
                If P_OneHd.KIN_Sum = 0 Then
                    P_OneHd.ArariRit = 0
                Else
                    ' The percentage is rounded to 0 decimals by COM07_RoundDecimal in UpDown mode
                    ' before CInt turns it into an integer.
                    P_OneHd.ArariRit = CInt(Com07.COM07_RoundDecimal(P_OneHd.ArariGak * 100 / P_OneHd.KIN_Sum,
                                                                     0,
                                                                     Com07.Com07_RoundKbn.UpDown,
                                                                     False))
                End If

                ' DenUti sets ZEI_Denpyo but leaves it out of GokeiKin: with KIN_Sum 10000,
                ' NEBIKI_Sum -500 and ZEI_Denpyo 950, DenSoto gives 10450 and DenUti gives 9500.
                Select Case P_OneHd.TAX_PROC_FL
                    Case FKDef.genmTaxProcFl.DenSoto,
                         FKDef.genmTaxProcFl.DenMeisaiSoto
                        P_OneHd.GokeiKin = P_OneHd.KIN_Sum + P_OneHd.NEBIKI_Sum + P_OneHd.ZEI_Denpyo
                    Case Else
                        P_OneHd.GokeiKin = P_OneHd.KIN_Sum + P_OneHd.NEBIKI_Sum
                End Select

            End If

            ' Reached only after every row and the totals are done; early exits above keep -255 or
            ' 15.
            RtnVal = 0

        Catch ex As Exception
            Dim ST As New StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & ST.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & ST.GetFrame(0).GetMethod.Name
        Finally
            Try
                If Not wkSet Is Nothing Then
                    wkSet.Dispose()
                    wkSet = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        Read_DR12_URI_BD_LOG = RtnVal

    End Function

    ''' <summary>
    ''' Reads the current header for PI_DataNo, loads its body through Read_D12_URI_BD and adds it
    ''' to m_Rireki as a single entry. The selected columns match the log header query, so
    ''' SetToStructHd maps either kind of row.
    ''' </summary>
    Private Function Read_D11_URI_HD(ByVal PI_DataNo As Integer,
                                     ByRef PO_ErrMsg As String) As Integer
        Dim RtnVal As Integer = -255
        Dim Com01Err As Com01Def.Com01Err
        Dim strSQL As New StringBuilder()
        Dim wkSet As DataSet = Nothing
        Dim ONE_HD As HistoryEntry = New HistoryEntry

        Try
            PO_ErrMsg = ""

            strSQL.Length = 0
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" UH.*, ")
            ' A constant 0 is selected as LOG_FL, so this row carries that column for
            ' SetToStructHd just as log rows do.
            strSQL.AppendLine(" 0 AS LOG_FL, ")
            strSQL.AppendLine(" ISNULL(TI.TIKU_NM, '') AS TIKU_NM, ")
            strSQL.AppendLine(" ISNULL(TN.TAN_RM, '') AS TAN_RM, ")
            strSQL.AppendLine(" ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM, ")
            strSQL.AppendLine(" ISNULL(TN2.TAN_RM, '') AS INPMAN_RM ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" D11_URI_HD AS UH ")
            strSQL.AppendLine(" LEFT JOIN M27_TIKU AS TI ON ")
            strSQL.AppendLine("   TI.TIKU_CD = UH.TIKU_CD AND ")
            strSQL.AppendLine("   TI.KAISYA_CD = '" & FK01.gstrKaiCd & "'")
            strSQL.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ")
            strSQL.AppendLine("   TN.TAN_CD = UH.TAN_CD AND ")
            strSQL.AppendLine("   TN.KAISYA_CD = '" & FK01.gstrKaiCd & "'")
            strSQL.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ")
            strSQL.AppendLine("   JG.JIGYOU_CD = UH.JIGYOU_CD AND ")
            strSQL.AppendLine("   JG.KAISYA_CD = '" & FK01.gstrKaiCd & "'")
            strSQL.AppendLine(" LEFT JOIN M29_TANTO AS TN2 ON ")
            strSQL.AppendLine("   TN2.TAN_CD = UH.INPMAN AND ")
            strSQL.AppendLine("   TN2.KAISYA_CD = '" & FK01.gstrKaiCd & "'")
            strSQL.AppendLine("WHERE ")
            ' Unlike the log query there is no LOG_FL filter and no ORDER BY, because only the
            ' first returned row is used.
            strSQL.AppendLine(" UH.DATA_NO = " & PI_DataNo & " AND ")
            strSQL.AppendLine(" UH.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

            '実行
            wkSet = New DataSet
            Com01Err = FK01.gcnnMain.ExecuteAdapter(strSQL.ToString,
                                                         wkSet,
                                                         "")
            If Com01Err <> 0 Then
                If Com01Err = Com01Def.Com01Err.Inv Then
                    RtnVal = 15
                    Exit Try
                End If
                PO_ErrMsg = "売上データヘッダの読み込みに失敗しました。"
                Exit Try
            End If

            ' Only Rows(0) is mapped; any further rows for the same DATA_NO are ignored.
            SetToStructHd(wkSet.Tables(0).Rows(0),
                          ONE_HD)

            ' A negative body result leaves the header out of m_Rireki and returns -255 with the
            ' body's message.
            If Read_D12_URI_BD(ONE_HD, PO_ErrMsg) < 0 Then
                Exit Try
            End If

            m_Rireki.Add(ONE_HD)
            RtnVal = 0

        Catch ex As Exception
            Dim ST As New StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & ST.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & ST.GetFrame(0).GetMethod.Name
        Finally
            Try
                If Not wkSet Is Nothing Then
                    wkSet.Dispose()
                    wkSet = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        Read_D11_URI_HD = RtnVal

    End Function

    ''' <summary>
    ''' Applies the same banding and totals as Read_DR12_URI_BD_LOG to the current body table,
    ''' matching rows on DATA_NO and KAISYA_CD only, with no MNT_YMD condition.
    ''' </summary>
    Private Function Read_D12_URI_BD(ByRef P_OneHd As HistoryEntry,
                                     ByRef PO_ErrMsg As String) As Integer
        Dim RtnVal As Integer = -255
        Dim Com01Err As Com01Def.Com01Err
        Dim strSQL As New StringBuilder()
        Dim wkSet As DataSet = Nothing
        Dim ONE_BD As New OrderDetail

        Try
            PO_ErrMsg = ""
            strSQL.Length = 0
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" UB.*, ")
            strSQL.AppendLine(" ISNULL(JB.LINE_NO, 0) AS JLINE_NO, ")
            strSQL.AppendLine(" ISNULL(DK.DENKU_RM, '') AS DENKU_RM, ")
            strSQL.AppendLine(" ISNULL(SK.SOUKO_RM, '') AS SOUKO_RM, ")
            strSQL.AppendLine(" ISNULL(HN.JUR_TANI_NM, '') AS JUR_TANI_NM, ")
            strSQL.AppendLine(" ISNULL(HS.HIN_SYU_RM, '') AS HIN_SYU_RM, ")
            strSQL.AppendLine(" ISNULL(KH.KAZEI_RM, '') AS KAZEI_RM ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" D12_URI_BD AS UB ")
            strSQL.AppendLine(" LEFT JOIN D07_JYU_BD AS JB ON ")
            strSQL.AppendLine("   JB.JDATA_NO = UB.JDATA_NO AND ")
            strSQL.AppendLine("   JB.JMEI_SEQ = UB.JMEI_SEQ AND ")
            strSQL.AppendLine("   JB.KAISYA_CD = '" & FK01.gstrKaiCd & "'")
            strSQL.AppendLine(" LEFT JOIN C06_DENKU AS DK ON ")
            strSQL.AppendLine("   DK.DENKU_CD = UB.DENKU_CD AND ")
            strSQL.AppendLine("   DK.KAISYA_CD = '" & FK01.gstrKaiCd & "'")
            strSQL.AppendLine(" LEFT JOIN M50_SOUKO AS SK ON ")
            strSQL.AppendLine("   SK.SOUKO_CD = UB.SOUKO_CD AND ")
            strSQL.AppendLine("   SK.KAISYA_CD = '" & FK01.gstrKaiCd & "'")
            strSQL.AppendLine(" LEFT JOIN M52_HIN AS HN ON ")
            strSQL.AppendLine("   HN.HIN_CD = UB.HIN_CD AND ")
            strSQL.AppendLine("   HN.KAISYA_CD = '" & FK01.gstrKaiCd & "'")
            strSQL.AppendLine(" LEFT JOIN M62_HIN_SYU AS HS ON ")
            strSQL.AppendLine("   HS.HIN_SYU_CD = UB.HIN_SYU_CD AND ")
            strSQL.AppendLine("   HS.KAISYA_CD = '" & FK01.gstrKaiCd & "'")
            strSQL.AppendLine(" LEFT JOIN M01_KAZEI_HD AS KH ON ")
            strSQL.AppendLine("  (UB.KAZEI_CD = KH.KAZEI) ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(" UB.DATA_NO = " & P_OneHd.DATA_NO & " AND ")
            ' KAISYA_CD comes from the header row here, not from FK01.gstrKaiCd as in the joins.
            strSQL.AppendLine(" UB.KAISYA_CD = '" & P_OneHd.KAISYA_CD & "' ")
            strSQL.AppendLine("ORDER BY ")
            strSQL.AppendLine(" UB.LINE_NO ")

            '実行
            wkSet = New DataSet
            Com01Err = FK01.gcnnMain.ExecuteAdapter(strSQL.ToString,
                                                         wkSet,
                                                         "")
            If Com01Err <> 0 Then
                If Com01Err = Com01Def.Com01Err.Inv Then
                    RtnVal = 15
                    Exit Try
                End If
                PO_ErrMsg = "売上データボディの読み込みに失敗しました。"
                Exit Try
            End If

            For i As Integer = 0 To wkSet.Tables(0).Rows.Count - 1

                ' A sample slip, DEN_NO 999999999, keeps all its rows and totals only IKKATUZEI
                ' into GokeiKin.
                If P_OneHd.DEN_NO = 999999999 Then
                    '見本伝票の場合
                    SetToStructBd(wkSet.Tables(0).Rows(i),
                                  ONE_BD)
                    P_OneHd.GokeiKin += ONE_BD.IKKATUZEI
                    P_OneHd.Bd.Add(ONE_BD)  '見本の場合は商品、一括税、消費税全部

                ElseIf CInt(wkSet.Tables(0).Rows(i)("LINE_NO")) >= FK01.gunyTAX_LAST_LINE_NO Then
                    ' Lines at or past the tax threshold add only IKKATUZEI and are left out of
                    ' Bd.
                    P_OneHd.IKKATUZEI_Sum = P_OneHd.IKKATUZEI_Sum +
                                            CDec(wkSet.Tables(0).Rows(i)("IKKATUZEI"))
                Else
                    SetToStructBd(wkSet.Tables(0).Rows(i),
                                  ONE_BD)
                    P_OneHd.ZEIOFF_Sum = P_OneHd.ZEIOFF_Sum +
                                         ONE_BD.ZEIOFF

                    P_OneHd.ZEI_Sum = P_OneHd.ZEI_Sum +
                                      ONE_BD.ZEI

                    If ONE_BD.LINE_NO < FK01.gunyNEBIKI_LAST_LINE_NO OrElse
                       ONE_BD.LINE_NO >= FK01.gunyTAX_LAST_LINE_NO Then
                        ' Only product lines, those below the discount threshold, add their KIN to
                        ' the sales total.
                        P_OneHd.KIN_Sum = P_OneHd.KIN_Sum +
                                          ONE_BD.KIN
                    End If

                    P_OneHd.GENKA_Sum = P_OneHd.GENKA_Sum +
                                        (ONE_BD.GEN_ZEIOFF_MOTO +
                                         ONE_BD.HAIFU_KIN)

                    P_OneHd.Gaika_Sum = P_OneHd.Gaika_Sum +
                                        ONE_BD.GAI_KIN

                    If ONE_BD.LINE_NO >= FK01.gunyNEBIKI_LAST_LINE_NO AndAlso
                       ONE_BD.LINE_NO < FK01.gunyTAX_LAST_LINE_NO Then
                        ' Discount-band lines add KIN to NEBIKI_Sum, which is later added into
                        ' margin and grand total.
                        P_OneHd.NEBIKI_Sum = P_OneHd.NEBIKI_Sum +
                                             ONE_BD.KIN
                    End If

                    If ONE_BD.LINE_NO < FK01.gunyNEBIKI_LAST_LINE_NO Then
                        P_OneHd.Bd.Add(ONE_BD)
                    End If
                End If
            Next

            '見本伝票でない場合
            If P_OneHd.DEN_NO <> 999999999 Then
                Select Case P_OneHd.TAX_PROC_FL
                    Case FKDef.genmTaxProcFl.DenSoto,
                         FKDef.genmTaxProcFl.DenUti,
                         FKDef.genmTaxProcFl.DenMeisaiSoto

                        ' Any tax mode other than DenSoto, DenUti and DenMeisaiSoto makes the
                        ' slip-level tax 0.
                        P_OneHd.ZEI_Denpyo = P_OneHd.ZEI_Sum

                    Case Else
                        P_OneHd.ZEI_Denpyo = 0
                End Select

                ' Margin is sales minus cost plus the discount sum, e.g. 8000 - 6000 + (-200) =
                ' 1800.
                P_OneHd.ArariGak = P_OneHd.KIN_Sum - P_OneHd.GENKA_Sum + P_OneHd.NEBIKI_Sum

                ' If KIN_Sum is 0 the margin rate is set to 0 to avoid dividing by zero.
                If P_OneHd.KIN_Sum = 0 Then
                    P_OneHd.ArariRit = 0
                Else
                    P_OneHd.ArariRit = CInt(Com07.COM07_RoundDecimal(P_OneHd.ArariGak * 100 / P_OneHd.KIN_Sum,
                                                                     0,
                                                                     Com07.Com07_RoundKbn.UpDown,
                                                                     False))
                End If

                ' Only DenSoto and DenMeisaiSoto add ZEI_Denpyo to the grand total; DenUti and
                ' every other mode use sales plus discounts only.
                Select Case P_OneHd.TAX_PROC_FL
                    Case FKDef.genmTaxProcFl.DenSoto,
                         FKDef.genmTaxProcFl.DenMeisaiSoto
                        P_OneHd.GokeiKin = P_OneHd.KIN_Sum + P_OneHd.NEBIKI_Sum + P_OneHd.ZEI_Denpyo
                    Case Else
                        P_OneHd.GokeiKin = P_OneHd.KIN_Sum + P_OneHd.NEBIKI_Sum
                End Select

            End If

            RtnVal = 0

        Catch ex As Exception
            Dim ST As New StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & ST.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & ST.GetFrame(0).GetMethod.Name
        Finally
            Try
                If Not wkSet Is Nothing Then
                    wkSet.Dispose()
                    wkSet = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        Read_D12_URI_BD = RtnVal

    End Function

End Class
