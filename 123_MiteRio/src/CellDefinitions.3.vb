' Builds a purchase summary in three steps: an optional per-terminal work table of unreconciled
' amounts per purchase detail line, an aggregate query grouped by up to three user-chosen keys,
' and an in-memory pass that inserts subtotal and grand-total rows into the query result.
' GetGokeiData runs the sequence. It refreshes the work table only when the reconciliation options
' ask for it, fills the DataSet from MakeGokeiSQL, then passes the first table to SetOtherValue.
' Every step reads the shared m_Joken settings and the global company and terminal codes. The
' Int32 functions return 0 on success and -255 on failure, with the reason in PO_ErrMsg.
Option Strict Off
Option Explicit On

Imports System.Text
Imports MiteRio.FK01
Imports MiteRio.FKDef

Partial Module CellDefinitions

    ''' <summary>
    ''' 仕入明細未消込データワーク作成
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>
    ''' </remarks>
    Public Function MakeWkTbl_Kesi(ByRef PO_ErrMsg As String) As Int32

        Dim strSQL As New StringBuilder

        ' Starts at the failure code, so every early Exit Function and the Catch path return -255.
        ' Only the last statement of the Try sets 0.
        MakeWkTbl_Kesi = -255
        Try

            PO_ErrMsg = ""

            ' Removes only the rows for this terminal and company, so other terminals' rows stay
            ' untouched. A rerun then starts from empty instead of adding a second copy of each
            ' line.
            strSQL.AppendLine("DELETE FROM WLS03_SIR_MIKESI WHERE")
            strSQL.AppendLine(" TANID = '" & gstrTanmatu & "' AND ")
            strSQL.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")

            If gcnnMain.RunSql(strSQL.ToString, 0) < 0 Then
                PO_ErrMsg = "仕入明細未消込ワークの削除に失敗しました"
                Exit Function
            End If

            ' Clears the builder so the INSERT text does not follow the DELETE already sent.
            strSQL.Length = 0
            strSQL.AppendLine("INSERT INTO WLS03_SIR_MIKESI (")
            strSQL.AppendLine(" TANID, KAISYA_CD, ")
            strSQL.AppendLine(" DATA_NO, ")
            strSQL.AppendLine(" MEI_SEQ, ")
            strSQL.AppendLine(" MIKESI_KIN ")
            strSQL.AppendLine(" ) ")

            strSQL.AppendLine(" SELECT ")
            strSQL.AppendLine(" '" & gstrTanmatu & "', ")
            strSQL.AppendLine(" '" & gstrKaiCd & "', ")
            strSQL.AppendLine(" B.DATA_NO, ")
            strSQL.AppendLine(" B.MEI_SEQ, ")

            ' The unreconciled amount is the line amount minus all reconciled amounts for the
            ' line. The line amount is B.KIN when TAX_PROC_FL is 2, otherwise ZEIOFF plus
            ' IKKATUZEI. Example: flag 2, KIN 10000, reconciliations of 3000 and 2000 give 5000. A
            ' line with no reconciliations gives the full 10000, because IsNull turns the empty
            ' SUM into 0.
            strSQL.AppendLine("CASE H.TAX_PROC_FL WHEN " & 2 & " THEN (B.KIN - IsNull(SUM(KESI.KESI_KIN), 0)) " &
                              "ELSE ((B.ZEIOFF+B.IKKATUZEI) - IsNull(SUM(KESI.KESI_KIN), 0)) " &
                              "END AS MIKESI_KIN ")

            strSQL.AppendLine("FROM ")
            strSQL.AppendLine("D32_SIR_BD AS B ")
            ' LEFT JOIN keeps detail lines that have no reconciliation rows at all. Those lines
            ' produce a NULL sum, which the CASE above turns into the full amount.
            strSQL.AppendLine("LEFT JOIN D36_SIR_KESI AS KESI ON " &
                              " KESI.DATA_NO = B.DATA_NO AND KESI.MEI_SEQ = B.MEI_SEQ AND KESI.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' These INNER JOINs drop any detail line whose header, supplier or slip category
            ' cannot be found for the company. Such lines never reach the work table.
            strSQL.AppendLine("INNER JOIN D31_SIR_HD AS H ON " &
                              " H.DATA_NO = B.DATA_NO AND H.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("INNER JOIN M42_SIRSK AS SK ON " &
                              " SK.SIRSK_CD = H.SIRSK_CD AND SK.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("INNER JOIN C06_DENKU AS DN ON " &
                              " DN.DENKU_CD = B.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("LEFT JOIN M52_HIN AS HN ON " &
                              " HN.HIN_CD = B.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' ")

            strSQL.AppendLine(" LEFT JOIN M29_TANTO AS SirTN ON")
            strSQL.AppendLine(" SirTN.TAN_CD = SK.EIG_TNT_CD AND SirTN.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' The text from MakeJokenSQL(True) goes directly between WHERE and the company
            ' condition with nothing added. Whatever it returns must therefore read correctly when
            ' followed by that condition.
            strSQL.AppendLine("WHERE " & MakeJokenSQL(True))
            strSQL.AppendLine(" B.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' Every non-aggregated column in the CASE and the select list appears here. The
            ' reconciliation SUM is taken per detail line (DATA_NO, MEI_SEQ).
            strSQL.AppendLine("GROUP BY H.TAX_PROC_FL, B.DATA_NO, B.MEI_SEQ, B.KIN, B.ZEIOFF, B.IKKATUZEI ")

            If gcnnMain.RunSql(strSQL.ToString, 0) < 0 Then
                PO_ErrMsg = "仕入明細未消込ワークの更新に失敗しました"
                Exit Function
            End If

            MakeWkTbl_Kesi = 0

        Catch ex As Exception

            ' Frame 0 of a new StackTrace is this method itself. The message therefore ends with
            ' the declaring type and this method's name.
            Dim objError As StackFrame = (New StackTrace).GetFrame(0)

            PO_ErrMsg = ex.Message() & vbCrLf & vbCrLf _
                        & objError.GetMethod.ReflectedType.ToString & vbCrLf _
                        & objError.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' Runs the whole summary: sets NeedKesiSyukei on m_Joken, rebuilds the work table when needed,
    ''' fills PO_ds from MakeGokeiSQL, and adds subtotal rows. The flag is written before the query
    ''' builders run.
    ''' </summary>
    Public Function GetGokeiData(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Int32

        GetGokeiData = -255

        Try
            PO_ErrMsg = ""

            '//仕入明細未消込データワーク作成必要か？
            '//※消込を含めて計算する場合
            m_Joken.NeedKesiSyukei = False

            ' The work table is rebuilt when either KesiAll or KesiZan is off. It is skipped only
            ' when both are on.
            If m_Joken.KesiAll = False OrElse m_Joken.KesiZan = False Then
                m_Joken.NeedKesiSyukei = True
                If m_Joken.NeedKesiSyukei = True AndAlso MakeWkTbl_Kesi(PO_ErrMsg) < 0 Then
                    Exit Function
                End If
            End If

            ' ExecuteAdapter fills PO_ds with the grouped query. A negative return is reported as
            ' a read failure and returns -255.
            If gcnnMain.ExecuteAdapter(MakeGokeiSQL(), PO_ds, "") < 0 Then
                PO_ErrMsg = "仕入データの読み込みに失敗しました"
                Exit Function
            End If

            ' An empty result gets no subtotal or grand-total rows, because SetOtherValue is
            ' skipped. The caller then receives an empty table with 0.
            If PO_ds.Tables(0).Rows.Count > 0 Then
                If SetOtherValue(PO_ds.Tables(0), PO_ErrMsg) < 0 Then
                    Exit Function
                End If
            End If

            GetGokeiData = 0

        Catch ex As Exception

            Dim objError As StackFrame = (New StackTrace).GetFrame(0)

            PO_ErrMsg = ex.Message() & vbCrLf & vbCrLf _
                        & objError.GetMethod.ReflectedType.ToString & vbCrLf _
                        & objError.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' Returns a two-level query. The inner SELECT maps each of the three m_Joken.Key slots to a
    ''' code and name expression and picks the quantity and tax columns. The outer SELECT groups and
    ''' sums by the six key columns.
    ''' </summary>
    Public Function MakeGokeiSQL() As String

        Dim strSQL As StringBuilder = New StringBuilder

        Dim intLoop As Int32
        Dim strKeyCd As String
        Dim strKeyNm As String
        Dim strDefKey As String

        '//集計区分 0:集計・明細、1:集計、2:合計
        strSQL.AppendLine("SELECT 0 AS KEY_KEI_FL, ")
        strSQL.AppendLine(" A.KEY1_CD, A.KEY1_NM, A.KEY2_CD, A.KEY2_NM, A.KEY3_CD, A.KEY3_NM, ")

        ' In gokei mode the outer result has two value columns (SUR, TARGET_KIN); otherwise it has
        ' three. SetOtherValue relies on this, adding 9-value or 10-value rows to match.
        If m_Joken.SyukeiGokei = SummaryMode.gokei Then
            strSQL.AppendLine(" SUM(A.SUR) AS SUR, " & _
                                "SUM(A.TARGET_KIN) AS TARGET_KIN ")
        Else
            strSQL.AppendLine(" SUM(A.SUR) AS SUR, " & _
                                "SUM(A.TARGET_KIN) AS TARGET_KIN, " & _
                                "SUM(A.TARGET_ZEI) AS TARGET_ZEI ")
        End If

        strSQL.AppendLine("FROM ")
        strSQL.AppendLine("(SELECT ")

        ' Each slot yields a KEYn_CD and KEYn_NM column. Labels without a name source (dates, slip
        ' number, etc.) leave the name blank.
        For intLoop = 1 To 3
            strKeyCd = ""
            strKeyNm = ""
            strDefKey = m_Joken.Key(intLoop)

            If strDefKey = "仕入先" Then                    '//仕入先

                strKeyCd = "H.SIRSK_CD"
                strKeyNm = "IsNull(SK.SIRSK_RM, ' ')"

            ElseIf strDefKey = "倉庫" Then

                strKeyCd = "B.SOUKO_CD"
                strKeyNm = "IsNull(SO.SOUKO_RM, ' ')"

            ElseIf strDefKey = "商品" Then

                strKeyCd = "B.HIN_CD"
                strKeyNm = "IsNull(HN.HIN_RM, ' ')"

            ElseIf strDefKey = "仕入日" Then

                strKeyCd = "H.DEN_YMD"
                strKeyNm = ""

            ElseIf strDefKey = "支払締日" Then

                strKeyCd = "H.SIME_YMD"
                strKeyNm = ""

            ElseIf strDefKey = "直送先" Then

                strKeyCd = "H.CHOKUSO_CD"
                strKeyNm = "IsNull(CS.CHOKUSO_RM, ' ')"

            ElseIf strDefKey = "伝票No" Then

                ' Right-aligns the slip number in nine characters so text sorting follows numeric
                ' order. Example: 42 becomes seven spaces plus "42" and sorts before 123, which
                ' gets six spaces.
                strKeyCd = "RIGHT('         ' + CAST(H.DEN_NO AS varchar), 9)"
                strKeyNm = ""

            ElseIf strDefKey = "担当者" Then

                strKeyCd = "H.TAN_CD"
                strKeyNm = "IsNull(TN.TAN_RM, ' ')"

            ElseIf strDefKey = "国内/海外" Then

                strKeyCd = "(CASE SK.GAIKOKU_FL WHEN " & 1 & " THEN '海外' ELSE '国内' END)"
                strKeyNm = ""

            ElseIf strDefKey = "通貨" Then

                ' No name is set here, so KEYn_NM keeps the "" from the loop start and is output
                ' as ' '.
                strKeyCd = "H.TUKA_CD"

            ElseIf strDefKey = "LotNo" Then

                strKeyCd = "RIGHT('         ' + CAST(B.LOT_NO AS varchar), 9)"
                strKeyNm = ""

            ElseIf strDefKey = "Lot連番" Then

                ' A Lot serial of 0 shows as a blank. Any other value is shown as text of up to 12
                ' characters.
                strKeyCd = "(CASE B.LOT_RENBAN WHEN 0 THEN ' ' ELSE CONVERT(VARCHAR(12), B.LOT_RENBAN) END)"
                strKeyNm = ""

            ElseIf strDefKey = "商品カナ名" Then

                strKeyCd = "IsNull(HN.HIN_KM, ' ')"
                strKeyNm = ""

            ElseIf strDefKey = gstrHIN_BNR1 Then            '//商品分類1

                strKeyCd = "IsNull(HN.HIN_BNR_CD1, ' ')"
                strKeyNm = "IsNull(HNB1.HIN_BNR_NM, ' ')"

            ElseIf strDefKey = gstrHIN_BNR2 Then            '//商品分類2

                strKeyCd = "IsNull(HN.HIN_BNR_CD2, ' ')"
                strKeyNm = "IsNull(HNB2.HIN_BNR_NM, ' ')"

            ElseIf strDefKey = gstrHIN_BNR3 Then            '//商品分類3

                strKeyCd = "IsNull(HN.HIN_BNR_CD3, ' ')"
                strKeyNm = "IsNull(HNB3.HIN_BNR_NM, ' ')"

            ElseIf strDefKey = gstrHIN_BNR4 Then            '//商品分類4

                strKeyCd = "IsNull(HN.HIN_BNR_CD4, ' ')"
                strKeyNm = "IsNull(HNB4.HIN_BNR_NM, ' ')"

            ElseIf strDefKey = gstrHIN_BNR5 Then            '//商品分類5

                strKeyCd = "IsNull(HN.HIN_BNR_CD5, ' ')"
                strKeyNm = "IsNull(HNB5.HIN_BNR_NM, ' ')"

            ElseIf strDefKey = gstrHIN_BNR6 Then            '//商品分類6

                strKeyCd = "IsNull(HN.HIN_BNR_CD6, ' ')"
                strKeyNm = "IsNull(HNB6.HIN_BNR_NM, ' ')"

            ElseIf strDefKey = "仕入先分類１" Then          '//仕入先分類1

                strKeyCd = "IsNull(SK.SIRSK_BNR_CD1, ' ')"
                strKeyNm = "IsNull(SKB1.SIRSK_BNR_NM, ' ')"

            ElseIf strDefKey = "仕入先分類２" Then          '//仕入先分類2

                strKeyCd = "IsNull(SK.SIRSK_BNR_CD2, ' ')"
                strKeyNm = "IsNull(SKB2.SIRSK_BNR_NM, ' ')"

            ElseIf strDefKey = "仕入先分類３" Then          '//仕入先分類3

                strKeyCd = "IsNull(SK.SIRSK_BNR_CD3, ' ')"
                strKeyNm = "IsNull(SKB3.SIRSK_BNR_NM, ' ')"

            ElseIf strDefKey = "仕入先分類４" Then          '//仕入先分類4

                strKeyCd = "IsNull(SK.SIRSK_BNR_CD4, ' ')"
                strKeyNm = "IsNull(SKB4.SIRSK_BNR_NM, ' ')"

            ElseIf strDefKey = "仕入先分類５" Then          '//仕入先分類5

                strKeyCd = "IsNull(SK.SIRSK_BNR_CD5, ' ')"
                strKeyNm = "IsNull(SKB5.SIRSK_BNR_NM, ' ')"

            ElseIf strDefKey = "伝票タイプ" Then

                strKeyCd = "(CASE H.SIR_DEN_TYPE_FL WHEN " & 1 & " THEN '輸入経費' " _
                            & "WHEN " & 2 & " THEN '輸出経費' " _
                            & "ELSE '通常仕入' END)"
                strKeyNm = ""

            ElseIf strDefKey = "税区分" Then

                strKeyCd = "B.KAZEI_CD"
                strKeyNm = "ISNULL(KZ.KAZEI_RM, ' ')"

            ElseIf strDefKey = "税率" Then

                strKeyCd = "CONVERT(VARCHAR, B.ZEIRIT)"
                ' The name is a fixed literal of full-width spaces, not a column.
                strKeyNm = "'　　'"

            Else

                ' An empty or unrecognised label outputs ' ' for both columns. That makes the slot
                ' a constant, so it adds nothing to the grouping.
                strKeyCd = ""
                strKeyNm = ""
            End If

            ' Each column line ends with a comma because the quantity and amount columns always
            ' follow.
            If strKeyCd = "" Then
                strSQL.AppendLine(" ' ' AS KEY" & intLoop & "_CD, ")
            Else
                strSQL.AppendLine(" " & strKeyCd & " AS KEY" & intLoop & "_CD, ")
            End If

            If strKeyNm = "" Then
                strSQL.AppendLine(" ' ' AS KEY" & intLoop & "_NM, ")
            Else
                strSQL.AppendLine(" " & strKeyNm & " AS KEY" & intLoop & "_NM, ")
            End If

        Next

        strSQL.AppendLine(" (B.SUR) AS SUR, ")

        ' With tax included and gokei mode, tax is folded into TARGET_KIN. With tax included and
        ' detailed mode, tax goes in a separate TARGET_ZEI. Gyou uses the per-line ZEI column;
        ' other methods use one of the IKKATUZEI columns.
        If m_Joken.ZeiKomi = True Then

            If m_Joken.SyukeiGokei = SummaryMode.gokei Then

                '//内税
                If m_Joken.ZeiSyutuHou = genmZeiSansyutu.Gyou Then
                    strSQL.AppendLine(" (B.ZEIOFF + B.ZEI) AS TARGET_KIN ")
                Else
                    '//内税でも前回取引が含まれるように
                    If m_Joken.Torihiki_Kake = True And m_Joken.Torihiki_Miha = False Then
                        strSQL.AppendLine("CASE H.TAX_PROC_FL WHEN " & 2 & " THEN B.KIN " & _
                            "ELSE (B.ZEIOFF+B.KAIK_IKKATUZEI) END AS TARGET_KIN ")
                    ElseIf m_Joken.Torihiki_Kake = False And m_Joken.Torihiki_Miha = True Then
                        strSQL.AppendLine("CASE H.TAX_PROC_FL WHEN " & 2 & " THEN B.KIN " & _
                            "ELSE (B.ZEIOFF+B.MIHA_IKKATUZEI) END AS TARGET_KIN ")
                    Else
                        strSQL.AppendLine("CASE H.TAX_PROC_FL WHEN " & 2 & " THEN B.KIN " & _
                            "ELSE (B.ZEIOFF+B.IKKATUZEI) END AS TARGET_KIN ")
                    End If
                End If

            Else

                strSQL.AppendLine(" (B.ZEIOFF) AS TARGET_KIN, ")

                '//内税
                If m_Joken.ZeiSyutuHou = genmZeiSansyutu.Gyou Then
                    strSQL.AppendLine(" (B.ZEI) AS TARGET_ZEI  ")
                Else
                    '//内税でも前回取引が含まれるように
                    If m_Joken.Torihiki_Kake = True And m_Joken.Torihiki_Miha = False Then
                        strSQL.AppendLine(" (B.KAIK_IKKATUZEI) AS TARGET_ZEI ")
                    ElseIf m_Joken.Torihiki_Kake = False And m_Joken.Torihiki_Miha = True Then
                        strSQL.AppendLine(" (B.MIHA_IKKATUZEI) AS TARGET_ZEI ")
                    Else
                        strSQL.AppendLine(" (B.IKKATUZEI) AS TARGET_ZEI ")
                    End If
                End If

            End If

        Else

            ' Without tax, TARGET_ZEI is still produced as 0 so the inner column list has the same
            ' shape. The outer query sums it only outside gokei mode.
            strSQL.AppendLine(" (B.ZEIOFF) AS TARGET_KIN, ")
            strSQL.AppendLine(" 0 AS TARGET_ZEI ")

        End If

        strSQL.AppendLine("FROM ")

        strSQL.Append(MakeJoinTblSQL())
        ' Append, not AppendLine, joins the join text and the conditions on one line with WHERE.
        ' The company condition then follows the MakeJokenSQL text directly, as in MakeWkTbl_Kesi.
        strSQL.Append("WHERE " & MakeJokenSQL(False))
        strSQL.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")

        strSQL.AppendLine(") AS A ")

        ' Grouping by name as well as code means one code with different names gives separate
        ' rows.
        strSQL.AppendLine("GROUP BY KEY1_CD, KEY1_NM, KEY2_CD, KEY2_NM, KEY3_CD, KEY3_NM ")

        ' Sorting by the three codes keeps rows with equal KEY1/KEY2 adjacent. SetOtherValue
        ' depends on that, because it detects group breaks by comparing each row with the previous
        ' group.
        strSQL.AppendLine("ORDER BY KEY1_CD ASC, KEY2_CD ASC, KEY3_CD ASC ")

        Return strSQL.ToString

    End Function

    ''' <summary>
    ''' Walks the sorted result once and inserts subtotal rows at group breaks. It then appends the
    ''' final subtotals and a grand total. The cancel and error messages are shown to the user here
    ''' and also passed back in PO_ErrMsg.
    ''' </summary>
    Private Function SetOtherValue(ByRef PO_dt As DataTable, ByRef PO_ErrMsg As String) As Int32

        Dim intRecCount As Int32
        Dim intLoop As Int32
        Dim drGet As DataRow

        SetOtherValue = -255

        Try

            ' Running totals per KEY1+KEY2 group (udeSum2), per KEY1 group (udeSum1) and overall.
            ' They start with empty keys, so the first row always counts as a break.
            Dim udeSum1 As GoukeiStruct = Nothing   'KEY1　合計
            Dim udeSum2 As GoukeiStruct = Nothing   'KEY2　合計
            Dim udeTotal As GoukeiStruct = Nothing  '総合計

            '//合計金額の初期化
            udeTotal.Initialize("", "", "", "", "", "")
            udeSum1.Initialize("", "", "", "", "", "")
            udeSum2.Initialize("", "", "", "", "", "")


            intRecCount = 0

            ' A While with a manual index is used because rows are inserted during the loop. Both
            ' Count and the current position move with each insert.
            While intRecCount < PO_dt.Rows.Count
                drGet = PO_dt.Rows(intRecCount)

                '//仕入日／支払日なら
                For intLoop = 1 To 3
                    ' Date keys come back as stored values and are reformatted for display. A
                    ' blank date becomes a single space.
                    If m_Joken.Key(intLoop) = "仕入日" Or _
                       m_Joken.Key(intLoop) = "支払締日" Then

                        If drGet("KEY" & intLoop & "_CD").ToString.Trim = "" Then
                            drGet("KEY" & intLoop & "_CD") = " "
                        Else
                            drGet("KEY" & intLoop & "_CD") = _
                                Com06.Com06_DayFmt(Com06.Com06_99toDD(drGet("KEY" & intLoop & "_CD").ToString))
                        End If
                    End If
                Next

                '//KEY3を集計する場合
                If m_Joken.Key(3) <> "" Then
                    ' A level-2 break happens when KEY1 or KEY2 differs from the group being
                    ' summed. It is checked before the level-1 break, so when KEY1 changes the
                    ' KEY2 subtotal row comes first, followed by the KEY1 subtotal.
                    If CStr(drGet("KEY1_CD")) <> udeSum2.Key1Cd Or _
                       CStr(drGet("KEY2_CD")) <> udeSum2.Key2Cd Then

                        ' Nothing is inserted before the first row, since no group has been summed
                        ' yet.
                        If intRecCount <> 0 Then
                            Dim drInsert As DataRow = PO_dt.NewRow

                            udeSum2.SetDataRow(2, drInsert)
                            ' The subtotal is inserted at the current position, just above the row
                            ' that started the new group. The index then moves on so it points at
                            ' that data row again. Example with keys A/X, A/Y, B/X: the table
                            ' becomes A/X, sub A/X, A/Y, sub A/Y, sub A, B/X, and the closing rows
                            ' are added after the loop.
                            PO_dt.Rows.InsertAt(drInsert, intRecCount)

                            intRecCount += 1
                        End If

                        udeSum2.Initialize(CStr(drGet("KEY1_CD")), CStr(drGet("KEY1_NM")), _
                                            CStr(drGet("KEY2_CD")), CStr(drGet("KEY2_NM")), _
                                            "", "")
                    End If

                    udeSum2.SetValueFromDataRow(drGet)

                End If


                ' The KEY1 group closes only on a KEY1 change. The KEY2 group, checked above, also
                ' closes when only KEY2 changes.
                If m_Joken.Key(2) <> "" Then
                    If CStr(drGet("KEY1_CD")) <> udeSum1.Key1Cd Then

                        If intRecCount <> 0 Then
                            Dim drInsert As DataRow = PO_dt.NewRow

                            udeSum1.SetDataRow(1, drInsert)
                            PO_dt.Rows.InsertAt(drInsert, intRecCount)

                            intRecCount += 1
                        End If

                        udeSum1.Initialize(CStr(drGet("KEY1_CD")), CStr(drGet("KEY1_NM")), _
                                            "", "", "", "")
                    End If

                    udeSum1.SetValueFromDataRow(drGet)

                End If


                ' Only data rows reach here, because inserted subtotal rows are skipped by the
                ' index jumps. The grand total therefore counts each detail once.
                udeTotal.SetValueFromDataRow(drGet)

                intRecCount += 1

                ' The bar maximum is the current row count, which grows as subtotals are inserted.
                ' DoEvents lets a click on the cancel button register, and a cancel returns -255
                ' with a message.
                m_frmSyori.SetBarValue(PO_dt.Rows.Count, 0, intRecCount)
                Application.DoEvents()
                If m_frmSyori.CancelClicked = True Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Function
                End If
            End While

            ' The last group never meets a following break row, so its subtotals are appended here
            ' after the loop, KEY2 level first.
            If m_Joken.Key(3) <> "" Then
                If m_Joken.SyukeiGokei = SummaryMode.gokei Then
                    ' Values are positional and must match the outer query's column order: flag,
                    ' three code/name pairs, SUR, TARGET_KIN, and in non-gokei mode TARGET_ZEI.
                    PO_dt.Rows.Add(New Object() _
                                    {1, udeSum2.Key1Cd, udeSum2.Key1Nm, _
                                        udeSum2.Key2Cd, "計", "", "", udeSum2.Sur, _
                                        udeSum2.Kin})
                Else

                    PO_dt.Rows.Add(New Object() _
                                    {1, udeSum2.Key1Cd, udeSum2.Key1Nm, _
                                        udeSum2.Key2Cd, "計", "", "", udeSum2.Sur, _
                                        udeSum2.Kin, udeSum2.Zei})

                End If
            End If

            If m_Joken.Key(2) <> "" Then
                If m_Joken.SyukeiGokei = SummaryMode.gokei Then

                    PO_dt.Rows.Add(New Object() _
                                    {1, udeSum1.Key1Cd, "計", "", "", "", "", udeSum1.Sur, udeSum1.Kin})
                Else

                    PO_dt.Rows.Add(New Object() _
                                    {1, udeSum1.Key1Cd, "計", "", "", "", "", udeSum1.Sur, _
                                        udeSum1.Kin, udeSum1.Zei})

                End If

            End If

            ' The grand total is always added once the loop finishes. Its label is put in the
            ' KEY1_CD column.
            If m_Joken.SyukeiGokei = SummaryMode.gokei Then

                PO_dt.Rows.Add(New Object() _
                                {0, "＊" & gstrKaiRyk & "計＊", "", "", "", "", "", _
                                     udeTotal.Sur, udeTotal.Kin})
            Else

                PO_dt.Rows.Add(New Object() _
                                {0, "＊" & gstrKaiRyk & "計＊", "", "", "", "", "", _
                                    udeTotal.Sur, udeTotal.Kin, udeTotal.Zei})

            End If

            SetOtherValue = 0

        Catch ex As Exception

            Dim objError As StackFrame = (New StackTrace).GetFrame(0)

            PO_ErrMsg = ex.Message() & vbCrLf & vbCrLf _
                        & objError.GetMethod.ReflectedType.ToString & vbCrLf _
                        & objError.GetMethod.Name
        Finally

            ' Runs on success, cancel and exception alike. Any non-empty message, whether from
            ' this method or set by the caller before the call, is shown in a box.
            If PO_ErrMsg <> "" Then
                MessageBox.Show(PO_ErrMsg, "仕入明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function


End Module
