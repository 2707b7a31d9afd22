' Reads and writes order documents, each made of one D06_JYU_HD header row and its D07_JYU_BD
' detail rows for the company in gstrKaiCd, held in gtypJyuHd values whose Bd list carries
' gtypJyuBd lines. Reads take their filters from the shared m_Joken conditions: MakeSqlRead builds
' one joined SELECT from them, and SetToStructHd and SetToStructBd copy each result row into the
' structures. Writes act on each record's KousinSiji: InsertOneDenpyo, UpdateOneDenpyo and
' DeleteOneDenpyo call the per-table Lock, Insert, Update, Delete and log functions in a fixed
' order, and WriteFromList runs several of them inside one transaction. Concurrent edits are
' detected by comparing the CNTER read with the document against the value under an update lock,
' and every update adds one to CNTER. The Integer functions start at C_ERROR, write their text to
' PO_ErrMsg, and change the result only at their success point or for specific statuses such as
' the lock results -100 and -150.
Option Explicit On
Option Strict Off
Imports System.Text

''' <summary>
''' Every method works through the Com01 object given to the constructor. Both read methods use the
''' single m_Joken field, so a GetOneDenpyo call replaces any conditions a caller had prepared for a
''' later GetDenpyoLst on the same instance.
''' </summary>
Public Class CLS_D06_Jyu

    Private Const C_CLASS_NAME As String = "CLS_D06_Jyu"

    ''' <summary>
    ''' All SQL in the class runs through this object, including BeginTrans, Commit and RollBack, so
    ''' the transaction the write methods open or join is the one held by the instance passed to
    ''' New.
    ''' </summary>
    Private m_Com01 As Com01

    ''' <summary>
    ''' Search conditions read by MakeSqlRead. Callers fill them before GetDenpyoLst. A zero number
    ''' or empty string means no condition on that column, ImportFl -1 means no condition, and a
    ''' non-empty OrderBy replaces the default ordering. GetOneDenpyo resets this field, so
    ''' conditions do not survive a single-document read.
    ''' </summary>
    Public m_Joken As gtypSearch

    '----------------------------------------------------------------------------------
    '
    '  メンバー変数の設定
    '
    '----------------------------------------------------------------------------------
    Public Sub New(ByRef PI_Com01 As Com01)
        ' A missing connection is rejected at construction, so every later method can call m_Com01
        ' without checking it; the exception text names the class.
        If PI_Com01 Is Nothing Then
            Throw New Exception("" &
                                  C_CLASS_NAME &
                                  "初期化エラー  PI_Com01がNothingです")
        End If

        m_Com01 = PI_Com01
        ' Initialize gives the fields their no-filter values. Without it ImportFl would be 0
        ' rather than -1, and MakeSqlRead would then add the condition IMPORT_FL = 0 to every
        ' query.
        m_Joken.Initialize()
    End Sub

    '----------------------------------------------------------------------------------
    '
    '  受注データの読込処理(1件)
    '
    '----------------------------------------------------------------------------------
    Public Function GetOneDenpyo(ByVal PI_DataNo As Integer,
                                 ByRef PO_Struct As gtypJyuHd,
                                 ByRef PO_ErrMsg As String,
                                 Optional PI_GetHdOnly As Boolean = False) As Integer

        Const THIS_METHOD_NAME As String = "GetOneDenpyo"

        ' The result stays C_ERROR on every path that does not reach an explicit assignment, which
        ' covers a failed detail mapping, an unexpected status and an exception.
        GetOneDenpyo = Com01Def.C_ERROR

        Dim intWorkRet As Integer

        Dim strSql As String

        Dim dsJyu As DataSet = Nothing

        Try

            PO_ErrMsg = ""

            ' Clears every condition, then sets both data-number bounds to the same value. For
            ' example, PI_DataNo 120 produces JH.JDATA_NO >= 120 AND JH.JDATA_NO <= 120, followed
            ' by the company code. A PI_DataNo of 0 leaves both bounds off, because MakeSqlRead
            ' treats 0 as unset.
            With m_Joken
                .Initialize()
                .DataNo_Fr = PI_DataNo
                .DataNo_To = PI_DataNo
            End With

            strSql = MakeSqlRead(PI_GetHdOnly)

            dsJyu = New DataSet

            ' The status from ExecuteAdapter picks the branch below: Ok maps the rows, Inv returns
            ' 15 with an empty message, and any other status returns C_ERROR with a read-failure
            ' message.
            intWorkRet = m_Com01.ExecuteAdapter(strSql, dsJyu)

            Select Case intWorkRet

                Case Com01Def.Com01Err.Ok
                    '----------------------------
                    ' 正常
                    '----------------------------

                    With dsJyu.Tables(0)

                        ' The header is read from the first row only. When details are included,
                        ' every row repeats the same header columns beside a different detail, so
                        ' row 0 is enough. SetToStructHd initializes PO_Struct first, which gives
                        ' it a new empty Bd list before any details are appended.
                        SetToStructHd(.Rows(0), PO_Struct)

                        If PI_GetHdOnly = False Then
                            ' Each row adds one detail line, in LINE_NO order when OrderBy is
                            ' empty. A header with no lines still comes back as one row whose
                            ' JMEI_SEQ is NULL; SetToStructBd skips that row and leaves Bd empty.
                            For intIdx As Integer = 0 To .Rows.Count - 1
                                If SetToStructBd(.Rows(intIdx), PO_Struct, PO_ErrMsg) <> 0 Then
                                    ' Returns C_ERROR with the message SetToStructBd wrote. Lines
                                    ' appended before the failure stay in PO_Struct.Bd, and the
                                    ' Finally block still disposes the DataSet.
                                    Exit Function
                                End If
                            Next
                        End If

                    End With

                    GetOneDenpyo = 0

                Case Com01Def.Com01Err.Inv

                    ' 15 is returned without a message for the Inv status, so callers can tell
                    ' that case apart from a general failure, which returns C_ERROR.
                    GetOneDenpyo = 15

                Case Else

                    PO_ErrMsg = "受注データの読み込みに失敗しました。"

            End Select

            Exit Function

        Catch EX As Exception
            '------------------------------------
            '例外が発生した時の処理
            '------------------------------------

            With New System.Diagnostics.StackTrace().GetFrame(0)

                ' Frame 0 of a new StackTrace is the method that creates it, so the message is the
                ' exception text followed by this class and method name. The result remains
                ' C_ERROR.
                PO_ErrMsg = EX.Message &
                            vbNewLine &
                            vbNewLine &
                            .GetMethod().ReflectedType.ToString &
                            vbNewLine &
                            .GetMethod().Name()

            End With

        Finally
            '------------------------------------
            '終了処理
            '------------------------------------

            Try

                ' Disposal runs on every exit path. Any error it raises is swallowed, so it cannot
                ' replace the result or message already set.
                If dsJyu IsNot Nothing Then
                    dsJyu.Dispose()
                    dsJyu = Nothing
                End If

            Catch EX As Exception

            End Try

        End Try

    End Function

    '----------------------------------------------------------------------------------
    '
    '  受注データの読込処理(いくつか(リスト))
    '
    '----------------------------------------------------------------------------------
    Public Function GetDenpyoLst(ByRef PO_DataList As List(Of gtypJyuHd),
                                 ByRef PO_ErrMsg As String,
                                 Optional PI_GetHdOnly As Boolean = False) As Integer

        Const THIS_METHOD_NAME As String = "GetDenpyoLst"

        ' Starts as C_ERROR, as the single-document reader does; only the Ok branch completing
        ' sets 0.
        GetDenpyoLst = Com01Def.C_ERROR

        Dim intWorkRet As Integer

        Dim strSql As String

        Dim dsJyu As DataSet = Nothing
        ' Working header that collects the lines of the current JDATA_NO. Because gtypJyuHd is a
        ' Structure, each Add below stores a copy of it. The Bd list reference is shared with that
        ' copy until SetToStructHd gives the working value a new list.
        Dim stcDenData As New gtypJyuHd

        Try

            PO_ErrMsg = ""

            ' A missing list is an error rather than being created, because the caller's own list
            ' object is what receives the results.
            If PO_DataList Is Nothing Then
                PO_ErrMsg = "受注データを設定するリストがNothingです"
                Exit Function
            End If

            ' Earlier contents are cleared, so the list holds only this query's documents. If
            ' mapping fails part-way, the documents already completed remain in the list.
            PO_DataList.Clear()

            ' Unlike GetOneDenpyo, this uses m_Joken exactly as the caller left it, so the
            ' conditions must be set before the call.
            strSql = MakeSqlRead(PI_GetHdOnly)

            dsJyu = New DataSet

            intWorkRet = m_Com01.ExecuteAdapter(strSql, dsJyu)

            Select Case intWorkRet

                Case Com01Def.Com01Err.Ok
                    '----------------------------
                    ' 正常
                    '----------------------------

                    With dsJyu.Tables(0)

                        ' Seeds the working header from the first row, so the first pass of the
                        ' loop sees an equal JDATA_NO and does not add an empty entry.
                        SetToStructHd(.Rows(0), stcDenData)

                        For intIdx As Integer = 0 To .Rows.Count - 1

                            ' Rows arrive sorted by JDATA_NO, so a new number means the previous
                            ' document is complete: it is added, and the working header is
                            ' reloaded from this row. Example: rows with JDATA_NO 5, 5, 7 add
                            ' document 5 with two lines at the third row; document 7 then collects
                            ' its line and is added after the loop. A custom OrderBy that puts
                            ' rows of one JDATA_NO apart yields several entries for it.
                            If CType(.Rows(intIdx)("JDATA_NO"), Integer) <> stcDenData.JDATA_NO Then
                                PO_DataList.Add(stcDenData)
                                ' SetToStructHd initializes the working header, which creates a
                                ' new Bd list. The copy just added keeps the old list, so
                                ' documents in the result never share lines.
                                SetToStructHd(.Rows(intIdx), stcDenData)
                            End If

                            ' In header-only mode there is one row per header, so the number
                            ' comparison above alone produces one entry per row.
                            If PI_GetHdOnly = False Then
                                If SetToStructBd(.Rows(intIdx), stcDenData, PO_ErrMsg) <> 0 Then
                                    Exit Function
                                End If
                            End If

                        Next

                        ' Adds the last document, which never meets a following number change.
                        ' This also covers the case where only one document matched.
                        PO_DataList.Add(stcDenData)

                    End With

                    GetDenpyoLst = 0

                Case Com01Def.Com01Err.Inv

                    GetDenpyoLst = 15

                Case Else

                    PO_ErrMsg = "受注データの読み込みに失敗しました。"

            End Select

            Exit Function

        Catch EX As Exception
            '------------------------------------
            '例外が発生した時の処理
            '------------------------------------

            With New System.Diagnostics.StackTrace().GetFrame(0)

                PO_ErrMsg = EX.Message &
                            vbNewLine &
                            vbNewLine &
                            .GetMethod().ReflectedType.ToString &
                            vbNewLine &
                            .GetMethod().Name()

            End With

        Finally
            '------------------------------------
            '終了処理
            '------------------------------------

            Try

                If dsJyu IsNot Nothing Then
                    dsJyu.Dispose()
                    dsJyu = Nothing
                End If

            Catch EX As Exception

            End Try

        End Try

    End Function

    '----------------------------------------------------------------------------------
    '
    '  検索用のSQLを作成する
    '
    '----------------------------------------------------------------------------------
    Private Function MakeSqlRead(Optional PI_GetHdOnly As Boolean = False) As String

        Dim strWhere As String

        Dim strSql As New StringBuilder

        ' Each condition is appended with a trailing AND, and the company-code condition is always
        ' appended last. The fragment therefore never ends with a dangling AND and is never empty.
        strSql.Length = 0

        With m_Joken

            ' Zero means unset for both numeric bounds, so a range can be open at either end. For
            ' example, DataNo_Fr 100 with DataNo_To 0 gives only JDATA_NO >= 100.
            If .DataNo_Fr <> 0 Then
                strSql.AppendLine(" JH.JDATA_NO >= " & .DataNo_Fr & " AND ")
            End If

            If .DataNo_To <> 0 Then
                strSql.AppendLine(" JH.JDATA_NO <= " & .DataNo_To & " AND ")
            End If

            ' Order numbers are trimmed, left-padded to nine characters and passed through
            ' Com06_ForSql before quoting. Insert_D06_JYU_HD stores them in the same padded form,
            ' so text order matches number order: padded '5' has eight leading spaces and sorts
            ' before padded '12' with seven, whereas unpadded '12' sorts before '5'.
            If .JyuNo_Fr <> "" Then
                strSql.AppendLine(" JH.JYU_NO >= '" & Com06.Com06_ForSql(.JyuNo_Fr.Trim.PadLeft(9), False) & "' AND ")
            End If

            If .JyuNo_To <> "" Then
                strSql.AppendLine(" JH.JYU_NO <= '" & Com06.Com06_ForSql(.JyuNo_To.Trim.PadLeft(9), False) & "' AND ")
            End If

            ' Estimate data-number bounds follow the same zero-means-unset rule as the order data
            ' number.
            If .MDataNo_Fr <> 0 Then
                strSql.AppendLine(" JH.MDATA_NO >= " & .MDataNo_Fr & " AND ")
            End If

            If .MDataNo_To <> 0 Then
                strSql.AppendLine(" JH.MDATA_NO <= " & .MDataNo_To & " AND ")
            End If

            ' Estimate numbers use the same nine-character left padding as order numbers, matching
            ' how they are written to the header.
            If .MitNo_Fr <> "" Then
                strSql.AppendLine(" JH.MIT_NO >= '" & Com06.Com06_ForSql(.MitNo_Fr.Trim.PadLeft(9), False) & "' AND ")
            End If

            If .MitNo_To <> "" Then
                strSql.AppendLine(" JH.MIT_NO <= '" & Com06.Com06_ForSql(.MitNo_To.Trim.PadLeft(9), False) & "' AND ")
            End If

            ' SeqskCd is matched indirectly. The header's TOKSK_CD must be one of the M32_TOKSK
            ' codes for the same company whose SEQSK_CD equals the condition, so one value selects
            ' every TOKSK_CD grouped under it.
            If .SeqskCd <> "" Then
                strSql.AppendLine(" JH.TOKSK_CD IN (SELECT TOKSK_CD FROM M32_TOKSK WHERE SEQSK_CD = '" & Com06.Com06_ForSql(.SeqskCd, False) & "' AND KAISYA_CD = JH.KAISYA_CD) AND ")
            End If

            ' TokskCd, TanCd and Inpman are exact matches. When combined with SeqskCd, both
            ' conditions must hold.
            If .TokskCd <> "" Then
                strSql.AppendLine(" JH.TOKSK_CD = '" & Com06.Com06_ForSql(.TokskCd, False) & "' AND ")
            End If

            If .TanCd <> "" Then
                strSql.AppendLine(" JH.TAN_CD = '" & Com06.Com06_ForSql(.TanCd, False) & "' AND ")
            End If

            ' Date bounds are inserted as quoted text exactly as the caller supplies them; an
            ' empty string leaves that side of the range open.
            If .DenYmd_Fr <> "" Then
                strSql.AppendLine(" JH.DEN_YMD >= '" & Com06.Com06_ForSql(.DenYmd_Fr, False) & "' AND ")
            End If

            If .DenYmd_To <> "" Then
                strSql.AppendLine(" JH.DEN_YMD <= '" & Com06.Com06_ForSql(.DenYmd_To, False) & "' AND ")
            End If

            ' TokskTno is written as an N'...' literal, so it is compared as Unicode text, unlike
            ' the code conditions around it.
            If .TokskTno <> "" Then
                strSql.AppendLine(" JH.TOKSK_TNO = N'" & Com06.Com06_ForSql(.TokskTno, False) & "' AND ")
            End If

            ' ImportFl uses -1 as unset because 0 is a value callers may want to filter on;
            ' Initialize sets -1.
            If .ImportFl <> -1 Then
                strSql.AppendLine(" JH.IMPORT_FL = " & .ImportFl & " AND ")
            End If

            If .Trk_Ymd_Fr <> "" Then
                strSql.AppendLine(" JH.TRK_YMD >= '" & Com06.Com06_ForSql(.Trk_Ymd_Fr, False) & "' AND ")
            End If

            If .Trk_Ymd_To <> "" Then
                strSql.AppendLine(" JH.TRK_YMD <= '" & Com06.Com06_ForSql(.Trk_Ymd_To, False) & "' AND ")
            End If

            If .Inpman <> "" Then
                strSql.AppendLine(" JH.INPMAN = '" & Com06.Com06_ForSql(.Inpman, False) & "' AND ")
            End If

            ' The company code from the global gstrKaiCd is always applied and closes the fragment
            ' without a trailing AND.
            strSql.AppendLine(" JH.KAISYA_CD = '" & gstrKaiCd & "' ")

        End With

        ' The fragment is kept in strWhere because, in detail mode, it is inserted into the outer
        ' query and into each of the four aggregate subqueries. Each subquery also aliases its
        ' header table as JH, so the JH. references in the fragment resolve there.
        strWhere = strSql.ToString

        strSql.Length = 0

        strSql.AppendLine("SELECT ")

        ' SetToStructHd reads columns by name, so the order of this list does not matter, but
        ' every name it reads must appear here.
        strSql.AppendLine(" JH.KAISYA_CD, ")
        strSql.AppendLine(" JH.JDATA_NO, ")
        strSql.AppendLine(" JH.JYU_NO, ")
        strSql.AppendLine(" JH.MDATA_NO, ")
        strSql.AppendLine(" JH.MIT_NO, ")
        strSql.AppendLine(" JH.SETL_YMD, ")
        strSql.AppendLine(" JH.DEN_YMD, ")
        strSql.AppendLine(" JH.NOUKI_YMD, ")
        strSql.AppendLine(" JH.TIKU_CD, ")
        strSql.AppendLine(" JH.TOKSK_TNO, ")
        strSql.AppendLine(" JH.TOKSK_CD, ")
        strSql.AppendLine(" JH.TOKSK_NM1, ")
        strSql.AppendLine(" JH.TOKSK_NM2, ")
        strSql.AppendLine(" JH.GOTANTOU, ")
        strSql.AppendLine(" JH.GENKAKE_FL, ")
        strSql.AppendLine(" JH.TAX_PROC_FL, ")
        strSql.AppendLine(" JH.TAN_CD, ")
        strSql.AppendLine(" JH.BUKA_CD, ")
        strSql.AppendLine(" JH.JIGYOU_CD, ")
        strSql.AppendLine(" JH.KENMEI, ")
        strSql.AppendLine(" JH.NOUNYU_CD, ")
        strSql.AppendLine(" JH.NOUNYU_NM1, ")
        strSql.AppendLine(" JH.NOUNYU_NM2, ")
        strSql.AppendLine(" JH.POST_NO, ")
        strSql.AppendLine(" JH.ADR1, ")
        strSql.AppendLine(" JH.ADR2, ")
        strSql.AppendLine(" JH.ADR3, ")
        strSql.AppendLine(" JH.ADR4, ")
        strSql.AppendLine(" JH.TELNO, ")
        strSql.AppendLine(" JH.FAXNO, ")
        strSql.AppendLine(" JH.NOUNYU_GOTANTOU, ")
        strSql.AppendLine(" JH.TEKI_CD, ")
        strSql.AppendLine(" JH.TEKI_NM1, ")
        strSql.AppendLine(" JH.TEKI_NM2, ")
        strSql.AppendLine(" JH.TUKA_CD, ")
        strSql.AppendLine(" JH.RATE, ")
        strSql.AppendLine(" JH.SHIP_VIA, ")
        strSql.AppendLine(" JH.VESSEL_NAME_TITLE, ")
        strSql.AppendLine(" JH.VESSEL_NAME, ")
        strSql.AppendLine(" JH.MEMO, ")
        strSql.AppendLine(" JH.FILE_PATH, ")
        strSql.AppendLine(" JH.DEN_FL, ")

        strSql.AppendLine(" JH.DEN_GAI_FL, ")

        strSql.AppendLine(" JH.IMPORT_FL, ")
        strSql.AppendLine(" JH.TRK_YMD, ")
        strSql.AppendLine(" JH.MNT_YMD, ")
        strSql.AppendLine(" JH.CHG_YMD, ")
        strSql.AppendLine(" JH.INPMAN, ")

        strSql.AppendLine(" JH.CNTER, ")

        ' Detail columns and joins are added only when details are requested. A header-only read
        ' returns one row per header and has no JB alias, which is why the default ORDER BY drops
        ' JB.LINE_NO in that mode.
        If PI_GetHdOnly = False Then

            strSql.AppendLine(" JB.JMEI_SEQ, ")
            strSql.AppendLine(" JB.LINE_NO, ")
            strSql.AppendLine(" JB.DENKU_CD, ")
            strSql.AppendLine(" JB.SYUKKA_FL, ")
            strSql.AppendLine(" JB.SOUKO_CD, ")
            strSql.AppendLine(" JB.HIN_CD, ")
            strSql.AppendLine(" JB.LOT_RENBAN, ")
            strSql.AppendLine(" JB.LOT_NO, ")
            strSql.AppendLine(" JB.SELL_BY_YMD, ")
            strSql.AppendLine(" JB.HIN_NM1, ")
            strSql.AppendLine(" JB.KIKAKU, ")
            strSql.AppendLine(" JB.HIN_SYU_CD, ")
            strSql.AppendLine(" JB.KAZEI_CD, ")
            strSql.AppendLine(" JB.ZEIRIT, ")
            strSql.AppendLine(" JB.G_TANKA_FL, ")
            strSql.AppendLine(" JB.TANKA_FL, ")
            strSql.AppendLine(" JB.IRI_SUR, ")
            strSql.AppendLine(" JB.CASE_SUR, ")
            strSql.AppendLine(" JB.TANI_JUR, ")
            strSql.AppendLine(" JB.SUR, ")
            strSql.AppendLine(" JB.TANI_NM, ")
            strSql.AppendLine(" JB.JUR, ")
            strSql.AppendLine(" JB.TANKA, ")
            strSql.AppendLine(" JB.KIN, ")
            strSql.AppendLine(" JB.ZEIOFF, ")
            strSql.AppendLine(" JB.ZEI, ")
            strSql.AppendLine(" JB.IKKATUZEI, ")
            strSql.AppendLine(" JB.GENTANKA, ")
            strSql.AppendLine(" JB.GEN_ZEIOFF, ")
            ' Detail columns whose names clash with header columns (NOUKI_YMD, TRK_YMD, MNT_YMD,
            ' CHG_YMD, INPMAN, CNTER) are aliased with a Bd_ prefix, so both survive in the result
            ' table. SetToStructBd reads these aliases.
            strSql.AppendLine(" JB.NOUKI_YMD AS Bd_NOUKI_YMD, ")
            strSql.AppendLine(" JB.GAI_TANKA, ")
            strSql.AppendLine(" JB.GAI_KIN, ")
            strSql.AppendLine(" JB.BIKOU, ")
            strSql.AppendLine(" JB.BIKOU2, ")
            strSql.AppendLine(" JB.SIRSK_CD, ")
            strSql.AppendLine(" JB.HDATA_NO, ")
            strSql.AppendLine(" JB.HTU_NO, ")
            strSql.AppendLine(" JB.CHECK_MK, ")
            strSql.AppendLine(" JB.TRK_YMD AS Bd_TRK_YMD, ")
            strSql.AppendLine(" JB.MNT_YMD AS Bd_MNT_YMD, ")
            strSql.AppendLine(" JB.CHG_YMD AS Bd_CHG_YMD, ")
            strSql.AppendLine(" JB.INPMAN AS Bd_INPMAN, ")

            strSql.AppendLine(" JB.CNTER AS Bd_CNTER, ")

            ' ISNULL defaults stop left-join misses from reaching SetToStructBd as DBNull, which
            ' its CType calls would reject. A missing lookup becomes an empty name and a missing
            ' aggregate becomes 0.
            strSql.AppendLine(" ISNULL(DK.DENKU_RM, '') AS DENKU_RM, ")

            strSql.AppendLine(" ISNULL(SK.SOUKO_RM, '') AS SOUKO_RM, ")
            strSql.AppendLine(" ISNULL(SK.JIGYOU_CD, '') AS Sou_JIGYOU_CD, ")

            strSql.AppendLine(" ISNULL(HS.HIN_SYU_RM, '') AS HIN_SYU_RM, ")
            strSql.AppendLine(" ISNULL(HS.HIN_SYU_BNR, '') AS HIN_SYU_BNR, ")

            strSql.AppendLine(" ISNULL(KH.KAZEI_RM, '') AS KAZEI_RM, ")
            strSql.AppendLine(" ISNULL(SR.SIRSK_RM, '') AS SIRSK_RM, ")

            ' Shipment count and totals for each line come from the D08_G subquery; a line with no
            ' shipment rows gets 0 in all four.
            strSql.AppendLine(" ISNULL(D08_G.SyukkaCnt, 0) AS SyukkaCnt, ")
            strSql.AppendLine(" ISNULL(D08_G.SyukkaSur, 0) AS SyukkaSur, ")
            strSql.AppendLine(" ISNULL(D08_G.SyukkaJur, 0) AS SyukkaJur, ")
            strSql.AppendLine(" ISNULL(D08_G.SyukkaKin, 0) AS SyukkaKin, ")

            strSql.AppendLine(" ISNULL(D22_G.RelayHtuMeiCnt, 0) AS RelayHtuMeiCnt, ")

            strSql.AppendLine(" ISNULL(D32_G.RelaySirMeiCnt, 0) AS RelaySirMeiCnt, ")

            strSql.AppendLine(" ISNULL(D61_G.RelayPrdDenCnt, 0) AS RelayPrdDenCnt, ")

            ' ＬＯＴ番号ロット管理
            strSql.AppendLine(" ISNULL(R33.LOT_IN_YMD, '') AS LOT_IN_YMD, ")


            ' Item-master values are prefixed Hin_ to keep them apart from same-named columns
            ' already selected, such as JIGYOU_CD and the line's TANI_JUR.
            strSql.AppendLine(" ISNULL(HN.JIGYOU_CD, '') AS Hin_JIGYOU_CD, ")
            strSql.AppendLine(" ISNULL(HN.LOT_FL, 0) AS Hin_LOT_FL, ")
            strSql.AppendLine(" ISNULL(HN.KAZEI_URICD, '') AS Hin_KAZEI_URICD, ")
            strSql.AppendLine(" ISNULL(HN.KAZEI_SIRCD, '') AS Hin_KAZEI_SIRCD, ")
            strSql.AppendLine(" ISNULL(HN.HGEN_TNK_NUKI, 0) AS Hin_HGEN_TNK_NUKI, ")
            strSql.AppendLine(" ISNULL(HN.LEAD_TIME, 0) AS Hin_LEAD_TIME, ")
            strSql.AppendLine(" ISNULL(HN.TANI_JUR, 0) AS Hin_TANI_JUR, ")
            strSql.AppendLine(" ISNULL(HN.HIRI_SUR, 0) AS Hin_HIRI_SUR, ")
            strSql.AppendLine(" ISNULL(HN.JUR_TANI_NM, '') AS Hin_JUR_TANI_NM, ")
            ' Missing item rows fall back to the NotNeed and StandardCost enum values, the same
            ' defaults gtypJyuBd.Initialize uses.
            strSql.AppendLine(" ISNULL(HN.ZAIKO_YOUHI, " & FKDef.genmZaikoYouhi.NotNeed & ") AS Hin_ZAIKO_YOUHI, ")
            strSql.AppendLine(" ISNULL(HN.GENKA_HOU, " & FKDef.genmGenkaHou.StandardCost & ") AS Hin_GENKA_HOU, ")
            strSql.AppendLine(" ISNULL(HN.ZAIKO_TNK_NUKI, 0) AS Hin_ZAIKO_TNK_NUKI, ")
            strSql.AppendLine(" ISNULL(HN.ZAIKO_JUR_TNK_NUKI, 0) AS Hin_ZAIKO_JUR_TNK_NUKI, ")

        End If

        ' CNTER_Mit is -1 when the header has no matching estimate, which is the value that makes
        ' Lock_D01_MIT_HD skip its counter comparison.
        strSql.AppendLine(" ISNULL(MH.CNTER, -1) AS CNTER_Mit, ")

        strSql.AppendLine(" ISNULL(TI.TIKU_NM, '') AS TIKU_NM, ")
        strSql.AppendLine(" ISNULL(TK.TOKSK_RM, '') AS TOKSK_RM, ")
        ' Rounding flags default to Down when the customer row is missing, matching the defaults
        ' in gtypJyuHd.Initialize.
        strSql.AppendLine(" ISNULL(TK.KNG_HSU_FL, " & FKDef.genmKngHsuFl.Down & ") AS KNG_HSU_FL, ")
        strSql.AppendLine(" ISNULL(TK.TAX_HSU_FL, " & FKDef.genmTaxHsuFl.Down & ") AS TAX_HSU_FL, ")
        strSql.AppendLine(" ISNULL(TK.CNTER, -1) AS CNTER_Tok, ")

        ' RelayCnt_as_MDATA_NO counts the order headers that point at the same estimate;
        ' SetToStructHd subtracts one to leave out the current order.
        strSql.AppendLine(" ISNULL(D06_G.RelayCnt_as_MDATA_NO, 0) AS RelayCnt_as_MDATA_NO, ")

        strSql.AppendLine(" ISNULL(TN.TAN_RM, '') AS TAN_RM, ")
        strSql.AppendLine(" ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM, ")

        ' M29_TANTO is joined twice under different aliases: TN by TAN_CD gives TAN_RM, and
        ' M29_INP by INPMAN gives INPMAN_RM.
        strSql.AppendLine(" ISNULL(M29_INP.TAN_RM, '') AS INPMAN_RM ")

        strSql.AppendLine("FROM ")

        strSql.AppendLine(" D06_JYU_HD AS JH ")

        ' Every lookup is a LEFT JOIN, so a header is returned even when its estimate or master
        ' rows are missing; the ISNULL defaults above then apply.
        strSql.AppendLine(" LEFT JOIN D01_MIT_HD AS MH ON ")
        strSql.AppendLine("   MH.MDATA_NO = JH.MDATA_NO AND ")
        strSql.AppendLine("   MH.KAISYA_CD  = '" & gstrKaiCd & "' ")

        strSql.AppendLine(" LEFT JOIN M27_TIKU AS TI ON ")
        strSql.AppendLine("   TI.TIKU_CD = JH.TIKU_CD AND ")
        strSql.AppendLine("   TI.KAISYA_CD = '" & gstrKaiCd & "' ")

        strSql.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")
        strSql.AppendLine("   TK.TOKSK_CD = JH.TOKSK_CD AND ")
        strSql.AppendLine("   TK.KAISYA_CD = '" & gstrKaiCd & "' ")

        strSql.AppendLine(" LEFT JOIN ")
        strSql.AppendLine("  (")

        ' Lines starting with --- are SQL comments. AppendLine ends each one with a newline, which
        ' is what keeps the comment from hiding the SELECT that follows.
        strSql.AppendLine()
        strSql.AppendLine("--- 受注ヘッダ_集計 ")
        strSql.AppendLine("SELECT ")
        strSql.AppendLine(" D06.MDATA_NO, ")
        strSql.AppendLine(" COUNT(D06.JDATA_NO) AS RelayCnt_as_MDATA_NO ")
        strSql.AppendLine("FROM ")
        strSql.AppendLine(" D06_JYU_HD AS D06 ")
        strSql.AppendLine("WHERE ")
        ' Headers with MDATA_NO 0 are left out, so they never form a group; this is why
        ' SetToStructHd applies the minus one only for a nonzero MDATA_NO. The count spans every
        ' header of the company, not only those matched by strWhere.
        strSql.AppendLine(" D06.MDATA_NO <> 0 AND ")
        strSql.AppendLine(" D06.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSql.AppendLine("GROUP BY ")
        strSql.AppendLine(" D06.MDATA_NO ")
        strSql.AppendLine()

        strSql.AppendLine("  ) AS D06_G ON ")
        strSql.AppendLine("   D06_G.MDATA_NO = JH.MDATA_NO ")

        strSql.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ")
        strSql.AppendLine("   TN.TAN_CD = JH.TAN_CD AND ")
        strSql.AppendLine("   TN.KAISYA_CD = '" & gstrKaiCd & "' ")

        strSql.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ")
        strSql.AppendLine("   JG.JIGYOU_CD = JH.JIGYOU_CD AND ")
        strSql.AppendLine("   JG.KAISYA_CD = '" & gstrKaiCd & "' ")

        strSql.AppendLine(" LEFT JOIN M29_TANTO AS M29_INP ON ")
        strSql.AppendLine("   M29_INP.TAN_CD = JH.INPMAN AND ")
        strSql.AppendLine("   M29_INP.KAISYA_CD = '" & gstrKaiCd & "' ")

        If PI_GetHdOnly = False Then

            ' Each header joins to all of its detail lines, giving one row per line, or one row
            ' with NULL detail columns when it has none.
            strSql.AppendLine(" LEFT JOIN D07_JYU_BD AS JB ON ")
            strSql.AppendLine("   JB.JDATA_NO = JH.JDATA_NO AND ")
            strSql.AppendLine("   JB.KAISYA_CD = '" & gstrKaiCd & "' ")

            strSql.AppendLine(" LEFT JOIN C06_DENKU AS DK ON ")
            strSql.AppendLine("   DK.DENKU_CD = JB.DENKU_CD AND ")
            strSql.AppendLine("   DK.KAISYA_CD = '" & gstrKaiCd & "' ")

            strSql.AppendLine(" LEFT JOIN M50_SOUKO AS SK ON ")
            strSql.AppendLine("   SK.SOUKO_CD = JB.SOUKO_CD AND ")
            strSql.AppendLine("   SK.KAISYA_CD = '" & gstrKaiCd & "' ")

            strSql.AppendLine(" LEFT JOIN M62_HIN_SYU AS HS ON ")
            strSql.AppendLine("   HS.HIN_SYU_CD = JB.HIN_SYU_CD AND ")
            strSql.AppendLine("   HS.KAISYA_CD = '" & gstrKaiCd & "' ")

            strSql.AppendLine(" LEFT JOIN M42_SIRSK AS SR ON ")
            strSql.AppendLine("   SR.SIRSK_CD = JB.SIRSK_CD AND ")
            strSql.AppendLine("   SR.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' The tax-category lookup joins on KAZEI_CD alone, without the company-code condition
            ' the other master joins carry.
            strSql.AppendLine(" LEFT JOIN M01_KAZEI_HD AS KH ON ")
            strSql.AppendLine("  (JB.KAZEI_CD = KH.KAZEI) ")

            strSql.AppendLine(" LEFT JOIN ")
            strSql.AppendLine("  (")

            strSql.AppendLine()
            strSql.AppendLine("--- 受注出荷履歴_集計 ")
            ' Aggregates shipments per order line. Grouping by company, data number and JMEI_SEQ
            ' gives one row per line, and COUNT of SYUKKA_NO is 0 for a line with no shipments
            ' because the LEFT JOIN leaves that column NULL.
            strSql.AppendLine("SELECT ")
            strSql.AppendLine(" JB.KAISYA_CD, JB.JDATA_NO, JB.JMEI_SEQ, ")
            strSql.AppendLine(" COUNT(D08.SYUKKA_NO) AS SyukkaCnt, ")
            strSql.AppendLine(" SUM(D08.URI_SUR) AS SyukkaSur, ")
            strSql.AppendLine(" SUM(D08.URI_JUR) AS SyukkaJur, ")
            strSql.AppendLine(" SUM(D08.URI_KIN) AS SyukkaKin ")
            strSql.AppendLine("FROM ")
            strSql.AppendLine(" D06_JYU_HD AS JH ")

            strSql.AppendLine(" LEFT JOIN D07_JYU_BD AS JB ON ")
            strSql.AppendLine("   JB.JDATA_NO = JH.JDATA_NO AND ")
            strSql.AppendLine("   JB.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSql.AppendLine(" LEFT JOIN D08_JYU_SYUKKA AS D08 ON ")
            strSql.AppendLine("   D08.JDATA_NO = JB.JDATA_NO AND ")
            strSql.AppendLine("   D08.JMEI_SEQ = JB.JMEI_SEQ AND ")
            strSql.AppendLine("   D08.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSql.AppendLine("WHERE ")
            ' The same WHERE fragment limits the aggregate to the headers being read, so the
            ' subquery does not total every order of the company.
            strSql.AppendLine(strWhere)
            strSql.AppendLine("GROUP BY ")
            strSql.AppendLine(" JB.KAISYA_CD, JB.JDATA_NO, JB.JMEI_SEQ ")


            strSql.AppendLine()

            ' The aggregate joins back to the matching detail line on data number and JMEI_SEQ.
            strSql.AppendLine("  ) AS D08_G ON ")
            strSql.AppendLine("   D08_G.JDATA_NO = JB.JDATA_NO AND ")
            strSql.AppendLine("   D08_G.JMEI_SEQ = JB.JMEI_SEQ  ")


            strSql.AppendLine(" LEFT JOIN ")
            strSql.AppendLine("  (")

            strSql.AppendLine()
            strSql.AppendLine("--- 発注ボディ_集計 ")
            ' Counts the D22_HTU_BD lines linked to each order line; the outer ISNULL turns a
            ' missing group into 0.
            strSql.AppendLine("SELECT ")
            strSql.AppendLine(" JB.KAISYA_CD, JB.JDATA_NO, JB.JMEI_SEQ, ")
            strSql.AppendLine(" COUNT(HB.HMEI_SEQ) AS RelayHtuMeiCnt ")
            strSql.AppendLine("FROM ")
            strSql.AppendLine(" D06_JYU_HD AS JH ")

            strSql.AppendLine(" LEFT JOIN D07_JYU_BD AS JB ON ")
            strSql.AppendLine("   JB.JDATA_NO = JH.JDATA_NO AND ")
            strSql.AppendLine("   JB.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSql.AppendLine(" LEFT JOIN D22_HTU_BD AS HB ON ")
            strSql.AppendLine("   HB.JDATA_NO = JB.JDATA_NO AND ")
            strSql.AppendLine("   HB.JMEI_SEQ = JB.JMEI_SEQ AND ")
            strSql.AppendLine("   HB.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSql.AppendLine("WHERE ")
            strSql.AppendLine(strWhere)
            strSql.AppendLine("GROUP BY ")
            strSql.AppendLine(" JB.KAISYA_CD, JB.JDATA_NO, JB.JMEI_SEQ ")
            strSql.AppendLine()

            strSql.AppendLine("  ) AS D22_G ON ")
            strSql.AppendLine("   D22_G.JDATA_NO = JB.JDATA_NO AND ")
            strSql.AppendLine("   D22_G.JMEI_SEQ = JB.JMEI_SEQ  ")

            strSql.AppendLine(" LEFT JOIN ")
            strSql.AppendLine("  (")

            strSql.AppendLine()
            strSql.AppendLine("--- 仕入ボディ_集計 ")
            ' Counts the D32_SIR_BD lines linked to each order line, using the same grouping and
            ' filter as the shipment aggregate.
            strSql.AppendLine("SELECT ")
            strSql.AppendLine(" JB.KAISYA_CD, JB.JDATA_NO, JB.JMEI_SEQ, ")
            strSql.AppendLine(" COUNT(SB.MEI_SEQ) AS RelaySirMeiCnt ")
            strSql.AppendLine("FROM ")
            strSql.AppendLine(" D06_JYU_HD AS JH ")

            strSql.AppendLine(" LEFT JOIN D07_JYU_BD AS JB ON ")
            strSql.AppendLine("   JB.JDATA_NO = JH.JDATA_NO AND ")
            strSql.AppendLine("   JB.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSql.AppendLine(" LEFT JOIN D32_SIR_BD AS SB ON ")
            strSql.AppendLine("   SB.JDATA_NO = JB.JDATA_NO AND ")
            strSql.AppendLine("   SB.JMEI_SEQ = JB.JMEI_SEQ AND ")
            strSql.AppendLine("   SB.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSql.AppendLine("WHERE ")
            strSql.AppendLine(strWhere)
            strSql.AppendLine("GROUP BY ")
            strSql.AppendLine(" JB.KAISYA_CD, JB.JDATA_NO, JB.JMEI_SEQ ")


            strSql.AppendLine()

            strSql.AppendLine("  ) AS D32_G ON ")
            strSql.AppendLine("   D32_G.JDATA_NO = JB.JDATA_NO AND ")
            strSql.AppendLine("   D32_G.JMEI_SEQ = JB.JMEI_SEQ ")


            strSql.AppendLine(" LEFT JOIN ")
            strSql.AppendLine("  (")

            strSql.AppendLine()
            strSql.AppendLine("--- 生産ヘッダ_集計 ")
            ' Counts the D61_PRD_HD rows linked to each order line, again grouped per line and
            ' limited by strWhere.
            strSql.AppendLine("SELECT ")
            strSql.AppendLine(" JB.KAISYA_CD, JB.JDATA_NO, JB.JMEI_SEQ, ")
            strSql.AppendLine(" COUNT(PH.DATA_NO) AS RelayPrdDenCnt ")
            strSql.AppendLine("FROM ")
            strSql.AppendLine(" D06_JYU_HD AS JH ")

            strSql.AppendLine(" LEFT JOIN D07_JYU_BD AS JB ON ")
            strSql.AppendLine("   JB.JDATA_NO = JH.JDATA_NO AND ")
            strSql.AppendLine("   JB.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSql.AppendLine(" LEFT JOIN D61_PRD_HD AS PH ON ")
            strSql.AppendLine("   PH.JDATA_NO = JB.JDATA_NO AND ")
            strSql.AppendLine("   PH.JMEI_SEQ = JB.JMEI_SEQ AND ")
            strSql.AppendLine("   PH.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSql.AppendLine("WHERE ")
            strSql.AppendLine(strWhere)
            strSql.AppendLine("GROUP BY ")
            strSql.AppendLine(" JB.KAISYA_CD, JB.JDATA_NO, JB.JMEI_SEQ ")


            strSql.AppendLine()

            strSql.AppendLine("  ) AS D61_G ON ")
            strSql.AppendLine("   D61_G.JDATA_NO = JB.JDATA_NO AND ")
            strSql.AppendLine("   D61_G.JMEI_SEQ = JB.JMEI_SEQ ")

            ' ＬＯＴ番号ロット管理
            strSql.AppendLine("--- LOT管理テーブル  ")
            ' Lot data is joined by LOT_RENBAN; a line whose lot has no R33_LOT row gets an empty
            ' LOT_IN_YMD.
            strSql.AppendLine(" LEFT JOIN R33_LOT AS R33 ON ")
            strSql.AppendLine(" R33.LOT_RENBAN = JB.LOT_RENBAN AND ")
            strSql.AppendLine(" R33.KAISYA_CD ='" & gstrKaiCd & "' ")

            ' The item master, joined by HIN_CD, supplies the Hin_ columns selected above.
            strSql.AppendLine(" LEFT JOIN M52_HIN AS HN ON ")
            strSql.AppendLine("   HN.HIN_CD = JB.HIN_CD AND ")
            strSql.AppendLine("   HN.KAISYA_CD = '" & gstrKaiCd & "' ")

        End If

        ' The outer query is filtered by the same fragment used inside the subqueries.
        strSql.AppendLine("WHERE ")
        strSql.AppendLine(strWhere)

        strSql.AppendLine("ORDER BY ")
        With m_Joken
            ' Without OrderBy, rows are sorted by data number and then by line number.
            ' GetDenpyoLst depends on the data-number order to group rows, and both readers add
            ' lines in this order.
            If .OrderBy = "" Then
                strSql.AppendLine(" JH.JDATA_NO ASC ")
                If PI_GetHdOnly = False Then
                    strSql.AppendLine(" , JB.LINE_NO ASC ")
                End If
            Else
                ' A caller's OrderBy is inserted as given and replaces both default keys. It must
                ' refer to columns through the JH or JB aliases, or through the selected column
                ' aliases.
                strSql.AppendLine(" " & .OrderBy & " ")
            End If
        End With

        '------------------------------------------
        'SQLを返す
        '------------------------------------------
        MakeSqlRead = strSql.ToString

    End Function

    '----------------------------------------------------------------------------------
    '
    '  DataRow の各項目を、構造体(ヘッダー)のメンバーに設定します。
    '
    '----------------------------------------------------------------------------------
    Private Sub SetToStructHd(ByRef PI_dr As DataRow, ByRef PO_Struct As gtypJyuHd)

        ' Initialize runs first, so fields not taken from the row, such as KousinSiji and
        ' Max_JMEI_SEQ, start from their defaults, and Bd becomes a new empty list. GetDenpyoLst
        ' relies on that new list to keep documents apart.
        PO_Struct.Initialize()
        ' String columns are trimmed, so a nine-character padded JYU_NO reads back as, for
        ' example, '123'. A DBNull in any of these columns makes CType throw, and the calling
        ' reader's Catch reports it.
        PO_Struct.KAISYA_CD = CType(PI_dr("KAISYA_CD"), String).Trim
        PO_Struct.JDATA_NO = CType(PI_dr("JDATA_NO"), Integer)
        PO_Struct.JYU_NO = CType(PI_dr("JYU_NO"), String).Trim
        PO_Struct.MDATA_NO = CType(PI_dr("MDATA_NO"), Integer)
        PO_Struct.MIT_NO = CType(PI_dr("MIT_NO"), String).Trim
        PO_Struct.SETL_YMD = CType(PI_dr("SETL_YMD"), String).Trim
        PO_Struct.DEN_YMD = CType(PI_dr("DEN_YMD"), String).Trim
        PO_Struct.NOUKI_YMD = CType(PI_dr("NOUKI_YMD"), String).Trim
        PO_Struct.TIKU_CD = CType(PI_dr("TIKU_CD"), String).Trim
        PO_Struct.TOKSK_TNO = CType(PI_dr("TOKSK_TNO"), String).Trim
        PO_Struct.TOKSK_CD = CType(PI_dr("TOKSK_CD"), String).Trim
        PO_Struct.TOKSK_NM1 = CType(PI_dr("TOKSK_NM1"), String).Trim
        PO_Struct.TOKSK_NM2 = CType(PI_dr("TOKSK_NM2"), String).Trim
        PO_Struct.GOTANTOU = CType(PI_dr("GOTANTOU"), String).Trim
        ' Numeric flag columns are cast straight to their FKDef enum types.
        PO_Struct.GENKAKE_FL = CType(PI_dr("GENKAKE_FL"), genmGenKakeFl)
        PO_Struct.TAX_PROC_FL = CType(PI_dr("TAX_PROC_FL"), genmTaxProcFl)
        PO_Struct.TAN_CD = CType(PI_dr("TAN_CD"), String).Trim
        PO_Struct.BUKA_CD = CType(PI_dr("BUKA_CD"), String).Trim
        PO_Struct.JIGYOU_CD = CType(PI_dr("JIGYOU_CD"), String).Trim
        PO_Struct.KENMEI = CType(PI_dr("KENMEI"), String).Trim
        PO_Struct.NOUNYU_CD = CType(PI_dr("NOUNYU_CD"), String).Trim
        PO_Struct.NOUNYU_NM1 = CType(PI_dr("NOUNYU_NM1"), String).Trim
        PO_Struct.NOUNYU_NM2 = CType(PI_dr("NOUNYU_NM2"), String).Trim
        PO_Struct.POST_NO = CType(PI_dr("POST_NO"), String).Trim
        PO_Struct.ADR1 = CType(PI_dr("ADR1"), String).Trim
        PO_Struct.ADR2 = CType(PI_dr("ADR2"), String).Trim
        PO_Struct.ADR3 = CType(PI_dr("ADR3"), String).Trim
        PO_Struct.ADR4 = CType(PI_dr("ADR4"), String).Trim
        PO_Struct.TELNO = CType(PI_dr("TELNO"), String).Trim
        PO_Struct.FAXNO = CType(PI_dr("FAXNO"), String).Trim
        PO_Struct.NOUNYU_GOTANTOU = CType(PI_dr("NOUNYU_GOTANTOU"), String).Trim
        PO_Struct.TEKI_CD = CType(PI_dr("TEKI_CD"), String).Trim
        PO_Struct.TEKI_NM1 = CType(PI_dr("TEKI_NM1"), String).Trim
        PO_Struct.TEKI_NM2 = CType(PI_dr("TEKI_NM2"), String).Trim
        PO_Struct.TUKA_CD = CType(PI_dr("TUKA_CD"), String).Trim
        PO_Struct.RATE = CType(PI_dr("RATE"), Decimal)
        PO_Struct.SHIP_VIA = CType(PI_dr("SHIP_VIA"), String).Trim
        PO_Struct.VESSEL_NAME_TITLE = CType(PI_dr("VESSEL_NAME_TITLE"), String).Trim
        PO_Struct.VESSEL_NAME = CType(PI_dr("VESSEL_NAME"), String).Trim
        PO_Struct.MEMO = CType(PI_dr("MEMO"), String).Trim
        PO_Struct.FILE_PATH = CType(PI_dr("FILE_PATH"), String).Trim
        PO_Struct.DEN_FL = CType(PI_dr("DEN_FL"), Integer)

        PO_Struct.DEN_GAI_FL = CType(PI_dr("DEN_GAI_FL"), Integer)

        PO_Struct.IMPORT_FL = CType(PI_dr("IMPORT_FL"), Integer)

        ' Timestamps become 'yyyy/MM/dd HH:mm:ss' text using the invariant culture, so the
        ' separators do not depend on the machine's regional settings.
        PO_Struct.TRK_YMD = CType(PI_dr("TRK_YMD"), Date).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_Struct.MNT_YMD = CType(PI_dr("MNT_YMD"), Date).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_Struct.CHG_YMD = CType(PI_dr("CHG_YMD"), Date).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_Struct.INPMAN = CType(PI_dr("INPMAN"), String).Trim
        ' CNTER is kept so Lock_D06_JYU_HD can later compare it with the stored value. CNTER_Mit
        ' is passed to Lock_D01_MIT_HD in the same way, and CNTER_Tok is read alongside them; each
        ' is -1 when the join found nothing.
        PO_Struct.CNTER = CType(PI_dr("CNTER"), Integer)
        PO_Struct.CNTER_Mit = CType(PI_dr("CNTER_Mit"), Integer)
        PO_Struct.KNG_HSU_FL = CType(PI_dr("KNG_HSU_FL"), genmKngHsuFl)
        PO_Struct.TAX_HSU_FL = CType(PI_dr("TAX_HSU_FL"), genmTaxHsuFl)
        PO_Struct.CNTER_Tok = CType(PI_dr("CNTER_Tok"), Integer)

        ' The count includes this order, so one is subtracted: if three orders share estimate 10,
        ' each gets 2. For MDATA_NO 0 the subquery has no group and yields 0, so the subtraction
        ' is skipped and the field keeps Initialize's 0 instead of becoming -1.
        If PO_Struct.MDATA_NO <> 0 Then
            PO_Struct.OtherRelayCnt_as_MDATA_NO = CType(PI_dr("RelayCnt_as_MDATA_NO"), Integer) - 1
        End If

        PO_Struct.TIKU_NM = CType(PI_dr("TIKU_NM"), String).Trim
        PO_Struct.TOKSK_RM = CType(PI_dr("TOKSK_RM"), String).Trim

        PO_Struct.TAN_RM = CType(PI_dr("TAN_RM"), String).Trim
        PO_Struct.JIGYOU_RM = CType(PI_dr("JIGYOU_RM"), String).Trim
        PO_Struct.INPMAN_RM = CType(PI_dr("INPMAN_RM"), String).Trim

    End Sub

    '----------------------------------------------------------------------------------
    '
    '  DataRow の各項目を、構造体(ボディー)のメンバーに設定します。
    '
    '----------------------------------------------------------------------------------
    Private Function SetToStructBd(ByRef PI_dr As DataRow,
                                   ByRef PO_Struct As gtypJyuHd,
                                   ByRef PO_ErrMsg As String) As Integer

        Const THIS_METHOD_NAME As String = "SetToStructBd"

        ' Starts as C_ERROR. The NULL-sequence skip and the normal path both return 0.
        SetToStructBd = Com01Def.C_ERROR

        ' stcBdWork is a Structure, so the Add at the end stores a copy of it; any later change to
        ' stcBdWork would not reach the list.
        Dim stcBdWork As New gtypJyuBd

        Try

            PO_ErrMsg = ""

            ' A NULL JMEI_SEQ comes from a header with no lines under the LEFT JOIN; it counts as
            ' success and adds nothing. In header-only mode the JMEI_SEQ column does not exist, so
            ' this method must not be called then, and both readers skip it in that mode.
            If IsDBNull(PI_dr("JMEI_SEQ")) Then Return 0

            stcBdWork.Initialize()

            stcBdWork.JMEI_SEQ = CType(PI_dr("JMEI_SEQ"), Integer)
            stcBdWork.LINE_NO = CType(PI_dr("LINE_NO"), Integer)
            ' Codes are trimmed, but HIN_NM1, KIKAKU, G_TANKA_FL, TANKA_FL, BIKOU, BIKOU2,
            ' LOT_IN_YMD and Hin_JUR_TANI_NM are kept exactly as stored, including any trailing
            ' spaces.
            stcBdWork.DENKU_CD = CType(PI_dr("DENKU_CD"), String).Trim
            stcBdWork.SYUKKA_FL = CType(PI_dr("SYUKKA_FL"), genmSyukkaFl)
            stcBdWork.SOUKO_CD = CType(PI_dr("SOUKO_CD"), String).Trim
            stcBdWork.HIN_CD = CType(PI_dr("HIN_CD"), String).Trim
            stcBdWork.LOT_RENBAN = CType(PI_dr("LOT_RENBAN"), Integer)
            stcBdWork.LOT_NO = CType(PI_dr("LOT_NO"), String).Trim
            stcBdWork.SELL_BY_YMD = CType(PI_dr("SELL_BY_YMD"), String).Trim
            stcBdWork.HIN_NM1 = CType(PI_dr("HIN_NM1"), String)
            stcBdWork.KIKAKU = CType(PI_dr("KIKAKU"), String)
            stcBdWork.HIN_SYU_CD = CType(PI_dr("HIN_SYU_CD"), String).Trim
            stcBdWork.KAZEI_CD = CType(PI_dr("KAZEI_CD"), String).Trim
            stcBdWork.ZEIRIT = CType(PI_dr("ZEIRIT"), Integer)
            stcBdWork.G_TANKA_FL = CType(PI_dr("G_TANKA_FL"), String)
            stcBdWork.TANKA_FL = CType(PI_dr("TANKA_FL"), String)
            stcBdWork.IRI_SUR = CType(PI_dr("IRI_SUR"), Decimal)
            stcBdWork.CASE_SUR = CType(PI_dr("CASE_SUR"), Decimal)
            stcBdWork.TANI_JUR = CType(PI_dr("TANI_JUR"), Decimal)
            stcBdWork.SUR = CType(PI_dr("SUR"), Decimal)
            stcBdWork.TANI_NM = CType(PI_dr("TANI_NM"), String).Trim
            stcBdWork.JUR = CType(PI_dr("JUR"), Decimal)
            stcBdWork.TANKA = CType(PI_dr("TANKA"), Decimal)
            stcBdWork.KIN = CType(PI_dr("KIN"), Decimal)
            stcBdWork.ZEIOFF = CType(PI_dr("ZEIOFF"), Decimal)
            stcBdWork.ZEI = CType(PI_dr("ZEI"), Decimal)
            stcBdWork.IKKATUZEI = CType(PI_dr("IKKATUZEI"), Decimal)
            stcBdWork.GENTANKA = CType(PI_dr("GENTANKA"), Decimal)

            stcBdWork.GEN_ZEIOFF = CType(PI_dr("GEN_ZEIOFF"), Decimal)

            ' Name clashes with header columns are resolved by the Bd_ aliases from MakeSqlRead;
            ' the names read here must stay in step with that SELECT list.
            stcBdWork.NOUKI_YMD = CType(PI_dr("Bd_NOUKI_YMD"), String).Trim
            stcBdWork.GAI_TANKA = CType(PI_dr("GAI_TANKA"), Decimal)
            stcBdWork.GAI_KIN = CType(PI_dr("GAI_KIN"), Decimal)
            stcBdWork.BIKOU = CType(PI_dr("BIKOU"), String)
            stcBdWork.BIKOU2 = CType(PI_dr("BIKOU2"), String)
            stcBdWork.SIRSK_CD = CType(PI_dr("SIRSK_CD"), String).Trim
            stcBdWork.SIRSK_RM = CType(PI_dr("SIRSK_RM"), String).Trim
            stcBdWork.HDATA_NO = CType(PI_dr("HDATA_NO"), Integer)
            stcBdWork.HTU_NO = CType(PI_dr("HTU_NO"), String).Trim
            stcBdWork.CHECK_MK = CType(PI_dr("CHECK_MK"), Integer)

            ' Line timestamps use the same invariant 'yyyy/MM/dd HH:mm:ss' format as the header.
            stcBdWork.TRK_YMD = CType(PI_dr("Bd_TRK_YMD"), Date).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            stcBdWork.MNT_YMD = CType(PI_dr("Bd_MNT_YMD"), Date).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            stcBdWork.CHG_YMD = CType(PI_dr("Bd_CHG_YMD"), Date).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)

            stcBdWork.INPMAN = CType(PI_dr("Bd_INPMAN"), String).Trim
            stcBdWork.CNTER = CType(PI_dr("Bd_CNTER"), Integer)

            stcBdWork.LOT_IN_YMD = CType(PI_dr("LOT_IN_YMD"), String)
            ' Lines read from the database never ask for an estimate-line update. Only a caller
            ' that sets this to a positive MMEI_SEQ makes the insert paths call Update_D02_MIT_BD.
            stcBdWork.MMEI_SEQ_for_JyuSumiFlUpd = 0

            stcBdWork.DENKU_RM = CType(PI_dr("DENKU_RM"), String).Trim
            stcBdWork.SOUKO_RM = CType(PI_dr("SOUKO_RM"), String).Trim
            stcBdWork.Sou_JIGYOU_CD = CType(PI_dr("Sou_JIGYOU_CD"), String).Trim
            stcBdWork.HIN_SYU_RM = CType(PI_dr("HIN_SYU_RM"), String).Trim
            stcBdWork.HIN_SYU_BNR = CType(PI_dr("HIN_SYU_BNR"), genmHinSyuBnr)
            stcBdWork.KAZEI_RM = CType(PI_dr("KAZEI_RM"), String).Trim
            ' Shipment totals and relay counts come from the aggregate subqueries and are 0 when
            ' nothing is linked to the line.
            stcBdWork.SyukkaCnt = CType(PI_dr("SyukkaCnt"), Integer)
            stcBdWork.SyukkaSur = CType(PI_dr("SyukkaSur"), Decimal)
            stcBdWork.SyukkaJur = CType(PI_dr("SyukkaJur"), Decimal)
            stcBdWork.SyukkaKin = CType(PI_dr("SyukkaKin"), Decimal)
            stcBdWork.RelayHtuMeiCnt = CType(PI_dr("RelayHtuMeiCnt"), Integer)

            stcBdWork.RelaySirMeiCnt = CType(PI_dr("RelaySirMeiCnt"), Integer)

            stcBdWork.RelayPrdDenCnt = CType(PI_dr("RelayPrdDenCnt"), Integer)

            stcBdWork.Hin_JIGYOU_CD = CType(PI_dr("Hin_JIGYOU_CD"), String).Trim
            stcBdWork.Hin_LOT_FL = CType(PI_dr("Hin_LOT_FL"), genmLotFl)
            stcBdWork.Hin_KAZEI_URICD = CType(PI_dr("Hin_KAZEI_URICD"), String).Trim
            stcBdWork.Hin_KAZEI_SIRCD = CType(PI_dr("Hin_KAZEI_SIRCD"), String).Trim
            stcBdWork.Hin_HGEN_TNK_NUKI = CType(PI_dr("Hin_HGEN_TNK_NUKI"), Decimal)
            stcBdWork.Hin_LEAD_TIME = CType(PI_dr("Hin_LEAD_TIME"), Integer)
            stcBdWork.Hin_TANI_JUR = CType(PI_dr("Hin_TANI_JUR"), Decimal)
            stcBdWork.Hin_HIRI_SUR = CType(PI_dr("Hin_HIRI_SUR"), Decimal)
            stcBdWork.Hin_JUR_TANI_NM = CType(PI_dr("Hin_JUR_TANI_NM"), String)
            stcBdWork.Hin_ZAIKO_YOUHI = CType(PI_dr("Hin_ZAIKO_YOUHI"), genmZaikoYouhi)
            stcBdWork.Hin_GENKA_HOU = CType(PI_dr("Hin_GENKA_HOU"), genmGenkaHou)
            stcBdWork.Hin_ZAIKO_TNK_NUKI = CType(PI_dr("Hin_ZAIKO_TNK_NUKI"), Decimal)
            stcBdWork.Hin_ZAIKO_JUR_TNK_NUKI = CType(PI_dr("Hin_ZAIKO_JUR_TNK_NUKI"), Decimal)

            ' Max_JMEI_SEQ keeps the highest line sequence seen so far; lines read with JMEI_SEQ
            ' 1, 4 and 2 leave it at 4.
            If PO_Struct.Max_JMEI_SEQ < stcBdWork.JMEI_SEQ Then
                PO_Struct.Max_JMEI_SEQ = stcBdWork.JMEI_SEQ
            End If

            ' Bd must already be a list, which the Initialize call in SetToStructHd guarantees.
            PO_Struct.Bd.Add(stcBdWork)

            SetToStructBd = 0

        Catch EX As Exception
            '------------------------------------
            '例外が発生した時の処理
            '------------------------------------

            With New System.Diagnostics.StackTrace().GetFrame(0)

                PO_ErrMsg = EX.Message &
                            vbNewLine &
                            vbNewLine &
                            .GetMethod().ReflectedType.ToString &
                            vbNewLine &
                            .GetMethod().Name()

            End With

        End Try

    End Function

    '----------------------------------------------------------------------------------
    '
    ' 受注データのまとめて登録
    '
    '----------------------------------------------------------------------------------
    Public Function WriteFromList(ByRef PI_HdList As List(Of gtypJyuHd),
                                  ByVal PI_MntYmd As String,
                                  ByVal PI_CanCommit As Boolean,
                                  ByRef PO_ErrMsg As String,
                                  ByRef PO_SaiWrnMsg As String) As Integer

        Const THIS_METHOD_NAME As String = "WriteFromList"

        ' Starts as C_ERROR; only completing every record sets C_NORMAL.
        WriteFromList = Com01Def.C_ERROR

        Dim intRv As Integer

        ' bytTran is true only while a transaction this method opened is still uncommitted. The
        ' Finally block rolls back whenever it is still true, whatever the exit path.
        Dim bytTran As Boolean = False

        Try

            PO_ErrMsg = ""

            '------------------------------------------------------
            ' リストがNothingならば、何もせず終了
            '------------------------------------------------------
            If PI_HdList Is Nothing Then
                ' A Nothing list succeeds without any database work or transaction, as does an
                ' empty list below.
                WriteFromList = 0
                Exit Function
            End If

            '------------------------------------------------------
            ' リストが０行ならば、何もせず終了
            '------------------------------------------------------
            If PI_HdList.Count = 0 Then
                WriteFromList = 0
                Exit Function
            End If


            '------------------------------------------------------
            ' トランザクション開始
            '------------------------------------------------------
            If PI_CanCommit Then

                ' With PI_CanCommit false, the caller owns the transaction, and this method
                ' neither commits nor rolls back.
                If m_Com01.BeginTrans <> Com01Def.Com01Err.OK Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function
                Else
                    bytTran = True
                End If

            End If

            With PI_HdList

                For intIdx As Integer = 0 To .Count - 1

                    ' Records marked Skip match no case and are left untouched.
                    Select Case .Item(intIdx).KousinSiji
                        Case enmKouSiji.Add

                            ' Each record is written with PI_CanCommit false, so all records share
                            ' this method's transaction. PO_DenNoMsg receives an empty literal
                            ' whose result is discarded. Each insert clears PO_SaiWrnMsg, so after
                            ' the loop it holds only the last insert's warning.
                            intRv = InsertOneDenpyo(.Item(intIdx), PI_MntYmd, False, PO_ErrMsg, "", PO_SaiWrnMsg)

                            ' Any insert result other than C_NORMAL, including -100 or -150, ends
                            ' the loop with C_ERROR as the return value.
                            If intRv <> C_NORMAL Then
                                Exit Function
                            End If

                        Case enmKouSiji.Upd

                            intRv = UpdateOneDenpyo(.Item(intIdx), PI_MntYmd, False, PO_ErrMsg)

                            Select Case intRv

                                ' Lock conflicts are passed through as -150 or -100 so the caller
                                ' can tell them from other failures. When this method opened the
                                ' transaction, the Finally block rolls back what earlier records
                                ' wrote.
                                Case -150, -100
                                    '----------------------------
                                    ' ロックエラー
                                    ' 他端末および自端末で
                                    ' 同じデータを更新している時
                                    ' あるいは、すでに更新・削除
                                    ' されていた時
                                    '----------------------------
                                    WriteFromList = intRv
                                    Exit Function

                                Case C_NORMAL
                                    '----------------------------
                                    ' 正常
                                    '----------------------------

                                Case Else

                                    ' Other update failures return C_ERROR with the message
                                    ' UpdateOneDenpyo left in PO_ErrMsg.
                                    Exit Function

                            End Select

                        Case enmKouSiji.Del

                            ' Deletes are handled exactly like updates: lock conflicts pass
                            ' through, and other failures return C_ERROR.
                            intRv = DeleteOneDenpyo(.Item(intIdx), PI_MntYmd, False, PO_ErrMsg)

                            Select Case intRv

                                Case -150, -100
                                    '----------------------------
                                    ' ロックエラー
                                    ' 他端末および自端末で
                                    ' 同じデータを更新している時
                                    ' あるいは、すでに更新・削除
                                    ' されていた時
                                    '----------------------------
                                    WriteFromList = intRv
                                    Exit Function

                                Case C_NORMAL
                                    '----------------------------
                                    ' 正常
                                    '----------------------------

                                Case Else

                                    Exit Function

                            End Select

                    End Select

                Next

            End With

            '------------------------------------------------------
            ' トランザクション終了
            '------------------------------------------------------
            If PI_CanCommit Then
                ' bytTran is cleared after Commit so the Finally block does not roll back the
                ' committed work.
                m_Com01.Commit()
                bytTran = False
            End If

            WriteFromList = C_NORMAL

            Exit Function

        Catch EX As Exception
            '------------------------------------
            '例外が発生した時の処理
            '------------------------------------

            With New System.Diagnostics.StackTrace().GetFrame(0)

                PO_ErrMsg = EX.Message &
                            vbNewLine &
                            vbNewLine &
                            .GetMethod().ReflectedType.ToString &
                            vbNewLine &
                            .GetMethod().Name()

            End With

        Finally
            '------------------------------------
            '終了処理
            '------------------------------------

            If PI_CanCommit = True Then
                If bytTran = True Then
                    ' Reached after any early exit or exception that follows BeginTrans, so a
                    ' failure part-way through the list undoes every record written before it.
                    m_Com01.RollBack()
                    bytTran = False
                End If
            End If

        End Try

    End Function

    '----------------------------------------------------------------------------------
    '
    ' 受注データの追加
    '
    '----------------------------------------------------------------------------------
    Public Function InsertOneDenpyo(ByRef PI_HdStruct As gtypJyuHd,
                                    ByVal PI_MntYmd As String,
                                    ByVal PI_CanCommit As Boolean,
                                    ByRef PO_ErrMsg As String,
                                    ByRef PO_DenNoMsg As String,
                                    ByRef PO_SaiWrnMsg As String) As Integer

        Const THIS_METHOD_NAME As String = "InsertOneDenpyo"

        InsertOneDenpyo = Com01Def.C_ERROR

        ' Receives the numbering result: the new data number, document number, numbering method
        ' and range bounds used for the warning below.
        Dim stcSaiban As New FK01.typSaiban
        Dim intRv As Integer

        Dim bytTran As Boolean = False

        Try

            PO_ErrMsg = ""
            ' The warning is cleared first, so it is non-empty only when this insert produced one.
            PO_SaiWrnMsg = ""

            '------------------------------------------------------
            ' トランザクション開始
            '------------------------------------------------------
            If PI_CanCommit Then

                If m_Com01.BeginTrans <> Com01Def.Com01Err.OK Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function
                Else
                    bytTran = True
                End If

            End If

            '------------------------------------------------------
            ' 伝票採番
            ' 受注はヘッダだけに採番する
            '------------------------------------------------------
            intRv = FK01.FK01_GetSaiban(
                                        True,
                                        "4",
                                        PI_HdStruct.DEN_YMD,
                                        stcSaiban.SAIBANHOU,
                                        stcSaiban.DATA_NO,
                                        stcSaiban.DEN_NO,
                                        PO_ErrMsg,
                                        stcSaiban.MIN_NO,
                                        stcSaiban.MAX_NO
                                      )

            ' Numbering runs inside the transaction, before anything is written. A failure returns
            ' C_ERROR with the message the numbering call wrote into PO_ErrMsg.
            If intRv <> Com01Def.C_NORMAL Then
                Exit Function
            End If

            ' The new data number is written back into the caller's structure, since PI_HdStruct
            ' is ByRef, and is used by the header, line and log writes below.
            PI_HdStruct.JDATA_NO = stcSaiban.DATA_NO

            ' The document number is replaced by the numbered one unless the numbering method is
            ' Nyuryoku, in which case the JYU_NO already in the structure is kept.
            If stcSaiban.SAIBANHOU <> FKDef.genmSaibanHou.Nyuryoku Then
                PI_HdStruct.JYU_NO = CType(stcSaiban.DEN_NO, String)
            End If

            '------------------------------------------------------
            ' 関連が見積データの場合DBをロックし、
            ' リレー済(見積データヘッダ．再見積参照FLが「１：リレー済」)
            ' にする
            '------------------------------------------------------
            If PI_HdStruct.MDATA_NO <> 0 Then

                ' Only orders linked to an estimate lock it. The lock compares against CNTER_Mit,
                ' and a value of -1 skips the change check.
                intRv = Lock_D01_MIT_HD(
                                           PI_HdStruct.KAISYA_CD,
                                           PI_HdStruct.MDATA_NO,
                                           PO_ErrMsg,
                                           PI_HdStruct.CNTER_Mit
                                         )

                Select Case intRv

                    ' Estimate lock conflicts return -150 or -100 unchanged. When this method owns
                    ' the transaction, the Finally block rolls back anything already written in
                    ' it.
                    Case -150, -100
                        '----------------------------
                        ' ロックエラー
                        ' 他端末および自端末で
                        ' 同じデータを更新している時
                        ' あるいは、すでに更新・削除
                        ' されていた時
                        '----------------------------
                        InsertOneDenpyo = intRv
                        Exit Function

                    Case C_NORMAL
                        '----------------------------
                        ' 正常
                        '----------------------------

                    Case Else

                        Exit Function

                End Select

                ' Sets the estimate header's JYU_RELAY_FL to Ari once the lock has succeeded; an
                ' update that touches no row is treated as a failure.
                intRv = Update_D01_MIT_HD(
                                            PI_HdStruct.KAISYA_CD,
                                            PI_HdStruct.MDATA_NO,
                                            genmJyuRelayFl.Ari,
                                            PI_MntYmd,
                                            PO_ErrMsg
                                          )

                If intRv <> Com01Def.C_NORMAL Then
                    Exit Function
                End If

            End If

            '------------------------------------------------------
            ' 受注データヘッダを追加する
            '------------------------------------------------------
            intRv = Insert_D06_JYU_HD(
                                        PI_HdStruct,
                                        PI_MntYmd,
                                        PO_ErrMsg
                                     )

            ' The header is inserted before its lines; Insert_D06_JYU_HD computes its TOTAL_KIN
            ' and LINE_CNT from Bd.
            If intRv <> Com01Def.C_NORMAL Then
                Exit Function
            End If

            '------------------------------------------------------
            ' 受注データボディを追加する
            '------------------------------------------------------
            For intBDIdx As Integer = 0 To PI_HdStruct.Bd.Count - 1

                ' Only lines marked Add are written for a new order. Lines marked Upd, Del or Skip
                ' are not inserted here, although Upd lines still count in the header totals.
                Select Case PI_HdStruct.Bd(intBDIdx).KousinSiji
                    Case enmKouSiji.Add

                        ' Lines take the header's new JDATA_NO and JYU_NO, passed explicitly,
                        ' rather than any values of their own.
                        intRv = Insert_D07_JYU_BD(PI_HdStruct.KAISYA_CD,
                                                  PI_HdStruct.JDATA_NO,
                                                  PI_HdStruct.JYU_NO,
                                                  PI_HdStruct.Bd(intBDIdx),
                                                  PI_MntYmd, PO_ErrMsg)

                        If intRv <> Com01Def.C_NORMAL Then
                            Exit Function
                        End If

                        ' A positive MMEI_SEQ_for_JyuSumiFlUpd marks that estimate line as
                        ' JyutyuZumi. The estimate is identified by the line's own MDATA_NO, not
                        ' the header's.
                        If PI_HdStruct.Bd(intBDIdx).MMEI_SEQ_for_JyuSumiFlUpd > 0 Then

                            With PI_HdStruct.Bd(intBDIdx)
                                intRv = Update_D02_MIT_BD(PI_HdStruct.KAISYA_CD,
                                                            .MDATA_NO,
                                                            .MMEI_SEQ_for_JyuSumiFlUpd,
                                                            genmJyuSumiFl.JyutyuZumi,
                                                            PI_MntYmd,
                                                            PO_ErrMsg)
                            End With

                            If intRv <> Com01Def.C_NORMAL Then
                                Exit Function
                            End If

                        End If

                End Select

            Next

            '------------------------------------------------------
            ' 受注データログを追加する
            '------------------------------------------------------
            If gunyRIREKI_KBN = FKDef.genmRirekiKbn.Yes Then

                ' History rows are written only when gunyRIREKI_KBN is Yes, and only after all
                ' table writes, because the log inserts copy the rows now stored in D06_JYU_HD and
                ' D07_JYU_BD.
                intRv = Insert_DR06_JYU_HD_LOG(PI_HdStruct.KAISYA_CD,
                                               PI_HdStruct.JDATA_NO,
                                               genmLogKbn.Insert,
                                               PI_MntYmd,
                                               PO_ErrMsg)

                If intRv <> Com01Def.C_NORMAL Then
                    Exit Function
                End If

                ' Copies every line of the order in a single statement.
                intRv = Insert_DR07_JYU_BD_LOG_All(PI_HdStruct.KAISYA_CD,
                                                   PI_HdStruct.JDATA_NO,
                                                   genmLogKbn.Insert,
                                                   PI_MntYmd,
                                                   PO_ErrMsg)

                If intRv <> Com01Def.C_NORMAL Then
                    Exit Function
                End If

            End If

            '------------------------------------------------------
            ' トランザクション終了
            '------------------------------------------------------
            If PI_CanCommit Then
                m_Com01.Commit()
                bytTran = False
            End If

            ' The range warning is built after the commit and does not change the result; a MAX_NO
            ' of 0 turns it off.
            If stcSaiban.MAX_NO <> 0 Then
                ' Warns when the gap between MAX_NO and the new DATA_NO is under 50000. For
                ' example, MAX_NO 999999 with DATA_NO 960000 leaves 39999, shown as '39,999' by
                ' the #,##0 format.
                If stcSaiban.MAX_NO - stcSaiban.DATA_NO < 50000 Then
                    PO_SaiWrnMsg = "*** 警告 ***" & vbNewLine & vbNewLine &
                        "伝票分類＝受注のデータNoが、" & vbNewLine &
                        "あと " & Format(stcSaiban.MAX_NO - stcSaiban.DATA_NO, "#,##0") & " 件で採番範囲の上限に達します。" & vbNewLine &
                        vbNewLine & "システム担当者に連絡して下さい。"
                End If
            End If

            InsertOneDenpyo = C_NORMAL

            Exit Function

        Catch EX As Exception
            '------------------------------------
            '例外が発生した時の処理
            '------------------------------------

            With New System.Diagnostics.StackTrace().GetFrame(0)

                PO_ErrMsg = EX.Message &
                            vbNewLine &
                            vbNewLine &
                            .GetMethod().ReflectedType.ToString &
                            vbNewLine &
                            .GetMethod().Name()

            End With

        Finally
            '------------------------------------
            '終了処理
            '------------------------------------

            If PI_CanCommit = True Then
                If bytTran = True Then
                    m_Com01.RollBack()
                    bytTran = False
                End If
            End If

        End Try

    End Function

    '----------------------------------------------------------------------------------
    '
    ' 受注データの更新
    '
    '----------------------------------------------------------------------------------
    Public Function UpdateOneDenpyo(ByRef PI_HdStruct As gtypJyuHd,
                                        ByVal PI_MntYmd As String,
                                        ByVal PI_CanCommit As Boolean,
                                        ByRef PO_ErrMsg As String) As Integer

        Const THIS_METHOD_NAME As String = "UpdateOneDenpyo"

        ' Starts as C_ERROR, and is set to -100 or -150 only for the lock conflicts below.
        UpdateOneDenpyo = Com01Def.C_ERROR

        Dim intRv As Integer

        Dim bytTran As Boolean = False

        Try

            PO_ErrMsg = ""

            '------------------------------------------------------
            ' トランザクション開始
            '------------------------------------------------------
            If PI_CanCommit Then

                If m_Com01.BeginTrans <> Com01Def.Com01Err.OK Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function
                Else
                    bytTran = True
                End If

            End If

            '------------------------------------------------------
            ' 関連が見積データの場合DBをロックし、
            ' リレー済(見積データヘッダ．再見積参照FLが「１：リレー済」)
            ' にする
            '------------------------------------------------------
            If PI_HdStruct.MDATA_NO <> 0 Then

                ' The estimate lock works as in InsertOneDenpyo, using CNTER_Mit as the expected
                ' counter.
                intRv = Lock_D01_MIT_HD(
                                           PI_HdStruct.KAISYA_CD,
                                           PI_HdStruct.MDATA_NO,
                                           PO_ErrMsg,
                                           PI_HdStruct.CNTER_Mit
                                         )

                Select Case intRv

                    Case -150, -100
                        '----------------------------
                        ' ロックエラー
                        ' 他端末および自端末で
                        ' 同じデータを更新している時
                        ' あるいは、すでに更新・削除
                        ' されていた時
                        '----------------------------
                        UpdateOneDenpyo = intRv
                        Exit Function

                    Case C_NORMAL
                        '----------------------------
                        ' 正常
                        '----------------------------

                    Case Else

                        Exit Function

                End Select

                ' The relay flag is set to Ari again on every update of an estimate-linked order,
                ' which also raises the estimate's CNTER.
                intRv = Update_D01_MIT_HD(
                                            PI_HdStruct.KAISYA_CD,
                                            PI_HdStruct.MDATA_NO,
                                            genmJyuRelayFl.Ari,
                                            PI_MntYmd,
                                            PO_ErrMsg
                                          )

                If intRv <> Com01Def.C_NORMAL Then
                    Exit Function
                End If

            End If

            '------------------------------------------------------
            ' 受注データヘッダをロックする
            '------------------------------------------------------
            intRv = Lock_D06_JYU_HD(
                                       PI_HdStruct.KAISYA_CD,
                                       PI_HdStruct.JDATA_NO,
                                       PO_ErrMsg,
                                       PI_HdStruct.CNTER
                                     )

            ' The header lock compares the stored CNTER with the one loaded with the document:
            ' -100 if another save changed it, -150 if the row is gone. The estimate is locked
            ' first, so both rows stay held until the transaction ends.
            Select Case intRv

                Case -150, -100
                    '----------------------------
                    ' ロックエラー
                    ' 他端末および自端末で
                    ' 同じデータを更新している時
                    ' あるいは、すでに更新・削除
                    ' されていた時
                    '----------------------------
                    UpdateOneDenpyo = intRv
                    Exit Function

                Case C_NORMAL
                    '----------------------------
                    ' 正常
                    '----------------------------

                Case Else

                    Exit Function

            End Select

            '------------------------------------------------------
            ' 受注データヘッダを更新する
            '------------------------------------------------------
            intRv = Update_D06_JYU_HD(PI_HdStruct,
                                        PI_MntYmd,
                                        PO_ErrMsg)

            ' Update_D06_JYU_HD adds one to CNTER but does not update PI_HdStruct.CNTER, so saving
            ' the same structure again fails the lock check unless the document is read again.
            If intRv <> Com01Def.C_NORMAL Then
                Exit Function
            End If

            '------------------------------------------------------
            ' 受注データボディを追加する
            '------------------------------------------------------
            For intBDIdx As Integer = 0 To PI_HdStruct.Bd.Count - 1

                ' Each line is handled by its own KousinSiji: Add inserts, Upd rewrites the row
                ' keyed by JMEI_SEQ, Del removes that JMEI_SEQ only, and Skip leaves the line
                ' untouched.
                Select Case PI_HdStruct.Bd(intBDIdx).KousinSiji
                    Case enmKouSiji.Add

                        intRv = Insert_D07_JYU_BD(PI_HdStruct.KAISYA_CD,
                                                  PI_HdStruct.JDATA_NO,
                                                  PI_HdStruct.JYU_NO,
                                                  PI_HdStruct.Bd(intBDIdx),
                                                  PI_MntYmd,
                                                  PO_ErrMsg)

                        If intRv <> Com01Def.C_NORMAL Then
                            Exit Function
                        End If

                        If PI_HdStruct.Bd(intBDIdx).MMEI_SEQ_for_JyuSumiFlUpd > 0 Then

                            With PI_HdStruct.Bd(intBDIdx)
                                intRv = Update_D02_MIT_BD(PI_HdStruct.KAISYA_CD,
                                                            .MDATA_NO,
                                                            .MMEI_SEQ_for_JyuSumiFlUpd,
                                                            genmJyuSumiFl.JyutyuZumi,
                                                            PI_MntYmd,
                                                            PO_ErrMsg)
                            End With

                            If intRv <> Com01Def.C_NORMAL Then
                                Exit Function
                            End If

                        End If

                    Case enmKouSiji.Upd

                        ' A line update that matches no row is a failure. When this method owns
                        ' the transaction, that also rolls back the header update.
                        intRv = Update_D07_JYU_BD(PI_HdStruct.KAISYA_CD,
                                                  PI_HdStruct.JDATA_NO,
                                                  PI_HdStruct.JYU_NO,
                                                  PI_HdStruct.Bd(intBDIdx),
                                                  PI_MntYmd, PO_ErrMsg)

                        If intRv <> Com01Def.C_NORMAL Then
                            Exit Function
                        End If

                    Case enmKouSiji.Del

                        ' Passing JMEI_SEQ limits the delete to one line. A line that is already
                        ' missing is not treated as an error.
                        intRv = Delete_D07_JYU_BD(PI_HdStruct.KAISYA_CD,
                                                  PI_HdStruct.JDATA_NO,
                                                  PO_ErrMsg,
                                                  PI_HdStruct.Bd(intBDIdx).JMEI_SEQ)

                        If intRv <> Com01Def.C_NORMAL Then
                            Exit Function
                        End If

                End Select

            Next

            '------------------------------------------------------
            ' 受注データログを追加する
            '------------------------------------------------------
            If gunyRIREKI_KBN = FKDef.genmRirekiKbn.Yes Then

                ' History is written after the updates, with the Update log kind, so it records
                ' the new state of the header and every remaining line.
                intRv = Insert_DR06_JYU_HD_LOG(PI_HdStruct.KAISYA_CD,
                                               PI_HdStruct.JDATA_NO,
                                               genmLogKbn.Update,
                                               PI_MntYmd,
                                               PO_ErrMsg)

                If intRv <> Com01Def.C_NORMAL Then
                    Exit Function
                End If

                intRv = Insert_DR07_JYU_BD_LOG_All(PI_HdStruct.KAISYA_CD,
                                                   PI_HdStruct.JDATA_NO,
                                                   genmLogKbn.Update,
                                                   PI_MntYmd,
                                                   PO_ErrMsg)

                If intRv <> Com01Def.C_NORMAL Then
                    Exit Function
                End If

            End If

            '------------------------------------------------------
            ' トランザクション終了
            '------------------------------------------------------
            If PI_CanCommit Then
                m_Com01.Commit()
                bytTran = False
            End If

            UpdateOneDenpyo = C_NORMAL

            Exit Function

        Catch EX As Exception
            '------------------------------------
            '例外が発生した時の処理
            '------------------------------------

            With New System.Diagnostics.StackTrace().GetFrame(0)

                PO_ErrMsg = EX.Message &
                            vbNewLine &
                            vbNewLine &
                            .GetMethod().ReflectedType.ToString &
                            vbNewLine &
                            .GetMethod().Name()

            End With

        Finally
            '------------------------------------
            '終了処理
            '------------------------------------

            If PI_CanCommit = True Then
                If bytTran = True Then
                    m_Com01.RollBack()
                    bytTran = False
                End If
            End If

        End Try

    End Function

    '----------------------------------------------------------------------------------
    '
    ' 受注データの削除
    '
    '----------------------------------------------------------------------------------
    Public Function DeleteOneDenpyo(ByRef PI_HdStruct As gtypJyuHd,
                                    ByVal PI_MntYmd As String,
                                    ByVal PI_CanCommit As Boolean,
                                    ByRef PO_ErrMsg As String) As Integer

        Const THIS_METHOD_NAME As String = "DeleteOneDenpyo"

        ' Starts as C_ERROR; lock conflicts below set -100 or -150.
        DeleteOneDenpyo = Com01Def.C_ERROR

        Dim intRv As Integer

        Dim bytTran As Boolean = False

        Try

            PO_ErrMsg = ""

            '------------------------------------------------------
            ' トランザクション開始
            '------------------------------------------------------
            If PI_CanCommit Then

                If m_Com01.BeginTrans <> Com01Def.Com01Err.OK Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function
                Else
                    bytTran = True
                End If

            End If

            '------------------------------------------------------
            ' 関連が見積データの場合DBをロックし、
            ' リレー済(見積データヘッダ．再見積参照FLが「１：リレー済」)
            ' にする
            '------------------------------------------------------
            If PI_HdStruct.MDATA_NO <> 0 Then

                intRv = Lock_D01_MIT_HD(
                                           PI_HdStruct.KAISYA_CD,
                                           PI_HdStruct.MDATA_NO,
                                           PO_ErrMsg,
                                           PI_HdStruct.CNTER_Mit
                                         )

                Select Case intRv

                    Case -150, -100
                        '----------------------------
                        ' ロックエラー
                        ' 他端末および自端末で
                        ' 同じデータを更新している時
                        ' あるいは、すでに更新・削除
                        ' されていた時
                        '----------------------------
                        DeleteOneDenpyo = intRv
                        Exit Function

                    Case C_NORMAL
                        '----------------------------
                        ' 正常
                        '----------------------------

                    Case Else

                        Exit Function

                End Select

                ' The linked estimate is locked, and its relay flag set to Ari, here just as in
                ' the insert and update paths.
                intRv = Update_D01_MIT_HD(
                                            PI_HdStruct.KAISYA_CD,
                                            PI_HdStruct.MDATA_NO,
                                            genmJyuRelayFl.Ari,
                                            PI_MntYmd,
                                            PO_ErrMsg
                                          )

                If intRv <> Com01Def.C_NORMAL Then
                    Exit Function
                End If

            End If

            '------------------------------------------------------
            ' 受注データヘッダをロックする
            '------------------------------------------------------
            intRv = Lock_D06_JYU_HD(
                                       PI_HdStruct.KAISYA_CD,
                                       PI_HdStruct.JDATA_NO,
                                       PO_ErrMsg,
                                       PI_HdStruct.CNTER
                                     )

            ' The header lock applies the same CNTER check as for updates, so a document changed
            ' or deleted since it was read is not removed.
            Select Case intRv

                Case -150, -100
                    '----------------------------
                    ' ロックエラー
                    ' 他端末および自端末で
                    ' 同じデータを更新している時
                    ' あるいは、すでに更新・削除
                    ' されていた時
                    '----------------------------
                    DeleteOneDenpyo = intRv
                    Exit Function

                Case C_NORMAL
                    '----------------------------
                    ' 正常
                    '----------------------------

                Case Else

                    Exit Function

            End Select

            '------------------------------------------------------
            ' 受注データログを追加する
            '------------------------------------------------------
            If gunyRIREKI_KBN = FKDef.genmRirekiKbn.Yes Then

                ' History is written before the deletes because the log inserts copy the current
                ' D06_JYU_HD and D07_JYU_BD rows; if run afterwards they would find nothing to
                ' copy.
                intRv = Insert_DR06_JYU_HD_LOG(PI_HdStruct.KAISYA_CD,
                                               PI_HdStruct.JDATA_NO,
                                               genmLogKbn.Delete,
                                               PI_MntYmd,
                                               PO_ErrMsg)

                If intRv <> Com01Def.C_NORMAL Then
                    Exit Function
                End If

                intRv = Insert_DR07_JYU_BD_LOG_All(PI_HdStruct.KAISYA_CD,
                                                   PI_HdStruct.JDATA_NO,
                                                   genmLogKbn.Delete,
                                                   PI_MntYmd,
                                                   PO_ErrMsg)

                If intRv <> Com01Def.C_NORMAL Then
                    Exit Function
                End If

            End If

            '------------------------------------------------------
            ' 受注データヘッダを削除する
            '------------------------------------------------------
            intRv = Delete_D06_JYU_HD(PI_HdStruct.KAISYA_CD,
                                      PI_HdStruct.JDATA_NO,
                                      PO_ErrMsg)

            ' The header, then all of its lines, then all of its shipment history are removed, all
            ' inside the same transaction.
            If intRv <> Com01Def.C_NORMAL Then
                Exit Function
            End If

            '------------------------------------------------------
            ' 受注データボディを削除する
            '------------------------------------------------------
            intRv = Delete_D07_JYU_BD(PI_HdStruct.KAISYA_CD,
                                      PI_HdStruct.JDATA_NO,
                                      PO_ErrMsg)

            ' Without a JMEI_SEQ argument, Delete_D07_JYU_BD removes every line of the order.
            If intRv <> Com01Def.C_NORMAL Then
                Exit Function
            End If

            '------------------------------------------------------
            ' 受注出荷ボディを削除する
            '------------------------------------------------------
            intRv = Delete_D08_JYU_SYUKKA_All(PI_HdStruct.KAISYA_CD,
                                              PI_HdStruct.JDATA_NO,
                                              PO_ErrMsg)

            ' Shipment history is selected by data number and company only, so every shipment of
            ' the order is removed.
            If intRv <> Com01Def.C_NORMAL Then
                Exit Function
            End If

            '------------------------------------------------------
            ' トランザクション終了
            '------------------------------------------------------
            If PI_CanCommit Then
                m_Com01.Commit()
                bytTran = False
            End If

            DeleteOneDenpyo = C_NORMAL

            Exit Function

        Catch EX As Exception
            '------------------------------------
            '例外が発生した時の処理
            '------------------------------------

            With New System.Diagnostics.StackTrace().GetFrame(0)

                PO_ErrMsg = EX.Message &
                            vbNewLine &
                            vbNewLine &
                            .GetMethod().ReflectedType.ToString &
                            vbNewLine &
                            .GetMethod().Name()

            End With

        Finally
            '------------------------------------
            '終了処理
            '------------------------------------

            If PI_CanCommit = True Then
                If bytTran = True Then
                    m_Com01.RollBack()
                    bytTran = False
                End If
            End If

        End Try

    End Function

#Region "DB書き込み(各テーブル毎)"

    '----------------------------------------------------------------------------------
    '
    '  見積データヘッダのロック
    '
    '----------------------------------------------------------------------------------
    Private Function Lock_D01_MIT_HD(ByVal PI_KaisyaCd As String,
                                     ByVal PI_MDataNo As Integer,
                                     ByRef PO_ErrMsg As String,
                                     Optional PI_OldCnter As Integer = -1) As Integer

        Const THIS_METHOD_NAME As String = "Lock_D01_MIT_HD"

        Lock_D01_MIT_HD = Com01Def.C_ERROR

        Dim intWorkRet As Integer

        Dim strSql As String

        Dim ds As DataSet = Nothing

        Try

            PO_ErrMsg = ""

            strSql = ""
            ' UPDLOCK makes SQL Server hold an update lock on the selected row until the
            ' surrounding transaction ends, so other sessions cannot change the estimate between
            ' this check and the writes that follow. Outside a transaction, the lock ends with the
            ' statement.
            strSql += "SELECT " _
                   + "CNTER " _
                   + "FROM D01_MIT_HD WITH (UPDLOCK) "
            strSql += "WHERE "
            strSql += " MDATA_NO = " & PI_MDataNo & " AND "
            strSql += " KAISYA_CD = '" & PI_KaisyaCd & "' "

            ds = New DataSet

            intWorkRet = m_Com01.ExecuteAdapter(strSql, ds)

            Select Case intWorkRet

                ' LockErr leaves the result at C_ERROR, unlike the -100 and -150 cases, and the
                ' message says the record is busy.
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため更新できません。" &
                                vbNewLine &
                                "(見積データヘッダ　データNo[" & PI_MDataNo & "])"
                    Exit Function

                Case Com01Def.Com01Err.Ok
                    ' PI_OldCnter -1 skips the comparison. Otherwise, the stored CNTER must equal
                    ' the value read earlier; for example, read with CNTER 4, then another save
                    ' made it 5, so this returns -100.
                    If PI_OldCnter = -1 OrElse
                       CType(ds.Tables(0).Rows(0)("CNTER"), Integer) = PI_OldCnter Then

                        'ロックした時のレコードには、起動時のレコードCNTERに比べて変化が無い(イコール)

                    Else

                        'ロックした時のレコードには、起動時のレコードCNTERに比べて変化がある(異なる)
                        '起動時以降に他端末で更新されたと判断する

                        Lock_D01_MIT_HD = -100
                        PO_ErrMsg = "対象の見積データに対して他端末もしくは自端末から更新処理が行われています。" &
                                    vbNewLine &
                                    "(見積データヘッダ　データNo[" & PI_MDataNo & "])"

                        Exit Function

                    End If

                Case Com01Def.Com01Err.Inv
                    ' Inv is taken to mean the row no longer exists and is returned as -150.
                    Lock_D01_MIT_HD = -150
                    PO_ErrMsg = "対象の見積データは他端末もしくは自端末により削除されています。" &
                                vbNewLine &
                                "(見積データヘッダ　データNo[" & PI_MDataNo & "])"

                    Exit Function

                Case Else
                    PO_ErrMsg = "対象の見積データのロックに失敗しました。" &
                                vbNewLine &
                                "(見積データヘッダ　データNo[" & PI_MDataNo & "])"
                    Exit Function

            End Select

            Lock_D01_MIT_HD = C_NORMAL

            Exit Function

        Catch EX As Exception
            '------------------------------------
            '例外が発生した時の処理
            '------------------------------------

            With New System.Diagnostics.StackTrace().GetFrame(0)

                PO_ErrMsg = EX.Message &
                            vbNewLine &
                            vbNewLine &
                            .GetMethod().ReflectedType.ToString &
                            vbNewLine &
                            .GetMethod().Name()

            End With

        Finally
            '------------------------------------
            '終了処理
            '------------------------------------

            Try

                ' The DataSet is disposed on every path, and any disposal error is swallowed so it
                ' cannot replace the result.
                If ds IsNot Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If

            Catch EX As Exception

            End Try

        End Try

    End Function

    '----------------------------------------------------------------------------------
    '
    '  DB書き込み(D01_MIT_HD)
    '     登録・修正 関連が見積データの場合、見積データヘッダのステータスをリレー済にする
    '
    '----------------------------------------------------------------------------------
    Public Function Update_D01_MIT_HD(ByVal PI_KaisyaCd As String,
                                      ByVal PI_MDataNo As Integer,
                                      ByVal PI_JyuRelayFl As FKDef.genmJyuRelayFl,
                                      ByVal PI_MntYmd As String,
                                      ByRef PO_ErrMsg As String) As Integer

        Const THIS_METHOD_NAME As String = "Update_D01_MIT_HD"

        Update_D01_MIT_HD = Com01Def.C_ERROR

        Dim strSql As String
        Dim intWorkRet As Integer
        Dim recordCount As Integer

        Try

            PO_ErrMsg = ""

            strSql = ""
            ' Besides the relay flag, sets both timestamps to PI_MntYmd, INPMAN to the global
            ' gstrInpMan, and adds one to CNTER, so anyone still holding the old CNTER fails their
            ' next lock check.
            strSql += "UPDATE D01_MIT_HD SET "
            strSql += " JYU_RELAY_FL = " & PI_JyuRelayFl & ", "
            strSql += " MNT_YMD = '" & PI_MntYmd & "', "
            strSql += " CHG_YMD = '" & PI_MntYmd & "', "
            strSql += " INPMAN = '" & gstrInpMan & "', "
            strSql += " CNTER = (CNTER + 1) "
            strSql += "WHERE "
            strSql += " MDATA_NO = " & PI_MDataNo & " AND "
            strSql += " KAISYA_CD = '" & PI_KaisyaCd & "' "

            ' RunSql reports the affected row count. Zero rows is an error, so a missing estimate
            ' is not silently ignored.
            intWorkRet = m_Com01.RunSql(strSql, recordCount)

            Select Case intWorkRet

                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" &
                                vbNewLine &
                                "(見積データヘッダ　データNo[" & PI_MDataNo & "])"
                    Exit Function

                Case Com01Def.Com01Err.Ok
                    If recordCount = 0 Then
                        PO_ErrMsg = "更新データがありませんでした。" &
                                    vbNewLine &
                                    "(見積データヘッダ　データNo[" & PI_MDataNo & "])"
                        Exit Function
                    End If

                Case Else
                    PO_ErrMsg = "見積データヘッダの更新に失敗しました。" &
                                vbNewLine &
                                "(見積データヘッダ　データNo[" & PI_MDataNo & "])"
                    Exit Function

            End Select

            Update_D01_MIT_HD = C_NORMAL

            Exit Function

        Catch EX As Exception
            '------------------------------------
            '例外が発生した時の処理
            '------------------------------------

            With New System.Diagnostics.StackTrace().GetFrame(0)

                PO_ErrMsg = EX.Message &
                            vbNewLine &
                            vbNewLine &
                            .GetMethod().ReflectedType.ToString &
                            vbNewLine &
                            .GetMethod().Name()

            End With

        Finally
            '------------------------------------
            '終了処理
            '------------------------------------

            'なし

        End Try

    End Function

    '----------------------------------------------------------------------------------
    '
    '  DB書き込み(D02_MIT_BD)
    '     登録・修正 関連が見積データの場合、見積データボディの受注済FLをリレー済にする
    '
    '----------------------------------------------------------------------------------
    Public Function Update_D02_MIT_BD(ByVal PI_KaisyaCd As String,
                                      ByVal PI_MDataNo As Integer,
                                      ByVal PI_MMeiSeq As Integer,
                                      ByVal PI_JyuSumiFl As FKDef.genmJyuSumiFl,
                                      ByVal PI_MntYmd As String,
                                      ByRef PO_ErrMsg As String) As Integer

        Const THIS_METHOD_NAME As String = "Update_D02_MIT_BD"

        Update_D02_MIT_BD = Com01Def.C_ERROR

        Dim strSql As String
        Dim intWorkRet As Integer
        Dim recordCount As Integer

        Try

            PO_ErrMsg = ""

            strSql = ""
            ' Keyed by estimate data number and MMEI_SEQ, so only one estimate line changes. Like
            ' Update_D01_MIT_HD, it stamps both times, sets INPMAN from gstrInpMan and raises
            ' CNTER.
            strSql += "UPDATE D02_MIT_BD SET "
            strSql += " JYU_SUMI_FL = " & PI_JyuSumiFl & ", "
            strSql += " MNT_YMD = '" & PI_MntYmd & "', "
            strSql += " CHG_YMD = '" & PI_MntYmd & "', "
            strSql += " INPMAN = '" & gstrInpMan & "', "
            strSql += " CNTER = (CNTER + 1) "
            strSql += "WHERE "
            strSql += " MDATA_NO = " & PI_MDataNo & " AND "
            strSql += " MMEI_SEQ = " & PI_MMeiSeq & " AND "
            strSql += " KAISYA_CD = '" & PI_KaisyaCd & "' "

            intWorkRet = m_Com01.RunSql(strSql, recordCount)

            Select Case intWorkRet

                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" &
                                vbNewLine &
                                "(見積データボディ　データNo[" & PI_MDataNo & "]　明細SEQ[" & PI_MMeiSeq & "])"
                    Exit Function

                Case Com01Def.Com01Err.Ok
                    ' Zero rows means the estimate line was not found, and C_ERROR is returned.
                    If recordCount = 0 Then
                        PO_ErrMsg = "更新データがありませんでした。" &
                                    vbNewLine &
                                    "(見積データボディ　データNo[" & PI_MDataNo & "]　明細SEQ[" & PI_MMeiSeq & "])"
                        Exit Function
                    End If

                Case Else
                    PO_ErrMsg = "見積データボディの更新に失敗しました。" &
                                vbNewLine &
                                "(見積データボディ　データNo[" & PI_MDataNo & "]　明細SEQ[" & PI_MMeiSeq & "])"
                    Exit Function

            End Select

            Update_D02_MIT_BD = C_NORMAL

            Exit Function

        Catch EX As Exception
            '------------------------------------
            '例外が発生した時の処理
            '------------------------------------

            With New System.Diagnostics.StackTrace().GetFrame(0)

                PO_ErrMsg = EX.Message &
                            vbNewLine &
                            vbNewLine &
                            .GetMethod().ReflectedType.ToString &
                            vbNewLine &
                            .GetMethod().Name()

            End With

        Finally
            '------------------------------------
            '終了処理
            '------------------------------------

            'なし

        End Try

    End Function

    '----------------------------------------------------------------------------------
    '
    '  受注データヘッダのロック
    '
    '----------------------------------------------------------------------------------
    Public Function Lock_D06_JYU_HD(ByVal PI_KaisyaCd As String,
                                    ByVal PI_JDataNo As Integer,
                                    ByRef PO_ErrMsg As String,
                                    Optional PI_OldCnter As Integer = -1) As Integer

        Const THIS_METHOD_NAME As String = "Lock_D06_JYU_HD"

        Lock_D06_JYU_HD = Com01Def.C_ERROR

        Dim intWorkRet As Integer

        Dim strSql As String

        Dim ds As DataSet = Nothing

        Try

            PO_ErrMsg = ""

            strSql = ""
            ' Uses the same locking pattern as Lock_D01_MIT_HD, applied to the order header.
            strSql += "SELECT " _
                   + "CNTER " _
                   + "FROM D06_JYU_HD WITH (UPDLOCK) "
            strSql += "WHERE "
            strSql += " JDATA_NO = " & PI_JDataNo & " AND "
            strSql += " KAISYA_CD = '" & PI_KaisyaCd & "' "

            ds = New DataSet

            intWorkRet = m_Com01.ExecuteAdapter(strSql, ds)

            Select Case intWorkRet

                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため更新できません。" &
                                vbNewLine &
                                "(受注データヘッダ　データNo[" & PI_JDataNo & "])"
                    Exit Function

                Case Com01Def.Com01Err.Ok
                    ' The comparison is against the CNTER that SetToStructHd loaded into the
                    ' structure. A new structure's -1 from Initialize skips the check.
                    If PI_OldCnter = -1 OrElse
                        CType(ds.Tables(0).Rows(0)("CNTER"), Integer) = PI_OldCnter Then

                        'ロックした時のレコードには、起動時のレコードCNTERに比べて変化が無い(イコール)

                    Else

                        'ロックした時のレコードには、起動時のレコードCNTERに比べて変化がある(異なる)
                        '起動時以降に他端末で更新されたと判断する

                        Lock_D06_JYU_HD = -100
                        PO_ErrMsg = "対象の受注データに対して他端末もしくは自端末により更新処理が行われています。" &
                                    vbNewLine &
                                    "(受注データヘッダ　データNo[" & PI_JDataNo & "])"

                        Exit Function

                    End If


                Case Com01Def.Com01Err.Inv
                    Lock_D06_JYU_HD = -150
                    PO_ErrMsg = "対象の受注データは他端末もしくは自端末により削除されています。" &
                                vbNewLine &
                                "(受注データヘッダ　データNo[" & PI_JDataNo & "])"

                    Exit Function

                Case Else
                    PO_ErrMsg = "対象の受注データのロックに失敗しました。" &
                                vbNewLine &
                                "(受注データヘッダ　データNo[" & PI_JDataNo & "])"
                    Exit Function

            End Select

            Lock_D06_JYU_HD = C_NORMAL

        Catch EX As Exception
            '------------------------------------
            '例外が発生した時の処理
            '------------------------------------

            With New System.Diagnostics.StackTrace().GetFrame(0)

                PO_ErrMsg = EX.Message &
                            vbNewLine &
                            vbNewLine &
                            .GetMethod().ReflectedType.ToString &
                            vbNewLine &
                            .GetMethod().Name()

            End With

        Finally
            '------------------------------------
            '終了処理
            '------------------------------------

            Try

                If ds IsNot Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If

            Catch EX As Exception

            End Try

        End Try

    End Function

    '----------------------------------------------------------------------------------
    '
    '  DB書き込み(D06_JYU_HD)-追加
    '
    '----------------------------------------------------------------------------------
    Public Function Insert_D06_JYU_HD(ByRef PI_HdStruct As gtypJyuHd,
                                    ByVal PI_MntYmd As String,
                                      ByRef PO_ErrMsg As String) As Integer

        Const THIS_METHOD_NAME As String = "Insert_D06_JYU_HD"

        ' Starts as C_ERROR; a PrKeyErr, LockErr or other status each leave it there with their
        ' own message naming the data number.
        Insert_D06_JYU_HD = Com01Def.C_ERROR

        Dim intWorkRet As Integer

        Dim strSql As New StringBuilder

        Try

            PO_ErrMsg = ""

            strSql.Length = 0
            ' The column list and the VALUES list must stay in the same order. The computed totals
            ' and audit values are appended after the loop further down.
            strSql.AppendLine("INSERT INTO D06_JYU_HD (")
            strSql.AppendLine(" KAISYA_CD, ")
            strSql.AppendLine(" JDATA_NO, ")
            strSql.AppendLine(" JYU_NO, ")
            strSql.AppendLine(" MDATA_NO, ")
            strSql.AppendLine(" MIT_NO, ")
            strSql.AppendLine(" SETL_YMD, ")
            strSql.AppendLine(" DEN_YMD, ")
            strSql.AppendLine(" NOUKI_YMD, ")
            strSql.AppendLine(" TIKU_CD, ")
            strSql.AppendLine(" TOKSK_TNO, ")
            strSql.AppendLine(" TOKSK_CD, ")
            strSql.AppendLine(" TOKSK_NM1, ")
            strSql.AppendLine(" TOKSK_NM2, ")
            strSql.AppendLine(" GOTANTOU, ")
            strSql.AppendLine(" GENKAKE_FL, ")
            strSql.AppendLine(" TAX_PROC_FL, ")
            strSql.AppendLine(" TAN_CD, ")
            strSql.AppendLine(" BUKA_CD, ")
            strSql.AppendLine(" JIGYOU_CD, ")
            strSql.AppendLine(" KENMEI, ")
            strSql.AppendLine(" NOUNYU_CD, ")
            strSql.AppendLine(" NOUNYU_NM1, ")
            strSql.AppendLine(" NOUNYU_NM2, ")
            strSql.AppendLine(" POST_NO, ")
            strSql.AppendLine(" ADR1, ")
            strSql.AppendLine(" ADR2, ")
            strSql.AppendLine(" ADR3, ")
            strSql.AppendLine(" ADR4, ")
            strSql.AppendLine(" TELNO, ")
            strSql.AppendLine(" FAXNO, ")
            strSql.AppendLine(" NOUNYU_GOTANTOU, ")
            strSql.AppendLine(" TEKI_CD, ")
            strSql.AppendLine(" TEKI_NM1, ")
            strSql.AppendLine(" TEKI_NM2, ")
            strSql.AppendLine(" TUKA_CD, ")
            strSql.AppendLine(" RATE, ")
            strSql.AppendLine(" SHIP_VIA, ")
            strSql.AppendLine(" VESSEL_NAME_TITLE, ")
            strSql.AppendLine(" VESSEL_NAME, ")
            strSql.AppendLine(" MEMO, ")
            strSql.AppendLine(" FILE_PATH, ")
            strSql.AppendLine(" DEN_FL, ")

            strSql.AppendLine(" DEN_GAI_FL, ")

            strSql.AppendLine(" IMPORT_FL, ")

            strSql.AppendLine(" TOTAL_KIN, ")
            strSql.AppendLine(" LINE_CNT, ")

            strSql.AppendLine(" MNT_PG_ID, ")
            strSql.AppendLine(" MNT_PC_NM, ")

            strSql.AppendLine(" TRK_YMD, ")
            strSql.AppendLine(" MNT_YMD, ")
            strSql.AppendLine(" CHG_YMD, ")
            strSql.AppendLine(" INPMAN, ")

            strSql.AppendLine(" CNTER ")
            strSql.AppendLine(") VALUES (")
            ' Code columns are quoted as given, while free-text columns go through Com06_ForSql
            ' and are written as N'...' Unicode literals.
            strSql.AppendLine(" '" & PI_HdStruct.KAISYA_CD & "', ")
            strSql.AppendLine(" " & PI_HdStruct.JDATA_NO & ", ")
            ' JYU_NO and MIT_NO are stored left-padded to nine characters, the form MakeSqlRead
            ' compares against.
            strSql.AppendLine(" '" & Com06_ForSql(PI_HdStruct.JYU_NO.Trim.PadLeft(9), False) & "', ")
            strSql.AppendLine(" " & PI_HdStruct.MDATA_NO & ", ")
            strSql.AppendLine(" '" & Com06_ForSql(PI_HdStruct.MIT_NO.Trim.PadLeft(9), False) & "', ")
            strSql.AppendLine(" '" & PI_HdStruct.SETL_YMD & "', ")
            strSql.AppendLine(" '" & PI_HdStruct.DEN_YMD & "', ")
            strSql.AppendLine(" '" & PI_HdStruct.NOUKI_YMD & "', ")
            strSql.AppendLine(" '" & PI_HdStruct.TIKU_CD & "', ")
            strSql.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.TOKSK_TNO, False) & "', ")
            strSql.AppendLine(" '" & PI_HdStruct.TOKSK_CD & "', ")
            strSql.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.TOKSK_NM1, False) & "', ")
            strSql.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.TOKSK_NM2, False) & "', ")
            strSql.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.GOTANTOU, False) & "', ")
            strSql.AppendLine(" " & PI_HdStruct.GENKAKE_FL & ", ")
            strSql.AppendLine(" " & PI_HdStruct.TAX_PROC_FL & ", ")
            strSql.AppendLine(" '" & PI_HdStruct.TAN_CD & "', ")
            strSql.AppendLine(" '" & PI_HdStruct.BUKA_CD & "', ")
            strSql.AppendLine(" '" & PI_HdStruct.JIGYOU_CD & "', ")
            strSql.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.KENMEI, False) & "', ")
            strSql.AppendLine(" '" & PI_HdStruct.NOUNYU_CD & "', ")
            strSql.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.NOUNYU_NM1, False) & "', ")
            strSql.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.NOUNYU_NM2, False) & "', ")
            strSql.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.POST_NO, False) & "', ")
            strSql.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.ADR1, False) & "', ")
            strSql.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.ADR2, False) & "', ")
            strSql.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.ADR3, False) & "', ")
            strSql.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.ADR4, False) & "', ")
            strSql.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.TELNO, False) & "', ")
            strSql.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.FAXNO, False) & "', ")
            strSql.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.NOUNYU_GOTANTOU, False) & "', ")
            strSql.AppendLine(" '" & PI_HdStruct.TEKI_CD & "', ")
            strSql.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.TEKI_NM1, False) & "', ")
            strSql.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.TEKI_NM2, False) & "', ")
            strSql.AppendLine(" '" & PI_HdStruct.TUKA_CD & "', ")
            strSql.AppendLine(" " & PI_HdStruct.RATE & ", ")
            strSql.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.SHIP_VIA, False) & "', ")
            strSql.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.VESSEL_NAME_TITLE, False) & "', ")
            strSql.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.VESSEL_NAME, False) & "', ")
            strSql.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.MEMO, False) & "', ")
            strSql.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.FILE_PATH, False) & "', ")
            strSql.AppendLine(" " & PI_HdStruct.DEN_FL & ", ")

            strSql.AppendLine(" " & PI_HdStruct.DEN_GAI_FL & ", ")

            strSql.AppendLine(" " & PI_HdStruct.IMPORT_FL & ", ")

            ' TOTAL_KIN and LINE_CNT are derived from Bd here rather than taken from the caller.
            Dim intRowCount As Integer = 0
            Dim decTotalKin As Decimal = 0

            For intdx As Integer = 0 To PI_HdStruct.Bd.Count - 1

                With PI_HdStruct.Bd(intdx)

                    ' Only lines flagged Add or Upd and not marked DelChk count. TOTAL_KIN adds
                    ' ZEIOFF and IKKATUZEI for each line; for example, ZEIOFF 1000 and 2000 with
                    ' IKKATUZEI 0 and 100 give 3100.
                    If .KousinSiji = enmKouSiji.Add Or
                               .KousinSiji = enmKouSiji.Upd Then

                        If .DelChk = False Then
                            decTotalKin += (.ZEIOFF + .IKKATUZEI)
                        End If

                        If .DelChk = False Then
                            ' Lines with DENKU_CD 991 or 992 always count; any other line counts
                            ' only when LINE_NO is below gunyNEBIKI_LAST_LINE_NO. If that limit
                            ' were 900, lines numbered 1, 2 and 950 with another code would give
                            ' LINE_CNT 2, while a 992 line numbered 950 would add one more.
                            If .DENKU_CD = "991" Or
                               .DENKU_CD = "992" Then

                                intRowCount += 1

                            ElseIf .LINE_NO < gunyNEBIKI_LAST_LINE_NO Then
                                intRowCount += 1
                            End If
                        End If

                    End If

                End With

            Next

            strSql.AppendLine(" " & decTotalKin & ", ")
            strSql.AppendLine(" " & intRowCount & ", ")

            ' MNT_PG_ID and MNT_PC_NM come from the globals gstrPgID and gstrTanmatuName.
            strSql.AppendLine(" '" & Com06.Com06_ForSql(gstrPgID) & "', ")
            strSql.AppendLine(" N'" & gstrTanmatuName & "', ")

            ' Registration, maintenance and change times all take PI_MntYmd for a new row.
            strSql.AppendLine(" '" & PI_MntYmd & "', ")
            strSql.AppendLine(" '" & PI_MntYmd & "', ")
            strSql.AppendLine(" '" & PI_MntYmd & "', ")

            ' INPMAN comes from the structure here, whereas the estimate updates take it from
            ' gstrInpMan.
            strSql.AppendLine(" '" & PI_HdStruct.INPMAN & "', ")

            ' A new header starts with CNTER 0, and each later update adds one.
            strSql.AppendLine(" " & 0 & " ")

            strSql.AppendLine(") ")

            intWorkRet = m_Com01.RunSql(strSql.ToString)

            Select Case intWorkRet

                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" &
                                vbNewLine &
                                "(受注データヘッダ　データNo[" & PI_HdStruct.JDATA_NO & "])"
                    Exit Function

                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" &
                                vbNewLine &
                                "(受注データヘッダ　データNo[" & PI_HdStruct.JDATA_NO & "])"
                    Exit Function

                Case Com01Def.Com01Err.Ok

                Case Else
                    PO_ErrMsg = "受注データヘッダの追加に失敗しました。" &
                                vbNewLine &
                                "(受注データヘッダ　データNo[" & PI_HdStruct.JDATA_NO & "])"
                    Exit Function

            End Select

            Insert_D06_JYU_HD = C_NORMAL

        Catch EX As Exception
            '------------------------------------
            '例外が発生した時の処理
            '------------------------------------

            With New System.Diagnostics.StackTrace().GetFrame(0)

                PO_ErrMsg = EX.Message &
                            vbNewLine &
                            vbNewLine &
                            .GetMethod().ReflectedType.ToString &
                            vbNewLine &
                            .GetMethod().Name()

            End With

        Finally
            '------------------------------------
            '終了処理
            '------------------------------------

        End Try

    End Function

    '----------------------------------------------------------------------------------
    '
    '  DB書き込み(D06_JYU_HD)-更新
    '
    '----------------------------------------------------------------------------------
    Public Function Update_D06_JYU_HD(ByRef PI_HdStruct As gtypJyuHd,
                                     ByVal PI_MntYmd As String,
                                      ByRef PO_ErrMsg As String) As Integer

        Const THIS_METHOD_NAME As String = "Update_D06_JYU_HD"

        ' Starts as C_ERROR; success needs an Ok status and at least one updated row.
        Update_D06_JYU_HD = Com01Def.C_ERROR

        Dim intWorkRet As Integer

        Dim strSql As New StringBuilder

        Try

            PO_ErrMsg = ""

            strSql.Length = 0
            ' Rewrites every editable header column from the structure, but leaves KAISYA_CD,
            ' JDATA_NO, IMPORT_FL and TRK_YMD as stored.
            strSql.AppendLine("UPDATE D06_JYU_HD SET ")
            strSql.AppendLine(" JYU_NO = '" & Com06_ForSql(PI_HdStruct.JYU_NO.Trim.PadLeft(9), False) & "', ")
            strSql.AppendLine(" MDATA_NO = " & PI_HdStruct.MDATA_NO & ", ")
            strSql.AppendLine(" MIT_NO = '" & Com06_ForSql(PI_HdStruct.MIT_NO.Trim.PadLeft(9), False) & "', ")
            strSql.AppendLine(" SETL_YMD = '" & PI_HdStruct.SETL_YMD & "', ")
            strSql.AppendLine(" DEN_YMD = '" & PI_HdStruct.DEN_YMD & "', ")
            strSql.AppendLine(" NOUKI_YMD = '" & PI_HdStruct.NOUKI_YMD & "', ")
            strSql.AppendLine(" TIKU_CD = '" & PI_HdStruct.TIKU_CD & "', ")
            strSql.AppendLine(" TOKSK_TNO = N'" & Com06_ForSql(PI_HdStruct.TOKSK_TNO, False) & "', ")
            strSql.AppendLine(" TOKSK_CD = '" & PI_HdStruct.TOKSK_CD & "', ")
            strSql.AppendLine(" TOKSK_NM1 = N'" & Com06_ForSql(PI_HdStruct.TOKSK_NM1, False) & "', ")
            strSql.AppendLine(" TOKSK_NM2 = N'" & Com06_ForSql(PI_HdStruct.TOKSK_NM2, False) & "', ")
            strSql.AppendLine(" GOTANTOU = N'" & Com06_ForSql(PI_HdStruct.GOTANTOU, False) & "', ")
            strSql.AppendLine(" GENKAKE_FL = " & PI_HdStruct.GENKAKE_FL & ", ")
            strSql.AppendLine(" TAX_PROC_FL = " & PI_HdStruct.TAX_PROC_FL & ", ")
            strSql.AppendLine(" TAN_CD = '" & PI_HdStruct.TAN_CD & "', ")
            strSql.AppendLine(" BUKA_CD = '" & PI_HdStruct.BUKA_CD & "', ")
            strSql.AppendLine(" JIGYOU_CD = '" & PI_HdStruct.JIGYOU_CD & "', ")
            strSql.AppendLine(" KENMEI = N'" & Com06_ForSql(PI_HdStruct.KENMEI, False) & "', ")
            strSql.AppendLine(" NOUNYU_CD = '" & PI_HdStruct.NOUNYU_CD & "', ")
            strSql.AppendLine(" NOUNYU_NM1 = N'" & Com06_ForSql(PI_HdStruct.NOUNYU_NM1, False) & "', ")
            strSql.AppendLine(" NOUNYU_NM2 = N'" & Com06_ForSql(PI_HdStruct.NOUNYU_NM2, False) & "', ")
            strSql.AppendLine(" POST_NO = N'" & Com06_ForSql(PI_HdStruct.POST_NO, False) & "', ")
            strSql.AppendLine(" ADR1 = N'" & Com06_ForSql(PI_HdStruct.ADR1, False) & "', ")
            strSql.AppendLine(" ADR2 = N'" & Com06_ForSql(PI_HdStruct.ADR2, False) & "', ")
            strSql.AppendLine(" ADR3 = N'" & Com06_ForSql(PI_HdStruct.ADR3, False) & "', ")
            strSql.AppendLine(" ADR4 = N'" & Com06_ForSql(PI_HdStruct.ADR4, False) & "', ")
            strSql.AppendLine(" TELNO = N'" & Com06_ForSql(PI_HdStruct.TELNO, False) & "', ")
            strSql.AppendLine(" FAXNO = N'" & Com06_ForSql(PI_HdStruct.FAXNO, False) & "', ")
            strSql.AppendLine(" NOUNYU_GOTANTOU = N'" & Com06_ForSql(PI_HdStruct.NOUNYU_GOTANTOU, False) & "', ")
            strSql.AppendLine(" TEKI_CD = '" & PI_HdStruct.TEKI_CD & "', ")
            strSql.AppendLine(" TEKI_NM1 = N'" & Com06_ForSql(PI_HdStruct.TEKI_NM1, False) & "', ")
            strSql.AppendLine(" TEKI_NM2 = N'" & Com06_ForSql(PI_HdStruct.TEKI_NM2, False) & "', ")
            strSql.AppendLine(" TUKA_CD = '" & PI_HdStruct.TUKA_CD & "', ")
            strSql.AppendLine(" RATE = " & PI_HdStruct.RATE & ", ")
            strSql.AppendLine(" SHIP_VIA = N'" & Com06_ForSql(PI_HdStruct.SHIP_VIA, False) & "', ")
            strSql.AppendLine(" VESSEL_NAME_TITLE = N'" & Com06_ForSql(PI_HdStruct.VESSEL_NAME_TITLE, False) & "', ")
            strSql.AppendLine(" VESSEL_NAME = N'" & Com06_ForSql(PI_HdStruct.VESSEL_NAME, False) & "', ")
            strSql.AppendLine(" MEMO = N'" & Com06_ForSql(PI_HdStruct.MEMO, False) & "', ")
            strSql.AppendLine(" FILE_PATH = N'" & Com06_ForSql(PI_HdStruct.FILE_PATH, False) & "', ")
            strSql.AppendLine(" DEN_FL = " & PI_HdStruct.DEN_FL & ", ")

            strSql.AppendLine(" DEN_GAI_FL = " & PI_HdStruct.DEN_GAI_FL & ", ")

            ' Totals follow the same rules as in Insert_D06_JYU_HD: only Add or Upd lines without
            ' DelChk count, so lines marked Skip add nothing to TOTAL_KIN or LINE_CNT.
            Dim intRowCount As Integer = 0
            Dim decTotalKin As Decimal = 0

            For intdx As Integer = 0 To PI_HdStruct.Bd.Count - 1

                With PI_HdStruct.Bd(intdx)

                    If .KousinSiji = enmKouSiji.Add Or
                               .KousinSiji = enmKouSiji.Upd Then

                        If .DelChk = False Then
                            decTotalKin += (.ZEIOFF + .IKKATUZEI)
                        End If

                        If .DelChk = False Then
                            If .DENKU_CD = "991" Or
                               .DENKU_CD = "992" Then


                                intRowCount += 1

                            ElseIf .LINE_NO < gunyNEBIKI_LAST_LINE_NO Then
                                intRowCount += 1
                            End If
                        End If

                    End If

                End With

            Next

            strSql.AppendLine(" TOTAL_KIN = " & decTotalKin & ", ")
            strSql.AppendLine(" LINE_CNT = " & intRowCount & ", ")

            strSql.AppendLine(" MNT_PG_ID = '" & Com06.Com06_ForSql(gstrPgID) & "', ")
            strSql.AppendLine(" MNT_PC_NM = N'" & gstrTanmatuName & "', ")

            strSql.AppendLine(" MNT_YMD = '" & PI_MntYmd & "', ")
            strSql.AppendLine(" CHG_YMD = '" & PI_MntYmd & "', ")
            strSql.AppendLine(" INPMAN = '" & PI_HdStruct.INPMAN & "', ")

            ' CNTER rises by one, so copies read before this save fail their next lock check.
            strSql.AppendLine(" CNTER = (CNTER + 1) ")

            strSql.AppendLine("WHERE ")
            strSql.AppendLine(" JDATA_NO = " & PI_HdStruct.JDATA_NO & " AND ")
            strSql.AppendLine(" KAISYA_CD = '" & PI_HdStruct.KAISYA_CD & "' ")

            Dim intRecodeCount As Integer

            intWorkRet = m_Com01.RunSql(strSql.ToString, intRecodeCount)

            Select Case intWorkRet

                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" &
                                vbNewLine &
                                "(受注データヘッダ　データNo[" & PI_HdStruct.JDATA_NO & "])"
                    Exit Function

                Case Com01Def.Com01Err.Ok
                    ' Zero rows means the header was not found after the lock, and C_ERROR is
                    ' returned.
                    If intRecodeCount = 0 Then
                        PO_ErrMsg = "更新データがありませんでした。" &
                                    vbNewLine &
                                    "(受注データヘッダ　データNo[" & PI_HdStruct.JDATA_NO & "])"
                        Exit Function
                    End If

                Case Else
                    PO_ErrMsg = "受注データヘッダの更新に失敗しました。" &
                                vbNewLine &
                                "(受注データヘッダ　データNo[" & PI_HdStruct.JDATA_NO & "])"
                    Exit Function

            End Select

            Update_D06_JYU_HD = C_NORMAL

        Catch EX As Exception
            '------------------------------------
            '例外が発生した時の処理
            '------------------------------------

            With New System.Diagnostics.StackTrace().GetFrame(0)

                PO_ErrMsg = EX.Message &
                            vbNewLine &
                            vbNewLine &
                            .GetMethod().ReflectedType.ToString &
                            vbNewLine &
                            .GetMethod().Name()

            End With

        Finally
            '------------------------------------
            '終了処理
            '------------------------------------

        End Try

    End Function

    '----------------------------------------------------------------------------------
    '
    '  DB書き込み(D06_JYU_HD)-削除
    '
    '----------------------------------------------------------------------------------
    Public Function Delete_D06_JYU_HD(ByVal PI_KaisyaCd As String,
                                      ByVal PI_JDataNo As Integer,
                                      ByRef PO_ErrMsg As String) As Integer

        Const THIS_METHOD_NAME As String = "Delete_D06_JYU_HD"

        Delete_D06_JYU_HD = Com01Def.C_ERROR

        Dim intWorkRet As Integer

        Dim strSql As New StringBuilder

        Try

            PO_ErrMsg = ""

            strSql.Length = 0
            ' The row count is not checked, so deleting a header that is already gone still
            ' returns C_NORMAL.
            strSql.AppendLine("DELETE FROM D06_JYU_HD ")
            strSql.AppendLine("WHERE ")
            strSql.AppendLine(" JDATA_NO = " & PI_JDataNo & " AND ")
            strSql.AppendLine(" KAISYA_CD = '" & PI_KaisyaCd & "' ")

            Dim intRecodeCount As Integer

            intWorkRet = m_Com01.RunSql(strSql.ToString, intRecodeCount)

            Select Case intWorkRet

                Case Com01Def.Com01Err.Ok

                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" &
                                vbNewLine &
                                "(受注データヘッダ　データNo[" & PI_JDataNo & "])"
                    Exit Function

                Case Else
                    PO_ErrMsg = "受注データヘッダの更新に失敗しました。" &
                                vbNewLine &
                                "(受注データヘッダ　データNo[" & PI_JDataNo & "])"
                    Exit Function

            End Select

            Delete_D06_JYU_HD = C_NORMAL

        Catch EX As Exception
            '------------------------------------
            '例外が発生した時の処理
            '------------------------------------

            With New System.Diagnostics.StackTrace().GetFrame(0)

                PO_ErrMsg = EX.Message &
                            vbNewLine &
                            vbNewLine &
                            .GetMethod().ReflectedType.ToString &
                            vbNewLine &
                            .GetMethod().Name()

            End With

        Finally
            '------------------------------------
            '終了処理
            '------------------------------------

        End Try

    End Function

    '----------------------------------------------------------------------------------
    '
    '  DB書き込み(D07_JYU_BD)-追加
    '   
    '----------------------------------------------------------------------------------
    Public Function Insert_D07_JYU_BD(ByVal PI_KaisyaCd As String,
                                      ByVal PI_JDataNo As Integer,
                                      ByVal PI_JyuNo As String,
                                      ByRef PI_BdStruct As gtypJyuBd,
                                      ByVal PI_MntYmd As String,
                                      ByRef PO_ErrMsg As String) As Integer

        Const THIS_METHOD_NAME As String = "Insert_D07_JYU_BD"

        Insert_D07_JYU_BD = Com01Def.C_ERROR

        Dim intWorkRet As Integer

        Dim strSql As New StringBuilder

        Try

            PO_ErrMsg = ""

            '伝票ボディ・テーブルにデータを追加するＳＱＬ文の作成
            strSql.Length = 0
            ' Inserts one line under the given data number. JYU_NO comes from the header argument,
            ' and CNTER starts at 0.
            strSql.AppendLine(" INSERT INTO D07_JYU_BD (")
            strSql.AppendLine("  KAISYA_CD, ")
            strSql.AppendLine("  JDATA_NO, ")
            strSql.AppendLine("  JYU_NO, ")
            strSql.AppendLine("  JMEI_SEQ, ")
            strSql.AppendLine("  LINE_NO, ")
            strSql.AppendLine("  MDATA_NO, ")
            strSql.AppendLine("  MIT_NO, ")
            strSql.AppendLine("  DENKU_CD, ")
            strSql.AppendLine("  SYUKKA_FL, ")
            strSql.AppendLine("  SOUKO_CD, ")
            strSql.AppendLine("  HIN_CD, ")
            strSql.AppendLine("  LOT_RENBAN, ")
            strSql.AppendLine("  LOT_NO, ")
            strSql.AppendLine("  SELL_BY_YMD, ")
            strSql.AppendLine("  HIN_NM1, ")
            strSql.AppendLine("  KIKAKU, ")
            strSql.AppendLine("  HIN_SYU_CD, ")
            strSql.AppendLine("  KAZEI_CD, ")
            strSql.AppendLine("  ZEIRIT, ")
            strSql.AppendLine("  G_TANKA_FL, ")
            strSql.AppendLine("  TANKA_FL, ")
            strSql.AppendLine("  IRI_SUR, ")
            strSql.AppendLine("  CASE_SUR, ")
            strSql.AppendLine("  TANI_JUR, ")
            strSql.AppendLine("  JUR, ")
            strSql.AppendLine("  SUR, ")
            strSql.AppendLine("  TANI_NM, ")
            strSql.AppendLine("  TANKA, ")
            strSql.AppendLine("  KIN, ")
            strSql.AppendLine("  ZEIOFF, ")
            strSql.AppendLine("  ZEI, ")
            strSql.AppendLine("  IKKATUZEI, ")
            strSql.AppendLine("  GENTANKA, ")
            strSql.AppendLine("  GEN_ZEIOFF, ")
            strSql.AppendLine("  NOUKI_YMD, ")

            strSql.AppendLine("  GAI_TANKA, ")
            strSql.AppendLine("  GAI_KIN, ")

            strSql.AppendLine("  BIKOU, ")
            strSql.AppendLine("  BIKOU2, ")
            strSql.AppendLine("  SIRSK_CD, ")
            strSql.AppendLine("  HDATA_NO, ")
            strSql.AppendLine("  HTU_NO, ")
            strSql.AppendLine("  CHECK_MK, ")
            strSql.AppendLine("  TRK_YMD, ")
            strSql.AppendLine("  MNT_YMD, ")
            strSql.AppendLine("  CHG_YMD, ")
            strSql.AppendLine("  INPMAN, ")
            strSql.AppendLine("  CNTER ")
            strSql.AppendLine(" ) VALUES (")
            strSql.AppendLine("  '" & PI_KaisyaCd & "', ")
            strSql.AppendLine("  " & PI_JDataNo & ", ")
            strSql.AppendLine("  '" & Com06_ForSql(PI_JyuNo.Trim.PadLeft(9), False) & "', ")
            strSql.AppendLine("  " & PI_BdStruct.JMEI_SEQ & ", ")
            strSql.AppendLine("  " & PI_BdStruct.LINE_NO & ", ")
            ' The line's own MDATA_NO and MIT_NO are stored, separate from the header's estimate
            ' link; Update_D02_MIT_BD uses this line MDATA_NO.
            strSql.AppendLine("  " & PI_BdStruct.MDATA_NO & ", ")
            strSql.AppendLine("  '" & Com06_ForSql(PI_BdStruct.MIT_NO.Trim.PadLeft(9), False) & "', ")
            strSql.AppendLine("  '" & PI_BdStruct.DENKU_CD & "', ")
            strSql.AppendLine("  " & PI_BdStruct.SYUKKA_FL & ", ")
            strSql.AppendLine("  '" & PI_BdStruct.SOUKO_CD & "', ")
            strSql.AppendLine("  '" & PI_BdStruct.HIN_CD & "', ")
            strSql.AppendLine("  " & PI_BdStruct.LOT_RENBAN & ", ")
            strSql.AppendLine("  '" & PI_BdStruct.LOT_NO & "', ")
            strSql.AppendLine("  '" & PI_BdStruct.SELL_BY_YMD & "', ")
            strSql.AppendLine("  N'" & Com06_ForSql(PI_BdStruct.HIN_NM1, False) & "', ")
            strSql.AppendLine("  N'" & Com06_ForSql(PI_BdStruct.KIKAKU, False) & "', ")
            strSql.AppendLine("  '" & PI_BdStruct.HIN_SYU_CD & "', ")
            strSql.AppendLine("  '" & PI_BdStruct.KAZEI_CD & "', ")
            strSql.AppendLine("  " & PI_BdStruct.ZEIRIT & ", ")
            strSql.AppendLine("  '" & PI_BdStruct.G_TANKA_FL & "', ")
            strSql.AppendLine("  '" & PI_BdStruct.TANKA_FL & "', ")
            strSql.AppendLine("  " & PI_BdStruct.IRI_SUR & ", ")
            strSql.AppendLine("  " & PI_BdStruct.CASE_SUR & ", ")
            strSql.AppendLine("  " & PI_BdStruct.TANI_JUR & ", ")
            strSql.AppendLine("  " & PI_BdStruct.JUR & ", ")
            strSql.AppendLine("  " & PI_BdStruct.SUR & ", ")
            strSql.AppendLine("  N'" & Com06_ForSql(PI_BdStruct.TANI_NM, False) & "', ")
            strSql.AppendLine("  " & PI_BdStruct.TANKA & ", ")
            strSql.AppendLine("  " & PI_BdStruct.KIN & ", ")
            strSql.AppendLine("  " & PI_BdStruct.ZEIOFF & ", ")
            strSql.AppendLine("  " & PI_BdStruct.ZEI & ", ")
            strSql.AppendLine("  " & PI_BdStruct.IKKATUZEI & ", ")
            strSql.AppendLine("  " & PI_BdStruct.GENTANKA & ", ")
            strSql.AppendLine("  " & PI_BdStruct.GEN_ZEIOFF & ", ")
            strSql.AppendLine("  '" & PI_BdStruct.NOUKI_YMD & "', ")

            strSql.AppendLine("  " & PI_BdStruct.GAI_TANKA & ", ")
            strSql.AppendLine("  " & PI_BdStruct.GAI_KIN & ", ")

            strSql.AppendLine("  N'" & Com06_ForSql(PI_BdStruct.BIKOU, False) & "', ")
            strSql.AppendLine("  N'" & Com06_ForSql(PI_BdStruct.BIKOU2, False) & "', ")
            strSql.AppendLine(" '" & PI_BdStruct.SIRSK_CD & "', ")
            strSql.AppendLine(" " & PI_BdStruct.HDATA_NO & ", ")
            ' HTU_NO is trimmed and padded to nine characters, like the other document numbers.
            strSql.AppendLine(" '" & PI_BdStruct.HTU_NO.Trim.PadLeft(9) & "', ")
            strSql.AppendLine("  " & PI_BdStruct.CHECK_MK & ", ")
            ' TRK_YMD, MNT_YMD and CHG_YMD all take PI_MntYmd for a new line.
            strSql.AppendLine("  '" & PI_MntYmd & "', ")
            strSql.AppendLine("  '" & PI_MntYmd & "', ")
            strSql.AppendLine("  '" & PI_MntYmd & "', ")
            strSql.AppendLine("  '" & PI_BdStruct.INPMAN & "', ")
            strSql.AppendLine("  " & 0 & " ")
            strSql.AppendLine(" ) ")

            intWorkRet = m_Com01.RunSql(strSql.ToString)

            Select Case intWorkRet

                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" &
                                vbNewLine &
                                "(受注データボディ　データNo[" & PI_JDataNo & "]　明細SEQ[" & PI_BdStruct.JMEI_SEQ & "])"
                    Exit Function

                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" &
                                vbNewLine &
                                "(受注データボディ　データNo[" & PI_JDataNo & "]　明細SEQ[" & PI_BdStruct.JMEI_SEQ & "])"
                    Exit Function

                Case Com01Def.Com01Err.Ok

                Case Else
                    PO_ErrMsg = "受注データボディの追加に失敗しました。" &
                                vbNewLine &
                                "(受注データボディ　データNo[" & PI_JDataNo & "]　明細SEQ[" & PI_BdStruct.JMEI_SEQ & "])"
                    Exit Function

            End Select

            Insert_D07_JYU_BD = C_NORMAL

        Catch EX As Exception
            '------------------------------------
            '例外が発生した時の処理
            '------------------------------------

            With New System.Diagnostics.StackTrace().GetFrame(0)

                PO_ErrMsg = EX.Message &
                            vbNewLine &
                            vbNewLine &
                            .GetMethod().ReflectedType.ToString &
                            vbNewLine &
                            .GetMethod().Name()

            End With

        Finally
            '------------------------------------
            '終了処理
            '------------------------------------

        End Try

    End Function

    '----------------------------------------------------------------------------------
    '
    '  DB書き込み(D07_JYU_BD)-更新
    '
    '----------------------------------------------------------------------------------
    Public Function Update_D07_JYU_BD(ByVal PI_KaisyaCd As String,
                                      ByVal PI_JDataNo As Integer,
                                      ByVal PI_JyuNo As String,
                                      ByRef PI_BdStruct As gtypJyuBd,
                                      ByVal PI_MntYmd As String,
                                      ByRef PO_ErrMsg As String) As Integer

        Const THIS_METHOD_NAME As String = "Update_D07_JYU_BD"

        Update_D07_JYU_BD = Com01Def.C_ERROR

        Dim intWorkRet As Integer

        Dim strSql As New StringBuilder

        Try

            PO_ErrMsg = ""

            strSql.Length = 0
            ' The row is found by JDATA_NO, JMEI_SEQ and company code. KAISYA_CD, JDATA_NO,
            ' JMEI_SEQ and TRK_YMD are not rewritten.
            strSql.AppendLine(" UPDATE D07_JYU_BD SET ")
            strSql.AppendLine("  JYU_NO = '" & Com06_ForSql(PI_JyuNo.Trim.PadLeft(9), False) & "', ")
            strSql.AppendLine("  LINE_NO = " & PI_BdStruct.LINE_NO & ", ")
            strSql.AppendLine("  MDATA_NO = " & PI_BdStruct.MDATA_NO & ", ")
            strSql.AppendLine("  MIT_NO = '" & Com06_ForSql(PI_BdStruct.MIT_NO.Trim.PadLeft(9), False) & "', ")
            strSql.AppendLine("  DENKU_CD = '" & PI_BdStruct.DENKU_CD & "', ")
            strSql.AppendLine("  SYUKKA_FL = " & PI_BdStruct.SYUKKA_FL & ", ")

            strSql.AppendLine("  SOUKO_CD = '" & PI_BdStruct.SOUKO_CD & "', ")
            strSql.AppendLine("  HIN_CD = '" & PI_BdStruct.HIN_CD & "', ")
            strSql.AppendLine("  LOT_RENBAN = " & PI_BdStruct.LOT_RENBAN & ", ")
            strSql.AppendLine("  LOT_NO = '" & PI_BdStruct.LOT_NO & "', ")
            strSql.AppendLine("  SELL_BY_YMD = '" & PI_BdStruct.SELL_BY_YMD & "', ")
            strSql.AppendLine("  HIN_NM1 = N'" & Com06_ForSql(PI_BdStruct.HIN_NM1, False) & "', ")
            strSql.AppendLine("  KIKAKU = N'" & Com06_ForSql(PI_BdStruct.KIKAKU, False) & "', ")
            strSql.AppendLine("  HIN_SYU_CD = '" & PI_BdStruct.HIN_SYU_CD & "', ")
            strSql.AppendLine("  KAZEI_CD = '" & PI_BdStruct.KAZEI_CD & "', ")
            strSql.AppendLine("  ZEIRIT = " & PI_BdStruct.ZEIRIT & ", ")
            strSql.AppendLine("  G_TANKA_FL = '" & PI_BdStruct.G_TANKA_FL & "', ")
            strSql.AppendLine("  TANKA_FL = '" & PI_BdStruct.TANKA_FL & "', ")
            strSql.AppendLine("  IRI_SUR = " & PI_BdStruct.IRI_SUR & ", ")
            strSql.AppendLine("  CASE_SUR = '" & PI_BdStruct.CASE_SUR & "', ")
            strSql.AppendLine("  TANI_JUR = " & PI_BdStruct.TANI_JUR & ", ")
            strSql.AppendLine("  SUR = " & PI_BdStruct.SUR & ", ")
            strSql.AppendLine("  TANI_NM = N'" & Com06_ForSql(PI_BdStruct.TANI_NM, False) & "', ")

            ' A JUR above 9999999 is written as 0 instead of its value: 12000000 is stored as 0,
            ' while 9999999 is stored unchanged.
            If PI_BdStruct.JUR <= 9999999 Then
                strSql.AppendLine("  JUR = " & PI_BdStruct.JUR & ", ")
            Else
                strSql.AppendLine("  JUR = 0, ")
            End If

            strSql.AppendLine("  TANKA = " & PI_BdStruct.TANKA & ", ")
            strSql.AppendLine("  KIN = " & PI_BdStruct.KIN & ", ")
            strSql.AppendLine("  ZEIOFF = " & PI_BdStruct.ZEIOFF & ", ")
            strSql.AppendLine("  ZEI = " & PI_BdStruct.ZEI & ", ")
            strSql.AppendLine("  IKKATUZEI = " & PI_BdStruct.IKKATUZEI & ", ")
            strSql.AppendLine("  GENTANKA = " & PI_BdStruct.GENTANKA & ", ")
            strSql.AppendLine("  GEN_ZEIOFF = " & PI_BdStruct.GEN_ZEIOFF & ", ")
            strSql.AppendLine("  NOUKI_YMD = '" & PI_BdStruct.NOUKI_YMD & "', ")

            strSql.AppendLine("  GAI_TANKA = " & PI_BdStruct.GAI_TANKA & ", ")
            strSql.AppendLine("  GAI_KIN = " & PI_BdStruct.GAI_KIN & ", ")

            strSql.AppendLine("  BIKOU = N'" & Com06_ForSql(PI_BdStruct.BIKOU, False) & "', ")
            strSql.AppendLine("  BIKOU2 = N'" & Com06_ForSql(PI_BdStruct.BIKOU2, False) & "', ")
            strSql.AppendLine("  CHECK_MK = " & PI_BdStruct.CHECK_MK & ", ")
            strSql.AppendLine("  SIRSK_CD = '" & PI_BdStruct.SIRSK_CD & "', ")

            strSql.AppendLine("  HDATA_NO = " & PI_BdStruct.HDATA_NO & ", ")
            strSql.AppendLine("  HTU_NO = '" & PI_BdStruct.HTU_NO.Trim.PadLeft(9) & "', ")
            strSql.AppendLine("  MNT_YMD = '" & PI_MntYmd & "', ")
            strSql.AppendLine("  CHG_YMD = '" & PI_MntYmd & "', ")
            strSql.AppendLine("  INPMAN = '" & PI_BdStruct.INPMAN & "', ")
            ' CNTER rises by one on each line update, as it does for the header.
            strSql.AppendLine("  CNTER = (CNTER + 1) ")
            strSql.AppendLine(" WHERE ")
            strSql.AppendLine("  JDATA_NO = " & PI_JDataNo & " AND ")
            strSql.AppendLine("  JMEI_SEQ = " & PI_BdStruct.JMEI_SEQ & " AND ")
            strSql.AppendLine("  KAISYA_CD = '" & PI_KaisyaCd & "' ")

            Dim intRecordCnt As Integer

            intWorkRet = m_Com01.RunSql(strSql.ToString, intRecordCnt)

            Select Case intWorkRet

                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" &
                                vbNewLine &
                                "(受注データボディ　データNo[" & PI_JDataNo & "]　明細SEQ[" & PI_BdStruct.JMEI_SEQ & "])"
                    Exit Function

                Case Com01Def.Com01Err.Ok
                    ' Zero rows means the line was not found, and C_ERROR is returned.
                    If intRecordCnt = 0 Then
                        PO_ErrMsg = "更新データがありませんでした。" &
                                    vbNewLine &
                                    "(受注データボディ　データNo[" & PI_JDataNo & "]　明細SEQ[" & PI_BdStruct.JMEI_SEQ & "])"
                        Exit Function
                    End If

                Case Else
                    PO_ErrMsg = "受注データボディの更新に失敗しました。" &
                                vbNewLine &
                                "(受注データボディ　データNo[" & PI_JDataNo & "]　明細SEQ[" & PI_BdStruct.JMEI_SEQ & "])"
                    Exit Function

            End Select

            Update_D07_JYU_BD = C_NORMAL

        Catch EX As Exception
            '------------------------------------
            '例外が発生した時の処理
            '------------------------------------

            With New System.Diagnostics.StackTrace().GetFrame(0)

                PO_ErrMsg = EX.Message &
                            vbNewLine &
                            vbNewLine &
                            .GetMethod().ReflectedType.ToString &
                            vbNewLine &
                            .GetMethod().Name()

            End With

        Finally
            '------------------------------------
            '終了処理
            '------------------------------------

        End Try

    End Function

    '----------------------------------------------------------------------------------
    '
    '  DB書き込み(D07_JYU_BD)-削除
    '   
    '----------------------------------------------------------------------------------
    Public Function Delete_D07_JYU_BD(ByVal PI_KaisyaCd As String,
                                      ByVal PI_JDataNo As Integer,
                                      ByRef PO_ErrMsg As String,
                                      Optional PI_JMeiSeq As Integer = -1) As Integer

        Const THIS_METHOD_NAME As String = "Delete_D07_JYU_BD"

        Delete_D07_JYU_BD = Com01Def.C_ERROR

        Dim intWorkRet As Integer

        Dim strSql As String

        Try

            PO_ErrMsg = ""

            strSql = ""
            strSql += "DELETE FROM D07_JYU_BD "
            strSql += "WHERE "
            strSql += " JDATA_NO = " & PI_JDataNo & " AND "

            ' With the default -1, every line of the order is deleted; any other value deletes
            ' only that JMEI_SEQ. The row count is not checked, so deleting nothing still
            ' succeeds.
            If PI_JMeiSeq <> -1 Then
                strSql += " JMEI_SEQ = " & PI_JMeiSeq & " AND "
            End If

            strSql += " KAISYA_CD = '" & PI_KaisyaCd & "' "

            Dim intRecordCnt As Integer

            intWorkRet = m_Com01.RunSql(strSql, intRecordCnt)

            Select Case intWorkRet

                Case Com01Def.Com01Err.Ok

                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。"
                    ' The message names the single line, or all lines for a whole-order delete.
                    If PI_JMeiSeq <> -1 Then
                        PO_ErrMsg += "" &
                                vbNewLine &
                                "(受注データボディ　データNo[" & PI_JDataNo & "]　明細SEQ[" & PI_JMeiSeq & "])"
                    Else

                        PO_ErrMsg += "" &
                                vbNewLine &
                                "(受注データボディ　データNo[" & PI_JDataNo & "]　明細SEQ[全て])"
                    End If
                    Exit Function

                Case Else
                    PO_ErrMsg = "受注データボディの更新に失敗しました。"

                    If PI_JMeiSeq <> -1 Then
                        PO_ErrMsg += "" &
                                vbNewLine &
                                "(受注データボディ　データNo[" & PI_JDataNo & "]　明細SEQ[" & PI_JMeiSeq & "])"
                    Else

                        PO_ErrMsg += "" &
                                vbNewLine &
                                "(受注データボディ　データNo[" & PI_JDataNo & "]　明細SEQ[全て])"
                    End If

                    Exit Function

            End Select

            Delete_D07_JYU_BD = C_NORMAL

        Catch EX As Exception
            '------------------------------------
            '例外が発生した時の処理
            '------------------------------------

            With New System.Diagnostics.StackTrace().GetFrame(0)

                PO_ErrMsg = EX.Message &
                            vbNewLine &
                            vbNewLine &
                            .GetMethod().ReflectedType.ToString &
                            vbNewLine &
                            .GetMethod().Name()

            End With

        Finally
            '------------------------------------
            '終了処理
            '------------------------------------

        End Try

    End Function

    '----------------------------------------------------------------------------------
    '
    '  DB書き込み(D08_JYU_SYUKKA)-削除
    '
    '----------------------------------------------------------------------------------
    Public Function Delete_D08_JYU_SYUKKA_All(ByVal PI_KaisyaCd As String,
                                      ByVal PI_JDataNo As Integer,
                                      ByRef PO_ErrMsg As String) As Integer

        Const THIS_METHOD_NAME As String = "Delete_D08_JYU_SYUKKA_All"

        Delete_D08_JYU_SYUKKA_All = Com01Def.C_ERROR

        Dim intWorkRet As Integer

        Dim strSql As String

        Try

            PO_ErrMsg = ""

            strSql = ""
            ' Removes all shipment history of one order. Zero deleted rows still returns C_NORMAL.
            strSql += "DELETE FROM D08_JYU_SYUKKA "
            strSql += "WHERE "
            strSql += " JDATA_NO = " & PI_JDataNo & " AND "
            strSql += " KAISYA_CD = '" & PI_KaisyaCd & "' "

            Dim intRecordCnt As Integer

            intWorkRet = m_Com01.RunSql(strSql, intRecordCnt)

            Select Case intWorkRet

                Case Com01Def.Com01Err.Ok

                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" &
                                vbNewLine &
                                "(受注出荷履歴　データNo[" & PI_JDataNo & "])"
                    Exit Function

                Case Else
                    PO_ErrMsg = "受注出荷履歴の更新に失敗しました。" &
                                vbNewLine &
                                "(受注出荷履歴　データNo[" & PI_JDataNo & "])"
                    Exit Function

            End Select

            Delete_D08_JYU_SYUKKA_All = C_NORMAL

        Catch EX As Exception
            '------------------------------------
            '例外が発生した時の処理
            '------------------------------------

            With New System.Diagnostics.StackTrace().GetFrame(0)

                PO_ErrMsg = EX.Message &
                            vbNewLine &
                            vbNewLine &
                            .GetMethod().ReflectedType.ToString &
                            vbNewLine &
                            .GetMethod().Name()

            End With

        Finally
            '------------------------------------
            '終了処理
            '------------------------------------

        End Try

    End Function

    '----------------------------------------------------------------------------------
    '
    '  DB書き込み(DR06_JYU_HD_LOG)-追加
    '
    '----------------------------------------------------------------------------------
    Public Function Insert_DR06_JYU_HD_LOG(ByVal PI_KaisyaCd As String,
                                           ByVal PI_JDataNo As Integer,
                                           ByVal PI_LogKbn As genmLogKbn,
                                           ByVal PI_MntYmd As String,
                                           ByRef PO_ErrMsg As String) As Integer

        Const THIS_METHOD_NAME As String = "Insert_DR06_JYU_HD_LOG"

        Insert_DR06_JYU_HD_LOG = Com01Def.C_ERROR

        Dim intWorkRet As Integer

        Dim strSql As New StringBuilder

        Try

            PO_ErrMsg = ""

            strSql.Length = 0
            ' Copies the current header row into the history table with INSERT ... SELECT, so it
            ' must run while the D06_JYU_HD row exists and after the writes whose result should be
            ' recorded.
            strSql.AppendLine("INSERT INTO DR06_JYU_HD_LOG (")
            strSql.AppendLine(" KAISYA_CD, ")
            strSql.AppendLine(" JDATA_NO, ")
            strSql.AppendLine(" JYU_NO, ")
            strSql.AppendLine(" MDATA_NO, ")
            strSql.AppendLine(" MIT_NO, ")
            strSql.AppendLine(" SETL_YMD, ")
            strSql.AppendLine(" DEN_YMD, ")
            strSql.AppendLine(" NOUKI_YMD, ")
            strSql.AppendLine(" TIKU_CD, ")
            strSql.AppendLine(" TOKSK_TNO, ")
            strSql.AppendLine(" TOKSK_CD, ")
            strSql.AppendLine(" TOKSK_NM1, ")
            strSql.AppendLine(" TOKSK_NM2, ")
            strSql.AppendLine(" GOTANTOU, ")
            strSql.AppendLine(" GENKAKE_FL, ")
            strSql.AppendLine(" TAX_PROC_FL, ")
            strSql.AppendLine(" TAN_CD, ")
            strSql.AppendLine(" BUKA_CD, ")
            strSql.AppendLine(" JIGYOU_CD, ")
            strSql.AppendLine(" KENMEI, ")
            strSql.AppendLine(" NOUNYU_CD, ")
            strSql.AppendLine(" NOUNYU_NM1, ")
            strSql.AppendLine(" NOUNYU_NM2, ")
            strSql.AppendLine(" POST_NO, ")
            strSql.AppendLine(" ADR1, ")
            strSql.AppendLine(" ADR2, ")
            strSql.AppendLine(" ADR3, ")
            strSql.AppendLine(" ADR4, ")
            strSql.AppendLine(" TELNO, ")
            strSql.AppendLine(" FAXNO, ")
            strSql.AppendLine(" NOUNYU_GOTANTOU, ")
            strSql.AppendLine(" TEKI_CD, ")
            strSql.AppendLine(" TEKI_NM1, ")
            strSql.AppendLine(" TEKI_NM2, ")
            strSql.AppendLine(" TUKA_CD, ")
            strSql.AppendLine(" RATE, ")
            strSql.AppendLine(" SHIP_VIA, ")
            strSql.AppendLine(" VESSEL_NAME_TITLE, ")
            strSql.AppendLine(" VESSEL_NAME, ")
            strSql.AppendLine(" MEMO, ")
            strSql.AppendLine(" FILE_PATH, ")
            strSql.AppendLine(" DEN_FL, ")

            strSql.AppendLine(" DEN_GAI_FL, ")

            strSql.AppendLine(" IMPORT_FL, ")
            strSql.AppendLine(" LOG_FL, ")
            strSql.AppendLine(" TOTAL_KIN, ")
            strSql.AppendLine(" LINE_CNT, ")
            strSql.AppendLine(" MNT_PG_ID, ")
            strSql.AppendLine(" MNT_PC_NM, ")
            strSql.AppendLine(" TRK_YMD, ")
            strSql.AppendLine(" MNT_YMD, ")
            strSql.AppendLine(" CHG_YMD, ")
            strSql.AppendLine(" INPMAN, ")
            strSql.AppendLine(" CNTER ")
            strSql.AppendLine(") ")
            strSql.AppendLine("SELECT ")
            strSql.AppendLine(" JH.KAISYA_CD, ")
            strSql.AppendLine(" JH.JDATA_NO, ")
            strSql.AppendLine(" JH.JYU_NO, ")
            strSql.AppendLine(" JH.MDATA_NO, ")
            strSql.AppendLine(" JH.MIT_NO, ")
            strSql.AppendLine(" JH.SETL_YMD, ")
            strSql.AppendLine(" JH.DEN_YMD, ")
            strSql.AppendLine(" JH.NOUKI_YMD, ")
            strSql.AppendLine(" JH.TIKU_CD, ")
            strSql.AppendLine(" JH.TOKSK_TNO, ")
            strSql.AppendLine(" JH.TOKSK_CD, ")
            strSql.AppendLine(" JH.TOKSK_NM1, ")
            strSql.AppendLine(" JH.TOKSK_NM2, ")
            strSql.AppendLine(" JH.GOTANTOU, ")
            strSql.AppendLine(" JH.GENKAKE_FL, ")
            strSql.AppendLine(" JH.TAX_PROC_FL, ")
            strSql.AppendLine(" JH.TAN_CD, ")
            strSql.AppendLine(" JH.BUKA_CD, ")
            strSql.AppendLine(" JH.JIGYOU_CD, ")
            strSql.AppendLine(" JH.KENMEI, ")
            strSql.AppendLine(" JH.NOUNYU_CD, ")
            strSql.AppendLine(" JH.NOUNYU_NM1, ")
            strSql.AppendLine(" JH.NOUNYU_NM2, ")
            strSql.AppendLine(" JH.POST_NO, ")
            strSql.AppendLine(" JH.ADR1, ")
            strSql.AppendLine(" JH.ADR2, ")
            strSql.AppendLine(" JH.ADR3, ")
            strSql.AppendLine(" JH.ADR4, ")
            strSql.AppendLine(" JH.TELNO, ")
            strSql.AppendLine(" JH.FAXNO, ")
            strSql.AppendLine(" JH.NOUNYU_GOTANTOU, ")
            strSql.AppendLine(" JH.TEKI_CD, ")
            strSql.AppendLine(" JH.TEKI_NM1, ")
            strSql.AppendLine(" JH.TEKI_NM2, ")
            strSql.AppendLine(" JH.TUKA_CD, ")
            strSql.AppendLine(" JH.RATE, ")
            strSql.AppendLine(" JH.SHIP_VIA, ")
            strSql.AppendLine(" JH.VESSEL_NAME_TITLE, ")
            strSql.AppendLine(" JH.VESSEL_NAME, ")
            strSql.AppendLine(" JH.MEMO, ")
            strSql.AppendLine(" JH.FILE_PATH, ")
            strSql.AppendLine(" JH.DEN_FL, ")

            strSql.AppendLine(" DEN_GAI_FL, ")

            strSql.AppendLine(" JH.IMPORT_FL, ")
            ' LOG_FL receives the log kind, quoted as text.
            strSql.AppendLine(" '" & PI_LogKbn & "', ")
            strSql.AppendLine(" JH.TOTAL_KIN, ")
            strSql.AppendLine(" JH.LINE_CNT, ")
            strSql.AppendLine(" '" & Com06.Com06_ForSql(gstrPgID) & "', ")
            strSql.AppendLine(" '" & gstrTanmatuName & "', ")
            ' TRK_YMD is copied from the row, while MNT_YMD and CHG_YMD take PI_MntYmd, the time
            ' of this save.
            strSql.AppendLine(" JH.TRK_YMD, ")
            strSql.AppendLine(" '" & PI_MntYmd & "', ")
            strSql.AppendLine(" '" & PI_MntYmd & "', ")
            ' For a delete, the operator recorded is gstrInpMan, the current user; otherwise the
            ' row's own INPMAN is kept.
            If PI_LogKbn = FKDef.genmLogKbn.Delete Then
                strSql.AppendLine(" '" & gstrInpMan & "', ")
            Else
                strSql.AppendLine(" JH.INPMAN, ")
            End If
            ' The row's CNTER is copied, so each history row records the counter value the header
            ' had at that moment.
            strSql.AppendLine(" JH.CNTER ")
            strSql.AppendLine("FROM ")
            strSql.AppendLine(" D06_JYU_HD AS JH ")
            strSql.AppendLine("WHERE ")
            strSql.AppendLine(" JH.JDATA_NO = " & PI_JDataNo & " AND ")
            strSql.AppendLine(" JH.KAISYA_CD = '" & PI_KaisyaCd & "' ")

            intWorkRet = m_Com01.RunSql(strSql.ToString)

            Select Case intWorkRet

                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" &
                                vbNewLine &
                                "(受注履歴データヘッダ　データNo[" & PI_JDataNo & "]　更新日時[" & PI_MntYmd & "])"
                    Exit Function

                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" &
                                vbNewLine &
                                "(受注履歴データヘッダ　データNo[" & PI_JDataNo & "]　更新日時[" & PI_MntYmd & "])"
                    Exit Function

                Case Com01Def.Com01Err.Ok

                Case Else
                    PO_ErrMsg = "受注履歴データヘッダの追加に失敗しました。" &
                                vbNewLine &
                                "(受注履歴データヘッダ　データNo[" & PI_JDataNo & "]　更新日時[" & PI_MntYmd & "])"
                    Exit Function

            End Select

            Insert_DR06_JYU_HD_LOG = C_NORMAL

        Catch EX As Exception
            '------------------------------------
            '例外が発生した時の処理
            '------------------------------------

            With New System.Diagnostics.StackTrace().GetFrame(0)

                PO_ErrMsg = EX.Message &
                            vbNewLine &
                            vbNewLine &
                            .GetMethod().ReflectedType.ToString &
                            vbNewLine &
                            .GetMethod().Name()

            End With

        Finally
            '------------------------------------
            '終了処理
            '------------------------------------

        End Try

    End Function

    '----------------------------------------------------------------------------------
    '
    '  DB書き込み(DR07_JYU_BD_LOG)-追加(全て)
    '
    '----------------------------------------------------------------------------------
    Public Function Insert_DR07_JYU_BD_LOG_All(ByVal PI_KaisyaCd As String,
                                               ByVal PI_JDataNo As Integer,
                                               ByVal PI_LogKbn As genmLogKbn,
                                               ByVal PI_MntYmd As String,
                                               ByRef PO_ErrMsg As String) As Integer

        Const THIS_METHOD_NAME As String = "Insert_DR07_JYU_BD_LOG_All"

        Insert_DR07_JYU_BD_LOG_All = Com01Def.C_ERROR

        Dim intWorkRet As Integer

        Dim strSql As New StringBuilder


        Try

            PO_ErrMsg = ""

            strSql.Length = 0

            ' Copies every line of the order in one INSERT ... SELECT, with the same timestamp
            ' rules as the header log. The line history has no log-kind column, so PI_LogKbn here
            ' only chooses where INPMAN comes from.
            strSql.AppendLine(" INSERT INTO DR07_JYU_BD_LOG (")
            strSql.AppendLine(" KAISYA_CD, ")
            strSql.AppendLine(" JDATA_NO, ")
            strSql.AppendLine(" JYU_NO, ")
            strSql.AppendLine(" JMEI_SEQ, ")
            strSql.AppendLine(" LINE_NO, ")
            strSql.AppendLine(" MDATA_NO, ")
            strSql.AppendLine(" MIT_NO, ")
            strSql.AppendLine(" DENKU_CD, ")
            strSql.AppendLine(" SYUKKA_FL, ")
            strSql.AppendLine(" SOUKO_CD, ")
            strSql.AppendLine(" HIN_CD, ")
            strSql.AppendLine(" LOT_RENBAN, ")
            strSql.AppendLine(" LOT_NO, ")
            strSql.AppendLine(" SELL_BY_YMD, ")
            strSql.AppendLine(" HIN_NM1, ")
            strSql.AppendLine(" KIKAKU, ")
            strSql.AppendLine(" HIN_SYU_CD, ")
            strSql.AppendLine(" KAZEI_CD, ")
            strSql.AppendLine(" ZEIRIT, ")
            strSql.AppendLine(" G_TANKA_FL, ")
            strSql.AppendLine(" TANKA_FL, ")
            strSql.AppendLine(" IRI_SUR, ")
            strSql.AppendLine(" CASE_SUR, ")
            strSql.AppendLine(" TANI_JUR, ")
            strSql.AppendLine(" SUR, ")
            strSql.AppendLine(" TANI_NM, ")
            strSql.AppendLine(" JUR, ")
            strSql.AppendLine(" TANKA, ")
            strSql.AppendLine(" KIN, ")
            strSql.AppendLine(" ZEIOFF, ")
            strSql.AppendLine(" ZEI, ")
            strSql.AppendLine(" IKKATUZEI, ")
            strSql.AppendLine(" GENTANKA, ")
            strSql.AppendLine(" GEN_ZEIOFF, ")
            strSql.AppendLine(" NOUKI_YMD, ")

            strSql.AppendLine(" GAI_TANKA, ")
            strSql.AppendLine(" GAI_KIN, ")

            strSql.AppendLine(" BIKOU, ")
            strSql.AppendLine(" BIKOU2, ")
            strSql.AppendLine(" SIRSK_CD, ")
            strSql.AppendLine(" HDATA_NO, ")
            strSql.AppendLine(" HTU_NO, ")
            strSql.AppendLine(" CHECK_MK, ")
            strSql.AppendLine(" TRK_YMD, ")
            strSql.AppendLine(" MNT_YMD, ")
            strSql.AppendLine(" CHG_YMD, ")
            strSql.AppendLine(" INPMAN, ")
            strSql.AppendLine(" CNTER ")
            strSql.AppendLine(" ) ")
            strSql.AppendLine(" SELECT ")
            strSql.AppendLine(" JB.KAISYA_CD, ")
            strSql.AppendLine(" JB.JDATA_NO, ")
            strSql.AppendLine(" JB.JYU_NO, ")
            strSql.AppendLine(" JB.JMEI_SEQ, ")
            strSql.AppendLine(" JB.LINE_NO, ")
            strSql.AppendLine(" JB.MDATA_NO, ")
            strSql.AppendLine(" JB.MIT_NO, ")
            strSql.AppendLine(" JB.DENKU_CD, ")
            strSql.AppendLine(" JB.SYUKKA_FL, ")
            strSql.AppendLine(" JB.SOUKO_CD, ")
            strSql.AppendLine(" JB.HIN_CD, ")
            strSql.AppendLine(" JB.LOT_RENBAN, ")
            strSql.AppendLine(" JB.LOT_NO, ")
            strSql.AppendLine(" JB.SELL_BY_YMD, ")
            strSql.AppendLine(" JB.HIN_NM1, ")
            strSql.AppendLine(" JB.KIKAKU, ")
            strSql.AppendLine(" JB.HIN_SYU_CD, ")
            strSql.AppendLine(" JB.KAZEI_CD, ")
            strSql.AppendLine(" JB.ZEIRIT, ")
            strSql.AppendLine(" JB.G_TANKA_FL, ")
            strSql.AppendLine(" JB.TANKA_FL, ")
            strSql.AppendLine(" JB.IRI_SUR, ")
            strSql.AppendLine(" JB.CASE_SUR, ")
            strSql.AppendLine(" JB.TANI_JUR, ")
            strSql.AppendLine(" JB.SUR, ")
            strSql.AppendLine(" JB.TANI_NM, ")
            strSql.AppendLine(" JB.JUR, ")
            strSql.AppendLine(" JB.TANKA, ")
            strSql.AppendLine(" JB.KIN, ")
            strSql.AppendLine(" JB.ZEIOFF, ")
            strSql.AppendLine(" JB.ZEI, ")
            strSql.AppendLine(" JB.IKKATUZEI, ")
            strSql.AppendLine(" JB.GENTANKA, ")
            strSql.AppendLine(" JB.GEN_ZEIOFF, ")
            strSql.AppendLine(" JB.NOUKI_YMD, ")

            strSql.AppendLine(" JB.GAI_TANKA, ")
            strSql.AppendLine(" JB.GAI_KIN, ")

            strSql.AppendLine(" JB.BIKOU, ")
            strSql.AppendLine(" JB.BIKOU2, ")
            strSql.AppendLine(" JB.SIRSK_CD, ")
            strSql.AppendLine(" JB.HDATA_NO, ")
            strSql.AppendLine(" JB.HTU_NO, ")
            strSql.AppendLine(" JB.CHECK_MK, ")
            strSql.AppendLine(" JB.TRK_YMD, ")
            strSql.AppendLine(" '" & PI_MntYmd & "', ")
            strSql.AppendLine(" '" & PI_MntYmd & "', ")
            ' As in the header log, a delete records gstrInpMan, and other kinds keep each line's
            ' INPMAN.
            If PI_LogKbn = FKDef.genmLogKbn.Delete Then
                strSql.AppendLine(" '" & gstrInpMan & "', ")
            Else
                strSql.AppendLine(" JB.INPMAN, ")
            End If
            strSql.AppendLine(" JB.CNTER ")
            strSql.AppendLine(" FROM ")
            strSql.AppendLine(" D07_JYU_BD AS JB ")
            strSql.AppendLine(" WHERE ")
            strSql.AppendLine(" JB.JDATA_NO = " & PI_JDataNo & " AND ")
            strSql.AppendLine(" JB.KAISYA_CD = '" & PI_KaisyaCd & "' ")

            intWorkRet = m_Com01.RunSql(strSql.ToString)

            Select Case intWorkRet

                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" &
                                vbNewLine &
                                "(受注履歴データボディ　データNo[" & PI_JDataNo & "]　明細SEQ[全て]　更新日時[" & PI_MntYmd & "])"
                    Exit Function

                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" &
                                vbNewLine &
                                "(受注履歴データボディ　データNo[" & PI_JDataNo & "]　明細SEQ[全て]　更新日時[" & PI_MntYmd & "])"
                    Exit Function

                Case Com01Def.Com01Err.Ok

                Case Else
                    PO_ErrMsg = "受注履歴データボディの追加に失敗しました。" &
                                vbNewLine &
                                "(受注履歴データボディ　データNo[" & PI_JDataNo & "]　明細SEQ[全て]　更新日時[" & PI_MntYmd & "])"
                    Exit Function

            End Select

            Insert_DR07_JYU_BD_LOG_All = C_NORMAL

        Catch EX As Exception
            '------------------------------------
            '例外が発生した時の処理
            '------------------------------------

            With New System.Diagnostics.StackTrace().GetFrame(0)

                PO_ErrMsg = EX.Message &
                            vbNewLine &
                            vbNewLine &
                            .GetMethod().ReflectedType.ToString &
                            vbNewLine &
                            .GetMethod().Name()

            End With

        Finally
            '------------------------------------
            '終了処理
            '------------------------------------

        End Try

    End Function

#End Region

#Region "列挙型"

    ''' <summary>
    ''' Update instruction carried by each header and line. The write paths act on Add, Upd and Del;
    ''' Skip, the value Initialize sets, means leave the record as it is.
    ''' </summary>
    Public Enum enmKouSiji As Integer
        Del = -1
        Skip = 0
        Add = 1
        Upd = 2
    End Enum

#End Region

#Region "構造体"

    ''' <summary>
    ''' One order line, as filled by SetToStructBd and written by the D07_JYU_BD functions, plus
    ''' lookup and aggregate values that are only read here. Being a Structure, it is copied on
    ''' assignment and on List.Add, so an item taken from a List(Of gtypJyuBd) must be written back
    ''' by index for edits to stick.
    ''' </summary>
    Public Structure gtypJyuBd

        ''' <summary>
        ''' DelChk set to True keeps the line out of TOTAL_KIN and LINE_CNT, even when it is flagged
        ''' Add or Upd.
        ''' </summary>
        Public DelChk As Boolean

        Public JMEI_SEQ As Integer
        Public HMEI_SEQ As Integer
        Public LINE_NO As Integer

        Public MDATA_NO As Integer
        Public MIT_NO As String

        Public DENKU_CD As String
        Public SYUKKA_FL As FKDef.genmSyukkaFl
        Public SOUKO_CD As String
        Public HIN_CD As String

        Public LOT_RENBAN As Integer
        Public LOT_NO As String
        Public SELL_BY_YMD As String

        Public HIN_NM1 As String
        Public KIKAKU As String
        Public HIN_SYU_CD As String
        Public KAZEI_CD As String
        Public ZEIRIT As Integer

        Public G_TANKA_FL As String
        Public TANKA_FL As String
        Public IRI_SUR As Decimal
        Public CASE_SUR As Decimal
        Public TANI_JUR As Decimal
        Public SUR As Decimal
        Public TANI_NM As String
        Public JUR As Decimal
        Public TANKA As Decimal
        Public KIN As Decimal
        Public ZEIOFF As Decimal
        Public ZEI As Decimal
        Public IKKATUZEI As Decimal

        Public GENTANKA As Decimal

        Public GEN_ZEIOFF As Decimal

        Public NOUKI_YMD As String

        Public GAI_TANKA As Decimal
        Public GAI_KIN As Decimal

        Public BIKOU As String
        Public BIKOU2 As String
        Public SIRSK_CD As String
        Public HDATA_NO As Integer
        Public HTU_NO As String
        Public CHECK_MK As Integer

        Public TRK_YMD As String
        Public MNT_YMD As String
        Public CHG_YMD As String
        Public INPMAN As String
        Public CNTER As Integer

        Public LOT_IN_YMD As String
        ''' <summary>
        ''' A positive value makes the insert paths mark that estimate line as JyutyuZumi; 0, the
        ''' value set when reading, does nothing.
        ''' </summary>
        Public MMEI_SEQ_for_JyuSumiFlUpd As Integer

        ''' <summary>
        ''' The per-line instruction that InsertOneDenpyo and UpdateOneDenpyo act on.
        ''' </summary>
        Public KousinSiji As enmKouSiji

        Public DENKU_RM As String
        Public SOUKO_RM As String
        Public Sou_JIGYOU_CD As String
        Public HIN_SYU_RM As String
        Public HIN_SYU_BNR As FKDef.genmHinSyuBnr
        Public KAZEI_RM As String
        Public SyukkaCnt As Integer
        Public SyukkaSur As Decimal
        Public SyukkaJur As Decimal
        Public SyukkaKin As Decimal

        Public RelayHtuMeiCnt As Integer

        Public RelaySirMeiCnt As Integer

        Public RelayPrdDenCnt As Integer

        Public Hin_JIGYOU_CD As String
        Public Hin_LOT_FL As FKDef.genmLotFl
        Public Hin_KAZEI_URICD As String
        Public Hin_KAZEI_SIRCD As String
        Public Hin_HGEN_TNK_NUKI As Decimal
        Public Hin_LEAD_TIME As Integer
        Public Hin_TANI_JUR As Decimal
        Public Hin_HIRI_SUR As Decimal
        Public Hin_JUR_TANI_NM As String
        Public Hin_ZAIKO_YOUHI As FKDef.genmZaikoYouhi
        Public Hin_GENKA_HOU As FKDef.genmGenkaHou
        Public SIRSK_RM As String
        Public MLINE_NO As Integer

        Public GenTnk_Standard As Decimal
        Public Hin_ZAIKO_TNK_NUKI As Decimal
        Public Hin_ZAIKO_JUR_TNK_NUKI As Decimal

        Public GenTnk_ZaikoTnk As Decimal
        Public GenTnk_Lot As Decimal

        ''' <summary>
        ''' Strings start empty rather than Nothing. This matters because the writers call .Trim on
        ''' MIT_NO, HTU_NO and the JYU_NO argument. CNTER starts at -1 and KousinSiji at Skip.
        ''' </summary>
        Public Sub Initialize()

            Me.DelChk = False

            Me.JMEI_SEQ = 0
            Me.HMEI_SEQ = 0
            Me.LINE_NO = 0

            Me.MDATA_NO = 0
            Me.MIT_NO = ""

            Me.DENKU_CD = ""
            Me.SYUKKA_FL = FKDef.genmSyukkaFl.Mi
            Me.SOUKO_CD = ""
            Me.HIN_CD = ""

            Me.LOT_RENBAN = 0
            Me.LOT_NO = ""
            Me.SELL_BY_YMD = ""

            Me.HIN_NM1 = ""
            Me.KIKAKU = ""
            Me.HIN_SYU_CD = ""
            Me.KAZEI_CD = ""
            Me.ZEIRIT = 0

            Me.G_TANKA_FL = "P"
            Me.TANKA_FL = "P"
            Me.IRI_SUR = 0
            Me.CASE_SUR = 0
            Me.TANI_JUR = 0
            Me.SUR = 0
            Me.TANI_NM = ""
            Me.JUR = 0
            Me.TANKA = 0
            Me.KIN = 0
            Me.ZEIOFF = 0
            Me.ZEI = 0
            Me.IKKATUZEI = 0

            Me.GENTANKA = 0

            Me.GEN_ZEIOFF = 0

            Me.NOUKI_YMD = ""

            Me.GAI_TANKA = 0
            Me.GAI_KIN = 0

            Me.BIKOU = ""
            Me.BIKOU2 = ""
            Me.SIRSK_CD = ""
            Me.HDATA_NO = 0
            Me.HTU_NO = ""
            Me.CHECK_MK = 0

            Me.TRK_YMD = ""
            Me.MNT_YMD = ""
            Me.CHG_YMD = ""
            Me.INPMAN = ""
            Me.CNTER = -1

            Me.LOT_IN_YMD = ""
            Me.MMEI_SEQ_for_JyuSumiFlUpd = 0

            Me.KousinSiji = enmKouSiji.Skip

            Me.DENKU_RM = ""
            Me.SOUKO_RM = ""
            Me.Sou_JIGYOU_CD = ""
            Me.HIN_SYU_RM = ""
            Me.HIN_SYU_BNR = 0
            Me.KAZEI_RM = ""
            Me.SyukkaCnt = 0
            Me.SyukkaSur = 0
            Me.SyukkaJur = 0
            Me.SyukkaKin = 0

            Me.RelayHtuMeiCnt = 0

            Me.RelaySirMeiCnt = 0

            Me.RelayPrdDenCnt = 0

            Me.Hin_JIGYOU_CD = ""
            Me.Hin_LOT_FL = FKDef.genmLotFl.Normal
            Me.Hin_KAZEI_URICD = ""
            Me.Hin_KAZEI_SIRCD = ""
            Me.Hin_HGEN_TNK_NUKI = 0
            Me.Hin_LEAD_TIME = 0
            Me.Hin_TANI_JUR = 0
            Me.Hin_HIRI_SUR = 0
            Me.Hin_JUR_TANI_NM = ""
            Me.Hin_ZAIKO_YOUHI = FKDef.genmZaikoYouhi.NotNeed
            Me.Hin_GENKA_HOU = FKDef.genmGenkaHou.StandardCost

            Me.SIRSK_RM = ""
            Me.MLINE_NO = 0

            Me.GenTnk_Standard = 0
            Me.Hin_ZAIKO_TNK_NUKI = 0
            Me.Hin_ZAIKO_JUR_TNK_NUKI = 0

            Me.GenTnk_ZaikoTnk = 0
            Me.GenTnk_Lot = 0

        End Sub

        ''' <summary>
        ''' MemberwiseClone on the boxed value copies every field. All fields are value types or
        ''' strings, so the copy shares nothing that can be changed in place.
        ''' </summary>
        Public Function Clone() As gtypJyuBd
            Dim stcWork As gtypJyuBd
            stcWork = CType(Me.MemberwiseClone(), gtypJyuBd)
            Return stcWork
        End Function

    End Structure

    ''' <summary>
    ''' One order header with its lines in Bd. Copying the structure copies the Bd reference, not
    ''' the list, so two copies share their lines until one of them calls Initialize or Clone.
    ''' </summary>
    Public Structure gtypJyuHd

        Public KAISYA_CD As String
        Public JDATA_NO As Integer
        Public JYU_NO As String

        Public MDATA_NO As Integer
        Public MIT_NO As String

        Public SETL_YMD As String
        Public DEN_YMD As String
        Public NOUKI_YMD As String

        Public TIKU_CD As String
        Public TOKSK_TNO As String
        Public TOKSK_CD As String
        Public TOKSK_NM1 As String
        Public TOKSK_NM2 As String
        Public GOTANTOU As String

        Public GENKAKE_FL As FKDef.genmGenKakeFl
        Public TAX_PROC_FL As FKDef.genmTaxProcFl
        Public TAN_CD As String
        Public BUKA_CD As String
        Public JIGYOU_CD As String

        Public KENMEI As String
        Public NOUNYU_CD As String
        Public NOUNYU_NM1 As String
        Public NOUNYU_NM2 As String

        Public POST_NO As String
        Public ADR1 As String
        Public ADR2 As String
        Public ADR3 As String
        Public ADR4 As String
        Public TELNO As String
        Public FAXNO As String
        Public NOUNYU_GOTANTOU As String

        Public TEKI_CD As String
        Public TEKI_NM1 As String
        Public TEKI_NM2 As String

        Public TUKA_CD As String
        Public RATE As Decimal

        Public SHIP_VIA As String

        Public VESSEL_NAME_TITLE As String
        Public VESSEL_NAME As String

        Public MEMO As String
        Public FILE_PATH As String

        Public DEN_FL As Integer

        Public DEN_GAI_FL As Integer

        Public IMPORT_FL As Integer

        Public TRK_YMD As String
        Public MNT_YMD As String
        Public CHG_YMD As String
        Public INPMAN As String
        Public CNTER As Integer
        ''' <summary>
        ''' CNTER_Mit holds the estimate's counter at read time, or -1 when no estimate is linked;
        ''' it is passed to Lock_D01_MIT_HD.
        ''' </summary>
        Public CNTER_Mit As Integer
        Public KNG_HSU_FL As FKDef.genmKngHsuFl
        Public TAX_HSU_FL As FKDef.genmTaxHsuFl
        Public CNTER_Tok As Integer

        ''' <summary>
        ''' Number of other orders pointing at the same estimate; 0 when MDATA_NO is 0.
        ''' </summary>
        Public OtherRelayCnt_as_MDATA_NO As Integer

        ''' <summary>
        ''' Lines in document order. Each line's KousinSiji tells the write methods what to do with
        ''' it.
        ''' </summary>
        Public Bd As List(Of gtypJyuBd)

        Public KousinSiji As enmKouSiji

        Public TIKU_NM As String
        Public TOKSK_RM As String

        Public TAN_RM As String
        Public JIGYOU_RM As String
        Public INPMAN_RM As String
        ''' <summary>
        ''' Highest JMEI_SEQ among the lines read; 0 when there are none.
        ''' </summary>
        Public Max_JMEI_SEQ As Integer

        ''' <summary>
        ''' Besides resetting every field, this creates a new Bd list, which is what separates a
        ''' header from copies made before the call.
        ''' </summary>
        Public Sub Initialize()

            Me.KAISYA_CD = ""
            Me.JDATA_NO = 0
            Me.JYU_NO = ""

            Me.MDATA_NO = 0
            Me.MIT_NO = ""

            Me.SETL_YMD = ""
            Me.DEN_YMD = ""
            Me.NOUKI_YMD = ""

            Me.TIKU_CD = ""

            Me.TOKSK_TNO = ""
            Me.TOKSK_CD = ""
            Me.TOKSK_NM1 = ""
            Me.TOKSK_NM2 = ""
            Me.GOTANTOU = ""

            Me.GENKAKE_FL = FKDef.genmGenKakeFl.Kake
            Me.TAX_PROC_FL = FKDef.genmTaxProcFl.SeiqSoto
            Me.TAN_CD = ""
            Me.BUKA_CD = ""
            Me.JIGYOU_CD = ""

            Me.KENMEI = ""
            Me.NOUNYU_CD = ""
            Me.NOUNYU_NM1 = ""
            Me.NOUNYU_NM2 = ""

            Me.POST_NO = ""
            Me.ADR1 = ""
            Me.ADR2 = ""
            Me.ADR3 = ""
            Me.ADR4 = ""
            Me.TELNO = ""
            Me.FAXNO = ""
            Me.NOUNYU_GOTANTOU = ""

            Me.TEKI_CD = ""
            Me.TEKI_NM1 = ""
            Me.TEKI_NM2 = ""

            ' A new header starts with currency JPY at rate 1 and a fixed vessel title.
            Me.TUKA_CD = "JPY"
            Me.RATE = 1
            Me.SHIP_VIA = ""
            Me.VESSEL_NAME_TITLE = "Vessel Name"
            Me.VESSEL_NAME = ""
            Me.MEMO = ""
            Me.FILE_PATH = ""

            Me.DEN_FL = 0

            Me.DEN_GAI_FL = 0

            Me.IMPORT_FL = 0

            Me.TRK_YMD = ""
            Me.MNT_YMD = ""
            Me.CHG_YMD = ""
            Me.INPMAN = ""

            ' Counters of -1 make the lock functions skip their change check.
            Me.CNTER_Mit = -1
            Me.CNTER = -1
            Me.KNG_HSU_FL = FKDef.genmKngHsuFl.Down
            Me.TAX_HSU_FL = FKDef.genmTaxHsuFl.Down
            Me.CNTER_Tok = -1

            Me.OtherRelayCnt_as_MDATA_NO = 0

            Me.Bd = New List(Of gtypJyuBd)
            Me.Bd.Clear()

            Me.KousinSiji = enmKouSiji.Skip

            Me.TIKU_NM = ""
            Me.TOKSK_RM = ""

            Me.TAN_RM = ""
            Me.JIGYOU_RM = ""
            Me.INPMAN_RM = ""

            Me.Max_JMEI_SEQ = 0

        End Sub

        ''' <summary>
        ''' Builds two new lists of cloned lines, giving one to the copy and the other to this
        ''' instance. After the call, neither one uses the list the source held before. Because this
        ''' runs on a Structure, the change to Me lands in the variable Clone was called on.
        ''' </summary>
        Public Function Clone() As gtypJyuHd

            Dim stcWork As gtypJyuHd
            Dim bdList1 As List(Of gtypJyuBd)
            Dim bdList2 As List(Of gtypJyuBd)

            stcWork = CType(Me.MemberwiseClone(), gtypJyuHd)

            bdList1 = New List(Of gtypJyuBd)
            bdList2 = New List(Of gtypJyuBd)

            For intIdx As Integer = 0 To Me.Bd.Count - 1
                bdList1.Add(Bd(intIdx).Clone)
                bdList2.Add(Bd(intIdx).Clone)
            Next

            Me.Bd = bdList1
            stcWork.Bd = bdList2

            Return stcWork

        End Function

    End Structure

    ''' <summary>
    ''' Search conditions for MakeSqlRead; Initialize sets the values that mean no condition.
    ''' </summary>
    Public Structure gtypSearch
        Public DataNo_Fr As Integer
        Public DataNo_To As Integer
        Public JyuNo_Fr As String
        Public JyuNo_To As String
        Public MDataNo_Fr As Integer
        Public MDataNo_To As Integer
        Public MitNo_Fr As String
        Public MitNo_To As String
        Public JyuState As Integer
        Public SeqskCd As String
        Public TokskCd As String
        Public TanCd As String
        Public DenYmd_Fr As String
        Public DenYmd_To As String
        Public TokskTno As String
        Public ImportFl As Integer
        Public Trk_Ymd_Fr As String
        Public Trk_Ymd_To As String
        Public Inpman As String

        ''' <summary>
        ''' Raw ORDER BY text. Empty gives JDATA_NO, then LINE_NO when details are read.
        ''' </summary>
        Public OrderBy As String

        ''' <summary>
        ''' Zero, an empty string and -1 are the unset values MakeSqlRead tests for.
        ''' </summary>
        Public Sub Initialize()
            Me.DataNo_Fr = 0
            Me.DataNo_To = 0
            Me.JyuNo_Fr = ""
            Me.JyuNo_To = ""
            Me.MDataNo_Fr = 0
            Me.MDataNo_To = 0
            Me.MitNo_Fr = ""
            Me.MitNo_To = ""
            Me.JyuState = -1
            Me.SeqskCd = ""
            Me.TokskCd = ""
            Me.TanCd = ""
            Me.DenYmd_Fr = ""
            Me.DenYmd_To = ""
            Me.TokskTno = ""
            Me.ImportFl = -1
            Me.Trk_Ymd_Fr = ""
            Me.Trk_Ymd_To = ""
            Me.Inpman = ""
            Me.OrderBy = ""
        End Sub

    End Structure

#End Region

End Class
