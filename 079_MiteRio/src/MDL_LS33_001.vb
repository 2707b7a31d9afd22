''' <summary>
''' Builds the data for an unpaid-balance list of payees in three stages, all driven by the shared
''' m_Joken conditions. FncMakeWkTbl_1 turns those conditions into the m_JokenSql fragment and fills
''' WLS33_MIHARAI_1 with one opening-balance row and up to eleven amount rows per payee, then
''' computes totals on each row. FncMakeWkTbl_2 folds that table into one row per payee in
''' WLS33_MIHARAI_2, adds group columns for the chosen layout and deletes rows that the zero options
''' exclude. GetData reads the result back with group and company totals, in print order. Every step
''' is scoped by TANID and KAISYA_CD, so the stages must run in this order for the same terminal and
''' company.
''' </summary>
Module MDL_LS33_001
    ''' <summary>
    ''' Condition fragment shared across methods. SubMakeJokenSql rebuilds it from m_Joken, and
    ''' FncMakeWk1_ZanData and FncMakeWk1_SirSiharaiData paste it directly after WHERE. It must
    ''' therefore be rebuilt before either of them runs whenever m_Joken changes.
    ''' </summary>
    Public m_JokenSql As New System.Text.StringBuilder
    ''' <summary>
    ''' Report conditions, read through m_Joken. A string field left empty adds no filter in
    ''' SubMakeJokenSql, and each Jogai flag turns on one delete pass in FncMakeWkTbl_2.
    ''' </summary>
    Public Structure Joken
        Dim Tyohyo As TyohyoSyu
        ''' <summary>
        ''' Period bounds are compared as strings against TUR.DEN_YMD, so they must use the same
        ''' text format as that column. KikanFr also marks the end of the carry-forward window.
        ''' </summary>
        Dim KikanFr As String
        Dim KikanTo As String
        Dim SihskCdFr As String
        Dim SihskCdTo As String
        Dim SirTanCd As String
        Dim SirskKbn1 As String
        Dim SirskKbn2 As String
        Dim SirskKbn3 As String
        Dim SirskKbn4 As String
        Dim SirskKbn5 As String
        Dim SirJigyouCd As String
        ''' <summary>
        ''' Chooses which tax column FncMakeWk1_SirSiharaiData sums for the tax and carried-forward
        ''' purchase kinds: MIHA_ZEI when the method is Gyou, MIHA_IKKATUZEI otherwise.
        ''' </summary>
        Dim ZeiSyutuHou As FKDef.genmZeiSansyutu
        ''' <summary>
        ''' When True, rows with no activity in the period are deleted. Jogai_EndZan0 does the same
        ''' for a zero closing balance, and Jogai_All0 for rows where activity and both balances are
        ''' zero.
        ''' </summary>
        Dim Jogai_Hassei0 As Boolean
        Dim Jogai_EndZan0 As Boolean
        Dim Jogai_All0 As Boolean
        Dim Jisya As JisyaSyuturyoku
        ''' <summary>
        ''' Resets the defaults: code order, no filters, activity-zero and all-zero rows excluded,
        ''' zero closing balances kept and own-company trades included. The tax method is copied
        ''' from gunyZEI_SANSYUTU.
        ''' </summary>
        Public Sub Initialize()
            Tyohyo = TyohyoSyu.Cd
            KikanFr = ""
            KikanTo = ""
            SihskCdFr = ""
            SihskCdTo = ""
            SirTanCd = ""
            SirskKbn1 = ""
            SirskKbn2 = ""
            SirskKbn3 = ""
            SirskKbn4 = ""
            SirskKbn5 = ""
            ' The office filter starts at the login office only when the global initial-office
            ' setting asks for it. Otherwise it is empty and filters nothing.
            If gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                SirJigyouCd = gstrInpJigyou
            Else
                SirJigyouCd = ""
            End If
            ZeiSyutuHou = gunyZEI_SANSYUTU
            Jogai_Hassei0 = True
            Jogai_EndZan0 = False
            Jogai_All0 = True
            Jisya = JisyaSyuturyoku.Ari
        End Sub
    End Structure
    ''' <summary>
    ''' Report layout. Cd and Kana have no grouping, so FncMakeWk2_FromWk1 fills the group columns
    ''' with spaces and GetData adds no group totals. The Bnr1 and Tanto variants group by
    ''' classification 1 or by sales staff. The Kana variants sort payees by SIRSK_KM instead of
    ''' SIHSK_CD.
    ''' </summary>
    Public Enum TyohyoSyu
        Cd = 0      '仕入先コード順
        Bnr1        '仕入先分類で改ページ
        Tanto       '担当者で改ページ
        Kana        '仕入先（かな）順
        Bnr1Kana    '分類で改ページ（仕入先かな順）
        TantoKana   '担当者で改ページ（仕入先かな順）
    End Enum
    ''' <summary>
    ''' Amount kinds numbered 0 to 10. FncMakeWk1_SirSiharaiData loops an Integer from 0 To 10,
    ''' compares it with these members and tests 9 and 10 literally for ZanSir and ZanSiharai.
    ''' Members must not be reordered or added without changing that loop.
    ''' </summary>
    Public Enum KinKbn      '金額区分
        SirMihaZeioff = 0   '仕入未払税引外
        Sirzei              '仕入税額
        ShaGenkin           '社払現金
        ShaKogitte          '社払小切手
        ShaFurikomi         '社払振込
        ShaTesuuryou        '社払手数料
        ShaTegata           '社払手形
        ShaNebiki           '社払値引
        ShaSousai           '社払相殺
        ZanSir              '前残仕入
        ZanSiharai          '前残支払
    End Enum
    ''' <summary>
    ''' Own-company handling in SubMakeJokenSql: Ari adds no condition, Nasi keeps suppliers whose
    ''' SIRSK_SYUBETU is not 1, and Nomi keeps only SIRSK_SYUBETU = 1.
    ''' </summary>
    Public Enum JisyaSyuturyoku
        Ari = 0     '有り
        Nasi = 1    '無し
        Nomi = 2    '自社取引のみ
    End Enum

    ''' <summary>
    ''' データ読込
    ''' </summary>
    Public Function GetData(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        ' Builds one SELECT over WLS33_MIHARAI_2 from the payee, group-total and company-total
        ' subqueries and fills PO_ds with it. Returns 0 on success; on failure it returns -255 and
        ' sets PO_ErrMsg.
        Dim strSql As New System.Text.StringBuilder

        GetData = -255

        Try
            PO_ErrMsg = ""

            '' SQL生成
            strSql.Length = 0

            ' The parts are joined with UNION, which also drops rows that are identical in every
            ' column. Each subquery must yield the same 17 columns in the same order, because the
            ' derived table takes its column names from the first SELECT.
            strSql.AppendLine("SELECT * FROM (")

            ''仕入先選択SQL (SortKey 1, 2)
            strSql.AppendLine(SubMakeSql_GetSirsk())
            strSql.AppendLine("UNION ")

            ''仕入先分類計SQL (SortKey 1, 3)
            If m_Joken.Tyohyo <> TyohyoSyu.Cd And m_Joken.Tyohyo <> TyohyoSyu.Kana Then
                ' Group totals are added only for the grouped layouts. For Cd and Kana every row
                ' carries the same space group code, so a group total would only repeat the
                ' company total.
                strSql.AppendLine(SubMakeSql_GetGroupKei())
                strSql.AppendLine("UNION ")
            End If

            ''会社計ＳＱＬ (SortKey 10, 10)
            strSql.AppendLine(SubMakeSql_GetKaisyaKei())
            ' Wrapping the union in derived table A lets one ORDER BY sort every part. SORT_KEY1
            ' puts the company total (10) last, GROUP_CD keeps each group together, and SORT_KEY2
            ' puts the group total (1) after its payees (0). Example in Bnr1: payees of group 'A'
            ' sort as (0,'A',0), their total as (0,'A',1) and the company total as (10,'',10).
            strSql.AppendLine(") AS A ")

            ''ソートキー
            strSql.AppendLine(" ORDER BY SORT_KEY1, GROUP_CD, SORT_KEY2, ")
            Select Case m_Joken.Tyohyo
                Case TyohyoSyu.Kana, TyohyoSyu.Bnr1Kana, TyohyoSyu.TantoKana
                    strSql.AppendLine(" SIRSK_KM ")
                Case Else
                    strSql.AppendLine(" SIHSK_CD ")
            End Select

            '' データ取得
            If gcnnMain.ExecuteAdapter(strSql.ToString(), PO_ds, "") < 0 Then
                ' Reached when ExecuteAdapter returns a negative value. GetData then keeps its
                ' -255 result and reports this message.
                PO_ErrMsg = "未払残高一覧データの読み込みに失敗しました"
                Exit Function
            End If

            GetData = 0

        Catch ex As Exception
            ' Reports the exception together with the type and name of the running method, taken
            ' from the top frame of a new stack trace. The result stays at -255.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                st.GetMethod().ReflectedType.ToString & vbNewLine &
                st.GetMethod.Name
        Finally


        End Try
    End Function

    '''======================================================================
    '''<summary>仕入先選択SQL (SortKey 1, 2)</summary>    
    '''========================================================================
    Function SubMakeSql_GetSirsk() As String
        ' Detail rows: one for each WLS33_MIHARAI_2 row whose SIHSK_CD matches a supplier master
        ' record of the same company. The inner join drops work rows that have no such master
        ' record. Both sort keys are 0, so these rows come before their group total.
        Dim sb As New System.Text.StringBuilder

        sb.Length = 0
        sb.AppendLine("SELECT ")
        sb.AppendLine("0 AS SORT_KEY1, ")           '第1キー
        sb.AppendLine("0 AS SORT_KEY2, ")           '第2キー
        sb.AppendLine("WK.GROUP_CD, ")              '分類コード
        sb.AppendLine("WK.GROUP_RM, ")              '分類略称 
        sb.AppendLine("WK.SIHSK_CD, ")              '支払先コード
        ' Uses the work table's own name when the payee code is empty and the master name
        ' otherwise. ISNULL turns a null master name into an empty string.
        sb.AppendLine(" (CASE WHEN WK.SIHSK_CD = '' THEN WK.SIRSK_RM ELSE ISNULL(SK.SIRSK_RM, '') END ) AS SIRSK_RM,")        '仕入先名称
        sb.AppendLine(" ISNULL(SK.SIRSK_KM, '') AS SIRSK_KM,")                      '半角仕入先カナ
        sb.AppendLine("WK.ZEN_ZAN, ")               '前期繰越残高
        sb.AppendLine("WK.SIR_ZEIOFF, ")            '仕入未払税引外
        sb.AppendLine("WK.SIR_ZEI, ")               '仕入税額
        sb.AppendLine("WK.SIR_GOKEI, ")             '仕入合計
        ' Cash, cheque, transfer and fee payments are merged into one deposit column. Bills,
        ' discounts and offsets stay in separate columns.
        sb.AppendLine("(WK.SHA_GENKIN + WK.SHA_KOGITTE + WK.SHA_FURIKOMI + WK.SHA_TESUURYOU) AS SHA_GENYOKIN, ")   '社払現預金
        sb.AppendLine("WK.SHA_TEGATA, ")            '社払手形
        sb.AppendLine("WK.SHA_NEBIKI, ")            '社払値引
        sb.AppendLine("WK.SHA_SOUSAI AS SHA_SOUSAI, ")           '社払相殺
        sb.AppendLine("WK.SHA_GOKEI, ")             '社払合計
        sb.AppendLine("WK.KON_ZAN ")                '残高
        sb.AppendLine("FROM WLS33_MIHARAI_2 AS WK ")
        sb.AppendLine(" INNER JOIN M42_SIRSK AS SK ON ")
        sb.AppendLine(" SK.SIRSK_CD = WK.SIHSK_CD AND SK.KAISYA_CD = WK.KAISYA_CD ")
        sb.AppendLine("WHERE ")
        ' Limits the query to work rows of the current terminal and company, because the work
        ' tables are keyed by TANID and KAISYA_CD.
        sb.AppendLine(" WK.TANID = '" & gstrTanmatu & "' AND WK.KAISYA_CD = '" & gstrKaiCd & "' ")
        Return sb.ToString
    End Function

    '''======================================================================
    '''<summary>仕入先分類計SQL (SortKey 1, 3)</summary>    
    '''========================================================================
    Function SubMakeSql_GetGroupKei() As String
        ' Builds one total row for each GROUP_CD and GROUP_RM pair. SORT_KEY2 = 1 places it right
        ' after that group's payees, and its label wraps the group name in asterisks. Unlike the
        ' detail query it does not join M42_SIRSK, so it sums every work row of the group.
        Dim sb As New System.Text.StringBuilder

        sb.Length = 0
        sb.AppendLine("SELECT ")
        sb.AppendLine("0 AS SORT_KEY1, ")           '第1キー
        sb.AppendLine("1 AS SORT_KEY2, ")           '第2キー
        sb.AppendLine("WK.GROUP_CD, ")              '分類コード
        sb.AppendLine("WK.GROUP_RM, ")              '分類略称
        sb.AppendLine("'' AS SIHSK_CD, ")              '支払先コード
        sb.AppendLine("('＊　' + WK.GROUP_RM + '計　＊') AS SIRSK_RM, ")   '仕入先名称
        sb.AppendLine("'' AS SIRSK_KM, ")           '半角仕入先カナ		
        sb.AppendLine("SUM(WK.ZEN_ZAN) AS ZEN_ZAN, ")          '前残

        ' These sums have no alias. In the UNION only their position matters, because the column
        ' names come from the detail query.
        sb.AppendLine("SUM(WK.SIR_ZEIOFF), ")       '仕入未払税引外
        sb.AppendLine("SUM(WK.SIR_ZEI), ")          '仕入税額
        sb.AppendLine("SUM(WK.SIR_GOKEI), ")        '仕入合計

        sb.AppendLine("(SUM(WK.SHA_GENKIN) + SUM(WK.SHA_KOGITTE) + SUM(WK.SHA_FURIKOMI) + SUM(WK.SHA_TESUURYOU)) AS SHA_GENYOKIN, ")             '社払現預金
        sb.AppendLine("SUM(WK.SHA_TEGATA), ")       '社払手形
        sb.AppendLine("SUM(WK.SHA_NEBIKI), ")       '社払値引
        sb.AppendLine("SUM(WK.SHA_SOUSAI), ")       '社払相殺
        sb.AppendLine("SUM(WK.SHA_GOKEI), ")        '社払合計

        sb.AppendLine("SUM(WK.KON_ZAN) ")                 '残高
        sb.AppendLine("FROM WLS33_MIHARAI_2 AS WK ")
        sb.AppendLine("WHERE ")
        sb.AppendLine(" WK.TANID = '" & gstrTanmatu & "' AND WK.KAISYA_CD = '" & gstrKaiCd & "' ")
        ' Grouping by both code and name means two different names under one code would give two
        ' total rows.
        sb.AppendLine("GROUP BY WK.GROUP_CD, WK.GROUP_RM ")

        Return sb.ToString
    End Function

    '''======================================================================
    '''<summary>自社計ＳＱＬ (SortKey 10, 10)</summary>    
    '''========================================================================
    Function SubMakeSql_GetKaisyaKei() As String
        ' Builds one grand-total row over all work rows of this terminal and company. SORT_KEY1 =
        ' 10 places it after every group.
        Dim sb As New System.Text.StringBuilder

        sb.Length = 0
        sb.AppendLine("SELECT ")
        sb.AppendLine("10 AS SORT_KEY1, ")          '第1キー
        sb.AppendLine("10 AS SORT_KEY2, ")          '第2キー
        sb.AppendLine("'' AS GROUP_CD, ")           '分類コード
        sb.AppendLine("'' AS GROUP_RM, ")           '分類略称
        sb.AppendLine("'　' AS SIHSK_CD, ")          '仕入先コード
        ' The label is built from gstrKaiRyk in the SQL text itself, so that value is read at the
        ' moment the query is built.
        sb.AppendLine("('＊　" & gstrKaiRyk & "計　＊') AS SIRSK_RM, ")   '仕入先名称
        sb.AppendLine("'' AS SIRSK_KM, ")           '半角仕入先カナ
        sb.AppendLine("SUM(WK.ZEN_ZAN) AS ZEN_ZAN, ")        '前残

        sb.AppendLine("SUM(WK.SIR_ZEIOFF), ")       '仕入未払税引外
        sb.AppendLine("SUM(WK.SIR_ZEI), ")          '仕入税額
        sb.AppendLine("SUM(WK.SIR_GOKEI), ")        '仕入合計

        sb.AppendLine("(SUM(WK.SHA_GENKIN) + SUM(WK.SHA_KOGITTE) + SUM(WK.SHA_FURIKOMI) + SUM(WK.SHA_TESUURYOU)) AS SHA_GENYOKIN, ")             '社払現預金
        sb.AppendLine("SUM(WK.SHA_TEGATA), ")       '社払手形
        sb.AppendLine("SUM(WK.SHA_NEBIKI), ")       '社払値引
        sb.AppendLine("SUM(WK.SHA_SOUSAI), ")       '社払相殺
        sb.AppendLine("SUM(WK.SHA_GOKEI), ")        '社払合計

        sb.AppendLine("SUM(WK.KON_ZAN) ")                 '残高
        sb.AppendLine("FROM WLS33_MIHARAI_2 AS WK ")
        sb.AppendLine("WHERE ")
        sb.AppendLine(" WK.TANID = '" & gstrTanmatu & "' AND WK.KAISYA_CD = '" & gstrKaiCd & "' ")

        Return sb.ToString
    End Function

    '============================================================================
    ' 機能      : ＷＫテーブル作成 (ワーク１(WK1)編)
    ' 返り値    : 整数  0=正常終了 0以外=エラー
    ' 引数      : PO_ErrMsg I/O エラー時 エラーメッセージ
    '============================================================================
    Public Function FncMakeWkTbl_1(ByRef PO_ErrMsg As String) As Integer
        ' First-stage driver. It builds the condition fragment, clears this terminal's
        ' WLS33_MIHARAI_1 rows, then runs opening balances, amount rows and totals in that order.
        ' After each step it advances the progress dialog and checks its cancel button. It returns
        ' 0 only when every step finishes. A failure or cancel returns -255 with a message and
        ' leaves partial rows for the next run's delete.
        Dim strSql As New System.Text.StringBuilder

        FncMakeWkTbl_1 = -255

        Try
            ' The condition fragment must be built before the clear and the inserts, because both
            ' insert steps read m_JokenSql.
            PO_ErrMsg = ""
            '進捗バー表示
            m_frmSyori.SetBarValue(3, 0, 0)
            '' 条件SQL生成
            If SubMakeJokenSql(PO_ErrMsg) < 0 Then
                Exit Function
            End If

            '' ワークテーブルのクリア
            strSql.Length = 0
            ' Clearing first keeps a rerun from adding a second set of rows for the same terminal
            ' and company.
            strSql.AppendLine("DELETE FROM WLS33_MIHARAI_1 WHERE TANID = '" & gstrTanmatu & "' AND KAISYA_CD = '" & gstrKaiCd & "'")
            If gcnnMain.RunSql(strSql.ToString, 0) < 0 Then
                PO_ErrMsg = "ワークテーブルのクリアに失敗しました"
                Exit Function
            End If

            '*** 期間前残の作成
            If FncMakeWk1_ZanData(PO_ErrMsg) < 0 Then
                Exit Function
            End If
            m_frmSyori.CountUp(0)
            ' DoEvents lets the progress dialog repaint and register a click on its cancel button
            ' between the long SQL steps.
            Application.DoEvents()

            ' A cancel stops the run between steps, leaving the rows already inserted in place
            ' until the next clear.
            If m_frmSyori.CancelClicked = True Then        '中止ボタン押下
                PO_ErrMsg = "処理を中止しました。"
                Exit Function
            End If

            '*** 仕入／支払データの保持（仕入支払先単位）
            If FncMakeWk1_SirSiharaiData(PO_ErrMsg) < 0 Then
                Exit Function
            End If
            m_frmSyori.CountUp(0)
            Application.DoEvents()

            If m_frmSyori.CancelClicked = True Then        '中止ボタン押下
                PO_ErrMsg = "処理を中止しました。"
                Exit Function
            End If

            '*** 合計・残高の更新
            If FncMakeWk1_TotalZan(PO_ErrMsg) < 0 Then
                ' The totals step runs last because it derives totals and balances from the
                ' columns that the two insert steps filled.
                Exit Function
            End If
            m_frmSyori.CountUp(0)
            Application.DoEvents()

            If m_frmSyori.CancelClicked = True Then        '中止ボタン押下
                PO_ErrMsg = "処理を中止しました。"
                Exit Function
            End If

            FncMakeWkTbl_1 = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                st.GetMethod().ReflectedType.ToString & vbNewLine &
                st.GetMethod.Name
        Finally

        End Try
    End Function

    '============================================================================
    ' 機能      : 条件ＳＱＬ生成
    ' 返り値    : グローバル変数に生成
    ' 引数      : PO_ErrMsg I/O エラー時 エラーメッセージ
    '============================================================================
    Public Function SubMakeJokenSql(ByRef PO_ErrMsg As String) As Integer
        ' Builds the optional filter as a chain in which every condition ends in AND. Callers
        ' write WHERE, then this fragment, then a final company condition that closes the chain.
        ' Example: SihskCdFr '100' and SirskKbn1 'A' give " ZAN.SIHSK_CD >= '100' AND" followed by
        ' " SK.SIRSK_KBN1 = 'A' AND". The fragment uses the aliases ZAN and SK, so the calling
        ' query must define both.
        m_JokenSql.Length = 0

        SubMakeJokenSql = -255

        With m_Joken

            ' Payee range bounds are inclusive and compared as strings, so codes of different
            ' lengths are compared character by character.
            If .SihskCdFr <> "" Then
                m_JokenSql.Append(" ZAN.SIHSK_CD >= '" & Com06_ForSql(.SihskCdFr, False) & "' AND")
            End If

            If .SihskCdTo <> "" Then
                m_JokenSql.Append(" ZAN.SIHSK_CD <= '" & Com06_ForSql(.SihskCdTo, False) & "' AND")
            End If

            If .SirJigyouCd <> "" Then
                m_JokenSql.AppendLine(" SK.JIGYOU_CD = '" & Com06_ForSql(.SirJigyouCd, False) & "' AND")
            End If

            If .SirTanCd <> "" Then
                m_JokenSql.AppendLine(" SK.EIG_TNT_CD = '" & Com06_ForSql(.SirTanCd, False) & "' AND")
            End If

            If .SirskKbn1 <> "" Then
                m_JokenSql.AppendLine(" SK.SIRSK_KBN1 = '" & Com06_ForSql(.SirskKbn1, False) & "' AND")
            End If

            If .SirskKbn2 <> "" Then
                m_JokenSql.AppendLine(" SK.SIRSK_KBN2 = '" & Com06_ForSql(.SirskKbn2, False) & "' AND")
            End If

            If .SirskKbn3 <> "" Then
                m_JokenSql.AppendLine(" SK.SIRSK_KBN3 = '" & Com06_ForSql(.SirskKbn3, False) & "' AND")
            End If

            If .SirskKbn4 <> "" Then
                m_JokenSql.AppendLine(" SK.SIRSK_KBN4 = '" & Com06_ForSql(.SirskKbn4, False) & "' AND")
            End If

            If .SirskKbn5 <> "" Then
                m_JokenSql.AppendLine(" SK.SIRSK_KBN5 = '" & Com06_ForSql(.SirskKbn5, False) & "' AND")
            End If

            ' Ari matches no case here and adds nothing, so own-company suppliers stay in. The
            ' other two options test SIRSK_SYUBETU against 1.
            Select Case .Jisya  '自社取引除外あり・なし
                Case JisyaSyuturyoku.Nasi   '自社除外
                    m_JokenSql.AppendLine(" SK.SIRSK_SYUBETU <> " & 1 & " AND")

                Case JisyaSyuturyoku.Nomi   '自社のみ 
                    m_JokenSql.AppendLine(" SK.SIRSK_SYUBETU = " & 1 & " AND")
            End Select

        End With    'm_Joken

        ' The method has no failure path and always ends by returning 0.
        SubMakeJokenSql = 0

    End Function

    '============================================================================
    ' 機能      : 仕入先支払先期間前残の作成
    ' 返り値    : 整数値 0=正常終了 0以外=エラー
    ' 引数      : PO_ErrMsg I/O エラー時 エラーメッセージ
    '============================================================================
    Private Function FncMakeWk1_ZanData(ByRef PO_ErrMsg As String) As Integer
        ' Inserts one 'ZAN' row for each supplier that has a balance record in M64_SIHSK_ZAN and
        ' passes m_JokenSql. The row carries ST_MIZN_KIN as KAISI_ZAN. The balance record is
        ' matched by using the supplier code as the payee code.
        Dim strSql As New System.Text.StringBuilder

        FncMakeWk1_ZanData = -255

        Try
            PO_ErrMsg = ""

            '' SQL生成
            strSql.Length = 0

            strSql.AppendLine("INSERT INTO WLS33_MIHARAI_1 (")
            strSql.AppendLine(" TANID, ")
            strSql.AppendLine(" KAISYA_CD, ")
            strSql.AppendLine(" DATA_TYPE, ")
            strSql.AppendLine(" SIRSK_CD, ")
            strSql.AppendLine(" SIHSK_CD, ")
            strSql.AppendLine(" KAISI_ZAN, ")   '期間前残
            strSql.AppendLine(" TRK_YMD , ")
            strSql.AppendLine(" MNT_YMD , ")
            strSql.AppendLine(" INPMAN ")       '入力担当者コード
            strSql.AppendLine(") ")
            strSql.AppendLine(" SELECT ")
            strSql.AppendLine(" '" & gstrTanmatu & "', ")       'TANID
            strSql.AppendLine(" '" & gstrKaiCd & "', ")         'KAISYA_CD
            strSql.AppendLine(" 'ZAN', ")                       'DATA_TYPE
            strSql.AppendLine(" SK.SIRSK_CD, ")                 '仕入先コード
            strSql.AppendLine(" ZAN.SIHSK_CD, ")                '仕入・支払先コード
            strSql.AppendLine(" ZAN.ST_MIZN_KIN, ")             '開始未済金額
            ' Server time is fetched separately for each of the registration and maintenance
            ' columns.
            strSql.AppendLine("'" & gcnnMain.GetSvrTime(False) & "', ")
            strSql.AppendLine("'" & gcnnMain.GetSvrTime(False) & "', ")
            strSql.AppendLine(" '" & gstrInpMan & "' ")         '入力担当者コード
            strSql.AppendLine("FROM")
            strSql.AppendLine(" M42_SIRSK AS SK ")
            strSql.AppendLine(" INNER JOIN M64_SIHSK_ZAN AS ZAN ON ")
            strSql.AppendLine(" ZAN.SIHSK_CD = SK.SIRSK_CD AND ")
            strSql.AppendLine(" ZAN.KAISYA_CD = SK.KAISYA_CD ")
            strSql.AppendLine("WHERE")
            ''仕入先名・支払先名
            strSql.AppendLine(m_JokenSql.ToString)
            ''会社コード
            strSql.AppendLine(" SK.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' Here any nonzero result from RunSql counts as failure. The clearing delete in
            ' FncMakeWkTbl_1 checks only for a negative result.
            If gcnnMain.RunSql(strSql.ToString, 0) <> 0 Then
                PO_ErrMsg = "未払1次ワークの更新に失敗しました。(残高データ)"
                Exit Function
            End If

            FncMakeWk1_ZanData = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                st.GetMethod().ReflectedType.ToString & vbNewLine &
                st.GetMethod.Name
        Finally


        End Try


    End Function
    '============================================================================
    ' 機能      : 仕入先支払先単位の仕入／支払data
    ' 返り値    : 整数値 0=正常終了 0以外=エラー
    ' 引数      : PO_ErrMsg I/O エラー時 エラーメッセージ
    '============================================================================
    Private Function FncMakeWk1_SirSiharaiData(ByRef PO_ErrMsg As String) As Integer
        ' Runs eleven INSERT ... SELECT statements, one per KinKbn member. Each sums the
        ' R21_SIRSHA amounts per payee into its own column of WLS33_MIHARAI_1 and tags the row
        ' with a matching DATA_TYPE. A payee can get up to eleven rows here besides its 'ZAN' row,
        ' and FncMakeWk2_FromWk1 later folds them together by SIHSK_CD.
        Dim strSql As New System.Text.StringBuilder

        FncMakeWk1_SirSiharaiData = -255

        Try
            PO_ErrMsg = ""


            ' Stepping the loop by integer relies on KinKbn being numbered 0 to 10 without gaps.
            For lngLoop As Integer = 0 To 10    '0=税引前,1=税額,2-10=各種

                '' ========= 伝票区分別に分けて取込 ============================

                '' SQL生成
                strSql.Length = 0

                strSql.AppendLine("INSERT INTO WLS33_MIHARAI_1 (")
                strSql.AppendLine(" TANID, ")
                strSql.AppendLine(" KAISYA_CD, ")
                strSql.AppendLine(" DATA_TYPE, ")
                strSql.AppendLine(" SIHSK_CD, ")
                ' Four Select Case blocks on lngLoop choose the target column, the DATA_TYPE tag,
                ' the amount expression and the voucher filter. They must stay in step so that
                ' each sum lands in the column that matches its filter.
                Select Case lngLoop
                    Case KinKbn.SirMihaZeioff
                        strSql.AppendLine(" SIR_ZEIOFF, ")
                    Case KinKbn.Sirzei
                        strSql.AppendLine(" SIR_ZEI, ")
                    Case KinKbn.ShaGenkin
                        strSql.AppendLine(" SHA_GENKIN, ")
                    Case KinKbn.ShaKogitte
                        strSql.AppendLine(" SHA_KOGITTE, ")
                    Case KinKbn.ShaFurikomi
                        strSql.AppendLine(" SHA_FURIKOMI, ")
                    Case KinKbn.ShaTesuuryou
                        strSql.AppendLine(" SHA_TESUURYOU, ")
                    Case KinKbn.ShaTegata
                        strSql.AppendLine(" SHA_TEGATA, ")
                    Case KinKbn.ShaNebiki
                        strSql.AppendLine(" SHA_NEBIKI, ")
                    Case KinKbn.ShaSousai
                        strSql.AppendLine(" SHA_SOUSAI, ")
                    Case KinKbn.ZanSir
                        strSql.AppendLine(" ZENZAN_SIR, ")
                    Case KinKbn.ZanSiharai
                        strSql.AppendLine(" ZENZAN_SHA, ")
                End Select
                strSql.AppendLine(" TRK_YMD , ")
                strSql.AppendLine(" MNT_YMD , ")
                strSql.AppendLine(" INPMAN ")       '入力担当者コード
                strSql.AppendLine(")  ")

                strSql.AppendLine(" SELECT ")
                strSql.AppendLine(" '" & gstrTanmatu & "', ")       'TANID
                strSql.AppendLine(" '" & gstrKaiCd & "', ")         'KAISYA_CD
                'DATA_TYPE
                Select Case lngLoop
                    Case KinKbn.SirMihaZeioff
                        strSql.AppendLine(" 'SIR_MIHA_ZEIOFF', ")
                    Case KinKbn.Sirzei
                        strSql.AppendLine(" 'SIR_MIHA_ZEI', ")
                    Case KinKbn.ShaGenkin
                        strSql.AppendLine(" 'SHA_GENKIN', ")
                    Case KinKbn.ShaKogitte
                        strSql.AppendLine(" 'SHA_KOGITTE', ")
                    Case KinKbn.ShaFurikomi
                        strSql.AppendLine(" 'SHA_FURIKOMI', ")
                    Case KinKbn.ShaTesuuryou
                        strSql.AppendLine(" 'SHA_TESUURYOU', ")
                    Case KinKbn.ShaTegata
                        strSql.AppendLine(" 'SHA_TEGATA', ")
                    Case KinKbn.ShaNebiki
                        strSql.AppendLine(" 'SHA_NEBIKI', ")
                    Case KinKbn.ShaSousai
                        strSql.AppendLine(" 'SHA_SOUSAI', ")
                    Case KinKbn.ZanSir
                        strSql.AppendLine(" 'ZENZAN_SIR', ")
                    Case KinKbn.ZanSiharai
                        strSql.AppendLine(" 'ZENZAN_SHA', ")
                End Select
                strSql.AppendLine(" TUR.SIHSK_CD, ")                'SIHSK_CDまたはSRHSK_CD
                ' Line-based tax reads MIHA_ZEI, the other method reads MIHA_IKKATUZEI. The
                ' payment kinds and carried-forward payments fall to Case Else and always add
                ' MIHA_ZEIOFF and MIHA_ZEI, whatever the tax method. ISNULL turns a sum of only
                ' null amounts into 0.
                Select Case lngLoop
                    Case KinKbn.SirMihaZeioff       '仕入未払税引外
                        strSql.AppendLine(" ISNULL(SUM(TUR.MIHA_ZEIOFF), 0) AS ZEIOFF,")
                    Case KinKbn.Sirzei              '仕入税額
                        If m_Joken.ZeiSyutuHou = FKDef.genmZeiSansyutu.Gyou Then    '行ベースの時
                            strSql.AppendLine(" ISNULL(SUM(TUR.MIHA_ZEI), 0) AS ZEI,")
                        Else
                            strSql.AppendLine(" ISNULL(SUM(TUR.MIHA_IKKATUZEI), 0) AS IKKATUZEI,")
                        End If
                    Case KinKbn.ZanSir            '前残仕入
                        If m_Joken.ZeiSyutuHou = FKDef.genmZeiSansyutu.Gyou Then    '行ベースの時
                            strSql.AppendLine(" ISNULL(SUM(TUR.MIHA_ZEIOFF), 0) + ISNULL(SUM(TUR.MIHA_ZEI), 0) AS KIN,")
                        Else
                            strSql.AppendLine(" ISNULL(SUM(TUR.MIHA_ZEIOFF), 0) + ISNULL(SUM(TUR.MIHA_IKKATUZEI), 0) AS KIN,")
                        End If
                    Case Else
                        strSql.AppendLine(" ISNULL(SUM(TUR.MIHA_ZEIOFF), 0) + ISNULL(SUM(TUR.MIHA_ZEI), 0) AS KIN,")
                End Select
                strSql.AppendLine("'" & gcnnMain.GetSvrTime(False) & "', ")
                strSql.AppendLine("'" & gcnnMain.GetSvrTime(False) & "', ")
                strSql.AppendLine(" '" & gstrInpMan & "' ")         '入力担当者コード
                strSql.AppendLine("FROM")
                strSql.AppendLine(" M42_SIRSK AS SK ")
                strSql.AppendLine(" INNER JOIN M64_SIHSK_ZAN AS ZAN ON ")
                strSql.AppendLine(" ZAN.SIHSK_CD = SK.SIRSK_CD AND ZAN.KAISYA_CD = SK.KAISYA_CD ")
                strSql.AppendLine(" INNER JOIN R21_SIRSHA AS TUR ON ")
                ' Only rows with KEIJO_FL = 1 are read. The join through M64_SIHSK_ZAN also limits
                ' the result to suppliers that have a balance record.
                strSql.AppendLine(" TUR.KEIJO_FL = " & 1 & " AND ")
                strSql.AppendLine(" TUR.SIHSK_CD = SK.SIRSK_CD AND TUR.KAISYA_CD = SK.KAISYA_CD ")
                strSql.AppendLine("WHERE")

                ''伝票区分
                Select Case lngLoop
                    ' Purchases use voucher class 1, and tax uses classes 9 and 1. Each payment
                    ' kind uses one trimmed DENKU_CD. Offsets take every class 3 voucher whose
                    ' code is none of the six payment codes. Carried-forward purchases use three
                    ' codes, and carried-forward payments take every class 3 voucher.
                    Case KinKbn.SirMihaZeioff       '1=仕入
                        strSql.AppendLine(" TUR.DEN_BNR_CD = '1' AND ")

                    Case KinKbn.Sirzei      '9=消費税  1=仕入      
                        strSql.AppendLine(" TUR.DEN_BNR_CD IN ('9','1') AND ")

                    Case KinKbn.ShaGenkin       '現金
                        strSql.AppendLine(" RTRIM(TUR.DENKU_CD) IN ('312') AND ")
                    Case KinKbn.ShaKogitte      '小切手
                        strSql.AppendLine(" RTRIM(TUR.DENKU_CD) IN ('313') AND ")
                    Case KinKbn.ShaFurikomi     '振込
                        strSql.AppendLine(" RTRIM(TUR.DENKU_CD) IN ('310') AND ")
                    Case KinKbn.ShaTesuuryou    '手数料
                        strSql.AppendLine(" RTRIM(TUR.DENKU_CD) IN ('311') AND ")
                    Case KinKbn.ShaTegata       '手形
                        strSql.AppendLine(" RTRIM(TUR.DENKU_CD) IN ('314') AND ")
                    Case KinKbn.ShaNebiki       '値引
                        strSql.AppendLine(" RTRIM(TUR.DENKU_CD) IN ('317') AND ")
                    Case KinKbn.ShaSousai       '相殺
                        strSql.AppendLine(" TUR.DEN_BNR_CD = '3' AND ")
                        ' This list must repeat every code used by the payment cases above.
                        ' Otherwise a voucher would be counted both as its payment kind and as an
                        ' offset.
                        strSql.AppendLine(" RTRIM(TUR.DENKU_CD) NOT IN (")      '上記以外
                        strSql.AppendLine("'312', ")
                        strSql.AppendLine("'313', ")
                        strSql.AppendLine("'310', ")
                        strSql.AppendLine("'311', ")
                        strSql.AppendLine("'314', ")
                        strSql.AppendLine("'317'")
                        strSql.AppendLine(") AND ")

                    Case KinKbn.ZanSir      '前残仕入
                        strSql.AppendLine(" RTRIM(TUR.DENKU_CD) IN ('114','965','997') AND ")

                    Case KinKbn.ZanSiharai      '前残支払
                        strSql.AppendLine(" TUR.DEN_BNR_CD = '3' AND ")

                End Select
                '' 伝票年月日 
                If lngLoop = 9 Or lngLoop = 10 Then     '前残仕入・支払　の時
                    ' The two carried-forward kinds read vouchers dated strictly after the balance
                    ' record's ST_KAZN_YMD and strictly before KikanFr. All other kinds read
                    ' KikanFr to KikanTo inclusive. A voucher dated on KikanFr therefore counts in
                    ' the period, and one dated on ST_KAZN_YMD falls in neither window.
                    strSql.AppendLine(" TUR.DEN_YMD > ZAN.ST_KAZN_YMD AND")
                    strSql.AppendLine(" TUR.DEN_YMD < '" & Com06_ForSql(m_Joken.KikanFr, False) & "' AND")
                Else
                    strSql.AppendLine(" (TUR.DEN_YMD BETWEEN '" & Com06_ForSql(m_Joken.KikanFr, False) & "' AND '" & Com06_ForSql(m_Joken.KikanTo, False) & "') AND")
                End If
                ''仕入先名・支払先名
                strSql.AppendLine(m_JokenSql.ToString)
                ''会社コード
                strSql.AppendLine(" SK.KAISYA_CD = '" & gstrKaiCd & "' ")

                ' Grouping by payee gives one row per payee per amount kind. A payee with no
                ' matching vouchers gets no row for that kind.
                strSql.AppendLine("GROUP BY TUR.SIHSK_CD ")
                ' A failure ends the loop. Rows already inserted for earlier kinds stay until the
                ' next clearing delete in FncMakeWkTbl_1.
                If gcnnMain.RunSql(strSql.ToString, 0) <> 0 Then
                    PO_ErrMsg = "未払2次ワークの更新に失敗しました。(仕入支払データ)"
                    Exit Function
                End If

            Next

            FncMakeWk1_SirSiharaiData = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                st.GetMethod().ReflectedType.ToString & vbNewLine &
                st.GetMethod.Name
        Finally


        End Try
    End Function
    '============================================================================
    ' 機能      : 仕入合計・支払合計・前残・今残の更新
    ' 返り値    : 整数値 0=正常終了 0以外=エラー
    ' 引数      : PO_ErrMsg I/O エラー時 エラーメッセージ
    '============================================================================
    Private Function FncMakeWk1_TotalZan(ByRef PO_ErrMsg As String) As Integer
        ' Computes totals on every WLS33_MIHARAI_1 row of this terminal and company. Most rows
        ' carry a single amount kind, so each row's figures are partial. They become per-payee
        ' figures when FncMakeWk2_FromWk1 sums them, which works because every formula here is a
        ' plain sum.
        Dim strSql As New System.Text.StringBuilder

        FncMakeWk1_TotalZan = -255

        Try
            PO_ErrMsg = ""

            '' SQL生成
            strSql.Length = 0

            strSql.AppendLine("UPDATE WLS33_MIHARAI_1 SET ")
            strSql.AppendLine(" SIR_GOKEI = SIR_ZEIOFF + SIR_ZEI, ")
            strSql.AppendLine(" SHA_GOKEI = SHA_GENKIN + SHA_KOGITTE + SHA_FURIKOMI + SHA_TESUURYOU + SHA_TEGATA + SHA_NEBIKI + SHA_SOUSAI, ")
            ' Example: KAISI_ZAN 1000, ZENZAN_SIR 200 and ZENZAN_SHA -300 give ZENZAN 900. Adding
            ' SIR_ZEIOFF 500, SIR_ZEI 50 and payment columns totalling -400 gives KONZAN 1050.
            ' Every term is added, so the stored sign of each amount decides its effect on the
            ' balance.
            strSql.AppendLine(" ZENZAN = KAISI_ZAN + ZENZAN_SIR + ZENZAN_SHA, ")
            strSql.AppendLine(" KONZAN = KAISI_ZAN + ZENZAN_SIR + ZENZAN_SHA +  (SIR_ZEIOFF + SIR_ZEI) +  (SHA_GENKIN + SHA_KOGITTE + SHA_FURIKOMI + SHA_TESUURYOU + SHA_TEGATA + SHA_NEBIKI + SHA_SOUSAI) ")

            strSql.AppendLine("WHERE")
            strSql.AppendLine(" TANID = '" & gstrTanmatu & "' AND ")    'TANID
            strSql.AppendLine(" KAISYA_CD ='" & gstrKaiCd & "' ")       'KAISYA_CD

            If gcnnMain.RunSql(strSql.ToString, 0) <> 0 Then
                PO_ErrMsg = "未払1次ワークの更新に失敗しました。(合計、残高)"
                Exit Function
            End If

            FncMakeWk1_TotalZan = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                st.GetMethod().ReflectedType.ToString & vbNewLine &
                st.GetMethod.Name
        Finally

        End Try
    End Function
    '============================================================================
    ' 機能      : ＷＫテーブル作成 (ワーク2)
    ' 返り値    : 整数  0=正常終了 0以外=エラー
    ' 引数      : PO_ErrMsg I/O エラー時 エラーメッセージ
    '============================================================================
    Public Function FncMakeWkTbl_2(ByRef PO_ErrMsg As String) As Integer
        ' Second-stage driver. It clears WLS33_MIHARAI_2 for this terminal and company, builds it
        ' from WLS33_MIHARAI_1, then removes rows in a fixed series of deletes. Some deletes
        ' always run, others only when their Jogai flag is set. Progress and cancel are checked
        ' after each step, and it expects FncMakeWkTbl_1 to have run for the same terminal and
        ' company.
        Dim strSql As New System.Text.StringBuilder

        FncMakeWkTbl_2 = -255

        Try
            PO_ErrMsg = ""
            '進捗バー表示
            m_frmSyori.SetBarValue(7, 0, 0)
            '' ワークテーブルのクリア
            strSql.Length = 0
            strSql.AppendLine("DELETE FROM WLS33_MIHARAI_2 WHERE TANID = '" & gstrTanmatu & "' AND KAISYA_CD = '" & gstrKaiCd & "'")
            If gcnnMain.RunSql(strSql.ToString, 0) < 0 Then
                PO_ErrMsg = "ワークテーブルのクリアに失敗しました"
                Exit Function
            End If

            '' ワーク2の作成
            If FncMakeWk2_FromWk1(PO_ErrMsg) < 0 Then
                ' Only a negative result from FncMakeWk2_FromWk1 stops this stage.
                Exit Function
            End If

            m_frmSyori.CountUp(1)
            Application.DoEvents()

            If m_frmSyori.CancelClicked = True Then        '中止ボタン押下
                PO_ErrMsg = "処理を中止しました。"
                Exit Function
            End If

            ''***各集計区分別に削除
            ''*** 子の全てが発生0の時 ＋ 子があり発生0も除外されるレコードの削除 ★
            strSql.Length = 0
            ' Always removes all-zero rows whose supplier master lists a payee code different from
            ' the row's own code, whatever the Jogai options. The master is matched by SIRSK_CD =
            ' WL2.SIHSK_CD, with the company taken from gstrKaiCd on both sides.
            strSql.AppendLine("DELETE WL2 FROM WLS33_MIHARAI_2 AS WL2 ")
            strSql.AppendLine("INNER JOIN M42_SIRSK AS SK ON ")
            strSql.AppendLine("SK.SIRSK_CD=WL2.SIHSK_CD AND SK.KAISYA_CD= '" & gstrKaiCd & "' ")

            strSql.AppendLine("WHERE ")
            strSql.AppendLine("(SIR_ZEIOFF = 0 AND SIR_ZEI = 0 AND SIR_GOKEI = 0 AND SHA_GENKIN = 0 AND ")
            strSql.AppendLine(" SHA_KOGITTE = 0 AND SHA_FURIKOMI = 0 AND SHA_TESUURYOU = 0 AND SHA_TEGATA = 0 AND ")
            strSql.AppendLine(" SHA_NEBIKI = 0 AND SHA_SOUSAI = 0 AND SHA_GOKEI = 0 ) AND ")    '発生分が 0 で
            strSql.AppendLine("(ZEN_ZAN = 0) AND ")                                             '繰越残高が 0 で
            strSql.AppendLine("(KON_ZAN = 0) AND ")                                             '残高が 0 で
            strSql.AppendLine(" TANID = '" & gstrTanmatu & "' AND ")
            ' This test keeps all-zero rows whose code equals the master's own payee code. The
            ' later option-driven deletes decide what happens to those rows.
            strSql.AppendLine(" WL2.SIHSK_CD <> SK.SIHSK_CD AND ")
            strSql.AppendLine(" WL2.KAISYA_CD ='" & gstrKaiCd & "' ")

            If gcnnMain.RunSql(strSql.ToString, 0) < 0 Then
                PO_ErrMsg = "未払2次ワークの更新に失敗しました。(子の同時に全て０除外ﾚｺｰﾄﾞ削除)"
                Exit Function
            End If
            m_frmSyori.CountUp(1)
            Application.DoEvents()

            If m_frmSyori.CancelClicked = True Then        '中止ボタン押下
                PO_ErrMsg = "処理を中止しました。"
                Exit Function
            End If

            '' ***発生0チェックした時
            If m_Joken.Jogai_Hassei0 = True Then
                ' With the default options this removes every payee with no activity in the
                ' period, even one whose carried or closing balance is not zero.
                strSql.Length = 0
                strSql.AppendLine("DELETE FROM WLS33_MIHARAI_2 WHERE ")
                strSql.AppendLine("(SIR_ZEIOFF = 0 AND SIR_ZEI = 0 AND SIR_GOKEI = 0 AND SHA_GENKIN = 0 AND ")
                strSql.AppendLine(" SHA_KOGITTE = 0 AND SHA_FURIKOMI = 0 AND SHA_TESUURYOU = 0 AND SHA_TEGATA = 0 AND ")
                strSql.AppendLine(" SHA_NEBIKI = 0 AND SHA_SOUSAI = 0 AND SHA_GOKEI = 0 ) AND ")    '発生分が 0 で
                strSql.AppendLine(" TANID = '" & gstrTanmatu & "' AND ")
                strSql.AppendLine(" KAISYA_CD ='" & gstrKaiCd & "' ")

                If gcnnMain.RunSql(strSql.ToString, 0) < 0 Then
                    PO_ErrMsg = "未払2次ワークの更新に失敗しました。(発生0除外ﾚｺｰﾄﾞ削除)"
                    Exit Function
                End If
            End If
            m_frmSyori.CountUp(1)
            Application.DoEvents()

            If m_frmSyori.CancelClicked = True Then        '中止ボタン押下
                PO_ErrMsg = "処理を中止しました。"
                Exit Function
            End If

            m_frmSyori.CountUp(1)
            Application.DoEvents()

            If m_frmSyori.CancelClicked = True Then        '中止ボタン押下
                PO_ErrMsg = "処理を中止しました。"
                Exit Function
            End If

            '***残高ゼロは出力しない時　→　残高０の子の削除 ★
            If m_Joken.Jogai_EndZan0 = True Then
                ' Removes rows with a zero closing balance, whatever their activity or carried
                ' balance.
                strSql.Length = 0
                strSql.AppendLine("DELETE FROM WLS33_MIHARAI_2 ")
                strSql.AppendLine("WHERE ")
                strSql.AppendLine("(KON_ZAN = 0) AND ")                                             '残高が 0 で
                strSql.AppendLine(" TANID = '" & gstrTanmatu & "' AND ")
                strSql.AppendLine(" KAISYA_CD ='" & gstrKaiCd & "' ")

                If gcnnMain.RunSql(strSql.ToString, 0) < 0 Then
                    PO_ErrMsg = "未払2次ワークの更新に失敗しました。(終了残高0除外ﾚｺｰﾄﾞ削除)"
                    Exit Function
                End If
            End If
            m_frmSyori.CountUp(1)
            Application.DoEvents()

            If m_frmSyori.CancelClicked = True Then        '中止ボタン押下
                PO_ErrMsg = "処理を中止しました。"
                Exit Function
            End If

            '***出力対象外条件「全て0の時」 → 子の全てが０の時　→　全て０の子の削除
            If m_Joken.Jogai_All0 = True Then
                ' This delete is stricter than the activity-zero delete, so every row it matches
                ' is already gone when Jogai_Hassei0 is True. It only changes the output when that
                ' option is off.
                strSql.Length = 0
                strSql.AppendLine("DELETE FROM WLS33_MIHARAI_2 ")
                strSql.AppendLine("WHERE ")
                strSql.AppendLine("(SIR_ZEIOFF = 0 AND SIR_ZEI = 0 AND SIR_GOKEI = 0 AND SHA_GENKIN = 0 AND ")
                strSql.AppendLine(" SHA_KOGITTE = 0 AND SHA_FURIKOMI = 0 AND SHA_TESUURYOU = 0 AND SHA_TEGATA = 0 AND ")
                strSql.AppendLine(" SHA_NEBIKI = 0 AND SHA_SOUSAI = 0 AND SHA_GOKEI = 0 ) AND ")    '発生分が 0 で
                strSql.AppendLine("(ZEN_ZAN = 0) AND ")                                             '繰越残高が 0 で
                strSql.AppendLine("(KON_ZAN = 0) AND ")                                             '残高が 0 で
                strSql.AppendLine(" TANID = '" & gstrTanmatu & "' AND ")
                strSql.AppendLine(" KAISYA_CD ='" & gstrKaiCd & "' ")

                If gcnnMain.RunSql(strSql.ToString, 0) < 0 Then
                    PO_ErrMsg = "未払2次ワークの更新に失敗しました。(同時に全て０除外ﾚｺｰﾄﾞ削除)"
                    Exit Function
                End If
            End If
            m_frmSyori.CountUp(1)
            Application.DoEvents()

            If m_frmSyori.CancelClicked = True Then        '中止ボタン押下
                PO_ErrMsg = "処理を中止しました。"
                Exit Function
            End If

            '***使用区分OFFで全て０のレコードの削除
            strSql.Length = 0
            ' Always runs. Among all-zero rows, it collects the supplier codes whose master has
            ' SIYO_KBN = 0, then deletes every work row that carries one of those supplier codes.
            strSql.AppendLine("DELETE FROM WLS33_MIHARAI_2 ")
            strSql.AppendLine("WHERE ")
            strSql.AppendLine(" TANID = '" & gstrTanmatu & "' AND KAISYA_CD ='" & gstrKaiCd & "' AND ")
            strSql.AppendLine(" SIRSK_CD IN ( ")
            strSql.AppendLine(" SELECT WK.SIRSK_CD FROM ")
            strSql.AppendLine(" WLS33_MIHARAI_2 AS WK ")
            strSql.AppendLine(" INNER JOIN M42_SIRSK AS SK ON ")
            strSql.AppendLine(" SK.SIYO_KBN = 0 AND ")
            strSql.AppendLine(" SK.SIRSK_CD = WK.SIRSK_CD AND SK.KAISYA_CD = WK.KAISYA_CD ")
            strSql.AppendLine("WHERE ")
            strSql.AppendLine(" WK.ZEN_ZAN = 0 AND WK.SIR_ZEIOFF = 0 AND ")
            strSql.AppendLine(" WK.SIR_ZEI = 0 AND WK.SIR_GOKEI = 0 AND ")
            strSql.AppendLine(" WK.SHA_GENKIN = 0 AND WK.SHA_KOGITTE = 0 AND WK.SHA_FURIKOMI = 0 AND ")
            strSql.AppendLine(" WK.SHA_TESUURYOU = 0 AND WK.SHA_TEGATA = 0 AND WK.SHA_NEBIKI = 0 AND ")
            strSql.AppendLine(" WK.SHA_SOUSAI = 0 AND WK.SHA_GOKEI = 0 AND WK.KON_ZAN = 0 AND ")
            strSql.AppendLine(" WK.TANID = '" & gstrTanmatu & "' AND ")
            strSql.AppendLine(" WK.KAISYA_CD ='" & gstrKaiCd & "' ")
            strSql.AppendLine(")")

            If gcnnMain.RunSql(strSql.ToString, 0) < 0 Then
                PO_ErrMsg = "未払2次ワークの更新に失敗しました。(使用区分OFFﾚｺｰﾄﾞ削除)"
                Exit Function
            End If
            m_frmSyori.CountUp(1)
            Application.DoEvents()

            If m_frmSyori.CancelClicked = True Then        '中止ボタン押下
                PO_ErrMsg = "処理を中止しました。"
                Exit Function
            End If

            ' Reached only after every delete succeeded and no cancel was seen.
            FncMakeWkTbl_2 = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                st.GetMethod().ReflectedType.ToString & vbNewLine &
                st.GetMethod.Name
        Finally

        End Try

    End Function
    '============================================================================
    ' 機能      : 未払2次ワークテーブルの作成
    ' 返り値    : 整数値 0=正常終了 0以外=エラー
    ' 引数      : PO_ErrMsg I/O エラー時 エラーメッセージ
    '============================================================================
    Private Function FncMakeWk2_FromWk1(ByRef PO_ErrMsg As String) As Integer
        ' Folds WLS33_MIHARAI_1 into one row per payee. The inner query sums every column by
        ' SIHSK_CD, and the result is joined to the supplier master whose SIRSK_CD equals that
        ' payee code, which supplies code, name and kana. A payee code with no master record of
        ' this company produces no row.
        Dim strSql As New System.Text.StringBuilder

        FncMakeWk2_FromWk1 = -255

        Try
            PO_ErrMsg = ""

            '' SQL生成
            strSql.Length = 0

            strSql.AppendLine("INSERT INTO WLS33_MIHARAI_2")
            strSql.AppendLine(" (")
            strSql.AppendLine("TANID, ")
            strSql.AppendLine("KAISYA_CD, ")
            strSql.AppendLine("GROUP_CD, ")   '分類コード
            strSql.AppendLine("GROUP_RM, ")
            strSql.AppendLine("SYUK_FL, ")
            strSql.AppendLine("SIHSK_CD, ")
            strSql.AppendLine("SIRSK_CD, ")
            strSql.AppendLine("SIRSK_RM, ")
            strSql.AppendLine("SIRSK_KM, ")
            strSql.AppendLine("ZEN_ZAN, ")
            strSql.AppendLine("SIR_ZEIOFF, ")
            strSql.AppendLine("SIR_ZEI, ")
            strSql.AppendLine("SIR_GOKEI, ")
            strSql.AppendLine("SHA_GENKIN, ")
            strSql.AppendLine("SHA_KOGITTE, ")
            strSql.AppendLine("SHA_FURIKOMI, ")
            strSql.AppendLine("SHA_TESUURYOU, ")
            strSql.AppendLine("SHA_TEGATA, ")
            strSql.AppendLine("SHA_NEBIKI, ")
            strSql.AppendLine("SHA_SOUSAI, ")
            strSql.AppendLine("SHA_GOKEI, ")
            strSql.AppendLine("KON_ZAN, ")
            strSql.AppendLine(" TRK_YMD , ")
            strSql.AppendLine(" MNT_YMD , ")
            strSql.AppendLine("INPMAN")      '入力担当者コード
            strSql.AppendLine(")")
            strSql.AppendLine(" SELECT ")
            strSql.AppendLine(" '" & gstrTanmatu & "', ")
            strSql.AppendLine(" '" & gstrKaiCd & "', ")
            ' GROUP_CD and GROUP_RM take classification 1 for the Bnr1 layouts, the sales staff
            ' for the Tanto layouts, and fixed strings of 4 and 10 spaces otherwise. The fixed
            ' strings put every payee of an ungrouped layout into a single group. IsNull turns a
            ' missing name into one space.
            Select Case m_Joken.Tyohyo      '(ワーク1)
                Case TyohyoSyu.Bnr1, TyohyoSyu.Bnr1Kana     '1=分類順
                    strSql.AppendLine(" SK.SIRSK_BNR_CD1, ")                    '分類コード
                    strSql.AppendLine(" IsNull(BNR1.SIRSK_BNR_NM, ' '), ")   '分類名称
                Case TyohyoSyu.Tanto, TyohyoSyu.TantoKana      '2=担当者
                    strSql.AppendLine(" SK.EIG_TNT_CD, ")                       '担当者コード
                    strSql.AppendLine(" IsNull(TN.TAN_RM, ' '), ")           '担当者名称
                Case Else                                               'スペース
                    strSql.AppendLine(" '" & Space(4) & "', ")                 '分類コード
                    strSql.AppendLine(" '" & Space(10) & "', ")                '分類名称
            End Select
            strSql.AppendLine(" 0, ")                            'SYUK_FL  
            ' Append without a line break is enough here because the next fragment starts with a
            ' space.
            strSql.Append(" WK.SIHSK_CD, ")
            strSql.AppendLine(" SK.SIRSK_CD, ")
            strSql.AppendLine(" SK.SIRSK_RM, ")
            strSql.AppendLine(" SK.SIRSK_KM, ")
            strSql.AppendLine(" WK.ZENZAN, ")
            strSql.AppendLine(" WK.SIR_ZEIOFF, ")
            strSql.AppendLine(" WK.SIR_ZEI, ")
            strSql.AppendLine(" WK.SIR_GOKEI, ")
            strSql.AppendLine(" WK.SHA_GENKIN, ")
            strSql.AppendLine(" WK.SHA_KOGITTE, ")
            strSql.AppendLine(" WK.SHA_FURIKOMI, ")
            strSql.AppendLine(" WK.SHA_TESUURYOU, ")
            strSql.AppendLine(" WK.SHA_TEGATA, ")
            strSql.AppendLine(" WK.SHA_NEBIKI, ")
            strSql.AppendLine(" WK.SHA_SOUSAI, ")
            strSql.AppendLine(" WK.SHA_GOKEI, ")
            strSql.AppendLine(" WK.KONZAN, ")
            strSql.AppendLine("'" & gcnnMain.GetSvrTime(False) & "', ")
            strSql.AppendLine("'" & gcnnMain.GetSvrTime(False) & "', ")
            strSql.AppendLine(" '" & gstrInpMan & "' ")         '入力担当者コード
            strSql.AppendLine("FROM")
            strSql.AppendLine(" M42_SIRSK AS SK ")
            ' This Select Case must cover the same layouts as the column list above, because that
            ' list refers to BNR1 and TN. Left joins keep suppliers that have no classification or
            ' staff record.
            Select Case m_Joken.Tyohyo      '(ワーク1)
                Case TyohyoSyu.Bnr1, TyohyoSyu.Bnr1Kana     '1=分類順
                    strSql.AppendLine(" LEFT JOIN M41_SIRSK_BNR AS BNR1 ON ")
                    strSql.AppendLine(" BNR1.SIRSK_BNR_KBN = '1' AND ")             '分類区分
                    strSql.AppendLine(" BNR1.SIRSK_BNR_CD = SK.SIRSK_BNR_CD1 AND BNR1.KAISYA_CD = SK.KAISYA_CD ")

                Case TyohyoSyu.Tanto, TyohyoSyu.TantoKana     '2=担当者
                    strSql.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ")
                    strSql.AppendLine(" TN.TAN_CD = SK.EIG_TNT_CD AND ")             '担当者コード
                    strSql.AppendLine(" TN.KAISYA_CD = SK.KAISYA_CD ")
            End Select
            strSql.AppendLine(" INNER JOIN (")
            strSql.AppendLine(" SELECT ")
            strSql.AppendLine(" SIHSK_CD, ")
            ' The sums keep their source column names so the outer SELECT can read them as
            ' WK.ZENZAN, WK.KONZAN and so on. The insert maps them by position onto ZEN_ZAN and
            ' KON_ZAN.
            strSql.AppendLine(" SUM(ZENZAN) AS ZENZAN, ")
            strSql.AppendLine(" SUM(SIR_ZEIOFF) AS SIR_ZEIOFF, ")
            strSql.AppendLine(" SUM(SIR_ZEI) AS SIR_ZEI, ")
            strSql.AppendLine(" SUM(SIR_GOKEI) AS SIR_GOKEI, ")
            strSql.AppendLine(" SUM(SHA_GENKIN) AS SHA_GENKIN, ")
            strSql.AppendLine(" SUM(SHA_KOGITTE) AS SHA_KOGITTE, ")
            strSql.AppendLine(" SUM(SHA_FURIKOMI) AS SHA_FURIKOMI, ")
            strSql.AppendLine(" SUM(SHA_TESUURYOU) AS SHA_TESUURYOU, ")
            strSql.AppendLine(" SUM(SHA_TEGATA) AS SHA_TEGATA, ")
            strSql.AppendLine(" SUM(SHA_NEBIKI) AS SHA_NEBIKI, ")
            strSql.AppendLine(" SUM(SHA_SOUSAI) AS SHA_SOUSAI, ")
            strSql.AppendLine(" SUM(SHA_GOKEI) AS SHA_GOKEI, ")
            strSql.AppendLine(" SUM(KONZAN) AS KONZAN ")
            strSql.AppendLine(" FROM WLS33_MIHARAI_1 ")
            strSql.AppendLine(" WHERE  ")
            strSql.AppendLine(" TANID = '" & gstrTanmatu & "' AND ")
            strSql.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")
            strSql.AppendLine(" GROUP BY SIHSK_CD ")
            strSql.AppendLine(" ) AS WK ON ")
            ' The work rows are limited to this company inside the subquery, so the WHERE below
            ' only needs to filter the supplier side.
            strSql.AppendLine(" WK.SIHSK_CD = SK.SIRSK_CD ")
            strSql.AppendLine("WHERE ")
            strSql.AppendLine(" SK.KAISYA_CD = '" & gstrKaiCd & "'")

            If gcnnMain.RunSql(strSql.ToString, 0) < 0 Then
                PO_ErrMsg = "未払2次ワークの更新に失敗しました。"
                Exit Function
            End If

            FncMakeWk2_FromWk1 = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                st.GetMethod().ReflectedType.ToString & vbNewLine &
                st.GetMethod.Name
        Finally


        End Try
    End Function

End Module
