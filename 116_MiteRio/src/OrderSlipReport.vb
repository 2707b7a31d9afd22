' Builds and runs the SQL that selects slip headers and their body lines, and saves and loads the
' shared filter and print options. SubMakeJokenSql turns the module-level m_Joken filter into a
' WHERE fragment in m_JokenSql. GetData_Denpyo appends that fragment to a header query that fills
' the "Denpyo" table and m_dtDenpyo. The HDATA_NO_CSV values of the rows in m_dtPrintOn then drive
' GetData_Meisai, which loads detail lines into "Meisai" and m_dtMeisai. They also drive the two
' flag updates, which set CHECK_FL or DENHA_FL to 1 inside one transaction. ReadUnyo_Kyoyu and
' WriteUnyo_Kyoyu load and save the print options of m_Joken as stored settings under the group
' DL21, and Joken.Initialize resets the filter before loading them.
Option Strict Off
Option Explicit On

Imports System.Text

Module OrderSlipReport

    '共有変数'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public m_JokenSql As New System.Text.StringBuilder

    ''-----------------------------------------------------------------------------------
    ''' <summary>
    ''' 伝票データ取得
    ''' </summary>
    ''' <param name="PO_ds"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns>
    ''' 0：正常終了
    ''' -255：取得失敗
    ''' </returns>
    ''' <remarks></remarks>
    ''-----------------------------------------------------------------------------------
    Public Function GetData_Denpyo(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        ' Builds one row per slip from a join of headers with their body lines, so filters on body
        ' columns such as item code, mark or remarks can select a header. DISTINCT collapses the
        ' duplicates that several matching lines would produce. Returns 0 on success, or -255 with
        ' PO_ErrMsg set when the fill fails or throws.
        Dim StrInsSql As New StringBuilder
        ' Stays -255 unless every step below completes; both Exit Try and the Catch leave it
        ' there.
        Dim intRtn As Integer = -255    'Return値

        Try

            PO_ErrMsg = ""

            StrInsSql.Length = 0
            StrInsSql.AppendLine("SELECT A.* FROM ")
            StrInsSql.AppendLine("(")
            StrInsSql.AppendLine("SELECT DISTINCT ")
            StrInsSql.AppendLine(" H.DEN_YMD, ")
            StrInsSql.AppendLine(" H.HDATA_NO, ")
            StrInsSql.AppendLine(" H.HTU_NO, ")
            StrInsSql.AppendLine(" H.JYU_NO, ")
            StrInsSql.AppendLine(" H.SIRSK_CD, ")
            StrInsSql.AppendLine(" H.SIRSK_NM1, ")
            StrInsSql.AppendLine(" H.GOTANTOU, ")
            StrInsSql.AppendLine(" H.CHOKUSO_CD, ")
            StrInsSql.AppendLine(" H.CHOKUSO_NM1, ")
            StrInsSql.AppendLine(" H.CHOKUSO_NM2, ")
            StrInsSql.AppendLine(" H.ADR1, ")
            StrInsSql.AppendLine(" H.ADR2, ")
            StrInsSql.AppendLine(" H.TELNO, ")
            StrInsSql.AppendLine(" H.NOUKI_YMD, ")
            StrInsSql.AppendLine(" IsNull(TN.TAN_RM, '') AS TAN_RM, ")
            StrInsSql.AppendLine(" IsNull(INP.TAN_RM, '') AS INPMAN_RM, ")
            ' HDATA_NO as text under a separate name. GetData_Meisai and both flag updates read
            ' this column from m_dtPrintOn and paste it unquoted into IN (...) lists.
            StrInsSql.AppendLine(" CAST(H.HDATA_NO AS varchar(2000)) AS HDATA_NO_CSV ")
            StrInsSql.AppendLine("FROM ")
            StrInsSql.AppendLine(" D21_HTU_HD AS H ")
            ' The company code gstrKaiCd is repeated in every join, so body, supplier and staff
            ' rows of other companies never match.
            StrInsSql.AppendLine(" INNER JOIN D22_HTU_BD AS B ON B.HDATA_NO = H.HDATA_NO AND B.KAISYA_CD = " & "'" & gstrKaiCd & "' ")
            ' The inner join to the supplier master drops slips whose supplier is not found, and
            ' it lets SubMakeJokenSql filter on SK.GAIKOKU_FL.
            StrInsSql.AppendLine(" INNER JOIN M42_SIRSK AS SK ON SK.SIRSK_CD = H.SIRSK_CD AND SK.KAISYA_CD = " & "'" & gstrKaiCd & "' ")
            ' Both staff lookups are left joins wrapped in IsNull, so a missing staff code gives
            ' an empty name instead of dropping the slip.
            StrInsSql.AppendLine(" LEFT JOIN M29_TANTO AS TN ON TN.TAN_CD = H.TAN_CD AND TN.KAISYA_CD = " & "'" & gstrKaiCd & "' ")
            StrInsSql.AppendLine(" LEFT JOIN M29_TANTO AS INP ON INP.TAN_CD = H.INPMAN AND INP.KAISYA_CD = " & "'" & gstrKaiCd & "' ")

            'SQL条件作成
            Call SubMakeJokenSql(PO_ErrMsg)

            ' m_JokenSql must already be rebuilt at this point, which the call above does from
            ' m_Joken. Its trailing "AND " joins onto the company condition two lines below, so
            ' that condition has to stay last.
            StrInsSql.AppendLine("WHERE ")
            StrInsSql.Append(m_JokenSql)
            ' Closes the AND chain. With no filters set, the WHERE still holds the two key
            ' conditions plus this one.
            StrInsSql.AppendLine(" H.KAISYA_CD = " & "'" & gstrKaiCd & "' ")
            StrInsSql.AppendLine(") AS A ")
            StrInsSql.AppendLine(" ORDER BY ")
            ' Newest slip date first, and within one date the highest HTU_NO first.
            StrInsSql.AppendLine(" A.DEN_YMD DESC, A.HTU_NO DESC ")

            ' Drops any "Denpyo" table left by an earlier call so the fill starts from an empty
            ' table. The exception thrown when no such table exists is ignored.
            Try : PO_ds.Tables.Remove("Denpyo") : Catch ex As Exception : End Try
            ' A negative result from ExecuteAdapter counts as failure. Exit Try skips the
            ' assignment to m_dtDenpyo and leaves the return value at -255.
            If gcnnMain.ExecuteAdapter(StrInsSql.ToString(), PO_ds, "Denpyo") < 0 Then
                PO_ErrMsg = "伝票データの読み込みに失敗しました"
                Exit Try
            End If

            ' Keeps a module-level reference to the same table that the caller's DataSet now
            ' holds.
            m_dtDenpyo = PO_ds.Tables("Denpyo")

            intRtn = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message gives the module type and
            ' the method name after the exception text.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            '例外が発生した時
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try

        GetData_Denpyo = intRtn

    End Function

    ''-----------------------------------------------------------------------------------
    ''' <summary>
    ''' 印刷対象SQL条件文字列生成
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>
    ''' 0：正常終了
    ''' </returns>
    ''' <remarks></remarks>
    ''-----------------------------------------------------------------------------------
    Public Function SubMakeJokenSql(ByRef PO_ErrMsg As String) As Integer

        ' Clears the shared fragment first. Without this, each call would stack a second set of
        ' conditions onto the previous one.
        m_JokenSql.Length = 0

        Dim sbSQL As New StringBuilder, dsKbnList As New DataSet
        ' Joken is a structure, so this is a copy of m_Joken, and nothing here writes back to
        ' m_Joken.
        Dim udtJoken As Joken = m_Joken    '条件退避用
        Dim intRtn As Integer = -255    'Return値

        'キー条件
        m_JokenSql.AppendLine(" SK.GAIKOKU_FL = 0 AND ")
        ' These two key conditions are added on every call, including when a single slip number is
        ' given. 091 is written without quotes, so SQL Server reads it as the number 91.
        m_JokenSql.AppendLine(" B.DENKU_CD <> 091 AND ")

        ' A slip number overrides every other filter. Only the key conditions and HDATA_NO are
        ' applied, and the narrowing conditions in the Else branch are skipped.
        If udtJoken.HDataNo <> "" Then
            '伝票指定
            m_JokenSql.AppendLine(" H.HDATA_NO = " & "'" & udtJoken.HDataNo.Replace("'", "''") & "' AND ")

            intRtn = 0
        Else
            '絞込条件
            '発行区分
            Select Case udtJoken.HakkoKbn
                ' IssueState.All matches neither case, so no DENHA_FL condition is added and both
                ' issued and unissued slips are selected.
                Case IssueState.Pending '未発行
                    m_JokenSql.AppendLine(" H.DENHA_FL = '0' AND ")
                Case IssueState.Already '発行済
                    m_JokenSql.AppendLine(" H.DENHA_FL = '1' AND ")
            End Select

            '変更日
            If udtJoken.ChangedFromDate <> "" Then
                ' Dates pass through Com06_DayFmt and get explicit times, so the range runs from
                ' the start of the first day to the last second of the last day. With only one
                ' bound set, the range stays open on the other side.
                m_JokenSql.AppendLine(" H.CHG_YMD >= " & "'" & CStr(Com06_DayFmt(udtJoken.ChangedFromDate)).Replace("'", "''") & " 00:00:00' AND ")
            End If
            If udtJoken.ChangedToDate <> "" Then
                m_JokenSql.AppendLine(" H.CHG_YMD <= " & "'" & CStr(Com06_DayFmt(udtJoken.ChangedToDate)).Replace("'", "''") & " 23:59:59' AND ")
            End If

            '見積依頼書№
            ' Slip numbers are stored right-aligned in 9 characters (D21/D06's save), so the bounds are
            ' padded the same way before the text comparison, as DL02 does.
            If udtJoken.DispatchNoFrom.Trim <> "" Then
                ' Example: a bound typed as " 123 " is trimmed to "123" and padded to six spaces
                ' plus "123". That sorts below a stored "     1000", just as 123 is below 1000;
                ' unpadded, "123" would sort above "1000".
                m_JokenSql.AppendLine(" H.HTU_NO >= " & "'" & Com06_ForSql(udtJoken.DispatchNoFrom.Trim.PadLeft(9), False) & "' AND ")
            End If
            If udtJoken.DispatchNoTo.Trim <> "" Then
                m_JokenSql.AppendLine(" H.HTU_NO <= " & "'" & Com06_ForSql(udtJoken.DispatchNoTo.Trim.PadLeft(9), False) & "' AND ")
            End If

            '受注№
            If udtJoken.OrderNoFrom.Trim <> "" Then
                ' Order numbers get the same trim and nine-character padding as the HTU_NO bounds,
                ' so the text comparison follows numeric order.
                m_JokenSql.AppendLine(" H.JYU_NO >= " & "'" & Com06_ForSql(udtJoken.OrderNoFrom.Trim.PadLeft(9), False) & "' AND ")
            End If
            If udtJoken.OrderNoTo.Trim <> "" Then
                m_JokenSql.AppendLine(" H.JYU_NO <= " & "'" & Com06_ForSql(udtJoken.OrderNoTo.Trim.PadLeft(9), False) & "' AND ")
            End If

            '発行日
            If udtJoken.DispatchDateFrom <> "" Then    'yyyy/MM/dd形式で渡すのでCom06_ForSql()はかけない
                ' Only single quotes are doubled here; otherwise the value goes into the literal
                ' unchanged and is compared as text with DEN_YMD.
                m_JokenSql.AppendLine(" H.DEN_YMD >= " & "'" & udtJoken.DispatchDateFrom.Replace("'", "''") & "' AND ")
            End If
            If udtJoken.DispatchDateTo <> "" Then    'yyyy/MM/dd形式で渡すのでCom06_ForSql()はかけない
                m_JokenSql.AppendLine(" H.DEN_YMD <= " & "'" & udtJoken.DispatchDateTo.Replace("'", "''") & "' AND ")
            End If

            '仕入先
            If udtJoken.SirskCd <> "" Then
                ' Exact match on supplier code. Single quotes are doubled so a quote in the value
                ' stays inside the literal.
                m_JokenSql.AppendLine(" H.SIRSK_CD = " & "'" & udtJoken.SirskCd.Replace("'", "''") & "' AND ")
            End If
            If udtJoken.SirskNm_Like <> "" Then
                ' Both sides are lowered and the value is wrapped in % signs, so this is a
                ' case-insensitive contains-match on either supplier name column. For example,
                ' "abc" matches "XABCY" in SIRSK_NM2 even when SIRSK_NM1 does not. The OR is in
                ' parentheses so it does not split the surrounding AND chain.
                m_JokenSql.AppendLine(" (LOWER(H.SIRSK_NM1) LIKE LOWER( N'%" & Com06_ForSql(udtJoken.SirskNm_Like, False) & "%') OR " & " LOWER(H.SIRSK_NM2) LIKE LOWER( N'%" & Com06_ForSql(udtJoken.SirskNm_Like, False) & "%')) AND ")
            End If

            '直送先
            If udtJoken.ChokusoNm_Like <> "" Then
                ' The same contains-match, applied to the two direct-delivery name columns.
                m_JokenSql.AppendLine(" (LOWER(H.CHOKUSO_NM1) LIKE LOWER( N'%" & Com06_ForSql(udtJoken.ChokusoNm_Like, False) & "%') OR " & " LOWER(H.CHOKUSO_NM2) LIKE LOWER( N'%" & Com06_ForSql(udtJoken.ChokusoNm_Like, False) & "%')) AND ")
            End If

            '事業所
            If udtJoken.BusinessCode <> "" Then
                ' Initialize may prefill BusinessCode with the login office, so this condition can
                ' apply without the user entering anything.
                m_JokenSql.AppendLine(" H.JIGYOU_CD = " & "'" & udtJoken.BusinessCode.Replace("'", "''") & "' AND ")
            End If

            '部門
            If udtJoken.BukaCd <> "" Then
                m_JokenSql.AppendLine(" H.BUKA_CD = " & "'" & udtJoken.BukaCd.Replace("'", "''") & "' AND ")
            End If

            '担当
            If udtJoken.TanCd <> "" Then
                m_JokenSql.AppendLine(" H.TAN_CD = " & "'" & udtJoken.TanCd.Replace("'", "''") & "' AND ")
            End If

            '納期
            If udtJoken.DeliveryDateFrom.Trim <> "" Then
                ' The check trims the bound, but the literal uses the untrimmed value. A bound
                ' made only of spaces adds no condition.
                m_JokenSql.AppendLine(" H.NOUKI_YMD >= " & "'" & udtJoken.DeliveryDateFrom.Replace("'", "''") & "' AND ")
            End If
            If udtJoken.DeliveryDateTo.Trim <> "" Then
                m_JokenSql.AppendLine(" H.NOUKI_YMD <= " & "'" & udtJoken.DeliveryDateTo.Replace("'", "''") & "' AND ")
            End If

            '摘要
            If udtJoken.Tekiyou_Like <> "" Then
                ' The same contains-match, applied to the two summary text columns.
                m_JokenSql.AppendLine(" (LOWER(H.TEKI_NM1) LIKE LOWER( N'%" & Com06_ForSql(udtJoken.Tekiyou_Like, False) & "%') OR " & " LOWER(H.TEKI_NM2) LIKE LOWER( N'%" & Com06_ForSql(udtJoken.Tekiyou_Like, False) & "%')) AND ")
            End If

            '品番
            If udtJoken.ItemCode <> "" Then
                ' Body-line conditions such as this one make a header qualify when any one of its
                ' lines matches, because the header query joins every line before DISTINCT.
                m_JokenSql.AppendLine(" B.HIN_CD = " & "'" & udtJoken.ItemCode.Replace("'", "''") & "' AND ")
            End If

            '品名
            If udtJoken.HinNm_Like <> "" Then
                ' Matches either the item name or the specification column of a line.
                m_JokenSql.AppendLine(" (LOWER(B.HIN_NM1) LIKE LOWER( N'%" & Com06_ForSql(udtJoken.HinNm_Like, False) & "%') OR " & " LOWER(B.KIKAKU) LIKE LOWER( N'%" & Com06_ForSql(udtJoken.HinNm_Like, False) & "%')) AND ")
            End If

            '件名
            If udtJoken.Kenmei_Like <> "" Then
                m_JokenSql.AppendLine(" (LOWER(H.KENMEI) LIKE LOWER( N'%" & Com06_ForSql(udtJoken.Kenmei_Like, False) & "%')) AND ")
            End If

            '備考
            If udtJoken.Bikou_Like <> "" Then
                ' One condition is split over two AppendLine calls; the parenthesis opened here
                ' closes on the next line.
                m_JokenSql.AppendLine(" (LOWER(B.BIKOU) LIKE LOWER( N'%" & Com06_ForSql(udtJoken.Bikou_Like, False) & "%') OR ")
                m_JokenSql.AppendLine("  LOWER(B.BIKOU2) LIKE LOWER( N'%" & Com06_ForSql(udtJoken.Bikou_Like, False) & "%')) AND ")
            End If

            'MARK
            If udtJoken.Mark = enmMark.MarkOn Then
                ' enmMark.All adds nothing, so lines are selected regardless of CHECK_MK.
                m_JokenSql.AppendLine(" B.CHECK_MK = 1 AND ")
            ElseIf udtJoken.Mark = enmMark.MarkOff Then
                m_JokenSql.AppendLine(" B.CHECK_MK = 0 AND ")
            End If
            '入力者
            If udtJoken.Inpman <> "" Then
                ' INPMAN is the same code that the header query resolves to INPMAN_RM through the
                ' second staff join.
                m_JokenSql.AppendLine(" H.INPMAN = " & "'" & udtJoken.Inpman.Replace("'", "''") & "' AND ")
            End If

            ' Both branches return 0, and GetData_Denpyo does not read the result.
            intRtn = 0

        End If

        Return intRtn

    End Function

    ''-----------------------------------------------------------------------------------
    ''' <summary>
    ''' 明細データ取得
    ''' </summary>
    ''' <param name="PO_ds"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns>
    ''' 0：正常終了
    ''' -255：取得失敗
    ''' </returns>
    ''' <remarks></remarks>
    ''-----------------------------------------------------------------------------------
    Public Function GetData_Meisai(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        ' Loads every detail line of the headers listed in m_dtPrintOn into the "Meisai" table.
        ' Each line carries header, supplier, staff, office, company, supplier-specific item name
        ' and tax text columns. Unlike GetData_Denpyo, it ignores m_JokenSql and selects only by
        ' HDATA_NO_CSV. Returns 0 on success, or -255 with PO_ErrMsg set.
        Dim StrInsSql As New StringBuilder
        Dim intRtn As Integer = -255    'Return値

        Try

            PO_ErrMsg = ""

            StrInsSql.Length = 0
            StrInsSql.AppendLine("SELECT ")
            StrInsSql.AppendLine(" H.DEN_YMD, ")
            StrInsSql.AppendLine(" H.HDATA_NO, ")
            StrInsSql.AppendLine(" H.HTU_NO, ")
            StrInsSql.AppendLine(" H.JYU_NO, ")
            StrInsSql.AppendLine(" H.SIRSK_NM1, ")
            StrInsSql.AppendLine(" H.SIRSK_NM2, ")
            StrInsSql.AppendLine(" H.CHOKUSO_CD, ")
            StrInsSql.AppendLine(" H.CHOKUSO_NM1, ")
            StrInsSql.AppendLine(" H.CHOKUSO_NM2, ")
            StrInsSql.AppendLine(" H.POST_NO AS CHOKUSO_POST_NO, ")
            StrInsSql.AppendLine(" H.ADR1 AS CHOKUSO_ADR1, ")
            StrInsSql.AppendLine(" H.ADR2 AS CHOKUSO_ADR2, ")
            StrInsSql.AppendLine(" H.TELNO AS CHOKUSO_TEL, ")
            StrInsSql.AppendLine(" H.FAXNO AS CHOKUSO_FAX, ")
            StrInsSql.AppendLine(" H.NOUKI_YMD, ")
            StrInsSql.AppendLine(" H.KENMEI, ")
            StrInsSql.AppendLine(" H.GOTANTOU, ")
            StrInsSql.AppendLine(" H.TEKI_NM1, ")
            StrInsSql.AppendLine(" H.TEKI_NM2, ")
            StrInsSql.AppendLine(" H.TAX_PROC_FL, ")
            StrInsSql.AppendLine(" B.DENKU_CD, ")
            StrInsSql.AppendLine(" B.LINE_NO, ")
            StrInsSql.AppendLine(" B.SUR, ")
            StrInsSql.AppendLine(" B.JUR, ")
            StrInsSql.AppendLine(" B.TANI_NM, ")
            StrInsSql.AppendLine(" B.HIN_CD, ")
            StrInsSql.AppendLine(" B.HIN_NM1, ")
            StrInsSql.AppendLine(" B.KIKAKU, ")
            StrInsSql.AppendLine(" B.TANKA, ")
            StrInsSql.AppendLine(" B.KIN, ")
            StrInsSql.AppendLine(" B.IKKATUZEI, ")
            StrInsSql.AppendLine(" B.BIKOU, ")
            StrInsSql.AppendLine(" B.BIKOU2, ")
            StrInsSql.AppendLine(" B.NOUKI_YMD AS MEI_NOUKI_YMD, ")
            StrInsSql.AppendLine(" B.ZEIRIT, ")
            ' Every left-joined column is wrapped in IsNull, so a missing master row gives an
            ' empty string rather than a null.
            StrInsSql.AppendLine(" IsNull(ZE.KAZEI_RM, '') AS KAZEI_RM, ")
            StrInsSql.AppendLine(" SK.KEISYO_NM, ")
            StrInsSql.AppendLine(" IsNull(TN.TAN_NM, '') AS TAN_NM, ")
            StrInsSql.AppendLine(" IsNull(M02.KAISYA_NM, '') AS KAISYA_NM, ")
            StrInsSql.AppendLine(" IsNull(INS.OUTHIN_CD, '') AS OUTHIN_CD, ")
            StrInsSql.AppendLine(" IsNull(INS.HIN_NM, '') AS OUTHIN_NM1, ")
            StrInsSql.AppendLine(" IsNull(INS.HIN_NM2, '') AS OUTHIN_NM2, ")
            StrInsSql.AppendLine(" IsNull(JG.JIGYOU_NM, '') AS JIGYOU_NM, ")
            StrInsSql.AppendLine(" IsNull(JG.PRINT_MOJI1, '') AS PRINT_MOJI1, ")
            StrInsSql.AppendLine(" IsNull(JG.PRINT_MOJI2, '') AS PRINT_MOJI2, ")
            StrInsSql.AppendLine(" IsNull(JG.PRINT_MOJI3, '') AS PRINT_MOJI3 ")
            StrInsSql.AppendLine("FROM ")
            StrInsSql.AppendLine(" D21_HTU_HD AS H ")
            StrInsSql.AppendLine(" INNER JOIN D22_HTU_BD AS B ON B.HDATA_NO = H.HDATA_NO AND B.KAISYA_CD = " & "'" & gstrKaiCd & "' ")
            StrInsSql.AppendLine(" INNER JOIN M42_SIRSK AS SK ON SK.SIRSK_CD = H.SIRSK_CD AND SK.KAISYA_CD = " & "'" & gstrKaiCd & "' ")
            StrInsSql.AppendLine(" LEFT JOIN M29_TANTO AS TN ON TN.TAN_CD = H.TAN_CD AND TN.KAISYA_CD = " & "'" & gstrKaiCd & "' ")
            StrInsSql.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON JG.JIGYOU_CD = H.JIGYOU_CD AND JG.KAISYA_CD = " & "'" & gstrKaiCd & "' ")
            ' This join uses the company code alone, so it supplies the same company name to every
            ' line.
            StrInsSql.AppendLine(" LEFT JOIN M02_KAISYA AS M02 ON M02.KAISYA_CD =" & "'" & gstrKaiCd & "' ")
            ' Supplier-specific print names are looked up by supplier and item code together.
            ' OUTHIN_NM1 and OUTHIN_NM2 come out empty when that pair has no entry.
            StrInsSql.AppendLine(" LEFT JOIN M10_SIRSK_HIN_INSATU AS INS ON INS.SIRSK_CD = H.SIRSK_CD AND INS.HIN_CD = B.HIN_CD AND INS.KAISYA_CD = " & "'" & gstrKaiCd & "' ")
            ' Tax text is matched by the line's KAZEI_CD with ZEIBUN fixed at 2. Unlike the other
            ' joins, it is not limited by company code.
            StrInsSql.AppendLine(" LEFT JOIN M01_KAZEI_HD AS ZE ON ZE.KAZEI = B.KAZEI_CD AND ZE.ZEIBUN = 2 ")
            StrInsSql.AppendLine("WHERE ")
            ' Lines with DENKU_CD 91 are left out here, as in the header query, so the loaded
            ' lines match the ones the header filter considered.
            StrInsSql.AppendLine(" B.DENKU_CD <> 091 AND ")

            'SQL条件作成
            Dim strHDataNoCSV As String = ""
            ' Joins the HDATA_NO_CSV values of all print rows with commas. For example, rows
            ' holding 101, 105 and 230 give "101,105,230", which becomes H.HDATA_NO IN
            ' (101,105,230). The first row starts the string, so no leading comma is written.
            For i As Integer = 0 To m_dtPrintOn.Rows.Count - 1
                If i = 0 Then
                    strHDataNoCSV = m_dtPrintOn.Rows(i).Item("HDATA_NO_CSV")
                Else
                    strHDataNoCSV = strHDataNoCSV & "," & CStr(m_dtPrintOn.Rows(i).Item("HDATA_NO_CSV"))
                End If

            Next
            ' The list is pasted without quotes, so each value must be a literal that SQL Server
            ' can compare with HDATA_NO as it stands.
            StrInsSql.AppendLine(" (H.HDATA_NO IN (" & strHDataNoCSV & ")) AND  ")
            StrInsSql.AppendLine(" H.KAISYA_CD = " & "'" & gstrKaiCd & "' ")
            StrInsSql.AppendLine(" ORDER BY ")
            ' Lines of one slip stay together in LINE_NO order. Slips are ordered newest date
            ' first, then by descending HDATA_NO.
            StrInsSql.AppendLine(" H.DEN_YMD DESC, H.HDATA_NO DESC, B.LINE_NO ASC ")

            ' Same reset of the target table as in GetData_Denpyo.
            Try : PO_ds.Tables.Remove("Meisai") : Catch ex As Exception : End Try
            If gcnnMain.ExecuteAdapter(StrInsSql.ToString(), PO_ds, "Meisai") < 0 Then
                PO_ErrMsg = "明細データの読み込みに失敗しました"
                Exit Try
            End If

            m_dtMeisai = PO_ds.Tables("Meisai")

            intRtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            '例外が発生した時
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try

        GetData_Meisai = intRtn

    End Function

    '------------------------------------------------
    'チェックフラグ（CHECK_FL）更新
    '------------------------------------------------
    '
    '   戻り値
    '       0           : 正常終了
    '       -255        : エラー発生
    '
    '       PO_ErrMsg   : エラーメッセージ
    '
    '------------------------------------------------
    Public Function UpdateFl_CHECK_FL(ByRef PO_ErrMsg As String) As Integer

        ' Sets CHECK_FL to 1 on every header listed in m_dtPrintOn inside one transaction, so
        ' either all listed headers are updated or, on any failure, none are. Each row is first
        ' read with a SELECT, and its return code is turned into a lock, deleted or other-failure
        ' message. The first bad code stops the loop.
        Dim sbl_sql As New System.Text.StringBuilder
        Dim rtn As Com01Def.Com01Err    'Func戻り
        Dim intRtn As Integer = -255    'Return値
        ' True only between a successful BeginTrans and the Commit. Finally uses it so that it
        ' rolls back only a transaction that is still open.
        Dim blnTran As Boolean = False  'トランザクション管理

        Try

            'Errmsg初期化
            PO_ErrMsg = ""

            'トランザクション
            rtn = gcnnMain.BeginTrans

            ' When the transaction cannot start, blnTran stays False, so Finally does not attempt
            ' a rollback.
            If rtn <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If

            blnTran = True

            Dim ds1 As DataSet
            For i As Integer = 0 To m_dtPrintOn.Rows.Count - 1

                Dim strHDataNoCSV As String = m_dtPrintOn.Rows(i).Item("HDATA_NO_CSV")

                sbl_sql.Length = 0
                ' Only CNTER is read and the rows are discarded; the call serves to check the
                ' headers before the update.
                sbl_sql.AppendLine("SELECT CNTER FROM D21_HTU_HD WHERE HDATA_NO IN (" & strHDataNoCSV & ") AND KAISYA_CD = '" & gstrKaiCd & "'")

                ds1 = New DataSet()
                rtn = gcnnMain.ExecuteAdapter(sbl_sql.ToString(), ds1, "")

                ' Code 0 falls through to the update. LockErr, Inv and any other code set a
                ' message naming the slip and leave via Exit Try, which passes through Finally and
                ' rolls back the updates made for earlier rows.
                Select Case rtn

                    Case Com01Def.Com01Err.LockErr
                        'ロック時
                        PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません（受注データNo= " & strHDataNoCSV & "）"
                        Exit Try
                    Case 0
                        '処理続行
                    Case Com01Def.Com01Err.Inv
                        '削除時
                        PO_ErrMsg = "他の端末または他の処理により削除されています（受注データNo= " & strHDataNoCSV & "）"
                        Exit Try
                    Case Else
                        'その他
                        PO_ErrMsg = "見積受注データのロックに失敗しました（受注データNo= " & strHDataNoCSV & "）"
                        Exit Try
                End Select

                'データセットDispose
                ds1.Dispose()
                ds1 = Nothing

                'D21_HTU_HD　UPDATE（CHECK_FL 更新）
                sbl_sql.Length = 0
                ' Sets the flag on every header in this row's list. A non-zero RunSql result
                ' aborts and rolls back the whole batch.
                sbl_sql.AppendLine("UPDATE D21_HTU_HD SET CHECK_FL = 1 WHERE HDATA_NO IN (" & strHDataNoCSV & ") AND KAISYA_CD = '" & gstrKaiCd & "'")
                rtn = gcnnMain.RunSql(sbl_sql.ToString(), 0)
                If rtn <> 0 Then
                    PO_ErrMsg = "見積依頼書発行ﾌﾗｸﾞの更新に失敗しました"
                    Exit Try
                End If

            Next

            'COMMIT
            gcnnMain.Commit()
            ' Cleared after Commit so the Finally block does not roll back the committed work.
            blnTran = False

            intRtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0) '例外が発生した時
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            ' intRtn is still -255 after any Exit Try or exception. The two checks together
            ' therefore roll back exactly when a transaction was opened and not committed.
            If intRtn <> 0 And blnTran Then
                gcnnMain.RollBack()     'ROLLBACK
                blnTran = False         'ROLLBACK
            End If
        End Try

        UpdateFl_CHECK_FL = intRtn

    End Function

    '------------------------------------------------
    '発行フラグ（DENHA_FL）更新
    '------------------------------------------------
    '
    '   戻り値
    '       0           : 正常終了
    '       -255        : エラー発生
    '
    '       PO_ErrMsg   : エラーメッセージ
    '
    '------------------------------------------------
    Public Function UpdateFl_DENHA_FL(ByRef PO_ErrMsg As String) As Integer

        ' Same check-then-update loop as UpdateFl_CHECK_FL, but it sets DENHA_FL to 1. DENHA_FL is
        ' the column SubMakeJokenSql tests for its issue filter, so updated slips move from the
        ' Pending selection to the Already selection.
        Dim sbl_sql As New System.Text.StringBuilder
        Dim rtn As Com01Def.Com01Err    'Func戻り
        Dim intRtn As Integer = -255    'Return値
        Dim blnTran As Boolean = False  'トランザクション管理

        Try

            'Errmsg初期化
            PO_ErrMsg = ""

            'トランザクション
            rtn = gcnnMain.BeginTrans

            If rtn <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If

            blnTran = True

            Dim ds1 As DataSet
            For i As Integer = 0 To m_dtPrintOn.Rows.Count - 1

                Dim strHDataNoCSV As String = m_dtPrintOn.Rows(i).Item("HDATA_NO_CSV")

                sbl_sql.Length = 0
                sbl_sql.AppendLine("SELECT CNTER FROM D21_HTU_HD WHERE HDATA_NO IN (" & strHDataNoCSV & ") AND KAISYA_CD = '" & gstrKaiCd & "'")

                ds1 = New DataSet()
                rtn = gcnnMain.ExecuteAdapter(sbl_sql.ToString(), ds1, "")

                Select Case rtn

                    Case Com01Def.Com01Err.LockErr
                        'ロック時
                        PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません（受注データNo= " & strHDataNoCSV & "）"
                        Exit Try
                    Case 0
                        '処理続行
                    Case Com01Def.Com01Err.Inv
                        '削除時
                        PO_ErrMsg = "他の端末または他の処理により削除されています（受注データNo= " & strHDataNoCSV & "）"
                        Exit Try
                    Case Else
                        'その他
                        PO_ErrMsg = "見積受注データのロックに失敗しました（受注データNo= " & strHDataNoCSV & "）"
                        Exit Try
                End Select

                'データセットDispose
                ds1.Dispose()
                ds1 = Nothing

                'D21_HTU_HD　UPDATE（DENHA_FL 更新）
                sbl_sql.Length = 0
                ' Once committed, these headers no longer match a filter of IssueState.Pending.
                sbl_sql.AppendLine("UPDATE D21_HTU_HD SET DENHA_FL = 1 WHERE HDATA_NO IN (" & strHDataNoCSV & ") AND KAISYA_CD = '" & gstrKaiCd & "'")
                rtn = gcnnMain.RunSql(sbl_sql.ToString(), 0)
                If rtn <> 0 Then
                    PO_ErrMsg = "注文書発行ﾌﾗｸﾞの更新に失敗しました"
                    Exit Try
                End If

            Next

            'COMMIT
            gcnnMain.Commit()
            blnTran = False

            intRtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0) '例外が発生した時
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If intRtn <> 0 And blnTran Then
                gcnnMain.RollBack()     'ROLLBACK
                blnTran = False         'ROLLBACK
            End If
        End Try

        UpdateFl_DENHA_FL = intRtn

    End Function

    ''-----------------------------------------------------------------------------------
    ''' <summary>
    ''' 共有の運用情報を読み込む
    ''' </summary>
    ''' <remarks></remarks>
    ''-----------------------------------------------------------------------------------
    Public Sub ReadUnyo_Kyoyu()

        ' Loads the stored print options of group DL21 into the module-level m_Joken. Exceptions
        ' are caught and ignored, so a failed read leaves earlier values in place.
        Dim strErrMsg As String = ""

        Try

            '共有の運用情報を読み込む
            Dim strValue As String = ""
            FK01_GetUnyoInfoOne("DL21", "", "CHUMON_NOT_PRINT_TNK_KIN", strValue, strErrMsg, "", "", "")
            ' Only the text "1" turns this option on; an empty or absent value turns it off.
            If strValue = "1" Then m_Joken.Chumon_NotPrint_TnkKin = True Else m_Joken.Chumon_NotPrint_TnkKin = False
            ' Cleared before each read, so a read that leaves it untouched yields empty text
            ' rather than the previous key's value.
            strValue = ""
            FK01_GetUnyoInfoOne("DL21", "", "SYUYAKU_ON", strValue, strErrMsg, "", "", "")
            If strValue = "1" Then m_Joken.SummaryOn = True Else m_Joken.SummaryOn = False
            strValue = ""
            FK01_GetUnyoInfoOne("DL21", "", "COMMENT", strValue, strErrMsg, "", "", "")
            m_Joken.Comment = strValue.Trim
            strValue = ""
            FK01_GetUnyoInfoOne("DL21", "", "SUR_INJI_DEC_ZERO", strValue, strErrMsg, "", "", "")
            ' When the stored text is not a number, CInt throws and the inner Catch keeps the
            ' current value. Stored "0", "1" and "2" map to Nasi, Zero and Space.
            Try : m_Joken.SurInjiDecZero = CInt(strValue) : Catch ex As Exception : End Try
            strValue = ""
            FK01_GetUnyoInfoOne("DL21", "", "TANKA_INJI_DEC_ZERO", strValue, strErrMsg, "", "", "")
            Try : m_Joken.TankaInjiDecZero = CInt(strValue) : Catch ex As Exception : End Try
            strValue = ""
            FK01_GetUnyoInfoOne("DL21", "", "JUR_INJI_DEC_ZERO", strValue, strErrMsg, "", "", "")
            Try : m_Joken.JurInjiDecZero = CInt(strValue) : Catch ex As Exception : End Try
            strValue = ""
            FK01_GetUnyoInfoOne("DL21", "", "INJI_HIN_CD", strValue, strErrMsg, "", "", "")
            ' These print switches default the other way: only "0" turns them off, so a missing
            ' setting leaves printing on.
            If strValue = "0" Then m_Joken.PrintItemCode = False Else m_Joken.PrintItemCode = True
            strValue = ""
            FK01_GetUnyoInfoOne("DL21", "", "INJI_HIN_NM2", strValue, strErrMsg, "", "", "")
            If strValue = "0" Then m_Joken.PrintItemName2 = False Else m_Joken.PrintItemName2 = True

        Catch ex As Exception
            '例外が発生した時
        End Try

    End Sub

    ''-----------------------------------------------------------------------------------
    ''' <summary>
    ''' 共有の運用情報を書き込む
    ''' </summary>
    ''' <remarks></remarks>
    ''-----------------------------------------------------------------------------------
    Public Sub WriteUnyo_Kyoyu()

        ' Saves the same options that ReadUnyo_Kyoyu reads, in matching text form, so a save
        ' followed by a read restores them. Booleans are written as "1" or "0", and each
        ' enmInjiDecimalZero as its number, for example Space as "2".
        Dim strErrMsg As String = ""

        Try

            '共有の運用情報を書き込む
            If m_Joken.Chumon_NotPrint_TnkKin Then
                FK01_WriteUnyoInfo("DL21", "", "CHUMON_NOT_PRINT_TNK_KIN", "1", strErrMsg, True, True, "", "", "", "")
            Else
                FK01_WriteUnyoInfo("DL21", "", "CHUMON_NOT_PRINT_TNK_KIN", "0", strErrMsg, True, True, "", "", "", "")
            End If
            If m_Joken.SummaryOn Then
                FK01_WriteUnyoInfo("DL21", "", "SYUYAKU_ON", "1", strErrMsg, True, True, "", "", "", "")
            Else
                FK01_WriteUnyoInfo("DL21", "", "SYUYAKU_ON", "0", strErrMsg, True, True, "", "", "", "")
            End If
            ' The comment is written as held; ReadUnyo_Kyoyu trims it when reading it back.
            FK01_WriteUnyoInfo("DL21", "", "COMMENT", m_Joken.Comment, strErrMsg, True, True, "", "", "", "")
            FK01_WriteUnyoInfo("DL21", "", "SUR_INJI_DEC_ZERO", CInt(m_Joken.SurInjiDecZero).ToString, strErrMsg, True, True, "", "", "", "")
            FK01_WriteUnyoInfo("DL21", "", "TANKA_INJI_DEC_ZERO", CInt(m_Joken.TankaInjiDecZero).ToString, strErrMsg, True, True, "", "", "", "")
            FK01_WriteUnyoInfo("DL21", "", "JUR_INJI_DEC_ZERO", CInt(m_Joken.JurInjiDecZero).ToString, strErrMsg, True, True, "", "", "", "")
            If m_Joken.PrintItemCode Then
                FK01_WriteUnyoInfo("DL21", "", "INJI_HIN_CD", "1", strErrMsg, True, True, "", "", "", "")
            Else
                FK01_WriteUnyoInfo("DL21", "", "INJI_HIN_CD", "0", strErrMsg, True, True, "", "", "", "")
            End If
            If m_Joken.PrintItemName2 Then
                FK01_WriteUnyoInfo("DL21", "", "INJI_HIN_NM2", "1", strErrMsg, True, True, "", "", "", "")
            Else
                FK01_WriteUnyoInfo("DL21", "", "INJI_HIN_NM2", "0", strErrMsg, True, True, "", "", "", "")
            End If

        Catch ex As Exception
            '例外が発生した時
        End Try

    End Sub

    ''' <summary>
    ''' All adds no issue filter in SubMakeJokenSql. Pending selects DENHA_FL '0' and Already
    ''' selects '1'.
    ''' </summary>
    Public Enum IssueState
        [All]
        Pending
        Already
    End Enum
    ''' <summary>
    ''' All adds no CHECK_MK filter. MarkOn selects CHECK_MK 1 on body lines and MarkOff selects 0.
    ''' </summary>
    Public Enum enmMark
        [All]
        MarkOn
        MarkOff
    End Enum
    ''' <summary>
    ''' Stored in the settings as its number: Nasi 0, Zero 1, Space 2.
    ''' </summary>
    Public Enum enmInjiDecimalZero
        Nasi
        Zero
        Space
    End Enum
    '共有構造体'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Structure Joken
        ''' <summary>
        ''' Filter and print options shared through m_Joken. The filter fields feed SubMakeJokenSql,
        ''' while the print fields are loaded and saved by the Unyo routines. String filters use the
        ''' empty string to mean not set.
        ''' </summary>
        Public HakkoKbn As IssueState
        Public HDataNo As String
        Public ChangedFromDate As String
        Public ChangedToDate As String
        Public Comment As String
        Public Chumon_NotPrint_TnkKin As Boolean
        Public SummaryOn As Boolean
        Public SurInjiDecZero As enmInjiDecimalZero
        Public TankaInjiDecZero As enmInjiDecimalZero
        Public JurInjiDecZero As enmInjiDecimalZero
        Public PrintItemCode As Boolean
        Public PrintItemName2 As Boolean
        Public DispatchNoFrom As String
        Public DispatchNoTo As String
        Public OrderNoFrom As String
        Public OrderNoTo As String
        Public DispatchDateFrom As String
        Public DispatchDateTo As String
        Public SirskCd As String
        Public SirskNm_Like As String
        Public ChokusoNm_Like As String
        Public BusinessCode As String
        Public BukaCd As String
        Public TanCd As String
        Public DeliveryDateFrom As String
        Public DeliveryDateTo As String
        Public Tekiyou_Like As String
        Public ItemCode As String
        Public HinNm_Like As String
        Public Kenmei_Like As String
        Public Bikou_Like As String
        Public Mark As enmMark
        Public Inpman As String
        Public SortSirskCd As Boolean
        Public SokudenPreviewOn As Boolean
        Public FixedPrintDeliveryDate As Boolean

        ''' <summary>
        ''' 構造体．初期化
        ''' </summary>
        Public Sub Initialize()
            ' Pending by default, so a freshly initialised filter lists only slips whose DENHA_FL
            ' is '0'.
            Me.HakkoKbn = IssueState.Pending
            Me.HDataNo = ""
            Me.ChangedFromDate = ""
            Me.ChangedToDate = ""
            Me.Comment = ""
            Me.Chumon_NotPrint_TnkKin = False
            Me.SummaryOn = False
            ' Set before ReadUnyo_Kyoyu runs, which leaves these fields unchanged when their
            ' stored text is not a number.
            Me.SurInjiDecZero = enmInjiDecimalZero.Space
            Me.TankaInjiDecZero = enmInjiDecimalZero.Space
            Me.JurInjiDecZero = enmInjiDecimalZero.Space
            Me.PrintItemCode = True
            Me.PrintItemName2 = True
            ' Loads the stored options into the module-level m_Joken rather than into Me by name.
            ' The values land in this instance when Initialize is called on m_Joken itself.
            ReadUnyo_Kyoyu()
            Me.DispatchNoFrom = ""
            Me.DispatchNoTo = ""
            Me.OrderNoFrom = ""
            Me.OrderNoTo = ""
            Me.DispatchDateFrom = ""
            Me.DispatchDateTo = ""
            Me.SirskCd = ""
            Me.SirskNm_Like = ""
            Me.ChokusoNm_Like = ""
            ' When the system setting selects the login office, the office filter starts as
            ' gstrInpJigyou, and SubMakeJokenSql then applies it as JIGYOU_CD.
            If gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                Me.BusinessCode = gstrInpJigyou
            Else
                Me.BusinessCode = ""
            End If
            Me.BukaCd = ""
            Me.TanCd = ""
            Me.DeliveryDateFrom = ""
            Me.DeliveryDateTo = ""
            Me.Tekiyou_Like = ""
            Me.ItemCode = ""
            Me.HinNm_Like = ""
            Me.Kenmei_Like = ""
            Me.Bikou_Like = ""
            ' All leaves CHECK_MK unfiltered.
            Me.Mark = enmMark.All
            Me.Inpman = ""
            Me.SortSirskCd = False
            Me.SokudenPreviewOn = True
            Me.FixedPrintDeliveryDate = False

        End Sub

    End Structure

End Module
