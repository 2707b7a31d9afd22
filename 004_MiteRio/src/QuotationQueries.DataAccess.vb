' Reads and updates quotation data through module-level state. SubMakeJokenSql turns the search
' conditions in m_Joken into WHERE fragments in m_JokenSql. GetData_Denpyo wraps those fragments
' into the header-list query, whose result becomes the "Denpyo" table and m_dtDenpyo.
' GetData_Meisai reads the detail lines of the quotations listed in m_dtPrintOn into "Meisai" and
' m_dtMeisai, and Update_DenGaiFl marks one quotation as issued. ReadUnyo_Kyoyu and
' WriteUnyo_Kyoyu load and save the printing options of m_Joken in shared settings under the
' program ID.
Option Explicit On
Imports CASTCommon
Partial Module QuotationQueries
    ''' -------------------------------------------------------------------------------
    ''' <summary>
    '''     伝票データ読み込み </summary>
    ''' <param name="PO_ds">
    '''     (OUT)セットしたデータセット</param>
    ''' <param name="PO_ErrMsg">
    '''     (OUT)エラーメッセージ</param>
    ''' <returns>
    '''      0 = 正常
    '''     -255 = エラー
    ''' </returns>
    ''' <remarks>
    ''' </remarks>
    ''' -------------------------------------------------------------------------------
    Public Function GetData_Denpyo(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        Dim strSQL As New System.Text.StringBuilder
        ' Stays -255 unless every step succeeds, so both an Exit Try and an exception return the
        ' error code with PO_ErrMsg filled.
        Dim iRetCD As Integer = -255

        Try

            PO_ErrMsg = ""

            '---------------------------------------------------------------------------
            ' QUOTATION-MAIN取得SQL文を作成
            '---------------------------------------------------------------------------
            strSQL.Length = 0

            'SELECT
            strSQL.AppendLine("SELECT A.* FROM ")
            ' The DISTINCT list is wrapped in the derived table A, so the ORDER BY below applies
            ' to the rows after duplicates are removed.
            strSQL.AppendLine("(")

            ' The join to detail lines yields one row per line. Because only header and staff
            ' columns are selected, DISTINCT folds them back to one row per quotation, so a
            ' quotation with three matching lines appears once.
            strSQL.AppendLine("SELECT DISTINCT ")
            strSQL.AppendLine(" H.DEN_YMD, ")       ' 見積書発行日 = 伝票日付
            strSQL.AppendLine(" H.MDATA_NO, ")      ' QMAIN番号 = 見積データ№
            strSQL.AppendLine(" H.MIT_NO, ")        'QUOTATION参照番号 = 見積№ 
            strSQL.AppendLine(" H.TOKSK_CD, ")
            strSQL.AppendLine(" H.TOKSK_NM1, ")
            strSQL.AppendLine(" H.KENMEI, ")        ' タイトル = 件名 
            strSQL.AppendLine(" TN.TAN_RM, ")       ' 担当者 = 見積担当者 
            strSQL.AppendLine(" INP.TAN_RM AS INPMAN_RM ") ' 入力者 = 入力者
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" D01_MIT_HD AS H ")
            ' These inner joins drop any header that has no detail line or no customer master row
            ' for this company. The customer join also supplies TK.GAIKOKU_FL, which the fixed
            ' conditions test.
            strSQL.AppendLine(" INNER JOIN D02_MIT_BD AS B ON B.MDATA_NO = H.MDATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" INNER JOIN M32_TOKSK AS TK ON TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' Left joins keep headers whose staff code or input-person code has no master row,
            ' leaving those names null. The same staff table is joined twice under two aliases.
            strSQL.AppendLine(" LEFT JOIN M29_TANTO AS TN ON TN.TAN_CD = H.TAN_CD AND TN.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M29_TANTO AS INP ON INP.TAN_CD = H.INPMAN AND INP.KAISYA_CD = '" & gstrKaiCd & "' ")
            '条件部 作成
            SubMakeJokenSql(PO_ErrMsg)
            strSQL.AppendLine("WHERE ")         ' 条件はDenpyo項目
            ' Each fragment ends in " AND ", so the company predicate on the next line closes the
            ' chain. With no optional conditions, the clause is the four fixed tests followed by
            ' H.KAISYA_CD.
            strSQL.Append(QuotationQueries.m_JokenSql)
            strSQL.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(") AS A ")
            ' ORDER BY
            strSQL.AppendLine(" ORDER BY ")
            ' Newest slip date comes first, then the highest data number within a date.
            strSQL.AppendLine(" A.DEN_YMD DESC, A.MDATA_NO DESC ")

            'データセットにテーブルが残っていれば削除
            Try
                ' DataTableCollection.Remove throws when no table has that name, so on the first
                ' call the exception is swallowed. Removing an earlier table means the fill starts
                ' from an empty table instead of adding to old rows.
                PO_ds.Tables.Remove("Denpyo")
            Catch ex As Exception
            End Try

            'データセットにテーブルを追加
            If gcnnMain.ExecuteAdapter(strSQL.ToString, PO_ds, "Denpyo") < 0 Then
                PO_ErrMsg = "伝票データの読み込みに失敗しました"
                Exit Try
            End If

            'データテーブルをセット
            m_dtDenpyo = PO_ds.Tables("Denpyo")

            iRetCD = 0

        Catch ex As Exception
            ' Frame 0 is this method, so the message carries its declaring type and name after the
            ' exception text.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try

        Return iRetCD

    End Function
    ''' -------------------------------------------------------------------------------
    ''' <summary>
    '''     情報のSQL文を作成 </summary>
    ''' <param name="PO_ErrMsg">
    '''     (OUT)エラーメッセージ</param>
    ''' <returns>
    ''' </returns>
    ''' <remarks>
    ''' </remarks>
    ''' -------------------------------------------------------------------------------
    Public Function SubMakeJokenSql(ByRef PO_ErrMsg As String) As Integer

        Dim iRetCD As Integer = -255     'メソッドの戻り値
        Dim ds As New DataSet
        Dim iRowCnt As Integer = 0

        ' Cleared first because m_JokenSql is module-level, so fragments from the previous search
        ' would otherwise pile up. No WHERE keyword is written and every fragment ends in " AND ",
        ' so callers must add the keyword and a final predicate.
        m_JokenSql.Length = 0

        With m_Joken
            '非固定条件
            m_JokenSql.AppendLine(" H.MIT_STATE <> " & 0 & " AND ")
            m_JokenSql.AppendLine(" TK.GAIKOKU_FL = " & 1 & " AND ")
            m_JokenSql.AppendLine(" B.DENKU_CD <> 'C91' AND ")
            m_JokenSql.AppendLine(" B.LOSS_FL <> " & 1 & " AND ")

            'データNo
            If .MDataNo <> "" Then
                ' ToSqlNumber lets only a parsed decimal into the SQL text, so the value is
                ' inlined without quotes, and text such as "abc" throws FormatException.
                m_JokenSql.AppendLine(" H.MDATA_NO = " & ToSqlNumber(.MDataNo) & " AND ")
            End If

            '変更日付
            If .ChgYmdFr <> "" Then
                ' The from-date gets 00:00:00 and the to-date gets 23:59:59, so giving the same
                ' day for both bounds covers every change timestamp within that day.
                m_JokenSql.AppendLine(" H.CHG_YMD >= '" & Com06_DayFmt(.ChgYmdFr) & " 00:00:00' AND ")
            End If
            If .ChgYmdTo <> "" Then
                m_JokenSql.AppendLine(" H.CHG_YMD <= '" & Com06_DayFmt(.ChgYmdTo) & " 23:59:59' AND ")
            End If

            'QUOTATION発行済区分
            Select Case .HakkoKbn
                Case enmHakkoKbn.Yet
                    m_JokenSql.AppendLine(" H.DEN_GAI_FL = '0' AND ")
                Case enmHakkoKbn.Already
                    m_JokenSql.AppendLine(" H.DEN_GAI_FL = '1' AND ")
            End Select

            '見積番号
            If .MitNoFr.Trim <> "" Then
                m_JokenSql.AppendLine(" H.MIT_NO >= " & ToSqlNumber(.MitNoFr) & " AND ")
            End If

            If .MitNoTo.Trim <> "" Then
                m_JokenSql.AppendLine(" H.MIT_NO <= " & ToSqlNumber(.MitNoTo) & " AND ")
            End If

            '見積日付
            If .MitYmdFr <> "" Then
                ' Quotation dates go in as given, with single quotes doubled. Unlike the change
                ' dates, there is no Com06_DayFmt call and no time of day is added.
                m_JokenSql.AppendLine(" H.DEN_YMD >= '" & Replace(.MitYmdFr, "'", "''") & "' AND ")
            End If

            If .MitYmdTo <> "" Then
                m_JokenSql.AppendLine(" H.DEN_YMD <= '" & Replace(.MitYmdTo, "'", "''") & "' AND ")
            End If

            '得意先コード
            If .TokskCd <> "" Then
                m_JokenSql.AppendLine(" H.TOKSK_CD = '" & Replace(.TokskCd, "'", "''") & "' AND ")
            End If

            '得意先名
            If .TokskNm_Like <> "" Then
                ' Matches a substring anywhere in either name column. LOWER on both sides makes
                ' the match case-insensitive, and the N prefix makes the literal Unicode.
                m_JokenSql.AppendLine(" (LOWER(H.TOKSK_NM1) LIKE LOWER( N'%" & Com06_ForSql(.TokskNm_Like, False) & "%') OR " &
                                      " LOWER(H.TOKSK_NM2) LIKE LOWER( N'%" & Com06_ForSql(.TokskNm_Like, False) & "%')) AND ")
            End If

            '事業所コード
            If .JigyouCd <> "" Then
                m_JokenSql.AppendLine(" H.JIGYOU_CD = '" & Replace(.JigyouCd, "'", "''") & "' AND ")
            End If

            '部課コード
            If .BukaCd <> "" Then
                m_JokenSql.AppendLine(" H.BUKA_CD = '" & Replace(.BukaCd, "'", "''") & "' AND ")
            End If

            '見積担当者コード
            If .TanCd <> "" Then
                m_JokenSql.AppendLine(" H.TAN_CD = '" & Replace(.TanCd, "'", "''") & "' AND ")
            End If

            '摘要
            If .Tekiyou_Like <> "" Then
                m_JokenSql.AppendLine(" (LOWER(H.TEKI_NM1) LIKE LOWER( N'%" & Com06_ForSql(.Tekiyou_Like, False) & "%') OR " &
                                      " LOWER(H.TEKI_NM2) LIKE LOWER( N'%" & Com06_ForSql(.Tekiyou_Like, False) & "%')) AND ")
            End If

            '品名コード
            If .HinCd <> "" Then
                ' Detail-line conditions test the joined B rows, so a quotation qualifies when any
                ' one of its lines matches, and the DISTINCT in GetData_Denpyo keeps it to one
                ' row.
                m_JokenSql.AppendLine(" B.HIN_CD = '" & Replace(.HinCd, "'", "''") & "' AND ")
            End If

            '品名・規格
            If .HinNm_Like <> "" Then
                m_JokenSql.AppendLine(" (LOWER(B.HIN_NM1) LIKE LOWER( N'%" & Com06_ForSql(.HinNm_Like, False) & "%') OR " &
                                      " LOWER(B.KIKAKU) LIKE LOWER( N'%" & Com06_ForSql(.HinNm_Like, False) & "%')) AND ")
            End If

            '見積件名
            If .Kenmei_Like <> "" Then
                m_JokenSql.AppendLine(" (LOWER(H.KENMEI) LIKE LOWER( N'%" & Com06_ForSql(.Kenmei_Like, False) & "%')) AND ")
            End If

            '備考
            If .Bikou_Like <> "" Then
                m_JokenSql.AppendLine(" (LOWER(B.BIKOU) LIKE LOWER( N'%" & Com06_ForSql(.Bikou_Like, False) & "%')) AND ")
            End If

            'チェック区分（フラグ）
            Select Case .Mark
                ' enmMark.All adds no condition, while MarkOn and MarkOff test CHECK_MK for 1 and
                ' 0 on the detail lines.
                Case enmMark.MarkOn
                    m_JokenSql.AppendLine(" B.CHECK_MK = 1 AND ")
                Case enmMark.MarkOff
                    m_JokenSql.AppendLine(" B.CHECK_MK = 0 AND ")
            End Select

            '入力者
            If .Inpman <> "" Then
                m_JokenSql.AppendLine(" H.INPMAN = '" & Replace(.Inpman, "'", "''") & "' AND ")
            End If


        End With

        ' Reaching this point always gives 0. A bad number in ToSqlNumber throws past it to the
        ' caller, and PO_ErrMsg is left as it was.
        iRetCD = 0

        Return iRetCD

    End Function

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    '''     数値条件をSQL用の数値文字列に変換 </summary>
    ''' -------------------------------------------------------------------------------
    Private Function ToSqlNumber(ByVal PI_Value As String) As String
        ' NumberStyles.Number accepts surrounding blanks, a leading or trailing sign, group
        ' separators and a decimal point, all read in invariant culture. For example, " 1,200.50"
        ' parses and prints as "1200.50" because Decimal keeps trailing zeros. Non-numbers throw
        ' FormatException, and values outside the Decimal range throw OverflowException.
        Return Decimal.Parse(PI_Value.Trim, System.Globalization.NumberStyles.Number,
                             System.Globalization.CultureInfo.InvariantCulture).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function
    ''' -------------------------------------------------------------------------------
    ''' <summary>
    '''     明細データ読み込み </summary>
    ''' <param name="PO_ds">
    '''     (OUT)セットしたデータセット</param>
    ''' <param name="PO_ErrMsg">
    '''     (OUT)エラーメッセージ</param>
    ''' <returns>
    '''      0 = 正常
    '''     -255 = エラー
    ''' </returns>
    ''' <remarks>
    ''' </remarks>
    ''' -------------------------------------------------------------------------------
    Public Function GetData_Meisai(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        Dim strSQL As New System.Text.StringBuilder
        Dim iRetCD As Integer = -255

        Try

            PO_ErrMsg = ""

            '---------------------------------------------------------------------------
            ' QUOTATION-MEISAI取得SQL文を作成
            '---------------------------------------------------------------------------
            strSQL.Length = 0

            'SELECT
            strSQL.AppendLine("SELECT ")
            ' There is no DISTINCT here, so the query returns one row per detail line, with the
            ' header, customer, staff, currency and print-name columns repeated on each.
            strSQL.AppendLine(" H.DEN_YMD, ")       '見積書発行日 = 伝票日付
            strSQL.AppendLine(" H.MDATA_NO, ")      ' QMAIN番号 = 見積データ№
            strSQL.AppendLine(" H.MIT_NO, ")        ' QUOTATION参照番号 = 見積№
            strSQL.AppendLine(" H.TOKSK_NM1, ")     ' 宛先 
            strSQL.AppendLine(" H.TOKSK_NM2, ")
            strSQL.AppendLine(" TK.ADR1 AS TOKSK_ADR1, ") ' 宛先住所1 = 得意先．住所1 
            strSQL.AppendLine(" TK.ADR2 AS TOKSK_ADR2, ") ' 宛先住所2 = 得意先．住所2
            strSQL.AppendLine(" TK.ADR3 AS TOKSK_ADR3, ") ' 宛先住所3 = 得意先．住所3 
            strSQL.AppendLine(" TK.ADR4 AS TOKSK_ADR4, ") ' 宛先住所4 = 得意先．住所4 
            strSQL.AppendLine(" TK.TELNO AS TOKSK_TEL, ") ' 宛先TEL = 得意先．TELNO 
            strSQL.AppendLine(" TK.FAXNO AS TOKSK_FAX, ") ' 宛先FAX = 得意先．FAXNO 
            strSQL.AppendLine(" H.GOTANTOU, ")      ' ATTN = 御担当 
            strSQL.AppendLine(" H.SHIP_VIA, ") ' SHIPVIA
            strSQL.AppendLine(" H.VESSEL_NAME_TITLE, ") ' VESSEL_NAME
            strSQL.AppendLine(" H.VESSEL_NAME, ") ' VESSEL_NAME
            strSQL.AppendLine(" H.TEKI_NM1, ")
            strSQL.AppendLine(" H.TEKI_NM2, ")
            strSQL.AppendLine(" H.TUKA_CD, ")
            strSQL.AppendLine(" H.NOUNYUKIGEN_NM, ") ' 納入先納入期限
            strSQL.AppendLine(" H.NOUNYUBASYO_NM, ") ' 納入先納入場所
            strSQL.AppendLine(" H.TORIHIKI_NM, ") ' 取引条件
            strSQL.AppendLine(" H.YUKOKIGEN_NM, ") ' 有効期間

            strSQL.AppendLine(" B.DENKU_CD, ")
            strSQL.AppendLine(" B.LINE_NO, ")
            strSQL.AppendLine(" B.SUR, ")           ' 数量
            strSQL.AppendLine(" B.TANI_NM, ")     ' 単位
            strSQL.AppendLine(" B.JUR, ")         ' 重量
            strSQL.AppendLine(" B.HIN_CD, ")       ' HIN_CD(表示用もともと品名)
            strSQL.AppendLine(" B.HIN_NM1, ")       ' HIN_NM1(表示用)
            strSQL.AppendLine(" B.KIKAKU, ") ' 規格 = 品名2
            strSQL.AppendLine(" B.TANKA_FL, ") ' 単価

            strSQL.AppendLine(" B.GAI_TANKA, ")     ' 仮売り単価
            strSQL.AppendLine(" B.GAI_KIN, ")       ' 金額 
            ' IsNull turns misses in the left-joined staff, print-name and currency tables into ''
            ' or 0, so these columns never reach printing as null. A missing currency row
            ' therefore means 0 decimal digits for both unit price and amount.
            strSQL.AppendLine(" IsNull(TN.TAN_NM, '') AS TAN_NM, ") '見積担当者
            strSQL.AppendLine(" IsNull(INS.OUTHIN_CD, '') AS OUTHIN_CD, ") ' 印刷用品名コード,
            strSQL.AppendLine(" IsNull(INS.HIN_NM, '') AS OUTHIN_NM1, ") ' 印刷用品目
            strSQL.AppendLine(" IsNull(INS.HIN_NM2, '') AS OUTHIN_NM2, ") ' 印刷用品目2
            strSQL.AppendLine(" IsNull(TN.GAZO_FILE_NM, '') AS GAZO_FILE_NM, ") ' 見積担当者の画像ファイル名
            strSQL.AppendLine(" IsNull(TU.TANKA_KETA, 0) AS TANKA_KETA, ") ' 単価小数点桁数
            strSQL.AppendLine(" IsNull(TU.KIN_KETA, 0) AS KIN_KETA, ") ' 金額小数点桁数
            strSQL.AppendLine(" IsNull(TU.TUKA_KIGO, '') AS TUKA_KIGO ") ' 通貨記号


            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" D01_MIT_HD AS H ")
            strSQL.AppendLine(" INNER JOIN D02_MIT_BD AS B ON B.MDATA_NO = H.MDATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" INNER JOIN M32_TOKSK AS TK ON TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M29_TANTO AS TN ON TN.TAN_CD = H.TAN_CD AND TN.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M65_TUKA AS TU ON TU.TUKA_CD = H.TUKA_CD AND TU.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' Print names are looked up by customer and item code, so the same item can print
            ' differently for different customers.
            strSQL.AppendLine(" LEFT JOIN M09_TOKSK_HIN_INSATU AS INS ON INS.TOKSK_CD = H.TOKSK_CD AND INS.HIN_CD = B.HIN_CD AND INS.KAISYA_CD = '" & gstrKaiCd & "' ")
            'WHERE
            strSQL.AppendLine("WHERE ")
            ' The same C91 and LOSS_FL exclusions as the list query apply here, and lines numbered
            ' gunyTAX_LAST_LINE_NO are dropped. The search conditions in m_JokenSql are not
            ' reused, because the quotations come from m_dtPrintOn.
            strSQL.AppendLine(" B.DENKU_CD <> 'C91' AND ") '契約書はQUOTATIONの印字対象外
            strSQL.AppendLine(" B.LOSS_FL <> " & 1 & " AND ")
            strSQL.AppendLine(" B.LINE_NO <> " & gunyTAX_LAST_LINE_NO & " AND ")
            'データNoのWhere指定
            Dim strMDataNo As String = ""

            '明細テーブルから選択されている見積データNoを取得し、WHERE条件のIN句で使用する
            For i As Integer = 0 To m_dtPrintOn.Rows.Count - 1
                If i = 0 Then
                    strMDataNo = CStr(m_dtPrintOn.Rows(i)("MDATA_NO"))
                Else
                    strMDataNo = strMDataNo & "," & CStr(m_dtPrintOn.Rows(i)("MDATA_NO"))
                End If
            Next

            strSQL.AppendLine(" (H.MDATA_NO IN (" & strMDataNo & ")) AND  ")

            strSQL.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")

            strSQL.AppendLine(" ORDER BY ")
            ' Uses the same quotation order as the list, with lines ascending inside each
            ' quotation so they stay grouped.
            strSQL.AppendLine(" H.DEN_YMD DESC, H.MDATA_NO DESC, B.LINE_NO ASC ")


            'データセットにテーブルが残っていれば削除
            Try
                ' Removes any earlier "Meisai" table, swallowing the error when none exists, so
                ' the fill starts empty.
                PO_ds.Tables.Remove("Meisai")
            Catch ex As Exception
            End Try

            'データセットにテーブルを追加
            If gcnnMain.ExecuteAdapter(strSQL.ToString, PO_ds, "Meisai") < 0 Then
                PO_ErrMsg = "明細データの読み込みに失敗しました"
                Exit Try
            End If

            'データテーブルをセット
            m_dtMeisai = PO_ds.Tables("Meisai")

            iRetCD = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try

        Return iRetCD

    End Function


    ''' -------------------------------------------------------------------------------
    ''' <summary>
    '''     QUOTATION発行済フラグ更新 </summary>
    ''' <param name="PI_MitNo">
    '''     (IN)QUOTATION発行済フラグ更新対象の見積データNo</param>
    ''' <param name="PO_ErrMsg">
    '''     (OUT)エラーメッセージ</param>
    ''' <returns>
    '''      0 = 正常
    '''     -255 = エラー
    ''' </returns>
    ''' <remarks>
    ''' </remarks>
    ''' -------------------------------------------------------------------------------
    Public Function Update_DenGaiFl(PI_MitNo As Integer, ByRef PO_ErrMsg As String) As Integer

        Dim strSQL As New System.Text.StringBuilder
        Dim iRetCD As Integer = -255

        Try

            PO_ErrMsg = ""

            '発行済フラグ更新
            strSQL.Length = 0
            ' PI_MitNo is matched against MDATA_NO. Setting DEN_GAI_FL to 1 moves the quotation
            ' from the Yet filter to the Already filter.
            strSQL.AppendLine("UPDATE D01_MIT_HD SET DEN_GAI_FL = 1 WHERE MDATA_NO = " & PI_MitNo & " AND KAISYA_CD = '" & gstrKaiCd & "'")
            ' Any nonzero result from RunSql counts as failure.
            If gcnnMain.RunSql(strSQL.ToString, 0) <> 0 Then
                PO_ErrMsg = "QUOTATION発行フラグの更新に失敗しました"
                Exit Try
            End If

            iRetCD = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try

        Return iRetCD

    End Function

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    '''     運用設定情報（共有化）読込み</summary>
    ''' <returns>
    ''' </returns>
    ''' <remarks>
    ''' </remarks>
    ''' -------------------------------------------------------------------------------
    Public Sub ReadUnyo_Kyoyu()

        Dim strErrMsg As String = ""
        Dim strDefault As String

        ' Every key is read under C_PG_ID into the module-level m_Joken. The strErrMsg from each
        ' read is not examined, and the outer Catch ends the method quietly, leaving later
        ' settings unread.
        Try
            ' 以下の運用設定は共有化データを使う

            strDefault = ""
            FK01_GetUnyoInfoOne(C_PG_ID, "", "USE_SIGN_GAZO", strDefault, strErrMsg, "", "", "")
            ' USE_SIGN_GAZO is turned on only by exactly "1", so an empty or missing value leaves
            ' it off.
            If strDefault = "1" Then
                m_Joken.UseSignGazo = True
            Else
                m_Joken.UseSignGazo = False
            End If

            ' strDefault is reset before each read, so a key the call leaves untouched does not
            ' inherit the previous key's text.
            strDefault = ""
            FK01_GetUnyoInfoOne(C_PG_ID, "", "SUR_INJI_DEC_ZERO", strDefault, strErrMsg, "", "", "")
            Try
                ' CType converts the text to an integer and then to the enum without a range
                ' check. An empty string throws and the earlier value stays, while "5" is accepted
                ' as an undefined member.
                m_Joken.SurInjiDecZero = CType(strDefault, QuotationQueries.enmInjiDecimalZero)
            Catch ex As Exception
                ' そのまま
            End Try

            strDefault = ""
            FK01_GetUnyoInfoOne(C_PG_ID, "", "JUR_INJI_DEC_ZERO", strDefault, strErrMsg, "", "", "")
            Try
                m_Joken.JurInjiDecZero = CType(strDefault, QuotationQueries.enmInjiDecimalZero)
            Catch ex As Exception
                ' そのまま
            End Try

            strDefault = ""
            FK01_GetUnyoInfoOne(C_PG_ID, "", "TANKA_INJI_DEC_ZERO", strDefault, strErrMsg, "", "", "")
            Try
                m_Joken.TankaInjiDecZero = CType(strDefault, QuotationQueries.enmInjiDecimalZero)
            Catch ex As Exception
                ' そのまま
            End Try

            strDefault = ""
            FK01_GetUnyoInfoOne(C_PG_ID, "", "INJI_HIN_CD", strDefault, strErrMsg, "", "", "")
            ' The default here is the reverse of USE_SIGN_GAZO: only "0" turns code printing off,
            ' so an empty or missing value leaves it on.
            If strDefault = "0" Then
                m_Joken.InjiHinCd = False
            Else
                m_Joken.InjiHinCd = True
            End If

            strDefault = ""
            FK01_GetUnyoInfoOne(C_PG_ID, "", "INJI_HIN_NM2", strDefault, strErrMsg, "", "", "")
            If strDefault = "0" Then
                m_Joken.InjiHinNm2 = False
            Else
                m_Joken.InjiHinNm2 = True
            End If

        Catch ex As Exception
            ' エラーの場合にも抜ける
        End Try

    End Sub

    ''' <summary>
    ''' Mirrors ReadUnyo_Kyoyu key by key. Booleans are saved as "1" or "0" and the enums as their
    ''' integer text, the forms the reader parses back. Results of the calls are not checked, and
    ''' the Catch ends the method quietly.
    ''' </summary>
    Public Sub WriteUnyo_Kyoyu()

        Dim strErrMsg As String = ""

        Try

            If m_Joken.UseSignGazo = True Then
                FK01_WriteUnyoInfo(C_PG_ID, "", "USE_SIGN_GAZO", "1", strErrMsg, True, True, "", "", "", "")
            Else
                FK01_WriteUnyoInfo(C_PG_ID, "", "USE_SIGN_GAZO", "0", strErrMsg, True, True, "", "", "", "")
            End If
            FK01_WriteUnyoInfo(C_PG_ID, "", "SUR_INJI_DEC_ZERO", CStr(CInt(m_Joken.SurInjiDecZero)), strErrMsg, True, True, "", "", "", "")
            FK01_WriteUnyoInfo(C_PG_ID, "", "JUR_INJI_DEC_ZERO", CStr(CInt(m_Joken.JurInjiDecZero)), strErrMsg, True, True, "", "", "", "")
            FK01_WriteUnyoInfo(C_PG_ID, "", "TANKA_INJI_DEC_ZERO", CStr(CInt(m_Joken.TankaInjiDecZero)), strErrMsg, True, True, "", "", "", "")


            If m_Joken.InjiHinCd = True Then
                FK01_WriteUnyoInfo(C_PG_ID, "", "INJI_HIN_CD", "1", strErrMsg, True, True, "", "", "", "")
            Else
                FK01_WriteUnyoInfo(C_PG_ID, "", "INJI_HIN_CD", "0", strErrMsg, True, True, "", "", "", "")
            End If
            If m_Joken.InjiHinNm2 = True Then
                FK01_WriteUnyoInfo(C_PG_ID, "", "INJI_HIN_NM2", "1", strErrMsg, True, True, "", "", "", "")
            Else
                FK01_WriteUnyoInfo(C_PG_ID, "", "INJI_HIN_NM2", "0", strErrMsg, True, True, "", "", "", "")
            End If

        Catch ex As Exception
            ' エラーの場合にも抜ける
        End Try

    End Sub

End Module
