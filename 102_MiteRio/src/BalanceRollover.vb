' Rolls the customer (billing) and supplier (payment) balance masters forward to each account's
' latest closing date on or before m_DelSetlYmd, for the company in gstrKaiCd. Each public entry
' point works in the same order. It collects codes with their latest closing date and closing
' balance, then adds the per-transaction (Tudo) accounts. It recomputes receivable, or payable and
' unpaid, amounts from the stored balance plus posted slips, and writes only rows whose stored
' dates are older, deleting the matching schedule rows. A final set-based UPDATE then adds slips
' that fall after the new date but closed on or before it, selecting master rows by the one server
' time read per run. Each Integer-returning helper starts at -255, sets 0 only at the end of its
' Try, and callers leave with Exit Try on the first nonzero result; Option Strict Off lets DataRow
' values go straight into Decimal fields and strings compare with <.
Option Strict Off
Option Explicit On

Imports System.Text

Module BalanceRollover

    ''' <summary>
    ''' Created anew on each SetSeqskZan call with gcnnMain. It supplies the current customer
    ''' balances and writes the rolled-forward ones.
    ''' </summary>
    Private m_clsToksk As CLS_M32_Toksk                 'M32_Toksk
    ''' <summary>
    ''' Created anew on each SetSihskZan call. Besides reading and writing balances, its
    ''' m_zanTrkSiji flags are set per supplier just before FncUpdateZan, so the instance carries
    ''' state between those two steps.
    ''' </summary>
    Private m_clsSirsk As CLS_M42_Sirsk                 'M42_Sirsk

#Region "Structure"
    ''' <summary>
    ''' 請求先残高用
    ''' </summary>
    Private Structure typSeqskSime
        ''' <summary>
        ''' Trimmed SEQSK_CD from R12_SEIQ.
        ''' </summary>
        Dim CustomerCode As String  '[請求先コード]
        ''' <summary>
        ''' Latest R12 SEIQ_YMD for that code, trimmed. It becomes both balance dates of the entry
        ''' built for the code.
        ''' </summary>
        Dim SIME_YMD As String      '[締日]
        '----------------------------------------------------------------
        ' 機能: 初期化
        '----------------------------------------------------------------
        Public Sub Initialize()
            ' Called before each reuse of the single local structure, so no value from a previous
            ' row survives.
            CustomerCode = ""
            SIME_YMD = ""
        End Sub
    End Structure

    ''' <summary>
    ''' 支払先残高用
    ''' </summary>
    Private Structure typSihskSime
        ''' <summary>
        ''' Trimmed SIHSK_CD from R22_SIHA.
        ''' </summary>
        Dim SupplierCode As String  '[支払先コード]
        ''' <summary>
        ''' Latest R22 SIH_SIMYMD for that code, trimmed. It becomes both balance dates of the entry
        ''' built for the code.
        ''' </summary>
        Dim SIME_YMD As String      '[締日]
        '----------------------------------------------------------------
        ' 機能: 初期化
        '----------------------------------------------------------------
        Public Sub Initialize()
            ' Called before each reuse of the local structure in the read loop.
            SupplierCode = ""
            SIME_YMD = ""
        End Sub
    End Structure
#End Region

    ''' <summary>
    ''' 請求先残高の設定
    ''' </summary>
    Public Function SetSeqskZan(ByRef PO_ErrMsg As String) As Integer
        ' Stays -255 unless every step reaches the end of the Try; any Exit Try or caught
        ' exception returns it, with PO_ErrMsg already filled by the failing step.
        SetSeqskZan = -255
        Dim strSimeYmd As String
        ' Scratch entry that is filled and added to udeLstSeqskZan for each source row. In the
        ' amount loop it is copied out of the list, edited and written back.
        Dim udeSeqskZan As CLS_M32_Toksk.gtypSeqskZan
        Dim strNow As String = ""

        Dim dsUriZan As New DataSet
        Dim dsKaisyuYotei As New DataSet
        Dim dsZan As New DataSet
        Dim dsSeqskZan As New DataSet

        Try
            ' New master-access object per run, bound to the shared connection gcnnMain.
            m_clsToksk = New CLS_M32_Toksk(gcnnMain)

            Dim intRet As Integer
            Dim lstSimeYmd As New List(Of typSeqskSime)
            ' Gets codes whose M32 closing type is not Tudo, with their latest closing date. An
            ' empty list is success and skips the FK26 loop entirely.
            intRet = GetSimeYmd_Seq(lstSimeYmd, PO_ErrMsg)
            If intRet <> 0 Then Exit Try

            Dim udeLstSeqskZan As New List(Of CLS_M32_Toksk.gtypSeqskZan)
            For i As Integer = 0 To lstSimeYmd.Count - 1
                strSimeYmd = lstSimeYmd(i).SIME_YMD

                ' FK26 is driven through shared state: the condition structure is reset and
                ' filled, FK26_GetData_Seqsk reads it, and the rows are taken from SummaryTable
                ' right after the call, before the next iteration sets new conditions.
                FK26.gusrFK26_Joken.Initialize()
                FK26.gusrFK26_Joken.PgId = "C30"
                FK26.gusrFK26_Joken.SimeYmd = strSimeYmd
                ' From and To are the same code, so each call narrows FK26 to one customer at that
                ' customer's own closing date.
                FK26.gusrFK26_Joken.SeqskCdFr = lstSimeYmd(i).CustomerCode
                FK26.gusrFK26_Joken.SeqskCdTo = lstSimeYmd(i).CustomerCode
                intRet = FK26.FK26_GetData_Seqsk(PO_ErrMsg)
                ' Only a negative result aborts; zero or positive continues and uses whatever rows
                ' SummaryTable holds.
                If intRet < 0 Then Exit Try
                If FK26.SummaryTable.Rows.Count >= 1 Then
                    For j As Integer = 0 To FK26.SummaryTable.Rows.Count - 1
                        udeSeqskZan.Initialize()
                        ' Both dates become the closing date and KONZAN becomes the billing
                        ' balance. ST_URZN_KIN keeps its initialised value here and is filled by
                        ' GetUriZan in the next phase.
                        udeSeqskZan.CD = CStr(FK26.SummaryTable.Rows(j).Item("SEQSK_CD")).Trim()
                        udeSeqskZan.ST_URZN_YMD = strSimeYmd
                        udeSeqskZan.ST_SEZN_YMD = strSimeYmd
                        udeSeqskZan.ST_SEZN_KIN = FK26.SummaryTable.Rows(j).Item("KONZAN")
                        udeLstSeqskZan.Add(udeSeqskZan)
                    Next
                End If
            Next

            '②都度請求取得
            intRet = GetUriZan_Tudo(dsUriZan, PO_ErrMsg)
            If intRet <> 0 Then Exit Try

            ' Per-transaction customers have no closing run, so m_DelSetlYmd itself is their date.
            ' KIN sets both amounts, but the loop below replaces ST_URZN_KIN with the GetUriZan
            ' result.
            For i As Integer = 0 To dsUriZan.Tables(0).Rows.Count - 1
                udeSeqskZan.Initialize()
                udeSeqskZan.CD = CStr(dsUriZan.Tables(0).Rows(i).Item("SEQSK_CD")).Trim()
                udeSeqskZan.ST_URZN_YMD = m_DelSetlYmd
                udeSeqskZan.ST_SEZN_YMD = m_DelSetlYmd
                udeSeqskZan.ST_URZN_KIN = dsUriZan.Tables(0).Rows(i).Item("KIN")
                udeSeqskZan.ST_SEZN_KIN = dsUriZan.Tables(0).Rows(i).Item("KIN")
                udeLstSeqskZan.Add(udeSeqskZan)
            Next

            '残高取得
            Dim decUriKin As Decimal            '売掛金残高
            ' Recomputes the receivable balance of every collected entry at its own ST_URZN_YMD.
            ' The entry is copied out, ST_URZN_KIN is replaced, and the entry is written back to
            ' index i; without the write-back the list would keep the old amount.
            For i As Integer = 0 To udeLstSeqskZan.Count - 1
                udeSeqskZan.Initialize()
                udeSeqskZan = udeLstSeqskZan.Item(i)
                ' Cleared before each call. GetUriZan also zeroes it and leaves 0 when the query
                ' yields NULL or Inv.
                decUriKin = Nothing
                intRet = GetUriZan(udeSeqskZan.CD, udeSeqskZan.ST_URZN_YMD, decUriKin, PO_ErrMsg)
                If intRet <> 0 Then Exit Try
                udeSeqskZan.ST_URZN_KIN = decUriKin
                udeLstSeqskZan.Item(i) = udeSeqskZan
            Next

            '残高取得
            If m_clsToksk.GetSeqskZan("", "", CLS_M32_Toksk.enmTokskType.All, dsSeqskZan, "", PO_ErrMsg) <> 0 Then Exit Try
            ' One server timestamp for the whole run. Every FncUpdateZan call gets it, and
            ' UpdateM63_UriKakeZan later selects M63 rows whose MNT_YMD equals it, so it is read
            ' once before the loop and not again.
            strNow = gcnnMain.GetSvrTime(False)
            '期間処理
            For i As Integer = 0 To udeLstSeqskZan.Count - 1
                ' Escaped so a quote in the code can't break the filter expression. Only the first
                ' matching row is compared, and a code with no stored row gets neither an update
                ' nor a deletion.
                Dim dr() As DataRow = dsSeqskZan.Tables(0).Select("TOKSK_CD ='" & EscapeSql(udeLstSeqskZan.Item(i).CD) & "'")
                ' Bit 1 is set when the stored receivable date is older, bit 2 when the stored
                ' billing date is older. For example, an equal receivable date with an older
                ' billing date gives 2 and the Seiq form; both older gives 3 and All; neither
                ' gives 0 and the code is skipped.
                Dim intType As Integer = 0
                Dim enmFrom As CLS_M32_Toksk.enmUpdKeisiki = CLS_M32_Toksk.enmUpdKeisiki.All
                If dr.Length <> 0 Then
                    ' The dates are compared as strings, so the order is right only while both
                    ' sides use the same fixed-width, year-first format. An equal or later stored
                    ' date leaves the bit clear.
                    If CStr(dr(0).Item("ST_URZN_YMD")) < udeLstSeqskZan.Item(i).ST_URZN_YMD Then
                        intType += 1
                    End If
                    If CStr(dr(0).Item("ST_SEZN_YMD")) < udeLstSeqskZan.Item(i).ST_SEZN_YMD Then
                        intType += 2
                    End If

                    Select Case intType
                        Case 1
                            enmFrom = CLS_M32_Toksk.enmUpdKeisiki.Kake
                        Case 2
                            enmFrom = CLS_M32_Toksk.enmUpdKeisiki.Seiq
                        Case 3
                            enmFrom = CLS_M32_Toksk.enmUpdKeisiki.All
                        Case Else
                            Continue For
                    End Select
                    '請求先のDB更新を行う
                    intRet = m_clsToksk.FncUpdateZan(udeLstSeqskZan.Item(i), enmFrom, PO_ErrMsg, strNow)
                    If intRet <> 0 Then Exit Try

                    '回収予定の削除
                    If DeleteKaisyuYotei(udeLstSeqskZan.Item(i).CD, udeLstSeqskZan.Item(i).ST_SEZN_YMD, PO_ErrMsg) <> 0 Then Exit Try
                End If
            Next

            '売掛金残高反映
            If UpdateM63_UriKakeZan(strNow, PO_ErrMsg) <> 0 Then Exit Try

            SetSeqskZan = 0
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message names the module and
            ' method where the exception was caught.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            ' Each DataSet is disposed separately with any exception swallowed, so cleanup never
            ' changes the result or the message set above.
            If dsUriZan IsNot Nothing Then
                Try
                    dsUriZan.Dispose()
                    dsUriZan = Nothing
                Catch ex As Exception
                    '特に処理なし
                End Try
            End If
            If dsKaisyuYotei IsNot Nothing Then
                Try
                    dsKaisyuYotei.Dispose()
                    dsKaisyuYotei = Nothing
                Catch ex As Exception
                    '特に処理なし
                End Try
            End If
            If dsZan IsNot Nothing Then
                Try
                    dsZan.Dispose()
                    dsZan = Nothing
                Catch ex As Exception
                    '特に処理なし
                End Try
            End If
            If dsSeqskZan IsNot Nothing Then
                Try
                    dsSeqskZan.Dispose()
                    dsSeqskZan = Nothing
                Catch ex As Exception
                    '特に処理なし
                End Try
            End If
        End Try
    End Function

    ''' <summary>
    ''' 支払先残高の設定
    ''' </summary>
    Public Function SetSihskZan(ByRef PO_ErrMsg As String) As Integer
        ' Stays -255 unless every step reaches the end of the Try.
        SetSihskZan = -255
        Dim strSimeYmd As String
        Dim udeSihskZan As CLS_M42_Sirsk.gtypSihskZan
        Dim strNow As String = ""

        Dim dsKaiKakeM As New DataSet
        Dim dsKesaiYotei As New DataSet
        Dim dsZan As New DataSet
        Dim dsSihskZan As New DataSet

        Try
            ' New supplier master-access object per run. Its m_zanTrkSiji flags are reused for
            ' every supplier in the update loop.
            m_clsSirsk = New CLS_M42_Sirsk(gcnnMain)

            Dim intRet As Integer
            Dim lstSimeYmd As New List(Of typSihskSime)
            ' Gets codes whose M42 closing type is not Tudo, each with its latest payment closing
            ' date. An empty list is success.
            intRet = GetSimeYmd_Sih(lstSimeYmd, PO_ErrMsg)
            If intRet <> 0 Then Exit Try

            Dim udeLstSihskZan As New List(Of CLS_M42_Sirsk.gtypSihskZan)
            For i As Integer = 0 To lstSimeYmd.Count - 1
                strSimeYmd = lstSimeYmd(i).SIME_YMD

                ' Same shared-state pattern as the customer side: reset and fill the condition
                ' structure, call FK26_GetData_Sihsk, then read SupplierBalances before the next
                ' iteration.
                MDL_FK26_SIHA.gusrFK26_Joken.Initialize()
                MDL_FK26_SIHA.gusrFK26_Joken.ProgramId = "C30"
                MDL_FK26_SIHA.gusrFK26_Joken.SimeYmd = strSimeYmd
                MDL_FK26_SIHA.gusrFK26_Joken.SupplierCodeFrom = lstSimeYmd(i).SupplierCode
                MDL_FK26_SIHA.gusrFK26_Joken.SupplierCodeTo = lstSimeYmd(i).SupplierCode
                intRet = MDL_FK26_SIHA.FK26_GetData_Sihsk(PO_ErrMsg)
                ' Only a negative result aborts this run.
                If intRet < 0 Then Exit Try
                If MDL_FK26_SIHA.SupplierBalances.Rows.Count >= 1 Then
                    For j As Integer = 0 To MDL_FK26_SIHA.SupplierBalances.Rows.Count - 1
                        udeSihskZan.Initialize()
                        udeSihskZan.CD = CStr(MDL_FK26_SIHA.SupplierBalances.Rows(j).Item("SIHSK_CD")).Trim()
                        ' The payable and payment dates both become the closing date, and KONZAN
                        ' becomes the payment balance. The payable and unpaid amounts are filled
                        ' by GetSirZan_KaikakeMiharai in the next phase.
                        udeSihskZan.ST_KAZN_YMD = strSimeYmd
                        udeSihskZan.ST_SHZN_YMD = strSimeYmd
                        udeSihskZan.ST_SHZN_KIN = MDL_FK26_SIHA.SupplierBalances.Rows(j).Item("KONZAN")
                        udeLstSihskZan.Add(udeSihskZan)
                    Next
                End If
            Next

            '②都度支払取得
            intRet = GetSirZan_Tudo(dsKaiKakeM, PO_ErrMsg)
            If intRet <> 0 Then Exit Try

            ' Per-transaction suppliers are dated m_DelSetlYmd. Only ST_SHZN_KIN takes the KIN
            ' total here; unlike the customer side, the payable amount is not preset.
            For i As Integer = 0 To dsKaiKakeM.Tables(0).Rows.Count - 1
                udeSihskZan.Initialize()
                udeSihskZan.CD = CStr(dsKaiKakeM.Tables(0).Rows(i).Item("SIHSK_CD")).Trim()
                udeSihskZan.ST_KAZN_YMD = m_DelSetlYmd
                udeSihskZan.ST_SHZN_YMD = m_DelSetlYmd
                udeSihskZan.ST_SHZN_KIN = dsKaiKakeM.Tables(0).Rows(i).Item("KIN")
                udeLstSihskZan.Add(udeSihskZan)
            Next

            '残高取得
            Dim decKaiKin As Decimal            '買掛金残高
            Dim decMihKin As Decimal            '未払金残高
            ' Computes both the payable and the unpaid balance at the entry's ST_KAZN_YMD in one
            ' query, and writes the entry back to index i.
            For i As Integer = 0 To udeLstSihskZan.Count - 1
                udeSihskZan.Initialize()
                udeSihskZan = udeLstSihskZan.Item(i)
                decKaiKin = Nothing
                decMihKin = Nothing
                intRet = GetSirZan_KaikakeMiharai(udeSihskZan.CD, udeSihskZan.ST_KAZN_YMD, decKaiKin, decMihKin, PO_ErrMsg)
                If intRet <> 0 Then Exit Try
                udeSihskZan.ST_KAZN_KIN = decKaiKin
                udeSihskZan.ST_MIZN_KIN = decMihKin
                udeLstSihskZan.Item(i) = udeSihskZan
            Next

            '残高取得
            If m_clsSirsk.GetSihskZan("", "", CLS_M42_Sirsk.enmSirskType.All, dsSihskZan, "", PO_ErrMsg) <> 0 Then Exit Try
            ' Single timestamp for this run. UpdateM64_KaiKakeZan later selects M64 rows by
            ' MNT_YMD equal to it.
            strNow = gcnnMain.GetSvrTime(False)
            '期間処理
            For i As Integer = 0 To udeLstSihskZan.Count - 1
                ' Matched on SIRSK_CD using the same escaping. Only the first row is compared, and
                ' a code with no stored row is left untouched.
                Dim dr() As DataRow = dsSihskZan.Tables(0).Select("SIRSK_CD ='" & EscapeSql(udeLstSihskZan.Item(i).CD) & "'")
                ' Cleared for every entry, so flags raised for one supplier never reach the next
                ' FncUpdateZan call.
                m_clsSirsk.m_zanTrkSiji.Initialize()
                If dr.Length <> 0 Then
                    ' An older stored payable date marks the payable date and both the payable and
                    ' unpaid amounts. An older payment date marks the payment date and amount.
                    ' Dates are compared as strings, as on the customer side.
                    If CStr(dr(0).Item("ST_KAZN_YMD")) < udeLstSihskZan.Item(i).ST_KAZN_YMD Then
                        m_clsSirsk.m_zanTrkSiji.importST_KAZN_YMD = True
                        m_clsSirsk.m_zanTrkSiji.importST_KAZN_KIN = True
                        m_clsSirsk.m_zanTrkSiji.importST_MIZN_KIN = True
                    End If
                    If CStr(dr(0).Item("ST_SHZN_YMD")) < udeLstSihskZan.Item(i).ST_SHZN_YMD Then
                        m_clsSirsk.m_zanTrkSiji.importST_SHZN_YMD = True
                        m_clsSirsk.m_zanTrkSiji.importST_SHZN_KIN = True
                    End If

                    '支払先のDB更新を行う
                    intRet = m_clsSirsk.FncUpdateZan(udeLstSihskZan.Item(i), PO_ErrMsg, strNow)
                    If intRet <> 0 Then Exit Try

                    '決済予定の削除
                    If DeleteKesaiYotei(udeLstSihskZan.Item(i).CD, udeLstSihskZan.Item(i).ST_SHZN_YMD, PO_ErrMsg) <> 0 Then Exit Try
                End If
            Next

            '買掛金・未払金残高反映
            If UpdateM64_KaiKakeZan(strNow, PO_ErrMsg) <> 0 Then Exit Try

            SetSihskZan = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            ' Each DataSet is disposed separately with exceptions swallowed, so cleanup never
            ' changes the result.
            If dsKaiKakeM IsNot Nothing Then
                Try
                    dsKaiKakeM.Dispose()
                    dsKaiKakeM = Nothing
                Catch ex As Exception
                    '特に処理なし
                End Try
            End If
            If dsKesaiYotei IsNot Nothing Then
                Try
                    dsKesaiYotei.Dispose()
                    dsKesaiYotei = Nothing
                Catch ex As Exception
                    '特に処理なし
                End Try
            End If
            If dsZan IsNot Nothing Then
                Try
                    dsZan.Dispose()
                    dsZan = Nothing
                Catch ex As Exception
                    '特に処理なし
                End Try
            End If
            If dsSihskZan IsNot Nothing Then
                Try
                    dsSihskZan.Dispose()
                    dsSihskZan = Nothing
                Catch ex As Exception
                    '特に処理なし
                End Try
            End If
        End Try
    End Function

    '------------------------------------------------
    '機能:都度請求取得
    '------------------------------------------------
    Private Function GetUriZan_Tudo(
                        ByRef PO_ds As DataSet,
                        ByRef PO_ErrMsg As String) As Integer

        GetUriZan_Tudo = -255
        Dim strSQL As New StringBuilder
        Dim dsData As DataSet = Nothing

        Try
            PO_ErrMsg = ""
            strSQL.Length = 0

            ' The outer query merges two sources by code. Every Tudo customer in M32 contributes a
            ' zero row, so it appears even without invoices, and R12 adds each customer's invoice
            ' total.
            strSQL.AppendLine("SELECT  ")
            strSQL.AppendLine("A.SEQSK_CD, ")
            strSQL.AppendLine("SUM(KIN) AS KIN ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine("( ")

            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine("SEQSK_CD, ")
            strSQL.AppendLine("0 AS KIN ")
            strSQL.AppendLine("FROM M32_TOKSK ")
            strSQL.AppendLine("WHERE  ")
            strSQL.AppendLine("SIME_TYPE = " & FKDef.genmSimeType.Tudo & " AND KAISYA_CD ='" & EscapeSql(gstrKaiCd) & "' ")

            strSQL.AppendLine("UNION ALL ")

            strSQL.AppendLine("SELECT  ")
            ' Codes are trimmed so the outer GROUP BY merges them with the M32 codes. Invoices
            ' join M32 on TOKSK_CD but are grouped by SEQSK_CD.
            strSQL.AppendLine("LTRIM(RTRIM(R12.SEQSK_CD)) AS SEQSK_CD, ")
            strSQL.AppendLine("SUM(ZEIOFF) + SUM(IKKATUZEI) AS KIN ")
            strSQL.AppendLine("FROM R12_SEIQ AS R12 ")
            strSQL.AppendLine("LEFT JOIN M32_TOKSK AS M32 ON  ")
            strSQL.AppendLine("M32.TOKSK_CD = R12.TOKSK_CD AND  ")
            strSQL.AppendLine("M32.KAISYA_CD = R12.KAISYA_CD ")
            strSQL.AppendLine("WHERE  ")
            ' Only invoices on or before Com06_DDto99 of m_DelSetlYmd count. For example, invoice
            ' sums of ZEIOFF 800 and IKKATUZEI 80 give KIN 880, and a Tudo customer without
            ' invoices gives 0.
            strSQL.AppendLine("R12.SEIQ_YMD <= '" & EscapeSql(Com06_DDto99(m_DelSetlYmd)) & "' AND ")
            ' The M32 condition in WHERE drops invoices whose customer has no M32 row, so the LEFT
            ' JOIN acts as an inner match.
            strSQL.AppendLine("M32.SIME_TYPE = " & FKDef.genmSimeType.Tudo & " AND R12.KAISYA_CD ='" & EscapeSql(gstrKaiCd) & "' ")
            strSQL.AppendLine("GROUP BY  ")
            strSQL.AppendLine("R12.SEQSK_CD ")

            strSQL.AppendLine(") AS A ")
            strSQL.AppendLine("GROUP BY  ")
            strSQL.AppendLine("A.SEQSK_CD ")
            strSQL.AppendLine("ORDER BY  ")
            strSQL.AppendLine("A.SEQSK_CD ")

            dsData = New DataSet
            ' Only a negative return counts as failure here, while GetUriZan accepts just Ok and
            ' Inv.
            If gcnnMain.ExecuteAdapter(strSQL.ToString(), dsData, "") < 0 Then
                PO_ErrMsg = "都度請求の残高取得に失敗しました"
                Exit Try
            End If

            PO_ds = dsData
            GetUriZan_Tudo = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If dsData IsNot Nothing Then
                Try
                    dsData.Dispose()
                    dsData = Nothing
                Catch ex As Exception
                    '特に処理なし
                End Try
            End If
        End Try
    End Function

    '------------------------------------------------
    '機能:売掛金残高取得
    '引数:PI_Seqskcd 請求先コード
    '   :PI_SimeYmd  締日
    '   :PO_UrikKin  売掛金残高
    '------------------------------------------------
    Private Function GetUriZan(ByVal PI_Seqskcd As String,
                               ByVal PI_SimeYmd As String,
                               ByRef PO_UrikKin As Decimal,
                               ByRef PO_ErrMsg As String) As Integer

        GetUriZan = -255
        Dim strSQL As New StringBuilder
        Dim dsData As DataSet = Nothing

        Try
            PO_ErrMsg = ""
            ' A Decimal set to Nothing is 0, so the caller sees 0 whenever the query yields NULL,
            ' returns Inv or fails.
            PO_UrikKin = Nothing
            strSQL.Length = 0

            ' Receivable balance equals the stored M63 ST_URZN_KIN plus posted R11 amounts dated
            ' after the stored receivable date and up to PI_SimeYmd. For example, a stored 1000
            ' plus lines with ZEIOFF 500 and IKKATUZEI 50 in that window gives 1550.
            strSQL.AppendLine("SELECT  ")
            strSQL.AppendLine("SUM(A.KIN) AS URZN_KIN ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine("( ")

            strSQL.AppendLine("SELECT  ")
            strSQL.AppendLine("ST_URZN_KIN AS KIN  ")
            strSQL.AppendLine("FROM M63_SEQSK_ZAN  ")
            strSQL.AppendLine("WHERE  ")
            strSQL.AppendLine("SEQSK_CD ='" & EscapeSql(PI_Seqskcd) & "' AND ")
            strSQL.AppendLine("KAISYA_CD ='" & EscapeSql(gstrKaiCd) & "' ")

            strSQL.AppendLine("UNION ALL ")

            strSQL.AppendLine("SELECT  ")
            strSQL.AppendLine("SUM(R11.ZEIOFF )+SUM(R11.IKKATUZEI ) AS KIN ")
            strSQL.AppendLine("FROM R11_URINYUKN  AS R11 ")

            strSQL.AppendLine("LEFT JOIN M63_SEQSK_ZAN AS M63 ON ")
            strSQL.AppendLine("M63.SEQSK_CD = R11.SEQSK_CD AND  ")
            strSQL.AppendLine("M63.KAISYA_CD = R11.KAISYA_CD ")

            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine("R11.KEIJO_FL = 1 AND ")
            strSQL.AppendLine("R11.SEQSK_CD ='" & EscapeSql(PI_Seqskcd) & "' AND  ")
            ' Comparing with M63 in WHERE excludes all R11 rows when the customer has no M63 row.
            ' The sum is then NULL and the result stays 0.
            strSQL.AppendLine("R11.DEN_YMD > M63.ST_URZN_YMD AND  ")
            strSQL.AppendLine("R11.DEN_YMD <= '" & EscapeSql(PI_SimeYmd) & "' AND  ")
            strSQL.AppendLine("R11.KAISYA_CD ='" & EscapeSql(gstrKaiCd) & "' ")
            strSQL.AppendLine(") AS A ")

            dsData = New DataSet
            ' Ok reads the single aggregate row. Inv is also success and leaves the amount at 0.
            ' Any other code is failure.
            Select Case gcnnMain.ExecuteAdapter(strSQL.ToString(), dsData, "")
                Case Com01Def.Com01Err.Ok
                    ' SUM over no rows is NULL, so it is checked before conversion and the zero
                    ' set above is kept.
                    If Not IsDBNull(dsData.Tables(0).Rows(0).Item("URZN_KIN")) Then
                        PO_UrikKin = dsData.Tables(0).Rows(0).Item("URZN_KIN")
                    End If
                    GetUriZan = 0
                Case Com01Def.Com01Err.Inv
                    GetUriZan = 0
                Case Else
                    PO_ErrMsg = "売掛残高の取得に失敗しました"
                    Exit Try
            End Select

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If dsData IsNot Nothing Then
                Try
                    dsData.Dispose()
                    dsData = Nothing
                Catch ex As Exception
                    '特に処理なし
                End Try
            End If
        End Try
    End Function

    '------------------------------------------------
    '機能:買掛金残高・未払金残高取得
    '引数:PI_Sihskcd 支払先コード
    '   :PI_SimeYmd  締日
    '   :PO_KaikKin  買掛金残高
    '   :PO_MihaKin  未払金残高
    '------------------------------------------------
    Private Function GetSirZan_KaikakeMiharai(ByVal PI_Sihskcd As String,
                               ByVal PI_SimeYmd As String,
                               ByRef PO_KaikKin As Decimal,
                               ByRef PO_MihaKin As Decimal,
                               ByRef PO_ErrMsg As String) As Integer

        GetSirZan_KaikakeMiharai = -255
        Dim strSQL As New StringBuilder
        Dim dsData As DataSet = Nothing

        Try
            PO_ErrMsg = ""
            ' Both outputs start at 0 and keep it on NULL sums, Inv or failure.
            PO_KaikKin = Nothing
            PO_MihaKin = Nothing
            strSQL.Length = 0

            ' Four unioned parts each feed one column: stored ST_KAZN_KIN, posted R21 KAIK
            ' amounts, stored ST_MIZN_KIN and posted R21 MIHA amounts. For example, a stored
            ' payable of 2000 plus KAIK 300 and 30 gives 2330, and a stored unpaid of 0 plus MIHA
            ' 100 and 10 gives 110.
            strSQL.AppendLine("SELECT  ")
            strSQL.AppendLine("SUM(A.KAZN_KIN) AS KAIK_KIN, ")
            strSQL.AppendLine("SUM(A.MIZN_KIN) AS MIHA_KIN ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine("( ")
            'PO_KaikKinはM64_SIHSK_ZANから求める
            strSQL.AppendLine("SELECT  ")
            strSQL.AppendLine("ST_KAZN_KIN AS KAZN_KIN,  ")
            strSQL.AppendLine("0 AS MIZN_KIN  ")
            strSQL.AppendLine("FROM M64_SIHSK_ZAN  ")
            strSQL.AppendLine("WHERE  ")
            strSQL.AppendLine("SIHSK_CD ='" & EscapeSql(PI_Sihskcd) & "' AND ")
            strSQL.AppendLine("KAISYA_CD ='" & EscapeSql(gstrKaiCd) & "' ")

            strSQL.AppendLine("UNION ALL ")
            'PO_KaikKinはR21_SIRSHAからも求める
            strSQL.AppendLine("SELECT  ")
            strSQL.AppendLine("SUM(R21.KAIK_ZEIOFF )+SUM(R21.KAIK_IKKATUZEI ) AS KAZN_KIN, ")
            strSQL.AppendLine("0 AS MIZN_KIN  ")
            strSQL.AppendLine("FROM R21_SIRSHA  AS R21 ")
            strSQL.AppendLine("LEFT JOIN M64_SIHSK_ZAN AS M64 ON ")
            strSQL.AppendLine("M64.SIHSK_CD = R21.SIHSK_CD AND  ")
            strSQL.AppendLine("M64.KAISYA_CD = R21.KAISYA_CD ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine("R21.KEIJO_FL = 1 AND ")
            strSQL.AppendLine("R21.SIHSK_CD ='" & EscapeSql(PI_Sihskcd) & "' AND  ")
            ' With no M64 row this comparison is NULL, so no R21 rows count and only NULL sums
            ' remain.
            strSQL.AppendLine("R21.DEN_YMD > M64.ST_KAZN_YMD AND  ")
            strSQL.AppendLine("R21.DEN_YMD <= '" & EscapeSql(PI_SimeYmd) & "' AND  ")
            strSQL.AppendLine("R21.KAISYA_CD ='" & EscapeSql(gstrKaiCd) & "' ")

            strSQL.AppendLine("UNION ALL ")
            'PO_MihaKinはM64_SIHSK_ZANから求める
            strSQL.AppendLine("SELECT  ")
            strSQL.AppendLine("0 AS KAZN_KIN,  ")
            strSQL.AppendLine("ST_MIZN_KIN AS MIZN_KIN  ")
            strSQL.AppendLine("FROM M64_SIHSK_ZAN  ")
            strSQL.AppendLine("WHERE  ")
            strSQL.AppendLine("SIHSK_CD ='" & EscapeSql(PI_Sihskcd) & "' AND ")
            strSQL.AppendLine("KAISYA_CD ='" & EscapeSql(gstrKaiCd) & "' ")

            strSQL.AppendLine("UNION ALL ")
            'PO_MihaKinはR21_SIRSHAからも求める
            strSQL.AppendLine("SELECT  ")
            strSQL.AppendLine("0 AS KAZN_KIN, ")
            strSQL.AppendLine("SUM(R21.MIHA_ZEIOFF )+SUM(R21.MIHA_IKKATUZEI ) AS MIZN_KIN ")
            strSQL.AppendLine("FROM R21_SIRSHA  AS R21 ")
            strSQL.AppendLine("LEFT JOIN M64_SIHSK_ZAN AS M64 ON ")
            strSQL.AppendLine("M64.SIHSK_CD = R21.SIHSK_CD AND  ")
            strSQL.AppendLine("M64.KAISYA_CD = R21.KAISYA_CD ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine("R21.KEIJO_FL = 1 AND ")
            strSQL.AppendLine("R21.SIHSK_CD ='" & EscapeSql(PI_Sihskcd) & "' AND  ")
            ' The unpaid part also uses the payable date ST_KAZN_YMD as its lower bound, so both
            ' amounts cover the same slip window.
            strSQL.AppendLine("R21.DEN_YMD > M64.ST_KAZN_YMD AND  ")
            strSQL.AppendLine("R21.DEN_YMD <= '" & EscapeSql(PI_SimeYmd) & "' AND  ")
            strSQL.AppendLine("R21.KAISYA_CD ='" & EscapeSql(gstrKaiCd) & "' ")

            strSQL.AppendLine(") AS A ")

            dsData = New DataSet
            ' Ok reads both sums; Inv is success with both at 0; anything else fails.
            Select Case gcnnMain.ExecuteAdapter(strSQL.ToString(), dsData, "")
                Case Com01Def.Com01Err.Ok
                    ' Each sum is checked for NULL on its own, so one column can stay 0 while the
                    ' other is filled.
                    If Not IsDBNull(dsData.Tables(0).Rows(0).Item("KAIK_KIN")) Then
                        PO_KaikKin = dsData.Tables(0).Rows(0).Item("KAIK_KIN")
                    End If
                    If Not IsDBNull(dsData.Tables(0).Rows(0).Item("MIHA_KIN")) Then
                        PO_MihaKin = dsData.Tables(0).Rows(0).Item("MIHA_KIN")
                    End If
                    GetSirZan_KaikakeMiharai = 0
                Case Com01Def.Com01Err.Inv
                    GetSirZan_KaikakeMiharai = 0
                Case Else
                    PO_ErrMsg = "買掛残高・未払残高の取得に失敗しました"
                    Exit Try
            End Select

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If dsData IsNot Nothing Then
                Try
                    dsData.Dispose()
                    dsData = Nothing
                Catch ex As Exception
                    '特に処理なし
                End Try
            End If
        End Try
    End Function

    '------------------------------------------------
    '機能:買掛金残高取得_都度支払
    '------------------------------------------------
    Private Function GetSirZan_Tudo(
                        ByRef PO_ds As DataSet,
                        ByRef PO_ErrMsg As String) As Integer

        GetSirZan_Tudo = -255
        Dim strSQL As New StringBuilder
        Dim dsData As DataSet = Nothing

        Try
            PO_ErrMsg = ""
            strSQL.Length = 0

            strSQL.AppendLine("SELECT  ")
            strSQL.AppendLine("A.SIHSK_CD, ")
            strSQL.AppendLine("SUM(KIN) AS KIN ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine("( ")

            ' Every Tudo supplier in M42 contributes a zero row, so it appears even without
            ' payments. R22 adds each supplier's payment total.
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine("SIHSK_CD, ")
            strSQL.AppendLine("0 AS KIN ")
            strSQL.AppendLine("FROM M42_SIRSK ")
            strSQL.AppendLine("WHERE  ")
            strSQL.AppendLine("SIME_TYPE = " & FKDef.genmSimeType.Tudo & " AND KAISYA_CD ='" & EscapeSql(gstrKaiCd) & "' ")

            strSQL.AppendLine("UNION ALL ")

            strSQL.AppendLine("SELECT  ")
            ' Trimmed so the outer GROUP BY merges it with the M42 codes. R22 joins M42 on
            ' SIRSK_CD but is grouped by SIHSK_CD.
            strSQL.AppendLine("LTRIM(RTRIM(R22.SIHSK_CD)) AS SIHSK_CD, ")
            strSQL.AppendLine("SUM(ZEIOFF) + SUM(IKKATUZEI) AS KIN ")
            strSQL.AppendLine("FROM R22_SIHA AS R22 ")
            strSQL.AppendLine("LEFT JOIN M42_SIRSK AS M42 ON  ")
            strSQL.AppendLine("M42.SIRSK_CD = R22.SIRSK_CD AND  ")
            strSQL.AppendLine("M42.KAISYA_CD = R22.KAISYA_CD ")
            strSQL.AppendLine("WHERE  ")
            ' Only payments whose SIH_SIMYMD is on or before Com06_DDto99 of m_DelSetlYmd count.
            ' The M42 condition in WHERE drops payments whose supplier has no M42 row.
            strSQL.AppendLine("R22.SIH_SIMYMD <= '" & EscapeSql(Com06_DDto99(m_DelSetlYmd)) & "' AND ")
            strSQL.AppendLine("M42.SIME_TYPE = " & FKDef.genmSimeType.Tudo & " AND R22.KAISYA_CD ='" & EscapeSql(gstrKaiCd) & "' ")
            strSQL.AppendLine("GROUP BY  ")
            strSQL.AppendLine("R22.SIHSK_CD ")

            strSQL.AppendLine(") AS A ")
            strSQL.AppendLine("GROUP BY  ")
            strSQL.AppendLine("A.SIHSK_CD ")
            strSQL.AppendLine("ORDER BY  ")
            strSQL.AppendLine("A.SIHSK_CD ")

            dsData = New DataSet
            ' Only a negative return counts as failure.
            If gcnnMain.ExecuteAdapter(strSQL.ToString(), dsData, "") < 0 Then
                PO_ErrMsg = "都度支払の残高取得に失敗しました"
                Exit Try
            End If

            PO_ds = dsData
            GetSirZan_Tudo = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If dsData IsNot Nothing Then
                Try
                    dsData.Dispose()
                    dsData = Nothing
                Catch ex As Exception
                    '特に処理なし
                End Try
            End If
        End Try
    End Function

    '------------------------------------------------
    '機能:回収予定の削除
    '引数:PI_SimeYmd 締め日付
    '------------------------------------------------
    Private Function DeleteKaisyuYotei(
                        ByVal PI_SeqskCd As String,
                        ByVal PI_SimeYmd As String,
                        ByRef PO_ErrMsg As String) As Integer

        Dim strSQL As New StringBuilder
        DeleteKaisyuYotei = -255

        Try
            PO_ErrMsg = ""
            strSQL.Length = 0

            ' Removes every collection-schedule row for this customer and company with SIME_YMD up
            ' to the converted date, not only the rows of the latest closing.
            strSQL.AppendLine("DELETE FROM R13_KAISYU_YOTEI ")
            strSQL.AppendLine("WHERE SIME_YMD <= '" & EscapeSql(Com06_DDto99(PI_SimeYmd)) & "' AND SEQSK_CD = '" & EscapeSql(PI_SeqskCd) & "' AND KAISYA_CD ='" & EscapeSql(gstrKaiCd) & "'  ")

            ' Only a negative RunSql result is failure here, while the two update helpers below
            ' treat any nonzero result as failure.
            If gcnnMain.RunSql(strSQL.ToString, 0) < 0 Then
                PO_ErrMsg = "回収予定データの削除に失敗しました"
                Exit Try
            End If

            DeleteKaisyuYotei = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        End Try
    End Function

    '------------------------------------------------
    '機能:決済予定の削除
    '引数:PI_SimeYmd 締め日付
    '------------------------------------------------
    Private Function DeleteKesaiYotei(
                        ByVal PI_SihskCd As String,
                        ByVal PI_SimeYmd As String,
                        ByRef PO_ErrMsg As String) As Integer

        Dim strSQL As New StringBuilder
        DeleteKesaiYotei = -255

        Try
            PO_ErrMsg = ""
            strSQL.Length = 0

            ' Removes every payment-schedule row for this supplier and company with SIME_YMD up to
            ' the converted date. A negative result is failure.
            strSQL.AppendLine("DELETE FROM R23_KESAI_YOTEI ")
            strSQL.AppendLine("WHERE SIME_YMD <= '" & EscapeSql(Com06_DDto99(PI_SimeYmd)) & "' AND SIHSK_CD = '" & EscapeSql(PI_SihskCd) & "' AND KAISYA_CD ='" & EscapeSql(gstrKaiCd) & "'  ")

            If gcnnMain.RunSql(strSQL.ToString, 0) < 0 Then
                PO_ErrMsg = "決済予定データの削除に失敗しました"
                Exit Try
            End If

            DeleteKesaiYotei = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        End Try
    End Function

    '------------------------------------------------
    '機能:売掛金残高の更新
    '------------------------------------------------
    Private Function UpdateM63_UriKakeZan(ByVal PI_MntYmd As String,
                                          ByRef PO_ErrMsg As String) As Integer

        Dim strSQL As New StringBuilder
        UpdateM63_UriKakeZan = -255

        Try
            PO_ErrMsg = ""
            strSQL.Length = 0

            ' T-SQL UPDATE with FROM and += adds to each balance the posted D11/D12 sales whose
            ' slip date is after the row's ST_URZN_YMD but whose closing date is on or before it.
            ' For example, such a slip with ZEIOFF 200 and IKKATUZEI 20 adds 220.
            strSQL.AppendLine("UPDATE M63_SEQSK_ZAN SET ")
            strSQL.AppendLine("ST_URZN_KIN += URI.KIN ")
            strSQL.AppendLine("FROM M63_SEQSK_ZAN AS M63 ")
            strSQL.AppendLine("LEFT JOIN ")
            strSQL.AppendLine("(  ")
            strSQL.AppendLine("SELECT  ")
            strSQL.AppendLine("H.SEQSK_CD, ")
            strSQL.AppendLine("SUM(B.ZEIOFF)+SUM(B.IKKATUZEI) AS KIN ")
            strSQL.AppendLine("FROM D11_URI_HD AS H  ")
            strSQL.AppendLine("LEFT JOIN D12_URI_BD AS B ON  ")
            strSQL.AppendLine("B.DATA_NO = H.DATA_NO AND   ")
            strSQL.AppendLine("B.KAISYA_CD = H.KAISYA_CD  ")
            strSQL.AppendLine("LEFT JOIN M63_SEQSK_ZAN AS M63 ON ")
            strSQL.AppendLine("M63.SEQSK_CD = H.SEQSK_CD AND  ")
            strSQL.AppendLine("M63.KAISYA_CD =H.KAISYA_CD ")
            strSQL.AppendLine("WHERE   ")
            strSQL.AppendLine("H.KEIJO_FL = 1 AND  ")
            strSQL.AppendLine("H.SIME_YMD <= M63.ST_URZN_YMD AND ")
            strSQL.AppendLine("H.DEN_YMD > M63.ST_URZN_YMD AND ")
            ' Slips numbered 999999999 are left out of the sum.
            strSQL.AppendLine("H.DEN_NO<>'999999999' AND ")
            strSQL.AppendLine("H.KAISYA_CD='" & EscapeSql(gstrKaiCd) & "'   ")
            strSQL.AppendLine("GROUP BY  ")
            strSQL.AppendLine("H.SEQSK_CD ")
            strSQL.AppendLine(") AS URI ON ")
            strSQL.AppendLine("URI.SEQSK_CD =M63.SEQSK_CD  ")
            strSQL.AppendLine("WHERE ")
            ' Repeating the join condition in WHERE drops M63 rows with no matching sales total,
            ' so no balance gets NULL added.
            strSQL.AppendLine("M63.SEQSK_CD=URI.SEQSK_CD AND ")
            ' Limits the update to rows whose MNT_YMD equals the caller's server time for this
            ' run.
            strSQL.AppendLine("M63.MNT_YMD ='" & EscapeSql(PI_MntYmd) & "' AND ")
            strSQL.AppendLine("M63.KAISYA_CD ='" & EscapeSql(gstrKaiCd) & "' ")

            If gcnnMain.RunSql(strSQL.ToString, 0) <> 0 Then
                PO_ErrMsg = "請求先残高マスタの更新に失敗しました。"
                Exit Try
            End If

            UpdateM63_UriKakeZan = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        End Try
    End Function

    '------------------------------------------------
    '機能:買掛金残高の更新・仕入未払金残高の更新
    '------------------------------------------------
    Private Function UpdateM64_KaiKakeZan(ByVal PI_MntYmd As String,
                                          ByRef PO_ErrMsg As String) As Integer

        Dim strSQL As New StringBuilder
        UpdateM64_KaiKakeZan = -255
        Dim intCnt As Integer

        Try
            PO_ErrMsg = ""

            ' Both passes have the same shape. Pass 0 adds ZEIOFF plus IKKATUZEI of lines with
            ' DENKU_CD other than '114' to ST_KAZN_KIN; pass 1 adds ZEIOFF plus ZEI of lines with
            ' DENKU_CD '114' to ST_MIZN_KIN. A line goes to at most one balance, and a NULL
            ' DENKU_CD matches neither pass.
            For intCnt = 0 To 1
                ' Clearing the builder keeps pass 1 from appending to pass 0's statement.
                strSQL.Length = 0

                strSQL.AppendLine("UPDATE M64_SIHSK_ZAN SET ")
                If intCnt = 0 Then
                    strSQL.AppendLine("ST_KAZN_KIN += SIR.KIN ")
                Else
                    strSQL.AppendLine("ST_MIZN_KIN += SIR.KIN ")
                End If
                strSQL.AppendLine("FROM M64_SIHSK_ZAN AS M64 ")
                strSQL.AppendLine("LEFT JOIN ")
                strSQL.AppendLine("( ")
                strSQL.AppendLine("SELECT  ")
                strSQL.AppendLine("H.SIHSK_CD, ")
                If intCnt = 0 Then
                    strSQL.AppendLine("SUM(B.ZEIOFF)+SUM(B.IKKATUZEI) AS KIN ")
                Else
                    strSQL.AppendLine("SUM(B.ZEIOFF)+SUM(B.ZEI) AS KIN ")
                End If
                strSQL.AppendLine("FROM D31_SIR_HD AS H  ")
                strSQL.AppendLine("LEFT JOIN D32_SIR_BD AS B ON  ")
                strSQL.AppendLine("B.DATA_NO = H.DATA_NO AND   ")
                strSQL.AppendLine("B.KAISYA_CD = H.KAISYA_CD  ")
                strSQL.AppendLine("LEFT JOIN M64_SIHSK_ZAN AS M64 ON ")
                strSQL.AppendLine("M64.SIHSK_CD = H.SIHSK_CD AND  ")
                strSQL.AppendLine("M64.KAISYA_CD =H.KAISYA_CD ")
                strSQL.AppendLine("WHERE   ")
                strSQL.AppendLine("H.KEIJO_FL = 1 AND  ")
                ' Both passes use ST_KAZN_YMD as the window, and pass 0 changes only the amount,
                ' so pass 1 sees the same window.
                strSQL.AppendLine("H.SIME_YMD <= M64.ST_KAZN_YMD AND ")
                strSQL.AppendLine("H.DEN_YMD > M64.ST_KAZN_YMD AND ")
                strSQL.AppendLine("H.DEN_NO <>'999999999' AND ")
                If intCnt = 0 Then
                    strSQL.AppendLine("B.DENKU_CD <>'114' AND ")
                Else
                    strSQL.AppendLine("B.DENKU_CD ='114' AND ")
                End If
                strSQL.AppendLine("H.KAISYA_CD ='" & EscapeSql(gstrKaiCd) & "'   ")
                strSQL.AppendLine("GROUP BY  ")
                strSQL.AppendLine("H.SIHSK_CD ")
                strSQL.AppendLine(") AS SIR ON ")
                strSQL.AppendLine("SIR.SIHSK_CD =M64.SIHSK_CD  ")
                strSQL.AppendLine("WHERE ")
                ' Repeating the join in WHERE drops M64 rows with no matching total, and MNT_YMD
                ' limits the update to this run's rows.
                strSQL.AppendLine("M64.SIHSK_CD=SIR.SIHSK_CD AND ")
                strSQL.AppendLine("M64.MNT_YMD ='" & EscapeSql(PI_MntYmd) & "' AND ")
                strSQL.AppendLine("M64.KAISYA_CD ='" & EscapeSql(gstrKaiCd) & "'  ")

                ' Any nonzero result fails. A failure in pass 1 returns -255 after pass 0 has
                ' already run.
                If gcnnMain.RunSql(strSQL.ToString, 0) <> 0 Then
                    PO_ErrMsg = "支払先残高マスタの更新に失敗しました。"
                    Exit Try
                End If
            Next

            UpdateM64_KaiKakeZan = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        End Try
    End Function

    '------------------------------------------------
    '機能:請求マスタ残高用処理用
    '引数:PO_LstSimeYmd 請求先コード・締日付の一覧
    '   :PO_ErrMsg     エラーメッセージ格納
    '------------------------------------------------
    Private Function GetSimeYmd_Seq(
                        ByRef PO_LstSimeYmd As List(Of typSeqskSime),
                        ByRef PO_ErrMsg As String) As Integer

        GetSimeYmd_Seq = -255
        Dim intCode As Com01Def.Com01Err
        Dim strSQL As New StringBuilder
        Dim strErrMsg As String = ""
        Dim dsData As DataSet = Nothing
        Dim udeSeqskSime As typSeqskSime

        Try
            PO_ErrMsg = ""
            strSQL.Length = 0

            ' Builds one row per billing customer with its latest R12 SEIQ_YMD on or before the
            ' converted m_DelSetlYmd, for customers whose M32 closing type is not Tudo, in code
            ' order. Tudo customers are gathered by GetUriZan_Tudo instead.
            strSQL.AppendLine("SELECT  ")
            strSQL.AppendLine("R12.SEQSK_CD, ")
            strSQL.AppendLine("MAX(R12.SEIQ_YMD) AS MAX_SEIQ_YMD ")
            strSQL.AppendLine("FROM R12_SEIQ AS R12  ")
            strSQL.AppendLine("LEFT JOIN M32_TOKSK AS M32 ON ")
            strSQL.AppendLine("M32.TOKSK_CD = R12.TOKSK_CD AND  ")
            strSQL.AppendLine("M32.KAISYA_CD = R12.KAISYA_CD ")
            strSQL.AppendLine("WHERE  ")
            strSQL.AppendLine("R12.SEIQ_YMD <= '" & EscapeSql(Com06_DDto99(m_DelSetlYmd)) & "' AND  ")
            ' Placing the M32 condition in WHERE also drops invoices without a matching M32 row.
            strSQL.AppendLine("M32.SIME_TYPE <> " & FKDef.genmSimeType.Tudo & " AND ")
            strSQL.AppendLine("R12.KAISYA_CD ='" & EscapeSql(gstrKaiCd) & "' ")
            strSQL.AppendLine("GROUP BY  ")
            strSQL.AppendLine("R12.SEQSK_CD ")
            strSQL.AppendLine("ORDER BY R12.SEQSK_CD ")

            dsData = New DataSet
            intCode = gcnnMain.ExecuteAdapter(strSQL.ToString, dsData, "")
            ' Ok fills the list. Inv is success with nothing added. Any other code leaves -255
            ' with the message set.
            Select Case intCode
                Case Com01Def.Com01Err.Ok
                    For i As Integer = 0 To dsData.Tables(0).Rows.Count - 1
                        udeSeqskSime.Initialize()
                        udeSeqskSime.CustomerCode = CStr(dsData.Tables(0).Rows(i).Item("SEQSK_CD")).Trim()
                        udeSeqskSime.SIME_YMD = CStr(dsData.Tables(0).Rows(i).Item("MAX_SEIQ_YMD")).Trim()
                        PO_LstSimeYmd.Add(udeSeqskSime)
                    Next
                    GetSimeYmd_Seq = 0
                Case Com01Def.Com01Err.Inv
                    GetSimeYmd_Seq = 0
                Case Else
                    PO_ErrMsg = "マスタの締日の取得に失敗しました" & vbCrLf & strErrMsg
            End Select

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If dsData IsNot Nothing Then
                Try
                    dsData.Dispose()
                    dsData = Nothing
                Catch ex As Exception
                    '特に処理なし
                End Try
            End If
        End Try
    End Function


    '------------------------------------------------
    '機能:仕入先マスタ残高用処理用
    '引数:PO_LstSimeYmd 支払先コード・締日付の一覧
    '   :PO_ErrMsg     エラーメッセージ格納
    '------------------------------------------------
    Private Function GetSimeYmd_Sih(
                        ByRef PO_LstSimeYmd As List(Of typSihskSime),
                        ByRef PO_ErrMsg As String) As Integer

        GetSimeYmd_Sih = -255
        Dim intCode As Com01Def.Com01Err
        Dim strSQL As New StringBuilder
        Dim strErrMsg As String = ""
        Dim dsData As DataSet = Nothing
        Dim udeSihskSime As typSihskSime

        Try
            PO_ErrMsg = ""
            strSQL.Length = 0

            ' Builds one row per supplier with its latest R22 SIH_SIMYMD on or before the
            ' converted m_DelSetlYmd, for suppliers whose M42 closing type is not Tudo, in code
            ' order.
            strSQL.AppendLine("SELECT  ")
            strSQL.AppendLine("R22.SIHSK_CD, ")
            strSQL.AppendLine("MAX(R22.SIH_SIMYMD) AS MAX_SIH_SIMYMD ")
            strSQL.AppendLine("FROM R22_SIHA AS R22  ")
            strSQL.AppendLine("LEFT JOIN M42_SIRSK AS M42 ON ")
            strSQL.AppendLine("M42.SIRSK_CD = R22.SIRSK_CD AND  ")
            strSQL.AppendLine("M42.KAISYA_CD = R22.KAISYA_CD ")
            strSQL.AppendLine("WHERE  ")
            strSQL.AppendLine("R22.SIH_SIMYMD <= '" & EscapeSql(Com06_DDto99(m_DelSetlYmd)) & "' AND  ")
            strSQL.AppendLine("M42.SIME_TYPE <> " & FKDef.genmSimeType.Tudo & " AND ")
            strSQL.AppendLine("R22.KAISYA_CD ='" & EscapeSql(gstrKaiCd) & "' ")
            strSQL.AppendLine("GROUP BY  ")
            strSQL.AppendLine("R22.SIHSK_CD ")
            strSQL.AppendLine("ORDER BY R22.SIHSK_CD ")

            dsData = New DataSet
            intCode = gcnnMain.ExecuteAdapter(strSQL.ToString, dsData, "")
            ' Ok fills the list and Inv is success with nothing added. Anything else returns -255.
            Select Case intCode
                Case Com01Def.Com01Err.Ok
                    For i As Integer = 0 To dsData.Tables(0).Rows.Count - 1
                        udeSihskSime.Initialize()
                        udeSihskSime.SupplierCode = CStr(dsData.Tables(0).Rows(i).Item("SIHSK_CD")).Trim()
                        udeSihskSime.SIME_YMD = CStr(dsData.Tables(0).Rows(i).Item("MAX_SIH_SIMYMD")).Trim()
                        PO_LstSimeYmd.Add(udeSihskSime)
                    Next
                    GetSimeYmd_Sih = 0
                Case Com01Def.Com01Err.Inv
                    GetSimeYmd_Sih = 0
                Case Else
                    PO_ErrMsg = "マスタの締日の取得に失敗しました" & vbCrLf & strErrMsg
            End Select

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If dsData IsNot Nothing Then
                Try
                    dsData.Dispose()
                    dsData = Nothing
                Catch ex As Exception
                    '特に処理なし
                End Try
            End If
        End Try
    End Function

    '------------------------------------------------
    '機能:SQL文字列リテラル用のエスケープ
    '------------------------------------------------
    Private Function EscapeSql(ByVal PI_Value As String) As String
        ' Doubles single quotes so a value can sit inside a quoted literal in both SQL text and
        ' DataTable.Select filters; Nothing becomes an empty string. For example, a'b becomes
        ' a''b.
        If PI_Value Is Nothing Then Return ""
        Return PI_Value.Replace("'", "''")
    End Function
End Module
