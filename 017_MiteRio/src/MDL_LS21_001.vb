''' <summary>
''' Builds a per-supplier payment status list for the current terminal and company in the work table
''' WLS21_SIHA_ITIRAN_1, then reads it back with subtotal rows. FncMakeWkTbl runs first.
''' SubMakeJokenSql turns m_Joken into a WHERE fragment in m_JokenSql, and FncSetKikanDay fills the
''' period date arrays. The terminal's old work rows are then deleted, and FncMakeWk1_1 and
''' FncMakeWk1_3 to FncMakeWk1_7 insert, update and prune rows in a fixed order, because each later
''' step reads columns written by an earlier one. GetData then unions the detail rows with group and
''' company totals and fills in the rate text for each row. The Integer functions return 0 on
''' success and -255 on failure with the reason in PO_ErrMsg, and every statement filters or stamps
''' the work rows by gstrTanmatu and gstrKaiCd.
''' </summary>
Module MDL_LS21_001
    ''' <summary>
    ''' Shared WHERE fragment rebuilt by SubMakeJokenSql and spliced into FncMakeWk1_1. Every clause
    ''' it holds ends with AND, so whatever follows it in a statement must supply the final
    ''' condition.
    ''' </summary>
    Public m_JokenSql As New Text.StringBuilder
    ''' <summary>
    ''' Period start dates as yyyyMMdd text, indexed by KikanTuki (Dim (3) gives elements 0 to 3).
    ''' FncSetKikanDay fills the mae1, tou and yoku entries, each being the day after the previous
    ''' period's end in m_KikanToArr.
    ''' </summary>
    Public m_KikanFrArr(3) As String
    ''' <summary>
    ''' Period end dates as yyyyMMdd text, indexed by KikanTuki. FncSetKikanDay fills mae2, mae1 and
    ''' tou, at two, one and zero months back from the chosen month.
    ''' </summary>
    Public m_KikanToArr(3) As String

    ''' <summary>
    ''' Report selection for one run. SubMakeJokenSql treats each empty string field as no filter.
    ''' Tyohyo picks the grouping and key column, Jisya picks the SIRSK_SYUBETU filter, and the
    ''' Jogai flags pick which work rows FncMakeWk1_7 deletes. YoteiTuki must be yyyyMM text,
    ''' because FncSetKikanDay appends a two-character day to it and parses the result as yyyyMMdd.
    ''' </summary>
    Public Structure Joken
        Dim Tyohyo As TyohyoSyu
        Dim YoteiTuki As String
        Dim SihskCdFr As String
        Dim SihskCdTo As String
        Dim SirTanCd As String
        Dim SirBnrCd1 As String
        Dim SirskKbn1 As String
        Dim SirskKbn2 As String
        Dim SirskKbn3 As String
        Dim SirskKbn4 As String
        Dim SirskKbn5 As String
        Dim SirJigyouCd As String
        Dim Jogai_YouKaisyu0 As Boolean
        Dim Jogai_Kaisyu0 As Boolean
        Dim Jogai_All0 As Boolean
        Dim Jogai_100per As Boolean   '20200717 add
        Dim Jisya As JisyaSyuturyoku
        'メンバー初期化
        Public Sub Initialize()
            ' Resets to the default report: code order, no range or category filters, all Jogai
            ' flags off and Jisya set to Nomi. A fresh selection therefore keeps only
            ' SIRSK_SYUBETU = 1 suppliers until it is changed.
            Me.Tyohyo = TyohyoSyu.Cd
            Me.YoteiTuki = ""
            Me.SihskCdFr = ""
            Me.SihskCdTo = ""
            Me.SirTanCd = ""
            Me.SirBnrCd1 = ""
            Me.SirskKbn1 = ""
            Me.SirskKbn2 = ""
            Me.SirskKbn3 = ""
            Me.SirskKbn4 = ""
            Me.SirskKbn5 = ""

            ' SirJigyouCd is preset to gstrInpJigyou only when gunyKNSK_INIT_JIGYOU is
            ' LoginJigyou. Otherwise it stays empty and SubMakeJokenSql adds no JIGYOU_CD clause.
            If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then
                Me.SirJigyouCd = gstrInpJigyou
            Else
                Me.SirJigyouCd = ""
            End If
            Me.Jogai_YouKaisyu0 = False
            Me.Jogai_Kaisyu0 = False
            Me.Jogai_All0 = False
            Me.Jogai_100per = False   '20200717 add
            Me.Jisya = JisyaSyuturyoku.Nomi
        End Sub
    End Structure

    '---< 帳票種類 >---
    Public Enum TyohyoSyu
        ''' <summary>
        ''' Cd and Km leave GROUP_CD and GROUP_RM empty and get no group total rows. Tanto and
        ''' TantoKm fill those columns from M29_TANTO in FncMakeWk1_1 and get one total per group in
        ''' GetData. Km and TantoKm output SIHSK_KM under the SIHSK_CD column.
        ''' </summary>
        Cd = 0
        Tanto = 1
        Km = 2
        TantoKm = 3
    End Enum

    '---<期間月>---
    Public Enum KikanTuki
        ''' <summary>
        ''' These values double as indexes into m_KikanFrArr and m_KikanToArr, and FncMakeWk1_5
        ''' loops ix from 0 to 2 over mae2, mae1 and tou by these numbers.
        ''' </summary>
        mae2 = 0
        mae1 = 1
        tou = 2
        yoku = 3
    End Enum

    '---<自社出力>---
    Public Enum JisyaSyuturyoku
        ''' <summary>
        ''' Ari adds no SIRSK_SYUBETU clause, Nasi excludes SIRSK_SYUBETU 1, and Nomi keeps only
        ''' SIRSK_SYUBETU 1.
        ''' </summary>
        Ari = 0
        Nasi = 1
        Nomi = 2
    End Enum

    '*********************************************************************
    '機能      : データの取込を行う
    '
    '返り値    : 0=正常終了, 0<異常終了
    '
    '機能説明  : 
    '
    '備考      : 
    '*********************************************************************
    Public Function GetData(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        ' Reads the work table built by FncMakeWkTbl, so that must have run first for this
        ' terminal and company. Returns 0 with PO_ds filled, or -255 with PO_ErrMsg set.
        Dim SQLtxt As New Text.StringBuilder
        Dim sRtn As Integer = -255
        Dim iCnt As Integer

        Try
            '初期処理
            PO_ErrMsg = ""

            SQLtxt.Length = 0
            ' The SELECTs joined by UNION are matched by position, so SubMakeSql_GetSihsk,
            ' SubMakeSql_GetGroupKei and SubMakeSql_GetKaisyaKei must keep the same column count
            ' and order. UNION also drops rows that are identical in every column.
            SQLtxt.AppendLine("SELECT * FROM (")
            SQLtxt.AppendLine(SubMakeSql_GetSihsk())
            SQLtxt.AppendLine("UNION ")
            ' Group total rows are added only for Tanto and TantoKm, because Cd and Km store empty
            ' group columns.
            If m_Joken.Tyohyo <> TyohyoSyu.Cd And m_Joken.Tyohyo <> TyohyoSyu.Km Then
                SQLtxt.AppendLine(SubMakeSql_GetGroupKei())
                SQLtxt.AppendLine("UNION ")
            End If
            SQLtxt.AppendLine(SubMakeSql_GetKaisyaKei())
            SQLtxt.AppendLine(") AS A ")
            ' Detail rows carry sort keys 0/0 and group totals carry 0/1, so within each GROUP_CD
            ' the suppliers come first and their total follows. The company total carries 10 in
            ' SORT_KEY1 and so comes last.
            SQLtxt.AppendLine(" ORDER BY SORT_KEY1, GROUP_CD, SORT_KEY2, SIHSK_CD ")

            'SQL実行
            If gcnnMain.ExecuteAdapter(SQLtxt.ToString, PO_ds, "") < 0 Then
                PO_ErrMsg = "支払状況一覧表データの読み込みに失敗しました"
                Exit Try
            End If
            ' iCnt is the number of total rows returned even with no detail rows. The company SUM
            ' without GROUP BY always returns one row, while the grouped totals return none for an
            ' empty table. An empty work table therefore yields one row and the rate pass is
            ' skipped. One supplier in Cd mode gives 2 rows (above 1), and in Tanto mode gives 3
            ' rows (above 2).
            If m_Joken.Tyohyo <> TyohyoSyu.Cd And m_Joken.Tyohyo <> TyohyoSyu.Km Then
                iCnt = 2
            Else
                iCnt = 1
            End If
            If PO_ds.Tables(0).Rows.Count > iCnt Then
                If SetOtherValue(PO_ds.Tables(0), PO_ErrMsg) < 0 Then Exit Try
            End If

            sRtn = 0

        Catch ex As Exception

            ' GetFrame(0) of a new StackTrace is the current method, so the message adds that
            ' method's type and name after the exception text. Each Catch in this module uses the
            ' same pattern.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name


        End Try

        Return sRtn

    End Function


    ''' <summary>
    ''' Produces the detail rows, one per work row, with sort keys 0/0. JISSEKI_RITU starts as empty
    ''' text for SetOtherValue to fill, and TAIRYU_KEI is the sum of the three TAIRYU columns,
    ''' computed in SQL.
    ''' </summary>
    Public Function SubMakeSql_GetSihsk() As String
        Dim SQLtxt As New Text.StringBuilder

        SQLtxt.Length = 0
        SQLtxt.AppendLine("SELECT ")
        SQLtxt.AppendLine("0 AS SORT_KEY1, ")
        SQLtxt.AppendLine("0 AS SORT_KEY2, ")
        SQLtxt.AppendLine("WK.GROUP_CD, ")
        SQLtxt.AppendLine("WK.GROUP_RM, ")
        ' In Km and TantoKm the SIHSK_KM value is output under the SIHSK_CD alias, so ORDER BY
        ' SIHSK_CD in GetData sorts by it instead of by the code.
        Select Case m_Joken.Tyohyo
            Case TyohyoSyu.Km, TyohyoSyu.TantoKm
                SQLtxt.AppendLine("WK.SIHSK_KM AS SIHSK_CD, ")
            Case Else
                SQLtxt.AppendLine("WK.SIHSK_CD, ")
        End Select
        ' A work row with an empty SIHSK_CD keeps its own SIHSK_RM. Otherwise the name comes from
        ' M42_SIRSK through the LEFT JOIN, and an unmatched code yields '' rather than NULL.
        SQLtxt.AppendLine(" (CASE WHEN WK.SIHSK_CD = '' THEN WK.SIHSK_RM ELSE ISNULL(SK.SIRSK_RM, '') END ) AS SIHSK_RM,")
        SQLtxt.AppendLine("WK.JISSEKI_YOUKAISYU, ")
        SQLtxt.AppendLine("WK.JISSEKI_NYUKN, ")
        SQLtxt.AppendLine("'' AS JISSEKI_RITU, ")
        SQLtxt.AppendLine("WK.TAIRYU_ZENZENGETU, ")
        SQLtxt.AppendLine("WK.TAIRYU_ZENGETU, ")
        SQLtxt.AppendLine("WK.TAIRYU_TOUGETU, ")
        SQLtxt.AppendLine("(WK.TAIRYU_ZENZENGETU + WK.TAIRYU_ZENGETU + WK.TAIRYU_TOUGETU) AS TAIRYU_KEI, ")
        SQLtxt.AppendLine("WK.YOTEI_ZENGETU, ")
        SQLtxt.AppendLine("WK.YOTEI_TOUGETU, ")
        SQLtxt.AppendLine("WK.YOTEI_YOKUGETU ")
        SQLtxt.AppendLine("FROM WLS21_SIHA_ITIRAN_1 AS WK ")
        SQLtxt.AppendLine(" LEFT JOIN M42_SIRSK AS SK ON ")
        SQLtxt.AppendLine(" SK.SIRSK_CD = WK.SIHSK_CD AND SK.KAISYA_CD = '" & gstrKaiCd & "' ")
        SQLtxt.AppendLine("WHERE ")
        SQLtxt.AppendLine(" WK.TANID = '" & gstrTanmatu & "' AND WK.KAISYA_CD = '" & gstrKaiCd & "' ")

        Return SQLtxt.ToString

    End Function

    ''' <summary>
    ''' Produces the group total rows, one per GROUP_CD and GROUP_RM pair, with sort keys 0/1 and an
    ''' empty SIHSK_CD. IsNull turns a NULL SUM into 0. SIHSK_RM is the group name placed between
    ''' fixed prefix and suffix text.
    ''' </summary>
    Public Function SubMakeSql_GetGroupKei() As String
        Dim SQLtxt As New Text.StringBuilder

        SQLtxt.Length = 0
        SQLtxt.AppendLine("SELECT ")
        SQLtxt.AppendLine("0 AS SORT_KEY1, ")
        SQLtxt.AppendLine("1 AS SORT_KEY2, ")
        SQLtxt.AppendLine("WK.GROUP_CD, ")
        SQLtxt.AppendLine("WK.GROUP_RM, ")
        SQLtxt.AppendLine("'' AS SIHSK_CD, ")
        SQLtxt.AppendLine("('＊" & ChrW(12288) & "' + WK.GROUP_RM + '計" & ChrW(12288) & "＊') AS SIHSK_RM, ")
        SQLtxt.AppendLine("IsNull(SUM(WK.JISSEKI_YOUKAISYU), 0) AS JISSEKI_YOUKAISYU, ")
        SQLtxt.AppendLine("IsNull(SUM(WK.JISSEKI_NYUKN), 0) AS JISSEKI_NYUKN, ")
        SQLtxt.AppendLine("'' AS JISSEKI_RITU, ")
        SQLtxt.AppendLine("IsNull(SUM(WK.TAIRYU_ZENZENGETU), 0) AS TAIRYU_ZENZENGETU, ")
        SQLtxt.AppendLine("IsNull(SUM(WK.TAIRYU_ZENGETU), 0) AS TAIRYU_ZENGETU, ")
        SQLtxt.AppendLine("IsNull(SUM(WK.TAIRYU_TOUGETU), 0) AS TAIRYU_TOUGETU, ")
        SQLtxt.AppendLine("IsNull(SUM((WK.TAIRYU_ZENZENGETU + WK.TAIRYU_ZENGETU + WK.TAIRYU_TOUGETU)), 0) AS TAIRYU_KEI, ")
        SQLtxt.AppendLine("IsNull(SUM(WK.YOTEI_ZENGETU), 0) AS YOTEI_ZENGETU, ")
        SQLtxt.AppendLine("IsNull(SUM(WK.YOTEI_TOUGETU), 0) AS YOTEI_TOUGETU, ")
        SQLtxt.AppendLine("IsNull(SUM(WK.YOTEI_YOKUGETU), 0) AS YOTEI_YOKUGETU ")
        SQLtxt.AppendLine("FROM WLS21_SIHA_ITIRAN_1 AS WK ")
        SQLtxt.AppendLine("WHERE ")
        SQLtxt.AppendLine(" WK.TANID = '" & gstrTanmatu & "' AND WK.KAISYA_CD = '" & gstrKaiCd & "' ")
        SQLtxt.AppendLine("GROUP BY WK.GROUP_CD, WK.GROUP_RM ")

        Return SQLtxt.ToString

    End Function

    ''' <summary>
    ''' Produces the company total row over every work row of this terminal and company, with sort
    ''' keys 10/10 and empty group columns. Without GROUP BY it returns one row even for an empty
    ''' table, and IsNull then makes every amount 0. SIHSK_RM wraps gstrKaiRyk in the same prefix
    ''' and suffix text as the group totals.
    ''' </summary>
    Public Function SubMakeSql_GetKaisyaKei() As String
        Dim SQLtxt As New Text.StringBuilder

        SQLtxt.Length = 0
        SQLtxt.AppendLine("SELECT ")
        SQLtxt.AppendLine("10 AS SORT_KEY1, ")
        SQLtxt.AppendLine("10 AS SORT_KEY2, ")
        SQLtxt.AppendLine("'' AS GROUP_CD, ")
        SQLtxt.AppendLine("'' AS GROUP_RM, ")
        SQLtxt.AppendLine("'" & ChrW(12288) & "' AS SIHSK_CD, ")
        SQLtxt.AppendLine("('＊" & ChrW(12288) & gstrKaiRyk & "計" & ChrW(12288) & "＊') AS SIHSK_RM, ")
        SQLtxt.AppendLine("IsNull(SUM(WK.JISSEKI_YOUKAISYU), 0) AS JISSEKI_YOUKAISYU, ")
        SQLtxt.AppendLine("IsNull(SUM(WK.JISSEKI_NYUKN), 0) AS JISSEKI_NYUKN, ")
        SQLtxt.AppendLine("'' AS JISSEKI_RITU, ")
        SQLtxt.AppendLine("IsNull(SUM(WK.TAIRYU_ZENZENGETU), 0) AS TAIRYU_ZENZENGETU, ")
        SQLtxt.AppendLine("IsNull(SUM(WK.TAIRYU_ZENGETU), 0) AS TAIRYU_ZENGETU, ")
        SQLtxt.AppendLine("IsNull(SUM(WK.TAIRYU_TOUGETU), 0) AS TAIRYU_TOUGETU, ")
        SQLtxt.AppendLine("IsNull(SUM((WK.TAIRYU_ZENZENGETU + WK.TAIRYU_ZENGETU + WK.TAIRYU_TOUGETU)), 0) AS TAIRYU_KEI, ")
        SQLtxt.AppendLine("IsNull(SUM(WK.YOTEI_ZENGETU), 0) AS YOTEI_ZENGETU, ")
        SQLtxt.AppendLine("IsNull(SUM(WK.YOTEI_TOUGETU), 0) AS YOTEI_TOUGETU, ")
        SQLtxt.AppendLine("IsNull(SUM(WK.YOTEI_YOKUGETU), 0) AS YOTEI_YOKUGETU ")
        SQLtxt.AppendLine("FROM WLS21_SIHA_ITIRAN_1 AS WK ")
        SQLtxt.AppendLine("WHERE ")
        SQLtxt.AppendLine(" WK.TANID = '" & gstrTanmatu & "' AND WK.KAISYA_CD = '" & gstrKaiCd & "' ")

        Return SQLtxt.ToString

    End Function

    ''' <summary>
    ''' Fills JISSEKI_RITU on every result row, totals included, as JISSEKI_NYUKN divided by
    ''' JISSEKI_YOUKAISYU times 100. The value is passed through COM07_RoundDecimal with 0 and
    ''' Com07_RoundKbn.Down, then formatted. The DataTable is edited in place, so GetData's DataSet
    ''' sees the values. Returns -255 on cancel, and rows already processed keep their text.
    ''' </summary>
    Private Function SetOtherValue(ByRef PO_dt As DataTable, ByRef PO_ErrMsg As String) As Integer

        Dim sRtn = -255

        Try

            Dim YouRtu As Decimal = 0

            ' The bar maximum is the last row index, and CountUp(1) advances the bar once per row.
            m_frmSyori.SetBarValue(PO_dt.Rows.Count - 1, 0, 0)

            For ix As Integer = 0 To PO_dt.Rows.Count - 1

                ' A zero JISSEKI_YOUKAISYU leaves the rate empty instead of dividing by zero.
                If CDec(PO_dt.Rows(ix).Item("JISSEKI_YOUKAISYU")) = 0 Then
                    PO_dt.Rows(ix).Item("JISSEKI_RITU") = ""
                Else
                    ' Example: JISSEKI_NYUKN 1500 and JISSEKI_YOUKAISYU 1000 give 150, shown as
                    ' 150%. A value of 1234 would be shown as 1,234% by the #,##0 pattern.
                    YouRtu = CDec(PO_dt.Rows(ix).Item("JISSEKI_NYUKN")) / CDec(PO_dt.Rows(ix).Item("JISSEKI_YOUKAISYU")) * 100
                    YouRtu = COM07_RoundDecimal(YouRtu, 0, Com07_RoundKbn.Down, False)
                    PO_dt.Rows(ix).Item("JISSEKI_RITU") = Format(YouRtu, "#,##0") & "%"
                End If

                m_frmSyori.CountUp(1)
                ' DoEvents lets the progress form repaint and register a Cancel click between
                ' rows. The check that follows reads that click.
                Application.DoEvents()

                If m_frmSyori.CancelClicked Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If

            Next

            sRtn = 0

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name

        End Try

        Return sRtn

    End Function

    ''' <summary>
    ''' Rebuilds this terminal's work rows from m_Joken, and the order of steps is required.
    ''' SubMakeJokenSql must fill m_JokenSql before FncMakeWk1_1 inserts. FncSetKikanDay must fill
    ''' the date arrays before FncMakeWk1_3 to FncMakeWk1_6 read them. Each update reads columns set
    ''' by the one before, and FncMakeWk1_7 deletes based on the finished amounts.
    ''' </summary>
    Public Function FncMakeWkTbl(ByRef PO_ErrMsg As String) As Integer

        Dim SQLtxt As New Text.StringBuilder
        Dim sRtn As Integer = -255

        Try

            PO_ErrMsg = ""

            ' Six steps follow the delete: FncMakeWk1_1 and FncMakeWk1_3 to FncMakeWk1_7. Each is
            ' followed by one CountUp(0) and a cancel check.
            m_frmSyori.SetBarValue(6, 0, 0)

            If SubMakeJokenSql(PO_ErrMsg) < 0 Then Exit Try
            If FncSetKikanDay(PO_ErrMsg) < 0 Then Exit Try

            '削除
            SQLtxt.Length = 0
            ' Clears only this terminal and company's rows so that FncMakeWk1_1 starts from an
            ' empty set. Without this, rows from an earlier run would be counted again.
            SQLtxt.AppendLine("DELETE FROM WLS21_SIHA_ITIRAN_1 WHERE TANID = '" & gstrTanmatu & "' AND KAISYA_CD = '" & gstrKaiCd & "'")
            If gcnnMain.RunSql(SQLtxt.ToString, 0) < 0 Then
                PO_ErrMsg = "ワークテーブルのクリアに失敗しました"
                Exit Try
            End If

            If FncMakeWk1_1(PO_ErrMsg) < 0 Then Exit Try

            m_frmSyori.CountUp(0)
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            If FncMakeWk1_3(PO_ErrMsg) < 0 Then Exit Try

            m_frmSyori.CountUp(0)
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If
            If FncMakeWk1_4(PO_ErrMsg) < 0 Then Exit Try

            m_frmSyori.CountUp(0)
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If
            If FncMakeWk1_5(PO_ErrMsg) < 0 Then Exit Try

            m_frmSyori.CountUp(0)
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If
            If FncMakeWk1_6(PO_ErrMsg) < 0 Then Exit Try

            m_frmSyori.CountUp(0)
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If
            If FncMakeWk1_7(PO_ErrMsg) < 0 Then Exit Try

            ' A cancel after FncMakeWk1_7 still returns -255 with the cancel message, even though
            ' the work table is complete.
            m_frmSyori.CountUp(0)
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            sRtn = 0

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name

        End Try

        Return sRtn

    End Function

    ''' <summary>
    ''' Builds m_JokenSql from m_Joken. Each non-empty field adds one clause on alias SK, with its
    ''' value passed through Com06_ForSql and quoted, and each clause ends with AND. With every
    ''' field empty and Jisya set to Ari, the fragment is empty. Always returns 0 and leaves
    ''' PO_ErrMsg unchanged.
    ''' </summary>
    Public Function SubMakeJokenSql(ByRef PO_ErrMsg As String) As Integer

        Dim sRtn As Integer = -255

        ' Cleared first because m_JokenSql is module-wide and would otherwise keep clauses from an
        ' earlier run.
        m_JokenSql.Length = 0

        With m_Joken

            If .SihskCdFr <> "" Then
                m_JokenSql.Append(" SK.SIHSK_CD >= '" & Com06_ForSql(.SihskCdFr, False) & "' AND")
            End If

            If .SihskCdTo <> "" Then
                m_JokenSql.Append(" SK.SIHSK_CD <= '" & Com06_ForSql(.SihskCdTo, False) & "' AND")
            End If

            If .SirJigyouCd <> "" Then
                m_JokenSql.Append(" SK.JIGYOU_CD = '" & Com06_ForSql(.SirJigyouCd, False) & "' AND")
            End If

            If .SirTanCd <> "" Then
                m_JokenSql.Append(" SK.EIG_TNT_CD = '" & Com06_ForSql(.SirTanCd, False) & "' AND")
            End If

            If .SirBnrCd1 <> "" Then
                m_JokenSql.Append(" SK.SIRSK_BNR_CD1 = '" & Com06_ForSql(.SirBnrCd1, False) & "' AND")
            End If

            If .SirskKbn1 <> "" Then
                m_JokenSql.Append(" SK.SIRSK_KBN1 = '" & Com06_ForSql(.SirskKbn1, False) & "' AND")
            End If

            If .SirskKbn2 <> "" Then
                m_JokenSql.Append(" SK.SIRSK_KBN2 = '" & Com06_ForSql(.SirskKbn2, False) & "' AND")
            End If

            If .SirskKbn3 <> "" Then
                m_JokenSql.Append(" SK.SIRSK_KBN3 = '" & Com06_ForSql(.SirskKbn3, False) & "' AND")
            End If

            If .SirskKbn4 <> "" Then
                m_JokenSql.Append(" SK.SIRSK_KBN4 = '" & Com06_ForSql(.SirskKbn4, False) & "' AND")
            End If

            If .SirskKbn5 <> "" Then
                m_JokenSql.Append(" SK.SIRSK_KBN5 = '" & Com06_ForSql(.SirskKbn5, False) & "' AND")
            End If


            '自社出力
            If .Jisya = JisyaSyuturyoku.Nasi Then
                m_JokenSql.Append(" SK.SIRSK_SYUBETU <> " & CStr(1) & " AND")
            ElseIf .Jisya = JisyaSyuturyoku.Nomi Then
                '出し：⽀払先種別＝1
                m_JokenSql.Append(" SK.SIRSK_SYUBETU = " & CStr(1) & " AND")
            End If

        End With

        sRtn = 0

        Return sRtn

    End Function

    ''' <summary>
    ''' Derives the period dates from m_Joken.YoteiTuki (yyyyMM) and the day held in the third and
    ''' fourth characters of gunyKESSAN_MD. Example with YoteiTuki 202403 and day 20: m_KikanToArr
    ''' gets 20240320 for tou, 20240220 for mae1 and 20240120 for mae2. m_KikanFrArr gets 20240121
    ''' for mae1, 20240221 for tou and 20240321 for yoku. A string that is not a valid date throws
    ''' in the DateTime constructor, and the function returns -255.
    ''' </summary>
    Private Function FncSetKikanDay(ByRef PO_ErrMsg As String) As Integer

        Dim sRtn As Integer = -255
        Dim ToDayTuki As String

        Try

            PO_ErrMsg = ""

            ToDayTuki = m_Joken.YoteiTuki & gunyKESSAN_MD.Substring(2, 2)
            m_KikanToArr(KikanTuki.tou) = ToDayTuki
            ' A day part of 99 is passed through Com06_99toDD before parsing, so its result must
            ' be a valid yyyyMMdd string.
            If gunyKESSAN_MD.Substring(2, 2) = "99" Then
                m_KikanToArr(KikanTuki.tou) = Com06_99toDD(m_KikanToArr(KikanTuki.tou))
            End If


            Dim FDay As New DateTime(CInt(m_KikanToArr(KikanTuki.tou).Substring(0, 4)), CInt(m_KikanToArr(KikanTuki.tou).Substring(4, 2)), CInt(m_KikanToArr(KikanTuki.tou).Substring(6, 2)))

            ' The earlier months take their year and month from AddMonths and append the raw
            ' two-character day again. They then go through the same 99 conversion below.
            m_KikanToArr(KikanTuki.mae2) = FDay.AddMonths(-2).ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & gunyKESSAN_MD.Substring(2, 2)

            m_KikanToArr(KikanTuki.mae1) = FDay.AddMonths(-1).ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & gunyKESSAN_MD.Substring(2, 2)

            If gunyKESSAN_MD.Substring(2, 2) = "99" Then
                m_KikanToArr(KikanTuki.mae2) = Com06_99toDD(m_KikanToArr(KikanTuki.mae2))
                m_KikanToArr(KikanTuki.mae1) = Com06_99toDD(m_KikanToArr(KikanTuki.mae1))
            End If

            ' Each start date is the day after the previous period's end, so consecutive periods
            ' meet without a gap or overlap. m_KikanFrArr(mae2) is not set here.
            Dim MD1 As String = m_KikanToArr(KikanTuki.mae2)
            FDay = New DateTime(CInt(MD1.Substring(0, 4)), CInt(MD1.Substring(4, 2)), CInt(MD1.Substring(6, 2)))
            m_KikanFrArr(KikanTuki.mae1) = FDay.AddDays(1).ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)

            MD1 = m_KikanToArr(KikanTuki.mae1)
            FDay = New DateTime(CInt(MD1.Substring(0, 4)), CInt(MD1.Substring(4, 2)), CInt(MD1.Substring(6, 2)))
            m_KikanFrArr(KikanTuki.tou) = FDay.AddDays(1).ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)

            MD1 = m_KikanToArr(KikanTuki.tou)
            FDay = New DateTime(CInt(MD1.Substring(0, 4)), CInt(MD1.Substring(4, 2)), CInt(MD1.Substring(6, 2)))
            m_KikanFrArr(KikanTuki.yoku) = FDay.AddDays(1).ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)

            sRtn = 0
        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name

        End Try

        Return sRtn

    End Function

    ''' <summary>
    ''' Inserts one work row per M42_SIRSK supplier of this company that has an M64_SIHSK_ZAN row
    ''' and passes m_JokenSql. It copies the names and SIYO_KBN, and takes the balance date and
    ''' amount from ZN. The amount columns are left out of the insert and written by the later
    ''' update steps. Here, only a negative RunSql result counts as failure.
    ''' </summary>
    Private Function FncMakeWk1_1(ByRef PO_ErrMsg As String) As Integer

        Dim SQLtxt As New Text.StringBuilder
        Dim sRtn As Integer = -255

        Try

            PO_ErrMsg = ""

            '更新１
            SQLtxt.Length = 0
            SQLtxt.AppendLine("INSERT INTO WLS21_SIHA_ITIRAN_1 (")
            SQLtxt.AppendLine(" TANID, ")
            SQLtxt.AppendLine(" KAISYA_CD, ")

            SQLtxt.AppendLine(" SIHSK_CD, ")
            SQLtxt.AppendLine(" SIHSK_RM, ")
            SQLtxt.AppendLine(" SIHSK_KM, ")
            SQLtxt.AppendLine(" GROUP_CD, ")
            SQLtxt.AppendLine(" GROUP_RM, ")
            SQLtxt.AppendLine(" SIYO_KBN, ")
            SQLtxt.AppendLine(" ST_SHZN_YMD, ")
            SQLtxt.AppendLine(" ST_SHZN_KIN, ")
            SQLtxt.AppendLine(" TRK_YMD , ")
            SQLtxt.AppendLine(" MNT_YMD , ")
            SQLtxt.AppendLine(" INPMAN ")
            SQLtxt.AppendLine(") ")

            SQLtxt.AppendLine(" SELECT ")
            SQLtxt.AppendLine(" '" & gstrTanmatu & "', ")
            SQLtxt.AppendLine(" '" & gstrKaiCd & "', ")
            SQLtxt.AppendLine(" ZN.SIHSK_CD, ")
            SQLtxt.AppendLine(" SK.SIRSK_RM, ")
            SQLtxt.AppendLine(" SK.SIRSK_KM, ")
            ' Tanto modes use the supplier's EIG_TNT_CD and the staff name as the group, while
            ' other modes store empty group columns.
            Select Case m_Joken.Tyohyo
                Case TyohyoSyu.Tanto, TyohyoSyu.TantoKm
                    SQLtxt.AppendLine(" SK.EIG_TNT_CD, ")
                    SQLtxt.AppendLine(" TN.TAN_RM, ")
                Case Else
                    SQLtxt.AppendLine(" '', ")
                    SQLtxt.AppendLine(" '', ")
            End Select
            SQLtxt.AppendLine(" SK.SIYO_KBN, ")
            SQLtxt.AppendLine(" ZN.ST_SHZN_YMD, ")
            SQLtxt.AppendLine(" ZN.ST_SHZN_KIN, ")
            ' The registration and update stamps both come from GetSvrTime, which is called once
            ' for each column.
            SQLtxt.AppendLine("'" & gcnnMain.GetSvrTime(False) & "', ")
            SQLtxt.AppendLine("'" & gcnnMain.GetSvrTime(False) & "', ")
            SQLtxt.AppendLine(" '" & gstrInpMan & "' ")
            SQLtxt.AppendLine("FROM")
            SQLtxt.AppendLine(" M42_SIRSK AS SK ")
            SQLtxt.AppendLine(" INNER JOIN M64_SIHSK_ZAN AS ZN ON ")
            SQLtxt.AppendLine(" ZN.SIHSK_CD = SK.SIRSK_CD AND ")
            SQLtxt.AppendLine(" ZN.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' The INNER JOIN to M29_TANTO drops suppliers whose EIG_TNT_CD has no staff row for
            ' this company, so Tanto modes can list fewer suppliers than Cd mode.
            If m_Joken.Tyohyo = TyohyoSyu.Tanto Or m_Joken.Tyohyo = TyohyoSyu.TantoKm Then
                SQLtxt.AppendLine(" INNER JOIN M29_TANTO TN ON ")
                SQLtxt.AppendLine("  TN.TAN_CD = SK.EIG_TNT_CD AND ")
                SQLtxt.AppendLine("  TN.KAISYA_CD = '" & gstrKaiCd & "' ")
            End If

            ' m_JokenSql sits between WHERE and the company condition, so its trailing AND joins
            ' onto that last clause. An empty fragment leaves only the company condition.
            SQLtxt.AppendLine("WHERE")
            SQLtxt.AppendLine(m_JokenSql.ToString)
            SQLtxt.AppendLine(" SK.KAISYA_CD = '" & gstrKaiCd & "' ")
            If gcnnMain.RunSql(SQLtxt.ToString, 0) < 0 Then
                PO_ErrMsg = "1次ワークの更新に失敗しました。(支払先一覧)"
                Exit Try
            End If

            sRtn = 0

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name

        End Try

        Return sRtn

    End Function

    ''' <summary>
    ''' Sets JISSEKI_YOUKAISYU to ST_SHZN_KIN plus the scheduled amounts, minus the slip amounts.
    ''' Scheduled amounts are R23_KESAI_YOTEI rows with SIME_YMD after the balance date and
    ''' KAISYU_YMD up to the converted tou end. Slip amounts are rows with SIME_YMD after the
    ''' balance date and DEN_YMD before the tou start. Example: balance 1000, scheduled 500 and
    ''' slips 300 give 1200. With both LEFT JOINs and IsNull, a supplier with no matches gets the
    ''' plain balance.
    ''' </summary>
    Private Function FncMakeWk1_3(ByRef PO_ErrMsg As String) As Integer

        Dim SQLtxt As New Text.StringBuilder
        Dim sRtn As Integer = -255
        Dim ToDay As String
        Dim Dsp_ToDay As String

        Try

            PO_ErrMsg = ""

            '当月支払額---------------------------------------------------------------------------
            ToDay = m_KikanFrArr(KikanTuki.tou)
            ' The end date passes through Com06_DDto99 before it is compared with KAISYU_YMD,
            ' while the start date is used as built.
            Dsp_ToDay = Com06_DDto99(m_KikanToArr(KikanTuki.tou))

            SQLtxt.Length = 0
            SQLtxt.AppendLine("UPDATE WLS21_SIHA_ITIRAN_1 SET ")
            SQLtxt.AppendLine(" JISSEKI_YOUKAISYU = W.ST_SHZN_KIN + (IsNull(YOT.KIN, 0) - IsNull(SIH.KIN, 0)) ")
            SQLtxt.AppendLine("FROM ")
            SQLtxt.AppendLine(" WLS21_SIHA_ITIRAN_1 AS W ")
            SQLtxt.AppendLine(" LEFT JOIN (")
            SQLtxt.AppendLine(" SELECT ")
            SQLtxt.AppendLine("  W1.SIHSK_CD, ")
            SQLtxt.AppendLine("  SUM(YOT.KAISYU_KIN) AS KIN ")
            SQLtxt.AppendLine(" FROM ")
            SQLtxt.AppendLine(" WLS21_SIHA_ITIRAN_1 AS W1 ")
            SQLtxt.AppendLine(" INNER JOIN R23_KESAI_YOTEI AS YOT ON ")
            SQLtxt.AppendLine("  YOT.SIME_YMD > W1.ST_SHZN_YMD AND ")
            SQLtxt.AppendLine("  YOT.KAISYU_YMD <= '" & Dsp_ToDay & "' AND ")
            SQLtxt.AppendLine("  YOT.SIHSK_CD = W1.SIHSK_CD AND YOT.KAISYA_CD = '" & gstrKaiCd & "' ")
            SQLtxt.AppendLine(" WHERE ")
            SQLtxt.AppendLine("  W1.TANID = '" & gstrTanmatu & "' AND W1.KAISYA_CD = '" & gstrKaiCd & "' ")
            SQLtxt.AppendLine(" GROUP BY W1.SIHSK_CD ")
            SQLtxt.AppendLine(" ) AS YOT ON ")
            SQLtxt.AppendLine(" YOT.SIHSK_CD = W.SIHSK_CD ")

            SQLtxt.AppendLine(" LEFT JOIN (")
            SQLtxt.AppendLine(" SELECT ")
            SQLtxt.AppendLine("  W1.SIHSK_CD, ")
            SQLtxt.AppendLine("  (SUM(BD.KIN)) AS KIN ")
            SQLtxt.AppendLine(" FROM ")
            SQLtxt.AppendLine(" WLS21_SIHA_ITIRAN_1 AS W1 ")
            SQLtxt.AppendLine(" INNER JOIN D81_SHA_HD AS HD ON ")
            SQLtxt.AppendLine("  HD.SIME_YMD > W1.ST_SHZN_YMD AND ")
            SQLtxt.AppendLine("  HD.DEN_YMD < '" & ToDay & "' AND ")
            SQLtxt.AppendLine("  HD.SIHSK_CD = W1.SIHSK_CD AND HD.KAISYA_CD = '" & gstrKaiCd & "' ")
            SQLtxt.AppendLine(" INNER JOIN D82_SHA_BD AS BD ON ")
            SQLtxt.AppendLine("  BD.DATA_NO = HD.DATA_NO AND BD.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' C06_DENKU is LEFT JOINed but its KAIK_FUGO is tested in WHERE. Slip lines with no
            ' matching DENKU_CD therefore drop out, along with those whose KAIK_FUGO is 0.
            SQLtxt.AppendLine(" LEFT JOIN C06_DENKU AS DN ON ")
            SQLtxt.AppendLine(" DN.DENKU_CD = BD.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")
            SQLtxt.AppendLine(" WHERE ")
            SQLtxt.AppendLine(" DN.KAIK_FUGO <> " & CStr(0) & " AND ")
            SQLtxt.AppendLine("  W1.TANID = '" & gstrTanmatu & "' AND W1.KAISYA_CD = '" & gstrKaiCd & "' ")
            SQLtxt.AppendLine(" GROUP BY W1.SIHSK_CD ")
            SQLtxt.AppendLine(" ) AS SIH ON ")
            SQLtxt.AppendLine(" SIH.SIHSK_CD = W.SIHSK_CD ")
            SQLtxt.AppendLine("WHERE ")
            SQLtxt.AppendLine(" W.TANID = '" & gstrTanmatu & "' AND W.KAISYA_CD = '" & gstrKaiCd & "'")

            ' Here and in the later steps, any nonzero RunSql result counts as failure.
            If gcnnMain.RunSql(SQLtxt.ToString, 0) <> 0 Then
                PO_ErrMsg = "1次ワークの更新に失敗しました。(支払予定額)"
                Exit Try
            End If

            sRtn = 0

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name

        End Try

        Return sRtn

    End Function

    ''' <summary>
    ''' Sets JISSEKI_NYUKN to the slip amounts dated from the tou start to the tou end inclusive
    ''' (BETWEEN), such as 20240221 to 20240320. It uses the same SIME_YMD and KAIK_FUGO rules as
    ''' FncMakeWk1_3. Because of the INNER JOIN, suppliers with no such slips are not updated by
    ''' this statement. The end date is m_KikanToArr(tou) as stored, without Com06_DDto99.
    ''' </summary>
    Private Function FncMakeWk1_4(ByRef PO_ErrMsg As String) As Integer

        Dim SQLtxt As New Text.StringBuilder
        Dim sRtn As Integer = -255

        Try

            PO_ErrMsg = ""

            '更新４-------------------------------------------------------------------------------
            Dim ToDay As String = m_KikanFrArr(KikanTuki.tou)
            Dim Dsp_ToDay As String = m_KikanToArr(KikanTuki.tou)

            SQLtxt.Length = 0
            SQLtxt.AppendLine("UPDATE WLS21_SIHA_ITIRAN_1 SET ")
            SQLtxt.AppendLine(" JISSEKI_NYUKN = A.KIN ")
            SQLtxt.AppendLine("FROM ")
            SQLtxt.AppendLine(" WLS21_SIHA_ITIRAN_1 AS W ")
            SQLtxt.AppendLine(" INNER JOIN (")
            SQLtxt.AppendLine(" SELECT ")
            SQLtxt.AppendLine("  W1.SIHSK_CD, ")
            SQLtxt.AppendLine("  (SUM(BD.KIN)) AS KIN ")
            SQLtxt.AppendLine(" FROM ")
            SQLtxt.AppendLine("  WLS21_SIHA_ITIRAN_1 AS W1 ")
            SQLtxt.AppendLine("  INNER JOIN D81_SHA_HD AS HD ON ")
            SQLtxt.AppendLine("  HD.SIME_YMD > W1.ST_SHZN_YMD AND ")
            SQLtxt.AppendLine("  (HD.DEN_YMD BETWEEN '" & ToDay & "' AND '" & Dsp_ToDay & "') AND ")
            SQLtxt.AppendLine("  HD.SIHSK_CD = W1.SIHSK_CD AND HD.KAISYA_CD = '" & gstrKaiCd & "' ")

            SQLtxt.AppendLine("  INNER JOIN D82_SHA_BD AS BD ON ")
            SQLtxt.AppendLine("  BD.DATA_NO = HD.DATA_NO AND BD.KAISYA_CD = '" & gstrKaiCd & "' ")

            SQLtxt.AppendLine(" LEFT JOIN C06_DENKU AS DN ON ")
            SQLtxt.AppendLine(" DN.DENKU_CD = BD.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")
            SQLtxt.AppendLine(" WHERE ")
            SQLtxt.AppendLine(" DN.KAIK_FUGO <> " & CStr(0) & " AND ")
            SQLtxt.AppendLine("  W1.TANID = '" & gstrTanmatu & "' AND W1.KAISYA_CD = '" & gstrKaiCd & "' ")
            SQLtxt.AppendLine(" GROUP BY W1.SIHSK_CD ")
            SQLtxt.AppendLine(" ) AS A ON")
            SQLtxt.AppendLine(" A.SIHSK_CD = W.SIHSK_CD AND ")
            SQLtxt.AppendLine(" W.TANID = '" & gstrTanmatu & "' AND W.KAISYA_CD = '" & gstrKaiCd & "'")

            If gcnnMain.RunSql(SQLtxt.ToString, 0) <> 0 Then
                PO_ErrMsg = "1次ワークの更新に失敗しました。(当月支払額)"
                Exit Try
            End If

            sRtn = 0

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name

        End Try

        Return sRtn

    End Function

    ''' <summary>
    ''' Runs two loops over ix 0 to 2, which index mae2, mae1 and tou. The first loop stores
    ''' cumulative R23_KESAI_YOTEI amounts up to each period end in the KAISYU_*_MADE columns. The
    ''' second loop turns those into TAIRYU amounts, so the first loop must finish before the second
    ''' starts.
    ''' </summary>
    Private Function FncMakeWk1_5(ByRef PO_ErrMsg As String) As Integer

        Dim SQLtxt As New Text.StringBuilder
        Dim sRtn As Integer = -255
        Dim Dsp_ToDay As String = ""
        Dim ix As Integer
        Dim sKomoku As String = ""
        Dim sKesaiKomoku As String = ""

        Try


            '更新５------------------------------------------------------------------------------------
            '前月
            '前々月
            '全ての前月以前消込の金額（日付は正月に消込み日）
            PO_ErrMsg = ""

            For ix = 0 To 2

                ' Each pass raises only the KAISYU_YMD upper bound, and the only lower bound is
                ' SIME_YMD after the balance date. The three stored totals are therefore running
                ' totals.
                Dsp_ToDay = Com06_DDto99(m_KikanToArr(ix))

                SQLtxt.Length = 0
                SQLtxt.AppendLine("UPDATE WLS21_SIHA_ITIRAN_1 SET ")

                Select Case ix
                    Case 0
                        SQLtxt.AppendLine(" KAISYU_ZENZENGETU_MADE = IsNull(URI.KIN, 0) ")
                    Case 1
                        SQLtxt.AppendLine(" KAISYU_ZENGETU_MADE = IsNull(URI.KIN, 0) ")
                    Case 2
                        SQLtxt.AppendLine(" KAISYU_TOUGETU_MADE = IsNull(URI.KIN, 0) ")
                End Select


                SQLtxt.AppendLine("FROM ")
                SQLtxt.AppendLine(" WLS21_SIHA_ITIRAN_1 AS W ")
                SQLtxt.AppendLine(" LEFT JOIN (")
                SQLtxt.AppendLine(" SELECT ")
                SQLtxt.AppendLine("  W1.SIHSK_CD, ")
                SQLtxt.AppendLine("  SUM(YOT.KAISYU_KIN) AS KIN ")
                SQLtxt.AppendLine(" FROM ")
                SQLtxt.AppendLine(" WLS21_SIHA_ITIRAN_1 AS W1 ")
                SQLtxt.AppendLine(" INNER JOIN R23_KESAI_YOTEI AS YOT ON ")
                SQLtxt.AppendLine("  YOT.SIME_YMD > W1.ST_SHZN_YMD AND ")
                SQLtxt.AppendLine("  YOT.KAISYU_YMD <= '" & Dsp_ToDay & "' AND ")
                SQLtxt.AppendLine("  YOT.SIHSK_CD = W1.SIHSK_CD AND YOT.KAISYA_CD = '" & gstrKaiCd & "' ")
                SQLtxt.AppendLine(" WHERE ")
                SQLtxt.AppendLine("  W1.TANID = '" & gstrTanmatu & "' AND W1.KAISYA_CD = '" & gstrKaiCd & "' ")
                SQLtxt.AppendLine(" GROUP BY W1.SIHSK_CD ")
                SQLtxt.AppendLine(" ) AS URI ON ")
                SQLtxt.AppendLine(" URI.SIHSK_CD = W.SIHSK_CD ")
                SQLtxt.AppendLine("WHERE ")
                SQLtxt.AppendLine(" W.TANID = '" & gstrTanmatu & "' AND W.KAISYA_CD = '" & gstrKaiCd & "'")

                If gcnnMain.RunSql(SQLtxt.ToString, 0) <> 0 Then
                    Select Case ix
                        Case 0
                            PO_ErrMsg = "1次ワークの更新に失敗しました。(前々月迄支払予定額)"
                        Case 1
                            PO_ErrMsg = "1次ワークの更新に失敗しました。(前月迄支払予定額)"
                        Case 2
                            PO_ErrMsg = "1次ワークの更新に失敗しました。(当月迄支払予定額)"
                    End Select
                    Exit Try
                End If

            Next ix

            sKomoku = ""
            sKesaiKomoku = ""

            For ix = 0 To 2
                Dsp_ToDay = Com06_DDto99(m_KikanToArr(ix))

                Select Case ix
                    Case 0
                        sKomoku = "TAIRYU_ZENZENGETU"
                        sKesaiKomoku = "KAISYU_ZENZENGETU_MADE"
                    Case 1
                        sKomoku = "TAIRYU_ZENGETU"
                        sKesaiKomoku = "KAISYU_ZENGETU_MADE"
                    Case 2
                        sKomoku = "TAIRYU_TOUGETU"
                        sKesaiKomoku = "KAISYU_TOUGETU_MADE"
                End Select

                SQLtxt.Length = 0
                SQLtxt.AppendLine("UPDATE WLS21_SIHA_ITIRAN_1 SET ")
                ' Each TAIRYU column is ST_SHZN_KIN plus the matching running total, minus all
                ' qualifying slip amounts with no date limit, floored at 0.
                SQLtxt.AppendLine(sKomoku & " = (CASE WHEN (W.ST_SHZN_KIN + " & sKesaiKomoku & " - IsNull(SIH.KIN, 0)) < 0  THEN 0 ELSE (W.ST_SHZN_KIN + " & sKesaiKomoku & " - IsNull(SIH.KIN, 0)) END)  ")

                SQLtxt.AppendLine("FROM ")
                SQLtxt.AppendLine(" WLS21_SIHA_ITIRAN_1 AS W ")
                SQLtxt.AppendLine(" LEFT JOIN (")
                SQLtxt.AppendLine(" SELECT ")
                SQLtxt.AppendLine("  HD.SIHSK_CD, ")
                SQLtxt.AppendLine("  (SUM(BD.KIN)) AS KIN ")
                SQLtxt.AppendLine(" FROM ")
                SQLtxt.AppendLine(" WLS21_SIHA_ITIRAN_1 AS W1 ")
                SQLtxt.AppendLine(" INNER JOIN D81_SHA_HD AS HD ON ")
                SQLtxt.AppendLine("  HD.SIME_YMD > W1.ST_SHZN_YMD AND ")
                SQLtxt.AppendLine("  HD.SIHSK_CD = W1.SIHSK_CD AND HD.KAISYA_CD = '" & gstrKaiCd & "' ")

                SQLtxt.AppendLine(" INNER JOIN D82_SHA_BD AS BD ON ")
                SQLtxt.AppendLine("  BD.DATA_NO = HD.DATA_NO AND BD.KAISYA_CD = '" & gstrKaiCd & "' ")

                SQLtxt.AppendLine(" LEFT JOIN C06_DENKU AS DN ON ")
                SQLtxt.AppendLine(" DN.DENKU_CD = BD.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")
                SQLtxt.AppendLine(" WHERE ")
                SQLtxt.AppendLine(" DN.KAIK_FUGO <> " & CStr(0) & " AND ")
                SQLtxt.AppendLine("  W1.TANID = '" & gstrTanmatu & "' AND W1.KAISYA_CD = '" & gstrKaiCd & "' ")
                SQLtxt.AppendLine(" GROUP BY HD.SIHSK_CD ")
                SQLtxt.AppendLine(" ) AS SIH ON ")
                SQLtxt.AppendLine(" SIH.SIHSK_CD = W.SIHSK_CD ")
                SQLtxt.AppendLine("WHERE ")
                SQLtxt.AppendLine(" W.TANID = '" & gstrTanmatu & "' AND W.KAISYA_CD = '" & gstrKaiCd & "'")

                If gcnnMain.RunSql(SQLtxt.ToString, 0) <> 0 Then
                    Select Case ix
                        Case 0
                            PO_ErrMsg = "1次ワークの更新に失敗しました。(滞留額　前々月)"
                        Case 1
                            PO_ErrMsg = "1次ワークの更新に失敗しました。(滞留額　前月)"
                        Case 2
                            PO_ErrMsg = "1次ワークの更新に失敗しました。(滞留額　当月)"
                    End Select
                    Exit Try
                End If

                ' From ix 1 on, the earlier columns are subtracted so that each column holds only
                ' its own period. This relies on ix running in order, so that at ix 2
                ' TAIRYU_ZENGETU already holds its own share. Example: running totals 100, 250 and
                ' 400, slips 120 and balance 0 give 0, 130 and 280 before this step. After it they
                ' are 0, 130 and 150, which still sum to 280.
                If ix <> 0 Then
                    SQLtxt.Length = 0
                    SQLtxt.AppendLine("UPDATE WLS21_SIHA_ITIRAN_1 SET ")
                    Select Case ix
                        Case 1
                            SQLtxt.AppendLine(" TAIRYU_ZENGETU = (TAIRYU_ZENGETU - TAIRYU_ZENZENGETU) ")
                        Case 2
                            SQLtxt.AppendLine(" TAIRYU_TOUGETU = (TAIRYU_TOUGETU - TAIRYU_ZENGETU - TAIRYU_ZENZENGETU)")
                    End Select
                    SQLtxt.AppendLine("WHERE ")
                    SQLtxt.AppendLine(" TANID = '" & gstrTanmatu & "' AND KAISYA_CD = '" & gstrKaiCd & "'")
                    If gcnnMain.RunSql(SQLtxt.ToString, 0) <> 0 Then
                        Select Case ix
                            Case 1
                                PO_ErrMsg = "1次ワークの更新に失敗しました。(滞留額前月分のみ算出)"
                            Case 2
                                PO_ErrMsg = "1次ワークの更新に失敗しました。(滞留額当月分のみ算出)"
                        End Select
                        Exit Try
                    End If
                End If


            Next ix

            sRtn = 0

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name

        End Try

        Return sRtn

    End Function

    ''' <summary>
    ''' Three passes fill the YOTEI columns from R23_KESAI_YOTEI KAISYU_YMD ranges set by ToDay and
    ''' ToDay_D, where an empty value leaves that side of the range open. Pass 0 has no start and
    ''' ends at the converted mae1 end. Pass 1 runs from the tou start to the converted tou end.
    ''' Pass 2 starts at the yoku start and has no end.
    ''' </summary>
    Private Function FncMakeWk1_6(ByRef PO_ErrMsg As String) As Integer

        Dim SQLtxt As New Text.StringBuilder
        Dim sRtn As Integer = -255
        Dim ToDay As String = ""
        Dim ToDay_D As String = ""
        Dim ix As Integer

        Try

            '更新６------------------------------------------------------------------------------------------------------
            PO_ErrMsg = ""

            For ix = 0 To 2
                Select Case ix
                    Case 0
                        ToDay = ""
                        ToDay_D = Com06_DDto99(m_KikanToArr(KikanTuki.mae1))
                    Case 1
                        ToDay = m_KikanFrArr(KikanTuki.tou)
                        ToDay_D = Com06_DDto99(m_KikanToArr(KikanTuki.tou))
                    Case 2
                        ToDay = m_KikanFrArr(KikanTuki.yoku)
                        ToDay_D = ""
                End Select

                SQLtxt.Length = 0
                SQLtxt.AppendLine("UPDATE WLS21_SIHA_ITIRAN_1 SET ")
                Select Case ix
                    Case 0
                        ' Only pass 0 nets out slips: YOTEI_ZENGETU is ST_SHZN_KIN plus scheduled
                        ' amounts up to the mae1 end, minus slips with DEN_YMD up to the same
                        ' date. For example, 1000 + 400 - 600 = 800. Passes 1 and 2 store the
                        ' plain scheduled sum.
                        SQLtxt.AppendLine(" YOTEI_ZENGETU = (W.ST_SHZN_KIN + (IsNull(URI.KIN, 0) - IsNull(SIH.KIN, 0))) ")
                    Case 1
                        SQLtxt.AppendLine(" YOTEI_TOUGETU = (IsNull(URI.KIN, 0)) ")
                    Case 2
                        SQLtxt.AppendLine(" YOTEI_YOKUGETU = (IsNull(URI.KIN, 0)) ")
                End Select
                SQLtxt.AppendLine("FROM ")
                SQLtxt.AppendLine(" WLS21_SIHA_ITIRAN_1 AS W ")
                SQLtxt.AppendLine(" LEFT JOIN (")
                SQLtxt.AppendLine(" SELECT ")
                SQLtxt.AppendLine("  W1.SIHSK_CD, ")
                SQLtxt.AppendLine("  SUM(YOT.KAISYU_KIN) AS KIN ")
                SQLtxt.AppendLine(" FROM ")
                SQLtxt.AppendLine(" WLS21_SIHA_ITIRAN_1 AS W1 ")
                SQLtxt.AppendLine(" INNER JOIN R23_KESAI_YOTEI AS YOT ON ")
                SQLtxt.AppendLine("  YOT.SIME_YMD > W1.ST_SHZN_YMD AND ")
                If ToDay <> "" Then SQLtxt.AppendLine("  YOT.KAISYU_YMD >= '" & ToDay & "' AND ") '支払額は前月までの支払額
                If ToDay_D <> "" Then SQLtxt.AppendLine("  YOT.KAISYU_YMD <= '" & ToDay_D & "' AND ")
                SQLtxt.AppendLine("  YOT.SIHSK_CD = W1.SIHSK_CD AND YOT.KAISYA_CD = '" & gstrKaiCd & "' ")
                SQLtxt.AppendLine(" WHERE ")
                SQLtxt.AppendLine("  W1.TANID = '" & gstrTanmatu & "' AND W1.KAISYA_CD = '" & gstrKaiCd & "' ")
                SQLtxt.AppendLine(" GROUP BY W1.SIHSK_CD ")
                SQLtxt.AppendLine(" ) AS URI ON ")
                SQLtxt.AppendLine(" URI.SIHSK_CD = W.SIHSK_CD ")
                '滞留額との差額を支払額で差し引く
                If ix = 0 Then
                    ' The SIH join is added only in pass 0 because only that SET expression refers
                    ' to SIH.
                    SQLtxt.AppendLine(" LEFT JOIN (")
                    SQLtxt.AppendLine(" SELECT ")
                    SQLtxt.AppendLine("  W1.SIHSK_CD, ")
                    SQLtxt.AppendLine("  (SUM(BD.KIN)) AS KIN ")
                    SQLtxt.AppendLine(" FROM ")
                    SQLtxt.AppendLine(" WLS21_SIHA_ITIRAN_1 AS W1 ")
                    SQLtxt.AppendLine(" INNER JOIN D81_SHA_HD AS HD ON ")
                    SQLtxt.AppendLine("  HD.SIME_YMD > W1.ST_SHZN_YMD AND ")
                    SQLtxt.AppendLine("  HD.DEN_YMD <= '" & ToDay_D & "' AND ")
                    SQLtxt.AppendLine("  HD.SIHSK_CD = W1.SIHSK_CD AND HD.KAISYA_CD = '" & gstrKaiCd & "' ")
                    SQLtxt.AppendLine(" INNER JOIN D82_SHA_BD AS BD ON ")
                    SQLtxt.AppendLine("  BD.DATA_NO = HD.DATA_NO AND BD.KAISYA_CD = '" & gstrKaiCd & "' ")
                    SQLtxt.AppendLine(" LEFT JOIN C06_DENKU AS DN ON ")
                    SQLtxt.AppendLine(" DN.DENKU_CD = BD.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")
                    SQLtxt.AppendLine(" WHERE ")
                    SQLtxt.AppendLine(" DN.KAIK_FUGO <> " & CStr(0) & " AND ")
                    SQLtxt.AppendLine("  W1.TANID = '" & gstrTanmatu & "' AND W1.KAISYA_CD = '" & gstrKaiCd & "' ")
                    SQLtxt.AppendLine(" GROUP BY W1.SIHSK_CD ")
                    SQLtxt.AppendLine(" ) AS SIH ON ")
                    SQLtxt.AppendLine(" SIH.SIHSK_CD = W.SIHSK_CD ")
                End If

                SQLtxt.AppendLine("WHERE ")
                SQLtxt.AppendLine(" W.TANID = '" & gstrTanmatu & "' AND W.KAISYA_CD = '" & gstrKaiCd & "'")

                If gcnnMain.RunSql(SQLtxt.ToString, 0) <> 0 Then
                    Select Case ix
                        Case 0
                            PO_ErrMsg = "1次ワークの更新に失敗しました。(支払予定　前月以前)"
                        Case 1
                            PO_ErrMsg = "1次ワークの更新に失敗しました。(支払予定　当月予定)"
                        Case 2
                            PO_ErrMsg = "1次ワークの更新に失敗しました。(支払予定　翌月以降)"
                    End Select
                    Exit Try
                End If
            Next ix


            sRtn = 0

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name

        End Try

        Return sRtn

    End Function


    ''' <summary>
    ''' Deletes work rows according to the Jogai flags once all amounts are final. Each delete runs
    ''' on its own, so setting several flags removes every row matched by any of them.
    ''' </summary>
    Private Function FncMakeWk1_7(ByRef PO_ErrMsg As String) As Integer

        Dim SQLtxt As New Text.StringBuilder
        Dim sRtn As Integer = -255

        Try

            PO_ErrMsg = ""

            '更新７-------------------------------------------------------------------------------------------------

            '要支払額が０を除外         20171203
            If m_Joken.Jogai_YouKaisyu0 = True Then
                SQLtxt.Length = 0
                SQLtxt.AppendLine("DELETE FROM WLS21_SIHA_ITIRAN_1 ")
                SQLtxt.AppendLine("WHERE ")
                ' Jogai_YouKaisyu0 removes rows whose JISSEKI_YOUKAISYU is 0, whatever the other
                ' amounts are.
                SQLtxt.AppendLine(" JISSEKI_YOUKAISYU = 0 AND ")
                SQLtxt.AppendLine(" TANID = '" & gstrTanmatu & "' AND KAISYA_CD = '" & gstrKaiCd & "'")
                If gcnnMain.RunSql(SQLtxt.ToString, 0) <> 0 Then
                    PO_ErrMsg = "ワークの削除に失敗しました。(要支払額０円除外)"
                    Exit Try
                End If
            End If

            '支払額が０を除外
            If m_Joken.Jogai_Kaisyu0 = True Then
                SQLtxt.Length = 0
                SQLtxt.AppendLine("DELETE FROM WLS21_SIHA_ITIRAN_1 ")
                SQLtxt.AppendLine("WHERE ")
                SQLtxt.AppendLine(" JISSEKI_NYUKN = 0 AND ")
                SQLtxt.AppendLine(" TANID = '" & gstrTanmatu & "' AND KAISYA_CD = '" & gstrKaiCd & "'")
                If gcnnMain.RunSql(SQLtxt.ToString, 0) <> 0 Then
                    PO_ErrMsg = "ワークの削除に失敗しました。(支払額０円除外)"
                    Exit Try
                End If
            End If

            'すべて０を除外
            If m_Joken.Jogai_All0 = True Then
                SQLtxt.Length = 0
                SQLtxt.AppendLine("DELETE FROM WLS21_SIHA_ITIRAN_1 ")
                SQLtxt.AppendLine("WHERE ")
                ' Jogai_All0 removes a row only when all eight amount columns are 0.
                SQLtxt.AppendLine(" JISSEKI_YOUKAISYU = 0 AND ")
                SQLtxt.AppendLine(" JISSEKI_NYUKN = 0 AND ")
                SQLtxt.AppendLine(" TAIRYU_ZENZENGETU = 0 AND ")
                SQLtxt.AppendLine(" TAIRYU_ZENGETU = 0 AND ")
                SQLtxt.AppendLine(" TAIRYU_TOUGETU = 0 AND ")
                SQLtxt.AppendLine(" YOTEI_ZENGETU = 0 AND ")
                SQLtxt.AppendLine(" YOTEI_TOUGETU = 0 AND ")
                SQLtxt.AppendLine(" YOTEI_YOKUGETU = 0 AND ")
                SQLtxt.AppendLine(" TANID = '" & gstrTanmatu & "' AND KAISYA_CD = '" & gstrKaiCd & "'")
                If gcnnMain.RunSql(SQLtxt.ToString, 0) <> 0 Then
                    PO_ErrMsg = "ワークの削除に失敗しました。(全て０除外)"
                    Exit Try
                End If
            End If

            '支払率 100%除外     20200717 add
            If m_Joken.Jogai_100per = True Then
                SQLtxt.Length = 0
                SQLtxt.AppendLine("DELETE FROM WLS21_SIHA_ITIRAN_1 ")
                SQLtxt.AppendLine("WHERE ")
                ' Equal JISSEKI_YOUKAISYU and JISSEKI_NYUKN means a 100% rate, and rows where both
                ' are 0 also match. This runs whether or not the other flags are set.
                SQLtxt.AppendLine(" JISSEKI_YOUKAISYU = JISSEKI_NYUKN AND ")
                SQLtxt.AppendLine(" TANID = '" & gstrTanmatu & "' AND KAISYA_CD = '" & gstrKaiCd & "'")
                If gcnnMain.RunSql(SQLtxt.ToString, 0) <> 0 Then
                    PO_ErrMsg = "ワークの削除に失敗しました。(支払率100％除外)"
                    Exit Try
                End If
            End If

            ' With none of the three zero flags set, all-zero rows are still removed, but only
            ' when SIYO_KBN is 0. Jogai_100per does not affect this test.
            If m_Joken.Jogai_YouKaisyu0 = False And m_Joken.Jogai_Kaisyu0 = False And m_Joken.Jogai_All0 = False Then

                SQLtxt.Length = 0
                SQLtxt.AppendLine("DELETE FROM WLS21_SIHA_ITIRAN_1 ")
                SQLtxt.AppendLine("WHERE ")
                SQLtxt.AppendLine(" SIYO_KBN = 0 AND ")
                SQLtxt.AppendLine(" JISSEKI_YOUKAISYU = 0 AND ")
                SQLtxt.AppendLine(" JISSEKI_NYUKN = 0 AND ")
                SQLtxt.AppendLine(" TAIRYU_ZENZENGETU = 0 AND ")
                SQLtxt.AppendLine(" TAIRYU_ZENGETU = 0 AND ")
                SQLtxt.AppendLine(" TAIRYU_TOUGETU = 0 AND ")
                SQLtxt.AppendLine(" YOTEI_ZENGETU = 0 AND ")
                SQLtxt.AppendLine(" YOTEI_TOUGETU = 0 AND ")
                SQLtxt.AppendLine(" YOTEI_YOKUGETU = 0 AND ")
                SQLtxt.AppendLine(" TANID = '" & gstrTanmatu & "' AND KAISYA_CD = '" & gstrKaiCd & "'")
                If gcnnMain.RunSql(SQLtxt.ToString, 0) <> 0 Then
                    PO_ErrMsg = "ワークの削除に失敗しました。(全て０除外)"
                    Exit Try
                End If

            End If

            sRtn = 0

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name

        End Try

        Return sRtn

    End Function


End Module
