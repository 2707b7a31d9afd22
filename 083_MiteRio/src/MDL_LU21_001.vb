''' <summary>
''' Builds the receivables collection listing for one terminal and company in two phases:
''' FncMakeWkTbl fills the work table WLU21_KAISYU_ITIRAN_1, then GetData reads it back with group
''' and company totals and adds the collection rate text. The phases share state through module
''' fields: the caller's m_Joken conditions, the m_JokenSql WHERE fragment, and the yyyyMMdd period
''' bounds in m_KikanFrArr and m_KikanToArr. FncMakeWkTbl must finish with 0 before GetData is
''' meaningful. Every work-table statement is scoped by gstrTanmatu and gstrKaiCd, which keeps one
''' run's rows apart from rows written under another terminal or company key. Functions return 0 on
''' success and -255 on failure or cancel, with the reason in PO_ErrMsg.
''' </summary>
Module MDL_LU21_001
    ''' <summary>
    ''' Read by SubMakeJokenSql to filter on TOKSK_SYUBETU: Ari adds no condition, Nasi keeps
    ''' customers whose TOKSK_SYUBETU is not 1, and Nomi keeps only those where it equals 1.
    ''' Joken.Initialize defaults to Nomi.
    ''' </summary>
    Public Enum JisyaSyuturyoku

        '自社商事分を出力する
        Ari = 0

        '自社商事分を出力しない
        Nasi = 1

        '自社商事分のみ出力する
        Nomi = 2

    End Enum

    ''' <summary>
    ''' Indexes m_KikanFrArr and m_KikanToArr. FncMakeWk1_5 and FncMakeWk1_6 index the arrays with
    ''' plain integers from 0 to 3, so these values must keep their order and numbering.
    ''' </summary>
    Public Enum KikanTuki

        '2ヶ月前〜3ヶ月前
        mae2 = 0

        '前月～２ヶ月前
        mae1 = 1

        '当月～前月
        tou = 2

        '翌月予定（当月～翌月末）
        yoku = 3

    End Enum
    ''' <summary>
    ''' Report layout. Km and TantoKm show SEQSK_KM in the SEQSK_CD column of the detail rows. Tanto
    ''' and TantoKm fill GROUP_CD and GROUP_RM from the sales rep and get per-group total rows. Cd
    ''' and Km leave the group columns empty and get only the company total.
    ''' </summary>
    Public Enum TyohyoSyu

        'ｺｰﾄﾞ
        Cd = 0

        '担当者
        Tanto = 1

        '得意先○担
        Km = 2

        '得意先□担当者
        TantoKm = 3

    End Enum
    ''' <summary>
    ''' WHERE fragment built by SubMakeJokenSql and spliced into FncMakeWk1_1. Every clause it holds
    ''' ends in " AND", so it is only valid when another condition follows it.
    ''' </summary>
    Public m_JokenSql As New System.Text.StringBuilder

    ''' <summary>
    ''' Period start dates as yyyyMMdd, indexed by KikanTuki. FncSetKikanDay sets the mae1, tou and
    ''' yoku entries, each the day after the previous period's end.
    ''' </summary>
    Public m_KikanFrArr(3) As String
    ''' <summary>
    ''' Period end dates as yyyyMMdd, indexed by KikanTuki. FncSetKikanDay sets the mae2, mae1 and
    ''' tou entries, all built from the same closing day.
    ''' </summary>
    Public m_KikanToArr(3) As String

    ''' <summary>
    ''' Output conditions, read through m_Joken by the builders in this module. An empty string
    ''' field means the matching filter is left out of m_JokenSql.
    ''' </summary>
    Public Structure Joken

        Public Tyohyo As TyohyoSyu
        ''' <summary>
        ''' Collection month as yyyyMM. FncSetKikanDay appends a two-digit day and reads the year,
        ''' month and day from fixed positions, so this must be exactly six digits.
        ''' </summary>
        Public YoteiTuki As String

        ''' <summary>
        ''' Inclusive range on TK.SEQSK_CD, compared as strings. Either end may be empty, which
        ''' leaves that side open.
        ''' </summary>
        Public SeqskCdFr As String                  '再集計コード
        Public SeqskCdTo As String

        Public NyukinGrpKbn As String               '入金グループ区分

        '得意先絞込条件
        Public TokTanCd As String                   '得意先担当者コード
        ''' <summary>
        ''' TokTanCd and these fields each add one equality test on M32_TOKSK when they are not
        ''' empty: TokTanCd on EIG_TNT_CD, TokBnrCd1 on TOKSK_BNR_CD1, and TokskKbn1 to 5 on
        ''' TOKSK_KBN1 to 5.
        ''' </summary>
        Public TokBnrCd1 As String                  '得意先分類コード１
        Public TokskKbn1 As String                  '取引先区分1
        Public TokskKbn2 As String                  '取引先区分2
        Public TokskKbn3 As String                  '取引先区分3
        Public TokskKbn4 As String                  '取引先区分4
        Public TokskKbn5 As String                  '取引先区分5
        ''' <summary>
        ''' Compared with JIGYOU_CD in M32_TOKSK. Initialize may pre-fill it, so the office filter
        ''' can be active even when the caller sets nothing else.
        ''' </summary>
        Public TokJigyouCd As String            '事業所コード

        ''' <summary>
        ''' These four flags drive the DELETE statements in FncMakeWk1_7. When the first three are
        ''' all False, a separate cleanup of all-zero rows with SIYO_KBN 0 runs instead.
        ''' </summary>
        Public Jogai_YouKaisyu0 As Boolean      '要回収額が0の請求先を除外する
        Public Jogai_Kaisyu0 As Boolean         '回収額が0の請求先を除外する
        Public Jogai_All0 As Boolean            '全て０の請求先を除外する
        Public Jogai_100per As Boolean          '回収率が100%のものを除外する

        Public Jisya As JisyaSyuturyoku                 '自社商事分出力

        ''' <summary>データ出力条件構造体 項目初期化</summary>
        Public Sub Initialize()
            ' Resets every field to the state SubMakeJokenSql treats as "no filter": empty strings
            ' that add no condition, the Cd layout, and all exclusions off. Jisya is the exception
            ' and is set to Nomi.
            Tyohyo = TyohyoSyu.Cd
            YoteiTuki = ""
            SeqskCdFr = ""
            SeqskCdTo = ""
            NyukinGrpKbn = ""

            '得意先絞込条件
            TokTanCd = ""
            TokBnrCd1 = ""
            TokskKbn1 = ""
            TokskKbn2 = ""
            TokskKbn3 = ""
            TokskKbn4 = ""
            TokskKbn5 = ""
            '事業所絞込条件
            If gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                ' Only when gunyKNSK_INIT_JIGYOU equals LoginJigyou does the office filter start
                ' out as the input office. Otherwise it starts empty and adds no condition.
                TokJigyouCd = gstrInpJigyou
            Else
                TokJigyouCd = ""
            End If

            Jogai_YouKaisyu0 = False
            Jogai_Kaisyu0 = False
            Jogai_All0 = False
            Jogai_100per = False

            Jisya = JisyaSyuturyoku.Nomi

        End Sub
    End Structure

    ''' <summary>
    ''' Reads the finished work table as one result set: detail rows, optional per-group totals and
    ''' a company total, combined with UNION. The rows are sorted so that each group's total follows
    ''' its details and the company total comes last. PO_ds receives the table from
    ''' gcnnMain.ExecuteAdapter, and SetOtherValue then fills the rate column.
    ''' </summary>
    Public Function GetData(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim strSql As New System.Text.StringBuilder

        ' Assigning to the function name sets the result. -255 remains unless the code reaches the
        ' final assignment of 0.
        GetData = -255

        Try
            PO_ErrMsg = ""
            strSql.Length = 0

            ' The three SELECTs must keep the same columns in the same order for UNION to work.
            ' Plain UNION also drops rows that are identical in every column.
            strSql.AppendLine("SELECT * FROM (")
            strSql.AppendLine(SubMakeSql_GetSeqsk())
            strSql.AppendLine("UNION ")

            '集計単位がｺｰﾄﾞ、得意先○担の場合はグループ合計はなし
            If m_Joken.Tyohyo <> TyohyoSyu.Cd And m_Joken.Tyohyo <> TyohyoSyu.Km Then

                ' Only Tanto and TantoKm put a real value in GROUP_CD, so only they get per-group
                ' total rows.
                strSql.AppendLine(SubMakeSql_GetGroupKei())
                strSql.AppendLine("UNION ")

            End If

            strSql.AppendLine(SubMakeSql_GetKaisyaKei())

            strSql.AppendLine(") AS A ")
            ' SORT_KEY1 is 0 for detail and group rows and 10 for the company total, which puts
            ' the company total last. Within one GROUP_CD, SORT_KEY2 0 comes before 1, so a
            ' group's total follows its details. Example order: A details (0,A,0), A total
            ' (0,A,1), B details, B total, then the company row (10,'',10).
            strSql.AppendLine(" ORDER BY SORT_KEY1, GROUP_CD, SORT_KEY2, SEQSK_CD ")

            ' Any negative result counts as failure. PO_ds.Tables(0) below is the table this call
            ' fills.
            If gcnnMain.ExecuteAdapter(strSql.ToString(), PO_ds, "") < 0 Then
                PO_ErrMsg = "回収状況一覧表データの読み込みに失敗しました"
                Exit Try
            End If

            '明細データがあればその他フィールドをセット
            Dim i_RowCnt As Integer = 0
            ' i_RowCnt is the number of total rows that can appear without details. The company
            ' total is an aggregate without GROUP BY, so it returns one row even when the work
            ' table is empty. In grouped layouts, each group that has details adds one more row,
            ' so "more than 2" means at least one detail row exists; in the other layouts "more
            ' than 1" means the same.
            If m_Joken.Tyohyo <> TyohyoSyu.Cd And m_Joken.Tyohyo <> TyohyoSyu.Km Then
                i_RowCnt = 2
            Else
                i_RowCnt = 1
            End If

            ' Skipped when only the company total came back, so an empty listing leaves
            ' JISSEKI_RITU empty.
            If PO_ds.Tables(0).Rows.Count > i_RowCnt Then
                If SetOtherValue(PO_ds.Tables(0), PO_ErrMsg) < 0 Then
                    Exit Try
                End If
            End If

            GetData = 0

        Catch ex As Exception
            ' StackTrace().GetFrame(0) is the frame of the method running this Catch, so the
            ' message ends with this module's type name and the method name.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString() & vbCrLf & sf.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' Detail-row SELECT. It returns one row per work-table row for this terminal and company, with
    ''' SORT_KEY1 and SORT_KEY2 both 0.
    ''' </summary>
    Public Function SubMakeSql_GetSeqsk() As String
        'グループコード、グループ名、再集計コード、再集計名、要回収額、当月回収額、滞留額前前月、前月、当月、回収予定額前月以前、当月予定、翌月以降予定
        Dim sql As New System.Text.StringBuilder

        sql.Length = 0
        sql.AppendLine("SELECT ")
        sql.AppendLine("0 AS SORT_KEY1, ")
        sql.AppendLine("0 AS SORT_KEY2, ")
        sql.AppendLine("WK.GROUP_CD, ")
        sql.AppendLine("WK.GROUP_RM, ")

        Select Case m_Joken.Tyohyo

            '得意先○担
            Case TyohyoSyu.Km, TyohyoSyu.TantoKm
                ' Km layouts put SEQSK_KM into the SEQSK_CD column, so ORDER BY SEQSK_CD in
                ' GetData sorts by that value instead of by the code.
                sql.AppendLine("WK.SEQSK_KM AS SEQSK_CD, ")
            Case Else
                sql.AppendLine("WK.SEQSK_CD, ")

        End Select

        ' Rows with an empty stored SEQSK_CD keep their own SEQSK_RM. Other rows take TOKSK_RM
        ' from M32_TOKSK, or an empty string when no master row matches the code and company.
        sql.AppendLine(" (CASE WHEN WK.SEQSK_CD = '' THEN WK.SEQSK_RM ELSE ISNULL(TK.TOKSK_RM, '') END ) AS SEQSK_RM,")
        sql.AppendLine("WK.JISSEKI_YOUKAISYU, ")
        sql.AppendLine("WK.JISSEKI_NYUKN, ")
        ' Starts empty. SetOtherValue writes the percentage text into this column after the query
        ' returns.
        sql.AppendLine("'' AS JISSEKI_RITU, ")
        sql.AppendLine("WK.TAIRYU_ZENZENGETU, ")
        sql.AppendLine("WK.TAIRYU_ZENGETU, ")
        sql.AppendLine("WK.TAIRYU_TOUGETU, ")
        ' The total stagnant amount is the sum of the three per-period amounts, which FncMakeWk1_5
        ' stores as separate, non-overlapping slices.
        sql.AppendLine("(WK.TAIRYU_ZENZENGETU + WK.TAIRYU_ZENGETU + WK.TAIRYU_TOUGETU) AS TAIRYU_KEI, ")
        sql.AppendLine("WK.YOTEI_ZENGETU, ")
        sql.AppendLine("WK.YOTEI_TOUGETU, ")
        sql.AppendLine("WK.YOTEI_YOKUGETU ")
        sql.AppendLine("FROM WLU21_KAISYU_ITIRAN_1 AS WK ")
        sql.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")
        sql.AppendLine(" TK.TOKSK_CD = WK.SEQSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' ")
        sql.AppendLine("WHERE ")
        sql.AppendLine(" WK.TANID = '" & gstrTanmatu & "' AND WK.KAISYA_CD = '" & gstrKaiCd & "' ")

        Return sql.ToString

    End Function

    ''' <summary>
    ''' Per-group total SELECT. It returns one row per GROUP_CD and GROUP_RM pair, with SORT_KEY2
    ''' set to 1 so the row sorts after that group's details.
    ''' </summary>
    Public Function SubMakeSql_GetGroupKei() As String

        Dim sql As New System.Text.StringBuilder

        sql.Length = 0
        sql.AppendLine("SELECT ")
        sql.AppendLine("0 AS SORT_KEY1, ")
        sql.AppendLine("1 AS SORT_KEY2, ")
        sql.AppendLine("WK.GROUP_CD, ")
        sql.AppendLine("WK.GROUP_RM, ")
        ' An empty SEQSK_CD together with SORT_KEY2 1 keeps the total after the group's details,
        ' whatever the detail codes are.
        sql.AppendLine("'' AS SEQSK_CD, ")
        ' The label is ＊, a full-width space (U+3000), the group name, 計, another full-width space
        ' and ＊, concatenated inside the SQL.
        sql.AppendLine("('＊" & ChrW(&H3000) & "' + WK.GROUP_RM + '計" & ChrW(&H3000) & "＊') AS SEQSK_RM, ")
        ' IsNull around each SUM turns a NULL sum into 0.
        sql.AppendLine("IsNull(SUM(WK.JISSEKI_YOUKAISYU), 0) AS JISSEKI_YOUKAISYU, ")
        sql.AppendLine("IsNull(SUM(WK.JISSEKI_NYUKN), 0) AS JISSEKI_NYUKN, ")
        sql.AppendLine("'' AS JISSEKI_RITU, ")
        sql.AppendLine("IsNull(SUM(WK.TAIRYU_ZENZENGETU), 0) AS TAIRYU_ZENZENGETU, ")
        sql.AppendLine("IsNull(SUM(WK.TAIRYU_ZENGETU), 0) AS TAIRYU_ZENGETU, ")
        sql.AppendLine("IsNull(SUM(WK.TAIRYU_TOUGETU), 0) AS TAIRYU_TOUGETU, ")
        sql.AppendLine("IsNull(SUM((WK.TAIRYU_ZENZENGETU + WK.TAIRYU_ZENGETU + WK.TAIRYU_TOUGETU)), 0) AS TAIRYU_KEI, ")
        sql.AppendLine("IsNull(SUM(WK.YOTEI_ZENGETU), 0) AS YOTEI_ZENGETU, ")
        sql.AppendLine("IsNull(SUM(WK.YOTEI_TOUGETU), 0) AS YOTEI_TOUGETU, ")
        sql.AppendLine("IsNull(SUM(WK.YOTEI_YOKUGETU), 0) AS YOTEI_YOKUGETU ")
        sql.AppendLine("FROM WLU21_KAISYU_ITIRAN_1 AS WK ")
        sql.AppendLine("WHERE ")
        sql.AppendLine(" WK.TANID = '" & gstrTanmatu & "' AND WK.KAISYA_CD = '" & gstrKaiCd & "' ")
        sql.AppendLine("GROUP BY WK.GROUP_CD, WK.GROUP_RM ")

        Return sql.ToString

    End Function

    ''' <summary>
    ''' Company total SELECT. It aggregates every work-table row for this terminal and company
    ''' without GROUP BY, so it always yields exactly one row, with all zeros when there are no
    ''' rows.
    ''' </summary>
    Public Function SubMakeSql_GetKaisyaKei() As String
        Dim sql As New System.Text.StringBuilder

        sql.Length = 0
        sql.AppendLine("SELECT ")
        ' 10 in both sort keys places this row after every detail and group row, which use 0.
        sql.AppendLine("10 AS SORT_KEY1, ")
        sql.AppendLine("10 AS SORT_KEY2, ")
        sql.AppendLine("'' AS GROUP_CD, ")
        sql.AppendLine("'' AS GROUP_RM, ")
        ' SEQSK_CD here is a single full-width space rather than empty, while GROUP_CD and
        ' GROUP_RM are empty.
        sql.AppendLine("'" & ChrW(&H3000) & "' AS SEQSK_CD, ")
        ' The label wraps gstrKaiRyk in the same ＊ and full-width space markers used for the group
        ' totals.
        sql.AppendLine("('＊" & ChrW(&H3000) & gstrKaiRyk & "計" & ChrW(&H3000) & "＊') AS SEQSK_RM, ")
        sql.AppendLine("IsNull(SUM(WK.JISSEKI_YOUKAISYU), 0) AS JISSEKI_YOUKAISYU, ")
        sql.AppendLine("IsNull(SUM(WK.JISSEKI_NYUKN), 0) AS JISSEKI_NYUKN, ")
        sql.AppendLine("'' AS JISSEKI_RITU, ")
        sql.AppendLine("IsNull(SUM(WK.TAIRYU_ZENZENGETU), 0) AS TAIRYU_ZENZENGETU, ")
        sql.AppendLine("IsNull(SUM(WK.TAIRYU_ZENGETU), 0) AS TAIRYU_ZENGETU, ")
        sql.AppendLine("IsNull(SUM(WK.TAIRYU_TOUGETU), 0) AS TAIRYU_TOUGETU, ")
        sql.AppendLine("IsNull(SUM((WK.TAIRYU_ZENZENGETU + WK.TAIRYU_ZENGETU + WK.TAIRYU_TOUGETU)), 0) AS TAIRYU_KEI, ")
        sql.AppendLine("IsNull(SUM(WK.YOTEI_ZENGETU), 0) AS YOTEI_ZENGETU, ")
        sql.AppendLine("IsNull(SUM(WK.YOTEI_TOUGETU), 0) AS YOTEI_TOUGETU, ")
        sql.AppendLine("IsNull(SUM(WK.YOTEI_YOKUGETU), 0) AS YOTEI_YOKUGETU ")
        sql.AppendLine("FROM WLU21_KAISYU_ITIRAN_1 AS WK ")
        sql.AppendLine("WHERE ")
        sql.AppendLine(" WK.TANID = '" & gstrTanmatu & "' AND WK.KAISYA_CD = '" & gstrKaiCd & "' ")

        Return sql.ToString

    End Function

    ''' <summary>
    ''' Fills JISSEKI_RITU on every row of PO_dt, total rows included, as collected amount over
    ''' amount to collect. The progress bar advances one step per row, and Cancel is checked after
    ''' each row.
    ''' </summary>
    Private Function SetOtherValue(ByRef PO_dt As DataTable, ByRef PO_ErrMsg As String) As Integer

        Dim i_Ret As Integer

        i_Ret = -255

        Try

            Dim dec_CMN07_rate As Decimal = 0

            ' The bar is set up from the row count before the loop, and the loop calls CountUp(1)
            ' once per row.
            m_frmSyori.SetBarValue(PO_dt.Rows.Count - 1, 0, 0)
            For i As Integer = 0 To PO_dt.Rows.Count - 1

                '回収率
                If CDec(PO_dt.Rows(i)("JISSEKI_YOUKAISYU")) = 0 Then
                    ' A zero amount to collect would make the Decimal division throw, so the rate
                    ' is left empty instead.
                    PO_dt.Rows(i)("JISSEKI_RITU") = ""
                Else
                    ' Example: 150,000 collected of 200,000 gives 75. The value goes to
                    ' Com07_RoundDecimal with 0 digits and Com07_RoundKbn.Down, then is formatted
                    ' with thousands separators and a % sign, such as "75%" or "1,250%".
                    dec_CMN07_rate = CDec(PO_dt.Rows(i)("JISSEKI_NYUKN")) / CDec(PO_dt.Rows(i)("JISSEKI_YOUKAISYU")) * 100
                    dec_CMN07_rate = Com07_RoundDecimal(dec_CMN07_rate, 0, Com07_RoundKbn.Down, False)
                    PO_dt.Rows(i)("JISSEKI_RITU") = Format(dec_CMN07_rate, "#,##0") & "%"
                End If

                m_frmSyori.CountUp(1)
                ' DoEvents lets the form process a Cancel click inside this loop. CancelClicked is
                ' read right after.
                System.Windows.Forms.Application.DoEvents()
                If m_frmSyori.CancelClicked = True Then
                    PO_ErrMsg = "処理を中止しました。"
                    ' Cancel leaves i_Ret at -255, so GetData treats it as a failure and stops.
                    Exit Try
                End If
            Next

            i_Ret = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString() & vbCrLf & sf.GetMethod.Name
        End Try

        Return i_Ret

    End Function

    ''' <summary>
    ''' Rebuilds this terminal's rows in WLU21_KAISYU_ITIRAN_1 in a fixed order: condition fragment,
    ''' period dates, clear, insert customers, amount to collect, current-month payments, stagnant
    ''' amounts, scheduled collections, then exclusions. SubMakeJokenSql feeds m_JokenSql to
    ''' FncMakeWk1_1, and FncSetKikanDay feeds the period arrays to FncMakeWk1_3 through
    ''' FncMakeWk1_6. FncMakeWk1_7 deletes rows based on amounts set by those steps, so the order
    ''' must not change. A failure or cancel stops at that step with -255 and leaves the table
    ''' partly built.
    ''' </summary>
    Public Function FncMakeWkTbl(ByRef PO_ErrMsg As String) As Integer
        Dim sql As New System.Text.StringBuilder
        Dim i_Ret As Integer

        FncMakeWkTbl = -255

        Try
            PO_ErrMsg = ""

            ' Six steps follow, each ending with CountUp(0), DoEvents and a cancel check. A Cancel
            ' click is therefore noticed only between steps and never interrupts a statement
            ' already sent.
            m_frmSyori.SetBarValue(6, 0, 0)

            'WHERE句作成
            If SubMakeJokenSql(PO_ErrMsg) < 0 Then
                Exit Try
            End If

            '予定月・回収期間
            If FncSetKikanDay(PO_ErrMsg) < 0 Then
                Exit Try
            End If

            'ワークテーブルのクリア
            sql.Length = 0
            ' Removes rows left by an earlier run for the same terminal and company. Without this,
            ' the INSERT in FncMakeWk1_1 would add rows alongside the old ones.
            sql.AppendLine("DELETE FROM WLU21_KAISYU_ITIRAN_1 WHERE TANID = '" & gstrTanmatu & "' AND KAISYA_CD = '" & gstrKaiCd & "'")
            i_Ret = 0
            If gcnnMain.RunSql(sql.ToString(), i_Ret) < 0 Then
                PO_ErrMsg = "ワークテーブルのクリアに失敗しました"
                Exit Try
            End If

            '請求先マスタ（全履歴）
            If FncMakeWk1_1(PO_ErrMsg) < 0 Then
                Exit Try
            End If

            m_frmSyori.CountUp(0)
            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            '要回収額
            If FncMakeWk1_3(PO_ErrMsg) < 0 Then
                Exit Try
            End If

            m_frmSyori.CountUp(0)
            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            '当月回収額
            If FncMakeWk1_4(PO_ErrMsg) < 0 Then
                Exit Try
            End If

            m_frmSyori.CountUp(0)
            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            '前々月迄回収予定額、前月迄回収予定額、当月迄回収予定額、滞留額前前月　前月　当月
            If FncMakeWk1_5(PO_ErrMsg) < 0 Then
                Exit Try
            End If

            m_frmSyori.CountUp(0)
            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            '＊＊回収予定　前月以前　当月　翌月以降
            If FncMakeWk1_6(PO_ErrMsg) < 0 Then
                Exit Try
            End If

            m_frmSyori.CountUp(0)
            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            '除外
            If FncMakeWk1_7(PO_ErrMsg) < 0 Then
                Exit Try
            End If

            m_frmSyori.CountUp(0)
            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            FncMakeWkTbl = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString() & vbCrLf & sf.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' Rebuilds m_JokenSql from m_Joken, adding one "condition AND" clause per non-empty filter
    ''' field, all against the TK alias that FncMakeWk1_1 gives M32_TOKSK. There is no Try block, so
    ''' an exception goes to the caller's Catch; otherwise the function always returns 0.
    ''' </summary>
    Public Function SubMakeJokenSql(ByRef PO_ErrMsg As String) As Integer

        ' Cleared first so that repeated runs do not pile new clauses onto the previous fragment.
        m_JokenSql.Length = 0
        Dim sql As New System.Text.StringBuilder

        SubMakeJokenSql = -255

        With m_Joken
            '再集計コード
            If .SeqskCdFr <> "" Then
                ' Values pass through Com06_ForSql before being placed between quotes. The
                ' trailing AND is closed by the TK.KAISYA_CD condition that FncMakeWk1_1 always
                ' appends, so with no filters the WHERE clause holds only that condition.
                m_JokenSql.Append(" TK.SEQSK_CD >= '" & Com06_ForSql(.SeqskCdFr, False) & "' AND")
            End If

            If .SeqskCdTo <> "" Then
                m_JokenSql.Append(" TK.SEQSK_CD <= '" & Com06_ForSql(.SeqskCdTo, False) & "' AND")
            End If

            '入金グループ区分
            If .NyukinGrpKbn <> "" Then
                m_JokenSql.Append(" TK.NYUKIN_GRP_KBN = '" & Com06_ForSql(.NyukinGrpKbn, False) & "' AND")
            End If

            '得意先絞込
            '事業所コード
            If .TokJigyouCd <> "" Then
                m_JokenSql.Append(" TK.JIGYOU_CD = '" & Com06_ForSql(.TokJigyouCd, False) & "' AND")
            End If

            '担当者コード
            If .TokTanCd <> "" Then
                m_JokenSql.Append(" TK.EIG_TNT_CD = '" & Com06_ForSql(.TokTanCd, False) & "' AND")
            End If

            '得意先分類コード1
            If .TokBnrCd1 <> "" Then
                m_JokenSql.Append(" TK.TOKSK_BNR_CD1 = '" & Com06_ForSql(.TokBnrCd1, False) & "' AND")
            End If

            '取引先区分1～5
            If .TokskKbn1 <> "" Then
                m_JokenSql.Append(" TK.TOKSK_KBN1 = '" & Com06_ForSql(.TokskKbn1, False) & "' AND")
            End If
            If .TokskKbn2 <> "" Then
                m_JokenSql.Append(" TK.TOKSK_KBN2 = '" & Com06_ForSql(.TokskKbn2, False) & "' AND")
            End If
            If .TokskKbn3 <> "" Then
                m_JokenSql.Append(" TK.TOKSK_KBN3 = '" & Com06_ForSql(.TokskKbn3, False) & "' AND")
            End If
            If .TokskKbn4 <> "" Then
                m_JokenSql.Append(" TK.TOKSK_KBN4 = '" & Com06_ForSql(.TokskKbn4, False) & "' AND")
            End If
            If .TokskKbn5 <> "" Then
                m_JokenSql.Append(" TK.TOKSK_KBN5 = '" & Com06_ForSql(.TokskKbn5, False) & "' AND")
            End If

            '自社商事分出力の条件
            If .Jisya = JisyaSyuturyoku.Nasi Then
                '自社商事分を出力しない
                m_JokenSql.Append(" TK.TOKSK_SYUBETU <> " & 1 & " AND")
            ' Nomi keeps only customers whose TOKSK_SYUBETU is 1. Ari matches neither branch and
            ' adds nothing.
            ElseIf .Jisya = JisyaSyuturyoku.Nomi Then
                '自社商事分のみ出力する
                m_JokenSql.Append(" TK.TOKSK_SYUBETU = " & 1 & " AND")

            End If

        End With

        SubMakeJokenSql = 0

    End Function

    ''' <summary>
    ''' Computes the period bounds from m_Joken.YoteiTuki and the closing day in gunyKESSAN_MD. The
    ''' current period ends on the closing day of the chosen month, the two earlier periods end one
    ''' and two months back, and each later period starts the day after the previous end. An invalid
    ''' date throws inside the Try and yields -255.
    ''' </summary>
    Private Function FncSetKikanDay(ByRef PO_ErrMsg As String) As Integer

        Dim DateFr As Date
        Dim DateTo As Date

        FncSetKikanDay = -255

        Try
            PO_ErrMsg = ""

            '予定月の年月日を作成
            Dim s_Ymd As String = ""

            '回収予定月＋締め日　99であれば月末日に置き換える
            s_Ymd = m_Joken.YoteiTuki & gunyKESSAN_MD.Substring(2, 2)
            ' The day is the two characters at zero-based positions 2 and 3 of gunyKESSAN_MD.
            ' Example: YoteiTuki "202403" with day "20" gives "20240320" as the current period
            ' end.
            m_KikanToArr(KikanTuki.tou) = s_Ymd

            ' "99" is not a day the Date constructor below accepts, so the string first goes
            ' through Com06_99toDD. The constructor then reads the year, month and day from fixed
            ' positions 0, 4 and 6.
            If gunyKESSAN_MD.Substring(2, 2) = "99" Then
                m_KikanToArr(KikanTuki.tou) = Com06_99toDD(m_KikanToArr(KikanTuki.tou))
            End If


            '日付チェック
            DateTo = New Date(m_KikanToArr(KikanTuki.tou).Substring(0, 4), m_KikanToArr(KikanTuki.tou).Substring(4, 2), m_KikanToArr(KikanTuki.tou).Substring(6, 2))

            '取引期間
            m_KikanToArr(KikanTuki.mae2) = DateTo.AddMonths(-2).ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & gunyKESSAN_MD.Substring(2, 2)
            ' The earlier ends reuse the same closing day in the months before the current end.
            ' With the example, mae2 ends "20240120" and mae1 ends "20240220".
            m_KikanToArr(KikanTuki.mae1) = DateTo.AddMonths(-1).ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & gunyKESSAN_MD.Substring(2, 2)

            '99がセットされていたら28,29,30に置き換える
            If gunyKESSAN_MD.Substring(2, 2) = "99" Then
                ' The same conversion as for the current end, applied to the two earlier ends when
                ' the closing day is 99.
                m_KikanToArr(KikanTuki.mae2) = Com06_99toDD(m_KikanToArr(KikanTuki.mae2))
                m_KikanToArr(KikanTuki.mae1) = Com06_99toDD(m_KikanToArr(KikanTuki.mae1))
            End If

            DateFr = New Date(m_KikanToArr(KikanTuki.mae2).Substring(0, 4), m_KikanToArr(KikanTuki.mae2).Substring(4, 2), m_KikanToArr(KikanTuki.mae2).Substring(6, 2))
            ' Each start is the day after the previous period's end. With the example, mae1 starts
            ' "20240121", tou starts "20240221" and yoku starts "20240321". m_KikanFrArr(mae2) and
            ' m_KikanToArr(yoku) are not set here.
            m_KikanFrArr(KikanTuki.mae1) = DateFr.AddDays(1).ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)

            DateFr = New Date(m_KikanToArr(KikanTuki.mae1).Substring(0, 4), m_KikanToArr(KikanTuki.mae1).Substring(4, 2), m_KikanToArr(KikanTuki.mae1).Substring(6, 2))
            m_KikanFrArr(KikanTuki.tou) = DateFr.AddDays(1).ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)

            DateFr = New Date(m_KikanToArr(KikanTuki.tou).Substring(0, 4), m_KikanToArr(KikanTuki.tou).Substring(4, 2), m_KikanToArr(KikanTuki.tou).Substring(6, 2))
            m_KikanFrArr(KikanTuki.yoku) = DateFr.AddDays(1).ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)

            FncSetKikanDay = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString() & vbCrLf & sf.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' Inserts one work row for each M63_SEQSK_ZAN row matched to an M32_TOKSK customer of this
    ''' company that passes m_JokenSql. Each row carries the starting balance date and amount that
    ''' all later amount steps build on. The group columns depend on the layout, and the amount
    ''' columns are not listed here; later UPDATE steps set them.
    ''' </summary>
    Private Function FncMakeWk1_1(ByRef PO_ErrMsg As String) As Integer
        Dim sql As New System.Text.StringBuilder
        Dim i_Ret As Integer

        FncMakeWk1_1 = -255

        Try
            PO_ErrMsg = ""

            '文字列
            sql.Length = 0
            sql.AppendLine("INSERT INTO WLU21_KAISYU_ITIRAN_1 (")
            sql.AppendLine(" TANID, ")
            sql.AppendLine(" KAISYA_CD, ")
            sql.AppendLine(" SEQSK_CD, ")
            sql.AppendLine(" SEQSK_RM, ")
            sql.AppendLine(" SEQSK_KM, ")
            sql.AppendLine(" GROUP_CD, ")
            sql.AppendLine(" GROUP_RM, ")
            sql.AppendLine(" SIYO_KBN, ")
            sql.AppendLine(" ST_SEZN_YMD, ")
            sql.AppendLine(" ST_SEZN_KIN, ")
            sql.AppendLine(" TRK_YMD, ")
            sql.AppendLine(" MNT_YMD, ")
            sql.AppendLine(" INPMAN ")
            sql.AppendLine(") ")
            sql.AppendLine(" SELECT ")
            ' The terminal and company keys tag every inserted row, and every later statement
            ' filters on them.
            sql.AppendLine(" '" & gstrTanmatu & "', ")
            sql.AppendLine(" '" & gstrKaiCd & "', ")
            sql.AppendLine(" ZN.SEQSK_CD, ")
            sql.AppendLine(" TK.TOKSK_RM, ")
            sql.AppendLine(" TK.TOKSK_KM, ")

            ' Tanto layouts group by the customer's EIG_TNT_CD and use TAN_RM from M29_TANTO as
            ' the group name. Other layouts store empty strings in both columns.
            Select Case m_Joken.Tyohyo

                '担当者
                Case TyohyoSyu.Tanto, TyohyoSyu.TantoKm
                    sql.AppendLine(" TK.EIG_TNT_CD, ")
                    sql.AppendLine(" TN.TAN_RM, ")
                Case Else
                    sql.AppendLine(" '', ")
                    sql.AppendLine(" '', ")
            End Select

            sql.AppendLine(" TK.SIYO_KBN, ")
            sql.AppendLine(" ZN.ST_SEZN_YMD, ")
            sql.AppendLine(" ZN.ST_SEZN_KIN, ")
            ' Both timestamps come from gcnnMain.GetSvrTime(False) and are embedded as quoted
            ' text.
            sql.AppendLine(" '" & gcnnMain.GetSvrTime(False) & "' , ")
            sql.AppendLine(" '" & gcnnMain.GetSvrTime(False) & "' , ")
            sql.AppendLine(" '" & gstrInpMan & "' ")
            sql.AppendLine("FROM")
            sql.AppendLine(" M32_TOKSK AS TK ")
            sql.AppendLine(" INNER JOIN M63_SEQSK_ZAN AS ZN ON ")
            sql.AppendLine(" ZN.SEQSK_CD = TK.TOKSK_CD AND ")
            sql.AppendLine(" ZN.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' This is an inner join, so in Tanto layouts a customer whose EIG_TNT_CD has no
            ' M29_TANTO row for this company is not inserted.
            If m_Joken.Tyohyo = TyohyoSyu.Tanto Or m_Joken.Tyohyo = TyohyoSyu.TantoKm Then
                sql.AppendLine(" INNER JOIN M29_TANTO TN ON ")
                sql.AppendLine("  TN.TAN_CD = TK.EIG_TNT_CD AND ")
                sql.AppendLine("  TN.KAISYA_CD = '" & gstrKaiCd & "' ")
            End If

            sql.AppendLine("WHERE")
            ' The fragment's trailing AND is closed by the company condition on the next line.
            sql.AppendLine(m_JokenSql.ToString)
            sql.AppendLine(" TK.KAISYA_CD = '" & gstrKaiCd & "' ")

            i_Ret = 0
            If gcnnMain.RunSql(sql.ToString, i_Ret) < 0 Then
                PO_ErrMsg = "1次ワークの更新に失敗しました。(請求先一覧)"
                Exit Try
            End If

            FncMakeWk1_1 = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString() & vbCrLf & sf.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' Sets JISSEKI_YOUKAISYU, the amount to collect in the current period: starting balance plus
    ''' collections scheduled through the current period end, minus payments dated before the
    ''' current period start. Both sums include only records whose SIME_YMD is later than the row's
    ''' ST_SEZN_YMD.
    ''' </summary>
    Private Function FncMakeWk1_3(ByRef PO_ErrMsg As String) As Integer
        Dim sql As New System.Text.StringBuilder
        Dim i_Ret As Integer

        FncMakeWk1_3 = -255

        Try
            PO_ErrMsg = ""

            Dim s_Fr As String = m_KikanFrArr(KikanTuki.tou)
            Dim s_To As String = Com06_DDto99(m_KikanToArr(KikanTuki.tou))

            sql.Length = 0
            sql.AppendLine("UPDATE WLU21_KAISYU_ITIRAN_1 SET ")
            ' Example: ST_SEZN_KIN 100,000, scheduled 300,000 and earlier payments 250,000 give
            ' 150,000. LEFT JOIN with IsNull counts a missing sum as 0, so a customer with no
            ' records keeps just its starting balance.
            sql.AppendLine(" JISSEKI_YOUKAISYU = W.ST_SEZN_KIN + (IsNull(YOT.KIN, 0) - IsNull(NYK.KIN, 0)) ")
            sql.AppendLine("FROM ")

            sql.AppendLine(" WLU21_KAISYU_ITIRAN_1 AS W ")
            sql.AppendLine(" LEFT JOIN (")
            sql.AppendLine(" SELECT ")
            sql.AppendLine("  W1.SEQSK_CD, ")
            sql.AppendLine("  SUM(YOT.KAISYU_KIN) AS KIN ")
            sql.AppendLine(" FROM ")
            sql.AppendLine(" WLU21_KAISYU_ITIRAN_1 AS W1 ")
            sql.AppendLine(" INNER JOIN R13_KAISYU_YOTEI AS YOT ON ")
            sql.AppendLine("  YOT.SIME_YMD > W1.ST_SEZN_YMD AND ")
            ' s_To is the current period end after Com06_DDto99. s_Fr, used in the payment
            ' subquery, is the current period start.
            sql.AppendLine("  YOT.KAISYU_YMD <= '" & s_To & "' AND ")
            sql.AppendLine("  YOT.SEQSK_CD = W1.SEQSK_CD AND YOT.KAISYA_CD = '" & gstrKaiCd & "' ")
            sql.AppendLine(" WHERE ")
            sql.AppendLine("  W1.TANID = '" & gstrTanmatu & "' AND W1.KAISYA_CD = '" & gstrKaiCd & "' ")
            sql.AppendLine(" GROUP BY W1.SEQSK_CD ")
            sql.AppendLine(" ) AS YOT ON ")
            sql.AppendLine(" YOT.SEQSK_CD = W.SEQSK_CD ")

            sql.AppendLine(" LEFT JOIN (")
            sql.AppendLine(" SELECT ")
            sql.AppendLine("  W1.SEQSK_CD, ")
            sql.AppendLine("  (SUM(BD.KIN)) AS KIN ")
            sql.AppendLine(" FROM ")
            sql.AppendLine(" WLU21_KAISYU_ITIRAN_1 AS W1 ")
            sql.AppendLine(" INNER JOIN D71_NYUKN_HD AS HD ON ")
            sql.AppendLine("  HD.SIME_YMD > W1.ST_SEZN_YMD AND ")
            sql.AppendLine("  HD.DEN_YMD < '" & s_Fr & "' AND ")
            sql.AppendLine("  HD.SEQSK_CD = W1.SEQSK_CD AND HD.KAISYA_CD = '" & gstrKaiCd & "' ")
            sql.AppendLine(" INNER JOIN D72_NYUKN_BD AS BD ON ")
            ' Payment detail lines with DENKU_CD '689' are left out of every payment sum in this
            ' module.
            sql.AppendLine("  BD.DENKU_CD <> '689' AND ")
            sql.AppendLine("  BD.DATA_NO = HD.DATA_NO AND BD.KAISYA_CD = '" & gstrKaiCd & "' ")
            sql.AppendLine(" WHERE ")
            sql.AppendLine("  W1.TANID = '" & gstrTanmatu & "' AND W1.KAISYA_CD = '" & gstrKaiCd & "' ")
            sql.AppendLine(" GROUP BY W1.SEQSK_CD ")
            sql.AppendLine(" ) AS NYK ON ")
            sql.AppendLine(" NYK.SEQSK_CD = W.SEQSK_CD ")
            sql.AppendLine("WHERE ")
            sql.AppendLine(" W.TANID = '" & gstrTanmatu & "' AND W.KAISYA_CD = '" & gstrKaiCd & "'")

            i_Ret = 0
            ' Any nonzero RunSql result counts as failure here, unlike the "< 0" check in
            ' FncMakeWk1_1.
            If gcnnMain.RunSql(sql.ToString, i_Ret) <> 0 Then
                PO_ErrMsg = "1次ワークの更新に失敗しました。(回収予定額)"
                Exit Try
            End If

            FncMakeWk1_3 = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString() & vbCrLf & sf.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' Sets JISSEKI_NYUKN to the payments dated within the current period, both ends included,
    ''' using the same SIME_YMD and DENKU_CD rules as the other payment sums. With the example
    ''' dates, this covers 20240221 through 20240320.
    ''' </summary>
    Private Function FncMakeWk1_4(ByRef PO_ErrMsg As String) As Integer
        Dim sql As New System.Text.StringBuilder
        Dim i_Ret As Integer

        FncMakeWk1_4 = -255

        Try
            PO_ErrMsg = ""

            Dim s_Fr As String = m_KikanFrArr(KikanTuki.tou)
            Dim s_To As String = m_KikanToArr(KikanTuki.tou)

            '当月回収額データの更新
            sql.Length = 0
            sql.AppendLine("UPDATE WLU21_KAISYU_ITIRAN_1 SET ")
            sql.AppendLine(" JISSEKI_NYUKN = A.KIN ")
            sql.AppendLine("FROM ")

            sql.AppendLine(" WLU21_KAISYU_ITIRAN_1 AS W ")
            ' Because this is an INNER JOIN, customers with no payments in the period are not
            ' updated and keep whatever the insert left in the column.
            sql.AppendLine(" INNER JOIN (")
            sql.AppendLine(" SELECT ")
            sql.AppendLine("  W1.SEQSK_CD, ")
            sql.AppendLine("  (SUM(BD.KIN)) AS KIN ")
            sql.AppendLine(" FROM ")
            sql.AppendLine("  WLU21_KAISYU_ITIRAN_1 AS W1 ")
            sql.AppendLine("  INNER JOIN D71_NYUKN_HD AS HD ON ")
            sql.AppendLine("  HD.SIME_YMD > W1.ST_SEZN_YMD AND ")
            ' Uses the raw period end from FncSetKikanDay, not the Com06_DDto99 form that the
            ' scheduled-collection queries use.
            sql.AppendLine("  (HD.DEN_YMD BETWEEN '" & s_Fr & "' AND '" & s_To & "') AND ")
            sql.AppendLine("  HD.SEQSK_CD = W1.SEQSK_CD AND HD.KAISYA_CD = '" & gstrKaiCd & "' ")
            sql.AppendLine("  INNER JOIN D72_NYUKN_BD AS BD ON ")
            sql.AppendLine("  BD.DENKU_CD <> '689' AND ")
            sql.AppendLine("  BD.DATA_NO = HD.DATA_NO AND BD.KAISYA_CD = '" & gstrKaiCd & "' ")
            sql.AppendLine(" WHERE")
            sql.AppendLine("  W1.TANID = '" & gstrTanmatu & "' AND W1.KAISYA_CD = '" & gstrKaiCd & "' ")
            sql.AppendLine(" GROUP BY W1.SEQSK_CD ")
            sql.AppendLine(" ) AS A ON")

            sql.AppendLine(" A.SEQSK_CD = W.SEQSK_CD AND ")
            sql.AppendLine(" W.TANID = '" & gstrTanmatu & "' AND W.KAISYA_CD = '" & gstrKaiCd & "'")

            i_Ret = 0
            If gcnnMain.RunSql(sql.ToString, i_Ret) <> 0 Then

                PO_ErrMsg = "1次ワークの更新に失敗しました。(当月回収額)"
                Exit Try
            End If

            FncMakeWk1_4 = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString() & vbCrLf & sf.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' Computes stagnant amounts per period in two passes. The first loop stores cumulative
    ''' scheduled collections through each period end in KAISYU_ZENZENGETU_MADE, KAISYU_ZENGETU_MADE
    ''' and KAISYU_TOUGETU_MADE. The second loop turns each into a cumulative outstanding balance,
    ''' floored at 0, then subtracts the earlier slices so each TAIRYU column holds only its own
    ''' period.
    ''' </summary>
    Private Function FncMakeWk1_5(ByRef PO_ErrMsg As String) As Integer
        Dim sql As New System.Text.StringBuilder

        Dim i_Ret As Integer

        FncMakeWk1_5 = -255

        Try
            PO_ErrMsg = ""

            '回収予定額データの更新
            Dim s_To As String = ""

            ' i runs over KikanTuki.mae2, mae1 and tou as plain integers.
            For i As Integer = 0 To 2

                s_To = Com06_DDto99(m_KikanToArr(i))

                sql.Length = 0
                sql.AppendLine("UPDATE WLU21_KAISYU_ITIRAN_1 SET ")

                'KAISYU_ZENZENGETU_MADE、KAISYU_ZENGETU_MADE、KAISYU_TOUGETU_MADEに前々月迄回収予定額、前月迄回収予定額、当月迄回収予定額を更新
                Select Case i
                    Case 0
                        sql.AppendLine(" KAISYU_ZENZENGETU_MADE = IsNull(URI.KIN, 0) ")
                    Case 1
                        sql.AppendLine(" KAISYU_ZENGETU_MADE = IsNull(URI.KIN, 0) ")
                    Case 2
                        sql.AppendLine(" KAISYU_TOUGETU_MADE = IsNull(URI.KIN, 0) ")

                End Select

                sql.AppendLine("FROM ")

                sql.AppendLine(" WLU21_KAISYU_ITIRAN_1 AS W ")
                sql.AppendLine(" LEFT JOIN (")
                sql.AppendLine(" SELECT ")
                sql.AppendLine("  W1.SEQSK_CD, ")
                sql.AppendLine("  SUM(YOT.KAISYU_KIN) AS KIN ")
                sql.AppendLine(" FROM ")
                sql.AppendLine(" WLU21_KAISYU_ITIRAN_1 AS W1 ")
                sql.AppendLine(" INNER JOIN R13_KAISYU_YOTEI AS YOT ON ")
                sql.AppendLine("  YOT.SIME_YMD > W1.ST_SEZN_YMD AND ")
                sql.AppendLine("  YOT.KAISYU_YMD <= '" & s_To & "' AND ")
                sql.AppendLine("  YOT.SEQSK_CD = W1.SEQSK_CD AND YOT.KAISYA_CD = '" & gstrKaiCd & "' ")
                sql.AppendLine(" WHERE ")
                sql.AppendLine("  W1.TANID = '" & gstrTanmatu & "' AND W1.KAISYA_CD = '" & gstrKaiCd & "' ")
                sql.AppendLine(" GROUP BY W1.SEQSK_CD ")
                sql.AppendLine(" ) AS URI ON ")
                sql.AppendLine(" URI.SEQSK_CD = W.SEQSK_CD ")

                sql.AppendLine("WHERE ")
                sql.AppendLine(" W.TANID = '" & gstrTanmatu & "' AND W.KAISYA_CD = '" & gstrKaiCd & "'")

                i_Ret = 0
                If gcnnMain.RunSql(sql.ToString, i_Ret) <> 0 Then
                    Select Case i
                        Case 0
                            PO_ErrMsg = "1次ワークの更新に失敗しました。(前々月迄回収予定額)"
                        Case 1
                            PO_ErrMsg = "1次ワークの更新に失敗しました。(前月迄回収予定額)"
                        Case 2
                            PO_ErrMsg = "1次ワークの更新に失敗しました。(当月迄回収予定額)"
                    End Select
                    Exit Try
                End If

            Next

            '滞留額データの更新
            Dim s_Taiyuu As String = ""
            Dim s_Kaisyu As String = ""

            For i As Integer = 0 To 2

                s_To = Com06_DDto99(m_KikanToArr(i))

                'TAIRYU_ZENZENGETU、TAIRYU_ZENGETU、TAIRYU_TOUGETUに滞留額（前前月、前月、当月）を更新
                Select Case i
                    Case 0
                        s_Taiyuu = "TAIRYU_ZENZENGETU"
                        s_Kaisyu = "KAISYU_ZENZENGETU_MADE"
                    Case 1
                        s_Taiyuu = "TAIRYU_ZENGETU"
                        s_Kaisyu = "KAISYU_ZENGETU_MADE"
                    Case 2
                        s_Taiyuu = "TAIRYU_TOUGETU"
                        s_Kaisyu = "KAISYU_TOUGETU_MADE"
                End Select

                sql.Length = 0
                sql.AppendLine("UPDATE WLU21_KAISYU_ITIRAN_1 SET ")
                ' Cumulative balance = ST_SEZN_KIN + scheduled through this end − all payments
                ' after ST_SEZN_YMD. The payment subquery has no DEN_YMD limit, and negative
                ' results become 0.
                sql.AppendLine(s_Taiyuu & " = (CASE WHEN (W.ST_SEZN_KIN + " & s_Kaisyu & " - IsNull(NYK.KIN, 0)) < 0  THEN 0 ELSE (W.ST_SEZN_KIN + " & s_Kaisyu & " - IsNull(NYK.KIN, 0)) END)  ")

                sql.AppendLine("FROM ")
                sql.AppendLine(" WLU21_KAISYU_ITIRAN_1 AS W ")

                sql.AppendLine(" LEFT JOIN (")
                sql.AppendLine(" SELECT ")
                sql.AppendLine("  HD.SEQSK_CD, ")
                sql.AppendLine("  (SUM(BD.KIN)) AS KIN ")
                sql.AppendLine(" FROM ")
                sql.AppendLine(" WLU21_KAISYU_ITIRAN_1 AS W1 ")
                sql.AppendLine(" INNER JOIN D71_NYUKN_HD AS HD ON ")
                sql.AppendLine("  HD.SIME_YMD > W1.ST_SEZN_YMD AND ")

                sql.AppendLine("  HD.SEQSK_CD = W1.SEQSK_CD AND HD.KAISYA_CD = '" & gstrKaiCd & "' ")
                sql.AppendLine(" INNER JOIN D72_NYUKN_BD AS BD ON ")
                sql.AppendLine("  BD.DENKU_CD <> '689' AND ")
                sql.AppendLine("  BD.DATA_NO = HD.DATA_NO AND BD.KAISYA_CD = '" & gstrKaiCd & "' ")
                sql.AppendLine(" WHERE ")
                sql.AppendLine("  W1.TANID = '" & gstrTanmatu & "' AND W1.KAISYA_CD = '" & gstrKaiCd & "' ")
                sql.AppendLine(" GROUP BY HD.SEQSK_CD ")
                sql.AppendLine(" ) AS NYK ON ")
                sql.AppendLine(" NYK.SEQSK_CD = W.SEQSK_CD ")

                sql.AppendLine("WHERE ")
                sql.AppendLine(" W.TANID = '" & gstrTanmatu & "' AND W.KAISYA_CD = '" & gstrKaiCd & "'")

                i_Ret = 0
                If gcnnMain.RunSql(sql.ToString, i_Ret) <> 0 Then
                    Select Case i
                        Case 0
                            PO_ErrMsg = "1次ワークの更新に失敗しました。(滞留額　前々月)"
                        Case 1
                            PO_ErrMsg = "1次ワークの更新に失敗しました。(滞留額　前月)"
                        Case 2
                            PO_ErrMsg = "1次ワークの更新に失敗しました。(滞留額　当月)"
                    End Select
                    Exit Try
                End If

                ' This must run right after the cumulative update for the same i. At i = 2,
                ' TAIRYU_ZENGETU already holds its slice from i = 1, so the subtraction yields
                ' cumulative current minus cumulative previous. Example: start 0, scheduled 100,
                ' 250 and 400, and payments 180 give cumulative 0, 70 and 220, then slices 0, 70
                ' and 150.
                If i <> 0 Then
                    'i = 1なら前月分、i=2なら当月分から前月迄の滞留額を減じる

                    sql.Length = 0

                    sql.AppendLine("UPDATE WLU21_KAISYU_ITIRAN_1 SET ")

                    Select Case i

                        Case 1
                            sql.AppendLine(" TAIRYU_ZENGETU = (TAIRYU_ZENGETU - TAIRYU_ZENZENGETU) ")

                        Case 2
                            sql.AppendLine(" TAIRYU_TOUGETU = (TAIRYU_TOUGETU - TAIRYU_ZENGETU - TAIRYU_ZENZENGETU)")

                    End Select

                    sql.AppendLine("WHERE ")
                    sql.AppendLine(" TANID = '" & gstrTanmatu & "' AND KAISYA_CD = '" & gstrKaiCd & "'")

                    i_Ret = 0
                    If gcnnMain.RunSql(sql.ToString, i_Ret) <> 0 Then
                        Select Case i
                            Case 1
                                PO_ErrMsg = "1次ワークの更新に失敗しました。(滞留額前月分のみ算出)"
                            Case 2
                                PO_ErrMsg = "1次ワークの更新に失敗しました。(滞留額当月分のみ算出)"
                        End Select
                        Exit Try
                    End If

                End If

            Next

            FncMakeWk1_5 = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString() & vbCrLf & sf.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' Sets the three scheduled-collection columns. YOTEI_ZENGETU is the balance still open at the
    ''' previous period end, YOTEI_TOUGETU is the collections scheduled within the current period,
    ''' and YOTEI_YOKUGETU is those scheduled from the next period start onward.
    ''' </summary>
    Private Function FncMakeWk1_6(ByRef PO_ErrMsg As String) As Integer
        Dim sql As New System.Text.StringBuilder

        Dim i_Ret As Integer

        FncMakeWk1_6 = -255

        Try
            PO_ErrMsg = ""

            Dim s_Fr As String = ""
            Dim s_To As String = ""

            '回収予定データの更新
            For i As Integer = 0 To 2
                ' An empty s_Fr or s_To drops that bound from the date filter, so i = 0 has no
                ' lower limit and i = 2 has no upper limit.
                Select Case i

                    Case 0
                        s_Fr = ""
                        s_To = Com06_DDto99(m_KikanToArr(1))
                    Case 1
                        s_Fr = m_KikanFrArr(2)
                        s_To = Com06_DDto99(m_KikanToArr(2))
                    Case 2
                        s_Fr = m_KikanFrArr(3)
                        s_To = ""
                End Select

                sql.Length = 0
                sql.AppendLine("UPDATE WLU21_KAISYU_ITIRAN_1 SET ")

                Select Case i

                    Case 0 '前月以前
                        ' Example: ST_SEZN_KIN 50,000, scheduled through the previous end 400,000
                        ' and payments through that end 380,000 give 70,000.
                        sql.AppendLine(" YOTEI_ZENGETU = (W.ST_SEZN_KIN + (IsNull(URI.KIN, 0) - IsNull(NYK.KIN, 0))) ")

                    Case 1 '当月予定
                        sql.AppendLine(" YOTEI_TOUGETU = (IsNull(URI.KIN, 0)) ")

                    Case 2 '翌月予定
                        sql.AppendLine(" YOTEI_YOKUGETU = (IsNull(URI.KIN, 0)) ")

                End Select

                sql.AppendLine("FROM ")

                sql.AppendLine(" WLU21_KAISYU_ITIRAN_1 AS W ")
                sql.AppendLine(" LEFT JOIN (")
                sql.AppendLine(" SELECT ")
                sql.AppendLine("  W1.SEQSK_CD, ")
                sql.AppendLine("  SUM(YOT.KAISYU_KIN) AS KIN ")
                sql.AppendLine(" FROM ")
                sql.AppendLine(" WLU21_KAISYU_ITIRAN_1 AS W1 ")
                sql.AppendLine(" INNER JOIN R13_KAISYU_YOTEI AS YOT ON ")

                sql.AppendLine("  YOT.SIME_YMD > W1.ST_SEZN_YMD AND ")
                If s_Fr <> "" Then
                    sql.AppendLine("  YOT.KAISYU_YMD >= '" & s_Fr & "' AND ")
                End If
                If s_To <> "" Then
                    sql.AppendLine("  YOT.KAISYU_YMD <= '" & s_To & "' AND ")
                End If

                sql.AppendLine("  YOT.SEQSK_CD = W1.SEQSK_CD AND YOT.KAISYA_CD = '" & gstrKaiCd & "' ")
                sql.AppendLine(" WHERE ")
                sql.AppendLine("  W1.TANID = '" & gstrTanmatu & "' AND W1.KAISYA_CD = '" & gstrKaiCd & "' ")
                sql.AppendLine(" GROUP BY W1.SEQSK_CD ")
                sql.AppendLine(" ) AS URI ON ")
                sql.AppendLine(" URI.SEQSK_CD = W.SEQSK_CD ")

                '前月以前の時だけ入金を加味
                If i = 0 Then

                    ' Payments are joined only for i = 0, because only that SET expression reads
                    ' NYK. They are limited to DEN_YMD up to the same converted previous-period
                    ' end.
                    sql.AppendLine(" LEFT JOIN (")
                    sql.AppendLine(" SELECT ")
                    sql.AppendLine("  W1.SEQSK_CD, ")
                    sql.AppendLine("  (SUM(BD.KIN)) AS KIN ")
                    sql.AppendLine(" FROM ")
                    sql.AppendLine(" WLU21_KAISYU_ITIRAN_1 AS W1 ")
                    sql.AppendLine(" INNER JOIN D71_NYUKN_HD AS HD ON ")
                    sql.AppendLine("  HD.SIME_YMD > W1.ST_SEZN_YMD AND ")
                    sql.AppendLine("  HD.DEN_YMD <= '" & s_To & "' AND ")
                    sql.AppendLine("  HD.SEQSK_CD = W1.SEQSK_CD AND HD.KAISYA_CD = '" & gstrKaiCd & "' ")
                    sql.AppendLine(" INNER JOIN D72_NYUKN_BD AS BD ON ")
                    sql.AppendLine("  BD.DENKU_CD <> '689' AND ")
                    sql.AppendLine("  BD.DATA_NO = HD.DATA_NO AND BD.KAISYA_CD = '" & gstrKaiCd & "' ")
                    sql.AppendLine(" WHERE ")
                    sql.AppendLine("  W1.TANID = '" & gstrTanmatu & "' AND W1.KAISYA_CD = '" & gstrKaiCd & "' ")
                    sql.AppendLine(" GROUP BY W1.SEQSK_CD ")
                    sql.AppendLine(" ) AS NYK ON ")
                    sql.AppendLine(" NYK.SEQSK_CD = W.SEQSK_CD ")

                End If

                sql.AppendLine("WHERE ")

                sql.AppendLine(" W.TANID = '" & gstrTanmatu & "' AND W.KAISYA_CD = '" & gstrKaiCd & "'")

                i_Ret = 0
                If gcnnMain.RunSql(sql.ToString, i_Ret) <> 0 Then

                    Select Case i
                        Case 0
                            PO_ErrMsg = "1次ワークの更新に失敗しました。(回収予定　前月以前)"
                        Case 1
                            PO_ErrMsg = "1次ワークの更新に失敗しました。(回収予定　当月予定)"
                        Case 2
                            PO_ErrMsg = "1次ワークの更新に失敗しました。(回収予定　翌月以降)"
                    End Select

                    Exit Try
                End If

            Next

            FncMakeWk1_6 = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString() & vbCrLf & sf.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' Deletes work rows according to the Jogai flags. Each set flag runs its own DELETE, so
    ''' several can apply in one run, and a failure stops at that statement.
    ''' </summary>
    Private Function FncMakeWk1_7(ByRef PO_ErrMsg As String) As Integer
        Dim sql As New System.Text.StringBuilder
        Dim i_Ret As Integer

        FncMakeWk1_7 = -255

        Try
            PO_ErrMsg = ""

            If m_Joken.Jogai_YouKaisyu0 = True Then
                sql.Length = 0
                sql.AppendLine("DELETE FROM WLU21_KAISYU_ITIRAN_1 ")
                sql.AppendLine("WHERE ")
                sql.AppendLine(" JISSEKI_YOUKAISYU = 0 AND ")
                sql.AppendLine(" TANID = '" & gstrTanmatu & "' AND KAISYA_CD = '" & gstrKaiCd & "'")
                i_Ret = 0
                If gcnnMain.RunSql(sql.ToString, i_Ret) <> 0 Then
                    PO_ErrMsg = "ワークの削除に失敗しました。(要回収額０円除外)"
                    Exit Try
                End If
            End If

            If m_Joken.Jogai_Kaisyu0 = True Then
                sql.Length = 0
                sql.AppendLine("DELETE FROM WLU21_KAISYU_ITIRAN_1 ")
                sql.AppendLine("WHERE ")
                sql.AppendLine(" JISSEKI_NYUKN = 0 AND ")
                sql.AppendLine(" TANID = '" & gstrTanmatu & "' AND KAISYA_CD = '" & gstrKaiCd & "'")
                i_Ret = 0
                If gcnnMain.RunSql(sql.ToString, i_Ret) <> 0 Then
                    PO_ErrMsg = "ワークの削除に失敗しました。(回収額０円除外)"
                    Exit Try
                End If
            End If

            ' Removes rows where all eight amount columns are 0, whatever SIYO_KBN holds.
            If m_Joken.Jogai_All0 = True Then
                sql.Length = 0
                sql.AppendLine("DELETE FROM WLU21_KAISYU_ITIRAN_1 ")
                sql.AppendLine("WHERE ")
                sql.AppendLine(" JISSEKI_YOUKAISYU = 0 AND ")
                sql.AppendLine(" JISSEKI_NYUKN = 0 AND ")
                sql.AppendLine(" TAIRYU_ZENZENGETU = 0 AND ")
                sql.AppendLine(" TAIRYU_ZENGETU = 0 AND ")
                sql.AppendLine(" TAIRYU_TOUGETU = 0 AND ")
                sql.AppendLine(" YOTEI_ZENGETU = 0 AND ")
                sql.AppendLine(" YOTEI_TOUGETU = 0 AND ")
                sql.AppendLine(" YOTEI_YOKUGETU = 0 AND ")
                sql.AppendLine(" TANID = '" & gstrTanmatu & "' AND KAISYA_CD = '" & gstrKaiCd & "'")
                i_Ret = 0
                If gcnnMain.RunSql(sql.ToString, i_Ret) <> 0 Then
                    PO_ErrMsg = "ワークの削除に失敗しました。(全て０除外)"
                    Exit Try
                End If
            End If


            If m_Joken.Jogai_100per = True Then
                sql.Length = 0
                sql.AppendLine("DELETE FROM WLU21_KAISYU_ITIRAN_1 ")
                sql.AppendLine("WHERE ")
                ' Rows where both amounts are 0 also match this equality and are removed.
                sql.AppendLine(" JISSEKI_YOUKAISYU = JISSEKI_NYUKN AND ")
                sql.AppendLine(" TANID = '" & gstrTanmatu & "' AND KAISYA_CD = '" & gstrKaiCd & "'")
                i_Ret = 0
                If gcnnMain.RunSql(sql.ToString, i_Ret) <> 0 Then
                    PO_ErrMsg = "ワークの削除に失敗しました。(回収率100％除外)"
                    Exit Try
                End If
            End If

            ' When none of the first three flags is set, rows with SIYO_KBN 0 and all eight amount
            ' columns at 0 are removed. Jogai_100per does not affect this check.
            If m_Joken.Jogai_YouKaisyu0 = False And m_Joken.Jogai_Kaisyu0 = False And m_Joken.Jogai_All0 = False Then
                sql.Length = 0
                sql.AppendLine("DELETE FROM WLU21_KAISYU_ITIRAN_1 ")
                sql.AppendLine("WHERE ")
                sql.AppendLine(" SIYO_KBN = 0 AND ")
                sql.AppendLine(" JISSEKI_YOUKAISYU = 0 AND ")
                sql.AppendLine(" JISSEKI_NYUKN = 0 AND ")
                sql.AppendLine(" TAIRYU_ZENZENGETU = 0 AND ")
                sql.AppendLine(" TAIRYU_ZENGETU = 0 AND ")
                sql.AppendLine(" TAIRYU_TOUGETU = 0 AND ")
                sql.AppendLine(" YOTEI_ZENGETU = 0 AND ")
                sql.AppendLine(" YOTEI_TOUGETU = 0 AND ")
                sql.AppendLine(" YOTEI_YOKUGETU = 0 AND ")
                sql.AppendLine(" TANID = '" & gstrTanmatu & "' AND KAISYA_CD = '" & gstrKaiCd & "'")
                i_Ret = 0
                If gcnnMain.RunSql(sql.ToString, i_Ret) <> 0 Then
                    PO_ErrMsg = "ワークの削除に失敗しました。(全て０除外)"
                    Exit Try
                End If
            End If

            FncMakeWk1_7 = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString() & vbCrLf & sf.GetMethod.Name
        End Try

    End Function


End Module
