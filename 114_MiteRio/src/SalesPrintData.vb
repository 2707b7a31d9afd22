' Collects the settings for printing sales slips, turns them into SQL, and reads and flags the
' matching sales data. Joken holds the search criteria and print options. SubMakeJokenSql turns
' the module's m_Joken into a chain of WHERE fragments in m_JokenSql, and GetData_Denpyo places
' that chain ahead of its own closing company condition to list matching slips. Once the slips to
' print are in m_dtPrintOn, GetData_Meisai loads their detail lines and the UpdateFl_ functions
' mark those slips as issued inside a transaction. GetData_UriGokei totals one slip by tax code
' into m_dsUriGokei, and ReadUnyo_Kyoyu and WriteUnyo_Kyoyu load and save the print options under
' the "DL11" settings group.
Option Strict Off
Option Explicit On

Module SalesPrintData

    '発行区分
    Public Enum IssueStatus
        ''' <summary>
        ''' Chooses the DEN_FL filter in SubMakeJokenSql: Yet adds DEN_FL = '0', Already adds DEN_FL
        ''' = '1', and All adds no condition.
        ''' </summary>
        All = 0
        Yet = 1
        Already = 2
    End Enum

    '計上フラグ種別
    Public Enum PostingFlag
        ''' <summary>
        ''' Chooses the KEIJO_FL filter in SubMakeJokenSql: FlgOn adds KEIJO_FL = 1, FlgOff adds
        ''' KEIJO_FL = 0, and All adds nothing.
        ''' </summary>
        All
        FlgOn
        FlgOff
    End Enum

    '小数点以下ゼロ印字
    Public Enum enmInjiDecimalZero
        ''' <summary>
        ''' Values are saved by WriteUnyo_Kyoyu as their integer text (Nasi "0", Zero "1", Space
        ''' "2") and converted back from that text by ReadUnyo_Kyoyu.
        ''' </summary>
        Nasi
        Zero
        Space
    End Enum

    'マーク(CHECK_MK)条件
    Public Enum enmMark
        ''' <summary>
        ''' Chooses the B.CHECK_MK filter in SubMakeJokenSql: MarkOn adds CHECK_MK = 1, MarkOff adds
        ''' CHECK_MK = 0, and All adds nothing.
        ''' </summary>
        All = 0
        MarkOn = 1
        MarkOff = 2
    End Enum

    ''' <summary>
    ''' Holds both the search criteria that SubMakeJokenSql turns into SQL and the print options
    ''' that ReadUnyo_Kyoyu and WriteUnyo_Kyoyu load and save. In the criteria, an empty string
    ''' means "no condition" for that field.
    ''' </summary>
    Public Structure Joken
        Public HakkoKbn As IssueStatus      '抽出条件  帳票抽出
        Public DataNo As String             '抽出条件  データN        
        Public KeijoFl As PostingFlag       '抽出条件  計上フラグ
        Public ChgYmdFr As String           '抽出条件  変更年月日（開始）
        Public ChgYmdTo As String           '抽出条件  変更年月日（終了）
        Public WRRenkeiOnly As Boolean      '抽出条件　WR連携分のみ対象
        '
        Public SurInjiDecZero As enmInjiDecimalZero     '各種設定　数量小数点以下ゼロ印字
        Public JurInjiDecZero As enmInjiDecimalZero     '　　　"　　重量小数点以下ゼロ印字
        Public TankaInjiDecZero As enmInjiDecimalZero   '　　　"　　単価小数点以下ゼロ印字
        Public InjiHinCd As Boolean                     '　　　"　　品名コードを印字する
        Public InjiHinNm2 As Boolean                    '        品名2を印字する
        Public injiKubunKisai As Boolean                '　　　"　　下段に区分を記載 
        Public injiTaxInvoiceNo As Boolean              '　　　"　　登録番号を印字する
        '
        Public WrOn_Nouhin As Boolean         '通常　納品書
        Public WrOn_NouhinHikae As Boolean    '通常　納品書控
        Public WrOn_Seikyu As Boolean         '通常　請求書
        Public WrOn_3ren As Boolean           '通常　3連納品書
        '
        Public WrOn_Nouhin_Sd As Boolean         '即伝　納品書
        Public WrOn_NouhinHikae_Sd As Boolean    '即伝　納品書控
        Public WrOn_Seikyu_Sd As Boolean         '即伝　請求書
        Public WrOn_3ren_Sd As Boolean           '即伝　3連納品書
        ''
        Public DenNoFr As String               '抽出条件  伝票№（開始）
        Public DenNoTo As String               '抽出条件  伝票№（終了）

        Public DenYmdFr As String              '抽出条件  伝票年月日（開始）
        Public DenYmdTo As String              '抽出条件  伝票年月日（終了）

        Public JyuNoFr As String               '抽出条件  受注№（開始）
        Public JyuNoTo As String               '抽出条件  受注№（終了）

        Public TokskCd As String               '抽出条件  得意先コード
        Public TokskNm_Like As String          '抽出条件  得意先名（部分一致）

        Public NounyuCd As String              '抽出条件  納入先コード
        Public NounyuNm_Like As String         '抽出条件  納入先名（部分一致）

        Public JigyouCd As String              '抽出条件  事業所コード

        Public BukaCd As String                '抽出条件  部課コード
        Public TanCd As String                 '抽出条件  担当コード
        Public Tekiyou_Like As String          '抽出条件  摘要（部分一致）
        Public TokskTno_Like As String         '抽出条件  取引先担当者（部分一致）
        Public HinCd As String                 '抽出条件  品名コード
        Public HinNm_Like As String            '抽出条件  品名（部分一致）
        Public Kenmei_Like As String           '抽出条件  件名（部分一致）
        Public Bikou_Like As String            '抽出条件  備考（部分一致）
        Public Mark As enmMark                        '抽出条件  マーク(CHECK_MK)
        Public Inpman As String              '抽出条件  入力者コード

        Public printAtesaki As Boolean     '　印字設定 宛先(.NET帳票以外で使用）
        Public printKin As Boolean           '  金額を印字する ★
        Public printDenYmd As Boolean      '　印字設定 伝票年月を印字する(.NET帳票以外で使用）
        Public SortTokskCd As Boolean      '　ソート：得意先コード順(.NET帳票以外で使用）
        Public SokudenPreviewOn As Boolean '　画面　　速伝時にプレビュー表示する ★
        Public ZenkaiPrinter As String     '　画面　　前回選択したプリンタを次回に引き継ぐ(.NET帳票以外で使用）

        Public YohakuTop As Integer        '　余白　　上（.NET帳票以外で使用）
        Public YohakuLeft As Integer       '　余白　　左（.NET帳票以外で使用）
        ''' <summary>
        ''' Resets every field to its screen default. Criteria strings become empty so that no
        ''' optional filter applies, and the issue filter starts at Yet, so by default only slips
        ''' with DEN_FL = '0' are listed.
        ''' </summary>
        Public Sub Initialize()
            '画面項目クリア

            HakkoKbn = IssueStatus.Yet          '抽出条件  帳票抽出
            DataNo = ""                         '抽出条件  データN        
            KeijoFl = PostingFlag.All           '抽出条件  計上フラグ
            ChgYmdFr = ""                       '抽出条件  変更年月日（開始）
            ChgYmdTo = ""                       '抽出条件  変更年月日（終了）
            WRRenkeiOnly = False
            '
            SurInjiDecZero = enmInjiDecimalZero.Space       '各種設定　数量小数点以下ゼロ印字
            JurInjiDecZero = enmInjiDecimalZero.Space       '　　　"　　重量小数点以下ゼロ印字
            TankaInjiDecZero = enmInjiDecimalZero.Space     '　　　"　　単価小数点以下ゼロ印字
            InjiHinCd = True                                 '　　　"　　品名コードを印字する
            InjiHinNm2 = True                                '       品名2を印字する
            injiKubunKisai = False                           '　　　"　　下段に区分を記載 
            injiTaxInvoiceNo = False                         '　　　"　　登録番号を印字する
            '納品書
            Call SalesPrintData.ReadUnyo_Kyoyu()
            '

            DenNoFr = ""                        '抽出条件  伝票№（開始）
            DenNoTo = ""                        '抽出条件  伝票№（終了）

            DenYmdFr = ""                       '抽出条件  伝票年月日（開始）
            DenYmdTo = ""                       '抽出条件  伝票年月日（終了）

            JyuNoFr = ""                        '抽出条件  受注№（開始）
            JyuNoTo = ""                        '抽出条件  受注№（終了）

            TokskCd = ""                        '抽出条件  得意先コード
            TokskNm_Like = ""                   '抽出条件  得意先名（部分一致）

            NounyuCd = ""                       '抽出条件  納品(入)先コード
            NounyuNm_Like = ""                  '抽出条件  納品(入)先名（部分一致）

            ' The office filter starts at the login office only when gunyKNSK_INIT_JIGYOU selects
            ' LoginJigyou. Otherwise it is left empty, and no office condition is added.
            If gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                JigyouCd = gstrInpJigyou
            Else
                JigyouCd = ""                       '抽出条件  事業所コード
            End If

            BukaCd = ""                         '抽出条件  部課コード
            TanCd = ""                          '抽出条件  担当コード
            Tekiyou_Like = ""                   '抽出条件  摘要（部分一致）
            TokskTno_Like = ""                  '抽出条件  取引先担当者（部分一致）
            HinCd = ""                          '抽出条件  品名コード
            HinNm_Like = ""                     '抽出条件  品名（部分一致）
            Kenmei_Like = ""                    '抽出条件  件名（部分一致）
            Bikou_Like = ""                     '抽出条件  備考（部分一致）
            Mark = enmMark.All                  '抽出条件  マーク(CHECK_MK)
            Inpman = ""                         '抽出条件  入力者コード

            printAtesaki = False      '　印字設定　宛先(.NET帳票以外で使用）
            printKin = True     '  金額を印字する ★
            printDenYmd = True        '　印字設定 伝票年月を印字する(.NET帳票以外で使用）
            SortTokskCd = False       '　ソート：得意先コード順(.NET帳票以外で使用）
            '
            SokudenPreviewOn = True   '　画面　　速伝時にプレビュー表示する ★
            ZenkaiPrinter = ""        '　画面　　前回選択したプリンタを次回に引き継ぐ(.NET帳票以外で使用）
            '
            YohakuTop = 0             '　余白　　上（.NET帳票以外で使用）
            YohakuLeft = 0            '　余白　　左（.NET帳票以外で使用）

        End Sub
    End Structure

    '売上集計用dataset
    Public m_dsUriGokei As New DataSet

    '抽出条件
    Public m_JokenSql As New System.Text.StringBuilder

    '---------------------------------------------------------------------------------------
    '   機能      : 帳票対象伝票情報取得
    '   返り値    : 0 = 正常、0以外 = Err発生
    '   機能説明  : 
    '   備考      :
    '---------------------------------------------------------------------------------------
    Public Function GetData_Denpyo(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        ' Lists the slips that match m_Joken, one row per slip, with the names of its first two
        ' item lines and the staff names. The result replaces the "Denpyo" table in PO_ds and is
        ' also kept in m_dtDenpyo. Returns 0 on success, or -255 with PO_ErrMsg set.
        Dim strSQL As New System.Text.StringBuilder

        Try

            PO_ErrMsg = ""

            ' SQL文作成
            strSQL.Length = 0
            ' The DISTINCT query is wrapped as the derived table A so that ORDER BY can sort on
            ' A's columns outside the DISTINCT.
            strSQL.AppendLine("SELECT A.* FROM ")
            strSQL.AppendLine("(")

            ' The join to the body lines B gives one row per line, so a slip with three matching
            ' lines would appear three times. DISTINCT folds these back into one row, because
            ' every selected column comes from the header or from single-line joins.
            strSQL.AppendLine("SELECT DISTINCT ")
            strSQL.AppendLine(" H.DEN_YMD, ")
            strSQL.AppendLine(" H.DEN_NO, ")
            strSQL.AppendLine(" H.DATA_NO, ")
            strSQL.AppendLine(" H.TOKSK_CD, ")
            strSQL.AppendLine(" H.TOKSK_NM1, ")
            strSQL.AppendLine(" H.NOUNYU_NM1, ")
            strSQL.AppendLine(" H.NOUNYU_NM2, ")
            strSQL.AppendLine(" IsNull(B1.HIN_NM1, '') AS HIN_NM1_Line1, ")
            strSQL.AppendLine(" IsNull(B2.HIN_NM1, '') AS HIN_NM1_Line2, ")
            strSQL.AppendLine(" IsNull(TK.WR_USER_NAME, '') AS WR_USER_NAME, ")
            strSQL.AppendLine(" IsNull(TN.TAN_RM, '') AS TAN_RM, ")
            strSQL.AppendLine(" IsNull(INP.TAN_RM, '') AS INPMAN_RM ")

            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" D11_URI_HD AS H ")
            ' The inner join to the body lines is what lets SubMakeJokenSql filter on B columns
            ' such as JYU_NO, HIN_CD and CHECK_MK. A slip with no body lines is therefore never
            ' listed.
            strSQL.AppendLine(" INNER JOIN D12_URI_BD AS B ON B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' An inner join, so a slip whose customer code has no M32_TOKSK row is dropped. The TK
            ' columns are also used by the fixed conditions in SubMakeJokenSql.
            strSQL.AppendLine(" INNER JOIN M32_TOKSK AS TK ON TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M29_TANTO AS TN ON TN.TAN_CD = H.TAN_CD AND TN.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M29_TANTO AS INP ON INP.TAN_CD = H.INPMAN AND INP.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN D12_URI_BD AS B1 ON B1.DATA_NO = H.DATA_NO AND B1.LINE_NO = 1 AND B1.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN D12_URI_BD AS B2 ON B2.DATA_NO = H.DATA_NO AND B2.LINE_NO = 2 AND B2.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' Must run after m_Joken is set and before m_JokenSql is appended. Its return value is
            ' not checked. An exception from ToSqlInteger, raised by a non-numeric DataNo or
            ' DenNo, propagates to the Catch below and ends in -255.
            Call SubMakeJokenSql(PO_ErrMsg)

            strSQL.AppendLine("WHERE ")
            ' Every fragment in m_JokenSql ends with " AND ", so the company condition on the next
            ' line is what completes the WHERE clause.
            strSQL.Append(m_JokenSql)
            strSQL.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")

            strSQL.AppendLine(") AS A ")

            strSQL.AppendLine(" ORDER BY ")
            strSQL.AppendLine(" A.DEN_YMD DESC, A.DATA_NO DESC ")


            ' SQL実行
            Try
                ' Removes the table from the previous search so that the fill below starts from a
                ' fresh "Denpyo" table. The exception thrown when no such table exists yet is
                ' ignored.
                PO_ds.Tables.Remove("Denpyo")
            Catch ex As Exception
                ' Nothig To Do
            End Try
            ' ExecuteAdapter reports failure with a negative value. Zero or a positive code, such
            ' as an empty result, still counts as success here.
            If gcnnMain.ExecuteAdapter(strSQL.ToString, PO_ds, "Denpyo") < 0 Then
                'エラー
                PO_ErrMsg = "伝票データの読み込みに失敗しました"
                Return -255
            End If

            ' Kept at module level so that later steps can use the same list without needing
            ' PO_ds.
            m_dtDenpyo = PO_ds.Tables("Denpyo")

            '正常終了
            Return 0

        Catch ex As Exception

            ' エラー
            Dim st As New System.Diagnostics.StackTrace()
            ' Frame 0 of a stack trace taken here is this method itself, so the message ends with
            ' this module's type name and the method's name.
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf + sf.GetMethod().ReflectedType.ToString + ControlChars.CrLf + sf.GetMethod().Name

            Return -255

        End Try

    End Function


    '---------------------------------------------------------------------------------------
    '   機能      : SQL文作成（M_JokenのSet後に実行すること）
    '   返り値    : 0 = 正常、0以外 = Err発生
    '   機能説明  : 
    '   備考      :
    '---------------------------------------------------------------------------------------
    Public Function SubMakeJokenSql(ByRef PO_ErrMsg As String) As Integer
        ' Clears the previous chain, because the builder is module-level and each call appends to
        ' it.
        m_JokenSql.Length = 0

        Dim dsCOMMON As New DataSet

        Dim lodMain_J = m_Joken

        '【WR連携】
        m_JokenSql.AppendLine(" TK.GAIKOKU_FL = " & 0 & " AND ")
        ' These fixed conditions always apply, even when a DataNo is given: a foreign-customer
        ' flag of 0, a nonzero NHN_PRN_FL on the customer, no slip number equal to C_JIDOUZAN, and
        ' no body line with DENKU_CD 591.
        m_JokenSql.AppendLine(" TK.NHN_PRN_FL <> " & 0 & " AND ")

        ' Slips whose DEN_NO equals this constant are never listed.
        Const C_JIDOUZAN As Integer = 999999999
        m_JokenSql.AppendLine(" H.DEN_NO <> " & C_JIDOUZAN & " AND ")

        ' Because this filters on B rows, a slip is still listed through its other lines, and only
        ' lines with DENKU_CD 591 stop matching.
        m_JokenSql.AppendLine(" B.DENKU_CD <> 591 AND ")

        ' A given DataNo replaces every other criterion, including the issue filter, so an
        ' already-issued slip can be found by its number. The early Return 0 skips the whole Else
        ' branch.
        If lodMain_J.DataNo <> "" Then
            '固有条件としてデータＮＯ指定有り
            m_JokenSql.AppendLine(" H.DATA_NO = " & ToSqlInteger(lodMain_J.DataNo) & " AND ")
            Return 0

        Else
            ' Always true inside this Else, so every optional criterion below is read.
            If lodMain_J.DataNo = "" Then
                '固有条件としてデータＮＯ指定無し
                Select Case lodMain_J.HakkoKbn
                    Case IssueStatus.Yet
                        m_JokenSql.AppendLine(" H.DEN_FL = '0' AND ")
                    Case IssueStatus.Already
                        m_JokenSql.AppendLine(" H.DEN_FL = '1' AND ")
                End Select

                ' For All, neither branch runs and posted and unposted slips both match.
                If lodMain_J.KeijoFl = PostingFlag.FlgOn Then
                    m_JokenSql.AppendLine(" H.KEIJO_FL = 1 AND ")
                ElseIf lodMain_J.KeijoFl = PostingFlag.FlgOff Then
                    m_JokenSql.AppendLine(" H.KEIJO_FL = 0 AND ")
                End If

                ' The date range covers whole days. Fr starts at 00:00:00 and To ends at 23:59:59,
                ' so Fr = To = one day selects every change made on that day.
                If lodMain_J.ChgYmdFr <> "" Then m_JokenSql.AppendLine(" H.CHG_YMD >= '" & Com06_DayFmt(lodMain_J.ChgYmdFr) & " 00:00:00' AND ")
                If lodMain_J.ChgYmdTo <> "" Then m_JokenSql.AppendLine(" H.CHG_YMD <= '" & Com06_DayFmt(lodMain_J.ChgYmdTo) & " 23:59:59' AND ")

                ' Keeps only customers whose WR_USER_NAME is neither empty nor '9'.
                If lodMain_J.WRRenkeiOnly Then
                    m_JokenSql.AppendLine(" TK.WR_USER_NAME <> '' AND ")
                    m_JokenSql.AppendLine(" TK.WR_USER_NAME <> '9' AND ")
                End If


                ' The slip-number bounds are compared as numbers after ToSqlInteger. For example,
                ' DenNoFr " 012 " becomes H.DEN_NO >= 12, and "12A" throws a FormatException.
                If lodMain_J.DenNoFr <> "" Then m_JokenSql.AppendLine(" H.DEN_NO >= " & ToSqlInteger(lodMain_J.DenNoFr) & " AND ")
                If lodMain_J.DenNoTo <> "" Then m_JokenSql.AppendLine(" H.DEN_NO <= " & ToSqlInteger(lodMain_J.DenNoTo) & " AND ")

                ' Slip dates are compared as text, with single quotes doubled. The range is
                ' correct only if the screen supplies dates in the same text format as DEN_YMD.
                If lodMain_J.DenYmdFr <> "" Then m_JokenSql.AppendLine(" H.DEN_YMD >= '" & lodMain_J.DenYmdFr.Replace("'", "''") & "' AND ")
                If lodMain_J.DenYmdTo <> "" Then m_JokenSql.AppendLine(" H.DEN_YMD <= '" & lodMain_J.DenYmdTo.Replace("'", "''") & "' AND ")

                ' The emptiness test uses the trimmed value, but the untrimmed value is passed on.
                ' "  " adds no condition, while " A1" is searched with its leading space.
                If lodMain_J.JyuNoFr.Trim <> "" Then m_JokenSql.AppendLine(" B.JYU_NO >= '" & Com06_ForSql(lodMain_J.JyuNoFr, False) & "' AND ")
                If lodMain_J.JyuNoTo.Trim <> "" Then m_JokenSql.AppendLine(" B.JYU_NO <= '" & Com06_ForSql(lodMain_J.JyuNoTo, False) & "' AND ")

                ' Exact-match codes have their quotes doubled. For example, TokskCd A'1 becomes
                ' H.TOKSK_CD = 'A''1' AND.
                If lodMain_J.TokskCd <> "" Then m_JokenSql.AppendLine(" H.TOKSK_CD = '" & lodMain_J.TokskCd.Replace("'", "''") & "' AND ")
                ' Partial-name search: LOWER on both sides makes the match ignore case, N'...'
                ' keeps Unicode text, and % on both ends matches anywhere. NM1 and NM2 are joined
                ' by OR inside parentheses so that either name line matches without breaking the
                ' surrounding AND chain.
                If lodMain_J.TokskNm_Like <> "" Then m_JokenSql.AppendLine(" (LOWER(H.TOKSK_NM1) LIKE LOWER( N'%" & Com06_ForSql(lodMain_J.TokskNm_Like, False) & "%') OR " & _
                                                                           " LOWER(H.TOKSK_NM2) LIKE LOWER( N'%" & Com06_ForSql(lodMain_J.TokskNm_Like, False) & "%')) AND ")

                If lodMain_J.NounyuCd <> "" Then m_JokenSql.AppendLine(" H.NOUNYU_CD = '" & lodMain_J.NounyuCd.Replace("'", "''") & "' AND ")
                If lodMain_J.NounyuNm_Like <> "" Then m_JokenSql.AppendLine(" (LOWER(H.NOUNYU_NM1) LIKE LOWER( N'%" & Com06_ForSql(lodMain_J.NounyuNm_Like, False) & "%') OR " & _
                                                                                   " LOWER(H.NOUNYU_NM2) LIKE LOWER( N'%" & Com06_ForSql(lodMain_J.NounyuNm_Like, False) & "%')) AND ")

                ' This value may have been filled with the login office by Initialize.
                If lodMain_J.JigyouCd <> "" Then m_JokenSql.AppendLine(" H.JIGYOU_CD = '" & lodMain_J.JigyouCd.Replace("'", "''") & "' AND ")

                If lodMain_J.BukaCd <> "" Then m_JokenSql.AppendLine(" H.BUKA_CD = '" & lodMain_J.BukaCd.Replace("'", "''") & "' AND ")
                If lodMain_J.TanCd <> "" Then m_JokenSql.AppendLine(" H.TAN_CD = '" & lodMain_J.TanCd.Replace("'", "''") & "' AND ")
                If lodMain_J.Tekiyou_Like <> "" Then m_JokenSql.AppendLine(" (LOWER(H.TEKI_NM1) LIKE LOWER( N'%" & Com06_ForSql(lodMain_J.Tekiyou_Like, False) & "%') OR " & _
                                                                                  " LOWER(H.TEKI_NM2) LIKE LOWER( N'%" & Com06_ForSql(lodMain_J.Tekiyou_Like, False) & "%')) AND ")
                If lodMain_J.TokskTno_Like <> "" Then m_JokenSql.AppendLine(" LOWER(H.TOKSK_TNO) LIKE LOWER( N'%" & Com06_ForSql(lodMain_J.TokskTno_Like, False) & "%') AND ")

                If lodMain_J.HinCd <> "" Then m_JokenSql.AppendLine(" B.HIN_CD = '" & lodMain_J.HinCd.Replace("'", "''") & "' AND ")

                ' The item-name search also matches the KIKAKU column of a body line.
                If lodMain_J.HinNm_Like <> "" Then m_JokenSql.AppendLine(" (LOWER(B.HIN_NM1) LIKE LOWER( N'%" & Com06_ForSql(lodMain_J.HinNm_Like, False) & "%') OR " & _
                                                                             " LOWER(B.KIKAKU) LIKE LOWER( N'%" & Com06_ForSql(lodMain_J.HinNm_Like, False) & "%')) AND ")

                If lodMain_J.Kenmei_Like <> "" Then m_JokenSql.AppendLine(" (LOWER(H.KENMEI) LIKE LOWER( N'%" & Com06_ForSql(lodMain_J.Kenmei_Like, False) & "%')) AND ")

                ' Matches when either of the two remark columns of a body line contains the text.
                If lodMain_J.Bikou_Like <> "" Then
                    m_JokenSql.AppendLine(" (LOWER(B.BIKOU) LIKE LOWER( N'%" & Com06_ForSql(lodMain_J.Bikou_Like, False) & "%') OR ")
                    m_JokenSql.AppendLine("  LOWER(B.BIKOU2) LIKE LOWER( N'%" & Com06_ForSql(lodMain_J.Bikou_Like, False) & "%')) AND ")
                End If

                ' With All, lines are not filtered by CHECK_MK.
                If lodMain_J.Mark = enmMark.MarkOn Then
                    m_JokenSql.AppendLine(" B.CHECK_MK = 1 AND ")
                ElseIf lodMain_J.Mark = enmMark.MarkOff Then
                    m_JokenSql.AppendLine(" B.CHECK_MK = 0 AND ")
                End If

                If lodMain_J.Inpman <> "" Then m_JokenSql.AppendLine(" H.INPMAN = '" & lodMain_J.Inpman.Replace("'", "''") & "' AND ")
            End If

        End If
        ' Always 0. Bad input surfaces only as an exception from ToSqlInteger.
        Return 0
    End Function

    ''' <summary>
    ''' Parses after trimming, with NumberStyles.Integer and the invariant culture, and then writes
    ''' the number back out, so only an optional sign and digits reach the SQL. For example, " 0012
    ''' " becomes "12" and "-5" stays "-5". An empty string, "1,000" or "12A" throws a
    ''' FormatException, and a value beyond the Long range throws an OverflowException.
    ''' </summary>
    Private Function ToSqlInteger(ByVal value As String) As String
        Dim n As Long = Long.Parse(value.Trim(), System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture)
        Return n.ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function


    '---------------------------------------------------------------------------------------
    '   機能      : 売上データから得意先の納品書区分を検索する
    '   機能説明  : 
    '---------------------------------------------------------------------------------------
    Public Function SearchNhnPrnFl(PI_DataNo As String, ByRef PI_NhnPrnFl As FKDef.genmNhnPrnFl, ByRef PO_ErrMsg As String) As Integer

        ' Finds the NHN_PRN_FL of the customer on the sales slip PI_DataNo and writes it to
        ' PI_NhnPrnFl, which is passed ByRef. Returns 0 on success, -255 on a read failure or
        ' exception, and Com01Err.Inv when ExecuteAdapter reports that code.
        Dim strSQL As New System.Text.StringBuilder
        Dim dsMst As DataSet = Nothing
        Dim SqlErr As Com01Def.Com01Err

        Try
            PO_ErrMsg = ""

            ' SQL文作成
            strSQL.Length = 0

            strSQL.AppendLine("SELECT")
            strSQL.AppendLine(" TK.NHN_PRN_FL ")

            strSQL.AppendLine("FROM")
            strSQL.AppendLine(" D11_URI_HD AS UH ")
            ' An inner join, so a slip whose customer is missing from M32_TOKSK yields no row,
            ' just like a slip that does not exist.
            strSQL.AppendLine("INNER JOIN M32_TOKSK AS TK ON TK.TOKSK_CD = UH.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' ")

            strSQL.AppendLine("WHERE")
            strSQL.AppendLine(" UH.KAISYA_CD = '" & gstrKaiCd & "' AND ")
            ' ToSqlInteger throws for a non-numeric PI_DataNo, which lands in the Catch and gives
            ' -255.
            strSQL.AppendLine(" UH.DATA_NO = " & ToSqlInteger(PI_DataNo))

            dsMst = New DataSet
            ' An empty table name is passed, and the result is then read through Tables(0).
            SqlErr = gcnnMain.ExecuteAdapter(strSQL.ToString, dsMst, "")

            If SqlErr < 0 Then
                'エラー
                PO_ErrMsg = "売上データ、得意先マスタの読み込みに失敗しました。"
                Return -255
            End If
            ' Checked after the negative test, so this branch is reached only when Inv is not a
            ' negative code.
            If SqlErr = Com01Def.Com01Err.Inv Then
                'エラー
                PO_ErrMsg = "売上データ、得意先マスタにデータが登録されていません。"
                Return Com01Def.Com01Err.Inv
            End If

            ' Reads only the first row. With Option Strict Off, the column value is converted
            ' implicitly to the enum type.
            PI_NhnPrnFl = dsMst.Tables(0).Rows(0)("NHN_PRN_FL")

            Return 0

        Catch ex As Exception

            ' エラー
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf + sf.GetMethod().ReflectedType.ToString + ControlChars.CrLf + sf.GetMethod().Name

            Return -255

        Finally
            ' Disposes the dataset on every path, and any error from Dispose is ignored.
            Try
                If dsMst IsNot Nothing Then
                    dsMst.Dispose()
                End If
            Catch ex As Exception

            End Try
        End Try

    End Function

    '---------------------------------------------------------------------------------------
    '   機能      : 帳票対象伝票情報取得
    '   返り値    : 0 = 正常、0以外 = Err発生
    '   機能説明  : 
    '   備考      :
    '---------------------------------------------------------------------------------------
    Public Function GetData_Meisai(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        ' Loads every detail line of the slips listed in m_dtPrintOn, together with header,
        ' customer, delivery-destination, company, office, tax and bank-account columns for
        ' printing. The result replaces the "Meisai" table in PO_ds and is also kept in
        ' m_dtMeisai. Returns 0 or -255.
        Dim strSQL As New System.Text.StringBuilder

        Try
            PO_ErrMsg = ""

            ' SQL文作成
            strSQL.Length = 0

            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" H.DEN_YMD, ")
            strSQL.AppendLine(" H.DEN_NO, ")
            strSQL.AppendLine(" H.DATA_NO, ")
            strSQL.AppendLine(" H.TOKSK_CD, ")
            strSQL.AppendLine(" H.TOKSK_NM1, ")
            strSQL.AppendLine(" H.TOKSK_NM2, ")
            strSQL.AppendLine(" H.GENKAKE_FL, ")
            strSQL.AppendLine(" TK.POST_NO AS TOKSK_POST_NO, ")
            strSQL.AppendLine(" TK.ADR1 AS TOKSK_ADR1, ")
            strSQL.AppendLine(" TK.ADR2 AS TOKSK_ADR2, ")
            strSQL.AppendLine(" TK.KEISYO_NM AS TOKSK_KEISYO_NM, ")
            strSQL.AppendLine(" TK.NHN_PRN_FL, ")
            strSQL.AppendLine(" H.GOTANTOU, ")
            strSQL.AppendLine(" H.TOKSK_TNO, ")
            strSQL.AppendLine(" H.NOUNYU_NM1, ")
            strSQL.AppendLine(" H.NOUNYU_NM2, ")
            strSQL.AppendLine(" H.POST_NO AS NOUNYU_POST_NO, ")
            strSQL.AppendLine(" H.ADR1 AS NOUNYU_ADR1, ")
            strSQL.AppendLine(" H.ADR2 AS NOUNYU_ADR2, ")
            strSQL.AppendLine(" H.TELNO AS NOUNYU_TEL, ")
            strSQL.AppendLine(" H.FAXNO AS NOUNYU_FAX, ")
            ' Delivery-destination columns are taken from the slip header itself. Only the
            ' honorific comes from M33_NOUNYUSAKI, and it is '' when there is no match.
            strSQL.AppendLine(" IsNull(NN.KEISYO_NM, '') AS NOUNYU_KEISYO_NM, ")
            strSQL.AppendLine(" H.TEKI_NM1, ")
            strSQL.AppendLine(" H.TEKI_NM2, ")
            strSQL.AppendLine(" H.TAX_PROC_FL, ")
            strSQL.AppendLine(" H.BUSYO_NM, ")
            strSQL.AppendLine(" H.KENMEI, ")
            strSQL.AppendLine(" CO.KAISYA_NM AS KAISYA_NM, ")
            strSQL.AppendLine(" IsNull(JG.JIGYOU_NM, '') AS JIGYOU_NM, ")
            strSQL.AppendLine(" IsNull(JG.PRINT_MOJI1, '') AS PRINT_MOJI1, ")
            strSQL.AppendLine(" IsNull(JG.PRINT_MOJI2, '') AS PRINT_MOJI2, ")
            strSQL.AppendLine(" IsNull(JG.PRINT_MOJI3, '') AS PRINT_MOJI3, ")
            strSQL.AppendLine(" B.JYU_NO, ")
            strSQL.AppendLine(" B.DENKU_CD, ")
            strSQL.AppendLine(" B.LINE_NO, ")
            strSQL.AppendLine(" B.HIN_CD, ")
            strSQL.AppendLine(" B.HIN_NM1, ")
            strSQL.AppendLine(" B.KIKAKU, ")
            strSQL.AppendLine(" B.TANKA_FL, ")
            strSQL.AppendLine(" B.CASE_SUR, ")
            strSQL.AppendLine(" B.JUR, ")
            strSQL.AppendLine(" B.SUR, ")
            strSQL.AppendLine(" B.TANI_NM, ")
            strSQL.AppendLine(" B.TANKA, ")
            strSQL.AppendLine(" B.KIN, ")
            strSQL.AppendLine(" B.ZEIOFF, ")
            strSQL.AppendLine(" B.IKKATUZEI, ")
            strSQL.AppendLine(" B.BIKOU, ")
            strSQL.AppendLine(" B.BIKOU2, ")
            strSQL.AppendLine(" B.KAZEI_CD, ")
            strSQL.AppendLine(" B.ZEIRIT, ")
            strSQL.AppendLine(" IsNull(TN.TAN_NM, '') AS TAN_NM, ")
            strSQL.AppendLine(" IsNull(TN.TAN_RM, '') AS TAN_RM, ")
            strSQL.AppendLine(" IsNull(DN.DENKU_RM, '') AS DENKU_RM, ")
            strSQL.AppendLine(" IsNull(HN.JUR_TANI_NM, '') AS JUR_TANI_NM, ")
            strSQL.AppendLine(" IsNull(HN.CASE_TANI_NM, '') AS CASE_TANI_NM, ")
            strSQL.AppendLine(" IsNull(ZE.KAZEI_RM, '') AS KAZEI_RM, ")                   ' 消費税区分略名
            strSQL.AppendLine(" IsNull(ZE.ZEIRIT_KBN, '') AS ZEIRIT_KBN, ")                '税率区分

            ' The company's TAXINVOICE_NO is repeated on every row. injiTaxInvoiceNo in Joken
            ' holds the option for printing it.
            strSQL.AppendLine(" IsNull(CO.TAXINVOICE_NO, '') AS TAXINVOICE_NO, ")

            ' 【WR連携】
            strSQL.AppendLine(" TK.TAX_PROC_FL AS TAX_PROC_FL, ")
            strSQL.AppendLine(" TK.TAX_HSU_FL AS TAX_HSU_FL, ")


            '振込口座
            strSQL.AppendLine(" IsNull(KZ_1.KOZA_NM, '') AS KOZA_NM_1, ")
            ' When the office has no bank account, KOZA_SYU defaults to 1 and the other account
            ' columns default to ''.
            strSQL.AppendLine(" IsNull(KZ_1.KOZA_SYU, " & 1 & ") AS KOZA_SYU_1, ")
            strSQL.AppendLine(" IsNull(KZ_1.KOZA_NO, '') AS KOZA_NO_1, ")
            strSQL.AppendLine(" IsNull(KZ_1.KANAMEIGI, '') AS KANAMEIGI_1, ")

            ' OUTHIN_ columns come from the customer-specific print names for an item, and are ''
            ' when that customer and item pair has no entry.
            strSQL.AppendLine(" IsNull(INS.OUTHIN_CD, '') AS OUTHIN_CD, ")
            strSQL.AppendLine(" IsNull(INS.HIN_NM, '') AS OUTHIN_NM1, ")
            strSQL.AppendLine(" IsNull(INS.HIN_NM2, '') AS OUTHIN_NM2 ")
            '

            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" D11_URI_HD AS H ")
            strSQL.AppendLine(" INNER JOIN D12_URI_BD AS B ON B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" INNER JOIN M32_TOKSK AS TK ON TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M33_NOUNYUSAKI AS NN ON NN.NOUNYU_CD = H.NOUNYU_CD AND NN.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M29_TANTO AS TN ON TN.TAN_CD = H.TAN_CD AND TN.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' Matched on both customer and item, so the same item can print under a different name
            ' for each customer.
            strSQL.AppendLine(" LEFT JOIN M09_TOKSK_HIN_INSATU AS INS ON INS.TOKSK_CD = H.TOKSK_CD AND INS.HIN_CD = B.HIN_CD AND INS.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN C06_DENKU AS DN ON DN.DENKU_CD = B.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M52_HIN AS HN ON HN.HIN_CD = B.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' Joined only on the company code, so every row carries the same company. If that
            ' M02_KAISYA row is missing, the query returns no rows.
            strSQL.AppendLine(" INNER JOIN M02_KAISYA AS CO ON CO.KAISYA_CD = '" & gstrKaiCd & "' ")

            strSQL.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON JG.JIGYOU_CD = H.JIGYOU_CD AND JG.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' The tax lookup uses ZEIBUN = 1 and has no company condition.
            strSQL.AppendLine(" LEFT JOIN M01_KAZEI_HD AS ZE ON ZE.KAZEI = B.KAZEI_CD AND ZE.ZEIBUN = " & 1 & " ")

            '振込口座
            strSQL.AppendLine(" LEFT JOIN M24_KOZA AS KZ_1 ON KZ_1.KOZA_CD = JG.KOZA_CD_1 AND KZ_1.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' Same line exclusion as in the slip list, so the printed lines match the lines that
            ' were searched.
            strSQL.AppendLine("WHERE ")

            strSQL.AppendLine(" B.DENKU_CD <> 591 AND ")

            '印字対象
            Dim wDataNoIn As String = ""
            ' Builds a comma-separated list of DATA_NO values. For example, rows 105 and 98 give
            ' "105,98". m_dtPrintOn needs at least one row: with none, the clause becomes IN (),
            ' and the query can't run.
            For I As Integer = 0 To m_dtPrintOn.Rows.Count - 1
                If I = 0 Then
                    wDataNoIn = m_dtPrintOn.Rows(I)("DATA_NO")
                Else
                    wDataNoIn = wDataNoIn & "," & m_dtPrintOn.Rows(I)("DATA_NO")
                End If

            Next
            ' The numbers are inserted as they appear in m_dtPrintOn, without quotes, so DATA_NO
            ' is expected to be numeric.
            strSQL.AppendLine(" (H.DATA_NO IN (" & wDataNoIn & ")) AND  ")

            strSQL.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")

            strSQL.AppendLine(" ORDER BY ")
            ' Same slip order as GetData_Denpyo. LINE_NO ascending keeps the lines of a slip
            ' together and in printing order.
            strSQL.AppendLine(" H.DEN_YMD DESC, H.DATA_NO DESC, B.LINE_NO ASC ")

            ' SQL実行
            Try
                ' Removes the table from the previous load. The exception raised when no such
                ' table exists is ignored.
                PO_ds.Tables.Remove("Meisai")
            Catch ex As Exception
                ' Nothig To Do
            End Try
            If gcnnMain.ExecuteAdapter(strSQL.ToString, PO_ds, "Meisai") < 0 Then
                'エラー
                PO_ErrMsg = "明細データの読み込みに失敗しました"
                Return -255
            End If

            ' Kept at module level so that the printing code can read the detail lines without
            ' PO_ds.
            m_dtMeisai = PO_ds.Tables("Meisai")

            '正常終了
            Return 0

        Catch ex As Exception

            ' エラー
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf + sf.GetMethod().ReflectedType.ToString + ControlChars.CrLf + sf.GetMethod().Name

            Return -255

        End Try

    End Function


    '---------------------------------------------------------------------------------------
    '   機能      : Flag更新(D11の納品書発行フラグ更新）
    '   返り値    : 0 = 正常、0以外 = Err発生
    '   機能説明  : 
    '   備考      :
    '---------------------------------------------------------------------------------------
    Public Function UpdateFl_DEN_FL(ByRef PO_ErrMsg As String) As Integer

        ' Marks every slip in m_dtPrintOn as issued (DEN_FL = 1) within one transaction. If any
        ' slip is locked, deleted or fails to update, none of them are flagged. Returns 0 on
        ' commit, or -255 with PO_ErrMsg set. With no rows, an empty transaction is committed and
        ' 0 is returned.
        Dim SQL As New System.Text.StringBuilder
        Dim SqlErr As Com01Def.Com01Err
        Dim result As Integer = -255
        Dim DB_DS As DataSet
        Dim IsTrn As Boolean = False
        Try

            PO_ErrMsg = ""

            'トランザクション開始
            SqlErr = gcnnMain.BeginTrans()
            ' result is still -255 here and IsTrn is False, so the Finally block does not roll
            ' back a transaction that never started.
            If SqlErr <> 0 Then
                'エラー
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Return result
            End If
            ' From here on, any return while result is -255 makes the Finally block roll back.
            IsTrn = True

            ' Each row is checked and updated in turn, inside the same transaction.
            For I As Integer = 0 To m_dtPrintOn.Rows.Count - 1
                Dim wDataNo As String = m_dtPrintOn.Rows(I)("DATA_NO")

                '排他チェック
                SQL.Length = 0
                ' A read of the slip before the update. ExecuteAdapter's return code tells a lock
                ' conflict (LockErr) apart from a deleted slip (Inv), and each gets its own
                ' message naming the data number.
                SQL.AppendLine("SELECT CNTER FROM D11_URI_HD WHERE DATA_NO = " & wDataNo & " AND KAISYA_CD = '" & gstrKaiCd & "'")
                DB_DS = New DataSet
                SqlErr = gcnnMain.ExecuteAdapter(SQL.ToString, DB_DS, "")
                ' Any of these three returns leaves result at -255, so every update already made
                ' in this transaction is rolled back.
                If SqlErr = Com01Def.Com01Err.LockErr Then
                    'エラー
                    PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません（売上データNo= " & wDataNo & "）"
                    Return result
                ElseIf SqlErr = Com01Def.Com01Err.Inv Then
                    PO_ErrMsg = "他の端末または他の処理により削除されています（売上データNo= " & wDataNo & "）"
                    Return result
                ElseIf SqlErr <> 0 Then
                    PO_ErrMsg = "見積受注データのロックに失敗しました（売上データNo= " & wDataNo & "）"
                    Return result
                End If
                DB_DS.Dispose()
                DB_DS = Nothing

                '伝票発行ずみフラグ更新
                '
                SQL.Length = 0
                ' Only DEN_FL is changed. Issuing a slip that is already flagged leaves it at 1.
                SQL.AppendLine("UPDATE D11_URI_HD SET DEN_FL = 1 WHERE DATA_NO = " & wDataNo & " AND KAISYA_CD = '" & gstrKaiCd & "'")

                ' Any nonzero code from RunSql is treated as a failed update, and the whole batch
                ' rolls back.
                If gcnnMain.RunSql(SQL.ToString, 0) <> 0 Then
                    PO_ErrMsg = "納品書発行フラグの更新に失敗しました"
                    Return result
                End If
            Next

            'トランザクション終了
            gcnnMain.Commit()
            ' Cleared right after the commit so that the Finally block never rolls back committed
            ' work, even if a later step throws.
            IsTrn = False

            '正常終了
            result = 0
            Return result

        Catch ex As Exception

            ' エラー
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf + sf.GetMethod().ReflectedType.ToString + ControlChars.CrLf + sf.GetMethod().Name

            Return result

        Finally
            ' Rolls back only when a transaction is open and success was not reached. Both early
            ' returns and exceptions pass through here.
            If Not result = 0 And IsTrn Then
                'Tran中で失敗
                gcnnMain.RollBack()
                IsTrn = False
            End If
        End Try

    End Function
    '---------------------------------------------------------------------------------------
    '   機能      : Flag更新(D11の納品書発行フラグ更新）
    '   返り値    : 0 = 正常、0以外 = Err発生
    '   機能説明  : 
    '   備考      :
    '---------------------------------------------------------------------------------------
    Public Function UpdateFl_DEN_FL_WRUpload(PI_drPrintOn As DataRow, ByRef PO_ErrMsg As String) As Integer

        ' Same check-and-flag sequence as UpdateFl_DEN_FL, but for the single row passed in, with
        ' its own transaction. A caller flagging slips one at a time keeps earlier successes when
        ' a later slip fails.
        Dim SQL As New System.Text.StringBuilder
        Dim SqlErr As Com01Def.Com01Err
        Dim result As Integer = -255
        Dim DB_DS As DataSet
        Dim IsTrn As Boolean = False
        Try

            PO_ErrMsg = ""

            'トランザクション開始
            SqlErr = gcnnMain.BeginTrans()
            If SqlErr <> 0 Then
                'エラー
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Return result
            End If
            IsTrn = True

            '
            Dim wDataNo As String = PI_drPrintOn("DATA_NO")

            '排他チェック
            SQL.Length = 0
            ' The DATA_NO of the given row goes into both statements. The lock check and its three
            ' error cases behave as in UpdateFl_DEN_FL.
            SQL.AppendLine("SELECT CNTER FROM D11_URI_HD WHERE DATA_NO = " & wDataNo & " AND KAISYA_CD = '" & gstrKaiCd & "'")
            DB_DS = New DataSet
            SqlErr = gcnnMain.ExecuteAdapter(SQL.ToString, DB_DS, "")
            If SqlErr = Com01Def.Com01Err.LockErr Then
                'エラー
                PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません（売上データNo= " & wDataNo & "）"
                Return result
            ElseIf SqlErr = Com01Def.Com01Err.Inv Then
                PO_ErrMsg = "他の端末または他の処理により削除されています（売上データNo= " & wDataNo & "）"
                Return result
            ElseIf SqlErr <> 0 Then
                PO_ErrMsg = "見積受注データのロックに失敗しました（売上データNo= " & wDataNo & "）"
                Return result
            End If
            DB_DS.Dispose()
            DB_DS = Nothing

            '伝票発行ずみフラグ更新
            '
            SQL.Length = 0
            SQL.AppendLine("UPDATE D11_URI_HD SET DEN_FL = 1 WHERE DATA_NO = " & wDataNo & " AND KAISYA_CD = '" & gstrKaiCd & "'")

            If gcnnMain.RunSql(SQL.ToString, 0) <> 0 Then
                PO_ErrMsg = "納品書発行フラグの更新に失敗しました"
                Return result
            End If

            'トランザクション終了
            gcnnMain.Commit()
            IsTrn = False

            '正常終了
            result = 0
            Return result

        Catch ex As Exception

            ' エラー
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf + sf.GetMethod().ReflectedType.ToString + ControlChars.CrLf + sf.GetMethod().Name

            Return result

        Finally
            If Not result = 0 And IsTrn Then
                'Tran中で失敗
                gcnnMain.RollBack()
                IsTrn = False
            End If
        End Try

    End Function

    ''' <summary>
    ''' Loads the saved print options from the "DL11" settings group into m_Joken. Errors from the
    ''' settings reads are not reported: wUnyoErr is never checked, and the outer Try swallows
    ''' everything, so the options that fail to load keep their current values.
    ''' </summary>
    Public Sub ReadUnyo_Kyoyu()
        Dim wUnyoErr As String = ""
        Try
            Dim wUnyoInfo As String = ""

            ' wUnyoInfo starts empty before each read, so a read that leaves it untouched gives ""
            ' instead of the previous key's value.
            FK01_GetUnyoInfoOne("DL11", "", "SUR_INJI_DEC_ZERO", wUnyoInfo, wUnyoErr, "", "", "")
            Try
                ' With Option Strict Off, the text is converted to the enum through an integer.
                ' For example, "2" gives Space. An empty or non-numeric value throws, is caught
                ' here, and leaves the field unchanged. A number such as "5" is stored with no
                ' error.
                m_Joken.SurInjiDecZero = wUnyoInfo
            Catch ex As Exception

            End Try

            '
            wUnyoInfo = ""
            ' Same conversion and fallback as for the quantity setting above.
            FK01_GetUnyoInfoOne("DL11", "", "JUR_INJI_DEC_ZERO", wUnyoInfo, wUnyoErr, "", "", "")
            Try
                m_Joken.JurInjiDecZero = wUnyoInfo
            Catch ex As Exception

            End Try
            '
            wUnyoInfo = ""
            FK01_GetUnyoInfoOne("DL11", "", "TANKA_INJI_DEC_ZERO", wUnyoInfo, wUnyoErr, "", "", "")
            Try
                m_Joken.TankaInjiDecZero = wUnyoInfo
            Catch ex As Exception

            End Try
            '
            wUnyoInfo = ""
            FK01_GetUnyoInfoOne("DL11", "", "INJI_HIN_CD", wUnyoInfo, wUnyoErr, "", "", "")
            ' Only "0" turns the option off. Any other value, including "" for a missing setting,
            ' turns it on.
            If wUnyoInfo = "0" Then
                m_Joken.InjiHinCd = False
            Else
                m_Joken.InjiHinCd = True
            End If
            '
            wUnyoInfo = ""
            FK01_GetUnyoInfoOne("DL11", "", "INJI_HIN_NM2", wUnyoInfo, wUnyoErr, "", "", "")
            If wUnyoInfo = "0" Then
                m_Joken.InjiHinNm2 = False
            Else
                m_Joken.InjiHinNm2 = True
            End If
            '
            wUnyoInfo = ""
            FK01_GetUnyoInfoOne("DL11", "", "INJI_KUBUN_KISAI", wUnyoInfo, wUnyoErr, "", "", "")
            If wUnyoInfo = "0" Then
                m_Joken.injiKubunKisai = False
            Else
                m_Joken.injiKubunKisai = True
            End If

            wUnyoInfo = ""
            FK01_GetUnyoInfoOne("DL11", "", "INJI_TAXINVOICE_NO", wUnyoInfo, wUnyoErr, "", "", "")
            ' Same rule in shorter form: only "0" gives False.
            m_Joken.injiTaxInvoiceNo = Not (wUnyoInfo = "0")

            '納品書
            wUnyoInfo = ""
            FK01_GetUnyoInfoOne("DL11", "", "WrOn_Nouhin", wUnyoInfo, wUnyoErr, "", "", "")
            ' The eight WrOn_ flags (four for normal slips, four for the _Sd set) follow the same
            ' rule, so missing settings default to True.
            m_Joken.WrOn_Nouhin = (Not (wUnyoInfo = "0"))
            wUnyoInfo = ""
            FK01_GetUnyoInfoOne("DL11", "", "WrOn_NouhinHikae", wUnyoInfo, wUnyoErr, "", "", "")
            m_Joken.WrOn_NouhinHikae = (Not (wUnyoInfo = "0"))
            wUnyoInfo = ""
            FK01_GetUnyoInfoOne("DL11", "", "WrOn_Seikyu", wUnyoInfo, wUnyoErr, "", "", "")
            m_Joken.WrOn_Seikyu = (Not (wUnyoInfo = "0"))
            wUnyoInfo = ""
            FK01_GetUnyoInfoOne("DL11", "", "WrOn_3ren", wUnyoInfo, wUnyoErr, "", "", "")
            m_Joken.WrOn_3ren = (Not (wUnyoInfo = "0"))

            wUnyoInfo = ""
            FK01_GetUnyoInfoOne("DL11", "", "WrOn_Nouhin_Sd", wUnyoInfo, wUnyoErr, "", "", "")
            m_Joken.WrOn_Nouhin_Sd = (Not (wUnyoInfo = "0"))
            wUnyoInfo = ""
            FK01_GetUnyoInfoOne("DL11", "", "WrOn_NouhinHikae_Sd", wUnyoInfo, wUnyoErr, "", "", "")
            m_Joken.WrOn_NouhinHikae_Sd = (Not (wUnyoInfo = "0"))
            wUnyoInfo = ""
            FK01_GetUnyoInfoOne("DL11", "", "WrOn_Seikyu_Sd", wUnyoInfo, wUnyoErr, "", "", "")
            m_Joken.WrOn_Seikyu_Sd = (Not (wUnyoInfo = "0"))
            wUnyoInfo = ""
            FK01_GetUnyoInfoOne("DL11", "", "WrOn_3ren_Sd", wUnyoInfo, wUnyoErr, "", "", "")
            m_Joken.WrOn_3ren_Sd = (Not (wUnyoInfo = "0"))


        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Saves the options from m_Joken to the "DL11" settings group in the format ReadUnyo_Kyoyu
    ''' reads: enum options as integer text and Boolean options as "1" or "0". Write errors are not
    ''' reported, and the outer Try swallows exceptions.
    ''' </summary>
    Public Sub WriteUnyo_Kyoyu()
        Dim wUnyoErr As String = ""
        Try
            '
            FK01_WriteUnyoInfo("DL11", "", "SUR_INJI_DEC_ZERO", CInt(m_Joken.SurInjiDecZero).ToString, wUnyoErr, True, True, "", "", "", "")
            '
            FK01_WriteUnyoInfo("DL11", "", "JUR_INJI_DEC_ZERO", CInt(m_Joken.JurInjiDecZero).ToString, wUnyoErr, True, True, "", "", "", "")
            '
            FK01_WriteUnyoInfo("DL11", "", "TANKA_INJI_DEC_ZERO", CInt(m_Joken.TankaInjiDecZero).ToString, wUnyoErr, True, True, "", "", "", "")
            '
            '
            If m_Joken.InjiHinCd = True Then
                ' Written as "1" or "0". Because ReadUnyo_Kyoyu treats anything except "0" as
                ' True, the value reads back unchanged.
                FK01_WriteUnyoInfo("DL11", "", "INJI_HIN_CD", "1", wUnyoErr, True, True, "", "", "", "")
            Else
                FK01_WriteUnyoInfo("DL11", "", "INJI_HIN_CD", "0", wUnyoErr, True, True, "", "", "", "")
            End If
            '
            If m_Joken.InjiHinNm2 = True Then
                FK01_WriteUnyoInfo("DL11", "", "INJI_HIN_NM2", "1", wUnyoErr, True, True, "", "", "", "")
            Else
                FK01_WriteUnyoInfo("DL11", "", "INJI_HIN_NM2", "0", wUnyoErr, True, True, "", "", "", "")
            End If
            '
            If m_Joken.injiKubunKisai Then
                FK01_WriteUnyoInfo("DL11", "", "INJI_KUBUN_KISAI", "1", wUnyoErr, True, True, "", "", "", "")
            Else
                FK01_WriteUnyoInfo("DL11", "", "INJI_KUBUN_KISAI", "0", wUnyoErr, True, True, "", "", "", "")
            End If

            If m_Joken.injiTaxInvoiceNo Then
                FK01_WriteUnyoInfo("DL11", "", "INJI_TAXINVOICE_NO", "1", wUnyoErr, True, True, "", "", "", "")
            Else
                FK01_WriteUnyoInfo("DL11", "", "INJI_TAXINVOICE_NO", "0", wUnyoErr, True, True, "", "", "", "")
            End If

            '納品書
            FK01_WriteUnyoInfo("DL11", "", "WrOn_Nouhin", If(m_Joken.WrOn_Nouhin, "1", "0"), wUnyoErr, True, True, "", "", "", "")
            ' The WrOn_ flags are saved as "1" or "0" so that each one reads back unchanged.
            FK01_WriteUnyoInfo("DL11", "", "WrOn_NouhinHikae", If(m_Joken.WrOn_NouhinHikae, "1", "0"), wUnyoErr, True, True, "", "", "", "")
            FK01_WriteUnyoInfo("DL11", "", "WrOn_Seikyu", If(m_Joken.WrOn_Seikyu, "1", "0"), wUnyoErr, True, True, "", "", "", "")
            FK01_WriteUnyoInfo("DL11", "", "WrOn_3ren", If(m_Joken.WrOn_3ren, "1", "0"), wUnyoErr, True, True, "", "", "", "")

            FK01_WriteUnyoInfo("DL11", "", "WrOn_Nouhin_Sd", If(m_Joken.WrOn_Nouhin_Sd, "1", "0"), wUnyoErr, True, True, "", "", "", "")
            FK01_WriteUnyoInfo("DL11", "", "WrOn_NouhinHikae_Sd", If(m_Joken.WrOn_NouhinHikae_Sd, "1", "0"), wUnyoErr, True, True, "", "", "", "")
            FK01_WriteUnyoInfo("DL11", "", "WrOn_Seikyu_Sd", If(m_Joken.WrOn_Seikyu_Sd, "1", "0"), wUnyoErr, True, True, "", "", "", "")
            FK01_WriteUnyoInfo("DL11", "", "WrOn_3ren_Sd", If(m_Joken.WrOn_3ren_Sd, "1", "0"), wUnyoErr, True, True, "", "", "", "")


        Catch ex As Exception

        End Try
    End Sub
    '---------------------------------------------------------------------------------------
    '   機能      : 帳票対象伝票情報取得
    '   返り値    : 0 = 正常、0以外 = Err発生
    '   機能説明  : 
    '   備考      :
    '---------------------------------------------------------------------------------------
    Public Function GetData_UriGokei(PI_DataNo As Integer, ByRef PO_ErrMsg As String) As Integer

        ' Totals the product lines of slip PI_DataNo by tax code and rate into the "UriGokei"
        ' table of the module's m_dsUriGokei, replacing the previous slip's totals. Returns 0, or
        ' -255 with PO_ErrMsg set.
        Dim strSQL As New System.Text.StringBuilder

        Try

            PO_ErrMsg = ""

            ' SQL文作成
            strSQL.Length = 0

            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" D11.DATA_NO, ")
            strSQL.AppendLine(" D11.DEN_NO, ")
            strSQL.AppendLine(" D12.KAZEI_CD, ")
            ' Amounts are summed within each tax-code and rate group. For example, lines with
            ' ZEIOFF 1000 and 500 at rate 10 plus one line of 300 at rate 8 give two rows, 1500
            ' and 300.
            strSQL.AppendLine(" SUM(D12.ZEIOFF) AS ZEIOFF, ")
            strSQL.AppendLine(" SUM(D12.IKKATUZEI) AS IKKATUZEI, ")
            strSQL.AppendLine(" D12.ZEIRIT, ")
            strSQL.AppendLine(" IsNull(M01H.KAZEI_RM, '') AS KAZEI_RM ")

            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" D11_URI_HD AS D11 ")
            strSQL.AppendLine(" INNER JOIN D12_URI_BD AS D12 ")
            strSQL.AppendLine(" ON D12.DATA_NO = D11.DATA_NO AND D12.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" INNER JOIN M32_TOKSK AS M32 ")
            strSQL.AppendLine(" ON D11.TOKSK_CD = M32.TOKSK_CD AND M32.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M01_KAZEI_HD AS M01H ")
            ' The tax-name lookup here has no ZEIBUN or company condition, unlike the one in
            ' GetData_Meisai.
            strSQL.AppendLine(" ON M01H.KAZEI = D12.KAZEI_CD ")

            strSQL.AppendLine("WHERE ")
            'データNo
            strSQL.AppendLine(" D11.DATA_NO = " & PI_DataNo & " AND ")

            strSQL.AppendLine(" D11.KAISYA_CD = '" & gstrKaiCd & "' AND ")

            '商品明細
            strSQL.AppendLine(" DENKU_CD NOT IN (590,591) ")

            ' Every non-summed column is grouped, so one row is produced per tax code, rate and
            ' name. DATA_NO and DEN_NO are fixed by the WHERE clause.
            strSQL.AppendLine(" GROUP BY ")
            strSQL.AppendLine(" D12.KAZEI_CD, D12.ZEIRIT, KAZEI_RM, D11.DATA_NO, D11.DEN_NO ")

            ' SQL実行
            Try
                ' m_dsUriGokei is module-level and holds only one slip's totals at a time. The
                ' exception raised when the table is absent is ignored.
                m_dsUriGokei.Tables.Remove("UriGokei")
            Catch ex As Exception
                ' Nothig To Do
            End Try
            ' A negative code is treated as failure. A slip with no product lines leaves an empty
            ' table and returns 0.
            If gcnnMain.ExecuteAdapter(strSQL.ToString, m_dsUriGokei, "UriGokei") < 0 Then
                'エラー
                PO_ErrMsg = "売上合計の読み込みに失敗しました"
                Return -255
            End If

            '正常終了
            Return 0

        Catch ex As Exception

            ' エラー
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf + sf.GetMethod().ReflectedType.ToString + ControlChars.CrLf + sf.GetMethod().Name

            Return -255

        End Try

    End Function

End Module
