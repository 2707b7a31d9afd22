' Builds the order-detail totals report by running a grouped summary query and then inserting
' subtotal and grand-total rows into the result. GetGokeiData is the entry point. When the
' delivery condition is Zan, it first rebuilds a work table of shipment and sales totals for the
' current terminal and company. It then fills the DataSet from MakeGokeiSQL and hands the first
' table to SetOtherValue. Every method here reads the shared m_Joken settings and the global
' company code, and each returns 0 only on success, otherwise -255 with PO_ErrMsg set.
Partial Module OrderCellCatalog

    ''' <summary>
    ''' 受注出荷集計ワーク作成
    ''' </summary>
    ''' <param name="PO_ErrMsg">メッセージ</param>
    ''' <returns>終了コード 正常:0 異常:-1 他</returns>
    ''' <remarks></remarks>
    Function MakeWkTbl_Syukka(ByRef PO_ErrMsg As String) As Integer

        Dim strSQL As New System.Text.StringBuilder     'SQL用
        Dim intRet As Integer                           '戻り値
        '初期処理
        intRet = -255
        ' The return code starts at -255, so every Exit Try and every caught exception leaves a
        ' non-zero code. Only reaching the end of the block sets 0.
        Try
            PO_ErrMsg = ""
            '既存データ削除
            strSQL.AppendLine("DELETE FROM WLU06_JYUTYU_SYUKKA WHERE")
            ' The delete is limited to this terminal and company, so other terminals' work rows
            ' stay. Each run replaces this terminal's previous results.
            strSQL.AppendLine(" TANID = '" & gstrTanmatu & "' AND ")
            strSQL.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")
            If gcnnMain.RunSql(strSQL.ToString, 0) < 0 Then
                PO_ErrMsg = "受注出荷集計ワークの削除に失敗しました"
                Exit Try
            End If
            'ｸｴﾘｰ文字列作成
            strSQL.Length = 0
            ' The builder was cleared just above (Length = 0), so this INSERT text does not carry
            ' the DELETE statement with it.
            strSQL.AppendLine("INSERT INTO WLU06_JYUTYU_SYUKKA (")
            strSQL.AppendLine(" TANID, KAISYA_CD, ")
            strSQL.AppendLine(" JDATA_NO, ")
            strSQL.AppendLine(" JMEI_SEQ, ")
            strSQL.AppendLine(" URI_SUR, ")
            strSQL.AppendLine(" URI_KIN, ")
            strSQL.AppendLine(" URI_ZEIOFF, ")
            strSQL.AppendLine(" URI_IKKATUZEI, ")
            strSQL.AppendLine(" URI_GEN_ZEIOFF ")
            strSQL.AppendLine(" ) ")
            strSQL.AppendLine(" SELECT ")
            strSQL.AppendLine(" '" & gstrTanmatu & "', ")
            strSQL.AppendLine(" '" & gstrKaiCd & "', ")
            strSQL.AppendLine(" SYUKKA.JDATA_NO, ")
            strSQL.AppendLine(" SYUKKA.JMEI_SEQ, ")
            ' The quantity is summed straight from the shipment rows. The amount columns come
            ' through the LEFT JOIN to sales detail, so a shipment with no sales row yields NULL
            ' sums, which IsNull turns into 0.
            strSQL.AppendLine(" SUM(SYUKKA.URI_SUR), ")
            strSQL.AppendLine(" IsNull(SUM(UB.KIN),0), ")
            strSQL.AppendLine(" IsNull(SUM(UB.ZEIOFF),0), ")
            strSQL.AppendLine(" IsNull(SUM(UB.IKKATUZEI),0), ")
            strSQL.AppendLine(" IsNull(SUM(UB.GEN_ZEIOFF),0) ")
            strSQL.AppendLine("FROM")
            strSQL.AppendLine("D08_JYU_SYUKKA AS SYUKKA ")
            ' These inner joins drop any shipment whose order detail, order header, customer or
            ' slip-kind row is missing. Every join is also restricted to the current company code.
            strSQL.AppendLine("INNER JOIN D07_JYU_BD AS B ON " & _
                              " B.JDATA_NO = SYUKKA.JDATA_NO AND " & _
                              " B.JMEI_SEQ = SYUKKA.JMEI_SEQ AND " & _
                              " B.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("INNER JOIN D06_JYU_HD AS H ON " & _
                              " H.JDATA_NO = B.JDATA_NO AND " & _
                              " H.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("INNER JOIN M32_TOKSK AS TK ON " & _
                              " TK.TOKSK_CD = H.TOKSK_CD AND " & _
                              "TK.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("INNER JOIN C06_DENKU AS DN ON " & _
                              " DN.DENKU_CD = B.DENKU_CD AND" & _
                              " DN.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("LEFT JOIN M52_HIN AS HN ON " & _
                              " HN.HIN_CD = B.HIN_CD AND" & _
                              " HN.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' A sales detail line must match both the shipment's sales slip keys and its order
            ' keys to contribute amounts.
            strSQL.AppendLine("LEFT JOIN D12_URI_BD AS UB ON " & _
                              " UB.DATA_NO = SYUKKA.URI_DATA_NO AND " & _
                              " UB.MEI_SEQ = SYUKKA.MEI_SEQ AND " & _
                              " UB.JDATA_NO = SYUKKA.JDATA_NO AND " & _
                              " UB.JMEI_SEQ = SYUKKA.JMEI_SEQ AND " & _
                              " UB.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' HN and TokTN add no selected columns. They only make those aliases available to the
            ' condition text returned by MakeJokenSQL.
            strSQL.AppendLine(" LEFT JOIN M29_TANTO AS TokTN ON")
            strSQL.AppendLine(" TokTN.TAN_CD = TK.EIG_TNT_CD AND" & _
                              " TokTN.KAISYA_CD = '" & gstrKaiCd & "' ")
            'WHERE句は別関数より取得
            strSQL.AppendLine("WHERE " & MakeJokenSQL())
            ' The company condition is appended directly after MakeJokenSQL's text, so that text
            ' must end ready for another condition, for example with AND.
            strSQL.AppendLine(" SYUKKA.KAISYA_CD = '" & gstrKaiCd & "' ")
            'GROUP BY
            strSQL.AppendLine("GROUP BY SYUKKA.JDATA_NO, SYUKKA.JMEI_SEQ ")
            ' Grouping yields one work row per order line (JDATA_NO, JMEI_SEQ), so several
            ' shipments of the same line are added together.
            If gcnnMain.RunSql(strSQL.ToString, 0) < 0 Then
                PO_ErrMsg = "受注出荷集計ワークの更新に失敗しました"
                Exit Try
            End If

            intRet = 0

        Catch ex As Exception
            ' GetFrame(0) of a new StackTrace is the current method, so the message names this
            ' module and method after the exception text.
            Dim stMet As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        stMet.GetMethod().ReflectedType.ToString & vbCrLf & _
                        stMet.GetMethod().Name
        End Try

        Return intRet

    End Function

    ''' <summary>
    ''' 合計データの読込
    ''' </summary>
    ''' <param name="PO_ds">出力DataSet</param>
    ''' <param name="PO_ErrMsg">出力エラーメッセージ</param>
    ''' <returns>終了コード 正常:0 異常:-1 他</returns>
    ''' <remarks></remarks>
    Public Function GetGokeiData(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        Dim intRet As Integer                           '戻り値

        '初期処理
        intRet = -255
        Try
            PO_ErrMsg = ""

            '合計データ読込み
            If m_Joken.NouhinState = enmJokenNouhin.Zan Then
                ' The work table is rebuilt only for Zan, whose remaining-balance expressions read
                ' the URI_* shipment columns. On failure, the message set by MakeWkTbl_Syukka is
                ' kept.
                If MakeWkTbl_Syukka(PO_ErrMsg) < 0 Then
                    Exit Try
                End If
            End If
            ' The grouped result lands in PO_ds.Tables(0), which the next step changes in place.
            If gcnnMain.ExecuteAdapter(MakeGokeiSQL, PO_ds, "") < 0 Then
                PO_ErrMsg = "受注データの読み込みに失敗しました"
                Exit Try
            End If

            '合計以外の値を取得
            If PO_ds.Tables(0).Rows.Count > 0 Then
                ' This step is skipped when nothing matched, so an empty result gets no ARARI
                ' columns and no total rows. On error, SetOtherValue has already shown its own
                ' warning box.
                If SetOtherValue(PO_ds.Tables(0), PO_ErrMsg) < 0 Then
                    Exit Try
                End If
            End If

            intRet = 0

        Catch ex As Exception
            Dim stMet As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        stMet.GetMethod().ReflectedType.ToString & vbCrLf & _
                        stMet.GetMethod().Name
        End Try

        Return intRet

    End Function

    ''' <summary>
    ''' 合計データ取得用SQL文の作成
    ''' </summary>
    ''' <returns>作成されたSQL文</returns>
    ''' <remarks></remarks>
    Public Function MakeGokeiSQL() As String

        Dim strSQL As New System.Text.StringBuilder     'SQL用

        '合計データの取得
        strSQL.AppendLine("SELECT 0 AS KEY_KEI_FL, ")
        ' The constant 0 in KEY_KEI_FL marks query rows. SetOtherValue later appends subtotal rows
        ' with 1 and the grand total with 0.
        strSQL.AppendLine(" A.KEY1_CD, A.KEY1_NM, A.KEY2_CD, A.KEY2_NM, A.KEY3_CD, A.KEY3_NM, ")
        strSQL.AppendLine(" SUM(A.SUR) AS SUR, SUM(A.TARGET_KIN) AS TARGET_KIN, ")
        strSQL.AppendLine(" SUM(A.ZEIOFF) AS ZEIOFF, SUM(A.GEN_ZEIOFF) AS GEN_ZEIOFF ")
        strSQL.AppendLine("FROM ")
        strSQL.AppendLine("(SELECT ")
        ' Each of the three key slots becomes a code/name column pair, chosen from the condition's
        ' Key(i) caption.
        For i As Integer = 1 To 3
            'テーブル名の設定
            Dim strCD As String = ""
            Dim strNM As String = ""
            ' For keys with no name, strNM stays empty. For an unknown or empty caption, both stay
            ' empty. Below, both cases emit the literal ' ', so an unused key collapses into one
            ' group.
            Select Case m_Joken.Key(i)
                Case "受注日"
                    strCD = "H.DEN_YMD"
                    strNM = ""
                Case "納期"
                    strCD = "H.NOUKI_YMD"
                    strNM = ""
                Case "明細納期"
                    strCD = "B.NOUKI_YMD"
                    strNM = ""
                Case "得意先"
                    strCD = "H.TOKSK_CD"
                    strNM = "IsNull(TK.TOKSK_RM, '')"
                Case "倉庫"
                    strCD = "B.SOUKO_CD"
                    strNM = "IsNull(SO.SOUKO_RM, '')"
                Case "商品"
                    strCD = "B.HIN_CD"
                    strNM = "IsNull(HN.HIN_RM, '')"
                Case "納入先"
                    strCD = "H.NOUNYU_CD"
                    strNM = "IsNull(NN.NOUNYU_RM, '')"
                Case "受注No"
                    strCD = "H.JYU_NO"
                    strNM = ""
                Case "担当者"
                    strCD = "H.TAN_CD"
                    strNM = "IsNull(TN.TAN_RM, '')"
                Case "国内/海外"
                    ' A GAIKOKU_FL of 1 shows overseas. Any other value, including NULL, falls to
                    ' ELSE and shows domestic.
                    strCD = "(CASE TK.GAIKOKU_FL WHEN " & 1 & " THEN '海外' ELSE '国内' END)"
                    strNM = ""
                Case "通貨"
                    strCD = "H.TUKA_CD"
                    strNM = ""
                Case "LotNo"
                    ' Left-padding to 9 characters makes text order match numeric order. For
                    ' example, 12 becomes "       12" and sorts before "      100".
                    strCD = "RIGHT('         ' + CAST(B.LOT_NO AS varchar), 9)"
                    strNM = ""
                Case "Lot連番"
                    ' A Lot sequence of 0 shows as a single blank instead of the number.
                    strCD = "(CASE B.LOT_RENBAN WHEN 0 THEN ' ' ELSE CONVERT(VARCHAR(12), B.LOT_RENBAN) END)"
                    strNM = ""
                Case "商品カナ名"
                    strCD = "IsNull(HN.HIN_KM, ' ')"
                    strNM = ""
                ' These labels are global variables, so matching depends on their values at run
                ' time. Select Case takes the first match, so a global equal to an earlier literal
                ' caption would never reach its own case.
                Case gstrHIN_BNR1
                    strCD = "IsNull(HN.HIN_BNR_CD1, ' ')"
                    strNM = "IsNull(HNB1.HIN_BNR_NM, ' ')"
                Case gstrHIN_BNR2
                    strCD = "IsNull(HN.HIN_BNR_CD2, ' ')"
                    strNM = "IsNull(HNB2.HIN_BNR_NM, ' ')"
                Case gstrHIN_BNR3
                    strCD = "IsNull(HN.HIN_BNR_CD3, ' ')"
                    strNM = "IsNull(HNB3.HIN_BNR_NM, ' ')"
                Case gstrHIN_BNR4
                    strCD = "IsNull(HN.HIN_BNR_CD4, ' ')"
                    strNM = "IsNull(HNB4.HIN_BNR_NM, ' ')"
                Case gstrHIN_BNR5
                    strCD = "IsNull(HN.HIN_BNR_CD5, ' ')"
                    strNM = "IsNull(HNB5.HIN_BNR_NM, ' ')"
                Case gstrHIN_BNR6
                    strCD = "IsNull(HN.HIN_BNR_CD6, ' ')"
                    strNM = "IsNull(HNB6.HIN_BNR_NM, ' ')"
                Case "得意先分類１"
                    strCD = "IsNull(TK.TOKSK_BNR_CD1, ' ')"
                    strNM = "IsNull(TKB1.TOKSK_BNR_NM, ' ')"
                Case "得意先分類２"
                    strCD = "IsNull(TK.TOKSK_BNR_CD2, ' ')"
                    strNM = "IsNull(TKB2.TOKSK_BNR_NM, ' ')"
                Case "得意先分類３"
                    strCD = "IsNull(TK.TOKSK_BNR_CD3, ' ')"
                    strNM = "IsNull(TKB3.TOKSK_BNR_NM, ' ')"
                Case "得意先分類４"
                    strCD = "IsNull(TK.TOKSK_BNR_CD4, ' ')"
                    strNM = "IsNull(TKB4.TOKSK_BNR_NM, ' ')"
                Case "得意先分類５"
                    strCD = "IsNull(TK.TOKSK_BNR_CD5, ' ')"
                    strNM = "IsNull(TKB5.TOKSK_BNR_NM, ' ')"
                Case Else
                    strCD = ""
                    strNM = ""
            End Select
            If strCD = "" Then
                strSQL.AppendLine(" ' ' AS KEY" & i & "_CD, ")
            Else
                strSQL.AppendLine(" " & strCD & " AS KEY" & i & "_CD, ")
            End If
            If strNM = "" Then
                strSQL.AppendLine(" ' ' AS KEY" & i & "_NM, ")
            Else
                strSQL.AppendLine(" " & strNM & " AS KEY" & i & "_NM, ")
            End If
        Next i
        ' For Zan, each amount is the order-line value minus what the work table recorded as
        ' shipped. For example, B.SUR 10 with URI_SUR 4 gives 6. The ISNULL terms mean a line with
        ' no shipment counts in full.
        If m_Joken.NouhinState = enmJokenNouhin.Zan Then
            strSQL.AppendLine(" (B.SUR - ISNULL(SYUKKA.URI_SUR, 0)) AS SUR, ")
            ' With ZeiKomi set, a line whose header TAX_PROC_FL is 2 uses KIN as is. Other lines
            ' add the IKKATUZEI amount to the tax-exclusive ZEIOFF.
            If m_Joken.ZeiKomi Then
                strSQL.AppendLine("CASE H.TAX_PROC_FL WHEN " & 2 & " THEN (B.KIN - ISNULL(SYUKKA.URI_KIN, 0)) ELSE ((B.ZEIOFF + B.IKKATUZEI) - ISNULL((SYUKKA.URI_ZEIOFF + SYUKKA.URI_IKKATUZEI), 0)) END AS TARGET_KIN, ")
            Else
                strSQL.AppendLine(" (B.ZEIOFF - ISNULL(SYUKKA.URI_ZEIOFF, 0)) AS TARGET_KIN, ")
            End If
            ' ZEIOFF and GEN_ZEIOFF stay tax-exclusive whatever ZeiKomi is set to, because
            ' SetOtherValue computes gross profit from them.
            strSQL.AppendLine(" (B.ZEIOFF - ISNULL(SYUKKA.URI_ZEIOFF, 0)) AS ZEIOFF, ")
            strSQL.AppendLine(" (B.GEN_ZEIOFF - ISNULL(SYUKKA.URI_GEN_ZEIOFF, 0)) AS GEN_ZEIOFF ")
        Else
            strSQL.AppendLine(" (B.SUR) AS SUR, ")
            If m_Joken.ZeiKomi Then
                strSQL.AppendLine("CASE H.TAX_PROC_FL WHEN " & 2 & " THEN B.KIN ELSE (B.ZEIOFF+B.IKKATUZEI) END AS TARGET_KIN,")
            Else
                strSQL.AppendLine(" (B.ZEIOFF) AS TARGET_KIN, ")
            End If
            strSQL.AppendLine(" (B.ZEIOFF) AS ZEIOFF, ")
            strSQL.AppendLine(" (B.GEN_ZEIOFF) AS GEN_ZEIOFF ")
        End If

        strSQL.AppendLine("FROM ")
        strSQL.Append(MakeJoinTblSQL())

        ' Append (not AppendLine) is used, and the company condition again follows MakeJokenSQL's
        ' text directly, relying on it to end with a connector.
        strSQL.Append("WHERE " & MakeJokenSQL())
        strSQL.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSQL.AppendLine(") AS A ")
        ' The outer query merges inner rows that share all six key values. Ordering by the codes
        ' keeps each KEY1 and KEY1+KEY2 group contiguous, which the break logic in SetOtherValue
        ' depends on.
        strSQL.AppendLine("GROUP BY KEY1_CD, KEY1_NM, KEY2_CD, KEY2_NM, KEY3_CD, KEY3_NM ")
        strSQL.AppendLine("ORDER BY KEY1_CD ASC, KEY2_CD ASC, KEY3_CD ASC ")

        Return strSQL.ToString

    End Function

    ''' <summary>
    ''' 合計データ以外の値を取得
    ''' </summary>
    ''' <param name="PO_dt">出力DataTable</param>
    ''' <param name="PO_ErrMsg">出力エラーメッセージ</param>
    ''' <returns>終了コード 正常:0 異常:-1 他</returns>
    ''' <remarks></remarks>
    Private Function SetOtherValue(ByRef PO_dt As DataTable, ByRef PO_ErrMsg As String) As Integer

        Dim intRet As Integer                               '戻り値
        Dim dtRow As DataRow                                '利用するデータ行
        ' key1_j gathers the current KEY1 group and key2_j the current KEY1+KEY2 group. total
        ' gathers every query row.
        Dim key1_j As GoukeiStruct = Nothing                '上位項目計用
        Dim key2_j As GoukeiStruct = Nothing                '(カレント)上位項目計用
        Dim total As GoukeiStruct = Nothing                 '総合計用

        intRet = -255
        Try
            ' All keys start empty, so the first row normally registers as a break. The i <> 0
            ' checks below keep that first break from inserting an empty subtotal.
            key1_j.Initialize("", "", "", "", "", "")
            key2_j.Initialize("", "", "", "", "", "")
            total.Initialize("", "", "", "", "", "")

            'ヘッダに粗利額、率項目追加
            PO_dt.Columns.Add("ARARI", Type.GetType("System.Decimal"))
            ' Both new columns are added after the query's columns. After ZEIOFF and GEN_ZEIOFF
            ' are removed later, the table's column order is the one the object arrays at the end
            ' must follow.
            PO_dt.Columns.Add("ARARI_RITU", Type.GetType("System.String"))

            'ﾜｰｸﾃｰﾌﾞﾙよりデータ読込み
            Dim i As Integer = 0
            ' A manual index is used because subtotal rows are inserted during the loop.
            ' Rows.Count is re-read on each pass, so inserted rows extend the range.
            Do While i < PO_dt.Rows.Count
                dtRow = PO_dt.Rows(i)

                'キー１～３ コードフォーマット設定
                For j As Integer = 1 To 3
                    ' Only the three date keys are reformatted. A blank date becomes a single
                    ' space instead of going through the date conversion.
                    If m_Joken.Key(j) = "受注日" _
                        Or m_Joken.Key(j) = "納期" _
                        Or m_Joken.Key(j) = "明細納期" Then

                        If dtRow("KEY" & j & "_CD").ToString.Trim = "" Then
                            dtRow("KEY" & j & "_CD") = " "
                        Else
                            dtRow("KEY" & j & "_CD") = _
                                Com06_DayFmt(Com06_99toDD(dtRow("KEY" & j & "_CD").ToString))
                        End If

                    End If
                Next j

                '粗利額、率の設定
                dtRow("ARARI") = CDec(dtRow("ZEIOFF")) - CDec(dtRow("GEN_ZEIOFF"))
                ' For example, ZEIOFF 1000 and GEN_ZEIOFF 700 give ARARI 300 and a rate string
                ' built from 30.
                dtRow("ARARI_RITU") = CalcArariRituStr(CDec(dtRow("ZEIOFF")), CDec(dtRow("GEN_ZEIOFF")))

                'ブレイク時の処理
                'キー３
                If m_Joken.Key(3) <> "" Then
                    ' A change in KEY1 or KEY2 closes the previous level-2 group. Its subtotal is
                    ' inserted at position i, which puts it just before the current row. i is then
                    ' moved past it so it still points at the current row.
                    If CStr(dtRow("KEY1_CD")) <> key2_j.Key1Cd Or CStr(dtRow("KEY2_CD")) <> key2_j.Key2Cd Then
                        If i <> 0 Then
                            'データ行の追加
                            Dim Row_Cp As DataRow = PO_dt.NewRow
                            key2_j.SetDataRow(2, Row_Cp)
                            'データ行の挿入
                            PO_dt.Rows.InsertAt(Row_Cp, i)
                            i += 1
                        End If
                        '現在の明細値に設定
                        key2_j.Initialize(dtRow("KEY1_CD"), dtRow("KEY1_NM"), dtRow("KEY2_CD"), dtRow("KEY2_NM"), "", "")
                    End If
                    ' The row is added after any reset, so it counts toward the group it starts
                    ' rather than the one just closed.
                    key2_j.SetValueFromDataRow(dtRow)
                End If
                'キー２
                If m_Joken.Key(2) <> "" Then
                    ' This check runs after the level-2 check. When KEY1 changes, the level-2
                    ' subtotal is inserted first and the level-1 subtotal after it, both ahead of
                    ' the new group's first row. Level-2 subtotals appear only when a third key is
                    ' set, and level-1 subtotals only when a second key is set.
                    If CStr(dtRow("KEY1_CD")) <> key1_j.Key1Cd Then
                        If i <> 0 Then
                            'データ行の追加
                            Dim Row_Cp As DataRow = PO_dt.NewRow
                            key1_j.SetDataRow(1, Row_Cp)
                            'データ行の挿入
                            PO_dt.Rows.InsertAt(Row_Cp, i)
                            i += 1
                        End If
                        key1_j.Initialize(dtRow("KEY1_CD"), dtRow("KEY1_NM"), "", "", "", "")
                    End If
                    key1_j.SetValueFromDataRow(dtRow)
                End If

                ' The grand total accumulates only query rows, because i always steps past the
                ' inserted subtotal rows.
                total.SetValueFromDataRow(dtRow)

                '網羅用カウントアップ
                i += 1

                ' Progress uses the current row count, which grows as subtotals are inserted.
                ' DoEvents lets a cancel click be seen, and cancelling leaves the code at -255
                ' with a message.
                m_frmSyori.SetBarValue(PO_dt.Rows.Count, 0, i)
                Application.DoEvents()
                '中止ボタン押下チェック
                If m_frmSyori.CancelClicked = True Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If

            Loop

            ' Once gross profit has been derived, the raw amount columns are dropped. This leaves
            ' 11 columns, matching the 11 values in each array below.
            PO_dt.Columns.Remove("ZEIOFF")
            PO_dt.Columns.Remove("GEN_ZEIOFF")

            '各合計行の追加
            If m_Joken.Key(3) <> "" Then PO_dt.Rows.Add(New Object() {1, key2_j.Key1Cd, key2_j.Key1Nm, key2_j.Key2Cd, "計", "", "", key2_j.Sur, key2_j.Kin, (key2_j.Zeioff - key2_j.GenZeioff), CalcArariRituStr(key2_j.Zeioff, key2_j.GenZeioff)})
            ' The last group never meets a break inside the loop, so its subtotals are added here.
            ' Level 2 comes before level 1, and the grand total comes last, the same order used
            ' for in-loop inserts.
            If m_Joken.Key(2) <> "" Then PO_dt.Rows.Add(New Object() {1, key1_j.Key1Cd, "計", "", "", "", "", key1_j.Sur, key1_j.Kin, (key1_j.Zeioff - key1_j.GenZeioff), CalcArariRituStr(key1_j.Zeioff, key1_j.GenZeioff)})
            ' The grand total carries flag 0, like the query rows, and puts its label in KEY1_CD
            ' with the other keys blank.
            PO_dt.Rows.Add(New Object() {0, "＊" & gstrKaiRyk & "計＊", "", "", "", "", "", total.Sur, total.Kin, (total.Zeioff - total.GenZeioff), CalcArariRituStr(total.Zeioff, total.GenZeioff)})

            intRet = 0

        Catch ex As Exception
            Dim stMet As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        stMet.GetMethod().ReflectedType.ToString & vbCrLf & _
                        stMet.GetMethod().Name
        Finally
            ' The warning is shown for any set message, including cancellation. The same text is
            ' still passed back to the caller.
            If PO_ErrMsg <> "" Then
                MessageBox.Show(PO_ErrMsg, "受注明細表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        Return intRet

    End Function

    ''' <summary>
    ''' 粗利率の文字列作成
    ''' </summary>
    ''' <param name="PI_Zeioff">売上額</param>
    ''' <param name="PI_GenZeioff">原価額</param>
    ''' <returns>作成された粗利率文字列</returns>
    ''' <remarks></remarks>
    Private Function CalcArariRituStr(ByVal PI_Zeioff As Decimal, ByRef PI_GenZeioff As Decimal) As String

        'ゼロ除算にならないように事前チェック
        If PI_Zeioff = 0 Then
            ' Zero sales returns an empty string, so no rate is shown and division by zero is
            ' avoided.
            Return ""
        End If

        ' The rate is (sales − cost) / sales × 100 before rounding. For example, 1000 and 667 give
        ' 33.3. A cost above sales gives a negative rate.
        Return COM07_RoundDecimal((PI_Zeioff - PI_GenZeioff) / PI_Zeioff * 100, 0, Com07_RoundKbn.Down, False) & "%"

    End Function

End Module
