' Builds the purchase-order summary rows, grouped by up to three keys chosen in m_Joken.
' GetGokeiData is the entry point: when m_Joken.NouhinState is Zan, it first rebuilds this
' terminal's received-quantity work table with MakeWkTbl_Nyuuka. It then fills a DataSet from
' MakeGokeiSQL's grouped query and passes the first table to SetOtherValue, which formats date
' keys and inserts subtotal and grand-total rows in place. The functions share m_Joken, the
' MakeJokenSQL condition text and the terminal and company globals. Each returns 0 on success, or
' -255 with a message in PO_ErrMsg.
Imports System.Text
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread

Partial Module CellDefinitions
   ''' <summary>
   ''' 発注入荷との一覧表を扱うときにワークを作成する
   ''' </summary>
    Public Function MakeWkTbl_Nyuuka(ByRef PO_ErrMsg As String) As Integer
        Dim strSQL As New StringBuilder
        ' -255 stays the result unless control reaches intSt = 0. Every failure path jumps past
        ' that assignment.
        Dim intSt As Integer = -255

        Try
            PO_ErrMsg = ""

            '初期化
            strSQL.AppendLine("DELETE FROM WLS01_HATTYU_NYUUKA WHERE")
            ' Work rows are keyed by terminal and company. Deleting only this pair clears this
            ' terminal's previous run and leaves rows of other terminals alone.
            strSQL.AppendLine(" TANID = '" & gstrTanmatu & "' AND ")
            strSQL.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")

            ' A negative RunSql result counts as failure, so the insert is never run on top of
            ' stale rows.
            If gcnnMain.RunSql(strSQL.ToString, 0) < 0 Then
                PO_ErrMsg = "発注入荷集計ワークの削除に失敗しました"
                GoTo Exit_Function
            End If

            ' Setting Length to 0 empties the builder, so the insert text does not follow the
            ' delete text.
            strSQL.Length = 0

            ' The GROUP BY below makes one work row per order line (HDATA_NO, HMEI_SEQ). For
            ' example, two receipts of 3 and 5 on the same line give SIR_SUR 8.
            strSQL.AppendLine("INSERT INTO WLS01_HATTYU_NYUUKA (")
            strSQL.AppendLine(" TANID, KAISYA_CD, ")
            strSQL.AppendLine(" HDATA_NO, ")
            strSQL.AppendLine(" HMEI_SEQ, ")
            strSQL.AppendLine(" SIR_SUR, ")
            strSQL.AppendLine(" SIR_KIN, ")
            strSQL.AppendLine(" SIR_ZEIOFF, ")
            strSQL.AppendLine(" SIR_IKKATUZEI ")
            strSQL.AppendLine(" ) ")
            strSQL.AppendLine(" SELECT ")
            strSQL.AppendLine(" '" & gstrTanmatu & "', ")
            strSQL.AppendLine(" '" & gstrKaiCd & "', ")
            strSQL.AppendLine(" NYUUKA.HDATA_NO, ")
            strSQL.AppendLine(" NYUUKA.HMEI_SEQ, ")
            strSQL.AppendLine(" SUM(NYUUKA.SIR_SUR), ")
            ' SB is a left join, so a receipt with no matching purchase line adds NULL. IsNull
            ' turns an all-NULL amount sum into 0, while SIR_SUR is summed without that guard.
            strSQL.AppendLine(" IsNull(SUM(SB.KIN),0), ")
            strSQL.AppendLine(" IsNull(SUM(SB.ZEIOFF),0), ")
            strSQL.AppendLine(" IsNull(SUM(SB.IKKATUZEI),0) ")
            strSQL.AppendLine("FROM")
            strSQL.AppendLine("D23_HTU_NYUUKA AS NYUUKA ")
            ' These inner joins drop any receipt whose order line, order header, supplier or slip
            ' type row is missing for this company.
            strSQL.AppendLine("INNER JOIN D22_HTU_BD AS B ON " & _
                                " B.HDATA_NO = NYUUKA.HDATA_NO AND " & _
                                " B.HMEI_SEQ = NYUUKA.HMEI_SEQ AND " & _
                                " B.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("INNER JOIN D21_HTU_HD AS H ON " & _
                                " H.HDATA_NO = B.HDATA_NO AND " & _
                                " H.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("INNER JOIN M42_SIRSK AS SK ON " & _
                                " SK.SIRSK_CD = H.SIRSK_CD AND" & _
                                " SK.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("INNER JOIN C06_DENKU AS DN ON " & _
                                " DN.DENKU_CD = B.DENKU_CD AND" & _
                                " DN.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' The columns of HN, HNB1 to HNB6 and SirTN are not inserted. They only matter through
            ' their join conditions and any alias the MakeJokenSQL text names.
            strSQL.AppendLine("LEFT JOIN M52_HIN AS HN ON " & _
                                " HN.HIN_CD = B.HIN_CD AND" & _
                                " HN.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("LEFT JOIN D32_SIR_BD AS SB ON " & _
                                " SB.DATA_NO = NYUUKA.SIR_DATA_NO AND " & _
                                " SB.MEI_SEQ = NYUUKA.MEI_SEQ AND " & _
                                " SB.HDATA_NO = NYUUKA.HDATA_NO AND " & _
                                " SB.HMEI_SEQ = NYUUKA.HMEI_SEQ AND " & _
                                " SB.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("LEFT JOIN M51_HIN_BNR AS HNB1 ON " & _
                                " HNB1.HIN_BNR_KBN = '1' AND " & _
                                " HNB1.HIN_BNR_CD = HN.HIN_BNR_CD1 AND" & _
                                " HNB1.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("LEFT JOIN M51_HIN_BNR AS HNB2 ON " & _
                                " HNB2.HIN_BNR_KBN = '2' AND " & _
                                " HNB2.HIN_BNR_CD = HN.HIN_BNR_CD2 AND" & _
                                " HNB2.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("LEFT JOIN M51_HIN_BNR AS HNB3 ON " & _
                                " HNB3.HIN_BNR_KBN = '3' AND " & _
                                " HNB3.HIN_BNR_CD = HN.HIN_BNR_CD3 AND" & _
                                " HNB3.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("LEFT JOIN M51_HIN_BNR AS HNB4 ON " & _
                                " HNB4.HIN_BNR_KBN = '4' AND " & _
                                " HNB4.HIN_BNR_CD = HN.HIN_BNR_CD4 AND" & _
                                " HNB4.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("LEFT JOIN M51_HIN_BNR AS HNB5 ON " & _
                                " HNB5.HIN_BNR_KBN = '5' AND " & _
                                " HNB5.HIN_BNR_CD = HN.HIN_BNR_CD5 AND" & _
                                " HNB5.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("LEFT JOIN M51_HIN_BNR AS HNB6 ON " & _
                                " HNB6.HIN_BNR_KBN = '6' AND " & _
                                " HNB6.HIN_BNR_CD = HN.HIN_BNR_CD6 AND" & _
                                " HNB6.KAISYA_CD = '" & gstrKaiCd & "' ")

            strSQL.AppendLine(" LEFT JOIN M29_TANTO AS SirTN ON")
            strSQL.AppendLine(" SirTN.TAN_CD = SK.EIG_TNT_CD AND SirTN.KAISYA_CD = '" & gstrKaiCd & "' ")


            ' The company condition is appended straight after MakeJokenSQL's text. That text must
            ' therefore be empty or end with a connector such as AND, or the WHERE clause breaks.
            strSQL.AppendLine("WHERE " & MakeJokenSQL())
            strSQL.AppendLine(" NYUUKA.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("GROUP BY NYUUKA.HDATA_NO, NYUUKA.HMEI_SEQ ")

            'ワーク更新
            If gcnnMain.RunSql(strSQL.ToString, 0) < 0 Then
                PO_ErrMsg = "発注入荷集計ワークの更新に失敗しました"
                GoTo Exit_Function
            End If

            intSt = 0
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the method that creates it. The message therefore
            ' names this module's type and this function.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod().ReflectedType.ToString & vbNewLine & st.GetMethod().Name

        End Try

' The error jumps and the normal path meet here. Only a Try block run to its end has set intSt to
' 0.
Exit_Function:
        Return intSt
    End Function
    ''' <summary>
    ''' 一覧表作成処理
    ''' </summary>
    Public Function GetGokeiData(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim intSt As Integer = -255

        Try
            PO_ErrMsg = ""

            'ひとまず表示条件を元にデータを読み込む
            If m_Joken.NouhinState = enmJokenNouhin.Zan Then
                If MakeWkTbl_Nyuuka(PO_ErrMsg) < 0 Then
                    GoTo Exit_Function
                End If
            End If

            ' A negative ExecuteAdapter result is treated as failure. On success, table 0 of PO_ds
            ' holds the grouped rows in key order.
            If gcnnMain.ExecuteAdapter(MakeGokeiSQL(), PO_ds, "") < 0 Then
                PO_ErrMsg = "発注データの読み込みに失敗しました"
                GoTo Exit_Function
            End If

            ' An empty result skips SetOtherValue, so no total rows are added and the call still
            ' returns 0.
            If PO_ds.Tables(0).Rows.Count > 0 Then
                'データを整形する
                If SetOtherValue(PO_ds.Tables(0), PO_ErrMsg) < 0 Then
                    GoTo Exit_Function
                End If

            End If

            intSt = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod().ReflectedType.ToString & vbNewLine & st.GetMethod().Name

        End Try

Exit_Function:
        Return intSt
    End Function

    ''' <summary>
    ''' データを集計するSQL文の作成
    ''' </summary>
    Public Function MakeGokeiSQL() As String
        Dim strSQL As New StringBuilder

        ' Columns are KEY_KEI_FL, KEY1_CD/NM to KEY3_CD/NM, SUR and TARGET_KIN, in that order.
        ' SetOtherValue's positional Rows.Add calls depend on it. 0 marks detail rows.
        strSQL.AppendLine("SELECT 0 AS KEY_KEI_FL, ")
        strSQL.AppendLine(" A.KEY1_CD, A.KEY1_NM, A.KEY2_CD, A.KEY2_NM, A.KEY3_CD, A.KEY3_NM, ")
        strSQL.AppendLine(" SUM(A.SUR) AS SUR, SUM(A.TARGET_KIN) AS TARGET_KIN ")
        strSQL.AppendLine("FROM ")
        strSQL.AppendLine("(SELECT ")

        'キー項目を出力
        For i As Integer = 1 To 3
            Dim strCdItem As String = ""
            Dim strNmItem As String = ""
            Dim setKey As String

            setKey = m_Joken.Key(i)
            ' Select Case takes the first matching case. If a gstrHIN_BNR value equals an earlier
            ' literal, the earlier case wins.
            Select Case setKey
                Case "発注日"
                    strCdItem = "H.DEN_YMD"
                    strNmItem = ""
                Case "納期"
                    strCdItem = "H.NOUKI_YMD"
                    strNmItem = ""
                Case "明細納期"
                    strCdItem = "B.NOUKI_YMD"
                    strNmItem = ""
                Case "仕入先"
                    strCdItem = "H.SIRSK_CD"
                    ' The name expressions refer to aliases SK, SO, HN, CS, TN, HNB1 to HNB6 and
                    ' SKB1 to SKB5. The FROM text from MakeJoinTblSQL must define any alias a
                    ' chosen key uses.
                    strNmItem = "IsNull(SK.SIRSK_RM, '')"
                Case "倉庫"
                    strCdItem = "B.SOUKO_CD"
                    strNmItem = "IsNull(SO.SOUKO_RM, '')"
                Case "商品"
                    strCdItem = "B.HIN_CD"
                    strNmItem = "IsNull(HN.HIN_RM, '')"
                Case "直送先"
                    strCdItem = "H.CHOKUSO_CD"
                    strNmItem = "IsNull(CS.CHOKUSO_RM, '')"
                Case "発注No"
                    strCdItem = "H.HTU_NO"
                    strNmItem = ""
                Case "担当者"
                    strCdItem = "H.TAN_CD"
                    strNmItem = "IsNull(TN.TAN_RM, '')"
                Case "国内/海外"
                    ' The code is the label itself, so rows group as '海外' when GAIKOKU_FL is 1 and
                    ' as '国内' otherwise, including NULL.
                    strCdItem = "(CASE SK.GAIKOKU_FL WHEN " & 1 & " THEN '海外' ELSE '国内' END)"
                    strNmItem = ""
                Case "通貨"
                    ' strNmItem keeps its initial "", so the name column becomes ' '.
                    strCdItem = "H.TUKA_CD"
                Case "商品カナ名"
                    strCdItem = "IsNull(HN.HIN_KM, ' ')"
                    strNmItem = ""
                Case gstrHIN_BNR1
                    strCdItem = "IsNull(HN.HIN_BNR_CD1, ' ')"
                    strNmItem = "IsNull(HNB1.HIN_BNR_NM, ' ')"
                Case gstrHIN_BNR2
                    strCdItem = "IsNull(HN.HIN_BNR_CD2, ' ')"
                    strNmItem = "IsNull(HNB2.HIN_BNR_NM, ' ')"
                Case gstrHIN_BNR3
                    strCdItem = "IsNull(HN.HIN_BNR_CD3, ' ')"
                    strNmItem = "IsNull(HNB3.HIN_BNR_NM, ' ')"
                Case gstrHIN_BNR4
                    strCdItem = "IsNull(HN.HIN_BNR_CD4, ' ')"
                    strNmItem = "IsNull(HNB4.HIN_BNR_NM, ' ')"
                Case gstrHIN_BNR5
                    strCdItem = "IsNull(HN.HIN_BNR_CD5, ' ')"
                    strNmItem = "IsNull(HNB5.HIN_BNR_NM, ' ')"
                Case gstrHIN_BNR6
                    strCdItem = "IsNull(HN.HIN_BNR_CD6, ' ')"
                    strNmItem = "IsNull(HNB6.HIN_BNR_NM, ' ')"
                Case "仕入先分類１"
                    strCdItem = "IsNull(SK.SIRSK_BNR_CD1, ' ')"
                    strNmItem = "IsNull(SKB1.SIRSK_BNR_NM, ' ')"
                Case "仕入先分類２"
                    strCdItem = "IsNull(SK.SIRSK_BNR_CD2, ' ')"
                    strNmItem = "IsNull(SKB2.SIRSK_BNR_NM, ' ')"
                Case "仕入先分類３"
                    strCdItem = "IsNull(SK.SIRSK_BNR_CD3, ' ')"
                    strNmItem = "IsNull(SKB3.SIRSK_BNR_NM, ' ')"
                Case "仕入先分類４"
                    strCdItem = "IsNull(SK.SIRSK_BNR_CD4, ' ')"
                    strNmItem = "IsNull(SKB4.SIRSK_BNR_NM, ' ')"
                Case "仕入先分類５"
                    strCdItem = "IsNull(SK.SIRSK_BNR_CD5, ' ')"
                    strNmItem = "IsNull(SKB5.SIRSK_BNR_NM, ' ')"
                Case Else
                    strCdItem = ""
                    strNmItem = ""
            End Select

            ' For example, Key(1) = "仕入先" with Key(2) empty gives H.SIRSK_CD AS KEY1_CD and ' ' AS
            ' KEY2_CD and KEY2_NM.
            If strCdItem = "" Then
                strSQL.AppendLine(" ' ' AS KEY" & i & "_CD, ")
            Else
                strSQL.AppendLine(" " & strCdItem & " AS KEY" & i & "_CD, ")
            End If

            If strNmItem = "" Then
                strSQL.AppendLine(" ' ' AS KEY" & i & "_NM, ")
            Else
                strSQL.AppendLine(" " & strNmItem & " AS KEY" & i & "_NM, ")
            End If
        Next

        '数量・金額
        If m_Joken.NouhinState = enmJokenNouhin.Zan Then
            strSQL.AppendLine(" (B.SUR - ISNULL(NYUUKA.SIR_SUR, 0)) AS SUR, ")
            If m_Joken.ZeiKomi Then
                ' With TAX_PROC_FL 2, the tax-inclusive KIN is used. Otherwise tax-exclusive plus
                ' lump-sum tax is used. The ISNULL wraps the whole received sum, so a missing work
                ' row subtracts 0.
                strSQL.AppendLine("CASE H.TAX_PROC_FL WHEN " & 2 & " THEN (B.KIN - ISNULL(NYUUKA.SIR_KIN, 0)) " & _
                                    "ELSE ((B.ZEIOFF + B.IKKATUZEI) - ISNULL((NYUUKA.SIR_ZEIOFF + NYUUKA.SIR_IKKATUZEI), 0)) END AS TARGET_KIN ")
            Else
                strSQL.AppendLine(" (B.ZEIOFF - ISNULL(NYUUKA.SIR_ZEIOFF, 0)) AS TARGET_KIN ")
            End If
        Else
            ' Without Zan, the full ordered quantity and amount count. ZeiKomi off uses the
            ' tax-exclusive amount only.
            strSQL.AppendLine(" (B.SUR) AS SUR, ")
            If m_Joken.ZeiKomi Then
                strSQL.AppendLine("CASE H.TAX_PROC_FL WHEN " & 2 & " THEN B.KIN ELSE (B.ZEIOFF+B.IKKATUZEI) END AS TARGET_KIN ")
            Else
                strSQL.AppendLine(" (B.ZEIOFF) AS TARGET_KIN ")
            End If

        End If

        ' The inner SELECT's key and amount columns are all computed per order line before the
        ' outer grouping sums them.
        strSQL.AppendLine("FROM ")
        'FROM文
        strSQL.Append(MakeJoinTblSQL())

        'WHERE文
        strSQL.Append("WHERE " & MakeJokenSQL())
        ' The same connector rule as in MakeWkTbl_Nyuuka applies: MakeJokenSQL's text must leave
        ' room for this final condition.
        strSQL.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")

        strSQL.AppendLine(") AS A ")
        ' Names are grouped as well as codes, so one code with two different names yields two
        ' adjacent rows.
        strSQL.AppendLine("GROUP BY KEY1_CD, KEY1_NM, KEY2_CD, KEY2_NM, KEY3_CD, KEY3_NM ")
        ' SetOtherValue finds group breaks by comparing each row with the previous one. It needs
        ' rows sorted by KEY1_CD and then KEY2_CD, so equal keys are adjacent.
        strSQL.AppendLine("ORDER BY KEY1_CD ASC, KEY2_CD ASC, KEY3_CD ASC ")
        MakeGokeiSQL = strSQL.ToString
    End Function

    ''' <summary>
    ''' データの整形を行う
    ''' </summary>
    ''' <param name="PO_dt">データテーブル</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    Private Function SetOtherValue(ByRef PO_dt As DataTable, ByRef PO_ErrMsg As String) As Integer
        Dim drSet As DataRow
        Dim intSt As Integer = -255

        ' lv1Group totals each KEY1+KEY2 group, lv2Group each KEY1 group, and lv0Group the whole
        ' table.
        Dim lv0Group As GoukeiStruct = Nothing
        Dim lv1Group As GoukeiStruct = Nothing
        Dim lv2Group As GoukeiStruct = Nothing


        Try
            lv0Group.Initialize("", "", "", "", "", "")
            lv2Group.Initialize("", "", "", "", "", "")
            lv1Group.Initialize("", "", "", "", "", "")

            Dim i As Integer = 0
            ' Rows.Count is read every pass, because inserted total rows lengthen the table while
            ' the loop runs.
            While i < PO_dt.Rows.Count
                drSet = PO_dt.Rows(i)
                '各キー項目、コードの頭に「計」とある場合はブレイク処理を行う
                For j As Integer = 1 To 3
                    Select Case m_Joken.Key(j)
                        ' Date codes are reformatted only after the SQL has sorted them as raw
                        ' values. A blank date becomes a single space.
                        Case "発注日", "納期", "明細納期"
                            If drSet("KEY" & j & "_CD").ToString.Trim = "" Then
                                drSet("KEY" & j & "_CD") = " "
                            Else
                                drSet("KEY" & j & "_CD") = Com06.Com06_DayFmt(Com06.Com06_99toDD(drSet("KEY" & j & "_CD").ToString))
                            End If
                        Case Else
                    End Select

                Next


                '各ブレイク項目における集計
                If m_Joken.Key(3) <> "" Then '3つ目のブレイク項目がない場合は表示されない
                    ' This applies only when three keys are set. A change in KEY1 or KEY2 closes
                    ' the previous pair's group, and the last key never gets its own subtotal.
                    If CStr(drSet("KEY1_CD")) <> lv1Group.Key1Cd Or _
                       CStr(drSet("KEY2_CD")) <> lv1Group.Key2Cd Then
                        If i <> 0 Then '1レコード目ではない場合は挿入
                            Dim insRow As DataRow = PO_dt.NewRow 'StructよりDataRow作成
                            lv1Group.SetDataRow(2, insRow)        '作成時、そのレコードの集計単位をセット！！
                            ' Inserting at i puts the finished subtotal just above the current
                            ' row, which shifts down one place.
                            PO_dt.Rows.InsertAt(insRow, i)       '挿入
                            i += 1                               '増えた分1レコード進める
                        End If
                        ' The new group starts at zero with the current row's keys. Its values are
                        ' added on the next line.
                        lv1Group.Initialize(CStr(drSet("KEY1_CD")), CStr(drSet("KEY1_NM")), _
                                            CStr(drSet("KEY2_CD")), CStr(drSet("KEY2_NM")), "", "")
                    End If
                    lv1Group.SetValueFromDataRow(drSet)     '都度集計値を追加する
                End If


                '各ブレイク項目における集計
                If m_Joken.Key(2) <> "" Then '2つ目のブレイク項目がない場合は表示されない
                    ' This runs after the check above, so an inner subtotal comes before the outer
                    ' one. For example, rows A/x, A/y, B/x become A/x, A/x計, A/y, A/y計, A計, B/x.
                    If CStr(drSet("KEY1_CD")) <> lv2Group.Key1Cd Then
                        If i <> 0 Then '1レコード目ではない場合は挿入
                            Dim insRow As DataRow = PO_dt.NewRow 'StructよりDataRow作成
                            lv2Group.SetDataRow(1, insRow)        '作成時、そのレコードの集計単位をセット！！
                            PO_dt.Rows.InsertAt(insRow, i)       '挿入
                            i += 1                               '増えた分1レコード進める
                        End If
                        lv2Group.Initialize(CStr(drSet("KEY1_CD")), CStr(drSet("KEY1_NM")), _
                                            "", "", "", "")
                    End If
                    lv2Group.SetValueFromDataRow(drSet)     '都度集計値を追加する
                End If

                ' Only detail rows reach this point, because i always steps past inserted total
                ' rows.
                lv0Group.SetValueFromDataRow(drSet)     '都度集計値を追加する

                i += 1
                ' The bar's maximum is the current row count, which grows as total rows are
                ' inserted.
                m_frmSyori.SetBarValue(PO_dt.Rows.Count, 0, i)

                ' DoEvents lets the progress form handle a click on its cancel control during the
                ' loop.
                System.Windows.Forms.Application.DoEvents()

                ' On cancel, the function jumps out with -255. The Finally block below still runs
                ' and shows the message.
                If m_frmSyori.CancelClicked = True Then
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo Exit_Function
                End If
            End While

            '合計行
            If m_Joken.Key(3) <> "" Then '3つ目のブレイク項目がない場合は表示されない
                ' The last groups have no following row to trigger their break, so their totals
                ' are appended after the loop. The inner total comes first, as in the loop.
                PO_dt.Rows.Add(1, lv1Group.Key1Cd, lv1Group.Key1Nm, lv1Group.Key2Cd, "計", "", "", lv1Group.Sur, lv1Group.Kin)
            End If

            '合計行
            If m_Joken.Key(2) <> "" Then '2つ目のブレイク項目がない場合は表示されない
                PO_dt.Rows.Add(1, lv2Group.Key1Cd, "計", "", "", "", "", lv2Group.Sur, lv2Group.Kin)
            End If

            ' The grand total row uses KEY_KEI_FL 0, like detail rows, and its label goes in
            ' KEY1_CD.
            PO_dt.Rows.Add(0, "＊" & gstrKaiRyk & "計＊", "", "", "", "", "", lv0Group.Sur, lv0Group.Kin)

            intSt = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod().ReflectedType.ToString & vbNewLine & st.GetMethod().Name

        Finally
            ' The message is shown here for both a cancel and a caught exception. A successful run
            ' leaves PO_ErrMsg empty and shows nothing.
            If PO_ErrMsg <> "" Then
                MessageBox.Show(PO_ErrMsg, "発注明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
Exit_Function:
        Return intSt
    End Function

End Module
