' Defines the column enums, the search-condition structure and the row structures for the
' collection report, and builds the SQL that lists customers with no receipt header in the target
' month. The SQL builder reads the shared m_Joken conditions, so Joken must be filled (normally
' Initialize, then the screen values) before SubMakeSqlNYUNASHI is called. Each optional condition
' appends a clause ending in AND. The query relies on a fixed clause always following to close
' that chain.
Option Strict On

Imports System.Drawing.Printing

Partial Module CollectionScheduleReport

#Region "列、定数定義"

    ''' <summary>
    ''' Column positions of the forecast work file; ListEnd follows All plus nine amount columns, so
    ''' its value 10 equals the number of real columns and can size arrays or loops.
    ''' </summary>
    Public Enum genmKinCol       '回収予定の各社配布用ワークファイル用列
        All
        PriorForecast
        Receipt
        Outside
        Furikomi
        Genkin
        Tegata
        Factoring
        Sousai
        Sonota
        ListEnd
    End Enum

    ''' <summary>
    ''' Column positions of the actuals work file; ListEnd has value 8, the count of columns before
    ''' it.
    ''' </summary>
    Public Enum genmKinCol_JI       '回収実績の各社配布用ワークファイル用列
        PlannedAmount
        Genkin
        Kogitte
        Furi
        Tegata
        Sonota
        Jisseki
        Balance
        ListEnd
    End Enum

    ''' <summary>
    ''' Selects which report is produced; Joken.Kind defaults to Forecast.
    ''' </summary>
    Public Enum ReportKind       '帳票種類
        Forecast
        Jisseki
    End Enum

    Public Enum KikanTuki       '期、月定数
        TwoMonthsAgo
        LastMonth
        ThisMonth
        NextMonth
    End Enum
#End Region

#Region "列挙、構造体定義"

    ''' <summary>
    ''' Screen conditions shared through m_Joken; an empty string field means no filter, because the
    ''' SQL builder appends a clause only when the field is non-empty.
    ''' </summary>
    Public Structure Joken         '条件
        '日付
        Public ForecastYmd As String               '予定日
        '月
        Public ZenYoteiGessyo As String         '前予定月初
        Public ZenYoteiMatu As String           '前予定月末

        'その他
        Public Kind As ReportKind
        Public TanCd As String
        Public BusinessCode As String
        Public BukaCd As String
        Public NyukinGrpKbn As String
        Public ReceiptType As String                    '年月
        Public ForecastMonth As String             '入金予定対象月初
        Public Jogai_YouKaisyu0 As Boolean      '要回収得意先数０社を除外
        Public Jogai_Kaisyu0 As Boolean         '回収無し担当者除外
        Public Jogai_All0 As Boolean            '回収無し（〃理由も）取引先除外
        Public SlipCodeFrom As String              '名寄せ先コードFrom
        Public SlipCodeTo As String              '名寄せ先コードTo
        Public SokudenPreviewOn As Boolean      '即時プレビュー表示するか？

        ''' <summary>
        ''' Resets the conditions to no-filter defaults; fields not assigned here, such as
        ''' ForecastMonth, keep whatever value the structure already held.
        ''' </summary>
        Public Sub Initialize()
            Me.ForecastYmd = ""
            Me.Kind = ReportKind.Forecast
            Me.TanCd = ""
            ' When the system setting says to start from the login office, the office filter is
            ' preset, so the query is narrowed to that office by default.
            If FK01.gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                Me.BusinessCode = FK01.gstrInpJigyou         '事業所単一の場合はデフォルトセット
            Else
                Me.BusinessCode = ""
            End If
            Me.BukaCd = ""
            Me.NyukinGrpKbn = ""
            Me.ReceiptType = ""
            Me.Jogai_YouKaisyu0 = False
            Me.Jogai_Kaisyu0 = False
            Me.Jogai_All0 = False
            Me.SlipCodeFrom = ""
            Me.SlipCodeTo = ""
            Me.SokudenPreviewOn = True
        End Sub
    End Structure

    ''' <summary>
    ''' Holds the closing-date check arguments; Initialize delegates so that a caller resets the
    ''' nested structure in one call.
    ''' </summary>
    Public Structure typResult
        Public SimeYmdChkArgs As FK01.gtypSimeYmdChkArgs
        Public Sub Initialize()
            Me.SimeYmdChkArgs.Initialize()
        End Sub

    End Structure

    '回収予定の構造体定義
    Private Structure CollectionPlanRow   '回収予定
        Public CompanyCode As String          '会社コード
        Public SlipCode As String           '請求先コード
        Public DATA_NO As Integer           'データNo
        Public SIME_YMD As String           '締め日
        Public CollectionYmd As String         '回収日予定
        Public CollectionKindFlag As FKDef.genmKaisyuSyuFl           '回収種別フラグ
        Public CollectionAmount As Decimal        '回収金額
        ''' <summary>
        ''' Clears the row to empty strings, a zero amount and the Nasi collection kind, so a reused
        ''' row carries nothing over from the previous record.
        ''' </summary>
        Public Sub Initialize()
            Me.CompanyCode = ""
            Me.SlipCode = ""
            Me.DATA_NO = 0
            Me.SIME_YMD = ""
            Me.CollectionYmd = ""
            Me.CollectionKindFlag = FKDef.genmKaisyuSyuFl.Nasi           '回収種別フラグ
            Me.CollectionAmount = Decimal.Zero
        End Sub
    End Structure

#End Region

#Region "SQL作成"


#Region "SQL作成(要回収得意先数)"
    ''' <summary>
    ''' データ取得SQL作成(要回収得意先数)
    ''' </summary>
    ''' <returns>SQLの文字列</returns>
    Public Function SubMakeSqlNYUNASHI(ByRef PO_ErrMsg As String) As String
        Dim SBsql As New System.Text.StringBuilder

        SBsql.Length = 0
        ' DISTINCT collapses the duplicate customer rows produced by the one-to-many joins to D71
        ' headers and D72 lines.
        SBsql.AppendLine("SELECT DISTINCT ")
        '事業所コード、事業所名、部課コード、部課名、得意先コード、得意先名
        SBsql.AppendLine("JIG.JIGYOU_CD,JIG.JIGYOU_RM,BK.BUKA_CD,BK.BUKA_RM,TK.EIG_TNT_CD,TN.TAN_RM, ")
        SBsql.AppendLine("TK.TOKSK_CD,TK.TOKSK_RM ")
        'メインテーブル
        SBsql.AppendLine("FROM M32_TOKSK AS TK ")
        '請求先コードパラメータ＝D71.請求先コード 
        SBsql.AppendLine("LEFT JOIN D71_NYUKN_HD AS NYH ON ")
        SBsql.AppendLine("TK.TOKSK_CD = NYH.SEQSK_CD AND TK.KAISYA_CD = NYH.KAISYA_CD ")
        'サブテーブル
        '請求先コードパラメータ＝D72.請求先コード
        SBsql.AppendLine("LEFT JOIN D72_NYUKN_BD AS NYB ON ")
        SBsql.AppendLine("NYB.DATA_NO = NYH.DATA_NO ")

        '営業担当者マスタ
        SBsql.AppendLine("LEFT JOIN M29_TANTO AS TN ON ")
        SBsql.AppendLine("TN.TAN_CD = TK.EIG_TNT_CD AND TN.KAISYA_CD = TK.KAISYA_CD ")

        '部課マスタ
        SBsql.AppendLine("LEFT JOIN M28_BUKA AS BK ON ")
        SBsql.AppendLine("BK.BUKA_CD = TN.BUKA_CD AND BK.KAISYA_CD =  TN.KAISYA_CD ")

        '事業所マスタ
        SBsql.AppendLine("INNER JOIN M20_JIGYOUSYO AS JIG ON ")
        ' INNER JOIN drops customers whose office code has no matching office row, unlike the LEFT
        ' JOINs above, which keep customers lacking a rep or department.
        SBsql.AppendLine("JIG.JIGYOU_CD = TK.JIGYOU_CD AND JIG.KAISYA_CD =  TK.KAISYA_CD ")

        '取引先マスタ
        SBsql.AppendLine("WHERE ")
        ' Every literal value has its single quotes doubled so it stays inside the SQL string
        ' literal.
        SBsql.AppendLine(" TK.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' AND ")

        '画面による絞込み
        With m_Joken
            ' Each filter is added only when set and ends with AND; the fixed SIME_TYPE and
            ' company clauses below always follow, so the chain is closed whichever filters are
            ' present.
            If .BusinessCode <> "" Then
                SBsql.AppendLine("  JIG.JIGYOU_CD = '" & Replace(.BusinessCode, "'", "''") & "' AND ")
            End If

            If .BukaCd <> "" Then
                SBsql.AppendLine("  TN.BUKA_CD = '" & Replace(.BukaCd, "'", "''") & "' AND ")
            End If

            If .TanCd <> "" Then
                SBsql.AppendLine(" TK.EIG_TNT_CD = '" & Replace(.TanCd, "'", "''") & "' AND")
            End If

            If .NyukinGrpKbn <> "" Then
                SBsql.AppendLine(" TK.NYUKIN_GRP_KBN = '" & Replace(.NyukinGrpKbn, "'", "''") & "' AND")
            End If

            '請求先名寄せコード
            'FROM
            If .SlipCodeFrom <> "" Then
                SBsql.AppendLine(" TK.SEQSK_CD >= '" & Replace(.SlipCodeFrom, "'", "''") & "' AND")
            End If
            'TO
            If .SlipCodeTo <> "" Then
                SBsql.AppendLine(" TK.SEQSK_CD <= '" & Replace(.SlipCodeTo, "'", "''") & "' AND")
            End If

            ' Customers with SIME_TYPE 2 are excluded in both the outer query and the subquery, so
            ' the two sets are compared on the same population.
            SBsql.AppendLine(" TK.SIME_TYPE <> '" & 2 & "' AND")
            SBsql.AppendLine(" TK.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' AND ")
        End With

        '要回収得意先数０社は除く
        SBsql.AppendLine("TK.TOKSK_CD NOT IN (SELECT  DISTINCT ")
        SBsql.AppendLine("NYH.SEQSK_CD ")
        SBsql.AppendLine("FROM D71_NYUKN_HD AS NYH  ")
        '請求先コードパラメータ＝D72.請求先コード
        SBsql.AppendLine("LEFT JOIN D72_NYUKN_BD AS NYB ON ")
        SBsql.AppendLine("NYB.DATA_NO = NYH.DATA_NO  ")

        '取引先マスタ
        SBsql.AppendLine("INNER JOIN M32_TOKSK AS TK ON  ")
        SBsql.AppendLine("TK.TOKSK_CD = NYH.SEQSK_CD AND TK.KAISYA_CD = NYH.KAISYA_CD ")

        '営業担当者マスタ
        SBsql.AppendLine("LEFT JOIN M29_TANTO AS TN ON ")
        SBsql.AppendLine("TN.TAN_CD = TK.EIG_TNT_CD AND TN.KAISYA_CD = TK.KAISYA_CD ")

        '部課マスタ
        SBsql.AppendLine("LEFT JOIN M28_BUKA AS BK ON ")
        SBsql.AppendLine("BK.BUKA_CD = TN.BUKA_CD AND BK.KAISYA_CD =  TN.KAISYA_CD ")

        '事業所マスタ
        SBsql.AppendLine("INNER JOIN M20_JIGYOUSYO AS JIG ON ")
        SBsql.AppendLine("JIG.JIGYOU_CD = TK.JIGYOU_CD AND JIG.KAISYA_CD =  TK.KAISYA_CD  ")


        '取引先マスタ
        SBsql.AppendLine("WHERE ")

        With m_Joken
            If .BusinessCode <> "" Then
                SBsql.AppendLine("  JIG.JIGYOU_CD = '" & Replace(.BusinessCode, "'", "''") & "' AND ")
            End If

            If .BukaCd <> "" Then
                SBsql.AppendLine("  TN.BUKA_CD = '" & Replace(.BukaCd, "'", "''") & "' AND ")
            End If

            '担当者コード
            If m_Joken.TanCd <> "" Then
                SBsql.AppendLine(" TK.EIG_TNT_CD = '" & Replace(m_Joken.TanCd, "'", "''") & "' AND")
            End If

            '入金グループ区分
            If .NyukinGrpKbn <> "" Then
                SBsql.AppendLine(" TK.NYUKIN_GRP_KBN = '" & Replace(.NyukinGrpKbn, "'", "''") & "' AND")
            End If

            '請求先名寄せコード
            'FROM
            If .SlipCodeFrom <> "" Then
                SBsql.AppendLine(" NYH.SEQSK_CD >= '" & Replace(.SlipCodeFrom, "'", "''") & "' AND")
            End If
            'TO
            If .SlipCodeTo <> "" Then
                SBsql.AppendLine(" NYH.SEQSK_CD <= '" & Replace(.SlipCodeTo, "'", "''") & "' AND")
            End If
            SBsql.AppendLine(" TK.SIME_TYPE <> '" & 2 & "' AND")
            SBsql.AppendLine(" NYH.KAISYA_CD ='" & Replace(FK01.gstrKaiCd, "'", "''") & "' AND")

        End With
        ' The month bounds are ForecastMonth followed by 01 and by 99, so as string comparisons
        ' they take in every DEN_YMD that starts with that month prefix plus any two-digit day; an
        ' empty ForecastMonth leaves the bounds as just 01 and 99.
        SBsql.AppendLine(" DEN_YMD >= '" & Replace(m_Joken.ForecastMonth, "'", "''") & "01' AND " & _
                         " DEN_YMD <= '" & Replace(m_Joken.ForecastMonth, "'", "''") & "99' ")
        SBsql.AppendLine("GROUP BY JIG.JIGYOU_CD,JIG.JIGYOU_RM,BK.BUKA_CD,BK.BUKA_RM,TK.EIG_TNT_CD,TN.TAN_RM,DEN_YMD,NYH.SEQSK_CD,TK.TOKSK_RM  ")

        ' Closes the NOT IN subquery opened above.
        SBsql.AppendLine(") ")
        ' Rows are sorted by office, department and rep so that rows sharing those keys are
        ' adjacent.
        SBsql.AppendLine("ORDER BY JIG.JIGYOU_CD,BK.BUKA_CD,TK.EIG_TNT_CD ")

        Return SBsql.ToString
    End Function

#End Region

#End Region


End Module
