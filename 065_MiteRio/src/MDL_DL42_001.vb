' Searches export order documents and loads their print lines, using SQL strings built from the
' search conditions held in MDL_DL42_Main.m_Joken. GetData_Denpyo calls SubMakeJokenSql to fill
' the shared m_JokenSql with a chain of "condition AND" fragments, wraps them in a header query
' and stores the result as the "Denpyo" table and in m_dtDenpyo. GetData_Meisai then reads detail
' lines for the JDATA_NO values held in m_dtPrintOn into the "Meisai" table and m_dtMeisai. The
' two UpdateFl functions set issue flags on a printed header, and ReadUnyo_Kyoyu and
' WriteUnyo_Kyoyu load and save the print options under the "DL42" key. The functions return 0 on
' success and -255 on failure, with the reason placed in PO_ErrMsg.
Imports System.Text
Imports GrapeCity.Win.MultiRow
Imports FarPoint.Win.Spread
Imports MiteRio.FK01
Imports FarPoint.Win.Spread.Model
Module MDL_DL42_001

    ''' <summary>
    ''' Holds the condition text of the most recent search; SubMakeJokenSql clears and refills it,
    ''' and GetData_Denpyo copies it into its query.
    ''' </summary>
    Public m_JokenSql As New StringBuilder()

#Region "データ取得"
    ''' <summary>
    ''' 伝票データ(検索)の読込
    ''' </summary>
    Public Function GetData_Denpyo(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim sbSql As New StringBuilder
        ' Stays -255 on every failure path, whether a query fails or an exception is caught; only
        ' the last step of the Try sets 0.
        GetData_Denpyo = -255

        Try
            PO_ErrMsg = ""

            sbSql.Length = 0
            ' The DISTINCT query is wrapped as derived table A so the ORDER BY sorts the
            ' de-duplicated rows.
            sbSql.AppendLine("SELECT A.* FROM ")
            sbSql.AppendLine("(")

            ' The body join gives one row per matching line, and every selected column comes from
            ' the header or the masters, so DISTINCT folds a header's lines back into one row.
            sbSql.AppendLine("SELECT DISTINCT ")
            sbSql.AppendLine(" H.DEN_YMD, ")
            sbSql.AppendLine(" H.JDATA_NO, ")
            sbSql.AppendLine(" H.JYU_NO, ")
            sbSql.AppendLine(" H.TOKSK_CD, ")
            sbSql.AppendLine(" H.TOKSK_NM1, ")
            sbSql.AppendLine(" H.NOUNYU_NM1, ")
            sbSql.AppendLine(" H.DEN_GAI_FL, ")
            sbSql.AppendLine(" TK.GAI_JYU_PRN_FL, ")
            sbSql.AppendLine(" IsNull(TN.TAN_RM, '') AS TAN_RM, ")
            sbSql.AppendLine(" IsNull(INP.TAN_RM, '') AS INPMAN_RM ")
            sbSql.AppendLine("FROM ")
            sbSql.AppendLine(" D06_JYU_HD AS H ")
            ' Because this is an inner join, a header appears only if at least one of its body
            ' lines passes the body conditions, for example the DENKU_CD 491 exclusion and any
            ' product or mark filter.
            sbSql.AppendLine(" INNER JOIN D07_JYU_BD AS B ON B.JDATA_NO = H.JDATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine(" INNER JOIN M32_TOKSK AS TK ON TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' Left joins keep headers whose staff or input-person code has no master row; IsNull
            ' then gives '' rather than NULL for the two name columns.
            sbSql.AppendLine(" LEFT JOIN M29_TANTO AS TN ON TN.TAN_CD = H.TAN_CD AND TN.KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine(" LEFT JOIN M29_TANTO AS INP ON INP.TAN_CD = H.INPMAN AND INP.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' SubMakeJokenSql has no handler of its own, so an exception raised there, such as a
            ' non-numeric JDataNo in CLng, is caught by this function's Catch.
            Call SubMakeJokenSql(PO_ErrMsg)

            '絞込条件SQL(FROM-WHERE間)
            '.WHERE
            sbSql.AppendLine("WHERE ")
            ' Every fragment ends in " AND ", so the company condition appended next closes the
            ' chain; with no optional filters the WHERE still holds the three fixed conditions
            ' plus the company.
            sbSql.Append(m_JokenSql)

            '会社条件
            sbSql.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine(") AS A ")
            sbSql.AppendLine(" ORDER BY ")
            sbSql.AppendLine(" A.DEN_YMD DESC, A.JYU_NO DESC ")

            '検索結果格納ワークテーブルクリア
            Try
                ' DataTableCollection.Remove throws when no "Denpyo" table exists yet, which the
                ' empty Catch ignores; removing it makes each search refill a new table instead of
                ' adding rows to the old one.
                PO_ds.Tables.Remove("Denpyo")
            Catch ex As Exception
                'エラーの場合、何もしない
            End Try

            ' A negative result from ExecuteAdapter counts as failure; the message is set and the
            ' function exits with -255.
            If gcnnMain.ExecuteAdapter(sbSql.ToString(), PO_ds, "Denpyo") < 0 Then
                PO_ErrMsg = "伝票データの読み込みに失敗しました"
                Exit Function
            End If

            ' The filled table is also kept in m_dtDenpyo so other code can reach it without the
            ' DataSet.
            m_dtDenpyo = PO_ds.Tables("Denpyo")

            GetData_Denpyo = 0

        Catch ex2 As Exception
            ' Frame 0 of a new stack trace is this method itself, so the message ends with this
            ' module's type name and the method name.
            Dim stFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)      '0=GetException_World自身のMethod情報

            PO_ErrMsg = ex2.Message & vbNewLine & vbNewLine &
                stFrame.GetMethod.ReflectedType.ToString & vbNewLine &
                stFrame.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' Returns 0 once all fragments are built; it does not set PO_ErrMsg, and GetData_Denpyo does
    ''' not check its return value.
    ''' </summary>
    Public Function SubMakeJokenSql(ByRef PO_ErrMsg As String) As Integer
        ' Clearing first keeps conditions from an earlier search from piling up in the shared
        ' builder.
        m_JokenSql.Length = 0
        Dim ds As New DataSet

        SubMakeJokenSql = -255

        With MDL_DL42_Main.m_Joken
            '.WHERE
            '輸出フラグON
            m_JokenSql.AppendLine(" TK.GAIKOKU_FL = " & 1 & " AND ")
            '輸出フラグON+輸出フォーマット05
            m_JokenSql.AppendLine(" TK.GAI_JYU_PRN_FL <> " & 0 & " AND ")
            '運賃は表示・印刷させない
            m_JokenSql.AppendLine(" B.DENKU_CD <> 491 AND ")

            'データ№
            If .JDataNo <> "" Then
                ' CLng turns the data number into a numeric literal; an entry such as "12a"
                ' throws, which ends the search through the caller's handler.
                m_JokenSql.AppendLine(" H.JDATA_NO = " & CLng(.JDataNo) & " AND ")
            End If

            '発行区分
            Select Case .HakkoKbn
                ' enmHakkoKbn.All matches neither case and adds no condition, so issued and
                ' unissued headers are both listed.
                Case enmHakkoKbn.Yet
                    m_JokenSql.AppendLine(" H.DEN_GAI_FL = '0' AND ")
                Case enmHakkoKbn.Already
                    m_JokenSql.AppendLine(" H.DEN_GAI_FL = '1' AND ")
            End Select

            '更新年月日
            If .ChgYmdFr <> "" Then
                ' The From date is given 00:00:00 and the To date 23:59:59, so both whole days
                ' fall inside the CHG_YMD range.
                m_JokenSql.AppendLine(" H.CHG_YMD >= '" & Com06.Com06_DayFmt(.ChgYmdFr) & " 00:00:00' AND ")
            End If

            '更新年月日
            If .ChgYmdTo <> "" Then
                m_JokenSql.AppendLine(" H.CHG_YMD <= '" & Com06.Com06_DayFmt(.ChgYmdTo) & " 23:59:59' AND ")
            End If

            '代表受注№
            If .JyuNoFr.Trim() <> "" Then
                ' PadLeft(9) fills the number with leading spaces, for example "123" becomes six
                ' spaces then "123", before the string comparison; input of nine or more
                ' characters is not cut.
                m_JokenSql.AppendLine(" H.JYU_NO >= '" & Com06.Com06_ForSql(Trim(.JyuNoFr).PadLeft(9), False) & "' AND ")
            End If

            '代表受注№
            If .JyuNoTo.Trim() <> "" Then
                m_JokenSql.AppendLine(" H.JYU_NO <= '" & Com06.Com06_ForSql(Trim(.JyuNoTo).PadLeft(9), False) & "' AND ")
            End If

            '受注年月日
            If .JyuYmdFr <> "" Then
                m_JokenSql.AppendLine(" H.DEN_YMD >= '" & Com06.Com06_ForSql(.JyuYmdFr, False) & "' AND ")
            End If

            '受注年月日
            If .JyuYmdTo <> "" Then
                m_JokenSql.AppendLine(" H.DEN_YMD <= '" & Com06.Com06_ForSql(.JyuYmdTo, False) & "' AND ")
            End If

            '得意先ｺｰﾄﾞ
            If .TokskCd <> "" Then
                m_JokenSql.AppendLine(" H.TOKSK_CD = '" & Com06.Com06_ForSql(.TokskCd, False) & "' AND ")
            End If

            '得意先名(曖昧検索)
            If .TokskNm_Like <> "" Then
                ' LOWER on both sides makes the match case-insensitive, the N prefix makes it a
                ' Unicode literal, and % on both ends matches the text anywhere; the parentheses
                ' keep the OR over two columns from breaking the AND chain.
                m_JokenSql.AppendLine(" (LOWER(H.TOKSK_NM1) LIKE LOWER( N'%" & Com06.Com06_ForSql(.TokskNm_Like, False) & "%') OR  LOWER(H.TOKSK_NM2) LIKE LOWER( N'%" & Com06.Com06_ForSql(.TokskNm_Like, False) & "%')) AND ")
            End If

            '納入先ｺｰﾄﾞ
            If .NounyuCd <> "" Then
                m_JokenSql.AppendLine(" H.NOUNYU_CD = '" & Com06.Com06_ForSql(.NounyuCd, False) & "' AND ")
            End If

            '納入先名(曖昧検索)
            If .NounyuNm_Like <> "" Then
                m_JokenSql.AppendLine(" (LOWER(H.NOUNYU_NM1) LIKE LOWER( N'%" & Com06.Com06_ForSql(.NounyuNm_Like, False) & "%') OR  LOWER(H.NOUNYU_NM2) LIKE LOWER( N'%" & Com06.Com06_ForSql(.NounyuNm_Like, False) & "%')) AND ")
            End If

            '事業所
            If .JigyouCd <> "" Then
                m_JokenSql.AppendLine(" H.JIGYOU_CD = '" & Com06.Com06_ForSql(.JigyouCd, False) & "' AND ")
            End If

            '部課
            If .BukaCd <> "" Then
                m_JokenSql.AppendLine(" H.BUKA_CD = '" & Com06.Com06_ForSql(.BukaCd, False) & "' AND ")
            End If

            '担当者ｺｰﾄﾞ
            If .TanCd <> "" Then
                m_JokenSql.AppendLine(" H.TAN_CD = '" & Com06.Com06_ForSql(.TanCd, False) & "' AND ")
            End If

            '摘要(曖昧検索)
            If .Tekiyou_Like <> "" Then
                m_JokenSql.AppendLine(" (LOWER(H.TEKI_NM1) LIKE LOWER( N'%" & Com06.Com06_ForSql(.Tekiyou_Like, False) & "%') OR  LOWER(H.TEKI_NM2) LIKE LOWER( N'%" & Com06.Com06_ForSql(.Tekiyou_Like, False) & "%')) AND ")
            End If

            '先方注文№(得意先注文№)(曖昧検索)
            If .TokskTno_Like <> "" Then
                m_JokenSql.AppendLine(" LOWER(H.TOKSK_TNO) LIKE LOWER( N'%" & Com06.Com06_ForSql(.TokskTno_Like, False) & "%') AND ")
            End If

            '商品
            If .HinCd <> "" Then
                m_JokenSql.AppendLine(" B.HIN_CD = '" & Com06.Com06_ForSql(.HinCd, False) & "' AND ")
            End If

            '商品名(曖昧検索)
            If .HinNm_Like <> "" Then
                ' Product text matches either the first product name or the KIKAKU column of the
                ' body line.
                m_JokenSql.AppendLine(" (LOWER(B.HIN_NM1) LIKE LOWER( N'%" & Com06.Com06_ForSql(.HinNm_Like, False) & "%') OR  LOWER(B.KIKAKU) LIKE LOWER( N'%" & Com06.Com06_ForSql(.HinNm_Like, False) & "%')) AND ")
            End If

            '件名(曖昧検索)
            If .Kenmei_Like <> "" Then
                m_JokenSql.AppendLine(" (LOWER(H.KENMEI) LIKE LOWER( N'%" & Com06.Com06_ForSql(.Kenmei_Like, False) & "%')) AND ")
            End If

            '備考(曖昧検索)
            If .Bikou_Like <> "" Then
                m_JokenSql.AppendLine(" (LOWER(B.BIKOU) LIKE LOWER( N'%" & Com06.Com06_ForSql(.Bikou_Like, False) & "%')) AND ")
            End If

            'マーク
            If .Mark = enmMark.MarkOn Then
                ' enmMark.All writes nothing, so lines are not filtered by CHECK_MK.
                m_JokenSql.AppendLine(" B.CHECK_MK = 1 AND ")
            ElseIf .Mark = enmMark.MarkOff Then
                m_JokenSql.AppendLine(" B.CHECK_MK = 0 AND ")
            End If

            '入力者
            If .Inpman <> "" Then
                m_JokenSql.AppendLine(" H.INPMAN = '" & Com06.Com06_ForSql(.Inpman, False) & "' AND ")
            End If
        End With

        SubMakeJokenSql = 0
    End Function
#End Region

#Region "出力処理"
    ''' <summary>
    ''' 明細データの読込
    ''' </summary>
    Public Function GetData_Meisai(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim sbSql As New StringBuilder
        GetData_Meisai = -255
        Dim WW_JDataNoStr As String = ""

        Try
            PO_ErrMsg = ""

            sbSql.Length = 0
            ' This query has no DISTINCT, so it returns one row per body line.
            sbSql.AppendLine("SELECT ")
            sbSql.AppendLine(" H.DEN_YMD, ")
            sbSql.AppendLine(" H.JDATA_NO, ")
            sbSql.AppendLine(" H.JYU_NO, ")
            '得意先
            sbSql.AppendLine(" H.TOKSK_NM1, ")
            sbSql.AppendLine(" H.TOKSK_NM2, ")
            sbSql.AppendLine(" TK.ADR1 AS TOKSK_ADR1, ")
            sbSql.AppendLine(" TK.ADR2 AS TOKSK_ADR2, ")
            sbSql.AppendLine(" TK.ADR3 AS TOKSK_ADR3, ")
            sbSql.AppendLine(" TK.ADR4 AS TOKSK_ADR4, ")
            sbSql.AppendLine(" TK.TELNO AS TOKSK_TEL, ")
            sbSql.AppendLine(" TK.FAXNO AS TOKSK_FAX, ")
            '得意先御担当
            sbSql.AppendLine(" H.GOTANTOU, ")
            sbSql.AppendLine(" H.NOUNYU_NM1, ")
            sbSql.AppendLine(" H.NOUNYU_NM2, ")
            '納入先
            sbSql.AppendLine(" H.ADR1 AS NOUNYU_ADR1, ")
            sbSql.AppendLine(" H.ADR2 AS NOUNYU_ADR2, ")
            sbSql.AppendLine(" H.ADR3 AS NOUNYU_ADR3, ")
            sbSql.AppendLine(" H.ADR4 AS NOUNYU_ADR4, ")
            sbSql.AppendLine(" H.TELNO AS NOUNYU_TEL, ")
            sbSql.AppendLine(" H.FAXNO AS NOUNYU_FAX, ")
            '納入先御担当
            sbSql.AppendLine(" H.NOUNYU_GOTANTOU, ")
            sbSql.AppendLine(" H.NOUKI_YMD, ")
            sbSql.AppendLine(" H.SHIP_VIA, ")
            sbSql.AppendLine(" H.VESSEL_NAME_TITLE, ")
            sbSql.AppendLine(" H.VESSEL_NAME, ")
            sbSql.AppendLine(" H.TEKI_NM1, ")
            sbSql.AppendLine(" H.TEKI_NM2, ")
            '通貨
            sbSql.AppendLine(" H.TUKA_CD, ")
            sbSql.AppendLine(" H.TOKSK_TNO, ")
            '明細
            sbSql.AppendLine(" B.DENKU_CD, ")
            sbSql.AppendLine(" B.LINE_NO, ")
            sbSql.AppendLine(" B.TANKA_FL, ")
            sbSql.AppendLine(" B.JUR, ")
            sbSql.AppendLine(" B.SUR, ")
            sbSql.AppendLine(" B.TANI_NM, ")
            sbSql.AppendLine(" B.HIN_CD, ")
            sbSql.AppendLine(" B.HIN_NM1, ")
            sbSql.AppendLine(" B.KIKAKU, ")
            '外貨単価
            sbSql.AppendLine(" B.GAI_TANKA, ")
            '外貨金額
            sbSql.AppendLine(" B.GAI_KIN, ")
            '納期(明細)
            sbSql.AppendLine(" B.NOUKI_YMD AS MEI_NOUKI_YMD, ")

            '担当者
            sbSql.AppendLine(" IsNull(TN.TAN_NM, '') AS TAN_NM, ")
            ' IsNull defaults stand in where a left join finds no row: '' for codes, names and the
            ' symbol, and 0 for the TANKA_KETA and KIN_KETA digit counts.
            sbSql.AppendLine(" TK.GAI_JYU_PRN_FL, ")
            sbSql.AppendLine(" IsNull(INS.OUTHIN_CD, '') AS OUTHIN_CD, ")
            sbSql.AppendLine(" IsNull(INS.HIN_NM, '') AS OUTHIN_NM1, ")
            sbSql.AppendLine(" IsNull(INS.HIN_NM2, '') AS OUTHIN_NM2, ")
            sbSql.AppendLine(" IsNull(TN.GAZO_FILE_NM, '') AS GAZO_FILE_NM, ")
            sbSql.AppendLine(" IsNull(TU.TANKA_KETA, 0) AS TANKA_KETA, ")
            sbSql.AppendLine(" IsNull(TU.KIN_KETA, 0) AS KIN_KETA, ")
            sbSql.AppendLine(" IsNull(TU.TUKA_KIGO, '') AS TUKA_KIGO ")
            sbSql.AppendLine("FROM ")
            sbSql.AppendLine(" D06_JYU_HD AS H ")
            sbSql.AppendLine(" INNER JOIN D07_JYU_BD AS B ON B.JDATA_NO = H.JDATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine(" INNER JOIN M32_TOKSK AS TK ON TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine(" LEFT JOIN M29_TANTO AS TN ON TN.TAN_CD = H.TAN_CD AND TN.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' The currency join comes from the header's TUKA_CD, and the M09 join matches on both
            ' customer and product, so the OUTHIN columns come from the pair of customer and line
            ' product.
            sbSql.AppendLine(" LEFT JOIN M65_TUKA AS TU ON TU.TUKA_CD = H.TUKA_CD AND TU.KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine(" LEFT JOIN M09_TOKSK_HIN_INSATU AS INS ON INS.TOKSK_CD = H.TOKSK_CD AND INS.HIN_CD = B.HIN_CD AND INS.KAISYA_CD = '" & gstrKaiCd & "' ")

            sbSql.AppendLine("WHERE ")
            ' Lines with DENKU_CD 491 are left out here as in the search, and so is the line
            ' numbered gunyTAX_LAST_LINE_NO.
            sbSql.AppendLine(" B.DENKU_CD <> 491 AND ")
            sbSql.AppendLine(" B.LINE_NO <> " & gunyTAX_LAST_LINE_NO & " AND ")

            'データ№
            For i As Integer = 0 To m_dtPrintOn.Rows.Count - 1
                ' The first number starts the list and each later one adds a comma first; rows 101
                ' and 205 give "101,205".
                If i = 0 Then
                    WW_JDataNoStr = m_dtPrintOn.Rows(i)("JDATA_NO")
                Else
                    WW_JDataNoStr = WW_JDataNoStr & "," & CStr(m_dtPrintOn.Rows(i)("JDATA_NO"))
                End If
            Next
            ' m_dtPrintOn must hold at least one row before this is called, since the list goes
            ' straight into IN (...).
            sbSql.AppendLine(" (H.JDATA_NO IN (" & WW_JDataNoStr & ")) AND  ")

            '会社条件
            sbSql.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")

            sbSql.AppendLine(" ORDER BY ")
            ' Newest document date first, then data number, with each document's lines kept
            ' together in ascending LINE_NO.
            sbSql.AppendLine(" H.DEN_YMD DESC, H.JDATA_NO DESC, B.LINE_NO ASC ")

            '検索結果格納ワークテーブルクリア
            Try
                ' As with "Denpyo", a missing table makes Remove throw, which is ignored, so each
                ' load starts from a new table.
                PO_ds.Tables.Remove("Meisai")
            Catch ex As Exception
                'エラーの場合、何もしない
            End Try

            If gcnnMain.ExecuteAdapter(sbSql.ToString(), PO_ds, "Meisai") < 0 Then
                PO_ErrMsg = "明細データの読み込みに失敗しました"
                Exit Function
            End If

            ' The detail lines are also kept in m_dtMeisai for other code.
            m_dtMeisai = PO_ds.Tables("Meisai")

            GetData_Meisai = 0

        Catch ex2 As Exception
            Dim stFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)      '0=GetException_World自身のMethod情報

            PO_ErrMsg = ex2.Message & vbNewLine & vbNewLine &
                stFrame.GetMethod.ReflectedType.ToString & vbNewLine &
                stFrame.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' 海外文書（受注）発行ﾌﾗｸﾞの更新
    ''' </summary>
    Public Function UpdateFl_DenGaiFl(ByVal PI_JDataNo As Integer, ByRef PO_ErrMsg As String) As Integer
        ' Sets DEN_GAI_FL to 1 for one header of the current company; a header flagged this way
        ' then matches enmHakkoKbn.Already and no longer matches Yet in the search.
        Dim sbSql As New StringBuilder
        Dim TESTCOUNT As Integer
        UpdateFl_DenGaiFl = -255

        Try
            PO_ErrMsg = ""

            sbSql.Length = 0
            sbSql.AppendLine("UPDATE D06_JYU_HD SET DEN_GAI_FL = 1 WHERE JDATA_NO = " & PI_JDataNo & " AND KAISYA_CD = '" & gstrKaiCd & "'")
            ' Only RunSql's return value decides success; TESTCOUNT is not checked afterwards.
            If gcnnMain.RunSql(sbSql.ToString(), TESTCOUNT) <> 0 Then
                PO_ErrMsg = "海外文書（受注）発行ﾌﾗｸﾞの更新に失敗しました"
                Exit Function
            End If

            UpdateFl_DenGaiFl = 0
        Catch ex2 As Exception
            Dim stFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)      '0=GetException_World自身のMethod情報

            PO_ErrMsg = ex2.Message & vbNewLine & vbNewLine &
                stFrame.GetMethod.ReflectedType.ToString & vbNewLine &
                stFrame.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' PROFORMA INVOICE発行ﾌﾗｸﾞの更新
    ''' </summary>
    Public Function UpdateFl_ProformaInvoice(ByVal PI_JDataNo As Integer, ByRef PO_ErrMsg As String) As Integer
        Dim sbSql As New StringBuilder
        Dim TESTCOUNT As Integer
        UpdateFl_ProformaInvoice = -255

        Try
            PO_ErrMsg = ""

            sbSql.Length = 0
            ' Same pattern as UpdateFl_DenGaiFl but for PROF_INV_FL, which the search conditions
            ' in this module do not test.
            sbSql.AppendLine("UPDATE D06_JYU_HD SET PROF_INV_FL = 1 WHERE JDATA_NO = " & PI_JDataNo & " AND KAISYA_CD = '" & gstrKaiCd & "'")
            If gcnnMain.RunSql(sbSql.ToString(), TESTCOUNT) <> 0 Then
                PO_ErrMsg = "PROFORMA INVOICE発行ﾌﾗｸﾞの更新に失敗しました"
                Exit Function
            End If

            UpdateFl_ProformaInvoice = 0
        Catch ex2 As Exception
            Dim stFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)      '0=GetException_World自身のMethod情報

            PO_ErrMsg = ex2.Message & vbNewLine & vbNewLine &
                stFrame.GetMethod.ReflectedType.ToString & vbNewLine &
                stFrame.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' Each option is read on its own under "DL42"; the outer Catch swallows any other error,
    ''' leaving that option and the ones after it at their earlier values.
    ''' </summary>
    Public Sub ReadUnyo_Kyoyu()
        Dim WW_ROOT As String = ""
        Try
            Dim WW_VALUE As String = ""
            ' Only the stored text "1" turns sign images on; any other value, empty included,
            ' turns them off.
            Call FK01_GetUnyoInfoOne("DL42", "", "USE_SIGN_GAZO", WW_VALUE, WW_ROOT, "", "", "")
            If WW_VALUE = "1" Then
                m_Joken.UseSignGazo = True
            Else
                m_Joken.UseSignGazo = False
            End If

            ' WW_VALUE is cleared before each read so an earlier option's value cannot stand in
            ' for one the read does not fill.
            WW_VALUE = ""
            Call FK01_GetUnyoInfoOne("DL42", "", "SUR_INJI_DEC_ZERO", WW_VALUE, WW_ROOT, "", "", "")
            Try
                ' CInt of "1" gives enmInjiDecimalZero.Zero; if the text cannot be converted, such
                ' as an empty string, the inner Catch keeps the current setting.
                m_Joken.SurInjiDecZero = CInt(WW_VALUE)
            Catch ex As Exception

            End Try

            WW_VALUE = ""
            Call FK01_GetUnyoInfoOne("DL42", "", "JUR_INJI_DEC_ZERO", WW_VALUE, WW_ROOT, "", "", "")
            Try
                m_Joken.JurInjiDecZero = CInt(WW_VALUE)
            Catch ex As Exception

            End Try

            WW_VALUE = ""
            Call FK01_GetUnyoInfoOne("DL42", "", "TANKA_INJI_DEC_ZERO", WW_VALUE, WW_ROOT, "", "", "")
            Try
                m_Joken.TankaInjiDecZero = CInt(WW_VALUE)
            Catch ex As Exception

            End Try

            WW_VALUE = ""
            Call FK01_GetUnyoInfoOne("DL42", "", "INJI_HIN_CD", WW_VALUE, WW_ROOT, "", "", "")
            ' The opposite default to USE_SIGN_GAZO: only "0" turns product-code printing off, so
            ' a missing or empty value leaves it on.
            If WW_VALUE = "0" Then
                m_Joken.InjiHinCd = False
            Else
                m_Joken.InjiHinCd = True
            End If

            WW_VALUE = ""
            Call FK01_GetUnyoInfoOne("DL42", "", "INJI_HIN_NM2", WW_VALUE, WW_ROOT, "", "", "")
            If WW_VALUE = "0" Then
                m_Joken.InjiHinNm2 = False
            Else
                m_Joken.InjiHinNm2 = True
            End If

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Writes the same keys ReadUnyo_Kyoyu reads, booleans as "1" or "0" and the decimal options as
    ''' integer text, so each value reads back as it was saved.
    ''' </summary>
    Public Sub WriteUnyo_Kyoyu()
        Dim WW_ROOT As String = ""

        Try
            ' Writing "0" explicitly matters because the reader treats anything but "1" as off.
            If m_Joken.UseSignGazo = True Then
                Call FK01_WriteUnyoInfo("DL42", "", "USE_SIGN_GAZO", "1", WW_ROOT, True, True, "", "", "", "")
            Else
                Call FK01_WriteUnyoInfo("DL42", "", "USE_SIGN_GAZO", "0", WW_ROOT, True, True, "", "", "", "")
            End If
            ' CInt gives the enum's stored number, for example Zero is written as "1" and read
            ' back by CInt into Zero.
            Call FK01_WriteUnyoInfo("DL42", "", "SUR_INJI_DEC_ZERO", CInt(m_Joken.SurInjiDecZero).ToString(), WW_ROOT, True, True, "", "", "", "")
            Call FK01_WriteUnyoInfo("DL42", "", "JUR_INJI_DEC_ZERO", CInt(m_Joken.JurInjiDecZero).ToString(), WW_ROOT, True, True, "", "", "", "")
            Call FK01_WriteUnyoInfo("DL42", "", "TANKA_INJI_DEC_ZERO", CInt(m_Joken.TankaInjiDecZero).ToString(), WW_ROOT, True, True, "", "", "", "")
            If m_Joken.InjiHinCd = True Then
                Call FK01_WriteUnyoInfo("DL42", "", "INJI_HIN_CD", "1", WW_ROOT, True, True, "", "", "", "")
            Else
                Call FK01_WriteUnyoInfo("DL42", "", "INJI_HIN_CD", "0", WW_ROOT, True, True, "", "", "", "")
            End If
            If m_Joken.InjiHinNm2 = True Then
                Call FK01_WriteUnyoInfo("DL42", "", "INJI_HIN_NM2", "1", WW_ROOT, True, True, "", "", "", "")
            Else
                Call FK01_WriteUnyoInfo("DL42", "", "INJI_HIN_NM2", "0", WW_ROOT, True, True, "", "", "", "")
            End If

        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' All = 0 adds no issue filter, Yet tests DEN_GAI_FL '0' and Already tests '1'.
    ''' </summary>
    Public Enum enmHakkoKbn
        All = 0
        Yet = 1
        Already = 2
    End Enum

    ''' <summary>
    ''' All adds no filter, MarkOn tests CHECK_MK = 1 and MarkOff tests CHECK_MK = 0.
    ''' </summary>
    Public Enum enmMark
        All = 0
        MarkOn = 1
        MarkOff = 2
    End Enum

    ''' <summary>
    ''' Holds both the search conditions read by SubMakeJokenSql and the print options saved by
    ''' WriteUnyo_Kyoyu; empty strings mean "no condition" for every text filter.
    ''' </summary>
    Public Structure Joken
        ''' <summary>発行区分</summary>
        Dim HakkoKbn As enmHakkoKbn
        ''' <summary>データ№</summary>
        Dim JDataNo As String
        ''' <summary>更新年月日ＦＲ</summary>
        Dim ChgYmdFr As String
        ''' <summary>更新年月日ＴＯ</summary>
        Dim ChgYmdTo As String
        ''' <summary>サイン画像を使用する</summary>
        Dim UseSignGazo As Boolean
        ''' <summary>輸出文書での数量の小数点への0の表示</summary>
        Dim SurInjiDecZero As enmInjiDecimalZero
        ''' <summary>輸出文書での重量の小数点への0の表示</summary>
        Dim JurInjiDecZero As enmInjiDecimalZero
        ''' <summary>輸出文書での単価の小数点への0の表示</summary>
        Dim TankaInjiDecZero As enmInjiDecimalZero

        ''' <summary>商品コードを印字する</summary>
        Dim InjiHinCd As Boolean
        ''' <summary>商品名2を印字する</summary>
        Dim InjiHinNm2 As Boolean

        ''' <summary>代表受注№FR</summary>
        Dim JyuNoFr As String
        ''' <summary>代表受注№TO</summary>
        Dim JyuNoTo As String
        ''' <summary>受注日付FR</summary>
        Dim JyuYmdFr As String
        ''' <summary>受注日付TO</summary>
        Dim JyuYmdTo As String
        ''' <summary>得意先(コード)</summary>
        Dim TokskCd As String
        ''' <summary>得意先(名称)</summary>
        Dim TokskNm_Like As String
        ''' <summary>納入先(コード)</summary>
        Dim NounyuCd As String
        ''' <summary>納入先(名称)</summary>
        Dim NounyuNm_Like As String
        ''' <summary>事業所</summary>
        Dim JigyouCd As String
        ''' <summary>部課</summary>
        Dim BukaCd As String
        ''' <summary>担当者コード</summary>
        Dim TanCd As String
        ''' <summary>摘要</summary>
        Dim Tekiyou_Like As String
        ''' <summary>先方注文№(得意先注文№)</summary>
        Dim TokskTno_Like As String
        ''' <summary>商品</summary>
        Dim HinCd As String
        ''' <summary>商品(名称、仕様)</summary>
        Dim HinNm_Like As String
        ''' <summary>件名</summary>
        Dim Kenmei_Like As String
        ''' <summary>備考</summary>
        Dim Bikou_Like As String
        ''' <summary>マーク</summary>
        Dim Mark As enmMark
        ''' <summary>入力者(コード)</summary>
        Dim Inpman As String
        ''' <summary>得意先コード順にする</summary>
        Dim SortTokskCd As Boolean

        ''' <summary>
        ''' Resets every field, with the print-option defaults first, then the stored options, then
        ''' the search fields.
        ''' </summary>
        Sub Initialize()
            ' A new search defaults to documents not yet issued.
            Me.HakkoKbn = enmHakkoKbn.Yet
            Me.JDataNo = ""
            Me.ChgYmdFr = ""
            Me.ChgYmdTo = ""
            Me.UseSignGazo = False
            ' These defaults are what remains if the stored options are missing or cannot be
            ' converted.
            Me.SurInjiDecZero = enmInjiDecimalZero.Nasi
            Me.JurInjiDecZero = enmInjiDecimalZero.Nasi
            Me.TankaInjiDecZero = enmInjiDecimalZero.Nasi
            Me.InjiHinCd = True
            Me.InjiHinNm2 = True
            ' ReadUnyo_Kyoyu writes the stored options into m_Joken, not into Me, so this
            ' instance's print options keep the defaults above.
            Call ReadUnyo_Kyoyu()
            Me.JyuNoFr = ""
            Me.JyuNoTo = ""
            Me.JyuYmdFr = ""
            Me.JyuYmdTo = ""
            Me.TokskCd = ""
            Me.TokskNm_Like = ""
            Me.NounyuCd = ""
            Me.NounyuNm_Like = ""
            ' The office condition starts at the login office only when the shared setting asks
            ' for it; otherwise it is empty and adds no filter.
            If gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                Me.JigyouCd = gstrInpJigyou
            Else
                Me.JigyouCd = ""
            End If
            Me.BukaCd = ""
            Me.TanCd = ""
            Me.Tekiyou_Like = ""
            Me.TokskTno_Like = ""
            Me.HinCd = ""
            Me.HinNm_Like = ""
            Me.Kenmei_Like = ""
            Me.Bikou_Like = ""
            Me.Mark = enmMark.All
            Me.Inpman = ""
            Me.SortTokskCd = False
        End Sub

    End Structure

    ''' <summary>
    ''' 輸出文書での数量、重量の小数点への0の表示状態
    ''' </summary>
    Public Enum enmInjiDecimalZero
        ''' <summary>
        ''' The numbers are the values stored under the *_INJI_DEC_ZERO keys and converted back by
        ''' CInt.
        ''' </summary>
        Nasi = 0
        Zero = 1
    End Enum

#End Region

End Module
