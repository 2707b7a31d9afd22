' Builds a per-day amount table for a spreadsheet report from order, sales, margin, receipt,
' purchase-order, purchase and payment data, filtered by the conditions held in m_Joken. GetData
' runs one SQL query for each requested category. Each SQL_GetData_* builder forms its daily sum
' from a tax expression chosen by Zeikomi and GyoZei, plus the shared WHERE fragment from
' MakeJokenSQL, and GetData loads each result into a named table of a working DataSet.
' SetOtherValue then merges those tables into one table keyed by date through CopyData, fills
' running totals with SetRuikeiKin, and appends a grand-total row before adding the table to the
' caller's DataSet. m_Joken must be filled before GetData runs, because every step reads its flags
' and codes.
Option Strict On

Imports GrapeCity.Win.Editors

Module MDL_LU07_001
    '各条件を集めたデータ構造       
    Public Structure Joken
        '伝票日付自
        Public DenYmdFr As String
        '伝票日付至
        Public DenYmdTo As String
        '出力項目
        Public OutItem As List(Of String)
        '得意先コード自
        Public TokskCdFr As String
        '得意先コード至
        Public TokskCdTo As String
        '仕入先コード自
        Public SirskCdFr As String
        '仕入先コード至
        Public SirskCdTo As String
        '事業所コード
        Public JigyouCd As String
        '部課所コード
        Public BukaCd As String
        '担当者コード
        Public TanCd As String
        '品番
        Public HinCd As String
        '品名（部分一致検索）
        Public Hinmei_Like As String
        '指定マーク
        Public Mark As String
        '取引種類
        Public Torihiki As enmJokenTorihiki
        '税込表示
        Public Zeikomi As Boolean
        'true...明細税｜false...一括税
        Public GyoZei As Boolean

        '以下は集計を行うか否かのフラグ

        '受注を集計するか否か
        Public JyuFl As Boolean
        '売上を集計するか否か
        Public UriFl As Boolean
        '粗利を集計するか否か
        Public AraFl As Boolean
        '入金を集計するか否か
        Public NykFl As Boolean
        '発注を集計するか否か
        Public HtuFl As Boolean
        '仕入を集計するか否か
        Public SirFl As Boolean
        '支払を集計するか否か
        Public ShaFl As Boolean

        '以下は累計を計算するか否かのフラグ

        '受注累計計算するか否か
        Public JyuRuiFl As Boolean
        '売上累計計算するか否か
        Public UriRuiFl As Boolean
        '粗利累計計算するか否か
        Public AraRuiFl As Boolean
        '入金累計計算するか否か
        Public NykRuiFl As Boolean
        '発注累計計算するか否か
        Public HtuRuiFl As Boolean
        '仕入累計計算するか否か
        Public SirRuiFl As Boolean
        '支払累計計算するか否か
        Public ShaRuiFl As Boolean

        '構造体の初期化
        Public Sub Initialize()
            ' Initialize must run before AddOutItem or ResetOutItem. A new Joken has OutItem =
            ' Nothing, and both of those methods call members on the list. Joken is a Structure,
            ' so assigning it copies the field values, but the copy still refers to the same
            ' OutItem list.
            DenYmdFr = ""
            DenYmdTo = ""
            OutItem = New List(Of String)
            TokskCdFr = ""
            TokskCdTo = ""
            SirskCdFr = ""
            SirskCdTo = ""
            JigyouCd = ""
            BukaCd = ""
            TanCd = ""
            HinCd = ""
            Hinmei_Like = ""
            Mark = ""
            ' These defaults select all transaction types and tax-inclusive amounts. With GyoZei
            ' False, the SQL builders that honour it add the IKKATUZEI column rather than ZEI as
            ' the tax part.
            Torihiki = enmJokenTorihiki.All
            Zeikomi = True
            GyoZei = False
            '
            JyuFl = False
            UriFl = False
            AraFl = False
            NykFl = False
            HtuFl = False
            SirFl = False
            ShaFl = False
            '
            JyuRuiFl = False
            UriRuiFl = False
            AraRuiFl = False
            NykRuiFl = False
            HtuRuiFl = False
            SirRuiFl = False
            ShaRuiFl = False
        End Sub

        '出力項目のリセット
        Public Sub ResetOutItem()
            ' Clears the item list and all fourteen flags. The date, code, mark, transaction-type
            ' and tax conditions are left as they are, so the output selection can be rebuilt
            ' without re-entering the filters.
            OutItem.Clear()
            JyuFl = False
            UriFl = False
            AraFl = False
            NykFl = False
            HtuFl = False
            SirFl = False
            ShaFl = False
            JyuRuiFl = False
            UriRuiFl = False
            AraRuiFl = False
            NykRuiFl = False
            HtuRuiFl = False
            SirRuiFl = False
            ShaRuiFl = False
        End Sub
        '出力項目の追加
        Public Sub AddOutItem(PI_ItemStr As String)
            ' Blank or whitespace-only items are ignored. Any other string is stored in OutItem
            ' even if it matches no case below; such an item sets no flag and therefore triggers
            ' no query. Adding the same item twice puts it in the list twice, while its flag
            ' simply stays True.
            If PI_ItemStr.Trim = "" Then Exit Sub
            OutItem.Add(PI_ItemStr)
            ' 発生 items enable a category's daily amount and 累計 items enable its running total.
            ' GetData fetches a category when either of its two flags is set, so 売上累計 alone still
            ' runs the sales query.
            Select Case PI_ItemStr
                Case "受注発生"
                    JyuFl = True
                Case "売上発生"
                    UriFl = True
                Case "粗利発生"
                    AraFl = True
                Case "入金発生"
                    NykFl = True
                Case "発注発生"
                    HtuFl = True
                Case "仕入発生"
                    SirFl = True
                Case "支払発生"
                    ShaFl = True
                Case "受注累計"
                    JyuRuiFl = True
                Case "売上累計"
                    UriRuiFl = True
                Case "粗利累計"
                    AraRuiFl = True
                Case "入金累計"
                    NykRuiFl = True
                Case "発注累計"
                    HtuRuiFl = True
                Case "仕入累計"
                    SirRuiFl = True
                Case "支払累計"
                    ShaRuiFl = True
            End Select
        End Sub
    End Structure
    ''' <summary>
    ''' MakeJokenSQL writes these numeric values straight into the GENKAKE_FL condition, so they
    ''' must match that column's codes. All (0) adds no GENKAKE_FL condition. Cash and Mae also
    ''' change which receipt and payment queries GetData runs.
    ''' </summary>
    Public Enum enmJokenTorihiki
        All = 0
        Kake = 1
        Cash = 2
        Mae = 3
    End Enum

    ''' <summary>エクセル出力用のデータ取得処理</summary>
    ''' <param name="PO_ds">   (OUT)帳票へ出力するデータ</param>
    ''' <param name="PO_ErrMsg">(OUT)エラー時のメッセージ</param>
    ''' <returns>0:成功, それ以外:失敗</returns>
    ''' <remarks></remarks>
    Public Function GetData(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        ' -255 remains the result on every early exit and on any exception, so only the two
        ' explicit assignments of 0 report success.
        GetData = -255
        Dim dsKobetu As New DataSet
        Dim strSql As String
        Dim iRecCnt As Integer

        Try
            PO_ErrMsg = ""
            '出力項目に応じてデータを取得
            strSql = ""

            ' strSql is reused for every category. Each SQL builder first resets its output to an
            ' empty string, so earlier query text never carries over. Each result lands in
            ' dsKobetu under a fixed table name that CopyData later looks up by name.
            If m_Joken.JyuFl OrElse m_Joken.JyuRuiFl Then
                ' When a builder fails it has already written its own message to PO_ErrMsg, so the
                ' function just exits with -255 and leaves that message in place.
                If SQL_GetData_Jyu(strSql, PO_ErrMsg) < 0 Then Exit Function
                If gcnnMain.ExecuteAdapter(strSql, dsKobetu, "Jyu") < 0 Then
                    PO_ErrMsg = "データの読み込みに失敗しました（受注）"
                    Exit Function
                End If
            End If
            If m_Joken.UriFl OrElse m_Joken.UriRuiFl Then
                If SQL_GetData_Uri(strSql, PO_ErrMsg) < 0 Then Exit Function
                If gcnnMain.ExecuteAdapter(strSql, dsKobetu, "Uri") < 0 Then
                    PO_ErrMsg = "データの読み込みに失敗しました（売上）"
                    Exit Function
                End If
            End If
            If m_Joken.AraFl OrElse m_Joken.AraRuiFl Then
                If SQL_GetData_Ara(strSql, PO_ErrMsg) < 0 Then Exit Function
                If gcnnMain.ExecuteAdapter(strSql, dsKobetu, "Ara") < 0 Then
                    PO_ErrMsg = "データの読み込みに失敗しました（粗利）"
                    Exit Function
                End If
            End If
            ' Receipts are fetched only when Torihiki is not Cash. CopyData applies the same test,
            ' and the two must stay in step. Otherwise CopyData asks for a table that was never
            ' loaded, gets Nothing from the name lookup, and skips it.
            If (Not m_Joken.Torihiki = enmJokenTorihiki.Cash) AndAlso (m_Joken.NykFl OrElse m_Joken.NykRuiFl) Then

                ' For Mae, the sign-reversing query from SQL_GetData_Nyu_Mae replaces the plain
                ' daily sum. Both variants store their result under the same table name, Nyk.
                If Not m_Joken.Torihiki = enmJokenTorihiki.Mae Then
                    If SQL_GetData_Nyu(strSql, PO_ErrMsg) < 0 Then Exit Function
                Else
                    If SQL_GetData_Nyu_Mae(strSql, PO_ErrMsg) < 0 Then Exit Function
                End If

                If gcnnMain.ExecuteAdapter(strSql, dsKobetu, "Nyk") < 0 Then
                    PO_ErrMsg = "データの読み込みに失敗しました（入金）"
                    Exit Function
                End If
            End If
            If m_Joken.HtuFl OrElse m_Joken.HtuRuiFl Then
                If SQL_GetData_Htu(strSql, PO_ErrMsg) < 0 Then Exit Function
                If gcnnMain.ExecuteAdapter(strSql, dsKobetu, "Htu") < 0 Then
                    PO_ErrMsg = "データの読み込みに失敗しました（発注）"
                    Exit Function
                End If
            End If
            If m_Joken.SirFl OrElse m_Joken.SirRuiFl Then
                If SQL_GetData_Sir(strSql, PO_ErrMsg) < 0 Then Exit Function
                If gcnnMain.ExecuteAdapter(strSql, dsKobetu, "Sir") < 0 Then
                    PO_ErrMsg = "データの読み込みに失敗しました（仕入）"
                    Exit Function
                End If
            End If
            ' Same rule as for receipts: Cash skips payments entirely, and Mae switches to
            ' SQL_GetData_Sha_Mae while keeping the table name Sha.
            If (Not m_Joken.Torihiki = enmJokenTorihiki.Cash) AndAlso (m_Joken.ShaFl OrElse m_Joken.ShaRuiFl) Then

                If Not m_Joken.Torihiki = enmJokenTorihiki.Mae Then
                    If SQL_GetData_Sha(strSql, PO_ErrMsg) < 0 Then Exit Function
                Else
                    If SQL_GetData_Sha_Mae(strSql, PO_ErrMsg) < 0 Then Exit Function
                End If

                If gcnnMain.ExecuteAdapter(strSql, dsKobetu, "Sha") < 0 Then
                    PO_ErrMsg = "データの読み込みに失敗しました（支払）"
                    Exit Function
                End If
            End If
            'レコード件数を調べ 0件ならOKで戻り
            iRecCnt = 0
            ' Counts rows across every loaded table. With no rows at all, including the case where
            ' no category flag was set, the function returns 0 and adds nothing to PO_ds. A
            ' success result can therefore come with an unchanged PO_ds.
            For i As Integer = 0 To dsKobetu.Tables.Count - 1
                iRecCnt += dsKobetu.Tables(i).Rows.Count
            Next
            If iRecCnt = 0 Then
                GetData = 0
                Exit Function
            End If

            '帳票用DATASETに取得データを追加
            If SetOtherValue(dsKobetu, PO_ds, PO_ErrMsg) < 0 Then
                Exit Function
            End If
            GetData = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method. The message therefore ends with
            ' the module's type name and this method's own name after the exception text; every
            ' method here uses the same pattern.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString() + vbCrLf + st.GetMethod.Name
        End Try
    End Function

    ''' <summary>受注データ取得SQL生成処理</summary>
    ''' <param name="PO_sql">      (OUT)SQL文</param>
    ''' <param name="PO_ErrMsg">   (OUT)エラー時のメッセージ</param>
    ''' <returns>0:成功, それ以外:失敗</returns>
    ''' <remarks></remarks>
    Private Function SQL_GetData_Jyu(ByRef PO_sql As String, ByRef PO_ErrMsg As String) As Integer
        Dim strSql As New System.Text.StringBuilder
        ' Holds one aggregate expression that is used in both SELECT and HAVING, so the reported
        ' amount and the zero filter always use the same formula.
        Dim strZeiSub As String = ""
        SQL_GetData_Jyu = -255

        Try
            PO_sql = ""
            PO_ErrMsg = ""

            '個別データの集計式
            If m_Joken.Zeikomi Then
                ' Zeikomi with GyoZei adds the line tax ZEI, Zeikomi alone adds IKKATUZEI, and
                ' without Zeikomi only ZEIOFF is summed. For one detail row with ZEIOFF 1000, ZEI
                ' 100 and IKKATUZEI 80, the three choices give 1100, 1080 and 1000.
                If m_Joken.GyoZei Then
                    strZeiSub = "SUM(B.ZEIOFF + B.ZEI)"
                Else
                    strZeiSub = "SUM(B.ZEIOFF + B.IKKATUZEI)"
                End If
            Else
                strZeiSub = "SUM(B.ZEIOFF)"
            End If

            strSql.AppendLine("SELECT ")
            strSql.AppendLine("  H.DEN_YMD AS YMD, ")
            ' The alias JYU must equal the column name in the working table, because CopyData
            ' reads and writes the amount by that name.
            strSql.AppendLine(strZeiSub & " AS JYU ")
            strSql.AppendLine("FROM ")
            strSql.AppendLine(" D06_JYU_HD AS H ")
            strSql.AppendLine(" INNER JOIN D07_JYU_BD AS B ON ")
            ' The company code limits the detail side inside the join, and the header side in the
            ' WHERE clause, so both tables are restricted to gstrKaiCd.
            strSql.AppendLine("  H.JYU_NO = B.JYU_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSql.AppendLine("WHERE ")
            ' MakeJokenSQL returns zero or more conditions, each ending in AND, so a complete
            ' condition must follow it. The KAISYA_CD test on the next line closes the chain;
            ' moving or removing it would leave a dangling AND.
            strSql.Append(MakeJokenSQL("受注"))
            strSql.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSql.AppendLine("GROUP BY H.DEN_YMD ")
            ' Dates whose net amount comes to zero are dropped. For example, a day with one +500
            ' line and one -500 line produces no row.
            strSql.AppendLine("HAVING " & strZeiSub & " <> 0 ")
            strSql.AppendLine("ORDER BY H.DEN_YMD ASC ")

            PO_sql = strSql.ToString
            SQL_GetData_Jyu = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString() + vbCrLf + st.GetMethod.Name
        End Try
    End Function

    ''' <summary>売上データ取得SQL生成処理</summary>
    ''' <param name="PO_sql">      (OUT)SQL文</param>
    ''' <param name="PO_ErrMsg">   (OUT)エラー時のメッセージ</param>
    ''' <returns>0:成功, それ以外:失敗</returns>
    ''' <remarks></remarks>
    Private Function SQL_GetData_Uri(ByRef PO_sql As String, ByRef PO_ErrMsg As String) As Integer
        Dim strSql As New System.Text.StringBuilder
        Dim strZeiSub As String = ""
        SQL_GetData_Uri = -255

        Try
            PO_sql = ""
            PO_ErrMsg = ""

            '個別データの集計式
            If m_Joken.Zeikomi Then
                If m_Joken.GyoZei Then
                    strZeiSub = "SUM(B.ZEIOFF + B.ZEI)"
                Else
                    strZeiSub = "SUM(B.ZEIOFF + B.IKKATUZEI)"
                End If
            Else
                strZeiSub = "SUM(B.ZEIOFF)"
            End If

            strSql.AppendLine("SELECT ")
            strSql.AppendLine(" H.DEN_YMD AS YMD, ")
            ' The alias URI matches the working-table column of the same name that CopyData fills.
            strSql.AppendLine(strZeiSub & " AS URI ")
            strSql.AppendLine("FROM ")
            strSql.AppendLine(" D11_URI_HD AS H ")
            strSql.AppendLine(" INNER JOIN D12_URI_BD AS B ON ")
            strSql.AppendLine("  H.DATA_NO = B.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSql.AppendLine("WHERE ")
            ' Only headers with KEIJO_FL = 1 are counted. This condition comes before the
            ' MakeJokenSQL fragment and ends in AND, like the fragment's own conditions.
            strSql.AppendLine(" H.KEIJO_FL = " & CInt(1) & " AND ")
            strSql.Append(MakeJokenSQL("売上"))
            strSql.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSql.AppendLine("GROUP BY H.DEN_YMD ")
            strSql.AppendLine("HAVING " & strZeiSub & " <> 0 ")
            strSql.AppendLine("ORDER BY H.DEN_YMD ASC ")

            PO_sql = strSql.ToString
            SQL_GetData_Uri = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString() + vbCrLf + st.GetMethod.Name
        End Try
    End Function

    ''' <summary>粗利データ取得SQL生成処理</summary>
    ''' <param name="PO_sql">      (OUT)SQL文</param>
    ''' <param name="PO_ErrMsg">   (OUT)エラー時のメッセージ</param>
    ''' <returns>0:成功, それ以外:失敗</returns>
    ''' <remarks></remarks>
    Private Function SQL_GetData_Ara(ByRef PO_sql As String, ByRef PO_ErrMsg As String) As Integer
        Dim strSql As New System.Text.StringBuilder
        Dim strZeiSub As String = ""
        SQL_GetData_Ara = -255

        Try
            PO_sql = ""
            PO_ErrMsg = ""

            '個別データの集計式
            If m_Joken.Zeikomi Then
                If m_Joken.GyoZei Then
                    ' Margin is taken from the same sales tables as SQL_GetData_Uri and equals the
                    ' sales amount minus GEN_ZEIOFF; the tax choice changes only the sales side.
                    ' With ZEIOFF 1000, ZEI 100 and GEN_ZEIOFF 700, Zeikomi with GyoZei gives 400,
                    ' and no Zeikomi gives 300.
                    strZeiSub = "SUM(B.ZEIOFF + B.ZEI - B.GEN_ZEIOFF)"
                Else
                    strZeiSub = "SUM(B.ZEIOFF + B.IKKATUZEI - B.GEN_ZEIOFF)"
                End If
            Else
                strZeiSub = "SUM(B.ZEIOFF - B.GEN_ZEIOFF)"
            End If

            strSql.AppendLine("SELECT ")
            strSql.AppendLine(" H.DEN_YMD AS YMD, ")
            strSql.AppendLine(strZeiSub & " AS ARA ")
            strSql.AppendLine("FROM ")
            strSql.AppendLine(" D11_URI_HD AS H ")
            strSql.AppendLine(" INNER JOIN D12_URI_BD AS B ON ")
            strSql.AppendLine("  H.DATA_NO = B.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSql.AppendLine("WHERE ")
            strSql.AppendLine(" H.KEIJO_FL = " & CInt(1) & " AND ")
            ' The 粗利 type receives the same filters from MakeJokenSQL as 売上, including customer
            ' range, item code, item name and GENKAKE_FL.
            strSql.Append(MakeJokenSQL("粗利"))
            strSql.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSql.AppendLine("GROUP BY H.DEN_YMD ")
            strSql.AppendLine("HAVING " & strZeiSub & " <> 0 ")
            strSql.AppendLine("ORDER BY H.DEN_YMD ASC ")

            PO_sql = strSql.ToString
            SQL_GetData_Ara = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString() + vbCrLf + st.GetMethod.Name
        End Try
    End Function

    ''' <summary>入金データ取得SQL生成処理</summary>
    ''' <param name="PO_sql">      (OUT)SQL文</param>
    ''' <param name="PO_ErrMsg">   (OUT)エラー時のメッセージ</param>
    ''' <returns>0:成功, それ以外:失敗</returns>
    ''' <remarks></remarks>
    Private Function SQL_GetData_Nyu(ByRef PO_sql As String, ByRef PO_ErrMsg As String) As Integer
        Dim strSql As New System.Text.StringBuilder
        Dim strZeiSub As String = ""
        SQL_GetData_Nyu = -255

        Try
            PO_sql = ""
            PO_ErrMsg = ""

            '個別データの集計式
            If m_Joken.Zeikomi Then
                ' Receipts have no GyoZei choice. With Zeikomi the ZEI column is added; otherwise
                ' only ZEIOFF is summed.
                strZeiSub = " SUM(B.ZEIOFF + B.ZEI)"
            Else
                strZeiSub = " SUM(B.ZEIOFF)"
            End If

            strSql.AppendLine("SELECT ")
            strSql.AppendLine(" H.DEN_YMD AS YMD, ")
            strSql.AppendLine("  " & strZeiSub & " AS NYK ")
            strSql.AppendLine("FROM ")
            strSql.AppendLine(" D71_NYUKN_HD AS H ")
            strSql.AppendLine(" INNER JOIN D72_NYUKN_BD AS B ON ")
            strSql.AppendLine("  H.DATA_NO = B.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSql.AppendLine("WHERE ")
            ' For 入金, MakeJokenSQL adds the customer range and a NYUDEN_SYU_FL condition, but no
            ' item code, item name or GENKAKE_FL test.
            strSql.Append(MakeJokenSQL("入金"))
            strSql.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSql.AppendLine("GROUP BY H.DEN_YMD ")
            strSql.AppendLine("HAVING " & strZeiSub & " <> 0 ")
            strSql.AppendLine("ORDER BY H.DEN_YMD ASC ")

            PO_sql = strSql.ToString
            SQL_GetData_Nyu = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString() + vbCrLf + st.GetMethod.Name
        End Try
    End Function

    ''' <summary>入金データ取得SQL生成処理(前受の場合)</summary>
    ''' <param name="PO_sql">      (OUT)SQL文</param>
    ''' <param name="PO_ErrMsg">   (OUT)エラー時のメッセージ</param>
    ''' <returns>0:成功, それ以外:失敗</returns>
    ''' <remarks></remarks>
    Private Function SQL_GetData_Nyu_Mae(ByRef PO_sql As String, ByRef PO_ErrMsg As String) As Integer
        Dim strSql As New System.Text.StringBuilder
        Dim strZeiSub As String = ""
        SQL_GetData_Nyu_Mae = -255

        Try
            PO_sql = ""
            PO_ErrMsg = ""

            '個別データの集計式
            If m_Joken.Zeikomi Then
                ' This expression has no SUM, because the sign is decided per detail line in the
                ' inner query before the outer query totals by date.
                strZeiSub = " (B.ZEIOFF + B.ZEI) "
            Else
                strZeiSub = " (B.ZEIOFF) "
            End If

            strSql.AppendLine("SELECT ")
            strSql.AppendLine(" Z.YMD, ")
            strSql.AppendLine(" SUM(Z.NYK) AS NYK ")
            strSql.AppendLine(" FROM")
            strSql.AppendLine(" (")
            ' The inner query yields one signed row per detail line, and the outer query groups
            ' these by YMD. A day with an ordinary line of 3000 and a DENKU_CD 689 line of 1000
            ' totals 3000 - 1000 = 2000.
            strSql.AppendLine("SELECT ")
            strSql.AppendLine(" H.DEN_YMD AS YMD, ")
            strSql.AppendLine(" (CASE WHEN B.DENKU_CD = '689' THEN ")                         '貸方科目　689　前受金を符号逆転させる
            strSql.AppendLine("  (" & strZeiSub & " * -1) ELSE")
            strSql.AppendLine("  (" & strZeiSub & ") END) AS NYK ")
            strSql.AppendLine("FROM ")
            strSql.AppendLine(" D71_NYUKN_HD AS H ")
            strSql.AppendLine(" INNER JOIN D72_NYUKN_BD AS B ON ")
            strSql.AppendLine("  H.DATA_NO = B.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSql.AppendLine("WHERE ")
            ' With Torihiki Mae, which is the only case that reaches this builder from GetData,
            ' this fragment keeps NYUDEN_SYU_FL values 1 and 2.
            strSql.Append(MakeJokenSQL("入金"))
            strSql.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSql.AppendLine(" ) AS Z ")
            strSql.AppendLine("GROUP BY Z.YMD ")
            ' Drops days whose signed total nets to zero, matching the zero filter of the other
            ' queries.
            strSql.AppendLine("HAVING SUM(Z.NYK) <> 0 ")
            strSql.AppendLine("ORDER BY Z.YMD ASC ")
            PO_sql = strSql.ToString
            SQL_GetData_Nyu_Mae = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString() + vbCrLf + st.GetMethod.Name
        End Try
    End Function

    ''' <summary>発注データ取得SQL生成処理</summary>
    ''' <param name="PO_sql">      (OUT)SQL文</param>
    ''' <param name="PO_ErrMsg">   (OUT)エラー時のメッセージ</param>
    ''' <returns>0:成功, それ以外:失敗</returns>
    ''' <remarks></remarks>
    Private Function SQL_GetData_Htu(ByRef PO_sql As String, ByRef PO_ErrMsg As String) As Integer
        Dim strSql As New System.Text.StringBuilder
        Dim strZeiSub As String = ""
        SQL_GetData_Htu = -255

        Try
            PO_sql = ""
            PO_ErrMsg = ""

            '個別データの集計式
            If m_Joken.Zeikomi Then
                If m_Joken.GyoZei Then
                    strZeiSub = "SUM(B.ZEIOFF + B.ZEI)"
                Else
                    strZeiSub = "SUM(B.ZEIOFF + B.IKKATUZEI)"
                End If
            Else
                strZeiSub = "SUM(B.ZEIOFF)"
            End If

            strSql.AppendLine("SELECT ")
            strSql.AppendLine(" H.DEN_YMD AS YMD, ")
            strSql.AppendLine(strZeiSub & " AS HTU ")
            strSql.AppendLine("FROM ")
            strSql.AppendLine(" D21_HTU_HD AS H ")
            strSql.AppendLine(" INNER JOIN D22_HTU_BD AS B ON ")
            ' Purchase orders join header and detail on HTU_NO rather than DATA_NO, and unlike
            ' sales and purchases they have no KEIJO_FL condition.
            strSql.AppendLine("  H.HTU_NO = B.HTU_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSql.AppendLine("WHERE ")
            strSql.Append(MakeJokenSQL("発注"))
            strSql.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSql.AppendLine("GROUP BY H.DEN_YMD ")
            strSql.AppendLine("HAVING " & strZeiSub & " <> 0 ")
            strSql.AppendLine("ORDER BY H.DEN_YMD ASC ")

            PO_sql = strSql.ToString
            SQL_GetData_Htu = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString() + vbCrLf + st.GetMethod.Name
        End Try
    End Function

    ''' <summary>仕入データ取得SQL生成処理</summary>
    ''' <param name="PO_sql">      (OUT)SQL文</param>
    ''' <param name="PO_ErrMsg">   (OUT)エラー時のメッセージ</param>
    ''' <returns>0:成功, それ以外:失敗</returns>
    ''' <remarks></remarks>
    Private Function SQL_GetData_Sir(ByRef PO_sql As String, ByRef PO_ErrMsg As String) As Integer
        Dim strSql As New System.Text.StringBuilder
        Dim strZeiSub As String = ""
        SQL_GetData_Sir = -255

        Try
            PO_sql = ""
            PO_ErrMsg = ""

            '個別データの集計式
            If m_Joken.Zeikomi Then
                If m_Joken.GyoZei Then
                    strZeiSub = "SUM(B.ZEIOFF + B.ZEI)"
                Else
                    strZeiSub = "SUM(B.ZEIOFF + B.IKKATUZEI)"
                End If
            Else
                strZeiSub = "SUM(B.ZEIOFF)"
            End If

            strSql.AppendLine("SELECT ")
            strSql.AppendLine(" H.DEN_YMD AS YMD, ")
            strSql.AppendLine(strZeiSub & " AS SIR ")
            strSql.AppendLine("FROM ")
            strSql.AppendLine(" D31_SIR_HD AS H ")
            strSql.AppendLine(" INNER JOIN D32_SIR_BD AS B ON ")
            strSql.AppendLine("  H.DATA_NO = B.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSql.AppendLine("WHERE ")
            ' As with sales, only purchase headers with KEIJO_FL = 1 are included.
            strSql.AppendLine(" H.KEIJO_FL = " & CInt(1) & " AND ")
            ' For 仕入, MakeJokenSQL uses the supplier range instead of the customer range, and
            ' still applies item filters and GENKAKE_FL.
            strSql.Append(MakeJokenSQL("仕入"))
            strSql.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSql.AppendLine("GROUP BY H.DEN_YMD ")
            strSql.AppendLine("HAVING " & strZeiSub & " <> 0 ")
            strSql.AppendLine("ORDER BY H.DEN_YMD ASC ")

            PO_sql = strSql.ToString
            SQL_GetData_Sir = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString() + vbCrLf + st.GetMethod.Name
        End Try
    End Function

    ''' <summary>支払データ取得SQL生成処理</summary>
    ''' <param name="PO_sql">      (OUT)SQL文</param>
    ''' <param name="PO_ErrMsg">   (OUT)エラー時のメッセージ</param>
    ''' <returns>0:成功, それ以外:失敗</returns>
    ''' <remarks></remarks>
    Private Function SQL_GetData_Sha(ByRef PO_sql As String, ByRef PO_ErrMsg As String) As Integer
        Dim strSql As New System.Text.StringBuilder
        Dim strZeiSub As String = ""
        SQL_GetData_Sha = -255

        Try
            PO_sql = ""
            PO_ErrMsg = ""

            '個別データの集計式
            If m_Joken.Zeikomi Then
                ' Like receipts, payments ignore GyoZei: either ZEI is added or only ZEIOFF is
                ' summed.
                strZeiSub = " SUM(B.ZEIOFF + B.ZEI)"
            Else
                strZeiSub = " SUM(B.ZEIOFF)"
            End If

            strSql.AppendLine("SELECT")
            strSql.AppendLine(" H.DEN_YMD AS YMD, ")
            strSql.AppendLine(" " & strZeiSub & " AS SHA ")
            strSql.AppendLine("FROM ")
            strSql.AppendLine(" D81_SHA_HD AS H ")
            strSql.AppendLine(" INNER JOIN D82_SHA_BD AS B ON ")
            strSql.AppendLine("  H.DATA_NO = B.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSql.AppendLine("WHERE ")
            ' For 支払, MakeJokenSQL adds the supplier range and a SHADEN_SYU_FL condition, but no
            ' item filters and no GENKAKE_FL test.
            strSql.Append(MakeJokenSQL("支払"))
            strSql.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSql.AppendLine("GROUP BY H.DEN_YMD ")
            strSql.AppendLine("HAVING " & strZeiSub & " <> 0 ")
            strSql.AppendLine("ORDER BY H.DEN_YMD ASC ")

            PO_sql = strSql.ToString
            SQL_GetData_Sha = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString() + vbCrLf + st.GetMethod.Name
        End Try
    End Function

    ''' <summary>支払データ取得SQL生成処理(前払の場合)</summary>
    ''' <param name="PO_sql">      (OUT)SQL文</param>
    ''' <param name="PO_ErrMsg">   (OUT)エラー時のメッセージ</param>
    ''' <returns>0:成功, それ以外:失敗</returns>
    ''' <remarks></remarks>
    Private Function SQL_GetData_Sha_Mae(ByRef PO_sql As String, ByRef PO_ErrMsg As String) As Integer
        Dim strSql As New System.Text.StringBuilder
        Dim strZeiSub As String = ""
        SQL_GetData_Sha_Mae = -255

        Try
            PO_sql = ""
            PO_ErrMsg = ""

            '個別データの集計式
            If m_Joken.Zeikomi Then
                strZeiSub = " (B.ZEIOFF + B.ZEI) "
            Else
                strZeiSub = " (B.ZEIOFF) "
            End If

            strSql.AppendLine("SELECT")
            strSql.AppendLine(" Z.YMD, ")
            strSql.AppendLine(" SUM(Z.SHA) AS SHA ")
            strSql.AppendLine("FROM")
            strSql.AppendLine(" ( ")
            strSql.AppendLine("SELECT")
            strSql.AppendLine(" H.DEN_YMD AS YMD, ")
            ' Detail lines with DENKU_CD 389 are negated before the outer query sums by date. A
            ' day with 5000 on ordinary lines and 2000 on a 389 line totals 3000.
            strSql.AppendLine(" (CASE WHEN B.DENKU_CD = '389' THEN ")                         '貸方科目　389　前払金を符号逆転させる
            strSql.AppendLine("  (" & strZeiSub & " * -1) ELSE")
            strSql.AppendLine("  (" & strZeiSub & ") END) AS SHA ")
            strSql.AppendLine("FROM ")
            strSql.AppendLine(" D81_SHA_HD AS H ")
            strSql.AppendLine(" INNER JOIN D82_SHA_BD AS B ON ")
            strSql.AppendLine("  H.DATA_NO = B.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSql.AppendLine("WHERE ")
            strSql.Append(MakeJokenSQL("支払"))
            strSql.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSql.AppendLine(" ) AS Z ")
            strSql.AppendLine("GROUP BY Z.YMD ")
            strSql.AppendLine("HAVING SUM(Z.SHA) <> 0 ")
            strSql.AppendLine("ORDER BY Z.YMD ASC ")

            PO_sql = strSql.ToString
            SQL_GetData_Sha_Mae = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString() + vbCrLf + st.GetMethod.Name
        End Try
    End Function

    ''' <summary>各種の取得条件を設定するSQLの生成処理</summary>
    ''' <param name="PI_DataType">  (IN)各データのタイプがSQLWhere句に影響する場合</param>
    ''' <returns>構成されたSQL文</returns>
    ''' <remarks></remarks>
    Public Function MakeJokenSQL(ByVal PI_DataType As String) As String
        ' Builds only the leading part of a WHERE clause. Every condition ends with AND and
        ' nothing closes the chain, so the caller must append a final condition; with no
        ' conditions set the result is empty. Values placed in quoted literals have single quotes
        ' doubled.
        Dim strSql As New System.Text.StringBuilder

        '伝票日付自
        If Not m_Joken.DenYmdFr = "" Then
            ' Dates are compared as strings. DenYmdFr and DenYmdTo must therefore use the same
            ' fixed-width format as DEN_YMD for the range to select correctly. Either bound may be
            ' empty, which leaves that side open.
            strSql.AppendLine("  H.DEN_YMD >= '" & m_Joken.DenYmdFr.Replace("'", "''") & "' AND ")
        End If

        '伝票日付至
        If Not m_Joken.DenYmdTo = "" Then
            strSql.AppendLine("  H.DEN_YMD <= '" & m_Joken.DenYmdTo.Replace("'", "''") & "' AND ")
        End If

        ' The customer range applies to the sales-side types, and the supplier range below applies
        ' to the purchase-side types. The two type lists do not overlap, so a query gets at most
        ' one of the two ranges.
        If PI_DataType = "受注" Or PI_DataType = "売上" Or PI_DataType = "粗利" Or PI_DataType = "入金" Then
            '得意先コード自
            If Not m_Joken.TokskCdFr = "" Then
                strSql.AppendLine("  H.TOKSK_CD >= '" & m_Joken.TokskCdFr.Replace("'", "''") & "' AND ")
            End If
            '得意先コード至
            If Not m_Joken.TokskCdTo = "" Then
                strSql.AppendLine("  H.TOKSK_CD <= '" & m_Joken.TokskCdTo.Replace("'", "''") & "' AND ")
            End If
        End If

        If PI_DataType = "発注" Or PI_DataType = "仕入" Or PI_DataType = "支払" Then
            '仕入先コード自
            If Not m_Joken.SirskCdFr = "" Then
                strSql.AppendLine("  H.SIRSK_CD >= '" & m_Joken.SirskCdFr.Replace("'", "''") & "' AND ")
            End If
            '仕入先コード至
            If Not m_Joken.SirskCdTo = "" Then
                strSql.AppendLine("  H.SIRSK_CD <= '" & m_Joken.SirskCdTo.Replace("'", "''") & "' AND ")
            End If
        End If

        '事業所コード
        If Not m_Joken.JigyouCd = "" Then
            ' Office, department and staff codes apply to every data type and test header columns.
            strSql.AppendLine("  H.JIGYOU_CD = '" & m_Joken.JigyouCd.Replace("'", "''") & "' AND ")
        End If

        '部課所コード
        If Not m_Joken.BukaCd = "" Then
            strSql.AppendLine("  H.BUKA_CD = '" & m_Joken.BukaCd.Replace("'", "''") & "' AND ")
        End If

        '担当者コード
        If Not m_Joken.TanCd = "" Then
            strSql.AppendLine("  H.TAN_CD = '" & m_Joken.TanCd.Replace("'", "''") & "' AND ")
        End If

        '貸借が品番を持つデータ種類の場合
        If PI_DataType = "受注" Or PI_DataType = "売上" Or PI_DataType = "粗利" Or _
           PI_DataType = "発注" Or PI_DataType = "仕入" Then

            '品番
            If Not m_Joken.HinCd = "" Then
                ' Item code and item name test detail columns. They are added only for 受注, 売上, 粗利,
                ' 発注 and 仕入, never for 入金 or 支払.
                strSql.AppendLine("  B.HIN_CD = '" & m_Joken.HinCd.Replace("'", "''") & "' AND ")
            End If

            '品名
            If Not m_Joken.Hinmei_Like = "" Then
                ' Partial match: the name is wrapped in % on both sides and passed through
                ' Com06_ForSql instead of the quote doubling used elsewhere. The N prefix makes it
                ' a Unicode literal.
                strSql.AppendLine("  B.HIN_NM1 LIKE N'%" & Com06_ForSql(m_Joken.Hinmei_Like, False) & "%' AND ")
            End If
        End If

        'マーク
        If Not m_Joken.Mark = "" Then
            ' The mark condition tests the detail column CHECK_MK and applies to every data type.
            strSql.AppendLine("  B.CHECK_MK = '" & m_Joken.Mark.Replace("'", "''") & "' AND ")
        End If

        '取引種類
        If Not m_Joken.Torihiki = enmJokenTorihiki.All AndAlso _
           (PI_DataType = "受注" Or PI_DataType = "売上" Or PI_DataType = "粗利" Or _
           PI_DataType = "発注" Or PI_DataType = "仕入") Then
            ' GENKAKE_FL is compared with the enum's numeric value; for example, Kake gives
            ' GENKAKE_FL = 1. Receipts and payments use their own slip-type columns below instead.
            strSql.AppendLine("  H.GENKAKE_FL = " & CInt(m_Joken.Torihiki) & " AND ")
        End If

        '入金伝票種類
        If PI_DataType = "入金" Then
            ' Maps Torihiki to NYUDEN_SYU_FL. Kake keeps 0 and 2, Mae keeps 1 and 2, and All keeps
            ' every value except 2, so rows with value 2 appear only under Kake or Mae.
            Select Case m_Joken.Torihiki
                Case enmJokenTorihiki.Kake
                    strSql.AppendLine(" (H.NYUDEN_SYU_FL = " & CInt(0) & " OR " & " H.NYUDEN_SYU_FL = " & CInt(2) & ") AND ")
                Case enmJokenTorihiki.Cash
                    ' GetData never reaches this Cash case for receipts, because it skips the
                    ' receipt query when Torihiki is Cash.
                    strSql.AppendLine(" H.NYUDEN_SYU_FL = 9999 AND ")
                Case enmJokenTorihiki.Mae
                    strSql.AppendLine(" (H.NYUDEN_SYU_FL = " & CInt(1) & " OR " & " H.NYUDEN_SYU_FL = " & CInt(2) & ") AND ")
                Case Else
                    strSql.AppendLine(" H.NYUDEN_SYU_FL <> " & CInt(2) & " AND ")
            End Select
        End If

        '支払伝票種類
        If PI_DataType = "支払" Then
            ' Applies the same mapping as for receipts to SHADEN_SYU_FL; the Cash case is likewise
            ' not reached from GetData.
            Select Case m_Joken.Torihiki
                Case enmJokenTorihiki.Kake
                    strSql.AppendLine(" (H.SHADEN_SYU_FL = " & CInt(0) & " OR " & " H.SHADEN_SYU_FL = " & CInt(2) & ") AND ")
                Case enmJokenTorihiki.Cash
                    strSql.AppendLine(" H.SHADEN_SYU_FL = 9999 AND ")
                Case enmJokenTorihiki.Mae
                    strSql.AppendLine(" (H.SHADEN_SYU_FL = " & CInt(1) & " OR " & " H.SHADEN_SYU_FL = " & CInt(2) & ") AND ")
                Case Else
                    strSql.AppendLine(" H.SHADEN_SYU_FL <> " & CInt(2) & " AND ")
            End Select
        End If

        MakeJokenSQL = strSql.ToString
    End Function

    ''' <summary>個別データセットに各種集計値・累計値を追加するためのデータセット作成処理</summary>
    ''' <param name="PI_dsKobetu">     (IN)個別データセット</param>
    ''' <param name="PO_ds">           (OUT)各種集計値を追加したデータセット</param>
    ''' <param name="PO_ErrMsg">       (OUT)エラー時のメッセージ</param>
    ''' <returns>0:成功, それ以外:失敗</returns>
    ''' <remarks></remarks>
    Private Function SetOtherValue(ByRef PI_dsKobetu As DataSet, ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        SetOtherValue = -255
        ' dt becomes the single report table, and on success it is handed back inside PO_ds.
        Dim dt As New DataTable
        Dim dr As DataRow
        Try
            PO_ErrMsg = ""

            '金額データ用テーブル
            With dt.Columns
                ' Column order matters. The total-row loops below start at index 3, so YMD, MD and
                ' YOUBI must stay first. Each running-total column must be named as its
                ' three-letter base column plus a part containing RUI, because the total row
                ' copies its value from the first three characters of the name.
                .Add("YMD", GetType(String))            '日付
                .Add("MD", GetType(String))             '月日表示用
                .Add("YOUBI", GetType(String))          '曜日表示用
                .Add("JYU", GetType(Decimal))           '受注
                .Add("URI", GetType(Decimal))           '売上
                .Add("ARA", GetType(Decimal))           '粗利
                .Add("NYK", GetType(Decimal))           '入金
                .Add("HTU", GetType(Decimal))           '発注
                .Add("SIR", GetType(Decimal))           '仕入
                .Add("SHA", GetType(Decimal))           '支払
                .Add("JYU_RUI", GetType(Decimal))       '受注累計
                .Add("URI_RUI", GetType(Decimal))       '売上累計
                .Add("ARA_RUI", GetType(Decimal))       '粗利累計
                .Add("NYK_RUI", GetType(Decimal))       '入金累計
                .Add("HTU_RUI", GetType(Decimal))       '発注累計
                .Add("SIR_RUI", GetType(Decimal))       '仕入累計
                .Add("SHA_RUI", GetType(Decimal))       '支払累計
            End With

            '個別データセットからWorkデータテーブルへコピー
            If CopyData(PI_dsKobetu, dt, PO_ErrMsg) < 0 Then Exit Function

            '累計金額の追加
            If m_Joken.JyuRuiFl OrElse m_Joken.UriRuiFl OrElse m_Joken.AraRuiFl OrElse _
               m_Joken.NykRuiFl OrElse m_Joken.HtuRuiFl OrElse m_Joken.SirRuiFl OrElse m_Joken.ShaRuiFl Then
                ' Running totals are computed after all categories are merged and before the total
                ' row is added, so the 99999999 row never enters a running sum. Rows are not
                ' sorted by date here; this does not affect the totals, because each one is found
                ' by a YMD filter rather than by row order.
                For i As Integer = 0 To dt.Rows.Count - 1
                    SetRuikeiKin(dt, i)
                    ' DoEvents lets the progress form handle a click, so CancelClicked can change
                    ' during the loop. On cancel the function returns -255 with a message, and dt
                    ' is never added to PO_ds.
                    Application.DoEvents()
                    If m_frmSyori.CancelClicked = True Then
                        PO_ErrMsg = "処理を中止しました。"
                        Exit Function
                    End If
                Next
            End If

            '合計データを追加
            dr = dt.NewRow
            dr.Item("YMD") = "99999999"
            dr.Item("MD") = "合計"
            dr.Item("YOUBI") = ""
            ' First pass: every numeric column starts at 0, then each non-RUI column receives the
            ' sum of its daily values over the rows already in the table.
            For i As Integer = 3 To dt.Columns.Count - 1
                Dim stColNm As String = dt.Columns(i).ColumnName
                dr.Item(i) = 0
                If stColNm.IndexOf("RUI") = -1 Then dr.Item(i) = dt.Compute("SUM(" & stColNm & ")", Nothing)
            Next
            ' Second pass: each RUI column of the total row takes the period sum of its base
            ' column. For example, JYU_RUI.Substring(0, 3) is JYU. This relies on the first pass
            ' having filled the base columns already.
            For i As Integer = 3 To dt.Columns.Count - 1
                Dim stColNm As String = dt.Columns(i).ColumnName
                If stColNm.IndexOf("RUI") <> -1 Then
                    dr.Item(i) = dr.Item(stColNm.Substring(0, 3))
                End If
            Next
            dt.Rows.Add(dr)

            '帳票用DATASETに追加
            PO_ds.Tables.Add(dt)
            SetOtherValue = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString() + vbCrLf + st.GetMethod.Name
        End Try
    End Function

    ''' <summary>帳票出力用テーブル(変数)にデータセットのデータをコピーする・データセットにWHERE句で抽出したデータをコピーする</summary>
    ''' <param name="PI_dsSrc">     (IN/OUT)コピー元データセット</param>
    ''' <param name="PO_dtDst">     (IN/OUT)コピー先データテーブル</param>
    ''' <param name="PO_ErrMsg">    (OUT)エラー時のメッセージ</param>
    ''' <returns>0:成功, それ以外:失敗</returns>
    ''' <remarks></remarks>
    Private Function CopyData(ByRef PI_dsSrc As DataSet, ByRef PO_dtDst As DataTable, ByRef PO_ErrMsg As String) As Integer
        CopyData = -255
        Dim stDataType As String = ""
        Dim dtSrc As DataTable
        Dim dr As DataRow
        Dim drs() As DataRow
        Try
            PO_ErrMsg = ""
            'データセット内の各テーブルについて
            For intTable As Integer = 0 To 6
                ' Visits the seven categories in a fixed order. Each one is copied only when its
                ' flags, plus the Cash test for NYK and SHA, match the test GetData used to load
                ' that table, and stDataType names both the source and destination column.
                dtSrc = Nothing
                stDataType = ""
                Select Case intTable
                    Case 0
                        If m_Joken.JyuFl OrElse m_Joken.JyuRuiFl Then stDataType = "JYU" : dtSrc = PI_dsSrc.Tables("Jyu")
                    Case 1
                        If m_Joken.UriFl OrElse m_Joken.UriRuiFl Then stDataType = "URI" : dtSrc = PI_dsSrc.Tables("Uri")
                    Case 2
                        If m_Joken.AraFl OrElse m_Joken.AraRuiFl Then stDataType = "ARA" : dtSrc = PI_dsSrc.Tables("Ara")
                    Case 3
                        If Not m_Joken.Torihiki = enmJokenTorihiki.Cash AndAlso _
                            (m_Joken.NykFl OrElse m_Joken.NykRuiFl) Then stDataType = "NYK" : dtSrc = PI_dsSrc.Tables("Nyk")
                    Case 4
                        If m_Joken.HtuFl OrElse m_Joken.HtuRuiFl Then stDataType = "HTU" : dtSrc = PI_dsSrc.Tables("Htu")
                    Case 5
                        If m_Joken.SirFl OrElse m_Joken.SirRuiFl Then stDataType = "SIR" : dtSrc = PI_dsSrc.Tables("Sir")
                    Case 6
                        If Not m_Joken.Torihiki = enmJokenTorihiki.Cash AndAlso _
                            (m_Joken.ShaFl OrElse m_Joken.ShaRuiFl) Then stDataType = "SHA" : dtSrc = PI_dsSrc.Tables("Sha")
                End Select

                'コピー処理
                If stDataType = "" Or dtSrc Is Nothing Then Continue For

                ' Merges by date. A YMD not yet in PO_dtDst creates a new row, and an existing one
                ' only receives this category's amount. Because each query groups by date, a
                ' source table holds each date at most once. A date present in sales but not in
                ' orders gets its row during the sales pass, with JYU left DBNull.
                For i As Integer = 0 To dtSrc.Rows.Count - 1
                    dr = dtSrc.Rows(i)
                    ' YMD is quoted in the Select filter, so it is matched as text against the
                    ' String column.
                    drs = PO_dtDst.Select("YMD = '" & CStr(dr.Item("YMD")) & "'")
                    If drs.Length = 0 Then
                        '対象データが無ければ行追加
                        Dim drNew As DataRow
                        Dim stWk As String

                        drNew = PO_dtDst.NewRow
                        '日付
                        drNew.Item("YMD") = CStr(dr.Item("YMD"))
                        '月日表示
                        stWk = Com06_DayFmt(dr.Item("YMD").ToString) : drNew.Item("MD") = stWk.Substring(5)
                        '曜日表示
                        drNew.Item("YOUBI") = GetYoubi(dr.Item("YMD").ToString)
                        ' The amount is read from the source column named by stDataType, which is
                        ' the alias each SQL builder gives its sum.
                        drNew.Item(stDataType) = CDec(dr.Item(stDataType))
                        PO_dtDst.Rows.Add(drNew)
                    Else
                        '対象データが有ればそこに格納
                        drs(0).Item(stDataType) = CDec(dr.Item(stDataType))
                    End If
                Next

            Next
            CopyData = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString() + vbCrLf + st.GetMethod.Name
        End Try
    End Function

    ''' <summary>日付から曜日文字列を取得</summary>
    ''' <param name="PI_Ymd">  (IN)日付</param>
    ''' <returns>曜日文字列</returns>
    ''' <remarks></remarks>
    Private Function GetYoubi(ByVal PI_Ymd As String) As String
        ' Weekday with vbSunday numbers Sunday as 1 through Saturday as 7, and these map to the
        ' bracketed day names. If CDate cannot parse the Com06_DayFmt result, the exception is
        ' caught by CopyData's handler and the copy fails.
        Select Case Weekday(CDate(Com06_DayFmt(PI_Ymd)), vbSunday)
            Case 1
                GetYoubi = "(日)"
            Case 2
                GetYoubi = "(月)"
            Case 3
                GetYoubi = "(火)"
            Case 4
                GetYoubi = "(水)"
            Case 5
                GetYoubi = "(木)"
            Case 6
                GetYoubi = "(金)"
            Case 7
                GetYoubi = "(土)"

            Case Else
                GetYoubi = ""
        End Select
    End Function

    ''' <summary>累計金額を取得（期間指定があってもその手前まで遡る）</summary>
    ''' <param name="PO_dt">    (OUT)データテーブル</param>
    ''' <param name="PI_rowNo"> (IN)計算対象行位置 （０始まり）</param>
    ''' <remarks></remarks>
    Private Sub SetRuikeiKin(ByRef PO_dt As DataTable, ByVal PI_rowNo As Integer)
        Dim dr As DataRow
        ' For one row, each enabled running total is the sum of that category over every row in
        ' the table whose YMD is not after this row's YMD. Only rows already fetched count, so
        ' amounts from before the selected date range are not included. With an earlier row
        ' holding JYU 100 and this row JYU 50, JYU_RUI becomes 150.
        dr = PO_dt.Rows(PI_rowNo)

        If m_Joken.JyuRuiFl Then
            dr.Item("JYU_RUI") = 0
            ' Each call scans the whole table, and SetOtherValue calls this once per row, so the
            ' work grows with the square of the number of dates.
            dr.Item("JYU_RUI") = PO_dt.Compute("SUM(JYU)", " YMD <= " & dr.Item("YMD").ToString)
        End If
        If m_Joken.UriRuiFl Then
            dr.Item("URI_RUI") = 0
            dr.Item("URI_RUI") = PO_dt.Compute("SUM(URI)", " YMD <= " & dr.Item("YMD").ToString)
        End If
        If m_Joken.AraRuiFl Then
            dr.Item("ARA_RUI") = 0
            dr.Item("ARA_RUI") = PO_dt.Compute("SUM(ARA)", " YMD <= " & dr.Item("YMD").ToString)
        End If
        If m_Joken.NykRuiFl Then
            dr.Item("NYK_RUI") = 0
            dr.Item("NYK_RUI") = PO_dt.Compute("SUM(NYK)", " YMD <= " & dr.Item("YMD").ToString)
        End If
        If m_Joken.HtuRuiFl Then
            dr.Item("HTU_RUI") = 0
            dr.Item("HTU_RUI") = PO_dt.Compute("SUM(HTU)", " YMD <= " & dr.Item("YMD").ToString)
        End If
        If m_Joken.SirRuiFl Then
            dr.Item("SIR_RUI") = 0
            dr.Item("SIR_RUI") = PO_dt.Compute("SUM(SIR)", " YMD <= " & dr.Item("YMD").ToString)
        End If
        If m_Joken.ShaRuiFl Then
            dr.Item("SHA_RUI") = 0
            dr.Item("SHA_RUI") = PO_dt.Compute("SUM(SHA)", " YMD <= " & dr.Item("YMD").ToString)
        End If
    End Sub

End Module
