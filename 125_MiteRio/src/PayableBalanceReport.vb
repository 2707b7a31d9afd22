''' <summary>
''' Builds an accounts-payable balance list per supplier through two work tables, then reads it back
''' for printing or display. FncMakeWkTbl_1 turns the selection in m_Joken into a shared WHERE
''' fragment and clears this terminal's rows in WLS30_KAIKAKE_1. It then inserts an opening-balance
''' row and up to fourteen amount rows per supplier, and fills per-row totals and balances.
''' FncMakeWkTbl_2 rebuilds WLS30_KAIKAKE_2 by summing those rows per supplier, attaching the
''' grouping chosen by the print order and deleting rows rejected by the zero-exclusion rules.
''' GetData unions supplier rows, optional group totals and a company total from WLS30_KAIKAKE_2 and
''' sorts them. Every work row is keyed by gstrTanmatu and gstrKaiCd, and each stage reads what the
''' previous one wrote, so they must run in that order.
''' </summary>
Module PayableBalanceReport
#Region "定数宣言"
    '印字順
    Public Enum TyohyoSyu As Integer
        ''' <summary>
        ''' Print order for the report. Cd and Kana have no grouping, so GetData skips group totals
        ''' for them. Bnr1, Tanto and Tiku group by supplier classification 1, person in charge and
        ''' district code. The Kana variants sort supplier rows by SIRSK_KM instead of SIHSK_CD.
        ''' </summary>
        Cd = 0
        Bnr1 = 1
        Tanto = 2
        Kana = 3
        Bnr1Kana = 4
        TantoKana = 5
        Tiku = 6
    End Enum

    '自社出力
    Public Enum JisyaSyuturyoku As Integer
        ''' <summary>
        ''' Ari adds no condition, Nasi excludes suppliers whose SIRSK_SYUBETU is 1, and Nomi keeps
        ''' only those suppliers; SubMakeJokenSql turns this into SQL.
        ''' </summary>
        Ari = 0
        Nasi = 1
        Nomi = 2
    End Enum

    '対象伝区
    Public Enum Taisyo As Integer
        Mae = 0
        Kai = 1
        All = 2
    End Enum
#Region "金額区分定数"
    ''' <summary>
    '''金額区分定数
    ''' </summary>
    Public Enum KinKbn As Integer
        ''' <summary>
        ''' The values double as the loop counter 0 to 13 in FncMakeWk1_SirSiharaiData, where each
        ''' value picks the target column, the DATA_TYPE text, the amount expression and the voucher
        ''' filter. Renumbering or reordering members changes which vouchers land in which column,
        ''' and the case blocks there also use the bare numbers 0 to 3, 4 and 12.
        ''' </summary>
        Siire = 0
        Henpin = 1
        Nebiki = 2
        Keihi = 3
        Sirzei = 4
        SirTotal = 5
        ShaGenkin = 6
        ShaKogitte = 7
        ShaFurikomi = 8
        ShaTegata = 9
        ShaNebiki = 10
        ShaSousai = 11
        ''' <summary>
        ''' ZanKaikake and ZanSiharai collect vouchers dated after the stored balance date and
        ''' before KikanFr, and they feed ZENZAN in FncMakeWk1_TotalZan.
        ''' </summary>
        ZanKaikake = 12
        ZanSiharai = 13
    End Enum
#End Region
#End Region

#Region "構造体宣言"
    ''' <summary>
    ''' Report selection held in m_Joken. SubMakeJokenSql reads the supplier filters and Jisya,
    ''' FncMakeWk1_SirSiharaiData the period and tax method, FncMakeWkTbl_2 the exclusion flags, and
    ''' the SQL builders the print order and DenkuSyosai.
    ''' </summary>
    Public Structure Joken


        Dim Tyohyo As TyohyoSyu         '印字順

        ''' <summary>
        ''' The period bounds are pasted into the SQL as text and compared with TUR.DEN_YMD. They
        ''' must use that column's format for the comparison to order correctly. KikanFr also closes
        ''' the pre-period balance window.
        ''' </summary>
        Dim KikanFr As String           '対象期間(開始)
        Dim KikanTo As String           '対象期間(終了)

        ''' <summary>
        ''' An empty string at either end leaves that side of the supplier code range open.
        ''' </summary>
        Dim SihskCdFr As String         '仕入先コード範囲(開始)
        Dim SihskCdTo As String         '仕入先コード範囲(終了)
        ''' <summary>
        ''' For these codes an empty string means no filter; any other value becomes an equality
        ''' test on the supplier master SK.
        ''' </summary>
        Dim SirTanCd As String          '担当者コード
        Dim SirTikuCd As String         '地区コード
        Dim SirskKbn1 As String         '仕入先区分１
        Dim SirskKbn2 As String         '仕入先区分２
        Dim SirskKbn3 As String         '仕入先区分３
        Dim SirskKbn4 As String         '仕入先区分４
        Dim SirskKbn5 As String         '仕入先区分５
        Dim SirJigyouCd As String       '事業所コード

        ''' <summary>
        ''' Chooses between per-line tax (KAIK_ZEI) and bulk tax (KAIK_IKKATUZEI), but only for the
        ''' tax column and the pre-period purchase column.
        ''' </summary>
        Dim ZeiSyutuHou As FKDef.genmZeiSansyutu        '税抜き方法
        ''' <summary>
        ''' Read only by FncMakeWkTbl_2. Every row Jogai_All0 deletes would also be deleted by
        ''' Jogai_Hassei0, so Jogai_All0 changes the output only when Jogai_Hassei0 is off.
        ''' </summary>
        Dim Jogai_Hassei0 As Boolean        '発生０除外する
        Dim Jogai_StartZan0 As Boolean      '開始残高０除外する
        Dim Jogai_EndZan0 As Boolean        '最終残高０除外する
        Dim Jogai_All0 As Boolean           '全て０除外する

        Dim Jisya As JisyaSyuturyoku    '自社区分の出力
        ''' <summary>
        ''' When True, the result sets carry each amount column separately, giving 15 numeric
        ''' columns. When False, purchases are folded into SIR_NUKI and cash, cheque and transfer
        ''' payments into SHA_GENYOKIN, giving 10 numeric columns.
        ''' </summary>
        Dim DenkuSyosai As Boolean      '伝区別金額を印字する

        Dim Taisyo As Taisyo
        ''' <summary>
        ''' Resets every condition to its default: text filters empty, code order, supplier type
        ''' included, and amounts by voucher class not detailed. The office code is prefilled with
        ''' gstrInpJigyou only when gunyKNSK_INIT_JIGYOU selects the login office. The tax method
        ''' comes from the global gunyZEI_SANSYUTU.
        ''' </summary>
        Public Sub Initialize()

            Tyohyo = TyohyoSyu.Cd
            KikanFr = ""
            KikanTo = ""
            SihskCdFr = ""
            SihskCdTo = ""
            SirTanCd = ""
            SirTikuCd = ""
            SirskKbn1 = ""
            SirskKbn2 = ""
            SirskKbn3 = ""
            SirskKbn4 = ""
            SirskKbn5 = ""
            If gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                SirJigyouCd = gstrInpJigyou
            Else
                SirJigyouCd = ""
            End If
            ZeiSyutuHou = gunyZEI_SANSYUTU
            ' By default, rows with no movement in the period and rows that are zero throughout
            ' are dropped, while rows whose only zero is the opening or closing balance are kept.
            Jogai_Hassei0 = True
            Jogai_StartZan0 = False
            Jogai_EndZan0 = False
            Jogai_All0 = True
            Jisya = JisyaSyuturyoku.Ari
            DenkuSyosai = False
            Taisyo = Taisyo.Kai
        End Sub
    End Structure
#End Region
    ''' <summary>
    ''' Shared WHERE fragment rebuilt by SubMakeJokenSql and appended as is by FncMakeWk1_ZanData
    ''' and FncMakeWk1_SirSiharaiData. Each clause ends with AND, so another predicate must follow
    ''' it. It uses the aliases ZAN and SK, which both queries define.
    ''' </summary>
    Public m_JokenSql As New System.Text.StringBuilder

#Region "表示データ取得"
    ''' <summary>
    ''' 印刷データ取得
    ''' </summary>
    ''' <remarks>印刷及び表示データを取得します。</remarks>
    Public Function GetData(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim SQL As New System.Text.StringBuilder
        ' Stays the result on every early exit and on exceptions. Return 0 is reached only after
        ' the adapter call succeeds.
        GetData = -255

        Try
            PO_ErrMsg = ""

            'データ取得
            SQL.Length = 0
            ' The three SELECTs are wrapped in a derived table so one ORDER BY covers them. UNION
            ' takes column names from the first SELECT, so the unaliased SUM columns of the total
            ' queries bind under the detail names. UNION also drops exact duplicate rows.
            SQL.Append("SELECT * FROM (")
            SQL.Append(SubMakeSql_GetSirsk())
            SQL.Append("UNION ")
            ' Group totals are skipped for Cd and Kana because FncMakeWk2_FromWk1 gives every row
            ' the same blank group code there. A group total would then repeat the company total.
            If m_Joken.Tyohyo <> TyohyoSyu.Cd And m_Joken.Tyohyo <> TyohyoSyu.Kana Then
                SQL.Append(SubMakeSql_GetGroupKei())
                SQL.Append("UNION ")
            End If
            SQL.Append(SubMakeSql_GetKaisyaKei())
            SQL.Append(") AS A ")
            ' SORT_KEY1 puts the company total (10) after everything else, GROUP_CD keeps each
            ' group together, and SORT_KEY2 puts a group's total (1) after its suppliers (0).
            ' Example: group A suppliers 0/0, the A total 0/1, group B suppliers 0/0, its total
            ' 0/1, then the company total 10/10.
            SQL.Append(" ORDER BY SORT_KEY1, GROUP_CD, SORT_KEY2, ")
            ' Within a group, the kana orders sort suppliers by kana name and the other orders by
            ' payee code.
            Select Case m_Joken.Tyohyo
                Case TyohyoSyu.Kana, TyohyoSyu.Bnr1Kana, TyohyoSyu.TantoKana
                    SQL.Append(" SIRSK_KM ")
                Case Else
                    SQL.Append(" SIHSK_CD ")
            End Select

            '実行
            If gcnnMain.ExecuteAdapter(SQL.ToString, PO_ds, "") < 0 Then
                PO_ErrMsg = "買掛残高一覧データの読み込みに失敗しました"
                Exit Function
            End If


            Return 0                '読み込み成功
        Catch ex As Exception
            ' Frame 0 of a StackTrace created here is the current method, so the message is the
            ' exception text followed by the module and method name.
            Dim sFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sFrame.GetMethod.ReflectedType.ToString & vbCrLf & sFrame.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' 仕入台帳部分SQL
    ''' </summary>
    Public Function SubMakeSql_GetSirsk() As String
        ' Builds the supplier-detail SELECT over this terminal's WLS30_KAIKAKE_2 rows, with both
        ' sort keys 0 so suppliers come before their group's total. The column list follows
        ' m_Joken.DenkuSyosai the same way as the two total builders, which the UNION in GetData
        ' depends on.
        Dim SQL As New System.Text.StringBuilder

        SQL.Length = 0
        SQL.Append("SELECT ")
        SQL.Append("0 AS SORT_KEY1, ")
        SQL.Append("0 AS SORT_KEY2, ")
        SQL.Append("WK.GROUP_CD, ")
        SQL.Append("WK.GROUP_RM, ")
        SQL.Append("WK.SIHSK_CD, ")
        ' When the work row's payee code is empty, the name stored in the work row is used.
        ' Otherwise the master abbreviation is used, or an empty string when the LEFT JOIN finds
        ' no master row.
        SQL.AppendLine(" (CASE WHEN WK.SIHSK_CD = '' THEN WK.SIRSK_RM ELSE ISNULL(SK.SIRSK_RM, '') END ) AS SIRSK_RM,")
        SQL.AppendLine(" ISNULL(SK.SIRSK_KM, '') AS SIRSK_KM,")
        SQL.Append("WK.ZEN_ZAN, ")
        If m_Joken.DenkuSyosai = False Then
            ' Summary mode adds the four purchase-side columns into one pre-tax figure. Example:
            ' SIIRE 1000, HENPIN -100, NEBIKI -50 and KEIHI 20 give SIR_NUKI 870.
            SQL.Append("(WK.SIR_SIIRE + WK.SIR_HENPIN + WK.SIR_NEBIKI + WK.SIR_KEIHI) AS SIR_NUKI, ")
            SQL.Append("WK.SIR_ZEI, ")
            SQL.Append("WK.SIR_GOKEI, ")
            SQL.Append("(WK.SHA_GENKIN + WK.SHA_KOGITTE + WK.SHA_FURIKOMI) AS SHA_GENYOKIN, ")
            SQL.Append("WK.SHA_TEGATA, ")
            SQL.Append("WK.SHA_NEBIKI, ")
            SQL.Append("WK.SHA_SOUSAI, ")
            SQL.Append("WK.SHA_GOKEI, ")
        Else
            SQL.Append("WK.SIR_SIIRE, ")
            SQL.Append("WK.SIR_HENPIN, ")
            SQL.Append("WK.SIR_NEBIKI, ")
            SQL.Append("WK.SIR_KEIHI, ")
            SQL.Append("WK.SIR_ZEI, ")
            SQL.Append("WK.SIR_GOKEI, ")
            SQL.Append("WK.SHA_GENKIN, ")
            SQL.Append("WK.SHA_KOGITTE, ")
            SQL.Append("WK.SHA_FURIKOMI, ")
            SQL.Append("WK.SHA_TEGATA, ")
            SQL.Append("WK.SHA_NEBIKI, ")
            SQL.Append("WK.SHA_SOUSAI, ")
            SQL.Append("WK.SHA_GOKEI, ")
        End If
        SQL.Append("WK.KON_ZAN ")

        SQL.Append("FROM WLS30_KAIKAKE_2 AS WK ")
        ' The LEFT JOIN keeps work rows whose supplier is missing from the master; their kana name
        ' becomes an empty string.
        SQL.Append(" LEFT JOIN M42_SIRSK AS SK ON ")
        SQL.Append(" SK.SIRSK_CD = WK.SIHSK_CD AND SK.KAISYA_CD = WK.KAISYA_CD ")
        SQL.Append("WHERE ")
        ' Only this terminal's and company's rows are read, so work data left by other terminals
        ' does not enter the report.
        SQL.Append(" WK.TANID = '" & gstrTanmatu & "' AND WK.KAISYA_CD = '" & gstrKaiCd & "' ")

        Return SQL.ToString

    End Function

    ''' <summary>
    ''' 仕入グループ計SQL
    ''' </summary>
    Public Function SubMakeSql_GetGroupKei() As String
        ' Builds one total row per GROUP_CD and GROUP_RM pair, with SORT_KEY2 1 so it sorts after
        ' that group's suppliers. The payee code and kana name are empty.
        Dim SQL As New System.Text.StringBuilder

        SQL.Length = 0
        SQL.Append("SELECT ")
        SQL.Append("0 AS SORT_KEY1, ")
        SQL.Append("1 AS SORT_KEY2, ")
        SQL.Append("WK.GROUP_CD, ")
        SQL.Append("WK.GROUP_RM, ")
        SQL.Append("'' AS SIHSK_CD, ")
        ' The label is the group name framed by full-width asterisks and ideographic spaces
        ' (ChrW(&H3000)) with the total marker 計. It is concatenated in SQL from the column value.
        SQL.Append("('＊" & ChrW(&H3000) & "' + WK.GROUP_RM + '計" & ChrW(&H3000) & "＊') AS SIRSK_RM, ")

        SQL.Append("'' AS SIRSK_KM, ")
        SQL.Append("SUM(WK.ZEN_ZAN) AS ZEN_ZAN, ")
        If m_Joken.DenkuSyosai = False Then
            SQL.Append("(SUM(WK.SIR_SIIRE) + SUM(WK.SIR_HENPIN) + SUM(WK.SIR_NEBIKI) + SUM(WK.SIR_KEIHI)) AS SIR_NUKI, ")
            ' These SUMs have no alias and take the detail query's column names under UNION, so
            ' their order must match SubMakeSql_GetSirsk column for column.
            SQL.Append("SUM(WK.SIR_ZEI), ")
            SQL.Append("SUM(WK.SIR_GOKEI), ")
            SQL.Append("(SUM(WK.SHA_GENKIN) + SUM(WK.SHA_KOGITTE) + SUM(WK.SHA_FURIKOMI) ) AS SHA_GENYOKIN, ")
            SQL.Append("SUM(WK.SHA_TEGATA), ")
            SQL.Append("SUM(WK.SHA_NEBIKI), ")
            SQL.Append("SUM(WK.SHA_SOUSAI), ")
            SQL.Append("SUM(WK.SHA_GOKEI), ")
        Else
            SQL.Append("SUM(WK.SIR_SIIRE), ")
            SQL.Append("SUM(WK.SIR_HENPIN), ")
            SQL.Append("SUM(WK.SIR_NEBIKI), ")
            SQL.Append("SUM(WK.SIR_KEIHI), ")
            SQL.Append("SUM(WK.SIR_ZEI), ")
            SQL.Append("SUM(WK.SIR_GOKEI), ")
            SQL.Append("SUM(WK.SHA_GENKIN), ")
            SQL.Append("SUM(WK.SHA_KOGITTE), ")
            SQL.Append("SUM(WK.SHA_FURIKOMI), ")
            SQL.Append("SUM(WK.SHA_TEGATA), ")
            SQL.Append("SUM(WK.SHA_NEBIKI), ")
            SQL.Append("SUM(WK.SHA_SOUSAI), ")
            SQL.Append("SUM(WK.SHA_GOKEI), ")
        End If
        SQL.Append("SUM(WK.KON_ZAN) ")

        SQL.Append("FROM WLS30_KAIKAKE_2 AS WK ")
        SQL.Append("WHERE ")
        SQL.Append(" WK.TANID = '" & gstrTanmatu & "' AND WK.KAISYA_CD = '" & gstrKaiCd & "' ")

        ' Grouping by both code and name means one code stored with two different names would
        ' produce two total rows.
        SQL.Append("GROUP BY WK.GROUP_CD, WK.GROUP_RM ")

        Return SQL.ToString

    End Function

    ''' <summary>
    ''' 仕入会社計SQL
    ''' </summary>
    Public Function SubMakeSql_GetKaisyaKei() As String
        ' Builds the single company-wide total over all of this terminal's rows. With no GROUP BY,
        ' it returns one row even when there are no work rows; the SUMs are then NULL.
        Dim SQL As New System.Text.StringBuilder

        SQL.Length = 0
        SQL.Append("SELECT ")
        ' Keys of 10 sort this row after every supplier and group-total row, whose SORT_KEY1 is 0.
        SQL.Append("10 AS SORT_KEY1, ")
        SQL.Append("10 AS SORT_KEY2, ")
        SQL.Append("'' AS GROUP_CD, ")
        SQL.Append("'' AS GROUP_RM, ")
        ' The payee code here is an ideographic space rather than empty, so this row differs from
        ' group totals in that column.
        SQL.Append("'" & ChrW(&H3000) & "' AS SIHSK_CD, ")
        ' The company name from gstrKaiRyk passes through Com06_ForSql before it is placed inside
        ' the SQL string literal.
        SQL.Append("('＊" & ChrW(&H3000) & Com06_ForSql(gstrKaiRyk, False) & "計" & ChrW(&H3000) & "＊') AS SIRSK_RM, ")
        SQL.Append("'' AS SIRSK_KM, ")

        SQL.Append("SUM(WK.ZEN_ZAN) AS ZEN_ZAN, ")
        If m_Joken.DenkuSyosai = False Then
            SQL.Append("(SUM(WK.SIR_SIIRE) + SUM(WK.SIR_HENPIN) + SUM(WK.SIR_NEBIKI) + SUM(WK.SIR_KEIHI)) AS SIR_NUKI, ")
            SQL.Append("SUM(WK.SIR_ZEI), ")
            SQL.Append("SUM(WK.SIR_GOKEI), ")
            SQL.Append("(SUM(WK.SHA_GENKIN) + SUM(WK.SHA_KOGITTE) + SUM(WK.SHA_FURIKOMI) ) AS SHA_GENYOKIN, ")
            SQL.Append("SUM(WK.SHA_TEGATA), ")
            SQL.Append("SUM(WK.SHA_NEBIKI), ")
            SQL.Append("SUM(WK.SHA_SOUSAI), ")
            SQL.Append("SUM(WK.SHA_GOKEI), ")
        Else
            SQL.Append("SUM(WK.SIR_SIIRE), ")
            SQL.Append("SUM(WK.SIR_HENPIN), ")
            SQL.Append("SUM(WK.SIR_NEBIKI), ")
            SQL.Append("SUM(WK.SIR_KEIHI), ")
            SQL.Append("SUM(WK.SIR_ZEI), ")
            SQL.Append("SUM(WK.SIR_GOKEI), ")
            SQL.Append("SUM(WK.SHA_GENKIN), ")
            SQL.Append("SUM(WK.SHA_KOGITTE), ")
            SQL.Append("SUM(WK.SHA_FURIKOMI), ")
            SQL.Append("SUM(WK.SHA_TEGATA), ")
            SQL.Append("SUM(WK.SHA_NEBIKI), ")
            SQL.Append("SUM(WK.SHA_SOUSAI), ")
            SQL.Append("SUM(WK.SHA_GOKEI), ")
        End If
        SQL.Append("SUM(WK.KON_ZAN) ")

        SQL.Append("FROM WLS30_KAIKAKE_2 AS WK ")
        SQL.Append("WHERE ")
        SQL.Append(" WK.TANID = '" & gstrTanmatu & "' AND WK.KAISYA_CD = '" & gstrKaiCd & "' ")

        Return SQL.ToString

    End Function
#End Region

#Region "第１段階 - 仕入台帳サマリーを作成する"
    'MODULE NAME：仕入台帳サマリーを作成します
    'MODULE ID ：FncMakeWkTbl_1
    '
    'PARAMETER ：OUT PO_ErrMsg -- エラーメッセージ
    '
    'CREATE DATE   ：2000.07.19
    '
    Public Function FncMakeWkTbl_1(ByRef PO_ErrMsg As String) As Integer

        Dim SQL As New System.Text.StringBuilder

        ' Stage one builds the condition fragment and clears this terminal's rows in
        ' WLS30_KAIKAKE_1. It then adds opening balances, period and pre-period amounts, and
        ' per-row totals. It returns 0 only when every step succeeds and the user has not
        ' cancelled; otherwise the -255 set here stays and PO_ErrMsg gives the reason. A failure
        ' or cancel leaves the table partly filled until the next run's DELETE.
        FncMakeWkTbl_1 = -255
        Try

            PO_ErrMsg = ""
            ' The 3 passed here equals the number of CountUp(0) calls below, one after each data
            ' step.
            m_frmSyori.SetBarValue(3, 0, 0)

            ' Must run before the insert steps, which append m_JokenSql as built here.
            If SubMakeJokenSql(PO_ErrMsg) < 0 Then
                Exit Function
            End If

            'テーブル削除
            SQL.Length = 0
            ' Only rows for this terminal and company are removed, so other terminals' work rows
            ' stay as they are.
            SQL.Append("DELETE FROM WLS30_KAIKAKE_1 WHERE TANID = '" & gstrTanmatu & "' AND KAISYA_CD = '" & gstrKaiCd & "'")
            If gcnnMain.RunSql(SQL.ToString, 0) < 0 Then
                PO_ErrMsg = "ワークテーブルのクリアに失敗しました"
                Exit Function           '失敗
            End If

            '前残データ
            If FncMakeWk1_ZanData(PO_ErrMsg) < 0 Then
                Exit Function
            End If
            m_frmSyori.CountUp(0)
            ' DoEvents lets the progress form repaint and register a click on its cancel button
            ' before CancelClicked is tested.
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Function
            End If

            '仕入支払データ
            If FncMakeWk1_SirSiharaiData(PO_ErrMsg) < 0 Then
                Exit Function
            End If
            m_frmSyori.CountUp(0)
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Function
            End If

            'ワークテーブル合計、残高設定
            If FncMakeWk1_TotalZan(PO_ErrMsg) < 0 Then
                Exit Function
            End If
            m_frmSyori.CountUp(0)
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Function
            End If

            FncMakeWkTbl_1 = 0

        Catch ex As Exception
            Dim sFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sFrame.GetMethod.ReflectedType.ToString & vbCrLf & sFrame.GetMethod.Name
        End Try

    End Function
    'MODULE NAME：条件部分のエディットを行います
    'MODULE ID ：SubMakeJokenSql
    '
    'PARAMETER ：OUT PO_ErrMsg -- エラーメッセージ
    '
    'CREATE DATE   ：2000.07.19
    '
    Public Function SubMakeJokenSql(ByRef PO_ErrMsg As String) As Integer

        ' Rebuilds m_JokenSql from m_Joken. Each non-empty filter adds a test ending in AND, with
        ' its value passed through Com06_ForSql before quoting. With every filter empty and Jisya
        ' set to Ari, the fragment is empty and the callers keep only their company test. It sets
        ' 0 on reaching the end.
        m_JokenSql.Length = 0
        SubMakeJokenSql = -255

        With m_Joken

            '仕入先コード
            If .SihskCdFr <> "" Then
                ' Range bounds compare as strings, so codes order character by character; for
                ' example, '10' sorts before '9'.
                m_JokenSql.Append(" ZAN.SIHSK_CD >= '" & Com06_ForSql(.SihskCdFr, False) & "' AND")
            End If
            If .SihskCdTo <> "" Then
                m_JokenSql.Append(" ZAN.SIHSK_CD <= '" & Com06_ForSql(.SihskCdTo, False) & "' AND")
            End If

            '事業所コード
            If .SirJigyouCd <> "" Then
                ' Tests prefixed SK need the caller's query to alias the supplier master as SK.
                m_JokenSql.Append(" SK.JIGYOU_CD = '" & Com06_ForSql(.SirJigyouCd, False) & "' AND")
            End If
            '担当者コード
            If .SirTanCd <> "" Then
                m_JokenSql.Append(" SK.EIG_TNT_CD = '" & Com06_ForSql(.SirTanCd, False) & "' AND")
            End If

            '地区コード
            If .SirTikuCd <> "" Then
                m_JokenSql.Append(" SK.TIKU_CD = '" & Com06_ForSql(.SirTikuCd, False) & "' AND")
            End If

            '仕入先区分１
            If .SirskKbn1 <> "" Then
                m_JokenSql.Append(" SK.SIRSK_KBN1 = '" & Com06_ForSql(.SirskKbn1, False) & "' AND")
            End If

            '仕入先区分２
            If .SirskKbn2 <> "" Then
                m_JokenSql.Append(" SK.SIRSK_KBN2 = '" & Com06_ForSql(.SirskKbn2, False) & "' AND")
            End If

            '仕入先区分３
            If .SirskKbn3 <> "" Then
                m_JokenSql.Append(" SK.SIRSK_KBN3 = '" & Com06_ForSql(.SirskKbn3, False) & "' AND")
            End If

            '仕入先区分４
            If .SirskKbn4 <> "" Then
                m_JokenSql.Append(" SK.SIRSK_KBN4 = '" & Com06_ForSql(.SirskKbn4, False) & "' AND")
            End If

            '仕入先区分５
            If .SirskKbn5 <> "" Then
                m_JokenSql.Append(" SK.SIRSK_KBN5 = '" & Com06_ForSql(.SirskKbn5, False) & "' AND")
            End If

            '自社区分の出力
            If .Jisya = JisyaSyuturyoku.Nasi Then
                m_JokenSql.Append(" SK.SIRSK_SYUBETU <> 1 AND")
            ElseIf .Jisya = JisyaSyuturyoku.Nomi Then
                m_JokenSql.Append(" SK.SIRSK_SYUBETU = 1 AND")
            End If

            SubMakeJokenSql = 0

        End With

    End Function

    '*********************************************************************
    'MODULE NAME：仕入台帳の前残データを作成します。
    'MODULE ID ：FncMakeWk1_ZanData
    '
    'PARAMETER ：OUT PO_ErrMsg -- エラーメッセージ
    '
    'CREATE DATE   ：2000.07.19
    '
    Private Function FncMakeWk1_ZanData(ByRef PO_ErrMsg As String) As Integer

        Dim sSql As New System.Text.StringBuilder

        ' Inserts one DATA_TYPE 'ZAN' row per supplier that has a record in M64_SIHSK_ZAN and
        ' passes m_JokenSql, carrying ST_KAZN_KIN as KAISI_ZAN. FncMakeWk1_SirSiharaiData uses the
        ' same inner join to M64_SIHSK_ZAN, so a supplier without that record gets no work rows at
        ' all.
        FncMakeWk1_ZanData = -255
        Try
            PO_ErrMsg = ""

            'WTBL作成
            sSql.Length = 0
            sSql.AppendLine("INSERT INTO WLS30_KAIKAKE_1 (")
            sSql.AppendLine(" TANID, ")
            sSql.AppendLine(" KAISYA_CD, ")
            sSql.AppendLine(" DATA_TYPE, ")
            sSql.AppendLine(" SIRSK_CD, ")
            sSql.AppendLine(" SIHSK_CD, ")
            sSql.AppendLine(" KAISI_ZAN, ")
            sSql.AppendLine(" TRK_YMD , ")
            sSql.AppendLine(" MNT_YMD , ")
            sSql.AppendLine(" INPMAN ")
            sSql.AppendLine(") ")
            sSql.AppendLine(" SELECT ")
            sSql.AppendLine(" '" & gstrTanmatu & "', ")
            sSql.AppendLine(" '" & gstrKaiCd & "', ")
            sSql.AppendLine(" 'ZAN', ")
            sSql.AppendLine(" SK.SIRSK_CD, ")
            sSql.AppendLine(" ZAN.SIHSK_CD, ")
            sSql.AppendLine(" ZAN.ST_KAZN_KIN, ")
            sSql.AppendLine("'" & gcnnMain.GetSvrTime(False) & "',")
            sSql.AppendLine("'" & gcnnMain.GetSvrTime(False) & "',")
            sSql.AppendLine(" '" & gstrInpMan & "' ")
            sSql.AppendLine("FROM")
            sSql.AppendLine(" M42_SIRSK AS SK ")
            sSql.AppendLine(" INNER JOIN M64_SIHSK_ZAN AS ZAN ON ")
            sSql.AppendLine(" ZAN.SIHSK_CD = SK.SIRSK_CD AND ")
            sSql.AppendLine(" ZAN.KAISYA_CD = SK.KAISYA_CD ")
            sSql.AppendLine("WHERE")
            ' The fragment sits between WHERE and the company test, which completes its trailing
            ' AND.
            sSql.AppendLine(m_JokenSql.ToString)
            sSql.AppendLine(" SK.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' Any nonzero result from RunSql counts as failure here, whereas FncMakeWkTbl_1 checks
            ' its DELETE only for negative results.
            If gcnnMain.RunSql(sSql.ToString, 0) <> 0 Then
                PO_ErrMsg = "買掛1次ワークの更新に失敗しました。(残高データ)"
                Exit Function
            End If

            FncMakeWk1_ZanData = 0

        Catch ex As Exception
            Dim sFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sFrame.GetMethod.ReflectedType.ToString & vbCrLf & sFrame.GetMethod.Name
        End Try
    End Function

    '*********************************************************************
    'MODULE NAME：仕入台帳の仕入支払データを作成します。
    'MODULE ID ：FncMakeWk1_SirSiharaiData
    '
    'PARAMETER ：OUT PO_ErrMsg -- エラーメッセージ
    '
    'CREATE DATE   ：2000.07.19
    '
    Private Function FncMakeWk1_SirSiharaiData(ByRef PO_ErrMsg As String) As Integer
        Dim sSql As New System.Text.StringBuilder

        ' Runs fourteen INSERT...SELECT statements, one per KinKbn value, over posted vouchers
        ' (KEIJO_FL = 1). Each writes one amount column plus a DATA_TYPE tag spelled like that
        ' column's name. Grouping by TUR.SIHSK_CD gives at most one row per supplier per kind. It
        ' stops at the first failing statement, leaving earlier kinds inserted.
        FncMakeWk1_SirSiharaiData = -255
        Try
            PO_ErrMsg = ""

            ' N runs over the KinKbn values 0 to 13. Adding a kind means changing the upper bound
            ' and all four Select Case blocks below together.
            For N As Integer = 0 To 13
                'WTBL作成
                sSql.Length = 0
                sSql.Append("INSERT INTO WLS30_KAIKAKE_1 (")
                sSql.Append(" TANID, ")
                sSql.Append(" KAISYA_CD, ")
                sSql.Append(" DATA_TYPE, ")
                sSql.Append(" SIHSK_CD, ")

                Select Case N
                    Case KinKbn.Siire
                        sSql.Append(" SIR_SIIRE, ")             '1.仕入
                    Case KinKbn.Henpin
                        sSql.Append(" SIR_HENPIN, ")            '2.返品
                    Case KinKbn.Nebiki
                        sSql.Append(" SIR_NEBIKI, ")            '3.値引
                    Case KinKbn.Keihi
                        sSql.Append(" SIR_KEIHI, ")             '4.経費
                    Case KinKbn.Sirzei
                        sSql.Append(" SIR_ZEI, ")               '5.消費税
                    Case KinKbn.SirTotal
                        sSql.Append(" GEN_SIR_TOTAL, ")
                    Case KinKbn.ShaGenkin
                        sSql.Append(" SHA_GENKIN, ")            '6.支払
                    Case KinKbn.ShaKogitte
                        sSql.Append(" SHA_KOGITTE, ")           '7.小切手
                    Case KinKbn.ShaFurikomi
                        sSql.Append(" SHA_FURIKOMI, ")          '8.振込
                    Case KinKbn.ShaTegata
                        sSql.Append(" SHA_TEGATA, ")            '9.手形
                    Case KinKbn.ShaNebiki
                        sSql.Append(" SHA_NEBIKI, ")            '10.値引
                    Case KinKbn.ShaSousai
                        sSql.Append(" SHA_SOUSAI, ")            '11.相殺
                    Case KinKbn.ZanKaikake   '開始前残
                        sSql.Append(" ZENZAN_SIR, ")
                    Case KinKbn.ZanSiharai
                        sSql.Append(" ZENZAN_SHA, ")
                End Select
                sSql.Append(" TRK_YMD , ")
                sSql.Append(" MNT_YMD , ")
                sSql.Append(" INPMAN ")
                sSql.Append(")  ")
                sSql.Append(" SELECT ")
                sSql.Append(" '" & gstrTanmatu & "', ")
                sSql.Append(" '" & gstrKaiCd & "', ")
                Select Case N
                    Case KinKbn.Siire
                        sSql.Append(" 'SIR_SIIRE', ")             '1.仕入
                    Case KinKbn.Henpin
                        sSql.Append(" 'SIR_HENPIN', ")            '2.返品
                    Case KinKbn.Nebiki
                        sSql.Append(" 'SIR_NEBIKI', ")            '3.値引
                    Case KinKbn.Keihi
                        sSql.Append(" 'SIR_KEIHI', ")             '4.経費
                    Case KinKbn.Sirzei
                        sSql.Append(" 'SIR_ZEI', ")               '5.消費税
                    Case KinKbn.SirTotal
                        sSql.Append(" 'GEN_SIR_TOTAL', ")
                    Case KinKbn.ShaGenkin
                        sSql.Append(" 'SHA_GENKIN', ")            '6.支払
                    Case KinKbn.ShaKogitte
                        sSql.Append(" 'SHA_KOGITTE', ")           '7.小切手
                    Case KinKbn.ShaFurikomi
                        sSql.Append(" 'SHA_FURIKOMI', ")          '8.振込
                    Case KinKbn.ShaTegata
                        sSql.Append(" 'SHA_TEGATA', ")            '9.手形
                    Case KinKbn.ShaNebiki
                        sSql.Append(" 'SHA_NEBIKI', ")            '10.値引
                    Case KinKbn.ShaSousai
                        sSql.Append(" 'SHA_SOUSAI', ")            '11.相殺
                    Case KinKbn.ZanKaikake   '開始前残
                        sSql.Append(" 'ZENZAN_SIR', ")
                    Case KinKbn.ZanSiharai
                        sSql.Append(" 'ZENZAN_SHA', ")
                End Select
                sSql.Append(" TUR.SIHSK_CD, ")

                ' Kinds 0 to 3 take the pre-tax amount only. Kind 4 takes tax only, per line or
                ' bulk according to m_Joken.ZeiSyutuHou, and kind 12 takes pre-tax plus tax by the
                ' same setting. Every other kind takes pre-tax plus per-line tax regardless of the
                ' setting. Example: with ZeiSyutuHou not Gyou, KAIK_ZEIOFF summing 10000 and
                ' KAIK_IKKATUZEI 1000, kind 4 stores 1000 and kind 12 stores 11000.
                Select Case N
                    Case 0 To 3
                        ' ISNULL turns a SUM whose inputs are all NULL into 0 before it is stored.
                        sSql.Append(" ISNULL(SUM(TUR.KAIK_ZEIOFF), 0) AS ZEIOFF,")  '消費税OFF
                    Case 4
                        If m_Joken.ZeiSyutuHou = FKDef.genmZeiSansyutu.Gyou Then    '行ごと
                            sSql.Append(" ISNULL(SUM(TUR.KAIK_ZEI), 0) AS ZEI,")        '消費税
                        Else
                            sSql.Append(" ISNULL(SUM(TUR.KAIK_IKKATUZEI), 0) AS IKKATUZEI,")    '消費税一括
                        End If
                    Case 12
                        If m_Joken.ZeiSyutuHou = FKDef.genmZeiSansyutu.Gyou Then    '行ごと
                            sSql.Append(" ISNULL(SUM(TUR.KAIK_ZEIOFF), 0) + ISNULL(SUM(TUR.KAIK_ZEI), 0) AS KIN,")  '消費税OFF＋消費税
                        Else
                            sSql.Append(" ISNULL(SUM(TUR.KAIK_ZEIOFF), 0) + ISNULL(SUM(TUR.KAIK_IKKATUZEI), 0) AS KIN,")    '消費税OFF＋消費税
                        End If
                    Case Else
                        sSql.Append(" ISNULL(SUM(TUR.KAIK_ZEIOFF), 0) + ISNULL(SUM(TUR.KAIK_ZEI), 0) AS KIN,")  '消費税OFF＋消費税
                End Select

                sSql.Append("'" & gcnnMain.GetSvrTime(False) & "', ")
                sSql.Append("'" & gcnnMain.GetSvrTime(False) & "', ")
                sSql.Append(" '" & gstrInpMan & "' ")

                sSql.Append("FROM")
                sSql.Append(" M42_SIRSK AS SK ")
                sSql.Append(" INNER JOIN M64_SIHSK_ZAN AS ZAN ON ")
                sSql.Append(" ZAN.SIHSK_CD = SK.SIRSK_CD AND ZAN.KAISYA_CD = SK.KAISYA_CD ")
                sSql.Append(" INNER JOIN R21_SIRSHA AS TUR ON ")
                sSql.Append(" TUR.KEIJO_FL = 1 AND ")
                sSql.Append(" TUR.SIHSK_CD = SK.SIRSK_CD AND TUR.KAISYA_CD = SK.KAISYA_CD ")
                sSql.Append(" INNER JOIN C06_DENKU AS DN ON ")
                sSql.Append(" DN.DENKU_CD = TUR.DENKU_CD AND DN.KAISYA_CD = TUR.KAISYA_CD ")

                sSql.Append("WHERE")
                ' Purchase kinds 0 to 3 and payment kinds 6 to 10 each match one voucher class
                ' code; RTRIM lets a code padded with trailing spaces still match. Kinds 4, 5 and
                ' 12 take every class with KAIK_FUGO 1 and GENKAKE_FL outside 2 and 3. Kind 11
                ' takes KAIK_FUGO -1 classes other than the five payment codes, and kind 13 takes
                ' every KAIK_FUGO -1 class.
                Select Case N
                    Case KinKbn.Siire
                        sSql.Append(" RTRIM(TUR.DENKU_CD) IN (")
                        sSql.Append("'110') AND ")
                    Case KinKbn.Henpin
                        sSql.Append(" RTRIM(TUR.DENKU_CD) IN (")
                        sSql.Append("'111') AND ")
                    Case KinKbn.Nebiki
                        sSql.Append(" RTRIM(TUR.DENKU_CD) IN (")
                        sSql.Append("'112') AND ")
                    Case KinKbn.Keihi
                        sSql.Append(" RTRIM(TUR.DENKU_CD) IN (")
                        sSql.Append("'113') AND ")
                    Case KinKbn.Sirzei
                        sSql.Append(" DN.GENKAKE_FL NOT IN ")
                        sSql.Append("(2, ")
                        sSql.Append(" 3) AND")
                        sSql.Append(" DN.KAIK_FUGO = 1 AND ")
                    Case KinKbn.SirTotal
                        sSql.Append(" DN.KAIK_FUGO = 1  AND")
                        sSql.Append(" DN.GENKAKE_FL NOT IN ")
                        sSql.Append("(2, ")
                        sSql.Append(" 3) AND")
                    Case KinKbn.ShaGenkin
                        sSql.Append(" RTRIM(TUR.DENKU_CD) IN ('312') AND ")
                    Case KinKbn.ShaKogitte
                        sSql.Append(" RTRIM(TUR.DENKU_CD) IN ('313') AND ")
                    Case KinKbn.ShaFurikomi
                        sSql.Append(" RTRIM(TUR.DENKU_CD) IN ('310') AND ")
                    Case KinKbn.ShaTegata
                        sSql.Append(" RTRIM(TUR.DENKU_CD) IN ('314') AND ")
                    Case KinKbn.ShaNebiki
                        sSql.Append(" RTRIM(TUR.DENKU_CD) IN ('317') AND ")
                    Case KinKbn.ShaSousai
                        ' Excluding the codes used by kinds 6 to 10 keeps those vouchers out of
                        ' SHA_SOUSAI, so vouchers whose class has KAIK_FUGO -1 are not counted
                        ' twice in SHA_GOKEI.
                        sSql.Append(" DN.KAIK_FUGO = -1 AND")
                        sSql.Append(" RTRIM(TUR.DENKU_CD) NOT IN (")
                        sSql.Append("'312', ")
                        sSql.Append("'313', ")
                        sSql.Append("'310', ")
                        sSql.Append("'314', ")
                        sSql.Append("'317'")
                        sSql.Append(") AND ")

                    Case KinKbn.ZanKaikake   '開始前残
                        sSql.Append(" DN.KAIK_FUGO = 1 AND")
                        sSql.Append(" DN.GENKAKE_FL NOT IN ")
                        sSql.Append("(2, ")
                        sSql.Append(" 3) AND")

                    Case KinKbn.ZanSiharai
                        sSql.Append(" DN.KAIK_FUGO = -1 AND ")
                End Select


                ' Pre-period kinds take vouchers strictly after ZAN.ST_KAZN_YMD and strictly
                ' before KikanFr; all other kinds take KikanFr to KikanTo inclusive. A voucher
                ' dated exactly on ST_KAZN_YMD is never added to the pre-period columns. When
                ' KikanFr is not after that date, the window is empty and both pre-period kinds
                ' insert nothing.
                If N = KinKbn.ZanKaikake Or N = KinKbn.ZanSiharai Then  '期間前残
                    sSql.Append(" TUR.DEN_YMD > ZAN.ST_KAZN_YMD AND")
                    sSql.Append(" TUR.DEN_YMD < '" & Com06_ForSql(m_Joken.KikanFr, False) & "' AND")
                Else  '期間内
                    sSql.Append(" (TUR.DEN_YMD BETWEEN '" & Com06_ForSql(m_Joken.KikanFr, False) & "' AND '" & Com06_ForSql(m_Joken.KikanTo, False) & "') AND")
                End If

                ' The fragment's trailing AND is closed by the company test that follows, so it
                ' must stay directly before that test.
                sSql.Append(m_JokenSql.ToString)
                sSql.Append(" SK.KAISYA_CD = '" & gstrKaiCd & "' ")

                sSql.Append("GROUP BY TUR.SIHSK_CD ")

                If gcnnMain.RunSql(sSql.ToString, 0) <> 0 Then
                    PO_ErrMsg = "買掛2次ワークの更新に失敗しました。(仕入支払データ)"
                    Exit Function
                End If
            Next

            FncMakeWk1_SirSiharaiData = 0

        Catch ex As Exception
            Dim sFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sFrame.GetMethod.ReflectedType.ToString & vbCrLf & sFrame.GetMethod.Name
        End Try
    End Function

    '*********************************************************************
    'MODULE NAME：仕入台帳のワークテーブルを更新します。
    'MODULE ID ：FncMakeWk1_TotalZan
    '
    'PARAMETER ：OUT PO_ErrMsg -- エラーメッセージ
    '
    'CREATE DATE   ：2000.07.19
    '
    Private Function FncMakeWk1_TotalZan(ByRef PO_ErrMsg As String) As Integer

        Dim sSql As New System.Text.StringBuilder
        ' Fills the total and balance columns on every WLS30_KAIKAKE_1 row of this terminal and
        ' company in one UPDATE, row by row. FncMakeWk2_FromWk1 later sums these row values per
        ' supplier, so supplier totals come out as the totals of the summed columns.
        FncMakeWk1_TotalZan = -255
        Try
            PO_ErrMsg = ""
            'WTBL作成
            sSql.Length = 0

            sSql.Append("UPDATE WLS30_KAIKAKE_1 SET ")
            ' SIR_GOKEI includes tax, and SHA_GOKEI covers the six payment kinds 6 to 11.
            sSql.Append(" SIR_GOKEI = SIR_SIIRE + SIR_HENPIN + SIR_NEBIKI + SIR_KEIHI + SIR_ZEI, ")
            sSql.Append(" SHA_GOKEI = SHA_GENKIN + SHA_KOGITTE + SHA_FURIKOMI + SHA_TEGATA + SHA_NEBIKI + SHA_SOUSAI, ")
            ' ZENZAN adds the stored opening balance to the two pre-period columns; for example,
            ' 1000 + 500 + (-300) = 1200.
            sSql.Append(" ZENZAN = KAISI_ZAN + ZENZAN_SIR + ZENZAN_SHA, ")
            ' Written out in full because, in a single UPDATE, every SET expression reads the
            ' row's values from before the update, so naming ZENZAN or SIR_GOKEI here would pick
            ' up old values. The payment columns are added as stored. Example: 1200 + 800 + (-600)
            ' = 1400.
            sSql.Append(" KONZAN = " _
                    & "(KAISI_ZAN + ZENZAN_SIR + ZENZAN_SHA) + " _
                    & "(SIR_SIIRE + SIR_HENPIN + SIR_NEBIKI + SIR_KEIHI + SIR_ZEI) + " _
                    & "(SHA_GENKIN + SHA_KOGITTE + SHA_FURIKOMI + SHA_TEGATA + SHA_NEBIKI + SHA_SOUSAI) ")

            sSql.Append("WHERE")
            sSql.Append(" TANID = '" & gstrTanmatu & "' AND ")
            sSql.Append(" KAISYA_CD ='" & gstrKaiCd & "' ")

            If gcnnMain.RunSql(sSql.ToString, 0) <> 0 Then
                PO_ErrMsg = "買掛1次ワークの更新に失敗しました。(合計、残高)"
                Exit Function
            End If

            FncMakeWk1_TotalZan = 0

        Catch ex As Exception
            Dim sFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sFrame.GetMethod.ReflectedType.ToString & vbCrLf & sFrame.GetMethod.Name
        End Try
    End Function

#End Region

#Region "２段階 - 集計ワークを作成する"
    'MODULE NAME：集計ワークを作成します
    'MODULE ID ：FncMakeWkTbl_2
    '
    'PARAMETER ：OUT PO_ErrMsg -- エラーメッセージ
    '
    'CREATE DATE   ：2000.07.19
    '
    Public Function FncMakeWkTbl_2(ByRef PO_ErrMsg As String) As Integer

        Dim SQL As New System.Text.StringBuilder

        ' Stage two rebuilds this terminal's WLS30_KAIKAKE_2 from WLS30_KAIKAKE_1, then runs a
        ' fixed sequence of deletes, four of them only when the matching m_Joken flag is set,
        ' checking for cancel after each. Later deletes see the result of earlier ones. It returns
        ' 0 on success; otherwise -255 stays and PO_ErrMsg is filled.
        FncMakeWkTbl_2 = -255
        Try
            PO_ErrMsg = ""
            ' The 7 passed here equals the number of CountUp(1) calls below. Optional deletes that
            ' are skipped still count up, so the bar reaches its end.
            m_frmSyori.SetBarValue(7, 0, 0)

            SQL.Length = 0
            SQL.Append("DELETE FROM WLS30_KAIKAKE_2 WHERE TANID = '" & gstrTanmatu & "' AND KAISYA_CD = '" & gstrKaiCd & "'")
            If gcnnMain.RunSql(SQL.ToString, 0) < 0 Then
                PO_ErrMsg = "ワークテーブルのクリアに失敗しました"
                Exit Function           '失敗
            End If

            If FncMakeWk2_FromWk1(PO_ErrMsg) < 0 Then
                Exit Function
            End If
            m_frmSyori.CountUp(1)
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Function
            End If

            '子の同時に全て０除外ﾚｺｰﾄﾞ削除
            SQL.Length = 0
            ' Always runs. It removes rows that are zero throughout whose supplier master row,
            ' matched by SIRSK_CD to the row's SIHSK_CD, carries a different SIHSK_CD. Rows
            ' matching no master row are untouched because of the inner join.
            SQL.AppendLine("DELETE WL2 FROM WLS30_KAIKAKE_2 AS WL2 ")
            SQL.AppendLine("INNER JOIN M42_SIRSK AS SK ON ")
            SQL.AppendLine("SK.SIRSK_CD=WL2.SIHSK_CD AND SK.KAISYA_CD= '" & gstrKaiCd & "' ")
            SQL.AppendLine("WHERE ")
            SQL.AppendLine("(SIR_SIIRE = 0 AND SIR_HENPIN = 0 AND SIR_NEBIKI = 0 AND ")
            SQL.AppendLine(" SIR_KEIHI = 0 AND SIR_ZEI = 0 AND SIR_GOKEI = 0 AND SHA_GENKIN = 0 AND ")
            SQL.AppendLine(" SHA_KOGITTE = 0 AND SHA_FURIKOMI = 0 AND SHA_TEGATA = 0 AND ")
            SQL.AppendLine(" SHA_NEBIKI = 0 AND SHA_SOUSAI = 0 AND SHA_GOKEI = 0 ) AND ")
            SQL.AppendLine("(ZEN_ZAN = 0) AND ")
            SQL.AppendLine("(KON_ZAN = 0) AND ")
            SQL.AppendLine(" TANID = '" & gstrTanmatu & "' AND ")
            SQL.AppendLine(" WL2.SIHSK_CD <> SK.SIHSK_CD AND ")
            SQL.AppendLine(" WL2.KAISYA_CD ='" & gstrKaiCd & "' ")

            If gcnnMain.RunSql(SQL.ToString, 0) < 0 Then
                PO_ErrMsg = "買掛2次ワークの更新に失敗しました。(子の同時に全て０除外ﾚｺｰﾄﾞ削除)"
                Exit Function
            End If
            m_frmSyori.CountUp(1)
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Function
            End If

            '発生０除外する
            If m_Joken.Jogai_Hassei0 = True Then

                SQL.Length = 0
                ' Deletes rows with no purchase or payment in the period even when they carry a
                ' balance. For example, a supplier with ZEN_ZAN 5000, no movements and KON_ZAN
                ' 5000 is removed when this flag is on.
                SQL.Append("DELETE FROM WLS30_KAIKAKE_2 WHERE ")
                SQL.Append("(SIR_SIIRE = 0 AND SIR_HENPIN = 0 AND SIR_NEBIKI = 0 AND ")
                SQL.Append(" SIR_KEIHI = 0 AND SIR_ZEI = 0 AND SIR_GOKEI = 0 AND SHA_GENKIN = 0 AND ")
                SQL.Append(" SHA_KOGITTE = 0 AND SHA_FURIKOMI = 0 AND SHA_TEGATA = 0 AND ")
                SQL.Append(" SHA_NEBIKI = 0 AND SHA_SOUSAI = 0 AND SHA_GOKEI = 0 ) AND ")
                SQL.Append(" TANID = '" & gstrTanmatu & "' AND ")
                SQL.Append(" KAISYA_CD ='" & gstrKaiCd & "' ")

                If gcnnMain.RunSql(SQL.ToString, 0) < 0 Then
                    PO_ErrMsg = "買掛2次ワークの更新に失敗しました。(発生0除外ﾚｺｰﾄﾞ削除)"
                    Exit Function
                End If
            End If
            m_frmSyori.CountUp(1)
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Function
            End If

            '開始残高０除外する
            If m_Joken.Jogai_StartZan0 = True Then

                SQL.Length = 0
                SQL.Append("DELETE FROM WLS30_KAIKAKE_2 WHERE ")
                ' A zero opening balance removes the row whatever its movement in the period.
                SQL.Append("(ZEN_ZAN = 0) AND ")
                SQL.Append(" TANID = '" & gstrTanmatu & "' AND ")
                SQL.Append(" KAISYA_CD ='" & gstrKaiCd & "' ")

                If gcnnMain.RunSql(SQL.ToString, 0) < 0 Then
                    PO_ErrMsg = "買掛2次ワークの更新に失敗しました。(開始残高0除外ﾚｺｰﾄﾞ削除)"
                    Exit Function
                End If
            End If
            m_frmSyori.CountUp(1)
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Function
            End If

            '最終残高０除外する
            If m_Joken.Jogai_EndZan0 = True Then

                SQL.Length = 0
                SQL.Append("DELETE FROM WLS30_KAIKAKE_2 ")
                SQL.Append("WHERE ")
                SQL.Append("(KON_ZAN = 0) AND ")
                SQL.Append(" TANID = '" & gstrTanmatu & "' AND ")
                SQL.Append(" KAISYA_CD ='" & gstrKaiCd & "' ")

                If gcnnMain.RunSql(SQL.ToString, 0) < 0 Then
                    PO_ErrMsg = "買掛2次ワークの更新に失敗しました。(終了残高0除外ﾚｺｰﾄﾞ削除)"
                    Exit Function
                End If
            End If
            m_frmSyori.CountUp(1)
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Function
            End If

            '全て０除外する
            If m_Joken.Jogai_All0 = True Then

                ' Requires both balances to be zero on top of no movement. Every row matched here
                ' also matches the movement-only delete, so this adds deletions only when
                ' Jogai_Hassei0 is off.
                SQL.Length = 0
                SQL.Append("DELETE FROM WLS30_KAIKAKE_2 ")
                SQL.Append("WHERE ")
                SQL.Append("(SIR_SIIRE = 0 AND SIR_HENPIN = 0 AND SIR_NEBIKI = 0 AND ")
                SQL.Append(" SIR_KEIHI = 0 AND SIR_ZEI = 0 AND SIR_GOKEI = 0 AND SHA_GENKIN = 0 AND ")
                SQL.Append(" SHA_KOGITTE = 0 AND SHA_FURIKOMI = 0 AND SHA_TEGATA = 0 AND ")
                SQL.Append(" SHA_NEBIKI = 0 AND SHA_SOUSAI = 0 AND SHA_GOKEI = 0 ) AND ")
                SQL.Append("(ZEN_ZAN = 0) AND ")
                SQL.Append("(KON_ZAN = 0) AND ")
                SQL.Append(" TANID = '" & gstrTanmatu & "' AND ")
                SQL.Append(" KAISYA_CD ='" & gstrKaiCd & "' ")

                If gcnnMain.RunSql(SQL.ToString, 0) < 0 Then
                    PO_ErrMsg = "買掛2次ワークの更新に失敗しました。(同時に全て０除外ﾚｺｰﾄﾞ削除)"
                    Exit Function
                End If
            End If
            m_frmSyori.CountUp(1)
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Function
            End If

            '使用区分OFFﾚｺｰﾄﾞ削除
            SQL.Length = 0
            ' Always runs. It removes suppliers with SIYO_KBN = 0 in the master whose row is zero
            ' in every column, both balances included, and any row sharing a selected SIRSK_CD
            ' goes with them. The outer test uses the @TANID and @KAISYA_CD parameters passed to
            ' RunSql, while the subquery embeds the same values as text.
            SQL.Append("DELETE FROM WLS30_KAIKAKE_2 ")
            SQL.Append("WHERE ")
            SQL.Append(" TANID = @TANID AND KAISYA_CD = @KAISYA_CD AND ")
            SQL.Append(" SIRSK_CD IN ( ")
            SQL.Append(" SELECT WK.SIRSK_CD FROM ")
            SQL.Append(" WLS30_KAIKAKE_2 AS WK ")
            SQL.Append(" INNER JOIN M42_SIRSK AS SK ON ")
            SQL.Append(" SK.SIYO_KBN = 0 AND ")
            SQL.Append(" SK.SIRSK_CD = WK.SIRSK_CD AND SK.KAISYA_CD = WK.KAISYA_CD ")
            SQL.Append("WHERE ")
            SQL.Append(" WK.ZEN_ZAN = 0 AND WK.SIR_SIIRE = 0 AND ")
            SQL.Append(" WK.SIR_HENPIN = 0 AND WK.SIR_NEBIKI = 0 AND ")
            SQL.Append(" WK.SIR_KEIHI = 0 AND WK.SIR_ZEI = 0 AND WK.SIR_GOKEI = 0 AND ")
            SQL.Append(" WK.SHA_GENKIN = 0 AND WK.SHA_KOGITTE = 0 AND WK.SHA_FURIKOMI = 0 AND ")
            SQL.Append(" WK.SHA_TEGATA = 0 AND WK.SHA_NEBIKI = 0 AND ")
            SQL.Append(" WK.SHA_SOUSAI = 0 AND WK.SHA_GOKEI = 0 AND WK.KON_ZAN = 0 AND ")
            SQL.Append(" WK.TANID = '" & gstrTanmatu & "' AND ")
            SQL.Append(" WK.KAISYA_CD ='" & gstrKaiCd & "' ")
            SQL.Append(")")

            If gcnnMain.RunSql(SQL.ToString, 0, New SqlClient.SqlParameter("@TANID", gstrTanmatu), New SqlClient.SqlParameter("@KAISYA_CD", gstrKaiCd)) < 0 Then
                PO_ErrMsg = "買掛2次ワークの更新に失敗しました。(使用区分OFFﾚｺｰﾄﾞ削除)"
                Exit Function
            End If
            m_frmSyori.CountUp(1)
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Function
            End If

            FncMakeWkTbl_2 = 0

        Catch ex As Exception
            Dim sFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sFrame.GetMethod.ReflectedType.ToString & vbCrLf & sFrame.GetMethod.Name
        End Try
    End Function
    '*********************************************************************
    'MODULE NAME：仕入台帳ワークから集計ワーク２を作成します。
    'MODULE ID ：FncMakeWk2_FromWk1
    '
    'PARAMETER ：OUT PO_ErrMsg -- エラーメッセージ
    '
    'CREATE DATE   ：2000.07.20
    '
    Private Function FncMakeWk2_FromWk1(ByRef PO_ErrMsg As String) As Integer

        Dim SQL As New System.Text.StringBuilder

        ' Inserts one row per supplier into WLS30_KAIKAKE_2. The subquery sums this terminal's
        ' WLS30_KAIKAKE_1 rows per SIHSK_CD, and the inner join to M42_SIRSK on SIRSK_CD drops
        ' payee codes with no supplier master row in this company. The group name comes through a
        ' LEFT JOIN, so a supplier whose group record is missing still appears, with a
        ' single-space name.
        FncMakeWk2_FromWk1 = -255
        Try
            PO_ErrMsg = ""

            SQL.Length = 0
            SQL.Append("INSERT INTO WLS30_KAIKAKE_2")
            SQL.Append(" (")
            SQL.Append("TANID, ")										                                '端末
            SQL.Append("KAISYA_CD, ")									                                '会社コード
            SQL.Append("GROUP_CD, ")									                                '集計グループコード
            SQL.Append("GROUP_RM, ")									                                '集計グループ名
            SQL.Append("SYUK_FL, ")									                                    '集計対象ﾌﾗｸﾞ
            SQL.Append("SIHSK_CD, ")									                                '仕入先コード
            SQL.Append("SIRSK_CD, ")									                                '寄せ先仕入先コード
            SQL.Append("SIRSK_RM, ")									                                '寄せ先仕入先略称
            SQL.Append("SIRSK_KM, ")									                                '寄せ先仕入先カナ名称
            SQL.Append("ZEN_ZAN, ")									                                    '前残
            SQL.Append("SIR_SIIRE, ")									                                '仕入合計 仕入
            SQL.Append("SIR_HENPIN, ")									                                '仕入合計 返品
            SQL.Append("SIR_NEBIKI, ")									                                '仕入合計 値引
            SQL.Append("SIR_KEIHI, ")									                                '仕入合計 経費
            SQL.Append("SIR_ZEI, ")									                                    '仕入合計 消費税
            SQL.Append("SIR_GOKEI, ")									                                '仕入合計 合計
            SQL.Append("SHA_GENKIN, ")									                                '支払合計 現金
            SQL.Append("SHA_KOGITTE, ")								                                    '支払合計 小切手
            SQL.Append("SHA_FURIKOMI, ")								                                '支払合計 振込
            SQL.Append("SHA_TEGATA, ")								                                    '支払合計 手形
            SQL.Append("SHA_NEBIKI, ")								                                    '支払合計 値引
            SQL.Append("SHA_SOUSAI, ")								                                    '支払合計 相殺
            SQL.Append("SHA_GOKEI, ")									                                '支払合計 合計
            SQL.Append("KON_ZAN, ")									                                    '残高
            SQL.Append("TRK_YMD , ")
            SQL.Append("MNT_YMD , ")
            SQL.Append("INPMAN")
            SQL.Append(")")
            SQL.Append(" SELECT ")
            SQL.Append(" '" & gstrTanmatu & "', ")
            SQL.Append(" '" & gstrKaiCd & "', ")
            ' Bnr1 orders group by supplier classification 1, Tanto orders by person in charge and
            ' Tiku by district. Cd and Kana write the same blank code and name to every row, so
            ' all suppliers form one group.
            Select Case m_Joken.Tyohyo
                Case TyohyoSyu.Bnr1, TyohyoSyu.Bnr1Kana
                    SQL.Append(" SK.SIRSK_BNR_CD1, ")
                    SQL.Append(" IsNull(BNR1.SIRSK_BNR_NM, ' '), ")
                Case TyohyoSyu.Tanto, TyohyoSyu.TantoKana
                    SQL.Append(" SK.EIG_TNT_CD, ")
                    SQL.Append(" IsNull(TN.TAN_RM, ' '), ")
                Case TyohyoSyu.Tiku
                    SQL.Append(" SK.TIKU_CD, ")
                    SQL.Append(" IsNull(TIK.TIKU_NM, ' '), ")
                Case Else
                    SQL.Append(" '" & Space(4) & "', ")
                    SQL.Append(" '" & Space(10) & "', ")
            End Select

            SQL.Append(" 0, ")    '集計対象ﾌﾗｸﾞ　
            SQL.Append(" WK.SIHSK_CD, ")
            SQL.Append(" SK.SIRSK_CD, ")
            SQL.Append(" SK.SIRSK_RM, ")
            SQL.Append(" SK.SIRSK_KM, ")
            ' ZENZAN and KONZAN from the first work table become ZEN_ZAN and KON_ZAN, which the
            ' exclusion deletes and GetData read.
            SQL.Append(" WK.ZENZAN, ")

            SQL.Append(" WK.SIR_SIIRE, ")
            SQL.Append(" WK.SIR_HENPIN, ")
            SQL.Append(" WK.SIR_NEBIKI, ")
            SQL.Append(" WK.SIR_KEIHI, ")
            SQL.Append(" WK.SIR_ZEI, ")
            SQL.Append(" WK.SIR_GOKEI, ")
            SQL.Append(" WK.SHA_GENKIN, ")
            SQL.Append(" WK.SHA_KOGITTE, ")
            SQL.Append(" WK.SHA_FURIKOMI, ")
            SQL.Append(" WK.SHA_TEGATA, ")
            SQL.Append(" WK.SHA_NEBIKI, ")
            SQL.Append(" WK.SHA_SOUSAI, ")
            SQL.Append(" WK.SHA_GOKEI, ")
            SQL.Append(" WK.KONZAN, ")


            SQL.Append("'" & gcnnMain.GetSvrTime(False) & "', ")
            SQL.Append("'" & gcnnMain.GetSvrTime(False) & "', ")
            SQL.Append(" '" & gstrInpMan & "' ")

            SQL.Append("FROM")
            SQL.Append(" M42_SIRSK AS SK ")
            ' Only the join for the chosen order is added, and it defines the alias used in the
            ' column list above; the two Select Case blocks must stay in step or the query refers
            ' to an undefined alias.
            Select Case m_Joken.Tyohyo
                Case TyohyoSyu.Bnr1, TyohyoSyu.Bnr1Kana
                    SQL.Append(" LEFT JOIN M41_SIRSK_BNR AS BNR1 ON ")
                    ' Restricting to SIRSK_BNR_KBN '1' matches SIRSK_BNR_CD1 only against names of
                    ' classification kind 1.
                    SQL.Append(" BNR1.SIRSK_BNR_KBN = '1' AND ")
                    SQL.Append(" BNR1.SIRSK_BNR_CD = SK.SIRSK_BNR_CD1 AND BNR1.KAISYA_CD = SK.KAISYA_CD ")
                Case TyohyoSyu.Tanto, TyohyoSyu.TantoKana
                    SQL.Append(" LEFT JOIN M29_TANTO AS TN ON ")
                    SQL.Append(" TN.TAN_CD = SK.EIG_TNT_CD AND ")
                    SQL.Append(" TN.KAISYA_CD = SK.KAISYA_CD ")
                Case TyohyoSyu.Tiku
                    SQL.Append(" LEFT JOIN M27_TIKU AS TIK ON ")
                    SQL.Append(" TIK.TIKU_CD = SK.TIKU_CD AND ")
                    SQL.Append(" TIK.KAISYA_CD = SK.KAISYA_CD ")
            End Select

            SQL.Append(" INNER JOIN (")
            SQL.Append(" SELECT ")

            SQL.Append(" SIHSK_CD, ")
            SQL.Append(" SUM(ZENZAN) AS ZENZAN, ")

            SQL.Append(" SUM(SIR_SIIRE) AS SIR_SIIRE, ")
            SQL.Append(" SUM(SIR_HENPIN) AS SIR_HENPIN, ")
            SQL.Append(" SUM(SIR_NEBIKI) AS SIR_NEBIKI, ")
            SQL.Append(" SUM(SIR_KEIHI) AS SIR_KEIHI, ")
            SQL.Append(" SUM(SIR_ZEI) AS SIR_ZEI, ")
            SQL.Append(" SUM(SIR_GOKEI) AS SIR_GOKEI, ")

            SQL.Append(" SUM(SHA_GENKIN) AS SHA_GENKIN, ")
            SQL.Append(" SUM(SHA_KOGITTE) AS SHA_KOGITTE, ")
            SQL.Append(" SUM(SHA_FURIKOMI) AS SHA_FURIKOMI, ")
            SQL.Append(" SUM(SHA_TEGATA) AS SHA_TEGATA, ")
            SQL.Append(" SUM(SHA_NEBIKI) AS SHA_NEBIKI, ")
            SQL.Append(" SUM(SHA_SOUSAI) AS SHA_SOUSAI, ")
            SQL.Append(" SUM(SHA_GOKEI) AS SHA_GOKEI, ")
            SQL.Append(" SUM(KONZAN) AS KONZAN ")

            SQL.Append(" FROM WLS30_KAIKAKE_1 ")
            SQL.Append(" WHERE  ")
            SQL.Append(" TANID = '" & gstrTanmatu & "' AND ")
            SQL.Append(" KAISYA_CD = '" & gstrKaiCd & "' ")
            ' Summing per SIHSK_CD collapses a supplier's 'ZAN' row and its amount rows into one
            ' line. Example: SIR_SIIRE 800 and SIR_HENPIN -100 held on separate rows become one
            ' row carrying both.
            SQL.Append(" GROUP BY SIHSK_CD ")
            SQL.Append(" ) AS WK ON ")
            ' The join matches on supplier code only; each side is filtered to gstrKaiCd
            ' separately, inside the subquery and in the outer WHERE.
            SQL.Append(" WK.SIHSK_CD = SK.SIRSK_CD ")
            SQL.Append("WHERE ")
            SQL.Append(" SK.KAISYA_CD = '" & gstrKaiCd & "'")


            ' Only a negative result from RunSql is treated as failure here.
            If gcnnMain.RunSql(SQL.ToString, 0) < 0 Then
                PO_ErrMsg = "買掛2次ワークの更新に失敗しました。"
                Exit Function
            End If

            FncMakeWk2_FromWk1 = 0

        Catch ex As Exception
            Dim sFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sFrame.GetMethod.ReflectedType.ToString & vbCrLf & sFrame.GetMethod.Name
        End Try
    End Function
#End Region

End Module
