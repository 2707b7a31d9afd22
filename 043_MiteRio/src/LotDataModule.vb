' Reads and updates lot records for the current company (gstrKaiCd) through the shared connection
' gcnnMain, building SQL text in StringBuilders and passing string values through EscapeSql.
' SeeKLotRenban applies the conditions held in m_F33_SearchJoken: when they match one row it hands
' off to GetOneLot for full lot details, otherwise it fills the list with one summary row per lot
' record. UpdateR33_LOT rewrites a lot's editable columns, InsertR33_LOT_RIREKI records a
' before-and-after history row, and GrtLotRireki reads that history back. Each function starts its
' result at -255 for failure, sets 0 on success (15 for no match in SeeKLotRenban and
' GrtLotRireki) and puts error text in PO_ErrMsg.
Option Explicit On
Option Strict On

Imports GrapeCity.Win.Editors
Imports FarPoint.Win.SpreadJ
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.FpSpread
Imports GrapeCity.Win.AllInput
Imports OfficeOpenXml



Module LotDataModule

    ''' <summary>
    ''' Search conditions read by SeeKLotRenban through the module field m_F33_SearchJoken; an empty
    ''' string leaves that condition out of the WHERE clause entirely.
    ''' </summary>
    Structure F33_SearchJoken
        Dim LotNoAimai As String
        Dim SoukoCd As String
        Dim SearchItemCode As String
        Dim LotRenban As Integer

        ''' <summary>
        ''' 全てのメンバー変数を初期化する
        ''' </summary>
        Public Sub Initialize()
            LotNoAimai = ""
            SoukoCd = ""
            SearchItemCode = ""
            LotRenban = 0
        End Sub

    End Structure

    ''' <summary>
    ''' Shared search state: callers fill it before calling SeeKLotRenban, which only reads it, so
    ''' values stay in place between calls until Initialize resets them.
    ''' </summary>
    Public m_F33_SearchJoken As F33_SearchJoken
    ''' <summary>
    ''' Tells the caller which kind of list SeeKLotRenban produced: OneData means detail rows from
    ''' GetOneLot, DupData means summary rows for choosing among several lots.
    ''' </summary>
    Enum F33_DataType
        OneData
        DupData
    End Enum

    ''' <summary>
    ''' One lot as used by both query shapes: GetOneLot fills prices, units, dates, specification
    ''' and remarks, while the summary query fills LotNo, VoucherTypeName, VoucherNo, ItemCode,
    ''' ItemRemark and TORIHIKISAKI; both fill LOT_RENBAN and LotInYmd.
    ''' </summary>
    Structure R33_LotInfo
        Dim LOT_RENBAN As Integer
        Dim LotInYmd As String
        Dim LOT_SUR_GENTANKA As Decimal
        Dim LOT_JUR_GENTANKA As Decimal
        Dim Specification As String
        Dim SUR_TANI_NM As String
        Dim JUR_TANI_NM As String
        Dim SELL_BY_YMD As String
        Dim Remark1 As String
        Dim Remark2 As String

        Dim LotNo As String
        Dim VoucherTypeName As String
        Dim VoucherNo As String
        Dim ItemCode As String
        Dim ItemRemark As String
        Dim TORIHIKISAKI As String
        Public Sub Initialize()
            LOT_RENBAN = 0
            LotInYmd = ""
            LOT_SUR_GENTANKA = 0
            LOT_JUR_GENTANKA = 0
            Specification = ""
            SUR_TANI_NM = ""
            JUR_TANI_NM = ""
            SELL_BY_YMD = ""
            Remark1 = ""
            Remark2 = ""

            LotNo = ""
            VoucherTypeName = ""
            VoucherNo = ""
            ItemCode = ""
            ItemRemark = ""
            TORIHIKISAKI = ""

        End Sub
    End Structure

    ''' <summary>
    ''' SQLの文字列リテラル用に単一引用符をエスケープする
    ''' </summary>
    Private Function EscapeSql(ByVal value As String) As String
        ' Nothing becomes an empty literal instead of raising an error; otherwise each single
        ' quote is doubled, so it's is sent inside the literal as it''s.
        If value Is Nothing Then
            Return ""
        End If
        Return value.Replace("'", "''")
    End Function


    ''' <summary>
    ''' Returns 0 after filling PO_ListLotInfo and PO_DataType, 15 with a message when the first
    ''' query reports no match, and -255 on a read failure or exception. Rows are appended to
    ''' whatever the list already holds, and the list must already exist.
    ''' </summary>
    Function SeeKLotRenban(ByRef PO_ListLotInfo As List(Of R33_LotInfo), ByRef PO_DataType As F33_DataType, ByRef PO_ErrMsg As String) As Integer
        Const C_FUNCTION_NAME As String = "SeeKLotRenban"
        Dim strSQL As New System.Text.StringBuilder
        Dim ds As DataSet = New DataSet
        Dim DsLot As DataSet = New DataSet
        ' Every Exit Try and every exception leaves this value in place, so 0 is set only when the
        ' Try block runs to its end.
        Dim ret As Integer = -255
        ' One value is reused for every row; List.Add stores a copy of the structure, so later
        ' assignments do not change rows already added.
        Dim LotInfo As R33_LotInfo = New R33_LotInfo
        Try
            PO_ErrMsg = ""
            strSQL.Length = 0
            ' First query returns only LOT_RENBAN for each matching R31 row joined to its lot; its
            ' row count decides between the detail path and the summary path.
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine("R33.LOT_RENBAN ")
            strSQL.AppendLine("FROM R31_SOUKO_HIN AS R31 ")

            ' The lot is matched on all five key columns, so each R31 row pairs only with its own
            ' R33 record.
            strSQL.AppendLine("LEFT JOIN R33_LOT AS R33 ON ")
            strSQL.AppendLine("R33.LOT_RENBAN = R31.LOT_RENBAN AND  ")
            strSQL.AppendLine("R33.DEN_BNR_CD = R31.DEN_BNR_CD AND  ")
            strSQL.AppendLine("R33.DATA_NO = R31.DATA_NO AND  ")
            strSQL.AppendLine("R33.MEI_SEQ = R31.MEI_SEQ AND  ")
            strSQL.AppendLine("R33.KAISYA_CD = R31.KAISYA_CD ")
            strSQL.AppendLine("WHERE  ")
            ' Each optional condition ends in AND and the company condition always follows, so the
            ' clause is well formed for any mix: SoukoCd set and the rest empty gives R31.SOUKO_CD
            ' ='x' AND R31.KAISYA_CD='...'.
            With m_F33_SearchJoken
                If .SoukoCd <> "" Then
                    strSQL.AppendLine("R31.SOUKO_CD ='" & EscapeSql(.SoukoCd) & "' AND ")
                End If
                If .SearchItemCode <> "" Then
                    strSQL.AppendLine("R31.HIN_CD ='" & EscapeSql(.SearchItemCode) & "' AND ")
                End If
                If .LotNoAimai <> "" Then
                    ' Contains-match: LotNoAimai A1 becomes LIKE '%A1%', matching that text
                    ' anywhere in the lot number.
                    strSQL.AppendLine("R33.LOT_NO LIKE '%" & EscapeSql(.LotNoAimai) & "%' AND ")
                End If
            End With
            strSQL.AppendLine("R31.KAISYA_CD='" & EscapeSql(gstrKaiCd) & "' ")
            ' Inv means no match and yields 15; Ok continues; any other result is reported as a
            ' read failure.
            Select Case gcnnMain.ExecuteAdapter(strSQL.ToString, ds, "")
                Case Com01Def.Com01Err.Inv   '該当なし
                    PO_ErrMsg = "検索条件に一致するLOTありません"
                    ret = 15
                    Exit Try
                Case Com01Def.Com01Err.Ok
                    ' Exactly one row means the search identifies one lot, so its full details
                    ' come from GetOneLot; any other row count takes the summary path below.
                    If ds.Tables(0).Rows.Count = 1 Then
                        ' GetOneLot writes its own message on failure, and PO_DataType is set only
                        ' after it succeeds.
                        If GetOneLot(CInt(ds.Tables(0).Rows(0).Item("LOT_RENBAN")), PO_ListLotInfo, PO_ErrMsg) <> 0 Then
                            Exit Try
                        End If
                        PO_DataType = F33_DataType.OneData
                    Else
                        ' Summary query: one row per lot record with voucher type name, voucher
                        ' number, item code, item remark and TORIHIKISAKI, taken from the voucher
                        ' header matching the row's DEN_BNR_CD.
                        strSQL.Length = 0
                        strSQL.AppendLine("SELECT ")
                        strSQL.AppendLine("R33.LOT_RENBAN, ")
                        strSQL.AppendLine("R33.LOT_NO, ")
                        ' Every code other than '1', '5' and '7' gets the last label.
                        strSQL.AppendLine("CASE R31.DEN_BNR_CD  ")
                        strSQL.AppendLine("WHEN '1' THEN '仕入'  ")
                        strSQL.AppendLine("WHEN '5' THEN '売上'  ")
                        strSQL.AppendLine("WHEN '7' THEN '入出庫' ")
                        strSQL.AppendLine("ELSE '生産' END AS DEN_BNR_NM, ")

                        strSQL.AppendLine("R31.INOUT_YMD, ")
                        ' Voucher number comes from the header picked by the code: '1' reads D31,
                        ' '5' D11, '7' D41 and any other code D61, with 0 when that header row is
                        ' absent.
                        strSQL.AppendLine("CASE R31.DEN_BNR_CD ")
                        strSQL.AppendLine("WHEN '1' THEN ISNULL(D31.DEN_NO,0)  ")
                        strSQL.AppendLine("WHEN '5' THEN ISNULL(D11.DEN_NO,0)  ")
                        strSQL.AppendLine("WHEN '7' THEN ISNULL(D41.DEN_NO,0)  ")
                        strSQL.AppendLine("ELSE ISNULL(D61.DEN_NO,0) END AS DEN_NO, ")
                        strSQL.AppendLine("R31.HIN_CD, ")
                        strSQL.AppendLine("ISNULL(M52.HIN_RM,'') AS HIN_RM, ")
                        ' Only codes '1' and '5' carry a TORIHIKISAKI name (D31.SIRSK_NM1 and
                        ' D11.TOKSK_NM1); every other code yields an empty string.
                        strSQL.AppendLine("CASE R31.DEN_BNR_CD  ")
                        strSQL.AppendLine("WHEN '1' THEN ISNULL(D31.SIRSK_NM1,'')   ")
                        strSQL.AppendLine("WHEN '5' THEN ISNULL(D11.TOKSK_NM1,'')   ")
                        strSQL.AppendLine("WHEN '7' THEN ''  ")
                        strSQL.AppendLine("ELSE '' END AS TORIHIKISAKI ")
                        strSQL.AppendLine("FROM R33_LOT AS R33  ")


                        strSQL.AppendLine("LEFT JOIN R31_SOUKO_HIN AS R31 ON  ")
                        strSQL.AppendLine("R31.DEN_BNR_CD = R33.DEN_BNR_CD AND  ")
                        strSQL.AppendLine("R31.DATA_NO = R33.DATA_NO AND  ")
                        strSQL.AppendLine("R31.MEI_SEQ = R33.MEI_SEQ AND  ")
                        strSQL.AppendLine("R31.LOT_RENBAN = R33.LOT_RENBAN AND  ")
                        strSQL.AppendLine("R31.KAISYA_CD ='" & EscapeSql(gstrKaiCd) & "' ")

                        strSQL.AppendLine("LEFT JOIN M52_HIN AS M52 ON  ")
                        strSQL.AppendLine("M52.HIN_CD = R31.HIN_CD AND  ")
                        strSQL.AppendLine("M52.KAISYA_CD ='" & EscapeSql(gstrKaiCd) & "' ")

                        ' Each header join carries its own DEN_BNR_CD test, so for one R31 row at
                        ' most one of D31, D11, D41 and D61 supplies columns; a row with code '5'
                        ' gets only D11, and its DEN_NO and TORIHIKISAKI come from there.
                        strSQL.AppendLine("LEFT JOIN D31_SIR_HD AS D31 ON  ")
                        strSQL.AppendLine("R31.DEN_BNR_CD = '1' AND ")
                        strSQL.AppendLine("D31.DATA_NO = R31.DATA_NO AND  ")
                        strSQL.AppendLine("D31.KAISYA_CD = '" & EscapeSql(gstrKaiCd) & "' ")

                        strSQL.AppendLine("LEFT JOIN D11_URI_HD AS D11 ON  ")
                        strSQL.AppendLine("R31.DEN_BNR_CD = '5' AND ")
                        strSQL.AppendLine("D11.DATA_NO = R31.DATA_NO AND  ")
                        strSQL.AppendLine("D11.KAISYA_CD = '" & EscapeSql(gstrKaiCd) & "' ")

                        strSQL.AppendLine("LEFT JOIN D41_NYUSYU_HD AS D41 ON  ")
                        strSQL.AppendLine("R31.DEN_BNR_CD = '7' AND ")
                        strSQL.AppendLine("D41.DATA_NO = R31.DATA_NO AND  ")
                        strSQL.AppendLine("D41.KAISYA_CD = '" & EscapeSql(gstrKaiCd) & "' ")
                        ' D61 joins only for code 'A', so a code outside '1', '5', '7' and 'A'
                        ' reaches the ELSE branch with no header row and gets DEN_NO 0.
                        strSQL.AppendLine("LEFT JOIN D61_PRD_HD AS D61 ON  ")
                        strSQL.AppendLine("R31.DEN_BNR_CD = 'A' AND ")
                        strSQL.AppendLine("D61.DATA_NO = R31.DATA_NO AND  ")
                        strSQL.AppendLine("D61.KAISYA_CD = '" & EscapeSql(gstrKaiCd) & "' ")


                        strSQL.AppendLine("LEFT JOIN C06_DENKU AS C06 ON ")
                        strSQL.AppendLine("C06.DENKU_CD = R31.DENKU_CD AND  ")
                        strSQL.AppendLine("C06.KAISYA_CD ='" & EscapeSql(gstrKaiCd) & "'  ")
                        strSQL.AppendLine("WHERE  ")
                        ' Same optional conditions as the first query, so the summary covers the
                        ' same rows that were counted.
                        With m_F33_SearchJoken
                            If .SoukoCd <> "" Then
                                strSQL.AppendLine("R31.SOUKO_CD ='" & EscapeSql(.SoukoCd) & "' AND ")
                            End If
                            If .SearchItemCode <> "" Then
                                strSQL.AppendLine("R31.HIN_CD ='" & EscapeSql(.SearchItemCode) & "' AND ")
                            End If
                            If .LotNoAimai <> "" Then
                                strSQL.AppendLine("R33.LOT_NO LIKE '%" & EscapeSql(.LotNoAimai) & "%' AND ")
                            End If
                        End With
                        strSQL.AppendLine("R31.KAISYA_CD='" & EscapeSql(gstrKaiCd) & "' ")
                        ' Sorted by lot number first, so records sharing a lot number sit next to
                        ' each other in the returned list, then by entry date, voucher type and
                        ' data number.
                        strSQL.AppendLine("ORDER BY R33.LOT_NO ,R33.LOT_IN_YMD, R33.DEN_BNR_CD, R33.DATA_NO ")

                        Select Case gcnnMain.ExecuteAdapter(strSQL.ToString, DsLot, "")
                            Case Com01Def.Com01Err.Ok
                                '２つ以上のロットあり

                                For i As Integer = 0 To DsLot.Tables(0).Rows.Count - 1
                                    With DsLot.Tables(0).Rows(i)
                                        ' CStr and CInt raise an exception on a database null,
                                        ' which the Catch below turns into PO_ErrMsg with the
                                        ' result left at -255.
                                        LotInfo.LOT_RENBAN = CInt(.Item("LOT_RENBAN"))
                                        LotInfo.LotNo = CStr(.Item("LOT_NO"))
                                        LotInfo.LotInYmd = CStr(.Item("INOUT_YMD"))
                                        LotInfo.VoucherTypeName = CStr(.Item("DEN_BNR_NM"))
                                        ' DEN_NO is numeric in the query because of ISNULL(...,0),
                                        ' and is kept here as text.
                                        LotInfo.VoucherNo = CStr(.Item("DEN_NO"))
                                        LotInfo.ItemCode = CStr(.Item("HIN_CD"))
                                        LotInfo.ItemRemark = CStr(.Item("HIN_RM"))
                                        LotInfo.TORIHIKISAKI = CStr(.Item("TORIHIKISAKI"))
                                        PO_ListLotInfo.Add(LotInfo)
                                    End With
                                Next
                                PO_DataType = F33_DataType.DupData
                            Case Else
                                PO_ErrMsg = "データの読み込みに失敗しました"
                                Exit Try
                        End Select
                    End If

                Case Else
                    PO_ErrMsg = "データの読み込みに失敗しました"
                    Exit Try
            End Select
            ret = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method itself, so the message ends with its
            ' declaring type and name.
            Dim ST As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & ST.GetMethod().ReflectedType.ToString & vbCrLf & ST.GetMethod().Name
        Finally
            ' Runs on every exit path including Exit Try; disposal errors are swallowed so they
            ' cannot replace the result or the message.
            If ds IsNot Nothing Then
                Try
                    ds.Dispose()
                    ds = Nothing
                Catch ex As Exception
                    'Do Nothing
                End Try
            End If
            If DsLot IsNot Nothing Then
                Try
                    DsLot.Dispose()
                    DsLot = Nothing
                Catch ex As Exception
                    'Do Nothing
                End Try
            End If
        End Try
        Return ret

    End Function


    ''' <summary>
    ''' Reads every R33_LOT row with the given LOT_RENBAN for the current company and appends each
    ''' to PO_ListLotInfo; returns 0 on success, and -255 when ExecuteAdapter returns anything but 0
    ''' or a column conversion fails.
    ''' </summary>
    Function GetOneLot(ByVal PI_Lotrenban As Integer, ByRef PO_ListLotInfo As List(Of R33_LotInfo), ByRef PO_ErrMsg As String) As Integer
        Const C_FUNCTION_NAME As String = "GetOneLot"

        Dim strSQL As New System.Text.StringBuilder
        Dim ds As DataSet = New DataSet
        Dim ret As Integer = -255
        Dim LotInfo As R33_LotInfo = New R33_LotInfo
        Try
            PO_ErrMsg = ""
            strSQL.Length = 0
            strSQL.AppendLine("SELECT  ")
            strSQL.AppendLine("R33.LOT_RENBAN, ")
            strSQL.AppendLine("R33.LOT_NO, ")
            strSQL.AppendLine("R33.KIKAKU, ")
            strSQL.AppendLine("R33.BIKOU, ")
            strSQL.AppendLine("R33.BIKOU2, ")
            strSQL.AppendLine("R33.LOT_GENTANKA_SUR, ")
            strSQL.AppendLine("R33.LOT_GENTANKA_JUR, ")
            strSQL.AppendLine("R33.SUR_TANI_NM, ")
            strSQL.AppendLine("R33.JUR_TANI_NM, ")
            strSQL.AppendLine("R33.LOT_IN_YMD, ")
            strSQL.AppendLine("R33.SELL_BY_YMD ")
            strSQL.AppendLine("FROM R33_LOT AS R33 ")
            strSQL.AppendLine("WHERE  ")
            strSQL.AppendLine("R33.LOT_RENBAN=" & PI_Lotrenban & " AND ")
            strSQL.AppendLine("R33.KAISYA_CD='" & EscapeSql(gstrKaiCd) & "' ")
            If gcnnMain.ExecuteAdapter(strSQL.ToString, ds, "") <> 0 Then
                PO_ErrMsg = "データの読み込みに失敗しました"
                Exit Try
            End If

            For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
                With ds.Tables(0).Rows(i)
                    ' Resetting per row keeps the summary-only fields such as VoucherNo and
                    ' ItemCode empty in detail rows.
                    LotInfo.Initialize()
                    LotInfo.LOT_RENBAN = CInt(.Item("LOT_RENBAN"))
                    LotInfo.LotNo = CStr(.Item("LOT_NO"))
                    ' CDec and CStr raise an exception on a database null, so one null price, date
                    ' or text column fails the whole read.
                    LotInfo.LOT_SUR_GENTANKA = CDec(.Item("LOT_GENTANKA_SUR"))
                    LotInfo.LOT_JUR_GENTANKA = CDec(.Item("LOT_GENTANKA_JUR"))
                    LotInfo.LotInYmd = CStr(.Item("LOT_IN_YMD"))
                    LotInfo.SELL_BY_YMD = CStr(.Item("SELL_BY_YMD"))
                    LotInfo.Specification = CStr(.Item("KIKAKU"))
                    LotInfo.Remark1 = CStr(.Item("BIKOU"))
                    LotInfo.Remark2 = CStr(.Item("BIKOU2"))
                    LotInfo.SUR_TANI_NM = CStr(.Item("SUR_TANI_NM"))
                    LotInfo.JUR_TANI_NM = CStr(.Item("JUR_TANI_NM"))
                    PO_ListLotInfo.Add(LotInfo)
                End With
            Next

            ret = 0

        Catch ex As Exception
            Dim ST As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & ST.GetMethod().ReflectedType.ToString & vbCrLf & ST.GetMethod().Name
        Finally
            If ds IsNot Nothing Then
                Try
                    ds.Dispose()
                    ds = Nothing
                Catch ex As Exception
                    'Do Nothing
                End Try
            End If
        End Try
        Return ret

    End Function

    ''' <summary>
    ''' Overwrites the editable columns of one lot, found by LOT_RENBAN and the current company,
    ''' with the values in PI_LotInfo; LotNo and the voucher fields are not written. Returns 0 only
    ''' when RunSql returns 0.
    ''' </summary>
    Function UpdateR33_LOT(ByVal PI_LotInfo As R33_LotInfo, ByRef PO_ErrMsg As String) As Integer
        Const C_FUNCTION_NAME As String = "UpdateR33_LOT"

        Dim strSQL As New System.Text.StringBuilder
        Dim ret As Integer = -255

        Try
            PO_ErrMsg = ""
            strSQL.Length = 0
            strSQL.AppendLine("UPDATE R33_LOT SET  ")
            strSQL.AppendLine("LOT_IN_YMD='" & EscapeSql(PI_LotInfo.LotInYmd) & "', ")
            strSQL.AppendLine("SELL_BY_YMD='" & EscapeSql(PI_LotInfo.SELL_BY_YMD) & "', ")
            ' Text columns use N'' literals so Japanese and other non-ASCII text is sent as
            ' Unicode; the two date columns use plain literals.
            strSQL.AppendLine("KIKAKU=N'" & EscapeSql(PI_LotInfo.Specification) & "', ")
            strSQL.AppendLine("BIKOU=N'" & EscapeSql(PI_LotInfo.Remark1) & "', ")
            strSQL.AppendLine("BIKOU2=N'" & EscapeSql(PI_LotInfo.Remark2) & "', ")
            strSQL.AppendLine("SUR_TANI_NM=N'" & EscapeSql(PI_LotInfo.SUR_TANI_NM) & "', ")
            strSQL.AppendLine("JUR_TANI_NM=N'" & EscapeSql(PI_LotInfo.JUR_TANI_NM) & "', ")
            strSQL.AppendLine("LOT_GENTANKA_SUR=" & PI_LotInfo.LOT_SUR_GENTANKA & ", ")
            strSQL.AppendLine("LOT_GENTANKA_JUR=" & PI_LotInfo.LOT_JUR_GENTANKA & " ")
            strSQL.AppendLine("WHERE  ")
            strSQL.AppendLine("LOT_RENBAN=" & PI_LotInfo.LOT_RENBAN & " AND ")
            strSQL.AppendLine("KAISYA_CD ='" & EscapeSql(gstrKaiCd) & "' ")
            If gcnnMain.RunSql(strSQL.ToString, 0) <> 0 Then
                PO_ErrMsg = "ﾃﾞｰﾀの更新に失敗しました"
                Exit Try
            End If
            ret = 0
        Catch ex As Exception
            Dim ST As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & ST.GetMethod().ReflectedType.ToString & vbCrLf & ST.GetMethod().Name
        Finally

        End Try
        Return ret

    End Function

    ''' <summary>
    ''' Adds one history row with the new values and, in the _BF columns, the values before the
    ''' change, so the caller must keep the lot as it was read before editing and pass it as
    ''' PI_LotInfo_Old; LOT_RENBAN comes from the new values only.
    ''' </summary>
    Function InsertR33_LOT_RIREKI(ByVal PI_LotInfo_New As R33_LotInfo, ByVal PI_LotInfo_Old As R33_LotInfo, ByRef PO_ErrMsg As String) As Integer
        Const C_FUNCTION_NAME As String = "InsertR33_LOT_RIREKI"

        Dim strSQL As New System.Text.StringBuilder
        Dim ret As Integer = -255

        Try
            PO_ErrMsg = ""
            strSQL.Length = 0
            strSQL.AppendLine("INSERT INTO R33_LOT_RIREKI( ")
            strSQL.AppendLine("KAISYA_CD, ")
            strSQL.AppendLine("LOT_RENBAN, ")
            strSQL.AppendLine("LOT_IN_YMD, ")
            strSQL.AppendLine("LOT_GENTANKA_SUR, ")
            strSQL.AppendLine("LOT_GENTANKA_JUR, ")
            strSQL.AppendLine("KIKAKU, ")
            strSQL.AppendLine("BIKOU, ")
            strSQL.AppendLine("BIKOU2, ")
            strSQL.AppendLine("SUR_TANI_NM, ")
            strSQL.AppendLine("JUR_TANI_NM, ")
            strSQL.AppendLine("SELL_BY_YMD, ")

            strSQL.AppendLine("LOT_IN_YMD_BF, ")
            strSQL.AppendLine("LOT_GENTANKA_SUR_BF, ")
            strSQL.AppendLine("LOT_GENTANKA_JUR_BF, ")
            strSQL.AppendLine("KIKAKU_BF, ")
            strSQL.AppendLine("BIKOU_BF, ")
            strSQL.AppendLine("BIKOU2_BF, ")
            strSQL.AppendLine("SUR_TANI_NM_BF, ")
            strSQL.AppendLine("JUR_TANI_NM_BF, ")
            strSQL.AppendLine("SELL_BY_YMD_BF, ")

            strSQL.AppendLine("TRK_YMD, ")
            strSQL.AppendLine("MNT_YMD, ")
            strSQL.AppendLine("INPMAN ")
            strSQL.AppendLine(") ")
            strSQL.AppendLine("VALUES ")
            strSQL.AppendLine("( ")
            strSQL.AppendLine(" '" & EscapeSql(gstrKaiCd) & "', ")
            strSQL.AppendLine("'" & PI_LotInfo_New.LOT_RENBAN & "', ")
            strSQL.AppendLine(" '" & EscapeSql(PI_LotInfo_New.LotInYmd) & "', ")
            strSQL.AppendLine(" " & PI_LotInfo_New.LOT_SUR_GENTANKA & ", ")
            strSQL.AppendLine(" " & PI_LotInfo_New.LOT_JUR_GENTANKA & ", ")
            strSQL.AppendLine(" N'" & EscapeSql(PI_LotInfo_New.Specification) & "', ")
            strSQL.AppendLine(" N'" & EscapeSql(PI_LotInfo_New.Remark1) & "', ")
            strSQL.AppendLine(" N'" & EscapeSql(PI_LotInfo_New.Remark2) & "', ")
            strSQL.AppendLine(" N'" & EscapeSql(PI_LotInfo_New.SUR_TANI_NM) & "', ")
            strSQL.AppendLine(" N'" & EscapeSql(PI_LotInfo_New.JUR_TANI_NM) & "', ")
            strSQL.AppendLine(" '" & EscapeSql(PI_LotInfo_New.SELL_BY_YMD) & "', ")

            strSQL.AppendLine(" '" & EscapeSql(PI_LotInfo_Old.LotInYmd) & "', ")
            strSQL.AppendLine(" " & PI_LotInfo_Old.LOT_SUR_GENTANKA & ", ")
            strSQL.AppendLine(" " & PI_LotInfo_Old.LOT_JUR_GENTANKA & ", ")
            strSQL.AppendLine(" N'" & EscapeSql(PI_LotInfo_Old.Specification) & "', ")
            strSQL.AppendLine(" N'" & EscapeSql(PI_LotInfo_Old.Remark1) & "', ")
            strSQL.AppendLine(" N'" & EscapeSql(PI_LotInfo_Old.Remark2) & "', ")
            strSQL.AppendLine(" N'" & EscapeSql(PI_LotInfo_Old.SUR_TANI_NM) & "', ")
            strSQL.AppendLine(" N'" & EscapeSql(PI_LotInfo_Old.JUR_TANI_NM) & "', ")
            strSQL.AppendLine(" '" & EscapeSql(PI_LotInfo_Old.SELL_BY_YMD) & "', ")

            ' Registration and maintenance times both come from the server clock, through two
            ' separate GetSvrTime calls.
            strSQL.AppendLine(" '" & gcnnMain.GetSvrTime(False) & "', ")
            strSQL.AppendLine(" '" & gcnnMain.GetSvrTime(False) & "', ")
            ' gstrInpMan is inserted without quotes, so its value must be valid as an SQL literal
            ' on its own, such as a number.
            strSQL.AppendLine(" " & gstrInpMan & " ")
            strSQL.AppendLine(") ")
            If gcnnMain.RunSql(strSQL.ToString, 0) <> 0 Then
                PO_ErrMsg = "履歴データの追加に失敗しました"
                Exit Try
            End If
            ret = 0
        Catch ex As Exception
            Dim ST As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & ST.GetMethod().ReflectedType.ToString & vbCrLf & ST.GetMethod().Name

        End Try
        Return ret

    End Function

    ''' <summary>
    ''' Reads lot history newest maintenance first: for every lot of the current company when
    ''' PI_Lotrenban is 0, otherwise for that lot only. Returns 0 with PO_ds set, 15 when nothing
    ''' matches, and -255 otherwise; a failure without an exception leaves PO_ErrMsg empty.
    ''' </summary>
    Function GrtLotRireki(ByVal PI_Lotrenban As Integer, ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Const C_FUNCTION_NAME As String = "GrtLotRireki"

        Dim strSQL As New System.Text.StringBuilder
        Dim ds As DataSet = New DataSet
        Dim ret As Integer = -255

        Try
            PO_ErrMsg = ""
            strSQL.Length = 0
            strSQL.AppendLine("SELECT * FROM R33_LOT_RIREKI ")
            strSQL.AppendLine("WHERE  ")
            If PI_Lotrenban <> 0 Then
                strSQL.AppendLine("LOT_RENBAN = " & PI_Lotrenban & " AND ")
            End If
            strSQL.AppendLine("KAISYA_CD ='" & EscapeSql(gstrKaiCd) & "'  ")
            strSQL.AppendLine("ORDER BY MNT_YMD DESC  ")
            Select Case gcnnMain.ExecuteAdapter(strSQL.ToString, ds, "")
                Case Com01Def.Com01Err.Ok
                    PO_ds = ds
                Case Com01Def.Com01Err.Inv   '該当なし
                    ret = 15
                    Exit Try
                Case Else
                    Exit Try
            End Select
            ret = 0

        Catch ex As Exception
            Dim ST As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & ST.GetMethod().ReflectedType.ToString & vbCrLf & ST.GetMethod().Name
        Finally
            If ds IsNot Nothing Then
                Try
                    ds.Dispose()
                    ds = Nothing
                Catch ex As Exception
                    'Do Nothing
                End Try
            End If
        End Try
        Return ret

    End Function

End Module
