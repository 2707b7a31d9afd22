' Builds a daily sales and receipts summary. FncMakeWkTbl_Uri and FncMakeWkTbl_Nyk each insert the
' sums for one amount column, named by PI_DataType, into the work table WLU08_URI_NIKKEI, per date
' and, with kaiPage, per key, stamped with gstrTanmatu and gstrKaiCd. GetData reads that table
' back with one SUM per column grouped by YMD, folding those one-column rows into one row per
' date, as a single table or one DataTable per page-break key. Each table is then padded with zero
' rows for missing dates when JogaiAllZero is False, given MD and YOUBI text, and closed with a
' total row; with page breaks a company-total row summing every table's total goes onto the last
' table. Everything reads the shared m_Joken, and the Integer functions return 0 on success or
' -255 with a message in PO_ErrMsg.
Option Strict Off
Option Explicit On

Module MDL_LU08_001

    ''' <summary>
    ''' Condition set that the SQL builders read as m_Joken. A fresh Joken has Nothing in its String
    ''' fields, and SubCreateSQL_WHERE calls Trim on those fields, so Initialize must run before any
    ''' query is built.
    ''' </summary>
    Public Structure Joken
        ''' <summary>
        ''' Inclusive bounds on H.DEN_YMD. When JogaiAllZero is False, both must also pass through
        ''' Com06_DayFmt and CDate, because FncMakeDayList lists every day between them.
        ''' </summary>
        Dim DenYmdFr As String
        Dim DenYmdTo As String
        ''' <summary>
        ''' Inclusive customer-code range; leaving either end blank drops that side of the filter.
        ''' </summary>
        Dim TokskCdFr As String
        Dim TokskCdTo As String
        Dim JigyouCd As String
        ''' <summary>
        ''' Filters sales on the header's H.TIKU_CD, but filters receipts on TK.TIKU_CD from the
        ''' customer master.
        ''' </summary>
        Dim TikuCd As String
        Dim BukaCd As String
        Dim TanCd As String
        Dim HinCd As String
        ''' <summary>
        ''' Matched as a substring against HIN_NM1 or KIKAKU on the sales detail only; receipts
        ''' ignore it, as they ignore HinCd.
        ''' </summary>
        Dim Hinmei_Like As String
        ''' <summary>
        ''' Chooses the DENKU_CD lists and the header flag condition used by both insert queries;
        ''' see the two MakeDenkuSql functions and the Select Case blocks after them.
        ''' </summary>
        Dim Torihiki As enmJokenTorihiki
        ''' <summary>
        ''' When True, each row carries a key chosen by groupKey, and GetData returns one DataTable
        ''' per key plus a company total. The key columns are generated only when groupKey is not
        ''' none.
        ''' </summary>
        Dim kaiPage As Boolean
        Dim groupKey As enmGroupKey
        ''' <summary>
        ''' When True, dates without data are simply absent. When False, FncMakeDayList and
        ''' AddZeroRow add a zero row for each missing day of the range.
        ''' </summary>
        Dim JogaiAllZero As Boolean

        ''' <summary>
        ''' Clears every filter, selects all transaction types, no page break and no zero padding.
        ''' Only JigyouCd may start filled: with gstrInpJigyou when gunyKNSK_INIT_JIGYOU is
        ''' LoginJigyou.
        ''' </summary>
        Public Sub Initialize()
            DenYmdFr = ""
            DenYmdTo = ""
            TokskCdFr = ""
            TokskCdTo = ""
            If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then
                Me.JigyouCd = gstrInpJigyou
            Else
                Me.JigyouCd = ""
            End If
            TikuCd = ""
            BukaCd = ""
            TanCd = ""
            HinCd = ""
            Hinmei_Like = ""
            Torihiki = enmJokenTorihiki.All
            kaiPage = False
            groupKey = enmGroupKey.none
            JogaiAllZero = True
        End Sub

    End Structure

    ''' <summary>
    ''' Page-break key. Each value picks both the column that becomes KEY_CD and the master table
    ''' joined to supply KEY_NM.
    ''' </summary>
    Public Enum enmGroupKey As Integer
        none = 0
        Toksk = 1
        Tiku = 2
        Buka = 3
        Tanto = 4
    End Enum

    ''' <summary>
    ''' Transaction-type condition. For sales codes, Kake, Cash and Mae correspond to a second digit
    ''' of 1, 2 and 3 in DENKU_CD.
    ''' </summary>
    Public Enum enmJokenTorihiki As Integer
        All = 0
        Kake = 1
        Cash = 2
        Mae = 3
    End Enum

    ''' <summary>
    ''' Each constant serves three roles: a column of WLU08_URI_NIKKEI, a column of the result
    ''' tables, and a Select Case key in the DENKU builders. Renaming one therefore changes the SQL
    ''' and the row lookups together.
    ''' </summary>
    Public C_URI_URIAGE As String = "URI_URIAGE"
    Public C_URI_HENPIN As String = "URI_HENPIN"
    Public C_URI_NEBIKI As String = "URI_NEBIKI"
    Public C_URI_KEIHI As String = "URI_KEIHI"
    Public C_URI_JUN_URIAGE As String = "URI_JUN_URIAGE"
    Public C_URI_ZEI As String = "URI_ZEI"
    Public C_URI_GOKEI As String = "URI_GOKEI"
    Public C_NYK_GENKIN As String = "NYK_GENKIN"
    Public C_NYK_KOGITTE As String = "NYK_KOGITTE"
    Public C_NYK_FURIKOMI As String = "NYK_FURIKOMI"
    Public C_NYK_TEGATA As String = "NYK_TEGATA"
    Public C_NYK_TESURYO As String = "NYK_TESURYO"
    Public C_NYK_NEBIKI As String = "NYK_NEBIKI"
    Public C_NYK_SOSAI_NADO As String = "NYK_SOSAI_NADO"
    Public C_NYK_GOKEI As String = "NYK_GOKEI"
    ''' <summary>
    ''' Amount columns in the order MakeSql_GetData selects them and SetOtherValue, MakeNewRow and
    ''' AddKaisyaKei total them. Adding a name here adds it to every one of those steps, so the work
    ''' table needs that column too.
    ''' </summary>
    Public m_uriCol() As String = {C_URI_URIAGE, C_URI_HENPIN, C_URI_NEBIKI, C_URI_KEIHI, C_URI_JUN_URIAGE, C_URI_ZEI, C_URI_GOKEI}
    Public m_nykCol() As String = {C_NYK_GENKIN, C_NYK_KOGITTE, C_NYK_FURIKOMI, C_NYK_TEGATA, C_NYK_TESURYO, C_NYK_NEBIKI, C_NYK_SOSAI_NADO, C_NYK_GOKEI}
    ''' <summary>
    ''' Every date of the range as ascending yyyyMMdd text. FncMakeDayList fills it and AddZeroRow
    ''' reads it, so it reflects the current m_Joken only after FncMakeDayList has run.
    ''' </summary>
    Private m_AllYmd As New List(Of String)

    ''' <summary>
    ''' データ取得
    ''' </summary>
    ''' <param name="PO_ds"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    Public Function GetData(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        Dim s As New System.Text.StringBuilder
        ' Stays -255 on any Exit Try or exception. It becomes 0 on success, and also when the work
        ' table has nothing to show.
        Dim RtnInt As Integer = -255
        Try
            PO_ErrMsg = ""

            ' 抽出対象日付のリスト作成
            If Not m_Joken.JogaiAllZero Then
                ' The day list serves only zero-row padding, so it is built once here, before any
                ' table is processed.
                If FncMakeDayList(PO_ErrMsg) < 0 Then
                    Exit Try
                End If
            End If

            If m_Joken.kaiPage Then

                ' 売上入金日計表データの改ページキーを取得
                s.Length = 0
                ' One pass over the work table lists this terminal's and company's distinct keys
                ' in code order; each key then gets its own query.
                s.Append("SELECT DISTINCT KEY_CD, KEY_NM FROM WLU08_URI_NIKKEI ")
                s.Append("WHERE ")
                s.Append(" TANID = '" & gstrTanmatu & "' AND KAISYA_CD = '" & gstrKaiCd & "'")
                s.Append(" ORDER BY KEY_CD")
                Dim w_ds As New DataSet
                If gcnnMain.ExecuteAdapter(s.ToString, w_ds, "") < 0 Then
                    PO_ErrMsg = "売上入金日計表データの改ページキー読み込みに失敗しました"
                    Exit Try
                End If
                ' No keys means no rows were inserted. Returning 0 lets the caller tell an empty
                ' report from a failure.
                If w_ds.Tables(0).Rows.Count = 0 Then
                    RtnInt = 0
                    Exit Try
                End If

                ' 売上入金日計表データを読み込み（キーごとに）
                Dim i As Integer
                Dim w_KeyCd As String
                Dim w_KeyNm As String
                For i = 0 To w_ds.Tables(0).Rows.Count - 1
                    w_KeyCd = w_ds.Tables(0).Rows(i).Item("KEY_CD").ToString.Trim
                    w_KeyNm = w_ds.Tables(0).Rows(i).Item("KEY_NM").ToString.Trim
                    ' The third argument is passed as the table name. The loops below process
                    ' every table in PO_ds as one key's dated rows.
                    If gcnnMain.ExecuteAdapter(MakeSql_GetData(w_KeyCd, w_KeyNm), PO_ds, w_KeyCd & " " & w_KeyNm) < 0 Then
                        PO_ErrMsg = "売上入金日計表データの読み込みに失敗しました（改ページキー有り）"
                        Exit Try
                    End If
                Next
                w_ds.Dispose()

                ' 進捗状況
                m_frmSyori.SetBarValue(PO_ds.Tables.Count - 1, 0, 0)

                ' 各種日付の日付を整形/0で追加/合計行の設定
                Dim j As Integer
                ' Each key table gets its zero rows, date text and total row, with one progress
                ' step and a cancel check per table.
                For j = 0 To PO_ds.Tables.Count - 1
                    If SetOtherValue(PO_ds.Tables(j), PO_ErrMsg) < 0 Then
                        Exit Try
                    End If
                    m_frmSyori.CountUp(1)
                    ' DoEvents processes pending window messages, so a click on the progress
                    ' form's cancel button can be seen here.
                    Application.DoEvents()
                    If m_frmSyori.CancelClicked Then
                        PO_ErrMsg = "処理を中止しました。"
                        Exit Try
                    End If
                Next

                ' 会社計の計算
                If AddKaisyaKei(PO_ds, PO_ErrMsg) < 0 Then
                    Exit Try
                End If

            Else

                ' 売上入金日計表データを読み込み
                If gcnnMain.ExecuteAdapter(MakeSql_GetData("", ""), PO_ds, "") < 0 Then
                    PO_ErrMsg = "売上入金日計表データの読み込みに失敗しました"
                    Exit Try
                End If
                ' GROUP BY YMD returns no rows when the work table is empty; this is reported as
                ' success with nothing to print.
                If PO_ds.Tables(0).Rows.Count = 0 Then
                    RtnInt = 0
                    Exit Try
                End If

                ' 進捗状況
                m_frmSyori.SetBarValue(PO_ds.Tables.Count - 1, 0, 0)

                ' 0で追加/合計行の設定
                If SetOtherValue(PO_ds.Tables(0), PO_ErrMsg) < 0 Then
                    Exit Try
                End If
                m_frmSyori.CountUp(1)
                Application.DoEvents()
                If m_frmSyori.CancelClicked Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If

            End If

            RtnInt = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message ends with the module type
            ' and the method name.
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString + vbCrLf + st.GetMethod.Name
        End Try

        Return RtnInt

    End Function

    ''' <summary>
    ''' SQL文字列用に引用符をエスケープ
    ''' </summary>
    ''' <param name="PI_Value"></param>
    ''' <returns></returns>
    Private Function SqlStr(ByVal PI_Value As String) As String
        ' Doubling each single quote keeps the value inside its quoted SQL literal; for example
        ' ab'c becomes ab''c. Nothing becomes an empty literal.
        If PI_Value Is Nothing Then
            Return ""
        End If
        Return PI_Value.Replace("'", "''")
    End Function

    ''' <summary>
    ''' データ取得用SQL作成
    ''' </summary>
    ''' <param name="PI_KeyCd"></param>
    ''' <param name="PI_KeyNm"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function MakeSql_GetData(ByVal PI_KeyCd As String, ByVal PI_KeyNm As String) As String

        Dim s As New System.Text.StringBuilder
        s.Length = 0
        s.Append("SELECT ")
        ' The key is echoed as literal columns, so every row of a key's table carries its code and
        ' name even though grouping is by date only.
        s.Append(" '" & SqlStr(PI_KeyCd) & "' AS KEY_CD,")
        s.Append(" '" & SqlStr(PI_KeyNm) & "' AS KEY_NM,")
        Dim i As Integer
        ' Each work-table row fills a single amount column, so summing per date merges the rows
        ' inserted for the different columns into one row.
        For i = 0 To m_uriCol.Length - 1
            s.Append(" SUM(" & m_uriCol(i) & ") AS " & m_uriCol(i) & ", ")
        Next
        For i = 0 To m_nykCol.Length - 1
            s.Append(" SUM(" & m_nykCol(i) & ") AS " & m_nykCol(i) & ", ")
        Next
        ' MD and YOUBI are empty placeholders, so the result table already has the columns
        ' SetOtherValue fills.
        s.Append(" YMD, '' AS MD, '' AS YOUBI ")
        s.Append("FROM WLU08_URI_NIKKEI ")
        s.Append("WHERE ")
        ' An empty key means no page break, so all rows of this terminal and company are summed
        ' together.
        If PI_KeyCd <> "" Then
            s.Append(" KEY_CD = '" & SqlStr(PI_KeyCd) & "' AND ")
        End If
        s.Append(" TANID = '" & gstrTanmatu & "' AND KAISYA_CD = '" & gstrKaiCd & "'")
        ' Ascending YMD order is required by AddZeroRow, which merges these rows against the
        ' sorted day list.
        s.Append(" GROUP BY YMD ")
        s.Append(" ORDER BY YMD ")

        Return s.ToString

    End Function

    ''' <summary>
    ''' 売上データをWKテーブルに追加
    ''' </summary>
    ''' <param name="PI_DataType">データ種類 C_URI_XXX</param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    Public Function FncMakeWkTbl_Uri(ByVal PI_DataType As String, ByRef PO_ErrMsg As String) As Integer

        Dim s As New System.Text.StringBuilder
        Dim RtnInt As Integer = -255
        Try
            PO_ErrMsg = ""
            s.Length = 0
            s.AppendLine("INSERT INTO WLU08_URI_NIKKEI ")
            ' Only the column named by PI_DataType is inserted, so each call adds one row per date
            ' and key carrying that one amount. PI_DataType goes into the SQL unquoted, as a
            ' column name.
            s.AppendLine(" ( TANID, KAISYA_CD, KEY_CD, KEY_NM, YMD, " & PI_DataType & " ) ")
            s.AppendLine("SELECT ")
            s.AppendLine(" '" & gstrTanmatu & "', '" & gstrKaiCd & "', ")
            ' For each groupKey, the key expressions here, the master join below and the GROUP BY
            ' list name the same columns. Changing one of them needs the other two changed to
            ' match.
            If m_Joken.kaiPage Then
                ' 改ページ指定時はキー追加
                Select Case m_Joken.groupKey
                    Case enmGroupKey.Toksk
                        s.AppendLine(" H.TOKSK_CD AS KEY_CD, IsNull(TK.TOKSK_RM, '') AS KEY_NM, ")
                    Case enmGroupKey.Tiku
                        s.AppendLine(" H.TIKU_CD AS KEY_CD, IsNull(TI.TIKU_NM, '') AS KEY_NM, ")
                    Case enmGroupKey.Buka
                        s.AppendLine(" H.BUKA_CD AS KEY_CD, IsNull(BK.BUKA_RM, '') AS KEY_NM, ")
                    Case enmGroupKey.Tanto
                        s.AppendLine(" H.TAN_CD AS KEY_CD, IsNull(TN.TAN_RM, '') AS KEY_NM, ")
                End Select
            Else
                ' キー無しの時
                s.AppendLine(" ' ' AS KEY_CD, '' AS KEY_NM, ")
            End If
            s.AppendLine(" H.DEN_YMD, ")

            ' Tax and grand total get no DENKU_CD condition from MakeDenkuSql_Uri, so they cover
            ' every detail line passing the other conditions. Every other type sums ZEIOFF over
            ' its own codes.
            Select Case PI_DataType
                Case C_URI_ZEI
                    s.AppendLine(" SUM(B.IKKATUZEI) ")
                Case C_URI_GOKEI
                    s.AppendLine(" SUM(B.ZEIOFF + B.IKKATUZEI) ")
                Case Else
                    s.AppendLine(" SUM(B.ZEIOFF) ")
            End Select
            s.AppendLine("FROM ")
            s.AppendLine(" D11_URI_HD AS H ")
            s.AppendLine(" INNER JOIN D12_URI_BD AS B ON  ")
            s.AppendLine(" B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "'")
            ' LEFT JOIN keeps sales rows whose code has no master row; IsNull then gives them an
            ' empty name.
            Select Case m_Joken.groupKey
                Case enmGroupKey.Toksk
                    s.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON  ")
                    s.AppendLine(" TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "'")
                Case enmGroupKey.Tiku
                    s.AppendLine(" LEFT JOIN M27_TIKU AS TI ON  ")
                    s.AppendLine(" TI.TIKU_CD = H.TIKU_CD AND TI.KAISYA_CD = '" & gstrKaiCd & "'")
                Case enmGroupKey.Buka
                    s.AppendLine(" LEFT JOIN M28_BUKA AS BK ON  ")
                    s.AppendLine(" BK.BUKA_CD = H.BUKA_CD AND BK.KAISYA_CD = '" & gstrKaiCd & "'")
                Case enmGroupKey.Tanto
                    s.AppendLine(" LEFT JOIN M29_TANTO AS TN ON  ")
                    s.AppendLine(" TN.TAN_CD = H.TAN_CD AND TN.KAISYA_CD = '" & gstrKaiCd & "'")
            End Select

            s.AppendLine(" WHERE ")
            ' Only headers whose KEIJO_FL equals the Sumi value are counted.
            s.AppendLine(" H.KEIJO_FL = " & CInt(FKDef.genmKeijoFl.Sumi) & " AND ")
            ' The DENKU fragment, when not empty, ends with AND, like every fragment before the
            ' company-code condition that closes the WHERE clause.
            s.AppendLine(MakeDenkuSql_Uri(PI_DataType))
            ' For All no GENKAKE_FL condition is added; the DENKU_CD list alone then spans all
            ' three transaction types.
            Select Case m_Joken.Torihiki
                Case enmJokenTorihiki.Kake
                    s.AppendLine(" H.GENKAKE_FL = " & CInt(FKDef.genmGenKakeFl.Kake) & " AND ")
                Case enmJokenTorihiki.Cash
                    s.AppendLine(" H.GENKAKE_FL = " & CInt(FKDef.genmGenKakeFl.Cash) & " AND ")
                Case enmJokenTorihiki.Mae
                    s.AppendLine(" H.GENKAKE_FL = " & CInt(FKDef.genmGenKakeFl.Mae) & " AND ")
            End Select
            s.Append(SubCreateSQL_WHERE("売上"))
            s.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")
            s.Append(" GROUP BY ")
            If m_Joken.kaiPage Then
                Select Case m_Joken.groupKey
                    Case enmGroupKey.Toksk
                        s.Append(" H.TOKSK_CD, TK.TOKSK_RM,")
                    Case enmGroupKey.Tiku
                        s.Append(" H.TIKU_CD, TI.TIKU_NM,")
                    Case enmGroupKey.Buka
                        s.Append(" H.BUKA_CD, BK.BUKA_RM,")
                    Case enmGroupKey.Tanto
                        s.Append(" H.TAN_CD, TN.TAN_RM, ")
                End Select
            End If
            s.AppendLine(" H.DEN_YMD ")
            If gcnnMain.RunSql(s.ToString, 0) < 0 Then
                PO_ErrMsg = "売上データのワーク追加に失敗しました (" & PI_DataType & ")"
                Exit Try
            End If

            RtnInt = 0

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString + vbCrLf + st.GetMethod.Name
        End Try

        Return RtnInt
    End Function

    ''' <summary>
    ''' 伝票区分の取得直（売上・出荷）
    ''' </summary>
    ''' <param name="PI_DataType"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function MakeDenkuSql_Uri(ByVal PI_DataType As String) As String
        ' Sales codes follow a pattern here: the second digit 1, 2 or 3 matches Kake, Cash or Mae,
        ' and the last digit 0 to 3 matches URIAGE, HENPIN, NEBIKI and KEIHI. So 522 is Cash
        ' NEBIKI.
        Dim RtnStr As String = ""
        Dim fncr As String
        Select Case PI_DataType
            Case C_URI_URIAGE
                Select Case m_Joken.Torihiki
                    Case enmJokenTorihiki.Kake
                        RtnStr = RtnStr & " (B.DENKU_CD = '510') "
                    Case enmJokenTorihiki.Cash
                        RtnStr = RtnStr & " (B.DENKU_CD = '520') "
                    Case enmJokenTorihiki.Mae
                        RtnStr = RtnStr & " (B.DENKU_CD = '530') "
                    Case Else
                        RtnStr = RtnStr & " (B.DENKU_CD = '510' OR "
                        RtnStr = RtnStr & "  B.DENKU_CD = '520' OR "
                        RtnStr = RtnStr & "  B.DENKU_CD = '530') "
                End Select
            Case C_URI_HENPIN
                Select Case m_Joken.Torihiki
                    Case enmJokenTorihiki.Kake
                        RtnStr = RtnStr & " (B.DENKU_CD = '511') "
                    Case enmJokenTorihiki.Cash
                        RtnStr = RtnStr & " (B.DENKU_CD = '521') "
                    Case enmJokenTorihiki.Mae
                        RtnStr = RtnStr & " (B.DENKU_CD = '531') "
                    Case Else
                        RtnStr = RtnStr & " (B.DENKU_CD = '511' OR "
                        RtnStr = RtnStr & "  B.DENKU_CD = '521' OR "
                        RtnStr = RtnStr & "  B.DENKU_CD = '531')"
                End Select
            Case C_URI_NEBIKI
                Select Case m_Joken.Torihiki
                    Case enmJokenTorihiki.Kake
                        RtnStr = RtnStr & " (B.DENKU_CD = '512') "
                    Case enmJokenTorihiki.Cash
                        RtnStr = RtnStr & " (B.DENKU_CD = '522') "
                    Case enmJokenTorihiki.Mae
                        RtnStr = RtnStr & " (B.DENKU_CD = '532') "
                    Case Else
                        RtnStr = RtnStr & " (B.DENKU_CD = '512' OR "
                        RtnStr = RtnStr & "  B.DENKU_CD = '522' OR "
                        RtnStr = RtnStr & "  B.DENKU_CD = '532')"
                End Select
            Case C_URI_KEIHI
                Select Case m_Joken.Torihiki
                    Case enmJokenTorihiki.Kake
                        RtnStr = RtnStr & " (B.DENKU_CD = '513') "
                    Case enmJokenTorihiki.Cash
                        RtnStr = RtnStr & " (B.DENKU_CD = '523') "
                    Case enmJokenTorihiki.Mae
                        RtnStr = RtnStr & " (B.DENKU_CD = '533') "
                    Case Else
                        RtnStr = RtnStr & " (B.DENKU_CD = '513' OR "
                        RtnStr = RtnStr & "  B.DENKU_CD = '523' OR "
                        RtnStr = RtnStr & "  B.DENKU_CD = '533')"
                End Select

            ' Net sales takes all four codes of the selected type, or all twelve for All, so it
            ' sums ZEIOFF over every line the four other sales columns count.
            Case C_URI_JUN_URIAGE
                Select Case m_Joken.Torihiki
                    Case enmJokenTorihiki.Kake
                        RtnStr = RtnStr & " (B.DENKU_CD = '510' OR "
                        RtnStr = RtnStr & "  B.DENKU_CD = '511' OR "
                        RtnStr = RtnStr & "  B.DENKU_CD = '512' OR "
                        RtnStr = RtnStr & "  B.DENKU_CD = '513') "
                    Case enmJokenTorihiki.Cash
                        RtnStr = RtnStr & " (B.DENKU_CD = '520' OR "
                        RtnStr = RtnStr & "  B.DENKU_CD = '521' OR "
                        RtnStr = RtnStr & "  B.DENKU_CD = '522' OR "
                        RtnStr = RtnStr & "  B.DENKU_CD = '523') "
                    Case enmJokenTorihiki.Mae
                        RtnStr = RtnStr & " (B.DENKU_CD = '530' OR "
                        RtnStr = RtnStr & "  B.DENKU_CD = '531' OR "
                        RtnStr = RtnStr & "  B.DENKU_CD = '532' OR "
                        RtnStr = RtnStr & "  B.DENKU_CD = '533') "
                    Case Else
                        RtnStr = RtnStr & " (B.DENKU_CD = '510' OR "
                        RtnStr = RtnStr & "  B.DENKU_CD = '520' OR "
                        RtnStr = RtnStr & "  B.DENKU_CD = '530' OR "
                        RtnStr = RtnStr & "  B.DENKU_CD = '511' OR "
                        RtnStr = RtnStr & "  B.DENKU_CD = '521' OR "
                        RtnStr = RtnStr & "  B.DENKU_CD = '531' OR "
                        RtnStr = RtnStr & "  B.DENKU_CD = '512' OR "
                        RtnStr = RtnStr & "  B.DENKU_CD = '522' OR "
                        RtnStr = RtnStr & "  B.DENKU_CD = '532' OR "
                        RtnStr = RtnStr & "  B.DENKU_CD = '513' OR "
                        RtnStr = RtnStr & "  B.DENKU_CD = '523' OR "
                        RtnStr = RtnStr & "  B.DENKU_CD = '533') "
                End Select
            ' Tax and total get no code condition, and any unlisted type leaves the result empty
            ' in the same way.
            Case C_URI_ZEI
            Case C_URI_GOKEI
        End Select
        ' AND is appended only to a non-empty condition, so an empty result adds nothing to the
        ' WHERE chain.
        If RtnStr = "" Then
            fncr = RtnStr
        Else
            fncr = RtnStr & " AND "
        End If

        Return fncr

    End Function

    ''' <summary>
    ''' 入金データをWKテーブルに追加
    ''' </summary>
    ''' <param name="PI_DataType">データ種類 C_NYK_XXX</param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    Public Function FncMakeWkTbl_Nyk(ByVal PI_DataType As String, ByRef PO_ErrMsg As String) As Integer

        Dim s As New System.Text.StringBuilder
        Dim RtnInt As Integer = -255
        Try
            PO_ErrMsg = ""
            s.Length = 0
            s.AppendLine("INSERT INTO WLU08_URI_NIKKEI ")
            ' As in the sales insert, each call fills only the C_NYK_ column named by PI_DataType,
            ' one row per date and key.
            s.AppendLine(" ( TANID, KAISYA_CD, KEY_CD, KEY_NM, YMD, " & PI_DataType & " ) ")
            s.AppendLine("SELECT ")
            s.AppendLine(" '" & gstrTanmatu & "', '" & gstrKaiCd & "', ")
            If m_Joken.kaiPage Then
                ' 改ページ指定時はキー追加
                Select Case m_Joken.groupKey
                    Case enmGroupKey.Toksk
                        s.AppendLine(" H.TOKSK_CD AS KEY_CD, IsNull(TK.TOKSK_RM, '') AS KEY_NM, ")
                    Case enmGroupKey.Tiku
                        ' The area key comes from the customer master TK, matching the GROUP BY
                        ' below and the area filter built for 入金 in SubCreateSQL_WHERE.
                        s.AppendLine(" TK.TIKU_CD AS KEY_CD, IsNull(TI.TIKU_NM, '') AS KEY_NM, ")
                    Case enmGroupKey.Buka
                        s.AppendLine(" H.BUKA_CD AS KEY_CD, IsNull(BK.BUKA_RM, '') AS KEY_NM, ")
                    Case enmGroupKey.Tanto
                        s.AppendLine(" H.TAN_CD AS KEY_CD, IsNull(TN.TAN_RM, '') AS KEY_NM, ")
                End Select
            Else
                ' キー無しの時
                s.AppendLine(" ' ' AS KEY_CD, '' AS KEY_NM, ")
            End If
            s.AppendLine(" H.DEN_YMD, ")
            ' The sign of the amount depends on Torihiki. Kake multiplies KIN by the negated
            ' URIK_FUGO of the code's C06_DENKU row, and Mae multiplies by its MUKE_FUGO. Cash and
            ' All take KIN as stored.
            Select Case m_Joken.Torihiki
                Case enmJokenTorihiki.Kake
                    s.AppendLine(" SUM(B.KIN * (-DN.URIK_FUGO)) ")
                Case enmJokenTorihiki.Cash
                    s.AppendLine(" SUM(B.KIN) ")
                Case enmJokenTorihiki.Mae
                    s.AppendLine(" SUM(B.KIN * DN.MUKE_FUGO) ")
                Case Else
                    s.AppendLine(" SUM(B.KIN) ")
            End Select
            s.AppendLine("FROM ")
            s.AppendLine(" D71_NYUKN_HD AS H ")
            s.AppendLine(" INNER JOIN D72_NYUKN_BD AS B ON  ")
            s.AppendLine(" B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "'")
            ' The DENKU master is inner-joined, so a detail line whose code has no C06_DENKU row
            ' is dropped for every Torihiki, not only those that use the sign columns.
            s.AppendLine(" INNER JOIN C06_DENKU AS DN ON  ")
            s.AppendLine(" DN.DENKU_CD = B.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "'")
            ' The customer master is always inner-joined: it supplies the customer key's name, the
            ' area key and the area filter. Receipts of customers missing from M32_TOKSK are
            ' therefore left out.
            s.AppendLine(" INNER JOIN M32_TOKSK AS TK ON  ")
            s.AppendLine(" TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "'")
            ' No Toksk case is needed here because TK is already joined above.
            Select Case m_Joken.groupKey
                Case enmGroupKey.Tiku
                    s.AppendLine(" LEFT JOIN M27_TIKU AS TI ON  ")
                    s.AppendLine(" TI.TIKU_CD = TK.TIKU_CD AND TI.KAISYA_CD = '" & gstrKaiCd & "'")
                Case enmGroupKey.Buka
                    s.AppendLine(" LEFT JOIN M28_BUKA AS BK ON  ")
                    s.AppendLine(" BK.BUKA_CD = H.BUKA_CD AND BK.KAISYA_CD = '" & gstrKaiCd & "'")
                Case enmGroupKey.Tanto
                    s.AppendLine(" LEFT JOIN M29_TANTO AS TN ON  ")
                    s.AppendLine(" TN.TAN_CD = H.TAN_CD AND TN.KAISYA_CD = '" & gstrKaiCd & "'")
            End Select

            s.AppendLine(" WHERE ")
            s.AppendLine(MakeDenkuSql_Nyk(PI_DataType))
            ' Header NYUDEN_SYU_FL condition by Torihiki: Kake keeps Normal and MaeFuri, Mae keeps
            ' Maeuke and MaeFuri, All excludes MaeFuri, and Cash compares with the fixed value
            ' 9999.
            Select Case m_Joken.Torihiki
                Case enmJokenTorihiki.Kake
                    s.AppendLine(" (H.NYUDEN_SYU_FL = " & CInt(FKDef.genmNyuShaDenSyuFl.Normal) & " OR " & " H.NYUDEN_SYU_FL = " & CInt(FKDef.genmNyuShaDenSyuFl.MaeFuri) & ") AND ")
                Case enmJokenTorihiki.Cash
                    s.AppendLine(" H.NYUDEN_SYU_FL = 9999 AND ")
                Case enmJokenTorihiki.Mae
                    s.AppendLine(" (H.NYUDEN_SYU_FL = " & CInt(FKDef.genmNyuShaDenSyuFl.Maeuke) & " OR " & " H.NYUDEN_SYU_FL = " & CInt(FKDef.genmNyuShaDenSyuFl.MaeFuri) & ") AND ")
                Case Else
                    s.AppendLine(" H.NYUDEN_SYU_FL <> " & CInt(FKDef.genmNyuShaDenSyuFl.MaeFuri) & " AND ")
            End Select
            ' Passing 入金 switches the area filter to TK.TIKU_CD and leaves out the item filters,
            ' which refer to sales detail columns.
            s.AppendLine(SubCreateSQL_WHERE("入金"))
            s.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")
            s.Append(" GROUP BY ")
            If m_Joken.kaiPage Then
                Select Case m_Joken.groupKey
                    Case enmGroupKey.Toksk
                        s.Append(" H.TOKSK_CD, TK.TOKSK_RM,")
                    Case enmGroupKey.Tiku
                        s.Append(" TK.TIKU_CD, TI.TIKU_NM,")
                    Case enmGroupKey.Buka
                        s.Append(" H.BUKA_CD, BK.BUKA_RM,")
                    Case enmGroupKey.Tanto
                        s.Append(" H.TAN_CD , TN.TAN_RM,")
                End Select
            End If
            s.AppendLine(" H.DEN_YMD ")
            If gcnnMain.RunSql(s.ToString, 0) < 0 Then
                PO_ErrMsg = "入金データのワーク追加に失敗しました (" & PI_DataType & ")"
                Exit Try
            End If

            RtnInt = 0

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString + vbCrLf + st.GetMethod.Name
        End Try

        Return RtnInt
    End Function

    ''' <summary>
    ''' 伝票区分の取得直（入金）
    ''' </summary>
    ''' <param name="PI_DataType"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function MakeDenkuSql_Nyk(ByVal PI_DataType As String) As String
        ' Cash gives every type an empty condition, leaving the header flag condition in
        ' FncMakeWkTbl_Nyk to do the filtering. C_NYK_GOKEI and any unlisted type also get none,
        ' so the total counts every receipt line passing the other conditions.
        Dim RtnStr As String = ""
        Dim fncr As String
        Select Case PI_DataType
            ' Kake uses 61x codes and Mae uses 68x codes; All combines both lists.
            Case C_NYK_GENKIN
                Select Case m_Joken.Torihiki
                    Case enmJokenTorihiki.Cash
                    Case enmJokenTorihiki.Kake
                        RtnStr = RtnStr & " (B.DENKU_CD = '612') "
                    Case enmJokenTorihiki.Mae
                        RtnStr = RtnStr & " (B.DENKU_CD = '682') "
                    Case Else
                        RtnStr = RtnStr & " (B.DENKU_CD = '612' OR "
                        RtnStr = RtnStr & "  B.DENKU_CD = '682' ) "
                End Select

            Case C_NYK_KOGITTE
                Select Case m_Joken.Torihiki
                    Case enmJokenTorihiki.Cash
                    Case enmJokenTorihiki.Kake
                        RtnStr = RtnStr & " (B.DENKU_CD = '613') "
                    Case enmJokenTorihiki.Mae
                        RtnStr = RtnStr & " (B.DENKU_CD = '683') "
                    Case Else
                        RtnStr = RtnStr & " (B.DENKU_CD = '613' OR "
                        RtnStr = RtnStr & "  B.DENKU_CD = '683') "
                End Select

            Case C_NYK_FURIKOMI
                Select Case m_Joken.Torihiki
                    Case enmJokenTorihiki.Cash
                    Case enmJokenTorihiki.Kake
                        RtnStr = RtnStr & " (B.DENKU_CD = '610' OR "
                        RtnStr = RtnStr & "  B.DENKU_CD = '61W' OR "
                        RtnStr = RtnStr & "  B.DENKU_CD = '61X') "
                    Case enmJokenTorihiki.Mae
                        RtnStr = RtnStr & " (B.DENKU_CD = '680') "
                    Case Else
                        RtnStr = RtnStr & " (B.DENKU_CD = '610' OR "
                        RtnStr = RtnStr & "  B.DENKU_CD = '61W' OR "
                        RtnStr = RtnStr & "  B.DENKU_CD = '61X' OR "
                        RtnStr = RtnStr & "  B.DENKU_CD = '680')"
                End Select
            Case C_NYK_TEGATA
                Select Case m_Joken.Torihiki
                    Case enmJokenTorihiki.Cash
                    Case enmJokenTorihiki.Kake
                        RtnStr = RtnStr & " (B.DENKU_CD = '614' OR "
                        RtnStr = RtnStr & "  B.DENKU_CD = '61D' OR "
                        RtnStr = RtnStr & "  B.DENKU_CD = '61F') "
                    Case enmJokenTorihiki.Mae
                        RtnStr = RtnStr & " (B.DENKU_CD = '684') "
                    Case Else
                        RtnStr = RtnStr & " (B.DENKU_CD = '614' OR "
                        RtnStr = RtnStr & "  B.DENKU_CD = '61D' OR "
                        RtnStr = RtnStr & "  B.DENKU_CD = '61F' OR "
                        RtnStr = RtnStr & "  B.DENKU_CD = '684')"
                End Select

            Case C_NYK_TESURYO
                Select Case m_Joken.Torihiki
                    Case enmJokenTorihiki.Cash
                    Case enmJokenTorihiki.Kake
                        RtnStr = RtnStr & " (B.DENKU_CD = '611') "
                    Case enmJokenTorihiki.Mae
                        RtnStr = RtnStr & " (B.DENKU_CD = '681') "
                    Case Else
                        RtnStr = RtnStr & " (B.DENKU_CD = '611' OR "
                        RtnStr = RtnStr & "  B.DENKU_CD = '681') "
                End Select

            Case C_NYK_NEBIKI
                Select Case m_Joken.Torihiki
                    Case enmJokenTorihiki.Cash
                    Case enmJokenTorihiki.Kake
                        RtnStr = RtnStr & " (B.DENKU_CD = '617' OR "
                        RtnStr = RtnStr & "  B.DENKU_CD = '61Y' OR "
                        RtnStr = RtnStr & "  B.DENKU_CD = '61Z') "
                    Case enmJokenTorihiki.Mae
                        RtnStr = RtnStr & " (B.DENKU_CD = '687') "
                    Case Else
                        RtnStr = RtnStr & " (B.DENKU_CD = '617' OR "
                        RtnStr = RtnStr & "  B.DENKU_CD = '61Y' OR "
                        RtnStr = RtnStr & "  B.DENKU_CD = '61Z' OR "
                        RtnStr = RtnStr & "  B.DENKU_CD = '687') "
                End Select

            ' Here Kake and All use the same three codes, and one of them, 689, is also Mae's only
            ' code.
            Case C_NYK_SOSAI_NADO
                Select Case m_Joken.Torihiki
                    Case enmJokenTorihiki.Cash
                    Case enmJokenTorihiki.Kake
                        RtnStr = RtnStr & " (B.DENKU_CD = '618' OR "
                        RtnStr = RtnStr & "  B.DENKU_CD = '689' OR "
                        RtnStr = RtnStr & "  B.DENKU_CD = '660') "
                    Case enmJokenTorihiki.Mae
                        RtnStr = RtnStr & " (B.DENKU_CD = '689') "
                    Case Else
                        RtnStr = RtnStr & " (B.DENKU_CD = '618' OR "
                        RtnStr = RtnStr & "  B.DENKU_CD = '689' OR "
                        RtnStr = RtnStr & "  B.DENKU_CD = '660') "
                End Select
        End Select


        ' Same rule as the sales builder: AND is appended only when a condition was built.
        If RtnStr = "" Then
            fncr = RtnStr
        Else
            fncr = RtnStr & " AND "
        End If

        Return fncr

    End Function

    ''' <summary>
    ''' WHERE句（個別の抽出条件）の作成
    ''' </summary>
    ''' <param name="PI_Type">売上/入金</param>
    ''' <returns></returns>
    Private Function SubCreateSQL_WHERE(ByVal PI_Type As String) As String

        ' Each fragment ends with AND and the callers append the company-code condition after it,
        ' so an empty result is valid. A field that is blank after Trim adds no condition.
        Dim s As New System.Text.StringBuilder
        s.Length = 0
        With m_Joken
            ' 伝票日付、事業所、担当者、取引先（コード複数、名複数）、品名(like,複数）
            If .DenYmdFr.Trim <> "" Then
                s.AppendLine(" H.DEN_YMD >= '" & SqlStr(.DenYmdFr) & "' AND ")
            End If
            If .DenYmdTo.Trim <> "" Then
                s.AppendLine(" H.DEN_YMD <= '" & SqlStr(.DenYmdTo) & "' AND ")
            End If
            If .JigyouCd.Trim <> "" Then
                s.AppendLine(" H.JIGYOU_CD = '" & SqlStr(.JigyouCd) & "' AND ")
            End If
            If .BukaCd.Trim <> "" Then
                s.AppendLine(" H.BUKA_CD = '" & SqlStr(.BukaCd) & "' AND ")
            End If
            If .TanCd.Trim <> "" Then
                s.AppendLine(" H.TAN_CD = '" & SqlStr(.TanCd) & "' AND ")
            End If
            If .TokskCdFr.Trim <> "" Then
                s.AppendLine(" H.TOKSK_CD >= '" & SqlStr(.TokskCdFr) & "' AND ")
            End If
            If .TokskCdTo.Trim <> "" Then
                s.AppendLine(" H.TOKSK_CD <= '" & SqlStr(.TokskCdTo) & "' AND ")
            End If
            ' Sales headers hold TIKU_CD themselves. Receipts read it from the joined customer
            ' master TK, which only FncMakeWkTbl_Nyk joins.
            If PI_Type = "売上" Then
                If .TikuCd.Trim <> "" Then
                    s.AppendLine(" H.TIKU_CD = '" & SqlStr(.TikuCd) & "' AND ")
                End If
            Else
                If .TikuCd.Trim <> "" Then
                    s.AppendLine(" TK.TIKU_CD = '" & SqlStr(.TikuCd) & "' AND ")
                End If
            End If
            If PI_Type = "売上" Then
                If .HinCd.Trim <> "" Then
                    s.AppendLine(" B.HIN_CD = '" & SqlStr(.HinCd) & "' AND ")
                End If
                ' Item name and KIKAKU are ORed inside parentheses so the alternative stays within
                ' the surrounding AND chain. The term is passed through Com06_ForSql, not SqlStr.
                If .Hinmei_Like.Trim <> "" Then
                    '品名　キー（商品CD以外）のorでwhere条件指定
                    s.AppendLine(" (B.HIN_NM1 LIKE N'%" & Com06_ForSql(.Hinmei_Like.Trim, False) & "%' " & " OR " & _
                                  "B.KIKAKU LIKE N'%" & Com06_ForSql(.Hinmei_Like.Trim, False) & "%') AND　")
                End If
            End If

            Return s.ToString
        End With

    End Function

    ''' <summary>
    ''' 各種日付の日付を整形/0で追加/合計行の設定
    ''' </summary>
    ''' <param name="PO_dt"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetOtherValue(ByRef PO_dt As DataTable, ByRef PO_ErrMsg As String) As Integer

        Dim RtnInt As Integer = -255
        Dim dtRow As DataRow
        Try
            PO_ErrMsg = ""
            ' Padding runs first, so the added zero rows also get date text and are included in
            ' the total.
            If Not m_Joken.JogaiAllZero Then
                If AddZeroRow(PO_dt, PO_ErrMsg) < 0 Then
                    Exit Try
                End If
            End If

            ' 合計行の行を作成
            Dim totalRow As DataRow
            ' The total row is built detached and added only after the loop, so the loop's row
            ' count never includes it. Its MD holds the label and its YMD stays empty.
            totalRow = MakeNewRow("", "合計", PO_dt)

            ' 伝票日付の整形
            m_frmSyori.SetBarValue(PO_dt.Rows.Count, 0, 0)
            Dim j As Integer
            For j = 0 To PO_dt.Rows.Count - 1
                dtRow = PO_dt.Rows(j)
                ' MD keeps the Com06_DayFmt result minus its first five characters.
                dtRow.Item("MD") = Com06_DayFmt(dtRow.Item("YMD").ToString).Substring(5)
                ' 曜日の表示
                Dim daynum As Integer
                ' With vbSunday as the first day, Weekday returns 1 for Sunday through 7 for
                ' Saturday, matching the cases below.
                daynum = Weekday(CDate(Com06_DayFmt(dtRow.Item("YMD").ToString)), vbSunday)
                Select Case daynum
                    Case 1
                        dtRow.Item("YOUBI") = "(日)"
                    Case 2
                        dtRow.Item("YOUBI") = "(月)"
                    Case 3
                        dtRow.Item("YOUBI") = "(火)"
                    Case 4
                        dtRow.Item("YOUBI") = "(水)"
                    Case 5
                        dtRow.Item("YOUBI") = "(木)"
                    Case 6
                        dtRow.Item("YOUBI") = "(金)"
                    Case 7
                        dtRow.Item("YOUBI") = "(土)"
                End Select
                Dim k As Integer
                For k = 0 To m_uriCol.Length - 1
                    Dim key As String = m_uriCol(k)
                    ' Each cell goes through CDec, so the total accumulates in Decimal, starting
                    ' from the zeros MakeNewRow set.
                    totalRow.Item(key) = CDec(totalRow.Item(key)) + CDec(dtRow.Item(key))
                Next

                For k = 0 To m_nykCol.Length - 1
                    Dim key As String = m_nykCol(k)
                    totalRow.Item(key) = CDec(totalRow.Item(key)) + CDec(dtRow.Item(key))
                Next
                Application.DoEvents()
                ' Cancelling returns -255 and leaves this table without its total row.
                If m_frmSyori.CancelClicked Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If
            Next
            ' 合計行の行を追加
            PO_dt.Rows.InsertAt(totalRow, PO_dt.Rows.Count)

            RtnInt = 0

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString + vbCrLf + st.GetMethod.Name
        End Try

        Return RtnInt
    End Function

    ''' <summary>
    ''' 対象外の日付の行を追加
    ''' </summary>
    ''' <param name="PO_dt"></param>
    ''' <param name="PI_YmdStr"></param>
    ''' <param name="PI_MdStr"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function MakeNewRow(ByVal PI_YmdStr As String, ByVal PI_MdStr As String, ByRef PO_dt As DataTable) As DataRow
        ' Returns a detached row with blank key and weekday and every amount column at 0; the
        ' caller fills in the key or label and inserts the row. It is used both for zero-padded
        ' dates and as the starting point of total rows.
        Dim dtRow As DataRow
        dtRow = PO_dt.NewRow
        dtRow.Item("KEY_CD") = ""
        dtRow.Item("KEY_NM") = ""
        dtRow.Item("YMD") = PI_YmdStr
        dtRow.Item("MD") = PI_MdStr
        dtRow.Item("YOUBI") = ""
        Dim k As Integer
        For k = 0 To m_uriCol.Length - 1
            dtRow.Item(m_uriCol(k)) = 0
        Next

        For k = 0 To m_nykCol.Length - 1
            dtRow.Item(m_nykCol(k)) = 0
        Next
        Return dtRow
    End Function

    ''' <summary>
    ''' 抽出データの行数が表示期間の日数より少ない場合、
    ''' 不足分を0で追加する
    ''' </summary>
    ''' <param name="PO_dt"></param>
    ''' <returns></returns>
    Private Function AddZeroRow(ByRef PO_dt As DataTable, ByRef PO_ErrMsg As String) As Integer

        Dim RtnInt As Integer = -255
        Try
            PO_ErrMsg = ""
            Dim i As Integer

            Dim w_KeyCd, w_KeyNm As String
            ' Zero rows copy the first row's key so they belong to the same key's table. An empty
            ' table throws here, and the function returns -255.
            w_KeyCd = PO_dt.Rows(0).Item("KEY_CD").ToString
            w_KeyNm = PO_dt.Rows(0).Item("KEY_NM").ToString

            Dim j As Integer
            j = PO_dt.Rows.Count - 1
            ' Merges from the end: i walks m_AllYmd and j walks the data rows, both in descending
            ' date order, and a zero row goes right after row j for each absent date. Example:
            ' days D1, D2, D3 with rows [D1, D3]. D3 matches row 1, so j becomes 0. D2 is greater
            ' than row 0's D1, so a zero row goes in at index 1. D1 matches, so j becomes -1.
            ' Result: [D1, D2, D3].
            For i = m_AllYmd.Count - 1 To 0 Step -1
                ' All data rows are used up, so each remaining earlier date goes to the top.
                If j = -1 Then
                    Dim dtRow As DataRow = MakeNewRow(m_AllYmd.Item(i), "", PO_dt)
                    dtRow.Item("KEY_CD") = w_KeyCd
                    dtRow.Item("KEY_NM") = w_KeyNm
                    PO_dt.Rows.InsertAt(dtRow, 0)
                Else
                    ' This is a string comparison; it follows calendar order only while YMD uses
                    ' the same eight-digit yyyyMMdd text as m_AllYmd.
                    If PO_dt.Rows(j).Item("YMD").ToString < m_AllYmd.Item(i) Then
                        Dim dtRow As DataRow = MakeNewRow(m_AllYmd.Item(i), "", PO_dt)
                        dtRow.Item("KEY_CD") = w_KeyCd
                        dtRow.Item("KEY_NM") = w_KeyNm
                        PO_dt.Rows.InsertAt(dtRow, j + 1)
                    Else
                        ' Moving j also moves past date i without inserting, so the merge assumes
                        ' every YMD in the table is one of the listed dates.
                        j = j - 1
                    End If
                End If
            Next
            RtnInt = 0

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString + vbCrLf + st.GetMethod.Name
        End Try

        Return RtnInt
    End Function

    ''' <summary>
    ''' 抽出対象日付のリスト作成
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function FncMakeDayList(ByRef PO_ErrMsg As String) As Integer
        Dim RtnInt As Integer = -255
        Try
            PO_ErrMsg = ""
            ' Cleared first so a previous range never carries into the new list.
            m_AllYmd.Clear()

            Dim iMax As Long = 0
            ' The day count only sizes the progress bar; the list itself comes from the loop
            ' below. Both bounds must parse as dates, or the exception makes this return -255.
            iMax = DateDiff("d", CDate(Com06_DayFmt(m_Joken.DenYmdFr)), CDate(Com06_DayFmt(m_Joken.DenYmdTo)), vbSunday, FirstWeekOfYear.Jan1)
            m_frmSyori.SetBarValue(CInt(iMax), 0, 0)

            Dim iDateTo As Date = CDate(Com06_DayFmt(m_Joken.DenYmdTo))
            Dim iDate As Date = CDate(Com06_DayFmt(m_Joken.DenYmdFr))

            ' Both ends are inclusive, so a one-day range gives one entry. A To earlier than Fr
            ' gives an empty list, and AddZeroRow then adds nothing.
            Do While iDate <= iDateTo
                m_AllYmd.Add(iDate.ToString("yyyyMMdd"))
                iDate = iDate.AddDays(1)
            Loop

            RtnInt = 0

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString + vbCrLf + st.GetMethod.Name
        End Try

        Return RtnInt

    End Function

    ''' <summary>
    ''' 会社計を追加
    ''' </summary>
    ''' <param name="PO_ds"></param>
    ''' <returns></returns>
    Private Function AddKaisyaKei(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        Dim RtnInt As Integer = -255
        Try
            PO_ErrMsg = ""

            Dim totalRow As DataRow
            ' The company-total row is created from the last table so its columns match that
            ' table. It is appended there after the loop.
            totalRow = MakeNewRow("", "会社計", PO_ds.Tables(PO_ds.Tables.Count - 1))
            Dim i As Integer
            For i = 0 To PO_ds.Tables.Count - 1
                Dim dtRow As DataRow
                ' The last row of each table is the total row SetOtherValue appended, so this sums
                ' per-key totals, not individual dates.
                dtRow = PO_ds.Tables(i).Rows(PO_ds.Tables(i).Rows.Count - 1)
                Dim k As Integer
                For k = 0 To m_uriCol.Length - 1
                    Dim key As String = m_uriCol(k)
                    totalRow.Item(key) = CDec(totalRow.Item(key)) + CDec(dtRow.Item(key))
                Next

                For k = 0 To m_nykCol.Length - 1
                    Dim key As String = m_nykCol(k)
                    totalRow.Item(key) = CDec(totalRow.Item(key)) + CDec(dtRow.Item(key))
                Next
            Next
            ' Added after the loop, so the last table's own total is read before the company total
            ' follows it.
            PO_ds.Tables(PO_ds.Tables.Count - 1).Rows.Add(totalRow)
            RtnInt = 0

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString + vbCrLf + st.GetMethod.Name
        End Try

        Return RtnInt

    End Function
End Module
